<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PatientInfo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Lbl_LastNameTextBox = New System.Windows.Forms.Label()
        Me.LastNameTextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_FirstNameTextBox = New System.Windows.Forms.Label()
        Me.FirstNameTextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_BirthNameTextBox = New System.Windows.Forms.Label()
        Me.BirthNameTextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_FileIdTextBox = New System.Windows.Forms.Label()
        Me.FileIdTextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_BirthDateDateTimePicker = New System.Windows.Forms.Label()
        Me.BirthDateDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.Lbl_Sex_CB = New System.Windows.Forms.Label()
        Me.Sex_CB = New System.Windows.Forms.ComboBox()
        Me.Lbl_Adress1TxtBox = New System.Windows.Forms.Label()
        Me.Adress1TxtBox = New System.Windows.Forms.TextBox()
        Me.Lbl_Adress2TextBox = New System.Windows.Forms.Label()
        Me.Adress2TextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_City_TextBox = New System.Windows.Forms.Label()
        Me.City_TextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_State_TextBox = New System.Windows.Forms.Label()
        Me.State_TextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_ZipCode_TextBox = New System.Windows.Forms.Label()
        Me.ZipCode_TextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_phone_TextBox = New System.Windows.Forms.Label()
        Me.phone_TextBox = New System.Windows.Forms.TextBox()
        Me.Lbl_Fac_ID = New System.Windows.Forms.Label()
        Me.Fac_ID = New System.Windows.Forms.ComboBox()
        Me.Lbl_Location_Txt = New System.Windows.Forms.Label()
        Me.Location_Txt = New System.Windows.Forms.TextBox()
        Me.Lbl_Language_Box = New System.Windows.Forms.Label()
        Me.Language_Box = New System.Windows.Forms.ComboBox()
        Me.Lbl_Patient_Doctor = New System.Windows.Forms.Label()
        Me.Patient_Doctor = New System.Windows.Forms.TextBox()
        Me.Lbl_Patient_Dr_ID = New System.Windows.Forms.Label()
        Me.Patient_Dr_ID = New System.Windows.Forms.TextBox()
        Me.Lbl_Config_List = New System.Windows.Forms.Label()
        Me.Config_List = New System.Windows.Forms.ComboBox()
        Me.Lbl_Custom_Set = New System.Windows.Forms.Label()
        Me.Custom_Set = New System.Windows.Forms.ComboBox()
        Me.Lbl_FAC_MI = New System.Windows.Forms.Label()
        Me.FAC_MI = New System.Windows.Forms.TextBox()
        Me.Lbl_Next_Due_Date = New System.Windows.Forms.Label()
        Me.Next_Due_Date = New System.Windows.Forms.TextBox()
        Me.Facility_Clear = New System.Windows.Forms.Button()
        Me.Modify_CalDate = New System.Windows.Forms.Button()
        Me.Intake_Times_Lbl = New System.Windows.Forms.Label()
        Me.Intake_Times = New System.Windows.Forms.ComboBox()
        Me.Mult_Intake_Times = New System.Windows.Forms.Label()
        Me.Int_Time_Cust = New System.Windows.Forms.Button()
        Me.AM_Received = New System.Windows.Forms.Label()
        Me.PM_Received = New System.Windows.Forms.Label()
        Me.SP_Received = New System.Windows.Forms.Label()
        Me.HS_Received = New System.Windows.Forms.Label()
        Me.Picture = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Import_Freeze = New System.Windows.Forms.CheckBox()
        Me.Extra_Info = New System.Windows.Forms.Button()
        Me.Lbl_Allergies = New System.Windows.Forms.Label()
        Me.Allergies = New System.Windows.Forms.TextBox()
        Me.Lbl_Diagnosis = New System.Windows.Forms.Label()
        Me.Diagnosis = New System.Windows.Forms.TextBox()
        Me.Lbl_Other_Info = New System.Windows.Forms.Label()
        Me.Other_Info = New System.Windows.Forms.TextBox()
        Me.Lbl_Patient_Comment = New System.Windows.Forms.Label()
        Me.Patient_Comment = New System.Windows.Forms.TextBox()
        Me.Med_Status = New System.Windows.Forms.ComboBox()
        Me.Med_No_CB = New System.Windows.Forms.CheckBox()
        Me.Only_Show_Zentaza_Meds = New System.Windows.Forms.CheckBox()
        Me.Show_Meds_Grid = New System.Windows.Forms.Button()
        Me.Med_GridView = New System.Windows.Forms.DataGridView()
        Me.NewMEd_Button = New System.Windows.Forms.Button()
        Me.Del_Med_Button = New System.Windows.Forms.Button()
        Me.Printall_Btn = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HoldMedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ClearPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspendLayout()
        Me.Lbl_LastNameTextBox.Name = "Lbl_LastNameTextBox"
        Me.Lbl_LastNameTextBox.Location = New System.Drawing.Point(12, 15)
        Me.Lbl_LastNameTextBox.Text = "Last Name"
        Me.Lbl_LastNameTextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_LastNameTextBox)
        Me.LastNameTextBox.Name = "LastNameTextBox"
        Me.LastNameTextBox.Location = New System.Drawing.Point(100, 12)
        Me.LastNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.LastNameTextBox)
        Me.Lbl_FirstNameTextBox.Name = "Lbl_FirstNameTextBox"
        Me.Lbl_FirstNameTextBox.Location = New System.Drawing.Point(12, 41)
        Me.Lbl_FirstNameTextBox.Text = "First Name"
        Me.Lbl_FirstNameTextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_FirstNameTextBox)
        Me.FirstNameTextBox.Name = "FirstNameTextBox"
        Me.FirstNameTextBox.Location = New System.Drawing.Point(100, 38)
        Me.FirstNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.FirstNameTextBox)
        Me.Lbl_BirthNameTextBox.Name = "Lbl_BirthNameTextBox"
        Me.Lbl_BirthNameTextBox.Location = New System.Drawing.Point(12, 67)
        Me.Lbl_BirthNameTextBox.Text = "Birth Name"
        Me.Lbl_BirthNameTextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_BirthNameTextBox)
        Me.BirthNameTextBox.Name = "BirthNameTextBox"
        Me.BirthNameTextBox.Location = New System.Drawing.Point(100, 64)
        Me.BirthNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.BirthNameTextBox)
        Me.Lbl_FileIdTextBox.Name = "Lbl_FileIdTextBox"
        Me.Lbl_FileIdTextBox.Location = New System.Drawing.Point(12, 93)
        Me.Lbl_FileIdTextBox.Text = "ID #"
        Me.Lbl_FileIdTextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_FileIdTextBox)
        Me.FileIdTextBox.Name = "FileIdTextBox"
        Me.FileIdTextBox.Location = New System.Drawing.Point(100, 90)
        Me.FileIdTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.FileIdTextBox)
        Me.Lbl_BirthDateDateTimePicker.Name = "Lbl_BirthDateDateTimePicker"
        Me.Lbl_BirthDateDateTimePicker.Location = New System.Drawing.Point(12, 119)
        Me.Lbl_BirthDateDateTimePicker.Text = "Birth Date"
        Me.Lbl_BirthDateDateTimePicker.AutoSize = True
        Me.Controls.Add(Me.Lbl_BirthDateDateTimePicker)
        Me.BirthDateDateTimePicker.Name = "BirthDateDateTimePicker"
        Me.BirthDateDateTimePicker.Location = New System.Drawing.Point(100, 116)
        Me.BirthDateDateTimePicker.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.BirthDateDateTimePicker)
        Me.Lbl_Sex_CB.Name = "Lbl_Sex_CB"
        Me.Lbl_Sex_CB.Location = New System.Drawing.Point(12, 145)
        Me.Lbl_Sex_CB.Text = "Gender"
        Me.Lbl_Sex_CB.AutoSize = True
        Me.Controls.Add(Me.Lbl_Sex_CB)
        Me.Sex_CB.Name = "Sex_CB"
        Me.Sex_CB.Location = New System.Drawing.Point(100, 142)
        Me.Sex_CB.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.Sex_CB)
        Me.Lbl_Adress1TxtBox.Name = "Lbl_Adress1TxtBox"
        Me.Lbl_Adress1TxtBox.Location = New System.Drawing.Point(12, 171)
        Me.Lbl_Adress1TxtBox.Text = "Address 1"
        Me.Lbl_Adress1TxtBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_Adress1TxtBox)
        Me.Adress1TxtBox.Name = "Adress1TxtBox"
        Me.Adress1TxtBox.Location = New System.Drawing.Point(100, 168)
        Me.Adress1TxtBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.Adress1TxtBox)
        Me.Lbl_Adress2TextBox.Name = "Lbl_Adress2TextBox"
        Me.Lbl_Adress2TextBox.Location = New System.Drawing.Point(12, 197)
        Me.Lbl_Adress2TextBox.Text = "Address 2"
        Me.Lbl_Adress2TextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_Adress2TextBox)
        Me.Adress2TextBox.Name = "Adress2TextBox"
        Me.Adress2TextBox.Location = New System.Drawing.Point(100, 194)
        Me.Adress2TextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.Adress2TextBox)
        Me.Lbl_City_TextBox.Name = "Lbl_City_TextBox"
        Me.Lbl_City_TextBox.Location = New System.Drawing.Point(12, 223)
        Me.Lbl_City_TextBox.Text = "City"
        Me.Lbl_City_TextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_City_TextBox)
        Me.City_TextBox.Name = "City_TextBox"
        Me.City_TextBox.Location = New System.Drawing.Point(100, 220)
        Me.City_TextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.City_TextBox)
        Me.Lbl_State_TextBox.Name = "Lbl_State_TextBox"
        Me.Lbl_State_TextBox.Location = New System.Drawing.Point(12, 249)
        Me.Lbl_State_TextBox.Text = "State"
        Me.Lbl_State_TextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_State_TextBox)
        Me.State_TextBox.Name = "State_TextBox"
        Me.State_TextBox.Location = New System.Drawing.Point(100, 246)
        Me.State_TextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.State_TextBox)
        Me.Lbl_ZipCode_TextBox.Name = "Lbl_ZipCode_TextBox"
        Me.Lbl_ZipCode_TextBox.Location = New System.Drawing.Point(12, 275)
        Me.Lbl_ZipCode_TextBox.Text = "Zip"
        Me.Lbl_ZipCode_TextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_ZipCode_TextBox)
        Me.ZipCode_TextBox.Name = "ZipCode_TextBox"
        Me.ZipCode_TextBox.Location = New System.Drawing.Point(100, 272)
        Me.ZipCode_TextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.ZipCode_TextBox)
        Me.Lbl_phone_TextBox.Name = "Lbl_phone_TextBox"
        Me.Lbl_phone_TextBox.Location = New System.Drawing.Point(12, 301)
        Me.Lbl_phone_TextBox.Text = "Phone"
        Me.Lbl_phone_TextBox.AutoSize = True
        Me.Controls.Add(Me.Lbl_phone_TextBox)
        Me.phone_TextBox.Name = "phone_TextBox"
        Me.phone_TextBox.Location = New System.Drawing.Point(100, 298)
        Me.phone_TextBox.Size = New System.Drawing.Size(200, 20)
        Me.Controls.Add(Me.phone_TextBox)
        Me.Lbl_Fac_ID.Name = "Lbl_Fac_ID"
        Me.Lbl_Fac_ID.Location = New System.Drawing.Point(320, 15)
        Me.Lbl_Fac_ID.Text = "Facility"
        Me.Lbl_Fac_ID.AutoSize = True
        Me.Controls.Add(Me.Lbl_Fac_ID)
        Me.Fac_ID.Name = "Fac_ID"
        Me.Fac_ID.Location = New System.Drawing.Point(410, 12)
        Me.Fac_ID.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Fac_ID)
        Me.Lbl_Location_Txt.Name = "Lbl_Location_Txt"
        Me.Lbl_Location_Txt.Location = New System.Drawing.Point(320, 41)
        Me.Lbl_Location_Txt.Text = "Location"
        Me.Lbl_Location_Txt.AutoSize = True
        Me.Controls.Add(Me.Lbl_Location_Txt)
        Me.Location_Txt.Name = "Location_Txt"
        Me.Location_Txt.Location = New System.Drawing.Point(410, 38)
        Me.Location_Txt.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Location_Txt)
        Me.Lbl_Language_Box.Name = "Lbl_Language_Box"
        Me.Lbl_Language_Box.Location = New System.Drawing.Point(320, 67)
        Me.Lbl_Language_Box.Text = "Language"
        Me.Lbl_Language_Box.AutoSize = True
        Me.Controls.Add(Me.Lbl_Language_Box)
        Me.Language_Box.Name = "Language_Box"
        Me.Language_Box.Location = New System.Drawing.Point(410, 64)
        Me.Language_Box.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Language_Box)
        Me.Lbl_Patient_Doctor.Name = "Lbl_Patient_Doctor"
        Me.Lbl_Patient_Doctor.Location = New System.Drawing.Point(320, 93)
        Me.Lbl_Patient_Doctor.Text = "Doctor"
        Me.Lbl_Patient_Doctor.AutoSize = True
        Me.Controls.Add(Me.Lbl_Patient_Doctor)
        Me.Patient_Doctor.Name = "Patient_Doctor"
        Me.Patient_Doctor.Location = New System.Drawing.Point(410, 90)
        Me.Patient_Doctor.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Patient_Doctor)
        Me.Lbl_Patient_Dr_ID.Name = "Lbl_Patient_Dr_ID"
        Me.Lbl_Patient_Dr_ID.Location = New System.Drawing.Point(320, 119)
        Me.Lbl_Patient_Dr_ID.Text = "Doctor ID"
        Me.Lbl_Patient_Dr_ID.AutoSize = True
        Me.Controls.Add(Me.Lbl_Patient_Dr_ID)
        Me.Patient_Dr_ID.Name = "Patient_Dr_ID"
        Me.Patient_Dr_ID.Location = New System.Drawing.Point(410, 116)
        Me.Patient_Dr_ID.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Patient_Dr_ID)
        Me.Lbl_Config_List.Name = "Lbl_Config_List"
        Me.Lbl_Config_List.Location = New System.Drawing.Point(320, 145)
        Me.Lbl_Config_List.Text = "Configuration"
        Me.Lbl_Config_List.AutoSize = True
        Me.Controls.Add(Me.Lbl_Config_List)
        Me.Config_List.Name = "Config_List"
        Me.Config_List.Location = New System.Drawing.Point(410, 142)
        Me.Config_List.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Config_List)
        Me.Lbl_Custom_Set.Name = "Lbl_Custom_Set"
        Me.Lbl_Custom_Set.Location = New System.Drawing.Point(320, 171)
        Me.Lbl_Custom_Set.Text = "Custom Set"
        Me.Lbl_Custom_Set.AutoSize = True
        Me.Controls.Add(Me.Lbl_Custom_Set)
        Me.Custom_Set.Name = "Custom_Set"
        Me.Custom_Set.Location = New System.Drawing.Point(410, 168)
        Me.Custom_Set.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Custom_Set)
        Me.Lbl_FAC_MI.Name = "Lbl_FAC_MI"
        Me.Lbl_FAC_MI.Location = New System.Drawing.Point(320, 197)
        Me.Lbl_FAC_MI.Text = "Fac. MI"
        Me.Lbl_FAC_MI.AutoSize = True
        Me.Controls.Add(Me.Lbl_FAC_MI)
        Me.FAC_MI.Name = "FAC_MI"
        Me.FAC_MI.Location = New System.Drawing.Point(410, 194)
        Me.FAC_MI.Size = New System.Drawing.Size(40, 20)
        Me.Controls.Add(Me.FAC_MI)
        Me.Lbl_Next_Due_Date.Name = "Lbl_Next_Due_Date"
        Me.Lbl_Next_Due_Date.Location = New System.Drawing.Point(320, 223)
        Me.Lbl_Next_Due_Date.Text = "Next Due Date"
        Me.Lbl_Next_Due_Date.AutoSize = True
        Me.Controls.Add(Me.Lbl_Next_Due_Date)
        Me.Next_Due_Date.Name = "Next_Due_Date"
        Me.Next_Due_Date.Location = New System.Drawing.Point(410, 220)
        Me.Next_Due_Date.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Next_Due_Date)
        Me.Facility_Clear.Name = "Facility_Clear"
        Me.Facility_Clear.Location = New System.Drawing.Point(565, 12)
        Me.Facility_Clear.Size = New System.Drawing.Size(50, 22)
        Me.Facility_Clear.Text = "Clear"
        Me.Controls.Add(Me.Facility_Clear)
        Me.Modify_CalDate.Name = "Modify_CalDate"
        Me.Modify_CalDate.Location = New System.Drawing.Point(565, 220)
        Me.Modify_CalDate.Size = New System.Drawing.Size(60, 22)
        Me.Modify_CalDate.Text = "Modify"
        Me.Controls.Add(Me.Modify_CalDate)
        Me.Intake_Times_Lbl.Name = "Intake_Times_Lbl"
        Me.Intake_Times_Lbl.Location = New System.Drawing.Point(320, 249)
        Me.Intake_Times_Lbl.Text = "Intake Times"
        Me.Intake_Times_Lbl.AutoSize = True
        Me.Controls.Add(Me.Intake_Times_Lbl)
        Me.Intake_Times.Name = "Intake_Times"
        Me.Intake_Times.Location = New System.Drawing.Point(410, 246)
        Me.Intake_Times.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Intake_Times)
        Me.Mult_Intake_Times.Name = "Mult_Intake_Times"
        Me.Mult_Intake_Times.Location = New System.Drawing.Point(410, 249)
        Me.Mult_Intake_Times.Text = "Multiple Intake Times"
        Me.Mult_Intake_Times.AutoSize = True
        Me.Controls.Add(Me.Mult_Intake_Times)
        Me.Int_Time_Cust.Name = "Int_Time_Cust"
        Me.Int_Time_Cust.Location = New System.Drawing.Point(565, 246)
        Me.Int_Time_Cust.Size = New System.Drawing.Size(60, 22)
        Me.Int_Time_Cust.Text = "Groups"
        Me.Controls.Add(Me.Int_Time_Cust)
        Me.AM_Received.Name = "AM_Received"
        Me.AM_Received.Location = New System.Drawing.Point(320, 275)
        Me.AM_Received.Text = ""
        Me.AM_Received.AutoSize = True
        Me.Controls.Add(Me.AM_Received)
        Me.PM_Received.Name = "PM_Received"
        Me.PM_Received.Location = New System.Drawing.Point(390, 275)
        Me.PM_Received.Text = ""
        Me.PM_Received.AutoSize = True
        Me.Controls.Add(Me.PM_Received)
        Me.SP_Received.Name = "SP_Received"
        Me.SP_Received.Location = New System.Drawing.Point(460, 275)
        Me.SP_Received.Text = ""
        Me.SP_Received.AutoSize = True
        Me.Controls.Add(Me.SP_Received)
        Me.HS_Received.Name = "HS_Received"
        Me.HS_Received.Location = New System.Drawing.Point(530, 275)
        Me.HS_Received.Text = ""
        Me.HS_Received.AutoSize = True
        Me.Controls.Add(Me.HS_Received)
        Me.Picture.Name = "Picture"
        Me.Picture.Location = New System.Drawing.Point(640, 12)
        Me.Picture.Size = New System.Drawing.Size(110, 120)
        Me.Controls.Add(Me.Picture)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Location = New System.Drawing.Point(760, 12)
        Me.PictureBox1.Size = New System.Drawing.Size(100, 120)
        Me.Controls.Add(Me.PictureBox1)
        Me.Import_Freeze.Name = "Import_Freeze"
        Me.Import_Freeze.Location = New System.Drawing.Point(640, 140)
        Me.Import_Freeze.Text = "Freeze Import"
        Me.Import_Freeze.AutoSize = True
        Me.Controls.Add(Me.Import_Freeze)
        Me.Extra_Info.Name = "Extra_Info"
        Me.Extra_Info.Location = New System.Drawing.Point(640, 165)
        Me.Extra_Info.Size = New System.Drawing.Size(110, 23)
        Me.Extra_Info.Text = "Additional Info"
        Me.Controls.Add(Me.Extra_Info)
        Me.Lbl_Allergies.Name = "Lbl_Allergies"
        Me.Lbl_Allergies.Location = New System.Drawing.Point(12, 333)
        Me.Lbl_Allergies.Text = "Allergies"
        Me.Lbl_Allergies.AutoSize = True
        Me.Controls.Add(Me.Lbl_Allergies)
        Me.Allergies.Name = "Allergies"
        Me.Allergies.Location = New System.Drawing.Point(100, 330)
        Me.Allergies.Size = New System.Drawing.Size(425, 20)
        Me.Controls.Add(Me.Allergies)
        Me.Lbl_Diagnosis.Name = "Lbl_Diagnosis"
        Me.Lbl_Diagnosis.Location = New System.Drawing.Point(12, 359)
        Me.Lbl_Diagnosis.Text = "Diagnosis"
        Me.Lbl_Diagnosis.AutoSize = True
        Me.Controls.Add(Me.Lbl_Diagnosis)
        Me.Diagnosis.Name = "Diagnosis"
        Me.Diagnosis.Location = New System.Drawing.Point(100, 356)
        Me.Diagnosis.Size = New System.Drawing.Size(425, 20)
        Me.Controls.Add(Me.Diagnosis)
        Me.Lbl_Other_Info.Name = "Lbl_Other_Info"
        Me.Lbl_Other_Info.Location = New System.Drawing.Point(12, 385)
        Me.Lbl_Other_Info.Text = "Other Info"
        Me.Lbl_Other_Info.AutoSize = True
        Me.Controls.Add(Me.Lbl_Other_Info)
        Me.Other_Info.Name = "Other_Info"
        Me.Other_Info.Location = New System.Drawing.Point(100, 382)
        Me.Other_Info.Size = New System.Drawing.Size(425, 20)
        Me.Controls.Add(Me.Other_Info)
        Me.Lbl_Patient_Comment.Name = "Lbl_Patient_Comment"
        Me.Lbl_Patient_Comment.Location = New System.Drawing.Point(12, 411)
        Me.Lbl_Patient_Comment.Text = "Comment"
        Me.Lbl_Patient_Comment.AutoSize = True
        Me.Controls.Add(Me.Lbl_Patient_Comment)
        Me.Patient_Comment.Name = "Patient_Comment"
        Me.Patient_Comment.Location = New System.Drawing.Point(100, 408)
        Me.Patient_Comment.Size = New System.Drawing.Size(425, 20)
        Me.Controls.Add(Me.Patient_Comment)
        Me.Med_Status.Name = "Med_Status"
        Me.Med_Status.Location = New System.Drawing.Point(12, 440)
        Me.Med_Status.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.Med_Status)
        Me.Med_No_CB.Name = "Med_No_CB"
        Me.Med_No_CB.Location = New System.Drawing.Point(170, 442)
        Me.Med_No_CB.Text = "Med #"
        Me.Med_No_CB.AutoSize = True
        Me.Controls.Add(Me.Med_No_CB)
        Me.Only_Show_Zentaza_Meds.Name = "Only_Show_Zentaza_Meds"
        Me.Only_Show_Zentaza_Meds.Location = New System.Drawing.Point(240, 442)
        Me.Only_Show_Zentaza_Meds.Text = "Only show blister meds"
        Me.Only_Show_Zentaza_Meds.AutoSize = True
        Me.Controls.Add(Me.Only_Show_Zentaza_Meds)
        Me.Show_Meds_Grid.Name = "Show_Meds_Grid"
        Me.Show_Meds_Grid.Location = New System.Drawing.Point(420, 438)
        Me.Show_Meds_Grid.Size = New System.Drawing.Size(100, 23)
        Me.Show_Meds_Grid.Text = "Schedule View"
        Me.Controls.Add(Me.Show_Meds_Grid)
        Me.Med_GridView.Name = "Med_GridView"
        Me.Med_GridView.Location = New System.Drawing.Point(12, 468)
        Me.Med_GridView.Size = New System.Drawing.Size(812, 150)
        Me.Controls.Add(Me.Med_GridView)
        Me.NewMEd_Button.Name = "NewMEd_Button"
        Me.NewMEd_Button.Location = New System.Drawing.Point(12, 630)
        Me.NewMEd_Button.Size = New System.Drawing.Size(75, 23)
        Me.NewMEd_Button.Text = "New Med"
        Me.Controls.Add(Me.NewMEd_Button)
        Me.Del_Med_Button.Name = "Del_Med_Button"
        Me.Del_Med_Button.Location = New System.Drawing.Point(95, 630)
        Me.Del_Med_Button.Size = New System.Drawing.Size(75, 23)
        Me.Del_Med_Button.Text = "Delete Med"
        Me.Controls.Add(Me.Del_Med_Button)
        Me.Printall_Btn.Name = "Printall_Btn"
        Me.Printall_Btn.Location = New System.Drawing.Point(420, 630)
        Me.Printall_Btn.Size = New System.Drawing.Size(75, 23)
        Me.Printall_Btn.Text = "Print"
        Me.Controls.Add(Me.Printall_Btn)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Location = New System.Drawing.Point(670, 630)
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        Me.Controls.Add(Me.OK_Button)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Location = New System.Drawing.Point(750, 630)
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.Text = "Cancel"
        Me.Controls.Add(Me.Cancel_Button)
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.HoldMedToolStripMenuItem.Name = "HoldMedToolStripMenuItem"
        Me.HoldMedToolStripMenuItem.Text = "Hold Med"
        Me.ContextMenuStrip1.Items.Add(Me.HoldMedToolStripMenuItem)
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ClearPictureToolStripMenuItem.Name = "ClearPictureToolStripMenuItem"
        Me.ClearPictureToolStripMenuItem.Text = "Clear Picture"
        Me.ContextMenuStrip2.Items.Add(Me.ClearPictureToolStripMenuItem)
        Me.HoldMedToolStripMenuItem.CheckOnClick = True
        Me.Picture.ContextMenuStrip = Me.ContextMenuStrip2
        Me.Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Picture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Med_GridView.AllowUserToAddRows = False
        Me.Med_GridView.AllowUserToDeleteRows = False
        Me.Med_GridView.ReadOnly = True
        Me.Med_GridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Med_GridView.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BirthDateDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.BirthDateDateTimePicker.CustomFormat = "yyyy-MM-dd"
        Me.Next_Due_Date.ReadOnly = True
        Me.Mult_Intake_Times.Visible = False
        Me.Sex_CB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Med_Status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Del_Med_Button.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.NewMEd_Button.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.Printall_Btn.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.Cancel_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(836, 665)
        Me.Name = "PatientInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Patient Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Lbl_LastNameTextBox As System.Windows.Forms.Label
    Friend WithEvents LastNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_FirstNameTextBox As System.Windows.Forms.Label
    Friend WithEvents FirstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_BirthNameTextBox As System.Windows.Forms.Label
    Friend WithEvents BirthNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_FileIdTextBox As System.Windows.Forms.Label
    Friend WithEvents FileIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_BirthDateDateTimePicker As System.Windows.Forms.Label
    Friend WithEvents BirthDateDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Lbl_Sex_CB As System.Windows.Forms.Label
    Friend WithEvents Sex_CB As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Adress1TxtBox As System.Windows.Forms.Label
    Friend WithEvents Adress1TxtBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Adress2TextBox As System.Windows.Forms.Label
    Friend WithEvents Adress2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_City_TextBox As System.Windows.Forms.Label
    Friend WithEvents City_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_State_TextBox As System.Windows.Forms.Label
    Friend WithEvents State_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_ZipCode_TextBox As System.Windows.Forms.Label
    Friend WithEvents ZipCode_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_phone_TextBox As System.Windows.Forms.Label
    Friend WithEvents phone_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Fac_ID As System.Windows.Forms.Label
    Friend WithEvents Fac_ID As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Location_Txt As System.Windows.Forms.Label
    Friend WithEvents Location_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Language_Box As System.Windows.Forms.Label
    Friend WithEvents Language_Box As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Patient_Doctor As System.Windows.Forms.Label
    Friend WithEvents Patient_Doctor As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Patient_Dr_ID As System.Windows.Forms.Label
    Friend WithEvents Patient_Dr_ID As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Config_List As System.Windows.Forms.Label
    Friend WithEvents Config_List As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_Custom_Set As System.Windows.Forms.Label
    Friend WithEvents Custom_Set As System.Windows.Forms.ComboBox
    Friend WithEvents Lbl_FAC_MI As System.Windows.Forms.Label
    Friend WithEvents FAC_MI As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Next_Due_Date As System.Windows.Forms.Label
    Friend WithEvents Next_Due_Date As System.Windows.Forms.TextBox
    Friend WithEvents Facility_Clear As System.Windows.Forms.Button
    Friend WithEvents Modify_CalDate As System.Windows.Forms.Button
    Friend WithEvents Intake_Times_Lbl As System.Windows.Forms.Label
    Friend WithEvents Intake_Times As System.Windows.Forms.ComboBox
    Friend WithEvents Mult_Intake_Times As System.Windows.Forms.Label
    Friend WithEvents Int_Time_Cust As System.Windows.Forms.Button
    Friend WithEvents AM_Received As System.Windows.Forms.Label
    Friend WithEvents PM_Received As System.Windows.Forms.Label
    Friend WithEvents SP_Received As System.Windows.Forms.Label
    Friend WithEvents HS_Received As System.Windows.Forms.Label
    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Import_Freeze As System.Windows.Forms.CheckBox
    Friend WithEvents Extra_Info As System.Windows.Forms.Button
    Friend WithEvents Lbl_Allergies As System.Windows.Forms.Label
    Friend WithEvents Allergies As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Diagnosis As System.Windows.Forms.Label
    Friend WithEvents Diagnosis As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Other_Info As System.Windows.Forms.Label
    Friend WithEvents Other_Info As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Patient_Comment As System.Windows.Forms.Label
    Friend WithEvents Patient_Comment As System.Windows.Forms.TextBox
    Friend WithEvents Med_Status As System.Windows.Forms.ComboBox
    Friend WithEvents Med_No_CB As System.Windows.Forms.CheckBox
    Friend WithEvents Only_Show_Zentaza_Meds As System.Windows.Forms.CheckBox
    Friend WithEvents Show_Meds_Grid As System.Windows.Forms.Button
    Friend WithEvents Med_GridView As System.Windows.Forms.DataGridView
    Friend WithEvents NewMEd_Button As System.Windows.Forms.Button
    Friend WithEvents Del_Med_Button As System.Windows.Forms.Button
    Friend WithEvents Printall_Btn As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HoldMedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ClearPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
