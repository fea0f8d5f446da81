Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports Common
Imports Common.SQL_Cls
Imports Main_Module
Imports Main_Module.Config

Public Class Thread_Refresh_Photos
    Implements IDisposable
#Region "Initialization"
    Friend WithEvents Thread_Web As New BackgroundWorker
    Friend WithEvents Thread_Socket As New BackgroundWorker
    Public Function Replicate_Master_Photos() As Boolean
        Dim Tmp_Cmd As New SQL_Connectors(1)
        Dim Cmd_List As New List(Of String)
        Dim Photo_List As New List(Of String)
        Dim Updt_List As New List(Of String)
        Dim Pill_Photo_Split As String
        Dim Pill_Photo As String
        Dim Master_Photo As String
        Dim Pill_Photo_ID As Integer
        Replicate_Master_Photos = True
        Dim ctr As Integer = 0

        Try
            ' Return_Key holds records separated by "^^", each one "PHOTO_ID|PHOTO|LAST_UPDT". For
            ' example, "12|a|x^^13|b|y" splits into two records. A key without "^^" counts as
            ' nothing to replicate, and the call still returns True.
            Dim Records As String() = Split(Xmit_Drug.Return_Key, "^^")

            If Records.Length <= 1 Then
                Replicate_Master_Photos = True
            ElseIf Common.OpenConnection2(Tmp_Cmd.Conn, Common.Pill_Photo_DataBase, True, False) = False Then
                Replicate_Master_Photos = False
            Else
                Dim Ctr1 As Integer = 0
                Dim Ctr2 As Integer = 0

                Dim Pill_Data() As String

                Tmp_Cmd.Cmd = Tmp_Cmd.Conn.CreateCommand

                For Rec_Ctr As Integer = 0 To Records.Count - 1
                    Pill_Data = Split(Records(Rec_Ctr), "|")
                    ' Records with fewer than three fields are skipped, such as an empty piece
                    ' after a trailing "^^".
                    If Pill_Data.Length < 3 Then Continue For

                    ' The ID is converted to Integer implicitly. A non-numeric ID throws into the
                    ' outer Catch before any write, so nothing is saved for that run.
                    Pill_Photo_ID = Pill_Data(0).Trim  'Pill_ID
                    Pill_Photo = Pill_Data(1) 'PHOTO
                    Master_Photo = Pill_Data(2).Trim 'LAST_UPDT

                    Tmp_Cmd.Cmd.CommandText = " SELECT PHOTO FROM PILL_PHOTOS WHERE PHOTO_ID = " & Pill_Photo_ID.ToString
                    Pill_Photo_Split = Tmp_Cmd.Cmd.ExecuteScalar

                    ' When no row exists the photo is inserted. An existing row is updated only
                    ' when its stored photo differs, so unchanged photos cause no writes.
                    If Pill_Photo_Split Is Nothing OrElse _
                            Pill_Photo_Split.Equals(DBNull.Value) Then
                        Tmp_Cmd.Cmd.CommandText = "INSERT INTO PILL_PHOTOS ( PHOTO_ID, PHOTO, LAST_UPDT) " _
                            & "VALUES ("
                        Tmp_Cmd.Cmd.CommandText &= Pill_Photo_ID.ToString & ","
                        Tmp_Cmd.Cmd.CommandText &= "@PHOTO, @LAST_UPDT" & ")"
                        ' Cmd_List, Photo_List and Updt_List are parallel lists, so an entry in
                        ' one must always be added together with its entries in the others.
                        ' Index i of Cmd_List is run with the photo and LAST_UPDT at index i.
                        Cmd_List.Add(Tmp_Cmd.Cmd.CommandText)
                        Photo_List.Add(Pill_Photo.ToString)
                        Updt_List.Add(Master_Photo)
                    Else
                        If Pill_Photo_Split <> Pill_Photo Then
                            Tmp_Cmd.Cmd.CommandText = " UPDATE PILL_PHOTOS" _
                                & " SET PHOTO = @PHOTO, LAST_UPDT = @LAST_UPDT "
                            Tmp_Cmd.Cmd.CommandText &= " WHERE PHOTO_ID = " & Pill_Photo_ID.ToString
                            Cmd_List.Add(Tmp_Cmd.Cmd.CommandText)
                            Photo_List.Add(Pill_Photo.ToString)
                            Updt_List.Add(Master_Photo)
                        End If
                    End If
                Next

                'Allow for no new photos on MASTER for this pharmacy
                If Cmd_List.Count > 0 Then
                    ' All writes share one transaction, which is committed after the loop. A
                    ' statement that throws is logged and skipped, and the remaining statements
                    ' still commit.
                    Tmp_Cmd.Trx = Tmp_Cmd.Conn.BeginTransaction
                    Tmp_Cmd.Cmd.Transaction = Tmp_Cmd.Trx

                    For Cmd_Ctr As Integer = 0 To Cmd_List.Count - 1
                        Try
                            Tmp_Cmd.Cmd.CommandText = Cmd_List.Item(Cmd_Ctr)
                            ' The same command object is reused for every statement, so the
                            ' previous @PHOTO and @LAST_UPDT must be cleared first.
                            Tmp_Cmd.Cmd.Parameters.Clear()
                            Tmp_Cmd.Cmd.Parameters.AddWithValue("@PHOTO", Photo_List.Item(Cmd_Ctr))
                            Tmp_Cmd.Cmd.Parameters.AddWithValue("@LAST_UPDT", Updt_List.Item(Cmd_Ctr))
                            Tmp_Cmd.Cmd.ExecuteNonQuery()
                            ctr += 1
                        Catch ex As Exception
                            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                       Tmp_Cmd.Cmd.CommandText, ex.Message)
                        End Try
                    Next

                    Tmp_Cmd.Trx.Commit()
                End If

                Tmp_Cmd.Conn.Close()
            End If

        Catch ex As Exception
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Tmp_Cmd.Cmd.CommandText, ex.Message)
        End Try

        Tmp_Cmd.Dispose()
    End Function

    Public Function Get_Last_DB_Date() As String
