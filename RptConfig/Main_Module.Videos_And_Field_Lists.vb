' Event handlers and helper routines for Form1, a report configuration form. Some handlers open
' tutorial pages or show help messages. One handler checks and totals the column widths of the med
' sheet grid. The largest part manages two pairs of grids, RxList and MDC, each with an
' available-fields list and an included-fields list. Fields move between the two lists of a pair,
' are reordered by swapping a numeric order key in column 0 and then sorting, and are edited
' through a dialog. After every change, Set_RxLIst_buttons or Set_MDCList_buttons recomputes which
' buttons are enabled and the total width.
Option Explicit On

Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite

Partial Module Main_Module

#Region "Form1Videos"

    ''' <summary>
    ''' Passes a web address to Process.Start. Any exception it raises is caught and ignored, so a
    ''' failed launch gives the user no message and leaves the form as it was.
    ''' </summary>
    Private Sub Video_MAR(sender As Object, e As EventArgs)
        Dim Pgrm As New Process()
        Try
            Process.Start("https://videos.example/tutorial-mar")
            Pgrm.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same launch-and-ignore-failure pattern as Video_MAR, for a different tutorial page.
    ''' </summary>
    Private Sub Video_RxList(sender As Object, e As EventArgs)
        Dim Pgrm As New Process()
        Try
            Process.Start("https://videos.example/tutorial-rxlist")
            Pgrm.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same launch-and-ignore-failure pattern as Video_MAR, for a different tutorial page.
    ''' </summary>
    Private Sub Video_Reporting(sender As Object, e As EventArgs)
        Dim Pgrm As New Process()
        Try
            Process.Start("https://videos.example/tutorial-reporting")
            Pgrm.Dispose()
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Form1ReportingClicks"
    ''' <summary>
    ''' Only shows an explanatory message; no setting is read or changed here.
    ''' </summary>
    Private Sub QM_MAR_Facility_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the facility info on the Header of the Report")
    End Sub

    Private Sub QM_POS_Facility_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the facility info on the Header of the POS")
    End Sub

    ''' <summary>
    ''' Sums the column 1 widths of every row except the last one (the loop stops at RowCount - 2,
    ''' so the grid's final row is never counted). Not_Ok_Msg is module-level state, so it is reset
    ''' first. A non-numeric cell does not stop the loop, but it leaves a message set, and the total
    ''' is then thrown away. For example, widths 20 and 30 show "Total Report Width : 50", while 20,
    ''' 30 and "x" show Error.
    ''' </summary>
    Private Sub PRN_Med_Sheet_Cols_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) 'Calculates the Total amount of chars used for the Med Sheet Report to verify the total is ok
        Dim W As Integer = 0
        Not_Ok_Msg = ""
        For X As Integer = 0 To Form1.PRN_Med_Sheet_Cols.RowCount - 2 Step 1
            If IsNumeric(Form1.PRN_Med_Sheet_Cols.Rows(X).Cells(1).Value) = False Then
                Not_Ok_Msg = "All Width Fields must be Numeric Values"
            Else
                W = W + CInt(Form1.PRN_Med_Sheet_Cols.Rows(X).Cells(1).Value)
            End If
        Next
        ' Both OK and Save are disabled while any width is non-numeric, so the layout cannot be
        ' committed. They are enabled again on the next edit that leaves every width numeric.
        If Not_Ok_Msg <> "" Then 'There are Errors, Issue proper message
            Form1.Why_OK_Not_Enabled.Visible = True
            Form1.OK_Button.Enabled = False
            Form1.Save_Btn.Enabled = False
            Form1.PRN_Sheet_Wdth.Text = "Total Report Width : Error"
            Exit Sub
        Else 'No Errors then initialize
            Form1.Why_OK_Not_Enabled.Visible = False
            Form1.OK_Button.Enabled = True
            Form1.Save_Btn.Enabled = True
            Form1.PRN_Sheet_Wdth.Text = "Total Report Width : " & W.ToString
        End If
    End Sub
