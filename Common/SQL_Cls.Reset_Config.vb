' Writes one named setting into the CMN_CONFIG table and fills the common and reporting settings
' structures with their default values. Save_Common_Config_Element opens its own connection with
' OpenConnection2 and runs an UPDATE keyed on ITEM. When no row matched, it falls back to an
' INSERT, so one call both creates and changes a setting. Reset_Common_Config and
' Reset_Report_Config touch no database: each sets a fixed default on the members it lists, gives
' most list members new empty lists, and returns the structure. Save errors go to Send_Error, and
' every save is timed through Log_Debug.
Imports System.Data.SQLite
Imports System.Globalization.CultureInfo
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Runtime.CompilerServices
Imports System.Reflection
Imports SQL_BackupNET
Imports SQL_BackupNET.Classes

Partial Public Class SQL_Cls : Implements IDisposable

#Region "Save_Common_Config_Element"
    ''' <summary>
    ''' Upserts one configuration row: ValueChar, ValueInt and Keep are stored against the key Item,
    ''' and the result is True only if neither statement raised an error.
    ''' </summary>
    Public Function Save_Common_Config_Element(Item As String, ValueChar As String, ValueInt As Integer, Keep As String) As Boolean

        ' Captured before any work so the Log_Debug call at the end reports the time taken by the
        ' whole call, including the connection open.
        Dim MyStartTime As Date = Now

        Dim MyConn As New SQL_Connectors(1)
        ' Starts True and is only ever set to False, so any single failure path decides the
        ' result.
        Dim Answer As Boolean = True
        Dim NbrRows As Integer = 0

        ' The result is False when the open fails or a statement raises an error, and the error
        ' is also reported through Send_Error.
        If OpenConnection2(MyConn.Conn, Config_DataBase, True, False) = True Then
            ' One command object serves both the UPDATE and the fallback INSERT; only its
            ' CommandText is replaced between them.
            MyConn.Cmd = MyConn.Conn.CreateCommand
            MyConn.Cmd.CommandText = " UPDATE CMN_CONFIG SET "
            MyConn.Cmd.CommandText += " VALUECHAR = @VALUECHAR,"
            MyConn.Cmd.CommandText += " VALUEINT = @VALUEINT,"
            MyConn.Cmd.CommandText += " KEEP = @KEEP"
            MyConn.Cmd.CommandText += " WHERE ITEM = @ITEM"
            ' The four parameters are added once, before either statement runs, and stay in the
            ' command's Parameters collection, which is why the INSERT below can use them without
            ' adding them again.
            MyConn.Cmd.Parameters.AddWithValue("@VALUECHAR", ValueChar)
            MyConn.Cmd.Parameters.AddWithValue("@VALUEINT", ValueInt)
            MyConn.Cmd.Parameters.AddWithValue("@KEEP", Keep)
            MyConn.Cmd.Parameters.AddWithValue("@ITEM", Item)
            Try
                ' ExecuteNonQuery returns the number of rows changed. Every row whose ITEM matches
                ' is updated, and 0 means the key is not stored yet, which triggers the insert.
                NbrRows = MyConn.Cmd.ExecuteNonQuery()
                If NbrRows = 0 Then
                    Try
                        ' Same @ITEM, @VALUECHAR, @VALUEINT and @KEEP values as the UPDATE, so a
                        ' new key gets exactly the values the caller passed.
                        MyConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) "
                        MyConn.Cmd.CommandText += " VALUES (@ITEM, @VALUECHAR, @VALUEINT, @KEEP)"
                        MyConn.Cmd.ExecuteNonQuery()

                    Catch tExcept As Exception
                        ' CommandText now holds the INSERT text, so the error report identifies
                        ' the insert rather than the update as the failing statement.
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MyConn.Cmd.CommandText, tExcept.Message)
                        Answer = False
                    End Try
                End If
            Catch tExcept As Exception
                ' An exception from the UPDATE skips the INSERT entirely; the reported CommandText
                ' is the UPDATE text in that case.
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, MyConn.Cmd.CommandText, tExcept.Message)
                Answer = False
            End Try
            ' Reached on success and after either caught error, because both Catch blocks swallow
            ' the exception; the connection is always closed when it was opened.
            MyConn.Conn.Close()
        Else
            ' The connection could not be opened, so no statement ran and nothing is sent to
            ' Send_Error from this method.
            Answer = False
        End If
        ' Runs on every path, open or not.
        MyConn.Dispose()
        ' Logged with an empty message whether the save worked or not; the outcome is only visible
        ' through the return value.
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, MyStartTime, "")
        Return Answer
    End Function
