' Keeps the report configuration screen in step with the stored configurations. Change_Of_Config
' handles a new pick in the config list: it offers to save unsaved edits, then records the new
' number in Curr_Cfg_No and calls Load_Config. Load_Config reloads every config, copies the
' matching report and common settings into Config, refreshes the form and clears
' Configuration_Change. Set_Photo_Visibility lets the four med photo options be used only when
' pill photos are on in the common settings.
Imports Common.Non_SQL

Partial Module Main_Module


    Public Sub Set_Photo_Visibility()
        If Config.Common.Use_Pill_Photos Then
            Form1.MAR_Med_Photos.Enabled = True
            Form1.MOR_Med_Photos.Enabled = True
            Form1.POS_Med_Photos.Enabled = True
            Form1.Profile_Med_Photos.Enabled = True
        Else
            '- If any are set to be visible, then tell them they have to turn on Use_Pictures in Main Config
            If Form1.MAR_Med_Photos.Checked = True Or Form1.MOR_Med_Photos.Checked = True Or Form1.POS_Med_Photos.Checked = True Or Form1.Profile_Med_Photos.Checked = True Then
                ' One message covers all four boxes; they are unchecked before being disabled
                ' below, so none stays checked while locked.
                MsgBox("Med Photos have all been disabled.  Please make sure you enable Pill Photos In Main config before you use this Function", vbInformation)
                Form1.MAR_Med_Photos.Checked = False
                Form1.MOR_Med_Photos.Checked = False
                Form1.POS_Med_Photos.Checked = False
                Form1.Profile_Med_Photos.Checked = False
            End If
            Form1.MAR_Med_Photos.Enabled = False
            Form1.MOR_Med_Photos.Enabled = False
            Form1.POS_Med_Photos.Enabled = False
            Form1.Profile_Med_Photos.Enabled = False
        End If

    End Sub

    Public Sub Change_Of_Config(sender As System.Object, e As System.EventArgs)

        ' Picking the config already loaded does nothing, not even the save prompt.
        If Common.Get_Config_No_From_Config_Name(Form1.Config_List.Text) = Curr_Cfg_No Then
            Exit Sub
        End If
        If Configuration_Change = True Then
            Select Case MsgBox("Configuration has changed.  Do you want to Save before switching to a different configuration ?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    Save_Config()
                Case MsgBoxResult.Cancel
                    ' Cancel puts the list back to the current config's name, which maps to
                    ' Curr_Cfg_No, so a repeat call stops at the first check.
                    Dim Cfg_Mgr As Cfg_Mgr_Struc = Common.Get_Config_Mgr(Curr_Cfg_No)
                    Form1.Config_List.Text = Cfg_Mgr.Cfg_Name
                    Exit Sub
            End Select
        End If

        ' Answering No falls through here and the unsaved edits are dropped.
        Curr_Cfg_No = Common.Get_Config_No_From_Config_Name(Form1.Config_List.Text)

        Call Load_Config(Curr_Cfg_No)

    End Sub
    Public Sub Load_Config(Config_No As Integer)
        Dim Cfg_Mgr As Cfg_Mgr_Struc = Common.Get_Config_Mgr(Config_No)

        Full_Cfg = Common.Exec_Load_Config(False, True, True, True)
        For X As Integer = 0 To Form1.Config_List.Items.Count - 1
            ' Names match ignoring case and surrounding spaces; if several match, the last one
            ' wins.
            If Form1.Config_List.Items(X).ToString.ToUpper.Trim = Cfg_Mgr.Cfg_Name.ToUpper.Trim Then
                Form1.Config_List.SelectedIndex = X
            End If
        Next
        Dim Cfg_Found As Boolean = False
        For Z As Integer = 0 To Full_Cfg.Rpt.Count - 1
            If Full_Cfg.Rpt(Z).Config_Name.Trim.ToUpper = Cfg_Mgr.Cfg_Name.ToUpper.Trim Then
                Config.Rpt = Full_Cfg.Rpt(Z)
                Config.Common = Full_Cfg.Common
                Cfg_Found = True
            End If
        Next
        If Cfg_Found = False Then
            MsgBox("Reporting Config Not Found. Default will be used")
            ' Config.Common is not updated here and keeps its previous values.
            Config.Rpt = Common.Reset_Report_Config(Config.Rpt)
        End If
        If Cfg_Mgr.Cfg_Default Then
            Form1.Dflt_Config_Lbl.Visible = True
        Else
            Form1.Dflt_Config_Lbl.Visible = False
        End If
        Call Load_Form()
        ' Cleared after Load_Form, so the newly loaded settings start as unchanged.
        Configuration_Change = False

    End Sub

End Module
