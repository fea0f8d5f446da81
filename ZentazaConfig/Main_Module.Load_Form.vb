' Copies the loaded configuration in Config.Common and Config.Std into the controls of Form1 and
' the Color_Sel list, then runs Set_Buttons last. Load_Form fills one group of controls after
' another: pharmacy, drug forms, print options, trays, offsets, expiry, SIG codes, prescribers,
' interface, facilities, license and FTP. Lists and grids are cleared and refilled from the config
' collections. Stored code strings are mapped to radio buttons, with a fixed fallback for unknown
' values, and out-of-range numbers get fixed replacement values. Facility configuration names come
' from the CFG_MGR table, selection handlers are called directly, and the change flags are cleared
' after those calls.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Common
Imports Common.Non_SQL

Partial Module Main_Module

    Public Sub Load_Form()

        Load_Form_Common()

        SetExample_logo()

        Generic_Check_CheckedChanged(Nothing, Nothing)

        ' Pharmacie

        Form1.Dflt_ph_name.Text = Config.Common.Pharm_Name
        Form1.Dflt_Ph_Adr1.Text = Config.Common.Pharm_Adr1
        Form1.Dflt_ph_Adr2.Text = Config.Common.Pharm_Adr2
        Form1.Dflt_ph_City.Text = Config.Common.Pharm_City
        Form1.State_Print.SelectedIndex = Config.Common.Pharm_State_Print
        ' Compares each list item's text with the stored state exactly. If the same text appears
        ' twice, the last match wins because the loop does not exit early.
        For I = 0 To Form1.Dflt_Ph_State.Items.Count - 1
            If Form1.Dflt_Ph_State.Items(I).ToString = Config.Common.Pharm_State Then
                Form1.Dflt_Ph_State.SelectedIndex = I
            End If
        Next
        ' When the stored state is not in the list, the first entry is selected instead of leaving
        ' the combo box blank.
        If Form1.Dflt_Ph_State.SelectedIndex = -1 Then Form1.Dflt_Ph_State.SelectedIndex = 0
        Form1.Dflt_ph_Zip.Text = Config.Common.Pharm_Zip
        Form1.Dflt_Ph_Phone.Text = Config.Common.Pharm_Phone
        Form1.Dflt_Ph_Email.Text = Config.Common.Pharm_eMail
        Form1.Dflt_Pharm_Fax.Text = Config.Common.Pharm_Fax
        Form1.Pharmacist.Items.Clear()
        For I = 0 To Config.Common.Pharmacist.Count - 1
            Form1.Pharmacist.Items.Add(Config.Common.Pharmacist(I))
        Next
        ' Selects the first pharmacist only when the list has at least one entry, since
        ' SelectedIndex 0 on an empty list would throw.
        If Form1.Pharmacist.Items.Count > 0 Then
            Form1.Pharmacist.SelectedIndex = 0
        End If

        Color_Sel.ColSet_NAme.Items.Clear()
        For I = 0 To Config.Common.Color_Sets.Count - 1
            Color_Sel.ColSet_NAme.Items.Add(Config.Common.Color_Sets(I).Color_Set_Name)
        Next

        Form1.USE_Ptl.Checked = Config.Common.Use_Pick_to_Light

        ' Each config drug form becomes one row with columns In_Pack, Form and Desc, in that
        ' order.
        Form1.Drug_Forms_DGV.Rows.Clear()
        For I = 0 To Config.Common.Drug_Forms.Count - 1
            Form1.Drug_Forms_DGV.Rows.Add(Config.Common.Drug_Forms(I).In_Pack, Config.Common.Drug_Forms(I).Form, Config.Common.Drug_Forms(I).Desc)
            For J = 0 To Cmn_NonSQL.Std_Drug_Forms.Length - 1
                ' A row whose Form equals an entry of Std_Drug_Forms gets a read-only first cell
                ' and light green cells 0 to 2. For example, if "TAB" is a standard form, its
                ' In_Pack cell cannot be edited, but Form and Desc stay editable.
                If Config.Common.Drug_Forms(I).Form = Cmn_NonSQL.Std_Drug_Forms(J) Then
                    Form1.Drug_Forms_DGV.Rows(Form1.Drug_Forms_DGV.RowCount - 1).Cells(0).ReadOnly = True
                    For k = 0 To 2
                        Form1.Drug_Forms_DGV.Rows(Form1.Drug_Forms_DGV.RowCount - 1).Cells(k).Style.BackColor = Color.LightGreen
                    Next

                End If
            Next J
        Next I
        ' Assumes Config.Common.Drug_Forms has at least one entry. Otherwise Rows(0) does not
        ' exist.
        Form1.Drug_Forms_DGV.Rows(0).Selected = True

        Form1.Print_Rpt_Button_Yes.Checked = Config.Std.Print_Rpt
        Form1.Text_Button_Yes.Checked = Config.Std.Cell_Text
        Form1.Logo_button_Yes.Checked = Config.Std.Cell_Logo
        Form1.Nothing_Button_Yes.Checked = Config.Std.Cell_Nothing
        Form1.Total_Pill_Qty.Checked = Config.Std.Total_Pill_Qty

        ' Setting SelectedItem to text that is not in the list leaves SelectedIndex at -1, and the
        ' next check relies on that. A blank or whitespace-only name selects the first entry.
        If Config.Std.FilterName.Trim.Length > 0 Then
            Form1.Custom_SetName.SelectedItem = Config.Std.FilterName
        Else
            Form1.Custom_SetName.SelectedIndex = 0
        End If
        ' The trim and upper-case compare means " user defined #1 " also qualifies. When that name
        ' is missing from the list, it is appended as "User Defined #1" and selected.
        If Form1.Custom_SetName.SelectedIndex = -1 And Config.Std.FilterName.Trim.ToUpper = "USER DEFINED #1" Then
            Form1.Custom_SetName.Items.Add("User Defined #1")
            Form1.Custom_SetName.SelectedIndex = Form1.Custom_SetName.Items.Count - 1
        End If

        Form1.Error_View_Mode.SelectedIndex = Config.Std.Error_View_Mode

        Form1.INT_Times_Separate_Labels.Checked = Config.Std.Int_Times_Separate_Label
        Form1.Allow_Non_Continuous.Checked = Config.Std.Allow_Non_Continuous_Label
        Form1.Unused_Bottom.Checked = Config.Std.Unused_Bottom
        Form1.Pack_2D.Checked = Config.Std.Pack_2D
        Form1.Pack_Pharmacist.Checked = Config.Std.Pack_Pharmacist
        Form1.Page_Count.Checked = Config.Std.Page_Count
        Form1.Patient_Name_Bottom_Labels.Checked = Config.Std.Patient_Bot_Label
        Form1.Label_32.Checked = Config.Std.Label_32_Days
        Form1.Weekly_32.Checked = Config.Std.Weekly_32

        Form1.Compress_Button_Yes.Checked = Config.Std.Compressed

        ' Only the exact upper-case text "CALENDAR" selects calendar mode. Any other value,
        ' including an empty one, selects column mode.
        If Config.Std.Compress_Mode = "CALENDAR" Then
            Form1.Compress_Calendar.Checked = True
        Else
            Form1.Compress_Column.Checked = True
        End If

        Form1.Color_Compress.Checked = Config.Std.Use_Color_Compress
        Form1.Color_PRN.Checked = Config.Std.Use_Color_PRN
        Form1.Color_Std.Checked = Config.Std.Use_Color_Std

        Form1.Color_Limited.Checked = Config.Std.Color_Reduce

        Form1.Serial_No_Check.Checked = Config.Std.Serial_No
        ' Same pattern for the serial number options: "LONG" and "RANDOM" must match exactly, and
        ' everything else picks the short and continuous buttons.
        If Config.Std.Serial_Length = "LONG" Then
            Form1.Serial_Long.Checked = True
        Else
            Form1.Serial_Short.Checked = True
        End If
        If Config.Std.Serial_Numbering = "RANDOM" Then
            Form1.Serial_Random.Checked = True
        Else
            Form1.Serial_Continuous.Checked = True
        End If

        Form1.Int_Time_Icon.Checked = Config.Std.Int_Time_Icon
        Form1.Int_Time_Nothing.Checked = Config.Std.Int_Time_Nothing
        Form1.Int_Time_Text.Checked = Config.Std.Int_Time_Text
        Form1.Patient_Photo_Hdr.Checked = Config.Std.Photo_Hdr


        ' If a stored tray value is not one of the combo box items, the selection does not change
        ' and Text stays empty. The checks below use that empty Text to apply a default.
        Form1.Color_Tray1.SelectedItem = Config.Std.Color_Tray
        Form1.Prn_Tray1.SelectedItem = Config.Std.Prn_Tray
        Form1.Compress_Yellow_Blue_Tray.SelectedItem = Config.Std.Yellow_Blue_Tray
        Form1.Days8_White_Tray.SelectedItem = Config.Std.Days_8_White_Tray
        Form1.Days8_Blue_Tray.SelectedItem = Config.Std.Days_8_Blue_Tray
        Form1.Days8_Color_Tray.SelectedItem = Config.Std.Days_8_Color_Tray
        Form1.Days8_YB_tray.SelectedItem = Config.Std.Days_8_YB_Tray
        Form1.Days8_Orange_Tray.SelectedItem = Config.Std.Days_8_Orange_Tray
        Form1.Days8_Yellow_Tray.SelectedItem = Config.Std.Days_8_Yellow_Tray
        ' The default for each empty tray is the item "1", except Days8_YB_tray, which falls back
        ' to position 8 in its list.
        If Form1.Color_Tray1.Text.Length = 0 Then Form1.Color_Tray1.SelectedItem = "1"
        If Form1.Prn_Tray1.Text.Length = 0 Then Form1.Prn_Tray1.SelectedItem = "1"
        If Form1.Compress_Yellow_Blue_Tray.Text.Length = 0 Then Form1.Compress_Yellow_Blue_Tray.SelectedItem = "1"
        If Form1.Days8_White_Tray.Text.Length = 0 Then Form1.Days8_White_Tray.SelectedItem = "1"
        If Form1.Days8_Blue_Tray.Text.Length = 0 Then Form1.Days8_Blue_Tray.SelectedItem = "1"
        If Form1.Days8_Color_Tray.Text.Length = 0 Then Form1.Days8_Color_Tray.SelectedItem = "1"
        If Form1.Days8_YB_tray.Text.Length = 0 Then Form1.Days8_YB_tray.SelectedIndex = 8
        If Form1.Days8_Orange_Tray.Text.Length = 0 Then Form1.Days8_Orange_Tray.SelectedItem = "1"
        If Form1.Days8_Yellow_Tray.Text.Length = 0 Then Form1.Days8_Yellow_Tray.SelectedItem = "1"

        ' A NumericUpDown rejects a Value outside its Minimum and Maximum by throwing. The catch
        ' then clamps by sign: a negative offset becomes 0, and any other rejected value becomes
        ' 25. For example, a stored 40 shows 25 and a message.
        Try
            Form1.Offset_Right.Value = Config.Std.Offset_Right
        Catch ex As Exception
            If Config.Std.Offset_Right < 0 Then
                Form1.Offset_Right.Value = 0
                MsgBox("Offset out of Range, value set at 0")
            Else
                Form1.Offset_Right.Value = 25
                MsgBox("Offset out of Range, value set at 25")
            End If

        End Try
        ' Same clamp for the downward offset. The replacement value stays in the control, and the
        ' user is told which value was used.
        Try
            Form1.Offset_Down.Value = Config.Std.Offset_Down
        Catch ex As Exception
            If Config.Std.Offset_Down < 0 Then
                Form1.Offset_Down.Value = 0
                MsgBox("Offset out of Range, value set at 0")
            Else
                Form1.Offset_Down.Value = 25
                MsgBox("Offset out of Range, value set at 25")

            End If
        End Try

        ' These values go straight to the controls without a range fallback, so stored values must
        ' fit each control's range and list length.
        Form1.Expiry_Period.Value = Config.Std.Expiry_Period
        Form1.Expiry_PRN.Value = Config.Std.Expiry_Period_PRN
        Form1.Expiry_Calc_Date.SelectedIndex = Config.Std.Expiry_CalcDate
        Form1.Reprint_Retention.Value = Config.Common.Retention_Period
        Form1.Archive_Period.SelectedIndex = Config.Common.Archive_Period
        ' Generic_Check mirrors Config.Std.Print_Brand.
        If Config.Std.Print_Brand = True Then
            Form1.Generic_Check.Checked = True
        Else
            Form1.Generic_Check.Checked = False
        End If
        Form1.Gen_Txt_Texte.Text = Config.Std.Gen_Text

        Form1.Date_Format.SelectedIndex = Config.Std.Date_Format

        ' All three prefix buttons are set explicitly in every branch. "QTY" and "TAG" must match
        ' exactly, and any other value, including empty, selects Prefix_Nothing.
        If Config.Std.Med_Prefix = "QTY" Then
            Form1.Prefix_qty.Checked = True
            Form1.Prefix_Nothing.Checked = False
            Form1.Prefix_Tag.Checked = False
        ElseIf Config.Std.Med_Prefix = "TAG" Then
            Form1.Prefix_qty.Checked = False
            Form1.Prefix_Nothing.Checked = False
            Form1.Prefix_Tag.Checked = True
        Else
            Form1.Prefix_qty.Checked = False
            Form1.Prefix_Nothing.Checked = True
            Form1.Prefix_Tag.Checked = False
        End If

        ' A stored "True" is shown the same as "BOTH". Any value not listed falls back to None.
        If Config.Std.Expiry_Within_cell = "BOTH" Then
            Form1.Expiry_Cell_Both.Checked = True
        ElseIf Config.Std.Expiry_Within_cell = "NONE" Then
            Form1.Expiry_Cell_None.Checked = True
        ElseIf Config.Std.Expiry_Within_cell = "STD" Then
            Form1.Expiry_Cell_STD.Checked = True
        ElseIf Config.Std.Expiry_Within_cell = "PRN" Then
            Form1.Expiry_Cell_PRN.Checked = True
        ElseIf Config.Std.Expiry_Within_cell = "True" Then
            Form1.Expiry_Cell_Both.Checked = True
        Else
            Form1.Expiry_Cell_None.Checked = True
        End If
        ' Unlike the cell setting, the header setting has no "True" case, so "True" here falls to
        ' None.
        If Config.Std.Expiry_On_HDR = "BOTH" Then
            Form1.Expiry_Hdr_Both.Checked = True
        ElseIf Config.Std.Expiry_On_HDR = "NONE" Then
            Form1.Expiry_Hdr_None.Checked = True
        ElseIf Config.Std.Expiry_On_HDR = "STD" Then
            Form1.Expiry_Hdr_STD.Checked = True
        ElseIf Config.Std.Expiry_On_HDR = "PRN" Then
            Form1.Expiry_Hdr_PRN.Checked = True
        Else
            Form1.Expiry_Hdr_None.Checked = True
        End If
        Form1.Cells_Expiry.Checked = Config.Std.MEd_Expiry_Cell
        Form1.Cells_Batch.Checked = Config.Std.Med_Batch_Cell
        Form1.Cells_Imprint.Checked = Config.Std.MEd_Imprint_Cell
        Form1.Cells_Mfg.Checked = Config.Std.Med_Mfg_Cell
        Form1.Cells_Presc.Checked = Config.Std.Med_Presc_Cell
        Form1.Cells_RX.Checked = Config.Std.RxNo_Cell
        Form1.Cells_Instr.Checked = Config.Std.Instructions_Cell
        Form1.Cells_Photo.Checked = Config.Std.Photo_Cell
        Form1.Cell_Numbers.Checked = Config.Std.Numbers_Cell
        Form1.PRN_28.Checked = Config.Std.PRN_28_Days
        Form1.PRN_Num.Checked = Config.Std.PRN_Numbers
        Form1.PRN_Asis_Desc.Checked = Config.Std.PRN_Asis_Desc
        Form1.PRN_STD_Hdr.Checked = Config.Std.PRN_Std_Hdr
        ' "STATIC" selects static numbering. Anything else selects continuous, and both buttons
        ' are set explicitly.
        If Config.Std.PRN_Numbering = "STATIC" Then
            Form1.PRN_Num_Static.Checked = True
            Form1.PRN_Num_Cont.Checked = False
        Else
            Form1.PRN_Num_Static.Checked = False
            Form1.PRN_Num_Cont.Checked = True
        End If
        ' There are eight recognised order codes. An unrecognised value changes none of these
        ' buttons, so whatever state they already have remains.
        If Config.Std.PRN_Number_Order = "RLT" Then
            Form1.PRN_Num_Order_RLT.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "LRT" Then
            Form1.PRN_Num_Order_LRT.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "RLB" Then
            Form1.PRN_Num_Order_RLB.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "LRB" Then
            Form1.PRN_Num_Order_LRB.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "TDL" Then
            Form1.PRN_Num_Order_TDL.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "TDR" Then
            Form1.PRN_Num_Order_TDR.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "BUL" Then
            Form1.PRN_Num_Order_BUL.Checked = True
        ElseIf Config.Std.PRN_Number_Order = "BUR" Then
            Form1.PRN_Num_Order_BUR.Checked = True
        End If
        Form1.Sort_Sequence.SelectedIndex = Config.Std.Sort_Seq
        Form1.Header_Caps.Text = Config.Std.Top_Hdr_Caps
        Form1.Grid_Hdr_Caps.Text = Config.Std.Grid_Hdr_Caps
        ' The numeric font size is shown as text through implicit conversion.
        Form1.Top_Grid_Font_Size.Text = Config.Std.Grid_Font_Size
        Form1.Header_Shading.SelectedIndex = Config.Std.Header_Shading
        Form1.Instr_Language.SelectedIndex = Config.Std.Instr_Language
        Form1.CSA_Highlight.SelectedIndex = Config.Std.CSA_Highlight
        Form1.Show_HD_Icon.SelectedIndex = Config.Std.Show_HD_Icon
        Form1.CSA_Color.Text = Config.Std.CSA_Color
        Form1.Blister_Caps.Text = Config.Std.Blister_Caps
        Form1.Force_DB_Descript.Checked = Config.Std.Force_Db_Desc
        Form1.Smallest_Font_Size.Value = Config.Std.Smallest_Font_Size
        Form1.Blister_Limit_Meds.Value = Config.Std.Blister_Limit_Meds
        Form1.Med_Formatting.Text = Config.Std.Blister_Meds_Format
        ' "Opt" and "1" are matched exactly. Every other value, including an empty one, forces two
        ' header lines.
        If Config.Std.Hdr_Format = "Opt" Then
            Form1.Force_Opt.Checked = True
        ElseIf Config.Std.Hdr_Format = "1" Then
            Form1.Force_1_Line.Checked = True
        Else
            Form1.Force_2_Lines.Checked = True
        End If
        Form1.Hdr_2lines_Caution.Checked = Config.Std.HDR_Grid_Caution
        Form1.ExtractFileName.Text = Config.Common.ExtractFileName

        ' Each SIG row holds the code and its text. SIG_Code_Change is cleared after the rows are
        ' added, and Add_SIG_Handlers is called only after that.
        Form1.SIG_Codes.Rows.Clear()
        For I = 0 To Config.Common.SIGS.Count - 1
            Form1.SIG_Codes.Rows.Add(Config.Common.SIGS(I).SIG, Config.Common.SIGS(I).Texte)
        Next
        SIG_Code_Change = False
        Add_SIG_Handlers()

        ' Prescripteurs
        Form1.Presc_FullName.Items.Clear()
        ' Each entry is shown as "Last, First" in the same order as Config.Common.Prescribers, so
        ' a list position is also an index into that collection.
        For I = 0 To Config.Common.Prescribers.Count - 1
            Form1.Presc_FullName.Items.Add(Config.Common.Prescribers(I).Prescriber_LastName & ", " & Config.Common.Prescribers(I).Prescriber_FirstName)
        Next


        ' With prescribers present, the first one is selected and the selection handler is called
        ' directly with Form1 as sender. With none, the remove button and the detail fields are
        ' disabled.
        If Config.Common.Prescribers.Count > 0 Then
            Enable_Prescriber_Fields(True)
            Form1.Presc_FullName.SelectedIndex = 0
            Presc_Fullname_SelectedIndexChanged(Form1, Nothing)
        Else
            Form1.Presc_RmvBtn.Enabled = False
            Enable_Prescriber_Fields(False)
        End If
        Form1.Presc_State_Format.SelectedIndex = Config.Common.Presc_State_Format
        Form1.Presc_View_Format.SelectedIndex = Config.Common.Presc_View_Format
        ' Cleared after the direct handler call above, so the prescriber flag is False whatever
        ' that call did to it.
        Prescribers_Info_Changed = False
        Form1.Dflt_ph_DEA.Text = Config.Common.Pharm_DEA
        Form1.Pharm_NPI.Text = Config.Common.Pharm_NPI
        ' A blank interface name selects the first entry. A name that is not in the list leaves
        ' the selection unchanged.
        If Config.Common.Interface_Name.Trim.Length > 0 Then
            Form1.interface_name.SelectedItem = Config.Common.Interface_Name
        Else
            Form1.interface_name.SelectedIndex = 0
        End If

        ' "MANUAL" maps to File_On_Demand, while "ON DEMAND" maps to Extract_File_On_Demand. Any
        ' other value selects automatic capture.
        If Config.Common.Extract_Manual_Pick = "AUTO" Then
            Form1.Auto_Capture.Checked = True
        ElseIf Config.Common.Extract_Manual_Pick = "MANUAL" Then
            Form1.File_On_Demand.Checked = True
        ElseIf Config.Common.Extract_Manual_Pick = "ON DEMAND" Then
            Form1.Extract_File_On_Demand.Checked = True
        ElseIf Config.Common.Extract_Manual_Pick = "TERMINAL" Then
            Form1.Terminal_Mode.Checked = True
        Else
            Form1.Auto_Capture.Checked = True
        End If
        Form1.Man_Int_Synchro.Checked = Config.Common.Man_Int_Main_Synchro
        Form1.Manual_Int_Log.Checked = Config.Common.Manual_Int_Log
        Form1.Always_Import.Checked = Config.Common.Always_Import
        Form1.PhServ_Dups.Checked = Config.Common.Interface_Dups

        Facility_Info_Changed = False
        Form1.Fac_ID.Items.Clear()
        ' With no facilities, the facility fields are disabled and nothing else in this block
        ' runs.
        If Config.Common.Facilities.Count = 0 Then
            Enable_Facility_Fields(False)
        Else
            Enable_Facility_Fields(True)
            For I = 0 To Config.Common.Facilities.Count - 1
                Form1.Fac_ID.Items.Add(Config.Common.Facilities(I).Facility_ID)
                ' A facility with an empty GUID gets a new one in memory. The modified entry
                ' replaces the old one at the same index with RemoveAt and Insert, so the count
                ' and order stay the same and the loop index stays valid.
                If Config.Common.Facilities(I).Facility_GUID = "" Then
                    Dim N As Facility_Struc = Config.Common.Facilities(I)
                    N.Facility_GUID = Guid.NewGuid.ToString
                    Config.Common.Facilities.RemoveAt(I)
                    Config.Common.Facilities.Insert(I, N)
                End If
            Next

        End If

        ' "-- Standard --" is always item 0. Each intake time name therefore sits one position
        ' after its index in Config.Common.Intake_Times.
        Form1.Facility_Intake_Times.Items.Clear()
        Form1.Facility_Intake_Times.Items.Add("-- Standard --")
        For I = 0 To Config.Common.Intake_Times.Count - 1
            Form1.Facility_Intake_Times.Items.Add(Config.Common.Intake_Times(I).Int_Name)
        Next

        ' Configuration names are read from CFG_MGR sorted by NAME. If the connection does not
        ' open, only "-- Standard --" is offered.
        Form1.Facility_Cfg.Items.Clear()
        Form1.Facility_Cfg.Items.Add("-- Standard --")
        Dim sql = New SQL_Cls.SQL_Connectors(1)
        If Common_Module.Common.OpenConnection2(sql.Conn, Common_Module.Common.Config_DataBase, True, False) Then
            sql.Cmd = sql.Conn.CreateCommand
            sql.Cmd.CommandText = "SELECT NAME from CFG_MGR order by NAME"
            sql.Rdr = sql.Cmd.ExecuteReader
            While sql.Rdr.Read
                Form1.Facility_Cfg.Items.Add(sql.Rdr(0))
            End While
            sql.Rdr.Close()
            sql.Conn.Close()
        End If
        sql.Dispose()
        If Form1.Facility_Cfg.Items.Count > 0 Then
            Form1.Facility_Cfg.SelectedIndex = 0
        End If


        ' Only the first facility's details are shown at load, and its ID is selected to match.
        If Config.Common.Facilities.Count > 0 Then
            Form1.Fac_ID.SelectedIndex = 0
            Form1.Facility_Name.Text = Config.Common.Facilities(0).Facility_name
            Form1.Facility_Adr1.Text = Config.Common.Facilities(0).Facility_Adr1
            Form1.Facility_Adr2.Text = Config.Common.Facilities(0).Facility_Adr2
            Form1.Facility_City.Text = Config.Common.Facilities(0).Facility_City
            Form1.Facility_State.Text = Config.Common.Facilities(0).Facility_State
            Form1.Facility_Zip.Text = Config.Common.Facilities(0).Facility_Zip
            Form1.Facility_Phone.Text = Config.Common.Facilities(0).Facility_Phone
            Form1.Facility_Intake_Times.SelectedItem = Config.Common.Facilities(0).Facility_Intake
            ' The main eMAR box is checked for any non-empty company code. At most one of the
            ' per-code boxes below is checked, and only when the code equals its single letter.
            Form1.Facility_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie <> ""
            Form1.ChartMeds_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie = "C"
            Form1.Zentaza_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie = "D"
            Form1.QuickMAR_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie = "Q"
            Form1.Cerner_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie = "R"
            Form1.ACC_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie = "A"
            Form1.AccuFlow_eMAR.Checked = Config.Common.Facilities(0).Facility_eMAR_Cie = "V"
            Form1.ACC_Path.Text = Config.Common.Facilities(0).Facility_eMAR_ACC_Path
            Form1.LTC_Code.Text = Config.Common.Facilities(0).Facility_GUID
            Form1.Facility_eMAR_Profile.Checked = Config.Common.Facilities(0).Facility_eMAR_Profile
            Form1.Facility_eMAR_Treatment.Checked = Config.Common.Facilities(0).Facility_eMAR_Treatment
            Form1.Facility_eMAR_Patient_Info.Checked = Config.Common.Facilities(0).Facility_eMAR_Patient_Info
            Form1.Fac_eMAR_2D.Checked = Config.Common.Facilities(0).Facility_eMAR_2D
            Form1.SmartCard.Checked = Config.Common.Facilities(0).Facility_Smart_Card
            ' The schedule and HOA groups appear only when both the 2D box and the "D" code box
            ' are checked.
            If Form1.Fac_eMAR_2D.Checked And Form1.Zentaza_eMAR.Checked Then
                Form1.Fac_Sched_GB.Visible = True
                Form1.Fac_EMAR_HOA_GB.Visible = True
                Show_Facility_Schedules(Config.Common.Facilities(0).Facility_Schedule)
                ' Each stored HOA time is appended to today's date and parsed exactly as
                ' "yyyy-MM-ddHH:mm". For example, "08:30" gives today at 08:30. A value not in
                ' exact HH:mm form makes ParseExact throw.
                Form1.eMAR_AM_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(0).eMAR_AM_HOA, "yyyy-MM-ddHH:mm", Nothing)
                Form1.eMAR_PM_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(0).eMAR_PM_HOA, "yyyy-MM-ddHH:mm", Nothing)
                Form1.eMAR_SP_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(0).eMAR_SP_HOA, "yyyy-MM-ddHH:mm", Nothing)
                Form1.eMAR_HS_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(0).eMAR_HS_HOA, "yyyy-MM-ddHH:mm", Nothing)

            Else
                Form1.Fac_Sched_GB.Visible = False
                Form1.Fac_EMAR_HOA_GB.Visible = False
            End If

            ' A date format of -1 means the facility uses the standard format: the standard button
            ' is checked, index 0 is shown and the combo box is locked. Any other value is used
            ' directly as the list index.
            If Config.Common.Facilities(0).Facility_Date_Format = -1 Then
                Form1.Fac_Date_Format_Std.Checked = True
                Form1.Fac_Date_Format.SelectedIndex = 0
                Form1.Fac_Date_Format.Enabled = False
            Else
                Form1.Fac_Date_Format.SelectedIndex = Config.Common.Facilities(0).Facility_Date_Format
                Form1.Fac_Date_Format.Enabled = True
            End If

            ' Repeats the intake lookup item by item, keeping the last exact match. With no match,
            ' the selection falls back to "-- Standard --".
            Dim Connue As Boolean = False
            For I = 0 To Form1.Facility_Intake_Times.Items.Count - 1
                If Form1.Facility_Intake_Times.Items(I) = Config.Common.Facilities(0).Facility_Intake Then
                    Form1.Facility_Intake_Times.SelectedIndex = I
                    Connue = True
                End If
            Next
            If Connue = False Then Form1.Facility_Intake_Times.SelectedItem = "-- Standard --"
            Connue = False
            ' The same match-or-fallback rule applies to the facility's custom set.
            For I = 0 To Form1.Facility_Custom_Set.Items.Count - 1
                If Form1.Facility_Custom_Set.Items(I) = Config.Common.Facilities(0).Facility_Custom_Set Then
                    Form1.Facility_Custom_Set.SelectedIndex = I
                    Connue = True
                End If
            Next
            If Connue = False Then Form1.Facility_Custom_Set.SelectedItem = "-- Standard --"

            Connue = False
            ' The same rule applies to the facility configuration. A name no longer present in
            ' CFG_MGR shows as "-- Standard --".
            For I = 0 To Form1.Facility_Cfg.Items.Count - 1
                If Form1.Facility_Cfg.Items(I) = Config.Common.Facilities(0).Facility_Config Then
                    Form1.Facility_Cfg.SelectedIndex = I
                    Connue = True
                End If
            Next
            If Connue = False Then Form1.Facility_Cfg.SelectedItem = "-- Standard --"

        End If

        ' Key holds the current license looked up for this machine's GUID.
        Key = Common_Module.Common.Get_Current_License(Machine_GUID)

        ' A stored port outside the control's range makes the assignment throw, and port 22 is
        ' shown instead, without a message.
        Try
            Form1.FTP_Port.Value = Config.Common.FTP_Port
        Catch ex As Exception
            Form1.FTP_Port.Value = 22
        End Try
        Form1.FTP_User.Text = Config.Common.FTP_User
        Form1.FTP_Password.Text = Config.Common.FTP_Password
        Form1.FTP_Log_Level.SelectedIndex = Config.Common.FTP_Log_Level

        ' The facility flag is cleared before the facility handlers below are called directly with
        ' Form1 as sender.
        Facility_Info_Changed = False
        Facility_ID_SelectedIndexChanged(Form1, Nothing)
        Facility_Name_TextChanged(Form1, Nothing)
        Intake_Name_SelectedIndexChanged(Form1, Nothing)

        ' Cleared after every direct handler call in this method, so Configuration_Change is False
        ' when loading ends, whatever those calls set.
        Configuration_Change = False

        ' The communication folder controls are shown only when the application's major version is
        ' 10 or higher.
        If My.Application.Info.Version.Major >= 10 Then
            Form1.Label50.Visible = True
            Form1.Comm_Folder.Visible = True
            Form1.Comm_Folder_Choose.Visible = True
            Form1.Comm_Folder_Clear.Visible = True
            Form1.Video_Comm_Folder.Visible = True
        Else
            Form1.Label50.Visible = False
            Form1.Comm_Folder.Visible = False
            Form1.Comm_Folder_Choose.Visible = False
            Form1.Comm_Folder_Clear.Visible = False
            Form1.Video_Comm_Folder.Visible = False
        End If

        ' Set_Buttons runs last, after every control has its loaded value and all the flags have
        ' been cleared.
        Set_Buttons()
    End Sub


End Module
