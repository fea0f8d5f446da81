' Collects filter choices for configuration-change history, turns them into a comma-separated list
' of matching SUB_CHANGE_ID values, and hands that list to View_Logs for display. On load, the
' config and component lists are filled from the history database, and the date pickers default to
' the last thirty days. Choosing a component refills the sub-component and field lists, and
' choosing a sub-component narrows the fields again. Set_Buttons runs after each of these steps
' and disables the dependent lists while their parent still shows its "Any" entry. On OK, the
' chosen filters become extra WHERE clauses, the query runs, and the resulting IDs are joined.
Imports Common
Imports Common_Module

Public Class View_Log_Search_Dlg

    ''' <summary>
    ''' Holds the SQL filter fragment while OK builds the query, then is overwritten with the joined
    ''' SUB_CHANGE_ID list, which is empty when nothing matched or no connection opened.
    ''' </summary>
    Public Res As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Res = ""
        ' A filter adds its clause only when its box is off the "Any" entry, and every clause
        ' starts with AND so it can follow the join condition. Both the column and the trimmed
        ' parameter are uppercased, so matching ignores case.
        If Config_CB.Text <> "Any Config" Then
            Res += " AND UPPER(CONFIG_NAME) = @CONFIG_NAME"
        End If

        If Component_CB.Text <> "Any Component" Then
            Res += " AND UPPER(COMPONENT) = @COMPONENT"
        End If

        If SubComponent_CB.Text <> "Any Sub-Component" Then
            Res += " AND UPPER(SUB_COMPONENT) = @SUB_COMPONENT"
        End If

        If Field_CB.Text <> "Any Field" Then
            Res += " AND UPPER(FIELD) = @FIELD"
        End If

        If Modif_Source.Text.Trim().Length > 0 Then
            Res += " AND UPPER(USERID) = @USERID"
        End If

        ' Both date bounds are always applied, are inclusive, and are embedded as text in
        ' yyyy-MM-dd HH:mm:ss form; a picker time of five past nine in the morning is written as
        ' 09:05:00.
        Res += " AND TSTMP >= '" + Format(DateTimePicker1.Value, "yyyy-MM-dd HH:mm:ss") + "'"
        Res += " AND TSTMP <= '" + Format(DateTimePicker2.Value, "yyyy-MM-dd HH:mm:ss") + "'"

        Dim Con2 As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Con2.Conn, Common.History_DataBase, True, True) Then

            With Con2.Cmd
                ' DISTINCT stops the same SUB_CHANGE_ID from being repeated across the joined
                ' header and detail rows.
                .CommandText += " SELECT DISTINCT T2.SUB_CHANGE_ID" +
                                " FROM CFG_LOG T1, CFG_LOG_DETAILS T2" +
                                " WHERE T1.CHANGE_ID = T2.CHANGE_ID " + Res
                ' All five parameters are added whatever filters were chosen; those whose
                ' placeholder is not in the text are carried along unused.
                .Parameters.AddWithValue("@CONFIG_NAME", Config_CB.Text.Trim().ToUpper())
                .Parameters.AddWithValue("@COMPONENT", Component_CB.Text.Trim().ToUpper())
                .Parameters.AddWithValue("@SUB_COMPONENT", SubComponent_CB.Text.Trim().ToUpper())
                .Parameters.AddWithValue("@FIELD", Field_CB.Text.Trim().ToUpper())
                .Parameters.AddWithValue("@USERID", Modif_Source.Text.Trim().ToUpper())
            End With

            Con2.Rdr = Con2.Cmd.ExecuteReader
            Res = ""
            Do While Con2.Rdr.Read
                ' Each id is followed by a comma, and the TrimEnd below removes the last one, so
                ' ids 12 and 40 become "12,40".
                Res += Con2.Rdr(0).ToString() + ","
            Loop
            Con2.Rdr.Close()
            Res = Res.TrimEnd(","c)

            Con2.Conn.Close()

        Else
            Res = ""
        End If

        Con2.Dispose()

        ' When the connection did not open, or the query matched no rows, Res is empty here.
        If Res.Trim.Length = 0 Then
            MsgBox("No Logs found for your Criterias")
            Exit Sub
        End If

        ' The id list reaches View_Logs through its IDNOS text box before that dialog opens. This
        ' search dialog stays open afterwards.
        View_Logs.IDNOS.Text = Res
        View_Logs.ShowDialog()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Setting Cancel lets a caller using ShowDialog see that the dialog was dismissed.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Search_Dlg_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)

        ' The "Any" entries go in first so that SelectedIndex 0 further down picks them; database
        ' values follow in reader order.
        Config_CB.Items.Clear()
        Config_CB.Items.Add("Any Config")

        Component_CB.Items.Clear()
        Component_CB.Items.Add("Any Component")

        Dim Con2 As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Con2.Conn, Common.History_DataBase, True, True) Then
            Dim Sql As String
            With Con2
                Sql = " SELECT DISTINCT CONFIG_NAME FROM CFG_LOG"
                .Cmd.CommandText = Sql
                .Rdr = .Cmd.ExecuteReader()
                Do While .Rdr.Read
                    Config_CB.Items.Add(.Rdr(0).ToString())
                Loop
                .Rdr.Close()

                Sql = " SELECT DISTINCT COMPONENT FROM CFG_LOG_DETAILS"
                .Cmd.CommandText = Sql
                .Rdr = .Cmd.ExecuteReader()
                Do While .Rdr.Read
                    Component_CB.Items.Add(.Rdr(0).ToString())
                Loop
                .Rdr.Close()
                .Conn.Close()
            End With
        End If

        ' The start picker defaults to thirty days before today and cannot go past today. The end
        ' picker defaults to one second before now, which keeps it under its MaxDate of Now.
        DateTimePicker1.MinDate = #1/1/2021#
        DateTimePicker1.MaxDate = Today
        DateTimePicker1.Value = Today.AddDays(-30)

        DateTimePicker2.MinDate = #1/1/2021#
        DateTimePicker2.MaxDate = Now
        DateTimePicker2.Value = Now.AddSeconds(-1)

        ' Selecting index 0 in Component_CB raises its change handler; with "Any Component" that
        ' handler skips the queries and ends in Set_Buttons.
        Config_CB.SelectedIndex = 0
        Component_CB.SelectedIndex = 0
        SubComponent_CB.SelectedIndex = 0

        Modif_Source.Text = ""

        Con2.Dispose()

        ' Set_Buttons runs last so the dependent lists start reset and disabled while the
        ' component is "Any Component".
        Set_Buttons()

    End Sub

    Private Sub Component_CB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Component_CB.SelectedIndexChanged


        Dim Con2 As New SQL_Cls.SQL_Connectors(1)

        If Component_CB.Text <> "Any Component" Then

            ' With a specific component, the sub-component list is rebuilt around its "Any" entry.
            ' Setting its index raises SubComponent_CB_SelectedIndexChanged, which also resets
            ' Field_CB.
            SubComponent_CB.Items.Clear()
            SubComponent_CB.Items.Add("Any Sub-Component")
            SubComponent_CB.SelectedIndex = 0

            If Common.OpenConnection2(Con2.Conn, Common.History_DataBase, True, True) Then

                Con2.Cmd.CommandText = " SELECT DISTINCT FIELD FROM CFG_LOG_DETAILS"
                With Con2.Cmd
                    .CommandText += " WHERE UPPER(COMPONENT) = @COMPONENT"
                    .Parameters.AddWithValue("@COMPONENT", Component_CB.Text.Trim.ToUpper())
                End With
                Con2.Rdr = Con2.Cmd.ExecuteReader()
                Do While Con2.Rdr.Read
                    Field_CB.Items.Add(Con2.Rdr(0).ToString())
                Loop
                Con2.Rdr.Close()

                If Component_CB.Text <> "Any Component" Then
                    ' This query reuses the @COMPONENT parameter still on the command from the
                    ' field query, and it leaves out blank sub-components.
                    Con2.Cmd.CommandText = " SELECT DISTINCT SUB_COMPONENT FROM CFG_LOG_DETAILS"
                    With Con2.Cmd
                        .CommandText += " WHERE UPPER(COMPONENT) = @COMPONENT"
                        .CommandText += " AND SUB_COMPONENT <> ''"
                    End With
                    Con2.Rdr = Con2.Cmd.ExecuteReader()
                    Do While Con2.Rdr.Read
                        SubComponent_CB.Items.Add(Con2.Rdr(0).ToString())
                    Loop
                    Con2.Rdr.Close()
                End If

                Con2.Conn.Close()

            End If

        End If

        Con2.Dispose()

        Set_Buttons()

    End Sub

    Private Sub SubComponent_CB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubComponent_CB.SelectedIndexChanged

        Dim Con1 As New SQL_Cls.SQL_Connectors(1)

        Field_CB.Items.Clear()
        Field_CB.Items.Add("Any Field")
        Field_CB.SelectedIndex = 0

        If Common.OpenConnection2(Con1.Conn, Common.History_DataBase, True, True) Then

            Con1.Cmd.CommandText = " SELECT DISTINCT FIELD FROM CFG_LOG_DETAILS"
            With Con1.Cmd
                ' Unlike the other queries, this one compares component and sub-component exactly
                ' as shown in the boxes, with no UPPER or trimming.
                .CommandText += " WHERE COMPONENT = @COMPONENT"
                .Parameters.AddWithValue("@COMPONENT", Component_CB.Text)
                If SubComponent_CB.Text <> "Any Sub-Component" Then
                    .CommandText += " AND SUB_COMPONENT = @SUB_COMPONENT"
                    .Parameters.AddWithValue("@SUB_COMPONENT", SubComponent_CB.Text)
                End If
            End With

            Con1.Rdr = Con1.Cmd.ExecuteReader()
            Do While Con1.Rdr.Read
                Field_CB.Items.Add(Con1.Rdr(0).ToString())
            Loop
            Con1.Rdr.Close()

            Con1.Conn.Close()

        End If

        Con1.Dispose()

        Set_Buttons()
    End Sub

    Sub Set_Buttons()
        ' The handler is detached while SubComponent_CB is cleared and reselected, so that the
        ' reset does not rerun its field query; it is reattached at the end.
        RemoveHandler SubComponent_CB.SelectedIndexChanged, AddressOf SubComponent_CB_SelectedIndexChanged

        SubComponent_CB.Enabled = True
        Field_CB.Enabled = True
        ' With no component chosen, both dependent lists collapse to their "Any" entry and are
        ' disabled. With a component chosen but no sub-component, only the field list is reset and
        ' disabled.
        If Component_CB.Text = "Any Component" Then
            Field_CB.Items.Clear()
            Field_CB.Items.Add("Any Field")
            Field_CB.SelectedIndex = 0
            Field_CB.Enabled = False

            SubComponent_CB.Items.Clear()
            SubComponent_CB.Items.Add("Any Sub-Component")
            SubComponent_CB.SelectedIndex = 0
            SubComponent_CB.Enabled = False
        ElseIf SubComponent_CB.Text = "Any Sub-Component" Then
            Field_CB.Items.Clear()
            Field_CB.Items.Add("Any Field")
            Field_CB.SelectedIndex = 0
            Field_CB.Enabled = False
        End If

        AddHandler SubComponent_CB.SelectedIndexChanged, AddressOf SubComponent_CB_SelectedIndexChanged
    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged
        ' Keeps the start before the end. When the end moves earlier than the start, the start is
        ' set to one day before the end, and its MaxDate becomes the end, so the mirror handler
        ' finds nothing to change.
        If DateTimePicker1.Value > DateTimePicker2.Value Then
            DateTimePicker1.Value = DateTimePicker2.Value.AddDays(-1)
            DateTimePicker1.MaxDate = DateTimePicker2.Value
        End If
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged
        ' Mirror rule for the start picker: the end moves to one day after the start, capped at its
        ' MaxDate, and its MinDate becomes the start.
        If DateTimePicker2.Value < DateTimePicker1.Value Then
            DateTimePicker2.Value = If(DateTimePicker1.Value.AddDays(1) > DateTimePicker2.MaxDate, DateTimePicker2.MaxDate, DateTimePicker1.Value.AddDays(1))
            DateTimePicker2.MinDate = DateTimePicker1.Value
        End If
    End Sub

End Class
