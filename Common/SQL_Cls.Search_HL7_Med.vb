' Looks up one medication row for a patient in the MEDS table of the manual-interface database and
' returns it as a Med_Info_Struc. It tries one identifying key after another until exactly one row
' matches. Search_HL7_Med starts from an existing Med_Info_Struc and lets the stored row replace
' its fields. Search_Med_From_M_Line starts from an M_Line_Struc and mostly lets the stored row
' fill gaps. Both count matches with COUNT(*) first and read the row only when the count is one,
' reusing the last WHERE tail tried. A Med_No of -1 in the result marks a failed open or a missing
' or ambiguous match.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.SQLite
Partial Public Class SQL_Cls
    Implements IDisposable
#Region "Variables"

#End Region

    ''' <summary>
    ''' rv starts as Med_Line, so any field not read back from the row (Guid, Custom1 to Custom3,
    ''' Custom_Intake_Time) keeps the caller's value. When a match is found, every other listed
    ''' field is overwritten from the database.
    ''' </summary>
    Public Function Search_HL7_Med(ByVal Med_Line As Non_SQL.Med_Info_Struc, ByVal Interface_Name As String) As Non_SQL.Med_Info_Struc
        Dim Start_Time As DateTime = Now
        ' Holds the connection, command and reader used throughout. It is disposed at label 7000,
        ' which both early exits and the normal end pass through.
        Dim SCC_SQL As New SQL_Connectors(1)
        Dim rv As Non_SQL.Med_Info_Struc
        Dim Rec_Count As Integer = 0
        Dim FLine2 As String = ""

        rv = Med_Line
        Dim SQl_String As String = ""
        ' A zero or negative IDNO skips all database work and returns the input unchanged; Med_No
        ' is not set to -1 here.
        If Med_Line.IDNO <= 0 Then GoTo 7000
        ' A failed open marks the result with Med_No -1 and jumps past the Try, so the Finally
        ' that closes the connection does not run for this case.
        If OpenConnection2(SCC_SQL.Conn, Manual_Interface_DataBase, True, False) = False Then
            rv.Med_No = -1
            GoTo 7000
        End If
        Try
        SCC_SQL.Cmd = SCC_SQL.Conn.CreateCommand

        ' Every count query shares this prefix. IDNO is concatenated as text while the search
        ' values are bound as parameters, and FLine2 supplies the tail that is later reused for
        ' the row fetch.
        SQl_String = "SELECT COUNT(*) FROM MEDS WHERE IDNO = " & Med_Line.IDNO.ToString & " AND "

        ' The IDNO test always holds here because non-positive IDNO has already left, so only
        ' Med_No > 0 decides. When the pill number alone gives exactly one row, no other key is
        ' tried.
        If Med_Line.IDNO >= 0 And Med_Line.Med_No > 0 Then
            'First Look for pill_NO
            FLine2 = " PILL_NO = " & Med_Line.Med_No.ToString
            SCC_SQL.Cmd.CommandText = SQl_String & FLine2
            Rec_Count = SCC_SQL.Cmd.ExecuteScalar
        End If

        ' Each later key runs only while Rec_Count is not 1, so zero matches and several matches
        ' both fall through. For example, if PILL_NO matches 2 rows, the prescription number is
        ' tried next.
        If Med_Line.RXNO.Trim.Length > 0 And Rec_Count <> 1 Then
            If Interface_Name.StartsWith("QS") Then
                FLine2 = " TRIM(LEADING '0' FROM RXNO) = @RXNO"
                ' For QS interfaces leading zeros are dropped on both sides, so "000123" matches
                ' a stored "123" or "0123" but not "4123".
                SCC_SQL.Cmd.Parameters.AddWithValue("@RXNO", Med_Line.RXNO.TrimStart("0"))
                SCC_SQL.Cmd.CommandText = SQl_String & FLine2
                Rec_Count = SCC_SQL.Cmd.ExecuteScalar
            Else
                FLine2 = " RXNO = @RXNO"
                ' Parameters are added to the same command and never cleared, so the final SELECT
                ' still carries the parameter its reused FLine2 refers to.
                SCC_SQL.Cmd.Parameters.AddWithValue("@RXNO", Med_Line.RXNO)
                SCC_SQL.Cmd.CommandText = SQl_String & FLine2
                Rec_Count = SCC_SQL.Cmd.ExecuteScalar
            End If
        End If
        If Rec_Count <> 1 Then
            ' Drug form ZZT is matched on its instructions text, case-insensitively, because UPPER
            ' is applied to the column and ToUpper to the value. This runs whether or not a
            ' prescription number was given.
            If Med_Line.DRUG_FORM = "ZZT" Then
                FLine2 = " UPPER(INSTRUCTIONS) = @INSTR"
                SCC_SQL.Cmd.Parameters.AddWithValue("@INSTR", Med_Line.INSTRUCTIONS.ToUpper)
                SCC_SQL.Cmd.CommandText = SQl_String & FLine2
                Rec_Count = SCC_SQL.Cmd.ExecuteScalar
            End If
        End If



        ' NDC and then name are the last keys, compared the same case-insensitive way. Empty
        ' values skip their step.
        If Med_Line.NDC.Trim.Length > 0 And Rec_Count <> 1 Then
            FLine2 = " UPPER(NDC) = @NDC"
            SCC_SQL.Cmd.Parameters.AddWithValue("@NDC", Med_Line.NDC.ToUpper)
            SCC_SQL.Cmd.CommandText = SQl_String & FLine2
            Rec_Count = SCC_SQL.Cmd.ExecuteScalar
        End If
        If Med_Line.NAME.Trim.Length > 0 And Rec_Count <> 1 Then
            FLine2 = " UPPER(NAME) = @NAME"
            SCC_SQL.Cmd.Parameters.AddWithValue("@NAME", Med_Line.NAME.ToUpper)
            SCC_SQL.Cmd.CommandText = SQl_String & FLine2
            Rec_Count = SCC_SQL.Cmd.ExecuteScalar
        End If

        ' After a hit every later step is skipped, so FLine2 still holds the clause that produced
        ' the count of one and the SELECT fetches that same row. If no step ran at all, Rec_Count
        ' is still 0 and the Else branch sets -1.
        If Rec_Count = 1 Then
            SCC_SQL.Cmd.CommandText = "SELECT IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, "
            SCC_SQL.Cmd.CommandText &= " DRUG_FORM, Side_Effects, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, IMPRINT, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, "
            SCC_SQL.Cmd.CommandText &= " START_DATE, END_DATE, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, GENERIC_NAME, PROFILE_ONLY, MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, "
            ' The column order fixes the reader indexes used below. PRESCRIBER is listed at both
            ' index 7 and index 37.
            SCC_SQL.Cmd.CommandText &= " HS_HOA, ORIG_RX_DATE, CAUTION, PRESC_ID, PRESCRIBER, LNG_INSTR FROM MEDS WHERE IDNO = " & Med_Line.IDNO.ToString & " AND "
            SCC_SQL.Cmd.CommandText &= FLine2
            Try
                SCC_SQL.Rdr = SCC_SQL.Cmd.ExecuteReader
            Catch Er As Exception
                ' A reader failure is reported with the method name and SQL text, and the field
                ' copy is skipped. rv then keeps the input values, including Med_No, and the
                ' Finally still closes the connection.
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SCC_SQL.Cmd.CommandText, Er.Message)
                GoTo 6000
            End Try

            ' Only the first row is read; the count check above limits the WHERE to one row.
            If SCC_SQL.Rdr.Read = True Then
                rv.IDNO = SCC_SQL.Rdr(0)
                rv.Med_No = SCC_SQL.Rdr(1)
                rv.RXNO = SCC_SQL.Rdr(2)
                rv.NDC = SCC_SQL.Rdr(3)
                rv.NAME = SCC_SQL.Rdr(4)
                rv.DESCRIPTION = SCC_SQL.Rdr(5)
                rv.MANUFACTURER = SCC_SQL.Rdr(6)
                rv.PRESCRIBER = SCC_SQL.Rdr(7)
                ' If converting the stored value to REFILLS throws, REFILLS becomes 0 without any
                ' error report.
                Try
                    rv.REFILLS = SCC_SQL.Rdr(8).ToString
                Catch  'Don't show error...something might have gone different this time

                    rv.REFILLS = 0
                End Try
            rv.INSTRUCTIONS = SCC_SQL.Rdr(9)
            rv.INTAKE_Code = SCC_SQL.Rdr(10)
            rv.DRUG_FORM = SCC_SQL.Rdr(11)
            rv.Side_Effects = SCC_SQL.Rdr(12)
            rv.PRN_QTY = SCC_SQL.Rdr(13)
            rv.ON_HOLD = SCC_SQL.Rdr(14)
            ' Dates here go through REturn_Date with the raw reader value and no fallback
            ' argument, unlike Search_Med_From_M_Line.
            rv.HOLD_DATE = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(15))
            rv.BRAND_NAME = SCC_SQL.Rdr(16)
            rv.IMPRINT = SCC_SQL.Rdr(17)
            rv.AM_RECEIVED = SCC_SQL.Rdr(18)
            rv.PM_RECEIVED = SCC_SQL.Rdr(19)
            rv.SP_RECEIVED = SCC_SQL.Rdr(20)
            rv.HS_RECEIVED = SCC_SQL.Rdr(21)
            rv.START_DATE = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(22))
            rv.END_DATE = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(23))
            rv.MAIN_INDICATION = SCC_SQL.Rdr(24)
            rv.RX_NOTE = SCC_SQL.Rdr(25)
            rv.SPC_PROCESS = SCC_SQL.Rdr(26)
            rv.GENERIC = SCC_SQL.Rdr(27)
            rv.PROFILE_ONLY = SCC_SQL.Rdr(28)
            rv.Manual_Input = SCC_SQL.Rdr(29).ToString
            rv.AM_HOA = SCC_SQL.Rdr(30).ToString
            ' Each of the four administration slots is read as text and then passed to Format_HOA
            ' with its own default time: 08:00, 11:30, 17:30 and 20:00.
            rv.AM_HOA = Cmn_NonSQL.Format_HOA(rv.AM_HOA, "08:00")
            rv.PM_HOA = SCC_SQL.Rdr(31).ToString
            rv.PM_HOA = Cmn_NonSQL.Format_HOA(rv.PM_HOA, "11:30")
            rv.SP_HOA = SCC_SQL.Rdr(32).ToString
            rv.SP_HOA = Cmn_NonSQL.Format_HOA(rv.SP_HOA, "17:30")
            rv.HS_HOA = SCC_SQL.Rdr(33).ToString
            rv.HS_HOA = Cmn_NonSQL.Format_HOA(rv.HS_HOA, "20:00")
            rv.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(34))
            rv.Cautionary_Statement = SCC_SQL.Rdr(35)
            rv.Presc_ID = SCC_SQL.Rdr(36)
            ' This replaces the PRESCRIBER value taken from index 7 with a trimmed copy of the
            ' second PRESCRIBER column.
            rv.PRESCRIBER = SCC_SQL.Rdr(37).ToString.Trim
            rv.Lng_Instr = SCC_SQL.Rdr(38).ToString.Trim
            End If
            ' The reader is closed before the Finally closes the connection.
            SCC_SQL.Rdr.Close()
        Else
            ' A missing or ambiguous match returns the input fields with Med_No -1.
            rv.Med_No = -1
        End If
        Finally
            SCC_SQL.Conn.Close()
        End Try
6000:
7000:   SCC_SQL.Dispose()
        ' Elapsed time is logged on every path that reaches label 7000, including the early exits.
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")

        Return rv
    End Function
    ''' <summary>
    ''' The result is built from the message line first and then overlaid with the stored row.
    ''' Patient_IDNO, not a field of Med_Line, supplies the patient filter.
    ''' </summary>
    Public Function Search_Med_From_M_Line(ByVal Med_Line As Non_SQL.M_Line_Struc, ByVal Interface_Name As String, ByVal Patient_IDNO As Integer) As Non_SQL.Med_Info_Struc
        Dim Start_Time As DateTime = Now
        Dim SCC_SQL As New SQL_Connectors(1)
        Dim rv As New Non_SQL.Med_Info_Struc
        Dim FLine2 As String = ""
        rv.AM_RECEIVED = Med_Line.AM_Receive_Time
        rv.BRAND_NAME = Med_Line.Brand_Name
        rv.MANUFACTURER = Med_Line.Drug_Mfg
        rv.GENERIC = Med_Line.Generic_Name
        rv.HS_RECEIVED = Med_Line.HS_Receive_Time
        rv.MAIN_INDICATION = Med_Line.Main_Indication
        rv.PM_RECEIVED = Med_Line.PM_Receive_Time
        ' PRN_QTY is stored as text.
        rv.PRN_QTY = Med_Line.Qty_PRN.ToString
        Try
            ' If the incoming Refills value cannot be converted, REFILLS falls back to 0.
            rv.REFILLS = Med_Line.Refills
        Catch  'Don't show error...something might have gone different this time
            rv.REFILLS = 0
        End Try
        rv.DESCRIPTION = Med_Line.RX_Desc
        rv.END_DATE = Med_Line.Rx_EndDate
        rv.DRUG_FORM = Med_Line.RX_Form
        rv.IMPRINT = Med_Line.Rx_Imprint
        rv.INSTRUCTIONS = Med_Line.Rx_Instr
        rv.NAME = Med_Line.RX_Name
        rv.NDC = Med_Line.Rx_NDCNo
        rv.RXNO = Med_Line.Rx_No
        rv.PRESCRIBER = Med_Line.RX_Prescriber
        rv.START_DATE = Med_Line.Rx_StartDate
        rv.Side_Effects = Med_Line.Side_Effects
        rv.SP_RECEIVED = Med_Line.SP_Receive_Time
        rv.SPC_PROCESS = Med_Line.Med_Grouping
        rv.IDNO = Patient_IDNO
        rv.AM_HOA = Med_Line.AM_HOA
        rv.PM_HOA = Med_Line.PM_HOA
        rv.SP_HOA = Med_Line.SP_HOA
        rv.HS_HOA = Med_Line.HS_HOA
        rv.INTAKE_Code = Med_Line.RX_Intake_Code
        rv.RX_NOTE = ""
        ' REturn_Date gets the far-future literal as its second argument, here and for every
        ' stored date below.
        rv.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(Med_Line.Orig_Rx_Date, #12/31/2099#)
        rv.Cautionary_Statement = Med_Line.Cautionary_Statement
        ' These defaults cover fields the message line does not carry. Custom_Intake_Time is never
        ' read from the row, so it always comes back as "-- Standard --".
        rv.Custom_Intake_Time = "-- Standard --"
        rv.Presc_ID = Med_Line.Presc_ID
        rv.Lng_Instr = Med_Line.Lng_Instr
        rv.Custom1 = Med_Line.Custom1
        rv.Custom2 = Med_Line.Custom2
        rv.Custom3 = Med_Line.Custom3
        rv.Manual_Input = "N"
        rv.ON_HOLD = "False"
        rv.PROFILE_ONLY = "N"
        rv.Guid = Med_Line.Guid
        ' The message's Med_No is returned as-is only when Patient_IDNO is negative. A failed
        ' open, no unique match, or a row with an empty PILL_NO all leave -1.
        rv.Med_No = Med_Line.MI_MEDNO

        ' Only negative IDs skip the lookup; zero still queries the database.
        If Patient_IDNO < 0 Then GoTo 7000
        If OpenConnection2(SCC_SQL.Conn, Manual_Interface_DataBase, True, False) = False Then
            rv.Med_No = -1
            GoTo 7000
        End If
        Try
        SCC_SQL.Cmd = SCC_SQL.Conn.CreateCommand

        Dim Rec_Cnt As Integer = 0
        ' This text is a placeholder; it is replaced before the first execution.
        SCC_SQL.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS "

        ' The prescription number is tried first. ZZT instructions are tried only when Rx_No is
        ' blank, and there is no pill-number step here, unlike Search_HL7_Med.
        If Med_Line.Rx_No.Trim.Length > 0 Then
            If Interface_Name.StartsWith("QS") Then
                FLine2 = " WHERE TRIM(LEADING '0' FROM RXNO) = @RXNO AND IDNO = " & Patient_IDNO.ToString
                SCC_SQL.Cmd.Parameters.AddWithValue("@RXNO", Med_Line.Rx_No.TrimStart("0"))
            Else
                FLine2 = " WHERE RXNO = @RXNO AND IDNO = " & Patient_IDNO.ToString
                SCC_SQL.Cmd.Parameters.AddWithValue("@RXNO", Med_Line.Rx_No)
            End If
        ElseIf Med_Line.RX_Form = "ZZT" Then
            FLine2 = " WHERE UPPER(INSTRUCTIONS) = @INSTR AND IDNO = " & Patient_IDNO.ToString
            SCC_SQL.Cmd.Parameters.AddWithValue("@INSTR", Med_Line.Rx_Instr.ToUpper)
        End If
        ' With neither key present, Rec_Cnt stays 0 so that NDC and name decide.
        If FLine2 = "" Then
            Rec_Cnt = 0
        Else
            SCC_SQL.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS " & FLine2
            Rec_Cnt = SCC_SQL.Cmd.ExecuteScalar
        End If


        ' The fallbacks run only while there is no unique match. Each builds a full WHERE clause
        ' that includes the patient filter.
        If Rec_Cnt <> 1 And Med_Line.Rx_NDCNo.Trim.Length > 0 Then
            FLine2 = " WHERE UPPER(NDC) = @NDC AND IDNO = " & Patient_IDNO.ToString
            SCC_SQL.Cmd.Parameters.AddWithValue("@NDC", Med_Line.Rx_NDCNo.ToUpper)
            SCC_SQL.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS " & FLine2
            Rec_Cnt = SCC_SQL.Cmd.ExecuteScalar
        End If
        If Rec_Cnt <> 1 And Med_Line.RX_Name.Trim.Length > 0 Then
            FLine2 = " WHERE UPPER(NAME) = @NAME AND IDNO = " & Patient_IDNO.ToString
            SCC_SQL.Cmd.Parameters.AddWithValue("@NAME", Med_Line.RX_Name.ToUpper)
            SCC_SQL.Cmd.CommandText = "SELECT COUNT(*) FROM MEDS " & FLine2
            Rec_Cnt = SCC_SQL.Cmd.ExecuteScalar
        End If

        ' FLine2 already contains WHERE and the IDNO filter of the winning key. The column list
        ' has no second PRESCRIBER and adds CUSTOM1 to CUSTOM3, so indexes from 37 on differ from
        ' Search_HL7_Med.
        If Rec_Cnt = 1 Then
            SCC_SQL.Cmd.CommandText = "SELECT IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, "
            SCC_SQL.Cmd.CommandText &= " DRUG_FORM, Side_Effects, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, IMPRINT, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, "
            SCC_SQL.Cmd.CommandText &= " START_DATE, END_DATE, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, GENERIC_NAME, PROFILE_ONLY, MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, "
            SCC_SQL.Cmd.CommandText &= " HS_HOA, ORIG_RX_DATE, CAUTION, PRESC_ID, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3 FROM MEDS "
            SCC_SQL.Cmd.CommandText &= FLine2
            ' Med_No is preset to -1 so that a reader failure, no row, or an empty PILL_NO all
            ' leave the failure marker.
            rv.Med_No = -1
            Try
                SCC_SQL.Rdr = SCC_SQL.Cmd.ExecuteReader
            Catch Er As Exception
                ' The jump lands on the line that closes the reader only if it was assigned, since
                ' ExecuteReader may have thrown before Rdr was set.
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SCC_SQL.Cmd.CommandText, Er.Message)
                GoTo 6000
            End Try

            ' Empty stored columns are always skipped. Identity and descriptive fields only fill
            ' blanks left by the message, while PRN_QTY, ON_HOLD, dates, receive times,
            ' SPC_PROCESS, HOA slots, Cautionary_Statement and the custom fields replace incoming
            ' values whenever stored.
            If SCC_SQL.Rdr.Read = True Then
                If SCC_SQL.Rdr(0).ToString.Length > 0 Then
                    rv.IDNO = SCC_SQL.Rdr(0)
                End If
                If SCC_SQL.Rdr(1).ToString.Length > 0 Then
                    rv.Med_No = SCC_SQL.Rdr(1)
                End If
                If SCC_SQL.Rdr(2).ToString.Length > 0 And rv.RXNO.Trim.Length = 0 Then
                    rv.RXNO = SCC_SQL.Rdr(2).ToString
                End If
                If SCC_SQL.Rdr(3).ToString.Length > 0 And rv.NDC.Trim.Length = 0 Then
                    rv.NDC = SCC_SQL.Rdr(3).ToString
                End If
                If SCC_SQL.Rdr(4).ToString.Length > 0 And rv.NAME.Trim.Length = 0 Then
                    rv.NAME = SCC_SQL.Rdr(4).ToString
                End If
                If SCC_SQL.Rdr(5).ToString.Length > 0 And rv.DESCRIPTION.Trim.Length = 0 Then
                    rv.DESCRIPTION = SCC_SQL.Rdr(5).ToString
                End If
                If SCC_SQL.Rdr(6).ToString.Length > 0 And rv.MANUFACTURER.Trim.Length = 0 Then
                    rv.MANUFACTURER = SCC_SQL.Rdr(6).ToString
                End If
                If SCC_SQL.Rdr(7).ToString.Length > 0 And rv.PRESCRIBER.Trim.Length = 0 Then
                    rv.PRESCRIBER = SCC_SQL.Rdr(7).ToString
                End If
                ' Stored refills are used only when the incoming value is 0, and a failed
                ' conversion leaves 0.
                If SCC_SQL.Rdr(8).ToString.Length > 0 And rv.REFILLS = 0 Then
                    Try
                        rv.REFILLS = SCC_SQL.Rdr(8).ToString
                    Catch  'Don't show error...something might have gone different this time
                        rv.REFILLS = 0
                    End Try
                End If
                If SCC_SQL.Rdr(9).ToString.Length > 0 And rv.INSTRUCTIONS.Trim.Length = 0 Then
                    ' Stored instructions may hold several SIG entries separated by "##". For
                    ' "A##B##C", SIG_No 1 gives "B", while SIG_No 5 falls back to the first entry,
                    ' "A".
                    Dim SP() As String = Split(SCC_SQL.Rdr(9).ToString, "##")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.INSTRUCTIONS = SP(Med_Line.SIG_No)
                    Else
                        rv.INSTRUCTIONS = SP(0)
                    End If
                End If
                If SCC_SQL.Rdr(10).ToString.Length > 0 And rv.INTAKE_Code.Trim.Length = 0 Then
                    ' The intake fallback differs from the instructions one. For "A##B##C" with
                    ' SIG_No 5, the whole unsplit string "A##B##C" is kept.
                    Dim SP() As String = Split(SCC_SQL.Rdr(10).ToString, "##")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.INTAKE_Code = SP(Med_Line.SIG_No)
                    Else
                        rv.INTAKE_Code = SCC_SQL.Rdr(10).ToString
                    End If
                End If
                If SCC_SQL.Rdr(11).ToString.Length > 0 And rv.DRUG_FORM.Trim.Length = 0 Then
                    rv.DRUG_FORM = SCC_SQL.Rdr(11).ToString
                End If
                If SCC_SQL.Rdr(12).ToString.Length > 0 And rv.Side_Effects.Trim.Length = 0 Then
                    rv.Side_Effects = SCC_SQL.Rdr(12).ToString
                End If
                ' PRN quantity replaces the incoming value whenever the stored one is non-empty.
                If SCC_SQL.Rdr(13).ToString.Length > 0 Then
                    rv.PRN_QTY = SCC_SQL.Rdr(13).ToString
                End If
                If SCC_SQL.Rdr(14).ToString.Length > 0 Then
                    rv.ON_HOLD = SCC_SQL.Rdr(14).ToString
                End If
                If SCC_SQL.Rdr(15).ToString.Length > 0 Then
                    rv.HOLD_DATE = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(15).ToString, #12/31/2099#)
                End If
                If SCC_SQL.Rdr(16).ToString.Length > 0 And rv.BRAND_NAME.Trim.Length = 0 Then
                    rv.BRAND_NAME = SCC_SQL.Rdr(16).ToString
                End If
                If SCC_SQL.Rdr(17).ToString.Length > 0 And rv.IMPRINT.Trim.Length = 0 Then
                    rv.IMPRINT = SCC_SQL.Rdr(17).ToString
                End If
                If SCC_SQL.Rdr(18).ToString.Length > 0 Then
                    rv.AM_RECEIVED = SCC_SQL.Rdr(18).ToString
                End If
                If SCC_SQL.Rdr(19).ToString.Length > 0 Then
                    rv.PM_RECEIVED = SCC_SQL.Rdr(19).ToString
                End If
                If SCC_SQL.Rdr(20).ToString.Length > 0 Then
                    rv.SP_RECEIVED = SCC_SQL.Rdr(20).ToString
                End If
                If SCC_SQL.Rdr(21).ToString.Length > 0 Then
                    rv.HS_RECEIVED = SCC_SQL.Rdr(21).ToString
                End If
                If SCC_SQL.Rdr(22).ToString.Length > 0 Then
                    rv.START_DATE = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(22).ToString, #12/31/2099#)
                End If
                If SCC_SQL.Rdr(23).ToString.Length > 0 Then
                    rv.END_DATE = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(23).ToString, #12/31/2099#)
                End If
                If SCC_SQL.Rdr(24).ToString.Length > 0 And rv.MAIN_INDICATION.Trim.Length = 0 Then
                    rv.MAIN_INDICATION = SCC_SQL.Rdr(24).ToString
                End If
                If SCC_SQL.Rdr(25).ToString.Length > 0 And rv.RX_NOTE.Trim.Length = 0 Then
                    rv.RX_NOTE = SCC_SQL.Rdr(25).ToString
                End If
                If SCC_SQL.Rdr(26).ToString.Length > 0 Then
                    ' Special processing and the four HOA slots use "|" as their per-SIG
                    ' separator, with the same index-or-first-entry rule. This overwrites the
                    ' Med_Grouping value copied earlier.
                    Dim SP() As String = Split(SCC_SQL.Rdr(26).ToString, "|")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.SPC_PROCESS = SP(Med_Line.SIG_No)
                    Else
                        rv.SPC_PROCESS = SP(0)
                    End If
                End If
                If SCC_SQL.Rdr(27).ToString.Length > 0 And rv.GENERIC.Trim.Length = 0 Then
                    rv.GENERIC = SCC_SQL.Rdr(27).ToString
                End If
                If SCC_SQL.Rdr(28).ToString.Length > 0 Then
                    rv.PROFILE_ONLY = SCC_SQL.Rdr(28).ToString
                End If
                If SCC_SQL.Rdr(29).ToString.Length > 0 Then
                    rv.Manual_Input = SCC_SQL.Rdr(29).ToString
                End If
                ' HOA values are taken as stored here and are not passed through Format_HOA,
                ' unlike Search_HL7_Med.
                If SCC_SQL.Rdr(30).ToString.Length > 0 Then
                    Dim SP() As String = Split(SCC_SQL.Rdr(30).ToString, "|")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.AM_HOA = SP(Med_Line.SIG_No)
                    Else
                        rv.AM_HOA = SP(0)
                    End If
                End If
                If SCC_SQL.Rdr(31).ToString.Length > 0 Then
                    Dim SP() As String = Split(SCC_SQL.Rdr(31).ToString, "|")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.PM_HOA = SP(Med_Line.SIG_No)
                    Else
                        rv.PM_HOA = SP(0)
                    End If
                End If
                If SCC_SQL.Rdr(32).ToString.Length > 0 Then
                    Dim SP() As String = Split(SCC_SQL.Rdr(32).ToString, "|")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.SP_HOA = SP(Med_Line.SIG_No)
                    Else
                        rv.SP_HOA = SP(0)
                    End If
                End If
                If SCC_SQL.Rdr(33).ToString.Length > 0 Then
                    Dim SP() As String = Split(SCC_SQL.Rdr(33).ToString, "|")
                    If SP.Length >= Med_Line.SIG_No + 1 Then
                        rv.HS_HOA = SP(Med_Line.SIG_No)
                    Else
                        rv.HS_HOA = SP(0)
                    End If
                End If
                If SCC_SQL.Rdr(34).ToString.Length > 0 Then
                    rv.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(SCC_SQL.Rdr(34).ToString, #12/31/2099#)
                End If
                If SCC_SQL.Rdr(35).ToString.Length > 0 Then
                    rv.Cautionary_Statement = SCC_SQL.Rdr(35).ToString
                End If
                If SCC_SQL.Rdr(36).ToString.Length > 0 Then
                    rv.Presc_ID = SCC_SQL.Rdr(36)
                End If
                If SCC_SQL.Rdr(37).ToString.Length > 0 Then
                    rv.Lng_Instr = SCC_SQL.Rdr(37).ToString
                End If
                If SCC_SQL.Rdr(38).ToString.Length > 0 Then
                    rv.Custom1 = SCC_SQL.Rdr(38).ToString
                End If
                If SCC_SQL.Rdr(39).ToString.Length > 0 Then
                    rv.Custom2 = SCC_SQL.Rdr(39).ToString
                End If
                If SCC_SQL.Rdr(40).ToString.Length > 0 Then
                    rv.Custom3 = SCC_SQL.Rdr(40).ToString
                End If
            End If
6000:       If SCC_SQL.Rdr IsNot Nothing Then SCC_SQL.Rdr.Close()
        Else
            ' No unique match returns the message-derived fields with Med_No -1.
            rv.Med_No = -1
        End If
        Finally
            ' The connection is closed whether the lookup succeeded, found nothing or threw.
            SCC_SQL.Conn.Close()
        End Try
7000:   SCC_SQL.Dispose()
        ' Timing is logged for early exits as well as completed lookups.
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")

        Return rv
    End Function

End Class
