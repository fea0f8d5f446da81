Partial Class Form1
    Inherits System.Windows.Forms.Form

    ' Page 4 holds TabControl2: the options common to all configurations. Its TCPIP page is
    ' removed and re-added by interface_name_SelectedIndexChanged.
    Private Sub Layout_Options()
        Dim p = Page(Me.TabControl2, New TabPage, "Interface_Tab", "Interface")
        Me.interface_name = Cbo("interface_name", 200, "Zentaza ( Default )", "Enterprise Rx", "Epic", "INTERX", "Liberty", "MicroMerchant",
            "NewLeaf", "OpusRx", "PacMed Generic with NDC", "PDX", "PharmacyRx", "Pharmaserv", "PharmNet", "PioneerRx", "QS/1", "QS/1 HL7",
            "QuickSCRIP", "RNA", "RX-30", "RxGenesys", "RxKey", "SharpRx", "SpeedScript", "Tag Software", "Win-Rx")
        Row(p, "Interface", Me.interface_name)
        Me.ExtractFileName = Txt("ExtractFileName", 350)
        Me.ExtractFileName.Enabled = False
        Me.ExtractFileDialog_Button = Btn("ExtractFileDialog_Button", "...")
        Me.Extract_CLear = Btn("Extract_CLear", "Clear")
        Row(p, "Extract File", Me.ExtractFileName, Me.ExtractFileDialog_Button, Me.Extract_CLear)
        Me.Auto_Capture = Rad("Auto_Capture", "Automatic Capture")
        Me.File_On_Demand = Rad("File_On_Demand", "Manually Select File")
        Me.Extract_File_On_Demand = Rad("Extract_File_On_Demand", "Fetch Extract File on Demand")
        Me.Terminal_Mode = Rad("Terminal_Mode", "Terminal")
        Me.QM_Auto_Capture = QM("QM_Auto_Capture")
        Me.Video_Extract_Mode = Vid("Video_Extract_Mode")
        Box(p, Nothing, "Extract Mode", Me.Auto_Capture, Me.File_On_Demand, Me.Extract_File_On_Demand, Me.Terminal_Mode, Me.QM_Auto_Capture, Me.Video_Extract_Mode)
        Me.Always_Import = Chk("Always_Import", "Always Import in Manual Interface")
        Me.QM_Manual_Always_Import = QM("QM_Manual_Always_Import")
        Me.PhServ_Dups = Chk("PhServ_Dups", "Allow Duplicates")
        Row(p, "", Me.Always_Import, Me.QM_Manual_Always_Import, Me.PhServ_Dups)
        Me.Man_Int_Synchro = Chk("Man_Int_Synchro", "Manual Interface Synchro")
        Me.QM_Manual_Synchro = QM("QM_Manual_Synchro")
        Me.Manual_Int_Log = Chk("Manual_Int_Log", "Manual Interface Logs")
        Me.Video_MI_Logs = Vid("Video_MI_Logs")
        Row(p, "", Me.Man_Int_Synchro, Me.QM_Manual_Synchro, Me.Manual_Int_Log, Me.Video_MI_Logs)
        Me.Label50 = Lbl("Label50", "Comm Folder")
        Me.Comm_Folder = Txt("Comm_Folder", 300)
        Me.Comm_Folder.Enabled = False
        Me.Comm_Folder_Choose = Btn("Comm_Folder_Choose", "...")
        Me.Comm_Folder_Clear = Btn("Comm_Folder_Clear", "Clear")
        Me.Video_Comm_Folder = Vid("Video_Comm_Folder")
        Row(p, "", Me.Label50, Me.Comm_Folder, Me.Comm_Folder_Choose, Me.Comm_Folder_Clear, Me.Video_Comm_Folder)
        Me.Patient_Photo_Dir = Txt("Patient_Photo_Dir", 300)
        Me.Patient_Photo_Button = Btn("Patient_Photo_Button", "...")
        Me.Photo_Clear = Btn("Photo_Clear", "Clear")
        Row(p, "Patient Photos", Me.Patient_Photo_Dir, Me.Patient_Photo_Button, Me.Photo_Clear)
        Me.USE_Ptl = Chk("USE_Ptl", "Use Pick to Light")
        Row(p, "", Me.USE_Ptl)

        Me.TCPIP = New TabPage
        p = Page(Me.TabControl2, Me.TCPIP, "TCPIP", "TCP/IP")
        Me.FTP_Port = Num("FTP_Port", 0, 65535)
        Me.FTP_Port.Width = 80
        Row(p, "Port", Me.FTP_Port)
        Me.FTP_User = Txt("FTP_User", 150)
        Row(p, "User", Me.FTP_User)
        Me.FTP_Password = Txt("FTP_Password", 150)
        Me.FTP_Password.UseSystemPasswordChar = True
        Row(p, "Password", Me.FTP_Password)
        Me.FTP_Log_Level = Cbo("FTP_Log_Level", 120, "None", "Errors", "Information", "Debug")
        Row(p, "Log Level", Me.FTP_Log_Level)

        p = Page(Me.TabControl2, New TabPage, "Backup_Tab", "Backup")
        Me.Backup_Check = Chk("Backup_Check", "Automatic Backups")
        Me.Video_Backup = Vid("Video_Backup")
        Row(p, "", Me.Backup_Check, Me.Video_Backup)
        Me.Backup_GroupBox = New GroupBox With {.Name = "Backup_GroupBox"}
        Me.Backup_Frequency = Cbo("Backup_Frequency", 120, "Choose one ....", "Every Day", "Every Week", "Every Month")
        Me.Backup_Day = Cbo("Backup_Day", 110, "Choose one ....", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday")
        Me.Backup_Month = Cbo("Backup_Month", 110, "Choose one ....", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15",
            "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31")
        Me.Backup_Time = Tim("Backup_Time", "HH:mm")
        Me.Backup_Folder = Txt("Backup_Folder", 260)
        Me.Backup_Folder.Enabled = False
        Me.Backup_Folder_Select = Btn("Backup_Folder_Select", "...")
        Me.Backup_Folder_Clear = Btn("Backup_Folder_Clear", "Clear")
        Me.Backup_Copies = Num("Backup_Copies", 1, 99)
        Box(p, Me.Backup_GroupBox, "Frequency, Day, Time, Folder, Copies", Me.Backup_Frequency, Me.Backup_Day, Me.Backup_Month, Me.Backup_Time,
            Me.Backup_Folder, Me.Backup_Folder_Select, Me.Backup_Folder_Clear, Me.Backup_Copies)
        Me.Backup_DrugDB = Chk("Backup_DrugDB", "Backup Drug Database")
        Me.Pill_Photo_Backup = Chk("Pill_Photo_Backup", "Backup Pill Photos")
        Me.Archive_Backup = Chk("Archive_Backup", "Backup Archive")
        Row(p, "", Me.Backup_DrugDB, Me.Pill_Photo_Backup, Me.Archive_Backup)
        Me.Backup_HIstory = Cbo("Backup_HIstory", 350)
        Me.Backup_HIstory.DropDownStyle = ComboBoxStyle.DropDownList
        Me.History_Details = Btn("History_Details", "Details")
        Row(p, "History", Me.Backup_HIstory, Me.History_Details)
        Me.Reprint_Retention = Num("Reprint_Retention", 7, 92)
        Me.QM_Retention = QM("QM_Retention")
        Row(p, "Reprint Retention (days)", Me.Reprint_Retention, Me.QM_Retention)
        Me.Archive_Period = Cbo("Archive_Period", 100, "6 Months", "1 Year", "2 Years", "3 Years", "4 Years", "5 Years", "10 Years")
        Me.QM_Archive = QM("QM_Archive")
        Row(p, "Archive Period", Me.Archive_Period, Me.QM_Archive)

        Me.Pill_Photos_Tab = New TabPage
        p = Page(Me.TabControl2, Me.Pill_Photos_Tab, "Pill_Photos_Tab", "Pill Photos")
        Me.Use_Pill_Photos = Chk("Use_Pill_Photos", "Use Pill Photos")
        Row(p, "", Me.Use_Pill_Photos)
        Me.Pill_Photos_GB = New GroupBox With {.Name = "Pill_Photos_GB"}
        Me.Photos_WebCam = Chk("Photos_WebCam", "Photos from WebCam")
        Me.Photo_Coverage = Lbl("Photo_Coverage", "")
        Box(p, Me.Pill_Photos_GB, "Pill Photos", Me.Photos_WebCam, Me.Photo_Coverage)

        p = Page(Me.TabControl2, New TabPage, "Language_Tab", "Languages")
        Me.DGV_Language = New DataGridView With {.Name = "DGV_Language", .Size = New Size(900, 300), .AllowUserToAddRows = False}
        Me.ABBREV = New DataGridViewTextBoxColumn With {.Name = "ABBREV", .HeaderText = "Abbrev"}
        Me.Language = New DataGridViewTextBoxColumn With {.Name = "Language", .HeaderText = "Language"}
        Me.AM_Long = New DataGridViewTextBoxColumn With {.Name = "AM_Long", .HeaderText = "Morning"}
        Me.PM_Long = New DataGridViewTextBoxColumn With {.Name = "PM_Long", .HeaderText = "Noon"}
        Me.SP_Long = New DataGridViewTextBoxColumn With {.Name = "SP_Long", .HeaderText = "Evening"}
        Me.HS_LonG = New DataGridViewTextBoxColumn With {.Name = "HS_LonG", .HeaderText = "Bedtime"}
        Me.PRN_Text = New DataGridViewTextBoxColumn With {.Name = "PRN_Text", .HeaderText = "PRN"}
        Me.UnUsed = New DataGridViewTextBoxColumn With {.Name = "UnUsed", .HeaderText = "Unused"}
        Me.DGV_Language.Columns.AddRange(New DataGridViewColumn() {Me.ABBREV, Me.Language, Me.AM_Long, Me.PM_Long, Me.SP_Long, Me.HS_LonG, Me.PRN_Text, Me.UnUsed})
        p.Controls.Add(Me.DGV_Language)
        Me.Add_Language = Btn("Add_Language", "Add Language ...")
        Me.Validate_Yandex = Btn("Validate_Yandex", "Test Translation")
        Me.Video_Language = Vid("Video_Language")
        Row(p, "", Me.Add_Language, Me.Validate_Yandex, Me.Video_Language)

        p = Page(Me.TabControl2, New TabPage, "Drug_Forms_Tab", "Drug Forms")
        Me.Drug_Forms_DGV = New DataGridView With {.Name = "Drug_Forms_DGV", .Size = New Size(500, 300)}
        Me.DataGridViewTextBoxColumn3 = New DataGridViewCheckBoxColumn With {.Name = "DataGridViewTextBoxColumn3", .HeaderText = "In Pack"}
        Me.DataGridViewTextBoxColumn4 = New DataGridViewTextBoxColumn With {.Name = "DataGridViewTextBoxColumn4", .HeaderText = "Form"}
        Me.DataGridViewTextBoxColumn5 = New DataGridViewTextBoxColumn With {.Name = "DataGridViewTextBoxColumn5", .HeaderText = "Description", .Width = 200}
        Me.Drug_Forms_DGV.Columns.AddRange(New DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        p.Controls.Add(Me.Drug_Forms_DGV)
        Me.Video_Drug_Forms = Vid("Video_Drug_Forms")
        Row(p, "", Me.Video_Drug_Forms)

        p = Page(Me.TabControl2, New TabPage, "Intake_Tab", "Intake Times")
        Me.Intake_Name = Cbo("Intake_Name", 200)
        Me.Intake_Name.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Default_Intake = Lbl("Default_Intake", "")
        Me.New_Intake_Button = Btn("New_Intake_Button", "New")
        Me.Update_Intake_Btn = Btn("Update_Intake_Btn", "Update")
        Me.Remove_Intake = Btn("Remove_Intake", "Remove")
        Row(p, "Intake Times", Me.Intake_Name, Me.Default_Intake, Me.New_Intake_Button, Me.Update_Intake_Btn, Me.Remove_Intake)
        Me.Intake_Color_Set = Lbl("Intake_Color_Set", "")
        Row(p, "Color Set", Me.Intake_Color_Set)
        Me.AM_Start = Lbl("AM_Start", "") : Me.AM_SD = Lbl("AM_SD", "") : Me.AM_LD = Lbl("AM_LD", "")
        Row(p, "Morning: start, short, long", Me.AM_Start, Me.AM_SD, Me.AM_LD)
        Me.PM_Start = Lbl("PM_Start", "") : Me.PM_SD = Lbl("PM_SD", "") : Me.PM_LD = Lbl("PM_LD", "")
        Row(p, "Noon: start, short, long", Me.PM_Start, Me.PM_SD, Me.PM_LD)
        Me.Ev_Start = Lbl("Ev_Start", "") : Me.SP_SD = Lbl("SP_SD", "") : Me.SP_LD = Lbl("SP_LD", "")
        Row(p, "Evening: start, short, long", Me.Ev_Start, Me.SP_SD, Me.SP_LD)
        Me.Bed_Start = Lbl("Bed_Start", "") : Me.HS_SD = Lbl("HS_SD", "") : Me.HS_LD = Lbl("HS_LD", "")
        Row(p, "Bedtime: start, short, long", Me.Bed_Start, Me.HS_SD, Me.HS_LD)
    End Sub
End Class
