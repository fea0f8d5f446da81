''' <summary>
''' Declares a sealed class with no members that cannot be inherited.
''' </summary>
Public NotInheritable Class Archive_Box


End Class