#Disable Warning BC42016 ' Conversion from 'Object' to 'String' is implied
        Dim Tmp_Cmd As New SQL_Connectors(1)
        ' The default is today's date at 00:00:00. It is returned when the file check fails or the
        ' database cannot be opened.
        Get_Last_DB_Date = Format(Today, "yyyy-MM-dd HH:mm:ss")

        ' Only builds with a major version below 10 check that the database file exists first.
        If My.Application.Info.Version.Major < 10 Then
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\PILL_PHOTOS.DB3") = False Then
                Exit Function
            End If
        End If

        If Common.OpenConnection2(Tmp_Cmd.Conn, Common.Pill_Photo_DataBase, True, False) = True Then
            Tmp_Cmd.Cmd = Tmp_Cmd.Conn.CreateCommand

            'Get the highest last refresh recorded
            Tmp_Cmd.Cmd.CommandText = " SELECT MAX(LAST_UPDT) FROM PILL_PHOTOS"
            Try
                Get_Last_DB_Date = Tmp_Cmd.Cmd.ExecuteScalar()
            Catch ex As Exception
                ' If the query fails, the date falls back to one year before now, so that year of
                ' photos is requested.
                Get_Last_DB_Date = Format(Now.AddDays(-365), "yyyy-MM-dd HH:mm:ss")
            End Try

            Tmp_Cmd.Conn.Close()
        End If
        Tmp_Cmd.Dispose()
