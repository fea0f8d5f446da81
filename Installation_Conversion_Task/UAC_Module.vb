Imports System.Collections.ObjectModel
Imports System.Data.SQLite
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports Common
Imports Common.Non_SQL
Imports Microsoft.Win32


Imports MySql.Data.MySqlClient


''' <summary>
''' Holds shared state and one-off upgrade steps for the installation task. Each routine opens its
''' own connection through Common, changes one store (config, manual-interface, drug, stats or
''' security database, the registry or the data folder) and closes it again. Failures are mostly
''' caught and then ignored, shown in a message box or appended to Error_List rather than thrown.
''' </summary>
Module UAC_Module
    ''' <summary>
    ''' Set only by AddFileSecurity, to the text of the exception that stopped a permission change;
    ''' a later success does not reset it, so it keeps the last failure.
    ''' </summary>
    Public Error_Message As String
#Region "Common Functions"
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below receive its progress events. It is built
    ''' from the command-line arguments and is used throughout for connections, config saves and
    ''' helper lookups.
    ''' </summary>
    Public WithEvents Common As SQL_Cls = New SQL_Cls(My.Application.CommandLineArgs)
    ''' <summary>
    ''' Non-SQL helpers. Here they build the web stats message, decrypt migrated passwords, clean
    ''' SIG text, parse stats dates and check drug forms.
    ''' </summary>
    Public Cmn_NonSQL As New Non_SQL
    ''' <summary>
    ''' Read for flags such as Use_Pill_Photos, BirthDate_Reset, the Security_* switches and the
    ''' stored Version. Nothing in this module assigns it, so every routine sees whatever the caller
    ''' loaded.
    ''' </summary>
    Public Config As Config_Struc
    ''' <summary>
    ''' Collects user-facing messages from the disk check, the security-table setup and the NDC
    ''' restore. Entries are only ever appended here.
    ''' </summary>
    Public Error_List As New List(Of String)
    Public Error_Count As Integer = 0
    Public Wait_Secs As Integer = 60
    Public C_ClassUser As New Admin_User
    ''' <summary>
    ''' Major part of the running executable's file version, stored as text through implicit
    ''' conversion.
    ''' </summary>
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
#End Region

