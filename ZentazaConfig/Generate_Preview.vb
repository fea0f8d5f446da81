''' <summary>
''' Shown while DispBatch prints a preview; Wait_For_Preview_to_Appear hides it once
''' PREVIEW_ON.TXT appears.
''' </summary>
Public Class Generate_Preview
End Class
