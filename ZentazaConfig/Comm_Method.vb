' Tests three outside routes for sending stats (PageKite web, ngrok web and a socket server) by
' sending a "POKE" message and timing the reply. A route that answered successfully can then be
' saved as the configured communications method. Each Try button sets Curr_Test and starts a
' BackgroundWorker. The web path goes Run_Thread_Web, then BeginGetResponse, then Message_Done.
' The socket path goes Run_Socket_Thread, then the Stats_Client session events. Every outcome
' reaches SetText through Me.Invoke. Start_Time, Curr_Test, URL, Request and Xmit_Stats are shared
' fields, so only one test may run at a time, which the disabled buttons enforce.
Imports pritaNex
Imports System.ComponentModel
Public Class Comm_Method
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind its session-open, binary-message and
    ''' session-rejected events, which drive the socket test.
    ''' </summary>
    Private WithEvents Stats_Client As New FileClient
    Dim BigSpeed As New Common.BigSpeed   'setup a variable for the dll
    Friend WithEvents Thread_Web As BackgroundWorker
    Friend WithEvents Thread_Socket As BackgroundWorker
    ''' <summary>
    ''' Filled in Load before any test can be clicked, and read by both the web and socket senders.
    ''' </summary>
    Dim Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
    Dim Web_Try_No As Integer = 1
    Private URL As String
    ''' <summary>
    ''' Start_Time is set when each worker starts; the reply handlers subtract it from End_Time to
    ''' get the milliseconds shown to the user.
    ''' </summary>
    Private Start_Time, End_Time As DateTime
    ''' <summary>
    ''' Holds "S", "P" or "G", set by the click handler before its worker starts, so SetText knows
    ''' which result label receives the outcome.
    ''' </summary>
    Private Curr_Test As String
    ''' <summary>
    ''' Lets the worker and callback threads marshal SetText onto the UI thread through Me.Invoke.
    ''' </summary>
    Delegate Sub SetText_CallBack(ByVal Text As String, ByVal Col As Color, ByVal Tester As String)
    ''' <summary>
    ''' Runs on the UI thread. For a known tester code the text moves from Progress to that test's
    ''' label. Set_All_Buttons runs before the label changes, so its visibility checks see the old
    ''' text, which is why the checks are repeated below with the new result.
    ''' </summary>
    Private Sub SetText(ByVal Text As String, ByVal Col As Color, ByVal Tester As String)
        Me.Progress.Text = Text
        Me.Progress.ForeColor = Col
        Me.Set_All_Buttons(True)
        Select Case Tester
            Case "S"
                Me.Socket_Result.Text = Text
                Me.Socket_Result.ForeColor = Col
                Me.Progress.Text = ""
            Case "P"
                Me.PageKite_Result.Text = Text
                Me.PageKite_Result.ForeColor = Col
                Me.Progress.Text = ""
            Case "G"
                Me.Ngrok_Result.Text = Text
                Me.Ngrok_Result.ForeColor = Col
                Me.Progress.Text = ""
        End Select
        ' A Set button appears only for a non-blank green result, e.g. a green "Valid Connection
        ' in 230 ms" on PageKite_Result shows Set_PageKite.
        If Me.Socket_Result.Text.Trim.Length > 0 And Me.Socket_Result.ForeColor = Color.Green Then
            Me.Set_Socket.Visible = True
        Else
            Me.Set_Socket.Visible = False
        End If

        If Me.PageKite_Result.Text.Trim.Length > 0 And Me.PageKite_Result.ForeColor = Color.Green Then
            Me.Set_PageKite.Visible = True
        Else
            Me.Set_PageKite.Visible = False
        End If

        If Me.Ngrok_Result.Text.Trim.Length > 0 And Me.Ngrok_Result.ForeColor = Color.Green Then
            Me.Set_NGrok.Visible = True
        Else
            Me.Set_NGrok.Visible = False
        End If
    End Sub

    Private AsyncState As Object
    Private Request As Net.HttpWebRequest
    Private Response As Net.HttpWebResponse
    Private DataStream As IO.Stream
    Private Reader As IO.StreamReader
    ''' <summary>
    ''' BeginGetResponse callback, on a thread other than the UI thread, hence Invoke. It reads the
    ''' whole body, parses it with Return_HTTP_Stats_Response, and lets Processed_Ok choose green or
    ''' red. Any exception, including an HTTP error status raised by EndGetResponse, is reported in
    ''' red.
    ''' </summary>
    Public Sub Message_Done(ByVal Result As IAsyncResult)
        Dim Com As New SetText_CallBack(AddressOf SetText)
        Try
            Response = DirectCast(Request.EndGetResponse(Result), System.Net.HttpWebResponse)
            DataStream = Response.GetResponseStream   'Read the data.
            Reader = New IO.StreamReader(DataStream)
            Dim Output As String = Reader.ReadToEnd()
            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()     'add for force disconnect
            Xmit_Stats = Common_Module.Cmn_NonSQL.Return_HTTP_Stats_Response(Output)
            End_Time = Now()
            ' Example: Start_Time 10:00:00.000 and End_Time 10:00:00.350 give 350, shown as "Valid
            ' Connection in 350 ms". The figure includes writing the request and reading the full
            ' reply.
            Dim Timer_Dif As Long = CInt((End_Time - Start_Time).TotalMilliseconds)
            If Xmit_Stats.Processed_Ok Then
                Me.Invoke(Com, "Valid Connection in " & Timer_Dif.ToString & " ms", Color.Green, Curr_Test)
            Else
                Me.Invoke(Com, "Connection returned False Return Code", Color.Red, Curr_Test)
            End If
        Catch ex As Exception
            Me.Invoke(Com, "Error : " & ex.Message, Color.Red, Curr_Test)
        End Try
    End Sub
    ''' <summary>
    ''' DoWork handler. It POSTs the HTTP form of Xmit_Stats as UTF-8 XML to the URL chosen by the
    ''' click handler. It returns right after BeginGetResponse, so the result arrives later in
    ''' Message_Done; only failures while building or writing the request are reported here.
    ''' </summary>
    Public Sub Run_Thread_Web(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Start_Time = Now
        Dim Stats_Msg As String = Common_Module.Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
        Try
            'convert the message to a byte array.
            Dim Data As Byte() = System.Text.Encoding.UTF8.GetBytes(Stats_Msg)
            Request = DirectCast(Net.WebRequest.Create(URL), Net.HttpWebRequest)
            Request.ContentType = "text/xml; charset=utf-8"
            ' Must be the byte count, not the string length, because UTF-8 can use several bytes
            ' per character.
            Request.ContentLength = Data.Length
            Request.Method = "POST"
            Request.Timeout = 60000
            Request.KeepAlive = False
            'Write the message.
            DataStream = Request.GetRequestStream
            DataStream.Write(Data, 0, Data.Length)
            DataStream.Close()
            Request.BeginGetResponse(New AsyncCallback(AddressOf Message_Done), AsyncState)
        Catch ex As Exception
            Dim Com As New SetText_CallBack(AddressOf SetText)
            Me.Invoke(Com, "Error : " & ex.Message, Color.Red, Curr_Test)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the timer and asks BigSpeed to open a stats session on Stats_Client. It uses this
    ''' machine's name as host when Services_Running is true, and a fixed server name otherwise.
    ''' Sending and reporting then happen in the event handlers, and an exception here is reported
    ''' as a rejected session.
    ''' </summary>
    Public Sub Run_Socket_Thread()
        Try
            Start_Time = Now
            If Common_Module.Cmn_NonSQL.Services_Running Then
                Call BigSpeed.open_stats_Session(Stats_Client, My.Computer.Name)
            Else
                Call BigSpeed.open_stats_Session(Stats_Client, "statsserver.example")
            End If
        Catch ex As Exception
            Call Stats_Session_Rejected()
        End Try
    End Sub
    ''' <summary>
    ''' Thread_Socket exists only after Try_Socket_Click has created it.
    ''' </summary>
    Public Sub Send_Message_in_Socket_Thread()
        Thread_Socket.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Reached from the rejection event, from an exception while opening, or from a failed send; it
    ''' reports red and closes the session.
    ''' </summary>
    Private Sub Stats_Session_Rejected() Handles Stats_Client.OnSessionRejected
        Dim Com As New SetText_CallBack(AddressOf SetText)
        Me.Invoke(Com, "Error : Socket Session Revoked", Color.Red, Curr_Test)
        Stats_Client.CloseSession()
    End Sub

    ''' <summary>
    ''' Acts only while the session is open. The reply bytes are not examined, so any binary reply
    ''' counts as success. The session is closed before the result is shown.
    ''' </summary>
    Private Sub Receive_Stats_Response(ByRef return_msg() As Byte) Handles Stats_Client.OnBinaryMessage
        If Stats_Client.SessionState = ESessionState.ssOpen Then
            End_Time = Now
            Dim Timer_Dif As Long = CInt((End_Time - Start_Time).TotalMilliseconds)
            Stats_Client.CloseSession()
            Dim Com As New SetText_CallBack(AddressOf SetText)
            Me.Invoke(Com, "Valid Socket Connection in " & Timer_Dif.ToString & " ms", Color.Green, Curr_Test)
        End If
    End Sub
    ''' <summary>
    ''' Runs once the session opens and sends the socket form of the message (Return_Stats_Msg, not
    ''' the HTTP one). A False return from SendBinaryMessage is handled as a rejection.
    ''' </summary>
    Private Sub Send_it_Stats() Handles Stats_Client.OnSessionOpen
        Dim Stats_Msg As String = Common_Module.Cmn_NonSQL.Return_Stats_Msg(Xmit_Stats)
        ' ASCII encoding turns any non-ASCII character, for example in Pharm_Name, into "?".
        Dim Xmit_Stats_Message() As Byte = System.Text.Encoding.ASCII.GetBytes(Stats_Msg)
        If Not Stats_Client.SendBinaryMessage(Xmit_Stats_Message) Then
            'Send Error
            Call Stats_Session_Rejected()
        End If
    End Sub
    ''' <summary>
    ''' Buttons stay disabled until SetText re-enables them. Each click builds a fresh worker after
    ''' unhooking and disposing the previous one.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Try_Pagekite.Click
        Set_All_Buttons(False)
        If Thread_Web IsNot Nothing Then
            RemoveHandler Thread_Web.DoWork, AddressOf Run_Thread_Web
            Thread_Web.Dispose()
        End If
        Curr_Test = "P"
        Progress.Text = "Sending Message To PageKite"
        Progress.ForeColor = Color.Black
        URL = Common_Module.Cmn_NonSQL.URL_PageKite
        Thread_Web = New BackgroundWorker
        AddHandler Thread_Web.DoWork, AddressOf Run_Thread_Web
        Thread_Web.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Same flow as the PageKite test, with code "G" and the ngrok URL.
    ''' </summary>
    Private Sub Try_Ngrok_Click(sender As Object, e As EventArgs) Handles Try_Ngrok.Click
        Set_All_Buttons(False)
        If Thread_Web IsNot Nothing Then
            RemoveHandler Thread_Web.DoWork, AddressOf Run_Thread_Web
            Thread_Web.Dispose()
        End If
        Curr_Test = "G"
        Progress.Text = "Sending Message To NGrok"
        Progress.ForeColor = Color.Black
        URL = Common_Module.Cmn_NonSQL.URL_Ngrok
        Thread_Web = New BackgroundWorker
        AddHandler Thread_Web.DoWork, AddressOf Run_Thread_Web
        Thread_Web.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Same pattern as the web tests, but its worker runs Run_Socket_Thread.
    ''' </summary>
    Private Sub Try_Socket_Click(sender As Object, e As EventArgs) Handles Try_Socket.Click
        Set_All_Buttons(False)
        If Thread_Socket IsNot Nothing Then
            RemoveHandler Thread_Socket.DoWork, AddressOf Run_Socket_Thread
            Thread_Socket.Dispose()
        End If
        Curr_Test = "S"
        Progress.Text = "Sending Message To Socket Server"
        Progress.ForeColor = Color.Black
        URL = Common_Module.Cmn_NonSQL.URL_Ngrok
        Thread_Socket = New BackgroundWorker
        AddHandler Thread_Socket.DoWork, AddressOf Run_Socket_Thread
        Thread_Socket.RunWorkerAsync()
    End Sub


    ''' <summary>
    ''' Blank result labels leave every Set button hidden until a test succeeds. The POKE message
    ''' fields come from config and the application version.
    ''' </summary>
    Private Sub Comm_Method_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common_Module.Common.Get_App_Icon(False)
        Ngrok_Result.Text = ""
        Socket_Result.Text = ""
        PageKite_Result.Text = ""
        Progress.Text = ""
        Set_All_Buttons(True)
        'OK, we will use the Test situation to send the message that would 
        Xmit_Stats.Task = "POKE"
        Xmit_Stats.Parameters = ""
        Xmit_Stats.Pharm_Name = Common_Module.Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Common_Module.Config.Common.Pharm_Phone
        Xmit_Stats.Version = My.Application.Info.Version.ToString

        ' An empty code and any unknown code both display "Not Set".
        Select Case Common_Module.Config.Common.Comm_Method
            Case "W"
                Current_Method.Text = "Web Service - Not Specific"
            Case "WG"
                Current_Method.Text = "Web Service - nGrok"
            Case "WP"
                Current_Method.Text = "Web Service - PageKite"
            Case "S"
                Current_Method.Text = "Socket Server"
            Case "N"
                Current_Method.Text = "No Outside Connection"
            Case "M"
                Current_Method.Text = "Mail only"
            Case ""
                Current_Method.Text = "Not Set"
            Case Else
                Current_Method.Text = "Not Set"
        End Select

    End Sub
    ''' <summary>
    ''' Visible only after a green PageKite result; saves "WP" through Set_Comm_Method along with
    ''' the current configured value.
    ''' </summary>
    Private Sub Set_PageKite_Click(sender As Object, e As EventArgs) Handles Set_PageKite.Click
        Common_Module.Common.Set_Comm_Method("WP", Common_Module.Config.Common.Comm_Method)
        Me.Progress.Text = "Communications Method Set to Web PageKite"
        Progress.ForeColor = Color.Green
    End Sub

    ''' <summary>
    ''' Saves "WG" after a green ngrok result.
    ''' </summary>
    Private Sub Set_NGrok_Click(sender As Object, e As EventArgs) Handles Set_NGrok.Click
        Common_Module.Common.Set_Comm_Method("WG", Common_Module.Config.Common.Comm_Method)
        Me.Progress.Text = "Communications Method Set to Web nGrok"
        Progress.ForeColor = Color.Green
    End Sub

    ''' <summary>
    ''' Saves "S" after a green socket result.
    ''' </summary>
    Private Sub Set_Socket_Click(sender As Object, e As EventArgs) Handles Set_Socket.Click
        Common_Module.Common.Set_Comm_Method("S", Common_Module.Config.Common.Comm_Method)
        Me.Progress.Text = "Communications Method Set to Socket"
        Progress.ForeColor = Color.Green
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enables or disables all six buttons together; an enabled Set button still stays hidden
    ''' unless its result label is green and non-blank.
    ''' </summary>
    Public Sub Set_All_Buttons(ByVal Enable As Boolean)
        Try_Ngrok.Enabled = Enable
        Try_Pagekite.Enabled = Enable
        Try_Socket.Enabled = Enable
        Set_NGrok.Enabled = Enable
        Set_PageKite.Enabled = Enable
        Set_Socket.Enabled = Enable
        If Me.Socket_Result.Text.Trim.Length > 0 And Me.Socket_Result.ForeColor = Color.Green Then
            Me.Set_Socket.Visible = True
        Else
            Me.Set_Socket.Visible = False
        End If

        If Me.PageKite_Result.Text.Trim.Length > 0 And Me.PageKite_Result.ForeColor = Color.Green Then
            Me.Set_PageKite.Visible = True
        Else
            Me.Set_PageKite.Visible = False
        End If

        If Me.Ngrok_Result.Text.Trim.Length > 0 And Me.Ngrok_Result.ForeColor = Color.Green Then
            Me.Set_NGrok.Visible = True
        Else
            Me.Set_NGrok.Visible = False
        End If
    End Sub
End Class
