''' <summary>
''' Dialog shown modally by Do_Tasks when the installed MySQL server falls below the installer's
''' minimum.
''' </summary>
Public Class Invalid_MySQL

End Class
