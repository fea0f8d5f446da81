''' <summary>
''' The print request of the manual interface: Print_Liste holds the patients and documents the
''' print selection chose, File_Creation writes them for DispBatch; Get_Groupings and
''' Get_Med_Intake give a patient's special intake times (GROUPS).
''' </summary>
Public Class PrintInfo

    ''' <summary>
    ''' One entry per patient. ID is the IDNO used by both queries and by Get_Groupings. Each
    ''' Boolean asks for one document. Pills, when not Nothing, limits the M lines to those PILL_NO
    ''' values. Empty_MAR has no document of its own and only changes how the MAR request is typed.
    ''' </summary>
    Public Structure Prt_List
        Dim ID As String
        Dim Label As Boolean
        Dim MAR As Boolean
        Dim POS As Boolean
        Dim MDC As Boolean
        Dim MVR As Boolean
        Dim RxList As Boolean
        Dim Profile As Boolean
        Dim PRN_Sheet As Boolean
        Dim MFR As Boolean
        Dim CDR As Boolean
        Dim CSMDR As Boolean
        Dim MOR As Boolean
        Dim POC As Boolean
        Dim Empty_MAR As Boolean
        Dim LASTNAME As String
        Dim FIRSTNAME As String
        Dim PID As String
        Dim Pills() As String
    End Structure

    Public Print_Liste As New List(Of Prt_List)
    ''' <summary>SPC_PROCESS to INTAKE_TIMES of the patient Get_Groupings last read.</summary>
    Private Groupings As New Dictionary(Of String, String)

    ''' <summary>The documents of a patient and their request types (as Reprint names them).</summary>
    Private Shared Function Documents(P As Prt_List) As List(Of String)
        ' The order here is the order in which a patient's requests are written. Empty_MAR is not
        ' checked here, so Empty_MAR without MAR produces no request.
        Documents = New List(Of String)
        If P.Label Then Documents.Add("STD")
        If P.MAR Then Documents.Add("MAR")
        If P.POS Then Documents.Add("POS")
        If P.MDC Then Documents.Add("MDC")
        If P.MVR Then Documents.Add("MVR")
        If P.RxList Then Documents.Add("RXLIST")
        If P.Profile Then Documents.Add("PROFILE")
        If P.PRN_Sheet Then Documents.Add("PRN")
        If P.MFR Then Documents.Add("MFR")
        If P.CDR Then Documents.Add("CDR")
        If P.CSMDR Then Documents.Add("CSMDR")
        If P.MOR Then Documents.Add("MOR")
        If P.POC Then Documents.Add("POC")
    End Function

    ''' <summary>
    ''' Writes the print request of Liste for DispBatch (DataDir\DISPMANUAL.TXT, encrypted as Reprint
    ''' writes its requests): for each patient and chosen document its F line, "T type" ("T BLANK_M7"
    ''' for an empty MAR), "I MANUAL|time" and the M lines of its medications (the selected pills
    ''' when Pills is set).
    ''' </summary>
    Public Sub File_Creation(Liste As List(Of Prt_List), Start_Date As Date, Num_Days As String, Fill_Date As Date)
        Dim FileName As String = Global.Common.SQL_Cls.DataDir & "\DISPMANUAL.TXT"
        ' An empty list returns before the pending-file check, so no message is shown.
        If Liste.Count = 0 Then Exit Sub
        ' An existing file counts as an unprinted request. The writer below opens with append
        ' False, so this check keeps that request from being overwritten.
        If IO.File.Exists(FileName) Then
            MsgBox("A print request is still waiting to be printed, try again later")
            Exit Sub
        End If
        Dim Lines As New List(Of String)
        Dim Stamp As String = Format(Now, "yyyy-MM-dd HH:mm:ss")
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        ' If the connection fails, nothing is written.
        If Not Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then SQL.Dispose() : Exit Sub
        SQL.Cmd = SQL.Conn.CreateCommand
        For Each P As Prt_List In Liste
            ' Cleared per patient. The one @IDNO parameter then serves both the PATIENT and the
            ' MEDS query of that patient.
            SQL.Cmd.Parameters.Clear()
            SQL.Cmd.Parameters.AddWithValue("@IDNO", P.ID)
            SQL.Cmd.CommandText = "SELECT LASTNAME, FIRSTNAME, BIRTHNAME, BIRTHDATE, ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, LANGUAGE, LOCATION, " &
                "FACILITY_ID, ALLERGIES, DIAGNOSIS, OTHER_INFO, SEX, PATIENT_DOCTOR, INTAKE_TIMES, CUSTOM_SET, AM_RECEIVED, PM_RECEIVED, " &
                "SP_RECEIVED, HS_RECEIVED, CONFIG_NAME, IDNO, PATIENT_DR_ID, COMMENT FROM PATIENT WHERE IDNO = @IDNO"
            Dim F As New List(Of String)
            SQL.Rdr = SQL.Cmd.ExecuteReader
            If SQL.Rdr.Read Then
                ' The 28 columns are read by position in SELECT order. Commas become "&44;" so a
                ' value cannot split the comma-joined F line, and CRLF becomes a space so the
                ' record stays on one line.
                For I As Integer = 0 To 27
                    F.Add(SQL.Rdr(I).ToString.Replace(",", "&44;").Replace(vbCrLf, " "))
                Next
            End If
            SQL.Rdr.Close()
            ' A patient whose IDNO is not found adds no lines at all.
            If F.Count = 0 Then Continue For
            ' Read_F_Line's order: file, names, birth, address, phone, first day, days, language ...
            Dim F_Line As String = "F" & String.Join(",", {"MANUAL"}.Concat(F.GetRange(0, 10)).Concat({Format(Start_Date, "yyyy-MM-dd"), Num_Days}).
                Concat(F.GetRange(10, 14)).Concat({Format(Fill_Date, "yyyy-MM-dd"), F(24), "0", F(25), F(26), F(27)}))

            ' Must run before the MEDS loop, because Get_Med_Intake reads the Groupings filled
            ' here. It replaces them for each patient.
            Get_Groupings(CInt(P.ID))
            Dim M_Lines As New List(Of String)
            ' Ordered by PILL_NO, so the M lines follow pill order.
            SQL.Cmd.CommandText = "SELECT PILL_NO, RXNO, NAME, DRUG_FORM, DESCRIPTION, INSTRUCTIONS, PRESCRIBER, INTAKE_TIME, NDC, REPEATABILITY, " &
                "MANUFACTURER, BRAND_NAME, SIDE_EFFECTS, PRN_QTY, START_DATE, END_DATE, HOLD_DATE, SPC_PROCESS, IMPRINT, GENERIC_NAME, " &
                "MAIN_INDICATION, PROFILE_ONLY, AM_HOA, PM_HOA, SP_HOA, HS_HOA, CAUTION, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3 " &
                "FROM MEDS WHERE IDNO = @IDNO ORDER BY PILL_NO"
            SQL.Rdr = SQL.Cmd.ExecuteReader
            While SQL.Rdr.Read
                ' The match is on the exact PILL_NO text. Pills Nothing keeps every medication.
                If P.Pills IsNot Nothing AndAlso Not P.Pills.Contains(SQL.Rdr("PILL_NO").ToString) Then Continue While
                Dim M As Common.Non_SQL.M_Line_Struc = Cmn_NonSQL.Reset_M_Line()
                M.MI_MEDNO = CInt(SQL.Rdr("PILL_NO"))
                M.Rx_No = SQL.Rdr("RXNO").ToString
                M.RX_Name = SQL.Rdr("NAME").ToString
                M.RX_Form = SQL.Rdr("DRUG_FORM").ToString
                M.RX_Desc = SQL.Rdr("DESCRIPTION").ToString
                M.Rx_Instr = SQL.Rdr("INSTRUCTIONS").ToString.Replace(vbCrLf, " ")
                M.RX_Prescriber = SQL.Rdr("PRESCRIBER").ToString
                M.RX_Intake_Code = SQL.Rdr("INTAKE_TIME").ToString
                M.Rx_NDCNo = SQL.Rdr("NDC").ToString
                ' Val turns empty or non-numeric text into 0 and reads only a leading number, so
                ' "3 refills" gives 3.
                M.Refills = CInt(Val(SQL.Rdr("REPEATABILITY").ToString))
                M.Drug_Mfg = SQL.Rdr("MANUFACTURER").ToString
                M.Brand_Name = SQL.Rdr("BRAND_NAME").ToString
                M.Side_Effects = SQL.Rdr("SIDE_EFFECTS").ToString.Replace(vbCrLf, " ")
                M.Qty_PRN = CInt(Val(SQL.Rdr("PRN_QTY").ToString))
                ' Each date column is passed with its own second value: the request's start date,
                ' 12/31/2099 for the end, and 1/1/1900 for the hold.
                M.Rx_StartDate = Cmn_NonSQL.REturn_Date(SQL.Rdr("START_DATE"), Start_Date)
                M.Rx_EndDate = Cmn_NonSQL.REturn_Date(SQL.Rdr("END_DATE"), #12/31/2099#)
                M.HoldUntil_Date = Cmn_NonSQL.REturn_Date(SQL.Rdr("HOLD_DATE"), #1/1/1900#)
                M.Med_Grouping = SQL.Rdr("SPC_PROCESS").ToString
                ' Uses the patient's GROUPS intake times for this grouping, or "" when the
                ' grouping has none.
                M.Custom_Intake_Time = Get_Med_Intake(M.Med_Grouping, "")
                M.Rx_Imprint = SQL.Rdr("IMPRINT").ToString
                M.Generic_Name = SQL.Rdr("GENERIC_NAME").ToString
                M.Main_Indication = SQL.Rdr("MAIN_INDICATION").ToString
                M.Profile_Only = SQL.Rdr("PROFILE_ONLY").ToString
                M.AM_HOA = SQL.Rdr("AM_HOA").ToString
                M.PM_HOA = SQL.Rdr("PM_HOA").ToString
                M.SP_HOA = SQL.Rdr("SP_HOA").ToString
                M.HS_HOA = SQL.Rdr("HS_HOA").ToString
                M.Cautionary_Statement = SQL.Rdr("CAUTION").ToString.Replace(vbCrLf, " ")
                M.Lng_Instr = SQL.Rdr("LNG_INSTR").ToString.Replace(vbCrLf, " ")
                M.Custom1 = SQL.Rdr("CUSTOM1").ToString
                M.Custom2 = SQL.Rdr("CUSTOM2").ToString
                M.Custom3 = SQL.Rdr("CUSTOM3").ToString
                ' The M lines are built once per patient and reused for every chosen document.
                M_Lines.Add(Cmn_NonSQL.Build_TextLine_From_M_Line(M))
            End While
            SQL.Rdr.Close()

            For Each Doc As String In Documents(P)
                Lines.Add(F_Line)
                Lines.Add("T " & If(Doc = "MAR" And P.Empty_MAR, "BLANK_M7", Doc))
                Lines.Add("IMANUAL|" & Stamp)
                Lines.AddRange(M_Lines)
            Next
        Next
        SQL.Conn.Close()
        SQL.Dispose()
        ' If no patient was found, no file is written.
        If Lines.Count = 0 Then Exit Sub
        Dim W As New IO.StreamWriter(FileName, False)
        ' The whole request is joined with CRLF and encrypted as one string.
        W.Write(Cmn_NonSQL.AES_Encrypt(String.Join(vbCrLf, Lines))) : W.Close() : W.Dispose()
    End Sub

    Public Sub Get_Groupings(IDNO As Integer)
        ' Cleared first, so a patient without GROUPS rows does not inherit the previous patient's
        ' times.
        Groupings.Clear()
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT SPC_PROCESS, INTAKE_TIMES FROM GROUPS WHERE IDNO = @IDNO"
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            ' A failing read is ignored, leaving Groupings empty or only partly filled.
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader
                While SQL.Rdr.Read
                    ' The key is trimmed to match the Trim in Get_Med_Intake. If SPC_PROCESS
                    ' appears twice, the last row wins.
                    Groupings(SQL.Rdr(0).ToString.Trim) = SQL.Rdr(1).ToString
                End While
                SQL.Rdr.Close()
            Catch ex As Exception
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

    ''' <summary>The intake times grouped for SPC_Process, or Default when it has none.</summary>
    Public Function Get_Med_Intake(SPC_Process As String, [Default] As String) As String
        ' A Nothing SPC_Process returns Default.
        If SPC_Process IsNot Nothing AndAlso Groupings.ContainsKey(SPC_Process.Trim) Then Return Groupings(SPC_Process.Trim)
        Return [Default]
    End Function

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
