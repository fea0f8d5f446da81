''' <summary>
''' Lets the user enter up to two pharmacy server names, test each one with the eMAR pharmacy
''' connection check, and then confirm or cancel the dialog. The stored MySQL settings are read once
''' into Cfg. Cfg fills the text boxes on load and supplies the credentials that each passing test
''' saves along with both server names. The two Valid_Conn flags record which tests passed, and
''' Set_Buttons reads them so OK is enabled when at least one server has passed. A box that passes
''' is disabled, so the user cannot edit the server it was tested with.
''' </summary>
Public Class MySQL_eMAR_Setup
    Dim Valid_Conn As Boolean
    Dim Valid_Conn2 As Boolean
    Dim Cfg As Common.SQL_Cls.DBMS_Auth_Struc

    Public Sub New()
        ' Read once here and never refreshed; each test handler copies its password, port, user,
        ' workstation and install fields from this copy.
        Cfg = Common.Load_MySql_Auth()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The OK button only becomes enabled after a test passes, through the test handlers and
        ' Set_Buttons.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any edit to either box disables OK until a test runs again. Each Test button is enabled only
    ''' while its box holds non-blank text, so a box with only spaces leaves its button off. The
    ''' Valid_Conn flags are not changed here.
    ''' </summary>
    Private Sub Info_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Server_Name.TextChanged, Server_Name2.TextChanged
        Test_Conn.Enabled = False
        Test_Conn2.Enabled = False
        Button1.Enabled = False
        If Server_Name.Text.ToString.Trim.Length = 0 Then Test_Conn.Enabled = False Else Test_Conn.Enabled = True
        If Server_Name2.Text.ToString.Trim.Length = 0 Then Test_Conn2.Enabled = False Else Test_Conn2.Enabled = True
    End Sub

    Private Sub Set_Buttons()

        ' OK is disabled only when neither server has passed; one passing server is enough.
        If Valid_Conn = False And Valid_Conn2 = False Then
            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If

    End Sub

    Private Sub Basic_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Valid_Conn = False
        Valid_Conn2 = False

        ' Setting Text raises TextChanged, so the Enabled settings below override whatever that
        ' handler chose for the loaded values.
        Server_Name.Text = Cfg.Pharm_Server
        Server_Name2.Text = Cfg.Pharm_Server2

        Server_Name.BackColor = Color.LightGray
        Server_Name2.BackColor = Color.LightGray

        Server_Name.Font = New Font("Arial", 10, FontStyle.Regular)
        Server_Name.Enabled = True
        Server_Name2.Font = New Font("Arial", 10, FontStyle.Regular)
        Server_Name2.Enabled = True

        Test_Conn.Text = "Test Connection"
        Test_Conn.Enabled = True
        Test_Conn.BackColor = Color.LightGray
        Test_Conn.Font = New Font("Arial", 9, FontStyle.Regular)
        Test_Conn2.Text = "Test Connection"
        Test_Conn2.Enabled = True
        Test_Conn2.BackColor = Color.LightGray
        Test_Conn2.Font = New Font("Arial", 9, FontStyle.Regular)

        ' Both flags were just cleared, so this always leaves OK disabled on load.
        Set_Buttons()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Test_Conn.Click

        Dim Data As Common.SQL_Cls.DBMS_Auth_Struc
        Dim Result As String

        ' Credentials come from Cfg, but both server names come from the boxes as they stand. The
        ' saved record therefore also carries the other box's current text, whether or not it was
        ' tested.
        Data.Password = Cfg.Password
        Data.Port = Cfg.Port
        Data.Pharm_Server = Server_Name.Text
        Data.Pharm_Server2 = Server_Name2.Text
        Data.Server = Cfg.Server
        Data.User = Cfg.User
        Data.WS_ID = Cfg.WS_ID
        Data.New_Install = Cfg.New_Install

        ' An empty result means the server passed; any other text is an error message shown to the
        ' user.
        Result = UAC_Module.Common.Test_eMAR_Pharmacy_Connection("ZENTAZASA", Server_Name.Text)

        If Result = "" Then

            Button1.Enabled = True
            Test_Conn.Text = "Valid Connection !"
            Test_Conn.Enabled = False
            Test_Conn.BackColor = Color.LightGreen
            Test_Conn.Font = New Font("Arial", 9, FontStyle.Bold)
            Server_Name.Font = New Font("Arial", 10, FontStyle.Bold)
            Server_Name.Enabled = False
            Server_Name.BackColor = Color.LightGreen
            Valid_Conn = True
            ' Connection detail is saved only when the test passes; a failed test saves nothing.
            UAC_Module.Common.Save_Connection_Detail(Data)

        Else
            ' OK is disabled here, but Set_Buttons below turns it back on if the second server has
            ' already passed.
            Button1.Enabled = False
            MsgBox(Result, MsgBoxStyle.Exclamation)
            Server_Name.BackColor = Color.OrangeRed
            Valid_Conn = False

        End If

        Set_Buttons()

    End Sub
    Private Sub Button2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Only a Yes answer closes the dialog with Cancel; No leaves it open and unchanged.
        If MsgBox("Are you sure you want to Cancel ? ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

    End Sub

    Private Sub Test_Conn2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Test_Conn2.Click
        Dim Data As Common.SQL_Cls.DBMS_Auth_Struc
        Dim Result As String

        Data.Password = Cfg.Password
        Data.Port = Cfg.Port
        Data.Pharm_Server = Server_Name.Text
        Data.Pharm_Server2 = Server_Name2.Text
        Data.Server = Cfg.Server
        Data.User = Cfg.User
        Data.WS_ID = Cfg.WS_ID
        Data.New_Install = Cfg.New_Install

        Result = UAC_Module.Common.Test_eMAR_Pharmacy_Connection("ZENTAZASA", Server_Name2.Text)

        If Result = "" Then

            Button1.Enabled = True
            Test_Conn2.Text = "Valid Connection !"
            Test_Conn2.Enabled = False
            Test_Conn2.BackColor = Color.LightGreen
            Test_Conn2.Font = New Font("Arial", 9, FontStyle.Bold)
            Server_Name2.Enabled = False
            Server_Name2.Font = New Font("Arial", 10, FontStyle.Bold)
            Server_Name2.BackColor = Color.LightGreen
            Valid_Conn2 = True
            ' Saves the current text of both boxes, not only the second server.
            UAC_Module.Common.Save_Connection_Detail(Data)

        Else
            Button1.Enabled = False
            MsgBox(Result, MsgBoxStyle.Exclamation)
            Server_Name2.BackColor = Color.OrangeRed
            Valid_Conn2 = False

        End If

        Set_Buttons()
    End Sub
End Class
