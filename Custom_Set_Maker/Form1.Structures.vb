' Holds the print-layout record structures and the handlers that fit header grid widths, seed a
' default print layout, toggle the header format and switch configurations. AdjustColumnWidths is
' the core path. It clamps each row's max width and measures the right edge as the last row's LocX
' plus its width. If that edge lies outside 795 to 805, it spreads the difference over the rows in
' two passes, calling Reposition_Grid between them and redrawing the top grid and header at the
' end. Changing the configuration reloads it, reselects the filter and redraws everything.
Imports Common.Non_SQL

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Structure CPS_Info_Struc
        Dim Alignment As StringFormat
    End Structure
    Structure Custom_Sets_Struc
        Dim Set_No As Integer
        Dim Set_Name As String
    End Structure
    Structure Custom_Print_Struc
    Implements IComparable

        Public SECTION As String
        Public INFO As String
        Public FORMAT As String
        Public LOC_X As Integer
        Public LOC_Y As Integer
        Public FONTNAME As String
        Public FONTSTYLE As String
        Public FONTSIZE As Integer
        Public MAX_WIDTH As Integer
        Public JUSTIFY As String
        Public TEXT As String

        ''' <summary>
        ''' Orders by SECTION followed by INFO as one joined string, so "A"+"BC" and "AB"+"C"
        ''' compare equal. obj is read late-bound and must carry both fields.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim param1 As String = SECTION + INFO
            Dim param2 As String = obj.SECTION + obj.INFO
            Return param1.CompareTo(param2)
        End Function
    End Structure

    ''' <summary>
    ''' Only tabs 1 and 2 hold a header grid; on any other tab the click does nothing.
    ''' </summary>
    Private Sub HDR_Adjust_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HDR_Adjust.Click
        If TabControl1.SelectedIndex = 1 Then
            AdjustColumnWidths(HeaderGrid1, True)
        ElseIf TabControl1.SelectedIndex = 2 Then
            AdjustColumnWidths(HeaderGrid2, True)
        End If
    End Sub
    ''' <summary>
    ''' Fits the rows to a total width of 800 by changing max widths. Dose rows (RXAM, RXPM, RXSP,
    ''' RXHS) stay within 21 to 27, other rows stay at least 10, and the row named by NO_ADJUST_ROW
    ''' is left out of the spreading. The grid needs at least one row, since the last row gives the
    ''' total width.
    ''' </summary>
    Sub AdjustColumnWidths(ByVal dgv As DataGridView, ByVal Msg As Boolean, Optional ByVal NO_ADJUST_ROW As String = "")
        Dim Cnt2, MAX_WIDTH, ADJUST_CNT, ADJUST, ADJUST_AMT As Integer
        Dim ADJUSTABLE As Boolean
        ' Validation is detached from both header grids while widths are written, and it is
        ' reattached at the end.
        RemoveHandler HeaderGrid1.CellValidating, AddressOf dgvHDR2_CellValidating
        RemoveHandler HeaderGrid2.CellValidating, AddressOf dgvHDR2_CellValidating


        For Cnt2 = 0 To dgv.Rows.Count - 1
            If dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXAM" Or dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXPM" Or dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXSP" Or dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXHS" Then
                If dgv.Rows(Cnt2).Cells(C_MaxWidth).Value < 21 Then
                    dgv.Rows(Cnt2).Cells(C_MaxWidth).Value = 21
                ElseIf dgv.Rows(Cnt2).Cells(C_MaxWidth).Value > 27 Then
                    dgv.Rows(Cnt2).Cells(C_MaxWidth).Value = 27
                End If
            ElseIf dgv.Rows(Cnt2).Cells(C_MaxWidth).Value < 10 Then
                dgv.Rows(Cnt2).Cells(C_MaxWidth).Value = 10
            End If
        Next

        For Cnt2 = 0 To dgv.Rows.Count - 1
            If dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXAM" Or dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXPM" Or dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXSP" Or dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXHS" Then
                'Watch for all others to be >= 10
                If dgv.Rows(Cnt2).Cells(C_MaxWidth).Value < 21 Then
                    dgv.Rows(Cnt2).Cells(C_MaxWidth).Value = 21
                End If
            ElseIf dgv.Rows(Cnt2).Cells(C_MaxWidth).Value < 10 Then
                dgv.Rows(Cnt2).Cells(C_MaxWidth).Value = 10
            End If
        Next

        Reposition_Grid(dgv, 0)

        MAX_WIDTH = dgv.Rows(dgv.RowCount - 1).Cells(LocXColumn).Value + dgv.Rows(dgv.RowCount - 1).Cells(C_MaxWidth).Value
        ADJUSTABLE = True
        ' A total of 833 over 10 rows gives -Ceiling(3.3) = -4 per row; a total of 770 gives +3.
        If MAX_WIDTH < 795 Or MAX_WIDTH > 805 Then

            ADJUST_AMT = (Math.Ceiling((MAX_WIDTH - 800) / dgv.RowCount)) * -1
            For Cnt2 = 0 To dgv.Rows.Count - 1
                ' When an RXAM row holds a width within 21 to 27, the step is spread over four
                ' fewer rows and dose rows are left out of the first pass.
                If dgv.Rows(Cnt2).Cells(C_Info).Value.ToString = "RXAM" Then
                    If dgv.Rows(Cnt2).Cells(C_MaxWidth).Value >= 21 And dgv.Rows(Cnt2).Cells(C_MaxWidth).Value <= 27 Then
                        ADJUST_AMT = (Math.Ceiling((MAX_WIDTH - 800) / (dgv.RowCount - 4))) * -1
                        ADJUSTABLE = False
                    End If
                End If
                ' ADJUST_CNT counts the text rows (RXNAME, RXINSTR, RXDESC, RXPRESC) that the
                ' second pass may change.
                Select Case dgv.Rows(Cnt2).Cells(C_Info).Value.ToString
                    Case "RXNAME", "RXINSTR", "RXDESC", "RXPRESC"
                        If dgv.Rows(Cnt2).Cells(C_Info).Value.ToString <> NO_ADJUST_ROW Then
                            ADJUST_CNT = ADJUST_CNT + 1
                        End If
                End Select
            Next

            'Initial Adjust
            For Cnt2 = 0 To dgv.Rows.Count - 1
                Select Case dgv.Rows(Cnt2).Cells(C_Info).Value.ToString
                    Case "RXAM", "RXPM", "RXSP", "RXHS"
                        ' A dose row takes the step only if it stays within 21 to 27.
                        If (dgv.Rows(Cnt2).Cells(C_MaxWidth).Value + ADJUST_AMT) <= 27 And (dgv.Rows(Cnt2).Cells(C_MaxWidth).Value + ADJUST_AMT) >= 21 And ADJUSTABLE Then
                            dgv.Rows(Cnt2).Cells(C_MaxWidth).Value += ADJUST_AMT
                        End If
                    Case Else
                        If dgv.Rows(Cnt2).Cells(C_Info).Value.ToString <> NO_ADJUST_ROW Then
                            dgv.Rows(Cnt2).Cells(C_MaxWidth).Value += ADJUST_AMT
                        End If
                End Select
            Next
            'Fix width of first
            Reposition_Grid(dgv, -1)

            MAX_WIDTH = dgv.Rows(dgv.RowCount - 1).Cells(LocXColumn).Value + dgv.Rows(dgv.RowCount - 1).Cells(C_MaxWidth).Value
            ' If the total is still outside 798 to 802, the leftover is split evenly over the
            ' counted text rows; for example, 806 with 2 such rows gives -3 each. The quotient is
            ' stored as an Integer, so uneven splits are rounded.
            If (MAX_WIDTH < 798 Or MAX_WIDTH > 802) And ADJUST_CNT > 0 Then
                'Look by line
                ADJUST = MAX_WIDTH - 800
                ADJUST_AMT = (ADJUST / ADJUST_CNT) * -1
                For Cnt2 = 0 To dgv.Rows.Count - 1
                    Select Case dgv.Rows(Cnt2).Cells(C_Info).Value.ToString
                        Case "RXNAME", "RXINSTR", "RXDESC", "RXPRESC"
                            If dgv.Rows(Cnt2).Cells(C_Info).Value.ToString <> NO_ADJUST_ROW Then
                                dgv.Rows(Cnt2).Cells(C_MaxWidth).Value += ADJUST_AMT
                                ADJUST = ADJUST - ADJUST_AMT
                            End If
                    End Select
                Next
            End If
            Reposition_Grid(dgv, -1)

            Redraw_Top_Grid(dgv, Nothing)
            Redraw_Top_Hdr(Me, Nothing)
            'Check for new max
            If Msg Then
                MAX_WIDTH = dgv.Rows(dgv.RowCount - 1).Cells(LocXColumn).Value + dgv.Rows(dgv.RowCount - 1).Cells(C_MaxWidth).Value
                If MAX_WIDTH <> 800 Then
                    MsgBox("Adjusted best I could to " & MAX_WIDTH.ToString)
                Else
                    MsgBox("Perfect fit !")
                End If
            End If
        Else
            ' A total within 795 to 805 leaves every width unchanged.
            If Msg Then MsgBox("Already Close enough !  Current Width = " & MAX_WIDTH.ToString)
        End If
        AddHandler HeaderGrid1.CellValidating, AddressOf dgvHDR2_CellValidating
        AddHandler HeaderGrid2.CellValidating, AddressOf dgvHDR2_CellValidating
    End Sub

    Private Sub PRN_Gen_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRN_Gen_Default.Click
        ' All default rows use the same column order; EXPIRY carries a date format, and CELL_NO
        ' and FILEID use RM justifications.
        PrintGrid.Rows.Add("PATIENTNAME", 0, 38, 150, "Arial Narrow", 12, "BOLD", "LEFT", "", "")
        PrintGrid.Rows.Add("TP", 0, 19, 193, "Arial Narrow", 12, "BOLD", "LEFT", "", "")
        PrintGrid.Rows.Add("EXPIRY", 0, 30, 106, "Arial Narrow", 10, "REGULAR", "LEFT", "MMMM dd, yyyy", "")
        PrintGrid.Rows.Add("CELL_NO", 0, 84, 50, "Arial Narrow", 15, "BOLD", "RM-5", "", "")
        PrintGrid.Rows.Add("DRUGNAME", 0, 62, 150, "Arial Narrow", 10, "REGULAR", "LEFT", "", "")
        PrintGrid.Rows.Add("LOGO", 0, 0, 50, "", 8, "", "BOX", "", "")
        PrintGrid.Rows.Add("PHARMNAME", 1, 0, 100, "Arial Narrow", 10, "BOLD", "LEFT", "", "")
        PrintGrid.Rows.Add("FILEID", 0, 0, 50, "Arial Narrow", 10, "REGULAR", "RM-10", "", "")

        ' Hiding the button stops a second click from appending a duplicate set of default rows.
        PRN_Gen_Default.Visible = False
        Redraw_Blisters(sender, e)
    End Sub
    Private Sub Texte_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Change_Info_In_Cell(C_Texte, -1, tb_Text.Text)
    End Sub
    Private Sub Width_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Change_Info_In_Cell(C_MaxWidth, Num_Max_Wdth.Value, Nothing)
    End Sub

    Private Sub Toggle_Hdr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Toggle_Hdr.Click
        ' Any value other than "1" switches to "1" and selects tab 1.
        If Config.Std.Hdr_Format = "1" Then
            Config.Std.Hdr_Format = "2"
            Me.TabControl1.SelectedIndex = 2
        Else
            Config.Std.Hdr_Format = "1"
            Me.TabControl1.SelectedIndex = 1
        End If
    End Sub

    Private Sub Config_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Config_List.SelectedIndexChanged
        ' A Std entry is taken when its Config_Name equals the list text. With duplicates the last
        ' match wins, and with no match Config.Std keeps its previous value.
        Full_Config = Common.Exec_Load_Config(True, True, False, False)
        Config.Common = Full_Config.Common
        For Cnt As Integer = 0 To Full_Config.Std.Count - 1
            If Config_List.Text = Full_Config.Std(Cnt).Config_Name Then
                Config.Std = Full_Config.Std(Cnt)
            End If
        Next

        Get_All_Custom_Sets()
        Dim Found = False
        For Cnt As Integer = 0 To Me.FilterName.Items.Count - 1
            ' Filter names are matched trimmed and case-insensitive, again keeping the last match.
            If Me.FilterName.Items.Item(Cnt).ToString.Trim.ToUpper = Me.Config.Std.FilterName.ToUpper.Trim Then
                Me.FilterName.SelectedIndex = Cnt
                Found = True
            End If
        Next
        ' Without a match, index 4 is chosen when the list has more than four items, otherwise the
        ' first item.
        If Not Found Then
            If Me.FilterName.Items.Count > 4 Then
                Me.FilterName.SelectedIndex = 4
            Else
                Me.FilterName.SelectedIndex = 0
            End If
        End If

        redrawAll(sender, e)
    End Sub
End Class
