' Lets the user choose patients from a grid and writes their records to a timestamped .dat file in
' a folder they pick. The load handler fills the grid from PATIENT and puts each IDNO in column 6.
' The cell-click, Select All and Clear handlers keep every row's grid selection in step with the
' 0/1 value in its column 0. The OK handler exports only the rows whose Selected flag is set. For
' each such patient it writes the patient-and-meds lines, then the photo, group and extra-sheet
' lines, each kind with its own delimiter, and it moves the progress bar on the Export_B form
' before showing that form modally.
Imports Common.SQL_Cls
Imports MySql.Data.MySqlClient
Imports System.IO

Public Class Export_Dialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' This one connector object holds the connection, command and reader that every query in
        ' this handler reuses. It is disposed at the end whether the export ran or the folder
        ' choice was cancelled.
        Dim SQL_C As New SQL_Connectors(1)
        Dim Cnt, PCnt, Cnt1, Cnt2 As Integer
        Dim Backup_FilNam As String
        Dim sFil As StreamWriter
        ' Each failing section, and a failed connection, sets this flag. The export carries on
        ' regardless, and the flag only decides whether the error or the success label is shown at
        ' the end.
        Dim Exp_Err As Boolean = False

        Reset_Auto_Logoff_Timer()

        '*         set Folder selection
        FolderBrowserDialog1.ShowNewFolderButton = True
        FolderBrowserDialog1.SelectedPath = DataDir
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' If creating the folder fails, only a message is shown, and the writer below is still
            ' opened on that path.
            If My.Computer.FileSystem.DirectoryExists(FolderBrowserDialog1.SelectedPath) = False Then
                Try ' try creating the folder
                    My.Computer.FileSystem.CreateDirectory(FolderBrowserDialog1.SelectedPath)
                Catch ex As Exception
                    MsgBox("Error creating new directory")
                End Try
            End If

            ' The time part uses dots rather than colons, which Windows file names cannot contain.
            ' The leading backslash lets the name be appended directly to the selected folder
            ' path.
            Backup_FilNam = "\EXPORT ZENTAZA " & Format(Now, "yyyy-MM-dd HH.mm.ss").ToString & ".dat"
            Export_B.Backup_Dtl.Text = "File : " & Backup_FilNam
            Backup_FilNam = FolderBrowserDialog1.SelectedPath & Backup_FilNam
            ' The writer is opened once, before the loop, so every section of every patient
            ' appends to this single file.
            sFil = New StreamWriter(Backup_FilNam)
            ' The progress form is shown non-modally with its OK disabled. Refresh and DoEvents
            ' let it paint before the long export loop blocks the UI thread.
            Export_B.Show()
            Export_B.OK_Button.Enabled = False
            Export_B.Backup_Error.Visible = False
            Export_B.Backup_Success.Visible = False
            Export_B.ProgressBar1.Value = 0
            Export_B.Refresh()
            Common.DoEvents()
            Try
                ' If the connection cannot be opened, no rows are written, but the empty file is
                ' still closed and the error label is shown.
                If Common.OpenConnection2(SQL_C.Conn, Common.Manual_Interface_DataBase, True, False) Then
                    SQL_C.Cmd = SQL_C.Conn.CreateCommand()
                    PCnt = 0
                    ' The number of selected rows is the denominator for the progress bar. OK
                    ' stays disabled while nothing is selected, so this is normally at least 1.
                    Cnt1 = DataGridView2.SelectedRows.Count
                    'Select which Rows to Process
                    For Cnt = 0 To DataGridView2.Rows.Count - 1
                        ' Rows are chosen by their grid Selected flag, which CellClick, Select All
                        ' and Clear keep equal to the column 0 value.
                        If DataGridView2.Rows(Cnt).Selected = True Then
                            '****************************************************************************************
                            '******             Transfer PATIENT and MEDS                                      ******
                            Try
                                ' The parameter list is cleared and @IDNO is added only here. The
                                ' photo, group and extra queries below reuse this same parameter,
                                ' so this block must stay first for each patient. Column 6 holds
                                ' the IDNO placed there by the load handler.
                                SQL_C.Cmd.Parameters.Clear()
                                SQL_C.Cmd.Parameters.AddWithValue("@IDNO", DataGridView2.Rows(Cnt).Cells(6).Value.ToString)
                                ' The first half of the UNION returns one row per MEDS entry of
                                ' the patient. The second half returns exactly one row when the
                                ' patient has no MEDS rows at all. So every patient yields at
                                ' least one line, and every line has the same columns.
                                SQL_C.Cmd.CommandText = "SELECT FIRSTNAME, LASTNAME, T1.PID, BIRTHDATE, T1.IDNO, ADRESS1, ADRESS2, CITY, STATE, "
                                SQL_C.Cmd.CommandText += "ZIP, PHONE, BIRTHNAME, Location, FACILITY_ID, LANGUAGE, COMMENT, DIAGNOSIS, "
                                SQL_C.Cmd.CommandText += "OTHER_INFO, ALLERGIES, SEX, PATIENT_DOCTOR, LAST_DISP_DATE, INTAKE_TIMES, "
                                SQL_C.Cmd.CommandText += "CUSTOM_SET, LOCKED, LAST_TSTMP,  "
                                SQL_C.Cmd.CommandText += "T2.IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER,"
                                SQL_C.Cmd.CommandText += "REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, DRUG_FORM, SIDE_EFFECTS, PRN_QTY, ON_HOLD, HOLD_DATE, "
                                SQL_C.Cmd.CommandText += "T1.AM_RECEIVED, T1.PM_RECEIVED, T1.SP_RECEIVED, T1.HS_RECEIVED, "
                                SQL_C.Cmd.CommandText += "BRAND_NAME, START_DATE, END_DATE, IMPRINT, T2.AM_RECEIVED, T2.PM_RECEIVED, T2.SP_RECEIVED, T2.HS_RECEIVED, "
                                SQL_C.Cmd.CommandText += "GENERIC_NAME, MAIN_INDICATION, T1.SUSPEND, T1.CONFIG_NAME, T2.RX_NOTE, T2.SPC_PROCESS, T1.CALLER, T2.PROFILE_ONLY, "
                                SQL_C.Cmd.CommandText += "T2.MANUAL_INPUT, T2.AM_HOA, T2.PM_HOA, T2.SP_HOA, T2.HS_HOA, T2.ORIG_RX_DATE, T2.PRESC_ID, T2.CAUTION, "
                                SQL_C.Cmd.CommandText += "T1.LAST_IMPORT_DATE, T1.PATIENT_DR_ID, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3 "
                                SQL_C.Cmd.CommandText += "FROM PATIENT T1, MEDS T2 "
                                SQL_C.Cmd.CommandText += "WHERE T1.IDNO = T2.IDNO "
                                SQL_C.Cmd.CommandText += "And T1.IDNO = @IDNO"
                                SQL_C.Cmd.CommandText += " UNION "
                                SQL_C.Cmd.CommandText += " Select FIRSTNAME, LASTNAME, T1.PID, BIRTHDATE, T1.IDNO, ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, BIRTHNAME, Location, FACILITY_ID, LANGUAGE,"
                                SQL_C.Cmd.CommandText += " COMMENT, DIAGNOSIS, OTHER_INFO, ALLERGIES, SEX, PATIENT_DOCTOR, LAST_DISP_DATE, INTAKE_TIMES, CUSTOM_SET, LOCKED, LAST_TSTMP,"
                                ' These literals stand in for the MEDS columns so that the column
                                ' count and order match the first SELECT, as UNION requires.
                                ' PILL_NO and RXNO come out as '-1'.
                                SQL_C.Cmd.CommandText += " '','-1','-1','','','','','','','','','','','','','',T1.AM_RECEIVED, T1.PM_RECEIVED, T1.SP_RECEIVED, T1.HS_RECEIVED, '','','','','','','','','','', "
                                SQL_C.Cmd.CommandText += " T1.SUSPEND, T1.CONFIG_NAME, '', '', T1.CALLER,'N','N','08:00','12:00','16:00','20:00','','-1','', "
                                SQL_C.Cmd.CommandText += " T1.LAST_IMPORT_DATE, T1.PATIENT_DR_ID, '','','',''"
                                SQL_C.Cmd.CommandText += " FROM PATIENT T1"
                                SQL_C.Cmd.CommandText += " WHERE T1.IDNO = @IDNO"
                                SQL_C.Cmd.CommandText += " AND NOT EXISTS ( SELECT 1 FROM MEDS WHERE IDNO = @IDNO)"
                                ' The ordinals refer to LASTNAME, FIRSTNAME, T1.IDNO and PILL_NO,
                                ' which is column 28. A patient's medications therefore come out
                                ' grouped and ordered by pill number.
                                SQL_C.Cmd.CommandText += " ORDER BY 2,1,5,28 "
                                SQL_C.Rdr = SQL_C.Cmd.ExecuteReader
                                Do While SQL_C.Rdr.Read()
                                    For Cnt2 = 0 To SQL_C.Rdr.FieldCount - 1
                                        ' Dates are written with a fixed pattern, so the output
                                        ' does not depend on the machine's culture settings.
                                        If SQL_C.Rdr.GetFieldType(Cnt2).Name = "DateTime" Then
                                            sFil.Write(Format(SQL_C.Rdr(Cnt2), "yyyy-MM-dd HH:mm:ss") & "^^")
                                        Else
                                            ' CRLF becomes ##vbNewLine## so that one record stays
                                            ' on one line, and ^ becomes ##Chapeau## so that the
                                            ' ^^ field terminator never appears inside a value.
                                            ' For example, a^b is written as a##Chapeau##b^^.
                                            sFil.Write(SQL_C.Rdr(Cnt2).ToString.Replace(vbCrLf, "##vbNewLine##").Replace("^", "##Chapeau##") & "^^")
                                        End If
                                    Next Cnt2
                                    ' Every field, including the last one, ends with ^^, and each
                                    ' result row ends with a line break.
                                    sFil.WriteLine()
                                Loop
                                SQL_C.Rdr.Close()

                            Catch ex As Exception
                                ' The reader is closed so that the next section's ExecuteReader
                                ' can run on the same connection. MySqlConnection allows only one
                                ' open reader at a time.
                                If SQL_C.Rdr IsNot Nothing AndAlso Not SQL_C.Rdr.IsClosed Then SQL_C.Rdr.Close()
                                Exp_Err = True
                            End Try
                            '******
                            '****************************************************************************************


                            '****************************************************************************************
                            '****            TRANSFER Photos for that Patient
                            Try
                                ' Photo lines begin with &&& and put &&& after every field, which
                                ' sets them apart from the patient lines. Values are written as
                                ' they come from ToString.
                                SQL_C.Cmd.CommandText = "  SELECT IDNO, PHOTO FROM PATIENT_PHOTOS"
                                SQL_C.Cmd.CommandText += " WHERE IDNO = @IDNO"
                                SQL_C.Rdr = SQL_C.Cmd.ExecuteReader
                                Do While SQL_C.Rdr.Read()
                                    sFil.Write("&&&")
                                    For Cnt2 = 0 To SQL_C.Rdr.FieldCount - 1
                                        sFil.Write(SQL_C.Rdr(Cnt2).ToString() & "&&&")
                                    Next Cnt2
                                    sFil.WriteLine()
                                Loop
                                SQL_C.Rdr.Close()
                            Catch ex As Exception
                                If SQL_C.Rdr IsNot Nothing AndAlso Not SQL_C.Rdr.IsClosed Then SQL_C.Rdr.Close()
                                Exp_Err = True
                            End Try
                            '******
                            '****************************************************************************************

                            '****************************************************************************************
                            '****            TRANSFER Groups for that Patient
                            Try
                                ' Group lines use +++ in the same way: a leading marker and a
                                ' terminator after each field. The query again relies on the @IDNO
                                ' parameter set in the first block.
                                SQL_C.Cmd.CommandText = " SELECT IDNO,INTAKE_TIMES,LAST_TSTMP,SPC_PROCESS FROM GROUPS"
                                SQL_C.Cmd.CommandText += " WHERE IDNO = @IDNO"
                                SQL_C.Rdr = SQL_C.Cmd.ExecuteReader
                                Do While SQL_C.Rdr.Read()
                                    sFil.Write("+++")
                                    For Cnt2 = 0 To SQL_C.Rdr.FieldCount - 1
                                        sFil.Write(SQL_C.Rdr(Cnt2).ToString() & "+++")
                                    Next Cnt2
                                    sFil.WriteLine()
                                Loop
                                SQL_C.Rdr.Close()
                            Catch ex As Exception
                                If SQL_C.Rdr IsNot Nothing AndAlso Not SQL_C.Rdr.IsClosed Then SQL_C.Rdr.Close()
                                Exp_Err = True
                            End Try
                            '******
                            '****************************************************************************************

                            '****************************************************************************************
                            '****             TRANSFER Patient Extra
                            Try
                                ' Extra-sheet lines use ??? as both the leading marker and the
                                ' field terminator.
                                SQL_C.Cmd.CommandText = " SELECT IDNO, S_SHEET FROM PATIENT_EXTRA"
                                SQL_C.Cmd.CommandText += " WHERE IDNO = @IDNO"
                                SQL_C.Rdr = SQL_C.Cmd.ExecuteReader
                                Do While SQL_C.Rdr.Read()
                                    sFil.Write("???")
                                    For Cnt2 = 0 To SQL_C.Rdr.FieldCount - 1
                                        sFil.Write(SQL_C.Rdr(Cnt2).ToString() & "???")
                                    Next Cnt2
                                    sFil.WriteLine()
                                Loop
                                SQL_C.Rdr.Close()
                            Catch ex As Exception
                                If SQL_C.Rdr IsNot Nothing AndAlso Not SQL_C.Rdr.IsClosed Then SQL_C.Rdr.Close()
                                Exp_Err = True
                            End Try
                            '******
                            '****************************************************************************************

                            '*       UPDATE STATUS
                            PCnt = PCnt + 1
                            ' The bar moves in steps of up to 99 so that 100 is reached only after
                            ' the file is closed. For example, with 3 selected patients it shows
                            ' 33, then 66, then 99. Math.Min keeps the value within the bar's
                            ' maximum.
                            If (PCnt / Cnt1) * 99 > Export_B.ProgressBar1.Value Then
                                Export_B.ProgressBar1.Value = (Math.Min((PCnt / Cnt1) * 99, 100))
                                Common.DoEvents()
                            End If
                            '*         end Update Status
                            '****************************************************************************************
                        End If
                    Next Cnt

                    ' The connection is closed only after every selected patient has been
                    ' processed.
                    SQL_C.Conn.Close()
                Else
                    Exp_Err = True
                End If

                Try
                    ' Closing the writer flushes the buffered text to disk. A failure here is only
                    ' reported in a message and does not set the error flag.
                    sFil.Close()
                    sFil.Dispose()
                Catch Excpt As Exception
                    MsgBox(Excpt.Message)
                End Try
                ' The bar jumps to 100 after the file is closed, on both the success path and the
                ' error path.
                Export_B.ProgressBar1.Value = 100
                If Exp_Err Then
                    Export_B.Backup_Error.Visible = True
                Else
                    Export_B.Backup_Success.Visible = True
                End If
            Catch ex As Exception
                ' If an unexpected exception reaches this point, the file is closed without
                ' further reporting and the error label is shown.
                Try
                    sFil.Close()
                Catch
                End Try
                Export_B.Backup_Error.Visible = True
            End Try
        Else
            MsgBox("Process cancelled by User", MsgBoxStyle.Exclamation)
        End If

        SQL_C.Dispose()
        Export_B.OK_Button.Enabled = True
        Me.Close()
        ' ShowDialog throws on a form that is already visible, so Export_B is hidden first and
        ' then redisplayed modally. This also happens after the user cancels the folder choice.
        Export_B.Hide()
        Export_B.ShowDialog()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        ' Cancel only closes the dialog, and nothing is exported.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Export_Dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim q_Trans_DT As Date
        Dim wrk_Fac As String
        Icon = Common.Get_App_Icon(False)
        Dim SQL_C As New SQL_Connectors(1)

        ' The grid is rebuilt from scratch each time the dialog loads.
        DataGridView2.Rows.Clear()
        If Common.OpenConnection2(SQL_C.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL_C.Cmd = SQL_C.Conn.CreateCommand()
            ' There is no WHERE clause, so every patient is listed. The order is set afterwards by
            ' the grid sort.
            SQL_C.Cmd.CommandText = "Select IDNO, FIRSTNAME, LASTNAME, PID, BIRTHDATE, FACILITY_ID "
            SQL_C.Cmd.CommandText += "FROM PATIENT "
            Try
                SQL_C.Rdr = SQL_C.Cmd.ExecuteReader
                Do While SQL_C.Rdr.Read()

                    ' The raw birth date goes through REturn_Date with #1/1/1900# as its second
                    ' argument before it is formatted for display.
                    q_Trans_DT = Cmn_NonSQL.REturn_Date(SQL_C.Rdr(4), #1/1/1900#)
                    ' A facility name longer than 30 characters keeps its first 29 characters and
                    ' gains "...". A 40-character name therefore shows as 32 characters, while a
                    ' 30-character name is kept whole.
                    If (SQL_C.Rdr(5).ToString.Length > 30) Then
                        wrk_Fac = SQL_C.Rdr(5).ToString.Substring(0, 29) & "..."
                    Else
                        wrk_Fac = SQL_C.Rdr(5).ToString
                    End If
                    ' The column layout is: 0 selection value, 1 last name, 2 first name, 3 PID, 4
                    ' birth date, 5 facility, 6 IDNO. Export reads the IDNO from column 6.
                    DataGridView2.Rows.Add(New Object() {False, SQL_C.Rdr(2).ToString, SQL_C.Rdr(1).ToString.Trim, SQL_C.Rdr(3).ToString.Trim, Format(q_Trans_DT, "MM/dd/yyyy").ToString, _
                    wrk_Fac, SQL_C.Rdr(0).ToString})
                Loop
                SQL_C.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            SQL_C.Conn.Close()
        End If

        SQL_C.Dispose()
        ' Every column 0 value is False at this point, so this sort leaves the grid marked as
        ' sorted ascending on column 0, which the header-click logic relies on.
        DataGridView2.Sort(DataGridView2.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        ' Clearing the selection matches the all-unselected column 0 values, and OK stays disabled
        ' until a row is chosen.
        DataGridView2.ClearSelection()
        OK_Button.Enabled = False
    End Sub

    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        Dim wrksort As System.ComponentModel.ListSortDirection
        Dim i, j As Integer

        Reset_Auto_Logoff_Timer()
        '*      MAke sure A row is selected
        If e.RowIndex = -1 And e.ColumnIndex > -1 Then
            If e.ColumnIndex < 6 Then
                If DataGridView2.SortOrder <> SortOrder.None Then
                    ' SortOrder.Descending, stored in a ListSortDirection variable, does not equal
                    ' ListSortDirection.Descending. So only a click on the column already sorted
                    ' ascending reaches the descending branch below, and every other header click
                    ' sorts ascending.
                    If DataGridView2.SortedColumn.Index = e.ColumnIndex Then
                        If DataGridView2.SortOrder = SortOrder.Ascending Then
                            wrksort = SortOrder.Descending
                        Else
                            wrksort = ComponentModel.ListSortDirection.Descending
                        End If
                    Else
                        wrksort = ComponentModel.ListSortDirection.Descending
                    End If
                    ' The glyphs on all columns are cleared so that only the newly sorted column
                    ' shows an arrow.
                    For j = 0 To DataGridView2.Columns.Count - 1
                        DataGridView2.Columns(j).HeaderCell.SortGlyphDirection = Windows.Forms.SortOrder.None
                    Next
                Else
                    wrksort = ComponentModel.ListSortDirection.Descending
                End If
                If wrksort = ComponentModel.ListSortDirection.Descending Then
                    DataGridView2.Sort(DataGridView2.Columns(e.ColumnIndex), ComponentModel.ListSortDirection.Ascending)
                    DataGridView2.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    DataGridView2.Sort(DataGridView2.Columns(e.ColumnIndex), ComponentModel.ListSortDirection.Descending)
                    DataGridView2.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If
            End If
        Else
            If e.ColumnIndex > -1 Then
                ' A click on any cell of a data row flips that row's column 0 value. The initial
                ' False is not equal to 1, so the first click sets it to 1.
                If DataGridView2.Rows(e.RowIndex).Cells(0).Value = 1 Then ' IF ROW SELECTED IS SELECTED
                    DataGridView2.Rows(e.RowIndex).Cells(0).Value = 0  '     SET TO UNSELECTED
                Else
                    DataGridView2.Rows(e.RowIndex).Cells(0).Value = 1 '      OTHERWISE SET TO SELECTED
                End If
                '*       Set ALL ROWS SELECTED to check mark (to take care of the "Select ALl)
                For i = 0 To DataGridView2.Rows.Count - 1
                    ' Every row's Selected flag is reapplied from its column 0 value. This
                    ' overrides whatever selection the click itself made, so the selection that
                    ' export reads always matches the column 0 values.
                    If DataGridView2.Rows(i).Cells(0).Value = 0 Then
                        DataGridView2.Rows(i).Selected = False
                    Else
                        DataGridView2.Rows(i).Selected = True
                    End If
                Next
                DataGridView2.Refresh()
            End If
        End If
        ' OK is enabled only while at least one row is selected, which keeps the export's progress
        ' denominator above zero.
        If DataGridView2.SelectedRows.Count > 0 Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
        End If
    End Sub

    Private Sub Clear_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Clear_Btn.Click
        Dim i As Integer
        Reset_Auto_Logoff_Timer()
        ' The wait dialog appears only for grids of more than 100 rows, where the loop takes
        ' noticeable time. The same threshold hides it again afterwards.
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If
        For i = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(i).Selected = True Then
                DataGridView2.Rows(i).Selected = False
            End If
            ' Both the grid selection and the column 0 value are reset, because CellClick and
            ' export depend on the two agreeing.
            If DataGridView2.Rows(i).Cells(0).Value = 1 Then
                DataGridView2.Rows(i).Cells(0).Value = 0
            End If
        Next
        OK_Button.Enabled = False
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
    End Sub

    Private Sub SelectAll_Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAll_Btn.Click
        Dim i As Integer
        Reset_Auto_Logoff_Timer()
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Show()
        End If
        ' Every row is marked in both places, matching what CellClick would produce. OK is then
        ' enabled without checking whether the grid has any rows.
        For i = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(i).Selected = False Then
                DataGridView2.Rows(i).Selected = True
            End If
            If DataGridView2.Rows(i).Cells(0).Value = 0 Then
                DataGridView2.Rows(i).Cells(0).Value = 1
            End If
        Next
        OK_Button.Enabled = True
        If DataGridView2.RowCount > 100 Then
            Wait_Dialog.Hide()
        End If
    End Sub

End Class
