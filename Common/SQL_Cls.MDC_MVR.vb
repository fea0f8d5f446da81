' Exports packaging history as encrypted text files. MDC files hold one D### line per history row
' for a pack or file line, optionally followed by DM| medication lines. MVR files hold D| lines
' that join pack pages to the stored file data containing their medication GUIDs. Each export
' opens two connections to the same database: the first keeps the outer reader open while the
' second runs per-row medication queries. Lines are collected in memory, then the file is
' truncated and rewritten, each line encrypted separately after a T header line. When no line was
' gathered, nothing is written and any earlier file at that path is left untouched.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.SQLite
Imports Non_SQL

Partial Public Class SQL_Cls
    Implements IDisposable

#Region " MDC / MVR "

    ''' <summary>
    ''' Writes one MDC file for the given pack GUIDs. Each pack gets a date range from VFA_PAGES,
    ''' then its history rows, then optionally its medication rows. The file is written only if at
    ''' least one line was gathered. When file is omitted, the shared Zentaza folder under common
    ''' application data is used.
    ''' </summary>
    Sub MDC_QR_Generate(ByVal liste As List(Of String), ByVal Config As Config_Struc, ByVal DB_To_Use As String, Optional ByVal file As String = Nothing)
        ' Total_Start is handed to Log_Debug at the very end, so the logged span covers the
        ' queries and the file writing.
        Dim Total_Start As Date = Now

        ' The second connector is needed because the medication query must run while the first
        ' connector's reader is still open on the current history row.
        Dim SQL_C As New SQL_Connectors(1)
        Dim SQL_C2 As New SQL_Connectors(1)
        Dim MDC_List As New List(Of String)
        Dim F_List As New List(Of String)

        Dim filename As String
        If file Is Nothing Then
            filename = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zentaza\ZENTAZA_MDC.TXT"
        Else
            filename = file
        End If

        'Opens Connection
        If OpenConnection2(SQL_C.Conn, DB_To_Use, True, False) And
           OpenConnection2(SQL_C2.Conn, DB_To_Use, True, False) Then

            ' Reached only when both OpenConnection2 calls succeed; And (not AndAlso) means the
            ' second open is attempted even if the first fails. If either fails, both loops are
            ' skipped, the list stays empty and no file is written.
            SQL_C.Cmd = SQL_C.Conn.CreateCommand
            SQL_C2.Cmd = SQL_C2.Conn.CreateCommand

            Dim sdate As String
            ' First pass builds the date-range strings. A PACK_DATES value without exactly one
            ' "-" adds an empty entry to F_List.
            For i As Integer = 0 To liste.Count - 1
                'Read Pack_Dates from VFA_PAGES Table
                SQL_C.Cmd.CommandText = " SELECT PACK_DATES FROM VFA_PAGES "
                SQL_C.Cmd.CommandText &= " WHERE PACK_GUID = @PACK_GUID"
                SQL_C.Cmd.Parameters.Clear()
                SQL_C.Cmd.Parameters.AddWithValue("@PACK_GUID", liste(i))
                ' ExecuteScalar returns the first PACK_DATES row for the pack, and the text is
                ' split on "-" into a start part and an end part, such as "Dec 20" and "Jan 10".
                Dim datesplit() As String = Split(CStr(SQL_C.Cmd.ExecuteScalar), "-")
                If datesplit.Length = 2 Then
                    ' Because the text has no year, ParseExact with a Nothing provider uses the
                    ' current culture's month names and gives the current year. An unparsable part
                    ' throws, and this first loop has no Try, so the exception leaves the method.
                    Dim start As Date = Date.ParseExact(datesplit(0).Trim, "MMM dd", Nothing)
                    Dim [end] As Date = Date.ParseExact(datesplit(1).Trim, "MMM dd", Nothing)

                    '6 mois (180 jours)         
                    If [end] < start Then [end] = [end].AddYears(1)
                    ' These adjustments keep the range near today: any date more than 180 days in
                    ' the past is taken as next year's. Example: "Dec 20 - Jan 10" parses both
                    ' dates in the current year, so the end comes before the start and is moved a
                    ' year forward, giving a range that spans the new year.
                    If start < Now.AddDays(-180) Then start = start.AddYears(1)
                    If [end] < Now.AddDays(-180) Then [end] = [end].AddYears(1)
                    ' This check repeats the earlier one because moving the start a year forward
                    ' can put it after an end that was not moved.
                    If [end] < start Then [end] = [end].AddYears(1)
                    ' This text is compared with HIST_DETAIL.DATERANGE using "=" in the second
                    ' loop, so it must match the stored format exactly.
                    sdate = Format(start, "yyyy/MM/dd") & " - " & Format([end], "yyyy/MM/dd")
                    F_List.Add(sdate)
                Else
                    ' Adding an empty entry keeps F_List index-aligned with liste, so entry i is
                    ' always the range for pack i. An empty range matches only rows whose
                    ' DATERANGE is empty.
                    F_List.Add("")
                End If
            Next

            ' Second pass: one history query per pack, filtered by the range computed for the same
            ' index.
            For i As Integer = 0 To liste.Count - 1

                Try

                    ' Reader indices used below: 0 NAME, 1 PACK_DATES, 2 LABEL_TYPE, 3 FACILITY, 4
                    ' NBMEDS, 5 F_LINE, 6 SERIAL, 7 CALL_TSTMP, 8 PRN_DRUG_NAME, 9 PRN_NB_CELLS,
                    ' 10 PRINT_DETAIL.
                    SQL_C.Cmd.CommandText = " SELECT DISTINCT NAME, PACK_DATES, LABEL_TYPE, FACILITY, NBMEDS, T1.F_LINE, T2.SERIAL, T1.CALL_TSTMP, T2.PRN_DRUG_NAME, T2.PRN_NB_CELLS, T3.PRINT_DETAIL "
                    SQL_C.Cmd.CommandText &= " FROM HISTORY T1, HIST_DETAIL T2, HIST_SOFTFILE_DETAIL T3, VFA_PAGES T4 "
                    SQL_C.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                    SQL_C.Cmd.CommandText &= " T2.CALL_TSTMP = T3.CALL_TSTAMP AND "
                    ' Joining VFA_PAGES by TSTAMP ties each history call to its pack, and that
                    ' table supplies the PACK_GUID that is filtered on.
                    SQL_C.Cmd.CommandText &= " T4.TSTAMP = T2.CALL_TSTMP AND "
                    SQL_C.Cmd.CommandText &= " PACK_GUID = @PACK_GUID AND"
                    SQL_C.Cmd.CommandText &= " T2.DATERANGE = @DATERANGE"
                    SQL_C.Cmd.Parameters.Clear()
                    SQL_C.Cmd.Parameters.AddWithValue("@PACK_GUID", liste(i))
                    SQL_C.Cmd.Parameters.AddWithValue("@DATERANGE", F_List(i))

                    Try
                        SQL_C.Rdr = SQL_C.Cmd.ExecuteReader

                        Dim count As Integer = 0
                        While SQL_C.Rdr.Read

                            ' The stored F_LINE has a leading character, which is dropped before
                            ' Read_F_Line parses it. An empty value makes Substring throw, and the
                            ' inner Catch handles it.
                            F_Line = Read_F_Line(SQL_C.Rdr(5).ToString.Substring(1, SQL_C.Rdr(5).ToString.Length - 1), Config.Std.Monthly_Fill, Config.Std.NbDays_Default)

                            count += 1

                            ' The D line order is facility, name, FileNo, Location, pack dates,
                            ' label type, NBMEDS, raw F_LINE, serial, PRN drug name, PRN cell
                            ' count and print detail. Any "###" inside a value becomes "///" so
                            ' the delimiter stays unambiguous when the line is split.
                            MDC_List.Add(("D###" & SQL_C.Rdr(3).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(0).ToString.Replace("###", "///") & "###" &
                                         F_Line.FileNo & "###" &
                                         F_Line.Location.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(1).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(2).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(4).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(5).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(6).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(8).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(9).ToString.Replace("###", "///") & "###") +
                                         SQL_C.Rdr(10).Replace("###", "///"))

                            ' Only whether MDC_Fields has any items matters here. Its items do not
                            ' choose the columns, and all 22 medication columns are always
                            ' written.
                            If Config.Rpt.MDC_Fields.Count > 0 Then

                                SQL_C2.Cmd.CommandText = " SELECT SIDE_EFF, RX_START, RX_END, RX_NO, REFILLS, PRESC_NAME, NDC_NO, MAIN_IND, INSTRUCT, IMPRINT, GENERIC, DRUG_NAME,"
                                SQL_C2.Cmd.CommandText &= "DRUG_MFG, DRUG_FORM, DRUG_DESC, BRAND, INTAKE_CODE, HOLD_DATE, CUSTOM1, CUSTOM2, CUSTOM3, GUID"
                                SQL_C2.Cmd.CommandText &= " FROM HISTORY T1, HIST_MEDS T2, VFA_PAGES T3 "
                                SQL_C2.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                                SQL_C2.Cmd.CommandText &= " T3.TSTAMP = T2.CALL_TSTMP AND "
                                SQL_C2.Cmd.CommandText &= " PACK_GUID = @PACK_GUID"
                                SQL_C2.Cmd.Parameters.Clear()
                                SQL_C2.Cmd.Parameters.AddWithValue("@PACK_GUID", liste(i))
                                ' For PRN rows, medications are narrowed to the single drug named
                                ' in PRN_DRUG_NAME. STD rows get every medication of the pack.
                                If SQL_C.Rdr(2) = "PRN" Then
                                    SQL_C2.Cmd.CommandText &= " AND T2.DRUG_NAME = @DRUG_NAME "
                                    SQL_C2.Cmd.Parameters.AddWithValue("@DRUG_NAME", SQL_C.Rdr(8).ToString)
                                End If
                                ' ORDER BY is appended after the optional drug filter because it
                                ' must come last in the statement.
                                SQL_C2.Cmd.CommandText &= " ORDER BY T1.LABEL_TYPE, T2.DRUG_NAME"

                                SQL_C2.Rdr = SQL_C2.Cmd.ExecuteReader
                                Dim xx As String = SQL_C2.Cmd.CommandText
                                While SQL_C2.Rdr.Read
                                    ' Each DM line joins every column with "|", and the trailing
                                    ' pipe is then cut. For example, values A and B build
                                    ' "DM|A|B|", which becomes "DM|A|B". Values are written
                                    ' without escaping.
                                    Dim Line As String = "DM|"
                                    For ii As Integer = 0 To SQL_C2.Rdr.FieldCount - 1
                                        Line &= SQL_C2.Rdr(ii).ToString & "|"
                                    Next
                                    Line = Line.Substring(0, Line.Length - 1)
                                    MDC_List.Add(Line)
                                End While

                                ' The second reader is closed before the next outer row because
                                ' that row opens a new reader through the same command and
                                ' connection.
                                SQL_C2.Rdr.Close()

                            End If

                        End While

                        SQL_C.Rdr.Close()
                    Catch ex As Exception
                        ' Query or row errors for one pack are logged and shown, and any open
                        ' readers are closed so the commands can be reused. The loop then
                        ' continues with the next pack, and lines already added for this pack stay
                        ' in the list.
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_C.Cmd.CommandText, ex.Message)
                        MsgBox("Error creating MDC File : " & ex.Message & vbCrLf & SQL_C2.Cmd.CommandText)
                        If SQL_C2.Rdr IsNot Nothing AndAlso Not SQL_C2.Rdr.IsClosed Then SQL_C2.Rdr.Close()
                        If SQL_C.Rdr IsNot Nothing AndAlso Not SQL_C.Rdr.IsClosed Then SQL_C.Rdr.Close()
                    End Try

                Catch ex As Exception
                    ' Any error outside the reader block abandons the remaining packs and jumps
                    ' straight to writing whatever lines were gathered so far.
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_C.Cmd.CommandText, ex.Message)
                    GoTo Write_File
                End Try

            Next

            SQL_C.Conn.Close()
            SQL_C2.Conn.Close()

        End If

