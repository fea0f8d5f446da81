' Previews and edits a custom print-set layout, in which each DataGridView row places one piece of
' information (position, font, justification, format and text) in the top header, in one of two
' header grids, in a blister cell or in a PRN cell. The Paint handlers check whether tab 4 is
' selected to choose between dgvBlist and PrintGrid. paintBlister turns each row into a
' Custom_Print_Struc, lets Get_CPS_Info resolve the alignment and right-anchored X positions, then
' hands the row to Process_Customized_Info. The Add and Remove handlers edit the grid of the
' selected tab and then call that tab's redraw routine. The export writes the rows of all five
' grids, in a fixed section order, to a text file.
Imports System.Drawing.Drawing2D

Imports System.IO
Imports Common.SQL_Cls
Imports Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps JUSTIFY to a StringFormat alignment and, because CPS is ByRef, also rewrites CPS.LOC_X
    ''' for right-anchored cases. With RIGHT in the BLIST section, LOC_X becomes the right edge of
    ''' the column. For RM, the number after the dash, sign included, is added to that edge: "RM-5"
    ''' gives Substring "-5", so LOC_X = Xpos_End(Column) - 5. RM with no dash uses -1, and a
    ''' negative Column anchors to TopHdr.Width instead. LEFT and unknown values fall through to
    ''' Near alignment and keep LOC_X unchanged.
    ''' </summary>
    Function Get_CPS_Info(ByRef CPS As Custom_Print_Struc, Column As Integer) As CPS_Info_Struc

        Dim tmstrt As DateTime = Now
        Dim CPS_Info As New CPS_Info_Struc
        ' A new StringFormat is made on every call, so callers can change it without affecting
        ' other rows.
        CPS_Info.Alignment = New StringFormat

        ' RIGHT outside the BLIST section only sets Far alignment and keeps the configured LOC_X
        ' as the anchor.
        If CPS.JUSTIFY = "RIGHT" And CPS.SECTION = "BLIST" Then
            CPS_Info.Alignment.Alignment = StringAlignment.Far
            CPS.LOC_X = Xpos_End(Column)
        ElseIf CPS.JUSTIFY = "RIGHT" Then
            CPS_Info.Alignment.Alignment = StringAlignment.Far
        ElseIf CPS.JUSTIFY.StartsWith("RM") Then
            CPS_Info.Alignment.Alignment = StringAlignment.Far
            Dim i_minus As Integer
            If CPS.JUSTIFY.Contains("-") Then
                i_minus = 0
                Dim ii As Integer
                ii = CPS.JUSTIFY.IndexOf("-")
                ' The substring starts at the dash, so the parsed value is negative for "RM-n".
                i_minus = CInt(CPS.JUSTIFY.Substring(ii, CPS.JUSTIFY.Length - ii))
            Else
                i_minus = -1
            End If
            If Column >= 0 Then
                CPS.LOC_X = Xpos_End(Column) + i_minus
            Else
                CPS.LOC_X = TopHdr.Width + i_minus
            End If

        ElseIf CPS.JUSTIFY = "CENTER" Then
            CPS_Info.Alignment.Alignment = StringAlignment.Center
        Else
            CPS_Info.Alignment.Alignment = StringAlignment.Near
        End If


        Return CPS_Info
    End Function

    ''' <summary>
    ''' A PRN cell is drawn from PrintGrid as paintBlister draws a blister cell, without the two
    ''' sample medication lines: the PRN medication is the grid's DRUGNAME row. Label is the cell's
    ''' number on the PRN card.
    ''' </summary>
    Private Sub PaintPRNBlister(g As System.Drawing.Graphics, ByRef dt As DataGridView, TP As Integer, Label As String)
        paintBlister(g, dt, "PRNBL", TP)
    End Sub

    ''' <summary>
    ''' Draws one preview cell for column TP from the rows of dt. First the white header box at the
    ''' column's right end (90 wide, 32 high), then each configured field, then the two sample
    ''' medication lines below the lowest field. ybase tracks that lowest bottom edge. For example,
    ''' a field at LOC_Y 70 whose measured height is 14 raises ybase from 60 to 84, so the sample
    ''' lines are drawn at 92 and 106.
    ''' </summary>
    Private Sub paintBlister(g As System.Drawing.Graphics, ByRef dt As DataGridView, HeaderName As String, TP As Integer)

        Dim NO_MEDS As Boolean = False


        Dim HDR_HEAD As Integer = 32
        ' This box matches the zone drawn for BOX justification further down.
        g.FillRectangle(Brushes.White, Xpos_End(TP) - 90, 0, 90, HDR_HEAD)
        g.DrawRectangle(Pens.LightGray, Xpos_End(TP) - 90, 0, 90, HDR_HEAD)
        Dim CPS_rec As New Custom_Print_Struc
        Dim ybase As Integer = 60
        Dim Orient As StringFormat
        ' font1 begins as the shared ArialNarrow8Reg and is disposed only when a MEDFONT row has
        ' replaced it, so the shared font survives every paint.
        Dim font1 As Font = ArialNarrow8Reg

        For iXPos = 0 To dt.Rows.Count - 1


            CPS_rec.FONTNAME = CStr(dt.Rows(iXPos).Cells(C_Font_Nm).Value)
            CPS_rec.FONTSIZE = CInt(dt.Rows(iXPos).Cells(C_Font_Sz).Value)
            CPS_rec.FONTSTYLE = CStr(dt.Rows(iXPos).Cells(C_Font_St).Value)
            CPS_rec.FORMAT = CStr(dt.Rows(iXPos).Cells(C_Format).Value)
            CPS_rec.INFO = CStr(dt.Rows(iXPos).Cells(C_Info).Value)
            CPS_rec.JUSTIFY = CStr(dt.Rows(iXPos).Cells(C_Justify).Value)
            CPS_rec.LOC_X = CInt(dt.Rows(iXPos).Cells(LocXColumn).Value)
            CPS_rec.LOC_Y = CInt(dt.Rows(iXPos).Cells(LocYColumn).Value)
            CPS_rec.MAX_WIDTH = CInt(dt.Rows(iXPos).Cells(C_MaxWidth).Value)
            ' SECTION is fixed to BLIST even for PRNBL rows, so RIGHT-justified fields in both
            ' grids are anchored to Xpos_End(TP) by Get_CPS_Info.
            CPS_rec.SECTION = "BLIST"
            CPS_rec.TEXT = CStr(dt.Rows(iXPos).Cells(C_Texte).Value)

            ' After this call CPS_rec.LOC_X may hold the resolved right edge rather than the grid
            ' value, which is why the LEFT zone below reads LocX from the cell again.
            CPS_Info = Get_CPS_Info(CPS_rec, TP)


            ' MEDFONT and NO_MEDS rows are settings, not drawn fields. When several MEDFONT rows
            ' exist, the last one wins, and the earlier font is disposed first.
            If CPS_rec.INFO = "MEDFONT" Then
                If font1 IsNot ArialNarrow8Reg Then font1.Dispose()
                font1 = New Font(CPS_rec.FONTNAME, 8)
            ElseIf CPS_rec.INFO = "NO_MEDS" Then
                NO_MEDS = True
            Else
                ' A clone of the alignment is passed so the callee works on its own StringFormat.
                ' A false result marks the row yellow with a tooltip and leaves it out of the
                ' ybase and zone handling.
                If Not Process_Customized_Info(g, CPS_rec, CPS_Info.Alignment.Clone, TP, TP, 0, "CELL") Then
                    dt.Rows(iXPos).Cells(0).Style.BackColor = Color.Yellow
                    dt.Rows(iXPos).Cells(0).ToolTipText = "Invalid Config To support that Tag!"
                Else
                    ' Cell numbers and 2D Rx barcodes do not push the medication lines down.
                    If CPS_rec.INFO <> "CELL_NO" And CPS_rec.INFO <> "RXNOS_2D" Then
                        ybase = CInt(Math.Max(ybase, CPS_rec.LOC_Y + g.MeasureString("1", printfont).Height))

                    End If

                    ' The zone overlay outlines each field's configured area in light yellow and
                    ' prints its INFO name inside. If JUSTIFY matches none of the branches,
                    ' ZoneSquare keeps its default empty rectangle at 0,0 with left orientation.
                    If chk_ShowZones.Checked Then
                        Orient = Left_Orient
                        Dim ZoneSquare As Rectangle
                        If CPS_rec.JUSTIFY = "LEFT" Then
                            ZoneSquare = New Rectangle(CInt(dt.Rows(iXPos).Cells(LocXColumn).Value), CPS_rec.LOC_Y, CPS_rec.MAX_WIDTH, CInt(g.MeasureString("1", printfont).Height))
                        ElseIf CPS_rec.JUSTIFY = "RIGHT" Then
                            ZoneSquare = New Rectangle(Xpos_End(TP) - CPS_rec.MAX_WIDTH, CPS_rec.LOC_Y, CPS_rec.MAX_WIDTH, CInt(g.MeasureString("1", printfont).Height))
                            Orient = Right_Orient
                        ElseIf CPS_rec.JUSTIFY.StartsWith("RM") Then
                            Orient = Right_Orient
                            If CPS_rec.JUSTIFY.Contains("-") Then
                                Dim ii As Integer
                                ii = CPS_rec.JUSTIFY.IndexOf("-")
                                ' ii now holds the signed offset, so "RM-5" moves the zone 5
                                ' pixels left, matching the shift that Get_CPS_Info applied to the
                                ' text.
                                ii = CInt(CPS_rec.JUSTIFY.Substring(ii, CPS_rec.JUSTIFY.Length - ii))
                                ZoneSquare = New Rectangle(Xpos_End(TP) - CPS_rec.MAX_WIDTH + ii, CPS_rec.LOC_Y, CPS_rec.MAX_WIDTH, CInt(g.MeasureString("1", printfont).Height))
                            Else
                                ZoneSquare = New Rectangle(Xpos_End(TP) - CPS_rec.MAX_WIDTH, CPS_rec.LOC_Y, CPS_rec.MAX_WIDTH, CInt(g.MeasureString("1", printfont).Height))
                            End If

                        ElseIf CPS_rec.JUSTIFY = "BOX" Then
                            Orient = Center_Orient
                            ZoneSquare = New Rectangle(Xpos_End(TP) - 90, 0, 90, 32)
                        End If
                        g.FillRectangle(Brushes.LightYellow, ZoneSquare)
                        g.DrawRectangle(Pens.LightGray, ZoneSquare)
                        Print_Formatted_Info(g, CPS_rec.INFO, ArialNarrow8Reg, ZoneSquare, Orient, CPS_rec.FORMAT)
                    End If

                End If

            End If

        Next

        ' Sample medication lines appear only when the configuration enables them, no NO_MEDS row
        ' exists and the cell is not a PRN cell. Med_Prefix QTY gives "1-name" and "2-name", TAG
        ' gives "(A)name" and "(B)name", and anything else gives the bare name. The two lines are
        ' 14 pixels apart.
        If Config.Std.WithMed And NO_MEDS = False And HeaderName <> "PRNBL" Then

            If Config.Std.Med_Prefix = "QTY" Then
                g.DrawString("1" & "-" & M_Line1.RX_Name, font1, Brushes.Black, 0, ybase + 8)
                g.DrawString("2" & "-" & M_Line2.RX_Name, font1, Brushes.Black, 0, ybase + 22)
            ElseIf Config.Std.Med_Prefix = "TAG" Then
                g.DrawString("(A)" & M_Line1.RX_Name, font1, Brushes.Black, 0, ybase + 8)
                g.DrawString("(B)" & M_Line2.RX_Name, font1, Brushes.Black, 0, ybase + 22)
            Else
                g.DrawString(M_Line1.RX_Name, font1, Brushes.Black, 0, ybase + 8)
                g.DrawString(M_Line2.RX_Name, font1, Brushes.Black, 0, ybase + 22)
            End If
        End If
        If font1 IsNot ArialNarrow8Reg Then font1.Dispose()


    End Sub

    ''' <summary>
    ''' The four handlers ending in 2 draw the second row of preview cells for columns 0 to 3. On
    ''' tab 4 they show PRN cells labelled 5 to 8, and otherwise they repeat the blister layout of
    ''' the first row.
    ''' </summary>
    Private Sub BlistAM2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        If TabControl1.SelectedIndex = 4 Then
            PaintPRNBlister(e.Graphics, PrintGrid, 0, "5")
        Else
            paintBlister(e.Graphics, dgvBlist, "BLIST", 0)
        End If
    End Sub

    Private Sub BlistPM2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        If TabControl1.SelectedIndex = 4 Then
            PaintPRNBlister(e.Graphics, PrintGrid, 1, "6")
        Else
            paintBlister(e.Graphics, dgvBlist, "BLIST", 1)
        End If
    End Sub

    Private Sub BlistEv2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        If TabControl1.SelectedIndex = 4 Then
            PaintPRNBlister(e.Graphics, PrintGrid, 2, "7")
        Else
            paintBlister(e.Graphics, dgvBlist, "BLIST", 2)
        End If
    End Sub

    Private Sub BlistHT2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        If TabControl1.SelectedIndex = 4 Then
            PaintPRNBlister(e.Graphics, PrintGrid, 3, "8")
        Else
            paintBlister(e.Graphics, dgvBlist, "BLIST", 3)
        End If
    End Sub

    ''' <summary>
    ''' The first-row handlers also recolour their panel: grey on the PRN tab, otherwise a fixed
    ''' colour for each slot (yellow, white, orange, light steel blue). On the PRN tab they pass
    ''' labels 1 to 4.
    ''' </summary>
    Private Sub BlistAM_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles BlistAM.Paint
        If TabControl1.SelectedIndex = 4 Then
            BlistAM.BackColor = Color.LightGray
            PaintPRNBlister(e.Graphics, PrintGrid, 0, "1")
        Else
            BlistAM.BackColor = Color.Yellow
            paintBlister(e.Graphics, dgvBlist, "BLIST", 0)
        End If

    End Sub

    Private Sub BlistPM_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles BlistPM.Paint
        If TabControl1.SelectedIndex = 4 Then
            BlistPM.BackColor = Color.LightGray
            PaintPRNBlister(e.Graphics, PrintGrid, 1, "2")
        Else
            BlistPM.BackColor = Color.White
            paintBlister(e.Graphics, dgvBlist, "BLIST", 1)
        End If

    End Sub

    Private Sub BlistEv_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles BlistEv.Paint
        If TabControl1.SelectedIndex = 4 Then
            BlistEv.BackColor = Color.LightGray
            PaintPRNBlister(e.Graphics, PrintGrid, 2, "3")
        Else
            BlistEv.BackColor = Color.Orange
            paintBlister(e.Graphics, dgvBlist, "BLIST", 2)
        End If


    End Sub

    Private Sub BlistHT_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles BlistHT.Paint
        If TabControl1.SelectedIndex = 4 Then
            BlistHT.BackColor = Color.LightGray
            PaintPRNBlister(e.Graphics, PrintGrid, 3, "4")
        Else
            BlistHT.BackColor = Color.LightSteelBlue
            paintBlister(e.Graphics, dgvBlist, "BLIST", 3)
        End If

    End Sub

