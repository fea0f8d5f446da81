' Builds serial-list export files from print history tables, with helpers that read medication
' lines and PRN cell counts. Two generators exist: the Old one walks patient/printout pairs
' through HISTORY, HIST_SERIAL, HIST_DETAIL and HIST_SOFTFILE, while the New one walks call
' timestamps through HISTORY and VFA_PAGES. The New one also pulls medication lines from
' Return_Med_List_From_History and PRN cell counts from Get_PRN_Nb_Cells. Both gather lines in a
' list that starts with a "T SERIAL_LIST" header and write each line through
' Cmn_NonSQL.AES_Encrypt to the output file. If nothing beyond that header was gathered, they show
' a message instead. Build_Search_TextLine_From_Text_F_Line is a separate formatter that turns an
' F line into a comma-delimited search string.
Imports System.Data.SQLite
Imports System.Data.SqlClient
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' For each patient/printout pair in Data, emits per-sheet blocks: an F line, then an "HDR:"
    ''' line whose fields are joined by "### ", then M lines. STD label types are grouped by sheet
    ''' count, and other label types are grouped by PRN drug name. Returns True only when the file
    ''' was written.
    ''' </summary>
    Public Function SNList_File_Generate_Old(ByVal Data As List(Of SNList_Data_Struc), ByVal Output_File As String, ByVal DB_To_Use As String) As Boolean
        ' Two connections are used so that queries on SQL_Connector_1 can run while
        ' SQL_Connector_2 still holds an open reader over the history rows.
        Dim SQL_Connector_1 As New SQL_Connectors(1)
        Dim SQL_Connector_2 As New SQL_Connectors(1)

        Dim i As Integer
        Dim NB_Results As Integer
        Dim NB_Sheets As Integer
        Dim Sheet_List As New List(Of String)
        Dim PrevCall_Tstmp_1 As String = ""
        Dim PrevCall_Tstmp_2 As String = ""
        Dim Serials_Line As String = ""
        Dim Sheet_No As Integer = 0
        Dim SN_List As New List(Of String)
        Dim Prn_Details As Common.SQL_Cls.PRN_Serials_Struc
        Dim PRN_Serials_List As New List(Of Common.SQL_Cls.PRN_Serials_Struc)
        Dim Softfile_Line As String
        Dim Success As Boolean

        ' And evaluates both calls, so both connections are always attempted, and the body runs
        ' only when both open.
        If OpenConnection2(SQL_Connector_1.Conn, DB_To_Use, True, False) And OpenConnection2(SQL_Connector_2.Conn, DB_To_Use, True, False) Then
            SQL_Connector_1.Cmd = SQL_Connector_1.Conn.CreateCommand
            SQL_Connector_2.Cmd = SQL_Connector_2.Conn.CreateCommand

            ' Per-item state (sheet counter, serial accumulator, sheet list) is reset here, but
            ' SN_List keeps growing across all items.
            For k = 0 To Data.Count - 1
                Sheet_No = 0
                Serials_Line = ""
                Softfile_Line = ""
                Sheet_List.Clear()

                SQL_Connector_2.Cmd.Parameters.Clear()
                ' The patient is upper-cased here and compared against UPPER(NAME) in each query,
                ' so the name match ignores case.
                SQL_Connector_2.Cmd.Parameters.AddWithValue("@PATIENT", Data(k).Patient.ToUpper)
                SQL_Connector_2.Cmd.Parameters.AddWithValue("@PRTFILE", Data(k).PRTFile)

                ' The COUNT(DISTINCT ...) form depends on the application's major version: 10 and
                ' later counts distinct column tuples, while earlier versions count distinct
                ' values of the columns concatenated with ||.
                If My.Application.Info.Version.Major >= 10 Then
                    SQL_Connector_2.Cmd.CommandText = "SELECT COUNT(DISTINCT NAME,LABEL_TYPE,FILENAME,F_LINE,FACILITY,SERIAL) "
                Else
                    SQL_Connector_2.Cmd.CommandText = "SELECT COUNT(DISTINCT NAME || LABEL_TYPE || FILENAME || F_LINE || FACILITY ||SERIAL) "
                End If
                SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " FROM HISTORY T1, HIST_SERIAL T2"
                SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP  "
                SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND UPPER(NAME) = @PATIENT "
                SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND T1.FILENAME = @PRTFILE"
                ' NB_Results is the number of distinct history/serial combinations for this
                ' patient and printout; zero skips the item entirely.
                NB_Results = SQL_Connector_2.Cmd.ExecuteScalar

                If NB_Results <> 0 Then
                    ' Parameters are not cleared here, so @PATIENT and @PRTFILE stay bound, and
                    ' the @TS parameters added below are added on top of them.
                    SQL_Connector_2.Cmd.CommandText = "SELECT DISTINCT CALL_TSTMP "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " FROM HISTORY T1"
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   WHERE UPPER(NAME) = @PATIENT "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND T1.FILENAME = @PRTFILE"
                    SQL_Connector_2.Reader = SQL_Connector_2.Cmd.ExecuteReader
                    Dim List_of_Call_Tstmp As New List(Of String)
                    While SQL_Connector_2.Reader.Read
                        List_of_Call_Tstmp.Add(Return_TimeStamp(SQL_Connector_2.Reader, 0))
                    End While
                    SQL_Connector_2.Reader.Close()

                    SQL_Connector_2.Cmd.CommandText = "SELECT COUNT(DATERANGE) "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " FROM HIST_DETAIL "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " WHERE CALL_TSTMP IN ("
                    ' Builds a parameterised IN list with one @TSi parameter per call timestamp.
                    ' Each parameter is followed by a comma, so three timestamps give
                    ' "@TS0,@TS1,@TS2," before the closing text.
                    For i = 0 To List_of_Call_Tstmp.Count - 1
                        SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "@TS" & i & ","
                        SQL_Connector_2.Cmd.Parameters.AddWithValue("@TS" & i, List_of_Call_Tstmp(i))
                    Next
                    ' The empty-string literal after the trailing comma closes the IN list so the
                    ' SQL stays valid without trimming the last comma.
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "'')"
                    NB_Sheets = SQL_Connector_2.Cmd.ExecuteScalar

                    SQL_Connector_2.Cmd.CommandText = "SELECT DISTINCT T1.DATERANGE, LABEL_TYPE, T3.SERIAL"
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " FROM HIST_DETAIL T1, HISTORY T2, HIST_SERIAL T3"
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND T2.CALL_TSTMP = T3.CALL_TSTMP "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND UPPER(NAME) = @PATIENT "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND T2.FILENAME = @PRTFILE"
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " ORDER BY T2.LABEL_TYPE, T3.SHEET_NO"
                    SQL_Connector_2.Reader = SQL_Connector_2.Cmd.ExecuteReader

                    While SQL_Connector_2.Reader.Read
                        If SQL_Connector_2.Reader(1).ToString = "STD" Then
                            ' For STD rows this adds NB_Results / NB_Sheets minus one placeholder
                            ' entries ahead of the date range. For example, 6 results over 2
                            ' sheets runs j from 2 to 3 and adds two "Header Page Only" entries.
                            For j = 2 To NB_Results / NB_Sheets
                                Sheet_List.Add("Header Page Only ### ")
                            Next
                        End If
                        Sheet_List.Add((SQL_Connector_2.Reader(0) + "### "))
                    End While
                    SQL_Connector_2.Reader.Close()

                    SQL_Connector_2.Cmd.CommandText = "SELECT DISTINCT NAME, LABEL_TYPE, FILENAME, F_LINE, FACILITY, SERIAL, T1.CALL_TSTMP "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " FROM HISTORY T1, HIST_SERIAL T2"
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP  "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND UPPER(NAME) = @PATIENT "
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & "   AND T1.FILENAME = @PRTFILE"
                    ' Ordering by CALL_TSTMP keeps all rows of one call together, which the PRN
                    ' branch relies on to process each call once, and the sheet counter relies on
                    ' to group consecutive STD sheets.
                    SQL_Connector_2.Cmd.CommandText = SQL_Connector_2.Cmd.CommandText & " ORDER BY T1.CALL_TSTMP, T1.LABEL_TYPE, SHEET_NO"
                    SQL_Connector_2.Reader = SQL_Connector_2.Cmd.ExecuteReader

                    ' The header line is added only once, on the first item that has results,
                    ' because SN_List persists across items.
                    If SN_List.Count = 0 Then SN_List.Add("T SERIAL_LIST")
                    While SQL_Connector_2.Reader.Read
                        PrevCall_Tstmp_1 = Return_TimeStamp(SQL_Connector_2.Reader, 6)

                        ' SQL_Connector_1's parameters are rebuilt for every history row, which
                        ' also drops the @SERIAL added by the previous row.
                        SQL_Connector_1.Cmd.Parameters.Clear()
                        SQL_Connector_1.Cmd.Parameters.AddWithValue("@CALL_TSTMP", PrevCall_Tstmp_1)
                        SQL_Connector_1.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_SOFTFILE WHERE CALL_TSTAMP = @CALL_TSTMP"
                        ' Calls with no HIST_SOFTFILE lines are skipped, since the output blocks
                        ' are built from those lines.
                        If CInt(SQL_Connector_1.Cmd.ExecuteScalar) > 0 Then
                            If SQL_Connector_2.Reader(1) = "STD" Then

                                ' NB_Sheets is recomputed per call as detail rows per distinct
                                ' date range, overwriting the value counted earlier. For example,
                                ' 6 detail rows over 2 date ranges gives 3 sheets per group.
                                SQL_Connector_1.Cmd.CommandText = "select count(*) / count(distinct daterange)  from hist_detail where call_tstmp = @CALL_TSTMP"
                                NB_Sheets = SQL_Connector_1.Cmd.ExecuteScalar

                                ' Serials are accumulated until Sheet_No reaches NB_Sheets. With 3
                                ' sheets, rows with serials A, B and C build "A B C ", and the
                                ' block is emitted on the third row.
                                Sheet_No = Sheet_No + 1
                                Serials_Line = Serials_Line + (SQL_Connector_2.Reader(5) + " ")
                                If Sheet_No = NB_Sheets Then
                                    Sheet_No = 0
                                    Dim DateRange As String = ""
                                    SQL_Connector_1.Cmd.Parameters.AddWithValue("@SERIAL", SQL_Connector_2.Reader(5))
                                    SQL_Connector_1.Cmd.CommandText = "SELECT DATERANGE from hist_detail where call_tstmp = @CALL_TSTMP AND SERIAL = @SERIAL"
                                    ' The date range comes from the detail row of the last serial
                                    ' in the group.
                                    DateRange = SQL_Connector_1.Cmd.ExecuteScalar
                                    SQL_Connector_1.Cmd.CommandText = "SELECT LINE FROM HIST_SOFTFILE T1 WHERE CALL_TSTAMP = @CALL_TSTMP ORDER BY T1.SEQ"
                                    SQL_Connector_1.Reader = SQL_Connector_1.Cmd.ExecuteReader
                                    While SQL_Connector_1.Reader.Read
                                        Softfile_Line = SQL_Connector_1.Reader(0)
                                        ' Blank softfile lines are ignored; M lines are copied as
                                        ' they are, and every other line starts a new block.
                                        If Softfile_Line.Trim.Length > 0 Then
                                            If Softfile_Line.Substring(0, 1) = "M" Then
                                                SN_List.Add(Softfile_Line)
                                            Else
                                                SN_List.Add(SQL_Connector_2.Reader(3))
                                                ' HDR fields in order: name, label type, facility,
                                                ' accumulated serials, date range, then the softfile
                                                ' line itself. Serials_Line is emptied afterwards,
                                                ' so only the first non-M line of the group carries
                                                ' the serials.
                                                SN_List.Add("HDR:### " + SQL_Connector_2.Reader(0) + "### " + SQL_Connector_2.Reader(1) + "### " + SQL_Connector_2.Reader(4) + "### " + Serials_Line + "### " + DateRange + "### " + (SQL_Connector_1.Reader(0)).ToString)
                                                Serials_Line = ""
                                            End If
                                        End If
                                    End While

                                    SQL_Connector_1.Reader.Close()

                                End If

                            Else
                                'DO HIST PRN

                                If PrevCall_Tstmp_2 <> PrevCall_Tstmp_1 Then
                                    Dim Prev_Drug_Name As String = ""
                                    PRN_Serials_List.Clear()
                                    Prn_Details.Serials = ""
                                    Prn_Details.NB_Cells = 0
                                    ' Rows are ordered by drug name so equal names are adjacent.
                                    ' Each group is flushed into PRN_Serials_List when the name
                                    ' changes, and the last group is flushed after the loop. For
                                    ' example, (S1,DrugA,2), (S2,DrugA,1), (S3,DrugB,4) give DrugA
                                    ' "S1 S2 " with 3 cells and DrugB "S3 " with 4 cells.
                                    SQL_Connector_1.Cmd.CommandText = "SELECT SERIAL, PRN_DRUG_NAME, PRN_NB_CELLS from hist_detail where call_tstmp = @CALL_TSTMP ORDER BY 2"
                                    SQL_Connector_1.Reader = SQL_Connector_1.Cmd.ExecuteReader
                                    While SQL_Connector_1.Reader.Read
                                        If SQL_Connector_1.Reader(1) <> Prev_Drug_Name Then
                                            If Prev_Drug_Name <> "" Then
                                                PRN_Serials_List.Add(Prn_Details)
                                                Prn_Details.Serials = ""
                                                Prn_Details.NB_Cells = 0
                                            End If
                                            Prn_Details.PRN_Drug_Name = SQL_Connector_1.Reader(1)
                                        End If
                                        Prn_Details.Serials += SQL_Connector_1.Reader(0) + " "
                                        Prn_Details.NB_Cells += SQL_Connector_1.Reader(2)
                                        Prev_Drug_Name = SQL_Connector_1.Reader(1)
                                    End While
                                    SQL_Connector_1.Reader.Close()
                                    PRN_Serials_List.Add(Prn_Details)

                                    SQL_Connector_1.Cmd.CommandText = "SELECT LINE,SEQ FROM HIST_SOFTFILE T1 WHERE CALL_TSTAMP = @CALL_TSTMP ORDER BY T1.SEQ"
                                    SQL_Connector_1.Reader = SQL_Connector_1.Cmd.ExecuteReader
                                    While SQL_Connector_1.Reader.Read
                                        Softfile_Line = SQL_Connector_1.Reader(0)
                                        If Softfile_Line.Trim.Length > 0 Then
                                            If Softfile_Line.Substring(0, 1) = "M" Then
                                                Dim M_Line As Non_SQL.M_Line_Struc
                                                ' Each M line is parsed, and its RX_Name selects the
                                                ' PRN group. Each matching group emits the F line,
                                                ' an HDR line carrying that group's serials and cell
                                                ' total, and the M line itself.
                                                M_Line = Read_M_Line(Softfile_Line, False)
                                                For j = 0 To PRN_Serials_List.Count - 1
                                                    If PRN_Serials_List(j).PRN_Drug_Name = M_Line.RX_Name Then
                                                        SN_List.Add(SQL_Connector_2.Reader(3))
                                                        SN_List.Add("HDR:### " + SQL_Connector_2.Reader(0) + "### " + SQL_Connector_2.Reader(1) + "### " + SQL_Connector_2.Reader(4) + "### " + PRN_Serials_List(j).Serials + "### " + PRN_Serials_List(j).NB_Cells.ToString + "### " + (SQL_Connector_1.Reader(0)).ToString)
                                                        SN_List.Add(Softfile_Line)
                                                    End If
                                                Next

                                            End If
                                        End If
                                    End While
                                    SQL_Connector_1.Reader.Close()
                                    ' Records the call as processed so later rows with the same
                                    ' timestamp skip this block.
                                    PrevCall_Tstmp_2 = PrevCall_Tstmp_1

                                End If


                            End If
                        End If
                    End While
                    SQL_Connector_2.Reader.Close()

                End If
            Next
            SQL_Connector_1.Conn.Close()
            SQL_Connector_2.Conn.Close()
        End If

        ' Success stays False unless the file is written below.
        Success = False

        ' More than one entry means at least one line beyond the "T SERIAL_LIST" header was
        ' gathered.
        If SN_List.Count > 1 Then
            Dim Output_File_Local As String
            Output_File_Local = Output_File
            ' Opening with append set to False creates or empties the file first; it is then
            ' reopened in append mode and each list entry is written as one line through
            ' AES_Encrypt.
            Dim objWriter As New System.IO.StreamWriter(Output_File_Local, False)
            objWriter.Close()
            objWriter.Dispose()

            objWriter = New System.IO.StreamWriter(Output_File_Local, True)
            For L = 0 To SN_List.Count - 1
                objWriter.WriteLine(Cmn_NonSQL.AES_Encrypt(SN_List(L)))
            Next
            objWriter.Close()
            objWriter.Dispose()
            Success = True
        Else
            MsgBox("No Serials Found for the Printouts Selected")
            Success = False
        End If

        SQL_Connector_1.Dispose()
        SQL_Connector_2.Dispose()
        Return Success

    End Function
    ''' <summary>
    ''' Returns the text lines of the medications packed for one call timestamp, optionally limited
    ''' to one serial, sorted and formatted through Cmn_NonSQL.Build_TextLine_From_M_Line. An empty
    ''' list is returned if the connection fails or nothing matches.
    ''' </summary>
    Public Function Return_Med_List_From_History(ByVal DB_To_USe As String, ByVal Call_Tstmp As String, Optional ByVal Serial As String = "") As List(Of String)
        Dim SQL_Connector_1 As New SQL_Connectors(1)
        Dim Page_List As New List(Of String)
        Dim Line_List As New List(Of String)
        Dim VFA_GUID_List As New List(Of String)
        Dim Sort_M_Lines As New List(Of Non_SQL.M_Line_Struc)
        Dim M_Line As Non_SQL.M_Line_Struc

        Dim FileNo As Integer = 0

        If OpenConnection2(SQL_Connector_1.Conn, DB_To_USe, True, False) Then
            SQL_Connector_1.Cmd = SQL_Connector_1.Conn.CreateCommand
            ' Collects the medication GUIDs in the blister packs of the matching pages; the
            ' optional serial filter narrows this to one page set.
            SQL_Connector_1.Cmd.CommandText = " SELECT DISTINCT MED_GUID, FILENO FROM VFA_BLISTER T1, VFA_PAGES T2 "
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " WHERE t1.pack_guid = t2.pack_guid "
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " and t2.TSTAMP = @CALL_TSTMP"
            SQL_Connector_1.Cmd.Parameters.AddWithValue("@CALL_TSTMP", Call_Tstmp)
            If Serial.Trim.Length > 0 Then
                SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " and t2.SERIAL = @SERIAL"
                SQL_Connector_1.Cmd.Parameters.AddWithValue("@SERIAL", Serial)
            End If
            SQL_Connector_1.Reader = SQL_Connector_1.Cmd.ExecuteReader
            While SQL_Connector_1.Reader.Read
                ' FileNo keeps the value from the last row read; it stays 0 when no rows match.
                FileNo = SQL_Connector_1.Reader(1)
                VFA_GUID_List.Add(SQL_Connector_1.Reader(0))
            End While
            SQL_Connector_1.Reader.Close()

            ' Loads the stored file lines for that FileNo from HIST_FILEDATA in SEQ order.
            SQL_Connector_1.Cmd.CommandText = " SELECT  DATA from hist_filedata_root t1, hist_filedata t2 "
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " WHERE filename = '" & FileNo.ToString & "'"
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " and t1.file_seq = t2.file_seq "
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " ORDER BY SEQ"
            SQL_Connector_1.Reader = SQL_Connector_1.Cmd.ExecuteReader
            While SQL_Connector_1.Reader.Read
                Page_List.Add(CStr(SQL_Connector_1.Reader(0)))
            End While
            SQL_Connector_1.Reader.Close()

            Dim Line As String = ""
            For j = 0 To Page_List.Count - 1
                Try
                    Line = Page_List(j)
                    ' Only lines starting with "m" or "M" are considered; the leading letter is
                    ' stripped before parsing, and the line is kept when its Guid is one of the
                    ' collected medication GUIDs.
                    If Line.Trim.Length > 0 AndAlso UCase(Line.Chars(0)) = "M" Then
                        Line = Line.Substring(1, Len(Line) - 1)
                        M_Line = Read_M_Line(Line, False)
                        For k = 0 To VFA_GUID_List.Count - 1
                            If M_Line.Guid = VFA_GUID_List(k) Then
                                Sort_M_Lines.Add(M_Line)
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try


            Next
            SQL_Connector_1.Conn.Close()
        End If
        SQL_Connector_1.Dispose()

        ' Sorting uses the default ordering of M_Line_Struc before each entry is turned back into
        ' a text line.
        Sort_M_Lines.Sort()
        For j = 0 To Sort_M_Lines.Count - 1
            Line_List.Add(Cmn_NonSQL.Build_TextLine_From_M_Line(Sort_M_Lines(j)))
        Next
        Sort_M_Lines.Clear()
        Page_List.Clear()
        VFA_GUID_List.Clear()
        Return Line_List
    End Function

    ''' <summary>
    ''' Returns the PRN_NB_CELLS value of the HIST_DETAIL row for one call timestamp and serial,
    ''' opening and closing its own connection on every call. It returns an empty string when the
    ''' connection cannot be opened.
    ''' </summary>
    Public Function Get_PRN_Nb_Cells(ByVal DB_To_USe As String, ByVal Call_Tstmp As String, ByVal Serial As String) As String
        Dim SQL_Connector_1 As New SQL_Connectors(1)
        Dim Nb_Cells As String = ""
        If OpenConnection2(SQL_Connector_1.Conn, DB_To_USe, True, False) Then
            SQL_Connector_1.Cmd = SQL_Connector_1.Conn.CreateCommand
            SQL_Connector_1.Cmd.CommandText = " SELECT PRN_NB_CELLS FROM HIST_DETAIL"
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " WHERE CALL_TSTMP = @CALL_TSTMP"
            SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " and SERIAL = @SERIAL"
            SQL_Connector_1.Cmd.Parameters.AddWithValue("@CALL_TSTMP", Call_Tstmp)
            SQL_Connector_1.Cmd.Parameters.AddWithValue("@SERIAL", Serial)
            Nb_Cells = SQL_Connector_1.Cmd.ExecuteScalar
            SQL_Connector_1.Conn.Close()
        End If
        SQL_Connector_1.Dispose()
        Return Nb_Cells
    End Function
    ''' <summary>
    ''' Newer generator: for each call timestamp, emits one block per page that has a serial. Each
    ''' block has the F line, an HDR line ending in "###NEW", and the medication lines from
    ''' Return_Med_List_From_History for that serial.
    ''' </summary>
    Public Function SNList_File_Generate_New(ByVal Call_Tstmp_List As List(Of String), ByVal Output_File As String, ByVal DB_To_Use As String) As Boolean
        Dim SQL_Connector_1 As New SQL_Connectors(1)
        Dim Call_Tstmp As String = ""
        Dim SN_List As New List(Of String)
        Dim Success As Boolean

        If OpenConnection2(SQL_Connector_1.Conn, DB_To_Use, True, False) Then
            SQL_Connector_1.Cmd = SQL_Connector_1.Conn.CreateCommand

            ' The header is always added once the connection opens, so the later Count > 1 test
            ' means at least one page row was found.
            SN_List.Add("T SERIAL_LIST")

            For k = 0 To Call_Tstmp_List.Count - 1
                SQL_Connector_1.Cmd.Parameters.Clear()
                SQL_Connector_1.Cmd.Parameters.AddWithValue("@CALL_TSTMP", Call_Tstmp_List(k).ToString)
                SQL_Connector_1.Cmd.CommandText = "SELECT DISTINCT NAME, LABEL_TYPE, FILENAME, F_LINE, FACILITY, SERIAL, T1.CALL_TSTMP, PACK_DATES "
                SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " FROM HISTORY T1, VFA_PAGES T2"
                SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " WHERE T1.CALL_TSTMP = T2.TSTAMP  "
                SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & "   AND T1.CALL_TSTMP = @CALL_TSTMP"
                ' Pages without a serial are excluded, and ordering by PAGENO keeps the blocks in
                ' page order.
                SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & "   AND T2.SERIAL <> ''"
                SQL_Connector_1.Cmd.CommandText = SQL_Connector_1.Cmd.CommandText & " ORDER BY T1.CALL_TSTMP, T2.PAGENO"
                SQL_Connector_1.Reader = SQL_Connector_1.Cmd.ExecuteReader

                While SQL_Connector_1.Reader.Read
                    Call_Tstmp = Return_TimeStamp(SQL_Connector_1.Reader, 6)
                    SN_List.Add(SQL_Connector_1.Reader(3))

                    ' PRN pages put the cell count from Get_PRN_Nb_Cells in the fifth HDR field,
                    ' while other label types put PACK_DATES there. In both cases the name is
                    ' repeated as the last field before "###NEW".
                    If SQL_Connector_1.Reader(1).ToString = "PRN" Then
                        SN_List.Add("HDR:### " + SQL_Connector_1.Reader(0) + "### " + SQL_Connector_1.Reader(1) + "### " + SQL_Connector_1.Reader(4) + "### " + (SQL_Connector_1.Reader(5)).ToString + "### " + Get_PRN_Nb_Cells(DB_To_Use, Call_Tstmp, SQL_Connector_1.Reader(5)) + "### " + (SQL_Connector_1.Reader(0)).ToString + "###NEW")
                    Else
                        SN_List.Add("HDR:### " + SQL_Connector_1.Reader(0) + "### " + SQL_Connector_1.Reader(1) + "### " + SQL_Connector_1.Reader(4) + "### " + (SQL_Connector_1.Reader(5)).ToString + "### " + (SQL_Connector_1.Reader(7)).ToString + "### " + (SQL_Connector_1.Reader(0)).ToString + "###NEW")
                    End If
                    ' The helper opens its own connection, so it can run while this connection's
                    ' reader is still open.
                    SN_List.AddRange(Return_Med_List_From_History(DB_To_Use, Call_Tstmp, SQL_Connector_1.Reader(5)))
                End While


                SQL_Connector_1.Reader.Close()

            Next
            SQL_Connector_1.Conn.Close()
        End If

        Success = False
        ' As in the Old generator, the file is first emptied and then appended to, and each line
        ' passes through AES_Encrypt.
        If SN_List.Count > 1 Then
            Dim Output_File_Local As String
            Output_File_Local = Output_File
            Dim objWriter As New System.IO.StreamWriter(Output_File_Local, False)
            objWriter.Close()
            objWriter.Dispose()

            objWriter = New System.IO.StreamWriter(Output_File_Local, True)
            For L = 0 To SN_List.Count - 1
                objWriter.WriteLine(Cmn_NonSQL.AES_Encrypt(SN_List(L)))
            Next
            objWriter.Close()
            objWriter.Dispose()
            Success = True
        Else
            MsgBox("No Serials Found for the Printouts Selected")
            Success = False
        End If
        SQL_Connector_1.Dispose()
        Return Success

    End Function
    ''' <summary>
    ''' Parses an F line with the given default days and joins selected fields with commas, wrapped
    ''' in "%" on both ends.
    ''' </summary>
    Public Function Build_Search_TextLine_From_Text_F_Line(ByVal Orig_F_line As String, ByVal Dflt_days As Integer) As String
        Dim NowValue = Now()
        Dim F_Line As Non_SQL.F_Line_Struc

        F_Line = Read_F_Line(Orig_F_line, False, Dflt_days)
        ' Commas inside text fields become "&comma", so commas only separate fields; for example
        ' "X,Y" becomes "X&commaY". FileNo, BirthDate and FirstDay_Text are inserted without that
        ' replacement.
        Return "%" & F_Line.FileNo & "," & F_Line.LastName.Replace(",", "&comma") & "," & F_Line.FirstName.Replace(",", "&comma") & "," & F_Line.BirthName.Replace(",", "&comma") & "," & F_Line.BirthDate & "," & F_Line.Adr1.Replace(",", "&comma") & "," & F_Line.Adr2.Replace(",", "&comma") & "," & F_Line.City.Replace(",", "&comma") & "," & F_Line.State.Replace(",", "&comma") & "," & F_Line.Zip.Replace(",", "&comma") & "," & F_Line.Phone.Replace(",", "&comma") & "," & F_Line.FirstDay_Text & "%"
    End Function

End Class
