' Seeds and maintains rows in the program's MySQL and local SQLite databases. It copies prescriber
' names from MEDS into PRESCRIBERS, syncs NEWS rows with image files on disk, opens a local SQLite
' file and removes its password, hands out the next patient ID and history file index from counter
' tables, and saves config items and web errors. Each method opens its own connector through
' OpenConnection2, or works on the SQLiteConnection it is given, then closes and disposes its own
' connector, so no connection is shared between calls. Most errors go to Send_Error and are
' swallowed, so callers get a default value instead of an exception. Save_Version relies on
' Save_Local_Config_Element.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

Partial Public Class SQL_Cls
    Implements IDisposable

#Region " Redirected Database "

    ''' <summary>
    ''' Runs only while PRESCRIBERS is empty. It reads distinct non-blank PRESCRIBER values from
    ''' MEDS, derives a title code and first and last names, drops duplicates, and writes four rows
    ''' per prescriber keyed by a 1-based number in VALUEINT. If MEDS does not exist, the GoTo
    ''' reaches the insert step with an empty list and the transaction commits nothing.
    ''' </summary>
    Public Sub Transfer_Prescribers_Config()
        ' Conn works on the config database that holds PRESCRIBERS, and Conn_I reads MEDS. Both
        ' are disposed at exit_sub on every path that gets past the declarations.
        Dim Conn As New SQL_Connectors(SQL_Connectors.Connector_Types.MySQL)
        Dim Conn_I As New SQL_Connectors(SQL_Connectors.Connector_Types.MySQL)
        Dim Names() As String
        Dim Prescs As New List(Of Presc_List_Struc)
        Dim Presc As Presc_List_Struc

        If OpenConnection2(Conn.Conn, Config_DataBase, False, True) = False Then GoTo exit_sub
        Try
            Conn.Cmd = Conn.Conn.CreateCommand
            Conn.Cmd.CommandText = " SELECT COUNT(*) FROM PRESCRIBERS"
            ' A nonzero count means PRESCRIBERS was already filled, and the method writes nothing.
            If CInt(Conn.Cmd.ExecuteScalar) = 0 Then
                If OpenConnection2(Conn_I.Conn, Manual_Interface_DataBase, False, True) = True Then
                    If DBMS_Table_Exists(Manual_Interface_DataBase, "MEDS") = False Then
                        GoTo Create_Prescribers
                    End If
                    Conn_I.Cmd = Conn_I.Conn.CreateCommand
                    Conn_I.Cmd.CommandText = " SELECT DISTINCT PRESCRIBER FROM MEDS WHERE PRESCRIBER <> ''"
                    Conn_I.Rdr = Conn_I.Cmd.ExecuteReader
                    Do While Conn_I.Rdr.Read = True
                        ' Upper-casing lets the all-uppercase title and suffix literals below
                        ' match any casing. Example: "dr. smith, john" becomes "DR. SMITH, JOHN",
                        ' where "DR." at index 0 gives title 3.
                        Dim Name As String = Conn_I.Rdr(0).ToString.ToUpper
                        Dim Title As Integer = 0
                        ' Order matters. The checks for a title at index 0 to 2 come before the
                        ' checks for the same title anywhere later, so a title near the start gets
                        ' 3 and one further in gets 4. The PHD checks also come before the MD
                        ' check.
                        If Name.IndexOf("DR.") >= 0 And Name.IndexOf("DR.") <= 2 Then
                            Title = 3
                        ElseIf Non_SQL.Title_Index(Name, "DR ") >= 0 And Non_SQL.Title_Index(Name, "DR ") <= 2 Then
                            Title = 3
                        ElseIf Non_SQL.Title_Index(Name, "DRA ") >= 0 And Non_SQL.Title_Index(Name, "DRA ") <= 2 Then
                            Title = 3
                        ElseIf Name.IndexOf("DOCTOR") >= 0 And Name.IndexOf("DOCTOR") <= 2 Then
                            Title = 3
                        ElseIf Name.IndexOf("DR.") > 0 Then
                            Title = 4
                        ElseIf Non_SQL.Title_Index(Name, "DR ") > 0 Then
                            Title = 4
                        ElseIf Non_SQL.Title_Index(Name, "DRA ") > 0 Then
                            Title = 4
                        ElseIf Name.IndexOf("DOCTOR") > 0 Then
                            Title = 4
                        ElseIf Name.IndexOf("PHD") > 0 Then
                            Title = 6
                        ElseIf Name.IndexOf("PH.D") > 0 Then
                            Title = 6
                        ElseIf Name.IndexOf(" MD") > 0 Or Name.IndexOf(" MD.") > 0 Then
                            Title = 5
                        ElseIf Name.IndexOf("MR.") > 0 Then
                            Title = 1
                        ElseIf Name.IndexOf("MRS.") > 0 Then
                            Title = 2
                        End If
                        Presc.Title = Title

                        ' Titles and suffixes are stripped wherever they occur, whichever title
                        ' code was chosen above.
                        Name = Name.Replace("DR.", "")
                        ' The \b anchor removes "DR " only at the start of a word, so a name such
                        ' as "ALEXANDR SMITH" keeps its letters.
                        Name = Regex.Replace(Name, "\bDR ", "")
                        Name = Regex.Replace(Name, "\bDRA ", "")
                        Name = Name.Replace("DOCTOR", "")
                        Name = Name.Replace("PHD", "")
                        Name = Name.Replace("PH.D", "")
                        Name = Name.Replace("JR.", "")
                        Name = Name.Replace("SR.", "")
                        ' The " MD." and " MD " forms are removed before the bare " MD", so the
                        ' longer forms are stripped whole.
                        Name = Name.Replace(" MD.", "")
                        Name = Name.Replace(" MD ", "")
                        Name = Name.Replace(" MD", "")
                        ' Collapses the runs of spaces left by the removals, so the space split
                        ' below sees single separators.
                        Do While Name.IndexOf("  ") >= 0
                            Name = Name.Replace("  ", " ")
                        Loop
                        Name = Name.Trim
                        ' Exactly one comma is read as "LAST, FIRST". Example: "SMITH, JOHN" gives
                        ' LastName SMITH and FirstName JOHN.
                        Names = Split(Name, ",")
                        If Names.Length = 2 Then
                            Presc.LastName = Names(0).Trim
                            Presc.FirstName = Names(1).Trim
                        Else
                            ' Without a usable comma, exactly two words are read as "FIRST LAST".
                            ' One word, or three or more, puts the whole text in FirstName with an
                            ' empty LastName. Example: "JOHN A SMITH" has three parts and is
                            ' dropped at the check below.
                            Names = Split(Name, " ")
                            If Names.Length = 2 Then
                                Presc.LastName = Names(1).Trim
                                Presc.FirstName = Names(0).Trim
                            ElseIf Name.Trim.Length > 0 Then
                                Presc.LastName = ""
                                Presc.FirstName = Name.Trim
                            Else
                                Presc.LastName = ""
                                Presc.FirstName = ""
                            End If
                        End If
                        ' Only names with both parts are kept, so single words and unsplittable
                        ' names never reach PRESCRIBERS.
                        If Presc.LastName.Trim.Length > 0 And Presc.FirstName.Trim.Length > 0 Then
                            Dim DoWNeeded As Boolean = False

                            ' Duplicates are matched on the exact first and last name only, so the
                            ' first title seen for a person is the one stored.
                            For i As Integer = 0 To Prescs.Count - 1
                                If Prescs(i).FirstName = Presc.FirstName And Prescs(i).LastName = Presc.LastName Then
                                    DoWNeeded = True
                                End If
                            Next
                            If DoWNeeded = False Then
                                Prescs.Add(Presc)
                            End If
                        End If
                    Loop
                    Conn_I.Rdr.Close()
                    Conn_I.Conn.Close()
                End If

