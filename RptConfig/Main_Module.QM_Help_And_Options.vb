' Backs the report-configuration form (Form1) with event-handler subs. Help buttons only show a
' message box describing an option. Change handlers read the current state of several controls on
' Form1 and show, hide, reset or enable dependent controls, or keep counters in line with their
' text boxes. The tab helpers add or remove the PRN grouping pages while
' Remove_All_change_Handlers and Set_All_change_Handlers bracket the change. The module also has a
' fixed two-second wait, a timer routine that polls for a preview flag file, and a routine that
' fills an empty PREVIEW table from REPORTING.
Partial Module Main_Module

    ''' <summary>
    ''' Help handler: it changes no setting, and every QM_ sub below follows the same pattern with
    ''' its own text.
    ''' </summary>
    Private Sub QM_MAR_Unused_Box_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("If checked, this option will print X's in unused boxes of the report to identify not to dispense that med at that Time.  If unchecked, all boxes will be blank", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Works from the Checked state of the intake controls themselves and does not use sender, so
    ''' the same sub gives the same result whichever intake option raised it.
    ''' </summary>
    Private Sub MAR_Intake_Hour_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Choosing "Other" reveals the four labels and the four per-period time inputs (morning,
        ' noon, evening, bedtime). Any other choice hides all eight.
        If Form1.MAR_Intake_Other.Checked = True Then
            Form1.Label50.Visible = True
            Form1.Label51.Visible = True
            Form1.Label52.Visible = True
            Form1.Label53.Visible = True
            Form1.MAR_Morning.Visible = True
            Form1.Mar_Noon.Visible = True
            Form1.MAR_Evening.Visible = True
            Form1.MAR_Bedtime.Visible = True
        Else
            Form1.Label50.Visible = False
            Form1.Label51.Visible = False
            Form1.Label52.Visible = False
            Form1.Label53.Visible = False
            Form1.MAR_Morning.Visible = False
            Form1.Mar_Noon.Visible = False
            Form1.MAR_Evening.Visible = False
            Form1.MAR_Bedtime.Visible = False
        End If

        ' The time-format picker is wanted for both the hour and the hour-with-description styles.
        ' SelectedIndex is reset to the first entry each time this branch runs, so a format picked
        ' earlier is replaced whenever the handler fires with either option checked.
        If Form1.MAR_Intake_Hour.Checked = True Or Form1.MAR_Intake_Hour_Desc.Checked = True Then
            Form1.MAR_Time_Format.Visible = True
            Form1.MAR_time_Format_Txt.Visible = True
            Form1.MAR_Time_Format.SelectedIndex = 0
        Else
            Form1.MAR_Time_Format.Visible = False
            Form1.MAR_time_Format_Txt.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same logic as the MAR handler above, applied to the MOR controls (Label42–Label45 and the
    ''' MOR time inputs).
    ''' </summary>
    Private Sub MOR_Intake_Hour_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.MOR_Intake_Other.Checked = True Then
            Form1.Label42.Visible = True
            Form1.Label43.Visible = True
            Form1.Label44.Visible = True
            Form1.Label45.Visible = True
            Form1.MOR_Morning.Visible = True
            Form1.MOR_Noon.Visible = True
            Form1.MOR_Evening.Visible = True
            Form1.MOR_Bedtime.Visible = True
        Else
            Form1.Label42.Visible = False
            Form1.Label43.Visible = False
            Form1.Label44.Visible = False
            Form1.Label45.Visible = False
            Form1.MOR_Morning.Visible = False
            Form1.MOR_Noon.Visible = False
            Form1.MOR_Evening.Visible = False
            Form1.MOR_Bedtime.Visible = False
        End If

        If Form1.MOR_Intake_Hour.Checked = True Or Form1.MOR_Intake_Hour_Desc.Checked = True Then
            Form1.MOR_Time_Format.Visible = True
            Form1.MOR_Time_Format_Txt.Visible = True
            Form1.MOR_Time_Format.SelectedIndex = 0
        Else
            Form1.MOR_Time_Format.Visible = False
            Form1.MOR_Time_Format_Txt.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The grouping tab is always attached first, so the branches below work with it present. It is
    ''' then removed again only in the "no PRN" case.
    ''' </summary>
    Private Sub PRN_MAR_Separate_Page_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call ShowTabPage(Form1.MAR_PRN_Grouping_Tab, Form1.Tab_MAR_Grouping)
        If Form1.MAR_No_PRN.Checked = True Then
            Call HideTabPage(Form1.MAR_PRN_Grouping_Tab, Form1.Tab_MAR_Grouping)
            ' With no PRN, the group title is emptied and the placement falls back to "with
            ' others", so no separate-page choice is kept.
            Form1.MAR_PRN_Group_Title.Text = ""
            Form1.MAR_PRN_With_Others.Checked = True
        Else
            If Form1.MAR_All_PRN_Separate_Page.Checked = True Or Form1.MAR_Each_PRN_SeparatePage.Checked = True Then
                Form1.MAR_PRN_Group_Title.Visible = True
                Form1.PRN_Group_Title_Lbl.Visible = True
                ' Allowed only when PRN sequence is 4 and no other sequence is 4. Example: PRN=4
                ' with Meds=2, Oth=3, Trt=1 makes every term false and passes. PRN=4 with Meds=4
                ' trips the second term, and PRN=3 trips the first; either reverts to "with
                ' others" and shows the error.
                If Form1.MAR_Seq_PRN.Value <> 4 Or Form1.MAR_Seq_Meds.Value = 4 Or Form1.MAR_Seq_Oth.Value = 4 Or Form1.MAR_Seq_Trt.Value = 4 Then
                    Form1.MAR_PRN_With_Others.Checked = True
                    MsgBox("To use this function, PRN Sequence must be 4 and must be the only one with a Value of 4", MsgBoxStyle.Critical)
                End If
            Else
                Form1.MAR_PRN_Group_Title.Visible = False
                Form1.PRN_Group_Title_Lbl.Visible = False
                Form1.MAR_PRN_Group_Title.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' MOR counterpart of the MAR handler, without the sequence check. PRN_Group_Title_Lbl is the
    ''' same label the MAR handler toggles, so whichever handler runs last decides its visibility.
    ''' </summary>
    Private Sub PRN_MOR_Separate_Page_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Call ShowTabPage(Form1.MOR_PRN_Grouping_Tab, Form1.Tab_MOR_Grouping)

        ' As in MAR, the tab was just shown above and is removed again here, with the title
        ' cleared and the placement forced back to "with others".
        If Form1.MOR_No_PRN.Checked = True Then
            Call HideTabPage(Form1.MOR_PRN_Grouping_Tab, Form1.Tab_MOR_Grouping)
            Form1.MOR_PRN_Group_Title.Text = ""
            Form1.MOR_PRN_With_Others.Checked = True
        Else
            If Form1.MOR_All_PRN_Separate.Checked = True Or Form1.MOR_Each_PRN_Separate.Checked = True Then
                Form1.MOR_PRN_Group_Title.Visible = True
                Form1.PRN_Group_Title_Lbl.Visible = True
            Else
                Form1.MOR_PRN_Group_Title.Visible = False
                Form1.PRN_Group_Title_Lbl.Visible = False
                Form1.MOR_PRN_Group_Title.Text = ""
            End If
        End If

    End Sub
    Private Sub qm_MAR_Instr_ASIS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will leave the Original Instructions as is.  They will not be optimized to reduce space")
    End Sub
    Private Sub QM_MAR_Number_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will print Sequential Numbers, starting from 1 in the days where meds are to be dispensed")
    End Sub
    Private Sub QM_MAR_Pharm_Adress_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will print the Pharmacy Address on the Report Header")
    End Sub
    Private Sub QM_MAR_Side_Effects_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will print the Meds Side Effects below the Intake Times Boxes")
    End Sub
    Private Sub QM_POS_Side_Effects_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will print the Meds Side Effects below the Intake Times Boxes")
    End Sub
    ''' <summary>
    ''' No PRN means no PRN date block.
    ''' </summary>
    Private Sub MOR_No_PRN_Changed(ByVal sender As Object, ByVal e As System.EventArgs)

        If Form1.MOR_No_PRN.Checked = True Then
            ' Unchecked before it is disabled, so a disabled box never holds a stale checked
            ' value. Re-enabling does not restore the earlier check.
            Form1.MOR_PRN_Date_Block.Checked = False
            Form1.MOR_PRN_Date_Block.Enabled = False
        Else
            Form1.MOR_PRN_Date_Block.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' The Contains test makes repeated calls harmless. Removing a page only detaches it from the
    ''' control; the TabPage object is still referenced through its Form1 field, so ShowTabPage can
    ''' attach it again later.
    ''' </summary>
    Public Sub HideTabPage(ByVal tp As TabPage, ByVal TabCtrl As TabControl)
        If TabCtrl.TabPages.Contains(tp) Then
            TabCtrl.TabPages.Remove(tp)
        End If
    End Sub

    ''' <summary>
    ''' Appends the page at the end by passing the current page count as the position. Change
    ''' handlers are detached around the call, and the overload detaches and restores them again
    ''' around the Add itself.
    ''' </summary>
    Private Sub ShowTabPage(ByVal tp As TabPage, ByVal TabCtrl As TabControl)
        Remove_All_change_Handlers()
        Call ShowTabPage(tp, TabCtrl.TabPages.Count, TabCtrl)
        Set_All_change_Handlers()

    End Sub

    ''' <summary>
    ''' Adds the page only if it is absent, so calling this repeatedly never creates duplicates. The
    ''' Add always appends; index does not change where the page goes.
    ''' </summary>
    Private Sub ShowTabPage(ByVal tp As TabPage, ByVal index As Int32, ByVal TabCtrl As TabControl)
        If TabCtrl.TabPages.Contains(tp) = False Then
            Remove_All_change_Handlers()
            ' Add runs while the handlers removed just above are detached, so events raised by
            ' attaching the page do not reach them.
            TabCtrl.TabPages.Add(tp)
            Set_All_change_Handlers()
        End If
    End Sub
    Private Sub QM_POS_Instr_ASIS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will leave the Original Instructions as is.  They will not be optimized to reduce space")
    End Sub
    Private Sub QM_MAR_Empty_Sections_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will print empty sectins for manual input, enough to fill the page")
    End Sub
    Private Sub QM_MAR_Drug_Desc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will print the Drug Description on the Report")
    End Sub
    Private Sub QM_MAR_Empty_Intake_Times_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option will checked will print intake times only when there are meds to take for that pill at that time")
    End Sub
    Private Sub QM_MAR_PAtient_Adress_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Address on the Header of the Report")
    End Sub
    Private Sub QM_POS_PAtient_Adress_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Address on the Header of the POS")
    End Sub
    Private Sub QM_Rxlist_Birth_Date_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Birth Date on the Header of the RxList")
    End Sub
    Private Sub QM_Rxlist_Facility_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Facility Information, if available, on the Header of the RxList")
    End Sub
    Private Sub QM_Rxlist_Gender_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Gender on the Header of the RxList")
    End Sub
    Private Sub QM_Rxlist_Patient_Photo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Photo, if available, on the Header of the RxList")
    End Sub
    Private Sub QM_Rxlist_Pharm_Adress_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Pharmacy Address on the Header of the RxList")
    End Sub
    Private Sub QM_Rxlist_Grouping_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option will Split the Report pages according to the Special Process and Grouping set in the Patient profile.  It will also apply the proper Intake Times for each Group.")
    End Sub
    Private Sub QM_Rxlist_Patient_Adress_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Address on the Header of the RxList")
    End Sub
    Private Sub QM_MAR_Birth_Date_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Birth Date, if available, on the Header of the Report")
    End Sub
    Private Sub QM_POS_Birth_Date_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Birth Date, if available, on the Header of the POS")
    End Sub
    Private Sub QM_MAR_Gender_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Gender on the Header of the Report")
    End Sub
    Private Sub QM_POS_Gender_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Gender on the Header of the POS")
    End Sub
    Private Sub QM_POS_Group_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        MsgBox("This option checked will Regroup all the POS on a single page")
    End Sub
    Private Sub QM_POS_Refills_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Refills left for that patient on the POS")
    End Sub
    Private Sub QM_POS_Checklist_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print a Checklist after the POS has been printed")
    End Sub
    Private Sub QM_POS_Split_presc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Split the POS on a different Page for each Prescriber for that Patient")
    End Sub
    Private Sub QM_POC_Split_presc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Split the Phys. Order Checklist on a different Page for each Prescriber for that Patient")
    End Sub
    ''' <summary>
    ''' Choose_Image gets the current path and returns the text to store. The height controls are
    ''' shown only when the result has non-blank text after trimming; an empty or spaces-only result
    ''' hides them.
    ''' </summary>
    Private Sub Final_Image_select_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.Final_Image.Text = Choose_Image(Form1.Final_Image.Text)
        If Form1.Final_Image.Text.Trim.Length > 0 Then
            Form1.Final_Image_Height_Lbl.Visible = True
            Form1.MAR_Final_ImageHeight.Visible = True
        Else
            Form1.Final_Image_Height_Lbl.Visible = False
            Form1.MAR_Final_ImageHeight.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Clearing empties the path and hides the height controls, matching what the select handler
    ''' does for an empty result.
    ''' </summary>
    Private Sub Final_Image_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.Final_Image.Text = ""
        Form1.Final_Image_Height_Lbl.Visible = False
        Form1.MAR_Final_ImageHeight.Visible = False
    End Sub
    ''' <summary>
    ''' Keeps each of the three text/count pairs consistent: non-empty text with a count of 0 or
    ''' less gets count 1. Example: typing "Thank you" with count 0 sets it to 1, while an existing
    ''' count of 3 is left alone.
    ''' </summary>
    Private Sub Final_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Length is checked untrimmed here, so spaces alone raise the count to 1. The Leave
        ' handler below trims and will set it back to 0.
        If Form1.Final_Text1.Text.Length > 0 And Form1.Final_Txt_Cnt1.Value <= 0 Then
            Form1.Final_Txt_Cnt1.Value = 1
        End If
        If Form1.Final_Text2.Text.Length > 0 And Form1.Final_Txt_Cnt2.Value <= 0 Then
            Form1.Final_Txt_Cnt2.Value = 1
        End If
        If Form1.Final_Text3.Text.Length > 0 And Form1.Final_Txt_Cnt3.Value <= 0 Then
            Form1.Final_Txt_Cnt3.Value = 1
        End If
    End Sub
    ''' <summary>
    ''' Checks all three pairs, not just the first, so any emptied text box ends with count 0 when
    ''' focus leaves this one.
    ''' </summary>
    Private Sub Final_Text1_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.Final_Text1.Text.Trim.Length = 0 Then
            Form1.Final_Txt_Cnt1.Value = 0
        End If
        If Form1.Final_Text2.Text.Trim.Length = 0 Then
            Form1.Final_Txt_Cnt2.Value = 0
        End If
        If Form1.Final_Text3.Text.Trim.Length = 0 Then
            Form1.Final_Txt_Cnt3.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' MOR version of the final-image selection, using the MOR image field and height controls.
    ''' </summary>
    Private Sub MOR_Final_Image_select_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Final_Image.Text = Choose_Image(Form1.MOR_Final_Image.Text)
        If Form1.MOR_Final_Image.Text.Trim.Length > 0 Then
            Form1.MOR_Final_ImageHeight_Lbl.Visible = True
            Form1.MOR_Final_ImageHeight.Visible = True
        Else
            Form1.MOR_Final_ImageHeight_Lbl.Visible = False
            Form1.MOR_Final_ImageHeight.Visible = False
        End If
    End Sub
    Private Sub MOR_Final_Image_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.MOR_Final_Image.Text = ""
        Form1.MOR_Final_ImageHeight_Lbl.Visible = False
        Form1.MOR_Final_ImageHeight.Visible = False
    End Sub
    ''' <summary>
    ''' MOR version of the text/count rule: non-empty text forces a count of at least 1.
    ''' </summary>
    Private Sub MOR_Final_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.MOR_Final_Text1.Text.Length > 0 And Form1.MOR_Final_Cnt1.Value <= 0 Then
            Form1.MOR_Final_Cnt1.Value = 1
        End If
        If Form1.MOR_Final_Text2.Text.Length > 0 And Form1.MOR_Final_Cnt2.Value <= 0 Then
            Form1.MOR_Final_Cnt2.Value = 1
        End If
        If Form1.MOR_Final_Text3.Text.Length > 0 And Form1.MOR_Final_Cnt3.Value <= 0 Then
            Form1.MOR_Final_Cnt3.Value = 1
        End If
    End Sub
    ''' <summary>
    ''' MOR version of the leave rule: trimmed-empty text resets its count to 0.
    ''' </summary>
    Private Sub MOR_Final_Text1_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Form1.MOR_Final_Text1.Text.Trim.Length = 0 Then
            Form1.MOR_Final_Cnt1.Value = 0
        End If
        If Form1.MOR_Final_Text2.Text.Trim.Length = 0 Then
            Form1.MOR_Final_Cnt2.Value = 0
        End If
        If Form1.MOR_Final_Text3.Text.Trim.Length = 0 Then
            Form1.MOR_Final_Cnt3.Value = 0
        End If
    End Sub
    Private Sub QM_MAR_Presc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Medication Prescriber in the body of the Report")
    End Sub
    Private Sub QM_MAR_start_End_Dates_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        MsgBox("This option checked will allow the possibility to Enter Start and End Dates of Prescriptions in the Manual Interface and possibility to print it in the Report")

    End Sub
    ''' <summary>
    ''' The POS and POC image pickers only store the returned path and toggle no height controls,
    ''' unlike the final-image pickers.
    ''' </summary>
    Private Sub POS_Top_Img_Choose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POS_Top_Image.Text = Choose_Image(Form1.POS_Top_Image.Text)
    End Sub
    Private Sub POS_Top_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POS_Top_Image.Text = ""
    End Sub
    Private Sub POS_Bot_Img_Choose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POS_Bot_Image.Text = Choose_Image(Form1.POS_Bot_Image.Text)
    End Sub
    Private Sub POS_bOT_Img_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POS_Bot_Image.Text = ""
    End Sub
    Private Sub POC_Top_Img_Choose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POC_Top_Image.Text = Choose_Image(Form1.POC_Top_Image.Text)
    End Sub
    Private Sub POC_Top_Image_Clr_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POC_Top_Image.Text = ""
    End Sub
    Private Sub POC_Bot_Img_Choose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POC_Bot_Image.Text = Choose_Image(Form1.POC_Bot_Image.Text)
    End Sub
    Private Sub POC_bOT_Img_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form1.POC_Bot_Image.Text = ""
    End Sub
    Private Sub QM_MAR_Brand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Medication Brand Name on the Report if available")
    End Sub
    Private Sub QM_POS_RxType_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Prescription type on the POS")
    End Sub
    Private Sub QM_POS_Disp_Qty_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Dispensed Qty on the POS")
    End Sub
    Private Sub QM_POS_NDC_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Medication NDC Number on the POS")
    End Sub
    Private Sub QM_POS_Allergies_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Patient Allergies for that Med on the POS")
    End Sub
    Private Sub QM_POS_Presc_Qty_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Prescribed Qty for that Med on the POS")
    End Sub
    ''' <summary>
    ''' Shows whatever text Not_Ok_Msg holds at the moment of the click, so it reflects the last
    ''' time that field was set.
    ''' </summary>
    Private Sub Why_Not_Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox(Not_Ok_Msg, MsgBoxStyle.Information)
    End Sub
    Private Sub QM_MAR_Qty_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print the Dispensing and Total Qty of the Med on the Report")
    End Sub
    Private Sub QM_MVR_ALL_Meds_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option checked will Print All Meds in the Medication Verification Report, even if it does not appear in any blister pack")
    End Sub
    Private Sub QM_MAR_Date_Block_Repeat_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox("This option will print a Date Block after each MED on the Report")
    End Sub
    ''' <summary>
    ''' Blocks the calling thread for a fixed two seconds. On the UI thread, the form stops
    ''' responding for that time.
    ''' </summary>
    Public Sub Wait_For_Config_to_Be_Loaded()

        ' Type.GetType("Mono.Runtime") returns Nothing on the .NET Framework, which selects the
        ' native Sleep. Under Mono, the managed Thread.Sleep is used instead, with the same
        ' duration.
        If Type.GetType("Mono.Runtime") Is Nothing Then Sleep(2000) Else Threading.Thread.Sleep(2000) ' kernel32 is not there under Mono

    End Sub
    ''' <summary>
    ''' Timer routine that polls for the flag file. Timer2 is re-enabled on every run, so polling
    ''' continues until the file appears.
    ''' </summary>
    Private Sub Wait_For_Preview_to_Appear(ByVal sender As Object, ByVal e As System.EventArgs)

        Form1.Timer2.Enabled = True

        ' The file's presence is the signal that the preview is up. Its contents are not read.
        If My.Computer.FileSystem.FileExists(Global.Common.SQL_Cls.DataDir & "\PREVIEW_ON.TXT") = True Then
            If Generate_Preview.Visible = True Then
                ' The Generate_Preview window is hidden only if it is showing, then polling hands
                ' off from Timer2 to Timer1.
                Generate_Preview.Hide()
            End If
            Form1.Timer2.Enabled = False
            Form1.Timer1.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Seeds the PREVIEW table from REPORTING once. If PREVIEW already has any rows, nothing is
    ''' copied, so existing preview settings are never merged or overwritten.
    ''' </summary>
    Public Sub Copy_Config()
        Dim Temp_Connection As Common.SQL_Cls.SQL_Connectors

        Temp_Connection = New Common.SQL_Cls.SQL_Connectors(1)
        ' If the configuration database cannot be opened, the sub does nothing and reports
        ' nothing.
        If Common.OpenConnection2(Temp_Connection.Conn, Common.Config_DataBase, True, False) Then
            Temp_Connection.Cmd = Temp_Connection.Conn.CreateCommand
            Temp_Connection.Cmd.CommandText = "SELECT COUNT(*) FROM PREVIEW"
            ' COUNT(*) comes back as an object and is converted to Int32. Only a count of exactly
            ' 0 triggers the copy.
            If CType(Temp_Connection.Cmd.ExecuteScalar, Int32) = 0 Then
                ' Copies every REPORTING row with the same five columns, including CONFIG_NO, so
                ' all configurations are copied at once rather than a single one.
                Temp_Connection.Cmd.CommandText = "INSERT INTO PREVIEW (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) " & _
                    "SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM REPORTING"
                Temp_Connection.Cmd.ExecuteNonQuery()
            End If
            ' The connection is closed here, on the path where it was opened.
            Temp_Connection.Conn.Close()
        End If


    End Sub
End Module
