''' <summary>
''' Opens password-mode sessions on a pritaNex.FileClient, one method per port: the keys port or the
''' stats port, both set in the constructor.
''' </summary>
Public Class BigSpeed
    Public Port_Stats As Int32

    Public Port_Keys As Int32

    Sub New()
        Port_Stats = 51489
        Port_Keys = 53622
    End Sub

    Public Sub Open_Key_Session(ByRef Key_Client As pritaNex.FileClient, Optional ByVal Host As String = "fileserver.example")
        ' Only a closed client is configured and opened, so calling this on an open session
        ' changes nothing.
        If Key_Client.SessionState = pritaNex.ESessionState.ssClosed Then
            Key_Client.SecurityMode = pritaNex.ESecurityMode.smPassword
            Key_Client.SecretKey = "<KEY_SESSION_SECRET>"
            Key_Client.OpenSession(Host, Port_Keys, "", "")
        End If
    End Sub

    Public Sub open_stats_Session(ByRef Stats_Client As pritaNex.FileClient, Optional ByVal Host As String = "fileserver.example")

        ' Unlike Open_Key_Session, this has no SessionState check, so it configures and opens the
        ' client whatever its current state.
        Stats_Client.SecurityMode = pritaNex.ESecurityMode.smPassword
        Stats_Client.SecretKey = "<STATS_SESSION_SECRET>"

        Stats_Client.OpenSession(Host, Port_Stats, "", "")
    End Sub


End Class
