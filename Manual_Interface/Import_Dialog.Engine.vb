''' <summary>
''' The import engine of the Patient Profile (DispBatch's Import_Dialog shows its counts): once shown,
''' it reads Import_A's file, as Export_Dialog writes it ("^^" PATIENT+MEDS rows, "&amp;&amp;&amp;" photos,
''' "+++" groups, "???" sheets; Convert_CSV_to_ExportFormat writes CSV rows in the same "^^" form),
''' into PATIENT/MEDS/GROUPS/PATIENT_PHOTOS/PATIENT_EXTRA by the rules of Import_A.Import_Parms.
''' </summary>
Partial Class Import_Dialog

    ''' <summary>The columns of an export row, in Export_Dialog's select order ("" = not stored).</summary>
    Private Shared ReadOnly Row_Cols As String() = {
        "P.FIRSTNAME", "P.LASTNAME", "P.PID", "P.BIRTHDATE", "P.IDNO", "P.ADRESS1", "P.ADRESS2", "P.CITY", "P.STATE",
        "P.ZIP", "P.PHONE", "P.BIRTHNAME", "P.LOCATION", "P.FACILITY_ID", "P.LANGUAGE", "P.COMMENT", "P.DIAGNOSIS",
        "P.OTHER_INFO", "P.ALLERGIES", "P.SEX", "P.PATIENT_DOCTOR", "P.LAST_DISP_DATE", "P.INTAKE_TIMES",
        "P.CUSTOM_SET", "P.LOCKED", "P.LAST_TSTMP",
        "M.IDNO", "M.PILL_NO", "M.RXNO", "M.NDC", "M.NAME", "M.DESCRIPTION", "M.MANUFACTURER", "M.PRESCRIBER",
        "M.REPEATABILITY", "M.INSTRUCTIONS", "M.INTAKE_TIME", "M.DRUG_FORM", "M.SIDE_EFFECTS", "M.PRN_QTY", "M.ON_HOLD", "M.HOLD_DATE",
        "P.AM_RECEIVED", "P.PM_RECEIVED", "P.SP_RECEIVED", "P.HS_RECEIVED",
        "M.BRAND_NAME", "M.START_DATE", "M.END_DATE", "M.IMPRINT", "M.AM_RECEIVED", "M.PM_RECEIVED", "M.SP_RECEIVED", "M.HS_RECEIVED",
        "M.GENERIC_NAME", "M.MAIN_INDICATION", "P.SUSPEND", "P.CONFIG_NAME", "M.RX_NOTE", "M.SPC_PROCESS", "P.CALLER", "M.PROFILE_ONLY",
        "M.MANUAL_INPUT", "M.AM_HOA", "M.PM_HOA", "M.SP_HOA", "M.HS_HOA", "M.ORIG_RX_DATE", "M.PRESC_ID", "M.CAUTION",
        "P.LAST_IMPORT_DATE", "P.PATIENT_DR_ID", "M.LNG_INSTR", "M.CUSTOM1", "M.CUSTOM2", "M.CUSTOM3"}
    ''' <summary>Columns whose empty text is stored as NULL (dates and numbers).</summary>
    Private Shared ReadOnly Null_When_Empty As String() = {"LAST_DISP_DATE", "LAST_IMPORT_DATE", "PATIENT_DR_ID", "HOLD_DATE",
        "START_DATE", "END_DATE", "ORIG_RX_DATE", "PRESC_ID", "REPEATABILITY"}
    ''' <summary>
    ''' A record that starts with one of these markers is a photo, group or sheet line for a
    ''' patient; any other record is a patient row whose fields are separated by "^^".
    ''' </summary>
    Private Shared ReadOnly Markers As String() = {"&&&", "+++", "???"}

    ''' <summary>One patient of the file: its row values, its medication rows and its other lines.</summary>
    Private Class Import_Patient
        ''' <summary>
        ''' Fields of the first row seen for this file IDNO; later rows with the same IDNO add only
        ''' their medication.
        ''' </summary>
        Public Values As String()
        ''' <summary>
        ''' Rows with a positive pill number in field 27, each kept whole because Insert_Row reads
        ''' the medication columns from the same positions as the patient columns.
        ''' </summary>
        Public Meds As New List(Of String())
        ''' <summary>
        ''' Photo, group and sheet lines, each with its marker put in front, so O(0) is the marker,
        ''' O(1) the file IDNO and the values start at O(2).
        ''' </summary>
        Public Others As New List(Of String())
    End Class

    Private Sub Import_Dialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' With no file chosen, nothing runs and OK keeps its current state.
        If Import_A.Import_File.Text.Trim.Length = 0 Then Exit Sub
        ' OK stays disabled while Run_Import works, so the dialog cannot be closed in the middle
        ' of a run.
        OK_Button.Enabled = False
        Cancel_Import = False
        ' The dialog is shown again for each import: its counts start over.
        For Each Count As Label In {Rec_Insert, Rec_Replace, Rec_Ignore, Rec_Delete, Rec_Error, Rec_Warn, Med_Insert, Med_Replace, Med_Ignore, Med_Delete}
            Count.Text = "0"
        Next
        Warning_Lst.Items.Clear()
        ProgressBar1.Value = 0
        Run_Import(Import_A.Import_File.Text, Import_A.Import_Parms)
        OK_Button.Enabled = True
    End Sub

    ''' <summary>The records of the file: a record ends with its own marker, so text holding line breaks joins its next lines.</summary>
    Private Shared Function Read_Records(FileName As String) As List(Of String)
        Dim Res As New List(Of String)
        Dim Cur As String = Nothing
        ' Lines are gathered until the gathered text ends with the marker it started with. For
        ' example, a row "SMITH^^JOHN" with no closing "^^" is joined to the next line with a line
        ' break.
        For Each L As String In IO.File.ReadAllLines(FileName)
            Cur = If(Cur Is Nothing, L, Cur & vbCrLf & L)
            ' FirstOrDefault gives Nothing when no marker matches, so If falls back to "^^" for
            ' patient rows.
            Dim Mark As String = If(Markers.FirstOrDefault(Function(M) Cur.StartsWith(M)), "^^")
            ' A blank line that starts a record is dropped, and a record made of only its marker
            ' never closes.
            If Cur.Length = 0 OrElse (Cur.EndsWith(Mark) AndAlso Cur.Length > Mark.Length) Then
                If Cur.Length > 0 Then Res.Add(Cur)
                Cur = Nothing
            End If
        Next
        Return Res
    End Function

    Public Sub Run_Import(FileName As String, Parms As Import_A.Import_Parameters)
        Dim Patients As New List(Of Import_Patient)
        Dim By_ID As New Dictionary(Of String, Import_Patient)
        For Each Rec As String In Read_Records(FileName)
            Dim Mark As String = Markers.FirstOrDefault(Function(M) Rec.StartsWith(M))
            If Mark Is Nothing Then
                ' The split happens before the placeholders are restored, so a restored "^" or
                ' line break cannot create an extra field.
                Dim V As String() = Split(Rec, "^^").Select(Function(S) S.Replace("##vbNewLine##", vbCrLf).Replace("##Chapeau##", "^")).ToArray
                ' 27 fields reach index 26, the last patient column before M.IDNO, which
                ' Insert_Row needs to build a full PATIENT row.
                If V.Length < 27 Then
                    Warning_Lst.Items.Add("Line ignored (too few fields) : " & Rec.Substring(0, Math.Min(60, Rec.Length)))
                    Continue For
                End If
                Dim P As Import_Patient = Nothing
                ' Rows are grouped by the file's IDNO text in field 4, not by name.
                If Not By_ID.TryGetValue(V(4), P) Then
                    P = New Import_Patient With {.Values = V}
                    By_ID(V(4)) = P
                    Patients.Add(P)
                End If
                ' Val gives 0 for an empty or non-numeric field, so such a row adds no medication.
                If V.Length > 27 AndAlso Val(V(27)) > 0 Then P.Meds.Add(V)
            Else
                ' Field 0 is the file IDNO. A line is attached only when its patient row came
                ' earlier in the file; otherwise it is dropped without a warning.
                Dim V As String() = Split(Rec.Substring(Mark.Length), Mark)
                Dim P As Import_Patient = Nothing
                If By_ID.TryGetValue(V(0), P) Then P.Others.Add({Mark}.Concat(V).ToArray)
            End If
        Next

        Dim SQL As New Global.Common.SQL_Cls.SQL_Connectors(1)
        ' When the connection fails, one error is counted and nothing in the database is touched.
        If Not Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            Rec_Error.Text = (Val(Rec_Error.Text) + 1).ToString
            Warning_Lst.Items.Add("Database could not be opened")
            SQL.Dispose()
            Exit Sub
        End If
        SQL.Cmd = SQL.Conn.CreateCommand
        ' Import_One adds the database IDNO of each patient it keeps or creates. The
        ' lonely-patient step below deletes every other patient.
        IDNOS.Clear()
        Dim Done As Integer = 0
        For Each P As Import_Patient In Patients
            ' A cancel is seen only between patients, and it also skips the lonely-patient
            ' deletion.
            If Cancel_Import Then Exit For
            Try
                Import_One(SQL, P, Parms)
            Catch ex As Exception
                Rec_Error.Text = (Val(Rec_Error.Text) + 1).ToString
                Warning_Lst.Items.Add(P.Values(1) & ", " & P.Values(0) & " : " & ex.Message)
            End Try
            Done += 1
            ' With 3 of 8 patients done, 37.5 rounds to 38. An empty list never enters the loop,
            ' so there is no division by zero.
            ProgressBar1.Value = CInt(Done * 100 / Patients.Count)
            ' Lets the progress bar repaint and a Cancel click register during the run.
            Common.DoEvents()
        Next
        If Parms.Lonely_Patient_Delete And Not Cancel_Import Then
            Dim Lonely As New List(Of Integer)
            SQL.Cmd.Parameters.Clear()
            SQL.Cmd.CommandText = "SELECT IDNO FROM PATIENT"
            ' Every IDNO is read and the reader is closed before any delete, because the same
            ' command object is reused for the deletes.
            SQL.Rdr = SQL.Cmd.ExecuteReader
            While SQL.Rdr.Read
                If Not IDNOS.Contains(CInt(SQL.Rdr(0))) Then Lonely.Add(CInt(SQL.Rdr(0)))
            End While
            SQL.Rdr.Close()
            For Each ID As Integer In Lonely
                ' All five tables are cleared, so a lonely patient leaves no medication, photo,
                ' group or sheet rows behind.
                Delete_Rows(SQL, {"PATIENT", "MEDS", "GROUPS", "PATIENT_PHOTOS", "PATIENT_EXTRA"}, ID)
                Rec_Delete.Text = (Val(Rec_Delete.Text) + 1).ToString
            Next
        End If
        SQL.Conn.Close()
        SQL.Dispose()
        ProgressBar1.Value = 100
    End Sub

    Private Sub Import_One(SQL As Object, P As Import_Patient, Parms As Import_A.Import_Parameters)
        ' The patient is the one of the same name and birth date, else a new one under the file's
        ' IDNO (or the next free one when another patient holds it).
        SQL.Cmd.Parameters.Clear()
        SQL.Cmd.CommandText = "SELECT IDNO FROM PATIENT WHERE LASTNAME = @L AND FIRSTNAME = @F AND BIRTHDATE = @B"
        SQL.Cmd.Parameters.AddWithValue("@L", P.Values(1))
        SQL.Cmd.Parameters.AddWithValue("@F", P.Values(0))
        SQL.Cmd.Parameters.AddWithValue("@B", P.Values(3))
        ' ExecuteScalar gives Nothing when no patient has this name and birth date.
        Dim Found As Object = SQL.Cmd.ExecuteScalar
        Dim IDNO As Integer
        If Found Is Nothing OrElse IsDBNull(Found) Then
            If Not Parms.New_Patient_Create Then
                Rec_Ignore.Text = (Val(Rec_Ignore.Text) + 1).ToString
                ' Every medication of a patient that is not created counts as ignored.
                Med_Ignore.Text = (Val(Med_Ignore.Text) + P.Meds.Count).ToString
                Exit Sub
            End If
            SQL.Cmd.Parameters.Clear()
            SQL.Cmd.CommandText = "SELECT COUNT(*) FROM PATIENT WHERE IDNO = @IDNO"
            SQL.Cmd.Parameters.AddWithValue("@IDNO", CInt(Val(P.Values(4))))
            ' A positive file IDNO is kept when no patient holds it. For example, "42" stays 42 if
            ' free; otherwise, or for an empty value, Get_Next_IDNO supplies one. AndAlso skips
            ' the COUNT query when the value is not positive.
            IDNO = If(Val(P.Values(4)) > 0 AndAlso CInt(SQL.Cmd.ExecuteScalar) = 0, CInt(Val(P.Values(4))), Common.Get_Next_IDNO())
            Insert_Row(SQL, "PATIENT", "P.", P.Values, IDNO)
            Rec_Insert.Text = (Val(Rec_Insert.Text) + 1).ToString
        Else
            IDNO = CInt(Found)
            If Parms.Existing_Patient_Info_Replace Then
                ' The row is deleted and inserted again, so columns not listed in Row_Cols are not
                ' carried over from the old row.
                Delete_Rows(SQL, {"PATIENT"}, IDNO)
                Insert_Row(SQL, "PATIENT", "P.", P.Values, IDNO)
                Rec_Replace.Text = (Val(Rec_Replace.Text) + 1).ToString
            End If
        End If
        ' A found patient is recorded even when its info is not replaced, which keeps it from the
        ' lonely-patient deletion.
        IDNOS.Add(IDNO)

        ' Medications by pill number.
        Dim Existing As New List(Of Integer)
        SQL.Cmd.Parameters.Clear()
        ' These are the pill numbers already stored before any change, and later steps compare the
        ' file's medication against them.
        SQL.Cmd.CommandText = "SELECT PILL_NO FROM MEDS WHERE IDNO = @IDNO"
        SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
        SQL.Rdr = SQL.Cmd.ExecuteReader
        While SQL.Rdr.Read
            Existing.Add(CInt(SQL.Rdr(0)))
        End While
        SQL.Rdr.Close()
        Dim In_File As New List(Of Integer)
        For Each M As String() In P.Meds
            Dim Pill As Integer = CInt(Val(M(27)))
            In_File.Add(Pill)
            If Existing.Contains(Pill) Then
                If Parms.Existing_Meds_Replace Then
                    SQL.Cmd.Parameters.Clear()
                    ' A replaced medication is deleted and inserted again with all of its mapped
                    ' columns from the file.
                    SQL.Cmd.CommandText = "DELETE FROM MEDS WHERE IDNO = @IDNO AND PILL_NO = @PILL"
                    SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
                    SQL.Cmd.Parameters.AddWithValue("@PILL", Pill)
                    SQL.Cmd.ExecuteNonQuery()
                    Insert_Row(SQL, "MEDS", "M.", M, IDNO)
                    Med_Replace.Text = (Val(Med_Replace.Text) + 1).ToString
                Else
                    Med_Ignore.Text = (Val(Med_Ignore.Text) + 1).ToString
                End If
            ElseIf Parms.New_Meds_Insert Then
                Insert_Row(SQL, "MEDS", "M.", M, IDNO)
                Med_Insert.Text = (Val(Med_Insert.Text) + 1).ToString
            Else
                Med_Ignore.Text = (Val(Med_Ignore.Text) + 1).ToString
            End If
        Next
        If Parms.Lonely_Meds_Delete Then
            ' A patient whose file rows carry no medication loses every stored medication when
            ' this flag is set.
            For Each Pill As Integer In Existing.Where(Function(X) Not In_File.Contains(X))
                SQL.Cmd.Parameters.Clear()
                SQL.Cmd.CommandText = "DELETE FROM MEDS WHERE IDNO = @IDNO AND PILL_NO = @PILL"
                SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
                SQL.Cmd.Parameters.AddWithValue("@PILL", Pill)
                SQL.Cmd.ExecuteNonQuery()
                Med_Delete.Text = (Val(Med_Delete.Text) + 1).ToString
            Next
        End If

        ' Photos, groups and sheets of the file take the place of the patient's own.
        If P.Others.Count = 0 Then Exit Sub
        ' Only the tables that the file has lines for are cleared. For example, photo lines alone
        ' leave groups and sheets untouched. Distinct clears each table once, before any insert,
        ' so several lines of one kind all stay.
        Delete_Rows(SQL, P.Others.Select(Function(O) Other_Table(O(0))).Distinct, IDNO)
        For Each O As String() In P.Others
            SQL.Cmd.Parameters.Clear()
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            Select Case O(0)
                Case "&&&"
                    SQL.Cmd.CommandText = "INSERT INTO PATIENT_PHOTOS (IDNO, PHOTO) VALUES (@IDNO, @V1)"
                    SQL.Cmd.Parameters.AddWithValue("@V1", O(2))
                Case "+++"
                    SQL.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, INTAKE_TIMES, LAST_TSTMP, SPC_PROCESS) VALUES (@IDNO, @V1, @V2, @V3)"
                    SQL.Cmd.Parameters.AddWithValue("@V1", O(2))
                    SQL.Cmd.Parameters.AddWithValue("@V2", O(3))
                    SQL.Cmd.Parameters.AddWithValue("@V3", O(4))
                ' Any marker other than "&&&" and "+++" here is "???", the sheet marker.
                Case Else
                    SQL.Cmd.CommandText = "INSERT INTO PATIENT_EXTRA (IDNO, S_SHEET) VALUES (@IDNO, @V1)"
                    SQL.Cmd.Parameters.AddWithValue("@V1", O(2))
            End Select
            SQL.Cmd.ExecuteNonQuery()
        Next
    End Sub

    Private Shared Function Other_Table(Mark As String) As String
        ' Matches the Select Case above, so the table cleared is the table filled.
        Return If(Mark = "&&&", "PATIENT_PHOTOS", If(Mark = "+++", "GROUPS", "PATIENT_EXTRA"))
    End Function

    Private Shared Sub Delete_Rows(SQL As Object, Tables As IEnumerable(Of String), IDNO As Integer)
        For Each Tb As String In Tables
            SQL.Cmd.Parameters.Clear()
            ' The table name is joined into the SQL text. Only fixed names are passed to it here.
            SQL.Cmd.CommandText = "DELETE FROM " & Tb & " WHERE IDNO = @IDNO"
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            SQL.Cmd.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>Inserts the row's values of one table (Prefix "P." or "M.") under IDNO.</summary>
    Private Shared Sub Insert_Row(SQL As Object, Table As String, Prefix As String, V As String(), IDNO As Integer)
        Dim Cols As New List(Of String)
        SQL.Cmd.Parameters.Clear()
        ' The loop runs up to the shorter of the row and Row_Cols, so fields past the end of
        ' Row_Cols are ignored. For example, "M." on a 30-field row takes indexes 26 to 29.
        For I As Integer = 0 To Math.Min(V.Length, Row_Cols.Length) - 1
            If Not Row_Cols(I).StartsWith(Prefix) Then Continue For
            Dim Col As String = Row_Cols(I).Substring(2)
            Cols.Add(Col)
            If Col = "IDNO" Then
                ' The IDNO column always gets the target IDNO, not the value in the file.
                SQL.Cmd.Parameters.AddWithValue("@C" & I, IDNO)
            ElseIf V(I).Length = 0 AndAlso Col = "LAST_DISP_DATE" Then
                ' As for a patient created on screen (a CSV row has none).
                SQL.Cmd.Parameters.AddWithValue("@C" & I, Format(Now, "yyyy-MM-dd"))
            ElseIf V(I).Length = 0 AndAlso Null_When_Empty.Contains(Col) Then
                ' Columns named in Null_When_Empty store an empty value as NULL; any other column
                ' stores an empty string.
                SQL.Cmd.Parameters.AddWithValue("@C" & I, DBNull.Value)
            Else
                SQL.Cmd.Parameters.AddWithValue("@C" & I, V(I))
            End If
        Next
        ' Placeholders are named by position and filtered the same way as Cols, so the column list
        ' and the values line up one to one.
        SQL.Cmd.CommandText = "INSERT INTO " & Table & " (" & String.Join(", ", Cols) & ") VALUES (" &
            String.Join(", ", Enumerable.Range(0, Math.Min(V.Length, Row_Cols.Length)).Where(Function(I) Row_Cols(I).StartsWith(Prefix)).Select(Function(I) "@C" & I)) & ")"
        SQL.Cmd.ExecuteNonQuery()
    End Sub
End Class
