' Handles events on the patient information form's medication grid and nearby controls. These
' cover layout on resize, a per-intake-time detail dialog built from grid rows, saving the sort
' state, marking a medication for deletion or discontinuation, status filter changes, clearing the
' patient photo, shrinking images and resolving the prescriber ID. Every handler works directly on
' the shared PatientInfo form and on module-level state such as PatientInfo_Resize, the Med_Sort
' values, Manual_Config and Patient_Info_Config_Changed. The deletion, status and
' medication-number handlers end with Set_Grid_Color so that row colors match the changed values.
Imports Common.Non_SQL
Imports MySql.Data.MySqlClient
Imports Pabo.Calendar

Partial Module Patient_Info_Module
    
    ''' <summary>
    ''' The grid is stretched to the form width minus 60, and its bottom stays 20 pixels above the
    ''' delete button. The four text boxes take the form width minus 447, so a 1000-wide form gives
    ''' 553-wide boxes. Size is a structure, so each one is copied, changed and then assigned back.
    ''' </summary>
    Private Sub PatientInfo_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        PatientInfo.Med_GridView.Width = PatientInfo.Width - 60
        PatientInfo.Med_GridView.Height = PatientInfo.Del_Med_Button.Location.Y - PatientInfo.Med_GridView.Location.Y - 20
        Dim New_Size As Size = PatientInfo.Allergies.Size
        New_Size.Width = PatientInfo.Size.Width - 447
        PatientInfo.Allergies.Size = New_Size
        New_Size = PatientInfo.Diagnosis.Size
        New_Size.Width = PatientInfo.Size.Width - 447
        PatientInfo.Diagnosis.Size = New_Size
        New_Size = PatientInfo.Other_Info.Size
        New_Size.Width = PatientInfo.Size.Width - 447
        PatientInfo.Other_Info.Size = New_Size
        New_Size = PatientInfo.Patient_Comment.Size
        New_Size.Width = PatientInfo.Size.Width - 447
        PatientInfo.Patient_Comment.Size = New_Size
        Dim New_Loc As Point = PatientInfo.Intake_Times_Lbl.Location
        ' Places Mult_Intake_Times 10 pixels to the right of the label's right edge, so it moves
        ' when the label's width changes.
        New_Loc.X = New_Loc.X + PatientInfo.Intake_Times_Lbl.Size.Width + 10
        PatientInfo.Mult_Intake_Times.Location = New_Loc

        Set_Initial_Grid_Size(PatientInfo.Med_GridView, "MEDS")
        PatientInfo.Refresh()
        ' The location handler below sets the same flag, so both a resize and a move mark the
        ' layout as changed.
        PatientInfo_Resize = True
    End Sub

    Private Sub PatientInfo_LocChanged(ByVal sender As Object, ByVal e As EventArgs)
        PatientInfo_Resize = True
    End Sub

    ''' <summary>
    ''' Each intake-times cell holds either four ';'-separated groups or one group, and each group
    ''' is a '##'-separated list that pairs by index with the '##'-separated instructions. For
    ''' example, "1##2;0##1;0##0;1##1" with instructions "A##B" adds row A with 1,0,0,1 and row B
    ''' with 2,1,0,1.
    ''' </summary>
    Private Sub Show_Meds_Grid_Click(ByVal sender As Object, ByVal e As EventArgs)
        Med_GridView.DataGrid1.Rows.Clear()

        For i = 0 To PatientInfo.Med_GridView.Rows.Count - 1
            Dim Arry1 As String() = Split(CStr(PatientInfo.Med_GridView.Rows(i).Cells(Loc_Intake_Times).Value), ";")
            Dim Arry2 As String() = Split(CStr(PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxInstr).Value), "##")
            Dim Intake_Times1(), Intake_Times2(), Intake_Times3(), Intake_Times4() As String

            ' Any group count other than four is treated as a single group, and the last three
            ' quantity columns are left blank.
            If Arry1.Length <> 4 Then
                Intake_Times1 = Split(Arry1(0), "##")
            Else
                Intake_Times1 = Split(Arry1(0), "##")
                Intake_Times2 = Split(Arry1(1), "##")
                Intake_Times3 = Split(Arry1(2), "##")
                Intake_Times4 = Split(Arry1(3), "##")
            End If

            ' The first group's entry count sets how many detail rows are added, so Arry2 and the
            ' other groups are indexed by the same r.
            For r = 0 To Intake_Times1.Length - 1

                If Arry1.Length = 4 Then
                    Med_GridView.DataGrid1.Rows.Add(PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxNo).Value,
                                                PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxName).Value,
                                                PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxDesc).Value,
                                                Arry2(r),
                                                Return_Grid_Qty(Intake_Times1(r)),
                                                Return_Grid_Qty(Intake_Times2(r)),
                                                Return_Grid_Qty(Intake_Times3(r)),
                                                Return_Grid_Qty(Intake_Times4(r)))
                Else
                    Med_GridView.DataGrid1.Rows.Add(PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxNo).Value,
                                                PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxName).Value,
                                                PatientInfo.Med_GridView.Rows(i).Cells(Loc_RxDesc).Value,
                                                Arry2(r),
                                                Return_Grid_Qty(Intake_Times1(r)), "", "", "")
                End If
            Next

        Next i

        ' The change handlers are attached only while the dialog is open and are removed
        ' afterwards. A Retry result hands off to the edit-medication handler.
        Set_All_change_Handlers(Med_GridView, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed,
                                AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
        If Med_GridView.ShowDialog() = DialogResult.Retry Then
            PatientInfo.Edit_Med_Button_Click(sender, e)
        End If

        Remove_All_change_Handlers(Med_GridView, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed,
                                AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
    End Sub

    ''' <summary>
    ''' Saves the sorted column's index and header and the first letter of the sort order: "A" for
    ''' ascending, "D" for descending, "N" for none.
    ''' </summary>
    Private Sub Datagridview1_Sorted(ByVal sender As Object, ByVal e As EventArgs)
        Med_Sort_Col = PatientInfo.Med_GridView.SortedColumn.Index
        Med_Sort_Name = PatientInfo.Med_GridView.SortedColumn.HeaderText
        Med_sort_Order = PatientInfo.Med_GridView.SortOrder.ToString().Substring(0, 1)
    End Sub

    ''' <summary>
    ''' The dialog shows the name as "Last, First" and the current due date, and its picker starts
    ''' at now. Only an OK result writes the picked date back, formatted yyyy-MM-dd.
    ''' </summary>
    Public Sub Modify_CalDate_Click(ByVal sender As Object, ByVal e As EventArgs)
        Chg_Due_Date.Patient_Name.Text = PatientInfo.LastNameTextBox.Text + ", " +
                                         PatientInfo.FirstNameTextBox.Text

        Chg_Due_Date.Cur_Date.Text = PatientInfo.Next_Due_Date.Text
        Chg_Due_Date.DateTimePicker1.Value = Now
        If Chg_Due_Date.ShowDialog() = DialogResult.OK Then
            PatientInfo.Next_Due_Date.Text = Format(Chg_Due_Date.DateTimePicker1.Value, "yyyy-MM-dd")
        End If
    End Sub

    Public Sub Del_Med_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the first row that passes the state test is handled, because Exit For stops the
        ' loop after it.
        For r = 1 To PatientInfo.Med_GridView.Rows.Count
            If PatientInfo.Med_GridView.Rows.GetRowState(r - 1) - DataGridViewElementStates.Visible >= DataGridViewElementStates.Selected Then
                ' eMAR patients get a dialog. A checked box gives the status "DELETE_" and an
                ' unchecked one gives "DISC", and the chosen yyyy-MM-dd date is appended to
                ' either. Other patients get a plain "DELETE" with no date.
                If Cmn_NonSQL.Is_eMAR_Patient(PatientInfo.Fac_ID.Text, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) Then
                    Delete_Discontinue.Med_Data.Text = PatientInfo.Med_GridView.Rows(r - 1).Cells(Loc_RxName).Value & " " & PatientInfo.Med_GridView.Rows(r - 1).Cells(Loc_RxDesc).Value
                    If Delete_Discontinue.ShowDialog() = DialogResult.OK Then
                        If Delete_Discontinue.CheckBox1.Checked Then
                            PatientInfo.Med_GridView.Rows(r - 1).Cells(Loc_Status).Value = "DELETE_"
                        Else
                            PatientInfo.Med_GridView.Rows(r - 1).Cells(Loc_Status).Value = "DISC"

                        End If
                        PatientInfo.Med_GridView.Rows(r - 1).Cells(Loc_Status).Value += _
                            Format(Delete_Discontinue.DateTimePicker1.Value, "yyyy-MM-dd")
                    Else
                        MsgBox("Action Cancelled !")
                    End If
                Else
                    PatientInfo.Med_GridView.Rows(r - 1).Cells(Loc_Status).Value = "DELETE"
                End If
                Exit For

            End If
        Next
        ' Colors are reapplied even when no row was selected or the action was cancelled.
        Set_Grid_Color()
    End Sub

    ''' <summary>
    ''' Saves the selected status index and then rebuilds icons and colors behind the wait dialog.
    ''' The DoEvents calls let the dialog paint before the work starts and disappear after it ends.
    ''' </summary>
    Public Sub Med_Status_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Manual_Config.Med_Status = PatientInfo.Med_Status.SelectedIndex
        Wait_Dialog.Show()
        Common.DoEvents()
        Set_Icons_Grid_View()
        Grid_Add_Icons(PatientInfo.Med_GridView, Meds_Cols)
        Set_Grid_Color()
        Patient_Info_Config_Changed = True
        Wait_Dialog.Hide()
        Common.DoEvents()
    End Sub
    Public Sub Med_No_CB_Changed(ByVal sender As Object, ByVal e As EventArgs)

        Remove_All_Patient_Change_Handlers()
        ' Saves the checkbox state in the config, recolors the grid and marks the config as
        ' changed.
        Manual_Config.Med_No = PatientInfo.Med_No_CB.Checked
        Set_Grid_Color()
        Patient_Info_Config_Changed = True
    End Sub

    Private Sub ClearPictureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The default is a new random GUID, so it is used only when no facility ID matches. The
        ' match ignores case and surrounding spaces, and the last match wins.
        Dim Facility_GUID As String = Guid.NewGuid().ToString()
        For i = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities(i).Facility_ID.Trim().ToUpper = _
            PatientInfo.Fac_ID.Text.Trim().ToUpper Then
                Facility_GUID = Config.Common.Facilities(i).Facility_GUID

            End If
        Next

        ' On failure a message is shown and the current picture is kept. The placeholder image is
        ' set only after a successful save.
        If Not Common.Save_Patient_Photo("NOTHING", IDNO, Facility_GUID) Then
            MsgBox("Error Removing Patient image")
            Exit Sub
        End If
        PatientInfo.PictureBox1.Image = My.Resources.No_image
    End Sub

    ''' <summary>
    ''' Scales by the smaller of the two ratios so the image fits inside size and keeps its aspect
    ''' ratio. For example, 400x200 into 100x100 gives scales 0.25 and 0.5, so the result is 100x50.
    ''' </summary>
    Public Function ResizeImage(image As Image, size As Size) As Image
        Dim originalWidth As Integer = image.Width
        Dim originalHeight As Integer = image.Height
        Dim scaleX As Single = CSng(size.Width) / CSng(originalWidth)
        Dim scaleY As Single = CSng(size.Height) / CSng(originalHeight)
        Dim scale As Single = Math.Min(scaleX, scaleY)
        Dim newWidth As Integer = CInt(originalWidth * scale)
        Dim newHeight As Integer = CInt(originalHeight * scale)
        Dim Resized_Image As Image = New Bitmap(newWidth, newHeight)

        Using fx As Graphics = Graphics.FromImage(Resized_Image)
            fx.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            fx.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        ' When the result is not narrower than the original, the new bitmap is disposed and the
        ' original is returned, so an image is never enlarged.
        If Resized_Image.Size.Width < image.Size.Width Then
            Return Resized_Image
        Else
            Resized_Image.Dispose()
            Return image
        End If
    End Function

    Private Sub Patient_Doctor_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The ID starts at "-1" and stays there unless the text exactly matches a prescriber's
        ' "Last, First". If several match, the last one wins.
        PatientInfo.Patient_Dr_ID.Text = "-1"
        For i = 0 To Config.Common.Prescribers.Count - 1
            If PatientInfo.Patient_Doctor.Text = _
                Config.Common.Prescribers(i).Prescriber_LastName + ", " + Config.Common.Prescribers(i).Prescriber_FirstName Then
                PatientInfo.Patient_Dr_ID.Text = Config.Common.Prescribers(i).Presc_ID.ToString
            End If
        Next
    End Sub

    ''' <summary>
    ''' Holds a per-medication flag for each icon type, plus Max_Icons.
    ''' </summary>
    Public Structure Med_Icons_Struc
        Public Is_PRN As Boolean
        Public IS_onHold As Boolean
        Public Is_Treatment As Boolean
        Public Is_Profile As Boolean
        Public Is_Expired As Boolean
        Public Is_Manual As Boolean
        Public Is_Controlled As Boolean
        Public Is_HOA_Err As Boolean
        Public Is_Hazardous As Boolean
        Public Max_Icons As Integer
    End Structure

End Module
