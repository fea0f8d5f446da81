' Keeps the field editor controls and the five layout grids in step. Selecting a row in any grid
' loads that field's info, font, justification, format, width, position and text into the editor,
' and editing a control writes the new value back into the selected row of the current tab's grid,
' then redraws. TabControl1.SelectedIndex picks the grid: 0 is dgvTopHD, 1 and 2 are HeaderGrid1
' and HeaderGrid2, 3 is dgvBlist and 4 is PrintGrid. On the two header tabs, horizontal position
' is edited as the boundary between neighbouring cells, so widths change in pairs. Buttons also
' start a new field, copy the set named in FilterName under a new set number in one transaction,
' and delete a set.
Imports MySql.Data.MySqlClient
Imports Common.Tables_Def
Imports Common.Printer
Imports Common.Forms


Partial Public Class Form1
    Inherits Form

#Region "Top Gridview"
    ''' <summary>
    ''' Fills the editor from the selected row of dgv, or resets the editor to add mode when no
    ''' single row is selected.
    ''' </summary>
    Sub Row_Selected(ByVal dgv As DataGridView)
        ' Every editor control is filled between Remove_Format_Handlers and Add_Format_Handlers,
        ' so any new assignment to a control belongs inside that pair.
        Remove_Format_Handlers()

        ' Anything other than exactly one selected row, including zero or several, gives a blank
        ' editor with the numeric X box shown and but_Add visible. LocY is hidden on tabs 1 and 2,
        ' where only X is edited.
        If dgv.SelectedRows.Count <> 1 Then
            LeftBtn.Visible = False
            RightBtn.Visible = False
            cbo_Info.SelectedIndex = -1
            tb_Text.Text = ""
            Num_Locx.Value = 0
            Num_LocY.Value = 0
            Num_Locx.Visible = True
            Txt_Locx.Visible = True
            If TabControl1.SelectedIndex = 1 Or TabControl1.SelectedIndex = 2 Then
                Num_LocY.Visible = False
                Txt_Locy.Visible = False
            Else
                Num_LocY.Visible = True
                Txt_Locy.Visible = True
            End If
            HScrollBar1.Visible = False
            VScrollBar1.Visible = False
            but_Add.Visible = True
            cbo_Info.Enabled = True
            New_Field.Visible = False
        Else
            ' Move buttons are only offered in grids whose name contains "HDR", and never for rows
            ' whose info is RXPM, RXSP or RXHS.
            If dgv.Name.ToString.ToUpper.Contains("HDR") Then
                If dgv.SelectedRows(0).Cells(C_Info).Value = "RXPM" Or dgv.SelectedRows(0).Cells(C_Info).Value = "RXSP" Or dgv.SelectedRows(0).Cells(C_Info).Value = "RXHS" Then
                    LeftBtn.Visible = False
                    RightBtn.Visible = False
                Else
                    LeftBtn.Visible = True
                    RightBtn.Visible = True
                End If
            Else
                LeftBtn.Visible = False
                RightBtn.Visible = False
            End If
            ' For an existing field the numeric position boxes are hidden and the scroll bars
            ' drive the position instead.
            Num_Locx.Visible = False
            Num_LocY.Visible = False
            Txt_Locx.Visible = False
            Txt_Locy.Visible = False

            ' Scroll bar visibility: tabs 1 and 2 get horizontal only; LEFT or RIGHT gets both;
            ' BOX gets neither; any other justification gets vertical only, so CENTER on tab 0
            ' shows just VScrollBar1.
            If TabControl1.SelectedIndex = 1 Or TabControl1.SelectedIndex = 2 Then
                HScrollBar1.Visible = True
                VScrollBar1.Visible = False
            ElseIf dgv.Rows(dgv.SelectedRows(0).Index).Cells(C_Justify).Value = "LEFT" _
                        Or dgv.Rows(dgv.SelectedRows(0).Index).Cells(C_Justify).Value = "RIGHT" Then
                HScrollBar1.Visible = True
                VScrollBar1.Visible = True
            ElseIf dgv.Rows(dgv.SelectedRows(0).Index).Cells(C_Justify).Value = "BOX" Then
                HScrollBar1.Visible = False
                VScrollBar1.Visible = False
            Else
                HScrollBar1.Visible = False
                VScrollBar1.Visible = True
            End If
            but_Add.Visible = False
            New_Field.Visible = True
            Dim selindex As Integer
            selindex = dgv.SelectedRows(0).Index
            Try
                ' The combo is enabled only long enough to take the row's info. Its change handler
                ' is called directly so the dependent controls follow, and the combo is then
                ' locked so an existing field's info cannot be changed here.
                cbo_Info.Enabled = True
                cbo_Info.Text = dgv.Rows(selindex).Cells(C_Info).Value
                cbo_Info_SelectedIndexChanged(Me, Nothing)
                cbo_Info.Enabled = False
            Catch ex As Exception

            End Try

            ' At the grid ends, the first row loses Left and the last row loses Right. An RXAM row
            ' in the last four rows also loses Right: with 6 rows, RowCount - 4 is 2, so RXAM at
            ' index 2, 3 or 4 has no Right button.
            If dgv.Name.ToString.ToUpper.Contains("HDR") Then
                If selindex = 0 Then
                    LeftBtn.Visible = False
                ElseIf selindex = (dgv.RowCount - 1) Then
                    RightBtn.Visible = False
                ElseIf dgv.SelectedRows(0).Cells(C_Info).Value = "RXAM" And selindex >= dgv.RowCount - 4 Then

                    RightBtn.Visible = False
                End If
            End If
            Try
                ' The font name is loaded before the format. Setting it can fire
                ' cb_FontName_SelectedIndexChanged, which rebuilds the format list and selects
                ' item 0, so the format must be applied afterwards.
                cb_FontName.Text = dgv.Rows(selindex).Cells(C_Font_Nm).Value
            Catch ex As Exception

            End Try
            ' Each cell has its own Try, so an empty or unconvertible value leaves only that
            ' control unchanged and the remaining values still load.
            Try
                cb_FontStyle.Text = dgv.Rows(selindex).Cells(C_Font_St).Value
            Catch ex As Exception

            End Try
            Try
                cb_Justify.Text = dgv.Rows(selindex).Cells(C_Justify).Value
            Catch ex As Exception

            End Try
            Try
                ' CInt of an empty cell, or a value outside the control's Minimum..Maximum, throws
                ' here and the previous value stays.
                Num_FontSize.Value = CInt(dgv.Rows(selindex).Cells(C_Font_Sz).Value)
            Catch ex As Exception

            End Try
            Try
                Num_Max_Wdth.Value = CInt(dgv.Rows(selindex).Cells(C_MaxWidth).Value)
            Catch ex As Exception

            End Try
            Try
                ' The scroll bar is set from the numeric box so both show the same position.
                Num_Locx.Value = CInt(dgv.Rows(selindex).Cells(LocXColumn).Value)
                HScrollBar1.Value = Num_Locx.Value
            Catch
            End Try
            Try
                Num_LocY.Value = CInt(dgv.Rows(selindex).Cells(LocYColumn).Value)
                VScrollBar1.Value = Num_LocY.Value
            Catch
            End Try

            Try
                tb_Text.Text = dgv.Rows(selindex).Cells(C_Texte).Value
            Catch ex As Exception

            End Try
            Try
                ' Date-type fields store a format code rather than the shown text. The loop finds
                ' the index i whose Date_Format_Code equals the stored value, so Date_Format_List
                ' and Date_Format_Code must line up index by index. If no code matches, the combo
                ' keeps its earlier selection.
                If cbo_Info.Text.Contains("DATE") Or cbo_Info.Text = "EXPIRY" Or cbo_Info.Text = "PATIENTBIRTH" Or cbo_Info.Text = "DAY" Then
                    For i As Integer = 0 To Date_Format_List.Count - 1
                        If dgv.Rows(selindex).Cells(C_Format).Value = Date_Format_Code(i) Then
                            cb_format.SelectedIndex = i
                        End If
                    Next
                Else
                    cb_format.Text = dgv.Rows(selindex).Cells(C_Format).Value
                End If

            Catch ex As Exception

            End Try

            ' TP fields always get a fixed width of 60 that cannot be edited.
            If cbo_Info.Text = "TP" Then
                Num_Max_Wdth.Value = 60
                Num_Max_Wdth.Enabled = False
            Else
                Num_Max_Wdth.Enabled = True
            End If
        End If
        Add_Format_Handlers()

    End Sub

    ''' <summary>
    ''' Each grid's selection change goes through Row_Selected, with the grid passed in.
    ''' </summary>
    Private Sub dgvTopHD_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvTopHD.SelectionChanged
        Row_Selected(dgvTopHD)
    End Sub
    Private Sub dgvHdr1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderGrid1.SelectionChanged
        Row_Selected(HeaderGrid1)

    End Sub
    Private Sub dgvHdr2_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderGrid2.SelectionChanged
        Row_Selected(HeaderGrid2)

    End Sub
    Private Sub dgvBlist_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvBlist.SelectionChanged
        Row_Selected(dgvBlist)
    End Sub
    Private Sub dgvPRN_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintGrid.SelectionChanged
        Row_Selected(PrintGrid)
    End Sub
    ''' <summary>
    ''' Writes one value into column Cell_No of the selected row in the current tab's grid. A
    ''' ValueInt of zero or more is stored as a number; otherwise ValueChar is stored, so text
    ''' callers pass -1. This also means a negative integer cannot be written through here. Nothing
    ''' happens unless exactly one row is selected.
    ''' </summary>
    Public Sub Change_Info_In_Cell(Cell_No As Integer, ValueInt As Integer, ValueChar As String)
        Dim idx As Integer

        Select Case TabControl1.SelectedIndex
            Case 0
                If dgvTopHD.SelectedRows.Count = 1 Then
                    If dgvTopHD.SelectedRows.Count = 1 Then
                        idx = dgvTopHD.SelectedRows(0).Index
                        If ValueInt >= 0 Then
                            dgvTopHD.Rows(idx).Cells(Cell_No).Value = ValueInt
                        Else
                            dgvTopHD.Rows(idx).Cells(Cell_No).Value = ValueChar
                        End If
                        Redraw_Top_Hdr(Me, Nothing)
                    End If
                End If
            Case 1
                If HeaderGrid1.SelectedRows.Count = 1 Then
                    idx = HeaderGrid1.SelectedRows(0).Index
                    If ValueInt >= 0 Then
                        HeaderGrid1.Rows(idx).Cells(Cell_No).Value = ValueInt
                    Else
                        HeaderGrid1.Rows(idx).Cells(Cell_No).Value = ValueChar
                    End If

                    ' Header grids are repositioned after the write and before the redraw.
                    Reposition_Grid(HeaderGrid1, -1)
                    Redraw_Top_Grid(Me, Nothing)
                End If
            Case 2
                If HeaderGrid2.SelectedRows.Count = 1 Then
                    idx = HeaderGrid2.SelectedRows(0).Index
                    If ValueInt >= 0 Then
                        HeaderGrid2.Rows(idx).Cells(Cell_No).Value = ValueInt
                    Else
                        HeaderGrid2.Rows(idx).Cells(Cell_No).Value = ValueChar
                    End If

                    Reposition_Grid(HeaderGrid2, -1)
                    Redraw_Top_Grid(Me, Nothing)
                End If
            Case 3
                If dgvBlist.SelectedRows.Count = 1 Then
                    idx = dgvBlist.SelectedRows(0).Index
                    If ValueInt >= 0 Then
                        dgvBlist.Rows(idx).Cells(Cell_No).Value = ValueInt
                    Else
                        dgvBlist.Rows(idx).Cells(Cell_No).Value = ValueChar
                    End If
                    ' Tabs 3 and 4 both redraw through Redraw_Blisters.
                    Redraw_Blisters(Me, Nothing)
                End If

            Case 4
                If PrintGrid.SelectedRows.Count = 1 Then
                    idx = PrintGrid.SelectedRows(0).Index
                    If ValueInt >= 0 Then
                        PrintGrid.Rows(idx).Cells(Cell_No).Value = ValueInt
                    Else
                        PrintGrid.Rows(idx).Cells(Cell_No).Value = ValueChar
                    End If
                    Redraw_Blisters(Me, Nothing)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' On the header tabs, ValueInt is the new X of the selected cell. Only the first cell's LocX
    ''' is written directly. For any other cell the shift moves width from one neighbour to the
    ''' other, so the two widths keep the same sum, and the grid is then repositioned.
    ''' </summary>
    Public Sub Change_Cell_Width(ValueInt As Integer)
        Dim idx, MX As Integer
        Dim dgc As DataGridViewCell

        Select Case TabControl1.SelectedIndex
            Case 1
                If HeaderGrid1.SelectedRows.Count = 1 Then
                    idx = HeaderGrid1.SelectedRows(0).Index

                    ' MX is the cell's current X, and MX - ValueInt is the size of the shift,
                    ' positive for a move left.
                    MX = HeaderGrid1.Rows(idx).Cells(LocXColumn).Value
                    If idx = 0 Then
                        HeaderGrid1.Rows(idx).Cells(LocXColumn).Value = ValueInt
                    ElseIf MX > ValueInt Then

                        ' A move to the left is refused when it would leave the preceding cell's
                        ' width below 10.
                        If HeaderGrid1.Rows(idx - 1).Cells(C_MaxWidth).Value - (MX - ValueInt) < 10 Then
                            MsgBox("Can't move Left, Preceding Cell must be at least of size 10")
                        Else
                            dgc = HeaderGrid1.Rows(idx - 1).Cells(C_MaxWidth)
                            dgc.Value = dgc.Value - (MX - ValueInt)
                            dgc = HeaderGrid1.Rows(idx).Cells(C_MaxWidth)
                            dgc.Value = dgc.Value + (MX - ValueInt)
                        End If
                    ElseIf ValueInt > MX And HeaderGrid1.Rows(idx).Cells(C_MaxWidth).Value + (MX - ValueInt) < 10 Then
                        MsgBox("Can't move Right, Cell must be at least of size 10")
                    Else

                        ' An accepted move right: MX 100 to 110 turns a previous width of 50 into
                        ' 60 and the cell's own 50 into 40.
                        dgc = HeaderGrid1.Rows(idx - 1).Cells(C_MaxWidth)
                        dgc.Value = dgc.Value - (MX - ValueInt)
                        dgc = HeaderGrid1.Rows(idx).Cells(C_MaxWidth)
                        dgc.Value = dgc.Value + (MX - ValueInt)
                    End If
                    Reposition_Grid(HeaderGrid1, -1)
                    Redraw_Top_Grid(Me, Nothing)
                End If
            Case 2
                If HeaderGrid2.SelectedRows.Count = 1 Then
                    idx = HeaderGrid2.SelectedRows(0).Index

                    MX = HeaderGrid2.Rows(idx).Cells(LocXColumn).Value
                    If idx = 0 Then
                        HeaderGrid2.Rows(idx).Cells(LocXColumn).Value = ValueInt
                    ElseIf MX > ValueInt Then
                        If HeaderGrid2.Rows(idx - 1).Cells(C_MaxWidth).Value - (MX - ValueInt) < 10 Then
                            MsgBox("Can't move Left, Preceding Cell must be at least of size 10")
                        Else
                            dgc = HeaderGrid2.Rows(idx - 1).Cells(C_MaxWidth)
                            dgc.Value = dgc.Value - (MX - ValueInt)
                            dgc = HeaderGrid2.Rows(idx).Cells(C_MaxWidth)
                            dgc.Value = dgc.Value + (MX - ValueInt)
                        End If
                    ElseIf ValueInt > MX And HeaderGrid2.Rows(idx).Cells(C_MaxWidth).Value + (MX - ValueInt) < 10 Then
                        MsgBox("Can't move Right, Cell must be at least of size 10")
                    Else
                        dgc = HeaderGrid2.Rows(idx - 1).Cells(C_MaxWidth)
                        dgc.Value = dgc.Value - (MX - ValueInt)
                        dgc = HeaderGrid2.Rows(idx).Cells(C_MaxWidth)
                        dgc.Value = dgc.Value + (MX - ValueInt)
                    End If

                    Reposition_Grid(HeaderGrid2, -1)
                    Redraw_Top_Grid(Me, Nothing)
                End If
            Case Else
                ' Outside the header tabs, the horizontal position is a plain LocX value.
                Change_Info_In_Cell(LocXColumn, ValueInt, Nothing)

        End Select
    End Sub

    ''' <summary>
    ''' The numeric box is updated first and its value is then used, so box and scroll bar agree.
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs)
        Num_Locx.Value = HScrollBar1.Value
        Change_Cell_Width(Num_Locx.Value)
    End Sub

    ''' <summary>
    ''' Vertical position is always a plain LocY write, whatever the tab.
    ''' </summary>
    Private Sub VScrollBar1_ValueChanged(sender As Object, e As EventArgs)
        Num_LocY.Value = VScrollBar1.Value
        Change_Info_In_Cell(LocYColumn, Num_LocY.Value, Nothing)
    End Sub

    Private Sub Num_FontSize_ValueChanged(sender As Object, e As EventArgs)
        Change_Info_In_Cell(C_Font_Sz, Num_FontSize.Value, Nothing)
    End Sub
    ''' <summary>
    ''' Text values pass -1 as ValueInt so Change_Info_In_Cell stores the string.
    ''' </summary>
    Private Sub FontStyle_Changed(sender As Object, e As EventArgs)
        Change_Info_In_Cell(C_Font_St, -1, cb_FontStyle.Text)
    End Sub
    Private Sub FontName_Changed(sender As Object, e As EventArgs)
        Change_Info_In_Cell(C_Font_Nm, -1, cb_FontName.Text)
    End Sub
    ''' <summary>
    ''' For date-type info the selected index is turned back into its stored code, the reverse of
    ''' the lookup in Row_Selected. Other info stores the combo text as shown.
    ''' </summary>
    Private Sub Format_Changed(sender As Object, e As EventArgs)
        Dim formt As String
        formt = cb_format.Text
        If cbo_Info.Text.Contains("DATE") Or cbo_Info.Text = "EXPIRY" Or cbo_Info.Text = "PATIENTBIRTH" Or cbo_Info.Text = "DAY" Then
            formt = Date_Format_Code(cb_format.SelectedIndex)
        End If
        Change_Info_In_Cell(C_Format, -1, formt)
    End Sub
    ''' <summary>
    ''' The cell is updated first, then the scroll bars are set for the new justification.
    ''' </summary>
    Private Sub Justify_Changed(sender As Object, e As EventArgs)
        Change_Info_In_Cell(C_Justify, -1, cb_Justify.Text)

        ' These are the same visibility rules that Row_Selected applies to the scroll bars.
        If TabControl1.SelectedIndex = 1 Or TabControl1.SelectedIndex = 2 Then
            HScrollBar1.Visible = True
            VScrollBar1.Visible = False
        ElseIf cb_Justify.Text = "LEFT" Or cb_Justify.Text = "RIGHT" Then
            HScrollBar1.Visible = True
            VScrollBar1.Visible = True
        ElseIf cb_Justify.Text = "BOX" Then
            HScrollBar1.Visible = False
            VScrollBar1.Visible = False
        Else
            HScrollBar1.Visible = False
            VScrollBar1.Visible = True
        End If
    End Sub

#End Region


#Region "Events"


    ''' <summary>
    ''' Switches to add mode for a new field without any edit being written into a grid.
    ''' </summary>
    Private Sub New_Field_Click(sender As Object, e As EventArgs) Handles New_Field.Click
        Remove_DGV_Handlers()
        Remove_Format_Handlers()
        Remove_Redraw_Handlers()

        ' The selection is cleared in all five grids, not only the current tab's, so no row stays
        ' selected anywhere while the new field is entered.
        dgvTopHD.ClearSelection()
        HeaderGrid1.ClearSelection()
        HeaderGrid2.ClearSelection()
        PrintGrid.ClearSelection()
        dgvBlist.ClearSelection()

        cbo_Info.SelectedIndex = -1
        tb_Text.Text = ""
        Num_Locx.Value = 0
        Num_LocY.Value = 0
        ' A new field starts with a width of 50.
        Num_Max_Wdth.Value = 50
        Num_Locx.Visible = True
        Txt_Locx.Visible = True
        If TabControl1.SelectedIndex = 1 Or TabControl1.SelectedIndex = 2 Then
            Num_LocY.Visible = False
            Txt_Locy.Visible = False
        Else
            Num_LocY.Visible = True
            Txt_Locy.Visible = True
        End If
        HScrollBar1.Visible = False
        VScrollBar1.Visible = False
        but_Add.Visible = True
        cbo_Info.Enabled = True
        New_Field.Visible = False
        Add_DGV_Handlers()
        Add_Format_Handlers()
        Add_Redraw_Handlers()
    End Sub


    ''' <summary>
    ''' Copies every field of the set named in FilterName under a new set number and registers it as
    ''' a new set named by the user.
    ''' </summary>
    Private Sub Copy_Btn_Click(sender As Object, e As EventArgs) Handles Copy_Btn.Click
        Dim mycx As New SQL_Cls.SQL_Connectors(1)
        Dim MaxSet_No As Integer
        Dim SetNo As Integer
        Dim success As Boolean = True
        Dim NewName As String
        NewName = InputBox("Nom du Custom Set:", "Save CustomSet as...", pharmName)

        ' A cancelled InputBox returns an empty string, which fails this five-character minimum
        ' and ends the copy.
        If NewName.Trim.Length < 5 Then
            MsgBox("Custom Set Name must be at least 5 characters", MsgBoxStyle.Information)
            mycx.Dispose()
            Exit Sub
        End If
        If Set_Already_Exists(NewName) Then
            MsgBox("This Custom Set Name Already Exists !", MsgBoxStyle.Information)
            mycx.Dispose()
            Exit Sub
        End If
        ' If the connection cannot be opened, the connector is disposed and nothing is written.
        If Not Common.OpenConnection2(mycx.Conn, Common.Custom_DataBase, True, False) Then
            mycx.Dispose()
            Exit Sub
        End If
        mycx.Cmd = mycx.Conn.CreateCommand
        mycx.Cmd.CommandText = "SELECT MAX(SET_NO) FROM SETS"
        ' The new number is one above the current maximum, so a maximum of 7 gives 8. If no number
        ' can be obtained, numbering starts at 1.
        Try
            MaxSet_No = mycx.Cmd.ExecuteScalar + 1
        Catch ex As Exception
            MaxSet_No = 1
        End Try
        ' The source set is looked up by the name shown in FilterName, not by the name just
        ' entered.
        mycx.Cmd.CommandText = "SELECT SET_NO FROM SETS WHERE SET_NAME = @SetName"
        mycx.Cmd.Parameters.AddWithValue("@SetName", FilterName.Text)
        SetNo = mycx.Cmd.ExecuteScalar
        ' Parameters are cleared so @SetName can be added again, with the new name, for the SETS
        ' insert.
        mycx.Cmd.Parameters.Clear()

        ' The two lookups run before the transaction. Only the two inserts are part of it.
        mycx.Trx = mycx.Conn.BeginTransaction
        mycx.Cmd.Transaction = mycx.Trx

        ' INSERT ... SELECT copies each CUSTOMSET row of the source set, replacing only SET_NO
        ' with the new number.
        mycx.Cmd.CommandText = "INSERT INTO CUSTOMSET (SET_NO, SECTION, INFO, LOC_X, LOC_Y, JUSTIFY, FORMAT, FONTSTYLE, FONTNAME, FONTSIZE, MAX_WIDTH, TEXT)"
        mycx.Cmd.CommandText &= "SELECT " & MaxSet_No.ToString & ", SECTION, INFO, LOC_X, LOC_Y, JUSTIFY, FORMAT, FONTSTYLE, FONTNAME, FONTSIZE, MAX_WIDTH, TEXT"
        mycx.Cmd.CommandText &= " FROM CUSTOMSET WHERE SET_NO = " & SetNo.ToString

        Try
            mycx.Cmd.ExecuteNonQuery()
        Catch ex As Exception
            success = False
        End Try
        ' The SETS row is only added after the field copy has worked. The commit comes after both
        ' inserts, so the set either gains its fields and its name together or neither.
        If success Then
            mycx.Cmd.CommandText = "INSERT INTO SETS (SET_NO, SET_NAME) VALUES (" & MaxSet_No.ToString & ", @SetName)"
            mycx.Cmd.Parameters.AddWithValue("@SetName", NewName.ToString)
            Try
                mycx.Cmd.ExecuteNonQuery()
                mycx.Trx.Commit()
            Catch ex As Exception
                success = False
            End Try
        End If

        If Not success Then
            ' A failure during rollback is swallowed together with the error message.
            Try
                mycx.Trx.Rollback()
                MsgBox("Error Saving Set", MsgBoxStyle.Critical)
            Catch ex As Exception
            End Try
        Else
            MsgBox("Custom Set Saved Successfully !", MsgBoxStyle.Information)
            ' The set list is reloaded so the copy appears.
            Get_All_Custom_Sets()
        End If
        mycx.Conn.Close()
        mycx.Dispose()

    End Sub


    Private Sub Delete_Set_Click(sender As Object, e As EventArgs) Handles Del_Set_Btn.Click
        ' A negative result from Delete_Set ends the handler before the list is reloaded or the
        ' message is shown.
        If Delete_Set(FilterName.Text) < 0 Then Exit Sub
        Get_All_Custom_Sets()
        MsgBox("Set Deleted !")

    End Sub

    Private Sub cb_FontName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cb_FontName.SelectedIndexChanged
        ' The format list follows a fixed order: a font name containing 128 or 3_OF_9 gets barcode
        ' formats first, then date-type info gets date formats, then info starting with RX gets RX
        ' formats; anything else gets no list. Tag records which list is loaded.
        If cb_FontName.Text.Trim.ToUpper.Contains("128") Or cb_FontName.Text.Trim.ToUpper.Contains("3_OF_9") Then
            Call cb_format.Items.Clear()

            Call cb_format.Items.AddRange(lFormatBarcode_Font)
            cb_format.Visible = True
            cb_format.Tag = "BARCODE"
        ElseIf cbo_Info.Text.Contains("DATE") Or cbo_Info.Text = "EXPIRY" Or cbo_Info.Text = "PATIENTBIRTH" Or cbo_Info.Text = "DAY" Then
            cb_format.Items.Clear()
            cb_format.Items.AddRange(Date_Format_List.ToArray)
            cb_format.Tag = "DATES"
        ElseIf cbo_Info.Text.ToUpper.StartsWith("RX") Then
            cb_format.Items.Clear()
            cb_format.Items.AddRange(lFormatRXFields)

            cb_format.Tag = "RX"
        Else
            cb_format.Items.Clear()
        End If
        ' An empty list hides the format controls and clears Tag. Otherwise the first format is
        ' selected, which also replaces any earlier choice.
        If cb_format.Items.Count = 0 Then
            Txt_format.Visible = False
            cb_format.Visible = False
            cb_format.Tag = ""
        Else
            Txt_format.Visible = True
            cb_format.Visible = True
            cb_format.SelectedIndex = 0
        End If
    End Sub

    Private Sub dgvHDR2_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles HeaderGrid2.CellValueChanged
        ' Runs only for width edits made while In_edit_Mode is set.
        If e.ColumnIndex = C_MaxWidth And In_edit_Mode Then
            ' A width set on any RXAM, RXPM, RXSP or RXHS row is copied to every row with one of
            ' those four infos, so they always share one width.
            If HeaderGrid2.Rows(e.RowIndex).Cells(C_Info).Value = "RXAM" Or HeaderGrid2.Rows(e.RowIndex).Cells(C_Info).Value = "RXPM" _
                Or HeaderGrid2.Rows(e.RowIndex).Cells(C_Info).Value = "RXSP" Or HeaderGrid2.Rows(e.RowIndex).Cells(C_Info).Value = "RXHS" Then
                ' The handler is detached during the copy so its own writes do not fire it again,
                ' and it is attached again afterwards.
                RemoveHandler HeaderGrid2.CellValueChanged, AddressOf dgvHDR2_CellValueChanged
                For i As Integer = 0 To HeaderGrid2.RowCount - 1

                    If HeaderGrid2.Rows(i).Cells(C_Info).Value = "RXAM" Or HeaderGrid2.Rows(i).Cells(C_Info).Value = "RXPM" _
            Or HeaderGrid2.Rows(i).Cells(C_Info).Value = "RXSP" Or HeaderGrid2.Rows(i).Cells(C_Info).Value = "RXHS" Then

                        HeaderGrid2.Rows(i).Cells(C_MaxWidth).Value = HeaderGrid2.Rows(e.RowIndex).Cells(C_MaxWidth).Value

                    End If
                Next
                AddHandler HeaderGrid2.CellValueChanged, AddressOf dgvHDR2_CellValueChanged
            End If
            Reposition_Grid(HeaderGrid2, -1)

            ' Clearing the flag means the next width change is handled only after edit mode is set
            ' again.
            In_edit_Mode = False
        End If
    End Sub

#End Region
End Class
