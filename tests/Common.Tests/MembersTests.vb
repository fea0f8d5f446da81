Imports Common
Imports Xunit

''' <summary>
''' The members programs call on Non_SQL and SQL_Cls, on sample values as the programs pass them.
''' </summary>
Public Class MembersTests

    ''' <summary>
    ''' xUnit builds a new class instance for each test, so this Non_SQL is not shared between
    ''' tests.
    ''' </summary>
    Private ReadOnly Cmn As New Non_SQL

    ''' <summary>
    ''' Intake times on an arbitrary day; only the time of day is read. The expected outputs are
    ''' 0730, 1130, 1700 and 2115.
    ''' </summary>
    Private Shared Function HOA() As Non_SQL.HOA_Times
        Dim T As Non_SQL.HOA_Times
        T.Morning_Time = #1/1/2018 7:30:00 AM#
        T.Noon_Time = #1/1/2018 11:30:00 AM#
        T.Evening_Time = #1/1/2018 5:00:00 PM#
        T.Bedtime_Time = #1/1/2018 9:15:00 PM#
        Return T
    End Function

    <Fact>
    Public Sub Military_Time_Reads_Interface_Times()
        ' As the interface readers join it to the date: yyyyMMdd & HHmm.
        Assert.Equal("2030", Cmn.Return_Military_Time("8:30 PM", "HHmm", HOA))
        ' Three digits are read as hour and minutes: "800" becomes 0800.
        Assert.Equal("0800", Cmn.Return_Military_Time("800", "HHmm", HOA))
        ' Without intake times, plain clock text still converts.
        Assert.Equal("1415", Cmn.Return_Military_Time("14:15", "HHmm"))
        ' The expectation holds with no space before AM.
        Assert.Equal("0900", Cmn.Return_Military_Time("9AM", "HHmm", HOA))
        ' The result is joined to the date and parsed as yyyyMMddHHmm, giving 20:30 on that day.
        Assert.Equal(#3/4/2024 8:30:00 PM#, Date.ParseExact("20240304" & Cmn.Return_Military_Time("20:30", "HHmm", HOA), "yyyyMMddHHmm", Nothing))
    End Sub

    <Fact>
    Public Sub Military_Time_Takes_Intake_Periods_From_HOA_Times()
        ' Named periods map to the fixed times: AM and bedtime (any case) give morning and
        ' bedtime. SP gives the evening time, while PM alone gives the noon time.
        Assert.Equal("0730", Cmn.Return_Military_Time("AM", "HHmm", HOA))
        Assert.Equal("2115", Cmn.Return_Military_Time("bedtime", "HHmm", HOA))
        Assert.Equal("1700", Cmn.Return_Military_Time("SP", "HHmm", HOA))
        Assert.Equal("1130", Cmn.Return_Military_Time("PM", "HHmm", HOA))
        ' With no intake times and for text that is no time the value comes back unchanged, so
        ' the caller's ParseExact rejects the row.
        Assert.Equal("HS", Cmn.Return_Military_Time("HS", "HHmm"))
        ' PRN comes back unchanged even when intake times are given.
        Assert.Equal("PRN", Cmn.Return_Military_Time("PRN", "HHmm", HOA))
        ' A full 12-digit stamp is no time, so it comes back as is.
        Assert.Equal("202403040800", Cmn.Return_Military_Time("202403040800", "HHmm", HOA))
    End Sub

    <Fact>
    Public Sub Controlled_Drug_Report_Follows_CSA_Level()
        ' Level index 1 is "Level 1 and 2"; 3 ("Level 1 to 4") is the default.
        Assert.True(Cmn.CDR_Valid_Controlled_Med(1, "2"))
        ' Level index 1 accepts schedule 2 but not 3.
        Assert.False(Cmn.CDR_Valid_Controlled_Med(1, "3"))
        Assert.True(Cmn.CDR_Valid_Controlled_Med(SQL_Cls.CtrlDrug_CSA_Level_Enum.Schedule_4, "4"))
        ' A letter after the schedule digit still counts, so "2N" passes at level 1.
        Assert.True(Cmn.CDR_Valid_Controlled_Med(1, "2N"))
        ' Index 0 accepts nothing, even schedule 2.
        Assert.False(Cmn.CDR_Valid_Controlled_Med(0, "2"))
        ' Text with no schedule digit, and empty text (next line), are rejected at every level
        ' tested.
        Assert.False(Cmn.CDR_Valid_Controlled_Med(4, "N"))
        Assert.False(Cmn.CDR_Valid_Controlled_Med(4, ""))
    End Sub

    <Fact>
    Public Sub Config_Font_Reads_Saved_Text()
        ' The saved form is name##size##style. Style 1 matches FontStyle.Bold, whose value is 1.
        Dim F As Font = Cmn.Convert_Config_Font("Arial##12##1")
        Assert.Equal(12.0F, F.Size)
        Assert.Equal(FontStyle.Bold, F.Style)
        ' Empty text gives a 10-point regular font.
        Dim D As Font = Cmn.Convert_Config_Font("")
        Assert.Equal(10.0F, D.Size)
        Assert.Equal(FontStyle.Regular, D.Style)
    End Sub

    <Fact>
    Public Sub New_Facility_Has_Readable_eMAR_Hours_And_Standard_Choices()
        Dim Fac As Non_SQL.Facility_Struc = Cmn.Reset_Facility
        Assert.Equal("", Fac.Facility_name)
        Assert.Equal(-1, Fac.Facility_Date_Format)
        Assert.Equal("-- Standard --", Fac.Facility_Intake)
        ' Find_Intake_Time_To_Use reads these with ParseExact "HH:mm".
        Assert.Equal(#8:00:00 AM#.TimeOfDay, Date.ParseExact(Fac.eMAR_AM_HOA, "HH:mm", Nothing).TimeOfDay)
    End Sub

    <Fact>
    Public Sub Prescriber_Found_By_Name()
        Dim List As New List(Of Non_SQL.Prescribers_Struc)
        List.Add(New Non_SQL.Prescribers_Struc With {.Presc_ID = 7, .Prescriber_FirstName = "JOHN", .Prescriber_LastName = "SMITH"})
        List.Add(New Non_SQL.Prescribers_Struc With {.Presc_ID = 9, .Prescriber_FirstName = "ANNA", .Prescriber_LastName = "LEE"})
        ' A title and "Last, First" order are matched case-insensitively against the stored names,
        ' giving 7. An unknown name gives -1.
        Assert.Equal(7, Cmn.Find_Presc_ID("Dr. Smith, John", List))
        Assert.Equal(-1, Cmn.Find_Presc_ID("Brown, Tom", List))
    End Sub

    <Fact>
    Public Sub Prescribers_Taken_From_Meds_Keep_Their_Names()
        ' "SANDRA " ends in the letters of the title "DRA ".
        With_Scratch_Base("ZT_MEMBERS_PRESC",
            Sub(Cls)
                ' Points the configuration database at the scratch schema, so the transfer reads
                ' MEDS and writes PRESCRIBERS there.
                Cls.Config_DataBase = "ZT_MEMBERS_PRESC"
                Cls.Transfer_Prescribers_Config()
                ' The first name must survive whole even though it ends in the letters of a title.
                ' The title is stored as 0.
                Assert.Equal({"PRESC FIRSTNAME|SANDRA", "PRESC LASTNAME|JONES", "PRESC TITLE|0"}, Zentaza.TestSupport.Query("SELECT CONCAT_WS('|', ITEM, VALUECHAR) FROM ZT_MEMBERS_PRESC.PRESCRIBERS WHERE ITEM <> 'PRESC ID' ORDER BY ITEM").ToArray)
            End Sub,
            "CREATE TABLE ZT_MEMBERS_PRESC.MEDS (PRESCRIBER VARCHAR(50))",
            "INSERT INTO ZT_MEMBERS_PRESC.MEDS VALUES ('Sandra Jones')",
            "CREATE TABLE ZT_MEMBERS_PRESC.PRESCRIBERS (ITEM VARCHAR(50), VALUECHAR VARCHAR(200), VALUEINT INT)")
    End Sub

    <Fact>
    Public Sub Prescribers_From_Meds_Without_A_Prescriber_Column_Are_Not_Taken()
        ' The MEDS read fails before any transaction is begun.
        With_Scratch_Base("ZT_MEMBERS_PRESC",
            Sub(Cls)
                Cls.Config_DataBase = "ZT_MEMBERS_PRESC"
                ' With no PRESCRIBER column the read fails, and PRESCRIBERS must stay empty.
                Cls.Transfer_Prescribers_Config()
                Assert.Empty(Zentaza.TestSupport.Query("SELECT ITEM FROM ZT_MEMBERS_PRESC.PRESCRIBERS"))
            End Sub,
            "CREATE TABLE ZT_MEMBERS_PRESC.MEDS (NAME VARCHAR(50))",
            "CREATE TABLE ZT_MEMBERS_PRESC.PRESCRIBERS (ITEM VARCHAR(50), VALUECHAR VARCHAR(200), VALUEINT INT)")
    End Sub

    <Fact>
    Public Sub Rebuilt_Key_Keeps_An_Unsigned_Generated_Id()
        With_Scratch_Base("ZT_MEMBERS_KEY",
            Sub(Cls)
                ' The key is rebuilt over ID and NAME on a table whose ID is an unsigned
                ' auto-increment key.
                Dim Key As New Non_SQL.Primary_Key_Struc With {.DB_Name = "ZT_MEMBERS_KEY", .Tb_Name = "LOG", .Fields = New List(Of String) From {"ID", "NAME"}}
                Assert.Empty(Cls.MySQL_Set_Primary_Key(Key))
                ' An insert without ID must still get the next generated value, 2.
                Zentaza.TestSupport.Query("INSERT INTO ZT_MEMBERS_KEY.LOG (NAME) VALUES ('B')")
                Assert.Equal({"1|A", "2|B"}, Zentaza.TestSupport.Query("SELECT CONCAT_WS('|', ID, NAME) FROM ZT_MEMBERS_KEY.LOG ORDER BY ID").ToArray)
                ' The rebuilt key keeps ID unsigned.
                Assert.Equal("int(10) unsigned", Zentaza.TestSupport.Query("SELECT COLUMN_TYPE FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'ZT_MEMBERS_KEY' AND COLUMN_NAME = 'ID'").Single)
            End Sub,
            "CREATE TABLE ZT_MEMBERS_KEY.LOG (ID INT UNSIGNED NOT NULL AUTO_INCREMENT PRIMARY KEY, NAME VARCHAR(10) NOT NULL)",
            "INSERT INTO ZT_MEMBERS_KEY.LOG (NAME) VALUES ('A')")
    End Sub

    <Fact>
    Public Sub Log_Headers_Saved_At_Once_Get_Their_Own_Change_Ids()
        ' Workstations saving changes of different patients at the same moment.
        With_Scratch_Base("ZT_MEMBERS_LOG",
            Sub(Cls)
                ' ConcurrentBag because Parallel.For adds from several threads.
                Dim Ids As New Concurrent.ConcurrentBag(Of Integer)
                ' Iterations 1 to 40 run at most four at a time. Even numbers call Insert_Log and
                ' odd numbers call Insert_Log_Reuse; both return the change ID.
                Threading.Tasks.Parallel.For(1, 41, New Threading.Tasks.ParallelOptions With {.MaxDegreeOfParallelism = 4},
                    Sub(I) Ids.Add(If(I Mod 2 = 0, Cls.Insert_Log(I, "P" & I, "TESTER", True, "TEST"), Cls.Insert_Log_Reuse(I, "P" & I, "TESTER", True, "TEST"))))
                ' The IDs must be exactly 1 to 40, with no duplicates or gaps, although rows were
                ' saved concurrently into an empty table.
                Assert.Equal(Enumerable.Range(1, 40), Ids.OrderBy(Function(X) X))
            End Sub,
            "CREATE TABLE ZT_MEMBERS_LOG.MANUAL_LOG (CHANGE_ID INT PRIMARY KEY, IDNO INT, USERID VARCHAR(50), PC_NAME VARCHAR(50), PATIENT_NAME VARCHAR(100), SOURCE VARCHAR(50), TSTMP DATETIME)")
    End Sub

    <Fact>
    Public Sub Languages_Carry_Cultures()
        ' First throws if no language has the FR abbreviation.
        Dim Fr = Cmn.Language_List.First(Function(L) L.Abbrev = "FR")
        Assert.Equal("French", Fr.Full)
        ' Custom_Set_Maker writes label dates in the patient's language through the culture.
        Assert.Equal("janvier", #1/31/2020#.ToString("MMMM", New Globalization.CultureInfo(Fr.Culture)))
        ' Only entries with a culture are checked. The CultureInfo constructor throws on an
        ' unknown name, so each culture must be valid.
        For Each L In Cmn.Language_List.Where(Function(X) X.Culture.Length > 0)
            Assert.NotNull(New Globalization.CultureInfo(L.Culture))
        Next
    End Sub

    <Fact>
    Public Sub DBMS_Connection_Test_Answers_Each_Caller_Form()
        Dim Cls As New SQL_Cls(Nothing)
        ' The MYSQLCFG file is validated before Load_MySql_Auth reads the saved login.
        Cls.Validate_SQlite_Database("MYSQLCFG")
        Dim Saved As SQL_Cls.DBMS_Auth_Struc = Cls.Load_MySql_Auth()
        Dim Auth As SQL_Cls.DBMS_Auth_Struc = Saved
        Auth.Server = "LOCALHOST" : Auth.Port = "3306" : Auth.Store_ID = ""
        ' Credentials can come from the environment, with these values as the fallback.
        Auth.User = If(Environment.GetEnvironmentVariable("ZENTAZA_DB_USER"), "zentaza")
        Auth.Password = If(Environment.GetEnvironmentVariable("ZENTAZA_DB_PASS"), "Zentaza-2026")
        Try
            ' Each connection test follows a save, so it tries the details just saved.
            Cls.Save_Connection_Detail(Auth)
            ' The setup and configuration programs: blank means a good connection.
            Assert.Equal("", Cls.Test_DBMS_Connection(True))
            ' DispBatch's setup passes Nothing and reads "cipher|major|version|ssl".
            Dim Vals() As String = Split(Cls.Test_DBMS_Connection(Nothing), "|")
            ' The Nothing form returns four "|"-separated fields. The third must start with the
            ' second plus a dot.
            Assert.Equal(4, Vals.Length)
            Assert.StartsWith(Vals(1) & ".", Vals(2))
            Auth.Password = "wrong"
            Cls.Save_Connection_Detail(Auth)
            ' A wrong password gives a reply containing "denied".
            Assert.Contains("denied", Cls.Test_DBMS_Connection(False))
            Assert.NotEqual("", Cls.Test_eMAR_Pharmacy_Connection("ZENTAZASA", "127.0.0.1"))
        Finally
            ' Restores the login read before the test, pass or fail.
            Cls.Save_Connection_Detail(Saved)
        End Try
    End Sub

    <Fact>
    Public Sub Config_Change_Notice_Goes_To_Comm_Folder()
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "comm_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Try
            Cmn.Save_File_In_Comm_Folder(Folder)
            ' Exactly one CFG_CHANGE_*.txt file must appear, holding "CONFIG CHANGE".
            Dim Files() As String = IO.Directory.GetFiles(Folder, "CFG_CHANGE_*.txt")
            Assert.Single(Files)
            Assert.Equal("CONFIG CHANGE", IO.File.ReadAllText(Files(0)).Trim)
            ' No folder set: nothing is written and nothing fails.
            Cmn.Save_File_In_Comm_Folder("")
        Finally
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub Medication_HOAs_Become_HH_mm()
        Dim Cls As New SQL_Cls(Nothing)
        ' Standardize_HOAs works on this database. The connection below opens with an empty
        ' database name, so every statement names the schema.
        Cls.Manual_Interface_DataBase = "ZT_MEMBERS_HOA"
        Dim Conn As MySql.Data.MySqlClient.MySqlConnection = Nothing
        Assert.True(Cls.OpenConnection2(Conn, "", False, True))
        Using Cmd = Conn.CreateCommand
            ' Pill 1 holds forms that must change; pill 2 holds values that must stay.
            For Each Stmt As String In {"DROP DATABASE IF EXISTS ZT_MEMBERS_HOA", "CREATE DATABASE ZT_MEMBERS_HOA",
                "CREATE TABLE ZT_MEMBERS_HOA.MEDS (IDNO INT, PILL_NO INT, AM_HOA VARCHAR(20), PM_HOA VARCHAR(20), SP_HOA VARCHAR(20), HS_HOA VARCHAR(20))",
                "INSERT INTO ZT_MEMBERS_HOA.MEDS VALUES (1, 1, '8:00', '1200', '5:30 PM', ''), (1, 2, '07:30', '00:02', 'AM', '21:00')"}
                Cmd.CommandText = Stmt
                Cmd.ExecuteNonQuery()
            Next
            Try
                Cls.Standardize_HOAs()
                Cmd.CommandText = "SELECT CONCAT_WS('|', AM_HOA, PM_HOA, SP_HOA, HS_HOA) FROM ZT_MEMBERS_HOA.MEDS ORDER BY PILL_NO"
                Dim Rows As New List(Of String)
                Using Rdr = Cmd.ExecuteReader
                    While Rdr.Read : Rows.Add(Rdr.GetString(0)) : End While
                End Using
                ' '8:00' becomes 08:00, '1200' becomes 12:00 and '5:30 PM' becomes 17:30, while
                ' empty, 'AM' and values already in HH:mm stay as they are.
                Assert.Equal({"08:00|12:00|17:30|", "07:30|00:02|AM|21:00"}, Rows.ToArray)
            Finally
                ' Dropped in Finally so a failed assertion leaves no schema.
                Cmd.CommandText = "DROP DATABASE ZT_MEMBERS_HOA"
                Cmd.ExecuteNonQuery()
            End Try
        End Using
        Conn.Close()
    End Sub

    <Fact>
    Public Sub Windows_Lookups_Answer_Without_Windows()
        ' No Zentaza service here: the key sessions go to Zentaza_Host, which points at this machine.
        Assert.False(Non_SQL.Services_Running())
        ' With no antivirus found, the name is empty.
        Assert.Equal("", Cmn.Get_AntiVirus.Name)
        ' The given value is trimmed. An empty argument (next line) still returns a value.
        Assert.Equal("ABC-123", Cmn.MachineGuid(" ABC-123 "))
        Assert.NotNull(Cmn.MachineGuid(""))
    End Sub

    <Fact>
    Public Sub Translation_Takes_The_Whole_Text()
        ' The web stand-in sends back the text it received, marked with the target language.
        Assert.Equal("[es] 1 tablet & 1/2 #2 + water", New Yandex().Translate("es", "1 tablet & 1/2 #2 + water"))
    End Sub

    <Fact>
    Public Sub Old_Manual_Grid_Rows_Take_The_Saved_Form()
        Dim Cls As New SQL_Cls(Nothing)
        Cls.Manual_Interface_DataBase = "ZT_MEMBERS_MI"
        ' File.Delete does not throw when the file is absent, so the table is always created
        ' fresh.
        IO.File.Delete(SQL_Cls.DataDir & "\ZT_MEMBERS_MI.DB3")
        Dim Lite As New SQL_Cls.SQLite_Connectors(1)
        Assert.True(Cls.OpenConnection2(Lite.Conn, Cls.Manual_Interface_DataBase, False, False))
        Lite.Cmd = Lite.Conn.CreateCommand
        ' Old grid rows: "name##x##flag##size", "name##x##flag" or the saved "name##size". PATIENT
        ' SORT is not a grid row and must stay untouched.
        Lite.Cmd.CommandText = "CREATE TABLE MAN_CONFIG (ITEM VARCHAR(100), VALUECHAR TEXT, VALUEINT INTEGER, KEEP VARCHAR(10));" &
            "INSERT INTO MAN_CONFIG VALUES ('MAN INT VIEW MAIN', 'NDC##x##True##120', 1, 'Y'), ('MAN INT VIEW MAIN', 'PID##x##false', 2, 'Y')," &
            "('MAN INT VIEW MEDS', 'NAME##x##TRUE', 1, 'Y'), ('MAN INT VIEW MEDS', 'RXNO##80', 2, 'Y'), ('PATIENT SORT', 'A##B##C', 0, 'Y')"
        Lite.Cmd.ExecuteNonQuery()
        Dim File As String = Lite.Conn.FileName
        ' Closed so Validate_Manual_Cfg_Fields can open the file itself.
        Lite.Conn.Close()
        Try
            Cls.Validate_Manual_Cfg_Fields()
            Assert.True(Cls.OpenConnection2(Lite.Conn, Cls.Manual_Interface_DataBase, False, False))
            Lite.Cmd.CommandText = "SELECT GROUP_CONCAT(VALUECHAR, '|') FROM (SELECT VALUECHAR FROM MAN_CONFIG ORDER BY ITEM, VALUEINT)"
            ' Rows are ordered by item then VALUEINT. NDC keeps size 120, and PID with flag false
            ' is removed. NAME, having no size, gets -1, while RXNO##80 and A##B##C are unchanged.
            Assert.Equal("NDC##120|NAME##-1|RXNO##80|A##B##C", Lite.Cmd.ExecuteScalar.ToString)
            Lite.Conn.Close()
            ' The loader reads the rewritten rows as it read the old ones.
            Dim Main = Cls.Load_Manual_Config.Man_Int_Main
            Assert.Equal(120, Main.First(Function(G) G.Colname = "NDC").Size)
        Finally
            Lite.Dispose()
            ' Clearing the pools releases pooled handles so the file can be deleted.
            SQLite.SQLiteConnection.ClearAllPools()
            IO.File.Delete(File)
        End Try
    End Sub

    ''' <summary>
    ''' Runs Test on a SQL_Cls whose manual-interface and history databases are the scratch database
    ''' Name, laid by Stmts, and drops it after.
    ''' </summary>
    Private Shared Sub With_Scratch_Base(Name As String, Test As Action(Of SQL_Cls), ParamArray Stmts As String())
        Dim Cls As New SQL_Cls(Nothing)
        Cls.Manual_Interface_DataBase = Name
        ' Both databases point at the scratch schema, so the history writes land beside the
        ' manual-interface tables.
        Cls.History_DataBase = Name
        ' Drops leftovers of an aborted run before creating the schema again.
        Zentaza.TestSupport.Query("DROP DATABASE IF EXISTS " & Name)
        Zentaza.TestSupport.Query("CREATE DATABASE " & Name)
        Try
            ' Statements run in the given order, so tables must be created before rows are
            ' inserted into them.
            For Each Stmt As String In Stmts
                Zentaza.TestSupport.Query(Stmt)
            Next
            Test(Cls)
        Finally
            ' Dropped in Finally, pass or fail.
            Zentaza.TestSupport.Query("DROP DATABASE " & Name)
        End Try
    End Sub

    <Fact>
    Public Sub Patient_Import_Without_Sex_Saves_The_Other_Changes()
        Dim Stored As Non_SQL.Patient_Info_Struc = Cmn.Reset_PAtient_Info
        Stored.IDNO = 7 : Stored.CITY = "SALEM" : Stored.SEX = "F"
        ' The extract gives a new city and no sex.
        Dim Imported As Non_SQL.Patient_Info_Struc = Stored
        ' The import differs only in city and a blank sex.
        Imported.CITY = "BOSTON" : Imported.SEX = ""
        With_Scratch_Base("ZT_MEMBERS_IMPORT",
            Sub(Cls)
                Assert.True(Cls.DO_Import_Update(Imported, Stored).Success)
                ' The city changes while the blank sex leaves the stored F in place.
                Assert.Equal("BOSTON|F", Zentaza.TestSupport.Query("SELECT CONCAT_WS('|', CITY, SEX) FROM ZT_MEMBERS_IMPORT.PATIENT").Single)
            End Sub,
            "CREATE TABLE ZT_MEMBERS_IMPORT.PATIENT (IDNO INT, CITY VARCHAR(50), SEX VARCHAR(1), LAST_TSTMP VARCHAR(30))",
            "INSERT INTO ZT_MEMBERS_IMPORT.PATIENT VALUES (7, 'SALEM', 'F', '')")
    End Sub

    <Fact>
    Public Sub Patient_Import_That_Cannot_Open_Its_Database_Reports_A_Failure()
        Dim Cls As New SQL_Cls(Nothing)
        Cls.Manual_Interface_DataBase = "ZT_MEMBERS_GONE"
        Zentaza.TestSupport.Query("DROP DATABASE IF EXISTS ZT_MEMBERS_GONE")
        Dim Stored As Non_SQL.Patient_Info_Struc = Cmn.Reset_PAtient_Info
        Stored.IDNO = 7 : Stored.CITY = "SALEM" : Stored.SEX = "F"
        Dim Imported As Non_SQL.Patient_Info_Struc = Stored
        Imported.CITY = "BOSTON"
        Dim Texts As New List(Of String)
        ' Message box texts are captured into Texts until Stop is called in Finally.
        Dim Boxes = Zentaza.TestSupport.Answer_Message_Boxes(Texts)
        Try
            Dim Ret = Cls.DO_Import_Update(Imported, Stored)
            Assert.False(Ret.Success)
            ' A failed open also reports no patients affected.
            Assert.Equal(0, Ret.Patients_Affected)
        Finally
            Boxes.Stop()
        End Try
        ' Exactly one message is shown, and it names the missing database.
        Assert.Contains("ZT_MEMBERS_GONE", Texts.Single)
    End Sub

    <Fact>
    Public Sub Current_Meds_Of_A_Failing_Query_Come_Back_Empty()
        ' A database without the MEDS table: the query fails.
        With_Scratch_Base("ZT_MEMBERS_NOMEDS",
            Sub(Cls)
                ' The list starts with one entry, so an empty list afterward shows the failed read
                ' cleared it.
                Dim Meds As New List(Of Non_SQL.Med_Info_Struc) From {Cmn.Reset_Med_Info}
                Cls.Read_Current_Meds(7, Meds)
                Assert.Empty(Meds)
                ' A failed single read gives Med_No -1.
                Assert.Equal(-1, Cls.Read_Current_Med(7, 1).Med_No)
            End Sub)
    End Sub

    <Fact>
    Public Sub Failed_Change_Of_A_Column_To_DATETIME_Is_Reported()
        ' As Validate_MySQL_DB_Fields passes a DATETIME row of DDL_DEF that has no default.
        With_Scratch_Base("ZT_MEMBERS_ALTER",
            Sub(Cls)
                ' A non-empty result is the reported error for changing this VARCHAR column to
                ' DATETIME with no default.
                Assert.NotEqual("", Cls.Validate_MySQL_DB_Field("ZT_MEMBERS_ALTER", "T", "D", "DATETIME", "", Nothing))
            End Sub,
            "CREATE TABLE ZT_MEMBERS_ALTER.T (D VARCHAR(20) NOT NULL DEFAULT '')")
    End Sub

    <Fact>
    Public Sub Directions_At_Twelve_Read_Noon_And_Midnight()
        ' 12 PM must clean up the same as noon, and 12 A.M. the same as bedtime.
        Assert.Equal(Non_SQL.Cleanup_SIG("1 TAB AT NOON"), Non_SQL.Cleanup_SIG("1 TAB AT 12 PM"))
        Assert.Equal(Non_SQL.Cleanup_SIG("1 TAB AT BEDTIME"), Non_SQL.Cleanup_SIG("1 TAB AT 12 A.M."))
    End Sub

    <Fact>
    Public Sub Orphan_Meds_Log_Only_The_Meds_Deleted()
        ' The import still holds med 3: med 1 is an orphan, med 2 (profile only) stays.
        With_Scratch_Base("ZT_MEMBERS_ORPHAN",
            Sub(Cls)
                ' Pill 3 is still in the import and pill 2 is profile only, so only pill 1 is
                ' deleted.
                Assert.True(Cls.Delete_Orphan_Meds(7, New List(Of Integer) From {3}, True, "TESTER").Success)
                Assert.Equal("2|3", String.Join("|", Zentaza.TestSupport.Query("SELECT PILL_NO FROM ZT_MEMBERS_ORPHAN.MEDS ORDER BY PILL_NO")))
                ' One log detail is written, for the deleted medication only, as "Rx:… Med:…" with
                ' two spaces between the parts.
                Assert.Equal({"Rx:RX1  Med:ASPIRIN"}, Zentaza.TestSupport.Query("SELECT OLD_VALUE FROM ZT_MEMBERS_ORPHAN.MANUAL_LOG_DETAILS WHERE FIELD = 'DELETE ORPHAN MED'").ToArray)
            End Sub,
            "CREATE TABLE ZT_MEMBERS_ORPHAN.MEDS (IDNO INT, PILL_NO INT, RXNO VARCHAR(20), NAME VARCHAR(50), PROFILE_ONLY VARCHAR(1), MANUAL_INPUT VARCHAR(1), KEEP VARCHAR(1))",
            "INSERT INTO ZT_MEMBERS_ORPHAN.MEDS VALUES (7, 1, 'RX1', 'ASPIRIN', 'N', 'N', 'N'), (7, 2, 'RX2', 'TYLENOL', 'Y', 'N', 'N'), (7, 3, 'RX3', 'VITAMIN D', 'N', 'N', 'N')",
            "CREATE TABLE ZT_MEMBERS_ORPHAN.PATIENT (IDNO INT, LASTNAME VARCHAR(50), FIRSTNAME VARCHAR(50))",
            "INSERT INTO ZT_MEMBERS_ORPHAN.PATIENT VALUES (7, 'DOE', 'JANE')",
            "CREATE TABLE ZT_MEMBERS_ORPHAN.MANUAL_LOG (CHANGE_ID INT, IDNO INT, USERID VARCHAR(50), PC_NAME VARCHAR(50), PATIENT_NAME VARCHAR(100), SOURCE VARCHAR(50), TSTMP VARCHAR(30))",
            "CREATE TABLE ZT_MEMBERS_ORPHAN.MANUAL_LOG_DETAILS (CHANGE_ID INT, REFERENCE VARCHAR(200), FIELD VARCHAR(50), OLD_VALUE VARCHAR(200), NEW_VALUE VARCHAR(200))")
    End Sub

End Class
