Imports System.IO
Imports System.Net
Imports System.Reflection
Imports Xunit
Imports Zentaza
Imports Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' What the tray start joins: the agreement texts laid into DataDir and their rows, the tray user's
''' password change, the refresh socket and the HL7 listener. Each test starts the tray as the
''' program does (Start_Tray) with no agreement rows and one test pharmacist in CMN_CONFIG.
''' </summary>
Public Class TrayStartTests
    Implements IDisposable

    ''' <summary>
    ''' The one pharmacist each test's constructor stores. The refresh test adds this name plus "
    ''' Refresh" as a second, distinct row, so it can tell a reloaded list from the one loaded at
    ''' start.
    ''' </summary>
    Private Const Pharmacist As String = "T. Pharm Tray"

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one. The tables are
    ''' made and validated before the INSERT that needs them. Any tray left running is closed before
    ''' the row goes in, so each test's Start_Tray loads a configuration holding exactly this
    ''' pharmacist.
    ''' </summary>
    Public Sub New()
        Main_Module.Common.Create_Databases()
        Main_Module.Common.Validate_All_Databases(Nothing)
        DispBatchTests.Close_Tray()
        ' @VALUE is bound to Pharmacist by the helper. The row's other columns are fixed literals.
        DispBatchTests.Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST', @VALUE, 0, 'Y')", Pharmacist)
    End Sub

    ''' <summary>
    ''' Closes the tray after each test, including failed ones, so the next instance's Start_Tray
    ''' does not meet a tray that is still running.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DispBatchTests.Close_Tray()
    End Sub

    ''' <summary>Scrolls the agreement to its last line and leaves the box, as the reader does.</summary>
    Private Shared Sub Read_To_End(Form As Form, Box As RichTextBox)
        ' Putting the caret at TextLength and scrolling to it brings the last line into view.
        ' DoEvents lets the box handle that scroll before the Leave handler judges whether the
        ' text was read to its end.
        Box.SelectionStart = Box.TextLength
        Box.ScrollToCaret()
        Application.DoEvents()
        ' The Leave handler is private, hence the reflection with Instance Or NonPublic. The box
        ' is passed as sender, as a real Leave would pass it. If the handler is renamed, GetMethod
        ' returns Nothing and Invoke throws NullReferenceException.
        Form.GetType.GetMethod("RichTextBox1_Leave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Form, {Box, EventArgs.Empty})
    End Sub

    ''' <summary>Sends Msg to Address:Port once something listens there; the reply's first two bytes.</summary>
    Private Shared Function Send(Address As IPAddress, Port As Integer, Msg As String) As String
        ' Stays Nothing until one connect attempt succeeds, which is how the polling function
        ' below knows when to stop.
        Dim Client As Sockets.TcpClient = Nothing
        ' Polls until something listens at Address:Port. A SocketException, meaning nothing is
        ' listening yet, is swallowed so the next poll simply tries again.
        ServerExchangeTests.Wait_For(Function()
                                         Try
                                             Client = New Sockets.TcpClient(Address.ToString, Port)
                                         Catch ex As Sockets.SocketException
                                         End Try
                                         Return Client IsNot Nothing
                                     End Function, 60)
        ' If no connect ever succeeded, the test fails here with a clear assertion rather than
        ' with a NullReferenceException at GetStream.
        Assert.NotNull(Client)
        Using Client
            Dim Bytes As Byte() = Text.Encoding.ASCII.GetBytes(Msg)
            Client.GetStream.Write(Bytes, 0, Bytes.Length)
            ' An upper bound of 1 gives a two-byte buffer, one byte for each character of a reply
            ' such as "OK".
            Dim Reply(1) As Byte
            Client.ReceiveTimeout = 5000
            ' After 5000 ms with no reply, Read throws IOException, which is swallowed. The buffer
            ' then keeps its zero bytes and decodes to two NUL characters, which never equal "OK".
            ' A one-byte reply leaves the second byte zero in the same way.
            Try : Client.GetStream.Read(Reply, 0, 2) : Catch ex As IOException : End Try
            Return Text.Encoding.ASCII.GetString(Reply)
        End Using
    End Function

    <Fact>
    Public Sub Agreement_Texts_Laid_In_DataDir_Can_Be_Read_To_Their_End()
        ' The agreement texts and rows come from Start_Tray. Each form's OK button is expected to
        ' enable only once the box is ticked, the signature fields are filled and the text has
        ' been read to its end.
        Start_Tray()
        Dim E As EULA = Zentaza.My.MyProject.Forms.EULA
        E.Show()
        E.CheckBox1.Checked = True
        E.E_SIGN.Text = "J. Signer"
        Read_To_End(E, E.RichTextBox1)
        ' The form's Errors text is the assertion message, so a failure shows why OK stayed
        ' disabled.
        Assert.True(E.OK_Button.Enabled, E.Errors.Text)

        Dim B As BAA = Zentaza.My.MyProject.Forms.BAA
        B.Show()
        B.CheckBox1.Checked = True
        ' The BAA form asks for first name, last name and e-mail rather than EULA's single
        ' signature field, so all three are filled before reading.
        B.E_SIGN_FirstName.Text = "Jane" : B.E_SIGN_LastNAme.Text = "Signer" : B.E_SIGN_eMail.Text = "jane.signer@example.com"
        Read_To_End(B, B.RichTextBox1)
        Assert.True(B.OK_Button.Enabled, B.Errors.Text)
    End Sub

    <Fact>
    Public Sub Signed_Off_Agreements_Are_Stored_And_Shown_Accepted()
        ' With no agreement rows stored, Accepted starts at "No". The sign-offs below must turn it
        ' into "Yes, dated …".
        Dim L As License_Details = DispBatchTests.Open_Licence_Details()
        Assert.Equal("No", L.Accepted.Text)
        ' About's License Agreement shows the one EULA dialog each time, before the sign-off and after it
        ' (About reloads the licence when License Details closes).
        Dim Seen As New List(Of String)
        ' Each time a EULA form opens, the handler records Accepted_By's visibility and text, then
        ' closes the form so ShowDialog returns and the test goes on.
        Dim Tm = When_Open(Of EULA)(Sub(E)
                                        Seen.Add(E.Accepted_By.Visible & "|" & E.Accepted_By.Text)
                                        E.Close()
                                    End Sub, True)
        ' First showing, before any sign-off: the handler records "False|", with Accepted_By
        ' hidden and empty.
        Zentaza.My.MyProject.Forms.EULA.ShowDialog()
        L.Signoff_EULA.PerformClick()
        L.Signoff_BAA.PerformClick()
        Assert.StartsWith("Yes, dated", L.Accepted.Text)
        Assert.StartsWith("Yes, dated", L.BAA_Accepted.Text)
        ' Query returns one string per row, with the columns joined by "|". Single fails if the
        ' sign-off stored zero rows or more than one.
        Assert.Equal("Y|Fax", Query("SELECT ACCEPTED, ACCEP_BY FROM DISPSTATS.EULA").Single)
        Assert.Equal("Y|Fax Fax", Query("SELECT ACCEPTED, ACCEP_BY FROM DISPSTATS.BAA").Single)
        ' Reloads the global License, so the second EULA showing sees the stored acceptance and
        ' records "True|Fax".
        License = Main_Module.Common.Get_Current_License(Machine_GUID)
        Zentaza.My.MyProject.Forms.EULA.ShowDialog()
        ' The timer is disposed only after both ShowDialog calls, because its handler has to close
        ' both dialogs.
        Tm.Dispose()
        Assert.Equal({"False|", "True|Fax"}, Seen)
    End Sub

    <Fact>
    Public Sub Modify_Password_Changes_The_Tray_Users_Password()
        ' Adds the 'Public' user only when it is missing, so reruns do not insert a second row.
        If Query("SELECT USER_ID FROM DISPSECU.USERS WHERE LOGON_USER_ID = 'Public'").Count = 0 Then
            DispBatchTests.Sql("INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG, EMAIL_ADDR, PASSWORD, NEW_FLG, LAST_TMST, MOD_USERID) VALUES (3, 'Public', 'Public', 'Y', '', 'Public', 'N', '', '')", "", "DISPSECU")
        End If
        Try
            Start_Tray()
            ' With security on, the menu shows the Modify Password entry that is clicked below.
            Config.Common.Security = True        ' SECURITY USE on
            Dim M As Menu_Dialog = Zentaza.My.MyProject.Forms.Menu_Dialog
            ' Menu_Dialog_Load is called directly so the menu grid is built before Show and the
            ' reflected click.
            M.Menu_Dialog_Load()
            M.Show()
            ' The arguments are (column 1, row 8). Clicking that cell must leave row 11, Modify
            ' Password, visible, which the next line checks.
            M.GetType.GetMethod("Menu_Dialog_ItemClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(M, {M.DGV_Menu, New DataGridViewCellEventArgs(1, 8)})
            Assert.True(M.DGV_Menu.Rows(11).Visible)   ' Modify Password
            Dim Result As String = ""
            ' The handler types the old password and the new one twice, then submits. It reads
            ' Msg_TB before Close, since the text is gone once the form closes.
            Dim Tm = When_Open(Of ChangePW)(Sub(C)
                                                 C.Old_pw_TB.Text = "Public"
                                                 C.New_PW_TB.Text = "Tray-Pw-7" : C.New_Pw2_TB.Text = "Tray-Pw-7"
                                                 C.Button1.PerformClick()
                                                 Result = C.Msg_TB.Text
                                                 C.Close()
                                             End Sub)
            ' Clicking row 11 opens ChangePW modally. The timer's handler runs inside that modal
            ' loop, and this Invoke returns once the handler closes the form.
            M.GetType.GetMethod("Menu_Dialog_ItemClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(M, {M.DGV_Menu, New DataGridViewCellEventArgs(1, 11)})
            Tm.Stop()
            Assert.Equal("Successful password change.", Result)
            Assert.Equal("Tray-Pw-7", Query("SELECT PASSWORD FROM DISPSECU.USERS WHERE LOGON_USER_ID = 'Public'").Single)
        Finally
            ' Runs even when an assertion fails, so the next test and later runs find the 'Public'
            ' password again.
            DispBatchTests.Sql("UPDATE USERS SET PASSWORD = 'Public' WHERE LOGON_USER_ID = 'Public'", "", "DISPSECU")
        End Try
    End Sub

    <Fact>
    Public Sub Menu_Builds_With_No_Pharmacist_Configured()
        Start_Tray()
        ' The copy is taken before Clear, because Clear empties the same list object that Config
        ' holds.
        Dim Saved As New List(Of String)(Config.Common.Pharmacist)
        Config.Common.Pharmacist.Clear()
        Try
            Dim M As Menu_Dialog = Zentaza.My.MyProject.Forms.Menu_Dialog
            M.Menu_Dialog_Load()
            ' With no pharmacist configured, the list must build with nothing selected (-1)
            ' instead of throwing.
            Assert.Equal(-1, M.Pharmacist_List.SelectedIndex)
        Finally
            ' Config is shared by every test, so the saved names go back into the same list.
            Config.Common.Pharmacist.AddRange(Saved)
        End Try
    End Sub

    <Fact>
    Public Sub Refresh_Sent_To_The_Tray_Socket_Reloads_The_Configuration()
        Start_Tray()
        ' This row is stored after Start_Tray has already loaded the configuration, so it reaches
        ' Config only through a reload.
        DispBatchTests.Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST', @VALUE, 0, 'Y')", Pharmacist & " Refresh")
        ' Pending messages are pumped first, so the next assertion shows that nothing but the
        ' refresh message picks the row up.
        Application.DoEvents()
        Assert.DoesNotContain(Pharmacist & " Refresh", Config.Common.Pharmacist)
        ' Sends to the first address DNS gives for this machine, on the tray's Refresh_Port. The
        ' two-byte reply is not checked.
        Send(Dns.GetHostEntry(Environment.MachineName).AddressList(0), Refresh_Port, "REFRESH")
        ' The reload is not finished when Send returns, so the test waits for the new name to
        ' appear.
        ServerExchangeTests.Wait_For(Function() Config.Common.Pharmacist.Contains(Pharmacist & " Refresh"), 60)
        Assert.Contains(Pharmacist & " Refresh", Config.Common.Pharmacist)
    End Sub

    <Fact>
    Public Sub HL7_Message_Sent_To_The_Tray_Listener_Is_Printed_And_Answered_OK()
        ' The current INTERFACE rows are saved here and put back in Finally.
        Dim Saved As List(Of String) = Query("SELECT VALUECHAR FROM DISPCFG.CMN_CONFIG WHERE ITEM = 'INTERFACE'")
        DispBatchTests.Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'INTERFACE'")
        ' With only this INTERFACE row stored, Start_Tray is expected to leave HL7_Listener set,
        ' which the assertion below checks.
        DispBatchTests.Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('INTERFACE', 'PioneerRx', 0, 'Y')")
        ' Console output is captured because the listener writes each received message to Console.
        Dim Out As New StringWriter, Std_Out As TextWriter = Console.Out
        Console.SetOut(Out)
        Try
            Start_Tray()
            ' The listener binds this machine's first 192.* address; on a machine without one (none was
            ' started) the tray's listener runs its accept loop on loopback.
            Dim Listener As Object = HL7_Listener
            Assert.NotNull(Listener)
            Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' Reads the listener's private fields by reflection. Listener is typed Object, so
            ' these are late-bound calls.
            Dim Address As IPAddress = Listener.GetType.GetField("localIpV4", Flags).GetValue(Listener)
            Dim Loop_Thread As Threading.Thread = Listener.GetType.GetField("listenThread", Flags).GetValue(Listener)
            If Address Is Nothing Then
                Address = IPAddress.Loopback
                Listener.GetType.GetField("localIpV4", Flags).SetValue(Listener, Address)
                Loop_Thread = New Threading.Thread(Sub() Listener.GetType.GetMethod("ListenForClients", Flags).Invoke(Listener, Nothing))
                Loop_Thread.Start()
            End If
            Loop_Thread.IsBackground = True     ' its loop never ends: the test run may end around it
            ' The listener is expected to answer "OK" on port 4445 to an MSH segment.
            Assert.Equal("OK", Send(Address, 4445, "MSH|^~\&|PIONEERRX|PHARMACY|ZENTAZA|TRAY|20261215||RDS^O13|1|P|2.5"))
            ' The console line may come after the reply, so the test waits for it before restoring
            ' Console.
            ServerExchangeTests.Wait_For(Function() Out.ToString.Contains("MSH|"), 60)
        Finally
            ' The console is restored first, so cleanup and later output go to the real console.
            Console.SetOut(Std_Out)
            DispBatchTests.Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'INTERFACE'")
            ' The saved rows come back with VALUECHAR only. VALUEINT and KEEP are set to 0 and 'Y'
            ' whatever they held before.
            For Each V In Saved
                DispBatchTests.Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('INTERFACE', @VALUE, 0, 'Y')", V)
            Next
        End Try
        ' Asserted after Finally, so the console and INTERFACE rows are restored even when this
        ' fails.
        Assert.Contains("You received the following message : MSH|^~\&|PIONEERRX|", Out.ToString)
    End Sub
End Class
