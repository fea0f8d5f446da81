Imports CryptoExpress = SQLBackup.System.Security.Cryptography.CryptoExpress

Partial Public Class Non_SQL

    ''' <summary>
    ''' Pass phrase of the extract lines and licence keys. Placeholder: the real value is not in the
    ''' tree; what is encrypted here reads back here.
    ''' </summary>
    Private Const AES_Password As String = "<AES_PASSWORD>"

    ''' <summary>
    ''' One extract line (or any text) encrypted as SQLBackup's CryptoExpress does (V4, AES),
    ''' in Base64.
    ''' </summary>
    Public Function AES_Encrypt(ByVal Input As String) As String
        Return CryptoExpress.AES_Encrypt("V4", Input, AES_Password)
    End Function

    ''' <summary>
    ''' Text that is not an encrypted line comes back as it is, so plain files read through.
    ''' </summary>
    Public Function AES_Decrypt(ByVal Input As String) As String
        If Input Is Nothing Then Return ""
        Return CryptoExpress.AES_Decrypt("V4", Input, AES_Password)
    End Function

    ''' <summary>
    ''' Bytes of a hex text such as the image columns hold ("0x89504E47..." or "89504E47...").
    ''' </summary>
    Public Function hexToByteArray(ByVal Hex As String) As Byte()
        If Hex.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Hex = Hex.Substring(2)
        Dim Bytes(Hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Return Bytes
    End Function

    ''' <summary>
    ''' Licence key text: the key fields joined by "|" and encrypted. Decrypt_Key reads it back.
    ''' </summary>
    Public Function Generate_Key(ByVal License As Zentaza_Key) As String
        Return AES_Encrypt(String.Join("|", License.WorkStation, License.Location, Format(License.Start_Date, "yyyyMMdd"),
                                       License.Duration.ToString, License.Status, License.Fonctions, License.Support_Type))
    End Function

    ''' <summary>
    ''' Fills the key fields from A_Key.Key. A readable, unexpired key leaves Msg empty for
    ''' Get_Current_License to word; any other text gives status "I" and "Invalid License Key".
    ''' </summary>
    Public Function Decrypt_Key(ByVal A_Key As Zentaza_Key) As Zentaza_Key
        Dim Fields() As String = Split(AES_Decrypt(A_Key.Key), "|")
        Dim Start As Date
        If Fields.Length = 7 AndAlso Date.TryParseExact(Fields(2), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, Start) _
            AndAlso IsNumeric(Fields(3)) AndAlso Fields(4).Length = 1 Then
            A_Key.WorkStation = Fields(0)
            A_Key.Location = Fields(1)
            A_Key.Start_Date = Start
            A_Key.Duration = CInt(Fields(3))
            A_Key.Status = CChar(Fields(4))
            A_Key.Fonctions = Fields(5)
            A_Key.Support_Type = Fields(6)
            A_Key.Msg = ""
            ' Past Start_Date + Duration the key is expired (status "E", which
            ' Get_Current_License does not word as valid).
            If Today > Start.AddDays(A_Key.Duration) Then
                A_Key.Status = "E"c
                A_Key.Msg = "License Expired"
            End If
        Else
            A_Key.Status = "I"c
            A_Key.Msg = "Invalid License Key"
        End If
        Return A_Key
    End Function

End Class
