''' <summary>
''' Edits a medication's three custom fields (MEDS CUSTOM1-3). Custom_Changes tells whether OK
''' was pressed with a changed value; Cancel puts the values back.
''' </summary>
Public Class RX_Custom_Fields
    Public Custom_Changes As Boolean = False
    Private Old_Values As String() = {"", "", ""}

    Private Sub RX_Custom_Fields_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Custom_Changes = False
        Old_Values = {TextBox1.Text, TextBox2.Text, TextBox3.Text}
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Reset_Auto_Logoff_Timer()
        Custom_Changes = TextBox1.Text <> Old_Values(0) Or TextBox2.Text <> Old_Values(1) Or TextBox3.Text <> Old_Values(2)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        TextBox1.Text = Old_Values(0) : TextBox2.Text = Old_Values(1) : TextBox3.Text = Old_Values(2)
        Custom_Changes = False
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
