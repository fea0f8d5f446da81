' Draws one configurable field of a custom print layout onto a Graphics surface, as part of the
' Form1 partial class. Process_Customized_Info picks the field from the layout entry's INFO code
' and the Section being drawn (cell or header). It builds the text or image from form-level data:
' the current patient line, pharmacy and facility details, prescriber lookups, stored images and
' configuration flags. It then hands the result to the shared drawing helpers Print_Information,
' Print_Boxed_Image, Print_logo_Cell and Print_Image_Cust_Cell. The entry's font is kept in the
' form-level printfont field and replaced on every call, and the working text passes through the
' shared _instructionText field. The Boolean result is True when a branch handled the entry;
' branches whose data or enabling flag is missing leave it False.
Imports System.Math
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing.Image
Imports System.Drawing.SystemIcons
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters
Imports Microsoft
Imports ZXing.Rendering
Imports ZXing
Imports ZXing.Common

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' INFO is tested against a long If/ElseIf chain where the first match wins. Codes tested
    ''' without a Section condition, such as FILEID or TEXT, serve every section. A code whose
    ''' section-specific branches do not match falls through, finds no other branch, and returns
    ''' False. TP, Column and Ypos locate the current cell: text branches add Ypos to LOC_Y, while
    ''' header image branches use LOC_X and LOC_Y as given.
    ''' </summary>
    Function Process_Customized_Info(ByVal G As Graphics, ByVal CPS As Custom_Print_Struc, ByVal alignment As StringFormat, ByVal TP As Integer, ByVal Column As Integer, ByVal Ypos As Integer, ByVal Section As String) As Boolean
        ' Stays False unless a branch sets it, so the caller can tell apart an entry that printed
        ' nothing, such as a disabled logo or an empty allergy field.
        Dim Result As Boolean = False
        ' printfont may also point at the shared ArialNarrow8Reg/9Reg, which stay.
        If printfont IsNot Nothing AndAlso printfont IsNot ArialNarrow8Reg AndAlso printfont IsNot ArialNarrow9Reg Then printfont.Dispose()
        ' FONTNAME is required
        If CPS.FONTNAME.Trim.Length > 0 And CPS.FONTSIZE > 0 Then
            ' Set_New_Font can throw for a name or style the system cannot supply; the entry then
            ' prints in the fallback font instead of stopping the page.
            Try
                printfont = Set_New_Font(CPS.FONTNAME, CPS.FONTSIZE, _
                            CPS.FONTSTYLE, GraphicsUnit.World, 0, False)
            Catch ex As Exception
                ' A clone is stored rather than the shared font itself, so the dispose at the
                ' start of the next call releases only this copy and ArialNarrow8Reg stays usable.
                printfont = ArialNarrow8Reg.Clone
            End Try
        Else
            ' Reached when the name is blank, and also when FONTSIZE is zero or negative.
            printfont = ArialNarrow8Reg.Clone
        End If
        ' A cell logo depends on Cell_Logo; when that is off, this branch has already matched, so
        ' nothing else is tried and Result stays False.
        If CPS.INFO = "LOGO" And Section = "CELL" Then
            If Config.Std.Cell_Logo Then
                ' BOX hands placement to Print_logo_Cell by column; any other JUSTIFY value places
                ' the image from the entry's own settings through Print_Image_Cust_Cell.
                If CPS.JUSTIFY = "BOX" Then
                    Print_logo_Cell(Column, Ypos, G, PharmLogo)
                Else
                    Print_Image_Cust_Cell(CPS, Column, Ypos, G, PharmLogo)
                End If
                Result = True
            End If
        ElseIf CPS.INFO = "LOGO" And Section = "HDR" Then
            ' The width-to-height ratio turns MAX_WIDTH into a matching height. For example, a
            ' 300x100 logo with MAX_WIDTH 90 has ratio 3 and is drawn 90 wide by 30 high.
            Dim logo_prop As Single = PharmLogo.Width / PharmLogo.Height
            ' With RIGHT, LOC_X is the right edge, so the box starts MAX_WIDTH to its left; any
            ' other value treats LOC_X as the left edge.
            If CPS.JUSTIFY = "RIGHT" Then
                Print_Boxed_Image(G, PharmLogo, CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, _
                                   CPS.MAX_WIDTH, (CPS.MAX_WIDTH / logo_prop))
            Else
                Print_Boxed_Image(G, PharmLogo, CPS.LOC_X, CPS.LOC_Y, _
                                   CPS.MAX_WIDTH, (CPS.MAX_WIDTH / logo_prop))
            End If
            Result = True
        ElseIf CPS.INFO = "ZENTAZA_LOGO" And Section = "HDR" Then
            ' Applies the same ratio sizing and RIGHT/left rule as the pharmacy logo, using
            ' App_Logo instead.
            Dim logo_prop As Single = App_Logo.Width / App_Logo.Height
            If CPS.JUSTIFY = "RIGHT" Then
                Print_Boxed_Image(G, App_Logo, CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, _
                                   CPS.MAX_WIDTH, (CPS.MAX_WIDTH / logo_prop))
            Else
                Print_Boxed_Image(G, App_Logo, CPS.LOC_X, CPS.LOC_Y, _
                                   CPS.MAX_WIDTH, (CPS.MAX_WIDTH / logo_prop))
            End If
            Result = True
        ElseIf CPS.INFO = "IMAGE" And Section = "CELL" Then    ' TEXT is the filename
            ' TEXT names the stored image. When Get_DB_Image throws, the built-in imagenotfound
            ' resource is drawn in its place, so the layout still shows where the image belongs.
            Dim the_image As Image
            Try
                the_image = Common.Get_DB_Image(CPS.TEXT)
                the_image.Tag = CPS.TEXT
            Catch ex As Exception
                the_image = My.Resources.imagenotfound
                the_image.Tag = "NOT_FOUND" & """"  ' The " is illegal in a file-name
            End Try
            ' BOX placement passes TP to Print_logo_Cell; other JUSTIFY values go through
            ' Print_Image_Cust_Cell with Column.
            If CPS.JUSTIFY = "BOX" Then
                Print_logo_Cell(TP, Ypos, G, the_image)
            Else
                Print_Image_Cust_Cell(CPS, Column, Ypos, G, the_image)
            End If
            Result = True
        ElseIf CPS.INFO = "IMAGE" And Section = "HDR" Then    ' TEXT is the filename
            Dim the_image As Image
            Dim logo_prop As Single
            Try
                the_image = Common.Get_DB_Image(CPS.TEXT)
                the_image.Tag = CPS.TEXT
            Catch ex As Exception
                the_image = My.Resources.imagenotfound
                the_image.Tag = "NOT_FOUND" & """"  ' The " is illegal in a file-name
            End Try
            ' The ratio is taken after the fallback, so the replacement image is scaled by its own
            ' proportions, not those of the missing one.
            logo_prop = the_image.Width / the_image.Height
            If CPS.JUSTIFY = "RIGHT" Then
                Print_Boxed_Image(G, the_image, CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, CPS.MAX_WIDTH, (CPS.MAX_WIDTH / logo_prop))
            Else
                Print_Boxed_Image(G, the_image, CPS.LOC_X, CPS.LOC_Y, CPS.MAX_WIDTH, _
                                   (CPS.MAX_WIDTH / logo_prop))
            End If
            Result = True
        ElseIf CPS.INFO = "PHOTOID" And Section = "HDR" Then
            Dim photo As Image = Nothing
            If Config.Std.Photo_Hdr Then
                ' The photo lookup keys on FileID plus the current patient's names and birth date
                ' formatted as yyyy-MM-dd. When Find_Photo returns Nothing, nothing is drawn and
                ' Result stays False.
                photo = Find_Photo(FileID, F_Line.LastName, F_Line.FirstName, Format(F_Line.BirthDate, "yyyy-MM-dd"), -1)
                If photo IsNot Nothing Then
                    ' The factor is chosen so the drawn width lands exactly on MAX_WIDTH. For
                    ' example, a 400x500 photo with MAX_WIDTH 80 gives factor 5 and a box 80 wide
                    ' by 100 high.
                    Dim photo_prop As Single = photo.Width / CPS.MAX_WIDTH
                    Print_Boxed_Image(G, photo, CPS.LOC_X, CPS.LOC_Y, photo.Width / photo_prop, photo.Height / photo_prop)
                    Result = True
                End If
            End If
        ElseIf CPS.INFO = "PHOTOID" And Section = "CELL" Then
            Dim photo As Image = Nothing
            ' Cell photos are governed by Photo_Cell, independently of the header's Photo_Hdr
            ' flag.
            If Config.Std.Photo_Cell Then
                photo = Find_Photo(FileID, F_Line.LastName, F_Line.FirstName, Format(F_Line.BirthDate, "yyyy-MM-dd"), -1)
                If photo IsNot Nothing Then
                    If CPS.JUSTIFY = "BOX" Then
                        Print_logo_Cell(TP, Ypos, G, photo)
                    Else
                        Print_Image_Cust_Cell(CPS, Column, Ypos, G, photo)
                    End If
                    Result = True
                End If
            End If
        ElseIf CPS.INFO = "RXNOS_2D" And Section = "CELL" Then
            ' The code image is square, MAX_WIDTH on each side. In cell branches LOC_X is the
            ' right edge of the square; in the header branches it is the left edge.
            Dim qr As Image = GenerateQRCode("RXNOS_2D", CPS.MAX_WIDTH, True)
            Print_Boxed_Image(G, qr, CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, CPS.MAX_WIDTH, CPS.MAX_WIDTH)
            Result = True
        ElseIf CPS.INFO = "EMAR_2D" And Section = "CELL" Then
            Dim qr As Image = GenerateQRCode("EMAR_2D", CPS.MAX_WIDTH, True)
            Print_Boxed_Image(G, qr, CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, CPS.MAX_WIDTH, CPS.MAX_WIDTH)
            Result = True
        ElseIf CPS.INFO = "GENOA_2D" And Section = "HDR" Then
            ' Builds an Aztec code from a fixed literal payload rather than patient data, drawn
            ' with LOC_X as its left edge.
            Dim qr As Image = GenerateAztecCode("TEST GENOA", CPS.MAX_WIDTH, True)
            Print_Boxed_Image(G, qr, CPS.LOC_X, CPS.LOC_Y, CPS.MAX_WIDTH, CPS.MAX_WIDTH)
            Result = True
        ElseIf CPS.INFO = "RXNOS_2D" And Section = "HDR" Then
            Dim qr As Image = GenerateQRCode("RXNOS_2D", CPS.MAX_WIDTH, True)
            Print_Boxed_Image(G, qr, CPS.LOC_X, CPS.LOC_Y, CPS.MAX_WIDTH, CPS.MAX_WIDTH)
            Result = True
        ElseIf CPS.INFO = "CELL_NO" And Section = "CELL" Then
            Dim show_numbers As String = "0"
            ' The numbers print in every case except one: SelectedIndex is 4 and PRN_Numbers is
            ' off. Away from tab 4: True Xor False gives True. On tab 4 with PRN_Numbers on: False
            ' Xor True gives True. On tab 4 with it off: False Xor False gives False, so
            ' show_numbers stays 0.
            If Not (TabControl1.SelectedIndex = 4) Xor (TabControl1.SelectedIndex = 4 And Config.Std.PRN_Numbers) Then
                show_numbers = "1"
            End If
            If show_numbers <> "0" Then
                Print_Information(G, show_numbers, printfont, CPS.LOC_X, CPS.LOC_Y, alignment, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "EMAR_2D" And CPS.SECTION = "TOPHDR" Then
            ' This condition reads CPS.SECTION from the layout entry, not the Section argument. It
            ' also requires Facility_eMAR_Cie to be D and an application major version of 10 or
            ' higher. An EMAR_2D entry drawn for CELL is taken by the earlier branch and never
            ' gets here.
            If Facility_Info.Facility_eMAR_Cie = "D" And My.Application.Info.Version.Major >= 10 Then
                Dim qr As Image = GenerateQRCode("EMAR_2D", CPS.MAX_WIDTH, True)
                Print_Boxed_Image(G, qr, CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, CPS.MAX_WIDTH, CPS.MAX_WIDTH)
                Result = True
            End If
        ElseIf CPS.INFO = "PHARMNAME" And Section = "CELL" Then
            ' The cell pharmacy name prints only when Cell_Text is enabled, and it uses the
            ' blister caps setting.
            If Config.Std.Cell_Text Then
                _instructionText = ""
                _instructionText = pharmName
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                ' MeasureString's width is truncated into an Integer. When the text is too wide,
                ' characters are removed from the end one at a time until it fits MAX_WIDTH, then
                ' an ellipsis is appended; the ellipsis itself is not part of the fit test.
                Dim x As Integer = G.MeasureString(_instructionText, printfont).Width
                If x > CPS.MAX_WIDTH Then
                    Do
                        _instructionText = _instructionText.Substring(0, Len(_instructionText) - 1)
                        x = G.MeasureString(_instructionText, printfont).Width
                    Loop Until x <= CPS.MAX_WIDTH
                    _instructionText &= "..."
                End If
                ' Cell text is offset by Ypos and drawn with a copy of the StringFormat, so
                ' Print_Information works on its own instance rather than the caller's.
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "PHARMNAME" And Section = "HDR" Then
            _instructionText = ""
            _instructionText = pharmName
            ' The header variant uses Top_Hdr_Caps and is not truncated to MAX_WIDTH.
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Top_Hdr_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "FILEID" Then
            ' With a blank FileID the text becomes a single space, so the TEXT label is dropped as
            ' well.
            If FileID.Trim.Length > 0 Then
                _instructionText = CPS.TEXT & FileID
            Else
                _instructionText = " "
            End If
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PATIENTNAME" Then
            ' Printed as stored, with no caps setting applied, as "Last, First".
            _instructionText = F_Line.LastName & ", " & F_Line.FirstName
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "LNI_FN" Then
            _instructionText = ""
            ' Builds the last-name initial followed by the first name with only its first letter
            ' capitalized. For example, last name SMITH and first name jOHN give "S. John".
            If F_Line.LastName.Trim.Length > 0 Then _instructionText &= F_Line.LastName.Trim.Substring(0, 1).ToUpper & ". "
            Dim cap_line = F_Line.FirstName.Trim.ToLower
            If cap_line.Length > 0 Then cap_line = cap_line.Substring(0, 1).ToUpper & cap_line.Substring(1, cap_line.Length - 1).ToLower
            _instructionText &= cap_line
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "LN_FNI" Then
            _instructionText = ""
            ' The reverse layout: smith and john give "Smith J. ", ending with a space after the
            ' period. A blank first name leaves only the capitalized last name.
            Dim cap_line = F_Line.LastName.Trim.ToLower
            If cap_line.Length > 0 Then cap_line = cap_line.Substring(0, 1).ToUpper & cap_line.Substring(1, cap_line.Length - 1).ToLower
            _instructionText &= cap_line
            If F_Line.FirstName.Trim.Length > 0 Then _instructionText &= " " & F_Line.FirstName.Trim.Substring(0, 1).ToUpper & ". "
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "FN_LNI" Then
            _instructionText = ""
            ' First name capitalized, then the last-name initial: john and smith give "John S. ".
            Dim cap_line = F_Line.FirstName.Trim.ToLower
            If cap_line.Length > 0 Then cap_line = cap_line.Substring(0, 1).ToUpper & cap_line.Substring(1, cap_line.Length - 1).ToLower
            _instructionText &= cap_line
            If F_Line.LastName.Trim.Length > 0 Then _instructionText &= " " & F_Line.LastName.Trim.Substring(0, 1).ToUpper & ". "
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "FNI_LN" Then
            _instructionText = ""
            ' First-name initial, then the capitalized last name: john and smith give "J. Smith".
            If F_Line.FirstName.Trim.Length > 0 Then _instructionText &= F_Line.FirstName.Trim.Substring(0, 1).ToUpper & ". "
            Dim cap_line = F_Line.LastName.Trim.ToLower
            If cap_line.Length > 0 Then cap_line = cap_line.Substring(0, 1).ToUpper & cap_line.Substring(1, cap_line.Length - 1).ToLower
            _instructionText &= cap_line
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "FN_LN" Then
            _instructionText = ""
            ' A name longer than one trimmed character gets a capital first letter and a
            ' lower-case rest; a one-character or blank name is simply upper-cased. For example,
            ' mARY and o give "Mary O".
            If F_Line.FirstName.Trim.Length > 1 Then
                _instructionText &= F_Line.FirstName.Substring(0, 1).ToUpper & F_Line.FirstName.Substring(1, F_Line.FirstName.Length - 1).ToLower
            Else
                _instructionText &= F_Line.FirstName.Trim.ToUpper
            End If
            _instructionText &= " "
            If F_Line.LastName.Trim.Length > 1 Then
                _instructionText &= F_Line.LastName.Substring(0, 1).ToUpper & F_Line.LastName.Substring(1, F_Line.LastName.Length - 1).ToLower
            Else
                _instructionText &= F_Line.LastName.Trim.ToUpper
            End If
            ' The final Trim removes the separating space when either name is empty, so a lone
            ' first name prints without a trailing blank.
            _instructionText = _instructionText.Trim
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "SERIAL" Then
            If Config.Std.Serial_No Then
                ' Printed only when Serial_No is enabled. The literal {SERIAL NUMBER} is passed as
                ' the format argument instead of CPS.FORMAT.
                _instructionText = CPS.TEXT & Serial_No
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, "{SERIAL NUMBER}", "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "DATEDAY" Or CPS.INFO = "DATE" Or CPS.INFO = "DAY" Then
            ' All three date codes format CustDate with the entry's FORMAT through Format_NLS,
            ' prefixed by TEXT.
            _instructionText = CPS.TEXT & Format_NLS(CustDate, CPS.FORMAT, -1)
            ' The first character is upper-cased so text starting with a lower-case day or month
            ' name reads capitalized. Index 0 is read before the length test, so the combined text
            ' must not be empty.
            Dim firstletter As Char = UCase(_instructionText(0))
            If _instructionText.Length >= 2 Then
                _instructionText = firstletter & _instructionText.Substring(1, Len(_instructionText) - 1)
            End If
            ' Every period is stripped, so an abbreviated name written with a trailing dot prints
            ' without it.
            _instructionText = _instructionText.Replace(".", "")
            ' Only the two all-case settings are applied here; any other Blister_Caps value keeps
            ' the capital first letter set above.
            If Config.Std.Blister_Caps = "All LowerCase" Or Config.Std.Blister_Caps = "All UpperCase" Then _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)

            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "FILL_DATE" Then
            ' Unlike the cell dates: caps come from Top_Hdr_Caps and are applied before periods
            ' are removed. Y is LOC_Y alone, with no Ypos offset, and the caller's StringFormat is
            ' passed without cloning.
            _instructionText = CPS.TEXT & Format_NLS(Fill_Date, CPS.FORMAT, -1)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Top_Hdr_Caps)
            _instructionText = _instructionText.Replace(".", "")
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, CPS.LOC_Y, alignment, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DATE_TODAY" Then
            ' Today is read at print time, so a reprint shows the date of the reprint, not of the
            ' fill.
            _instructionText = CPS.TEXT & Format_NLS(Today, CPS.FORMAT, -1)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Top_Hdr_Caps)
            _instructionText = _instructionText.Replace(".", "")
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, CPS.LOC_Y, alignment, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "TEXT" Then
            _instructionText = CPS.TEXT
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "MEDQTY" And Section = "CELL" Then
            ' MEDQTY and MED_NB print their TEXT label followed by fixed values: 2 for a cell
            ' quantity, 12 for the header quantity, and 2 for MED_NB. These are not quantities
            ' read from medication data.
            _instructionText = CPS.TEXT & "2"
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "MEDQTY" And Section = "HDR" Then
            _instructionText = CPS.TEXT & "12"
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Top_Hdr_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "MED_NB" And Section = "HDR" Then
            _instructionText = CPS.TEXT & "2"
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "TP" Then
            ' TP 4 uses its intake-time icon only when icons are enabled and one is loaded for
            ' that slot; otherwise it falls back to the As_Needed text.
            If TP = 4 Then
                If Config.Std.Int_Time_Icon And Intake_Time_Icons(TP) IsNot Nothing Then
                    If CPS.JUSTIFY = "BOX" Then
                        Print_logo_Cell(TP, Ypos, G, Intake_Time_Icons(TP))
                    Else
                        Print_Image_Cust_Cell(CPS, Column, Ypos, G, Intake_Time_Icons(TP))
                    End If
                Else
                    _instructionText = As_Needed(1, printfont)
                    Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                End If
            Else
                ' Other slots take the icon when Int_Time_Icon is on, or the Temps_Prise text when
                ' Int_Time_Text is on. With both off nothing is drawn, yet Result is still set
                ' True below.
                If Config.Std.Int_Time_Icon Then
                    If CPS.JUSTIFY = "BOX" Then
                        Print_logo_Cell(TP, Ypos, G, Intake_Time_Icons(TP))
                    Else
                        Print_Image_Cust_Cell(CPS, Column, Ypos, G, Intake_Time_Icons(TP))
                    End If
                ElseIf Config.Std.Int_Time_Text Then
                    _instructionText = Temps_Prise(TP)
                    _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                    Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                End If
            End If
            Result = True
        ElseIf CPS.INFO = "TP_TEXT" Then
            ' TP_TEXT ignores the icon settings and always prints text, with TP 4 using As_Needed
            ' and the other slots using Temps_Prise with blister caps.
            If TP = 4 Then
                _instructionText = As_Needed(1, printfont)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Else
                _instructionText = Temps_Prise(TP)
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            End If
            Result = True
        ElseIf CPS.INFO = "TP_ICON" And Section = "CELL" Then
            ' No range or Nothing check is made in this cell branch, so TP must index a loaded
            ' entry of Intake_Time_Icons.
            If CPS.JUSTIFY = "BOX" Then
                Print_logo_Cell(TP, Ypos, G, Intake_Time_Icons(TP))
            Else
                Print_Image_Cust_Cell(CPS, Column, Ypos, G, Intake_Time_Icons(TP))
            End If
            Result = True
        ElseIf CPS.INFO = "TP_ICON" And Section = "HDR" And Config.Std.Int_Times_Separate_Label Then
            ' Ignore the request if TP = 5. This is a multi-tp script with no TP designation.
            If TP >= 0 And TP <= 4 AndAlso Intake_Time_Icons(TP) IsNot Nothing Then
                ' Header icons get here only when Int_Times_Separate_Label is set. Otherwise the
                ' ElseIf fails, no later branch handles TP_ICON, and the method returns False.
                ' Sizing follows the logo rule: MAX_WIDTH wide, and MAX_WIDTH divided by
                ' width/height high.
                Dim ap As Single = Intake_Time_Icons(TP).Width / Intake_Time_Icons(TP).Height
                If CPS.JUSTIFY = "RIGHT" Then
                    Print_Boxed_Image(G, Intake_Time_Icons(TP), CPS.LOC_X - CPS.MAX_WIDTH, CPS.LOC_Y, _
                                       CPS.MAX_WIDTH, (CPS.MAX_WIDTH / ap))
                Else
                    Print_Boxed_Image(G, Intake_Time_Icons(TP), CPS.LOC_X, CPS.LOC_Y, _
                                       CPS.MAX_WIDTH, (CPS.MAX_WIDTH / ap))
                End If
                Result = True
            End If
        ElseIf CPS.INFO = "EXPIRY" Then
            ' Return_Expiry derives the date from CustDate in STD mode for this section. A result
            ' equal to 12/31/2099 prints nothing and leaves Result False.
            Dim the_date As Date = Return_Expiry(CustDate, "STD", Section)
            If the_date <> #12/31/2099# Then
                ' A blank TEXT falls back to the Use_By label before the formatted date is
                ' appended.
                If CPS.TEXT.Trim.Length > 0 Then
                    _instructionText = CPS.TEXT
                Else
                    _instructionText = Use_By
                End If
                _instructionText &= Format_NLS(the_date, CPS.FORMAT, -1)
                ' Sections other than CELL and HDR keep the text's case unchanged.
                If Section = "CELL" Then
                    _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                ElseIf Section = "HDR" Then
                    _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Top_Hdr_Caps)
                End If
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "DEA#" Then
            ' Prints TEXT followed by the pharmacy DEA value from Config.Common, with blister
            ' caps.
            _instructionText = CPS.TEXT & Config.Common.Pharm_DEA
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PATIENT_DOCTOR" Then
            ' The prescriber record is looked up again for every field. The full name uses
            ' Presc_View_Format, while the address, city, state, zip and phone branches pass 0.
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, Config.Common.Presc_View_Format).Prescriber_FullName
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DR_ADR1" Then
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, 0).Prescriber_Adr1
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DR_ADR2" Then
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, 0).Prescriber_Adr2
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DR_CITY" Then
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, 0).Prescriber_City
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DR_STATE" Then
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, 0).Prescriber_State
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DR_ZIP" Then
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, 0).Prescriber_Zip
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DR_PHONE" Then
            _instructionText = CPS.TEXT & Cmn_Nonsql.Get_Presc_Data(F_Line.Patient_Dr_ID, F_Line.Patient_Doctor, Config.Common.Prescribers, 0).Prescriber_Phone
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMADR1" Then
            _instructionText = pharmAdr1
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMADR2" Then
            ' Unlike its neighbours, the second pharmacy address line gets no TEXT prefix and no
            ' caps change.
            _instructionText = pharmAdr2
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMPHONE" Then
            _instructionText = CPS.TEXT & pharmPhone
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMFAX" Then
            _instructionText = CPS.TEXT & pharm_Fax
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMADR12" Then
            ' The two lines are joined with a comma but printed only when at least one has
            ' content, so an empty pair never prints a lone comma.
            _instructionText = Trim(pharmAdr1) & ", " & Trim(pharmAdr2)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            If Len(Trim(pharmAdr1) & Trim(pharmAdr2)) > 0 Then
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "PHARMADR3" Then
            ' Printed even when every part is blank, which leaves only the separators.
            _instructionText = Trim(pharmCity) & ", " & Trim(pharmState) & " " & Trim(pharmZip) & ", " & Trim(pharmPhone)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMCSZ" Then
            _instructionText = Trim(pharmCity) & ", " & Trim(pharmState) & " " & Trim(pharmZip)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PHARMACIST" Then
            ' Uses the first entry of Config.Common.Pharmacist, trimmed, after the TEXT label.
            _instructionText = CPS.TEXT & Trim(Config.Common.Pharmacist(0))
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "OTHER" Then
            ' Other, Allergies and Diagnosis each print only when non-blank, so an empty field
            ' leaves Result False.
            If F_Line.Other.Trim.Length > 0 Then
                _instructionText = CPS.TEXT & Trim(F_Line.Other)
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "ALLERGIES" Then
            If F_Line.Allergies.Trim.Length > 0 Then
                _instructionText = CPS.TEXT & Trim(F_Line.Allergies)
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "DIAGNOSIS" Then
            If F_Line.Diagnosis.Trim.Length > 0 Then
                _instructionText = CPS.TEXT & Trim(F_Line.Diagnosis)
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "FACILNAME" Then
            ' When Fac_No is negative the text becomes empty but still goes through truncation and
            ' Print_Information, while Result stays False; Result turns True only when a facility
            ' is present.
            If Facility_Info.Fac_No >= 0 Then
                _instructionText = CPS.TEXT & Facility_Info.Facility_name.Trim
                Result = True
            Else
                _instructionText = ""
            End If
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            ' Applies the same end-trimming and ellipsis as the cell pharmacy name.
            Dim x As Integer = G.MeasureString(_instructionText, printfont).Width
            If x > CPS.MAX_WIDTH Then
                Do
                    _instructionText = _instructionText.Substring(0, Len(_instructionText) - 1)
                    x = G.MeasureString(_instructionText, printfont).Width
                Loop Until x <= CPS.MAX_WIDTH
                _instructionText &= "..."
            End If
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
        ElseIf CPS.INFO = "FACILADR1" Then
            If Facility_Info.Fac_No >= 0 Then
                _instructionText = Facility_Info.Facility_Adr1.Trim
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "FACILADR2" Then
            If Facility_Info.Fac_No >= 0 Then
                _instructionText = Facility_Info.Facility_Adr2.Trim
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "FACILADR12" Then
            ' Requires a facility and at least one non-blank address line before the comma-joined
            ' pair is printed.
            If Facility_Info.Fac_No >= 0 AndAlso
                (Facility_Info.Facility_Adr1.Trim.Length + Facility_Info.Facility_Adr2.Trim.Length) > 0 Then
                _instructionText = Facility_Info.Facility_Adr1.Trim & ", " & Facility_Info.Facility_Adr2.Trim
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "FACILADR3" Then
            If Facility_Info.Fac_No >= 0 Then
                ' Printed whenever a facility is present, even if some of city, state, zip or
                ' phone are blank.
                _instructionText = Facility_Info.Facility_City.Trim & ", " & Facility_Info.Facility_State.Trim & " " & Facility_Info.Facility_Zip.Trim & ", " & Facility_Info.Facility_Phone.Trim
                _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "PATIENTADR1" Then
            _instructionText = F_Line.Adr1
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PATIENTADR2" Then
            _instructionText = F_Line.Adr2
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PATIENTADR12" Then
            _instructionText = Trim(F_Line.Adr1) & ", " & Trim(F_Line.Adr2)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            ' The length of the joined lines is used directly as the condition. VB converts any
            ' non-zero number to True, so the line prints when either part has text.
            If Len(Trim(F_Line.Adr1) & Trim(F_Line.Adr2)) Then
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "PATIENTADR3" Then
            ' Here city, state and zip are all separated by commas, unlike the pharmacy form,
            ' which puts only a space before the zip. The line is skipped only when all four parts
            ' are blank.
            _instructionText = Trim(F_Line.City) & ", " & Trim(F_Line.State) & ", " & Trim(F_Line.Zip) & ", " & Trim(F_Line.Phone)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            If (Len(Trim(F_Line.City) & Trim(F_Line.State) & _
                Trim(F_Line.Zip) & Trim(F_Line.Phone))) > 0 Then
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "PATIENTCSZ" Then
            _instructionText = Trim(F_Line.City) & ", " & Trim(F_Line.State) & ", " & Trim(F_Line.Zip)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            If (Len(Trim(F_Line.City) & Trim(F_Line.State) & _
                Trim(F_Line.Zip))) > 0 Then
                Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
                Result = True
            End If
        ElseIf CPS.INFO = "PATIENTBIRTH" Then
            ' A custom FORMAT is tried first and MM/dd/yyyy is used if Format throws; a blank
            ' FORMAT goes straight to MM/dd/yyyy.
            If CPS.FORMAT.Trim.Length > 0 Then
                Try
                    _instructionText = CPS.TEXT & Format(F_Line.BirthDate, CPS.FORMAT)
                Catch ex As Exception
                    _instructionText = CPS.TEXT & Format(F_Line.BirthDate, "MM/dd/yyyy")
                End Try
            Else
                _instructionText = CPS.TEXT & Format(F_Line.BirthDate, "MM/dd/yyyy")
            End If
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PATIENTPHONE" Then
            _instructionText = CPS.TEXT & Trim(F_Line.Phone)
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "PATIENT_GENDER" Then
            ' Gender uses header caps and, like the fill date, an absolute LOC_Y and the uncloned
            ' StringFormat.
            _instructionText = CPS.TEXT & F_Line.Gender.Trim
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Top_Hdr_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, CPS.LOC_Y, alignment, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "ROOMBED" Then
            _instructionText = CPS.TEXT & F_Line.Location.Trim
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "HD_GROUP" Then
            ' The group comes from M_Line1 rather than the patient line and is appended to TEXT.
            _instructionText = CPS.TEXT & M_Line1.HD_Group
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "HD_YESNO" Then
            ' Any value other than N, including a blank, prints Yes.
            If M_Line1.HD_Group <> "N" Then
                _instructionText = "Yes"
            Else
                _instructionText = "No"
            End If
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        ElseIf CPS.INFO = "DRUGNAME" Or CPS.INFO = "MEDFONT" Then
            _instructionText = "1-" & M_PRN_Line.RX_Name
            ' Med_Prefix selects the prefix: QTY gives 1-, TAG gives (A), and any other value
            ' gives none. So RX_Name Aspirin prints as 1-Aspirin, (A)Aspirin or Aspirin.
            If Config.Std.Med_Prefix = "QTY" Then
                _instructionText = "1-" & M_PRN_Line.RX_Name
            ElseIf Config.Std.Med_Prefix = "TAG" Then
                _instructionText = "(A)" & M_PRN_Line.RX_Name
            Else
                _instructionText = M_PRN_Line.RX_Name
            End If
            _instructionText = Reformat_According_to_Caps(_instructionText, Config.Std.Blister_Caps)
            Print_Information(G, _instructionText, printfont, CPS.LOC_X, Ypos + CPS.LOC_Y, alignment.Clone, CPS.FORMAT, "EN")
            Result = True
        End If
        ' An INFO code not listed, or listed only for another section, leaves Result False.
        Return Result
    End Function

End Class
