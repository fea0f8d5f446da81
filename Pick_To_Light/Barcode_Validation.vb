' Drawer barcode check: the rack's lit drawer is confirmed by scanning the barcode stored for it
' (Pill_Rack). Visual_Filler_Aid's NDC_Validation was taken from this form for the pill bottle.
Public Class Barcode_Validation
    Public Lookup_Barcode As String

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Drawer_Barcode.Text = ""
        Msg2.Text = ""
        Close()
    End Sub

    Private Sub Barcode_Validation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Drawer_Barcode.Text = ""
        Msg2.Text = ""
        Drawer_Barcode.Focus()
    End Sub

    ' The dialog closes as soon as the scanned text is the drawer's barcode.
    Private Sub Drawer_Barcode_TextChanged(sender As Object, e As EventArgs) Handles Drawer_Barcode.TextChanged
        If Drawer_Barcode.Text.Trim = Lookup_Barcode Then
            Drawer_Barcode.Text = ""
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    ' Enter ends a scan: a barcode that is not the drawer's is refused.
    Private Sub Drawer_Barcode_KeyDown(sender As Object, e As KeyEventArgs) Handles Drawer_Barcode.KeyDown
        If e.KeyCode = Keys.Enter And Drawer_Barcode.Text.Trim.Length > 0 Then
            Msg2.Text = "Invalid Drawer Barcode : " & Drawer_Barcode.Text.Trim
            Drawer_Barcode.Text = ""
            DialogResult = DialogResult.Abort
            Close()
        End If
    End Sub
End Class
