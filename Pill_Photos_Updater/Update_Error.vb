''' <summary>
''' Tells that the photo download failed; Form1 sets Label1 to the message before ShowDialog.
''' </summary>
Public Class Update_Error

End Class
