' Send_MySQL_info disposes the instance at once, and Dispose only calls GC.SuppressFinalize,
' releasing nothing else.
Imports Common

Public Class Thread_MySQL_Info
  Implements IDisposable

  Sub Send_MySQL_info(Cfg As Common.Non_SQL.Common_Config_Struc)

    Dispose()

  End Sub

#Region "IDisposable Support"

  Public Overridable Sub Dispose() Implements IDisposable.Dispose
    GC.SuppressFinalize(Me)
  End Sub

#End Region

End Class
