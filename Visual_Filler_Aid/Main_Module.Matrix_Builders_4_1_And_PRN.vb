' Lays out a fixed-size card of day cells in the Form1 matrix view and fills its grid by calling
' Set_PTL_Matrix once per day, for four TP slots (0 to 3, coloured Color_AM, Color_PM, Color_SP
' and Color_HS) plus a PRN layout. Each builder reads the day count from Form1.Num_Days, splits it
' into passes of 28 or 32 days, clears the view and colours the column headers. Some builders then
' lay days down columns and others across rows of four. The PRN builder maps each slot to a cell
' number through Get_PRN_Cell_Number. Establish_Intake_Times must run first because it sets the
' colours and TP_Text those builders use, and the remaining routines reload configuration and
' toggle form fields.
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Common
Imports Zentaza.Main_Module
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Globalization.CultureInfo
Imports Common.Non_SQL
Imports Common.SQL_DB_Cls
Imports System.Data.SQLite
Imports Common_Non_SQL

Partial Module Main_Module


    ''' <summary>
    ''' Draws every TP slot that has pills side by side, each in its own group of four columns, and
    ''' fills each column top to bottom with one day per row. Pass_No is 1-based and selects which
    ''' block of Days_Per_Month days is shown.
    ''' </summary>
    Sub Build_PTL_Matrix_Compressed_4_1_MOT_Column_Merged(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        Dim Nb_Pass = 1
        Dim Pass_Days(3) As Pass_Days
        Pass_Days(0).Min_Day = 0

        ' Any value other than "28" in Labels_28_Or_32 is treated as a 32-day card.
        Dim Days_Per_Month As Integer = 32
        If Labels_28_Or_32 = "28" Then
            Days_Per_Month = 28
        End If

        ' Splits the days into at most four passes, e.g. Num_Days 60 on a 28-day card gives days
        ' 0–27, 28–55 and 56–59 with Nb_Pass 3. When Special_Instructions() is True, everything
        ' goes in one pass whatever its length.
        If CInt(Form1.Num_Days.Text) <= Days_Per_Month Or Special_Instructions() = True Then
            Pass_Days(0).Max_Day = CInt(Form1.Num_Days.Text) - 1

        Else
            Nb_Pass += 1
            Pass_Days(0).Max_Day = Days_Per_Month - 1
            Pass_Days(1).Min_Day = Days_Per_Month
            If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 2 Then
                Pass_Days(1).Max_Day = CInt(Form1.Num_Days.Text) - 1
            Else
                Nb_Pass += 1
                Pass_Days(1).Max_Day = Days_Per_Month * 2 - 1
                Pass_Days(2).Min_Day = Days_Per_Month * 2

                If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 3 Then
                    Pass_Days(2).Max_Day = CInt(Form1.Num_Days.Text) - 1
                Else
                    Nb_Pass += 1
                    Pass_Days(2).Max_Day = Days_Per_Month * 3 - 1
                    Pass_Days(3).Min_Day = Days_Per_Month * 3
                    ' The fourth pass is not limited by Num_Days; it runs through day index 99.
                    Pass_Days(3).Max_Day = 99
                End If
            End If
        End If
        Clear_Matrix_View(Labels_28_Or_32)

        Form1.Next_Btn.Visible = False
        Form1.Prev_Btn.Visible = False
        ' Next is shown only when a later pass exists and Prev only when an earlier one exists, so
        ' a single-pass card shows neither.
        If Nb_Pass > 1 Then
            If Pass_No < Nb_Pass Then
                Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                Form1.Prev_Btn.Visible = True
            End If
        End If


        ' A header group is coloured when its slot has pills anywhere in days 0 to 99, not only in
        ' the current pass.
        If Pill_That_TP(0, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(1, Color_AM, Labels_28_Or_32)
        End If
        If Pill_That_TP(1, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(2, Color_PM, Labels_28_Or_32)
        End If
        If Pill_That_TP(2, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(3, Color_SP, Labels_28_Or_32)
        End If
        If Pill_That_TP(3, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(4, Color_HS, Labels_28_Or_32)
        End If
        ' The wait cursor is set here and is not reset by this routine.
        Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()

        For I = 0 To 3
            If Pill_That_TP(I, 0, 99) = True Then
                For J = Pass_Days(Pass_No - 1).Min_Day To Pass_Days(Pass_No - 1).Max_Day
                    If Labels_28_Or_32 = "28" Then
                        ' Column-major placement: on a 28-day card day 10 goes to row 3 (10 Mod 7)
                        ' and column 1 + I*4. Day 30 wraps to row 2, column 0 + I*4, so every pass
                        ' reuses the same cells.
                        Set_PTL_Matrix(J Mod 7, (J Mod 28) \ 7 + I * 4, I, J)
                    Else
                        Set_PTL_Matrix(J Mod 8, (J Mod 32) \ 8 + I * 4, I, J)
                    End If
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Merged like the column version, but each slot's four columns are filled across, four days
    ''' per row, so a 28-day block uses rows 0–6 and a 32-day block uses rows 0–7.
    ''' </summary>
    Sub Build_PTL_Matrix_Compressed_4_1_MOT_Calendar_Merged(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        Dim Nb_Pass = 1
        Dim Pass_Days(3) As Pass_Days
        Pass_Days(0).Min_Day = 0

        Dim Days_Per_Month As Integer = 32
        If Labels_28_Or_32 = "28" Then
            Days_Per_Month = 28
        End If

        If CInt(Form1.Num_Days.Text) <= Days_Per_Month Or Special_Instructions() = True Then
            Pass_Days(0).Max_Day = CInt(Form1.Num_Days.Text) - 1

        Else
            Nb_Pass += 1
            Pass_Days(0).Max_Day = Days_Per_Month - 1
            Pass_Days(1).Min_Day = Days_Per_Month
            If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 2 Then
                Pass_Days(1).Max_Day = CInt(Form1.Num_Days.Text) - 1
            Else
                Nb_Pass += 1
                Pass_Days(1).Max_Day = Days_Per_Month * 2 - 1
                Pass_Days(2).Min_Day = Days_Per_Month * 2

                If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 3 Then
                    Pass_Days(2).Max_Day = CInt(Form1.Num_Days.Text) - 1
                Else
                    Nb_Pass += 1
                    Pass_Days(2).Max_Day = Days_Per_Month * 3 - 1
                    Pass_Days(3).Min_Day = Days_Per_Month * 3
                    Pass_Days(3).Max_Day = 99
                End If
            End If
        End If
        ' The pass buttons are set before the view is cleared here, while the other builders clear
        ' first.
        Form1.Next_Btn.Visible = False
        Form1.Prev_Btn.Visible = False
        If Nb_Pass > 1 Then
            If Pass_No < Nb_Pass Then
                Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                Form1.Prev_Btn.Visible = True
            End If
        End If

        Clear_Matrix_View(Labels_28_Or_32)

        If Pill_That_TP(0, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(1, Color_AM, Labels_28_Or_32)
        End If
        If Pill_That_TP(1, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(2, Color_PM, Labels_28_Or_32)
        End If
        If Pill_That_TP(2, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(3, Color_SP, Labels_28_Or_32)
        End If
        If Pill_That_TP(3, 0, 99) = True Then
            Set_Matrix_View_Color_MOT(4, Color_HS, Labels_28_Or_32)
        End If
        Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()

        For I = 0 To 3
            If Pill_That_TP(I, 0, 99) = True Then
                ' Pass_Days(0).Min_Day is always 0, so Row starts at 0, and Row is declared inside
                ' the slot loop so each slot restarts from the top.
                Dim Row As Integer = CInt(Pass_Days(0).Min_Day / (Days_Per_Month / 4))
                For J = Pass_Days(Pass_No - 1).Min_Day To Pass_Days(Pass_No - 1).Max_Day

                    ' Every pass starts on a multiple of Days_Per_Month, so the first day sets Row
                    ' to -1 and the Mod 4 step lifts it to 0. For example, day 9 lands in row 2
                    ' (rows step at days 0, 4 and 8) and column 1.
                    If J Mod Days_Per_Month = 0 Then
                        Row = -1
                    End If
                    If J Mod 4 = 0 Then
                        Row += 1
                    End If
                    Set_PTL_Matrix(Row, J Mod 4 + I * 4, I, J)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Column-major layout like the merged version, but only the first TP slot (in 0–3 order) that
    ''' has pills is drawn.
    ''' </summary>
    Sub Build_PTL_Matrix_Compressed_4_1_Column_MOT(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        Dim TP As Integer
        Dim Start_Col As Integer = 0

        Dim Nb_Pass = 1
        Dim Pass_Days(3) As Pass_Days
        Pass_Days(0).Min_Day = 0

        Dim Days_Per_Month As Integer = 32
        If Labels_28_Or_32 = "28" Then
            Days_Per_Month = 28
        End If

        If CInt(Form1.Num_Days.Text) <= Days_Per_Month Or Special_Instructions() = True Then
            Pass_Days(0).Max_Day = CInt(Form1.Num_Days.Text) - 1

        Else
            Nb_Pass += 1
            Pass_Days(0).Max_Day = Days_Per_Month - 1
            Pass_Days(1).Min_Day = Days_Per_Month
            If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 2 Then
                Pass_Days(1).Max_Day = CInt(Form1.Num_Days.Text) - 1
            Else
                Nb_Pass += 1
                Pass_Days(1).Max_Day = Days_Per_Month * 2 - 1
                Pass_Days(2).Min_Day = Days_Per_Month * 2

                If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 3 Then
                    Pass_Days(2).Max_Day = CInt(Form1.Num_Days.Text) - 1
                Else
                    Nb_Pass += 1
                    Pass_Days(2).Max_Day = Days_Per_Month * 3 - 1
                    Pass_Days(3).Min_Day = Days_Per_Month * 3
                    Pass_Days(3).Max_Day = 99
                End If
            End If
        End If
        Clear_Matrix_View(Labels_28_Or_32)

        Form1.Next_Btn.Visible = False
        Form1.Prev_Btn.Visible = False
        If Nb_Pass > 1 Then
            If Pass_No < Nb_Pass Then
                Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                Form1.Prev_Btn.Visible = True
            End If
        End If

        ' The ElseIf chain stops at the first slot with pills. Start_Col is TP*4, so that slot
        ' stays in its own header group; if no slot has pills, TP and Start_Col stay 0.
        If Pill_That_TP(0, 0, 99) = True Then
            TP = 0
            Set_Matrix_View_Color_MOT(1, Color_AM, Labels_28_Or_32)
            Start_Col = 0
        ElseIf Pill_That_TP(1, 0, 99) = True Then
            TP = 1
            Set_Matrix_View_Color_MOT(2, Color_PM, Labels_28_Or_32)
            Start_Col = 4
        ElseIf Pill_That_TP(2, 0, 99) = True Then
            TP = 2
            Set_Matrix_View_Color_MOT(3, Color_SP, Labels_28_Or_32)
            Start_Col = 8
        ElseIf Pill_That_TP(3, 0, 99) = True Then
            TP = 3
            Set_Matrix_View_Color_MOT(4, Color_HS, Labels_28_Or_32)
            Start_Col = 12
        End If
        Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()

        For J = Pass_Days(Pass_No - 1).Min_Day To Pass_Days(Pass_No - 1).Max_Day
            If Labels_28_Or_32 = "28" Then
                Set_PTL_Matrix(J Mod 7, (J Mod 28) \ 7 + Start_Col, TP, J)
            Else
                Set_PTL_Matrix(J Mod 8, (J Mod 32) \ 8 + Start_Col, TP, J)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calendar layout for a single TP slot that draws all Num_Days days at once. Pass_No only
    ''' chooses which four header texts are shown, and the Next/Prev buttons are not touched.
    ''' </summary>
    Sub Build_PTL_Matrix_Compressed_4_1_CALENDAR(Labels_28_or_32 As String, Optional Pass_No As Integer = 1)

        Dim TP As Integer
        Dim i As Integer
        Dim Start_Col As Integer = 0
        Dim Cols As Integer = 32
        Start_Col = 0
        ' Days_Text is module-level state, replaced here by the 4-column header set that matches
        ' the card size.
        If Labels_28_or_32 = "28" Then
            Cols = 28
            Days_Text = Days_Text_28_4
        Else
            Days_Text = Days_Text_32_4
        End If

        Clear_Matrix_View(Labels_28_or_32)
        ' Start_Col is always 0, so pills are looked up over days 0 to Num_Days.
        If Pill_That_TP(0, Start_Col, Start_Col + CInt(Form1.Num_Days.Text)) = True Then
            TP = 0
            ' Headers come four at a time from Days_Text: Pass_No 2 uses entries 4 to 7.
            Set_Matrix_View_Color(Color_AM, Color_AM, Color_AM, Color_AM, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf Pill_That_TP(1, Start_Col, Start_Col + CInt(Form1.Num_Days.Text)) = True Then
            TP = 1
            Set_Matrix_View_Color(Color_PM, Color_PM, Color_PM, Color_PM, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf Pill_That_TP(2, Start_Col, Start_Col + CInt(Form1.Num_Days.Text)) = True Then
            TP = 2
            Set_Matrix_View_Color(Color_SP, Color_SP, Color_SP, Color_SP, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf Pill_That_TP(3, Start_Col, Start_Col + CInt(Form1.Num_Days.Text)) = True Then
            TP = 3
            Set_Matrix_View_Color(Color_HS, Color_HS, Color_HS, Color_HS, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        End If
        Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()

        Dim Row As Integer = CInt(Start_Col / (Cols / 4))
        For i = Start_Col To Start_Col + CInt(Form1.Num_Days.Text) - 1
            If i Mod Cols = 0 Then Row = -1
            If i Mod 4 = 0 Then Row += 1
            ' Each block of Cols days gets its own group of four columns and restarts at row 0.
            ' For example, on a 28-day card day 30 goes to row 0, column 2 + 4*1 = 6, and row 0 is
            ' used because the counter was reset at day 28.
            Set_PTL_Matrix(Row, (i Mod 4) + (4 * (i \ Cols)), TP, i)
        Next


    End Sub

    ''' <summary>
    ''' Calendar layout of one pass for the first TP slot that has pills, with four days per row in
    ''' that slot's column group (TP*4).
    ''' </summary>
    Sub Build_PTL_Matrix_Compressed_4_1_CALENDAR_MOT(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        Dim Nb_Pass = 1
        Dim Pass_Days(3) As Pass_Days
        Pass_Days(0).Min_Day = 0
        ' Max_Cal_Day ends as the last day of the final pass (99 when there are four passes) and
        ' sets the range checked for pills.
        Dim Max_Cal_Day As Integer = 0

        Dim Days_Per_Month As Integer = 32
        If Labels_28_Or_32 = "28" Then
            Days_Per_Month = 28
        End If

        If CInt(Form1.Num_Days.Text) <= Days_Per_Month Or Special_Instructions() = True Then
            Pass_Days(0).Max_Day = CInt(Form1.Num_Days.Text) - 1
            Max_Cal_Day = Pass_Days(0).Max_Day
        Else
            Nb_Pass += 1
            Pass_Days(0).Max_Day = Days_Per_Month - 1
            Pass_Days(1).Min_Day = Days_Per_Month
            If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 2 Then
                Pass_Days(1).Max_Day = CInt(Form1.Num_Days.Text) - 1
                Max_Cal_Day = Pass_Days(1).Max_Day
            Else
                Nb_Pass += 1
                Pass_Days(1).Max_Day = Days_Per_Month * 2 - 1
                Max_Cal_Day = Pass_Days(1).Max_Day
                Pass_Days(2).Min_Day = Days_Per_Month * 2

                If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 3 Then
                    Pass_Days(2).Max_Day = CInt(Form1.Num_Days.Text) - 1
                    Max_Cal_Day = Pass_Days(2).Max_Day
                Else
                    Nb_Pass += 1
                    Pass_Days(2).Max_Day = Days_Per_Month * 3 - 1
                    Pass_Days(3).Min_Day = Days_Per_Month * 3
                    Pass_Days(3).Max_Day = 99
                    Max_Cal_Day = 99
                End If
            End If
        End If
        Clear_Matrix_View(Labels_28_Or_32)

        Form1.Next_Btn.Visible = False
        Form1.Prev_Btn.Visible = False
        If Nb_Pass > 1 Then
            If Pass_No < Nb_Pass Then
                Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                Form1.Prev_Btn.Visible = True
            End If
        End If

        Dim TP As Integer
        ' The pill test spans all passes (0 to Max_Cal_Day), so the chosen slot and header colour
        ' stay the same from pass to pass.
        If Pill_That_TP(0, Pass_Days(0).Min_Day, Max_Cal_Day) = True Then
            TP = 0
            Set_Matrix_View_Color_MOT(1, Color_AM, Labels_28_Or_32)
        ElseIf Pill_That_TP(1, Pass_Days(0).Min_Day, Max_Cal_Day) = True Then
            TP = 1
            Set_Matrix_View_Color_MOT(2, Color_PM, Labels_28_Or_32)
        ElseIf Pill_That_TP(2, Pass_Days(0).Min_Day, Max_Cal_Day) = True Then
            TP = 2
            Set_Matrix_View_Color_MOT(3, Color_SP, Labels_28_Or_32)
        ElseIf Pill_That_TP(3, Pass_Days(0).Min_Day, Max_Cal_Day) = True Then
            TP = 3
            Set_Matrix_View_Color_MOT(4, Color_HS, Labels_28_Or_32)
        End If
        Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()

        ' Only this builder and the PRN builder call Form1.Clear_Devices before placing cells.
        Form1.Clear_Devices()

        Dim Row As Integer = CInt(Pass_Days(0).Min_Day / (Days_Per_Month / 4))

        For J = Pass_Days(Pass_No - 1).Min_Day To Pass_Days(Pass_No - 1).Max_Day
            If J Mod Days_Per_Month = 0 Then
                Row = -1
            End If
            If J Mod 4 = 0 Then
                Row += 1
            End If
            ' Row stepping works as in the merged calendar builder, and the column is offset by
            ' the chosen slot: e.g. TP 2, day 5 goes to row 1, column 9.
            Set_PTL_Matrix(Row, J Mod 4 + TP * 4, TP, J)
        Next

    End Sub
    ''' <summary>
    ''' Lays out the PRN card: the days of each block are spread over all four column groups, with
    ''' one group per block (Case_No). Get_PRN_Cell_Number decides which numbered cell each position
    ''' holds, following the numbering code in Mode.
    ''' </summary>
    Sub Build_PTL_Matrix_PRN(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer, nB_PACKS As Integer)
        Dim Nb_Pass = 1
        Dim Pass_Days(3) As Pass_Days
        Pass_Days(0).Min_Day = 0

        Dim Days_Per_Month As Integer = 32

        Pass_Days(0).Min_Day = 0
        If Labels_28_Or_32 = "28" Then
            Days_Per_Month = 28
        End If

        Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()

        Form1.Clear_Devices()

        ' All four headers share Color_PRN and the text "As Needed", whatever pass is shown.
        Set_Matrix_View_Color(Color_PRN, Color_PRN, Color_PRN, Color_PRN, "As Needed", "As Needed", "As Needed", "As Needed", Labels_28_Or_32)

        Dim Case_No As Integer = 1
        If CInt(Form1.Num_Days.Text) <= Days_Per_Month * 4 Then
            ' Algebraically this is Num_Days + label count - 1, e.g. 10 days on a 28 card gives
            ' 37, so the loop runs one card's worth past Num_Days. Get_PRN_Cell_Number returns 0
            ' for the extra positions.
            Pass_Days(0).Max_Day = Pass_Days(0).Min_Day + ((CInt(Form1.Num_Days.Text) / CInt(Labels_28_Or_32)) + 1) * Labels_28_Or_32 - 1
        Else
            ' More than four blocks splits the days into two passes of four blocks each.
            Nb_Pass += 1
            Pass_Days(0).Max_Day = Days_Per_Month * 4 - 1
            Pass_Days(1).Min_Day = Days_Per_Month * 4
            Pass_Days(1).Max_Day = Days_Per_Month * 8 - 1
        End If
        Form1.Next_Btn.Visible = False
        Form1.Prev_Btn.Visible = False
        If Nb_Pass > 1 Then
            If Pass_No < Nb_Pass Then
                Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                Form1.Prev_Btn.Visible = True
            End If
        End If
        ' i is 1-based from here on, one above the matching day index.
        For i = Pass_Days(Pass_No - 1).Min_Day + 1 To Pass_Days(Pass_No - 1).Max_Day + 1
            ' Case_No moves to the next column group each time i passes a multiple of
            ' Days_Per_Month, e.g. at i = 29 on a 28 card.
            If i Mod Days_Per_Month = 1 And i > Days_Per_Month Then Case_No += 1
            ' Gives TP 0,1,2,3 for i = 1,2,3,4 and repeats, so each row of four positions cycles
            ' through the four columns of its group.
            Dim TP As Integer = (i Mod 4) - 1
            If TP = -1 Then TP = 3
            ' Day is the 1-based position within the block, from 1 to Days_Per_Month.
            Dim Day As Integer = i Mod Days_Per_Month
            If Day = 0 Then Day = Days_Per_Month
            ' Arguments map as: X = TP, caseno = Day, PageNo = Case_No, numbering code = Mode,
            ' rows = labels/4 (7 or 8), and Label_Print_Days = label count.
            Dim PTL_Cell As Integer = Get_PRN_Cell_Number(CInt(Form1.Num_Days.Text), TP, Day, Case_No, Mode, CInt(CInt(Labels_28_Or_32) / 4), CInt(Labels_28_Or_32))

            ' A result of 0 means the position is empty and it is skipped. Cells are placed with
            ' slot 4 and a 0-based cell index, e.g. i = 30 on a 28 card goes to row 0, column 1 +
            ' 4 = 5.
            If PTL_Cell > 0 Then
                Set_PTL_Matrix((Day - 1) \ 4, TP + (Case_No - 1) * 4, 4, PTL_Cell - 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the 1-based cell number shown at column X (0–3) of block position caseno for page
    ''' PageNo, using the first numbering code found in PRN_Numbering. It returns 0 when the number
    ''' falls outside 1..Print_Days.
    ''' </summary>
    Public Function Get_PRN_Cell_Number(Print_Days As Integer, ByVal X As Integer, caseno As Integer, PageNo As Integer, PRN_Numbering As String, Nb_Rows As Integer, Label_Print_Days As Integer) As Integer
        Dim Value As Integer
        Dim Tmp_Case_No As Integer

        ' This starting value survives only when PRN_Numbering contains none of the codes below;
        ' otherwise each branch replaces it.
        Tmp_Case_No = Print_Days - (Label_Print_Days * PageNo)
        If Tmp_Case_No < 0 Then
            Tmp_Case_No = Tmp_Case_No * -1
        Else
            Tmp_Case_No = 0
        End If
        ' Row is 1-based with four positions per row: positions 1–4 give row 1 and positions 5–8
        ' give row 2.
        Dim Row As Integer = ((caseno - 1) \ 4) + 1
        ' The codes are checked in this order with case-sensitive Contains, and the first match
        ' wins.
        If PRN_Numbering.Contains("RLT") = True Then
            ' For example, with 7 rows, row 1 and X 0: (7-1)*4 + 4 = 28, so the top-left position
            ' holds the last cell and numbers fall right-to-left going upward.
            Tmp_Case_No = ((Nb_Rows - Row) * 4) + (4 - X)
        ElseIf PRN_Numbering.Contains("LRT") = True Then
            ' For example, with 7 rows, row 1 and X 0: 24 + 1 = 25.
            Tmp_Case_No = ((Nb_Rows - Row) * 4) + X + 1
        ElseIf PRN_Numbering.Contains("LRB") = True Then
            Tmp_Case_No = caseno
        ElseIf PRN_Numbering.Contains("RLB") = True Then
            ' Reverses each row of four: position 1 (X 0) becomes 4 and position 4 (X 3) becomes
            ' 1.
            Tmp_Case_No = caseno + 3 - (X * 2)
        ElseIf PRN_Numbering.Contains("TDL") = True Then
            ' Numbers run down each column: with 7 rows, X 0 and row 1 give 7, and X 1 and row 1
            ' give 14.
            Tmp_Case_No = (X * Nb_Rows) + (Nb_Rows + 1 - Row)
        ElseIf PRN_Numbering.Contains("TDR") = True Then
            Tmp_Case_No = ((3 - X) * Nb_Rows) + (Nb_Rows + 1 - Row)
        ElseIf PRN_Numbering.Contains("BUR") = True Then
            ' Same column runs, starting from the rightmost column: with 7 rows, X 3 and row 1
            ' give 1.
            Tmp_Case_No = ((3 - X) * Nb_Rows) + Row
        ElseIf PRN_Numbering.Contains("BUL") = True Then
            Tmp_Case_No = (X * Nb_Rows) + Row
        End If
        ' Later pages continue the numbering, e.g. page 2 of a 28 card adds 28.
        Tmp_Case_No = Tmp_Case_No + ((PageNo - 1) * Label_Print_Days)

        ' Numbers beyond Print_Days (e.g. 28 when only 10 days print) or below 1 give 0, which
        ' leaves the cell empty.
        If Tmp_Case_No > Print_Days Or Tmp_Case_No <= 0 Then
            Value = 0
        Else
            Value = Tmp_Case_No
        End If
        Return Value

    End Function
    ''' <summary>
    ''' Chooses the intake-time entry for the current line and loads its four slot descriptions into
    ''' TP_Text and its colour set into the Color_* variables used by the matrix builders.
    ''' </summary>
    Public Sub Establish_Intake_Times()
        Dim A_Intake_Time As String
        ' Comparisons trim and ignore case. The line's own setting is used unless it is "--
        ' Standard --"; after that comes the facility's setting, and then "-- Standard --" when
        ' Facility_No is negative.
        If F_Line.Custom_Intake_Times.ToUpper.Trim <> "-- Standard --".ToUpper.Trim Then
            A_Intake_Time = F_Line.Custom_Intake_Times
        Else
            If Facility_No >= 0 Then
                A_Intake_Time = Facil_Intake
            Else
                A_Intake_Time = "-- Standard --"
            End If
        End If
        Dim TP As Integer = -1

        ' The loop does not stop early, so when names repeat the last match wins.
        For i = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(i).Int_Name.ToUpper.Trim = A_Intake_Time.ToUpper.Trim Then
                TP = i
            End If
        Next
        ' With no name match, the last entry flagged Defaut is used.
        If TP = -1 Then
            For i = 0 To Config.Common.Intake_Times.Count - 1
                If Config.Common.Intake_Times(i).Defaut = True Then
                    TP = i
                End If
            Next
        End If
        ' With neither a match nor a default, index 0 is used, so Intake_Times must not be empty.
        If TP = -1 Then
            Intake_Index = 0
        Else
            Intake_Index = TP
        End If


        ' When a long description equals Custom_Desc, the slot shows its custom text instead.
        If Config.Common.Intake_Times(Intake_Index).AM_Long_Desc = Custom_Desc Then
            TP_Text(0) = Config.Common.Intake_Times(Intake_Index).AM_Custom_Desc
        Else
            TP_Text(0) = Config.Common.Intake_Times(Intake_Index).AM_Long_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).PM_Long_Desc = Custom_Desc Then
            TP_Text(1) = Config.Common.Intake_Times(Intake_Index).PM_Custom_Desc
        Else
            TP_Text(1) = Config.Common.Intake_Times(Intake_Index).PM_Long_Desc
        End If


        If Config.Common.Intake_Times(Intake_Index).SP_Long_Desc = Custom_Desc Then
            TP_Text(2) = Config.Common.Intake_Times(Intake_Index).SP_Custom_Desc
        Else
            TP_Text(2) = Config.Common.Intake_Times(Intake_Index).SP_Long_Desc
        End If

        If Config.Common.Intake_Times(Intake_Index).HS_Long_Desc = Custom_Desc Then
            TP_Text(3) = Config.Common.Intake_Times(Intake_Index).HS_Custom_Desc
        Else
            TP_Text(3) = Config.Common.Intake_Times(Intake_Index).HS_Long_Desc
        End If

        ' Colours change only when a colour set name matches (trimmed, any case), with the last
        ' match winning. With no match, the previous colours stay.
        For i = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i).Color_Set_Name.Trim.ToUpper = Config.Common.Intake_Times(Intake_Index).Int_Color_Set.Trim.ToUpper Then
                Color_AM = Color.FromArgb(Config.Common.Color_Sets(i).Color_AM)
                Color_PM = Color.FromArgb(Config.Common.Color_Sets(i).Color_PM)
                Color_SP = Color.FromArgb(Config.Common.Color_Sets(i).Color_SP)
                Color_HS = Color.FromArgb(Config.Common.Color_Sets(i).Color_HS)
                Color_PRN = Color.FromArgb(Config.Common.Color_Sets(i).Color_PRN)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Watcher callback that only raises the Config_Change flag; acting on it is left to other
    ''' code.
    ''' </summary>
    Sub Config_Changed(sender As Object, e As EventArgs)
        Config_Change = True
    End Sub

    ''' <summary>
    ''' Shows the Config_Wait form when loading starts; the progress handler below only updates
    ''' while the form is visible.
    ''' </summary>
    Sub Load_Config_Start_Progress() Handles Common.Start_Config_Progress
        Config_Wait.Show()
    End Sub

    Sub Process_Load_Config_Progress(Prog As Long) Handles Common.Config_Progress_Changed
        If Config_Wait.Visible = True Then
            ' Values above 100 are clamped so the progress bar never gets a value past 100.
            Config_Wait.Config_Progress.Value = Math.Min(Prog, 100)
            Common.DoEvents()
        End If
    End Sub
    Sub Reload_Config()
        ' The watcher handler is detached during the load, so file changes seen while reloading do
        ' not set Config_Change.
        RemoveHandler Form1.Config_Watcher.Changed, AddressOf Config_Changed
        Full_Config = Common.Exec_Load_Config(True, True, False, True)
        Config.Common = Full_Config.Common
        ' Only the first entry of Full_Config.Std is kept as Config.Std.
        Config.Std = Full_Config.Std(0)
        AddHandler Form1.Config_Watcher.Changed, AddressOf Config_Changed
    End Sub
    ''' <summary>
    ''' Shows or hides the print-detail labels and fields together, including Num_Days, which the
    ''' matrix builders read.
    ''' </summary>
    Sub Set_Fields_Visible(Vis As Boolean)
        Form1.Start_Date_Lbl.Visible = Vis
        Form1.start_print_date.Visible = Vis
        Form1.Print_Info_Lbl.Visible = Vis
        Form1.Hist_Print_Detail.Visible = Vis
        Form1.Format_Lbl.Visible = Vis
        Form1.CElls_Lbl.Visible = Vis
        Form1.Hist_Nb_Cells.Visible = Vis
        Form1.Tot_Meds_Lbl.Visible = Vis
        Form1.Hist_Nb_MEds.Visible = Vis
        Form1.Imprint_Txt.Visible = Vis
        Form1.Imprint.Visible = Vis
        Form1.Printed_For_Lbl.Visible = Vis
        Form1.Num_Days.Visible = Vis
        Form1.Days_Lbl.Visible = Vis


    End Sub


End Module
