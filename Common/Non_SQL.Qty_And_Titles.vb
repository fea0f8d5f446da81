' Helpers on the partial Non_SQL class that turn coded text into values for dosing and display.
' eMAR_Med_Qty_Dans_Plage adds up the medication quantity due within a time window on one day. It
' reads a four-slot intake code and matches each dose code to the slot's administration time,
' taken from "|"-separated HHmm lists. Format_HOA normalizes lists of that kind to HH:mm.
' Get_Presc_Data finds a prescriber by ID, or parses a free-text name, matches it against the
' supplied list, and relies on Title_Index and Get_Initials for that parsing. The font-style,
' title and grid-title lookups stand alone, and every method works only from its arguments.
Imports System.Drawing
Imports System.Text.RegularExpressions
Partial Public Class Non_SQL
    Implements IDisposable

#Region " Functions "
    ''' <summary>
    ''' Returns the quantity due, summed over every dose whose slot time falls in the window on
    ''' Journee. It returns -1 if a window bound is not an HHmm time. For a well-formed code it
    ''' returns -99 when Journee's date is on or after Rx_End_Date (time included) and -98 when
    ''' Journee is before the start date. A code with no ';', or without exactly four non-empty
    ''' slots, yields 0. A malformed dose code returns the sum gathered so far.
    ''' </summary>
    Public Function eMAR_Med_Qty_Dans_Plage(ByVal Intake_Code As String, ByVal Journee As Date, ByVal Plage_Debut_C As String, ByVal Plage_Fin_C As String, ByVal Rx_StartDate As Date, ByVal Rx_End_Date As Date, _
                                               ByVal RX_HoldUntilDate As Date, ByVal AM_HOAC As String, ByVal PM_HOAC As String, ByVal SP_HOAC As String, ByVal HS_HOAC As String) As Single

        Dim RetVal As Single = 0.0
        Dim Call_Time As Date = Now
        Dim alphierarch As Integer
        Dim i, k, M, N, O, p, P2, frisetq, daysepfrise As Integer
        Dim TEMP, Freq, Unite, LeftTEMP As String
        Dim All_DayCodes() As String
        Dim Day_Numbers() As String
        Dim This_Freq_Day As Date
        Dim Hierarch() As String
        ' An empty start means midnight. An empty end is not defaulted, so it fails the parse
        ' below and the method returns -1.
        If Plage_Debut_C.Trim().Length = 0 Then Plage_Debut_C = "0000"
        Dim Plage_Debut, Plage_Fin, pam, ppm, psp, phs As Date
        Try
            Plage_Debut = Date.ParseExact(Plage_Debut_C, "HHmm", Nothing)
            Plage_Fin = Date.ParseExact(Plage_Fin_C, "HHmm", Nothing)
        Catch ex As Exception
            Return -1
        End Try
        ' Only a ';' past position 0 is processed, so a code that begins with ';' also yields 0.
        alphierarch = Intake_Code.IndexOf(";")
        If alphierarch = -1 Then 'c'est pas une prescri
            RetVal += 0
        ElseIf alphierarch > 0 Then 'c'est une prescri AM;PM;StP;HS
            Hierarch = Split(Intake_Code, ";")
            ' The four slots are AM, PM, StP and HS in that order, so k = 0..3 pairs with AM_HOAC,
            ' PM_HOAC, SP_HOAC and HS_HOAC.
            If Hierarch.Length <> 4 Then
                RetVal += 0
            Else
                If Hierarch(0) = "" Or Hierarch(1) = "" Or Hierarch(2) = "" Or Hierarch(3) = "" Then
                    RetVal += 0
                Else
                    For k = 0 To 3
                        ' A slot can hold several "##"-separated day codes. The M-th code uses the
                        ' M-th "|" entry of each HOAC list as its time.
                        All_DayCodes = Split(Hierarch(k), "##")
                        For M = 0 To All_DayCodes.Length - 1
                            ' A missing entry (index past the list) or a bad format falls back to
                            ' a fixed time of day: 08:30, 12:00, 16:00 or 20:00 by slot. Only
                            ' TimeOfDay is compared later, so the date part of these fallbacks
                            ' never matters.
                            Try
                                pam = Date.ParseExact(Split(AM_HOAC, "|")(M), "HHmm", Nothing)
                            Catch ex As Exception
                                pam = #9/27/2017 8:30:00 AM#
                            End Try
                            Try
                                ppm = Date.ParseExact(Split(PM_HOAC, "|")(M), "HHmm", Nothing)
                            Catch ex As Exception
                                ppm = #9/27/2017 12:00:00 PM#
                            End Try
                            Try
                                psp = Date.ParseExact(Split(SP_HOAC, "|")(M), "HHmm", Nothing)
                            Catch ex As Exception
                                psp = #9/27/2017 4:00:00 PM#
                            End Try
                            Try
                                phs = Date.ParseExact(Split(HS_HOAC, "|")(M), "HHmm", Nothing)
                            Catch ex As Exception
                                phs = #9/27/2017 8:00:00 PM#
                            End Try
                            ' The slot is overwritten with the current day code so that the
                            ' branches below read a single code. This is harmless because
                            ' All_DayCodes already holds the split.
                            Hierarch(k) = All_DayCodes(M)
                            ' Exit For leaves only the M loop. Each later k hits this same check
                            ' first, so the sentinel is still the final result. The end date is
                            ' checked before the start date, so -99 wins when both would apply.
                            If Journee.Date >= Rx_End_Date Then
                                RetVal = -99
                                Exit For
                            End If
                            If Journee < Rx_StartDate.Date Then
                                RetVal = -98
                                Exit For
                            End If
                            ' Both bounds are inclusive and compared as times of day only. With
                            ' window 0800-1200, AM at 08:30 and PM at 12:00 count but StP at 16:00
                            ' is skipped. The range does not wrap past midnight, so a start later
                            ' than the end excludes every time.
                            If k = 0 And (pam.TimeOfDay < Plage_Debut.TimeOfDay Or pam.TimeOfDay > Plage_Fin.TimeOfDay) Then
                                RetVal += 0.0
                            ElseIf k = 1 And (ppm.TimeOfDay < Plage_Debut.TimeOfDay Or ppm.TimeOfDay > Plage_Fin.TimeOfDay) Then
                                RetVal += 0.0
                            ElseIf k = 2 And (psp.TimeOfDay < Plage_Debut.TimeOfDay Or psp.TimeOfDay > Plage_Fin.TimeOfDay) Then
                                RetVal += 0.0
                            ElseIf k = 3 And (phs.TimeOfDay < Plage_Debut.TimeOfDay Or phs.TimeOfDay > Plage_Fin.TimeOfDay) Then
                                RetVal += 0.0
                            ElseIf Journee.Date < RX_HoldUntilDate.Date Then
                                RetVal += 0.0
                            Else
                                ' Each marker branch below tests IndexOf > 0, so a quantity must
                                ' come before its marker. The order of the branches decides which
                                ' marker wins when a code contains several.
                                If Hierarch(k).StartsWith(Type_PRN) Then 'PRN
                                    RetVal += 0.0
                                ElseIf Hierarch(k) = "XXXX" Then
                                    RetVal += 0.0
                                ElseIf Hierarch(k).IndexOf("SPC") > 0 Then 'SPECIFIC DATE
                                    ' The code looks like qty, "SPC", a two-digit day interval,
                                    ' then six characters that REturn_Date turns into the first
                                    ' dose date.
                                    alphierarch = Hierarch(k).IndexOf("SPC")
                                    LeftTEMP = Hierarch(k).Substring(0, alphierarch)
                                    Try
                                        Freq = Hierarch(k).Substring(alphierarch + 3, 2)
                                    Catch ex As Exception
                                        Return RetVal
                                    End Try
                                    Try
                                        ' A substring or date failure returns the partial sum.
                                        ' daysepfrise is negative once Journee is past the first
                                        ' date.
                                        This_Freq_Day = REturn_Date(Hierarch(k).Substring(alphierarch + 5, 6), #12/31/2099#)
                                        daysepfrise = CType((This_Freq_Day - Journee.Date).TotalDays, Integer)
                                    Catch ex As Exception
                                        Return RetVal
                                    End Try
                                    ' Take "1SPC03" with a first date six days before Journee:
                                    ' daysepfrise = -6, and -6 Mod 3 = 0, so 1 is added. One day
                                    ' later, -7 Mod 3 = -1, so nothing is added.
                                    If Journee.Date >= This_Freq_Day.Date AndAlso daysepfrise Mod CType(Freq, Integer) = 0 Then
                                        RetVal += CType(LeftTEMP, Single)
                                    End If
                                ElseIf Hierarch(k).IndexOf("ODDS") > 0 Then
                                    O = Hierarch(k).IndexOf("ODDS")
                                    ' The test uses the day of the month, so the 31st and the
                                    ' following 1st are both odd days.
                                    If Journee.Day Mod 2 = 1 Then
                                        TEMP = Hierarch(k).Substring(0, O)
                                        RetVal += CSng(TEMP)
                                    End If
                                ElseIf Hierarch(k).IndexOf("EVEN") > 0 Then
                                    O = Hierarch(k).IndexOf("EVEN")
                                    If Journee.Day Mod 2 = 0 Then
                                        TEMP = Hierarch(k).Substring(0, O)
                                        RetVal += CSng(TEMP)
                                    End If
                                ElseIf Hierarch(k).IndexOf("MTH") > 0 Then
                                    ' Monthly day form, "qty" & "MTH(" & day & "DY)".
                                    If Hierarch(k).IndexOf("DY") > 0 Then 'Dose jour par mois.
                                        i = Hierarch(k).IndexOf("MTH")
                                        O = Hierarch(k).IndexOf("DY")
                                        p = Hierarch(k).IndexOf("(")
                                        P2 = Hierarch(k).IndexOf(")")
                                        ' "(" must lie between MTH and DY, and ")" after DY. Any
                                        ' other layout returns the partial sum.
                                        If p = -1 Or P2 = -1 Or p > O Or P2 < O Or p < i Or P2 < i Then
                                            Return RetVal
                                        End If
                                        ' For "2MTH(15DY)", i = 1 and O = 7, so Substring(5, 2) =
                                        ' "15" and 2 is added on the 15th.
                                        If Journee.Day = CInt(Hierarch(k).Substring(i + 4, O - i - 4)) Then
                                            O = Hierarch(k).IndexOf("MTH")
                                            TEMP = Hierarch(k).Substring(0, O)
                                            RetVal += CSng(TEMP)
                                        End If
                                    Else 'Dose per arbitrary number of week MTH(SA)n
                                        ' The n-th weekday form, such as "1MTH(2SA)": one digit
                                        ' right after "MTH(" gives the week number, and the code
                                        ' ends with a weekday code plus one closing character.
                                        i = Hierarch(k).IndexOf("MTH")
                                        p = Hierarch(k).IndexOf("(")
                                        P2 = Hierarch(k).IndexOf(")")
                                        If p = -1 Or P2 = -1 Or p < i Or P2 < i Then
                                            Return RetVal
                                        End If
                                        ' The weekday code is taken as the two characters before
                                        ' the last one, wherever the parentheses are.
                                        Unite = Hierarch(k).Substring(Hierarch(k).Length - 3, 2)
                                        Freq = Hierarch(k).Substring(i + 4, 1)
                                        ' These numbers follow DayOfWeek (Sunday 0 to Saturday 6).
                                        ' The match is case-sensitive here, unlike the
                                        ' weekday-list branch below.
                                        If Unite = "SA" Then
                                            frisetq = 6
                                        ElseIf Unite = "SU" Then
                                            frisetq = 0
                                        ElseIf Unite = "MO" Then
                                            frisetq = 1
                                        ElseIf Unite = "TU" Then
                                            frisetq = 2
                                        ElseIf Unite = "WE" Then
                                            frisetq = 3
                                        ElseIf Unite = "TH" Then
                                            frisetq = 4
                                        ElseIf Unite = "FR" Then
                                            frisetq = 5
                                        Else
                                            Return RetVal
                                        End If
                                        ' (Day + 6) \ 7 gives the week of the month: 1 for days
                                        ' 1-7, 2 for days 8-14, up to 5. For "1MTH(2SA)", 1 is
                                        ' added on a Saturday falling on days 8-14. Digits above 5
                                        ' never match.
                                        If Journee.DayOfWeek = frisetq AndAlso ((Journee.Day + 6) \ 7) = CType(Hierarch(k).Substring(i + 4, 1), Double) Then
                                            O = Hierarch(k).IndexOf("MTH")
                                            TEMP = Hierarch(k).Substring(0, O)
                                            RetVal += CSng(TEMP)
                                        End If
                                    End If
                                ElseIf Hierarch(k).IndexOf("^"c) > 0 Then 'specific days of month
                                    ' Form "qty^d1:d2:...". For "1^1:15", 1 is added on the 1st
                                    ' and the 15th. A day listed twice adds twice. A non-integer
                                    ' entry returns the sum so far, including any match already
                                    ' added.
                                    alphierarch = Hierarch(k).IndexOf("^"c)
                                    TEMP = Hierarch(k).Substring(alphierarch + 1, Len(Hierarch(k)) - alphierarch - 1)
                                    Day_Numbers = Split(TEMP, ":")
                                    For O = 0 To Day_Numbers.Length - 1
                                        Try
                                            P2 = CType(Day_Numbers(O), Integer)
                                            If P2 = Journee.Day Then
                                                alphierarch = Hierarch(k).IndexOf("^"c)
                                                TEMP = Hierarch(k).Substring(0, alphierarch)
                                                RetVal += CSng(TEMP)
                                            End If
                                        Catch
                                            Return RetVal
                                        End Try
                                    Next
                                ElseIf Hierarch(k).IndexOf("~") > 0 Then 'specific dates in month
                                    ' Form "qty~date1:date2:...". Each entry goes through
                                    ' REturn_Date, and an entry that fails is skipped silently.
                                    Dim Datetab() As String = Split(Hierarch(k).Substring(Hierarch(k).IndexOf("~") + 1, Hierarch(k).Length - Hierarch(k).IndexOf("~") - 1), ":")
                                    For O = 0 To Datetab.Length - 1
                                        Try
                                            If REturn_Date(Datetab(O), #12/31/2099#) = Journee.Date Then
                                                TEMP = Hierarch(k).Substring(0, Hierarch(k).IndexOf("~"))
                                                RetVal += CSng(TEMP)
                                            End If
                                        Catch
                                        End Try
                                    Next
                                    'Dose per specific days of the week (s-m-M-T-W-T-F-S)
                                ElseIf Hierarch(k).IndexOf(")") > 0 And Hierarch(k).IndexOf("MTH") <= 0 Then
                                    ' The quantity is the text before the first "(", as in "1.5"
                                    ' in "1.5(MO)(TH)".
                                    O = Hierarch(k).IndexOf("(")
                                    If O > 0 Then
                                        TEMP = Hierarch(k).Substring(0, O)
                                    Else
                                        TEMP = Hierarch(k)
                                    End If
                                    O = Hierarch(k).IndexOf("(")
                                    p = Hierarch(k).IndexOf(")")
                                    ' D0 is indexed by DayOfWeek and stays 0 for days not listed.
                                    Dim D0(8) As Single
                                    For N = 0 To 7
                                        D0(N) = 0
                                    Next
                                    ' Each pass reads one "(XX)" day code. An unknown code returns
                                    ' the partial sum.
                                    While p <> -1
                                        Freq = Hierarch(k).Substring(O + 1, p - O - 1)
                                        If UCase(Freq) = "SU" Then
                                            ' The string quantity is converted to Single on
                                            ' assignment. A day listed twice is set again, not
                                            ' doubled.
                                            D0(0) = TEMP
                                        ElseIf UCase(Freq) = "MO" Then
                                            D0(1) = TEMP
                                        ElseIf UCase(Freq) = "TU" Then
                                            D0(2) = TEMP
                                        ElseIf UCase(Freq) = "WE" Then
                                            D0(3) = TEMP
                                        ElseIf UCase(Freq) = "TH" Then
                                            D0(4) = TEMP
                                        ElseIf UCase(Freq) = "FR" Then
                                            D0(5) = TEMP
                                        ElseIf UCase(Freq) = "SA" Then
                                            D0(6) = TEMP
                                        Else
                                            Return RetVal
                                        End If
                                        ' Cutting the text after ")" lets the next IndexOf calls
                                        ' find the next pair.
                                        Hierarch(k) = Hierarch(k).Substring(p + 1, Len(Hierarch(k)) - p - 1)
                                        O = Hierarch(k).IndexOf("(")
                                        p = Hierarch(k).IndexOf(")")
                                    End While
                                    ' For "1.5(MO)(TH)" on a Thursday, D0(1) and D0(4) are 1.5 and
                                    ' DayOfWeek is 4, so 1.5 is added.
                                    RetVal += D0(Journee.DayOfWeek)
                                Else
                                    ' A code with no marker is a plain quantity, such as "2",
                                    ' added every day that passes the checks above.
                                    RetVal += CType(Hierarch(k), Single)
                                End If
                            End If
                        Next
                    Next k
                End If
            End If
        End If
        eMAR_Med_Qty_Dans_Plage = RetVal
    End Function
    ''' <summary>
    ''' Only single exact values are named. A combination such as 3 (Bold plus Italic), or
    ''' Strikeout, returns "".
    ''' </summary>
    Public Function Get_FontStyle_Name_From_No(ByVal StyleNo As Integer) As String
        Dim RetVal As String = ""
        If StyleNo = FontStyle.Regular Then
            RetVal = "Regular"
        ElseIf StyleNo = FontStyle.Bold Then
            RetVal = "Bold"
        ElseIf StyleNo = FontStyle.Italic Then
            RetVal = "Italic"
        ElseIf StyleNo = FontStyle.Underline Then
            RetVal = "Underline"
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' Only "REGULAR" is compared case-insensitively. "Bold" in mixed case returns 0, and so does
    ''' any unknown name, which equals FontStyle.Regular.
    ''' </summary>
    Public Function Get_FontStyle_No_From_Name(ByVal StyleName As String) As Integer
        Dim RetVal As Integer = 0
        If StyleName.ToString.ToUpper = "REGULAR" Then
            RetVal = FontStyle.Regular
        ElseIf StyleName = "BOLD" Then
            RetVal = FontStyle.Bold
        ElseIf StyleName = "ITALIC" Then
            RetVal = FontStyle.Italic
        ElseIf StyleName = "UNDERLINE" Then
            RetVal = FontStyle.Underline
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' Splits Name on . - space , _ ; and returns the uppercased first letter of each piece.
    ''' </summary>
    Public Function Get_Initials(ByVal Name As String) As String
        'Version 011204 
        Dim SP() As String
        Dim i As Integer
        Dim ret As String = ""
        Dim All_SP As New List(Of String)
        Dim Expres() As String = {".", "-", " ", ",", "_", ";"}
        ' A name of at most one non-blank character is returned uppercased as given, untrimmed.
        If Name.Trim.Length <= 1 Then
            Get_Initials = Name.ToUpper : Exit Function
        End If
        All_SP.Add(Name)
