' Handles patient form events for editing medication grouping and intake times, opening a
' per-patient spreadsheet, and clearing or changing the facility selection. Most handlers end by
' calling PatientInfo.Set_buttons so the buttons match the new state.
Partial Module Patient_Info_Module

    ''' <summary>
    ''' The change handlers stay attached only while the dialog is open. On any result other than OK
    ''' or Abort, the earlier intake-time selection is restored.
    ''' </summary>
    Private Sub Customize_Intake_Times(sender As Object, e As EventArgs)
        Dim Selected_Item As String = PatientInfo.Intake_Times.SelectedItem
        Dim Result As DialogResult

        If Common.Run_In_LTC_Mode Then Set_View_Only(Meds_Grouping, False)  'Allows intake times or other changes to be made. Dont want ability to change Startdate.
        Set_All_change_Handlers(Meds_Grouping, AddressOf Main_Info_Changed,
                                AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed,
                                AddressOf Main_Info_Changed)
        ' ShowDialog blocks until the grouping form closes, and its result decides which message
        ' or rollback follows.
        Result = Meds_Grouping.ShowDialog()
        Remove_All_change_Handlers(Meds_Grouping, AddressOf Main_Info_Changed,
                                   AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed,
                                   AddressOf Main_Info_Changed)
        If Result = DialogResult.OK Then
            PatientInfo.ToolTip1.Show("Med Grouping Saved in Database", PatientInfo.Int_Time_Cust, 50, 0, 2000)
        ElseIf Result = DialogResult.Abort Then
            MsgBox("Error Saving Med Grouping")
        Else
            PatientInfo.Intake_Times.SelectedItem = Selected_Item
        End If

        'Set the changed flag if changes made to med groups in med grouping form.
        If Meds_Grouping.Changes_Done Then Updates_Made = True
        PatientInfo.Set_buttons()
        Set_Intake_Times_View()
    End Sub

    Private Sub Additional_Info_Click(sender As Object, e As EventArgs)

        ' Returns without showing an editor when the spreadsheet cannot be opened.
        If Common.Open_SpreadSheet(IDNO) = False Then Return
        ' The path is DataDir\SS plus IDNO plus .xlsx, so IDNO 42 gives SS42.xlsx.
        Dim RE As New unvell.ReoGrid.Editor.ReoGridEditor(Global.Common.SQL_Cls.DataDir & "\SS" & IDNO.ToString & ".xlsx",
                                                        PatientInfo.FirstNameTextBox.Text & " " & PatientInfo.LastNameTextBox.Text)
        RE.ShowDialog()
        ' Saving waits until the modal editor closes, and only then is the editor disposed.
        Common.Save_SpreadSheet(IDNO)
        RE.Dispose()
    End Sub

    Private Sub Facility_Clear_Click(sender As Object, e As EventArgs)
        ' Index -1 leaves no facility selected.
        PatientInfo.Fac_ID.SelectedIndex = -1
        PatientInfo.Set_buttons()
    End Sub

    Private Sub Facility_Changed(sender As Object, e As EventArgs)
        PatientInfo.Set_buttons()
    End Sub
End Module
