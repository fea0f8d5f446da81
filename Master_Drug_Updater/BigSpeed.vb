' Opens an AES-encrypted session on a caller-supplied client to a stats host.
Option Explicit On
Option Strict On

Public Class BigSpeed

    Public Port_Stats As Integer = 51489

    Public Sub open_stats_Session(ByRef Stats_Client As pritaNex.FileClient, Optional ByVal Host As String = "stats-server.example")
        Stats_Client.SecurityMode = pritaNex.DefineBS.ENCRYPT_AES

        Stats_Client.SecretKey = "YOUR_SECRET_KEY"

        ' The port comes from the public Port_Stats field, read at call time.
        Stats_Client.OpenSession(Host, Port_Stats, "", "")

    End Sub

End Class
