' Two MySQL maintenance routines for SQL_Cls. Delete_Orphan_Patients reads, then deletes, every
' patient, photo and med row whose IDNO is outside a kept list, and writes a log entry for each
' removed patient and med. DO_Import_Update builds one UPDATE for a single patient, setting only
' the columns whose new value differs from the old one. Each routine opens its own connection to
' Manual_Interface_DataBase through OpenConnection2 and disposes its SQL_Connectors at the end.
' Results come back in an Import_Return_Struc, with failures passed to Send_Error and surfaced
' through Success and Warning_Msg.
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

#Region "Orphans"

    ''' <summary>
    ''' The orphan rows are read before anything is deleted, because the log entries written later
    ''' need patient names and Rx details that no longer exist afterwards. Apply_Log and USerid are
    ''' only passed through to Insert_Log and Insert_Log_Details.
    ''' </summary>
    Function Delete_Orphan_Patients(ByVal idnos As List(Of Integer), ByVal Apply_Log As Boolean, ByVal USerid As String) As Non_SQL.Import_Return_Struc
        Dim Start_Time As Date = Now()
        Dim SQLObjects As New SQL_Connectors(1)
        Dim Ret_Struc As New Non_SQL.Import_Return_Struc
        Dim Pat_List_Struc As New List(Of Deleted_Patient_List_Struc)
        Dim Med_List_Struc As New List(Of Deleted_Med_List_Struc)
        Dim Pat_STruc As Deleted_Patient_List_Struc
        Dim Med_Struc As Deleted_Med_List_Struc
        Dim Pat_Name As String
        Dim RxNo As String
        Dim Log_ID As Integer = -1

        Ret_Struc.Warning_Msg = ""
        Ret_Struc.Success = True
        Ret_Struc.Patients_Affected = 0
        Ret_Struc.Meds_Affected = 0
        Ret_Struc.IDNOS = New List(Of Integer)

        If OpenConnection2(SQLObjects.Conn, Manual_Interface_DataBase, True, False) Then
            SQLObjects.Cmd = SQLObjects.Conn.CreateCommand
            ' One shared WHERE clause is built for both reads and all three deletes, so every
            ' table is trimmed by the same rule.
            Dim ID_String As String = " WHERE IDNO NOT IN ("
            For a As Integer = 0 To idnos.Count - 1
                ID_String &= idnos.Item(a).ToString & ","
            Next
            ' The last entry comes after the final comma and keeps the list valid when idnos is
            ' empty; in that case every row except IDNO -9999 is selected and deleted. For
            ' example, idnos {5, 8} gives " WHERE IDNO NOT IN (5,8,-9999)".
            ID_String &= "-9999)"

            SQLObjects.Cmd.CommandText = " SELECT IDNO, LASTNAME, FIRSTNAME FROM PATIENT"
            SQLObjects.Cmd.CommandText &= ID_String
            ' Both reads run before the transaction starts. Orphan IDs go into Ret_Struc.IDNOS
            ' here, so they stay in the result even if a later delete fails and is rolled back.
            SQLObjects.Rdr = SQLObjects.Cmd.ExecuteReader
            While SQLObjects.Rdr.Read
                Pat_STruc.IDNO = SQLObjects.Rdr.Item(0)
                Ret_Struc.IDNOS.Add(SQLObjects.Rdr.Item(0))
                Pat_STruc.LastName = SQLObjects.Rdr.Item(1)
                Pat_STruc.FirstName = SQLObjects.Rdr.Item(2)
                Pat_List_Struc.Add(Pat_STruc)
            End While
            SQLObjects.Rdr.Close()


            ' Meds are read with the same filter, so that their Rx numbers and names can be logged
            ' after the rows are deleted.
            SQLObjects.Cmd.CommandText = " SELECT IDNO, RXNO, NAME FROM MEDS"
            SQLObjects.Cmd.CommandText &= ID_String
            SQLObjects.Rdr = SQLObjects.Cmd.ExecuteReader
            While SQLObjects.Rdr.Read
                Med_Struc.IDNO = SQLObjects.Rdr.Item(0)
                Med_Struc.RXNO = SQLObjects.Rdr.Item(1)
                Med_Struc.RXName = SQLObjects.Rdr.Item(2)
                Med_List_Struc.Add(Med_Struc)
            End While
            SQLObjects.Rdr.Close()

            ' The three deletes share this transaction, so a failure in any one of them rolls back
            ' all of them.
            SQLObjects.Trx = SQLObjects.Conn.BeginTransaction()  ' start tx
            SQLObjects.Cmd.Transaction = SQLObjects.Trx

            SQLObjects.Cmd.CommandText = " DELETE FROM PATIENT"
            SQLObjects.Cmd.CommandText &= ID_String
            Try
                Ret_Struc.Patients_Affected = SQLObjects.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod.Name, SQLObjects.Cmd.CommandText, ex.Message)
                Ret_Struc.Success = False
                Ret_Struc.Warning_Msg = ex.Message
                ' The jump skips the remaining deletes and all logging, and goes straight to
                ' rollback with Success False.
                GoTo finish
            End Try

            SQLObjects.Cmd.CommandText = " DELETE FROM PATIENT_PHOTOS"
            SQLObjects.Cmd.CommandText &= ID_String
            Try
                ' The number of photo rows deleted is not recorded in the result.
                SQLObjects.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod.Name, SQLObjects.Cmd.CommandText, ex.Message)
                Ret_Struc.Success = False
                Ret_Struc.Warning_Msg = ex.Message
                GoTo finish
            End Try



            SQLObjects.Cmd.CommandText = " DELETE FROM MEDS"
            SQLObjects.Cmd.CommandText &= ID_String
            Try
                Ret_Struc.Meds_Affected = SQLObjects.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod.Name, SQLObjects.Cmd.CommandText, ex.Message)
                Ret_Struc.Success = False
                Ret_Struc.Warning_Msg = ex.Message
                GoTo finish
            End Try

            ' Logging is reached only after all three deletes have succeeded and before the
            ' commit. Each patient gets one Insert_Log call, whose returned ID links that
            ' patient's detail lines. Meds are matched to patients by IDNO in a nested scan, so a
            ' med whose IDNO is not among the selected patients is deleted but not logged. For
            ' example, patient 7 with two meds gives one log entry and three detail lines.
            If Pat_List_Struc.Count > 0 Then
                For a As Integer = 0 To Pat_List_Struc.Count - 1
                    Pat_Name = Pat_List_Struc.Item(a).LastName & ", " & Pat_List_Struc.Item(a).FirstName
                    Log_ID = Insert_Log(Pat_List_Struc.Item(a).IDNO, "ORPHAN PATIENT: " & Pat_Name, USerid, Apply_Log, "IMPORT")
                    Insert_Log_Details(Log_ID, "DELETE ORPHAN PATIENT", Pat_Name, "", Pat_Name, Apply_Log)
                    If Med_List_Struc.Count > 0 Then
                        For c As Integer = 0 To Med_List_Struc.Count - 1
                            If Med_List_Struc.Item(c).IDNO = Pat_List_Struc.Item(a).IDNO Then
                                ' This produces text such as "Rx:123  Med:Aspirin", with two
                                ' spaces before Med.
                                RxNo = "Rx:" + Med_List_Struc.Item(c).RXNO + "  Med:" + Med_List_Struc.Item(c).RXName
                                Insert_Log_Details(Log_ID, "DELETE ORPHAN MED", RxNo, "", RxNo, Apply_Log)
                            End If
                        Next
                    End If

                Next
            End If

finish:
            ' Success is still True only if every delete ran without an exception. Any exception
            ' raised during rollback is swallowed, so the error from the failed delete stays in
            ' Warning_Msg.
            If (Ret_Struc.Success) Then
                SQLObjects.Trx.Commit()
            Else
                Try
                    SQLObjects.Trx.Rollback()
                Catch ex As Exception
                End Try
            End If

            SQLObjects.Conn.Close()
        Else
            ' When the connection cannot be opened, no reads or deletes happen and the counts stay
            ' zero.
            Ret_Struc.Success = False
            Ret_Struc.Warning_Msg = "Unable to Open DB"
        End If

        Pat_List_Struc.Clear()
        Med_List_Struc.Clear()
        SQLObjects.Dispose()
        ' Log_Debug receives the start time, presumably so it can record how long the method took,
        ' and is called on every path.
        Log_Debug(System.Reflection.MethodInfo.GetCurrentMethod.Name, Start_Time, "")
        Return Ret_Struc
    End Function

#End Region

#Region "Import updates"
    Function DO_Import_Update(ByVal PatientInfo As Non_SQL.Patient_Info_Struc, ByVal Old_Patient_Info As Non_SQL.Patient_Info_Struc) As Non_SQL.Import_Return_Struc
        Dim Start_Time As Date = Now()
        Dim SQLObjects As New SQL_Connectors(1)
        Dim Ret_Struc As New Non_SQL.Import_Return_Struc
        Dim Updates As Integer = 0
        Dim Params As New List(Of MySqlParameter)


        Dim Query As String = "UPDATE PATIENT SET "

        ' New values are trimmed before comparing, but old values are not, except for COMMENT,
        ' DIAGNOSIS, ALLERGIES and OTHER_INFO. An old value with trailing spaces therefore counts
        ' as changed once, and the compared columns are written trimmed.
        If PatientInfo.FirstName.Trim <> Old_Patient_Info.FirstName Then
            Query &= "FIRSTNAME = @FIRSTNAME,"
            Params.Add(New MySqlParameter("@FIRSTNAME", PatientInfo.FirstName.Trim))
            Updates += 1
        End If

        If PatientInfo.LastName.Trim <> Old_Patient_Info.LastName Then
            Query &= "LASTNAME = @LASTNAME,"
            Params.Add(New MySqlParameter("@LASTNAME", PatientInfo.LastName.Trim))
            Updates += 1
        End If

        If PatientInfo.BIRTHNAME.Trim <> Old_Patient_Info.BIRTHNAME Then
            Query &= "BIRTHNAME = @BIRTHNAME,"
            Params.Add(New MySqlParameter("@BIRTHNAME", PatientInfo.BIRTHNAME.Trim))
            Updates += 1
        End If

        If (PatientInfo.FileNo.Trim <> Old_Patient_Info.FileNo) Then  ' Compare NEW to OLD
            Query &= "PID = @PID,"
            Params.Add(New MySqlParameter("@PID", PatientInfo.FileNo.Trim))
            Updates += 1
        End If

        ' Both dates go through Cmn_NonSQL.REturn_Date with the same fallback and are compared as
        ' yyyy-MM-dd text, so differences in time of day do not count. The parameter itself is
        ' formatted straight from PatientInfo.BIRTHDATE, not from the REturn_Date result.
        If Format(Cmn_NonSQL.REturn_Date(PatientInfo.BIRTHDATE, #12/31/2099#), "yyyy-MM-dd") <> Format(Cmn_NonSQL.REturn_Date(Old_Patient_Info.BIRTHDATE, #12/31/2099#), "yyyy-MM-dd") Then
            Query &= "BIRTHDATE = @BIRTHDATE,"
            Params.Add(New MySqlParameter("@BIRTHDATE", Format(PatientInfo.BIRTHDATE, "yyyy-MM-dd").ToString))
            Updates += 1
        End If


        If (PatientInfo.ADRESS1.Trim <> Old_Patient_Info.ADRESS1) Then
            Query &= "ADRESS1 = @ADRESS1,"
            Params.Add(New MySqlParameter("@ADRESS1", PatientInfo.ADRESS1.Trim))
            Updates += 1
        End If

        If (PatientInfo.ADRESS2.Trim <> Old_Patient_Info.ADRESS2) Then
            Query &= "ADRESS2 = @ADRESS2,"
            Params.Add(New MySqlParameter("@ADRESS2", PatientInfo.ADRESS2.Trim))
            Updates += 1
        End If

        If (PatientInfo.CITY.Trim <> Old_Patient_Info.CITY) Then
            Query &= "CITY = @CITY,"
            Params.Add(New MySqlParameter("@CITY", PatientInfo.CITY.Trim))
            Updates += 1
        End If


        If (PatientInfo.STATE.Trim <> Old_Patient_Info.STATE) Then
            Query &= "STATE = @STATE,"
            Params.Add(New MySqlParameter("@STATE", PatientInfo.STATE.Trim))
            Updates += 1
        End If


        If (PatientInfo.ZIP.Trim <> Old_Patient_Info.ZIP) Then
            Query &= "ZIP = @ZIP,"
            Params.Add(New MySqlParameter("@ZIP", PatientInfo.ZIP.Trim))
            Updates += 1
        End If

        If (PatientInfo.PHONE.Trim <> Old_Patient_Info.PHONE) Then
            Query &= "PHONE = @PHONE,"
            Params.Add(New MySqlParameter("@PHONE", PatientInfo.PHONE.Trim))
            Updates += 1
        End If

        If (PatientInfo.LOCATION.Trim <> Old_Patient_Info.LOCATION) Then
            Query &= "LOCATION = @LOCATION,"
            Params.Add(New MySqlParameter("@LOCATION", PatientInfo.LOCATION.Trim))
            Updates += 1
        End If

        ' FACILITY_ID and LANGUAGE are compared and written without any trimming.
        If (PatientInfo.FACILITY_ID <> Old_Patient_Info.FACILITY_ID) Then
            Query &= "FACILITY_ID = @FACILITY_ID,"
            Params.Add(New MySqlParameter("@FACILITY_ID", PatientInfo.FACILITY_ID))
            Updates += 1
        End If

        If (PatientInfo.LANGUAGE <> Old_Patient_Info.LANGUAGE) Then
            Query &= "LANGUAGE = @LANGUAGE,"
            Params.Add(New MySqlParameter("@LANGUAGE", PatientInfo.LANGUAGE))
            Updates += 1
        End If

        ' For COMMENT, DIAGNOSIS, ALLERGIES and OTHER_INFO, trimming is used only in the
        ' comparison. The value written is the new text exactly as supplied, surrounding spaces
        ' included.
        If (PatientInfo.COMMENT.Trim <> Old_Patient_Info.COMMENT.Trim) Then
            Query &= "COMMENT = @COMMENT,"
            Params.Add(New MySqlParameter("@COMMENT", PatientInfo.COMMENT))
            Updates += 1
        End If

        If (PatientInfo.DIAGNOSIS.Trim <> Old_Patient_Info.DIAGNOSIS.Trim) Then
            Query &= "DIAGNOSIS = @DIAGNOSIS,"
            Params.Add(New MySqlParameter("@DIAGNOSIS", PatientInfo.DIAGNOSIS))
            Updates += 1
        End If

        If (PatientInfo.ALLERGIES.Trim <> Old_Patient_Info.ALLERGIES.Trim) Then
            Query &= "ALLERGIES = @ALLERGIES,"
            Params.Add(New MySqlParameter("@ALLERGIES", PatientInfo.ALLERGIES))
            Updates += 1
        End If

        If (PatientInfo.OTHER_INFO.Trim <> Old_Patient_Info.OTHER_INFO.Trim) Then
            Query &= "OTHER_INFO = @OTHER_INFO,"
            Params.Add(New MySqlParameter("@OTHER_INFO", PatientInfo.OTHER_INFO))
            Updates += 1
        End If

        ' An empty SEX is skipped. The first character is compared and written in upper case.
        If (PatientInfo.SEX.Length > 0 AndAlso PatientInfo.SEX.Substring(0, 1).ToUpper() <> Old_Patient_Info.SEX) Then
            Query &= "SEX = @SEX,"
            Params.Add(New MySqlParameter("@SEX", PatientInfo.SEX.Substring(0, 1).ToUpper()))
            Updates += 1
        End If

        If (PatientInfo.PATIENT_DOCTOR.Trim <> Old_Patient_Info.PATIENT_DOCTOR) Then
            Query &= "PATIENT_DOCTOR = @PATIENT_DOCTOR,"
            Params.Add(New MySqlParameter("@PATIENT_DOCTOR", PatientInfo.PATIENT_DOCTOR.Trim))
            Updates += 1
        End If


        ' LAST_TSTMP is placed into the SQL as literal text with hundredths of a second, using
        ' local time. It changes whenever the UPDATE runs, but it never counts toward Updates, so
        ' on its own it cannot make the update run.
        Query &= "LAST_TSTMP" & " = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff") & "' "

        ' IDNO is concatenated rather than bound as a parameter, so the update applies only to
        ' rows with this patient's IDNO. Patients_Affected then holds whatever ExecuteNonQuery
        ' reports for that filter.
        Query &= "WHERE IDNO = " + PatientInfo.IDNO.ToString

        Ret_Struc.Warning_Msg = ""
        Ret_Struc.Success = True
        Ret_Struc.IDNOS = New List(Of Integer)
        Ret_Struc.Patients_Affected = 0
        ' When there are no changes, nothing runs and the result still reports Success with zero
        ' patients affected. If the connection cannot be opened, Success is False.
        If (Updates > 0) AndAlso OpenConnection2(SQLObjects.Conn, Manual_Interface_DataBase, True, False) Then
            SQLObjects.Cmd = SQLObjects.Conn.CreateCommand

            ' start execute the UPDATE cmds
            SQLObjects.Cmd.CommandText = Query
            ' Parameters are bound by name to the @ placeholders in Query, and only the changed
            ' columns have them.
            SQLObjects.Cmd.Parameters.AddRange(Params.ToArray)
            Try
                Ret_Struc.Patients_Affected = SQLObjects.Cmd.ExecuteNonQuery
                ' The IDNO is reported only when the UPDATE runs without an exception. A failure
                ' leaves IDNOS empty and Patients_Affected at zero.
                Ret_Struc.IDNOS.Add(PatientInfo.IDNO)
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod.Name, SQLObjects.Cmd.CommandText, ex.Message)
                Ret_Struc.Success = False
                Ret_Struc.Warning_Msg = ex.Message
            End Try

            SQLObjects.Conn.Close()
        ElseIf Updates > 0 Then
            Ret_Struc.Success = False
            Ret_Struc.Warning_Msg = "Unable to Open DB"
        End If

        ' Dispose runs on every path, including the no-change path where no connection was opened.
        SQLObjects.Dispose()
        Return Ret_Struc
    End Function


#End Region


End Class
