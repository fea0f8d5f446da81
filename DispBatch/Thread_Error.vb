''' <summary>
''' Gathers stored error rows, sends them once by web post or by mail, then deletes the rows it
''' sent. Each path ends in Dispose, so one instance handles one send.
''' </summary>
Public Class Thread_Error
   Implements IDisposable
   Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
   Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker
   Friend WithEvents Thread_Mail As New System.ComponentModel.BackgroundWorker
   Dim message As System.Net.Mail.MailMessage
   Dim Common As New Common.SQL_Cls(Nothing)
   Dim Config As Common.Non_SQL.Config_Struc
   Dim Cmn_NonSQL As New Common.Non_SQL
   Dim Xmit_Stats As Common.Non_SQL.Xmit_Stats_Data_Struc
   Dim disposed As Boolean = False
   Dim AsyncState As Object
   Dim Procedure As String
   Dim Arg As String
   Dim Cmd As String
   Dim Request As Net.HttpWebRequest
   Dim Response As Net.HttpWebResponse
   Dim DataStream As IO.Stream
   Dim Reader As IO.StreamReader
   Dim Errors_Sent As Integer = 0
   Dim Max_Web_Date As String = ""
   Dim Max_Oth_Date As String = ""
   Public Function Get_DB_Errors() As String
      Dim UC As New Common.SQL_Cls.SQLite_Connectors(1)
      Dim Error_String As String = ""
      Dim X As Integer = 0
      If Common.OpenConnection2(UC.Conn, Common.Error_DataBase, True, True) Then
         UC.Cmd = UC.Conn.CreateCommand
         UC.Cmd.CommandText = "SELECT ARG, ERROR, CNT, METHOD, FROM_TSTMP, TO_TSTMP FROM WEB_ERROR WHERE CNT > 1 ORDER BY TO_TSTMP "
         UC.Rdr = UC.Cmd.ExecuteReader
         While UC.Rdr.Read
            ' Record layout is "|(CNT) FROM - TO|METHOD|ARG|ERROR{-}", for example "|(3) A -
            ' B|m|a|e{-}". Any "##" inside a field is sent as "~~".
            Error_String += "|(" + UC.Rdr(2).ToString + ") " + UC.Rdr(4) + " - " + UC.Rdr(5) + "|" +
                            UC.Rdr(3).Replace("##", "~~") + "|" +
                            UC.Rdr(0).Replace("##", "~~") + "|" +
                            UC.Rdr(1).Replace("##", "~~") + "{-}"
            ' Rows come in TO_TSTMP order, so this ends up as the newest timestamp sent.
            ' Delete_DB_Errors deletes only up to it, so rows logged after the read are kept.
            Max_Web_Date = UC.Rdr(5)
         End While
         UC.Rdr.Close()
         If X < 1000 Then
            UC.Cmd.CommandText = "Select ARG, ERROR, CNT, METHOD, FROM_TSTMP, TO_TSTMP FROM OTH_ERROR " +
                                 "ORDER BY TO_TSTMP"
            UC.Rdr = UC.Cmd.ExecuteReader
            While UC.Rdr.Read
               ' Caps OTH_ERROR at 1000 rows per send, but rows with the same TO_TSTMP as the last
               ' row read are still taken. Max_Oth_Date stops at the last row read, so later rows
               ' wait for the next send.
               If X >= 1000 AndAlso UC.Rdr(5).ToString <> Max_Oth_Date Then Exit While
               X += 1
               Max_Oth_Date = UC.Rdr(5)
               ' A row seen once sends only its FROM_TSTMP. Rows seen more than once send the
               ' count and the time range.
               If UC.Rdr(2) = 1 Then
                  Error_String += "|" + UC.Rdr(4) + "|" +
                                  UC.Rdr(3).Replace("##", "~~") + "|" +
                                  UC.Rdr(0).Replace("##", "~~") + "|" +
                                  UC.Rdr(1).Replace("##", "~~") + "{-}"
               Else
                  Error_String += "|(" + UC.Rdr(2).ToString + ") " + UC.Rdr(4) + " - " + UC.Rdr(5) + "|" +
                                  UC.Rdr(3).Replace("##", "~~") + "|" +
                                  UC.Rdr(0).Replace("##", "~~") + "|" +
                                  UC.Rdr(1).Replace("##", "~~") + "{-}"
               End If
            End While
            UC.Rdr.Close()
         End If
         UC.Conn.Close()
      End If
      UC.Dispose()
      Return Error_String
   End Function

   Public Sub Delete_DB_Errors()
      Dim UC As New Common.SQL_Cls.SQLite_Connectors(1)
      Dim X As Integer = 0
      If Common.OpenConnection2(UC.Conn, Common.Error_DataBase, True, True) Then
         UC.Cmd = UC.Conn.CreateCommand
         ' Both deletes commit together, so one table is never cleared without the other.
         UC.Trx = UC.Conn.BeginTransaction
         Try
            UC.Cmd.Transaction = UC.Trx
            UC.Cmd.CommandText = "DELETE FROM WEB_ERROR " +
                                 "WHERE CNT > 1 AND " +
                                 "TO_TSTMP <= @MAX_DATE"
            UC.Cmd.Parameters.AddWithValue("@MAX_DATE", Max_Web_Date)
            UC.Cmd.ExecuteNonQuery()
            UC.Cmd.Parameters.Clear()
            UC.Cmd.CommandText = "DELETE FROM OTH_ERROR " +
                                 "WHERE TO_TSTMP <= @MAX_DATE"
            UC.Cmd.Parameters.AddWithValue("@MAX_DATE", Max_Oth_Date)
            UC.Cmd.ExecuteNonQuery()
            UC.Cmd.Parameters.Clear()
            UC.Trx.Commit()
         Catch
            UC.Trx.Rollback()
            UC.Dispose()
            Throw
         End Try
         UC.Cmd.CommandText = "SELECT COUNT(*) FROM WEB_ERROR "
         X += UC.Cmd.ExecuteScalar
         UC.Cmd.CommandText = "SELECT COUNT(*) FROM OTH_ERROR "
         X += UC.Cmd.ExecuteScalar
         ' The log file is removed only when both tables are empty. A failed delete is ignored.
         If X = 0 Then
            Try
               My.Computer.FileSystem.DeleteFile(Common.DataDir + "\ERROR.LOG")
            Catch ex As Exception

            End Try
         End If
         UC.Conn.Close()
      End If
      UC.Dispose()
   End Sub

   ''' <summary>
   ''' Runs as the BeginGetResponse callback. Rows are deleted only when the service reports
   ''' Processed_Ok. Any exception keeps the rows for a later send.
   ''' </summary>
   Public Sub Error_Completed(ByVal Result As IAsyncResult)
      Try
         Response = Request.EndGetResponse(Result)

         ' Divert data to the DataStream and read out of into the StreamReader.
         DataStream = Response.GetResponseStream
         Reader = New System.IO.StreamReader(DataStream)

         ' The string received is stored in XMLResponse.
         Dim XMLResponse As String
         XMLResponse = Reader.ReadToEnd()

         DataStream.Close()
         Reader.Close()
         Response.Close()
         Request.Abort()
         If Cmn_NonSQL.Return_HTTP_Stats_Response(XMLResponse).Processed_Ok Then
            Delete_DB_Errors()
         End If

      Catch ex As Exception
         If Reader IsNot Nothing Then Reader.Close()
         If DataStream IsNot Nothing Then DataStream.Close()
         If Response IsNot Nothing Then Response.Close()
      End Try
      ' Runs after success or failure, so this instance is finished after the callback.
      Dispose()
   End Sub

   Public Sub Do_Work() Handles Thread_Web.DoWork
      Try
         Dim Prog_Stats_XML As String = Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)
         Dim ByteS() As Byte = System.Text.Encoding.UTF8.GetBytes(Prog_Stats_XML)
         ' Define the HttpWebRequest with the service URL
         Request = System.Net.HttpWebRequest.Create(Config.Common.Zentaza_Service_URL)
         Request.ContentType = "text/xml; charset=utf-8"
         ' Uses the UTF-8 byte count, not the string length, so non-ASCII text still gives the
         ' right length.
         Request.ContentLength = ByteS.Length
         Request.Method = "POST"
         Request.Timeout = 60000
         Request.KeepAlive = False

         '  Instance a stream based on the previously defined request object so we have a destination for the XML data.
         DataStream = Request.GetRequestStream

         '  Write the data stored in the ByteS variable to the DataStream object.
         DataStream.Write(ByteS, 0, ByteS.Length)

         DataStream.Close()

         '  Define the callback procedure to call back once the service has sent a response back to us.
         ' Send it all off to the Web Service URL
         Request.BeginGetResponse(New AsyncCallback(AddressOf Error_Completed), AsyncState)
         ' The web service will return immediately so thread is not blocked.
      Catch ex As Exception
         Dispose()
      End Try
   End Sub

   Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
      ' STEP 14: Dispose of any used resources
      message.Attachments.Dispose()
      message.Dispose()
      Dim Smtp_Client As System.Net.Mail.SmtpClient = TryCast(Sender, System.Net.Mail.SmtpClient)
      If Smtp_Client IsNot Nothing Then Smtp_Client.Dispose()
      If e.Error Is Nothing Then
         ' Rows are deleted only when the mail went through.
         Delete_DB_Errors()
      End If
      ' Temporary files are removed even if the send failed. The rows stay and are written to a
      ' new file next time.
      Delete_Error_Files()
      Dispose()
   End Sub

   Public Sub Send_By_Mail() Handles Thread_Mail.DoWork
      Send_Mail()
   End Sub

   Private Sub Send_Mail()
      Dim ErrFile As String
      ErrFile = Create_Stats_File()
      If ErrFile.Trim.Length > 0 Then
         ' STEP 4: Construct a new Mailaddress with our sending email address and Display Name
         Dim from As New System.Net.Mail.MailAddress(Config.Common.MAil_Userid, "Zentaza Info")

         ' STEP 5: Construct recipient MailAddress

         Dim TO_Str As String = "error.stats@mail.example"
         Dim Msg_To As New System.Net.Mail.MailAddress(TO_Str)

         ' STEP 6: Create the MailMessage object and add input email values.
         message = New System.Net.Mail.MailMessage(from, Msg_To)

         ' STEP 7: Create the SmtpClient object and set the smtp relay and port number
         Dim smtp As New System.Net.Mail.SmtpClient("smtp.gmail.com", Cmn_NonSQL.Port_eMail)

         ' STEP 8: Set the Smtp Use Default Credentials (not really sure about this step)
         If Type.GetType("Mono.Runtime") Is Nothing Then smtp.UseDefaultCredentials = True

         ' STEP 9: Set EnableSsl to true, gmail.com accepts only SSL connections
         smtp.EnableSsl = True

         ' STEP 10: Set the Subject of the message
         message.Subject = "ZENTAZA ERRORS"

         ' STEP 11: Include your valid Gmail Username and Password for authentication
         smtp.Credentials = New System.Net.NetworkCredential(Config.Common.MAil_Userid, Config.Common.Mail_password)
         message.Sender = from
         ' STEP 12: Set Is Body Html to false so we can use default ascii text body encoding
         message.IsBodyHtml = False

         Try

            RemoveHandler smtp.SendCompleted, AddressOf Async_Message_Completed
            message.Attachments.Add(New System.Net.Mail.Attachment(ErrFile))
            Dim UserState As String = "Async Mail"
            AddHandler smtp.SendCompleted, AddressOf Async_Message_Completed
            smtp.SendAsync(message, UserState)

         Catch ex As Net.Mail.SmtpException
            message.Dispose()
            smtp.Dispose()
            Dispose()
         Finally

         End Try

      Else
         Dispose()

      End If

   End Sub

   Public Sub Delete_Error_Files()
      Dim File_Names As ObjectModel.ReadOnlyCollection(Of String)
      File_Names = My.Computer.FileSystem.GetFiles(Common.DataDir)
      For X As Integer = 0 To File_Names.Count - 1 Step 1
         ' Matches files made by Create_Stats_File, which are "ERROR_" plus a stamp starting with
         ' the year. ERROR.LOG does not match.
         If File_Names(X).ToString.Contains("ERROR_2") Then
            Try
               My.Computer.FileSystem.DeleteFile(File_Names(X))
            Catch ex As Exception

            End Try
         End If
      Next
   End Sub

   Public Function Create_Stats_File() As String
      Dim Interface_File As String
      Dim Error_String As String
      ' Clears earlier files so only the new one is in the folder when it is attached.
      Delete_Error_Files()

      ' The header is interface name, city and version, ended by "{/}". Error records follow it.
      Error_String = Config.Common.Interface_Name + "|" +
                     Config.Common.Pharm_City + "|" +
                     My.Application.Info.Version.ToString + "{/}"

      Dim Length_OS As Integer = Error_String.Length
      Error_String += Get_DB_Errors()
      ' The name carries a 17-digit stamp down to milliseconds, for example "ERROR_" plus
      ' yyyyMMddHHmmssfff.
      Interface_File = Common.DataDir + "\ERROR_" + Format(Now, "yyyyMMddHHmmssfff") + ".txt"
      If Error_String.Length > Length_OS Then
         Dim objWriter As New System.IO.StreamWriter(Interface_File)
         objWriter.WriteLine(Error_String)
         objWriter.Close()
         objWriter.Dispose()
      Else
         Interface_File = ""
      End If
      Return Interface_File
   End Function

   Public Sub Send_Error_Messages(ByVal Cfg As Common.Non_SQL.Common_Config_Struc)
      ' A default (empty) structure means no config was passed, so it is loaded instead.
      If Not Cfg.Equals(New Common.Non_SQL.Common_Config_Struc) Then
         Config.Common = Cfg
      Else
         Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
      End If
      Xmit_Stats.Task = "CATCH_ERROR_59"
      Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
      Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone
      Xmit_Stats.Parameters = Config.Common.Interface_Name + "|" +
                              Config.Common.Pharm_City + "|" +
                              My.Application.Info.Version.ToString + "{/}"
      Xmit_Stats.Return_Msg = ""
      Xmit_Stats.Version = My.Application.Info.Version.ToString
      Dim Length_OS As Integer = Xmit_Stats.Parameters.Length
      Xmit_Stats.Parameters += Get_DB_Errors()
      ' Posts only when Get_DB_Errors added records after the header. Otherwise the instance is
      ' disposed without sending.
      If Xmit_Stats.Parameters.Length > Length_OS Then
         Thread_Web.RunWorkerAsync()
      Else
         Dispose()
      End If
   End Sub

   Protected Sub Cleanup(ByVal disposing As Boolean)
      ' The flag makes repeated Dispose calls from the different completion paths do nothing.
      If Not Me.disposed Then
         If disposing Then
            Thread_Web.Dispose()
            Common.Dispose()
            Cmn_NonSQL.Dispose()
         End If
      End If
      Me.disposed = True
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      ' Put cleanup code in Cleanup(ByVal disposing As Boolean) above.
      Cleanup(True)
      GC.SuppressFinalize(Me)
   End Sub
End Class
