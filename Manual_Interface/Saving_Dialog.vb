''' <summary>The window shown while patients are deleted or saved.</summary>
Public Class Saving_Dialog
End Class
