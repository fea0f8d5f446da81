' Lays out and draws a printed grid, one row of boxes per Pill_No, with row 0 as the header.
' Establish_Header_Info sorts the layout grid by its LocXColumn position. It then fills Box_Ltp
' with each column's title for row 0 and, for a pill row, with the sample text shaped by
' Apply_HdrCaps_Rules. print_cells walks the grid rows in that same order, taking column edges
' from HdrPos and text from Box_Ltp(Pill_No, X), so both must use the sorted row index. printfont
' is shared state, set before text is measured or drawn.
Imports Common
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Function Is_Date_Format(ByVal Formt As String) As Boolean
        ' Linear scan for an exact, case-sensitive match against the known date format codes.
        For X = 0 To Date_Format_Code.Length - 1
            If Date_Format_Code(X) = Formt Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Stores Data in Box_Ltp(Pill_No, Box_Loc), then reshapes it in place: casing rule, optional
    ''' Format pattern, a fit step when wider than Max_Size, casing again, and a capitalised first
    ''' letter. Only the final capitalisation runs for Pill_No 0.
    ''' </summary>
    Public Sub Apply_HdrCaps_Rules(ByVal ev As Graphics, ByVal Original As String, ByVal Data As String, ByVal Box_Loc As Integer, ByVal Pill_No As Integer, ByVal Max_Size As Integer, ByVal Hdr_Format As String)
        Dim PT2 As DateTime = Now
        Box_Ltp(Pill_No, Box_Loc) = Data

        If Pill_No > 0 Then
            If Box_Ltp(Pill_No, Box_Loc) IsNot Nothing Then
                ' A "CAPS" column format forces upper case whatever the global Grid_Hdr_Caps
                ' setting is.
                If Config.Std.Grid_Hdr_Caps = "All UpperCase" Or Hdr_Format = "CAPS" Then
                    Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).ToUpper
                ElseIf Config.Std.Grid_Hdr_Caps = "All LowerCase" Or Config.Std.Grid_Hdr_Caps = "Same wording Optimized" Then
                    ' The lower-case modes lowercase the text and then capitalise its first
                    ' character, so "DOSE AMOUNT" becomes "dose amount" and then "Dose amount".
                    Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).ToLower
                    If Box_Ltp(Pill_No, Box_Loc).Trim.Length > 1 Then
                        Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).Substring(0, 1).ToUpper & Box_Ltp(Pill_No, Box_Loc).Substring(1, Box_Ltp(Pill_No, Box_Loc).Length - 1)
                    End If
                ElseIf Config.Std.Grid_Hdr_Caps = "As Received" Then
                    ' "As Received" restores the caller's Original text unless it is blank, in
                    ' which case Data is kept.
                    If Original.Trim.Length > 0 Then
                        Box_Ltp(Pill_No, Box_Loc) = Original
                    End If
                End If
                ' "CAPS" and "NO_HR" are markers, not Format patterns, so they are kept away from
                ' Format.
                If Hdr_Format.Trim.Length > 0 And (Not Hdr_Format = "CAPS") And (Not Hdr_Format = "NO_HR") Then
                    Try

                        If Is_Date_Format(Hdr_Format) Then
                            ' Date patterns need the text turned into a date first.
                            ' Cmn_Nonsql.REturn_Date receives the cell text and #12/31/2099#. Any
                            ' failure in either branch is swallowed, and the cell keeps its
                            ' unformatted text.
                            Box_Ltp(Pill_No, Box_Loc) = Format(Cmn_Nonsql.REturn_Date(Box_Ltp(Pill_No, Box_Loc), #12/31/2099#), Hdr_Format)
                        Else
                            Box_Ltp(Pill_No, Box_Loc) = Format(Box_Ltp(Pill_No, Box_Loc), Hdr_Format)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Width is measured with the shared printfont, so that font must already be set to the
            ' one used later for drawing.
            If CInt(ev.MeasureString(Box_Ltp(Pill_No, Box_Loc), printfont).Width) > Max_Size Then

                ' Under "Optimized ( Default )", lowercase text is tried first to save width,
                ' unless the column is "CAPS".
                If Not Hdr_Format = "CAPS" And Config.Std.Grid_Hdr_Caps = "Optimized ( Default )" Then
                    Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).ToLower
                End If

                If CInt(ev.MeasureString(Box_Ltp(Pill_No, Box_Loc), printfont).Width) > Max_Size And Not (Config.Std.Grid_Hdr_Caps = "As Received" Or Config.Std.Grid_Hdr_Caps = "Same wording Optimized") Then
                    ' If the text still overflows, it is passed to Filter_Apply_3 with the width
                    ' limit and the caps flag. "As Received" and "Same wording Optimized" skip
                    ' this step and keep the original wording.
                    Box_Ltp(Pill_No, Box_Loc) = Filter_Apply_3(Box_Ltp(Pill_No, Box_Loc), ev, Max_Size, Hdr_Format = "CAPS", Pill_No)
                End If
            End If
            If Box_Ltp(Pill_No, Box_Loc) IsNot Nothing Then
                ' The casing is applied again, because the fit step can return text in a different
                ' case.
                If Config.Std.Grid_Hdr_Caps = "All UpperCase" Or Hdr_Format = "CAPS" Then
                    Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).ToUpper
                ElseIf Config.Std.Grid_Hdr_Caps = "All LowerCase" Or Config.Std.Grid_Hdr_Caps = "Same wording Optimized" Then
                    Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).ToLower
                    If Box_Ltp(Pill_No, Box_Loc).Trim.Length > 1 Then
                        Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).Substring(0, 1).ToUpper & Box_Ltp(Pill_No, Box_Loc).Substring(1, Box_Ltp(Pill_No, Box_Loc).Length - 1)
                    End If
                End If
            End If
        End If
        ' Runs for every Pill_No, header row included: any text longer than one trimmed character
        ' gets an upper-case first letter.
        If Not Box_Ltp(Pill_No, Box_Loc).Trim.Length <= 1 Then
            Box_Ltp(Pill_No, Box_Loc) = Box_Ltp(Pill_No, Box_Loc).Substring(0, 1).ToUpper & Box_Ltp(Pill_No, Box_Loc).Substring(1, Box_Ltp(Pill_No, Box_Loc).Length - 1)
        End If

    End Sub
    Public Sub Establish_Header_Info(ByVal ev As Graphics, ByRef dgv As DataGridView, ByVal Pill As Integer)
        Try
            ' Converts the position column to Integer so the sort is numeric; compared as text,
            ' "10" would sort before "9".
            For X = 0 To dgv.RowCount - 1
                dgv.Rows(X).Cells(LocXColumn).Value = CInt(dgv.Rows(X).Cells(LocXColumn).Value)
            Next
            dgv.Sort(dgv.Columns(LocXColumn), System.ComponentModel.ListSortDirection.Ascending)
            ' Sets the shared font that Apply_HdrCaps_Rules measures against.
            printfont = ArialNarrow8Reg
            For X = 0 To dgv.Rows.Count - 1
                ' Row 0 of Box_Ltp holds the header titles, indexed by sorted position so it
                ' matches HdrPos in print_cells.
                Box_Ltp(0, X) = dgv.Rows(X).Cells(C_Title).Value
                If Pill > 0 Then
                    ' The sample value is passed as both Original and Data, and the row's cell
                    ' width is the fit limit. An exception stops the loop, leaving later columns
                    ' unfilled.
                    Apply_HdrCaps_Rules(ev, "" & dgv.Rows(X).Cells(C_Sample).Value, "" & dgv.Rows(X).Cells(C_Sample).Value, X, Pill, dgv.Rows(X).Cells(C_CellWidth).Value, "" & dgv.Rows(X).Cells(C_Format).Value)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Draws the boxes of one printed row at ypos, one per visible grid row. Box X spans from
    ''' HdrPos(X) to HdrPos(X + 1), so HdrPos needs one more entry than there are rows.
    ''' </summary>
    Public Sub print_cells(ByVal ev As Graphics, ByVal Pill_No As Integer, ByVal ypos As Integer, ByVal Box_Height As Integer, ByVal dg As DataGridView)
        Dim PT2 As DateTime = Now
        Dim newxpos As Integer = 0
        Dim History_Ypos As Integer
        Dim TopYpos As Integer
        Dim printFormat As New StringFormat
        Dim printFormat_1 As New StringFormat
        printFormat.Alignment = StringAlignment.Center
        printFormat.LineAlignment = StringAlignment.Center
        printFormat_1.Alignment = StringAlignment.Near
        printFormat_1.LineAlignment = StringAlignment.Center
        Dim newRectangle As Rectangle
        newRectangle.Height = Box_Height
        newRectangle.Y = ypos
        For X = 0 To dg.Rows.Count - 1
            Try
                ' If C_Info is empty, ToString throws and the Catch skips that column.
                Dim dgt As String = dg.Rows(X).Cells(C_Info).Value.ToString
                ' Rows shaded LightGray in the grid are hidden columns and are not printed.
                If Not dg.Rows(X).Cells(C_Info).Style.BackColor = Color.LightGray Then
                    If Pill_No = 0 Then
                        printfont = ArialNarrow8Reg
                    Else
                        ' Pill rows use each column's own font settings; the header always uses
                        ' ArialNarrow8Reg.
                        printfont = Set_New_Font(dg.Rows(X).Cells(C_Font_Nm).Value.ToString, dg.Rows(X).Cells(C_Font_Sz).Value.ToString, dg.Rows(X).Cells(C_Font_St).Value.ToString, GraphicsUnit.World, 0, False)
                    End If
                    Dim SFormat As String = dg.Rows(X).Cells(C_Format).Value.ToString

                    If dg.Rows(X).Cells(C_Info).Value = "RX_PHOTO" And Pill_No > 0 Then
                        Dim Tempimage As Image = Nothing
                        newRectangle.X = HdrPos(X) + newxpos
                        newRectangle.Width = HdrPos(X + 1) - HdrPos(X)
                        ev.DrawRectangle(Pens.Black, newRectangle)
                        If Pill_No = 0 Then
                            Fill_Rectangle(ev, Brushes.Coral, newRectangle, "Coral")
                            Print_Formatted_Info(ev, "Photo", printfont, newRectangle, printFormat, "")
                        Else
                            Try
                                Tempimage = My.Resources.Med_Photo
                                ' The image is drawn inside the box and disposed after each use.
                                Print_Boxed_Image(ev, Tempimage, HdrPos(X) + newxpos, ypos, HdrPos(X + 1) - HdrPos(X), newRectangle.Height)
                                Tempimage.Dispose()
                            Catch ex As Exception

                            End Try
                        End If
                    ElseIf X > HdrPos_TP And X < HdrPos_TP + 4 Then
                    ElseIf X = HdrPos_TP Then
                        TopYpos = (14 - ev.MeasureString("W", printfont).Height) / 2
                        History_Ypos = ypos + TopYpos
                        ' For PrintGrid, a single box spans HdrPos_TP to HdrPos_TP + 4, and
                        ' Print_Intake_Time receives 5 and 7.
                        If dg.Equals(PrintGrid) Then
                            newRectangle.X = HdrPos(HdrPos_TP) + newxpos
                            newRectangle.Width = HdrPos(HdrPos_TP + 4) - HdrPos(HdrPos_TP)
                            Print_Intake_Time(ev, Pill_No, 5, newRectangle, Today, 7, True)
                            ev.DrawRectangle(Pens.Black, newRectangle)

                        ElseIf Not UCase(M_Line1.RX_Intake_Code) = "XXXX" Then
                            For I = 1 To 4
                                newRectangle.X = HdrPos(HdrPos_TP + (I - 1)) + newxpos
                                newRectangle.Width = HdrPos(HdrPos_TP + (I)) - HdrPos(HdrPos_TP + (I - 1))
                                ' DateDiff from Today to Today + 7 days is 7, so Span is always 8.
                                Dim Span As Integer = DateDiff(DateInterval.Day, Today, (Today.AddDays(7))) + 1
                                Print_Intake_Time(ev, Pill_No, I, newRectangle, Today, Span, True)
                                ev.DrawRectangle(Pens.Black, newRectangle)
                            Next
                        Else
                            newRectangle.X = HdrPos(HdrPos_TP) + newxpos
                            newRectangle.Width = HdrPos(HdrPos_TP + 4) - HdrPos(HdrPos_TP)
                            ' In the "XXXX" case, odd pill rows are shaded light gray to give
                            ' alternating bands.
                            If Pill_No Mod 2 = 1 Then
                                Fill_Rectangle(ev, Brushes.LightGray, newRectangle, "LightGray")
                            End If

                            Print_Formatted_Info(ev, "See Instructions", printfont, newRectangle, printFormat, SFormat)
                            ev.DrawRectangle(Pens.Black, newRectangle)
                        End If
                    Else
                        If Not X = HdrPos_TP Then
                            newRectangle.X = HdrPos(X) + newxpos
                            newRectangle.Width = HdrPos(X + 1) - HdrPos(X)
                            If Pill_No = 0 Then
                                Fill_Rectangle(ev, Brushes.Coral, newRectangle, "Coral")
                            End If
                            ev.DrawRectangle(Pens.Black, newRectangle)
                            ' Narrow boxes (50 or less) and header cells are centred. Wider pill
                            ' cells use Near alignment, which left-aligns the text.
                            If newRectangle.Width <= 50 Or Pill_No = 0 Then
                                Print_Formatted_Info(ev, Box_Ltp(Pill_No, X), printfont, newRectangle, printFormat, SFormat)
                            Else
                                Print_Formatted_Info(ev, Box_Ltp(Pill_No, X), printfont, newRectangle, printFormat_1, SFormat)
                            End If
                            History_Ypos = History_Ypos + (ev.MeasureString("W", printfont).Height) + TopYpos
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
        ypos = ypos + newRectangle.Height

    End Sub
End Class
