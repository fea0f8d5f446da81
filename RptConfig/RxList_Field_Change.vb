''' <summary>
''' Edits one chosen report field: its width and its font. The caller fills Field_Name,
''' Field_Width, Field_Font ("Name Size Style") and Field_Font_Delimited ("Name|Size|Style") and
''' reads them back after OK.
''' </summary>
Public Class RxList_Field_Change

    Private Sub Field_Font_Choose_Click(sender As Object, e As EventArgs) Handles Field_Font_Choose.Click
        Dim A() As String = Split(Field_Font_Delimited.Text, "|")
        Try
            FontDialog1.Font = New Font(A(0), CSng(A(1)), CType([Enum].Parse(GetType(FontStyle), A(2)), FontStyle))
        Catch ex As Exception
        End Try
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            Dim Size As Integer = CInt(FontDialog1.Font.Size)
            Field_Font.Text = FontDialog1.Font.Name & " " & Size.ToString & " " & FontDialog1.Font.Style.ToString
            Field_Font_Delimited.Text = FontDialog1.Font.Name & "|" & Size.ToString & "|" & FontDialog1.Font.Style.ToString
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class

''' <summary>The same field editor for the MDC report's fields.</summary>
Public Class MDC_Field_Change
    Inherits RxList_Field_Change
End Class