' This label is reached normally after the loops, or by GoTo from an outer Catch.
Write_File:
        'WRITE FILE
        If MDC_List.Count > 0 Then
            ' Opening with append set to False creates or empties the file. It is then reopened
            ' for appending, so the file holds only this run's lines.
            Dim objwriter As New StreamWriter(filename, False)
            objwriter.Close()
            objwriter.Dispose()
            objwriter = New StreamWriter(filename, True)

            ' The "T MDC" header and every data line are encrypted one by one with
            ' Cmn_NonSQL.AES_Encrypt, so a reader must decrypt the file line by line.
            objwriter.WriteLine(Cmn_NonSQL.AES_Encrypt("T MDC"))
            For i As Integer = 0 To MDC_List.Count - 1
                objwriter.WriteLine(Cmn_NonSQL.AES_Encrypt(MDC_List(i)))
            Next

            Try
                objwriter.Flush()
                objwriter.Close()
                objwriter.Dispose()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, filename, ex.Message)
                ' A failure while flushing or closing is logged and then rethrown to the caller.
                Throw
            End Try

            MDC_List.Clear()

        End If

        SQL_C.Dispose()
        SQL_C2.Dispose()

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, Total_Start, "")
    End Sub

    ''' <summary>
    ''' Writes an MDC file for file and F-line selections rather than pack GUIDs. Each item's file
    ''' name and F line select history rows of the requested label types, optionally followed by
    ''' medication rows, using the same output format and file-writing steps as MDC_QR_Generate.
    ''' </summary>
    Sub MDC_File_Generate(ByVal liste As List(Of MDC_Gen_Struc), ByVal Config As Config_Struc, ByVal DB_To_Use As String, Optional ByVal file As String = Nothing)

        Dim Total_Start As Date = Now

        Dim CurrentFLine As String = ""

        Dim SQL_C As New SQL_Connectors(1)
        Dim SQL_C2 As New SQL_Connectors(1)
        Dim MDC_List As New List(Of String)

        Dim filename As String
        If file Is Nothing Then
            filename = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zentaza\ZENTAZA_MDC.TXT"
        Else
            filename = file
        End If

        'Opens Connection
        If OpenConnection2(SQL_C.Conn, DB_To_Use, True, False) And
           OpenConnection2(SQL_C2.Conn, DB_To_Use, True, False) Then

            SQL_C.Cmd = SQL_C.Conn.CreateCommand
            SQL_C2.Cmd = SQL_C2.Conn.CreateCommand

            For i As Integer = 0 To liste.Count - 1
                Try
                    ' The item's Fline loses its first character, as stored F lines do before
                    ' parsing, and an empty Fline throws into the outer Catch.
                    CurrentFLine = liste(i).Fline.Substring(1, liste(i).Fline.Length - 1)
                    ' The resulting pattern is used with LIKE against HISTORY.F_LINE, together
                    ' with the default day count from the configuration.
                    Dim Search_TextLine As String = Build_Search_TextLine_From_Text_F_Line(CurrentFLine, Config.Std.NbDays_Default)

                    Dim LabelType As String
                    ' "ALL" and any unrecognised value both select STD and PRN rows.
                    If liste(i).Label_Type = "ALL" Then
                        LabelType = "'STD','PRN'"
                    ElseIf liste(i).Label_Type = "STD" Then
                        LabelType = "'STD'"
                    ElseIf liste(i).Label_Type = "PRN" Then
                        LabelType = "'PRN'"
                    Else
                        LabelType = "'STD','PRN'"
                    End If

                    SQL_C.Cmd.CommandText = ""
                    SQL_C.Cmd.Parameters.Clear()
                    ' The query is assembled from up to two halves that select the same 11 columns
                    ' in the same order, so the reader indices below hold for both.
                    If LabelType.Contains("STD") Then

                        'Read info from History Detail Table
                        SQL_C.Cmd.CommandText = " SELECT DISTINCT NAME, T2.DATERANGE, LABEL_TYPE, FACILITY, NBMEDS, T1.F_LINE, T2.SERIAL, T1.CALL_TSTMP, T2.PRN_DRUG_NAME, T2.PRN_NB_CELLS, T3.PRINT_DETAIL "
                        SQL_C.Cmd.CommandText &= " FROM HISTORY T1, HIST_DETAIL T2, HIST_SOFTFILE_DETAIL T3 "
                        SQL_C.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                        SQL_C.Cmd.CommandText &= " T2.CALL_TSTMP = T3.CALL_TSTAMP AND "
                        SQL_C.Cmd.CommandText &= " T1.FILENAME = @FILENAME AND "
                        SQL_C.Cmd.CommandText &= " T1.F_LINE LIKE @F_LINE AND "
                        SQL_C.Cmd.CommandText &= " T1.LABEL_TYPE = 'STD' "

                    End If

                    ' UNION ALL keeps rows that appear in both halves. DISTINCT in the STD half
                    ' removes duplicates within that half only.
                    If LabelType.Contains("STD") And LabelType.Contains("PRN") Then SQL_C.Cmd.CommandText &= " UNION ALL"

                    If LabelType.Contains("PRN") Then
                        'Read info from History Detail Table
                        SQL_C.Cmd.CommandText &= " SELECT NAME, 'As Needed', LABEL_TYPE, FACILITY, NBMEDS, T1.F_LINE, T2.SERIAL, T1.CALL_TSTMP, T2.PRN_DRUG_NAME, T2.PRN_NB_CELLS, T3.PRINT_DETAIL "
                        SQL_C.Cmd.CommandText &= " FROM HISTORY T1, HIST_DETAIL T2, HIST_SOFTFILE_DETAIL T3 "
                        SQL_C.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                        SQL_C.Cmd.CommandText &= " T2.CALL_TSTMP = T3.CALL_TSTAMP AND "
                        SQL_C.Cmd.CommandText &= " T1.FILENAME = @FILENAME AND "
                        SQL_C.Cmd.CommandText &= " T1.F_LINE LIKE @F_LINE AND "
                        SQL_C.Cmd.CommandText &= " T1.LABEL_TYPE = 'PRN' "
                    End If

                    ' The ordinal ORDER BY sorts the whole union by label type, then PRN drug
                    ' name, then date range.
                    SQL_C.Cmd.CommandText &= " ORDER BY 3,9,2"
                    ' The @FILENAME and @F_LINE parameters are added once and serve both halves.
                    SQL_C.Cmd.Parameters.AddWithValue("@FILENAME", liste(i).File)
                    SQL_C.Cmd.Parameters.AddWithValue("@F_LINE", Search_TextLine)

                    Try
                        SQL_C.Rdr = SQL_C.Cmd.ExecuteReader

                        Dim count As Integer = 0
                        While SQL_C.Rdr.Read

                            ' Same parsing as in MDC_QR_Generate: the leading character is dropped
                            ' before Read_F_Line.
                            F_Line = Read_F_Line(SQL_C.Rdr(5).ToString.Substring(1, SQL_C.Rdr(5).ToString.Length - 1), Config.Std.Monthly_Fill, Config.Std.NbDays_Default)

                            count += 1

                            ' This builds the same D### layout as MDC_QR_Generate. For PRN rows,
                            ' the date-range field here is 'As Needed'.
                            MDC_List.Add(("D###" & SQL_C.Rdr(3).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(0).ToString.Replace("###", "///") & "###" &
                                         F_Line.FileNo & "###" &
                                         F_Line.Location.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(1).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(2).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(4).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(5).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(6).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(8).ToString.Replace("###", "///") & "###" &
                                         SQL_C.Rdr(9).ToString.Replace("###", "///") & "###") +
                                         SQL_C.Rdr(10).Replace("###", "///"))

                            If Config.Rpt.MDC_Fields.Count > 0 Then

                                SQL_C2.Cmd.CommandText = " SELECT SIDE_EFF, RX_START, RX_END, RX_NO, REFILLS, PRESC_NAME, NDC_NO, MAIN_IND, INSTRUCT, IMPRINT, GENERIC, DRUG_NAME,"
                                SQL_C2.Cmd.CommandText &= "DRUG_MFG, DRUG_FORM, DRUG_DESC, BRAND, INTAKE_CODE, HOLD_DATE, CUSTOM1, CUSTOM2, CUSTOM3, GUID"
                                SQL_C2.Cmd.CommandText &= " FROM HISTORY T1, HIST_MEDS T2 "
                                SQL_C2.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP AND "
                                ' The outer row's CALL_TSTMP goes through Cmn_NonSQL.REturn_Date
                                ' and is formatted to the second, then matched as a LIKE prefix so
                                ' stored timestamps with fractional seconds still match.
                                SQL_C2.Cmd.CommandText &= " T1.CALL_TSTMP LIKE '" & Format(Cmn_NonSQL.REturn_Date(SQL_C.Rdr(7).ToString, #12/31/2099#), "yyyy-MM-dd HH:mm:ss") & "%' AND"
                                SQL_C2.Cmd.CommandText &= " T1.FILENAME = @FILENAME "
                                SQL_C2.Cmd.Parameters.Clear()
                                SQL_C2.Cmd.Parameters.AddWithValue("@FILENAME", liste(i).File)
                                ' PRN rows are again narrowed to their own drug.
                                If SQL_C.Rdr(2) = "PRN" Then
                                    SQL_C2.Cmd.CommandText &= " AND T2.DRUG_NAME = @DRUG_NAME "
                                    SQL_C2.Cmd.Parameters.AddWithValue("@DRUG_NAME", SQL_C.Rdr(8).ToString)
                                End If
                                SQL_C2.Cmd.CommandText &= " ORDER BY T1.LABEL_TYPE, T2.DRUG_NAME"

                                SQL_C2.Rdr = SQL_C2.Cmd.ExecuteReader
                                Dim xx As String = SQL_C2.Cmd.CommandText
                                While SQL_C2.Rdr.Read
                                    Dim Line As String = "DM|"
                                    For ii As Integer = 0 To SQL_C2.Rdr.FieldCount - 1
                                        Line &= SQL_C2.Rdr(ii).ToString & "|"
                                    Next
                                    Line = Line.Substring(0, Line.Length - 1)
                                    MDC_List.Add(Line)
                                End While

                                SQL_C2.Rdr.Close()

                            End If

                        End While

                        SQL_C.Rdr.Close()
                    Catch ex As Exception
                        ' Same recovery as in MDC_QR_Generate: the error is logged and shown,
                        ' readers are closed, and the loop moves to the next item.
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_C.Cmd.CommandText, ex.Message)
                        MsgBox("Error creating MDC File : " & ex.Message & vbCrLf & SQL_C2.Cmd.CommandText)
                        If SQL_C2.Rdr IsNot Nothing AndAlso Not SQL_C2.Rdr.IsClosed Then SQL_C2.Rdr.Close()
                        If SQL_C.Rdr IsNot Nothing AndAlso Not SQL_C.Rdr.IsClosed Then SQL_C.Rdr.Close()
                    End Try

                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_C.Cmd.CommandText, ex.Message)
                    GoTo Write_File
                End Try

            Next

            SQL_C.Conn.Close()
            SQL_C2.Conn.Close()

        End If

Write_File:
        'WRITE FILE
        If MDC_List.Count > 0 Then
            ' Same truncate-then-append write, with one encrypted line per entry after the header.
            Dim objwriter As New StreamWriter(filename, False)
            objwriter.Close()
            objwriter.Dispose()
            objwriter = New StreamWriter(filename, True)

            objwriter.WriteLine(Cmn_NonSQL.AES_Encrypt("T MDC"))
            For i As Integer = 0 To MDC_List.Count - 1
                objwriter.WriteLine(Cmn_NonSQL.AES_Encrypt(MDC_List(i)))
            Next

            Try
                objwriter.Flush()
                objwriter.Close()
                objwriter.Dispose()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, filename, ex.Message)
                Throw
            End Try

            MDC_List.Clear()

        End If

        SQL_C.Dispose()
        SQL_C2.Dispose()

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, Total_Start, "")
    End Sub

    ''' <summary>
    ''' Writes an MVR file to newfile listing, for each pack GUID, its pages joined to the stored
    ''' file data that contains the pack's blister medication GUIDs. Nothing is written when no row
    ''' matched.
    ''' </summary>
    Sub MVR_QR_Generate(ByVal liste As List(Of String), ByVal DB_To_USe As String, ByVal newfile As String)

        Dim Total_Start As Date = Now

        Dim SQL_C As New SQL_Connectors(1)
        Dim SQL_C2 As New SQL_Connectors(1)
        Dim MVR_List As New List(Of String)

        'Opens Connection
        If OpenConnection2(SQL_C.Conn, DB_To_USe, True, False) And
           OpenConnection2(SQL_C2.Conn, DB_To_USe, True, False) Then

            SQL_C.Cmd = SQL_C.Conn.CreateCommand
            SQL_C2.Cmd = SQL_C2.Conn.CreateCommand

            For i As Integer = 0 To liste.Count - 1
                Try
                    ' The string-search function name depends on the application's major version.
                    ' CHARINDEX and LOCATE both take the searched-for text first.
                    Dim i_L As String = "CHARINDEX"
                    If My.Application.Info.Version.Major >= 10 Then i_L = "LOCATE"

                    'Read Pack_Dates from History Table
                    SQL_C.Cmd.CommandText = " SELECT DISTINCT T4.PACK_GUID, PACK_DATES, T1.F_LINE, T6.DATA "
                    ' History is joined to pages by timestamp, pages to blisters by pack GUID, and
                    ' history to file data by FILENAME = FILENO.
                    SQL_C.Cmd.CommandText &= " FROM HISTORY T1, VFA_PAGES T4, VFA_BLISTER T5, HIST_FILEDATA T6 "
                    SQL_C.Cmd.CommandText &= " WHERE T1.CALL_TSTMP = T4.TSTAMP AND "
                    SQL_C.Cmd.CommandText &= "       T4.PACK_GUID =  T5.PACK_GUID AND "
                    SQL_C.Cmd.CommandText &= " FILENAME = FILENO AND "
                    ' A result of 0 means the MED_GUID does not occur in DATA, so "> 0" keeps only
                    ' file data that mentions one of the pack's medications.
                    SQL_C.Cmd.CommandText &= i_L & "(T5.MED_GUID, T6.DATA) > 0 AND "
                    SQL_C.Cmd.CommandText &= " T4.PACK_GUID = @PACK_GUID"
                    SQL_C.Cmd.Parameters.Clear()
                    SQL_C.Cmd.Parameters.AddWithValue("@PACK_GUID", liste(i))

                    Try
                        SQL_C.Rdr = SQL_C.Cmd.ExecuteReader
                        While SQL_C.Rdr.Read
                            ' Each MVR line holds pack GUID, pack dates, F line and file data,
                            ' separated by "|", with values unescaped.
                            MVR_List.Add("D|" & SQL_C.Rdr(0).ToString & "|" & SQL_C.Rdr(1).ToString & "|" & SQL_C.Rdr(2).ToString & "|" & SQL_C.Rdr(3).ToString)
                        End While
                        SQL_C.Rdr.Close()
                    Catch ex As Exception
                        ' The error is logged and shown, and the loop continues with the next
                        ' pack.
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_C.Cmd.CommandText, ex.Message)
                        MsgBox("Error creating MVR File : " & ex.Message & vbCrLf & SQL_C2.Cmd.CommandText)
                    End Try

                Catch ex As Exception
                    ' An error outside the reader block stops the loop and writes what was
                    ' gathered so far.
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL_C.Cmd.CommandText, ex.Message)
                    GoTo Write_File
                End Try

            Next

            SQL_C.Conn.Close()
            SQL_C2.Conn.Close()

        End If

Write_File:
        'WRITE FILE
        If MVR_List.Count > 0 Then
            ' newfile is required here; there is no default path as there is for the MDC exports.
            Dim objwriter As New StreamWriter(newfile, False)
            objwriter.Close()
            objwriter.Dispose()
            objwriter = New StreamWriter(newfile, True)

            ' The "T MVR" header and each line are encrypted one by one, matching the MDC file
            ' layout.
            objwriter.WriteLine(Cmn_NonSQL.AES_Encrypt("T MVR"))
            For i As Integer = 0 To MVR_List.Count - 1
                objwriter.WriteLine(Cmn_NonSQL.AES_Encrypt(MVR_List(i)))
            Next

            Try
                objwriter.Flush()
                objwriter.Close()
                objwriter.Dispose()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, newfile, ex.Message)
                Throw
            End Try

            MVR_List.Clear()

        End If

        SQL_C.Dispose()
        SQL_C2.Dispose()

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, Total_Start, "")
    End Sub

#End Region

End Class
