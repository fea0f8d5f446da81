Imports WindowsApplication1
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading
Imports Common
Imports System.DirectoryServices.AccountManagement

Namespace Global.Zentaza
''' <summary>
''' Shared state plus one-shot setup and conversion routines. Nearly every routine follows the same
''' pattern: create a connector, open it through Common.OpenConnection2 on one named database, run
''' its SQL, then close and dispose it. When the open fails, most routines skip their work without
''' raising anything. Some failures are appended to Error_List, others are shown in a message box,
''' and many are ignored.
''' </summary>
Module UAC_Module

    Public Error_Message As String

    ''' <summary>
    ''' Built from the command-line arguments when the module is first used. Because it is declared
    ''' WithEvents, the Handles clauses below receive its master-drug progress and date-reformat
    ''' events, and each of those handlers updates Form1.
    ''' </summary>
    Public WithEvents Common As New SQL_Cls(My.Application.CommandLineArgs)
    ''' <summary>
    ''' Helper used for work that needs no database here: AES_Decrypt, Return_Date, Cleanup_SIG, and
    ''' the prescriber lookup and data calls.
    ''' </summary>
    Public Cmn_NonSQL As New Non_SQL
    ''' <summary>
    ''' Read through Config.Common by most routines below (version, feature flags, prescribers, comm
    ''' folder), so it must already be loaded before they are called.
    ''' </summary>
    Public Config As Non_SQL.Config_Struc
    ''' <summary>
    ''' Collects messages from the disk-space, security-seeding and folder-permission routines.
    ''' Entries are appended, never cleared here, so callers can count new messages by comparing
    ''' sizes.
    ''' </summary>
    Public Error_List As New List(Of String)
    Public Error_Count As Integer = 0
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart

    ''' <summary>
    ''' Negative percentages are ignored. Any other value is written straight to the progress bar,
    ''' and DoEvents lets the form repaint during the long drug-database work.
    ''' </summary>
    Public Sub Master_Drug_Progress_Change(Pct As Long) Handles Common.Master_Drug_DB_Progress
        If Pct >= 0 Then
            Form1.ProgressBar1.Value = Pct
            Common.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Result record with a success flag, counts of medication and patient rows touched, and a
    ''' warning text.
    ''' </summary>
    Public Structure Return_Struc
        Dim Success As Boolean
        Dim Med_Affected As Integer
        Dim Patient_Affected As Integer
        Dim Warning_Msg As String
    End Structure

    ''' <summary>
    ''' One row of per-print-type counters (reprint, manual, auto) with a timestamp and a MOIS month
    ''' key.
    ''' </summary>
    Public Structure DB_Stats2_Struc
        Dim PRINT_TYPE As String
        Dim REPRINT As Integer
        Dim MANUAL As Integer
        Dim AUTO As Integer
        Dim LAST_TSTMP As String
        Dim MOIS As String
    End Structure

    Structure Translate_Struc
        Dim IDNO As Integer
        Dim Pill_No As Integer
        Dim Instr As String
        Dim Abbrev As String
    End Structure
    ''' <summary>
    ''' One STATS_DETAIL row as rebuilt by Split_Multi_Month_Stats_Detail. Mois holds "yyyy:MM" and
    ''' LAST_TSTMP holds "yyyy-MM-dd HH:mm:ss".
    ''' </summary>
    Structure Detail_Struc
        Dim Qty As Integer
        Dim NDC As String
        Dim Age_Range As String
        Dim Intake_Time As String
        Dim LAST_TSTMP As String
        Dim Mois As String
    End Structure
    ''' <summary>
    ''' Returns False as soon as a drive whose root starts with C:\ has less free space than the
    ''' threshold, and records a message in Error_List. Returns True when every such drive passes or
    ''' when no drive matches.
    ''' </summary>
    Public Function Enough_Disk_Space() As Boolean

        ' 104857600 bytes is 100 × 1024 × 1024, the 100 MB named in the error text.
        Dim Free As Long = 104857600L

        Dim AllDrives() As IO.DriveInfo = IO.DriveInfo.GetDrives()

        For i As Integer = 0 To AllDrives.Count - 1
            If AllDrives(i).RootDirectory.ToString.StartsWith("C:\") Then
                If AllDrives(i).TotalFreeSpace < Free Then
                    Error_List.Add("C: Drive has less than 100 MB of free Space.  Please cleanup drive before using Zentaza")
                    Return False
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs only while pill photos are not yet enabled in Config. It reads the highest PHOTO_ID as
    ''' a rough count of downloaded photos. Below 10000 it shows Refresh_DB, and on a Yes answer it
    ''' starts the photo updater from ProgramDir.
    ''' </summary>
    Public Sub Enable_Pill_Photos()

        If Not Config.Common.Use_Pill_Photos Then
            Dim Pill_Cnt As Integer = 0
            ' The photo database is queried only on major version 10 or later, or when
            ' PILL_PHOTOS.DB3 exists in DataDir. Otherwise Pill_Cnt stays 0, which always leads to
            ' the prompt.
            If My.Application.Info.Version.Major >= 10 OrElse My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\PILL_PHOTOS.DB3") Then
                Dim Connector As New SQL_Cls.SQL_Connectors(1)
                If Common.OpenConnection2(Connector.Conn, Common.Pill_Photo_DataBase, True, True) Then
                    Connector.Cmd.CommandText = "SELECT MAX(PHOTO_ID) FROM PILL_PHOTOS"
                    Try
                        ' On an empty table MAX returns NULL, CInt of that throws, and the catch
                        ' sets the count to 0, so an empty table is treated like a missing one.
                        Pill_Cnt = CInt(Connector.Cmd.ExecuteScalar)
                    Catch ex As Exception
                        Pill_Cnt = 0
                    End Try
                    Connector.Conn.Close()
                End If
                Connector.Dispose()
            End If
            If Pill_Cnt < 10000 Then
                If Refresh_DB.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                    Try
                        Process.Start(SQL_Cls.ProgramDir & "\Pill_Photos_Updater.exe")
                    Catch ex As Exception
                        MsgBox("Could Not find the Program to Download the Pill Photos.")
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the local PATCHES TO INSTALL item and stamps LAST VALIDATE PATCH with the time one
    ''' year before now. It then records the running version through Common.Save_Version only when
    ''' it differs from the stored Config.Common.Version.
    ''' </summary>
    Public Sub Save_Version()

        Common.Save_Local_Config_Element("PATCHES TO INSTALL", "", 0, "Y", "", False)
        Common.Save_Common_Config_Element("LAST VALIDATE PATCH", Format(Now.AddDays(-365), "yyyy-MM-dd HH:mm:ss"), 0, "Y", Config.Common.Comm_Folder, "", False)

        If Not Config.Common.Version = My.Application.Info.Version.ToString Then
            ' From major version 10 on, the stored MAX_Version is passed along unchanged. Below
            ' 10, the running version is passed for both arguments.
            If My.Application.Info.Version.Major >= 10 Then
                Common.Save_Version(My.Application.Info.Version.ToString, Config.Common.MAX_Version, Config.Common.Comm_Folder)
            Else
                Common.Save_Version(My.Application.Info.Version.ToString, My.Application.Info.Version.ToString, Config.Common.Comm_Folder)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Gives every MED_GROUPING row whose CONFIG is empty the value '-- Standard --'. An error in
    ''' the update, such as a missing table, is ignored and the connection is still closed.
    ''' </summary>
    Public Sub Apply_STD_Config_In_Grouping()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, True, True) Then

            Try
                Connector.Cmd.CommandText = " UPDATE MED_GROUPING SET CONFIG = '-- Standard --' WHERE CONFIG = ''"
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Moves selected medication pill numbers below 500 into the 500+ range by adding 500 (pill 123
    ''' becomes 623) and marks them KEEP = 'Y'. Pills already at 500 or above are not selected
    ''' again, so a second run changes nothing.
    ''' </summary>
    Public Sub Change_eMAR_Pill_No()
        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim Cmd_Txt As New List(Of String)

        If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, True, True) Then
            Connector.Cmd.CommandText = " SELECT IDNO, PILL_NO FROM MEDS WHERE (KEEP = 'Y' OR PILL_NO >= 100) AND (PROFILE_ONLY ='Y' OR DRUG_FORM = 'ZZT') AND PILL_NO < 500"
            Connector.Rdr = Connector.Cmd.ExecuteReader
            ' Updates are only collected while the reader is open. The reader must be closed
            ' before commands can run on the same connection.
            While Connector.Rdr.Read
                Dim Pill_No As Integer = CInt(Connector.Rdr(1))
                If Pill_No < 500 Then
                    Pill_No = Pill_No + 500
                    ' The WHERE clause also matches the old PILL_NO, so a row whose number already
                    ' changed is not touched.
                    Cmd_Txt.Add(" UPDATE MEDS SET KEEP = 'Y', PILL_NO = " & Pill_No.ToString & " WHERE IDNO = " & Connector.Rdr(0).ToString & " AND PILL_NO = " & Connector.Rdr(1).ToString)
                End If
            End While
            Connector.Rdr.Close()
            Connector.Trx = Connector.Conn.BeginTransaction
            Connector.Cmd.Transaction = Connector.Trx

            ' All collected updates run inside one transaction. A failing update is skipped, and
            ' the remaining ones are still committed.
            For x As Integer = 0 To Cmd_Txt.Count - 1
                Connector.Cmd.CommandText = Cmd_Txt(x)
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try
            Next
            Connector.Trx.Commit()
            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Does nothing once Config marks the birth-date reset as done. Otherwise it opens the
    ''' Reset_BirthDate dialog only when at least one patient carries the birth date 1950-01-01. The
    ''' connector is disposed on every path.
    ''' </summary>
    Public Sub Reset_BirthDates_1950()
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Not Config.Common.BirthDate_Reset Then
            If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, True, True) Then
                Connector.Cmd.CommandText = " SELECT COUNT(*) FROM PATIENT WHERE BIRTHDATE = '1950-01-01'"
                If CInt(Connector.Cmd.ExecuteScalar) > 0 Then
                    Reset_BirthDate.ShowDialog()
                End If
                Connector.Conn.Close()
            End If
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Seeds the security database with fixed functions, three built-in roles, their function
    ''' grants, three built-in users and a one-to-one user-to-role link. Each table is rebuilt only
    ''' when its count of built-in rows is not the expected one, and every failed statement adds a
    ''' message to Error_List while the rest continue.
    ''' </summary>
    Public Sub Add_Basic_Security_Entries()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        ' Paired by index with Function_ID. Several names appear twice with different IDs
        ' (CONFIGURATION as 5 and 50, MED_INFO as 4 and 40, REPORT SETTINGS as 8 and 80), so the
        ' IDs, not the names, identify each function.
        Dim Function_Name As String() = {"LOGON", "REPRINTS", "MANUAL_INTERFACE", "MED_INFO", "CONFIGURATION", "MANAGE_SECURITY", "REPORT SETTINGS", "RESTORE BACKUP",
                                        "CONFIGURATION", "CONFIGURATION VIEW", "MED_INFO", "MED_INFO VIEW",
                                        "PATIENT PROFILE EXPORT", "PATIENT PROFILE IMPORT", "PATIENT PROFILE PRINT", "PATIENT PROFILE VIEW", "REPORT SETTINGS", "REPORT SETTINGS VIEW", "PATIENT PROFILE", "PATIENT PROFILE LIMITED"}
        ' Integer literals in a String array are converted implicitly, so each ID is stored as
        ' text such as "50" and concatenated into SQL as-is.
        Dim Function_ID As String() = {1, 2, 3, 4, 5, 6, 8, 9,
                                       50, 51,
                                       40, 41,
                                       33, 32, 34, 31, 80, 81, 30, 35}
        ' The grant sets are role 1 with 8 functions, role 2 with 3 and role 3 with 6, which gives
        ' the 17 FUNCTION_BY_ROLES rows checked further down.
        Dim Function_Name_1 As String() = {"LOGON", "REPRINTS", "MANUAL_INTERFACE", "MED_INFO", "CONFIGURATION", "MANAGE_SECURITY", "REPORT SETTINGS", "RESTORE BACKUP"}
        Dim Function_ID_1 As String() = {1, 2, 3, 4, 5, 6, 8, 9}

        Dim Function_Name_2 As String() = {"LOGON", "CONFIGURATION VIEW", "MANAGE_SECURITY"}
        Dim Function_ID_2 As String() = {1, 51, 6}

        Dim Function_Name_3 As String() = {"LOGON", "REPRINTS", "MANUAL_INTERFACE", "MED_INFO", "CONFIGURATION", "REPORT SETTINGS"}
        Dim Function_ID_3 As String() = {1, 2, 3, 4, 5, 8}

        Dim Log_Cnt As Integer = Error_List.Count

        If Common.OpenConnection2(Connector.Conn, SQL_Cls.SECURITY_DB, True, True) Then

            For i As Integer = 0 To Function_Name.Count - 1

                ' A function is inserted only when its ID is absent, so an existing row with that
                ' ID keeps whatever name it already has.
                Connector.Cmd.CommandText = " SELECT COUNT(*) FROM FUNCTIONS WHERE FUNC_ID = '" & Function_ID(i) & "'"
                If CInt(Connector.Cmd.ExecuteScalar) = 0 Then
                    Connector.Cmd.CommandText = "INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES(" & Function_ID(i).ToString & ",'" & Function_Name(i) & "'); "
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                End If

            Next

            Connector.Cmd.CommandText = " SELECT COUNT(*) FROM ROLES WHERE ROLE_ID <= 3; "

            ' Anything other than exactly three roles with IDs up to 3 causes all of them to be
            ' deleted and reinserted. With only roles 1 and 2 present, both are removed and all
            ' three are written again.
            If CInt(Connector.Cmd.ExecuteScalar) <> 3 Then

                Connector.Cmd.CommandText = " DELETE FROM ROLES WHERE ROLE_ID <= 3; "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(1,'ZENTAZA ADMINISTRATOR','Y','',''); "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(2,'SECURITY ADMINISTRATOR','Y','',''); "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO ROLES (ROLE_ID, ROLE_NAME, KEEP_FLG, LAST_TMST, USERID) VALUES(3,'PUBLIC','Y','',''); "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

            End If

            Connector.Cmd.CommandText = " SELECT COUNT(*) FROM FUNCTION_BY_ROLES WHERE ROLE_ID <= 3; "
            ' 17 is 8 + 6 + 3, the total of the three grant lists. Any other count wipes the
            ' grants of roles 1 to 3 and rewrites them all.
            If CInt(Connector.Cmd.ExecuteScalar) <> 17 Then

                Connector.Cmd.CommandText = " DELETE FROM FUNCTION_BY_ROLES WHERE ROLE_ID <= 3; "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                For i As Integer = 0 To Function_Name_1.Count - 1

                    Connector.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(1," & Function_ID_1(i).ToString & ",'',''); "
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                Next

                For i As Integer = 0 To Function_Name_3.Count - 1

                    Connector.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(3," & Function_ID_3(i).ToString & ",'',''); "
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                Next

                For i As Integer = 0 To Function_Name_2.Count - 1

                    Connector.Cmd.CommandText = " INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID, LAST_TMST, USERID) VALUES(2," & Function_ID_2(i).ToString & ",'',''); "
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Error_List.Add("Error Creating Security Entry : " & ex.Message)
                    End Try
                Next

            End If

            Connector.Cmd.CommandText = " SELECT COUNT(*) FROM USERS WHERE USER_id <= 3; "
            ' The same all-or-nothing rule applies to users 1 to 3: unless exactly three exist,
            ' they are deleted and recreated with their fixed logons.
            If CInt(Connector.Cmd.ExecuteScalar) <> 3 Then

                Connector.Cmd.CommandText = " DELETE FROM USERS WHERE USER_ID <= 3; "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                Connector.Cmd.CommandText &= "1,'Zentaza','Zentaza','Y','support@vendor.example','CHANGE_ME','N','',''); "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                Connector.Cmd.CommandText &= "2,'ADMIN','ADMIN','Y','','ADMIN','N','',''); "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, KEEP_FLG,EMAIL_ADDR,PASSWORD,NEW_FLG, LAST_TMST,MOD_USERID) VALUES("
                Connector.Cmd.CommandText &= "3,'Public','Public','Y','','Public','N','',''); "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

            End If


            Connector.Cmd.CommandText = " SELECT COUNT(*) FROM USER_BY_ROLES WHERE USER_ID <= 3; "
            ' Links user 1 to role 1, user 2 to role 2 and user 3 to role 3, rebuilt together
            ' unless exactly three links exist.
            If CInt(Connector.Cmd.ExecuteScalar) <> 3 Then

                Connector.Cmd.CommandText = " DELETE FROM USER_BY_ROLES WHERE USER_ID <= 3; "
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(1,1,'','')"
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(2,2,'','')"
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

                Connector.Cmd.CommandText = " INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID,LAST_TMST,USERID) VALUES(3,3,'','')"
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Error_List.Add("Error Creating Security Entry : " & ex.Message)
                End Try

            End If

            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the next role ID, never below 100. MAX 42 is raised to 99 and gives 100, while MAX
    ''' 150 gives 151. A NULL MAX on an empty table makes CInt throw, shows a message and also
    ''' yields 100.
    ''' </summary>
    Public Function Get_Max_Role_ID() As Integer
        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim New_Role As Integer = 0

        If Common.OpenConnection2(Connector.Conn, SQL_Cls.SECURITY_DB, True, True) Then
            Connector.Cmd.CommandText = "SELECT MAX(ROLE_ID) FROM ROLES "
            Try
                New_Role = CInt(Connector.Cmd.ExecuteScalar)
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
            Connector.Conn.Close()
        End If
        Connector.Dispose()
        If New_Role < 99 Then New_Role = 99
        Return New_Role + 1
    End Function

    ''' <summary>
    ''' Turns each 'SECURITY USER' config entry into a security-database user with role grants. It
    ''' then converts the SECURITY PASSWORD level into separate password-rule items and deletes most
    ''' SECURITY items, so a second run finds nothing left to migrate.
    ''' </summary>
    Public Sub Migrate_Security_Entries()
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connector.Conn, Common.Config_DataBase, True, True) Then

            Connector.Cmd.CommandText = "SELECT COUNT(*) FROM CMN_CONFIG WHERE ITEM = 'SECURITY USER';"
            Dim Cnt As Integer = CInt(Connector.Cmd.ExecuteScalar)
            If Cnt > 0 Then
                ' Role IDs are offsets from this value. When Get_Max_Role_ID returns 100, the
                ' grants below use roles 101 to 105.
                Dim Max_Role As Integer = Get_Max_Role_ID()
                Connector.Cmd.CommandText = "SELECT VALUECHAR FROM CMN_CONFIG WHERE ITEM = 'SECURITY USER';"
                Try
                    Connector.Rdr = Connector.Cmd.ExecuteReader
                    While Connector.Rdr.Read
                        ' Each entry is split on "###": field 0 is the logon, field 1 the
                        ' encrypted password passed through AES_Decrypt, and fields 2 to 6 are
                        ' "True"/other flags. A missing trailing field counts as not "True".
                        Dim Txt_Values As String() = Split(Connector.Rdr(0).ToString, "###")
                        Dim User_id As Integer = Create_New_User_id(Txt_Values(0).ToString, Cmn_NonSQL.AES_Decrypt(Txt_Values(1)).ToString)
                        Add_User_Role(User_id, 1)
                        ' Every migrated user gets role 1, and field 2 = "True" adds role 2. For
                        ' "amy###x###True###False" on a Max_Role of 100, with the config-function
                        ' switch on, the user gets roles 1 and 2 but not 104 or 105.
                        If Txt_Values.Count >= 3 AndAlso Txt_Values(2).ToString = "True" Then
                            Add_User_Role(User_id, 2)
                        End If
                        ' Pattern for each feature: when its Security_*_Function switch is off,
                        ' every user receives the feature's roles; when it is on, only users whose
                        ' matching field is "True" do. Config maps to +4 and +5, manual to +2,
                        ' meds to +3 and reprint to +1.
                        If Not Config.Common.Security_Config_Function Then
                            Add_User_Role(User_id, Max_Role + 4)
                            Add_User_Role(User_id, Max_Role + 5)
                        Else
                            If Txt_Values.Count >= 4 AndAlso Txt_Values(3).ToString = "True" Then
                                Add_User_Role(User_id, Max_Role + 4)
                                Add_User_Role(User_id, Max_Role + 5)
                            End If
                        End If
                        If Not Config.Common.Security_Manual_Function Then
                            Add_User_Role(User_id, Max_Role + 2)
                        Else
                            If Txt_Values.Count >= 5 AndAlso Txt_Values(4).ToString = "True" Then
                                Add_User_Role(User_id, Max_Role + 2)
                            End If
                        End If

                        If Not Config.Common.Security_Meds_Function Then
                            Add_User_Role(User_id, Max_Role + 3)
                        Else
                            If Txt_Values.Count >= 6 AndAlso Txt_Values(5).ToString = "True" Then
                                Add_User_Role(User_id, Max_Role + 3)
                            End If
                        End If
                        If Not Config.Common.Security_Reprint_Function Then
                            Add_User_Role(User_id, Max_Role + 1)
                        Else
                            If Txt_Values.Count >= 7 AndAlso Txt_Values(6).ToString = "True" Then
                                Add_User_Role(User_id, Max_Role + 1)
                            End If
                        End If
                    End While
                Catch ex As Exception
                    MsgBox("Database Error : " & ex.Message)
                End Try
                Connector.Rdr.Close()
            End If

            ' COALESCE turns a NULL level into 0, and a missing row also ends as 0 through CInt.
            ' Level 2 adds the number, special and upper/lower rules, level 1 adds only
            ' upper/lower, and any other value adds none.
            Connector.Cmd.CommandText = "SELECT COALESCE(VALUEINT,0) FROM CMN_CONFIG WHERE ITEM = 'SECURITY PASSWORD';"
            Cnt = CInt(Connector.Cmd.ExecuteScalar)
            If Cnt = 2 Then
                Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PASSWORD NUMBER','True',0,'N')"
                Connector.Cmd.ExecuteNonQuery()
                Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PASSWORD SPECIAL','True',0,'N')"
                Connector.Cmd.ExecuteNonQuery()
                Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PASSWORD UPPER LOWER','True',0,'N')"
                Connector.Cmd.ExecuteNonQuery()
            ElseIf Cnt = 1 Then
                Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PASSWORD UPPER LOWER','True',0,'N')"
                Connector.Cmd.ExecuteNonQuery()
            End If

            ' Every SECURITY item is removed except SECURITY USE, SECURITY AUTO_LOGOFF and
            ' SECURITY DOUBLE LOGON. This step runs even when no SECURITY USER rows existed.
            Connector.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM LIKE 'SECURITY%' AND ITEM <> 'SECURITY USE' AND ITEM <> 'SECURITY AUTO_LOGOFF' AND ITEM <> 'SECURITY DOUBLE LOGON'; "
            Try
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Error_List.Add("Error deleting Old Security Entry : " & ex.Message)
            End Try

            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Computes the next user ID as MAX(USER_ID) + 1 with a floor of 100 (MAX 57 gives 100, MAX 120
    ''' gives 121). The user is inserted only when no logon matches case-insensitively. When a match
    ''' exists nothing is written, but the computed ID is still returned.
    ''' </summary>
    Public Function Create_New_User_id(user_name As String, pw As String) As Integer
        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim New_Role As Integer = 0

        If Common.OpenConnection2(Connector.Conn, SQL_Cls.SECURITY_DB, True, True) Then
            Connector.Cmd.CommandText = "SELECT MAX(USER_ID) FROM USERS "
            Try
                New_Role = CInt(Connector.Cmd.ExecuteScalar)
                New_Role += 1
                If New_Role < 100 Then New_Role = 100
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try

            Connector.Cmd.CommandText = "SELECT COUNT(*) FROM USERS WHERE UPPER(LOGON_USER_ID) = '" & user_name.Replace("'", "''").ToUpper & "'"
            If CInt(Connector.Cmd.ExecuteScalar) = 0 Then
                Connector.Cmd.CommandText = "INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, LAST_TMST, MOD_USERID) VALUES("
                ' The logon text fills both LOGON_USER_ID and USER_NAME. Quotes are doubled in
                ' every text value, and the new user is flagged KEEP_FLG 'N' and NEW_FLG 'N'.
                Connector.Cmd.CommandText &= New_Role.ToString & ",'" & user_name.Replace("'", "''") & "','" & user_name.Replace("'", "''") & "','" & Replace(pw, "'", "''") & "','N','N','','','')"
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Can't insert users : " & ex.Message)
                End Try
            End If

            Connector.Conn.Close()
        End If
        Connector.Dispose()
        Return New_Role

    End Function

    ''' <summary>
    ''' Opens its own connection for every single grant and stamps the row with the current local
    ''' time. A failed insert shows a message box and leaves the connection to be released by
    ''' Dispose.
    ''' </summary>
    Public Sub Add_User_Role(user_id As Integer, Role_ID As Integer)
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connector.Conn, SQL_Cls.SECURITY_DB, True, True) Then
            Connector.Cmd.CommandText = "INSERT INTO USER_BY_ROLES ( USER_ID, ROLE_ID, LAST_TMST, USERID) VALUES("
            Connector.Cmd.CommandText &= user_id.ToString & "," & Role_ID.ToString & ",'" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "',''); "
            Try
                Connector.Cmd.ExecuteNonQuery()
                Connector.Conn.Close()
            Catch ex As Exception
                MsgBox("Database Error : " & ex.Message)
            End Try
        End If
        Connector.Dispose()
    End Sub

    ''' <summary>
    ''' Pct is a fraction scaled by 114 and capped at 100, so the bar fills before the work ends:
    ''' 0.5 shows 57, and 0.9 gives 102.6, which rounds to 103 and is capped to 100.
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
    ''' Moves the profile-signoff choice from the PRF_RPT.CFG file in DataDir into a PROFILE SIGNOFF
    ''' config row stored as "True"/"False". Nothing happens when the file is absent.
    ''' </summary>
    Public Sub Set_Profile_Signoff_In_Config()

        Dim Flg As Boolean = False

        Dim File_Exist As Boolean
        If Not My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\PRF_RPT.CFG") Then
            Flg = False
            File_Exist = False
        Else
            File_Exist = True
            Try
                Dim Reader As New System.IO.StreamReader(SQL_Cls.DataDir & "\PRF_RPT.CFG")
                Dim check As String = Reader.ReadLine()
                Reader.Close()
                Reader.Dispose()
                ' Only a first line that is exactly "FALSE" after trimming, in upper case, means
                ' False; "false" or any other text means True. An empty file makes ReadLine return
                ' Nothing, so Trim throws, the outer catch sets False, and the file-delete step is
                ' skipped.
                If check.Trim = "FALSE" Then
                    Flg = False
                Else
                    Flg = True
                End If
                Try
                    My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\PRF_RPT.CFG")
                Catch ex As Exception

                End Try
            Catch ex As Exception
                Flg = False
            End Try
        End If

        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If File_Exist Then
            If Common.OpenConnection2(Connector.Conn, Common.Config_DataBase, True, True) Then
                Connector.Trx = Connector.Conn.BeginTransaction
                Connector.Cmd.Transaction = Connector.Trx

                ' The old row is removed in its own committed transaction, and the new row is
                ' inserted after that commit.
                Connector.Cmd.CommandText = "DELETE FROM CONFIG WHERE ITEM = 'PROFILE SIGNOFF'"
                Connector.Cmd.ExecuteNonQuery()
                Connector.Trx.Commit()
                Connector.Cmd.CommandText = "INSERT INTO CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('PROFILE SIGNOFF','" & Flg.ToString & "',0,'N',0)"
                Connector.Cmd.ExecuteNonQuery()
            End If
            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' On OS versions from 6.2.9200 upward, sets the machine policy value EnableLinkedConnections
    ''' to 1 and tells the user a reboot may be needed. Any failure is ignored, including missing
    ''' rights to write under LocalMachine or a missing key.
    ''' </summary>
    Public Sub Enable_Network_Drive()

        Dim Client_Requirements As New Version(6, 2, 9200, 0)
        If Environment.OSVersion.Version >= Client_Requirements Then
            Dim pLocalKey As Microsoft.Win32.RegistryKey
            pLocalKey = Microsoft.Win32.Registry.LocalMachine

            With pLocalKey

                Try
                    Dim pCurrUserKey As Microsoft.Win32.RegistryKey = pLocalKey.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", True)
                    ' A missing value comes back as Nothing, which compares as unequal to 1, so it
                    ' is created. The message appears only when the value is actually changed.
                    If pCurrUserKey.GetValue("EnableLinkedConnections") <> 1 Then
                        pCurrUserKey.SetValue("EnableLinkedConnections", 1)
                        MsgBox("If your configuration Extract File is located on a Network Drive, a Reboot is required to be able to correctly Configure Zentaza", MsgBoxStyle.Information)
                    End If
                Catch ex As Exception
                End Try

            End With
        End If

    End Sub

    ''' <summary>
    ''' Rewrites every CONFIG value equal to the first literal into the second, whatever its ITEM.
    ''' </summary>
    Public Sub Change_OpusISM_to_Interx()
        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connector.Conn, Common.Config_DataBase, True, True) Then
            Connector.Cmd.CommandText = "UPDATE CONFIG SET VALUECHAR = 'INTERX' WHERE VALUECHAR = 'Opus ISM'"
            Connector.Cmd.ExecuteNonQuery()
            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Grants full control to the local Everyone group on DataDir and DataDir\News, then makes sure
    ''' the Photos and Restore subfolders exist. The result reflects only the News grant, so a
    ''' failed DataDir grant followed by a good News grant still returns True, although the failure
    ''' stays in Error_List.
    ''' </summary>
    Public Function Do_Set_Privileges() As Boolean

        Dim Flg As Boolean
        ' The group name is resolved from the well-known world SID instead of a literal, so the
        ' localized account name is used on non-English Windows.
        Dim Everyone As String = TryCast(New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing).Translate(GetType(NTAccount)), NTAccount).ToString
        If AddFileSecurity(SQL_Cls.DataDir, Everyone, "FullControl") Then
            Flg = True
        Else
            Flg = False
            Error_List.Add("Can't add Full Control to Data Dir")
        End If
        If AddFileSecurity(SQL_Cls.DataDir & "\News", Everyone, "FullControl") Then
            Flg = True
        Else
            Flg = False
            Error_List.Add("Can't add Full Control to News Folder")
        End If


        If Not My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Photos") Then
            Try
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Photos")
            Catch ex As Exception
                ' A folder that cannot be created ends the routine with False at once.
                Return False
            End Try
        End If

        If Not My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Restore") Then
            Try
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Restore")
            Catch ex As Exception
                Return False
            End Try
        End If

        Return Flg

    End Function

    ''' <summary>
    ''' Returns False without a message when the directory does not exist. Otherwise it adds three
    ''' allow rules for the account (object-inherit, no inheritance and container-inherit, each with
    ''' InheritOnly) and writes the ACL back. Any exception is recorded in Error_List and gives
    ''' False.
    ''' </summary>
    Public Function AddFileSecurity(ByVal filePath As String, ByVal username As String, ByVal power As String) As Boolean

        Dim Flg As Boolean = False
        If My.Computer.FileSystem.DirectoryExists(filePath) Then

            Dim dInfo = New DirectoryInfo(filePath)

            Try

                Dim dAcl As System.Security.AccessControl.DirectorySecurity = dInfo.GetAccessControl()

                dAcl.AddAccessRule(New FileSystemAccessRule(username, FileSystemRights.FullControl, InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow))
                dAcl.AddAccessRule(New FileSystemAccessRule(username, FileSystemRights.FullControl, InheritanceFlags.None, PropagationFlags.InheritOnly, AccessControlType.Allow))
                dAcl.AddAccessRule(New FileSystemAccessRule(username, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit, PropagationFlags.InheritOnly, AccessControlType.Allow))
                dInfo.SetAccessControl(dAcl)
                Flg = True

            Catch ex As Exception
                Error_List.Add("Security Error = " & ex.Message)
                Flg = False
            End Try
        End If
        Return Flg

    End Function

    ''' <summary>
    ''' Collapses every NDC number stored more than once to a single row. For each number it reads
    ''' one record through Common.Read_NDC, deletes all rows with that number, then reinserts the
    ''' record on a new connection.
    ''' </summary>
    Public Sub Remove_Duplicate_NDC()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim List_of_NDC As New List(Of String)
        Dim NDC_Records As New List(Of Non_SQL.NDCData_Struc)

        If Common.OpenConnection2(Connector.Conn, Common.Drug_DataBase, True, True) Then

            Connector.Cmd.CommandText = "SELECT NDC_NO, COUNT(*) FROM NDC GROUP BY NDC_NO HAVING COUNT(*) > 1"
            Connector.Rdr = Connector.Cmd.ExecuteReader
            Try
                While Connector.Rdr.Read
                    List_of_NDC.Add(Connector.Rdr(0).ToString)
                End While
                Connector.Rdr.Close()
            Catch ex As Exception

            End Try

            For i As Integer = 0 To List_of_NDC.Count - 1
                Dim NDC_Data As Non_SQL.NDCData_Struc = Common.Read_NDC(List_of_NDC(i))
                ' Numbers whose lookup is not a valid search are left out, so their duplicate rows
                ' stay as they are.
                If NDC_Data.Valid_Search Then
                    NDC_Records.Add(NDC_Data)
                End If
            Next

            For i As Integer = 0 To NDC_Records.Count - 1
                ' Deletes happen before any reinsert. If a later insert for a number fails, the
                ' error is ignored and that number is left with no row.
                Connector.Cmd.CommandText = "DELETE FROM NDC WHERE NDC_NO = '" & Replace(NDC_Records(i).NDC_No, "'", "''") & "'"
                Try
                    Connector.Cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try
            Next

            Connector.Conn.Close()

        End If
        Connector.Dispose()

        If NDC_Records.Count > 0 Then

            Connector = New SQL_Cls.SQL_Connectors(1)

            If Common.OpenConnection2(Connector.Conn, Common.Drug_DataBase, True, True) Then
                For i As Integer = 0 To NDC_Records.Count - 1
                    Connector.Cmd.CommandText = "INSERT INTO NDC (NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_FORM, DRUG_BATCH, BRAND_NAME, DRUG_EXPIRY, GENERIC_NAME, IMPRINT, MANUAL_STATUS, DRUG_MFG, SIDE_EFFECTS, SOURCE, SPC_PROCESS, VERIFIED_STATUS, LAST_UPDT, CSA_SCHEDULE) VALUES("
                    Connector.Cmd.CommandText &= "'" & Replace(NDC_Records(i).NDC_No, "'", "''") & "','" & Replace(NDC_Records(i).Name, "'", "''") & "','" & Replace(NDC_Records(i).Desc, "'", "''") & "','" & Replace(NDC_Records(i).Form, "'", "''") & "','" & Replace(NDC_Records(i).Batch, "'", "''") & "','" & Replace(NDC_Records(i).Brand, "'", "''") & "','"
                    Connector.Cmd.CommandText &= Replace(NDC_Records(i).Expiry, "'", "''") & "','" & Replace(NDC_Records(i).Generic, "'", "''") & "','" & Replace(NDC_Records(i).Imprint, "'", "''") & "','" & Replace(NDC_Records(i).Manual_Status, "'", "''") & "','" & Replace(NDC_Records(i).Mfg, "'", "''") & "','"
                    Connector.Cmd.CommandText &= Replace(NDC_Records(i).Side_Effects, "'", "''") & "','" & Replace(NDC_Records(i).Source, "'", "''") & "','" & Replace(NDC_Records(i).SPC_Process, "'", "''") & "','" & Replace(NDC_Records(i).Verified_Status, "'", "''") & "','" & Replace(NDC_Records(i).Last_updt, "'", "''") & "','"
                    Connector.Cmd.CommandText &= Replace(NDC_Records(i).CSA_Schedule, "'", "''") & "')"
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                Next
                Connector.Conn.Close()
            End If
        End If
        NDC_Records.Clear()

        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' Stamps rows of STATS2 and STATS_DETAIL that have an empty MOIS with the current month as
    ''' "yyyy:MM", zero-padded, so month 7 ends in ":07". Failures in either update are ignored.
    ''' </summary>
    Public Sub Apply_Month_To_Stats()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connector.Conn, Common.Stats_DataBase, True, True) Then

            Connector.Cmd.Connection = Connector.Conn

            Connector.Cmd.CommandText = "UPDATE STATS2 SET MOIS = '" & Now.Year.ToString & ":" & Now.Month.ToString("00") & "' WHERE MOIS = ''"
            Try
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            Connector.Cmd.CommandText = "UPDATE STATS_DETAIL SET MOIS = '" & Now.Year.ToString & ":" & Now.Month.ToString("00") & "' WHERE MOIS = ''"
            Try
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            Connector.Conn.Close()

        End If

        Connector.Dispose()


    End Sub

    ''' <summary>
    ''' Deletes STATS2 and STATS_DETAIL rows from three months ago and earlier, cutoff month
    ''' included. The zero-padded "yyyy:MM" text sorts like a date, so run in month 5 it removes
    ''' months 1 and 2 of that year and every earlier year.
    ''' </summary>
    Public Sub Remove_Old_Stats()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim Remove_Date As DateTime = Now.AddMonths(-3)

        If Common.OpenConnection2(Connector.Conn, Common.Stats_DataBase, True, True) Then

            Connector.Cmd.Connection = Connector.Conn

            Connector.Cmd.CommandText = "DELETE FROM STATS2 WHERE MOIS <= '" & Remove_Date.Year.ToString & ":" & Remove_Date.Month.ToString("00") & "'"
            Try
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            Connector.Cmd.CommandText = "DELETE FROM STATS_DETAIL WHERE MOIS <= '" & Remove_Date.Year.ToString & ":" & Remove_Date.Month.ToString("00") & "'"
            Try
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

            Connector.Conn.Close()

        End If

        Connector.Dispose()


    End Sub

    ''' <summary>
    ''' Rebuilds STATS_DETAIL so each row covers one calendar month. Every row's QTY is spread over
    ''' the months from its LAST_TSTMP up to now, in proportion to the hours that fall in each
    ''' month. The table is then emptied and rewritten from the collected pieces.
    ''' </summary>
    Public Sub Split_Multi_Month_Stats_Detail()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim Stat_Rec As New Detail_Struc
        Dim Stat_Rec_List As New List(Of Detail_Struc)
        Dim do_abort As Boolean = False

        If Common.OpenConnection2(Connector.Conn, Common.Stats_DataBase, True, True) Then

            Connector.Cmd.CommandText = "  Select LAST_tstmp, QTY, NDC, AGE_RANGE, INTAKE_TIME, MOIS"
            Connector.Cmd.CommandText &= " FROM STATS_DETAIL"
            Try
                Connector.Rdr = Connector.Cmd.ExecuteReader
                While Connector.Rdr.Read
                    Dim Start_Time As Date = Cmn_NonSQL.Return_Date(Connector.Rdr(0))  'Retrieve Start Time'
                    Dim End_Time As Date = Now
                    Dim Total_Hours As Integer = DateDiff(DateInterval.Hour, Start_Time, End_Time)

                    ' Counts calendar-month steps, and the loop below produces Months + 1 pieces.
                    ' A row from the current month gives 0, so one piece.
                    Dim Months As Integer = (End_Time.Year * 12 + End_Time.Month) - (Start_Time.Year * 12 + Start_Time.Month)

                    Dim Current_Start_Dt As DateTime = Start_Time
                    Dim Current_End_Dt As DateTime = Start_Time

                    ' Adding the remaining days of the month plus 23:59:59 to the start date lands
                    ' on the last second of the start month. A start on day 20 of a 30-day month
                    ' ends on day 30 at 23:59:59.
                    Current_End_Dt = Current_End_Dt.Date + New TimeSpan(DateTime.DaysInMonth(Start_Time.Year, Start_Time.Month) - Start_Time.Day, 23, 59, 59)
                    Dim Current_Hours As Integer = DateDiff(DateInterval.Hour, Current_Start_Dt, Current_End_Dt)
                    ' The first share is capped at 1 because the month end is only clamped to now
                    ' on the next line. In the current month the piece's hours exceed the total,
                    ' so the row keeps its whole QTY.
                    Dim Current_Pct As Single = Math.Min(1, Current_Hours / Total_Hours)

                    If Current_End_Dt > End_Time Then Current_End_Dt = End_Time

                    For i As Integer = 0 To Months
                        Stat_Rec.Mois = Format(Current_Start_Dt, "yyyy:MM")
                        Stat_Rec.LAST_TSTMP = Format(Current_End_Dt, "yyyy-MM-dd HH:mm:ss")
                        ' CInt rounds each share separately, so pieces may not add up to the
                        ' original. From day 21 of a 30-day month until day 10 of the next, QTY
                        ' 100 over 456 hours gives 239/456 → 52 and 216/456 → 47, a total of 99.
                        Stat_Rec.Qty = CInt(Connector.Rdr(1) * Current_Pct)
                        Stat_Rec.NDC = CStr(Connector.Rdr(2))
                        Stat_Rec.Age_Range = CStr(Connector.Rdr(3))
                        Stat_Rec.Intake_Time = CStr(Connector.Rdr(4))
                        ' Detail_Struc is a structure, so each Add stores a copy, and reusing
                        ' Stat_Rec on the next pass does not change pieces already added.
                        Stat_Rec_List.Add(Stat_Rec)

                        ' The next piece starts one second after the previous end, at midnight on
                        ' the first of the following month, and ends on its last second or at now,
                        ' whichever comes first.
                        Current_Start_Dt = Current_End_Dt + New TimeSpan(0, 0, 1)
                        Current_End_Dt = Current_Start_Dt + New TimeSpan(DateTime.DaysInMonth(Current_Start_Dt.Year, Current_Start_Dt.Month) - 1, 23, 59, 59)
                        If Current_End_Dt > End_Time Then
                            Current_End_Dt = End_Time
                        End If
                        Current_Hours = DateDiff(DateInterval.Hour, Current_Start_Dt, Current_End_Dt)
                        Current_Pct = Current_Hours / Total_Hours
                    Next

                End While
                Connector.Rdr.Close()
            Catch ex As Exception
                do_abort = True
            End Try
            If Not do_abort Then
                Try
                    Connector.Rdr.Close()
                Catch ex As Exception

                End Try
                Connector.Conn.Close()
            End If
        End If

        ' When the read already failed, OrElse skips reopening. The block then only attempts a
        ' rollback (there is no transaction, and the error is ignored) and closes the connection
        ' the failed read left open.
        If do_abort OrElse Common.OpenConnection2(Connector.Conn, Common.Stats_DataBase, True, True) Then

            If Not do_abort Then
                Connector.Trx = Connector.Conn.BeginTransaction
                Connector.Cmd.Transaction = Connector.Trx
                ' The old rows are deleted and committed in their own transaction before the
                ' inserts begin, so rolling back the inserts after a failure does not bring those
                ' rows back.
                Connector.Cmd.CommandText = "DELETE FROM STATS_DETAIL"
                Connector.Cmd.ExecuteNonQuery()
                Connector.Trx.Commit()

                Connector.Trx = Connector.Conn.BeginTransaction
                Connector.Cmd.Transaction = Connector.Trx
                For i As Integer = 0 To Stat_Rec_List.Count - 1
                    Connector.Cmd.CommandText = "INSERT INTO STATS_DETAIL (LAST_TSTMP, QTY, NDC, AGE_RANGE, INTAKE_TIME, MOIS) VALUES ( "
                    Connector.Cmd.CommandText &= "'" & Stat_Rec_List(i).LAST_TSTMP & "',"
                    Connector.Cmd.CommandText &= Stat_Rec_List(i).Qty.ToString & ","
                    Connector.Cmd.CommandText &= "'" & Stat_Rec_List(i).NDC.Replace("'", "''") & "',"
                    Connector.Cmd.CommandText &= "'" & Stat_Rec_List(i).Age_Range.Replace("'", "''") & "',"
                    Connector.Cmd.CommandText &= "'" & Stat_Rec_List(i).Intake_Time.Replace("'", "''") & "',"
                    Connector.Cmd.CommandText &= "'" & Stat_Rec_List(i).Mois.Replace("'", "''") & "')"
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' The first failing insert stops the loop, and the rollback below discards
                        ' every insert made so far.
                        do_abort = True
                        Exit For
                    End Try
                Next
            End If

            If do_abort Then
                Try
                    Connector.Trx.Rollback()
                Catch ex As Exception

                End Try
            Else
                Connector.Trx.Commit()
            End If

            Connector.Conn.Close()
            Stat_Rec_List.Clear()
        End If

        Connector.Dispose()

    End Sub

    Public Sub Convert_Stats_to_Format_3()

        Split_Multi_Month_Stats_Detail()

    End Sub

    ''' <summary>
    ''' Moves the 'MAN INT M/P/V%' items from the config database into MAN_CONFIG of the
    ''' manual-interface database, then deletes them from the source. Returns False when no such
    ''' item exists or the interface database cannot be opened, and True when the config database
    ''' itself cannot be opened.
    ''' </summary>
    Public Function Copy_Manual_Config() As Boolean

        Dim Connector1 As New SQL_Cls.SQL_Connectors(1)
        Dim Connector As New SQL_Cls.SQLite_Connectors(1)
        Dim Flg As Boolean = True

        If Common.OpenConnection2(Connector1.Conn, Common.Config_DataBase, False, True) Then

            If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, True, True) Then

                Connector1.Cmd.CommandText = " SELECT COUNT(*) FROM CONFIG WHERE ITEM LIKE 'MAN INT M%' "
                Connector1.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT P%' "
                Connector1.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT V%' "

                If CInt(Connector1.Cmd.ExecuteScalar) > 0 Then

                    ' The interface database's own CONFIG table is emptied before the copy starts.
                    Connector.Cmd.CommandText = "DELETE FROM CONFIG"
                    Connector.Cmd.ExecuteNonQuery()

                    Connector1.Cmd.CommandText = " SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG WHERE ITEM LIKE 'MAN INT M%' "
                    Connector1.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT P%' "
                    Connector1.Cmd.CommandText &= "  OR ITEM LIKE 'MAN INT V%' "

                    Connector1.Rdr = Connector1.Cmd.ExecuteReader()
                    Connector.Trx = Connector.Conn.BeginTransaction
                    Connector.Cmd.Transaction = Connector.Trx

                    While Connector1.Rdr.Read
                        Connector.Cmd.CommandText = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT ) VALUES ('"
                        Connector.Cmd.CommandText &= Connector1.Rdr(0).ToString.Replace("'", "''") & "','"
                        Connector.Cmd.CommandText &= Connector1.Rdr(1).ToString.Replace("'", "''") & "','"
                        Connector.Cmd.CommandText &= Connector1.Rdr(2).ToString.Replace("'", "''") & "')"

                        ' A failing insert is skipped. The source items are still deleted
                        ' afterwards, including ones that were not copied.
                        Try
                            Connector.Cmd.ExecuteNonQuery()

                        Catch ex As Exception

                        End Try
                    End While
                    Connector.Trx.Commit()
                    Connector1.Rdr.Close()

                    Connector1.Cmd.CommandText = " DELETE FROM CONFIG WHERE ITEM LIKE 'MAN INT M%' "
                    Connector1.Cmd.CommandText &= " OR ITEM LIKE 'MAN INT P%' "
                    Connector1.Cmd.CommandText &= " OR ITEM LIKE 'MAN INT V%' "

                    Connector1.Cmd.ExecuteNonQuery()

                Else
                    Flg = False
                End If

                Connector1.Conn.Close()
                Connector.Conn.Close()
            Else
                Flg = False
            End If

        End If
        Connector.Dispose()
        Connector1.Dispose()
        Return Flg

    End Function

    ''' <summary>
    ''' First, when the manual-interface database still has a CONFIG table, copies all of its rows
    ''' into MAN_CONFIG in one transaction and empties CONFIG only after a full commit. Second, for
    ''' qualifying stored versions, adds a PACK_PHARMACIST = 'True' item to filter configs. Only the
    ''' first step decides the result.
    ''' </summary>
    Public Function Xfer_Manual_Config_And_Add_Pharmacist_STDSETS() As Boolean

        Dim Flg As Boolean = True
        If Common.SQLite_Table_Exists(Common.Manual_Interface_DataBase, "CONFIG") Then
            Dim Connector As New SQL_Cls.SQLite_Connectors(1)
            Dim Move_Items As New List(Of String)
            Dim Item_Txt As String
            If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, True, True) Then

                Connector.Cmd.CommandText = " SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG "
                Connector.Rdr = Connector.Cmd.ExecuteReader
                While Connector.Rdr.Read
                    Item_Txt = "INSERT INTO MAN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP ) VALUES ('"
                    Item_Txt &= Connector.Rdr(0).ToString.Replace("'", "''") & "','"
                    Item_Txt &= Connector.Rdr(1).ToString.Replace("'", "''") & "','"
                    Item_Txt &= Connector.Rdr(2).ToString.Replace("'", "''") & "','"
                    Item_Txt &= Connector.Rdr(3).ToString.Replace("'", "''") & "')"
                    Move_Items.Add(Item_Txt)
                End While
                Connector.Rdr.Close()

                Try
                    Connector.Trx = Connector.Conn.BeginTransaction
                    Connector.Cmd.Transaction = Connector.Trx
                Catch ex As Exception
                    Flg = False
                End Try

                If Flg Then
                    For i As Integer = 0 To Move_Items.Count - 1
                        Connector.Cmd.CommandText = Move_Items(i)
                        Try
                            Connector.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Flg = False
                            ' One failing insert rolls back every row copied so far and leaves
                            ' CONFIG untouched, so the move can be retried.
                            Connector.Trx.Rollback()
                            Exit For
                        End Try
                    Next
                End If

                If Flg Then
                    Connector.Trx.Commit()

                    Connector.Cmd.CommandText = " DELETE FROM CONFIG "
                    Connector.Cmd.ExecuteNonQuery()
                End If
                Connector.Conn.Close()
            Else
                Flg = False
            End If
            Connector.Dispose()
        End If

        ' Runs only when the stored version has exactly four dot-separated parts. An empty or
        ' shorter version skips the pharmacist step.
        Dim Mists As String() = Split(Config.Common.Version, ".")
        If Mists.Count = 4 Then
            Dim Apply_Pack_Pharmacist_To_Stdsets As Boolean = False

            If Mists(0) = "5" Or Mists(0) = "10" Then
                Apply_Pack_Pharmacist_To_Stdsets = True
            Else
                ' This is a text comparison, so "10" sorts before "3": versions 7.2.x.x and
                ' 7.10.x.x qualify, while 7.3.x.x and 7.4.x.x do not.
                If Mists(1) < "3" Then
                    Apply_Pack_Pharmacist_To_Stdsets = True
                End If
            End If

            If Apply_Pack_Pharmacist_To_Stdsets Then
                Dim Connector As New SQL_Cls.SQL_Connectors(1)
                Dim Pack_Pharm_Strings As New List(Of String)
                Dim Pack_Pharm_SubSets As New List(Of Integer)
                Dim Pack_Pharm_SD_Sets As New List(Of Integer)

                If Common.OpenConnection2(Connector.Conn, Common.Custom_DataBase, True, True) Then
                    ' Collects the names of custom sets whose TOPHD section holds PHARMACIST info.
                    ' These names are matched against FILTERNAME items in the config database.
                    Connector.Cmd.CommandText = "SELECT SET_NAME FROM SETS T1, CUSTOMSET T2 WHERE T1.SET_NO = T2.SET_NO AND INFO = 'PHARMACIST' AND SECTION = 'TOPHD'"
                    Connector.Rdr = Connector.Cmd.ExecuteReader
                    While Connector.Rdr.Read
                        Pack_Pharm_Strings.Add(CStr(Connector.Rdr(0)))
                    End While
                    Connector.Rdr.Close()
                    Connector.Conn.Close()
                End If

                If Pack_Pharm_Strings.Count > 0 Then
                    If Common.OpenConnection2(Connector.Conn, Common.Config_DataBase, True, True) Then

                        For i As Integer = 0 To Pack_Pharm_Strings.Count - 1
                            Connector.Cmd.CommandText = "SELECT CONFIG_NO FROM CONFIG WHERE ITEM = 'FILTERNAME' AND VALUECHAR = '" & Pack_Pharm_Strings(i).Replace("'", "''") & "'"
                            Connector.Rdr = Connector.Cmd.ExecuteReader
                            While Connector.Rdr.Read
                                Pack_Pharm_SubSets.Add(CInt(Connector.Rdr(0)))
                            End While
                            Connector.Rdr.Close()
                        Next
                        For i As Integer = 0 To Pack_Pharm_SubSets.Count - 1
                            ' A config number that already has a PACK_PHARMACIST item is skipped,
                            ' so reruns do not add duplicates.
                            Connector.Cmd.CommandText = "SELECT COUNT(*) FROM CONFIG WHERE ITEM = 'PACK_PHARMACIST' AND CONFIG_NO = " & Pack_Pharm_SubSets(i).ToString
                            If CInt(Connector.Cmd.ExecuteScalar) = 0 Then
                                Pack_Pharm_SD_Sets.Add(Pack_Pharm_SubSets(i))
                            End If
                        Next
                        For i As Integer = 0 To Pack_Pharm_SD_Sets.Count - 1
                            Connector.Cmd.CommandText = "INSERT INTO CONFIG (CONFIG_NO, ITEM, VALUECHAR, VALUEINT, KEEP) VALUES (" & Pack_Pharm_SD_Sets(i).ToString.Replace("'", "''")
                            Connector.Cmd.CommandText &= ",'PACK_PHARMACIST','True',0,'N')"
                            Connector.Cmd.ExecuteNonQuery()
                        Next
                        Connector.Conn.Close()
                    End If
                End If
                Connector.Dispose()
            End If
        End If

        Return Flg

    End Function

    ''' <summary>
    ''' Fills an empty SIGS table by running each line of SIG_SQL.TXT as one complete SQL statement,
    ''' all in one transaction, and deletes the file only after the commit. Any failure rolls back,
    ''' keeps the file and returns False. A missing file or a non-empty table returns True.
    ''' </summary>
    Public Function Create_SIGS_In_Config() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim Flg As Boolean = True

        If Common.OpenConnection2(Connector.Conn, Common.Config_DataBase, False, True) Then
            Connector.Cmd.CommandText = " SELECT COUNT(*) FROM SIGS"
            If CInt(Connector.Cmd.ExecuteScalar) = 0 Then

                Try
                    If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\SIG_SQL.TXT") Then
                        Dim SIG_Reader As New StreamReader(SQL_Cls.DataDir & "\SIG_SQL.TXT")
                        Connector.Trx = Connector.Conn.BeginTransaction
                        Connector.Cmd.Transaction = Connector.Trx
                        While Not SIG_Reader.EndOfStream
                            Connector.Cmd.CommandText = SIG_Reader.ReadLine
                            Connector.Cmd.ExecuteNonQuery()
                        End While
                        Connector.Trx.Commit()
                        SIG_Reader.Close()
                        SIG_Reader.Dispose()
                        Try
                            My.Computer.FileSystem.DeleteFile(SQL_Cls.DataDir & "\SIG_SQL.TXT")
                        Catch ex As Exception

                        End Try
                    End If
                Catch ex As Exception
                    Connector.Trx.Rollback()
                    Flg = False
                End Try
            End If
            Connector.Conn.Close()
        End If
        Connector.Dispose()

        Return Flg
    End Function

    ''' <summary>
    ''' Adds missing entries from SIG_CONVERT.TXT to SIG_CONVERT while that table has fewer than
    ''' 2100 rows. When the first count cannot be read, the count stays 0 and the import runs. The
    ''' routine always returns True.
    ''' </summary>
    Public Function Create_SIGS_Convert() As Boolean
        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim Num_Recs As Integer = 0
        Dim Flg As Boolean = True
        Dim Split_Txt As String()
        Dim SIG_Reader As StreamReader
        Dim Sqls As New List(Of String)

        If Common.OpenConnection2(Connector.Conn, Common.Stats_DataBase, False, True) Then
            Connector.Cmd.CommandText = "SELECT COUNT(*) FROM SIG_CONVERT"
            Num_Recs = CInt(Connector.Cmd.ExecuteScalar)
            Connector.Conn.Close()
        End If
        If Num_Recs < 2100 Then
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\SIG_CONVERT.TXT") Then

                Try
                    SIG_Reader = New StreamReader(SQL_Cls.DataDir & "\SIG_CONVERT.TXT")
                    If Common.OpenConnection2(Connector.Conn, Common.Stats_DataBase, False, True) Then
                        While Not SIG_Reader.EndOfStream
                            ' Each line is SIG|INTAKE_CODE, optionally followed by |DRUG_FORM.
                            ' Lines with fewer than two fields are skipped, and a line with four
                            ' or more fields gets a blank DRUG_FORM.
                            Split_Txt = Split(SIG_Reader.ReadLine, "|")
                            If Not Split_Txt.Count < 2 Then
                                ' The SIG is normalised by Cleanup_SIG before both the lookup and
                                ' the insert. The lookup checks only rows already stored, so a SIG
                                ' repeated in the file is queued twice.
                                Connector.Cmd.CommandText = "SELECT COUNT(*) FROM SIG_CONVERT WHERE SIG = '" & Cmn_NonSQL.Cleanup_SIG(Split_Txt(0)).Replace("'", "''") & "'"
                                Num_Recs = CInt(Connector.Cmd.ExecuteScalar)
                                If Num_Recs = 0 Then
                                    If Split_Txt.Count = 3 Then
                                        Sqls.Add("INSERT INTO SIG_CONVERT (SIG, INTAKE_CODE, DRUG_FORM ) VALUES ('" & Cmn_NonSQL.Cleanup_SIG(Split_Txt(0)).Replace("'", "''") & "','" & Split_Txt(1).Replace("'", "''") & "','" & Split_Txt(2).Replace("'", "''") & "')")
                                    Else
                                        Sqls.Add("INSERT INTO SIG_CONVERT (SIG, INTAKE_CODE, DRUG_FORM ) VALUES ('" & Cmn_NonSQL.Cleanup_SIG(Split_Txt(0)).Replace("'", "''") & "','" & Split_Txt(1).Replace("'", "''") & "','')")
                                    End If
                                End If

                            End If
                        End While
                        SIG_Reader.Close()
                        SIG_Reader.Dispose()
                        If Sqls.Count > 0 Then
                            Connector.Trx = Connector.Conn.BeginTransaction
                            Connector.Cmd.Transaction = Connector.Trx
                            For x As Integer = 0 To Sqls.Count - 1
                                Connector.Cmd.CommandText = Sqls(x)
                                Try
                                    Connector.Cmd.ExecuteNonQuery()
                                Catch ex As Exception

                                End Try
                            Next
                            Connector.Trx.Commit()
                        End If
                        Connector.Conn.Close()
                    End If

                Catch ex As Exception

                End Try

            End If
        End If
        Connector.Dispose()
        Return Flg

    End Function

    ''' <summary>
    ''' Rewrites the prescriber ID and name on MEDS and PATIENT rows from the configured prescriber
    ''' list. A negative ID is first resolved by name. A row changes only when valid data with
    ''' non-blank first and last names gives a different ID or name text.
    ''' </summary>
    Public Sub ReSet_Prescribers()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim SQLs As New List(Of String)
        Dim New_Presc_ID As Integer = -1
        Dim New_Presc_Data As Non_SQL.Prescriber_Info_Struc
        Dim New_Presc_Name As String = ""

        If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, False, True) Then

            Try
                Connector.Cmd.CommandText = " SELECT PILL_NO, IDNO, PRESC_ID, PRESCRIBER FROM MEDS"
                Connector.Rdr = Connector.Cmd.ExecuteReader
                While Connector.Rdr.Read
                    ' The ID column is converted through its text. A NULL gives "", which fails
                    ' conversion and ends the scan of that table, while updates already queued are
                    ' kept.
                    New_Presc_ID = Connector.Rdr(2).ToString
                    If New_Presc_ID < 0 Then
                        New_Presc_ID = Cmn_NonSQL.Find_Presc_ID(Connector.Rdr(3).ToString, Config.Common.Prescribers)
                    End If
                    New_Presc_Data = Cmn_NonSQL.Get_Presc_Data(New_Presc_ID, Connector.Rdr(3).ToString, Config.Common.Prescribers, 0)
                    If New_Presc_Data.Valid_Info And New_Presc_Data.Prescriber_LastName.Trim.Length > 0 And New_Presc_Data.Prescriber_FirstName.Trim.Length > 0 Then
                        ' Names are rebuilt as "Last, First" in proper case, so "LAST"/"FIRST"
                        ' becomes "Last, First". Any other stored format therefore counts as a
                        ' change.
                        New_Presc_Name = StrConv(New_Presc_Data.Prescriber_LastName.Trim, VbStrConv.ProperCase) & ", " & StrConv(New_Presc_Data.Prescriber_FirstName.Trim, VbStrConv.ProperCase)
                        If Not New_Presc_Data.Presc_ID = New_Presc_ID Or New_Presc_Name <> Connector.Rdr(3) Then
                            SQLs.Add("UPDATE MEDS SET PRESC_ID = " & New_Presc_Data.Presc_ID.ToString & ", PRESCRIBER ='" & New_Presc_Name.Replace("'", "''") & "' WHERE IDNO =" & Connector.Rdr(1).ToString & " AND PILL_NO = " & Connector.Rdr(0).ToString)
                        End If
                    End If
                End While
                Connector.Rdr.Close()
            Catch ex As Exception

            End Try
            Try
                Connector.Cmd.CommandText = " SELECT IDNO, PATIENT_DR_ID, PATIENT_DOCTOR FROM PATIENT"
                Connector.Rdr = Connector.Cmd.ExecuteReader
                While Connector.Rdr.Read
                    New_Presc_ID = Connector.Rdr(1).ToString
                    If New_Presc_ID < 0 Then
                        New_Presc_ID = Cmn_NonSQL.Find_Presc_ID(Connector.Rdr(2).ToString, Config.Common.Prescribers)
                    End If
                    New_Presc_Data = Cmn_NonSQL.Get_Presc_Data(New_Presc_ID, Connector.Rdr(2).ToString, Config.Common.Prescribers, 0)
                    If New_Presc_Data.Valid_Info And New_Presc_Data.Prescriber_LastName.Trim.Length > 0 And New_Presc_Data.Prescriber_FirstName.Trim.Length > 0 Then
                        New_Presc_Name = StrConv(New_Presc_Data.Prescriber_LastName.Trim, VbStrConv.ProperCase) & ", " & StrConv(New_Presc_Data.Prescriber_FirstName.Trim, VbStrConv.ProperCase)
                        If Not New_Presc_Data.Presc_ID = New_Presc_ID Or New_Presc_Name <> Connector.Rdr(2) Then
                            SQLs.Add("UPDATE PATIENT SET PATIENT_DR_ID = " & New_Presc_Data.Presc_ID.ToString & ", PATIENT_DOCTOR ='" & New_Presc_Name.Replace("'", "''") & "' WHERE IDNO =" & Connector.Rdr(0).ToString)
                        End If
                    End If
                End While
                Connector.Rdr.Close()
            Catch ex As Exception

            End Try
            ' All queued MEDS and PATIENT updates run in one transaction. A failing update is
            ' skipped and the rest are committed.
            If SQLs.Count > 0 Then
                Connector.Trx = Connector.Conn.BeginTransaction
                Connector.Cmd.Transaction = Connector.Trx
                For i As Integer = 0 To SQLs.Count - 1
                    Connector.Cmd.CommandText = SQLs(i)
                    Try
                        Connector.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                Next
                Connector.Trx.Commit()
            End If
            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    Public Sub Set_PRN_Other_To_NoPrint()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Connector.Conn, Common.Manual_Interface_DataBase, False, True) Then
            ' Medications with intake times starting with PRN and special process STD are switched
            ' to SEP. Any other process value is left as it is.
            Connector.Cmd.CommandText = "UPDATE MEDS SET SPC_PROCESS = 'SEP' WHERE SPC_PROCESS = 'STD' AND INTAKE_TIME LIKE 'PRN%'"
            Try
                Connector.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            Connector.Conn.Close()
        End If
        Connector.Dispose()

    End Sub

    ''' <summary>
    ''' At the start of each reformat pass the bar is reset to 0 and the label names the table and
    ''' field being reformatted.
    ''' </summary>
    Public Sub Reformat_Date_Count_Change(Total_Recs As Long, table As String, Field As String) Handles Common.Reformat_Date_Count
        Form1.ProgressBar1.Visible = True
        Form1.ProgressBar1.Value = 0
        Form1.Reformat_Label.Text = "Table : " & table & ", Field : " & Field
        Form1.Reformat_Label.Visible = True
    End Sub

    Public Sub Reformat_Progress_Change(iNewProgress As Long) Handles Common.Reformat_Progress_Changed

        Form1.ProgressBar1.Value = iNewProgress
        Common.DoEvents()

        ' Progress exactly at 100 hides both the bar and the label. A pass that never reports 100
        ' leaves them visible.
        If iNewProgress = 100 Then
            Form1.ProgressBar1.Visible = False
            Form1.Reformat_Label.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Always makes sure DataDir\Temp exists. When the stored version is non-empty and lower than
    ''' the running one, copies the top-level DataDir files into "Backup &lt;stored version&gt;".
    ''' Returns False when a folder cannot be created or any copy fails, and True otherwise,
    ''' including when no backup was needed.
    ''' </summary>
    Public Function Do_Take_Backup_Copy() As Boolean
        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim File As FileInfo
        Dim Err_Cnt As Integer = 0

        ' The file list is taken before any folder is created and covers only the top level, so
        ' subfolders are never copied.
        Files = My.Computer.FileSystem.GetFiles(SQL_Cls.DataDir, FileIO.SearchOption.SearchTopLevelOnly, "*.*")

        Form1.ProgressBar1.Visible = True
        Form1.ProgressBar1.Value = 0

        Dim Target_Dir As String = SQL_Cls.DataDir & "\Temp"

        If Not My.Computer.FileSystem.DirectoryExists(Target_Dir) Then
            Try
                My.Computer.FileSystem.CreateDirectory(Target_Dir)
            Catch ex As Exception
                Return False
            End Try
        End If
        If Config.Common.Version <> "" And Config.Common.Version < My.Application.Info.Version.ToString Then

            Target_Dir = SQL_Cls.DataDir & "\Backup " & Config.Common.Version

            If Not My.Computer.FileSystem.DirectoryExists(Target_Dir) Then
                Try
                    My.Computer.FileSystem.CreateDirectory(Target_Dir)
                Catch ex As Exception
                    Return False
                End Try
            End If

            For i As Integer = 0 To Files.Count - 1

                ' The bar only moves forward. With 200 files it advances by whole percents every
                ' two files.
                If (i / Files.Count) * 100 > Form1.ProgressBar1.Value Then

                    Form1.ProgressBar1.Value = CInt((i / Files.Count) * 100)

                    Common.DoEvents()
                End If

                File = My.Computer.FileSystem.GetFileInfo(Files(i))
                ' Files whose names start with "PRT." are never copied. An existing copy is
                ' replaced, but if it cannot be deleted the file is skipped without adding to the
                ' error count.
                If Not File.Name.ToUpper.StartsWith("PRT.") Then
                    If My.Computer.FileSystem.FileExists(Target_Dir & "\" & File.Name) Then
                        Try
                            My.Computer.FileSystem.DeleteFile(Target_Dir & "\" & File.Name)
                        Catch ex As Exception
                            Continue For
                        End Try
                    End If
                    Try
                        My.Computer.FileSystem.CopyFile(Files(i).ToString, Target_Dir & "\" & File.Name)
                    Catch ex As Exception
                        Err_Cnt += 1
                    End Try
                End If

            Next

            Form1.ProgressBar1.Visible = False

        Else
            Form1.ProgressBar1.Visible = False
            Return True
        End If

        Form1.ProgressBar1.Visible = False

        If Err_Cnt = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns True as soon as anything in the server's character setup is not UTF-8: a matching
    ''' server variable, a 'disp%' schema default, a table collation, or a column character set or
    ''' collation. Returns False when all are UTF-8 or the connection cannot be opened. It has no
    ''' declared type, so the Boolean comes back as Object.
    ''' </summary>
    Public Function Check_For_UTF8()

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim I_Said_No As Boolean = False

        If Common.OpenConnection2(Connector.Conn, "", True, True) Then

            Connector.Cmd.CommandText = "SHOW VARIABLES LIKE 'char%server%'"
            Connector.Rdr = Connector.Cmd.ExecuteReader

            While Connector.Rdr.Read
                ' The value is upper-cased before the prefix test, so both "utf8" and "utf8mb4"
                ' pass while "latin1" sets the flag.
                If Not Connector.Rdr(1).ToString.ToUpper.StartsWith("UTF8") Then
                    I_Said_No = True
                End If
            End While
            Connector.Rdr.Close()

            Connector.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.schemata where schema_name like 'disp%' and (DEFAULT_CHARACTER_SET_NAME not like 'utf8%' or DEFAULT_CHARACTER_SET_NAME is NULL)"

            If CInt(Connector.Cmd.ExecuteScalar) > 0 Then
                I_Said_No = True
            End If

            Connector.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES where TABLE_schema like 'disp%' and (TABLE_COLLATION not like 'utf8%general%' or TABLE_COLLATION is NULL)"
            If CInt(Connector.Cmd.ExecuteScalar) > 0 Then
                I_Said_No = True
            End If

            Connector.Cmd.CommandText = "SELECT COUNT(DISTINCT CONCAT(TABLE_SCHEMA, TABLE_NAME)) FROM INFORMATION_SCHEMA.COLUMNS where TABLE_schema like 'disp%'  and (CHARACTER_SET_NAME not like 'utf8%' or COLLATION_NAME not like 'utf8%')"
            If CInt(Connector.Cmd.ExecuteScalar) > 0 Then
                I_Said_No = True
            End If
            Connector.Conn.Close()
        End If
        Connector.Dispose()

        Return I_Said_No

    End Function

    ''' <summary>
    ''' Returns True when any 'disp%' table disagrees with the expected state. When encryption is
    ''' expected, that means a table with empty CREATE_OPTIONS; otherwise, a table with any
    ''' CREATE_OPTIONS text. Returns False when nothing disagrees or the connection cannot be
    ''' opened.
    ''' </summary>
    Public Function Check_for_Encryption(Encryption_Enabled As Boolean)

        Dim Connector As New SQL_Cls.SQL_Connectors(1)
        Dim I_Said_No As Boolean = False

        If Common.OpenConnection2(Connector.Conn, "", True, True) Then
            If Encryption_Enabled Then
                Connector.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES where TABLE_schema like 'disp%' and CREATE_OPTIONS = ''"
            Else
                Connector.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES where TABLE_schema like 'disp%' and CREATE_OPTIONS <> ''"
            End If
            I_Said_No = Connector.Cmd.ExecuteScalar > 0
            Connector.Conn.Close()
        End If
        Connector.Dispose()
        Return I_Said_No

    End Function

End Module
End Namespace
