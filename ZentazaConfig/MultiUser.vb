''' <summary>
''' Config.Common.Multi_User as Check_Multi_User_Allowed reads it: "FILE|path|" or
''' "DIRECTORY|path|" allows more than one copy of the configuration while that path exists;
''' empty allows one.
''' </summary>
Public Class MultiUser

    Private Sub MultiUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim P As String() = Split(Config.Common.Multi_User, "|")
        Multi_Kind.SelectedItem = If(P.Length = 3, P(0).ToUpper, "")
        Multi_Path.Text = If(P.Length = 3, P(1), "")
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Config.Common.Multi_User = If(Multi_Kind.Text.Length > 0, Multi_Kind.Text & "|" & Multi_Path.Text.Trim & "|", "")
        Common.Save_Common_Config_Element("MULTI USER", Config.Common.Multi_User, 0, "Y")
        DialogResult = DialogResult.OK
    End Sub
End Class
