' Two generators rebuild an MVR text file from history stored in the database, and a parser turns
' one stored M line into a medication record. Each generator opens one connection through
' OpenConnection2 and reuses a single command for every entry of Liste, clearing its parameters
' each time. It buffers the returned lines and walks them in order, so an F line sets the context
' that the M lines after it are written against. Any exception jumps to Write_File, so the records
' collected up to that point are still written. The new generator encrypts every output line,
' while the old one writes plain text that it first sorts and deduplicates.
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' Each entry of Liste is a call timestamp. Its stored lines come back in SEQ order, and each M
    ''' line becomes "V|F&lt;last F body&gt;|&lt;M line&gt;". For example, "FSMITH|..." followed by
    ''' "M123|..." gives "V|FSMITH|...|M123|...". Rec1 is set only once, before the loop, so an M
    ''' line that comes before any F line of an entry reuses the previous entry's F body, or an
    ''' empty one at the start.
    ''' </summary>
    Public Sub MVR_File_Generate_New(Liste As List(Of String), Cfg As Non_SQL.Config_Struc, Db_To_Use As String, File As String, Label_type As String)
        ' T holds the start time that Log_Debug receives at the end.
        Dim T As Date = Now
        Dim SQLConn As New SQL_Connectors(1)
        Dim Final_Liste As New List(Of String)
        Dim Glb_Relation As New List(Of String)
        Dim File_To_Open As String
        Dim Rec1 As String
        Dim Rec2 As String
        Dim Rec_Type As String

        If File Is Nothing Then
            ' With no File given, the output goes to a fixed name under the machine-wide
            ' application data folder.
            File_To_Open = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Zentaza\ZENTAZA_MVR.TXT"
        Else
            File_To_Open = File
        End If
        Rec1 = ""
        ' If the connection cannot be opened, nothing is queried and Final_Liste stays empty, so
        ' the file is left untouched.
        If OpenConnection2(SQLConn.Conn, Db_To_Use, True, False) Then
            SQLConn.Cmd = SQLConn.Conn.CreateCommand


            For Q = 0 To Liste.Count - 1
                Try
                    SQLConn.Cmd.CommandText = "SELECT LINE FROM HIST_SOFTFILE T1, HISTORY T2 "
                    SQLConn.Cmd.CommandText &= " WHERE T1.CALL_TSTAMP = @Call_Tstamp"
                    SQLConn.Cmd.CommandText &= " AND T1.CALL_TSTAMP = T2.CALL_TSTMP"
                    ' When Label_type is "ALL", the filter clause is left out and the @Label_Type
                    ' parameter added below is simply never referenced.
                    If Not Label_type = "ALL" Then SQLConn.Cmd.CommandText &= " AND T2.LABEL_TYPE = @Label_Type"
                    SQLConn.Cmd.CommandText &= " ORDER BY T1.CALL_TSTAMP, T1.SEQ"
                    SQLConn.Cmd.Parameters.Clear()
                    SQLConn.Cmd.Parameters.AddWithValue("@Call_Tstamp", Liste(Q).ToString)
                    SQLConn.Cmd.Parameters.AddWithValue("@Label_Type", Label_type)
                    Glb_Relation.Clear()

                    SQLConn.Rdr = SQLConn.Cmd.ExecuteReader
                    ' The rows are buffered and the reader is closed before any line is parsed, so
                    ' no reader is open while the lines are handled.
                    While SQLConn.Rdr.Read
                        Glb_Relation.Add(SQLConn.Rdr(0))
                    End While
                    SQLConn.Rdr.Close()

                    For W = 0 To Glb_Relation.Count - 1
                        Rec2 = Glb_Relation(W)
                        ' Blank lines are skipped, and the first character, in either case, picks
                        ' the record type; lines that start with anything other than F or M are
                        ' dropped.
                        If Rec2.Trim.Length > 0 Then
                            If Rec2.Substring(0, 1).ToUpper = "F" Then
                                Rec_Type = Rec2.Substring(1, Rec2.Length - 1)
                                Read_F_Line(Rec_Type, Cfg.Std.Monthly_Fill, Cfg.Std.NbDays_Default)
                                Rec1 = Rec_Type
                            ElseIf Rec2.Substring(0, 1).ToUpper = "M" Then
                                Final_Liste.Add("V|F" & Rec1.ToString & "|" & Rec2)
                            End If
                        End If
                    Next

                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQLConn.Cmd.CommandText, ex.Message)
                    ' After the error is logged, the rest of Liste is skipped and so is the
                    ' connection Close; SQLConn.Dispose further down is the cleanup that still
                    ' runs.
                    GoTo Write_File
                End Try
            Next
            SQLConn.Conn.Close()
        End If
Write_File:
        ' The file is rewritten only when at least one record was collected.
        If Final_Liste.Count > 0 Then
            ' Opening with append set to False truncates the file, and the writer is then reopened
            ' in append mode, so the file ends up holding only this run's output.
            Dim Str As New StreamWriter(File_To_Open, False)
            Str.Close()
            Str.Dispose()
            Str = New StreamWriter(File_To_Open, True)

            ' The header and each record are encrypted one line at a time, so every line of the
            ' file is a separate ciphertext.
            Str.WriteLine(Cmn_NonSQL.AES_Encrypt("T MVR"))
            For I = 0 To Final_Liste.Count - 1
                Str.WriteLine(Cmn_NonSQL.AES_Encrypt(Final_Liste.Item(I)))
            Next

            Try
                ' Any failure while flushing or closing is swallowed, so the method still goes on
                ' to dispose the connection and log.
                Str.Flush()
                Str.Close()
                Str.Dispose()
            Catch ex As Exception
            End Try
            Final_Liste.Clear()
        End If
        SQLConn.Dispose()

        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T, "")

    End Sub



    ''' <summary>
    ''' For each entry, the lines of the stored file named by its File are read in SEQ order. An F
    ''' line opens a block only when it matches the entry's own Fline on last name, first name,
    ''' birth date, facility, first day and day count, and when its body differs from the last
    ''' matched body. The M lines of an open block are then filtered by label type, drug form and
    ''' hold date, and written as 17-field V records.
    ''' </summary>
    Public Sub MVR_File_Generate_Old(Liste As List(Of Non_SQL.MVR_Gen_Struc), Cfg As Non_SQL.Config_Struc, Db_To_Use As String, Optional File As String = Nothing)
        Dim T As Date = Now
        Dim SQLConn As New SQL_Connectors(1)
        Dim Nb_Qty_Dispensed As Integer
        Dim M_Record As New Non_SQL.M_Line_Struc
        Dim F_Record As New Non_SQL.F_Line_Struc
        Dim Counter As Integer
        Dim Final_Liste As New List(Of String)
        Dim Glb_Relation As New List(Of String)
        Dim File_To_Open As String
        Dim Rec1 As String
        Dim Rec2 As String
        Dim Rec_Type As String

        If File Is Nothing Then
            File_To_Open = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\Zentaza\ZENTAZA_MVR.TXT"
        Else
            File_To_Open = File
        End If
        Rec1 = ""
        If OpenConnection2(SQLConn.Conn, Db_To_Use, True, False) Then
            SQLConn.Cmd = SQLConn.Conn.CreateCommand


            For Q = 0 To Liste.Count - 1
                Try
                    SQLConn.Cmd.CommandText = "SELECT DATA FROM HIST_FILEDATA T1, HIST_FILEDATA_ROOT T2 "
                    SQLConn.Cmd.CommandText &= " WHERE T1.FILE_SEQ = T2.FILE_SEQ AND "
                    SQLConn.Cmd.CommandText &= " T2.FILENAME = @File_Name ORDER BY T1.SEQ"
                    SQLConn.Cmd.Parameters.Clear()
                    SQLConn.Cmd.Parameters.AddWithValue("@File_Name", Liste(Q).File)
                    Glb_Relation.Clear()

                    SQLConn.Rdr = SQLConn.Cmd.ExecuteReader
                    While SQLConn.Rdr.Read
                        Glb_Relation.Add(SQLConn.Rdr(0))
                    End While
                    SQLConn.Rdr.Close()

                    For W = 0 To Glb_Relation.Count - 1
                        Rec2 = Glb_Relation(W)
                        If Rec2.Trim.Length > 0 Then
                            If Rec2.Substring(0, 1).ToUpper = "F" Then
                                ' Each F line resets Counter to -1, so the M lines after a
                                ' non-matching F line fail the Counter >= 0 test. Counter is
                                ' declared as 0, so M lines before the first F line are not
                                ' excluded by that test.
                                Counter = -1
                                Rec_Type = Rec2.Substring(1, Rec2.Length - 1)
                                Dim OK_LNE As Non_SQL.F_Line_Struc = Read_F_Line(Liste(Q).Fline, Cfg.Std.Monthly_Fill, Cfg.Std.NbDays_Default)

                                F_Record = Read_F_Line(Rec_Type, Cfg.Std.Monthly_Fill, Cfg.Std.NbDays_Default)
                                ' Because of the Rec_Type <> Rec1 test, a second F line whose body
                                ' equals the last matched one leaves Counter at -1, and its M
                                ' lines are skipped. Rec1 carries over across list entries.
                                If OK_LNE.LastName = F_Record.LastName And Cmn_NonSQL.REturn_Date(OK_LNE.BirthDate, #12/31/2099#) = Cmn_NonSQL.REturn_Date(F_Record.BirthDate, #1/1/1900#) And OK_LNE.Facility = F_Record.Facility And OK_LNE.FirstName = F_Record.FirstName And OK_LNE.FirstDay = F_Record.FirstDay And OK_LNE.NbDays = F_Record.NbDays And Rec_Type <> Rec1 Then
                                    Counter += 1
                                    Rec1 = Rec_Type
                                End If
                            ElseIf Rec2.Substring(0, 1).ToUpper = "M" And Counter >= 0 Then
                                Rec_Type = Rec2.Substring(1, Rec2.Length - 1)
                                M_Record = Read_M_Line(Rec_Type, Cfg.Std.Force_Db_Desc)
                                ' "ALL" keeps every M line. "STD" keeps intake codes that contain
                                ' no "PRN" anywhere, and "PRN" keeps those that do. Any other
                                ' Label_Type keeps none, which also guarantees that Condition
                                ' below is never empty.
                                If Liste(Q).Label_Type = "ALL" Or (Liste(Q).Label_Type = "STD" And Not M_Record.RX_Intake_Code.Contains("PRN")) Or (Liste(Q).Label_Type = "PRN" And M_Record.RX_Intake_Code.Contains("PRN")) Then
                                    ' Only valid drug forms go through the hold-date check and are
                                    ' flagged "Y". Invalid forms are written with "N" and a
                                    ' quantity of 0, and only when MVR_All_Meds is set.
                                    If Cmn_NonSQL.Valid_Drug_Form(M_Record.RX_Form, Cfg.Common) Then
                                        ' The hold date must fall on or before the last day of the
                                        ' fill, which is FirstDay plus NbDays minus 1. For
                                        ' example, with NbDays 7 starting on day 1, a hold on day
                                        ' 7 passes and a hold on day 8 is dropped.
                                        If M_Record.HoldUntil_Date <= F_Record.FirstDay.AddDays(F_Record.NbDays - 1) Then
                                            Counter += 1
                                            ' Counter is 0 right after a matching F line, so only
                                            ' the first qualifying M line runs the COUNT query.
                                            ' Later M lines report 0, and the dispensed count
                                            ' appears once per fill.
                                            If Counter = 1 Then
                                                Dim Condition As String = ""
                                                If Liste(Q).Label_Type = "ALL" Then
                                                    Condition = "'STD','PRN'"
                                                ElseIf Liste(Q).Label_Type = "STD" Then
                                                    Condition = "'STD'"
                                                ElseIf Liste(Q).Label_Type = "PRN" Then
                                                    Condition = "'PRN'"
                                                End If
                                                SQLConn.Cmd.CommandText = "SELECT COUNT(*) "
                                                SQLConn.Cmd.CommandText &= " FROM HISTORY T1, HIST_DETAIL T2 "
                                                SQLConn.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP "
                                                ' Condition is built only from fixed quoted
                                                ' literals, which is why it is joined into the SQL
                                                ' text and not passed as a parameter.
                                                SQLConn.Cmd.CommandText &= " AND LABEL_TYPE IN (" & Condition & ")"
                                                SQLConn.Cmd.CommandText &= " AND T1.FILENAME = @File_Name "
                                                SQLConn.Cmd.CommandText &= " AND T1.F_LINE LIKE @F_Line"
                                                SQLConn.Cmd.Parameters.Clear()
                                                SQLConn.Cmd.Parameters.AddWithValue("@File_Name", Liste(Q).File.ToString)
                                                ' In LIKE, "_" matches any single character, so the
                                                ' stored F_LINE may differ from Fline in its first
                                                ' character only. For example, Fline "FSMITH|..."
                                                ' becomes the pattern "_SMITH|...". Any % or _
                                                ' inside the rest of Fline also acts as a wildcard.
                                                SQLConn.Cmd.Parameters.AddWithValue("@F_Line", "_" & Liste(Q).Fline.Substring(1, Liste(Q).Fline.Length - 1))
                                                Try
                                                    ' ExecuteScalar returns the COUNT as an object that
                                                    ' is converted implicitly to Integer. A failed query
                                                    ' logs the error and counts as 0 instead of ending
                                                    ' the entry.
                                                    Nb_Qty_Dispensed = SQLConn.Cmd.ExecuteScalar
                                                Catch ex As Exception
                                                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQLConn.Cmd.CommandText, ex.Message)
                                                    Nb_Qty_Dispensed = 0
                                                End Try
                                            Else
                                                Nb_Qty_Dispensed = 0
                                            End If
                                            ' The field order is V, facility, last name, first
                                            ' name, Rx number, first day as yyyyMMdd, day count,
                                            ' dispensed count, location, drug name, intake code,
                                            ' file number, flag, Rx quantity, matched F body, NDC
                                            ' and hold date as yyyy-MM-dd.
                                            Final_Liste.Add("V|" & Liste(Q).Facility.ToString & "|" & F_Record.LastName & "|" & F_Record.FirstName & "|" & M_Record.Rx_No & "|" & Format(F_Record.FirstDay, "yyyyMMdd") & "|" & F_Record.NbDays.ToString & "|" & Nb_Qty_Dispensed.ToString & "|" & F_Record.Location & "|" & M_Record.RX_Name & "|" & M_Record.RX_Intake_Code & "|" & F_Record.FileNo & "|Y|" & M_Record.RX_Qty.ToString & "|" & Rec1 & "|" & M_Record.Rx_NDCNo & "|" & Format$(M_Record.HoldUntil_Date, "yyyy-MM-dd"))
                                        End If
                                    ElseIf Cfg.Rpt.MVR_All_Meds Then
                                        Final_Liste.Add("V|" & Liste(Q).Facility & "|" & F_Record.LastName & "|" & F_Record.FirstName & "|" & M_Record.Rx_No & "|" & Format(F_Record.FirstDay, "yyyyMMdd") & "|" & F_Record.NbDays.ToString & "|0|" & F_Record.Location & "|" & M_Record.RX_Name & "|" & M_Record.RX_Intake_Code & "|" & F_Record.FileNo & "|N|" & M_Record.RX_Qty.ToString & "|" & Rec1 & "|" & M_Record.Rx_NDCNo & "|" & Format$(M_Record.HoldUntil_Date, "yyyy-MM-dd"))
                                    End If
                                End If

                            End If
                        End If
                    Next

                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SQLConn.Cmd.CommandText, ex.Message)
                    ' As in the new generator, an error stops the remaining entries, and whatever
                    ' was collected so far is still written.
                    GoTo Write_File
                End Try
            Next
            SQLConn.Conn.Close()
        End If
