' Shown while the USB ports are scanned again for the Pick-To-Light devices (Form1 Port_Timer,
' Refresh button).
Public Class Port_Detect
End Class
