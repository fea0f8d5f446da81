Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Namespace System.Security.Cryptography
Public Class CryptoExpress
    Public Key_V3 As Byte() = Encoding.UTF8.GetBytes("<KEY_V3_PLACEHOLDER>")
    Public Key_V4 As Byte() = Encoding.UTF8.GetBytes("<KEY_V4_PLACEHOLDER>")

    ''' <summary>
    ''' Returns "0x" followed by two uppercase hex digits per byte, or an empty string for a null or
    ''' empty array; the char array holds 2n+2 characters.
    ''' </summary>
    Public Shared Function ConvertByteArrayToHexString(ByVal ba As Byte()) As String
        If ba Is Nothing OrElse ba.Length = 0 Then
            Return ""
        End If
        Dim hex As Char() = New Char(ba.Length * 2 + 1) {}
        hex(0) = "0"c
        hex(1) = "x"c
        Dim b As Byte
        Dim i As Integer = 0, j As Integer = 2
        Do While i < ba.Length
            b = CByte(ba(i) >> 4)
            ' Nibbles 10-15 map to 'A'-'F' by adding 55 and 0-9 map to '0'-'9' by adding 48; for
            ' example, byte &HAB gives 10+55=65 'A' then 11+55=66 'B', so "0xAB".
            hex(j) = ChrW(If(b > 9, b + 55, b + 48))
            b = CByte(ba(i) And &HF)
            ' Interlocked.Increment advances j and returns the new index, which places the low
            ' nibble right after the high one; the j += 1 below then moves on to the next pair.
            hex(Global.System.Threading.Interlocked.Increment(j)) = ChrW(If(b > 9, b + 55, b + 48))
            i += 1
            j += 1
        Loop
        Return (New [String](hex))
    End Function

    Public Shared Function Sha512Hash(input As String) As String
        Dim inputBytes As Byte() = Encoding.UTF8.GetBytes(input)
        Dim sha512Csp As New SHA512CryptoServiceProvider()
        Dim outputBytes As Byte() = sha512Csp.ComputeHash(inputBytes)
        ' Yields 128 lowercase hex characters for the 64-byte digest of the UTF-8 input.
        Return BitConverter.ToString(outputBytes).Replace("-", String.Empty).ToLower()
    End Function

    ''' <summary>
    ''' Encodes the text as UTF-8, encrypts it and returns Base64, which is the form the string
    ''' overload of AES_Decrypt expects.
    ''' </summary>
    Public Shared Function AES_Encrypt(Version As String, input As String, password As String) As String
        Dim InputBytes As Byte() = Encoding.UTF8.GetBytes(input)
        Return Convert.ToBase64String(AES_Encrypt(Version, InputBytes, password))
    End Function

    Public Shared Function AES_Encrypt(Version As String, input As Byte(), password As String) As Byte()
        'Block size : value commonly used (16)
        'Key size : 32="AES256", 16="AES128"
        Dim Key As Byte(), IV As Byte(), Pbkdf2 As PasswordDeriveBytes
        Dim Salt As Byte() = Encoding.UTF8.GetBytes("<SALT_PLACEHOLDER>")
        Pbkdf2 = New PasswordDeriveBytes(password, Salt)
        ' Key and IV come from successive GetBytes calls on one PasswordDeriveBytes instance, so
        ' the IV is the next 16 bytes of the stream. Decryption repeats the same order, and
        ' swapping the two calls would produce different values.
        Key = Pbkdf2.GetBytes(32)
        IV = Pbkdf2.GetBytes(16)
        ' Encryption always takes the Aes path, which the decrypt side uses for Version values
        ' comparing at or above "V4".
        Return AES_Encrypt(input, Key, IV)
    End Function


    Public Shared Function AES_Decrypt(Version As String, input As String, password As String) As String
        ' We are now going to add a step to make it more fool-proof by automatically detecting if a string is encrypted/decrypted
        'We will just assume any input length which is not a multiple of 4, is not encrypted

        If (input.Length Mod 4 <> 0) Then
            Return input
        End If
        'Also we need to use regex to make sure it only contains Base64 characters
        If (Not Regex.IsMatch(input, "^([A-Za-z0-9+/]{4})*([A-Za-z0-9+/]{3}=|[A-Za-z0-9+/]{2}==)?$")) Then
            Return input
        End If

        Try
            Dim InputBytes As Byte() = Convert.FromBase64String(input)
            Dim DecryptedStringBytes As Byte() = AES_Decrypt(Version, InputBytes, password)
            Return Encoding.UTF8.GetString(DecryptedStringBytes)
        Catch ex As Exception
            ' A wrong password or damaged ciphertext also lands here, because the byte overload
            ' rethrows its failure; the caller then gets the input text back instead of an error.
            Return input
        End Try
    End Function

    Public Shared Function AES_Decrypt(Version As String, input As Byte(), password As String) As Byte()
        'Block size : value commonly used (16)
        'Key size : 32="AES256", 16="AES128"
        Dim Key As Byte(), IV As Byte(), Pbkdf2 As PasswordDeriveBytes
        Dim Salt As Byte() = Encoding.UTF8.GetBytes("<SALT_PLACEHOLDER>")
        Pbkdf2 = New PasswordDeriveBytes(password, Salt)
        Key = Pbkdf2.GetBytes(32)
        IV = Pbkdf2.GetBytes(16)
        Return AES_Decrypt(Version, input, Key, IV)
    End Function

    ''' <summary>
    ''' Closing the CryptoStream flushes the final padded block into ms before ToArray is called,
    ''' and ToArray still works after the stream is closed.
    ''' </summary>
    Private Shared Function AES_Encrypt(clearData As Byte(), Key As Byte(), IV As Byte()) As Byte()
        Dim encryptedBytes As Byte() = Nothing
        Using ms As New MemoryStream()
            Using aesAlg As AesCryptoServiceProvider = Aes.Create()
                aesAlg.Key = Key
                aesAlg.IV = IV
                Using cs As New CryptoStream(ms, aesAlg.CreateEncryptor(), CryptoStreamMode.Write)
                    cs.Write(clearData, 0, clearData.Length)
                    cs.Close()
                End Using
                encryptedBytes = ms.ToArray()
            End Using
        End Using
        Return encryptedBytes
    End Function

    Private Shared Function AES_Decrypt(Version As String, cipherData As Byte(), Key As Byte(), IV As Byte()) As Byte()
        Try
            Dim Return_Bytes As Byte() = Nothing
            ' Version is compared as a string, so "V3" sorts below "V4" and is decrypted with
            ' Rijndael, while "V4" goes to the Aes branch. With its default 128-bit block and a
            ' 32-byte key, Rijndael here matches AES-256.
            If Version < "V4" Then
                Using ms As New MemoryStream()
                    Using AES As Rijndael = Rijndael.Create()
                        ' Rijndael

                        AES.Key = Key
                        AES.IV = IV
                        Using cs As New CryptoStream(ms, AES.CreateDecryptor(), CryptoStreamMode.Write)
                            cs.Write(cipherData, 0, cipherData.Length)
                            cs.Close()
                        End Using
                        Return_Bytes = ms.ToArray()
                    End Using
                End Using
            Else
                Using ms As New MemoryStream()
                    Using aesAlg As AesCryptoServiceProvider = Aes.Create()
                        aesAlg.Key = Key
                        aesAlg.IV = IV
                        Using cs As New CryptoStream(ms, aesAlg.CreateDecryptor(), CryptoStreamMode.Write)
                            cs.Write(cipherData, 0, cipherData.Length)
                            cs.Close()
                        End Using
                        Return_Bytes = ms.ToArray()
                    End Using
                End Using
            End If


            Return Return_Bytes
        Catch ex As Exception
            ' Every failure, including a padding error from a wrong key, becomes this one generic
            ' exception, and the original details are dropped.
            Throw New Exception("Incorrect password or corrupted context.")
        End Try
    End Function
End Class
End Namespace
