' Copies the stored report settings in Config.Rpt into the controls of Form1, section by section
' for each report type, so the configuration screen opens showing the saved values. Boolean fields
' go to Checked, strings to Text, and numbers to SelectedIndex or Value, while list fields refill
' grids after clearing them. Coded strings such as "P", "OTHER" or "DISPENSED" are turned into a
' combo index or a radio choice, and some checkboxes are derived from other fields. The MAR PRN
' page options are assigned between Remove_MAR_Separate_Checkchanged_Handlers and
' Set_MAR_Separate_Page_Handlers. The end of the method calls several change routines and
' Set_Photo_Visibility, so they run against the fully loaded controls.
Partial Module Main_Module

    '******************************************************************************
    '*                                                                            *
    '* Description: used to load config form                                      *
    '*                                                                            *
    '******************************************************************************
    Public Sub Load_Form()

        ' Each checkbox mirrors one Boolean field of Config.Rpt, and nothing is checked or
        ' defaulted here, so the controls show whatever Config.Rpt holds at the moment of the
        ' call; the settings need to be read into it before Load_Form runs.
        Form1.MAR_Patient_Photo.Checked = Config.Rpt.MAR_Photo
        Form1.MAR_Empty_Section_ChkBox.Checked = Config.Rpt.MAR_Empty_Section
        Form1.MAR_All_Meds.Checked = Config.Rpt.MAR_ALL_Meds
        Form1.MAR_No_PRN.Checked = Config.Rpt.MAR_No_PRN
        Form1.MAR_Side_effects.Checked = Config.Rpt.MAR_Side_Effects
        Form1.MAR_Refills.Checked = Config.Rpt.MAR_Refills
        Form1.MAR_Split_Month.Checked = Config.Rpt.MAR_Split_Month
        Form1.MAR_Caution.Checked = Config.Rpt.MAR_Caution
        Form1.MAR_Pharm_Address.Checked = Config.Rpt.MAR_Pharm_Address
        Form1.MAR_Prescriber.Checked = Config.Rpt.MAR_Prescriber
        Form1.MAR_Start_ENd_Dates.Checked = Config.Rpt.MAR_Start_End_Dates
        Form1.MAR_Med_Grouping.Checked = Config.Rpt.MAR_Med_Grouping
        ' For MAR the three non-blister layout checkboxes each come from their own field, whereas
        ' the MOR section derives its Together checkbox from the other two.
        Form1.MAR_Non_Blister_ALL_Separate.Checked = Config.Rpt.MAR_Non_Blister_ALL_Separate
        Form1.MAR_Non_Blister_Each_Separate.Checked = Config.Rpt.MAR_Non_Blister_Each_Separate
        Form1.MAR_Non_Blister_Together.Checked = Config.Rpt.MAR_Non_Blister_Together
        Form1.MAR_non_Blister_Apply_PRN.Checked = Config.Rpt.MAR_Non_Blister_Apply_PRN

        ' Quantity and medication photo flags are assigned apart from the block above but follow
        ' the same field-to-Checked rule.
        Form1.MAR_Med_Qty.Checked = Config.Rpt.MAR_Med_Qty
        Form1.MAR_Med_Photos.Checked = Config.Rpt.MAR_Med_Photos

        ' The time-of-day captions, titles and PRN text are free strings copied as they are into
        ' the text boxes.
        Form1.MAR_Morning.Text = Config.Rpt.MAR_Morning
        Form1.Mar_Noon.Text = Config.Rpt.MAR_Noon
        Form1.MAR_Evening.Text = Config.Rpt.MAR_Evening
        Form1.MAR_Bedtime.Text = Config.Rpt.MAR_Bedtime
        Form1.Mar_Title.Text = Config.Rpt.MAR_Title
        Form1.MAR_PRN_Group_Title.Text = Config.Rpt.MAR_PRN_Title
        Form1.MAR_NB_Group_Title.Text = Config.Rpt.MAR_NB_Title
        Form1.MAR_PRN_Text.Text = Config.Rpt.MAR_PRN_Text
        Form1.MAR_Patient_Adress.Checked = Config.Rpt.MAR_Address
        Form1.MAR_Birth.Checked = Config.Rpt.MAR_Birth
        Form1.MAR_NDC.Checked = Config.Rpt.MAR_NDC
        Form1.MAR_Expiry.Checked = Config.Rpt.MAR_Expiry
        Form1.MAR_Gender.Checked = Config.Rpt.MAR_Gender
        Form1.MAR_Comments.Checked = Config.Rpt.MAR_Comments
        Form1.MAR_Facility.Checked = Config.Rpt.MAR_Facility
        Form1.Text_MAR_Unused.Text = Config.Rpt.MAR_Text_Unused
        ' Assigning SelectedIndex from a stored integer requires it to lie between -1 and the item
        ' count minus one; anything else raises ArgumentOutOfRangeException, and only the MOR sort
        ' sequence further down catches that.
        Form1.MAR_USed_No.SelectedIndex = Config.Rpt.MAR_No_Used
        Form1.MAR_Doctor.Checked = Config.Rpt.MAR_Doctor
        Form1.MAR_Brand.Checked = Config.Rpt.MAR_Brand
        Form1.MAR_CSA_Color.Text = Config.Rpt.MAR_CSA_Color
        ' This checkbox has no field of its own; it is checked only when the CSA text has visible
        ' content, so "   " trims to length 0 and leaves it unchecked.
        Form1.MAR_CSA_Text_CB.Checked = Config.Rpt.MAR_CSA_Text.Trim.Length > 0
        Form1.MAR_CSA_Text.Text = Config.Rpt.MAR_CSA_Text
        Form1.MAR_Ctrl_Subst.SelectedIndex = Config.Rpt.MAR_Ctrl_Subst
        Form1.MAR_Drug_Desc.Checked = Config.Rpt.MAR_Drug_Desc
        Form1.MAR_Instr_ASIS.Checked = Config.Rpt.MAR_Instr_ASIS
        ' The control and the field it reads carry different names here, so search by this line
        ' when tracing the mapping between the two.
        Form1.MAR_Times_Empty_No_Meds.Checked = Config.Rpt.MAR_Desc_No_Meds
        Form1.MAR_Automatic.Checked = Config.Rpt.MAR_Automatic
        Form1.MAR_Small_Font.Checked = Config.Rpt.MAR_Small_Font
        Form1.MAR_Repeat_Date_Block.Checked = Config.Rpt.MAR_Date_Block_Repeat
        Form1.MAR_RxNumber.Checked = Config.Rpt.MAR_RxNumber
        Form1.MAR_Main_Ind.Checked = Config.Rpt.MAR_Main_Ind
        Form1.MAR_Logo.Checked = Config.Rpt.MAR_Logo
        Form1.MAR_Drug_NAme_As_Recv.Checked = Config.Rpt.MAR_DrugName_As_Recv

        ' Only the exact code "P" selects the first orientation entry; every other stored value
        ' selects the second.
        If Config.Rpt.MAR_Orientation = "P" Then
            Form1.MAR_Orientation.SelectedIndex = 0
        Else
            Form1.MAR_Orientation.SelectedIndex = 1
        End If

        ' The intake code selects one radio button, and any value outside the four known codes
        ' falls back to the OTHER button. Only the chosen button is set True here, and the others
        ' are not cleared explicitly.
        If Config.Rpt.MAR_Intake = "OTHER" Then
            Form1.MAR_Intake_Other.Checked = True
        ElseIf Config.Rpt.MAR_Intake = "HOUR" Then
            Form1.MAR_Intake_Hour.Checked = True
        ElseIf Config.Rpt.MAR_Intake = "DESC" Then
            Form1.MAR_Intake_Desc.Checked = True
        ElseIf Config.Rpt.MAR_Intake = "HOUR+DESC" Then
            Form1.MAR_Intake_Hour_Desc.Checked = True
        Else
            Form1.MAR_Intake_Other.Checked = True
        End If
        ' Time format and sort sequence are stored as list positions, so they depend on the order
        ' of the items in these combos.
        Form1.MAR_Time_Format.SelectedIndex = Config.Rpt.MAR_Time_Format
        Form1.MAR_Sort_Sequence.SelectedIndex = Config.Rpt.MAR_Sort_Seq
        ' The allergy checkbox for MAR has no MAR prefix on the control; the MOR section uses its
        ' own MOR_Allergy_Section control.
        Form1.Allergy_Section.Checked = Config.Rpt.MAR_Allergy_Section

        '=============================================================
        'MAR config
        '=============================================================
        Form1.MAR_Top_Text.Rows.Clear()
        ' Grid loading pattern used throughout: clear the rows, then add one row per list entry in
        ' list order; an empty list leaves the grid with no rows.
        For i = 0 To Config.Rpt.MAR_Top.Count - 1
            Form1.MAR_Top_Text.Rows.Add(Config.Rpt.MAR_Top.Item(i))
        Next

        Form1.MAR_Top2_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MAR_Top_2.Count - 1
            Form1.MAR_Top2_Text.Rows.Add(Config.Rpt.MAR_Top_2.Item(i))
        Next

        Form1.MAR_Bot_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MAR_Bot.Count - 1
            Form1.MAR_Bot_Text.Rows.Add(Config.Rpt.MAR_Bot.Item(i))
        Next

        ' Image settings are plain strings placed in text boxes; no file check is made while
        ' loading.
        Form1.MAR_Bot_Image.Text = Config.Rpt.MAR_Bot_1_Image

        Form1.Final_Text1.Text = Config.Rpt.MAR_Final_Text1
        Form1.Final_Text2.Text = Config.Rpt.MAR_Final_Text2
        Form1.Final_Text3.Text = Config.Rpt.MAR_Final_Text3
        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the stored count lies
        ' outside the control's Minimum and Maximum.
        Form1.Final_Txt_Cnt1.Value = Config.Rpt.MAR_Final_Cnt1
        Form1.Final_Txt_Cnt2.Value = Config.Rpt.MAR_Final_Cnt2
        Form1.Final_Txt_Cnt3.Value = Config.Rpt.MAR_Final_cnt3
        Form1.Final_Image.Text = Config.Rpt.MAR_Final_Image
        Form1.Final_Next_Page.Checked = Config.Rpt.MAR_Final_Next_Page
        Form1.MAR_Final_PRN_Only.Checked = Config.Rpt.MAR_Final_PRN_Only
        Form1.MAR_Final_ImageHeight.Value = Config.Rpt.MAR_Final_ImageHeight

        ' Signature lines load after the final text block and before the allergy texts; their
        ' order does not matter because each target control is independent.
        Form1.MAR_Sig_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MAR_Sig.Count - 1
            Form1.MAR_Sig_Text.Rows.Add(Config.Rpt.MAR_Sig.Item(i))
        Next

        Form1.Allergies_1.Text = Config.Rpt.MAR_Allerg_1
        Form1.Allergies_2.Text = Config.Rpt.MAR_Allerg_2
        Form1.Allergies_3.Text = Config.Rpt.MAR_Allerg_3

        Form1.MAR_Top_Image.Text = Config.Rpt.MAR_Top_1_Image
        Form1.MAR_Top2_Image.Text = Config.Rpt.MAR_Top_2_Image

        Form1.MAR_Sig_Image.Text = Config.Rpt.MAR_Sig_Image

        ' The four sequence spinners and the three PRN page checkboxes are assigned while
        ' Remove_MAR_Separate_Checkchanged_Handlers is in effect. Set_MAR_Separate_Page_Handlers
        ' follows, and then PRN_MAR_Separate_Page_CheckedChanged is invoked directly, so it runs
        ' once with all three options already set.
        Remove_MAR_Separate_Checkchanged_Handlers()

        Form1.MAR_Seq_Meds.Value = Config.Rpt.MAR_Seq_Meds
        Form1.MAR_Seq_Oth.Value = Config.Rpt.MAR_Seq_Oth
        Form1.MAR_Seq_PRN.Value = Config.Rpt.MAR_Seq_PRN
        Form1.MAR_Seq_Trt.Value = Config.Rpt.MAR_Seq_Trt

        ' Three separate fields feed the three PRN placement checkboxes; the loader does not
        ' enforce that only one of them is true.
        Form1.MAR_All_PRN_Separate_Page.Checked = Config.Rpt.MAR_PRN_Separate_Page
        Form1.MAR_Each_PRN_SeparatePage.Checked = Config.Rpt.MAR_EACH_PRN_Separate_Page
        Form1.MAR_PRN_With_Others.Checked = Config.Rpt.MAR_PRN_With_Others

        Set_MAR_Separate_Page_Handlers()

        ' The change routine is called with Form1 as sender and Nothing as event arguments; it is
        ' called the same way again near the end of the method, after every section is loaded.
        Call PRN_MAR_Separate_Page_CheckedChanged(Form1, Nothing)
        '=============================================================
        'MOR config
        '=============================================================
        Form1.MOR_All_Meds.Checked = Config.Rpt.MOR_ALL_Meds
        ' MOR settings follow in roughly alphabetical order of control name rather than the MAR
        ' order, so look up a field by name, not by position.
        Form1.MOR_Allergy_Section.Checked = Config.Rpt.MOR_Allergy_Section
        Form1.MOR_Allergies_1.Text = Config.Rpt.MOR_Allerg_1
        Form1.MOR_Allergies_2.Text = Config.Rpt.MOR_Allerg_2
        Form1.MOR_Allergies_3.Text = Config.Rpt.MOR_Allerg_3

        ' MOR_All_PRN_Separate and MOR_Each_PRN_Separate are loaded directly, and the third PRN
        ' option is derived from them further down.
        Form1.MOR_All_PRN_Separate.Checked = Config.Rpt.MOR_PRN_Separate_Page
        Form1.MOR_Automatic.Checked = Config.Rpt.MOR_Automatic
        Form1.MOR_Birth.Checked = Config.Rpt.MOR_Birth
        Form1.MOR_Bot_Image.Text = Config.Rpt.MOR_Bot_1_Image

        ' Same clear-and-add pattern as the MAR grids, applied to the MOR bottom text.
        Form1.MOR_Bot_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MOR_Bot.Count - 1
            Form1.MOR_Bot_Text.Rows.Add(Config.Rpt.MOR_Bot.Item(i))
        Next

        Form1.MOR_Caution.Checked = Config.Rpt.MOR_Caution
        Form1.MOR_Clock.Checked = Config.Rpt.MOR_Clock
        Form1.MOR_Comments.Checked = Config.Rpt.MOR_Comments
        Form1.MOR_CSA_Color.Text = Config.Rpt.MOR_CSA_Color
        ' Controlled-substance level is a list position with the same range requirement as the
        ' other SelectedIndex assignments.
        Form1.MOR_Ctrl_Subst.SelectedIndex = Config.Rpt.MOR_Ctrl_Subst
        Form1.MOR_Date_Outside.Checked = Config.Rpt.MOR_Date_Block_Outside
        Form1.MOR_Doctor.Checked = Config.Rpt.MOR_Doctor
        Form1.MOR_Drug_Desc.Checked = Config.Rpt.MOR_Drug_Desc
        Form1.MOR_DrugNAme_As_Recv.Checked = Config.Rpt.MOR_DrugName_As_Recv
        Form1.MOR_Each_PRN_Separate.Checked = Config.Rpt.MOR_PRN_Each_Separate_Page
        Form1.MOR_Facility.Checked = Config.Rpt.MOR_Facility
        ' The three final-text counts go into spinners and are subject to each spinner's Minimum
        ' and Maximum.
        Form1.MOR_Final_Cnt1.Value = Config.Rpt.MOR_Final_Cnt1
        Form1.MOR_Final_Cnt2.Value = Config.Rpt.MOR_Final_Cnt2
        Form1.MOR_Final_Cnt3.Value = Config.Rpt.MOR_Final_cnt3
        Form1.MOR_Final_Image.Text = Config.Rpt.MOR_Final_Image
        Form1.MOR_Final_ImageHeight.Value = Config.Rpt.MOR_Final_ImageHeight
        Form1.MOR_Final_Next_Page.Checked = Config.Rpt.MOR_Final_Next_Page
        Form1.MOR_Final_PRN_Only.Checked = Config.Rpt.MOR_Final_PRN_Only
        Form1.MOR_Final_Text1.Text = Config.Rpt.MOR_Final_Text1
        Form1.MOR_Final_Text2.Text = Config.Rpt.MOR_Final_Text2
        Form1.MOR_Final_Text3.Text = Config.Rpt.MOR_Final_Text3
        Form1.MOR_Initials.Text = Config.Rpt.MOR_Initials
        Form1.MOR_Instr_As_Received.Checked = Config.Rpt.MOR_Instr_ASIS
        ' Both date block quantities are spinner values, so a stored value outside the spinner
        ' range raises an exception before the rest of the form loads.
        Form1.MOR_Int_Time_Date_Block_Qty.Value = Config.Rpt.MOR_Int_Time_Date_Block_Qty
        ' Same intake mapping as for MAR: four known codes, and anything else selects the OTHER
        ' button.
        If Config.Rpt.MOR_Intake = "OTHER" Then
            Form1.MOR_Intake_Other.Checked = True
        ElseIf Config.Rpt.MOR_Intake = "HOUR" Then
            Form1.MOR_Intake_Hour.Checked = True
        ElseIf Config.Rpt.MOR_Intake = "DESC" Then
            Form1.MOR_Intake_Desc.Checked = True
        ElseIf Config.Rpt.MOR_Intake = "HOUR+DESC" Then
            Form1.MOR_Intake_Hour_Desc.Checked = True
        Else
            Form1.MOR_Intake_Other.Checked = True
        End If
        Form1.MOR_Med_Date_Block_Qty.Value = Config.Rpt.MOR_Med_Date_Block_Qty

        Form1.MOR_Med_Grouping.Checked = Config.Rpt.MOR_Med_Grouping
        Form1.MOR_Med_Photos.Checked = Config.Rpt.MOR_Med_Photos
        Form1.MOR_Med_Qty.Checked = Config.Rpt.MOR_Med_Qty
        Form1.MOR_Morning.Text = Config.Rpt.MOR_Morning
        Form1.MOR_Noon.Text = Config.Rpt.MOR_Noon
        Form1.MOR_Evening.Text = Config.Rpt.MOR_Evening
        Form1.MOR_Bedtime.Text = Config.Rpt.MOR_Bedtime
        Form1.MOR_Nb_Group_Title.Text = Config.Rpt.MOR_NB_Title
        Form1.MOR_No_PRN.Checked = Config.Rpt.MOR_No_PRN
        Form1.MOR_Non_Blister_All_Separate.Checked = Config.Rpt.MOR_Non_Blister_ALL_Separate
        Form1.MOR_Non_Blister_Each_Separate.Checked = Config.Rpt.MOR_Non_Blister_Each_Separate
        ' Together is derived rather than stored: it is checked only when both All-separate and
        ' Each-separate are False. For example, False and False gives True, while True for either
        ' one gives False.
        Form1.MOR_Non_Blister_Together.Checked = Not Config.Rpt.MOR_Non_Blister_ALL_Separate And Not Config.Rpt.MOR_Non_Blister_Each_Separate
        Form1.MOR_Non_Blister_Apply_PRN.Checked = Config.Rpt.MOR_Non_Blister_Apply_PRN

        ' As for MAR, "P" selects index 0 and every other value selects index 1.
        If Config.Rpt.MOR_Orientation = "P" Then
            Form1.MOR_Orientation.SelectedIndex = 0
        Else
            Form1.MOR_Orientation.SelectedIndex = 1
        End If

        Form1.MOR_Pharm_Adress.Checked = Config.Rpt.MOR_Pharm_Address
        Form1.MOR_photo.Checked = Config.Rpt.MOR_Photo
        Form1.MOR_Logo.Checked = Config.Rpt.MOR_Logo
        Form1.MOR_Prescriber.Checked = Config.Rpt.MOR_Prescriber
        Form1.MOR_PRN_Date_Block.Checked = Config.Rpt.MOR_PRN_Date_Block
        Form1.MOR_PRN_Group_Title.Text = Config.Rpt.MOR_PRN_Title
        Form1.MOR_PRN_Text.Text = Config.Rpt.MOR_PRN_Text
        Form1.MOR_RxNo.Checked = Config.Rpt.MOR_RxNumber
        Form1.MOR_Side_Effects.Checked = Config.Rpt.MOR_Side_Effects
        Form1.MOR_Sig_Image.Text = Config.Rpt.MOR_Sig_Image

        ' MOR signature lines refill their grid in list order after it is cleared.
        Form1.MOR_Sig_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MOR_Sig.Count - 1
            Form1.MOR_Sig_Text.Rows.Add(Config.Rpt.MOR_Sig.Item(i))
        Next

        Form1.MOR_Small_Font.Checked = Config.Rpt.MOR_Small_Font
        Form1.MOR_Split_By_Time.Checked = Config.Rpt.MOR_Split_By_Time
        Form1.MOR_Start_End_Dates.Checked = Config.Rpt.MOR_Start_End_Dates
        Form1.MOR_Unused_Text.Text = Config.Rpt.MOR_Text_Unused
        Form1.MOR_Title.Text = Config.Rpt.MOR_Title
        ' MOR time format is a list position with the usual SelectedIndex range requirement.
        Form1.MOR_Time_Format.SelectedIndex = Config.Rpt.MOR_Time_Format
        Form1.MOR_Top_Image.Text = Config.Rpt.MOR_Top_1_Image

        Form1.MOR_Top_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MOR_Top.Count - 1
            Form1.MOR_Top_Text.Rows.Add(Config.Rpt.MOR_Top.Item(i))
        Next

        Form1.MOR_Top2_Image.Text = Config.Rpt.MOR_Top_2_Image

        Form1.MOR_Top2_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MOR_Top_2.Count - 1
            Form1.MOR_Top2_Text.Rows.Add(Config.Rpt.MOR_Top_2.Item(i))
        Next

        Form1.MOR_X_Date_Block.Checked = Config.Rpt.MOR_X_Date_Block
        ' This is the one index guarded by Try: a stored sort position the combo cannot take, for
        ' example 5 when it holds three entries, falls back to the first entry.
        Try
            Form1.MOR_Sort_Sequence.SelectedIndex = Config.Rpt.MOR_Sort_Seq
        Catch ex As Exception
            Form1.MOR_Sort_Sequence.SelectedIndex = 0
        End Try

        Form1.MOR_Patient_Adress.Checked = Config.Rpt.MOR_Address
        Form1.MOR_NDC.Checked = Config.Rpt.MOR_NDC
        Form1.MOR_Expiry.Checked = Config.Rpt.MOR_Expiry
        Form1.MOR_Gender.Checked = Config.Rpt.MOR_Gender
        Form1.MOR_Main_Ind.Checked = Config.Rpt.MOR_Main_Ind
        ' PRN-with-others is derived: it is checked only when neither PRN separate-page field is
        ' set. For example, separate False and each False gives True, and either one True gives
        ' False.
        Form1.MOR_PRN_With_Others.Checked = Not Config.Rpt.MOR_PRN_Separate_Page And Not Config.Rpt.MOR_PRN_Each_Separate_Page

        ' This call comes after all MOR controls, including the three PRN options, have already
        ' been assigned; PRN_MOR_Separate_Page_CheckedChanged is invoked directly near the end of
        ' the method.
        Remove_MOR_Separate_Checkchanged_Handlers()

        '=============================================================
        'POS config
        '=============================================================
        Form1.POS_Automatic.Checked = Config.Rpt.POS_Automatic
        '=============================================================
        '=============================================================
        'MVR config
        '=============================================================
        Form1.MVR_Automatic.Checked = Config.Rpt.MVR_Automatic
        '=============================================================
        'SN list config
        '=============================================================
        Form1.SN_List_Automatic.Checked = Config.Rpt.SN_List_Automatic
        ' Serial-number list options are three independent checkbox flags.
        Form1.SNList_Presc.Checked = Config.Rpt.SNList_Presc
        Form1.SNList_Pack_Expiry.Checked = Config.Rpt.SNList_Pack_Expiry
        Form1.SNList_Date_Filled.Checked = Config.Rpt.SNList_Date_Filled
        '=============================================================
        'MDC config
        '=============================================================
        Form1.MDC_Automatic.Checked = Config.Rpt.MDC_Automatic
        ' The MDC checkbox reads the field spelled MDC_Patient_Adress.
        Form1.MDC_Split_Patient.Checked = Config.Rpt.MDC_Split_Patient
        Form1.MDC_Patient_Address.Checked = Config.Rpt.MDC_Patient_Adress

        ' Each selected MDC field becomes a row of six cells: its 0-based position i, then name,
        ' width, font, size and style. The grid's columns must be in this order, and later code
        ' reads the name from cell 1.
        Form1.MDC_In_Fields.Rows.Clear()
        For i = 0 To Config.Rpt.MDC_Fields.Count - 1
            Form1.MDC_In_Fields.Rows.Add(New Object() {i, Config.Rpt.MDC_Fields.Item(i).Field_Name, Config.Rpt.MDC_Fields.Item(i).Field_Width,
                                  Config.Rpt.MDC_Fields.Item(i).Field_Font, Config.Rpt.MDC_Fields.Item(i).Font_Size, Config.Rpt.MDC_Fields.Item(i).Font_Style})
        Next
        ' The available grid receives every known MDC field that is not already among the selected
        ' rows, so each name shows in only one grid. With known fields A, B, C and B selected, the
        ' available grid gets A and C. This loop must run after MDC_In_Fields is filled.
        Form1.MDC_Avail_Fields.Rows.Clear()
        For i = 0 To Cmn_NonSQL.MDC_Avail_Fields.Length - 1
            ' Reset for each candidate, and the inner scan has no early exit, so it checks every
            ' selected row each time.
            Dim InList As Boolean = False
            For j = 0 To Form1.MDC_In_Fields.RowCount - 1
                ' Cells(1) holds the field name because of the row layout built above, and the
                ' match is an exact value comparison.
                If Form1.MDC_In_Fields.Rows.Item(j).Cells(1).Value = Cmn_NonSQL.MDC_Avail_Fields(i) Then InList = True
            Next
            If Not InList Then Form1.MDC_Avail_Fields.Rows.Add(Cmn_NonSQL.MDC_Avail_Fields(i))
        Next
        '=============================================================
        'Rxlist config
        '=============================================================
        Form1.RxList_Automatic.Checked = Config.Rpt.RxList_Automatic
        ' RxList display options are copied straight from their fields; note the mix of RxList and
        ' RXList spellings on the controls.
        Form1.RXList_Facility_Info.Checked = Config.Rpt.RXList_Facility
        Form1.RXLIST_Location.Checked = Config.Rpt.RXList_Location
        Form1.RXLIST_Comments.Checked = Config.Rpt.RXList_Comments
        Form1.RXList_Gender.Checked = Config.Rpt.RXList_Gender
        Form1.RXList_Patient_ID.Checked = Config.Rpt.RXList_Patient_ID
        Form1.RXList_Patient_Adr.Checked = Config.Rpt.RXList_Patient_Adr
        Form1.RxList_Patient_Photo.Checked = Config.Rpt.RXList_Patient_Photo
        Form1.RXList_Pharm_Adr.Checked = Config.Rpt.RXList_Pharm_Adr
        Form1.RXList_Allergies.Checked = Config.Rpt.RXList_Allergies
        Form1.RxList_Birth.Checked = Config.Rpt.RXList_Birth
        Form1.RXList_All_Meds.Checked = Config.Rpt.RXList_All_Meds
        Form1.RxList_Treatments.Checked = Config.Rpt.RXList_Treatments
        Form1.RxList_Totals.Checked = Config.Rpt.RXList_Totals
        ' Medication sort order for the Rx list is a list position.
        Form1.Rx_List_Med_Sort.SelectedIndex = Config.Rpt.RXList_Med_Sort
        Form1.RxList_Grouping.Checked = Config.Rpt.RXList_Grouping
        Form1.RxList_Logo.Checked = Config.Rpt.RXList_Logo

        Dim T_Col As New DataGridViewColumn
        T_Col.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        T_Col.Visible = False


        ' The RxList selected fields use the same six-cell row layout as MDC: position, name,
        ' width, font, size, style.
        Form1.RxList_In_Fields.Rows.Clear()

        For i As Integer = 0 To Config.Rpt.RxList_Fields.Count - 1
            Form1.RxList_In_Fields.Rows.Add(New Object() {i, Config.Rpt.RxList_Fields.Item(i).Field_Name, Config.Rpt.RxList_Fields.Item(i).Field_Width, Config.Rpt.RxList_Fields.Item(i).Field_Font,
                                            Config.Rpt.RxList_Fields.Item(i).Font_Size, Config.Rpt.RxList_Fields.Item(i).Font_Style})
        Next

        ' Same availability filter as MDC: a known Rx list field is offered only when no selected
        ' row has its name in cell 1.
        Form1.RxList_Avail_Fields.Rows.Clear()
        For i As Integer = 0 To Cmn_NonSQL.Rx_List_Avail_Fields.Length - 1

            Dim InList As Boolean = False
            For j As Integer = 0 To Form1.RxList_In_Fields.RowCount - 1
                If Form1.RxList_In_Fields.Rows.Item(j).Cells(1).Value = Cmn_NonSQL.Rx_List_Avail_Fields(i) Then InList = True
            Next
            If Not InList Then Form1.RxList_Avail_Fields.Rows.Add(Cmn_NonSQL.Rx_List_Avail_Fields(i))
        Next


        '=============================================================
        'Profile config
        '=============================================================
        Form1.Profile_Automatic.Checked = Config.Rpt.Profile_Automatic

        '=============================================================
        'SCRCA Rept config
        '=============================================================
        Form1.SCR_CA1.Checked = Config.Rpt.SCR_CA1_Automatic
        ' MFR_Sections is stored as a list position.
        Form1.MFR_Sections.SelectedIndex = Config.Rpt.MFR_Sections
        Form1.MFR_All_Meds.Checked = Config.Rpt.MFR_All_Meds

        '=============================================================
        'CtrlDrug config
        '=============================================================
        Form1.CtrlDrug_All_Meds.Checked = Config.Rpt.CtrlDrug_All_Meds
        Form1.CtrlDrug_Automatic.Checked = Config.Rpt.CtrlDrug_Automatic
        Form1.CtrlDrug_CSA_Level.SelectedIndex = Config.Rpt.CtrlDrug_CSA_Level
        Form1.CDR_Box_Height.Value = Config.Rpt.CtrlDrug_Box_Height
        ' A box count of zero or below means the labels/doses mode: the spinner shows -1, the
        ' labels checkbox is checked, and the spinner is disabled. Minimum is lowered to -1 before
        ' Value is set, because a Value below Minimum would throw. For example, 0 gives -1 and
        ' disabled, and 4 gives 4 and enabled.
        If Config.Rpt.CtrlDrug_Nb_Boxes <= 0 Then
            Form1.CDR_Nb_Box.Minimum = -1
            Form1.CDR_Nb_Box.Value = -1
            Form1.CDR_Labels_Doses.Checked = True
            Form1.CDR_Nb_Box.Enabled = False
        Else
            ' Raising Minimum to 1 while the spinner still shows -1 moves Value up to the new
            ' Minimum before the stored count is assigned; a count above Maximum would still
            ' throw.
            Form1.CDR_Nb_Box.Minimum = 1
            Form1.CDR_Nb_Box.Value = Config.Rpt.CtrlDrug_Nb_Boxes
            Form1.CDR_Labels_Doses.Checked = False
            Form1.CDR_Nb_Box.Enabled = True
        End If

        '=============================================================
        'Controlled substances config
        '=============================================================
        Form1.CSM_All_Meds.Checked = Config.Rpt.CSM_All_Meds
        Form1.CSM_Automatic.Checked = Config.Rpt.CSM_Automatic

        '=============================================================
        'MVR Footer
        '=============================================================
        Form1.MVR_BOT_Text.Rows.Clear()
        ' MVR header and footer grids are refilled from their lists, and the image paths follow.
        For i = 0 To Config.Rpt.MVR_BOT.Count - 1
            Form1.MVR_BOT_Text.Rows.Add(Config.Rpt.MVR_BOT.Item(i))
        Next
        Form1.MVR_TOP.Rows.Clear()
        For i = 0 To Config.Rpt.MVR_TOP.Count - 1
            Form1.MVR_TOP.Rows.Add(Config.Rpt.MVR_TOP.Item(i))
        Next
        Form1.MVR_Top_Image.Text = Config.Rpt.MVR_Top_Image
        Form1.MVR_Bot_Image.Text = Config.Rpt.MVR_Bot_Image

        ' MVR medication sort is a list position.
        Form1.MVR_Sort.SelectedIndex = Config.Rpt.MVR_Med_Sort


        '=============================================================
        'MDC Footer
        '=============================================================
        Form1.MDC_Bot_Text.Rows.Clear()
        ' MDC footer and header lines are refilled in list order.
        For i = 0 To Config.Rpt.MDC_BOT.Count - 1
            Form1.MDC_Bot_Text.Rows.Add(Config.Rpt.MDC_BOT.Item(i))
        Next
        Form1.MDC_Top_Text.Rows.Clear()
        For i = 0 To Config.Rpt.MDC_TOP.Count - 1
            Form1.MDC_Top_Text.Rows.Add(Config.Rpt.MDC_TOP.Item(i))
        Next
        Form1.MDC_Top_Image.Text = Config.Rpt.MDC_Top_Image
        Form1.MDC_Bot_Image.Text = Config.Rpt.MDC_Bot_Image

        '=============================================================
        'Profile Footer
        '=============================================================
        Form1.Profile_Bot_Text.Rows.Clear()
        ' Profile footer and header grids follow the same pattern.
        For i = 0 To Config.Rpt.Profile_BOT.Count - 1
            Form1.Profile_Bot_Text.Rows.Add(Config.Rpt.Profile_BOT.Item(i))
        Next
        Form1.Profile_Top_Text.Rows.Clear()
        For i = 0 To Config.Rpt.Profile_TOP.Count - 1
            Form1.Profile_Top_Text.Rows.Add(Config.Rpt.Profile_TOP.Item(i))
        Next
        Form1.Profile_Top_Image.Text = Config.Rpt.Profile_Top_Image
        Form1.Profile_Bot_Image.Text = Config.Rpt.Profile_Bot_Image

        '=============================================================
        'Rx list Footer
        '=============================================================
        Form1.RxList_Bot_Text.Rows.Clear()
        ' Rx list footer and header grids follow the same pattern.
        For i = 0 To Config.Rpt.Rxlist_BOT.Count - 1
            Form1.RxList_Bot_Text.Rows.Add(Config.Rpt.Rxlist_BOT.Item(i))
        Next
        Form1.RXList_Top_Text.Rows.Clear()
        For i = 0 To Config.Rpt.Rxlist_TOP.Count - 1
            Form1.RXList_Top_Text.Rows.Add(Config.Rpt.Rxlist_TOP.Item(i))
        Next
        Form1.RXList_Top_Image.Text = Config.Rpt.Rxlist_Top_Image
        Form1.Rxlist_Bot_Image.Text = Config.Rpt.Rxlist_Bot_Image
        '=============================================================
        'PRN Med sheet Footer
        '=============================================================
        Form1.PRN_Med_Sheet_Bot_Text.Rows.Clear()
        For i = 0 To Config.Rpt.PRN_Med_Sheet_BOT.Count - 1
            Form1.PRN_Med_Sheet_Bot_Text.Rows.Add(Config.Rpt.PRN_Med_Sheet_BOT.Item(i))
        Next
        Form1.PRN_Med_Sheet_Top_Text.Rows.Clear()
        For i = 0 To Config.Rpt.PRN_Med_Sheet_TOP.Count - 1
            Form1.PRN_Med_Sheet_Top_Text.Rows.Add(Config.Rpt.PRN_Med_Sheet_TOP.Item(i))
        Next
        ' Each PRN sheet column entry is a pair joined by "|". "Dose|20" becomes a row with cells
        ' "Dose" and "20", while an entry with no "|" or with two of them ("a|b|c") does not give
        ' exactly two parts and is skipped.
        Form1.PRN_Med_Sheet_Cols.Rows.Clear()
        For i = 0 To Config.Rpt.PRN_Med_Sheet_Columns.Count - 1
            Dim Data As String() = Split(Config.Rpt.PRN_Med_Sheet_Columns.Item(i), "|")
            If Data.Length = 2 Then
                Form1.PRN_Med_Sheet_Cols.Rows.Add(Data(0), Data(1))
            End If
        Next
        Form1.PRN_Med_Sheet_Top_Image.Text = Config.Rpt.PRN_Med_Sheet_Top_Image
        Form1.PRN_Med_Sheet_Bot_Image.Text = Config.Rpt.PRN_Med_Sheet_Bot_Image
        Form1.PRN_Sheet_All_Meds.Checked = Config.Rpt.PRN_Med_Sheet_ALL_Meds
        ' The automatic flag for the PRN sheet lands on the checkbox named PRN_Sheet.
        Form1.PRN_Sheet.Checked = Config.Rpt.PRN_Sheet_Automatic

        '=============================================================
        'Prescriber Order Summary (POS) Footer
        '=============================================================
        Form1.POS_Addr.Checked = Config.Rpt.POS_Address
        ' POS options map one-to-one from fields to checkboxes, except for the quantity choice
        ' below.
        Form1.POS_All_Meds.Checked = Config.Rpt.POS_ALL_Meds
        Form1.POS_Birth_Date.Checked = Config.Rpt.POS_Birth
        Form1.POS_Facility.Checked = Config.Rpt.POS_Facility
        Form1.POS_Main_Ind.Checked = Config.Rpt.POS_Main_Ind
        Form1.POS_Fill_Date.Checked = Config.Rpt.POS_Fill_Date
        Form1.POS_Batch_EXp.Checked = Config.Rpt.POS_Batch_Exp
        Form1.POS_Gender.Checked = Config.Rpt.POS_Gender
        Form1.POS_Photo.Checked = Config.Rpt.POS_Photo
        Form1.POS_logo.Checked = Config.Rpt.POS_Logo
        Form1.POS_Refills.Checked = Config.Rpt.POS_Refills
        Form1.POS_Split_By_Presc.Checked = Config.Rpt.POS_Split_By_PResc
        Form1.POS_Title.Text = Config.Rpt.POS_Title
        Form1.POS_Med_Photos.Checked = Config.Rpt.POS_Med_Photos
        ' The quantity code selects one of three radio buttons: "DISPENSED" selects POS_Qty,
        ' "PRESCRIBED" selects POS_Prescribed_Qty, and any other value selects POS_No_Qty.
        If Config.Rpt.POS_Qty = "DISPENSED" Then
            Form1.POS_Qty.Checked = True
        ElseIf Config.Rpt.POS_Qty = "PRESCRIBED" Then
            Form1.POS_Prescribed_Qty.Checked = True
        Else
            Form1.POS_No_Qty.Checked = True
        End If

        Form1.POS_Instr_ASIS.Checked = Config.Rpt.POS_Instr_ASIS
        Form1.POS_NDC.Checked = Config.Rpt.POS_NDC
        Form1.POS_Allergies.Checked = Config.Rpt.POS_Allergies
        Form1.POS_Side_Effects.Checked = Config.Rpt.POS_Side_Effects
        Form1.POS_RxType.Checked = Config.Rpt.POS_RxType
        Form1.POS_Start_ENd_DAtes.Checked = Config.Rpt.POS_Start_End_Dates
        ' POS sort order is a list position.
        Form1.POS_Sort.SelectedIndex = Config.Rpt.POS_Sort
        Form1.POS_Top_Image.Text = Config.Rpt.POS_Top_1_Image
        ' The POS header and footer grids are cleared and refilled in list order.
        Form1.POS_Top.Rows.Clear()
        For i = 0 To Config.Rpt.POS_Top.Count - 1
            Form1.POS_Top.Rows.Add(Config.Rpt.POS_Top.Item(i))
        Next
        Form1.POS_Bot_Image.Text = Config.Rpt.POS_Bot_Image
        Form1.Pos_Bot_Text.Rows.Clear()
        For i = 0 To Config.Rpt.POS_Bot.Count - 1
            Form1.Pos_Bot_Text.Rows.Add(Config.Rpt.POS_Bot.Item(i))
        Next

        '=============================================================
        'Prescriber Order Confirm (POC)
        '=============================================================
        Form1.POC_Automatic.Checked = Config.Rpt.POC_Automatic
        ' POC settings are loaded with the same field-to-control pattern as POS.
        Form1.POC_All_Meds.Checked = Config.Rpt.POC_ALL_Meds
        Form1.POC_Split_by_Presc.Checked = Config.Rpt.POC_Split_By_PResc
        Form1.POC_Title.Text = Config.Rpt.POC_Title
        Form1.POC_Sort.SelectedIndex = Config.Rpt.POC_Sort
        Form1.POC_All_Meds.Checked = Config.Rpt.POC_ALL_Meds
        Form1.POC_Birth.Checked = Config.Rpt.POC_Birth
        Form1.POC_Facility.Checked = Config.Rpt.POC_Facility
        Form1.POC_Fill_Date.Checked = Config.Rpt.POC_Fill_Date
        Form1.POC_Gender.Checked = Config.Rpt.POC_Gender
        Form1.POC_Photo.Checked = Config.Rpt.POC_Photo
        Form1.POC_Address.Checked = Config.Rpt.POC_Address
        Form1.POC_Allergies.Checked = Config.Rpt.POC_Allergies
        Form1.POC_Top_Image.Text = Config.Rpt.POC_Top_Image
        Form1.POC_Bot_Image.Text = Config.Rpt.POC_Bot_Image
        ' The POC header and footer grids are cleared and refilled from their lists.
        Form1.POC_Top.Rows.Clear()
        For i = 0 To Config.Rpt.POC_Top.Count - 1
            Form1.POC_Top.Rows.Add(Config.Rpt.POC_Top.Item(i))
        Next
        Form1.POC_Bot.Rows.Clear()
        For i = 0 To Config.Rpt.POC_Bot.Count - 1
            Form1.POC_Bot.Rows.Add(Config.Rpt.POC_Bot.Item(i))
        Next

        ' These MVR and Profile flags are set here, apart from their sections above, and follow
        ' the same direct mapping.
        Form1.MVR_All_Meds.Checked = Config.Rpt.MVR_All_Meds
        Form1.MVR_Split_Patient.Checked = Config.Rpt.MVR_Split_PAtient

        Form1.Profile_All_Meds.Checked = Config.Rpt.Profile_All_Meds
        Form1.Profile_Signoff.Checked = Config.Rpt.Profile_Signoff
        Form1.Profile_Med_Photos.Checked = Config.Rpt.Profile_Med_Photos
        Form1.Profile_Patient_Photo.Checked = Config.Rpt.Profile_Patient_Photo
        Form1.Profile_Facility.Checked = Config.Rpt.Profile_Facility
        Form1.Profile_Totals.Checked = Config.Rpt.Profile_Totals
        Form1.Profile_Grouping.Checked = Config.Rpt.Profile_Grouping
        Form1.Profile_Logo.Checked = Config.Rpt.Profile_Logo

        ' SelectedItem is looked up among the combo's items by equality, so the stored value must
        ' equal an item of the same type. When no item matches, the selection does not move to it.
        Form1.Hdr_2_Auomatic.Checked = Config.Rpt.HDR2_Automatic
        Form1.Hdr_2_Copies.SelectedItem = Config.Rpt.Hdr_2_copies
        ' If the combo still has no selection, the first copies entry is selected and automatic
        ' HDR2 output is switched off, so the header cannot be left on automatic without a copies
        ' value.
        If Form1.Hdr_2_Copies.SelectedIndex < 0 Then
            Form1.Hdr_2_Copies.SelectedIndex = 0
            Form1.Hdr_2_Auomatic.Checked = False
        End If
        Form1.HDR2_Bot_Text.Rows.Clear()
        For i = 0 To Config.Rpt.HDR2_Bot.Count - 1
            Form1.HDR2_Bot_Text.Rows.Add(Config.Rpt.HDR2_Bot.Item(i))
        Next
        Form1.HDR2_Top_Text.Rows.Clear()
        For i = 0 To Config.Rpt.HDR2_Top.Count - 1
            Form1.HDR2_Top_Text.Rows.Add(Config.Rpt.HDR2_Top.Item(i))
        Next
        Form1.HDR2_Top_Image.Text = Config.Rpt.HDR2_Top_1_Image
        Form1.HDR2_Bot_Image.Text = Config.Rpt.HDR2_Bot_Image
        ' The repeat codes drive pairs of checkboxes: "P" checks the Page box and "S" checks the
        ' Section box, and any other value leaves both unchecked.
        Form1.HDR2_Top_Page.Checked = (Config.Rpt.HDR2_Top_Repeat = "P")
        Form1.HDR2_Top_Section.Checked = (Config.Rpt.HDR2_Top_Repeat = "S")
        Form1.HDR2_Bot_Page.Checked = (Config.Rpt.HDR2_Bot_Repeat = "P")
        Form1.HDR2_Bot_Section.Checked = (Config.Rpt.HDR2_Bot_Repeat = "S")

        ' Called with a string as sender and Nothing as event arguments, after the PRN sheet
        ' column grid has been filled.
        PRN_Med_Sheet_Cols_CellValueChanged("MAN INT VIEW MEDS", Nothing)
        ' Called again now that every section is loaded, with the same arguments as the earlier
        ' call.
        PRN_MAR_Separate_Page_CheckedChanged(Form1, Nothing)
        MAR_Info_Changed(Form1, Nothing)
        ' The final image height label and spinner are shown only when the final image text has
        ' visible content; a blank or whitespace-only path hides both.
        If Form1.Final_Image.Text.Trim.Length > 0 Then
            Form1.Final_Image_Height_Lbl.Visible = True
            Form1.MAR_Final_ImageHeight.Visible = True
        Else
            Form1.Final_Image_Height_Lbl.Visible = False
            Form1.MAR_Final_ImageHeight.Visible = False
        End If
        ' The MOR change routines run here, after all MOR controls were assigned earlier in the
        ' method.
        PRN_MOR_Separate_Page_CheckedChanged(Form1, Nothing)
        MOR_Info_Changed(Form1, Nothing)

        ' Same rule for MOR: the height controls are visible only when a final image path is set.
        If Form1.MOR_Final_Image.Text.Trim.Length > 0 Then
            Form1.MOR_Final_ImageHeight_Lbl.Visible = True
            Form1.MOR_Final_ImageHeight.Visible = True
        Else
            Form1.MOR_Final_ImageHeight_Lbl.Visible = False
            Form1.MOR_Final_ImageHeight.Visible = False
        End If
        ' Runs last, after every photo checkbox on the form has received its stored value.
        Set_Photo_Visibility()
    End Sub

End Module
