''' <summary>
''' Declares a public class with no members, so instances carry no state.
''' </summary>
Public Class Optimize_FBM

End Class
