' Builds and parses the "##"-delimited messages exchanged for key requests and stats requests,
' both as bare strings and wrapped in a SOAP envelope for HTTP. The plain builders pick a field
' order and count from the dotted version string, and the plain parsers pick a field mapping from
' how many "##" pieces arrive, so a layout change must be made on both sides together. The HTTP
' builders send the full layout regardless of version, escape markup in the body, then escape "&"
' over the whole envelope; the HTTP parsers undo that before splitting. One more helper splits a
' four-group intake code into one schedule string per position.
Imports System.Text
Partial Public Class Non_SQL
    Implements IDisposable
    Public Const Status_Active As String = "ACTIVE"

#Region " Xmit Parameter Processing "
    ''' <summary>
    ''' Serializes a key record into "##"-separated text whose layout depends on the dotted Version.
    ''' The full 12-field layout is the fallthrough, and older versions get 10 or 11 fields in
    ''' different orders, which Return_Key_Response(Byte()) tells apart by piece count and content.
    ''' </summary>
    Public Function Return_Key_Response(ByVal xmit_key As Xmit_Key_Data_Struc) As String
        Dim l_Ret_Buff As String
        Dim Version() As String
        ' Valid_Call goes out as True in every case; a False input is overwritten before
        ' serializing.
        If Not xmit_key.Valid_Call Then
            xmit_key.Valid_Call = True
        End If
        ' Each Nothing field becomes empty text, so concatenation emits an empty field rather than
        ' shifting positions. Key_Status is a Char, which equals Nothing when it is Chr(0), and it
        ' becomes a space.
        If xmit_key.Return_Msg = Nothing Then xmit_key.Return_Msg = ""
        If xmit_key.CPU_Id = Nothing Then xmit_key.CPU_Id = ""
        If xmit_key.In_Key = Nothing Then xmit_key.In_Key = ""
        If xmit_key.Key_Status = Nothing Then xmit_key.Key_Status = " "c
        If xmit_key.Parameters = Nothing Then xmit_key.Parameters = ""
        If xmit_key.Pharm_ID = Nothing Then xmit_key.Pharm_ID = ""
        If xmit_key.Pharm_Name = Nothing Then xmit_key.Pharm_Name = ""
        If xmit_key.Pharm_Phone = Nothing Then xmit_key.Pharm_Phone = ""
        If xmit_key.Return_Key = Nothing Then xmit_key.Return_Key = ""
        If xmit_key.Return_Msg = Nothing Then xmit_key.Return_Msg = ""
        If xmit_key.Version = Nothing Then xmit_key.Version = ""
        ' Full 12-field layout with Pharm_ID fourth, returned only when no version branch below
        ' returns first.
        l_Ret_Buff = xmit_key.Task & "##" & xmit_key.Pharm_Name & "##" & xmit_key.CPU_Id & "##" & xmit_key.Pharm_ID & "##" & xmit_key.In_Key & _
                     "##" & xmit_key.Parameters & "##" & xmit_key.Valid_Call.ToString & "##" & xmit_key.Key_Status & "##" & xmit_key.Return_Key & "##" & _
                           xmit_key.Return_Msg & "##" & xmit_key.Version & "##" & xmit_key.Pharm_Phone
        ' Split of an empty Version yields one element, so a missing version takes the first
        ' legacy branch.
        Version = Split(xmit_key.Version, ".")
        ' Fewer than four dotted parts: 10-field layout with Pharm_ID second and no Version or
        ' Pharm_Phone.
        If Version.Length < 4 Then
            l_Ret_Buff = xmit_key.Task & "##" & xmit_key.Pharm_ID & "##" & xmit_key.Pharm_Name & "##" & xmit_key.CPU_Id & "##" & xmit_key.In_Key & _
                     "##" & xmit_key.Parameters & "##" & xmit_key.Valid_Call.ToString & "##" & xmit_key.Key_Status & "##" & xmit_key.Return_Key & "##" & xmit_key.Return_Msg
            Return l_Ret_Buff

        ElseIf Version(0) = "4" Or Version(1) <= "2" Then
            l_Ret_Buff = xmit_key.Task & "##" & xmit_key.Pharm_ID & "##" & xmit_key.Pharm_Name & "##" & xmit_key.CPU_Id & "##" & xmit_key.In_Key & _
                         "##" & xmit_key.Parameters & "##" & xmit_key.Valid_Call.ToString & "##" & xmit_key.Key_Status & "##" & xmit_key.Return_Key & "##" & xmit_key.Return_Msg
            Return l_Ret_Buff

        End If

        ' Minor parts "3" through "6" send a single space where Pharm_ID would be, leaving 10
        ' fields; the parser then fills Pharm_ID from CPU_Id because the space trims to empty.
        If Version(1) >= "3" And Version(1) <= "6" Then
            l_Ret_Buff = xmit_key.Task & "## " & "##" & xmit_key.Pharm_Name & "##" & xmit_key.CPU_Id & "##" & xmit_key.In_Key & _
                         "##" & xmit_key.Parameters & "##" & xmit_key.Valid_Call.ToString & "##" & xmit_key.Key_Status & "##" & xmit_key.Return_Key & "##" & xmit_key.Return_Msg
            Return l_Ret_Buff

        ElseIf Version(1) >= "7" And Version(1) < "8" Then
            l_Ret_Buff = xmit_key.Task & "##" & xmit_key.Pharm_Name & "##" & xmit_key.CPU_Id & "##" & xmit_key.Pharm_ID & "##" & xmit_key.In_Key & _
                           "##" & xmit_key.Parameters & "##" & xmit_key.Valid_Call.ToString & "##" & xmit_key.Key_Status & "##" & xmit_key.Return_Key & "##" & _
                           xmit_key.Return_Msg & "##" & xmit_key.Version
            Return l_Ret_Buff

        Else
            Return l_Ret_Buff

        End If

    End Function
#End Region
#Region " HTTP - Xmit Response "
	''' <summary>
	''' Wraps a key record in a SOAP envelope for HTTP. Unlike Return_Key_Response it ignores
	''' Version and sends the 12-field layout that Return_HTTP_Key_Response maps.
	''' </summary>
	Public Function Return_HTTP_Key_Msg(ByVal xmit_key As Xmit_Key_Data_Struc) As String
		Dim l_Ret_Buff As String = ""
		Dim l_msg_body As String = ""
		If Not xmit_key.Valid_Call Then
			xmit_key.Valid_Call = True
		End If
		If xmit_key.Return_Msg = Nothing Then xmit_key.Return_Msg = ""
		If xmit_key.CPU_Id = Nothing Then xmit_key.CPU_Id = ""
		If xmit_key.In_Key = Nothing Then xmit_key.In_Key = ""
		If xmit_key.Key_Status = Nothing Then xmit_key.Key_Status = " "c
		If xmit_key.Parameters = Nothing Then xmit_key.Parameters = ""
		If xmit_key.Pharm_ID = Nothing Then xmit_key.Pharm_ID = ""
		If xmit_key.Pharm_Name = Nothing Then xmit_key.Pharm_Name = ""
		If xmit_key.Pharm_Phone = Nothing Then xmit_key.Pharm_Phone = ""
		If xmit_key.Return_Key = Nothing Then xmit_key.Return_Key = ""
		If xmit_key.Return_Msg = Nothing Then xmit_key.Return_Msg = ""
		If xmit_key.Version = Nothing Then xmit_key.Version = ""
		l_Ret_Buff = ""
		l_Ret_Buff &= "<?xml version=""1.0"" encoding=""utf-8""?>" & ControlChars.CrLf
		l_Ret_Buff &= "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"">" & ControlChars.CrLf
		l_Ret_Buff &= "<soapenv:Header/>" & ControlChars.CrLf
		l_Ret_Buff &= "<soapenv:Body>" & ControlChars.CrLf
		l_Ret_Buff &= "<Key_Message" & ControlChars.CrLf
		l_Ret_Buff &= "xmlns=""Zentaza_Server"">" & ControlChars.CrLf
		l_Ret_Buff &= "<Msg>"

		l_msg_body = xmit_key.Task & "##" & xmit_key.Pharm_Name & "##" & xmit_key.CPU_Id & "##" & xmit_key.Pharm_ID & "##" & xmit_key.In_Key & _
					 "##" & xmit_key.Parameters & "##" & xmit_key.Valid_Call.ToString & "##" & xmit_key.Key_Status & "##" & xmit_key.Return_Key & "##" & _
						   xmit_key.Return_Msg & "##" & xmit_key.Version & "##" & xmit_key.Pharm_Phone
		' Only the body has "<" and ">" escaped; the envelope markup is literal, and the final "&"
		' pass covers both.
		l_Ret_Buff &= l_msg_body.Replace("<", "&lt;").Replace(">", "&gt;")

		l_Ret_Buff &= "</Msg>" & ControlChars.CrLf
		l_Ret_Buff &= "</Key_Message>" & ControlChars.CrLf
		l_Ret_Buff &= "</soapenv:Body>" & ControlChars.CrLf
		l_Ret_Buff &= "</soapenv:Envelope>"
		' "&" is replaced over the whole envelope after "<" and ">" were escaped, so a "<" in a
		' field travels as "&amp;lt;". The response parsers undo "&amp;" first and then
		' "&lt;"/"&gt;", which restores it. Changing either order breaks the round trip.
		Return l_Ret_Buff.Replace("&", "&amp;")

	End Function
	''' <summary>
	''' Builds the stats envelope with the 8-field layout, appending DEA after a "|" on the last
	''' field when it is non-blank, which both stats parsers split back out.
	''' </summary>
	Public Function Return_HTTP_Stats_Msg(ByVal In_Struc As Xmit_Stats_Data_Struc) As String
		Dim l_Ret_Buff As String
		Dim l_msg_body As String
		If In_Struc.Parameters Is Nothing Then
			In_Struc.Parameters = ""
		End If
		If In_Struc.Return_Msg Is Nothing Then
			In_Struc.Return_Msg = ""
		End If
		If In_Struc.Task Is Nothing Then
			In_Struc.Task = ""
		End If
		' A missing or blank Version is replaced by this application's own four-part version.
		If In_Struc.Version Is Nothing Then
			In_Struc.Version = My.Application.Info.Version.ToString()
		Else
			If In_Struc.Version.Trim.Length = 0 Then
				In_Struc.Version = My.Application.Info.Version.ToString()
			End If
		End If
		If In_Struc.Pharm_Name Is Nothing Then
			In_Struc.Pharm_Name = ""
		End If
		If In_Struc.Pharm_Phone Is Nothing Then
			In_Struc.Pharm_Phone = ""
		End If
		If In_Struc.DEA Is Nothing Then
			In_Struc.DEA = ""
		End If


		l_Ret_Buff = ""
		l_Ret_Buff &= "<?xml version=""1.0"" encoding=""utf-8""?>" & ControlChars.CrLf
		l_Ret_Buff &= "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"">" & ControlChars.CrLf
		l_Ret_Buff &= "<soapenv:Header/>" & ControlChars.CrLf
		l_Ret_Buff &= "<soapenv:Body>" & ControlChars.CrLf
		l_Ret_Buff &= "<Zentaza_Message" & ControlChars.CrLf
		l_Ret_Buff &= "xmlns=""Zentaza_Server"">" & ControlChars.CrLf
		l_Ret_Buff &= "<Msg>"

		' "##" inside Parameters, Return_Msg, Pharm_Name and Pharm_Phone becomes "@PND@PND" so the
		' receiver's split on "##" still yields exactly 8 pieces; Task and Version are sent as
		' they are.
		l_msg_body = In_Struc.Task & "##" & In_Struc.Parameters.ToString.Replace("##", "@PND@PND") & "##" & In_Struc.Processed_Ok.ToString & "##" & _
		   In_Struc.Status_Active.ToString & "##" & In_Struc.Version & "##" & In_Struc.Return_Msg.Replace("##", "@PND@PND") & "##" & _
			In_Struc.Pharm_Name.Replace("##", "@PND@PND") & "##" & In_Struc.Pharm_Phone.Replace("##", "@PND@PND")
		' DEA joins the last field after "|", e.g. phone "P" with DEA "D" ends the body with
		' "##P|D".
		If In_Struc.DEA.Trim.Length > 0 Then
			l_msg_body &= "|" & In_Struc.DEA
		End If
		l_Ret_Buff &= l_msg_body.Replace("<", "&lt;").Replace(">", "&gt;")

		l_Ret_Buff &= "</Msg>" & ControlChars.CrLf
		l_Ret_Buff &= "</Zentaza_Message>" & ControlChars.CrLf
		l_Ret_Buff &= "</soapenv:Body>" & ControlChars.CrLf
		l_Ret_Buff &= "</soapenv:Envelope>"
		Return l_Ret_Buff.Replace("&", "&amp;")

	End Function
#End Region
#Region " Xmit Response "
    ''' <summary>
    ''' Plain-text stats builder: the full layout is 8 fields plus the optional DEA suffix, cut to 6
    ''' fields (no Pharm_Name, Pharm_Phone or DEA) for the versions matched below.
    ''' </summary>
    Public Function Return_Stats_Msg(ByVal In_Struc As Xmit_Stats_Data_Struc) As String
        Dim l_Ret_Buff As String
        Dim Version() As String
        If In_Struc.Parameters Is Nothing Then
            In_Struc.Parameters = ""
        End If
        If In_Struc.Return_Msg Is Nothing Then
            In_Struc.Return_Msg = ""
        End If
        If In_Struc.Task Is Nothing Then
            In_Struc.Task = ""
        End If
        ' Because a blank Version is replaced with the application's four-part version, the
        ' fewer-than-four-parts branch below fires only for caller-supplied short versions.
        If In_Struc.Version Is Nothing Then
            In_Struc.Version = My.Application.Info.Version.ToString()
        Else
            If In_Struc.Version.Trim.Length = 0 Then
                In_Struc.Version = My.Application.Info.Version.ToString()
            End If
        End If
        If In_Struc.Pharm_Name Is Nothing Then
            In_Struc.Pharm_Name = ""
        End If
        If In_Struc.Pharm_Phone Is Nothing Then
            In_Struc.Pharm_Phone = ""
        End If
        If In_Struc.DEA Is Nothing Then
            In_Struc.DEA = ""
        End If

        ' Unlike Return_HTTP_Stats_Msg, embedded "##" is not replaced here, so a "##" inside a
        ' field adds pieces on the receiving split; Return_Stats_Response rejoins such pieces only
        ' for SERIAL messages.
        l_Ret_Buff = In_Struc.Task & "##" & In_Struc.Parameters.ToString & "##" & In_Struc.Processed_Ok.ToString & "##" & _
           In_Struc.Status_Active.ToString & "##" & In_Struc.Version & "##" & In_Struc.Return_Msg & "##" & _
            In_Struc.Pharm_Name & "##" & In_Struc.Pharm_Phone
        If In_Struc.DEA.Trim.Length > 0 Then
            l_Ret_Buff &= "|" & In_Struc.DEA
        End If
        Version = Split(In_Struc.Version, ".")
        ' Fewer than four dotted parts: 6-field layout ending at Return_Msg.
        If Version.Length < 4 Then
            l_Ret_Buff = In_Struc.Task & "##" & In_Struc.Parameters.ToString & "##" & In_Struc.Processed_Ok.ToString & "##" & _
                         In_Struc.Status_Active.ToString & "##" & In_Struc.Version & "##" & In_Struc.Return_Msg
        ElseIf (Version(0) = "4" Or Version(1) < "7") And Version(0) <> "6" And Version(0) <> "11" Then
            l_Ret_Buff = In_Struc.Task & "##" & In_Struc.Parameters.ToString & "##" & In_Struc.Processed_Ok.ToString & "##" & _
                          In_Struc.Status_Active.ToString & "##" & In_Struc.Version & "##" & In_Struc.Return_Msg
        End If
        Return l_Ret_Buff
    End Function
    ''' <summary>
    ''' Decodes ASCII and maps fields by the count of "##" pieces, mirroring the layouts
    ''' Return_Key_Response(String) can emit: 12 is the full layout, 10 has Pharm_ID second, and 11
    ''' is told apart by content.
    ''' </summary>
    Public Function Return_Key_Response(ByVal return_msg() As Byte) As Xmit_Key_Data_Struc
        Dim pData As String
        Dim Ret_Buff() As String
        pData = Encoding.ASCII.GetString(return_msg)
        Dim Out_Struc As Xmit_Key_Data_Struc
        Ret_Buff = Split(pData, "##")
        If Ret_Buff.Length = 12 Then
            Out_Struc.Task = Ret_Buff(0)
            Out_Struc.In_Key = Ret_Buff(4)
            Out_Struc.Parameters = Ret_Buff(5)
            ' Valid_Call is True only for the text "true" in any letter case; CChar keeps just the
            ' first character of the status piece.
            Out_Struc.Valid_Call = (Ret_Buff(6).ToUpper = "TRUE")
            Out_Struc.Key_Status = CChar(Ret_Buff(7))
            Out_Struc.Pharm_Phone = ""
            Out_Struc.Pharm_Name = Ret_Buff(1)
            Out_Struc.CPU_Id = Ret_Buff(2)
            Out_Struc.Pharm_ID = Ret_Buff(3)
            Out_Struc.Return_Key = Ret_Buff(8)
            Out_Struc.Return_Msg = Ret_Buff(9)
            Out_Struc.Version = Ret_Buff(10)
            Out_Struc.Pharm_Phone = Ret_Buff(11)
        ElseIf Ret_Buff.Length = 11 Then
            Out_Struc.Task = Ret_Buff(0)
            Out_Struc.In_Key = Ret_Buff(4)
            Out_Struc.Parameters = Ret_Buff(5)
            Out_Struc.Valid_Call = (Ret_Buff(6).ToUpper = "TRUE")
            Out_Struc.Key_Status = CChar(Ret_Buff(7))
            Out_Struc.Pharm_Phone = ""
            ' A blank second piece selects a mapping that reads Pharm_ID from the last piece and
            ' assigns a fixed Version instead of reading one.
            If Ret_Buff(1).Trim.Length = 0 Then
                Out_Struc.Pharm_Name = Ret_Buff(2)
                Out_Struc.CPU_Id = Ret_Buff(3)
                Out_Struc.Pharm_ID = Ret_Buff(10)
                Out_Struc.Version = "5.5.0.1"
                Out_Struc.Return_Key = Ret_Buff(8)
                Out_Struc.Return_Msg = Ret_Buff(9)
            Else
                ' Otherwise a ninth piece of one non-blank character selects a mapping with
                ' Pharm_ID second and Return_Key and Return_Msg one place later, again with a
                ' fixed Version.
                If Ret_Buff(8).Trim.Length = 1 Then
                    Out_Struc.Pharm_Name = Ret_Buff(2)
                    Out_Struc.CPU_Id = Ret_Buff(3)
                    Out_Struc.Pharm_ID = Ret_Buff(1)
                    Out_Struc.Version = "5.2.0.1"
                    Out_Struc.Return_Key = Ret_Buff(9)
                    Out_Struc.Return_Msg = Ret_Buff(10)
                Else
                    ' Remaining 11-piece case matches the builder's minor-"7" layout, with Version
                    ' last.
                    Out_Struc.Pharm_Name = Ret_Buff(1)
                    Out_Struc.CPU_Id = Ret_Buff(2)
                    Out_Struc.Pharm_ID = Ret_Buff(3)
                    Out_Struc.Return_Key = Ret_Buff(8)
                    Out_Struc.Return_Msg = Ret_Buff(9)
                    Out_Struc.Version = Ret_Buff(10)
                End If
            End If
        ElseIf Ret_Buff.Length = 10 Then
            ' Ten pieces match the builder's legacy layouts with Pharm_ID second; Version is not
            ' set.
            Out_Struc.Task = Ret_Buff(0)
            Out_Struc.Pharm_Name = Ret_Buff(2)
            Out_Struc.Pharm_Phone = ""
            Out_Struc.CPU_Id = Ret_Buff(3)
            Out_Struc.Pharm_ID = Ret_Buff(1)
            Out_Struc.In_Key = Ret_Buff(4)
            Out_Struc.Parameters = Ret_Buff(5)
            Out_Struc.Valid_Call = (Ret_Buff(6).ToUpper = "TRUE")
            Out_Struc.Key_Status = CChar(Ret_Buff(7))
            Out_Struc.Return_Key = Ret_Buff(8)
            Out_Struc.Return_Msg = Ret_Buff(9)
        Else
            ' Any other count yields an "Invalid Reply" record with Key_Status "I" and each text
            ' field empty.
            Out_Struc.Return_Msg = "Invalid Reply"
            Out_Struc.Valid_Call = False
            Out_Struc.Key_Status = "I"c
            Out_Struc.Task = ""
            Out_Struc.Pharm_Name = ""
            Out_Struc.Pharm_Phone = ""
            Out_Struc.CPU_Id = ""
            Out_Struc.Pharm_ID = ""
            Out_Struc.In_Key = ""
            Out_Struc.Parameters = ""
            Out_Struc.Return_Key = ""
            Out_Struc.Version = ""
        End If
        ' A blank Pharm_ID falls back to CPU_Id, which also covers the single-space Pharm_ID sent
        ' for minor versions "3" to "6".
        If Out_Struc.CPU_Id.Trim.Length > 0 And Out_Struc.Pharm_ID.Trim.Length = 0 Then
            Out_Struc.Pharm_ID = Out_Struc.CPU_Id
        End If
        Return Out_Struc
    End Function
    ''' <summary>
    ''' Decodes ASCII and hands off to the plain Return_Stats_Response(String), not the HTTP parser.
    ''' </summary>
    Public Function Return_Stats_Response(ByVal return_msg() As Byte) As Xmit_Stats_Data_Struc
        Dim pData As String = Encoding.ASCII.GetString(return_msg)
        Return Return_Stats_Response(pData)
    End Function
#End Region
    ''' <summary>
    ''' Given text containing "##" that splits on ";" into exactly four groups, returns one string
    ''' per position, joining that position's item from each group with ";": "A##B;C##D;E##F;G##H"
    ''' gives "A;C;E;G" and "B;D;F;H". Any other input comes back as a one-item list holding the
    ''' input.
    ''' </summary>
    Public Function Deplier_Intake_Code(ByVal Int_Code As String) As List(Of String)
        Dim Ret_Val As New List(Of String)
        Dim xSchd As String = ""
        If Int_Code.Contains("##") Then
            Dim Sched_Codes() As String
            Dim Ret_Codes As Integer
            Dim Ret_Code() As String
            Sched_Codes = Split(Int_Code, ";")
            If Sched_Codes.Length = 4 Then
                ' The number of positions is taken from the first group alone.
                Ret_Codes = Split(Sched_Codes(0), "##").Length - 1
                For xret As Integer = 0 To Ret_Codes
                    xSchd = ""
                    For xOut As Integer = 0 To 3
                        Ret_Code = Split(Sched_Codes(xOut), "##")
                        xSchd &= Ret_Code(xret) & ";"
                        ' Once the text built so far contains Type_PRN, later groups are skipped
                        ' for this position, so that string has fewer than four parts.
                        If xSchd.Contains(Type_PRN) Then
                            Exit For
                        End If
                    Next
                    ' The separator after the last part is trimmed.
                    Ret_Val.Add(xSchd.TrimEnd(";"c))
                Next
            Else
                Ret_Val.Add(Int_Code)
            End If
        Else
            Ret_Val.Add(Int_Code)
        End If
        Return Ret_Val
    End Function
#Region "HTTP - Response"
	''' <summary>
	''' Parses an HTTP stats envelope: "&amp;amp;" is undone first, matching the builders' escape
	''' order, then the message text is split on "##" and must give exactly 8 pieces.
	''' </summary>
	Public Function Return_HTTP_Stats_Response(ByVal return_msg As String) As Xmit_Stats_Data_Struc
		Dim Out_Struc As New List(Of String)
		Dim Attach_Flds As New List(Of String)
		Dim Ret_Buff() As String
		Dim l_Ret_Val As Integer
		return_msg = return_msg.Replace("&amp;", "&").Replace("&gt;", ">").Replace("&lt;", "<")
		' 23 is the length of "<Zentaza_MessageResult>", and the message runs to the next "</". If
		' the tag is absent or at position 0, the whole string is parsed as it is.
		l_Ret_Val = return_msg.IndexOf("<Zentaza_MessageResult>")
		If l_Ret_Val > 0 Then
			return_msg = return_msg.Substring(l_Ret_Val + 23, return_msg.Length - l_Ret_Val - 23)
			l_Ret_Val = return_msg.IndexOf("</")
			return_msg = return_msg.Substring(0, l_Ret_Val)
		End If

		Ret_Buff = Split(return_msg, "##")
		Out_Struc.AddRange(Ret_Buff)
		Dim l_Params() As String

		If Out_Struc.Count = 8 Then
			Return_HTTP_Stats_Response.Task = Out_Struc.Item(0)
			Return_HTTP_Stats_Response.Parameters = Out_Struc.Item(1)
			Return_HTTP_Stats_Response.Processed_Ok = (Out_Struc.Item(2).ToUpper = "TRUE")
			Return_HTTP_Stats_Response.Status_Active = (Out_Struc.Item(3).ToUpper = "TRUE")
			Return_HTTP_Stats_Response.Version = Out_Struc.Item(4)
			Return_HTTP_Stats_Response.Return_Msg = Out_Struc.Item(5)
			Return_HTTP_Stats_Response.Pharm_Name = Out_Struc.Item(6)
			' A "|" in the last piece separates Pharm_Phone from DEA, as Return_HTTP_Stats_Msg
			' appends it; text after a second "|" is ignored.
			If Out_Struc.Item(7).Contains("|") Then
				l_Params = Split(Out_Struc.Item(7), "|")
				Return_HTTP_Stats_Response.Pharm_Phone = l_Params(0)
				Return_HTTP_Stats_Response.DEA = l_Params(1)
			Else
				Return_HTTP_Stats_Response.Pharm_Phone = Out_Struc.Item(7)
				Return_HTTP_Stats_Response.DEA = ""
			End If
		Else
			' Wrong count: "Invalid Reply" with Processed_Ok False, while Status_Active is set
			' True.
			Return_HTTP_Stats_Response.Return_Msg = "Invalid Reply"
			Return_HTTP_Stats_Response.Processed_Ok = False
			Return_HTTP_Stats_Response.Version = ""
			Return_HTTP_Stats_Response.Task = ""
			Return_HTTP_Stats_Response.Parameters = ""
			Return_HTTP_Stats_Response.Status_Active = True
			Return_HTTP_Stats_Response.Version = ""
			Return_HTTP_Stats_Response.Pharm_Name = ""
			Return_HTTP_Stats_Response.Pharm_Phone = ""
			Return_HTTP_Stats_Response.DEA = ""
		End If
	End Function
	''' <summary>
	''' Splits on "##" and chooses a mapping by piece count and task name; SERIAL messages first
	''' have their pieces regrouped, because their fields can hold "#" runs that the split breaks
	''' apart.
	''' </summary>
	Public Function Return_Stats_Response(ByVal return_msg As String) As Xmit_Stats_Data_Struc
		Dim Out_Struc As New List(Of String)
		Dim Attach_Flds As New List(Of String)
		Dim Ret_Buff() As String
		Dim Params() As String
		Ret_Buff = Split(return_msg, "##")
		If Ret_Buff.Length >= 5 Then
			If Ret_Buff(0) = "SERIAL" Then
				Out_Struc.Add(Ret_Buff(0))
				' ttbuff holds the field being rebuilt, starting with the piece after SERIAL.
				Dim ttbuff As String = Ret_Buff(1)
				For xret As Integer = 2 To Ret_Buff.Length - 1
					' A piece like "#True" means the previous field ended in "#": "x###True"
					' splits to "x" and "#True", restored as "x#" and "True".
					If Ret_Buff(xret).StartsWith("#False") Or Ret_Buff(xret).StartsWith("#True") Then
						Out_Struc.Add(ttbuff & "#")
						Out_Struc.Add(Ret_Buff(xret).Substring(1, Ret_Buff(xret).Length - 1))
						ttbuff = ""
					Else
						' A piece starting with "#", or an empty piece while a field is open, was
						' cut out of the open field and is rejoined with "##": "ab###cd" splits to
						' "ab" and "#cd" and becomes "ab###cd" again.
						If Ret_Buff(xret).StartsWith("#") Or (Ret_Buff(xret) = "" And ttbuff.Length > 0) Then
							ttbuff &= "##" & Ret_Buff(xret)
						Else
							' Any other piece closes the open field and is added as its own field.
							If ttbuff.Length > 0 Then
								Out_Struc.Add(ttbuff)
								Out_Struc.Add(Ret_Buff(xret))
								ttbuff = ""
							Else
								Out_Struc.Add(Ret_Buff(xret))
							End If
						End If
					End If
				Next
				Attach_Flds.AddRange(Out_Struc)
			Else
				Attach_Flds.AddRange(Ret_Buff)
			End If
		Else
			Attach_Flds.AddRange(Ret_Buff)
		End If

		' Defaults for every branch: Processed_Ok False, Status_Active True, text fields empty;
		' matching branches overwrite some of them, and only the final Else sets a Return_Msg.
		Return_Stats_Response.Processed_Ok = False
		Return_Stats_Response.Version = ""
		Return_Stats_Response.Task = ""
		Return_Stats_Response.Parameters = ""
		Return_Stats_Response.Status_Active = True
		Return_Stats_Response.Version = ""
		Return_Stats_Response.Pharm_Name = ""
		Return_Stats_Response.Pharm_Phone = ""
		Return_Stats_Response.Return_Msg = ""
		Return_Stats_Response.DEA = ""

		' Eight pieces: the full layout from the stats builders, with DEA after "|" in the last
		' piece.
		If Attach_Flds.Count = 8 Then
			Return_Stats_Response.Task = Attach_Flds.Item(0)
			Return_Stats_Response.Parameters = Attach_Flds.Item(1)
			Return_Stats_Response.Processed_Ok = (Attach_Flds.Item(2).ToUpper = "TRUE")
			Return_Stats_Response.Status_Active = (Attach_Flds.Item(3).ToUpper = "TRUE")
			Return_Stats_Response.Version = Attach_Flds.Item(4)
			Return_Stats_Response.Return_Msg = Attach_Flds.Item(5)
			Return_Stats_Response.Pharm_Name = Attach_Flds.Item(6)
			If Attach_Flds.Item(7).Contains("|") Then
				Params = Split(Attach_Flds.Item(7), "|")
				Return_Stats_Response.Pharm_Phone = Params(0)
				Return_Stats_Response.DEA = Params(1)
			Else
				Return_Stats_Response.Pharm_Phone = Attach_Flds.Item(7)
				Return_Stats_Response.DEA = ""
			End If
		ElseIf Attach_Flds.Count = 6 And Attach_Flds.Item(0) = "CATCH_ERROR" Then
			' Six pieces with CATCH_ERROR: Task gets a "1" suffix, pieces 1 to 5 are rejoined into
			' Parameters with "### ##" before the last, Pharm_Name is piece 1, and Version is
			' piece 3 minus its first character.
			Return_Stats_Response.Task = Attach_Flds.Item(0) & "1"
			Return_Stats_Response.Parameters = Attach_Flds.Item(1) & "##" & Attach_Flds.Item(2) & "##" & Attach_Flds.Item(3) & "##" & _
											   Attach_Flds.Item(4) & "### ##" & Attach_Flds.Item(5)
			Return_Stats_Response.Processed_Ok = True
			Return_Stats_Response.Version = Attach_Flds.Item(3).Substring(1, Attach_Flds.Item(3).Length - 1)
			Return_Stats_Response.Pharm_Name = Attach_Flds.Item(1)
		ElseIf Attach_Flds.Count = 6 And (Attach_Flds.Item(0) = "STATS2" Or Attach_Flds.Item(0) = "STATS3") Then
			Return_Stats_Response.Task = Attach_Flds.Item(0)
			Return_Stats_Response.Parameters = Attach_Flds.Item(1)
			Return_Stats_Response.Processed_Ok = True
			Params = Split(Return_Stats_Response.Parameters, "$$")
			Return_Stats_Response.Version = Params(9)
			Return_Stats_Response.Pharm_Name = Params(1)
			Return_Stats_Response.Pharm_Phone = Params(7)
		ElseIf Attach_Flds.Count = 6 Then
			Return_Stats_Response.Task = Attach_Flds.Item(0)
			Return_Stats_Response.Parameters = Attach_Flds.Item(1)
			Return_Stats_Response.Processed_Ok = True
		ElseIf Attach_Flds.Count > 2 And Attach_Flds.Item(0) = "DRUG_DATA" Then
			Return_Stats_Response.Task = Attach_Flds.Item(0)
			Return_Stats_Response.Parameters = Attach_Flds.Item(1)
			Return_Stats_Response.Processed_Ok = True
		ElseIf Attach_Flds.Count >= 2 And Attach_Flds.Item(0).StartsWith("VERSION") Then
			Return_Stats_Response.Task = Attach_Flds.Item(0)
			Return_Stats_Response.Processed_Ok = True
		Else
			Return_Stats_Response.Return_Msg = "Invalid Reply"
		End If
	End Function
	''' <summary>
	''' Parses an HTTP key envelope: undoes entities, cuts the text between "&lt;Msg&gt;" and the
	''' next "&lt;/Msg", and maps 12 or 10 pieces like Return_Key_Response(Byte()); there is no
	''' 11-piece mapping here.
	''' </summary>
	Public Function Return_HTTP_Key_Response(ByVal RcvMsg As String) As Xmit_Key_Data_Struc
		Dim Ret_Buff() As String
		Dim Out_Struct As New Xmit_Key_Data_Struc
		Dim l_Ret_Val As Integer
		RcvMsg = RcvMsg.Replace("&amp;", "&").Replace("&gt;", ">").Replace("&lt;", "<")

		l_Ret_Val = RcvMsg.IndexOf("<Msg>")
		' IndexOf gives -1 when the tag is missing; a tag at position 0 is also treated as absent,
		' leaving the text whole. 5 is the length of "<Msg>".
		If l_Ret_Val > 0 Then
			RcvMsg = RcvMsg.Substring(l_Ret_Val + 5, RcvMsg.Length - l_Ret_Val - 5)
			l_Ret_Val = RcvMsg.IndexOf("</Msg")
			RcvMsg = RcvMsg.Substring(0, l_Ret_Val)
		End If
		Ret_Buff = Split(RcvMsg, "##")
		If Ret_Buff.Length = 12 Then
			Out_Struct.Task = Ret_Buff(0)
			Out_Struct.In_Key = Ret_Buff(4)
			Out_Struct.Parameters = Ret_Buff(5)
			Out_Struct.Valid_Call = (Ret_Buff(6).ToUpper = "TRUE")
			Out_Struct.Key_Status = CChar(Ret_Buff(7))
			Out_Struct.Pharm_Phone = ""
			Out_Struct.Pharm_Name = Ret_Buff(1)
			Out_Struct.CPU_Id = Ret_Buff(2)
			Out_Struct.Pharm_ID = Ret_Buff(3)
			Out_Struct.Return_Key = Ret_Buff(8)
			Out_Struct.Return_Msg = Ret_Buff(9)
			Out_Struct.Version = Ret_Buff(10)
			Out_Struct.Pharm_Phone = Ret_Buff(11)
		ElseIf Ret_Buff.Length = 10 Then
			Out_Struct.Task = Ret_Buff(0)
			Out_Struct.Pharm_Name = Ret_Buff(2)
			Out_Struct.Pharm_Phone = ""
			Out_Struct.CPU_Id = Ret_Buff(3)
			Out_Struct.Pharm_ID = Ret_Buff(1)
			Out_Struct.In_Key = Ret_Buff(4)
			Out_Struct.Parameters = Ret_Buff(5)
			Out_Struct.Valid_Call = (Ret_Buff(6).ToUpper = "TRUE")
			Out_Struct.Key_Status = CChar(Ret_Buff(7))
			Out_Struct.Return_Key = Ret_Buff(8)
			Out_Struct.Return_Msg = Ret_Buff(9)
		Else
			Out_Struct.Return_Msg = "Invalid Reply"
			Out_Struct.Valid_Call = False
			Out_Struct.Key_Status = "I"c
			Out_Struct.Task = ""
			Out_Struct.Pharm_Name = ""
			Out_Struct.Pharm_Phone = ""
			Out_Struct.CPU_Id = ""
			Out_Struct.Pharm_ID = ""
			Out_Struct.In_Key = ""
			Out_Struct.Parameters = ""
			Out_Struct.Return_Key = ""
			Out_Struct.Version = ""
		End If

		' Same CPU_Id fallback for a blank Pharm_ID as the plain key parser.
		If Out_Struct.CPU_Id.Trim.Length > 0 And Out_Struct.Pharm_ID.Trim.Length = 0 Then
			Out_Struct.Pharm_ID = Out_Struct.CPU_Id
		End If
		Return Out_Struct
	End Function
#End Region
End Class
