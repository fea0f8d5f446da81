' Pill rack set-up: what each drawer holds (LCL_CONFIG 'PTL_RACK_NDC', VALUEINT = drawer number,
' VALUECHAR = NDC|vacuum|unit|barcode|batch|MM/yyyy|bottle, as Form1.Pill_Rack_Load reads it).
' The selected drawer lights on the rack; Rack_View picks a drawer from the whole rack.
Public Class Pill_Rack
    ''' <summary>
    ''' This is a zero-based index into Drawer_No, so 0 selects drawer 1. Load clamps it: 300
    ''' selects drawer 234, and -3 selects drawer 1.
    ''' </summary>
    Public Pre_Select_Drawer As Integer

    Private Sub Pill_Rack_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        ' The lists are filled only while empty, so a later Load on the same instance does not add
        ' the 234 drawers and two units again.
        If Drawer_No.Items.Count = 0 Then
            For Drawer As Integer = 1 To 234
                Drawer_No.Items.Add(Drawer.ToString)
            Next
            Unit.Items.AddRange({"F", "H"})
        End If
        ' Setting -1 first makes the next line raise SelectedIndexChanged even when the clamped
        ' index equals the current one. The fields then reload and the drawer lights.
        Drawer_No.SelectedIndex = -1
        Drawer_No.SelectedIndex = Math.Max(0, Math.Min(Pre_Select_Drawer, Drawer_No.Items.Count - 1))
    End Sub

    Private Sub Drawer_No_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Drawer_No.SelectedIndexChanged
        ' The -1 set during Load ends here, with nothing reset and nothing sent.
        If Drawer_No.SelectedIndex < 0 Then Exit Sub
        Dim Drawer As Integer = Drawer_No.SelectedIndex + 1
        ' The defaults show for a drawer with no rack entry. Year 2099 is the expiry that the rack
        ' reports leave out.
        NDC.Text = "" : Med_Name.Text = "" : Vacuum_Strength.Value = 5 : Unit.SelectedIndex = 0
        Barcode.Text = "" : Batch.Text = "" : Expiry.Value = New DateTime(2099, 12, 31) : Pill_Bottle.Text = ""
        ' Every entry is checked, so when two share a drawer number, the last one shown wins.
        For Each Rack_Info As PTL_Rack_Struc In NDC_Rack_List
            If Rack_Info.Drawer_No = Drawer Then
                NDC.Text = Rack_Info.NDC
                Med_Name.Text = Rack_Info.Name
                ' The stored text is read with Val and clamped to 0..5, so "7" shows 5 and "abc"
                ' shows 0.
                Vacuum_Strength.Value = Math.Max(0, Math.Min(5, CInt(Val(Rack_Info.Vacuum_Strength))))
                ' Any unit other than "H" shows as F.
                Unit.SelectedIndex = If(Rack_Info.Unit = "H", 1, 0)
                Barcode.Text = Rack_Info.Barcode
                Batch.Text = Rack_Info.Batch
                Expiry.Value = Rack_Info.Expiry
                Pill_Bottle.Text = Rack_Info.Pill_Bottle
            End If
        Next
        ' The device is opened for each selection and closed again. If Device_No is -1,
        ' Initialize_Device returns False and nothing is sent.
        If Form1.PTL_Rack.Initialize_Device(Form1.PTL_Rack.Device_No) Then
            Form1.PTL_Rack.Write_Byte_to_Device(Drawer, 1, False)
            Form1.PTL_Rack.Close_Device()
        End If
    End Sub

    Private Sub NDC_Leave(sender As Object, e As EventArgs) Handles NDC.Leave
        Med_Name.Text = Common.Read_NDC(NDC.Text.Trim).Name.Trim
    End Sub

    Private Sub View_Btn_Click(sender As Object, e As EventArgs) Handles View_Btn.Click
        Rack_View.ShowDialog()
    End Sub

    Private Sub Save_Btn_Click(sender As Object, e As EventArgs) Handles Save_Btn.Click
        ' Only the NDC is required; every other field may be empty.
        If NDC.Text.Trim.Length = 0 Then
            MsgBox("Please enter the NDC of the drawer's medication", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The field order must match what Form1.Pill_Rack_Load splits: NDC, vacuum, unit, barcode,
        ' batch, expiry, bottle.
        Save_Drawer(NDC.Text.Trim & "|" & Vacuum_Strength.Value.ToString & "|" & Unit.Text & "|" & Barcode.Text.Trim & "|" & Batch.Text.Trim & "|" & Format(Expiry.Value, Expiry_Format) & "|" & Pill_Bottle.Text.Trim)
    End Sub

    Private Sub Delete_Btn_Click(sender As Object, e As EventArgs) Handles Delete_Btn.Click
        ' Nothing removes the row without inserting one. Re-running the selection handler then
        ' shows the defaults and lights the drawer again.
        Save_Drawer(Nothing)
        Drawer_No_SelectedIndexChanged(Me, Nothing)
    End Sub

    ' Replaces the drawer's row (Value Nothing only removes it) and reloads the rack list.
    Private Sub Save_Drawer(Value As String)
        Dim SQLite_Conns As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(SQLite_Conns.Conn, Common.Config_DataBase) Then
            SQLite_Conns.Cmd = SQLite_Conns.Conn.CreateCommand
            ' The parameter is added once, and both the DELETE and the INSERT on this command use
            ' it. The delete runs first, so saving replaces the drawer's row rather than adding a
            ' second one.
            SQLite_Conns.Cmd.Parameters.AddWithValue("@DRAWER", Drawer_No.SelectedIndex + 1)
            SQLite_Conns.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = 'PTL_RACK_NDC' AND VALUEINT = @DRAWER"
            SQLite_Conns.Cmd.ExecuteNonQuery()
            If Value IsNot Nothing Then
                SQLite_Conns.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PTL_RACK_NDC', @VALUECHAR, @DRAWER, 'Y')"
                SQLite_Conns.Cmd.Parameters.AddWithValue("@VALUECHAR", Value)
                SQLite_Conns.Cmd.ExecuteNonQuery()
            End If
            SQLite_Conns.Conn.Close()
        End If
        SQLite_Conns.Dispose()
        ' The rack list is reloaded even when the connection did not open.
        Form1.Pill_Rack_Load()
    End Sub

    Private Sub Pill_Rack_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The drawer light is put out whenever the form closes.
        Form1.PTL_Rack.Clear_PTL_Rack_Device()
    End Sub
End Class
