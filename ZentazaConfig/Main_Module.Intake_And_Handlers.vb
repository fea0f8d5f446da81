Imports System.Data.OleDb
Imports Zentaza.Common
Imports Zentaza.Common.Non_SQL
Imports Zentaza.Common_Module
Imports Zentaza.Data_Base_Module
Partial Module Main_Module
    ''' <summary>
    ''' Set when the user edits the SIG code grid.
    ''' </summary>
    Public SIG_Code_Change As Boolean

    ''' <summary>
    ''' Removes the intake configuration selected in Intake_Name. It refuses the built-in name, then
    ''' checks whether any facility or patient record uses the name and asks for confirmation with a
    ''' warning that fits the case. On Yes it deletes the entry from Config.Common.Intake_Times,
    ''' moves the default flag if needed, drops the name from both combo boxes, reselects a
    ''' neighbour, finds Curr_intake_Index again and saves. Every path ends by reloading the intake
    ''' display and reattaching the change handlers.
    ''' </summary>
    Public Sub Intake_Remove_Btn_Click(sender As Object, e As EventArgs)
        ' Only a No answer clears this. It is checked only in the branch where the user was asked.
        Dim Go_ahead As Boolean = True
        ' Change handlers are off while the lists and combo boxes are edited in code. They are
        ' restored at the end on every path, including the refused and cancelled ones.
        Remove_All_change_Handlers()

        ' The built-in intake name can never be removed.
        If Form1.Intake_Name.SelectedItem = "Zentaza" Then
            ' After the refusal, control skips straight to the reload and handler restore at the
            ' end, so the display and handlers are left as they were before.
            MsgBox("Cannot Remove Zentaza Basic Intake Name", MsgBoxStyle.Exclamation, "Error")
        Else

            ' True when at least one facility or the patient table uses the selected name. Either
            ' source leads to the in-use warning instead of the plain removal prompt.
            Dim INT_Found As Boolean = False
            ' Scans facilities in order and stops at the first one whose Facility_Intake equals
            ' the selected name. Later facilities are not looked at.
            For I As Integer = 0 To Config.Common.Facilities.Count - 1
                If Config.Common.Facilities(I).Facility_Intake = Form1.Intake_Name.SelectedItem Then
                    INT_Found = True
                    Exit For
                End If
            Next

            ' The database is queried only when no facility uses the name, since either kind of
            ' use leads to the same warning.
            If Not INT_Found Then


                ' The connection and command live in this object. It is disposed below whether or
                ' not the connection opened.
                Dim MySQL As New Common.SQL_Cls.SQL_Connectors(1)
                Dim Count As Integer
                ' The query runs only when OpenConnection2 reports success. Otherwise Count is set
                ' to 0 in the Else branch.
                If Common_Module.Common.OpenConnection2(MySQL.Conn, Common_Module.Common.Manual_Interface_DataBase, True, False) Then
                    MySQL.Cmd = MySQL.Conn.CreateCommand
                    ' Counts the PATIENT rows whose INTAKE_TIMES column holds the selected name.
                    ' The name is bound as a parameter value rather than pasted into the SQL text,
                    ' so quotes in a name do not change the statement.
                    MySQL.Cmd.CommandText = "SELECT COUNT(*) FROM PATIENT WHERE INTAKE_TIMES = @INTAKE"
                    Dim Intake_Param = MySQL.Cmd.CreateParameter()
                    Intake_Param.ParameterName = "@INTAKE"
                    ' The combo item is converted to a string, so the parameter carries text
                    ' whatever type the item holds.
                    Intake_Param.Value = CStr(Form1.Intake_Name.SelectedItem)
                    MySQL.Cmd.Parameters.Add(Intake_Param)

                    ' The Try wraps only the query, so the Close below still runs after a failed
                    ' query.
                    Try
                        ' A failed query counts as no patients, so the user then sees the plain
                        ' removal prompt instead of the in-use warning.
                        Count = CInt(MySQL.Cmd.ExecuteScalar())
                    Catch ex As Exception
                        Count = 0
                    End Try
                    ' The connection is closed only in the branch that opened it.
                    MySQL.Conn.Close()

                Else

                    ' A connection that could not be opened is treated the same as zero patients.
                    Count = 0

                End If
                ' This runs on both the opened and the not-opened paths.
                MySQL.Dispose()

                ' Any positive count, for example 3 patients, marks the name as in use the same
                ' way a facility match does. A count of 0 leaves INT_Found False.
                If Count > 0 Then
                    INT_Found = True
                End If

            End If
            ' Both prompts are Yes/No boxes. They differ only in their wording and title.
            If INT_Found Then
                Dim resp As MsgBoxResult = MsgBox("That Intake Configuration is used in Facilities and/or for some patients in the Patient Profile.  Removing this Intake Configuration will reset them to the Default Intake Times.  Do you want to continue ?", MsgBoxStyle.YesNo, "Intake Used somewhere else")
                ' A No answer sets Go_ahead False and shows a notice. The removal block is
                ' skipped, but the reload and handler restore after the outer If still run.
                If resp = MsgBoxResult.No Or resp = MsgBoxResult.Cancel Or resp = MsgBoxResult.Abort Then
                    Go_ahead = False
                    MsgBox("Action cancelled by User", MsgBoxStyle.Information)
                Else
                    Go_ahead = True
                End If
            Else
                Dim resp As MsgBoxResult = MsgBox("This action will permanently Remove that Intake Time.  Do you want to continue ?", MsgBoxStyle.YesNo, "Remove Intake")
                If resp = MsgBoxResult.No Or resp = MsgBoxResult.Cancel Or resp = MsgBoxResult.Abort Then
                    Go_ahead = False
                    MsgBox("Action cancelled by User", MsgBoxStyle.Information)
                Else
                    Go_ahead = True
                End If

            End If

            ' Everything below changes the configuration list and both combo boxes. It runs only
            ' after the user answered Yes.
            If Go_ahead Then

                ' The loop bound is fixed when the loop starts, so it must stop after a removal.
                ' Exit For makes sure only the first entry with this name is removed and the loop
                ' never reads past the shortened list.
                For I As Integer = 0 To Config.Common.Intake_Times.Count - 1

                    If Config.Common.Intake_Times(I).Int_Name = Form1.Intake_Name.SelectedItem Then

                        ' The flag is read before RemoveAt, because the entry is no longer
                        ' reachable once it is removed.
                        Dim Was_Default As Boolean = Config.Common.Intake_Times(I).Defaut
                        Config.Common.Intake_Times.RemoveAt(I)
                        ' The Count check skips the default hand-off when the removed entry was
                        ' the last one, since there is then no index 0 to take the flag.
                        If Was_Default AndAlso Config.Common.Intake_Times.Count > 0 Then
                            ' When the removed entry is the default, the default flag moves to the
                            ' first entry. That entry is read out, changed and put back at index
                            ' 0, so the list order is kept.
                            Dim Default_Change As Non_SQL.Int_Times_Struc = Config.Common.Intake_Times(0)
                            Default_Change.Defaut = True
                            Config.Common.Intake_Times.RemoveAt(0)
                            Config.Common.Intake_Times.Insert(0, Default_Change)
                        End If
                        ' Stops after the first match, so a second entry with the same name, if
                        ' any, stays in the list.
                        Exit For
                    End If
                Next

                ' Removes the name from the facility intake combo box. Exit For stops after the
                ' first match, for the same index-shift reason as the loop above.
                For I As Integer = 0 To Form1.Facility_Intake_Times.Items.Count - 1
                    If Form1.Facility_Intake_Times.Items.Item(I) = Form1.Intake_Name.SelectedItem Then
                        Form1.Facility_Intake_Times.Items.RemoveAt(I)
                        Exit For
                    End If
                Next
                ' Outside LTC mode the facility intake combo must keep a selection, so after the
                ' removal it falls back to the first item.
                If Not Common_Module.Common.Run_In_LTC_Mode Then
                    ' SelectedIndex is -1 when nothing is selected, which is the case after the
                    ' selected item is removed. The combo box then falls back to index 0.
                    If Form1.Facility_Intake_Times.SelectedIndex < 0 Then
                        Form1.Facility_Intake_Times.SelectedIndex = 0
                    End If
                End If

                ' The new selection is worked out before RemoveAt because removal shifts
                ' SelectedIndex. It is the item above the removed one, or the first item when the
                ' first one was removed.
                Dim NewIndex As Integer = 0

                ' For example, with the selected item at index 3, NewIndex is 2 and the item above
                ' is shown. With the selected item at index 0, NewIndex stays 0, which after
                ' removal is the item that used to be at index 1.
                If Form1.Intake_Name.SelectedIndex = 0 Then
                    NewIndex = 0
                Else
                    NewIndex = Form1.Intake_Name.SelectedIndex - 1
                End If
                ' SelectedIndex is still the old position here, because NewIndex was computed
                ' first.
                Form1.Intake_Name.Items.RemoveAt(Form1.Intake_Name.SelectedIndex)

                ' The combo box now shows the neighbour chosen above. Its Text is what the loop
                ' below matches against.
                Form1.Intake_Name.SelectedIndex = NewIndex

                ' Indices shift after the removal, so Curr_intake_Index is found again from the
                ' name now shown in the combo box.
                For I As Integer = 0 To Config.Common.Intake_Times.Count - 1
                    ' The loop does not exit early, so the last entry whose name matches wins. If
                    ' nothing matches, Curr_intake_Index keeps its old value.
                    If Config.Common.Intake_Times(I).Int_Name = Form1.Intake_Name.Text Then
                        Curr_intake_Index = I
                    End If
                Next

                ' Saving happens only after the list, the default flag and Curr_intake_Index are
                ' all settled, so the saved state matches what the form shows.
                Save_Intake_Times()
            End If
        End If
        ' The reload comes before the handlers are reattached, so the values it writes into
        ' controls do not reach the change handlers.
        Load_current_Intake_Data()
        Set_All_change_Handlers()

    End Sub
    ''' <summary>
    ''' Opens the intake dialog in "New" mode. Curr_intake_Index is set before ShowDialog and stays
    ''' set while the dialog is open. On OK the intake times are saved and the combo box is moved to
    ''' the entry at that index. On Cancel the earlier index is restored.
    ''' </summary>
    Public Sub New_Intake_Btn_Click(sender As Object, e As EventArgs)

        ' Keeps the current index so that a cancelled dialog leaves the selection as it was.
        Dim svd_intake_Index As Integer = Curr_intake_Index

        ' This points one past the end of the list, the slot a new entry takes. It is restored if
        ' the dialog is cancelled.
        Curr_intake_Index = Config.Common.Intake_Times.Count

        ' Action is set before ShowDialog, so the dialog knows the mode when it opens.
        Int_Time.Action = "New"
        If Int_Time.ShowDialog() = DialogResult.OK Then

            ' Saving comes before the combo box lookup below, so the new entry is stored even if
            ' no item matches.
            Save_Intake_Times()


            ' The combo box item is found by name, not by position. The loop has no Exit For, so
            ' if names repeat, the last match is selected.
            For I As Integer = 0 To Form1.Intake_Name.Items.Count - 1
                ' This assumes the dialog has added one entry at the end. With no new entry, this
                ' index is out of range.
                If Form1.Intake_Name.Items.Item(I) = Config.Common.Intake_Times(Curr_intake_Index).Int_Name Then
                    ' Setting SelectedIndex raises the combo box's SelectedIndexChanged event for
                    ' whatever handler is attached at the time.
                    Form1.Intake_Name.SelectedIndex = I
                End If
            Next
        Else

            ' After a cancel nothing is saved, and the index goes back to the value from before
            ' the click.
            Curr_intake_Index = svd_intake_Index
        End If
    End Sub
    ''' <summary>
    ''' Opens the same dialog in "Edit" mode and leaves Curr_intake_Index unchanged. On OK it saves,
    ''' then reloads the intake display. On Cancel nothing is saved or reloaded.
    ''' </summary>
    Public Sub Update_Intake_Btn_Click(sender As Object, e As EventArgs)
        Int_Time.Action = "Edit"
        If Int_Time.ShowDialog() = DialogResult.OK Then
            Save_Intake_Times()
            Load_current_Intake_Data()

        End If
    End Sub

    ''' <summary>
    ''' Clearing the text raises TextChanged. While Set_Handlers has that event hooked, this also
    ''' runs ExtractFileName_TextChanged before Set_Buttons.
    ''' </summary>
    Private Sub Extact_CLear_Click(sender As Object, e As EventArgs)
        Form1.ExtractFileName.Text = ""
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Clears the eMAR ACC path on every facility whose Facility_ID equals the ID shown in Fac_ID,
    ''' and in the text box. It then reattaches the facility handlers and refreshes the buttons.
    ''' </summary>
    Private Sub ACC_CLear_Click(sender As Object, e As EventArgs)
        ' ACC_Path.TextChanged is hooked to the facility change handler, so handlers are off while
        ' the path is cleared.
        Remove_Facility_Handlers()
        ' The loop does not stop at the first match, so every facility with this ID has its path
        ' cleared. Each one is written back at the same index.
        For I As Integer = 0 To Config.Common.Facilities.Count - 1
            ' The ID is compared to the text box as it stands, so a facility ID that is not shown
            ' there is left untouched.
            If Config.Common.Facilities(I).Facility_ID = Form1.Fac_ID.Text Then
                ' The entry is copied out, changed and written back with RemoveAt and Insert at
                ' index I. The Count stays the same, so the fixed loop bound stays valid and the
                ' scan goes on past this facility.
                Dim TempFac As Non_SQL.Facility_Struc = Config.Common.Facilities(I)
                TempFac.Facility_eMAR_ACC_Path = ""
                Config.Common.Facilities.RemoveAt(I)
                Config.Common.Facilities.Insert(I, TempFac)
            End If
        Next
        ' Cleared while the facility handlers are off, so this change in code does not count as a
        ' facility edit.
        Form1.ACC_Path.Text = ""
        ' Reattaching happens before Set_Buttons, so the handlers are back in place whatever
        ' Set_Buttons does to the controls.
        Add_Facility_Handlers()
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Four check controls share this handler: Auto_Capture, File_On_Demand, Extract_File_On_Demand
    ''' and Terminal_Mode. It reads only File_On_Demand, so, for example, ticking Auto_Capture gives
    ''' the same result as any other event while File_On_Demand keeps its state.
    ''' </summary>
    Private Sub Extract_Manual_Pick_CheckedChanged(sender As Object, e As EventArgs)

        ' In on-demand mode the stored file name is emptied, and both the dialog and clear buttons
        ' are turned off.
        If Form1.File_On_Demand.Checked Then
            Form1.ExtractFileName.Enabled = False
            ' Emptying the text raises TextChanged. While that event is hooked, this refreshes the
            ' interface list and drops Workfile.
            Form1.ExtractFileName.Text = ""
            Form1.ExtractFileDialog_Button.Enabled = False
            Form1.Extract_CLear.Enabled = False
        Else
            ' The name box stays disabled in both states; only the dialog and clear buttons
            ' change.
            Form1.ExtractFileName.Enabled = False
            ' With on-demand off, the file can be picked only through the dialog button or cleared
            ' with the clear button, because the text box stays disabled.
            Form1.ExtractFileDialog_Button.Enabled = True
            Form1.Extract_CLear.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Passes its own sender and event args on, so the interface handler sees the text box as the
    ''' sender.
    ''' </summary>
    Private Sub ExtractFileName_TextChanged(sender As Object, e As EventArgs)
        interface_name_SelectedIndexChanged(sender, e)
        ' A changed file name drops the cached Workfile, after the interface list has been
        ' refreshed.
        Workfile = Nothing
    End Sub

    ''' <summary>
    ''' Shows an information message only. It changes no state.
    ''' </summary>
    Private Sub QM_Zentaza_eMAR_Clicked(sender As Object, e As EventArgs)
        MsgBox("This option allows you to transfer Patient and Med Data from the Pharmacy Manual Interface to the Facilities." + vbCrLf + vbCrLf +
                "It does not print 2D Barcodes in Blisters for eMAR Dispensing unless you also click the option for 2D Barcodes in the configuration ")
    End Sub

    ''' <summary>
    ''' Shows an information message only. It changes no state.
    ''' </summary>
    Private Sub QM_eMAR_Dlv_Neg(sender As Object, e As EventArgs)
        MsgBox("Each Label that is printed to seal a Blister Pack will be automatically confirmed and Data will be sent to the Facility" + vbCrLf +
               "In this mode, you need only Cancel or Delete the Packs that are not physically Shipped to the Facility")
    End Sub
    ''' <summary>
    ''' Shows an information message only. It changes no state.
    ''' </summary>
    Private Sub QM_eMAR_Dlv_Pos(sender As Object, e As EventArgs)
        MsgBox("Each Label that is printed to seal a Blister Pack will need to be Confirmed as they are physically shipped to the Facility.")
    End Sub


    ''' <summary>
    ''' This must list the same handlers as Add_Facility_Handlers. An AddHandler without a matching
    ''' RemoveHandler makes the handler run more than once per event.
    ''' </summary>
    Sub Remove_Facility_Handlers()

        ' Text boxes report on Leave, so an edit counts once when focus moves, not on each
        ' keystroke.
        RemoveHandler Form1.Facility_Name.Leave, AddressOf Facility_Name_TextChanged
        ' Address and contact fields all route to Facility_Name_TextChanged. The handler name does
        ' not tell which control fired; only the sender does.
        RemoveHandler Form1.Facility_Adr1.Leave, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_Adr2.Leave, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_City.Leave, AddressOf Facility_Name_TextChanged
        ' Combo boxes report on SelectedIndexChanged, so a selection made in code also reaches the
        ' handler while it is attached.
        RemoveHandler Form1.Facility_Custom_Set.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_Intake_Times.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_Cfg.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_Phone.Leave, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_State.Leave, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_Zip.Leave, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Fac_Date_Format_Std.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Fac_Date_Format.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_eMAR_Profile.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_eMAR_Treatment.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Facility_eMAR_Patient_Info.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.ChartMeds_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Zentaza_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.QuickMAR_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Cerner_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.AccuFlow_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.ACC_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        ' ACC_Path is the one text box here that reports on TextChanged instead of Leave. Any code
        ' that sets its Text must call this Sub first, or the write counts as a user edit.
        RemoveHandler Form1.ACC_Path.TextChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.Fac_eMAR_2D.CheckedChanged, AddressOf Facility_Name_TextChanged
        ' This Click is the only entry whose target is not Facility_Name_TextChanged. It is still
        ' detached and reattached together with the facility group.
        RemoveHandler Form1.Adjust_HOA_to_Fac.Click, AddressOf Adjust_to_Facility_Schedule
        RemoveHandler Form1.eMAR_AM_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.eMAR_PM_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.eMAR_SP_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.eMAR_HS_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        RemoveHandler Form1.SmartCard.CheckedChanged, AddressOf Facility_Name_TextChanged

    End Sub
    ''' <summary>
    ''' Attaches the same facility handlers that Remove_Facility_Handlers detaches. Unlike
    ''' Set_Handlers, it does not detach first, so it must follow a Remove_Facility_Handlers call.
    ''' Two calls in a row would attach each handler twice.
    ''' </summary>
    Sub Add_Facility_Handlers()

        AddHandler Form1.Facility_Name.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Adr1.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Adr2.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_City.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Custom_Set.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Intake_Times.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Cfg.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Phone.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_State.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_Zip.Leave, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Fac_Date_Format_Std.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Fac_Date_Format.SelectedIndexChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_eMAR_Profile.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_eMAR_Treatment.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Facility_eMAR_Patient_Info.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.ChartMeds_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Zentaza_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.QuickMAR_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        ' The order differs from the remove list at AccuFlow and Cerner. Only the pairing of event
        ' and handler has to match, not the order.
        AddHandler Form1.AccuFlow_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Cerner_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.ACC_eMAR.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.ACC_Path.TextChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Fac_eMAR_2D.CheckedChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.Adjust_HOA_to_Fac.Click, AddressOf Adjust_to_Facility_Schedule
        AddHandler Form1.eMAR_AM_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.eMAR_PM_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.eMAR_SP_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.eMAR_HS_HOA.ValueChanged, AddressOf Facility_Name_TextChanged
        AddHandler Form1.SmartCard.CheckedChanged, AddressOf Facility_Name_TextChanged

    End Sub

    ''' <summary>
    ''' Any add, delete or edit in the SIG grid marks the codes as changed. Nothing here clears the
    ''' flag.
    ''' </summary>
    Sub Add_SIG_Handlers()

        ' Each of these four events only sets the flag to True. Attaching them twice would still
        ' leave the flag True.
        AddHandler Form1.SIG_Codes.UserDeletedRow, AddressOf SIG_Codes_changed
        AddHandler Form1.SIG_Codes.UserAddedRow, AddressOf SIG_Codes_changed
        AddHandler Form1.SIG_Codes.CellEndEdit, AddressOf SIG_Codes_changed
        AddHandler Form1.SIG_Codes.CellValueChanged, AddressOf SIG_Codes_changed

    End Sub
    ''' <summary>
    ''' This takes no parameters; Visual Basic relaxed delegate conversion lets it handle the grid
    ''' events.
    ''' </summary>
    Private Sub SIG_Codes_changed()
        ' Once set, the flag stays True until other code resets it.
        SIG_Code_Change = True
    End Sub
    ''' <summary>
    ''' This must mirror Add_Prescribers_Handlers. Names and title report on each keystroke, the
    ''' other fields on Leave.
    ''' </summary>
    Sub Remove_Prescribers_Handlers()

        ' The first-name, last-name and title boxes report on every keystroke. The address and
        ' contact boxes report once on Leave.
        RemoveHandler Form1.Presc_FN.TextChanged, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_LN.TextChanged, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_Adr1.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_Adr2.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_City.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_St.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_Zip.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_Phone.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_Fax.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_eMail.Leave, AddressOf Prescribers_TextChanged
        RemoveHandler Form1.Presc_Title.TextChanged, AddressOf Prescribers_TextChanged
        ' The view-format combo box reports on SelectedIndexChanged, so a selection made in code
        ' reaches the handler while it is attached.
        RemoveHandler Form1.Presc_View_Format.SelectedIndexChanged, AddressOf Prescribers_TextChanged


    End Sub
    ''' <summary>
    ''' Mirrors Remove_Prescribers_Handlers. It does not detach first, so calling it twice without a
    ''' remove in between doubles each subscription.
    ''' </summary>
    Sub Add_Prescribers_Handlers()

        AddHandler Form1.Presc_FN.TextChanged, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_LN.TextChanged, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_Adr1.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_Adr2.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_City.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_St.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_Zip.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_Phone.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_Fax.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_eMail.Leave, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_Title.TextChanged, AddressOf Prescribers_TextChanged
        AddHandler Form1.Presc_View_Format.SelectedIndexChanged, AddressOf Prescribers_TextChanged

    End Sub




    ''' <summary>
    ''' Returns the input rounded to the nearest half hour. Date and DateTime are the same type in
    ''' Visual Basic, so the declared types match.
    ''' </summary>
    Function Round_Nearset_30(ByVal mydatetime As Date) As DateTime
        ' Midnight of the input day is the base that the rounded span is added back to.
        Dim mTime As Date = mydatetime.Date

        ' TimeOfDay keeps seconds and fractions. For example, 10:44:59 is 644.98 minutes, which
        ' plus 15 is 659.98, divided by 30 is 21.99, and floors to 21, giving 10:30. The seconds
        ' never reach the result, which is always a whole multiple of 30 minutes.
        Dim mSpan As TimeSpan = mydatetime.TimeOfDay

        ' Adding 15 minutes before flooring to a multiple of 30 rounds to the nearest half hour,
        ' with ties going up. For 10:44, (644+15)/30 = 21.97, which floors to 21, giving 630
        ' minutes, or 10:30. For 10:45 the result is 660 minutes, or 11:00.
        mSpan = TimeSpan.FromMinutes(Math.Floor((mSpan.TotalMinutes + 15) / 30) * 30)

        ' The span is added to midnight of the input date. Times from 23:45 on give 1440 minutes,
        ' so they land on midnight of the next day.
        Return mTime.Add(mSpan)
    End Function

    ''' <summary>
    ''' Attaches the form's handlers that have no Handles clause, the common ones included.
    ''' Remove_Handlers must list the same handlers. It runs first so that repeated calls do not
    ''' stack a second subscription.
    ''' </summary>
    Sub Set_Handlers()
        ' Detaching every listed handler first makes the Sub safe to call more than once.
        ' RemoveHandler on a handler that is not attached does nothing, so the first call also
        ' works.
        Remove_Handlers()
        ' The common handlers are attached after Remove_Handlers has run Remove_Common_Handlers,
        ' so they too are attached only once.
        Set_Common_Handlers()
        AddHandler Form1.QM_Limit_Color.Click, AddressOf QM_Limit_Color_Click
        AddHandler Form1.QM_PRN_Cell_Numbers.Click, AddressOf QM_PRN_Cell_Numbers_Click
        ' This control's handler has an unrelated name, Help_28days_Click. Remove_Handlers must
        ' use the same pair for the detach to match.
        AddHandler Form1.QM_PRN_ALL_Cells.Click, AddressOf Help_28days_Click
        AddHandler Form1.QM_Retention.Click, AddressOf QM_Retention_Click
        AddHandler Form1.QM_Archive.Click, AddressOf QM_Archive_Click
        AddHandler Form1.QM_Force_DB_Desc.Click, AddressOf QM_Force_Saved_Desc_Click
        AddHandler Form1.QM_PRN_Number_Seq.Click, AddressOf QM_PRN_Sequence_Click
        AddHandler Form1.QM_PRN_Instr_ASIS.Click, AddressOf QM_PRN_Instr_ASIS_Click
        AddHandler Form1.QM_Manual_Always_Import.Click, AddressOf QM_Manual_Always_Import_Click
        AddHandler Form1.QM_Compressed.Click, AddressOf QM_Compressed_Click
        AddHandler Form1.QM_Non_Contigu.Click, AddressOf QM_Non_Contigu_Click
        AddHandler Form1.QM_Split_MOT.Click, AddressOf QM_MOT_Split_Click
        AddHandler Form1.QM_Header_Format.Click, AddressOf QM_Header_Format_Click
        AddHandler Form1.QM_Manual_Synchro.Click, AddressOf QM_Manual_Synchro_Click
        AddHandler Form1.QM_Auto_Capture.Click, AddressOf QM_Auto_Capture_Click
        ' The Zentaza eMAR menu item goes to QM_Zentaza_eMAR_Clicked, which only shows its message
        ' box.
        AddHandler Form1.QM_Zentaza_eMAR.Click, AddressOf QM_Zentaza_eMAR_Clicked
        AddHandler Form1.Weekly_32_Video.Click, AddressOf Weekly_32_Click
        AddHandler Form1.Pack_2D_Video.Click, AddressOf Pack_2D_Click
        AddHandler Form1.Video_ALignment.Click, AddressOf Video_Alignment_Click
        AddHandler Form1.Video_2D_eMAR.Click, AddressOf Video_2D_Emar_Click
        AddHandler Form1.Video_Backup.Click, AddressOf Video_Backup_Click
        AddHandler Form1.Video_Header.Click, AddressOf Video_Header_Click
        AddHandler Form1.Video_Expiry.Click, AddressOf Video_Expiry_Click
        AddHandler Form1.Video_Intake.Click, AddressOf Video_Intake_Click
        AddHandler Form1.Video_Language.Click, AddressOf Video_Language_Click
        AddHandler Form1.Video_Serial.Click, AddressOf Video_Serial_Click
        AddHandler Form1.Video_Header_Cust.Click, AddressOf Video_Header_Cust_Click
        AddHandler Form1.Video_Label_Bottom.Click, AddressOf Video_Label_Bottom_Click
        AddHandler Form1.Video_PRN.Click, AddressOf Video_PRN_Click
        AddHandler Form1.Video_Date_Format.Click, AddressOf Video_Date_Format_Click
        AddHandler Form1.Video_Manage_Config.Click, AddressOf Video_Manage_Config_Click
        AddHandler Form1.Video_Compressed.Click, AddressOf Video_Compressed_Click
        AddHandler Form1.Video_Drug_Forms.Click, AddressOf Video_Drug_Forms_Click
        AddHandler Form1.Video_MOT.Click, AddressOf Video_MOT_Click
        AddHandler Form1.Video_MI_Logs.Click, AddressOf Video_MI_Logs_Click
        AddHandler Form1.Video_Blister_Format.Click, AddressOf Video_Blister_Format_Click
        AddHandler Form1.Video_Comm_Folder.Click, AddressOf Video_Comm_Folder_Click
        AddHandler Form1.Video_Extract_Mode.Click, AddressOf Video_Extract_Mode_Click
        AddHandler Form1.Video_Print_Options.Click, AddressOf Video_Print_Options_Click
        AddHandler Form1.AdjustCustomSetToolStripMenuItem.Click, AddressOf AdjustCustomSetToolStripMenuItem_Click
        AddHandler Form1.ManualExtractFileToolStripMenuItem.Click, AddressOf ManualExtractFileToolStripMenuItem_Click
        AddHandler Form1.MultiUserToolStripMenuItem.Click, AddressOf MultiUSerToolStripMenuItem_Click
        ' Intake_Name's selection handler is attached here. Code that changes that combo box while
        ' this is attached also raises the event.
        AddHandler Form1.Intake_Name.SelectedIndexChanged, AddressOf Intake_Name_SelectedIndexChanged
        AddHandler Form1.New_Facility_Btn.Click, AddressOf New_Facility_Btn_Click
        AddHandler Form1.Facility_Remove_Btn.Click, AddressOf Facility_Remove_Btn_Click
        AddHandler Form1.Fac_Guid_CB_Btn.Click, AddressOf Facility_Emar_Clipboard_Click
        AddHandler Form1.eMail_LTC_Guid_Btn.Click, AddressOf Send_Mail_Click
        AddHandler Form1.Presc_NewBtn.Click, AddressOf Prescriber_NewBtn_Click
        AddHandler Form1.Presc_RmvBtn.Click, AddressOf Prescriber_Remove_Btn_Click
        AddHandler Form1.Validate_Yandex.Click, AddressOf Validate_Yandex_Click
        AddHandler Form1.ACC_Path_Choose.Click, AddressOf ACC_PAth_Choose_Button_Click
        ' The ACC clear button goes to ACC_CLear_Click, which detaches the facility handlers
        ' itself while it edits the path.
        AddHandler Form1.ACC_Path_Clear.Click, AddressOf ACC_CLear_Click
        AddHandler Form1.Comm_Folder_Choose.Click, AddressOf Comm_Folder_Choose_Button_Click
        AddHandler Form1.Comm_Folder_Clear.Click, AddressOf Comm_Folder_Clear_Button_Click
        AddHandler Form1.ExtractFileDialog_Button.Click, AddressOf ExtractFileDialog_Button_Click
        ' The handler's name is spelled Extact_CLear_Click. The same spelling is used in
        ' Remove_Handlers.
        AddHandler Form1.Extract_CLear.Click, AddressOf Extact_CLear_Click
        ' The extract file name box has both a Leave and a TextChanged handler. Setting its Text
        ' in code runs only the TextChanged one.
        AddHandler Form1.ExtractFileName.Leave, AddressOf ExtractFileName_Leave
        AddHandler Form1.ExtractFileName.TextChanged, AddressOf ExtractFileName_TextChanged
        AddHandler Form1.interface_name.SelectedIndexChanged, AddressOf interface_name_SelectedIndexChanged
        ' All four of these controls share one handler, which reads only File_On_Demand.
        AddHandler Form1.Auto_Capture.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        AddHandler Form1.File_On_Demand.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        AddHandler Form1.Extract_File_On_Demand.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        AddHandler Form1.Terminal_Mode.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        AddHandler Form1.Custom_SetName.SelectedIndexChanged, AddressOf Custom_SetName_Changed
        ' A combo box and four check boxes share Date_Format_CheckedChanged. The combo box is
        ' hooked through SelectedIndexChanged, the check boxes through CheckedChanged.
        AddHandler Form1.Date_Format.SelectedIndexChanged, AddressOf Date_Format_CheckedChanged
        AddHandler Form1.INT_Times_Separate_Labels.CheckedChanged, AddressOf Date_Format_CheckedChanged
        AddHandler Form1.Allow_Non_Continuous.CheckedChanged, AddressOf Date_Format_CheckedChanged
        AddHandler Form1.Compress_Button_Yes.CheckedChanged, AddressOf Date_Format_CheckedChanged
        AddHandler Form1.Label_32.CheckedChanged, AddressOf Date_Format_CheckedChanged
        AddHandler Form1.Int_Time_Icon.CheckedChanged, AddressOf Icon_CheckChanged
        AddHandler Form1.Choose_Icons.Click, AddressOf Choose_Icon_Click
        AddHandler Form1.Generic_Check.CheckedChanged, AddressOf Generic_Check_CheckedChanged
        AddHandler Form1.PRN_Num.CheckedChanged, AddressOf PRN_Num_CheckedChanged
        ' The font size box is hooked on KeyPress, so it sees keys before they change the text.
        ' Text set in code does not raise this event.
        AddHandler Form1.Top_Grid_Font_Size.KeyPress, AddressOf FontSize_KeyPress
    End Sub

    ''' <summary>
    ''' Detaches every handler that Set_Handlers attaches, plus the common ones. Each line must pair
    ''' the same control event and handler as its match in Set_Handlers, or a handler stays attached
    ''' and runs twice after the next Set_Handlers.
    ''' </summary>
    Sub Remove_Handlers()
        Remove_Common_Handlers()
        RemoveHandler Form1.QM_Limit_Color.Click, AddressOf QM_Limit_Color_Click
        RemoveHandler Form1.QM_PRN_Cell_Numbers.Click, AddressOf QM_PRN_Cell_Numbers_Click
        RemoveHandler Form1.QM_PRN_ALL_Cells.Click, AddressOf Help_28days_Click
        RemoveHandler Form1.QM_Retention.Click, AddressOf QM_Retention_Click
        RemoveHandler Form1.QM_Archive.Click, AddressOf QM_Archive_Click
        RemoveHandler Form1.QM_Force_DB_Desc.Click, AddressOf QM_Force_Saved_Desc_Click
        RemoveHandler Form1.QM_PRN_Number_Seq.Click, AddressOf QM_PRN_Sequence_Click
        RemoveHandler Form1.QM_PRN_Instr_ASIS.Click, AddressOf QM_PRN_Instr_ASIS_Click
        RemoveHandler Form1.QM_Manual_Always_Import.Click, AddressOf QM_Manual_Always_Import_Click
        RemoveHandler Form1.QM_Compressed.Click, AddressOf QM_Compressed_Click
        RemoveHandler Form1.QM_Non_Contigu.Click, AddressOf QM_Non_Contigu_Click
        RemoveHandler Form1.QM_Split_MOT.Click, AddressOf QM_MOT_Split_Click
        RemoveHandler Form1.QM_Header_Format.Click, AddressOf QM_Header_Format_Click
        RemoveHandler Form1.QM_Manual_Synchro.Click, AddressOf QM_Manual_Synchro_Click
        RemoveHandler Form1.QM_Auto_Capture.Click, AddressOf QM_Auto_Capture_Click
        RemoveHandler Form1.QM_Zentaza_eMAR.Click, AddressOf QM_Zentaza_eMAR_Clicked
        RemoveHandler Form1.Weekly_32_Video.Click, AddressOf Weekly_32_Click
        RemoveHandler Form1.Pack_2D_Video.Click, AddressOf Pack_2D_Click
        RemoveHandler Form1.Video_ALignment.Click, AddressOf Video_Alignment_Click
        RemoveHandler Form1.Video_2D_eMAR.Click, AddressOf Video_2D_Emar_Click
        RemoveHandler Form1.Video_Backup.Click, AddressOf Video_Backup_Click
        RemoveHandler Form1.Video_Header.Click, AddressOf Video_Header_Click
        RemoveHandler Form1.Video_Expiry.Click, AddressOf Video_Expiry_Click
        RemoveHandler Form1.Video_Intake.Click, AddressOf Video_Intake_Click
        RemoveHandler Form1.Video_Language.Click, AddressOf Video_Language_Click
        RemoveHandler Form1.Video_Serial.Click, AddressOf Video_Serial_Click
        RemoveHandler Form1.Video_Header_Cust.Click, AddressOf Video_Header_Cust_Click
        RemoveHandler Form1.Video_Label_Bottom.Click, AddressOf Video_Label_Bottom_Click
        RemoveHandler Form1.Video_PRN.Click, AddressOf Video_PRN_Click
        RemoveHandler Form1.Video_Date_Format.Click, AddressOf Video_Date_Format_Click
        RemoveHandler Form1.Video_Manage_Config.Click, AddressOf Video_Manage_Config_Click
        RemoveHandler Form1.Video_Compressed.Click, AddressOf Video_Compressed_Click
        RemoveHandler Form1.Video_Drug_Forms.Click, AddressOf Video_Drug_Forms_Click
        RemoveHandler Form1.Video_MOT.Click, AddressOf Video_MOT_Click
        RemoveHandler Form1.Video_MI_Logs.Click, AddressOf Video_MI_Logs_Click
        RemoveHandler Form1.Video_Blister_Format.Click, AddressOf Video_Blister_Format_Click
        RemoveHandler Form1.Video_Comm_Folder.Click, AddressOf Video_Comm_Folder_Click
        RemoveHandler Form1.Video_Extract_Mode.Click, AddressOf Video_Extract_Mode_Click
        RemoveHandler Form1.Video_Print_Options.Click, AddressOf Video_Print_Options_Click
        RemoveHandler Form1.AdjustCustomSetToolStripMenuItem.Click, AddressOf AdjustCustomSetToolStripMenuItem_Click
        RemoveHandler Form1.ManualExtractFileToolStripMenuItem.Click, AddressOf ManualExtractFileToolStripMenuItem_Click
        RemoveHandler Form1.MultiUserToolStripMenuItem.Click, AddressOf MultiUSerToolStripMenuItem_Click
        RemoveHandler Form1.Intake_Name.SelectedIndexChanged, AddressOf Intake_Name_SelectedIndexChanged
        RemoveHandler Form1.New_Facility_Btn.Click, AddressOf New_Facility_Btn_Click
        RemoveHandler Form1.Facility_Remove_Btn.Click, AddressOf Facility_Remove_Btn_Click
        RemoveHandler Form1.Fac_Guid_CB_Btn.Click, AddressOf Facility_Emar_Clipboard_Click
        RemoveHandler Form1.eMail_LTC_Guid_Btn.Click, AddressOf Send_Mail_Click
        RemoveHandler Form1.Presc_NewBtn.Click, AddressOf Prescriber_NewBtn_Click
        RemoveHandler Form1.Presc_RmvBtn.Click, AddressOf Prescriber_Remove_Btn_Click
        RemoveHandler Form1.Validate_Yandex.Click, AddressOf Validate_Yandex_Click
        RemoveHandler Form1.ACC_Path_Choose.Click, AddressOf ACC_PAth_Choose_Button_Click
        RemoveHandler Form1.ACC_Path_Clear.Click, AddressOf ACC_CLear_Click
        RemoveHandler Form1.Comm_Folder_Choose.Click, AddressOf Comm_Folder_Choose_Button_Click
        RemoveHandler Form1.Comm_Folder_Clear.Click, AddressOf Comm_Folder_Clear_Button_Click
        RemoveHandler Form1.ExtractFileDialog_Button.Click, AddressOf ExtractFileDialog_Button_Click
        RemoveHandler Form1.Extract_CLear.Click, AddressOf Extact_CLear_Click
        RemoveHandler Form1.ExtractFileName.Leave, AddressOf ExtractFileName_Leave
        RemoveHandler Form1.ExtractFileName.TextChanged, AddressOf ExtractFileName_TextChanged
        RemoveHandler Form1.interface_name.SelectedIndexChanged, AddressOf interface_name_SelectedIndexChanged
        RemoveHandler Form1.Auto_Capture.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        RemoveHandler Form1.File_On_Demand.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        RemoveHandler Form1.Extract_File_On_Demand.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        RemoveHandler Form1.Terminal_Mode.CheckedChanged, AddressOf Extract_Manual_Pick_CheckedChanged
        RemoveHandler Form1.Custom_SetName.SelectedIndexChanged, AddressOf Custom_SetName_Changed
        RemoveHandler Form1.Date_Format.SelectedIndexChanged, AddressOf Date_Format_CheckedChanged
        RemoveHandler Form1.INT_Times_Separate_Labels.CheckedChanged, AddressOf Date_Format_CheckedChanged
        RemoveHandler Form1.Allow_Non_Continuous.CheckedChanged, AddressOf Date_Format_CheckedChanged
        RemoveHandler Form1.Compress_Button_Yes.CheckedChanged, AddressOf Date_Format_CheckedChanged
        RemoveHandler Form1.Label_32.CheckedChanged, AddressOf Date_Format_CheckedChanged
        RemoveHandler Form1.Int_Time_Icon.CheckedChanged, AddressOf Icon_CheckChanged
        RemoveHandler Form1.Choose_Icons.Click, AddressOf Choose_Icon_Click
        RemoveHandler Form1.Generic_Check.CheckedChanged, AddressOf Generic_Check_CheckedChanged
        RemoveHandler Form1.PRN_Num.CheckedChanged, AddressOf PRN_Num_CheckedChanged
        RemoveHandler Form1.Top_Grid_Font_Size.KeyPress, AddressOf FontSize_KeyPress
    End Sub

    ''' <summary>
    ''' The day counts and the expiry radio buttons all run Expiry_Period_ValueChanged, which
    ''' detaches them while it sets the others.
    ''' </summary>
    Sub Add_Expiry_Handlers()
        ' Detaching first means repeated calls, including the ones made from inside the shared
        ' handler, never stack a second subscription.
        Remove_Expiry_Handlers()
        AddHandler Form1.Expiry_Period.ValueChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_PRN.ValueChanged, AddressOf Expiry_Period_ValueChanged
        ' When the user picks a different radio button in a group, CheckedChanged fires both on
        ' the button being unchecked and on the one being checked. That gives two runs of the
        ' shared handler per click.
        AddHandler Form1.Expiry_Cell_None.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Cell_STD.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Cell_PRN.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Cell_Both.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Hdr_None.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Hdr_STD.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Hdr_PRN.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        AddHandler Form1.Expiry_Hdr_Both.CheckedChanged, AddressOf Expiry_Period_ValueChanged
    End Sub

    Sub Remove_Expiry_Handlers()
        ' Mirrors Add_Expiry_Handlers. The shared handler calls this before it changes the other
        ' expiry controls, so its own changes do not call it again.
        RemoveHandler Form1.Expiry_Period.ValueChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_PRN.ValueChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Cell_None.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Cell_STD.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Cell_PRN.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Cell_Both.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Hdr_None.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Hdr_STD.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Hdr_PRN.CheckedChanged, AddressOf Expiry_Period_ValueChanged
        RemoveHandler Form1.Expiry_Hdr_Both.CheckedChanged, AddressOf Expiry_Period_ValueChanged
    End Sub

End Module
