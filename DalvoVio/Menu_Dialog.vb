' Shows a small popup menu of backup actions near a click point and carries out the chosen one.
' Load fills DGV_Menu with three fixed rows, Shown greys rows 0 and 2 when Main_Module.Timer2 is
' disabled and places the form beside Click_Location, and CellClick dispatches by row index. The
' form closes itself whenever it loses focus, except while Requires_Admin is set, which CellClick
' does only around the debug-mode backup. The exit button tears down the tray icon and shared
' objects before ending the process.
Imports Common.SQL_Cls

Public Class Menu_Dialog
    ''' <summary>
    ''' The caller must set this before showing the form, because the Shown handler reads it; left
    ''' at its default of (0,0), the form opens below and to the right of the screen's top-left
    ''' corner.
    ''' </summary>
    Public Click_Location As Point
    ''' <summary>
    ''' While True, the Deactivate handler leaves the form open.
    ''' </summary>
    Dim Requires_Admin As Boolean = False

    Private Sub Menu_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Version_Label.Text = "v" & My.Application.Info.Version.ToString


        ' Rows are rebuilt at indexes 0, 1 and 2, and the click, hover and colour handlers all
        ' refer to those indexes directly.
        Me.DGV_Menu.Rows.Clear()

        Me.DGV_Menu.Rows.Add()
        Me.DGV_Menu.Rows(0).Cells(0).Value = ""
        Me.DGV_Menu.Rows(0).Cells(1).Value = "Take Backup Now !"

        Me.DGV_Menu.Rows.Add()
        Me.DGV_Menu.Rows(1).Cells(0).Value = ""
        Me.DGV_Menu.Rows(1).Cells(1).Value = "Change Backup Directory"

        Me.DGV_Menu.Rows.Add()
        Me.DGV_Menu.Rows(2).Cells(0).Value = ""
        Me.DGV_Menu.Rows(2).Cells(1).Value = "Take Backup in Debug Mode"
        Activate()
    End Sub


    Sub Menu_Open() Handles MyBase.Shown
        ' Rows 0 and 2 act only while Timer2 is enabled, so their text cells turn gray when it is
        ' off; row 1 is always available.
        If Main_Module.Timer2.Enabled = True Then
            Main_Module.Main_Menu.DGV_Menu.Rows(2).Cells(1).Style.BackColor = Color.White
            Main_Module.Main_Menu.DGV_Menu.Rows(0).Cells(1).Style.BackColor = Color.White

        Else
            Main_Module.Main_Menu.DGV_Menu.Rows(2).Cells(1).Style.BackColor = Color.Gray
            Main_Module.Main_Menu.DGV_Menu.Rows(0).Cells(1).Style.BackColor = Color.Gray
        End If
        ' Worked example: with a 1920x1040 working area and a click at (1500, 1000), both halves
        ' are exceeded, so the form opens at (1500 - Width, 1000 - Height - 20), above and to the
        ' left of the click with a 20 pixel gap.
        If Click_Location.X > Screen.PrimaryScreen.WorkingArea.Width / 2 Then
            If Click_Location.Y > Screen.PrimaryScreen.WorkingArea.Height / 2 Then
                Me.Location = New Point(Click_Location.X - Me.Width, Click_Location.Y - (Me.Height + 20))
            Else
                Me.Location = New Point(Click_Location.X - Me.Width, Click_Location.Y + 20)
            End If
        Else
            If Click_Location.Y > Screen.PrimaryScreen.WorkingArea.Height / 2 Then
                Me.Location = New Point(Click_Location.X + 20, Click_Location.Y - (Me.Height + 20))
            Else
                Me.Location = New Point(Click_Location.X + 20, Click_Location.Y + 20)
            End If
        End If
        ' Clearing the selection leaves no row highlighted until the mouse enters one.
        Me.DGV_Menu.ClearSelection()

    End Sub


    ''' <summary>
    ''' Handles clicks on both the picture box and Label2. It starts a helper executable from
    ''' ProgramDir with no window. Disposing the Process object releases only its handle, not the
    ''' started program.
    ''' </summary>
    Private Sub TeamViewer_PictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TeamViewer_PictureBox.Click, Label2.Click
        Dim NewPRC As New System.Diagnostics.Process
        NewPRC.StartInfo.FileName = Global.Common.SQL_Cls.ProgramDir & "\TeamViewerQS_en-idcnsdrxv9.exe"
        NewPRC.StartInfo.Arguments = ""
        NewPRC.StartInfo.RedirectStandardOutput = True
        NewPRC.StartInfo.UseShellExecute = False
        NewPRC.StartInfo.CreateNoWindow = True
        Try
            If My.Computer.FileSystem.FileExists(NewPRC.StartInfo.FileName) Then

                NewPRC.Start()
                NewPRC.Dispose()

            Else
                MsgBox("Could not find the Program, please call Zentaza-USA Support")
            End If

        Catch ex As Exception
            MsgBox("Error Starting QuickSupport, please Start from the Zentaza-usa WebSite")
        End Try

        ' The menu closes whether or not the helper started.
        Me.Close()
    End Sub


    Private Sub Menu_Dialog_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

        ' Closing on focus loss makes the form behave like a popup menu.
        If Not Requires_Admin Then
            Me.Close()
        End If
    End Sub

    Sub Change_Backup_Folder()
        ' The menu is hidden while the folder dialog is modal. On OK, only the Common part of the
        ' reloaded config is copied into UAC_Module.Config, and the timers are reset.
        Me.Hide()
        If New_Backup_Folder.ShowDialog = Windows.Forms.DialogResult.OK Then
            UAC_Module.Config.Common = Main_Module.Common.Exec_Load_Config(False, True, False, False).Common
            Set_Timers(True)
        End If

        Me.Close()
    End Sub

    Private Sub Menu_Dialog_ItemClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Menu.CellClick
        ' Resetting the flag on every click keeps a value left from an earlier click from blocking
        ' the close on deactivation.
        Requires_Admin = False
        ' A header click gives RowIndex -1, which matches no case and does nothing.
        Select Case e.RowIndex
            Case 0
                If Main_Module.Timer2.Enabled Then
                    Take_Scheduled_Backup()
                End If
            Case 1
                Change_Backup_Folder()
            Case 2
                If Main_Module.Timer2.Enabled Then
                    ' The flag is raised only for the duration of the debug backup, so a loss of
                    ' focus during that call does not close the menu.
                    Requires_Admin = True
                    TakeBackupInDebugMode()
                    Requires_Admin = False
                End If
        End Select

    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Exit_Btn.Click
        Main1.NotifyIcon1.Visible = False
        Main1.NotifyIcon1.Dispose()
        ' Pending messages are pumped before and after disposal, then End stops the process
        ' outright.
        Common.DoEvents()
        Process.GetProcesses()
        Common.Dispose()
        Cmn_NonSQL.Dispose()
        Me.Close()
        Common.DoEvents()
        End
    End Sub

    Private Sub DGV_Menu_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Menu.CellMouseEnter
        If Main_Module.Timer2.Enabled Then
            Main_Module.Main_Menu.DGV_Menu.Rows(2).Cells(1).Style.BackColor = Color.White
            Main_Module.Main_Menu.DGV_Menu.Rows(0).Cells(1).Style.BackColor = Color.White
        Else
            Main_Module.Main_Menu.DGV_Menu.Rows(2).Cells(1).Style.BackColor = Color.Gray
            Main_Module.Main_Menu.DGV_Menu.Rows(0).Cells(1).Style.BackColor = Color.Gray
        End If
        ' Row 1 always highlights on hover; rows 0 and 2 highlight only while Timer2 is enabled.
        If Main_Module.Timer2.Enabled = True Or e.RowIndex = 1 Then
            Me.DGV_Menu.Rows(e.RowIndex).Selected = True
            Me.DGV_Menu.Rows(e.RowIndex).DefaultCellStyle.Font = New Font(Me.DGV_Menu.DefaultCellStyle.Font, FontStyle.Bold)
        End If
    End Sub


    Private Sub DGV_Menu_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Menu.CellMouseLeave
        If Main_Module.Timer2.Enabled Then
            Main_Module.Main_Menu.DGV_Menu.Rows(2).Cells(1).Style.BackColor = Color.White
            Main_Module.Main_Menu.DGV_Menu.Rows(0).Cells(1).Style.BackColor = Color.White
        Else
            Main_Module.Main_Menu.DGV_Menu.Rows(2).Cells(1).Style.BackColor = Color.Gray
            Main_Module.Main_Menu.DGV_Menu.Rows(0).Cells(1).Style.BackColor = Color.Gray
        End If
        ' Leaving a cell always clears the selection and restores a regular font, whether or not
        ' the row was highlighted.
        Me.DGV_Menu.Rows(e.RowIndex).Selected = False
        Me.DGV_Menu.Rows(e.RowIndex).DefaultCellStyle.Font = New Font(Me.DGV_Menu.DefaultCellStyle.Font, FontStyle.Regular)
    End Sub

    Private Sub TeamViewer_PictureBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TeamViewer_PictureBox.MouseEnter
        ' The border serves as a hover cue; MouseLeave removes it.
        TeamViewer_PictureBox.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub TeamViewer_PictureBox_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TeamViewer_PictureBox.MouseHover
        TeamViewer_PictureBox.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub TeamViewer_PictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TeamViewer_PictureBox.MouseLeave
        TeamViewer_PictureBox.BorderStyle = BorderStyle.None
    End Sub

End Class
