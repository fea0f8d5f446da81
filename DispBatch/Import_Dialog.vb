Public Class Import_Dialog


    ''' <summary>
    ''' Set only by the cancel button, which leaves the dialog open and never resets this flag.
    ''' </summary>
    Public Cancel_Import As Boolean = False
    Public IDNOS As New List(Of Integer)
    Public Med_Nos As New List(Of Integer)

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Copy_CB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy_CB.Click

        ' The clipboard is cleared first, so an empty warning list leaves it empty rather than
        ' holding older text.
        Clipboard.Clear()
        Dim msg As String = ""
        Dim i As Integer

        ' Each warning is joined with a CR LF after it, including the last, so two warnings give
        ' two full lines.
        For i = 0 To Warning_Lst.Items.Count - 1
            msg = msg + Warning_Lst.Items(i).ToString + ControlChars.CrLf
        Next

        If msg <> "" Then Clipboard.SetText(msg)

    End Sub

    Private Sub Cancel_Btn_Click(sender As Object, e As EventArgs) Handles Cancel_Btn.Click

        Cancel_Import = True

    End Sub
End Class
