' Declares the shared state that Form1's other parts work from: a set of column indexes, view and
' edit flags, keyword lists for each layout section, pick lists for justification, fonts, dates,
' formats and styles, default pharmacy text, and data, dialog and connection objects. Field
' initializers run before the constructor body, so every list and object here exists by the time
' InitializeComponent is called. The constructor does nothing beyond InitializeComponent, and
' Dispose releases the designer components before handing off to the base form.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Net.Dns
Imports System.Security.Cryptography
Imports System.Data.SQLite
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private C_Info As Integer = 0
    ''' <summary>
    ''' Together with C_Info these thirteen indexes cover 0 to 12 with no gaps; each value must stay
    ''' distinct, since two names sharing a number would address the same position.
    ''' </summary>
    Private LocXColumn As Integer = 1
    Private LocYColumn As Integer = 2
    Private C_MaxWidth As Integer = 3
    Private C_Font_Nm As Integer = 4
    Private C_Font_Sz As Integer = 5
    Private C_Font_St As Integer = 6
    Private C_Justify As Integer = 7
    Private C_Format As Integer = 8
    Private C_Texte As Integer = 9
    Private C_Sample As Integer = 10
    Private C_CellWidth As Integer = 11
    Private C_Title As Integer = 12
    ''' <summary>
    ''' Starts as the one-letter code "S", so any comparison against it must use the same
    ''' single-letter codes.
    ''' </summary>
    Private Cur_View As String = "S"
    Private In_edit_Mode As Boolean = False

    ''' <summary>
    ''' Starts empty, with HdrPos_TP at zero, so nothing can be read from it until entries are
    ''' added.
    ''' </summary>
    Private HdrPos As New List(Of Integer)
    Private HdrPos_TP As Integer = 0

    ''' <summary>
    ''' VB array bounds are upper indexes, so this is 101 by 101 strings, indexed 0 to 100 in each
    ''' dimension, all Nothing until assigned.
    ''' </summary>
    Private Box_Ltp(100, 100) As String
    ''' <summary>
    ''' These three arrays share the upper bound 4, giving five slots each, so one index from 0 to 4
    ''' addresses all of them; Intake_Index starts at 0, inside that range.
    ''' </summary>
    Private IntakeTimeLongLabels(4) As String
    Private TP_Short(4) As String
    Private Intake_Time_Icons(4) As Image

    Private Intake_Index As Integer = 0
    Private FileID As String = "12345"
    Private Serial_No As String = "23423-312313"
    ''' <summary>
    ''' Today() is evaluated as the form is constructed and carries a midnight time part, so both
    ''' dates hold the construction day.
    ''' </summary>
    Private CustDate As DateTime = Today()
    Private Fill_Date As DateTime = Today()
    Private Langue As String = "EN"

    ''' <summary>
    ''' Xpos_Start has four zeroed slots (0 to 3), matching the four values in Xpos_End, so the two
    ''' can be read by the same index.
    ''' </summary>
    Public Xpos_Start(3) As Integer
    Public Xpos_End() As Integer = {222, 196, 196, 196}

    ''' <summary>
    ''' Each StringFormat starts with default settings; being Public, a change to one is seen by
    ''' every user of that field.
    ''' </summary>
    Public Generic_Orient As StringFormat = New StringFormat
    Public Center_Orient As StringFormat = New StringFormat
    Public Left_Orient As StringFormat = New StringFormat
    Public Right_Orient As StringFormat = New StringFormat
    Private _instructionText As String = ""
    ''' <summary>
    ''' Starts with no columns or rows.
    ''' </summary>
    Private Info_DS As DataTable = New DataTable
    Private Custom_Sets As New List(Of Custom_Sets_Struc)
    ''' <summary>
    ''' Built from the application's command-line arguments while the form is being created, so
    ''' those arguments are read once per Form1 instance.
    ''' </summary>
    Private Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    ''' <summary>
    ''' Dim at class level makes these fields Private, like the declarations around them.
    ''' </summary>
    Dim Cmn_Nonsql As New Common.Non_SQL
    Dim ofd As New OpenFileDialog
    ''' <summary>
    ''' Created without a connection string, so one has to be assigned before the connection is
    ''' opened.
    ''' </summary>
    Private SQLconnect As New SQLiteConnection


    ''' <summary>
    ''' Five section codes; the keyword arrays below are named after them, with PRNBL's list named
    ''' lPRN_Info.
    ''' </summary>
    Private lSections() As String = {"TOPHD", "HDR1", "HDR2", "BLIST", "PRNBL"}
    ''' <summary>
    ''' Keyword list for the TOPHD section; several entries such as DEA# and the pharmacy and
    ''' patient fields also appear in the other lists.
    ''' </summary>
    Private lTOPHD_Info() As String = {"ZENTAZA_LOGO", "LOGO", "IMAGE", "PHOTOID", "PHARMNAME",
                                "FILEID", "PATIENTNAME",
                                "LNI_FN", "LN_FNI", "FN_LNI", "FNI_LN", "FN_LN",
                                "SERIAL", "DATEDAY", "DATE", "DAY", "FILL_DATE", "DATE_TODAY", "TEXT", "MEDQTY",
                                "MED_NB", "TP", "TP_TEXT", "TP_ICON", "EXPIRY", "DEA#",
                                "PHARMADR1", "PHARMADR2", "PHARMPHONE", "PHARMFAX", "PHARMADR12", "PHARMADR3", "PHARMCSZ", "PHARMACIST",
                                 "OTHER", "ALLERGIES", "DIAGNOSIS",
                                "FACILNAME", "FACILADR1", "FACILADR2", "FACILADR12", "FACILADR3",
                                "PATIENTADR1", "PATIENTADR2", "PATIENTADR12", "PATIENTADR3", "PATIENTCSZ", "PATIENTBIRTH", "PATIENTPHONE", "PATIENT_GENDER", "ROOMBED",
                                "EMAR_2D", "GENOA_2D", "RXNOS_2D",
                                "PATIENT_DOCTOR", "DR_ADR1", "DR_ADR2", "DR_CITY", "DR_STATE", "DR_ZIP", "DR_PHONE"}
    ''' <summary>
    ''' Keyword list for HDR1; it offers RXINSTR, which HDR2 lacks.
    ''' </summary>
    Private lHDR1_Info() As String = {"RXNO",
                                      "RXNAME", "RXDESC", "RXMF",
                                      "RXNDC", "NDC_CUSTOM1", "NDC_CUSTOM2", "NDC_CUSTOM3",
                                      "RXEXPIRY", "RXBATCH", "RXQTY", "REFILLS",
                                      "RXINSTR", "RXPRESC",
                                      "RXAM", "RXPM", "RXSP", "RXHS",
                                      "RXIMPRINT", "DEA#", "RXBRAND", "RX_GENERIC",
                                      "RX_MAIN_IND", "RX_HOA", "RX_PHOTO",
                                      "RXFORM", "RXTAG", "RXSIDE_EFF", "ORIG_RX_DATE",
                                      "CSA_SCHED", "TOT_RXQTY",
                                      "TEXT1", "TEXT2", "TEXT3",
                                      "CUSTOM1", "CUSTOM2", "CUSTOM3",
                                      "--CAUTION--", "HD_GROUP", "HD_YESNO"}
    ''' <summary>
    ''' Same as HDR1 except RXINSTR is absent and "--INSTR_INFO--" is added before HD_GROUP.
    ''' </summary>
    Private lHDR2_Info() As String = {"RXNO",
                                      "RXNAME", "RXDESC", "RXMF",
                                      "RXNDC", "NDC_CUSTOM1", "NDC_CUSTOM2", "NDC_CUSTOM3",
                                      "RXEXPIRY", "RXBATCH", "RXQTY", "REFILLS",
                                      "RXPRESC",
                                      "RXAM", "RXPM", "RXSP", "RXHS",
                                      "RXIMPRINT", "DEA#", "RXBRAND", "RX_GENERIC",
                                      "RX_MAIN_IND", "RX_HOA", "RX_PHOTO",
                                      "RXFORM", "RXTAG", "RXSIDE_EFF", "ORIG_RX_DATE",
                                      "CSA_SCHED", "TOT_RXQTY",
                                      "TEXT1", "TEXT2", "TEXT3",
                                      "CUSTOM1", "CUSTOM2", "CUSTOM3",
                                      "--CAUTION--", "--INSTR_INFO--", "HD_GROUP", "HD_YESNO"}
    ''' <summary>
    ''' Keyword list for BLIST; it ends with CELL_NO, NO_MEDS, RXNOS_2D and EMAR_2D.
    ''' </summary>
    Private lBLIST_Info() As String = {"MEDFONT", "LOGO", "IMAGE", "PHOTOID", "PHARMNAME",
                                  "FILEID", "PATIENTNAME",
                                  "LNI_FN", "LN_FNI", "FN_LNI", "FNI_LN", "FN_LN",
                                  "SERIAL", "DATEDAY", "DATE", "DAY", "FILL_DATE", "DATE_TODAY", "TEXT", "MEDQTY",
                                  "TP", "TP_TEXT", "TP_ICON", "EXPIRY", "DEA#",
                                  "PHARMADR1", "PHARMADR2", "PHARMPHONE", "PHARMFAX", "PHARMADR12", "PHARMADR3", "PHARMCSZ", "PHARMACIST",
                                   "OTHER", "ALLERGIES", "DIAGNOSIS",
                                  "FACILNAME", "FACILADR1", "FACILADR2", "FACILADR12", "FACILADR3",
                                  "PATIENTADR1", "PATIENTADR2", "PATIENTADR12", "PATIENTADR3", "PATIENTCSZ", "PATIENTBIRTH", "PATIENTPHONE", "PATIENT_GENDER", "ROOMBED",
                                  "CELL_NO", "NO_MEDS",
                                  "RXNOS_2D", "EMAR_2D"}
    ''' <summary>
    ''' Keyword list for PRNBL; it shares most of BLIST's entries but adds DRUGNAME, lists SERIAL
    ''' twice and omits NO_MEDS and RXNOS_2D.
    ''' </summary>
    Private lPRN_Info() As String = {"MEDFONT", "LOGO", "IMAGE", "PHOTOID", "PHARMNAME",
                                  "FILEID", "PATIENTNAME",
                                  "LNI_FN", "LN_FNI", "FN_LNI", "FNI_LN", "FN_LN",
                                  "SERIAL", "DATEDAY", "DATE", "DAY", "FILL_DATE", "DATE_TODAY", "TEXT", "MEDQTY",
                                  "TP", "TP_TEXT", "TP_ICON", "EXPIRY", "DEA#",
                                  "PHARMADR1", "PHARMADR2", "PHARMPHONE", "PHARMFAX", "PHARMADR12", "PHARMADR3", "PHARMCSZ", "PHARMACIST",
                                   "OTHER", "ALLERGIES", "DIAGNOSIS",
                                  "FACILNAME", "FACILADR1", "FACILADR2", "FACILADR12", "FACILADR3",
                                  "PATIENTADR1", "PATIENTADR2", "PATIENTADR12", "PATIENTADR3", "PATIENTCSZ", "PATIENTBIRTH", "PATIENTPHONE", "PATIENT_GENDER", "ROOMBED",
                                  "SERIAL", "CELL_NO", "DRUGNAME", "EMAR_2D"}
    ''' <summary>
    ''' Justification choices for ordinary fields.
    ''' </summary>
    Private lJustify() As String = {"LEFT", "RIGHT", "CENTER", "RM-10", "RM", "RM-5"}
    ''' <summary>
    ''' The same six choices in the same order plus BOX at index 6, so indexes 0 to 5 mean the same
    ''' in both lists.
    ''' </summary>
    Private lJustify_Logo() As String = {"LEFT", "RIGHT", "CENTER", "RM-10", "RM", "RM-5", "BOX"}
    ''' <summary>
    ''' Font family names as plain strings; the last two are barcode symbology names rather than
    ''' text faces.
    ''' </summary>
    Private lFontName() As String = {"Arial", "Arial Narrow", "News Gothic Condensed",
                                     "Bodoni MT", "Broadway", "Calibri", "Calisto MT", "Cambria",
                                     "Century", "Candara", "Century Gothic", "Comic Sans MS", "Courier New",
                                     "Franklin Gothic Medium", "Gabriola", "Garugi", "Garamond", "Georgia", "Impact",
                                     "Lucida Console", "Lucida Handwriting Italic", "Lucida Sans Unicode",
                                     "Microsoft Sans Serif", "News Gothic MT",
                                     "Palatino Linotype", "Tahoma", "Times New Roman", "Trebuchet MS", "Verdana",
                                     "3_of_9", "Code 128"}
    ''' <summary>
    ''' Starts empty and is separate from Date_Format_Code below.
    ''' </summary>
    Private Date_Format_List As New List(Of String)
    ''' <summary>
    ''' These are .NET custom date format strings: ddd and dddd give the short and full day name,
    ''' MMM and MMMM the short and full month name, and "/" is replaced by the current culture's
    ''' date separator, so output changes with culture.
    ''' </summary>
    Private Date_Format_Code() As String = {"MMM dd", "MMM-dd, yyyy", "MMMM dd", "MMMM dd, yyyy",
                                    "ddd MMM-dd", "ddd MMM-dd, yyyy", "ddd MMMM dd", "ddd MMMM dd, yyyy",
                                    "dddd MMM-dd", "dddd MMM-dd, yyyy", "dddd MMMM dd", "dddd MMMM dd, yyyy",
                                    "yyyy/MM/dd", "MM/dd/yyyy", "dd/MM/yyyy",
                                    "ddd yyyy/MM/dd", "dddd yyyy/MM/dd",
                                    "ddd MM/dd/yyyy", "dddd MM/dd/yyyy",
                                    "ddd dd/MM/yyyy", "dddd dd/MM/yyyy",
                                    "ddd", "dddd", "ddd dd", "dddd dd",
                                    "ddd dd/MM", "dddd dd/MM", "ddd MM/dd", "dddd MM/dd",
                                    "MMM-dd ddd", "MMM-dd, yyyy ddd", "MMMM-dd ddd", "MMMM dd, yyyy ddd",
                                    "MMM-dd dddd", "MMM-dd, yyyy dddd", "MMMM dd dddd", "MMMM dd, yyyy dddd",
                                    "yyyy/MM/dd ddd", "yyyy/MM/dd dddd",
                                    "MM/dd/yyyy ddd", "MM/dd/yyyy dddd",
                                    "dd/MM/yyyy ddd", "dd/MM/yyyy dddd",
                                    "dd ddd", "dd dddd", "dd/MM ddd", "dd/MM dddd",
                                    "MM/dd ddd", "MM/dd dddd"}
    ''' <summary>
    ''' Index 0 is an empty string, so the first choice in each of these two lists means no extra
    ''' formatting.
    ''' </summary>
    Private lFormatRXFields() As String = {"", "CAPS"}
    Private lFormatBarcode_Font() As String = {"", "NO_HR"}
    Private lFormat_2D_Cell() As String = {"2_COLUMNS", "3_COLUMNS"}
    ''' <summary>
    ''' Three style names, starting with REGULAR.
    ''' </summary>
    Private lFontStyle() As String = {"REGULAR", "BOLD", "ITALIC"}
    ''' <summary>
    ''' Twelve sizes from 15 to 70 in steps of 5, held as strings, so they must be parsed before any
    ''' arithmetic.
    ''' </summary>
    Private lMedPHotoSize() As String = {"15", "20", "25", "30", "35", "40", "45", "50", "55", "60", "65", "70"}

    ''' <summary>
    ''' Four widths matching the four slots of Xpos_End; index 0 is larger in both arrays, 210 here
    ''' against 222 there.
    ''' </summary>
    Private Blister_Width() As Integer = {210, 193, 193, 193}
    ''' <summary>
    ''' Default pharmacy text fields that the form starts with.
    ''' </summary>
    Private pharmName As String = "Pharmacy_Name"
    Private pharmAdr1 As String = "Pharm_Address1"
    Private pharmAdr2 As String = "Pharm_Address2"
    Private pharmCity As String = "Pharm_City"
    Private pharmState As String = "ST"
    Private pharmZip As String = "90210"
    Private pharmPhone As String = "(555) 555-5555"
    Private pharmacist As String = "Pharmacist_Name"
    Private pharm_DEA As String = "DEA#"
    Private pharm_Fax As String = "(999) 999-9999"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose runs even if disposing the components throws.
        Try
            ' components stays Nothing when the designer added no components, and when disposing
            ' is False (finalizer path) managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