Create_Prescribers:
                ' All inserts share one transaction, and the Catch rolls it back, so a failed
                ' insert leaves PRESCRIBERS empty and the next call tries again.
                Conn.Trx = Conn.Conn.BeginTransaction
                Conn.Cmd.Transaction = Conn.Trx

                For i As Integer = 0 To Prescs.Count - 1
                    ' Clearing stops the previous iteration's @LASTNAME and @FIRSTNAME parameters
                    ' from carrying over into this command.
                    Conn.Cmd.Parameters.Clear()
                    ' For the second prescriber this writes ('PRESC ID','',2), ('PRESC
                    ' TITLE','3',2), then the last-name and first-name rows with VALUEINT 2. The
                    ' title code is stored as text in VALUECHAR.
                    Conn.Cmd.CommandText = " INSERT INTO PRESCRIBERS ( ITEM, VALUECHAR, VALUEINT) VALUES ('PRESC ID',''," & (i + 1).ToString & ")"
                    Conn.Cmd.ExecuteNonQuery()
                    Conn.Cmd.CommandText = " INSERT INTO PRESCRIBERS ( ITEM, VALUECHAR, VALUEINT) VALUES ('PRESC TITLE','" & Prescs(i).Title.ToString & "'," & (i + 1).ToString & ")"
                    Conn.Cmd.ExecuteNonQuery()
                    Conn.Cmd.CommandText = " INSERT INTO PRESCRIBERS ( ITEM, VALUECHAR, VALUEINT) VALUES ('PRESC LASTNAME',@LASTNAME," & (i + 1).ToString & ")"
                    Conn.Cmd.Parameters.AddWithValue("@LASTNAME", Prescs(i).LastName)
                    Conn.Cmd.ExecuteNonQuery()
                    Conn.Cmd.CommandText = " INSERT INTO PRESCRIBERS ( ITEM, VALUECHAR, VALUEINT) VALUES ('PRESC FIRSTNAME',@FIRSTNAME," & (i + 1).ToString & ")"
                    Conn.Cmd.Parameters.AddWithValue("@FIRSTNAME", Prescs(i).FirstName)
                    Conn.Cmd.ExecuteNonQuery()
                Next
                Conn.Trx.Commit()

            Else
                'already set up
            End If
        Catch ex As Exception
            ' The CommandText sent is that of the statement that failed.
            Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
            If Conn.Trx IsNot Nothing Then Conn.Trx.Rollback()
        End Try
        ' Reached on both the filled and already-set-up paths; a failed open skips it through
        ' exit_sub.
        Conn.Conn.Close()

