''' <summary>
''' Preferences of the Visual Fill Board, opened from its Preferences menu: the pill bottle scan
''' (VFA_NDC_CHK) that a medication must pass before its cells are shown. Form1 reloads the
''' configuration when the dialog closes.
''' </summary>
Public Class Preferences

    Private Sub Preferences_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        NDC_Chk.Checked = Config.Common.Visual_Filler_NDC_Chk
    End Sub

    ' The machine's own row (CONFIG_NO -1), the one Qty_Color_Cfg leaves in place.
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim Sqlite As New SQL_Cls.SQLite_Connectors(SQL_Cls.SQLite_Connectors.Connector_Name.Normal_DB)
        If Common.OpenConnection2(Sqlite.Conn, Common.Local_Config_DataBase, True, True) Then
            Sqlite.Cmd = Sqlite.Conn.CreateCommand
            Sqlite.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = 'VFA_NDC_CHK' AND CONFIG_NO = -1"
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_NDC_CHK',@VALUECHAR,0,'Y',-1)"
            Sqlite.Cmd.Parameters.AddWithValue("@VALUECHAR", NDC_Chk.Checked.ToString)
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Conn.Close()
        End If
        Sqlite.Dispose()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
