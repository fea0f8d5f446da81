' Draws the header area of printed medication cards onto a Graphics surface, using DataGridView
' rows as the layout definition: each row supplies an X position, a maximum width and a font name,
' size and style, keyed by its C_Info tag. A header routine first calls Set_HdrPos to rebuild the
' shared HdrPos column edges and HdrPos_TP for its grid. It then walks the rows, adding each row
' height and the height of any caution or instruction strip under a medication row to a running
' Ypos. Fonts pass between routines through the shared printfont field, so each routine sets it
' before drawing. Filter_Apply_3 shortens over-wide text by abbreviation passes,
' Get_Brush_From_Color_String maps color names to brushes, and two helpers render Aztec and QR
' codes through ZXing's BarcodeWriter.
Imports ZXing

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Prints one intake cell into Box, centered both ways. With Pill_No 0 it prints the
    ''' TP_Short(TP) caption in 8pt, on a coral fill unless Shade is False. Otherwise it prints the
    ''' pill count, or "1 As Needed" when TP is 5, in the font of the grid's RXAM row. Text that is
    ''' blank after trimming is not drawn.
    ''' </summary>
    Public Sub Print_Intake_Time(ByVal ev As Graphics, ByVal Pill_No As Integer, ByVal TP As Integer, ByVal Box As Rectangle, ByVal Start_Date As DateTime, ByVal Nbdays As Integer, Optional ByVal Shade As Boolean = True)
        Dim bg As DateTime = Now
        Dim l_str As String = ""

        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        ' printfont is shared with the other routines, so it is reset here; if no RXAM row is
        ' found below, this 9pt font is the one used.
        printfont = ArialNarrow9Reg

        If Pill_No = 0 Then
            l_str = TP_Short(TP)
            If Shade Then
                Fill_Rectangle(ev, Brushes.Coral, Box, "Coral")
            End If
            printfont = ArialNarrow8Reg
        Else
            If TP = 5 Then 'TP="As Needed"
                ' The loop does not stop at a match, so when several rows are tagged RXAM the last
                ' one sets the font.
                For i = 0 To PrintGrid.RowCount - 1
                    If PrintGrid.Rows(i).Cells(C_Info).Value = "RXAM" Then
                        printfont = Set_New_Font(PrintGrid.Rows(i).Cells(C_Font_Nm).Value.ToString, PrintGrid.Rows(i).Cells(C_Font_Sz).Value.ToString, PrintGrid.Rows(i).Cells(C_Font_St).Value.ToString, GraphicsUnit.World, 0, False)
                    End If
                Next
            Else
                ' Outside the TP 5 case, Hdr_Format "2" selects HeaderGrid2 and any other value
                ' selects HeaderGrid1, matching the grid used by Print_Header_Med_B and
                ' Print_Header_Med_A.
                If Config.Std.Hdr_Format = "2" Then
                    'need to get the RXAM print font
                    For i = 0 To HeaderGrid2.RowCount - 1
                        If HeaderGrid2.Rows(i).Cells(C_Info).Value = "RXAM" Then
                            printfont = Set_New_Font(HeaderGrid2.Rows(i).Cells(C_Font_Nm).Value.ToString, HeaderGrid2.Rows(i).Cells(C_Font_Sz).Value.ToString, HeaderGrid2.Rows(i).Cells(C_Font_St).Value.ToString, GraphicsUnit.World, 0, False)
                        End If
                    Next
                Else
                    For i = 0 To HeaderGrid1.RowCount - 1
                        If HeaderGrid1.Rows(i).Cells(C_Info).Value = "RXAM" Then
                            printfont = Set_New_Font(HeaderGrid1.Rows(i).Cells(C_Font_Nm).Value.ToString, HeaderGrid1.Rows(i).Cells(C_Font_Sz).Value.ToString, HeaderGrid1.Rows(i).Cells(C_Font_St).Value.ToString, GraphicsUnit.World, 0, False)
                        End If
                    Next
                End If
            End If
            If TP = 5 Then
                'if As Needed
                l_str = "1 As Needed"
            Else
                l_str = Pill_No.ToString
            End If

        End If

        If l_str.Trim.Length > 0 Then
            Print_Formatted_Info(ev, l_str, printfont, Box, sf, "")
        End If
    End Sub

    ''' <summary>
    ''' Draws rows 0 to 2 of HeaderGrid1. Under every row after the first it adds a boxed caution
    ''' strip when HDR_Grid_Caution is on. The strip's height is added to Ypos, so the next grid row
    ''' starts below it.
    ''' </summary>
    Public Sub Print_Header_Med_A(ev As Graphics, Pageno As Integer, Optional Start_Pos As Integer = 0)
        'using HeaderGrid1
        Dim Ypos As Single = 0
        ' Default height of every grid row; a usable RX_PHOTO row overrides it for all rows.
        Dim Row_Hgt As Integer = 14
        Set_HdrPos(HeaderGrid1)
        'let's use RX_PHOTO ROW_height if there is a value
        For i = 0 To HeaderGrid1.Rows.Count - 1
            If HeaderGrid1.Rows(i).Cells(C_Info).Value = "RX_PHOTO" Then
                Try
                    ' The RX_PHOTO row's C_Format cell holds the row height. A value that can't be
                    ' converted to Integer, such as "abc", throws and falls back to 28.
                    Row_Hgt = CType(HeaderGrid1.Rows(i).Cells(C_Format).Value, Integer)
                Catch ex As Exception
                    Row_Hgt = 28
                End Try
            End If
        Next

        Dim CurRect As Rectangle
        For i = 0 To 2 'this is limited to 3 lines
            Set_Sample_Data(HeaderGrid1, i)
            Establish_Header_Info(ev, HeaderGrid1, i)
            print_cells(ev, i, Ypos, Row_Hgt, HeaderGrid1)
            ' Ypos grows by one row height per row plus each strip's height, so the three rows and
            ' their strips stack without overlapping.
            Ypos = Ypos + Row_Hgt
            If i > 0 Then
                If Config.Std.HDR_Grid_Caution Then
                    printfont = Get_Sub_Info_Font("--CAUTION--", HeaderGrid1)
                    Dim C_Txt = Cmn_Nonsql.Get_Title(Config.Std.Field_Titles, "L"c, "RX_CAUTION")
                    ' The label box starts at x 30 and is as wide as the measured caution title
                    ' plus 8, leaving room for the text, which is drawn at x 32.
                    CurRect.X = 30
                    CurRect.Y = Ypos
                    CurRect.Width = ev.MeasureString(C_Txt, printfont).Width + 8
                    Dim ltp As String = "Be careful with this Med"
                    ' With "All LowerCase" the sentence becomes "Be careful with this med":
                    ' everything is lowered, then the first letter is raised again. Any other
                    ' setting leaves the text as written.
                    If Config.Std.Grid_Hdr_Caps = "All UpperCase" Then
                        ltp = ltp.ToUpper
                    ElseIf Config.Std.Grid_Hdr_Caps = "All LowerCase" Then
                        ltp = ltp.ToLower
                        If ltp.Trim.Length > 1 Then
                            ltp = ltp.Substring(0, 1).ToUpper & ltp.Substring(1, ltp.Length - 1)
                        End If
                    End If
                    ' The box height is the measured height of a single "W" in the current font,
                    ' giving one line of text.
                    CurRect.Height = ev.MeasureString("W", printfont).Height
                    ev.DrawRectangle(Pens.Black, CurRect)
                    Print_Information(ev, C_Txt, printfont, 32, Ypos, Generic_Orient, "", "EN")
                    ' The text box starts at the right edge of the label box and is a fixed 600
                    ' wide.
                    CurRect.X = CurRect.X + CurRect.Width
                    CurRect.Width = 600
                    Print_Formatted_Info(ev, ltp, printfont, CurRect, Generic_Orient, "")
                    ev.DrawRectangle(Pens.Black, CurRect)
                    Ypos = Ypos + CurRect.Height
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The PRN card's own header (view "P"): the grid of Print_Header_Med_A drawn from PrintGrid,
    ''' its title row and one medication row, whose intake columns print_cells fills with
    ''' "1 As Needed".
    ''' </summary>
    Public Sub Print_Header_PRN(ev As Graphics, Pageno As Integer, Optional Start_Pos As Integer = 0)
        Dim Ypos As Integer = 0
        ' The height stays fixed at 14 here. No RX_PHOTO row is read, and no caution or
        ' instruction strips are inserted, so Ypos grows only by whole rows.
        Dim Row_Hgt As Integer = 14
        ' Rebuilds HdrPos and HdrPos_TP from PrintGrid before any of its rows is drawn.
        Set_HdrPos(PrintGrid)
        For i = 0 To 1
            Set_Sample_Data(PrintGrid, i)
            Establish_Header_Info(ev, PrintGrid, i)
            print_cells(ev, i, Ypos, Row_Hgt, PrintGrid)
            Ypos = Ypos + Row_Hgt
        Next
    End Sub

    ''' <summary>
    ''' Fills HdrPos with each row's LocXColumn value in row order, then appends a closing edge
    ''' equal to the last X plus the last row's C_MaxWidth. For X values 0, 120 and 200 with a last
    ''' maximum width of 80, HdrPos becomes 0, 120, 200, 280. An empty grid leaves HdrPos empty.
    ''' </summary>
    Public Sub Set_HdrPos(dgv As DataGridView)
        HdrPos.Clear()
        ' HdrPos_TP ends as the index of the last RXAM row, or 0 when the grid has none.
        HdrPos_TP = 0
        For i = 0 To dgv.Rows.Count - 1
            HdrPos.Add(dgv.Rows(i).Cells(LocXColumn).Value)
            If dgv.Rows(i).Cells(C_Info).Value = "RXAM" Then
                HdrPos_TP = i
            End If
            If dgv.Rows(i).Cells(C_Info).Value IsNot Nothing Then
                ' Rows tagged with a leading "--" (such as --CAUTION-- and --INSTR_INFO--) are
                ' shaded light gray across every column of the on-screen grid.
                If dgv.Rows(i).Cells(C_Info).Value.ToString.StartsWith("--") Then
                    For i1 = 0 To dgv.ColumnCount - 1
                        dgv.Rows(i).Cells(i1).Style.BackColor = Color.LightGray
                    Next
                End If
            End If

        Next
        If dgv.RowCount > 0 Then
            HdrPos.Add(HdrPos(HdrPos.Count - 1) + dgv.Rows(dgv.RowCount - 1).Cells(C_MaxWidth).Value)
        End If

    End Sub

    ''' <summary>
    ''' Abbreviates Data only when it measures wider than max_Width in printfont. Pass one applies
    ''' table entries 1 to 20, and pass two applies entries 30 to 54 only if the text is still too
    ''' wide. Matching is case-insensitive, but replacements are inserted as written. Each pattern
    ''' replaces only its first occurrence. The result has its first character upper-cased.
    ''' </summary>
    Public Function Filter_Apply_3(Data As String, ev As Graphics, max_Width As Integer, forcecaps As Boolean, Rx_No As Integer) As String
        Dim st As DateTime = Now
        'Notes:
        'Currently doesn't abbrev "q.4-6d"


        Dim search() As String = New String(60) {}
        Dim Replace_With() As String = New String(60) {}

        ' Patterns are matched with surrounding spaces (see below), so entries act on whole words.
        ' For example, "ten" inside "often" is left alone.
        search(1) = "capsules"
        Replace_With(1) = "caps"

        search(2) = "tablets"
        Replace_With(2) = "tabs"

        search(3) = "take"
        Replace_With(3) = ""

        search(4) = "by mouth"
        Replace_With(4) = ""

        search(5) = "one"
        Replace_With(5) = "1"

        search(6) = "two"
        Replace_With(6) = "2"

        search(7) = "three"
        Replace_With(7) = "3"

        search(8) = "four"
        Replace_With(8) = "4"

        search(9) = "five"
        Replace_With(9) = "5"

        search(10) = "six"
        Replace_With(10) = "6"

        search(11) = "seven"
        Replace_With(11) = "7"

        search(12) = "eight"
        Replace_With(12) = "8"

        search(13) = "nine"
        Replace_With(13) = "9"

        search(14) = "ten"
        Replace_With(14) = "10"

        search(15) = "eleven"
        Replace_With(15) = "11"

        search(16) = "twelve"
        Replace_With(16) = "12 "

        search(17) = "capsule"
        Replace_With(17) = "cap"

        search(18) = "tablet"
        Replace_With(18) = "tab"

        search(19) = "imprinted with"
        Replace_With(19) = "Txt:"

        search(20) = "capsule-shaped"
        Replace_With(20) = "caplet"

        search(30) = "and"
        Replace_With(30) = "&"

        search(31) = "morning"
        Replace_With(31) = "AM"

        search(32) = "evening"
        Replace_With(32) = "PM"

        search(33) = "bedtime"
        Replace_With(33) = "bed"

        search(34) = "once a day"
        Replace_With(34) = "1x/day"

        search(35) = "times a day"
        Replace_With(35) = "x/day"

        search(36) = "twice a day"
        Replace_With(36) = "2x/day"

        search(37) = "twice"
        Replace_With(37) = "2x"

        search(38) = "once"
        Replace_With(38) = "1x"

        search(39) = "daily"
        Replace_With(39) = "/day"

        search(40) = "1 half"
        Replace_With(40) = "1/2"

        search(41) = "one half"
        Replace_With(41) = "1/2"

        search(42) = "one-half"
        Replace_With(42) = "1/2"

        search(Barcode_2D_Size) = "half"
        Replace_With(Barcode_2D_Size) = "1/2"

        search(44) = "1 & 1/2"
        Replace_With(44) = "1.5"

        search(45) = "round"
        Replace_With(45) = "rnd"

        search(46) = "white"
        Replace_With(46) = "wht"

        search(47) = "blue"
        Replace_With(47) = "blu"

        search(48) = "yellow"
        Replace_With(48) = "yel"

        search(49) = "elliptical"
        Replace_With(49) = "ellip"

        search(50) = "rectangular"
        Replace_With(50) = "rect"

        search(51) = "triangular"
        Replace_With(51) = "triang"

        search(52) = "oblong"
        Replace_With(52) = "obl"

        search(53) = "green"
        Replace_With(53) = "grn"

        search(54) = "clear"
        Replace_With(54) = "clr"

        Dim lstr1 As String
        Dim lstr2 As String
        If Data.ToString.Trim.Length > 0 Then
            Dim ln As Integer
            Dim pos As Integer
            If CInt(ev.MeasureString(Data, printfont).Width) > max_Width Then
                ' Trace of "Take one tablet by mouth daily": "take " at position 0 gives " one
                ' tablet by mouth daily", whose leading space is then removed. " by mouth "
                ' becomes a double space that is collapsed. "one " at position 0 becomes "1 ", and
                ' " tablet " becomes " tab ", leaving "1 tab daily".
                For i = 1 To 20
                    For i2 = 1 To 4 ' try w/ spaces, then w/o spaces, then semicolons at ends of words
                        If i2 = 1 Then
                            lstr1 = " " & search(i) & " "
                            lstr2 = " " & Replace_With(i) & " "
                        ElseIf i2 = 2 Then
                            lstr1 = " " & search(i)
                            lstr2 = " " & Replace_With(i)
                        ElseIf i2 = 3 Then
                            lstr1 = search(i) & " "
                            lstr2 = Replace_With(i) & " "
                        Else
                            lstr1 = search(i) & ";"
                            lstr2 = Replace_With(i) & ";"
                        End If
                        ln = Data.Length
                        pos = Data.ToLower.IndexOf(lstr1.ToLower)
                        If (pos > -1) Then
                            ' The four patterns are " word " anywhere, " word" only at the very
                            ' end, "word " only at position 0, and "word;" anywhere.
                            If i2 = 1 Or i2 = 4 Or (i2 = 3 And pos = 0) Or (i2 = 2 And pos = ln - Len(lstr1)) Then
                                Try
                                    ' The second Substring argument is the length of the rest
                                    ' after the match. If the call throws, the exception is
                                    ' swallowed and Data stays as it was.
                                    Data = Data.Substring(0, pos) & lstr2 & Data.Substring(pos + lstr1.Length, Data.Length - lstr1.Length - pos)
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Next
                    ' Runs once per table entry: double spaces left by empty replacements such as
                    ' "take" are collapsed once, and a single leading space is removed.
                    Data = Data.Replace("  ", " ")
                    If Data.IndexOf(" ") = 0 Then
                        Data = Data.Substring(1, Data.Length - 1)
                    End If
                Next
                If CInt(ev.MeasureString(Data, printfont).Width) > max_Width Then
                    ' Order within this pass matters: "and" (30) runs before "1 & 1/2" (44). So "1
                    ' and 1/2 tabs" becomes "1 & 1/2 tabs" and then, via "1 & 1/2 " at position 0,
                    ' "1.5 tabs". Likewise "1 half" (40) catches "one half" after pass one has
                    ' already turned "one" into "1".
                    For i = 30 To 54
                        For i2 = 1 To 3
                            'search 3 times: yes for each of the entries having or not a space and one without a space
                            'calculate the position
                            If i2 = 1 Then
                                lstr1 = " " & search(i) & " "
                                lstr2 = " " & Replace_With(i) & " "
                            ElseIf i2 = 2 Then
                                lstr1 = " " & search(i)
                                lstr2 = " " & Replace_With(i)
                            Else
                                lstr1 = search(i) & " "
                                lstr2 = Replace_With(i) & " "
                            End If
                            ln = Data.Length
                            pos = Data.ToLower.IndexOf(lstr1.ToLower)

                            ' In this pass the position rule is tested before the found check.
                            ' Continuing the trace, in "1 tab daily" (length 11) " daily" sits at
                            ' 11 - 6 = 5, so it becomes "1 tab /day".
                            If (i2 = 1 Or (i2 = 3 And pos = 0) Or (i2 = 2 And pos = ln - Len(lstr1))) Then
                                If i2 = 2 Then
                                    i2 = 2
                                End If
                                If pos >= 0 Then
                                    Try
                                        Data = Data.Substring(0, pos) & lstr2 & Data.Substring(pos + lstr1.Length, Data.Length - lstr1.Length - pos)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        Next
                        Data = Data.Replace("  ", " ")
                        If Data.IndexOf(" ") = 0 Then
                            Data = Data.Substring(1, Data.Length - 1)
                        End If
                    Next

                End If
            End If
        End If
        ' Only the first character is raised, and only when the trimmed text is longer than one
        ' character; text starting with a digit is unchanged.
        If Data.Trim.Length > 1 Then
            Data = Data.Substring(0, 1).ToUpper & Data.Substring(1, Data.Length - 1)
        End If
        Return Data
    End Function

    ''' <summary>
    ''' Builds a font from the first row whose C_Info equals Info exactly. Style BOLD or ITALIC is
    ''' honored, and any other style text gives Regular. A row that throws, for example because of
    ''' an empty cell or a bad size, is skipped. With no usable match the 8pt narrow font is
    ''' returned.
    ''' </summary>
    Public Function Get_Sub_Info_Font(ByVal Info As String, dgv As DataGridView) As Font
        Dim Lfont_st As FontStyle
        For i = 0 To dgv.RowCount - 1
            Try
                If dgv.Rows(i).Cells(C_Info).Value.ToString = Info Then
                    Lfont_st = FontStyle.Regular
                    If dgv.Rows(i).Cells(C_Font_St).Value.ToString = "BOLD" Then
                        Lfont_st = FontStyle.Bold
                    ElseIf dgv.Rows(i).Cells(C_Font_St).Value.ToString = "ITALIC" Then
                        Lfont_st = FontStyle.Italic
                    End If
                    Return New Font(dgv.Rows(i).Cells(C_Font_Nm).Value.ToString, dgv.Rows(i).Cells(C_Font_Sz).Value, Lfont_st)
                End If
            Catch ex As Exception

            End Try

        Next
        Return ArialNarrow8Reg
    End Function


    ''' <summary>
    ''' Same layout as Print_Header_Med_A but driven by HeaderGrid2. Under rows 1 and 2 it always
    ''' adds an "Instructions" strip holding M_Line1 and M_Line2 instructions. The caution strip,
    ''' when enabled, goes below that, and both strips add their heights to Ypos.
    ''' </summary>
    Public Sub Print_Header_Med_B(ev As Graphics, PAgeno As Integer, Optional Start_Pos As Integer = 0)
        'using HeaderGrid2
        Dim Ypos As Integer = 0
        Dim Row_Hgt As Integer = 14
        Set_HdrPos(HeaderGrid2)
        'let's use RX_PHOTO ROW_height if there is a value
        For i = 0 To HeaderGrid2.Rows.Count - 1
            If HeaderGrid2.Rows(i).Cells(C_Info).Value = "RX_PHOTO" Then
                Try
                    Row_Hgt = CType(HeaderGrid2.Rows(i).Cells(C_Format).Value, Integer)
                Catch ex As Exception
                    Row_Hgt = 28
                End Try
            End If
        Next

        Dim CurRect As Rectangle
        For i = 0 To 2
            Set_Sample_Data(HeaderGrid2, i)
            Establish_Header_Info(ev, HeaderGrid2, i)
            print_cells(ev, i, Ypos, Row_Hgt, HeaderGrid2)
            Ypos = Ypos + Row_Hgt

            If i > 0 Then
                '"--INSTR_INFO--"
                'need to create a print font
                printfont = Get_Sub_Info_Font("--INSTR_INFO--", HeaderGrid2)
                ' _instructionText is a class field, so after this call it keeps the last
                ' instruction text drawn.
                _instructionText = "Instructions"
                CurRect.X = 30
                CurRect.Y = Ypos
                CurRect.Width = ev.MeasureString(_instructionText, printfont).Width + 8
                CurRect.Height = ev.MeasureString("W", printfont).Height
                ev.DrawRectangle(Pens.Black, CurRect)
                Print_Information(ev, _instructionText, printfont, 32, Ypos, Generic_Orient, "", "EN")
                CurRect.X = CurRect.X + CurRect.Width
                CurRect.Width = 600
                ' "As Received" and unknown settings keep the text unchanged, "All UpperCase"
                ' raises it, and "All LowerCase" and "Same wording Optimized" lower it and then
                ' raise the first letter.
                If Config.Std.Grid_Hdr_Caps = "As Received" Then
                    If i = 1 Then
                        _instructionText = M_Line1.Rx_Instr
                    Else
                        _instructionText = M_Line2.Rx_Instr
                    End If

                ElseIf Config.Std.Grid_Hdr_Caps = "All UpperCase" Then
                    If i = 1 Then
                        _instructionText = M_Line1.Rx_Instr.ToUpper
                    Else
                        _instructionText = M_Line2.Rx_Instr.ToUpper
                    End If

                ElseIf Config.Std.Grid_Hdr_Caps = "All LowerCase" Or
                        Config.Std.Grid_Hdr_Caps = "Same wording Optimized" Then
                    If i = 1 Then
                        _instructionText = M_Line1.Rx_Instr.ToLower
                    Else
                        _instructionText = M_Line2.Rx_Instr.ToLower
                    End If

                    If _instructionText.Trim.Length > 1 Then
                        _instructionText = _instructionText.Substring(0, 1).ToUpper & _instructionText.Substring(1, _instructionText.Length - 1)
                    End If

                Else
                    If i = 1 Then
                        _instructionText = M_Line1.Rx_Instr
                    Else
                        _instructionText = M_Line2.Rx_Instr
                    End If

                End If
                Dim tmp As Integer = CInt(ev.MeasureString(_instructionText, printfont).Width)
                ' Drops one character from the end at a time until the text measures no wider than
                ' the 600-wide box. Nothing marks the cut, so a 700-wide string simply loses its
                ' tail.
                Do While tmp > CurRect.Width
                    _instructionText = _instructionText.Substring(0, Len(_instructionText) - 1)
                    tmp = CInt(ev.MeasureString(_instructionText, printfont).Width)
                Loop
                ' The text is drawn 1 unit inside the left edge of its box.
                Print_Information(ev, _instructionText, printfont, CurRect.X + 1, Ypos, Generic_Orient, "", "EN")
                ev.DrawRectangle(Pens.Black, CurRect)
                Ypos = Ypos + CurRect.Height
            End If
            If i > 0 Then
                ' The caution strip repeats the Print_Header_Med_A layout, with the label from
                ' Field_Titles and the same capitalization rules.
                If Config.Std.HDR_Grid_Caution Then
                    printfont = Get_Sub_Info_Font("--CAUTION--", HeaderGrid2)
                    Dim P_Caution = Cmn_Nonsql.Get_Title(Config.Std.Field_Titles, "L"c, "RX_CAUTION")
                    CurRect.X = 30
                    CurRect.Y = Ypos
                    CurRect.Width = ev.MeasureString(P_Caution, printfont).Width + 8
                    Dim C_Txt As String = "Be careful with this Med"
                    If Config.Std.Grid_Hdr_Caps = "All UpperCase" Then
                        C_Txt = C_Txt.ToUpper
                    ElseIf Config.Std.Grid_Hdr_Caps = "All LowerCase" Then
                        C_Txt = C_Txt.ToLower
                        If C_Txt.Trim.Length > 1 Then
                            C_Txt = C_Txt.Substring(0, 1).ToUpper & C_Txt.Substring(1, C_Txt.Length - 1)
                        End If
                    End If
                    CurRect.Height = ev.MeasureString("W", printfont).Height
                    ev.DrawRectangle(Pens.Black, CurRect)
                    Print_Information(ev, P_Caution, printfont, 32, Ypos, Generic_Orient, "", "EN")
                    CurRect.X = CurRect.X + CurRect.Width
                    CurRect.Width = 600
                    Print_Formatted_Info(ev, C_Txt, printfont, CurRect, Generic_Orient, "")
                    ev.DrawRectangle(Pens.Black, CurRect)
                    Ypos = Ypos + CurRect.Height
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Matches by substring on the trimmed, upper-cased name, and the first hit wins. LIGHTRED and
    ''' LIGHTGRAY are tested before RED and GRAY so that "LightRed" gives Tomato rather than Red.
    ''' Unknown or empty names give White.
    ''' </summary>
    Public Function Get_Brush_From_Color_String(Color As String) As Brush
        If Color.Trim.ToUpper.Contains("YELLOW") Then
            Return Brushes.Yellow
        ElseIf Color.Trim.ToUpper.Contains("BLUE") Then
            Return Brushes.Blue
        ElseIf Color.Trim.ToUpper.Contains("GREEN") Then
            Return Brushes.Green
        ElseIf Color.Trim.ToUpper.Contains("LIGHTRED") Then
            Return Brushes.Tomato
        ElseIf Color.Trim.ToUpper.Contains("RED") Then
            Return Brushes.Red
        ElseIf Color.Trim.ToUpper.Contains("MAGENTA") Then
            Return Brushes.Magenta
        ElseIf Color.Trim.ToUpper.Contains("ORANGE") Then
            Return Brushes.Orange
        ElseIf Color.Trim.ToUpper.Contains("LIGHTGRAY") Then
            Return Brushes.LightGray
        ElseIf Color.Trim.ToUpper.Contains("GRAY") Then
            Return Brushes.Gray
        Else
            Return Brushes.White
        End If
    End Function

    ''' <summary>
    ''' Renders Text as an Aztec symbol. With Contour, the size is one less each way and a margin of
    ''' 1 is kept, so size 100 gives 99 by 99. Without it, the full size is used with no margin.
    ''' </summary>
    Private Function GenerateAztecCode(ByVal Text As String, size As Integer, Optional Contour As Boolean = True) As Image
        Dim writer As New BarcodeWriter()
        writer.Format = BarcodeFormat.AZTEC

        If Contour Then
            writer.Options.Height = size - 1
            writer.Options.Margin = 1
            writer.Options.Width = size - 1
        Else
            writer.Options.Height = size
            writer.Options.Margin = 0
            writer.Options.Width = size
        End If

        Return writer.Write(Text)
    End Function

    ''' <summary>
    ''' Same sizing rules as GenerateAztecCode, producing a QR code instead.
    ''' </summary>
    Private Function GenerateQRCode(ByVal Text As String, size As Integer, Optional Contour As Boolean = True) As Bitmap
        Dim writer As New BarcodeWriter()
        writer.Format = BarcodeFormat.QR_CODE
        If Contour Then
            writer.Options.Height = size - 1
            writer.Options.Margin = 1
            writer.Options.Width = size - 1
        Else
            writer.Options.Height = size
            writer.Options.Margin = 0
            writer.Options.Width = size
        End If

        Return writer.Write(Text)
    End Function

End Class