exit_sub:
        Conn.Dispose() : Conn_I.Dispose()
    End Sub

    ''' <summary>
    ''' Syncs the NEWS table in the stats database with files under DataDir\News whose names start
    ''' with NEWS. A number not yet in NEWS gets a row dated 1900-01-01 to 2099-12-31 with SHOW_IT
    ''' 'Y'. A number with exactly one shown row is deleted and reinserted with those defaults.
    ''' Numbers whose rows are hidden are left as they are.
    ''' </summary>
    Public Sub Set_News_List()

        Dim Conn As New SQL_Connectors(SQL_Connectors.Connector_Types.MySQL)
        Dim Nos As New List(Of Integer)
        Dim No As Integer
        Dim Cnt As Integer

        ' With no News folder or no files, the method returns before opening any connection.
        If My.Computer.FileSystem.DirectoryExists(DataDir & "\News") = False Then GoTo exit_Function

        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim Finfo As System.IO.FileInfo
        Files = My.Computer.FileSystem.GetFiles(DataDir & "\News")
        If Files.Count <= 0 Then GoTo exit_Function

        If OpenConnection2(Conn.Conn, Stats_DataBase, True, False) = False Then GoTo exit_Function
        Conn.Cmd = Conn.Conn.CreateCommand
        For i As Integer = 0 To Files.Count - 1
            Finfo = My.Computer.FileSystem.GetFileInfo(Files(i))
            ' Any name containing "99" is skipped, for example NEWS99.JPG or NEWS199.JPG.
            If Finfo.Name.ToUpper.StartsWith("NEWS") = True And Finfo.Name.Contains("99") = False Then
                ' The number is what remains after removing ".JPG" and "NEWS": "News12.jpg"
                ' becomes "NEWS12.JPG" and then 12. A non-numeric remainder, such as that of
                ' NEWS1.PNG, makes CInt throw here, outside the Try.
                No = CInt(Finfo.Name.ToUpper.Replace(".JPG", "").ToUpper.Replace("NEWS", ""))
                Try
                    Conn.Cmd.CommandText = " Select COUNT(*) FROM NEWS WHERE NO =" & No.ToString
                    Cnt = Conn.Cmd.ExecuteScalar
                    If Cnt = 0 Then
                        Conn.Cmd.CommandText = " INSERT INTO NEWS ( NO, START_DATE, END_DATE, SHOW_IT ) VALUES ( "
                        Conn.Cmd.CommandText &= No.ToString & ",'1900-01-01','2099-12-31','Y')"
                        Conn.Cmd.ExecuteNonQuery()
                    ElseIf Cnt > 0 Then
                        Conn.Cmd.CommandText = " SELECT COUNT(*) FROM NEWS WHERE SHOW_IT = 'Y' AND NO =" & No.ToString
                        Cnt = Conn.Cmd.ExecuteScalar
                        ' Only exactly one shown row triggers the reset; zero shown rows or
                        ' several leave the table unchanged.
                        If Cnt = 1 Then
                            ' The transaction covers only the DELETE and is committed before the
                            ' INSERT, so the reinsert runs on its own.
                            Conn.Trx = Conn.Conn.BeginTransaction()
                            Conn.Cmd.Transaction = Conn.Trx
                            Conn.Cmd.CommandText = " DELETE  FROM NEWS WHERE NO =" & No.ToString
                            Cnt = Conn.Cmd.ExecuteNonQuery()
                            Conn.Trx.Commit()
                            Conn.Cmd.CommandText = " INSERT INTO NEWS ( NO, START_DATE, END_DATE, SHOW_IT ) VALUES ( "
                            Conn.Cmd.CommandText &= No.ToString & ",'1900-01-01','2099-12-31','Y')"
                            Conn.Cmd.ExecuteNonQuery()
                        End If
                    End If
                Catch Ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, Ex.Message)
                End Try
            End If
        Next 'i
        Conn.Conn.Close()
