''' <summary>
''' Shown while a print request names a data file that is not there yet (Filename).
''' </summary>
Public Class Not_Exist_File
End Class
