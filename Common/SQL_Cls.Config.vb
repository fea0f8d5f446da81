Imports System.Data.Common
Imports System.Globalization
Imports System.Reflection
Imports Non_SQL

Partial Public Class SQL_Cls
    Implements IDisposable

#Region "Load Configuration"

    ' CMN_CONFIG items (ZentazaConfig Save_Config, SecurityCenter, Icon_Chooser, the Save_Common_Config_Element callers)
    ' and the machine's own LCL_CONFIG items (CONFIG_NO -1: ZentazaConfig Save_Local_Config, the Save_Local_Config_Element
    ' callers), and the field of Common_Config_Struc each loads into. Those from ACTIVE STORE on have no writer
    ' in the code yet and take the name of their field.
    Private Shared ReadOnly Cmn_Cfg_Items As New Dictionary(Of String, String) From {
        {"BACKUP CHECK", "Backup_Check"}, {"BACKUP FREQUENCY", "Backup_Frequency"}, {"BACKUP DAY", "Backup_Day"}, {"BACKUP MONTH", "Backup_Month"},
        {"BACKUP COPIES", "Backup_Copies"}, {"BACKUP FOLDER", "Backup_Folder"}, {"BACKUP TIME", "Backup_Time"}, {"BACKUP DRUG DB", "Backup_Drug_DB"},
        {"BACKUP PILL PHOTOS", "Backup_Pill_Photos"}, {"BACKUP ARCHIVE", "Backup_Archive"}, {"PHARMNAME", "Pharm_Name"}, {"PHARMADR1", "Pharm_Adr1"},
        {"PHARMADR2", "Pharm_Adr2"}, {"PHARMCITY", "Pharm_City"}, {"PHARMSTATE", "Pharm_State"}, {"PHARM STATE PRINT", "Pharm_State_Print"},
        {"PHARMZIP", "Pharm_Zip"}, {"PHARMPHONE", "Pharm_Phone"}, {"PHARMFAX", "Pharm_Fax"}, {"PHARM_EMAIL", "Pharm_eMail"},
        {"RETENTION PERIOD", "Retention_Period"}, {"ARCHIVE PERIOD", "Archive_Period"}, {"PHARMDEA", "Pharm_DEA"}, {"PHARM NPI", "Pharm_NPI"},
        {"PHARMACIST", "Pharmacist"}, {"INTERFACE", "Interface_Name"}, {"FTP USER", "FTP_User"}, {"FTP PASSWORD", "FTP_Password"},
        {"FTP PORT", "FTP_Port"}, {"FTP LOG LEVEL", "FTP_Log_Level"}, {"MAN INT SYNCHRO", "Man_Int_Main_Synchro"},
        {"MANUAL INTERFACE LOG", "Manual_Int_Log"}, {"PHARMASERV DUPLICATES", "Interface_Dups"}, {"ALWAYS IMPORT", "Always_Import"},
        {"PRESC STATE FORMAT", "Presc_State_Format"}, {"PRESC VIEW FORMAT", "Presc_View_Format"}, {"USE PILL PHOTOS", "Use_Pill_Photos"},
        {"PILL_PHOTOS_WEBCAM", "Photos_WebCam"}, {"MAX VERSION", "MAX_Version"}, {"LAST DRUG REFRESH", "Last_Drug_Refresh"},
        {"LAST PHOTO REFRESH", "Last_Photo_Refresh"}, {"MAIL_USERID", "MAil_Userid"}, {"MAIL_PASSWORD", "Mail_password"},
        {"IMPORT OPTION", "Import_Option"}, {"PHARM_ID", "Pharm_ID"}, {"SUPPORT USERIDS", "Support_Userids"}, {"ICON AM", "Icon_AM"},
        {"ICON PM", "Icon_PM"}, {"ICON SP", "Icon_SP"}, {"ICON HS", "Icon_HS"}, {"ICON PRN", "Icon_PRN"}, {"MULTI USER", "Multi_User"}, {"FORCE GUID", "Force_GUID"},
        {"FORCE GUID MACHINE NAME", "Force_GUID_Machine_Name"}, {"FACILITY EMAR ID", "Facility_EMAR_ID"}, {"PTL_MOT", "PTL_Mot_Mode"},
        {"SECURITY USE", "Security"}, {"SECURITY AUTO_LOGOFF", "Security_Auto_Logoff"}, {"SECURITY DOUBLE LOGON", "Security_Double_Logon"},
        {"PASSWORD CHARS", "Security_Chars"}, {"PASSWORD NUMBER", "Security_Number"}, {"PASSWORD SPECIAL", "Security_Sepcial_Char"},
        {"PASSWORD UPPER LOWER", "Security_Upper_Lower"}, {"PASSWORD REVOKE TRIES", "Security_Revoke_Tries"},
        {"PASSWORD FORCE CHANGE", "Security_Force_PW_Change"}, {"PASSWORD NO REUSE", "Security_No_Reuse_Cnt"},
        {"PASSWORD CONSECUTIVE", "Security_Consecutive"}, {"LOGOFILE", "LogoFileName"}, {"PHOTO DIR", "Patient_Photo_Dir"},
        {"SHOWPRTSEL", "ShowPrtSel"}, {"PRT PREVIEW", "Prt_Preview"}, {"DEBUG ACTIVE", "Debug_Active"}, {"PRODUCTION MODE", "Production_Mode"},
        {"EXTRACTFILE", "ExtractFileName"}, {"EXTRACT MANUAL PICK", "Extract_Manual_Pick"}, {"USE PICK TO LIGHT", "Use_Pick_to_Light"},
        {"COMM FOLDER", "Comm_Folder"}, {"VERSION", "Version"}, {"VERSION CHECK", "Last_Version_Check"}, {"COMM METHOD", "Comm_Method"},
        {"CANNOT DOWNLOAD", "Cannot_Download"}, {"STATIC WS_ID", "Static_Machine_GUID"}, {"ACTIVE PHARMACIST", "Active_Pharmacist"},
        {"INSTALL_INFO", "Installation_Info"}, {"LAST INSTALLATION INFO", "Last_Installation_Info"}, {"PATCHES TO INSTALL", "Patches_Info"},
        {"VFA_COLOR_USE", "Visual_Filler_Color_Use"}, {"VFA_NDC_CHK", "Visual_Filler_NDC_Chk"}, {"ACTIVE STORE", "Active_Store"},
        {"COMM METHOD DISABLED", "Comm_Method_Disabled"}, {"PTL PHOTO", "PTL_Photo"}, {"PTL DELAY", "PTL_Delay"}, {"PTL BRIGHTNESS", "PTL_Brightness"}, {"PTL NDC LEVEL", "PTL_NDC_Level"}, {"CAMERA GUID", "Camera_GUID"},
        {"NO PING", "No_Ping"}, {"HISTORY ERRORS", "History_Errors"}, {"ARCHIVE ERRORS", "Archive_Errors"}, {"ARCHIVE CLEANUP", "Archive_Cleanup"},
        {"BACKUP ALERT", "Backup_Alert"}, {"ALERT PILL PHOTOS", "Alert_Pill_Photos"}, {"ALERT DRUG DB", "Alert_Drug_DB"}}

    ' CONFIG items (ZentazaConfig Save_Config) and the per-configuration LCL_CONFIG items (ZentazaConfig Save_Local_Config:
    ' trays, offsets, colours), and the field of Detailed_Config_Struc each loads into.
    Private Shared ReadOnly Std_Cfg_Items As New Dictionary(Of String, String) From {
        {"PRINTREPORT", "Print_Rpt"}, {"LOGO HEADER", "Logo_Header"}, {"TOTAL PILL QTY", "Total_Pill_Qty"}, {"FILTERNAME", "FilterName"},
        {"PHOTO HDR", "Photo_Hdr"}, {"ERROR VIEW MODE", "Error_View_Mode"}, {"FORCE DB DESC", "Force_Db_Desc"}, {"PRINTCOMPRESS", "Compressed"},
        {"PAGE COUNT", "Page_Count"}, {"PATIENT BOTTOM LABEL", "Patient_Bot_Label"}, {"32 DAYS LABEL", "Label_32_Days"},
        {"32 DAYS WEEKLY", "Weekly_32"}, {"INT TIMES SEPARATE LABEL", "Int_Times_Separate_Label"},
        {"ALLOW NON CONTINUOUS LABEL", "Allow_Non_Continuous_Label"}, {"UNUSED BOTTOM", "Unused_Bottom"}, {"PACK_2D", "Pack_2D"},
        {"PACK_PHARMACIST", "Pack_Pharmacist"}, {"SMALLEST SIZE", "Smallest_Font_Size"}, {"BLISTER LIMIT MEDS", "Blister_Limit_Meds"},
        {"SORT SEQUENCE", "Sort_Seq"}, {"NB DAYS", "NbDays_Default"}, {"MONTHLY FILL", "Monthly_Fill"}, {"EXPIRYPERIOD", "Expiry_Period"},
        {"EXPIRY PERIOD PRN", "Expiry_Period_PRN"}, {"EXPIRY CALC DATE", "Expiry_CalcDate"}, {"DATE/DAY", "Date_Format"},
        {"BATCH CELLS", "Med_Batch_Cell"}, {"EXPIRY CELLS", "MEd_Expiry_Cell"}, {"IMPRINT CELLS", "MEd_Imprint_Cell"}, {"MFG CELLS", "Med_Mfg_Cell"},
        {"PRESC CELLS", "Med_Presc_Cell"}, {"RXNO CELLS", "RxNo_Cell"}, {"INSTR CELLS", "Instructions_Cell"}, {"PHOTO CELLS", "Photo_Cell"},
        {"NUMBERS CELLS", "Numbers_Cell"}, {"HEADER GRID CAUTION", "HDR_Grid_Caution"}, {"HEADER CAPS", "Top_Hdr_Caps"},
        {"HEADER SHADING", "Header_Shading"}, {"HEADER GRID CAPS", "Grid_Hdr_Caps"}, {"GRID FONT SIZE", "Grid_Font_Size"},
        {"INSTR LANGUAGE", "Instr_Language"}, {"SHOW HD ICON", "Show_HD_Icon"}, {"BLISTER CAPS", "Blister_Caps"},
        {"BLISTER MED FORMAT", "Blister_Meds_Format"}, {"GENERIC TEXT", "Gen_Text"}, {"SERIAL NO", "Serial_No"}, {"PRN NUMBERS", "PRN_Numbers"},
        {"PRN 28 DAYS", "PRN_28_Days"}, {"PRN ASIS DESC", "PRN_Asis_Desc"}, {"PRN STD HEADER", "PRN_Std_Hdr"}, {"STD/MED", "WithMed"},
        {"FOLDING LABEL", "Folding_Labels"}, {"TOP LABEL ID", "Top_Label_Id"}, {"COMPRESS MODE", "Compress_Mode"},
        {"EXPIRYINCELLS", "Expiry_Within_cell"}, {"EXPIRY ON HDR", "Expiry_On_HDR"}, {"HEADER FORMAT", "Hdr_Format"}, {"MED PREFIX", "Med_Prefix"},
        {"PRINT BRAND", "Print_Brand"}, {"SERIAL LENGTH", "Serial_Length"}, {"SERIAL NUMBERING", "Serial_Numbering"},
        {"PRN NUMBERING", "PRN_Numbering"}, {"PRN NUMBER ORDER", "PRN_Number_Order"}, {"COLORTRAY", "Color_Tray"}, {"PRNTRAY", "Prn_Tray"},
        {"PLAIN TRAY", "Plain_Tray"}, {"YELLOW BLUE TRAY", "Yellow_Blue_Tray"}, {"8-DAY WHITE TRAY", "Days_8_White_Tray"},
        {"8-DAY BLUE TRAY", "Days_8_Blue_Tray"}, {"8-DAY ORANGE TRAY", "Days_8_Orange_Tray"}, {"8-DAY YELLOW TRAY", "Days_8_Yellow_Tray"},
        {"8-DAY COLOR TRAY", "Days_8_Color_Tray"}, {"8-DAY YB TRAY", "Days_8_YB_Tray"}, {"7-DAY WHITE FOLD TRAY", "Days7_White_Fold_tray"},
        {"7-DAY COLOR FOLD TRAY", "Days7_Color_Fold_Tray"}, {"OFFSETRIGHT", "Offset_Right"}, {"OFFSETDOWN", "Offset_Down"},
        {"MAR_OFFSET", "Rpt_Offset_Down"}, {"MAR OFFSET RIGHT", "Rpt_Offset_Right"}, {"USE COLOR COMPRESS", "Use_Color_Compress"},
        {"USE COLOR PRN", "Use_Color_PRN"}, {"USE COLOR STD", "Use_Color_Std"}, {"USE COLOR REPORTS", "Use_Color_Reports"},
        {"COLOR REDUCE", "Color_Reduce"}}

    ' REPORTING items as RptConfig's Save_Config writes them, and the field each loads into (a List(Of String)
    ' field takes every row in VALUEINT order). QOH_* follow the MOR names.
    Private Shared ReadOnly Rpt_Cfg_Items As New Dictionary(Of String, String) From {
        {"PHOTO MAR", "MAR_Photo"}, {"HEADER 2 COPIES", "Hdr_2_copies"}, {"HDR2 TOP1 IMAGE", "HDR2_Top_1_Image"},
        {"HDR2 BOT IMAGE", "HDR2_Bot_Image"}, {"HDR2 FONT BOT", "HDR2_Bot_Font"}, {"HDR2 FONT TOP", "HDR2_Top_Font"},
        {"MAR SMALL FONT", "MAR_Small_Font"}, {"MAR ALLERGY SECTION", "MAR_Allergy_Section"}, {"MAR MORNING", "MAR_Morning"},
        {"MAR NOON", "MAR_Noon"}, {"MAR EVENING", "MAR_Evening"}, {"MAR BEDTIME", "MAR_Bedtime"}, {"MAR SORT SEQUENCE", "MAR_Sort_Seq"},
        {"MAR TIME FORMAT", "MAR_Time_Format"}, {"MAR TITLE", "MAR_Title"}, {"MAR PRN TITLE", "MAR_PRN_Title"},
        {"MAR PRN INTAKE TEXT", "MAR_PRN_Text"}, {"MAR NB TITLE", "MAR_NB_Title"}, {"MAR EMPTY SECTION", "MAR_Empty_Section"},
        {"MAR ALL MEDS", "MAR_ALL_Meds"}, {"MAR NO PRN", "MAR_No_PRN"}, {"MAR PRESCRIBER", "MAR_Prescriber"},
        {"MAR START END DATES", "MAR_Start_End_Dates"}, {"MAR DRUG DESC", "MAR_Drug_Desc"}, {"MAR PRN SEPARATE PAGE", "MAR_PRN_Separate_Page"},
        {"MAR EACH PRN SEPARATE PAGE", "MAR_EACH_PRN_Separate_Page"}, {"MAR PRN WITH OTHERS", "MAR_PRN_With_Others"},
        {"MAR MED GROUPING", "MAR_Med_Grouping"}, {"MAR NON BLISTER ALL SEPARATE", "MAR_Non_Blister_ALL_Separate"},
        {"MAR NON BLISTER EACH SEPARATE", "MAR_Non_Blister_Each_Separate"}, {"MAR NON BLISTER TOGETHER", "MAR_Non_Blister_Together"},
        {"MAR NON BLISTER APPLY PRN", "MAR_Non_Blister_Apply_PRN"}, {"MAR MED QTY", "MAR_Med_Qty"}, {"MAR INSTR ASIS", "MAR_Instr_ASIS"},
        {"MAR PHARM ADDRESS", "MAR_Pharm_Address"}, {"MAR SIDE EFFECTS", "MAR_Side_Effects"}, {"MAR REFILLS", "MAR_Refills"},
        {"MAR SPLIT MONTH", "MAR_Split_Month"}, {"MAR CAUTION", "MAR_Caution"}, {"MAR DESC NO MEDS", "MAR_Desc_No_Meds"}, {"MAR BRAND", "MAR_Brand"},
        {"MAR CTRL SUBST", "MAR_Ctrl_Subst"}, {"MAR CSA TEXT", "MAR_CSA_Text"}, {"MAR CSA COLOR", "MAR_CSA_Color"},
        {"MAR AUTOMATIC", "MAR_Automatic"}, {"MAR DATE BLOCK REPEAT", "MAR_Date_Block_Repeat"}, {"MAR RX NUMBER", "MAR_RxNumber"},
        {"MAR MAIN IND", "MAR_Main_Ind"}, {"MAR LOGO", "MAR_Logo"}, {"MAR MED PHOTOS", "MAR_Med_Photos"},
        {"MAR DRUGNAME AS RECEIVED", "MAR_DrugName_As_Recv"}, {"MAR ADDRESS", "MAR_Address"}, {"MAR GENDER", "MAR_Gender"},
        {"MAR COMMENTS", "MAR_Comments"}, {"MAR BIRTH", "MAR_Birth"}, {"MAR NDC", "MAR_NDC"}, {"MAR EXPIRY", "MAR_Expiry"},
        {"MAR TEXT UNUSED", "MAR_Text_Unused"}, {"MAR NO USED", "MAR_No_Used"}, {"MAR DOCTOR", "MAR_Doctor"}, {"MAR TOP1 IMAGE", "MAR_Top_1_Image"},
        {"MAR TOP2 IMAGE", "MAR_Top_2_Image"}, {"MAR FONT BOT", "MAR_Bot_Font"}, {"MAR FONT TOP", "MAR_Top_Font"},
        {"MAR FONT TOP2", "MAR_Top2_Font"}, {"MAR FONT SIG", "MAR_Sig_Font"}, {"MAR BOT1 IMAGE", "MAR_Bot_1_Image"},
        {"MAR FINAL TEXT1", "MAR_Final_Text1"}, {"MAR FINAL TEXT2", "MAR_Final_Text2"}, {"MAR FINAL TEXT3", "MAR_Final_Text3"},
        {"MAR FINAL CNT1", "MAR_Final_Cnt1"}, {"MAR FINAL CNT2", "MAR_Final_Cnt2"}, {"MAR FINAL CNT3", "MAR_Final_cnt3"},
        {"MAR FINAL IMAGE", "MAR_Final_Image"}, {"MAR FINAL NEXT PAGE", "MAR_Final_Next_Page"}, {"MAR FINAL IMAGE HEIGHT", "MAR_Final_ImageHeight"},
        {"MAR FINAL PRN ONLY", "MAR_Final_PRN_Only"}, {"MAR SIG IMAGE", "MAR_Sig_Image"}, {"MAR ALLERG 1", "MAR_Allerg_1"},
        {"MAR ALLERG 2", "MAR_Allerg_2"}, {"MAR ALLERG 3", "MAR_Allerg_3"}, {"MAR SEQ MEDS", "MAR_Seq_Meds"}, {"MAR SEQ PRN", "MAR_Seq_PRN"},
        {"MAR SEQ TREATMENT", "MAR_Seq_Trt"}, {"MAR SEQ OTHER", "MAR_Seq_Oth"}, {"MAR FACILITY", "MAR_Facility"}, {"POS AUTOMATIC", "POS_Automatic"},
        {"MVR AUTOMATIC", "MVR_Automatic"}, {"MVR SPLIT PATIENT", "MVR_Split_PAtient"}, {"MVR TOP IMAGE", "MVR_Top_Image"},
        {"MVR BOT IMAGE", "MVR_Bot_Image"}, {"MVR SORT SEQUENCE", "MVR_Med_Sort"}, {"MDC TOP IMAGE", "MDC_Top_Image"},
        {"MDC BOT IMAGE", "MDC_Bot_Image"}, {"MFR SECTIONS", "MFR_Sections"}, {"MFR ALL MEDS", "MFR_All_Meds"},
        {"CTRLDRUG ALL MEDS", "CtrlDrug_All_Meds"}, {"CTRLDRUG AUTOMATIC", "CtrlDrug_Automatic"}, {"CTRLDRUG CSA LEVEL", "CtrlDrug_CSA_Level"},
        {"CTRLDRUG NB BOXES", "CtrlDrug_Nb_Boxes"}, {"CTRLDRUG BOX HEIGHT", "CtrlDrug_Box_Height"}, {"CSM ALL MEDS", "CSM_All_Meds"},
        {"CSM AUTOMATIC", "CSM_Automatic"}, {"PROFILE TOP IMAGE", "Profile_Top_Image"}, {"PROFILE BOT IMAGE", "Profile_Bot_Image"},
        {"RXLIST TOP IMAGE", "Rxlist_Top_Image"}, {"RXLIST BOT IMAGE", "Rxlist_Bot_Image"}, {"RXLIST PHARM ADR", "RXList_Pharm_Adr"},
        {"RXLIST PATIENT ADR", "RXList_Patient_Adr"}, {"RXLIST PATIENT PHOTO", "RXList_Patient_Photo"}, {"RXLIST LOGO", "RXList_Logo"},
        {"RXLIST ALLERGIES", "RXList_Allergies"}, {"RXLIST BIRTH", "RXList_Birth"}, {"RXLIST GENDER", "RXList_Gender"},
        {"RXLIST PATIENT ID", "RXList_Patient_ID"}, {"RXLIST RXNO FONT", "RxList_Rxno_Font"}, {"RXLIST FACILITY", "RXList_Facility"},
        {"RXLIST LOCATION", "RXList_Location"}, {"RXLIST COMMENTS", "RXList_Comments"}, {"RXLIST ALL MEDS", "RXList_All_Meds"},
        {"RXLIST TREATMENTS", "RXList_Treatments"}, {"RXLIST TOTALS", "RXList_Totals"}, {"RXLIST GROUPING", "RXList_Grouping"},
        {"RXLIST SORT SEQUENCE", "RXList_Med_Sort"}, {"RXLIST AUTOMATIC", "RxList_Automatic"},
        {"PRN_MED_SHEET TOP IMAGE", "PRN_Med_Sheet_Top_Image"}, {"PRN_MED_SHEET BOT IMAGE", "PRN_Med_Sheet_Bot_Image"},
        {"PRN_MED_SHEET ALL MEDS", "PRN_Med_Sheet_ALL_Meds"}, {"SCR CA 1", "SCR_CA1_Automatic"}, {"MDC AUTOMATIC", "MDC_Automatic"},
        {"MDC SPLIT PATIENT", "MDC_Split_Patient"}, {"MDC PATIENT ADRESS", "MDC_Patient_Adress"}, {"HDR2 AUTOMATIC", "HDR2_Automatic"},
        {"PROFILE AUTOMATIC", "Profile_Automatic"}, {"PROFILE ALL MEDS", "Profile_All_Meds"}, {"PROFILE SIGNOFF", "Profile_Signoff"},
        {"PROFILE MED PHOTOS", "Profile_Med_Photos"}, {"PROFILE PATIENT PHOTO", "Profile_Patient_Photo"}, {"PROFILE FACILITY", "Profile_Facility"},
        {"PROFILE TOTALS", "Profile_Totals"}, {"PROFILE GROUPING", "Profile_Grouping"}, {"PROFILE LOGO", "Profile_Logo"}, {"MOR PHOTO", "MOR_Photo"},
        {"MOR LOGO", "MOR_Logo"}, {"MOR COMMENTS", "MOR_Comments"}, {"MOR PHARM ADRESS", "MOR_Pharm_Address"}, {"MOR DOCTOR", "MOR_Doctor"},
        {"MOR PATIENT BIRTH", "MOR_Birth"}, {"MOR ALL MEDS", "MOR_ALL_Meds"}, {"MOR PRESCRIBER", "MOR_Prescriber"},
        {"MOR START END DATES", "MOR_Start_End_Dates"}, {"MOR DATE BLOCK", "MOR_PRN_Date_Block"}, {"MOR X DATE BLOCK", "MOR_X_Date_Block"},
        {"MOR TEXT UNUSED", "MOR_Text_Unused"}, {"MOR MED DATE BLOCK QTY", "MOR_Med_Date_Block_Qty"}, {"MOR MED QTY", "MOR_Med_Qty"},
        {"MOR INT TIME DATE BLOCK QTY", "MOR_Int_Time_Date_Block_Qty"}, {"MOR DATE BLOCK OUTSIDE", "MOR_Date_Block_Outside"},
        {"MOR SPLIT BY TIME", "MOR_Split_By_Time"}, {"MOR DRUG DESC", "MOR_Drug_Desc"}, {"MOR INSTR ASIS", "MOR_Instr_ASIS"},
        {"MOR SIDE EFFECTS", "MOR_Side_Effects"}, {"MOR CAUTION", "MOR_Caution"}, {"MOR CLOCK", "MOR_Clock"}, {"MOR RX NUMBER", "MOR_RxNumber"},
        {"MOR INITIALS", "MOR_Initials"}, {"MOR DRUGNAME AS RECEIVED", "MOR_DrugName_As_Recv"}, {"MOR NO PRN", "MOR_No_PRN"},
        {"MOR MED PHOTOS", "MOR_Med_Photos"}, {"MOR FACILITY", "MOR_Facility"}, {"MOR SMALL FONT", "MOR_Small_Font"},
        {"MOR ALLERGY SECTION", "MOR_Allergy_Section"}, {"MOR MORNING", "MOR_Morning"}, {"MOR NOON", "MOR_Noon"}, {"MOR EVENING", "MOR_Evening"},
        {"MOR BEDTIME", "MOR_Bedtime"}, {"MOR SORT SEQUENCE", "MOR_Sort_Seq"}, {"MOR TIME FORMAT", "MOR_Time_Format"}, {"MOR TITLE", "MOR_Title"},
        {"MOR PRN TITLE", "MOR_PRN_Title"}, {"MOR PRN TEXT", "MOR_PRN_Text"}, {"MOR NB TITLE", "MOR_NB_Title"},
        {"MOR PRN SEPARATE PAGE", "MOR_PRN_Separate_Page"}, {"MOR EACH PRN SEPARATE PAGE", "MOR_PRN_Each_Separate_Page"},
        {"MOR MED GROUPING", "MOR_Med_Grouping"}, {"MOR NON BLISTER ALL SEPARATE", "MOR_Non_Blister_ALL_Separate"},
        {"MOR NON BLISTER EACH SEPARATE", "MOR_Non_Blister_Each_Separate"}, {"MOR NON BLISTER APPLY PRN", "MOR_Non_Blister_Apply_PRN"},
        {"MOR CTRL SUBST", "MOR_Ctrl_Subst"}, {"MOR CSA COLOR", "MOR_CSA_Color"}, {"MOR AUTOMATIC", "MOR_Automatic"},
        {"MOR MAIN IND", "MOR_Main_Ind"}, {"MOR ADDRESS", "MOR_Address"}, {"MOR GENDER", "MOR_Gender"}, {"MOR BIRTH", "MOR_Birth"},
        {"MOR NDC", "MOR_NDC"}, {"MOR EXPIRY", "MOR_Expiry"}, {"MOR TOP1 IMAGE", "MOR_Top_1_Image"}, {"MOR TOP2 IMAGE", "MOR_Top_2_Image"},
        {"MOR FONT BOT", "MOR_Bot_Font"}, {"MOR FONT TOP", "MOR_Top_Font"}, {"MOR FONT TOP2", "MOR_Top2_Font"}, {"MOR FONT SIG", "MOR_Sig_Font"},
        {"MOR BOT1 IMAGE", "MOR_Bot_1_Image"}, {"MOR FINAL TEXT1", "MOR_Final_Text1"}, {"MOR FINAL TEXT2", "MOR_Final_Text2"},
        {"MOR FINAL TEXT3", "MOR_Final_Text3"}, {"MOR FINAL CNT1", "MOR_Final_Cnt1"}, {"MOR FINAL CNT2", "MOR_Final_Cnt2"},
        {"MOR FINAL CNT3", "MOR_Final_cnt3"}, {"MOR FINAL IMAGE", "MOR_Final_Image"}, {"MOR FINAL NEXT PAGE", "MOR_Final_Next_Page"},
        {"MOR FINAL IMAGE HEIGHT", "MOR_Final_ImageHeight"}, {"MOR FINAL PRN ONLY", "MOR_Final_PRN_Only"}, {"MOR SIG IMAGE", "MOR_Sig_Image"},
        {"MOR ALLERG 1", "MOR_Allerg_1"}, {"MOR ALLERG 2", "MOR_Allerg_2"}, {"MOR ALLERG 3", "MOR_Allerg_3"}, {"PRN SHEET", "PRN_Sheet_Automatic"},
        {"POS ADDRESS", "POS_Address"}, {"POS ALL MEDS", "POS_ALL_Meds"}, {"POS BIRTH", "POS_Birth"}, {"POS MAIN IND", "POS_Main_Ind"},
        {"POS FILL_DATE", "POS_Fill_Date"}, {"POS BATCH EXP", "POS_Batch_Exp"}, {"POS GENDER", "POS_Gender"}, {"POS PHOTO", "POS_Photo"},
        {"POS SORT", "POS_Sort"}, {"POS REFILLS", "POS_Refills"}, {"POS FONT BOT", "POS_Bot_Font"}, {"POS FONT TOP", "POS_Top_Font"},
        {"MVR FONT BOT", "MVR_Bot_Font"}, {"MVR FONT TOP", "MVR_Top_Font"}, {"MDC FONT BOT", "MDC_Bot_Font"}, {"MDC FONT TOP", "MDC_Top_Font"},
        {"PROFILE FONT BOT", "Profile_Bot_Font"}, {"PROFILE FONT TOP", "Profile_Top_Font"}, {"RXLIST FONT BOT", "Rxlist_Bot_Font"},
        {"RXLIST FONT TOP", "RXlist_Top_Font"}, {"PRN_MED_SHEET FONT BOT", "PRN_Med_Sheet_Bot_Font"},
        {"PRN_MED_SHEET FONT TOP", "PRN_Med_Sheet_Top_Font"}, {"POS NDC", "POS_NDC"}, {"POS INSTR ASIS", "POS_Instr_ASIS"},
        {"POS SPLIT BY PRESC", "POS_Split_By_PResc"}, {"POS TITLE", "POS_Title"}, {"POS SIDE EFFECTS", "POS_Side_Effects"},
        {"POS ALLERGIES", "POS_Allergies"}, {"POS RXTYPE", "POS_RxType"}, {"POS START END DATES", "POS_Start_End_Dates"},
        {"POS MED PHOTOS", "POS_Med_Photos"}, {"POS LOGO", "POS_Logo"}, {"POS FACILITY", "POS_Facility"}, {"POS TOP1 IMAGE", "POS_Top_1_Image"},
        {"POS BOT IMAGE", "POS_Bot_Image"}, {"POC TOP IMAGE", "POC_Top_Image"}, {"POC BOT IMAGE", "POC_Bot_Image"}, {"POC ALL MEDS", "POC_ALL_Meds"},
        {"POC AUTOMATIC", "POC_Automatic"}, {"POC ADDRESS", "POC_Address"}, {"POC ALLERGIES", "POC_Allergies"}, {"POC BIRTH", "POC_Birth"},
        {"POC FACILITY", "POC_Facility"}, {"POC FILL_DATE", "POC_Fill_Date"}, {"POC GENDER", "POC_Gender"}, {"POC PHOTO", "POC_Photo"},
        {"POC SPLIT BY PRESC", "POC_Split_By_PResc"}, {"POC TITLE", "POC_Title"}, {"POC SORT", "POC_Sort"}, {"POC FONT BOT", "POC_Bot_Font"},
        {"POC FONT TOP", "POC_Top_Font"}, {"MVR ALL MEDS", "MVR_All_Meds"}, {"SN_LIST AUTOMATIC", "SN_List_Automatic"},
        {"SN_LIST PRESC", "SNList_Presc"}, {"SN_LIST PACK EXPIRY", "SNList_Pack_Expiry"}, {"SN_LIST DATE FILLED", "SNList_Date_Filled"},
        {"HDR2 TOP TEXT", "HDR2_Top"}, {"HDR2 BOT TEXT", "HDR2_Bot"}, {"HDR2 TOP REPEAT", "HDR2_Top_Repeat"}, {"HDR2 BOT REPEAT", "HDR2_Bot_Repeat"},
        {"MAR ORIENTATION", "MAR_Orientation"}, {"MAR INTAKE", "MAR_Intake"}, {"MAR TOP1 1", "MAR_Top"}, {"MAR TOP2 1", "MAR_Top_2"},
        {"MAR BOT1 1", "MAR_Bot"}, {"MAR SIG 1", "MAR_Sig"}, {"MVR TOP", "MVR_TOP"}, {"MVR BOT", "MVR_BOT"}, {"MDC TOP", "MDC_TOP"},
        {"MDC BOT", "MDC_BOT"}, {"PROFILE TOP", "Profile_TOP"}, {"PROFILE BOT", "Profile_BOT"}, {"RXLIST TOP", "Rxlist_TOP"},
        {"RXLIST BOT", "Rxlist_BOT"}, {"PRN_MED_SHEET TOP", "PRN_Med_Sheet_TOP"}, {"PRN_MED_SHEET BOT", "PRN_Med_Sheet_BOT"},
        {"PRN_MED_SHEET COLUMNS", "PRN_Med_Sheet_Columns"}, {"MOR ORIENTATION", "MOR_Orientation"}, {"MOR INTAKE", "MOR_Intake"},
        {"MOR TOP1 1", "MOR_Top"}, {"MOR TOP2 1", "MOR_Top_2"}, {"MOR BOT1 1", "MOR_Bot"}, {"MOR SIG 1", "MOR_Sig"}, {"POS QTY", "POS_Qty"},
        {"POS TOP1 1", "POS_Top"}, {"POS BOT 1", "POS_Bot"}, {"POC TOP TEXT", "POC_Top"}, {"POC BOT TEXT", "POC_Bot"}, {"QOH TITLE", "QOH_Title"},
        {"QOH ADDRESS", "QOH_Address"}, {"QOH BIRTH", "QOH_Birth"}, {"QOH GENDER", "QOH_Gender"}, {"QOH COMMENTS", "QOH_Comments"},
        {"QOH FACILITY", "QOH_Facility"}, {"QOH PHARM ADDRESS", "QOH_Pharm_Address"}, {"QOH LOGO", "QOH_Logo"}, {"QOH PHOTO", "QOH_Photo"},
        {"QOH MED PHOTOS", "QOH_Med_Photos"}, {"QOH DRUG DESC", "QOH_Drug_Desc"}, {"QOH NDC", "QOH_NDC"}, {"QOH PRESC", "QOH_Presc"},
        {"QOH RX NUMBER", "QOH_RxNumber"}, {"QOH CTRL SUBST", "QOH_Ctrl_Subst"}, {"QOH CSA COLOR", "QOH_CSA_Color"},
        {"QOH TOP1 IMAGE", "QOH_Top_1_Image"}, {"QOH TOP1 1", "QOH_Top"}, {"QOH FONT TOP", "QOH_Top_Font"}, {"QOH BOT1 IMAGE", "QOH_Bot_1_Image"},
        {"QOH BOT1 1", "QOH_Bot"}, {"QOH FONT BOT", "QOH_Bot_Font"}}

    ' FACILITIES, PRESCRIBERS and INT_TIMES rows (ZentazaConfig Save_Config, Save_Intake_Times): one entry per
    ' VALUEINT, every value in VALUECHAR. STORES rows (ZentazaConfig Basic_Config): one entry per STORE_NO.
    Private Shared ReadOnly Facility_Cfg_Items As New Dictionary(Of String, String) From {
        {"FAC ID", "Facility_ID"}, {"FAC NAME", "Facility_name"}, {"FAC ADR1", "Facility_Adr1"}, {"FAC ADR2", "Facility_Adr2"},
        {"FAC CITY", "Facility_City"}, {"FAC STATE", "Facility_State"}, {"FAC PHONE", "Facility_Phone"}, {"FAC ZIP", "Facility_Zip"},
        {"FAC INTAKE", "Facility_Intake"}, {"FAC CUSTOM_SET", "Facility_Custom_Set"}, {"FAC CONFIG", "Facility_Config"},
        {"FAC DATE FORMAT", "Facility_Date_Format"}, {"FAC EMAR CIE", "Facility_eMAR_Cie"}, {"FAC EMAR PROFILE", "Facility_eMAR_Profile"},
        {"FAC EMAR TREATMENT", "Facility_eMAR_Treatment"}, {"FAC EMAR PATIENT INFO", "Facility_eMAR_Patient_Info"},
        {"FAC EMAR 2D", "Facility_eMAR_2D"}, {"FAC ACC PATH", "Facility_eMAR_ACC_Path"}, {"FAC SCHEDULE", "Facility_Schedule"},
        {"FAC SMART CARD", "Facility_Smart_Card"}, {"FAC GUID", "Facility_GUID"}, {"FAC EMAR AM HOA", "eMAR_AM_HOA"},
        {"FAC EMAR PM HOA", "eMAR_PM_HOA"}, {"FAC EMAR SP HOA", "eMAR_SP_HOA"}, {"FAC EMAR HS HOA", "eMAR_HS_HOA"}}
    ''' <summary>
    ''' Maps PRESCRIBERS items to fields of Prescribers_Struc. Load_Indexed_List groups the rows by
    ''' VALUEINT, puts that number in Presc_ID and reads every value, numbers included, from
    ''' VALUECHAR. The field names are looked up through GetField, which matches letter case
    ''' exactly, so each right-hand name must be spelt as the field is declared.
    ''' </summary>
    Private Shared ReadOnly Prescriber_Cfg_Items As New Dictionary(Of String, String) From {
        {"PRESC TITLE", "Prescriber_Title"}, {"PRESC FIRSTNAME", "Prescriber_FirstName"}, {"PRESC LASTNAME", "Prescriber_LastName"},
        {"PRESC ADR1", "Prescriber_Adr1"}, {"PRESC ADR2", "Prescriber_Adr2"}, {"PRESC CITY", "Prescriber_City"},
        {"PRESC STATE", "Prescriber_State"}, {"PRESC ZIP", "Prescriber_Zip"}, {"PRESC PHONE", "Prescriber_Phone"},
        {"PRESC FAX", "Prescriber_Fax"}, {"PRESC EMAIL", "Prescriber_eMail"}}
    ''' <summary>
    ''' Maps INT_TIMES items to fields of Int_Times_Struc. These entries are loaded with no key
    ''' field, so the VALUEINT that groups a set's rows is not kept: an intake-time set is known
    ''' only by its place in Intake_Times, which follows ascending VALUEINT. Names such as Defaut
    ''' are the declared field names and must stay as written.
    ''' </summary>
    Private Shared ReadOnly Int_Times_Cfg_Items As New Dictionary(Of String, String) From {
        {"INT COLOR SET", "Int_Color_Set"}, {"INTAKE NAME", "Int_Name"}, {"INT DEFAULT", "Defaut"},
        {"AM SHORT", "AM_Short_Desc"}, {"AM LONG", "AM_Long_Desc"}, {"AM CUSTOM", "AM_Custom_Desc"}, {"AM CUSTOM SHORT", "AM_Custom_Shrt_Desc"}, {"AM START", "AM_Start_Time"},
        {"PM SHORT", "PM_Short_Desc"}, {"PM LONG", "PM_Long_Desc"}, {"PM CUSTOM", "PM_Custom_Desc"}, {"PM CUSTOM SHORT", "PM_Custom_Shrt_Desc"}, {"NOON START", "PM_Start_Time"},
        {"SP SHORT", "SP_Short_Desc"}, {"SP LONG", "SP_Long_Desc"}, {"SP CUSTOM", "SP_Custom_Desc"}, {"SP CUSTOM SHORT", "SP_Custom_Shrt_Desc"}, {"EV START", "SP_Start_Time"},
        {"HS SHORT", "HS_Short_Desc"}, {"HS LONG", "HS_Long_Desc"}, {"HS CUSTOM", "HS_Custom_Desc"}, {"HS CUSTOM SHORT", "HS_Custom_Shrt_Desc"}, {"BED START", "HS_Start_Time"}}
    ''' <summary>
    ''' Maps STORES items to Pharm_Info_Struc fields. The item names match the pharmacy items in
    ''' Cmn_Cfg_Items, but here each STORE_NO forms its own entry and its number goes to Pharm_No.
    ''' PHARMACIST maps to a list field, so each such row adds one name to that store's list.
    ''' </summary>
    Private Shared ReadOnly Store_Cfg_Items As New Dictionary(Of String, String) From {
        {"PHARMNAME", "Pharm_name"}, {"PHARMADR1", "Pharm_Adr1"}, {"PHARMADR2", "Pharm_Adr2"}, {"PHARMCITY", "Pharm_City"},
        {"PHARMSTATE", "Pharm_State"}, {"PHARM STATE PRINT", "Pharm_State_Print"}, {"PHARMZIP", "Pharm_Zip"}, {"PHARMPHONE", "Pharm_Phone"},
        {"PHARMFAX", "Pharm_Fax"}, {"PHARMDEA", "Pharm_DEA"}, {"PHARM NPI", "Pharm_NPI"}, {"PHARMACIST", "Pharmacist"},
        {"PHARM_EMAIL", "Pharm_eMail"}}

    ''' <summary>
    ''' Loads the configuration: Common from CMN_CONFIG, the machine's LCL_CONFIG rows (CONFIG_NO -1),
    ''' FACILITIES, PRESCRIBERS, INT_TIMES, SIGS and STORES; one Std (CONFIG and the configuration's
    ''' LCL_CONFIG rows) and one Rpt (REPORTING) per CFG_MGR configuration, in CONFIG_NO order, named
    ''' after it. Each starts from its Reset_* defaults, so what no row holds keeps its default.
    ''' Show_Progress raises Config_Progress_Changed (0 to 100) along the way.
    ''' </summary>
    Public Function Exec_Load_Config(Load_Std As Boolean, Load_Common As Boolean, Load_Rpt As Boolean, Show_Progress As Boolean) As Non_SQL.Full_Config_Struc
        ' Start time, handed to Log_Debug when the load ends.
        Dim ST As DateTime = Now
        Dim Cfg As New Non_SQL.Full_Config_Struc
        ' Both lists exist even when Load_Std or Load_Rpt is False, so callers get empty lists,
        ' never Nothing; Common is only assigned when Load_Common is True.
        Cfg.Std = New List(Of Detailed_Config_Struc)
        Cfg.Rpt = New List(Of Reporting_Config_Struc)
        Cfg.HL7.Expired_Retention = 30 ' The retention Manual_Interface's Merge_Patients takes as its example.

        ' CMN_CONFIG is read whatever the flags say, because the HL7 retention below comes from
        ' it. The key column is the literal -1, so every row gets Config_No -1 and the sort falls
        ' to item and VALUEINT. This is the only read in the load that passes True for
        ' Reload_Auth.
        Dim Cmn_Rows As List(Of Config_Item_Struc) = Read_Config_Rows("CMN_CONFIG", "-1", False, True)
        ' LCL_CONFIG comes from the local database and serves two consumers: rows with CONFIG_NO
        ' -1 are machine-wide and go to the common settings, the rest are per configuration and go
        ' to Std and Printer_List. Reading it once lets both work from the same list.
        Dim Lcl_Rows As List(Of Config_Item_Struc) = Read_Config_Rows("LCL_CONFIG", "CONFIG_NO", True, False)
        ' Never empty: with no CFG_MGR rows it holds the MAIN CONFIG fallback, so Std and Rpt,
        ' when loaded, get at least one entry each, one per entry here.
        Dim Cfg_List As List(Of Cfg_Mgr_Struc) = Read_Cfg_Mgr_List()
        For Each Row As Config_Item_Struc In Cmn_Rows
            ' If several HL7 EXPIRED RETENTION rows exist, the last in item and VALUEINT order
            ' wins; with none, the 30 set above stays.
            If Row.Item = "HL7 EXPIRED RETENTION" Then Cfg.HL7.Expired_Retention = Row.ValueInt
        Next
        ' The points 10, 40, 70 and 100 are raised whether or not the matching part was loaded, so
        ' a progress display always ends at 100.
        If Show_Progress Then RaiseEvent Config_Progress_Changed(10)

        If Load_Common Then
            Cfg.Common = Load_Common_Config(Cmn_Rows, Lcl_Rows, Cfg_List)
        End If
        If Show_Progress Then RaiseEvent Config_Progress_Changed(40)

        If Load_Std Then
            ' CONFIG rows for all configurations come in one query and are filtered by Config_No
            ' in the loop, one pass over all rows per configuration.
            Dim Std_Rows As List(Of Config_Item_Struc) = Read_Config_Rows("CONFIG", "CONFIG_NO", False, False)
            For Each Cfg_Mgr As Cfg_Mgr_Struc In Cfg_List
                Dim Std As Detailed_Config_Struc = Reset_Std_Config(New Detailed_Config_Struc)
                ' Config_Name is set after the reset, so the defaults cannot overwrite it.
                Std.Config_Name = Cfg_Mgr.Cfg_Name
                ' CONFIG rows are applied before the LCL_CONFIG rows with the same number, so a
                ' local row replaces a shared one for a single-valued field, while list fields and
                ' FIELD TITLE rows keep the rows of both.
                For Each Row As Config_Item_Struc In Std_Rows
                    If Row.Config_No = Cfg_Mgr.Cfg_No Then Apply_Std_Item(Std, Row)
                Next
                For Each Row As Config_Item_Struc In Lcl_Rows
                    If Row.Config_No = Cfg_Mgr.Cfg_No Then Apply_Std_Item(Std, Row)
                Next
                ' Runs only after every row of this configuration has been applied, so it works on
                ' the loaded values rather than on bare defaults.
                STD_Config_Add_Defaults(Std)
                ' Cfg.Std ends up parallel to Cfg_List: entry i belongs to the i-th configuration
                ' in CONFIG_NO order.
                Cfg.Std.Add(Std)
            Next
        End If
        If Show_Progress Then RaiseEvent Config_Progress_Changed(70)

        If Load_Rpt Then
            ' Only REPORTING rows feed a Rpt entry; unlike Std, no LCL_CONFIG rows are layered on
            ' top.
            Dim Rpt_Rows As List(Of Config_Item_Struc) = Read_Config_Rows("REPORTING", "CONFIG_NO", False, False)
            For Each Cfg_Mgr As Cfg_Mgr_Struc In Cfg_List
                Dim Rpt As Reporting_Config_Struc = Reset_Report_Config(New Reporting_Config_Struc)
                Rpt.Config_Name = Cfg_Mgr.Cfg_Name
                ' The QOH fields are set after the reset: strings start as "" and QOH_Top and
                ' QOH_Bot get fresh lists, so a configuration with no QOH rows holds empty values,
                ' and QOH TOP1 1 or QOH BOT1 1 rows append to lists that belong to this
                ' configuration alone.
                Rpt.QOH_Title = "" : Rpt.QOH_CSA_Color = "" : Rpt.QOH_Top_1_Image = "" : Rpt.QOH_Top_Font = ""
                Rpt.QOH_Bot_1_Image = "" : Rpt.QOH_Bot_Font = ""
                Rpt.QOH_Top = New List(Of String) : Rpt.QOH_Bot = New List(Of String)
                For Each Row As Config_Item_Struc In Rpt_Rows
                    If Row.Config_No = Cfg_Mgr.Cfg_No Then Apply_Rpt_Item(Rpt, Row)
                Next
                ' Cfg.Rpt follows Cfg_List position for position, as Cfg.Std does.
                Cfg.Rpt.Add(Rpt)
            Next
        End If
        If Show_Progress Then RaiseEvent Config_Progress_Changed(100)

        ' The returned structure holds only the parts whose flags were set.
        Log_Debug(MethodBase.GetCurrentMethod.Name, ST, "")
        Return Cfg
    End Function

    ''' <summary>
    ''' The same load into a configuration the caller holds.
    ''' </summary>
    Public Sub Exec_Load_Config(ByRef Cfg As Non_SQL.Full_Config_Struc, Load_Std As Boolean, Load_Common As Boolean, Load_Rpt As Boolean, Show_Progress As Boolean)
        ' Replaces the caller's whole structure: a part that was not requested comes back empty or
        ' unassigned, not as it was before the call.
        Cfg = Exec_Load_Config(Load_Std, Load_Common, Load_Rpt, Show_Progress)
    End Sub

    ''' <summary>
    ''' Loads the common configuration alone into Cfg (threads reload it before they send).
    ''' Reload_Auth reads the saved server login again first.
    ''' </summary>
    Public Sub Exec_Load_Common_Config(ByRef Cfg As Non_SQL.Common_Config_Struc, Optional Reload_Auth As Boolean = False)
        ' The saved server login is refreshed before any connection below is opened.
        If Reload_Auth Then MySQL_Auth = Load_MySql_Auth()
        ' Std and Rpt are switched off and no progress is raised, but LCL_CONFIG and CFG_MGR are
        ' still read, because the common part needs them for the machine's own items and for
        ' Printer_List.
        Cfg = Exec_Load_Config(False, True, False, False).Common
    End Sub

    ''' <summary>
    ''' Builds the common settings in a fixed order: common rows, machine rows, then FACILITIES,
    ''' PRESCRIBERS, INT_TIMES, SIGS and STORES, then one Printer_List entry per configuration. The
    ''' order matters because pharmacy entry 0 is copied from fields the rows have just filled.
    ''' </summary>
    Private Function Load_Common_Config(Cmn_Rows As List(Of Config_Item_Struc), Lcl_Rows As List(Of Config_Item_Struc), Cfg_List As List(Of Cfg_Mgr_Struc)) As Common_Config_Struc
        Dim Cmn As Common_Config_Struc = Reset_Common_Config(New Common_Config_Struc)
        Cmn.SIGS = New List(Of SIGS_Struc)
        ' These fields are set after the reset, so a database with none of these rows gives "" for
        ' them, and Last_Installation_Info starts 365 days before the moment of loading.
        Cmn.Comm_Method_Disabled = "" : Cmn.Camera_GUID = "" : Cmn.Patches_Info = "" : Cmn.Installation_Info = ""
        Cmn.Backup_Alert = "" : Cmn.Last_Installation_Info = Now.AddDays(-365.0)

        ' Common rows go in first and machine rows (CONFIG_NO -1) after, so for a single-valued
        ' item the machine's value replaces the common one; LANGUAGE, DRUG FORM, VFA_QTY_COLOR and
        ' list fields collect rows from both.
        For Each Row As Config_Item_Struc In Cmn_Rows
            Apply_Common_Item(Cmn, Row)
        Next
        For Each Row As Config_Item_Struc In Lcl_Rows
            If Row.Config_No = -1 Then Apply_Common_Item(Cmn, Row)
        Next
        ' Default languages are added only when neither table had a LANGUAGE row.
        If Cmn.Languages.Count = 0 Then Add_Default_Languages(Cmn.Languages)

        ' FACILITIES rows are grouped by VALUEINT: rows (FAC NAME, "North", 3) and (FAC CITY,
        ' "Ely", 3) make one entry with Fac_No 3. Because VALUEINT is the key here, numeric fields
        ' are read from VALUECHAR.
        Cmn.Facilities = Load_Indexed_List(Of Facility_Struc)(Read_Config_Rows("FACILITIES", "VALUEINT", False, False), Facility_Cfg_Items, "Fac_No")
        Cmn.Prescribers = Load_Indexed_List(Of Prescribers_Struc)(Read_Config_Rows("PRESCRIBERS", "VALUEINT", False, False), Prescriber_Cfg_Items, "Presc_ID")
        ' Until here the prescribers are in ascending VALUEINT; after the sort, Presc_ID rather
        ' than the position identifies a prescriber.
        Cmn.Prescribers.Sort() ' in the order ZentazaConfig lists and keeps them ("Last, First")
        Cmn.Intake_Times = Load_Indexed_List(Of Int_Times_Struc)(Read_Config_Rows("INT_TIMES", "VALUEINT", False, False), Int_Times_Cfg_Items, "")

        Dim Sig As SIGS_Struc
        ' SIGS has its own SELECT in Read_Config_Rows, with SIG in Item and VALUE in ValueChar,
        ' sorted by SIG. Sig is one structure reused for every row; each Add stores a copy, so
        ' later passes do not alter entries already added.
        For Each Row As Config_Item_Struc In Read_Config_Rows("SIGS", "0", False, False)
            Sig.SIG = Row.Item
            Sig.Texte = Row.ValueChar
            Cmn.SIGS.Add(Sig)
        Next

        ' Entry 0 is the pharmacy of the common settings, the stores follow.
        Dim Pharm As New Pharm_Info_Struc
        ' Entry 0 is filled after every common and machine row has been applied, so it carries the
        ' final values; Interface_Name and Pharm_ID come only from the common settings.
        Pharm.Interface_Name = Cmn.Interface_Name : Pharm.Pharm_ID = Cmn.Pharm_ID : Pharm.Pharm_name = Cmn.Pharm_Name
        Pharm.Pharm_Adr1 = Cmn.Pharm_Adr1 : Pharm.Pharm_Adr2 = Cmn.Pharm_Adr2 : Pharm.Pharm_City = Cmn.Pharm_City
        Pharm.Pharm_State = Cmn.Pharm_State : Pharm.Pharm_State_Print = Cmn.Pharm_State_Print : Pharm.Pharm_Zip = Cmn.Pharm_Zip
        Pharm.Pharm_Phone = Cmn.Pharm_Phone : Pharm.Pharm_Fax = Cmn.Pharm_Fax : Pharm.Pharm_DEA = Cmn.Pharm_DEA
        Pharm.Pharm_NPI = Cmn.Pharm_NPI : Pharm.Pharm_eMail = Cmn.Pharm_eMail : Pharm.Pharmacist = Cmn.Pharmacist
        ' Entry 0 takes Pharm_No 0, while each store takes its STORE_NO.
        Pharm.Pharm_No = 0
        Cmn.Pharm_Info = New List(Of Pharm_Info_Struc) From {Pharm}
        ' Stores follow entry 0 in ascending STORE_NO. Store is a copy of the list element, which
        ' is enough because that changed copy is what gets added.
        For Each Store As Pharm_Info_Struc In Load_Indexed_List(Of Pharm_Info_Struc)(Read_Config_Rows("STORES", "STORE_NO", False, False), Store_Cfg_Items, "Pharm_No")
            ' No STORES item carries an interface name, so every store takes the common one.
            Store.Interface_Name = Cmn.Interface_Name
            ' Load_Indexed_List blanks only string fields, so a store with no PHARMACIST row would
            ' otherwise hold Nothing instead of an empty list.
            If Store.Pharmacist Is Nothing Then Store.Pharmacist = New List(Of String)
            Cmn.Pharm_Info.Add(Store)
        Next

        ' Printer_List is built even when Load_Std is False. Each entry starts from the Std
        ' defaults and takes only the LCL_CONFIG rows of its configuration, not the shared CONFIG
        ' rows, and STD_Config_Add_Defaults is not run on it.
        Cmn.Printer_List = New List(Of Detailed_Config_Struc)
        For Each Cfg_Mgr As Cfg_Mgr_Struc In Cfg_List
            Dim Prt As Detailed_Config_Struc = Reset_Std_Config(New Detailed_Config_Struc)
            Prt.Config_Name = Cfg_Mgr.Cfg_Name
            For Each Row As Config_Item_Struc In Lcl_Rows
                If Row.Config_No = Cfg_Mgr.Cfg_No Then Apply_Std_Item(Prt, Row)
            Next
            Cmn.Printer_List.Add(Prt)
        Next
        Return Cmn
    End Function

    ''' <summary>
    ''' Routes one common or machine row: the compound items below parse VALUECHAR into list entries
    ''' or colour sets, every other item goes through Cmn_Cfg_Items, and an item found in neither is
    ''' ignored.
    ''' </summary>
    Private Sub Apply_Common_Item(ByRef Cmn As Common_Config_Struc, Row As Config_Item_Struc)
        Select Case Row.Item
            Case "LANGUAGE"
                ' Abbrev:AM:PM:SP:HS:PRN:Unused:Full, as ZentazaConfig's Save_Config and Save_Modified_Languages write it.
                Dim Part As String() = Row.ValueChar.Split(":"c)
                Dim Lng As New Language_Struc
                ' Split always returns at least one part, so Part(0) exists even for an empty
                ' value, and missing later parts become "". Example: "EN:Morning:Noon" gives
                ' Abbrev EN, AM_Long Morning, PM_Long Noon and "" for the rest.
                Lng.Abbrev = Part(0)
                Lng.AM_Long = Get_Part(Part, 1) : Lng.PM_Long = Get_Part(Part, 2) : Lng.SP_Long = Get_Part(Part, 3)
                Lng.HS_Long = Get_Part(Part, 4) : Lng.PRN_Text = Get_Part(Part, 5) : Lng.Unused_Text = Get_Part(Part, 6)
                Lng.Full = Get_Part(Part, 7)
                ' New String(6) holds 7 elements (0 to 6) and New String(12) holds 13 (0 to 12);
                ' every element starts as Nothing, since no row fills them here.
                Lng.Days_Short = New String(6) {} : Lng.Days_Long = New String(6) {}
                Lng.Month_Short = New String(12) {} : Lng.Month_Long = New String(12) {}
                Cmn.Languages.Add(Lng)
            Case "COLOR SET NAME"
                ' The set's position is in VALUEINT here and in VALUECHAR on the COLOR rows.
                Dim Col_Set As Color_Set_Struc = Get_Color_Set(Cmn, Row.ValueInt)
                Col_Set.Color_Set_Name = Row.ValueChar
                Cmn.Color_Sets(Row.ValueInt) = Col_Set
            Case "COLOR AM", "COLOR PM", "COLOR SP", "COLOR HS", "COLOR PRN"
                ' A COLOR row whose VALUECHAR is not numeric is skipped. CInt rounds halves to
                ' even, so "2.5" selects set 2 and "3.5" selects set 4.
                If IsNumeric(Row.ValueChar) Then
                    Dim Ind As Integer = CInt(Row.ValueChar)
                    Dim Col_Set As Color_Set_Struc = Get_Color_Set(Cmn, Ind)
                    Select Case Row.Item
                        Case "COLOR AM" : Col_Set.Color_AM = Row.ValueInt
                        Case "COLOR PM" : Col_Set.Color_PM = Row.ValueInt
                        Case "COLOR SP" : Col_Set.Color_SP = Row.ValueInt
                        Case "COLOR HS" : Col_Set.Color_HS = Row.ValueInt
                        ' Only COLOR PRN can reach this branch, since the outer Case admits just
                        ' the five colour items.
                        Case Else : Col_Set.Color_PRN = Row.ValueInt
                    End Select
                    ' Stores the changed copy back; without it the colour would be lost.
                    Cmn.Color_Sets(Ind) = Col_Set
                End If
            Case "DRUG FORM"
                ' Form|Desc|In_Pack
                Dim Part As String() = Row.ValueChar.Split("|"c)
                Dim Frm As Drug_Forms_Struc
                ' Desc is "" when the value has no bar. In_Pack is True only when the third part
                ' reads TRUE in any letter case after trimming: "TAB|Tablet| true " gives True,
                ' "TAB|Tablet" gives False.
                Frm.Form = Part(0) : Frm.Desc = Get_Part(Part, 1)
                Frm.In_Pack = Get_Part(Part, 2).Trim.ToUpper = "TRUE"
                Cmn.Drug_Forms.Add(Frm)
            Case "VFA_QTY_COLOR"
                ' Qty^^Color, as Visual_Filler_Aid's Qty_Color_Cfg writes it.
                Dim Part As String() = Split(Row.ValueChar, "^^")
                Dim Qty_Col As PTL_Qty_Color_Struc
                Qty_Col.Qty = CSng(Val(Part(0)))
                Qty_Col.Color = Get_Part(Part, 1)
                Cmn.Visual_Filler_Aid_Colors.Add(Qty_Col)
            Case "REPORT DEFAULTS ADDED"
                ' Rpt_Config_Add_Defaults writes the row as a marker, with no value.
                Cmn.Report_Defaults_Added = True
            Case Else
                ' An item listed nowhere is skipped, so an unknown row changes nothing.
                If Cmn_Cfg_Items.ContainsKey(Row.Item) Then Set_Config_Field(Cmn, Cmn_Cfg_Items(Row.Item), Row, False)
        End Select
    End Sub

    ''' <summary>
    ''' Routes one CONFIG or LCL_CONFIG row into a Std entry; the three-way settings keep exactly
    ''' one of their flags True.
    ''' </summary>
    Private Sub Apply_Std_Item(ByRef Std As Detailed_Config_Struc, Row As Config_Item_Struc)
        Select Case Row.Item
            Case "LOGO/TEXT"
                ' "LOGO" sets Cell_Logo, "TEXT" sets Cell_Text, and any other value, empty
                ' included, leaves both False and sets Cell_Nothing; CELL INT TIME below works the
                ' same with ICON and TEXT.
                Std.Cell_Logo = Row.ValueChar = "LOGO"
                Std.Cell_Text = Row.ValueChar = "TEXT"
                Std.Cell_Nothing = Not (Std.Cell_Logo Or Std.Cell_Text)
            Case "CELL INT TIME"
                Std.Int_Time_Icon = Row.ValueChar = "ICON"
                Std.Int_Time_Text = Row.ValueChar = "TEXT"
                Std.Int_Time_Nothing = Not (Std.Int_Time_Icon Or Std.Int_Time_Text)
            Case "CSA HIGHLIGHT"
                Std.CSA_Color = Row.ValueChar
                ' One row carries two settings: the colour in VALUECHAR and the highlight number
                ' in VALUEINT.
                Std.CSA_Highlight = Row.ValueInt
            Case "FIELD TITLE"
                ' Field_Name|Show_Name|Avail|Section|Label|MAR-MOR|POS|MDC-MVR|RXLIST-Profile|SNList
                Dim Part As String() = Row.ValueChar.Split("|"c)
                ' Parsed like DRUG FORM: missing parts give "" and Avail is True only for TRUE in
                ' any case. Each row appends, so titles from CONFIG and from LCL_CONFIG both land
                ' in Field_Titles.
                Dim Fld As Field_Titles_Struc
                Fld.Field_Name = Part(0) : Fld.Show_Name = Get_Part(Part, 1)
                Fld.Avail = Get_Part(Part, 2).Trim.ToUpper = "TRUE" : Fld.Section = Get_Part(Part, 3)
                Fld.Label_Title = Get_Part(Part, 4) : Fld.MAR_MOR_Title = Get_Part(Part, 5) : Fld.POS_Title = Get_Part(Part, 6)
                Fld.MDC_MVR_Title = Get_Part(Part, 7) : Fld.RXLIST_Profile_Title = Get_Part(Part, 8) : Fld.SNList_Title = Get_Part(Part, 9)
                Std.Field_Titles.Add(Fld)
            Case Else
                If Std_Cfg_Items.ContainsKey(Row.Item) Then Set_Config_Field(Std, Std_Cfg_Items(Row.Item), Row, False)
        End Select
    End Sub

    ''' <summary>
    ''' Routes a REPORTING row: RXLIST FIELD and MDC FIELD build column lists, everything else goes
    ''' through Rpt_Cfg_Items.
    ''' </summary>
    Private Sub Apply_Rpt_Item(ByRef Rpt As Reporting_Config_Struc, Row As Config_Item_Struc)
        Select Case Row.Item
            Case "RXLIST FIELD", "MDC FIELD"
                ' Row|Field_Name|Width|Font|Size|Style, trailing empty parts trimmed by the writer.
                Dim Part As String() = Row.ValueChar.Split("|"c)
                Dim Fld As Report_Fields_Struc
                ' Part(0), the row, is not stored; entries keep VALUEINT order instead. Val turns
                ' missing or non-numeric width and size into 0: "1|Name|120|Arial|9|Bold" gives
                ' Name, 120, Arial, 9, Bold, while "2|Qty" gives Qty, 0, "", 0, "".
                Fld.Field_Name = Get_Part(Part, 1) : Fld.Field_Width = CInt(Val(Get_Part(Part, 2)))
                Fld.Field_Font = Get_Part(Part, 3) : Fld.Font_Size = CInt(Val(Get_Part(Part, 4))) : Fld.Font_Style = Get_Part(Part, 5)
                If Row.Item = "MDC FIELD" Then Rpt.MDC_Fields.Add(Fld) Else Rpt.RxList_Fields.Add(Fld)
            Case Else
                If Rpt_Cfg_Items.ContainsKey(Row.Item) Then Set_Config_Field(Rpt, Rpt_Cfg_Items(Row.Item), Row, False)
        End Select
    End Sub

    ''' <summary>
    ''' One entry per key (the fourth column read), every string starting empty; Key_Field, when
    ''' given, takes the key.
    ''' </summary>
    Private Function Load_Indexed_List(Of T As Structure)(Rows As List(Of Config_Item_Struc), Items As Dictionary(Of String, String), Key_Field As String) As List(Of T)
        ' Result and Keys run in parallel, Keys(i) being the key of Result(i). Rows arrive sorted
        ' by key, so entries come out in ascending key order.
        Dim Result As New List(Of T)
        Dim Keys As New List(Of Integer)
        For Each Row As Config_Item_Struc In Rows
            ' An entry is made for each new key before its item is checked, so a key whose rows
            ' all have unknown items still yields an entry with blank strings.
            If Not Keys.Contains(Row.Config_No) Then
                ' Held as ValueType: VB copies a structure held As Object whenever it is passed on,
                ' so SetValue would change a copy.
                Dim Entry As ValueType = New T
                For Each Fld As FieldInfo In GetType(T).GetFields()
                    ' Only String fields are blanked; list and other reference fields stay Nothing
                    ' until a row fills them.
                    If Fld.FieldType Is GetType(String) Then Fld.SetValue(Entry, "")
                Next
                ' The key field must be an Integer, because Config_No is handed to SetValue as it
                ' is and reflection does not convert between types.
                If Key_Field.Length > 0 Then GetType(T).GetField(Key_Field).SetValue(Entry, Row.Config_No)
                Keys.Add(Row.Config_No)
                Result.Add(CType(Entry, T))
            End If
            If Items.ContainsKey(Row.Item) Then
                ' Indexing a List(Of T) of structures hands back a copy, so the entry is taken
                ' out, set through ByRef and written back; dropping the write-back would lose the
                ' value. Int_From_Char is True because VALUEINT is the key here.
                Dim Entry As T = Result(Keys.IndexOf(Row.Config_No))
                Set_Config_Field(Entry, Items(Row.Item), Row, True)
                Result(Keys.IndexOf(Row.Config_No)) = Entry
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Sets the named field from a row the way the writers store it: Booleans as "True"/"False" in
    ''' VALUECHAR, numbers in VALUEINT (in VALUECHAR when Int_From_Char), dates as text in
    ''' VALUECHAR, and a List(Of String) takes one row after the other.
    ''' </summary>
    Private Shared Sub Set_Config_Field(Of T)(ByRef Cfg As T, Field_Name As String, Row As Config_Item_Struc, Int_From_Char As Boolean)
        ' A name with no matching field leaves Fld as Nothing and the next line throws, so every
        ' map value must name a public field of T exactly.
        Dim Fld As FieldInfo = GetType(T).GetField(Field_Name)
        Dim Boxed As ValueType = CType(CObj(Cfg), ValueType) ' See Load_Indexed_List.
        ' For Integer and Byte fields with Int_From_Char, Val reads VALUECHAR: "12" and "12 mg"
        ' give 12, "" gives 0; every other case uses VALUEINT. A Val result outside the Integer
        ' range makes CInt throw.
        Dim Num As Integer = If(Int_From_Char AndAlso (Fld.FieldType Is GetType(Integer) OrElse Fld.FieldType Is GetType(Byte)), CInt(Val(Row.ValueChar)), Row.ValueInt)
        If Fld.FieldType Is GetType(String) Then
            Fld.SetValue(Boxed, Row.ValueChar)
        ElseIf Fld.FieldType Is GetType(Boolean) Then
            ' Only TRUE in any letter case, spaces trimmed, gives True; "1", "Y" or an empty value
            ' give False.
            Fld.SetValue(Boxed, Row.ValueChar.Trim.ToUpper = "TRUE")
        ElseIf Fld.FieldType Is GetType(Integer) Then
            Fld.SetValue(Boxed, Num)
        ElseIf Fld.FieldType Is GetType(Byte) Then
            ' The number is clamped into 0 to 255 before conversion: 300 gives 255, -5 gives 0.
            Fld.SetValue(Boxed, CByte(Math.Max(0, Math.Min(255, Num))))
        ElseIf Fld.FieldType Is GetType(Date) Then
            Dim D As Date
            ' The exact formats are tried first, then a free parse in the current culture; if both
            ' fail the field keeps the value it had.
            If Date.TryParseExact(Row.ValueChar.Trim, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "M/d/yyyy HH:mm"}, CultureInfo.CurrentCulture, DateTimeStyles.None, D) _
                OrElse Date.TryParse(Row.ValueChar, D) Then Fld.SetValue(Boxed, D)
        ElseIf Fld.FieldType Is GetType(List(Of String)) Then
            ' The list is created on the first row only and later rows append, so the rows of one
            ' item land in VALUEINT order. A field type not handled by any branch, such as Single
            ' or Double, is left unchanged.
            If Fld.GetValue(Boxed) Is Nothing Then Fld.SetValue(Boxed, New List(Of String))
            CType(Fld.GetValue(Boxed), List(Of String)).Add(Row.ValueChar)
        End If
        ' Unboxes the changed copy back into the caller's variable; without this the ByRef
        ' argument would keep its old value.
        Cfg = CType(CObj(Boxed), T)
    End Sub

    Private Shared Function Get_Part(Part As String(), Index As Integer) As String
        ' Returns "" past the end, so values with fewer parts than expected never throw; callers
        ' pass indexes of 1 and up.
        If Index < Part.Length Then Return Part(Index)
        Return ""
    End Function

    Private Shared Function Get_Color_Set(ByRef Cmn As Common_Config_Struc, Index As Integer) As Color_Set_Struc
        ' Appends blank sets numbered by their position until Index exists: with 1 set and Index
        ' 3, sets 1, 2 and 3 are added with empty names. The set returned is a copy, so callers
        ' store it back after changing it.
        While Cmn.Color_Sets.Count <= Index
            Dim Empty_Set As New Color_Set_Struc
            Empty_Set.Color_Set_No = Cmn.Color_Sets.Count
            Empty_Set.Color_Set_Name = ""
            Cmn.Color_Sets.Add(Empty_Set)
        End While
        Return Cmn.Color_Sets(Index)
    End Function

    ''' <summary>
    ''' The configurations in CONFIG_NO order; with none yet, the MAIN CONFIG (0) that
    ''' Validate_*_CfgMgr_Main_Config creates.
    ''' </summary>
    Private Function Read_Cfg_Mgr_List() As List(Of Cfg_Mgr_Struc)
        Dim Result As New List(Of Cfg_Mgr_Struc)
        Dim Cfg_Mgr As Cfg_Mgr_Struc
        Dim Conn As New SQL_Connectors(1)
        ' If the connection does not open, nothing is reported here and the fallback below
        ' applies.
        If OpenConnection2(Conn.Conn, Config_DataBase, False, False) Then
            Conn.Cmd = Conn.Conn.CreateCommand
            Conn.Cmd.CommandText = "SELECT CONFIG_NO, NAME, DFLT_CFG FROM CFG_MGR ORDER BY CONFIG_NO"
            Try
                Conn.Rdr = Conn.Cmd.ExecuteReader
                While Conn.Rdr.Read
                    ' A failure while reading goes to Send_Error; rows read before it stay in the
                    ' list, and the reader is closed only when the loop completes.
                    Cfg_Mgr.Cfg_No = CInt(Conn.Rdr(0))
                    Cfg_Mgr.Cfg_Name = Conn.Rdr(1).ToString
                    ' Only a DFLT_CFG of exactly "Y" marks the default configuration.
                    Cfg_Mgr.Cfg_Default = Conn.Rdr(2).ToString = "Y"
                    ' Cfg_Mgr is one structure reused for every row; each Add stores a copy.
                    Result.Add(Cfg_Mgr)
                End While
                Conn.Rdr.Close()
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod.Name, Conn.Cmd.CommandText, ex.Message)
            End Try
            Conn.Conn.Close()
        End If
        Conn.Dispose()
        ' With no rows, whether from an empty table, a connection that did not open or a failed
        ' query, one entry numbered 0, named MAIN CONFIG and marked default is returned, so the
        ' loaders always have a configuration.
        If Result.Count = 0 Then
            Cfg_Mgr.Cfg_No = 0 : Cfg_Mgr.Cfg_Name = "MAIN CONFIG" : Cfg_Mgr.Cfg_Default = True
            Result.Add(Cfg_Mgr)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' ITEM, VALUECHAR, VALUEINT and Key_Col (as Config_No) of every row of Table, ordered by key,
    ''' item and VALUEINT (the position of list rows). SIGS gives SIG and VALUE.
    ''' </summary>
    Private Function Read_Config_Rows(Table As String, Key_Col As String, Local_DB As Boolean, Reload_Auth As Boolean) As List(Of Config_Item_Struc)
        Dim Rows As New List(Of Config_Item_Struc)
        ' ORDER BY uses column positions: key, then item, then VALUEINT, which keeps the list rows
        ' of one item in VALUEINT order. Table and Key_Col are pasted into the SQL text, so
        ' Key_Col may be a column name or a literal such as -1 that becomes every row's key.
        Dim Sql As String = "SELECT ITEM, VALUECHAR, VALUEINT, " & Key_Col & " FROM " & Table & " ORDER BY 4, 1, 3"
        ' SIGS has no ITEM or key column; the constant zeros give every SIG row ValueInt 0 and
        ' Config_No 0.
        If Table = "SIGS" Then Sql = "SELECT SIG, VALUE, 0, 0 FROM SIGS ORDER BY 1"
        Dim Rdr As DbDataReader = Nothing
        ' Local_DB picks the local SQLite database, otherwise the server configuration database.
        ' In both branches a connection that does not open yields an empty list, and a query error
        ' goes to Send_Error while the rows read before it are kept.
        If Local_DB Then
            Dim Lite As New SQLite_Connectors(1)
            If OpenConnection2(Lite.Conn, Local_Config_DataBase, False, False) Then
                Lite.Cmd = Lite.Conn.CreateCommand
                Lite.Cmd.CommandText = Sql
                Try
                    Rdr = Lite.Cmd.ExecuteReader
                    Read_Rows(Rdr, Rows)
                Catch ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod.Name, Sql, ex.Message)
                End Try
                Lite.Conn.Close()
            End If
            Lite.Dispose()
        Else
            Dim Conn As New SQL_Connectors(1)
            ' Reload_Auth is passed to OpenConnection2 only on the server branch; the local branch
            ' always passes False.
            If OpenConnection2(Conn.Conn, Config_DataBase, False, Reload_Auth) Then
                Conn.Cmd = Conn.Conn.CreateCommand
                Conn.Cmd.CommandText = Sql
                Try
                    Rdr = Conn.Cmd.ExecuteReader
                    Read_Rows(Rdr, Rows)
                Catch ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod.Name, Sql, ex.Message)
                End Try
                Conn.Conn.Close()
            End If
            Conn.Dispose()
        End If
        Return Rows
    End Function

    Private Shared Sub Read_Rows(Rdr As DbDataReader, Rows As List(Of Config_Item_Struc))
        Dim Row As Config_Item_Struc
        While Rdr.Read
            Row.Item = Rdr(0).ToString
            ' NULL values become "" and 0; ITEM is read through ToString, which also gives "" for
            ' a NULL. If a read throws, the exception leaves the loop before Rdr.Close, and the
            ' caller's handler takes over.
            Row.ValueChar = If(IsDBNull(Rdr(1)), "", Rdr(1).ToString)
            Row.ValueInt = If(IsDBNull(Rdr(2)), 0, CInt(Rdr(2)))
            Row.Config_No = If(IsDBNull(Rdr(3)), 0, CInt(Rdr(3)))
            Rows.Add(Row)
        End While
        Rdr.Close()
    End Sub

#End Region

End Class
