' Lays out the main window's controls from the form's current size and picks a font size to match.
' It also handles closing and a few menu and button actions. The resize handler sizes tabcontrol1
' first, then places the two grids inside it, the labels below them, the group boxes under the tab
' control, and the result and image panes against the medication grid. Most later positions are
' read from controls placed earlier in the same pass, so the order of the steps matters. On
' closing, devices are cleared and stats are saved only when something was counted.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO.Path
Imports MySql.Data.Types
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Font currently shared by Result and every grid column; it is Nothing until the first resize
    ''' and is replaced, and the old one disposed, on each resize.
    ''' </summary>
    Private Resize_Font As Font

    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The tab control is sized first because every later position is derived from its width or
        ' height; for a 1240×1000 form it becomes 1200×450.
        tabcontrol1.Location = New Point(10, 30)
        tabcontrol1.Size = New Size(Width - 40, Height * 0.45)
        Common.DoEvents()

        ' The patient grid takes 60% of the tab width and the medication grid the rest minus 35
        ' px; with a 1200 px tab that gives 720 and 445, the medication grid starting at x 745.
        DGV_Patient.Size = New Size(tabcontrol1.Width * 0.6, tabcontrol1.Height - 80)
        DGV_Med.Location = New Point(DGV_Patient.Width + 25, DGV_Patient.Location.Y)
        DGV_Med.Size = New Size(tabcontrol1.Width - DGV_Patient.Width - 35, tabcontrol1.Height - 80)
        Refresh_List.Location = New Point(DGV_Patient.Size.Width - Refresh_List.Size.Width - 70, DGV_Patient.Location.Y + 3)
        Hist_View_Med.Location = New Point(tabcontrol1.Size.Width - Hist_View_Med.Size.Width - 45, DGV_Patient.Location.Y + 3)

        ' The bottom rows are anchored to the tab height, 25 and 55 px above its lower edge, so
        ' they follow the grids as the tab grows.
        Print_Info_Lbl.Location = New Point(5, tabcontrol1.Size.Height - 25)
        Hist_Print_Detail.Location = New Point(65, tabcontrol1.Size.Height - 25)
        Start_Date_Lbl.Location = New Point(5, tabcontrol1.Size.Height - 55)
        start_print_date.Location = New Point(75, tabcontrol1.Size.Height - 57)
        ' Each label and counter in this row starts where the previous one ends, so moving or
        ' resizing one shifts the others on the next resize.
        Format_Lbl.Location = New Point(DGV_Patient.Location.X + DGV_Patient.Size.Width - 250, Start_Date_Lbl.Location.Y)
        Hist_Nb_Cells.Location = New Point(Format_Lbl.Location.X + Format_Lbl.Size.Width - 2, Start_Date_Lbl.Location.Y)
        CElls_Lbl.Location = New Point(Hist_Nb_Cells.Location.X + Hist_Nb_Cells.Size.Width - 4, Start_Date_Lbl.Location.Y)
        Printed_For_Lbl.Location = New Point(DGV_Patient.Location.X + DGV_Patient.Size.Width - 250, Print_Info_Lbl.Location.Y)
        Num_Days.Location = New Point(Printed_For_Lbl.Location.X + Printed_For_Lbl.Size.Width - 2, Printed_For_Lbl.Location.Y)
        Days_Lbl.Location = New Point(Num_Days.Location.X + Num_Days.Size.Width - 2, Printed_For_Lbl.Location.Y)

        Tot_Meds_Lbl.Location = New Point(DGV_Med.Location.X, tabcontrol1.Size.Height - 55)
        Hist_Nb_MEds.Location = New Point(Tot_Meds_Lbl.Location.X + Tot_Meds_Lbl.Size.Width, Tot_Meds_Lbl.Location.Y)
        Common.DoEvents()

        ' Reposition GroupBoxes below the Tabcontrol
        GroupBox_AM_8.Location = New Point(GroupBox_AM_8.Location.X, tabcontrol1.Height + 80)
        GroupBox_PM_8.Location = New Point(GroupBox_PM_8.Location.X, tabcontrol1.Height + 80)
        GroupBox_SP_8.Location = New Point(GroupBox_SP_8.Location.X, tabcontrol1.Height + 80)
        GroupBox_HS.Location = New Point(GroupBox_HS.Location.X, tabcontrol1.Height + 80)
        ' The boxes start 80 px below the tab and fill the rest of the form less 130 px; a 1000 px
        ' form with a 450 px tab gives boxes at y 530 with height 420.
        GroupBox_AM_8.Height = Size.Height - tabcontrol1.Height - 130
        GroupBox_PM_8.Height = Size.Height - tabcontrol1.Height - 130
        GroupBox_SP_8.Height = Size.Height - tabcontrol1.Height - 130
        GroupBox_HS.Height = Size.Height - tabcontrol1.Height - 130
        Common.DoEvents()

        Sig_Lbl.Location = New Point(DGV_Med.Location.X + 15, GroupBox_AM_8.Location.Y - 15)
        Pack_filled.Location = New Point(Close_btn.Location.X - 50, GroupBox_AM_8.Location.Y - 40)
        Result.Location = New Point(DGV_Med.Location.X + 15, GroupBox_AM_8.Location.Y)
        ' Result takes 40% of the group box height (168 px in the example above); Pill_Image then
        ' fills the space below it.
        Result.Size = New Size(DGV_Med.Size.Width, GroupBox_AM_8.Height * 0.4)
        Clr_Button.Location = New Point(GroupBox_AM_8.Location.X, tabcontrol1.Location.Y + tabcontrol1.Size.Height + 7)

        Pill_Image.Location = New Point(Result.Location.X, (Result.Location.Y + Result.Size.Height) + 10)
        Pill_Image.Size = New Size(Result.Size.Width - Close_btn.Size.Width - 30, Me.Height - Pill_Image.Location.Y - 60)
        Imprint_Txt.Location = New Point(Pill_Image.Location.X + Pill_Image.Size.Width, Pill_Image.Location.Y + 10)
        Imprint.Location = New Point(Imprint_Txt.Location.X, Imprint_Txt.Location.Y + 20)
        ' Skipped until Form_Loaded is true, so a resize raised while the form is still being
        ' built does not run these calls.
        If Form_Loaded Then
            Establish_Basic_Size(Last_28_32)
            Set_Matrix_View_Color(Nothing, Nothing, Nothing, Nothing, Days_Text(0), Days_Text(1), Days_Text(2), Days_Text(3), Last_28_32)
        End If
        ' Next is right-aligned to GroupBox_HS's right edge and Prev sits 30 px to its left, both
        ' on Clr_Button's row.
        Next_Btn.Location = New Point(GroupBox_HS.Location.X + GroupBox_HS.Size.Width - Next_Btn.Size.Width, Clr_Button.Location.Y)
        Prev_Btn.Location = New Point(Next_Btn.Location.X - Prev_Btn.Size.Width - 30, Clr_Button.Location.Y)

        ' The first threshold that both dimensions exceed wins. A 1920×1080 form gets 13; a
        ' 1280×900 form fails the 900 test because the comparison is strict, so it gets 11.
        Dim Fnt_Sz As Integer = 9
        If Me.Height > 1000 And Me.Width > 1600 Then
            Fnt_Sz = 13
        ElseIf Me.Height > 900 And Me.Width > 1400 Then
            Fnt_Sz = 12
        ElseIf Me.Height > 850 And Me.Width > 1200 Then
            Fnt_Sz = 11
        ElseIf Me.Height > 800 And Me.Width > 1100 Then
            Fnt_Sz = 10
        End If
        Dim Old_Font As Font = Resize_Font
        Resize_Font = New Font("Segoe", Fnt_Sz, FontStyle.Regular, GraphicsUnit.Point)
        Result.Font = Resize_Font

        For i = 0 To DGV_Patient.ColumnCount - 1
            DGV_Patient.Columns(i).DefaultCellStyle.Font = Resize_Font
        Next
        For i = 0 To DGV_Med.ColumnCount - 1
            DGV_Med.Columns(i).DefaultCellStyle.Font = Resize_Font
        Next
        ' The old font is disposed only after Result and every column have been switched to the
        ' new one, so no control is left holding it.
        If Old_Font IsNot Nothing Then Old_Font.Dispose()
        Common.DoEvents()
    End Sub

    ''' <summary>
    ''' Devices are cleared before the stats are written. Update_Stats runs only when Meds_Flashed
    ''' is positive, so a session with nothing flashed saves nothing.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Clear Devices at closing
        Clear_Devices()
        ' Save stats if necessary
        If Meds_Flashed > 0 Then
            Update_Stats(Meds_Flashed)
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub Close_btn_Click(sender As Object, e As EventArgs) Handles Close_btn.Click
        ' Close raises FormClosing, so the close button goes through the same cleanup as closing
        ' the window.
        Close()
    End Sub
    ' Open Preferences screen
    Private Sub PreferencesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreferencesToolStripMenuItem.Click
        ' ShowDialog blocks until the dialog closes; Reload_Config then runs whatever the dialog's
        ' result was.
        Preferences.ShowDialog()
        ' Reload preferences, if changed
        Reload_Config()
    End Sub
    ' open video demo link 
    Private Sub Video_FB_Click(sender As Object, e As EventArgs) Handles Video_FB.Click
        Dim FBLink As New Process
        Dim url As String = "https://youtu.be/WaPyPHIf_9M"
        Try
            ' The address is passed to the shell, which opens it with the default handler; any
            ' exception from the launch is caught and ignored.
            System.Diagnostics.Process.Start(url)
            ' Release ressources of Process
            FBLink.Dispose()
        Catch ex As Exception
        End Try
    End Sub
End Class
