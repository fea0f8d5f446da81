' Shows the messages from a conversion and, for the selected message, the P, F and M records it
' refers to, laid out one field per column with the failing field highlighted. On load,
' Create_grid builds the columns of the three field grids from the field lists in Error_List.
' Setting View_Mode then runs Load_Message_Grid, which lists the messages filtered by severity
' through Show_0 and Show_1. Selecting a message passes its stored Warnings index to
' Load_Field_Grid, which shows one row per record. Error_List must be assigned before the form
' loads.
Option Explicit On
Public Class Conversion_Zentaza_Error_Dlg
    ''' <summary>
    ''' Source data: the Field_Name lists supply the column headers, and Warnings supplies the
    ''' messages and the record values.
    ''' </summary>
    Public Error_List As Return_Convert_Zentaza_Struc
    ''' <summary>
    ''' Show_0 and Show_1 decide whether severity 0 and severity 1 entries are listed. Severity 2
    ''' entries are listed regardless. Both flags are set only by View_Mode_SelectedIndexChanged.
    ''' </summary>
    Dim Show_0 As Boolean
    Dim Show_1 As Boolean
    ''' <summary>
    ''' Rebuilds the columns so that column i of each grid is field i of the matching list.
    ''' Load_Field_Grid and Load_Message_Grid rely on this when they use an error field index as a
    ''' column or list index.
    ''' </summary>
    Public Sub Create_grid()
        P_Line.Columns.Clear()
        F_Line.Columns.Clear()
        M_Line.Columns.Clear()
        ' The same header and row style objects are shared by all three grids.
        Dim ColHdrStyle As New DataGridViewCellStyle()
        Dim RowStyle As New DataGridViewCellStyle()
        RowStyle.Font = New Font("Arial Narrow", 10.0F, FontStyle.Regular)
        ColHdrStyle.Font = New Font("Arial Narrow", 9.0F, FontStyle.Bold)
        ColHdrStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ColHdrStyle.BackColor = Color.White
        ColHdrStyle.ForeColor = Color.Black
        ' Use default cell style for all columns
        P_Line.Columns.Clear()
        P_Line.AllowUserToResizeColumns = True
        P_Line.ColumnHeadersDefaultCellStyle = ColHdrStyle
        P_Line.RowsDefaultCellStyle = RowStyle
        P_Line.AllowUserToResizeRows = False
        P_Line.AllowUserToDeleteRows = False
        P_Line.AllowUserToOrderColumns = False
        P_Line.AllowDrop = False
        P_Line.AllowUserToAddRows = False
        ' Use default cell style for all columns
        F_Line.Columns.Clear()
        F_Line.AllowUserToResizeColumns = True
        F_Line.ColumnHeadersDefaultCellStyle = ColHdrStyle
        F_Line.RowsDefaultCellStyle = RowStyle
        F_Line.AllowUserToResizeRows = False
        F_Line.AllowUserToDeleteRows = False
        F_Line.AllowUserToOrderColumns = False
        F_Line.AllowDrop = False
        F_Line.AllowUserToAddRows = False
        ' Use default cell style for all columns
        M_Line.Columns.Clear()
        M_Line.AllowUserToResizeColumns = True
        M_Line.ColumnHeadersDefaultCellStyle = ColHdrStyle
        M_Line.RowsDefaultCellStyle = RowStyle
        M_Line.AllowUserToResizeRows = False
        M_Line.AllowUserToDeleteRows = False
        M_Line.AllowUserToOrderColumns = False
        M_Line.AllowDrop = False
        M_Line.AllowUserToAddRows = False

        ' i always equals j. It is reset to -1 before each list, and a list that is Nothing leaves
        ' its grid with no columns.
        Dim i As Integer = -1
        Dim j As Integer
        If Error_List.P_Line IsNot Nothing Then
            For j = 0 To Error_List.P_Line.Count - 1
                i = i + 1
                ' Growing ColumnCount by one makes Columns(i) exist before it is named. A list of
                ' three fields ends with columns 0 to 2.
                P_Line.ColumnCount = (i + 1)
                P_Line.Columns(i).Name = Error_List.P_Line(j).Field_Name
                P_Line.Columns(i).HeaderText = Error_List.P_Line(j).Field_Name
                P_Line.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                P_Line.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

            Next
        End If
        If Error_List.M_Line IsNot Nothing Then
            i = -1
            For j = 0 To Error_List.M_Line.Count - 1
                i = i + 1
                M_Line.ColumnCount = i + 1
                M_Line.Columns(i).Name = Error_List.M_Line(j).Field_Name
                M_Line.Columns(i).HeaderText = Error_List.M_Line(j).Field_Name
                M_Line.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                M_Line.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next
        End If
        If Error_List.F_Line IsNot Nothing Then
            i = -1
            For j = 0 To Error_List.F_Line.Count - 1
                i = i + 1
                F_Line.ColumnCount = i + 1
                F_Line.Columns(i).Name = Error_List.F_Line(j).Field_Name
                F_Line.Columns(i).HeaderText = Error_List.F_Line(j).Field_Name
                F_Line.Columns(i).SortMode = DataGridViewColumnSortMode.Automatic
                F_Line.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Next
        End If

    End Sub
    ''' <summary>
    ''' Error_No is an index into Error_List.Warnings. Each grid is cleared and gets at most one
    ''' row, and only when that warning carries a record for it.
    ''' </summary>
    Public Sub Load_Field_Grid(ByVal Error_No As Integer)
        Dim i As Integer
        P_Line.Rows.Clear()
        F_Line.Rows.Clear()
        M_Line.Rows.Clear()

        If Error_List.Warnings(Error_No).P_Error_Row IsNot Nothing Then
            ' The array has ColumnCount + 1 slots. Values beyond the last column are skipped by
            ' the check below, so a longer record is cut short rather than widening the grid.
            Dim Prow(Me.P_Line.ColumnCount) As Object
            For i = 0 To Error_List.Warnings(Error_No).P_Error_Row.Count - 1
                If i < P_Line.ColumnCount Then
                    ' The stored "&comma" text is turned back into a comma for display.
                    Prow(i) = Error_List.Warnings(Error_No).P_Error_Row(i).Replace("&comma", ",")
                End If
            Next
            P_Line.Rows.Add(Prow)
            ' Colours the cell whose column index equals P_Error_Field. A negative or too large
            ' index colours nothing.
            For i = 0 To P_Line.ColumnCount - 1
                If i = Error_List.Warnings(Error_No).P_Error_Field Then
                    P_Line.Rows(P_Line.RowCount - 1).Cells(i).Style.BackColor = Color.Coral
                End If
            Next
        End If

        If Error_List.Warnings(Error_No).F_Error_Row IsNot Nothing Then
            Dim Frow(Me.F_Line.ColumnCount) As Object
            For i = 0 To Error_List.Warnings(Error_No).F_Error_Row.Count - 1
                If i < F_Line.ColumnCount Then
                    Frow(i) = Error_List.Warnings(Error_No).F_Error_Row(i).ToString.Replace("&comma", ",")
                End If
            Next
            F_Line.Rows.Add(Frow)
            For i = 0 To F_Line.ColumnCount - 1
                If i = Error_List.Warnings(Error_No).F_Error_Field Then
                    F_Line.Rows(F_Line.RowCount - 1).Cells(i).Style.BackColor = Color.Coral
                End If
            Next
        End If
        If Error_List.Warnings(Error_No).M_Error_Row IsNot Nothing Then
            Dim Mrow(Me.M_Line.ColumnCount) As Object
            For i = 0 To Error_List.Warnings(Error_No).M_Error_Row.Count - 1
                If i < M_Line.ColumnCount Then
                    Mrow(i) = Error_List.Warnings(Error_No).M_Error_Row(i).Replace("&comma", ",")
                End If
            Next
            M_Line.Rows.Add(Mrow)
            For i = 0 To M_Line.ColumnCount - 1
                If i = Error_List.Warnings(Error_No).M_Error_Field Then
                    M_Line.Rows(M_Line.RowCount - 1).Cells(i).Style.BackColor = Color.Coral
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Also clears the field grids, so no record from a previously selected message stays visible
    ''' after the list is rebuilt.
    ''' </summary>
    Public Sub Load_Message_Grid()
        Me.DataGridView2.Rows.Clear()
        P_Line.Rows.Clear()
        F_Line.Rows.Clear()
        M_Line.Rows.Clear()

        For j As Integer = 0 To Error_List.Warnings.Count - 1
            ' Severity 2 is always listed, severity 1 only with Show_1, and severity 0 only with
            ' Show_0. For example, view mode 1 sets Show_1 alone, so warnings and errors appear
            ' but info entries do not.
            If Error_List.Warnings(j).Severity = 2 Or (Error_List.Warnings(j).Severity = 1 And Show_1) Or (Error_List.Warnings(j).Severity = 0 And Show_0) Then
                ' The upper bound is at least 3, so DRow(3) always exists. With 5 P columns the
                ' bound is 6, giving 7 slots.
                Dim DRow(Math.Max(Me.P_Line.ColumnCount + 1, 3)) As Object
                ' Column 0 keeps the Warnings index itself. Rows hidden by the filter therefore do
                ' not shift the mapping used by the selection handler.
                DRow(0) = j
                Select Case Error_List.Warnings(j).Severity
                    Case 0
                        DRow(1) = "Info"
                    Case 1
                        DRow(1) = "Warning"
                    Case 2
                        DRow(1) = "Error"
                    Case Else
                        DRow(1) = "Unknown"
                End Select
                DRow(2) = Error_List.Warnings(j).Message
                ' Names the first field found, checking the P, F and M indexes in that order. A
                ' negative index means no field in that record, and "N/A" appears when all three
                ' are negative.
                If Error_List.Warnings(j).P_Error_Field >= 0 Then
                    DRow(3) = Error_List.P_Line(Error_List.Warnings(j).P_Error_Field).Field_Name
                ElseIf Error_List.Warnings(j).F_Error_Field >= 0 Then
                    DRow(3) = Error_List.F_Line(Error_List.Warnings(j).F_Error_Field).Field_Name
                ElseIf Error_List.Warnings(j).M_Error_Field >= 0 Then
                    DRow(3) = Error_List.M_Line(Error_List.Warnings(j).M_Error_Field).Field_Name
                Else
                    DRow(3) = "N/A"
                End If
                DataGridView2.Rows.Add(DRow)
            End If
        Next
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Conversion_Error_Dlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        ControlBox = True
        ' Columns are built before View_Mode is set, because a change of its index fills the
        ' message list.
        Create_grid()
        View_Mode.SelectedIndex = Config.Std.Error_View_Mode

    End Sub

    Private Sub DataGridView2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.SelectionChanged
        ' The guard skips the moments when the list is empty, such as while Load_Message_Grid
        ' clears it.
        If DataGridView2.SelectedRows.Count > 0 Then
            ' Cell 0 holds the Warnings index written by Load_Message_Grid.
            Load_Field_Grid(CInt(DataGridView2.SelectedRows.Item(0).Cells(0).Value))
        End If
    End Sub

    Private Sub View_Mode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View_Mode.SelectedIndexChanged
        ' Index 0 shows errors only, index 1 adds warnings, and index 2 adds info entries.
        If View_Mode.SelectedIndex = 0 Then
            Show_0 = False
            Show_1 = False
        ElseIf View_Mode.SelectedIndex = 1 Then
            Show_0 = False
            Show_1 = True
        ElseIf View_Mode.SelectedIndex = 2 Then
            Show_0 = True
            Show_1 = True
        End If
        Load_Message_Grid()
    End Sub

    Private Sub Prt_Report_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Prt_Report.Click
        ' A new PrintDocument is created on each click, so handlers attached on earlier clicks
        ' stay with the disposed object and pd_PrintPage is attached once. Print_Type is set to
        ' "ERR" before the preview starts.
        PrintDocument1.Dispose()
        PrintDocument1 = New System.Drawing.Printing.PrintDocument
        AddHandler PrintDocument1.PrintPage, AddressOf pd_PrintPage
        Print_Type = "ERR"
        PrintPreview_Click()
    End Sub
End Class
