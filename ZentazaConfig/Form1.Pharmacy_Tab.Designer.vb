Partial Class Form1
    Inherits System.Windows.Forms.Form

    ' Page 3: the pharmacy's identity; Set_Buttons keeps Save disabled until it is complete.
    Private Sub Layout_Pharmacy(p As FlowLayoutPanel)
        Me.Dflt_ph_name = Txt("Dflt_ph_name", 300)
        Row(p, "Pharmacy Name", Me.Dflt_ph_name)
        Me.Dflt_Ph_Adr1 = Txt("Dflt_Ph_Adr1", 300)
        Row(p, "Address", Me.Dflt_Ph_Adr1)
        Me.Dflt_ph_Adr2 = Txt("Dflt_ph_Adr2", 300)
        Row(p, "Address 2", Me.Dflt_ph_Adr2)
        Me.Dflt_ph_City = Txt("Dflt_ph_City", 200)
        Row(p, "City", Me.Dflt_ph_City)
        Me.Dflt_Ph_State = Cbo("Dflt_Ph_State", 200, States)
        Me.State_Print = Cbo("State_Print", 150, "Print Abbreviation", "Print Full Name")
        Row(p, "State", Me.Dflt_Ph_State, Me.State_Print)
        Me.Dflt_ph_Zip = Txt("Dflt_ph_Zip", 100)
        Row(p, "Zip", Me.Dflt_ph_Zip)
        Me.Dflt_Ph_Phone = Msk("Dflt_Ph_Phone")
        Row(p, "Phone", Me.Dflt_Ph_Phone)
        Me.Dflt_Pharm_Fax = Txt("Dflt_Pharm_Fax", 120)
        Row(p, "Fax", Me.Dflt_Pharm_Fax)
        Me.Dflt_Ph_Email = Txt("Dflt_Ph_Email", 250)
        Row(p, "eMail", Me.Dflt_Ph_Email)
        Me.Dflt_ph_DEA = Txt("Dflt_ph_DEA", 120)
        Row(p, "DEA", Me.Dflt_ph_DEA)
        Me.Pharm_NPI = Msk("Pharm_NPI")
        Row(p, "NPI", Me.Pharm_NPI)
        Me.Pharmacist = Cbo("Pharmacist", 200)
        Me.Pharmacist.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Button1 = Btn("Button1", "Pharmacists ...")
        Row(p, "Pharmacist", Me.Pharmacist, Me.Button1)

        Me.PharmLogoFileName = Txt("PharmLogoFileName", 300)
        Me.LogoFiledialog_Button = Btn("LogoFiledialog_Button", "...")
        Me.Logo_Clear = Btn("Logo_Clear", "Clear")
        Me.DB_Logo_Btn = Btn("DB_Logo_Btn", "Logo from Database")
        Me.QM_Include_Logo = QM("QM_Include_Logo")
        Row(p, "Logo File", Me.PharmLogoFileName, Me.LogoFiledialog_Button, Me.Logo_Clear, Me.DB_Logo_Btn, Me.QM_Include_Logo)
    End Sub
End Class
