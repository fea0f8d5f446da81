<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Intake_Code_Gen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Intake_Code_Gen))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.AM_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Noon_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Ev_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Bed_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PRN_Check = New System.Windows.Forms.CheckBox()
        Me.Special_Instr_Check = New System.Windows.Forms.CheckBox()
        Me.Error_Info = New System.Windows.Forms.Label()
        Me.DT_Noon = New System.Windows.Forms.DateTimePicker()
        Me.DT_Ev = New System.Windows.Forms.DateTimePicker()
        Me.DT_Bed = New System.Windows.Forms.DateTimePicker()
        Me.Mth_Am = New System.Windows.Forms.Label()
        Me.Mth_Noon = New System.Windows.Forms.Label()
        Me.Mth_Ev = New System.Windows.Forms.Label()
        Me.Mth_Bed = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AM_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.PM_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.SP_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.HS_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.PRN_Qty = New System.Windows.Forms.NumericUpDown()
        Me.AM_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Noon_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Ev_Qty = New System.Windows.Forms.NumericUpDown()
        Me.Bed_Qty = New System.Windows.Forms.NumericUpDown()
        Me.MonthCalendar_HS = New Pabo.Calendar.MonthCalendar()
        Me.MonthCalendar_SP = New Pabo.Calendar.MonthCalendar()
        Me.MonthCalendar_PM = New Pabo.Calendar.MonthCalendar()
        Me.MonthCalendar_AM = New Pabo.Calendar.MonthCalendar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Int_Code = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DT_Am = New System.Windows.Forms.DateTimePicker()
        Me.RXNO_lbl = New System.Windows.Forms.Label()
        Me.Instr_lbl = New System.Windows.Forms.Label()
        Me.Drug_Name_lbl = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ZZT = New System.Windows.Forms.CheckBox()
        Me.Med_Grpbox = New System.Windows.Forms.GroupBox()
        Me.Instr_txt = New System.Windows.Forms.Label()
        Me.DrugName_txt = New System.Windows.Forms.Label()
        Me.RXNo_Txt = New System.Windows.Forms.Label()
        Me.Intake_grpbox = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Manage_SIG_Convert = New System.Windows.Forms.Button()
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SP_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HS_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AM_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Noon_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ev_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bed_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Med_Grpbox.SuspendLayout()
        Me.Intake_grpbox.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabStop = False
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'AM_ListBox
        '
        Me.AM_ListBox.CausesValidation = False
        Me.AM_ListBox.CheckOnClick = True
        Me.AM_ListBox.FormattingEnabled = True
        Me.AM_ListBox.Items.AddRange(New Object() {resources.GetString("AM_ListBox.Items"), resources.GetString("AM_ListBox.Items1"), resources.GetString("AM_ListBox.Items2"), resources.GetString("AM_ListBox.Items3"), resources.GetString("AM_ListBox.Items4"), resources.GetString("AM_ListBox.Items5"), resources.GetString("AM_ListBox.Items6"), resources.GetString("AM_ListBox.Items7"), resources.GetString("AM_ListBox.Items8"), resources.GetString("AM_ListBox.Items9"), resources.GetString("AM_ListBox.Items10"), resources.GetString("AM_ListBox.Items11"), resources.GetString("AM_ListBox.Items12"), resources.GetString("AM_ListBox.Items13"), resources.GetString("AM_ListBox.Items14")})
        resources.ApplyResources(Me.AM_ListBox, "AM_ListBox")
        Me.AM_ListBox.Name = "AM_ListBox"
        Me.AM_ListBox.TabStop = False
        '
        'Noon_ListBox
        '
        Me.Noon_ListBox.CausesValidation = False
        Me.Noon_ListBox.CheckOnClick = True
        Me.Noon_ListBox.FormattingEnabled = True
        Me.Noon_ListBox.Items.AddRange(New Object() {resources.GetString("Noon_ListBox.Items"), resources.GetString("Noon_ListBox.Items1"), resources.GetString("Noon_ListBox.Items2"), resources.GetString("Noon_ListBox.Items3"), resources.GetString("Noon_ListBox.Items4"), resources.GetString("Noon_ListBox.Items5"), resources.GetString("Noon_ListBox.Items6"), resources.GetString("Noon_ListBox.Items7"), resources.GetString("Noon_ListBox.Items8"), resources.GetString("Noon_ListBox.Items9"), resources.GetString("Noon_ListBox.Items10"), resources.GetString("Noon_ListBox.Items11"), resources.GetString("Noon_ListBox.Items12"), resources.GetString("Noon_ListBox.Items13"), resources.GetString("Noon_ListBox.Items14")})
        resources.ApplyResources(Me.Noon_ListBox, "Noon_ListBox")
        Me.Noon_ListBox.Name = "Noon_ListBox"
        Me.Noon_ListBox.TabStop = False
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Ev_ListBox
        '
        Me.Ev_ListBox.CausesValidation = False
        Me.Ev_ListBox.CheckOnClick = True
        Me.Ev_ListBox.FormattingEnabled = True
        Me.Ev_ListBox.Items.AddRange(New Object() {resources.GetString("Ev_ListBox.Items"), resources.GetString("Ev_ListBox.Items1"), resources.GetString("Ev_ListBox.Items2"), resources.GetString("Ev_ListBox.Items3"), resources.GetString("Ev_ListBox.Items4"), resources.GetString("Ev_ListBox.Items5"), resources.GetString("Ev_ListBox.Items6"), resources.GetString("Ev_ListBox.Items7"), resources.GetString("Ev_ListBox.Items8"), resources.GetString("Ev_ListBox.Items9"), resources.GetString("Ev_ListBox.Items10"), resources.GetString("Ev_ListBox.Items11"), resources.GetString("Ev_ListBox.Items12"), resources.GetString("Ev_ListBox.Items13"), resources.GetString("Ev_ListBox.Items14")})
        resources.ApplyResources(Me.Ev_ListBox, "Ev_ListBox")
        Me.Ev_ListBox.Name = "Ev_ListBox"
        Me.Ev_ListBox.TabStop = False
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Bed_ListBox
        '
        Me.Bed_ListBox.CausesValidation = False
        Me.Bed_ListBox.CheckOnClick = True
        Me.Bed_ListBox.FormattingEnabled = True
        Me.Bed_ListBox.Items.AddRange(New Object() {resources.GetString("Bed_ListBox.Items"), resources.GetString("Bed_ListBox.Items1"), resources.GetString("Bed_ListBox.Items2"), resources.GetString("Bed_ListBox.Items3"), resources.GetString("Bed_ListBox.Items4"), resources.GetString("Bed_ListBox.Items5"), resources.GetString("Bed_ListBox.Items6"), resources.GetString("Bed_ListBox.Items7"), resources.GetString("Bed_ListBox.Items8"), resources.GetString("Bed_ListBox.Items9"), resources.GetString("Bed_ListBox.Items10"), resources.GetString("Bed_ListBox.Items11"), resources.GetString("Bed_ListBox.Items12"), resources.GetString("Bed_ListBox.Items13"), resources.GetString("Bed_ListBox.Items14")})
        resources.ApplyResources(Me.Bed_ListBox, "Bed_ListBox")
        Me.Bed_ListBox.Name = "Bed_ListBox"
        Me.Bed_ListBox.TabStop = False
        Me.Bed_ListBox.ThreeDCheckBoxes = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'PRN_Check
        '
        resources.ApplyResources(Me.PRN_Check, "PRN_Check")
        Me.PRN_Check.Name = "PRN_Check"
        Me.PRN_Check.TabStop = False
        Me.PRN_Check.UseVisualStyleBackColor = True
        '
        'Special_Instr_Check
        '
        resources.ApplyResources(Me.Special_Instr_Check, "Special_Instr_Check")
        Me.Special_Instr_Check.Name = "Special_Instr_Check"
        Me.Special_Instr_Check.TabStop = False
        Me.Special_Instr_Check.UseVisualStyleBackColor = True
        '
        'Error_Info
        '
        resources.ApplyResources(Me.Error_Info, "Error_Info")
        Me.Error_Info.ForeColor = System.Drawing.Color.Red
        Me.Error_Info.Name = "Error_Info"
        '
        'DT_Noon
        '
        resources.ApplyResources(Me.DT_Noon, "DT_Noon")
        Me.DT_Noon.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Noon.Name = "DT_Noon"
        Me.DT_Noon.TabStop = False
        '
        'DT_Ev
        '
        resources.ApplyResources(Me.DT_Ev, "DT_Ev")
        Me.DT_Ev.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Ev.Name = "DT_Ev"
        Me.DT_Ev.TabStop = False
        '
        'DT_Bed
        '
        resources.ApplyResources(Me.DT_Bed, "DT_Bed")
        Me.DT_Bed.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Bed.Name = "DT_Bed"
        Me.DT_Bed.TabStop = False
        '
        'Mth_Am
        '
        resources.ApplyResources(Me.Mth_Am, "Mth_Am")
        Me.Mth_Am.Name = "Mth_Am"
        '
        'Mth_Noon
        '
        resources.ApplyResources(Me.Mth_Noon, "Mth_Noon")
        Me.Mth_Noon.Name = "Mth_Noon"
        '
        'Mth_Ev
        '
        resources.ApplyResources(Me.Mth_Ev, "Mth_Ev")
        Me.Mth_Ev.Name = "Mth_Ev"
        '
        'Mth_Bed
        '
        resources.ApplyResources(Me.Mth_Bed, "Mth_Bed")
        Me.Mth_Bed.Name = "Mth_Bed"
        '
        'AM_xxdays
        '
        resources.ApplyResources(Me.AM_xxdays, "AM_xxdays")
        Me.AM_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.AM_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.AM_xxdays.Name = "AM_xxdays"
        Me.AM_xxdays.TabStop = False
        Me.AM_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'PM_xxdays
        '
        resources.ApplyResources(Me.PM_xxdays, "PM_xxdays")
        Me.PM_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.PM_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.PM_xxdays.Name = "PM_xxdays"
        Me.PM_xxdays.TabStop = False
        Me.PM_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'SP_xxdays
        '
        resources.ApplyResources(Me.SP_xxdays, "SP_xxdays")
        Me.SP_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SP_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.SP_xxdays.Name = "SP_xxdays"
        Me.SP_xxdays.TabStop = False
        Me.SP_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'HS_xxdays
        '
        resources.ApplyResources(Me.HS_xxdays, "HS_xxdays")
        Me.HS_xxdays.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.HS_xxdays.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.HS_xxdays.Name = "HS_xxdays"
        Me.HS_xxdays.TabStop = False
        Me.HS_xxdays.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'PRN_Qty
        '
        Me.PRN_Qty.DecimalPlaces = 2
        Me.PRN_Qty.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        resources.ApplyResources(Me.PRN_Qty, "PRN_Qty")
        Me.PRN_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.PRN_Qty.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.PRN_Qty.Name = "PRN_Qty"
        Me.PRN_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'AM_Qty
        '
        Me.AM_Qty.DecimalPlaces = 2
        Me.AM_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        resources.ApplyResources(Me.AM_Qty, "AM_Qty")
        Me.AM_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.AM_Qty.Name = "AM_Qty"
        Me.AM_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Noon_Qty
        '
        Me.Noon_Qty.DecimalPlaces = 2
        Me.Noon_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        resources.ApplyResources(Me.Noon_Qty, "Noon_Qty")
        Me.Noon_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.Noon_Qty.Name = "Noon_Qty"
        Me.Noon_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Ev_Qty
        '
        Me.Ev_Qty.DecimalPlaces = 2
        Me.Ev_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        resources.ApplyResources(Me.Ev_Qty, "Ev_Qty")
        Me.Ev_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.Ev_Qty.Name = "Ev_Qty"
        Me.Ev_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Bed_Qty
        '
        Me.Bed_Qty.DecimalPlaces = 2
        Me.Bed_Qty.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        resources.ApplyResources(Me.Bed_Qty, "Bed_Qty")
        Me.Bed_Qty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.Bed_Qty.Name = "Bed_Qty"
        Me.Bed_Qty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MonthCalendar_HS
        '
        Me.MonthCalendar_HS.ActiveMonth.Month = 1
        Me.MonthCalendar_HS.ActiveMonth.Year = 2011
        Me.MonthCalendar_HS.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_HS.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_HS.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_HS.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_HS.ImageList = Nothing
        resources.ApplyResources(Me.MonthCalendar_HS, "MonthCalendar_HS")
        Me.MonthCalendar_HS.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_HS.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_HS.Month.BackgroundImage = Nothing
        Me.MonthCalendar_HS.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_HS.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_HS.Name = "MonthCalendar_HS"
        Me.MonthCalendar_HS.SelectTrailingDates = False
        Me.MonthCalendar_HS.ShowFocus = False
        Me.MonthCalendar_HS.ShowFooter = False
        Me.MonthCalendar_HS.ShowTrailingDates = False
        Me.MonthCalendar_HS.Tag = "HS"
        Me.MonthCalendar_HS.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_HS.Weekdays.Format = Global.Pabo.Calendar.mcDayFormat.SingleChar
        Me.MonthCalendar_HS.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_SP
        '
        Me.MonthCalendar_SP.ActiveMonth.Month = 1
        Me.MonthCalendar_SP.ActiveMonth.Year = 2011
        Me.MonthCalendar_SP.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_SP.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_SP.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_SP.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_SP.ImageList = Nothing
        resources.ApplyResources(Me.MonthCalendar_SP, "MonthCalendar_SP")
        Me.MonthCalendar_SP.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_SP.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_SP.Month.BackgroundImage = Nothing
        Me.MonthCalendar_SP.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_SP.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_SP.Name = "MonthCalendar_SP"
        Me.MonthCalendar_SP.SelectTrailingDates = False
        Me.MonthCalendar_SP.ShowFocus = False
        Me.MonthCalendar_SP.ShowFooter = False
        Me.MonthCalendar_SP.ShowTrailingDates = False
        Me.MonthCalendar_SP.Tag = "SP"
        Me.MonthCalendar_SP.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_SP.Weekdays.Format = Global.Pabo.Calendar.mcDayFormat.SingleChar
        Me.MonthCalendar_SP.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_PM
        '
        Me.MonthCalendar_PM.ActiveMonth.Month = 4
        Me.MonthCalendar_PM.ActiveMonth.Year = 2011
        Me.MonthCalendar_PM.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_PM.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_PM.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_PM.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_PM.ImageList = Nothing
        resources.ApplyResources(Me.MonthCalendar_PM, "MonthCalendar_PM")
        Me.MonthCalendar_PM.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_PM.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_PM.Month.BackgroundImage = Nothing
        Me.MonthCalendar_PM.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_PM.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_PM.Name = "MonthCalendar_PM"
        Me.MonthCalendar_PM.SelectTrailingDates = False
        Me.MonthCalendar_PM.ShowFocus = False
        Me.MonthCalendar_PM.ShowFooter = False
        Me.MonthCalendar_PM.ShowTrailingDates = False
        Me.MonthCalendar_PM.Tag = "PM"
        Me.MonthCalendar_PM.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_PM.Weekdays.Format = Global.Pabo.Calendar.mcDayFormat.SingleChar
        Me.MonthCalendar_PM.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'MonthCalendar_AM
        '
        Me.MonthCalendar_AM.ActiveMonth.Month = 4
        Me.MonthCalendar_AM.ActiveMonth.Year = 2011
        Me.MonthCalendar_AM.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar_AM.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_AM.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar_AM.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar_AM.ImageList = Nothing
        resources.ApplyResources(Me.MonthCalendar_AM, "MonthCalendar_AM")
        Me.MonthCalendar_AM.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar_AM.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar_AM.Month.BackgroundImage = Nothing
        Me.MonthCalendar_AM.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_AM.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_AM.Name = "MonthCalendar_AM"
        Me.MonthCalendar_AM.SelectTrailingDates = False
        Me.MonthCalendar_AM.ShowFocus = False
        Me.MonthCalendar_AM.ShowFooter = False
        Me.MonthCalendar_AM.ShowTrailingDates = False
        Me.MonthCalendar_AM.Tag = "AM"
        Me.MonthCalendar_AM.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar_AM.Weekdays.Format = Global.Pabo.Calendar.mcDayFormat.SingleChar
        Me.MonthCalendar_AM.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'Int_Code
        '
        resources.ApplyResources(Me.Int_Code, "Int_Code")
        Me.Int_Code.ForeColor = System.Drawing.Color.Blue
        Me.Int_Code.Name = "Int_Code"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'DT_Am
        '
        resources.ApplyResources(Me.DT_Am, "DT_Am")
        Me.DT_Am.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Am.Name = "DT_Am"
        Me.DT_Am.TabStop = False
        '
        'RXNO_lbl
        '
        resources.ApplyResources(Me.RXNO_lbl, "RXNO_lbl")
        Me.RXNO_lbl.Name = "RXNO_lbl"
        '
        'Instr_lbl
        '
        resources.ApplyResources(Me.Instr_lbl, "Instr_lbl")
        Me.Instr_lbl.Name = "Instr_lbl"
        '
        'Drug_Name_lbl
        '
        resources.ApplyResources(Me.Drug_Name_lbl, "Drug_Name_lbl")
        Me.Drug_Name_lbl.Name = "Drug_Name_lbl"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ZZT)
        Me.GroupBox1.Controls.Add(Me.Special_Instr_Check)
        Me.GroupBox1.Controls.Add(Me.PRN_Qty)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.PRN_Check)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'ZZT
        '
        resources.ApplyResources(Me.ZZT, "ZZT")
        Me.ZZT.Name = "ZZT"
        Me.ZZT.TabStop = False
        Me.ZZT.UseVisualStyleBackColor = True
        '
        'Med_Grpbox
        '
        Me.Med_Grpbox.Controls.Add(Me.Instr_txt)
        Me.Med_Grpbox.Controls.Add(Me.DrugName_txt)
        Me.Med_Grpbox.Controls.Add(Me.RXNo_Txt)
        Me.Med_Grpbox.Controls.Add(Me.RXNO_lbl)
        Me.Med_Grpbox.Controls.Add(Me.Instr_lbl)
        Me.Med_Grpbox.Controls.Add(Me.Drug_Name_lbl)
        resources.ApplyResources(Me.Med_Grpbox, "Med_Grpbox")
        Me.Med_Grpbox.Name = "Med_Grpbox"
        Me.Med_Grpbox.TabStop = False
        '
        'Instr_txt
        '
        resources.ApplyResources(Me.Instr_txt, "Instr_txt")
        Me.Instr_txt.Name = "Instr_txt"
        '
        'DrugName_txt
        '
        resources.ApplyResources(Me.DrugName_txt, "DrugName_txt")
        Me.DrugName_txt.Name = "DrugName_txt"
        '
        'RXNo_Txt
        '
        resources.ApplyResources(Me.RXNo_Txt, "RXNo_Txt")
        Me.RXNo_Txt.Name = "RXNo_Txt"
        '
        'Intake_grpbox
        '
        resources.ApplyResources(Me.Intake_grpbox, "Intake_grpbox")
        Me.Intake_grpbox.Controls.Add(Me.Int_Code)
        Me.Intake_grpbox.Controls.Add(Me.Label1)
        Me.Intake_grpbox.Name = "Intake_grpbox"
        Me.Intake_grpbox.TabStop = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Manage_SIG_Convert
        '
        resources.ApplyResources(Me.Manage_SIG_Convert, "Manage_SIG_Convert")
        Me.Manage_SIG_Convert.Name = "Manage_SIG_Convert"
        '
        'Intake_Code_Gen
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Manage_SIG_Convert)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Intake_grpbox)
        Me.Controls.Add(Me.Med_Grpbox)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MonthCalendar_AM)
        Me.Controls.Add(Me.Bed_Qty)
        Me.Controls.Add(Me.Ev_Qty)
        Me.Controls.Add(Me.Noon_Qty)
        Me.Controls.Add(Me.AM_Qty)
        Me.Controls.Add(Me.HS_xxdays)
        Me.Controls.Add(Me.SP_xxdays)
        Me.Controls.Add(Me.PM_xxdays)
        Me.Controls.Add(Me.MonthCalendar_HS)
        Me.Controls.Add(Me.MonthCalendar_SP)
        Me.Controls.Add(Me.MonthCalendar_PM)
        Me.Controls.Add(Me.AM_xxdays)
        Me.Controls.Add(Me.Mth_Bed)
        Me.Controls.Add(Me.Mth_Ev)
        Me.Controls.Add(Me.Mth_Noon)
        Me.Controls.Add(Me.Mth_Am)
        Me.Controls.Add(Me.DT_Bed)
        Me.Controls.Add(Me.DT_Ev)
        Me.Controls.Add(Me.DT_Noon)
        Me.Controls.Add(Me.DT_Am)
        Me.Controls.Add(Me.Error_Info)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Bed_ListBox)
        Me.Controls.Add(Me.Ev_ListBox)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Noon_ListBox)
        Me.Controls.Add(Me.AM_ListBox)
        Me.Controls.Add(Me.Label9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Intake_Code_Gen"
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SP_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HS_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AM_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Noon_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ev_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bed_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Med_Grpbox.ResumeLayout(False)
        Me.Med_Grpbox.PerformLayout()
        Me.Intake_grpbox.ResumeLayout(False)
        Me.Intake_grpbox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents AM_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Noon_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Ev_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Bed_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PRN_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Special_Instr_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Error_Info As System.Windows.Forms.Label
    Friend WithEvents DT_Noon As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Ev As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_Bed As System.Windows.Forms.DateTimePicker
    Friend WithEvents Mth_Am As System.Windows.Forms.Label
    Friend WithEvents Mth_Noon As System.Windows.Forms.Label
    Friend WithEvents Mth_Ev As System.Windows.Forms.Label
    Friend WithEvents Mth_Bed As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents AM_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents MonthCalendar_PM As Pabo.Calendar.MonthCalendar
    Friend WithEvents MonthCalendar_SP As Pabo.Calendar.MonthCalendar
    Friend WithEvents MonthCalendar_HS As Pabo.Calendar.MonthCalendar
    Friend WithEvents PM_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents SP_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents HS_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents PRN_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents AM_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Noon_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Ev_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Bed_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents MonthCalendar_AM As Pabo.Calendar.MonthCalendar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Int_Code As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DT_Am As System.Windows.Forms.DateTimePicker
    Friend WithEvents RXNO_lbl As System.Windows.Forms.Label
    Friend WithEvents Instr_lbl As System.Windows.Forms.Label
    Friend WithEvents Drug_Name_lbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Med_Grpbox As System.Windows.Forms.GroupBox
    Friend WithEvents Intake_grpbox As System.Windows.Forms.GroupBox
    Friend WithEvents Instr_txt As System.Windows.Forms.Label
    Friend WithEvents DrugName_txt As System.Windows.Forms.Label
    Friend WithEvents RXNo_Txt As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents ZZT As CheckBox
    Friend WithEvents Manage_SIG_Convert As Button
End Class
