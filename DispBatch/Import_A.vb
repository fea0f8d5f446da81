' Previews a pending patient and medication import, lets the user choose an action for each row,
' and then runs the import. On load, Pre_Import_Check runs, and a grid row is built for each entry
' in the shared Patient_Import_List. Selecting a patient fills one grid with that patient's
' medications in the file and another with medications flagged Not_In_File. Clicking an action
' cell cycles its text and writes the new action back into the matching list entry, which
' Import_Data later reads. Every lookup matches grid rows to list entries by the string
' "LastName,FirstName".
Imports Common

Public Class Import_A

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Switches the grids from the action view to the result view before importing, so the rows
        ' show outcomes from now on.
        Patient_DGV.Columns("Result").Visible = True
        Meds_DGV.Columns("Result2").Visible = True
        Other_Meds_DGV.Columns("Result3").Visible = True

        Patient_DGV.Columns("Action").Visible = False
        Meds_DGV.Columns("Action2").Visible = False
        Other_Meds_DGV.Columns("Action3").Visible = False

        ' Lets the grids repaint with the new column layout before the import work starts.
        Common.DoEvents()


        Import_Data()


        ' Only Close remains after the import, so the import cannot be started a second time from
        ' this dialog.
        Close_Button.Visible = True
        OK_Button.Visible = False
        Cancel_Button.Visible = False


    End Sub
    Public Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Colours a whole row by the first letter of the named cell, so "REPLACE" and "RESULT" text
    ''' share a colour scheme; for example "REPLACE" gives "R" and LightBlue.
    ''' </summary>
    Public Sub Set_Color(ByRef DGV As DataGridView, ByVal Rowindex As Integer, ByVal Action_Name As String)

        Dim DGVColor As Color

        ' A letter outside this list leaves DGVColor at the default Color value.
        Select Case DGV.Rows(Rowindex).Cells(Action_Name).Value.ToString.ToUpper.Substring(0, 1)
            Case "I"
                DGVColor = Color.LightGray
            Case "R"
                DGVColor = Color.LightBlue
            Case "N"
                DGVColor = Color.LightGreen
            Case "F"
                DGVColor = Color.DimGray
            Case "E"
                DGVColor = Color.Red
            Case "S"
                DGVColor = Color.Green
            Case "D"
                DGVColor = Color.Coral
        End Select

        ' Every column of the row gets the same back colour, not just the action cell.
        For x As Integer = 0 To DGV.ColumnCount - 1
            DGV.Rows(Rowindex).Cells(x).Style.BackColor = DGVColor
        Next

    End Sub

    ''' <summary>
    ''' Resets the dialog to its pre-import state: OK and Cancel shown, Close hidden, warnings
    ''' cleared and the progress bar at zero.
    ''' </summary>
    Private Sub Import_A_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        ControlBox = True
        Close_Button.Visible = False

        OK_Button.Visible = True
        Cancel_Button.Visible = True

        ProgressBar1.Value = 0

        Warning_Lst.Items.Clear()
        Warning_Lst.Visible = False

        ' The list is emptied before Pre_Import_Check runs, and the grid rows below are built from
        ' the list only after that check.
        Patient_Info_List.Clear()
        Pre_Import_Check()

        ' Column visibility is set before rows are added, because the colouring in
        ' SelectionChanged picks the Action or Result column from it.
        Patient_DGV.Columns("Result").Visible = False
        Meds_DGV.Columns("Result2").Visible = False
        Other_Meds_DGV.Columns("Result3").Visible = False

        Patient_DGV.Columns("Action").Visible = True
        Meds_DGV.Columns("Action2").Visible = True
        Other_Meds_DGV.Columns("Action3").Visible = True

        Patient_DGV.Rows.Clear()

        Dim Temp_F_Line As Non_SQL.F_Line_Struc

        For x As Integer = 0 To Patient_Import_List.Count - 1
            Temp_F_Line = Patient_Import_List.Item(x).F_Line
            With Patient_Import_List.Item(x)
                ' The cell order is name, Action, Result, Frozen, IDNO; cell 0 is the lookup key
                ' and cell 1 is the Action column that the click handler checks.
                Patient_DGV.Rows.Add(Temp_F_Line.LastName & "," & Temp_F_Line.FirstName, .Action, .Result, .Frozen, .IDNO)
                Set_Color(Patient_DGV, Patient_DGV.RowCount - 1, "Action")
            End With
        Next
        ' Mono selects the first row while it is added, before its name is set: its meds are
        ' loaded here.
        Patient_DGV_SelectionChanged(Patient_DGV, EventArgs.Empty)

        Common.DoEvents()

    End Sub


    ''' <summary>
    ''' Rebuilds both medication grids for the single selected patient and resizes them to share the
    ''' height of the patient grid.
    ''' </summary>
    Private Sub Patient_DGV_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Patient_DGV.SelectionChanged
        If Patient_DGV.SelectedRows.Count = 1 Then

            Dim Temp_Med_Import_Struc As Med_Import_Struc

            For x As Integer = 0 To Patient_Import_List.Count - 1
                ' Both grids are cleared only when a matching patient is found, so an unmatched
                ' name leaves the previous rows in place.
                If Patient_Import_List(x).F_Line.LastName & "," & Patient_Import_List(x).F_Line.FirstName = Patient_DGV.SelectedRows(0).Cells(0).Value Then
                    Meds_DGV.Rows.Clear()
                    Other_Meds_DGV.Rows.Clear()
                    For y As Integer = 0 To Patient_Import_List(x).Meds.Count - 1
                        Temp_Med_Import_Struc = Patient_Import_List(x).Meds.Item(y)
                        With Temp_Med_Import_Struc
                            ' Meds flagged Not_In_File go to the lower grid and all others to the
                            ' upper grid, both with cells Rx_No, RX_Name, RX_Desc, Action, Result,
                            ' Frozen, Pill_No.
                            If .Not_In_File Then
                                Other_Meds_DGV.Rows.Add(.M_Line.Rx_No, .M_Line.RX_Name, .M_Line.RX_Desc, .Action, .Result, .Frozen, .Pill_No)
                                ' Colour follows the chosen action while previewing and the result
                                ' once the import has run.
                                If Other_Meds_DGV.Columns("Action3").Visible Then
                                    Set_Color(Other_Meds_DGV, Other_Meds_DGV.RowCount - 1, "Action3")
                                Else
                                    Set_Color(Other_Meds_DGV, Other_Meds_DGV.RowCount - 1, "Result3")
                                End If
                            Else
                                Meds_DGV.Rows.Add(.M_Line.Rx_No, .M_Line.RX_Name, .M_Line.RX_Desc, .Action, .Result, .Frozen, .Pill_No)
                                If Meds_DGV.Columns("Action2").Visible Then
                                    Set_Color(Meds_DGV, Meds_DGV.RowCount - 1, "Action2")
                                Else
                                    Set_Color(Meds_DGV, Meds_DGV.RowCount - 1, "Result2")
                                End If
                            End If
                        End With
                    Next
                End If
            Next

            ' With no extra meds, the upper grid takes the full patient grid height and the lower
            ' grid and its label are hidden.
            If Other_Meds_DGV.Rows.Count = 0 Then
                Other_Meds_DGV.Visible = False
                Meds_Not_in_Import_Lbl.Visible = False
                Meds_DGV.Height = Patient_DGV.Height
            Else
                Other_Meds_DGV.Visible = True
                Meds_Not_in_Import_Lbl.Visible = True

                Dim A As Double
                Dim B As Double

                ' A is the upper grid's share of all med rows; for example 3 and 1 rows give A =
                ' 0.75 and B = 0.25.
                A = Meds_DGV.RowCount / (Other_Meds_DGV.RowCount + Meds_DGV.RowCount)
                B = 1 - A

                ' Each grid keeps at least 20 percent of the height; 1 and 9 rows give A = 0.1,
                ' which is raised to 0.2 with B set to 0.8.
                If A < 0.2 Then
                    A = 0.2
                    B = 0.8
                ElseIf B < 0.2 Then
                    B = 0.2
                    A = 0.8
                End If

                ' The 35 pixels set aside equal the 15 pixel gap above the label plus the 20 pixel
                ' step below it; with a height of 435, A = 0.75 gives 300 and B gives 100.
                Meds_DGV.Height = (Patient_DGV.Height - 35) * A

                Dim Temp_Point As Point
                Temp_Point = Meds_DGV.Location
                Temp_Point.Y = Temp_Point.Y + Meds_DGV.Height + 15
                Meds_Not_in_Import_Lbl.Location = Temp_Point
                Temp_Point.Y = Temp_Point.Y + 20
                Other_Meds_DGV.Height = (Patient_DGV.Height - 35) * B
                Other_Meds_DGV.Location = Temp_Point
            End If
        End If
    End Sub

    Private Sub Close_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' Cycles a patient's action when its Action cell (column 1) is clicked and stores the new
    ''' value in Patient_Import_List.
    ''' </summary>
    Private Sub Patient_DGV_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Patient_DGV.CellContentClick

        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then

            Dim Temp_List As Patient_Import_Struc
            Dim Temp_List_Index As Integer = 0

            ' With duplicate names, the last matching entry is the one updated.
            For x As Integer = 0 To Patient_Import_List.Count - 1
                If Patient_Import_List.Item(x).F_Line.LastName & "," & Patient_Import_List.Item(x).F_Line.FirstName = Patient_DGV.Rows(e.RowIndex).Cells(0).Value Then
                    Temp_List = Patient_Import_List.Item(x)
                    Temp_List_Index = x
                End If
            Next

            ' REPLACE and NEW both go to IGNORE, and IGNORE goes back to REPLACE or NEW depending
            ' on IDNO.
            Select Case Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Case Is = "REPLACE"
                    Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "IGNORE"
                Case Is = "NEW"
                    Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "IGNORE"
                Case Is = "IGNORE"
                    ' An IDNO of zero or more leads to REPLACE, and a negative IDNO leads to NEW.
                    If Not Temp_List.IDNO < 0 Then
                        Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "REPLACE"
                    Else
                        Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "NEW"
                    End If
            End Select

            ' The edited entry is put back at its original index, so the list order still matches
            ' the grid order.
            Temp_List.Action = Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Patient_Import_List.RemoveAt(Temp_List_Index)
            Patient_Import_List.Insert(Temp_List_Index, Temp_List)

            If Patient_DGV.Columns("Action").Visible Then
                Set_Color(Patient_DGV, e.RowIndex, "Action")
            Else
                Set_Color(Patient_DGV, e.RowIndex, "Action")
            End If


        End If

    End Sub

    ''' <summary>
    ''' Cycles a file medication's action (column 3) for the selected patient and stores it inside
    ''' that patient's Meds list.
    ''' </summary>
    Private Sub Med_DGV_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Meds_DGV.CellContentClick

        If e.ColumnIndex = 3 And e.RowIndex >= 0 Then

            Dim Temp_List As Patient_Import_Struc
            Dim Temp_List_Index As Integer = 0
            Dim Temp_Med_Imp_Struc As Med_Import_Struc
            Dim Temp_Med_Imp_Struc_Index As Integer = 0

            For x As Integer = 0 To Patient_Import_List.Count - 1
                If Patient_Import_List.Item(x).F_Line.LastName & "," & Patient_Import_List.Item(x).F_Line.FirstName = Patient_DGV.SelectedRows(0).Cells(0).Value Then
                    Temp_List = Patient_Import_List.Item(x)
                    Temp_List_Index = x

                    With Temp_List
                        For y As Integer = 0 To .Meds.Count - 1
                            ' A medication is identified by matching Rx_No, RX_Name and RX_Desc
                            ' against grid cells 0 to 2.
                            If .Meds(y).M_Line.Rx_No = Meds_DGV.Rows(e.RowIndex).Cells(0).Value And .Meds(y).M_Line.RX_Name = Meds_DGV.Rows(e.RowIndex).Cells(1).Value And .Meds(y).M_Line.RX_Desc = Meds_DGV.Rows(e.RowIndex).Cells(2).Value Then
                                Temp_Med_Imp_Struc = .Meds(y)
                                Temp_Med_Imp_Struc_Index = y
                            End If
                        Next
                    End With

                End If
            Next

            Select Case Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Case Is = "REPLACE"
                    Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "IGNORE"
                Case Is = "NEW"
                    Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "IGNORE"
                Case Is = "IGNORE"
                    ' A medication with a Pill_No of zero or more, or flagged Not_In_File, goes
                    ' back to REPLACE; otherwise it becomes NEW.
                    If Temp_Med_Imp_Struc.Pill_No >= 0 Or Temp_Med_Imp_Struc.Not_In_File Then
                        Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "REPLACE"
                    Else
                        Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "NEW"
                    End If
            End Select

            ' The medication goes back into the patient's Meds list, and the patient then goes
            ' back into Patient_Import_List, both at their original indexes.
            Temp_Med_Imp_Struc.Action = Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Temp_List.Meds.RemoveAt(Temp_Med_Imp_Struc_Index)
            Temp_List.Meds.Insert(Temp_Med_Imp_Struc_Index, Temp_Med_Imp_Struc)
            Patient_Import_List.RemoveAt(Temp_List_Index)
            Patient_Import_List.Insert(Temp_List_Index, Temp_List)

            Set_Color(Meds_DGV, e.RowIndex, "Action2")

        End If
    End Sub

    ''' <summary>
    ''' Handles the lower grid, where meds flagged Not_In_File only toggle between DELETE and
    ''' IGNORE.
    ''' </summary>
    Private Sub Other_Med_DGV_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Other_Meds_DGV.CellContentClick

        If e.ColumnIndex = 3 And e.RowIndex >= 0 Then

            Dim Temp_List As Patient_Import_Struc
            Dim Temp_List_Index As Integer = 0
            Dim Temp_Med_Imp_Struc As Med_Import_Struc
            Dim Temp_Med_Imp_Struc_Index As Integer = 0

            For x As Integer = 0 To Patient_Import_List.Count - 1
                If Patient_Import_List.Item(x).F_Line.LastName & "," & Patient_Import_List.Item(x).F_Line.FirstName = Patient_DGV.SelectedRows(0).Cells(0).Value Then
                    Temp_List = Patient_Import_List.Item(x)
                    Temp_List_Index = x

                    With Temp_List
                        For y As Integer = 0 To .Meds.Count - 1
                            If .Meds(y).M_Line.Rx_No = Other_Meds_DGV.Rows(e.RowIndex).Cells(0).Value And .Meds(y).M_Line.RX_Name = Other_Meds_DGV.Rows(e.RowIndex).Cells(1).Value And .Meds(y).M_Line.RX_Desc = Other_Meds_DGV.Rows(e.RowIndex).Cells(2).Value Then
                                Temp_Med_Imp_Struc = .Meds(y)
                                Temp_Med_Imp_Struc_Index = y
                            End If
                        Next
                    End With

                End If
            Next

            Select Case Other_Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Case Is = "DELETE"
                    Other_Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "IGNORE"
                Case Is = "IGNORE"
                    Other_Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "DELETE"
            End Select

            ' Written back the same way as in the upper grid: medication into Meds, then patient
            ' into the list.
            Temp_Med_Imp_Struc.Action = Other_Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            Temp_List.Meds.RemoveAt(Temp_Med_Imp_Struc_Index)
            Temp_List.Meds.Insert(Temp_Med_Imp_Struc_Index, Temp_Med_Imp_Struc)
            Patient_Import_List.RemoveAt(Temp_List_Index)
            Patient_Import_List.Insert(Temp_List_Index, Temp_List)

            Set_Color(Other_Meds_DGV, e.RowIndex, "Action3")

        End If
    End Sub

    ''' <summary>
    ''' Opens a web page in the default browser; any failure to start it is ignored.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

        Dim p As New Process

        Try
            Process.Start("https://www.video.example/channel/demo-channel/featured")
            p.Dispose()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on both Cancel and Close: SoftFile is replaced with the contents of SoftFile_Temp,
    ''' which is then emptied.
    ''' </summary>
    Private Sub Import_A_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SoftFile.Clear()
        SoftFile.AddRange(SoftFile_Temp)
        SoftFile_Temp.Clear()
    End Sub

    ''' <summary>
    ''' Shows a medication's Differences text as the tooltip of its Action2 cell, looked up through
    ''' the selected patient.
    ''' </summary>
    Public Sub Meds_DGV_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles Meds_DGV.CellFormatting

        If Patient_DGV.SelectedRows.Count = 1 Then
            If e.ColumnIndex = Meds_DGV.Columns("Action2").Index AndAlso e.Value IsNot Nothing Then

                Dim Temp_List As Patient_Import_Struc
                Dim myCell As DataGridViewCell = CType(Meds_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCell)

                For x As Integer = 0 To Patient_Import_List.Count - 1
                    If Patient_Import_List.Item(x).F_Line.LastName & "," & Patient_Import_List.Item(x).F_Line.FirstName = Patient_DGV.SelectedRows(0).Cells(0).Value Then
                        Temp_List = Patient_Import_List.Item(x)

                        For y As Integer = 0 To Temp_List.Meds.Count - 1
                            If Temp_List.Meds(y).M_Line.Rx_No = Meds_DGV.Rows(e.RowIndex).Cells(0).Value And Temp_List.Meds(y).M_Line.RX_Name = Meds_DGV.Rows(e.RowIndex).Cells(1).Value And Temp_List.Meds(y).M_Line.RX_Desc = Meds_DGV.Rows(e.RowIndex).Cells(2).Value Then
                                ' Null or whitespace-only Differences leave the tooltip unchanged.
                                If Temp_List.Meds(y).Differences IsNot Nothing Then
                                    If Temp_List.Meds(y).Differences.Trim.Length > 0 Then
                                        myCell.ToolTipText = Temp_List.Meds(y).Differences
                                    End If
                                End If
                            End If

                        Next

                    End If
                Next
                myCell = Nothing

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the Action cell tooltip to the Differences text of the patient whose name matches the
    ''' row's cell 0.
    ''' </summary>
    Public Sub Patient_DGV_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles Patient_DGV.CellFormatting

        If e.ColumnIndex = Patient_DGV.Columns("Action").Index AndAlso e.Value IsNot Nothing Then

            Dim myCell As DataGridViewCell = CType(Patient_DGV.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCell)

            For x As Integer = 0 To Patient_Import_List.Count - 1
                If Patient_Import_List.Item(x).F_Line.LastName & "," & Patient_Import_List.Item(x).F_Line.FirstName = Patient_DGV.Rows(e.RowIndex).Cells(0).Value Then
                    myCell.ToolTipText = Patient_Import_List.Item(x).Differences
                End If
            Next
            myCell = Nothing
        End If

    End Sub


End Class
