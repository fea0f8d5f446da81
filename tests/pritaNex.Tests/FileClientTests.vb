Imports System.Text
Imports System.Threading
Imports Common.Non_SQL
Imports pritaNex
Imports Xunit

''' <summary>
''' The file client's sessions with the vendor server stand-in (started by scripts/env.sh; the code's
''' host names reach it through /etc/hosts), opened by Common's BigSpeed and carrying the messages
''' that Common's Non_SQL builds and reads.
''' </summary>
Public Class FileClientTests
    ''' <summary>
    ''' Builds the outgoing messages and reads the replies.
    ''' </summary>
    Private ReadOnly NonSql As New Common.Non_SQL

    ''' <summary>One session as the suite's threads run it: send on open, close on the reply.</summary>
    Private Class Session
        ''' <summary>
        ''' WithEvents lets the Handles clauses below connect to the client's events.
        ''' </summary>
        Public WithEvents Client As New FileClient
        Public Outgoing As Byte()
        Public Reply As Byte()
        ''' <summary>
        ''' Set on a reply, on a failed send or on a rejection, so the test's wait ends in every one
        ''' of these cases.
        ''' </summary>
        Public ReadOnly Done As New ManualResetEvent(False)

        Private Sub Send_It() Handles Client.OnSessionOpen
            ' A failed send produces no reply, so Done is set here to keep the test from waiting
            ' out the full timeout.
            If Not Client.SendBinaryMessage(Outgoing) Then Done.Set()
        End Sub

        Private Sub Receive(ByRef return_msg() As Byte) Handles Client.OnBinaryMessage
            ' The reply is kept only while the session is open. Otherwise Reply stays Nothing and
            ' the NotNull check fails.
            If Client.SessionState = ESessionState.ssOpen Then
                Client.CloseSession()
                Reply = return_msg
            End If
            Done.Set()
        End Sub

        Private Sub Rejected() Handles Client.OnSessionRejected
            Done.Set()
        End Sub
    End Class

    <Fact>
    Public Sub Stats_Message_Is_Acknowledged_Through_OnBinaryMessage()
        Dim Xmit_Stats As Xmit_Stats_Data_Struc
        Xmit_Stats.Task = "STATS3"
        ' The parameter fields are separated by "$$".
        Xmit_Stats.Parameters = "TEST$$Pharmacy$$0$$0$$0$$0$$0$$555-0100$$0$$11.0.0.0"
        Xmit_Stats.Version = "11.0.0.0"
        Xmit_Stats.Pharm_Name = "Test Pharmacy"
        Xmit_Stats.Pharm_Phone = "555-0100"
        Xmit_Stats.Return_Msg = "S"
        Dim s As New Session With {.Outgoing = Encoding.ASCII.GetBytes(NonSql.Return_Stats_Msg(Xmit_Stats))}

        ' The session events fire on the client's own thread; the test thread waits on Done.
        Call New Common.BigSpeed().open_stats_Session(s.Client, "statsdns.example")

        Assert.True(s.Done.WaitOne(20000), "no answer from the vendor server stand-in")
        Assert.NotNull(s.Reply)
        Dim Response As Xmit_Stats_Data_Struc = NonSql.Return_Stats_Response(s.Reply)
        Assert.True(Response.Processed_Ok)
        Assert.Equal("STATS3", Response.Task)
        Assert.StartsWith("Stored as STATS3/", Response.Return_Msg)
        ' Closed by Receive after the reply arrived.
        Assert.Equal(ESessionState.ssClosed, s.Client.SessionState)
    End Sub

    <Fact>
    Public Sub Key_Request_Is_Refused()
        Dim Xmit_Key As Xmit_Key_Data_Struc
        Xmit_Key.Task = "KEY RESET"
        Xmit_Key.Parameters = "NEW"
        Xmit_Key.CPU_Id = "TEST-MACHINE"
        Xmit_Key.Pharm_ID = "P1"
        Xmit_Key.Pharm_Name = "Test Pharmacy"
        Xmit_Key.Version = "11.0.0.0"
        ' Given the structure, Return_Key_Response builds the outgoing text; given the reply bytes
        ' below, it reads them back into a structure.
        Dim s As New Session With {.Outgoing = Encoding.ASCII.GetBytes(NonSql.Return_Key_Response(Xmit_Key))}

        Call New Common.BigSpeed().Open_Key_Session(s.Client, "fileserver.example")

        Assert.True(s.Done.WaitOne(20000), "no answer from the vendor server stand-in")
        Assert.NotNull(s.Reply)
        Dim Response As Xmit_Key_Data_Struc = NonSql.Return_Key_Response(s.Reply)
        ' A refused request comes back with Valid_Call False and an empty key.
        Assert.False(Response.Valid_Call)
        Assert.Equal("KEY RESET", Response.Task)
        Assert.Equal("", Response.Return_Key)
    End Sub
End Class
