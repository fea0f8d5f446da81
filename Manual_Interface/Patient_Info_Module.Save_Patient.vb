' Saves the patient shown on the PatientInfo form, with its medication grid, to the
' manual-interface database, writes an audit trail of the save and raises eMAR med events. It
' first reads the stored patient and meds into module state. It then deletes the stored row of
' every grid med that has a status, inserts or updates the patient row, and reinserts the NEW and
' EDIT meds, all inside one transaction that is committed at the end. While walking the grid it
' writes audit detail lines and, for eMAR facilities, med events built from the old and new med
' values. After the commit it adds a DP row to EMAR_EVENT when the patient's facility was cleared
' or changed away from a facility flagged "D". The method relies on the module-level IDNO, Action,
' Orig_Facility and Loc_ column indexes being set before it is called.
Option Strict Off
Option Explicit On
Imports MySql.Data.MySqlClient
Partial Module Patient_Info_Module

    ''' <summary>
    ''' Suspend_String is the value written to SUSPEND. Nothing is stored as an empty string on
    ''' insert, and on update it compares equal to an empty stored value, because VB string equality
    ''' treats Nothing as empty. The patient id, the insert-or-update choice and the grid column
    ''' positions all come from module-level fields rather than parameters, so a caller must set
    ''' IDNO, Action and the Loc_ indexes first.
    ''' </summary>
    Public Sub Save_Patient_DB(ByVal Suspend_String As String)

        ' n is the counter reused by every grid and facility loop. The grid loops run from 1 to
        ' Rows.Count and index rows with n - 1, while the facility and old-med loops run from 0.
        Dim n As Integer
        ' Med_Info is refilled from the current grid row just before each NEW or EDIT insert. It
        ' is what the HOLD med events further down receive, so it carries the row's new values,
        ' not the stored ones.
        Dim Med_Info As Common.Non_SQL.Med_Info_Struc
        ' One connector holds the connection, command and transaction for every statement here.
        ' The same Cmd object is rebuilt for each statement, which is why each one replaces
        ' CommandText and clears Parameters before adding its own values.
        Dim Cn1 As New Common.SQL_Cls.SQL_Connectors(1)

        Dim Audit_Record As Integer
        Dim Audit_Info As String
        Dim MyRxNo As String = ""

        Dim Data_Set_4 As Integer
        Dim Med_Status As String
        ' Num_changes starts at 0 and decides two things: whether the patient statement runs and
        ' whether field-level patient audit lines are written. It is set to 1 when the med delete
        ' runs or on insert, and on update it grows by one for each changed field.
        Dim Num_changes As Integer

        Try
        ' When the connection cannot be opened, nothing is read or written and control goes
        ' straight to Finally.
        If Common.OpenConnection2(Cn1.Conn, Common.Manual_Interface_DataBase, True, False) Then
            Cn1.Cmd = Cn1.Conn.CreateCommand
            ' The stored patient and meds are read before any write and kept in the module-level
            ' Old_Patient_Info and Old_Meds_Info. The update path compares against the first. The
            ' audit and eMAR sections search the second by Med_No to find a med's previous values.
            Old_Patient_Info = Common.Read_Current_Patient_Info(IDNO)
            Common.Read_Current_Meds(IDNO, Old_Meds_Info)

            ' Collects the pill number of every grid row whose status cell is not blank, each
            ' followed by a comma. For example, rows with pill numbers 3, 5 and 7 and statuses
            ' NEW, blank and EDIT give "3,7," here and "3,7" after the trim below. Every non-blank
            ' status is listed, DELETE and DISC included, so each of those stored rows is removed
            ' by the delete that follows. Status and pill cells must hold a value, or ToString
            ' throws.
            For n = 1 To PatientInfo.Med_GridView.Rows.Count
                If PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Status).Value.ToString.ToUpper.Trim.Length > 0 Then
                    MyRxNo &= PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value.ToString & ","
                End If
            Next n
            MyRxNo = MyRxNo.TrimEnd(New Char() {","c})


            ' The delete runs only when at least one row is marked, so an untouched grid leaves
            ' MEDS as it is.
            If MyRxNo.Trim.Length > 0 Then
                Cn1.Trx = Cn1.Conn.BeginTransaction
                Cn1.Cmd.Transaction = Cn1.Trx

                ' Builds a single DELETE with one named parameter per pill number. For "3,7" the
                ' text ends "AND PILL_NO IN (@PILL0,@PILL1)", with the values "3" and "7". NEW and
                ' EDIT rows are inserted again later, so an edit is stored as a delete followed by
                ' an insert. Other marked rows are not reinserted and stay removed.
                Cn1.Cmd.CommandText = " DELETE FROM MEDS "
                Cn1.Cmd.Parameters.Clear()
                Cn1.Cmd.CommandText &= " WHERE IDNO = " & IDNO.ToString
                Dim Pill_List() As String = MyRxNo.Split(","c)
                Cn1.Cmd.CommandText &= " AND PILL_NO IN ("
                For n = 0 To Pill_List.Length - 1
                    If n > 0 Then Cn1.Cmd.CommandText &= ","
                    Cn1.Cmd.CommandText &= "@PILL" & n.ToString
                    ' The parameter names @PILL0, @PILL1 and so on follow the order of the split
                    ' list, so name and value always line up.
                    Cn1.Cmd.Parameters.AddWithValue("@PILL" & n.ToString, Pill_List(n))
                Next
                Cn1.Cmd.CommandText &= ")"
                Try
                    ' The delete is not committed here. It stays in the transaction that is
                    ' committed after the med loop, so a later failure in the patient write or the
                    ' med inserts leaves the stored meds in place. If this delete fails, nothing
                    ' further is saved.
                    Cn1.Cmd.ExecuteNonQuery()
                Catch myex As Exception
                    MsgBox(myex.Message, MsgBoxStyle.Critical)
                    GoTo Con_Close
                End Try
                ' Setting Num_changes here makes the patient statement below run even when no
                ' patient field changed. On the update path that statement then only refreshes
                ' LAST_TSTMP, and the field-by-field patient audit lines are written as well.
                Num_changes = 1
            End If


            ' The med delete above, the patient INSERT or UPDATE and every med INSERT share one
            ' transaction. A new one is opened here only when no delete ran. They are committed
            ' together after the med loop.
            If MyRxNo.Trim.Length = 0 Then
                Cn1.Trx = Cn1.Conn.BeginTransaction
                Cn1.Cmd.Transaction = Cn1.Trx
            End If

            ' An Action of "New" inserts a full patient row. Any other value updates the existing
            ' row with this IDNO. IDNO is placed in the SQL text as a number, not as a parameter,
            ' in every statement of this method.
            If Action = "New" Then
                'Now insert the info:
                Cn1.Cmd.CommandText = "INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, BIRTHNAME, PID, "
                Cn1.Cmd.Parameters.Clear()
                Cn1.Cmd.CommandText &= " BIRTHDATE, ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, LOCATION, FACILITY_ID, "
                Cn1.Cmd.CommandText &= "LANGUAGE, COMMENT, DIAGNOSIS, ALLERGIES, OTHER_INFO, SEX, PATIENT_DOCTOR, LAST_DISP_DATE, "
                Cn1.Cmd.CommandText &= "INTAKE_TIMES, CUSTOM_SET, LOCKED, LAST_TSTMP, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, "
                Cn1.Cmd.CommandText &= "SUSPEND, CONFIG_NAME, CALLER, LAST_IMPORT_DATE, PATIENT_DR_ID, IMPORT_FREEZE) VALUES ("
                Cn1.Cmd.CommandText &= IDNO.ToString & ","

                Cn1.Cmd.CommandText &= "@FIRSTNAME,"
                ' First and last names are stored trimmed, which matches the trimmed comparison
                ' the update path uses for them.
                Cn1.Cmd.Parameters.AddWithValue("@FIRSTNAME", PatientInfo.FirstNameTextBox.Text.Trim)
                Cn1.Cmd.CommandText &= "@LASTNAME,"
                Cn1.Cmd.Parameters.AddWithValue("@LASTNAME", PatientInfo.LastNameTextBox.Text.Trim)
                Cn1.Cmd.CommandText &= "@BIRTHNAME,"
                Cn1.Cmd.Parameters.AddWithValue("@BIRTHNAME", PatientInfo.BirthNameTextBox.Text)
                Cn1.Cmd.CommandText &= "@PID,"
                Cn1.Cmd.Parameters.AddWithValue("@PID", PatientInfo.FileIdTextBox.Text)
                ' BIRTHDATE is written as a quoted yyyy-MM-dd literal built from the picker's date
                ' part, so any time of day on the picker is dropped.
                Cn1.Cmd.CommandText &= "'" & Format(PatientInfo.BirthDateDateTimePicker.Value.Date, "yyyy-MM-dd").ToString & "',"

                Cn1.Cmd.CommandText &= "@ADRESS1,"
                Cn1.Cmd.Parameters.AddWithValue("@ADRESS1", PatientInfo.Adress1TxtBox.Text)
                Cn1.Cmd.CommandText &= "@ADRESS2,"
                Cn1.Cmd.Parameters.AddWithValue("@ADRESS2", PatientInfo.Adress2TextBox.Text)
                Cn1.Cmd.CommandText &= "@CITY,"
                Cn1.Cmd.Parameters.AddWithValue("@CITY", PatientInfo.City_TextBox.Text)
                Cn1.Cmd.CommandText &= "@STATE,"
                Cn1.Cmd.Parameters.AddWithValue("@STATE", PatientInfo.State_TextBox.Text)
                Cn1.Cmd.CommandText &= "@ZIP,"
                Cn1.Cmd.Parameters.AddWithValue("@ZIP", PatientInfo.ZipCode_TextBox.Text)
                Cn1.Cmd.CommandText &= "@PHONE,"
                Cn1.Cmd.Parameters.AddWithValue("@PHONE", PatientInfo.phone_TextBox.Text)
                Cn1.Cmd.CommandText &= "@LOCATION,"
                Cn1.Cmd.Parameters.AddWithValue("@LOCATION", PatientInfo.Location_Txt.Text)

                Cn1.Cmd.CommandText &= "@FACILITY_ID,"
                Cn1.Cmd.Parameters.AddWithValue("@FACILITY_ID", PatientInfo.Fac_ID.Text)
                Cn1.Cmd.CommandText &= "@LANGUAGE,"
                ' LANGUAGE keeps only the first two characters of the combo text, and SEX below
                ' keeps only the first character, uppercased. Substring throws if the text is
                ' shorter. That exception is not caught in this method, so it leaves through
                ' Finally and nothing is committed.
                Cn1.Cmd.Parameters.AddWithValue("@LANGUAGE", PatientInfo.Language_Box.Text.Substring(0, 2))
                Cn1.Cmd.CommandText &= "@COMMENT,"
                Cn1.Cmd.Parameters.AddWithValue("@COMMENT", PatientInfo.Patient_Comment.Text)

                Cn1.Cmd.CommandText &= "@DIAGNOSIS,"
                Cn1.Cmd.Parameters.AddWithValue("@DIAGNOSIS", PatientInfo.Diagnosis.Text)
                Cn1.Cmd.CommandText &= "@ALLERGIES,"
                Cn1.Cmd.Parameters.AddWithValue("@ALLERGIES", PatientInfo.Allergies.Text)
                Cn1.Cmd.CommandText &= "@OTHER_INFO,"
                Cn1.Cmd.Parameters.AddWithValue("@OTHER_INFO", PatientInfo.Other_Info.Text)

                Cn1.Cmd.CommandText &= "@SEX,"
                Cn1.Cmd.Parameters.AddWithValue("@SEX", PatientInfo.Sex_CB.Text.Substring(0, 1).ToUpper)
                Cn1.Cmd.CommandText &= "@PATIENT_DOCTOR,"
                Cn1.Cmd.Parameters.AddWithValue("@PATIENT_DOCTOR", PatientInfo.Patient_Doctor.Text.Trim)

                ' LAST_DISP_DATE is set to today's date for a new patient.
                Cn1.Cmd.CommandText &= "'" & Format(Now, "yyyy-MM-dd") & "',"
                Cn1.Cmd.CommandText &= "@INTAKE_TIMES, "
                Cn1.Cmd.Parameters.AddWithValue("@INTAKE_TIMES", PatientInfo.Intake_Times.Text)
                ' After the CUSTOM_SET parameter, the text writes LOCKED as '0' and opens the
                ' quote for LAST_TSTMP. The next line closes that quote after a timestamp that
                ' includes hundredths of a second.
                Cn1.Cmd.CommandText &= "@CUSTOM_SET,'0','"
                Cn1.Cmd.Parameters.AddWithValue("@CUSTOM_SET", PatientInfo.Custom_Set.Text)

                Cn1.Cmd.CommandText &= Format(Now, "yyyy-MM-dd HH:mm:ss.ff") & "', "

                'LAST_TSTMP,
                Cn1.Cmd.CommandText &= "@AM_RECEIVED, "
                ' The four RECEIVED columns of a new patient come from the first entry of the
                ' configured intake times. Any description that is Nothing is stored as an empty
                ' string.
                Cn1.Cmd.Parameters.AddWithValue("@AM_RECEIVED", If(Config.Common.Intake_Times(0).AM_Long_Desc, ""))
                Cn1.Cmd.CommandText &= "@PM_RECEIVED, "
                Cn1.Cmd.Parameters.AddWithValue("@PM_RECEIVED", If(Config.Common.Intake_Times(0).PM_Long_Desc, ""))
                Cn1.Cmd.CommandText &= "@SP_RECEIVED, "
                Cn1.Cmd.Parameters.AddWithValue("@SP_RECEIVED", If(Config.Common.Intake_Times(0).SP_Long_Desc, ""))
                Cn1.Cmd.CommandText &= "@HS_RECEIVED, "
                Cn1.Cmd.Parameters.AddWithValue("@HS_RECEIVED", If(Config.Common.Intake_Times(0).HS_Long_Desc, ""))

                'AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED,
                Cn1.Cmd.CommandText &= "@SUSPEND, "
                Cn1.Cmd.Parameters.AddWithValue("@SUSPEND", If(Suspend_String, ""))
                Cn1.Cmd.CommandText &= "@CONFIG_NAME, "
                Cn1.Cmd.Parameters.AddWithValue("@CONFIG_NAME", PatientInfo.Config_List.Text)

                'CONFIG_NAME, CALLER
                Cn1.Cmd.CommandText &= "'', "
                'LAST_IMPORT_DATE
                Cn1.Cmd.CommandText &= "'" & Format(#12/31/2099#, "yyyy-MM-dd") & "',"
                Cn1.Cmd.CommandText &= "@PATIENT_DR_ID,"
                ' On insert the doctor id goes in as text with no CInt, so unlike the update path
                ' a blank id does not throw here.
                Cn1.Cmd.Parameters.AddWithValue("@PATIENT_DR_ID", PatientInfo.Patient_Dr_ID.Text.ToString)
                Cn1.Cmd.CommandText &= "@IMPORT_FREEZE) "
                ' IMPORT_FREEZE is stored as the ToString text of the checkbox state, "True" or
                ' "False".
                Cn1.Cmd.Parameters.AddWithValue("@IMPORT_FREEZE", PatientInfo.Import_Freeze.Checked.ToString)

                ' Num_changes is set to 1 so the insert below always executes.
                Num_changes = 1
            Else
                ' Each block below compares one form value with its stored value and appends
                ' "COLUMN = @PARAM," only when they differ. Every appended piece ends in a comma,
                ' and LAST_TSTMP is always added last without one, so the SET list is never empty
                ' and never ends in a stray comma. Example: if only the city changed, the text
                ' becomes "UPDATE PATIENT SET CITY = @CITY,LAST_TSTMP = '...' WHERE IDNO = 42".
                Cn1.Cmd.CommandText = "UPDATE PATIENT SET "
                Cn1.Cmd.Parameters.Clear()
                ' Most checks compare the trimmed form text with the stored value as read, so
                ' spaces added around a value on the form are not seen as a change. The written
                ' value is the untrimmed text, except for the first name, last name, doctor and
                ' doctor id.
                If Not PatientInfo.FirstNameTextBox.Text.Trim = Old_Patient_Info.FirstName Then
                    Cn1.Cmd.CommandText &= "FIRSTNAME = @FIRSTNAME,"
                    Cn1.Cmd.Parameters.AddWithValue("@FIRSTNAME", PatientInfo.FirstNameTextBox.Text.Trim)
                    Num_changes += 1
                End If
                If Not PatientInfo.LastNameTextBox.Text.Trim = Old_Patient_Info.LastName Then
                    Cn1.Cmd.CommandText &= "LASTNAME = @LASTNAME,"
                    Cn1.Cmd.Parameters.AddWithValue("@LASTNAME", PatientInfo.LastNameTextBox.Text.Trim)
                    Num_changes += 1
                End If
                If Not PatientInfo.BirthNameTextBox.Text.Trim = Old_Patient_Info.BIRTHNAME Then
                    Cn1.Cmd.CommandText &= "BIRTHNAME = @BIRTHNAME,"
                    Cn1.Cmd.Parameters.AddWithValue("@BIRTHNAME", PatientInfo.BirthNameTextBox.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.FileIdTextBox.Text.Trim = Old_Patient_Info.FileNo Then
                    Cn1.Cmd.CommandText &= "PID = @PID,"
                    Cn1.Cmd.Parameters.AddWithValue("@PID", PatientInfo.FileIdTextBox.Text)
                    Num_changes += 1
                End If
                ' The birth date is compared as yyyy-MM-dd text with the stored BIRTHDATE, and it
                ' is written as a literal rather than a parameter.
                If Not Format(PatientInfo.BirthDateDateTimePicker.Value, "yyyy-MM-dd") = Old_Patient_Info.BIRTHDATE Then
                    Cn1.Cmd.CommandText &= "BIRTHDATE = '" & Format(PatientInfo.BirthDateDateTimePicker.Value.Date, "yyyy-MM-dd").ToString & "',"
                    Num_changes += 1
                End If
                If Not PatientInfo.Adress1TxtBox.Text.Trim = Old_Patient_Info.ADRESS1 Then
                    Cn1.Cmd.CommandText &= "ADRESS1 = @ADRESS1,"
                    Cn1.Cmd.Parameters.AddWithValue("@ADRESS1", PatientInfo.Adress1TxtBox.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Adress2TextBox.Text.Trim = Old_Patient_Info.ADRESS2 Then
                    Cn1.Cmd.CommandText &= "ADRESS2 = @ADRESS2,"
                    Cn1.Cmd.Parameters.AddWithValue("@ADRESS2", PatientInfo.Adress2TextBox.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.City_TextBox.Text.Trim = Old_Patient_Info.CITY Then
                    Cn1.Cmd.CommandText &= "CITY = @CITY,"
                    Cn1.Cmd.Parameters.AddWithValue("@CITY", PatientInfo.City_TextBox.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.State_TextBox.Text.Trim = Old_Patient_Info.STATE Then
                    Cn1.Cmd.CommandText &= "STATE = @STATE,"
                    Cn1.Cmd.Parameters.AddWithValue("@STATE", PatientInfo.State_TextBox.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.ZipCode_TextBox.Text.Trim = Old_Patient_Info.ZIP Then
                    Cn1.Cmd.CommandText &= "ZIP = @ZIP,"
                    Cn1.Cmd.Parameters.AddWithValue("@ZIP", PatientInfo.ZipCode_TextBox.Text)
                    Num_changes += 1
                End If

                If Not PatientInfo.phone_TextBox.Text.Trim = Old_Patient_Info.PHONE Then
                    Cn1.Cmd.CommandText &= "PHONE = @PHONE,"
                    Cn1.Cmd.Parameters.AddWithValue("@PHONE", PatientInfo.phone_TextBox.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Location_Txt.Text.Trim = Old_Patient_Info.LOCATION Then
                    Cn1.Cmd.CommandText &= "LOCATION = @LOCATION,"
                    Cn1.Cmd.Parameters.AddWithValue("@LOCATION", PatientInfo.Location_Txt.Text)
                    Num_changes += 1
                End If
                ' FACILITY_ID is written from the form here, while Orig_Facility keeps the earlier
                ' facility for the EMAR_EVENT step after the commit.
                If Not PatientInfo.Fac_ID.Text.Trim = Old_Patient_Info.FACILITY_ID Then
                    Cn1.Cmd.CommandText &= "FACILITY_ID = @FACILITY_ID,"
                    Cn1.Cmd.Parameters.AddWithValue("@FACILITY_ID", PatientInfo.Fac_ID.Text)
                    Num_changes += 1
                End If

                ' The same two-character rule as on insert applies: both the comparison and the
                ' written value use the first two characters of the combo text.
                If Not PatientInfo.Language_Box.Text.Substring(0, 2) = Old_Patient_Info.LANGUAGE Then
                    Cn1.Cmd.CommandText &= "LANGUAGE = @LANGUAGE,"
                    Cn1.Cmd.Parameters.AddWithValue("@LANGUAGE", PatientInfo.Language_Box.Text.Substring(0, 2))
                    Num_changes += 1
                End If
                ' These four free-text fields trim both sides before comparing, so a stored value
                ' padded with spaces is not reported as changed.
                If Not PatientInfo.Patient_Comment.Text.Trim = Old_Patient_Info.COMMENT.Trim Then
                    Cn1.Cmd.CommandText &= "COMMENT = @COMMENT,"
                    Cn1.Cmd.Parameters.AddWithValue("@COMMENT", PatientInfo.Patient_Comment.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Diagnosis.Text.Trim = Old_Patient_Info.DIAGNOSIS.Trim Then
                    Cn1.Cmd.CommandText &= "DIAGNOSIS = @DIAGNOSIS,"
                    Cn1.Cmd.Parameters.AddWithValue("@DIAGNOSIS", PatientInfo.Diagnosis.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Allergies.Text.Trim = Old_Patient_Info.ALLERGIES.Trim Then
                    Cn1.Cmd.CommandText &= "ALLERGIES = @ALLERGIES,"
                    Cn1.Cmd.Parameters.AddWithValue("@ALLERGIES", PatientInfo.Allergies.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Other_Info.Text.Trim = Old_Patient_Info.OTHER_INFO.Trim Then
                    Cn1.Cmd.CommandText &= "OTHER_INFO = @OTHER_INFO,"
                    Cn1.Cmd.Parameters.AddWithValue("@OTHER_INFO", PatientInfo.Other_Info.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Sex_CB.Text.Substring(0, 1) = Old_Patient_Info.SEX Then
                    Cn1.Cmd.CommandText &= "SEX = @SEX,"
                    Cn1.Cmd.Parameters.AddWithValue("@SEX", PatientInfo.Sex_CB.Text.Substring(0, 1).ToUpper)
                    Num_changes += 1
                End If
                If Not PatientInfo.Patient_Doctor.Text.Trim = Old_Patient_Info.PATIENT_DOCTOR Then
                    Cn1.Cmd.CommandText &= "PATIENT_DOCTOR = @PATIENT_DOCTOR,"
                    Cn1.Cmd.Parameters.AddWithValue("@PATIENT_DOCTOR", PatientInfo.Patient_Doctor.Text.Trim)
                    Num_changes += 1
                End If
                ' The doctor id is compared as a number. CInt on the trimmed text throws for blank
                ' or non-numeric input, and that exception leaves the method through Finally
                ' before anything is committed.
                If CInt(PatientInfo.Patient_Dr_ID.Text.Trim) <> Old_Patient_Info.PATIENT_DR_ID Then
                    Cn1.Cmd.CommandText &= "PATIENT_DR_ID = @PATIENT_DR_ID,"
                    Cn1.Cmd.Parameters.AddWithValue("@PATIENT_DR_ID", PatientInfo.Patient_Dr_ID.Text.Trim)
                    Num_changes += 1
                End If

                If Not PatientInfo.Intake_Times.Text.Trim = Old_Patient_Info.INTAKE_TIMES Then
                    Cn1.Cmd.CommandText &= "INTAKE_TIMES = @INTAKE_TIMES,"
                    Cn1.Cmd.Parameters.AddWithValue("@INTAKE_TIMES", PatientInfo.Intake_Times.Text)
                    Num_changes += 1
                End If
                If Not PatientInfo.Custom_Set.Text.Trim = Old_Patient_Info.CUSTOM_SET Then
                    Cn1.Cmd.CommandText &= "CUSTOM_SET = @CUSTOM_SET,"
                    Cn1.Cmd.Parameters.AddWithValue("@CUSTOM_SET", PatientInfo.Custom_Set.Text)
                    Num_changes += 1
                End If
                ' With VB string equality, a Nothing Suspend_String matches an empty stored
                ' SUSPEND, so no change is counted. The If(Suspend_String, "") still guards the
                ' value that is written.
                If Not Suspend_String = Old_Patient_Info.SUSPEND Then
                    Cn1.Cmd.CommandText &= "SUSPEND = @SUSPEND,"
                    Cn1.Cmd.Parameters.AddWithValue("@SUSPEND", If(Suspend_String, ""))
                    Num_changes += 1
                End If
                If Not PatientInfo.Config_List.Text.Trim = Old_Patient_Info.Config_Name Then
                    Cn1.Cmd.CommandText &= "CONFIG_NAME = @CONFIG_NAME, "
                    Cn1.Cmd.Parameters.AddWithValue("@CONFIG_NAME", PatientInfo.Config_List.Text)
                    Num_changes += 1
                End If

                ' FAC_MI is written only on this update path. The insert column list above does
                ' not include it.
                If Not PatientInfo.FAC_MI.Text.Trim = Old_Patient_Info.FAC_MI Then
                    Cn1.Cmd.CommandText &= "FAC_MI = @FAC_MI, "
                    Cn1.Cmd.Parameters.AddWithValue("@FAC_MI", PatientInfo.FAC_MI.Text)
                    Num_changes += 1
                End If

                ' The checkbox Boolean is compared with the stored Import_Freeze and written as
                ' "True" or "False" text, as on insert.
                If Not PatientInfo.Import_Freeze.Checked = Old_Patient_Info.Import_Freeze Then
                    Cn1.Cmd.CommandText &= "IMPORT_FREEZE = @IMPORT_FREEZE, "
                    Cn1.Cmd.Parameters.AddWithValue("@IMPORT_FREEZE", PatientInfo.Import_Freeze.Checked.ToString)
                    Num_changes += 1
                End If

                ' LAST_TSTMP is set on every update, with hundredths of a second, and it closes
                ' the SET list.
                Cn1.Cmd.CommandText &= "LAST_TSTMP = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff") & "' "

                Cn1.Cmd.CommandText &= "WHERE IDNO = " & IDNO.ToString
            End If

            ' On insert Num_changes is 1, so the insert always runs. On update the statement runs
            ' only when a field changed or the med delete ran.
            If Num_changes > 0 Then
                Try
                    Cn1.Cmd.ExecuteNonQuery()
                Catch myEx As Exception
                    ' The jump skips the med loop, the commit and the explicit Close, so only
                    ' Finally runs after it.
                    MsgBox(myEx.Message.ToString, MsgBoxStyle.OkOnly)
                    GoTo Con_Close
                End Try
            End If
            ' The audit header is keyed by IDNO and labelled "LastName, FirstName" from the form.
            ' Insert_Log returns the new log record's id. A return of -1 skips every patient
            ' detail line and the NEW and EDIT med lines.
            Audit_Info = PatientInfo.LastNameTextBox.Text.Trim & ", " & PatientInfo.FirstNameTextBox.Text.Trim
            Audit_Record = Main_Module.Common.Insert_Log(IDNO, Audit_Info, usrProfile.pUserProfile.Logon_User_Id, Config.Common.Manual_Int_Log, "MANUAL INT")
            If Audit_Record <> -1 Then

                ' An IDNO of -1 (the reset record) means no stored patient was read. One NEW
                ' PATIENT line is written instead of field-by-field details.
                If Old_Patient_Info.IDNO = -1 Then
                    ' A new patient gets one line, with the label passed both as the new value and
                    ' as the subject.
                    Common.Insert_Log_Details(Audit_Record, "NEW PATIENT", "", Audit_Info, Audit_Info, Config.Common.Manual_Int_Log)
                ElseIf Num_changes > 0 Then
                    ' When a stored patient exists and something was written, a detail line is
                    ' logged for each of these fields with its stored and current form value,
                    ' whether or not that field changed. The new values are the form text as
                    ' entered, untrimmed.
                    Common.Insert_Log_Details(Audit_Record, "LASTNAME", Old_Patient_Info.LastName, PatientInfo.LastNameTextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "FIRSTNAME", Old_Patient_Info.FirstName, PatientInfo.FirstNameTextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "BIRTHNAME", Old_Patient_Info.BIRTHNAME, PatientInfo.BirthNameTextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "FILEID", Old_Patient_Info.FileNo, PatientInfo.FileIdTextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    ' The stored birth date is passed through REturn_Date with the fixed fallback
                    ' date before formatting, so both sides of this line are yyyy-MM-dd text.
                    Common.Insert_Log_Details(Audit_Record, "BIRTHDATE", Format(Cmn_NonSQL.REturn_Date(Old_Patient_Info.BIRTHDATE, #12/31/2099#), "yyyy-MM-dd"), Format(PatientInfo.BirthDateDateTimePicker.Value, "yyyy-MM-dd"), Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "ADRESS1", Old_Patient_Info.ADRESS1, PatientInfo.Adress1TxtBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "ADRESS2", Old_Patient_Info.ADRESS2, PatientInfo.Adress2TextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "CITY", Old_Patient_Info.CITY, PatientInfo.City_TextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "STATE", Old_Patient_Info.STATE, PatientInfo.State_TextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "ZIP", Old_Patient_Info.ZIP, PatientInfo.ZipCode_TextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "LANGUAGE", Old_Patient_Info.LANGUAGE, PatientInfo.Language_Box.Text.Substring(0, 2), Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "PHONE", Old_Patient_Info.PHONE, PatientInfo.phone_TextBox.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "LOCATION", Old_Patient_Info.LOCATION, PatientInfo.Location_Txt.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "FACILITY", Old_Patient_Info.FACILITY_ID, PatientInfo.Fac_ID.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "COMMENTS", Old_Patient_Info.COMMENT, PatientInfo.Patient_Comment.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "DIAGNOSIS", Old_Patient_Info.DIAGNOSIS, PatientInfo.Diagnosis.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "ALLERGIES", Old_Patient_Info.ALLERGIES, PatientInfo.Allergies.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "OTHER", Old_Patient_Info.OTHER_INFO, PatientInfo.Other_Info.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "GENDER", Old_Patient_Info.SEX, PatientInfo.Sex_CB.Text.Substring(0, 1).ToUpper, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "PATIENT DR", Old_Patient_Info.PATIENT_DOCTOR, PatientInfo.Patient_Doctor.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "INTAKE TIMES", Old_Patient_Info.INTAKE_TIMES, PatientInfo.Intake_Times.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    Common.Insert_Log_Details(Audit_Record, "CUSTOM SET", Old_Patient_Info.CUSTOM_SET, PatientInfo.Custom_Set.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    ' The import-freeze line passes the two Boolean values themselves rather than
                    ' text.
                    Common.Insert_Log_Details(Audit_Record, "IMPORT FREEZE", Old_Patient_Info.Import_Freeze, PatientInfo.Import_Freeze.Checked, Audit_Info, Config.Common.Manual_Int_Log)
                    ' SUSPEND and CONFIG lines are written only when the stored value is not
                    ' blank, so a value set for the first time is not logged here.
                    If Old_Patient_Info.SUSPEND.Trim.Length > 0 Then Common.Insert_Log_Details(Audit_Record, "SUSPENDED", Old_Patient_Info.SUSPEND, Suspend_String, Audit_Info, Config.Common.Manual_Int_Log)
                    If Old_Patient_Info.Config_Name.Trim.Length > 0 Then
                        Common.Insert_Log_Details(Audit_Record, "CONFIG", Old_Patient_Info.Config_Name, PatientInfo.Config_List.Text, Audit_Info, Config.Common.Manual_Int_Log)
                    End If
                End If
            End If

            ' This is the second pass over the grid. NEW and EDIT rows are inserted again, because
            ' the delete removed their stored versions. DELETE and DISC rows only get a log line,
            ' because that delete already removed them. Rows with a blank status are neither
            ' written nor logged, but they still pass through the eMAR check at the end of the
            ' loop body, where no branch matches them.
            For n = 1 To PatientInfo.Med_GridView.Rows.Count
                ' The status is trimmed and uppercased, so " edit " counts as EDIT. The DELETE and
                ' DISC tests use StartsWith because the eMAR section reads a date that follows
                ' those prefixes.
                Med_Status = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Status).Value.ToString.Trim.ToUpper
                If Med_Status = "NEW" Or Med_Status = "EDIT" Then
                    ' The VALUES list must follow this column order exactly. Dates are placed
                    ' inline as quoted literals and every other value goes through a parameter, so
                    ' a new column has to be added at the same position in both lists.
                    Cn1.Cmd.CommandText = "INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, DRUG_FORM,"
                    Cn1.Cmd.Parameters.Clear()
                    Cn1.Cmd.CommandText &= "SIDE_EFFECTS, PRN_QTY,ON_HOLD,HOLD_DATE, BRAND_NAME, START_DATE, END_DATE, IMPRINT, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED,"
                    Cn1.Cmd.CommandText &= "GENERIC_NAME, MAIN_INDICATION, RX_NOTE,SPC_PROCESS, PROFILE_ONLY, MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, HS_HOA, ORIG_RX_DATE, KEEP, PRESC_ID, "
                    Cn1.Cmd.CommandText &= "CAUTION, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3 ) VALUES ("

                    Cn1.Cmd.CommandText &= IDNO.ToString & ","
                    Cn1.Cmd.CommandText &= "@PILL_NO,"
                    ' Each med value is the cell's Value.ToString, so every cell used by this
                    ' insert must hold a value. A cell whose Value is Nothing throws here, inside
                    ' the open transaction.
                    Cn1.Cmd.Parameters.AddWithValue("@PILL_NO", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value.ToString)
                    Cn1.Cmd.CommandText &= "@RXNO,"
                    Cn1.Cmd.Parameters.AddWithValue("@RXNO", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString)
                    Cn1.Cmd.CommandText &= "@NDC,"
                    Cn1.Cmd.Parameters.AddWithValue("@NDC", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNDC).Value.ToString)
                    Cn1.Cmd.CommandText &= "@NAME,"
                    Cn1.Cmd.Parameters.AddWithValue("@NAME", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString)
                    Cn1.Cmd.CommandText &= "@DESCRIPTION,"
                    Cn1.Cmd.Parameters.AddWithValue("@DESCRIPTION", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxDesc).Value.ToString)
                    Cn1.Cmd.CommandText &= "@MANUFACTURER,"
                    Cn1.Cmd.Parameters.AddWithValue("@MANUFACTURER", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxMfg).Value.ToString)
                    Cn1.Cmd.CommandText &= "@PRESCRIBER,"
                    Cn1.Cmd.Parameters.AddWithValue("@PRESCRIBER", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxPresc).Value.ToString)
                    Cn1.Cmd.CommandText &= "@REPEATABILITY,"
                    Cn1.Cmd.Parameters.AddWithValue("@REPEATABILITY", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxRefills).Value.ToString)
                    Cn1.Cmd.CommandText &= "@INSTRUCTIONS,"
                    Cn1.Cmd.Parameters.AddWithValue("@INSTRUCTIONS", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxInstr).Value.ToString)
                    Cn1.Cmd.CommandText &= "@INTAKE_TIME,"
                    Cn1.Cmd.Parameters.AddWithValue("@INTAKE_TIME", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Intake_Times).Value.ToString)
                    Cn1.Cmd.CommandText &= "@DRUG_FORM,"
                    Cn1.Cmd.Parameters.AddWithValue("@DRUG_FORM", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxForm).Value.ToString)

                    Cn1.Cmd.CommandText &= "@SIDE_EFFECTS,"
                    Cn1.Cmd.Parameters.AddWithValue("@SIDE_EFFECTS", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Side_Effects).Value.ToString)
                    ' A blank PRN quantity is written as the literal 28. Otherwise the cell text
                    ' is passed as a parameter. Med_Info.PRN_QTY below still receives the blank
                    ' text.
                    If PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PRN_Qty).Value.ToString.Trim.Length > 0 Then
                        Cn1.Cmd.CommandText &= "@PRN_QTY,"
                        Cn1.Cmd.Parameters.AddWithValue("@PRN_QTY", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PRN_Qty).Value.ToString)
                    Else
                        Cn1.Cmd.CommandText &= "28,"
                    End If
                    Cn1.Cmd.CommandText &= "@ON_HOLD,"
                    Cn1.Cmd.Parameters.AddWithValue("@ON_HOLD", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString)
                    ' HOLD_DATE, START_DATE, END_DATE and ORIG_RX_DATE are each converted by
                    ' REturn_Date from the cell value and placed inline as yyyy-MM-dd literals.
                    Cn1.Cmd.CommandText &= "'" & Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value), "yyyy-MM-dd") & "',"
                    Cn1.Cmd.CommandText &= "@BRAND_NAME,"
                    Cn1.Cmd.Parameters.AddWithValue("@BRAND_NAME", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxBrand).Value.ToString)
                    Cn1.Cmd.CommandText &= "'" & Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Start_Date).Value), "yyyy-MM-dd") & "',"
                    Cn1.Cmd.CommandText &= "'" & Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_End_Date).Value), "yyyy-MM-dd") & "',"
                    Cn1.Cmd.CommandText &= "@IMPRINT,"
                    Cn1.Cmd.Parameters.AddWithValue("@IMPRINT", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Imprint).Value.ToString)

                    Cn1.Cmd.CommandText &= "@AM_RECEIVED,"
                    Cn1.Cmd.Parameters.AddWithValue("@AM_RECEIVED", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_AM_Rcv).Value.ToString)
                    Cn1.Cmd.CommandText &= "@PM_RECEIVED,"
                    Cn1.Cmd.Parameters.AddWithValue("@PM_RECEIVED", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PM_Rcv).Value.ToString)
                    Cn1.Cmd.CommandText &= "@SP_RECEIVED,"
                    Cn1.Cmd.Parameters.AddWithValue("@SP_RECEIVED", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SP_RCV).Value.ToString)
                    Cn1.Cmd.CommandText &= "@HS_RECEIVED,"
                    Cn1.Cmd.Parameters.AddWithValue("@HS_RECEIVED", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_HS_RCV).Value.ToString)

                    Cn1.Cmd.CommandText &= "@GENERIC_NAME,"
                    Cn1.Cmd.Parameters.AddWithValue("@GENERIC_NAME", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Generic).Value.ToString)
                    Cn1.Cmd.CommandText &= "@MAIN_INDICATION,"
                    Cn1.Cmd.Parameters.AddWithValue("@MAIN_INDICATION", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Main_Ind).Value.ToString)
                    Cn1.Cmd.CommandText &= "@RX_NOTE,"
                    Cn1.Cmd.Parameters.AddWithValue("@RX_NOTE", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Note).Value.ToString)
                    Cn1.Cmd.CommandText &= "@SPC_PROCESS,"
                    Cn1.Cmd.Parameters.AddWithValue("@SPC_PROCESS", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SPC_Process).Value.ToString)
                    Cn1.Cmd.CommandText &= "@PROFILE_ONLY,"
                    Cn1.Cmd.Parameters.AddWithValue("@PROFILE_ONLY", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Profile).Value.ToString)
                    Cn1.Cmd.CommandText &= "@MANUAL_INPUT,"
                    Cn1.Cmd.Parameters.AddWithValue("@MANUAL_INPUT", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Manual_Input).Value.ToString)

                    Cn1.Cmd.CommandText &= "@AM_HOA,"
                    Cn1.Cmd.Parameters.AddWithValue("@AM_HOA", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_AM_HOA).Value.ToString)
                    Cn1.Cmd.CommandText &= "@PM_HOA,"
                    Cn1.Cmd.Parameters.AddWithValue("@PM_HOA", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PM_HOA).Value.ToString)
                    Cn1.Cmd.CommandText &= "@SP_HOA,"
                    Cn1.Cmd.Parameters.AddWithValue("@SP_HOA", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SP_HOA).Value.ToString)
                    Cn1.Cmd.CommandText &= "@HS_HOA,"
                    Cn1.Cmd.Parameters.AddWithValue("@HS_HOA", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_HS_HOA).Value.ToString)
                    Cn1.Cmd.CommandText &= "'" & Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Orig_Rx_Date).Value), "yyyy-MM-dd") & "',"
                    Cn1.Cmd.CommandText &= "@KEEP,"
                    Cn1.Cmd.Parameters.AddWithValue("@KEEP", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Keep).Value.ToString)
                    Cn1.Cmd.CommandText &= "@PRESC_ID,"
                    Cn1.Cmd.Parameters.AddWithValue("@PRESC_ID", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Presc_ID).Value.ToString)
                    Cn1.Cmd.CommandText &= "@CAUTION,"
                    Cn1.Cmd.Parameters.AddWithValue("@CAUTION", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxCaution).Value.ToString)
                    Cn1.Cmd.CommandText &= "@LNG_INSTR,"
                    Cn1.Cmd.Parameters.AddWithValue("@LNG_INSTR", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Lng_Instr).Value.ToString)


                    Cn1.Cmd.CommandText &= "@CUSTOM1,"
                    Cn1.Cmd.Parameters.AddWithValue("@CUSTOM1", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Custom1).Value.ToString)
                    Cn1.Cmd.CommandText &= "@CUSTOM2,"
                    Cn1.Cmd.Parameters.AddWithValue("@CUSTOM2", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Custom2).Value.ToString)
                    Cn1.Cmd.CommandText &= "@CUSTOM3)"
                    Cn1.Cmd.Parameters.AddWithValue("@CUSTOM3", PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Custom3).Value.ToString)

                    ' Med_Info mirrors the row for the eMAR HOLD events below. Pill number,
                    ' refills and prescriber id go through CInt, so a blank or non-numeric cell in
                    ' those columns throws before the insert executes. That exception is not
                    ' caught here and leaves through Finally with nothing committed.
                    Med_Info.IDNO = IDNO
                    Med_Info.Med_No = CInt(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value.ToString)
                    Med_Info.RXNO = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString
                    Med_Info.NDC = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNDC).Value.ToString
                    Med_Info.NAME = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString
                    Med_Info.DESCRIPTION = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxDesc).Value.ToString
                    Med_Info.MANUFACTURER = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxMfg).Value.ToString
                    Med_Info.PRESCRIBER = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxPresc).Value.ToString
                    Med_Info.REFILLS = CInt(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxRefills).Value.ToString)
                    Med_Info.INSTRUCTIONS = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxInstr).Value.ToString
                    Med_Info.INTAKE_Code = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Intake_Times).Value.ToString
                    Med_Info.DRUG_FORM = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxForm).Value.ToString
                    Med_Info.Side_Effects = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Side_Effects).Value.ToString
                    Med_Info.PRN_QTY = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PRN_Qty).Value.ToString
                    Med_Info.ON_HOLD = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString
                    Med_Info.HOLD_DATE = Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value)
                    Med_Info.BRAND_NAME = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxBrand).Value.ToString
                    Med_Info.START_DATE = Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Start_Date).Value)
                    Med_Info.END_DATE = Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_End_Date).Value)
                    Med_Info.IMPRINT = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Imprint).Value.ToString
                    Med_Info.AM_RECEIVED = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_AM_Rcv).Value.ToString
                    Med_Info.PM_RECEIVED = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PM_Rcv).Value.ToString
                    Med_Info.SP_RECEIVED = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SP_RCV).Value.ToString
                    Med_Info.HS_RECEIVED = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_HS_RCV).Value.ToString
                    Med_Info.GENERIC = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Generic).Value.ToString

                    Med_Info.MAIN_INDICATION = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Main_Ind).Value.ToString
                    Med_Info.RX_NOTE = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Note).Value.ToString
                    Med_Info.SPC_PROCESS = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SPC_Process).Value.ToString
                    Med_Info.PROFILE_ONLY = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Profile).Value.ToString
                    Med_Info.Manual_Input = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Manual_Input).Value.ToString

                    Med_Info.AM_HOA = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_AM_HOA).Value.ToString
                    Med_Info.PM_HOA = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PM_HOA).Value.ToString
                    Med_Info.SP_HOA = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SP_HOA).Value.ToString
                    Med_Info.HS_HOA = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_HS_HOA).Value.ToString
                    Med_Info.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Orig_Rx_Date).Value)
                    Med_Info.Presc_ID = CInt(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Presc_ID).Value.ToString)
                    Med_Info.Cautionary_Statement = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxCaution).Value.ToString
                    Med_Info.Lng_Instr = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Lng_Instr).Value.ToString

                    Med_Info.Custom1 = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Custom1).Value.ToString
                    Med_Info.Custom2 = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Custom2).Value.ToString
                    Med_Info.Custom3 = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Custom3).Value.ToString
                    Try
                        ' A failed med insert shows the message and stops the loop before the
                        ' commit, so the meds already inserted in this call are not committed
                        ' either.
                        Cn1.Cmd.ExecuteNonQuery()
                    Catch myEx As Exception
                        MsgBox(myEx.Message, MsgBoxStyle.Critical)
                        GoTo Con_Close
                    End Try
                    If Audit_Record <> -1 Then
                        ' MyRxNo now holds a label for log lines, such as "Rx:123  Med:NAME", with
                        ' two spaces before "Med:". Its earlier pill list is no longer needed once
                        ' the delete has run.
                        MyRxNo = "Rx:" & PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString & "  Med:" & PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString
                        ' -1 marks the stored med as not found. The search below keeps the last
                        ' old med whose Med_No equals the row's pill number, and no detail lines
                        ' are written when none matches.
                        Data_Set_4 = -1

                        ' A NEW row gets one line, with the label passed both as the new value and
                        ' as the subject. An EDIT row gets the field-level lines below.
                        If Med_Status = "NEW" Then
                            Common.Insert_Log_Details(Audit_Record, "NEW MED", "", MyRxNo, MyRxNo, Config.Common.Manual_Int_Log)
                        ElseIf Med_Status = "EDIT" Then
                            'Locate to old med data:
                            For n2 As Integer = 0 To Old_Meds_Info.Count - 1
                                If Old_Meds_Info(n2).Med_No = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value Then
                                    Data_Set_4 = n2
                                End If
                            Next
                            If Data_Set_4 >= 0 Then
                                ' Each field of the edited med is logged with its stored and new
                                ' values, whether or not it changed. Date fields go through
                                ' REturn_Date with the fixed fallback, so both sides are
                                ' yyyy-MM-dd text.
                                Common.Insert_Log_Details(Audit_Record, "RX NO", Old_Meds_Info(Data_Set_4).RXNO, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "ORIG RX DATE", Format(Old_Meds_Info(Data_Set_4).Orig_Rx_Date, "yyyy-MM-dd"), Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Orig_Rx_Date).Value.ToString, #12/31/2099#), "yyyy-MM-dd"), MyRxNo, Config.Common.Manual_Int_Log)

                                Common.Insert_Log_Details(Audit_Record, "RX NDC", Old_Meds_Info(Data_Set_4).NDC, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNDC).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX NAME", Old_Meds_Info(Data_Set_4).NAME, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX DESC", Old_Meds_Info(Data_Set_4).DESCRIPTION, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxDesc).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX MFG", Old_Meds_Info(Data_Set_4).MANUFACTURER, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxMfg).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX PRESC", Old_Meds_Info(Data_Set_4).PRESCRIBER, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxPresc).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX REFILLS", Old_Meds_Info(Data_Set_4).REFILLS, CInt(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxRefills).Value.ToString), MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX INSTR", Old_Meds_Info(Data_Set_4).INSTRUCTIONS, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxInstr).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX INTAKE CODE", Old_Meds_Info(Data_Set_4).INTAKE_Code, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Intake_Times).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX FORM", Old_Meds_Info(Data_Set_4).DRUG_FORM, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxForm).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)

                                Common.Insert_Log_Details(Audit_Record, "RX SIDE EFF", Old_Meds_Info(Data_Set_4).Side_Effects, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Side_Effects).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX PRN QTY", Old_Meds_Info(Data_Set_4).PRN_QTY, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PRN_Qty).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX HOLD", Old_Meds_Info(Data_Set_4).ON_HOLD, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "PROFILE ONLY", Old_Meds_Info(Data_Set_4).PROFILE_ONLY, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Profile).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "MANUAL INPUT", Old_Meds_Info(Data_Set_4).Manual_Input, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Manual_Input).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)

                                ' The hold date is logged only when the row is now on hold. The
                                ' stored date and time are compared with the cell text as entered.
                                If PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE" Then
                                    Common.Insert_Log_Details(Audit_Record, "RX HOLD DATE", Format(Old_Meds_Info(Data_Set_4).HOLD_DATE, "yyyy-MM-dd HH:mm:ss"), PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                End If

                                Common.Insert_Log_Details(Audit_Record, "RX BRAND", Old_Meds_Info(Data_Set_4).BRAND_NAME, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxBrand).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX START DATE", Format(Old_Meds_Info(Data_Set_4).START_DATE, "yyyy-MM-dd"), Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Start_Date).Value.ToString, #12/31/2099#), "yyyy-MM-dd"), MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX END DATE", Format(Old_Meds_Info(Data_Set_4).END_DATE, "yyyy-MM-dd"), Format(Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_End_Date).Value.ToString, #12/31/2099#), "yyyy-MM-dd"), MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX IMPRINT", Old_Meds_Info(Data_Set_4).IMPRINT, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Imprint).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                ' Each of the four RECEIVED values is logged only when its stored
                                ' value is not blank.
                                If Old_Meds_Info(Data_Set_4).AM_RECEIVED.Trim.Length > 0 Then
                                    Common.Insert_Log_Details(Audit_Record, "RX AM_RCV", Old_Meds_Info(Data_Set_4).AM_RECEIVED, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_AM_Rcv).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                End If
                                If Old_Meds_Info(Data_Set_4).PM_RECEIVED.Trim.Length > 0 Then
                                    Common.Insert_Log_Details(Audit_Record, "RX PM_RCV", Old_Meds_Info(Data_Set_4).PM_RECEIVED, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PM_Rcv).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                End If
                                If Old_Meds_Info(Data_Set_4).SP_RECEIVED.Trim.Length > 0 Then
                                    Common.Insert_Log_Details(Audit_Record, "RX SP_RCV", Old_Meds_Info(Data_Set_4).SP_RECEIVED, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SP_RCV).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                End If
                                If Old_Meds_Info(Data_Set_4).HS_RECEIVED.Trim.Length > 0 Then
                                    Common.Insert_Log_Details(Audit_Record, "RX HS_RCV", Old_Meds_Info(Data_Set_4).HS_RECEIVED, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_HS_RCV).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                End If

                                Common.Insert_Log_Details(Audit_Record, "RX GENERIC", Old_Meds_Info(Data_Set_4).GENERIC, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Generic).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX MAIN IND", Old_Meds_Info(Data_Set_4).MAIN_INDICATION, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Main_Ind).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX NOTE", Old_Meds_Info(Data_Set_4).RX_NOTE, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Note).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX SPC", Old_Meds_Info(Data_Set_4).SPC_PROCESS, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SPC_Process).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "AM_HOA", Old_Meds_Info(Data_Set_4).AM_HOA, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_AM_HOA).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "PM_HOA", Old_Meds_Info(Data_Set_4).PM_HOA, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_PM_HOA).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "SP_HOA", Old_Meds_Info(Data_Set_4).SP_HOA, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_SP_HOA).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "HS_HOA", Old_Meds_Info(Data_Set_4).HS_HOA, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_HS_HOA).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "RX CAUTION", Old_Meds_Info(Data_Set_4).Cautionary_Statement, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxCaution).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)
                                Common.Insert_Log_Details(Audit_Record, "LNG INSTR", Old_Meds_Info(Data_Set_4).Lng_Instr, PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Lng_Instr).Value.ToString, MyRxNo, Config.Common.Manual_Int_Log)


                            End If
                        End If
                    End If

                ElseIf Med_Status.StartsWith("DELETE") Then
                    ' These rows have no insert. Their stored rows were removed by the delete at
                    ' the start, so the only action here is a log line.
                    MyRxNo = "Rx:" & PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString & "  Med:" & PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString
                    Common.Insert_Log_Details(Audit_Record, "DELETE MED", "", MyRxNo, MyRxNo, Config.Common.Manual_Int_Log)
                ElseIf Med_Status.StartsWith("DISC") Then
                    MyRxNo = "Rx:" & PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString & "  Med:" & PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString
                    Common.Insert_Log_Details(Audit_Record, "DISC MED", "", MyRxNo, MyRxNo, Config.Common.Manual_Int_Log)
                End If
                ' eMAR med events are raised for a row only when Is_eMAR_Patient accepts the
                ' form's facility. This_GUID becomes the GUID of the configured facility whose id
                ' matches the form's, compared trimmed and case-insensitively. When no facility
                ' matches, it keeps its initial value and is passed on unchanged.
                If Cmn_NonSQL.Is_eMAR_Patient(PatientInfo.Fac_ID.Text, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) Then
                    Dim This_GUID As String = ""
                    Dim Med_Data As Common.Non_SQL.Med_Info_Struc
                    For n3 As Integer = 0 To Config.Common.Facilities.Count - 1
                        If PatientInfo.Fac_ID.Text.Trim.ToUpper = Config.Common.Facilities(n3).Facility_ID.Trim.ToUpper Then
                            This_GUID = Config.Common.Facilities(n3).Facility_GUID
                        End If
                    Next

                    ' For DELETE and DISC rows the stored med is found by pill number. Med_Data is
                    ' reset and its Med_No set to -1 so that a missing match is detected and no
                    ' event is raised. The event carries the stored med with only END_DATE
                    ' changed.
                    If Med_Status.StartsWith("DELETE") Or Med_Status.StartsWith("DISC") Then
                        Med_Data = Nothing
                        Med_Data.Med_No = -1

                        For n2 As Integer = 0 To Old_Meds_Info.Count - 1
                            If Old_Meds_Info(n2).Med_No = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value Then
                                Med_Data = Old_Meds_Info(n2)
                            End If
                        Next
                        If Med_Data.Med_No >= 0 Then
                            ' The end date is read from the status text. "DELETE_" is 7
                            ' characters, so Substring(7, 10) takes the ten characters after it.
                            ' "DISC" is 4 characters, so Substring(4, 10) does the same for DISC
                            ' statuses. The status must have at least ten characters after its
                            ' prefix, or Substring throws. A DELETE status without the underscore
                            ' takes the Else branch and ends today.
                            If Med_Status.StartsWith("DELETE_") Then
                                Med_Data.END_DATE = Cmn_NonSQL.REturn_Date(Med_Status.Substring(7, 10), #12/31/2099#)
                                Common.Insert_Med_Event("DELETE", Now, Now, Now, This_GUID, Med_Data)
                            ElseIf Med_Status.StartsWith("DISC") Then
                                Med_Data.END_DATE = Cmn_NonSQL.REturn_Date(Med_Status.Substring(4, 10), #12/31/2099#)
                                Common.Insert_Med_Event("DISC", Now, Now, Now, This_GUID, Med_Data)
                            Else
                                Med_Data.END_DATE = Today
                                Common.Insert_Med_Event("DELETE", Now, Now, Now, This_GUID, Med_Data)
                            End If
                        End If
                    ElseIf Med_Status = "EDIT" Then
                        For n2 As Integer = 0 To Old_Meds_Info.Count - 1
                            If Old_Meds_Info(n2).Med_No = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value Then
                                If Not Old_Meds_Info(n2).ON_HOLD = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString And
                                    PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE" Then
                                    ' CDate on the hold date cell throws if the text is not a
                                    ' valid date.
                                    Common.Insert_Med_Event("HOLD", Now, Now, CDate(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value.ToString), This_GUID, Med_Info)
                                End If
                                ' Switching the hold off closes it at the current time. Keeping
                                ' the hold but changing its date moves it to the new date. The
                                ' dates are compared by day only.
                                If Not Old_Meds_Info(n2).ON_HOLD.ToUpper = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString.ToUpper And
                                    PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString.ToUpper = "FALSE" Then
                                    Common.Update_HOLD_Med_Event(Now, IDNO, CInt(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value.ToString))
                                ElseIf Old_Meds_Info(n2).ON_HOLD.ToUpper = PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString.ToUpper And
                                    Old_Meds_Info(n2).ON_HOLD.ToUpper = "TRUE" And
                                    Not Old_Meds_Info(n2).HOLD_DATE.Date = Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value.ToString, #12/31/2099#).Date Then
                                    Common.Update_HOLD_Med_Event(CDate(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value.ToString), IDNO, CInt(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Pill_No).Value.ToString))
                                End If
                                ' Rx number, intake code and name are compared trimmed and without
                                ' regard to case, while NDC is compared exactly as stored.
                                If Old_Meds_Info(n2).RXNO.Trim.ToUpper <> PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNo).Value.ToString.Trim.ToUpper Or
                                        Old_Meds_Info(n2).INTAKE_Code.Trim.ToUpper <> PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Intake_Times).Value.ToString.Trim.ToUpper Or
                                            Old_Meds_Info(n2).NAME.Trim.ToUpper <> PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxName).Value.ToString.Trim.ToUpper Or
                                                Old_Meds_Info(n2).NDC <> PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxNDC).Value Then
                                    Common.Insert_Med_Event("MODIF", Now, Now, Now, This_GUID, Old_Meds_Info(n2))
                                End If
                            End If
                        Next
                    ElseIf Med_Status = "NEW" Then
                        ' A new med that is already on hold gets its HOLD event right away, built
                        ' from Med_Info.
                        If PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE" Then
                            Common.Insert_Med_Event("HOLD", Now, Now, CDate(PatientInfo.Med_GridView.Rows(n - 1).Cells(Loc_Hold_Date).Value.ToString), This_GUID, Med_Info)
                        End If
                    End If
                End If
            Next n
            ' The commit covers the med delete, the patient write and every med insert together.
            ' The EMAR_EVENT insert below runs after it, so a failure there cannot undo the save.
            Cn1.Trx.Commit()
            Dim eMAR_Checker As Boolean = False
            ' eMAR_Checker is true when the form's facility is configured with Facility_eMAR_Cie
            ' "D". eMAR_OrIg_Checker applies the same test to Orig_Facility. Both match facility
            ' ids trimmed and case-insensitively.
            For n = 0 To Config.Common.Facilities.Count - 1
                If Config.Common.Facilities(n).Facility_eMAR_Cie = "D" And Config.Common.Facilities(n).Facility_ID.ToUpper.Trim = PatientInfo.Fac_ID.Text.Trim.ToUpper Then
                    eMAR_Checker = True
                End If
            Next
            Dim eMAR_OrIg_Checker As Boolean = False
            For n = 0 To Config.Common.Facilities.Count - 1
                If Config.Common.Facilities(n).Facility_eMAR_Cie = "D" And Config.Common.Facilities(n).Facility_ID.ToUpper.Trim = Orig_Facility.Trim.ToUpper Then
                    eMAR_OrIg_Checker = True
                End If
            Next

            ' A "DP" row is added to EMAR_EVENT only outside LTC mode and only when at least one
            ' of the two facilities has the "D" flag. Each of the three cases below requires a
            ' non-empty Orig_Facility that differs from the form's facility, and tags the row with
            ' Orig_Facility.
            If (eMAR_Checker Or eMAR_OrIg_Checker) And Not Common.Run_In_LTC_Mode Then
                Cn1.Cmd.CommandText = " INSERT INTO EMAR_EVENT ( IDNO, EVENT, EVENT_TSTMP, FACILITY_ID) VALUES ("
                Cn1.Cmd.Parameters.Clear()
                Cn1.Cmd.CommandText &= IDNO.ToString & ",'DP','"
                Cn1.Cmd.CommandText &= Format(Now, "yyyy-MM-dd HH:mm:ss.ff") & "',"
                Dim Clear_FAcility As Boolean = False

                ' The three cases are: the facility was cleared and the original is flagged; the
                ' facility changed and both are flagged; the facility changed and only the
                ' original is flagged. Together, the last two cover any change away from a flagged
                ' original. Example: moving from an unflagged facility to a flagged one sets only
                ' eMAR_Checker, matches no case and writes nothing.
                If PatientInfo.Fac_ID.Text.Trim.Length = 0 And Not Orig_Facility = "" And eMAR_OrIg_Checker Then
                    Cn1.Cmd.CommandText &= "@FACILITY_ID)"
                    Cn1.Cmd.Parameters.AddWithValue("@FACILITY_ID", Orig_Facility)
                    ' Each branch executes the insert itself. When no branch matches, the partly
                    ' built command text is never run.
                    Cn1.Cmd.ExecuteNonQuery()
                    Clear_FAcility = True
                ElseIf PatientInfo.Fac_ID.Text.Trim.Length > 0 And Not Orig_Facility = "" And Not PatientInfo.Fac_ID.Text.Trim.ToUpper = Orig_Facility.Trim.ToUpper And eMAR_Checker And eMAR_OrIg_Checker Then
                    Cn1.Cmd.CommandText &= "@FACILITY_ID)"
                    Cn1.Cmd.Parameters.AddWithValue("@FACILITY_ID", Orig_Facility)
                    Cn1.Cmd.ExecuteNonQuery()
                    Clear_FAcility = True
                ElseIf PatientInfo.Fac_ID.Text.Trim.Length > 0 And Not Orig_Facility = "" And Not PatientInfo.Fac_ID.Text.Trim.ToUpper = Orig_Facility.Trim.ToUpper And Not eMAR_Checker And eMAR_OrIg_Checker Then
                    Cn1.Cmd.CommandText &= "@FACILITY_ID)"
                    Cn1.Cmd.Parameters.AddWithValue("@FACILITY_ID", Orig_Facility)
                    Cn1.Cmd.ExecuteNonQuery()
                    Clear_FAcility = True
                End If

                If Clear_FAcility Then
                    Dim This_Facility_GUID As String = ""
                    Dim MyMed As Common.Non_SQL.Med_Info_Struc
                    For n = 0 To Config.Common.Facilities.Count - 1
                        ' The GUID comes from Orig_Facility, not from the form's facility, so the
                        ' delete events are raised under the original facility.
                        If Orig_Facility.Trim.ToUpper = Config.Common.Facilities(n).Facility_ID.Trim.ToUpper Then
                            This_Facility_GUID = Config.Common.Facilities(n).Facility_GUID
                        End If
                    Next
                    ' Every stored med with a non-negative Med_No from Old_Meds_Info, read before
                    ' this save, gets a DELETE med event that ends today.
                    For n = 0 To Old_Meds_Info.Count - 1
                        MyMed = Old_Meds_Info(n)
                        If MyMed.Med_No >= 0 Then
                            MyMed.END_DATE = Today
                            Common.Insert_Med_Event("DELETE", Now, Now, Now, This_Facility_GUID, MyMed)
                        End If
                    Next n
                End If
            End If
            ' The connection is closed here only on the success path. The jumps to Con_Close skip
            ' this line.
            Cn1.Conn.Close()
        End If
' Con_Close is reached on success, on each handled failure and when the connection could not be
' opened. Cn1 is disposed in Finally on every path, including an unhandled exception.
Con_Close:
        Finally
            Cn1.Dispose()
        End Try
    End Sub

End Module
