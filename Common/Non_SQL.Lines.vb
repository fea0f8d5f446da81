Imports System.Globalization

Partial Public Class Non_SQL

    ''' <summary>
    ''' Patient_Info_Struc fields that DetailedCompare leaves to the address comparison.
    ''' </summary>
    Public Const ColName_City As String = "CITY"
    Public Const ColName_State As String = "STATE"
    Public Const ColName_Zip As String = "ZIP"

    ''' <summary>
    ''' Drug forms that always go in the pack (Std_Drug_Forms_Desc by the same index).
    ''' </summary>
    Public Std_Drug_Forms() As String = {"TAB", "CAP"}
    Public Std_Drug_Forms_Desc() As String = {"Tablet", "Capsule"}

    ''' <summary>
    ''' Columns the Rx list can print; index 15 (NOTES) is the wide last column.
    ''' </summary>
    Public Rx_List_Avail_Fields() As String = {"MFG", "ORIG RX DATE", "RX NO", "MAIN IND", "NDC", "DRUG FORM", "PRESCRIBER",
        "BATCH", "EXPIRY", "DRUG NAME", "SIZE", "DISP QTY", "ORIG QTY", "INDICATION", "CYCLE", "NOTES"}

    ''' <summary>
    ''' Port of the asynchronous socket (file transfer) service, and the tunnel URL that is the
    ''' default Zentaza_Service_URL (reached here through the web stand-in as http_proxy).
    ''' </summary>
    Public Const Port_Async_Socket As Integer = 51489
    Public URL_Ngrok As String = "https://zentaza.ngrok.example/Service1.asmx"

    Private Shared ReadOnly Date_Formats() As String = {"yyMMdd", "yyyyMMdd", "yyyy-MM-dd", "yyyy/MM/dd", "yyyy-MM-dd HH:mm:ss",
        "yyyy-MM-dd HH:mm:ss.ff", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm", "yyyy/MM/dd HH:mm:ss", "M/d/yyyy", "M/d/yyyy HH:mm",
        "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "yyyy-MM-ddTHH:mm:ss"}

    ''' <summary>
    ''' The date a value holds (callers pass texts, reader columns and grid cells): a date as it
    ''' is; a text in the line forms (yyMMdd in intake codes, yyyyMMdd, yyyy-MM-dd, yyyy/MM/dd,
    ''' with or without a time), else whatever the current culture reads. Anything else, NULL or
    ''' blank gives Default_Date.
    ''' </summary>
    Public Shared Function REturn_Date(ByVal Value As Object, Optional ByVal Default_Date As Date = #12/31/2099#) As Date
        Dim Ret As Date
        If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return Default_Date
        If TypeOf Value Is Date Then Return CDate(Value)
        Dim Text As String = Value.ToString.Trim
        If Text.Length = 0 Then Return Default_Date
        If Date.TryParseExact(Text, Date_Formats, CultureInfo.InvariantCulture, DateTimeStyles.None, Ret) Then Return Ret
        If Date.TryParse(Text, Ret) Then Return Ret
        Return Default_Date
    End Function

    ''' <summary>
    ''' A time given as HH:mm, HHmm, H:mm or with AM/PM, written in Time_Format; text that is no
    ''' time comes back as it is.
    ''' </summary>
    Public Function Return_Time(ByVal Value As String, ByVal Time_Format As String) As String
        Dim Ret As Date
        If Value Is Nothing Then Return ""
        If Date.TryParseExact(Value.Trim, {"HH:mm", "HHmm", "H:mm", "Hmm", "HH:mm:ss", "h:mm tt", "h tt", "htt", "h:mmtt"}, CultureInfo.InvariantCulture, DateTimeStyles.None, Ret) _
            OrElse Date.TryParse(Value, Ret) Then
            Return Format(Ret, Time_Format)
        End If
        Return Value
    End Function

    ''' <summary>
    ''' A stored time shown in the display format chosen in the configuration, in the order of
    ''' its list: 0 "1:00 PM", 1 "1 PM", 2 "1300", 3 "13:00", 4 "13".
    ''' </summary>
    Public Shared Function Return_Display_Time_Format(ByVal Time_Value As String, ByVal Display_Format As Integer) As String
        Dim T As Date
        If Not Date.TryParse(Time_Value, T) Then Return Time_Value
        Select Case Display_Format
            Case 1 : Return Format(T, "h tt")
            Case 2 : Return Format(T, "HHmm")
            Case 3 : Return Format(T, "HH:mm")
            Case 4 : Return Format(T, "HH")
            Case Else : Return Format(T, "h:mm tt")
        End Select
    End Function

    ''' <summary>
    ''' Ten digits (or eleven starting with 1) are shown as (999) 999-9999; anything else is kept.
    ''' </summary>
    Public Function Format_Phone(ByVal Phone As String) As String
        If Phone Is Nothing Then Return ""
        Dim Digits As String = New String(Phone.Where(Function(c) Char.IsDigit(c)).ToArray)
        If Digits.Length = 11 And Digits.StartsWith("1") Then Digits = Digits.Substring(1)
        If Digits.Length <> 10 Then Return Phone.Trim
        Return "(" & Digits.Substring(0, 3) & ") " & Digits.Substring(3, 3) & "-" & Digits.Substring(6, 4)
    End Function

    ''' <summary>
    ''' Address on one line: "ADRESS1, ADRESS2, CITY, STATE ZIP", blank parts left out.
    ''' </summary>
    Public Function Build_Full_Adress(ByVal Patient As Patient_Info_Struc) As String
        Dim Parts As New List(Of String)
        For Each Part In {Patient.ADRESS1, Patient.ADRESS2, Patient.CITY, (If(Patient.STATE, "") & " " & If(Patient.ZIP, ""))}
            If Part IsNot Nothing AndAlso Part.Trim.Length > 0 Then Parts.Add(Part.Trim)
        Next
        Return String.Join(", ", Parts)
    End Function

    ''' <summary>
    ''' Prescriber name for display. Titles as Get_Presc_Data reads them: 1 Mr., 2 Mrs., 3 and 4
    ''' Dr. before the name; 5 MD, 6 PhD, 7 N.P. after it. Format 0 is "Last, First MI"; the
    ''' others "Title First MI Last, Suffix".
    ''' </summary>
    Public Function Format_Prescriber(ByVal Presc As Prescriber_Info_Struc, ByVal Presc_Format As Integer) As String
        Dim Prefix As String = "", Suffix As String = ""
        Select Case Presc.Prescriber_Title
            Case 1 : Prefix = "Mr."
            Case 2 : Prefix = "Mrs."
            Case 3, 4 : Prefix = "Dr."
            Case 5 : Suffix = "MD"
            Case 6 : Suffix = "PhD"
            Case 7 : Suffix = "N.P."
        End Select
        Dim First As String = (If(Presc.Prescriber_FirstName, "") & " " & If(Presc.Prescriber_MI, "")).Trim
        Dim Last As String = If(Presc.Prescriber_LastName, "").Trim
        If Presc_Format = 0 Then
            Return If(First.Length > 0, Last & ", " & First, Last)
        End If
        Dim Name As String = (Prefix & " " & First & " " & Last).Trim.Replace("  ", " ")
        If Suffix.Length > 0 Then Name &= ", " & Suffix
        Return Name
    End Function

    ''' <summary>
    ''' True for a form that goes in the pack: a standard form or one of the configured drug forms
    ''' marked In_Pack (case ignored).
    ''' </summary>
    Public Function Valid_Drug_Form(ByVal Form As String, ByVal Config As Common_Config_Struc) As Boolean
        If Form Is Nothing Then Return False
        Form = Form.Trim.ToUpper
        If Std_Drug_Forms.Contains(Form) Then Return True
        If Config.Drug_Forms Is Nothing Then Return False
        Return Config.Drug_Forms.Any(Function(F) F.In_Pack AndAlso F.Form IsNot Nothing AndAlso F.Form.Trim.ToUpper = Form)
    End Function

    ''' <summary>
    ''' Quantity due on Journee in one intake period of the day (0 AM, 1 PM, 2 SP, 3 HS), from the
    ''' intake code as eMAR_Med_Qty_Dans_Plage_SIG counts it with the standard times of each
    ''' period (08:30, 12:00, 16:00, 20:00). Hold_Until suspends the med up to that day.
    ''' </summary>
    Public Function Get_Med_Qty_From_Int_Code(ByVal Int_Code As String, ByVal Journee As Date, ByVal Rx_Start As Date, ByVal Rx_End As Date,
                                              ByVal Hold_Until As Date, ByVal Period As Integer) As Single
        Dim Windows()() As String = {New String() {"0000", "1059"}, New String() {"1100", "1459"}, New String() {"1500", "1759"}, New String() {"1800", "2359"}}
        If Period < 0 Or Period > 3 Then Return 0
        Return eMAR_Med_Qty_Dans_Plage_SIG(Int_Code, Journee, Windows(Period)(0), Windows(Period)(1), Rx_Start, Rx_End, Hold_Until, "", "", "", "", 0)
    End Function

    ''' <summary>
    ''' A structure with every text field "" and every list empty, the other fields at zero.
    ''' </summary>
    Private Function Reset_Fields(Of T As Structure)(ByVal Item As T) As T
        Dim Boxed As ValueType = Item
        For Each F In GetType(T).GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
            If F.FieldType Is GetType(String) Then
                F.SetValue(Boxed, "")
            ElseIf F.FieldType.IsGenericType AndAlso F.FieldType.GetGenericTypeDefinition Is GetType(List(Of )) Then
                F.SetValue(Boxed, Activator.CreateInstance(F.FieldType))
            End If
        Next
        Return DirectCast(Boxed, T)
    End Function

    ''' <summary>
    ''' The reset records carry the values the line readers fall back to: -1 for an unknown
    ''' number (patient, med, prescriber), 1/1/2013 for a start or hold date, 12/31/2099 for an
    ''' end date, today for a fill.
    ''' </summary>
    Public Function Reset_F_Line() As F_Line_Struc
        Reset_F_Line = Reset_Fields(New F_Line_Struc)
        Reset_F_Line.FirstDay = Today
        Reset_F_Line.Fill_Date = Today
        Reset_F_Line.Patient_Dr_ID = -1
        Reset_F_Line.MI_IDNO = -1
    End Function

    Public Function Reset_M_Line() As M_Line_Struc
        Reset_M_Line = Reset_Fields(New M_Line_Struc)
        Reset_M_Line.Rx_StartDate = #1/1/2013#
        Reset_M_Line.Rx_EndDate = #12/31/2099#
        Reset_M_Line.HoldUntil_Date = #1/1/2013#
        Reset_M_Line.MI_MEDNO = -1
        Reset_M_Line.Presc_ID = -1
    End Function

    Public Function Reset_Med_Info() As Med_Info_Struc
        Reset_Med_Info = Reset_Fields(New Med_Info_Struc)
        Reset_Med_Info.Med_No = -1
        Reset_Med_Info.IDNO = -1
        Reset_Med_Info.Presc_ID = -1
        Reset_Med_Info.START_DATE = #1/1/2013#
        Reset_Med_Info.HOLD_DATE = #1/1/2013#
        Reset_Med_Info.Orig_Rx_Date = #1/1/2013#
        Reset_Med_Info.END_DATE = #12/31/2099#
    End Function

    Public Function Reset_PAtient_Info() As Patient_Info_Struc
        Reset_PAtient_Info = Reset_Fields(New Patient_Info_Struc)
        Reset_PAtient_Info.IDNO = -1
        Reset_PAtient_Info.PATIENT_DR_ID = -1
        Reset_PAtient_Info.LAST_DISP_DATE = Today
        Reset_PAtient_Info.LAST_Import = #12/31/2099#
        Reset_PAtient_Info.Fill_Date = Today
    End Function

    ''' <summary>
    ''' An "M" extract line from an M line, its fields in the order Read_M_Line reads them; commas
    ''' inside a field are written as "&amp;comma".
    ''' </summary>
    Public Function Build_TextLine_From_M_Line(ByVal M As M_Line_Struc) As String
        Dim D As Func(Of Date, String) = Function(V) Format(V, "yyyy-MM-dd")
        Dim Fields As Object() = {M.Rx_No, M.RX_Name, M.RX_Form, M.RX_Desc, M.RX_Qty, M.Rx_Instr, M.RX_Prescriber, M.RX_Intake_Code,
            M.Rx_NDCNo, M.Refills, M.Copies, M.Drug_Mfg, M.Brand_Name, M.RX_Batch, M.RX_Expiry, M.Presc_First_Name, M.Presc_Last_Name,
            M.Presc_MI, M.Presc_Adr1, M.Presc_Adr2, M.Presc_City, M.Presc_State, M.Presc_Zip, M.Presc_Phone, M.Side_Effects, M.Qty_PRN,
            D(M.Rx_StartDate), M.Med_Grouping, M.Rx_Imprint, "", "", M.AM_Receive_Time, M.PM_Receive_Time, M.SP_Receive_Time,
            M.HS_Receive_Time, M.Generic_Name, M.Main_Indication, D(M.Rx_EndDate), M.Profile_Only, M.MI_MEDNO, M.AM_HOA, M.PM_HOA,
            M.SP_HOA, M.HS_HOA, M.Orig_Rx_Date, M.Presc_ID, M.Presc_Fax, M.Presc_email, D(M.HoldUntil_Date), M.Cautionary_Statement,
            M.Custom_Intake_Time, M.Lng_Instr, M.Custom1, M.Custom2, M.Custom3, M.SIG_No, M.Guid}
        Return "M" & String.Join(",", Fields.Select(Function(F) If(F, "").ToString.Replace(",", "&comma")))
    End Function

End Class
