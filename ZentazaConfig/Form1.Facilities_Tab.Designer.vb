Partial Class Form1
    Inherits System.Windows.Forms.Form

    ' Page 5: facilities, their eMAR provider, delivery schedules and HOA times.
    Private Sub Layout_Facilities(p As FlowLayoutPanel)
        Me.Fac_ID = Cbo("Fac_ID", 200)
        Me.Fac_ID.DropDownStyle = ComboBoxStyle.DropDownList
        Me.New_Facility_Btn = Btn("New_Facility_Btn", "New")
        Me.Facility_Remove_Btn = Btn("Facility_Remove_Btn", "Remove")
        Row(p, "Facility ID", Me.Fac_ID, Me.New_Facility_Btn, Me.Facility_Remove_Btn)
        Me.Facility_Name = Txt("Facility_Name", 300)
        Row(p, "Name", Me.Facility_Name)
        Me.Facility_Adr1 = Txt("Facility_Adr1", 300)
        Row(p, "Address", Me.Facility_Adr1)
        Me.Facility_Adr2 = Txt("Facility_Adr2", 300)
        Row(p, "Address 2", Me.Facility_Adr2)
        Me.Facility_City = Txt("Facility_City", 200)
        Me.Facility_State = Txt("Facility_State", 50)
        Me.Facility_Zip = Txt("Facility_Zip", 80)
        Row(p, "City, State, Zip", Me.Facility_City, Me.Facility_State, Me.Facility_Zip)
        Me.Facility_Phone = Txt("Facility_Phone", 120)
        Row(p, "Phone", Me.Facility_Phone)

        Me.Fac_Settings_GB = New GroupBox With {.Name = "Fac_Settings_GB"}
        Me.Facility_Intake_Times = Cbo("Facility_Intake_Times", 160)
        Me.Facility_Custom_Set = Cbo("Facility_Custom_Set", 160)
        Me.Facility_Cfg = Cbo("Facility_Cfg", 160)
        Me.Fac_Date_Format_Std = Chk("Fac_Date_Format_Std", "Standard Date Format")
        Me.Fac_Date_Format = Cbo("Fac_Date_Format", 160)
        For Each c As ComboBox In {Me.Facility_Intake_Times, Me.Facility_Custom_Set, Me.Facility_Cfg, Me.Fac_Date_Format}
            c.DropDownStyle = ComboBoxStyle.DropDownList
        Next
        Box(p, Me.Fac_Settings_GB, "Intake Times, Print Set, Configuration, Date Format", Me.Facility_Intake_Times, Me.Facility_Custom_Set, Me.Facility_Cfg,
            Me.Fac_Date_Format_Std, Me.Fac_Date_Format)

        Me.Facility_eMAR = Chk("Facility_eMAR", "eMAR")
        Me.Fac_eMAR_2D = Chk("Fac_eMAR_2D", "2D Barcodes")
        Me.Video_2D_eMAR = Vid("Video_2D_eMAR")
        Me.SmartCard = Chk("SmartCard", "Smart Card")
        Row(p, "", Me.Facility_eMAR, Me.Fac_eMAR_2D, Me.Video_2D_eMAR, Me.SmartCard)
        Me.GB_eMAR_Cie = New GroupBox With {.Name = "GB_eMAR_Cie"}
        Me.ChartMeds_eMAR = Rad("ChartMeds_eMAR", "ChartMeds")
        Me.Zentaza_eMAR = Rad("Zentaza_eMAR", "Zentaza")
        Me.QM_Zentaza_eMAR = QM("QM_Zentaza_eMAR")
        Me.QuickMAR_eMAR = Rad("QuickMAR_eMAR", "QuickMAR")
        Me.Cerner_eMAR = Rad("Cerner_eMAR", "Cerner")
        Me.ACC_eMAR = Rad("ACC_eMAR", "ACC")
        Me.AccuFlow_eMAR = Rad("AccuFlow_eMAR", "AccuFlow")
        Box(p, Me.GB_eMAR_Cie, "eMAR Provider", Me.ChartMeds_eMAR, Me.Zentaza_eMAR, Me.QM_Zentaza_eMAR, Me.QuickMAR_eMAR, Me.Cerner_eMAR, Me.ACC_eMAR, Me.AccuFlow_eMAR)
        Me.ACC_PAth_Lbl = Lbl("ACC_PAth_Lbl", "ACC Path")
        Me.ACC_Path = Txt("ACC_Path", 300)
        Me.ACC_Path_Choose = Btn("ACC_Path_Choose", "...")
        Me.ACC_Path_Clear = Btn("ACC_Path_Clear", "Clear")
        Row(p, "", Me.ACC_PAth_Lbl, Me.ACC_Path, Me.ACC_Path_Choose, Me.ACC_Path_Clear)
        Me.Facility_eMAR_Profile = Chk("Facility_eMAR_Profile", "Profile")
        Me.Facility_eMAR_Treatment = Chk("Facility_eMAR_Treatment", "Treatment")
        Me.Facility_eMAR_Patient_Info = Chk("Facility_eMAR_Patient_Info", "Patient Info")
        Row(p, "", Me.Facility_eMAR_Profile, Me.Facility_eMAR_Treatment, Me.Facility_eMAR_Patient_Info)
        Me.Label124 = Lbl("Label124", "LTC Code")
        Me.LTC_Code = Txt("LTC_Code", 300)
        Me.LTC_Code.ReadOnly = True
        Me.Fac_Guid_CB_Btn = Btn("Fac_Guid_CB_Btn", "Copy")
        Me.eMail_LTC_Guid_Btn = Btn("eMail_LTC_Guid_Btn", "eMail")
        Row(p, "", Me.Label124, Me.LTC_Code, Me.Fac_Guid_CB_Btn, Me.eMail_LTC_Guid_Btn)

        Me.Fac_Sched_GB = New GroupBox With {.Name = "Fac_Sched_GB"}
        Dim s As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 3}
        Me.Sched1_Name = Lbl("Sched1_Name", "") : Me.Sched1_From = Lbl("Sched1_From", "") : Me.Sched1_To = Lbl("Sched1_To", "")
        Me.Sched2_Name = Lbl("Sched2_Name", "") : Me.Sched2_From = Lbl("Sched2_From", "") : Me.Sched2_To = Lbl("Sched2_To", "")
        Me.Sched3_Name = Lbl("Sched3_Name", "") : Me.Sched3_From = Lbl("Sched3_From", "") : Me.Sched3_To = Lbl("Sched3_To", "")
        Me.Sched4_Name = Lbl("Sched4_Name", "") : Me.Sched4_From = Lbl("Sched4_From", "") : Me.Sched4_To = Lbl("Sched4_To", "")
        Me.Sched5_Name = Lbl("Sched5_Name", "") : Me.Sched5_From = Lbl("Sched5_From", "") : Me.Sched5_To = Lbl("Sched5_To", "")
        s.Controls.AddRange(New Control() {Me.Sched1_Name, Me.Sched1_From, Me.Sched1_To, Me.Sched2_Name, Me.Sched2_From, Me.Sched2_To,
            Me.Sched3_Name, Me.Sched3_From, Me.Sched3_To, Me.Sched4_Name, Me.Sched4_From, Me.Sched4_To, Me.Sched5_Name, Me.Sched5_From, Me.Sched5_To})
        Box(p, Me.Fac_Sched_GB, "Facility Schedules", s)
        Me.Fac_EMAR_HOA_GB = New GroupBox With {.Name = "Fac_EMAR_HOA_GB"}
        Me.eMAR_AM_HOA = Tim("eMAR_AM_HOA", "HH:mm")
        Me.eMAR_PM_HOA = Tim("eMAR_PM_HOA", "HH:mm")
        Me.eMAR_SP_HOA = Tim("eMAR_SP_HOA", "HH:mm")
        Me.eMAR_HS_HOA = Tim("eMAR_HS_HOA", "HH:mm")
        Me.Adjust_HOA_to_Fac = Btn("Adjust_HOA_to_Fac", "Adjust to Facility Schedule")
        Box(p, Me.Fac_EMAR_HOA_GB, "eMAR HOA: Morning, Noon, Evening, Bedtime", Me.eMAR_AM_HOA, Me.eMAR_PM_HOA, Me.eMAR_SP_HOA, Me.eMAR_HS_HOA, Me.Adjust_HOA_to_Fac)
    End Sub
End Class
