' Builds the patient and medication tree for the medication selection dialog from rows ticked in
' DataGridView2, and keeps the facility checkboxes, report columns and list sizes in line with the
' report menu items. Print_Select_Btn_Click reads each qualifying grid row and queries the meds
' table for that patient. It encodes per-medication and per-patient state into pipe-delimited node
' Tags, fills Med_Selection.TreeView1 and shows that dialog modally. SelectFacility_Click ticks or
' clears the Label cell of every row of one facility and keeps the PatientList array, indexed by
' grid row, in step with it. The resize handler recomputes sizes first and then calls
' Set_CheckBox_Loc, so the checkboxes are placed under the resized facility list.
Imports Common_Non_SQL
Imports ZentazaCls
Imports Zentaza.Main_Module
Imports Zentaza.Patient_Info_Module

Partial Public Class PrintAll_Dialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens its own connection to the manual-interface database for this one click and releases it
    ''' in the Finally block whatever happens in between.
    ''' </summary>
    Private Sub Print_Select_Btn_Click(sender As System.Object, e As System.EventArgs) Handles Print_SElect_Btn.Click
        Dim Cls As New Common.SQL_Cls.SQL_Connectors(1)

        ' When the connection cannot be opened, the connector is disposed and the tree is left as
        ' it was; nothing else in the handler runs.
        If Common.OpenConnection2(Cls.Conn, Common.Manual_Interface_DataBase, True, False) = False Then
            Cls.Dispose()
            Exit Sub
        End If

        Try
        Cls.Cmd = Cls.Conn.CreateCommand
        ' Clearing first means a second click rebuilds the tree from the current grid instead of
        ' appending duplicate patients.
        Med_Selection.TreeView1.Nodes.Clear()

        ' A row qualifies when any report cell holds 1. Each cell is read, because Or does not
        ' short-circuit. The POS cell counts only while the row's name cell is not coloured Coral.
        For Idx = 0 To DataGridView2.RowCount - 1
            If DataGridView2.Rows(Idx).Cells(Label_Loc).Value = 1 Or DataGridView2.Rows(Idx).Cells(MAR_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(MDC_Loc).Value = 1 Or DataGridView2.Rows(Idx).Cells(MVR_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(RxList_Loc).Value = 1 Or DataGridView2.Rows(Idx).Cells(Profile_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(Prn_Sheet_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(MFR_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(CDR_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(MOR_Loc).Value = 1 Or
            DataGridView2.Rows(Idx).Cells(POC_Loc).Value = 1 Or
            (DataGridView2.Rows(Idx).Cells(POS_Loc).Value = 1 And DataGridView2.Rows(Idx).Cells(1).Style.BackColor <> Color.Coral) Then

                ' The medications are counted first so the child node array can be sized exactly;
                ' each row read below fills one slot.
                Cls.Cmd.CommandText = "Select count(*)from meds where idno=@idno"
                Cls.Cmd.Parameters.Clear()
                Cls.Cmd.Parameters.AddWithValue("@idno", DataGridView2.Rows(Idx).Cells(Loc_IDNO).Value.ToString)
                Dim MedCount As Int32 = Cls.Cmd.ExecuteScalar

                ' A patient with no medications gets no tree node at all, so the patient is left
                ' out of the dialog even when report boxes are ticked.
                If MedCount > 0 Then
                    Dim MedNode(MedCount - 1) As TreeNode

                    Cls.Cmd.CommandText = "Select pill_no, rxno, ndc, upper(name), description, drug_form, intake_time, " &
                                "ON_HOLD, HOLD_DATE, PROFILE_ONLY, END_DATE, Manual_Input from meds " &
                        "where idno=@idno"

                    ' When a sort column is set, rows are ordered case-insensitively on that
                    ' column, and an order flag of "D" makes the order descending. Without a sort
                    ' column the database returns the rows in its own order.
                    If Med_Sort_Colname IsNot Nothing Then
                        With Cls.Cmd
                            .CommandText &= " order by lower(" & Med_Sort_Colname & ") "
                            If Med_sort_Order = "D" Then .CommandText &= " DESC"
                        End With

                    End If

                    Cls.Rdr = Cls.Cmd.ExecuteReader

                    Dim MedIDX As Integer = 0

                    ' Reader columns follow the SELECT list: 0 pill_no, 1 rxno, 2 ndc, 3
                    ' upper(name), 4 description, 5 drug_form, 6 intake_time, 7 ON_HOLD, 8
                    ' HOLD_DATE, 9 PROFILE_ONLY, 10 END_DATE, 11 Manual_Input. The node text is
                    ' "rxno, ndc, NAME, description".
                    While Cls.Rdr.Read
                        MedNode(MedIDX) = New TreeNode(Cls.Rdr(1).ToString + ", " + Cls.Rdr(2).ToString + ", " + Cls.Rdr(3) + _
                                   ", " + Cls.Rdr(4).ToString)
                        ' The Tag starts as "kind|pill_no". A ZZT drug form replaces REG, and a
                        ' PRN intake time, checked later, replaces either one. Back colours are
                        ' applied in sequence and the last match wins: Wheat for manual input
                        ' overrides LightPink, Coral, Yellow, DarkKhaki and IndianRed.
                        MedNode(MedIDX).Tag = "REG|" & Cls.Rdr(0).ToString
                        If Cls.Rdr(5).ToString.ToUpper = "ZZT" Then
                            MedNode(MedIDX).Tag = "ZZT|" & Cls.Rdr(0).ToString
                            MedNode(MedIDX).BackColor = Color.IndianRed
                        End If
                        If Cls.Rdr(9).ToString.ToUpper = "Y" Then MedNode(MedIDX).BackColor = Color.DarkKhaki
                        If Cls.Rdr(6).ToString.ToUpper.StartsWith("PRN") Then
                            MedNode(MedIDX).Tag = "PRN|" & Cls.Rdr(0).ToString
                            MedNode(MedIDX).BackColor = Color.Yellow
                        End If
                        ' An ON_HOLD value of "true" in any letter case adds a hold state to the
                        ' Tag. The HOLD_DATE decides whether the medication is released within the
                        ' print window or stays held.
                        If Cls.Rdr(7).ToString.ToUpper = "TRUE" Then
                            If Cls.Rdr(8).ToString.Trim.Length > 0 Then
                                Try
                                    ' REturn_Date receives #12/31/2099# as its second argument,
                                    ' and the hold date it returns drives both the colour and the
                                    ' suffix below.
                                    Dim HOLDFrom As DateTime = Cmn_NonSQL.REturn_Date(Cls.Rdr(8).ToString, #12/31/2099#)
                                    If HOLDFrom >= Today Then MedNode(MedIDX).BackColor = Color.Coral
                                    ' The window ends Num_Days after Start_Date. With a 7-day
                                    ' window from day 1, the end is day 8: a hold date of day 5
                                    ' gives "|RELEASE" and day 10 gives "|HOLD". Example Tag:
                                    ' "PRN|12|RELEASE".
                                    If Start_Date.Value.AddDays(Num_Days.Value) > HOLDFrom Then
                                        MedNode(MedIDX).Tag += "|RELEASE"
                                    Else
                                        MedNode(MedIDX).Tag += "|HOLD"
                                    End If

                                Catch ex As Exception

                                End Try
                            Else
                                ' An on-hold medication with a blank hold date is always marked
                                ' "|HOLD".
                                MedNode(MedIDX).Tag += "|HOLD"
                            End If
                        End If
                        ' A medication whose end date falls before the print start date turns
                        ' LightPink, unless the manual-input check below overrides it.
                        If Cmn_NonSQL.REturn_Date(Cls.Rdr(10)) < Start_Date.Value Then MedNode(MedIDX).BackColor = Color.LightPink
                        If Cls.Rdr(11).ToString = "Y" Then
                            MedNode(MedIDX).BackColor = Color.Wheat
                        End If
                        MedIDX += 1
                    End While
                    Cls.Rdr.Close()
                    ' The patient node is labelled "Last, First" and takes the filled medication
                    ' array as its children in query order.
                    Dim PatNode As New TreeNode(DataGridView2.Rows(Idx).Cells(Loc_LastName).Value.ToString & ", " & DataGridView2.Rows(Idx).Cells(Loc_FirstName).Value.ToString, MedNode)
                    ' Each report flag becomes "0" when its cell is empty (Nothing) or False and
                    ' "1" for any other value. The same rule repeats for every report column
                    ' below.
                    Dim Label_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(Label_Loc).Value Is Nothing Then
                        Label_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(Label_Loc).Value = False Then
                        Label_FRLP = "0"
                    Else
                        Label_FRLP = "1"
                    End If
                    Dim MAR_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(MAR_Loc).Value Is Nothing Then
                        MAR_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(MAR_Loc).Value = False Then
                        MAR_FRLP = "0"
                    Else
                        MAR_FRLP = "1"
                    End If

                    Dim POS_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(POS_Loc).Value Is Nothing Then
                        POS_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(POS_Loc).Value = False Then
                        POS_FRLP = "0"
                    Else
                        POS_FRLP = "1"
                    End If

                    Dim MDC_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(MDC_Loc).Value Is Nothing Then
                        MDC_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(MDC_Loc).Value = False Then
                        MDC_FRLP = "0"
                    Else
                        MDC_FRLP = "1"
                    End If

                    Dim MVR_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(MVR_Loc).Value Is Nothing Then
                        MVR_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(MVR_Loc).Value = False Then
                        MVR_FRLP = "0"
                    Else
                        MVR_FRLP = "1"
                    End If

                    Dim RxLst_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(RxList_Loc).Value Is Nothing Then
                        RxLst_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(RxList_Loc).Value = False Then
                        RxLst_FRLP = "0"
                    Else
                        RxLst_FRLP = "1"
                    End If

                    Dim PrFile_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(Profile_Loc).Value Is Nothing Then
                        PrFile_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(Profile_Loc).Value = False Then
                        PrFile_FRLP = "0"
                    Else
                        PrFile_FRLP = "1"
                    End If

                    Dim Prn_Sheet_FRLP As String

                    If DataGridView2.Rows(Idx).Cells(Prn_Sheet_Loc).Value Is Nothing Then
                        Prn_Sheet_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(Prn_Sheet_Loc).Value = False Then
                        Prn_Sheet_FRLP = "0"
                    Else
                        Prn_Sheet_FRLP = "1"
                    End If

                    Dim MFR_FRLP As String
                    If DataGridView2.Rows(Idx).Cells(MFR_Loc).Value Is Nothing Then
                        MFR_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(MFR_Loc).Value = False Then
                        MFR_FRLP = "0"
                    Else
                        MFR_FRLP = "1"
                    End If

                    Dim CDR_FRLP As String
                    If DataGridView2.Rows(Idx).Cells(CDR_Loc).Value Is Nothing Then
                        CDR_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(CDR_Loc).Value = False Then
                        CDR_FRLP = "0"
                    Else
                        CDR_FRLP = "1"
                    End If
                    Dim MOR_FRLP As String
                    If DataGridView2.Rows(Idx).Cells(MOR_Loc).Value Is Nothing Then
                        MOR_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(MOR_Loc).Value = False Then
                        MOR_FRLP = "0"
                    Else
                        MOR_FRLP = "1"
                    End If
                    Dim POC_FRLP As String
                    If DataGridView2.Rows(Idx).Cells(POC_Loc).Value Is Nothing Then
                        POC_FRLP = "0"
                    ElseIf DataGridView2.Rows(Idx).Cells(POC_Loc).Value = False Then
                        POC_FRLP = "0"
                    Else
                        POC_FRLP = "1"
                    End If
                    ' The FUTURE slot is always written as "0" here, which keeps the field count
                    ' of the patient Tag fixed.
                    Dim FUTURE_FRLP As String = "0"

                    ' Patient Tag layout by position:
                    ' PATIENT|idno|Label|MAR|POS|MDC|MVR|Last|First|PatientID|RxList|Profile|PrnSheet|MFR|CDR|FUTURE|MOR|POC.
                    ' That is 18 fields, so code that splits the Tag depends on this exact order.
                    PatNode.Tag = "PATIENT" & "|" & DataGridView2.Rows(Idx).Cells(Loc_IDNO).Value.ToString & "|" & Label_FRLP & "|" & MAR_FRLP & "|" & POS_FRLP & "|" & MDC_FRLP & "|" & MVR_FRLP & "|"
                    PatNode.Tag += DataGridView2.Rows(Idx).Cells(Loc_LastName).Value.ToString & "|"
                    PatNode.Tag += DataGridView2.Rows(Idx).Cells(Loc_FirstName).Value.ToString & "|"
                    PatNode.Tag += DataGridView2.Rows(Idx).Cells(Loc_Patient_ID).Value.ToString & "|"

                    PatNode.Tag += RxLst_FRLP & "|" & PrFile_FRLP & "|" & Prn_Sheet_FRLP & "|" & MFR_FRLP & "|" & CDR_FRLP & "|" & FUTURE_FRLP & "|" & MOR_FRLP & "|" & POC_FRLP

                    Med_Selection.TreeView1.Nodes.Add(PatNode)

                End If

            End If
        Next

        ' The selection dialog receives the same start date, day count and fill date, so it works
        ' on the same window used above to decide RELEASE or HOLD.
        Med_Selection.Start_Date.Value = Start_Date.Value
        Med_Selection.Num_Days.Value = Num_Days.Value
        Med_Selection.Fill_Date.Value = Fill_Date.Value
        ' Change handlers are attached only while the selection dialog is open and are removed as
        ' soon as it returns.
        Set_All_change_Handlers(Med_Selection, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
        Dim Dlg_Result As DialogResult = Med_Selection.ShowDialog()
        Remove_All_change_Handlers(Med_Selection, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
        Select Case Dlg_Result
            Case Windows.Forms.DialogResult.OK
                ' Confirming the selection dialog with OK also closes this form. Any other result
                ' leaves it open for another try.
                Me.Close()
        End Select

        Set_All_change_Handlers(PrintInfo, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed, AddressOf Main_Info_Changed)
        Finally
            ' If a query failed while the reader was open, it is closed here before the connection
            ' is closed and the connector disposed.
            If Cls.Rdr IsNot Nothing AndAlso Not Cls.Rdr.IsClosed Then Cls.Rdr.Close()
            Cls.Conn.Close()

            Cls.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The menu item's Tag is compared with each row's facility after upper-casing and trimming, so
    ''' the Tag must already be upper case and trimmed to match.
    ''' </summary>
    Private Sub SelectFacility_Click(sender As ToolStripMenuItem, e As System.EventArgs)
        ' Checking a facility selects its rows, sets their Label cell to 1 and marks them in
        ' PatientList. PatientList is indexed by grid row, so it needs at least RowCount entries.
        If sender.Checked Then
            For Idx = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(Idx).Cells(Loc_Facility).Value.ToString.ToUpper.Trim = sender.Tag Then
                    DataGridView2.Rows(Idx).Selected = True

                    DataGridView2.Rows(Idx).Cells(Label_Loc).Value = 1
                    PatientList(Idx) = True
                End If

            Next
            ' Both buttons are enabled after a check even if no row belonged to that facility.
            OK_Button.Enabled = True
            Print_SElect_Btn.Enabled = True
        Else
            For Idx = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Rows(Idx).Cells(Loc_Facility).Value.ToString.ToUpper.Trim = sender.Tag Then
                    DataGridView2.Rows(Idx).Selected = False

                    DataGridView2.Rows(Idx).Cells(Label_Loc).Value = 0
                    PatientList(Idx) = False
                End If

            Next
            ' After an uncheck, the buttons stay enabled only if any row from another facility is
            ' still marked in PatientList. The scan stops at the first marked row.
            OK_Button.Enabled = False
            Print_SElect_Btn.Enabled = False
            For Idx1 = 0 To DataGridView2.RowCount - 1
                If PatientList(Idx1) = True Then
                    OK_Button.Enabled = True
                    Print_SElect_Btn.Enabled = True
                    Exit For
                End If

            Next
        End If
        ' Button state is passed on to Set_buttons only after this handler has set it.
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Places the visible per-report facility checkboxes in rows below the facility list, starting
    ''' from the Label checkbox position. It also shows or hides each report column of the grid to
    ''' match its menu item.
    ''' </summary>
    Sub Set_CheckBox_Loc()

        Dim CheckBoxLoc As Point
        Dim _WidthMax As Integer = DataGridView2.Columns(Label_Loc).Width
        For Idx = 0 To DataGridView2.Columns.Count - 1

            If DataGridView2.Columns(Idx).Visible Then
                If DataGridView2.Columns(Idx).HeaderText = "Label" Then Exit For
            End If
        Next
        CheckBoxLoc.X = FacilityCListBox.Location.X
        CheckBoxLoc.Y = FacilityCListBox.Location.Y + FacilityCListBox.Height + 10
        Dim Modulo As Integer = CheckBoxLoc.Y
        Chk_Fac_Label.Location = CheckBoxLoc
        ' In LTC mode the Label column is hidden whatever the menu state.
        If Common.Run_In_LTC_Mode Then
            DataGridView2.Columns(Label_Loc).Visible = False
        End If
        ' Each checked report moves the position 60 px to the right, or wraps to the list's left
        ' edge 25 px lower once X+60 would pass list X+150. From X0 the slots are X0, X0+60 and
        ' X0+120, and a fourth goes to X0 on the next row, so three boxes fit per row including
        ' Label.
        If MedAdminReportMARToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_MAR.Location = CheckBoxLoc
            Chk_Fac_MAR.Visible = True
            DataGridView2.Columns(MAR_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(MAR_Loc).Width
        Else
            Chk_Fac_MAR.Visible = False
            DataGridView2.Columns(MAR_Loc).Visible = False
        End If

        ' The order of these blocks is the order of the checkboxes on screen: MAR, MOR, POS, POC,
        ' MDC, MVR, RxList, Profile, Forecast, PRN Sheet and CDR.
        If MOR_ToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_MOR.Location = CheckBoxLoc
            Chk_Fac_MOR.Visible = True
            DataGridView2.Columns(MOR_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(MOR_Loc).Width
        Else
            Chk_Fac_MOR.Visible = False
            DataGridView2.Columns(MOR_Loc).Visible = False
        End If

        If PhysORderSheetPOSToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_POS.Location = CheckBoxLoc
            Chk_Fac_POS.Visible = True
            DataGridView2.Columns(POS_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(POS_Loc).Width
        Else
            Chk_Fac_POS.Visible = False
            DataGridView2.Columns(POS_Loc).Visible = False
        End If

        If POC_ToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_POC.Location = CheckBoxLoc
            Chk_Fac_POC.Visible = True
            DataGridView2.Columns(POC_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(POC_Loc).Width
        Else
            Chk_Fac_POC.Visible = False
            DataGridView2.Columns(POC_Loc).Visible = False
        End If

        If MedDeliveryChecklistMDCToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_MDC.Visible = True
            Chk_Fac_MDC.Location = CheckBoxLoc
            DataGridView2.Columns(MDC_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(MDC_Loc).Width
        Else
            Chk_Fac_MDC.Visible = False
            DataGridView2.Columns(MDC_Loc).Visible = False
        End If
        If MedVerifReportMVRToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_MVR.Location = CheckBoxLoc
            Chk_Fac_MVR.Visible = True
            DataGridView2.Columns(MVR_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(MVR_Loc).Width
        Else
            Chk_Fac_MVR.Visible = False
            DataGridView2.Columns(MVR_Loc).Visible = False
        End If
        If RxListRxLstToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_RxList.Location = CheckBoxLoc
            Chk_Fac_RxList.Visible = True
            DataGridView2.Columns(RxList_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(RxList_Loc).Width
        Else
            Chk_Fac_RxList.Visible = False
            DataGridView2.Columns(RxList_Loc).Visible = False
        End If
        If ProfileReportToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_Profile.Visible = True
            Chk_Fac_Profile.Location = CheckBoxLoc
            DataGridView2.Columns(Profile_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(Profile_Loc).Width
        Else
            Chk_Fac_Profile.Visible = False
            DataGridView2.Columns(Profile_Loc).Visible = False
        End If
        If MedicationForecastToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_Med_ForeCast.Visible = True
            Chk_Fac_Med_ForeCast.Location = CheckBoxLoc
            DataGridView2.Columns(MFR_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(MFR_Loc).Width
        Else
            Chk_Fac_Med_ForeCast.Visible = False
            DataGridView2.Columns(MFR_Loc).Visible = False
        End If
        If PRNSheetToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_PRN_Sheet.Visible = True
            Chk_Fac_PRN_Sheet.Location = CheckBoxLoc
            DataGridView2.Columns(Prn_Sheet_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(Prn_Sheet_Loc).Width
        Else
            Chk_Fac_PRN_Sheet.Visible = False
            DataGridView2.Columns(Prn_Sheet_Loc).Visible = False
        End If
        If ControlledDrugReportCDRToolStripMenuItem.Checked Then
            If CheckBoxLoc.X + 60 > FacilityCListBox.Location.X + 150 Then
                CheckBoxLoc.X = FacilityCListBox.Location.X
                CheckBoxLoc.Y += 25
            Else
                CheckBoxLoc.X += 60
            End If
            Chk_Fac_Ctrl_Drug.Visible = True
            Chk_Fac_Ctrl_Drug.Location = CheckBoxLoc
            DataGridView2.Columns(CDR_Loc).Visible = True
            _WidthMax += DataGridView2.Columns(CDR_Loc).Width
        Else
            Chk_Fac_Ctrl_Drug.Visible = False
            DataGridView2.Columns(CDR_Loc).Visible = False
        End If

        ' With no facilities in the list, the list and every facility checkbox are hidden,
        ' overriding the visibility set above. The grid columns keep the visibility set above.
        If FacilityCListBox.Items.Count = 0 Then
            FacilityCListBox.Visible = False
            Chk_Fac_MAR.Visible = False
            Chk_Fac_POS.Visible = False
            Chk_Fac_MDC.Visible = False
            Chk_Fac_MVR.Visible = False
            Chk_Fac_RxList.Visible = False
            Chk_Fac_Profile.Visible = False
            Chk_Fac_PRN_Sheet.Visible = False
            Chk_Fac_Med_ForeCast.Visible = False
            Chk_Fac_Ctrl_Drug.Visible = False
            Chk_Fac_MOR.Visible = False
            Chk_Fac_POC.Visible = False
            Chk_Fac_Label.Visible = False
        Else
            FacilityCListBox.Visible = True
            ' The Label checkbox reappears only outside LTC mode, matching the hidden Label
            ' column.
            If Common.Run_In_LTC_Mode = False Then Chk_Fac_Label.Visible = True
        End If

        If FacilityCListBox.Items.Count = 0 Then
            FacilityCListBox.Visible = False
            Chk_Fac_MAR.Visible = False
            Chk_Fac_POS.Visible = False
            Chk_Fac_MDC.Visible = False
            Chk_Fac_MVR.Visible = False
            Chk_Fac_RxList.Visible = False
            Chk_Fac_Profile.Visible = False
            Chk_Fac_PRN_Sheet.Visible = False
            Chk_Fac_Med_ForeCast.Visible = False
            Chk_Fac_Ctrl_Drug.Visible = False
            Chk_Fac_MOR.Visible = False
            Chk_Fac_POC.Visible = False
            Chk_Fac_Label.Visible = False
        Else
            FacilityCListBox.Visible = True
            If Common.Run_In_LTC_Mode = False Then Chk_Fac_Label.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' The grid is sized from the positions of Start_Date and Clear_Btn, so moving those controls
    ''' in the designer changes the grid size.
    ''' </summary>
    Private Sub PrintAll_Dialog_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        DataGridView2.Width = Start_Date.Location.X - 20
        DataGridView2.Height = Clear_Btn.Location.Y - 60
        ' Counts the checked report menu items, that is, how many facility checkboxes will be laid
        ' out.
        Dim CheckBoxWidth As Integer = 0
        If MedAdminReportMARToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If PhysORderSheetPOSToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If MedDeliveryChecklistMDCToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If MedVerifReportMVRToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If RxListRxLstToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If ProfileReportToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If MedicationForecastToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If PRNSheetToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If ControlledDrugReportCDRToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If MOR_ToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        If POC_ToolStripMenuItem.Checked = True Then CheckBoxWidth += 1
        ' At three checkboxes per 25 px row, six checked reports reserve 50 px. The division is
        ' floating point, so seven reserve about 58.3 px before the result is converted back to an
        ' integer height.
        Dim DeltaY As Double = ((CheckBoxWidth / 3) * 25)
        FacilityCListBox.Height = Me.Height - Print_SElect_Btn.Height - OK_Button.Height - DeltaY - 330

        ' Runs after the list height is set, because checkbox positions are measured from the
        ' bottom of the facility list.
        Set_CheckBox_Loc()

    End Sub
End Class
