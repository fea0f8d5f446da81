' Writes a manual-change audit trail (a MANUAL_LOG header plus MANUAL_LOG_DETAILS rows in the
' history database), deletes patients and meds, hands out next pill numbers and copies rows
' between tables. Each method opens its own SQL_Connectors connection and closes and disposes it
' before returning. Errors are mostly reported through Send_Error rather than thrown;
' Get_Next_Pill_No is the exception and rethrows. For logging, a caller takes the CHANGE_ID from
' Insert_Log_Reuse, passes it to Insert_Log_Details for each changed field, and can call
' Remove_Unused_Log_ID to drop a header left without details. Copy_Same_Data_to_another_Table
' fills the shared DDL_List from a local SQLite file before building its inserts.
Imports System.Data.SQLite
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports Common.Non_SQL

Partial Public Class SQL_Cls
    Implements IDisposable

    ' Global Vars used for all cls SQL calls(implements IDisposable)

#Region "LOG Functions"

    ' ************************************************************************************************
    ' *                                                                                              *
    ' * SUB NAME     :   Insert_Log - REUSE                                                          *
    ' *                                                                                              *
    ' * PARAMETERS   : Patient ID, who is logged in, Bool value is Save History flag                 *
    ' * RETURNS      : int - LOG Record ID                                                           *
    ' * DESCRIPTION  : Insert new manual record into Log table                                       *
    ' *                                                                                              *
    ' ************************************************************************************************
    Public Function Insert_Log_Reuse(ByVal IDNO As Integer, ByVal Patient As String, ByVal User As String,
                               ByVal Apply_Log As Boolean, ByVal Source As String) As Integer
        ' Returns a MANUAL_LOG CHANGE_ID, or -1 in three cases: logging is off (Apply_Log false
        ' and not in LTC mode), the history database cannot be opened, or the insert fails.
        ' Insert_Log_Details skips an ID of -1, so no details are written under a header that does
        ' not exist. Tstmp is only the start time handed to Log_Debug; the stored TSTMP comes from
        ' Now at insert time.
        Dim Tstmp As Date = Now
        Dim Log_ID As Integer = -1

        ' Or evaluates both sides, and either flag alone turns header logging on.
        If Apply_Log Or Run_In_LTC_Mode Then
            Dim SQL As New SQL_Connectors(1)
            If OpenConnection2(SQL.Conn, History_DataBase, True, False) Then
                SQL.Cmd = SQL.Conn.CreateCommand
                ' The named lock, held from the MAX read to the insert, makes workstations that log
                ' at the same moment take their CHANGE_IDs one after the other.
                SQL.Cmd.CommandText = "DO GET_LOCK('MANUAL_LOG', 10)"
                ' DO runs GET_LOCK and discards its result; MySQL bounds the wait at 10 seconds.
                SQL.Cmd.ExecuteNonQuery()

                SQL.Cmd.CommandText = "SELECT MAX(CHANGE_ID) FROM MANUAL_LOG"
                Try
                    ' An empty table gives NULL, which CInt cannot convert, so the catch starts
                    ' from 0 and the first header gets CHANGE_ID 1.
                    Log_ID = CInt(SQL.Cmd.ExecuteScalar)
                Catch ex As Exception
                    Log_ID = 0
                End Try
                ' Reuse rule: if the newest header already belongs to this IDNO, its CHANGE_ID is
                ' returned and no row is added, so back-to-back calls for one patient share a
                ' header. Example: MAX is 41 and row 41 has IDNO 7. A call for 7 returns 41, while
                ' a call for 8 inserts and returns 42. IDNO 0 always gets a new header. When no
                ' row matches, ExecuteScalar gives Nothing, which CInt turns into 0.
                SQL.Cmd.CommandText = "SELECT IDNO FROM MANUAL_LOG WHERE CHANGE_ID = " & Log_ID.ToString
                If CInt(SQL.Cmd.ExecuteScalar) <> IDNO Or IDNO = 0 Then

                    Log_ID += 1
                    ' Only the integers CHANGE_ID and IDNO are formatted into the SQL text; the
                    ' user, PC, patient and source strings go in as parameters.
                    SQL.Cmd.CommandText = "INSERT INTO MANUAL_LOG (CHANGE_ID, IDNO, USERID, PC_NAME, PATIENT_NAME, SOURCE, TSTMP) " &
                                          " VALUES ("
                    SQL.Cmd.CommandText &= Log_ID.ToString & ","
                    SQL.Cmd.CommandText &= IDNO.ToString & ","
                    SQL.Cmd.CommandText &= "@USERID,"
                    SQL.Cmd.CommandText &= "@PC_NAME,"
                    SQL.Cmd.CommandText &= "@PATIENT_NAME,"
                    SQL.Cmd.CommandText &= "@SOURCE,'"
                    ' The timestamp literal uses the MySQL DATETIME layout, for example 2-digit
                    ' month and 24-hour clock.
                    SQL.Cmd.CommandText &= Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"
                    SQL.Cmd.Parameters.AddWithValue("@USERID", User)
                    ' PC_NAME records which workstation made the change.
                    SQL.Cmd.Parameters.AddWithValue("@PC_NAME", My.Computer.Name)
                    SQL.Cmd.Parameters.AddWithValue("@PATIENT_NAME", Patient)
                    SQL.Cmd.Parameters.AddWithValue("@SOURCE", Source)
                    Try
                        SQL.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                        ' An insert failure gives -1, so later detail calls skip this ID.
                        Log_ID = -1
                    End Try
                End If
                ' The lock is released whether a new header was inserted or an existing one
                ' reused.
                SQL.Cmd.CommandText = "DO RELEASE_LOCK('MANUAL_LOG')"
                SQL.Cmd.ExecuteNonQuery()
                SQL.Conn.Close()
            End If
            SQL.Dispose()
        End If
        ' Runs on every path, including when logging is off.
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
        Return Log_ID
    End Function

    ' ************************************************************************************************
    ' *                                                                                              *
    ' * SUB NAME     :   Remove_Unused_Log_ID                                                        *
    ' *                                                                                              *
    ' * PARAMETERS   : LOG ID LONG                                                                   *
    ' * RETURNS      :                                                                               *
    ' * DESCRIPTION  : Inf Log record exists, but no detail record, cleanup log table                *
    ' *                                                                                              *
    ' ************************************************************************************************
    Public Sub Remove_Unused_Log_ID(ByVal Log_ID As Integer)
        ' Deletes the MANUAL_LOG header for Log_ID only when no MANUAL_LOG_DETAILS row refers to
        ' it. Insert_Log_Details writes nothing when old and new values match, so a header can end
        ' up with no details, and this removes it. A header that has details is left alone. Errors
        ' from the count or the delete are reported, not raised.
        Dim SQL As New SQL_Connectors(1)
        If OpenConnection2(SQL.Conn, History_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT COUNT(*) FROM MANUAL_LOG_DETAILS WHERE CHANGE_ID = " & Log_ID.ToString
            Try
                If CInt(SQL.Cmd.ExecuteScalar) = 0 Then
                    SQL.Cmd.CommandText = "DELETE FROM MANUAL_LOG WHERE CHANGE_ID = " & Log_ID.ToString
                    SQL.Cmd.ExecuteNonQuery()
                End If
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)

            End Try

            SQL.Conn.Close()

        End If
        SQL.Dispose()
    End Sub

    ' ************************************************************************************************
    ' *                                                                                              *
    ' * SUB NAME     :   Insert_Log_Details                                                          *
    ' *                                                                                              *
    ' * PARAMETERS   : LogID, field name, Old Value, New Value, reference,                           *
    ' *                Bool value if Save Old Value                                                  *
    ' * RETURNS      :                                                                               *
    ' * DESCRIPTION  : write Manual change to Log detail table                                       *
    ' *                                                                                              *
    ' ************************************************************************************************
    Public Sub Insert_Log_Details(ByVal Log_ID As Integer, ByVal Field As String, ByVal Old_Value As String,
                                  ByVal New_Value As String, ByVal Detail_info As String, ByVal Apply_Log As Boolean)


        ' Writes one MANUAL_LOG_DETAILS row under Log_ID, but only when Apply_Log is true, Log_ID
        ' is not -1 and the values differ. Unlike Insert_Log_Reuse, LTC mode does not turn logging
        ' on here.
        Dim Tstmp As Date = Now

        If Apply_Log Then

            ' Nothing becomes the text "<Nothing>" so ToUpper below does not fail and the change
            ' reads clearly in the log. Two Nothing values compare equal and are skipped.
            If Old_Value Is Nothing Then
                Old_Value = "<Nothing>"
            End If

            If New_Value Is Nothing Then
                New_Value = "<Nothing>"
            End If

            ' The comparison ignores case and outer spaces. Old "abc " against new "ABC" writes no
            ' row, while "abc" against "abd" writes one.
            If Old_Value.ToUpper.Trim <> New_Value.ToUpper.Trim And Log_ID <> -1 Then
                Dim SQL As New SQL_Connectors(1)
                If OpenConnection2(SQL.Conn, History_DataBase, True, False) Then
                    SQL.Cmd = SQL.Conn.CreateCommand
                    SQL.Cmd.Connection = SQL.Conn
                    ' Only Log_ID is formatted into the text; the reference, field and both values
                    ' are parameters.
                    SQL.Cmd.CommandText = "INSERT INTO MANUAL_LOG_DETAILS (CHANGE_ID, REFERENCE, FIELD, OLD_VALUE, NEW_VALUE) VALUES ("
                    SQL.Cmd.CommandText &= Log_ID.ToString & ","
                    SQL.Cmd.CommandText &= "@REFERENCE,"
                    SQL.Cmd.CommandText &= "@FIELD,"
                    SQL.Cmd.CommandText &= "@OLD_VALUE,"
                    SQL.Cmd.CommandText &= "@NEW_VALUE)"
                    SQL.Cmd.Parameters.AddWithValue("@REFERENCE", Detail_info)
                    SQL.Cmd.Parameters.AddWithValue("@FIELD", Field)
                    SQL.Cmd.Parameters.AddWithValue("@OLD_VALUE", Old_Value)
                    SQL.Cmd.Parameters.AddWithValue("@NEW_VALUE", New_Value)
                    Try
                        SQL.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' A failed insert is only reported; the caller is not told.
                        Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                    End Try

                    SQL.Conn.Close()
                End If
                SQL.Dispose()
            End If
        End If
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
    End Sub

