Imports pritaNex

Public Class BigSpeed
	''' <summary>
	''' Port used by open_stats_Session for every session it opens.
	''' </summary>
	Public Port_Stats As Integer = 51489

	''' <summary>
	''' Configures the caller's client for password security, then opens its session to Host on
	''' Port_Stats.
	''' </summary>
	Public Sub open_stats_Session(ByRef Stats_Client As pritaNex.FileClient, Optional Host As String = "stats-host.example")

		Stats_Client.SecurityMode = ESecurityMode.smPassword
		Stats_Client.SecretKey = "{SECRET-KEY-PLACEHOLDER}"
		Stats_Client.OpenSession(Host, Port_Stats, "", "")

	End Sub

End Class