#Enable Warning BC42016 ' Conversion from 'Object' to 'String' is implied
    End Function

    'Thread ending, parse the ret string, call SP to do the actual work.
    Public Sub Pill_Photo_Completed(ByVal Result As IAsyncResult)
        Dim ReturnString As String
        Try

            REM Asynchronously acquire the response
            Response = Request.EndGetResponse(Result)

            DataStream = Response.GetResponseStream
            Reader = New StreamReader(DataStream)
            ReturnString = Reader.ReadToEnd

            DataStream.Close()
            Reader.Close()
            Response.Close()
            Request.Abort()

            Xmit_Drug = Cmn_NonSQL.Return_HTTP_Key_Response(ReturnString)

            ' Photos are written and the refresh time is saved only for a valid call. The stored
            ' web error is cleared whenever the response is read and parsed without an exception.
            If Xmit_Drug.Valid_Call Then
                Replicate_Master_Photos()
                Common.Save_Last_Refresh(Now, "LAST PHOTO REFRESH")
            End If

            Common.Delete_Local_Web_Error(ThreadName)
        Catch ex As Exception
            Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                ex.Message, Zentaza_Service_URL)
        End Try

        ' Every path through the web reply ends with this object disposing itself.
        Dispose()
    End Sub
    Public Sub Do_Pill_Photo_Work_Web() Handles Thread_Web.DoWork

        Try
            'Prepare the string to send
            Dim Msg As String = Cmn_NonSQL.Return_HTTP_Key_Msg(Xmit_Drug)

            'Encasulates the message into a UTF-8-coded byte array
            Dim EncodedArray() As Byte = System.Text.Encoding.UTF8.GetBytes(Msg)

            'Creates the Web Request to send the string to the Server
            Request = WebRequest.Create(Zentaza_Service_URL)

            'Prepares request type - XML
            Request.ContentType = "text/xml; charset=utf-8"

            'Sets the content length to the size of the encoded array
            Request.ContentLength = EncodedArray.Length

            'Once filled in , the Request type is changed to POST (from GET, etc)
            'to allow XML transmissions.
            Request.Method = "POST"

            'Specifies the response time-out value
            Request.Timeout = 60000

            'Shortens the time required to send the request and receive a reply
            Request.KeepAlive = False

            'Creates a stream to write data to the Internet resource
            DataStream = Request.GetRequestStream()

            'Writes the encoded data stream to the server
            DataStream.Write(EncodedArray, 0, EncodedArray.Length)

            'Closes the Stream
            DataStream.Close()

            'Instructs the Request to accept the return string (response) asynchronously - this allows
            'the completion of the thread when the response is received.
            Request.BeginGetResponse(AddressOf Pill_Photo_Completed, AsyncState)
        Catch ex As Exception
            Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod().Name,
                               ex.Message, Zentaza_Service_URL)
            ' Pill_Photo_Completed never runs after a send failure, so disposal has to happen
            ' here.
            Dispose()
        End Try
    End Sub

    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            If Services_Running() Then
                BigSpeed.Open_Key_Session(Key_Client, My.Computer.Name)
            Else
                BigSpeed.Open_Key_Session(Key_Client, "photo-sockets.example")
            End If

        Catch ex As Exception
            ' A failure to open the session is handled the same way as a rejected session.
            Pill_Photo_Session_Rejected()
        End Try
    End Sub
    Private Sub Pill_Photo_Session_Rejected() Handles Key_Client.OnSessionRejected
        Key_Client.CloseSession()
        Common.Save_Local_Web_Error(ThreadName, System.Reflection.MethodBase.GetCurrentMethod().Name, "", "End Pill Photo Socket Service")
        Dispose()
    End Sub
    Private Sub Receive_Key_Response(ByRef return_msg() As Byte) Handles Key_Client.OnBinaryMessage
        ' Only SessionState 2 is acted on. Any other state disposes without saving.
        Select Case Key_Client.SessionState
            Case 2
                Key_Client.CloseSession()       ' CLIENT CLOSES SESSION
                Common.Delete_Local_Web_Error(ThreadName)
                Xmit_Drug = Cmn_NonSQL.Return_Key_Response(return_msg)
                If Xmit_Drug.Valid_Call Then
                    Replicate_Master_Photos()
                    Common.Save_Last_Refresh(Now, "LAST PHOTO REFRESH")
                End If
        End Select
        ' Disposal runs after every message, whatever the session state.
        Dispose()
    End Sub

    Private Sub Send_it_Key() Handles Key_Client.OnSessionOpen
        Dim MSG() As Byte
        MSG = System.Text.Encoding.ASCII.GetBytes(Cmn_NonSQL.Return_Key_Response(Xmit_Drug))
        If Key_Client.SendBinaryMessage(MSG) = False Then
            Pill_Photo_Session_Rejected()
        End If
    End Sub

#Disable Warning IDE1006 ' Naming Styles
    Private WithEvents Key_Client As New pritaNex.FileClient
#Enable Warning IDE1006 ' Naming Styles
    Private BigSpeed As New Common.BigSpeed
    Private Xmit_Drug As Common.Non_SQL.Xmit_Key_Data_Struc
#End Region
#Region "ENTRY"
    Public Sub Receive_New_Photos()
        ' The newest stored photo date is sent, so only newer or changed photos come back.
        Xmit_Drug.Parameters = Get_Last_DB_Date()
        Xmit_Drug.Task = "REFRESH_PHOTOS"
        Xmit_Drug.Return_Key = ""
        Xmit_Drug.Valid_Call = False
        Xmit_Drug.Return_Msg = ""
        Xmit_Drug.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Drug.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Drug.Version = My.Application.Info.Version.ToString

        ' "S" uses the socket link, "N" skips the refresh and only disposes, and any other value
        ' uses the web service.
        Select Case Comm_Method
            Case "S"
                Thread_Socket.RunWorkerAsync()
            Case "N"
                Dispose()
            Case Else
                Thread_Web.RunWorkerAsync()
        End Select
    End Sub
#End Region
#Region "Dispose"

    Private AsyncState As Object
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As Stream
    Private Reader As StreamReader
    Private Const ThreadName As String = "Refresh_Photos"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        ' This is set on every call, so repeated Dispose calls do nothing further.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
