''' <summary>
''' Asked for when the automatic backup is off or its folder is missing. OK needs an existing folder
''' and saves BACKUP CHECK and BACKUP FOLDER into CMN_CONFIG as ZentazaConfig does.
''' </summary>
Public Class Backup_Setup
    Inherits Form
    Friend WithEvents Backup_Folder As TextBox
    Friend WithEvents Browse_Button As Button
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    ''' <summary>Who opens the setup (DispBatch's Backups_Error_Dlg sets it).</summary>
    Public Logon_User_ID As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Backup_Folder = New TextBox With {.Location = New Point(15, 40), .Width = 300}
        Browse_Button = New Button With {.Text = "...", .Location = New Point(320, 38), .Width = 30}
        OK_Button = New Button With {.Text = "OK", .Location = New Point(190, 80)}
        Cancel_Button = New Button With {.Text = "Cancel", .Location = New Point(275, 80)}
        Controls.Add(New Label With {.Text = "Automatic Backup Folder", .Location = New Point(15, 15), .AutoSize = True})
        Controls.AddRange(New Control() {Backup_Folder, Browse_Button, OK_Button, Cancel_Button})
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(365, 120)
        Text = "Backup Setup"
    End Sub

    Private Sub Backup_Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows the stored folder, so a folder that has gone missing appears as its old path for
        ' the user to correct.
        Backup_Folder.Text = Config.Common.Backup_Folder
    End Sub

    Private Sub Browse_Button_Click(sender As Object, e As EventArgs) Handles Browse_Button.Click
        Using Dlg As New FolderBrowserDialog
            ' Cancelling the browser leaves whatever was typed in the box.
            If Dlg.ShowDialog = DialogResult.OK Then Backup_Folder.Text = Dlg.SelectedPath
        End Using
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' An empty box fails this check too, so a blank folder is never saved, and the dialog
        ' stays open after the message.
        If Not My.Computer.FileSystem.DirectoryExists(Backup_Folder.Text) Then
            MsgBox("Folder " & Backup_Folder.Text & " does not exist.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Common.Save_Common_Config_Element("BACKUP CHECK", "True", 0, "N")
        Common.Save_Common_Config_Element("BACKUP FOLDER", Backup_Folder.Text, 0, "N")
        ' Execute_Tasks marks the automatic backup step done only when ShowDialog returns OK, and
        ' Cancel or closing the form gives its error image.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
