' Lays out and prints a quantity on-hand report. The report has a header with patient, pharmacy
' and facility details, optional top and bottom text blocks, and one box per prescription. In each
' box the rows are intake times, the columns are days, and each cell shows the quantity still due
' from that day to the end of the page's date range. CalcPage_QOH drives everything: it fixes page
' sizes, clones fonts and measures the widest intake label, then calls Calc_QOH_Space, which runs
' the header, top and bottom sections in measure-only mode and has Set_QOH_Individual_Boxes build
' and paginate the prescription boxes into QOH_Box_Infos. It then walks Label_Page_Definition,
' drawing each page's header, top section, the boxes that belong to that page, and the bottom
' section. The module fields (fonts, column widths, Box_H, Y, the shared StringFormat) are state
' shared by every method, so the methods only work after CalcPage_QOH has set them, and
' Dispose_Objects releases the fonts at the end.
Imports System.Drawing.Printing
Imports Zentaza.Main_Module
Imports System.Drawing
Imports System.Reflection

Module QOH_Module
    ''' <summary>
    ''' Point1 and Point2 are reused as the endpoints of each vertical divider drawn between day
    ''' columns in a prescription's quantity band.
    ''' </summary>
    Private Point1 As PointF
    Private Point2 As PointF
    ''' <summary>
    ''' Width of the medication-info column; CalcPage_QOH sets it to 200, and
    ''' Set_QOH_Individual_Boxes wraps medication text to it.
    ''' </summary>
    Private RX_W As Single
    Private RX_H As Single
    ''' <summary>
    ''' Width of the intake-time column; it starts at 75 and CalcPage_QOH widens it to the widest
    ''' intake label measured with Narrow9Reg.
    ''' </summary>
    Private TP_W As Single
    ''' <summary>
    ''' Width of one day column, recomputed for every page from that page's number of days and
    ''' clamped to 16..30.
    ''' </summary>
    Private Box_W As Single
    ''' <summary>
    ''' Box_H starts as 20, the date-row height and the base unit Set_QOH_Individual_Boxes uses for
    ''' row heights, so it must still be 20 when Calc_QOH_Space runs; drawing later overwrites it
    ''' per prescription.
    ''' </summary>
    Private Box_H As Single
    Private Med_Spacing As Single
    Private Image_Section_Height As Single
    ''' <summary>
    ''' Module-level vertical cursor used by Print_QOH_Header and CalcPage_QOH; the section
    ''' functions and Calc_QOH_Space declare a parameter or local of the same name that hides it.
    ''' </summary>
    Private Y_Start As Single
    Private Ch As Char
    Private ltp_w As Single
    Dim Far_Right As Single
    Dim Left_Boundary As Single
    ''' <summary>
    ''' Current prescription number, 1-based: Set_QOH_Individual_Boxes uses it as its loop variable
    ''' and CalcPage_QOH as the index of the box being drawn, so a call to either leaves it at the
    ''' last index used.
    ''' </summary>
    Private Y As Integer
    Private Nb_Box_Lines As Integer
    ''' <summary>
    ''' These fonts are clones made in CalcPage_QOH and released by Dispose_Objects; any method that
    ''' measures or prints with them needs CalcPage_QOH to have run first.
    ''' </summary>
    Private Narrow8Reg As Font
    Private Narrow9Reg As Font
    Private Narrow9bold As Font
    Private Narrow10bold As Font
    Private Narrow10Reg As Font
    Private Narrow12bold As Font
    Private Narrow11bold As Font
    Private Narrow12Reg As Font
    Private Narrow16Reg As Font
    ''' <summary>
    ''' One StringFormat shared by every method, and each method changes its alignment, so every
    ''' print must set the alignment it needs rather than rely on what the previous call left.
    ''' </summary>
    Private Orient As New StringFormat

    ''' <summary>
    ''' Set only in CalcPage_QOH (1100 and 850); the header width, far-right edge and the
    ''' bottom-section anchor are all derived from them.
    ''' </summary>
    Dim Max_W As Single
    Dim Max_H As Single

    ''' <summary>
    ''' Prints the configured bottom image and text lines and returns the Y just below them. With
    ''' Calc_Only it draws nothing, so calling it with Y_Start 0, as Calc_QOH_Space does, returns
    ''' the block's height, which becomes Bottom_Section_Space.
    ''' </summary>
    Public Function Print_QOH_Bottom_Section(ByVal Y_Start As Single, ByRef ev As PrintPageEventArgs, ByVal Page_Number As Integer, ByVal Calc_Only As Boolean) As Single

        ' When drawing, the block is pushed down to Max_H minus both margins minus
        ' Bottom_Section_Space, so it sits at the page foot; if the boxes already run past that
        ' point it starts where they end.
        If Not Calc_Only Then
            If Y_Start < Max_H - Margin_Top - Margin_Bottom - Bottom_Section_Space Then
                Y_Start = Max_H - Margin_Top - Margin_Bottom - Bottom_Section_Space
            End If
        End If

        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near

        ' The image is drawn in a frame Image_Section_Height tall, but the cursor moves down 90,
        ' leaving a gap below it; nothing moves if the image name is blank or Get_DB_Image returns
        ' Nothing.
        If Config.Rpt.QOH_Bot_1_Image.Trim.Length > 0 Then

            Dim img As Image = Nothing

            img = Common.Get_DB_Image(Config.Rpt.QOH_Bot_1_Image)

            If img IsNot Nothing Then
                img.Tag = Config.Rpt.QOH_Bot_1_Image
                If Not Calc_Only Then
                    Print_Boxed_Image_Soft(ev, img, Left_Boundary + 5, Y_Start, Max_W - Margin_Left - Margin_Right - Left_Boundary - 5, Image_Section_Height, "")
                End If
                img.Dispose()
                Y_Start += 90
            End If

        End If


        ' Blank entries are skipped; every other line gets meta-data substitution and is printed
        ' with the configured bottom font, which is converted and disposed again for each line.
        For i As Integer = 0 To Config.Rpt.QOH_Bot.Count - 1
            If Config.Rpt.QOH_Bot(i).Trim.Length > 0 Then
                ltp = Replace_Meta_Data(Config.Rpt.QOH_Bot(i))
                printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.QOH_Bot_Font)
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, printfont, Left_Boundary, Y_Start, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                ' ltp_w holds the measured height of the line, not its width; each printed line
                ' advances the cursor by that height plus 2.
                ltp_w = ev.Graphics.MeasureString(ltp, printfont).Height
                Y_Start += ltp_w + 2
                printfont.Dispose()
            End If
        Next

        ' The 7-unit gap is added whenever the list has entries, even if all of them were blank
        ' and nothing was printed.
        If Config.Rpt.QOH_Bot.Count > 0 Then
            Y_Start += 7
        End If

        Return Y_Start

    End Function

    ''' <summary>
    ''' Prints the optional top image and the configured top lines starting at Y_Start and returns
    ''' the Y below them. With Calc_Only it only measures, giving the same advance as a real print.
    ''' </summary>
    Public Function Print_QOH_Top_Section(ByVal Y_Start As Single, ByRef ev As PrintPageEventArgs, ByVal Calc_Only As Boolean) As Single

        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near

        Dim img As Image = Nothing

        If Config.Rpt.QOH_Top_1_Image.Trim.Length > 0 Then

            img = Common.Get_DB_Image(Config.Rpt.QOH_Top_1_Image)

            If img IsNot Nothing Then
                img.Tag = Config.Rpt.QOH_Top_1_Image
                ' The image gets 10 units above it and advances the cursor by 90 in total after
                ' it, whether drawn or only measured.
                Y_Start += 10
                If Not Calc_Only Then
                    Print_Boxed_Image_Soft(ev, img, Left_Boundary + 5, Y_Start, Max_W - Margin_Left - Margin_Right - Left_Boundary - 5, Image_Section_Height, "")
                End If
                img.Dispose()
                Y_Start += 90
            End If

        End If

        printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.QOH_Top_Font)

        For i As Integer = 0 To Config.Rpt.QOH_Top.Count - 1
            If Config.Rpt.QOH_Top(i).Trim.Length > 0 Then
                ltp = Replace_Meta_Data(Config.Rpt.QOH_Top(i))
                ' Each configured line is wrapped to Far_Right minus Margin_Left, and every
                ' wrapped piece advances the cursor by one Font_Height, so a long entry takes
                ' several lines.
                Dim lines As String() = Split_Lines(ltp, Far_Right - Margin_Left, ev, printfont)
                For j As Integer = 0 To lines.Count - 1
                    If Not Calc_Only Then
                        Print_Information_Soft(ev, lines(j), printfont, Left_Boundary, Y_Start, Orient, Nothing, Nothing, "EN", -1, Nothing)
                    End If
                    Y_Start += Font_Height(ev, printfont, False)
                Next
            End If
        Next

        ' As in the bottom section, the trailing 7-unit gap depends only on the list having
        ' entries.
        If Config.Rpt.QOH_Top.Count > 0 Then
            Y_Start += 7
        End If

        Return Y_Start

    End Function

    ''' <summary>
    ''' Lays out the report header and returns the Y where the body starts. The layout has a centred
    ''' title, patient details in a left column, pharmacy details in a centre column starting under
    ''' the title's left edge, facility details and the app logo right-aligned, the date range at
    ''' the top right, and optionally the pharmacy logo and patient photo in the gaps between the
    ''' columns. With Calc_Only it measures only. It also sets Left_Boundary, Far_Right,
    ''' Med_Spacing, Image_Section_Height and the module Y_Start.
    ''' </summary>
    Public Function Print_QOH_Header(ByRef ev As PrintPageEventArgs, ByVal Calc_Only As Boolean) As Single

        Dim offset(5) As Integer

        Dim width_1 As Single
        Dim Height_1 As Single
        Dim Height_2 As Single
        Dim Height_5 As Single
        Dim MaxWidth_1 As Single
        Dim MaxWidth_2 As Single
        Dim MaxHeight_1 As Single

        Dim Patient_Left As Single
        Dim Facility_Width As Single
        Dim X_Start As Single
        Dim Y_Position_Left As Single
        Dim Y_Position_Right As Single
        Dim Y_Position_Center As Single
        Dim Right_Boundary_X As Single
        Dim Center As Single

        Dim Zeroposition As Integer

        ' The left edge comes from the current printer's configured offset plus 1; Far_Right is
        ' the usable right edge, and Center is half of Max_W, without margins.
        Left_Boundary = Config.Common.Printer_List(Current_Printer).Rpt_Offset_Right + 1
        Far_Right = Max_W - Margin_Right - Margin_Left
        Center = Max_W / 2

        ' The page starts at the printer's downward offset; the title is printed centred on Center
        ' at this Y.
        Y_Start = Config.Common.Printer_List(Current_Printer).Rpt_Offset_Down
        Orient.Alignment = StringAlignment.Center
        Orient.LineAlignment = StringAlignment.Near
        ' Every line advance subtracts Zeroposition (2) from the measured height, packing the
        ' lines slightly tighter than the font's full height.
        Zeroposition = 2
        ' This replaces the 14 set in CalcPage_QOH, so box sizing and the gap between prescription
        ' boxes both use 8.
        Med_Spacing = 8
        Image_Section_Height = 60

        ' A blank configured title falls back to a fixed English title.
        If Config.Rpt.QOH_Title.Trim.Length > 0 Then
            ltp = (Config.Rpt.QOH_Title)
        Else
            ltp = "Quantity On-Hand Report"
        End If

        If Not Calc_Only Then
            Print_Information_Soft(ev, ltp, Narrow16Reg, Center, Y_Start, Orient, Nothing, Nothing, "EN", -1, Nothing)
        End If
        width_1 = ev.Graphics.MeasureString(ltp, Narrow16Reg).Width
        ' The centre column's right boundary starts 10 units right of the title; the pharmacy
        ' lines can widen it, and it becomes the left edge of the patient photo.
        Right_Boundary_X = Center + width_1 / 2 + 10

        ' Patient_Left is the title's left edge, and the pharmacy column starts there.
        Patient_Left = Center - width_1 / 2

        ' MaxHeight_1 starts as the title height; further down it is reused to hold the final body
        ' Y.
        MaxHeight_1 = ev.Graphics.MeasureString(ltp, Narrow16Reg).Height - Zeroposition

        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near

        'Left Column
        Height_2 = MaxHeight_1 + Y_Start
        ' Height_2 and X_Start both hold the Y just below the title; they are the top edges of the
        ' photo and the pharmacy logo.
        X_Start = Height_2
        Y_Position_Left = Y_Start

        ' The patient name goes at the left margin on the same Y as the title, in the same large
        ' font.
        ltp = "Name : " & F_Line.LastName & ", " & F_Line.FirstName

        If Not Calc_Only Then
            Print_Information_Soft(ev, ltp, Narrow16Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
        End If

        width_1 = ev.Graphics.MeasureString(ltp, Narrow16Reg).Width
        Height_1 = ev.Graphics.MeasureString(ltp, Narrow16Reg).Height

        ' Height_2 becomes the lower of the title bottom and the name line bottom.
        Height_2 = Math.Max(Height_2, Height_1 - Zeroposition + Y_Position_Left)
        Y_Position_Left += Height_1 - Zeroposition

        ' MaxWidth_1 tracks the widest small-font line in the left column plus 10; the name line
        ' is not included. It later becomes the pharmacy logo's left edge.
        If Config.Rpt.QOH_Address Then
            ltp = F_Line.Adr1 & "  " & F_Line.Adr2

            If ltp.Trim.Length > 0 Then

                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Height_1 = ev.Graphics.MeasureString(ltp, Narrow9Reg).Height
                Y_Position_Left += Height_1 - Zeroposition
                MaxWidth_1 = Math.Max(MaxWidth_1, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width + 10)
            End If

            ltp = F_Line.City.Trim & "," & F_Line.State.Trim & "," & F_Line.Zip.Trim

            ' With city, state and zip all blank, the joined string is just the two commas, so the
            ' line is skipped.
            If ltp <> ",," Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Height_1 = ev.Graphics.MeasureString(ltp, Narrow9Reg).Height
                Y_Position_Left += Height_1 - Zeroposition
                MaxWidth_1 = Math.Max(MaxWidth_1, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width + 10)
            End If

            ltp = F_Line.Phone
            If ltp.Trim.Length > 0 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Height_1 = ev.Graphics.MeasureString(ltp, Narrow9Reg).Height
                Y_Position_Left += Height_1 - Zeroposition
                MaxWidth_1 = Math.Max(MaxWidth_1, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width + 10)
            End If

        End If

        ' The birth line needs both a date accepted by Valid_Birth_Date and the QOH_Birth setting.
        If Valid_Birth_Date(Birth_Date) And Config.Rpt.QOH_Birth = True Then
            ltp = "Birth : " & Format(Birth_Date, "MM/dd/yyyy")
            Height_1 = ev.Graphics.MeasureString(ltp, Narrow9Reg).Height
            If Not Calc_Only Then
                Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
            End If
            Y_Position_Left += Height_1 - Zeroposition
            MaxWidth_1 = Math.Max(MaxWidth_1, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width + 10)

        End If

        If F_Line.Gender.Trim.Length > 0 And Config.Rpt.QOH_Gender = True Then
            ltp = "Gender : " & F_Line.Gender
            Height_1 = ev.Graphics.MeasureString(ltp, Narrow9Reg).Height
            ' When the birth line was printed and addresses are on, gender goes on the same line
            ' as the birth date at x = 100, one line height back up, instead of on a new line; its
            ' width is then counted from that x (plus 115).
            If Valid_Birth_Date(Birth_Date) And Config.Rpt.QOH_Birth = True And Config.Rpt.QOH_Address = True Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, 100, Y_Position_Left - (Height_1 - Zeroposition), Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                MaxWidth_1 = Math.Max(MaxWidth_1, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width + 115)
            Else
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Y_Position_Left += Height_1 - Zeroposition
                MaxWidth_1 = Math.Max(MaxWidth_1, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width + 10)
            End If

        End If


        ' Comments are prefixed with the configured field title for patient comments and do not
        ' affect MaxWidth_1.
        If F_Line.Comments.ToString.Trim.Length > 0 And Config.Rpt.QOH_Comments Then
            ltp = Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "M"c, "PATIENT_COMMENTS") & F_Line.Comments
            Height_1 = ev.Graphics.MeasureString(ltp, Narrow9Reg).Height
            If Not Calc_Only Then
                Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary, Y_Position_Left, Orient, Nothing, Nothing, "EN", -1, Nothing)
            End If
            Y_Position_Left += Height_1 - Zeroposition
        End If

        ' The facility column is right-aligned on Far_Right and starts just below the title;
        ' Facility_Width tracks the leftmost x its lines reach, which becomes the photo's right
        ' edge.
        Orient.Alignment = StringAlignment.Far
        Height_1 = ev.Graphics.MeasureString("1", Narrow9Reg).Height
        Facility_Width = Far_Right
        Y_Position_Right = Y_Start + MaxHeight_1

        ' Facility lines need a facility number of zero or more and the QOH_Facility setting.
        If Facility_Info.Fac_No >= 0 And Config.Rpt.QOH_Facility Then

            ltp = Facility_Info.Facility_name

            If ltp.Trim.Length > 0 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Far_Right, Y_Position_Right, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Facility_Width = Math.Min(Facility_Width, Far_Right - ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Y_Position_Right += Height_1 - Zeroposition
            End If

            ltp = Facility_Info.Facility_Adr1.Trim & "," & Facility_Info.Facility_Adr2.Trim

            ' The length tests reject strings made only of the joining separators, so empty
            ' address parts print nothing.
            If ltp.Trim.Length > 1 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Far_Right, Y_Position_Right, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Facility_Width = Math.Min(Facility_Width, Far_Right - ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Y_Position_Right += Height_1 - Zeroposition
            End If

            ltp = Facility_Info.Facility_City.Trim & "," & Facility_Info.Facility_State.Trim & " " & Facility_Info.Facility_Zip.Trim

            If ltp.Trim.Length > 2 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Far_Right, Y_Position_Right, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Facility_Width = Math.Min(Facility_Width, Far_Right - ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Y_Position_Right += Height_1 - Zeroposition
            End If

            ltp = Facility_Info.Facility_Phone.Trim

            If ltp.Trim.Length > 1 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Far_Right, Y_Position_Right, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Facility_Width = Math.Min(Facility_Width, Far_Right - ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Y_Position_Right += Height_1 - Zeroposition
            End If

        End If

        ' The app logo is always drawn, in an 80 by 30 frame at the right edge below the facility
        ' lines, and it always adds 30 to the right column.
        If Not Calc_Only Then
            Print_Boxed_Image_Soft(ev, App_Logo, Far_Right - 80, Y_Position_Right, 80, 30, "")
        End If
        Y_Position_Right += 30

        ' Height_5 is the lowest point of the left and right columns; the centre column is added
        ' later, and the result sets the pharmacy logo's bottom edge.
        Height_5 = Math.Max(Y_Position_Left, Y_Position_Right)

        Orient.Alignment = StringAlignment.Near
        Height_1 = ev.Graphics.MeasureString("1", Narrow9Reg).Height
        Y_Position_Center = Y_Start + MaxHeight_1
        ' MaxWidth_2 is 10 units left of the pharmacy column and is the pharmacy logo's right
        ' edge, so the logo fills the gap between the left and centre columns.
        MaxWidth_2 = Patient_Left - 10

        ' Each pharmacy line starts at Patient_Left and pushes Right_Boundary_X right if it is
        ' wider than the title.
        If Config.Rpt.QOH_Pharm_Address Then
            ltp = Pharm_Name

            If ltp.Trim.Length > 0 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow10Reg, Patient_Left, Y_Position_Center, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If

                Height_1 = ev.Graphics.MeasureString("1", Narrow10Reg).Height

                Right_Boundary_X = Math.Max(Right_Boundary_X, Patient_Left + ev.Graphics.MeasureString(ltp, Narrow10Reg).Width)
                Y_Position_Center += Height_1 - Zeroposition
            End If

            ltp = Pharm_Address_1 & "," & Pharm_Address_2
            If ltp.Trim.Length > 1 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Patient_Left, Y_Position_Center, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Right_Boundary_X = Math.Max(Right_Boundary_X, Patient_Left + ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Height_1 = ev.Graphics.MeasureString("1", Narrow9Reg).Height
                Y_Position_Center += Height_1 - Zeroposition
            End If

            ltp = Pharm_City & "," & Pharm_State & " " & Pharm_Zip
            If ltp.Trim.Length > 2 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Patient_Left, Y_Position_Center, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Right_Boundary_X = Math.Max(Right_Boundary_X, Patient_Left + ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Y_Position_Center += Height_1 - Zeroposition
            End If

            ' The fax number is appended to the phone line only when a fax is configured.
            ltp = Pharm_Phone
            If Pharm_Fax.Trim.Length > 0 Then
                ltp = ltp & " Fax:" & Pharm_Fax
            End If
            If ltp.Trim.Length > 0 Then
                If Not Calc_Only Then
                    Print_Information_Soft(ev, ltp, Narrow9Reg, Patient_Left, Y_Position_Center, Orient, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Right_Boundary_X = Math.Max(Right_Boundary_X, Patient_Left + ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                Y_Position_Center += Height_1 - Zeroposition
            End If

        End If

        Orient.Alignment = StringAlignment.Far
        CustDate = F_Line.FirstDay
        ' The range covers NbDays days starting at FirstDay, so a 28-day run starting on the 1st
        ' ends on the 28th; it is right-aligned at the top-right at the title's Y.
        ltp = "Dates : " & Format(CustDate, "MMM-dd-yyyy") & " to " & Format(CustDate.AddDays(F_Line.NbDays - 1), "MMM-dd-yyyy")

        If Not Calc_Only Then
            Print_Information_Soft(ev, ltp, Narrow12Reg, Far_Right, Y_Start, Orient, Nothing, Nothing, "EN", -1, Nothing)
        End If
        width_1 = ev.Graphics.MeasureString(ltp, Narrow12Reg).Width

        ' The body starts Med_Spacing below the lowest of the three columns.
        Y_Start = Math.Max(Y_Position_Left, Math.Max(Y_Position_Right, Y_Position_Center)) + Med_Spacing
        MaxHeight_1 = Y_Start

        Height_5 = Math.Max(Height_5, Y_Position_Center)


        ' The pharmacy logo is skipped when its Tag marks it as the app logo, so the same picture
        ' is not drawn twice.
        If PharmLogo.Tag.ToString <> "App_Logo" AndAlso Config.Rpt.QOH_Logo AndAlso Not Calc_Only Then
            Print_Boxed_Image_Soft(ev, PharmLogo, MaxWidth_1, X_Start, MaxWidth_2 - MaxWidth_1, Height_5 - X_Start, "")
        End If

        Dim thePhoto As Image = Nothing
        ' For a photo, the area between title bottom and body start is stretched to at least
        ' Image_Section_Height. For example, title bottom 40 and body start 93 gives 53, so the
        ' body moves down to 100.
        If Config.Rpt.QOH_Photo Then
            thePhoto = Find_Photo(F_Line.FileNo, F_Line.LastName, F_Line.FirstName, CStr(Birth_Date), -1)
            If thePhoto IsNot Nothing Then
                If MaxHeight_1 - Height_2 < Image_Section_Height Then
                    MaxHeight_1 = Height_2 + Image_Section_Height
                    Y_Start = MaxHeight_1
                End If

                If Not Calc_Only Then
                    Print_Boxed_Image_Soft(ev, thePhoto, Right_Boundary_X, Height_2, Facility_Width - Right_Boundary_X, MaxHeight_1 - Height_2, "")
                End If

                ' Find_Photo may return the shared Patient_Photo object; that one is left alive,
                ' any other image is disposed after use.
                If Not thePhoto.Equals(Patient_Photo) Then
                    thePhoto.Dispose()
                End If
            End If
        End If

        Return Y_Start


    End Function

    ''' <summary>
    ''' Sizes the page before drawing: header and top section measured with a one-line gap between
    ''' them, bottom section measured from 0. The order matters because Set_QOH_Individual_Boxes
    ''' paginates with Bottom_Section_Space and the header's end.
    ''' </summary>
    Public Sub Calc_QOH_Space(ByRef ev As PrintPageEventArgs)

        Dim Y_Start As Single

        Y_Start = Print_QOH_Header(ev, True)
        Y_Start += ev.Graphics.MeasureString("W", Narrow9Reg).Height
        Y_Start = Print_QOH_Top_Section(Y_Start, ev, True)
        ' A bottom section that measures 0 is given 15 units, so the boxes never run to the very
        ' bottom margin.
        Bottom_Section_Space = Print_QOH_Bottom_Section(0, ev, 99, True)
        If Bottom_Section_Space = 0 Then
            Bottom_Section_Space += 15
        End If

        ' Y_Start here, the end of the header and top section, is passed as Top_Height, the space
        ' each page loses before its boxes.
        Set_QOH_Individual_Boxes(RX_W, Med_Spacing, Y_Start, Print_Type, ev)

    End Sub

    ''' <summary>
    ''' Sums the quantities still due for prescription NBM from a start day and intake slot through
    ''' End_Date. Qty_Days is indexed by prescription, slot 0..3 and day offset in the F_Line
    ''' window; the start day counts only slots from the start slot on, and later days count all
    ''' four. For example, with 1 unit at slots 0 and 2 every day over 7 days, starting at slot 2
    ''' gives 1 + 6 × 2 = 13.
    ''' </summary>
    Public Function Get_Med_Tot_Qty_From_Qty_Days(ByVal NBM As Integer, ByVal Start_Date As Date, ByVal End_Date As Date, ByVal Start_Intake_Time As Integer, ByVal Box_No As Integer) As Single

        Dim TestDate As Date = Now
        Dim totqtya As Single
        Dim StartDate As Date
        Dim StartTime As Integer

        totqtya = 0

        StartDate = Start_Date
        StartTime = Start_Intake_Time

        ' Box_No 4 or more marks a row that belongs to the additional intake code; its base-code
        ' total starts the next day at slot 0.
        If Box_No >= 4 Then
            StartDate = StartDate.AddDays(1)
            StartTime = 0
        End If

        ' Only days inside the F_Line window (FirstDay plus NbDays) are counted, whatever the
        ' requested range.
        For i As Integer = 1 To F_Line.NbDays
            TestDate = F_Line.FirstDay.AddDays(i - 1)
            If TestDate >= StartDate And TestDate <= End_Date Then
                Dim stt As Integer = 0
                If TestDate = StartDate Then
                    stt = StartTime
                End If
                For j As Integer = stt To 3
                    totqtya += Qty_Days(NBM)(j)(i - 1)
                Next
            End If
        Next

        'add the additional qty too. Only once should be in this loop...But in case it happens more than once, include it anyways

        If Box_No <= 4 Then
            ' For Box_No up to 4, the additional-code total starts at slot 0 of Start_Date;
            ' otherwise it keeps the given start slot. This part uses the unshifted Start_Date.
            Start_Intake_Time = 0
        End If


        ' The Count check keeps NBM inside Rx_Add_Int_Code; Qty_Days2 is only added when this
        ' prescription has an additional code.
        If Rx_Add_Int_Code.Count > NBM Then
            If Rx_Add_Int_Code(NBM).Trim.Length > 0 Then
                For i As Integer = 1 To F_Line.NbDays
                    TestDate = F_Line.FirstDay.AddDays(i - 1)
                    If TestDate >= Start_Date And TestDate <= End_Date Then
                        Dim stt As Integer = 0
                        If TestDate = Start_Date Then
                            stt = Start_Intake_Time
                        End If
                        For j As Integer = stt To 3
                            totqtya += Qty_Days2(NBM)(j)(i - 1)
                        Next
                    End If
                Next
            End If
        End If
        Return totqtya
    End Function

    ''' <summary>
    ''' Formats a quantity as a whole number followed by a fraction glyph for the fractional part.
    ''' For example, 2.5 gives "2½", 0.75 gives "¾" and 1.99 rounds up to "2". Values below 1 have
    ''' no whole-number part, so 0 and negative values come out empty.
    ''' </summary>
    Public Function Return_Qty_Str(ByVal Qty As Single, Optional ByVal Empty_Zero As Boolean = False) As String


        Return_Qty_Str = ""
        ' The whole part is written only from 1 up; below that the string starts empty and only
        ' the fraction is added.
        If Qty >= 1 Then
            Return_Qty_Str = Math.Floor(Qty).ToString
        End If

        ' Qty now holds only the fractional part, between 0 and 1 for positive input.
        Qty = CSng(Qty - Math.Truncate(Qty))

        ' The tests run in order and the first match wins. A tiny remainder up to 0.0001 adds "X",
        ' anything else up to 0.02 adds nothing, and each later band maps to its nearest common
        ' fraction.
        If Qty <= 0.0001 And Qty > 0 Then
            Return_Qty_Str = Return_Qty_Str & "X"
        ElseIf Qty <= 0.02 Then

        ElseIf Qty >= 0.09 And Qty <= 0.11 Then
            Return_Qty_Str = Return_Qty_Str & "⅒"

        ElseIf Qty >= 0.111 And Qty <= 0.12 Then
            Return_Qty_Str = Return_Qty_Str & "⅑"

        ElseIf Qty >= 0.121 And Qty <= 0.14 Then
            Return_Qty_Str = Return_Qty_Str & "⅛"

        ElseIf Qty >= 0.141 And Qty <= 0.15 Then
            Return_Qty_Str = Return_Qty_Str & "⅐"

        ElseIf Qty >= 0.18 And Qty <= 0.22 Then
            Return_Qty_Str = Return_Qty_Str & "⅕"

        ElseIf Qty >= 0.23 And Qty <= 0.27 Then
            Return_Qty_Str = Return_Qty_Str & "¼"

        ElseIf Qty >= 0.3 And Qty <= 0.35 Then
            Return_Qty_Str = Return_Qty_Str & "⅓"

        ElseIf Qty >= 0.36 And Qty <= 0.379 Then
            Return_Qty_Str = Return_Qty_Str & "⅜"

        ElseIf Qty >= 0.38 And Qty <= 0.42 Then
            Return_Qty_Str = Return_Qty_Str & "⅖"

        ElseIf Qty >= 0.48 And Qty <= 0.52 Then
            Return_Qty_Str = Return_Qty_Str & "½"

        ElseIf Qty >= 0.58 And Qty <= 0.62 Then
            Return_Qty_Str = Return_Qty_Str & "⅗"

        ElseIf Qty >= 0.62 And Qty < 0.65 Then
            ' Because 0.62 is caught by the ⅗ band above, this band only takes values from just
            ' above 0.62 to below 0.65.
            Return_Qty_Str = Return_Qty_Str & "⅝"

        ElseIf Qty >= 0.65 And Qty <= 0.69 Then
            Return_Qty_Str = Return_Qty_Str & "⅔"

        ElseIf Qty >= 0.73 And Qty <= 0.77 Then
            Return_Qty_Str = Return_Qty_Str & "¾"

        ElseIf Qty >= 0.78 And Qty <= 0.82 Then
            Return_Qty_Str = Return_Qty_Str & "⅘"

        ElseIf Qty >= 0.821 And Qty <= 0.84 Then
            Return_Qty_Str = Return_Qty_Str & "⅚"

        ElseIf Qty >= 0.86 And Qty <= 0.89 Then
            Return_Qty_Str = Return_Qty_Str & "⅞"

        ElseIf Qty >= 0.98 Then
            ' A remainder of 0.98 or more drops the fraction and adds one to the whole part: 1.99
            ' becomes "2" and 0.985 becomes "1".
            Return_Qty_Str = (CInt(Val(Return_Qty_Str)) + 1).ToString
        Else
            ' Remainders in the gaps between bands print as two hundredths digits: 3.05 gives
            ' "3.05" and 0.16 gives ".16".
            Return_Qty_Str = Return_Qty_Str & "." & (Qty * 100).ToString("00")
        End If

        If Return_Qty_Str = "0" And Empty_Zero Then
            Return_Qty_Str = ""
        End If

    End Function

    ''' <summary>
    ''' Builds one MAR_Box_Info_Struc per prescription in QOH_Box_Infos. Each holds the lines to
    ''' print, their fonts and Y offsets in the box, the intake slots shown as rows, the box and row
    ''' heights, the fill colour for controlled substances and the page number. ev must be supplied,
    ''' because every line is measured with ev.Graphics.
    ''' </summary>
    Public Sub Set_QOH_Individual_Boxes(ByVal RX_W As Single, ByVal Med_SPacing As Single, ByVal Top_Height As Single, ByVal Print_type As String, Optional ByRef ev As Printing.PrintPageEventArgs = Nothing)

        Dim lines As String()
        Dim Mar As MAR_Box_Info_Struc
        Dim Pattern As String

        Dim Instructions As String
        Dim Nbl As Integer
        Dim Nb_Page As Integer
        Dim Disp_Med As Integer
        Dim Y_Start As Single
        Dim Total_Height As Single
        Dim Mar_Height As Single
        Dim Mar_Line_Spacing As Single
        Dim Pic_box As Drawing.Image = Nothing

        Mar_Line_Spacing = 2

        ' Fonts in the previous boxes are clones owned by this list, so they are disposed before
        ' the list is cleared and rebuilt.
        For Each Old_Info As MAR_Box_Info_Struc In QOH_Box_Infos
            For Each Old_Font As Font In Old_Info.Font_Info
                Old_Font.Dispose()
            Next
        Next
        QOH_Box_Infos.Clear()

        Nb_Page = 0
        Total_Height = 0

        ' Rx arrays are 1-based; the loop uses the module field Y, which the drawing code also
        ' reads.
        For Y = 1 To Rx_Num

            Nbl = 0
            Mar.Line_Info = New List(Of String)
            Mar.Font_Info = New List(Of Font)
            Mar.Line_Loc = New List(Of Single)

            Mar.BackColor = Nothing

            Instructions = Rx_Instr(Y)

            ' Runs of spaces are collapsed repeatedly, so any run ends up as a single space before
            ' wrapping.
            Do While Instructions.Contains("  ")
                Instructions = Instructions.Replace("  ", " ")
            Loop

            printfont = Narrow10bold

            Y_Start = 3

            ' The name line needs a name or instructions longer than 2 characters. Only the first
            ' wrapped line of the name is kept, and the width shrinks by 50 when a pill image will
            ' sit beside it.
            If RxName(Y).Trim.Length > 2 Or Instructions.Trim.Length > 2 Then

                If Config.Rpt.QOH_Med_Photos Then
                    Pic_box = Common.Find_Pill_Image(-1, RX_NDC(Y))
                End If

                Dim Max_Rx_Width As Single
                Max_Rx_Width = RX_W
                If Pic_box IsNot Nothing Then
                    Max_Rx_Width -= 50
                End If

                lines = Split_Lines(Format_RxName_According_To_Caps(RxName(Y)), Max_Rx_Width, ev, Nothing)

                Mar.Line_Loc.Add(Y_Start)
                Mar.Line_Info.Add(lines(0))
                Mar.Font_Info.Add(CType(Narrow10bold.Clone, Font))
                ' Every line advances the offset by the height of "W" in its own font minus
                ' Mar_Line_Spacing, so lines overlap by 2 units; Line_Loc values are offsets from
                ' the box top, starting at 3.
                Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                Nbl += 1

            End If

            'Num Rx
            If RxNo(Y) IsNot Nothing AndAlso RxNo(Y).Trim.Length > 0 And Config.Rpt.QOH_RxNumber Then
                Mar.Line_Loc.Add(Y_Start)
                Mar.Line_Info.Add(Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "M"c, "RX_NO") & RxNo(Y))
                Mar.Font_Info.Add(CType(Narrow10Reg.Clone, Font))
                Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                Nbl += 1
            End If

            'Description
            If Config.Rpt.QOH_Drug_Desc Then
                ltp = Rx_Desc(Y)
                printfont = Narrow9Reg
                ' The 8-point font is chosen when the whole description is wider than the column,
                ' but at most two wrapped lines are kept.
                If ev.Graphics.MeasureString(ltp, printfont).Width > RX_W Then
                    printfont = Narrow8Reg
                End If

                lines = Split_Lines(ltp, RX_W - 2, ev, Nothing)

                If lines.Length >= 1 Then
                    Mar.Line_Loc.Add(Y_Start)
                    Mar.Line_Info.Add(lines(0))
                    Mar.Font_Info.Add(CType(printfont.Clone, Font))
                    Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                    Nbl += 1
                End If

                If lines.Length >= 2 Then
                    Mar.Line_Loc.Add(Y_Start)
                    Mar.Line_Info.Add(lines(1))
                    Mar.Font_Info.Add(CType(printfont.Clone, Font))
                    Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                    Nbl += 1
                End If

            End If

            'Instructions
            If Instructions.Trim.Length > 0 Then
                printfont = Narrow9Reg

                lines = Split_Lines(Instructions, RX_W - 3, ev, Nothing)

                ' More than two wrapped instruction lines switches every instruction line to
                ' Narrow8Reg; all wrapped lines are kept.
                If lines.Length > 2 Then
                    printfont = Narrow8Reg
                Else
                    printfont = Narrow9Reg
                End If

                lines = Split_Lines(Instructions, RX_W - 3, ev, Nothing)

                For Nn As Integer = 0 To lines.Length - 1
                    Mar.Line_Loc.Add(Y_Start)
                    Mar.Line_Info.Add(lines(Nn))
                    Mar.Font_Info.Add(CType(printfont.Clone, Font))
                    Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                    Nbl += 1
                Next
            End If


            If Config.Rpt.QOH_NDC AndAlso RX_NDC(Y).Trim.Length > 0 Then
                Mar.Line_Loc.Add(Y_Start)
                Mar.Line_Info.Add(Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "M"c, "NDC_CODE") & RX_NDC(Y))
                Mar.Font_Info.Add(CType(Narrow9Reg.Clone, Font))
                Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                Nbl += 1
            End If

            If Config.Rpt.QOH_Presc AndAlso Rx_Doctor(Y).Trim.Length > 0 Then
                Mar.Line_Loc.Add(Y_Start)
                Mar.Line_Info.Add(Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "M"c, "PRESCRIBER") & Rx_Doctor(Y))
                Mar.Font_Info.Add(CType(Narrow9Reg.Clone, Font))
                Y_Start += ev.Graphics.MeasureString("W", Mar.Font_Info(Nbl)).Height - Mar_Line_Spacing
                Nbl += 1
            End If

            ' QOH_Ctrl_Subst works as a threshold: a value N colours prescriptions whose
            ' CSA_Schedule is "1" through N. For example, 3 colours schedules "2" and "3" but not
            ' "4"; 0 leaves the box unfilled.
            If Config.Rpt.QOH_Ctrl_Subst > 0 Then
                If (Config.Rpt.QOH_Ctrl_Subst = 1 And CSA_Schedule(Y) = "1") _
                    Or (Config.Rpt.QOH_Ctrl_Subst = 2 And (CSA_Schedule(Y) = "1" Or CSA_Schedule(Y) = "2")) _
                    Or (Config.Rpt.QOH_Ctrl_Subst = 3 And (CSA_Schedule(Y) = "1" Or CSA_Schedule(Y) = "2" Or CSA_Schedule(Y) = "3")) _
                        Or (Config.Rpt.QOH_Ctrl_Subst = 4 And (CSA_Schedule(Y) = "1" Or CSA_Schedule(Y) = "2" Or CSA_Schedule(Y) = "3" Or CSA_Schedule(Y) = "4")) _
                            Or (Config.Rpt.QOH_Ctrl_Subst = 5 And (CSA_Schedule(Y) = "1" Or CSA_Schedule(Y) = "2" Or CSA_Schedule(Y) = "3" Or CSA_Schedule(Y) = "4" Or CSA_Schedule(Y) = "5")) Then

                    ' A colour name not in this list leaves BackColor at Nothing, so the box is
                    ' not filled.
                    Select Case Config.Rpt.QOH_CSA_Color
                        Case "Yellow"
                            Mar.BackColor = Brushes.Yellow
                        Case "Orange"
                            Mar.BackColor = Brushes.Orange
                        Case "Blue"
                            Mar.BackColor = Brushes.Blue
                        Case "LightRed"
                            Mar.BackColor = Brushes.Tomato
                        Case "Magenta"
                            Mar.BackColor = Brushes.Magenta
                        Case "Green"
                            Mar.BackColor = Brushes.Green
                        Case "Gray"
                            Mar.BackColor = Brushes.Gray
                    End Select

                End If

            Else
                Mar.BackColor = Nothing

            End If


            ' A marker line stands in for the pill photo; CalcPage_QOH recognises the prefix and
            ' draws an image instead of text. It does not advance the offset.
            If Pic_box IsNot Nothing Then
                Mar.Line_Loc.Add(Y_Start)
                Mar.Line_Info.Add("--MED_PHOTO--" & RX_NDC(Y))
                Mar.Font_Info.Add(CType(Narrow9Reg.Clone, Font))
            End If

            ' Pattern lists the intake slots shown as rows. Values 0..3 are base slots and 4..7
            ' are the same slots of the additional intake code; without an additional code all
            ' four base rows are shown.
            Pattern = "0|1|2|3"
            Disp_Med = 4

            ' With an additional code, rows are the base slots flagged by Pill_That_Rx_Time,
            ' followed by the flagged slots offset by 4 if Manage_Intake_Code reports the
            ' additional code as valid.
            If Rx_Add_Int_Code(Y).Trim.Length > 0 Then
                Disp_Med = 0
                Pattern = ""
                For i As Integer = 0 To 3
                    If Pill_That_Rx_Time(Y, i) Then
                        Pattern = Pattern & i.ToString & "|"
                        Disp_Med += 1
                    End If
                Next
                If Manage_Intake_Code(Y, F_Line, Rx_Add_Int_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), "N", Qty_Days).Valid Then
                    For i As Integer = 0 To 3
                        If Pill_That_Rx_Time(Y, i) Then
                            Pattern = Pattern & (i + 4).ToString & "|"
                            Disp_Med += 1
                        End If
                    Next
                End If
                ' Fewer than four rows would make the box too short, so it falls back to all four
                ' base slots plus the flagged additional slots.
                If Disp_Med < 4 Then
                    Pattern = "0|1|2|3|"
                    Disp_Med = 4
                    For i As Integer = 0 To 3
                        If Pill_That_Rx_Time(Y, i) Then
                            Pattern = Pattern & (i + 4).ToString & "|"
                            Disp_Med += 1
                        End If
                    Next
                End If
            End If

            Mar.Intake_List = Pattern.TrimEnd("|"c)

            ' Normally the box is the text height plus 3 or one row more than the slot count times
            ' Box_H, whichever is larger; for example, 4 slots and Box_H 20 give 100, each row 25.
            ' Text between 100 and 120 tall instead gets whole rows: 110 gives Round(113 / 4) = 28
            ' per row, box 112.
            If Y_Start < (Box_H * 5) Or Y_Start >= 1.2 * (Box_H * 5) Then
                Mar.RX_H = Math.Max(Y_Start + 3, Box_H * (Disp_Med + 1))
                Mar.Box_H = (Box_H * (Disp_Med + 1)) / Disp_Med
            Else
                Mar.RX_H = Math.Round((CInt(Y_Start) + 3) / 4) * Disp_Med
                Mar.Box_H = Mar.RX_H / Disp_Med
            End If

            Mar_Height = Mar.RX_H + Med_SPacing

            ' Total_Height is the space left on the current page and starts at 0, so the first box
            ' opens page 1. A box that does not fit starts a new page with a fresh budget of 850
            ' minus margins, header and bottom section.
            If Total_Height < Mar_Height Then
                Nb_Page += 1
                Total_Height = (850 - Margin_Top - Margin_Bottom - Top_Height - Bottom_Section_Space)
            End If
            ' A box taller than a whole page still gets its own page; Total_Height then goes
            ' negative, forcing the next box onto a new page.
            Mar.Page = Nb_Page
            Total_Height -= Mar_Height

            QOH_Box_Infos.Add(Mar)

        Next 'Loop for each Line on own page

    End Sub


    ''' <summary>
    ''' Print-page handler that fixes the layout sizes, paginates the boxes and draws every page in
    ''' Label_Page_Definition. Each page is a date range; each box shows its intake rows and, per
    ''' day, the quantity due from that day to the range's end. Any exception is reported through
    ''' Common.Send_Error and the fonts are still released.
    ''' </summary>
    Public Sub CalcPage_QOH(ByVal sender As Object, ByRef ev As PrintPageEventArgs)

        Try

            Left_Boundary = Config.Common.Printer_List(Current_Printer).Rpt_Offset_Right + 1
            Max_W = 1100
            Max_H = 850

            Far_Right = Max_W - Margin_Right - Margin_Left

            ' The column widths and the base row height are fixed here before any measuring;
            ' Calc_QOH_Space depends on Box_H being 20.
            RX_W = 200
            TP_W = 75
            Box_H = 20
            Med_Spacing = 14
            Image_Section_Height = 60

            ' Clones are used so that Dispose_Objects can release them without touching the shared
            ' fonts they come from.
            Narrow8Reg = CType(ArialNarrow8Reg.Clone, Font)
            Narrow9Reg = CType(ArialNarrow9Reg.Clone, Font)
            Narrow9bold = CType(ArialNarrow9bold.Clone, Font)
            Narrow10Reg = CType(ArialNarrow10Reg.Clone, Font)
            Narrow10bold = CType(ArialNarrow10Bold.Clone, Font)
            Narrow11bold = CType(ArialNarrow11bold.Clone, Font)
            Narrow12Reg = CType(ArialNarrow12Reg.Clone, Font)
            Narrow12bold = CType(ArialNarrow12bold.Clone, Font)
            Narrow16Reg = CType(ArialNarrow16Reg.Clone, Font)

            'find TP_W
            For i As Integer = 1 To Rx_Num
                ' TP_W grows to the widest label over all four slots of every prescription,
                ' including the additional-code labels and the as-needed text, so no intake label
                ' overflows its column.
                For j As Integer = 0 To 3
                    ltp = Get_MAR_Intake(j, i, False, False)
                    TP_W = Math.Max(TP_W, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                    If Rx_Add_Int_Code(i).Trim.Length > 0 Then
                        ltp = Get_MAR_Intake(j, i, False, True)
                        TP_W = Math.Max(TP_W, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)
                    End If
                Next
            Next
            ltp = As_Needed(1, True)
            TP_W = Math.Max(TP_W, ev.Graphics.MeasureString(ltp, Narrow9Reg).Width)

            'Calculate NbPages
            Calc_QOH_Space(ev)

            ' The last box carries the highest page number, so it gives the page count of one pass
            ' over all prescriptions.
            NbPages = QOH_Box_Infos(QOH_Box_Infos.Count - 1).Page

            ' Builds Label_Page_Definition, whose entries give the date range for each page drawn
            ' below.
            Set_Label_Page_Def_QOH()

            Dim Date_Row_H As Single = Box_H

            'Loop for 1 line/pages
            For Pg As Integer = 1 To Label_Page_Definition.Count
                Label_Cell_Info_Indiv.Print_Info.Clear()
                Label_Cell_Info_Indiv.Page = Pg
                Label_Cell_Info_Indiv.Cell_No = 0
                Box_H = Date_Row_H

                Y_Start = Print_QOH_Header(ev, False)
                Y_Start += ev.Graphics.MeasureString("W", Narrow9Reg).Height
                Y_Start = Print_QOH_Top_Section(Y_Start, ev, False)
                ' fRx_No remembers the first prescription drawn on this page, so the date header
                ' row is drawn only above it.
                Dim fRx_No As Integer = QOH_Rx_Start

                ' The start and end days are 1-based offsets into the F_Line window. For example,
                ' with FirstDay the 1st and a page range from the 8th to the 14th they are 8 and
                ' 14, giving 7 columns.
                QOH_Start_Day = CInt(DateDiff(DateInterval.Day, F_Line.FirstDay, Label_Page_Definition(Pg - 1).Date_Start) + 1)
                QOH_Max_Days = CInt(DateDiff(DateInterval.Day, F_Line.FirstDay, Label_Page_Definition(Pg - 1).Date_end) + 1)

                ' The width left after both margins, Left_Boundary and the two text columns is
                ' shared evenly among the days and floored. For example, 700 units over 31 days
                ' gives 22; over 14 days it is capped at 30, and over 60 days raised to 16.
                Box_W = CSng(Math.Floor((Max_W - Margin_Left - Margin_Right - TP_W - RX_W - Left_Boundary) / (QOH_Max_Days - QOH_Start_Day + 1)))

                If Box_W > 30 Then
                    Box_W = 30
                ElseIf Box_W <= 15 Then
                    Box_W = 16
                End If

                ' QOH_Rx_Start persists between pages; past the last box it wraps to 1, so a later
                ' date range draws the prescriptions again from the start.
                If QOH_Rx_Start > QOH_Box_Infos.Count Then
                    QOH_Rx_Start = 1
                    fRx_No = 1
                End If

                Current_QOH_Page = QOH_Box_Infos(QOH_Rx_Start - 1).Page

                ' Consecutive boxes are drawn while they share the page number of the first box
                ' drawn on this page.
                Do While QOH_Box_Infos(QOH_Rx_Start - 1).Page = Current_QOH_Page

                    Dim Nb_man As Integer = Split(QOH_Box_Infos(QOH_Rx_Start - 1).Intake_List, "|").Length
                    Dim pos As Integer

                    Y = QOH_Rx_Start

                    'Dates
                    If Y = fRx_No Then

                        ' The header row has "Medication Info" and "Intake Time" cells followed by
                        ' one cell per day holding its day-of-month number.
                        printfont = Narrow9bold
                        Orient.Alignment = StringAlignment.Near
                        Orient.LineAlignment = StringAlignment.Center

                        Box.Y = Y_Start
                        Box.X = Left_Boundary
                        Box.Width = RX_W
                        Box.Height = Box_H
                        Draw_Rectangle_Soft(ev, Box)
                        Print_Formatted_Info_Soft(ev, "Medication Info", printfont, Box, Orient, Nothing, Nothing)


                        Orient.Alignment = StringAlignment.Center
                        Orient.LineAlignment = StringAlignment.Center

                        Box.X = RX_W + Left_Boundary
                        Box.Height = Box_H
                        Box.Width = TP_W
                        Draw_Rectangle_Soft(ev, Box)
                        Print_Formatted_Info_Soft(ev, "Intake Time", Narrow9Reg, Box, Orient, Nothing, Nothing)

                        'prepare localization of all dates
                        Box.Height = Box_H
                        Box.Width = Box_W

                        For d As Integer = QOH_Start_Day To QOH_Max_Days
                            'Box around the date title
                            Orient.Alignment = StringAlignment.Near
                            Orient.LineAlignment = StringAlignment.Near
                            Box.Y = Y_Start
                            ' Day column d starts Box_W × (d − QOH_Start_Day) right of the intake
                            ' column.
                            Box.X = Left_Boundary + RX_W + TP_W + Box_W * (d - QOH_Start_Day)
                            Draw_Rectangle_Soft(ev, Box)

                            'print Date number
                            Orient.Alignment = StringAlignment.Center
                            Orient.LineAlignment = StringAlignment.Center
                            CustDate = F_Line.FirstDay.AddDays(d - 1)
                            ltp = Format_NLS(CustDate, "dd", -1)
                            Print_Formatted_Info_Soft(ev, ltp, Narrow9Reg, Box, Orient, Nothing, Nothing)

                        Next

                        'Print Month Name
                        Box.Height = Box_H
                        Orient.Alignment = StringAlignment.Near
                        Orient.LineAlignment = StringAlignment.Center

                        For d As Integer = QOH_Start_Day To QOH_Max_Days
                            ' A month label goes over the first column and over every 1st of a
                            ' month, placed half a line above the date row.
                            If d = QOH_Start_Day Or F_Line.FirstDay.AddDays(d - 1).Day = 1 Then
                                CustDate = F_Line.FirstDay.AddDays(d - 1)

                                ' The full month name is used when at least three days of that
                                ' month are shown from here; otherwise the short name, in
                                ' Narrow8Reg on the month's last day. For example, starting on the
                                ' 31st gives the short name in the small font.
                                If CustDate.AddDays(2).Month = CustDate.Month Then
                                    ltp = Format(CustDate, "MMMM")
                                    printfont = Narrow10Reg
                                Else
                                    ltp = Format(CustDate, "MMM")
                                    If CustDate.AddDays(1).Month <> CustDate.Month Then
                                        printfont = Narrow8Reg
                                    Else
                                        printfont = Narrow10Reg
                                    End If
                                End If

                                ' The first letter is capitalised only for names of two or more
                                ' characters, and periods are removed from the month name.
                                Ch = UCase(ltp.Chars(0))
                                If ltp.Length >= 2 Then
                                    ltp = Ch & ltp.Substring(1, Len(ltp) - 1)
                                End If
                                ltp = ltp.Replace(".", "")

                                Print_Information_Soft(ev, ltp, printfont, Left_Boundary + RX_W + TP_W + Box_W * (d - QOH_Start_Day), Y_Start - ev.Graphics.MeasureString("w", Narrow10Reg).Height / 2, Orient, Nothing, Nothing, "EN", -1, Nothing)
                            End If

                        Next

                        Y_Start += Box_H

                    End If


                    'Medication name printed once
                    printfont = Narrow9bold
                    Orient.Alignment = StringAlignment.Near
                    Orient.LineAlignment = StringAlignment.Near

                    ' The medication cell spans the box's full height; its lines are printed at
                    ' their stored offsets from the box top.
                    Box.Y = Y_Start
                    Box.X = Left_Boundary
                    Box.Width = RX_W
                    Box.Height = QOH_Box_Infos(Y - 1).RX_H

                    ' Box_H is overwritten here with this Rx's row height. The date row on a later
                    ' page uses the height restored at the start of each page.
                    RX_H = QOH_Box_Infos(Y - 1).RX_H
                    Box_H = QOH_Box_Infos(Y - 1).Box_H

                    Draw_Rectangle_Soft(ev, Box)
                    ' Only prescriptions coloured by Set_QOH_Individual_Boxes get a filled
                    ' medication cell.
                    If QOH_Box_Infos(Y - 1).BackColor IsNot Nothing Then
                        Fill_Rectangle_Soft(ev, QOH_Box_Infos(Y - 1).BackColor, Box, Config.Rpt.QOH_CSA_Color)
                    End If

                    For i As Integer = 0 To QOH_Box_Infos(Y - 1).Line_Info.Count - 1
                        Dim WriteText As Boolean = True
                        printfont = QOH_Box_Infos(Y - 1).Font_Info(i)
                        ltp = QOH_Box_Infos(Y - 1).Line_Info(i)

                        Dim MED_Start_Pos As Integer = 0
                        ' Marker lines draw the No_Image resource in a 35-unit square at the
                        ' cell's right edge instead of the marker text.
                        If ltp.Contains("--MED_PHOTO--") Then
                            ltp = ltp.Replace("--MED_PHOTO--", "")
                            Dim Img As Image = My.Resources.No_Image
                            Img.Tag = "MED_PHOTO" & RX_NDC(Y)
                            Print_Boxed_Image_Soft(ev, Img, Left_Boundary + RX_W - 35, Y_Start, 35, 35, "")
                            Img.Dispose()
                            WriteText = False
                        End If

                        If WriteText Then
                            Print_Information_Soft(ev, ltp, printfont, Left_Boundary + MED_Start_Pos, QOH_Box_Infos(Y - 1).Line_Loc(i) + Y_Start, Orient, Nothing, Nothing, "EN", -1, Nothing)
                        End If


                    Next

                    'get the nbr of qty for each intake times
                    Manage_Intake_Code(Y, F_Line, Orig_Int_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), RX_Profile_Only(Y), Qty_Days)

                    ' Qty_Days was just reloaded for the original intake code; the colour lookups
                    ' below use slot index 0 for the base rows.
                    Get_MAR_Color(QOH_Rx_Start, 0, False)
                    Printer_Supports_Color = Printer_SupportsColor(ev)

                    Dim Pat() As String
                    Dim PRNflag As Boolean

                    ' Pat gives each row's slot; values of 4 or more are additional-code rows.
                    Pat = Split(QOH_Box_Infos(Y - 1).Intake_List, "|")
                    ' PRN prescriptions keep their slot values unchanged and skip the
                    ' additional-code reload.
                    PRNflag = Rx_Intake_Code(Y).StartsWith("PRN")

                    For i As Integer = 1 To Nb_man

                        pos = CInt(Pat(i - 1))

                        'get the nbr of qty for each intake times
                        If pos >= 4 And Not PRNflag Then
                            ' For an additional-code row, Qty_Days is reloaded with that code and
                            ' the colours fetched for the row, then pos is reduced to the matching
                            ' base slot for colour and label.
                            Manage_Intake_Code(Y, F_Line, Rx_Add_Int_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), RX_Profile_Only(Y), Qty_Days)
                            If Config.Std.Use_Color_Reports = True Then
                                Get_MAR_Color(QOH_Rx_Start, i, False)
                                Printer_Supports_Color = Printer_SupportsColor(ev)
                            End If
                            pos -= 4
                        End If

                        'Intake times
                        Orient.Alignment = StringAlignment.Near
                        Orient.LineAlignment = StringAlignment.Near
                        ' Row i of the intake column sits Box_H × (i − 1) below the box top; Box_H
                        ' now holds this prescription's row height.
                        Box.Y = Y_Start + Box_H * (i - 1)
                        Box.X = RX_W + Left_Boundary
                        Box.Height = Box_H
                        Box.Width = TP_W
                        Draw_Rectangle_Soft(ev, Box)

                        ' The fill rectangle is inset by 1 on every side so the fill does not
                        ' paint over the border.
                        Box.X = Box.X + 1
                        Box.Y = Box.Y + 1
                        Box.Width = Box.Width - 2
                        Box.Height = Box.Height - 2

                        If Config.Std.Use_Color_Reports And Printer_Supports_Color(pos Mod 4) Then
                            If (pos Mod 4) = 0 Then
                                Fill_Rectangle_Soft(ev, Color_AM, Box, Color_AM.Color.ToArgb.ToString)
                            ElseIf (pos Mod 4) = 1 Then
                                Fill_Rectangle_Soft(ev, Color_PM, Box, Color_PM.Color.ToArgb.ToString)
                            ElseIf (pos Mod 4) = 2 Then
                                Fill_Rectangle_Soft(ev, Color_SP, Box, Color_SP.Color.ToArgb.ToString)
                            ElseIf (pos Mod 4) = 3 Then
                                Fill_Rectangle_Soft(ev, Color_HS, Box, Color_HS.Color.ToArgb.ToString)
                            End If
                        End If

                        Orient.Alignment = StringAlignment.Center
                        Orient.LineAlignment = StringAlignment.Center
                        ' The label is looked up with the reduced slot, and Use_Additional is true
                        ' when the original pattern value was 4 or more. Get_QOH_Intake also
                        ' resets the colour brushes that later fills read.
                        ltp = Get_QOH_Intake(pos, QOH_Rx_Start, False, CDbl(Pat(i - 1)) >= 4)
                        Print_Information_Soft(ev, ltp, Narrow9Reg, Left_Boundary + RX_W + TP_W / 2, Y_Start + Box_H / 2 + Box_H * (i - 1), Orient, Nothing, Nothing, "EN", -1, Nothing)

                    Next 'Next DispTime for same medication

                    Orient.Alignment = StringAlignment.Near
                    Orient.LineAlignment = StringAlignment.Near

                    'get the nbr of qty for each intake times
                    Manage_Intake_Code(Y, F_Line, Rx_Intake_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), RX_Profile_Only(Y), Qty_Days)

                    Get_MAR_Color(QOH_Rx_Start, 0, False)
                    Printer_Supports_Color = Printer_SupportsColor(ev)

                    For Q As Integer = 1 To Nb_man

                        pos = CInt(Pat(Q - 1))

                        'get the nbr of qty for each intake times
                        If pos >= 4 And Not PRNflag Then
                            Manage_Intake_Code(Y, F_Line, Rx_Add_Int_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), RX_Profile_Only(Y), Qty_Days)

                            If Config.Std.Use_Color_Reports = True Then
                                Get_MAR_Color(QOH_Rx_Start, Q, False)
                                Printer_Supports_Color = Printer_SupportsColor(ev)
                            End If
                            pos -= 4
                        End If

                        'print qty boxes
                        Box.Width = Box_W * (QOH_Max_Days - QOH_Start_Day + 1)

                        ' Each row gets one rectangle spanning all day columns, inset by 2 for its
                        ' fill; the day dividers are drawn over it afterwards.
                        Box.Height = Box_H
                        Box.Y = Y_Start + Box_H * (Q - 1)
                        Box.X = RX_W + TP_W + Left_Boundary
                        Draw_Rectangle_Soft(ev, Box)

                        Box.X = Box.X + 2
                        Box.Y = Box.Y + 2
                        Box.Height = Box.Height - 4
                        Box.Width = Box.Width - 4

                        If Config.Std.Use_Color_Reports And Printer_Supports_Color(pos Mod 4) Then
                            ' This fill compares pos itself, so a row whose pos is still 4 or more
                            ' gets an outline but no fill.
                            If pos = 0 Then
                                Fill_Rectangle_Soft(ev, Color_AM, Box, Color_AM.Color.ToArgb.ToString)
                            ElseIf pos = 1 Then
                                Fill_Rectangle_Soft(ev, Color_PM, Box, Color_PM.Color.ToArgb.ToString)
                            ElseIf pos = 2 Then
                                Fill_Rectangle_Soft(ev, Color_SP, Box, Color_SP.Color.ToArgb.ToString)
                            ElseIf pos = 3 Then
                                Fill_Rectangle_Soft(ev, Color_HS, Box, Color_HS.Color.ToArgb.ToString)
                            End If
                        End If



                    Next

                    'Draw Qty box lines
                    For i As Integer = 1 To QOH_Max_Days - QOH_Start_Day + 1
                        ' One divider is drawn at the right edge of each day column, running the
                        ' full height of this prescription's rows.
                        Point1.Y = Y_Start
                        Point1.X = Left_Boundary + RX_W + TP_W + Box_W * (i)
                        Point2.Y = Point1.Y + Box_H * (Nb_man)
                        Point2.X = Point1.X
                        Draw_Line_Soft(ev, Point1, Point2)
                    Next

                    'get the nbr of qty for each intake times
                    Manage_Intake_Code(Y, F_Line, Orig_Int_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), RX_Profile_Only(Y), Qty_Days)
                    ' Before quantities are read, Qty_Days is loaded from the original code and
                    ' Qty_Days2 from the additional code, because the cells below read base rows
                    ' from one and additional rows from the other.
                    If Rx_Add_Int_Code(Y).Trim.Length > 0 Then
                        Manage_Intake_Code(Y, F_Line, Rx_Add_Int_Code(Y), Rx_Start(Y), Rx_End(Y), Rx_HoldUntil(Y), RX_Profile_Only(Y), Qty_Days2)
                    End If

                    Get_MAR_Color(QOH_Rx_Start, 0, False)
                    Printer_Supports_Color = Printer_SupportsColor(ev)

                    'Print quantity
                    For q As Integer = 1 To Nb_man

                        pos = CInt(Pat(q - 1))

                        'get the nbr of qty for each intake times
                        If pos >= 4 And Not PRNflag Then
                            If Config.Std.Use_Color_Reports = True Then
                                Get_MAR_Color(QOH_Rx_Start, q, False)
                                Printer_Supports_Color = Printer_SupportsColor(ev)
                            End If
                            pos -= 4
                        End If

                        ' Rows whose prescription number is beyond Rx_Num print no quantities.
                        If QOH_Rx_Start <= Rx_Num Then

                            Orient.Alignment = StringAlignment.Center
                            Orient.LineAlignment = StringAlignment.Center

                            For x As Integer = QOH_Start_Day To QOH_Max_Days
                                ' A cell gets a number only on days when this row's own slot has a
                                ' quantity. The number is the running total from that slot through
                                ' the page's last day. For example, with 1 unit per day at slots 0
                                ' and 2 over 7 days, the slot 0 row shows 14 on day 1 and 2 on day
                                ' 7.
                                If (Qty_Days(Y)(pos)(x - 1) > 0 And CDbl(Pat(q - 1)) < 4) Or (Qty_Days2(Y)(pos)(x - 1) > 0 And CDbl(Pat(q - 1)) >= 4) Then

                                    Dim NUM As String
                                    NUM = Return_Qty_Str(CSng(Get_Med_Tot_Qty_From_Qty_Days(Y, F_Line.FirstDay.AddDays(x - 1), F_Line.FirstDay.AddDays(QOH_Max_Days - 1), pos, CInt(Pat(q - 1))).ToString), False)

                                    Box.X = Left_Boundary + RX_W + TP_W + Box_W * (x - QOH_Start_Day)

                                    ' The number uses the last font from the medication lines,
                                    ' falling back to Narrow8Reg and then the 7-point font when it
                                    ' is wider than the column.
                                    If ev.Graphics.MeasureString(NUM, printfont).Width < Box_W Then
                                        Print_Information_Soft(ev, NUM, printfont, Box.X + Box_W / 2, Y_Start + Box_H / 2 + Box_H * (q - 1), Orient, Nothing, Nothing, "EN", -1, Nothing)
                                    ElseIf ev.Graphics.MeasureString(NUM, Narrow8Reg).Width < Box_W Then
                                        Print_Information_Soft(ev, NUM, Narrow8Reg, Box.X + Box_W / 2, Y_Start + Box_H / 2 + Box_H * (q - 1), Orient, Nothing, Nothing, "EN", -1, Nothing)
                                    Else
                                        Print_Information_Soft(ev, NUM, ArialNarrow7Reg, Box.X + Box_W / 2, Y_Start + Box_H / 2 + Box_H * (q - 1), Orient, Nothing, Nothing, "EN", -1, Nothing)
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' The next box starts below this one plus Med_Spacing, which Print_QOH_Header
                    ' set to 8.
                    Y_Start += QOH_Box_Infos(Y - 1).RX_H + Med_Spacing

                    QOH_Rx_Start += 1

                    ' After the last box the page loop ends; QOH_Rx_Start then sits one past the
                    ' last box and wraps on the next page.
                    If QOH_Rx_Start > QOH_Box_Infos.Count Then
                        Exit Do
                    End If

                Loop 'Next Qty_Days Box


                ' The bottom section starts at the page foot unless the boxes already run below
                ' that point.
                Y_Start = Print_QOH_Bottom_Section(Y_Start, ev, Pg, False)

                Insert_Label_Cell_Info()

            Next Pg

            ' The cloned fonts are released after the last page, and also in the error path below.
            Dispose_Objects()

        Catch ex As Exception
            Common.Send_Error(MethodBase.GetCurrentMethod.Name, "", ex.Message, New StackTrace(ex, True))
            Dispose_Objects()
        End Try

    End Sub


    ''' <summary>
    ''' Returns the label for intake slot Int_Time and sets the shared Color_AM, Color_PM, Color_SP,
    ''' Color_HS and Color_PRN brushes. It first picks an intake-time set name, then the index of
    ''' that set in Config.Common.Intake_Times, and Return_Int_Time_Desc builds the label from that
    ''' index.
    ''' </summary>
    Public Function Get_QOH_Intake(ByVal Int_Time As Integer, ByVal Pill_NO As Integer, ByVal Is_PRN As Boolean, ByVal Use_Additional As Boolean) As String

        Dim theIntake As String = ""
        Dim theIntakeName As String = ""
        Dim theKey As Integer
        Dim Intake_Time_Key As Integer

        ' The name is chosen by precedence: the prescription's additional times when
        ' Use_Additional, the prescription's custom times, the patient's custom times, the
        ' facility's set, then the configured default.
        If Use_Additional And Pill_NO > 0 Then
            theIntakeName = Rx_Add_Int_Times(Pill_NO)

        ElseIf Rx_Custom_Intake_Time(Pill_NO) <> "-- Standard --" And Pill_NO > 0 Then

            ' The prescription-level test compares the text exactly, while the patient-level test
            ' below ignores case and surrounding spaces.
            theIntakeName = Rx_Custom_Intake_Time(Pill_NO)

        ElseIf F_Line.Custom_Intake_Times.ToUpper.Trim <> "-- Standard --".ToUpper.Trim Then
            theIntakeName = F_Line.Custom_Intake_Times
        Else
            If Facility_Info.Fac_No >= 0 Then
                theIntakeName = Facility_Info.Facility_Intake
            Else
                ' If several sets are marked default, the last one wins.
                For i As Integer = 0 To Config.Common.Intake_Times.Count - 1
                    If Config.Common.Intake_Times(i).Defaut = True Then
                        theIntakeName = Config.Common.Intake_Times(i).Int_Name
                    End If
                Next
            End If
        End If

        ' An empty name is replaced by a fixed fallback name before the lookup.
        If theIntakeName.Trim.Length = 0 Then
            theIntakeName = "Zentaza"
        End If

        theKey = -1
        ' The name is matched ignoring case and surrounding spaces; with duplicate names the last
        ' match wins.
        For i As Integer = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(i).Int_Name.ToUpper.Trim = theIntakeName.ToUpper.Trim Then
                theKey = i
            End If
        Next
        ' If no set matches the name, the last default set is used; if there is none, index 0 is
        ' used.
        If theKey = -1 Then
            For i As Integer = 0 To Config.Common.Intake_Times.Count - 1
                If Config.Common.Intake_Times(i).Defaut Then
                    theKey = i
                End If
            Next
        End If

        Intake_Time_Key = 0
        If theKey > -1 Then
            Intake_Time_Key = theKey
        End If

        ' Slot 4 with Is_PRN gives a fixed as-needed text instead of a slot description.
        If Int_Time = 4 And Is_PRN = True Then
            theIntake = "Take as Needed"
        Else
            theIntake = Return_Int_Time_Desc(Int_Time, Pill_NO, Intake_Time_Key)
        End If

        ' New brushes are built from the colour set named by the chosen intake-time set; if no
        ' colour set matches, the brushes keep their previous values.
        For i As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i).Color_Set_Name.Trim.ToUpper = Config.Common.Intake_Times(Intake_Time_Key).Int_Color_Set.Trim.ToUpper Then
                Color_AM = New SolidBrush(Color.FromArgb(Config.Common.Color_Sets(i).Color_AM))
                Color_PM = New SolidBrush(Color.FromArgb(Config.Common.Color_Sets(i).Color_PM))
                Color_SP = New SolidBrush(Color.FromArgb(Config.Common.Color_Sets(i).Color_SP))
                Color_HS = New SolidBrush(Color.FromArgb(Config.Common.Color_Sets(i).Color_HS))
                Color_PRN = New SolidBrush(Color.FromArgb(Config.Common.Color_Sets(i).Color_PRN))
            End If
        Next

        Return theIntake

    End Function

    ''' <summary>
    ''' Releases the cloned report fonts and clears the fields, so another call, or one after a
    ''' failed run, does nothing for fonts already released.
    ''' </summary>
    Public Sub Dispose_Objects()

        If Narrow8Reg IsNot Nothing Then
            Narrow8Reg.Dispose()
        End If
        Narrow8Reg = Nothing

        If Narrow9Reg IsNot Nothing Then
            Narrow9Reg.Dispose()
        End If
        Narrow9Reg = Nothing

        If Narrow9bold IsNot Nothing Then
            Narrow9bold.Dispose()
        End If
        Narrow9bold = Nothing

        If Narrow10bold IsNot Nothing Then
            Narrow10bold.Dispose()
        End If
        Narrow10bold = Nothing

        If Narrow10Reg IsNot Nothing Then
            Narrow10Reg.Dispose()
        End If
        Narrow10Reg = Nothing

        If Narrow12bold IsNot Nothing Then
            Narrow12bold.Dispose()
        End If
        Narrow12bold = Nothing

        If Narrow11bold IsNot Nothing Then
            Narrow11bold.Dispose()
        End If
        Narrow11bold = Nothing

        If Narrow12Reg IsNot Nothing Then
            Narrow12Reg.Dispose()
        End If
        Narrow12Reg = Nothing

        If Narrow16Reg IsNot Nothing Then
            Narrow16Reg.Dispose()
        End If
        Narrow16Reg = Nothing

    End Sub

End Module
