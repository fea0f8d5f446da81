' Sets up the reprint window and lets the user filter, search and watch a tutorial. On load it
' stops the timer, runs the module's form setup, and then writes the version, patch number and
' user into the title. A menu item switches the grid between all rows and rows for this computer.
Imports System.Data.OleDb
Imports Common
Imports Zentaza

Public Class Reprint
    Public Cmn_NonSQL As New Non_SQL
#Region " Load Form - Initialisation"

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Enabled = False
        Application.EnableVisualStyles()

        Reprint_Module.Load_Form()

        Me.Text = "Zentaza Reprint  v" & My.Application.Info.Version.ToString & "." & CurPatch_No.ToString
        Me.Text = Me.Text & "     User : " & usrProfile.pUserProfile.Logon_User_Id

    End Sub

#End Region


    Private Sub ShowMyDataOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles ShowMyDataOnlyToolStripMenuItem.Click
        ' The text names what the next click will do, so "Show ALL Data" means the grid is
        ' filtered now.
        If ShowMyDataOnlyToolStripMenuItem.Text = "Show ALL Data" Then
            ShowMyDataOnlyToolStripMenuItem.Text = "Show My Data only"
            DataGrid_Load("", "", "", "")
        Else
            ShowMyDataOnlyToolStripMenuItem.Text = "Show ALL Data"
            ' The computer name in the third argument limits the grid to this machine's rows.
            DataGrid_Load("", "", My.Computer.Name, "")
        End If
    End Sub

    Private Sub QR_Code1_Button_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        QR_Search.ShowDialog()
    End Sub

    Private Sub Video_Reprint_Click(sender As Object, e As EventArgs) Handles Video_Reprint.Click

        Dim RP_TUTORIAL As Process = New Process()

        ' If the video cannot open, the error is swallowed, so the form stays open.
        Try
            Process.Start("https://youtu.be/BNWuIzyjfBk")
            RP_TUTORIAL.Dispose()

        Catch ex As Exception
        End Try

    End Sub
End Class
