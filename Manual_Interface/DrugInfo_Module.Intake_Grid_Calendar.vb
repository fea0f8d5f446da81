' Keeps one drug's intakes as parallel lists, one entry per intake: four quantity lists for the
' AM, PM, SP and HS slots, four HOA lists, two instruction lists and a special-processing list,
' all indexed by Cur_Intake_No. Show_Intake_Grid lists the intakes as grid rows. The new,
' previous, next, grid-click, key and delete handlers switch between intakes, and most of them
' call Save_Current_Intake_Data before Cur_Intake_No changes, then Show_Intake_Info and the button
' refresh routines. Four calendars toggle per-slot date lists that the owner-drawn day renderer
' highlights. Druginfo_Changed sets the Changes_Made flag.
#Region "Imports"

Imports Common.Non_SQL
Imports System.Globalization
Imports Pabo.Calendar
Imports System.Drawing
Imports Microsoft.VisualBasic

#End Region ' Imports

Partial Module DrugInfo_Module

#Region "Public Variables"


#End Region ' Public Variables

#Region "Private Variables"

#End Region ' Private Variables

#Region "Intake_Buttons"

    ''' <summary>
    ''' Turns a stored intake value into grid cell text. "PRN…" gives "PRN", and whole numbers lose
    ''' their decimals: "2.0" gives "2", but "1.5" stays "1.5". "XXXX…" gives "See Instr". A
    ''' schedule marker keeps the text before it plus "*", so "1SPC…" gives "1*". The first marker
    ''' that matches wins, checked in the order written.
    ''' </summary>
    Public Function Return_Grid_Qty(ByVal Int_Time As String) As String

        ' Fallback for text that matches no pattern, including the empty string.
        Return_Grid_Qty = "0"

        If Int_Time.StartsWith("PRN") Then
            Return_Grid_Qty = "PRN"
            Exit Function
        End If

        If IsNumeric(Int_Time) Then

            Dim IntVal As Double = Val(Int_Time)
            ' CInt rounds to the nearest integer, so it equals Val only for whole values. "1.5"
            ' rounds to 2, which is not equal to 1.5, so the original text is kept.
            If CInt(Int_Time) = IntVal Then
                Return_Grid_Qty = CInt(Int_Time).ToString
            Else
                Return_Grid_Qty = Int_Time
            End If

        ElseIf Int_Time.StartsWith("XXXX") Then
            Return_Grid_Qty = "See Instr"
        ElseIf Int_Time.IndexOf("SPC") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("SPC")) & "*"
        ElseIf Int_Time.IndexOf("MTH") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("MTH")) & "*"
        ElseIf Int_Time.IndexOf("ODD") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("ODD")) & "*"
        ElseIf Int_Time.IndexOf("EVEN") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("EVEN")) & "*"
        ElseIf Int_Time.IndexOf("~") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("~")) & "*"
        ElseIf Int_Time.Contains("(") Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("(")) & "*"
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the grid with one row per intake: the four slot quantities plus the short
    ''' instruction. The loop runs to AM_Intake_List.Count, so the other three slot lists and
    ''' Instruction_List must be at least that long.
    ''' </summary>
    Public Sub Show_Intake_Grid()

        DrugInfo.DataGrid1.Rows.Clear()

        Dim AM_Del, PM_Del, SP_Del, HS_Del As String

        For I As Integer = 0 To AM_Intake_List.Count - 1

            AM_Del = Return_Grid_Qty(AM_Intake_List(I))
            PM_Del = Return_Grid_Qty(PM_Intake_List(I))
            SP_Del = Return_Grid_Qty(SP_Intake_List(I))
            HS_Del = Return_Grid_Qty(HS_Intake_List(I))

            DrugInfo.DataGrid1.Rows.Add(New Object() {AM_Del, PM_Del, SP_Del, HS_Del, Instruction_List(I)})

        Next

        ' Cur_Intake_No must be a valid row index after the rebuild, or this selection fails.
        DrugInfo.DataGrid1.Rows.Item(Cur_Intake_No).Selected = True

    End Sub

    ''' <summary>
    ''' Maps a three-letter processing code to the position of its descriptive text in the
    ''' Spc_Process list. For example, "GR3" returns the index of "Print on a Separate Page in Group
    ''' 3". An unknown code, or text not present, returns 0, the same as the first item.
    ''' </summary>
    Function Return_SPC_Index(ByVal Abbrev As String) As Integer

        For I As Integer = 0 To DrugInfo.Spc_Process.Items.Count - 1
            If DrugInfo.Spc_Process.Items(I).ToString = "Standard Processing" And Abbrev = "STD" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Always Print alone on a Separate Page" And Abbrev = "SEP" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Never Print in Blisters" And Abbrev = "NOP" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 1" And Abbrev = "GR1" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 2" And Abbrev = "GR2" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 3" And Abbrev = "GR3" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 4" And Abbrev = "GR4" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 5" And Abbrev = "GR5" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 6" And Abbrev = "GR6" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 7" And Abbrev = "GR7" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 8" And Abbrev = "GR8" Then
                Return I
            ElseIf DrugInfo.Spc_Process.Items(I).ToString = "Print on a Separate Page in Group 9" And Abbrev = "GR9" Then
                Return I
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Appends a new intake after saving the current one. It starts with "0" quantities in every
    ''' slot, the facility's default HOA values, a copy of the last instruction and long
    ''' instruction, and the drug's default processing. Each of the eleven lists gains exactly one
    ''' entry, which keeps them aligned.
    ''' </summary>
    Private Sub New_Time_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Save_Current_Intake_Data()

        AM_Intake_List.Add("0")
        PM_Intake_List.Add("0")
        SP_Intake_List.Add("0")
        HS_Intake_List.Add("0")

        AM_HOA_List.Add(Facility_Info.eMAR_AM_HOA)
        PM_HOA_List.Add(Facility_Info.eMAR_PM_HOA)
        SP_HOA_List.Add(Facility_Info.eMAR_SP_HOA)
        HS_HOA_List.Add(Facility_Info.eMAR_HS_HOA)

        ' Copies the last existing entry, so both instruction lists must be non-empty here.
        Instruction_List.Add(Instruction_List.Item(Instruction_List.Count - 1))
        Lng_Instruction_List.Add(Lng_Instruction_List.Item(Lng_Instruction_List.Count - 1))
        SPC_Process_List.Add(NDC_Data.SPC_Process)

        ' A new intake starts with no calendar dates chosen in any slot.
        Selected_Dates_SP.Clear()
        Selected_Dates_AM.Clear()
        Selected_Dates_HS.Clear()
        Selected_Dates_PM.Clear()

        DrugInfo.AM_ListBox.ClearSelected()
        DrugInfo.Noon_ListBox.ClearSelected()
        DrugInfo.Ev_ListBox.ClearSelected()
        DrugInfo.Bed_ListBox.ClearSelected()

        ' The new entry is the last one, so its index is Count - 1.
        Cur_Intake_No = AM_Intake_List.Count - 1
        Show_Intake_Info(Cur_Intake_No)

        Set_Intake_Times_buttons()
        Set_Text_buttons()

    End Sub

    ''' <summary>
    ''' Moves to the previous intake. The decrement has no bound check, so this handler expects a
    ''' previous intake to exist.
    ''' </summary>
    Private Sub Previous_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Remove_All_DrugInfo_Change_Handlers()

        ' Saving must happen before the index changes, so that edits go to the intake being left
        ' rather than the one being shown.
        Save_Current_Intake_Data()

        Cur_Intake_No = Cur_Intake_No - 1
        Show_Intake_Info(Cur_Intake_No)
        Establish_Intake_Times()

        Set_Intake_Times_buttons()
        Set_Text_buttons()

        Add_All_DrugInfo_Change_Handlers()

    End Sub

    ''' <summary>
    ''' Mirror of Previous_Click. The increment is unchecked, so a following intake must exist.
    ''' </summary>
    Private Sub Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Remove_All_DrugInfo_Change_Handlers()
        Save_Current_Intake_Data()

        Cur_Intake_No = Cur_Intake_No + 1
        Show_Intake_Info(Cur_Intake_No)
        Establish_Intake_Times()

        Set_Intake_Times_buttons()
        Set_Text_buttons()

        Add_All_DrugInfo_Change_Handlers()

    End Sub

    ''' <summary>
    ''' Jumps to the grid row the user picked. It acts only when exactly one row is selected and the
    ''' grid is visible.
    ''' </summary>
    Private Sub Specific_Intake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (DrugInfo.DataGrid1.SelectedRows.Count <> 1) Then Exit Sub
        If Not (DrugInfo.DataGrid1.Visible) Then Exit Sub

        Remove_Handlers()
        Remove_All_DrugInfo_Change_Handlers()
        ' Keeps the grid's scroll position so it can be restored after the intake is redisplayed.
        Last_Scrolling_Index = DrugInfo.DataGrid1.FirstDisplayedScrollingRowIndex
        Dim New_Intake_No As Integer = DrugInfo.DataGrid1.SelectedRows(0).Index
        Save_Current_Intake_Data()
        Cur_Intake_No = New_Intake_No
        Show_Intake_Info(Cur_Intake_No)
        Establish_Intake_Times()
        Set_Intake_Times_buttons()
        ' Remove_Handlers is called again after each button refresh, before the selection and
        ' scroll position are set.
        Remove_Handlers()
        Set_Text_buttons()
        Remove_Handlers()
        DrugInfo.DataGrid1.Rows.Item(Cur_Intake_No).Selected = True
        DrugInfo.DataGrid1.FirstDisplayedScrollingRowIndex = Last_Scrolling_Index
        Add_Handlers()
        ' Syncs the keyboard cursor so that arrow and page keys continue from the clicked row.
        Split_SIG_Index = Cur_Intake_No

        Add_All_DrugInfo_Change_Handlers()

    End Sub

    ''' <summary>
    ''' Keyboard navigation over the intake rows. Up and Down move by one. PageDown moves by three,
    ''' or jumps to the last row when within the final four. PageUp moves back three, stopping at 0.
    ''' Last_Scrolling_Index is adjusted with each move.
    ''' </summary>
    Private Sub Split_SIG_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim Changes As Boolean = False

        If e.KeyCode = Keys.Up And Split_SIG_Index > 0 Then
            Split_SIG_Index = Split_SIG_Index - 1
            Changes = True
            If Split_SIG_Index < Last_Scrolling_Index Then Last_Scrolling_Index = Last_Scrolling_Index - 1
        ElseIf e.KeyCode = Keys.Down And Split_SIG_Index < DrugInfo.DataGrid1.RowCount - 1 Then
            Split_SIG_Index = Split_SIG_Index + 1
            Changes = True
            ' Scrolls so the chosen row sits third from the top once past row 2. With 10 rows,
            ' Down from index 4 gives index 5 and a top row of 3.
            If Split_SIG_Index >= 3 Then Last_Scrolling_Index = Split_SIG_Index - 2
        ElseIf e.KeyCode = Keys.PageDown Then
            ' With 10 rows, PageDown from 5 gives 8 because 5 < 6. From 6 it gives 9, the last
            ' row, with a top row of 7.
            If Split_SIG_Index < DrugInfo.DataGrid1.RowCount - 4 Then
                Split_SIG_Index = Split_SIG_Index + 3
            Else
                Split_SIG_Index = DrugInfo.DataGrid1.RowCount - 1
            End If
            Changes = True
            Last_Scrolling_Index = Split_SIG_Index - 2
            If Last_Scrolling_Index < 0 Then Last_Scrolling_Index = 0
        ElseIf e.KeyCode = Keys.PageUp Then
            If Split_SIG_Index >= 3 Then
                Split_SIG_Index = Split_SIG_Index - 3
            Else
                Split_SIG_Index = 0
            End If
            Changes = True
            ' After PageUp, the chosen row becomes the top visible row.
            Last_Scrolling_Index = Split_SIG_Index
        End If

        ' Change handlers are removed whether or not a key moved the cursor, and re-added at the
        ' end.
        Remove_All_DrugInfo_Change_Handlers()

        If Changes Then

            Remove_Handlers()
            DrugInfo.DataGrid1.ClearSelection()
            DrugInfo.DataGrid1.Rows.Item(Split_SIG_Index).Selected = True

            ' Same order as the other navigation handlers: save the old intake, then switch the
            ' index and redisplay.
            Save_Current_Intake_Data()
            Cur_Intake_No = Split_SIG_Index
            Show_Intake_Info(Cur_Intake_No)
            Establish_Intake_Times()

            Set_Intake_Times_buttons()
            Set_Text_buttons()

        End If

        ' Selection and scroll position are reapplied even when the key changed nothing, so the
        ' grid stays on Split_SIG_Index.
        Remove_Handlers()
        DrugInfo.DataGrid1.Rows.Item(Split_SIG_Index).Selected = True
        DrugInfo.DataGrid1.FirstDisplayedScrollingRowIndex = Last_Scrolling_Index
        Add_Handlers()

        Add_All_DrugInfo_Change_Handlers()

    End Sub

    ''' <summary>
    ''' Deletes the current intake from all eleven parallel lists at the same index, which keeps
    ''' them aligned.
    ''' </summary>
    Private Sub Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()

        ' The HOA lists are trimmed here along with the seven lists below.
        AM_HOA_List.RemoveAt(Cur_Intake_No)
        PM_HOA_List.RemoveAt(Cur_Intake_No)
        SP_HOA_List.RemoveAt(Cur_Intake_No)
        HS_HOA_List.RemoveAt(Cur_Intake_No)

        AM_Intake_List.RemoveAt(Cur_Intake_No)
        PM_Intake_List.RemoveAt(Cur_Intake_No)
        SP_Intake_List.RemoveAt(Cur_Intake_No)
        HS_Intake_List.RemoveAt(Cur_Intake_No)

        Instruction_List.RemoveAt(Cur_Intake_No)
        Lng_Instruction_List.RemoveAt(Cur_Intake_No)
        SPC_Process_List.RemoveAt(Cur_Intake_No)

        ' Shows the previous intake, or stays at 0 when the first one was deleted. Deleting index
        ' 0 shows what was formerly index 1.
        Cur_Intake_No = Cur_Intake_No - 1
        If Cur_Intake_No < 0 Then Cur_Intake_No = 0

        Show_Intake_Info(Cur_Intake_No)
        Set_Intake_Times_buttons()

    End Sub

