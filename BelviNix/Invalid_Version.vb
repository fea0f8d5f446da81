''' <summary>
''' Dialog Do_Tasks shows when the edition changes; only an OK result lets the uninstall proceed.
''' </summary>
Public Class Invalid_Version

End Class
