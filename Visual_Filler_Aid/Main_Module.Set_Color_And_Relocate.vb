Imports MySql.Data.MySqlClient, System.Data.SQLite, Microsoft.VisualBasic.Interaction, System.Text.RegularExpressions, System.IO, System.IO.Ports, System.Threading, System.Math, System.ComponentModel, System.Net, System.Runtime.InteropServices, Common_Tasks

Partial Module Main_Module

    ''' <summary>
    ''' Handles exactly one row of one tray: group box GB_&lt;TP&gt;_&lt;Row&gt; and its eight cell
    ''' check boxes CB_&lt;TP&gt;_&lt;Row&gt;_1 to _8. Covering a whole tray takes four calls, one
    ''' per row. It sets control properties directly, so it has to run on the UI thread like any
    ''' other Windows Forms control update.
    ''' </summary>
    Public Sub Set_Color_And_Relocate(ByVal TP As Integer, ByVal Row As Integer, ByVal Labels_28_or_32 As String,
                                                ByVal Col As Color)
        ' Only TP values 1 to 4 are handled. Any other value, including 0 or a negative number,
        ' falls through every Case and returns without changing anything or raising an error.
        Select Case TP
            ' Tray 1 does not use one step order for all its rows. Rows 1 and 3 call Relocate
            ' before colouring, and rows 2 and 4 colour first. Each Relocate call is a separate
            ' statement, so an exception from any of them ends the branch. In rows 1 and 3 the row
            ' then keeps its old colour. In rows 2 and 4 the new colour is already on screen while
            ' some cells have not moved.
            Case 1
                ' Row is limited to 1 to 4 in the same way. An out-of-range row is ignored
                ' silently, so a bad index shows up only as a row that never moves or changes
                ' colour.
                Select Case Row
                    ' Each Row branch in every tray makes exactly eight Relocate calls, one per
                    ' cell. When Col is set it also makes nine BackColor assignments: the group
                    ' box plus its eight cells. One call therefore touches at most nine controls
                    ' and never reaches a control of another row or tray.
                    Case 1
                        ' The position index counts down as the cell number rises: cell n gets 8 -
                        ' n. For example, CB_1_1_1 gets 7 and CB_1_1_8 gets 0. Every row in every
                        ' tray uses this same mapping, so a change to the order has to be repeated
                        ' in all sixteen branches. Labels_28_or_32 is passed to Relocate unchanged
                        ' and is not checked here.
                        Relocate(Form1.CB_1_1_1, Labels_28_or_32, 7)
                        ' Worked value: cell 2 gives 8 - 2 = 6. The index is a literal in each
                        ' call and is not computed from the cell number. The mapping stays
                        ' consistent only while every line keeps the same literal for the same
                        ' cell number.
                        Relocate(Form1.CB_1_1_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_1_1_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_1_1_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_1_1_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_1_1_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_1_1_7, Labels_28_or_32, 1)
                        ' The group box GB_1_1 is never passed to Relocate. Only its eight cells
                        ' are repositioned, and the group box takes part only in the colour step
                        ' below.
                        Relocate(Form1.CB_1_1_8, Labels_28_or_32, 0)

                        ' Col = Nothing compares against the default Color value. A caller can
                        ' pass Nothing to reposition a row while keeping its current colours.
                        If Col <> Nothing Then
                            ' The group box gets the same colour as its cells, so the whole row
                            ' reads as one block on screen.
                            Form1.GB_1_1.BackColor = Col
                            ' Colons put three assignments on each line, so these three lines
                            ' together assign all eight cells exactly once. Every cell gets Col
                            ' explicitly rather than inheriting the group box colour as an unset
                            ' Windows Forms BackColor would. A later change to the group box
                            ' colour alone would therefore not recolour the cells.
                            Form1.CB_1_1_1.BackColor = Col : Form1.CB_1_1_2.BackColor = Col : Form1.CB_1_1_3.BackColor = Col
                            Form1.CB_1_1_4.BackColor = Col : Form1.CB_1_1_5.BackColor = Col : Form1.CB_1_1_6.BackColor = Col
                            Form1.CB_1_1_7.BackColor = Col : Form1.CB_1_1_8.BackColor = Col
                        End If
                    ' In this branch the colour is set before Relocate, while rows 1 and 3 of tray
                    ' 1 relocate first. The two steps write separate properties in this method.
                    Case 2
                        ' Row 2 of tray 1 repeats row 1 with GB_1_2 and CB_1_2_1 to CB_1_2_8. Only
                        ' the default Color value skips this block. Color.Transparent is a named
                        ' known colour and does not equal the default, so passing it still
                        ' recolours the row.
                        If Col <> Nothing Then
                            Form1.GB_1_2.BackColor = Col
                            Form1.CB_1_2_1.BackColor = Col : Form1.CB_1_2_2.BackColor = Col : Form1.CB_1_2_3.BackColor = Col
                            ' Visual Basic matches identifiers without regard to case, so Cb_1_2_6
                            ' here and in the Relocate call below names the same Form1 member as
                            ' CB_1_2_6 would.
                            Form1.CB_1_2_4.BackColor = Col : Form1.CB_1_2_5.BackColor = Col : Form1.Cb_1_2_6.BackColor = Col
                            Form1.CB_1_2_7.BackColor = Col : Form1.CB_1_2_8.BackColor = Col
                        End If
                        ' These eight calls only reposition cells. Example: TP = 1, Row = 2 and
                        ' Col = Nothing skip the block above and run just these calls, from
                        ' CB_1_2_1 with 7 through CB_1_2_8 with 0.
                        Relocate(Form1.CB_1_2_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_1_2_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_1_2_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_1_2_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_1_2_5, Labels_28_or_32, 3)
                        Relocate(Form1.Cb_1_2_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_1_2_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_1_2_8, Labels_28_or_32, 0)
                    ' Row 3 goes back to the relocate-then-colour order of row 1.
                    Case 3
                        ' Same 7-to-0 mapping as row 1. The cell-4 control is spelled Cb_1_3_4
                        ' here, and that spelling has to match the control name on Form1.
                        Relocate(Form1.CB_1_3_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_1_3_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_1_3_3, Labels_28_or_32, 5)
                        Relocate(Form1.Cb_1_3_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_1_3_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_1_3_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_1_3_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_1_3_8, Labels_28_or_32, 0)

                        ' Colouring here runs only after all eight Relocate calls have returned,
                        ' so the cells already sit at their new positions when their BackColor
                        ' changes.
                        If Col <> Nothing Then
                            Form1.GB_1_3.BackColor = Col
                            Form1.CB_1_3_1.BackColor = Col : Form1.CB_1_3_2.BackColor = Col : Form1.CB_1_3_3.BackColor = Col
                            Form1.Cb_1_3_4.BackColor = Col : Form1.CB_1_3_5.BackColor = Col : Form1.CB_1_3_6.BackColor = Col
                            Form1.CB_1_3_7.BackColor = Col : Form1.CB_1_3_8.BackColor = Col
                        End If
                    ' Row 4 closes tray 1 and uses the colour-first order of row 2. A Row value of
                    ' 5 or more matches none of these branches and leaves the tray untouched.
                    Case 4
                        If Col <> Nothing Then
                            Form1.GB_1_4.BackColor = Col
                            Form1.CB_1_4_1.BackColor = Col : Form1.CB_1_4_2.BackColor = Col : Form1.CB_1_4_3.BackColor = Col
                            Form1.CB_1_4_4.BackColor = Col : Form1.CB_1_4_5.BackColor = Col : Form1.CB_1_4_6.BackColor = Col
                            Form1.CB_1_4_7.BackColor = Col : Form1.CB_1_4_8.BackColor = Col
                        End If
                        ' Cell 1 gets index 7 here as in every other row, so cells in the same
                        ' column of different rows receive the same index. Relocate gets no TP or
                        ' Row argument. The row is told apart only by which controls are passed to
                        ' it.
                        Relocate(Form1.CB_1_4_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_1_4_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_1_4_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_1_4_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_1_4_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_1_4_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_1_4_7, Labels_28_or_32, 1)
                        ' After the last cell of row 4, control leaves both Select blocks and the
                        ' method ends. Nothing reports which branch ran, so a caller cannot tell a
                        ' handled row from an ignored TP or Row.
                        Relocate(Form1.CB_1_4_8, Labels_28_or_32, 0)
                End Select
            ' Tray 2 repeats the tray 1 layout with GB_2_<Row> and CB_2_<Row>_<n>. For example, TP
            ' = 2 and Row = 3 colours GB_2_3, gives CB_2_3_1 index 7, and gives CB_2_3_8 index 0.
            Case 2
                ' All four rows of tray 2 use one order, colour first and then relocate, unlike
                ' tray 1.
                Select Case Row
                    ' Row 1 of tray 2 touches only GB_2_1 and CB_2_1_1 to CB_2_1_8.
                    Case 1
                        If Col <> Nothing Then
                            Form1.GB_2_1.BackColor = Col
                            Form1.CB_2_1_1.BackColor = Col : Form1.CB_2_1_2.BackColor = Col : Form1.CB_2_1_3.BackColor = Col
                            Form1.CB_2_1_4.BackColor = Col : Form1.CB_2_1_5.BackColor = Col : Form1.CB_2_1_6.BackColor = Col
                            Form1.CB_2_1_7.BackColor = Col : Form1.CB_2_1_8.BackColor = Col
                        End If
                        ' Labels_28_or_32 reaches all eight calls as the same string, so every
                        ' cell in one row is relocated for the same label layout. One call cannot
                        ' give different cells of a row different layouts.
                        Relocate(Form1.CB_2_1_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_2_1_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_2_1_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_2_1_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_2_1_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_2_1_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_2_1_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_2_1_8, Labels_28_or_32, 0)
                    ' Worked example: TP = 2, Row = 2 and Col = Color.Red set nine BackColor
                    ' values to red. The branch then passes CB_2_2_1 to CB_2_2_8 to Relocate with
                    ' indexes 7 down to 0.
                    Case 2
                        If Col <> Nothing Then
                            Form1.GB_2_2.BackColor = Col
                            Form1.CB_2_2_1.BackColor = Col : Form1.CB_2_2_2.BackColor = Col : Form1.CB_2_2_3.BackColor = Col
                            Form1.CB_2_2_4.BackColor = Col : Form1.CB_2_2_5.BackColor = Col : Form1.CB_2_2_6.BackColor = Col
                            Form1.CB_2_2_7.BackColor = Col : Form1.CB_2_2_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_2_2_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_2_2_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_2_2_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_2_2_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_2_2_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_2_2_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_2_2_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_2_2_8, Labels_28_or_32, 0)
                    ' Row 3 of tray 2 uses GB_2_3 and CB_2_3_1 to CB_2_3_8 and has the same two
                    ' steps as the rows around it.
                    Case 3
                        If Col <> Nothing Then
                            Form1.GB_2_3.BackColor = Col
                            Form1.CB_2_3_1.BackColor = Col : Form1.CB_2_3_2.BackColor = Col : Form1.CB_2_3_3.BackColor = Col
                            Form1.CB_2_3_4.BackColor = Col : Form1.CB_2_3_5.BackColor = Col : Form1.CB_2_3_6.BackColor = Col
                            Form1.CB_2_3_7.BackColor = Col : Form1.CB_2_3_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_2_3_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_2_3_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_2_3_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_2_3_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_2_3_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_2_3_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_2_3_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_2_3_8, Labels_28_or_32, 0)
                    ' With Col = Nothing, the group box and cells of this row keep whatever colour
                    ' an earlier call or the designer gave them. Only their positions are updated.
                    Case 4
                        If Col <> Nothing Then
                            Form1.GB_2_4.BackColor = Col
                            Form1.CB_2_4_1.BackColor = Col : Form1.CB_2_4_2.BackColor = Col : Form1.CB_2_4_3.BackColor = Col
                            Form1.CB_2_4_4.BackColor = Col : Form1.CB_2_4_5.BackColor = Col : Form1.CB_2_4_6.BackColor = Col
                            Form1.CB_2_4_7.BackColor = Col : Form1.CB_2_4_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_2_4_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_2_4_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_2_4_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_2_4_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_2_4_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_2_4_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_2_4_7, Labels_28_or_32, 1)
                        ' The last cell of tray 2 row 4 gets index 0. The method then returns
                        ' without looking at any other tray.
                        Relocate(Form1.CB_2_4_8, Labels_28_or_32, 0)
                End Select
            ' Tray 3 follows the same pattern: colour first when Col is set, then the eight cells
            ' with indexes 7 down to 0.
            Case 3
                ' The four rows of tray 3 use the same order and consistent capitalisation. The
                ' branches differ only in the row digit inside the GB_3_ and CB_3_ names.
                Select Case Row
                    Case 1
                        If Col <> Nothing Then
                            Form1.GB_3_1.BackColor = Col
                            Form1.CB_3_1_1.BackColor = Col : Form1.CB_3_1_2.BackColor = Col : Form1.CB_3_1_3.BackColor = Col
                            Form1.CB_3_1_4.BackColor = Col : Form1.CB_3_1_5.BackColor = Col : Form1.CB_3_1_6.BackColor = Col
                            Form1.CB_3_1_7.BackColor = Col : Form1.CB_3_1_8.BackColor = Col
                        End If
                        ' Example: CB_3_1_5 gets 8 - 5 = 3, the same value CB_1_1_5 gets in tray
                        ' 1.
                        Relocate(Form1.CB_3_1_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_3_1_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_3_1_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_3_1_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_3_1_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_3_1_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_3_1_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_3_1_8, Labels_28_or_32, 0)
                    Case 2
                        If Col <> Nothing Then
                            Form1.GB_3_2.BackColor = Col
                            Form1.CB_3_2_1.BackColor = Col : Form1.CB_3_2_2.BackColor = Col : Form1.CB_3_2_3.BackColor = Col
                            Form1.CB_3_2_4.BackColor = Col : Form1.CB_3_2_5.BackColor = Col : Form1.CB_3_2_6.BackColor = Col
                            Form1.CB_3_2_7.BackColor = Col : Form1.CB_3_2_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_3_2_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_3_2_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_3_2_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_3_2_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_3_2_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_3_2_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_3_2_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_3_2_8, Labels_28_or_32, 0)
                    ' Row 3 of tray 3 uses GB_3_3 and CB_3_3_1 to CB_3_3_8.
                    Case 3
                        If Col <> Nothing Then
                            Form1.GB_3_3.BackColor = Col
                            Form1.CB_3_3_1.BackColor = Col : Form1.CB_3_3_2.BackColor = Col : Form1.CB_3_3_3.BackColor = Col
                            Form1.CB_3_3_4.BackColor = Col : Form1.CB_3_3_5.BackColor = Col : Form1.CB_3_3_6.BackColor = Col
                            Form1.CB_3_3_7.BackColor = Col : Form1.CB_3_3_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_3_3_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_3_3_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_3_3_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_3_3_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_3_3_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_3_3_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_3_3_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_3_3_8, Labels_28_or_32, 0)
                    ' Row 4 of tray 3 is the last row of this tray. Row values outside 1 to 4 fall
                    ' past it with no effect.
                    Case 4
                        If Col <> Nothing Then
                            Form1.GB_3_4.BackColor = Col
                            Form1.CB_3_4_1.BackColor = Col : Form1.CB_3_4_2.BackColor = Col : Form1.CB_3_4_3.BackColor = Col
                            Form1.CB_3_4_4.BackColor = Col : Form1.CB_3_4_5.BackColor = Col : Form1.CB_3_4_6.BackColor = Col
                            Form1.CB_3_4_7.BackColor = Col : Form1.CB_3_4_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_3_4_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_3_4_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_3_4_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_3_4_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_3_4_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_3_4_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_3_4_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_3_4_8, Labels_28_or_32, 0)
                End Select
            ' Tray 4 is the last tray handled. Adding a fifth tray needs its own Case block here,
            ' because the controls are referenced by name and not looked up from TP and Row.
            Case 4
                ' Tray 4 uses the colour-first order in all four rows, like trays 2 and 3.
                Select Case Row
                    Case 1
                        ' The colour for GB_4_1 and its cells comes only from Col. No colour is
                        ' read back from the controls, so two calls with different colours leave
                        ' the second colour in place.
                        If Col <> Nothing Then
                            Form1.GB_4_1.BackColor = Col
                            Form1.CB_4_1_1.BackColor = Col : Form1.CB_4_1_2.BackColor = Col : Form1.CB_4_1_3.BackColor = Col
                            Form1.CB_4_1_4.BackColor = Col : Form1.CB_4_1_5.BackColor = Col : Form1.CB_4_1_6.BackColor = Col
                            Form1.CB_4_1_7.BackColor = Col : Form1.CB_4_1_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_4_1_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_4_1_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_4_1_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_4_1_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_4_1_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_4_1_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_4_1_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_4_1_8, Labels_28_or_32, 0)
                    Case 2
                        If Col <> Nothing Then
                            Form1.GB_4_2.BackColor = Col
                            Form1.CB_4_2_1.BackColor = Col : Form1.CB_4_2_2.BackColor = Col : Form1.CB_4_2_3.BackColor = Col
                            Form1.CB_4_2_4.BackColor = Col : Form1.CB_4_2_5.BackColor = Col : Form1.CB_4_2_6.BackColor = Col
                            Form1.CB_4_2_7.BackColor = Col : Form1.CB_4_2_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_4_2_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_4_2_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_4_2_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_4_2_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_4_2_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_4_2_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_4_2_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_4_2_8, Labels_28_or_32, 0)
                    ' Row 3 of tray 4 uses GB_4_3 and CB_4_3_1 to CB_4_3_8, and the indexes run 7
                    ' down to 0 as in every other row.
                    Case 3
                        If Col <> Nothing Then
                            Form1.GB_4_3.BackColor = Col
                            Form1.CB_4_3_1.BackColor = Col : Form1.CB_4_3_2.BackColor = Col : Form1.CB_4_3_3.BackColor = Col
                            Form1.CB_4_3_4.BackColor = Col : Form1.CB_4_3_5.BackColor = Col : Form1.CB_4_3_6.BackColor = Col
                            Form1.CB_4_3_7.BackColor = Col : Form1.CB_4_3_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_4_3_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_4_3_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_4_3_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_4_3_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_4_3_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_4_3_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_4_3_7, Labels_28_or_32, 1)
                        Relocate(Form1.CB_4_3_8, Labels_28_or_32, 0)
                    ' Worked example: TP = 4, Row = 4 and Col = Nothing skip this block entirely.
                    ' The branch then makes the eight calls below, from CB_4_4_1 with 7 through
                    ' CB_4_4_8 with 0.
                    Case 4
                        If Col <> Nothing Then
                            Form1.GB_4_4.BackColor = Col
                            Form1.CB_4_4_1.BackColor = Col : Form1.CB_4_4_2.BackColor = Col : Form1.CB_4_4_3.BackColor = Col
                            Form1.CB_4_4_4.BackColor = Col : Form1.CB_4_4_5.BackColor = Col : Form1.CB_4_4_6.BackColor = Col
                            Form1.CB_4_4_7.BackColor = Col : Form1.CB_4_4_8.BackColor = Col
                        End If
                        Relocate(Form1.CB_4_4_1, Labels_28_or_32, 7)
                        Relocate(Form1.CB_4_4_2, Labels_28_or_32, 6)
                        Relocate(Form1.CB_4_4_3, Labels_28_or_32, 5)
                        Relocate(Form1.CB_4_4_4, Labels_28_or_32, 4)
                        Relocate(Form1.CB_4_4_5, Labels_28_or_32, 3)
                        Relocate(Form1.CB_4_4_6, Labels_28_or_32, 2)
                        Relocate(Form1.CB_4_4_7, Labels_28_or_32, 1)
                        ' This is the last of 128 Relocate call sites, sixteen rows of eight. A
                        ' single call of this method reaches exactly eight of them, or none when
                        ' TP or Row is out of range.
                        Relocate(Form1.CB_4_4_8, Labels_28_or_32, 0)
                End Select
        End Select
    End Sub

End Module
