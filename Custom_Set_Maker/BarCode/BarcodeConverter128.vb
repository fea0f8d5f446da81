' Turns a string of printable ASCII characters into the character sequence a Code 128 barcode font
' draws: a start character, the data, a weighted modulo-103 check character and a stop character.
' StringToBarcode walks the input and, at each position, either copies one character or packs two
' digits into one. It calls IsNumber to decide whether enough digits follow to switch. Empty
' input, or any character outside 32 to 126, yields an empty string.
Namespace BarCode

Public NotInheritable Class BarcodeConverter128

   Private Sub New()
   End Sub

   Public Shared Function StringToBarcode(ByVal value As String) As String
      Dim i, idx, untuk As Integer
      Dim numMode As Boolean = True
      Dim strIsNumeric As Boolean = True
      Dim toText As String = String.Empty

      If value.Length > 0 Then

         For i = 0 To value.Length - 1
            'karakter ascii yang bisa digunakan adalah 32 sampai dengan 126, dengan pengertian lain ini 'karakter all
            idx = AscW([Char].Parse(value.Substring(i, 1)))
            If idx < 32 OrElse idx > 126 Then
               strIsNumeric = False
               Exit For
            End If
         Next

         If strIsNumeric Then

            i = 0
            While i < value.Length
               ' In single mode, a switch to digit pairs needs 4 digits at the start or when
               ' exactly 4 characters remain, otherwise 6. So "1234" packs from the start, while
               ' "AB123" stays in single characters.
               If numMode Then
                  'membuat untuk dimana pass integer numeric , dan dihitung dari i = 0 atau idx genap masuk pada untuk=4 dan < 4 . kemudian selain itu avalue >= 4 baru nilainya dibatasi yaitu 6
                  If i = 0 OrElse i + 4 = value.Length Then
                     untuk = 4
                  Else
                     untuk = 6
                  End If
                  untuk = IsNumber(value, i, untuk)
                  If untuk < 0 Then
                     If i = 0 Then
                        'jika awal start 

                        toText = (ChrW(205)).ToString()
                     Else
                        toText += (ChrW(199)).ToString()
                     End If
                     numMode = False
                  ElseIf i = 0 Then
                     toText = (ChrW(204)).ToString()
                  End If
               End If
               If numMode = False Then
                  untuk = 2
                  untuk = IsNumber(value, i, untuk)
                  If untuk < 0 Then
                     ' Each pair 00 to 99 becomes one character: "12" gives 12 + 32 = 44, a comma,
                     ' and "97" gives 97 + 100 = 197.
                     idx = Integer.Parse(value.Substring(i, 2))
                     If idx < 95 Then
                        idx += 32
                     Else
                        idx += 100
                     End If
                     toText += ChrW(idx).ToString()
                     i += 2
                  Else
                     ' Fewer than two digits are left, so a switch character ends pair mode and
                     ' the current character is copied below in this same pass.
                     toText += (ChrW(200)).ToString()
                     numMode = True
                  End If
               End If

               If numMode Then
                  toText += value.Substring(i, 1)
                  i += 1
               End If
            End While

            ' The start character counts with weight 1 and each later one with its position. For
            ' "1234", 105 + 1*12 + 2*34 = 185, and 185 mod 103 = 82, which is encoded as 114 'r'
            ' before the stop character.
            idx = 0
            For i = 0 To toText.Length - 1
               untuk = AscW([Char].Parse(toText.Substring(i, 1)))
               If untuk < 127 Then
                  untuk -= 32
               Else
                  untuk -= 100
               End If
               If i = 0 Then
                  idx = untuk
               Else
                  idx = (idx + i * untuk) Mod 103
               End If
            Next

            If idx < 95 Then
               idx += 32
            Else
               idx += 100
            End If
            toText += (ChrW(idx)).ToString()
            toText += (ChrW(206)).ToString()
         End If
      End If
      Return toText
   End Function

   ''' <summary>
   ''' Returns -1 when the MinCharPos characters starting at CharPos are all digits. Otherwise it
   ''' returns a non-negative value: the offset of the first non-digit found scanning backwards, or
   ''' MinCharPos - 1 when the window runs past the end of the string.
   ''' </summary>
   Private Shared Function IsNumber(ByVal InputValue As String, ByVal CharPos As Integer, ByVal MinCharPos As Integer) As Integer

      MinCharPos -= 1

      If (CharPos + MinCharPos) < InputValue.Length Then
         While MinCharPos >= 0
            If [Char].Parse(InputValue.Substring(CharPos + MinCharPos, 1)) < "0"c OrElse [Char].Parse(InputValue.Substring(CharPos + MinCharPos, 1)) > "9"c Then
               Exit While
            End If
            MinCharPos -= 1

         End While
      End If
      Return MinCharPos
   End Function
End Class
End Namespace
