Imports Common.Non_SQL

Partial Module Main_Module

    ''' <summary>
    ''' Sets the light for one pack cell from Pill_Days(TP, Journee), then sets that cell's icon on
    ''' Form1. When the cell gets an icon, its quantity is also written to PTL_Pack_Qty.
    ''' </summary>
    Public Sub Set_PTL_Matrix(ByVal Matrix_Jour As Integer, ByVal Matrix_Col As Integer, ByVal TP As Integer, ByVal Journee As Integer)
        ' A colour missing from Qty_To_Color keeps 99, so a cell holding exactly 99 pills matches
        ' it. For example, with no W entry, a count of 99 lights white.
        Dim R As Single = 99, G As Single = 99, B As Single = 99, Y As Single = 99, M As Single = 99, W As Single = 99, C As Single = 99, K As Single = 99, P As Single = 99
        ' Color starts at Chr(0), the Char default, which compares equal to Nothing. The zero
        ' branch and an unmatched fallback leave it there, and both the exit test in the fallback
        ' loop and the K and P check before Select_Icon depend on that starting value.
        Dim Color As Char
        ' x is the quantity later stored in PTL_Pack_Qty. Each branch except the fallback sets it
        ' to the matched colour's quantity or to 0, so a blinking cell records 0 rather than its
        ' count.
        Dim x As Single = 0
        ' Columns above 16 change nothing at all. The matrix needs room up to Matrix_Col + 32, so
        ' column 16 needs index 48.
        If Matrix_Col <= 16 Then
            ' If two entries share a first letter, the later one wins. Names starting with any
            ' other letter are ignored. A Nothing Color throws on Trim.
            For I = 0 To Qty_To_Color.Count - 1
                ' Trim and ToUpper run before each test, so " red" and "Red" both set R. The Qty
                ' is taken as it stands with no range check, so any value, including 0 or a
                ' negative one, becomes the match target for that colour.
                If Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("R") Then
                    R = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("G") Then
                    G = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("B") Then
                    B = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("Y") Then
                    Y = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("M") Then
                    M = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("W") Then
                    W = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("C") Then
                    C = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("K") Then
                    K = Qty_To_Color(I).Qty
                ElseIf Qty_To_Color(I).Color.Trim.ToUpper.StartsWith("P") Then
                    ' Each test checks a different first letter, so the order of this chain never
                    ' changes which variable an entry fills.
                    P = Qty_To_Color(I).Qty
                End If
            Next
            ' The order of these tests decides ties. When two colours share a quantity, the first
            ' one in W, R, G, B, M, C, Y, K, P order wins. A colour mapped to 0 or to 1999 also
            ' takes the count before the empty and blink cases below.
            If Pill_Days(TP, Journee) = W Then
                ' W lights all three entries of the cell; for Matrix_Col 3 and day 1 those are
                ' PTL_Matrix(1, 3), (1, 19) and (1, 35). Each branch below writes all three
                ' entries, so no part of an earlier pattern survives into the new one.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                ' The stored quantity is the colour's configured quantity, which equals the count
                ' here because the test just matched.
                x = W
                Color = "W"
            ElseIf Pill_Days(TP, Journee) = R Then
                ' R sets only the first entry and clears the other two.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                x = R
                Color = "R"
            ElseIf Pill_Days(TP, Journee) = G Then
                ' Example: with R set to 2 and G set to 3, a count of 3 fails W (99) and R (2) and
                ' matches here, lighting only the Matrix_Col + 16 entry.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                x = G
                Color = "G"
            ElseIf Pill_Days(TP, Journee) = B Then
                ' B lights only the Matrix_Col + 32 entry.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                x = B
                Color = "B"
            ElseIf Pill_Days(TP, Journee) = M Then
                ' M combines the R and B patterns, the first and third entries; for Matrix_Col 5,
                ' indices 5 and 37 are on and 21 is off.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                x = M
                Color = "M"
            ElseIf Pill_Days(TP, Journee) = C Then
                ' C combines the G and B patterns, the second and third entries.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                x = C
                Color = "C"
            ElseIf Pill_Days(TP, Journee) = Y Then
                ' Y combines the R and G patterns, the first and second entries.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                x = Y
                Color = "Y"
            ElseIf (Pill_Days(TP, Journee) = K) And My.Application.Info.AssemblyName.ToString.ToUpper.Contains("FILLER") Then
                ' K clears all three entries, so the cell gets an icon and a stored quantity only
                ' through the letter check before Select_Icon.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                x = K
                Color = "K"
            ElseIf (Pill_Days(TP, Journee) = P) And My.Application.Info.AssemblyName.ToString.ToUpper.Contains("FILLER") Then
                ' Like K, P leaves every entry off and keeps its icon only through the letter
                ' check.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                x = P
                Color = "P"
            ElseIf Pill_Days(TP, Journee) = 0 Then
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                x = 0
                Color = Chr(0)
            ElseIf Pill_Days(TP, Journee) = Blink_Qty Then
                ' Blinking is shared module state. This sub sets it but never clears it, so any
                ' reset happens outside this sub.
                Blinking = True
                ' The blink pattern lights the second and third entries, the same as C, but under
                ' the letter F. Because x stays 0, PTL_Pack_Qty records 0 for a blinking cell.
                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                x = 0
                ' F matches no letter in the fallback and is neither K nor P, so this cell gets
                ' its icon only because two entries are lit.
                Color = "F"
            Else
                ' The count matches no colour. The real count is stored, and the colour comes from
                ' the entries whose Qty is 99; the first one of a known colour wins. In this branch
                ' K and P light all three parts, unlike the branch above. With no Qty 99 entry, the
                ' lights are not written here and Color stays Chr(0).
                x = Pill_Days(TP, Journee)
                ' The scan runs in list order, so the position of the 99 entries in Qty_To_Color
                ' decides the fallback colour.
                For I = 0 To Qty_To_Color.Count - 1
                    ' Only entries with a Qty of exactly 99 count: colours configured to 99, since
                    ' unassigned colours have no entry in the list to find.
                    If Qty_To_Color(I).Qty = 99 Then
                        ' Unlike the first loop, the name is not trimmed here, so " Red" yields a
                        ' space and matches no case. An empty name makes Substring throw.
                        Select Case Qty_To_Color(I).Color.Substring(0, 1).ToUpper
                            Case "R"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                                Color = "R"
                            Case "G"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                                Color = "G"
                            Case "B"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                                Color = "B"
                            Case "M"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = False
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                                Color = "M"
                            Case "Y"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = False
                                Color = "Y"
                            Case "C"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = False
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                                Color = "C"
                            Case "P"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                                Color = "P"
                            Case "K"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                                Color = "K"
                            Case "W"
                                PTL_Matrix(Matrix_Jour, Matrix_Col) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 16) = True
                                PTL_Matrix(Matrix_Jour, Matrix_Col + 32) = True
                                Color = "W"
                        End Select
                        ' An entry whose first letter matches no case leaves Color at Chr(0), so
                        ' the loop moves to the next 99 entry; the first known letter ends it.
                        If Color <> Nothing Then Exit For
                    End If
                Next
            End If
            ' If this stays Nothing, the assignment below removes the cell's current image.
            Dim Img As Image = Nothing
            ' An icon and a stored quantity need at least one lit part, or colour K or P, since
            ' those two can have every part off.
            If PTL_Matrix(Matrix_Jour, Matrix_Col) Or PTL_Matrix(Matrix_Jour, Matrix_Col + 16) Or PTL_Matrix(Matrix_Jour, Matrix_Col + 32) Or (Color = "K") Or (Color = "P") Then
                ' When the fallback wrote no entries, the test above reads whatever earlier calls
                ' left in PTL_Matrix for this cell. Select_Icon gets the quantities in R, G, B, Y,
                ' M, K, P, W order, which differs from their declaration order, followed by the
                ' raw count.
                Img = Form1.Select_Icon(Color, R, G, B, Y, M, K, P, W, Pill_Days(TP, Journee))
                ' PTL_Pack_Qty is indexed column first and day second, the reverse of PTL_Matrix,
                ' so swapping the two indices here would write a different cell.
                PTL_Pack_Qty(Matrix_Col, Matrix_Jour) = x
            End If
            ' Column c and day d go to box CB_(c \ 4 + 1)_(c Mod 4 + 1)_(d + 1). For example,
            ' column 6 and day 2 give CB_2_3_3. Column 16 and days outside 0 to 7 match no case,
            ' so no box changes for them.
            Select Case Matrix_Col
                ' Columns 0 to 3 form group 1 of the boxes, and the column number in the box name
                ' is Matrix_Col + 1 within that group.
                Case 0
                    ' Matrix_Jour picks the last number of the box name, Matrix_Jour + 1. A day
                    ' outside 0 to 7 still has its lights and stored quantity changed above, even
                    ' though no box is updated.
                    Select Case Matrix_Jour
                        Case 0
                            ' Assigning Nothing here removes any icon left by an earlier call.
                            Form1.CB_1_1_1.Image = Img
                        Case 1
                            Form1.CB_1_1_2.Image = Img
                        Case 2
                            Form1.CB_1_1_3.Image = Img
                        Case 3
                            Form1.CB_1_1_4.Image = Img
                        Case 4
                            Form1.CB_1_1_5.Image = Img
                        Case 5
                            Form1.CB_1_1_6.Image = Img
                        Case 6
                            Form1.CB_1_1_7.Image = Img
                        Case 7
                            ' Day 7 is the eighth and last box of a column, CB_1_1_8.
                            Form1.CB_1_1_8.Image = Img
                    End Select
                ' Column 1 gives 1 \ 4 + 1 = 1 and 1 Mod 4 + 1 = 2, so its boxes are CB_1_2_n.
                Case 1
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_1_2_1.Image = Img
                        Case 1
                            Form1.CB_1_2_2.Image = Img
                        Case 2
                            Form1.CB_1_2_3.Image = Img
                        Case 3
                            Form1.CB_1_2_4.Image = Img
                        Case 4
                            Form1.CB_1_2_5.Image = Img
                        Case 5
                            ' Visual Basic names are not case sensitive, so Cb_1_2_6 refers to the
                            ' same member as CB_1_2_6.
                            Form1.Cb_1_2_6.Image = Img
                        Case 6
                            Form1.CB_1_2_7.Image = Img
                        Case 7
                            Form1.CB_1_2_8.Image = Img
                    End Select
                Case 2
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_1_3_1.Image = Img
                        Case 1
                            Form1.CB_1_3_2.Image = Img
                        Case 2
                            Form1.CB_1_3_3.Image = Img
                        Case 3
                            ' As with Cb_1_2_6, the lower case spelling makes no difference to
                            ' which control is set.
                            Form1.Cb_1_3_4.Image = Img
                        Case 4
                            Form1.CB_1_3_5.Image = Img
                        Case 5
                            Form1.CB_1_3_6.Image = Img
                        Case 6
                            Form1.CB_1_3_7.Image = Img
                        Case 7
                            Form1.CB_1_3_8.Image = Img
                    End Select
                ' Column 3 is the last column of group 1: 3 Mod 4 + 1 = 4.
                Case 3
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_1_4_1.Image = Img
                        Case 1
                            Form1.CB_1_4_2.Image = Img
                        Case 2
                            Form1.CB_1_4_3.Image = Img
                        Case 3
                            Form1.CB_1_4_4.Image = Img
                        Case 4
                            Form1.CB_1_4_5.Image = Img
                        Case 5
                            Form1.CB_1_4_6.Image = Img
                        Case 6
                            Form1.CB_1_4_7.Image = Img
                        Case 7
                            Form1.CB_1_4_8.Image = Img
                    End Select
                ' Column 4 starts group 2: 4 \ 4 + 1 = 2 and 4 Mod 4 + 1 = 1, giving CB_2_1_n.
                Case 4
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_2_1_1.Image = Img
                        Case 1
                            Form1.CB_2_1_2.Image = Img
                        Case 2
                            Form1.CB_2_1_3.Image = Img
                        Case 3
                            Form1.CB_2_1_4.Image = Img
                        Case 4
                            Form1.CB_2_1_5.Image = Img
                        Case 5
                            Form1.CB_2_1_6.Image = Img
                        Case 6
                            Form1.CB_2_1_7.Image = Img
                        Case 7
                            Form1.CB_2_1_8.Image = Img
                    End Select
                Case 5
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_2_2_1.Image = Img
                        Case 1
                            Form1.CB_2_2_2.Image = Img
                        Case 2
                            Form1.CB_2_2_3.Image = Img
                        Case 3
                            Form1.CB_2_2_4.Image = Img
                        Case 4
                            Form1.CB_2_2_5.Image = Img
                        Case 5
                            Form1.CB_2_2_6.Image = Img
                        Case 6
                            Form1.CB_2_2_7.Image = Img
                        Case 7
                            Form1.CB_2_2_8.Image = Img
                    End Select
                ' Column 6 gives 6 \ 4 + 1 = 2 and 6 Mod 4 + 1 = 3, so day 2 sets CB_2_3_3.
                Case 6
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_2_3_1.Image = Img
                        Case 1
                            Form1.CB_2_3_2.Image = Img
                        Case 2
                            Form1.CB_2_3_3.Image = Img
                        Case 3
                            Form1.CB_2_3_4.Image = Img
                        Case 4
                            Form1.CB_2_3_5.Image = Img
                        Case 5
                            Form1.CB_2_3_6.Image = Img
                        Case 6
                            Form1.CB_2_3_7.Image = Img
                        Case 7
                            Form1.CB_2_3_8.Image = Img
                    End Select
                ' Column 7 ends group 2, giving CB_2_4_n.
                Case 7
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_2_4_1.Image = Img
                        Case 1
                            Form1.CB_2_4_2.Image = Img
                        Case 2
                            Form1.CB_2_4_3.Image = Img
                        Case 3
                            Form1.CB_2_4_4.Image = Img
                        Case 4
                            Form1.CB_2_4_5.Image = Img
                        Case 5
                            Form1.CB_2_4_6.Image = Img
                        Case 6
                            Form1.CB_2_4_7.Image = Img
                        Case 7
                            Form1.CB_2_4_8.Image = Img
                    End Select
                ' Column 8 starts group 3, giving CB_3_1_n.
                Case 8
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_3_1_1.Image = Img
                        Case 1
                            Form1.CB_3_1_2.Image = Img
                        Case 2
                            Form1.CB_3_1_3.Image = Img
                        Case 3
                            Form1.CB_3_1_4.Image = Img
                        Case 4
                            Form1.CB_3_1_5.Image = Img
                        Case 5
                            Form1.CB_3_1_6.Image = Img
                        Case 6
                            Form1.CB_3_1_7.Image = Img
                        Case 7
                            Form1.CB_3_1_8.Image = Img
                    End Select
                Case 9
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_3_2_1.Image = Img
                        Case 1
                            Form1.CB_3_2_2.Image = Img
                        Case 2
                            Form1.CB_3_2_3.Image = Img
                        Case 3
                            Form1.CB_3_2_4.Image = Img
                        Case 4
                            Form1.CB_3_2_5.Image = Img
                        Case 5
                            Form1.CB_3_2_6.Image = Img
                        Case 6
                            Form1.CB_3_2_7.Image = Img
                        Case 7
                            Form1.CB_3_2_8.Image = Img
                    End Select
                Case 10
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_3_3_1.Image = Img
                        Case 1
                            Form1.CB_3_3_2.Image = Img
                        Case 2
                            Form1.CB_3_3_3.Image = Img
                        Case 3
                            Form1.CB_3_3_4.Image = Img
                        Case 4
                            Form1.CB_3_3_5.Image = Img
                        Case 5
                            Form1.CB_3_3_6.Image = Img
                        Case 6
                            Form1.CB_3_3_7.Image = Img
                        Case 7
                            Form1.CB_3_3_8.Image = Img
                    End Select
                ' Column 11 ends group 3: 11 \ 4 + 1 = 3 and 11 Mod 4 + 1 = 4.
                Case 11
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_3_4_1.Image = Img
                        Case 1
                            Form1.CB_3_4_2.Image = Img
                        Case 2
                            Form1.CB_3_4_3.Image = Img
                        Case 3
                            Form1.CB_3_4_4.Image = Img
                        Case 4
                            Form1.CB_3_4_5.Image = Img
                        Case 5
                            Form1.CB_3_4_6.Image = Img
                        Case 6
                            Form1.CB_3_4_7.Image = Img
                        Case 7
                            Form1.CB_3_4_8.Image = Img
                    End Select
                ' Column 12 starts group 4, giving CB_4_1_n.
                Case 12
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_4_1_1.Image = Img
                        Case 1
                            Form1.CB_4_1_2.Image = Img
                        Case 2
                            Form1.CB_4_1_3.Image = Img
                        Case 3
                            Form1.CB_4_1_4.Image = Img
                        Case 4
                            Form1.CB_4_1_5.Image = Img
                        Case 5
                            Form1.CB_4_1_6.Image = Img
                        Case 6
                            Form1.CB_4_1_7.Image = Img
                        Case 7
                            Form1.CB_4_1_8.Image = Img
                    End Select
                Case 13
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_4_2_1.Image = Img
                        Case 1
                            Form1.CB_4_2_2.Image = Img
                        Case 2
                            Form1.CB_4_2_3.Image = Img
                        Case 3
                            Form1.CB_4_2_4.Image = Img
                        Case 4
                            Form1.CB_4_2_5.Image = Img
                        Case 5
                            Form1.CB_4_2_6.Image = Img
                        Case 6
                            Form1.CB_4_2_7.Image = Img
                        Case 7
                            Form1.CB_4_2_8.Image = Img
                    End Select
                Case 14
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_4_3_1.Image = Img
                        Case 1
                            Form1.CB_4_3_2.Image = Img
                        Case 2
                            Form1.CB_4_3_3.Image = Img
                        Case 3
                            Form1.CB_4_3_4.Image = Img
                        Case 4
                            Form1.CB_4_3_5.Image = Img
                        Case 5
                            Form1.CB_4_3_6.Image = Img
                        Case 6
                            Form1.CB_4_3_7.Image = Img
                        Case 7
                            Form1.CB_4_3_8.Image = Img
                    End Select
                ' Column 15 is the last box column, giving CB_4_4_n.
                Case 15
                    Select Case Matrix_Jour
                        Case 0
                            Form1.CB_4_4_1.Image = Img
                        Case 1
                            Form1.CB_4_4_2.Image = Img
                        Case 2
                            Form1.CB_4_4_3.Image = Img
                        Case 3
                            Form1.CB_4_4_4.Image = Img
                        Case 4
                            Form1.CB_4_4_5.Image = Img
                        Case 5
                            Form1.CB_4_4_6.Image = Img
                        Case 6
                            Form1.CB_4_4_7.Image = Img
                        Case 7
                            Form1.CB_4_4_8.Image = Img
                    End Select
            End Select
        End If
    End Sub

End Module
