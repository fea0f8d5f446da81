Partial Class Form1
    Inherits System.Windows.Forms.Form

    ' Page 6: prescribers and SIG codes.
    Private Sub Layout_Prescribers(p As FlowLayoutPanel)
        Me.Presc_FullName = Cbo("Presc_FullName", 250)
        Me.Presc_FullName.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Presc_FullName.Sorted = True
        Me.Presc_NewBtn = Btn("Presc_NewBtn", "New")
        Me.Presc_RmvBtn = Btn("Presc_RmvBtn", "Remove")
        Me.Presc_ID = Lbl("Presc_ID", "")
        Row(p, "Prescriber", Me.Presc_FullName, Me.Presc_NewBtn, Me.Presc_RmvBtn, Me.Presc_ID)
        Me.Presc_Title = Cbo("Presc_Title", 80, "", "Mr.", "Mrs.", "Dr.", "Dr.", "MD", "PhD", "N.P.")
        Me.Presc_FN = Txt("Presc_FN", 150)
        Me.Presc_LN = Txt("Presc_LN", 150)
        Row(p, "Title, First, Last", Me.Presc_Title, Me.Presc_FN, Me.Presc_LN)
        Me.Presc_Adr1 = Txt("Presc_Adr1", 300)
        Row(p, "Address", Me.Presc_Adr1)
        Me.Presc_Adr2 = Txt("Presc_Adr2", 300)
        Row(p, "Address 2", Me.Presc_Adr2)
        Me.Presc_City = Txt("Presc_City", 150)
        Me.Presc_St = Cbo("Presc_St", 160)
        Me.Presc_St.Items.AddRange(States)
        Me.Presc_Zip = Txt("Presc_Zip", 80)
        Row(p, "City, State, Zip", Me.Presc_City, Me.Presc_St, Me.Presc_Zip)
        Me.Presc_Phone = Msk("Presc_Phone")
        Me.Presc_Fax = Txt("Presc_Fax", 120)
        Row(p, "Phone, Fax", Me.Presc_Phone, Me.Presc_Fax)
        Me.Presc_eMail = Txt("Presc_eMail", 250)
        Row(p, "eMail", Me.Presc_eMail)
        Me.Presc_State_Format = Cbo("Presc_State_Format", 150, "State Abbreviation", "Full State Name")
        Row(p, "Prescriber State", Me.Presc_State_Format)
        Me.Presc_View_Format = Cbo("Presc_View_Format", 200, "Last, First MI", "Title First MI Last, Suffix")
        Me.Presc_View_Lbl = Lbl("Presc_View_Lbl", "")
        Row(p, "Prescriber Name", Me.Presc_View_Format, Me.Presc_View_Lbl)

        Me.SIG_Codes = New DataGridView With {.Name = "SIG_Codes", .Size = New Size(500, 300)}
        Me.SIG_Abbrev = New DataGridViewTextBoxColumn With {.Name = "SIG_Abbrev", .HeaderText = "SIG"}
        Me.Desc = New DataGridViewTextBoxColumn With {.Name = "Desc", .HeaderText = "Text", .Width = 350}
        Me.SIG_Codes.Columns.AddRange(New DataGridViewColumn() {Me.SIG_Abbrev, Me.Desc})
        Row(p, "SIG Codes", Me.SIG_Codes)
    End Sub
End Class