#End Region

#Region "Form1Tab4(OtherConfigurations)"
#Region "Form1OCRxListConfiguration"

#Region "Form1OCRxListConfiguration(Functions)"
    'BUTTONS : Form1 tab4
    ''' <summary>
    ''' Sets the buttons of Rxlist on the Form depending on the SELECTED Records on Form DataGridView
    ''' </summary>
    Public Sub Set_RxLIst_buttons()
        'sets the select Button to 'enabled' if any row is selected on the available fields
        If Form1.RxList_Avail_Fields.SelectedRows.Count = 0 Then
            Form1.selectbtn.Enabled = False
        Else
            ' Up and down are switched off while an available row is selected. The included-fields
            ' block below turns them back on only if that grid also has a selection.
            Form1.selectbtn.Enabled = True
            Form1.upBtn.Enabled = False
            Form1.downBtn.Enabled = False
        End If
        'sets the deselect Button to 'enabled' if any row is selected on the selected fields
        'Fields cant be removed if there is only 1 data row
        If Form1.RxList_In_Fields.SelectedRows.Count = 0 Or Form1.RxList_In_Fields.Rows.Count = 1 Then
            ' The row-count test keeps at least one included field. When only one row remains,
            ' deselect stays disabled even if that row is selected.
            Form1.deselectBtn.Enabled = False
            Form1.upBtn.Enabled = False
            Form1.downBtn.Enabled = False
        Else
            Form1.deselectBtn.Enabled = True
            'sets up/down buttons when more than 1 record is present and a row is selected
            'if the row selected is the 1st row in the grid then up button disabled
            If Form1.RxList_In_Fields.SelectedRows.Item(0).Index = 0 Then
                Form1.upBtn.Enabled = False
            Else
                Form1.upBtn.Enabled = True
            End If
            'if the row selected is the last row in the grid then down button disabled
            If Form1.RxList_In_Fields.SelectedRows.Item(0).Index = Form1.RxList_In_Fields.Rows.Count - 1 Then Form1.downBtn.Enabled = False Else Form1.downBtn.Enabled = True
        End If

        'populates the RxList Report Width Box with lenght of chosen fields
        Dim W As Integer = 0
        For X As Integer = 0 To Form1.RxList_In_Fields.RowCount - 1 Step 1 'Calculates the lenght this will add all the missing Widths 
            Try
                ' Column 2 holds the width. A cell that CInt cannot convert, such as a blank or
                ' text, is skipped by the empty Catch, so the total still appears. For example,
                ' 50, 100 and a blank cell give 150.
                W = W + CInt(Form1.RxList_In_Fields.Rows(X).Cells(2).Value)
            Catch ex As Exception
            End Try
        Next
        Form1.RxList_Report_Width.Text = W.ToString
    End Sub

    'INDIVIDUAL BUTTONS: Form1 tab4
    Private Sub selectbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' Reads the first selected available row. The button is enabled only when
        ' Set_RxLIst_buttons has seen at least one selected row there.
        index = Form1.RxList_Avail_Fields.SelectedRows.Item(0).Index
        ' Column 0 is the order key that upBtn and downBtn swap and sort on. Renumbering to 0..n-1
        ' first means the row added below gets Rows.Count as its order; after rows 0, 1 and 2 that
        ' is 3, so it sorts last.
        For R = 0 To Form1.RxList_In_Fields.RowCount - 1 Step 1 'Keeps the order numbers matching the row positions
            Form1.RxList_In_Fields.Rows(R).Cells(0).Value = R
        Next
        ' Width defaults to 100 for the field equal to entry 15 of Cmn_NonSQL.Rx_List_Avail_Fields
        ' and to 50 for every other field. Both branches set the same font name, size 8 and
        ' Regular style in columns 3 to 5.
        If Form1.RxList_Avail_Fields.SelectedRows.Item(0).Cells(0).Value = Cmn_NonSQL.Rx_List_Avail_Fields(15) Then ' If NOTES then width is 100 else width is 50
            Form1.RxList_In_Fields.Rows.Add(Form1.RxList_In_Fields.Rows.Count, Form1.RxList_Avail_Fields.SelectedRows.Item(0).Cells(0).Value, 100, "Arial Narrow", 8, "Regular")
        Else
            Form1.RxList_In_Fields.Rows.Add(Form1.RxList_In_Fields.Rows.Count, Form1.RxList_Avail_Fields.SelectedRows.Item(0).Cells(0).Value, 50, "Arial Narrow", 8, "Regular")
        End If
        ' Uses the index saved before Rows.Add. Removing the field from the available grid means
        ' it cannot be added twice.
        Form1.RxList_Avail_Fields.Rows.RemoveAt(index)
        ' With both selections cleared, the Set_RxLIst_buttons call that follows disables select,
        ' deselect, up and down until the user picks a row again.
        Form1.RxList_Avail_Fields.ClearSelection()
        Form1.RxList_In_Fields.ClearSelection()
        Set_RxLIst_buttons()
    End Sub

    Private Sub deselectBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only the name in column 1 goes back to the available grid, appended at its end. The
        ' width and font settings of the removed row are dropped, so selecting the field again
        ' applies the defaults.
        Dim A As String = Form1.RxList_In_Fields.SelectedRows.Item(0).Cells(1).Value
        Dim index As Integer
        index = Form1.RxList_In_Fields.SelectedRows.Item(0).Index
        Form1.RxList_Avail_Fields.Rows.Add(A)
        Form1.RxList_In_Fields.Rows.RemoveAt(index)
        Form1.RxList_Avail_Fields.ClearSelection()
        Form1.RxList_In_Fields.ClearSelection()
        Set_RxLIst_buttons()
    End Sub

    ''' <summary>
    ''' Swaps the order numbers of the selected row and the row above it, then sorts column 0
    ''' ascending so the two rows trade places. For example, a selected row at index 2 with order 2
    ''' gets 1, the row at index 1 gets 2, and after sorting the selected row sits at index 1. Index
    ''' - 1 is valid because up is disabled on row 0.
    ''' </summary>
    Private Sub upBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim S As Integer = Form1.RxList_In_Fields.SelectedRows.Item(0).Cells(0).Value
        Dim index As Integer
        index = Form1.RxList_In_Fields.SelectedRows.Item(0).Index
        Form1.RxList_In_Fields.SelectedRows.Item(0).Cells(0).Value = S - 1
        Form1.RxList_In_Fields.Rows.Item(index - 1).Cells(0).Value = S
        Form1.RxList_In_Fields.Sort(Form1.RxList_In_Fields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_RxLIst_buttons()
    End Sub

    ''' <summary>
    ''' Mirror of upBtn_Click: the selected row takes order S + 1 and the row below takes S, then
    ''' the sort swaps them. Index + 1 is valid because down is disabled on the last row.
    ''' </summary>
    Private Sub downBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim S As Integer = Form1.RxList_In_Fields.SelectedRows.Item(0).Cells(0).Value
        Dim index As Integer
        index = Form1.RxList_In_Fields.SelectedRows.Item(0).Index
        Form1.RxList_In_Fields.SelectedRows.Item(0).Cells(0).Value = S + 1
        Form1.RxList_In_Fields.Rows.Item(index + 1).Cells(0).Value = S
        Form1.RxList_In_Fields.Sort(Form1.RxList_In_Fields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_RxLIst_buttons()
    End Sub

    'LISTY SELECTIONS AND DOUBLE CLICKS
    Private Sub RxList_Avail_fields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clearing the other grid keeps only one of the two grids selected at a time.
        ' Set_RxLIst_buttons therefore enables either select or deselect from a single active
        ' selection.
        Form1.RxList_In_Fields.ClearSelection()
        Set_RxLIst_buttons()
    End Sub

    Private Sub Rxlist_in_fields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.RxList_Avail_Fields.ClearSelection()
        Set_RxLIst_buttons()
    End Sub

    ''' <summary>
    ''' Loads the selected row into the RxList_Field_Change dialog. The font columns go in twice:
    ''' once joined by spaces for display and once joined by "|" for parsing back when the user
    ''' clicks OK.
    ''' </summary>
    Private Sub Rxlist_in_fields_Modify(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim X As Integer = Form1.RxList_In_Fields.SelectedRows.Item(0).Index
        RxList_Field_Change.Field_Name.Text = Form1.RxList_In_Fields.Rows(X).Cells(1).Value
        RxList_Field_Change.Field_Width.Value = Form1.RxList_In_Fields.Rows(X).Cells(2).Value
        RxList_Field_Change.Field_Font.Text = Form1.RxList_In_Fields.Rows(X).Cells(3).Value.ToString + " " + Form1.RxList_In_Fields.Rows(X).Cells(4).Value.ToString + " " + Form1.RxList_In_Fields.Rows(X).Cells(5).Value
        RxList_Field_Change.Field_Font_Delimited.Text = Form1.RxList_In_Fields.Rows(X).Cells(3).Value.ToString + "|" + Form1.RxList_In_Fields.Rows(X).Cells(4).Value.ToString + "|" + Form1.RxList_In_Fields.Rows(X).Cells(5).Value
        ' Width editing is locked for the field equal to entry 15 of
        ' Cmn_NonSQL.Rx_List_Avail_Fields and unlocked for all others.
        If RxList_Field_Change.Field_Name.Text = Cmn_NonSQL.Rx_List_Avail_Fields(15) Then RxList_Field_Change.Field_Width.Enabled = False Else RxList_Field_Change.Field_Width.Enabled = True
        Select Case RxList_Field_Change.ShowDialog
            Case Windows.Forms.DialogResult.OK
                Form1.RxList_In_Fields.Rows.Item(X).Cells(1).Value = RxList_Field_Change.Field_Name.Text
                Form1.RxList_In_Fields.Rows.Item(X).Cells(2).Value = RxList_Field_Change.Field_Width.Value
                ' The delimited text is expected to be name|size|style with a numeric middle part.
                ' For example, "Name|8|Regular" writes "Name", 8 and "Regular" into columns 3 to
                ' 5. Cancel leaves the row unchanged.
                Dim A() As String = Split(RxList_Field_Change.Field_Font_Delimited.Text, "|")
                Form1.RxList_In_Fields.Rows.Item(X).Cells(3).Value = A(0)
                Form1.RxList_In_Fields.Rows.Item(X).Cells(4).Value = CInt(A(1))
                Form1.RxList_In_Fields.Rows.Item(X).Cells(5).Value = A(2)
                Set_RxLIst_buttons()
            Case Windows.Forms.DialogResult.Cancel
        End Select
    End Sub
#End Region
#End Region

#Region "Form1OCMDCConfiguration"
    ''' <summary>
    ''' Sets the buttons of MDC on the Form depending on the SELECTED Records on Form DataGridView
    ''' </summary>
    Public Sub Set_MDCList_buttons()
        'sets the select Button to 'enabled' if any row is selected on the available fields
        If Form1.MDC_Avail_Fields.SelectedRows.Count = 0 Then
            Form1.MDC_Field_Insert.Enabled = False
        Else
            Form1.MDC_Field_Insert.Enabled = True
            Form1.MDC_Field_Up.Enabled = False
            Form1.MDC_Field_down.Enabled = False
        End If
        'sets the deselect Button to 'enabled' if any row is selected on the selected fields
        If Form1.MDC_In_Fields.SelectedRows.Count = 0 Then
            ' Unlike the RxList version, there is no single-row guard here, so Remove stays
            ' enabled whenever an included row is selected, even if it is the last one.
            Form1.MDC_Field_Remove.Enabled = False
            Form1.MDC_Field_Up.Enabled = False
            Form1.MDC_Field_down.Enabled = False
        Else
            Form1.MDC_Field_Remove.Enabled = True
            'sets up/down buttons when more than 1 record is present and a row is selected
            'if the row selected is the 1st row in the grid then up button disabled
            If Form1.MDC_In_Fields.SelectedRows.Item(0).Index = 0 Then
                Form1.MDC_Field_Up.Enabled = False
            Else
                Form1.MDC_Field_Up.Enabled = True
            End If
            'if the row selected is the last row in the grid then down button disabled
            If Form1.MDC_In_Fields.SelectedRows.Item(0).Index = Form1.MDC_In_Fields.Rows.Count - 1 Then Form1.MDC_Field_down.Enabled = False Else Form1.MDC_Field_down.Enabled = True
        End If
        Dim W As Integer = 0
        For X As Integer = 0 To Form1.MDC_In_Fields.RowCount - 1 Step 1 'Calculates the lenght this will add all the missing Widths 
            Try
                ' Column 2 is summed the same way as for RxList: values that cannot be converted
                ' are skipped, and the total goes to MDC_Report_Width.
                W = W + CInt(Form1.MDC_In_Fields.Rows(X).Cells(2).Value)
            Catch ex As Exception
            End Try
        Next
        Form1.MDC_Report_Width.Text = W.ToString
    End Sub

    'INDIVIDUAL BUTTONS: Form1 tab5
    Private Sub MDC_Field_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim index As Integer
        index = Form1.MDC_Avail_Fields.SelectedRows.Item(0).Index
        ' Every MDC field starts at width 100. The order number comes from Rows.Count at insert
        ' time, because no renumbering pass runs before the add.
        Form1.MDC_In_Fields.Rows.Add(Form1.MDC_In_Fields.Rows.Count, Form1.MDC_Avail_Fields.SelectedRows.Item(0).Cells(0).Value, 100, "Arial Narrow", 8, "Regular")
        Form1.MDC_Avail_Fields.Rows.RemoveAt(index)
        Form1.MDC_Avail_Fields.ClearSelection()
        Form1.MDC_In_Fields.ClearSelection()
        Set_MDCList_buttons()
    End Sub

    Private Sub MDC_Field_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim A As String = Form1.MDC_In_Fields.SelectedRows.Item(0).Cells(1).Value
        Dim index As Integer
        index = Form1.MDC_In_Fields.SelectedRows.Item(0).Index
        ' Only the field name returns to the available grid, appended at its end; the width and
        ' font settings of the removed row are dropped.
        Form1.MDC_Avail_Fields.Rows.Add(A)
        Form1.MDC_In_Fields.Rows.RemoveAt(index)
        Form1.MDC_Avail_Fields.ClearSelection()
        Form1.MDC_In_Fields.ClearSelection()
        Set_MDCList_buttons()
    End Sub

    ''' <summary>
    ''' Same swap-then-sort approach as upBtn_Click, applied to the MDC grid. The row above exists
    ''' because up is disabled on row 0.
    ''' </summary>
    Private Sub MDC_Field_up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim S As Integer = Form1.MDC_In_Fields.SelectedRows.Item(0).Cells(0).Value
        Dim index As Integer
        index = Form1.MDC_In_Fields.SelectedRows.Item(0).Index
        Form1.MDC_In_Fields.SelectedRows.Item(0).Cells(0).Value = S - 1
        Form1.MDC_In_Fields.Rows.Item(index - 1).Cells(0).Value = S
        Form1.MDC_In_Fields.Sort(Form1.MDC_In_Fields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_MDCList_buttons()
    End Sub

    ''' <summary>
    ''' Same swap-then-sort approach as downBtn_Click. The row below exists because down is disabled
    ''' on the last row.
    ''' </summary>
    Private Sub MDC_Field_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim S As Integer = Form1.MDC_In_Fields.SelectedRows.Item(0).Cells(0).Value
        Dim index As Integer
        index = Form1.MDC_In_Fields.SelectedRows.Item(0).Index
        Form1.MDC_In_Fields.SelectedRows.Item(0).Cells(0).Value = S + 1
        Form1.MDC_In_Fields.Rows.Item(index + 1).Cells(0).Value = S
        Form1.MDC_In_Fields.Sort(Form1.MDC_In_Fields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Set_MDCList_buttons()
    End Sub

    'LISTY SELECTIONS AND DOUBLE CLICKS
    Private Sub MDC_Avail_Fields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps only one MDC grid selected at a time before recomputing the buttons.
        Form1.MDC_In_Fields.ClearSelection()
        Set_MDCList_buttons()
    End Sub

    Private Sub MDC_In_Fields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MDC_Avail_Fields.ClearSelection()
        Set_MDCList_buttons()
    End Sub

    ''' <summary>
    ''' Same load, edit and write-back flow as Rxlist_in_fields_Modify, using the MDC_Field_Change
    ''' dialog and the same name|size|style parsing on OK.
    ''' </summary>
    Private Sub MDC_In_Fields_Modify(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim X As Integer = Form1.MDC_In_Fields.SelectedRows.Item(0).Index
        MDC_Field_Change.Field_Name.Text = Form1.MDC_In_Fields.Rows(X).Cells(1).Value
        MDC_Field_Change.Field_Width.Value = Form1.MDC_In_Fields.Rows(X).Cells(2).Value
        MDC_Field_Change.Field_Font.Text = Form1.MDC_In_Fields.Rows(X).Cells(3).Value.ToString + " " + Form1.MDC_In_Fields.Rows(X).Cells(4).Value.ToString + " " + Form1.MDC_In_Fields.Rows(X).Cells(5).Value
        MDC_Field_Change.Field_Font_Delimited.Text = Form1.MDC_In_Fields.Rows(X).Cells(3).Value.ToString + "|" + Form1.MDC_In_Fields.Rows(X).Cells(4).Value.ToString + "|" + Form1.MDC_In_Fields.Rows(X).Cells(5).Value
        ' Width editing is locked for the field equal to entry 15 of Cmn_NonSQL.MDC_Avail_Fields.
        If MDC_Field_Change.Field_Name.Text = Cmn_NonSQL.MDC_Avail_Fields(15) Then MDC_Field_Change.Field_Width.Enabled = False Else MDC_Field_Change.Field_Width.Enabled = True
        Select Case MDC_Field_Change.ShowDialog
            Case Windows.Forms.DialogResult.OK
                Form1.MDC_In_Fields.Rows.Item(X).Cells(1).Value = MDC_Field_Change.Field_Name.Text
                Form1.MDC_In_Fields.Rows.Item(X).Cells(2).Value = MDC_Field_Change.Field_Width.Value
                Dim A() As String = Split(MDC_Field_Change.Field_Font_Delimited.Text, "|")
                Form1.MDC_In_Fields.Rows.Item(X).Cells(3).Value = A(0)
                Form1.MDC_In_Fields.Rows.Item(X).Cells(4).Value = CInt(A(1))
                Form1.MDC_In_Fields.Rows.Item(X).Cells(5).Value = A(2)
                Set_MDCList_buttons()
            Case Windows.Forms.DialogResult.Cancel
        End Select
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Groups seven public fields (Table, Engine, ITEM, ValueChar, ValueInt, KEEP and Config_No)
    ''' into one value type. Because it is a Structure, assigning it copies every field instead of
    ''' sharing a reference.
    ''' </summary>
    Public Structure Orig_Preview_Values_Struc
        Public Table As String
        Public Engine As String
        Public ITEM As String
        Public ValueChar As String
        Public ValueInt As Integer
        Public KEEP As String
        Public Config_No As Integer
    End Structure

End Module
