' Migrates and normalises stored data, and parses one delimited text line into an F_Line record.
' Read_F_Line makes successive Get_Info calls on the same string to take the line's fields, then
' fills in defaults and clamps values. Each migration opens its own connector through
' OpenConnection2, runs fixed SQL, reports failures through Send_Error, and closes and disposes
' the connector before returning. Several migrations guard against a second run. Some move rows
' and then delete the source only if rows were moved, and the local colour copy is skipped when
' matching items already exist.
Imports Common.DataBase_Structure
Imports Common.Error_Cls
Imports MySql.Data.MySqlClient

Imports System.Drawing


Partial Public Class SQL_Cls
    Implements IDisposable
#Region "Variables"


#End Region

#Region "Non_SQL"


    ''' <summary>
    ''' Builds an F_Line record from one text line. Monthly_Fill and NBDays are used only to choose
    ''' the day count when the line gives none or gives an invalid one.
    ''' </summary>
    Public Function Read_F_Line(ByVal Line As String, ByVal Monthly_Fill As Boolean, ByVal NBDays As Integer) As Non_SQL.F_Line_Struc

        Dim l_Time As DateTime = Now

        Dim L_String As String = ""
        Dim Value As String = ""

        L_String = Line

        ' Starting from the reset record means any field that the code below leaves unset keeps
        ' its reset value, not a value from an earlier line.
        Read_F_Line = Cmn_NonSQL.Reset_F_Line

        ' Successive Get_Info calls on the same L_String give successive fields, so the order of
        ' these calls is the field order of the line. Inserting, removing or swapping a call
        ' shifts every field after it.
        Get_Info(L_String, Read_F_Line.FileNo, -1)
        Get_Info(L_String, Read_F_Line.LastName, -1)
        Get_Info(L_String, Read_F_Line.FirstName, -1)
        Get_Info(L_String, Read_F_Line.BirthName, -1)

        Get_Info(L_String, Read_F_Line.BirthDate, -1)
        Get_Info(L_String, Read_F_Line.Adr1, -1)
        Get_Info(L_String, Read_F_Line.Adr2, -1)
        Get_Info(L_String, Read_F_Line.City, -1)
        Get_Info(L_String, Read_F_Line.State, -1)
        Get_Info(L_String, Read_F_Line.Zip, -1)
        Get_Info(L_String, Read_F_Line.Phone, -1)
        ' The phone number is stored in the form Cmn_NonSQL.Format_Phone returns, not as it was
        ' read.
        Read_F_Line.Phone = Cmn_NonSQL.Format_Phone(Read_F_Line.Phone)

        Get_Info(L_String, Value, -1)
        ' The raw text is kept in FirstDay_Text next to the parsed FirstDay.
        Read_F_Line.FirstDay_Text = Value
        Read_F_Line.FirstDay = Cmn_NonSQL.REturn_Date(Value, Today.Date)
        ' The day count comes from the line when Get_Info returns True and the text converts to an
        ' Integer. Otherwise Monthly_Fill chooses between the number of days in FirstDay's month
        ' and the NBDays argument. Text that fails to convert, such as "abc", throws and takes the
        ' same fallback in the Catch.
        Try
            If Get_Info(L_String, Value, -1) Then
                Read_F_Line.NbDays = CType(Value, Integer)
            Else
                If Monthly_Fill Then
                    Read_F_Line.NbDays = Date.DaysInMonth(Read_F_Line.FirstDay.Year, Read_F_Line.FirstDay.Month)
                Else
                    Read_F_Line.NbDays = NBDays
                End If
            End If
        Catch ex As Exception
            If Monthly_Fill Then
                Read_F_Line.NbDays = Date.DaysInMonth(Read_F_Line.FirstDay.Year, Read_F_Line.FirstDay.Month)
            Else
                Read_F_Line.NbDays = NBDays
            End If
        End Try
        ' Clamp after parsing. A value above Max_Days is cut to Max_Days, and zero or a negative
        ' value falls back as above. With Monthly_Fill set and FirstDay in a 30-day month, "0"
        ' becomes 30.
        If Read_F_Line.NbDays > Max_Days Then
            Read_F_Line.NbDays = Max_Days
        ElseIf Read_F_Line.NbDays <= 0 Then
            If Monthly_Fill Then
                Read_F_Line.NbDays = Date.DaysInMonth(Read_F_Line.FirstDay.Year, Read_F_Line.FirstDay.Month)
            Else
                Read_F_Line.NbDays = NBDays
            End If
        End If

        Get_Info(L_String, Read_F_Line.Language, -1)
        ' A blank or whitespace-only language becomes "??", so later code never sees an empty
        ' language.
        If Read_F_Line.Language.Trim.Length = 0 Then Read_F_Line.Language = "??"


        Get_Info(L_String, Read_F_Line.Location, -1)
        Get_Info(L_String, Read_F_Line.Facility, -1)

        Get_Info(L_String, Read_F_Line.Allergies, -1)
        Get_Info(L_String, Read_F_Line.Diagnosis, -1)
        Get_Info(L_String, Read_F_Line.Other, -1)
        Get_Info(L_String, Read_F_Line.Gender, -1)
        Get_Info(L_String, Read_F_Line.Patient_Doctor, -1)

        Get_Info(L_String, Read_F_Line.Custom_Intake_Times, -1)
        Get_Info(L_String, Read_F_Line.Custom_Print_Set, -1)

        Get_Info(L_String, Read_F_Line.AM_Receive_Time, -1)
        Get_Info(L_String, Read_F_Line.PM_Receive_Time, -1)
        Get_Info(L_String, Read_F_Line.SP_Receive_Time, -1)
        Get_Info(L_String, Read_F_Line.HS_Receive_Time, -1)

        ' Each blank receive-time label gets a fixed default, one per intake slot.
        If Read_F_Line.AM_Receive_Time.Trim.Length = 0 Then Read_F_Line.AM_Receive_Time = "Morning"
        If Read_F_Line.PM_Receive_Time.Trim.Length = 0 Then Read_F_Line.PM_Receive_Time = "Noon"
        If Read_F_Line.SP_Receive_Time.Trim.Length = 0 Then Read_F_Line.SP_Receive_Time = "Evening"
        If Read_F_Line.HS_Receive_Time.Trim.Length = 0 Then Read_F_Line.HS_Receive_Time = "Bedtime"

        ' The Boolean result is kept so that Fill_Date is parsed only when a field was returned
        ' and it is not blank. In any other case Fill_Date keeps its reset value.
        Dim RetVal As Boolean = Get_Info(L_String, Value, -1)

        Read_F_Line.Fill_Date_Text = Value
        If RetVal AndAlso Value.Trim.Length > 0 Then
            Read_F_Line.Fill_Date = Cmn_NonSQL.REturn_Date(Value, Today.Date)
        End If
        ' The default applies only when Get_Info returns False. A field that is present but empty
        ' is stored as read. "-- Standard --" is also the name Change_Default_To_Standard_Cfg
        ' writes.
        If Not Get_Info(L_String, Read_F_Line.Specific_Config, -1) Then Read_F_Line.Specific_Config = "-- Standard --"

        ' Blank text leaves Skip_First_Intakes at its reset value, and text that is not an integer
        ' sets it to 0. This value must be set before the end-of-cycle flag below, which reads it.
        Get_Info(L_String, Value, -1)
        If Value.Trim.Length > 0 Then
            Try
                Read_F_Line.Skip_First_Intakes = CType(Value, Integer)
            Catch ex As Exception
                Read_F_Line.Skip_First_Intakes = 0
            End Try
        End If
        ' Blank text keeps the reset value, and text that is not an integer gives -1.
        Get_Info(L_String, Value, -1)
        If Value.Trim.Length > 0 Then
            Try
                Read_F_Line.MI_IDNO = CType(Value, Integer)
            Catch ex As Exception
                Read_F_Line.MI_IDNO = -1
            End Try
        End If
        ' Same rule as MI_IDNO: blank keeps the reset value, and text that is not an integer gives
        ' -1.
        Get_Info(L_String, Value, -1)
        If Value.Trim.Length > 0 Then
            Try
                Read_F_Line.Patient_Dr_ID = CType(Value, Integer)
            Catch ex As Exception
                Read_F_Line.Patient_Dr_ID = -1
            End Try
        End If

        Get_Info(L_String, Read_F_Line.Comments, -1)

        Get_Info(L_String, Value, -1)
        ' The flag is True only for the text "TRUE" in any case, and only when Skip_First_Intakes
        ' is above zero. "true" with 2 skipped intakes gives True, while "TRUE" with 0 gives
        ' False. Blank text keeps the reset value.
        If Value.Trim.Length > 0 Then
            Try
                Read_F_Line.Add_Skip_Dose_End_Of_Cylce = (Value.Trim.ToUpper = "TRUE") And (Read_F_Line.Skip_First_Intakes > 0)
            Catch ex As Exception
                Read_F_Line.Add_Skip_Dose_End_Of_Cylce = False
            End Try
        End If
        Get_Info(L_String, Read_F_Line.Guid, -1)

        ' The start time captured on entry and the raw line are passed to Log_Debug.
        Log_Debug(Reflection.MethodBase.GetCurrentMethod.Name, l_Time, Line)
    End Function


