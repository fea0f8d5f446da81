' Prepares the preview data and editor controls for a form that lays out custom print sets. It
' fills blank fields of sample patient (F) and medication (M) lines with placeholder text, loads a
' fixed set of sample lines into form-level fields, and lists the built-in and database-stored
' sets in FilterName. Tab and field selection decide which editing controls are visible and which
' format or justify choices are offered, and they trigger redraws that use the shared Cur_View
' flag. Return_Expiry turns the expiry settings in Config.Std into a concrete date for a header or
' a cell.
Imports Common
Imports Common.Non_SQL

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field whose trimmed text is empty gets a fixed placeholder, and any field that already
    ''' holds text is kept. The completed line is returned, so callers must assign it back, as
    ''' Read_DataFile does. Every field is read through .Trim, so each string field must be set (not
    ''' Nothing) before this is called.
    ''' </summary>
    Function Complete_M_Line(ML As Non_SQL.M_Line_Struc) As Non_SQL.M_Line_Struc
        If ML.AM_HOA.Trim.Length = 0 Then ML.AM_HOA = "0600"
        If ML.AM_Receive_Time.Trim.Length = 0 Then ML.AM_Receive_Time = "06:00 AM"
        If ML.Brand_Name.Trim.Length = 0 Then ML.Brand_Name = "RX Brand"
        If ML.CSA_Schedule.Trim.Length = 0 Then ML.CSA_Schedule = "4"
        If ML.HD_Group.Trim.Length = 0 Then ML.HD_Group = "N"
        If ML.Drug_Mfg.Trim.Length = 0 Then ML.Drug_Mfg = "Mfg"
        If ML.Generic_Name.Trim.Length = 0 Then ML.Generic_Name = "Generic"
        If ML.HS_HOA.Trim.Length = 0 Then ML.HS_HOA = "2200"
        If ML.HS_Receive_Time.Trim.Length = 0 Then ML.HS_Receive_Time = "10:00 PM"
        If ML.Main_Indication.Trim.Length = 0 Then ML.Main_Indication = "Drug Main Indication"
        If ML.Orig_Rx_Date.Trim.Length = 0 Then ML.Orig_Rx_Date = "06/06/1990"
        ' The original description first falls back to RX_Desc and only then to its own
        ' placeholder. This runs before RX_Desc is filled further down. With RX_Desc "X" and this
        ' field blank, the result is "X". With both blank, this field gets "Orig Description" and
        ' RX_Desc later gets its tablet placeholder.
        If ML.Orig_Rx_Desc.Trim.Length = 0 Then
            ML.Orig_Rx_Desc = ML.RX_Desc
            If ML.Orig_Rx_Desc.Trim.Length = 0 Then ML.Orig_Rx_Desc = "Orig Description"
        End If
        If ML.PM_HOA.Trim.Length = 0 Then ML.PM_HOA = "1200"
        If ML.PM_Receive_Time.Trim.Length = 0 Then ML.PM_Receive_Time = "12:00 PM"
        If ML.Presc_Adr1.Trim.Length = 0 Then ML.Presc_Adr1 = "Presc Adress #1"
        If ML.Presc_Adr2.Trim.Length = 0 Then ML.Presc_Adr2 = "Presc Adress #2"
        If ML.Presc_City.Trim.Length = 0 Then ML.Presc_City = "Presc City"

        If ML.Presc_First_Name.Trim.Length = 0 Then ML.Presc_First_Name = "Robert"
        If ML.Presc_Last_Name.Trim.Length = 0 Then ML.Presc_Last_Name = "Jones"
        If ML.Presc_MI.Trim.Length = 0 Then ML.Presc_MI = "L"

        If ML.Presc_Phone.Trim.Length = 0 Then ML.Presc_Phone = "(999) 999-9999"
        If ML.Presc_State.Trim.Length = 0 Then ML.Presc_State = "PrescSt"
        If ML.Presc_Zip.Trim.Length = 0 Then ML.Presc_Zip = "00000-1212"

        If ML.RX_Batch.Trim.Length = 0 Then ML.RX_Batch = "12345"
        If ML.RX_Desc.Trim.Length = 0 Then ML.RX_Desc = "White, Round Tablet"
        If ML.RX_Expiry.Trim.Length = 0 Then ML.RX_Expiry = "12/2019"

        If ML.RX_Form.Trim.Length = 0 Then ML.RX_Form = "TAB"
        If ML.Rx_Imprint.Trim.Length = 0 Then ML.Rx_Imprint = "12-LU"
        If ML.Rx_Instr.Trim.Length = 0 Then ML.Rx_Instr = "Take 1 Tab 4 times a day"

        If ML.RX_Intake_Code.Trim.Length = 0 Then ML.RX_Intake_Code = "1;1;1;1"
        If ML.RX_Name.Trim.Length = 0 Then ML.RX_Name = "Tylenol 500mg"
        If ML.Rx_NDCNo.Trim.Length = 0 Then ML.Rx_NDCNo = "12121212121"
        If ML.Rx_No.Trim.Length = 0 Then ML.Rx_No = "060011"

        If ML.RX_Prescriber.Trim.Length = 0 Then ML.RX_Prescriber = "Robert L. Jones"
        If ML.Side_Effects.Trim.Length = 0 Then ML.Side_Effects = "May cause headaches"

        If ML.Cautionary_Statement.Trim.Length = 0 Then ML.Cautionary_Statement = "Do not take with Water"

        If ML.SP_HOA.Trim.Length = 0 Then ML.SP_HOA = "1800"
        If ML.SP_Receive_Time.Trim.Length = 0 Then ML.SP_Receive_Time = "06:00 PM"
        Return ML
    End Function

    ''' <summary>
    ''' This works like Complete_M_Line, but for the patient line: only blank fields are replaced,
    ''' and the completed copy is returned for the caller to store.
    ''' </summary>
    Function Complete_F_Line(OF_Line As Non_SQL.F_Line_Struc) As Non_SQL.F_Line_Struc
        If OF_Line.Adr1.Trim.Length = 0 Then OF_Line.Adr1 = "Sample Adress #1"
        If OF_Line.Adr2.Trim.Length = 0 Then OF_Line.Adr2 = "Sample Adress #2"
        If OF_Line.City.Trim.Length = 0 Then OF_Line.City = "Sample City"
        If OF_Line.Allergies.Trim.Length = 0 Then OF_Line.Allergies = "No known Allergies"
        If OF_Line.AM_Receive_Time.Trim.Length = 0 Then OF_Line.AM_Receive_Time = "07:00 AM"

        If OF_Line.BirthDate.Trim.Length = 0 Then OF_Line.BirthDate = "02/02/1992"
        If OF_Line.BirthName.Trim.Length = 0 Then OF_Line.BirthName = "Joseph"
        If OF_Line.Diagnosis.Trim.Length = 0 Then OF_Line.Diagnosis = "Sample Diagnosis Text"
        If OF_Line.FileNo.Trim.Length = 0 Then OF_Line.FileNo = "12345"
        If OF_Line.Zip.Trim.Length = 0 Then OF_Line.Zip = "04874-2323"
        If OF_Line.FirstName.Trim.Length = 0 Then OF_Line.FirstName = "Betty"
        If OF_Line.Gender.Trim.Length = 0 Then OF_Line.Gender = "F"
        If OF_Line.HS_Receive_Time.Trim.Length = 0 Then OF_Line.HS_Receive_Time = "10:00 PM"
        If OF_Line.Language.Trim.Length = 0 Then OF_Line.Language = "EN"
        If OF_Line.LastName.Trim.Length = 0 Then OF_Line.LastName = "Richards"
        If OF_Line.Location.Trim.Length = 0 Then OF_Line.Location = "02/123"
        If OF_Line.Other.Trim.Length = 0 Then OF_Line.Other = "Other Extra Patient information"
        If OF_Line.Comments.Trim.Length = 0 Then OF_Line.Comments = "Patient Comments Section"
        If OF_Line.Patient_Doctor.Trim.Length = 0 Then OF_Line.Patient_Doctor = "Dr. Phil"
        If OF_Line.Phone.Trim.Length = 0 Then OF_Line.Phone = "(123) 456-7890"
        If OF_Line.PM_Receive_Time.Trim.Length = 0 Then OF_Line.PM_Receive_Time = "12:00 PM"
        If OF_Line.SP_Receive_Time.Trim.Length = 0 Then OF_Line.SP_Receive_Time = "06:00 PM"
        If OF_Line.State.Trim.Length = 0 Then OF_Line.State = "New York"
        Return OF_Line
    End Function

    ''' <summary>
    ''' Each sample line is parsed first with the current Config.Std flags, then completed, so
    ''' placeholders appear only where the parsed text left a field blank. The results go into the
    ''' form-level F_Line, M_Line1, M_Line2 and M_PRN_Line fields, which other members of the form
    ''' read.
    ''' </summary>
    Sub Read_DataFile()
        F_Line = Common.Read_F_Line("FID_12345,Richard,Betty,,1951/11/16,111 STREET RD.,,THATCITY,CA,12345,,2013-05-08,7,EN,,Preview Facility,,,,M,,,,,,,", Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
        F_Line = Complete_F_Line(F_Line)

        ' Both regular medication samples are parsed with the same Force_Db_Desc flag as the PRN
        ' sample below.
        M_Line1 = Common.Read_M_Line("M123123,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule 4 times a day,DR. MC CARTHY,1;1;1;1,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,NOT SET,NOT SET,,,,,,", Config.Std.Force_Db_Desc)
        M_Line1 = Complete_M_Line(M_Line1)
        M_Line2 = Common.Read_M_Line("M349872,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets 4 times a day,DR. NAUTS,2;2;2;4,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,NOT SET,NOT SET,,,,,,", Config.Std.Force_Db_Desc)
        M_Line2 = Complete_M_Line(M_Line2)
        M_PRN_Line = Common.Read_M_Line("M345098,TYLENOL W/CODEINE 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,NOT SET,NOT SET,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,", Config.Std.Force_Db_Desc)
        M_PRN_Line = Complete_M_Line(M_PRN_Line)
    End Sub

    ''' <summary>
    ''' FilterName is rebuilt from scratch: the default entry and six fixed set names come first,
    ''' then one entry per row of the SETS table. Custom_Sets is appended to here but never cleared.
    ''' If it starts empty, the database set shown at FilterName index i is therefore Custom_Sets
    ''' item i - 7.
    ''' </summary>
    Sub Get_All_Custom_Sets()
        Dim Item As Custom_Sets_Struc

        FilterName.Items.Clear()
        FilterName.Items.Add("None (Default)")

        FilterName.Items.Add("Jalrifen")
        FilterName.Items.Add("#3 - Silver")
        FilterName.Items.Add("#4 - Titanium")
        FilterName.Items.Add("#5 - Med Photos Small")
        FilterName.Items.Add("#6 - Med Photos Medium")
        FilterName.Items.Add("#7 - Med Photos Large")

        ' If the connection cannot be opened, the list keeps only the seven fixed entries.
        With New SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(.Conn, Common.Custom_DataBase, True, False) Then
                .Cmd = .Conn.CreateCommand

                ' SET_NO is column 0 and SET_NAME is column 1, and the rows come back sorted by
                ' name. DISTINCT applies to the pair, so one name stored with two numbers appears
                ' twice.
                .Cmd.CommandText = "SELECT DISTINCT SET_NO, SET_NAME FROM SETS ORDER BY SET_NAME"
                Try
                    .Rdr = .Cmd.ExecuteReader

                    Do While .Rdr.Read
                        Item.Set_Name = .Rdr(1).ToString
                        Item.Set_No = .Rdr(0)
                        Custom_Sets.Add(Item)
                        ' Each row goes into both lists in the same order, which keeps the index
                        ' offset between them constant.
                        FilterName.Items.Add(.Rdr(1).ToString)
                    Loop
                    .Rdr.Close()
                Catch ex As Exception
                    ' On a read error the message is shown and any rows already added stay in both
                    ' lists.
                    MsgBox(ex.Message)
                Finally
                    ' The Finally block closes the reader whether or not the loop finished.
                    If .Rdr IsNot Nothing Then .Rdr.Close()
                End Try
                .Conn.Close()
            End If
            .Dispose()
        End With

        ' The last item is selected: the alphabetically last database set if any rows were read,
        ' otherwise the last fixed entry.
        FilterName.SelectedIndex = FilterName.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Every editing control is first made visible and the arrow buttons hidden; each tab branch
    ''' then hides what it does not use. Each branch loads that tab's field list into cbo_Info, sets
    ''' the scroll ranges and selects the first grid row. Tabs 0 to 3 switch Cur_View from "P" back
    ''' to "S" and redraw both the top header and the blisters. Tab 4 instead picks the view from
    ''' PRN_Std_Hdr.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Txt_Locx.Visible = True
        Txt_Locy.Visible = True
        Txt_Maxwidth.Visible = True
        Txt_format.Visible = True
        Txt_Justify.Visible = True
        Txt_Name.Visible = True
        Txt_Size.Visible = True
        Txt_Style.Visible = True
        Txt_Texte.Visible = True
        cb_format.Visible = True
        cb_FontName.Visible = True
        cb_FontStyle.Visible = True
        cb_Justify.Visible = True
        Num_Locx.Visible = True
        Num_LocY.Visible = True
        Num_FontSize.Visible = True
        Num_Max_Wdth.Visible = True
        LeftBtn.Visible = False
        RightBtn.Visible = False

        ' Each branch checks RowCount before setting CurrentCell, because indexing Rows(0) on an
        ' empty grid would throw.
        If CType(sender, TabControl).SelectedIndex = 0 Then
            cbo_Info.Items.Clear()
            cbo_Info.Items.AddRange(lTOPHD_Info)
            Num_LocY.Visible = True
            Txt_Locy.Visible = True
            ' The horizontal range is 850 on the header and print tabs and 220 on the blister tab.
            HScrollBar1.Maximum = 850
            VScrollBar1.Maximum = 200
            dgvTopHD.ClearSelection()
            HDR_Adjust.Visible = False
            If dgvTopHD.RowCount > 0 Then
                dgvTopHD.CurrentCell = dgvTopHD.Rows(0).Cells(0)
                dgvTopHD.Rows(0).Selected = True
            End If
            Redraw_Top_Hdr(sender, e)
            If Cur_View = "P" Then
                Cur_View = "S"
                Redraw_Top_Hdr(sender, e)
                Redraw_Blisters(sender, e)
            End If

        ElseIf CType(sender, TabControl).SelectedIndex = 1 Then
            cbo_Info.Items.Clear()
            cbo_Info.Items.AddRange(lHDR1_Info)
            Num_LocY.Visible = False
            Txt_Locy.Visible = False
            HDR_Adjust.Visible = True

            Txt_Justify.Visible = False
            cb_Justify.Visible = False
            GroupBox3.Visible = False
            Num_Max_Wdth.Visible = False
            Txt_Maxwidth.Visible = False

            HScrollBar1.Maximum = 850

            HeaderGrid1.ClearSelection()
            ' Hdr_Format records which header grid (1 or 2) is being edited, so the grid redraw
            ' that follows uses the matching layout.
            Config.Std.Hdr_Format = "1"
            If HeaderGrid1.RowCount > 0 Then
                HeaderGrid1.CurrentCell = HeaderGrid1.Rows(0).Cells(0)
                HeaderGrid1.Rows(0).Selected = True
            End If
            Redraw_Top_Grid(sender, e)
            If Cur_View = "P" Then
                Cur_View = "S"
                Redraw_Top_Hdr(sender, e)
                Redraw_Blisters(sender, e)

            End If

        ElseIf CType(sender, TabControl).SelectedIndex = 2 Then
            cbo_Info.Items.Clear()
            cbo_Info.Items.AddRange(lHDR2_Info)
            HScrollBar1.Maximum = 850
            Num_LocY.Visible = False
            Txt_Locy.Visible = False
            HDR_Adjust.Visible = True

            Txt_Justify.Visible = False
            cb_Justify.Visible = False
            GroupBox3.Visible = False
            Num_Max_Wdth.Visible = False
            Txt_Maxwidth.Visible = False

            HeaderGrid2.ClearSelection()
            Config.Std.Hdr_Format = "2"
            If HeaderGrid2.RowCount > 0 Then
                HeaderGrid2.CurrentCell = HeaderGrid2.Rows(0).Cells(0)
                HeaderGrid2.Rows(0).Selected = True
            End If

            Redraw_Top_Grid(sender, e)
            If Cur_View = "P" Then
                Cur_View = "S"
                Redraw_Top_Hdr(sender, e)
                Redraw_Blisters(sender, e)
            End If

        ElseIf CType(sender, TabControl).SelectedIndex = 3 Then
            cbo_Info.Items.Clear()
            cbo_Info.Items.AddRange(lBLIST_Info)
            ' The blister tab has the narrowest horizontal range. Its Y controls stay visible from
            ' the reset at the top of the handler.
            HScrollBar1.Maximum = 220
            VScrollBar1.Maximum = 200
            dgvBlist.ClearSelection()
            If dgvBlist.RowCount > 0 Then
                dgvBlist.CurrentCell = dgvBlist.Rows(0).Cells(0)
                dgvBlist.Rows(0).Selected = True
            End If
            HDR_Adjust.Visible = False
            Redraw_Blisters(sender, e)
            If Cur_View = "P" Then
                Cur_View = "S"
                Redraw_Top_Hdr(sender, e)
                Redraw_Blisters(sender, e)

            End If

        ElseIf CType(sender, TabControl).SelectedIndex = 4 Then
            cbo_Info.Items.Clear()
            cbo_Info.Items.AddRange(lPRN_Info)
            Num_LocY.Visible = True
            Txt_Locy.Visible = True
            HScrollBar1.Maximum = 850
            VScrollBar1.Maximum = 200
            HDR_Adjust.Visible = False
            PrintGrid.ClearSelection()
            ' The default-generation control is offered only while PrintGrid has no rows.
            If PrintGrid.RowCount > 0 Then
                PrintGrid.CurrentCell = PrintGrid.Rows(0).Cells(0)
                PrintGrid.Rows(0).Selected = True
                PRN_Gen_Default.Visible = False

            Else
                PRN_Gen_Default.Visible = True
            End If
            ' Unlike the other tabs, the print tab can switch the view to "P", and it always
            ' redraws both parts.
            If Config.Std.PRN_Std_Hdr Then
                Cur_View = "S"
            Else
                Cur_View = "P"
            End If
            Redraw_Top_Hdr(sender, e)


            Redraw_Blisters(sender, e)

        End If


    End Sub

    ''' <summary>
    ''' The handler detaches itself while it resizes, so any Resize raised by these size changes
    ''' cannot re-enter it; it is re-attached at the end. Because it has no Handles clause, it runs
    ''' only after an AddHandler. Example: a 1400 x 1000 form gives a 1160 x 386 tab control and
    ''' 1140 x 386 grids.
    ''' </summary>
    Private Sub Form1_Resize(sender As Object, e As EventArgs)
        RemoveHandler Me.Resize, AddressOf Form1_Resize
        TabControl1.Size = New Size(Me.Size.Width - 240, Me.Size.Height - 614)

        HeaderGrid1.Size = New Size(TabControl1.Size.Width - 20, Me.Size.Height - 614)
        HeaderGrid2.Size = New Size(TabControl1.Size.Width - 20, Me.Size.Height - 614)
        dgvBlist.Size = New Size(TabControl1.Size.Width - 20, Me.Size.Height - 614)
        dgvTopHD.Size = New Size(TabControl1.Size.Width - 20, Me.Size.Height - 614)
        PrintGrid.Size = New Size(TabControl1.Size.Width - 20, Me.Size.Height - 614)
        TabControl1.Refresh()
        AddHandler Me.Resize, AddressOf Form1_Resize

    End Sub

    ''' <summary>
    ''' Font lists are reloaded with fixed defaults, then the format and justify choices are picked
    ''' from the field name. The order of the tests matters: date names win first, and RX_PHOTO is
    ''' caught before the general "RX" prefix. A "2D" field gets cell formats only on the blister
    ''' tab (index 3); elsewhere it falls through to the later tests. The date, 2D and RX branches
    ''' leave cb_Justify's items as they were.
    ''' </summary>
    Private Sub cbo_Info_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo_Info.SelectedIndexChanged
        GroupBox3.Visible = True

        cb_FontName.Items.Clear()
        cb_FontName.Items.AddRange(lFontName)
        cb_FontName.SelectedIndex = 1

        cb_FontStyle.Items.Clear()
        cb_FontStyle.Items.AddRange(lFontStyle)
        cb_FontStyle.SelectedIndex = 0

        ' Contains and "=" compare case-sensitively, but the RX test below upper-cases the text
        ' first, so "rx_name" still matches it.
        If cbo_Info.Text.Contains("DATE") Or cbo_Info.Text = "EXPIRY" Or cbo_Info.Text = "PATIENTBIRTH" Or cbo_Info.Text = "DAY" Then
            cb_format.Items.Clear()
            cb_format.Items.AddRange(Date_Format_List.ToArray)
            cb_format.Tag = "DATES"
        ElseIf cbo_Info.Text.Contains("RX_PHOTO") Then
            cb_FontName.Items.Clear()

            cb_FontStyle.Items.Clear()
            Num_FontSize.Value = 8
            GroupBox3.Visible = False

            cb_format.Items.Clear()
            cb_format.Items.AddRange(lMedPHotoSize)

            cb_Justify.Items.Clear()

        ElseIf cbo_Info.Text.Contains("2D") And TabControl1.SelectedIndex = 3 Then

            cb_format.Items.Clear()
            cb_format.Items.AddRange(lFormat_2D_Cell.ToArray)
            cb_format.Tag = "2D"

        ElseIf cbo_Info.Text.ToUpper.StartsWith("RX") Then
            cb_format.Items.Clear()
            cb_format.Items.AddRange(lFormatRXFields)
            cb_format.Tag = "RX"
        ElseIf cbo_Info.Text.Contains("LOGO") Or cbo_Info.Text.Contains("PHOTO") Or cbo_Info.Text.Contains("ICON") Then
            cb_FontName.Items.Clear()
            cb_FontStyle.Items.Clear()
            Num_FontSize.Value = 8
            GroupBox3.Visible = False

            cb_format.Items.Clear()

            cb_Justify.Items.Clear()
            cb_Justify.Items.AddRange(lJustify_Logo)
            cb_Justify.SelectedIndex = 0
        Else
            cb_Justify.Items.Clear()
            cb_Justify.Items.AddRange(lJustify)
            cb_Justify.SelectedIndex = 0
            cb_format.Items.Clear()

        End If
        ' The format controls are shown only when a list was loaded. An empty list also clears the
        ' Tag, so no stale category stays behind.
        If cb_format.Items.Count = 0 Then
            Txt_format.Visible = False
            cb_format.Visible = False
            cb_format.Tag = ""
        Else
            Txt_format.Visible = True
            cb_format.Visible = True
            cb_format.SelectedIndex = 0

        End If
        If cb_Justify.Items.Count = 0 Then
            cb_Justify.Visible = False
            Txt_Justify.Visible = False

        Else
            cb_Justify.Visible = True
            Txt_Justify.Visible = True
        End If
        ' On the two header tabs, the justify, vertical-scroll and Y controls are always hidden,
        ' whatever the branch above showed.
        If TabControl1.SelectedIndex = 1 Or TabControl1.SelectedIndex = 2 Then
            cb_Justify.Visible = False
            Txt_Justify.Visible = False
            VScrollBar1.Visible = False
            Num_LocY.Visible = False
            Txt_Locy.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Loc "HDR" reads Expiry_On_HDR and Loc "CELL" reads Expiry_Within_cell. A date is computed
    ''' only when that setting names the print type or "BOTH" and the matching period is above zero.
    ''' Expiry_CalcDate 0 counts from Start_Date, 1 counts from now, and any other value keeps the
    ''' default. For example, STD with a period of 30, "BOTH" and CalcDate 0 gives Start_Date plus
    ''' 30 days, at midnight.
    ''' </summary>
    Function Return_Expiry(Start_Date As DateTime, Print_Type As String, Loc As String) As DateTime
        ' This far-future default is returned whenever no rule applies, including for an unknown
        ' Loc or Print_Type.
        Dim xExp As DateTime = #12/31/2099#
        If Loc = "HDR" Then
            If Print_Type = "PRN" And (Config.Std.Expiry_On_HDR = "PRN" Or Config.Std.Expiry_On_HDR = "BOTH") And Config.Std.Expiry_Period_PRN > 0 Then
                If Config.Std.Expiry_CalcDate = 0 Then
                    ' .Date drops the time of day, so the expiry always falls at midnight.
                    xExp = Start_Date.AddDays(Config.Std.Expiry_Period_PRN).Date
                ElseIf Config.Std.Expiry_CalcDate = 1 Then
                    xExp = Now.AddDays(Config.Std.Expiry_Period_PRN).Date
                End If

            ElseIf Print_Type = "STD" And (Config.Std.Expiry_On_HDR = "STD" Or Config.Std.Expiry_On_HDR = "BOTH") And Config.Std.Expiry_Period > 0 Then
                If Config.Std.Expiry_CalcDate = 0 Then
                    xExp = Start_Date.AddDays(Config.Std.Expiry_Period).Date
                ElseIf Config.Std.Expiry_CalcDate = 1 Then
                    xExp = Now.AddDays(Config.Std.Expiry_Period).Date
                End If

            Else
                xExp = #12/31/2099#
            End If
        ElseIf Loc = "CELL" Then

            If Print_Type = "PRN" And (Config.Std.Expiry_Within_cell = "PRN" Or Config.Std.Expiry_Within_cell = "BOTH") And Config.Std.Expiry_Period_PRN > 0 Then
                If Config.Std.Expiry_CalcDate = 0 Then
                    xExp = Start_Date.AddDays(Config.Std.Expiry_Period_PRN).Date
                ElseIf Config.Std.Expiry_CalcDate = 1 Then
                    xExp = Now.AddDays(Config.Std.Expiry_Period_PRN).Date
                End If

            ElseIf Print_Type = "STD" And (Config.Std.Expiry_Within_cell = "STD" Or Config.Std.Expiry_Within_cell = "BOTH") And Config.Std.Expiry_Period > 0 Then
                If Config.Std.Expiry_CalcDate = 0 Then
                    xExp = Start_Date.AddDays(Config.Std.Expiry_Period).Date
                ElseIf Config.Std.Expiry_CalcDate = 1 Then
                    xExp = Now.AddDays(Config.Std.Expiry_Period).Date
                End If

            Else
                xExp = #12/31/2099#
            End If
        End If
        Return xExp
    End Function

End Class