#End Region

    ''' <summary>
    ''' Stores Imp_Option under the common config key "IMPORT OPTION" through
    ''' Save_Common_Config_Element, passing 0 and "Y" as its remaining arguments.
    ''' </summary>
    Public Sub Save_Import_Option(ByVal Imp_Option As String)
        Save_Common_Config_Element("IMPORT OPTION", Imp_Option, 0, "Y")
    End Sub

    ''' <summary>
    ''' Returns the next pill number for patient ID and records it in NEXTPILL, all inside one
    ''' transaction. The result is the larger of the stored counter plus one and the highest MEDS
    ''' PILL_NO plus one, so it is above every pill number the patient had at read time. Returns 0
    ''' when the database cannot be opened.
    ''' </summary>
    Public Function Get_Next_Pill_No(ByVal ID As Integer) As Integer
        Dim SQL As New SQL_Connectors(1)
        Dim Pill_No As Integer = 0
        Dim Insert As Boolean = False
        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Trx = SQL.Conn.BeginTransaction
            SQL.Cmd.Transaction = SQL.Trx
            Try
            SQL.Cmd.CommandText = "SELECT PILL_NO FROM NEXTPILL WHERE IDNO = " & ID.ToString
            SQL.Rdr = SQL.Cmd.ExecuteReader
            ' With no NEXTPILL row yet, numbering starts at 1 and a row is inserted below instead
            ' of updated.
            If SQL.Rdr.Read Then
                Pill_No = CInt(SQL.Rdr.Item(0)) + 1
            Else
                Insert = True
                Pill_No = 1
            End If
            SQL.Rdr.Close()

            SQL.Cmd.CommandText = "SELECT COALESCE(MAX(PILL_NO),0) FROM MEDS WHERE IDNO = " & ID.ToString

            ' Example: NEXTPILL holds 12 and MEDS max is 20, giving 21; NEXTPILL holds 30 and MEDS
            ' max is 20, giving 31. COALESCE gives 0 for a patient with no meds, so the result is
            ' at least 1.
            Pill_No = Math.Max(SQL.Cmd.ExecuteScalar + 1, Pill_No)
            Try
                'Someone complained that next pill number stayed the same over several sessions
                'but the problem is addred pill numbers, not deleted numbers.
                ' when there is a collison or delay because of blocking, Insert will not work so this needs
                ' to be an UPDATE if not a collison insert
                If Insert Then
                    ' The delete clears any row for this IDNO that appeared after the read, so the
                    ' insert leaves a single row.
                    SQL.Cmd.CommandText = "DELETE FROM NEXTPILL WHERE IDNO = " & ID.ToString
                    SQL.Cmd.ExecuteNonQuery()
                    SQL.Cmd.CommandText = "INSERT INTO NEXTPILL(IDNO, PILL_NO) VALUES (" & ID.ToString & "," & Pill_No.ToString & ")"
                    SQL.Cmd.ExecuteNonQuery()
                Else
                    SQL.Cmd.CommandText = "UPDATE NEXTPILL SET PILL_NO =" & Pill_No.ToString & " WHERE IDNO = " & ID.ToString
                    SQL.Cmd.ExecuteNonQuery()
                End If

            Catch ex As Exception
                ' If the insert or update fails, delete-then-insert is tried once more. A failure
                ' here goes to the outer catch.
                SQL.Cmd.CommandText = "DELETE FROM NEXTPILL WHERE IDNO = " & ID.ToString
                SQL.Cmd.ExecuteNonQuery()
                SQL.Cmd.CommandText = "INSERT INTO NEXTPILL(IDNO, PILL_NO) VALUES (" & ID.ToString & "," & Pill_No.ToString & ")"
                SQL.Cmd.ExecuteNonQuery()
            End Try

            SQL.Trx.Commit()
            Catch ex2 As Exception
                ' Any failure in the transaction closes an open reader, rolls back, closes the
                ' connection and rethrows. The caller sees the error and no number is stored.
                If SQL.Rdr IsNot Nothing AndAlso Not SQL.Rdr.IsClosed Then SQL.Rdr.Close()
                SQL.Trx.Rollback()
                SQL.Conn.Close()
                Throw
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Return Pill_No
    End Function

    ''' <summary>
    ''' Copies rows of Old_TB matching Where_CLause into New_TB in database DB, building the inserts
    ''' from Old_TB's column definitions in the local SQLite DDL_DEF table. Returns False when
    ''' reading the source rows fails or any insert fails. All inserts run in one transaction, so a
    ''' failed insert leaves none of this call's rows in New_TB.
    ''' </summary>
    Public Function Copy_Same_Data_to_another_Table(ByVal Old_TB As String, ByVal New_TB As String, ByVal DB As String,
                                                    ByVal Where_CLause As String) _
                                                    As Boolean
        Dim SQLite As New SQLite_Connectors(1)
        Dim SQL As New SQL_Connectors(1)
        Dim My_Rtn As Boolean = True

        ' DDL_List is shared class state. It is cleared so Build_Insert_Stmt sees only Old_TB's
        ' columns, and it stays empty if the SQLite file cannot be opened.
        DDL_List.Clear()
        If OpenConnection_Local_UnEncrypted(SQLite.Conn, DDL_DataBase, Nothing) Then
            ' One_Col is a structure reused for every row, and each Add stores a copy, so later
            ' assignments leave earlier entries unchanged.
            Dim One_Col As DDL_Def_Struc


            SQLite.Cmd = SQLite.Conn.CreateCommand
            SQLite.Cmd.CommandText = "Select COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF "
            SQLite.Cmd.CommandText &=
                " WHERE TB_name=@TB_NAME AND DB_NAME = @DB_NAME  AND ENGINE = "
            SQLite.Cmd.CommandText &= "@ENGINE"
            SQLite.Cmd.Parameters.AddWithValue("@TB_NAME", Old_TB)
            SQLite.Cmd.Parameters.AddWithValue("@DB_NAME", DB)
            ' Definitions are matched on table, database and Default_DB_Engine, so rows for other
            ' engines are ignored.
            SQLite.Cmd.Parameters.AddWithValue("@ENGINE", Default_DB_Engine)

            SQLite.Reader = SQLite.Cmd.ExecuteReader
            While SQLite.Reader.Read
                One_Col.Col_Name = SQLite.Reader(0).ToString
                One_Col.Col_Type = SQLite.Reader(1).ToString
                ' COL_WIDTH goes through CInt, so each definition row needs a numeric width.
                One_Col.Col_Length = CInt(SQLite.Reader(2))
                One_Col.Col_Default = SQLite.Reader(3).ToString
                One_Col.Table_Name = Old_TB
                DDL_List.Add(One_Col)
            End While
            SQLite.Reader.Close()
            SQLite.Conn.Close()
        End If

        Dim My_List As List(Of String) = New List(Of String)
        If OpenConnection2(SQL.Conn, DB, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand

            ' Every source row becomes one INSERT string held in memory before any write, so the
            ' reader is closed before the transaction begins on the same connection.
            SQL.Cmd.CommandText = Build_Select(Old_TB, DB, Where_CLause)
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader
                While SQL.Rdr.Read
                    My_List.Add(Build_Insert_Stmt(New_TB, SQL.Rdr, DDL_List))
                End While
                SQL.Rdr.Close()


            Catch ex As Exception
                My_Rtn = False
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
            End Try

            ' When no rows are read, no transaction is opened and nothing is written.
            If My_List.Count > 0 Then
                Dim Trx_Started As Boolean = True
                Try
                    SQL.Trx = SQL.Conn.BeginTransaction
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                    ' If the transaction cannot start, the error is reported and no insert runs.
                    Trx_Started = False
                End Try
                If Trx_Started Then
                    Dim Rolled_Back As Boolean = False
                    For X As Integer = 0 To My_List.Count - 1
                        SQL.Cmd.CommandText = My_List(X)
                        Try
                            SQL.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            My_Rtn = False
                            Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                            ' The first failed insert undoes all earlier inserts of this call and
                            ' stops the loop. Rolled_Back keeps Commit from running on the
                            ' rolled-back transaction.
                            SQL.Trx.Rollback()
                            Rolled_Back = True
                            Exit For
                        End Try
                    Next
                    If Not Rolled_Back Then
                        SQL.Trx.Commit()
                    End If
                End If

            End If
            SQL.Conn.Close()
        End If
        SQLite.Dispose()
        SQL.Dispose()
        Return My_Rtn
    End Function

    ''' <summary>
    ''' Deletes the PATIENT row for ID and, when Delete_Photo is set, its PATIENT_PHOTOS rows; MEDS
    ''' rows are not touched. Success becomes False only when the database cannot be opened or the
    ''' patient delete throws. A failed photo delete is reported but leaves Success as it was.
    ''' </summary>
    Public Function Delete_Patient_By_ID(ByVal ID As Integer, ByVal Delete_Photo As Boolean) As Import_Return_Struc
        Dim Tstmp As Date = Now
        Dim SQL As New SQL_Connectors(1)
        Dim Import_Rtn As Import_Return_Struc
        Import_Rtn.Warning_Msg = ""
        Import_Rtn.Success = True
        ' IDNOS receives ID whenever the delete ran without error, even when no row matched.
        Import_Rtn.IDNOS = New List(Of Integer)
        ' Records_Affected starts at 0, so a failed delete also leaves 0. The Success test below
        ' keeps that case from being reported as "not found".
        Dim Records_Affected As Integer

        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = " DELETE FROM PATIENT"
            SQL.Cmd.CommandText &= " WHERE IDNO = " & ID.ToString
            Try
                Records_Affected = SQL.Cmd.ExecuteNonQuery
                Import_Rtn.IDNOS.Add(ID)
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                Import_Rtn.Success = False
                Import_Rtn.Warning_Msg = ex.Message
            End Try
            ' Zero rows is not a failure: Success stays True and Warning_Msg tells the caller the
            ' IDNO was absent.
            If Records_Affected = 0 And Import_Rtn.Success Then
                Import_Rtn.Success = True
                Import_Rtn.Warning_Msg = "Patient not Found.  IDNO = " & ID.ToString
            End If
            If Delete_Photo Then
                SQL.Cmd.CommandText = " DELETE FROM PATIENT_PHOTOS WHERE IDNO = " & ID.ToString
                Try
                    Records_Affected = SQL.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                End Try
            End If
            SQL.Conn.Close()
        Else
            Import_Rtn.Success = False
            Import_Rtn.Warning_Msg = "Unable to Open DB"
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
        Return Import_Rtn
    End Function

    ''' <summary>
    ''' Deletes MEDS rows matching both ID and pill number Med_No and reports the count in
    ''' Meds_Affected. No match gives 0 with Success still True. Only an open failure or a thrown
    ''' delete sets Success False, with the message in Warning_Msg.
    ''' </summary>
    Public Function Delete_Med_By_ID_And_No(ByVal ID As Integer, ByVal Med_No As Integer) As Import_Return_Struc
        Dim Tstmp As Date = Now
        Dim SQL As New SQL_Connectors(1)
        Dim Import_Rtn As Import_Return_Struc
        Import_Rtn.Warning_Msg = ""
        Import_Rtn.Success = True

        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = " DELETE FROM MEDS"
            SQL.Cmd.CommandText &= " WHERE IDNO = " & ID.ToString
            SQL.Cmd.CommandText &= " AND PILL_NO = " & Med_No.ToString
            Try
                Import_Rtn.Meds_Affected = SQL.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                Import_Rtn.Success = False
                Import_Rtn.Warning_Msg = ex.Message
            End Try
            SQL.Conn.Close()
        Else
            Import_Rtn.Success = False
            Import_Rtn.Warning_Msg = "Unable to Open DB"
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
        Return Import_Rtn
    End Function

    ''' <summary>
    ''' Follows Delete_Med_By_ID_And_No but has no pill-number test. It removes every MEDS row for
    ''' ID, including rows Delete_Orphan_Meds keeps: manual input, KEEP not 'N', profile-only, and
    ''' pill 500 or higher.
    ''' </summary>
    Public Function Delete_All_Patient_Meds(ByVal ID As Integer) As Import_Return_Struc
        Dim Tstmp As Date = Now
        Dim SQL As New SQL_Connectors(1)
        Dim Import_Rtn As Import_Return_Struc

        Import_Rtn.Warning_Msg = ""
        Import_Rtn.Success = True

        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = " DELETE FROM MEDS"
            SQL.Cmd.CommandText &= " WHERE IDNO = " & ID.ToString
            Try
                Import_Rtn.Meds_Affected = SQL.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                Import_Rtn.Success = False
                Import_Rtn.Warning_Msg = ex.Message
            End Try
            SQL.Conn.Close()
        Else
            Import_Rtn.Success = False
            Import_Rtn.Warning_Msg = "Unable to Open DB"
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
        Return Import_Rtn
    End Function

    ''' <summary>
    ''' Removes meds of patient ID whose pill numbers are not in Med_Nos, then logs each one. Only
    ''' rows with pill number below 500, KEEP = 'N', and neither manual input nor profile-only are
    ''' touched. The rows are read before the delete so their Rx numbers and names are still
    ''' available for the log. Logging happens only when the delete succeeded.
    ''' </summary>
    Public Function Delete_Orphan_Meds(ByVal ID As Integer, ByVal Med_Nos As List(Of Integer),
                                       ByVal Apply_Log As Boolean, ByVal Userid As String) As Import_Return_Struc
        Dim Tstmp As Date = Now
        Dim SQL As New SQL_Connectors(1)
        Dim Import_Rtn As Non_SQL.Import_Return_Struc
        Dim Deleted_Med_List As New List(Of Deleted_Med_List_Struc)
        Dim One_Deleted_Med As Deleted_Med_List_Struc
        Dim Name As String = ""
        Dim RxNo As String
        Dim Log_ID As Integer
        Import_Rtn.Warning_Msg = ""
        Import_Rtn.Success = True
        Import_Rtn.Meds_Affected = 0
        Import_Rtn.Patients_Affected = 0

        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' 9999 closes the list so it is never empty: {3,5} gives NOT IN (3,5,9999), and an
            ' empty Med_Nos gives NOT IN (9999). Candidates need PILL_NO < 500, so the sentinel
            ' never excludes one.
            Dim In_Clause As String = " WHERE PILL_NO NOT IN ("
            For X As Integer = 0 To Med_Nos.Count - 1
                In_Clause &= Med_Nos.Item(X).ToString & ","
            Next
            In_Clause &= "9999)"
            SQL.Cmd.CommandText = " SELECT IDNO, RXNO, NAME FROM MEDS"
            SQL.Cmd.CommandText &= In_Clause
            SQL.Cmd.CommandText &= " AND PROFILE_ONLY <> 'Y' AND MANUAL_INPUT <> 'Y' AND KEEP ='N' AND PILL_NO < 500 AND IDNO = " & ID.ToString
            SQL.Rdr = SQL.Cmd.ExecuteReader
            While SQL.Rdr.Read
                One_Deleted_Med.IDNO = SQL.Rdr(0)
                One_Deleted_Med.RXNO = SQL.Rdr(1)
                One_Deleted_Med.RXName = SQL.Rdr(2)
                Deleted_Med_List.Add(One_Deleted_Med)
            End While
            SQL.Rdr.Close()
            SQL.Cmd.CommandText = " SELECT LASTNAME,FIRSTNAME FROM PATIENT"
            SQL.Cmd.CommandText &= " WHERE IDNO = " & ID.ToString
            SQL.Rdr = SQL.Cmd.ExecuteReader
            If SQL.Rdr.Read Then
                ' Name becomes "LASTNAME, FIRSTNAME" for the log header, and stays empty when no
                ' patient row exists.
                Name = SQL.Rdr(0).ToString + ", " + SQL.Rdr(1)
            End If
            SQL.Rdr.Close()
            SQL.Cmd.CommandText = " DELETE FROM MEDS"
            SQL.Cmd.CommandText &= In_Clause
            ' Like the select above, this also keeps PROFILE_ONLY = 'Y' rows. Meds_Affected
            ' counts only the rows removed here, while the log details below come from the select
            ' list. Rows whose flag columns are NULL fail the <> tests and are neither selected
            ' nor deleted.
            SQL.Cmd.CommandText &=
                " AND PROFILE_ONLY <> 'Y' AND MANUAL_INPUT <> 'Y' AND KEEP ='N' AND PILL_NO < 500 AND IDNO = " &
                ID.ToString
            Try
                ' Meds_Affected is the number of rows this delete removed.
                Import_Rtn.Meds_Affected = SQL.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                Import_Rtn.Success = False
                Import_Rtn.Warning_Msg = ex.Message
            End Try

            If Import_Rtn.Success Then
                RxNo = ""
                ' Insert_Log is called with source "IMPORT" even when no med was selected. Its ID
                ' goes to each detail call, which writes nothing when the ID is -1 or Apply_Log is
                ' false.
                Log_ID = Insert_Log(ID, Name, Userid, Apply_Log, "IMPORT")
                If Deleted_Med_List.Count > 0 Then
                    For X As Integer = 0 To Deleted_Med_List.Count - 1
                        ' The old value is "Rx:" plus RXNO plus "  Med:" plus the name, and the
                        ' new value is "". That text is never empty, so Insert_Log_Details always
                        ' sees a change and writes the row. Example: RXNO 1234 and name X give
                        ' "Rx:1234  Med:X" as both old value and reference.
                        RxNo = "Rx:" & Deleted_Med_List.Item(X).RXNO & "  Med:" & Deleted_Med_List.Item(X).RXName
                        Insert_Log_Details(Log_ID, "DELETE ORPHAN MED", RxNo, "", RxNo, Apply_Log)
                    Next
                End If
            End If
            SQL.Conn.Close()
        Else
            Import_Rtn.Success = False
            Import_Rtn.Warning_Msg = "Unable to Open DB"
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
        Return Import_Rtn
    End Function

    ''' <summary>
    ''' Returns the pill numbers of patient ID's meds that Med_Nos does not list, using the same
    ''' 9999-closed NOT IN clause as Delete_Orphan_Meds. Nothing is deleted or logged. The list is
    ''' empty when no row matches or the database cannot be opened.
    ''' </summary>
    Public Function Get_Orphan_Med_List(ByVal ID As Integer, ByVal Med_Nos As List(Of Integer)) As List(Of Integer)
        Dim Tstmp As Date = Now
        Dim SQL As New SQL_Connectors(1)
        Dim Orphan_List As New List(Of Integer)

        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand

            Dim In_Clause As String = " WHERE PILL_NO NOT IN ("
            For X As Integer = 0 To Med_Nos.Count - 1
                In_Clause &= Med_Nos.Item(X).ToString & ","
            Next
            ' As in Delete_Orphan_Meds, the 9999 sentinel keeps the clause valid for an empty
            ' Med_Nos and never excludes a pill below 500.
            In_Clause &= "9999)"

            SQL.Cmd.CommandText = " SELECT PILL_NO FROM MEDS"
            SQL.Cmd.CommandText &= In_Clause
            ' Uses the filter of the select in Delete_Orphan_Meds without its PROFILE_ONLY test, so
            ' the list can include profile-only meds that Delete_Orphan_Meds keeps.
            SQL.Cmd.CommandText &= " AND MANUAL_INPUT <> 'Y' AND KEEP ='N' AND PILL_NO < 500 AND IDNO = " & ID.ToString
            SQL.Rdr = SQL.Cmd.ExecuteReader
            While SQL.Rdr.Read
                Orphan_List.Add(CInt(SQL.Rdr(0).ToString))
            End While
            SQL.Rdr.Close()
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, Tstmp, "")
        Return Orphan_List
    End Function

End Class
