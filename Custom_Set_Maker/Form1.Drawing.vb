' Draws the header preview of the form and provides drawing helpers shared by other forms. The
' TopHdr paint handler turns each row of the dgvTopHD grid into a print item and lets
' Process_Customized_Info draw it. Rows it rejects are flagged in the grid. It also tracks the
' lowest bottom edge of the drawn items (Headr_Hgt), which places a fallback application logo, and
' it draws a QR code for any 2D-code item it remembered. Print_Boxed_Image is the common
' aspect-preserving image routine; the cell and logo helpers build their boxes from the column
' bounds Xpos_Start/Xpos_End. Establish_Intake_Times must run before Temps_Prise, which reads the
' Intake_Index and IntakeTimeLongLabels values it fills.
Imports Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region

    ''' <summary>
    ''' Two modes: with tab index 4 selected and Cur_View "P", the panel grows to 190 high and
    ''' Print_Header_PRN does all the drawing. Otherwise the panel is 70 high, the zone panel is
    ''' shown, and each grid row is drawn here.
    ''' </summary>
    Private Sub TopHdr_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TopHdr.Paint
        ' VB's And evaluates both operands, so Cur_View is read even when another tab is selected.
        If TabControl1.SelectedIndex = 4 And Cur_View = "P" Then
            ZoneHeaderPanel.Visible = False
            TopHdr.Size = New Size(TopHdr.Width, 190)
            ' The early exit skips the zone boxes, the logo fallback and the QR code below.
            Print_Header_PRN(e.Graphics, 1, 0)
            Exit Sub
        Else
            ZoneHeaderPanel.Visible = True
            TopHdr.Size = New Size(TopHdr.Width, 70)
        End If
        Dim Image_Logo_Found As Boolean
        ' Headr_Hgt starts at 0 and only grows to the lowest bottom edge (LOC_Y plus item height)
        ' among shown items. It stays 0 when no row is valid, which suppresses the fallback logo.
        Dim iCounter As Integer, Headr_Hgt As Integer = 0
        ' Until a 2D-code row is found its INFO stays Nothing, and the test after the loop then
        ' skips the QR drawing.
        Dim CPS_3Code As New Custom_Print_Struc
        Image_Logo_Found = False

        CustDate = Today
        'Print Top Header Data
        For iCounter = 0 To dgvTopHD.Rows.Count - 1
            Dim CPS_Item As Custom_Print_Struc
            ' Copies the grid cells of the row into the print item. Section is fixed to "TOPHD"
            ' because every row here belongs to the top header.
            With CPS_Item
                .FONTNAME = dgvTopHD.Rows(iCounter).Cells(C_Font_Nm).Value
                .FONTSIZE = dgvTopHD.Rows(iCounter).Cells(C_Font_Sz).Value
                .FONTSTYLE = dgvTopHD.Rows(iCounter).Cells(C_Font_St).Value
                .FORMAT = dgvTopHD.Rows(iCounter).Cells(C_Format).Value
                .INFO = dgvTopHD.Rows(iCounter).Cells(C_Info).Value
                .JUSTIFY = dgvTopHD.Rows(iCounter).Cells(C_Justify).Value
                .LOC_X = dgvTopHD.Rows(iCounter).Cells(LocXColumn).Value
                .LOC_Y = dgvTopHD.Rows(iCounter).Cells(LocYColumn).Value
                .MAX_WIDTH = dgvTopHD.Rows(iCounter).Cells(C_MaxWidth).Value
                .SECTION = "TOPHD"
                .TEXT = dgvTopHD.Rows(iCounter).Cells(C_Texte).Value
            End With
            Dim Show_Row = False
            ' The alignment is cloned, so Process_Customized_Info gets its own StringFormat. Its
            ' Boolean result says whether the row's configuration can be rendered.
            Dim CPS_Info = Get_CPS_Info(CPS_Item, -1)
            'Prints items that are not dependant on other rows being defined.

            Show_Row = Process_Customized_Info(e.Graphics, CPS_Item, CPS_Info.Alignment.Clone, 0, 0, 0, "HDR")

            ' A rejected row only gets the yellow first cell and a tooltip. It adds nothing to
            ' Headr_Hgt in this branch.
            If Not Show_Row Then
                dgvTopHD.Rows(iCounter).Cells(0).Style.BackColor = Color.Yellow
                dgvTopHD.Rows(iCounter).Cells(0).ToolTipText = "Invalid Config to support that Tag!"
            Else
                ' Height is measured with printfont on the digit "1", not with the row's own font.
                ' So a large-font row still counts as one printfont line.
                Headr_Hgt = Math.Max(Headr_Hgt, CPS_Item.LOC_Y + e.Graphics.MeasureString("1", printfont).Height)
                ' The zone overlay fills each field's area light yellow with a grey border and
                ' writes the INFO tag in Arial Narrow 8. This shows where each field sits.
                If chk_ShowZones.Checked Then
                    Dim crect As Rectangle
                    Dim Align As StringFormat
                    ' If JUSTIFY matches none of LEFT, RIGHT or RM, crect stays the default zero
                    ' rectangle at the origin and this left alignment is kept.
                    Align = Left_Orient.Clone

                    If CPS_Item.JUSTIFY = "LEFT" Then
                        crect = New Rectangle(CPS_Item.LOC_X, CPS_Item.LOC_Y, CPS_Item.MAX_WIDTH, e.Graphics.MeasureString("1", printfont).Height)
                        Align = Left_Orient.Clone
                    ElseIf CPS_Item.JUSTIFY = "RIGHT" Then
                        ' RIGHT ignores LOC_X and anchors the box to the panel's right edge. For
                        ' example, width 800 and MAX_WIDTH 150 give X = 650.
                        crect = New Rectangle(TopHdr.Width - CPS_Item.MAX_WIDTH, CPS_Item.LOC_Y, CPS_Item.MAX_WIDTH, e.Graphics.MeasureString("1", printfont).Height)
                        Align = Right_Orient.Clone
                    ElseIf CPS_Item.JUSTIFY.StartsWith("RM") Then
                        ' For "RM" the text after the dash is kept with its minus sign. "RM-20"
                        ' yields Substring "-20", so Offset is -20 and the box's right edge sits
                        ' 20 left of the panel edge. Without a dash the offset is -1.
                        Dim Offset = 0, Pos As Integer = 0
                        If CPS_Item.JUSTIFY.Contains("-") Then
                            Offset = 0
                            Pos = CPS_Item.JUSTIFY.IndexOf("-")
                            Offset = CPS_Item.JUSTIFY.Substring(Pos, CPS_Item.JUSTIFY.Length - Pos)
                        Else
                            Offset = -1
                        End If
                        ' LOC_X is overwritten here. The LOGO branch below reads this value when
                        ' it positions the QR code box.
                        CPS_Item.LOC_X = 800 + Offset
                        crect = New Rectangle(TopHdr.Width + Offset - CPS_Item.MAX_WIDTH, CPS_Item.LOC_Y, CPS_Item.MAX_WIDTH, e.Graphics.MeasureString("1", printfont).Height)
                        Align = Right_Orient.Clone
                    End If
                    e.Graphics.FillRectangle(Brushes.LightYellow, crect)
                    e.Graphics.DrawRectangle(Pens.LightGray, crect)
                    Print_Formatted_Info(e.Graphics, CPS_Item.INFO, ArialNarrow8Reg, crect, Align, CPS_Item.FORMAT)
                End If
            End If

            'Flag setup to detect Logo no presence.
            If ((CPS_Item.INFO = "ZENTAZA_LOGO") Or (CPS_Item.INFO = "LOGO")) And Show_Row And PharmLogo.Tag.ToString.ToUpper.Trim = "APP_LOGO" Then
                ' A shown LOGO or ZENTAZA_LOGO row means the header already carries the app logo,
                ' provided PharmLogo's tag is "APP_LOGO". The fallback logo after the loop is then
                ' skipped.
                Image_Logo_Found = True
                ' When the facility eMAR company is "D" and its 2D flag is set, a 30-wide QR box
                ' is placed 40 units left of the logo, at the logo's Y.
                If (Facility_Info.Facility_eMAR_Cie = "D") And Facility_Info.Facility_eMAR_2D Then
                    CPS_3Code = CPS_Item
                    CPS_3Code.LOC_X = CPS_Item.LOC_X - 40
                    CPS_3Code.MAX_WIDTH = 30
                End If
            ElseIf ((CPS_Item.INFO = "IMAGE") And Show_Row) Then
                Dim IMG As Image
                Try
                    ' TEXT is the database key of the image. Any failure in loading or tagging
                    ' falls back to the imagenotfound resource, so IMG is never Nothing below.
                    IMG = Common.Get_DB_Image(CPS_Item.TEXT)
                    IMG.Tag = CPS_Item.TEXT
                Catch ex As Exception
                    IMG = My.Resources.imagenotfound
                End Try
                ' The image is scaled to MAX_WIDTH, so its height is MAX_WIDTH divided by the
                ' width/height ratio. For example, a 400x200 image (ratio 2) at MAX_WIDTH 120 is
                ' 60 high, and at LOC_Y 10 its bottom is 70.
                If CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH / (IMG.Width / IMG.Height) > Headr_Hgt Then
                    Headr_Hgt = CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH / (IMG.Width / IMG.Height)
                End If
                If IMG.Equals(App_Logo) Then
                    Image_Logo_Found = True
                End If
                ' The image is needed only for its dimensions, so it is disposed right after
                ' measuring.
                IMG.Dispose()
            ElseIf CPS_Item.INFO = "PHOTOID" Then
                Dim LImage As Image = Nothing
                ' Photos count only when Config.Std.Photo_Hdr is on. The lookup uses FileID plus
                ' F_Line's names and its birth date formatted yyyy-MM-dd. A missing photo adds no
                ' height.
                If Config.Std.Photo_Hdr Then
                    LImage = Find_Photo(FileID, F_Line.LastName, F_Line.FirstName, Format(F_Line.BirthDate, "yyyy-MM-dd"), -1)
                    If LImage IsNot Nothing Then
                        Dim ratio As Single = LImage.Width / LImage.Height
                        If CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH / ratio > Headr_Hgt Then
                            Headr_Hgt = CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH / ratio
                        End If
                    End If
                End If
            ElseIf CPS_Item.INFO = "EMAR_2D" And CPS_Item.SECTION = "TOPHD" Then
                ' The item is remembered and its QR code is drawn after the loop at the item's own
                ' position and size. Section is always "TOPHD" in this loop, so only INFO decides.
                CPS_3Code = CPS_Item
            ElseIf CPS_Item.INFO = "JALRIFEN_2D" Then
                ' 2D codes are square, so their height equals MAX_WIDTH.
                If CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH > Headr_Hgt Then
                    Headr_Hgt = CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH
                End If
            ElseIf CPS_Item.INFO = "RXNOS_2D" Then
                If CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH > Headr_Hgt Then
                    Headr_Hgt = CPS_Item.LOC_Y + CPS_Item.MAX_WIDTH
                End If
            ElseIf ((CPS_Item.LOC_Y + e.Graphics.MeasureString("W", printfont).Height > Headr_Hgt) And
                    (CPS_Item.SECTION = Me.Tag) And
                    Show_Row) Then
                ' Reached only by items not handled above. It applies only when the form's Tag
                ' equals the item's section, i.e. "TOPHD", and the row is shown.
                Headr_Hgt = CPS_Item.LOC_Y + e.Graphics.MeasureString("W", printfont).Height
            End If
        Next

        ' The fallback logo is fitted into an 80x30 box at X 720, with its top 20 above the lowest
        ' item edge.
        If Not Image_Logo_Found And Headr_Hgt > 0 Then
            Print_Boxed_Image(e.Graphics, App_Logo, 720, Headr_Hgt - 20, 80, 30)
        End If

        If CPS_3Code.INFO IsNot Nothing Then
            ' The code encodes a new random GUID on every paint, so its pattern changes with each
            ' repaint.
            Dim img As Image = GenerateQRCode(Guid.NewGuid.ToString,
                                                CPS_3Code.MAX_WIDTH, True)
            Print_Boxed_Image(e.Graphics, img, CPS_3Code.LOC_X, CPS_3Code.LOC_Y, CPS_3Code.MAX_WIDTH, CPS_3Code.MAX_WIDTH)
            If img IsNot Nothing Then img.Dispose()
            If CPS_3Code.LOC_Y + CPS_3Code.MAX_WIDTH > Headr_Hgt Then
                Headr_Hgt = CPS_3Code.LOC_Y + CPS_3Code.MAX_WIDTH
            End If
        End If

    End Sub

    ''' <summary>
    ''' The EventHandler-shaped signature lets this routine be attached directly to control events.
    ''' Refresh repaints each of the four blister panels immediately.
    ''' </summary>
    Public Sub Redraw_Blisters(sender As Object, e As EventArgs)
        BlistAM.Refresh() : BlistPM.Refresh() : BlistEv.Refresh() : BlistHT.Refresh()
    End Sub

    ''' <summary>
    ''' Repaints the header, the zone header and then all four blister panels.
    ''' </summary>
    Private Sub redrawAll(ByVal sender As Object, ByVal e As System.EventArgs)
        TopHdr.Refresh() : ZoneHeaderPanel.Refresh() : Redraw_Blisters(sender, e)
    End Sub