exit_Function:
        Conn.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the path as DataDir\DB.DB3, or DBLoc\DB.db3 when DBLoc is given. A connection in any
    ''' state other than Closed returns True at once, with its connection string untouched.
    ''' </summary>
    Public Function OpenConnection_Local_UnEncrypted(ByRef Conn As System.Data.SQLite.SQLiteConnection, ByVal DB As String, Optional ByVal DBLoc As String = Nothing) As Boolean
        Dim Loc As String
        If DBLoc Is Nothing Then
            Loc = DataDir & "\" & DB & ".DB3"
        Else
            Loc = DBLoc & "\" & DB & ".db3"
        End If

        If Conn.State <> ConnectionState.Closed Then
            OpenConnection_Local_UnEncrypted = True
            Exit Function
        End If
        Conn.ConnectionString = "Data Source=" & Loc
        Dim MyCommand As New System.Data.SQLite.SQLiteCommand
        Try
            Conn.Open()
            MyCommand = Conn.CreateCommand
            ' Running a query makes SQLite read the file, so a file that is not a plain database
            ' fails here with NotADb instead of later.
            MyCommand.CommandText = "SELECT COUNT(*) FROM SQLITE_MASTER"
            MyCommand.ExecuteScalar()
            MyCommand.Dispose()
            OpenConnection_Local_UnEncrypted = True
        Catch ex As System.Data.SQLite.SQLiteException
            If ex.ErrorCode = SQLiteErrorCode.NotADb Then
                Try
                    MyCommand.Dispose()
                    Conn.Close()
                    ' Retries with SQLite_Password. ChangePassword("") then removes the password,
                    ' so the file opens without one afterwards. The connection is left open.
                    Conn.ConnectionString &= ";Version=3;" & "Password=" & SQLite_Password & ";"
                    Conn.Open()
                    Conn.ChangePassword("")
                    OpenConnection_Local_UnEncrypted = True
                    Exit Function
                Catch ex2 As Exception
                    'already encrypted
                    OpenConnection_Local_UnEncrypted = False
                    Exit Function
                End Try
            End If
            ' Any other SQLite error returns False. Exceptions that are not SQLiteException are
            ' not caught here.
            OpenConnection_Local_UnEncrypted = False
        End Try
    End Function
    ''' <summary>
    ''' Returns the next patient ID. It is the larger of NEXTID's maximum plus one and PATIENT's
    ''' maximum IDNO plus one, all in one transaction. Example: NEXTID 41 and PATIENT maximum 39
    ''' give 42. NEXTID is then set to 42 and a NEXTPILL row (42, 0) is added.
    ''' </summary>
    Public Function Get_Next_IDNO() As Integer
        Dim Conn As New SQL_Connectors(SQL_Connectors.Connector_Types.MySQL)
        Dim Ret As Integer = 0
        Dim A As Integer = 0
        Dim B As Boolean = 0

        If OpenConnection2(Conn.Conn, Manual_Interface_DataBase, True, False) = False Then GoTo Exit_Function
        Conn.Cmd = Conn.Conn.CreateCommand
        Conn.Trx = Conn.Conn.BeginTransaction
        Conn.Cmd.Transaction = Conn.Trx
        Conn.Cmd.CommandText = "Select MAX(IDNO) FROM NEXTID"
        Try
            ' When NEXTID is empty, MAX returns DBNull and adding 1 throws, which sends control to
            ' the fallback below.
            Ret = Conn.Cmd.ExecuteScalar + 1
            Conn.Cmd.CommandText = "Select MAX(IDNO) FROM PATIENT"
            ' An empty PATIENT (NULL) keeps NEXTID's number: an ID handed out to a cancelled New is not reused.
            Ret = Math.Max(Val(Conn.Cmd.ExecuteScalar.ToString) + 1, Ret)
        Catch ex As Exception

            ' B records that NEXTID could not be read, so it is rebuilt by delete and insert
            ' below. An UPDATE would change nothing in an empty table.
            B = True
            Try
                Conn.Cmd.CommandText = "Select COUNT(*) FROM PATIENT"
                A = Conn.Cmd.ExecuteScalar()
                If A > 0 Then
                    Conn.Cmd.CommandText = "Select MAX(IDNO) FROM PATIENT"
                    Ret = Conn.Cmd.ExecuteScalar + 1
                Else
                    Ret = 1
                End If
            Catch Excep As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
                ' If PATIENT cannot be read either, the user is shown a message and Ret becomes A
                ' + 1. A is the patient count if it was read, otherwise 0, which gives 1.
                MsgBox("Error Fetching Next Patient ID No" & vbCrLf & "Error : " & Excep.Message)
                Ret = A + 1
            End Try
        End Try

        Try
            If B = True Then
                Conn.Cmd.CommandText = "DELETE FROM NEXTID"
                A = Conn.Cmd.ExecuteNonQuery()
                Conn.Cmd.CommandText = "INSERT INTO NEXTID VALUES (" & Ret.ToString & ")"
                A = Conn.Cmd.ExecuteNonQuery()
            Else
                Conn.Cmd.CommandText = "UPDATE NEXTID SET IDNO =" & Ret.ToString
                A = Conn.Cmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            ' If the UPDATE fails, NEXTID is rebuilt the same way as on the B path.
            Conn.Cmd.CommandText = "DELETE FROM NEXTID"
            A = Conn.Cmd.ExecuteNonQuery()
            Conn.Cmd.CommandText = "INSERT INTO NEXTID VALUES (" & Ret.ToString & ")"
            A = Conn.Cmd.ExecuteNonQuery()
        End Try

        ' Every ID handed out gets a NEXTPILL row starting at PILL_NO 0. It is committed together
        ' with the NEXTID change.
        Conn.Cmd.CommandText = "INSERT INTO NEXTPILL(IDNO, PILL_NO) VALUES (" & Ret.ToString & ",0)"
        A = Conn.Cmd.ExecuteNonQuery()

        Conn.Trx.Commit()
        Conn.Conn.Close()
Exit_Function:
        Conn.Dispose()

        ' Returns 0 when the manual interface database cannot be opened.
        Return Ret
    End Function

    ''' <summary>
    ''' Returns the next history file index from NEXT_INDEX in the history database. When NEXT_INDEX
    ''' cannot be read, it falls back to HISTORY's largest FILENAME that does not start with "C:",
    ''' plus one, or to 1 when HISTORY is empty or unreadable.
    ''' </summary>
    Public Function Get_Next_FileIndex() As Integer
        Dim Conn As New SQL_Connectors(SQL_Connectors.Connector_Types.MySQL)
        Dim Ret As Integer = 0
        Dim Atmtps As Integer = 0
        Dim B As Boolean = 0