#End Region

#Region "Old Version Transfer"
    ''' <summary>
    ''' Moves the listed intake-time items from CONFIG into INT_TIMES in one transaction. If the
    ''' connection does not open, nothing runs and True is returned.
    ''' </summary>
    Public Function Transfer_Intake_Times_In_Config() As Boolean
        Dim Connector As New SQL_Connectors(1)
        Dim What As String

        Transfer_Intake_Times_In_Config = True

        ' The same parenthesised IN list is used by both the INSERT and the DELETE, so the two
        ' statements always cover the same items.
        What = "('INT COLOR SET'," & _
                   "'INTAKE NAME'," & _
                   "'INT DEFAULT'," & _
                   "'AM SHORT'," & _
                   "'AM LONG'," & _
                   "'AM CUSTOM'," & _
                   "'AM CUSTOM SHORT'," & _
                   "'AM START'," & _
                   "'PM SHORT'," & _
                   "'PM LONG'," & _
                   "'PM CUSTOM'," & _
                   "'PM CUSTOM SHORT'," & _
                   "'NOON START'," & _
                   "'SP SHORT'," & _
                   "'SP LONG'," & _
                   "'SP CUSTOM'," & _
                   "'SP CUSTOM SHORT'," & _
                   "'EV START'," & _
                   "'HS SHORT'," & _
                   "'HS LONG'," & _
                   "'HS CUSTOM'," & _
                   "'HS CUSTOM SHORT'," & _
                   "'BED START')"

        If OpenConnection2(Connector.Conn, Config_DataBase, False, True) Then
            Try
                With Connector
                    .Cmd = .Conn.CreateCommand
                    .Trx = .Conn.BeginTransaction
                    .Cmd.Transaction = .Trx
                    .Cmd.CommandText = " INSERT INTO INT_TIMES " + _
                                       " ( ITEM," + _
                                       "   VALUECHAR," + _
                                       "   VALUEINT) " + _
                                       " SELECT ITEM," + _
                                       "   VALUECHAR," + _
                                       "   VALUEINT" + _
                                       " FROM CONFIG" + _
                                       " WHERE ITEM IN " + What
                    ' CONFIG rows are deleted only when the insert copied at least one row. After
                    ' a successful run the items are gone from CONFIG, so a second run inserts
                    ' nothing and deletes nothing.
                    If .Cmd.ExecuteNonQuery > 0 Then
                        ' Delete intake times from config
                        .Cmd.CommandText = " DELETE FROM CONFIG" + _
                                           " WHERE ITEM IN " + What
                        .Cmd.ExecuteNonQuery()
                    End If

                    .Trx.Commit()
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector.Cmd.CommandText, ex.Message)
                Transfer_Intake_Times_In_Config = False
                ' A failure in either statement rolls back both, which leaves CONFIG and INT_TIMES
                ' as they were.
                Connector.Trx.Rollback()
            End Try
            Connector.Conn.Close()
        End If

        Connector.Dispose()
    End Function

    ''' <summary>
    ''' Copies the colour-usage items from the server CONFIG table into the local LCL_CONFIG table.
    ''' The server rows are read into Rows first and then written through a separate local
    ''' connector.
    ''' </summary>
    Public Function Transfer_Color_Usage_to_Local() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim Connector_Local As New SQL_Cls.SQLite_Connectors(1)

        Dim What As String

        ' Each entry holds the five selected columns as strings, in SELECT order. The insert loop
        ' below reads them by these positions.
        Dim Rows As New List(Of String())
        Dim Index As Integer

        Transfer_Color_Usage_to_Local = True

        What = "('USE COLOR COMPRESS'," & _
                   "'USE COLOR PRN'," & _
                   "'USE COLOR STD'," & _
                   "'USE COLOR REPORTS'," & _
                   "'COLOR REDUCE')"

        If OpenConnection2(Connector.Conn, Config_DataBase, False, True) Then
            Try
                With Connector
                    .Cmd = .Conn.CreateCommand
                    .Cmd.CommandText = " SELECT ITEM," + _
                                       " VALUECHAR," + _
                                       " VALUEINT," + _
                                       " KEEP," + _
                                       " CONFIG_NO" + _
                                       " FROM CONFIG" + _
                                       " WHERE ITEM IN " + What
                    .Rdr = .Cmd.ExecuteReader
                    While .Rdr.Read
                        Rows.Add(New String() {.Rdr.Item(0).ToString, _
                                               .Rdr.Item(1).ToString, _
                                               .Rdr.Item(2).ToString, _
                                               .Rdr.Item(3).ToString, _
                                               .Rdr.Item(4).ToString})

                    End While
                    ' The reader is closed before the connection is closed below.
                    .Rdr.Close()
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector.Cmd.CommandText, ex.Message)
                Transfer_Color_Usage_to_Local = False
                If Connector.Trx IsNot Nothing Then Connector.Trx.Rollback()
            End Try
            Connector.Conn.Close()
        End If

        ' This step runs even if the server read failed or its connection did not open. Rows may
        ' then be empty, and committing an empty loop inserts nothing.
        If OpenConnection2(Connector_Local.Conn, Local_Config_DataBase, False, True) Then
            Try
                With Connector_Local
                    .Cmd = .Conn.CreateCommand
                    .Cmd.CommandText = "SELECT COUNT(*) FROM LCL_CONFIG WHERE ITEM IN " + What

                    ' Rows are inserted only when none of the listed items already exists locally.
                    ' If even one is present, nothing is copied, so a second run changes nothing.
                    If CType(.Cmd.ExecuteScalar, Integer) = 0 Then
                        .Transaction = .Conn.BeginTransaction
                        .Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES (@ITEM, @VALUECHAR, @VALUEINT, @KEEP, @CONFIG_NO)"
                        For Index = 0 To Rows.Count - 1
                            ' The parameters are cleared on each pass, so each row's five values
                            ' are bound fresh to the single reused command.
                            .Cmd.Parameters.Clear()
                            .Cmd.Parameters.AddWithValue("@ITEM", Rows.Item(Index)(0))
                            .Cmd.Parameters.AddWithValue("@VALUECHAR", Rows.Item(Index)(1))
                            .Cmd.Parameters.AddWithValue("@VALUEINT", Rows.Item(Index)(2))
                            .Cmd.Parameters.AddWithValue("@KEEP", Rows.Item(Index)(3))
                            .Cmd.Parameters.AddWithValue("@CONFIG_NO", Rows.Item(Index)(4))
                            .Cmd.ExecuteNonQuery()
                        Next
                        .Transaction.Commit()
                    End If
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector_Local.Cmd.CommandText, ex.Message)
                Transfer_Color_Usage_to_Local = False
                If Connector_Local.Transaction IsNot Nothing Then Connector_Local.Transaction.Rollback()
            End Try
            Connector_Local.Conn.Close()
        End If

        Connector.Dispose()
        Connector_Local.Dispose()

    End Function

    ''' <summary>
    ''' Deletes every cmn_config row whose VALUECHAR contains five colons in a row anywhere in the
    ''' text, because LIKE with % on both sides matches any position. Returns False only if the
    ''' statement throws.
    ''' </summary>
    Public Function Remove_Empty_Languages() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Remove_Empty_Languages = True

        If OpenConnection2(Connector.Conn, Config_DataBase, False, True) Then
            Try
                With Connector
                    .Cmd = .Conn.CreateCommand
                    .Cmd.CommandText = " delete from cmn_config where valuechar like '%:::::%' "
                    .Cmd.ExecuteNonQuery()
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector.Cmd.CommandText, ex.Message)
                Remove_Empty_Languages = False
            End Try
            Connector.Conn.Close()
        End If

        Connector.Dispose()

    End Function

    ''' <summary>
    ''' Moves rows whose ITEM starts with "FAC " from CONFIG into FACILITIES, following the same
    ''' insert, then delete-if-copied, then commit pattern as Transfer_Intake_Times_In_Config.
    ''' </summary>
    Public Function Transfer_Facilities_In_Config() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Transfer_Facilities_In_Config = True

        If OpenConnection2(Connector.Conn, Config_DataBase, False, True) Then
            Try
                With Connector
                    .Cmd = .Conn.CreateCommand
                    .Trx = .Conn.BeginTransaction
                    .Cmd.Transaction = .Trx

                    ' The LIKE pattern needs the space after FAC. An item named "FACX" is not
                    ' matched, but "FAC CONFIG" is.
                    .Cmd.CommandText = " INSERT INTO FACILITIES " + _
                                       " ( ITEM," + _
                                       "   VALUECHAR," + _
                                       "   VALUEINT)" + _
                                       " Select ITEM," + _
                                       "   VALUECHAR," + _
                                       "   VALUEINT" + _
                                       " FROM CONFIG" + _
                                       " WHERE ITEM Like 'FAC %' "
                    If .Cmd.ExecuteNonQuery > 0 Then
                        .Cmd.CommandText = " DELETE FROM CONFIG" + _
                                           " WHERE ITEM LIKE 'FAC %' "
                        .Cmd.ExecuteNonQuery()
                    End If
                    .Trx.Commit()
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector.Cmd.CommandText, ex.Message)
                Transfer_Facilities_In_Config = False
                Connector.Trx.Rollback()
            End Try
            Connector.Conn.Close()
        End If


        Connector.Dispose()
    End Function

    ''' <summary>
    ''' Fills empty BLISTER_GUID values in LTCBLSTR_PRN on both the dispenser database and its
    ''' archive, running the same statement on each. The returned list holds one message per failed
    ''' update, so an empty list means neither update threw.
    ''' </summary>
    Public Function Set_PRN_Blister_GUID() As List(Of String)
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Set_PRN_Blister_GUID = New List(Of String)

        If OpenConnection2(Connector.Conn, Dispenser_DB, False, True) Then
            With Connector
                .Cmd = .Conn.CreateCommand
                .Trx = .Conn.BeginTransaction
                .Cmd.Transaction = .Trx

                ' For each PRN row with an empty GUID, the subquery takes the GUID from
                ' LTCBLSTR_DETAIL or OTHER_DETAIL rows that have the same PRN_KEY_ID. UNION
                ' removes duplicates, so matching rows that share one GUID give a single value. If
                ' the UNION yields more than one distinct GUID, the database raises an error,
                ' which is caught and added to the list.
                .Cmd.CommandText = " UPDATE LTCBLSTR_PRN"
                .Cmd.CommandText &= " SEt BLISTER_GUID =  ("
                .Cmd.CommandText &= "            SELECT BLISTER_GUID As GUID"
                .Cmd.CommandText &= "            FROM LTCBLSTR_DETAIL a"
                .Cmd.CommandText &= "            WHERE a.PRN_KEY_ID = LTCBLSTR_PRN.prn_key_id"
                .Cmd.CommandText &= "            UNION"
                .Cmd.CommandText &= "            SELECT OTH_GUID As GUID"
                .Cmd.CommandText &= "            FROM OTHER_DETAIL b"
                .Cmd.CommandText &= "            WHERE b.PRN_KEY_ID = LTCBLSTR_PRN.prn_key_id)"
                .Cmd.CommandText &= " WHERE BLISTER_GUID = ''"
                Try
                    .Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, .Cmd.CommandText, ex.Message)
                    Set_PRN_Blister_GUID.Add("Error setting PRN Blister_GUID : " & ex.Message)
                End Try

                .Trx.Commit()
            End With


            Connector.Conn.Close()
        End If

        ' The same connector is reused for the archive database after the first connection has
        ' been closed. A failure on the first database does not stop this second update.
        If OpenConnection2(Connector.Conn, Dispenser_Archive_DB, False, True) Then
            With Connector
                .Cmd = .Conn.CreateCommand
                .Trx = .Conn.BeginTransaction
                .Cmd.Transaction = .Trx

                .Cmd.CommandText = " UPDATE LTCBLSTR_PRN"
                .Cmd.CommandText &= " SET BLISTER_GUID =  ("
                .Cmd.CommandText &= "            SELECT BLISTER_GUID As GUID"
                .Cmd.CommandText &= "            FROM LTCBLSTR_DETAIL a"
                .Cmd.CommandText &= "            WHERE a.PRN_KEY_ID = LTCBLSTR_PRN.prn_key_id"
                .Cmd.CommandText &= "            UNION"
                .Cmd.CommandText &= "            SELECT OTH_GUID As GUID"
                .Cmd.CommandText &= "            FROM OTHER_DETAIL b"
                .Cmd.CommandText &= "            WHERE b.PRN_KEY_ID = LTCBLSTR_PRN.prn_key_id)"
                .Cmd.CommandText &= " WHERE BLISTER_GUID = ''"
                Try
                    .Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, .Cmd.CommandText, ex.Message)
                    Set_PRN_Blister_GUID.Add("Error setting PRN Blister_GUID : " & ex.Message)
                End Try

                .Trx.Commit()
            End With


            Connector.Conn.Close()
        End If
        Connector.Dispose()


    End Function

    ''' <summary>
    ''' Returns False and rolls back all the updates when any of them fails.
    ''' </summary>
    Public Function Renumber_Security_ID() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Renumber_Security_ID = True

        If OpenConnection2(Connector.Conn, SECURITY_DB, False, True) Then
            With Connector
                Try
                    .Cmd = .Conn.CreateCommand
                    ' All the updates share one transaction, so if any of them fails, none is
                    ' kept. Users, roles and their links are shifted together or not at all.
                    .Trx = .Conn.BeginTransaction
                    .Cmd.Transaction = .Trx

                    ' Shifts user IDs 4 to 99 up by 100, so 5 becomes 105, while 3 and 100 are
                    ' left alone. The tables below use the same range and offset, so the links
                    ' between users, roles and functions still match.
                    .Cmd.CommandText = " UPDATE USERS" + _
                                       " SET USER_ID = USER_ID + 100" + _
                                       " WHERE USER_ID > 3" + _
                                       " AND USER_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    ' USER_ID and ROLE_ID are shifted in two statements, each by its own range
                    ' test.
                    .Cmd.CommandText = " UPDATE USER_BY_ROLES" + _
                                       " SET USER_ID = USER_ID + 100" + _
                                       " WHERE USER_ID > 3" + _
                                       " AND USER_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    .Cmd.CommandText = " UPDATE USER_BY_ROLES" + _
                                       " SET ROLE_ID = ROLE_ID + 100" + _
                                       " WHERE ROLE_ID > 3" + _
                                       " AND ROLE_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    .Cmd.CommandText = " UPDATE ROLES" + _
                                       " SET ROLE_ID = ROLE_ID + 100" + _
                                       " WHERE ROLE_ID > 3" + _
                                       " AND ROLE_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    ' Function-to-role links are shifted last, with the same range, so that they
                    ' follow the new role IDs.
                    .Cmd.CommandText = " UPDATE FUNCTION_BY_ROLES" + _
                                       " SET ROLE_ID = ROLE_ID + 100" + _
                                       " WHERE ROLE_ID > 3" + _
                                       " AND ROLE_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    .Trx.Commit()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, .Cmd.CommandText, ex.Message)
                    Renumber_Security_ID = False
                    .Trx.Rollback()
                End Try
            End With

            Connector.Conn.Close()
        End If

        Connector.Dispose()

    End Function

    ''' <summary>
    ''' Same renumbering as Renumber_Security_ID but on the dispenser security database, with the
    ''' lower bound at 1 instead of 3. IDs 2 to 99 move up by 100, so 2 becomes 102 and 1 stays.
    ''' </summary>
    Public Function Renumber_LTC_Security_ID() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Renumber_LTC_Security_ID = True

        If OpenConnection2(Connector.Conn, Dispenser_Security_DB, False, True) Then
            Try
                With Connector
                    .Cmd = .Conn.CreateCommand
                    .Trx = .Conn.BeginTransaction
                    .Cmd.Transaction = .Trx

                    .Cmd.CommandText = " UPDATE USERS" + _
                                       " SET USER_ID = USER_ID + 100" + _
                                       " WHERE USER_ID > 1" + _
                                       " AND USER_ID < 100 "

                    .Cmd.ExecuteNonQuery()

                    .Cmd.CommandText = " UPDATE USER_BY_ROLES" + _
                                       " SET USER_ID = USER_ID + 100" + _
                                       " WHERE USER_ID > 1" + _
                                       " AND USER_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    .Cmd.CommandText = " UPDATE USER_BY_ROLES" + _
                                       " SET ROLE_ID = ROLE_ID + 100" + _
                                       " WHERE ROLE_ID > 1" + _
                                       " AND ROLE_ID < 100"
                    .Cmd.ExecuteNonQuery()


                    .Cmd.CommandText = " UPDATE ROLES" + _
                                       " SET ROLE_ID = ROLE_ID + 100" + _
                                       " WHERE ROLE_ID > 1" + _
                                       " AND ROLE_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    .Cmd.CommandText = " UPDATE FUNCTION_BY_ROLES" + _
                                       " SET ROLE_ID = ROLE_ID + 100" + _
                                       " WHERE ROLE_ID > 1" + _
                                       " AND ROLE_ID < 100"
                    .Cmd.ExecuteNonQuery()

                    .Trx.Commit()
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector.Cmd.CommandText, ex.Message)
                Renumber_LTC_Security_ID = False
                Connector.Trx.Rollback()
            End Try
            Connector.Conn.Close()
        End If

        ' USER_BY_UNIT lives in another database, so this update runs on its own connection and
        ' outside the transaction above. It runs even when the security updates were rolled back,
        ' and either failure makes the function return False.
        If OpenConnection2(Connector.Conn, Dispenser_CFG_DB, False, True) Then
            Try
                With Connector
                    .Cmd = .Conn.CreateCommand
                    ' The range and offset must match the USERS update above, or unit assignments
                    ' would point to user IDs that no longer exist.
                    .Cmd.CommandText = " UPDATE USER_BY_UNIT" + _
                                       " SET USER_ID = USER_ID + 100" + _
                                       " WHERE USER_ID > 1" + _
                                       " AND USER_ID < 100"
                    .Cmd.ExecuteNonQuery()
                End With
            Catch ex As Exception
                Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, Connector.Cmd.CommandText, ex.Message)
                Renumber_LTC_Security_ID = False
            End Try
            Connector.Conn.Close()
        End If

        Connector.Dispose()
    End Function

    ''' <summary>
    ''' Renames 'Default' configuration, colour-set and intake names to standard ones across
    ''' CMN_CONFIG, FACILITIES, INT_TIMES and CONFIG. The outer Try has only a Finally, so an
    ''' exception from the first four updates leaves the method and reaches the caller, and the
    ''' connector is still disposed.
    ''' </summary>
    Public Sub Change_Default_To_Standard_Cfg()
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Try
        If OpenConnection2(Connector.Conn, Config_DataBase, True, False) Then

            With Connector
                .Cmd = .Conn.CreateCommand

                ' Color and intake set names 'Default' become 'Zentaza', and facility
                ' configuration and intake entries become '-- Standard --'. That is also the name
                ' Read_F_Line uses when a line gives no specific configuration.
                .Cmd.CommandText = " UPDATE CMN_CONFIG SET VALUECHAR = 'Zentaza'"
                .Cmd.CommandText &= " WHERE VALUECHAR = 'Default'"
                .Cmd.CommandText &= " And Item in ('COLOR SET NAME','INT COLOR SET')"
                .Cmd.ExecuteNonQuery()

                ' Facility configuration and facility intake entries are renamed in two
                ' statements, each limited to its own ITEM.
                .Cmd.CommandText = " UPDATE FACILITIES Set VALUECHAR = '-- Standard --'"
                .Cmd.CommandText &= " WHERE VALUECHAR = 'Default'"
                .Cmd.CommandText &= " And Item = 'FAC CONFIG'"
                .Cmd.ExecuteNonQuery()

                .Cmd.CommandText = " UPDATE FACILITIES SET VALUECHAR = '-- Standard --'"
                .Cmd.CommandText &= " WHERE VALUECHAR = 'Default'"
                .Cmd.CommandText &= " And Item = 'FAC INTAKE'"
                .Cmd.ExecuteNonQuery()

                ' INT_TIMES gets the same set name as CMN_CONFIG, so intake and colour sets keep
                ' matching after the rename.
                .Cmd.CommandText = " UPDATE INT_TIMES SET VALUECHAR = 'Zentaza'"
                .Cmd.CommandText &= " WHERE VALUECHAR = 'Default'"
                .Cmd.CommandText &= " And Item in ('INTAKE NAME','INT COLOR SET')"
                .Cmd.ExecuteNonQuery()

                ' Only this rename has its own Catch. Its failure is reported and the method goes
                ' on, while failures in the statements above it are not caught here.
                .Cmd.CommandText = " UPDATE CONFIG SET VALUECHAR = '#5 - Med Photos Small' WHERE VALUECHAR = '#5 - Med Photos'"
                Try
                    .Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, .Cmd.CommandText, ex.Message)
                End Try
            End With

            Connector.Conn.Close()
        End If


        Finally
        Connector.Dispose()
        End Try



    End Sub

    ''' <summary>
    ''' Applies the same 'Default' renames to the PATIENT table of the manual-interface database,
    ''' and rewrites the language code 'GR' to 'EL'. Exceptions reach the caller, and the Finally
    ''' still disposes the connector.
    ''' </summary>
    Public Sub Change_Default_To_Standard_MI()
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        Try
        If OpenConnection2(Connector.Conn, Manual_Interface_DataBase, True, False) Then

            With Connector
                .Cmd = .Conn.CreateCommand

                ' The intake-times name written here is the same one the config migration writes
                ' into INT_TIMES, so patient rows keep pointing to an existing set.
                .Cmd.CommandText = " UPDATE PATIENT SET INTAKE_TIMES = 'Zentaza'"
                .Cmd.CommandText &= " where INTAKE_TIMES = 'Default'"
                .Cmd.ExecuteNonQuery()

                ' '-- Standard --' matches the facility configuration name and the default
                ' Read_F_Line gives when a line has no specific configuration.
                .Cmd.CommandText = " UPDATE PATIENT SET CONFIG_NAME = '-- Standard --'"
                .Cmd.CommandText &= " where CONFIG_NAME = 'Default'"
                .Cmd.ExecuteNonQuery()

                .Cmd.CommandText = " UPDATE PATIENT SET LANGUAGE = 'EL' WHERE LANGUAGE = 'GR'"
                .Cmd.ExecuteNonQuery()
            End With
            Connector.Conn.Close()
        End If


        Finally
        Connector.Dispose()
        End Try

    End Sub

#End Region
End Class
