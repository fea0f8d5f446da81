' Event handlers for the configuration form held in Form1. They keep the expiry radio buttons and
' their two day counts in step, show, hide or enable controls that depend on other choices, and
' rebuild the print-set lists from the custom database. Several handlers detach groups of event
' handlers, change controls and then attach the handlers again, so the changes made in code happen
' while those handlers are off. Config_Changed is the central dispatcher: it either marks the
' configuration as edited through Configuration_Change and Set_Buttons, or reloads the form for a
' newly chosen configuration, prescriber or facility.
Option Explicit On

Imports System.IO
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports System.Drawing.Text
Imports MySql.Data
Imports ZentazaCommon
Imports com.google.zxing
Imports com.google.zxing.qrcode
Imports com.google.zxing.common
Imports System.Security.Cryptography
Imports System.IO.Compression

Partial Module Main_Module


    ''' <summary>
    ''' Runs for both the expiry radio buttons and the numeric day counts. A radio button sender
    ''' makes the counts follow the chosen kind, and any other sender makes the buttons follow the
    ''' counts. The expiry handlers stay detached for the whole body, so the Value and Checked
    ''' changes made here are set while those handlers are off.
    ''' </summary>
    Public Sub Expiry_Period_ValueChanged(sender As Object, e As EventArgs)
        Remove_Expiry_Handlers()
        ' A chosen standard, both or PRN option fills its zero count with the 180-day default.
        ' None on both cell and header zeroes both counts and hides the calculated date.
        If TypeOf (sender) Is RadioButton Then
            Form1.Expiry_Calc_Date.Visible = True
            Form1.Expiry_Calc_Label.Visible = True
            ' For example, checking Expiry_Cell_STD while Expiry_Period is 0 sets it to 180 and
            ' leaves Expiry_PRN alone here.
            If (Form1.Expiry_Cell_STD.Checked Or Form1.Expiry_Hdr_STD.Checked) And Form1.Expiry_Period.Value = 0 Then
                If Form1.Expiry_Period.Value = 0 Then : Form1.Expiry_Period.Value = 180 : End If
            ElseIf Form1.Expiry_Cell_Both.Checked Or Form1.Expiry_Hdr_Both.Checked Then
                If Form1.Expiry_Period.Value = 0 Then : Form1.Expiry_Period.Value = 180 : End If
                If Form1.Expiry_PRN.Value = 0 Then : Form1.Expiry_PRN.Value = 180 : End If
            ElseIf Form1.Expiry_Cell_PRN.Checked Or Form1.Expiry_Hdr_PRN.Checked Then
                If Form1.Expiry_PRN.Value = 0 Then : Form1.Expiry_PRN.Value = 180 : End If
            ElseIf Form1.Expiry_Cell_None.Checked And Form1.Expiry_Hdr_None.Checked Then
                Form1.Expiry_PRN.Value = 0
                Form1.Expiry_Period.Value = 0
                Form1.Expiry_Calc_Date.Visible = False
                Form1.Expiry_Calc_Label.Visible = False
            End If
            ' Counts whose kind is chosen by neither cell nor header are zeroed. With Cell_PRN and
            ' Hdr_None checked, Expiry_PRN keeps its value and Expiry_Period becomes 0.
            If (Not Form1.Expiry_Cell_PRN.Checked And Not Form1.Expiry_Hdr_PRN.Checked And Not Form1.Expiry_Hdr_Both.Checked And Not Form1.Expiry_Cell_Both.Checked) Then Form1.Expiry_PRN.Value = 0
            If (Not Form1.Expiry_Cell_STD.Checked And Not Form1.Expiry_Hdr_STD.Checked And Not Form1.Expiry_Hdr_Both.Checked And Not Form1.Expiry_Cell_Both.Checked) Then Form1.Expiry_Period.Value = 0
        Else
            ' A count was edited. The radio buttons are set to the matching kind only when the
            ' current choice does not already cover it.
            Form1.Expiry_Calc_Date.Visible = True
            Form1.Expiry_Calc_Label.Visible = True
            ' Both counts at 0 mean no expiry, so None is checked on cell and header and the
            ' calculated date is hidden.
            If Form1.Expiry_Period.Value = 0 And Form1.Expiry_PRN.Value = 0 Then
                Form1.Expiry_Cell_None.Checked = True
                Form1.Expiry_Hdr_None.Checked = True
                Form1.Expiry_Calc_Date.Visible = False
                Form1.Expiry_Calc_Label.Visible = False
            ElseIf Form1.Expiry_Period.Value = 0 And Form1.Expiry_PRN.Value > 0 Then
                If (Not Form1.Expiry_Cell_PRN.Checked And Not Form1.Expiry_Hdr_PRN.Checked And Not Form1.Expiry_Hdr_Both.Checked And Not Form1.Expiry_Cell_Both.Checked) Then
                    Form1.Expiry_Cell_PRN.Checked = True
                    Form1.Expiry_Hdr_PRN.Checked = True
                End If
            ElseIf Form1.Expiry_Period.Value > 0 And Form1.Expiry_PRN.Value = 0 Then
                If (Not Form1.Expiry_Cell_STD.Checked And Not Form1.Expiry_Hdr_STD.Checked And Not Form1.Expiry_Hdr_Both.Checked And Not Form1.Expiry_Cell_Both.Checked) Then
                    Form1.Expiry_Cell_STD.Checked = True
                    Form1.Expiry_Hdr_STD.Checked = True
                End If
            ElseIf Form1.Expiry_Period.Value > 0 And Form1.Expiry_PRN.Value > 0 Then
                If Not (Form1.Expiry_Hdr_Both.Checked Or Form1.Expiry_Cell_Both.Checked) Then
                    If (Form1.Expiry_Cell_STD.Checked And Form1.Expiry_Hdr_None.Checked) _
                   Or (Form1.Expiry_Cell_STD.Checked And Form1.Expiry_Hdr_STD.Checked) _
                   Or (Form1.Expiry_Hdr_STD.Checked And Form1.Expiry_Cell_None.Checked) Then
                        Form1.Expiry_Hdr_Both.Checked = True
                    ElseIf (Form1.Expiry_Cell_PRN.Checked And Form1.Expiry_Hdr_None.Checked) _
                   Or (Form1.Expiry_Cell_PRN.Checked And Form1.Expiry_Hdr_PRN.Checked) _
                   Or (Form1.Expiry_Hdr_PRN.Checked And Form1.Expiry_Cell_None.Checked) Then
                        Form1.Expiry_Hdr_Both.Checked = True
                    End If
                End If
            End If
        End If
        FontSize_KeyPress(Form1, Nothing)
        Add_Expiry_Handlers()
    End Sub
    Public Sub Custom_SetName_Changed(sender As Object, e As EventArgs)
        ' Indexes 4 to 6 are the three Med Photos entries added by Reset_Filternames. Without
        ' Use_Pill_Photos the selection falls back to index 3, "#4 - Titanium".
        If (Form1.Custom_SetName.SelectedIndex = 4 Or Form1.Custom_SetName.SelectedIndex = 5 Or Form1.Custom_SetName.SelectedIndex = 6) And Not Form1.Use_Pill_Photos.Checked Then
            Form1.Custom_SetName.SelectedIndex = 3
            MsgBox("You need to enable Pill Photos before you can use this Print Option")
        End If
    End Sub
    Public Sub Date_Format_CheckedChanged(sender As Object, e As EventArgs)
        SetExample_logo()
        ' Separate interval-time labels and non-continuous cards both force compression on. The
        ' yellow/blue compression and 7-day validation options show only while compression is on.
        If Form1.INT_Times_Separate_Labels.Checked Then Form1.Compress_Button_Yes.Checked = True
        If Form1.Allow_Non_Continuous.Checked Then Form1.Compress_Button_Yes.Checked = True
        If Form1.Compress_Button_Yes.Checked Then
            Form1.Compress_Yellow_Blue_Label.Visible = True
            Form1.Compress_Yellow_Blue_Tray.Visible = True
            Form1.Validate_7_day_Yellow_Blue.Visible = True
        Else
            Form1.Compress_Yellow_Blue_Label.Visible = False
            Form1.Compress_Yellow_Blue_Tray.Visible = False
            Form1.Validate_7_day_Yellow_Blue.Visible = False
        End If
        ' The 32-cell label swaps the 28-cell tray tab for the 32-cell one. Unchecking Weekly_32
        ' when hiding it keeps a hidden option from staying selected.
        If Form1.Label_32.Checked Then
            ShowTabPage(Form1.Cell_32, Form1.Tray_TabControl)
            HideTabPage(Form1.Cell_28, Form1.Tray_TabControl)
            Form1.Weekly_32.Visible = True
            Form1.Weekly_32_Video.Visible = True
        Else
            ShowTabPage(Form1.Cell_28, Form1.Tray_TabControl)
            HideTabPage(Form1.Cell_32, Form1.Tray_TabControl)
            Form1.Weekly_32.Visible = False
            Form1.Weekly_32.Checked = False
            Form1.Weekly_32_Video.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows, as the tool tip of Date_Format, how the header begins: the logo file when the header
    ''' prints it, then the chosen date format.
    ''' </summary>
    Public Sub SetExample_logo()
        Dim Example As String = Form1.Date_Format.Text
        ' The logo name goes in front only when a file is given. A path ending in logo.png with
        ' format dd/MM gives "[logo.png]  dd/MM".
        If Form1.Logo_Header.Checked And Form1.PharmLogoFileName.Text.Trim.Length > 0 Then
            Example = "[" & Path.GetFileName(Form1.PharmLogoFileName.Text.Trim) & "]  " & Example
        End If
        Form1.ToolTip1.SetToolTip(Form1.Date_Format, Example)
    End Sub

    ''' <summary>
    ''' The generic text is printed with the brand only, so it can be edited only while Print
    ''' Brand is checked.
    ''' </summary>
    Public Sub Generic_Check_CheckedChanged(sender As Object, e As EventArgs)
        Form1.Gen_Txt_Texte.Enabled = Form1.Generic_Check.Checked
    End Sub

    ''' <summary>
    ''' The PRN numbering and number order apply only when PRN numbers are printed.
    ''' </summary>
    Public Sub PRN_Num_CheckedChanged(sender As Object, e As EventArgs)
        ' Parent is used so the whole container around each control is enabled or disabled, not
        ' only the control itself.
        Form1.PRN_Num_Static.Parent.Enabled = Form1.PRN_Num.Checked
        Form1.PRN_Num_Order_RLT.Parent.Enabled = Form1.PRN_Num.Checked
    End Sub

    ''' <summary>
    ''' Font sizes take digits only. Called with no key (e Nothing) it has nothing to check.
    ''' </summary>
    Public Sub FontSize_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e Is Nothing Then Exit Sub
        ' Control characters such as backspace pass, so only printable non-digits are blocked.
        If Not Char.IsDigit(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' In Instruction Mode no pills are dispensed, so the number of meds in a blister does not apply.
    ''' </summary>
    Public Sub Cells_Instr_CheckChanged(sender As Object, e As EventArgs)
        Form1.Blister_Limit_Meds.Enabled = Not Form1.Cells_Instr.Checked
    End Sub

    ''' <summary>
    ''' Rebuilds the print-set list. Seven fixed entries always take indexes 0 to 6, and
    ''' Custom_SetName_Changed relies on those positions.
    ''' </summary>
    Public Sub Reset_Filternames()
        Form1.Custom_SetName.Items.Clear()
        Form1.Custom_SetName.Items.Add("None (Default)")
        Form1.Custom_SetName.Items.Add("Genoa")
        Form1.Custom_SetName.Items.Add("#3 - Silver")
        Form1.Custom_SetName.Items.Add("#4 - Titanium")
        Form1.Custom_SetName.Items.Add("#5 - Med Photos Small")
        Form1.Custom_SetName.Items.Add("#6 - Med Photos Medium")
        Form1.Custom_SetName.Items.Add("#7 - Med Photos Large")
        ' Set names from the SETS table of the custom database follow the fixed entries. If the
        ' connection does not open, only the fixed entries remain.
        Dim DB_Actions_lbl As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(DB_Actions_lbl.Conn, Common.Custom_DataBase, True, False) Then
            DB_Actions_lbl.Cmd = DB_Actions_lbl.Conn.CreateCommand
            DB_Actions_lbl.Cmd.CommandText = "SELECT DISTINCT SET_NAME FROM SETS"
            ' A read error is swallowed, so the list keeps whatever rows were added before the
            ' failure.
            Try
                DB_Actions_lbl.Rdr = DB_Actions_lbl.Cmd.ExecuteReader
                While DB_Actions_lbl.Rdr.Read()
                    Form1.Custom_SetName.Items.Add(DB_Actions_lbl.Rdr(0).ToString)
                End While
                DB_Actions_lbl.Rdr.Close()
            Catch ex As Exception
            End Try
            DB_Actions_lbl.Conn.Close()
        End If
        DB_Actions_lbl.Dispose()

        ' The facility list is the print-set list shifted by one behind "-- Standard --". Its text
        ' is saved before clearing and restored afterwards, and a value no longer listed falls
        ' back to "-- Standard --".
        Dim T As String = Form1.Facility_Custom_Set.Text
        Form1.Facility_Custom_Set.Items.Clear()
        Form1.Facility_Custom_Set.Items.Add("-- Standard --")
        For i As Integer = 0 To Form1.Custom_SetName.Items.Count - 1
            Form1.Facility_Custom_Set.Items.Add(Form1.Custom_SetName.Items(i))
        Next
        Form1.Facility_Custom_Set.Text = T
        If Form1.Facility_Custom_Set.SelectedIndex = -1 Then Form1.Facility_Custom_Set.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Called with FileSystemEventArgs, so it is wired to a file-system watcher. It waits 500 ms
    ''' before reading the database, then rebuilds the lists and restores the previous choice by
    ''' name, or "None (Default)" if that choice is gone.
    ''' </summary>
    Public Sub Custom_Set_Changed(sender As Object, e As FileSystemEventArgs)
        Threading.Thread.Sleep(500)
        Dim C As String = Form1.Custom_SetName.Text
        Reset_Filternames()
        Form1.Custom_SetName.SelectedItem = C
        If Form1.Custom_SetName.SelectedIndex = -1 Then Form1.Custom_SetName.SelectedIndex = 0
    End Sub
    Public Sub Icon_CheckChanged(sender As Object, e As EventArgs)
        ' The icon chooser button is shown only while interval-time icons are on.
        If Form1.Int_Time_Icon.Checked Then
            Form1.Choose_Icons.Visible = True
        Else
            Form1.Choose_Icons.Visible = False
        End If
    End Sub
    Public Sub Choose_Icon_Click(sender As Object, e As EventArgs)
        Icon_Chooser.ShowDialog()
    End Sub
    Public Sub ManageConfigurationsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Why_OK_Not_Enabled being visible blocks the manager. Otherwise the current configuration
        ' is saved first so the manager works with it.
        If Not Form1.Why_OK_Not_Enabled.Visible Then
            Save_Config()
            Config_Mgr.ShowDialog()
            Remove_All_change_Handlers()
            Remove_Prescribers_Handlers()
            Remove_Facility_Handlers()
            ' After the manager closes, the form is initialised again with every handler group
            ' detached. All groups are then attached again, so the reload does not mark the
            ' configuration as edited.
            Initialize_Form(False)
            Remove_Handlers()
            Remove_eMAR_Handlers()
            Remove_Expiry_Handlers()
            Set_All_change_Handlers()
            Set_Handlers()
            Add_eMAR_Handlers()
            Add_Expiry_Handlers()
            Add_Facility_Handlers()
            Add_Prescribers_Handlers()
        Else
            MsgBox("There are errors in the current configuration.  Please fix before going to Configuration Manager")
        End If
    End Sub
    Public Sub Config_Changed(sender As Object, e As EventArgs)
        ' Sender is late-bound, so any control with a Name property can call in. Controls whose
        ' names start with QM_ are ignored completely.
        If Not sender.name.ToString.ToUpper.StartsWith("QM_") Then
            If sender.name.ToString.ToUpper = "CONFIG_LIST" Then
                ' Choosing a configuration loads it with all handler groups off.
                ' Configuration_Change is then cleared, since the freshly loaded settings are
                ' unedited.
                Remove_All_change_Handlers()
                Remove_Prescribers_Handlers()
                Remove_Facility_Handlers()
                Remove_eMAR_Handlers()
                Change_Of_Config(Form1, Nothing)
                ' DoEvents processes pending messages while the handlers are still detached.
                Common.DoEvents()
                Configuration_Change = False
                Set_Buttons()
                Remove_Handlers()
                Remove_Expiry_Handlers()
                Set_All_change_Handlers()
                Set_Handlers()
                Add_Prescribers_Handlers()
                Add_Facility_Handlers()
                Add_eMAR_Handlers()
                Add_Expiry_Handlers()
            ElseIf sender.name.ToString.ToUpper = "PRESC_FULLNAME" Then
                ' A new prescriber or facility reloads only its own fields. Only the general and
                ' that group's handlers are detached during the reload.
                Remove_All_change_Handlers()
                Remove_Prescribers_Handlers()
                Presc_Fullname_SelectedIndexChanged(Form1, Nothing)
                Common.DoEvents()
                Set_Buttons()
                Set_All_change_Handlers()
                Add_Prescribers_Handlers()
            ElseIf sender.name.ToString.ToUpper = "FAC_ID" Then
                Remove_All_change_Handlers()
                Remove_Facility_Handlers()
                Facility_ID_SelectedIndexChanged(Form1, Nothing)
                Common.DoEvents()
                Set_Buttons()
                Set_All_change_Handlers()
                Add_Facility_Handlers()
            Else
                ' Controls not on Config_Ignore_List mark the configuration as edited. Listed
                ' controls only refresh the buttons, with handlers off, and leave
                ' Configuration_Change unchanged.
                If Not In_Ignore_List(sender.name.ToUpper, Config_Ignore_List) Then
                    Configuration_Change = True
                    Set_Buttons()
                Else
                    Remove_All_change_Handlers()
                    Remove_Handlers()
                    Remove_Prescribers_Handlers()
                    Common.DoEvents()
                    Set_Buttons()
                    Set_All_change_Handlers()
                    Set_Handlers()
                    Add_Prescribers_Handlers()
                End If
            End If
        End If
    End Sub
    Public Sub Color_Select_Click(sender As Object, e As EventArgs)

        ' Only color sets with a non-blank name are offered. The dialog is shown modally after the
        ' list is filled.
        Color_Sel.ColSet_NAme.Items.Clear()
        For I1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets.Item(I1).Color_Set_Name.Trim.Length > 0 Then
                Color_Sel.ColSet_NAme.Items.Add(Config.Common.Color_Sets.Item(I1).Color_Set_Name)
            End If
        Next
        Color_Sel.ShowDialog()

        Dim C As String = Form1.Intake_Color_Set.Text

    End Sub

End Module