Try_TPS:
        If OpenConnection2(Conn.Conn, History_DataBase, True, False) = False Then GoTo Exit_Function
        Conn.Cmd = Conn.Conn.CreateCommand
        Conn.Cmd.CommandText = " SELECT MAX(INDEX_NO) FROM NEXT_INDEX"
        Try
            Ret = Conn.Cmd.ExecuteScalar + 1
        Catch ex As Exception

            B = True
            Try
                Conn.Cmd.CommandText = "SELECT COUNT(*) FROM HISTORY"
                If CInt(Conn.Cmd.ExecuteScalar) > 0 Then
                    Conn.Cmd.CommandText = " SELECT MAX(FILENAME) FROM HISTORY WHERE FILENAME NOT LIKE 'C:%'"
                    ' MAX(FILENAME) comes back as an object and is added to through late binding.
                    ' A value that cannot be added to throws into the inner Catch, which sets 1.
                    Ret = Conn.Cmd.ExecuteScalar + 1
                Else
                    Ret = 1
                End If
            Catch Excep As Exception
                Ret = 1
            End Try
        End Try

        Try
            Conn.Trx = Conn.Conn.BeginTransaction
            Conn.Cmd.Transaction = Conn.Trx
            ' As in Get_Next_IDNO, an unreadable counter is rebuilt by delete and insert, and a
            ' readable one is updated in place.
            If B = True Then
                Conn.Cmd.CommandText = " DELETE FROM NEXT_INDEX"
                Conn.Cmd.ExecuteNonQuery()
                Conn.Cmd.CommandText = " INSERT INTO NEXT_INDEX VALUES (" & Ret.ToString & ")"
                Conn.Cmd.ExecuteNonQuery()
            Else
                Conn.Cmd.CommandText = " UPDATE NEXT_INDEX SET INDEX_NO =" & Ret.ToString
                Conn.Cmd.ExecuteNonQuery()
            End If
            Conn.Trx.Commit()
        Catch ex As Exception
            ' Atmtps counts failed writes. The sixth failure is the only one reported through
            ' Send_Error.
            Atmtps += 1
            If Atmtps = 6 Then Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
            Try
                Conn.Trx.Rollback()
            Catch ex2 As Exception
            End Try
        End Try


        Conn.Conn.Close()
        ' While Atmtps is between 1 and 5, control jumps back to Try_TPS, which reopens the
        ' connection and recomputes Ret from the counter. At 6 it falls through and returns the
        ' last Ret.
        If Atmtps > 0 And Atmtps <= 5 Then GoTo Try_TPS


