' The module holds shared state for the patient-information form PatientInfo and attaches or
' detaches that form's event handlers. Set_All_change_Handlers and Remove_All_change_Handlers walk
' the control tree with FindControlRecursive and hook one callback to the change event of each
' kind of editing control. Patient_Info_Add_Handlers releases everything first, then hooks the
' specific handlers and the generic Patient_Info_Changed. Handlers such as
' Change_Intake_Times_Index and FACID_Changed read public fields like IDNO and Orig_FAC_ID, so
' those fields must be set before the events can fire. Set_View_Only enables or disables leaf
' controls.
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports System.Linq
Imports System.Windows.Forms
Imports Common.SQL_Cls
Imports Common.Non_SQL
Imports MySql.Data.MySqlClient

Partial Module Patient_Info_Module

    ''' <summary>
    ''' Key of the GROUPS row that Change_Intake_Times_Index updates. It must hold the current
    ''' patient's value before the intake-times selection can change, or the update hits another row
    ''' or none.
    ''' </summary>
    Public IDNO As Int32
    Public Med_Action As String
    Public Suspended As Boolean
    Public Loc_RxNo As Int32
    Public Loc_RxName As Int32
    Public Loc_RxDesc As Int32
    Public Loc_RxInstr As Int32
    Public Loc_RxNDC As Int32
    Public Loc_RxMfg As Int32
    Public Loc_RxPresc As Int32
    Public Loc_RxRefills As Int32
    Public Loc_Intake_Times As Int32
    Public Loc_RxForm As Int32
    Public Loc_Side_Effects As Int32
    Public Loc_RxHold As Int32
    Public Loc_RxBrand As Int32
    Public Loc_IDNO As Int32
    Public Loc_Pill_No As Int32
    Public Loc_PRN_Qty As Int32
    Public Loc_Hold_Date As Int32
    Public Loc_Start_Date As Int32
    Public Loc_End_Date As Int32
    Public Loc_Imprint As Int32
    Public Loc_AM_Rcv As Int32
    Public Loc_PM_Rcv As Int32
    Public Loc_SP_RCV As Int32
    Public Loc_HS_RCV As Int32
    Public Loc_Generic As Int32
    Public Loc_Main_Ind As Int32
    Public Loc_Note As Int32
    Public Loc_SPC_Process As Int32
    Public Loc_Profile As Int32
    Public Loc_Status As Int32
    Public Loc_Manual_Input As Int32
    Public Loc_AM_HOA As Int32
    Public Loc_PM_HOA As Int32
    Public Loc_SP_HOA As Int32
    Public Loc_HS_HOA As Int32
    Public Loc_Keep As Int32
    Public Loc_Orig_Rx_Date As Int32
    Public Loc_Presc_ID As Int32
    Public Loc_RxCaution As Int32
    Public Loc_Lng_Instr As Int32
    Public Loc_Custom1 As Int32
    Public Loc_Custom2 As Int32
    Public Loc_Custom3 As Int32
    Private Med_Icones As Med_Icons_Struc

    Public Updates_Made As Boolean = False
    Public Context_Row As Int32 = 0
    Public New_Pill_No As Int32 = 0
    ''' <summary>
    ''' FACID_Changed compares the facility box against this value. While it is empty or blank,
    ''' changing the facility never clears the location text.
    ''' </summary>
    Public Orig_FAC_ID As String = ""
    Public Dflt_Language_Index As Int32 = 0
    Public Old_Patient_Info As Patient_Info_Struc
    Public Old_Meds_Info As New List(Of Med_Info_Struc)
    Private Patient_Info_Ignore_List As New List(Of String)
    Public PatientInfo_Resize As Boolean = False
    Public Patient_Info_Config_Changed As Boolean = False
    Public Orig_Facility As String

    ''' <summary>
    ''' Case-insensitive linear search that upper-cases both sides on each comparison. For example,
    ''' "name_txt" matches "NAME_TXT". An empty list returns False, and a Nothing Ctrl_Name throws
    ''' on ToUpper.
    ''' </summary>
    Function In_Ignore_List(ByVal Ctrl_Name As String, ByVal Ignore_List As List(Of String)) As Boolean
        For I As Int32 = 0 To Ignore_List.Count - 1
            If Ctrl_Name.ToUpper = Ignore_List(I).ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Only raises the grid-size flag. Nothing is resized or saved here.
    ''' </summary>
    Private Sub Med_GridView_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Patient_GridSizeChanged = True
    End Sub

    ''' <summary>
    ''' Hooks MySub to the form's size and location events and to the change event of each editing
    ''' control under MyForm. Button clicks also go to MySub. FindControlRecursive matches the exact
    ''' type only, so a control whose class derives from TextBox, ComboBox and so on gets no
    ''' handler.
    ''' </summary>
    Public Sub Set_All_change_Handlers(ByVal MyForm As Form, _
                ByVal MySub As EventHandler, ByVal MyCellHandler As DataGridViewCellEventHandler, _
                ByVal MyRowAdd As DataGridViewRowsAddedEventHandler, ByVal MyRowDelete As DataGridViewRowsRemovedEventHandler, _
                ByVal MyDayClick As Pabo.Calendar.DayClickEventHandler)

        AddHandler MyForm.SizeChanged, MySub
        AddHandler MyForm.LocationChanged, MySub
        ' One list is shared by all the searches. FindControlRecursive appends to it and returns
        ' the same list, so each Clear is needed. Without it, the next typed For Each would meet a
        ' control of the previous type and fail its cast.
        Dim DetailList As New List(Of Control)

        For Each MyTextbox As TextBox In FindControlRecursive(DetailList, MyForm, GetType(TextBox))
            AddHandler MyTextbox.TextChanged, MySub
        Next
        DetailList.Clear()

        For Each MyTextbox As MaskedTextBox In FindControlRecursive(DetailList, MyForm, GetType(MaskedTextBox))
            AddHandler MyTextbox.TextChanged, MySub
        Next
        DetailList.Clear()

        For Each MyControl As NumericUpDown In FindControlRecursive(DetailList, MyForm, GetType(NumericUpDown))
            AddHandler MyControl.ValueChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCombo As ComboBox In FindControlRecursive(DetailList, MyForm, GetType(ComboBox))
            AddHandler MyCombo.SelectedIndexChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCheckbox As CheckBox In FindControlRecursive(DetailList, MyForm, GetType(CheckBox))
            AddHandler MyCheckbox.CheckedChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCheckbox As RadioButton In FindControlRecursive(DetailList, MyForm, GetType(RadioButton))
            AddHandler MyCheckbox.CheckedChanged, MySub
        Next
        DetailList.Clear()

        ' Grids have no single change event. Row add and remove get their own delegates, and
        ' CellClick and CellDoubleClick share MyCellHandler.
        For Each MyGrid As DataGridView In FindControlRecursive(DetailList, MyForm, GetType(DataGridView))
            AddHandler MyGrid.RowsAdded, MyRowAdd
            AddHandler MyGrid.RowsRemoved, MyRowDelete
            AddHandler MyGrid.CellClick, MyCellHandler
            AddHandler MyGrid.CellDoubleClick, MyCellHandler
        Next
        DetailList.Clear()

        For Each MyButton As Button In FindControlRecursive(DetailList, MyForm, GetType(Button))
            AddHandler MyButton.Click, MySub
        Next
        DetailList.Clear()

        For Each MyPicker As DateTimePicker In FindControlRecursive(DetailList, MyForm, GetType(DateTimePicker))
            AddHandler MyPicker.ValueChanged, MySub
        Next
        DetailList.Clear()

        ' The calendar's DayClick needs its own delegate type, so it cannot take MySub.
        For Each MyCalendar As Pabo.Calendar.MonthCalendar In FindControlRecursive(DetailList, MyForm, GetType(Pabo.Calendar.MonthCalendar))
            AddHandler MyCalendar.DayClick, MyDayClick
        Next
        DetailList.Clear()

        For Each MyListbox As CheckedListBox In FindControlRecursive(DetailList, MyForm, GetType(CheckedListBox))
            AddHandler MyListbox.SelectedIndexChanged, MySub
        Next
    End Sub
    ''' <summary>
    ''' Passes Patient_Info_Changed for all five delegate slots, the same as
    ''' Set_All_Patient_Change_Handlers. RemoveHandler can only detach a subscription when the
    ''' delegates match what was added.
    ''' </summary>
    Public Sub Remove_All_Patient_Change_Handlers()
        Remove_All_change_Handlers(PatientInfo, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed)
    End Sub
    Public Sub Set_All_Patient_Change_Handlers()
        Set_All_change_Handlers(PatientInfo, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed, AddressOf Patient_Info_Changed)
    End Sub

    ''' <summary>
    ''' Mirror of Set_All_change_Handlers. It must search the same control types and events with the
    ''' same delegates so that each subscription added there is removed here. A control added to the
    ''' form after Set ran is unaffected.
    ''' </summary>
    Public Sub Remove_All_change_Handlers(ByVal MyForm As Form, _
                ByVal MySub As EventHandler, ByVal MyCellHandler As DataGridViewCellEventHandler, _
                ByVal MyRowAdd As DataGridViewRowsAddedEventHandler, ByVal MyRowDelete As DataGridViewRowsRemovedEventHandler, _
                ByVal MyDayClick As Pabo.Calendar.DayClickEventHandler)

        RemoveHandler MyForm.SizeChanged, MySub
        RemoveHandler MyForm.LocationChanged, MySub
        Dim DetailList As New List(Of Control)

        For Each MyTextbox As TextBox In FindControlRecursive(DetailList, MyForm, GetType(TextBox))
            RemoveHandler MyTextbox.TextChanged, MySub
        Next
        DetailList.Clear()

        For Each MyTextbox As MaskedTextBox In FindControlRecursive(DetailList, MyForm, GetType(MaskedTextBox))
            RemoveHandler MyTextbox.TextChanged, MySub
        Next
        DetailList.Clear()

        For Each MyControl As NumericUpDown In FindControlRecursive(DetailList, MyForm, GetType(NumericUpDown))
            RemoveHandler MyControl.ValueChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCombo As ComboBox In FindControlRecursive(DetailList, MyForm, GetType(ComboBox))
            RemoveHandler MyCombo.SelectedIndexChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCheckbox As CheckBox In FindControlRecursive(DetailList, MyForm, GetType(CheckBox))
            RemoveHandler MyCheckbox.CheckedChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCheckbox As RadioButton In FindControlRecursive(DetailList, MyForm, GetType(RadioButton))
            RemoveHandler MyCheckbox.CheckedChanged, MySub
        Next
        DetailList.Clear()

        For Each MyGrid As DataGridView In FindControlRecursive(DetailList, MyForm, GetType(DataGridView))
            RemoveHandler MyGrid.RowsAdded, MyRowAdd
            RemoveHandler MyGrid.RowsRemoved, MyRowDelete
            RemoveHandler MyGrid.CellClick, MyCellHandler
            RemoveHandler MyGrid.CellDoubleClick, MyCellHandler
        Next
        DetailList.Clear()

        For Each MyButton As Button In FindControlRecursive(DetailList, MyForm, GetType(Button))
            RemoveHandler MyButton.Click, MySub
        Next
        DetailList.Clear()

        For Each MyPicker As DateTimePicker In FindControlRecursive(DetailList, MyForm, GetType(DateTimePicker))
            RemoveHandler MyPicker.ValueChanged, MySub
        Next
        DetailList.Clear()

        For Each MyCalendar As Pabo.Calendar.MonthCalendar In FindControlRecursive(DetailList, MyForm, GetType(Pabo.Calendar.MonthCalendar))
            RemoveHandler MyCalendar.DayClick, MyDayClick
        Next
        DetailList.Clear()

        For Each MyListbox As CheckedListBox In FindControlRecursive(DetailList, MyForm, GetType(CheckedListBox))
            RemoveHandler MyListbox.SelectedIndexChanged, MySub
        Next
    End Sub
    ''' <summary>
    ''' Depth-first walk that tests the parent itself before its children, then appends every exact
    ''' type match to the list passed in and returns that list. For example, a form holding a Panel
    ''' with two TextBoxes yields both TextBoxes in order. A Nothing parent returns the list
    ''' unchanged.
    ''' </summary>
    Public Function FindControlRecursive(ByVal list As List(Of Control), _
                                            ByVal parent As Control, ByVal ctrlType As System.Type) As List(Of Control)
        If parent Is Nothing Then Return list
        If parent.[GetType]() Is ctrlType Then
            list.Add(parent)
        End If
        For Each ctl As Control In parent.Controls
            FindControlRecursive(list, ctl, ctrlType)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Stack-based walk that returns only controls without children. Containers are pushed for
    ''' later visiting but never added, and the parent itself is not included. Because the stack is
    ''' last-in-first-out, for a form holding Panel(TextBox) then Button, the Button is added before
    ''' the TextBox.
    ''' </summary>
    Public Function FindAllControlsIterative(ByRef parent As Control) As List(Of Control)
        Dim myControlArray As New List(Of Control)
        Dim ControlStack As New Stack(Of Control)
        ControlStack.Push(parent)
        'traverse through parent tree
        While ControlStack.Count > 0
            For Each ctl As Control In ControlStack.Pop().Controls
                If ctl.HasChildren Then
                    ControlStack.Push(ctl)
                Else
                    myControlArray.Add(ctl)
                End If
            Next
        End While
        Return myControlArray
    End Function


    ''' <summary>
    ''' Releasing first means that calling this again does not hook any handler twice. The generic
    ''' change handlers are hooked last by Set_All_Patient_Change_Handlers, after the specific ones.
    ''' </summary>
    Public Sub Patient_Info_Add_Handlers()
        Patient_Info_Release_Handlers()
        AddHandler PatientInfo.Intake_Times.SelectedIndexChanged, AddressOf Change_Intake_Times_Index
        AddHandler PatientInfo.Int_Time_Cust.Click, AddressOf Customize_Intake_Times
        AddHandler PatientInfo.Extra_Info.Click, AddressOf Additional_Info_Click
        AddHandler PatientInfo.OK_Button.Click, AddressOf OK_Button_Click
        ' One double-click raises CellDoubleClick, CellMouseDoubleClick and CellContentDoubleClick: the
        ' medication screen opens on the first only (opened again, it read back the row half-edited).
        AddHandler PatientInfo.Med_GridView.CellDoubleClick, AddressOf datagridview1_CellDoubleClick
        AddHandler PatientInfo.Printall_Btn.Click, AddressOf Printall_Btn_Click
        AddHandler PatientInfo.SizeChanged, AddressOf PatientInfo_SizeChanged
        AddHandler PatientInfo.LocationChanged, AddressOf PatientInfo_LocChanged
        AddHandler PatientInfo.Cancel_Button.Click, AddressOf Cancel_Button_Click
        AddHandler PatientInfo.FormClosing, AddressOf Form_Closing
        AddHandler PatientInfo.NewMEd_Button.Click, AddressOf NewMed_Button_Click
        AddHandler PatientInfo.Show_Meds_Grid.Click, AddressOf Show_Meds_Grid_Click
        AddHandler PatientInfo.Med_GridView.Sorted, AddressOf Datagridview1_Sorted
        AddHandler PatientInfo.Del_Med_Button.Click, AddressOf Del_Med_Button_Click
        AddHandler PatientInfo.Modify_CalDate.Click, AddressOf Modify_CalDate_Click
        AddHandler PatientInfo.Med_Status.SelectedIndexChanged, AddressOf Med_Status_Changed
        AddHandler PatientInfo.Med_No_CB.CheckedChanged, AddressOf Med_No_CB_Changed
        AddHandler PatientInfo.Picture.Click, AddressOf PatientInfo.Picture_Choose
        AddHandler PatientInfo.ClearPictureToolStripMenuItem.Click, AddressOf ClearPictureToolStripMenuItem_Click
        AddHandler PatientInfo.Patient_Doctor.TextChanged, AddressOf Patient_Doctor_TextChanged
        AddHandler PatientInfo.Med_GridView.MouseClick, AddressOf DataGridView1_MouseClick
        AddHandler PatientInfo.HoldMedToolStripMenuItem.Click, AddressOf HoldMedToolStripMenuItem_Click
        AddHandler PatientInfo.Facility_Clear.Click, AddressOf Facility_Clear_Click
        AddHandler PatientInfo.Fac_ID.TextChanged, AddressOf Facility_Changed
        AddHandler PatientInfo.Custom_Set.SelectedIndexChanged, AddressOf Custom_Set_changed
        AddHandler PatientInfo.Config_List.SelectedIndexChanged, AddressOf Reload_Required_Config
        AddHandler PatientInfo.Fac_ID.SelectedIndexChanged, AddressOf FACID_Changed
        AddHandler PatientInfo.Med_GridView.ColumnWidthChanged, AddressOf Med_GridView_ColumnWidthChanged
        AddHandler PatientInfo.Only_Show_Zentaza_Meds.CheckedChanged, AddressOf Zentaza_Only_Checkchanged
        Set_All_Patient_Change_Handlers()
    End Sub

    ''' <summary>
    ''' Detaches the same set that Patient_Info_Add_Handlers attaches. Removing a handler that was
    ''' never added does nothing on a standard event, so this is harmless before the first add.
    ''' </summary>
    Public Sub Patient_Info_Release_Handlers()
        Remove_All_Patient_Change_Handlers()
        RemoveHandler PatientInfo.Intake_Times.SelectedIndexChanged, AddressOf Change_Intake_Times_Index
        RemoveHandler PatientInfo.Int_Time_Cust.Click, AddressOf Customize_Intake_Times
        RemoveHandler PatientInfo.Extra_Info.Click, AddressOf Additional_Info_Click
        RemoveHandler PatientInfo.OK_Button.Click, AddressOf OK_Button_Click
        RemoveHandler PatientInfo.Med_GridView.CellDoubleClick, AddressOf datagridview1_CellDoubleClick
        RemoveHandler PatientInfo.Printall_Btn.Click, AddressOf Printall_Btn_Click
        RemoveHandler PatientInfo.SizeChanged, AddressOf PatientInfo_SizeChanged
        RemoveHandler PatientInfo.LocationChanged, AddressOf PatientInfo_LocChanged
        RemoveHandler PatientInfo.Cancel_Button.Click, AddressOf Cancel_Button_Click
        RemoveHandler PatientInfo.FormClosing, AddressOf Form_Closing
        RemoveHandler PatientInfo.NewMEd_Button.Click, AddressOf NewMed_Button_Click
        RemoveHandler PatientInfo.Show_Meds_Grid.Click, AddressOf Show_Meds_Grid_Click
        RemoveHandler PatientInfo.Med_GridView.Sorted, AddressOf Datagridview1_Sorted
        RemoveHandler PatientInfo.Del_Med_Button.Click, AddressOf Del_Med_Button_Click
        RemoveHandler PatientInfo.Modify_CalDate.Click, AddressOf Modify_CalDate_Click
        RemoveHandler PatientInfo.Med_Status.SelectedIndexChanged, AddressOf Med_Status_Changed
        RemoveHandler PatientInfo.Med_No_CB.CheckedChanged, AddressOf Med_No_CB_Changed
        RemoveHandler PatientInfo.Picture.Click, AddressOf PatientInfo.Picture_Choose
        RemoveHandler PatientInfo.ClearPictureToolStripMenuItem.Click, AddressOf ClearPictureToolStripMenuItem_Click
        RemoveHandler PatientInfo.Patient_Doctor.TextChanged, AddressOf Patient_Doctor_TextChanged
        RemoveHandler PatientInfo.Med_GridView.MouseClick, AddressOf DataGridView1_MouseClick
        RemoveHandler PatientInfo.HoldMedToolStripMenuItem.Click, AddressOf HoldMedToolStripMenuItem_Click
        RemoveHandler PatientInfo.Facility_Clear.Click, AddressOf Facility_Clear_Click
        RemoveHandler PatientInfo.Fac_ID.TextChanged, AddressOf Facility_Changed
        RemoveHandler PatientInfo.Custom_Set.SelectedIndexChanged, AddressOf Custom_Set_changed
        RemoveHandler PatientInfo.Config_List.SelectedIndexChanged, AddressOf Reload_Required_Config
        RemoveHandler PatientInfo.Fac_ID.SelectedIndexChanged, AddressOf FACID_Changed
        RemoveHandler PatientInfo.Med_GridView.ColumnWidthChanged, AddressOf Med_GridView_ColumnWidthChanged
        RemoveHandler PatientInfo.Only_Show_Zentaza_Meds.CheckedChanged, AddressOf Zentaza_Only_Checkchanged
    End Sub

    ''' <summary>
    ''' Clears the location only when the new facility text is non-blank, the original is non-blank,
    ''' and the two differ. For example, Orig_FAC_ID "A1" changing to "B2" clears it, while an empty
    ''' Orig_FAC_ID never does. The comparison is case-sensitive and untrimmed, so "A1 " against
    ''' "A1" counts as a change. The required configuration is reloaded in every case.
    ''' </summary>
    Public Sub FACID_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If PatientInfo.Fac_ID.Text.Trim.Length > 0 AndAlso (Orig_FAC_ID.Trim.Length > 0 And Orig_FAC_ID <> PatientInfo.Fac_ID.Text) Then
            PatientInfo.Location_Txt.Text = ""
        End If
        Load_Required_Config(PatientInfo.Config_List.Text, PatientInfo.Fac_ID.Text)
    End Sub
    ''' <summary>
    ''' Same reload as FACID_Changed, without touching the location.
    ''' </summary>
    Public Sub Reload_Required_Config(ByVal sender As Object, ByVal e As System.EventArgs)
        Load_Required_Config(PatientInfo.Config_List.Text, PatientInfo.Fac_ID.Text)
    End Sub
    Private Sub Custom_Set_changed(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Print option 5 needs pill photos turned on, so the selection falls back to 4. Setting
        ' SelectedIndex raises this event again with 4, which passes the test, so it does not
        ' loop.
        If (PatientInfo.Custom_Set.SelectedIndex = 5 And Config.Common.Use_Pill_Photos = False) Then
            PatientInfo.Custom_Set.SelectedIndex = 4
            MsgBox("You need to enable Pill Photos before you can use this Print Option")
        End If
    End Sub


    ''' <summary>
    ''' Saves the chosen intake times to the GROUPS row for IDNO at once, without waiting for OK, so
    ''' the choice stays even if the form is cancelled. If the connection cannot be opened, nothing
    ''' is written and no message is shown.
    ''' </summary>
    Private Sub Change_Intake_Times_Index(ByVal sender As Object, ByVal e As System.EventArgs)
        'The change here should persist for the session.
        Dim MySQL_dat As New SQL_Connectors(1)
        ' Finally disposes the connector even when the open or ExecuteNonQuery throws. The
        ' exception still reaches the event caller.
        Try
        If Common.OpenConnection2(MySQL_dat.Conn, Common.Manual_Interface_DataBase, True, False) Then
            MySQL_dat.Cmd = MySQL_dat.Conn.CreateCommand
            MySQL_dat.Cmd.CommandText = " UPDATE GROUPS SET INTAKE_TIMES = @INTAKE_TIMES"
            ' The text goes in as a parameter. IDNO is an integer, so appending it to the SQL only
            ' adds digits.
            MySQL_dat.Cmd.Parameters.AddWithValue("@INTAKE_TIMES", PatientInfo.Intake_Times.Text)
            ' Appending the WHERE clause after adding the parameter is fine, because parameters
            ' are bound only when the command runs.
            MySQL_dat.Cmd.CommandText += " WHERE IDNO = " & IDNO.ToString
            MySQL_dat.Cmd.ExecuteNonQuery()
            MySQL_dat.Conn.Close()
        End If
        Finally
        MySQL_dat.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Enable False gives a read-only view. Only leaf controls change, and any container keeps its
    ''' own Enabled state. A control whose name starts with CANCEL in any case, such as
    ''' Cancel_Button, is always re-enabled so the user can still leave the form.
    ''' </summary>
    Public Sub Set_View_Only(ByVal MyForm As Form, ByVal Enable As Boolean)
        Dim MyControlArray As New List(Of Control)
        MyControlArray.AddRange(FindAllControlsIterative(MyForm))
        For Each myControl As Control In MyControlArray
            myControl.Enabled = Enable
            If myControl.Name.ToUpper.StartsWith("CANCEL") Then
                myControl.Enabled = True
            End If
        Next
    End Sub


End Module
