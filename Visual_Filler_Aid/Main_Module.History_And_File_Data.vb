' Loads label history from the history database into Form1's patient grid, reads back the stored
' softfile and file-data lines for a chosen label, and picks the active configuration for the
' current line and facility. Each database method opens its own connection through
' Common.OpenConnection2 and closes it again; if the connection cannot be opened, the method
' leaves its result empty or at its default. The methods share module-level state: Facility_No,
' Facil_Config, Facil_Intake, Config.Std and M_Line. Set_Facility_Info fills Facility_No and
' Facil_Config, which Load_Required_Config then reads, so it must be called first.
Imports System.IO
Imports System.IO.Ports
Imports System.Text.RegularExpressions
Imports Common
Imports Common.Non_SQL


Partial Module Main_Module

    ''' <summary>
    ''' Fills DGV_Patient from a three-part UNION query, colours the rows, sorts them newest first
    ''' and selects the top row. Returns True when at least one row was loaded; otherwise it resets
    ''' the history view and returns False.
    ''' </summary>
    Public Function Load_History_Patient() As Boolean

        ' The grid is cleared and refilled below, so the selection handler is detached here to
        ' stop it firing once for every intermediate change.
        RemoveHandler Form1.DGV_Patient.SelectionChanged, AddressOf Hist_Patient_Selection_Changed
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)

        Form1.DGV_Patient.Rows.Clear()

        ' If the connection fails, nothing is added and the grid stays empty, so the code falls
        ' through to the "No Labels Found" branch.
        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase) Then

            Connectors.Cmd = Connectors.Conn.CreateCommand()

            'First get only all the non-compressed labels
            Connectors.Cmd.CommandText = " SELECT NAME, DATERANGE, CALL_TSTMP, CALL_TSTMP, FILENAME, T2.LINE, T3.PRINT_DETAIL, LABEL_TYPE, PTL_FILLED, T1.VERSION"
            Connectors.Cmd.CommandText += " FROM HISTORY T1, HIST_SOFTFILE T2, HIST_SOFTFILE_DETAIL T3"
            Connectors.Cmd.CommandText += " WHERE LABEL_TYPE IN ('STD','PRN')"
            Connectors.Cmd.CommandText += " AND T1.CALL_TSTMP = T2.CALL_TSTAMP"
            Connectors.Cmd.CommandText += " AND T2.CALL_TSTAMP = T3.CALL_TSTAMP"
            Connectors.Cmd.CommandText += " AND PRINT_DETAIL NOT LIKE 'Compressed -%'"
            Connectors.Cmd.CommandText += " AND T2.SEQ = 0"
            Connectors.Cmd.CommandText += " GROUP BY NAME, DATERANGE, FILENAME,F_LINE, LABEL_TYPE"
            'Add version 6 Pill Packs 1 label for multiple compressed softfile, make softfile_Detail to tstamp-multiple.
            If My.Application.Info.Version.Major >= 10 Then
                Connectors.Cmd.CommandText += " UNION"
                ' Major version 10 and later build the display text with CONCAT, and earlier
                ' builds use the || operator. Both give the group's latest CALL_TSTMP followed by
                ' ' - Multiple', with 'Split by Intake Time' as the detail.
                Connectors.Cmd.CommandText += " SELECT NAME, DATERANGE, CALL_TSTMP, CONCAT(MAX(CALL_TSTMP),' - Multiple'), FILENAME, F_LINE, 'Split by Intake Time', LABEL_TYPE, PTL_FILLED, T1.VERSION"
            Else
                Connectors.Cmd.CommandText += " UNION"
                Connectors.Cmd.CommandText += " SELECT NAME, DATERANGE, CALL_TSTMP, MAX(CALL_TSTMP) || ' - Multiple', FILENAME, F_LINE, 'Split by Intake Time', LABEL_TYPE, PTL_FILLED, T1.VERSION"
            End If

            Connectors.Cmd.CommandText += " FROM HISTORY T1, HIST_SOFTFILE T2, HIST_SOFTFILE_DETAIL T3"
            Connectors.Cmd.CommandText += " WHERE LABEL_TYPE IN ('STD','PRN')"
            Connectors.Cmd.CommandText += " AND T1.CALL_TSTMP = T2.CALL_TSTAMP"
            Connectors.Cmd.CommandText += " AND T2.CALL_TSTAMP = T3.CALL_TSTAMP"
            Connectors.Cmd.CommandText += " AND PRINT_DETAIL LIKE 'Compressed -%'"
            Connectors.Cmd.CommandText += " AND T2.SEQ = 0"
            ' This second part covers compressed labels whose VERSION is empty. It groups by
            ' F_LINE, so each F line of a compressed softfile gets its own row.
            Connectors.Cmd.CommandText += " AND T1.VERSION = ''"
            Connectors.Cmd.CommandText += " GROUP BY NAME, DATERANGE, FILENAME,F_LINE, LABEL_TYPE"
            'Add a label for Multiple compressed softfile
            Connectors.Cmd.CommandText += " UNION"
            Connectors.Cmd.CommandText += " SELECT NAME, DATERANGE, CALL_TSTMP, MAX(CALL_TSTMP), FILENAME, T2.LINE, 'Split by Intake Time', LABEL_TYPE, PTL_FILLED, T1.VERSION"
            Connectors.Cmd.CommandText += " FROM HISTORY T1, HIST_SOFTFILE T2, HIST_SOFTFILE_DETAIL T3"
            Connectors.Cmd.CommandText += " WHERE LABEL_TYPE IN ('STD','PRN')"
            Connectors.Cmd.CommandText += " AND T1.CALL_TSTMP = T2.CALL_TSTAMP"
            Connectors.Cmd.CommandText += " AND T2.CALL_TSTAMP = T3.CALL_TSTAMP"
            Connectors.Cmd.CommandText += " AND PRINT_DETAIL LIKE 'Compressed -%'"
            Connectors.Cmd.CommandText += " AND T2.SEQ = 0"
            Connectors.Cmd.CommandText += " AND T1.VERSION <> ''"
            ' The third part covers compressed labels with a non-empty VERSION. F_LINE is left out
            ' of this GROUP BY, so all lines of one name, date range, file and label type collapse
            ' into a single row.
            Connectors.Cmd.CommandText += " GROUP BY NAME, DATERANGE, FILENAME, LABEL_TYPE"

            Try
                Connectors.Rdr = Connectors.Cmd.ExecuteReader
                Do While Connectors.Rdr.Read
                    ' The per-row Try skips a row that fails to convert or add, and the rest of
                    ' the result set still loads.
                    Try
                        Dim new_str As String
                        ' On major version 10 and later, column 3 goes through
                        ' Common.Return_TimeStamp. Otherwise its raw text, including any ' -
                        ' Multiple' suffix, is shown as it is.
                        If My.Application.Info.Version.Major >= 10 And Not Connectors.Rdr.ToString().ToUpper().Contains("MULTIPLE") Then
                            new_str = Common.Return_TimeStamp(Connectors.Rdr, 3)
                        Else
                            new_str = Connectors.Rdr(3).ToString()
                        End If
                        ' Grid column order is name, date range, display timestamp, file name,
                        ' line, version, label type. Reader columns 2 (raw CALL_TSTMP) and 6
                        ' (print detail) are not shown in the grid.
                        Form1.DGV_Patient.Rows.Add(Connectors.Rdr(0).ToString(), Connectors.Rdr(1).ToString(), new_str, Connectors.Rdr(4).ToString(), Connectors.Rdr(5).ToString(), Connectors.Rdr(9).ToString(), Connectors.Rdr(7).ToString())
                        ' A filled pack (PTL_FILLED = "Y") takes priority over PRN, so a filled
                        ' PRN label shows green rather than yellow. Only the first three cells are
                        ' coloured.
                        If Connectors.Rdr(8) = "Y" Then
                            Form1.DGV_Patient.Rows(Form1.DGV_Patient.RowCount - 1).Cells(0).Style.BackColor = Color.LightGreen
                            Form1.DGV_Patient.Rows(Form1.DGV_Patient.RowCount - 1).Cells(1).Style.BackColor = Color.LightGreen
                            Form1.DGV_Patient.Rows(Form1.DGV_Patient.RowCount - 1).Cells(2).Style.BackColor = Color.LightGreen
                        ElseIf Connectors.Rdr(7) = "PRN" Then
                            Form1.DGV_Patient.Rows(Form1.DGV_Patient.RowCount - 1).Cells(0).Style.BackColor = Color.Yellow
                            Form1.DGV_Patient.Rows(Form1.DGV_Patient.RowCount - 1).Cells(1).Style.BackColor = Color.Yellow
                            Form1.DGV_Patient.Rows(Form1.DGV_Patient.RowCount - 1).Cells(2).Style.BackColor = Color.Yellow
                        End If
                    Catch ex As Exception

                    End Try
                Loop

                Connectors.Rdr.Close()
            Catch ex As Exception
                ' A failure in the query or reader shows a message, and whatever rows were added
                ' before the failure stay in the grid.
                MsgBox("Cannot Read History : " & ex.Message)
            End Try

            Connectors.Conn.Close()
        End If

        ' Sorting by the Prt_Date column in descending order puts the newest print first, so row 0
        ' below is the most recent label.
        Form1.DGV_Patient.Sort(Form1.DGV_Patient.Columns("Prt_Date"), System.ComponentModel.ListSortDirection.Descending)
        Connectors.Dispose()
        ' The handler is re-attached before CurrentCell is set, so that assignment raises
        ' SelectionChanged and Hist_Patient_Selection_Changed loads the top row's details.
        AddHandler Form1.DGV_Patient.SelectionChanged, AddressOf Hist_Patient_Selection_Changed

        If Form1.DGV_Patient.RowCount > 0 Then
            Form1.DGV_Patient.CurrentCell = Form1.DGV_Patient.Rows(0).Cells(1)
            Form1.DGV_Patient.Select()
            ' With exactly one row, the highlight is cleared after the selection event has already
            ' run for that row.
            If Form1.DGV_Patient.RowCount = 1 Then
                Form1.DGV_Patient.ClearSelection()
            End If
            Form1.Hist_View_Med.Visible = True

            Load_History_Patient = True
        Else
            Form1.Pack_filled.Visible = False
            ' An empty history resets the form through Clear_Button_Click and hides the history
            ' medication view.
            Clear_Button_Click(Form1, Nothing)
            Form1.Hist_View_Med.Visible = False
            MsgBox("No Labels Found in History !")
            Load_History_Patient = False
        End If
    End Function

    ''' <summary>
    ''' Looks up the imprint for an NDC number in the drug database and returns the first match.
    ''' Returns "" when no row matches or the connection cannot be opened.
    ''' </summary>
    Public Function Get_Imprint(ByVal NDC As String) As String

        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        Get_Imprint = ""
        If Common.OpenConnection2(Connectors.Conn, Common.Drug_DataBase) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = "SELECT IMPRINT FROM NDC WHERE NDC_NO = @NDC"
            Connectors.Cmd.Parameters.AddWithValue("@NDC", NDC)
            Connectors.Rdr = Connectors.Cmd.ExecuteReader
            If Connectors.Rdr.Read Then
                Get_Imprint = Connectors.Rdr(0).ToString
            End If
            Connectors.Rdr.Close()
            Connectors.Conn.Close()
        End If
    End Function

    ''' <summary>
    ''' Chooses Config.Std by name. A line-specific config takes priority, then the facility config,
    ''' then "-- Standard --". Names are compared case-insensitively.
    ''' </summary>
    Public Sub Load_Required_Config()
        'V1.4.04

        Dim My_Config As String
        ' L_Err acts as a "name found" flag: True means My_Config already holds a non-standard
        ' name.
        Dim L_Err As Boolean = False

        If F_Line.Specific_Config IsNot Nothing Then
            If F_Line.Specific_Config.ToUpper <> "-- Standard --".ToUpper Then
                My_Config = F_Line.Specific_Config.Trim
                L_Err = True
            End If
        End If

        ' Facility_No is -1 when no facility matched. The preview value 999 also passes this test,
        ' and Set_Facility_Info leaves Facil_Config untouched in that case.
        If Facility_No >= 0 And L_Err = False Then
            If Facil_Config IsNot Nothing Then
                If Facil_Config.ToUpper <> "-- Standard --".ToUpper Then
                    My_Config = Facil_Config.Trim
                    L_Err = True
                End If
            End If
        End If

        If L_Err = False Then
            My_Config = "-- Standard --"
        End If

        If My_Config.ToUpper = "-- Standard --".ToUpper Then
            Config.Std = Full_Config.Std(0)
        Else
            ' The whole list is scanned, so if two entries share a name the last one wins. If no
            ' name matches, Config.Std keeps whatever it held before.
            For Sloop As Integer = 0 To Full_Config.Std.Count - 1
                If Full_Config.Std(Sloop).Config_Name.Trim.ToUpper = My_Config.Trim.ToUpper Then
                    Config.Std = Full_Config.Std(Sloop)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Finds the facility whose ID matches case-insensitively after trimming and stores its index,
    ''' intake and config. The first match wins.
    ''' </summary>
    Public Sub Set_Facility_Info(ByVal Facility As String)

        Dim L_Dt As Date = Now

        Facility_No = -1
        For Ftycount As Integer = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities(Ftycount).Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim Then
                Facility_No = Ftycount
                Exit For
            End If
        Next
        If Facility_No >= 0 Then
            Facil_Intake = Config.Common.Facilities(Facility_No).Facility_Intake
            Facil_Config = Config.Common.Facilities(Facility_No).Facility_Config
        ElseIf Facility = "Preview Facility" Then
            Facility_No = 999
        Else
            Facil_Config = "-- Standard --"
        End If

    End Sub

    ''' <summary>
    ''' Returns the softfile block belonging to one F line. All lines for the timestamp are loaded
    ''' in SEQ order, then cut down to FLine and the lines that follow it.
    ''' </summary>
    Public Function Read_SoftFile(ByVal Tstamp As String, ByVal FLine As String) As List(Of String)

        Dim lret As New List(Of String)
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = "SELECT LINE FROM HIST_SOFTFILE WHERE CALL_TSTAMP = @TSTAMP ORDER BY SEQ"
            Connectors.Cmd.Parameters.AddWithValue("@TSTAMP", Tstamp)
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            Do While Connectors.Rdr.Read()
                lret.Add(Connectors.Rdr(0))
            Loop
            Connectors.Rdr.Close()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()

        ' Lines before the first exact match of FLine are dropped. If FLine never occurs, every
        ' line is removed and an empty list is returned.
        Dim Fnd As Boolean = False
        Do While Fnd = False
            If lret.Count <= 0 Then Exit Do
            If lret(0) = FLine Then
                Fnd = True
            Else
                lret.RemoveAt(0)
            End If
        Loop

        Dim FNo As Integer
        ' After the match, lines are kept until the next line starting with F (any case), and that
        ' line and everything after it are removed. For example, [Fa, M1, M2, Fb, M3] becomes [Fa,
        ' M1, M2]. A line that is one character or shorter after trimming ends the scan, so [Fa,
        ' M1, "", Fb] is returned whole.
        If Fnd Then
            FNo = 1
            Do While FNo < lret.Count
                If lret.Count > 1 Then
                    If lret(FNo).Trim.Length > 1 Then
                        If lret(FNo).Substring(0, 1).ToUpper = "F" Then
                            Do While FNo < lret.Count
                                lret.RemoveAt(FNo)
                            Loop
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
                FNo += 1
            Loop
        End If

        Return lret

    End Function
    ''' <summary>
    ''' Returns the file-data lines for one patient's F line, with PRN medication lines removed. The
    ''' stored file is loaded in SEQ order, trimmed to the matching F block, then filtered.
    ''' </summary>
    Public Function Read_FileData(ByVal Fname As String, ByVal FLine As String) As List(Of String)

        Dim lret As New List(Of String)
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)

        ' The caller's F line is parsed once, and every F line in the file is compared against it.
        Dim cur_F_Line As F_Line_Struc = Common.Read_F_Line(FLine, False, Last_28_32)
        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = " SELECT  DATA from hist_filedata_root t1, hist_filedata t2 "
            Connectors.Cmd.CommandText += " WHERE filename = @FNAME"
            Connectors.Cmd.CommandText += " and t1.file_seq = t2.file_seq "
            Connectors.Cmd.CommandText += " ORDER BY SEQ"
            Connectors.Cmd.Parameters.AddWithValue("@FNAME", Fname)
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            Do While Connectors.Rdr.Read()
                lret.Add(Connectors.Rdr(0))
            Loop
            Connectors.Rdr.Close()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()

        Dim Fnd As Boolean = False
        Dim prv_F_line As F_Line_Struc
        Do While Fnd = False
            If lret.Count <= 0 Then Exit Do
            ' Leading non-F lines are dropped, and so are F lines for other patients, until a
            ' matching F line reaches index 0.
            If lret(0).Substring(0, 1).ToUpper = "F" Then
                prv_F_line = Common.Read_F_Line(lret(0), False, Last_28_32)
                ' An F line matches on last name, first name, facility and first-day date. Birth
                ' dates are compared with "/" and "-" removed, so 1950/03/07 equals 1950-03-07. An
                ' empty stored birth date also matches when the current one reads 19000101.
                If prv_F_line.LastName = cur_F_Line.LastName And prv_F_line.FirstName = cur_F_Line.FirstName And (prv_F_line.BirthDate.Replace("/", "").Replace("-", "") = cur_F_Line.BirthDate.Replace("/", "").Replace("-", "") Or prv_F_line.BirthDate = "" And cur_F_Line.BirthDate.Replace("/", "").Replace("-", "") = "19000101") And prv_F_line.Facility = cur_F_Line.Facility And prv_F_line.FirstDay.Date = cur_F_Line.FirstDay.Date Then
                    Fnd = True
                Else
                    lret.RemoveAt(0)
                End If
            Else
                lret.RemoveAt(0)
            End If
        Loop
        Dim FNo As Integer
        If Fnd Then
            FNo = 1
            Do While FNo < lret.Count
                If lret.Count > 1 Then
                    If lret(FNo).Trim.Length > 1 Then
                        If lret(FNo).Substring(0, 1).ToUpper = "F" Then
                            Do While FNo < lret.Count
                                lret.RemoveAt(FNo)
                            Loop
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
                FNo += 1
            Loop
        End If

        Dim my_Str As String

        'Code to remove all PRN m-line if "RX_Intake_Code".StartsWith("PRN")
Get_Another_Line:
        ' Each M line is parsed without its leading M into the shared M_Line. When one is removed,
        ' GoTo restarts the loop at index 0, because RemoveAt shifts later indices and the For
        ' bound was fixed on entry. Only IOException is caught, so other parse errors propagate to
        ' the caller.
        For Smloop As Integer = 0 To lret.Count - 1
            Try
                my_Str = lret(Smloop)
                If my_Str.Trim.Length > 0 Then
                    If UCase(my_Str(0)) = "M" Then
                        my_Str = my_Str.Substring(1, Len(my_Str) - 1)
                        M_Line = Common.Read_M_Line(my_Str, Config.Std.Force_Db_Desc)
                        If M_Line.RX_Intake_Code.ToUpper.StartsWith("PRN") Then
                            lret.RemoveAt(Smloop)
                            GoTo Get_Another_Line
                        End If
                    End If
                End If
            Catch ex As IOException
            End Try
        Next

        Return lret
    End Function

    ''' <summary>
    ''' Builds a label's line list from the V6 blister tables. It collects the medication GUIDs
    ''' packed for the file, keeps only the file's M lines with those GUIDs that match the label
    ''' type, and puts fline first.
    ''' </summary>
    Public Function Read_FileData_V6(ByVal Fname As String, ByVal fline As String, ByVal Lbl_Type As String, Optional ByVal Force_Guid As Boolean = False) As List(Of String)

        Dim Mlines As New List(Of String)
        Dim lret As New List(Of String)
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        Dim cur_F_Line As F_Line_Struc = Common.Read_F_Line(fline, False, Last_28_32)
        Dim Guids As New List(Of String)

        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = " SELECT DISTINCT MED_GUID FROM VFA_BLISTER T1, VFA_PAGES T2 "
            Connectors.Cmd.CommandText += " WHERE fileno = @FNAME"
            Connectors.Cmd.CommandText += " and t1.pack_guid = t2.pack_guid "
            Connectors.Cmd.Parameters.AddWithValue("@FNAME", Fname)
            ' With Force_Guid, the GUIDs are limited to pages whose print_guid equals the Guid
            ' parsed from fline.
            If Force_Guid Then
                Connectors.Cmd.CommandText += " and t2.print_guid = @GUID"
                Connectors.Cmd.Parameters.AddWithValue("@GUID", cur_F_Line.Guid)
            End If
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            Do While Connectors.Rdr.Read()
                Guids.Add(Connectors.Rdr(0))
            Loop
            Connectors.Rdr.Close()

            Connectors.Cmd.CommandText = " SELECT  DATA from hist_filedata_root t1, hist_filedata t2 "
            Connectors.Cmd.CommandText += " WHERE filename = @FNAME"
            Connectors.Cmd.CommandText += " and t1.file_seq = t2.file_seq "
            Connectors.Cmd.CommandText += " ORDER BY SEQ"
            ' The same command object is reused, so its parameters are cleared before @FNAME is
            ' added again. This drops @GUID and avoids a duplicate @FNAME.
            Connectors.Cmd.Parameters.Clear()
            Connectors.Cmd.Parameters.AddWithValue("@FNAME", Fname)
            Connectors.Rdr = Connectors.Cmd.ExecuteReader()
            Do While Connectors.Rdr.Read()
                lret.Add(Connectors.Rdr(0))
            Loop
            Connectors.Rdr.Close()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()

        Dim my_Str As String
        my_Str = ""

        For Smloop As Integer = 0 To lret.Count - 1
            Try
                my_Str = lret(Smloop)
                If my_Str.Trim.Length > 0 Then
                    If UCase(my_Str(0)) = "M" Then
                        my_Str = my_Str.Substring(1, Len(my_Str) - 1)
                        M_Line = Common.Read_M_Line(my_Str, Config.Std.Force_Db_Desc)
                        ' Guids comes from a DISTINCT query, so each M line is added at most once.
                        ' Its leading letter is re-added as an uppercase "M".
                        For Gloop As Integer = 0 To Guids.Count - 1
                            If M_Line.Guid = Guids(Gloop) Then
                                ' These StartsWith checks are case-sensitive, unlike the uppercase
                                ' test in Read_FileData. A Lbl_Type other than "PRN" or "STD"
                                ' keeps no M lines at all.
                                If Lbl_Type = "PRN" And M_Line.RX_Intake_Code.StartsWith("PRN") Then
                                    Mlines.Add("M" & my_Str)
                                ElseIf Lbl_Type = "STD" And Not M_Line.RX_Intake_Code.StartsWith("PRN") Then
                                    Mlines.Add("M" & my_Str)
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As IOException
            End Try
        Next
        ' Non-M lines from the file, including its own F lines, are never copied. The result is
        ' always fline followed by the selected M lines, or just fline if nothing matched or the
        ' connection failed.
        Mlines.Insert(0, fline)
        Return Mlines
    End Function
    ''' <summary>
    ''' Shows the first detail row for the timestamp in the history fields. If no row exists, both
    ''' fields keep their previous text.
    ''' </summary>
    Public Sub Read_SoftFile_Detail(ByVal Tstamp As String)
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        'v7.0.0.0 - Added version 6 of labels with MANY to ONE Forst 2 posiition of cffile.
        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            Connectors.Cmd.CommandText = "SELECT NB_CELLS, PRINT_DETAIL FROM HIST_SOFTFILE_DETAIL WHERE CALL_TSTAMP = @TSTAMP"
            Connectors.Cmd.Parameters.AddWithValue("@TSTAMP", Tstamp)
            Connectors.Rdr = Connectors.Cmd.ExecuteReader
            If Connectors.Rdr.Read Then
                Form1.Hist_Nb_Cells.Text = Connectors.Rdr(0).ToString
                ' In V6 mode the print detail field is left as it is, and only the cell count is
                ' refreshed.
                If V6_Mode = False Then
                    Form1.Hist_Print_Detail.Text = Connectors.Rdr(1).ToString
                End If
            End If
            Connectors.Rdr.Close()
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()
    End Sub

    ''' <summary>
    ''' Sums the PRN cells stored for a drug under one timestamp. The drug name is trimmed and
    ''' uppercased on both sides of the comparison.
    ''' </summary>
    Public Function Read_PRN_Total_Cells(ByVal Tstamp As String, ByVal DrugName As String) As Integer
        Dim Connectors As New SQL_Cls.SQL_Connectors(1)
        ' The 28 or 32 default is returned only when the connection cannot be opened. Once the
        ' query runs, its sum replaces it.
        Read_PRN_Total_Cells = 28
        If Config.Std.Label_32_Days = True Then Read_PRN_Total_Cells = 32
        If Common.OpenConnection2(Connectors.Conn, Common.History_DataBase) Then
            Connectors.Cmd = Connectors.Conn.CreateCommand()
            ' COALESCE makes "no matching rows" return 0 rather than NULL, so CInt does not fail.
            ' For example, rows of 10 and 14 cells give 24.
            Connectors.Cmd.CommandText = "SELECT COALESCE(SUM(PRN_NB_CELLS),0) FROM HIST_DETAIL WHERE CALL_TSTMP = @TSTAMP"
            Connectors.Cmd.CommandText += " AND UPPER(LTRIM(RTRIM(PRN_DRUG_NAME))) = @DRUG_NAME"
            Connectors.Cmd.Parameters.AddWithValue("@TSTAMP", Tstamp)
            Connectors.Cmd.Parameters.AddWithValue("@DRUG_NAME", DrugName.ToUpper.Trim)
            Read_PRN_Total_Cells = CInt(Connectors.Cmd.ExecuteScalar())
            Connectors.Conn.Close()
        End If
        Connectors.Dispose()

    End Function

End Module
