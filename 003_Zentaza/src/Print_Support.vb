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
    Public Warning As Image = SystemIcons.Warning.ToBitmap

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
              Tot_Rx_Qty(Rx_Num), Pill_qty(Rx_Num), Rx_Start(Rx_Num), Rx_End(Rx_Num), Rx_Intake_Code(Rx_Num), Orig_Int_Code(Rx_Num)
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
        Next
    End Sub

    ''' <summary>Each medication's count: the quantity its M line dispenses.</summary>
    Public Sub Get_Total_Qty()
        For i As Integer = 1 To Rx_Num
            Tot_Rx_Qty(i) = Pill_qty(i)
        Next
    End Sub

    ''' <summary>
    ''' The intake code a medication is packed with (the code as given).
    ''' </summary>
    Public Function Manage_Intake_Code(Pill_No As Integer, F As Non_SQL.F_Line_Struc, Intake_Code As String, Start_Date As Date, End_Date As Date, HoldUntil As Date, Profile_Only As String) As Intake_Code_Return_Struc
        Return New Intake_Code_Return_Struc With {.Code = Intake_Code}
    End Function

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
End Module
