' Resets a detailed configuration record to a fixed set of standard values and returns it. The one
' function overwrites each listed field with a hard-coded default, covering print, colour, tray,
' offset, expiry, header, PRN and blister options. It ends by giving the field-title collection a
' fresh empty list. No database or file is read, so the result depends only on the constants
' written here. Any field not assigned below keeps the value the passed-in record already had.
#Region "Imports"
Imports System.Data.SQLite
Imports Common.Non_SQL
#End Region

Partial Public Class SQL_Cls
    Implements IDisposable
#Region "Reset Std Config"
    ''' <summary>
    ''' Cfg is taken ByVal, so callers should read the reset settings from the return value rather
    ''' than rely on the argument.
    ''' </summary>
    Function Reset_Std_Config(Cfg As Detailed_Config_Struc) As Detailed_Config_Struc
        Cfg.WithMed = True
        Cfg.Print_Rpt = False
        ' Of Cell_Text, Cell_Logo and Cell_Nothing, only the text flag is set True; the three
        ' Int_Time flags below follow the same pattern.
        Cfg.Cell_Text = True
        Cfg.Cell_Logo = False
        Cfg.Logo_Header = True
        Cfg.Cell_Nothing = False
        Cfg.Int_Time_Text = True
        Cfg.Int_Time_Icon = False
        Cfg.Int_Time_Nothing = False
        Cfg.FilterName = "#4 - Titanium"
        Cfg.Error_View_Mode = 0
        Cfg.Compressed = False
        Cfg.Label_32_Days = False
        Cfg.Weekly_32 = False
        Cfg.Folding_Labels = False
        Cfg.Top_Label_Id = False
        Cfg.Int_Times_Separate_Label = False
        Cfg.Allow_Non_Continuous_Label = False
        Cfg.Unused_Bottom = False
        Cfg.Pack_2D = False
        Cfg.Pack_Pharmacist = False
        Cfg.Compress_Mode = "COLUMN"
        Cfg.Use_Color_Compress = False
        Cfg.Use_Color_PRN = True
        Cfg.Use_Color_Reports = True
        Cfg.Use_Color_Std = False
        Cfg.Color_Reduce = False
        Cfg.Print_Brand = False
        Cfg.Page_Count = False
        Cfg.Patient_Bot_Label = False
        Cfg.Gen_Text = ",Gen for:"
        ' Tray choices are stored as strings, not numbers: the plain, colour and PRN trays get
        ' "1", and most yellow, blue, orange and folding trays get "9".
        Cfg.Color_Tray = "1"
        Cfg.Prn_Tray = "1"
        Cfg.Plain_Tray = "1"
        Cfg.Yellow_Blue_Tray = "9"
        Cfg.Days_8_White_Tray = "1"
        Cfg.Days_8_Blue_Tray = "9"
        Cfg.Days_8_Orange_Tray = "9"
        Cfg.Days_8_Color_Tray = "1"
        Cfg.Days_8_Yellow_Tray = "9"
        Cfg.Days_8_YB_Tray = "9"
        Cfg.Days7_Color_Fold_Tray = "9"
        Cfg.Days7_White_Fold_tray = "9"

        ' All offsets and expiry periods start at zero.
        Cfg.Offset_Right = 0
        Cfg.Offset_Down = 0
        Cfg.Rpt_Offset_Down = 0
        Cfg.Rpt_Offset_Right = 0
        Cfg.Expiry_Period = 0
        Cfg.Expiry_Period_PRN = 0
        Cfg.Expiry_CalcDate = 0
        Cfg.Date_Format = 30

        Cfg.Expiry_Within_cell = "NONE"
        Cfg.Expiry_On_HDR = "NONE"
        Cfg.Med_Batch_Cell = False
        Cfg.MEd_Expiry_Cell = False
        Cfg.MEd_Imprint_Cell = False
        Cfg.Med_Mfg_Cell = False
        Cfg.Med_Presc_Cell = False
        Cfg.RxNo_Cell = False
        Cfg.Photo_Cell = False
        Cfg.Numbers_Cell = False
        Cfg.Instructions_Cell = False
        Cfg.Total_Pill_Qty = False
        Cfg.Hdr_Format = "Opt"

        Cfg.HDR_Grid_Caution = False
        ' Caption settings are stored as the literal text "Optimized ( Default )", including its
        ' inner spaces.
        Cfg.Top_Hdr_Caps = "Optimized ( Default )"
        Cfg.Header_Shading = 2
        Cfg.Grid_Hdr_Caps = "Optimized ( Default )"
        Cfg.Grid_Font_Size = 8
        Cfg.Blister_Caps = "Optimized ( Default )"
        Cfg.Instr_Language = 0
        Cfg.CSA_Highlight = 0
        Cfg.Show_HD_Icon = 1
        Cfg.CSA_Color = "Yellow"
        Cfg.Med_Prefix = "QTY"
        Cfg.Serial_No = False
        Cfg.Serial_Length = "LONG"
        Cfg.Serial_Numbering = "RANDOM"
        Cfg.Photo_Hdr = False
        Cfg.PRN_28_Days = True
        Cfg.PRN_Asis_Desc = False
        Cfg.PRN_Std_Hdr = False
        Cfg.PRN_Numbers = True
        Cfg.PRN_Numbering = "STATIC"
        Cfg.PRN_Number_Order = "RLT"
        Cfg.NbDays_Default = 7
        Cfg.Monthly_Fill = False

        Cfg.Sort_Seq = 0
        Cfg.Force_Db_Desc = False
        Cfg.Smallest_Font_Size = 3
        Cfg.Blister_Limit_Meds = 21
        Cfg.Blister_Meds_Format = "Optimized ( Default )"
        Cfg.Man_Int_Allow_Profile = False
        Cfg.Man_Int_Allow_Treatment = False
        Cfg.User_Defined_Set_Name = "NA"

        ' A new empty list replaces any titles the record held, so field titles never survive a
        ' reset, and the field is left non-Nothing.
        Cfg.Field_Titles = New List(Of Field_Titles_Struc)
        Return Cfg

    End Function
#End Region


End Class
