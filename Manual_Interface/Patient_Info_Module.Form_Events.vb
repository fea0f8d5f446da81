' Event handlers and helpers behind the patient information form: they log a view, track unsaved
' edits, put medications on or off hold from a grid context menu, filter which medication rows
' show, add new medications, and save grid, size and config settings on close. They share module
' state: Updates_Made is set by edits and read at closing, Meds_Cols holds the column definitions,
' and the Loc_* column indexes come from it. Set_Field_Loc must run before any code that reads a
' Loc_* index. A right-click must set Context_Row before the hold menu item acts on it.
Imports Common.Json_Config
Imports Common.LogTrace
Imports Common.Non_SQL
Imports Common.Validation
Imports System.ComponentModel


Partial Module Patient_Info_Module

    ''' <summary>
    ''' Does nothing unless manual-interface logging is on; it writes a header log entry and then a
    ''' single "VIEW PATIENT" detail row tied to the header's index.
    ''' </summary>
    Public Sub Log_Patient_View()

        If Config.Common.Manual_Int_Log Then
            ' Trimmed parts give "Last, First", e.g. "Smith " and " John" become "Smith, John".
            Dim Full_Name As String = PatientInfo.LastNameTextBox.Text.Trim + ", " + PatientInfo.FirstNameTextBox.Text.Trim
            Dim New_Log_Idx As Integer = Common.Insert_Log(IDNO, Full_Name,
                                                           usrProfile.pUserProfile.Logon_User_Id, Config.Common.Manual_Int_Log, "MANUAL INT")
            ' An index of -1 from Insert_Log is treated as a failed insert, so no detail row is
            ' written.
            If New_Log_Idx <> -1 Then

                Common.Insert_Log_Details(New_Log_Idx, "", "",
                                          "VIEW",
                                          "VIEW PATIENT",
                                          Config.Common.Manual_Int_Log)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies every Meds_Cols entry into a new list, taking the current grid width where it
    ''' differs, and saves only if at least one width changed. Then Meds_Cols is refilled from that
    ''' list, so later saves compare against the new widths.
    ''' </summary>
    Public Sub Save_Patient_Column_Width()

        Dim Column_List As New System.Collections.Generic.List(Of GridView_Struc)
        Dim A As GridView_Struc

        Dim Col_Size_Changed As Boolean = False

        If Patient_GridSizeChanged Then

            For I As Integer = 0 To Meds_Cols.Count - 1

                A = Meds_Cols.Item(I)

                For Cols As Integer = 0 To PatientInfo.Med_GridView.Columns.Count - 1

                    ' Grid columns are matched to stored columns by header text against View_Name,
                    ' and only visible ones count; a hidden or unmatched column keeps its stored
                    ' Size.
                    If PatientInfo.Med_GridView.Columns.Item(Cols).HeaderText = Meds_Cols.Item(I).View_Name And PatientInfo.Med_GridView.Columns.Item(Cols).Visible = True Then

                        If Not Meds_Cols.Item(I).Size = PatientInfo.Med_GridView.Columns.Item(Cols).Width Then
                            Col_Size_Changed = True
                            A.Size = PatientInfo.Med_GridView.Columns.Item(Cols).Width
                        End If
                    End If

                Next
                Column_List.Add(A)
            Next

            If Col_Size_Changed Then
                ' Clearing Column_List afterwards does not empty Meds_Cols, because AddRange has
                ' already copied the entries into it.
                Common.Save_GridView(Column_List, "MAN INT VIEW MEDS")
                Meds_Cols.Clear()
                Meds_Cols.AddRange(Column_List)
            End If

            Column_List.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Shared change handler for the form's controls, late-bound on sender.Name, so every sender
    ''' must expose a Name property. Any change resets the auto-logoff timer; names starting with
    ''' "QM_" stop there, without touching Updates_Made or the buttons.
    ''' </summary>
    Private Sub Patient_Info_Changed(sender As Object, e As System.EventArgs)

        Reset_Auto_Logoff_Timer()

        If sender.name.ToString.ToUpper.StartsWith("QM_") Then
            Exit Sub
        End If

        ' A control on the ignore list does not mark the patient as edited. Its handlers are
        ' detached while DoEvents drains pending messages, so events raised by that processing are
        ' not counted either, and then they are attached again.
        If Not In_Ignore_List(sender.name.ToUpper, Patient_Info_Ignore_List) Then
            Updates_Made = True
        Else
            Remove_All_Patient_Change_Handlers()
            Common.DoEvents()
            Set_All_Patient_Change_Handlers()
        End If

        PatientInfo.Set_buttons()

    End Sub

    ''' <summary>
    ''' Right-clicking a medication row opens the hold menu, with its check mark mirroring that
    ''' row's ON_HOLD cell ("true" in any case counts as held).
    ''' </summary>
    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs)

        Reset_Auto_Logoff_Timer()

        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim R As Integer = PatientInfo.Med_GridView.HitTest(e.Location.X, e.Location.Y).RowIndex

            ' Context_Row is stored even when HitTest finds no row (-1), but the menu is only
            ' shown for a real row, so the hold item only runs after a valid index was set.
            Context_Row = R

            If R >= 0 Then
                If PatientInfo.Med_GridView.Rows(R).Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE" Then
                    PatientInfo.HoldMedToolStripMenuItem.Checked = True
                Else
                    PatientInfo.HoldMedToolStripMenuItem.Checked = False
                End If

                ' The cursor's screen position is converted to form client coordinates because the
                ' menu is shown relative to the form.
                PatientInfo.ContextMenuStrip1.Show(PatientInfo, PatientInfo.PointToClient(System.Windows.Forms.Cursor.Position))

            End If

        End If

    End Sub

    ''' <summary>
    ''' Acts on the row from the last right-click. Holding sets a far-future hold date; releasing
    ''' sets the hold date to today. Set_Meds_Visibility hides held rows only while the hold date is
    ''' after today, so a released row is no longer hidden for being held.
    ''' </summary>
    Private Sub HoldMedToolStripMenuItem_Click(sender As Object, e As EventArgs)

        If PatientInfo.HoldMedToolStripMenuItem.Checked Then
            PatientInfo.Med_GridView.Rows(Context_Row).Cells(Loc_RxHold).Value = "TRUE"
            PatientInfo.Med_GridView.Rows(Context_Row).Cells(Loc_Hold_Date).Value = #12/31/2099# 'Never expires
        Else
            PatientInfo.Med_GridView.Rows(Context_Row).Cells(Loc_RxHold).Value = "FALSE"
            PatientInfo.Med_GridView.Rows(Context_Row).Cells(Loc_Hold_Date).Value = Today
        End If
        ' Marking the row "Edit" flags it as changed; icons, colours and buttons are then
        ' refreshed to show the new state.
        PatientInfo.Med_GridView.Rows(Context_Row).Cells(Loc_Status).Value = "Edit"

        Updates_Made = True
        Set_Icons_Grid_View()

        Grid_Add_Icons(
                              PatientInfo.Med_GridView,
                              Meds_Cols
                              )
        Set_Grid_Color()
        PatientInfo.Set_buttons()

    End Sub

    ''' <summary>
    ''' Maps each ColName to its position in Meds_Cols. These positions are used directly as grid
    ''' cell indexes, so the grid's columns must be in the same order as Meds_Cols. A name that is
    ''' not listed leaves its Loc_* variable unchanged, and if a name appears twice the later
    ''' position wins.
    ''' </summary>
    Public Sub Set_Field_Loc()

        Dim I As Integer
        For I = 0 To Meds_Cols.Count - 1

            Select Case Meds_Cols.Item(I).ColName
                Case "RXNO"
                    Loc_RxNo = I
                Case "ORIG_RX_DATE"
                    Loc_Orig_Rx_Date = I
                Case "NAME"
                    Loc_RxName = I
                Case "DESCRIPTION"
                    Loc_RxDesc = I
                Case "INSTRUCTIONS"
                    Loc_RxInstr = I
                Case "NDC"
                    Loc_RxNDC = I
                Case "MANUFACTURER"
                    Loc_RxMfg = I
                Case "PRESCRIBER"
                    Loc_RxPresc = I
                Case "REPEATABILITY"
                    Loc_RxRefills = I
                Case "INTAKE_TIME"
                    Loc_Intake_Times = I
                Case "LNG_INSTR"
                    Loc_Lng_Instr = I
                Case "DRUG_FORM"
                    Loc_RxForm = I
                Case "SIDE_EFFECTS"
                    Loc_Side_Effects = I
                Case "CAUTION"
                    Loc_RxCaution = I
                Case "CUSTOM1"
                    Loc_Custom1 = I
                Case "CUSTOM2"
                    Loc_Custom2 = I
                Case "CUSTOM3"
                    Loc_Custom3 = I

                Case "ON_HOLD"
                    Loc_RxHold = I
                Case "BRAND_NAME"
                    Loc_RxBrand = I
                Case "IDNO"
                    Loc_IDNO = I
                Case "PILL_NO"
                    Loc_Pill_No = I
                Case "PRN_QTY"
                    Loc_PRN_Qty = I
                Case "HOLD_DATE"
                    Loc_Hold_Date = I
                Case "START_DATE"
                    Loc_Start_Date = I
                Case "END_DATE"
                    Loc_End_Date = I
                Case "IMPRINT"
                    Loc_Imprint = I
                Case "AM_RECEIVED"
                    Loc_AM_Rcv = I
                Case "PM_RECEIVED"
                    Loc_PM_Rcv = I
                Case "SP_RECEIVED"
                    Loc_SP_RCV = I
                Case "HS_RECEIVED"
                    Loc_HS_RCV = I
                Case "GENERIC_NAME"
                    Loc_Generic = I
                Case "MAIN_INDICATION"
                    Loc_Main_Ind = I
                Case "RX_NOTE"
                    Loc_Note = I
                Case "SPC_PROCESS"
                    Loc_SPC_Process = I
                Case "PROFILE_ONLY"
                    Loc_Profile = I
                Case "MANUAL_INPUT"
                    Loc_Manual_Input = I
                Case "AM_HOA"
                    Loc_AM_HOA = I
                Case "PM_HOA"
                    Loc_PM_HOA = I
                Case "SP_HOA"
                    Loc_SP_HOA = I
                Case "HS_HOA"
                    Loc_HS_HOA = I
                Case "KEEP"
                    Loc_Keep = I
                Case "PRESC_ID"
                    Loc_Presc_ID = I
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Setting DialogResult to OK before closing tells Form_Closing that saving is already done, so
    ''' the user is not asked again.
    ''' </summary>
    Public Sub OK_Button_Click(sender As Object, e As EventArgs)

        PatientInfo.Save_Patient()
        PatientInfo.DialogResult = Windows.Forms.DialogResult.OK
        PatientInfo.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)

        PatientInfo.DialogResult = Windows.Forms.DialogResult.Cancel

        ' Of the two buttons here, only Cancel logs the patient view; the OK path saves instead.
        Log_Patient_View()

        PatientInfo.Close()

    End Sub

    Public Sub Form_Closing(sender As Object, e As EventArgs)

        ' An OK result from the OK button is kept, since that button has already saved. Otherwise
        ' the answer here replaces any DialogResult set earlier, including Cancel from the Cancel
        ' button.
        If PatientInfo.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Already saved by the OK button.
        ElseIf Updates_Made Then

            ' Yes saves and reports OK to the caller; No drops the edits and reports Cancel.
            If MsgBox("Updates were made.  Do you want to save your changes ?", vbYesNo + vbQuestion, "Quit Without saving ?") = vbYes Then
                PatientInfo.Save_Patient()
                PatientInfo.DialogResult = Windows.Forms.DialogResult.OK
            Else
                PatientInfo.DialogResult = Windows.Forms.DialogResult.Cancel
            End If

        Else

            PatientInfo.DialogResult = Windows.Forms.DialogResult.Cancel

        End If

        ' Whatever the result, closing then releases the change handlers and saves column widths,
        ' and saves the form's size and position and the config only if their flags were set.
        Patient_Info_Release_Handlers()

        Save_Patient_Column_Width()

        If PatientInfo_Resize Then
            ' The new size and location are stored and also cached in Manual_Config, so the next
            ' opening can use them without reading the store again.
            Common.Save_MI_FormSize_And_Loc("PATIENTINFO", PatientInfo.Size, PatientInfo.Location)
            Manual_Config.PatientInfo_Loc = PatientInfo.Location
            Manual_Config.PatientInfo_Size = PatientInfo.Size
        End If
        If Patient_Info_Config_Changed Then
            ' Saves the chosen status filter index and the Med_No checkbox state.
            Common.Save_Patient_Info_Config(PatientInfo.Med_Status.SelectedIndex, PatientInfo.Med_No_CB.Checked)
        End If


    End Sub

    ''' <summary>
    ''' Every row is first made visible, so turning the filter off restores them all. With the
    ''' filter on, a row is hidden if its drug form is not valid, is "ZZT", or is profile-only "Y";
    ''' or if it is held with a hold date after today; or if its end date is before now; or if its
    ''' special process is "NOP".
    ''' </summary>
    Public Sub Set_Meds_Visibility()

        Dim I As Integer
        For I = 0 To PatientInfo.Med_GridView.RowCount - 1
            PatientInfo.Med_GridView.Rows(I).Visible = True
            If PatientInfo.Only_Show_Zentaza_Meds.Checked Then
                Dim Vis_NotZentaza As Object = (Not Cmn_NonSQL.Valid_Drug_Form(
                             PatientInfo.Med_GridView.Rows(I).Cells(Loc_RxForm).Value, Config.Common) Or
                             PatientInfo.Med_GridView.Rows(I).Cells(Loc_RxForm).Value.ToString.ToUpper = "ZZT" Or
                             PatientInfo.Med_GridView.Rows(I).Cells(Loc_Profile).Value.ToString.ToUpper = "Y")
                Dim Vis_From_Date As Object = PatientInfo.Med_GridView.Rows(I).Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE"
                Dim Hold_Date As Object = Cmn_NonSQL.Return_Date(PatientInfo.Med_GridView.Rows(I).Cells(Loc_Hold_Date).Value)
                ' Example: ON_HOLD "TRUE" with hold date 12/31/2099 hides the row, while "TRUE"
                ' with today's date does not, because the test is strictly after Today.
                Dim Vis_End_Date As Object = Vis_NotZentaza Or (Vis_From_Date And Hold_Date > Today)

                ' The end date is compared with Now, which includes the time of day, while the
                ' hold date is compared with Today.
                If Vis_End_Date Or Cmn_NonSQL.Return_Date(PatientInfo.Med_GridView.Rows(I).Cells(Loc_End_Date).Value) < Now _
                        Or PatientInfo.Med_GridView.Rows(I).Cells(Loc_SPC_Process).Value.ToString.ToUpper = "NOP" Then
                    PatientInfo.Med_GridView.Rows(I).Visible = False
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Stores the checkbox state in Show_Zentaza_Only and reapplies the row filter at once.
    ''' </summary>
    Public Sub Zentaza_Only_Checkchanged(sender As Object, e As EventArgs)
        Show_Zentaza_Only = PatientInfo.Only_Show_Zentaza_Meds.Checked
        Set_Meds_Visibility()
    End Sub

    Public Function Allow_Profile(Facil As String) As Boolean

        ' With more than one eMAR facility ID configured, profiles are refused whatever the
        ' facility. Otherwise the first facility with a matching ID decides, and no match means
        ' False.
        If Config.Common.Facility_EMAR_ID.Count > 1 Then
            Allow_Profile = False
        Else
            Dim K As Integer
            For K = 0 To Config.Common.Facilities.Count - 1
                If Config.Common.Facilities.Item(K).Facility_ID = Facil Then
                    Allow_Profile = Config.Common.Facilities.Item(K).Facility_eMAR_Profile
                    Exit Function
                End If
            Next
            Allow_Profile = False
        End If

    End Function

    ''' <summary>
    ''' Returns False in LTC mode, and False when the facility's eMAR patient-info flag is on and
    ''' the patient flag is exactly "Y"; every other combination returns True.
    ''' </summary>
    Public Function Open_Patient_Info_FAC_fields(Facil As String, Patient_FAC_MI As Char) As Boolean

        Dim Fac_Open As Boolean

        If Common.Run_In_LTC_Mode Then
            Open_Patient_Info_FAC_fields = False

        Else

            Fac_Open = False
            Dim Pat_Ins As Boolean = False

            If Patient_FAC_MI = "Y" Then
                Pat_Ins = True
            End If

            Dim K As Integer
            ' The loop does not stop at a match, so if an ID appears more than once, the last
            ' matching facility's flag is used.
            For K = 0 To Config.Common.Facilities.Count - 1
                If Config.Common.Facilities.Item(K).Facility_ID = Facil Then
                    Fac_Open = Config.Common.Facilities.Item(K).Facility_eMAR_Patient_Info
                End If
            Next

            If Fac_Open And Pat_Ins Then
                Open_Patient_Info_FAC_fields = False
            Else
                Open_Patient_Info_FAC_fields = True
            End If
        End If

    End Function

    Public Function Allow_Treatment(Facil As String) As Boolean
        ' Same rule as Allow_Profile, but it reads the facility's treatment flag.
        If Config.Common.Facility_EMAR_ID.Count > 1 Then
            Allow_Treatment = False
        Else
            Dim K As Integer
            For K = 0 To Config.Common.Facilities.Count - 1
                If Config.Common.Facilities.Item(K).Facility_ID = Facil Then
                    Allow_Treatment = Config.Common.Facilities.Item(K).Facility_eMAR_Treatment
                    Exit Function
                End If
            Next
            Allow_Treatment = False
        End If
    End Function

    Public Sub NewMed_Button_Click(sender As Object, e As EventArgs)

        Dim DI_Result As DialogResult
        Med_Action = "New"

        New_Pill_No = Common.Get_Next_Pill_No(IDNO)
        ' In LTC mode, pill numbers below 500 are moved up by 500, e.g. 3 becomes 503; 500 and
        ' above are left unchanged.
        If Common.Run_In_LTC_Mode And New_Pill_No < 500 Then
            New_Pill_No = New_Pill_No + 500
        End If

        Set_View_Only(DrugInfo, True)

        DI_Result = DrugInfo.ShowDialog()

        Dim DF As String
        If DrugInfo.ZZT_chk.Checked = False Then
            DF = DrugInfo.Drug_Form_List.Text
        End If

        ' A row is added and the form marked as edited only when the drug dialog returns OK.
        If DI_Result = Windows.Forms.DialogResult.OK Then

            Set_Icons_Grid_View()

            Dim Row(Meds_Cols.Count) As Object
            Row = Return_Row_From_DrugInfo(New_Pill_No)
            PatientInfo.Med_GridView.Rows.Add(Row)

            Updates_Made = True

        End If
        ' The grid is sorted again on Med_Sort_Col whether or not a row was added: "D" sorts
        ' descending, and any other value sorts ascending.
        If Med_sort_Order = "D" Then
            PatientInfo.Med_GridView.Sort(PatientInfo.Med_GridView.Columns(Med_Sort_Col), System.ComponentModel.ListSortDirection.Descending)
        Else
            PatientInfo.Med_GridView.Sort(PatientInfo.Med_GridView.Columns(Med_Sort_Col), System.ComponentModel.ListSortDirection.Ascending)
        End If

        ' Icons and colours are reapplied after sorting, so each row's icons and colours match its
        ' new position.
        Set_Icons_Grid_View()

        Grid_Add_Icons(
                          PatientInfo.Med_GridView,
                          Meds_Cols
                          )
        Set_Grid_Color()

    End Sub

End Module