#End Region ' Intake_Buttons

#Region "Date_Display/Selection"

    ''' <summary>
    ''' Linear search of the date list chosen by the slot tag ("AM", "PM", "SP" or "HS"). Any other
    ''' tag returns False. The comparison uses the full Date value, time component included.
    ''' </summary>
    Private Function Selected_Date(ByVal Dt As Date, ByVal iTime As String) As Boolean

        If iTime = "AM" Then
            For I As Integer = 0 To Selected_Dates_AM.Count - 1
                If Selected_Dates_AM(I) = Dt Then Return True
            Next
        ElseIf iTime = "PM" Then
            For I As Integer = 0 To Selected_Dates_PM.Count - 1
                If Selected_Dates_PM(I) = Dt Then Return True
            Next
        ElseIf iTime = "SP" Then
            For I As Integer = 0 To Selected_Dates_SP.Count - 1
                If Selected_Dates_SP(I) = Dt Then Return True
            Next
        ElseIf iTime = "HS" Then
            For I As Integer = 0 To Selected_Dates_HS.Count - 1
                If Selected_Dates_HS(I) = Dt Then Return True
            Next
        End If

        Return False

    End Function

    ''' <summary>
    ''' Draws each calendar day itself. The calendar's Tag picks which slot's date list decides the
    ''' highlight. Selected days get a light-blue cell. Days of the shown month are drawn black: 9pt
    ''' bold if selected, struck out if past, regular otherwise. Days from other months are drawn
    ''' gray.
    ''' </summary>
    Private Sub MonthCalendar_DayRender(ByVal sender As Object, _
        ByVal e As Pabo.Calendar.DayRenderEventArgs)

        Dim cellBrush As SolidBrush
        Dim dayBrush As SolidBrush
        Dim dayFont As Font

        ' Highlight Selected Dates
        If Selected_Date(e.Date, sender.tag) Then
            cellBrush = New SolidBrush(Color.LightBlue)
        Else
            cellBrush = New SolidBrush(Color.White)
        End If

        Dim dayStringFormat As New StringFormat

        ' Days of the current month
        If e.Date.Month = sender.ActiveMonth.Month And _
           e.Date.Year = sender.ActiveMonth.Year Then
            dayBrush = New SolidBrush(Color.Black)
            ' Highlight Selected Dates
            If Selected_Date(e.Date, sender.Tag) Then
                dayFont = New Font("Arial", 9, FontStyle.Bold)
            ElseIf e.Date < Today Then
                ' Strikeout for days in the past
                dayFont = New Font("Arial", 8, FontStyle.Strikeout)
            Else
                dayFont = New Font("Arial", 8, FontStyle.Regular)
            End If
        Else
            dayFont = New Font("Arial", 8, FontStyle.Regular)
            dayBrush = New SolidBrush(Color.Gray)
        End If

        ' Get default day "cell" size.
        Dim cellTopLeft As Integer
        ' Days from an earlier month that are not Sundays are drawn at offset -1. Because only the
        ' month number is compared, December days shown beside January keep offset 0.
        If e.Date.Month < sender.activemonth.month And e.Date.DayOfWeek > 0 Then
            cellTopLeft = -1
        Else
            cellTopLeft = 0
        End If
        Dim cellRect As New Rectangle(cellTopLeft, cellTopLeft, e.Width, e.Height)

        dayStringFormat.Alignment = StringAlignment.Far
        dayStringFormat.LineAlignment = StringAlignment.Near

        e.OwnerDraw = True  ' Indicates self drawing of this day.

        ' Draw cell:
        e.Graphics.FillRectangle(cellBrush, cellRect)

        ' Draw date:
        e.Graphics.DrawString(e.Date.Day.ToString, dayFont, dayBrush, _
          cellRect, dayStringFormat)

        ' Calling "Dispose" for every passing of paint to save memory:
        cellBrush.Dispose()
        ' Every brush, format and font is created anew on each render, so each one is disposed
        ' here.
        dayBrush.Dispose()
        dayStringFormat.Dispose()
        dayFont.Dispose()

    End Sub

    ''' <summary>
    ''' Toggles a date in the AM list: a date already present is removed, otherwise it is added, so
    ''' two clicks cancel out. Dates before Today are ignored, and Today itself can be chosen.
    ''' </summary>
    Private Sub MonthCalendar_AM_DayClick(ByVal sender As Object, _
    ByVal e As Pabo.Calendar.DayClickEventArgs)

        Dim Found As Boolean = False

        If e.Date >= Today Then
            Remove_Handlers()

            For I As Integer = 0 To Selected_Dates_AM.Count - 1
                If Selected_Dates_AM.Item(I) = e.Date Then
                    Found = True
                    Selected_Dates_AM.RemoveAt(I)
                    Exit For
                End If
            Next

            If Found = False Then
                Selected_Dates_AM.Add(e.Date)
            End If

            Set_Intake_Times_buttons()
        End If

    End Sub

    ''' <summary>
    ''' Same toggle logic as the AM calendar, applied to the PM date list.
    ''' </summary>
    Private Sub MonthCalendar_PM_DayClick(ByVal sender As Object, _
    ByVal e As Pabo.Calendar.DayClickEventArgs)

        Dim Found As Boolean = False

        If e.Date >= Today Then
            Remove_Handlers()

            For I As Integer = 0 To Selected_Dates_PM.Count - 1
                If Selected_Dates_PM.Item(I) = e.Date Then
                    Found = True
                    Selected_Dates_PM.RemoveAt(I)
                    Exit For
                End If
            Next

            If Found = False Then
                Selected_Dates_PM.Add(e.Date)
            End If

            Set_Intake_Times_buttons()
        End If

    End Sub

    ''' <summary>
    ''' Same toggle logic as the AM calendar, applied to the SP date list.
    ''' </summary>
    Private Sub MonthCalendar_SP_DayClick(ByVal sender As Object, _
    ByVal e As Pabo.Calendar.DayClickEventArgs)

        Dim Found As Boolean = False

        If e.Date >= Today Then
            Remove_Handlers()

            For I As Integer = 0 To Selected_Dates_SP.Count - 1
                If Selected_Dates_SP.Item(I) = e.Date Then
                    Found = True
                    Selected_Dates_SP.RemoveAt(I)
                    Exit For
                End If
            Next

            If Found = False Then
                Selected_Dates_SP.Add(e.Date)
            End If

            Set_Intake_Times_buttons()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle logic as the AM calendar, applied to the HS date list.
    ''' </summary>
    Private Sub MonthCalendar_HS_DayClick(ByVal sender As Object, _
    ByVal e As Pabo.Calendar.DayClickEventArgs)

        Dim Found As Boolean = False

        If e.Date >= Today Then
            Remove_Handlers()
            For I As Integer = 0 To Selected_Dates_HS.Count - 1
                If Selected_Dates_HS.Item(I) = e.Date Then
                    Found = True
                    Selected_Dates_HS.RemoveAt(I)
                    Exit For
                End If
            Next
            If Found = False Then
                Selected_Dates_HS.Add(e.Date)
            End If
            Set_Intake_Times_buttons()
        End If

    End Sub

#End Region

#Region "Changes Logic"

    ''' <summary>
    ''' Shared change handler for the drug form's controls. It marks the record as changed and
    ''' updates the buttons, except for controls whose upper-cased name starts with "QM_" or appears
    ''' in DrugInfo_Ignore_List.
    ''' </summary>
    Public Sub Druginfo_Changed(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Any event counts as activity for the logoff timer, including events from ignored
        ' controls.
        Reset_Auto_Logoff_Timer()

        If Not sender.name.ToString.ToUpper.StartsWith("QM_") AndAlso Not In_Ignore_List(sender.name.ToUpper, DrugInfo_Ignore_List) Then
            Changes_Made = True
            Apply_Button_Views()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the intake time buttons when the AM quantity field loses focus.
    ''' </summary>
    Private Sub AM_Qty_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Remove_Handlers()

        Set_Intake_Times_buttons()

    End Sub

#End Region ' Changes Logic

End Module ' DrugInfo_Module
