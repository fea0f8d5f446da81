' Stores language labels and works out medication intake-time schedules for SQL_Cls.
' Save_Modified_Languages replaces every LANGUAGE row in CMN_CONFIG within one transaction,
' packing each language into a single colon-joined VALUECHAR. Add_Default_Languages can top up a
' list with French, Spanish and English before that save. The two intake finders build a HOA_Times
' in layers, each later source overwriting the earlier one: built-in times, then a facility or
' default schedule, then a patient-specific schedule from Search_Med_Intake_Times. Get_Info is a
' comma tokenizer that consumes its ByRef line, and Refresh_Man_Config merges one grid-column
' setting by name.
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports System.Collections.Concurrent
Imports System.Runtime.CompilerServices
Imports Zentaza
Imports Common.Utility_Cls
Imports Common.MySQL_Cls
Imports Common.MDB_Cls
Imports Common.SQLite_Cls
Imports System.Data.SQLite
Imports System.Data.SQLite.SQLiteProviderFactory
Imports System.Data.SqlClient
Imports Non_SQL

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' Each language becomes one row whose VALUECHAR holds Abbrev, AM, PM, SP, HS, PRN, Unused and
    ''' Full text in that order, joined by ':'. VALUEINT stores the list index, so position 0 is the
    ''' first entry. All statements are built before any connection is opened.
    ''' </summary>
    Public Sub Save_Modified_Languages(ByVal Lng_List As List(Of Language_Struc))
        Dim SqlStr As String = ""
        Dim Stmts As New List(Of String)
        For i = 0 To Lng_List.Count - 1
            SqlStr = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('LANGUAGE','"
            ' Single quotes are doubled so that a value such as L'heure stays inside the SQL
            ' string literal.
            SqlStr &= Lng_List(i).Abbrev.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).AM_Long.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).PM_Long.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).SP_Long.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).HS_Long.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).PRN_Text.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).Unused_Text.Replace("'", "''") & ":"
            SqlStr &= Lng_List(i).Full.Replace("'", "''")
            SqlStr &= "'," & i.ToString & ",'N')"
            Stmts.Add(SqlStr)
        Next

        Dim SQL As New SQL_Connectors(1)
        ' If the connection cannot be opened, nothing is deleted or inserted and the method
        ' returns quietly after disposing.
        If OpenConnection2(SQL.Conn, Config_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand

            Try
                SQL.Trx = SQL.Conn.BeginTransaction()
                SQL.Cmd.Transaction = SQL.Trx
                ' All existing LANGUAGE rows are cleared in the same transaction as the inserts,
                ' so the table ends up holding exactly Lng_List.
                SQL.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'LANGUAGE'"
                SQL.Cmd.ExecuteNonQuery()

                For i = 0 To Stmts.Count - 1
                    SQL.Cmd.CommandText = Stmts.Item(i)
                    SQL.Cmd.ExecuteNonQuery()
                Next
                SQL.Trx.Commit()
            Catch ex As Exception
                ' Rolling back also undoes the earlier DELETE, so the old language rows survive a
                ' failed insert. Disposal happens here because the rethrow skips the Dispose after
                ' End If.
                If SQL.Trx IsNot Nothing Then SQL.Trx.Rollback()
                SQL.Dispose()
                Throw
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()

    End Sub

    ''' <summary>
    ''' Appends whichever of FR, ES and EN is missing to the end of the caller's list, matching
    ''' Abbrev case- and space-insensitively. It returns that same list object, so the caller's list
    ''' is changed as well. Languages already present keep their stored text.
    ''' </summary>
    Public Function Add_Default_Languages(ByVal Languages As List(Of Language_Struc)) As List(Of Language_Struc)
        Dim Temp As New List(Of Language_Struc)
        Dim Lng_Temp As New Language_Struc
        Lng_Temp.Abbrev = "FR"
        Lng_Temp.Full = "French"
        Lng_Temp.AM_Long = "Matin"
        Lng_Temp.PM_Long = "Midi"
        Lng_Temp.SP_Long = "Souper"
        Lng_Temp.HS_Long = "Coucher"
        Lng_Temp.PRN_Text = "Au Besoin"
        Lng_Temp.Unused_Text = "-- Non Utilisé --"
        Temp.Add(Lng_Temp)

        Lng_Temp.Abbrev = "ES"
        Lng_Temp.Full = "Spanish"
        Lng_Temp.AM_Long = "Mañana"
        Lng_Temp.PM_Long = "Mediodía"
        Lng_Temp.SP_Long = "Tarde"
        Lng_Temp.HS_Long = "Acostarse"
        Lng_Temp.PRN_Text = "Según sea necesario"
        Lng_Temp.Unused_Text = "-- No Usado --"
        Temp.Add(Lng_Temp)

        Lng_Temp.Abbrev = "EN"
        Lng_Temp.Full = "English"
        Lng_Temp.AM_Long = "Morning"
        Lng_Temp.PM_Long = "Noon"
        Lng_Temp.SP_Long = "Evening"
        Lng_Temp.HS_Long = "Bedtime"
        Lng_Temp.PRN_Text = "Take As Needed"
        Lng_Temp.Unused_Text = "--  UNUSED  --"
        Temp.Add(Lng_Temp)

        For i = 0 To Temp.Count - 1
            ' Add_It turns True when a match is found, and only entries that stay False are
            ' appended.
            Dim Add_It As Boolean = False
            For j = 0 To Languages.Count - 1
                If Languages(j).Abbrev.ToUpper.Trim = Temp(i).Abbrev.ToUpper.Trim Then
                    Add_It = True
                    Exit For
                End If
            Next
            If Add_It = False Then
                Languages.Add(Temp(i))
            End If
        Next
        Return Languages
    End Function

    ''' <summary>
    ''' Removes the first comma-separated field from Line and returns True if the trimmed field is
    ''' non-empty. Example: with "ab, c,d", three calls give "ab", "c" and "d", and Line ends as "".
    ''' An empty Line leaves RetVal as "" and returns False.
    ''' </summary>
    Public Function Get_Info(ByRef Line As String, ByRef RetVal As String, Optional ByVal Max_Length As Integer = -1) As Boolean
        RetVal = ""
        If Line.Length > 0 Then
            Dim Pos As Long = Line.IndexOf(",")
            ' A Pos of 0 means an empty field, which is handled by the leading-comma branch below.
            ' A Pos of -1 means the rest of the line is the last field.
            If Pos > 0 Then
                RetVal = Line.Substring(0, CInt(Pos))
                Line = Line.Substring(CInt(Pos + 1), CInt(Len(Line) - Pos - 1))
            Else
                If Line.Chars(0) = "," Then
                    Line = Line.Substring(1, Len(Line) - 1)
                Else
                    RetVal = Line
                    Line = ""
                End If
            End If
            ' Escaped commas are decoded only after the split, so "a&44;b,c" yields "a,b" and
            ' leaves "c" in Line.
            RetVal = RetVal.Trim.Replace("&44;", ",").Replace("&comma", ",").Replace("&COMMA", ",").Replace("�", "  ").Replace(ChrW(149), "  ")
        End If
        ' Truncation applies after trimming and decoding. A Max_Length of zero or less, including
        ' the default -1, disables it.
        If RetVal.Length > Max_Length And Max_Length > 0 Then
            RetVal = RetVal.Substring(0, Max_Length)
        End If
        Return (RetVal.Length > 0)
    End Function

    ''' <summary>
    ''' NDC, MedName and RxNo are used only as arguments to Search_Med_Intake_Times. An unknown
    ''' facility falls back to the schedule named "-- Standard --".
    ''' </summary>
    Public Function Find_Intake_Time_To_Use(ByVal Facility As String, ByVal FirstName As String, ByVal LastName As String,
                                            ByVal BirthDate As String, ByVal config As Common_Config_Struc, ByVal NDC As String,
                                            ByVal MedName As String, ByVal RxNo As String) As HOA_Times
        Dim Start_Time As DateTime = Now
        Dim Intake As String
        Dim retVal As HOA_Times
        Dim FIdx As Integer = -1
        ' These times survive only if no schedule name matches and no schedule has Defaut set.
        ' Their date part is one fixed day.
        retVal.Morning_Time = #1/1/2018 8:00:00 AM#
        retVal.Noon_Time = #1/1/2018 11:30:00 AM#
        retVal.Evening_Time = #1/1/2018 5:30:00 PM#
        retVal.Bedtime_Time = #1/1/2018 8:00:00 PM#
        For i = 0 To config.Facilities.Count - 1
            If config.Facilities.Item(i).Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim Then
                FIdx = i
                Exit For
            End If
        Next
        If FIdx >= 0 Then
            Intake = config.Facilities.Item(FIdx).Facility_Intake
        Else
            Intake = "-- Standard --"
        End If
        Dim Idx As Integer = -1
        ' There is no Exit For here, so when two schedules share a name the last one wins, whereas
        ' the later loops take the first match.
        For j = 0 To config.Intake_Times.Count - 1
            If config.Intake_Times.Item(j).Int_Name.ToUpper.Trim = Intake.ToUpper.Trim Then
                Idx = j
                retVal.Morning_Time = config.Intake_Times.Item(j).AM_Start_Time
                retVal.Noon_Time = config.Intake_Times.Item(j).PM_Start_Time
                retVal.Evening_Time = config.Intake_Times.Item(j).SP_Start_Time
                retVal.Bedtime_Time = config.Intake_Times.Item(j).HS_Start_Time
            End If
        Next
        ' The Defaut fallback runs only when no schedule name matched. It takes the first flagged
        ' schedule.
        If Idx = -1 Then
            For j = 0 To config.Intake_Times.Count - 1
                If config.Intake_Times.Item(j).Defaut Then
                    retVal.Morning_Time = config.Intake_Times.Item(j).AM_Start_Time
                    retVal.Noon_Time = config.Intake_Times.Item(j).PM_Start_Time
                    retVal.Evening_Time = config.Intake_Times.Item(j).SP_Start_Time
                    retVal.Bedtime_Time = config.Intake_Times.Item(j).HS_Start_Time
                    Exit For
                End If
            Next
        End If

        ' A patient-specific lookup needs both names to be non-blank. Otherwise the facility or
        ' default times are returned.
        If FirstName.Trim.Length > 0 And LastName.Trim.Length > 0 Then
            Intake = Search_Med_Intake_Times(FirstName, LastName, BirthDate, config.Interface_Name, NDC, MedName, RxNo)
            ' This comparison with "-- Standard --" is case-sensitive, while the eMAR variant
            ' compares uppercased strings.
            If Intake <> "-- Standard --" Then
                For j = 0 To config.Intake_Times.Count - 1
                    If config.Intake_Times.Item(j).Int_Name.ToUpper.Trim = Intake.ToUpper.Trim Then
                        retVal.Morning_Time = config.Intake_Times.Item(j).AM_Start_Time
                        retVal.Noon_Time = config.Intake_Times.Item(j).PM_Start_Time
                        retVal.Evening_Time = config.Intake_Times.Item(j).SP_Start_Time
                        retVal.Bedtime_Time = config.Intake_Times.Item(j).HS_Start_Time
                        Exit For
                    End If
                Next
            End If
        End If

        Log_Debug(System.Reflection.MethodInfo.GetCurrentMethod.Name, Start_Time, "")
        Return retVal
    End Function

    ''' <summary>
    ''' Unlike Find_Intake_Time_To_Use, there is no Defaut fallback here. A known facility's
    ''' eMAR_*_HOA strings give today's base times. An unknown facility gets 08:00, 12:00, 17:00 and
    ''' 21:00 today. A matching named schedule or the patient's schedule then overrides these.
    ''' </summary>
    Public Function Find_eMAR_Intake_Time_To_Use(ByVal Facility As String, ByVal FirstName As String, ByVal LastName As String,
                                                 ByVal BirthDate As String, ByVal config As Common_Config_Struc) As HOA_Times
        Dim Start_Time As DateTime = Now
        Dim Intake As String
        Dim retVal As HOA_Times
        Dim FIdx As Integer = -1

        For i = 0 To config.Facilities.Count - 1
            If config.Facilities.Item(i).Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim Then
                FIdx = i
                Exit For
            End If
        Next
        If FIdx >= 0 Then
            Intake = config.Facilities.Item(FIdx).Facility_Intake
            ' Today's date and the HOA text are joined with no separator to fit "yyyy-MM-ddHH:mm".
            ' Each eMAR_*_HOA value must therefore be exactly "HH:mm", such as "07:30", or
            ' ParseExact throws. Passing Nothing as the provider uses the current culture.
            retVal.Morning_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") &
                                                     config.Facilities(FIdx).eMAR_AM_HOA, "yyyy-MM-ddHH:mm", Nothing)
            retVal.Noon_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") &
                                                     config.Facilities(FIdx).eMAR_PM_HOA, "yyyy-MM-ddHH:mm", Nothing)
            retVal.Evening_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") &
                                                     config.Facilities(FIdx).eMAR_SP_HOA, "yyyy-MM-ddHH:mm", Nothing)
            retVal.Bedtime_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") &
                                                     config.Facilities(FIdx).eMAR_HS_HOA, "yyyy-MM-ddHH:mm", Nothing)
        Else
            Intake = "-- Standard --"
            retVal.Morning_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & "08:00", "yyyy-MM-ddHH:mm", Nothing)
            retVal.Noon_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & "12:00", "yyyy-MM-ddHH:mm", Nothing)
            retVal.Evening_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & "17:00", "yyyy-MM-ddHH:mm", Nothing)
            retVal.Bedtime_Time = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & "21:00", "yyyy-MM-ddHH:mm", Nothing)
        End If

        ' A facility whose intake is "-- Standard --" keeps its eMAR times. Otherwise, each
        ' schedule with a matching name overwrites them, and the last match wins.
        If Intake <> "-- Standard --" Then
            For j = 0 To config.Intake_Times.Count - 1
                If config.Intake_Times.Item(j).Int_Name.ToUpper.Trim = Intake.ToUpper.Trim Then
                    retVal.Morning_Time = config.Intake_Times.Item(j).AM_Start_Time
                    retVal.Noon_Time = config.Intake_Times.Item(j).PM_Start_Time
                    retVal.Evening_Time = config.Intake_Times.Item(j).SP_Start_Time
                    retVal.Bedtime_Time = config.Intake_Times.Item(j).HS_Start_Time
                End If
            Next
        End If

        If FirstName.Trim.Length > 0 And LastName.Trim.Length > 0 Then
            Intake = Search_Med_Intake_Times(FirstName, LastName, BirthDate, config.Interface_Name, "", "", "")
            ' Both sides are uppercased, so a result such as "-- STANDARD --" is also treated as
            ' no patient-specific schedule.
            If Intake.ToUpper <> "-- Standard --".ToUpper Then
                For j = 0 To config.Intake_Times.Count - 1
                    If config.Intake_Times.Item(j).Int_Name.ToUpper.Trim = Intake.ToUpper.Trim Then
                        retVal.Morning_Time = config.Intake_Times.Item(j).AM_Start_Time
                        retVal.Noon_Time = config.Intake_Times.Item(j).PM_Start_Time
                        retVal.Evening_Time = config.Intake_Times.Item(j).SP_Start_Time
                        retVal.Bedtime_Time = config.Intake_Times.Item(j).HS_Start_Time
                        Exit For
                    End If
                Next
            End If
        End If

        Log_Debug(System.Reflection.MethodInfo.GetCurrentMethod.Name, Start_Time, "")
        Return retVal
    End Function

    ''' <summary>
    ''' Finds the first entry whose Colname equals Man1.Colname, using an exact and case-sensitive
    ''' match. The entry is swapped for Man1 only when Replace is True; otherwise the list is left
    ''' unchanged. Man1 is appended only when no entry matches.
    ''' </summary>
    Public Sub Refresh_Man_Config(ByRef Man_Cfg As List(Of GridView_Struc),
                                         ByVal Man1 As GridView_Struc,
                                         Optional ByVal Replace As Boolean = False)
        For i = 0 To Man_Cfg.Count - 1
            If Man_Cfg.Item(i).Colname = Man1.Colname Then
                If Replace Then
                    ' Removing and then inserting at the same index keeps the column's position.
                    ' The method returns at once, so the changed list is never iterated again.
                    Man_Cfg.RemoveAt(i)
                    Man_Cfg.Insert(i, Man1)
                End If
                Return
            End If
        Next
        Man_Cfg.Add(Man1)
    End Sub


End Class
