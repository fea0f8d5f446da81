''' <summary>Edits a medication's note (Note); OK keeps the text.</summary>
Public Class RX_Notes
    ''' <summary>
    ''' OK and Cancel both restart the auto-logoff timer. Only DialogResult tells the caller whether
    ''' to keep the edited note.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
