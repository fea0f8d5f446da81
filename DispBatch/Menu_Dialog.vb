' Builds and runs a borderless popup menu: Menu_Dialog_Load fills DGV_Menu with a fixed list of
' rows plus the version, user, support icon and pharmacist picker, and the Shown handler then
' hides rows by license, mode and extract settings and places the form beside Click_Location.
' CellClick dispatches by row index. Most actions hide the popup, start a companion program from
' ProgramDir or show a modal dialog, then close the popup. The manual extract action hands a file
' to the rest of the program through the shared DataFile, WorkFile and Event_Count values while
' Timer1 is paused. The Exit button shuts down the companion programs and ends the application.
Option Explicit On
Imports System.Threading
Imports Common.SQL_Cls

''' <summary>
''' Borderless tray popup for the suite. DGV_Menu rows are addressed by position everywhere: the add
''' order in Menu_Dialog_Load, the visibility rules and the click dispatcher must all agree.
''' Reordering or inserting a row means updating all three. Program paths take this system's
''' separator where a program is started: Mono starts none named with "\" (unchanged on Windows).
''' </summary>
Public Class Menu_Dialog
    ''' <summary>
    ''' Screen point the popup is opened from, set by the caller before showing; Menu_Open uses it
    ''' to choose which corner of the form sits near it.
    ''' </summary>
    Public Click_Location As Point
    ''' <summary>
    ''' Row indexes fixed by the add order in Menu_Dialog_Load: 10 Generate Intake Code, 12 Error
    ''' Report, 13 Software Fixes, 14 View Print Statistics, 15 Manual Extract File, 16 the import
    ''' checkbox row.
    ''' </summary>
    Public Const Menu_View_Stats As Integer = 14
    Private Const Menu_Manual_Print As Integer = 15
    Private Const Menu_Import As Integer = 16
    Private Const Menu_Patcher As Integer = 13
    Private Const Menu_ErrorRpt As Integer = 12
    Private Const Menu_Intake_Code As Integer = 10

    ''' <summary>
    ''' Created with a 1000 ms interval, but ManualInterfaceMenuItem_Click sets 5000 ms before its
    ''' only Start in this class.
    ''' </summary>
    Public WithEvents Wait_For_Connector As New Timers.Timer(1000)

    ''' <summary>
    ''' Fonts are built lazily on first hover and reused for every row, so one instance of each
    ''' exists per form; Menu_Dialog_Disposed frees them.
    ''' </summary>
    Private Menu_Bold_Font As Font
    Private Menu_Regular_Font As Font

    Public Sub Menu_Dialog_Load()

        ' The image that is already there is disposed before it is replaced, because Load can run
        ' again on the same form instance.
        If My.Computer.FileSystem.FileExists(DataDir & "\SmallLogo.png") = True Then
            If About_PictureBox.Image IsNot Nothing Then About_PictureBox.Image.Dispose()
            About_PictureBox.Image = Image.FromFile(DataDir & "\SmallLogo.png")
        Else
            Me.About_PictureBox.Image = Common.Get_App_Icon(False).ToBitmap
        End If

        ' Configuration must be loaded before the row texts and visibility rules below read
        ' Config.Common.
        If Not Basic_Config_Loaded Then Load_Config(True)


        ' Clearing first lets Load run repeatedly without adding the rows twice, and makes the
        ' indexes start at 0 so they match the constants.
        DGV_Menu.Rows.Clear()
        DGV_Menu.Rows.Add("", "Patient Profile")
        ' Only the caption of row 0 changes with the mode; its position and its click action stay
        ' the same.
        If Common.Run_In_LTC_Mode Then
            DGV_Menu.Rows(0).Cells(1).Value = "View Patient Profile"
        Else
            DGV_Menu.Rows(0).Cells(1).Value = "Patient Profile"
        End If
        DGV_Menu.Rows.Add("", "Visual Fill Board")
        ' The caption follows Use_Pick_to_Light, the same switch that
        ' VisualFillerAidMenuItem_Click uses to pick which program to start.
        If Config.Common.Use_Pick_to_Light = False Then
            DGV_Menu.Rows(1).Cells(1).Value = "Visual Fill Board"
        Else
            DGV_Menu.Rows(1).Cells(1).Value = "Pick-To-Light"
        End If
        DGV_Menu.Rows.Add("", "eMAR Dashboard")
        DGV_Menu.Rows.Add("", "Drug Database")
        DGV_Menu.Rows.Add("", "Reprint")
        DGV_Menu.Rows.Add("", "Configuration And Settings")
        DGV_Menu.Rows.Add("", "Report Settings")
        DGV_Menu.Rows.Add("", "Take Backup")
        DGV_Menu.Rows.Add("", "Utilities                                       >> ")
        DGV_Menu.Rows.Add("", "        Restore a Backup File")
        DGV_Menu.Rows.Add("", "        Generate Intake Code")
        DGV_Menu.Rows.Add("", "        Modify Password")
        DGV_Menu.Rows.Add("", "        Error Report")
        DGV_Menu.Rows.Add("", "        Software Fixes")
        DGV_Menu.Rows.Add("", "        View Print Statistics")
        DGV_Menu.Rows.Add("", "Manual Extract File")

        ' A blank 17th row (index 16 = Menu_Import) whose first cell is replaced by a checkbox
        ' cell below.
        DGV_Menu.Rows.Add()

        If chkCell IsNot Nothing Then
            chkCell.Dispose()
            chkCell = New DataGridViewCheckBoxCell
        End If
        ' The box shows ticked when either the main form's Import_Run_In_DB option is checked or
        ' Always_Import is set, so Always_Import forces it ticked whatever the toggle holds.
        chkCell.Value = Import_Run_In_DB.Checked Or Config.Common.Always_Import
        DGV_Menu(0, Menu_Import) = chkCell
        DGV_Menu.Rows(Menu_Import).Cells(1).Value = "Import Next Run in Database"

        '' Set Version Number
        '' --------------------
        Dim Patcher_Info As String = ""
        If CurPatch_No <> "0" Then Patcher_Info = " Rev." & CurPatch_No.ToString
        If Common.Run_In_LTC_Mode Then
            Version_Label.Text = "v" & My.Application.Info.Version.ToString & Patcher_Info & " eMAR"
        Else
            Version_Label.Text = "v" & My.Application.Info.Version.ToString & Patcher_Info
        End If
        Userid.Text = "User : " & usrProfile.pUserProfile.Logon_User_Id

        '' Set TeamViewer Icon Color
        '' ----------------------------
        If Not License.BAA_Accepted And License.BAA_Free_Time <= 0 Then
            ' Removing before adding leaves at most one click subscription however many times Load
            ' runs; the Label2 click stays wired through the Handles clause in both branches.
            RemoveHandler TeamViewer_PictureBox.Click, AddressOf TeamViewer_PictureBox_Click
            TeamViewer_PictureBox.Image = My.Resources.No_Teamviewer
            TeamViewer_PictureBox.Tag = "NOT OK"
        Else
            RemoveHandler TeamViewer_PictureBox.Click, AddressOf TeamViewer_PictureBox_Click
            TeamViewer_PictureBox.Image = My.Resources.Teamviewer
            AddHandler TeamViewer_PictureBox.Click, AddressOf TeamViewer_PictureBox_Click
            TeamViewer_PictureBox.Tag = "OK"
        End If

        ' The list is rebuilt from configuration on each Load, in the configured order, so list
        ' indexes match Config.Common.Pharmacist indexes.
        Pharmacist_List.Items.Clear()
        For i As Integer = 0 To Config.Common.Pharmacist.Count - 1
            Pharmacist_List.Items.Add(Config.Common.Pharmacist(i))
        Next

        Dim NewSize As New Size
        NewSize = Me.Size
        ' The form grows from 401 to 446 pixels tall only when there is more than one pharmacist
        ' to pick from; with one or none the picker is hidden and the selection is forced to the
        ' first entry.
        If Config.Common.Pharmacist.Count > 1 Then
            NewSize.Height = 446
            Pharmacist_Lbl1.Visible = True
            Pharmacist_Lbl2.Visible = True
            Pharmacist_List.Visible = True
        Else
            NewSize.Height = 401
            Pharmacist_Lbl1.Visible = False
            Pharmacist_Lbl2.Visible = False
            Pharmacist_List.Visible = False
            Curr_Pharmacist = 0
        End If

        ' Keeps Curr_Pharmacist in range: with 2 entries an index of 1 is reselected, while an
        ' index of 2 falls back to 0. Setting SelectedIndex raises
        ' Pharmacist_List_SelectedIndexChanged, which may save the active pharmacist.
        If Pharmacist_List.Items.Count >= Curr_Pharmacist + 1 Then
            Pharmacist_List.SelectedIndex = Curr_Pharmacist
        Else
            Curr_Pharmacist = 0
            If Pharmacist_List.Items.Count > 0 Then Pharmacist_List.SelectedIndex = Curr_Pharmacist 'Default to first Pharmacist
        End If
        Me.Size = NewSize

        Me.Activate()
    End Sub


    ''' <summary>
    ''' Runs each time the form is shown: it applies the visibility rules, positions the form,
    ''' clears the selection highlight and refreshes the Exit button state.
    ''' </summary>
    Public Sub Menu_Open() Handles Me.Shown

        '' Called when showing Menu Dialog Screen (Menu_Dialog)
        '' ---------------------------------------------------------

        '' Hide Items that might not need to be visible
        '' --------------------------------------------
        Set_Zentaza_Menu_Visibility()

        ' The quadrant of the click point picks the corner. On a 1920x1080 working area, a click
        ' at (1800, 1000) is right and below centre, so a 401-pixel-tall form goes to X = 1800 -
        ' Width, Y = 1000 - 421 = 579, above and left of the point with a 20-pixel gap.
        If Click_Location.X > Screen.PrimaryScreen.WorkingArea.Width / 2 Then
            If Click_Location.Y > Screen.PrimaryScreen.WorkingArea.Height / 2 Then
                Me.Location = New Point(Click_Location.X - Me.Width, Click_Location.Y - (Me.Height + 20)) 'Bottom Right
            Else
                Me.Location = New Point(Click_Location.X - Me.Width, Click_Location.Y + 20) 'Top Right
            End If
        Else
            If Click_Location.Y > Screen.PrimaryScreen.WorkingArea.Height / 2 Then
                Me.Location = New Point(Click_Location.X + 20, Click_Location.Y - (Me.Height + 20)) 'Bottom Left
            Else
                Me.Location = New Point(Click_Location.X + 20, Click_Location.Y + 20) 'Top Left
            End If
        End If
        DGV_Menu.ClearSelection() 'Deselect All to remove blue highlight
        Set_Menu_Items_Enabled()

        Me.Activate()
    End Sub

    ''' <summary>
    ''' Only the Exit button depends on Print_In_Progress. It is called again from clicks, hovers
    ''' and deactivation so the button follows a print that starts or ends while the menu is open.
    ''' </summary>
    Private Sub Set_Menu_Items_Enabled()
        '' Disable Menu Items that should not be available if a print is in progress
        ''
        If Print_In_Progress Then
            Exit_Btn.Enabled = False
        Else
            Exit_Btn.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every show, so rows hidden here are hidden again even if the Utilities toggle left
    ''' them visible last time.
    ''' </summary>
    Private Sub Set_Zentaza_Menu_Visibility()

        '' Hide Items that might not need to be visible
        '' --------------------------------------------
        If (License.Fonctions).Contains("A") Or (License.Fonctions).Contains("M") Then
            DGV_Menu.Rows(0).Visible = True
        Else
            DGV_Menu.Rows(0).Visible = False
        End If

        ' Set Menu Items
        '----------------------
        If Common.Run_In_LTC_Mode Then
            ' In LTC mode the fill board, drug database and reprint rows are hidden and the eMAR
            ' dashboard row is shown; in other modes only the dashboard row is hidden.
            DGV_Menu.Rows(1).Visible = False    'Dispensing Aid
            DGV_Menu.Rows(2).Visible = True
            DGV_Menu.Rows(3).Visible = False    'Med Info Update
            DGV_Menu.Rows(4).Visible = False
            DGV_Menu.Rows(Menu_Intake_Code).Visible = False
            DGV_Menu.Rows(Menu_Manual_Print).Visible = False
        Else
            DGV_Menu.Rows(2).Visible = False
        End If

        ' Every Utilities sub-row is hidden so the submenu always opens collapsed; the row 8 click
        ' then reveals the rows allowed for this user.
        DGV_Menu.Rows(9).Visible = False
        DGV_Menu.Rows(Menu_Intake_Code).Visible = False
        DGV_Menu.Rows(11).Visible = False
        DGV_Menu.Rows(Menu_ErrorRpt).Visible = False
        DGV_Menu.Rows(Menu_Patcher).Visible = False
        DGV_Menu.Rows(Menu_View_Stats).Visible = False
        DGV_Menu.Rows(Menu_Manual_Print).Visible = False

        ' Manual Extract File appears for any extract mode other than AUTO and TERMINAL, such as
        ' MANUAL.
        If Config.Common.Extract_Manual_Pick <> "AUTO" And Config.Common.Extract_Manual_Pick <> "TERMINAL" Then
            DGV_Menu.Rows(Menu_Manual_Print).Visible = True
        End If
        ' The import row is hidden in TERMINAL mode and in LTC mode, and shown in every other
        ' case.
        If Config.Common.Extract_Manual_Pick = "TERMINAL" Or Common.Run_In_LTC_Mode Then
            DGV_Menu.Rows(Menu_Import).Visible = False
        Else
            DGV_Menu.Rows(Menu_Import).Visible = True 'Always show in Manual / Both Mode otherwise no way to import manually
        End If
        Set_Menu_Items_Enabled()

    End Sub

    ''' <summary>
    ''' Shares one handler with its label. The popup hides while the modal dialog is open and closes
    ''' once it returns; if the dialog is already visible it only gets focus.
    ''' </summary>
    Private Sub Contact_Us_PictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Contact_Us_PictureBox.Click, Label1.Click
        Me.Hide()
        If Common.Run_In_LTC_Mode Then
            If Not Send_Info_eMAR.Visible Then
                Send_Info_eMAR.ShowDialog()
            Else
                Send_Info_eMAR.Focus()
            End If
        Else
            If Not Send_Info_2.Visible Then
                Send_Info_2.ShowDialog()
            Else
                Send_Info_2.Focus()
            End If
        End If
        Me.Close()
    End Sub

    Private Sub TeamViewer_PictureBox_Click(sender As Object, e As EventArgs) Handles TeamViewer_PictureBox.Click, Label2.Click
        Dim proc As New Process
        ' The existence check and the start both use the converted path, so the separator swap
        ' applies to both.
        proc.StartInfo.FileName = (ProgramDir & "\TeamViewerQS_en-<TEAMVIEWER_CONFIG_ID>.exe").Replace("\", IO.Path.DirectorySeparatorChar)
        proc.StartInfo.Arguments = ""
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.CreateNoWindow = True
        Try
            If My.Computer.FileSystem.FileExists(proc.StartInfo.FileName) Then
                proc.Start()
                ' Disposing the Process object right after Start only releases this side's handle;
                ' the started program keeps running.
                proc.Dispose()
            Else
                MsgBox("Could not find the Program, please call Zentaza-USA Support")
            End If
        Catch ex As Exception
            MsgBox("Error Starting QuickSupport, please Start from the Zentaza-usa WebSite")
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' The Tag holds "NOT OK" or "OK" as set in Menu_Dialog_Load, so the tooltip appears only when
    ''' remote support is blocked.
    ''' </summary>
    Private Sub TV_MouseHover(sender As Object, e As EventArgs) Handles TeamViewer_PictureBox.MouseHover
        If TeamViewer_PictureBox.Tag.ToUpper.Contains("NOT") Then
            ToolTip1.Show("Support available by phone only. No remote support available until the BAA is signed" & _
                                            " for Security reasons", TeamViewer_PictureBox, -100, 15, 5000)
        End If
    End Sub
    Private Sub About_PictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles About_PictureBox.Click, Label3.Click
        Me.Hide()
        If Not AboutBox.Visible Then
            AboutBox.ShowDialog()
        Else
            AboutBox.Focus()
        End If
        ' License is read again after the About box closes, so the next Menu_Dialog_Load judges
        ' the support icon and row 0 against the current license.
        License = Common.Get_Current_License(Machine_GUID)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The popup closes as soon as it loses activation, for example when the user clicks elsewhere;
    ''' any exception from Close is swallowed.
    ''' </summary>
    Private Sub Menu_Dialog_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Try
            Me.Close()
        Catch ex As Exception
        End Try

        Set_Menu_Items_Enabled()
    End Sub

    ''' <summary>
    ''' Row indexes must match the add order in Menu_Dialog_Load. A header click (RowIndex -1) or
    ''' any index without a case falls to Case Else and just closes the popup.
    ''' </summary>
    Private Sub Menu_Dialog_ItemClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV_Menu.CellClick
        Select Case e.RowIndex
            Case 0  ' Select Patient Profile 
                ManualInterfaceMenuItem_Click()
            Case 1  ' Select Visual Fill Board Menu Item
                VisualFillerAidMenuItem_Click()
            Case 2
                eMAR_DispenserMenuItem_Click()
            Case 3  ' Update Medication Information Database
                UpdateMedInfoMenuItem_Click()
            Case 4  ' Reprint Labels
                ReprintLabels_Click()
            Case 5 ' Select Configuration Menu Item
                ConfigurationMenuItem_Click()

            Case 6 ' Select Reporting Menu Item
                ReportingMenuItem_Click()

            Case 7
                TakeABackupMenuItem_Click()

            Case 8
                ' Row 9's visibility is the toggle state of the Utilities submenu: visible means
                ' expanded, so this click collapses all sub-rows; otherwise it expands them.
                If DGV_Menu.Rows(9).Visible = True Then
                    DGV_Menu.Rows(9).Visible = False
                    DGV_Menu.Rows(Menu_Intake_Code).Visible = False
                    DGV_Menu.Rows(11).Visible = False
                    DGV_Menu.Rows(Menu_ErrorRpt).Visible = False
                    DGV_Menu.Rows(Menu_ErrorRpt).Visible = False
                    DGV_Menu.Rows(Menu_Patcher).Visible = False
                    DGV_Menu.Rows(Menu_View_Stats).Visible = False
                Else
                    DGV_Menu.Rows(9).Visible = True

                    ' Generate Intake Code is offered only outside LTC mode.
                    If Common.Run_In_LTC_Mode = False Then
                        DGV_Menu.Rows(Menu_Intake_Code).Visible = True
                    Else
                        DGV_Menu.Rows(Menu_Intake_Code).Visible = False ' Not Allowed for LTC
                    End If


                    ' The password row appears only when security is on and the signed-in id is
                    ' not one of the two built-in ids checked here.
                    If Config.Common.Security Then
                        If usrProfile.pUserProfile.Logon_User_Id = "Zentaza" Or usrProfile.pUserProfile.Logon_User_Id = "ADMIN" Then
                            DGV_Menu.Rows(11).Visible = False
                        Else
                            DGV_Menu.Rows(11).Visible = True
                        End If
                    Else
                        DGV_Menu.Rows(11).Visible = False
                    End If
                    ' Error Report appears only when the shared warnings list exists and holds at
                    ' least one entry; Nothing or an empty list keeps it hidden.
                    If Ret_Struc_Zentaza.Warnings IsNot Nothing Then
                        If Ret_Struc_Zentaza.Warnings.Count > 0 Then
                            DGV_Menu.Rows(Menu_ErrorRpt).Visible = True
                        End If
                    End If

                    DGV_Menu.Rows(Menu_Patcher).Visible = True
                    DGV_Menu.Rows(Menu_View_Stats).Visible = True
                End If
            Case 9
                RestoreABackupMenuItem_Click()

            Case Menu_Intake_Code
                GenIntakeTimeMenu_Click()

            Case 11
                PwdChgMenuItem_Click()

            Case Menu_ErrorRpt
                PrintErrorReportMenuItem_Click()

            Case Menu_Manual_Print
                ManualPrintItem_Click()

            Case Menu_Patcher
                Run_Patcher_Click()

            Case Menu_View_Stats
                ' The stats row is hidden before the stats dialog opens, so it stays hidden until
                ' the submenu is expanded again.
                DGV_Menu.Rows(Menu_View_Stats).Visible = False
                Gen_Stats_Click()

            Case Menu_Import
                ' Flips the main form's import option; the checkbox cell picks up the new state
                ' the next time Menu_Dialog_Load runs.
                Import_Run_In_DB.Checked = Not Import_Run_In_DB.Checked
                Me.Close()

            Case Else
                Me.Close()
        End Select

        Set_Menu_Items_Enabled()

    End Sub

    ''' <summary>
    ''' In LTC mode two programs start in turn: the connector and then the LTC patient profile. A
    ''' failure to start the connector is reported but does not stop the profile launch.
    ''' </summary>
    Public Sub ManualInterfaceMenuItem_Click()
        Me.Hide()

        If Common.Run_In_LTC_Mode Then
            Dim proc1 As New Process
            Dim info As New ProcessStartInfo
            info.FileName = (ProgramDir & "\eMAR_Connector.exe").Replace("\", IO.Path.DirectorySeparatorChar)
            info.WorkingDirectory = ProgramDir
            ' Fixed argument string passed to the connector as given.
            info.Arguments = "NYNNN"
            proc1.StartInfo = info
            Try
                proc1.Start()
                ' The timer is armed only after the connector has started, with the interval
                ' raised to 5 seconds first.
                Wait_For_Connector.Interval = 5000
                Wait_For_Connector.Start()
            Catch ex As Exception
                MsgBox("eMAR_Connector could Not Start" & vbCrLf & _
                        "Error : " & ex.Message)
            End Try
        End If
        ' The existence check uses the path with "\" while the start uses the converted separator.
        If Common.Run_In_LTC_Mode Then
            Try
                If My.Computer.FileSystem.FileExists(ProgramDir & "\LTC_Patient_Profile.exe") Then
                    Diagnostics.Process.Start((ProgramDir & "\LTC_Patient_Profile.exe").Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    MsgBox("Could Not find the Patient Profile Program")
                End If
            Catch e As Exception
                MsgBox("Could Not find the Patient Profile Program")
            End Try
        Else
            Try
                If My.Computer.FileSystem.FileExists(ProgramDir & "\Zentaza Manual Interface.exe") Then
                    Diagnostics.Process.Start((ProgramDir & "\Zentaza Manual Interface.exe").Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    MsgBox("Could Not find the Patient Profile Program")
                End If
            Catch e As Exception
                MsgBox("Could Not find the Patient Profile Program")
            End Try
        End If
        Me.Close()
    End Sub


    Public Sub eMAR_DispenserMenuItem_Click()
        Me.Hide()
        Try
            If My.Computer.FileSystem.FileExists(ProgramDir & "\eMAR_Dispenser.exe") Then
                Diagnostics.Process.Start((ProgramDir & "\eMAR_Dispenser.exe").Replace("\", IO.Path.DirectorySeparatorChar))
            Else
                MsgBox("Could Not find the eMAR Dispenser Program")
            End If
        Catch ex As Exception
            MsgBox("Could Not find the eMAR Dispenser Program")
        End Try
        Me.Close()
    End Sub
    ''' <summary>
    ''' Hands the shared warnings structure to the error dialog before showing it modally, so the
    ''' dialog shows the current list.
    ''' </summary>
    Public Sub PrintErrorReportMenuItem_Click()
        Me.Hide()
        Conversion_Zentaza_Error_Dlg.Error_List = Ret_Struc_Zentaza
        Conversion_Zentaza_Error_Dlg.ShowDialog()
        Me.Close()
    End Sub
    Public Sub PwdChgMenuItem_Click()
        Me.Hide()
        ' With security off nothing is shown, and the popup just closes.
        If Config.Common.Security Then
            LoginForm1.usrProfile = usrProfile  ' ChangePW takes the signed-in profile from LoginForm1
            Dim ChPW As New ChangePW()
            ChPW.ShowDialog()

        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The program started follows Use_Pick_to_Light, the same switch that set row 1's caption in
    ''' Menu_Dialog_Load.
    ''' </summary>
    Public Sub VisualFillerAidMenuItem_Click()
        If Config.Common.Use_Pick_to_Light = False Then
            Try
                If My.Computer.FileSystem.FileExists(ProgramDir & "\Visual_Filler_Aid.exe") Then
                    Diagnostics.Process.Start((ProgramDir & "\Visual_Filler_Aid.exe").Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    MsgBox("Could Not find the Visual Fill Board Program")
                End If
            Catch e As Exception
                MsgBox("Could Not find the Visual Fill Board Program")
            End Try
        Else
            Try
                If My.Computer.FileSystem.FileExists(ProgramDir & "\Pick_To_Light.exe") Then
                    Diagnostics.Process.Start((ProgramDir & "\Pick_To_Light.exe").Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    MsgBox("Could Not find the Pick-To-Light Program")
                End If
            Catch e As Exception
                MsgBox("Could Not find the Pick-To-Light Program")
            End Try
        End If
    End Sub

    Public Sub ManualPrintItem_Click()
        Me.Hide()
        ' Timer1 stays off while Event_Count, WorkFile and DataFile change, and is turned back on
        ' at the end on every path, including cancel, errors and missing files.
        Timer1.Enabled = False
        ' MANUAL mode asks the user for a file. Every other mode takes the file from
        ' configuration, picking the newest match when the configured name has a wildcard.
        If Config.Common.Extract_Manual_Pick = "MANUAL" Then
            Try
                OpenFileDialog1.Filter = "Zentaza Data Files (*.dat;*.txt;*.csv;*.drg)|*.dat;*.txt;*.csv;*.drg"
                If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    ' In manual mode Event_Count is incremented; the configured-file paths below
                    ' set it to 1 instead.
                    Event_Count += 1
                    WorkFile = Nothing
                    DataFile = OpenFileDialog1.FileName
                Else
                    MsgBox("Action Cancelled by User")
                End If
            Catch ex As Exception
                ' If the dialog throws, Event_Count is zeroed and DataFile is left unchanged.
                Event_Count = 0 ' Inhibit the current timer
            End Try
        Else
            'CSV file same logic as DAT File
            If Config.Common.ExtractFileName.Contains("*") Then

                'look for the  latest file
                If My.Computer.FileSystem.DirectoryExists(Config.Common.ExtractFile_Path) = False Then
                    MsgBox("Directory " & Config.Common.ExtractFile_Path & " Not found on your computer", MsgBoxStyle.Critical, "File Read Error")
                Else
                    ' Only the top level of ExtractFile_Path is searched, using ExtractFile_Filter
                    ' rather than ExtractFileName as the pattern.
                    Dim PrtFileCol As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(Config.Common.ExtractFile_Path, FileIO.SearchOption.SearchTopLevelOnly, Config.Common.ExtractFile_Filter)
                    Dim myFile As System.IO.FileInfo
                    If PrtFileCol.Count > 0 Then
                        ' Fixed starting time; only a file whose last write time is later than it
                        ' can become DataFile.
                        Dim Latest_File_Time As New DateTime(599266080000000000)
                        Event_Count = 1 ' make sure one flow through
                        WorkFile = Nothing
                        For i As Integer = 0 To PrtFileCol.Count - 1
                            myFile = Get_File_Info(PrtFileCol(i))
                            ' Strict comparison keeps the first file found when two share the
                            ' newest time. With a.dat written at 10:00 and b.dat at 10:05,
                            ' DataFile ends as b.dat.
                            If myFile.LastWriteTime > Latest_File_Time Then
                                Latest_File_Time = myFile.LastWriteTime
                                DataFile = PrtFileCol(i)
                            End If
                        Next i
                    Else
                        MsgBox("No files found that match your criteria", MsgBoxStyle.Critical, "File Read Error")
                    End If
                End If
            Else
                ' Without a wildcard, ExtractFileName is used as a complete file path and must
                ' exist.
                If My.Computer.FileSystem.FileExists(Config.Common.ExtractFileName) Then
                    Event_Count = 1 ' make sure one flow through
                    WorkFile = Nothing
                    DataFile = Config.Common.ExtractFileName
                Else
                    MsgBox("Extract File set in Configuration does not Exist", MsgBoxStyle.Critical, "File Read Error")
                End If

            End If

        End If

        Timer1.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets up Intake_Code_Gen for code generation only before showing it modally: the medication
    ''' group, checkbox and ZZT are hidden, Manage_SIG_Convert is shown and the cancel button reads
    ''' Close.
    ''' </summary>
    Public Sub GenIntakeTimeMenu_Click()
        Me.Hide()

        'Generate a Intake Code that user can read back to ensure correct data entered
        '------------------------------------------------------------------------------
        Intake_Code_Gen.Med_Grpbox.Visible = False
        Intake_Code_Gen.CheckBox1.Checked = False
        Intake_Code_Gen.CheckBox1.Visible = False
        Intake_Code_Gen.ZZT.Visible = False
        Intake_Code_Gen.Manage_SIG_Convert.Visible = True
        Intake_Code_Gen.Cancel_Button.Text = "Close"
        Intake_Code_Gen.ShowDialog()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts the restore program with ProgramDir as its working directory; a missing file and a
    ''' start failure give different messages.
    ''' </summary>
    Public Sub RestoreABackupMenuItem_Click()
        Me.Hide()

        Dim proc1 As New System.Diagnostics.Process
        Dim info As New System.Diagnostics.ProcessStartInfo

        info.FileName = (ProgramDir & "\DispRestore.exe").Replace("\", IO.Path.DirectorySeparatorChar)
        info.WorkingDirectory = ProgramDir
        info.Arguments = ""
        proc1.StartInfo = info

        Try
            If My.Computer.FileSystem.FileExists(ProgramDir & "\DispRestore.exe") Then
                proc1.Start()
            Else
                MsgBox("Could Not find the Zentaza Restore Program")
            End If
        Catch ex As Exception
            MsgBox("Zentaza Restore Program could not Start" & vbCrLf & _
                    "Error : " & ex.Message)
        End Try
        Me.Close()
    End Sub

    Public Sub UpdateMedInfoMenuItem_Click()
        Me.Hide()
        Try
            If My.Computer.FileSystem.FileExists(ProgramDir & "\MedInfo_Update.exe") Then
                Diagnostics.Process.Start((ProgramDir & "\MedInfo_Update.exe").Replace("\", IO.Path.DirectorySeparatorChar))
            Else
                MsgBox("Could Not find the Update Med Info Program")
            End If
        Catch e As Exception
            MsgBox("Could Not find the Update Med Info Program")
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same launch pattern as the restore item, but the existence check sits outside the Try, so
    ''' only Start is guarded.
    ''' </summary>
    Private Sub TakeABackupMenuItem_Click()
        Me.Hide()

        Dim proc1 As New System.Diagnostics.Process
        Dim info As New System.Diagnostics.ProcessStartInfo

        info.FileName = (ProgramDir & "\DispBackup.exe").Replace("\", IO.Path.DirectorySeparatorChar)
        info.WorkingDirectory = ProgramDir
        info.Arguments = ""
        proc1.StartInfo = info

        If My.Computer.FileSystem.FileExists(ProgramDir & "\DispBackup.exe") Then
            Try
                proc1.Start()
            Catch ex As Exception
                MsgBox("Zentaza Backup Program could not Start" & vbCrLf & _
                        "Error : " & ex.Message)
            End Try
        Else
            MsgBox("Could Not find the Zentaza Backup Program")

        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Starts the report settings program; a missing file and a start failure give different
    ''' messages.
    ''' </summary>
    Public Sub ReportingMenuItem_Click()
        Me.Hide()
        Try
            If My.Computer.FileSystem.FileExists(ProgramDir & "\RptConfig.exe") Then
                Diagnostics.Process.Start((ProgramDir & "\RptConfig.exe").Replace("\", IO.Path.DirectorySeparatorChar))
            Else
                MsgBox("Could Not find the Configuration Program")
            End If
        Catch ex As Exception
            MsgBox("Could Not start the Configuration Program")
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' The configuration program started depends on LTC mode.
    ''' </summary>
    Public Sub ConfigurationMenuItem_Click()
        Me.Hide()
        If Common.Run_In_LTC_Mode Then
            Try
                If My.Computer.FileSystem.FileExists(ProgramDir & "\LTCConfig.exe") Then
                    Diagnostics.Process.Start((ProgramDir & "\LTCConfig.exe").Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    MsgBox("Could Not find the Configuration Program")
                End If
            Catch ex As Exception
                MsgBox("Could Not start the Configuration Program")
            End Try
        Else
            Try
                If My.Computer.FileSystem.FileExists(ProgramDir & "\ZentazaConfig.exe") Then
                    Diagnostics.Process.Start((ProgramDir & "\ZentazaConfig.exe").Replace("\", IO.Path.DirectorySeparatorChar))
                Else
                    MsgBox("Could Not find the Configuration Program")
                End If
            Catch e As Exception
                MsgBox("Could Not start the Configuration Program")
            End Try
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' No existence check here, so a missing file surfaces as a Start exception and gets the "could
    ''' not find" message.
    ''' </summary>
    Public Sub ReprintLabels_Click()
        Me.Hide()
        Try
            Diagnostics.Process.Start((ProgramDir & "\Zentaza Reprint.exe").Replace("\", IO.Path.DirectorySeparatorChar))
        Catch e As Exception
            MsgBox("Could Not find the Reprint Program")
        End Try
        Me.Close()
    End Sub
    Public Sub Run_Patcher_Click()
        Me.Hide()
        ' The patcher is refused while a print runs. Otherwise the Patch_Patcher dialog is shown
        ' first, and the external patcher starts after it closes whatever that dialog returned.
        If Print_In_Progress Then
            MsgBox("Printing in Progress ... Wait before calling the Patcher")
        Else
            Patch_Patcher.ShowDialog()

            Dim info As New ProcessStartInfo
            With info
                ' The "runas" verb is honoured only with UseShellExecute on; on Windows it asks
                ' for elevation. Comm_Method is passed as the patcher's arguments.
                .UseShellExecute = True
                .FileName = (ProgramDir & "\Zentaza_Patcher.exe").Replace("\", IO.Path.DirectorySeparatorChar)
                .WindowStyle = ProcessWindowStyle.Normal
                .Verb = "runas"
                .Arguments = Config.Common.Comm_Method
            End With

            Dim proc As New Process()
            Try
                Diagnostics.Process.Start(info)
            Catch e As Exception
                MsgBox("Could Not find the Patcher Program")
            End Try
            proc.Dispose()
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the stats dialog modally, or focuses it if it is already visible, then closes the
    ''' popup.
    ''' </summary>
    Private Sub Gen_Stats_Click()
        Me.Hide()
        If Not Stats_View2.Visible Then
            Stats_View2.ShowDialog()
        Else
            Stats_View2.Focus()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shutdown has two passes: CloseMainWindow, a 500 ms wait, then Kill for whatever is left.
    ''' ZENTAZACONFIG and RPTCONFIG only ever get CloseMainWindow. After that the SFTP server
    ''' stops, shared objects are disposed, and End stops the process.
    ''' </summary>
    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exit_Btn.Click
        ' The tray icon is hidden and disposed before anything else, and DoEvents lets pending
        ' messages run before the process scan.
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()

        Common.DoEvents()

        ' ProcessName carries no ".exe" extension, and names are trimmed and upper-cased before
        ' comparing, so the match ignores case.
        Dim processSchedule As Process() = Process.GetProcesses()
        For I As Integer = 0 To processSchedule.Count - 1
            If processSchedule(I).ProcessName.Trim.ToUpper = "ZENTAZACONFIG" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "ZENTAZA MANUAL INTERFACE" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "ZENTAZA REPRINT" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "CUSTOM_SET_MAKER" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "MEDINFO_UPDATE" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "RPTCONFIG" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "VISUAL_FILLER_AID" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "PICK_TO_LIGHT" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "LTCCONFIG" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "LTC_PATIENT_PROFILE" Then processSchedule(I).CloseMainWindow()
        Next I
        ' The pause gives programs time to act on CloseMainWindow before a fresh snapshot is
        ' taken.
        Thread.Sleep(500)

        ' A fresh snapshot means programs that already exited after the first pass are not in the
        ' second list.
        processSchedule = Process.GetProcesses()

        For I As Integer = 0 To processSchedule.Count - 1
            If processSchedule(I).ProcessName.Trim.ToUpper = "ZENTAZACONFIG" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "ZENTAZA MANUAL INTERFACE" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "ZENTAZA REPRINT" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "CUSTOM_SET_MAKER" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "MEDINFO_UPDATE" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "RPTCONFIG" Then processSchedule(I).CloseMainWindow()
            If processSchedule(I).ProcessName.Trim.ToUpper = "VISUAL_FILLER_AID" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "PICK_TO_LIGHT" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "LTCCONFIG" Then processSchedule(I).Kill()
            If processSchedule(I).ProcessName.Trim.ToUpper = "LTC_PATIENT_PROFILE" Then processSchedule(I).Kill()

        Next I

        ' The SFTP server object is stopped, unbound and has both keys removed and its log writer
        ' cleared, but only when it is running.
        If Rebex.IsRunning Then
            Rebex.Stop()
            Rebex.Unbind()
            Rebex.Keys.Remove(Rebex_DSSKey)
            Rebex.Keys.Remove(Rebex_RsaKey)
            Rebex.LogWriter = Nothing
        End If

        Common.Dispose()
        Cmn_NonSQL.Dispose()
        Me.Close()
        Common.DoEvents()
        End

    End Sub

    ''' <summary>
    ''' Hovering a row selects it and sets its font to the cached bold font, giving the highlight
    ''' effect; the bold font is built once from the grid's default font.
    ''' </summary>
    Private Sub DGV_Menu_CellMouseEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV_Menu.CellMouseEnter
        DGV_Menu.Rows(e.RowIndex).Selected = True
        If Menu_Bold_Font Is Nothing Then Menu_Bold_Font = New Font(DGV_Menu.DefaultCellStyle.Font, FontStyle.Bold)
        DGV_Menu.Rows(e.RowIndex).DefaultCellStyle.Font = Menu_Bold_Font
        Set_Menu_Items_Enabled()
    End Sub

    ''' <summary>
    ''' Leaving a row deselects it and sets its font to the cached regular font built from the
    ''' grid's default font.
    ''' </summary>
    Private Sub DGV_Menu_CellMouseLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV_Menu.CellMouseLeave
        DGV_Menu.Rows(e.RowIndex).Selected = False
        If Menu_Regular_Font Is Nothing Then Menu_Regular_Font = New Font(DGV_Menu.DefaultCellStyle.Font, FontStyle.Regular)
        DGV_Menu.Rows(e.RowIndex).DefaultCellStyle.Font = Menu_Regular_Font
        Set_Menu_Items_Enabled()
    End Sub

    ''' <summary>
    ''' Frees the two cached fonts and the logo image; the fonts are set to Nothing so a later hover
    ''' would build new ones.
    ''' </summary>
    Private Sub Menu_Dialog_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If Menu_Bold_Font IsNot Nothing Then Menu_Bold_Font.Dispose()
        If Menu_Regular_Font IsNot Nothing Then Menu_Regular_Font.Dispose()
        If About_PictureBox.Image IsNot Nothing Then About_PictureBox.Image.Dispose()
        Menu_Bold_Font = Nothing
        Menu_Regular_Font = Nothing
    End Sub
    ''' <summary>
    ''' Enter and Hover both set the border, and Leave clears it, so the icon is framed while the
    ''' pointer is on it; the other two icons below work the same way.
    ''' </summary>
    Private Sub Contact_Us_PictureBox_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles Contact_Us_PictureBox.MouseEnter
        Contact_Us_PictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub Contact_Us_PictureBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Contact_Us_PictureBox.MouseHover
        Contact_Us_PictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub Contact_Us_PictureBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Contact_Us_PictureBox.MouseLeave
        Contact_Us_PictureBox.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

    Private Sub About_PictureBox_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles About_PictureBox.MouseEnter
        About_PictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub About_PictureBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles About_PictureBox.MouseHover
        About_PictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub About_PictureBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles About_PictureBox.MouseLeave
        About_PictureBox.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

    Private Sub TeamViewer_PictureBox_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles TeamViewer_PictureBox.MouseEnter
        TeamViewer_PictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub
    Private Sub TeamViewer_PictureBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles TeamViewer_PictureBox.MouseHover
        TeamViewer_PictureBox.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub

    Private Sub TeamViewer_PictureBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles TeamViewer_PictureBox.MouseLeave
        TeamViewer_PictureBox.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

    ''' <summary>
    ''' Ctrl or Alt combinations are not checked: the key comes from WParam, so E or D alone
    ''' triggers an action. Both actions require Secure_Access to return OK and start their program
    ''' from ProgramDir.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim key As Keys = CType(msg.WParam.ToInt32(), Keys)
        If (key = Keys.E And Not Secure_Access.Visible = True) Then
            Me.Hide()
            Dim Overall_Res As DialogResult = Secure_Access.ShowDialog()
            If Overall_Res = Windows.Forms.DialogResult.OK Then
                Dim proc1 As New Process
                Dim info As New ProcessStartInfo
                info.FileName = (ProgramDir & "\SQL_Editor.exe").Replace("\", IO.Path.DirectorySeparatorChar)
                info.WorkingDirectory = ProgramDir
                ' Fixed argument string passed to the query editor as given.
                info.Arguments = "<SQL_EDITOR_KEY>"
                proc1.StartInfo = info
                Me.Hide()
                Try
                    proc1.Start()
                Catch ex As Exception
                    MsgBox("Query Editor could not Start" & vbCrLf & _
                            "Error : " & ex.Message)
                End Try
            End If
            Me.Close()

        ElseIf (key = Keys.D And Not Secure_Access.Visible = True And _
                My.Application.Info.Version.Major >= 10) Then
            Me.Hide()
            Dim Overall_Res As DialogResult = Secure_Access.ShowDialog()
            If Overall_Res = Windows.Forms.DialogResult.OK Then
                Dim proc1 As New Process
                Dim info As New ProcessStartInfo
                info.FileName = (ProgramDir & "\MYSQL_Config.exe").Replace("\", IO.Path.DirectorySeparatorChar)
                info.WorkingDirectory = ProgramDir
                info.Arguments = ""
                proc1.StartInfo = info
                Me.Hide()
                Try
                    proc1.Start()
                Catch ex As Exception
                    MsgBox("MySQL Configurator could not Start" & vbCrLf & _
                            "Error : " & ex.Message)
                End Try
            End If
            Me.Close()
        End If
        ' Returns True for every key, so no command key reaches the form's default handling.
        Return True
    End Function

    ''' <summary>
    ''' Curr_Pharmacist follows the list index. The setting is saved only when the chosen name
    ''' differs from Active_Pharmacist, so reselecting the current pharmacist writes nothing.
    ''' </summary>
    Private Sub Pharmacist_List_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Pharmacist_List.SelectedIndexChanged
        Curr_Pharmacist = Pharmacist_List.SelectedIndex
        If Config.Common.Active_Pharmacist <> Pharmacist_List.Text Then
            Common.Save_Local_Config_Element("ACTIVE PHARMACIST", Pharmacist_List.Text, 0, "Y")
        End If
    End Sub
End Class
