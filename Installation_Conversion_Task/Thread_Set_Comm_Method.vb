Imports System.Net

''' <summary>
''' Checks whether the web service (Config.Common.Zentaza_Service_URL) answers a message; when it
''' does, the communication method becomes "W" (web) in CMN_CONFIG. Otherwise it stays as it was.
''' </summary>
Public Class Thread_Set_Comm_Method
    Implements IDisposable

    Public Sub Ckeck_Comm_Method()
        Dim Xmit_Stats As New Common.Non_SQL.Xmit_Stats_Data_Struc
        Xmit_Stats.Task = "VERSION"
        Xmit_Stats.Version = My.Application.Info.Version.ToString
        Xmit_Stats.Pharm_Name = Config.Common.Pharm_Name
        Xmit_Stats.Pharm_Phone = Config.Common.Pharm_Phone
        Try
            Using Web As New WebClient
                Web.Headers(HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
                If Web.UploadString(Config.Common.Zentaza_Service_URL, Cmn_NonSQL.Return_HTTP_Stats_Msg(Xmit_Stats)).Length > 0 Then
                    Common.Save_Common_Config_Element("COMM METHOD", "W", 0, "N")
                End If
            End Using
        Catch ex As Exception
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Config.Common.Zentaza_Service_URL, ex.Message)
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
