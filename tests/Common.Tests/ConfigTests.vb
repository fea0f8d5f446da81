Imports System.IO
Imports Common
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' Exec_Load_Config / Exec_Load_Common_Config against the config tables that Common's Validate_*
''' code creates: DISPCFG on the server (a scratch schema, the login's store ID ZC5 giving
''' DISPCFG_ZC5) and DISPCFG.DB3 (LCL_CONFIG) in a fresh DataDir. Rows the programs write
''' (ZentazaConfig/RptConfig Save_Config) go in as those programs' statements write them.
''' </summary>
Public Class ConfigTests
    Implements IDisposable

    ''' <summary>
    ''' The store ID is saved into the login below; the scratch schema is named dispcfg_zc5 to match
    ''' it.
    ''' </summary>
    Private Const Store As String = "ZC5"
    ''' <summary>
    ''' Field initializers run before the constructor body, so this captures DataDir before the
    ''' constructor switches it; Dispose restores the value.
    ''' </summary>
    Private ReadOnly Saved_DataDir As String = SQL_Cls.DataDir
    ''' <summary>
    ''' Each instance gets its own local folder; xUnit makes a new instance for each test.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath, "zentaza_cfg_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Cmn As SQL_Cls

    Private Shared Function Env(Name As String, Dflt As String) As String
        Dim V As String = Environment.GetEnvironmentVariable(Name)
        Return If(String.IsNullOrEmpty(V), Dflt, V)
    End Function

    ''' <summary>
    ''' Opens its own MySQL connection outside SQL_Cls and runs each statement in order, one command
    ''' per statement.
    ''' </summary>
    Private Shared Sub Exec(ParamArray Sql As String())
        Dim Csb As New MySqlConnectionStringBuilder With {.Server = "127.0.0.1", .Port = 3306,
            .UserID = Env("ZENTAZA_DB_USER", "zentaza"), .Password = Env("ZENTAZA_DB_PASS", "Zentaza-2026")}
        Using Conn As New MySqlConnection(Csb.ConnectionString)
            Conn.Open()
            For Each S As String In Sql
                Using Cmd As New MySqlCommand(S, Conn)
                    Cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Order: copy DISPDDL.DB3, switch DataDir, save the login with store ZC5, recreate an empty
    ''' schema, then build Cmn and let the Validate calls create the server config tables and the
    ''' local config file. Cmn is a separate instance built only after the login is saved.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' Backslashes are turned into slashes so a DataDir written Windows-style still resolves on
        ' this host. The fresh folder starts with only this file.
        File.Copy(Path.Combine(Saved_DataDir.Replace("\", "/"), "DISPDDL.DB3"), Path.Combine(Dir, "DISPDDL.DB3"))
        SQL_Cls.DataDir = Dir
        Dim Setup As New SQL_Cls(Nothing)
        Setup.Validate_SQlite_Database("MYSQLCFG")
        Dim Auth As SQL_Cls.DBMS_Auth_Struc = Setup.Load_MySql_Auth()
        Auth.Server = "127.0.0.1" : Auth.Port = "3306" : Auth.Store_ID = Store
        Auth.User = Env("ZENTAZA_DB_USER", "zentaza") : Auth.Password = Env("ZENTAZA_DB_PASS", "Zentaza-2026")
        Setup.Save_Connection_Detail(Auth)
        ' Dropping and recreating the schema gives every test an empty one for the Validate calls
        ' to fill.
        Exec("DROP DATABASE IF EXISTS dispcfg_zc5", "CREATE DATABASE dispcfg_zc5")
        Cmn = New SQL_Cls(Nothing)
        Cmn.Validate_MySQL_Database(Cmn.Config_DataBase)
        Cmn.Validate_MySql_CfgMgr_Main_Config()
        Cmn.Validate_SQlite_Database(Cmn.Local_Config_DataBase)
    End Sub

    ''' <summary>
    ''' Cmn is disposed before its schema is dropped. Any error while deleting the folder is
    ''' swallowed, so cleanup cannot fail a test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Cmn.Dispose()
        Exec("DROP DATABASE IF EXISTS dispcfg_zc5")
        SQL_Cls.DataDir = Saved_DataDir
        Try
            Directory.Delete(Dir, True)
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub Fresh_Install_Loads_The_Defaults()
        ' Nothing beyond what the constructor's Validate calls write is in either store, so every
        ' value asserted here is a default.
        Dim Cfg As Non_SQL.Full_Config_Struc = Cmn.Exec_Load_Config(True, True, True, False)

        Assert.Equal("MAIN CONFIG", Cfg.Std(0).Config_Name)
        Assert.Equal("#4 - Titanium", Cfg.Std(0).FilterName)
        Assert.NotEmpty(Cfg.Std(0).Field_Titles)
        Assert.Equal("L", Cfg.Rpt(0).MAR_Orientation)
        Assert.Empty(Cfg.Rpt(0).QOH_Top)
        Assert.Equal(10, Cfg.Common.Backup_Copies)
        Assert.Contains(Cfg.Common.Languages, Function(L) L.Abbrev = "EN")
        Assert.Equal("", Cfg.Common.Pharm_Info(0).Pharm_name)
        Assert.Equal("MAIN CONFIG", Cfg.Common.Printer_List(0).Config_Name)
    End Sub

    <Fact>
    Public Sub Saved_Values_Load_Back()
        ' Common and local through Common's own savers.
        Cmn.Save_Common_Config_Element("PHARMNAME", "St John's", 0, "N")
        ' The count goes in VALUEINT with an empty VALUECHAR and loads back as Backup_Copies = 4.
        Cmn.Save_Common_Config_Element("BACKUP COPIES", "", 4, "N")
        ' Local elements land in the SQLite LCL_CONFIG, and CANNOT DOWNLOAD carries its value 2 in
        ' VALUEINT.
        Cmn.Save_Local_Config_Element("COMM METHOD", "S", 0, "Y")
        Cmn.Save_Local_Config_Element("CANNOT DOWNLOAD", "", 2, "Y")
        Dim Lng As New Non_SQL.Language_Struc With {.Abbrev = "IT", .Full = "Italian", .AM_Long = "Mattina", .PM_Long = "Mezzogiorno",
            .SP_Long = "Sera", .HS_Long = "Notte", .PRN_Text = "Al bisogno", .Unused_Text = "-- Non usato --"}
        ' Languages.Single below shows that after this save only the Italian entry loads, though
        ' the defaults include EN.
        Cmn.Save_Modified_Languages(New List(Of Non_SQL.Language_Struc) From {Lng})
        ' Standard, reporting and the rest as ZentazaConfig's and RptConfig's Save_Config write them.
        Exec("INSERT INTO dispcfg_zc5.CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST','Ann Lee',0,'N'),('PHARMACIST','Bo Diaz',1,'N')",
             "INSERT INTO dispcfg_zc5.CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('COLOR SET NAME','Night',0,'N'),('COLOR AM','0',-16776961,'N')",
             "INSERT INTO dispcfg_zc5.CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('DRUG FORM','TAB|Tablet|True',0,'N')",
             "INSERT INTO dispcfg_zc5.CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('PRINTCOMPRESS','True',0,'N',0),('LOGO/TEXT','LOGO',0,'N',0)," &
                 "('NB DAYS','',28,'N',0),('CSA HIGHLIGHT','Red',2,'N',0),('FIELD TITLE','NDC_CODE|NDC|True|M|NDC|NDC:|NDC:|NDC No:|NDC|NDC:',0,'N',0)",
             "INSERT INTO dispcfg_zc5.REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('MAR TOP1 1','Line A',0,'N',0),('MAR TOP1 1','Line B',1,'N',0)," &
                 "('MAR ORIENTATION','P',0,'N',0),('MAR FINAL CNT2','',3,'N',0),('RXLIST FIELD','0|DRUG_NAME|210|Arial|9|B',0,'N',0)",
             "INSERT INTO dispcfg_zc5.FACILITIES (ITEM, VALUECHAR, VALUEINT) VALUES ('FAC NAME','Oak Home',0),('FAC DATE FORMAT','2',0),('FAC SMART CARD','True',0)")
        ' COLORTRAY is written straight into the local SQLite file, yet it shows up on the
        ' standard config below, so Std combines server and local rows.
        Dim Lcl As New SQL_Cls.SQLite_Connectors(1)
        Assert.True(Cmn.OpenConnection2(Lcl.Conn, Cmn.Local_Config_DataBase, False, False))
        Lcl.Cmd = Lcl.Conn.CreateCommand
        Lcl.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('COLORTRAY','Tray 2',0,'N',0)"
        Lcl.Cmd.ExecuteNonQuery()
        Lcl.Conn.Close()
        Lcl.Dispose()

        Dim Cfg As Non_SQL.Full_Config_Struc = Cmn.Exec_Load_Config(True, True, True, False)

        Assert.Equal("St John's", Cfg.Common.Pharm_Name)
        ' Both fields are read from the same PHARMNAME row.
        Assert.Equal("St John's", Cfg.Common.Pharm_Info(0).Pharm_name)
        Assert.Equal(4, Cfg.Common.Backup_Copies)
        Assert.Equal("S", Cfg.Common.Comm_Method)
        Assert.Equal(2, Cfg.Common.Cannot_Download)
        Assert.Equal({"Ann Lee", "Bo Diaz"}, Cfg.Common.Pharmacist)
        Assert.Equal("Mezzogiorno", Cfg.Common.Languages.Single.PM_Long)
        Assert.Equal("Italian", Cfg.Common.Languages.Single.Full)
        Assert.Equal("Night", Cfg.Common.Color_Sets(0).Color_Set_Name)
        ' The color is stored as a signed integer in VALUEINT and loads back unchanged.
        Assert.Equal(-16776961, Cfg.Common.Color_Sets(0).Color_AM)
        Assert.True(Cfg.Common.Drug_Forms.Single.In_Pack)
        ' The date format is stored as the text 2 in VALUECHAR and loads back as a number.
        Assert.Equal(2, Cfg.Common.Facilities.Single.Facility_Date_Format)
        Assert.True(Cfg.Common.Facilities.Single.Facility_Smart_Card)
        ' No city row was written, so the city loads as an empty string.
        Assert.Equal("", Cfg.Common.Facilities.Single.Facility_City)
        Dim Std As Non_SQL.Detailed_Config_Struc = Cfg.Std.Single
        Assert.True(Std.Compressed)
        ' LOGO/TEXT = LOGO sets only the logo flag of the three.
        Assert.True(Std.Cell_Logo And Not Std.Cell_Text And Not Std.Cell_Nothing)
        Assert.Equal(28, Std.NbDays_Default)
        Assert.Equal("Red", Std.CSA_Color)
        ' One CSA HIGHLIGHT row fills two fields: Red from VALUECHAR and 2 from VALUEINT.
        Assert.Equal(2, Std.CSA_Highlight)
        Assert.Equal("NDC No:", Std.Field_Titles.Single(Function(F) F.Field_Name = "NDC_CODE").MDC_MVR_Title)
        Assert.Equal("Tray 2", Std.Color_Tray)
        Dim Rpt As Non_SQL.Reporting_Config_Struc = Cfg.Rpt.Single
        Assert.Equal({"Line A", "Line B"}, Rpt.MAR_Top)
        Assert.Equal("P", Rpt.MAR_Orientation)
        Assert.Equal(3, Rpt.MAR_Final_Cnt2)
        Assert.Equal(210, Rpt.RxList_Fields.Single.Field_Width)

        ' Common's reporting defaults go in once and then load (their marker among them).
        Cmn.Rpt_Config_Add_Defaults(Cfg)
        Cfg = Cmn.Exec_Load_Config(False, True, True, False)
        Assert.True(Cfg.Common.Report_Defaults_Added)
        ' Each column entry is a name and a width joined by a pipe.
        Assert.Equal({"Date|70", "Time|95", "Dose|95", "Site|210", "Reason|200", "Init.|25"}, Cfg.Rpt(0).PRN_Med_Sheet_Columns)
        Assert.StartsWith("Signature :", Cfg.Rpt(0).MVR_BOT.Single)
    End Sub

    <Fact>
    Public Sub A_Second_Configuration_Keeps_Its_Own_Values()
        ' CFG_MGR adds configuration 1, named NIGHT RUN, and each CONFIG and REPORTING row is
        ' tagged with CONFIG_NO 0 or 1.
        Exec("INSERT INTO dispcfg_zc5.CFG_MGR (CONFIG_NO, NAME, DFLT_CFG) VALUES (1,'NIGHT RUN','N')",
             "INSERT INTO dispcfg_zc5.CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('NB DAYS','',28,'N',0),('NB DAYS','',7,'N',1)",
             "INSERT INTO dispcfg_zc5.REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('MAR TITLE','Day MAR',0,'N',0),('MAR TITLE','Night MAR',0,'N',1)")

        Dim Cfg As Non_SQL.Full_Config_Struc = Cmn.Exec_Load_Config(True, True, True, False)

        ' The Std and Rpt lists come back in configuration order, 0 then 1, each holding only its
        ' own rows' values.
        Assert.Equal({"MAIN CONFIG", "NIGHT RUN"}, Cfg.Std.Select(Function(S) S.Config_Name))
        Assert.Equal({28, 7}, Cfg.Std.Select(Function(S) S.NbDays_Default))
        Assert.Equal({"Day MAR", "Night MAR"}, Cfg.Rpt.Select(Function(R) R.MAR_Title))
    End Sub

    <Fact>
    Public Sub A_Changed_Value_Is_Seen_After_Reload()
        Cmn.Save_Common_Config_Element("BACKUP COPIES", "", 4, "N")
        Dim Cfg As Non_SQL.Common_Config_Struc = Nothing
        ' Cfg starts as Nothing and is read afterwards, so the loader fills it through its
        ' by-reference parameter.
        Cmn.Exec_Load_Common_Config(Cfg, True)
        Assert.Equal(4, Cfg.Backup_Copies)

        Cmn.Save_Common_Config_Element("BACKUP COPIES", "", 6, "N")
        Exec("INSERT INTO dispcfg_zc5.CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('BACKUP DRUG DB','False',0,'N')")
        ' The reload must see the newer 6, so the second save overrides the first. BACKUP DRUG DB
        ' stored as the text False loads as Boolean False.
        Cmn.Exec_Load_Common_Config(Cfg, True)
        Assert.Equal(6, Cfg.Backup_Copies)
        Assert.False(Cfg.Backup_Drug_DB)
    End Sub

    <Fact>
    Public Sub A_Store_Pharmacist_Typed_With_Digits_First_Loads()
        ' as ZentazaConfig's Basic_Config saves the pharmacist box of a new store
        Exec("INSERT INTO dispcfg_zc5.STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMACIST','5551234567 Ann Lee',0,1)")

        ' The row with STORE_NO 1 lands at Pharm_Info(1), and the text starting with digits stays
        ' one whole pharmacist entry.
        Assert.Equal("5551234567 Ann Lee", Cmn.Exec_Load_Config(False, True, False, False).Common.Pharm_Info(1).Pharmacist.Single)
    End Sub

End Class
