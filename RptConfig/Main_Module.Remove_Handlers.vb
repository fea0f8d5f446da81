' Detaches, in one pass, the event handlers bound to the buttons, check boxes, text boxes, grids,
' timers, tab controls and menu items of Form1. Once it has run, changing those controls, clicking
' them or letting the timers tick no longer calls the module's handlers. Many controls share one
' handler, such as MAR_Info_Changed, MOR_Info_Changed, Report_Text_MouseClick and Add_Meta_Data.
' The event is cleared only if the removal names exactly the method and event that were used to
' attach it. Removing a handler that is not attached changes nothing and raises no error, so the
' sub can run whether or not handlers are currently in place. No control is disabled, hidden or
' reset; only event subscriptions change.
Partial Module Main_Module
    ''' <summary>
    ''' Works purely by side effect on the event lists of Form1. Form1 is named by its class, which
    ''' in Visual Basic resolves to the form's default instance, so handlers on any other instance
    ''' of that form are left untouched. Each control and event keeps its own delegate list, so
    ''' every subscription that should go silent needs its own RemoveHandler line.
    ''' </summary>
    Public Sub Remove_Handlers()

        ' The MAR and MOR helper subs run before any statement below. Each RemoveHandler touches
        ' only one control's event, so the end state does not depend on the order of the
        ' individual removals in this sub.
        Remove_MAR_Separate_Checkchanged_Handlers()
        Remove_MOR_Separate_Checkchanged_Handlers()

        ' After this line a click on Cancel_Button no longer reaches Cancel_Button_Click, but the
        ' button itself stays visible and enabled.
        RemoveHandler Form1.Cancel_Button.Click, AddressOf Cancel_Button_Click

        ' CDR_Labels_Doses is the only control detached from CDR_Info_Changed here, so toggling
        ' that check box afterwards runs no CDR handler.
        RemoveHandler Form1.CDR_Labels_Doses.CheckedChanged, AddressOf CDR_Info_Changed

        ' The image and allergy boxes below share MAR_Info_Changed with check boxes and selectors.
        ' That one method serves TextChanged, CheckedChanged and SelectedIndexChanged, so it must
        ' be removed from each control and each event separately. Removal takes off one copy per
        ' call: if MAR_Top_Image had MAR_Info_Changed attached twice, this line leaves one copy
        ' and the handler still runs once per text change.
        RemoveHandler Form1.MAR_Top_Image.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Top2_Image.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Sig_Image.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Bot_Image.TextChanged, AddressOf MAR_Info_Changed
        ' The allergy boxes are detached in the order 3, 2, 1. The order has no effect, since each
        ' removal touches only its own control's TextChanged list.
        RemoveHandler Form1.Allergies_3.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.Allergies_2.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.Allergies_1.TextChanged, AddressOf MAR_Info_Changed
        ' These lines mix event kinds. For MAR_USed_No it is SelectedIndexChanged that is cleared,
        ' so any other event on that control keeps whatever handler it has.
        RemoveHandler Form1.MAR_All_Meds.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Empty_Section_ChkBox.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.Allergy_Section.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_USed_No.SelectedIndexChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Side_effects.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Refills.CheckedChanged, AddressOf MAR_Info_Changed

        ' Only TextChanged is cleared for Final_Image, Mar_Title and Text_MAR_Unused. Editing them
        ' afterwards no longer runs MAR_Info_Changed.
        RemoveHandler Form1.Final_Image.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.Mar_Title.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.Text_MAR_Unused.TextChanged, AddressOf MAR_Info_Changed

        RemoveHandler Form1.MAR_Start_ENd_Dates.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Prescriber.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Brand.CheckedChanged, AddressOf MAR_Info_Changed
        ' MAR_CSA_Color and MAR_Ctrl_Subst are cleared on SelectedIndexChanged, MAR_CSA_Text on
        ' TextChanged and MAR_CSA_Text_CB on CheckedChanged. The event named must match the one
        ' used when the handler was added, or the handler stays attached.
        RemoveHandler Form1.MAR_CSA_Color.SelectedIndexChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_CSA_Text.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_CSA_Text_CB.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Ctrl_Subst.SelectedIndexChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Pharm_Address.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Patient_Photo.CheckedChanged, AddressOf MAR_Info_Changed

        ' The remaining MAR option check boxes each detach the same MAR_Info_Changed delegate.
        ' Dropping any one of these lines would leave that single control still calling the
        ' handler while all the others stay silent.
        RemoveHandler Form1.MAR_Gender.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Comments.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Facility.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Drug_Desc.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Doctor.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Birth.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_NDC.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Expiry.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Patient_Adress.CheckedChanged, AddressOf MAR_Info_Changed

        RemoveHandler Form1.MAR_Logo.CheckedChanged, AddressOf MAR_Info_Changed
        ' MAR_Orientation and MAR_Sort_Sequence are detached on SelectedIndexChanged and
        ' MAR_PRN_Text on TextChanged, the rest on CheckedChanged.
        RemoveHandler Form1.MAR_Orientation.SelectedIndexChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Repeat_Date_Block.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Sort_Sequence.SelectedIndexChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_PRN_Text.TextChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Main_Ind.CheckedChanged, AddressOf MAR_Info_Changed
        RemoveHandler Form1.MAR_Drug_NAme_As_Recv.CheckedChanged, AddressOf MAR_Info_Changed

        ' The MOR controls use MOR_Info_Changed, a different method from MAR_Info_Changed.
        ' Removing one never detaches the other, even where the controls have matching names such
        ' as MOR_Logo and MAR_Logo.
        RemoveHandler Form1.MOR_photo.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Logo.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Pharm_Adress.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Facility.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Doctor.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Birth.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_All_Meds.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Start_End_Dates.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Side_Effects.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Prescriber.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Instr_As_Received.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Drug_Desc.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_PRN_Date_Block.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_X_Date_Block.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Clock.CheckedChanged, AddressOf MOR_Info_Changed
        ' MOR_Int_Time_Date_Block_Qty and MOR_Med_Date_Block_Qty are cleared on ValueChanged
        ' rather than CheckedChanged, so value edits on them stop reaching MOR_Info_Changed.
        RemoveHandler Form1.MOR_Int_Time_Date_Block_Qty.ValueChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Date_Outside.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Med_Date_Block_Qty.ValueChanged, AddressOf MOR_Info_Changed

        ' These three MOR check boxes complete the MOR_Info_Changed group; each needs its own line
        ' because the shared handler is stored separately in each control's CheckedChanged list.
        RemoveHandler Form1.MOR_Split_By_Time.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_DrugNAme_As_Recv.CheckedChanged, AddressOf MOR_Info_Changed
        RemoveHandler Form1.MOR_Comments.CheckedChanged, AddressOf MOR_Info_Changed


        ' Edits to cells of PRN_Med_Sheet_Cols stop reaching PRN_Med_Sheet_Cols_CellValueChanged;
        ' the grid's rows and values are left as they are.
        RemoveHandler Form1.PRN_Med_Sheet_Cols.CellValueChanged, AddressOf PRN_Med_Sheet_Cols_CellValueChanged
        ' The four MDC field buttons are detached, so insert, remove, up and down clicks do
        ' nothing; the field lists keep their current rows.
        RemoveHandler Form1.MDC_Field_Insert.Click, AddressOf MDC_Field_Insert_Click
        RemoveHandler Form1.MDC_Field_Remove.Click, AddressOf MDC_Field_Remove_Click
        RemoveHandler Form1.MDC_Field_Up.Click, AddressOf MDC_Field_up_Click
        RemoveHandler Form1.MDC_Field_down.Click, AddressOf MDC_Field_down_Click

        ' MDC_In_Fields has two subscriptions, SelectionChanged and CellContentDoubleClick,
        ' removed on separate lines. Both must go for that grid to stop calling into the module.
        ' The handler names end in SelectedIndexChanged, but the event they are removed from is
        ' SelectionChanged.
        RemoveHandler Form1.MDC_In_Fields.SelectionChanged, AddressOf MDC_In_Fields_SelectedIndexChanged
        RemoveHandler Form1.MDC_Avail_Fields.SelectionChanged, AddressOf MDC_Avail_Fields_SelectedIndexChanged
        RemoveHandler Form1.MDC_In_Fields.CellContentDoubleClick, AddressOf MDC_In_Fields_Modify

        ' The select, deselect, up and down buttons each have their own click handler, removed one
        ' by one.
        RemoveHandler Form1.selectbtn.Click, AddressOf selectbtn_Click
        RemoveHandler Form1.deselectBtn.Click, AddressOf deselectBtn_Click
        RemoveHandler Form1.upBtn.Click, AddressOf upBtn_Click
        RemoveHandler Form1.downBtn.Click, AddressOf downBtn_Click

        ' The RxList grids follow the same pattern as the MDC grids: selection changes on both
        ' grids plus the double-click edit on RxList_In_Fields.
        RemoveHandler Form1.RxList_In_Fields.SelectionChanged, AddressOf Rxlist_in_fields_SelectedIndexChanged
        RemoveHandler Form1.RxList_Avail_Fields.SelectionChanged, AddressOf RxList_Avail_fields_SelectedIndexChanged
        RemoveHandler Form1.RxList_In_Fields.CellContentDoubleClick, AddressOf Rxlist_in_fields_Modify

        ' QM_MAR_Facility_Info and QM_MOR_Facility both use QM_MAR_Facility_Click. Removing it
        ' from one menu item leaves the other subscription in place, which is why each item has
        ' its own line.
        RemoveHandler Form1.QM_MAR_Facility_Info.Click, AddressOf QM_MAR_Facility_Click
        RemoveHandler Form1.QM_MOR_Facility.Click, AddressOf QM_MAR_Facility_Click
        RemoveHandler Form1.QM_POS_Facility.Click, AddressOf QM_POS_Facility_Click
        RemoveHandler Form1.QM_MAR_All_Meds.Click, AddressOf QM_Mar_ALL_Meds_Click
        RemoveHandler Form1.QM_MAR_Allergies_Usage.Click, AddressOf QM_Mar_ALLergies_Usage_Click
        RemoveHandler Form1.QM_MAR_MEd_Qty.Click, AddressOf QM_MAR_Qty_Click
        RemoveHandler Form1.QM_MAR_Empty_Sections.Click, AddressOf QM_MAR_Empty_Sections_Click
        RemoveHandler Form1.QM_MAR_Text_Unused_Box.Click, AddressOf QM_MAR_Unused_Box_Click
        RemoveHandler Form1.QM_MAR_Patient_Photo.Click, AddressOf QM_MAR_Patient_Photo_Click
        RemoveHandler Form1.QM_MAr_PAtient_Adress.Click, AddressOf QM_MAR_PAtient_Adress_Click
        RemoveHandler Form1.QM_MAR_Patient_Gender.Click, AddressOf QM_MAR_Gender_Click
        RemoveHandler Form1.QM_MAR_Patient_birth.Click, AddressOf QM_MAR_Birth_Date_Click
        RemoveHandler Form1.QM_MAR_Treating_Doctor.Click, AddressOf QM_MAR_Treating_Doctor_Click
        RemoveHandler Form1.QM_MAR_Drug_Desc.Click, AddressOf QM_MAR_Drug_Desc_Click
        RemoveHandler Form1.QM_MAR_Instr_ASIS.Click, AddressOf qm_MAR_Instr_ASIS_Click
        RemoveHandler Form1.QM_MAR_Nb_USed_Boxes.Click, AddressOf QM_MAR_Number_Click
        RemoveHandler Form1.QM_MAR_Side_Effects.Click, AddressOf QM_MAR_Side_Effects_Click
        RemoveHandler Form1.QM_MAR_Pharm_Adress.Click, AddressOf QM_MAR_Pharm_Adress_Click
        RemoveHandler Form1.QM_MAR_Intake_times_Empty.Click, AddressOf QM_MAR_Empty_Intake_Times_Click
        RemoveHandler Form1.QM_MAR_Prescriber.Click, AddressOf QM_MAR_Presc_Click
        RemoveHandler Form1.QM_MAR_Start_END_Dates.Click, AddressOf QM_MAR_start_End_Dates_Click
        RemoveHandler Form1.QM_MAR_Brand.Click, AddressOf QM_MAR_Brand_Click
        RemoveHandler Form1.QM_MAR_Repeat_Date_Block.Click, AddressOf QM_MAR_Date_Block_Repeat_Click

        ' The QM_MOR items reuse the QM_MAR handlers. These lines clear those handlers from the
        ' MOR items only, since the MAR items were cleared above.
        RemoveHandler Form1.QM_MOR_ALL_Meds.Click, AddressOf QM_Mar_ALL_Meds_Click
        RemoveHandler Form1.QM_MOR_Drug_Desc.Click, AddressOf QM_MAR_Drug_Desc_Click
        RemoveHandler Form1.QM_MOR_Instr_ASIS.Click, AddressOf qm_MAR_Instr_ASIS_Click
        RemoveHandler Form1.QM_MOR_PAtient_Birth.Click, AddressOf QM_MAR_Birth_Date_Click
        RemoveHandler Form1.QM_MOR_Patient_Photo.Click, AddressOf QM_MAR_Patient_Photo_Click
        RemoveHandler Form1.QM_MOR_Pharmacy_Adress.Click, AddressOf QM_MAR_Pharm_Adress_Click
        RemoveHandler Form1.QM_MOR_Prescriber.Click, AddressOf QM_MAR_Presc_Click
        RemoveHandler Form1.QM_MOR_Side_Effects.Click, AddressOf QM_MAR_Side_Effects_Click
        RemoveHandler Form1.QM_MOR_Start_END_Dates.Click, AddressOf QM_MAR_start_End_Dates_Click
        RemoveHandler Form1.QM_MOR_Treating_Doctor.Click, AddressOf QM_MAR_Treating_Doctor_Click

        ' The POS items each have their own handler. QM_POS_Rx_TYpe is attached to
        ' QM_POS_RxType_Click_1, and a removal naming any other method would leave it attached.
        RemoveHandler Form1.QM_POS_Allergies.Click, AddressOf QM_POS_Allergies_Click
        RemoveHandler Form1.QM_POS_All_Meds.Click, AddressOf QM_POS_ALL_Meds_Click
        RemoveHandler Form1.QM_POS_Birth_Date.Click, AddressOf QM_POS_Birth_Date_Click
        RemoveHandler Form1.QM_POS_Disp_Qty.Click, AddressOf QM_POS_Disp_Qty_Click
        RemoveHandler Form1.QM_POS_Gender.Click, AddressOf QM_POS_Gender_Click
        RemoveHandler Form1.QM_POS_Instr_ASIS.Click, AddressOf QM_POS_Instr_ASIS_Click
        RemoveHandler Form1.QM_POS_NDC.Click, AddressOf QM_POS_NDC_Click
        RemoveHandler Form1.QM_POS_Patient_Adress.Click, AddressOf QM_POS_PAtient_Adress_Click
        RemoveHandler Form1.QM_POS_Patient_Photo.Click, AddressOf QM_POS_Patient_Photo_Click
        RemoveHandler Form1.QM_POS_Presc_Qty.Click, AddressOf QM_POS_Presc_Qty_Click
        RemoveHandler Form1.QM_POS_Refills.Click, AddressOf QM_POS_Refills_Click
        RemoveHandler Form1.QM_POS_Rx_TYpe.Click, AddressOf QM_POS_RxType_Click_1
        RemoveHandler Form1.QM_POS_Side_Effects.Click, AddressOf QM_POS_Side_Effects_Click
        RemoveHandler Form1.QM_POS_Split_Presc.Click, AddressOf QM_POS_Split_presc_Click
        ' QM_Poc_Split_Presc and QM_MVR_ALL_Meds sit with the POS items but use their own POC and
        ' MVR handlers.
        RemoveHandler Form1.QM_Poc_Split_Presc.Click, AddressOf QM_POC_Split_presc_Click
        RemoveHandler Form1.QM_MVR_ALL_Meds.Click, AddressOf QM_MVR_ALL_Meds_Click

        ' The Rxlist menu items follow. QM_RxList_Grouping and QM_Profile_Grouping share
        ' QM_Rxlist_Grouping_Click, so both are cleared separately.
        RemoveHandler Form1.QM_Rxlist_Patient_Adress.Click, AddressOf QM_Rxlist_Patient_Adress_Click
        RemoveHandler Form1.QM_Rxlist_Birth_Date.Click, AddressOf QM_Rxlist_Birth_Date_Click
        RemoveHandler Form1.QM_Rxlist_Facility.Click, AddressOf QM_Rxlist_Facility_Click
        RemoveHandler Form1.QM_Rxlist_Gender.Click, AddressOf QM_Rxlist_Gender_Click
        RemoveHandler Form1.QM_RXList_Patient_Photo.Click, AddressOf QM_Rxlist_Patient_Photo_Click
        RemoveHandler Form1.QM_RXlist_Pharm_Adress.Click, AddressOf QM_Rxlist_Pharm_Adress_Click
        RemoveHandler Form1.QM_RxList_Grouping.Click, AddressOf QM_Rxlist_Grouping_Click
        RemoveHandler Form1.QM_Profile_Grouping.Click, AddressOf QM_Rxlist_Grouping_Click

        ' The four MAR intake options send CheckedChanged to one handler. With all four detached,
        ' switching between them afterwards runs none of it.
        RemoveHandler Form1.MAR_Intake_Hour.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged
        RemoveHandler Form1.MAR_Intake_Other.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged
        RemoveHandler Form1.MAR_Intake_Hour_Desc.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged
        RemoveHandler Form1.MAR_Intake_Desc.CheckedChanged, AddressOf MAR_Intake_Hour_CheckedChanged


        ' The three PRN page options for the MAR share PRN_MAR_Separate_Page_CheckedChanged and
        ' are cleared together in the same way.
        RemoveHandler Form1.MAR_PRN_With_Others.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_Each_PRN_SeparatePage.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MAR_All_PRN_Separate_Page.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged

        ' Each MAR image slot (top, second top, signature, bottom) has a choose button and a clear
        ' button with separate handlers, so eight lines cover the four slots.
        RemoveHandler Form1.MAr_Top_Image_Choose.Click, AddressOf Top_1_Image_Btn_Click
        RemoveHandler Form1.MAR_Top_Image_Clear.Click, AddressOf Top_1_Image_Clr_Click
        RemoveHandler Form1.MAR_Top2_Image_Choose.Click, AddressOf Top_2_Image_Btn_Click
        RemoveHandler Form1.MAR_Top2_Image_Clear.Click, AddressOf Top_2_Image_Clr_Click
        RemoveHandler Form1.MAR_Sig_Image_Choose.Click, AddressOf Sig_Image_btn_Click
        RemoveHandler Form1.MAR_Sig_Image_Clear.Click, AddressOf Sig_Image_Clr_Click
        RemoveHandler Form1.MAR_Bot_Image_Choose.Click, AddressOf Bot_Image_Btn_Click
        RemoveHandler Form1.MAR_Bot_Image_Clear.Click, AddressOf Bot_Image_Clr_Click
        RemoveHandler Form1.Final_Image_select.Click, AddressOf Final_Image_select_Click
        ' Final_Text1 to Final_Text3 share Final_TextChanged for TextChanged and Final_Text1_Leave
        ' for Leave. TextChanged fires on each edit and Leave fires when focus exits, so both
        ' kinds must be removed for these boxes to stop calling the module.
        RemoveHandler Form1.Final_Text1.TextChanged, AddressOf Final_TextChanged
        RemoveHandler Form1.Final_Text2.TextChanged, AddressOf Final_TextChanged
        RemoveHandler Form1.Final_Text3.TextChanged, AddressOf Final_TextChanged
        RemoveHandler Form1.Final_Image_Clear.Click, AddressOf Final_Image_Clear_Click

        ' All three boxes, including Final_Text2 and Final_Text3, are detached from the same
        ' Final_Text1_Leave method, here in the order 1, 3, 2.
        RemoveHandler Form1.Final_Text1.Leave, AddressOf Final_Text1_Leave
        RemoveHandler Form1.Final_Text3.Leave, AddressOf Final_Text1_Leave
        RemoveHandler Form1.Final_Text2.Leave, AddressOf Final_Text1_Leave



        ' The MOR intake, PRN page and image settings mirror the MAR ones but use the MOR
        ' handlers, so the MAR removals above do not affect them.
        RemoveHandler Form1.MOR_Intake_Hour.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged
        RemoveHandler Form1.MOR_Intake_Other.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged
        RemoveHandler Form1.MOR_Intake_Hour_Desc.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged
        RemoveHandler Form1.MOR_Intake_Desc.CheckedChanged, AddressOf MOR_Intake_Hour_CheckedChanged

        RemoveHandler Form1.MOR_PRN_With_Others.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MOR_Each_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        RemoveHandler Form1.MOR_All_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged

        RemoveHandler Form1.MOR_Top_Image_Choose.Click, AddressOf MOR_Top_1_Image_Btn_Click
        RemoveHandler Form1.MOR_Top_Image_Clear.Click, AddressOf MOR_Top_1_Image_Clr_Click
        RemoveHandler Form1.MOR_Top2_Image_Choose.Click, AddressOf MOR_Top_2_Image_Btn_Click
        RemoveHandler Form1.MOR_Top2_Image_Clear.Click, AddressOf MOR_Top_2_Image_Clr_Click
        RemoveHandler Form1.MOR_Sig_Image_Choose.Click, AddressOf MOR_Sig_Image_btn_Click
        RemoveHandler Form1.MOR_Sig_Image_Clear.Click, AddressOf MOR_Sig_Image_Clr_Click
        RemoveHandler Form1.MOR_Bot_Image_Choose.Click, AddressOf MOR_Bot_Image_Btn_Click
        RemoveHandler Form1.MOR_Bot_Image_Clear.Click, AddressOf MOR_Bot_Image_Clr_Click
        RemoveHandler Form1.MOR_Final_Image_Choose.Click, AddressOf MOR_Final_Image_select_Click
        ' The MOR final texts share MOR_Final_TextChanged and MOR_Final_Text1_Leave exactly as the
        ' MAR final texts share theirs.
        RemoveHandler Form1.MOR_Final_Text1.TextChanged, AddressOf MOR_Final_TextChanged
        RemoveHandler Form1.MOR_Final_Text2.TextChanged, AddressOf MOR_Final_TextChanged
        RemoveHandler Form1.MOR_Final_Text3.TextChanged, AddressOf MOR_Final_TextChanged
        RemoveHandler Form1.MOR_Final_Image_Clear.Click, AddressOf MOR_Final_Image_Clear_Click

        RemoveHandler Form1.MOR_Final_Text1.Leave, AddressOf MOR_Final_Text1_Leave
        RemoveHandler Form1.MOR_Final_Text3.Leave, AddressOf MOR_Final_Text1_Leave
        RemoveHandler Form1.MOR_Final_Text2.Leave, AddressOf MOR_Final_Text1_Leave

        ' POS image buttons are cleared together with Why_OK_Not_Enabled, whose click goes to
        ' Why_Not_Ok_Click.
        RemoveHandler Form1.POS_Top_Img_Choose.Click, AddressOf POS_Top_Img_Choose_Click
        RemoveHandler Form1.POS_Top_Img_Clr.Click, AddressOf POS_Top_Image_Clr_Click
        RemoveHandler Form1.POS_Bot_Img_Choose.Click, AddressOf POS_Bot_Img_Choose_Click
        RemoveHandler Form1.POS_bOT_Img_CleAR.Click, AddressOf POS_bOT_Img_Clear_Click
        RemoveHandler Form1.Why_OK_Not_Enabled.Click, AddressOf Why_Not_Ok_Click

        ' The POC image choose and clear buttons each have their own handler.
        RemoveHandler Form1.POC_Top_Img_Choose.Click, AddressOf POC_Top_Img_Choose_Click
        RemoveHandler Form1.POC_Top_Img_Clr.Click, AddressOf POC_Top_Image_Clr_Click
        RemoveHandler Form1.POC_Bot_Img_Choose.Click, AddressOf POC_Bot_Img_Choose_Click
        RemoveHandler Form1.POC_Bot_Img_Clear.Click, AddressOf POC_bOT_Img_Clear_Click

        RemoveHandler Form1.POC_Preview.Click, AddressOf POC_Preview_Click

        ' The POC font buttons are cleared here. POC_Top and POC_Bot also lose
        ' Report_Text_MouseClick, the CellMouseDown handler that many text grids below share;
        ' CellMouseDown is raised for any mouse button pressed over a cell.
        RemoveHandler Form1.POC_Bot_Font.Click, AddressOf PoC_Bot_Font_Click
        RemoveHandler Form1.POC_Top_Font.Click, AddressOf PoC_Top_Font_Click
        RemoveHandler Form1.POC_Top.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.POC_Bot.CellMouseDown, AddressOf Report_Text_MouseClick


        ' Removing the Tick handlers does not stop the timers; Enabled and Interval stay as they
        ' were. A running timer keeps raising Tick, but Wait_For_Preview_to_Appear and
        ' Wait_For_Preview_to_Be_Closed are no longer called.
        RemoveHandler Form1.Timer2.Tick, AddressOf Wait_For_Preview_to_Appear
        RemoveHandler Form1.Timer1.Tick, AddressOf Wait_For_Preview_to_Be_Closed


        ' The preview buttons for each report lose their click handlers, so a click opens no
        ' preview until the handlers are attached again.
        RemoveHandler Form1.MAR_Preview.Click, AddressOf MAR_Preview_Click
        RemoveHandler Form1.MOR_Preview.Click, AddressOf MOR_Preview_Click

        RemoveHandler Form1.POS_Preview_Button.Click, AddressOf POS_Preview_Click
        RemoveHandler Form1.Profile_Preview_Button.Click, AddressOf Profile_Preview_Button_Click

        RemoveHandler Form1.RxLIst_Preview_Button.Click, AddressOf RxLIst_Preview_Button_Click

        RemoveHandler Form1.MDC_Preview_Button.Click, AddressOf MDC_Preview_Button_Click
        RemoveHandler Form1.Preview_PRN_Med_Sheet.Click, AddressOf PRN_Sheet_Preview_Button_Click

        ' The four non-blister options share MAR_Non_Blister_ALL_Separate_CheckedChanged,
        ' including MAR_non_Blister_Apply_PRN.
        RemoveHandler Form1.MAR_Non_Blister_ALL_Separate.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged
        RemoveHandler Form1.MAR_Non_Blister_Together.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged
        RemoveHandler Form1.MAR_Non_Blister_Each_Separate.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged
        RemoveHandler Form1.MAR_non_Blister_Apply_PRN.CheckedChanged, AddressOf MAR_Non_Blister_ALL_Separate_CheckedChanged

        ' The Profile, RxList, MDC and MVR image buttons follow the same choose-and-clear pairing,
        ' with one handler per button.
        RemoveHandler Form1.Profile_Top_Image_Clear.Click, AddressOf Profile_Top_Image_Clear_Click
        RemoveHandler Form1.Profile_Top_Image_Choose.Click, AddressOf Profile_Top_Image_Choose_Click
        RemoveHandler Form1.PRofile_Bot_Image_Choose.Click, AddressOf PRofile_Bot_Image_Choose_Click
        RemoveHandler Form1.Profile_Bot_Image_Clear.Click, AddressOf Profile_Bot_Image_Clear_Click

        RemoveHandler Form1.RxList_Top_Image_Choose.Click, AddressOf RxList_Top_Image_Choose_Click
        RemoveHandler Form1.RXList_Top_Image_Clear.Click, AddressOf RXList_Top_Image_Clear_Click
        RemoveHandler Form1.Rxlist_Bot_Image_Choose.Click, AddressOf RxList_Bot_Image_Choose_Click
        RemoveHandler Form1.Rxlist_Bot_Image_Clear.Click, AddressOf RXList_Bot_Image_Clear_Click

        RemoveHandler Form1.MDC_Top_Image_Choose.Click, AddressOf MDC_Top_Image_Choose_Click
        RemoveHandler Form1.MDC_Top_Image_Clear.Click, AddressOf MDC_Top_Image_Clear_Click
        RemoveHandler Form1.MDC_Bot_Image_Choose.Click, AddressOf MDC_Bot_Image_Choose_Click
        RemoveHandler Form1.MDC_Bot_Image_Clear.Click, AddressOf MDC_Bot_Image_Clear_Click

        RemoveHandler Form1.MVR_Top_Image_Choose.Click, AddressOf MVR_Top_Image_Choose_Click
        RemoveHandler Form1.MVR_Top_Image_Clear.Click, AddressOf MVR_Top_Image_Clear_Click
        RemoveHandler Form1.MVR_Bot_Image_Choose.Click, AddressOf MVR_Bot_Image_Choose_Click
        RemoveHandler Form1.MVR_Bot_Image_Clear.Click, AddressOf MVR_Bot_Image_Clear_Click


        ' The font buttons for each report region are detached. The MOR buttons go to the mor_
        ' methods, which are separate from the MAR ones.
        RemoveHandler Form1.MAR_Bot_Font.Click, AddressOf MAR_Bot_Font_Click
        RemoveHandler Form1.MAR_Top_Font.Click, AddressOf MAR_Top_Font_Click
        RemoveHandler Form1.MAR_Top2_Font.Click, AddressOf MAR_Top2_Font_Click
        RemoveHandler Form1.MAR_Sig_Font.Click, AddressOf MAR_Sig_Font_Click

        RemoveHandler Form1.MOR_Bot_Font.Click, AddressOf mor_Bot_Font_Click
        RemoveHandler Form1.MOR_Top_Font.Click, AddressOf mor_Top_Font_Click
        RemoveHandler Form1.MOR_Top2_Font.Click, AddressOf mor_Top2_Font_Click
        RemoveHandler Form1.MOR_Sig_Font.Click, AddressOf mor_Sig_Font_Click

        RemoveHandler Form1.Pos_Bot_Font.Click, AddressOf Pos_Bot_Font_Click
        RemoveHandler Form1.Pos_Top_Font.Click, AddressOf Pos_Top_Font_Click

        RemoveHandler Form1.Profile_Bot_Font_Choose.Click, AddressOf Profile_Bot_Font_Choose_Click
        RemoveHandler Form1.Profile_Top_Font_Choose.Click, AddressOf Profile_Top_Font_Choose_Click

        RemoveHandler Form1.Rxlist_Bot_Font_Choose.Click, AddressOf Rxlist_Bot_Font_Choose_Click
        RemoveHandler Form1.RxList_Top_Font_Choose.Click, AddressOf RxList_Top_Font_Choose_Click


        ' The HDR2 font and image buttons are cleared as a set of six, each with its own handler.
        RemoveHandler Form1.HDR2_Bot_Font.Click, AddressOf HDR2_Bot_Font_Click
        RemoveHandler Form1.HDR2_Top_Font.Click, AddressOf HDR2_Top_Font_Click

        RemoveHandler Form1.HDR2_Top_Choose.Click, AddressOf HDR2_Top_Choose_Click
        RemoveHandler Form1.Hdr2_Top_Clear.Click, AddressOf HDR2_Top_Image_Clear_Click
        RemoveHandler Form1.HDR2_Bot_Choose.Click, AddressOf HDR2_Bot_Choose_Click
        RemoveHandler Form1.HDR2_Bot_Clear.Click, AddressOf HDR2_Bot_Image_Clear_Click

        ' The PRN med sheet font and image buttons are cleared the same way, with one handler per
        ' button.
        RemoveHandler Form1.PRN_Med_Sheet_Bot_Font.Click, AddressOf PRN_Med_Sheet_Bot_Font_Choose_Click
        RemoveHandler Form1.PRN_Med_Sheet_Top_Font.Click, AddressOf PRN_Med_Sheet_Top_Font_Choose_Click
        RemoveHandler Form1.PRN_Med_Sheet_Top_Image_Choose.Click, AddressOf PRN_Med_Sheet_Top_Image_Choose_Click
        RemoveHandler Form1.PRN_Med_Sheet_Top_Image_Clear.Click, AddressOf PRN_Med_Sheet_Top_Image_Clear_Click

        RemoveHandler Form1.PRN_Med_Sheet_Bot_Image_Choose.Click, AddressOf PRN_Med_Sheet_Bot_Image_Choose_Click
        RemoveHandler Form1.PRN_Med_Sheet_Bot_Image_Clear.Click, AddressOf PRN_Med_Sheet_Bot_Image_Clear_Click

        RemoveHandler Form1.MDC_Bot_Font_Choose.Click, AddressOf MDC_Bot_Font_Choose_Click
        RemoveHandler Form1.MDC_Top_Font_Choose.Click, AddressOf MDC_Top_Font_Choose_Click
        RemoveHandler Form1.MVR_Bot_Font_Choose.Click, AddressOf MVR_Bot_Font_Choose_Click
        RemoveHandler Form1.MVR_Top_Font_Choose.Click, AddressOf MVR_top_Font_Choose_Click

        ' MDC_Split_Patient and MOR_No_PRN each have a single dedicated CheckedChanged handler.
        RemoveHandler Form1.MDC_Split_Patient.CheckedChanged, AddressOf MDC_Split_Patient_CheckedChanged
        RemoveHandler Form1.MOR_No_PRN.CheckedChanged, AddressOf MOR_No_PRN_Changed

        ' TabControl_DrawItem is shared by eight tab controls, each cleared on its own line.
        ' Removing the handler does not change any control's DrawMode, and DrawItem is raised only
        ' for owner-drawn tab controls.
        RemoveHandler Form1.TabControl1.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.TabControl3.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.TabControl4.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.TabControl6.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.TabControl9.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.TabControl10.DrawItem, AddressOf TabControl_DrawItem
        RemoveHandler Form1.TabControl11.DrawItem, AddressOf TabControl_DrawItem

        RemoveHandler Form1.Tab_MAR_Grouping.DrawItem, AddressOf TabControl_DrawItem

        ' Every metadata menu item shares Add_Meta_Data. The standard Click signature passes the
        ' clicked item as sender, which lets one method serve all of them, but each item's
        ' subscription must still be removed by itself.
        RemoveHandler Form1.FIRSTNAMEToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.LastNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.FileNoToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.BirthDateToolStripMenuItem.Click, AddressOf Add_Meta_Data

        RemoveHandler Form1.BirthNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.AddressToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.Address2ToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.CityToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.StateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.ZipToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.PhoneToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.LanguageToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.LocationToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.FacilityToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.AllergiesToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DiagnosisToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.OtherInfoToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.CommentsToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.GenderToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The doctor-related items are detached from Add_Meta_Data like the patient items above.
        RemoveHandler Form1.DoctorAddress2ToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DoctorAddressToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DoctorCityToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DrFullNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DoctorFirstNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DoctorLastNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DrPhoneToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DrStateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.DrZipToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The items ending in 1 are separate menu items from those without the suffix. Removing
        ' the handler from AddressToolStripMenuItem does not detach it from
        ' AddressToolStripMenuItem1.
        RemoveHandler Form1.AddressToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.Adress2ToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.CityToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.StateToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.ZipToolStripMenuItem1.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.PhoneToolStripMenuItem1.Click, AddressOf Add_Meta_Data

        RemoveHandler Form1.FaxToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.PharmacyDEAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.PharmNameToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.PharmacistToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The date, day-count, hour and expiry items complete the Add_Meta_Data group.
        RemoveHandler Form1.StartDateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.NbDaysToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.FillDateToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.AMHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.NoonHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.EveningHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.BedTimeHOAToolStripMenuItem.Click, AddressOf Add_Meta_Data
        RemoveHandler Form1.PackExpiryToolStripMenuItem.Click, AddressOf Add_Meta_Data

        ' The MAR, MOR and PRN med sheet text grids lose Report_Text_MouseClick on CellMouseDown.
        RemoveHandler Form1.MAR_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MAR_Sig_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MAR_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MAR_Top2_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        RemoveHandler Form1.MOR_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MOR_Sig_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MOR_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MOR_Top2_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        RemoveHandler Form1.PRN_Med_Sheet_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.PRN_Med_Sheet_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick


        ' The MAR text grids are cleared a second time. If the handler was attached once, these
        ' calls find nothing to remove and change nothing. If it was attached twice, the first
        ' pass removed one copy and this pass removes the other, leaving zero.
        RemoveHandler Form1.MAR_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MAR_Sig_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MAR_Top2_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MAR_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' The POS, MDC, MVR, Profile and RxList text grids finish the Report_Text_MouseClick
        ' group, one line per grid.
        RemoveHandler Form1.POS_Top.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.Pos_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        RemoveHandler Form1.MDC_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MDC_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        RemoveHandler Form1.MVR_BOT_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.MVR_TOP.CellMouseDown, AddressOf Report_Text_MouseClick


        RemoveHandler Form1.Profile_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.Profile_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        RemoveHandler Form1.RxList_Bot_Text.CellMouseDown, AddressOf Report_Text_MouseClick
        RemoveHandler Form1.RXList_Top_Text.CellMouseDown, AddressOf Report_Text_MouseClick

        ' Each video button's handler is a module method with the same name as the button, such as
        ' Video_CDR. The method is distinct from the Form1 control it is detached from.
        RemoveHandler Form1.Video_CDR.Click, AddressOf Video_CDR
        RemoveHandler Form1.Video_MAR.Click, AddressOf Video_MAR
        RemoveHandler Form1.Video_RxList.Click, AddressOf Video_RxList
        RemoveHandler Form1.Video_Reporting.Click, AddressOf Video_Reporting

    End Sub

End Module
