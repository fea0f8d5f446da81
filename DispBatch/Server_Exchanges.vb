Imports pritaNex

''' <summary>
''' What the server threads share: Stats_Client, the socket exchange (Thread_Config_Settings and
''' Thread_Installation_Info send one message and wait for OnSuccess_S or OnError), httpClient
''' for their web path, the traffic-light state, the logged-on user's profile, and the start of
''' the exchanges the tray sends on its own.
''' </summary>
Public Module Server_Exchanges

    Public Stats_Client As New Stats_Socket_Client
    Public httpClient As New Net.Http.HttpClient With {.Timeout = TimeSpan.FromSeconds(60)}
    Public Traffic_Light_Settings As New TrafficResult_Class

    Public ReadOnly Property pUserProfile As UserProfile.Users_Profile_Struc
        Get
            Return usrProfile.pUserProfile
        End Get
    End Property

    ''' <summary>
    ''' The tray's exchanges with the vendor: statistics, stored errors, configuration and
    ''' installation info, and the drug data and pill photo refresh (each goes by Comm_Method and
    ''' disposes itself).
    ''' </summary>
    Public Sub Start_Server_Threads()
        Dim Stats As New Thread_Stats
        Stats.Send_Message_in_Thread()
        Dim Errors As New Thread_Error
        Errors.Send_Error_Messages(Config.Common)
        Dim Cfg_Settings As New Thread_Config_Settings
        Cfg_Settings.Send_Config_Settings(Config.Common)
        Dim Install_Info As New Thread_Installation_Info
        Install_Info.Send_Install_Info(Config)
        Dim MySQL_Info As New Thread_MySQL_Info
        MySQL_Info.Send_MySQL_info(Config.Common)
        Dim Drug_Data As New Thread_Drug_Data_Receive
        Drug_Data.Receive_New_Drugs()
        If Config.Common.Use_Pill_Photos Then
            Dim Photos As New Thread_Refresh_Photos
            Photos.Receive_New_Photos()
        End If
    End Sub
End Module

''' <summary>
''' The stats exchange over the vendor's socket (pritaNex FileClient through BigSpeed, as the
''' other threads open it), one session per message: OnSuccess_S with the server's reply, or
''' OnError with why it failed.
''' </summary>
Public Class Stats_Socket_Client
    Public Event OnError(ByVal Msg As String)
    Public Event OnSuccess_S(ByVal Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)

    Public Sub Socket_Client(ByVal Msg As String)
        Dim Session As New Socket_Session With {.Owner = Me, .Msg = Msg}
        Session.Open()
    End Sub

    Private Class Socket_Session
        Public Owner As Stats_Socket_Client
        Public Msg As String
        Private WithEvents Client As New FileClient
        Private BigSpeed As New Common.BigSpeed

        Public Sub Open()
            If Cmn_NonSQL.Services_Running() Then
                BigSpeed.open_stats_Session(Client, My.Computer.Name)
            Else
                BigSpeed.open_stats_Session(Client, "statsdns.example")
            End If
        End Sub

        Private Sub Client_OnSessionOpen() Handles Client.OnSessionOpen
            If Not Client.SendBinaryMessage(System.Text.Encoding.ASCII.GetBytes(Msg)) Then
                Client.CloseSession()
                Owner.Raise_Error("Error sending Data to Server")
            End If
        End Sub

        Private Sub Client_OnSessionRejected(ByVal aCode As Integer) Handles Client.OnSessionRejected
            Owner.Raise_Error("Socket Fail " & aCode)
        End Sub

        Private Sub Client_OnBinaryMessage(ByRef return_msg() As Byte) Handles Client.OnBinaryMessage
            Client.CloseSession()
            Owner.Raise_Success(Cmn_NonSQL.Return_Stats_Response(return_msg))
        End Sub
    End Class

    Private Sub Raise_Error(ByVal Msg As String)
        RaiseEvent OnError(Msg)
    End Sub

    Private Sub Raise_Success(ByVal Return_Struc As Common.Non_SQL.Xmit_Stats_Data_Struc)
        RaiseEvent OnSuccess_S(Return_Struc)
    End Sub
End Class
