Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices

''' <summary>
''' The print-support layer of DispBatch's reports (QOH, MVR, CSMDR, calendar). A report's CalcPage
''' lays out every page at once: the *_Soft methods record each drawing step into
''' Label_Cell_Info_Indiv.Print_Info, Insert_Label_Cell_Info files the page's steps into
''' Label_Cells_Infos, and Draw_Report_Page draws the steps of one page when the printer asks for it.
''' </summary>
Public Module Print_Support

    Public ArialNarrow7Reg As New Font("Arial Narrow", 7, FontStyle.Regular)
    Public ArialNarrow8Reg As New Font("Arial Narrow", 8, FontStyle.Regular)
    Public ArialNarrow9Reg As New Font("Arial Narrow", 9, FontStyle.Regular)
    Public ArialNarrow9bold As New Font("Arial Narrow", 9, FontStyle.Bold)
    Public ArialNarrow10Reg As New Font("Arial Narrow", 10, FontStyle.Regular)
    Public ArialNarrow10Bold As New Font("Arial Narrow", 10, FontStyle.Bold)
    Public ArialNarrow11bold As New Font("Arial Narrow", 11, FontStyle.Bold)
    Public ArialNarrow12Reg As New Font("Arial Narrow", 12, FontStyle.Regular)
    Public ArialNarrow12bold As New Font("Arial Narrow", 12, FontStyle.Bold)
    Public ArialNarrow14Bold As New Font("Arial Narrow", 14, FontStyle.Bold)
    Public ArialNarrow16Reg As New Font("Arial Narrow", 16, FontStyle.Regular)
    Public ArialNarrow16Bold As New Font("Arial Narrow", 16, FontStyle.Bold)
    Public Generic_Orient As New StringFormat

    ' Page units are hundredths of an inch (letter: 850 by 1100).
    Public Margin_Left As Single = 50
    Public Margin_Right As Single = 50
    Public Margin_Top As Single = 50
    Public Margin_Bottom As Single = 50
    Public Bottom_Section_Space As Single

    ' Layout state the reports share.
    Public YPos As Single
    Public PageNo As Integer = 1
    Public NbPages As Integer
    Public Box As RectangleF
    Public ltp As String = ""
    Public printfont As Font
    Public CustDate As Date = Today
    Public Calendar_Pos As Integer = 0
    Public CSMDR_Pos As Integer = 1
    Public MVR_Print_Count As Integer = 0
    Public MVR_List_New As New List(Of MVR_Struc_New)
    Public MVR_List_Old As New List(Of MVR_Struc_Old)
    Public M_Line_List As New List(Of Non_SQL.M_Line_Struc)
    Public Label_print_days As Integer = 28

    ' The patient being printed: its medications, 1 to Rx_Num (Load_Request_Patient).
    Public Rx_Num As Integer
    Public RxNo(1) As String
    Public RxName(1) As String
    Public Orig_Instr(1) As String
    Public Rx_Doctor(1) As String
    Public Rx_Expiry(1) As String
    Public Rx_Rep(1) As Integer
    Public Tot_Rx_Qty(1) As Single
    Public Pill_qty(1) As Integer
    Public Rx_Start(1) As Date
    Public Rx_End(1) As Date
    Public Rx_Intake_Code(1) As String
    Public Orig_Int_Code(1) As String
    Public Birth_Date As String = ""
    Public Patient_Photo As Image
    Public PharmLogo As Image
    Public App_Logo As Image
    Public ReadOnly Property Warning As Image
        Get
            Return My.Resources.warning
        End Get
    End Property

    Public Structure Label_Cell_Print_Struc
        Dim Print_Type As String
        Dim Line_Info As String
        Dim Line_Loc As PointF
        Dim BoxLoc As RectangleF
        Dim Point1 As PointF
        Dim Point2 As PointF
        Dim Font_Info As Font
        Dim LineFormat As StringFormat
        Dim Color As Brush
        Dim Image As Image
    End Structure

    Public Structure Label_Cell_Info_Struc
        Dim Page As Integer
        Dim Cell_No As Integer
        Dim Print_Info As List(Of Label_Cell_Print_Struc)
    End Structure

    Public Structure Label_Page_Def_Struc
        Dim Page As Integer
        Dim Date_Start As Date
        Dim Date_end As Date
    End Structure

    Public Label_Cell_Info_Indiv As New Label_Cell_Info_Struc With {.Page = 1, .Print_Info = New List(Of Label_Cell_Print_Struc)}
    Public Label_Cells_Infos As New List(Of Label_Cell_Info_Struc)
    Public Label_Page_Definition As New List(Of Label_Page_Def_Struc)

    Public Structure Intake_Code_Return_Struc
        Dim Code As String
        Dim Valid As Boolean
    End Structure

    ''' <summary>Opens a new page: its number is the count of pages defined.</summary>
    Public Sub Add_Report_Page()
        Label_Page_Definition.Add(New Label_Page_Def_Struc With {.Page = Label_Page_Definition.Count + 1})
        PageNo = Label_Page_Definition.Count
    End Sub

    ''' <summary>Files the steps recorded for the current page and starts an empty list.</summary>
    Public Sub Insert_Label_Cell_Info()
        Label_Cells_Infos.Add(Label_Cell_Info_Indiv)
        Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
        Label_Cell_Info_Indiv.Cell_No += 1
    End Sub

    Private Sub Record(Step_Info As Label_Cell_Print_Struc)
        If Label_Cell_Info_Indiv.Print_Info Is Nothing Then Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
        Label_Cell_Info_Indiv.Print_Info.Add(Step_Info)
    End Sub

    Public Sub Print_Information_Soft(ByRef ev As PrintPageEventArgs, ByVal Info As String, ByVal LeFont As Font, ByVal Loc_X As Single, ByVal Loc_y As Single, ByVal PrintFormat As StringFormat,
                                     Optional TestCase_Value As String = Nothing, Optional Data_Type As String = Nothing, Optional Language As String = "EN", Optional Column As Integer = -1, Optional Extra As Object = Nothing)
        If Info Is Nothing OrElse Info.Trim.Length = 0 Then Exit Sub
        Record(New Label_Cell_Print_Struc With {.Print_Type = "I", .Line_Info = Info, .Line_Loc = New PointF(Loc_X, Loc_y),
               .Font_Info = CType(LeFont.Clone, Font), .LineFormat = CType(PrintFormat.Clone, StringFormat)})
    End Sub

    Public Sub Print_Formatted_Info_Soft(ev As PrintPageEventArgs, Info As String, LeFont As Font, BoxInfo As RectangleF, PrintFormat As StringFormat,
                                         Optional Data_Type As String = Nothing, Optional TestCase_Value As String = Nothing)
        If Info Is Nothing OrElse Info.Trim.Length = 0 Then Exit Sub
        Record(New Label_Cell_Print_Struc With {.Print_Type = "F", .Line_Info = Info, .BoxLoc = BoxInfo,
               .Font_Info = CType(LeFont.Clone, Font), .LineFormat = CType(PrintFormat.Clone, StringFormat)})
    End Sub

    Public Sub Draw_Rectangle_Soft(ev As PrintPageEventArgs, BoxInfo As RectangleF)
        Record(New Label_Cell_Print_Struc With {.Print_Type = "DR", .BoxLoc = BoxInfo})
    End Sub

    Public Sub Draw_Line_Soft(ev As PrintPageEventArgs, point1 As PointF, point2 As PointF)
        Record(New Label_Cell_Print_Struc With {.Print_Type = "DL", .Point1 = point1, .Point2 = point2})
    End Sub

    ''' <summary>Records a fill unless its colour (a packed ARGB number) is near-white.</summary>
    Public Sub Fill_Rectangle_Soft(ev As PrintPageEventArgs, Couleur As Brush, BoxInfo As RectangleF, color_name As String)
        If IsNumeric(color_name) Then
            Dim C As Color = Color.FromArgb(CInt(color_name))
            If C.A >= 250 And C.R >= 250 And C.G >= 250 And C.B >= 250 Then Exit Sub
        End If
        Record(New Label_Cell_Print_Struc With {.Print_Type = "FR", .BoxLoc = BoxInfo, .Color = CType(Couleur.Clone, Brush)})
    End Sub

    ''' <summary>Records an image fitted inside the box with its aspect ratio kept.</summary>
    Public Sub Print_Boxed_Image_Soft(ev As PrintPageEventArgs, Image As Image, PosX As Single, PosY As Single, Wdth As Single, Height As Single, Optional Pack_ID As String = "")
        If Image Is Nothing OrElse Wdth <= 0 OrElse Height <= 0 Then Exit Sub
        Dim ImgRatio As Single = CSng(Image.Width / Image.Height)
        Dim Fit As RectangleF
        If ImgRatio > Wdth / Height Then
            Fit = New RectangleF(PosX, PosY + (Height - Wdth / ImgRatio) / 2, Wdth, Wdth / ImgRatio)
        Else
            Fit = New RectangleF(PosX + (Wdth - Height * ImgRatio) / 2, PosY, Height * ImgRatio, Height)
        End If
        Record(New Label_Cell_Print_Struc With {.Print_Type = "IM", .BoxLoc = Fit, .Image = CType(Image.Clone, Image)})
    End Sub

    ''' <summary>
    ''' Wraps Text into lines no wider than Width (words kept whole where they fit) in LeFont, or in
    ''' printfont when LeFont is Nothing.
    ''' </summary>
    Public Function Split_Lines(Text As String, Width As Single, ev As PrintPageEventArgs, Optional LeFont As Font = Nothing, Optional Unused As Object = Nothing) As String()
        If LeFont Is Nothing Then LeFont = If(printfont, ArialNarrow10Reg)
        Dim Lines As New List(Of String)
        If Text Is Nothing Then Return Lines.ToArray
        For Each Para As String In Split(Text.Replace(vbCrLf, vbLf), vbLf)
            Dim Line As String = ""
            For Each Word As String In Split(Para, " ")
                Dim Test As String = If(Line.Length = 0, Word, Line & " " & Word)
                If Line.Length > 0 AndAlso ev.Graphics.MeasureString(Test, LeFont).Width > Width Then
                    Lines.Add(Line)
                    Line = Word
                Else
                    Line = Test
                End If
            Next
            Lines.Add(Line)
        Next
        Return Lines.ToArray
    End Function

    ''' <summary>
    ''' Draws the recorded steps of one page. Under Mono the printer's text ignores the page unit
    ''' (positions and measures are points) and text in a layout box is not drawn: the page is
    ''' drawn in points, positions and fonts scaled from hundredths of an inch (0.72), so the
    ''' layout measured in points keeps its proportions.
    ''' </summary>
    Public Sub Draw_Report_Page(ev As PrintPageEventArgs, Page As Integer)
        Dim g As Graphics = ev.Graphics
        Dim K As Single = 1
        If Type.GetType("Mono.Runtime") IsNot Nothing Then g.PageUnit = GraphicsUnit.Point : K = 0.72F
        Dim R = Function(B As RectangleF) New RectangleF(B.X * K, B.Y * K, B.Width * K, B.Height * K)
        Dim P = Function(Pt As PointF) New PointF(Pt.X * K, Pt.Y * K)
        Dim Fnt = Function(F As Font) If(K = 1, F, New Font(F.FontFamily, F.Size * K, F.Style))
        For Each Cell In Label_Cells_Infos
            If Cell.Page <> Page OrElse Cell.Print_Info Is Nothing Then Continue For
            For Each S In Cell.Print_Info
                Select Case S.Print_Type
                    Case "I" : g.DrawString(S.Line_Info, Fnt(S.Font_Info), Brushes.Black, P(S.Line_Loc), S.LineFormat)
                    Case "F" : g.DrawString(S.Line_Info, Fnt(S.Font_Info), Brushes.Black, R(S.BoxLoc), S.LineFormat)
                    Case "DR" : g.DrawRectangles(Pens.Black, {R(S.BoxLoc)})
                    Case "DL" : g.DrawLine(Pens.Black, P(S.Point1), P(S.Point2))
                    Case "FR" : g.FillRectangle(S.Color, R(S.BoxLoc))
                    Case "IM" : g.DrawImage(S.Image, R(S.BoxLoc))
                End Select
            Next
        Next
    End Sub

    ' Pharmacy address lines of the common configuration, by the names the reports read.
    Public ReadOnly Property Pharm_Address_1 As String
        Get
            Return Config.Common.Pharm_Adr1
        End Get
    End Property
    Public ReadOnly Property Pharm_Address_2 As String
        Get
            Return Config.Common.Pharm_Adr2
        End Get
    End Property
    Public ReadOnly Property Pharm_City As String
        Get
            Return Config.Common.Pharm_City
        End Get
    End Property
    Public ReadOnly Property Pharm_State As String
        Get
            Return Config.Common.Pharm_State
        End Get
    End Property
    Public ReadOnly Property Pharm_Zip As String
        Get
            Return Config.Common.Pharm_Zip
        End Get
    End Property
    Public ReadOnly Property Pharm_Fax As String
        Get
            Return Config.Common.Pharm_Fax
        End Get
    End Property

    ''' <summary>The facility of F_Line (Fac_No -1: none), as Set_Facility_Info found it.</summary>
    Public ReadOnly Property Facility_Info As Non_SQL.Facility_Struc
        Get
            If Facility_No >= 0 Then Return Config.Common.Facilities(Facility_No)
            Return New Non_SQL.Facility_Struc With {.Fac_No = -1}
        End Get
    End Property

    Public Function Read_M_Line(Line As String, Optional Force_DB_Desc As Boolean = False) As Non_SQL.M_Line_Struc
        Return Common.Read_M_Line(Line, Force_DB_Desc)
    End Function

    Public Sub Log_Debug(Proc As String, Start_Time As DateTime, Optional Param As String = "")
        Common.Log_Debug(Proc, Start_Time, Param)
    End Sub

    ''' <summary>Common.Send_Error for the callers that also pass the exception's stack trace.</summary>
    <Extension()>
    Public Sub Send_Error(Cmn As Global.Common.SQL_Cls, Method As String, Arguments As String, Err As String, Trace As StackTrace)
        Cmn.Send_Error(Method, Arguments, Err & vbCrLf & Trace.ToString)
    End Sub

    ''' <summary>The patient's photo, when one was loaded for the report.</summary>
    Public Function Find_Photo(File_ID As String, LastName As String, firstname As String, BirthDate As String, IDNO As Integer) As Image
        Return Patient_Photo
    End Function

    ''' <summary>
    ''' The pharmacy's logo (tag: its file name; the application logo, tagged "App_Logo", when the
    ''' database has none) and the application logo.
    ''' </summary>
    Public Sub Load_Report_Logos()
        Try
            PharmLogo = Common.Get_DB_Image(Config.Common.LogoFileName)
            PharmLogo.Tag = Config.Common.LogoFileName
        Catch ex As Exception
            PharmLogo = Common.Get_App_Logo("App_Logo")
        End Try
        App_Logo = Common.Get_App_Logo("")
    End Sub

    ''' <summary>
    ''' Reads the patient of a request: F_Line, its configuration and facility, and each M line
    ''' (with or without its leading M) into the medication arrays 1 to Rx_Num.
    ''' </summary>
    Public Sub Load_Request_Patient(FLine As String, MLines As List(Of String))
        F_Line = Common.Read_F_Line(FLine, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
        Load_Required_Config()
        Birth_Date = F_Line.BirthDate
        Rx_Num = MLines.Count
        ReDim RxNo(Rx_Num), RxName(Rx_Num), Orig_Instr(Rx_Num), Rx_Doctor(Rx_Num), Rx_Expiry(Rx_Num), Rx_Rep(Rx_Num),
              Tot_Rx_Qty(Rx_Num), Pill_qty(Rx_Num), Rx_Start(Rx_Num), Rx_End(Rx_Num), Rx_Intake_Code(Rx_Num), Orig_Int_Code(Rx_Num),
              CSA_Schedule(Rx_Num), RX_NDC(Rx_Num), Rx_Desc(Rx_Num), Rx_Instr(Rx_Num), RX_Profile_Only(Rx_Num), Rx_HoldUntil(Rx_Num),
              Rx_Add_Int_Code(Rx_Num), Rx_Add_Int_Times(Rx_Num), Rx_Custom_Intake_Time(Rx_Num)
        Qty_Days = Empty_Qty_Days()
        Qty_Days2 = Empty_Qty_Days()
        For i As Integer = 1 To Rx_Num
            Dim L As String = MLines(i - 1)
            If L.StartsWith("M") Then L = L.Substring(1)
            M_Line = Common.Read_M_Line(L, Config.Std.Force_Db_Desc)
            RxNo(i) = M_Line.Rx_No
            RxName(i) = M_Line.RX_Name
            Orig_Instr(i) = M_Line.Rx_Instr
            Rx_Doctor(i) = M_Line.RX_Prescriber
            Rx_Expiry(i) = M_Line.RX_Expiry
            Rx_Rep(i) = M_Line.Refills
            Pill_qty(i) = M_Line.RX_Qty
            Rx_Start(i) = M_Line.Rx_StartDate
            Rx_End(i) = M_Line.Rx_EndDate
            Rx_Intake_Code(i) = M_Line.RX_Intake_Code
            Orig_Int_Code(i) = M_Line.RX_Intake_Code
            CSA_Schedule(i) = M_Line.CSA_Schedule
            RX_NDC(i) = M_Line.Rx_NDCNo
            Rx_Desc(i) = M_Line.RX_Desc
            Rx_Instr(i) = M_Line.Rx_Instr
            RX_Profile_Only(i) = M_Line.Profile_Only
            Rx_HoldUntil(i) = M_Line.HoldUntil_Date
            Rx_Add_Int_Code(i) = ""
            Rx_Add_Int_Times(i) = ""
            Rx_Custom_Intake_Time(i) = If(M_Line.Custom_Intake_Time Is Nothing OrElse M_Line.Custom_Intake_Time.Trim.Length = 0, "-- Standard --", M_Line.Custom_Intake_Time)
        Next
    End Sub

    ''' <summary>Each medication's count: the quantity its M line dispenses.</summary>
    Public Sub Get_Total_Qty()
        For i As Integer = 1 To Rx_Num
            Tot_Rx_Qty(i) = Pill_qty(i)
        Next
    End Sub

    ''' <summary>
    ''' The last day of medication Pill_No in a pack of NbDays from FirstDay: the pack's last day, or
    ''' the medication's end date when that falls inside the pack.
    ''' </summary>
    Public Function Get_Last_Date(Pill_No As Integer, FirstDay As Date, NbDays As Integer) As Date
        Dim Last As Date = FirstDay.AddDays(Math.Max(NbDays, 1) - 1)
        If Pill_No < Rx_End.Length AndAlso Rx_End(Pill_No) >= FirstDay AndAlso Rx_End(Pill_No) < Last Then Last = Rx_End(Pill_No)
        Return Last
    End Function

    ''' <summary>The medications of the pack M_Line_List gathers: their latest end date (%PACK_EXPIRY%).</summary>
    Private Pack_Expiry As Date
    Public Sub Establish_Custom_Set()
        M_Line_List.Clear()
        Pack_Expiry = F_Line.FirstDay.AddDays(Math.Max(F_Line.NbDays, 1) - 1)
    End Sub

    ''' <summary>Replaces the %...% meta-data of a report line with the patient's and pharmacy's values.</summary>
    Public Function Replace_Meta_Data(Text As String) As String
        If Text Is Nothing Then Return ""
        Dim Values As New Dictionary(Of String, String) From {
            {"%FIRSTNAME%", F_Line.FirstName}, {"%LASTNAME%", F_Line.LastName}, {"%FILENO%", F_Line.FileNo},
            {"%BIRTHDATE%", F_Line.BirthDate}, {"%BIRTHNAME%", F_Line.BirthName}, {"%ADDRESS1%", F_Line.Adr1},
            {"%ADDRESS2%", F_Line.Adr2}, {"%CITY%", F_Line.City}, {"%STATE%", F_Line.State}, {"%ZIP%", F_Line.Zip},
            {"%PATIENTPHONE%", F_Line.Phone}, {"%LANGUAGE%", F_Line.Language}, {"%LOCATION%", F_Line.Location},
            {"%FACILITY%", F_Line.Facility}, {"%ALLERGIES%", F_Line.Allergies}, {"%DIAGNOSIS%", F_Line.Diagnosis},
            {"%PATIENT_OTHER%", F_Line.Other}, {"%PATIENT_COMMENTS%", F_Line.Comments}, {"%GENDER%", F_Line.Gender},
            {"%PATIENT_DOCTOR%", F_Line.Patient_Doctor}, {"%NBDAYS%", F_Line.NbDays.ToString},
            {"%START_DATE%", Format(F_Line.FirstDay, "yyyy-MM-dd")}, {"%FILL_DATE%", Format(F_Line.Fill_Date, "yyyy-MM-dd")},
            {"%AM_TIME%", F_Line.AM_Receive_Time}, {"%PM_TIME%", F_Line.PM_Receive_Time}, {"%SP_TIME%", F_Line.SP_Receive_Time},
            {"%HS_TIME%", F_Line.HS_Receive_Time}, {"%PHARM_NAME%", Pharm_Name}, {"%PHARM_ADR1%", Pharm_Address_1},
            {"%PHARM_ADR2%", Pharm_Address_2}, {"%PHARM_CITY%", Pharm_City}, {"%PHARM_STATE%", Pharm_State},
            {"%PHARM_ZIP%", Pharm_Zip}, {"%PHARM_PHONE%", Pharm_Phone}, {"%PHARM_FAX%", Pharm_Fax},
            {"%PHARM_DEA%", Config.Common.Pharm_DEA}, {"%PACK_EXPIRY%", Format(Pack_Expiry, "yyyy-MM-dd")}}
        If Curr_Pharmacist >= 0 AndAlso Config.Common.Pharmacist IsNot Nothing AndAlso Curr_Pharmacist < Config.Common.Pharmacist.Count Then
            Values("%PHARMACIST%") = Config.Common.Pharmacist(Curr_Pharmacist).ToString
        End If
        For Each V In Values
            Text = Text.Replace(V.Key, If(V.Value, ""))
        Next
        Return Text
    End Function

    ''' <summary>
    ''' The top of an MVR or MDC page: pharmacy, title, facility, date and page number. Returns the
    ''' height below it.
    ''' </summary>
    Public Function Print_Header_MDC_MVR(ev As PrintPageEventArgs, Facility As String, Kind As String) As Single
        Dim Y As Single = Margin_Top + Config.Std.Rpt_Offset_Down
        Dim Title As String = If(Kind = "MVR", "Medication Verification Record", "Medication Delivery Confirmation")
        Print_Information_Soft(ev, Pharm_Name, ArialNarrow12bold, 10, Y, Generic_Orient)
        Print_Information_Soft(ev, "Page : " & PageNo.ToString, ArialNarrow10Reg, 700, Y, Generic_Orient)
        Y += ev.Graphics.MeasureString("W", ArialNarrow12bold).Height
        Print_Information_Soft(ev, Title, ArialNarrow16Bold, 10, Y, Generic_Orient)
        Print_Information_Soft(ev, "Date : " & Format(Today, "yyyy-MMM-dd"), ArialNarrow10Reg, 700, Y, Generic_Orient)
        Y += ev.Graphics.MeasureString("W", ArialNarrow16Bold).Height
        If Facility IsNot Nothing AndAlso Facility.Trim.Length > 0 Then
            Print_Information_Soft(ev, "Facility : " & Facility, ArialNarrow10Bold, 10, Y, Generic_Orient)
            Y += ev.Graphics.MeasureString("W", ArialNarrow10Bold).Height
        End If
        ' Config.Rpt.MVR_TOP holds the page's top lines, with meta-data.
        If Kind = "MVR" AndAlso Config.Rpt.MVR_TOP IsNot Nothing Then
            For Each L As String In Config.Rpt.MVR_TOP
                Print_Information_Soft(ev, Replace_Meta_Data(L), ArialNarrow10Reg, 10, Y, Generic_Orient)
                Y += ev.Graphics.MeasureString("W", ArialNarrow10Reg).Height
            Next
        End If
        Return Y
    End Function

    ' The quantity-on-hand sheet: its boxes (one per medication, with their page), the pages' day
    ' range, and each medication's doses by slot (0-3: AM, PM, SP, HS) and day (0: F_Line.FirstDay)
    ' for its intake code (Qty_Days) and additional code (Qty_Days2).
    Public QOH_Box_Infos As New List(Of MAR_Box_Info_Struc)
    Public QOH_Rx_Start As Integer = 1
    Public QOH_Start_Day As Integer
    Public QOH_Max_Days As Integer
    Public Current_QOH_Page As Integer
    Public Qty_Days As Single()()() = {}
    Public Qty_Days2 As Single()()() = {}
    Public Printer_Supports_Color As Boolean() = {False, False, False, False}
    Public Color_AM As New SolidBrush(Color.Yellow)
    Public Color_PM As New SolidBrush(Color.White)
    Public Color_SP As New SolidBrush(Color.Orange)
    Public Color_HS As New SolidBrush(Color.LightBlue)
    Public Color_PRN As New SolidBrush(Color.LightGray)
    Public CSA_Schedule(1) As String
    Public RX_NDC(1) As String
    Public Rx_Desc(1) As String
    Public Rx_Instr(1) As String
    Public RX_Profile_Only(1) As String
    Public Rx_HoldUntil(1) As Date
    Public Rx_Add_Int_Code(1) As String
    Public Rx_Add_Int_Times(1) As String
    Public Rx_Custom_Intake_Time(1) As String

    ''' <summary>The standard configuration in use, in Config.Common.Printer_List.</summary>
    Public ReadOnly Property Current_Printer As Integer
        Get
            Return Math.Max(0, Config.Common.Printer_List.FindIndex(Function(P) P.Config_Name = Config.Std.Config_Name))
        End Get
    End Property

    ''' <summary>One page a box page (NbPages), each over the days of the pack.</summary>
    Public Sub Set_Label_Page_Def_QOH()
        Label_Page_Definition.Clear()
        For Pg As Integer = 1 To NbPages
            Label_Page_Definition.Add(New Label_Page_Def_Struc With {.Page = Pg, .Date_Start = F_Line.FirstDay, .Date_end = F_Line.FirstDay.AddDays(Math.Max(F_Line.NbDays, 1) - 1)})
        Next
        QOH_Rx_Start = 1
    End Sub

    ''' <summary>Zero doses for every medication and slot over the pack's days.</summary>
    Private Function Empty_Qty_Days() As Single()()()
        Dim Q As Single()()() = New Single(Rx_Num)()() {}
        For Y As Integer = 0 To Rx_Num
            Q(Y) = New Single(3)() {}
            For S As Integer = 0 To 3
                Q(Y)(S) = New Single(Math.Max(F_Line.NbDays, 1) - 1) {}
            Next
        Next
        Return Q
    End Function

    ''' <summary>
    ''' Reads an intake code "AM;PM;SP;HS" (each slot's quantity first) into Qty(Pill_No): the slot's
    ''' quantity on each day of the pack from the medication's start, after its hold and up to its
    ''' end; none for a profile-only medication. Valid: the code has its four slots (a PRN code has not).
    ''' </summary>
    Public Function Manage_Intake_Code(Pill_No As Integer, F As Non_SQL.F_Line_Struc, Intake_Code As String, Start_Date As Date, End_Date As Date, HoldUntil As Date, Profile_Only As String, Optional ByRef Qty As Single()()() = Nothing) As Intake_Code_Return_Struc
        Dim Slots() As String = Split(If(Intake_Code, ""), ";")
        Dim Ret As New Intake_Code_Return_Struc With {.Code = Intake_Code, .Valid = Slots.Length = 4}
        If Qty Is Nothing Then Return Ret
        For S As Integer = 0 To 3
            Array.Clear(Qty(Pill_No)(S), 0, Qty(Pill_No)(S).Length)
            If Not Ret.Valid Or Profile_Only = "Y" Then Continue For
            Dim Dose As Single = CSng(Val(Slots(S)))
            For D As Integer = 0 To Qty(Pill_No)(S).Length - 1
                Dim Day As Date = F.FirstDay.AddDays(D)
                If Day >= Start_Date.Date And Day <= End_Date.Date And Day >= HoldUntil.Date Then Qty(Pill_No)(S)(D) = Dose
            Next
        Next
        Return Ret
    End Function

    ''' <summary>True when medication Pill_No has a dose in slot Int_Time on some day (Qty_Days).</summary>
    Public Function Pill_That_Rx_Time(Pill_No As Integer, Int_Time As Integer) As Boolean
        Return Qty_Days(Pill_No)(Int_Time).Any(Function(Q) Q > 0)
    End Function

    ''' <summary>The slot's label, as the QOH sheet names it (and loads its colours).</summary>
    Public Function Get_MAR_Intake(Int_Time As Integer, Pill_No As Integer, Is_PRN As Boolean, Use_Additional As Boolean) As String
        Return Get_QOH_Intake(Int_Time, Pill_No, Is_PRN, Use_Additional)
    End Function

    ''' <summary>Loads Color_AM ... Color_PRN for the medication's intake set (Box above 0: its additional set).</summary>
    Public Sub Get_MAR_Color(Pill_No As Integer, Box As Integer, Is_PRN As Boolean)
        Get_QOH_Intake(0, Pill_No, Is_PRN, Box > 0)
    End Sub

    ''' <summary>Slot Int_Time's description in intake set Key (its custom text when set); 4: as needed.</summary>
    Public Function Return_Int_Time_Desc(Int_Time As Integer, Pill_No As Integer, Key As Integer) As String
        Dim T As Non_SQL.Int_Times_Struc = Config.Common.Intake_Times(Key)
        Dim Desc() As String = {If(T.AM_Custom_Desc, T.AM_Long_Desc), If(T.PM_Custom_Desc, T.PM_Long_Desc), If(T.SP_Custom_Desc, T.SP_Long_Desc), If(T.HS_Custom_Desc, T.HS_Long_Desc)}
        Dim Longs() As String = {T.AM_Long_Desc, T.PM_Long_Desc, T.SP_Long_Desc, T.HS_Long_Desc}
        If Int_Time < 0 Or Int_Time > 3 Then Return As_Needed(Pill_No, False)
        Return If(Desc(Int_Time).Trim.Length > 0, Desc(Int_Time), If(Longs(Int_Time), ""))
    End Function

    ''' <summary>The as-needed text: the medication's instruction (PRN_Asis_Desc), else the patient's language's.</summary>
    Public Function As_Needed(Pill_No As Integer, Unused As Object) As String
        Dim PRN_Str As String = ""
        If Config.Std.PRN_Asis_Desc AndAlso Pill_No < Orig_Instr.Length Then
            PRN_Str = If(Orig_Instr(Pill_No), "")
        Else
            For Each L In Config.Common.Languages
                If L.Abbrev.ToUpper = F_Line.Language.ToUpper Then PRN_Str = If(L.PRN_Text, "")
            Next
        End If
        If PRN_Str.Trim.Length = 0 Then PRN_Str = "Take as Needed"
        Return PRN_Str.Trim
    End Function

    Public Function Printer_SupportsColor(ev As PrintPageEventArgs) As Boolean()
        Dim C As Boolean = ev.PageSettings.Color
        Return {C, C, C, C}
    End Function

    Public Function Font_Height(ev As PrintPageEventArgs, LeFont As Font, Unused As Boolean) As Single
        Return ev.Graphics.MeasureString("W", LeFont).Height
    End Function

    Public Function Valid_Birth_Date(BirthDate As String) As Boolean
        Return Non_SQL.REturn_Date(BirthDate, #1/1/1800#) > #1/1/1800#
    End Function

    Public Function Format_RxName_According_To_Caps(Name As String) As String
        Return Reformat_According_to_Caps(Name, Config.Std.Grid_Hdr_Caps)
    End Function

    ''' <summary>A date in the patient's language (its culture), cut to Max_Lenth (-1: whole).</summary>
    Public Function Format_NLS(Date_In As DateTime, Formatting As String, Max_Lenth As Integer) As String
        Dim Culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        Try
            If F_Line.Language IsNot Nothing AndAlso F_Line.Language.Trim.Length = 2 Then Culture = New Globalization.CultureInfo(F_Line.Language.Trim.ToLower)
        Catch ex As Exception
        End Try
        Dim TmpStr As String = Date_In.ToString(Formatting, Culture)
        If TmpStr.Length > Max_Lenth And Max_Lenth > -1 Then TmpStr = TmpStr.Substring(0, Max_Lenth)
        Return TmpStr
    End Function
End Module
