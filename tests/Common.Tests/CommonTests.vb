Imports System.Collections.ObjectModel
Imports System.Data.SQLite
Imports Common
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Common.dll against this machine: MariaDB from scripts/env.sh (login saved into DataDir's
''' MYSQLCFG.DB3 as the setup programs save it) and the DataDir SQLite files.
''' </summary>
Public Class CommonTests

    ''' <summary>
    ''' An unset or empty environment variable yields the default.
    ''' </summary>
    Private Shared Function Env(Name As String, Dflt As String) As String
        Dim V As String = Environment.GetEnvironmentVariable(Name)
        Return If(String.IsNullOrEmpty(V), Dflt, V)
    End Function

    <Fact>
    Public Sub MariaDB_Opens_With_The_Saved_Login()
        ' Makes sure the MYSQLCFG SQLite file exists and loads the login saved there. Server,
        ' port, user and password are then overwritten and saved back, so only the saved file
        ' carries this login to the instance below.
        Dim Setup As New SQL_Cls(Nothing)
        Setup.Validate_SQlite_Database("MYSQLCFG")
        Dim Auth As SQL_Cls.DBMS_Auth_Struc = Setup.Load_MySql_Auth()
        Auth.Server = "127.0.0.1" : Auth.Port = "3306"
        Auth.User = Env("ZENTAZA_DB_USER", "zentaza") : Auth.Password = Env("ZENTAZA_DB_PASS", "Zentaza-2026")
        Setup.Save_Connection_Detail(Auth)

        ' A second instance is made so that the connection is opened from the login read back from
        ' the file, not from Setup's copy.
        Dim Cmn As New SQL_Cls(Nothing)
        Dim Conn As MySqlConnection = Nothing
        ' Conn is passed in as Nothing and used afterwards, so OpenConnection2 assigns the
        ' connection it opens. The SQLite test below passes False in the last argument where this
        ' one passes True.
        Assert.True(Cmn.OpenConnection2(Conn, "", False, True))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = "SELECT CURRENT_USER()"
            ' CURRENT_USER() returns user@host, so only the user part before the @ is compared.
            Assert.StartsWith(Auth.User & "@", CStr(Cmd.ExecuteScalar))
        End Using
        Conn.Close()
        ' No store ID was set on this login, and the loaded login must carry an empty one.
        Assert.Equal("", Cmn.MySQL_Auth.Store_ID)
    End Sub

    <Fact>
    Public Sub DataDir_SQLite_File_Opens()
        Dim Cmn As New SQL_Cls(Nothing)
        Dim Lite As New SQL_Cls.SQLite_Connectors(1)
        ' Opens the DDL database file in DataDir; the assertion below needs its DDL_DEF table to
        ' already hold at least one row.
        Assert.True(Cmn.OpenConnection2(Lite.Conn, Cmn.DDL_DataBase, False, False))
        Lite.Cmd = Lite.Conn.CreateCommand
        Lite.Cmd.CommandText = "SELECT COUNT(*) FROM DDL_DEF"
        Assert.True(CInt(Lite.Cmd.ExecuteScalar) > 0)
        Lite.Dispose()
    End Sub

    <Fact>
    Public Sub AES_Round_Trip()
        Dim N As New Non_SQL
        Dim Line As String = "M,LITHIUM CARB 300MG,CAP,PINK CAP,28,Take 2 capsules by mouth twice a day."
        ' The encrypted text must differ from the input and decrypt back to exactly the same line.
        Dim Crypted As String = N.AES_Encrypt(Line)
        Assert.NotEqual(Line, Crypted)
        Assert.Equal(Line, N.AES_Decrypt(Crypted))
        ' A plain line reads through unchanged.
        Assert.Equal("P", N.AES_Decrypt("P"))
    End Sub

    <Fact>
    Public Sub REturn_Date_Reads_The_Line_Forms()
        Dim N As New Non_SQL
        ' Worked forms: 180512 reads as yymmdd giving 12 May 2018, 20180512 as yyyymmdd, and the
        ' dashed and slashed forms as year, month, day. Unreadable text returns the second
        ' argument unchanged.
        Assert.Equal(#5/12/2018#, N.REturn_Date("180512", #12/31/2099#))
        Assert.Equal(#5/12/2018#, N.REturn_Date("20180512", #12/31/2099#))
        Assert.Equal(#5/8/2018#, N.REturn_Date("2018-05-08", #12/31/2099#))
        Assert.Equal(#11/16/1990#, N.REturn_Date("1990/11/16", #12/31/2099#))
        Assert.Equal(#1/1/2013#, N.REturn_Date("NOT A DATE", #1/1/2013#))
    End Sub

    <Fact>
    Public Sub Read_F_Line_Parses_A_Sample_Line()
        Dim Cmn As New SQL_Cls(Nothing)
        ' The comma fields map by position: field 0 is the file number, field 1 the last name,
        ' field 10 the phone, field 11 the first day, field 12 the day count and field 15 the
        ' facility.
        Dim F As Non_SQL.F_Line_Struc = Cmn.Read_F_Line("ID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,5551234567,2018-05-08,7,EN,,Preview Facility,,,,M,,,,,Noon,Evening,BedTime,,STD,", False, 28)
        Assert.Equal("ID_12345", F.FileNo)
        Assert.Equal("BLOW", F.LastName)
        ' The ten phone digits 5551234567 come back formatted as (555) 123-4567.
        Assert.Equal("(555) 123-4567", F.Phone)
        Assert.Equal(#5/8/2018#, F.FirstDay)
        Assert.Equal(7, F.NbDays)
        Assert.Equal("Preview Facility", F.Facility)
        ' No field of the line holds the word Morning, so Read_F_Line fills in AM_Receive_Time
        ' itself.
        Assert.Equal("Morning", F.AM_Receive_Time)
        Assert.Equal("STD", F.Specific_Config)
    End Sub

    <Fact>
    Public Sub Read_M_Line_Parses_A_Sample_Line()
        Dim Cmn As New SQL_Cls(Nothing)
        Dim M As Non_SQL.M_Line_Struc = Cmn.Read_M_Line("123123,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day.,DR. PELLWOOD,1.0;0;0;1.0,,0,1,Global")
        Assert.Equal("123123", M.Rx_No)
        Assert.Equal("MINOCYCLINE 100MG", M.RX_Name)
        Assert.Equal("CAP", M.RX_Form)
        ' The fifth field, 14, is parsed into the numeric quantity.
        Assert.Equal(14, M.RX_Qty)
        Assert.Equal("1.0;0;0;1.0", M.RX_Intake_Code)
        Assert.Equal("Global", M.Drug_Mfg)
        ' A short line keeps the open end date and no hold.
        Assert.Equal(#12/31/2099#, M.Rx_EndDate)
        Assert.Equal(-1, M.Presc_ID)
    End Sub

    <Fact>
    Public Sub Constructor_LTC_Switch_Picks_LTC_Databases_And_DataDir()
        ' Building an instance with the LTC switch changes the shared DataDir, so both shared
        ' folders are saved here and restored in Finally even when an assertion fails.
        Dim Saved_Data As String = SQL_Cls.DataDir, Saved_Prog As String = SQL_Cls.ProgramDir
        Try
            ' With STD the standard database names stay, while LTC switches the config, local
            ' config and manual-interface names and moves DataDir.
            Dim Std As New SQL_Cls(New ReadOnlyCollection(Of String)({"STD"}))
            Assert.False(Std.Run_In_LTC_Mode)
            Assert.Equal("DISPCFG", Std.Config_DataBase)
            Dim Ltc As New SQL_Cls(New ReadOnlyCollection(Of String)({"LTC"}))
            Assert.True(Ltc.Run_In_LTC_Mode)
            Assert.Equal("LTCCFG", Ltc.Config_DataBase)
            Assert.Equal("LTCCFG", Ltc.Local_Config_DataBase)
            Assert.Equal("LTCMI", Ltc.Manual_Interface_DataBase)
            ' DataDir is built with a backslash separator, hence the backslash in the expected
            ' ending.
            Assert.EndsWith("\Zentaza_LTC", SQL_Cls.DataDir)
        Finally
            SQL_Cls.DataDir = Saved_Data
            SQL_Cls.ProgramDir = Saved_Prog
        End Try
    End Sub

    <Fact>
    Public Sub Med_Intake_Times_Are_Taken_Only_From_The_One_Patient_Of_That_Name()
        Dim Cmn As New SQL_Cls(Nothing)
        ' Points the intake search at the scratch schema that the batch below creates.
        Cmn.Manual_Interface_DataBase = "zentaza_ct_intake"
        Dim Conn As MySqlConnection = Nothing
        Assert.True(Cmn.OpenConnection2(Conn, "", False, True))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            ' Two PATIENT rows share the name JOE BLOW and differ only in birth date and intake
            ' times; GROUPS is left empty.
            Cmd.CommandText = "DROP DATABASE IF EXISTS zentaza_ct_intake; CREATE DATABASE zentaza_ct_intake; " &
                "CREATE TABLE zentaza_ct_intake.PATIENT (IDNO INT, FIRSTNAME VARCHAR(50), LASTNAME VARCHAR(50), BIRTHDATE VARCHAR(20), INTAKE_TIMES VARCHAR(50)); " &
                "CREATE TABLE zentaza_ct_intake.GROUPS (IDNO INT, SPC_PROCESS VARCHAR(50), INTAKE_TIMES VARCHAR(50)); " &
                "INSERT INTO zentaza_ct_intake.PATIENT VALUES (1,'JOE','BLOW','1990-11-16','Early'), (2,'JOE','BLOW','1950-01-02','Late')"
            Cmd.ExecuteNonQuery()
            Try
                ' Two patients share the name: without a birth date neither one's times are used.
                Assert.Equal("-- Standard --", Cmn.Search_Med_Intake_Times("Joe", "Blow", "", "", "", "", ""))
                ' The stored names are upper case while the search uses mixed case. With the birth
                ' date given, the second row matches and its times are returned.
                Assert.Equal("Late", Cmn.Search_Med_Intake_Times("Joe", "Blow", "1950-01-02", "", "", "", ""))
            Finally
                ' The scratch schema is dropped even when an assertion above fails.
                Cmd.CommandText = "DROP DATABASE zentaza_ct_intake"
                Cmd.ExecuteNonQuery()
            End Try
        End Using
        Conn.Close()
    End Sub

End Class
