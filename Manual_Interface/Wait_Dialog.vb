''' <summary>The progress window long jobs show (ProgressBar1 0 to 100).</summary>
Public Class Wait_Dialog
End Class
