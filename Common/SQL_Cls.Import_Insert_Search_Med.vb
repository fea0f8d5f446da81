' Three data-access routines against the MEDS and MEDS_EVENT tables in Manual_Interface_DataBase.
' Each one creates its own SQL_Connectors, opens it with OpenConnection2, runs its statements,
' closes and disposes it, and finally passes its start time to Log_Debug. Update_HOLD_Med_Event
' closes the newest HOLD event for an IDNO and PILL_NO pair. DO_Import_Insert writes one new MEDS
' row from a Med_Info_Struc and reports the outcome in an Import_Return_Struc. Search_Med finds a
' single existing MEDS row through a chain of fallback keys and merges its stored values into the
' record it was given.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Common.Non_SQL

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' Stamps an end time on the latest HOLD event in two steps. It first reads the newest
    ''' EVENT_TMST, then updates the row carrying that exact timestamp. If there is no HOLD row, or
    ''' the first query throws, Tmst stays empty and no update runs.
    ''' </summary>
    Public Sub Update_HOLD_Med_Event(ByVal Event_End As Date, ByVal IDNO As Integer, ByVal PILL_NO As Integer)
        Dim StartTime As Date = Now

        Dim SQL As New SQL_Connectors(1)
        Dim Tmst As String = ""
        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' With no matching rows, MAX yields NULL, and COALESCE turns it into an empty string
            ' so the scalar can be assigned to a String and tested with Trim.
            SQL.Cmd.CommandText = "SELECT COALESCE(MAX(EVENT_TMST),'') FROM MEDS_EVENT WHERE EVENT = 'HOLD' AND IDNO = " & IDNO.ToString & " AND PILL_NO = " & PILL_NO.ToString
            Try
                Tmst = SQL.Cmd.ExecuteScalar
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
            End Try
            ' The update runs only when a timestamp was actually found.
            If Tmst.Trim.Length > 0 Then
                SQL.Cmd.CommandText = " UPDATE MEDS_EVENT SET EVENT_END = '" & Format(Event_End, "yyyy-MM-dd HH:mm:ss.ff") & "', "
                ' EVENT_TMST is overwritten with the current time, so the updated row no longer
                ' carries the timestamp it was found by. A later call looks up the newest HOLD
                ' timestamp again, which is then this row's new one, provided it is still the
                ' highest.
                SQL.Cmd.CommandText &= " EVENT_TMST = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff") & "' "
                ' The WHERE clause matches the timestamp text read above together with EVENT, IDNO
                ' and PILL_NO. Only rows sharing that newest timestamp change; older HOLD rows for
                ' the same pair are left as they were.
                SQL.Cmd.CommandText &= " WHERE EVENT_TMST = '" & Tmst & "' AND EVENT = 'HOLD' AND IDNO = " & IDNO.ToString & " AND PILL_NO = " & PILL_NO.ToString
                Try
                    SQL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                End Try
            End If
            ' The connection is closed only if it was opened, but Dispose below runs on both
            ' paths.
            SQL.Conn.Close()
        End If
        SQL.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub

    ''' <summary>
    ''' Builds one INSERT for all 41 MEDS columns and runs it. Success is False and Warning_Msg is
    ''' filled either when the connection fails to open or when the insert throws.
    ''' </summary>
    Public Function DO_Import_Insert(ByVal Med_Info As Med_Info_Struc) As Import_Return_Struc
        Dim StartTime As Date = Now

        Dim SQL As New SQL_Connectors(1)

        Dim Line As String
        Dim Return_Struc As New Import_Return_Struc

        ' A hold whose date is today or earlier counts as expired. It is cleared before the SQL is
        ' built, so the row is stored with ON_HOLD "False" and HOLD_DATE 2013-01-01. For example,
        ' ON_HOLD "True" with HOLD_DATE yesterday is stored as not on hold, while a HOLD_DATE of
        ' tomorrow is kept.
        If Med_Info.ON_HOLD = "True" And Med_Info.HOLD_DATE <= Today Then
            Med_Info.HOLD_DATE = #1/1/2013#
            Med_Info.ON_HOLD = "False"
        End If

        ' The column list and the VALUES list must stay in the same order, 41 entries each.
        ' Numbers and dates are written into the text as literals. Every text field goes through a
        ' named @ parameter that is bound further down.
        Line = " INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, "
        Line &= " INTAKE_TIME, DRUG_FORM, SIDE_EFFECTS, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, START_DATE, END_DATE, IMPRINT, "
        Line &= " AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, GENERIC_NAME, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, PROFILE_ONLY, "
        Line &= " MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, HS_HOA, ORIG_RX_DATE, CAUTION, PRESC_ID, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3) VALUES ("
        Line &= Med_Info.IDNO.ToString & ","
        Line &= Med_Info.Med_No.ToString & ","
        Line &= "@RXNO,"
        Line &= "@NDC,"
        Line &= "@NAME,"
        Line &= "@DESCRIPTION,"
        Line &= "@MANUFACTURER,"
        Line &= "@PRESCRIBER,"
        ' REFILLS is stored in the REPEATABILITY column.
        Line &= Med_Info.REFILLS.ToString & ","
        Line &= "@INSTRUCTIONS,"
        Line &= "@INTAKE_TIME,"
        Line &= "@DRUG_FORM,"
        Line &= "@SIDE_EFFECTS,"
        Line &= "@PRN_QTY,"
        Line &= "@ON_HOLD,"
        ' Dates use the yyyy-MM-dd format, so any time of day is dropped. A HOLD_DATE of
        ' 2024-03-05 14:30, for example, is stored as 2024-03-05.
        Line &= "'" & Format(Med_Info.HOLD_DATE, "yyyy-MM-dd") & "',"
        Line &= "@BRAND_NAME,"
        Line &= "'" & Format(Med_Info.START_DATE, "yyyy-MM-dd") & "',"
        Line &= "'" & Format(Med_Info.END_DATE, "yyyy-MM-dd") & "',"
        Line &= "@IMPRINT,"
        Line &= "@AM_RECEIVED,"
        Line &= "@PM_RECEIVED,"
        Line &= "@SP_RECEIVED,"
        Line &= "@HS_RECEIVED,"
        Line &= "@GENERIC_NAME,"
        Line &= "@MAIN_INDICATION,"
        Line &= "@RX_NOTE,"
        Line &= "@SPC_PROCESS,"
        Line &= "@PROFILE_ONLY,"
        Line &= "@MANUAL_INPUT,"
        Line &= "@AM_HOA,"
        Line &= "@PM_HOA,"
        Line &= "@SP_HOA,"
        Line &= "@HS_HOA,"
        Line &= "'" & Format(Med_Info.Orig_Rx_Date, "yyyy-MM-dd") & "',"
        Line &= "@CAUTION,"
        Line &= Med_Info.Presc_ID.ToString & ","
        Line &= "@LNG_INSTR,"
        Line &= "@CUSTOM1,"
        Line &= "@CUSTOM2,"
        Line &= "@CUSTOM3)"

        ' The result starts as a success, and only the two failure branches below change it.
        Return_Struc.Warning_Msg = ""
        Return_Struc.Success = True
        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = Line
            ' Each @ name in Line needs exactly one matching AddWithValue here. Several struct
            ' fields map to columns with different names: INTAKE_Code feeds INTAKE_TIME, GENERIC
            ' feeds GENERIC_NAME, and Cautionary_Statement feeds CAUTION.
            SQL.Cmd.Parameters.AddWithValue("@RXNO", Med_Info.RXNO)
            SQL.Cmd.Parameters.AddWithValue("@NDC", Med_Info.NDC)
            SQL.Cmd.Parameters.AddWithValue("@NAME", Med_Info.NAME)
            SQL.Cmd.Parameters.AddWithValue("@DESCRIPTION", Med_Info.DESCRIPTION)
            SQL.Cmd.Parameters.AddWithValue("@MANUFACTURER", Med_Info.MANUFACTURER)
            SQL.Cmd.Parameters.AddWithValue("@PRESCRIBER", Med_Info.PRESCRIBER)
            SQL.Cmd.Parameters.AddWithValue("@INSTRUCTIONS", Med_Info.INSTRUCTIONS)
            SQL.Cmd.Parameters.AddWithValue("@INTAKE_TIME", Med_Info.INTAKE_Code)
            SQL.Cmd.Parameters.AddWithValue("@DRUG_FORM", Med_Info.DRUG_FORM)
            SQL.Cmd.Parameters.AddWithValue("@SIDE_EFFECTS", Med_Info.Side_Effects)
            SQL.Cmd.Parameters.AddWithValue("@PRN_QTY", Med_Info.PRN_QTY)
            SQL.Cmd.Parameters.AddWithValue("@ON_HOLD", Med_Info.ON_HOLD)
            SQL.Cmd.Parameters.AddWithValue("@BRAND_NAME", Med_Info.BRAND_NAME)
            SQL.Cmd.Parameters.AddWithValue("@IMPRINT", Med_Info.IMPRINT)
            SQL.Cmd.Parameters.AddWithValue("@AM_RECEIVED", Med_Info.AM_RECEIVED)
            SQL.Cmd.Parameters.AddWithValue("@PM_RECEIVED", Med_Info.PM_RECEIVED)
            SQL.Cmd.Parameters.AddWithValue("@SP_RECEIVED", Med_Info.SP_RECEIVED)
            SQL.Cmd.Parameters.AddWithValue("@HS_RECEIVED", Med_Info.HS_RECEIVED)
            SQL.Cmd.Parameters.AddWithValue("@GENERIC_NAME", Med_Info.GENERIC)
            SQL.Cmd.Parameters.AddWithValue("@MAIN_INDICATION", Med_Info.MAIN_INDICATION)
            SQL.Cmd.Parameters.AddWithValue("@RX_NOTE", Med_Info.RX_NOTE)
            SQL.Cmd.Parameters.AddWithValue("@SPC_PROCESS", Med_Info.SPC_PROCESS)
            SQL.Cmd.Parameters.AddWithValue("@PROFILE_ONLY", Med_Info.PROFILE_ONLY)
            SQL.Cmd.Parameters.AddWithValue("@MANUAL_INPUT", Med_Info.Manual_Input)
            SQL.Cmd.Parameters.AddWithValue("@AM_HOA", Med_Info.AM_HOA)
            SQL.Cmd.Parameters.AddWithValue("@PM_HOA", Med_Info.PM_HOA)
            SQL.Cmd.Parameters.AddWithValue("@SP_HOA", Med_Info.SP_HOA)
            SQL.Cmd.Parameters.AddWithValue("@HS_HOA", Med_Info.HS_HOA)
            SQL.Cmd.Parameters.AddWithValue("@CAUTION", Med_Info.Cautionary_Statement)
            SQL.Cmd.Parameters.AddWithValue("@LNG_INSTR", Med_Info.Lng_Instr)
            SQL.Cmd.Parameters.AddWithValue("@CUSTOM1", Med_Info.Custom1)
            SQL.Cmd.Parameters.AddWithValue("@CUSTOM2", Med_Info.Custom2)
            SQL.Cmd.Parameters.AddWithValue("@CUSTOM3", Med_Info.Custom3)
            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' A failed insert is reported twice: through Send_Error, and back to the caller
                ' through Success and Warning_Msg.
                Send_Error(MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                Return_Struc.Success = False
                Return_Struc.Warning_Msg = ex.Message
            End Try
            SQL.Conn.Close()
        Else
            Return_Struc.Success = False
            Return_Struc.Warning_Msg = "Unable to Open DB Connection"
        End If
        SQL.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod().Name, StartTime, "")
        Return Return_Struc
    End Function

    ''' <summary>
    ''' Returns a copy of Med_Line filled out from the one MEDS row that matches it. If no key gives
    ''' exactly one row, Med_No is set to -1. When IDNO is not positive, no query runs and the input
    ''' comes back unchanged.
    ''' </summary>
    Public Function Search_Med(ByVal Med_Line As Med_Info_Struc, ByVal Interface_Name As String) As Med_Info_Struc
        Dim StartTime As Date = Now
        Dim Record_Cnt As Integer = 0
        Dim SrchStr As String = ""

        Dim SQL As New SQL_Connectors(1)
        Dim Return_Med As Med_Info_Struc
        Dim Line As String = ""
        Return_Med = Med_Line
        If Med_Line.IDNO > 0 Then
            If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
                SQL.Cmd = SQL.Conn.CreateCommand
                ' The prefix ends in " AND " so that each SrchStr below completes the WHERE
                ' clause. Every count is limited to this IDNO.
                Line = "SELECT COUNT(*) FROM MEDS WHERE IDNO = " & Med_Line.IDNO.ToString & " AND "
                ' The pill-number lookup is tried first, and only when Med_No is positive.
                ' Otherwise Record_Cnt stays 0 and the fallbacks decide.
                If Med_Line.IDNO >= 0 And Med_Line.Med_No > 0 Then
                    SrchStr = " PILL_NO = " & Med_Line.Med_No.ToString
                    SQL.Cmd.CommandText = Line & SrchStr
                    ' This count query and the ones below are not inside a Try, so their
                    ' exceptions reach the caller and the connection is not closed here.
                    Record_Cnt = SQL.Cmd.ExecuteScalar
                End If
                ' Each later key is tried only while Record_Cnt is not exactly 1, so both zero and
                ' several matches fall through. For example, a PILL_NO count of 2 moves on to
                ' RXNO, and if RXNO also gives 0 the search goes on to the later keys.
                If Med_Line.RXNO.Trim.Length > 0 And Record_Cnt <> 1 Then
                    If Interface_Name.StartsWith("QS") Then
                        ' Match on the prescription number with leading zeros removed on both
                        ' sides. For example "000123" matches "123" and "0123" but not "4123".
                        ' An all-zero RXNO matches only stored all-zero numbers.
                        SrchStr = " TRIM(LEADING '0' FROM RXNO) = @SRCH"
                        ' The parameters are cleared before each new @SRCH is added, so the
                        ' command never holds two values under the same name.
                        SQL.Cmd.Parameters.Clear()
                        SQL.Cmd.Parameters.AddWithValue("@SRCH", Med_Line.RXNO.TrimStart("0"c))
                        SQL.Cmd.CommandText = Line & SrchStr
                        Record_Cnt = SQL.Cmd.ExecuteScalar
                    Else
                        SrchStr = " RXNO = @SRCH"
                        SQL.Cmd.Parameters.Clear()
                        SQL.Cmd.Parameters.AddWithValue("@SRCH", Med_Line.RXNO)
                        SQL.Cmd.CommandText = Line & SrchStr
                        Record_Cnt = SQL.Cmd.ExecuteScalar
                    End If
                End If
                ' Only for DRUG_FORM "ZZT" is a row matched by its instruction text. Both sides
                ' are upper-cased, so case is ignored.
                If Record_Cnt <> 1 AndAlso Med_Line.DRUG_FORM = "ZZT" Then
                    SrchStr = " UPPER(INSTRUCTIONS) = @SRCH"
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.Parameters.AddWithValue("@SRCH", Med_Line.INSTRUCTIONS.ToUpper)
                    SQL.Cmd.CommandText = Line & SrchStr
                    Record_Cnt = SQL.Cmd.ExecuteScalar
                End If
                ' NDC and NAME are compared case-insensitively in the same way, with UPPER on the
                ' column and ToUpper on the value.
                If Med_Line.NDC.Trim.Length > 0 And Record_Cnt <> 1 Then
                    SrchStr = " UPPER(NDC) = @SRCH"
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.Parameters.AddWithValue("@SRCH", Med_Line.NDC.ToUpper)
                    SQL.Cmd.CommandText = Line & SrchStr
                    Record_Cnt = SQL.Cmd.ExecuteScalar
                End If
                If Med_Line.NAME.Trim.Length > 0 And Record_Cnt <> 1 Then
                    SrchStr = " UPPER(NAME) = @SRCH"
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.Parameters.AddWithValue("@SRCH", Med_Line.NAME.ToUpper)
                    SQL.Cmd.CommandText = Line & SrchStr
                    Record_Cnt = SQL.Cmd.ExecuteScalar
                End If
                ' SrchStr and any @SRCH parameter still hold the last criterion tried, which is
                ' the one that gave the count of 1. The SELECT therefore reads the same row that
                ' was counted. After a PILL_NO match no parameter is needed.
                If Record_Cnt = 1 Then
                    Dim Rdr_Opened As Boolean = True
                    ' The column order here fixes the Item indexes 0 to 37 used below; adding or
                    ' moving a column means renumbering them.
                    SQL.Cmd.CommandText = "SELECT IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, "
                    SQL.Cmd.CommandText &= " DRUG_FORM, Side_Effects, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, IMPRINT, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, "
                    SQL.Cmd.CommandText &= " START_DATE, END_DATE, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, GENERIC_NAME, PROFILE_ONLY, MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, "
                    SQL.Cmd.CommandText &= " HS_HOA, ORIG_RX_DATE, CAUTION, PRESC_ID, LNG_INSTR FROM MEDS WHERE IDNO = " & Med_Line.IDNO.ToString & " AND "
                    SQL.Cmd.CommandText &= SrchStr
                    Try
                        ' If the reader fails to open, the error goes to Send_Error and the input
                        ' values are returned with no merge. Med_No is not set to -1 in this case.
                        SQL.Rdr = SQL.Cmd.ExecuteReader()
                    Catch ex As Exception
                        Send_Error(MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
                        Rdr_Opened = False
                    End Try
                    If Rdr_Opened Then
                        If SQL.Rdr.Read Then
                            ' A column is used only if its text is non-empty, so NULLs, which give
                            ' an empty string through DBNull.ToString, never overwrite anything.
                            ' IDNO and Med_No always take the stored values.
                            If SQL.Rdr.Item(0).ToString.Length > 0 Then Return_Med.IDNO = SQL.Rdr.Item(0)
                            If SQL.Rdr.Item(1).ToString.Length > 0 Then Return_Med.Med_No = SQL.Rdr.Item(1)
                            ' Descriptive text fields follow a fill-only-if-blank rule: the stored
                            ' value is used only when the incoming field is empty or whitespace,
                            ' so non-blank input wins.
                            If SQL.Rdr.Item(2).ToString.Length > 0 And Return_Med.RXNO.Trim.Length = 0 Then Return_Med.RXNO = SQL.Rdr.Item(2)
                            If SQL.Rdr.Item(3).ToString.Length > 0 And Return_Med.NDC.Trim.Length = 0 Then Return_Med.NDC = SQL.Rdr.Item(3)
                            If SQL.Rdr.Item(4).ToString.Length > 0 And Return_Med.NAME.Trim.Length = 0 Then Return_Med.NAME = SQL.Rdr.Item(4)
                            If SQL.Rdr.Item(5).ToString.Length > 0 And Return_Med.DESCRIPTION.Trim.Length = 0 Then Return_Med.DESCRIPTION = SQL.Rdr.Item(5)
                            If SQL.Rdr.Item(6).ToString.Length > 0 And Return_Med.MANUFACTURER.Trim.Length = 0 Then Return_Med.MANUFACTURER = SQL.Rdr.Item(6)
                            If SQL.Rdr.Item(7).ToString.Length > 0 And Return_Med.PRESCRIBER.Trim.Length = 0 Then Return_Med.PRESCRIBER = SQL.Rdr.Item(7)
                            ' REFILLS is filled only when the incoming value is 0. If the stored
                            ' text cannot be converted, REFILLS is set to 0 instead.
                            If SQL.Rdr.Item(8).ToString.Length > 0 And Return_Med.REFILLS = 0 Then
                                Try
                                    Return_Med.REFILLS = SQL.Rdr.Item(8).ToString
                                Catch ex As Exception
                                    Return_Med.REFILLS = 0
                                End Try
                            End If
                            If SQL.Rdr.Item(9).ToString.Length > 0 And Return_Med.INSTRUCTIONS.Trim.Length = 0 Then Return_Med.INSTRUCTIONS = SQL.Rdr.Item(9)
                            If SQL.Rdr.Item(10).ToString.Length > 0 And Return_Med.INTAKE_Code.Trim.Length = 0 Then Return_Med.INTAKE_Code = SQL.Rdr.Item(10)
                            If SQL.Rdr.Item(11).ToString.Length > 0 And Return_Med.DRUG_FORM.Trim.Length = 0 Then Return_Med.DRUG_FORM = SQL.Rdr.Item(11)
                            If SQL.Rdr.Item(12).ToString.Length > 0 And Return_Med.Side_Effects.Trim.Length = 0 Then Return_Med.Side_Effects = SQL.Rdr.Item(12)
                            ' Quantity, hold state, receipt flags, dates, processing flags, HOA
                            ' values, Presc_ID and Lng_Instr are taken from the database whenever
                            ' it holds a value, even if the input already has one.
                            If SQL.Rdr.Item(13).ToString.Length > 0 Then Return_Med.PRN_QTY = SQL.Rdr.Item(13)
                            If SQL.Rdr.Item(14).ToString.Length > 0 Then Return_Med.ON_HOLD = SQL.Rdr.Item(14)
                            ' Date columns are converted through Cmn_NonSQL.REturn_Date rather
                            ' than assigned directly.
                            If SQL.Rdr.Item(15).ToString.Length > 0 Then Return_Med.HOLD_DATE = Cmn_NonSQL.REturn_Date(SQL.Rdr.Item(15))
                            If SQL.Rdr.Item(16).ToString.Length > 0 And Return_Med.BRAND_NAME.Trim.Length = 0 Then Return_Med.BRAND_NAME = SQL.Rdr.Item(16)
                            If SQL.Rdr.Item(17).ToString.Length > 0 And Return_Med.IMPRINT.Trim.Length = 0 Then Return_Med.IMPRINT = SQL.Rdr.Item(17)
                            If SQL.Rdr.Item(18).ToString.Length > 0 Then Return_Med.AM_RECEIVED = SQL.Rdr.Item(18)
                            If SQL.Rdr.Item(19).ToString.Length > 0 Then Return_Med.PM_RECEIVED = SQL.Rdr.Item(19)
                            If SQL.Rdr.Item(20).ToString.Length > 0 Then Return_Med.SP_RECEIVED = SQL.Rdr.Item(20)
                            If SQL.Rdr.Item(21).ToString.Length > 0 Then Return_Med.HS_RECEIVED = SQL.Rdr.Item(21)
                            If SQL.Rdr.Item(22).ToString.Length > 0 Then Return_Med.START_DATE = Cmn_NonSQL.REturn_Date(SQL.Rdr.Item(22))
                            If SQL.Rdr.Item(23).ToString.Length > 0 Then Return_Med.END_DATE = Cmn_NonSQL.REturn_Date(SQL.Rdr.Item(23))
                            If SQL.Rdr.Item(24).ToString.Length > 0 And Return_Med.MAIN_INDICATION.Trim.Length = 0 Then Return_Med.MAIN_INDICATION = SQL.Rdr.Item(24)
                            If SQL.Rdr.Item(25).ToString.Length > 0 And Return_Med.RX_NOTE.Trim.Length = 0 Then Return_Med.RX_NOTE = SQL.Rdr.Item(25)
                            If SQL.Rdr.Item(26).ToString.Length > 0 Then Return_Med.SPC_PROCESS = SQL.Rdr.Item(26)
                            If SQL.Rdr.Item(27).ToString.Length > 0 And Return_Med.GENERIC.Trim.Length = 0 Then Return_Med.GENERIC = SQL.Rdr.Item(27)
                            If SQL.Rdr.Item(28).ToString.Length > 0 Then Return_Med.PROFILE_ONLY = SQL.Rdr.Item(28)
                            If SQL.Rdr.Item(29).ToString.Length > 0 Then Return_Med.Manual_Input = SQL.Rdr.Item(29).ToString
                            ' Each HOA value is read as text and then passed to
                            ' Cmn_NonSQL.Format_HOA along with a time of its own slot: 08:00 for
                            ' AM, 11:30 for PM, 17:30 for SP and 20:00 for HS.
                            If SQL.Rdr.Item(30).ToString.Length > 0 Then Return_Med.AM_HOA = SQL.Rdr.Item(30).ToString : Return_Med.AM_HOA = Cmn_NonSQL.Format_HOA(Return_Med.AM_HOA, "08:00")
                            If SQL.Rdr.Item(31).ToString.Length > 0 Then Return_Med.PM_HOA = SQL.Rdr.Item(31).ToString : Return_Med.PM_HOA = Cmn_NonSQL.Format_HOA(Return_Med.PM_HOA, "11:30")
                            If SQL.Rdr.Item(32).ToString.Length > 0 Then Return_Med.SP_HOA = SQL.Rdr.Item(32).ToString : Return_Med.SP_HOA = Cmn_NonSQL.Format_HOA(Return_Med.SP_HOA, "17:30")
                            If SQL.Rdr.Item(33).ToString.Length > 0 Then Return_Med.HS_HOA = SQL.Rdr.Item(33).ToString : Return_Med.HS_HOA = Cmn_NonSQL.Format_HOA(Return_Med.HS_HOA, "20:00")
                            If SQL.Rdr.Item(34).ToString.Length > 0 Then Return_Med.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(SQL.Rdr.Item(34))
                            If SQL.Rdr.Item(35).ToString.Length > 0 And Return_Med.Cautionary_Statement.Trim.Length = 0 Then Return_Med.Cautionary_Statement = SQL.Rdr.Item(35)
                            If SQL.Rdr.Item(36).ToString.Length > 0 Then Return_Med.Presc_ID = SQL.Rdr.Item(36)
                            ' CUSTOM1 to CUSTOM3 are not selected, so they keep whatever values
                            ' the caller passed in.
                            If SQL.Rdr.Item(37).ToString.Length > 0 Then Return_Med.Lng_Instr = SQL.Rdr.Item(37)
                        End If
                        ' The reader is closed before the connection is closed below.
                        SQL.Rdr.Close()
                    End If
                Else
                    ' -1 in Med_No tells the caller that no key found exactly one row. The other
                    ' fields are left as they came in.
                    Return_Med.Med_No = -1
                End If
                SQL.Conn.Close()
            End If
        End If

        ' Dispose runs on every path that returns normally, including when IDNO is not positive
        ' and no connection was attempted.
        SQL.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod().Name, StartTime, "")
        Return Return_Med
    End Function

End Class
