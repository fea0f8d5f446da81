Imports System.Data.SQLite
Imports System.IO
Imports Common
Imports WindowsApplication1
Imports Xunit
Imports Zentaza.TestSupport

''' <summary>
''' Installation - Conversion Task's jobs on MariaDB from scripts/env.sh. DataDir is a folder of each
''' test holding DISPDDL.DB3 and the saved login; its store ID puts the databases in scratch schemas
''' (*_ZT22, dropped after).
''' </summary>
Public Class InstallationTests
    Implements IDisposable

    ''' <summary>
    ''' Store ID ZT22 is why the queries below use schemas such as dispcfg_zt22.
    ''' </summary>
    Private Const Store As String = "ZT22"
    ''' <summary>
    ''' A GUID in "N" format (32 hex digits, no hyphens) gives every test instance its own folder.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "Installation_Conversion_Task.Tests." & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' Only DISPDDL.DB3 is copied. Env falls back to the given default when the variable is
        ' unset.
        File.Copy(Path.Combine(Env("ZENTAZA_DATADIR", "/usr/share/Zentaza"), "DISPDDL.DB3"), Path.Combine(Dir, "DISPDDL.DB3"))
        ' DataDir is set before SQL_Cls is built, so the new instance works in this folder.
        SQL_Cls.DataDir = Dir
        UAC_Module.Common = New SQL_Cls(Nothing)
        UAC_Module.Common.Validate_SQlite_Database("MYSQLCFG")
        Save_Login("3306", Store)
        ' Rebuilt after Save_Login, so this instance starts from the saved login for ZT22.
        UAC_Module.Common = New SQL_Cls(Nothing)
        UAC_Module.Error_List.Clear()
    End Sub

    Private Shared Sub Save_Login(Port As String, Store_ID As String)
        Dim Auth As SQL_Cls.DBMS_Auth_Struc = UAC_Module.Common.Load_MySql_Auth()
        ' The port is kept as a string. An empty Store_ID or port is accepted as given.
        Auth.Server = "127.0.0.1" : Auth.Port = Port : Auth.Store_ID = Store_ID
        Auth.User = Env("ZENTAZA_DB_USER", "zentaza") : Auth.Password = Env("ZENTAZA_DB_PASS", "Zentaza-2026")
        UAC_Module.Common.Save_Connection_Detail(Auth)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ClearAllPools releases pooled SQLite handles on the .DB3 files, so the folder can be
        ' deleted.
        Drop_Store(Store)
        SQLiteConnection.ClearAllPools()
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    End Sub

    Private Sub SQLite(Db As String, Sql As String)
        ' Db names a DataDir file with .DB3 added. Sql may hold several statements separated by
        ' ";".
        Using Conn As New SQLiteConnection("Data Source=" & Path.Combine(Dir, Db & ".DB3"))
            Conn.Open()
            Using Cmd As New SQLiteCommand(Sql, Conn)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Pools are cleared so the file is not held open when the code under test opens it.
        SQLiteConnection.ClearAllPools()
    End Sub

    <Fact>
    Public Sub Backup_Copies_DataDir_Files_Into_The_Old_Version_Folder_But_Print_Files()
        ' Backup goes into "Backup " plus the version. DISPCFG.DB3 is copied there and the PRT.*
        ' print file is not.
        File.WriteAllText(Path.Combine(Dir, "DISPCFG.DB3"), "cfg")
        File.WriteAllText(Path.Combine(Dir, "PRT.0001"), "print")
        UAC_Module.Config.Common.Version = "10.2.0.0"

        Assert.True(UAC_Module.Do_Take_Backup_Copy())

        Assert.Equal("cfg", File.ReadAllText(Path.Combine(Dir, "Backup 10.2.0.0", "DISPCFG.DB3")))
        Assert.False(File.Exists(Path.Combine(Dir, "Backup 10.2.0.0", "PRT.0001")))
    End Sub

    <Fact>
    Public Sub MySQL_Setup_Saves_The_Login_It_Tests()
        ' Port 1 makes the saved login fail, so a non-empty test message shows the bad starting
        ' state.
        Save_Login("1", Store)
        Assert.NotEqual("", UAC_Module.Common.Test_DBMS_Connection(False))
        Using F As New MySQL_Setup
            F.Show()
            F.Port_No.Text = "3306"
            F.Test_Conn.PerformClick()
            ' A successful test closes the form with OK and saves the port typed into it.
            Assert.Equal(DialogResult.OK, F.DialogResult)
        End Using
        Assert.Equal("3306", UAC_Module.Common.Load_MySql_Auth().Port)
        Assert.Equal("", UAC_Module.Common.Test_DBMS_Connection(False))
    End Sub

    <Fact>
    Public Sub Old_MySQL_Login_In_The_SQLite_Config_Moves_Into_The_Saved_Login()
        ' With empty port, store and password, the saved login has nothing that would shadow the
        ' old SQLite values.
        Save_Login("", "")
        Dim Auth As SQL_Cls.DBMS_Auth_Struc = UAC_Module.Common.Load_MySql_Auth()
        Auth.Password = "" : UAC_Module.Common.Save_Connection_Detail(Auth)
        ' MYSQL_PORT, MYSQL_PW and MYSQL_SERVER should move into the saved login and be removed
        ' from CONFIG. Only PRINTREPORT remains, so the count is 1.
        SQLite("DISPCFG", "CREATE TABLE CONFIG (ITEM VARCHAR, VALUECHAR TEXT, VALUEINT INTEGER, KEEP VARCHAR, CONFIG_NO INTEGER);" &
               "INSERT INTO CONFIG VALUES ('MYSQL_PORT','3310',0,'N',0),('MYSQL_PW','Old-Pw',0,'N',0),('MYSQL_SERVER','dbhost',0,'N',0),('PRINTREPORT','Y',0,'N',0)")

        Transfer_MySQL_Config()

        Auth = UAC_Module.Common.Load_MySql_Auth()
        Assert.Equal("dbhost|3310|Old-Pw", Auth.Server & "|" & Auth.Port & "|" & Auth.Password)
        Using Conn As New SQLiteConnection("Data Source=" & Path.Combine(Dir, "DISPCFG.DB3"))
            Conn.Open()
            Assert.Equal(1L, New SQLiteCommand("SELECT COUNT(*) FROM CONFIG", Conn).ExecuteScalar())
        End Using
        SQLiteConnection.ClearAllPools()
    End Sub

    <Fact>
    Public Sub SQLite_Rows_Go_Into_An_Empty_MySQL_Table_Once()
        UAC_Module.Common.Create_Databases()
        UAC_Module.Common.Validate_MySQL_Database(UAC_Module.Common.Manual_Interface_DataBase)
        ' an old SQLite install's PATIENT table: the columns DDL_DEF gives the MySQL one, none NULL
        Dim Cols As New List(Of String)
        Using Conn As New SQLiteConnection("Data Source=" & Path.Combine(Dir, "DISPDDL.DB3"))
            Conn.Open()
            Using Rdr = New SQLiteCommand("SELECT COL_NAME, COL_TYPE FROM DDL_DEF WHERE DB_NAME='ZENTAZASA' AND TB_NAME='PATIENT' AND ENGINE='MYSQL'", Conn).ExecuteReader
                While Rdr.Read
                    ' Each column gets a default matched to its type: DATETIME a fixed date, INT
                    ' 0, anything else ''. That way no copied column is NULL.
                    Cols.Add(Rdr.GetString(0) & If(Rdr.GetString(1) = "DATETIME", " DEFAULT '2020-01-01 10:00:00'", If(Rdr.GetString(1) = "INT", " DEFAULT 0", " DEFAULT ''")))
                End While
            End Using
        End Using
        SQLite("ZENTAZASA", "CREATE TABLE PATIENT (" & String.Join(", ", Cols) & ");" &
               "INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, BIRTHDATE) VALUES (1,'John','Doe','1940-02-03'),(2,'Mary','Roe','1952-07-08')")

        Dim F As New Form1
        ' Run twice. Two names afterwards, not four, shows the second run adds nothing to a table
        ' that already holds rows.
        F.Migrate_DB_From_Sqlite_to_MySQL("ZENTAZASA", UAC_Module.Common.Manual_Interface_DataBase, "Zentaza Patient Profile")
        F.Migrate_DB_From_Sqlite_to_MySQL("ZENTAZASA", UAC_Module.Common.Manual_Interface_DataBase, "Zentaza Patient Profile")

        Assert.Empty(F.Error_Box.Items)
        Assert.Equal({"Doe", "Roe"}, Query("SELECT LASTNAME FROM zentazasa_zt22.PATIENT ORDER BY IDNO"))
    End Sub

    <Fact>
    Public Sub Security_Functions_And_Roles_Are_Seeded_Once()
        UAC_Module.Common.Create_Databases()
        UAC_Module.Common.Validate_MySQL_Database(SQL_Cls.SECURITY_DB)

        ' Called twice. Still exactly 9 functions and 3 roles, with no errors, shows the seeding
        ' skips what already exists.
        UAC_Module.Add_Basic_Security_Entries()
        UAC_Module.Add_Basic_Security_Entries()

        Assert.Empty(UAC_Module.Error_List)
        Assert.Equal({"9"}, Query("SELECT COUNT(*) FROM dispsecu_zt22.FUNCTIONS"))
        Assert.Equal({"ZENTAZA ADMINISTRATOR", "SECURITY ADMINISTRATOR", "PUBLIC"}, Query("SELECT ROLE_NAME FROM dispsecu_zt22.ROLES ORDER BY ROLE_ID"))
    End Sub

    <Fact>
    Public Sub eMAR_Pill_Numbers_Below_500_Move_Up_Without_Colliding()
        UAC_Module.Common.Create_Databases()
        UAC_Module.Common.Validate_MySQL_Database(UAC_Module.Common.Manual_Interface_DataBase)
        ' Both of patient 1's pill numbers are below 500, so each should gain 500: 5 becomes 505
        ' and 105 becomes 605.
        Query("INSERT INTO zentazasa_zt22.MEDS (IDNO, PILL_NO, KEEP, PROFILE_ONLY) VALUES (1,5,'Y','Y'),(1,105,'N','Y')")

        UAC_Module.Change_eMAR_Pill_No()

        Assert.Equal({"505", "605"}, Query("SELECT PILL_NO FROM zentazasa_zt22.MEDS WHERE IDNO = 1 ORDER BY PILL_NO"))
    End Sub

    <Fact>
    Public Sub Basic_Config_Saves_The_Pharmacy_Details()
        UAC_Module.Common.Create_Databases()
        UAC_Module.Common.Validate_Config_DB(False)
        ' Configuration is loaded before the form opens, since the form works from
        ' UAC_Module.Config.Common.
        UAC_Module.Config.Common = UAC_Module.Common.Exec_Load_Config(False, True, False, False).Common
        Save_Pharmacy("Corner Pharmacy")
        Assert.Equal({"Corner Pharmacy"}, Query("SELECT VALUECHAR FROM dispcfg_zt22.CMN_CONFIG WHERE ITEM = 'PHARMNAME'"))
        Assert.Equal({"Ann Smith"}, Query("SELECT VALUECHAR FROM dispcfg_zt22.CMN_CONFIG WHERE ITEM = 'PHARMACIST'"))
    End Sub

    ''' <summary>Basic_Config filled in for the pharmacy Name and saved, as the user does.</summary>
    Private Shared Sub Save_Pharmacy(Name As String)
        Using F As New Basic_Config
            F.Show()
            F.Dflt_ph_name.Text = Name : F.Dflt_Ph_Adr1.Text = "12 Elm Street" : F.Dflt_ph_City.Text = "Salem"
            F.Dflt_Ph_State.SelectedIndex = 1 : F.Dflt_ph_Zip.Text = "97301" : F.Dflt_Ph_Phone.Text = "5035550123"
            F.Pharm_NPI.Text = "1234567890" : F.Pharmacist.Text = "Ann Smith" : F.Dflt_Ph_Email.Text = "rx@corner.com"
            ' Checked before the click, so a missing field fails here rather than the click
            ' silently doing nothing.
            Assert.True(F.Button1.Enabled)
            F.Button1.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub LTC_Basic_Config_Keeps_The_Stored_DEA()
        ' The stored DEA must survive a save from a form whose fields never touch it.
        Lay_Config_Row("PHARMDEA", "AB1234563")
        Save_LTC_Pharmacy("")
        Assert.Equal({"AB1234563"}, Query("SELECT VALUECHAR FROM dispcfg_zt22.CMN_CONFIG WHERE ITEM = 'PHARMDEA'"))
    End Sub

    <Fact>
    Public Sub LTC_Basic_Config_Replaces_Or_Clears_The_Shown_Facility_eMAR_ID()
        Lay_Config_Row("FACILITY EMAR ID", "11111111-2222-3333-4444-555555555555")
        ' First a new ID replaces the stored one, then an empty ID removes the row, so Query
        ' returns nothing.
        For Each ID In {"aaaaaaaa-bbbb-cccc-dddd-eeeeeeeeeeee", ""}
            Save_LTC_Pharmacy(ID)
            Assert.Equal(If(ID = "", New String() {}, {ID}), Query("SELECT VALUECHAR FROM dispcfg_zt22.CMN_CONFIG WHERE ITEM = 'FACILITY EMAR ID'"))
        Next
    End Sub

    ''' <summary>The configuration databases made, with a CMN_CONFIG row Item holding Value.</summary>
    Private Shared Sub Lay_Config_Row(Item As String, Value As String)
        UAC_Module.Common.Create_Databases()
        UAC_Module.Common.Validate_Config_DB(False)
        ' Item and Value go straight into the SQL text, with KEEP 'N'.
        Query("INSERT INTO dispcfg_zt22.CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('" & Item & "','" & Value & "',0,'N')")
    End Sub

    ''' <summary>LTC_Basic_Config opened on the stored configuration, filled in with eMAR ID ID and saved.</summary>
    Private Shared Sub Save_LTC_Pharmacy(ID As String)
        ' Reloaded on every call, so the form opens on what the previous save stored.
        UAC_Module.Config.Common = UAC_Module.Common.Exec_Load_Config(False, True, False, False).Common
        Using F As New LTC_Basic_Config
            F.Show()
            F.Dflt_ph_name.Text = "Care Home Pharmacy" : F.Dflt_Ph_Adr1.Text = "12 Elm Street" : F.Dflt_ph_City.Text = "Salem"
            F.Dflt_Ph_State.SelectedIndex = 1 : F.Dflt_ph_Zip.Text = "97301" : F.Dflt_Ph_Phone.Text = "5035550123"
            F.Pharmacist.Text = "Ann Smith" : F.Dflt_Ph_Email.Text = "rx@carehome.com" : F.Facility_Emar_ID.Text = ID
            Assert.True(F.Button1.Enabled)
            F.Button1.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub LTC_Install_Runs_In_The_LTC_DataDir_And_Makes_The_LTC_Databases()
        ' LTC mode takes CommonApplicationData\Zentaza_LTC, as scripts/env.sh lays it; its saved login is put back after
        Dim Saved_Programs As String = SQL_Cls.ProgramDir
        ' Passing "LTC" to SQL_Cls switches DataDir to the LTC folder.
        UAC_Module.Common = New SQL_Cls(New ObjectModel.ReadOnlyCollection(Of String)({"LTC"}))
        ' Backslashes become "/" so the path works on this platform.
        Dim Login As String = Path.Combine(SQL_Cls.DataDir.Replace("\", "/"), "MYSQLCFG.DB3")
        ' The LTC folder's existing login is kept as bytes and written back in Finally.
        Dim Saved_Login As Byte() = If(File.Exists(Login), File.ReadAllBytes(Login), Nothing)
        Dim Messages As New List(Of String)
        Dim Boxes = Answer_Message_Boxes(Messages)
        Try
            ' An empty Version must still let the backup copy succeed.
            UAC_Module.Config.Common.Version = ""
            Assert.True(UAC_Module.Do_Take_Backup_Copy())
            ' Saved into the LTC DataDir, because Common now works there.
            Save_Login("3306", Store)
            ' Each step returns its errors; an empty list or True means it succeeded.
            Assert.Empty(UAC_Module.Common.Create_Databases())
            Assert.Empty(UAC_Module.Common.Validate_SQlite_Config_DB(True))
            Assert.Empty(UAC_Module.Common.Validate_Config_DB(True))
            Assert.True(UAC_Module.Common.Transfer_Common_Config())
            UAC_Module.Config.Common = UAC_Module.Common.Exec_Load_Config(True, True, True, False).Common
            Save_Pharmacy("Care Home Pharmacy")
            Assert.Equal({"Care Home Pharmacy"}, Query("SELECT VALUECHAR FROM ltcdspcfg_zt22.CMN_CONFIG WHERE ITEM = 'PHARMNAME'"))
            ' Besides ltcdspcfg_zt22, the LTC install must also create ltcmi_zt22.
            Assert.Contains("ltcmi_zt22", Query("SHOW DATABASES"))
            ' No message box was shown during the whole install.
            Assert.Empty(Messages)
        Finally
            Boxes.Dispose()
            SQLiteConnection.ClearAllPools()
            If Saved_Login IsNot Nothing Then File.WriteAllBytes(Login, Saved_Login)
            SQL_Cls.ProgramDir = Saved_Programs
        End Try
    End Sub

    <Fact>
    Public Sub UTF8_Converts_A_Latin1_Database()
        ' A separate latin1 database outside the ZT22 store, dropped in Finally even if an
        ' assertion fails.
        Query("CREATE DATABASE dispzt22utf CHARACTER SET latin1")
        Try
            Query("CREATE TABLE dispzt22utf.T (NAME VARCHAR(20)) CHARACTER SET latin1")
            ' a column's NOT NULL and default stay through the conversion
            Query("CREATE TABLE dispzt22utf.K (CODE VARCHAR(5) NOT NULL DEFAULT 'x', KIND ENUM('a','b') NOT NULL DEFAULT 'a') CHARACTER SET latin1")
            ' Showing the UTF8 form runs the conversion. Using disposes it afterwards.
            Using F As New UTF8
                F.Show()
            End Using
            ' The schema default becomes utf8mb3, MariaDB's name for utf8, while every column
            ' becomes utf8mb4.
            Assert.Equal({"utf8mb3"}, Query("SELECT DEFAULT_CHARACTER_SET_NAME FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME = 'dispzt22utf'"))
            Assert.Equal({"utf8mb4"}, Query("SELECT DISTINCT CHARACTER_SET_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'dispzt22utf'"))
            ' Each column gives "name nullable default". Quoted defaults and NOT NULL must survive
            ' the conversion, and NAME stays nullable.
            Assert.Equal({"CODE NO 'x'", "KIND NO 'a'", "NAME YES NULL"}, Query("SELECT CONCAT_WS(' ', COLUMN_NAME, IS_NULLABLE, COLUMN_DEFAULT) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'dispzt22utf' ORDER BY COLUMN_NAME"))
        Finally
            Query("DROP DATABASE dispzt22utf")
        End Try
    End Sub

    <Fact>
    Public Sub eMAR_Setup_Saves_A_Pharmacy_Server_That_Answers()
        UAC_Module.Common.Create_Databases()
        Using F As New MySQL_eMAR_Setup
            F.Show()
            F.Server_Name.Text = "127.0.0.1"
            F.Test_Conn.PerformClick()
            ' Button1 enables only after the connection test to the typed server succeeds.
            Assert.True(F.Button1.Enabled)
        End Using
        Assert.Equal("127.0.0.1", UAC_Module.Common.Load_MySql_Auth().Pharm_Server)
    End Sub

    <Fact>
    Public Sub Terminal_Install_Lays_The_Local_Databases()
        ' the server's databases, which the terminal joins
        UAC_Module.Common.Create_Databases()
        ' Only the server side is laid here. The terminal form makes the local SQLite databases.
        UAC_Module.Common.Validate_Config_DB(False)
        Using F As New Form_Terminal
            F.Show()
            ' Waits up to 60 seconds, pumping messages, until Button1 enables or the form closes
            ' itself.
            Dim Until As Date = Now.AddSeconds(60)
            While Not F.IsDisposed AndAlso Not F.Button1.Enabled AndAlso Now < Until
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            ' under Mono the folder rights (Windows ACLs) are the one step that fails
            Assert.Equal({"Security Error = Operation is not supported on this platform."}, F.Error_Box.Items.Cast(Of String))
        End Using
        ' The local databases and the Photos folder must exist in DataDir even though the rights
        ' step failed.
        For Each Db In {"ZENTAZASA", "DISPERR", "DISPCFG"}
            Assert.True(File.Exists(Path.Combine(Dir, Db & ".DB3")), Db)
        Next
        Assert.True(Directory.Exists(Path.Combine(Dir, "Photos")))
    End Sub

End Class
