' Stand-in for NetFwTypeLib, the Windows Firewall COM type library (HNetCfg.FwMgr and friends),
' which has no counterpart here. Only the members the installer's Firewall module uses: the
' current profile's globally open ports (add, remove, look up by port and protocol) and its
' authorized applications (add, count, enumerate). The rules live in this process for its
' lifetime; nothing on the machine is changed. The classes carry the COM ProgIds and CLSIDs, so
' CreateObject("HNetCfg.FwMgr") finds them (there is no COM registry here).
Imports System.Runtime.InteropServices

Namespace NetFwTypeLib

    Public Enum NET_FW_IP_PROTOCOL_
        NET_FW_IP_PROTOCOL_TCP = 6
        NET_FW_IP_PROTOCOL_UDP = 17
    End Enum

    Public Interface INetFwOpenPort
        Property Name As String
        Property Port As Integer
        Property Protocol As NET_FW_IP_PROTOCOL_
        Property Enabled As Boolean
    End Interface

    Public Interface INetFwOpenPorts
        ReadOnly Property Count As Integer
        Sub Add(ByVal Port As INetFwOpenPort)
        Sub Remove(ByVal portNumber As Integer, ByVal ipProtocol As NET_FW_IP_PROTOCOL_)
        Function Item(ByVal portNumber As Integer, ByVal ipProtocol As NET_FW_IP_PROTOCOL_) As INetFwOpenPort
    End Interface

    Public Interface INetFwAuthorizedApplication
        Property Name As String
        Property ProcessImageFileName As String
        Property Enabled As Boolean
    End Interface

    Public Interface INetFwAuthorizedApplications
        Inherits IEnumerable
        ReadOnly Property Count As Integer
        Sub Add(ByVal app As INetFwAuthorizedApplication)
    End Interface

    Public Interface INetFwProfile
        ReadOnly Property GloballyOpenPorts As INetFwOpenPorts
        ReadOnly Property AuthorizedApplications As INetFwAuthorizedApplications
    End Interface

    Public Interface INetFwPolicy
        ReadOnly Property CurrentProfile As INetFwProfile
    End Interface

    Public Interface INetFwMgr
        ReadOnly Property LocalPolicy As INetFwPolicy
    End Interface

    ''' <summary>A port rule; a new one is enabled and TCP, as the firewall makes it.</summary>
    <ComVisible(True), ProgId("HNetCfg.FWOpenPort"), Guid("0CA545C6-37AD-4A6C-BF92-9F7610067EF5")>
    Public Class NetFwOpenPort
        Implements INetFwOpenPort
        Public Property Name As String Implements INetFwOpenPort.Name
        Public Property Port As Integer Implements INetFwOpenPort.Port
        Public Property Protocol As NET_FW_IP_PROTOCOL_ = NET_FW_IP_PROTOCOL_.NET_FW_IP_PROTOCOL_TCP Implements INetFwOpenPort.Protocol
        Public Property Enabled As Boolean = True Implements INetFwOpenPort.Enabled
    End Class

    ''' <summary>A program allowed through the firewall; a new one is enabled.</summary>
    <ComVisible(True), ProgId("HNetCfg.FwAuthorizedApplication"), Guid("EC9846B3-2762-4A6B-A214-6ACB603462D2")>
    Public Class NetFwAuthorizedApplication
        Implements INetFwAuthorizedApplication
        Public Property Name As String Implements INetFwAuthorizedApplication.Name
        Public Property ProcessImageFileName As String Implements INetFwAuthorizedApplication.ProcessImageFileName
        Public Property Enabled As Boolean = True Implements INetFwAuthorizedApplication.Enabled
    End Class

    ''' <summary>The firewall manager; every instance sees the same profile.</summary>
    <ComVisible(True), ProgId("HNetCfg.FwMgr"), Guid("304CE942-6E39-40D8-943A-B913C40C9CD4")>
    Public Class NetFwMgr
        Implements INetFwMgr, INetFwPolicy
        Private Shared ReadOnly Current As New Profile
        Public ReadOnly Property LocalPolicy As INetFwPolicy Implements INetFwMgr.LocalPolicy
            Get
                Return Me
            End Get
        End Property
        Public ReadOnly Property CurrentProfile As INetFwProfile Implements INetFwPolicy.CurrentProfile
            Get
                Return Current
            End Get
        End Property
    End Class

    Friend Class Profile
        Implements INetFwProfile
        Private ReadOnly m_Ports As New OpenPorts
        Private ReadOnly m_Apps As New AuthorizedApplications
        Public ReadOnly Property GloballyOpenPorts As INetFwOpenPorts Implements INetFwProfile.GloballyOpenPorts
            Get
                Return m_Ports
            End Get
        End Property
        Public ReadOnly Property AuthorizedApplications As INetFwAuthorizedApplications Implements INetFwProfile.AuthorizedApplications
            Get
                Return m_Apps
            End Get
        End Property
    End Class

    ''' <summary>One rule per port and protocol: adding the same pair again replaces it.</summary>
    Friend Class OpenPorts
        Implements INetFwOpenPorts
        Private ReadOnly m_List As New List(Of INetFwOpenPort)
        Private Function Find(ByVal portNumber As Integer, ByVal ipProtocol As NET_FW_IP_PROTOCOL_) As Integer
            SyncLock m_List
                Return m_List.FindIndex(Function(P) P.Port = portNumber And P.Protocol = ipProtocol)
            End SyncLock
        End Function
        Public ReadOnly Property Count As Integer Implements INetFwOpenPorts.Count
            Get
                Return m_List.Count
            End Get
        End Property
        Public Sub Add(ByVal Port As INetFwOpenPort) Implements INetFwOpenPorts.Add
            SyncLock m_List
                Dim I As Integer = Find(Port.Port, Port.Protocol)
                If I >= 0 Then m_List(I) = Port Else m_List.Add(Port)
            End SyncLock
        End Sub
        Public Sub Remove(ByVal portNumber As Integer, ByVal ipProtocol As NET_FW_IP_PROTOCOL_) Implements INetFwOpenPorts.Remove
            SyncLock m_List
                Dim I As Integer = Find(portNumber, ipProtocol)
                If I >= 0 Then m_List.RemoveAt(I)
            End SyncLock
        End Sub
        ''' <summary>Throws when no rule has that port and protocol, as the firewall does.</summary>
        Public Function Item(ByVal portNumber As Integer, ByVal ipProtocol As NET_FW_IP_PROTOCOL_) As INetFwOpenPort Implements INetFwOpenPorts.Item
            SyncLock m_List
                Dim I As Integer = Find(portNumber, ipProtocol)
                If I < 0 Then Throw New IO.FileNotFoundException("No open port " & portNumber & " for protocol " & CInt(ipProtocol))
                Return m_List(I)
            End SyncLock
        End Function
    End Class

    ''' <summary>One entry per program file (case-insensitive): adding the same file again replaces it.</summary>
    Friend Class AuthorizedApplications
        Implements INetFwAuthorizedApplications
        Private ReadOnly m_List As New List(Of INetFwAuthorizedApplication)
        Public ReadOnly Property Count As Integer Implements INetFwAuthorizedApplications.Count
            Get
                Return m_List.Count
            End Get
        End Property
        Public Sub Add(ByVal app As INetFwAuthorizedApplication) Implements INetFwAuthorizedApplications.Add
            SyncLock m_List
                Dim I As Integer = m_List.FindIndex(Function(A) String.Equals(A.ProcessImageFileName, app.ProcessImageFileName, StringComparison.OrdinalIgnoreCase))
                If I >= 0 Then m_List(I) = app Else m_List.Add(app)
            End SyncLock
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            SyncLock m_List
                Return m_List.ToArray().GetEnumerator()
            End SyncLock
        End Function
    End Class

End Namespace
