Imports System.IO
Imports System.Net
''' <summary>
''' Downloads one file over HTTP, synchronously on the caller's thread. The suite's own class, used by
''' DispBatch, ZentazaConfig, Pill_Photos_Updater, the Master Drug Updater and Zentaza_Patcher, and
''' linked into each of them from this one file.
''' AmountDownloadedChanged carries the percentage done (0 to 100) when the server gives the size.
''' </summary>
Public Class WebFileDownloader
    Implements IDisposable

    Public Event AmountDownloadedChanged(ByVal iNewProgress As Long)
    Public Event FileDownloadComplete()
    Public Event FileDownloadFailed(ByVal ex As Exception)

    Private Response As WebResponse
    Private Client As WebClient

    ''' <summary>
    ''' Reports the progress as it goes. A failure is told through FileDownloadFailed only, and the
    ''' partial file is removed.
    ''' </summary>
    Public Sub DownloadFileWithProgress(ByVal URL As String, ByVal Location As String)
        Dim Percent As Long = -1
        Try
            Response = WebRequest.Create(URL).GetResponse()
            Dim Size As Long = Response.ContentLength
            Using Source As Stream = Response.GetResponseStream(), Target As New FileStream(Location, FileMode.Create)
                Dim Buffer(8191) As Byte
                Dim Total As Long = 0
                Dim Count As Integer = Source.Read(Buffer, 0, Buffer.Length)
                While Count > 0
                    Target.Write(Buffer, 0, Count)
                    Total += Count
                    If Size > 0 AndAlso Math.Min(Total * 100 \ Size, 100) <> Percent Then
                        Percent = Math.Min(Total * 100 \ Size, 100)
                        RaiseEvent AmountDownloadedChanged(Percent)
                    End If
                    Count = Source.Read(Buffer, 0, Buffer.Length)
                End While
            End Using
        Catch ex As Exception
            Dispose()
            Try
                If File.Exists(Location) Then File.Delete(Location)
            Catch
            End Try
            RaiseEvent FileDownloadFailed(ex)
            Return
        End Try
        Dispose()
        RaiseEvent FileDownloadComplete()
    End Sub

    ''' <summary>
    ''' Plain download without progress. A failure is told through FileDownloadFailed and thrown on
    ''' to the caller.
    ''' </summary>
    Public Sub DownloadFile(ByVal URL As String, ByVal Location As String)
        Try
            Client = New WebClient()
            Client.DownloadFile(URL, Location)
        Catch ex As Exception
            Dispose()
            RaiseEvent FileDownloadFailed(ex)
            Throw
        End Try
        Dispose()
        RaiseEvent FileDownloadComplete()
    End Sub

    ''' <summary>
    ''' Releases the connection of the current download; the object can start another one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Response IsNot Nothing Then Response.Close()
        Response = Nothing
        If Client IsNot Nothing Then Client.Dispose()
        Client = Nothing
    End Sub
End Class
