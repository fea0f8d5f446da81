' Sends text to Amazon Translate, letting the service detect the source language, and returns the
' translation, or the input unchanged if the call throws. The other class's only method ignores
' its configuration argument and disposes the instance.
Imports Amazon
Imports Amazon.Translate.Model
Imports Amazon.Translate

Public Class Thread_MySQL_Info
    Implements IDisposable


    Public Sub Send_MySQL_info(ByVal Cfg As Non_SQL.Common_Config_Struc)
        Dispose()
    End Sub

    Public Overridable Overloads Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

End Class

Public Class AWS_Translate

    Public Function Translate(ByVal destLang As String, ByVal text As String) As String
        Dim _RegionEndpoint As RegionEndpoint
        _RegionEndpoint = RegionEndpoint.USEast2 'Obviously put your own region here

        Dim _AmazonTranslateClient As AmazonTranslateClient
        _AmazonTranslateClient = New AmazonTranslateClient("YOUR_AWS_ACCESS_KEY_ID", "YOUR_AWS_SECRET_ACCESS_KEY", _RegionEndpoint)


        Dim request As TranslateTextRequest
        request = New TranslateTextRequest()
        ' "auto" leaves source-language detection to the service, so callers pass only the target
        ' code.
        request.SourceLanguageCode = "auto"
        request.TargetLanguageCode = destLang
        request.Text = text

        Try
            Dim response As TranslateTextResponse
            response = _AmazonTranslateClient.TranslateText(request)
            _AmazonTranslateClient.Dispose()
            Return response.TranslatedText
        Catch ex As Exception
            _AmazonTranslateClient.Dispose()
            Return text

        End Try

    End Function

End Class