#Region " Common Printing routines used by other forms "

    ''' <summary>
    ''' Fits the image inside the box without distortion and centres it on the axis with slack. A
    ''' wider-than-box image gets equal bands above and below; a taller one gets equal bands left
    ''' and right.
    ''' </summary>
    Public Sub Print_Boxed_Image(ByVal g As Graphics, ByVal Image As Image, ByVal PosX As Integer, ByVal PosY As Integer,
                        ByVal Wdth As Integer, ByVal Height As Integer)
        Dim Depart As DateTime = Now
        If Not Image Is Nothing Then
            Dim IMG_Ratio, Box_Ratio As Single

            IMG_Ratio = Image.Width / Image.Height
            Box_Ratio = Wdth / Height

            Dim PHeight As Integer
            Dim LeftRT, RightLT, LeftLB As Point
            ' Example for this branch: an 80x30 box (ratio 2.67) and a 200x50 image (ratio 4). The
            ' drawn height is 80/4 = 20 and PHeight is (30-20)/2 = 5, giving corners (X,Y+5),
            ' (X+80,Y+5) and (X,Y+25).
            If IMG_Ratio > Box_Ratio Then
                PHeight = ((Height) - (Wdth / IMG_Ratio)) / 2
                LeftRT.X = PosX : LeftRT.Y = PosY + PHeight
                RightLT.X = PosX + Wdth : RightLT.Y = PosY + PHeight
                LeftLB.X = PosX : LeftLB.Y = PosY - PHeight + Height
            Else
                ' Example for this branch: a 100x100 image (ratio 1) in an 80x30 box. The drawn
                ' width is 30 and PHeight is (80-30)/2 = 25, so the image spans X+25 to X+55 over
                ' the full height.
                PHeight = ((Wdth) - (Height * IMG_Ratio)) / 2
                LeftRT.X = PosX + PHeight : LeftRT.Y = PosY
                RightLT.X = PosX + Wdth - PHeight : RightLT.Y = PosY
                LeftLB.X = PosX + PHeight : LeftLB.Y = PosY + Height
            End If
            ' DrawImage with a three-point array takes upper-left, upper-right and lower-left
            ' corners and infers the fourth. So the order of these points matters.
            Dim DestPara As Point() = {LeftRT, RightLT, LeftLB}
            Print_Image(g, Image, DestPara)
        End If
    End Sub

    Public Sub Print_Image(ByVal g As Graphics, ByVal Logo As Image, DestPara As Point())
        g.DrawImage(Logo, DestPara)
    End Sub

    ''' <summary>
    ''' With PRN_Asis_Desc set, the prescription instruction of M_Line1 is returned as written.
    ''' Otherwise the PRN_Text of the language whose uppercased Abbrev equals Langue is used, and
    ''' the last match wins. A blank result falls back to "Take as Needed".
    ''' </summary>
    Public Function As_Needed(ByVal Pill_No As Integer, PrintFont As Font) As String
        Dim PRN_Str As String = ""
        Dim PRN_Str_2 As String = "Take as Needed"
        If Config.Std.PRN_Asis_Desc Then
            PRN_Str = M_Line1.Rx_Instr
        Else
            For iCounter As Integer = 0 To Config.Common.Languages.Count - 1
                If Config.Common.Languages(iCounter).Abbrev.ToUpper = Langue Then
                    PRN_Str = Config.Common.Languages(iCounter).PRN_Text
                End If
            Next
        End If
        If PRN_Str.Trim.Length = 0 Then PRN_Str = PRN_Str_2

        Return PRN_Str.Trim
    End Function

    ''' <summary>
    ''' Intake_Index becomes the last entry flagged Defaut; if none is flagged, it keeps its earlier
    ''' value. Short labels go to TP_Short slots 1 to 4 and long labels to IntakeTimeLongLabels 0 to
    ''' 3, in AM, PM, SP, HS order. Whenever a description equals Custom_Desc, the entry's custom
    ''' text replaces it.
    ''' </summary>
    Public Sub Establish_Intake_Times()
        For iCounter As Integer = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(iCounter).Defaut Then
                Intake_Index = iCounter
            End If
        Next

        If Config.Common.Intake_Times(Intake_Index).AM_Short_Desc = Custom_Desc Then
            TP_Short(1) = Config.Common.Intake_Times(Intake_Index).AM_Custom_Shrt_Desc
        Else
            TP_Short(1) = Config.Common.Intake_Times(Intake_Index).AM_Short_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).PM_Short_Desc = Custom_Desc Then
            TP_Short(2) = Config.Common.Intake_Times(Intake_Index).PM_Custom_Shrt_Desc
        Else
            TP_Short(2) = Config.Common.Intake_Times(Intake_Index).PM_Short_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).SP_Short_Desc = Custom_Desc Then
            TP_Short(3) = Config.Common.Intake_Times(Intake_Index).SP_Custom_Shrt_Desc
        Else
            TP_Short(3) = Config.Common.Intake_Times(Intake_Index).SP_Short_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).HS_Short_Desc = Custom_Desc Then
            TP_Short(4) = Config.Common.Intake_Times(Intake_Index).HS_Custom_Shrt_Desc
        Else
            TP_Short(4) = Config.Common.Intake_Times(Intake_Index).HS_Short_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = Custom_Desc Then
            IntakeTimeLongLabels(0) = Config.Common.Intake_Times(Intake_Index).AM_Custom_Desc
        Else
            IntakeTimeLongLabels(0) = Config.Common.Intake_Times(Intake_Index).AM_Long_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = Custom_Desc Then
            IntakeTimeLongLabels(1) = Config.Common.Intake_Times(Intake_Index).PM_Custom_Desc
        Else
            IntakeTimeLongLabels(1) = Config.Common.Intake_Times(Intake_Index).PM_Long_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = Custom_Desc Then
            IntakeTimeLongLabels(2) = Config.Common.Intake_Times(Intake_Index).SP_Custom_Desc
        Else
            IntakeTimeLongLabels(2) = Config.Common.Intake_Times(Intake_Index).SP_Long_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = Custom_Desc Then
            IntakeTimeLongLabels(3) = Config.Common.Intake_Times(Intake_Index).HS_Custom_Desc
        Else
            IntakeTimeLongLabels(3) = Config.Common.Intake_Times(Intake_Index).HS_Long_Desc
        End If

    End Sub

    ''' <summary>
    ''' TPNO 0 to 3 selects the AM, PM, SP or HS slot. Only English builds a label here; for any
    ''' other Langue the result stays empty and falls back to IntakeTimeLongLabels(TPNO).
    ''' </summary>
    Public Function Temps_Prise(ByVal TPNO As Integer) As String
        Dim Dept As Date = Now
        Dim The_Prise As String = ""
        If Langue = "EN" Then
            ' For TPNO 0 to 3 this value is replaced just below; only another TPNO keeps it.
            The_Prise = IntakeTimeLongLabels(TPNO)
            If TPNO = 0 Then
                If Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = As_Received_Desc Then
                    The_Prise = "07:00 AM"
                Else
                    The_Prise = "Morning"
                End If
            ElseIf TPNO = 1 Then
                If Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = As_Received_Desc Then
                    The_Prise = "12:00 PM"
                Else
                    The_Prise = "Noon"
                End If
            ElseIf TPNO = 2 Then
                If Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = As_Received_Desc Then
                    The_Prise = "06:00 PM"
                Else
                    The_Prise = "Evening"
                End If
            ElseIf TPNO = 3 Then
                If Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = As_Received_Desc Then
                    The_Prise = "10:00 PM"
                Else
                    The_Prise = "BedTime"
                End If
            End If
            ' Inside the English branch only a language with Abbrev "EN" matches. There,
            ' As_Received_Desc gives fixed clock times and Custom_Desc gives the custom long
            ' label. Standard names map to that language's long label, so a slot configured as
            ' "Evening" shows SP_Long even in the AM slot.
            For iCounter As Integer = 0 To Config.Common.Languages.Count - 1
                If Config.Common.Languages(iCounter).Abbrev.ToUpper = Langue Then
                    If TPNO = 0 Then
                        If Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = As_Received_Desc Then
                            The_Prise = "07:00 AM"
                        ElseIf Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = Custom_Desc Then
                            The_Prise = IntakeTimeLongLabels(TPNO)
                        ElseIf Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = "Morning" Then
                            The_Prise = Config.Common.Languages(iCounter).AM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = "Noon" Then
                            The_Prise = Config.Common.Languages(iCounter).PM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = "Evening" Then
                            The_Prise = Config.Common.Languages(iCounter).SP_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = "Bedtime" Then
                            The_Prise = Config.Common.Languages(iCounter).HS_Long
                        Else
                            The_Prise = Config.Common.Languages(iCounter).AM_Long
                        End If
                    ElseIf TPNO = 1 Then
                        If Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = As_Received_Desc Then
                            The_Prise = "12:00 PM"
                        ElseIf Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = Custom_Desc Then
                            The_Prise = IntakeTimeLongLabels(TPNO)
                        ElseIf Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = "Morning" Then
                            The_Prise = Config.Common.Languages(iCounter).AM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = "Noon" Then
                            The_Prise = Config.Common.Languages(iCounter).PM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = "Evening" Then
                            The_Prise = Config.Common.Languages(iCounter).SP_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = "Bedtime" Then
                            The_Prise = Config.Common.Languages(iCounter).HS_Long
                        Else
                            The_Prise = Config.Common.Languages(iCounter).PM_Long
                        End If
                    ElseIf TPNO = 2 Then
                        If Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = As_Received_Desc Then
                            The_Prise = "06:00 PM"
                        ElseIf Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = Custom_Desc Then
                            The_Prise = IntakeTimeLongLabels(TPNO)
                        ElseIf Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = "Morning" Then
                            The_Prise = Config.Common.Languages(iCounter).AM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = "Noon" Then
                            The_Prise = Config.Common.Languages(iCounter).PM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = "Evening" Then
                            The_Prise = Config.Common.Languages(iCounter).SP_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = "Bedtime" Then
                            The_Prise = Config.Common.Languages(iCounter).HS_Long
                        Else
                            The_Prise = Config.Common.Languages(iCounter).SP_Long
                        End If
                    ElseIf TPNO = 3 Then
                        If Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = As_Received_Desc Then
                            The_Prise = "10:00 PM"
                        ElseIf Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = Custom_Desc Then
                            The_Prise = IntakeTimeLongLabels(TPNO)
                        ElseIf Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = "Morning" Then
                            The_Prise = Config.Common.Languages(iCounter).AM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = "Noon" Then
                            The_Prise = Config.Common.Languages(iCounter).PM_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = "Evening" Then
                            The_Prise = Config.Common.Languages(iCounter).SP_Long
                        ElseIf Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = "Bedtime" Then
                            The_Prise = Config.Common.Languages(iCounter).HS_Long
                        Else
                            The_Prise = Config.Common.Languages(iCounter).HS_Long
                        End If
                    End If
                End If
            Next
        End If
        ' A blank label, for example from an empty language long text, falls back to the label
        ' prepared by Establish_Intake_Times.
        If The_Prise.Trim.Length = 0 Then
            The_Prise = IntakeTimeLongLabels(TPNO)
        End If
        Return The_Prise.Trim
    End Function

    ''' <summary>
    ''' Places the image inside column Col, with its width capped at the column width. An "RM"
    ''' justification right-aligns the image to the column end, shifted by any "-n" suffix.
    ''' Otherwise LOC_X is an offset from the column start. Height follows the image's aspect ratio;
    ''' for example, a 200x100 image with MaxW 80 is 40 high.
    ''' </summary>
    Public Sub Print_Image_Cust_Cell(ByVal CPS As Custom_Print_Struc, ByVal Col As Integer, ByVal Ypos As Integer, ByVal g As Graphics, ByVal Img As Image)
        Dim Dept As Date = Now
        Dim MaxW As Integer = Math.Min(CPS.MAX_WIDTH, Xpos_End(Col) - Xpos_Start(Col))
        Dim Cust_Rectangle As Rectangle
        If CPS.JUSTIFY.StartsWith("RM") Then
            If CPS.JUSTIFY.Contains("-") Then
                Dim Pos = CPS.JUSTIFY.IndexOf("-")
                Pos = CPS.JUSTIFY.Substring(Pos, CPS.JUSTIFY.Length - Pos)
                ' Example: with Xpos_End 500, "RM-10" and MAX_WIDTH 100, LOC_X becomes 500 - 10 -
                ' 100 = 390.
                CPS.LOC_X = Xpos_End(Col) + Pos - CPS.MAX_WIDTH
            Else
                CPS.LOC_X = Xpos_End(Col) - 1
            End If
            Cust_Rectangle.X = CPS.LOC_X
        Else
            Cust_Rectangle.X = Xpos_Start(Col) + CPS.LOC_X
        End If
        Cust_Rectangle.Y = CPS.LOC_Y + Ypos
        Cust_Rectangle.Width = MaxW
        Cust_Rectangle.Height = Img.Height / Img.Width * MaxW

        ' Intake-time icons ignore the aspect calculation and use a fixed 60x15 box.
        If CPS.INFO = "TP" Or CPS.INFO = "TP_ICON" Then
            Cust_Rectangle.Height = 15
            Cust_Rectangle.Width = 60
        End If

        Print_Boxed_Image(g, Img, Cust_Rectangle.X, Cust_Rectangle.Y,
                                  Cust_Rectangle.Width, Cust_Rectangle.Height)
    End Sub

    Public Sub Print_logo_Cell(ByVal x As Integer, ByVal Ypos As Integer, ByVal g As Graphics, ByVal Logo As Image)
        Dim Dept As Date = Now
        ' Column indexes of 4 or more are clamped to 3, so the logo never goes past the fourth
        ' column's end.
        If x >= 4 Then x = 3

        Dim CRect As Rectangle
        With CRect
            ' The 89x31 logo box is right-aligned to the column end.
            .X = Xpos_End(x) - 89
            .Y = Ypos
            .Width = 89
            .Height = 31
        End With

        Print_Boxed_Image(g, Logo, CRect.X, CRect.Y, CRect.Width, CRect.Height)

    End Sub

    Public Sub Fill_Rectangle(ByVal ev As Graphics, ByVal Couleur As Brush,
                           ByVal BoxInfo As Rectangle, ByVal color_name As String)
        ev.FillRectangle(Couleur, BoxInfo)
    End Sub

    ''' <summary>
    ''' Nothing is drawn for Nothing or blank text. Barcode fonts split the box between the bars and
    ''' a 6-point readable caption below them, unless Data_Type is "NO_HR". Any other font draws the
    ''' text directly.
    ''' </summary>
    Public Sub Print_Formatted_Info(ByVal ev As Graphics, ByVal Info As String,
                            ByVal LeFont As Font, ByVal BoxInfo As Rectangle,
                            ByVal PrintFormat As StringFormat, ByVal Data_Type As String)
        If Info IsNot Nothing Then
            If Info.Trim.Length > 0 Then
                If LeFont.Name.ToUpper.Contains("3_OF_9") Then
                    ' Adding 0.49 before the Integer conversion rounds most fractional heights up.
                    ' For example, 12.3 becomes 13.
                    Dim Font_H As Integer = ev.MeasureString(Info, LeFont).Height + 0.49
                    Dim Font_H2 As Integer = ev.MeasureString(Info, ArialNarrow6Reg).Height + 0.49

                    Dim Orig_H = BoxInfo.Height
                    ' The bars get their share of the box by height ratio. For example, a 40-high
                    ' box with bar height 30 and caption height 10 gives 30 for the bars and 10
                    ' for the caption.
                    BoxInfo.Height = BoxInfo.Height * (Font_H / (Font_H + Font_H2))
                    BoxInfo.Y += 2
                    ' Code 39 barcode fonts need asterisks as start and stop characters around the
                    ' data.
                    ev.DrawString("*" + Info + "*", LeFont, Brushes.Black, BoxInfo, PrintFormat)
                    If Data_Type <> "NO_HR" Then
                        Dim printFontStyle As New StringFormat
                        printFontStyle.LineAlignment = StringAlignment.Center
                        printFontStyle.Alignment = StringAlignment.Center
                        ' The caption starts 2 above the bars' bottom edge and takes the remaining
                        ' height, centred both ways.
                        BoxInfo.Y += BoxInfo.Height - 2
                        BoxInfo.Height = Orig_H - BoxInfo.Height
                        ev.DrawString(Info, ArialNarrow6Reg, Brushes.Black, BoxInfo, printFontStyle)
                        printFontStyle.Dispose()
                    End If
                    'THIS PART IS Where the Code 128 bar code is managed.
                ElseIf LeFont.Name.ToUpper.ToString.StartsWith("CODE 128") Then
                    ' The font is rebuilt under the name "Code 128" with the original size and
                    ' style. The text is first converted by BarcodeConverter128, while the caption
                    ' below still shows the raw Info.
                    Dim LeFont128 As Font = Set_New_Font("Code 128", LeFont.Size, LeFont.Style, LeFont.Unit, LeFont.GdiCharSet, LeFont.GdiVerticalFont)
                    Dim Barcode_Str = BarCode.BarcodeConverter128.StringToBarcode(Info)


                    Dim Font_H As Integer = ev.MeasureString(Info, LeFont128).Height + 0.49
                    Dim Font_H2 As Integer = ev.MeasureString(Info, ArialNarrow6Reg).Height + 0.49

                    Dim Orig_H = BoxInfo.Height
                    BoxInfo.Height = BoxInfo.Height * (Font_H / (Font_H + Font_H2))
                    BoxInfo.Y += 2
                    ev.DrawString(Barcode_Str, LeFont128, Brushes.Black, BoxInfo, PrintFormat)
                    If Data_Type <> "NO_HR" Then
                        Dim printFontStyle As New StringFormat
                        printFontStyle.LineAlignment = StringAlignment.Center
                        printFontStyle.Alignment = StringAlignment.Center
                        BoxInfo.Y += BoxInfo.Height - 2
                        BoxInfo.Height = Orig_H - BoxInfo.Height
                        ev.DrawString(Info, ArialNarrow6Reg, Brushes.Black, BoxInfo, printFontStyle)
                        printFontStyle.Dispose()
                    End If
                    LeFont128.Dispose()
                Else
                    ' Any other font draws Info with the caller's alignment.
                    ev.DrawString(Info, LeFont, Brushes.Black, BoxInfo, PrintFormat)
                End If


            End If
        End If
    End Sub
#End Region


End Class
