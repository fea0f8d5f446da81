' Opens the application's network ports in the Windows Firewall and makes sure DispBatch.exe is on
' the firewall's authorized application list, returning a list of failure messages. Create_Rule
' drives the work: it builds a port list, checks each port with IsPortOpen and opens it with
' OpenPort, then reads the authorized names through Apps_in_Authorize_List and calls
' Add_App_To_Authorize_List if DispBatch.exe is absent. All port calls work on UDP entries among
' the current profile's globally open ports. Progress shows on Form1's progress bar, and
' Auth_Event reports per-entry progress while the authorized list is read, routed to
' UAC_Module.Publish_Progress only during Create_Rule.
Imports Common_Non_SQL
Imports UAC_Module

Module Firewall
    ''' <summary>
    ''' Raised once per authorized application read in Apps_in_Authorize_List with the fraction
    ''' done; with 4 entries it carries 0, 0.25, 0.5 and 0.75, never 1.
    ''' </summary>
    Public Event Auth_Event(Pct As Double)

    Public Function Create_Rule() As List(Of String)
        Form1.ProgressBar1.Visible = True
        Form1.ProgressBar1.Value = 0
        Dim Return_Log As New List(Of String)

        ' Setup firewall to enable Zentaza to communicate with other boxes.
        Dim Port_List As New List(Of Ports_Struc)
        ' Port_info is a structure declared without New, so it is reused and each Add stores a
        ' copy; later changes do not alter entries already in the list.
        Dim Port_info As Ports_Struc
        Port_info.Port_Name = "Zentaza Async Socket Server"
        Port_info.Port_No = Port_Async_Socket
        Port_info.Port_CS = True
        Port_List.Add(Port_info)
        ' Port_CS is reset here and never set again, so every entry after the first has it False.
        Port_info.Port_CS = False
        Port_info.Port_Name = "HTTP Web Service"
        Port_info.Port_No = Port_HTTP
        Port_List.Add(Port_info)
        Port_info.Port_Name = "Zentaza eMAil port"
        Port_info.Port_No = Port_eMail   'Saturday, November 02, 2013
        Port_List.Add(Port_info)   'Saturday, November 02, 2013

        ' In this mode a fourth entry on fixed port 11000 is added, also with Port_CS False.
        If Common.Run_In_LTC_Mode Then
            Port_info.Port_Name = "Zentaza eMAR Server"
            Port_info.Port_No = 11000
            Port_List.Add(Port_info)
        End If


        For I As Integer = 0 To Port_List.Count - 1
            ' A port is opened only when no enabled UDP entry exists for it, the running app's
            ' major version is at least 10, and Port_CS is True; as the list is built, only the
            ' first entry can qualify. Any exception is logged as a message, and the loop goes on
            ' to the next port.
            Try
                'Added > 10/19/2016 since Firewall Policing limits to 20
                If (Not Firewall.IsPortOpen(Port_List(I).Port_No)) And (My.Application.Info.Version.Major >= 10 And Port_List(I).Port_CS) Then
                    OpenPort(Port_List(I).Port_No, Port_List(I).Port_Name)
                End If
            Catch ex As Exception
                Return_Log.Add("Could not open Port " & Port_List(I).Port_No.ToString & " for " & Port_List(I).Port_Name)
            End Try
        Next I
        Form1.ProgressBar1.Value = 15
        Call Common.DoEvents()

        ' Need to add "DispBatch.exe" to Firewall exception list !!!
        AddHandler Auth_Event, AddressOf UAC_Module.Publish_Progress
        Dim Token_List As New List(Of String)
        Token_List.AddRange(Apps_in_Authorize_List)
        Dim DispBatch_In_List As Boolean = False
        ' Names are trimmed and uppercased before comparing, so " dispbatch.exe " also counts as
        ' present.
        For I As Integer = 0 To Token_List.Count - 1
            If Token_List(I).Trim.ToUpper = "DISPBATCH.EXE" Then
                DispBatch_In_List = True
            End If
        Next I
        If Not DispBatch_In_List Then
            ' Only the file name is passed because Add_App_To_Authorize_List builds the full path
            ' itself; it reports failure by returning False, not by throwing.
            If Not Add_App_To_Authorize_List("DispBatch.exe") Then
                Return_Log.Add("Could not add DispBatch to Authorized list in Firewall")
            End If
        End If

        ' Detaching here stops repeated Create_Rule calls from attaching the handler more than
        ' once.
        RemoveHandler Auth_Event, AddressOf UAC_Module.Publish_Progress

        ' An empty list means no step failed.
        Return Return_Log

    End Function

    ' This code snippet opens specified port.
    Public Sub OpenPort(ByVal PortNo As Integer, ByVal PortName As String)
        Dim fwMgr As NetFwTypeLib.INetFwMgr
        Dim openPorts As NetFwTypeLib.INetFwOpenPorts
        Dim openPort As NetFwTypeLib.INetFwOpenPort

        fwMgr = CType(getInstance("INetFwMgr"), NetFwTypeLib.INetFwMgr)
        openPorts = fwMgr.LocalPolicy.CurrentProfile.GloballyOpenPorts

        openPort = CType(getInstance("INetOpenPort"), NetFwTypeLib.INetFwOpenPort)
        openPort.Port = PortNo
        ' Only a UDP entry is added, so TCP traffic on the same port number is not covered by it.
        openPort.Protocol = NetFwTypeLib.NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_UDP
        ' For example, port 11000 gives "Zentaza eMAR Server @ 11000".
        openPort.Name = PortName & " @ " & CStr(PortNo)
        openPorts.Add(openPort)
        openPort = Nothing
    End Sub

    Public Sub ClosePort(ByVal PortNo As Integer)    ' Specify the port to be closed.
        Dim fwMgr As NetFwTypeLib.INetFwMgr
        Dim openPorts As NetFwTypeLib.INetFwOpenPorts

        fwMgr = CType(getInstance("INetFwMgr"), NetFwTypeLib.INetFwMgr)
        openPorts = fwMgr.LocalPolicy.CurrentProfile.GloballyOpenPorts
        ' The entry is matched by port number and UDP protocol, not by name.
        openPorts.Remove(PortNo, NetFwTypeLib.NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_UDP)
    End Sub

    Public Function IsPortOpen(ByVal PortNo As Integer) As Boolean ' Specify the port to be verified.
        Dim fwMgr As NetFwTypeLib.INetFwMgr
        Dim openPorts As NetFwTypeLib.INetFwOpenPorts

        Dim blnRet As Boolean = False

        ' Create an instance of Windows Firewall.
        fwMgr = CType(getInstance("INetFwMgr"), NetFwTypeLib.INetFwMgr)
        openPorts = fwMgr.LocalPolicy.CurrentProfile.GloballyOpenPorts
        Try
            ' Item throws when no UDP entry exists for the port, which the catch turns into False;
            ' an existing entry that is disabled also gives False.
            blnRet = openPorts.Item(PortNo, NetFwTypeLib.NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_UDP).Enabled
        Catch ex As Exception
            blnRet = False
        End Try
        openPorts = Nothing

        ' Verify the port.
        Return blnRet
    End Function

    Private Function getInstance(ByVal typeName As String) As Object   ' Sample function to create the instances 
        ' The string key chooses which firewall COM object to create; under Mono it is made from
        ' its ProgID, otherwise from its CLSID. Any other key returns Nothing.
        If typeName = "INetFwMgr" Then
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Return CreateObject("HNetCfg.FwMgr")
            Return Activator.CreateInstance(System.Type.GetTypeFromCLSID(New Guid("{304CE942-6E39-40D8-943A-B913C40C9CD4}")))
        ElseIf typeName = "INetAuthApp" Then
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Return CreateObject("HNetCfg.FwAuthorizedApplication")
            Return Activator.CreateInstance(System.Type.GetTypeFromCLSID(New Guid("{EC9846B3-2762-4A6B-A214-6ACB603462D2}")))
        ElseIf typeName = "INetOpenPort" Then
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Return CreateObject("HNetCfg.FWOpenPort")
            Return Activator.CreateInstance(System.Type.GetTypeFromCLSID(New Guid("{0CA545C6-37AD-4A6C-BF92-9F7610067EF5}")))
        End If
        Return Nothing
    End Function

    ' App should exist in the path of "Program Files (x86)\Zentaza\"
    '  and only name of the App is given as an Input parameter
    Public Function Add_App_To_Authorize_List(ByVal Appl As String) As Boolean
        ' The return value starts True and is set False only in the catch, so any exception while
        ' creating or adding the entry gives False.
        Add_App_To_Authorize_List = True
        Try

            Dim auth_app As NetFwTypeLib.INetFwAuthorizedApplication

            auth_app = CType(CreateObject("HnetCfg.FwAuthorizedApplication"), NetFwTypeLib.INetFwAuthorizedApplication)

            auth_app.Name = Appl  'Zentaza.exe
            ' The name is appended to a fixed install folder, so the file must be in that folder.
            auth_app.ProcessImageFileName = "C:\Program Files (x86)\Zentaza\" & Appl
            auth_app.Enabled = True

            Dim fwMgr As NetFwTypeLib.INetFwMgr = CType(CreateObject("HnetCfg.FwMgr"), NetFwTypeLib.INetFwMgr)
            ' Add to authorize list
            fwMgr.LocalPolicy.CurrentProfile.AuthorizedApplications.Add(auth_app)

        Catch ex As Exception
            Add_App_To_Authorize_List = False
        End Try
    End Function

    Public Function Apps_in_Authorize_List() As List(Of String)
        ' get all exception
        Dim auth_Exceptions As NetFwTypeLib.INetFwAuthorizedApplications
        Dim auth_Exception As NetFwTypeLib.INetFwAuthorizedApplication

        Dim Token As New List(Of String)

        Dim fwMgr As NetFwTypeLib.INetFwMgr = CType(CreateObject("HNetCfg.FwMgr"), NetFwTypeLib.INetFwMgr)
        auth_Exceptions = fwMgr.LocalPolicy.CurrentProfile.AuthorizedApplications

        For I As Integer = 0 To auth_Exceptions.Count - 1
            ' Each entry is taken by casting the COM collection to an enumerable of Object, taking
            ' the I-th element, and casting it back to the authorized application interface.
            auth_Exception = CType(Linq.Enumerable.ElementAtOrDefault(Linq.Enumerable.Cast(Of Object)(auth_Exceptions), I), NetFwTypeLib.INetFwAuthorizedApplication)
            Token.Add(auth_Exception.Name)
            RaiseEvent Auth_Event(I / auth_Exceptions.Count)
        Next
        Return Token
    End Function

End Module
