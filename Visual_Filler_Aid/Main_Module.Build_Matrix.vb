' Builds the pick-to-light matrix for the medication row selected in Form1.DGV_Med, then keeps the
' form's layout and totals in step with it. The build clears the shared 17 by 9 PTL_Pack_Qty
' array, picks one builder from the Mode text and records that choice in Matrix_Function. It then
' hides each group box whose 32 cells hold no image, sends the matrix to the device and stops its
' blinking. Set_Med_Tot_Qty later sums the same array into the row's quantity cell.
' Set_Pattern_Loc_And_Size positions the day blocks and group boxes only when the label count or
' cell width has changed since the last layout, tracked in Last_28_32 and Last_Size.
Option Explicit On
Option Infer On

Imports System.IO.File
Imports System.Drawing.Printing

Imports System.Text.RegularExpressions
Imports System.Globalization
Imports Common
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms

Partial Module Main_Module


#Region "Build Matrix"
    ''' <summary>
    ''' Branches are tested top to bottom and the first match wins. For example, "UNIVERSAL" with
    ''' Universal_MOT_Times_Cnt = 2 and one grid row takes the plain Universal builder; with three
    ''' rows it takes the Same_Loc builder, unless the intake code is "XXXX". If no branch matches,
    ''' nothing is built and Matrix_Function keeps its old value, but the visibility checks and the
    ''' device send below still run.
    ''' </summary>
    Public Sub Build_Pick_To_Light_Matrix(ByVal Mode As String, ByVal Labels_28_Or_32 As String, ByVal Pass_No As Integer)
        ' Read only so the second UNIVERSAL branch can test its RX_Intake_Code.
        Dim M_Line_Temp_XXXX As Non_SQL.M_Line_Struc

        ' Zero out the blocks
        For B = 0 To 16
            ' The bounds 0..16 and 0..8 match the summing loops in Set_Med_Tot_Qty. Zeroing before
            ' every build keeps quantities from an earlier build out of this one.
            For d = 0 To 8
                PTL_Pack_Qty(B, d) = 0.0
            Next d
        Next B

        ' Runs for every mode, so a row must be selected before any build; SelectedRows(0) has
        ' nothing to read otherwise.
        M_Line_Temp_XXXX = Common.Read_M_Line(Form1.DGV_Med.SelectedRows(0).Cells("MLine").Value.ToString, False)

        ' An exact, case-sensitive match, unlike the later tests that upper-case Mode before
        ' searching it.
        If Mode = "Standard" Then        ' standard calendar
            Build_Pick_To_Light_Matrix_Standard(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = Mode

        ElseIf Mode = "UNIVERSAL" And (Universal_MOT_Times_Cnt <= 1 Or (Universal_MOT_Times_Cnt = 2 And Form1.DGV_Med.RowCount = 1)) Then
            Build_Pick_To_Light_Matrix_Universal(Mode, Labels_28_Or_32, Pass_No)
            Form1.ToolTip1.ToolTipTitle = Mode
            Matrix_Function = Mode

        ElseIf Mode = "UNIVERSAL" And M_Line_Temp_XXXX.RX_Intake_Code = "XXXX" Then
            Build_Pick_To_Light_Matrix_Universal(Mode, Labels_28_Or_32, Pass_No)
            Form1.ToolTip1.ToolTipTitle = Mode
            Matrix_Function = Mode

        ElseIf Mode = "UNIVERSAL" And Universal_MOT_Times_Cnt > 1 Then
            Build_Pick_To_Light_Matrix_Universal_Same_Loc(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = Mode & "Same Loc"

            ' this is a special stand alone compressed PRN section, then returns. Not combined with regular text line.
        ElseIf Mode.Contains("PRN") Then
            Build_PTL_Matrix_PRN(Mode, Labels_28_Or_32, Pass_No, PRN_Nb_Packs)
            Matrix_Function = "PRN"

        ElseIf Mode.Contains("Compressed") And Mode.ToUpper.Contains("COLUMN") And Mode.ToUpper.Contains("MULTIPLE") Then
            Build_PTL_Matrix_Compressed_4_1_MOT_Column_Merged(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = "Compressed 4:1 MOT Column Merged"

        ElseIf Mode.Contains("Compressed") And Mode.ToUpper.Contains("CALENDAR") And Mode.ToUpper.Contains("MULTIPLE") Then
            Build_PTL_Matrix_Compressed_4_1_MOT_Calendar_Merged(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = "Compressed 4:1 MOT Calendar Merged"

        ElseIf Mode.Contains("Compressed") And Mode.ToUpper.Contains("COLUMN") And (Mode.ToUpper.Contains("MORNING") Or Mode.ToUpper.Contains("NOON") Or Mode.ToUpper.Contains("EVENING") Or Mode.ToUpper.Contains("BEDTIME") Or Mode.ToUpper.Contains("4:1")) Then
            Build_PTL_Matrix_Compressed_4_1_Column_MOT(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = "Compressed 4:1 MOT Column"

        ElseIf Mode.Contains("Compressed") And Mode.ToUpper.Contains("CALENDAR") And (Mode.ToUpper.Contains("MORNING") Or Mode.ToUpper.Contains("NOON") Or Mode.ToUpper.Contains("EVENING") Or Mode.ToUpper.Contains("BEDTIME") Or Mode.ToUpper.Contains("4:1")) Then
            Build_PTL_Matrix_Compressed_4_1_CALENDAR_MOT(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = "Compressed 4:1 MOT Calendar"

        ElseIf Mode.Contains("Compressed") And Mode.ToUpper.Contains("COLUMN") And Mode.ToUpper.Contains("2:1") Then
            Build_PTL_Matrix_Compressed_2_1_COLUMN(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = "Compressed 2:1 MOT Column"

        ElseIf Mode.Contains("Compressed") And Mode.ToUpper.Contains("CALENDAR") And Mode.ToUpper.Contains("2:1") Then
            Build_PTL_Matrix_Compressed_2_1_CALENDAR(Mode, Labels_28_Or_32, Pass_No)
            Matrix_Function = "Compressed 2:1 Calendar"

        End If
        ' If combo was turned off. make sure the other groups can be seen.
        Form1.GroupBox_AM_8.Visible = True
        ' if everything is blank for a group box, then make it invisible
        If Form1.CB_1_1_1.Image Is Nothing And Form1.CB_1_1_2.Image Is Nothing And Form1.CB_1_1_3.Image Is Nothing And Form1.CB_1_1_4.Image Is Nothing And
            Form1.CB_1_1_5.Image Is Nothing And Form1.CB_1_1_6.Image Is Nothing And Form1.CB_1_1_7.Image Is Nothing And Form1.CB_1_1_8.Image Is Nothing And
            Form1.CB_1_2_1.Image Is Nothing And Form1.CB_1_2_2.Image Is Nothing And Form1.CB_1_2_3.Image Is Nothing And Form1.CB_1_2_4.Image Is Nothing And
            Form1.CB_1_2_5.Image Is Nothing And Form1.Cb_1_2_6.Image Is Nothing And Form1.CB_1_2_7.Image Is Nothing And Form1.CB_1_2_8.Image Is Nothing And
            Form1.CB_1_3_1.Image Is Nothing And Form1.CB_1_3_2.Image Is Nothing And Form1.CB_1_3_3.Image Is Nothing And Form1.Cb_1_3_4.Image Is Nothing And
            Form1.CB_1_3_5.Image Is Nothing And Form1.CB_1_3_6.Image Is Nothing And Form1.CB_1_3_7.Image Is Nothing And Form1.CB_1_3_8.Image Is Nothing And
            Form1.CB_1_4_1.Image Is Nothing And Form1.CB_1_4_2.Image Is Nothing And Form1.CB_1_4_3.Image Is Nothing And Form1.CB_1_4_4.Image Is Nothing And
            Form1.CB_1_4_5.Image Is Nothing And Form1.CB_1_4_6.Image Is Nothing And Form1.CB_1_4_7.Image Is Nothing And Form1.CB_1_4_8.Image Is Nothing Then
            ' Cells are named CB_group_block_cell, so this test covers 4 blocks of 8 cells, all 32
            ' cells of group 1. A single image anywhere keeps the box shown. The three tests that
            ' follow do the same for groups 2, 3 and 4.
            Form1.GroupBox_AM_8.Visible = False
        Else
            Form1.GroupBox_AM_8.Visible = True
        End If
        ' if everything is blank for a group box, then make it invisible
        If Form1.CB_2_1_1.Image Is Nothing And Form1.CB_2_1_2.Image Is Nothing And Form1.CB_2_1_3.Image Is Nothing And Form1.CB_2_1_4.Image Is Nothing And
            Form1.CB_2_1_5.Image Is Nothing And Form1.CB_2_1_6.Image Is Nothing And Form1.CB_2_1_7.Image Is Nothing And Form1.CB_2_1_8.Image Is Nothing And
            Form1.CB_2_2_1.Image Is Nothing And Form1.CB_2_2_2.Image Is Nothing And Form1.CB_2_2_3.Image Is Nothing And Form1.CB_2_2_4.Image Is Nothing And
            Form1.CB_2_2_5.Image Is Nothing And Form1.CB_2_2_6.Image Is Nothing And Form1.CB_2_2_7.Image Is Nothing And Form1.CB_2_2_8.Image Is Nothing And
            Form1.CB_2_3_1.Image Is Nothing And Form1.CB_2_3_2.Image Is Nothing And Form1.CB_2_3_3.Image Is Nothing And Form1.CB_2_3_4.Image Is Nothing And
            Form1.CB_2_3_5.Image Is Nothing And Form1.CB_2_3_6.Image Is Nothing And Form1.CB_2_3_7.Image Is Nothing And Form1.CB_2_3_8.Image Is Nothing And
            Form1.CB_2_4_1.Image Is Nothing And Form1.CB_2_4_2.Image Is Nothing And Form1.CB_2_4_3.Image Is Nothing And Form1.CB_2_4_4.Image Is Nothing And
            Form1.CB_2_4_5.Image Is Nothing And Form1.CB_2_4_6.Image Is Nothing And Form1.CB_2_4_7.Image Is Nothing And Form1.CB_2_4_8.Image Is Nothing Then
            Form1.GroupBox_PM_8.Visible = False
        Else
            Form1.GroupBox_PM_8.Visible = True
        End If
        ' if everything is blank for a group box, then make it invisible
        If Form1.CB_3_1_1.Image Is Nothing And Form1.CB_3_1_2.Image Is Nothing And Form1.CB_3_1_3.Image Is Nothing And Form1.CB_3_1_4.Image Is Nothing And
            Form1.CB_3_1_5.Image Is Nothing And Form1.CB_3_1_6.Image Is Nothing And Form1.CB_3_1_7.Image Is Nothing And Form1.CB_3_1_8.Image Is Nothing And
            Form1.CB_3_2_1.Image Is Nothing And Form1.CB_3_2_2.Image Is Nothing And Form1.CB_3_2_3.Image Is Nothing And Form1.CB_3_2_4.Image Is Nothing And
            Form1.CB_3_2_5.Image Is Nothing And Form1.CB_3_2_6.Image Is Nothing And Form1.CB_3_2_7.Image Is Nothing And Form1.CB_3_2_8.Image Is Nothing And
            Form1.CB_3_3_1.Image Is Nothing And Form1.CB_3_3_2.Image Is Nothing And Form1.CB_3_3_3.Image Is Nothing And Form1.CB_3_3_4.Image Is Nothing And
            Form1.CB_3_3_5.Image Is Nothing And Form1.CB_3_3_6.Image Is Nothing And Form1.CB_3_3_7.Image Is Nothing And Form1.CB_3_3_8.Image Is Nothing And
            Form1.CB_3_4_1.Image Is Nothing And Form1.CB_3_4_2.Image Is Nothing And Form1.CB_3_4_3.Image Is Nothing And Form1.CB_3_4_4.Image Is Nothing And
            Form1.CB_3_4_5.Image Is Nothing And Form1.CB_3_4_6.Image Is Nothing And Form1.CB_3_4_7.Image Is Nothing And Form1.CB_3_4_8.Image Is Nothing Then
            Form1.GroupBox_SP_8.Visible = False
        Else
            Form1.GroupBox_SP_8.Visible = True
        End If
        ' if everything is blank for a group box, then make it invisible
        If Form1.CB_4_1_1.Image Is Nothing And Form1.CB_4_1_2.Image Is Nothing And Form1.CB_4_1_3.Image Is Nothing And Form1.CB_4_1_4.Image Is Nothing And
            Form1.CB_4_1_5.Image Is Nothing And Form1.CB_4_1_6.Image Is Nothing And Form1.CB_4_1_7.Image Is Nothing And Form1.CB_4_1_8.Image Is Nothing And
            Form1.CB_4_2_1.Image Is Nothing And Form1.CB_4_2_2.Image Is Nothing And Form1.CB_4_2_3.Image Is Nothing And Form1.CB_4_2_4.Image Is Nothing And
            Form1.CB_4_2_5.Image Is Nothing And Form1.CB_4_2_6.Image Is Nothing And Form1.CB_4_2_7.Image Is Nothing And Form1.CB_4_2_8.Image Is Nothing And
            Form1.CB_4_3_1.Image Is Nothing And Form1.CB_4_3_2.Image Is Nothing And Form1.CB_4_3_3.Image Is Nothing And Form1.CB_4_3_4.Image Is Nothing And
            Form1.CB_4_3_5.Image Is Nothing And Form1.CB_4_3_6.Image Is Nothing And Form1.CB_4_3_7.Image Is Nothing And Form1.CB_4_3_8.Image Is Nothing And
            Form1.CB_4_4_1.Image Is Nothing And Form1.CB_4_4_2.Image Is Nothing And Form1.CB_4_4_3.Image Is Nothing And Form1.CB_4_4_4.Image Is Nothing And
            Form1.CB_4_4_5.Image Is Nothing And Form1.CB_4_4_6.Image Is Nothing And Form1.CB_4_4_7.Image Is Nothing And Form1.CB_4_4_8.Image Is Nothing Then
            Form1.GroupBox_HS.Visible = False
        Else
            Form1.GroupBox_HS.Visible = True
        End If
        ' Sent only after every builder and visibility step above has finished, with the same
        ' label count the builder used.
        Form1.Send_Matrix_To_Device(Labels_28_Or_32)
        Form1.Cursor = Cursors.Default

        ' Blinking is stopped after the send, so the device ends in a steady state whichever
        ' branch ran.
        Form1.Stop_Device_Blinking(Labels_28_Or_32)

    End Sub
#End Region
    ''' <summary>
    ''' Sums every PTL_Pack_Qty entry into a Single and writes it into the selected row's third
    ''' cell. With more than one pass, that cell becomes a "|"-separated list with one entry per
    ''' pass.
    ''' </summary>
    Public Sub Set_Med_Tot_Qty()
        Dim Tot_Qty As Single
        Dim New_String As String

        Tot_Qty = 0
        For N_Block = 0 To 16
            For Boxes As Integer = 0 To 8
                Tot_Qty = Tot_Qty + PTL_Pack_Qty(N_Block, Boxes)
            Next
        Next N_Block

        If Form1.DGV_Med.SelectedRows.Count > 0 Then
            ' Under VB string comparison, Case Nothing matches an empty text. So only an empty
            ' cell or "-1" is replaced by the new total, and any existing value, including an
            ' earlier pass list, is kept.
            Select Case Form1.DGV_Med.SelectedRows(0).Cells(2).Value.ToString
                Case Nothing
                    Form1.DGV_Med.SelectedRows(0).Cells(2).Value = Tot_Qty.ToString
                Case "-1"
                    Form1.DGV_Med.SelectedRows(0).Cells(2).Value = Tot_Qty.ToString
            End Select

            ' if pass is over 1, start tracking number of pills each pass
            If Flash_Pass_Number > 1 Then
                Dim Line() As String = Split(Form1.DGV_Med.SelectedRows(0).Cells(2).Value, "|")
                ' probably need to fill in pass numbers that don't exist
                If Line.Length < Flash_Pass_Number Then
                    ' Preserve keeps the existing entries; new slots start as Nothing, and the
                    ' loop below writes them as "0".
                    ReDim Preserve Line(Flash_Pass_Number - 1)
                    Line(Flash_Pass_Number - 1) = Tot_Qty.ToString
                End If

                New_String = ""
                For N_Pass = 0 To Line.Length - 1
                    If Not Line(N_Pass) Is Nothing Then
                        If Line(N_Pass).Trim.Length > 0 Then
                            New_String = New_String & Line(N_Pass) & "|"
                        Else
                            New_String = New_String & "0|"
                        End If
                    Else
                        New_String = New_String & "0|"
                    End If
                Next
                ' Every entry gets a trailing "|" in the loop, so the last one is trimmed here.
                New_String = New_String.Trim.TrimEnd("|")
                Form1.DGV_Med.SelectedRows(0).Cells(2).Value = New_String
            End If
            ' Marks the row's first cell on every call that has a selection, whichever pass it is.
            Form1.DGV_Med.SelectedRows(0).Cells(0).Style.BackColor = Color.LightGreen
        End If


    End Sub

    ''' <summary>
    ''' Establish_Basic_Size runs before the comparison, so CB_Size.Width is read after it has been
    ''' set for this label count. The layout is redone only when the label count or that width
    ''' differs from the last layout.
    ''' </summary>
    Public Sub Set_Pattern_Loc_And_Size(Labels_28_or_32 As String)
        Dim P As Point
        ' only set Last_28_32 and Last_size the first time through
        Form1.Establish_Basic_Size(Labels_28_or_32)

        If Last_28_32 = Labels_28_or_32 And Last_Size = CB_Size.Width Then
            ' do nothing
        Else
            Last_28_32 = Labels_28_or_32
            Last_Size = CB_Size.Width

            ' Lets pending window messages run before the many control changes below.
            Common.DoEvents()


            ' Clear top 32's
            '  do this first, so event minimizes quicker
            If Labels_28_or_32 = "28" Then
                Form1.CB_1_1_8.Visible = False
                Form1.CB_1_2_8.Visible = False
                Form1.CB_1_3_8.Visible = False
                Form1.CB_1_4_8.Visible = False
                Form1.CB_2_1_8.Visible = False
                Form1.CB_2_2_8.Visible = False
                Form1.CB_2_3_8.Visible = False
                Form1.CB_2_4_8.Visible = False
                Form1.CB_3_1_8.Visible = False
                Form1.CB_3_2_8.Visible = False
                Form1.CB_3_3_8.Visible = False
                Form1.CB_3_4_8.Visible = False
                Form1.CB_4_1_8.Visible = False
                Form1.CB_4_2_8.Visible = False
                Form1.CB_4_3_8.Visible = False
                Form1.CB_4_4_8.Visible = False
            Else
                Form1.CB_1_1_8.Visible = True
                Form1.CB_1_2_8.Visible = True
                Form1.CB_1_3_8.Visible = True
                Form1.CB_1_4_8.Visible = True
                Form1.CB_2_1_8.Visible = True
                Form1.CB_2_2_8.Visible = True
                Form1.CB_2_3_8.Visible = True
                Form1.CB_2_4_8.Visible = True
                Form1.CB_3_1_8.Visible = True
                Form1.CB_3_2_8.Visible = True
                Form1.CB_3_3_8.Visible = True
                Form1.CB_3_4_8.Visible = True
                Form1.CB_4_1_8.Visible = True
                Form1.CB_4_2_8.Visible = True
                Form1.CB_4_3_8.Visible = True
                Form1.CB_4_4_8.Visible = True
            End If

            ' Day 1 block
            Form1.GB_1_1.Size = Days_Size
            ' Each day's row starts at X = 1 and GB_Top_Space. The next blocks follow at 1 + W, 1
            ' + 2W and 1 + 3W; with W = 90 that is 1, 91, 181, 271.
            P.X = 1
            P.Y = Form1.GB_Top_Space
            Form1.GB_1_1.Location = P

            Form1.GB_1_2.Size = Days_Size
            ' P is read back from the previous block's Location, so each block chains off the one
            ' placed just before it, and these steps must stay in this order.
            P = Form1.GB_1_1.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_1_2.Location = P

            Form1.GB_1_3.Size = Days_Size
            P = Form1.GB_1_2.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_1_3.Location = P

            Form1.GB_1_4.Size = Days_Size
            P = Form1.GB_1_3.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_1_4.Location = P

            ' day two 
            Form1.GB_2_1.Size = Days_Size
            ' Starts the next day's row at the same origin as day one rather than continuing from
            ' GB_1_4's position.
            P.X = 1
            P.Y = Form1.GB_Top_Space
            Form1.GB_2_1.Location = P

            Form1.GB_2_2.Size = Days_Size
            P = Form1.GB_2_1.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_2_2.Location = P

            Form1.GB_2_3.Size = Days_Size
            P = Form1.GB_2_2.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_2_3.Location = P

            Form1.GB_2_4.Size = Days_Size
            P = Form1.GB_2_3.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_2_4.Location = P

            ' day three 
            Form1.GB_3_1.Size = Days_Size
            P.X = 1
            P.Y = Form1.GB_Top_Space
            Form1.GB_3_1.Location = P

            Form1.GB_3_2.Size = Days_Size
            P = Form1.GB_3_1.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_3_2.Location = P

            Form1.GB_3_3.Size = Days_Size
            P = Form1.GB_3_2.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_3_3.Location = P

            Form1.GB_3_4.Size = Days_Size
            P = Form1.GB_3_3.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_3_4.Location = P

            ' day four 
            Form1.GB_4_1.Size = Days_Size
            P.X = 1
            P.Y = Form1.GB_Top_Space
            Form1.GB_4_1.Location = P

            Form1.GB_4_2.Size = Days_Size
            P = Form1.GB_4_1.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_4_2.Location = P

            Form1.GB_4_3.Size = Days_Size
            P = Form1.GB_4_2.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_4_3.Location = P

            Form1.GB_4_4.Size = Days_Size
            P = Form1.GB_4_3.Location
            P.X = P.X + Days_Size.Width
            Form1.GB_4_4.Location = P

            '   GroupBoxes
            Form1.GroupBox_AM_8.Width = Form1.GB_1_1.Width * 4
            Form1.GroupBox_PM_8.Width = Form1.GB_1_1.Width * 4
            Form1.GroupBox_SP_8.Width = Form1.GB_1_1.Width * 4
            Form1.GroupBox_HS.Width = Form1.GB_1_1.Width * 4

            ' Groups are chained left to right with a 6-pixel gap, anchored on GroupBox_AM_8's
            ' current location, which is never moved here. With AM at X = 10 and width 360, PM
            ' lands at 376, SP at 742 and HS at 1108.
            P = Form1.GroupBox_AM_8.Location
            P.X = P.X + Form1.GroupBox_AM_8.Width + 6
            Form1.GroupBox_PM_8.Location = P

            P = Form1.GroupBox_PM_8.Location
            P.X = P.X + Form1.GroupBox_PM_8.Width + 6
            Form1.GroupBox_SP_8.Location = P

            P = Form1.GroupBox_SP_8.Location
            P.X = P.X + Form1.GroupBox_SP_8.Width + 6
            Form1.GroupBox_HS.Location = P

            ' Only the AM box is forced visible here; PM, SP and HS keep whatever visibility the
            ' last matrix build gave them.
            Form1.GroupBox_AM_8.Visible = True
            Common.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Clears the view, the devices, Matrix_Function and the result text. It also deselects every
    ''' grid row, so a row must be picked again before another build can read SelectedRows(0).
    ''' </summary>
    Private Sub Clear_Button_Click(sender As Object, e As EventArgs)
        Clear_Matrix_View("32")
        Form1.Clear_Devices()
        Matrix_Function = ""
        Form1.Result.Text = ""
        Form1.DGV_Med.ClearSelection()
    End Sub

    Private Sub View_Med_Click(sender As Object, e As EventArgs)
        ' Exactly one row must be selected; otherwise the history viewer is hidden and no dialog
        ' opens.
        If Form1.DGV_Med.SelectedRows.Count <> 1 Then
            Form1.Hist_View_Med.Visible = False
            Exit Sub
        End If
        ' Patient info and the MedInfo list are reset before adding, so the dialog shows only this
        ' one medication.
        DrugInfo.PatientInfo = Cmn_NonSQL.Reset_PAtient_Info
        DrugInfo.MedInfo.Clear()
        ' Overwrites the module-level M_Line with the selected row's line, read from cell 1, as a
        ' side effect of viewing.
        M_Line = Common.Read_M_Line(Form1.DGV_Med.SelectedRows(0).Cells(1).Value, False)
        DrugInfo.MedInfo.Add(Xfer_Medinfo_From_M_Line(M_Line))
        ' Shown modally, so this handler returns only after the dialog closes.
        DrugInfo.ShowDialog()
    End Sub
End Module
