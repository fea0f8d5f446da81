' Setup dialog for entering the MySQL server, port and admin login, prefilled from the stored
' settings when the form loads. Editing any field turns off both Test and OK, and Test turns back
' on only when all four fields hold non-blank text. Test saves the entered details and then runs
' the connection check, and only a passing check enables OK. Cancel asks for confirmation before
' closing.
Imports MySql.Data.MySqlClient
Imports Common

Public Class MySQL_Setup

    Dim Valid_Conn As Boolean


    '# Get the MySql Cfg Here #
    Private Cfg As SQL_Cls.DBMS_Auth_Struc = Main_Module.Common.Load_MySql_Auth()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Info_TextChanged(sender As Object, e As EventArgs) Handles _
            Server_Name.TextChanged, Port_No.TextChanged, Admin_Userid.TextChanged, Admin_PW.TextChanged

        ' Turning off OK on every edit means a test that passed earlier cannot approve details
        ' that were changed afterwards.
        Me.Test_Conn.Enabled = False
        Me.Button1.Enabled = False

        If Server_Name.Text.Trim.Length = 0 Or
                Admin_PW.Text.Trim.Length = 0 Or
                Admin_Userid.Text.Trim.Length = 0 Or
                Port_No.Text.Trim.Length = 0 Then

            Test_Conn.Enabled = False
            Return

        Else
            Test_Conn.Enabled = True

        End If


    End Sub

    Private Sub Basic_Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Valid_Conn = False

        Server_Name.Text = Cfg.Server
        Port_No.Text = Cfg.Port
        Admin_PW.Text = Cfg.Password
        Admin_Userid.Text = Cfg.User

    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Test_Conn.Click

        '# Save the Connection Details First #
        Dim C As New SQL_Cls.DBMS_Auth_Struc
        With C
            .Password = Admin_PW.Text
            .Port = Port_No.Text
            .Server = Server_Name.Text
            .User = Admin_Userid.Text
            ' The workstation ID has no field on this form, so the loaded value is kept.
            .WS_ID = Cfg.WS_ID

        End With
        Main_Module.Common.Save_Connection_Detail(C)


        Dim Result As String = Main_Module.Common.Test_DBMS_Connection(False)

        ' An empty string means the connection worked. Any other text is the error, which is shown
        ' to the user and leaves OK turned off.
        If Result = "" Then

            Button1.Enabled = True

            MsgBox("Valid Connection !", MsgBoxStyle.Information)
        Else

            Button1.Enabled = False

            MsgBox(Result, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        '# Give Warning Before Cancelling Form #
        If MsgBox("Cancelling this Task will abort the Zentaza Installation." & vbCrLf & vbCrLf &
                  "Are you sure you want to Cancel ? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Me.DialogResult = Windows.Forms.DialogResult.Cancel

            Me.Close()

        End If

    End Sub
End Class
