Imports System.IO
Imports System.Data.SQLite
Imports Common
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza.TestSupport

''' <summary>
''' The suite's own database creation (Create_Databases, Validate_*) on an empty DataDir holding
''' only DISPDDL.DB3 and the saved login. The server side goes to scratch schemas: the login's
''' store ID makes every database name carry its suffix (DISPCFG_ZT4 ...), which the tests drop.
''' </summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Suffix that the login gives every scratch schema, as in DISPCFG_ZT4. The server queries
    ''' match it in lower case with LIKE '%\_zt4'. The underscore is escaped so LIKE reads it
    ''' literally and not as any single character.
    ''' </summary>
    Private Const Store As String = "ZT4"

    ''' <summary>A fresh DataDir with a copy of DISPDDL.DB3 and the login saved through Common.</summary>
    Private Shared Function New_DataDir(Saved_DataDir As String) As SQL_Cls
        ' The folder is named by a GUID in "N" form (32 hex digits, no hyphens), so each call gets
        ' its own DataDir under the temp path. Lay_Scratch_DataDir also gets the DataDir to
        ' restore and the store ID for the saved login.
        Lay_Scratch_DataDir(Path.Combine(Path.GetTempPath, "zentaza_db_" & Guid.NewGuid.ToString("N")), Saved_DataDir, Store)
        ' With_Fresh_Install later reads SQL_Cls.DataDir to find this folder and delete it. The
        ' instance is therefore built only after the folder is laid.
        Return New SQL_Cls(Nothing)
    End Function

    ''' <summary>Installation_Conversion_Task's install sequence, in its order.</summary>
    Private Shared Function Install(Cmn As SQL_Cls) As List(Of String)
        ' Errors from every step are gathered instead of stopping at the first one. An empty list
        ' is what the callers assert as a clean install, and it is also what a repeated install
        ' must return.
        Dim Errs As New List(Of String)
        ' The SQLite config check runs both before and after Create_Databases.
        ' Second_Run_Changes_Nothing replays this whole list on an installed DataDir and expects
        ' no errors, so each step must hold on a first run and on a repeat.
        Errs.AddRange(Cmn.Validate_SQlite_Config_DB(Cmn.Run_In_LTC_Mode))
        ' The MYSQLCFG file is validated before any server database is created.
        ' DBMS_Connection_Test_Answers_Each_Caller_Form also validates it before it loads the
        ' saved login.
        Errs.AddRange(Cmn.Validate_SQlite_Database("MYSQLCFG"))
        Errs.AddRange(Cmn.Create_Databases())
        Errs.AddRange(Cmn.Validate_SQlite_Config_DB(Cmn.Run_In_LTC_Mode))
        Errs.AddRange(Cmn.Validate_Config_DB(Cmn.Run_In_LTC_Mode))
        Errs.AddRange(Cmn.Validate_Image_DB)
        Errs.AddRange(Cmn.Validate_MySQL_Database(Cmn.Stats_DataBase))
        Errs.AddRange(Cmn.Validate_MySQL_Database(Cmn.Custom_DataBase))
        Errs.AddRange(Cmn.Validate_MySQL_Database(Cmn.Retry_DataBase))
        Errs.AddRange(Cmn.Validate_SQlite_Database(Cmn.Error_DataBase))
        Errs.AddRange(Cmn.Validate_History_DB)
        Errs.AddRange(Cmn.Validate_SQlite_Database(Cmn.Manual_Interface_DataBase))
        Errs.AddRange(Cmn.Validate_MySQL_Database(Cmn.Manual_Interface_DataBase))
        Errs.AddRange(Cmn.Validate_Drug_DB("ZENTAZA"))
        Errs.AddRange(Cmn.Validate_MySQL_Database(Cmn.Archive_DataBase))
        Errs.AddRange(Cmn.Validate_MySQL_Database(Cmn.eMAR_DataBase))
        ' Drops run last, after every database above has been validated.
        Errs.AddRange(Cmn.Drop_Tables_No_Longer_Required())
        Return Errs
    End Function

    ''' <summary>
    ''' Lists every column definition and every index column of the store's scratch schemas. It then
    ''' adds the name and CREATE text of every object in each *.DB3 of the DataDir. Two snapshots
    ''' are equal only if neither engine's schema changed.
    ''' </summary>
    Private Shared Function Snapshot() As List(Of String)
        ' IFNULL turns a NULL default into '<null>' so it stays apart from an empty-string
        ' default. The ORDER BY on schema, table and ORDINAL_POSITION lets two lists compare
        ' position by position.
        Dim S As List(Of String) = Query("SELECT TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME, COLUMN_TYPE, IS_NULLABLE, IFNULL(COLUMN_DEFAULT,'<null>'), COLUMN_KEY, EXTRA FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA LIKE '%\_" & Store.ToLower & "' ORDER BY 1, 2, ORDINAL_POSITION")
        S.AddRange(Query("SELECT TABLE_SCHEMA, TABLE_NAME, INDEX_NAME, SEQ_IN_INDEX, COLUMN_NAME FROM INFORMATION_SCHEMA.STATISTICS WHERE TABLE_SCHEMA LIKE '%\_" & Store.ToLower & "' ORDER BY 1, 2, 3, 4"))
        ' This loop covers every SQLite file in the DataDir, DISPDDL.DB3 included.
        For Each F In Directory.GetFiles(SQL_Cls.DataDir, "*.DB3")
            Using Conn As New SQLiteConnection("Data Source=" & F)
                Conn.Open()
                Using Cmd As New SQLiteCommand("SELECT name, sql FROM sqlite_master ORDER BY name", Conn)
                    Using Rdr = Cmd.ExecuteReader
                        While Rdr.Read
                            ' Each row is file|name|sql, so an object of the same name in two
                            ' files stays distinct.
                            S.Add(Path.GetFileName(F) & "|" & Rdr(0).ToString & "|" & Rdr(1).ToString)
                        End While
                    End Using
                End Using
            End Using
        Next
        Return S
    End Function

    ''' <summary>
    ''' Runs any statement, including UPDATE and INSERT, which the tests use to edit DISPDDL.DB3.
    ''' The caller ignores the returned list for statements that give no rows.
    ''' </summary>
    Private Shared Function Lite_Rows(File_Name As String, Sql As String) As List(Of String)
        Using Conn As New SQLiteConnection("Data Source=" & Path.Combine(SQL_Cls.DataDir, File_Name))
            Conn.Open()
            Using Cmd As New SQLiteCommand(Sql, Conn)
                Using Rdr = Cmd.ExecuteReader
                    Return Rows_Of(Rdr)
                End Using
            End Using
        End Using
    End Function

    ''' <summary>Runs Test on a fresh DataDir and fresh scratch schemas, and clears both after.</summary>
    Private Shared Sub With_Fresh_Install(Test As Action(Of SQL_Cls))
        ' DataDir is saved before New_DataDir replaces it and is restored in Finally, so later
        ' tests see the original folder.
        Dim Saved As String = SQL_Cls.DataDir
        ' PILL_PHOTOS has a "_" in its name, so it takes no store suffix: it is dropped after only
        ' if this test made it.
        Dim Had_Photos As Boolean = Query("SHOW DATABASES LIKE 'pill\_photos'").Count > 0
        ' Drops leftovers of an aborted run first, so Install never finds schemas that already
        ' exist.
        Drop_Store(Store)
        Try
            Dim Cmn As SQL_Cls = New_DataDir(Saved)
            ' Install must report no errors before the test body runs. If it fails, Test is
            ' skipped but Finally still cleans up.
            Assert.Empty(Install(Cmn))
            Test(Cmn)
        Finally
            ' The folder is read before DataDir is restored. If New_DataDir failed before changing
            ' DataDir, Dir equals Saved and the real folder is not deleted.
            Dim Dir As String = SQL_Cls.DataDir
            SQL_Cls.DataDir = Saved
            Drop_Store(Store)
            If Not Had_Photos Then Query("DROP DATABASE IF EXISTS PILL_PHOTOS")
            If Dir <> Saved Then Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Install_Creates_Every_Database_And_Table_On_Both_Engines()
        With_Fresh_Install(
            Sub(Cmn)
                ' Expected tables: every MySQL table defined in DDL_DEF, excluding databases whose
                ' name starts with LTC, as "DB|TABLE".
                Dim Want As List(Of String) = Lite_Rows("DISPDDL.DB3", "SELECT DISTINCT DB_NAME || '|' || TB_NAME FROM DDL_DEF WHERE ENGINE = 'MYSQL' AND DB_NAME NOT LIKE 'LTC%' ORDER BY 1")
                Dim Have As New List(Of String)
                For Each Row In Query("SELECT TABLE_SCHEMA, TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA LIKE '%\_" & Store.ToLower & "' OR TABLE_SCHEMA = 'pill_photos'")
                    ' For example, "dispcfg_zt4|cfg_mgr" becomes "DISPCFG_ZT4|CFG_MGR" and then
                    ' "DISPCFG|CFG_MGR". PILL_PHOTOS rows have no suffix and stay as they are.
                    Have.Add(Row.ToUpper.Replace("_" & Store & "|", "|"))
                Next
                ' Sorted by ordinal comparison to match SQLite's ORDER BY, which uses binary
                ' collation by default.
                Have.Sort(StringComparer.Ordinal)
                Assert.Equal(Want, Have)
                ' The retry schema is checked by its name, apart from the table list above.
                Assert.Single(Query("SHOW DATABASES LIKE 'dispretry\_" & Store.ToLower & "'"))
                ' The number of primary-key column rows in DDL_DEF must equal the number of server
                ' columns keyed PRI. Both sides come back as a one-row list holding the count as
                ' text.
                Dim Keys As List(Of String) = Lite_Rows("DISPDDL.DB3", "SELECT COUNT(*) FROM DDL_DEF WHERE ENGINE = 'MYSQL' AND DB_NAME NOT LIKE 'LTC%' AND KEY = 'PRI'")
                Assert.Equal(Keys, Query("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_KEY = 'PRI' AND (TABLE_SCHEMA LIKE '%\_" & Store.ToLower & "' OR TABLE_SCHEMA = 'pill_photos')"))
                ' Each of these four SQLite files must hold exactly the tables that DDL_DEF lists
                ' for it under engine SQLITE.
                For Each Db In {"DISPCFG", "MYSQLCFG", "DISPERR", "ZENTAZASA"}
                    Assert.Equal(Lite_Rows("DISPDDL.DB3", "SELECT DISTINCT TB_NAME FROM DDL_DEF WHERE ENGINE = 'SQLITE' AND DB_NAME = '" & Db & "' ORDER BY 1"),
                                 Lite_Rows(Db & ".DB3", "SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY 1"))
                Next
                ' The default configuration row is seeded the same way on both engines.
                Assert.Equal({"0|MAIN CONFIG|Y"}, Query("SELECT CONFIG_NO, NAME, DFLT_CFG FROM DISPCFG_" & Store & ".CFG_MGR"))
                Assert.Equal({"0|MAIN CONFIG|Y"}, Lite_Rows("DISPCFG.DB3", "SELECT CONFIG_NO, NAME, DFLT_CFG FROM CFG_MGR"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Second_Run_Changes_Nothing()
        With_Fresh_Install(
            Sub(Cmn)
                Dim First As List(Of String) = Snapshot()
                ' A second SQL_Cls on the same DataDir repeats the whole install and must report
                ' no errors.
                Assert.Empty(Install(New SQL_Cls(Nothing)))
                Assert.Empty(Cmn.Validate_All_Databases(Nothing))
                ' The schema is identical on both engines, so a repeated install altered nothing.
                Assert.Equal(First, Snapshot())
            End Sub)
    End Sub

    <Fact>
    Public Sub Column_Rename_Listed_In_COLNAME_CHG_Is_Applied_On_Both_Engines()
        With_Fresh_Install(
            Sub(Cmn)
                ' The next release's DISPDDL: CFG_MGR.NAME becomes CFG_NAME.
                Lite_Rows("DISPDDL.DB3", "UPDATE DDL_DEF SET COL_NAME = 'CFG_NAME' WHERE DB_NAME = 'DISPCFG' AND TB_NAME = 'CFG_MGR' AND COL_NAME = 'NAME'")
                ' Each COLNAME_CHG row holds database, table, engine, old name, new name and
                ' column definition. The MySQL row carries the full definition; the doubled quotes
                ' yield DEFAULT ''. The SQLite row leaves the definition empty.
                Lite_Rows("DISPDDL.DB3", "INSERT INTO COLNAME_CHG VALUES ('DISPCFG', 'CFG_MGR', 'MYSQL', 'NAME', 'CFG_NAME', 'VARCHAR(100) NOT NULL DEFAULT '''''), ('DISPCFG', 'CFG_MGR', 'SQLITE', 'NAME', 'CFG_NAME', '')")
                ' Selects by the new name, so this fails on either engine if the rename was not
                ' applied.
                Dim Sel As String = "SELECT CONFIG_NO, CFG_NAME, DFLT_CFG FROM CFG_MGR"
                Assert.Empty(Cmn.Validate_SQlite_Config_DB(False))
                Assert.Empty(Cmn.Validate_Config_DB(False))
                Assert.Equal({"0|MAIN CONFIG|Y"}, Lite_Rows("DISPCFG.DB3", Sel))
                Assert.Equal({"0|MAIN CONFIG|Y"}, Query(Sel.Replace("CFG_MGR", "DISPCFG_" & Store & ".CFG_MGR")))
                ' The rename keeps the column's type and position. The primary key on CONFIG_NO is
                ' untouched.
                Assert.Equal({"CONFIG_NO|int(11)|PRI", "CFG_NAME|varchar(100)|", "DFLT_CFG|varchar(10)|"},
                             Query("SELECT COLUMN_NAME, COLUMN_TYPE, COLUMN_KEY FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'dispcfg_" & Store.ToLower & "' AND TABLE_NAME = 'CFG_MGR' ORDER BY ORDINAL_POSITION"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Column_Rename_Is_Applied_Though_Another_Store_Has_The_New_Name()
        With_Fresh_Install(
            Sub(Cmn)
                ' Another store's schema already has CFG_MGR with CFG_NAME. The test expects this
                ' store's rename to happen anyway.
                Query("CREATE DATABASE DISPCFG_ZT5")
                Try
                    Query("CREATE TABLE DISPCFG_ZT5.CFG_MGR (CFG_NAME VARCHAR(100))")
                    ' Takes the database name without its store suffix. Returns a list of errors,
                    ' which must be empty here.
                    Assert.Empty(Cmn.MySQL_Rename_Column("DISPCFG", "CFG_MGR", "NAME", "CFG_NAME", "VARCHAR(100) NOT NULL DEFAULT ''"))
                    Assert.Equal({"0|MAIN CONFIG"}, Query("SELECT CONFIG_NO, CFG_NAME FROM DISPCFG_" & Store & ".CFG_MGR"))
                Finally
                    ' Dropped in Finally because Drop_Store(Store) only clears ZT4 schemas.
                    Query("DROP DATABASE DISPCFG_ZT5")
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Date_Columns_With_A_NULL_Default_Are_Created_Nullable()
        With_Fresh_Install(
            Sub(Cmn)
                Lite_Rows("DISPDDL.DB3", "INSERT INTO DDL_DEF VALUES ('ZENTAZASA', 'ZT_DATES', 'MYSQL', 'SEEN', 'DATETIME', 2, 'NULL', ''), ('ZENTAZASA', 'ZT_DATES', 'MYSQL', 'DAY', 'DATE', 0, 'NULL', '')")
                Assert.Empty(Cmn.Create_MySQL_Table("ZENTAZASA", "ZT_DATES"))
                Assert.Equal({"SEEN|datetime(2)|YES|NULL", "DAY|date|YES|NULL"}, Query("SELECT COLUMN_NAME, COLUMN_TYPE, IS_NULLABLE, COLUMN_DEFAULT FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'zentazasa_" & Store.ToLower & "' AND TABLE_NAME = 'ZT_DATES' ORDER BY ORDINAL_POSITION"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Validate_All_Databases_Restores_A_Dropped_Table_And_Date_Column()
        With_Fresh_Install(
            Sub(Cmn)
                ' Removes one table and one column that Validate_All_Databases must put back.
                Query("DROP TABLE ZENTAZASA_" & Store & ".MEDS_EVENT")
                Query("ALTER TABLE ZENTAZASA_" & Store & ".PATIENT DROP COLUMN LAST_DISP_DATE")
                Assert.Empty(Cmn.Validate_All_Databases(Nothing))
                Assert.Single(Query("SHOW TABLES FROM ZENTAZASA_" & Store & " LIKE 'MEDS\_EVENT'"))
                ' The restored column must be NOT NULL, with the default the server reports as
                ' current_timestamp().
                Assert.Equal({"datetime|NO|current_timestamp()"}, Query("SELECT COLUMN_TYPE, IS_NULLABLE, COLUMN_DEFAULT FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'zentazasa_" & Store.ToLower & "' AND TABLE_NAME = 'PATIENT' AND COLUMN_NAME = 'LAST_DISP_DATE'"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Old_Local_Row_Without_A_Date_Moves_To_The_Server_Table()
        With_Fresh_Install(
            Sub(Cmn)
                ' an old install's local PATIENT table (OLDSA.DB3) whose last dispense date was never set
                Dim Cols As String = Lite_Rows("DISPDDL.DB3", "SELECT group_concat(COL_NAME || ' ' || COL_TYPE || CASE COL_TYPE WHEN 'DATETIME' THEN ' DEFAULT ''2020-01-01 10:00:00''' WHEN 'INT' THEN ' DEFAULT 0' ELSE ' DEFAULT ''''' END, ', ') FROM DDL_DEF WHERE DB_NAME = 'ZENTAZASA' AND TB_NAME = 'PATIENT' AND ENGINE = 'MYSQL'").Single
                ' SQLite creates OLDSA.DB3 in the DataDir when it is first opened.
                Lite_Rows("OLDSA.DB3", "CREATE TABLE PATIENT (" & Cols & ")")
                ' The explicit NULL overrides the DATETIME default built above.
                Lite_Rows("OLDSA.DB3", "INSERT INTO PATIENT (IDNO, LASTNAME, LAST_DISP_DATE) VALUES (1, 'Doe', NULL)")
                Cmn.Transfer_Table_From_DB("PATIENT", "OLDSA", "ZENTAZASA")
                ' The moved row must carry a date less than an hour old, so a NULL date arrives as
                ' about the time of the transfer.
                Assert.Equal({"Doe"}, Query("SELECT LASTNAME FROM ZENTAZASA_" & Store & ".PATIENT WHERE LAST_DISP_DATE > NOW() - INTERVAL 1 HOUR"))
            End Sub)
    End Sub

    ''' <summary>
    ''' "0123" and the M line's "000123" are both 123 once leading zeros go, so pill 1 matches.
    ''' "4123" is a different number, so no med is found and -1 comes back.
    ''' </summary>
    <Theory>
    <InlineData("0123", 1)>
    <InlineData("4123", -1)>
    Public Sub QS_Prescription_Number_Matches_Only_Without_Its_Leading_Zeros(Stored_RxNo As String, Pill_No As Integer)
        With_Fresh_Install(
            Sub(Cmn)
                ' SPC_PROCESS 'X' ties this medication to the GROUPS row inserted below.
                Query("INSERT INTO ZENTAZASA_" & Store & ".MEDS (IDNO, PILL_NO, RXNO, NAME, INSTRUCTIONS, SIDE_EFFECTS, RX_NOTE, CAUTION, LNG_INSTR, SPC_PROCESS) VALUES (7, 1, '" & Stored_RxNo & "', 'ASPIRIN', '', '', '', '', '', 'X')")
                Assert.Equal(Pill_No, Cmn.Search_Med_From_M_Line(Cmn.Read_M_Line("000123,OTHERDRUG,TAB,,0,TAKE ONE,,AM,"), "QS/1", 7).Med_No)
                ' the medication's group times apply only to the matched medication
                Query("INSERT INTO ZENTAZASA_" & Store & ".PATIENT (IDNO, FIRSTNAME, LASTNAME, INTAKE_TIMES) VALUES (7, 'JOE', 'BLOW', 'Early'); INSERT INTO ZENTAZASA_" & Store & ".GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES) VALUES (7, 'X', 'Late')")
                ' The name is given in mixed case against the upper-case row. "Late" comes from
                ' the group only when the medication matched; otherwise the patient's "Early"
                ' applies.
                Assert.Equal(If(Pill_No = 1, "Late", "Early"), Cmn.Search_Med_Intake_Times("Joe", "Blow", "", "QS/1", "X1", "OTHERDRUG", "000123"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Renumbered_Role_Keeps_Its_Built_In_User()
        With_Fresh_Install(
            Sub(Cmn)
                Dim Secu As String = "DISPSECU_" & Store & "."
                Query("INSERT INTO " & Secu & "ROLES (ROLE_ID, ROLE_NAME) VALUES (5, 'CLERK')")
                Query("INSERT INTO " & Secu & "USER_BY_ROLES (USER_ID, ROLE_ID) VALUES (1, 5)")
                ' Here role 5 comes out as 105, and the user's USER_BY_ROLES row must follow it to
                ' the same role name.
                Assert.True(Cmn.Renumber_Security_ID())
                Assert.Equal({"1|105|CLERK"}, Query("SELECT U.USER_ID, U.ROLE_ID, R.ROLE_NAME FROM " & Secu & "USER_BY_ROLES U JOIN " & Secu & "ROLES R ON R.ROLE_ID = U.ROLE_ID"))
            End Sub)
    End Sub

End Class
