' Runs the application's startup checks once the form is first shown, then reports what failed.
' Execute_Tasks tests the database server connection and offers the MySQL_Setup dialog if the test
' fails. It then rebuilds Common from the command-line arguments, creates and validates the
' databases, loads the common configuration and sets privileges. Each step adds its messages to
' the shared Error_List, and the form either lists them and waits for Button1 or closes itself
' when there are none.
Imports DalvoVio.Main_Module
Imports UAC_Module.Error_Handling

Public Class Form1

    ' The pause kernel32's Sleep gave, taken through the runtime (kernel32 is not there under Mono).
    Public Shared Sub Sleep(ByVal dwMilliseconds As Long)
        Threading.Thread.Sleep(CInt(dwMilliseconds))
    End Sub

    ''' <summary>
    ''' Hides the security status and keeps Button1 disabled, so the button is offered only once
    ''' Execute_Tasks knows the results.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.TopMost = False

        Security_Txt.Visible = False
        Security_Icon.Visible = False
        Button1.Enabled = False
        Sleep(200)

    End Sub

    ''' <summary>
    ''' Runs the SQLite check before the main configuration check and appends both sets of messages
    ''' to Error_List.
    ''' </summary>
    Public Sub Do_Validate_Config_DB()


        Error_List.AddRange(Common.Validate_SQlite_Config_DB(Common.Run_In_LTC_Mode))
        Error_List.AddRange(Common.Validate_Config_DB(Common.Run_In_LTC_Mode))


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    Private Sub Execute_Tasks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '
        ' Start with Access Control to see if Application can even Run.
        '
        Label1.Visible = False
        Error_Box.Visible = False
        ' The checks below run on the UI thread, so the form is repainted first to show its
        ' current state.
        Me.Refresh()
        Common.Validate_SQlite_Database("MYSQLCFG")

        ' A non-empty result means the connection test failed, and only an OK from the setup
        ' dialog lets startup continue.
        If Common.Test_DBMS_Connection(True) <> "" Then

            If MySQL_Setup.ShowDialog <> Windows.Forms.DialogResult.OK Then
                MsgBox("No Connection to Database, Setup cannot Continue !", vbOKOnly + MsgBoxStyle.Critical)
                Access_DB_Icon.Image = Access_DB_Icon.ErrorImage
                Exit Sub
            End If

        End If
        '
        'Now that MySQL is good to go, dispose it and create fresh instantiation with new data
        '
        Common.Dispose()


        ' Common is rebuilt after setup so the new instance starts from the current settings and
        ' the command-line arguments.
        Common = New Common.SQL_Cls(My.Application.CommandLineArgs)


        Common.Create_Databases()

        Do_Validate_Config_DB() ' Validate and Load DataBase Parameters and Constants

        Dim Config_in As Common.Non_SQL.Full_Config_Struc = Common.Exec_Load_Config(True, True, True, False)
        Config.Common = Config_in.Common

        Security_Txt.Visible = True

        Me.Refresh()

        Common.DoEvents()

        Sleep(100)

        If Do_Set_Privileges() Then
            Security_Icon.Image = Security_Icon.InitialImage
        Else
            Security_Icon.Image = Security_Icon.ErrorImage
            Error_List.Add(Error_Message)
        End If

        Security_Icon.Visible = True

        Me.Refresh()

        Error_Box.Visible = False : Label1.Visible = False
        Common.DoEvents()
        '
        'If Any Errors Then Display them
        '
        If Error_List.Count > 0 Then

            ' Nothing and blank entries are skipped, so Error_Box can stay hidden even though
            ' Button1 is enabled.
            For Y As Integer = 0 To Error_List.Count - 1

                If Error_List(Y) IsNot Nothing Then
                    If Error_List(Y).Trim.Length > 0 Then
                        Error_Box.Items.Add(Error_List(Y))
                    End If
                End If
            Next

            If Error_Box.Items.Count > 0 Then
                Error_Box.SelectedIndex = 0
                Label1.Visible = True
                Error_Box.Visible = True
            End If
            Button1.Enabled = True
            Me.Show()
            Me.Focus()
            Common.DoEvents()

        Else

            Me.Close()

        End If

        Error_List.Clear()


    End Sub

    Private Sub Skip_Btn_Click(sender As Object, e As EventArgs)

        Skip = True

    End Sub

End Class
