''' <summary>
''' Looks up the serial of the pack whose PACK_GUID equals the trimmed scanned text in the history
''' database. It then reloads the Reprint grid through DataGrid_Load's serial branch, shows the Show
''' All button and closes with OK. Blank input returns without closing. If no row is found, or the
''' serial is NULL, Serial stays empty: a message appears and the text is selected for another scan.
''' Cancel closes without loading. Loading the form clears and focuses the box.
''' </summary>
Public Class QR_Search
    ' A pack's QR code carries its pack GUID (VFA_PAGES.PACK_GUID): the list is narrowed to that
    ' pack's print through its serial number, as the serial search does.

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim SQL_Conn1 As New SQL_Cls.SQL_Connectors(1)
        Dim Serial As String = ""
        Reset_Auto_Logoff_Timer()
        If QR_Code.Text.Trim.Length = 0 Then Exit Sub
        If Common.OpenConnection2(SQL_Conn1.Conn, Common.History_DataBase, True, True) = True Then
            SQL_Conn1.Cmd.CommandText = "SELECT SERIAL FROM VFA_PAGES WHERE PACK_GUID = @PACK_GUID"
            SQL_Conn1.Cmd.Parameters.AddWithValue("@PACK_GUID", QR_Code.Text.Trim)
            Serial = If(SQL_Conn1.Cmd.ExecuteScalar, "").ToString
            SQL_Conn1.Conn.Close()
        End If
        SQL_Conn1.Dispose()
        If Serial.Trim.Length = 0 Then
            MsgBox("No pack found for this QR Code")
            QR_Code.SelectAll()
            Exit Sub
        End If
        DataGrid_Load(Nothing, Serial, "")
        Reprint.Showall_button.Visible = True
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub QR_Search_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = Common.Get_App_Icon(False)
        QR_Code.Text = ""
        ActiveControl = QR_Code
    End Sub
End Class
