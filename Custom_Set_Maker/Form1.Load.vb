' Sets up the form's shared drawing resources, configuration, pharmacy details, logos, intake-time
' icons and grid state when it loads, and supplies the helpers that later printing code calls.
' Form1_Load must run first, because Print_Information relies on ArialNarrow6Reg and
' Load_Default_Pharm_Info reads Config.Common, both set there. Set_New_Font builds the fonts that
' Print_Information draws with, and Format_NLS formats dates in the culture that GetCulture picks
' from Langue. The handler pairs let callers detach grid events during bulk changes and attach
' them again afterwards.
Option Explicit On

Imports System.Drawing.Printing
Imports System.Xml
Imports Common.Delimited_File_Def
Imports System.Globalization
Imports System.Math
Imports Zentaza.MonthYearPickerControl

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detaches the redraw handlers so cell edits stop repainting the panels. Pair each call with
    ''' Add_Redraw_Handlers, because adding a handler that is already attached makes it run twice
    ''' per edit.
    ''' </summary>
    Public Sub Remove_Redraw_Handlers()
        RemoveHandler dgvBlist.CellEndEdit, AddressOf Redraw_Blisters
        RemoveHandler HeaderGrid1.CellEndEdit, AddressOf Redraw_Top_Grid
        RemoveHandler HeaderGrid2.CellEndEdit, AddressOf Redraw_Top_Grid
        RemoveHandler dgvTopHD.CellEndEdit, AddressOf Redraw_Top_Hdr
    End Sub
    ''' <summary>
    ''' Call only after Remove_Redraw_Handlers, or at a point where the handlers are known to be
    ''' detached. Otherwise each edit raises the same redraw more than once.
    ''' </summary>
    Public Sub Add_Redraw_Handlers()
        AddHandler dgvBlist.CellEndEdit, AddressOf Redraw_Blisters
        AddHandler HeaderGrid1.CellEndEdit, AddressOf Redraw_Top_Grid
        AddHandler HeaderGrid2.CellEndEdit, AddressOf Redraw_Top_Grid
        AddHandler dgvTopHD.CellEndEdit, AddressOf Redraw_Top_Hdr
    End Sub
    ''' <summary>
    ''' Detaches the SelectionChanged handlers of all five grids, so rows can be selected or cleared
    ''' by code without running the selection logic.
    ''' </summary>
    Public Sub Remove_DGV_Handlers()
        RemoveHandler dgvBlist.SelectionChanged, AddressOf dgvBlist_SelectionChanged
        RemoveHandler HeaderGrid1.SelectionChanged, AddressOf dgvHdr1_SelectionChanged
        RemoveHandler HeaderGrid2.SelectionChanged, AddressOf dgvHdr2_SelectionChanged
        RemoveHandler dgvTopHD.SelectionChanged, AddressOf dgvTopHD_SelectionChanged
        RemoveHandler PrintGrid.SelectionChanged, AddressOf dgvPRN_SelectionChanged
    End Sub

    ''' <summary>
    ''' Reattaches what Remove_DGV_Handlers detached. The same pairing rule applies: an extra
    ''' AddHandler gives duplicate calls.
    ''' </summary>
    Public Sub Add_DGV_Handlers()
        AddHandler dgvBlist.SelectionChanged, AddressOf dgvBlist_SelectionChanged
        AddHandler HeaderGrid1.SelectionChanged, AddressOf dgvHdr1_SelectionChanged
        AddHandler HeaderGrid2.SelectionChanged, AddressOf dgvHdr2_SelectionChanged
        AddHandler dgvTopHD.SelectionChanged, AddressOf dgvTopHD_SelectionChanged
        AddHandler PrintGrid.SelectionChanged, AddressOf dgvPRN_SelectionChanged

    End Sub

    ''' <summary>
    ''' Shared by HeaderGrid1 and HeaderGrid2, so an edit finished in either grid repaints
    ''' ZoneHeaderPanel.
    ''' </summary>
    Public Sub Redraw_Top_Grid(sender As Object, e As EventArgs)
        ZoneHeaderPanel.Refresh()
    End Sub
    Public Sub Redraw_Top_Hdr(sender As Object, e As EventArgs)
        TopHdr.Refresh()
    End Sub


    ''' <summary>
    ''' Returns Patient_Photo when one is set. Otherwise it returns the embedded resource image, so
    ''' callers always get an image back.
    ''' </summary>
    Public Function Find_Photo(File_ID As String, LastName As String, firstname As String, BirthDate As String, IDNO As Integer) As Image
        Dim dtNow As DateTime
        dtNow = Now
        Dim ID_Of_Patient As String

        ID_Of_Patient = LastName.Trim & F_Line.FirstName.Trim

        Dim Pict_File As Image
        Pict_File = Nothing

        If Patient_Photo IsNot Nothing Then
            Find_Photo = Patient_Photo
        Else
            Pict_File = My.Resources._1464572
            Find_Photo = Pict_File
        End If

    End Function


    ''' <summary>
    ''' Compares Langue with each Language_List abbreviation, trimmed and upper-cased on both sides.
    ''' The first match that has a non-blank Culture wins. A match with a blank Culture is skipped
    ''' and the search goes on. If nothing matches, the result is en-US.
    ''' </summary>
    Public Function GetCulture() As CultureInfo
        Dim cIsoLanguageName As CultureInfo = New CultureInfo("en-US")
        For i As Integer = 0 To Cmn_Nonsql.Language_List.Count - 1
            If Cmn_Nonsql.Language_List.Item(i).Abbrev.ToUpper.Trim = Langue.ToUpper.Trim Then
                If Cmn_Nonsql.Language_List.Item(i).Culture.Trim.Length > 0 Then
                    Return New CultureInfo(Cmn_Nonsql.Language_List(i).Culture)
                End If
            End If
        Next

        Return cIsoLanguageName
    End Function

    ''' <summary>
    ''' Formats Date_In in the culture from GetCulture and cuts the text to Max_Lenth characters.
    ''' For example, format "MMMM" with an en-US culture and Max_Lenth 3 turns January into "Jan".
    ''' Passing -1 disables the cut.
    ''' </summary>
    Public Function Format_NLS(Date_In As DateTime, Formatting As String, Max_Lenth As Integer) As String
        Dim TmpStr As String
        Try
            TmpStr = Date_In.ToString(Formatting, GetCulture())
        Catch ex As Exception
            TmpStr = Date_In.ToString("yyyy-MM-dd", GetCulture())
        End Try
        If TmpStr.Length > Max_Lenth And Max_Lenth > -1 Then
            TmpStr = TmpStr.Substring(0, Max_Lenth)
        End If
        Format_NLS = TmpStr
    End Function

    ''' <summary>
    ''' Fnt_Style must be exactly "BOLD" or "ITALIC", so any other text, including a combined style,
    ''' gives Regular. The default Unit of GraphicsUnit.World selects the plain three-argument
    ''' constructor.
    ''' </summary>
    Public Function Set_New_Font(FontName As String, Size As Integer, Fnt_Style As String,
                                 Optional Unit As GraphicsUnit = GraphicsUnit.World, Optional GdiCharSet As Byte = 0,
                                 Optional GdiVerticalFont As Boolean = False) _
                                 As Font
        Dim Fnt_size As Single = CSng(Size)
        Dim newfntstyle As FontStyle = FontStyle.Regular
        If Fnt_Style = "BOLD" Then
            newfntstyle = FontStyle.Bold
        ElseIf Fnt_Style = "ITALIC" Then
            newfntstyle = FontStyle.Italic
        End If
        ' Both barcode fonts come from CustomFont and always use Regular style, ignoring Unit and
        ' the GDI arguments.
        If FontName = "3_of_9" Or FontName = "Code 128" Then
            Set_New_Font = CustomFont.GetInstance(FontName, Size, FontStyle.Regular)
        Else
            If Unit = GraphicsUnit.World Then
                Set_New_Font = New Font(FontName, Fnt_size, newfntstyle)

            Else
                ' The clone is what is returned, and the temporary font is disposed before
                ' returning.
                Dim tmpFont As New Font(FontName, Fnt_size, newfntstyle, Unit, GdiCharSet, GdiVerticalFont)
                Set_New_Font = CType(tmpFont.Clone, Font)
                tmpFont.Dispose()
            End If

        End If
    End Function

    ''' <summary>
    ''' Draws Info at Loc_X, Loc_y with LeFont. "KO" text is redrawn in a Unicode font. Barcode
    ''' fonts get their encoding plus a human-readable line beneath, unless Data_Type is "NO_HR".
    ''' Blank Info draws nothing in the barcode and plain branches.
    ''' </summary>
    Public Sub Print_Information(ByRef g As Graphics, Info As String, LeFont As Font, Loc_X As Integer, Loc_y As Integer,
                                      PrintFormat As StringFormat, Data_Type As String, Optional Lang As String = "EN")
        Dim dtNow As DateTime
        dtNow = Now
        Dim Font_Size As Integer

        ' The Korean branch is checked first, so with Lang "KO" even a barcode font is drawn as
        ' plain text. The font is built per call and disposed straight after drawing.
        If Lang = "KO" Then
            Dim Korean_Font As Font = Set_New_Font("Arial Unicode MS", CInt(LeFont.Size), LeFont.Style.ToString.ToUpper,
                                                  LeFont.Unit, LeFont.GdiCharSet, LeFont.GdiVerticalFont)

            g.DrawString(Info, Korean_Font, Brushes.Black, Loc_X, Loc_y, PrintFormat)
            Korean_Font.Dispose()
        Else


            If LeFont.Name.ToUpper.Contains("3_OF_9") Then

                'use B39 Font (3 of 9 barcode) and print the readable text below
                Font_Size = g.MeasureString("*" & Info & "*", LeFont).Height
                ' The measured height is rounded into an Integer and then reduced, which gives the
                ' gap to the readable line. For example, a height of 20.6 becomes 21, then 19, so
                ' the text sits 19 units below Loc_y.
                Font_Size = Font_Size - 2

                If Info.Trim.Length > 0 Then
                    g.DrawString("*" & Info & "*", LeFont, Brushes.Black, Loc_X, Loc_y, PrintFormat)
                    If Data_Type <> "NO_HR" Then
                        g.DrawString(Info, ArialNarrow6Reg, Brushes.Black, Loc_X, (Loc_y + Font_Size), PrintFormat)
                    End If
                End If

            ElseIf LeFont.Name.ToUpper.ToString.StartsWith("CODE 128") Then

                'use Code_128 Font and print the readable text below

                Dim Code_128_Font As Font = Set_New_Font("Code 128", CInt(LeFont.Size), LeFont.Style,
                                                    LeFont.Unit, LeFont.GdiCharSet, LeFont.GdiVerticalFont)
                ' Code 128 needs the data converted to the font's symbol string before drawing.
                ' The readable line still shows the raw Info.
                Dim Code_text As String = BarCode.BarcodeConverter128.StringToBarcode(Info)
                Font_Size = g.MeasureString(Code_text, Code_128_Font).Height
                Font_Size = Font_Size - 4
                Dim Center_pt As Integer

                ' Half the barcode's drawn width. The readable text is centred on Loc_X plus this
                ' value, so it lines up under the barcode's middle when PrintFormat draws from
                ' Loc_X rightward.
                Center_pt = g.MeasureString(Code_text, Code_128_Font).Width / 2

                If Info.Trim.Length > 0 Then
                    g.DrawString(Code_text, Code_128_Font, Brushes.Black, Loc_X, Loc_y, PrintFormat)
                    If Data_Type <> "NO_HR" Then
                        Dim StringFormat_Obj As StringFormat
                        ' Works on a clone so the caller's PrintFormat keeps its own alignment.
                        ' The clone is disposed once drawn.
                        StringFormat_Obj = PrintFormat.Clone
                        StringFormat_Obj.Alignment = StringAlignment.Center
                        g.DrawString(Info, ArialNarrow6Reg, Brushes.Black, Loc_X + Center_pt, (Loc_y + Font_Size), StringFormat_Obj)
                        StringFormat_Obj.Dispose()
                    End If
                End If
                Code_128_Font.Dispose()
            Else
                If Info.Trim.Length > 0 Then
                    g.DrawString(Info, LeFont, Brushes.Black, Loc_X, Loc_y, PrintFormat)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies pharmacy details from Config.Common, which Form1_Load must load first. DEA and fax
    ''' are copied only when non-blank, so earlier values survive a blank setting.
    ''' </summary>
    Public Sub Load_Default_Pharm_Info()

        pharmName = Config.Common.Pharm_Name
        pharmAdr1 = Config.Common.Pharm_Adr1
        pharmAdr2 = Config.Common.Pharm_Adr2
        pharmCity = Config.Common.Pharm_City
        pharmState = Config.Common.Pharm_State
        pharmZip = Config.Common.Pharm_Zip
        pharmPhone = Config.Common.Pharm_Phone
        pharmacist = Config.Common.Pharmacist(0)
        If Config.Common.Pharm_DEA.Trim.Length > 0 Then pharm_DEA = Config.Common.Pharm_DEA
        If Config.Common.Pharm_Fax.Trim.Length > 0 Then pharm_Fax = Config.Common.Pharm_Fax

        ' Any field still blank gets fixed text, so later drawing of pharmacy details never prints
        ' an empty field.
        If pharmName.Trim.Length = 0 Then pharmName = "Pharmacy_Name"
        If pharmAdr1.Trim.Length = 0 Then pharmAdr1 = "Pharm_Address1"
        If pharmAdr2.Trim.Length = 0 Then pharmAdr2 = "Pharm_Address2"
        If pharmCity.Trim.Length = 0 Then pharmCity = "Pharm_City"
        If pharmState.Trim.Length = 0 Then pharmState = "ST"
        If pharmZip.Trim.Length = 0 Then pharmZip = "90210"
        If pharmPhone.Trim.Length = 0 Then pharmPhone = "(555) 555-5555"
        If pharmacist.Trim.Length = 0 Then pharmacist = "Pharmacist Name"
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The small fonts are created before anything that prints can run, and any earlier 6-point
        ' font is disposed first.
        Me.Icon = Common.Get_App_Icon(False)

        If ArialNarrow6Reg IsNot Nothing Then ArialNarrow6Reg.Dispose()
        ArialNarrow6Reg = New Font("Arial Narrow", 6, FontStyle.Regular)

        ArialNarrow8Reg = New Font("Arial Narrow", 8, FontStyle.Regular)
        ArialNarrow9Reg = New Font("Arial Narrow", 9, FontStyle.Regular)

        cb_format.Tag = ""

        Generic_Orient.Alignment = StringAlignment.Near
        Generic_Orient.LineAlignment = StringAlignment.Near
        Center_Orient.Alignment = StringAlignment.Center
        Center_Orient.LineAlignment = StringAlignment.Center
        Left_Orient.Alignment = StringAlignment.Near
        Left_Orient.LineAlignment = StringAlignment.Near
        Right_Orient.Alignment = StringAlignment.Far
        Right_Orient.LineAlignment = StringAlignment.Near

        ' Config.Std becomes the first standard configuration, so the loaded set must have at
        ' least one. Its names fill Config_List in the same order, so list index i matches Std(i).
        Full_Config = Common.Exec_Load_Config(True, True, True, False)

        Config.Common = Full_Config.Common
        Config.Std = Full_Config.Std(0)

        For I As Integer = 0 To Full_Config.Std.Count - 1
            Config_List.Items.Add(Full_Config.Std(I).Config_Name)
        Next
        ' Must follow the config load, because it reads Config.Common.
        Load_Default_Pharm_Info()
        Get_All_Custom_Sets()
        Panel2.Visible = True

        AddHandler Me.Resize, AddressOf Form1_Resize

        Read_DataFile()
        ' Each entry shows how one format renders the same example date. They are appended in a
        ' fixed order, so every entry keeps the same position on each load.
        Date_Format_List.Add("Jan 31")
        Date_Format_List.Add("Jan-31, 2020")
        Date_Format_List.Add("January 31")
        Date_Format_List.Add("January 31, 2020")
        Date_Format_List.Add("Fri Jan-31")
        Date_Format_List.Add("Fri Jan-31, 2020")
        Date_Format_List.Add("Fri January 31")
        Date_Format_List.Add("Fri January 31, 2020")
        Date_Format_List.Add("Friday Jan-31")
        Date_Format_List.Add("Friday Jan-31, 2020")
        Date_Format_List.Add("Friday January 31")
        Date_Format_List.Add("Friday January 31, 2020")
        Date_Format_List.Add("2020/01/31")
        Date_Format_List.Add("01/31/2020")
        Date_Format_List.Add("31/01/2020")
        Date_Format_List.Add("Fri 2020/01/31")
        Date_Format_List.Add("Friday 2020/01/31")
        Date_Format_List.Add("Fri 01/31/ 2020")
        Date_Format_List.Add("Friday 01/31/2020")
        Date_Format_List.Add("Fri 31/01/2020")
        Date_Format_List.Add("Friday 31/01/2020")
        Date_Format_List.Add("Fri")
        Date_Format_List.Add("Friday")
        Date_Format_List.Add("Fri 31")
        Date_Format_List.Add("Friday 31")
        Date_Format_List.Add("Fri 31/01")
        Date_Format_List.Add("Friday 31/01")
        Date_Format_List.Add("Fri 01/31")
        Date_Format_List.Add("Friday 01/31")

        Date_Format_List.Add("Jan-31 Fri")
        Date_Format_List.Add("Jan-31, 2020 Fri")
        Date_Format_List.Add("January 31 Fri")
        Date_Format_List.Add("January 31, 2020 Fri")
        Date_Format_List.Add("Jan-31 Friday")
        Date_Format_List.Add("Jan-31, 2020 Friday")
        Date_Format_List.Add("January 31 Friday")
        Date_Format_List.Add("January 31, 2020 Friday")
        Date_Format_List.Add("2020/01/31 Fri")
        Date_Format_List.Add("2020/01/31 Friday")
        Date_Format_List.Add("01/31/ 2020 Fri")
        Date_Format_List.Add("01/31/2020 Friday")
        Date_Format_List.Add("31/01/2020 Fri")
        Date_Format_List.Add("31/01/2020 Friday")
        Date_Format_List.Add("31 Fri")
        Date_Format_List.Add("31 Friday")
        Date_Format_List.Add("31/01 Fri")
        Date_Format_List.Add("31/01 Friday")
        Date_Format_List.Add("01/31 Fri")
        Date_Format_List.Add("01/31 Friday")

        If PharmLogo IsNot Nothing Then PharmLogo.Dispose()

        ' The app logo is loaded first as a fallback. If Get_DB_Image throws, or returns Nothing
        ' so that setting Tag throws, the fallback is kept. It is only reloaded if it is itself
        ' Nothing.
        PharmLogo = Me.Common.Get_App_Logo("App_Logo")

        Try
            Dim DB_Logo As Image = Me.Common.Get_DB_Image(Config.Common.LogoFileName)
            ' Tag records which configured file the logo came from.
            DB_Logo.Tag = Config.Common.LogoFileName
            If PharmLogo IsNot Nothing Then PharmLogo.Dispose()
            PharmLogo = DB_Logo
        Catch ex As Exception
            If PharmLogo Is Nothing Then PharmLogo = Common.Get_App_Logo("App_Logo")
        End Try
        App_Logo = Common.Get_App_Logo("")

        Establish_Intake_Times()

        ' Slots 0 to 4 hold the morning, noon, evening, bedtime and PRN icons. A configured name
        ' is fetched from the database, and a blank name or a failed fetch falls back to the
        ' embedded image. Each icon's Tag names its slot.
        If Config.Common.Icon_AM.Trim.Length > 0 Then
            Try
                Intake_Time_Icons(0) = Common.Get_DB_Image(Config.Common.Icon_AM)
            Catch ex As Exception
                Intake_Time_Icons(0) = My.Resources.morning.Clone
            End Try
        Else
            Intake_Time_Icons(0) = My.Resources.morning.Clone
        End If
        Intake_Time_Icons(0).Tag = "Icon Morning"

        If Config.Common.Icon_PM.Trim.Length > 0 Then
            Try
                Intake_Time_Icons(1) = Common.Get_DB_Image(Config.Common.Icon_PM)
            Catch ex As Exception
                Intake_Time_Icons(1) = My.Resources.Noon.Clone
            End Try
        Else
            Intake_Time_Icons(1) = My.Resources.Noon.Clone
        End If
        Intake_Time_Icons(1).Tag = "Icon Noon"

        If Config.Common.Icon_SP.Trim.Length > 0 Then
            Try
                Intake_Time_Icons(2) = Common.Get_DB_Image(Config.Common.Icon_SP)
            Catch ex As Exception
                Intake_Time_Icons(2) = My.Resources.Evening.Clone
            End Try
        Else
            Intake_Time_Icons(2) = My.Resources.Evening.Clone
        End If
        Intake_Time_Icons(2).Tag = "Icon Evening"
        If Config.Common.Icon_HS.Trim.Length > 0 Then
            Try
                Intake_Time_Icons(3) = Common.Get_DB_Image(Config.Common.Icon_HS)
            Catch ex As Exception
                Intake_Time_Icons(3) = My.Resources.BedTime.Clone
            End Try
        Else
            Intake_Time_Icons(3) = My.Resources.BedTime.Clone
        End If
        Intake_Time_Icons(3).Tag = "Icon BedTime"
        If Config.Common.Icon_PRN.Trim.Length > 0 Then
            Try
                Intake_Time_Icons(4) = Common.Get_DB_Image(Config.Common.Icon_PRN)
            Catch ex As Exception
                Intake_Time_Icons(4) = My.Resources.prnicon
            End Try
        Else
            Intake_Time_Icons(4) = My.Resources.prnicon
        End If
        Intake_Time_Icons(4).Tag = "Icon PRN"


        Facility_Info.Facility_Adr1 = "438 River Street"
        Facility_Info.Facility_Adr2 = "Suite #123"
        Facility_Info.Facility_City = "Springfield"
        Facility_Info.Facility_Config = "-- Default --"
        Facility_Info.Facility_Custom_Set = "-- Default --"
        Facility_Info.Facility_Date_Format = 0
        Facility_Info.Facility_name = "Elders Facility"
        Facility_Info.Facility_Phone = "(999)555-1111"
        Facility_Info.Facility_State = "NY"
        Facility_Info.Facility_Zip = "01245"

        ' Grids start with no row selected, so nothing is highlighted before the user picks a row.
        dgvTopHD.ClearSelection()
        HeaderGrid1.ClearSelection()
        HeaderGrid2.ClearSelection()
        PrintGrid.ClearSelection()
        dgvBlist.ClearSelection()

        TabControl1.SelectedIndex = 0
        ' Setting SelectedIndex to the value it already has raises no SelectedIndexChanged event,
        ' so the handler is called directly to run its tab setup.
        TabControl1_SelectedIndexChanged(TabControl1, Nothing)
        ' Needs at least one configuration name in the list, or this assignment throws.
        Config_List.SelectedIndex = 0

        ' Gives the top header grid a current cell and selected first row whenever it has rows.
        If dgvTopHD.RowCount > 0 Then
            dgvTopHD.CurrentCell = dgvTopHD.Rows(0).Cells(0)
            dgvTopHD.Rows(0).Selected = True
        End If

        ' Width is set to 1024 only on screens at least that wide. The height stays unchanged.
        If Screen.PrimaryScreen.Bounds.Width >= 1024 Then
            Me.Size = New Drawing.Size(1024, Me.Size.Height)
        End If

        ' All header grid columns are locked, then only the C_MaxWidth column is reopened. That
        ' column's edits are therefore the only ones that reach Redraw_Top_Grid through
        ' CellEndEdit.
        For I As Integer = 0 To HeaderGrid2.ColumnCount - 1
            HeaderGrid2.Columns(I).ReadOnly = True
        Next

        For I As Integer = 0 To HeaderGrid1.ColumnCount - 1
            HeaderGrid1.Columns(I).ReadOnly = True
        Next
        HeaderGrid2.Columns(C_MaxWidth).ReadOnly = False
        HeaderGrid1.Columns(C_MaxWidth).ReadOnly = False

    End Sub

End Class
