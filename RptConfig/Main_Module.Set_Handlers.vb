Imports Zentaza.Global_Variables
Imports System.Windows.Forms

Partial Module Main_Module

    '######################################################################################################
    Public Sub Set_Handlers()
        '-------------------------------------------------------------------------------------------
        'Make Form_Set Changed with Changes
        Call Set_MAR_Separate_Page_Handlers()
        ' AddHandler adds another subscription on every call, and nothing here removes one, so
        ' Set_Handlers must run only once for a given form; a second call would make every change,
        ' click and menu pick below run its handler twice. Handlers attach to whatever object
        ' Form1 refers to at this moment, so a form created later gets none of them.
        Call Set_MOR_Separate_Page_Handlers()
        'Cancel Button
        AddHandler Form1.Cancel_Button.Click, AddressOf Cancel_Button_Click
        'GEnerate CDR = CDR_Info_Changed
        AddHandler Form1.CDR_Labels_Doses.CheckedChanged, AddressOf CDR_Info_Changed
        'MAR Set_Changed 
        AddHandler Form1.MAR_Top_Image.TextChanged, AddressOf MAR_Info_Changed
        ' TextChanged, CheckedChanged, SelectedIndexChanged and ValueChanged are also raised when
        ' code sets the value, so loading saved settings into these controls after this point runs
        ' the Info_Changed handlers as if the user had edited them.
        AddHandler Form1.MAR_Top2_Image.TextChanged, AddressOf MAR_Info_Changed
        ' Each image box on the MAR page reports to the same MAR_Info_Changed handler, which
        ' receives the changed box as sender. Nothing in the wiring itself records which image
        ' slot changed.
        AddHandler Form1.MAR_Sig_Image.TextChanged, AddressOf MAR_Info_Changed
        ' A new image slot added to the MAR page needs a matching line here. Without one, edits to
        ' its box will not mark the MAR settings as changed.
        AddHandler Form1.MAR_Bot_Image.TextChanged, AddressOf MAR_Info_Changed

        ' Edits to any of the three allergy boxes count as MAR changes.
        AddHandler Form1.Allergies_3.TextChanged, AddressOf MAR_Info_Changed
        ' Wiring order among the three allergy boxes does not matter, because each box raises its
        ' own TextChanged on its own.
        AddHandler Form1.Allergies_2.TextChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.Allergies_1.TextChanged, AddressOf MAR_Info_Changed


        'MAR Page Checkboxes and comboboxes
        AddHandler Form1.MAR_All_Meds.CheckedChanged, AddressOf MAR_Info_Changed
        ' Check boxes raise CheckedChanged both when checked and when unchecked, so
        ' MAR_Info_Changed runs for either direction. It cannot tell which way a box moved without
        ' reading its Checked property.
        AddHandler Form1.MAR_Empty_Section_ChkBox.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.Allergy_Section.CheckedChanged, AddressOf MAR_Info_Changed
        ' MAR_Info_Changed can serve TextChanged, CheckedChanged and SelectedIndexChanged alike
        ' because all three use the plain EventHandler delegate with an Object and an EventArgs
        ' parameter. For this list, picking the item already selected raises no
        ' SelectedIndexChanged, and SelectedIndex reads -1 when nothing is selected.
        AddHandler Form1.MAR_USed_No.SelectedIndexChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Side_effects.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Refills.CheckedChanged, AddressOf MAR_Info_Changed

        ' Final_Image changes go to MAR_Info_Changed, unlike Final_Text1 to 3, which are wired to
        ' their own handler below.
        AddHandler Form1.Final_Image.TextChanged, AddressOf MAR_Info_Changed
        ' Mar_Title and Text_MAR_Unused are free-text boxes, so a title typed in full calls
        ' MAR_Info_Changed once per character. A ten-character title gives ten calls.
        AddHandler Form1.Mar_Title.TextChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.Text_MAR_Unused.TextChanged, AddressOf MAR_Info_Changed
        ' The start/end dates, prescriber and brand boxes are plain on/off options whose only
        ' wiring here is the shared MAR change signal.
        AddHandler Form1.MAR_Start_ENd_Dates.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Prescriber.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Brand.CheckedChanged, AddressOf MAR_Info_Changed

        ' The colour list, its text box and the check box form one group that all reports to
        ' MAR_Info_Changed. Toggling the check box alone marks a change even when the colour and
        ' text stay as they were.
        AddHandler Form1.MAR_CSA_Color.SelectedIndexChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_CSA_Text.TextChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_CSA_Text_CB.CheckedChanged, AddressOf MAR_Info_Changed

        ' MAR_Ctrl_Subst, like the other lists on this page, is wired through SelectedIndexChanged
        ' rather than TextChanged.
        AddHandler Form1.MAR_Ctrl_Subst.SelectedIndexChanged, AddressOf MAR_Info_Changed

        ' These check boxes get no dedicated handler in this method. Any extra behavior for one of
        ' them would need its own AddHandler besides this shared change signal.
        AddHandler Form1.MAR_Pharm_Address.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Patient_Photo.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Logo.CheckedChanged, AddressOf MAR_Info_Changed

        ' MAR_Gender through MAR_Drug_NAme_As_Recv are wired identically. A check box added to
        ' this page must get a similar line, or MAR_Info_Changed will not hear about it.
        AddHandler Form1.MAR_Gender.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Comments.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Facility.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Drug_Desc.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Doctor.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Birth.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_NDC.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Expiry.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Patient_Adress.CheckedChanged, AddressOf MAR_Info_Changed
        ' MAR_Sort_Sequence sits among the check boxes but is a list, so it is wired through
        ' SelectedIndexChanged.
        AddHandler Form1.MAR_Sort_Sequence.SelectedIndexChanged, AddressOf MAR_Info_Changed
        ' MAR_PRN_Text is the one free-text box in this run of options, so it calls
        ' MAR_Info_Changed per keystroke rather than per toggle.
        AddHandler Form1.MAR_PRN_Text.TextChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Main_Ind.CheckedChanged, AddressOf MAR_Info_Changed
        AddHandler Form1.MAR_Drug_NAme_As_Recv.CheckedChanged, AddressOf MAR_Info_Changed

        'Intake Hour Checkboxes group to prevent misssing intake times on More
        AddHandler Form1.MAR_Intake_Hour.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged
        ' All four intake check boxes go through one handler, so the same check runs whichever box
        ' changed.
        AddHandler Form1.MAR_Intake_Other.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged
        ' Every intake box raises CheckedChanged on checking and on unchecking.
        ' MAR_Intake_Hour_CheckedChanged therefore has to read the boxes' Checked state to learn
        ' the new combination.
        AddHandler Form1.MAR_Intake_Hour_Desc.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged
        AddHandler Form1.MAR_Intake_Desc.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged

        'PRN and MAR and MOR Separate Pages Checkboxes
        AddHandler Form1.MAR_PRN_With_Others.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        ' The three PRN placement boxes share one handler, so it sees the whole group whichever
        ' box changed.
        AddHandler Form1.MAR_Each_PRN_SeparatePage.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        ' If PRN_MAR_Separate_Page_CheckedChanged sets Checked on another box of this group, that
        ' assignment raises CheckedChanged again. The same handler is then re-entered before its
        ' first call returns.
        AddHandler Form1.MAR_All_PRN_Separate_Page.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged

        'MAR TOP 12 and MOR Top 1 and 2 and Bottom 1 and 2  Images Pickups and Clear 
        AddHandler Form1.MAr_Top_Image_Choose.Click, AddressOf Top_1_Image_Btn_Click
        ' Each MAR image slot has its own Choose and Clear handler pair, named Top_1, Top_2, Sig
        ' and Bot with no MAR prefix. The MOR pairs further down carry a MOR_ prefix.
        AddHandler Form1.MAR_Top_Image_Clear.Click, AddressOf Top_1_Image_Clr_Click

        ' The second top slot follows the same pattern with its own pair of handlers, so the two
        ' top slots never share code through this wiring.
        AddHandler Form1.MAR_Top2_Image_Choose.Click, AddressOf Top_2_Image_Btn_Click
        AddHandler Form1.MAR_Top2_Image_Clear.Click, AddressOf Top_2_Image_Clr_Click

        ' The signature slot's buttons are wired like the others, with its own Choose and Clear
        ' handlers.
        AddHandler Form1.MAR_Sig_Image_Choose.Click, AddressOf Sig_Image_btn_Click
        AddHandler Form1.MAR_Sig_Image_Clear.Click, AddressOf Sig_Image_Clr_Click

        ' The bottom slot completes the four MAR image pairs. Each slot's buttons are independent,
        ' so clearing one slot never runs another slot's handler.
        AddHandler Form1.MAR_Bot_Image_Choose.Click, AddressOf Bot_Image_Btn_Click
        AddHandler Form1.MAR_Bot_Image_Clear.Click, AddressOf Bot_Image_Clr_Click
        '---------------------------
        AddHandler Form1.MAR_Orientation.SelectedIndexChanged, AddressOf MAR_Info_Changed
        ' MAR_Orientation and MAR_Repeat_Date_Block are wired after the image buttons but use the
        ' same MAR_Info_Changed. Their position in this list has no effect on behavior.
        AddHandler Form1.MAR_Repeat_Date_Block.CheckedChanged, AddressOf MAR_Info_Changed

        ' Final_Image_select and Final_Image_Clear are buttons with their own click handlers. They
        ' are separate from the change signal the Final_Image box raises.
        AddHandler Form1.Final_Image_select.Click, AddressOf Final_Image_select_Click
        ' TextChanged is raised on every keystroke, while Leave, wired below, runs once when focus
        ' moves off a box, so work meant to happen once per edit belongs in the Leave handler.
        AddHandler Form1.Final_Text1.TextChanged, AddressOf Final_TextChanged
        ' All three final text boxes call Final_TextChanged, so that handler must use sender to
        ' know which line changed.
        AddHandler Form1.Final_Text2.TextChanged, AddressOf Final_TextChanged
        AddHandler Form1.Final_Text3.TextChanged, AddressOf Final_TextChanged


        ' The final-image clear button is wired apart from its select button, with a handler of
        ' its own.
        AddHandler Form1.Final_Image_Clear.Click, AddressOf Final_Image_Clear_Click

        ' One Leave handler serves all three final text boxes, and the order they are wired in has
        ' no effect.
        AddHandler Form1.Final_Text1.Leave, AddressOf Final_Text1_Leave
        AddHandler Form1.Final_Text3.Leave, AddressOf Final_Text1_Leave
        ' Clicking a button that takes focus moves focus off the box first, so Final_Text1_Leave
        ' runs before that button's Click handler. Switching to another application raises no
        ' Leave.
        AddHandler Form1.Final_Text2.Leave, AddressOf Final_Text1_Leave

        ' The three non-blister placement boxes and the PRN apply box share one handler.
        AddHandler Form1.MAR_Non_Blister_ALL_Separate.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged
        ' MAR_Non_Blister_Together is one of the three placement boxes. Its CheckedChanged goes to
        ' the same handler as the ALL_Separate box named in the handler.
        AddHandler Form1.MAR_Non_Blister_Together.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged

        AddHandler Form1.MAR_Non_Blister_Each_Separate.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged
        ' Because the apply-PRN box shares the placement handler, toggling it runs the same code
        ' path as changing the placement. The handler can tell the boxes apart only through
        ' sender.
        AddHandler Form1.MAR_non_Blister_Apply_PRN.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged


        ' Each MAR font button has its own handler, one per text area (bottom, top, second top and
        ' signature). This differs from the image text boxes, which share one change signal.
        AddHandler Form1.MAR_Bot_Font.Click, AddressOf MAR_Bot_Font_Click
        AddHandler Form1.MAR_Top_Font.Click, AddressOf MAR_Top_Font_Click
        AddHandler Form1.MAR_Top2_Font.Click, AddressOf MAR_Top2_Font_Click
        AddHandler Form1.MAR_Sig_Font.Click, AddressOf MAR_Sig_Font_Click

        ' The MOR font handler names start with lowercase mor_. Visual Basic matches identifiers
        ' without regard to case, so these resolve to the same methods an MOR_ spelling would. A
        ' second method differing only in case cannot be declared.
        AddHandler Form1.MOR_Bot_Font.Click, AddressOf mor_Bot_Font_Click
        AddHandler Form1.MOR_Top_Font.Click, AddressOf mor_Top_Font_Click
        AddHandler Form1.MOR_Top2_Font.Click, AddressOf mor_Top2_Font_Click
        AddHandler Form1.MOR_Sig_Font.Click, AddressOf mor_Sig_Font_Click


        'Mar, Mor, Pos, Poc and Mdc Texts Click
        AddHandler Form1.MAR_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        ' Report text grids across the MAR, MOR, POC, POS, PRN sheet, MDC, MVR, Profile and RxList
        ' pages all send CellMouseDown to Report_Text_MouseClick. That event is raised for any
        ' mouse button and for header cells, where RowIndex or ColumnIndex is -1, so the handler
        ' must check e.Button and the indexes before using them.
        AddHandler Form1.MAR_Sig_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MAR_Top2_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MAR_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' The MOR grids share the MAR handler, so a change to Report_Text_MouseClick alters both
        ' pages. The grid it acts on has to come from sender.
        AddHandler Form1.MOR_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MOR_Sig_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MOR_Top2_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MOR_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick


        'MOR Events
        AddHandler Form1.MOR_photo.CheckedChanged, AddressOf MOR_Info_Changed
        ' MOR options report to MOR_Info_Changed, separate from MAR_Info_Changed, so a change on
        ' this page does not run the MAR handler.
        AddHandler Form1.MOR_Logo.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Pharm_Adress.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Facility.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Doctor.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Birth.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_All_Meds.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Start_End_Dates.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Side_Effects.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Prescriber.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Instr_As_Received.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Drug_Desc.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_PRN_Date_Block.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_X_Date_Block.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Clock.CheckedChanged, AddressOf MOR_Info_Changed
        ' ValueChanged runs once for each change of value, not once per finished edit.
        AddHandler Form1.MOR_Int_Time_Date_Block_Qty.ValueChanged, AddressOf MOR_Info_Changed
        ' MOR_Med_Date_Block_Qty is a numeric control. Each arrow click raises ValueChanged once
        ' per step, while typed digits reach the handler only when the control parses them, such
        ' as when focus leaves it. Its Minimum and Maximum bound every value the handler can see.
        AddHandler Form1.MOR_Med_Date_Block_Qty.ValueChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Date_Outside.CheckedChanged, AddressOf MOR_Info_Changed
        ' MOR_Split_By_Time, MOR_DrugNAme_As_Recv and MOR_Comments close the MOR option list. As
        ' on the MAR page, a new MOR option needs its own line here or MOR_Info_Changed never
        ' hears of it.
        AddHandler Form1.MOR_Split_By_Time.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_DrugNAme_As_Recv.CheckedChanged, AddressOf MOR_Info_Changed
        AddHandler Form1.MOR_Comments.CheckedChanged, AddressOf MOR_Info_Changed

        ' The MOR intake check boxes have their own handler, separate from the MAR group, so a
        ' rule added to one group is not applied to the other.
        AddHandler Form1.MOR_Intake_Hour.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged
        ' The MOR boxes follow the same Intake_Hour naming as the MAR group. Wiring one of them to
        ' MAR_Intake_Hour_CheckedChanged instead would put it under the MAR rule.
        AddHandler Form1.MOR_Intake_Other.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged
        AddHandler Form1.MOR_Intake_Hour_Desc.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged
        AddHandler Form1.MOR_Intake_Desc.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged

        '---------------------------
        AddHandler Form1.MOR_PRN_With_Others.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        ' The MOR PRN placement controls drop the Page suffix the MAR ones use
        ' (MOR_Each_PRN_Separate against MAR_Each_PRN_SeparatePage), which matters when searching
        ' for them. All three go to PRN_MOR_Separate_Page_CheckedChanged.
        AddHandler Form1.MOR_Each_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        AddHandler Form1.MOR_All_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged

        ' MOR image slots follow the MAR pattern with MOR_-prefixed handlers. The MAR Top_1 and
        ' Top_2 handlers are not reused here, so each page's image buttons act independently.
        AddHandler Form1.MOR_Top_Image_Choose.Click, AddressOf MOR_Top_1_Image_Btn_Click
        AddHandler Form1.MOR_Top_Image_Clear.Click, AddressOf MOR_Top_1_Image_Clr_Click

        ' The second top slot on the MOR page gets its own MOR_Top_2 pair, as the MAR page does.
        AddHandler Form1.MOR_Top2_Image_Choose.Click, AddressOf MOR_Top_2_Image_Btn_Click
        AddHandler Form1.MOR_Top2_Image_Clear.Click, AddressOf MOR_Top_2_Image_Clr_Click

        ' The MOR signature slot's Choose and Clear buttons run MOR-specific handlers, not the MAR
        ' Sig_Image ones.
        AddHandler Form1.MOR_Sig_Image_Choose.Click, AddressOf MOR_Sig_Image_btn_Click
        AddHandler Form1.MOR_Sig_Image_Clear.Click, AddressOf MOR_Sig_Image_Clr_Click

        ' The bottom MOR slot completes the four MOR image pairs.
        AddHandler Form1.MOR_Bot_Image_Choose.Click, AddressOf MOR_Bot_Image_Btn_Click
        AddHandler Form1.MOR_Bot_Image_Clear.Click, AddressOf MOR_Bot_Image_Clr_Click
        '-----------------------------------------------------------------------------------------
        AddHandler Form1.MOR_Final_Image_Choose.Click, AddressOf MOR_Final_Image_select_Click
        ' Same split between TextChanged on each keystroke and Leave once per edit as the MAR
        ' final text boxes.
        AddHandler Form1.MOR_Final_Text1.TextChanged, AddressOf MOR_Final_TextChanged
        AddHandler Form1.MOR_Final_Text2.TextChanged, AddressOf MOR_Final_TextChanged
        AddHandler Form1.MOR_Final_Text3.TextChanged, AddressOf MOR_Final_TextChanged
        ' MOR_Final_Image_Clear is wired between the TextChanged and Leave lines. Its place in the
        ' list has no effect.
        AddHandler Form1.MOR_Final_Image_Clear.Click, AddressOf MOR_Final_Image_Clear_Click
        ' MOR_Final_Text1_Leave serves all three MOR final boxes, as Final_Text1_Leave does on the
        ' MAR page. A rule added to one Leave handler is not applied to the other page.
        AddHandler Form1.MOR_Final_Text1.Leave, AddressOf MOR_Final_Text1_Leave
        AddHandler Form1.MOR_Final_Text3.Leave, AddressOf MOR_Final_Text1_Leave
        AddHandler Form1.MOR_Final_Text2.Leave, AddressOf MOR_Final_Text1_Leave
        '-----------------------------------------------------------------------------------------
        AddHandler Form1.MOR_No_PRN.CheckedChanged, AddressOf MOR_No_PRN_Changed


        ' CellValueChanged is raised after an edit is committed, not while the cell is still in
        ' edit mode, so a typed value or a toggled check box reaches the handler only once that
        ' edit ends.
        AddHandler Form1.PRN_Med_Sheet_Cols.CellValueChanged, AddressOf PRN_Med_Sheet_Cols_CellValueChanged


        '-----------------------------------------------------------------------------------------
        'MDC 

        AddHandler Form1.MDC_Field_Insert.Click, AddressOf MDC_Field_Insert_Click
        ' The up and down buttons have separate handlers rather than one taking a direction. Any
        ' rule about the first or last row has to be kept in both.
        AddHandler Form1.MDC_Field_Remove.Click, AddressOf MDC_Field_Remove_Click
        AddHandler Form1.MDC_Field_Up.Click, AddressOf MDC_Field_up_Click
        AddHandler Form1.MDC_Field_down.Click, AddressOf MDC_Field_down_Click

        ' SelectionChanged is also raised when rows are added, removed or cleared in code, so
        ' these handlers can run with no row selected.
        AddHandler Form1.MDC_In_Fields.SelectionChanged, AddressOf MDC_In_Fields_SelectedIndexChanged
        ' The handler names say SelectedIndexChanged, but the grid event wired is
        ' SelectionChanged. It is raised whenever the set of selected cells or rows changes,
        ' including when the user moves the selection with the keyboard.
        AddHandler Form1.MDC_Avail_Fields.SelectionChanged, AddressOf MDC_Avail_Fields_SelectedIndexChanged

        ' CellContentDoubleClick is raised only when the content of a cell is double-clicked, not
        ' when the empty space around it is.
        AddHandler Form1.MDC_In_Fields.CellContentDoubleClick, AddressOf MDC_In_Fields_Modify

        '----------------------------------------------------------------------


        '------------------------------------------------------------------------
        'Profile and Rxlist

        AddHandler Form1.selectbtn.Click, AddressOf selectbtn_Click
        ' These four buttons carry no page prefix in their control names or their handler names,
        ' unlike the MDC buttons above.
        AddHandler Form1.deselectBtn.Click, AddressOf deselectBtn_Click
        AddHandler Form1.upBtn.Click, AddressOf upBtn_Click
        AddHandler Form1.downBtn.Click, AddressOf downBtn_Click

        ' As with the MDC grids, these handlers can also run from code-driven row changes with
        ' nothing selected.
        AddHandler Form1.RxList_In_Fields.SelectionChanged, AddressOf Rxlist_in_fields_SelectedIndexChanged
        AddHandler Form1.RxList_Avail_Fields.SelectionChanged, AddressOf RxList_Avail_fields_SelectedIndexChanged

        ' Double-clicking content in RxList_In_Fields runs Rxlist_in_fields_Modify, the
        ' counterpart of MDC_In_Fields_Modify. RxList_Avail_Fields gets no double-click handler
        ' here.
        AddHandler Form1.RxList_In_Fields.CellContentDoubleClick, AddressOf Rxlist_in_fields_Modify


        '-------------------------------------------------------------------------
        'QUICK MAR
        AddHandler Form1.QM_MAR_Facility_Info.Click, AddressOf QM_MAR_Facility_Click
        ' The MOR quick-menu item runs the MAR facility handler, so changing QM_MAR_Facility_Click
        ' also changes what the MOR item does.
        AddHandler Form1.QM_MOR_Facility.Click, AddressOf QM_MAR_Facility_Click

        ' QM_POS_Facility is wired in the quick MAR section but has its own POS handler, unlike
        ' the MAR and MOR facility items.
        AddHandler Form1.QM_POS_Facility.Click, AddressOf QM_POS_Facility_Click
        ' Only Click is subscribed for these quick-menu items. Their handlers run on a user click
        ' or a PerformClick call, not when code sets Checked on an item.
        AddHandler Form1.QM_MAR_All_Meds.Click, AddressOf QM_Mar_ALL_Meds_Click
        AddHandler Form1.QM_MAR_Allergies_Usage.Click, AddressOf QM_Mar_ALLergies_Usage_Click
        ' Item and handler names do not always match; for example QM_MAR_MEd_Qty goes to
        ' QM_MAR_Qty_Click and QM_MAR_Nb_USed_Boxes to QM_MAR_Number_Click. Search by the
        ' AddHandler line rather than by name.
        AddHandler Form1.QM_MAR_MEd_Qty.Click, AddressOf QM_MAR_Qty_Click
        AddHandler Form1.QM_MAR_Empty_Sections.Click, AddressOf QM_MAR_Empty_Sections_Click
        AddHandler Form1.QM_MAR_Text_Unused_Box.Click, AddressOf QM_MAR_Unused_Box_Click

        AddHandler Form1.QM_MAR_Patient_Photo.Click, AddressOf QM_MAR_Patient_Photo_Click
        AddHandler Form1.QM_MAr_PAtient_Adress.Click, AddressOf QM_MAR_PAtient_Adress_Click
        AddHandler Form1.QM_MAR_Patient_Gender.Click, AddressOf QM_MAR_Gender_Click

        AddHandler Form1.QM_MAR_Patient_birth.Click, AddressOf QM_MAR_Birth_Date_Click
        AddHandler Form1.QM_MAR_Treating_Doctor.Click, AddressOf QM_MAR_Treating_Doctor_Click

        AddHandler Form1.QM_MAR_Drug_Desc.Click, AddressOf QM_MAR_Drug_Desc_Click
        AddHandler Form1.QM_MAR_Instr_ASIS.Click, AddressOf qm_MAR_Instr_ASIS_Click
        AddHandler Form1.QM_MAR_Nb_USed_Boxes.Click, AddressOf QM_MAR_Number_Click
        AddHandler Form1.QM_MAR_Side_Effects.Click, AddressOf QM_MAR_Side_Effects_Click

        AddHandler Form1.QM_MAR_Pharm_Adress.Click, AddressOf QM_MAR_Pharm_Adress_Click

        ' The empty intake times item runs QM_MAR_Empty_Intake_Times_Click, whose name puts the
        ' words in a different order than the item's.
        AddHandler Form1.QM_MAR_Intake_times_Empty.Click, AddressOf QM_MAR_Empty_Intake_Times_Click

        AddHandler Form1.QM_MAR_Prescriber.Click, AddressOf QM_MAR_Presc_Click
        AddHandler Form1.QM_MAR_Start_END_Dates.Click, AddressOf QM_MAR_start_End_Dates_Click
        AddHandler Form1.QM_MAR_Brand.Click, AddressOf QM_MAR_Brand_Click

        ' The repeat date block item goes to QM_MAR_Date_Block_Repeat_Click, again with the name's
        ' words reordered.
        AddHandler Form1.QM_MAR_Repeat_Date_Block.Click, AddressOf QM_MAR_Date_Block_Repeat_Click

        '------------------------------------------------quick MOR
        AddHandler Form1.QM_MOR_ALL_Meds.Click, AddressOf QM_MOR_ALL_Meds_Click

        ' These MOR quick-menu items run the MAR handlers, so any change to those handlers applies
        ' to both menus.
        AddHandler Form1.QM_MOR_Drug_Desc.Click, AddressOf QM_MAR_Drug_Desc_Click
        AddHandler Form1.QM_MOR_Instr_ASIS.Click, AddressOf qm_MAR_Instr_ASIS_Click

        ' Birth date, photo and pharmacy address on the MOR menu also run MAR handlers. Those
        ' handlers receive a MOR menu item as sender and must not assume a MAR item.
        AddHandler Form1.QM_MOR_PAtient_Birth.Click, AddressOf QM_MAR_Birth_Date_Click
        AddHandler Form1.QM_MOR_Patient_Photo.Click, AddressOf QM_MAR_Patient_Photo_Click
        AddHandler Form1.QM_MOR_Pharmacy_Adress.Click, AddressOf QM_MAR_Pharm_Adress_Click

        ' Prescriber and side effects on the MOR menu follow the same sharing, so these two MAR
        ' handlers serve both quick menus.
        AddHandler Form1.QM_MOR_Prescriber.Click, AddressOf QM_MAR_Presc_Click
        AddHandler Form1.QM_MOR_Side_Effects.Click, AddressOf QM_MAR_Side_Effects_Click

        AddHandler Form1.QM_MOR_Start_END_Dates.Click, AddressOf QM_MAR_start_End_Dates_Click
        AddHandler Form1.QM_MOR_Treating_Doctor.Click, AddressOf QM_MAR_Treating_Doctor_Click

        '------------------------------------------- quick POS
        AddHandler Form1.QM_POS_Allergies.Click, AddressOf QM_POS_Allergies_Click
        ' Every quick POS item wired in this section has a POS handler of its own, none shared
        ' with the MAR or MOR items.
        AddHandler Form1.QM_POS_All_Meds.Click, AddressOf QM_POS_ALL_Meds_Click
        AddHandler Form1.QM_POS_Birth_Date.Click, AddressOf QM_POS_Birth_Date_Click
        AddHandler Form1.QM_POS_Disp_Qty.Click, AddressOf QM_POS_Disp_Qty_Click
        AddHandler Form1.QM_POS_Gender.Click, AddressOf QM_POS_Gender_Click
        AddHandler Form1.QM_POS_Instr_ASIS.Click, AddressOf QM_POS_Instr_ASIS_Click
        AddHandler Form1.QM_POS_NDC.Click, AddressOf QM_POS_NDC_Click

        AddHandler Form1.QM_POS_Patient_Adress.Click, AddressOf QM_POS_PAtient_Adress_Click
        AddHandler Form1.QM_POS_Patient_Photo.Click, AddressOf QM_POS_Patient_Photo_Click

        AddHandler Form1.QM_POS_Presc_Qty.Click, AddressOf QM_POS_Presc_Qty_Click
        AddHandler Form1.QM_POS_Refills.Click, AddressOf QM_POS_Refills_Click


        ' QM_POS_Rx_TYpe goes to QM_POS_RxType_Click_1, the only handler in this method whose name
        ' ends in _1.
        AddHandler Form1.QM_POS_Rx_TYpe.Click, AddressOf QM_POS_RxType_Click_1
        AddHandler Form1.QM_POS_Side_Effects.Click, AddressOf QM_POS_Side_Effects_Click

        AddHandler Form1.QM_POS_Split_Presc.Click, AddressOf QM_POS_Split_presc_Click
        ' QM_Poc_Split_Presc belongs to POC but sits with the POS items, and it has its own POC
        ' handler.
        AddHandler Form1.QM_Poc_Split_Presc.Click, AddressOf QM_POC_Split_presc_Click

        '--------------------------------------Quick MVR

        AddHandler Form1.QM_MVR_ALL_Meds.Click, AddressOf QM_MVR_ALL_Meds_Click

        '-------------------------Quick Rxlist

        AddHandler Form1.QM_Rxlist_Patient_Adress.Click, AddressOf QM_Rxlist_Patient_Adress_Click
        ' Each quick RxList item maps to its own QM_Rxlist_ handler. The mixed capitalisation of
        ' RxList, Rxlist and RXList is only cosmetic, since names differing only in case resolve
        ' to the same member.
        AddHandler Form1.QM_Rxlist_Birth_Date.Click, AddressOf QM_Rxlist_Birth_Date_Click
        AddHandler Form1.QM_Rxlist_Facility.Click, AddressOf QM_Rxlist_Facility_Click
        AddHandler Form1.QM_Rxlist_Gender.Click, AddressOf QM_Rxlist_Gender_Click
        AddHandler Form1.QM_RXList_Patient_Photo.Click, AddressOf QM_Rxlist_Patient_Photo_Click
        AddHandler Form1.QM_RXlist_Pharm_Adress.Click, AddressOf QM_Rxlist_Pharm_Adress_Click
        AddHandler Form1.QM_RxList_Grouping.Click, AddressOf QM_Rxlist_Grouping_Click
        ' The RxList and Profile grouping items run one handler, so a change to it affects both.
        AddHandler Form1.QM_Profile_Grouping.Click, AddressOf QM_Rxlist_Grouping_Click
        '---------------------------------------------------------------------------------------

        'POS Chooses and Clears

        AddHandler Form1.POS_Top_Img_Choose.Click, AddressOf POS_Top_Img_Choose_Click
        ' POS Choose and Clear buttons each have their own handler, and control names do not
        ' always match handler names (POS_Top_Img_Clr goes to POS_Top_Image_Clr_Click).
        AddHandler Form1.POS_Top_Img_Clr.Click, AddressOf POS_Top_Image_Clr_Click
        AddHandler Form1.POS_Bot_Img_Choose.Click, AddressOf POS_Bot_Img_Choose_Click
        AddHandler Form1.POS_bOT_Img_CleAR.Click, AddressOf POS_bOT_Img_Clear_Click
        '---------------------------------------------------------------------------------------

        AddHandler Form1.POC_Top_Img_Choose.Click, AddressOf POC_Top_Img_Choose_Click
        ' POC image buttons follow the same four-handler pattern as POS, kept separate so the two
        ' pages do not share image handling.
        AddHandler Form1.POC_Top_Img_Clr.Click, AddressOf POC_Top_Image_Clr_Click
        AddHandler Form1.POC_Bot_Img_Choose.Click, AddressOf POC_Bot_Img_Choose_Click
        AddHandler Form1.POC_Bot_Img_Clear.Click, AddressOf POC_bOT_Img_Clear_Click

        '---------------------------------------------------------------------
        AddHandler Form1.POC_Preview.Click, AddressOf POC_Preview_Click

        ' The POC font handlers are spelled PoC_. Visual Basic resolves them regardless of case.
        AddHandler Form1.POC_Bot_Font.Click, AddressOf PoC_Bot_Font_Click
        AddHandler Form1.POC_Top_Font.Click, AddressOf PoC_Top_Font_Click


        ' POC_Top and POC_Bot are the POC report grids and share Report_Text_MouseClick with every
        ' other report grid.
        AddHandler Form1.POC_Top.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.POC_Bot.CellMouseDown, AddressOf Report_Text_MouseClick

        '----------------------------------------Preview and some other buttons
        AddHandler Form1.Why_OK_Not_Enabled.Click, AddressOf Why_Not_Ok_Click
        ' Timer2 drives the wait for a preview to appear and Timer1 the wait for it to close, so
        ' the numbers run opposite to that order. Tick is raised only while a timer is enabled, so
        ' these handlers run only after something starts the timer.
        AddHandler Form1.Timer2.Tick, AddressOf Wait_For_Preview_to_Appear
        AddHandler Form1.Timer1.Tick, AddressOf Wait_For_Preview_to_Be_Closed
        ' Each report type's preview button runs its own handler, so a change to one page's
        ' preview does not reach the others.
        AddHandler Form1.MAR_Preview.Click, AddressOf MAR_Preview_Click
        AddHandler Form1.MOR_Preview.Click, AddressOf MOR_Preview_Click
        AddHandler Form1.POS_Preview_Button.Click, AddressOf POS_Preview_Click
        AddHandler Form1.Profile_Preview_Button.Click, AddressOf Profile_Preview_Button_Click
        AddHandler Form1.RxLIst_Preview_Button.Click, AddressOf RxLIst_Preview_Button_Click
        AddHandler Form1.MDC_Preview_Button.Click, AddressOf MDC_Preview_Button_Click
        AddHandler Form1.Preview_PRN_Med_Sheet.Click, AddressOf PRN_Sheet_Preview_Button_Click

        ' Profile, RxList, MDC and MVR each get four image handlers here, a choose and a clear for
        ' the top and the bottom.
        AddHandler Form1.Profile_Top_Image_Clear.Click, AddressOf Profile_Top_Image_Clear_Click
        AddHandler Form1.Profile_Top_Image_Choose.Click, AddressOf Profile_Top_Image_Choose_Click
        AddHandler Form1.PRofile_Bot_Image_Choose.Click, AddressOf PRofile_Bot_Image_Choose_Click
        AddHandler Form1.Profile_Bot_Image_Clear.Click, AddressOf Profile_Bot_Image_Clear_Click

        AddHandler Form1.RxList_Top_Image_Choose.Click, AddressOf RxList_Top_Image_Choose_Click
        AddHandler Form1.RXList_Top_Image_Clear.Click, AddressOf RXList_Top_Image_Clear_Click
        AddHandler Form1.Rxlist_Bot_Image_Choose.Click, AddressOf RxList_Bot_Image_Choose_Click
        AddHandler Form1.Rxlist_Bot_Image_Clear.Click, AddressOf RXList_Bot_Image_Clear_Click

        AddHandler Form1.MDC_Top_Image_Choose.Click, AddressOf MDC_Top_Image_Choose_Click
        AddHandler Form1.MDC_Top_Image_Clear.Click, AddressOf MDC_Top_Image_Clear_Click
        AddHandler Form1.MDC_Bot_Image_Choose.Click, AddressOf MDC_Bot_Image_Choose_Click
        AddHandler Form1.MDC_Bot_Image_Clear.Click, AddressOf MDC_Bot_Image_Clear_Click

        AddHandler Form1.MVR_Top_Image_Choose.Click, AddressOf MVR_Top_Image_Choose_Click
        AddHandler Form1.MVR_Top_Image_Clear.Click, AddressOf MVR_Top_Image_Clear_Click
        AddHandler Form1.MVR_Bot_Image_Choose.Click, AddressOf MVR_Bot_Image_Choose_Click
        AddHandler Form1.MVR_Bot_Image_Clear.Click, AddressOf MVR_Bot_Image_Clear_Click
        ' Pos_Bot_Font is grouped with the MVR image lines but is a POS font button. Its top
        ' counterpart Pos_Top_Font follows just below.
        AddHandler Form1.Pos_Bot_Font.Click, AddressOf Pos_Bot_Font_Click

        AddHandler Form1.Pos_Top_Font.Click, AddressOf Pos_Top_Font_Click
        ' Profile font buttons end in Font_Choose, a different pattern from the POS and MAR font
        ' buttons, which end in Font.
        AddHandler Form1.Profile_Bot_Font_Choose.Click, AddressOf Profile_Bot_Font_Choose_Click
        AddHandler Form1.Profile_Top_Font_Choose.Click, AddressOf Profile_Top_Font_Choose_Click

        AddHandler Form1.Rxlist_Bot_Font_Choose.Click, AddressOf Rxlist_Bot_Font_Choose_Click
        AddHandler Form1.RxList_Top_Font_Choose.Click, AddressOf RxList_Top_Font_Choose_Click

        ' HDR2 has font and image handlers for both top and bottom, six in all, wired together
        ' here.
        AddHandler Form1.HDR2_Bot_Font.Click, AddressOf HDR2_Bot_Font_Click
        AddHandler Form1.HDR2_Top_Font.Click, AddressOf HDR2_Top_Font_Click
        AddHandler Form1.HDR2_Top_Choose.Click, AddressOf HDR2_Top_Choose_Click
        AddHandler Form1.Hdr2_Top_Clear.Click, AddressOf HDR2_Top_Image_Clear_Click
        AddHandler Form1.HDR2_Bot_Choose.Click, AddressOf HDR2_Bot_Choose_Click
        AddHandler Form1.HDR2_Bot_Clear.Click, AddressOf HDR2_Bot_Image_Clear_Click

        ' The PRN med sheet has six handlers like HDR2: font, image choose and image clear for
        ' both top and bottom.
        AddHandler Form1.PRN_Med_Sheet_Bot_Font.Click, AddressOf PRN_Med_Sheet_Bot_Font_Choose_Click
        AddHandler Form1.PRN_Med_Sheet_Top_Font.Click, AddressOf PRN_Med_Sheet_Top_Font_Choose_Click
        AddHandler Form1.PRN_Med_Sheet_Top_Image_Choose.Click, AddressOf PRN_Med_Sheet_Top_Image_Choose_Click
        AddHandler Form1.PRN_Med_Sheet_Top_Image_Clear.Click, AddressOf PRN_Med_Sheet_Top_Image_Clear_Click
        AddHandler Form1.PRN_Med_Sheet_Bot_Image_Choose.Click, AddressOf PRN_Med_Sheet_Bot_Image_Choose_Click
        AddHandler Form1.PRN_Med_Sheet_Bot_Image_Clear.Click, AddressOf PRN_Med_Sheet_Bot_Image_Clear_Click

        ' MDC and MVR font buttons complete the per-page font wiring. MVR_top_Font_Choose_Click
        ' differs from the others only in case.
        AddHandler Form1.MDC_Bot_Font_Choose.Click, AddressOf MDC_Bot_Font_Choose_Click
        AddHandler Form1.MDC_Top_Font_Choose.Click, AddressOf MDC_Top_Font_Choose_Click
        AddHandler Form1.MVR_Bot_Font_Choose.Click, AddressOf MVR_Bot_Font_Choose_Click
        AddHandler Form1.MVR_Top_Font_Choose.Click, AddressOf MVR_top_Font_Choose_Click
        ' MDC_Split_Patient is the only check box in this run of buttons. It has its own handler
        ' rather than a shared change signal.
        AddHandler Form1.MDC_Split_Patient.CheckedChanged, AddressOf MDC_Split_Patient_CheckedChanged

        ' DrawItem is raised only when a tab control's DrawMode is OwnerDrawFixed, so with the
        ' default Normal mode TabControl_DrawItem is never called for that control. One handler
        ' serves all eight controls, so any per-control drawing has to come from sender.
        AddHandler Form1.TabControl1.DrawItem, AddressOf TabControl_DrawItem
        AddHandler Form1.TabControl3.DrawItem, AddressOf TabControl_DrawItem
        AddHandler Form1.TabControl4.DrawItem, AddressOf TabControl_DrawItem
        AddHandler Form1.TabControl6.DrawItem, AddressOf TabControl_DrawItem
        AddHandler Form1.TabControl9.DrawItem, AddressOf TabControl_DrawItem

        AddHandler Form1.TabControl10.DrawItem, AddressOf TabControl_DrawItem
        AddHandler Form1.TabControl11.DrawItem, AddressOf TabControl_DrawItem
        ' Tab_MAR_Grouping also shares TabControl_DrawItem. A tab control not listed here gets no
        ' DrawItem handler from this method.
        AddHandler Form1.Tab_MAR_Grouping.DrawItem, AddressOf TabControl_DrawItem

        'Meta Data

        AddHandler Form1.FIRSTNAMEToolStripMenuItem.Click, AddressOf Add_Meta_Data
        ' Every metadata menu item in this section runs Add_Meta_Data, so the handler has only
        ' sender to tell which field was picked. A new field needs both a menu item and a line
        ' here.
        AddHandler Form1.LastNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.FileNoToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.BirthDateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.BirthNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.AddressToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.Address2ToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.CityToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.StateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.ZipToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.PhoneToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.LanguageToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.LocationToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.FacilityToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.AllergiesToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DiagnosisToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.OtherInfoToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.CommentsToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.GenderToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DoctorAddress2ToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DoctorAddressToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DoctorCityToolStripMenuItem.Click, AddressOf Add_Meta_Data
        ' The doctor full-name, first-name and last-name items are three separate objects, each
        ' wired on its own line to the shared handler.
        AddHandler Form1.DrFullNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DoctorFirstNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DoctorLastNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DrPhoneToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DrStateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.DrZipToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The items ending in 1 are separate objects from their same-named counterparts above, and
        ' they reach the same handler.
        AddHandler Form1.AddressToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        ' Adress2ToolStripMenuItem is spelled differently from Address2ToolStripMenuItem above.
        ' The two are distinct members, not a duplicate subscription.
        AddHandler Form1.Adress2ToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.CityToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        AddHandler Form1.StateToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        AddHandler Form1.ZipToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        AddHandler Form1.PhoneToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        AddHandler Form1.FaxToolStripMenuItem.Click, AddressOf Add_Meta_Data
        ' The pharmacy DEA, name and pharmacist items use the same shared handler as the patient
        ' and doctor fields.
        AddHandler Form1.PharmacyDEAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.PharmNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.PharmacistToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The start date, number of days and fill date items also reach Add_Meta_Data and are told
        ' apart from the rest only through sender.
        AddHandler Form1.StartDateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.NbDaysToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.FillDateToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The four time-of-day items and the pack expiry item close the metadata list with the
        ' same handler.
        AddHandler Form1.AMHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.NoonHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.EveningHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.BedTimeHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        AddHandler Form1.PackExpiryToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The PRN med sheet grids join the shared report-text mouse handler here, well after the
        ' MAR and MOR grids were wired.
        AddHandler Form1.PRN_Med_Sheet_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.PRN_Med_Sheet_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' POS_Top and Pos_Bot_Text break the Top_Text naming pattern of the other pages but are
        ' wired the same way.
        AddHandler Form1.POS_Top.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.Pos_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' MDC top and bottom text grids share Report_Text_MouseClick like every other report grid.
        AddHandler Form1.MDC_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MDC_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' The MVR grids are named MVR_TOP and MVR_BOT_Text and use the same shared mouse handler.
        AddHandler Form1.MVR_BOT_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.MVR_TOP.CellMouseDown, AddressOf Report_Text_MouseClick

        ' Profile top and bottom text grids share the same mouse handler.
        AddHandler Form1.Profile_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.Profile_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick


        ' RxList text grids are the last report grids wired.
        AddHandler Form1.RXList_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        AddHandler Form1.RxList_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' Form1.Video_CDR is the control and the bare Video_CDR after AddressOf is a method of
        ' this module. The names match, but the Form1 qualifier keeps them apart.
        AddHandler Form1.Video_CDR.Click, AddressOf Video_CDR
        AddHandler Form1.Video_MAR.Click, AddressOf Video_MAR
        AddHandler Form1.Video_RxList.Click, AddressOf Video_RxList

        ' Video_Reporting is the last subscription. Set_Handlers adds handlers only and removes
        ' none, so every subscription made here stays for the life of the form.
        AddHandler Form1.Video_Reporting.Click, AddressOf Video_Reporting
    End Sub
    '########################################################################################
End Module