#End Region

#Region "Reset_Config"
    ''' <summary>
    ''' Sets every listed member of the common configuration to its default and returns the
    ''' structure. Cfg is taken ByVal, so for a value type only the returned copy carries these
    ''' changes and callers must use the result.
    ''' </summary>
    Public Function Reset_Common_Config(Cfg As Non_SQL.Common_Config_Struc) As Non_SQL.Common_Config_Struc
        Cfg.Static_Machine_GUID = ""
        Cfg.Pharm_ID = ""
        Cfg.Support_Userids = "support@helpdesk.example"
        Cfg.Debug_Active = False
        ' Production_Mode is the inverse of this check: True when it returns False, False when it
        ' returns True.
        If Cmn_NonSQL.Zentaza_Employee() Then
            Cfg.Production_Mode = False
        Else
            Cfg.Production_Mode = True
        End If

        Cfg.Patient_Photo_Dir = ""
        Cfg.ShowPrtSel = "ALL"
        Cfg.Prt_Preview = 1
        Cfg.Comm_Method = "N"
        Cfg.Version = ""   ' Short Version ready for display first 3 elements of Assembly version
        ' Taken from a shared constant in Cmn_NonSQL rather than a literal, so the default follows
        ' that constant.
        Cfg.Zentaza_Service_URL = Cmn_NonSQL.URL_Ngrok
        Cfg.Retention_Period = 45
        Cfg.Archive_Period = 2
        Cfg.Archive_In_Progress = False


        Cfg.Interface_Name = "Zentaza ( Default )"
        Cfg.Interface_File_Type = "SINGLE"
        Cfg.Interface_DrugFile_Name = ""
        Cfg.DrugFile_Filter = ""
        Cfg.DrugFile_Path = ""
        Cfg.Interface_Network = False
        Cfg.Interface_Dups = False


        Cfg.Pharm_Name = ""
        Cfg.Pharm_Adr1 = ""
        Cfg.Pharm_Adr2 = ""
        Cfg.Pharm_City = ""
        Cfg.Pharm_State = ""
        Cfg.Pharm_State_Print = 0
        Cfg.Pharm_Zip = ""
        Cfg.Pharm_Phone = ""
        Cfg.Pharm_Fax = ""
        Cfg.Pharm_DEA = ""
        Cfg.Pharm_NPI = ""
        Cfg.Pharm_eMail = ""
        ' An existing Pharmacist list is emptied in place instead of replaced. Any other holder of
        ' the same list reference also sees it empty, unlike the members below that get new lists.
        If Cfg.Pharmacist IsNot Nothing Then
            Cfg.Pharmacist.Clear()
        Else
            ' Covers a structure whose list was never created, so later code can add to Pharmacist
            ' without a null check.
            Cfg.Pharmacist = New List(Of String)
        End If
        Cfg.ExtractFileName = ""
        Cfg.Extract_Manual_Pick = "AUTO"
        Cfg.LogoFileName = ""
        ' Stored as text one year in the past, making the first refresh treat everything as stale.
        ' The format gives 22 characters: 10 for the date, a space, 8 for the time and 3 for
        ' ".ff".
        Cfg.Last_eMAR_Patient_Refresh = Format(Now.AddDays(-365.0), "yyyy-MM-dd HH:mm:ss.ff")
        Cfg.Last_eMAR_Pack_Refresh = Format(Now.AddDays(-365.0), "yyyy-MM-dd HH:mm:ss.ff")
        Cfg.Last_eMAR_NDC_Refresh = Format(Now.AddDays(-365.0), "yyyy-MM-dd HH:mm:ss.ff")


        Cfg.Security = False
        Cfg.Security_Auto_Logoff = 0
        Cfg.Security_Chars = 8
        Cfg.Security_Double_Logon = True
        Cfg.Security_Consecutive = 3
        Cfg.Security_Force_PW_Change = 0
        Cfg.Security_No_Reuse_Cnt = 0
        Cfg.Security_Number = False
        Cfg.Security_Revoke_Tries = 0
        Cfg.Security_Sepcial_Char = False
        Cfg.Security_Upper_Lower = False


        Cfg.Security_Config_Function = False
        Cfg.Security_Logon_Function = False
        Cfg.Security_Manual_Function = False
        Cfg.Security_Meds_Function = False
        Cfg.Security_Reprint_Function = False

        Cfg.MAX_Version = "1.0.0.0"   ' Actual Major, Minor, Build version of Zentaza Download
        ' Uses the compact 14-digit "yyyyMMddHHmmss" form, unlike the eMAR refresh stamps, and
        ' goes back only 20 days.
        Cfg.Last_Version_Check = Format(Now.AddDays(-20.0), "yyyyMMddHHmmss")  ' Last time the version check was conducted

        ' These two refresh stamps are Date values, not formatted strings, though they use the
        ' same one-year offset.
        Cfg.Last_Drug_Refresh = Now.AddDays(-365.0)
        Cfg.Last_Photo_Refresh = Now.AddDays(-365.0)
        Cfg.Man_Int_Main_Synchro = False
        Cfg.Manual_Int_Log = False

        Cfg.Backup_Check = True
        Cfg.Backup_Day = ""
        ' Backups default to a fixed folder, daily at "20:00:00", keeping 10 copies; Backup_Day
        ' and Backup_Month stay empty for the "Every Day" frequency.
        Cfg.Backup_Copies = 10
        Cfg.Backup_Folder = "C:\Zentaza_Auto_Backup"
        Cfg.Backup_Frequency = "Every Day"
        Cfg.Backup_Month = ""
        Cfg.Backup_Time = "20:00:00"

        Cfg.Backup_Drug_DB = True
        Cfg.Backup_Pill_Photos = False
        Cfg.Backup_Archive = False


        Cfg.Collect_Detail_Stats = True
        Cfg.Collect_PTL_Stats = True

        Cfg.FTP_Log_Level = 0

        Cfg.FTP_Password = ""
        ' The port comes from the Cmn_NonSQL constant, so it changes with that value rather than
        ' being fixed here.
        Cfg.FTP_Port = Cmn_NonSQL.Port_Async_Socket
        Cfg.FTP_User = "Zentaza"


        ' The colour tables start empty; no default colour entries are created.
        Cfg.Pick_to_Light_Colors = New List(Of Non_SQL.PTL_Qty_Color_Struc)
        Cfg.Visual_Filler_Aid_Colors = New List(Of Non_SQL.PTL_Qty_Color_Struc)
        Cfg.Visual_Filler_Color_Use = "QC"
        Cfg.Visual_Filler_NDC_Chk = False
        Cfg.PTL_Brightness = 20
        Cfg.Always_Import = False
        Cfg.Force_GUID = ""
        Cfg.Force_GUID_Machine_Name = ""
        Cfg.Import_Option = "STD"

        Cfg.MAil_Userid = "mailer@sender.example"
        Cfg.Mail_password = "MAIL_PASSWORD_PLACEHOLDER"
        Cfg.Machine_GUID = ""
        Cfg.Static_Machine_GUID = ""
        ' Each collection member gets a new empty list, dropping any entries the passed structure
        ' held.
        Cfg.Facility_EMAR_ID = New List(Of String)
        Cfg.Drug_Forms = New List(Of Non_SQL.Drug_Forms_Struc)
        Cfg.Prescribers = New List(Of Non_SQL.Prescribers_Struc)
        Cfg.Facilities = New List(Of Non_SQL.Facility_Struc)
        Cfg.Color_Sets = New List(Of Non_SQL.Color_Set_Struc)
        Cfg.Intake_Times = New List(Of Non_SQL.Int_Times_Struc)
        Cfg.Languages = New List(Of Non_SQL.Language_Struc)

        Cfg.Icon_AM = ""
        Cfg.Icon_PM = ""
        Cfg.Icon_SP = ""
        Cfg.Icon_HS = ""

        Cfg.Icon_PRN = ""
        Cfg.Presc_State_Format = 0
        Cfg.Presc_View_Format = 1

        Cfg.Cannot_Download = 0
        Cfg.BirthDate_Reset = False

        Cfg.Use_Pill_Photos = False
        Cfg.Use_Pick_to_Light = False
        Cfg.Photos_WebCam = True
        Cfg.Report_Defaults_Added = False
        Cfg.Multi_User = ""
        ' Derived by passing an empty string through Apply_Comm_Folder_Rules instead of being
        ' assigned directly, so that method decides the default folder.
        Cfg.Comm_Folder = Apply_Comm_Folder_Rules("")
        Cfg.Active_Pharmacist = ""

        ' The same structure is returned with every listed member overwritten; members not named
        ' here keep whatever the caller passed in.
        Return Cfg
    End Function


    ''' <summary>
    ''' Sets the default options for each report family and returns the structure. These families
    ''' are the MAR, MOR, POS, POC, MVR, MDC, RxList, Profile, PRN sheet, HDR2 and SN list settings.
    ''' As with the common reset, Cfg is ByVal and the return value is what carries the defaults.
    ''' </summary>
    Public Function Reset_Report_Config(Cfg As Non_SQL.Reporting_Config_Struc) As Non_SQL.Reporting_Config_Struc
        Cfg.Hdr_2_copies = "None (Default)"

        Cfg.MAR_Orientation = "L"
        Cfg.MAR_Small_Font = False
        Cfg.MAR_Morning = "9:00 AM Morning"
        Cfg.MAR_Noon = "12:00 PM Noon"
        Cfg.MAR_Evening = "4:00 PM Evening"
        Cfg.MAR_Bedtime = "8:00 PM BedTime"
        Cfg.MAR_Intake = "OTHER"
        Cfg.MAR_Time_Format = 0

        Cfg.MAR_Title = ""
        Cfg.MAR_PRN_Title = ""
        Cfg.MAR_NB_Title = ""
        Cfg.MAR_PRN_Text = ""

        Cfg.MAR_Empty_Section = False
        Cfg.MAR_ALL_Meds = False
        Cfg.MAR_No_PRN = False

        Cfg.MAR_Facility = True
        Cfg.MAR_Address = True
        Cfg.MAR_Birth = False
        Cfg.MAR_NDC = False
        Cfg.MAR_Expiry = False
        Cfg.MAR_Gender = False
        Cfg.MAR_Comments = False

        Cfg.MAR_Text_Unused = "X"
        ' Non-used MAR lines default to the Both member of SQL_Cls.MAR_Non_Used_Line.
        Cfg.MAR_No_Used = SQL_Cls.MAR_Non_Used_Line.Both
        Cfg.MAR_Doctor = False
        Cfg.MAR_Prescriber = False
        Cfg.MAR_Start_End_Dates = False

        Cfg.MAR_Drug_Desc = False
        Cfg.MAR_PRN_Separate_Page = False
        Cfg.MAR_Med_Grouping = False
        Cfg.MAR_Non_Blister_ALL_Separate = False
        Cfg.MAR_Non_Blister_Each_Separate = False
        Cfg.MAR_Non_Blister_Together = True
        Cfg.MAR_Non_Blister_Apply_PRN = False
        Cfg.MAR_EACH_PRN_Separate_Page = False
        Cfg.MAR_PRN_With_Others = True

        Cfg.MAR_Instr_ASIS = False

        Cfg.MAR_Pharm_Address = False
        Cfg.MAR_Side_Effects = False
        Cfg.MAR_Refills = False

        Cfg.MAR_Split_Month = False

        Cfg.MAR_Caution = False

        Cfg.MAR_Desc_No_Meds = False
        Cfg.MAR_Brand = False
        ' Controlled substances start with the NO_PRINT member, paired with "Yellow" as the colour
        ' and an empty text.
        Cfg.MAR_Ctrl_Subst = SQL_Cls.CTRL_SUBST_Enum.NO_PRINT

        Cfg.MAR_CSA_Color = "Yellow"
        Cfg.MAR_CSA_Text = ""

        Cfg.MAR_Med_Qty = False
        Cfg.MAR_Photo = False
        Cfg.MAR_Logo = True
        Cfg.MAR_Automatic = False
        Cfg.MAR_Date_Block_Repeat = False

        Cfg.MAR_RxNumber = True
        Cfg.MAR_Main_Ind = False
        Cfg.MAR_DrugName_As_Recv = False
        ' Medications are sorted by NDC by default, the same SORT_Seq_Enum member used for MOR,
        ' POS, POC, MVR and RxList below.
        Cfg.MAR_Sort_Seq = SQL_Cls.SORT_Seq_Enum.NDC

        Cfg.MAR_Med_Photos = False

        Cfg.MAR_Allergy_Section = False

        Cfg.MAR_Top_1_Image = ""
        Cfg.MAR_Top = New List(Of String)
        ' Font settings are stored as one string: the font name followed by two fields, each
        ' separated by "##", here 10 and 0.
        Cfg.MAR_Top_Font = "Arial Narrow##10##0"
        Cfg.MAR_Top_2_Image = ""
        Cfg.MAR_Top_2 = New List(Of String)
        Cfg.MAR_Top_Font = "Arial Narrow##10##0"
        Cfg.MAR_Top2_Font = "Arial Narrow##10##0"
        Cfg.MAR_Sig_Image = ""
        Cfg.MAR_Sig = New List(Of String)
        Cfg.MAR_Sig_Font = "Arial Narrow##10##0"


        Cfg.MAR_Allerg_1 = ""
        Cfg.MAR_Allerg_2 = ""
        Cfg.MAR_Allerg_3 = ""

        Cfg.MAR_Bot_1_Image = ""
        Cfg.MAR_Bot = New List(Of String)
        Cfg.MAR_Bot_Font = "Arial Narrow##10##0"

        Cfg.MAR_Final_Image = ""
        Cfg.MAR_Final_Text1 = ""
        Cfg.MAR_Final_Text2 = ""
        Cfg.MAR_Final_Text3 = ""
        Cfg.MAR_Final_Cnt1 = 0
        Cfg.MAR_Final_Cnt2 = 0
        Cfg.MAR_Final_cnt3 = 0
        Cfg.MAR_Final_Next_Page = False
        Cfg.MAR_Final_PRN_Only = True
        ' The final section defaults to no text lines (counts 0), printing for PRN only, with an
        ' image height of 200.
        Cfg.MAR_Final_ImageHeight = 200

        ' All four section sequence values start at 1.
        Cfg.MAR_Seq_Meds = 1
        Cfg.MAR_Seq_Oth = 1
        Cfg.MAR_Seq_PRN = 1
        Cfg.MAR_Seq_Trt = 1

        Cfg.POS_Automatic = False
        Cfg.MVR_Automatic = False
        Cfg.MDC_Automatic = False
        Cfg.MDC_Patient_Adress = False
        Cfg.MDC_Split_Patient = False
        Cfg.MDC_Fields = New List(Of Non_SQL.Report_Fields_Struc)
        Cfg.MFR_All_Meds = True
        Cfg.MFR_Sections = 2
        Cfg.CtrlDrug_All_Meds = False
        Cfg.CtrlDrug_Automatic = False

        ' The controlled drug report defaults to the Schedule_4 member, with boxes of height 16
        ' and 75 boxes.
        Cfg.CtrlDrug_CSA_Level = SQL_Cls.CtrlDrug_CSA_Level_Enum.Schedule_4
        Cfg.CtrlDrug_Box_Height = 16
        Cfg.CtrlDrug_Nb_Boxes = 75


        Cfg.CSM_All_Meds = False
        Cfg.CSM_Automatic = False

        Cfg.RxList_Automatic = False

        Cfg.RXList_Pharm_Adr = True
        Cfg.RXList_Patient_Adr = False

        Cfg.RXList_Birth = True
        Cfg.RXList_Gender = True
        Cfg.RxList_Rxno = False
        Cfg.RxList_Orig_RxDate = False
        Cfg.RxList_Mfg = False
        Cfg.RxList_Rxno_Font = "Arial Narrow##10##0"
        Cfg.RXList_Patient_ID = True

        Cfg.RXList_Main_Ind = True
        Cfg.RXList_All_Meds = False
        Cfg.RXList_NDC = False

        Cfg.RXList_Batch_Expiry = False
        Cfg.RXList_Treatments = False
        Cfg.RXList_Totals = False
        Cfg.RXList_Grouping = False
        Cfg.RXList_Logo = True

        Cfg.RXList_Facility = True
        Cfg.RXList_Location = False
        Cfg.RXList_Comments = False
        Cfg.RXList_Patient_Photo = False
        Cfg.RXList_Allergies = True


        Cfg.RxList_Fields = New List(Of Non_SQL.Report_Fields_Struc)

        Cfg.Profile_Automatic = False
        Cfg.Profile_All_Meds = False
        Cfg.Profile_Signoff = False
        Cfg.Profile_Facility = False
        Cfg.Profile_Totals = True
        Cfg.Profile_Grouping = False
        Cfg.Profile_Med_Photos = False

        Cfg.Profile_Logo = True
        Cfg.Profile_Patient_Photo = False

        Cfg.HDR2_Automatic = False

        Cfg.MOR_ALL_Meds = False
        Cfg.MOR_Prescriber = False

        Cfg.MOR_Start_End_Dates = False
        Cfg.MOR_Drug_Desc = True
        Cfg.MOR_Instr_ASIS = False
        Cfg.MOR_Side_Effects = False
        Cfg.MOR_Caution = False
        Cfg.MOR_Clock = True

        Cfg.MOR_Date_Block_Outside = False
        Cfg.MOR_PRN_Date_Block = True
        Cfg.MOR_X_Date_Block = False
        Cfg.MOR_Med_Date_Block_Qty = 0
        Cfg.MOR_Int_Time_Date_Block_Qty = 1
        Cfg.MOR_Split_By_Time = False
        Cfg.MOR_RxNumber = True
        Cfg.MOR_Initials = "Always Print Initials Lines"

        Cfg.MOR_DrugName_As_Recv = False
        ' CBool parses the text "False" to the Boolean False.
        Cfg.MOR_No_PRN = CBool("False")
        Cfg.MOR_Med_Photos = False

        Cfg.MOR_Photo = False
        Cfg.MOR_Logo = False
        Cfg.MOR_Facility = True
        Cfg.MOR_Doctor = True
        Cfg.MOR_Pharm_Address = False
        Cfg.MOR_Birth = False
        Cfg.MOR_Comments = False

        Cfg.MOR_Top_1_Image = ""

        Cfg.MOR_Top = New List(Of String)
        Cfg.MOR_Top_Font = "Arial Narrow##10##0"
        Cfg.MOR_Top_2_Image = ""

        Cfg.MOR_Top_2 = New List(Of String)
        Cfg.MOR_Top_Font = "Arial Narrow##10##0"
        Cfg.MOR_Top2_Font = "Arial Narrow##10##0"
        Cfg.MOR_Sig_Image = ""

        Cfg.MOR_Sig = New List(Of String)
        Cfg.MOR_Sig_Font = "Arial Narrow##10##0"


        Cfg.MOR_Allergy_Section = False
        Cfg.MOR_Allerg_1 = ""
        Cfg.MOR_Allerg_2 = ""
        Cfg.MOR_Allerg_3 = ""

        Cfg.MOR_Bot_1_Image = ""

        Cfg.MOR_Bot = New List(Of String)
        Cfg.MOR_Bot_Font = "Arial Narrow##10##0"
        Cfg.MOR_Final_Image = ""
        Cfg.MOR_Final_Text1 = ""
        Cfg.MOR_Final_Text2 = ""
        Cfg.MOR_Final_Text3 = ""
        Cfg.MOR_Final_Cnt1 = 0
        Cfg.MOR_Final_Cnt2 = 0
        Cfg.MOR_Final_cnt3 = 0
        Cfg.MOR_Final_Next_Page = False
        Cfg.MOR_Final_PRN_Only = True
        Cfg.MOR_Final_ImageHeight = 200

        ' The MOR time-of-day labels, orientation and time format repeat the MAR defaults above,
        ' so the two reports start out alike.
        Cfg.MOR_Orientation = "L"
        Cfg.MOR_Small_Font = False
        Cfg.MOR_Morning = "9:00 AM Morning"
        Cfg.MOR_Noon = "12:00 PM Noon"
        Cfg.MOR_Evening = "4:00 PM Evening"
        Cfg.MOR_Bedtime = "8:00 PM BedTime"
        Cfg.MOR_Intake = "OTHER"
        Cfg.MOR_Time_Format = 0

        Cfg.MOR_Title = ""
        Cfg.MOR_PRN_Title = ""
        Cfg.MOR_NB_Title = ""
        Cfg.MOR_PRN_Text = ""


        Cfg.MOR_ALL_Meds = False
        Cfg.MOR_No_PRN = False

        Cfg.MOR_Facility = True
        Cfg.MOR_Address = True
        Cfg.MOR_NDC = False
        Cfg.MOR_Expiry = False
        Cfg.MOR_Gender = False
        Cfg.MOR_Text_Unused = "X"
        Cfg.MOR_PRN_Separate_Page = False
        Cfg.MOR_Med_Grouping = False
        Cfg.MOR_Non_Blister_ALL_Separate = False
        Cfg.MOR_Non_Blister_Each_Separate = False
        Cfg.MOR_Non_Blister_Apply_PRN = False
        Cfg.MOR_PRN_Each_Separate_Page = False
        Cfg.MOR_Ctrl_Subst = SQL_Cls.CTRL_SUBST_Enum.NO_PRINT
        Cfg.MOR_CSA_Color = "Yellow"

        Cfg.MOR_Med_Qty = False
        Cfg.MOR_Automatic = False
        Cfg.MOR_Main_Ind = False
        Cfg.MOR_Sort_Seq = SQL_Cls.SORT_Seq_Enum.NDC

        ' POS defaults print the address and the Rx type but leave the other patient and
        ' medication details off, with quantity set to "NO".
        Cfg.POS_Address = True

        Cfg.POS_ALL_Meds = False
        Cfg.POS_Birth = False
        Cfg.POS_Facility = False
        Cfg.POS_Main_Ind = False
        Cfg.POS_Batch_Exp = False
        Cfg.POS_Fill_Date = False
        Cfg.POS_Gender = False
        Cfg.POS_Photo = False
        Cfg.POS_Logo = False
        Cfg.POS_Refills = False
        Cfg.POS_Split_By_PResc = False

        Cfg.POS_Title = ""

        Cfg.POS_Qty = "NO"
        Cfg.POS_Instr_ASIS = False
        Cfg.POS_NDC = False
        Cfg.POS_RxType = True
        Cfg.POS_Side_Effects = False
        Cfg.POS_Allergies = False
        Cfg.POS_Start_End_Dates = False
        Cfg.POS_Med_Photos = False
        Cfg.POS_Sort = SQL_Cls.SORT_Seq_Enum.NDC

        Cfg.POS_Top_1_Image = ""
        Cfg.POS_Top = New List(Of String)
        Cfg.POS_Bot_Image = ""
        Cfg.POS_Bot = New List(Of String)
        Cfg.POS_Top_Font = "Arial Narrow##10##0"
        Cfg.POS_Bot_Font = "Arial Narrow##10##0"

        Cfg.POC_Automatic = False
        Cfg.POC_ALL_Meds = False
        Cfg.POC_Sort = SQL_Cls.SORT_Seq_Enum.NDC
        Cfg.POC_Split_By_PResc = False

        Cfg.POC_Title = ""

        Cfg.POC_Top_Image = ""
        Cfg.POC_Address = True
        Cfg.POC_Allergies = False
        Cfg.POC_Birth = False
        Cfg.POC_Facility = False
        Cfg.POC_Fill_Date = False
        Cfg.POC_Gender = False
        Cfg.POC_Photo = False
        Cfg.POC_Top = New List(Of String)
        Cfg.POC_Bot_Image = ""
        Cfg.POC_Bot = New List(Of String)
        Cfg.POC_Top_Font = "Arial Narrow##10##0"
        Cfg.POC_Bot_Font = "Arial Narrow##10##0"

        Cfg.MVR_All_Meds = False
        Cfg.MVR_Split_PAtient = False
        Cfg.MVR_Med_Sort = SQL_Cls.SORT_Seq_Enum.NDC

        Cfg.MVR_BOT = New List(Of String)
        Cfg.MVR_TOP = New List(Of String)
        Cfg.MVR_Top_Font = "Arial Narrow##10##0"
        Cfg.MVR_Bot_Font = "Arial Narrow##10##0"
        Cfg.MVR_Top_Image = ""
        Cfg.MVR_Bot_Image = ""

        Cfg.MDC_TOP = New List(Of String)
        Cfg.MDC_BOT = New List(Of String)
        Cfg.MDC_Top_Font = "Arial Narrow##10##0"
        Cfg.MDC_Bot_Font = "Arial Narrow##10##0"
        Cfg.MDC_Top_Image = ""
        Cfg.MDC_Bot_Image = ""

        Cfg.Profile_TOP = New List(Of String)
        Cfg.Profile_BOT = New List(Of String)
        Cfg.Profile_Top_Font = "Arial Narrow##10##0"
        Cfg.Profile_Bot_Font = "Arial Narrow##10##0"
        Cfg.Profile_Top_Image = ""
        Cfg.Profile_Bot_Image = ""

        Cfg.PRN_Sheet_Automatic = False
        Cfg.PRN_Med_Sheet_TOP = New List(Of String)
        Cfg.PRN_Med_Sheet_BOT = New List(Of String)
        Cfg.PRN_Med_Sheet_Columns = New List(Of String)
        Cfg.PRN_Med_Sheet_Top_Font = "Arial Narrow##10##0"
        Cfg.PRN_Med_Sheet_Bot_Font = "Arial Narrow##10##0"
        Cfg.PRN_Med_Sheet_Top_Image = ""
        Cfg.PRN_Med_Sheet_Bot_Image = ""

        Cfg.PRN_Med_Sheet_ALL_Meds = False

        Cfg.Rxlist_TOP = New List(Of String)
        Cfg.Rxlist_BOT = New List(Of String)
        Cfg.RXlist_Top_Font = "Arial Narrow##10##0"
        Cfg.Rxlist_Bot_Font = "Arial Narrow##10##0"
        Cfg.Rxlist_Top_Image = ""
        Cfg.Rxlist_Bot_Image = ""

        Cfg.RXList_Med_Sort = SQL_Cls.SORT_Seq_Enum.NDC

        Cfg.SCR_CA1_Automatic = False

        Cfg.HDR2_Top = New List(Of String)
        Cfg.HDR2_Bot = New List(Of String)
        Cfg.HDR2_Top_Font = "Arial Narrow##10##0"
        Cfg.HDR2_Bot_Font = "Arial Narrow##10##0"
        Cfg.HDR2_Top_1_Image = ""
        Cfg.HDR2_Bot_Image = ""

        ' Both HDR2 header and footer repeat settings start as "S".
        Cfg.HDR2_Top_Repeat = "S"
        Cfg.HDR2_Bot_Repeat = "S"

        Cfg.SN_List_Automatic = False
        Cfg.SNList_Presc = False
        Cfg.SNList_Date_Filled = False
        Cfg.SNList_Pack_Expiry = False

        ' Every report's header and footer line lists are new and empty, and every image path is
        ' empty, so no custom text or image appears until configured.
        Return Cfg
    End Function

#End Region

End Class
