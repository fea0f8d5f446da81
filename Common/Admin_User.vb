' Defines plain value-type records nested in the partial class Non_SQL, which carry settings,
' drug, pack, pharmacy, report layout, user and transmission data. It also defines the Admin_User
' class, which decides whether the running process belongs to the local Administrators group.
' Valid_Admin_User combines two checks. IsRunAsAdmin asks the process identity directly.
' IsUserInAdminGroup opens the process token through advapi32; on major version 6 and later it
' swaps a limited token for its linked elevated token, otherwise it duplicates the primary token,
' and it then tests the chosen token with WindowsPrincipal. SafeTokenHandle owns the native token
' handles and closes them through kernel32 CloseHandle, and the Finally block closes handles and
' frees unmanaged buffers whether the method returns or throws.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports Microsoft.Win32.SafeHandles
Imports System.Drawing

Imports System.Management


Partial Public Class Non_SQL

    ''' <summary>
    ''' Structure fields have no initialisers, so a new instance has the three List fields and every
    ''' String set to Nothing and every Boolean set to False. Callers must create each list before
    ''' adding to it. Because this is a value type, assigning it copies the scalar fields, but the
    ''' copies share the same list objects.
    ''' </summary>
    Public Structure Manual_Cfg_Struc
        Public Man_Int_Main As List(Of Non_SQL.GridView_Struc)
        Public Man_Int_Meds As List(Of Non_SQL.GridView_Struc)
        Public Man_Int_Prt_Sel As List(Of Non_SQL.GridView_Struc)
        Public MI_PRTSEL_MAR As Boolean
        Public MI_PRTSEL_POS As Boolean
        Public MI_PRTSEL_MOR As Boolean
        Public MI_PRTSEL_POC As Boolean
        Public MI_PRTSEL_MDC As Boolean
        Public MI_PRTSEL_MVR As Boolean
        Public MI_PRTSEL_RxList As Boolean
        Public MI_PRTSEL_Profile As Boolean
        Public MI_PRTSEL_Prn_Sheet As Boolean
        Public MI_PRTSEL_MFR As Boolean
        Public MI_PRTSEL_Ctrl_Drug As Boolean
        Public Man_Int_Patient_Sort As String
        Public Man_Int_Med_Sort As String
        Public Man_Int_Med_Grid_Sort As String
        Public Man_Int_Print_Sort As String
        Public Man_Int_Patient_Sort_Order As String
        Public Man_Int_Med_Sort_Order As String
        Public Man_Int_Print_Sort_Order As String
        Public Manual_Int_Log As Boolean
        ''' <summary>
        ''' Window geometry uses System.Drawing Size and Point, whose defaults are 0,0, so a default
        ''' instance describes a zero-sized window at the origin.
        ''' </summary>
        Public PatientInfo_Size As Size
        Public PatientInfo_Loc As Point
        Public Main_Size As Size
        Public Main_Loc As Point
        Public Med_Status As Integer
        Public Med_No As Boolean
        Public Show_Active_Only As Boolean
        Public Show_Only_Zentaza_Meds As Boolean
    End Structure

    ''' <summary>
    ''' Record with an integer key and three string fields; the timestamp is kept as text, so any
    ''' comparison or ordering on it is by string, not by date.
    ''' </summary>
    Public Structure Med_Groupings_Struc
        Public IDNO As Integer
        Public SPC_Process As String
        Public Intake__Times As String
        Public LAST_Tstmp As String
    End Structure

    ''' <summary>
    ''' Settings record with no behaviour: nothing here checks the version strings, the folder or
    ''' the timer value. A default instance has every String set to Nothing, Stats_Check_Timer at 0
    ''' and all flags False.
    ''' </summary>
    Public Structure Monitor_Config_Struc
        Public Std_Version As String
        Public CS_Version As String
        Public EMAR_Std_Version As String
        Public eMAR_CS_Version As String
        Public Mail_Folder As String
        Public Credentials_Userid As String
        Public Credentials_Password As String
        Public Stats_Check_Timer As Integer
        Public Local_Web_Adress As String
        Public Support_Userids As String
        Public Stats_Collect As String
        Public License_Performance As Boolean
        Public Stats_Performance As Boolean
        Public eMAR_Performance As Boolean
        Public Stats_Debug As Boolean
        Public License_Debug As Boolean
        Public eMAR_Debug As Boolean
    End Structure

    ''' <summary>
    ''' Drug record made up mostly of strings. Dates such as Expiry and Last_updt are text, and in a
    ''' default instance they are Nothing, so code that calls string methods on them should check
    ''' for Nothing first. Photo_ID defaults to 0 and the Booleans to False.
    ''' </summary>
    Public Structure NDCData_Struc
        Public NDC_No As String
        Public Name As String
        Public Form As String
        Public Desc As String
        Public Batch As String
        Public Expiry As String
        Public Side_Effects As String
        Public Caution_Stmt As String
        Public Mfg As String
        Public Brand As String
        Public Generic As String
        Public SPC_Process As String
        Public Source As String
        Public Imprint As String
        Public CSA_Schedule As String
        Public HD_Group As String
        Public OTC As Boolean
        Public Custom1 As String
        Public Custom2 As String
        Public Custom3 As String
        Public Active As Boolean
        Public Verified_Status As String
        Public Manual_Status As String
        Public Last_updt As String
        Public Retrieved_NDC As String
        Public Photo_ID As Integer
        Public Valid_Search As Boolean
    End Structure

    ''' <summary>
    ''' Per-dose detail row. Med_No, SIG_No and IDNO are integers, while dates and the intake hour
    ''' are strings. Qty is a Single, so fractional quantities such as 0.5 fit.
    ''' </summary>
    Public Structure Non_Zentaza_eMAR_Detail_Struc
        Public GUID As String
        Public LastName As String
        Public FirstName As String
        Public BirthDate As String
        Public Location As String
        Public Med_No As Integer
        Public SIG_No As Integer
        Public Dispense_Date As String
        Public Intake_Hour As String
        Public NDC As String
        Public Drug_Name As String
        Public RxNo As String
        Public Drug_Form As String
        Public Qty As Single
        Public IDNO As Integer
        Public Expiry As String
        Public PRT_Type As String
    End Structure

    ''' <summary>
    ''' Pairs a colour held as text with a Single quantity, so fractional amounts such as 1.5 are
    ''' kept exactly as given.
    ''' </summary>
    Public Structure PTL_Qty_Color_Struc
        Public Color As String
        Public Qty As Single
    End Structure

    ''' <summary>
    ''' Std_Compressed_PRN is a Char whose default in a new instance is Chr(0), not a space, so an
    ''' unset value equals no printable flag character. The counts are plain Integers starting at 0.
    ''' </summary>
    Public Structure PTL_Stats_Struc
        Public Std_Compressed_PRN As Char
        Public Compress_Mode As String
        Public NB_Cells As Integer
        Public NB_Jours As Integer
        Public Nb_Packs As Integer
        Public Qte_PRN As Integer
    End Structure

    ''' <summary>
    ''' Pack record in which GUIDs and dates are carried as strings. The five Color_ fields hold
    ''' colours as Integers, unlike the String colour of PTL_Qty_Color_Struc.
    ''' </summary>
    Public Structure Pack_Data_Struc
        Public PACK_LTC As String
        Public PACK_GUID As String
        Public Repack_GUID As String
        Public PACK_ID As String
        Public IDNO As Integer
        Public LastName As String
        Public Firstname As String
        Public BirthDate As String
        Public Location As String
        Public Date_Debut As String
        Public Date_Fin As String
        Public Print_Type As String
        Public Expiry As String
        Public Status As String
        Public Print_Info As String
        Public Color_AM As Integer
        Public Color_PM As Integer
        Public Color_SP As Integer
        Public Color_HS As Integer
        Public Color_PRN As Integer
        Public Call_Tstmp As String
        Public Nb_Cells As Integer
        Public LORA_Beacon As String
    End Structure

    Public Structure Patient_Loc_Info_Struc
        Public Loc_ID As Integer
        Public Location As String
    End Structure

    ''' <summary>
    ''' Pharmacist is a List(Of String) that is Nothing until assigned. Because the structure is
    ''' copied by value, two copies still point at the same list, so a name added through one copy
    ''' shows in the other.
    ''' </summary>
    Public Structure Pharm_Info_Struc
        Public Interface_Name As String
        Public Pharm_ID As String
        Public Pharm_name As String
        Public Pharm_Adr1 As String
        Public Pharm_Adr2 As String
        Public Pharm_City As String
        Public Pharm_State As String
        Public Pharm_State_Print As Integer
        Public Pharm_Zip As String
        Public Pharm_Phone As String
        Public Pharm_Fax As String
        Public Pharm_DEA As String
        Public Pharm_eMail As String
        Public Pharmacist As List(Of String)
        Public Pharm_NPI As String
        Public Pharm_No As Integer
    End Structure

    ''' <summary>
    ''' The photo is held as a String, not as an Image, and its update time as text; this type does
    ''' no conversion of either.
    ''' </summary>
    Public Structure Pill_Photo_Struc
        Public Photo_ID As Integer
        Public Photo As String
        Public Last_Updt As String
    End Structure

    ''' <summary>
    ''' Names a database and table together with an ordered list of field names. Fields must be
    ''' created before use and is shared between copies of the structure.
    ''' </summary>
    Public Structure Primary_Key_Struc
        Public DB_Name As String
        Public Tb_Name As String
        Public Fields As List(Of String)
    End Structure

    ''' <summary>
    ''' mandatory_reason is a String, not a Boolean, so any test of it compares text.
    ''' </summary>
    Public Structure Reason_struct
        Public reason_index As Integer
        Public reason_txt As String
        Public mandatory_reason As String
        Public reason_acronym As String
    End Structure

    ''' <summary>
    ''' Element type of the RxList_Fields and MDC_Fields lists of Reporting_Config_Struc. Width and
    ''' font size are Integers, and the font name and style are text.
    ''' </summary>
    Public Structure Report_Fields_Struc
        Public Field_Name As String
        Public Field_Width As Integer
        Public Field_Font As String
        Public Font_Size As Integer
        Public Font_Style As String
    End Structure

    ''' <summary>
    ''' Large settings record grouped by name prefix. Each prefix repeats a similar set of automatic
    ''' flag, section flags, header and footer line lists, fonts and images. Every List field is
    ''' Nothing in a new instance and must be created before lines are added. Copying the structure
    ''' copies the scalar fields but shares those lists, so editing a copy's lines changes the
    ''' original too.
    ''' </summary>
    Public Structure Reporting_Config_Struc
        Public Config_Name As String
        Public Hdr_2_copies As String
        Public MAR_Orientation As String
        Public MAR_Small_Font As Boolean
        Public MAR_Morning As String
        Public MAR_Noon As String
        Public MAR_Evening As String
        Public MAR_Bedtime As String
        Public MAR_Intake As String
        ''' <summary>
        ''' The time format is an Integer selector, while the Morning, Noon, Evening and Bedtime
        ''' labels above it are free text.
        ''' </summary>
        Public MAR_Time_Format As Integer
        Public MAR_Title As String
        Public MAR_PRN_Title As String
        Public MAR_PRN_Text As String
        Public MAR_NB_Title As String
        Public MAR_Empty_Section As Boolean
        Public MAR_Photo As Boolean
        Public MAR_Logo As Boolean
        Public MAR_Allergy_Section As Boolean
        Public MAR_ALL_Meds As Boolean
        Public MAR_No_PRN As Boolean
        Public MAR_Facility As Boolean
        Public MAR_Address As Boolean
        Public MAR_Birth As Boolean
        Public MAR_NDC As Boolean
        Public MAR_Expiry As Boolean
        Public MAR_Gender As Boolean
        Public MAR_Comments As Boolean
        Public MAR_Text_Unused As String
        Public MAR_No_Used As Integer
        Public MAR_Doctor As Boolean
        Public MAR_Drug_Desc As Boolean
        Public MAR_Prescriber As Boolean
        Public MAR_Start_End_Dates As Boolean
        Public MAR_PRN_Separate_Page As Boolean
        Public MAR_Med_Grouping As Boolean
        Public MAR_Non_Blister_ALL_Separate As Boolean
        Public MAR_Non_Blister_Each_Separate As Boolean
        Public MAR_Non_Blister_Together As Boolean
        Public MAR_Non_Blister_Apply_PRN As Boolean
        Public MAR_EACH_PRN_Separate_Page As Boolean
        Public MAR_PRN_With_Others As Boolean
        Public MAR_Instr_ASIS As Boolean
        Public MAR_Pharm_Address As Boolean
        Public MAR_Side_Effects As Boolean
        Public MAR_Refills As Boolean
        Public MAR_Split_Month As Boolean
        Public MAR_Caution As Boolean
        Public MAR_Desc_No_Meds As Boolean
        Public MAR_Brand As Boolean
        Public MAR_CSA_Color As String
        Public MAR_Ctrl_Subst As Integer
        Public MAR_CSA_Text As String
        Public MAR_Med_Qty As Boolean
        Public MAR_Automatic As Boolean
        Public MAR_Date_Block_Repeat As Boolean
        Public MAR_RxNumber As Boolean
        Public MAR_Main_Ind As Boolean
        Public MAR_DrugName_As_Recv As Boolean
        Public MAR_Sort_Seq As Integer
        Public MAR_Med_Photos As Boolean
        Public MAR_Top_1_Image As String
        ''' <summary>
        ''' Each header block pairs a list of lines with its own image string, and the fonts for
        ''' both blocks follow as separate strings.
        ''' </summary>
        Public MAR_Top As List(Of String)
        Public MAR_Top_2_Image As String
        Public MAR_Top_2 As List(Of String)
        Public MAR_Top_Font As String
        Public MAR_Top2_Font As String
        Public MAR_Sig_Image As String
        Public MAR_Sig As List(Of String)
        Public MAR_Sig_Font As String
        Public MAR_Allerg_1 As String
        Public MAR_Allerg_2 As String
        Public MAR_Allerg_3 As String
        Public MAR_Bot_1_Image As String
        Public MAR_Bot As List(Of String)
        Public MAR_Bot_Font As String
        Public MAR_Final_Text1 As String
        Public MAR_Final_Text2 As String
        Public MAR_Final_Text3 As String
        Public MAR_Final_Cnt1 As Integer
        Public MAR_Final_Cnt2 As Integer
        Public MAR_Final_cnt3 As Integer
        Public MAR_Final_Image As String
        Public MAR_Final_Next_Page As Boolean
        Public MAR_Final_PRN_Only As Boolean
        Public MAR_Final_ImageHeight As Integer
        Public MAR_Seq_Meds As Integer
        Public MAR_Seq_PRN As Integer
        Public MAR_Seq_Trt As Integer
        Public MAR_Seq_Oth As Integer
        Public HDR2_Automatic As Boolean
        Public HDR2_Top_1_Image As String
        Public HDR2_Top As List(Of String)
        Public HDR2_Top_Font As String
        Public HDR2_Top_Repeat As String
        Public HDR2_Bot_Repeat As String
        Public HDR2_Bot_Image As String
        Public HDR2_Bot As List(Of String)
        Public HDR2_Bot_Font As String
        Public POS_Automatic As Boolean
        Public RxList_Automatic As Boolean
        Public RXList_Pharm_Adr As Boolean
        Public RXList_Patient_Adr As Boolean
        Public RXList_Birth As Boolean
        Public RXList_Gender As Boolean
        Public RXList_Facility As Boolean
        Public RXList_Patient_Photo As Boolean
        Public RXList_Logo As Boolean
        Public RXList_Allergies As Boolean
        Public RxList_Mfg As Boolean
        Public RxList_Orig_RxDate As Boolean
        Public RxList_Rxno As Boolean
        Public RxList_Rxno_Font As String
        Public RXList_Main_Ind As Boolean
        Public RXList_Patient_ID As Boolean
        Public RXList_All_Meds As Boolean
        Public RXList_NDC As Boolean
        Public RXList_Batch_Expiry As Boolean
        Public RXList_Treatments As Boolean
        Public RXList_Totals As Boolean
        Public RXList_Grouping As Boolean
        ''' <summary>
        ''' These lists hold Report_Fields_Struc values. Changing one column's width means reading
        ''' the element, editing the copy and assigning it back to the list, because the value
        ''' returned by the list indexer is a copy.
        ''' </summary>
        Public RxList_Fields As List(Of Non_SQL.Report_Fields_Struc)
        Public Profile_Automatic As Boolean
        Public Profile_All_Meds As Boolean
        Public Profile_Signoff As Boolean
        Public Profile_Med_Photos As Boolean
        Public Profile_Patient_Photo As Boolean
        Public Profile_Logo As Boolean
        Public Profile_Facility As Boolean
        Public Profile_Totals As Boolean
        Public Profile_Grouping As Boolean
        Public MVR_Automatic As Boolean
        Public SN_List_Automatic As Boolean
        Public SNList_Presc As Boolean
        Public SNList_Date_Filled As Boolean
        Public SNList_Pack_Expiry As Boolean
        Public MDC_Automatic As Boolean
        Public MDC_Split_Patient As Boolean
        Public MDC_Patient_Adress As Boolean
        Public MDC_Fields As List(Of Non_SQL.Report_Fields_Struc)
        Public MFR_All_Meds As Boolean
        Public MFR_Sections As Integer
        Public CtrlDrug_Automatic As Boolean
        Public CtrlDrug_All_Meds As Boolean
        Public CtrlDrug_CSA_Level As Integer
        Public CtrlDrug_Nb_Boxes As Integer
        Public CtrlDrug_Box_Height As Integer
        Public CSM_Automatic As Boolean
        Public CSM_All_Meds As Boolean
        Public MOR_Address As Boolean
        Public MOR_ALL_Meds As Boolean
        Public MOR_Allergy_Section As Boolean
        Public MOR_Allerg_1 As String
        Public MOR_Allerg_2 As String
        Public MOR_Allerg_3 As String
        Public MOR_Automatic As Boolean
        Public MOR_Birth As Boolean
        Public MOR_Bot As List(Of String)
        Public MOR_Bot_Font As String
        Public MOR_Bot_1_Image As String
        Public MOR_Caution As Boolean
        Public MOR_Clock As Boolean
        Public MOR_Comments As Boolean
        Public MOR_CSA_Color As String
        Public MOR_Ctrl_Subst As Integer
        Public MOR_Date_Block_Outside As Boolean
        Public MOR_Drug_Desc As Boolean
        Public MOR_DrugName_As_Recv As Boolean
        Public MOR_Doctor As Boolean
        Public MOR_Expiry As Boolean
        Public MOR_Facility As Boolean
        Public MOR_Final_Cnt1 As Integer
        Public MOR_Final_Cnt2 As Integer
        Public MOR_Final_cnt3 As Integer
        Public MOR_Final_Image As String
        Public MOR_Final_ImageHeight As Integer
        Public MOR_Final_Next_Page As Boolean
        Public MOR_Final_PRN_Only As Boolean
        Public MOR_Final_Text1 As String
        Public MOR_Final_Text2 As String
        Public MOR_Final_Text3 As String
        Public MOR_Gender As Boolean
        Public MOR_Initials As String
        Public MOR_Instr_ASIS As Boolean
        Public MOR_Intake As String
        Public MOR_Int_Time_Date_Block_Qty As Integer
        Public MOR_Med_Date_Block_Qty As Integer
        Public MOR_Med_Grouping As Boolean
        Public MOR_Med_Photos As Boolean
        Public MOR_Med_Qty As Boolean
        Public MOR_Morning As String
        Public MOR_Noon As String
        Public MOR_Evening As String
        Public MOR_Bedtime As String
        Public MOR_NB_Title As String
        Public MOR_NDC As Boolean
        Public MOR_No_PRN As Boolean
        Public MOR_Non_Blister_ALL_Separate As Boolean
        Public MOR_Non_Blister_Each_Separate As Boolean
        Public MOR_Non_Blister_Apply_PRN As Boolean
        Public MOR_Orientation As String
        Public MOR_Pharm_Address As Boolean
        Public MOR_Photo As Boolean
        Public MOR_Logo As Boolean
        Public MOR_Prescriber As Boolean
        Public MOR_PRN_Date_Block As Boolean
        Public MOR_PRN_Separate_Page As Boolean
        Public MOR_PRN_Each_Separate_Page As Boolean
        Public MOR_PRN_Text As String
        Public MOR_PRN_Title As String
        Public MOR_Side_Effects As Boolean
        Public MOR_Start_End_Dates As Boolean
        Public MOR_X_Date_Block As Boolean
        Public MOR_RxNumber As Boolean
        Public MOR_Sig_Image As String
        Public MOR_Sig As List(Of String)
        Public MOR_Sig_Font As String
        Public MOR_Small_Font As Boolean
        Public MOR_Split_By_Time As Boolean
        Public MOR_Text_Unused As String
        Public MOR_Time_Format As Integer
        Public MOR_Title As String
        Public MOR_Top As List(Of String)
        Public MOR_Top_2 As List(Of String)
        Public MOR_Top_1_Image As String
        Public MOR_Top_2_Image As String
        Public MOR_Top_Font As String
        Public MOR_Top2_Font As String
        Public MOR_Main_Ind As Boolean
        Public MOR_Sort_Seq As Integer
        Public POS_Title As String
        Public POS_ALL_Meds As Boolean
        Public POS_Facility As Boolean
        Public POS_Main_Ind As Boolean
        Public POS_Fill_Date As Boolean
        Public POS_Batch_Exp As Boolean
        Public POS_Address As Boolean
        Public POS_Birth As Boolean
        Public POS_Gender As Boolean
        Public POS_Refills As Boolean
        Public POS_Photo As Boolean
        Public POS_Logo As Boolean
        Public POS_Split_By_PResc As Boolean
        Public POS_Qty As String
        Public POS_Instr_ASIS As Boolean
        Public POS_NDC As Boolean
        Public POS_RxType As Boolean
        Public POS_Side_Effects As Boolean
        Public POS_Allergies As Boolean
        Public POS_Start_End_Dates As Boolean
        Public POS_Med_Photos As Boolean
        Public POS_Sort As Integer
        Public POS_Top_1_Image As String
        Public POS_Top As List(Of String)
        Public POS_Top_Font As String
        Public POS_Bot_Image As String
        Public POS_Bot As List(Of String)
        Public POS_Bot_Font As String
        Public POC_Title As String
        Public POC_ALL_Meds As Boolean
        Public POC_Automatic As Boolean
        Public POC_Split_By_PResc As Boolean
        Public POC_Sort As Integer
        Public POC_Facility As Boolean
        Public POC_Fill_Date As Boolean
        Public POC_Address As Boolean
        Public POC_Birth As Boolean
        Public POC_Gender As Boolean
        Public POC_Photo As Boolean
        Public POC_Allergies As Boolean
        Public POC_Top_Image As String
        Public POC_Top As List(Of String)
        Public POC_Top_Font As String
        Public POC_Bot_Image As String
        Public POC_Bot As List(Of String)
        Public POC_Bot_Font As String
        Public MVR_All_Meds As Boolean
        Public MVR_Split_PAtient As Boolean
        Public MVR_TOP As List(Of String)
        Public MVR_BOT As List(Of String)
        Public MVR_Top_Font As String
        Public MVR_Bot_Font As String
        Public MVR_Top_Image As String
        Public MVR_Bot_Image As String
        Public MVR_Med_Sort As Integer
        Public MDC_TOP As List(Of String)
        Public MDC_BOT As List(Of String)
        Public MDC_Top_Font As String
        Public MDC_Bot_Font As String
        Public MDC_Top_Image As String
        Public MDC_Bot_Image As String
        Public Profile_TOP As List(Of String)
        Public Profile_BOT As List(Of String)
        Public Profile_Top_Font As String
        Public Profile_Bot_Font As String
        Public Profile_Top_Image As String
        Public Profile_Bot_Image As String
        Public PRN_Sheet_Automatic As Boolean
        Public PRN_Med_Sheet_TOP As List(Of String)
        Public PRN_Med_Sheet_BOT As List(Of String)
        Public PRN_Med_Sheet_Columns As List(Of String)
        Public PRN_Med_Sheet_Top_Font As String
        Public PRN_Med_Sheet_Bot_Font As String
        Public PRN_Med_Sheet_Top_Image As String
        Public PRN_Med_Sheet_Bot_Image As String
        Public PRN_Med_Sheet_ALL_Meds As Boolean
        Public Rxlist_TOP As List(Of String)
        Public Rxlist_BOT As List(Of String)
        Public RXlist_Top_Font As String
        Public Rxlist_Bot_Font As String
        Public Rxlist_Top_Image As String
        Public Rxlist_Bot_Image As String
        Public RXList_Location As Boolean
        Public RXList_Comments As Boolean
        Public RXList_Med_Sort As Integer
        Public SCR_CA1_Automatic As Boolean
        Public QOH_Title As String
        Public QOH_Address As Boolean
        Public QOH_Birth As Boolean
        Public QOH_Gender As Boolean
        Public QOH_Comments As Boolean
        Public QOH_Facility As Boolean
        Public QOH_Pharm_Address As Boolean
        Public QOH_Logo As Boolean
        Public QOH_Photo As Boolean
        Public QOH_Med_Photos As Boolean
        Public QOH_Drug_Desc As Boolean
        Public QOH_NDC As Boolean
        Public QOH_Presc As Boolean
        Public QOH_RxNumber As Boolean
        Public QOH_Ctrl_Subst As Integer
        Public QOH_CSA_Color As String
        Public QOH_Top_1_Image As String
        Public QOH_Top As List(Of String)
        Public QOH_Top_Font As String
        Public QOH_Bot_1_Image As String
        Public QOH_Bot As List(Of String)
        Public QOH_Bot_Font As String
    End Structure

    ''' <summary>
    ''' Links a SIG code to its text; both are strings and this type does not enforce unique codes.
    ''' </summary>
    Public Structure SIGS_Struc
        Public SIG As String
        Public Texte As String
    End Structure

    ''' <summary>
    ''' Hours and the delay are Strings, so they must be parsed before any arithmetic. The Display_
    ''' hours are stored separately from start_hour and end_hour, and schedule_color is an Integer.
    ''' </summary>
    Public Structure Schedule_struct
        Public schedule_name As String
        Public start_hour As String
        Public end_hour As String
        Public delay_hour As String
        Public schedule_day As String
        Public schedule_color As Integer
        Public Display_start_hour As String
        Public Display_end_hour As String
    End Structure

    ''' <summary>
    ''' Pack_Data is a single String, so any structured pack content travels here in serialised
    ''' form.
    ''' </summary>
    Public Structure Server_Pack_Data_Struc
        Public LTC As String
        Public PACK_GUID As String
        Public Pack_Data As String
        Public Date_Fin As String
        Public Status As String
    End Structure

    Public Structure Sets_Item_Struc
        Public Set_No As Integer
        Public Set_Name As String
    End Structure

    Public Structure Unit_Struct
        Public Unit_Id As Integer
        Public Unit_Name As String
    End Structure

    ''' <summary>
    ''' User record with the password as a String and one Boolean per permission; every permission
    ''' is False in a default instance.
    ''' </summary>
    Public Structure User
        Public Userid As String
        Public Password As String
        Public Admin As Boolean
        Public Reprint As Boolean
        Public Manual As Boolean
        Public Config As Boolean
        Public Meds As Boolean
    End Structure

    ''' <summary>
    ''' Result of an authentication attempt. Auth is the outcome and Message the accompanying text.
    ''' User_Info is a nested User held by value, so it is copied together with this structure.
    ''' </summary>
    Public Structure User_Auth
        Public Message As String
        Public Auth As Boolean
        Public User_Info As Non_SQL.User
    End Structure

    ''' <summary>
    ''' Link row between a unit and a user by their integer ids; nothing here stops many rows from
    ''' sharing either id.
    ''' </summary>
    Public Structure User_By_Unit_Struct
        Public Unit_Id As Integer
        Public User_Id As Integer
    End Structure

    ''' <summary>
    ''' Request and response record. The fields up to Parameters are filled before a call, and
    ''' Valid_Call through Return_Key hold the answer. Key_Status is a Char that stays Chr(0) until
    ''' set.
    ''' </summary>
    Public Structure Xmit_Key_Data_Struc
        Public Task As String
        Public Pharm_ID As String
        Public Pharm_Name As String
        Public Pharm_Phone As String
        Public CPU_Id As String
        Public In_Key As String
        Public Parameters As String
        Public Valid_Call As Boolean
        Public Key_Status As Char
        Public Return_Msg As String
        Public Return_Key As String
        Public Version As String
    End Structure

    ''' <summary>
    ''' Request and response record of similar shape. Processed_Ok and Status_Active default to
    ''' False, so an instance that was never filled reads as not processed.
    ''' </summary>
    Public Structure Xmit_Stats_Data_Struc
        Public Task As String
        Public Parameters As String
        Public Processed_Ok As Boolean
        Public Status_Active As Boolean
        Public Version As String
        Public Return_Msg As String
        Public Pharm_Name As String
        Public Pharm_Phone As String
        Public DEA As String
    End Structure