Write_File:
        ' Each pass sorts the list, removes the first adjacent duplicate it finds and restarts
        ' through Next_Loop. Only a pass with no duplicates reaches the write and Exit Do. For
        ' example, [b,a,b] sorts to [a,b,b], loses one b, and then [a,b] is written. With k
        ' duplicates, this takes k+1 passes.
        Do While Final_Liste.Count > 0
            Final_Liste.Sort()
            Dim Last As String = Final_Liste.Item(0)
            For I = 1 To Final_Liste.Count - 1
                If Final_Liste.Item(I) = Last Then
                    Final_Liste.RemoveAt(I)
                    GoTo Next_Loop
                End If
                Last = Final_Liste.Item(I)
            Next
            Dim Str As New StreamWriter(File_To_Open, False)
            Str.Close()
            Str.Dispose()
            Str = New StreamWriter(File_To_Open, True)

            ' Unlike the new generator, the header and records are written as plain text.
            Str.WriteLine("T MVR")
            For I = 0 To Final_Liste.Count - 1
                Str.WriteLine(Final_Liste.Item(I))
            Next

            Try
                Str.Flush()
                Str.Close()
                Str.Dispose()
            Catch ex As Exception
            End Try
            Final_Liste.Clear()
            Exit Do
Next_Loop:
        Loop
        SQLConn.Dispose()

        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T, "")

    End Sub

    ''' <summary>
    ''' Parses the body of an M line, without its leading M, field by field in a fixed order. Each
    ''' Get_Info call takes the next field from WORK_STR, so moving or removing a call shifts every
    ''' field after it. Blank fields are filled from the NDC lookup, and failed numeric conversions
    ''' fall back to defaults.
    ''' </summary>
    Public Function Read_M_Line(Line As String, Optional Force_DB_Desc As Boolean = False) As Non_SQL.M_Line_Struc
        Dim WORK_STR As String
        Dim M_Record As New Non_SQL.M_Line_Struc
        Dim NDC_Rec As New Non_SQL.NDCData_Struc
        Dim Int_1 As Short
        Dim WORK_STR_NO_Check As String
        Dim T As Date = Now
        Dim WORK_STR_2 As String = ""

        WORK_STR = Line
        ' The record starts from Reset_M_Line, so fields missing from a short line keep those
        ' defaults.
        M_Record = Cmn_NonSQL.Reset_M_Line

        'SEQ--------------------------------
        Get_Info(WORK_STR, M_Record.Rx_No, -1)
        Get_Info(WORK_STR, M_Record.RX_Name, -1)
        M_Record.Orig_Rx_NAme = M_Record.RX_Name
        Get_Info(WORK_STR, M_Record.RX_Form, -1)
        Get_Info(WORK_STR, M_Record.RX_Desc, -1)
        M_Record.Orig_Rx_Desc = M_Record.RX_Desc
        Try
            ' A missing quantity gives 0, and a non-numeric one throws during the implicit
            ' conversion and also gives 0.
            If Not Get_Info(WORK_STR, WORK_STR_2, -1) Then M_Record.RX_Qty = 0 Else M_Record.RX_Qty = WORK_STR_2
        Catch ex As Exception
            M_Record.RX_Qty = 0
        End Try
        Get_Info(WORK_STR, M_Record.Rx_Instr, -1)
        Get_Info(WORK_STR, M_Record.RX_Prescriber, -1)
        Get_Info(WORK_STR, M_Record.RX_Intake_Code, -1)

        Get_Info(WORK_STR, M_Record.Rx_NDCNo, -1)
        ' The NDC record is looked up as soon as its number is read, so the fallbacks both above
        ' and below can use it.
        NDC_Rec = Read_NDC(M_Record.Rx_NDCNo)

        ' Force_DB_Desc overwrites both descriptions whenever the database description is
        ' non-blank, whether or not Valid_Search is set.
        If Force_DB_Desc And NDC_Rec.Desc.Trim.Length > 0 Then
            M_Record.RX_Desc = NDC_Rec.Desc
            M_Record.Orig_Rx_Desc = NDC_Rec.Desc
        End If

        If NDC_Rec.Valid_Search Then
            ' The description falls back first to the NDC description and then to the NDC name.
            If M_Record.RX_Desc.Trim = "" Then M_Record.RX_Desc = NDC_Rec.Desc
            If M_Record.RX_Desc.Trim = "" Then M_Record.RX_Desc = NDC_Rec.Name
            If M_Record.RX_Name.Trim = "" Then M_Record.RX_Name = NDC_Rec.Name
            If M_Record.RX_Form.Trim.Length = 0 Then M_Record.RX_Form = NDC_Rec.Form
            M_Record.CSA_Schedule = NDC_Rec.CSA_Schedule
            M_Record.HD_Group = NDC_Rec.HD_Group
            M_Record.NDC_Custom1 = NDC_Rec.Custom1
            M_Record.NDC_Custom2 = NDC_Rec.Custom2
            M_Record.NDC_Custom3 = NDC_Rec.Custom3
        End If

        ' A missing refill count becomes "-1" and then 0. Values above 100 are capped at 99, and 0
        ' to 100 are kept, so "150" gives 99 and "100" stays 100. Text or a value beyond the Short
        ' range throws and gives 0.
        If Not Get_Info(WORK_STR, WORK_STR_2, -1) Then WORK_STR_2 = "-1"
        Try
            Int_1 = WORK_STR_2
            If Int_1 > 100 Then
                M_Record.Refills = 99
            ElseIf Int_1 < 0 Then
                M_Record.Refills = 0
            Else
                M_Record.Refills = Int_1
            End If
        Catch ex As Exception
            M_Record.Refills = 0
        End Try

        Get_Info(WORK_STR, M_Record.Copies, -1)
        Get_Info(WORK_STR, M_Record.Drug_Mfg, -1)
        If M_Record.Drug_Mfg.Trim = "" And NDC_Rec.Valid_Search Then M_Record.Drug_Mfg = NDC_Rec.Mfg
        Get_Info(WORK_STR, M_Record.Brand_Name, -1)
        If M_Record.Brand_Name.Trim = "" And NDC_Rec.Valid_Search Then M_Record.Brand_Name = NDC_Rec.Brand

        Get_Info(WORK_STR, M_Record.RX_Batch, -1)
        ' Batch and expiry fall back only when the retrieved NDC equals this record's NDC, not on
        ' Valid_Search.
        If M_Record.RX_Batch.Trim.Length = 0 And NDC_Rec.Retrieved_NDC = M_Record.Rx_NDCNo Then M_Record.RX_Batch = NDC_Rec.Batch
        Get_Info(WORK_STR, M_Record.RX_Expiry, -1)
        If M_Record.RX_Expiry.Trim.Length = 0 And NDC_Rec.Retrieved_NDC = M_Record.Rx_NDCNo Then M_Record.RX_Expiry = NDC_Rec.Expiry
        Get_Info(WORK_STR, M_Record.Presc_First_Name, -1)
        Get_Info(WORK_STR, M_Record.Presc_Last_Name, -1)
        Get_Info(WORK_STR, M_Record.Presc_MI, -1)
        Get_Info(WORK_STR, M_Record.Presc_Adr1, -1)
        Get_Info(WORK_STR, M_Record.Presc_Adr2, -1)
        Get_Info(WORK_STR, M_Record.Presc_City, -1)
        Get_Info(WORK_STR, M_Record.Presc_State, -1)
        Get_Info(WORK_STR, M_Record.Presc_Zip, -1)
        Get_Info(WORK_STR, M_Record.Presc_Phone, -1)
        M_Record.Presc_Phone = Cmn_NonSQL.Format_Phone(M_Record.Presc_Phone)
        Get_Info(WORK_STR, M_Record.Side_Effects, -1)
        If M_Record.Side_Effects.Trim.Length = 0 And NDC_Rec.Valid_Search Then M_Record.Side_Effects = NDC_Rec.Side_Effects

        Try
            If Not Get_Info(WORK_STR, WORK_STR_2, -1) Then M_Record.Qty_PRN = 0 Else M_Record.Qty_PRN = WORK_STR_2
        Catch ex As Exception
            M_Record.Qty_PRN = 0
        End Try

        If Get_Info(WORK_STR, WORK_STR_2, -1) Then
            ' "NOT SET" gets the same fixed start date that REturn_Date is given as its fallback.
            If WORK_STR_2 = "NOT SET" Then M_Record.Rx_StartDate = #1/1/2013# Else M_Record.Rx_StartDate = Cmn_NonSQL.REturn_Date(WORK_STR_2, #1/1/2013#)
        End If
        Get_Info(WORK_STR, M_Record.Med_Grouping, -1)
        If M_Record.Med_Grouping.Trim.Length = 0 And NDC_Rec.SPC_Process.Trim.Length > 0 Then M_Record.Med_Grouping = NDC_Rec.SPC_Process
        ' This reclassification uses StartsWith, while the MVR label filter tests Contains "PRN".
        If M_Record.Med_Grouping = "STD" And M_Record.RX_Intake_Code.StartsWith("PRN") Then M_Record.Med_Grouping = "SEP"
        '*** Drug Imprint
        Get_Info(WORK_STR, M_Record.Rx_Imprint, -1)
        If M_Record.Rx_Imprint.Trim.Length = 0 And NDC_Rec.Valid_Search Then M_Record.Rx_Imprint = NDC_Rec.Imprint

        WORK_STR_NO_Check = ""
        ' These two fields are read into a throwaway variable only to keep the fields after them
        ' in place.
        Get_Info(WORK_STR, WORK_STR_NO_Check, -1)
        Get_Info(WORK_STR, WORK_STR_NO_Check, -1)
        Get_Info(WORK_STR, M_Record.AM_Receive_Time, -1)
        Get_Info(WORK_STR, M_Record.PM_Receive_Time, -1)
        Get_Info(WORK_STR, M_Record.SP_Receive_Time, -1)
        Get_Info(WORK_STR, M_Record.HS_Receive_Time, -1)
        '*** Generic Name
        Get_Info(WORK_STR, M_Record.Generic_Name, -1)
        ' The generic name falls back to the NDC value even when Valid_Search is false.
        If M_Record.Generic_Name.Trim.Length = 0 Then M_Record.Generic_Name = NDC_Rec.Generic
        '*** Main Indication
        Get_Info(WORK_STR, M_Record.Main_Indication, -1)
        If Get_Info(WORK_STR, WORK_STR_2, -1) Then
            If WORK_STR_2 = "NOT SET" Then M_Record.Rx_EndDate = #12/31/2099# Else M_Record.Rx_EndDate = Cmn_NonSQL.REturn_Date(WORK_STR_2, #12/31/2099#)
        End If
        Get_Info(WORK_STR, M_Record.Profile_Only, -1)
        ' Any value that is not exactly one character after trimming becomes "N".
        If M_Record.Profile_Only.Trim.Length = 0 Or M_Record.Profile_Only.Trim.Length > 1 Then M_Record.Profile_Only = "N"
        Get_Info(WORK_STR, WORK_STR_2, -1)
        ' A blank number leaves the reset default, and a non-numeric one becomes -1.
        If WORK_STR_2.Trim.Length > 0 Then
            Try
                M_Record.MI_MEDNO = WORK_STR_2
            Catch ex As Exception
                M_Record.MI_MEDNO = -1
            End Try
        End If

        ' The four HOA times are read only when more than one non-space character is left on the
        ' line, and each present value is normalised to HH:mm.
        If WORK_STR.Trim.Length > 1 Then
            If Get_Info(WORK_STR, M_Record.AM_HOA, -1) Then M_Record.AM_HOA = Cmn_NonSQL.Return_Time(M_Record.AM_HOA, "HH:mm")
            If Get_Info(WORK_STR, M_Record.PM_HOA, -1) Then M_Record.PM_HOA = Cmn_NonSQL.Return_Time(M_Record.PM_HOA, "HH:mm")
            If Get_Info(WORK_STR, M_Record.SP_HOA, -1) Then M_Record.SP_HOA = Cmn_NonSQL.Return_Time(M_Record.SP_HOA, "HH:mm")
            If Get_Info(WORK_STR, M_Record.HS_HOA, -1) Then M_Record.HS_HOA = Cmn_NonSQL.Return_Time(M_Record.HS_HOA, "HH:mm")
        End If

        ' The default original date is applied only when the field is missing.
        If Not Get_Info(WORK_STR, M_Record.Orig_Rx_Date, -1) Then M_Record.Orig_Rx_Date = #1/1/2013#
        Get_Info(WORK_STR, WORK_STR_2, -1)
        If WORK_STR_2.Trim.Length > 0 Then
            Try
                M_Record.Presc_ID = WORK_STR_2
            Catch ex As Exception
                M_Record.Presc_ID = -1
            End Try
        End If
        Get_Info(WORK_STR, M_Record.Presc_Fax, -1)
        Get_Info(WORK_STR, M_Record.Presc_email, -1)
        ' Without this field, HoldUntil_Date keeps its reset default, and that is the value the
        ' old generator compares against the fill period.
        If Get_Info(WORK_STR, WORK_STR_2, -1) Then
            M_Record.HoldUntil_Date = Cmn_NonSQL.REturn_Date(WORK_STR_2, #1/1/2013#)
        End If
        Get_Info(WORK_STR, M_Record.Cautionary_Statement, -1)
        If M_Record.Cautionary_Statement.Trim.Length = 0 And NDC_Rec.Valid_Search Then M_Record.Cautionary_Statement = NDC_Rec.Caution_Stmt
        Get_Info(WORK_STR, M_Record.Custom_Intake_Time, -1)
        ' A blank custom intake time is shown as "-- Standard --".
        If M_Record.Custom_Intake_Time.Trim.Length = 0 Then M_Record.Custom_Intake_Time = "-- Standard --"

        Get_Info(WORK_STR, M_Record.Lng_Instr, -1)
        Get_Info(WORK_STR, M_Record.Custom1, -1)
        Get_Info(WORK_STR, M_Record.Custom2, -1)
        Get_Info(WORK_STR, M_Record.Custom3, -1)
        If Get_Info(WORK_STR, WORK_STR_2, -1) Then
            Try
                ' A non-numeric SIG number becomes 0, and a missing field leaves the reset
                ' default.
                M_Record.SIG_No = WORK_STR_2
            Catch ex As Exception
                M_Record.SIG_No = 0
            End Try
        End If
        Get_Info(WORK_STR, M_Record.Guid, -1)
        ' The raw input line is logged with the start time.
        Log_Debug(Reflection.MethodBase.GetCurrentMethod().Name, T, Line)
        Return M_Record
    End Function


End Class
