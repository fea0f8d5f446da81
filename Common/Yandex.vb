Imports System.Net
Imports System.IO
Imports System.Xml
''' <summary>
''' Yandex Translation Service:
''' http://api.yandex.com/translate/
''' </summary>
Public Class Yandex
    Public Function Translate(targetLanguage As String, sourceText As String) As String

        ' Check for empty input text
        If sourceText.Trim.Length = 0 Then Return ""

        Dim translated As String = String.Empty
        Try
            ' Build the request URL
            Dim requestP As String = String.Format("https://translate.yandex.net/api/v1.5/tr/translate?lang=en-{0}&key=YOUR_YANDEX_API_KEY&text={1}",
            targetLanguage, Uri.EscapeDataString(sourceText))

            ' Compute a temp file to the response
            Dim temp As String = System.IO.Path.GetTempFileName()

            ' Download the translation as a file
            Using wc As New WebClient()
                wc.Headers.Add(HttpRequestHeader.UserAgent, "Mozilla/5.0 (Windows NT 6.1) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/41.0.2228.0 Safari/537.36")
                wc.DownloadFile(requestP, temp)
                ' Confirm file existence
                If System.IO.File.Exists(temp) Then

                    ' Access the XML to parse the output
                    Dim xmlDoc As New XmlDataDocument()
                    Dim content As String = File.ReadAllText(temp)
                    File.Delete(temp)
                    xmlDoc.LoadXml(content)
                    If xmlDoc.InnerXml.ToString.Contains("200") Then translated = xmlDoc.InnerText

                End If ' If file exists
            End Using ' using
        Catch ex As Exception
        End Try
        Return translated
    End Function
End Class