' After any split the list has changed under both loops, so GoTo restarts the scan. It stops once
' no piece contains any separator, which must happen because each split removes separators.
again:  While True
            For i = 0 To Expres.Length - 1
                For S = 0 To All_SP.Count - 1
                    SP = Split(All_SP(S), Expres(i))
                    If SP.Length > 1 Then
                        ' The piece is replaced in place by its parts, so the words keep their
                        ' order.
                        All_SP.RemoveAt(S)
                        For M = 0 To SP.Length - 1
                            All_SP.Insert(S + M, SP(M))
                        Next
                        GoTo again
                    End If
                Next
            Next
            Exit While
        End While
        ' A single piece of up to two characters is returned whole ("jo" gives "JO"). A longer one
        ' gives just its first letter.
        If All_SP.Count = 1 Then
            If All_SP(0).Trim.Length <= 2 Then Return All_SP(0).ToUpper
            Return All_SP(0).Substring(0, 1).ToUpper
        End If
        ' "jean-paul smith" gives "JPS". Empty pieces left by doubled separators are skipped.
        For S = 0 To All_SP.Count - 1
            If All_SP(S).Trim.Length > 0 Then ret += All_SP(S).Substring(0, 1).ToUpper
        Next
        Return ret
    End Function
    ''' <summary>
    ''' Which picks the title column (L, M, D, P, R or S) of the first entry whose Field_Name equals
    ''' Field.
    ''' </summary>
    Public Function Get_Title(ByVal Field_Titles As List(Of Field_Titles_Struc), ByVal Which As Char, ByVal Field As String) As String
        For i = 0 To Field_Titles.Count - 1
            If Field_Titles(i).Field_Name = Field Then
                Select Case Which
                    Case "L"c
                        Return Field_Titles(i).Label_Title
                    Case "M"c
                        Return Field_Titles(i).MAR_MOR_Title
                    Case "D"c
                        Return Field_Titles(i).MDC_MVR_Title
                    Case "P"c
                        Return Field_Titles(i).POS_Title
                    Case "R"c
                        Return Field_Titles(i).RXLIST_Profile_Title
                    Case "S"c
                        Return Field_Titles(i).SNList_Title
                    ' N, O and Q have no column, so like unknown letters they reach the message
                    ' box and the search goes on. Field itself is returned when no title is
                    ' returned.
                    Case "N"c
                    Case "O"c
                    Case "Q"c
                End Select
                MsgBox("Wrong Call :" & Which)
            End If
        Next
        Return Field
    End Function
    ''' <summary>
    ''' Converts each "|"-separated time, written "HH:mm" or "HHmm", to "HH:mm", and puts
    ''' Default_HOA in place of any entry that fails to parse.
    ''' </summary>
    Public Function Format_HOA(ByVal In_HOA As String, ByVal Default_HOA As String) As String
        Dim Ret As String = ""
        ' With default "08:00", "0830|12:00|x" becomes "08:30|12:00|08:00".
        For Each SP2 As String In Split(In_HOA, "|")
            If SP2.Contains(":") Then
                Try
                    Ret &= Format(Date.ParseExact(SP2, "HH:mm", Nothing), "HH:mm")
                Catch ex As Exception
                    Ret &= Default_HOA
                End Try
            Else
                Try
                    Ret &= Format(Date.ParseExact(SP2, "HHmm", Nothing), "HH:mm")
                Catch ex As Exception
                    Ret &= Default_HOA
                End Try
            End If
            Ret &= "|"
        Next
        ' TrimEnd drops every trailing '|'. With an empty Default_HOA, trailing failed entries
        ' therefore vanish: "0830|bad" gives "08:30".
        Return Ret.TrimEnd("|"c)
    End Function
    ''' <summary>
    ''' Returns the Label_Title of the first matching field, or "" when none matches. Get_Title
    ''' returns Field in that case instead.
    ''' </summary>
    Public Function Get_Grid_Title(ByVal Field_Titles As List(Of Field_Titles_Struc), ByVal Field As String) As String
        For i = 0 To Field_Titles.Count - 1
            If Field_Titles(i).Field_Name = Field Then Return Field_Titles(i).Label_Title
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Where Title starts a word of Name, or -1, as IndexOf answers: the "DRA " that ends the first
    ''' name in "SANDRA JONES" is no title.
    ''' </summary>
    Public Shared Function Title_Index(ByVal Name As String, ByVal Title As String) As Integer
        ' The match is case-sensitive, which is why Get_Presc_Data uppercases Name first. Escape
        ' makes any dot in Title literal.
        Dim Found As Match = Regex.Match(Name, "\b" & Regex.Escape(Title))
        Return If(Found.Success, Found.Index, -1)
    End Function
    ''' <summary>
    ''' Returns prescriber data, taken from Presc_List by ID or else parsed from Name and matched to
    ''' exactly one list entry by first and last name.
    ''' </summary>
    Public Function Get_Presc_Data(ByVal ID As Integer, ByVal Name As String, ByVal Presc_List As List(Of Non_SQL.Prescribers_Struc),
                                   Optional ByVal Presc_Form As Integer = 0) As Prescriber_Info_Struc
        Dim RetVal As New Prescriber_Info_Struc
        ' The full and original names keep the caller's text. Presc_ID -1 marks no list match, and
        ' Valid_Info stays True unless the name cannot be split.
        RetVal.Prescriber_Adr1 = "" : RetVal.Prescriber_Adr2 = "" : RetVal.Prescriber_City = "" : RetVal.Prescriber_eMail = ""
        RetVal.Prescriber_Fax = "" : RetVal.Prescriber_MI = "" : RetVal.Prescriber_FirstName = ""
        RetVal.Prescriber_FullName = Name
        RetVal.Prescriber_LastName = "" : RetVal.Original_Full_Name = Name : RetVal.Prescriber_Phone = "" : RetVal.Prescriber_State = ""
        RetVal.Prescriber_Title = 0 : RetVal.Prescriber_Zip = "" : RetVal.Presc_ID = -1 : RetVal.Valid_Info = True
        Dim Done As Boolean = False

        If ID >= 0 Then
            ' The scan does not stop, so the last entry with a repeated ID wins. The middle
            ' initial is always blank on this path.
            For i = 0 To Presc_List.Count - 1
                If Presc_List(i).Presc_ID = ID Then
                    Done = True
                    RetVal.Prescriber_Adr1 = Presc_List(i).Prescriber_Adr1
                    RetVal.Prescriber_Adr2 = Presc_List(i).Prescriber_Adr2
                    RetVal.Prescriber_City = Presc_List(i).Prescriber_City
                    RetVal.Prescriber_eMail = Presc_List(i).Prescriber_eMail
                    RetVal.Prescriber_Fax = Presc_List(i).Prescriber_Fax
                    RetVal.Prescriber_FirstName = Presc_List(i).Prescriber_FirstName
                    RetVal.Prescriber_MI = ""
                    RetVal.Prescriber_LastName = Presc_List(i).Prescriber_LastName
                    RetVal.Prescriber_Phone = Presc_List(i).Prescriber_Phone
                    RetVal.Prescriber_State = Presc_List(i).Prescriber_State
                    RetVal.Prescriber_Title = Presc_List(i).Prescriber_Title
                    RetVal.Prescriber_Zip = Presc_List(i).Prescriber_Zip
                    RetVal.Presc_ID = Presc_List(i).Presc_ID
                    RetVal.Prescriber_FullName = Format_Prescriber(RetVal, Presc_Form)
                End If
            Next
        End If
        ' Reached when ID is negative or no entry has that ID.
        If Done = False Then
            Name = Name.ToUpper

            ' A doctor marker within the first three characters gives code 3, and one found later
            ' gives code 4. The later checks require an index above 0, so a marker at the very
            ' start is not seen by them. The order makes a doctor marker outrank PHD or MD.
            If Name.IndexOf("DR.") >= 0 And Name.IndexOf("DR.") <= 2 Then
                RetVal.Prescriber_Title = 3
            ElseIf Title_Index(Name, "DR ") >= 0 And Title_Index(Name, "DR ") <= 2 Then
                RetVal.Prescriber_Title = 3
            ElseIf Title_Index(Name, "DRA ") >= 0 And Title_Index(Name, "DRA ") <= 2 Then
                RetVal.Prescriber_Title = 3
            ElseIf Name.IndexOf("DOCTOR") >= 0 And Name.IndexOf("DOCTOR") <= 2 Then
                RetVal.Prescriber_Title = 3
            ElseIf Name.IndexOf("DR.") > 0 Then
                RetVal.Prescriber_Title = 4
            ElseIf Title_Index(Name, "DR ") > 0 Then
                RetVal.Prescriber_Title = 4
            ElseIf Title_Index(Name, "DRA ") > 0 Then
                RetVal.Prescriber_Title = 4
            ElseIf Name.IndexOf("DOCTOR") > 0 Then
                RetVal.Prescriber_Title = 4
            ElseIf Name.IndexOf("PHD") > 0 Then
                RetVal.Prescriber_Title = 6
            ElseIf Name.IndexOf("PH.D") > 0 Then
                RetVal.Prescriber_Title = 6
            ElseIf Name.IndexOf(" MD") > 0 Or Name.IndexOf(" MD.") > 0 Then
                RetVal.Prescriber_Title = 5
            ElseIf Name.IndexOf("MR.") > 0 Then
                RetVal.Prescriber_Title = 1
            ElseIf Name.IndexOf("MRS.") > 0 Then
                RetVal.Prescriber_Title = 2
            ElseIf Name.IndexOf("N.P.") > 0 Then
                RetVal.Prescriber_Title = 7
            End If
            ' Title and suffix markers are cut from the name. MR. and MRS. are left in.
            Name = Name.Replace("DR.", "")
            Name = Regex.Replace(Name, "\bDR ", "")
            Name = Regex.Replace(Name, "\bDRA ", "")
            Name = Name.Replace("DOCTOR", "")
            Name = Name.Replace("PHD", "")
            Name = Name.Replace("PH.D", "")
            Name = Name.Replace("N.P.", "")
            Name = Name.Replace("JR.", "")
            Name = Name.Replace("SR.", "")
            Name = Name.Replace(" MD.", "")
            Name = Name.Replace(" MD ", "")
            Name = Name.Replace(" MD", "")
            ' Collapsing double spaces keeps the split on " " below from producing empty words.
            While Name.IndexOf("  ") >= 0
                Name = Name.Replace("  ", " ")
            End While
            ' Leading and trailing dots are stripped, leaving at least one character.
            While Name.StartsWith(".") And Name.Length >= 2
                Name = Name.Substring(1, Name.Length - 1)
            End While
            While Name.EndsWith(".") And Name.Length >= 2
                Name = Name.Substring(0, Name.Length - 1)
            End While
            Name = Name.Trim

            ' Comma form "LAST, FIRST [MI]". A third comma part is ignored.
            Dim Separator() As String = Split(Name, ",")
            If Separator.Length = 2 Or Separator.Length = 3 Then
                RetVal.Prescriber_LastName = Separator(0).Trim
                Dim SP As String() = Split(Separator(1).Trim, " ")
                ' "SMITH, JOHN A" gives last SMITH, first JOHN and MI A (no dot added here). Any
                ' other word count keeps the whole part as the first name.
                If SP.Length = 2 Then
                    If SP(1).Trim.Length > 0 Then
                        RetVal.Prescriber_FirstName = SP(0).Trim
                        RetVal.Prescriber_MI = SP(1).Trim
                    Else
                        RetVal.Prescriber_FirstName = Separator(1).Trim
                    End If
                Else
                    RetVal.Prescriber_FirstName = Separator(1).Trim
                End If
                RetVal.Prescriber_FullName = Format_Prescriber(RetVal, Presc_Form)
            Else
                ' Space form: one word is the last name, two are first and last, three add a
                ' middle initial.
                Separator = Split(Name, " ")
                If Separator.Length = 1 Then
                    RetVal.Prescriber_LastName = Separator(0).Trim
                    RetVal.Prescriber_FullName = Format_Prescriber(RetVal, Presc_Form)
                ElseIf Separator.Length = 2 Then
                    RetVal.Prescriber_LastName = Separator(1).Trim
                    RetVal.Prescriber_FirstName = Separator(0).Trim
                    RetVal.Prescriber_FullName = Format_Prescriber(RetVal, Presc_Form)
                ElseIf Separator.Length = 3 Then
                    RetVal.Prescriber_LastName = Separator(2).Trim
                    RetVal.Prescriber_FirstName = Separator(0).Trim
                    ' For "JOHN ALBERT SMITH", Get_Initials("ALBERT") gives "A", so the MI is
                    ' "A.".
                    RetVal.Prescriber_MI = Get_Initials(Separator(1)).Trim.ToUpper & "."
                    RetVal.Prescriber_FullName = Format_Prescriber(RetVal, Presc_Form)
                Else
                    ' Four or more words mark the result invalid. The full name then stays as the
                    ' caller's text.
                    RetVal.Valid_Info = False
                End If
            End If
            ' The names must match exactly, and case counts, while the parsed names are uppercase.
            ' Data is copied only when exactly one entry matches, so two "SMITH, JOHN" rows leave
            ' the parsed values and ID -1.
            If RetVal.Valid_Info Then
                Dim DD As Integer = 0
                Dim index As Integer = -1
                For i = 0 To Presc_List.Count - 1
                    If Presc_List(i).Prescriber_LastName = RetVal.Prescriber_LastName And Presc_List(i).Prescriber_FirstName = RetVal.Prescriber_FirstName Then
                        DD += 1
                        index = i
                    End If
                Next
                If DD = 1 Then
                    RetVal.Prescriber_Adr1 = Presc_List(index).Prescriber_Adr1
                    RetVal.Prescriber_Adr2 = Presc_List(index).Prescriber_Adr2
                    RetVal.Prescriber_City = Presc_List(index).Prescriber_City
                    RetVal.Prescriber_eMail = Presc_List(index).Prescriber_eMail
                    RetVal.Prescriber_Fax = Presc_List(index).Prescriber_Fax
                    RetVal.Prescriber_FirstName = Presc_List(index).Prescriber_FirstName
                    RetVal.Prescriber_LastName = Presc_List(index).Prescriber_LastName
                    RetVal.Prescriber_Phone = Presc_List(index).Prescriber_Phone
                    RetVal.Prescriber_State = Presc_List(index).Prescriber_State
                    RetVal.Prescriber_Title = Presc_List(index).Prescriber_Title
                    RetVal.Prescriber_Zip = Presc_List(index).Prescriber_Zip
                    RetVal.Presc_ID = Presc_List(index).Presc_ID
                    ' The list entry's data replaces the parsed middle initial, so it is cleared
                    ' before formatting.
                    RetVal.Prescriber_MI = ""
                    RetVal.Prescriber_FullName = Format_Prescriber(RetVal, Presc_Form)
                End If
            End If
        End If

        Return RetVal
    End Function
#End Region

    ''' <summary>
    ''' Dispose frees nothing itself; it only tells the GC to skip finalizing this instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

End Class
