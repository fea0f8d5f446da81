''' <summary>
''' Adds ("New") or edits ("Edit") the intake-time set at Curr_intake_Index in
''' Config.Common.Intake_Times; the callers then store the list with Save_Intake_Times.
''' </summary>
Public Class Int_Time
    ''' <summary>
    ''' Only "New" appends an entry; any other value replaces the entry at Curr_intake_Index.
    ''' </summary>
    Public Action As String = "Edit"

    Private Sub Int_Time_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Int_Color_Set.Items.Clear()
        For Each C In Config.Common.Color_Sets
            Int_Color_Set.Items.Add(C.Color_Set_Name)
        Next
        ' For "New", T stays a fresh Int_Times_Struc; for "Edit", it is read from Intake_Times at
        ' Curr_intake_Index.
        Dim T As New Int_Times_Struc
        If Action = "Edit" Then T = Config.Common.Intake_Times(Curr_intake_Index)
        Int_Name.Text = T.Int_Name
        Int_Default.Checked = T.Defaut
        Int_Color_Set.SelectedItem = T.Int_Color_Set
        ' The four slots are gathered in AM, PM, SP, HS order, so one loop fills control arrays 0
        ' to 3; OK_Button_Click reads them back in that same order.
        Dim Starts = {T.AM_Start_Time, T.PM_Start_Time, T.SP_Start_Time, T.HS_Start_Time}
        Dim Shorts = {T.AM_Short_Desc, T.PM_Short_Desc, T.SP_Short_Desc, T.HS_Short_Desc}
        Dim Longs = {T.AM_Long_Desc, T.PM_Long_Desc, T.SP_Long_Desc, T.HS_Long_Desc}
        Dim CShorts = {T.AM_Custom_Shrt_Desc, T.PM_Custom_Shrt_Desc, T.SP_Custom_Shrt_Desc, T.HS_Custom_Shrt_Desc}
        Dim CLongs = {T.AM_Custom_Desc, T.PM_Custom_Desc, T.SP_Custom_Desc, T.HS_Custom_Desc}
        For P = 0 To 3
            ' An unset start (Date.MinValue) defaults to today at 4 + 4·P hours, so P = 0 to 3
            ' gives 04:00, 08:00, 12:00 and 16:00.
            Start_Time(P).Value = If(Starts(P) = Date.MinValue, Today.AddHours(4 + 4 * P), Starts(P))
            Short_Desc(P).Text = Shorts(P) : Long_Desc(P).Text = Longs(P)
            Custom_Short(P).Text = CShorts(P) : Custom_Desc(P).Text = CLongs(P)
        Next
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' A blank or spaces-only name is refused before anything is stored.
        If Int_Name.Text.Trim.Length = 0 Then
            MsgBox("Name required")
            Exit Sub
        End If
        ' Every slot is read from the controls, so defaults filled in at load are saved as real
        ' times.
        Dim T As New Int_Times_Struc With {.Int_Name = Int_Name.Text.Trim, .Defaut = Int_Default.Checked, .Int_Color_Set = "" & Int_Color_Set.Text,
            .AM_Start_Time = Start_Time(0).Value, .AM_Short_Desc = Short_Desc(0).Text, .AM_Long_Desc = Long_Desc(0).Text, .AM_Custom_Shrt_Desc = Custom_Short(0).Text, .AM_Custom_Desc = Custom_Desc(0).Text,
            .PM_Start_Time = Start_Time(1).Value, .PM_Short_Desc = Short_Desc(1).Text, .PM_Long_Desc = Long_Desc(1).Text, .PM_Custom_Shrt_Desc = Custom_Short(1).Text, .PM_Custom_Desc = Custom_Desc(1).Text,
            .SP_Start_Time = Start_Time(2).Value, .SP_Short_Desc = Short_Desc(2).Text, .SP_Long_Desc = Long_Desc(2).Text, .SP_Custom_Shrt_Desc = Custom_Short(2).Text, .SP_Custom_Desc = Custom_Desc(2).Text,
            .HS_Start_Time = Start_Time(3).Value, .HS_Short_Desc = Short_Desc(3).Text, .HS_Long_Desc = Long_Desc(3).Text, .HS_Custom_Shrt_Desc = Custom_Short(3).Text, .HS_Custom_Desc = Custom_Desc(3).Text}
        ' Intake_Times and Form1.Intake_Name are changed together, appended for "New" or replaced
        ' at Curr_intake_Index otherwise, which keeps their indexes aligned.
        If Action = "New" Then
            Config.Common.Intake_Times.Add(T)
            Form1.Intake_Name.Items.Add(T.Int_Name)
        Else
            Config.Common.Intake_Times(Curr_intake_Index) = T
            Form1.Intake_Name.Items(Curr_intake_Index) = T.Int_Name
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