#Region "Top and Grid Header painting"
    Private Sub TopGrid_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles ZoneHeaderPanel.Paint
        ' Hdr_Format "2" selects the B header layout, and any other value selects A.
        If Config.Std.Hdr_Format = "2" Then
            Print_Header_Med_B(e.Graphics, 1, 0)
        Else
            Print_Header_Med_A(e.Graphics, 1, 0)
        End If

        ' Each circle is 32 across and centred on the panel's bottom edge, so only its upper half
        ' shows, at the fixed X positions 179 and 605.
        e.Graphics.DrawEllipse(Pens.Black, New RectangleF(179, ZoneHeaderPanel.Size.Height - 16, 32, 32))
        e.Graphics.DrawEllipse(Pens.Black, New RectangleF(605, ZoneHeaderPanel.Size.Height - 16, 32, 32))
    End Sub




#End Region


#Region "Add Remove"

    ''' <summary>
    ''' Builds one layout row from the editor controls and adds it to the grid of the selected tab.
    ''' The value order (Info, LocX, LocY, MaxWidth, FontName, FontSize, FontStyle, Justify, Format,
    ''' Text) must match the column order of every grid. The handler then selects the new row and
    ''' redraws that tab's preview.
    ''' </summary>
    Private Sub but_Add_Click(sender As System.Object, e As System.EventArgs) Handles but_Add.Click

        Dim format As String = ""
        ' A format index above 0 is stored as literal text for BARCODE or RX combos and is
        ' otherwise translated through Date_Format_Code. Index 0 stores the combo text only for 2D
        ' items.
        If cb_format.SelectedIndex > 0 Then
            If cb_format.Tag = "BARCODE" Or cb_format.Tag.ToString = "RX" Then
                format = cb_format.Text
            Else
                format = Date_Format_Code(cb_format.SelectedIndex)
            End If
        ElseIf cbo_Info.Text.Contains("2D") Then
            format = cb_format.Text
        Else
            format = ""
        End If

        Select Case TabControl1.SelectedIndex
            Case 0
                dgvTopHD.Rows.Add(New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                dgvTopHD.CurrentCell = dgvTopHD.Rows(dgvTopHD.RowCount - 1).Cells(0)
                dgvTopHD.Rows(dgvTopHD.RowCount - 1).Selected = True
                Redraw_Top_Hdr(sender, e)
            Case 1
                ' Items starting with "--" go to row 0 with zero width and X and are greyed, so
                ' they sit before all positioned header columns.
                If cbo_Info.Text.ToString.StartsWith("--") Then
                    HeaderGrid1.Rows.Insert(0, New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                    HeaderGrid1.Rows(0).Cells(C_CellWidth).Value = 0
                    HeaderGrid1.Rows(0).Cells(LocXColumn).Value = 0
                    HeaderGrid1.CurrentCell = HeaderGrid1.Rows(0).Cells(0)
                    HeaderGrid1.Rows(0).Selected = True
                    For i1 = 0 To HeaderGrid1.ColumnCount - 1
                        HeaderGrid1.Rows(0).Cells(i1).Style.BackColor = Color.LightGray
                    Next
                Else
                    HeaderGrid1.Rows.Add(New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                    ' Any exception from moving the selection is ignored, so the row stays added
                    ' and the redraw still runs.
                    Try
                        HeaderGrid1.CurrentCell = HeaderGrid1.Rows(HeaderGrid1.RowCount - 1).Cells(0)
                        HeaderGrid1.Rows(HeaderGrid1.RowCount - 1).Selected = True
                    Catch ex As Exception
                    End Try
                End If
                Reposition_Grid(HeaderGrid1, -1)
                ' If the last column now ends past X 820, the widths are spread again to fit.
                If CInt(HeaderGrid1.Rows(HeaderGrid1.RowCount - 1).Cells(LocXColumn).Value + HeaderGrid1.Rows(HeaderGrid1.RowCount - 1).Cells(C_MaxWidth).Value) > 820 Then
                    AdjustColumnWidths(HeaderGrid1, False, "")
                End If

                Redraw_Top_Grid(sender, e)
            Case 2
                If cbo_Info.Text.ToString.StartsWith("--") Then
                    HeaderGrid2.Rows.Insert(0, New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                    HeaderGrid2.Rows(0).Cells(C_CellWidth).Value = 0
                    HeaderGrid2.Rows(0).Cells(LocXColumn).Value = 0
                    HeaderGrid2.CurrentCell = HeaderGrid2.Rows(0).Cells(0)
                    HeaderGrid2.Rows(0).Selected = True
                    For i1 = 0 To HeaderGrid2.ColumnCount - 1
                        HeaderGrid2.Rows(0).Cells(i1).Style.BackColor = Color.LightGray
                    Next
                Else
                    HeaderGrid2.Rows.Add(New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                    Try
                        HeaderGrid2.CurrentCell = HeaderGrid2.Rows(HeaderGrid2.RowCount - 1).Cells(0)
                        HeaderGrid2.Rows(HeaderGrid2.RowCount - 1).Selected = True
                    Catch ex As Exception

                    End Try
                End If
                ' Unlike tab 1, the overflow test here runs on the positions held before
                ' Reposition_Grid recalculates them.
                If CInt(HeaderGrid2.Rows(HeaderGrid2.RowCount - 1).Cells(LocXColumn).Value + HeaderGrid2.Rows(HeaderGrid2.RowCount - 1).Cells(C_MaxWidth).Value) > 820 Then
                    AdjustColumnWidths(HeaderGrid2, False, "")
                End If
                Reposition_Grid(HeaderGrid2, -1)
                Redraw_Top_Grid(sender, e)
            Case 3
                Dim found_med As Boolean = False
                Dim found_NoMed As Boolean = False
                ' NO_MEDS excludes MEDS and MEDFONT. The scan runs only when MEDFONT or NO_MEDS is
                ' being added, and it rejects the add if the other kind is already present.
                If cbo_Info.Text = "MEDFONT" Or cbo_Info.Text = "NO_MEDS" Then
                    For iXPos = 0 To dgvBlist.RowCount - 1
                        If dgvBlist.Rows(iXPos).Cells(C_Info).Value.ToString = "NO_MEDS" Then
                            found_NoMed = True
                        ElseIf dgvBlist.Rows(iXPos).Cells(C_Info).Value.ToString = "MEDS" Then
                            found_med = True
                        ElseIf dgvBlist.Rows(iXPos).Cells(C_Info).Value.ToString = "MEDFONT" Then
                            found_med = True
                        End If
                    Next
                End If
                If (cbo_Info.Text = "MEDFONT" And found_NoMed = True) Or (cbo_Info.Text = "NO_MEDS" And found_med = True) Then
                    MsgBox("NO_MEDS cannot be used with MEDS or MEDFONT")
                Else


                    dgvBlist.Rows.Add(New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                    dgvBlist.CurrentCell = dgvBlist.Rows(dgvBlist.RowCount - 1).Cells(0)
                    dgvBlist.Rows(dgvBlist.RowCount - 1).Selected = True

                    Redraw_Blisters(sender, e)
                End If
            Case 4
                PrintGrid.Rows.Add(New Object() {cbo_Info.Text, Convert.ToInt32(Num_Locx.Value), Convert.ToInt32(Num_LocY.Value), Convert.ToInt32(Num_Max_Wdth.Value), cb_FontName.Text, Convert.ToInt32(Num_FontSize.Value), cb_FontStyle.Text, cb_Justify.Text, format, tb_Text.Text})
                PrintGrid.CurrentCell = PrintGrid.Rows(PrintGrid.RowCount - 1).Cells(0)
                PrintGrid.Rows(PrintGrid.RowCount - 1).Selected = True

                Redraw_Blisters(sender, e)
        End Select

    End Sub

    ''' <summary>
    ''' Removes the first selected row of the current tab's grid, moves the selection to row 0, or
    ''' clears it when the grid is empty, and redraws that tab.
    ''' </summary>
    Private Sub but_Remove_Click(sender As System.Object, e As System.EventArgs) Handles but_Remove.Click
        Select Case TabControl1.SelectedIndex
            Case 0
                dgvTopHD.Rows.RemoveAt(dgvTopHD.SelectedRows.Item(0).Index)
                If dgvTopHD.RowCount > 0 Then
                    dgvTopHD.CurrentCell = dgvTopHD.Rows(0).Cells(0)
                    dgvTopHD.Rows(0).Selected = True
                Else
                    dgvTopHD.ClearSelection()
                End If
                Redraw_Top_Hdr(sender, e)
            Case 1
                HeaderGrid1.Rows.RemoveAt(HeaderGrid1.SelectedRows.Item(0).Index)
                If HeaderGrid1.RowCount > 0 Then
                    HeaderGrid1.CurrentCell = HeaderGrid1.Rows(0).Cells(0)
                    HeaderGrid1.Rows(0).Selected = True
                Else
                    HeaderGrid1.ClearSelection()
                End If
                Reposition_Grid(HeaderGrid1, -1)
                ' Widths are spread again when the last column ends before 795 or the first column
                ' starts past 5. Because adding re-spreads only past 820, an end between 795 and
                ' 820 triggers neither handler.
                If HeaderGrid1.RowCount > 0 AndAlso (CInt(HeaderGrid1.Rows(HeaderGrid1.RowCount - 1).Cells(LocXColumn).Value + HeaderGrid1.Rows(HeaderGrid1.RowCount - 1).Cells(C_MaxWidth).Value) < 795 Or HeaderGrid1.Rows(0).Cells(LocXColumn).Value > 5) Then
                    AdjustColumnWidths(HeaderGrid1, False, "")
                End If
                Redraw_Top_Grid(sender, e)
            Case 2
                HeaderGrid2.Rows.RemoveAt(HeaderGrid2.SelectedRows.Item(0).Index)
                If HeaderGrid2.RowCount > 0 Then
                    HeaderGrid2.CurrentCell = HeaderGrid2.Rows(0).Cells(0)
                    HeaderGrid2.Rows(0).Selected = True
                Else
                    HeaderGrid2.ClearSelection()
                End If
                ZoneHeaderPanel.Refresh()
                Reposition_Grid(HeaderGrid2, -1)
                If HeaderGrid2.RowCount > 0 AndAlso CInt(HeaderGrid2.Rows(HeaderGrid2.RowCount - 1).Cells(LocXColumn).Value + HeaderGrid2.Rows(HeaderGrid2.RowCount - 1).Cells(C_MaxWidth).Value) < 795 Then
                    AdjustColumnWidths(HeaderGrid2, False, "")
                End If
                Redraw_Top_Grid(sender, e)
            Case 3

                dgvBlist.Rows.RemoveAt(dgvBlist.SelectedRows.Item(0).Index)
                If dgvBlist.RowCount > 0 Then
                    dgvBlist.CurrentCell = dgvBlist.Rows(0).Cells(0)
                    dgvBlist.Rows(0).Selected = True
                Else
                    dgvBlist.ClearSelection()
                End If
                Redraw_Blisters(sender, e)
            Case 4
                ' PRN rows are removed only when exactly one row is selected. The
                ' default-generation button is shown only while PrintGrid is empty.
                If PrintGrid.SelectedRows.Count = 1 Then
                    PrintGrid.Rows.RemoveAt(PrintGrid.SelectedRows.Item(0).Index)
                    If PrintGrid.RowCount > 0 Then
                        PrintGrid.CurrentCell = PrintGrid.Rows(0).Cells(0)
                        PrintGrid.Rows(0).Selected = True
                    Else
                        PrintGrid.ClearSelection()
                    End If
                    Redraw_Blisters(sender, e)
                    If PrintGrid.RowCount > 0 Then
                        PRN_Gen_Default.Visible = False
                    Else
                        PRN_Gen_Default.Visible = True
                    End If
                End If
        End Select

    End Sub


#End Region

    ''' <summary>
    ''' Writes every row of the five grids, in the order TOPHD, HDR1, HDR2, BLIST, PRNBL, as one
    ''' line each to DataDir\&lt;filter name with spaces as underscores&gt;.txt, replacing any
    ''' existing file. A line looks like
    ''' (1,"BLIST","info","format","font","style",8,10,20,60,"LEFT","text"): text fields are wrapped
    ''' in double quotes and numbers are written bare.
    ''' </summary>
    Private Sub ButExport_Click(sender As System.Object, e As System.EventArgs) Handles ButExport.Click
        Dim fx As Integer
        Dim filex As New StreamWriter(DataDir & "\" & FilterName.Text.Replace(" ", "_") & ".txt")
        Dim dgvX As DataGridView = dgvTopHD
        Dim sec As String = ""
        Dim sql As String
        For j = 1 To 5
            Select Case j
                Case 1
                    dgvX = dgvTopHD
                    sec = "TOPHD"
                Case 2
                    dgvX = HeaderGrid1
                    sec = "HDR1"
                Case 3
                    dgvX = HeaderGrid2
                    sec = "HDR2"
                Case 4
                    dgvX = dgvBlist
                    sec = "BLIST"
                Case 5
                    dgvX = PrintGrid
                    sec = "PRNBL"
            End Select
            For fx = 0 To dgvX.RowCount - 1
                sql = "(1,"
                sql &= """" & sec.ToString & ""","
                ' Single quotes are doubled in every field, while the wrapping quotes are double
                ' quotes.
                sql &= """" & dgvX.Rows(fx).Cells(C_Info).Value.ToString.Replace("'", "''") & ""","
                sql &= """" & dgvX.Rows(fx).Cells(C_Format).Value.ToString.Replace("'", "''") & ""","
                sql &= """" & dgvX.Rows(fx).Cells(C_Font_Nm).Value.ToString.Replace("'", "''") & ""","
                sql &= """" & dgvX.Rows(fx).Cells(C_Font_St).Value.ToString.Replace("'", "''") & ""","
                sql &= dgvX.Rows(fx).Cells(C_Font_Sz).Value.ToString.Replace("'", "''") & ","
                sql &= dgvX.Rows(fx).Cells(LocXColumn).Value.ToString.Replace("'", "''") & ","
                sql &= dgvX.Rows(fx).Cells(LocYColumn).Value.ToString.Replace("'", "''") & ","
                sql &= dgvX.Rows(fx).Cells(C_MaxWidth).Value.ToString.Replace("'", "''") & ","
                sql &= """" & dgvX.Rows(fx).Cells(C_Justify).Value.ToString.Replace("'", "''") & ""","
                sql &= """" & dgvX.Rows(fx).Cells(C_Texte).Value.ToString.Replace("'", "''") & """)"
                filex.WriteLine(sql)
            Next
        Next

        ' The writer must be closed before the message box reports the path, so the file is
        ' complete on disk.
        filex.Close()
        filex.Dispose()
        MsgBox("Custom Set Save in file : " & DataDir & "\" & FilterName.Text.Replace(" ", "_") & ".txt")

    End Sub

End Class
