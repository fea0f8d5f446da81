' Converts text into the character string for a Code 39 (3-of-9) barcode. It first checks that
' every character belongs to the Code 39 set, then wraps the text in asterisks, which serve as the
' start/stop symbols, and can append the modulo-43 check character. The one-argument overload
' delegates with no checksum. Empty input, or input with any character outside the set, yields
' String.Empty.
Namespace BarCode
''' <summary>
''' A private constructor and NotInheritable leave only the shared functions usable.
''' </summary>
Public NotInheritable Class BarcodeConverter39
Private Sub New()
    ' constructor - nie mo¿na stworzyæ obiektu tej klasy
End Sub

Public Shared Function StringToBarcode(ByVal value As String) As String
    Return StringToBarcode(value, False)
End Function
 
''' <summary>
''' Returns "*" + value + optional check character + "*". Example: "A1" with addChecksum gives A=10
''' plus 1=1, a sum of 11, which maps back to "B", so "*A1B*"; without it the result is "*A1*".
''' </summary>
Public Shared Function StringToBarcode(ByVal value As String, ByVal addChecksum As Boolean) As String
    ' zmienna wskazuj¹ca na mo¿liwoœæ kodowania tekstu
    Dim codingPossible As Boolean = True
    ' aktualnie przetwarzany znak
    Dim actChar As Char
    ' wartoœæ sumy kontrolnej
    Dim checksum As Integer = 0
    ' zwracana wartoœæ
    Dim strRet As String = String.Empty

    ' sprawdzanie czy poszczególne znaki mo¿na zakodowaæ
    If (value.Length > 0) Then
        For i As Integer = 0 To (value.Length - 1)
            actChar = Char.Parse(value.Substring(i, 1))

            ' The allowed set is digits, uppercase A–Z and space - . $ / + %. A lowercase letter
            ' fails here, so the whole call returns an empty string instead of a partial code.
            If ((actChar < "0"c OrElse actChar > "9"c) AndAlso (actChar < "A"c OrElse actChar > "Z"c) AndAlso actChar <> " "c AndAlso actChar <> "-"c AndAlso actChar <> "."c AndAlso actChar <> "$"c AndAlso actChar <> "/"c AndAlso actChar <> "+"c AndAlso actChar <> "%"c) Then
                codingPossible = False
                Exit For
            End If
        Next

        ' The second pass only runs after every character passed validation, so nothing is
        ' appended for rejected input.
        If (codingPossible) Then
            ' pocz¹tkowy *
            strRet = "*"

            ' kodowanie poszczególnych znaków, nastêpuje rzutowanie na int
            ' oraz przeliczenie w zale¿noœci od tego w jakim zakresie
            ' znajduje siê znak wg normy 3of9
            For j As Integer = 0 To (value.Length - 1)
                actChar = Char.Parse(value.Substring(j, 1))
                strRet += actChar.ToString()

                ' Each branch turns the character code into its Code 39 value from 0 to 42: digits
                ' 0–9, letters 10–35 (A is 65−55=10).
                If (actChar >= "0"c AndAlso actChar <= "9"c) Then
                    checksum += (AscW(actChar) - 48)
                ElseIf (actChar >= "A"c AndAlso actChar <= "Z"c) Then
                    checksum += (AscW(actChar) - 55)
                Else
                    ' The offsets map the symbols to 36–42: '-' 45−9=36, '.' 46−9=37, ' ' 32+6=38,
                    ' '$' 36+3=39, '/' 47−7=40, '+' 43−2=41, '%' 37+5=42.
                    Select Case actChar
                        Case "-"c
                            checksum += (AscW(actChar) - 9)
                            Exit Select
                        Case "."c
                            checksum += (AscW(actChar) - 9)
                            Exit Select
                        Case "$"c
                            checksum += (AscW(actChar) + 3)
                            Exit Select
                        Case "/"c
                            checksum += (AscW(actChar) - 7)
                            Exit Select
                        Case "+"c
                            checksum += (AscW(actChar) - 2)
                            Exit Select
                        Case "%"c
                            checksum += (AscW(actChar) + 5)
                            Exit Select
                        Case " "c
                            checksum += (AscW(actChar) + 6)
                            Exit Select
                    End Select
                End If
            Next

            ' obliczona suma kontrolna.
            If (addChecksum) Then
                ' The sum is reduced modulo 43 so it lands in the same 0–42 range, and the
                ' branches below invert the mapping used when summing.
                checksum = (checksum Mod 43)

                If (checksum >= 0 AndAlso checksum <= 9) Then
                    strRet += ChrW(checksum + 48)
                ElseIf (checksum >= 10 AndAlso checksum <= 35) Then
                    strRet += ChrW(checksum + 55)
                Else
                    Select Case checksum
                        Case 36
                            strRet += "-"
                            Exit Select
                        Case 37
                            strRet += "."
                            Exit Select
                        Case 38
                            strRet += " "
                            Exit Select
                        Case 39
                            strRet += "$"
                            Exit Select
                        Case 40
                            strRet += "/"
                            Exit Select
                        Case 41
                            strRet += "+"
                            Exit Select
                        Case 42
                            strRet += "%"
                            Exit Select
                    End Select
                End If
            End If
            ' koñcowa *
            strRet += "*"
        End If
    End If

    ' Still String.Empty when the input was empty or failed validation.
    Return strRet
End Function
End Class
End Namespace
