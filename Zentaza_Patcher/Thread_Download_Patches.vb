''' <summary>
''' Looks for patches by sending one request message to a server, either as an HTTP POST from a
''' BackgroundWorker or through a socket client session, chosen by Comm_Method. The request is a
''' SOAP envelope whose Msg element carries eight fields joined with "##", and the reply is split
''' back into the same eight fields. A one-second timer raises Find_Progress and fails the search
''' after 30 ticks with no result. Every outcome passes through Patch_Find_Good or Patch_Find_Fail,
''' where Try_Complete lets only the first one raise Find_Good or Find_Fail and then dispose the
''' workers and timer.
''' </summary>
Public Class Thread_Download_Patches
	Implements IDisposable

	''' <summary>
	''' Runs Do_Work_Web, which only sends the request; the reply is handled later in
	''' VersionCompleted.
	''' </summary>
	Friend WithEvents Thread_Web As New System.ComponentModel.BackgroundWorker
	Friend WithEvents Thread_Socket As New System.ComponentModel.BackgroundWorker

	Private disposed As Boolean = False
	Dim BigSpeed As New BigSpeed


	''' <summary>
	''' Filled by Find_Patches as the request, overwritten by the parsed reply, and given a
	''' Return_Msg on failure paths before Patch_Find_Fail is called.
	''' </summary>
	Private Xmit_Stats As Xmit_Stats_Data_Struc
	''' <summary>
	''' Field order matches the "##" part order used by Return_Stats_Msg and Return_Stats_Response.
	''' </summary>
	Structure Xmit_Stats_Data_Struc
		Public Task As String
		Public Parameters As String
		Public Processed_Ok As Boolean
		Public Status_Active As Boolean
		Public Version As String
		Public Return_Msg As String
		Public Pharm_Name As String
		Public Pharm_Phone As String

	End Structure

	''' <summary>
	''' With 1000 ms ticks and Patch_Timer_Max_Count of 30, a search with no answer fails after
	''' about 30 seconds.
	''' </summary>
	Private WithEvents Patch_Find_Timer As New Timers.Timer(1000)
	''' <summary>
	''' Never reset, so an instance reports at most one result; a new search needs a new instance.
	''' </summary>
	Private Patch_Check_Completed As Boolean = False
	Private Patch_Timer_Count As Integer = 0
	Private Patch_Timer_Max_Count As Integer = 30
	Private Patch_Lock As New Object

	Private WithEvents Patch_BS_Client As New pritaNex.FileClient
	Private AsyncState As Object

	Public Vers_Info As FileVersionInfo
	Private Request As System.Net.HttpWebRequest
	Private Response As System.Net.HttpWebResponse
	Private DataStream As System.IO.Stream
	Private Reader As System.IO.StreamReader


	''' <summary>
	''' Nothing fields become empty strings so the join always yields eight parts, and a missing or
	''' blank Version becomes the running application's version; In_Struc is a ByVal structure, so
	''' the caller's copy is unchanged.
	''' </summary>
	Public Function Return_Stats_Msg(ByVal In_Struc As Xmit_Stats_Data_Struc) As String

		'Lets Protect Ourselfs from Null Strings
		If In_Struc.Parameters Is Nothing Then In_Struc.Parameters = ""
		If In_Struc.Return_Msg Is Nothing Then In_Struc.Return_Msg = ""
		If In_Struc.Task Is Nothing Then In_Struc.Task = ""
		If In_Struc.Version Is Nothing Then
			In_Struc.Version = My.Application.Info.Version.ToString
		ElseIf In_Struc.Version.Trim.Length = 0 Then
			In_Struc.Version = My.Application.Info.Version.ToString
		End If
		If In_Struc.Pharm_Name Is Nothing Then In_Struc.Pharm_Name = ""
		If In_Struc.Pharm_Phone Is Nothing Then In_Struc.Pharm_Phone = ""

		Dim xml_msg As String = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "utf-8" & Chr(34) & "?>" & vbCrLf
		xml_msg &= "<soapenv:Envelope xmlns:soapenv=" & Chr(34) & "http://schemas.xmlsoap.org/soap/envelope/" & Chr(34) & ">" & vbCrLf
		xml_msg &= "<soapenv:Header/>" & vbCrLf
		xml_msg &= "<soapenv:Body>" & vbCrLf
		xml_msg &= "<Zentaza_Message" & vbCrLf
		xml_msg &= "xmlns=" & Chr(34) & "Zentaza_Server" & Chr(34) & ">" & vbCrLf
		xml_msg &= "<Msg>"
		' Example: Task "PATCH", empty Parameters, both flags True, version v and empty rest gives
		' "PATCH####True##True##v######".
		xml_msg &= In_Struc.Task & "##" &
								   In_Struc.Parameters & "##" &
								  In_Struc.Processed_Ok.ToString & "##" &
								   In_Struc.Status_Active.ToString & "##" &
								   In_Struc.Version & "##" &
								   In_Struc.Return_Msg & "##" &
								   In_Struc.Pharm_Name & "##" &
								   In_Struc.Pharm_Phone
		xml_msg &= "</Msg>" & vbCrLf
		xml_msg &= "</Zentaza_Message>" & vbCrLf
		xml_msg &= "</soapenv:Body>" & vbCrLf
		xml_msg &= "</soapenv:Envelope>"

		Return xml_msg

	End Function

	''' <summary>
	''' Takes the text between the opening result tag (23 characters long) and the next "&lt;/",
	''' then splits it on "##". Anything other than exactly eight parts becomes "Invalid Reply" with
	''' Processed_Ok False, so callers take the failure path.
	''' </summary>
	Public Function Return_Stats_Response(ByVal return_msg As String) As Xmit_Stats_Data_Struc
		Dim output_list As New List(Of String)
		Dim return_struc As Xmit_Stats_Data_Struc
		Dim output_array_list As New List(Of String)
		Dim look_for As Integer = return_msg.IndexOf("<Zentaza_MessageResult>")
		' When the tag is absent IndexOf gives -1 and the whole message is split as it stands.
		If look_for > 0 Then
			return_msg = return_msg.Substring(look_for + 23, return_msg.Length - look_for - 23)
			look_for = return_msg.IndexOf("</")
			return_msg = return_msg.Substring(0, look_for)
		End If

		Dim output_array() As String = Split(return_msg, "##")

		output_array_list.AddRange(output_array)

		If output_array_list.Count = 8 Then
			return_struc.Task = output_array_list.Item(0)
			return_struc.Parameters = output_array_list.Item(1)
			' Flags are read case-insensitively, so "true" and "True" both count.
			return_struc.Processed_Ok = (output_array_list.Item(2).ToUpper = "TRUE")
			return_struc.Status_Active = (output_array_list.Item(3).ToUpper = "TRUE")
			return_struc.Version = output_array_list.Item(4)
			return_struc.Return_Msg = output_array_list.Item(5)
			return_struc.Pharm_Name = output_array_list.Item(6)
			return_struc.Pharm_Phone = output_array_list.Item(7)
		Else
			return_struc.Return_Msg = "Invalid Reply"
			return_struc.Processed_Ok = False
			return_struc.Version = ""
			return_struc.Task = ""
			return_struc.Parameters = ""
			return_struc.Status_Active = True
			return_struc.Version = ""
			return_struc.Pharm_Name = ""
			return_struc.Pharm_Phone = ""

		End If

		Return return_struc
	End Function

	''' <summary>
	''' Used by the socket path; the received bytes are decoded as ASCII before the same parsing.
	''' </summary>
	Public Function Return_Stats_Response(ByVal return_msg() As Byte) As Xmit_Stats_Data_Struc

		Dim return_string As String = System.Text.Encoding.ASCII.GetString(return_msg)
		Return Return_Stats_Response(return_string)

	End Function


	''' <summary>
	''' Opens, appends one line to PATCH.LOG under DataDir, and closes the file on every call.
	''' </summary>
	Public Sub Debug(ByVal Msg)
		Dim writer As System.IO.StreamWriter
		writer = New System.IO.StreamWriter(DataDir & "\PATCH.LOG", True)
		writer.WriteLine(Msg)
		writer.Close()
		writer.Dispose()
	End Sub

	''' <summary>
	''' Parameters holds "|"-separated entries of five ";" fields: name, extension, patch version,
	''' download size and an application version. Entries with another field count, or whose path
	''' resolves outside ProgramDir, are skipped. Fields 2 and 3 go through CInt, so non-numeric
	''' text throws here.
	''' </summary>
	Public Sub Patch_Find_Good(ByVal Return_Struc As Xmit_Stats_Data_Struc)
		Dim Patch_Array() As String
		Dim look_for As Integer

		Patch_Find_Timer.Stop()

		'Ok Lets search for patches next

		'Lets See if any Patch Returned

		If Return_Struc.Parameters.Trim.Length > 0 Then

			Patch_Array = Split(Return_Struc.Parameters, "|")

			look_for = Patch_Array.Length

			Debug(look_for.ToString & " Patches returned")

			For i As Integer = 0 To Patch_Array.Length - 1

				Dim Record_Item As String() = Split(Patch_Array(i), ";")
				If Record_Item.Length = 5 AndAlso Is_Inside_Program_Dir(Record_Item(0), Record_Item(1)) Then

					'Now Record_Item(0) is The Name.............Record_Item(1) is The Extension

					If My.Computer.FileSystem.FileExists(ProgramDir & "\" & Record_Item(0) & "." & Record_Item(1)) Then

						Vers_Info = FileVersionInfo.GetVersionInfo(ProgramDir & "\" & Record_Item(0) & "." & Record_Item(1))

						' Example: installed file major part 3 and field 2 "4", with field 4 equal
						' to the running version, is queued; field 2 "3" is ignored. A missing
						' file is queued without checking field 4.
						If Not Vers_Info.FileMajorPart.ToString = Record_Item(2) And Record_Item(4) = My.Application.Info.Version.ToString Then
							'Patch appears to be newer or to be diffrent

							Debug("Patch to Apply : " & Record_Item(0) & "." & Record_Item(1) & "  Patch Version:" & Record_Item(2))
							Module1.Patch1.Component = Record_Item(0)
							Module1.Patch1.Extension = Record_Item(1)
							Module1.Patch1.Patch_Version = CInt(Record_Item(2))
							Module1.Patch1.Downloaded = False
							Module1.Patch1.Download_Size = CInt(Record_Item(3))
							Module1.Patch_List.Add(Module1.Patch1)

						Else
							Debug("Patch Ignored : " & Record_Item(0) & "." & Record_Item(1) & "  Patch Version:" & Record_Item(2))

						End If


					Else
						'Must be a new file
						Debug("New File To Appply " & Record_Item(0) & "." & Record_Item(1))
						Module1.Patch1.Component = Record_Item(0)
						Module1.Patch1.Extension = Record_Item(1)
						Module1.Patch1.Patch_Version = CInt(Record_Item(2))
						Module1.Patch1.Downloaded = False
						Module1.Patch1.Download_Size = CInt(Record_Item(3))
						Module1.Patch_List.Add(Module1.Patch1)

					End If

				End If
			Next
		End If

		' Entries are appended before this check; only the first completing path raises an event
		' and disposes.
		If Not Try_Complete() Then Return
		RaiseEvent Find_Good()
		Dispose()
	End Sub

	''' <summary>
	''' GetFullPath collapses ".." segments before the prefix test, and the trailing "\" on the base
	''' keeps a sibling folder that merely starts with the same name from matching. Any exception
	''' from malformed names returns False, so the entry is skipped.
	''' </summary>
	Private Function Is_Inside_Program_Dir(ByVal Component As String, ByVal Extension As String) As Boolean
		Try
			Dim base_dir As String = System.IO.Path.GetFullPath(ProgramDir & "\")
			Dim target As String = System.IO.Path.GetFullPath(ProgramDir & "\" & Component & "." & Extension)
			Return target.StartsWith(base_dir, StringComparison.OrdinalIgnoreCase)
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Sub Patch_Find_Fail(ByVal Return_Struc As Xmit_Stats_Data_Struc)

		If Not Try_Complete() Then Return
		Patch_Find_Timer.Stop()
		RaiseEvent Find_Fail(Return_Struc.Return_Msg)
		Dispose()

	End Sub

	''' <summary>
	''' Atomic test-and-set: the first caller gets True, every later caller False. Needed because
	''' the timer, the web callback and the socket events can finish on different threads.
	''' </summary>
	Private Function Try_Complete() As Boolean
		SyncLock Patch_Lock
			If Patch_Check_Completed Then Return False
			Patch_Check_Completed = True
			Return True
		End SyncLock
	End Function

	Public Event Find_Progress()
	Public Event Find_Fail(ByVal Msg As String)
	Public Event Find_Good()

	''' <summary>
	''' Timers.Timer raises Elapsed on a thread-pool thread, so Find_Progress handlers run off the
	''' UI thread.
	''' </summary>
	Private Sub Patch_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Patch_Find_Timer.Elapsed
		RaiseEvent Find_Progress()

		If Patch_Check_Completed = False Then
			Patch_Timer_Count += 1
			If Patch_Timer_Count >= Patch_Timer_Max_Count Then
				Patch_Find_Timer.Stop()
				Xmit_Stats.Return_Msg = "Could Not connect to Server"
				Debug("Could Not connect to Zentaza Server ")
				Patch_Find_Fail(Xmit_Stats)
			End If
		End If

	End Sub

	''' <summary>
	''' Callback from BeginGetResponse: reads the whole body as text, closes the streams, parses it,
	''' and lets the server's Processed_Ok choose success or failure. Any exception, including an
	''' HTTP error status thrown by EndGetResponse, fails the search with its message.
	''' </summary>
	Public Sub VersionCompleted(ByVal Result As IAsyncResult)

		Patch_Find_Timer.Stop()

		'Stop the Timer  we are here because we got an answer from Web Server

		Try
			' End the request and store the response
			Response = CType(Request.EndGetResponse(Result), System.Net.HttpWebResponse)
			DataStream = Response.GetResponseStream()

			' Read the data
			Reader = New System.IO.StreamReader(DataStream)
			Dim Ret_String As String = Reader.ReadToEnd()

			' Shut the streams down
			DataStream.Close()
			Reader.Close()
			Response.Close()
			Request.Abort()

			Xmit_Stats = Return_Stats_Response(Ret_String)

			If Xmit_Stats.Processed_Ok Then
				Patch_Find_Good(Xmit_Stats)
			Else
				Patch_Find_Fail(Xmit_Stats)

			End If


		Catch ex As Exception
			If Reader IsNot Nothing Then Reader.Close()
			If DataStream IsNot Nothing Then DataStream.Close()
			If Response IsNot Nothing Then Response.Close()
			Xmit_Stats.Return_Msg = "Error Reading Web Service Response :  " & ex.Message
			Xmit_Stats.Processed_Ok = False
			Patch_Find_Fail(Xmit_Stats)
		End Try

	End Sub

	''' <summary>
	''' ContentLength is set to the UTF-8 byte count before the body is written. "WP" picks the
	''' first endpoint and every other web method the second. Timeout bounds the synchronous
	''' GetRequestStream call; the asynchronous response wait is bounded by the 30-tick timer.
	''' </summary>
	Public Sub Do_Work_Web() Handles Thread_Web.DoWork
		Dim Data_String As String 'This is the xml

		Data_String = Return_Stats_Msg(Xmit_Stats)

		' Convert xml String  to byte array
		Try

			Dim test As Byte() = System.Text.Encoding.UTF8.GetBytes(Data_String)
			' contact the server
			If Comm_Method = "WP" Then
				Request = CType(Net.WebRequest.Create("https://patch-web-a.example/Patch_WS/Service1.asmx"), Net.HttpWebRequest)
			Else
				Request = CType(Net.WebRequest.Create("https://patch-web-b.example/Patch_WS/Service1.asmx"), Net.HttpWebRequest)
			End If

			Request.ContentType = "text/xml; charset=utf-8"
			Request.ContentLength = test.Length
			Request.Method = "POST"
			Request.Timeout = 60000
			Request.KeepAlive = False
			DataStream = Request.GetRequestStream()
			DataStream.Write(test, 0, test.Length)
			DataStream.Close()

			' Create and start the asynchronous call
			Request.BeginGetResponse(New AsyncCallback(AddressOf VersionCompleted), AsyncState)
		Catch ex As Exception
			Xmit_Stats.Return_Msg = "Error Calling Web Service :  " & ex.Message
			Patch_Find_Fail(Xmit_Stats)
			If DataStream IsNot Nothing Then DataStream.Close()
			If Reader IsNot Nothing Then Reader.Close()
			If Response IsNot Nothing Then Response.Close()
			If Request IsNot Nothing Then Request.Abort()

		End Try

	End Sub

	''' <summary>
	''' The session is opened through BigSpeed; the client's events then drive the exchange:
	''' OnSessionOpen sends, OnBinaryMessage receives, OnSessionRejected fails. An exception while
	''' opening is treated as a rejection.
	''' </summary>
	Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
		Try
			BigSpeed.open_stats_Session(Patch_BS_Client)
		Catch ex As Exception
			Stats_Session_Rejected()
		End Try

	End Sub

	Private Sub Stats_Session_Rejected() Handles Patch_BS_Client.OnSessionRejected
		Patch_BS_Client.CloseSession()
		Xmit_Stats.Return_Msg = "Socket Session Rejected"
		Xmit_Stats.Processed_Ok = False

		Patch_Find_Fail(Xmit_Stats)

	End Sub

	''' <summary>
	''' Replies arriving in any SessionState other than 2 are ignored, leaving the timer to end the
	''' search.
	''' </summary>
	Private Sub Receive_Stats_Response(ByRef return_msg() As Byte) Handles Patch_BS_Client.OnBinaryMessage
		If Patch_BS_Client.SessionState = 2 Then
			Patch_BS_Client.CloseSession()
			Xmit_Stats = Return_Stats_Response(return_msg)
			If Xmit_Stats.Processed_Ok Then
				Patch_Find_Good(Xmit_Stats)
			Else
				Patch_Find_Fail(Xmit_Stats)
			End If
		End If

	End Sub

	''' <summary>
	''' Sends the same SOAP text as the web path, encoded as ASCII; a failed send closes the session
	''' and fails the search.
	''' </summary>
	Private Sub Send_it_Stats() Handles Patch_BS_Client.OnSessionOpen

		Dim Send_Stats_Struc As Xmit_Stats_Data_Struc
		Dim Data_Sent() As Byte

		Data_Sent = System.Text.Encoding.ASCII.GetBytes(Return_Stats_Msg(Xmit_Stats))
		If Not Patch_BS_Client.SendBinaryMessage(Data_Sent) Then
			Send_Stats_Struc.Return_Msg = "Error sending Data to Server"
			Patch_BS_Client.CloseSession()
			Xmit_Stats.Return_Msg = Send_Stats_Struc.Return_Msg
			Xmit_Stats.Processed_Ok = False
			Patch_Find_Fail(Xmit_Stats)
		End If
	End Sub

	''' <summary>
	''' Entry point. The timer starts before dispatch so the timeout also covers connecting.
	''' Parameters is "EMAR" only when Run_In_LTC_Mode is set. "WP", "WG", "W" or blank use the web
	''' worker, "S" uses the socket worker, and any other value fails at once.
	''' </summary>
	Public Sub Find_Patches()

		Debug("")
		Debug("")
		Debug("Patching Started : " & Format(Now, "yyyy-MM-dd HH:mm:ss"))

		Patch_Find_Timer.Start()
		Xmit_Stats.Parameters = ""

		If Run_In_LTC_Mode Then
			Xmit_Stats.Parameters = "EMAR"
		End If
		Xmit_Stats.Processed_Ok = True
		Xmit_Stats.Return_Msg = ""
		Xmit_Stats.Status_Active = True
		Xmit_Stats.Task = "PATCH"
		Xmit_Stats.Version = My.Application.Info.Version.ToString

		Xmit_Stats.Pharm_Name = ""
		Xmit_Stats.Pharm_Phone = ""

		If Comm_Method = "WP" Or Comm_Method = "WG" Or Comm_Method = "W" Or Comm_Method.Trim.Length = 0 Then

			Thread_Web.RunWorkerAsync()

		ElseIf Comm_Method = "S" Then
			Thread_Socket.RunWorkerAsync()

		Else
			Xmit_Stats.Return_Msg = "No Valid Communication Method to look for Patches"
			Debug("No Valid Communication Method to look for Patches")
			Xmit_Stats.Processed_Ok = False
			Patch_Find_Fail(Xmit_Stats)
		End If

	End Sub
	''' <summary>
	''' Components are disposed only on the first call and only when disposing is True; disposed is
	''' set either way.
	''' </summary>
	Protected Sub Cleanup(ByVal disposing As Boolean)
		If Not disposed Then
			If disposing Then
				Thread_Web.Dispose()
				Thread_Socket.Dispose()
				Patch_Find_Timer.Dispose()

			End If
		End If
		disposed = True
	End Sub

	''' <summary>
	''' Called by the completion paths after raising their event, so handlers run before the workers
	''' and timer are disposed.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		Cleanup(True)
		GC.SuppressFinalize(Me)

	End Sub

End Class
