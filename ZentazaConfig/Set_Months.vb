''' <summary>
''' The language's month names, short (Jan_1 ...) and long (Jan_2 ...), as Edit_Language fills and reads them; OK keeps them.
''' </summary>
Public Class Set_Months
End Class
