' Fetches drug reference updates from a remote service and merges them into the local NDC table.
' Receive_New_Drugs fills the shared Xmit_Drug request with the newest LAST_UPDT date. It then
' starts either the HTTP worker, which posts the request and handles the reply in
' DrugDataRcv_Completed, or the socket worker, whose session events send the request and receive
' the reply. Either reply path parses the answer back into Xmit_Drug and, for a valid call, runs
' Replicate_Master_DB, which queues inserts and updates and applies them in one transaction. The
' reply and failure handlers end by disposing the instance, so each instance serves a single
' request.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Text
Imports pritaNex
Imports Common
Imports Common.SQL_Cls
Imports Main_Module
Imports Main_Module.Config

Public Class Thread_Drug_Data_Receive
    Implements IDisposable

    ''' <summary>
    ''' Runs DrugDataReceive_DoWork when Comm_Method selects the web transport; disposed together
    ''' with Thread_Socket in Dispose(disposing).
    ''' </summary>
    Friend WithEvents Thread_Web As New BackgroundWorker
    ''' <summary>
    ''' Runs Run_Thread_Socket when Comm_Method is "S"; the rest of that exchange happens in the
    ''' Key_Client event handlers below.
    ''' </summary>
    Friend WithEvents Thread_Socket As New BackgroundWorker
    ''' <summary>
    ''' Socket session whose events drive the socket path: OnSessionOpen sends the request,
    ''' OnBinaryMessage takes the reply, and OnSessionRejected logs and disposes.
    ''' </summary>
    Private WithEvents Key_Client As New FileClient

    ''' <summary>
    ''' Used only by Run_Thread_Socket to open the key session on Key_Client.
    ''' </summary>
    Private BigSpeed As New BigSpeed
    ''' <summary>
    ''' Shared request and reply state. Receive_New_Drugs fills it and the senders serialize it. The
    ''' reply handlers then overwrite it with the parsed answer, and Replicate_Master_DB reads
    ''' Return_Key from that answer.
    ''' </summary>
    Private Xmit_Drug As Non_SQL.Xmit_Key_Data_Struc
    Private Return_Struc As Non_SQL.Xmit_Key_Data_Struc
    Private AsyncState As Object
    ''' <summary>
    ''' Request, Response, DataStream and Reader are fields because the HTTP exchange is split
    ''' between DrugDataReceive_DoWork and the asynchronous DrugDataRcv_Completed callback.
    ''' </summary>
    Private Request As HttpWebRequest
    Private Response As HttpWebResponse
    Private DataStream As Stream
    Private Reader As StreamReader

    ''' <summary>
    ''' Returns True when the reply held no records or the queued statements were run, and False
    ''' when nothing needed changing or the drug database could not be opened. The caller stamps the
    ''' refresh date from the table only on True.
    ''' </summary>
    Public Function Replicate_Master_DB() As Boolean
        Dim SQL As New SQL_Connectors(1)
        Dim Upd_Pending As New List(Of KeyValuePair(Of String, Dictionary(Of String, Object)))
        Dim Upd_Parms As Dictionary(Of String, Object)
        Dim UpDt_SQL As String
        Dim NDC_Cnt As Integer, NDC_Upd As Integer, x As Integer
        Dim NDC As String, DrugName As String, Drug_Desc As String, Drug_MFG As String
        Dim Drug_Imprint As String, Generic As String
        Dim Verified As String, Source As String, Brand As String
        Dim CSA As String, Side_Effects As String, Drug_Form As String
        Dim LastUpdt As String
        Dim Photo_ID As Integer
        Dim ICode_Valid As Boolean
        Dim Hold_NDC As String
        Dim hold_verified As String, hold_drugform As String, Hold_Gen As String, Hold_drugname As String
        Dim Hold_desc As String, hold_mfg As String, Hold_Imp As String, Hold_Brand As String
        Dim Hold_CSA As String, Hold_Side As String
        Dim Hold_Photo As Integer
        Dim Rec_NDC As String, Rec_DrugName As String, Rec_Desc As String, Rec_MFG As String
        Dim Rec_Imp As String, Rec_Gen As String, Rec_Verified As String, Rec_Brand As String
        Dim Rec_Manual As String, Rec_CSA As String, Rec_Side As String, Rec_DrugForm As String
        Dim Rec_Photo As Integer
        Dim Rec_ICode_Valid As Boolean
        Dim Spin_Data() As String, Data_Line() As String
        Dim Result As Boolean = True

        Try
            ' Return_Key holds records separated by "^^"; a reply with no separator yields a
            ' single element and is treated as "no new drugs".
            Spin_Data = Strings.Split(Xmit_Drug.Return_Key, "^^")
            If Spin_Data.Length <= 1 Then
                ' The refresh time is stamped now here because the method returns True and skips
                ' all database work by jumping to NoNewDrugs.
                Common.Save_Last_Refresh(Now, "LAST DRUG REFRESH")
                Result = True : GoTo NoNewDrugs
            End If

            If Common.OpenConnection2(SQL.Conn, Common.Drug_DataBase, True, False) Then
                SQL.Cmd = SQL.Conn.CreateCommand
                NDC_Upd = 0 : NDC_Cnt = 0
                ' Holding values carry the last 9-character NDC record so that longer NDCs sharing
                ' its first nine characters can borrow its non-blank fields. Hold_NDC starts as
                ' ten "z" characters so Substring(0, 9) never throws before a real record is held.
                Hold_Brand = "" : Hold_CSA = "N" : Hold_desc = "" : Hold_Gen = ""
                Hold_Imp = "" : hold_mfg = "" : Hold_drugname = ""
                Hold_NDC = "zzzzzzzzzz" : hold_drugform = "" : hold_verified = ""
                Hold_Side = "" : Hold_Photo = -1
                Rec_NDC = "zzzzzzzzzz"
                For x = 0 To Spin_Data.Count - 1
                    Data_Line = Strings.Split(Spin_Data(x), "|")
                    ' Lines without 14 or 15 "|" fields are skipped without logging. Fields 0 to
                    ' 11 are the text columns in the order read below, 12 is the photo id and 13
                    ' is the flag; a fifteenth field is never read.
                    If Data_Line.Length >= 14 And Data_Line.Length <= 15 Then

                        NDC = Data_Line(0).Trim
                        Drug_Form = Data_Line(1).Trim
                        DrugName = Data_Line(2).Trim
                        Drug_Desc = Data_Line(3).Trim
                        Drug_MFG = Data_Line(4).Trim
                        Drug_Imprint = Data_Line(5).Trim
                        Generic = Data_Line(6).Trim
                        Verified = Data_Line(7).Trim
                        Brand = Data_Line(8).Trim
                        CSA = Data_Line(9).Trim
                        Side_Effects = Data_Line(10).Trim
                        LastUpdt = Data_Line(11).Trim
                        ' Only an exact "Y" after trimming counts as true; "y" or "Yes" give
                        ' False.
                        ICode_Valid = Data_Line(13).Trim = "Y"
                        Try
                            ' A non-numeric or empty photo field falls back to -1, the same value
                            ' used for a null PHOTO_ID below.
                            Photo_ID = CType(Data_Line(12), Integer)
                        Catch ex As Exception
                            Photo_ID = -1
                        End Try

                        ' Blank fields are filled from the held 9-character NDC record when this
                        ' line's NDC begins with it. Left takes an NDC shorter than 9 characters
                        ' whole, so it matches no held record.
                        If Strings.Left(NDC, 9) = Hold_NDC.Substring(0, 9) Then
                            ' Example: held NDC "123456789" with DRUG_NAME "ABC", then line
                            ' "12345678901" with a blank name; the prefixes match, so the name
                            ' becomes "ABC". A field blank in both places stays blank.
                            If Drug_Form.Trim.Length = 0 Then
                                If hold_drugform.Trim.Length > 0 Then
                                    Drug_Form = hold_drugform
                                End If
                            End If
                            If DrugName.Trim.Length = 0 Then
                                If Hold_drugname.Trim.Length > 0 Then
                                    DrugName = Hold_drugname
                                End If
                            End If
                            If Drug_Desc.Trim.Length = 0 Then
                                If Hold_desc.Trim.Length > 0 Then
                                    Drug_Desc = Hold_desc
                                End If
                            End If
                            If Drug_MFG.Trim.Length = 0 Then
                                If hold_mfg.Trim.Length > 0 Then
                                    Drug_MFG = hold_mfg
                                End If
                            End If
                            If Drug_Imprint.Trim.Length = 0 Then
                                If Hold_Imp.Trim.Length > 0 Then
                                    Drug_Imprint = Hold_Imp
                                End If
                            End If
                            If Generic.Trim.Length = 0 Then
                                If Hold_Gen.Trim.Length > 0 Then
                                    Generic = Hold_Gen
                                End If
                            End If
                            If Verified.Trim.Length = 0 Then
                                If hold_verified.Trim.Length > 0 Then
                                    Verified = hold_verified
                                End If
                            End If
                            If Brand.Trim.Length = 0 Then
                                If Hold_Brand.Trim.Length > 0 Then
                                    Brand = Hold_Brand
                                End If
                            End If
                            If CSA.Trim.Length = 0 Then
                                If Hold_CSA.Trim.Length > 0 Then
                                    CSA = Hold_CSA
                                End If
                            End If
                            If Side_Effects.Trim.Length = 0 Then
                                If Hold_Side.Trim.Length > 0 Then
                                    Side_Effects = Hold_Side
                                End If
                            End If
                        End If

                        ' Exact lookup of this line's NDC. The same command object is reused for
                        ' every line, so the reader must be closed before the next ExecuteReader;
                        ' each GoTo below closes it first.
                        SQL.Cmd.CommandText = " SELECT NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_MFG, IMPRINT, GENERIC_NAME, VERIFIED_STATUS, SOURCE, BRAND_NAME, MANUAL_STATUS, CSA_SCHEDULE, SIDE_EFFECTS, DRUG_FORM, PHOTO_ID, MATCH11"
                        SQL.Cmd.CommandText &= " FROM NDC WHERE NDC_NO = @NDC_NO"
                        SQL.Cmd.Parameters.Clear()
                        SQL.Cmd.Parameters.AddWithValue("@NDC_NO", NDC)
                        SQL.Rdr = SQL.Cmd.ExecuteReader
                        If SQL.Rdr.Read Then
                            ' A row with a null NDC_NO or DRUG_NAME is skipped entirely. The jump
                            ' to Get_Next also bypasses the holding step, so such a line never
                            ' becomes the held record.
                            If SQL.Rdr(0).Equals(DBNull.Value) Then
                                SQL.Rdr.Close() : GoTo Get_Next
                            Else
                                Rec_NDC = CType(SQL.Rdr(0), String)
                                Try
                                    If SQL.Rdr(1).Equals(DBNull.Value) Then
                                        SQL.Rdr.Close() : GoTo Get_Next
                                    Else
                                        Rec_DrugName = CType(SQL.Rdr(1), String)
                                    End If
                                Catch ex1 As Exception
                                    Rec_DrugName = ""
                                End Try
                                Try
                                    If SQL.Rdr(2).Equals(DBNull.Value) Then Rec_Desc = "" Else Rec_Desc = CType(SQL.Rdr(2), String)
                                Catch ex1 As Exception
                                    Rec_Desc = ""
                                End Try
                                Try
                                    If SQL.Rdr(3).Equals(DBNull.Value) Then Rec_MFG = "" Else Rec_MFG = CType(SQL.Rdr(3), String)
                                Catch ex1 As Exception
                                    Rec_MFG = ""
                                End Try
                                Try
                                    If SQL.Rdr(4).Equals(DBNull.Value) Then Rec_Imp = "" Else Rec_Imp = CType(SQL.Rdr(4), String)
                                Catch ex1 As Exception
                                    Rec_Imp = ""
                                End Try
                                Try
                                    If SQL.Rdr(5).Equals(DBNull.Value) Then Rec_Gen = "" Else Rec_Gen = CType(SQL.Rdr(5), String)
                                Catch ex1 As Exception
                                    Rec_Gen = ""
                                End Try
                                Try
                                    If SQL.Rdr(6).Equals(DBNull.Value) Then Rec_Verified = "" Else Rec_Verified = CType(SQL.Rdr(6), String)
                                Catch ex1 As Exception
                                    ' A read failure, not a null, marks the status "ZZ".
                                    ' Get_Last_DB_Date excludes "ZZ" rows when finding the newest
                                    ' update.
                                    Rec_Verified = "ZZ"
                                End Try
                                Try
                                    ' A null SOURCE counts as "F"; only "M" blocks the update
                                    ' branch below.
                                    If SQL.Rdr(7).Equals(DBNull.Value) Then Source = "F" Else Source = CType(SQL.Rdr(7), String)
                                Catch ex1 As Exception
                                    Source = "F"
                                End Try
                                Try
                                    If SQL.Rdr(8).Equals(DBNull.Value) Then Rec_Brand = "" Else Rec_Brand = CType(SQL.Rdr(8), String)
                                Catch ex1 As Exception
                                    Rec_Brand = ""
                                End Try
                                ' Letters in MANUAL_STATUS protect the matching columns: a field
                                ' whose letter appears here is never overwritten by the feed.
                                If SQL.Rdr(9).Equals(DBNull.Value) Then
                                    Rec_Manual = ""
                                Else
                                    Try
                                        Rec_Manual = CType(SQL.Rdr(9), String)
                                    Catch ex1 As Exception
                                        Rec_Manual = ""
                                    End Try
                                End If
                                Try
                                    If SQL.Rdr(10).Equals(DBNull.Value) Then Rec_CSA = "N" Else Rec_CSA = CType(SQL.Rdr(10), String)
                                Catch ex1 As Exception
                                    Rec_CSA = "N"
                                End Try
                                Try
                                    If SQL.Rdr(11).Equals(DBNull.Value) Then Rec_Side = "" Else Rec_Side = CType(SQL.Rdr(11), String)
                                Catch ex1 As Exception
                                    Rec_Side = ""
                                End Try
                                Try
                                    If SQL.Rdr(12).Equals(DBNull.Value) Then Rec_DrugForm = "" Else Rec_DrugForm = CType(SQL.Rdr(12), String)
                                Catch ex1 As Exception
                                    Rec_DrugForm = ""
                                End Try
                                Try
                                    If SQL.Rdr(13).Equals(DBNull.Value) Then Rec_Photo = -1 Else Rec_Photo = CType(SQL.Rdr(13), Integer)
                                Catch ex1 As Exception
                                    Rec_Photo = -1
                                End Try

                                Try
                                    ' MATCH11 is stored as "T" or "F", written from the first
                                    ' letter of Boolean.ToString; anything other than "T" reads as
                                    ' False.
                                    If SQL.Rdr(14).Equals(DBNull.Value) Then Rec_ICode_Valid = False Else Rec_ICode_Valid = SQL.Rdr(14) = "T"
                                Catch ex1 As Exception
                                    Rec_ICode_Valid = False
                                End Try

                                ' Rows whose SOURCE is "M" are never updated. VerifyString starts
                                ' from the stored status and gains one letter for each column
                                ' taken from the feed.
                                If Source <> "M" And Hold_NDC.Length >= 9 Then
                                    Dim VerifyString As String
                                    VerifyString = Rec_Verified
                                    UpDt_SQL = " UPDATE NDC SET "
                                    Upd_Parms = New Dictionary(Of String, Object)
                                    ' A non-blank drug form is always put in the statement,
                                    ' without needing a verify letter. It is only written if the
                                    ' statement is queued by the test further down.
                                    If Drug_Form.Trim.Length > 0 Then
                                        UpDt_SQL &= " DRUG_FORM = @DRUG_FORM,"
                                        Upd_Parms.Add("@DRUG_FORM", Drug_Form)
                                    End If
                                    ' A column is copied only when the feed marks it verified, the
                                    ' row has not yet verified it, and it is not manually
                                    ' protected. Example: feed "ND", stored "N", manual "": only
                                    ' DRUG_DESC is set and VerifyString becomes "ND".
                                    If Verified.Contains("N") And Not Rec_Verified.Contains("N") And Not Rec_Manual.Contains("N") Then
                                        UpDt_SQL &= " DRUG_NAME = @DRUG_NAME,"
                                        Upd_Parms.Add("@DRUG_NAME", DrugName)
                                        VerifyString &= "N"
                                    End If
                                    If Verified.Contains("D") And Not Rec_Verified.Contains("D") And Not Rec_Manual.Contains("D") Then
                                        UpDt_SQL &= " DRUG_DESC = @DRUG_DESC,"
                                        Upd_Parms.Add("@DRUG_DESC", Drug_Desc)
                                        VerifyString &= "D"
                                    End If
                                    If Verified.Contains("M") And Not Rec_Verified.Contains("M") And Not Rec_Manual.Contains("M") Then
                                        UpDt_SQL &= " DRUG_MFG = @DRUG_MFG,"
                                        Upd_Parms.Add("@DRUG_MFG", Drug_MFG)
                                        VerifyString &= "M"
                                    End If
                                    If Verified.Contains("I") And Not Rec_Verified.Contains("I") And Not Rec_Manual.Contains("I") Then
                                        UpDt_SQL &= " IMPRINT = @IMPRINT,"
                                        Upd_Parms.Add("@IMPRINT", Drug_Imprint)
                                        VerifyString &= "I"
                                    End If
                                    If Verified.Contains("G") And Not Rec_Verified.Contains("G") And Not Rec_Manual.Contains("G") Then
                                        UpDt_SQL &= " GENERIC_NAME = @GENERIC_NAME,"
                                        Upd_Parms.Add("@GENERIC_NAME", Generic)
                                        VerifyString &= "G"
                                    End If
                                    If Verified.Contains("B") And Not Rec_Verified.Contains("B") And Not Rec_Manual.Contains("B") Then
                                        UpDt_SQL &= " BRAND_NAME = @BRAND_NAME,"
                                        Upd_Parms.Add("@BRAND_NAME", Brand)
                                        VerifyString &= "B"
                                    End If
                                    If Verified.Contains("S") And Not Rec_Verified.Contains("S") And Not Rec_Manual.Contains("S") Then
                                        UpDt_SQL &= " SIDE_EFFECTS = @SIDE_EFFECTS,"
                                        Upd_Parms.Add("@SIDE_EFFECTS", Side_Effects)
                                        VerifyString &= "S"
                                    End If
                                    ' The CSA schedule and photo id also require the value to
                                    ' differ. When they are equal, the letter is not added and the
                                    ' column stays unverified in the stored status.
                                    If Verified.Contains("C") And Not Rec_Verified.Contains("C") And CSA <> Rec_CSA And Not Rec_Manual.Contains("C") Then
                                        UpDt_SQL &= " CSA_SCHEDULE = @CSA_SCHEDULE,"
                                        Upd_Parms.Add("@CSA_SCHEDULE", CSA)
                                        VerifyString &= "C"
                                    End If
                                    If Verified.Contains("P") And Not Rec_Verified.Contains("P") And Photo_ID <> Rec_Photo And Not Rec_Manual.Contains("P") Then
                                        UpDt_SQL &= " PHOTO_ID = @PHOTO_ID,"
                                        Upd_Parms.Add("@PHOTO_ID", Photo_ID)
                                        VerifyString &= "P"
                                    End If
                                    ' Written whenever the flag differs, regardless of the verify
                                    ' or manual letters.
                                    If Rec_ICode_Valid <> ICode_Valid Then
                                        UpDt_SQL &= " Match11 = @MATCH11,"
                                        Upd_Parms.Add("@MATCH11", ICode_Valid.ToString.ToUpper.Substring(0, 1))
                                    End If
                                    ' VERIFIED_STATUS and LAST_UPDT end every update, so the SET
                                    ' list never ends on a trailing comma.
                                    UpDt_SQL &= " VERIFIED_STATUS = @VERIFIED_STATUS,"
                                    Upd_Parms.Add("@VERIFIED_STATUS", VerifyString)
                                    UpDt_SQL &= " LAST_UPDT = @LAST_UPDT"
                                    Upd_Parms.Add("@LAST_UPDT", LastUpdt)
                                    UpDt_SQL &= " WHERE NDC_NO = @NDC_NO"
                                    Upd_Parms.Add("@NDC_NO", Rec_NDC)
                                    ' Queued only when a verify letter was added, a blank stored
                                    ' drug form gets a value, or MATCH11 changes. Otherwise the
                                    ' built statement is dropped, even if it set DRUG_FORM on a
                                    ' row that already had one.
                                    If VerifyString <> Rec_Verified Or
                                        (Drug_Form.Trim.Length > 0 And Rec_DrugForm.Trim.Length = 0) Or Rec_ICode_Valid <> ICode_Valid Then
                                        Upd_Pending.Add(New KeyValuePair(Of String, Dictionary(Of String, Object))(UpDt_SQL, Upd_Parms))
                                    End If
                                End If
                            End If
                        Else
                            ' NDCs not found are inserted with every feed field, the received
                            ' verify letters as-is, SOURCE 'F', and empty batch and expiry.
                            UpDt_SQL = "INSERT INTO NDC " &
                                       "( NDC_NO, DRUG_FORM, DRUG_NAME, DRUG_DESC, DRUG_MFG, IMPRINT, GENERIC_NAME, " &
                                       "VERIFIED_STATUS, BRAND_NAME, CSA_SCHEDULE, SIDE_EFFECTS, PHOTO_ID, DRUG_BATCH, " &
                                       "DRUG_EXPIRY, SOURCE,  LAST_UPDT, MATCH11 ) " &
                                       "VALUES " &
                                       "("
                            UpDt_SQL &= "@NDC_NO, @DRUG_FORM, @DRUG_NAME, @DRUG_DESC, @DRUG_MFG, @IMPRINT, @GENERIC_NAME, "
                            UpDt_SQL &= "@VERIFIED_STATUS, @BRAND_NAME, @CSA_SCHEDULE, @SIDE_EFFECTS, @PHOTO_ID, "
                            UpDt_SQL &= "'','','F',@LAST_UPDT,@MATCH11)"
                            Upd_Parms = New Dictionary(Of String, Object)
                            Upd_Parms.Add("@NDC_NO", NDC)
                            Upd_Parms.Add("@DRUG_FORM", Drug_Form)
                            Upd_Parms.Add("@DRUG_NAME", DrugName)
                            Upd_Parms.Add("@DRUG_DESC", Drug_Desc)
                            Upd_Parms.Add("@DRUG_MFG", Drug_MFG)
                            Upd_Parms.Add("@IMPRINT", Drug_Imprint)
                            Upd_Parms.Add("@GENERIC_NAME", Generic)
                            Upd_Parms.Add("@VERIFIED_STATUS", Verified)
                            Upd_Parms.Add("@BRAND_NAME", Brand)
                            Upd_Parms.Add("@CSA_SCHEDULE", CSA)
                            Upd_Parms.Add("@SIDE_EFFECTS", Side_Effects)
                            Upd_Parms.Add("@PHOTO_ID", Photo_ID)
                            Upd_Parms.Add("@LAST_UPDT", LastUpdt)
                            Upd_Parms.Add("@MATCH11", ICode_Valid.ToString.ToUpper.Substring(0, 1))
                            Upd_Pending.Add(New KeyValuePair(Of String, Dictionary(Of String, Object))(UpDt_SQL, Upd_Parms))
                        End If
                        ' Closes the reader on the normal path; the skip paths above closed it
                        ' before jumping.
                        SQL.Rdr.Close()
                        '
                        '   Save Just in case drug has multiple entries
                        '
                        If NDC.Trim.Length = 9 And DrugName.Trim.Length > 0 Then
                            Hold_Brand = Brand
                            Hold_CSA = CSA
                            Hold_desc = Drug_Desc
                            Hold_Gen = Generic
                            Hold_Imp = Drug_Imprint
                            hold_mfg = Drug_MFG
                            Hold_drugname = DrugName
                            Hold_NDC = NDC
                            hold_drugform = Drug_Form
                            hold_verified = Verified
                            Hold_Side = Side_Effects
                            Hold_Photo = Photo_ID
                        End If
                    End If
Get_Next:
                Next

                ' All queued statements run in one transaction on the same command. Parameters are
                ' rebuilt for each statement because the statement texts differ.
                If Upd_Pending.Count > 0 Then
                    SQL.Cmd.Parameters.Clear()
                    SQL.Trx = SQL.Conn.BeginTransaction
                    SQL.Cmd.Transaction = SQL.Trx
                    For x = 0 To Upd_Pending.Count - 1
                        SQL.Cmd.CommandText = Upd_Pending.Item(x).Key
                        SQL.Cmd.Parameters.Clear()
                        For Each Parm As KeyValuePair(Of String, Object) In Upd_Pending.Item(x).Value
                            SQL.Cmd.Parameters.AddWithValue(Parm.Key, Parm.Value)
                        Next
                        Try
                            ' A failing statement is logged and the loop goes on; the commit still
                            ' runs for the statements that succeeded.
                            SQL.Cmd.ExecuteNonQuery()
                        Catch sqlex As Exception
                            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, UpDt_SQL, sqlex.Message)
                        End Try
                    Next
                    SQL.Trx.Commit()
                Else
                    ' Nothing to change counts as False. The refresh is stamped now so the caller
                    ' does not overwrite it with the table's newest date.
                    Result = False
                    Common.Save_Last_Refresh(Now, "LAST DRUG REFRESH")
                End If
                SQL.Conn.Close()
            Else
                ' Connection failure returns False without saving any refresh time.
                Result = False
            End If
NoNewDrugs:
        Catch ex As Exception
            ' The exception is logged and Result keeps its current value, which is True unless it
            ' was already set to False.
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, UpDt_SQL, ex.Message)
        End Try
        ' Runs on every path, including the empty-reply jump and after an exception.
        SQL.Dispose()
        Return Result
    End Function

    ''' <summary>
    ''' Supplies the newest non-manual, non-"ZZ" LAST_UPDT as text. It is sent as the request
    ''' parameter and used after replication as the saved refresh date.
    ''' </summary>
    Public Function Get_Last_DB_Date() As String
        Dim SQL As New SQL_Connectors(1)
        Dim MaxDate As String

        ' Today at midnight, in the format the table stores. Returned unchanged if the drug
        ' database cannot be opened.
        MaxDate = Format(Today, "yyyy-MM-dd HH:mm:ss")
        If Common.OpenConnection2(SQL.Conn, Common.Drug_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' Rows with status "ZZ", source "M" or LAST_UPDT equal to the literal in the query are
            ' left out of the maximum.
            SQL.Cmd.CommandText = " SELECT MAX(LAST_UPDT) FROM NDC WHERE VERIFIED_STATUS <> 'ZZ' AND SOURCE <> 'M' AND LAST_UPDT <> '2013-01-01 00:00:00'"
            Try
                MaxDate = SQL.Cmd.ExecuteScalar
            Catch ex As Exception
                ' ignore: if no Max Date, then it must be empty!
                MaxDate = Format(Now.AddDays(-90), "yyyy-MM-dd HH:mm:ss")
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Return MaxDate

    End Function

    ''' <summary>
    ''' Callback for BeginGetResponse; runs on a thread-pool thread after DrugDataReceive_DoWork has
    ''' already returned.
    ''' </summary>
    Public Sub DrugDataRcv_Completed(Result As IAsyncResult)
        Dim Return_Msg As String

        Try
            ' Transport and HTTP errors surface here and go to the catch, which records the error
            ' together with the service URL.
            Response = Request.EndGetResponse(Result)
            DataStream = Response.GetResponseStream()
            Reader = New StreamReader(DataStream)
            Return_Msg = Reader.ReadToEnd()
            DataStream.Close()
            Reader.Close()
            Response.Close()
            ' The whole body has been read before the streams are closed and the request is
            ' aborted.
            Request.Abort()

            Xmit_Drug = Cmn_NonSQL.Return_HTTP_Key_Response(Return_Msg)
            If Xmit_Drug.Valid_Call Then
                ' A valid reply clears any stored error for this job before the database work
                ' starts.
                Common.Delete_Local_Web_Error("DRUG_DATA_RCV")
                ' Same follow-up as the socket path: only when replication returns True is the
                ' refresh time taken from the table.
                If Replicate_Master_DB() Then Common.Save_Last_Refresh(REturn_Date(Get_Last_DB_Date(), #12/31/2099#), "LAST DRUG REFRESH")
            End If
        Catch ex As Exception
            Common.Save_Local_Web_Error("DRUG_DATA_RCV", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message, "End Drug Receive WebService at " & Zentaza_Service_URL)
        End Try

        ' Runs after both success and failure, so the instance handles one web request.
        Me.Dispose()

    End Sub

    Public Sub DrugDataReceive_DoWork() Handles Thread_Web.DoWork
        Dim Xmit_msg As String

        Try
            ' Serializes the shared request; Receive_New_Drugs must have filled Xmit_Drug before
            ' the worker starts.
            Xmit_msg = Cmn_NonSQL.Return_HTTP_Key_Msg(Xmit_Drug)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(Xmit_msg)
            Request = WebRequest.Create(Zentaza_Service_URL)
            Request.ContentType = "text/xml; charset=utf-8"
            ' ContentLength is the UTF-8 byte count, not the character count; "é" counts as 2
            ' bytes.
            Request.ContentLength = byteArray.Length
            Request.Method = "POST"
            ' 60000 milliseconds is 60 seconds.
            Request.Timeout = 60000
            Request.KeepAlive = False
            DataStream = Request.GetRequestStream
            DataStream.Write(byteArray, 0, byteArray.Length)
            DataStream.Close()

            ' DoWork returns right after this call. Processing and disposal happen in
            ' DrugDataRcv_Completed, and AsyncState is passed through as the callback state.
            Request.BeginGetResponse(AddressOf DrugDataRcv_Completed, AsyncState)
        Catch ex As Exception
            Common.Save_Local_Web_Error("DRUG_DATA_RCV", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message, "Start Drug Receive WebService at " & Zentaza_Service_URL)
            ' On failure before the request is sent, no callback will run, so the instance is
            ' disposed here.
            Dispose()
        End Try
    End Sub

    Public Sub Run_Thread_Socket() Handles Thread_Socket.DoWork
        Try
            ' Connects to this machine's name when Services_Running returns True, otherwise to the
            ' fixed host name.
            If Services_Running() Then
                BigSpeed.Open_Key_Session(Key_Client, My.Computer.Name)
            Else
                BigSpeed.Open_Key_Session(Key_Client, "keyservice.example")
            End If
        Catch ex As Exception
            ' A failure to open the session is handled like a rejection: it is logged, the session
            ' is closed and the instance is disposed.
            Drug_Receive_Session_Rejected()
        End Try
    End Sub

    ''' <summary>
    ''' Also called from Send_it_Key when the request cannot be sent. It records an error with an
    ''' empty message under the socket service label.
    ''' </summary>
    Private Sub Drug_Receive_Session_Rejected() Handles Key_Client.OnSessionRejected
        Common.Save_Local_Web_Error("DRUG_DATA_RCV", System.Reflection.MethodBase.GetCurrentMethod().Name, "", "Drug Receive Socket Service")
        Key_Client.CloseSession()
        Me.Dispose()
    End Sub

    Private Sub Receive_Key_Response(ByRef return_msg() As Byte) Handles Key_Client.OnBinaryMessage
        ' Only a reply that arrives while the session is open is processed. The session is closed
        ' before the database work, and the instance is disposed either way.
        If Key_Client.SessionState = ESessionState.ssOpen Then
            ' Closing before parsing means any later message arrives in a session that is no
            ' longer open and is ignored by the check above.
            Key_Client.CloseSession()
            Xmit_Drug = Cmn_NonSQL.Return_Key_Response(return_msg)
            If Xmit_Drug.Valid_Call Then
                Common.Delete_Local_Web_Error("DRUG_DATA_RCV")
                ' Same follow-up as the web path: only when replication returns True is the
                ' refresh time taken from the table.
                If Replicate_Master_DB() Then Common.Save_Last_Refresh(REturn_Date(Get_Last_DB_Date(), #12/31/2099#), "LAST DRUG REFRESH")
            End If
        End If
        Me.Dispose()
    End Sub

    Private Sub Send_it_Key() Handles Key_Client.OnSessionOpen
        ' ASCII encoding replaces any non-ASCII character with "?", so the request text must stay
        ' within ASCII on this path.
        Dim return_msg As Byte() = System.Text.Encoding.ASCII.GetBytes(Cmn_NonSQL.Return_Key_Response(Xmit_Drug))
        If Not Key_Client.SendBinaryMessage(return_msg) Then Drug_Receive_Session_Rejected()
    End Sub

    ''' <summary>
    ''' Entry point: fills the request and starts one transport. The reply handlers dispose the
    ''' instance, so it must not be reused after this call.
    ''' </summary>
    Public Sub Receive_New_Drugs()
        ' The newest local LAST_UPDT goes out as the request parameter.
        Xmit_Drug.Parameters = Get_Last_DB_Date()
        Xmit_Drug.Task = "REFRESHDB_60"
        ' The reply fields are reset so that a value left from an earlier reply cannot be taken
        ' for a new answer.
        Xmit_Drug.Return_Key = ""
        Xmit_Drug.Valid_Call = False
        Xmit_Drug.Return_Msg = ""
        Xmit_Drug.Pharm_Name = Pharm_Name
        Xmit_Drug.Pharm_Phone = Pharm_Phone
        Xmit_Drug.Version = My.Application.Info.Version.ToString

        ' Example: "WEB" or a blank setting uses HTTP, "S" uses the socket, and any other value
        ' disposes without sending anything.
        If Comm_Method.StartsWith("W") Or Comm_Method.Trim.Length = 0 Then
            Thread_Web.RunWorkerAsync()
        ElseIf Comm_Method = "S" Then
            Thread_Socket.RunWorkerAsync()
        Else
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Set after the first Dispose(disposing) call so that later calls from the several handlers do
    ''' nothing further.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the two BackgroundWorkers are released here; the socket session is closed by its
        ' own handlers.
        If Not Me.disposedValue Then
            If disposing Then
                Thread_Web.Dispose()
                Thread_Socket.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
