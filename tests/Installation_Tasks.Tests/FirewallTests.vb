Imports Xunit
Imports Zentaza

''' <summary>
''' Installation Tasks' job: the firewall rule through Installation_Conversion_Task's Firewall module, against the
''' NetFwTypeLib stand-in (found by its ProgId; its rules live in this process).
''' </summary>
Public Class FirewallTests

    Private Shared Function Profile() As NetFwTypeLib.INetFwProfile
        Return CType(CreateObject("HNetCfg.FwMgr"), NetFwTypeLib.INetFwMgr).LocalPolicy.CurrentProfile
    End Function

    <Fact>
    Public Sub Create_Rule_Opens_The_Socket_Port_And_Authorises_DispBatch_Once()
        Assert.Empty(Firewall.Create_Rule())
        Assert.Empty(Firewall.Create_Rule())

        Assert.True(Firewall.IsPortOpen(Common.Non_SQL.Port_Async_Socket))
        ' only the socket server entry is opened
        Assert.False(Firewall.IsPortOpen(Common.Non_SQL.Port_HTTP))
        Dim Names As New List(Of String)
        For Each App As NetFwTypeLib.INetFwAuthorizedApplication In Profile().AuthorizedApplications
            Names.Add(App.Name)
        Next
        Assert.Equal(1, Names.FindAll(Function(N) N = "DispBatch.exe").Count)
        Assert.Equal(1, Profile().GloballyOpenPorts.Count)
    End Sub

End Class
