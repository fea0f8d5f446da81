' Builds a paginated print report that lists prescriptions in ten columns. CalcPage_CSMDR sizes
' the columns, calls Print_Header_CSMDR for the page header, then draws one row per index from
' CSMDR_Pos up to Rx_Num until the next row would cross into the bottom section. Box1, Box_Widths,
' Far_Right and the StringFormat fields are shared by both methods. Box_Widths and Far_Right must
' be set before the header runs, and the header leaves Box1 on the column-heading row, which the
' row loop starts below. While rows remain, a page is added and control jumps back to redraw the
' header and continue.
Imports System.Drawing.Printing
Imports Zentaza.Main_Module

Module Report_Storage_Destruction_Report
    Dim Orient As StringFormat = New StringFormat
    ''' <summary>
    ''' Base widths sum to 995; their order matches the Select Case columns in the row loop (#,
    ''' medication, count, instructions, expiration, filled, started, doctor, Rx number, refills).
    ''' </summary>
    Dim Init_Widths() As Single = {20, 185, 50, 205, 80, 70, 70, 180, 80, 55}
    Dim Box1 As RectangleF
    Dim Center_Orient As StringFormat = New StringFormat
    Dim Left_Center_Orient As StringFormat = New StringFormat
    Dim Box_Widths() As Single
    Dim Far_Right As Single

    Sub CalcPage_CSMDR(ByVal sender As Object, ByRef ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim start_time As DateTime = Now
        Dim j As Integer

        Label_Page_Definition.Clear()
        Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
        Label_Cell_Info_Indiv.Print_Info.Clear()
        Label_Cells_Infos.Clear()

        Label_Cell_Info_Indiv.Page = 1
        Label_Cell_Info_Indiv.Cell_No = 0

        Add_Report_Page()
        Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count

        ' Usable width of a 1100-wide page. For example, margins of 25 each give 1045, so the 995
        ' base width leaves 50 spare, and columns 1 and 3 each gain 25.
        Far_Right = 1100 - Margin_Right - Margin_Left - 5

        ' Works on a copy so the widening below never accumulates into Init_Widths across calls.
        Box_Widths = Init_Widths.Clone
        Left_Center_Orient.Alignment = StringAlignment.Near
        Left_Center_Orient.LineAlignment = StringAlignment.Center

        Dim width As Single
        For j = 0 To Box_Widths.Length - 1
            width += Box_Widths(j)
        Next

        ' Widths are only ever increased; if the base total already meets Far_Right, the columns
        ' keep their base sizes.
        If width < Far_Right Then
            Dim add_width As Single = (Far_Right - width) / 2
            Box_Widths(1) += add_width
            Box_Widths(3) += add_width
        End If

' Jump target for each further page; the header, configuration load and quantity totals are all
' redone per page.
MARKER_1:


        Print_Header_CSMDR(ev)

        Load_Required_Config()
        Get_Total_Qty()

        ' CSMDR_Pos is not reset here, so it carries over between pages, and the caller decides
        ' where listing starts.
        Do While CSMDR_Pos <= Rx_Num

            Orient.Alignment = StringAlignment.Near
            Orient.LineAlignment = StringAlignment.Near

            'Calculate Max Line for Current Line
            Dim Y_Increment As Single = 0
            ' First pass only measures: the row height is the tallest wrapped text among
            ' medication (1), instructions (3) and doctor (7), as line count times the height of
            ' one line of ArialNarrow9Reg.
            For PP = 0 To Box_Widths.Length - 1

                Box1.Width = Box_Widths(PP)
                Select Case PP
                    Case 1
                        Y_Increment = Math.Max(Y_Increment, Split_Lines(RxName(CSMDR_Pos), Box1.Width, ev, ArialNarrow9Reg).Length * ev.Graphics.MeasureString("1", ArialNarrow9Reg).Height)
                    Case 3
                        Y_Increment = Math.Max(Y_Increment, Split_Lines(Orig_Instr(CSMDR_Pos), Box1.Width, ev, ArialNarrow9Reg).Length * ev.Graphics.MeasureString("1", ArialNarrow9Reg).Height)
                    Case 7
                        Y_Increment = Math.Max(Y_Increment, Split_Lines(Rx_Doctor(CSMDR_Pos), Box1.Width, ev, ArialNarrow9Reg).Length * ev.Graphics.MeasureString("1", ArialNarrow9Reg).Height)
                End Select
                Box1.X = Box1.X + Box1.Width

            Next

            ' Adds 2 units of padding above and 2 below the text.
            Y_Increment += 4 ' Margin 2 top, and 2 Down

            Box1.X = Margin_Left + Config.Std.Rpt_Offset_Right
            Box1.Y = Box1.Y + Box1.Height
            Box1.Height = Y_Increment

            ' 850 is the page bottom used throughout, less the space Print_Header_CSMDR reserved
            ' for the instructions block. A row that does not fit leaves CSMDR_Pos unchanged, so
            ' that row is drawn first on the next page.
            If Y_Increment + Box1.Y > 850 - Bottom_Section_Space Then
                Exit Do
            Else
                For PP = 0 To Box_Widths.Length - 1
                    Box1.Width = Box_Widths(PP)

                    Draw_Rectangle_Soft(ev, Box1)
                    Select Case PP
                        Case 0 ' #
                            ' The row number is the prescription index itself, so numbering
                            ' continues across pages.
                            Print_Formatted_Info_Soft(ev, CSMDR_Pos.ToString & ".", ArialNarrow9Reg, Box1, Left_Center_Orient)

                        Case 1 ' Medication
                            Print_Formatted_Info_Soft(ev, RxName(CSMDR_Pos), ArialNarrow9Reg, Box1, Left_Center_Orient, , )

                        Case 2 ''Count
                            Print_Formatted_Info_Soft(ev, Tot_Rx_Qty(CSMDR_Pos).ToString(), ArialNarrow9Reg, Box1, Center_Orient)

                        Case 3 ' Instruction
                            Print_Formatted_Info_Soft(ev, Orig_Instr(CSMDR_Pos), ArialNarrow9Reg, Box1, Left_Center_Orient, , )

                        Case 4  ' Expiration
                            Print_Formatted_Info_Soft(ev, Rx_Expiry(CSMDR_Pos), ArialNarrow9Reg, Box1, Center_Orient)

                        Case 5  ' Date filled
                            ' Fill date and start date come from F_Line rather than the per-index
                            ' arrays, so every row shows the same two dates.
                            Print_Formatted_Info_Soft(ev, Format(F_Line.Fill_Date, "MM/dd/yyyy"), ArialNarrow9Reg, Box1, Center_Orient)

                        Case 6  ' Date started
                            Print_Formatted_Info_Soft(ev, Format(F_Line.FirstDay, "MM/dd/yyyy"), ArialNarrow9Reg, Box1, Center_Orient)

                        Case 7  ' Doctor
                            Print_Formatted_Info_Soft(ev, Rx_Doctor(CSMDR_Pos), ArialNarrow9Reg, Box1, Left_Center_Orient, , )

                        Case 8 ' RX Num
                            Print_Formatted_Info_Soft(ev, RxNo(CSMDR_Pos), ArialNarrow9Reg, Box1, Center_Orient)

                        Case 9 ' Rep Num
                            Print_Formatted_Info_Soft(ev, Rx_Rep(CSMDR_Pos).ToString(), ArialNarrow9Reg, Box1, Center_Orient)

                    End Select
                    Box1.X = Box1.X + Box1.Width
                Next
                CSMDR_Pos = CSMDR_Pos + 1
            End If
        Loop

        ' Runs once per page, after that page's rows are laid out.
        Insert_Label_Cell_Info()

        ' Exit Do above is the only way to leave the loop with rows remaining, which triggers
        ' another page.
        If CSMDR_Pos <= Rx_Num Then
            Add_Report_Page()
            Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count
            GoTo MARKER_1
        End If


        ' Logs the elapsed time since start_time under this method's name.
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, start_time, "")

    End Sub

    Sub Print_Header_CSMDR(ByRef ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim start_time As Date = Now
        Dim Bottom As Single
        Dim Far_Left As Single
        Dim Top As Single
        Dim Photo_Top As Single
        Dim Photo_Bottom As Single
        Dim Body_Text As String

        ' Center_Orient is also used by the row loop in CalcPage_CSMDR, so this header must run
        ' before any rows are drawn.
        Center_Orient.Alignment = StringAlignment.Center
        Center_Orient.LineAlignment = StringAlignment.Center
        Orient.Alignment = StringAlignment.Center
        Orient.LineAlignment = StringAlignment.Near

        ' A logo whose Tag is not "App_Logo" is printed as an image; otherwise the pharmacy name
        ' is printed as text in its place.
        If PharmLogo.Tag.ToString <> "App_Logo" Then
            Print_Boxed_Image_Soft(ev, PharmLogo, Margin_Left + Config.Std.Rpt_Offset_Right, Margin_Top + Config.Std.Rpt_Offset_Down, 100, 50)
        Else
            Print_Information_Soft(ev, Pharm_Name, ArialNarrow11bold, Margin_Left + Config.Std.Rpt_Offset_Right, Margin_Top + Config.Std.Rpt_Offset_Down, Generic_Orient)
        End If

        Top = 50 + Margin_Top + Config.Std.Rpt_Offset_Down
        Dim Line_Height As Single = ev.Graphics.MeasureString("1", ArialNarrow9Reg).Height - 1

        Body_Text = Pharm_Address_1 & "," & Pharm_Address_2
        ' With both address parts empty the text is just ",", which has length 1 and is skipped.
        If Body_Text.Trim.Length > 1 Then
            Print_Information_Soft(ev, Body_Text, ArialNarrow9Reg, Margin_Left + Config.Std.Rpt_Offset_Right, Top, Generic_Orient)
            Top += Line_Height
        End If

        Body_Text = Pharm_City & "," & Pharm_State & " " & Pharm_Zip
        ' With city, state and zip all empty, the trimmed text is "," and fails the length test; a
        ' lone state such as "CA" gives ",CA", which passes.
        If Body_Text.Trim.Length > 2 Then
            Print_Information_Soft(ev, Body_Text, ArialNarrow9Reg, Margin_Left + Config.Std.Rpt_Offset_Right, Top, Generic_Orient)
            Top += Line_Height
        End If

        Body_Text = Pharm_Phone
        If Pharm_Fax.Trim.Length > 0 Then
            Body_Text &= " Fax:" & Pharm_Fax
        End If
        If Body_Text.Trim.Length > 0 Then
            Print_Information_Soft(ev, Body_Text, ArialNarrow9Reg, Margin_Left + Config.Std.Rpt_Offset_Right, Top, Generic_Orient)
        End If

        Body_Text = "CENTRALLY STORED MEDICATION AND DESTRUCTION RECORD"
        ' Centred on x = 550 because Orient is set to centre alignment above.
        Print_Information_Soft(ev, Body_Text, ArialNarrow14Bold, 550, (Margin_Top + Config.Std.Rpt_Offset_Down), Orient)

        ' The patient photo area starts 10 units below the title line.
        Photo_Top = Margin_Top + ev.Graphics.MeasureString("1", ArialNarrow14Bold).Height + 10

        Orient.Alignment = StringAlignment.Near

        ' Space reserved under the rows for the instructions text, which is printed at 40 and 23
        ' units above the same bottom limit.
        Bottom_Section_Space = Margin_Bottom + Margin_Top + 40 + 15 + Config.Std.Rpt_Offset_Down

        Print_Information_Soft(ev, "INSTRUCTIONS :", ArialNarrow11bold, Margin_Left + Config.Std.Rpt_Offset_Right, 850 - Margin_Bottom - Margin_Top - 40, Orient)
        Print_Information_Soft(ev, "Centrally stored medications shall be kept in a safe and locked place that is not accessible to any person(s)", ArialNarrow10Reg, Margin_Left + 105 + Config.Std.Rpt_Offset_Right, 850 - Margin_Bottom - Margin_Top - 40, Orient)

        Body_Text = "except authorized individuals. Medication records on each client/resident shall be maintained for at least one year."
        Print_Information_Soft(ev, Body_Text, ArialNarrow10Reg, Margin_Left + 105 + Config.Std.Rpt_Offset_Right, 850 - Margin_Bottom - Margin_Top - 23, Orient)
        ' Right end of the second instruction line plus 5; this becomes the left edge of the photo
        ' box.
        Far_Left = ev.Graphics.MeasureString(Body_Text, ArialNarrow10Reg).Width + Margin_Left + 110 + Config.Std.Rpt_Offset_Right


        Orient.Alignment = StringAlignment.Near

        Print_Boxed_Image_Soft(ev, App_Logo, Far_Right - 100 + Config.Std.Rpt_Offset_Right, Margin_Top + Config.Std.Rpt_Offset_Down, 100, 30)

        ' The facility boxes are 195 wide and right-aligned to Far_Right.
        Box1.X = Far_Right - 195 + Config.Std.Rpt_Offset_Right
        Box1.Y = Margin_Top + 40 + Config.Std.Rpt_Offset_Down
        Box1.Width = 195
        Box1.Height = 35
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "FACILITY NAME", ArialNarrow8Reg, Box1, Generic_Orient)
        ' A negative Fac_No leaves the box holding only its label.
        If Not Facility_Info.Fac_No < 0 Then
            Body_Text = Facility_Info.Facility_name
            If Body_Text.Trim.Length > 0 Then
                Dim temp_box As RectangleF = Box1
                temp_box.Height = 50
                ' The taller copy centres the name lower than the 35-high box, below the small
                ' label, without changing Box1.
                Print_Formatted_Info_Soft(ev, Body_Text, ArialNarrow10Reg, temp_box, Center_Orient)
            End If
        End If


        ' Despite the name, this is an X position: 5 left of the facility boxes. It becomes the
        ' right edge of the photo box.
        Bottom = Box1.X - 5

        Box1.Y = Box1.Y + Box1.Height
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "FACILITY NUMBER", ArialNarrow8Reg, Box1, Generic_Orient)

        If Facility_Info.Fac_No >= 0 Then
            Body_Text = Facility_Info.Facility_Phone.Trim
            If Body_Text.Trim.Length > 1 Then
                Dim temp_box As RectangleF = Box1
                temp_box.Height = 50
                Print_Formatted_Info_Soft(ev, Body_Text, ArialNarrow10Reg, temp_box, Center_Orient)
            End If
        End If

        ' The photo box ends 10 above the bottom of the facility number box.
        Photo_Bottom = Box1.Y + Box1.Height - 10


        Box1.Y = Box1.Y + Box1.Height
        Box1.X = Margin_Left + Config.Std.Rpt_Offset_Right
        ' The patient-info cells span groups of column widths (0–3, 4–5, 6–7, 8–9), so their
        ' borders line up with the column grid below.
        Box1.Width = Box_Widths(0) + Box_Widths(1) + Box_Widths(2) + Box_Widths(3)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "Name : " & F_Line.FirstName & " " & F_Line.LastName, ArialNarrow12bold, Box1, Left_Center_Orient, , )

        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(4) + Box_Widths(5)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Information_Soft(ev, "ADMISSION DATE", ArialNarrow8Reg, Box1.X, Box1.Y, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(6) + Box_Widths(7)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Information_Soft(ev, "ATTENDING PHYSICIAN", ArialNarrow8Reg, Box1.X, Box1.Y, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(8) + Box_Widths(9)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Information_Soft(ev, "ADMINISTRATOR", ArialNarrow8Reg, Box1.X, Box1.Y, Orient)

        Orient.Alignment = StringAlignment.Center
        Orient.LineAlignment = StringAlignment.Center

        Box1.Y = Box1.Y + Box1.Height
        ' The heading row starts after column 0, so the number column has no heading. Box1 ends
        ' here with Height 35, which the first data row uses to place itself below.
        Box1.X = Margin_Left + Box_Widths(0) + Config.Std.Rpt_Offset_Right
        Box1.Width = Box_Widths(1)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "MEDICATION NAME", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(2)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "QTY", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(3)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "INSTRUCTIONS CONTROL/CUSTODY", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(4)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "EXPIRATION DATE", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(5)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "DATE FILLED", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(6)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "DATE STARTED", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(7)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "PRESCRIBING PHYSICIAN", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(8)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "RX NUMBER", ArialNarrow10Bold, Box1, Orient)
        Box1.X = Box1.X + Box1.Width
        Box1.Width = Box_Widths(9)
        Draw_Rectangle_Soft(ev, Box1)
        Print_Formatted_Info_Soft(ev, "REFILLS", ArialNarrow10Bold, Box1, Orient)

        Dim photo As Image = Find_Photo(F_Line.FileNo, F_Line.LastName, F_Line.FirstName, Birth_Date, -1)
        If Not photo Is Nothing Then
            ' The photo fills the gap between the instruction text end and the facility boxes,
            ' vertically from below the title to the facility number box.
            Print_Boxed_Image_Soft(ev, photo, Far_Left, Photo_Top, Bottom - Far_Left, Photo_Bottom - Photo_Top)
            ' The photo is released after drawing unless it is the shared Patient_Photo object.
            If Not photo.Equals(Patient_Photo) Then photo.Dispose()
        End If

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, start_time, "")

    End Sub


End Module