End Class

''' <summary>
''' Holds no state: the constructor does nothing and the three functions only read the current
''' process, so one instance can be reused for repeated checks.
''' </summary>
Public Class Admin_User
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Returns True when either the group check or the process check passes, and False otherwise.
    ''' </summary>
    Public Function Valid_Admin_User() As Boolean

        Dim Valid_Usr As Boolean
        ' VB Or evaluates both operands. IsUserInAdminGroup therefore always runs, and any
        ' Win32Exception it throws reaches the caller even when IsRunAsAdmin would have returned
        ' True.
        If IsUserInAdminGroup() = True Or IsRunAsAdmin() = True Then
            Valid_Usr = True
        Else
            Valid_Usr = False
        End If
        Return Valid_Usr

    End Function
    ''' <summary>
    ''' When the process runs with a limited token, this method tests the linked full token instead.
    ''' A member of Administrators who has not elevated therefore still gets True. It throws
    ''' Win32Exception when a native call fails.
    ''' </summary>
    Public Function IsUserInAdminGroup() As Boolean
        ' Mono has no advapi32 token calls: only the process token (IsRunAsAdmin) is asked there.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Return False

        ' Outputs of the native calls start as Nothing or zero, so the Finally block can tell
        ' which ones were actually created.
        Dim fInAdminGroup As Boolean = False
        Dim hToken As SafeTokenHandle = Nothing
        Dim hTokenToCheck As SafeTokenHandle = Nothing
        Dim pElevationType As IntPtr = IntPtr.Zero
        Dim pLinkedToken As IntPtr = IntPtr.Zero
        Dim cbSize As Integer = 0


        ' All native work sits inside Try, so the Finally block runs whether the method returns
        ' normally or throws at any step.
        Try

            ' Open the access token of the current process for query and duplicate.
            If Not NativeMethod.OpenProcessToken(Process.GetCurrentProcess().Handle, TokenAccessLevels.Query Or TokenAccessLevels.Duplicate, hToken) Then
                ' GetLastWin32Error gives the code of the failed call because the declarations use
                ' SetLastError:=True; the exception carries that code and its system message.
                Throw New Win32Exception(Marshal.GetLastWin32Error())
            End If

            ' Determine whether system is running Windows Vista or later operating 
            ' systems (major version >= 6) because they support linked tokens, but 
            ' previous versions (major version < 6) do not.
            If Environment.OSVersion.Version.Major >= 6 Then

                ' Running Windows Vista or later (major version >= 6). 
                ' Determine token type: limited, elevated, or default. 

                ' Allocate a buffer for the elevation type information.
                cbSize = 4
                ' cbSize is 4 because the elevation type is read back as a single 32-bit value
                ' with ReadInt32.
                pElevationType = Marshal.AllocHGlobal(cbSize)
                If pElevationType = IntPtr.Zero Then
                    Throw New Win32Exception(Marshal.GetLastWin32Error())
                End If

                ' Retrieve token elevation type information.
                If Not NativeMethod.GetTokenInformation(hToken, TOKEN_INFORMATION_CLASS.TokenElevationType, pElevationType, cbSize, cbSize) Then
                    ' cbSize is passed both as the buffer length and as the ByRef returned length,
                    ' so after the call it holds the number of bytes written. It is reset before
                    ' the next query for that reason.
                    Throw New Win32Exception(Marshal.GetLastWin32Error())
                End If

                ' Marshal the TOKEN_ELEVATION_TYPE enum from native to .NET.
                Dim elevType As TOKEN_ELEVATION_TYPE = CType(Marshal.ReadInt32(pElevationType), TOKEN_ELEVATION_TYPE)

                ' If limited, get the linked elevated token for further checks.
                If elevType = TOKEN_ELEVATION_TYPE.TokenElevationTypeLimited Then
                    ' Allocate a buffer for the linked token.
                    cbSize = IntPtr.Size
                    ' Only TokenElevationTypeLimited (value 3) reaches this branch. Default (1)
                    ' and Full (2) leave hTokenToCheck as Nothing, and the duplicate step below
                    ' handles them. The buffer is IntPtr.Size bytes, which is 4 in a 32-bit
                    ' process and 8 in a 64-bit one, matching the handle read back with
                    ' ReadIntPtr.
                    pLinkedToken = Marshal.AllocHGlobal(cbSize)
                    If pLinkedToken = IntPtr.Zero Then
                        Throw New Win32Exception(Marshal.GetLastWin32Error())
                    End If

                    ' Get the linked token.
                    If Not NativeMethod.GetTokenInformation(hToken, TOKEN_INFORMATION_CLASS.TokenLinkedToken, pLinkedToken, cbSize, cbSize) Then
                        ' On success the buffer holds a new handle to the linked token, which this
                        ' method now owns and must close.
                        Throw New Win32Exception(Marshal.GetLastWin32Error())
                    End If

                    ' Marshal the linked token value from native to .NET.
                    Dim hLinkedToken As IntPtr = Marshal.ReadIntPtr(pLinkedToken)
                    ' Wrapping the raw handle gives ownership to SafeTokenHandle, so the Close in
                    ' Finally releases the linked token through CloseHandle. The pLinkedToken
                    ' buffer that held the value is freed separately.
                    hTokenToCheck = New SafeTokenHandle(hLinkedToken)
                End If
            End If

            ' CheckTokenMembership requires an impersonation token. If we cannot get a
            ' linked impersonation token (because the current process is not elevated), 
            ' then duplicate the primary token to an impersonation token.
            If hTokenToCheck Is Nothing Then
                ' Reached on systems below major version 6 and for Default or Full tokens.
                ' SecurityIdentification is value 1 of SECURITY_IMPERSONATION_LEVEL, which is
                ' enough for a membership query. The marshaller creates the new SafeTokenHandle
                ' through its parameterless constructor.
                If Not NativeMethod.DuplicateToken(hToken, SECURITY_IMPERSONATION_LEVEL.SecurityIdentification, hTokenToCheck) Then
                    Throw New Win32Exception(Marshal.GetLastWin32Error())
                End If
            End If

            ' Check if the token to be checked contains admin SID.
            ' http://www.microsoft.com/technet/security/advisory/953262.mspx:
            ' "When a local administrator account is validated, Windows will use the SID 
            ' for the local Administrators group, rather than the local Administrator 
            ' account's SID, in the access token thus preventing access to objects which 
            ' use a modified DACL."
            Using id As New WindowsIdentity(hTokenToCheck.DangerousGetHandle())
                ' The WindowsIdentity is disposed by the Using block, apart from hTokenToCheck,
                ' which the Finally block closes.
                Dim principal As New WindowsPrincipal(id)
                ' IsInRole tests membership in the local built-in Administrators group against the
                ' chosen token. For a limited process, that token is the elevated linked one.
                fInAdminGroup = principal.IsInRole(WindowsBuiltInRole.Administrator)
            End Using

            ' A Return inside Try still runs the Finally block before the value reaches the
            ' caller.
            Return fInAdminGroup

        Finally

            ' Centralized cleanup for all allocated resources.
            If hToken IsNot Nothing Then
                ' Close runs ReleaseHandle, which calls CloseHandle on the native token; setting
                ' the variable to Nothing afterwards only clears the local reference.
                hToken.Close()
                hToken = Nothing
            End If
            If hTokenToCheck IsNot Nothing Then
                ' Closes whichever token the earlier steps produced, either the linked token or
                ' the duplicate.
                hTokenToCheck.Close()
                hTokenToCheck = Nothing
            End If

            If pElevationType <> IntPtr.Zero Then
                ' Buffers from AllocHGlobal are not garbage collected and must be freed with
                ' FreeHGlobal. The zero check skips buffers that were never allocated, for example
                ' below major version 6 or when the token was not limited.
                Marshal.FreeHGlobal(pElevationType)
                pElevationType = IntPtr.Zero
            End If

            If pLinkedToken <> IntPtr.Zero Then
                Marshal.FreeHGlobal(pLinkedToken)
                pLinkedToken = IntPtr.Zero
            End If

        End Try

    End Function
    ''' <summary>
    ''' Asks only about the identity of the current process token, so for a limited token the result
    ''' can differ from IsUserInAdminGroup, which looks at the linked token. No advapi32 calls are
    ''' made here, so this check also runs where the group check returns False early.
    ''' </summary>
    Public Function IsRunAsAdmin() As Boolean

        Dim principal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Return principal.IsInRole(WindowsBuiltInRole.Administrator)

    End Function
End Class

''' <summary>
''' Values start at 1, so Full is 2 and Limited is 3. The order must stay as it is, because the
''' ReadInt32 result is cast straight to this enum.
''' </summary>
Friend Enum TOKEN_ELEVATION_TYPE
    TokenElevationTypeDefault = 1
    TokenElevationTypeFull
    TokenElevationTypeLimited
End Enum

''' <summary>
''' Values start at 0 with SecurityAnonymous, so SecurityIdentification is 1. The number is passed
''' unchanged to DuplicateToken, so the order must stay as it is.
''' </summary>
Friend Enum SECURITY_IMPERSONATION_LEVEL
    SecurityAnonymous
    SecurityIdentification
    SecurityImpersonation
    SecurityDelegation
End Enum

''' <summary>
''' Owns a native token handle and closes it on Close, on Dispose or when finalised. The base class
''' treats 0 and -1 as invalid, so ReleaseHandle is not called for a handle that never opened.
''' </summary>
Friend Class SafeTokenHandle
    Inherits SafeHandleZeroOrMinusOneIsInvalid

    ''' <summary>
    ''' The interop marshaller uses this parameterless constructor to create the object for ByRef
    ''' SafeTokenHandle outputs such as hToken from OpenProcessToken; True marks the handle as owned
    ''' and to be released.
    ''' </summary>
    Private Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>
    ''' Wraps a handle obtained as a raw IntPtr, here the linked token read from unmanaged memory.
    ''' SetHandle takes ownership, so the same handle must not be closed anywhere else.
    ''' </summary>
    Friend Sub New(handle As IntPtr)
        MyBase.New(True)
        Me.SetHandle(handle)
    End Sub

    ''' <summary>
    ''' Declared on this class so that ReleaseHandle can call it; SetLastError keeps a failure code
    ''' readable.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Friend Shared Function CloseHandle(handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The CloseHandle result tells the runtime whether the release succeeded, and the SafeHandle
    ''' base class calls this at most once per instance.
    ''' </summary>
    Protected Overrides Function ReleaseHandle() As Boolean
        Return CloseHandle(handle)
    End Function

End Class

Friend Structure TOKEN_MANDATORY_LABEL
    Dim Label As SID_AND_ATTRIBUTES
End Structure
Friend Structure TOKEN_ELEVATION
    Dim TokenIsElevated As Int32
End Structure
Friend Structure SID_AND_ATTRIBUTES
    Dim Sid As IntPtr
    Dim Attributes As Int32
End Structure

''' <summary>
''' Token information classes of GetTokenInformation, at their native values.
''' </summary>
Friend Enum TOKEN_INFORMATION_CLASS
    ''' <summary>
    ''' IsUserInAdminGroup queries only these two classes, and each value is passed unchanged to
    ''' GetTokenInformation.
    ''' </summary>
    TokenElevationType = 18
    TokenLinkedToken = 19
End Enum

''' <summary>
''' The advapi32 token calls of the administrator check.
''' </summary>
Friend Class NativeMethod
    ''' <summary>
    ''' hToken is a ByRef SafeTokenHandle, so the marshaller creates the handle object and fills it.
    ''' On failure the function returns False with the last error set.
    ''' </summary>
    <DllImport("advapi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Shared Function OpenProcessToken(hProcess As IntPtr, desiredAccess As TokenAccessLevels, ByRef hToken As SafeTokenHandle) As Boolean
    End Function

    ''' <summary>
    ''' pTokenInfo is a caller-allocated unmanaged buffer of tokenInfoLength bytes. returnLength
    ''' reports the bytes written or, when the buffer is too small, the size needed.
    ''' </summary>
    <DllImport("advapi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Shared Function GetTokenInformation(hToken As SafeTokenHandle, tokenInfoClass As TOKEN_INFORMATION_CLASS, pTokenInfo As IntPtr, tokenInfoLength As Integer, ByRef returnLength As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Makes an impersonation token from an existing primary token at the given level and returns
    ''' the new owned handle in DuplicateTokenHandle.
    ''' </summary>
    <DllImport("advapi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Shared Function DuplicateToken(ExistingTokenHandle As SafeTokenHandle, ImpersonationLevel As SECURITY_IMPERSONATION_LEVEL, ByRef DuplicateTokenHandle As SafeTokenHandle) As Boolean
    End Function
End Class
