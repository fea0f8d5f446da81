Namespace BarCode
''' <summary>
''' This class is to convert a string to the barcode used by Code 128 ("Code 128.TTF") font, then using the CustomFont module
''' the Code 128 barcode can be displayed from the embedded font.
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class BarcodeConverter128
    'Barcode Value Rules for Code 128:
    'Start code B or C is forced based on what is detected in the value
    '([CHR(205)] - STarts with  Numeric Character Even Characters Only so start encodig now
    '([CHR(204)] - Starts with at least one Alpabetical Character , starts encoding now
    Private Sub New()
    End Sub
  
    ''' <summary>
    ''' Returns an empty string for empty input, or if any character is outside printable ASCII 32
    ''' to 126. Example: "AB" gives ChrW(204) &amp; "AB" &amp; ChrW(202) &amp; ChrW(206).
    ''' </summary>
    Public Shared Function StringToBarcode(value As String) As String
        Dim valueOK = True
        Dim TableB = True
        Dim barcodeValue As String = String.Empty
        Dim i, minimum, checksum, wPos As Integer
        If value.Length > 0 Then
            'Check for invalid characters
            For i = 0 To value.Length - 1
                wPos = AscW([Char].Parse(value.Substring(i, 1)))
                If wPos < 32 OrElse wPos > 126 Then
                    valueOK = False
                    Exit For
                End If
            Next
            If valueOK Then
                i = 0
                While i < value.Length
                    If TableB Then 'See if next 4 digits are numeric
                        ' Switching to Table C needs a run of digits: four at the start or when
                        ' exactly four remain, six elsewhere.
                        If i = 0 OrElse i + 4 = value.Length Then
                            minimum = 4
                        Else
                            minimum = 6
                        End If
                        minimum = IsNumber(value, i, minimum)
                        ' IsNumber returns -1 only when every character it examined is a digit.
                        If minimum < 0 Then 'Is numeric
                            If i = 0 Then
                                barcodeValue = ChrW(205) 'Change to Table C
                            Else
                                barcodeValue &= ChrW(199) 'Change to Table C
                            End If
                            TableB = False 'Exit this if-block when i increments
                        Else  'Not numeric
                            If i = 0 Then 'Start Table B
                                barcodeValue = ChrW(204)
                            End If
                        End If
                    End If
                    ' This also runs in the same pass as a switch made above, so the first digit
                    ' pair is encoded at once.
                    If TableB = False Then 'In Table C
                        minimum = 2
                        minimum = IsNumber(value, i, minimum)
                        If minimum < 0 Then 'Is numeric
                            wPos = Integer.Parse(value.Substring(i, 2))
                            ' Each pair 00-99 becomes one character: 0-94 map to 32-126 and 95-99
                            ' to 195-199. Example: "42" gives 74, "J".
                            If wPos < 95 Then 'Less than ASCII 127
                                wPos = wPos + 32
                            Else
                                wPos = wPos + 100
                            End If
                            barcodeValue = barcodeValue & ChrW(wPos).ToString
                            i = i + 2
                        Else 'Next two aren't numeric so shift to table B
                            barcodeValue = barcodeValue & ChrW(200)
                            TableB = True
                        End If
                    End If
                    ' After a shift back to Table B, one character is emitted now and the
                    ' look-ahead runs again on the next pass.
                    If TableB Then
                        barcodeValue = barcodeValue & value.Substring(i, 1)
                        i = i + 1
                    End If
                End While

                'Calculate the checksum 
                checksum = 0
                For i = 0 To barcodeValue.Length - 1
                    wPos = AscW([Char].Parse(barcodeValue.Substring(i, 1)))
                    ' This reverses the character mapping to get symbol values. The start symbol
                    ' counts once and later symbols are weighted by position. Example: "1234"
                    ' gives (105 + 1*12 + 2*34) mod 103 = 82.
                    If wPos < 127 Then 'Less than ASCII 127
                        wPos = wPos - 32
                    Else
                        wPos = wPos - 100
                    End If
                    If i = 0 Then
                        checksum = wPos
                    Else
                        checksum = (checksum + (i * wPos)) Mod 103
                    End If
                Next

                If checksum < 95 Then 'Less than ASCII 127
                    checksum = checksum + 32
                Else
                    checksum = checksum + 100
                End If
                barcodeValue = barcodeValue & ChrW(checksum).ToString & ChrW(206)
            End If
        End If
        Return barcodeValue
    End Function

    Private Shared Function IsNumber(InputValue As String, CharPos As Integer, MinCharPos As Integer) As Integer
        Dim testChar As Char
        MinCharPos = MinCharPos - 1
        ' If too few characters remain, a non-negative value is returned, so a short tail counts
        ' as not numeric.
        If CharPos + MinCharPos < InputValue.Length Then
            While MinCharPos >= 0
                testChar = [Char].Parse(InputValue.Substring(CharPos + MinCharPos, 1))
                If testChar < "0"c OrElse testChar > "9"c Then
                    Exit While
                End If
                MinCharPos = MinCharPos - 1
            End While
        End If
        Return MinCharPos
    End Function
End Class
End Namespace
