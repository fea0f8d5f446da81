' Lights one cell of a PTL grid of 16 columns by 8 rows from a quantity and shows the result as an
' icon on the matching form check box. Set_PTL_Matrix turns the shared Qty_To_Color list into one
' quantity per color letter and picks the color whose quantity equals the cell's. It then writes
' three on/off channels into the shared PTL_Matrix array, records the quantity in PTL_Pack_Qty,
' asks Form1.Select_Icon for the image and may raise the shared Blinking flag.
' Set_Matrix_View_Color applies the tray layout, then colors and titles the four matrices column
' by column. FindControlRecursive collects the controls of one exact type beneath a parent.
Imports System.Xml.Serialization
Imports MySql.Data.MySqlClient
Imports Common.SQL
Imports Common.Non_SQL

Partial Module Main_Module

    ''' <summary>
    ''' Used to initiate wanted color:qty assignation on a cell
    ''' Called from Pharma when ll
    ''' </summary>
    ''' <param name="Matrix_Jour">Position Y of the considered cell</param>
    ''' <param name="Matrix_Col">Position X of the considered cell</param>
    ''' <param name="Cell_Qty">Qty to use as base for lighting the considered cell. If no 
    ''' forebase color, list in Desired_Cell_Color_List is searched for first available color</param>
    ''' <remarks>Updated PTL_Pack_Qty with Cell_Qty</remarks>
    Public Sub Set_PTL_Matrix(Matrix_Jour As Integer, Matrix_Col As Integer, Cell_Qty As Single)

        ' Color_Letter is a Char, so Nothing here means Chr(0). It stays that way unless a branch
        ' below assigns a letter, and both the fallback loop and the icon test check it.
        Dim Color_Letter As Char
        ' 99 marks a color with no configured quantity. The comparisons below also test these
        ' defaults, so a Cell_Qty of 99 matches the first unconfigured color in test order: with
        ' no W entry in the list, 99 lights the cell white.
        Dim R_Qty As Single = 99
        Dim G_Qty As Single = 99
        Dim B_Qty As Single = 99
        Dim Y_Qty As Single = 99
        Dim M_Qty As Single = 99
        Dim W_Qty As Single = 99
        Dim C_Qty As Single = 99
        Dim K_Qty As Single = 99
        Dim P_Qty As Single = 99

        Dim Filler_Icon As Image

        '
        'Currently code reads color list but nothing prevents overload.
        'It must be checked if it is the best approach, although, consider using list
        'sorted by better priority than alphabetical order, what about classifying explicitely 
        'by level of priority, good idea given user choice)
        '
        'Sort Color_List in to assign variables
        For I As Integer = 0 To Qty_To_Color.Count - 1
            ' Only the first letter of the trimmed, upper-cased color name picks the slot, so
            ' "Red" and " rose" both land in R_Qty. When two entries share a letter, the later one
            ' in the list wins, and names starting with any other letter are ignored.
            If Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("R") Then
                ' Example: a list of Red:2 and Green:5 gives R_Qty 2 and G_Qty 5 and leaves the
                ' others at 99, so a Cell_Qty of 5 later lights only the second channel.
                R_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("G") Then
                G_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("B") Then
                B_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("Y") Then
                Y_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("M") Then
                M_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("W") Then
                W_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("C") Then
                C_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("K") Then
                K_Qty = Qty_To_Color.Item(I).Qty
            ElseIf Qty_To_Color.Item(I).Color.Trim.ToUpper.StartsWith("P") Then
                P_Qty = Qty_To_Color.Item(I).Qty
            End If
        Next

        ' The order of these tests sets priority: W, R, G, B, M, C, Y, then K and P, then zero,
        ' then Blink_Qty. If two colors share a quantity, the earlier one in this chain wins, and
        ' a color configured with quantity 0 beats the all-off branch. The three writes are the
        ' cell's first, second and third channel, stored 16 apart in the second index. W turns all
        ' three on.
        If Cell_Qty = W_Qty Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
            Color_Letter = "W"

        ElseIf Cell_Qty = R_Qty Then
            ' R, G and B each turn on exactly one channel: the first, second and third
            ' respectively.
            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
            Color_Letter = "R"
        ElseIf Cell_Qty = G_Qty Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
            Color_Letter = "G"
        ElseIf Cell_Qty = B_Qty Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
            Color_Letter = "B"
        ElseIf Cell_Qty = M_Qty Then
            ' M, C and Y each combine two channels: M uses the first and third, C the second and
            ' third, Y the first and second.
            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
            Color_Letter = "M"
        ElseIf Cell_Qty = C_Qty Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
            Color_Letter = "C"
        ElseIf Cell_Qty = Y_Qty Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
            Color_Letter = "Y"
        ElseIf Cell_Qty = K_Qty And My.Application.Info.AssemblyName.ToString.ToUpper.Contains("FILLER") Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
            Color_Letter = "K"
        ElseIf Cell_Qty = P_Qty And My.Application.Info.AssemblyName.ToString.ToUpper.Contains("FILLER") Then
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
            Color_Letter = "P"

        ElseIf Cell_Qty = 0 Then
            ' Zero clears all three channels and leaves Color_Letter empty. As a result the icon
            ' below stays Nothing, the check box image is cleared, and PTL_Pack_Qty keeps its
            ' previous value for this cell.
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
            Color_Letter = Nothing
            'Asign cyan and yellow for blinking to all reception PTLs
        ElseIf Cell_Qty = Blink_Qty Then
            ' Blinking is shared module state that this branch only ever sets; nothing in this
            ' method clears it. The cell shows the second and third channels and is tagged with
            ' the letter F for icon selection.
            Blinking = True
            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
            Color_Letter = "F"
        Else
            'If no desired qty color found than force first available color to light the cell
            For I As Integer = 0 To Qty_To_Color.Count - 1
                ' For a quantity that no configured color matches, this scans Qty_To_Color in list
                ' order and lights the color of the first entry whose own Qty is 99. Unlike the
                ' first loop, the name is not trimmed, so an entry with a leading space yields a
                ' space here and is skipped. An empty name makes Substring throw. In this branch
                ' K, P and W all turn every channel on.
                If Qty_To_Color.Item(I).Qty = 99 Then
                    Select Case Qty_To_Color.Item(I).Color.Substring(0, 1).ToUpper
                        Case "R"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                            Color_Letter = "R"
                        Case "G"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                            Color_Letter = "G"
                        Case "B"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                            Color_Letter = "B"
                        Case "M"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                            Color_Letter = "M"
                        Case "Y"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                            Color_Letter = "Y"
                        Case "C"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                            Color_Letter = "C"
                        Case "P"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                            Color_Letter = "P"
                        Case "K"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                            Color_Letter = "K"
                        Case "W"
                            PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                            PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                            Color_Letter = "W"
                    End Select
                    ' The scan stops only once a recognised letter was written; an unknown letter
                    ' leaves Color_Letter at Chr(0) and the scan goes on. If no entry qualifies,
                    ' the three channels keep whatever values they held before this call.
                    If Color_Letter <> Nothing Then Exit For
                End If
            Next
        End If

        ' The icon is reset first, so a cell judged unlit ends with its check box image cleared.
        Filler_Icon = Nothing
        ' A cell counts as lit when any of its three channels is on, or when it is tagged K or P,
        ' which have every channel off in the main chain.
        If PTL_Matrix(Matrix_Jour, Matrix_Col) Or PTL_Matrix(Matrix_Jour, Matrix_Col + 16) Or
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) Or (Color_Letter = "K") Or
                (Color_Letter = "P") Then
            ' Select_Icon receives the chosen letter, the per-color quantities worked out above
            ' and the cell's own quantity.
            Filler_Icon = Form1.Select_Icon(Color_Letter, R_Qty, G_Qty, B_Qty, Y_Qty, M_Qty, K_Qty, P_Qty, W_Qty, Cell_Qty)
            ' PTL_Pack_Qty is indexed column first and row second, the reverse of PTL_Matrix. Only
            ' lit cells update it.
            PTL_Pack_Qty(Matrix_Col, Matrix_Jour) = Cell_Qty
        End If

        ' Maps the cell to its check box CB_m_c_r, where m is Matrix_Col \ 4 + 1, c is Matrix_Col
        ' Mod 4 + 1 and r is Matrix_Jour + 1. For example, Matrix_Col 6 with Matrix_Jour 2 gives 6
        ' \ 4 + 1 = 2, 6 Mod 4 + 1 = 3 and row 3, so CB_2_3_3. Columns outside 0 to 15 or rows
        ' outside 0 to 7 update no control.
        Select Case Matrix_Col
            Case 0
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_1_1_1.Image = Filler_Icon
                    Case 1 : Form1.CB_1_1_2.Image = Filler_Icon
                    Case 2 : Form1.CB_1_1_3.Image = Filler_Icon
                    Case 3 : Form1.CB_1_1_4.Image = Filler_Icon
                    Case 4 : Form1.CB_1_1_5.Image = Filler_Icon
                    Case 5 : Form1.CB_1_1_6.Image = Filler_Icon
                    Case 6 : Form1.CB_1_1_7.Image = Filler_Icon
                    Case 7 : Form1.CB_1_1_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 1
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_1_2_1.Image = Filler_Icon
                    Case 1 : Form1.CB_1_2_2.Image = Filler_Icon
                    Case 2 : Form1.CB_1_2_3.Image = Filler_Icon
                    Case 3 : Form1.CB_1_2_4.Image = Filler_Icon
                    Case 4 : Form1.CB_1_2_5.Image = Filler_Icon
                    Case 5 : Form1.Cb_1_2_6.Image = Filler_Icon
                    Case 6 : Form1.CB_1_2_7.Image = Filler_Icon
                    Case 7 : Form1.CB_1_2_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 2
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_1_3_1.Image = Filler_Icon
                    Case 1 : Form1.CB_1_3_2.Image = Filler_Icon
                    Case 2 : Form1.CB_1_3_3.Image = Filler_Icon
                    Case 3 : Form1.Cb_1_3_4.Image = Filler_Icon
                    Case 4 : Form1.CB_1_3_5.Image = Filler_Icon
                    Case 5 : Form1.CB_1_3_6.Image = Filler_Icon
                    Case 6 : Form1.CB_1_3_7.Image = Filler_Icon
                    Case 7 : Form1.CB_1_3_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 3
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_1_4_1.Image = Filler_Icon
                    Case 1 : Form1.CB_1_4_2.Image = Filler_Icon
                    Case 2 : Form1.CB_1_4_3.Image = Filler_Icon
                    Case 3 : Form1.CB_1_4_4.Image = Filler_Icon
                    Case 4 : Form1.CB_1_4_5.Image = Filler_Icon
                    Case 5 : Form1.CB_1_4_6.Image = Filler_Icon
                    Case 6 : Form1.CB_1_4_7.Image = Filler_Icon
                    Case 7 : Form1.CB_1_4_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 4
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_2_1_1.Image = Filler_Icon
                    Case 1 : Form1.CB_2_1_2.Image = Filler_Icon
                    Case 2 : Form1.CB_2_1_3.Image = Filler_Icon
                    Case 3 : Form1.CB_2_1_4.Image = Filler_Icon
                    Case 4 : Form1.CB_2_1_5.Image = Filler_Icon
                    Case 5 : Form1.CB_2_1_6.Image = Filler_Icon
                    Case 6 : Form1.CB_2_1_7.Image = Filler_Icon
                    Case 7 : Form1.CB_2_1_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 5
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_2_2_1.Image = Filler_Icon
                    Case 1 : Form1.CB_2_2_2.Image = Filler_Icon
                    Case 2 : Form1.CB_2_2_3.Image = Filler_Icon
                    Case 3 : Form1.CB_2_2_4.Image = Filler_Icon
                    Case 4 : Form1.CB_2_2_5.Image = Filler_Icon
                    Case 5 : Form1.CB_2_2_6.Image = Filler_Icon
                    Case 6 : Form1.CB_2_2_7.Image = Filler_Icon
                    Case 7 : Form1.CB_2_2_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 6
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_2_3_1.Image = Filler_Icon
                    Case 1 : Form1.CB_2_3_2.Image = Filler_Icon
                    Case 2 : Form1.CB_2_3_3.Image = Filler_Icon
                    Case 3 : Form1.CB_2_3_4.Image = Filler_Icon
                    Case 4 : Form1.CB_2_3_5.Image = Filler_Icon
                    Case 5 : Form1.CB_2_3_6.Image = Filler_Icon
                    Case 6 : Form1.CB_2_3_7.Image = Filler_Icon
                    Case 7 : Form1.CB_2_3_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 7
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_2_4_1.Image = Filler_Icon
                    Case 1 : Form1.CB_2_4_2.Image = Filler_Icon
                    Case 2 : Form1.CB_2_4_3.Image = Filler_Icon
                    Case 3 : Form1.CB_2_4_4.Image = Filler_Icon
                    Case 4 : Form1.CB_2_4_5.Image = Filler_Icon
                    Case 5 : Form1.CB_2_4_6.Image = Filler_Icon
                    Case 6 : Form1.CB_2_4_7.Image = Filler_Icon
                    Case 7 : Form1.CB_2_4_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 8
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_3_1_1.Image = Filler_Icon
                    Case 1 : Form1.CB_3_1_2.Image = Filler_Icon
                    Case 2 : Form1.CB_3_1_3.Image = Filler_Icon
                    Case 3 : Form1.CB_3_1_4.Image = Filler_Icon
                    Case 4 : Form1.CB_3_1_5.Image = Filler_Icon
                    Case 5 : Form1.CB_3_1_6.Image = Filler_Icon
                    Case 6 : Form1.CB_3_1_7.Image = Filler_Icon
                    Case 7 : Form1.CB_3_1_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 9
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_3_2_1.Image = Filler_Icon
                    Case 1 : Form1.CB_3_2_2.Image = Filler_Icon
                    Case 2 : Form1.CB_3_2_3.Image = Filler_Icon
                    Case 3 : Form1.CB_3_2_4.Image = Filler_Icon
                    Case 4 : Form1.CB_3_2_5.Image = Filler_Icon
                    Case 5 : Form1.CB_3_2_6.Image = Filler_Icon
                    Case 6 : Form1.CB_3_2_7.Image = Filler_Icon
                    Case 7 : Form1.CB_3_2_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 10
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_3_3_1.Image = Filler_Icon
                    Case 1 : Form1.CB_3_3_2.Image = Filler_Icon
                    Case 2 : Form1.CB_3_3_3.Image = Filler_Icon
                    Case 3 : Form1.CB_3_3_4.Image = Filler_Icon
                    Case 4 : Form1.CB_3_3_5.Image = Filler_Icon
                    Case 5 : Form1.CB_3_3_6.Image = Filler_Icon
                    Case 6 : Form1.CB_3_3_7.Image = Filler_Icon
                    Case 7 : Form1.CB_3_3_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 11
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_3_4_1.Image = Filler_Icon
                    Case 1 : Form1.CB_3_4_2.Image = Filler_Icon
                    Case 2 : Form1.CB_3_4_3.Image = Filler_Icon
                    Case 3 : Form1.CB_3_4_4.Image = Filler_Icon
                    Case 4 : Form1.CB_3_4_5.Image = Filler_Icon
                    Case 5 : Form1.CB_3_4_6.Image = Filler_Icon
                    Case 6 : Form1.CB_3_4_7.Image = Filler_Icon
                    Case 7 : Form1.CB_3_4_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 12
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_4_1_1.Image = Filler_Icon
                    Case 1 : Form1.CB_4_1_2.Image = Filler_Icon
                    Case 2 : Form1.CB_4_1_3.Image = Filler_Icon
                    Case 3 : Form1.CB_4_1_4.Image = Filler_Icon
                    Case 4 : Form1.CB_4_1_5.Image = Filler_Icon
                    Case 5 : Form1.CB_4_1_6.Image = Filler_Icon
                    Case 6 : Form1.CB_4_1_7.Image = Filler_Icon
                    Case 7 : Form1.CB_4_1_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 13
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_4_2_1.Image = Filler_Icon
                    Case 1 : Form1.CB_4_2_2.Image = Filler_Icon
                    Case 2 : Form1.CB_4_2_3.Image = Filler_Icon
                    Case 3 : Form1.CB_4_2_4.Image = Filler_Icon
                    Case 4 : Form1.CB_4_2_5.Image = Filler_Icon
                    Case 5 : Form1.CB_4_2_6.Image = Filler_Icon
                    Case 6 : Form1.CB_4_2_7.Image = Filler_Icon
                    Case 7 : Form1.CB_4_2_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 14
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_4_3_1.Image = Filler_Icon
                    Case 1 : Form1.CB_4_3_2.Image = Filler_Icon
                    Case 2 : Form1.CB_4_3_3.Image = Filler_Icon
                    Case 3 : Form1.CB_4_3_4.Image = Filler_Icon
                    Case 4 : Form1.CB_4_3_5.Image = Filler_Icon
                    Case 5 : Form1.CB_4_3_6.Image = Filler_Icon
                    Case 6 : Form1.CB_4_3_7.Image = Filler_Icon
                    Case 7 : Form1.CB_4_3_8.Image = Filler_Icon
                    Case Else
                End Select
            Case 15
                Select Case Matrix_Jour
                    Case 0 : Form1.CB_4_4_1.Image = Filler_Icon
                    Case 1 : Form1.CB_4_4_2.Image = Filler_Icon
                    Case 2 : Form1.CB_4_4_3.Image = Filler_Icon
                    Case 3 : Form1.CB_4_4_4.Image = Filler_Icon
                    Case 4 : Form1.CB_4_4_5.Image = Filler_Icon
                    Case 5 : Form1.CB_4_4_6.Image = Filler_Icon
                    Case 6 : Form1.CB_4_4_7.Image = Filler_Icon
                    Case 7 : Form1.CB_4_4_8.Image = Filler_Icon
                    Case Else
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Walks the tree depth first, testing a parent before its children. It appends to the caller's
    ''' list and returns that same list, so one list can gather results across several parents. The
    ''' match uses Is on GetType, so it is exact and subclasses of ctrlType are not collected. A
    ''' Nothing parent returns the list unchanged.
    ''' </summary>
    Public Function FindControlRecursive(list As List(Of Control), parent As Control, ctrlType As Type) As List(Of Control)
        If parent Is Nothing Then Return list
        If parent.[GetType]() Is ctrlType Then
            list.Add(parent)
        End If
        For Each Child As Control In parent.Controls
            ' The return value is not needed here because each match is already added to the
            ' shared list.
            FindControlRecursive(list, Child, ctrlType)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Relocate image and picture box to their default location. Updates light color of zentaza matrix.
    ''' Updates titles.
    ''' </summary>
    ''' <param name="Col1">First colum color</param>
    ''' <param name="Col2">Second colum color</param>
    ''' <param name="Col3">Third colum color</param>
    ''' <param name="Col4">Fourth colum color</param>
    ''' <param name="Matrix_Text1">Title matrix 1</param>
    ''' <param name="Matrix_Text2">Title matrix 2</param>
    ''' <param name="Matrix_Text3">Title matrix 3</param>
    ''' <param name="Matrix_Text4">Title matrix 4</param>
    ''' <param name="Labels_28_or_32">Honey comb tray specification, can be 28 cells or 32 cells tray, honeycomb 35cells no shown</param>
    ''' <remarks>Called by Pharma at startup, maintenance completion and units reinitialization</remarks>
    Public Sub Set_Matrix_View_Color(Col1 As Color, Col2 As Color, Col3 As Color, Col4 As Color,
                                     Matrix_Text1 As String, Matrix_Text2 As String, Matrix_Text3 As String,
                                     Matrix_Text4 As String, Labels_28_or_32 As String)

        ' The layout for the tray type is applied once, before any column is recolored.
        Set_Pattern_Loc_And_Size(Labels_28_or_32)
        '
        'Matrix_Text is updated before the color because updated color call Change_Color
        'which sends light status to PTLs and color depends on title which indicates the position of desired
        'PTL function
        '
        Set_Color_And_Relocate(1, 1, Labels_28_or_32, Col1)
        ' The first argument is the matrix number from 1 to 4 and the second is the column from 1
        ' to 4. The same four colors go to the matching column of every matrix, so Col3 paints
        ' column 3 in all four matrices.
        Set_Color_And_Relocate(1, 2, Labels_28_or_32, Col2)
        Set_Color_And_Relocate(1, 3, Labels_28_or_32, Col3)
        Set_Color_And_Relocate(1, 4, Labels_28_or_32, Col4)
        ' Each matrix gets its title right after its four columns are colored: matrices 1 to 4
        ' write to GroupBox_AM_8, GroupBox_PM_8, GroupBox_SP_8 and GroupBox_HS in turn.
        Form1.GroupBox_AM_8.Text = Matrix_Text1

        Set_Color_And_Relocate(2, 1, Labels_28_or_32, Col1)
        Set_Color_And_Relocate(2, 2, Labels_28_or_32, Col2)
        Set_Color_And_Relocate(2, 3, Labels_28_or_32, Col3)
        Set_Color_And_Relocate(2, 4, Labels_28_or_32, Col4)
        Form1.GroupBox_PM_8.Text = Matrix_Text2

        Set_Color_And_Relocate(3, 1, Labels_28_or_32, Col1)
        Set_Color_And_Relocate(3, 2, Labels_28_or_32, Col2)
        Set_Color_And_Relocate(3, 3, Labels_28_or_32, Col3)
        Set_Color_And_Relocate(3, 4, Labels_28_or_32, Col4)
        Form1.GroupBox_SP_8.Text = Matrix_Text3

        Set_Color_And_Relocate(4, 1, Labels_28_or_32, Col1)
        Set_Color_And_Relocate(4, 2, Labels_28_or_32, Col2)
        Set_Color_And_Relocate(4, 3, Labels_28_or_32, Col3)
        Set_Color_And_Relocate(4, 4, Labels_28_or_32, Col4)
        Form1.GroupBox_HS.Text = Matrix_Text4

    End Sub

End Module
