' A form for entering database server credentials. It fills its fields from the saved
' configuration, saves whatever is typed, and tests the connection with it. On success it may
' adjust a local configuration setting on new installs, then closes with OK. Cancel closes with
' Cancel only after the user confirms.
Imports Common

Public Class MySQL_Setup
    Dim Valid_Conn As Boolean
    ''' <summary>
    ''' Loaded once when the form is built; its workstation, install and pharmacy server values are
    ''' copied into every configuration this form saves.
    ''' </summary>
    Dim Cfg As SQL_Cls.DBMS_Auth_Struc = UAC_Module.Common.Load_MySql_Auth()
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Handles edits to all four fields; for example, a port of only spaces disables the test
    ''' button.
    ''' </summary>
    Private Sub Info_TextChanged(sender As Object, e As System.EventArgs) Handles Server_Name.TextChanged, Admin_PW.TextChanged, Admin_Userid.TextChanged, Port_No.TextChanged
        Test_Conn.Enabled = False

        If Server_Name.Text.ToString.Trim.Length = 0 Or Admin_PW.Text.Trim.Length = 0 Or Admin_Userid.Text.Trim.Length = 0 Or Port_No.Text.Trim.Length = 0 Then
            Test_Conn.Enabled = False
            Return
        End If

        Test_Conn.Enabled = True

    End Sub

    ''' <summary>
    ''' Enables the test button without checking for blank fields, unlike the text-change handler.
    ''' </summary>
    Private Sub Basic_Config_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Valid_Conn = False

        Server_Name.Text = Cfg.Server

        Port_No.Text = Cfg.Port

        Admin_PW.Text = Cfg.Password

        Admin_Userid.Text = Cfg.User

        Test_Conn.Text = "Test Connection"

        Test_Conn.Enabled = True

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Test_Conn.Click

        ' Saved before testing, since the test call receives only a flag and none of the typed
        ' values.
        Dim Cfg2 As New SQL_Cls.DBMS_Auth_Struc

        Cfg2.Password = Admin_PW.Text

        Cfg2.Port = Port_No.Text

        Cfg2.Server = Server_Name.Text

        Cfg2.User = Admin_Userid.Text

        Cfg2.WS_ID = Cfg.WS_ID

        Cfg2.New_Install = Cfg.New_Install

        ' The store ID is always saved blank, not copied from the loaded configuration.
        Cfg2.Store_ID = ""

        Cfg2.Pharm_Server = Cfg.Pharm_Server

        Cfg2.Pharm_Server2 = Cfg.Pharm_Server2

        UAC_Module.Common.Save_Connection_Detail(Cfg2)

        Dim Test_Response As String = UAC_Module.Common.Test_DBMS_Connection(False)

        ' An empty response means success; any other text is the error shown to the user.
        If Test_Response = "" Then

            Test_Conn.Text = "Valid Connection !"

            Test_Conn.Enabled = False

            Test_Conn.BackColor = Drawing.Color.LightGreen

            Cancel_Btn.Visible = False

            ' Only new installs touch the local configuration.
            If Cfg.New_Install Then
                Dim EE As New SQL_Cls.SQLite_Connectors(1)
                Try

                If UAC_Module.Common.OpenConnection2(EE.Conn, "DISPCFG", True, True) Then
                    EE.Cmd = EE.Conn.CreateCommand()

                    EE.Cmd.CommandText = "SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'EXTRACTFILE' "
                    Dim ExtractFile As String = CStr(EE.Cmd.ExecuteScalar())

                    ' ExecuteScalar gives Nothing when no row matches, so a missing setting skips
                    ' the change.
                    If Not ExtractFile Is Nothing AndAlso (Not ExtractFile.ToUpper.StartsWith("C:")) Then
                        EE.Cmd.CommandText = "SELECT VALUECHAR FROM LCL_CONFIG WHERE ITEM = 'EXTRACT MANUAL PICK'"
                        ExtractFile = CStr(EE.Cmd.ExecuteScalar())
                        If ExtractFile IsNot Nothing AndAlso ExtractFile.ToUpper.StartsWith("AUTO") Then
                            ' The delete and insert run in one transaction, so the row is replaced
                            ' together or not at all.
                            EE.Trx = EE.Conn.BeginTransaction()
                            EE.Cmd.Transaction = EE.Trx
                            EE.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = 'EXTRACT MANUAL PICK'"
                            EE.Cmd.ExecuteNonQuery()
                            EE.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('EXTRACT MANUAL PICK','TERMINAL',0,'N',-1)"
                            EE.Cmd.ExecuteNonQuery()
                            EE.Trx.Commit()

                            MsgBox("Workstation Configured in Terminal mode" & vbCrLf & vbCrLf & "Do the appropriate setup in ""Configuration and Settings"" if you want to process Interface files from your Pharmacy software or call ZENTAZA-USA for assistance")
                        End If
                    End If
                    EE.Conn.Close()
                End If
                Finally
                    ' Runs even if a query throws, releasing the transaction and connection.
                    If EE.Trx IsNot Nothing Then EE.Trx.Dispose()
                    EE.Dispose()
                End Try
            End If

            ' Repaints so the green success label shows before Sleep blocks the UI thread for two
            ' seconds.
            Me.Refresh()
            Threading.Thread.Sleep(2000)

            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Else
            MsgBox(Test_Response, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Cancel_Btn.Click
        ' Only Yes closes the form; No leaves it open.
        If MsgBox("Cancelling this Task will abort the Zentaza Installation." & vbCrLf & vbCrLf & "Are you sure you want to Cancel ? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        End If
    End Sub
End Class
