' Checks a scanned bottle barcode against an expected code held in Lookup_NDC. Each change of
' Pill_Bottle's text tries the combined GTIN patterns, then 12- and 11-digit runs, and derives a
' 10-digit code plus three 9-character variants. If any variant equals Lookup_NDC, the dialog
' closes with OK; otherwise it shows an error message and keeps waiting. Cancel closes with
' Cancel.
Imports System.Text.RegularExpressions
' General validation of pill bottle barcode NDC
Public Class NDC_Validation
    ''' <summary>
    ''' Nothing in this class assigns this field, so it must hold the expected 9-character code
    ''' before scanning starts.
    ''' </summary>
    Public Lookup_NDC As String
    Private Valid_Bottle As Boolean = False
    ''' <summary>
    ''' Each piece is a two-digit prefix followed by its data. None of the patterns is anchored, so
    ''' a match may start anywhere in the text.
    ''' </summary>
    Private GTIN As String = "(01[0-9]{14})"
    Private Btch As String = "(10[0-9A-Za-z]{1,20})"
    Private Exp As String = "(17[0-9]{6})"
    Private SN As String = "(21[0-9A-Za-z]{1,20})"
    Private Reg_UPC As String = "([0-9]{11})"
    Private Reg_UPC2 As String = "([0-9]{12})"
    ''' <summary>
    ''' Combined patterns join the pieces with no separator, so they match only when the fields are
    ''' adjacent in that exact order.
    ''' </summary>
    Private Reg_GBES = GTIN & Btch & Exp & SN
    Private Reg_GBE = GTIN & Btch & Exp
    Private Reg_GS = GTIN & SN
    Private Reg_GSBE = GTIN & SN & Btch & Exp
    Private Reg_GSEB = GTIN & SN & Exp & Btch
    Private Reg_GEB = GTIN & Exp & Btch
    Private Reg_GESB = GTIN & Exp & SN & Btch
    ' NDC for comparison
    Private NDC_10, NDC_9a, NDC_9b, NDC_9c As String

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Pill_Bottle.Text = ""
        Msg2.Text = ""
        Close()
    End Sub
    ' Validate incoming Pill Bottle barcode
    Private Sub Pill_Bottle_TextChanged(sender As Object, e As EventArgs) Handles Pill_Bottle.TextChanged
        ' Every keystroke re-runs the whole check from a clean state, so partial scanner input
        ' simply fails until the full code has arrived.
        Valid_Bottle = False
        Msg2.Text = ""
        NDC_9a = ""
        NDC_9b = ""
        NDC_9c = ""
        NDC_10 = ""

        ' Validate if acceptable NDC formats = GTIN, batch and expiration date
        Dim Matchs As Match
        Dim Reg_Exp As Regex = Nothing
        ' All GTIN forms are tried before the plain digit runs, which would also match inside a
        ' GTIN. The 12-digit run is tried before the 11-digit run, because any 12 digits also
        ' contain 11.
        If Regex.IsMatch(Pill_Bottle.Text, Reg_GSEB) Then
            Reg_Exp = New Regex(Reg_GSEB)
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_GBES) Then
            Reg_Exp = New Regex(Reg_GBES)
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_GBE) Then
            Reg_Exp = New Regex(Reg_GBE)
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_GEB) Then
            Reg_Exp = New Regex(Reg_GEB)
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_GESB) Then
            Reg_Exp = New Regex(Reg_GESB)
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_GSBE) Then
            Reg_Exp = New Regex(Reg_GSBE)
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_GS) Then
            Reg_Exp = New Regex(Reg_GS)

            ' Try other registered UPC formats
        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_UPC2) Then
            Reg_Exp = New Regex(Reg_UPC2)
            Matchs = Reg_Exp.Match(Pill_Bottle.Text)
            NDC_10 = Matchs.Groups(1).Value.ToString
            ' The first and last digits are dropped, so 12 digits d0…d11 leave d1…d10.
            NDC_10 = NDC_10.Substring(1, 10)
            ' Posibles NDC validations
            NDC_9a = NDC_10.Substring(0, 9)                                     ' XXXXXXXXX
            NDC_9b = "0" & NDC_10.Substring(0, 8)                               ' 0XXXXXXXX
            NDC_9c = NDC_10.Substring(0, 5) & "0" & NDC_10.Substring(5, 3)      ' XXXXX0XXX

        ElseIf Regex.IsMatch(Pill_Bottle.Text, Reg_UPC) Then
            Reg_Exp = New Regex(Reg_UPC)
            Matchs = Reg_Exp.Match(Pill_Bottle.Text)
            NDC_10 = Matchs.Groups(1).Value.ToString
            ' The last digit is dropped; here the "b" variant is the same as "a".
            NDC_10 = NDC_10.Substring(0, 10)
            ' Possible NDC validations
            NDC_9a = NDC_10.Substring(0, 9)                                      ' XXXXXXXXX
            NDC_9b = NDC_10.Substring(0, 9)                                      ' XXXXXXXXX
            NDC_9c = NDC_10.Substring(0, 5) & "0" & NDC_10.Substring(5, 3)       ' XXXXX0XXX
        End If

        ' Empty text also reaches this point, so the message appears even after the field is
        ' cleared.
        If Reg_Exp Is Nothing Then
            Msg2.Text = "Invalid Pill Bottle Barcode Scanned !"
            Exit Sub
        End If

        ' Group 1 is the GTIN group in the combined patterns and the digit run in the UPC ones.
        ' Only a 16-character GTIN group reaches the next branch, so the UPC values set above are
        ' kept.
        Matchs = Reg_Exp.Match(Pill_Bottle.Text)
        ' Convert 4-5-2 or 5-4-2 format of 9 digits to 4-5-2 format of 10 digits
        If Matchs.Groups(1).Value.ToString.Length = 16 Then
            ' 5-4-2 format of 10 digits
            NDC_10 = Matchs.Groups(1).Value.ToString
            ' In the 16 characters, "01" plus 14 digits, indices 5–14 are kept. This skips the
            ' prefix and the next three digits and drops the final digit.
            NDC_10 = NDC_10.Substring(5, 10)
            NDC_9a = NDC_10.Substring(0, 9)                             ' XXXXXXXXX
            NDC_9b = "0" & NDC_10.Substring(0, 8)                       ' 0XXXXXXXX
            NDC_9c = NDC_10.Substring(0, 5) & "0" & NDC_10.Substring(5, 3)     'XXXXX0XXX
        ElseIf Matchs.Groups(1).Value.ToString.Length = 17 Then
            ' 5-4-2 format of 11 digits
            NDC_10 = Matchs.Groups(1).Value.ToString
            NDC_10 = NDC_10.Substring(5, 11)
            NDC_9a = NDC_10.Substring(0, 9)                                     ' XXXXXXXXX
            NDC_9b = NDC_10.Substring(0, 9)                                     ' XXXXXXXXX
            NDC_9c = NDC_10.Substring(0, 5) & "0" & NDC_10.Substring(5, 3)      ' XXXXX0XXX
        End If

        ' Any one of the three variants equal to Lookup_NDC is enough to accept the bottle.
        If Lookup_NDC = NDC_9a Or Lookup_NDC = NDC_9b Or Lookup_NDC = NDC_9c Then
            Valid_Bottle = True
            ' Processes the messages already queued, which include pending keystrokes from the
            ' scan.
            SendKeys.Flush()
        ElseIf Pill_Bottle.Text.Trim.Length > 0 Then
            Msg2.Text = "Invalid Pill Bottle Barcode Scanned !"
        End If
        If Valid_Bottle Then
            DialogResult = DialogResult.OK
            ' Clearing the text raises TextChanged again, which sets the invalid message; the next
            ' line clears it afterwards. The same order is used on cancel and on load.
            Pill_Bottle.Text = ""
            Msg2.Text = ""
            Close()
        End If
    End Sub

    Private Sub Barcode_Validation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Pill_Bottle.Text = ""
        Msg2.Text = ""
        Pill_Bottle.Focus()
    End Sub
End Class
