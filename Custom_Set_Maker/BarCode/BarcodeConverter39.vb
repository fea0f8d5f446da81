' Produces the text a Code 39 barcode font renders: the input wrapped in asterisks, with an
' optional modulo-43 check character before the closing asterisk. The one-argument overload passes
' False, so it never adds the check character. Input is validated first, and lowercase letters or
' any character outside digits, A-Z, space and - . $ / + % make the result an empty string, as
' does empty input.
Namespace BarCode

  Public NotInheritable Class BarcodeConverter39

    Private Sub New()
    End Sub
    Public Shared Function StringToBarcode(ByVal value As String) As String
      Return StringToBarcode(value, False)
    End Function

#Region " StringToBarcode "
    ''' <summary>
    '''     Converts a general String to Code39 s specific String. encoding is 
    '''     limited to valid Code39 characters. Case sensitive.
    ''' </summary>
    '''     The String to convert.
    '''     Set false if you do NOT want checksum.
    ''' <remarks>
    '''     Or:
    '''     Characters:  0-9, A-Z, $, /, %, +, -, ., (space)
    '''     Create Checksum optioanl. 
    ''' </remarks>
    ''' <example>
    '''     *979*
    ''' </example>
    Public Shared Function StringToBarcode(ByVal value As String, ByVal addChecksum As Boolean) As String
      Dim valid As Boolean = True
      Dim idx As Char
      Dim toCode39 As String = String.Empty
      Dim checksum As Integer = 0

      If value.Length > 0 Then

        For i As Integer = 0 To value.Length - 1

          idx = [Char].Parse(value.Substring(i, 1))
          If idx < "0"c OrElse idx > "9"c Then 'valid digit
            If idx < "A"c OrElse idx > "Z"c Then 'valid alphabet
              ' Space and '-' are accepted here; the other five symbols are accepted by the test
              ' below.
              Select Case idx
                Case " "c : Continue For 'space
                Case "-"c : Continue For
              End Select

              If idx <> "."c AndAlso idx <> "$"c AndAlso idx <> "/"c AndAlso idx <> "+"c AndAlso idx <> "%"c Then
                valid = False
                Exit For
              End If
            End If
          End If
        Next

        If valid Then
          toCode39 = "*"
          For i As Integer = 0 To value.Length - 1
            idx = [Char].Parse(value.Substring(i, 1))
            toCode39 &= idx.ToString()

            ' Each character adds its Code 39 value: digits 0-9, A-Z 10-35, then '-' 36, '.' 37,
            ' space 38, '$' 39, '/' 40, '+' 41 and '%' 42. The offsets below turn each character
            ' code into that value, e.g. '$' is 36 + 3 = 39.
            If idx >= "0"c AndAlso idx <= "9"c Then 'valid digit
              checksum += (AscW(idx) - 48) 'ascii 0
            ElseIf idx >= "A"c AndAlso idx <= "Z"c Then 'valid alphabet
              checksum += (AscW(idx) - 55)
            Else

              Select Case idx
                Case "-"c : checksum += (AscW(idx) - 9) : Continue For
                Case "."c : checksum += (AscW(idx) - 9) : Continue For
                Case "$"c : checksum += (AscW(idx) + 3) : Continue For
                Case "/"c : checksum += (AscW(idx) - 7) : Continue For
                Case "+"c : checksum += (AscW(idx) - 2) : Continue For
                Case "%"c : checksum += (AscW(idx) + 5) : Continue For
                Case " "c : checksum += (AscW(idx) + 6) : Continue For
              End Select
            End If
          Next

          ' Add checksum character:
          If addChecksum Then
            ' For "979" the sum is 9 + 7 + 9 = 25, which maps to 'P' and gives "*979P*".
            checksum = (checksum Mod 43)
            If checksum >= 0 AndAlso checksum <= 9 Then
              toCode39 &= (ChrW(checksum + 48)).ToString()

            ElseIf checksum >= 10 AndAlso checksum <= 35 Then
              toCode39 &= (ChrW(checksum + 55)).ToString()
            Else
              ' The same value table is applied in reverse; the remainder lies in 0 to 42, so
              ' exactly one branch appends.
              Select Case checksum
                Case 36 : toCode39 &= "-"
                Case 37 : toCode39 &= "."
                Case 38 : toCode39 &= " "
                Case 39 : toCode39 &= "$"
                Case 40 : toCode39 &= "/"
                Case 41 : toCode39 &= "+"
                Case 42 : toCode39 &= "%"
              End Select
            End If
          End If

          toCode39 &= "*"
        End If
      End If

      Return toCode39
    End Function
#End Region

  End Class
End Namespace
