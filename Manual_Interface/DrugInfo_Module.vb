' Declares shared constants and module-wide mutable state for drug information and intake
' scheduling. It covers weekday labels, numeric schedule option codes, lists of drug record
' fields, and per-slot (AM, PM, SP, HS) date, intake and HOA lists. Every field is Public or
' Private module state, so values persist across calls until reassigned or cleared.
Imports Common
Imports Common.Non_SQL
Imports System.Data.SqlClient

Partial Module DrugInfo_Module

	''' <summary>
	''' Abbreviations are two letters wrapped in parentheses, e.g. "(MO)".
	''' </summary>
	Public Const Mon_Abbrev As String = "(MO)", Tue_Abbrev As String = "(TU)", Wed_Abbrev As String = "(WE)", Thu_Abbrev As String = "(TH)"
    Public Const Fri_Abbrev As String = "(FR)", Sat_Abbrev As String = "(SA)", Sun_Abbrev As String = "(SU)"
    Public Const Sun_Full As String = "Sunday", Mon_Full As String = "Monday", Tue_Full As String = "Tuesday", Wed_Full As String = "Wednesday"
    Public Const Thu_Full As String = "Thursday", Fri_Full As String = "Friday", Sat_Full As String = "Saturday"

    ''' <summary>
    ''' Codes 0 to 14 run without gaps across these declarations. The weekday codes are
    ''' Sunday-first, so Chk_Wed (11) minus Chk_Sun (8) gives 3, matching DayOfWeek.Wednesday.
    ''' </summary>
    Public Const Chk_EveryDay As Integer = 0, Chk_Ev_Oth_Day As Integer = 1, Chk_Ev_xx_days As Integer = 2
    ''' <summary>
    ''' The validity flags default to False until set.
    ''' </summary>
    Public Valid_AM_Custom_dates As Boolean, Valid_PM_Custom_dates As Boolean, Valid_SP_Custom_dates As Boolean, Valid_HS_Custom_dates As Boolean, Cur_Intake_No As Integer = 0
    Public Const Chk_Mth_1 As Integer = 3, Chk_Mth_2 As Integer = 4, Chk_Odd As Integer = 5, Chk_Even As Integer = 6
    Public Const Chk_Custom As Integer = 7
    Public Const Chk_Sun As Integer = 8, Chk_Mon As Integer = 9, Chk_Tue As Integer = 10, Chk_Wed As Integer = 11, Chk_Thu As Integer = 12, Chk_Fri As Integer = 13, Chk_Sat As Integer = 14
    Public NDC_Data_Changes As Boolean
    ''' <summary>
    ''' These have no initializer, so they start as Nothing rather than an empty string.
    ''' </summary>
    Public Orig_Batch As String, Orig_Expiry As String, Orig_Drug_Name As String, Orig_NDC As String
    Public Const Nb_Possible_Times As Integer = 14

    Public Intake_Time As String
    Public Const Custom_Desc As String = "Custom..."
    ''' <summary>
    ''' The doubled quotes escape, so the value includes the quote marks: "As Received" with quotes.
    ''' </summary>
    Public Const As_Received_Desc As String = """As Received"""
    Private Abbrev As String = ""
    Public Intake_Error As String = "", Other_Text_Error As String = ""


    ''' <summary>
    ''' Each of the thirteen Rx lists starts empty and is shared by all callers of the module.
    ''' </summary>
    Public Rx_Name As List(Of String) = New List(Of String)
    Public Rx_Description As List(Of String) = New List(Of String)
    Public Rx_NDC As List(Of String) = New List(Of String)
    Public Rx_Form As List(Of String) = New List(Of String)
    Public RxBatch As List(Of String) = New List(Of String)
    Public RxExpiry As List(Of String) = New List(Of String)
    Public Rx_Side_Effects As List(Of String) = New List(Of String)
    Public Rx_Mfg As List(Of String) = New List(Of String)
    Public RX_Brand As List(Of String) = New List(Of String)
    Public RxGeneric As List(Of String) = New List(Of String)
    Public RX_Imprint As List(Of String) = New List(Of String)
    Public RX_Caution As List(Of String) = New List(Of String)
    Public Rx_Spc_Process As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Private, so only code inside this module can read or change the ignore list.
    ''' </summary>
    Private DrugInfo_Ignore_List As List(Of String) = New List(Of String)

    ''' <summary>
    ''' One date list per intake slot, all starting empty.
    ''' </summary>
    Public Selected_Dates_AM As List(Of Date) = New List(Of Date)
    Public Selected_Dates_PM As List(Of Date) = New List(Of Date)
    Public Selected_Dates_SP As List(Of Date) = New List(Of Date)
    Public Selected_Dates_HS As List(Of Date) = New List(Of Date)
    Public AM_Intake_List As List(Of String) = New List(Of String)
    Public PM_Intake_List As List(Of String) = New List(Of String)
    Public SP_Intake_List As List(Of String) = New List(Of String)
    Public HS_Intake_List As List(Of String) = New List(Of String)
    'Processed HOA dates:
    Public AM_HOA_List As List(Of String) = New List(Of String)
    Public PM_HOA_List As List(Of String) = New List(Of String)
    Public SP_HOA_List As List(Of String) = New List(Of String)
    Public HS_HOA_List As List(Of String) = New List(Of String)

    Public Instruction_List As List(Of String) = New List(Of String)
    Public Lng_Instruction_List As List(Of String) = New List(Of String)
    Public SPC_Process_List As List(Of String) = New List(Of String)

    Private Yan As Yandex = New Yandex

    ''' <summary>
    ''' With no initializer, the structure's members hold their type defaults.
    ''' </summary>
    Private NDC_Data As NDCData_Struc
    Public SPC_Process_Full As String = "", AM_HOA_Full As String = "", PM_HOA_Full As String = "", SP_HOA_Full As String = "", HS_HOA_Full As String = ""

    Public Split_SIG_Index As Integer = 0, Last_Scrolling_Index As Integer = 0
    ''' <summary>
    ''' Now() is evaluated when the module's fields are first initialized, not when the program is
    ''' compiled.
    ''' </summary>
    Public Last_NDCDB_Upd As Date = Now()

    Public Changes_Made As Boolean = False
    ''' <summary>
    ''' VB date literals are month/day/year regardless of locale, so this is January 1, 2100.
    ''' </summary>
    Public Const Invalid_Date As Date = #1/1/2100#
    Public eMAR_Patient As Boolean = False
End Module
