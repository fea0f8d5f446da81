' Drives the main patient grid form: loading sets up the grid, title and startup checks, and the
' menu and button handlers open modal dialogs, edit per-patient spreadsheets, suspend or delete
' patients, then refresh the grid through Datagrid_Load. Apply_Med_Changes works in two phases: it
' compares MEDS rows that carry an NDC code against reference data read per code and collects one
' UPDATE per differing row as a DB_Updt_Struc. It then sorts those entries by patient number and
' runs them in a single transaction with audit logging. Deletion handles each selected, unlocked
' patient in its own transaction, then logs the removed meds and records med events for eMAR
' patients. Grid column positions such as IDNO_Loc and Facility_Loc, and the Old_Meds_Info list,
' are form-level state that these handlers share.
Imports Common

Partial Public Class Main
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles Me.Load
        Application.EnableVisualStyles()
        ' DoubleBuffered is a protected member of Control, so it can only be set from outside the
        ' grid through reflection with the NonPublic and Instance binding flags; it is turned on
        ' only outside a terminal server session.
        Dim pi As System.Reflection.PropertyInfo = DataGridView2.GetType().GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        If Not SystemInformation.TerminalServerSession Then
            pi.SetValue(DataGridView2, True, Nothing)
        End If
        ' End terminates the whole application, not just this form, when the startup tasks report
        ' failure, so none of the later setup runs and Form_Loaded stays unset.
        If Not Main_Startup_Tasks() Then End

        ' The eMAR menu is hidden unless the major version is at least 10 and the eMAR check on
        ' the configured facilities returns True; Or evaluates both sides even when the version
        ' test already decides the result.
        If My.Application.Info.Version.Major < 10 Or Not Cmn_NonSQL.Exist_Zentaza_eMAR(Config.Common.Facilities) Then EMARToolStripMenuItem.Visible = False

        Text = "Zentaza Patient Profile  v" + My.Application.Info.Version.ToString
        If CurPatch_No > 0 Then Text = Text + " Rev." + CurPatch_No.ToString
        Text = Text + "     User : " + usrProfile.pUserProfile.Logon_User_Id
        PictureBox1.Image = Common.Get_App_Logo("")

        ' This handler is attached in code rather than with Handles, so it is only wired once the
        ' startup checks have passed.
        AddHandler Show_Active_Only.CheckedChanged, AddressOf Active_Only_Checkchanged

        ' Form_Loaded is set only after every earlier load step has completed.
        Form_Loaded = True
    End Sub
    ''' <summary>
    ''' Only a click in the Loc_AddInfo column does anything; Open_SpreadSheet must succeed before
    ''' the editor opens, and Save_SpreadSheet runs after the modal editor closes but before the
    ''' editor is disposed.
    ''' </summary>
    Private Sub DataGridView2_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If e.ColumnIndex = Loc_AddInfo Then
            Dim IDNO As Integer = DataGridView2.Rows(e.RowIndex).Cells(IDNO_Loc).Value
            If Common.Open_SpreadSheet(IDNO) Then
                ' The sheet path is DataDir plus "\SS", the IDNO and ".xlsx", e.g. IDNO 42 gives
                ' DataDir\SS42.xlsx, and the editor caption is the row's first and last name
                ' joined by a space.
                Dim EDITFILE As New unvell.ReoGrid.Editor.ReoGridEditor(Common.DataDir & "\SS" & IDNO.ToString & ".xlsx", DataGridView2.Rows(e.RowIndex).Cells(Loc_FirstName).Value + " " + DataGridView2.Rows(e.RowIndex).Cells(Loc_LastName).Value)
                EDITFILE.ShowDialog()
                Common.Save_SpreadSheet(IDNO)
                EDITFILE.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Start_PCT and Range bound the part of the shared Wait_Dialog progress bar this pass moves
    ''' through, from Start_PCT up to at most Start_PCT + Range. Phase one only reads and builds
    ''' commands; nothing is written until every code has been examined.
    ''' </summary>
    Public Sub Apply_Med_Changes(Start_PCT As Integer, Range As Integer)
        Dim Dialog As New Common.SQL_Cls.SQL_Connectors(1)
        Dim NDC_Info As Common.Non_SQL.NDCData_Struc
        Dim List_NDC As New List(Of String)
        Dim List_Commands As New List(Of DB_Updt_Struc)
        Dim L As Integer
        ' LastLog stays -1 until a log header is written, and detail lines are skipped while it is
        ' -1.
        Dim LastLog As Integer = -1
        Dim Old_PCT As Integer = 0
        Dim CmdText As String
        Dim Old_Info As Common.Non_SQL.Med_Info_Struc
        Dim New_Info As Common.Non_SQL.Med_Info_Struc
        Dim One_Cmd As DB_Updt_Struc
        If Common.OpenConnection2(Dialog.Conn, Common.Manual_Interface_DataBase, True, False) Then
            Dialog.Cmd = Dialog.Conn.CreateCommand
            ' The distinct codes are read first and the reader is closed before any per-code
            ' query, because the same command and reader fields are reused for every later
            ' statement on this connection.
            Dialog.Cmd.CommandText = "SELECT DISTINCT NDC FROM MEDS WHERE NDC <> ''"
            Dialog.Rdr = Dialog.Cmd.ExecuteReader()
            While Dialog.Rdr.Read()
                List_NDC.Add(Dialog.Rdr(0).ToString.Trim)
            End While
            Dialog.Rdr.Close()
            ' The wait dialog is shown only when at least one code exists, and it is hidden again
            ' at the end whatever happened.
            If List_NDC.Count > 0 Then
                Wait_Dialog.Show()
                Wait_Dialog.ProgressBar1.Value = Start_PCT
            End If
            For K As Integer = 0 To List_NDC.Count - 1
                ' With 200 codes, Start_PCT 50 and Range 25, pass K = 100 sets the bar to 50 +
                ' 100/200*25 = 62.5, which the Integer property rounds to 62; Math.Min caps the
                ' added part at Range, and DoEvents lets the dialog repaint.
                If ((K) / List_NDC.Count * 100 > Old_PCT) Then
                    Wait_Dialog.ProgressBar1.Value = Start_PCT + Math.Min(((K) / List_NDC.Count * Range), Range)
                    Common.DoEvents()
                End If
                ' Codes whose reference Name is blank are skipped entirely, so their MEDS rows are
                ' never compared.
                NDC_Info = Common.Read_NDC(List_NDC(K))
                If NDC_Info.Name.Trim.Length > 0 Then
                    ' From major version 10 the full-name column is built with CONCAT, and in
                    ' older versions with the || operator; both return "LAST, FIRST" as column 4,
                    ' while columns 13 and 14 return the first and last names separately.
                    If My.Application.Info.Version.Major >= 10 Then
                        Dialog.Cmd.CommandText = "  SELECT PILL_NO, T1.IDNO, NAME, RXNO, CONCAT(LASTNAME, ', ',FIRSTNAME), SIDE_EFFECTS, DRUG_FORM, IMPRINT, BRAND_NAME, MANUFACTURER, DESCRIPTION, CAUTION, GENERIC_NAME, T2.FIRSTNAME, T2.LASTNAME"
                    Else
                        Dialog.Cmd.CommandText = "  SELECT PILL_NO, T1.IDNO, NAME, RXNO, LASTNAME || ', ' || FIRSTNAME, SIDE_EFFECTS, DRUG_FORM, IMPRINT, BRAND_NAME, MANUFACTURER, DESCRIPTION, CAUTION, GENERIC_NAME, T2.FIRSTNAME, T2.LASTNAME"
                    End If
                    Dialog.Cmd.CommandText += " FROM MEDS T1, PATIENT T2 "
                    Dialog.Cmd.CommandText += " WHERE T1.IDNO = T2.IDNO "
                    ' The query keeps only rows for this code in which at least one column differs
                    ' from a non-blank reference value, and blank reference fields add no OR
                    ' clause. Because the per-field checks below compare in upper case, a returned
                    ' row that differs only in letter case produces no UPDATE.
                    Dialog.Cmd.CommandText += "   AND NDC = '" + List_NDC(K).Replace("'", "''") + "'"
                    Dialog.Cmd.CommandText += "   AND ( NAME <> '" + NDC_Info.Name.Trim.Replace("'", "''") + "' "
                    If NDC_Info.Brand.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR BRAND_NAME <> '" + NDC_Info.Brand.Trim.Replace("'", "''") + "' "
                    If NDC_Info.Mfg.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR MANUFACTURER <> '" + NDC_Info.Mfg.Trim.Replace("'", "''") + "' "
                    If NDC_Info.Desc.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR DESCRIPTION <> '" + NDC_Info.Desc.Trim.Replace("'", "''") + "' "
                    If NDC_Info.Imprint.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR IMPRINT <> '" + NDC_Info.Imprint.Trim.Replace("'", "''") + "' "
                    If NDC_Info.Form.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR DRUG_FORM <> '" + NDC_Info.Form.Trim.Replace("'", "''") + "' "
                    If NDC_Info.Side_Effects.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR SIDE_EFFECTS <> '" + NDC_Info.Side_Effects.Trim.Replace("'", "''") + "'"
                    If NDC_Info.Caution_Stmt.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR CAUTION <> '" + NDC_Info.Caution_Stmt.Trim.Replace("'", "''") + "'"
                    If NDC_Info.Generic.Trim.Length > 0 Then Dialog.Cmd.CommandText += " OR GENERIC_NAME <> '" + NDC_Info.Generic.Trim.Replace("'", "''") + "'"
                    Dialog.Cmd.CommandText += " )"
                    ' A failed query for one code only closes the reader, and the loop moves on to
                    ' the next code; nothing is collected for the rows of the failed code.
                    Try
                        Dialog.Rdr = Dialog.Cmd.ExecuteReader()
                        While Dialog.Rdr.Read()
                            ' Each row starts with fresh Old_Info and New_Info, and L counts the
                            ' changed fields. One_Cmd is reused, but all six of its fields are
                            ' reassigned before Add, and Add stores a copy of the structure.
                            L = 0 : CmdText = "" : Old_Info = Cmn_NonSQL.Reset_Med_Info() : New_Info = Cmn_NonSQL.Reset_Med_Info()
                            Old_Info.RXNO = Dialog.Rdr(3).ToString : Old_Info.IDNO = Dialog.Rdr(1).ToString
                            ' Ref is "LAST, FIRST" built from columns 14 and 13; phase two uses it
                            ' to start a new log header whenever the patient changes.
                            One_Cmd.Ref = Dialog.Rdr(14).ToString.Trim + ", " + Dialog.Rdr(13).ToString.Trim
                            One_Cmd.Med_Name = Dialog.Rdr(2).ToString.ToUpper
                            ' A field is updated only when the trimmed reference value is
                            ' non-blank and differs from the stored value ignoring case. E.g.
                            ' reference "Aspirin 81" against stored "ASPIRIN 81 MG" adds NAME =
                            ' 'Aspirin 81', sets Old_Info.NAME to "ASPIRIN 81 MG" and
                            ' New_Info.NAME to "ASPIRIN 81", and makes L = 1.
                            If NDC_Info.Name.Trim.Length > 0 And NDC_Info.Name.Trim.ToUpper <> Dialog.Rdr(2).ToString.ToUpper Then
                                CmdText += " NAME = '" + NDC_Info.Name.Trim.Replace("'", "''") + "' " : Old_Info.NAME = Dialog.Rdr(2).ToString.ToUpper : New_Info.NAME = NDC_Info.Name.ToUpper : L += 1
                            End If
                            If NDC_Info.Brand.Trim.Length > 0 And NDC_Info.Brand.Trim.ToUpper <> Dialog.Rdr(8).ToString.ToUpper Then
                                ' L > 0 puts a comma before every clause after the first; e.g.
                                ' name and brand changes give " NAME = '...' , BRAND_NAME = '...'
                                ' ".
                                If L > 0 Then CmdText += ","
                                CmdText += " BRAND_NAME = '" + NDC_Info.Brand.Trim.Replace("'", "''") + "' " : Old_Info.BRAND_NAME = Dialog.Rdr(8).ToString.ToUpper : New_Info.BRAND_NAME = NDC_Info.Brand.ToUpper : L += 1
                            End If
                            If NDC_Info.Generic.Trim.Length > 0 And NDC_Info.Generic.Trim.ToUpper <> Dialog.Rdr(12).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " GENERIC_NAME = '" + NDC_Info.Generic.Trim.Replace("'", "''") + "' " : Old_Info.GENERIC = Dialog.Rdr(12).ToString.ToUpper : New_Info.GENERIC = NDC_Info.Generic.ToUpper : L += 1
                            End If
                            If NDC_Info.Mfg.Trim.Length > 0 And NDC_Info.Mfg.Trim.ToUpper <> Dialog.Rdr(9).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " MANUFACTURER = '" + NDC_Info.Mfg.Trim.Replace("'", "''") + "' " : Old_Info.MANUFACTURER = Dialog.Rdr(9).ToString.ToUpper : New_Info.MANUFACTURER = NDC_Info.Mfg.ToUpper : L += 1
                            End If
                            If NDC_Info.Desc.Trim.Length > 0 And NDC_Info.Desc.Trim.ToUpper <> Dialog.Rdr(10).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " DESCRIPTION = '" + NDC_Info.Desc.Trim.Replace("'", "''") + "' " : Old_Info.DESCRIPTION = Dialog.Rdr(10).ToString.ToUpper : New_Info.DESCRIPTION = NDC_Info.Desc.ToUpper : L += 1
                            End If
                            ' A stored DRUG_FORM of exactly "ZZT" is never overwritten from the
                            ' reference data.
                            If NDC_Info.Form.Trim.Length > 0 And Dialog.Rdr(6).ToString <> "ZZT" And NDC_Info.Form.Trim.ToUpper <> Dialog.Rdr(6).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " DRUG_FORM = '" + NDC_Info.Form.Trim.Replace("'", "''") + "' " : Old_Info.DRUG_FORM = Dialog.Rdr(6).ToString.ToUpper : New_Info.DRUG_FORM = NDC_Info.Form.ToUpper : L += 1
                            End If
                            If NDC_Info.Imprint.Trim.Length > 0 And NDC_Info.Imprint.Trim.ToUpper <> Dialog.Rdr(7).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " IMPRINT = '" + NDC_Info.Imprint.Trim.Replace("'", "''") + "' " : Old_Info.IMPRINT = Dialog.Rdr(7).ToString.ToUpper : New_Info.IMPRINT = NDC_Info.Imprint.ToUpper : L += 1
                            End If
                            If NDC_Info.Side_Effects.Trim.Length > 0 And NDC_Info.Side_Effects.Trim.ToUpper <> Dialog.Rdr(5).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " SIDE_EFFECTS = '" + NDC_Info.Side_Effects.Trim.Replace("'", "''") + "' " : Old_Info.Side_Effects = Dialog.Rdr(5).ToString.ToUpper : New_Info.Side_Effects = NDC_Info.Side_Effects.ToUpper : L += 1
                            End If
                            If NDC_Info.Caution_Stmt.Trim.Length > 0 And NDC_Info.Caution_Stmt.Trim.ToUpper <> Dialog.Rdr(11).ToString.ToUpper Then
                                If L > 0 Then CmdText += ","
                                CmdText += " CAUTION = '" + NDC_Info.Caution_Stmt.Trim.Replace("'", "''") + "' " : Old_Info.Cautionary_Statement = Dialog.Rdr(11).ToString.ToUpper : New_Info.Cautionary_Statement = NDC_Info.Caution_Stmt.ToUpper : L += 1
                            End If
                            ' Rows with no changed field add nothing. The UPDATE is keyed on NDC,
                            ' IDNO and PILL_NO, and the trailing space left by each SET clause
                            ' separates it from WHERE.
                            If L > 0 Then
                                One_Cmd.SortSeq = Dialog.Rdr(1).ToString
                                CmdText = "UPDATE MEDS SET " + CmdText
                                CmdText = CmdText + "WHERE NDC = '" + List_NDC(K).Replace("'", "''") + "' AND "
                                CmdText = CmdText + "      IDNO = " + Dialog.Rdr(1).ToString
                                CmdText = CmdText + "  AND PILL_NO = " + Dialog.Rdr(0).ToString
                                One_Cmd.CmdText = CmdText
                                One_Cmd.Old_Info = Old_Info
                                One_Cmd.New_Info = New_Info
                                List_Commands.Add(One_Cmd)
                            End If
                        End While
                        Dialog.Rdr.Close()
                    Catch ex As Exception
                        If Dialog.Rdr IsNot Nothing AndAlso Not Dialog.Rdr.IsClosed Then Dialog.Rdr.Close()
                    End Try
                End If
            Next
            Dim Last_Name As String = ""
            ' Sort orders the entries by SortSeq, which holds the IDNO, so each patient's updates
            ' run together and get one log header; List.Sort does not keep the original order
            ' within equal keys.
            If List_Commands.Count > 0 Then
                List_Commands.Sort()
                Dialog.Trx = Dialog.Conn.BeginTransaction()
                Dialog.Cmd.Transaction = Dialog.Trx
                ' All updates share one transaction, so an exception anywhere inside the loop,
                ' including during logging, rolls back every UPDATE from this pass.
                Try
                For K As Integer = 0 To List_Commands.Count - 1
                    Dialog.Cmd.CommandText = List_Commands(K).CmdText
                    Dialog.Cmd.ExecuteNonQuery()
                    ' Logging happens only when Manual_Int_Log is on, and a header is inserted
                    ' each time Ref differs from the previous command's Ref.
                    If Config.Common.Manual_Int_Log Then
                        If Last_Name <> List_Commands(K).Ref Then
                            LastLog = Common.Insert_Log(List_Commands(K).Old_Info.IDNO, List_Commands(K).Ref, usrProfile.pUserProfile.Logon_User_Id, True, "MED SYNCHRO")
                            Last_Name = List_Commands(K).Ref
                        End If
                        If LastLog <> -1 Then
                            ' Each command writes nine detail lines, one per tracked field,
                            ' passing the Old_Info and New_Info values as they stand; fields that
                            ' did not change carry whatever Reset_Med_Info left there.
                            Dim Summary As String = "Rx:" + List_Commands(K).Old_Info.RXNO + "  Med:" + List_Commands(K).Med_Name
                            Common.Insert_Log_Details(LastLog, "RX NAME", List_Commands(K).Old_Info.NAME, List_Commands(K).New_Info.NAME, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX DESC", List_Commands(K).Old_Info.DESCRIPTION, List_Commands(K).New_Info.DESCRIPTION, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX MFG", List_Commands(K).Old_Info.MANUFACTURER, List_Commands(K).New_Info.MANUFACTURER, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX FORM", List_Commands(K).Old_Info.DRUG_FORM, List_Commands(K).New_Info.DRUG_FORM, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX SIDE EFF", List_Commands(K).Old_Info.Side_Effects, List_Commands(K).New_Info.Side_Effects, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX BRAND", List_Commands(K).Old_Info.BRAND_NAME, List_Commands(K).New_Info.BRAND_NAME, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX IMPRINT", List_Commands(K).Old_Info.IMPRINT, List_Commands(K).New_Info.IMPRINT, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX GENERIC", List_Commands(K).Old_Info.GENERIC, List_Commands(K).New_Info.GENERIC, Summary, Config.Common.Manual_Int_Log)
                            Common.Insert_Log_Details(LastLog, "RX CAUTION", List_Commands(K).Old_Info.Cautionary_Statement, List_Commands(K).New_Info.Cautionary_Statement, Summary, Config.Common.Manual_Int_Log)
                        End If
                    End If
                Next
                Dialog.Trx.Commit()
                Catch ex As Exception
                    Dialog.Trx.Rollback()
                End Try
            End If
            Dialog.Conn.Close()
        End If
        ' This runs even when the connection could not be opened, so the dialog never stays on
        ' screen.
        If Wait_Dialog.Visible Then Wait_Dialog.Hide()
        Dialog.Dispose()
    End Sub
    ''' <summary>
    ''' Each selected row is handled separately: its lock is checked, its rows are deleted in a
    ''' per-patient transaction, and logging and eMAR med events follow after the commit, outside
    ''' the transaction. The grid is reloaded at the end, even when the user answers No.
    ''' </summary>
    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click, DeleteButton.Click
        Reset_Auto_Logoff_Timer()
        Dim L As Integer = DataGridView2.CurrentRow.Index
        Dim Dialog As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Ref As String
        If MsgBox("Do you really want to delete the selected Patients", MsgBoxStyle.YesNo, "Patient Delete") = MsgBoxResult.Yes Then
            Try
                If Common.OpenConnection2(Dialog.Conn, Common.Manual_Interface_DataBase, True, False) Then
                    Saving_Dialog.Show()
                    Dialog.Cmd = Dialog.Conn.CreateCommand
                    For K As Integer = 0 To DataGridView2.SelectedRows.Count - 1
                        ' Let's check if this patient is not locked.
                        Dim Resp As String = is_Locked_By(DataGridView2.SelectedRows(K).Cells(IDNO_Loc).Value.ToString)
                        ' A reply counts as unlocked when its trimmed length is at most one and it
                        ' is not "1"; e.g. "" or "0" proceeds, while "1" or "nurse1|WS12" shows
                        ' the in-use message.
                        If Resp.Trim.Length <= 1 And Resp <> "1" Then
                            ' OK not locked so we can proceed with the purging
                            If Cmn_NonSQL.Is_eMAR_Patient(DataGridView2.SelectedRows(K).Cells(Facility_Loc).Value.ToString, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) Then Common.Read_Current_Meds(DataGridView2.SelectedRows(K).Cells(IDNO_Loc).Value.ToString, Old_Meds_Info)
                            Dialog.Trx = Dialog.Conn.BeginTransaction()
                            Dialog.Cmd.Transaction = Dialog.Trx
                            ' Parameters are cleared for each patient because the one command is
                            ' reused across the loop; @IDNO and @FACILITY then stay bound for
                            ' every statement in this patient's sequence.
                            Dialog.Cmd.Parameters.Clear()
                            Dialog.Cmd.Parameters.AddWithValue("@IDNO", DataGridView2.SelectedRows(K).Cells(IDNO_Loc).Value.ToString)
                            Dialog.Cmd.Parameters.AddWithValue("@FACILITY", DataGridView2.SelectedRows(K).Cells(Facility_Loc).Value.ToString)
                            ' A failure deleting from PATIENT, PATIENT_EXTRA or GROUPS leaves the
                            ' selection loop through Exit For, so none of the later selected
                            ' patients are processed.
                            Dialog.Cmd.CommandText = " DELETE FROM PATIENT WHERE IDNO = @IDNO"
                            Try
                                Dialog.Cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                Exit For
                            End Try
                            Dialog.Cmd.CommandText = " DELETE FROM PATIENT_EXTRA WHERE IDNO = @IDNO"
                            Try
                                Dialog.Cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                Exit For
                            End Try
                            Dialog.Cmd.CommandText = " DELETE FROM GROUPS WHERE IDNO = @IDNO"
                            Try
                                Dialog.Cmd.ExecuteNonQuery()
                            Catch ex As Exception
                                Exit For
                            End Try
                            ' The EMAR_EVENT row with code DP is written only for eMAR patients
                            ' when Run_In_LTC_Mode is False, with the current time embedded as
                            ' text in yyyy-MM-dd HH:mm:ss.ff form, which keeps hundredths of a
                            ' second.
                            If Cmn_NonSQL.Is_eMAR_Patient(DataGridView2.SelectedRows(K).Cells(Facility_Loc).Value, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) And Not Common.Run_In_LTC_Mode Then
                                Dialog.Cmd.CommandText = " INSERT INTO EMAR_EVENT ( IDNO, EVENT, EVENT_TSTMP, FACILITY_ID ) VALUES ("
                                Dialog.Cmd.CommandText += "@IDNO,'DP','"
                                Dialog.Cmd.CommandText += Format(Now, "yyyy-MM-dd HH:mm:ss.ff") + "',"
                                Dialog.Cmd.CommandText += "@FACILITY)"
                                Dialog.Cmd.ExecuteNonQuery()
                            End If
                            ' This delete and the EMAR_EVENT insert have no per-patient handler,
                            ' so an error in either reaches the outer Catch, which reports the
                            ' failure, closes the connection and stops the remaining selection.
                            Dialog.Cmd.CommandText = " DELETE FROM PATIENT_PHOTOS WHERE IDNO = @IDNO"
                            Dialog.Cmd.ExecuteNonQuery()
                            ' Old_Meds_Info is refilled right before MEDS is deleted, so the log
                            ' lines and med events below list exactly the meds that were removed.
                            Common.Read_Current_Meds(DataGridView2.SelectedRows(K).Cells(IDNO_Loc).Value, Old_Meds_Info)
                            Dialog.Cmd.CommandText = " DELETE FROM MEDS WHERE IDNO = @IDNO"
                            Try
                                Dialog.Cmd.ExecuteNonQuery()
                                ' Commit happens only after the MEDS delete succeeds. A failure
                                ' here rolls back this patient, who is then skipped.
                                Dialog.Trx.Commit()
                            Catch ex As Exception
                                Dialog.Trx.Rollback()
                                MsgBox("Delete failed.")
                                Continue For
                            End Try
                            ' Logging starts only after the commit: one DELETE PATIENT detail
                            ' keyed on "Last, First", then one DELETE MED detail per med read
                            ' earlier.
                            Ref = DataGridView2.SelectedRows(K).Cells(Loc_LastName).Value.ToString + ", " + DataGridView2.SelectedRows(K).Cells(Loc_FirstName).Value.ToString
                            Dim LastLog As Integer = Common.Insert_Log(DataGridView2.SelectedRows(K).Cells(IDNO_Loc).Value.ToString, Ref, usrProfile.pUserProfile.Logon_User_Id, Config.Common.Manual_Int_Log, "MANUAL INT")
                            Common.Insert_Log_Details(LastLog, "DELETE PATIENT", Ref, "", Ref, Config.Common.Manual_Int_Log)
                            For I As Integer = 0 To Old_Meds_Info.Count - 1
                                Dim Summary As String = "Rx:" + Old_Meds_Info(I).RXNO + "  Med:" + Old_Meds_Info(I).NAME
                                Common.Insert_Log_Details(LastLog, "DELETE MED", "", Summary, Summary, Config.Common.Manual_Int_Log)
                            Next
                            ' Insert eMAR Event if needed 
                            If Cmn_NonSQL.Is_eMAR_Patient(DataGridView2.SelectedRows(K).Cells(Facility_Loc).Value.ToString, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) Then
                                Dim In_Box_GUID As String = ""
                                ' The GUID comes from the configured facility whose trimmed ID
                                ' matches the row's facility, ignoring case; if several match, the
                                ' last one wins, and if none match it stays empty.
                                For M As Integer = 0 To Config.Common.Facilities.Count - 1
                                    If DataGridView2.SelectedRows(K).Cells(Facility_Loc).Value.ToString.ToUpper = Config.Common.Facilities(M).Facility_ID.Trim.ToUpper Then
                                        In_Box_GUID = Config.Common.Facilities(M).Facility_GUID
                                    End If
                                Next
                                Dim One_Med As New Common.Non_SQL.Med_Info_Struc
                                One_Med.Med_No = -1
                                ' Only meds with a Med_No of zero or more get a DELETE event, each
                                ' with END_DATE set to today and all three timestamps set to the
                                ' current time.
                                For M As Integer = 0 To Old_Meds_Info.Count - 1
                                    One_Med = Old_Meds_Info(M)
                                    If One_Med.Med_No >= 0 Then
                                        One_Med.END_DATE = Today
                                        Common.Insert_Med_Event("DELETE", Now, Now, Now, In_Box_GUID, One_Med)
                                    End If
                                Next
                            End If
                        Else
                            ' A reply in "user|workstation" form splits into two parts and both
                            ' are named in the message; any other locked reply gets the generic
                            ' message.
                            Dim Parts As String() = Split(Resp, "|")
                            If Parts.Length = 2 Then
                                MsgBox("This patient is currently in use by " + Parts(0) + vbCrLf + "Workstation : " + Parts(1) + vbCrLf + vbCrLf + "You can use the Menu 'Other... -> Reset Sharing' to remove the lock.")
                            Else
                                MsgBox("This patient is currently in use by another person" + vbCrLf + vbCrLf + "You can use the Menu 'Other... -> Reset Sharing' to remove the lock.")
                            End If
                        End If
                    Next
                End If
                Saving_Dialog.Hide()
                Dialog.Conn.Close()
            Catch ex As Exception
                Saving_Dialog.Hide()
                If Dialog.Conn IsNot Nothing Then Dialog.Conn.Close()
                MsgBox("Delete failed.")
            End Try
        End If
        Dialog.Dispose()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
    End Sub
    ''' <summary>
    ''' Edit needs exactly one selected row, and delete needs at least one. Print is disabled only
    ''' when every selected row has its second cell painted Coral, the color that
    ''' Suspend_Patient_Opening shows as checked; e.g. with three rows selected and two of them
    ''' Coral, print stays enabled.
    ''' </summary>
    Sub Set_Buttons()
        If DataGridView2.SelectedRows.Count = 0 Then 'prevent edit when no row or more than one row selected
            EditButton.Enabled = False : EditToolStripMenuItem.Enabled = False
            DeleteButton.Enabled = False : DeleteToolStripMenuItem.Enabled = False
        ElseIf DataGridView2.SelectedRows.Count = 1 Then
            EditButton.Enabled = True : EditToolStripMenuItem.Enabled = True
            DeleteButton.Enabled = True : DeleteToolStripMenuItem.Enabled = True
        Else
            EditButton.Enabled = False : EditToolStripMenuItem.Enabled = False
            DeleteButton.Enabled = True : DeleteToolStripMenuItem.Enabled = True
        End If
        If DataGridView2.SelectedRows.Count >= 1 Then
            Dim NB_SUSPENDED As Integer = 0
            For L As Integer = 0 To DataGridView2.SelectedRows.Count - 1
                If DataGridView2.SelectedRows(L).Cells(1).Style.BackColor = Color.Coral Then
                    NB_SUSPENDED += 1
                End If
            Next
            If NB_SUSPENDED = DataGridView2.SelectedRows.Count Then
                PrintCurrent_Btn.Enabled = False
                PrintToolStripMenuItem.Enabled = False
                PrintCurrent_Btn2.Visible = False
            Else
                PrintCurrent_Btn.Enabled = True
                PrintToolStripMenuItem.Enabled = True
                PrintCurrent_Btn2.Visible = True
            End If
        Else
            PrintCurrent_Btn.Enabled = False
            PrintToolStripMenuItem.Enabled = False
            PrintCurrent_Btn2.Visible = False
        End If
        ' Print-all depends on whether the grid has any rows, not on the selection.
        If DataGridView2.Rows.Count >= 1 Then
            Printall_Btn.Enabled = True
        Else
            Printall_Btn.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Most handlers here reset the auto-logoff timer before opening their modal dialog.
    ''' </summary>
    Private Sub PostImportMaintenanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PostImportMaintenanceToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        Post_Import.ShowDialog()
    End Sub
    ''' <summary>
    ''' Acts on the first selected row only: an unchecked menu item writes 'Y' and a checked one
    ''' writes 'N'. The grid is reloaded afterward whether or not the update succeeded.
    ''' </summary>
    Private Sub Suspend_Patient_Click(sender As Object, e As EventArgs) Handles SuspendToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        Dim Dialog As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Dialog.Conn, Common.Manual_Interface_DataBase, True, False) Then
            Dialog.Cmd = Dialog.Conn.CreateCommand
            Dialog.Cmd.Parameters.AddWithValue("@IDNO", DataGridView2.SelectedRows(0).Cells(IDNO_Loc).Value.ToString)
            If Not SuspendToolStripMenuItem.Checked Then
                Dialog.Cmd.CommandText = "UPDATE PATIENT SET SUSPEND = 'Y' WHERE IDNO = @IDNO"
            Else
                Dialog.Cmd.CommandText = "UPDATE PATIENT SET SUSPEND = 'N' WHERE IDNO = @IDNO"
            End If
            Try
                Dialog.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Error Changing Suspend Status of Patient")
            End Try
            Dialog.Conn.Close()
        End If
        Dialog.Dispose()
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
    End Sub

    ''' <summary>
    ''' The suspend item is enabled only when exactly one row is selected, and its check state
    ''' mirrors whether that row's second cell is Coral.
    ''' </summary>
    Private Sub Suspend_Patient_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Suspend_Patient.Opening
        If DataGridView2.SelectedRows.Count = 1 Then
            SuspendToolStripMenuItem.Enabled = True
            If DataGridView2.SelectedRows(0).Cells(1).Style.BackColor = Color.Coral Then
                SuspendToolStripMenuItem.Checked = True
            Else
                SuspendToolStripMenuItem.Checked = False
            End If
        Else
            SuspendToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub NDCMassiveChangeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NDCMassiveChangeToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        Mass_NDC_Chg.ShowDialog()
    End Sub
    Private Sub ConfirmDeliveryOfBlisterPacksToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfirmDeliveryOfBlisterPacksToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        eMAR_Confirm.ShowDialog()
    End Sub
    Private Sub Export_Data_Click(sender As Object, e As EventArgs) Handles Export_Data.Click
        Reset_Auto_Logoff_Timer()
        Export_Dialog.ShowDialog()
    End Sub
    Private Sub Import_Data_Click(sender As Object, e As EventArgs) Handles Import_Data.Click
        Reset_Auto_Logoff_Timer()
        Import_A.ShowDialog()
        ' The grid is reloaded after the import dialog closes, so any imported patients appear.
        Datagrid_Load(DataGridView2, Patient_Cols, "PATIENT", "", False)
    End Sub
    Private Sub DefineAdditionInfoTemplateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefineAdditionInfoTemplateToolStripMenuItem.Click
        Reset_Auto_Logoff_Timer()
        ' The template uses the same SS-plus-number naming as the patient sheets, with -1 giving
        ' SS-1.xlsx, and it is saved through Save_SpreadSheet(-1) after the editor closes.
        If Common.Open_SpreadSheet(-1) Then
            Dim EDITFILE As New unvell.ReoGrid.Editor.ReoGridEditor(Common.DataDir & "\SS-1.xlsx", "Basic Template")
            EDITFILE.ShowDialog()
            Common.Save_SpreadSheet(-1)
            EDITFILE.Dispose()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles HL7_Button.Click
        HL7_Errors.ShowDialog()
        ' The HL7 error button is refreshed after the dialog closes, so it reflects any errors
        ' handled there.
        Set_HL7_Error_Button()
    End Sub

    Private Sub ManageBeaconsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageBeaconsToolStripMenuItem.Click
        eMAR_Beacons.ShowDialog()
    End Sub

    ''' <summary>
    ''' Holds one pending MEDS update together with the before and after values used for logging;
    ''' Ref and Med_Name feed the log header and summary text.
    ''' </summary>
    Public Structure DB_Updt_Struc
        Implements IComparable
        Dim SortSeq As Integer
        Dim Ref As String
        Dim Med_Name As String
        Dim CmdText As String
        Dim Old_Info As Common.Non_SQL.Med_Info_Struc
        Dim New_Info As Common.Non_SQL.Med_Info_Struc
        ''' <summary>
        ''' Orders ascending by SortSeq only; e.g. SortSeq 7 compared with 12 returns a negative
        ''' value, so the entry with 7 sorts first.
        ''' </summary>
        Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return Me.SortSeq.CompareTo(obj.SortSeq)
        End Function
    End Structure

End Class
