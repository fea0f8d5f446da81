Imports System.Windows.Forms
Imports Common

''' <summary>
''' Lets the user enter the database server name and port, test them, and see the server's version
''' and SSL state. On load, the saved server and port fill the two boxes and the status labels are
''' hidden. Typing enables the test button only while both boxes hold text. The test saves the
''' entered details with a fixed user, runs the connection test and splits its pipe-separated reply:
''' four fields mean success, which is shown in the labels before the form closes itself.
''' </summary>
Public Class MySQL_Setup
    Private Valid_Conn As Boolean
    Private Common As New SQL_Cls(Nothing)
    Private Cmn_NonSQL As New Non_SQL
    ''' <summary>
    ''' Read once when the form is built; Load copies only its server and port into the boxes.
    ''' </summary>
    Private Cfg As SQL_Cls.DBMS_Auth_Struc = Common.Load_MySql_Auth()
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Info_TextChanged(sender As Object, e As EventArgs) Handles Server_Name.TextChanged, Port_No.TextChanged
        Test_Conn.Enabled = False

        ' Or evaluates both sides, so a blank or whitespace-only name or port keeps the test
        ' button disabled.
        If Server_Name.Text.ToString.Trim.Length = 0 Or Port_No.Text.Trim.Length = 0 Then
            Test_Conn.Enabled = False
        Else
            Test_Conn.Enabled = True
        End If

    End Sub

    Private Sub Basic_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Valid_Conn = False

        Server_Name.Text = Cfg.Server
        Port_No.Text = Cfg.Port
        ' ************************
        ' Not used by S/w in this version.
        ' ***************************
        SSL2.Visible = False
        ssl3.Visible = False
        ssl3_text.Visible = False
        Label2.Visible = False
        MySQL_Version.Visible = False
        Label3.Visible = False
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Test_Conn.Click
        Dim Db As New SQL_Cls.DBMS_Auth_Struc
        Db.Password = Cmn_NonSQL.AES_Decrypt("")
        Db.Port = Port_No.Text
        Db.Server = Server_Name.Text
        Db.User = "Zentaza"
        Db.New_Install = False
        ' The details are stored before the test, which is called with Nothing rather than with
        ' Db.
        Common.Save_Connection_Detail(Db)

        Dim Status As String = ""
        Status = Common.Test_DBMS_Connection(Nothing)
        Dim Vals() As String = Split(Status, "|")
        ' A reply of four pipe-separated fields is success. Field 2 is shown as the version, field
        ' 1 equal to "5" shows the SSL rows, field 3 equal to "FALSE" marks them "NOT Enabled" in
        ' red, and field 0 goes to Label2. For example, "a|5|v|False" shows version v and a red
        ' "NOT Enabled".
        If Vals.Length = 4 Then
            MySQL_Version.Visible = True
            Label3.Visible = True
            MySQL_Version.Text = Vals(2)
            If Vals(1) <> "5" Then
                SSL2.Visible = True
                SSL2.Text = "SSL Not Enabled"
                SSL2.ForeColor = Color.Red
            Else
                SSL2.Visible = True
                ssl3.Visible = True
                If Vals(3).ToUpper.Trim = "FALSE" Then
                    ssl3_text.Text = "NOT Enabled"
                    ssl3_text.ForeColor = Color.Red
                Else
                    ssl3_text.Text = "Enabled"
                    ssl3_text.ForeColor = Color.Blue
                End If
                Label2.Text = Vals(0)
                ssl3_text.Visible = True
                Label2.Visible = True
            End If
            Test_Conn.BackColor = Color.Green
            Test_Conn.Text = "Valid Connection !"
            Test_Conn.Font = New Font("Arial Narrow", 10, FontStyle.Bold, GraphicsUnit.Point)
            ' DoEvents lets the green button repaint before the two-second pause, so the result is
            ' seen before the form closes.
            Common.DoEvents()
            Threading.Thread.Sleep(2000)
            Me.Close()
        Else
            ' A failure whose first field does not mention the MySQL host is retried once with a
            ' different saved password. The retry shows the same success display, or the whole
            ' status string, and then exits before the message below.
            If Not Vals(0).ToUpper.Contains("SPECIFIED MYSQL HOST") Then
                Db.Password = "dfp83q9iosd" ' set incorrect password for password check
                Common.Save_Connection_Detail(Db)
                Status = Common.Test_DBMS_Connection(Nothing)
                Vals = Split(Status, "|")
                If Vals.Length = 4 Then
                    MySQL_Version.Visible = True
                    Label3.Visible = True
                    MySQL_Version.Text = Vals(2)
                    If Vals(1) <> "5" Then
                        SSL2.Visible = True
                        SSL2.Text = "SSL Not Enabled"
                        SSL2.ForeColor = Color.Red
                    Else
                        SSL2.Visible = True
                        ssl3.Visible = True
                        If Vals(3).ToUpper.Trim = "FALSE" Then
                            ssl3_text.Text = "NOT Enabled"
                            ssl3_text.ForeColor = Color.Red
                        Else
                            ssl3_text.Text = "Enabled"
                            ssl3_text.ForeColor = Color.Blue
                        End If
                        Label2.Text = Vals(0)
                        ssl3_text.Visible = True
                        Label2.Visible = True
                    End If
                    Test_Conn.BackColor = Color.Green
                    Test_Conn.Text = "Valid Connection !"
                    Test_Conn.Font = New Font("Arial Narrow", 10, FontStyle.Bold, GraphicsUnit.Point)
                    Common.DoEvents()
                    Threading.Thread.Sleep(2000)
                    Me.Close()
                Else
                    MsgBox(Status, MsgBoxStyle.Exclamation)
                End If
                Exit Sub
            End If
            ' Only replies naming the host reach here, and only their first field is shown.
            MsgBox(Vals(0), MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