Exit_Function:
        Conn.Dispose()
        Return Ret
    End Function

    Public Function Save_Version(ByVal Version As String, ByVal Max_Version As String) As Boolean

        ' VERSION is always saved locally, and the result of that save is not checked, so the
        ' function returns True whatever happens.
        Save_Local_Config_Element("VERSION", Version, 0, "Y")
        ' Version and Max_Version compare as version numbers ("10.0" is above "9.1"); an empty
        ' Max_Version counts as lower. MAX VERSION is written only when the application's major
        ' version is 10 or more.
        If My.Application.Info.Version.Major >= 10 And (Max_Version = "" OrElse New Version(Version) >= New Version(Max_Version)) Then
            Save_Common_Config_Element("MAX VERSION", Version, 0, "Y")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Replaces one LCL_CONFIG item by deleting its rows and inserting a new row with CONFIG_NO -1
    ''' in one transaction. Single quotes are doubled for the SQL literals, so "O'NEIL" is written
    ''' as 'O''NEIL'. Returns False when the database cannot be opened or either statement fails.
    ''' </summary>
    Public Function Save_Local_Config_Element(Item As String, ValueChar As String, ValueInt As Integer, Keep As String) As Boolean
        Dim ST As DateTime = Now
        Dim Conn As New SQLite_Connectors(SQL_Connectors.Connector_Types.SQLite)
        Dim Bool As Boolean = True

        If OpenConnection2(Conn.Conn, Local_Config_DataBase, True, True) Then
            Conn.Cmd = Conn.Conn.CreateCommand()
            Conn.Transaction = Conn.Conn.BeginTransaction()
            Conn.Cmd.Transaction = Conn.Transaction
            Conn.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = '" & Item.Replace("'", "''") & "'"
            Try
                Conn.Cmd.ExecuteNonQuery()
                ' The DELETE is committed with the INSERT below, so a failed INSERT keeps the item.
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
                Bool = False
            End Try
            If Bool Then
                Try
                    Conn.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) " & " VALUES ('"
                    Conn.Cmd.CommandText &= Item.Replace("'", "''") & "','"
                    Conn.Cmd.CommandText &= ValueChar.Replace("'", "''") & "',"
                    Conn.Cmd.CommandText &= ValueInt.ToString & ",'"
                    Conn.Cmd.CommandText &= Keep.Replace("'", "''") & "',-1)"
                    Conn.Cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
                    Bool = False
                End Try
            End If
            ' On failure the rollback keeps the old row. Errors from the rollback itself are
            ' ignored.
            If Bool = False Then
                Try
                    Conn.Transaction.Rollback()
                Catch ex As Exception
                End Try
            Else
                Conn.Transaction.Commit()
            End If
            Conn.Conn.Close()
        Else
            Bool = False
        End If
        Conn.Dispose()
        ' Log_Debug receives the start time taken on entry, on success and failure alike.
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, ST, "")
        Return Bool
    End Function

    ''' <summary>
    ''' Removes every WEB_ERROR row recorded for the given thread. A failed delete is reported and
    ''' swallowed.
    ''' </summary>
    Public Sub Delete_Local_Web_Error(Thread As String)
        Dim ST As DateTime = Now

        Dim Conn As New SQLite_Connectors(SQL_Connectors.Connector_Types.SQLite)

        If OpenConnection2(Conn.Conn, Error_DataBase, True, True) = True Then
            Conn.Cmd = Conn.Conn.CreateCommand()
            Conn.Cmd.CommandText = "DELETE FROM WEB_ERROR WHERE THREAD = '" & Thread.Replace("'", "''") & "'"
            Try
                Conn.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
            End Try
            Conn.Conn.Close()
        End If
        Conn.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, ST, "")
    End Sub

    ''' <summary>
    ''' Counts repeats of the same web error instead of adding rows. The UPDATE raises CNT and
    ''' TO_TSTMP on rows with the same Method whose ERROR starts with Err. Example: a stored
    ''' "Timeout after 30s" matches a new Err "Timeout" through LIKE 'Timeout%', and its CNT goes
    ''' from 3 to 4. Thread is not part of the match.
    ''' </summary>
    Public Sub Save_Local_Web_Error(Thread As String, Method As String, Err As String, Arguments As String)
        Dim ST As DateTime = Now
        Dim Conn As New SQLite_Connectors(SQL_Connectors.Connector_Types.SQLite)
        Dim Rows_Effected As Integer = 0

        If OpenConnection2(Conn.Conn, Error_DataBase, True, True) Then
            Conn.Cmd = Conn.Conn.CreateCommand()
            Conn.Cmd.CommandText = "UPDATE WEB_ERROR SET CNT = CNT + 1, "
            ' The yyyy-MM-dd HH:mm:ss text format makes the stored timestamps sort in time order
            ' as strings.
            Conn.Cmd.CommandText &= " TO_TSTMP = '" & Format(Now(), "yyyy-MM-dd HH:mm:ss") & "'"
            Conn.Cmd.CommandText &= " WHERE METHOD = '" & Method.Replace("'", "''") & "' AND ERROR LIKE '" & Err.Replace("'", "''") & "%'"
            Try
                Rows_Effected = Conn.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
            End Try

            ' Zero rows affected, including a failed UPDATE, adds a new row with CNT 1 and both
            ' timestamps set to now.
            If Rows_Effected = 0 Then
                Try
                    Conn.Cmd.CommandText = "INSERT INTO WEB_ERROR (THREAD, METHOD, ERROR, ARG, FROM_TSTMP, TO_TSTMP, CNT) VALUES ('"
                    Conn.Cmd.CommandText &= Thread.Replace("'", "''") & "','"
                    Conn.Cmd.CommandText &= Method.Replace("'", "''") & "','"
                    Conn.Cmd.CommandText &= Err.Replace("'", "''") & "','"
                    Conn.Cmd.CommandText &= Arguments.Replace("'", "''") & "','"
                    Conn.Cmd.CommandText &= Format(Now(), "yyyy-MM-dd HH:mm:ss") & "','"
                    Conn.Cmd.CommandText &= Format(Now(), "yyyy-MM-dd HH:mm:ss") & "',1)"
                    Rows_Effected = Conn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
                End Try
            End If

            If Rows_Effected > 0 Then
                Try
                    ' When a row was written, an ERROR.LOG containing "Errors!" is created if none
                    ' exists yet. An existing file is left unchanged, and file errors are ignored.
                    If My.Computer.FileSystem.FileExists(DataDir & "\ERROR.LOG") = False Then
                        Dim sw1 As New System.IO.StreamWriter(DataDir & "\ERROR.LOG", True)
                        sw1.WriteLine("Errors!")
                        sw1.Close()
                        sw1.Dispose()
                    End If
                Catch ex As Exception

                End Try
            End If

            Conn.Conn.Close()
        End If
        Conn.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, ST, "")
    End Sub
#End Region

End Class