#Region "Common Interface Procedures and Events"
    ''' <summary>
    ''' Handles Common's master drug database progress. Negative values are skipped, so only
    ''' percentages reach the bar, and Common.DoEvents is called after each value that is accepted.
    ''' </summary>
    Public Sub Master_Drug_Progress_Change(Pct As Long) Handles Common.Master_Drug_DB_Progress
        If Pct >= 0 Then
            Form1.ProgressBar1.Value = Pct
            Common.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Looks only at drives whose root starts with C:\ and fails when the free space there is under
    ''' 100 MB (104,857,600 bytes), leaving a message in Error_List. With no such drive, or with
    ''' enough space, it returns True.
    ''' </summary>
    Public Function Enough_Disk_Space() As Boolean
        Const Hundred_MB = 100 * 1024 * 1024

        Dim AllDrives() As DriveInfo = DriveInfo.GetDrives()

        For I As Integer = 0 To AllDrives.Count - 1
            If AllDrives(I).RootDirectory.ToString.StartsWith("C:\") Then
                If AllDrives(I).TotalFreeSpace < Hundred_MB Then
                    Error_List.Add("C: Drive has less than 100 MB of free Space.  Please cleanup drive before using Zentaza")
                    Return False
                End If
            End If

        Next
        Return True

    End Function

    ''' <summary>
    ''' Offers the pill-photo download only when photos are off in config. The photo count is
    ''' checked when the app's major version is 10 or more, or when PILL_PHOTOS.DB3 exists in the
    ''' data folder. Id_No stays 0 if neither holds, if the database won't open or if MAX fails. Any
    ''' value under 10000, including that 0, brings up Refresh_DB.
    ''' </summary>
    Public Sub Enable_Pill_Photos()
        If Config.Common.Use_Pill_Photos = False Then
            Dim Id_No As Integer = 0
            If My.Application.Info.Version.Major >= 10 OrElse My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\PILL_PHOTOS.DB3") Then
                Dim SQL_Stuff_To = New SQL_Cls.SQL_Connectors(1)
                If Common.OpenConnection2(SQL_Stuff_To.Conn, Common.Pill_Photo_DataBase, True, False) Then
                    SQL_Stuff_To.Cmd = SQL_Stuff_To.Conn.CreateCommand
                    SQL_Stuff_To.Cmd.CommandText = "SELECT MAX(PHOTO_ID) FROM PILL_PHOTOS"
                    Try
                        ' An empty table gives NULL, which CType cannot turn into an Integer. The
                        ' catch maps that to 0, so the prompt below still appears.
                        Id_No = CType(SQL_Stuff_To.Cmd.ExecuteScalar(), Integer)
                    Catch ex As Exception
                        Id_No = 0
                    End Try
                    SQL_Stuff_To.Conn.Close()
                End If
                SQL_Stuff_To.Dispose()
            End If

            If Id_No < 10000 Then
                ' Only Yes, which Refresh_DB returns from its OK button, starts
                ' Pill_Photos_Updater.exe from the program folder. If the start fails, for example
                ' because the file is absent, a message box is shown instead.
                If Refresh_DB.ShowDialog = DialogResult.Yes Then
                    Try
                        Process.Start(SQL_Cls.ProgramDir & "\" & "Pill_Photos_Updater.exe")
                    Catch ex As Exception
                        MsgBox("Could Not find the Program to Download the Pill Photos.")
                    End Try
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Writes the running version only when it differs from the stored one. For major version 10
    ''' and up, the stored MAX_Version is passed as the second argument; below 10, the running
    ''' version is passed for both.
    ''' </summary>
    Public Sub Save_Version()
        If Config.Common.Version <> My.Application.Info.Version.ToString Then
            If My.Application.Info.Version.Major >= 10 Then
                Common.Save_Version(My.Application.Info.Version.ToString, Config.Common.MAX_Version)
            Else
                Common.Save_Version(My.Application.Info.Version.ToString, My.Application.Info.Version.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves qualifying manual-interface meds from pill numbers below 500 to the same number plus
    ''' 500 and marks them KEEP = 'Y', so 123 becomes 623. Updates are collected first so that the
    ''' reader is closed before any of them runs on the same connection. Because each WHERE matches
    ''' the old PILL_NO, and moved rows are 500 or more, a repeated run finds nothing to change.
    ''' </summary>
    Public Sub Change_eMAR_Pill_No()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim _Updates As New List(Of String)

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

            SQL_Stuff.Cmd.CommandText = " SELECT IDNO, PILL_NO FROM MEDS WHERE (KEEP = 'Y' OR PILL_NO >= 100) AND (PROFILE_ONLY ='Y' OR DRUG_FORM = 'ZZT') AND PILL_NO < 500"

            SQL_Stuff.Rdr = SQL_Stuff.Cmd.ExecuteReader

            Dim Pill_No As Integer
            While SQL_Stuff.Rdr.Read
                Pill_No = CType(SQL_Stuff.Rdr.Item(1), Integer)
                If Pill_No < 500 Then
                    Pill_No = Pill_No + 500
                    _Updates.Add(" UPDATE MEDS SET KEEP = 'Y', " & _
                                 "PILL_NO = " & Pill_No.ToString & _
                                 " WHERE IDNO = " & SQL_Stuff.Rdr.Item(0).ToString & _
                                  " AND PILL_NO = " & SQL_Stuff.Rdr.Item(1).ToString)
                End If
            End While
            SQL_Stuff.Rdr.Close()
            SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
            SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
            For X As Integer = 0 To _Updates.Count - 1
                SQL_Stuff.Cmd.CommandText = _Updates(X)
                ' A failed update is ignored and the others still commit, so one bad row does not
                ' undo the rest.
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try
            Next
            SQL_Stuff.Trx.Commit()
            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()
    End Sub

    ''' <summary>
    ''' Checks only while BirthDate_Reset is False. If any patient has BIRTHDATE exactly
    ''' '1950-01-01', the Reset_BirthDate notice is shown modally. No data is changed and the flag
    ''' is not set here, so the notice comes back on each run while both conditions hold.
    ''' </summary>
    Public Sub Reset_BirthDates_1950()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        If Config.Common.BirthDate_Reset = False Then
            If Common.OpenConnection2(SQL_Stuff.Conn, Common.Manual_Interface_DataBase, True, False) Then
                SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

                SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM PATIENT WHERE BIRTHDATE = '1950-01-01'"

                If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) > 0 Then
                    Reset_BirthDate.ShowDialog()
                End If
                SQL_Stuff.Conn.Close()
            End If
        End If
        SQL_Stuff.Dispose()

    End Sub

    ''' <summary>
    ''' Seeds the dispenser security tables with check-then-insert steps, so a repeat run adds only
    ''' what is missing. The entries are the thirteen functions, role 1, a link from role 1 to each
    ''' function ID, user 1 and that user's link to role 1. Each failed insert appends "Error
    ''' Creating Security Entry" plus the message to Error_List, and the remaining steps still run.
    ''' </summary>
    Public Sub Add_Basic_Dispenser_Security_Entries()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        Dim Functions() As String = {"DISPENSE_MEDS", _
                                     "CANCEL_MEDS", _
                                     "DISPENSE_PRN", _
                                     "CANCEL_PRN", _
                                     "DISPENSE_MISC", _
                                     "CANCEL_MISC", _
                                     "RECEIPT_PACK", _
                                     "CANCEL_PACK", _
                                     "DELETE_PACK", _
                                     "MANAGE_CFG", _
                                     "MANAGE_SECURITY", _
                                     "MANAGE_PATIENT_PROFILE", _
                                     "EXTERNAL_MAR"}

        Dim Start As Integer = Error_List.Count - 1

        If Common.OpenConnection2(SQL_Stuff.Conn, "LTCSECU", True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

            For I As Integer = 0 To Functions.Count - 1
                SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM FUNCTIONS WHERE FUNC_NAME = '" & Functions(I) & "'"
                If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                    SQL_Stuff.Cmd.CommandText = "INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES(" & (I + 1).ToString & ",'" & Functions(I) & "')"
                    Try
                        SQL_Stuff.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                End If
            Next

            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM ROLES WHERE ROLE_ID = 1"
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                ' Role 1 is the role that every function link and the default user's link below
                ' point to.
                SQL_Stuff.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(1,'EMAR ADMINISTRATOR','Y','','');"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
            End If

            ' Links are checked one FUNC_ID at a time, from 1 through 13, so a partly filled
            ' FUNCTION_BY_ROLES only gains the missing links.
            For I As Integer = 0 To Functions.Count - 1
                SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM FUNCTION_BY_ROLES WHERE ROLE_ID = 1 AND FUNC_ID = " & (I + 1).ToString
                If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                    SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(1," & (I + 1).ToString & ",'','')"
                    Try
                        SQL_Stuff.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                End If
            Next

            ' The default user is found by USER_NAME, but the role link below uses USER_ID 1,
            ' which is the ID this insert gives it.
            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM USERS WHERE USER_NAME = 'Zentaza'"
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                SQL_Stuff.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                SQL_Stuff.Cmd.CommandText &= "1,'Zentaza','Zentaza','Y','support@vendor.example','SUPPORT_PASSWORD','N','','')"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
            End If


            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM USER_BY_ROLES WHERE USER_ID = 1"
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                SQL_Stuff.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(1,1,'','')"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
            End If

            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()
    End Sub

    ''' <summary>
    ''' Seeds the main security database. Functions are added by name, as in the dispenser version.
    ''' Roles 1–3, users 1–3 and their links are instead checked as whole sets: when the row count
    ''' for IDs up to 3 is not the expected number, all those rows are deleted and rebuilt from the
    ''' literals below.
    ''' </summary>
    Public Sub Add_Basic_Security_Entries()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        ' FUNC_ID is index + 1: LOGON is 1, CONFIGURATION 5, MANAGE_SECURITY 6, REPORT SETTINGS 8
        ' and RESTORE BACKUP 9. The role links below refer to these numbers.
        Dim Functions() As String = {"LOGON", _
                                     "REPRINTS", _
                                     "MANUAL_INTERFACE", _
                                     "MED_INFO", _
                                     "CONFIGURATION", _
                                     "MANAGE_SECURITY", _
                                     "CUSTOM_SET_MAKER", _
                                     "REPORT SETTINGS", _
                                     "RESTORE BACKUP"}

        Dim Start As Integer = Error_List.Count - 1

        If Common.OpenConnection2(SQL_Stuff.Conn, SQL_Cls.SECURITY_DB, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

            For I As Integer = 0 To Functions.Count - 1
                SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM FUNCTIONS WHERE FUNC_NAME = '" & Functions(I) & "'"
                If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                    SQL_Stuff.Cmd.CommandText = "INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES(" & (I + 1).ToString & ",'" & Functions(I) & "'); "
                    Try
                        SQL_Stuff.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                End If
            Next


            ' Any count other than three roles with ID ≤ 3 triggers a delete-and-rebuild of roles
            ' 1, 2 and 3. Each step has its own Try, so one failure still lets the next step run.
            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM ROLES WHERE ROLE_ID <= 3; "
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) <> 3 Then
                SQL_Stuff.Cmd.CommandText = " DELETE FROM ROLES WHERE ROLE_ID <= 3; "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
                SQL_Stuff.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(1,'ZENTAZA ADMINISTRATOR','Y','',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
                SQL_Stuff.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(2,'SECURITY ADMINISTRATOR','Y','',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
                SQL_Stuff.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(3,'PUBLIC','Y','',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

            End If

            ' 19 is the number of links the rebuild below creates: nine for role 1 (functions
            ' 1–9), seven for role 3 (1–5, 8 and 9) and three for role 2 (1, 5 and 6). Any other
            ' count clears all links for roles 1–3 and recreates exactly that set.
            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM FUNCTION_BY_ROLES WHERE ROLE_ID <= 3; "
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) <> 19 Then
                SQL_Stuff.Cmd.CommandText = " DELETE FROM FUNCTION_BY_ROLES WHERE ROLE_ID <= 3; "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                For I As Integer = 0 To Functions.Count - 1
                    SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(1," & (I + 1).ToString & ",'',''); "
                    Try
                        SQL_Stuff.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                Next

                ' Role 3 gets IDs 1–5 (LOGON through CONFIGURATION) here, plus 8 and 9 just below.
                For I As Integer = 1 To 5
                    SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(3," & I.ToString & ",'',''); "
                    Try
                        SQL_Stuff.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                Next

                SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(3,8,'',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try


                SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(3,9,'',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                ' Role 2 gets LOGON, CONFIGURATION and MANAGE_SECURITY (IDs 1, 5 and 6).
                SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(2,1,'',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(2,5,'',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
                SQL_Stuff.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(2,6,'',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
            End If

            ' When users 1–3 are not all present, all of them are deleted first, so any name or
            ' password changed on those IDs is also put back to the literals below.
            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM USERS WHERE USER_id <= 3; "

            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) <> 3 Then
                SQL_Stuff.Cmd.CommandText = " DELETE FROM USERS WHERE USER_ID <= 3; "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                SQL_Stuff.Cmd.CommandText &= "1,'Zentaza','Zentaza','Y','support@vendor.example','SUPPORT_PASSWORD','N','',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                SQL_Stuff.Cmd.CommandText &= "2,'ADMIN','ADMIN','Y','','ADMIN','N','',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                SQL_Stuff.Cmd.CommandText &= "3,'Public','Public','Y','','Public','N','',''); "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try
            End If

            ' Each default user n is linked to role n: 1→1, 2→2 and 3→3.
            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM USER_BY_ROLES WHERE USER_ID <= 3; "

            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) <> 3 Then
                SQL_Stuff.Cmd.CommandText = " DELETE FROM USER_BY_ROLES WHERE USER_ID <= 3; "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(1,1,'','')"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(2,2,'','')"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                SQL_Stuff.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(3,3,'','')"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

            End If

            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()
    End Sub

    ''' <summary>
    ''' Returns one more than the highest ROLE_ID, but never less than 100: a maximum of 42 gives
    ''' 100, and 150 gives 151. An empty table (MAX is NULL) or a failed query shows a message and
    ''' yields 100, and so does a database that won't open.
    ''' </summary>
    Public Function Get_Max_Role_ID() As Integer
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        Dim Max_Role As Integer = 0

        If Common.OpenConnection2(SQL_Stuff.Conn, SQL_Cls.SECURITY_DB, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Cmd.CommandText = "SELECT MAX(ROLE_ID) FROM ROLES "
            Try
                Max_Role = CType(SQL_Stuff.Cmd.ExecuteScalar, Integer)
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()

        If Max_Role < 99 Then Max_Role = 99

        Return Max_Role + 1
    End Function

    ''' <summary>
    ''' Converts old per-user entries in CMN_CONFIG into users and role links in the security
    ''' database, then removes the old SECURITY items. Role IDs are offsets from one Get_Max_Role_ID
    ''' result taken before the loop, so a result of 100 gives roles 101 through 105. Each user is
    ''' created and linked through its own helper connection while the config reader stays open.
    ''' </summary>
    Public Sub Migrate_Security_Entries()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Config_DataBase, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

            Dim New_User_ID As Integer
            Dim Migrate_OK As Boolean = True

            SQL_Stuff.Cmd.CommandText = "SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM = 'SECURITY USER';"

            ' With no SECURITY USER rows, nothing is migrated, but Migrate_OK stays True, so the
            ' cleanup below still runs.
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) > 0 Then

                Dim Max_Role As Integer = Get_Max_Role_ID()

                SQL_Stuff.Cmd.CommandText = "SELECT VALUECHAR FROM CMN_CONFIG WHERE ITEM = 'SECURITY USER';"

                Try
                    SQL_Stuff.Rdr = SQL_Stuff.Cmd.ExecuteReader()
                    While SQL_Stuff.Rdr.Read
                        ' Each value is split on "###". Part 0 is the logon name, part 1 the
                        ' AES-encrypted password, and parts 2–6 are optional "True" flags. A value
                        ' with fewer than two parts throws here, which ends the whole loop through
                        ' the catch and keeps the old entries.
                        Dim Temp As String() = Split(SQL_Stuff.Rdr.Item(0).ToString, "###")
                        New_User_ID = Create_New_User_id(Temp(0).ToString, Cmn_NonSQL.AES_Decrypt(Temp(1)).ToString)
                        ' 0 means the name already exists (ignoring case) or the insert failed.
                        ' That user is skipped and gets no roles.
                        If New_User_ID = 0 Then Continue While
                        Add_User_Role(New_User_ID, 1)
                        If Temp.Length >= 3 Then If Temp(2).ToString = "True" Then Add_User_Role(New_User_ID, 2)
                        ' For each permission, a False config switch grants the role to every
                        ' migrated user, while a True switch grants it only when the user's own
                        ' flag reads exactly "True". The mapping is: part 3 → Max_Role+4 and +5,
                        ' part 4 → +2, part 5 → +3, part 6 → +1.
                        If Config.Common.Security_Config_Function = False Then
                            Add_User_Role(New_User_ID, Max_Role + 4)
                            Add_User_Role(New_User_ID, Max_Role + 5)
                        Else
                            If Temp.Length >= 4 Then
                                If Temp(3).ToString = "True" Then
                                    Add_User_Role(New_User_ID, Max_Role + 4)
                                    Add_User_Role(New_User_ID, Max_Role + 5)
                                End If
                            End If
                        End If
                        If Config.Common.Security_Manual_Function = False Then
                            Add_User_Role(New_User_ID, Max_Role + 2)
                        Else
                            If Temp.Length >= 5 Then If Temp(4).ToString = "True" Then Add_User_Role(New_User_ID, Max_Role + 2)
                        End If
                        If Config.Common.Security_Meds_Function = False Then
                            Add_User_Role(New_User_ID, Max_Role + 3)
                        Else
                            If Temp.Length >= 6 Then If Temp(5).ToString = "True" Then Add_User_Role(New_User_ID, Max_Role + 3)
                        End If
                        If Config.Common.Security_Reprint_Function = False Then
                            Add_User_Role(New_User_ID, Max_Role + 1)
                        Else
                            If Temp.Length >= 7 Then If Temp(6).ToString = "True" Then Add_User_Role(New_User_ID, Max_Role + 1)
                        End If
                    End While
                Catch ex As Exception
                    ' Any exception stops the remaining rows. Migrate_OK = False keeps all old
                    ' SECURITY entries, while users already created stay; a rerun skips those as
                    ' duplicates.
                    MsgBox("Database Error : " & ex.Message)
                    Migrate_OK = False
                End Try
                SQL_Stuff.Rdr.Close()

            End If

            If Migrate_OK Then
                ' Removes every item starting with SECURITY, including the SECURITY USER rows just
                ' migrated, except the three named settings.
                SQL_Stuff.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM LIKE 'SECURITY%' AND ITEM <> 'SECURITY USE' AND ITEM <> 'SECURITY AUTO_LOGOFF' AND ITEM <> 'SECURITY DOUBLE LOGON'; "
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error deleting Old Security Entry : " & ex.Message)
                End Try
            End If

            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a security user and returns its new USER_ID, or 0 when the logon name already exists
    ''' (ignoring case) or the insert fails. The ID is MAX(USER_ID) + 1, raised to at least 100: a
    ''' maximum of 3 gives 100, and 120 gives 121. The name fills both LOGON_USER_ID and USER_NAME,
    ''' with NEW_FLG and KEEP_FLG set to 'N'.
    ''' </summary>
    Public Function Create_New_User_id(user_name As String, pw As String) As Integer

        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        Dim New_Userid As Integer = 0

        If Common.OpenConnection2(SQL_Stuff.Conn, SQL_Cls.SECURITY_DB, True, False) Then

            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Cmd.CommandText = "SELECT MAX(USER_ID) FROM USERS "
            Try
                New_Userid = CType(SQL_Stuff.Cmd.ExecuteScalar, Integer)
                New_Userid += 1
                If New_Userid < 100 Then New_Userid = 100
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            ' A fresh command holds the parameterised lookup. Its @LOGON_USER_ID parameter is
            ' still attached when the insert adds @USER_NAME and @PASSWORD to the same command.
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Cmd.CommandText = "SELECT COUNT(*) FROM USERS WHERE UPPER(LOGON_USER_ID) = @LOGON_USER_ID"
            SQL_Stuff.Cmd.Parameters.AddWithValue("@LOGON_USER_ID", user_name.ToUpper)

            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                SQL_Stuff.Cmd.CommandText = "INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, LAST_TMST, MOD_USERID) VALUES("
                SQL_Stuff.Cmd.CommandText &= New_Userid.ToString & ",@USER_NAME,@USER_NAME,@PASSWORD,'N','N','','','')"
                SQL_Stuff.Cmd.Parameters.AddWithValue("@USER_NAME", user_name)
                SQL_Stuff.Cmd.Parameters.AddWithValue("@PASSWORD", pw)
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Can't insert users : " & ex.Message)
                    New_Userid = 0
                End Try
            Else
                New_Userid = 0
            End If

            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()
        Return New_Userid
    End Function

    ''' <summary>
    ''' Inserts one user-role link stamped with the current local time as yyyy-MM-dd HH:mm:ss. There
    ''' is no duplicate check, so each call with the same pair tries to add another row.
    ''' </summary>
    Public Sub Add_User_Role(user_id As Integer, Role_ID As Integer)
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL_Stuff.Conn, SQL_Cls.SECURITY_DB, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Cmd.CommandText = "INSERT INTO USER_BY_ROLES ( USER_ID, ROLE_ID, LAST_TMST, USERID) VALUES("
            SQL_Stuff.Cmd.CommandText &= user_id.ToString & "," & Role_ID.ToString & ",'" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "',''); "
            Try
                SQL_Stuff.Cmd.ExecuteNonQuery()
                SQL_Stuff.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        SQL_Stuff.Dispose()
    End Sub

    ''' <summary>
    ''' Scales a fraction by 114 and caps the result at 100: 0.5 gives 57, 0.8 gives 91, and from
    ''' about 0.877 upward the bar is full. CInt rounds halves to even.
    ''' </summary>
    Public Sub Publish_Progress(Pct As Double)
        If CInt(Pct * 114) <= 100 Then
            Form1.ProgressBar1.Value = CInt(Pct * 114)
        Else
            Form1.ProgressBar1.Value = 100
        End If
        Common.DoEvents()
    End Sub

    ''' <summary>
    ''' Moves the profile sign-off choice from PRF_RPT.CFG into the CONFIG table. Only the first
    ''' line counts: exactly "FALSE" after trimming (case-sensitive) gives False, and any other text
    ''' gives True. The file is then deleted, so the move happens once. An empty file or a read
    ''' error gives False and skips the delete, leaving the file for the next run.
    ''' </summary>
    Public Sub Set_Profile_Signoff_In_Config()
        Dim Stuff As Boolean = False
        Dim File_Exists As Boolean
        Dim X As String
        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\PRF_RPT.CFG") = False Then
            Stuff = False
            File_Exists = False
        Else
            File_Exists = True
            Try
                Dim Reader As New StreamReader(SQL_Cls.DataDir & "\PRF_RPT.CFG")
                X = Reader.ReadLine
                Reader.Close()
                Reader.Dispose()
                If X.Trim = "FALSE" Then
                    Stuff = False
                Else
                    Stuff = True
                End If
                Try
                    My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\PRF_RPT.CFG")
                Catch ex As Exception

                End Try
            Catch ex As Exception
                Stuff = False
            End Try
        End If

        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        ' Without the file nothing is written. Otherwise the old PROFILE SIGNOFF row is deleted
        ' and one new row is inserted with VALUECHAR "True" or "False" from Boolean.ToString.
        If File_Exists Then
            If Common.OpenConnection2(SQL_Stuff.Conn, Common.Config_DataBase, True, False) Then
                SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
                SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
                SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
                SQL_Stuff.Cmd.CommandText = "DELETE FROM CONFIG WHERE ITEM = 'PROFILE SIGNOFF'"
                SQL_Stuff.Cmd.ExecuteNonQuery()
                SQL_Stuff.Trx.Commit()
                SQL_Stuff.Cmd.CommandText = "INSERT INTO CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('PROFILE SIGNOFF','" & Stuff.ToString & "',0,'N',0)"
                SQL_Stuff.Cmd.ExecuteNonQuery()
            End If
            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()
    End Sub

    ''' <summary>
    ''' On Windows version 6.2.9200 or later, and only when Common.Run_In_LTC_Mode is False, sets
    ''' the HKLM policy value EnableLinkedConnections to 1 and warns that a reboot is needed. The
    ''' message appears only when the value actually changes. Without write access, or with the key
    ''' missing, the exception is swallowed and nothing is shown.
    ''' </summary>
    Public Sub Enable_Network_Drive()

        Dim x As New Version(6, 2, 9200, 0)

        If Environment.OSVersion.Version >= x And Common.Run_In_LTC_Mode = False Then
            Dim hkml As RegistryKey

            hkml = Registry.LocalMachine

            Try
                Dim My_Key As RegistryKey
                My_Key = hkml.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True)
                ' A missing value comes back as Nothing, which compares as 0 here, so it counts as
                ' not set.
                If My_Key.GetValue("EnableLinkedConnections") <> 1 Then
                    My_Key.SetValue("EnableLinkedConnections", 1)
                    MsgBox("If your configuration Extract File is located on a Network Drive, a Reboot is required to be able to correctly Configure Zentaza", MsgBoxStyle.Information)
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Sets VALUECHAR to the new literal on every CONFIG row holding the old one, whatever its
    ''' ITEM; a repeat run finds nothing left to change.
    ''' </summary>
    Public Sub Change_OpusISM_to_Interx()
        Dim SQL_Stuff_To As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SQL_Stuff_To.Conn, Common.Config_DataBase, True, False) Then
            SQL_Stuff_To.Cmd = SQL_Stuff_To.Conn.CreateCommand

            SQL_Stuff_To.Cmd.CommandText = "UPDATE CONFIG SET VALUECHAR = 'INTERX' WHERE VALUECHAR = 'Opus ISM'"
            SQL_Stuff_To.Cmd.ExecuteNonQuery()

            SQL_Stuff_To.Conn.Close()
        End If
        SQL_Stuff_To.Dispose()

    End Sub

    ''' <summary>
    ''' Gives the local name of the world SID (the localised "Everyone" group) full control over the
    ''' data folder and its News subfolder, then makes sure Photos and Restore exist. A failed grant
    ''' makes the result False, but the later steps still run. A failed folder creation returns
    ''' False at once.
    ''' </summary>
    Public Function Do_Set_Privileges() As Boolean
        Dim Temp_Str As String = New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing).Translate(GetType(NTAccount)).ToString

        If AddFileSecurity(SQL_Cls.DataDir, Temp_Str, "FullControl") Then
            Do_Set_Privileges = True
        Else
            Do_Set_Privileges = False
        End If
        If Not AddFileSecurity(SQL_Cls.DataDir & "\News", Temp_Str, "FullControl") Then
            Do_Set_Privileges = False
        End If
        If My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Photos") = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Photos")
            Catch ex As Exception
                Return False
            End Try
        End If

        If My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Restore") = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Restore")
            Catch ex As Exception
                Return False
            End Try
        End If

        Return Do_Set_Privileges

    End Function

    ''' <summary>
    ''' Adds three allow rules for the account. One covers files beneath the folder (object-inherit,
    ''' inherit-only), one the folder itself (no inheritance) and one subfolders (container-inherit,
    ''' inherit-only); together they cover the whole tree. Returns False with no message when the
    ''' folder is missing, and False with Error_Message set when reading or writing the ACL fails.
    ''' </summary>
    Public Function AddFileSecurity(ByVal filePath As String, ByVal username As String, ByVal power As String) As Boolean

        Dim Success As Boolean = False
        If My.Computer.FileSystem.DirectoryExists(filePath) Then
            Dim myDirInfo As DirectoryInfo = New DirectoryInfo(filePath)
            Try
                Dim myDirSecurity As System.Security.AccessControl.DirectorySecurity = myDirInfo.GetAccessControl

                myDirSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(username, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.ObjectInherit, System.Security.AccessControl.PropagationFlags.InheritOnly, System.Security.AccessControl.AccessControlType.Allow))
                myDirSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(username, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.None, System.Security.AccessControl.PropagationFlags.None, System.Security.AccessControl.AccessControlType.Allow))

                myDirSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(username, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.ContainerInherit, System.Security.AccessControl.PropagationFlags.InheritOnly, System.Security.AccessControl.AccessControlType.Allow))

                ' The rules are added to a copy of the ACL and take effect only when
                ' SetAccessControl writes it back.
                myDirInfo.SetAccessControl(myDirSecurity)

                Success = True
            Catch ex As Exception
                Error_Message = "Security Error = " & ex.Message
                Success = False
            End Try
        End If
        AddFileSecurity = Success
    End Function

    ''' <summary>
    ''' Collapses each NDC_NO that appears more than once to a single row. The record
    ''' Common.Read_NDC returns for that number is kept, every row with the number is deleted, and
    ''' the kept record is inserted again on a new connection. Numbers whose lookup is not
    ''' Valid_Search stay duplicated. Reading has to come before the delete, or there would be
    ''' nothing left to restore.
    ''' </summary>
    Public Sub Remove_Duplicate_NDC()
        Dim SQL_Stuff_From As New SQL_Cls.SQL_Connectors(1)
        Dim NDC_List As New List(Of String)
        Dim NDC_Data As New List(Of NDCData_Struc)

        If Common.OpenConnection2(SQL_Stuff_From.Conn, Common.Drug_DataBase, True, False) Then
            SQL_Stuff_From.Cmd = SQL_Stuff_From.Conn.CreateCommand
            SQL_Stuff_From.Cmd.CommandText = "SELECT NDC_NO, COUNT(*) FROM NDC GROUP BY NDC_NO HAVING COUNT(*) > 1"
            SQL_Stuff_From.Rdr = SQL_Stuff_From.Cmd.ExecuteReader

            ' A read error ends the scan early, but the numbers gathered so far are still
            ' processed.
            Try
                While SQL_Stuff_From.Rdr.Read
                    NDC_List.Add(SQL_Stuff_From.Rdr.Item(0).ToString)
                End While
                SQL_Stuff_From.Rdr.Close()
            Catch ex As Exception

            End Try
            Dim Temp As Non_SQL.NDCData_Struc
            For I As Integer = 0 To NDC_List.Count - 1
                Temp = Common.Read_NDC(NDC_List(I))
                If Temp.Valid_Search Then
                    NDC_Data.Add(Temp)
                End If
            Next

            For I As Integer = 0 To NDC_Data.Count - 1
                SQL_Stuff_From.Cmd.CommandText = "DELETE FROM NDC WHERE NDC_NO = @NDC_NO"
                SQL_Stuff_From.Cmd.Parameters.Clear()
                ' "" & value turns a Nothing field into an empty string rather than passing
                ' Nothing.
                SQL_Stuff_From.Cmd.Parameters.AddWithValue("@NDC_NO", "" & NDC_Data(I).NDC_No)
                Try
                    SQL_Stuff_From.Cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try

            Next

            SQL_Stuff_From.Conn.Close()
        End If
        SQL_Stuff_From.Dispose()

        If NDC_Data.Count > 0 Then
            SQL_Stuff_From = New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(SQL_Stuff_From.Conn, Common.Drug_DataBase, True, False) Then

                SQL_Stuff_From.Cmd = SQL_Stuff_From.Conn.CreateCommand

                For I As Integer = 0 To NDC_Data.Count - 1

                    SQL_Stuff_From.Cmd.CommandText = "INSERT INTO NDC (NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_FORM, DRUG_BATCH, BRAND_NAME, DRUG_EXPIRY, GENERIC_NAME, IMPRINT, MANUAL_STATUS, DRUG_MFG, SIDE_EFFECTS, SOURCE, SPC_PROCESS, VERIFIED_STATUS, LAST_UPDT, CSA_SCHEDULE) VALUES("
                    SQL_Stuff_From.Cmd.CommandText &= "@NDC_NO,@DRUG_NAME,@DRUG_DESC,@DRUG_FORM,@DRUG_BATCH,@BRAND_NAME,"
                    SQL_Stuff_From.Cmd.CommandText &= "@DRUG_EXPIRY,@GENERIC_NAME,@IMPRINT,@MANUAL_STATUS,@DRUG_MFG,"
                    SQL_Stuff_From.Cmd.CommandText &= "@SIDE_EFFECTS,@SOURCE,@SPC_PROCESS,@VERIFIED_STATUS,@LAST_UPDT,"
                    SQL_Stuff_From.Cmd.CommandText &= "@CSA_SCHEDULE)"
                    SQL_Stuff_From.Cmd.Parameters.Clear()
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@NDC_NO", "" & NDC_Data(I).NDC_No)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@DRUG_NAME", "" & NDC_Data(I).Name)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@DRUG_DESC", "" & NDC_Data(I).Desc)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@DRUG_FORM", "" & NDC_Data(I).Form)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@DRUG_BATCH", "" & NDC_Data(I).Batch)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@BRAND_NAME", "" & NDC_Data(I).Brand)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@DRUG_EXPIRY", "" & NDC_Data(I).Expiry)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@GENERIC_NAME", "" & NDC_Data(I).Generic)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@IMPRINT", "" & NDC_Data(I).Imprint)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@MANUAL_STATUS", "" & NDC_Data(I).Manual_Status)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@DRUG_MFG", "" & NDC_Data(I).Mfg)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@SIDE_EFFECTS", "" & NDC_Data(I).Side_Effects)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@SOURCE", "" & NDC_Data(I).Source)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@SPC_PROCESS", "" & NDC_Data(I).SPC_Process)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@VERIFIED_STATUS", "" & NDC_Data(I).Verified_Status)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@LAST_UPDT", "" & NDC_Data(I).Last_updt)
                    SQL_Stuff_From.Cmd.Parameters.AddWithValue("@CSA_SCHEDULE", "" & NDC_Data(I).CSA_Schedule)
                    Try
                        SQL_Stuff_From.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' A failed restore is logged with its NDC number. Because the delete
                        ' already ran, that number is then absent from the table.
                        Error_List.Add("Error Restoring NDC Entry " & NDC_Data(I).NDC_No & " : " & ex.Message)
                    End Try

                Next

                SQL_Stuff_From.Conn.Close()
            End If
        End If
        NDC_Data.Clear()
        SQL_Stuff_From.Dispose()
    End Sub

    ''' <summary>
    ''' Stamps STATS2 and STATS_DETAIL rows that have an empty MOIS with the current month as
    ''' year:MM, zero-padded (month 3 becomes 03), so the strings sort in date order. Rows already
    ''' stamped are untouched, and errors are ignored.
    ''' </summary>
    Public Sub Apply_Month_To_Stats()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Stats_DataBase, True, False) Then
            SQL_Stuff.Cmd.Connection = SQL_Stuff.Conn


            SQL_Stuff.Cmd.CommandText = "UPDATE STATS2 SET MOIS = '" & Now.Year.ToString & ":" & Now.Month.ToString("00") & "' WHERE MOIS = ''"
            Try
                SQL_Stuff.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            SQL_Stuff.Cmd.CommandText = "UPDATE STATS_DETAIL SET MOIS = '" & Now.Year.ToString & ":" & Now.Month.ToString("00") & "' WHERE MOIS = ''"
            Try
                SQL_Stuff.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()

    End Sub

    ''' <summary>
    ''' Deletes stats rows whose MOIS is three months back or older. The text comparison works
    ''' because MOIS is year:MM, zero-padded. Run in month 05, the cutoff is month 02, so months 01
    ''' and 02 go while 03–05 stay. Run in month 01, the cutoff is month 10 of the previous year.
    ''' </summary>
    Public Sub Remove_Old_Stats()
        '3 Months....

        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim TestDate As Date = Now.AddMonths(-3)

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Stats_DataBase, True, False) Then
            SQL_Stuff.Cmd.Connection = SQL_Stuff.Conn

            SQL_Stuff.Cmd.CommandText = "DELETE FROM STATS2 WHERE MOIS <= '" & TestDate.Year.ToString & ":" & TestDate.Month.ToString("00") & "'"
            Try
                SQL_Stuff.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            SQL_Stuff.Cmd.CommandText = "DELETE FROM STATS_DETAIL WHERE MOIS <= '" & TestDate.Year.ToString & ":" & TestDate.Month.ToString("00") & "'"
            Try
                SQL_Stuff.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()

    End Sub

    ''' <summary>
    ''' One output row of Split_Multi_Month_Stats_Detail: the share of an original quantity for one
    ''' calendar month. Mois is year:MM, and LAST_TSTMP is the end of that month's span.
    ''' </summary>
    Public Structure Detail_Struc
        Dim Qty As Integer
        Dim NDC As String
        Dim Age_Range As String
        Dim Intake_Time As String
        Dim LAST_TSTMP As String
        Dim Mois As String
    End Structure

    ''' <summary>
    ''' Splits each STATS_DETAIL row into one row per calendar month, from its timestamp to now,
    ''' sharing QTY by the hours falling in each month. All rows are read into memory first; the
    ''' table is then emptied and refilled in one transaction. A read failure skips the rewrite, and
    ''' an insert failure rolls back the DELETE too, so either way the table is left as it was.
    ''' </summary>
    Public Sub Split_Multi_Month_Stats_Detail()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim HOA As Detail_Struc = Nothing
        Dim Stats_Date As Date
        Dim Time_Now As Date
        Dim Started As Date
        Dim Ended As Date
        Dim TimeTo As Integer
        Dim TimeSpanTo As TimeSpan
        Dim ActualHours As Integer
        Dim PctHours As Single
        Dim Months As Integer
        Dim I, J As Integer
        Dim Stats_Details As New List(Of Detail_Struc)
        Dim HasError As Boolean = False

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Stats_DataBase, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Cmd.CommandText = "  Select LAST_tstmp, QTY, NDC, AGE_RANGE, INTAKE_TIME, MOIS"
            SQL_Stuff.Cmd.CommandText &= " FROM STATS_DETAIL"
            Try
                SQL_Stuff.Rdr = SQL_Stuff.Cmd.ExecuteReader
                While SQL_Stuff.Rdr.Read
                    Stats_Date = Cmn_NonSQL.REturn_Date(SQL_Stuff.Rdr.Item(0))
                    Time_Now = Now
                    ' ActualHours is the whole span to now, and Months is the number of
                    ' calendar-month boundaries crossed, so the loop makes Months + 1 rows.
                    ' Example: a row at 10:00 on day 20 of a 30-day month, read at 10:00 on day 5
                    ' of the next month, gives 360 hours and Months = 1.
                    ActualHours = DateDiff(DateInterval.Hour, Stats_Date, Time_Now)
                    Months = (Time_Now.Year * 12 + Time_Now.Month) - (Stats_Date.Year * 12 + Stats_Date.Month)
                    Started = Stats_Date
                    Ended = Stats_Date
                    ' The first span ends at 23:59:59 on the last day of the row's month. In the
                    ' example that is day 30: DateDiff gives 253 hours, so the share is 253/360 ≈
                    ' 0.70 and a QTY of 100 becomes 70.
                    TimeSpanTo = New TimeSpan(Date.DaysInMonth(Stats_Date.Year, Stats_Date.Month) - Stats_Date.Day, 23, 59, 59)
                    Ended = Ended.Date + TimeSpanTo
                    TimeTo = DateDiff(DateInterval.Hour, Started, Ended)
                    ' Math.Min caps only this first share at 1. When ActualHours is 0 and TimeTo
                    ' is positive, the division gives infinity, and the cap lets the row keep its
                    ' whole quantity.
                    PctHours = Math.Min(1, TimeTo / ActualHours)
                    ' A row from the current month is cut off at now, so it yields a single span.
                    If Ended > Time_Now Then Ended = Time_Now
                    For J = 0 To Months
                        HOA.Mois = Format(CType(Started, Date), "yyyy:MM")
                        HOA.LAST_TSTMP = Format(CType(Ended, Date), "yyyy-MM-dd HH:mm:ss")
                        ' CType to Integer rounds to the nearest whole number, with halves going
                        ' to even, so 70.28 becomes 70.
                        HOA.Qty = CType(SQL_Stuff.Rdr.Item(1) * PctHours, Integer)
                        HOA.NDC = CType(SQL_Stuff.Rdr.Item(2), String)
                        HOA.Age_Range = CType(SQL_Stuff.Rdr.Item(3), String)
                        HOA.Intake_Time = CType(SQL_Stuff.Rdr.Item(4), String)
                        Stats_Details.Add(HOA)
                        ' Each later span starts one second after the previous end, at 00:00:00 on
                        ' the 1st, and runs to the month's last second or to now. In the example
                        ' the second span runs from day 1 00:00 to day 5 10:00: 106 hours, so
                        ' 106/360 ≈ 0.29 and 29 of the 100. There the two parts total 99.
                        Started = CType(Ended, Date) + New TimeSpan(0, 0, 1)
                        TimeSpanTo = New TimeSpan(Date.DaysInMonth(Started.Year, Started.Month) - 1, 23, 59, 59)
                        Ended = Started + TimeSpanTo
                        If Ended > Time_Now Then Ended = Time_Now
                        TimeTo = DateDiff(DateInterval.Hour, Started, Ended)
                        PctHours = TimeTo / ActualHours
                    Next
                End While
                SQL_Stuff.Rdr.Close()
            Catch ex As Exception
                HasError = True
                GoTo Fini
            End Try
            Try
                SQL_Stuff.Rdr.Close()
            Catch ex As Exception

            End Try
            SQL_Stuff.Conn.Close()
        End If


        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Stats_DataBase, True, False) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
            SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
            SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
            SQL_Stuff.Cmd.CommandText = "DELETE FROM STATS_DETAIL"
            SQL_Stuff.Cmd.ExecuteNonQuery()

            For I = 0 To Stats_Details.Count - 1
                SQL_Stuff.Cmd.CommandText = "INSERT INTO STATS_DETAIL (LAST_TSTMP, QTY, NDC, AGE_RANGE, INTAKE_TIME, MOIS) VALUES ( "
                SQL_Stuff.Cmd.CommandText &= "'" & Stats_Details(I).LAST_TSTMP & "',"
                SQL_Stuff.Cmd.CommandText &= Stats_Details(I).Qty.ToString & ","
                ' Quotes in the text fields are doubled so the values stay inside their SQL string
                ' literals.
                SQL_Stuff.Cmd.CommandText &= "'" & Stats_Details(I).NDC.Replace("'", "''") & "',"
                SQL_Stuff.Cmd.CommandText &= "'" & Stats_Details(I).Age_Range.Replace("'", "''") & "',"
                SQL_Stuff.Cmd.CommandText &= "'" & Stats_Details(I).Intake_Time.Replace("'", "''") & "',"
                SQL_Stuff.Cmd.CommandText &= "'" & Stats_Details(I).Mois.Replace("'", "''") & "')"
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    HasError = True
                    Exit For
                End Try
            Next
' Reached after the inserts, or straight from a read failure. With HasError set, the rollback
' undoes the DELETE as well; the rollback is wrapped so that an error there is ignored.
Fini:
            If HasError Then
                Try
                    SQL_Stuff.Trx.Rollback()
                Catch ex As Exception

                End Try
            Else
                SQL_Stuff.Trx.Commit()
            End If
            SQL_Stuff.Conn.Close()
            Stats_Details.Clear()
        End If

        SQL_Stuff.Dispose()

    End Sub
    ''' <summary>
    ''' Runs the month split alone; it is the only step of this conversion.
    ''' </summary>
    Public Sub Convert_Stats_to_Format_3()
        Split_Multi_Month_Stats_Detail()

    End Sub

    Public Structure DB_Stats2_Struc
        Dim PRINT_TYPE As String
        Dim REPRINT As Integer
        Dim MANUAL As Integer
        Dim AUTO As Integer
        Dim LAST_TSTMP As String
        Dim MOIS As String
    End Structure

    ''' <summary>
    ''' Moves old MAN INT M, P and V items from the config database to the manual-interface
    ''' database. When any exist, the manual-interface CONFIG table is emptied. Each item's ITEM,
    ''' VALUECHAR and VALUEINT is then copied into MAN_CONFIG in one transaction, with per-row
    ''' errors ignored, and the originals are deleted. Returns False when there is nothing to copy
    ''' or the manual-interface database won't open, and stays True when the config database won't
    ''' open.
    ''' </summary>
    Public Function Copy_Manual_Config() As Boolean
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim SQLite_Stuff As New SQL_Cls.SQLite_Connectors(1)
        Copy_Manual_Config = True

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Config_DataBase, False, True) Then
            If Common.OpenConnection2(SQLite_Stuff.Conn, Common.Manual_Interface_DataBase, True, True) Then
                SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
                '>> Check if MAN Entries exist on Old Config file....
                SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM CONFIG WHERE ITEM LIKE 'MAN INT M%' "
                SQL_Stuff.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT P%' "
                SQL_Stuff.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT V%' "
                If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) > 0 Then
                    '>> Delete Entry on Manual_Interface.config (If exist)
                    '>> Read entries from Zentaza.config and insert into Manual_Interface.config
                    SQLite_Stuff.Cmd = SQLite_Stuff.Conn.CreateCommand
                    SQLite_Stuff.Cmd.CommandText = "DELETE FROM CONFIG"
                    SQLite_Stuff.Cmd.ExecuteNonQuery()

                    SQL_Stuff.Cmd.CommandText = " SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG WHERE ITEM LIKE 'MAN INT M%' "
                    SQL_Stuff.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT P%' "
                    SQL_Stuff.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT V%' "
                    SQL_Stuff.Rdr = SQL_Stuff.Cmd.ExecuteReader

                    SQLite_Stuff.Trx = SQLite_Stuff.Conn.BeginTransaction
                    SQLite_Stuff.Cmd.Transaction = SQLite_Stuff.Trx
                    While SQL_Stuff.Rdr.Read
                        SQLite_Stuff.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT ) VALUES ('"
                        SQLite_Stuff.Cmd.CommandText &= SQL_Stuff.Rdr.Item(0).ToString.Replace("'", "''") & "','"
                        SQLite_Stuff.Cmd.CommandText &= SQL_Stuff.Rdr.Item(1).ToString.Replace("'", "''") & "','"
                        SQLite_Stuff.Cmd.CommandText &= SQL_Stuff.Rdr.Item(2).ToString.Replace("'", "''") & "')"
                        Try
                            SQLite_Stuff.Cmd.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try
                    End While
                    SQLite_Stuff.Trx.Commit()

                    ' The source rows are deleted only after the copy commits, and the reader is
                    ' closed first because the same command runs the DELETE.
                    SQL_Stuff.Rdr.Close()
                    SQL_Stuff.Cmd.CommandText = " DELETE FROM CONFIG WHERE ITEM LIKE 'MAN INT M%' "
                    SQL_Stuff.Cmd.CommandText &= " OR ITEM LIKE 'MAN INT P%' "
                    SQL_Stuff.Cmd.CommandText &= " OR ITEM LIKE 'MAN INT V%' "
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Else
                    '>> No Manual Config to Copy
                    Copy_Manual_Config = False
                End If
                SQL_Stuff.Conn.Close()
                SQLite_Stuff.Conn.Close()
            Else
                Copy_Manual_Config = False
            End If
        End If
        SQLite_Stuff.Dispose()
        SQL_Stuff.Dispose()

    End Function

    ''' <summary>
    ''' Moves every row of the manual-interface CONFIG table into MAN_CONFIG, now including KEEP,
    ''' within the same database. All inserts share one transaction: the first failure rolls back
    ''' and skips the DELETE, so CONFIG is kept for another try and False is returned. A missing
    ''' CONFIG table returns True with nothing done, and a database that won't open returns False.
    ''' </summary>
    Public Function Xfer_Manual_Config() As Boolean
        Dim RetVal As Boolean = True
        '>> Get Manual Entries added and delete them from Manual_Interface.Config

        If Common.SQLite_Table_Exists(Common.Manual_Interface_DataBase, "CONFIG") Then
            Dim SQLite_Stuff As New SQL_Cls.SQLite_Connectors(1)
            Dim CmnLInes As New List(Of String)


            If Common.OpenConnection2(SQLite_Stuff.Conn, Common.Manual_Interface_DataBase, True, True) Then
                SQLite_Stuff.Cmd = SQLite_Stuff.Conn.CreateCommand
                SQLite_Stuff.Cmd.CommandText = " SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG "
                SQLite_Stuff.Rdr = SQLite_Stuff.Cmd.ExecuteReader

                While SQLite_Stuff.Rdr.Read
                    ' Statements are built while reading, with quotes doubled, and run only after
                    ' the reader has closed.
                    CmnLInes.Add("INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP ) VALUES ('" & SQLite_Stuff.Rdr.Item(0).ToString.Replace("'", "''") & "','" & SQLite_Stuff.Rdr.Item(1).ToString.Replace("'", "''") & "','" & SQLite_Stuff.Rdr.Item(2).ToString.Replace("'", "''") & "','" & SQLite_Stuff.Rdr.Item(3).ToString.Replace("'", "''") & "')")
                End While
                SQLite_Stuff.Rdr.Close()

                Try
                    SQLite_Stuff.Trx = SQLite_Stuff.Conn.BeginTransaction
                    SQLite_Stuff.Cmd.Transaction = SQLite_Stuff.Trx
                Catch ex As Exception
                    RetVal = False
                    GoTo Fini
                End Try

                For I As Integer = 0 To CmnLInes.Count - 1
                    SQLite_Stuff.Cmd.CommandText = CmnLInes(I)
                    Try
                        SQLite_Stuff.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        RetVal = False
                        SQLite_Stuff.Trx.Rollback()
                        GoTo Fini
                    End Try
                Next
                SQLite_Stuff.Trx.Commit()

                SQLite_Stuff.Cmd.CommandText = " DELETE FROM CONFIG "
                SQLite_Stuff.Cmd.ExecuteNonQuery()

Fini:
                SQLite_Stuff.Conn.Close()
            Else
                RetVal = False
            End If

            SQLite_Stuff.Dispose()
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Fills an empty SIGS table from SIG_SQL.TXT, running one SQL statement per line in a single
    ''' transaction. On success the file is deleted. Any failing line rolls everything back, closes
    ''' the file, keeps it and returns False. A non-empty SIGS table or a missing file leaves things
    ''' as they are and returns True.
    ''' </summary>
    Public Function Create_SIGS_In_Config() As Boolean
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)

        Create_SIGS_In_Config = True

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Config_DataBase, False, True) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

            SQL_Stuff.Cmd.CommandText = " SELECT COUNT(*) FROM SIGS"
            If CType(SQL_Stuff.Cmd.ExecuteScalar, Integer) = 0 Then
                Dim SQL_Reader As StreamReader = Nothing
                Try
                    If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\" & "SIG_SQL.TXT") Then
                        SQL_Reader = New StreamReader(SQL_Cls.DataDir & "\" & "SIG_SQL.TXT")

                        SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
                        SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
                        Do Until SQL_Reader.EndOfStream
                            SQL_Stuff.Cmd.CommandText = SQL_Reader.ReadLine
                            SQL_Stuff.Cmd.ExecuteNonQuery()
                        Loop
                        SQL_Stuff.Trx.Commit()
                        SQL_Reader.Close()
                        SQL_Reader.Dispose()
                        Try
                            My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\" & "SIG_SQL.TXT")
                        Catch ex As Exception

                        End Try
                    End If
                Catch ex As Exception
                    If SQL_Reader IsNot Nothing Then SQL_Reader.Close()
                    SQL_Stuff.Trx.Rollback()

                    Create_SIGS_In_Config = False
                End Try
            End If
            SQL_Stuff.Conn.Close()
        End If
        SQL_Stuff.Dispose()

    End Function

    ''' <summary>
    ''' Adds signature conversions from SIG_CONVERT.TXT while SIG_CONVERT holds fewer than 2100
    ''' rows. Each line is SIG|INTAKE_CODE or SIG|INTAKE_CODE|DRUG_FORM. Lines with fewer than two
    ''' fields are skipped; lines with four or more are treated as two fields with an empty
    ''' DRUG_FORM. The SIG goes through Cmn_NonSQL.Cleanup_SIG before both the existence check and
    ''' the insert, so matching uses the cleaned text. The file is not deleted here.
    ''' </summary>
    Public Function Create_SIGS_Convert() As Boolean
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim Current_Count As Integer = 0

        Create_SIGS_Convert = True

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Stats_DataBase, False, True) Then
            SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand

            SQL_Stuff.Cmd.CommandText = "SELECT COUNT(*) FROM SIG_CONVERT"
            Current_Count = CType(SQL_Stuff.Cmd.ExecuteScalar, Integer)
            SQL_Stuff.Conn.Close()
        End If
        Dim X() As String
        Dim rdr As System.IO.StreamReader = Nothing
        Dim SQL_Lines As New List(Of String)
        ' If the count query could not run, Current_Count stays 0 and the file is still read.
        If Current_Count < 2100 Then
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\" & "SIG_CONVERT.TXT") Then
                Try
                    rdr = New StreamReader(SQL_Cls.DataDir & "\" & "SIG_CONVERT.TXT")


                    If Common.OpenConnection2(SQL_Stuff.Conn, Common.Stats_DataBase, False, True) Then
                        SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
                        Do Until rdr.EndOfStream
                            X = Split(rdr.ReadLine, "|")
                            If X.Length >= 2 Then
                                SQL_Stuff.Cmd.CommandText = "SELECT COUNT(*) FROM SIG_CONVERT WHERE SIG = '" & Cmn_NonSQL.Cleanup_SIG(X(0)).Replace("'", "''") & "'"
                                Current_Count = CType(SQL_Stuff.Cmd.ExecuteScalar, Integer)
                                ' The check runs against the table before any insert, so two lines
                                ' with the same cleaned SIG are both queued.
                                If Current_Count = 0 Then
                                    If X.Length = 3 Then
                                        SQL_Lines.Add("INSERT INTO SIG_CONVERT (SIG, INTAKE_CODE, DRUG_FORM ) VALUES ('" & Cmn_NonSQL.Cleanup_SIG(X(0)).Replace("'", "''") & "','" & X(1).Replace("'", "''") & "','" & X(2).Replace("'", "''") & "')")
                                    Else
                                        SQL_Lines.Add("INSERT INTO SIG_CONVERT (SIG, INTAKE_CODE, DRUG_FORM ) VALUES ('" & Cmn_NonSQL.Cleanup_SIG(X(0)).Replace("'", "''") & "','" & X(1).Replace("'", "''") & "','')")

                                    End If
                                End If

                            End If
                        Loop
                        rdr.Close()

                        rdr.Dispose()

                        If SQL_Lines.Count > 0 Then
                            ' Inserts run in one transaction once the whole file is read. A failed
                            ' insert is ignored and the rest still commit.
                            SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
                            SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
                            For I As Integer = 0 To SQL_Lines.Count - 1
                                SQL_Stuff.Cmd.CommandText = SQL_Lines(I)
                                Try
                                    SQL_Stuff.Cmd.ExecuteNonQuery()
                                Catch ex As Exception

                                End Try
                            Next
                            SQL_Stuff.Trx.Commit()
                        End If

                        SQL_Stuff.Conn.Close()
                    End If
                Catch ex As Exception
                    If rdr IsNot Nothing Then rdr.Close()
                    Create_SIGS_Convert = False
                End Try
            End If
        End If
        SQL_Stuff.Dispose()

        Return Create_SIGS_Convert

    End Function

    ''' <summary>
    ''' Per-med result for Set_Meds_HOA: the key (IDNO, Pill_No) plus the four HH:mm times to write.
    ''' </summary>
    Public Structure New_HOA_Struc
        Dim Pill_No As Integer
        Dim IDNO As Integer
        Dim AM_HOA As String
        Dim PM_HOA As String
        Dim SP_HOA As String
        Dim HS_HOA As String
    End Structure

    ''' <summary>
    ''' Finds meds whose AM_HOA is the literal '00:02' and asks Common.Find_eMAR_Intake_Time_To_Use
    ''' for four times, based on the patient's facility, first and last name and birth date. The
    ''' times are written back as HH:mm. Read errors are swallowed, so only meds read before an
    ''' error get updated. Each update error shows a message box, but the other updates still
    ''' commit.
    ''' </summary>
    Public Sub Set_Meds_HOA()

        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim Temp As Non_SQL.HOA_Times
        Dim Temp2 As New New_HOA_Struc
        Dim All_HOA As New List(Of New_HOA_Struc)

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Manual_Interface_DataBase, False, True) Then
            Try

                SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
                SQL_Stuff.Cmd.CommandText = " SELECT PILL_NO, T2.IDNO, AM_HOA, PM_HOA, SP_HOA, HS_HOA, FACILITY_ID, FIRSTNAME, LASTNAME, BIRTHDATE FROM MEDS T1, PATIENT T2 "
                SQL_Stuff.Cmd.CommandText &= " WHERE T1.IDNO = T2.IDNO AND AM_HOA = '00:02'"
                SQL_Stuff.Rdr = SQL_Stuff.Cmd.ExecuteReader
                While SQL_Stuff.Rdr.Read
                    Temp = Common.Find_eMAR_Intake_Time_To_Use(CType(SQL_Stuff.Rdr.Item(6), String), CType(SQL_Stuff.Rdr.Item(7), String), CType(SQL_Stuff.Rdr.Item(8), String), CType(SQL_Stuff.Rdr.Item(9), String), Config.Common)
                    Temp2.AM_HOA = Format(Temp.Morning_Time, "HH:mm")
                    Temp2.PM_HOA = Format(Temp.Noon_Time, "HH:mm")
                    Temp2.SP_HOA = Format(Temp.Evening_Time, "HH:mm")
                    Temp2.HS_HOA = Format(Temp.Bedtime_Time, "HH:mm")
                    Temp2.IDNO = CType(SQL_Stuff.Rdr.Item(1), Integer)
                    Temp2.Pill_No = CType(SQL_Stuff.Rdr.Item(0), Integer)
                    ' Temp2 is a structure, so Add stores a copy, and reusing Temp2 for the next
                    ' row leaves earlier entries unchanged.
                    All_HOA.Add(Temp2)
                End While
                SQL_Stuff.Rdr.Close()
            Catch ex As Exception

            End Try
            SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
            SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
            For I As Integer = 0 To All_HOA.Count - 1
                SQL_Stuff.Cmd.CommandText = " UPDATE MEDS SET"
                SQL_Stuff.Cmd.CommandText &= " AM_HOA = '" & All_HOA(I).AM_HOA & "', "
                SQL_Stuff.Cmd.CommandText &= " PM_HOA = '" & All_HOA(I).PM_HOA & "', "
                SQL_Stuff.Cmd.CommandText &= " SP_HOA = '" & All_HOA(I).SP_HOA & "', "
                SQL_Stuff.Cmd.CommandText &= " HS_HOA = '" & All_HOA(I).HS_HOA & "'"
                SQL_Stuff.Cmd.CommandText &= " WHERE IDNO = " & All_HOA(I).IDNO.ToString
                SQL_Stuff.Cmd.CommandText &= " AND PILL_NO = " & All_HOA(I).Pill_No.ToString
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Next
            SQL_Stuff.Trx.Commit()
            SQL_Stuff.Conn.Close()
        End If
        All_HOA.Clear()
        SQL_Stuff.Dispose()

    End Sub

    ''' <summary>
    ''' Sets SPC_PROCESS = 'NOP' on PRN meds whose drug form fails Cmn_NonSQL.Valid_Drug_Form for
    ''' the current config. Only rows whose INTAKE_TIME contains PRN but not ##, and whose
    ''' SPC_PROCESS is not already NOP, are checked. A NULL SPC_PROCESS fails the &lt;&gt; test in
    ''' SQL, so those rows are skipped too.
    ''' </summary>
    Public Sub Set_PRN_Other_To_NoPrint()
        Dim SQL_Stuff As New SQL_Cls.SQL_Connectors(1)
        Dim CommandStr As New List(Of String)

        If Common.OpenConnection2(SQL_Stuff.Conn, Common.Manual_Interface_DataBase, False, True) Then
            Try
                SQL_Stuff.Cmd = SQL_Stuff.Conn.CreateCommand
                SQL_Stuff.Cmd.CommandText = " SELECT PILL_NO, IDNO, DRUG_FORM, SPC_PROCESS FROM MEDS "
                SQL_Stuff.Cmd.CommandText &= " WHERE INTAKE_TIME NOT LIKE '%##%' AND INTAKE_TIME LIKE '%PRN%' AND SPC_PROCESS <> 'NOP'"
                SQL_Stuff.Rdr = SQL_Stuff.Cmd.ExecuteReader
                While SQL_Stuff.Rdr.Read
                    If Cmn_NonSQL.Valid_Drug_Form(SQL_Stuff.Rdr.Item(2).ToString, Config.Common) = False Then
                        CommandStr.Add("UPDATE MEDS SET SPC_PROCESS = 'NOP' WHERE IDNO = " & SQL_Stuff.Rdr.Item(1).ToString & " AND PILL_NO = " & SQL_Stuff.Rdr.Item(0).ToString)
                    End If
                End While
                SQL_Stuff.Rdr.Close()
            Catch ex As Exception

            End Try
            SQL_Stuff.Trx = SQL_Stuff.Conn.BeginTransaction
            SQL_Stuff.Cmd.Transaction = SQL_Stuff.Trx
            For I As Integer = 0 To CommandStr.Count - 1
                SQL_Stuff.Cmd.CommandText = CommandStr(I)
                Try
                    SQL_Stuff.Cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try
            Next
            SQL_Stuff.Trx.Commit()
            SQL_Stuff.Conn.Close()
        End If
        CommandStr.Clear()
        SQL_Stuff.Dispose()

    End Sub

    ''' <summary>
    ''' Handles the start of a date-reformat pass: resets and shows the bar, and names the table and
    ''' field being worked on.
    ''' </summary>
    Public Sub Reformat_Date_Count_Change(Total_Recs As Long, table As String, Field As String) Handles Common.Reformat_Date_Count
        Form1.ProgressBar1.Visible = True
        Form1.ProgressBar1.Value = 0
        Form1.Reformat_Label.Text = "Table : " & table & ", Field : " & Field
        Form1.Reformat_Label.Visible = True

    End Sub

    ''' <summary>
    ''' Each progress value goes straight to the bar, so it must stay within the bar's range. At
    ''' exactly 100, the bar and label are hidden again.
    ''' </summary>
    Public Sub Reformat_Progress_Change(iNewProgress As Long) Handles Common.Reformat_Progress_Changed
        Form1.ProgressBar1.Value = iNewProgress
        Common.DoEvents()
        If iNewProgress = 100 Then
            Form1.ProgressBar1.Visible = False
            Form1.Reformat_Label.Visible = False
        End If
    End Sub

    Public Structure Ports_Struc
        Dim Port_No As Integer
        Dim Port_Name As String
        Dim Port_CS As Boolean
    End Structure

    Public Structure Return_Struc
        Dim Success As Boolean
        Dim Med_Affected As Integer
        Dim Patient_Affected As Integer
        Dim Warning_Msg As String
    End Structure

    Public Structure Translate_Struc
        Dim IDNO As Integer
        Dim Pill_No As Integer
        Dim Instr As String
        Dim Abbrev As String
    End Structure

    ''' <summary>
    ''' Backs up the data folder's top-level files into "Backup &lt;stored version&gt;" when the
    ''' stored version is older than the running one. Files named PRT.* in any case are left out. An
    ''' existing copy is deleted before copying; a file whose old copy cannot be deleted is skipped
    ''' without being counted. Returns True when no backup is due or every copy succeeded, and False
    ''' when a folder cannot be created or any copy failed.
    ''' </summary>
    Public Function Do_Take_Backup_Copy() As Boolean
        Dim FLes As ReadOnlyCollection(Of String)
        Dim FilCount As Integer = 0
        Dim FileInf As FileInfo

        FLes = My.Computer.FileSystem.GetFiles(SQL_Cls.DataDir, FileIO.SearchOption.SearchTopLevelOnly, "*.*")

        Form1.ProgressBar1.Visible = True
        Form1.ProgressBar1.Value = 0
        ' The Temp folder is created whether or not a backup follows. If creating it fails, the
        ' method returns False before anything is copied.
        Dim Temp_Dir As String = SQL_Cls.DataDir & "\Temp"

        If My.Computer.FileSystem.DirectoryExists(Temp_Dir) = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(Temp_Dir)
            Catch ex As Exception
                Return False
            End Try
        End If

        If Config.Common.Version <> "" AndAlso New Version(Config.Common.Version) < My.Application.Info.Version Then
            Dim Dest_Dir As String = SQL_Cls.DataDir & "\Backup " & Config.Common.Version
            If My.Computer.FileSystem.DirectoryExists(Dest_Dir) = False Then
                Try
                    My.Computer.FileSystem.CreateDirectory(Dest_Dir)
                Catch ex As Exception
                    Return False
                End Try
            End If
            For I As Integer = 0 To FLes.Count - 1
                ' The bar only moves forward: with 40 files, file 10 sets it to 25, and
                ' Common.DoEvents runs once per rise.
                If (I / FLes.Count) * 100 > Form1.ProgressBar1.Value Then
                    Form1.ProgressBar1.Value = ((I / FLes.Count) * 100)
                    Common.DoEvents()
                End If
                FileInf = My.Computer.FileSystem.GetFileInfo(FLes(I))
                If Not FileInf.Name.ToUpper.StartsWith("PRT.") Then
                    If My.Computer.FileSystem.FileExists(Dest_Dir & "\" & FileInf.Name) Then
                        Try
                            My.Computer.FileSystem.DeleteFile(Dest_Dir & "\" & FileInf.Name)
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If

                    Try
                        My.Computer.FileSystem.CopyFile(FLes(I).ToString, Dest_Dir & "\" & FileInf.Name)
                    Catch ex As Exception
                        FilCount += 1
                    End Try
                End If
            Next
            Form1.ProgressBar1.Visible = False
        Else
            Form1.ProgressBar1.Visible = False
            Return True
        End If
        Form1.ProgressBar1.Visible = False
        If FilCount = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region
End Module
