''' <summary>
''' Declares an empty class with no members or behavior.
''' </summary>
Public Class eMAR_Pack_Status

End Class
