Option Explicit On

Public Class Backup_Reminder

    ''' <summary>
    ''' Each OK click stores today's date under the DATA REMINDER key, so the stored value is always
    ''' the latest acknowledgement.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The acknowledgement date is saved as yyyy-MM-dd.
        Call Main_Module.Common.Save_Local_Config_Element("DATA REMINDER", Format(Now, "yyyy-MM-dd"), 0, "Y", "", False)

        Me.Close()
    End Sub

    Private Sub Backup_Reminder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label3.Text = "You are using Version " & My.Application.Info.Version.ToString & " Rev." & Main_Module.CurPatch_No

        ' Before major version 11 data sits in a fixed folder; later versions name the database
        ' server.
        If My.Application.Info.Version.Major < 11 Then
            Label4.Text = "ALL DATA resides in C:\Programdata\Zentaza"
        Else
            ' The server name is trimmed and upper-cased before the LocalHost comparison, so stray
            ' spaces or letter case do not affect this test.
            If Main_Module.Common.MySQL_Auth.Server.Trim.ToUpper = Main_Module.Cmn_NonSQL.LocalHost _
            Then
                Label4.Text = "YOUR Data resides in a Database on this Computer, referred to as the HOST"
            Else
                If Split(Main_Module.Common.MySQL_Auth.Server, ".").Length = 4 Then
                    Label4.Text = "YOUR Data resides in a Database on Computer located at IP Adress ==> " & Main_Module.Common.MySQL_Auth.Server
                Else
                    Label4.Text = "YOUR Data resides in a Database on Computer : " & Main_Module.Common.MySQL_Auth.Server
                End If
            End If
        End If
    End Sub
End Class
