''' <summary>
''' Lets the user sort a patient's medication rows, taken from PatientInfo.Med_GridView, into ten
''' list views (STD, SEP, GR1 to GR7 and NOP) by drag and drop, and pick an intake-time entry for
''' each of the nine lists other than NOP. On Load the combos are filled with "-- Standard --" plus
''' the configured intake time names, the saved choices for IDNO are read from the GROUPS table, and
''' Draw_Grid expands each grid row into one list item per intake slot, placed by the row's
''' '|'-separated SPC_Process string. A drop rewrites one slot of that string in the grid cell and
''' marks the row EDIT, and a combo change marks every row in that list EDIT; both set Changes_Done
''' and Grouping_Changed. OK rewrites the GROUPS rows for IDNO in one transaction, and only when
''' Grouping_Changed is set, while Reset deletes them and blanks every row's process before
''' redrawing. Set_Buttons is rerun after each of these steps so each combo's enabled state follows
''' whether its list has items.
''' </summary>
Public Class Meds_Grouping
    ''' <summary>
    ''' Written by ListView_ItemDrag from the source control's Name and read by ListView_DragDrop,
    ''' whose sender is the target list, so the drop knows which list to remove the selected item
    ''' from. Its values must match the Select Case strings there exactly, including the "STD_Lv"
    ''' casing.
    ''' </summary>
    Private Drag_Source As String 'name of the List view that originated the Drag & drop
    ''' <summary>
    ''' Holds one row read from GROUPS during Load: the group code ("STD", "SEP", "GR1" to "GR7")
    ''' and the intake-times text that was saved for it. Load collects these in a list and applies
    ''' them to the combos once the reader is closed.
    ''' </summary>
    Public Structure Group_Times_Struc
        Dim SPC_Process As String
        Dim Int_Times As String 'Intake_Times of the group_time
    End Structure
    ''' <summary>
    ''' Public so the caller can read it after the form closes. Drops, combo changes and Reset set
    ''' it to True, and the end of Load clears it, so it reports only edits made after the form was
    ''' shown.
    ''' </summary>
    Public Changes_Done As Boolean = False
    ''' <summary>
    ''' Set by drops and combo changes but not by Reset, and cleared at the end of Load.
    ''' OK_Button_Click writes GROUPS only while this is True; otherwise it closes with
    ''' DialogResult.None.
    ''' </summary>
    Private Grouping_Changed As Boolean = False
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Runs for the nine lists that have a combo (NOP has none). An empty list gets its combo
    ''' disabled and filled with the patient's intake-times text, and a non-empty list gets it
    ''' enabled. A combo with no selected entry is then set to entry 0, which is "-- Standard --"
    ''' once Load has filled the items. It is called from Load, Draw_Grid, the drop handler, OK and
    ''' Reset, so every change in list contents is reflected here.
    ''' </summary>
    Public Sub Set_Buttons()
        ' first choice logical choice and select first item that gets enabled..
        If STD_Lv.Items.Count = 0 Then
            ' When this text matches no combo entry, SelectedIndex stays -1 and the check below
            ' falls back to entry 0.
            Int_Time_STD.Text = PatientInfo.Intake_Times.Text
            Int_Time_STD.Enabled = False
        Else
            Int_Time_STD.Enabled = True
        End If
        ' After Load has reattached the handlers, moving the index here fires
        ' Int_Time_SelectedIndexChanged, which sets Grouping_Changed and marks that list's rows
        ' EDIT. During Load the handlers are detached, so the same step counts as no change.
        If Int_Time_STD.SelectedIndex = -1 Then Int_Time_STD.SelectedIndex = 0


        ' SEP, and then GR1 to GR7 below, follow the same three steps as STD, each with its own
        ' list and combo.
        If SEP_LV.Items.Count = 0 Then
            Int_Time_SEP.Text = PatientInfo.Intake_Times.Text
            Int_Time_SEP.Enabled = False
        Else
            Int_Time_SEP.Enabled = True
        End If
        If Int_Time_SEP.SelectedIndex = -1 Then Int_Time_SEP.SelectedIndex = 0


        If GR1_LV.Items.Count = 0 Then
            Int_Time_GR1.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR1.Enabled = False
        Else
            Int_Time_GR1.Enabled = True
        End If
        If Int_Time_GR1.SelectedIndex = -1 Then Int_Time_GR1.SelectedIndex = 0

        If GR2_LV.Items.Count = 0 Then
            Int_Time_GR2.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR2.Enabled = False
        Else
            Int_Time_GR2.Enabled = True
        End If
        If Int_Time_GR2.SelectedIndex = -1 Then Int_Time_GR2.SelectedIndex = 0

        If GR3_LV.Items.Count = 0 Then
            Int_Time_GR3.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR3.Enabled = False
        Else
            Int_Time_GR3.Enabled = True
        End If
        If Int_Time_GR3.SelectedIndex = -1 Then Int_Time_GR3.SelectedIndex = 0

        If GR4_LV.Items.Count = 0 Then
            Int_Time_GR4.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR4.Enabled = False
        Else
            Int_Time_GR4.Enabled = True
        End If
        If Int_Time_GR4.SelectedIndex = -1 Then Int_Time_GR4.SelectedIndex = 0

        If GR5_LV.Items.Count = 0 Then
            Int_Time_GR5.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR5.Enabled = False
        Else
            Int_Time_GR5.Enabled = True
        End If
        If Int_Time_GR5.SelectedIndex = -1 Then Int_Time_GR5.SelectedIndex = 0

        If GR6_LV.Items.Count = 0 Then
            Int_Time_GR6.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR6.Enabled = False
        Else
            Int_Time_GR6.Enabled = True
        End If
        If Int_Time_GR6.SelectedIndex = -1 Then Int_Time_GR6.SelectedIndex = 0

        If GR7_LV.Items.Count = 0 Then
            Int_Time_GR7.Text = PatientInfo.Intake_Times.Text
            Int_Time_GR7.Enabled = False
        Else
            Int_Time_GR7.Enabled = True
        End If
        If Int_Time_GR7.SelectedIndex = -1 Then Int_Time_GR7.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Saves group intake times only when Grouping_Changed is set. It opens the database, deletes
    ''' every GROUPS row for IDNO, then inserts one row for each of the nine lists that holds at
    ''' least one item, all in one transaction. The result is OK on success, Abort when the
    ''' connection does not open or any statement throws, and None when nothing changed. Every path
    ''' ends at Close_Form, which disposes the connectors, sets DialogResult and closes the form.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim SQL_Access As New Common.SQL_Cls.SQL_Connectors(1)
        ' Starts as OK and is only downgraded, so reaching Close_Form with no failure reports
        ' success.
        Dim My_Result As Windows.Forms.DialogResult = Windows.Forms.DialogResult.OK
        If Grouping_Changed Then
            If Common.OpenConnection2(SQL_Access.Conn, Common.Manual_Interface_DataBase, True, False) = True Then
                SQL_Access.Cmd = SQL_Access.Conn.CreateCommand
                ' Taken once so all rows written in this save share the same LAST_TSTMP, formatted
                ' down to hundredths of a second.
                Dim My_Time_Stamp As String = Format(Now, "yyyy-MM-dd HH:mm:ss.ff")
                Try
                    SQL_Access.Trx = SQL_Access.Conn.BeginTransaction
                    SQL_Access.Cmd.Transaction = SQL_Access.Trx
                    ' The delete and the inserts are committed together in one transaction.
                    SQL_Access.Cmd.CommandText = " DELETE FROM GROUPS "
                    ' Deleting first means a group that is empty now loses its saved row, since an
                    ' empty list writes nothing below.
                    SQL_Access.Cmd.CommandText &= " WHERE IDNO = " & IDNO.ToString
                    SQL_Access.Cmd.ExecuteNonQuery()

                    'write The current records Marked For Update
                    If STD_Lv.Items.Count > 0 Then
                        ' IDNO and the group code are built into the SQL text, and only the combo
                        ' text goes through the @Int_Times parameter. The same command object is
                        ' reused for each group, so Parameters.Clear before each AddWithValue
                        ' keeps exactly one @Int_Times bound.
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "STD" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        ' The combo text is stored as shown, so choosing entry 0 saves the literal
                        ' "-- Standard --".
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_STD.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If SEP_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "SEP" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_SEP.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR1_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR1" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR1.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR2_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR2" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR2.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR3_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR3" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR3.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR4_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR4" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR4.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR5_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR5" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR5.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR6_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR6" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR6.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    If GR7_LV.Items.Count > 0 Then
                        SQL_Access.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                        SQL_Access.Cmd.CommandText &= IDNO.ToString & ",'" & "GR7" & "',@Int_Times,'" & My_Time_Stamp & "')"
                        SQL_Access.Cmd.Parameters.Clear()
                        SQL_Access.Cmd.Parameters.AddWithValue("@Int_Times", Int_Time_GR7.Text)
                        SQL_Access.Cmd.ExecuteNonQuery()
                    End If
                    ' Reached only when the delete and every insert succeeded, so the table never
                    ' keeps a partial set for IDNO from this save.
                    SQL_Access.Trx.Commit()
                Catch ex As Exception
                    ' On any failure the result becomes Abort, a rollback is attempted with its
                    ' own errors swallowed so the original message is still shown, and GoTo skips
                    ' Conn.Close and Set_Buttons.
                    My_Result = Windows.Forms.DialogResult.Abort
                    Try
                        SQL_Access.Trx.Rollback()
                    Catch
                    End Try
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                    GoTo Close_Form
                End Try


                SQL_Access.Conn.Close()
            Else
                ' The connection did not open, so nothing is written; no message is shown here and
                ' the result is Abort.
                My_Result = Windows.Forms.DialogResult.Abort
            End If
            Call Set_Buttons()
        Else
            ' None tells the caller that no group times were written, even though drops may
            ' already have changed grid cells.
            My_Result = Windows.Forms.DialogResult.None
        End If

' Reached both by the normal path and by the GoTo in the Catch block.
Close_Form:
        SQL_Access.Dispose()
        DialogResult = My_Result
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes nothing to GROUPS. Drops have already written the SPC_Process and Status cells of
    ''' PatientInfo.Med_GridView, and those edits stay, as does Changes_Done.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'Ooops ! we rolled back the sleeves for nothing !
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Setup runs in a fixed order: detach the combo handlers, draw the lists, refill the combos,
    ''' apply the saved GROUPS times, run Set_Buttons, reattach the handlers and clear both flags.
    ''' Doing this with the handlers detached keeps the programmatic index and text changes from
    ''' marking rows EDIT or setting Grouping_Changed.
    ''' </summary>
    Private Sub Int_Times_Cust_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = Common.Get_App_Icon(False)
        Dim SQL_Access As New Common.SQL_Cls.SQL_Connectors(1)
        Dim My_User_Group As Group_Times_Struc
        Dim All_Info As New List(Of Group_Times_Struc)

        ' Int_Time_SelectedIndexChanged has no Handles clause, so detaching here and attaching at
        ' the end of Load is the only wiring it has.
        RemoveHandler Int_Time_STD.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged

        RemoveHandler Int_Time_GR1.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_GR2.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_GR3.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_GR4.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_GR5.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_GR6.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_GR7.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        RemoveHandler Int_Time_SEP.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        ' Draw_Grid runs before the combos are refilled; its own Set_Buttons call is repeated at
        ' the end of Load, once the saved texts are in place.
        Call Draw_Grid()
        Int_Time_STD.Items.Clear()

        Int_Time_GR1.Items.Clear()
        Int_Time_GR2.Items.Clear()
        Int_Time_GR3.Items.Clear()
        Int_Time_GR4.Items.Clear()
        Int_Time_GR5.Items.Clear()
        Int_Time_GR6.Items.Clear()
        Int_Time_GR7.Items.Clear()
        Int_Time_SEP.Items.Clear()
        ' Entry 0 of each combo is "-- Standard --", followed by one entry per
        ' Config.Common.Intake_Times item in the same order. Set_Buttons relies on entry 0 being
        ' present when it falls back to index 0.
        Int_Time_STD.Items.Add("-- Standard --")

        Int_Time_GR1.Items.Add("-- Standard --")
        Int_Time_GR2.Items.Add("-- Standard --")
        Int_Time_GR3.Items.Add("-- Standard --")
        Int_Time_GR4.Items.Add("-- Standard --")
        Int_Time_GR5.Items.Add("-- Standard --")
        Int_Time_GR6.Items.Add("-- Standard --")
        Int_Time_GR7.Items.Add("-- Standard --")
        Int_Time_SEP.Items.Add("-- Standard --")
        For I = 0 To Config.Common.Intake_Times.Count - 1
            Int_Time_STD.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)

            Int_Time_GR1.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_GR2.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_GR3.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_GR4.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_GR5.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_GR6.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_GR7.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
            Int_Time_SEP.Items.Add(Config.Common.Intake_Times.Item(I).Int_Name)
        Next


        ' When the connection does not open, no saved times are applied and each combo keeps only
        ' what Set_Buttons gives it.
        If Common.OpenConnection2(SQL_Access.Conn, Common.Manual_Interface_DataBase, True, False) = True Then
            SQL_Access.Cmd = SQL_Access.Conn.CreateCommand
            SQL_Access.Cmd.CommandText = " SELECT SPC_PROCESS, INTAKE_TIMES FROM GROUPS "
            SQL_Access.Cmd.CommandText &= " WHERE IDNO = " & IDNO.ToString
            SQL_Access.Rdr = SQL_Access.Cmd.ExecuteReader()
            ' With no GROUPS rows for IDNO, only the STD combo gets the patient's intake-times
            ' text here; the others get it from Set_Buttons if their lists are empty.
            If SQL_Access.Rdr.HasRows = True Then
                While SQL_Access.Rdr.Read
                    ' Group_Times_Struc is a structure, so each Add stores a copy and reusing the
                    ' same variable on the next read does not alter earlier entries.
                    My_User_Group.SPC_Process = SQL_Access.Rdr(0).ToString
                    My_User_Group.Int_Times = SQL_Access.Rdr(1).ToString
                    All_Info.Add(My_User_Group)
                End While
            Else
                Int_Time_STD.Text = PatientInfo.Intake_Times.Text
            End If
            ' The reader is closed before the connection that it uses.
            SQL_Access.Rdr.Close()
            SQL_Access.Conn.Close()
        End If
        ' A code other than the nine listed, such as NOP or the empty code Reset can insert,
        ' matches no case and is ignored. If two rows share a code, the later one read wins.
        For I = 0 To All_Info.Count - 1
            Select Case All_Info.Item(I).SPC_Process
                Case "STD"
                    Int_Time_STD.Text = All_Info.Item(I).Int_Times
                Case "GR1"
                    Int_Time_GR1.Text = All_Info.Item(I).Int_Times
                Case "GR2"
                    Int_Time_GR2.Text = All_Info.Item(I).Int_Times
                Case "GR3"
                    Int_Time_GR3.Text = All_Info.Item(I).Int_Times
                Case "GR4"
                    Int_Time_GR4.Text = All_Info.Item(I).Int_Times
                Case "GR5"
                    Int_Time_GR5.Text = All_Info.Item(I).Int_Times
                Case "GR6"
                    Int_Time_GR6.Text = All_Info.Item(I).Int_Times
                Case "GR7"
                    Int_Time_GR7.Text = All_Info.Item(I).Int_Times
                Case "SEP"
                    Int_Time_SEP.Text = All_Info.Item(I).Int_Times
            End Select
        Next
        ' Now that the saved texts are set, this disables the combos of empty lists, overwriting
        ' their text with the patient's intake times, and selects entry 0 wherever the text
        ' matched no entry.
        Call Set_Buttons()

        AddHandler Int_Time_STD.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged

        AddHandler Int_Time_GR1.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_GR2.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_GR3.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_GR4.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_GR5.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_GR6.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_GR7.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        AddHandler Int_Time_SEP.SelectedIndexChanged, AddressOf Int_Time_SelectedIndexChanged
        ' Cleared last so that nothing done during setup counts as a user change.
        Grouping_Changed = False
        Changes_Done = False
        SQL_Access.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds all ten lists from PatientInfo.Med_GridView. For each grid row Y it works out the
    ''' slot count Divider, builds one group code per slot from the row's SPC_Process string with
    ''' defaults for missing slots, lets the row's status, form, PRN, profile, hold and end date
    ''' override the code and pick a back color, and adds one item per slot to the list named by
    ''' that code. Each item's Tag "Y|I|Divider" lets the drop and combo handlers find the grid row
    ''' and slot again.
    ''' </summary>
    Public Sub Draw_Grid()
        Dim My_SPC_Process As String = "STD"
        Dim BackGround_Color As New System.Drawing.Color
        STD_Lv.Items.Clear()
        GR1_LV.Items.Clear()
        GR2_LV.Items.Clear()
        GR3_LV.Items.Clear()
        GR4_LV.Items.Clear()
        GR5_LV.Items.Clear()
        GR6_LV.Items.Clear()
        GR7_LV.Items.Clear()
        SEP_LV.Items.Clear()
        NOP_LV.Items.Clear()
        ' Sorting is turned off while filling because the code below reaches the item it just
        ' added through index Items.Count - 1; with sorting on, Add inserts in sorted position and
        ' that index could point to a different item.
        NOP_LV.Sorting = Windows.Forms.SortOrder.None
        SEP_LV.Sorting = Windows.Forms.SortOrder.None
        GR1_LV.Sorting = Windows.Forms.SortOrder.None
        GR2_LV.Sorting = Windows.Forms.SortOrder.None
        GR3_LV.Sorting = Windows.Forms.SortOrder.None
        GR4_LV.Sorting = Windows.Forms.SortOrder.None
        GR5_LV.Sorting = Windows.Forms.SortOrder.None
        GR6_LV.Sorting = Windows.Forms.SortOrder.None
        GR7_LV.Sorting = Windows.Forms.SortOrder.None
        STD_Lv.Sorting = Windows.Forms.SortOrder.None

        Dim Process_Individual As New List(Of String)
        For Y = 0 To PatientInfo.Med_GridView.RowCount - 1
            'are there different interval within same patient ?
            Dim Int_Times_Str As String = PatientInfo.Med_GridView.Rows(Y).Cells(Loc_Intake_Times).Value.ToString 'what do we find inside intake Times ?
            ' The intake-times cell is split on ';' and its first piece is split on '##', one
            ' piece per slot, and a piece may contain "PRN".
            Dim Int_times_L1() As String = Split(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_Intake_Times).Value.ToString, ";") 'what do we find inside intake Times ?
            Dim Int_Times_L2() As String = Split(Int_times_L1(0), "##") 'within each times we can have PRN
            Dim Divider As Integer = 1
            ' The '##' count sets Divider only when the cell has exactly four ';' pieces;
            ' otherwise Divider stays 1. For example, four pieces whose first is "A##B PRN" give
            ' Int_Times_L2 = {"A", "B PRN"} and Divider 2.
            If Int_times_L1.Length = 4 Then Divider = Int_Times_L2.Length

            ' The list is reused for every row, so it is emptied first.
            Process_Individual.Clear()
            My_SPC_Process = PatientInfo.Med_GridView.Rows(Y).Cells(Loc_SPC_Process).Value.ToString 'this is the process currently in use in the database table
            ' The stored process is split on '|' and blank pieces are dropped, so "GR1||SEP"
            ' yields GR1, SEP. Codes past Divider are kept in the list but never read, since the
            ' slot loop stops at Divider - 1.
            Dim Process_Ind() As String = Split(My_SPC_Process, "|") 'this is the process currently in use in the database table
            For I = 0 To Process_Ind.Length - 1
                If Process_Ind(I).Trim.Length > 0 Then
                    Process_Individual.Add(Process_Ind(I))
                End If
            Next
            ' Only when there are fewer codes than slots is a default looked up: the NDC table's
            ' process for the row's RxNDC, or "STD". Stored codes keep their positions and the
            ' loop after this block appends the default to the missing slots. For example, an
            ' empty process with Divider 2 and an NDC record whose process is "SEP" gives SEP,
            ' SEP.
            If Process_Individual.Count < Divider Then
                Dim My_NDC_Data As Common.Non_SQL.NDCData_Struc = Common.Read_NDC(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxNDC).Value.ToString)
                If My_NDC_Data.Valid_Search = True Then 'NDC Table has it on record
                    My_SPC_Process = My_NDC_Data.SPC_Process
                Else
                    My_SPC_Process = "STD"
                End If
            End If
            For I = Process_Individual.Count To Divider - 1
                Process_Individual.Add(My_SPC_Process)
            Next
            ' Each slot is classified by the first matching rule: a status starting with DELETE
            ' gives NOP in gray; form "ZZT" gives NOP in IndianRed; a PRN piece gives yellow and
            ' moves the slot to SEP unless it is already SEP or NOP; profile "Y" gives DarkKhaki
            ' and keeps the code; a held row whose hold date is after today gives NOP in Coral; an
            ' end date before now gives NOP in LightPink. The remaining slots stay white, or red
            ' when the drug form fails Valid_Drug_Form.
            For I = 0 To Divider - 1
                BackGround_Color = Color.White
                If PatientInfo.Med_GridView.Rows(Y).Cells(Loc_Status).Value.ToString.ToUpper.StartsWith("DELETE") Then
                    Process_Individual.RemoveAt(I) : Process_Individual.Insert(I, "NOP")
                    BackGround_Color = Color.Gray 'set to gray 

                ElseIf PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxForm).Value.ToString.ToUpper = "ZZT" Then
                    Process_Individual.RemoveAt(I) : Process_Individual.Insert(I, "NOP")
                    BackGround_Color = Color.IndianRed

                ElseIf Int_Times_L2(I).Contains("PRN") Then
                    BackGround_Color = Color.Yellow 'they are always done separately and on demand..and need to show otside the BUBBLE
                    If Process_Individual(I) <> "SEP" And Process_Individual(I) <> "NOP" Then
                        Process_Individual.RemoveAt(I) : Process_Individual.Insert(I, "SEP")
                    End If
                    ' The PRN branch passes the form upper-cased to Valid_Drug_Form, while the
                    ' plain branch further down passes it unchanged.
                    If Not Cmn_NonSQL.Valid_Drug_Form(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxForm).Value.ToString.ToUpper, Config.Common) Then BackGround_Color = Color.Red

                ElseIf PatientInfo.Med_GridView.Rows(Y).Cells(Loc_Profile).Value = "Y" Then
                    BackGround_Color = Color.DarkKhaki 'as set in common_module
                ElseIf PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxHold).Value.ToString.ToUpper = "TRUE" And Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_Hold_Date).Value.ToString, #12/31/2099#) > Today Then
                    Process_Individual.RemoveAt(I) : Process_Individual.Insert(I, "NOP")
                    BackGround_Color = Color.Coral 'will print out of the BUBBLE cart
                Else
                    If Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_End_Date).Value) < Now Then
                        Process_Individual.RemoveAt(I) : Process_Individual.Insert(I, "NOP")
                        BackGround_Color = Color.LightPink  'we assume this happened If we changed the drug name
                    Else
                        If Not Cmn_NonSQL.Valid_Drug_Form(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxForm).Value.ToString, Config.Common) Then
                            BackGround_Color = Color.Red
                        End If
                    End If
                End If
                ' The name comes from the grid's RxName cell; the NOP case below falls back to
                ' RxInstr when this cell is blank.
                Dim My_Med_Name As String = PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxName).Value.ToString
                ' Labels change only when the row has more than one '##' piece. A PRN slot gets
                ' "(PRN)" appended, and any other slot gets a 1-based prefix: slot 0 shows "(1)
                ' Name". Only white items take the per-slot ListBox_Color, so warning colors stay
                ' visible. Slot 0 stays white: entry 0 is no slot color, and the hover handlers let only
                ' white and entries 1 to 7 be dragged.
                If Int_Times_L2.Length > 1 Then 'prefix only if there are PRNs or if intake_times are enough to explain the number ofsplits
                    If Int_Times_L2(I).Contains("PRN") Then
                        My_Med_Name &= "(PRN)"
                    ElseIf BackGround_Color = Color.White Then
                        My_Med_Name = "(" & (I + 1).ToString & ") " & My_Med_Name
                        If I > 0 Then BackGround_Color = ListBox_Color(I) 'try to differentiate between intake times
                    Else
                        My_Med_Name = "(" & (I + 1).ToString & ") " & My_Med_Name
                    End If
                End If

                ' The Tag "Y|I|Divider", for example "5|1|2" for grid row 5, slot 1 of 2, is
                ' parsed by ListView_DragDrop (row, slot, slot count) and by
                ' Int_Time_SelectedIndexChanged (row only). A code that matches none of these ten
                ' cases, such as an unexpected NDC process value, adds no item anywhere.
                Select Case Process_Individual.Item(I)
                    Case "STD" '------------------------ standard process with intake times
                        STD_Lv.Items.Add(My_Med_Name)
                        STD_Lv.Items.Item(STD_Lv.Items.Count - 1).BackColor = BackGround_Color
                        STD_Lv.Items.Item(STD_Lv.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR1" '------------------------ group with its own intake times
                        GR1_LV.Items.Add(My_Med_Name)
                        GR1_LV.Items.Item(GR1_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR1_LV.Items.Item(GR1_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR2" '------------------------ group with its own intake times
                        GR2_LV.Items.Add(My_Med_Name)
                        GR2_LV.Items.Item(GR2_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR2_LV.Items.Item(GR2_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR3" '------------------------ group with its own intake times
                        GR3_LV.Items.Add(My_Med_Name)
                        GR3_LV.Items.Item(GR3_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR3_LV.Items.Item(GR3_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR4" '------------------------ group with its own intake times
                        GR4_LV.Items.Add(My_Med_Name)
                        GR4_LV.Items.Item(GR4_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR4_LV.Items.Item(GR4_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR5" '------------------------ group with its own intake times
                        GR5_LV.Items.Add(My_Med_Name)
                        GR5_LV.Items.Item(GR5_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR5_LV.Items.Item(GR5_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR6" '------------------------ group with its own intake times
                        GR6_LV.Items.Add(My_Med_Name)
                        GR6_LV.Items.Item(GR6_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR6_LV.Items.Item(GR6_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                    Case "GR7" '------------------------ group with its own intake times
                        GR7_LV.Items.Add(My_Med_Name)
                        GR7_LV.Items.Item(GR7_LV.Items.Count - 1).BackColor = BackGround_Color
                        GR7_LV.Items.Item(GR7_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'

                    Case "NOP" '------------------------ do not print blister packs
                        ' A row with a blank name shows its RxInstr text in NOP_LV so the item is
                        ' still identifiable.
                        If PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxName).Value.ToString.Trim.Length > 0 Then
                            NOP_LV.Items.Add(My_Med_Name)
                        Else
                            NOP_LV.Items.Add(PatientInfo.Med_GridView.Rows(Y).Cells(Loc_RxInstr).Value)
                        End If
                        NOP_LV.Items.Item(NOP_LV.Items.Count - 1).BackColor = BackGround_Color
                        NOP_LV.Items.Item(NOP_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'

                    Case "SEP" '------------------------ print alone on separate blister pag
                        SEP_LV.Items.Add(My_Med_Name)
                        SEP_LV.Items.Item(SEP_LV.Items.Count - 1).BackColor = BackGround_Color
                        SEP_LV.Items.Item(SEP_LV.Items.Count - 1).Tag = Y.ToString & "|" & I.ToString & "|" & Divider.ToString ' identify the item that was assigned to this group'
                End Select


            Next

        Next
        ' Sorting is by item text, so slot prefixes such as "(1) " and "(2) " order the split
        ' items by slot number before the name.
        NOP_LV.Sorting = Windows.Forms.SortOrder.Ascending
        SEP_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR1_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR2_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR3_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR4_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR5_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR6_LV.Sorting = Windows.Forms.SortOrder.Ascending
        GR7_LV.Sorting = Windows.Forms.SortOrder.Ascending
        STD_Lv.Sorting = Windows.Forms.SortOrder.Ascending
        ' Sort is called explicitly so the items already added are ordered now.
        NOP_LV.Sort()
        SEP_LV.Sort()
        GR1_LV.Sort()
        GR2_LV.Sort()
        GR3_LV.Sort()
        GR4_LV.Sort()
        GR5_LV.Sort()
        GR6_LV.Sort()
        GR7_LV.Sort()
        STD_Lv.Sort()
        Call Set_Buttons()
    End Sub
    ''' <summary>
    ''' Starts a move drag from STD_Lv, SEP_LV or GR1 to GR7, and from NOP_LV once its hover handler
    ''' has attached this method. The hover handlers attach and detach this method for each list
    ''' depending on the hovered item's color, so whether a drag can start depends on the last item
    ''' hovered. A yellow (PRN) item turns off AllowDrop on STD and GR1 to GR7, leaving SEP_LV and
    ''' NOP_LV as they are, so PRN slots can only land outside the grouped lists; any other item
    ''' turns those targets back on.
    ''' </summary>
    Private Sub ListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles SEP_LV.ItemDrag, STD_Lv.ItemDrag, GR7_LV.ItemDrag, GR6_LV.ItemDrag, GR5_LV.ItemDrag, GR4_LV.ItemDrag, GR3_LV.ItemDrag, GR2_LV.ItemDrag, GR1_LV.ItemDrag

        ' Create a list where you can store individual ListView Items
        Dim itemList(sender.SelectedItems.Count - 1) As ListViewItem
        Dim i As System.Int32 = 0
        ' Copies the selected items into an array so they travel in the drag data under the
        ' ListViewItem() format that DragEnter and DragDrop look for.
        For Each ListViewItem As ListViewItem In sender.SelectedItems
            ' Add all different ListViewItems to the List.
            itemList(i) = ListViewItem
            i += 1
        Next 'all this is wastefull by my List Views are set To allow the multiselect property = false
        'the basic concept apply to all entity we might want to execute this in the future
        If itemList(0).BackColor.ToArgb = Color.Yellow.ToArgb Then  'PRN Meds are never grouped together so they cannot begailed
            STD_Lv.AllowDrop = False
            GR1_LV.AllowDrop = False
            GR2_LV.AllowDrop = False
            GR3_LV.AllowDrop = False
            GR4_LV.AllowDrop = False
            GR5_LV.AllowDrop = False
            GR6_LV.AllowDrop = False
            GR7_LV.AllowDrop = False
        Else
            STD_Lv.AllowDrop = True
            GR1_LV.AllowDrop = True
            GR2_LV.AllowDrop = True
            GR3_LV.AllowDrop = True
            GR4_LV.AllowDrop = True
            GR5_LV.AllowDrop = True
            GR6_LV.AllowDrop = True
            GR7_LV.AllowDrop = True

        End If
        ' Recorded before DoDragDrop because DoDragDrop blocks until the drop ends, and the drop
        ' handler needs this name to remove the item from its source list.
        Drag_Source = sender.name 'STD_LV or SEP_LV
        sender.DoDragDrop(New DataObject("System.Windows.Forms.ListViewItem()", itemList), DragDropEffects.Move)
    End Sub
    ''' <summary>
    ''' Accepts only data carrying the ListViewItem() format set by ListView_ItemDrag, shown as a
    ''' move; other data gets no effect. Lists whose AllowDrop was turned off in ListView_ItemDrag
    ''' raise no drag events at all.
    ''' </summary>
    Private Sub ListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SEP_LV.DragEnter, STD_Lv.DragEnter, GR7_LV.DragEnter, GR6_LV.DragEnter, GR5_LV.DragEnter, GR4_LV.DragEnter, GR3_LV.DragEnter, GR2_LV.DragEnter, GR1_LV.DragEnter, NOP_LV.DragEnter
        ' Check to ensure the necessary type is present to allow a drag
        If e.Data.GetDataPresent("System.Windows.Forms.ListViewItem()") Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' For each dragged item it removes the item from its source list, adds it to the target list,
    ''' then rebuilds the row's SPC_Process string with only the dragged slot set to the target's
    ''' code, writes it back to the grid cell, marks the row EDIT and sets both flags. Dropping onto
    ''' the source list removes the item and adds it back, which still rewrites the cell and sets
    ''' the flags.
    ''' </summary>
    Private Sub ListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SEP_LV.DragDrop, STD_Lv.DragDrop, GR7_LV.DragDrop, GR6_LV.DragDrop, GR5_LV.DragDrop, GR4_LV.DragDrop, GR3_LV.DragDrop, GR2_LV.DragDrop, GR1_LV.DragDrop, NOP_LV.DragDrop
        Dim Info() As ListViewItem = e.Data.GetData("System.Windows.Forms.ListViewItem()")
        Dim LV_Item As ListViewItem
        Dim My_Count As Integer = 0
        For Each LV_Item In Info  'each LV_Item is a selectedItem

            Dim Fields() As String = Split(LV_Item.Tag.ToString, "|")
            ' Note the naming: here Y is the slot index (the second Tag field), while in Draw_Grid
            ' Y was the grid row.
            Dim ROW_X As Integer = Fields(0)
            Dim Y As Integer = Fields(1)
            Dim divider As Integer = Fields(2)
            'remove the item from the list view it was dragged from
            Select Case Drag_Source
                Case "STD_Lv"
                    STD_Lv.Items.Remove(STD_Lv.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "SEP_LV"
                    SEP_LV.Items.Remove(SEP_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR1_LV"
                    GR1_LV.Items.Remove(GR1_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR2_LV"
                    GR2_LV.Items.Remove(GR2_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR3_LV"
                    GR3_LV.Items.Remove(GR3_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR4_LV"
                    GR4_LV.Items.Remove(GR4_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR5_LV"
                    GR5_LV.Items.Remove(GR5_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR6_LV"
                    GR6_LV.Items.Remove(GR6_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "GR7_LV"
                    GR7_LV.Items.Remove(GR7_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
                Case "NOP_LV"
                    NOP_LV.Items.Remove(NOP_LV.SelectedItems(0))  'since we can drag only one Item the selectedItem(0)
            End Select
            ' The source list must lose the item first, because a ListViewItem can belong to only
            ' one ListView at a time and adding one still owned by another list raises an error.
            sender.Items.Add(LV_Item)


            Dim My_Process As String = PatientInfo.Med_GridView.Rows(ROW_X).Cells(Loc_SPC_Process).Value.ToString
            Dim Process_Byte As New List(Of String)
            ' Unlike Draw_Grid, empty pieces are kept here unless there are fewer pieces than
            ' slots. Then, as in Draw_Grid, empty pieces are dropped, stored pieces stay, and only
            ' the missing slots get the NDC table's process or "STD". For example, "GR2" with
            ' divider 3 becomes GR2, STD, STD (no NDC record) before the dropped slot is set.
            Process_Byte.AddRange(Split(My_Process, "|"))
            If Process_Byte.Count < divider Then
                Dim Temp_Str As String = "STD"
                Dim My_NDC_Data As Common.Non_SQL.NDCData_Struc = Common.Read_NDC(PatientInfo.Med_GridView.Rows(ROW_X).Cells(Loc_RxNDC).Value.ToString)
                If My_NDC_Data.Valid_Search = True Then Temp_Str = My_NDC_Data.SPC_Process
                Process_Byte.RemoveAll(Function(P As String) P.Trim.Length = 0)
                ' Runs from Count + 1 to divider, so it appends divider minus Count copies of the
                ' default and leaves exactly divider codes.
                For I = Process_Byte.Count + 1 To divider
                    Process_Byte.Add(Temp_Str)
                Next
            End If
            ' Stays "STD" if the target's name matches none of the cases below.
            Dim Replace_Bloc As String = "STD"
            Select Case sender.name
                Case "STD_Lv"
                    Replace_Bloc = "STD"
                Case "SEP_LV"
                    Replace_Bloc = "SEP"
                Case "GR1_LV"
                    Replace_Bloc = "GR1"
                Case "GR2_LV"
                    Replace_Bloc = "GR2"
                Case "GR3_LV"
                    Replace_Bloc = "GR3"
                Case "GR4_LV"
                    Replace_Bloc = "GR4"
                Case "GR5_LV"
                    Replace_Bloc = "GR5"
                Case "GR6_LV"
                    Replace_Bloc = "GR6"
                Case "GR7_LV"
                    Replace_Bloc = "GR7"
                Case "NOP_LV"
                    Replace_Bloc = "NOP"
            End Select
            Dim My_String As String = ""
            ' Writes divider codes, taking the target code at slot Y and the existing code
            ' elsewhere. For example, codes {GR1, STD}, divider 2, Y = 1 and target SEP_LV give
            ' "GR1|SEP|", trimmed to "GR1|SEP". Codes beyond divider are dropped from the new
            ' string.
            For I = 0 To divider - 1
                If I = Y Then
                    My_String &= Replace_Bloc
                Else
                    My_String &= Process_Byte(I)
                End If
                My_String &= "|"
            Next
            ' Removes every trailing '|', so a trailing empty code is lost too: "GR1||" becomes
            ' "GR1".
            My_String = My_String.TrimEnd("|")


            PatientInfo.Med_GridView.Rows(ROW_X).Cells(Loc_SPC_Process).Value = My_String
            ' Marking the row EDIT and setting Grouping_Changed here means the new slot code
            ' reaches the caller through the grid and the group times get rewritten by OK.
            PatientInfo.Med_GridView.Rows(ROW_X).Cells(Loc_Status).Value = "EDIT"
            Changes_Done = True
            Grouping_Changed = True

            My_Count += 1
        Next
        ' Refreshes the combos so a list emptied by this move is disabled and a list that just
        ' received its first item is enabled.
        Call Set_Buttons()
    End Sub
    ''' <summary>
    ''' Lets drags start from NOP_LV only for items colored white, yellow, ListBox_Color 1 to 7,
    ''' DarkKhaki or red; gray, IndianRed, coral and light pink items show the No cursor and cannot
    ''' be dragged. NOP_LV has no Handles ItemDrag clause, so this is the only place its drag
    ''' handler gets attached.
    ''' </summary>
    Private Sub NOP_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles NOP_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And (e.Item.BackColor.ToArgb <> Color.Yellow.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor <> Color.DarkKhaki) And (e.Item.BackColor <> Color.Red) Then
            NOP_LV.Cursor = Cursors.No
            RemoveHandler NOP_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            NOP_LV.Cursor = Cursors.Hand
            ' Removing before adding keeps at most one copy of the handler attached; without it
            ' each hover would add another copy and one drag would start several DoDragDrop calls.
            RemoveHandler NOP_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler NOP_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    ''' <summary>
    ''' Same color test as NOP_LV: white, yellow, ListBox_Color 1 to 7, red and DarkKhaki items can
    ''' be dragged, and the other colors are blocked by detaching ListView_ItemDrag.
    ''' </summary>
    Private Sub SEP_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles SEP_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And (e.Item.BackColor.ToArgb <> Color.Yellow.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            SEP_LV.Cursor = Cursors.No
            RemoveHandler SEP_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            SEP_LV.Cursor = Cursors.Hand
            RemoveHandler SEP_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler SEP_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    ''' <summary>
    ''' Like the SEP_LV test but without yellow, plus one more rule: when the hovered item is the
    ''' last one in STD_Lv it cannot be dragged, so the user cannot empty the STD list by dragging.
    ''' </summary>
    Private Sub STD_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles STD_Lv.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            STD_Lv.Cursor = Cursors.No
            RemoveHandler STD_Lv.ItemDrag, AddressOf ListView_ItemDrag
        ElseIf sender.items.count <= 1 Then
            STD_Lv.Cursor = Cursors.No
            RemoveHandler STD_Lv.ItemDrag, AddressOf ListView_ItemDrag
        Else
            STD_Lv.Cursor = Cursors.Hand
            RemoveHandler STD_Lv.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler STD_Lv.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    ''' <summary>
    ''' Same rule as STD_Lv without the last-item limit: white, ListBox_Color 1 to 7, red and
    ''' DarkKhaki items can be dragged. The GR2 to GR7 handlers below apply the same test, each to
    ''' its own list.
    ''' </summary>
    Private Sub GR1_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR1_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR1_LV.Cursor = Cursors.No
            RemoveHandler GR1_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR1_LV.Cursor = Cursors.Hand
            RemoveHandler GR1_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR1_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    Private Sub GR2_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR2_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR2_LV.Cursor = Cursors.No
            RemoveHandler GR2_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR2_LV.Cursor = Cursors.Hand
            RemoveHandler GR2_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR2_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    Private Sub GR3_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR3_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR3_LV.Cursor = Cursors.No
            RemoveHandler GR3_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR3_LV.Cursor = Cursors.Hand
            RemoveHandler GR3_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR3_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    Private Sub GR4_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR4_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR4_LV.Cursor = Cursors.No
            RemoveHandler GR4_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR4_LV.Cursor = Cursors.Hand
            RemoveHandler GR4_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR4_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    Private Sub GR5_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR5_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR5_LV.Cursor = Cursors.No
            RemoveHandler GR5_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR5_LV.Cursor = Cursors.Hand
            RemoveHandler GR5_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR5_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    Private Sub GR6_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR6_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR6_LV.Cursor = Cursors.No
            RemoveHandler GR6_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR6_LV.Cursor = Cursors.Hand
            RemoveHandler GR6_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR6_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub
    Private Sub GR7_LV_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles GR7_LV.ItemMouseHover

        If (e.Item.BackColor.ToArgb <> Color.White.ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(1).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(2).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(3).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(4).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(5).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(6).ToArgb) And
           (e.Item.BackColor.ToArgb <> ListBox_Color(7).ToArgb) And
           (e.Item.BackColor.ToArgb <> Color.Red.ToArgb) And (e.Item.BackColor <> Color.DarkKhaki) Then
            GR7_LV.Cursor = Cursors.No
            RemoveHandler GR7_LV.ItemDrag, AddressOf ListView_ItemDrag
        Else
            GR7_LV.Cursor = Cursors.Hand
            RemoveHandler GR7_LV.ItemDrag, AddressOf ListView_ItemDrag
            AddHandler GR7_LV.ItemDrag, AddressOf ListView_ItemDrag
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, it deletes every GROUPS row for IDNO in a transaction and, for a patient
    ''' that Cmn_NonSQL.Is_eMAR_Patient accepts, inserts one row with an empty code and empty intake
    ''' times. It then blanks every grid row's SPC_Process, marks each row EDIT and redraws, so
    ''' every slot falls back to its NDC default or "STD" unless Draw_Grid's status rules override
    ''' it. Grouping_Changed is not set, so a later OK does not rewrite GROUPS unless something else
    ''' changed.
    ''' </summary>
    Private Sub Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset.Click
        Dim My_Db As New Common.SQL_Cls.SQL_Connectors(1)

        If MsgBox("This action will remove all Groupings." + vbCrLf + "Are you sure you want to continue ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If Common.OpenConnection2(My_Db.Conn, Common.Manual_Interface_DataBase, True, False) = True Then
                My_Db.Cmd = My_Db.Conn.CreateCommand
                My_Db.Trx = My_Db.Conn.BeginTransaction
                My_Db.Cmd.Transaction = My_Db.Trx

                My_Db.Cmd.CommandText = " DELETE FROM GROUPS "
                My_Db.Cmd.CommandText &= " WHERE IDNO = " & IDNO.ToString

                Try
                    My_Db.Cmd.ExecuteNonQuery()
                    My_Db.Trx.Commit()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try
                ' This insert runs after the delete has been committed, with its values written
                ' straight into the SQL text.
                If Cmn_NonSQL.Is_eMAR_Patient(PatientInfo.Fac_ID.Text, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) Then
                    My_Db.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                    My_Db.Cmd.CommandText &= IDNO.ToString & ",'" & "" & "','" & "" & "',"
                    My_Db.Cmd.CommandText &= "'" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff") & "')"
                    My_Db.Cmd.ExecuteNonQuery()
                End If
                My_Db.Conn.Close()
            End If
            ' Blank process cells make Draw_Grid take the default path for every slot of every
            ' row.
            For I = 0 To PatientInfo.Med_GridView.RowCount - 1
                PatientInfo.Med_GridView.Rows(I).Cells(Loc_SPC_Process).Value = ""
                PatientInfo.Med_GridView.Rows(I).Cells(Loc_Status).Value = "EDIT"
            Next
            Call Draw_Grid()
        Else
            MsgBox("Action aborted by User", MsgBoxStyle.Exclamation)
        End If
        ' Outside the confirmation test, so answering No also sets Changes_Done.
        Changes_Done = True 'this will result in a full data refresh upon closing the form
        My_Db.Dispose()
        Call Set_Buttons()

    End Sub

    ''' <summary>
    ''' Attached only by AddHandler at the end of Load, so it reacts to user changes and to index
    ''' changes made by Set_Buttons after that point. It finds the list that belongs to the combo by
    ''' the combo's Name and marks the grid row of each of that list's items EDIT, so a row with
    ''' several slots in the list is marked more than once with the same result.
    ''' </summary>
    Private Sub Int_Time_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Grouping_Changed = True

        Dim LV_Items As ListView.ListViewItemCollection
        Select Case sender.name
            Case "Int_Time_STD"
                LV_Items = STD_Lv.Items
            Case "Int_Time_GR1"
                LV_Items = GR1_LV.Items
            Case "Int_Time_GR2"
                LV_Items = GR2_LV.Items
            Case "Int_Time_GR3"
                LV_Items = GR3_LV.Items
            Case "Int_Time_GR4"
                LV_Items = GR4_LV.Items
            Case "Int_Time_GR5"
                LV_Items = GR5_LV.Items
            Case "Int_Time_GR6"
                LV_Items = GR6_LV.Items
            Case "Int_Time_GR7"
                LV_Items = GR7_LV.Items
            Case "Int_Time_SEP"
                LV_Items = SEP_LV.Items
        End Select
        For I = 0 To LV_Items.Count - 1
            ' Only the first Tag field, the grid row index, is needed here; the slot and slot
            ' count are ignored.
            Dim Meds_Ptr As Integer = Split(LV_Items(I).Tag.ToString, "|")(0)
            PatientInfo.Med_GridView.Rows(Meds_Ptr).Cells(Loc_Status).Value = "EDIT"
        Next
        Changes_Done = True 'this will result in a full data refresh upon closing the forms
    End Sub
End Class
