<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Manual_Import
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Manual_Import))
        Me.AM_ListBox = New System.Windows.Forms.CheckedListBox()
        Me.PRN_Check = New System.Windows.Forms.CheckBox()
        Me.Special_Instr_Check = New System.Windows.Forms.CheckBox()
        Me.Error_Info = New System.Windows.Forms.Label()
        Me.Mth_Am = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AM_xxdays = New System.Windows.Forms.NumericUpDown()
        Me.PRN_Qty = New System.Windows.Forms.NumericUpDown()
        Me.MonthCalendar = New Pabo.Calendar.MonthCalendar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DT_Am = New System.Windows.Forms.DateTimePicker()
        Me.Ok_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RxQty = New System.Windows.Forms.NumericUpDown()
        Me.PAtient = New System.Windows.Forms.Label()
        Me.RxNo = New System.Windows.Forms.Label()
        Me.RxName = New System.Windows.Forms.Label()
        Me.Intake = New System.Windows.Forms.Label()
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RxQty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AM_ListBox
        '
        Me.AM_ListBox.CausesValidation = False
        Me.AM_ListBox.CheckOnClick = True
        Me.AM_ListBox.FormattingEnabled = True
        Me.AM_ListBox.Items.AddRange(New Object() {resources.GetString("AM_ListBox.Items"), resources.GetString("AM_ListBox.Items1"), resources.GetString("AM_ListBox.Items2"), resources.GetString("AM_ListBox.Items3"), resources.GetString("AM_ListBox.Items4"), resources.GetString("AM_ListBox.Items5"), resources.GetString("AM_ListBox.Items6"), resources.GetString("AM_ListBox.Items7"), resources.GetString("AM_ListBox.Items8"), resources.GetString("AM_ListBox.Items9"), resources.GetString("AM_ListBox.Items10"), resources.GetString("AM_ListBox.Items11"), resources.GetString("AM_ListBox.Items12")})
        resources.ApplyResources(Me.AM_ListBox, "AM_ListBox")
        Me.AM_ListBox.Name = "AM_ListBox"
        Me.AM_ListBox.TabStop = False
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
        'Mth_Am
        '
        resources.ApplyResources(Me.Mth_Am, "Mth_Am")
        Me.Mth_Am.Name = "Mth_Am"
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
        'MonthCalendar
        '
        Me.MonthCalendar.ActiveMonth.Month = 4
        Me.MonthCalendar.ActiveMonth.Year = 2011
        Me.MonthCalendar.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MonthCalendar.Footer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.MonthCalendar.Header.TextColor = System.Drawing.Color.White
        Me.MonthCalendar.ImageList = Nothing
        resources.ApplyResources(Me.MonthCalendar, "MonthCalendar")
        Me.MonthCalendar.MaxDate = New Date(2030, 12, 31, 0, 0, 0, 0)
        Me.MonthCalendar.MinDate = New Date(2010, 1, 1, 0, 0, 0, 0)
        Me.MonthCalendar.Month.BackgroundImage = Nothing
        Me.MonthCalendar.Month.DateFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar.Month.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar.Name = "MonthCalendar"
        Me.MonthCalendar.SelectTrailingDates = False
        Me.MonthCalendar.ShowFocus = False
        Me.MonthCalendar.ShowFooter = False
        Me.MonthCalendar.ShowTrailingDates = False
        Me.MonthCalendar.Tag = "AM"
        Me.MonthCalendar.Weekdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MonthCalendar.Weekdays.Format = Pabo.Calendar.mcDayFormat.FirstLetter
        Me.MonthCalendar.Weeknumbers.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DT_Am
        '
        resources.ApplyResources(Me.DT_Am, "DT_Am")
        Me.DT_Am.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DT_Am.Name = "DT_Am"
        Me.DT_Am.TabStop = False
        '
        'Ok_Button
        '
        resources.ApplyResources(Me.Ok_Button, "Ok_Button")
        Me.Ok_Button.Name = "Ok_Button"
        Me.Ok_Button.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'RxQty
        '
        Me.RxQty.DecimalPlaces = 2
        resources.ApplyResources(Me.RxQty, "RxQty")
        Me.RxQty.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.RxQty.Maximum = New Decimal(New Integer() {975, 0, 0, 131072})
        Me.RxQty.Name = "RxQty"
        Me.RxQty.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'PAtient
        '
        resources.ApplyResources(Me.PAtient, "PAtient")
        Me.PAtient.Name = "PAtient"
        '
        'RxNo
        '
        resources.ApplyResources(Me.RxNo, "RxNo")
        Me.RxNo.Name = "RxNo"
        '
        'RxName
        '
        resources.ApplyResources(Me.RxName, "RxName")
        Me.RxName.Name = "RxName"
        '
        'Intake
        '
        resources.ApplyResources(Me.Intake, "Intake")
        Me.Intake.Name = "Intake"
        '
        'Manual_Import
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Intake)
        Me.Controls.Add(Me.RxName)
        Me.Controls.Add(Me.RxNo)
        Me.Controls.Add(Me.PAtient)
        Me.Controls.Add(Me.RxQty)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Ok_Button)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MonthCalendar)
        Me.Controls.Add(Me.PRN_Qty)
        Me.Controls.Add(Me.AM_xxdays)
        Me.Controls.Add(Me.Mth_Am)
        Me.Controls.Add(Me.DT_Am)
        Me.Controls.Add(Me.Error_Info)
        Me.Controls.Add(Me.Special_Instr_Check)
        Me.Controls.Add(Me.PRN_Check)
        Me.Controls.Add(Me.AM_ListBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Manual_Import"
        Me.ShowIcon = True
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.AM_xxdays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRN_Qty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RxQty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AM_ListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents PRN_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Special_Instr_Check As System.Windows.Forms.CheckBox
    Friend WithEvents Error_Info As System.Windows.Forms.Label
    Friend WithEvents Mth_Am As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents AM_xxdays As System.Windows.Forms.NumericUpDown
    Friend WithEvents PRN_Qty As System.Windows.Forms.NumericUpDown
    Friend WithEvents MonthCalendar As Pabo.Calendar.MonthCalendar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DT_Am As System.Windows.Forms.DateTimePicker
    Friend WithEvents Ok_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RxQty As System.Windows.Forms.NumericUpDown
    Friend WithEvents PAtient As System.Windows.Forms.Label
    Friend WithEvents RxNo As System.Windows.Forms.Label
    Friend WithEvents RxName As System.Windows.Forms.Label
    Friend WithEvents Intake As System.Windows.Forms.Label

End Class
