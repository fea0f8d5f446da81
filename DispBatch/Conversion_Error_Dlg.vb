''' <summary>
''' Shows the warnings from a conversion result held in Error_List: the message grid lists each
''' warning with its field name, and selecting one loads that warning's data row into the field grid
''' with the faulty cell coloured. Error_List must be assigned before the form loads, because the
''' Load handler builds the field grid's columns from Field_List and then fills the message grid
''' from Warnings. Column i of the field grid stands for Field_List(i), and a warning's Error_Field
''' indexes that same list, so one number both names the field and picks the cell to highlight.
''' </summary>
Public Class Conversion_Error_Dlg

    Public Error_List As Main_Module.Return_Convert_Struc_V2

    Sub Create_grid()

        Me.DataGridView1.Columns.Clear()

        Dim Col_Hdr_Style As New DataGridViewCellStyle
        Dim Col_Style As New DataGridViewCellStyle

        Col_Style.Font = New Font("Arial Narrow", 10, FontStyle.Regular)
        Col_Hdr_Style.Font = New Font("Arial Narrow", 9, FontStyle.Bold)
        Col_Hdr_Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col_Hdr_Style.BackColor = Color.White
        Col_Hdr_Style.ForeColor = Color.Black

        Me.DataGridView1.Columns.Clear()
        Me.DataGridView1.AllowUserToResizeColumns = True
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = Col_Hdr_Style
        Me.DataGridView1.RowsDefaultCellStyle = Col_Style
        Me.DataGridView1.AllowUserToResizeRows = False   ' Set to false.
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = False
        Me.DataGridView1.AllowDrop = False
        Me.DataGridView1.AllowUserToAddRows = False ' 2023

        Dim icol As Integer = -1
        Dim idx As Integer


        ' for rplicate grid structure
        For idx = 0 To (Error_List.Field_List.Count - 1)
            icol = icol + 1
            Me.DataGridView1.ColumnCount = icol + 1
            Me.DataGridView1.Columns(icol).Name = Error_List.Field_List(idx).Field_Name
            Me.DataGridView1.Columns(icol).HeaderText = Error_List.Field_List(idx).Field_Name
            Me.DataGridView1.Columns(icol).SortMode = DataGridViewColumnSortMode.Automatic
        Next

    End Sub

    Sub Load_Field_Grid(ByVal Error_No As Integer)

        Me.DataGridView1.Rows.Clear()
        ' A warning without a row leaves the field grid empty, since it was cleared just above.
        If Not Error_List.Warnings(Error_No).Error_Row Is Nothing Then


            Dim RowArr(Me.DataGridView1.ColumnCount - 1) As Object
            For i As Integer = 0 To Error_List.Warnings(Error_No).Error_Row.Count - 1
                ' Values past the last column are dropped, and columns with no value stay empty.
                If i < RowArr.Length Then
                    ' Any "&comma" text in a value is shown as a real comma.
                    RowArr(i) = Error_List.Warnings(Error_No).Error_Row(i).ToString.Replace("&comma", ",")
                End If
            Next
            Me.DataGridView1.Rows.Add(RowArr)

            For Col_Idx As Integer = 0 To Me.DataGridView1.ColumnCount - 1
                ' Only the cell whose index equals Error_Field is coloured: with Error_Field 2 the
                ' third cell turns coral, and a negative value colours none.
                If Col_Idx = Error_List.Warnings(Error_No).Error_Field Then
                    Me.DataGridView1.Rows(Me.DataGridView1.RowCount - 1).Cells(Col_Idx).Style.BackColor = Color.Coral
                End If
            Next
        End If

    End Sub

    Sub Load_Message_Grid()

        Me.DataGridView2.Rows.Clear()
        For Row_Idx As Integer = 0 To Error_List.Warnings.Count - 1
            ' load 5about the warning type etc. 

            Dim RowArr(Me.DataGridView2.ColumnCount) As Object

            RowArr(0) = Error_List.Warnings(Row_Idx).Message
            ' A negative Error_Field marks a warning with no field, so "N/A" is shown instead of
            ' indexing Field_List.
            If Error_List.Warnings(Row_Idx).Error_Field >= 0 Then
                RowArr(1) = Error_List.Field_List(Error_List.Warnings(Row_Idx).Error_Field).Field_Name
            Else
                RowArr(1) = "N/A"
            End If

            Dim New_Row As Integer = Me.DataGridView2.Rows.Add(RowArr)
            Me.DataGridView2.Rows(New_Row).Tag = Row_Idx
        Next

    End Sub

    'OK_Button_Click:  This handles the Click event of the OK_Button control.
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult lets a caller of ShowDialog read OK after the form closes.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Conversion_Error_Dlg_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        Me.ControlBox = True

        ' The columns must exist before the message grid is filled, because adding its first row
        ' can raise SelectionChanged, which loads a row into the field grid.
        Create_grid()
        Load_Message_Grid()

    End Sub

    Private Sub DataGridView2_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView2.SelectionChanged

        If DataGridView2.SelectedRows.Count > 0 Then
            ' Each row's Tag holds its warning index, so it stays correct after the rows are sorted.
            ' The first row is selected before its Tag is set; an empty Tag gives 0, its index.
            Load_Field_Grid(CInt(DataGridView2.SelectedRows(0).Tag))
        End If

    End Sub

End Class
