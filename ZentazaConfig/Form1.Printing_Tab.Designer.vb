Partial Class Form1
    Inherits System.Windows.Forms.Form

    ' Page 2: printer trays (28-cell or 32-cell labels), offsets and print options.
    Private Sub Layout_Printing(p As FlowLayoutPanel)
        ' One page shows at a time (Date_Format_CheckedChanged), so the owner-drawn headers are kept flat.
        Me.Tray_TabControl = New TabControl With {.Name = "Tray_TabControl", .Size = New Size(520, 230), .ItemSize = New Size(0, 1), .SizeMode = TabSizeMode.Fixed}
        Me.Cell_28 = New TabPage
        Dim t28 = Page(Me.Tray_TabControl, Me.Cell_28, "Cell_28", "28 Cells")
        Me.Plain_Tray1 = Cbo("Plain_Tray1", 60, Trays)
        Me.Validate_Plain_Paper = Btn("Validate_Plain_Paper", "Validate")
        Me.Validate_Printer = Btn("Validate_Printer", "Validate PDF")
        Row(t28, "Plain Paper Tray", Me.Plain_Tray1, Me.Validate_Plain_Paper, Me.Validate_Printer)
        Me.Prn_Tray1 = Cbo("Prn_Tray1", 60, Trays)
        Me.Validate_7_day_White = Btn("Validate_7_day_White", "Validate")
        Row(t28, "7 Day White Tray", Me.Prn_Tray1, Me.Validate_7_day_White)
        Me.Color_Tray1 = Cbo("Color_Tray1", 60, Trays)
        Me.Validate_7_day_Color = Btn("Validate_7_day_Color", "Validate")
        Row(t28, "7 Day Color Tray", Me.Color_Tray1, Me.Validate_7_day_Color)
        Me.Compress_Yellow_Blue_Label = Lbl("Compress_Yellow_Blue_Label", "7 Day Yellow/Blue Tray")
        Me.Compress_Yellow_Blue_Tray = Cbo("Compress_Yellow_Blue_Tray", 60, Trays)
        Me.Validate_7_day_Yellow_Blue = Btn("Validate_7_day_Yellow_Blue", "Validate")
        Row(t28, "", Me.Compress_Yellow_Blue_Label, Me.Compress_Yellow_Blue_Tray, Me.Validate_7_day_Yellow_Blue)
        Me.Cell_32 = New TabPage
        Dim t32 = Page(Me.Tray_TabControl, Me.Cell_32, "Cell_32", "32 Cells")
        Me.Days8_White_Tray = Cbo("Days8_White_Tray", 60, Trays)
        Me.Validate_8_day_White = Btn("Validate_8_day_White", "Validate")
        Row(t32, "8 Day White Tray", Me.Days8_White_Tray, Me.Validate_8_day_White)
        Me.Days8_Yellow_Tray = Cbo("Days8_Yellow_Tray", 60, Trays)
        Me.Validate_8_day_Yellow = Btn("Validate_8_day_Yellow", "Validate")
        Row(t32, "8 Day Yellow Tray", Me.Days8_Yellow_Tray, Me.Validate_8_day_Yellow)
        Me.Days8_Color_Tray = Cbo("Days8_Color_Tray", 60, Trays)
        Me.Validate_8_day_Color = Btn("Validate_8_day_Color", "Validate")
        Row(t32, "8 Day Color Tray", Me.Days8_Color_Tray, Me.Validate_8_day_Color)
        Me.Days8_Blue_Tray = Cbo("Days8_Blue_Tray", 60, Trays)
        Me.Validate_8_day_Blue = Btn("Validate_8_day_Blue", "Validate")
        Row(t32, "8 Day Blue Tray", Me.Days8_Blue_Tray, Me.Validate_8_day_Blue)
        Me.Days8_Orange_Tray = Cbo("Days8_Orange_Tray", 60, Trays)
        Me.Validate_8_day_Orange = Btn("Validate_8_day_Orange", "Validate")
        Row(t32, "8 Day Orange Tray", Me.Days8_Orange_Tray, Me.Validate_8_day_Orange)
        Me.Days8_YB_tray = Cbo("Days8_YB_tray", 60, Trays)
        Me.Validate_8day_YB = Btn("Validate_8day_YB", "Validate")
        Row(t32, "8 Day Yellow/Blue Tray", Me.Days8_YB_tray, Me.Validate_8day_YB)
        Me.QM_Tray_Selection = QM("QM_Tray_Selection")
        Row(p, "Printer Trays (28 or 32 cells labels)", Me.QM_Tray_Selection)
        p.Controls.Add(Me.Tray_TabControl)

        Me.Offset_Right = Num("Offset_Right", 0, 25)
        Me.Offset_Down = Num("Offset_Down", 0, 25)
        Me.Rpt_Offset_Right = Num("Rpt_Offset_Right", 0, 25)
        Me.Rpt_Offset_Down = Num("Rpt_Offset_Down", 0, 25)
        Me.Validate_OffSets = Btn("Validate_OffSets", "Validate Offsets")
        Me.Video_ALignment = Vid("Video_ALignment")
        Box(p, Nothing, "Offsets (Labels: Right, Down / Reports: Right, Down)", Me.Offset_Right, Me.Offset_Down, Me.Rpt_Offset_Right, Me.Rpt_Offset_Down,
            Me.Validate_OffSets, Me.Video_ALignment)

        Me.Print_Rpt_Button_Yes = Chk("Print_Rpt_Button_Yes", "Print Report")
        Me.Video_Print_Options = Vid("Video_Print_Options")
        Row(p, "", Me.Print_Rpt_Button_Yes, Me.Video_Print_Options)
        Me.ShowPrtSel_Action = Cbo("ShowPrtSel_Action", 200, "Never", "Always", "PRN only", "Labels only", "PRN and Reports", "Reports only", "Any Label")
        Row(p, "Show Print Selection", Me.ShowPrtSel_Action)
        Me.Print_Preview = Cbo("Print_Preview", 80, "No", "Yes")
        Row(p, "Print Preview", Me.Print_Preview)
        Me.Error_View_Mode = Cbo("Error_View_Mode", 200, "Show Errors only", "Show Warning and Errors", "Show All Messages")
        Row(p, "Conversion Messages", Me.Error_View_Mode)
    End Sub
End Class
