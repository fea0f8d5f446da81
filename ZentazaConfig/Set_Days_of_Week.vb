''' <summary>
''' The language's day names, short (Mon_1 ...) and long (Mon_2 ...), as Edit_Language fills and reads them; OK keeps them.
''' </summary>
Public Class Set_Days_of_Week
End Class
