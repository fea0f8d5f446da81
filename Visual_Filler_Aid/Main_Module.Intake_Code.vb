Imports System.Data.OleDb
Imports System.Math
Partial Module Main_Module
    ''' <summary>
    ''' Manage the complex definition of the intake (It is separated by
    ''' Semicolon. Each intake has the same pattern and are specific by
    ''' ## separtators. Examples "2.5##SPC0102##EVEN##MTH10##(SU)" meaning
    ''' 2.5 pill a 2Spc that takes EVEN Days
    ''' 3 on October on any SUnday
    ''' </summary>
    ''' <param name="Intake_Code">code to be analysed</param>
    ''' <param name="start_print_Date">Starting date</param>
    ''' <param name="NbDays">number of days </param>
    ''' <param name="Rx_StartDate">Rx Start Date to manage Dates out of range</param>
    ''' <param name="Rx_End_Date">Rx Ending date to manage date out of the limits</param>
    ''' <param name="RX_HoldUntilDate">Rx Hold until date to manage
    ''' the pills hold until a specific date</param>
    ''' <param name="Profile">name of the profile to show what type of profile
    ''' is being dealt with</param>
    ''' <param name="Instr">Instruction set by the interface file or in Profile</param>
    Public Function Manage_Intake_Code(ByVal Intake_Code As String,
                                       ByVal start_print_Date As Date,
                                       ByVal NbDays As Integer,
                                       ByVal Rx_StartDate As Date,
                                       ByVal Rx_End_Date As Date,
                                       ByVal RX_HoldUntilDate As Date,
                                       ByVal Profile As String,
                                       ByVal Instr As String) As Boolean
        'Intake code has to be analysed as follows:
        'It can be a simple quantity like Qty = "10" ; meaning 10 each day - Loop can break there
        'It can be a simple qty with different days (SU,MO, TU, WE, TH, FR)
        'It can simple every odd or even day starting with first date of Rx_start date
        'Meaning : If Rx_start Date is 1/12/2009- 10 will be down on 1/12/2009 and missing on 2/12/2009
        'Or Specific Dates like 21/11/2009 24/11/2009 - meaning 10 pills on those dates specifics.
        'This is the most complex one as the program has to evaluate if they are within Ranges
        ' 1. Out of range
        ' 2. Not perfect days (different week (SU,MO,TU ...) or Even / Odd days
        ' 3. or outside Dates of the current print range
        'They can be week(s) of both selection (SU,MO, TU, WE, TH, FR) and also Even or Odd days
        'Some meds/ Ingredients can contain many weeks - In this case all days will be added
        'List_SIG will contain the lables instruction for each action list
        Dim i, k, j As Integer
        Dim m As Integer
        Dim n As Integer
        Dim p As Integer
        Dim q As Integer
        Dim Results As Single
        ' Indexed by DayOfWeek, so only cells 0-6 are used.
        Dim Qty_Per_cell(8) As Single
        Dim Temp_Code As String
        Dim Temp_Qty As String
        Dim Split_Code() As String
        Dim SubSet() As String
        Dim NewDate As Date
        Dim Short_Intake_Code As String
        Dim SubSet_The_Day() As String
        Dim SIG_Base As String = ""
        Dim Temp_NewDate As String
        Short_Intake_Code = Intake_Code
        Results = 0
        'This part is used to initiate the pill by day table

        For j = 0 To 4
            ' Every loop runs 0 To Max_Days inclusive, so Pill_Days must be at least (4,
            ' Max_Days).
            For k = 0 To Max_Days
                Pill_Days(j, k) = 0
            Next
        Next
        ' SIG is cleared on every call, so it only describes the latest code.
        SIG.Clear()
        Temp_Code = ""
        p = Short_Intake_Code.IndexOf(";")
        ' Without ";" only the XXXX and PRN forms fill anything. Any other single value leaves the
        ' table at zero and still returns True.
        If p = -1 Then 'When no ";" character (alone amt)
            'Can be usefull after some other controls
            If Short_Intake_Code.StartsWith("XXXX") Then
                'This next box is using the Special Instructions (computer Generated Blistering
                For k = 0 To Max_Days
                    ' Only rows 0-3 are marked; the PRN row 4 stays zero.
                    For j = 0 To 3
                        Pill_Days(j, k) = Blink_Qty
                    Next
                Next
                SIG.Add("Special Instructions : " & Instr)
            End If
            ' The PRN test ignores case and surrounding spaces, unlike the XXXX test above.
            If Short_Intake_Code.ToUpper.Trim.StartsWith("PRN") Then
                ' PRN fills only the first NbDays columns of row 4.
                For k = 0 To NbDays - 1
                    Pill_Days(4, k) = Get_PRN_Qty_Int(Short_Intake_Code)
                Next
                SIG.Add("PRN Qty of " & Get_PRN_Qty_Int(Short_Intake_Code).ToString & " for " & NbDays.ToString & " cells")
            End If
        ElseIf p > 0 Then 'when ";" exist
            'Means that as seen before more than 1 dose of pills and need to be managed
            ' Need to add this to be sure that none has an invalid length
            SubSet = Split(Short_Intake_Code, ";", , vbBinaryCompare)
            ' Exactly four slots are required, one per time of day, with m indexing both the
            ' Pill_Days row and Wording_Intake_Time. Any other count gives False.
            If SubSet.Length <> 4 Then
                Short_Intake_Code = "XXXX"
                Results = -1
                GoTo Trim_Code
            End If
            For m = 0 To 3
                ' A slot can hold several "##" parts. Most branches clear row m before filling it,
                ' so a later part replaces the days an earlier one set. SIG still gets a line per
                ' part, and Temp_Code gets one entry per part.
                SubSet_The_Day = Split(SubSet(m), "##", , vbBinaryCompare)
                For jj = 0 To SubSet_The_Day.Length - 1
                    ' SubSet(m) is overwritten with the current part, so every IndexOf test below
                    ' looks at this part alone.
                    SubSet(m) = SubSet_The_Day(jj)
                    'Manage the number of Spc if existant
                    If SubSet(m).IndexOf("SPC") > 0 Then
                        p = SubSet(m).IndexOf("SPC")
                        Temp_Qty = SubSet(m).Substring(0, p)
                        ' CSng raises an exception on text that is not a number, and this is
                        ' outside any Try. With a quantity of 0, no schedule is built, but the
                        ' checks below still run on row m.
                        If CSng(Temp_Qty) > 0 Then
                            SIG_Base = Wording_Intake_Time(m) & "Qty = " & Temp_Qty.ToString & ", "
                            '------------
                            Try
                                ' The two characters after "SPC" are the interval in days; for
                                ' example, "2.5SPC02..." gives q = 2. Comparing q with "02"
                                ' converts the text to a number, so 2 matches "02". Intervals
                                ' without a wording line still drive the table.
                                q = CType(SubSet(m).Substring(p + 3, 2), Integer)
                                If q = "02" Then SIG_Base = SIG_Base & "Every Other Day Starting on "
                                If q = "03" Then SIG_Base = SIG_Base & "Every 3 Days Starting on "
                                If q = "04" Then SIG_Base = SIG_Base & "Every 4 Days Starting on "
                                If q = "05" Then SIG_Base = SIG_Base & "Every 5 Days Starting on "
                                If q = "06" Then SIG_Base = SIG_Base & "Every 6 Days Starting on "
                                If q = "07" Then SIG_Base = SIG_Base & "Every week Starting on "
                                If q = "08" Then SIG_Base = SIG_Base & "Every 8th Days Starting on "
                                If q = "09" Then SIG_Base = SIG_Base & "Every 9th Days Starting on "
                                If q = "10" Then SIG_Base = SIG_Base & "Every 10th Days Starting on "
                                If q = "11" Then SIG_Base = SIG_Base & "Every 11th Days Starting on "
                                If q = "12" Then SIG_Base = SIG_Base & "Every 12th Days Starting on "
                                If q = "13" Then SIG_Base = SIG_Base & "Every 13th Days Starting on "
                                If q = "14" Then SIG_Base = SIG_Base & "Every 2 weeks Starting on "
                                If q = "15" Then SIG_Base = SIG_Base & "Twice a month Starting on "
                                If q = "16" Then SIG_Base = SIG_Base & "Every 16 Days Starting on "
                                If q = "17" Then SIG_Base = SIG_Base & "Every 17 Days Starting on "
                                If q = "18" Then SIG_Base = SIG_Base & "Every 18 Days Starting on "
                                If q = "19" Then SIG_Base = SIG_Base & "Every 19 Days Starting on "
                                If q = "20" Then SIG_Base = SIG_Base & "Every 20 Days Starting on "
                                If q = "21" Then SIG_Base = SIG_Base & "Every 3 Weeks Starting on "
                                If q = "22" Then SIG_Base = SIG_Base & "Every 22 Days Starting on "
                                If q = "23" Then SIG_Base = SIG_Base & "Every 23 Days Starting on "
                                If q = "24" Then SIG_Base = SIG_Base & "Every 24 Days Starting on "
                                If q = "25" Then SIG_Base = SIG_Base & "Every 25 Days Starting on "
                                If q = "26" Then SIG_Base = SIG_Base & "Every 26 Days Starting on "
                                If q = "27" Then SIG_Base = SIG_Base & "Every 27 Days Starting on "
                                If q = "28" Then SIG_Base = SIG_Base & "Every 4 Weeks Starting on "
                                If q = "29" Then SIG_Base = SIG_Base & "Every 29 Days Starting on "
                                If q = "30" Then SIG_Base = SIG_Base & "Every 30 Days Starting on "
                                If q = "31" Then SIG_Base = SIG_Base & "Every 31 Days Starting on "
                                'Set the date for the first _ _/_ _/_ _ _ _
                            Catch ex As Exception
                                ' Failing here jumps past Trim_Code straight to the result. The
                                ' table and SIG keep whatever was filled so far.
                                Results = -1
                                GoTo Errr
                            End Try
                            Try
                                ' The start date is the six characters after the interval, which
                                ' is why the offset is p + 5: three for "SPC" plus two for the
                                ' interval.
                                NewDate = Cmn_NonSQL.REturn_Date(SubSet(m).Substring(p + 5, 6),
                                                                 #12/31/2099#)
                                'Dates have to be used instead
                                ' k is redefined to be the days betwen start print date and the newdate
                                k = CInt((NewDate - start_print_Date).TotalDays)
                                If k > NbDays Then
                                    'Meaning that the drug is not delivered and should be removed from the list
                                    Temp_Qty = "0"
                                End If
                            Catch ex As Exception
                                Results = -1
                                GoTo Errr
                            End Try

                            Dim bool_calc As Boolean = True
                            'beginning of the new bool date
                            For n = 0 To Max_Days
                                Pill_Days(m, n) = 0
                                If (start_print_Date.AddDays(n).Date >= NewDate.Date) Then
                                    'Added 2009-02-18 Needed to add only to the date of the NewDate
                                    If ((start_print_Date.AddDays(n).Date - start_print_Date.Date).TotalDays - k) Mod q = 0 Then
                                        ' Only the first marked date is added to the label. If no
                                        ' day in the 0..Max_Days window matches, this part adds no
                                        ' label line.
                                        If bool_calc = True Then
                                            SIG_Base = SIG_Base & Format(start_print_Date.AddDays(n).Date, "MMM dd, yyyy")
                                            bool_calc = False
                                            SIG.Add(SIG_Base)
                                        End If
                                        Pill_Days(m, n) = Temp_Qty
                                    End If
                                End If
                            Next
                        End If
                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date,
                                             NbDays, m)
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_Qty
                        End If
                        'Add the code for specific date booking
                        'the pill is taken only on specified days - even if every other days is taken
                    ElseIf SubSet(m).IndexOf("ODDS") > 0 Then
                        p = SubSet(m).IndexOf("ODDS")
                        Temp_NewDate = SubSet(m).Substring(0, p)
                        SIG.Add(Wording_Intake_Time(m) & "Odd Days - Qty = " & Temp_NewDate.ToString)
                        For k = 0 To Max_Days
                            Pill_Days(m, k) = 0
                            ' Odd is judged by the day of the month, not by alternation from the
                            ' start. The 31st and the 1st are both odd, so they give two doses in
                            ' a row.
                            If start_print_Date.AddDays(k).Day Mod 2 = 1 Then
                                Pill_Days(m, k) = Temp_NewDate
                            End If
                        Next
                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date,
                                             NbDays, m)
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_NewDate
                        End If
                        'Add the code for specific date booking
                        'the pill is taken only on specified days - even if every other days is taken
                    ElseIf SubSet(m).IndexOf("EVEN") > 0 Then
                        p = SubSet(m).IndexOf("EVEN")
                        Temp_NewDate = SubSet(m).Substring(0, p)
                        SIG.Add(Wording_Intake_Time(m) & "Even Days - Qty = " & Temp_NewDate)
                        For k = 0 To Max_Days
                            Pill_Days(m, k) = 0
                            ' Even follows the day of the month too. After a 31-day month, the
                            ' 30th is followed by the 2nd, so there is a three-day gap.
                            If start_print_Date.AddDays(k).Day Mod 2 = 0 Then
                                Pill_Days(m, k) = Temp_NewDate
                            End If
                        Next
                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date,
                                             NbDays, m)
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_NewDate
                        End If
                    ElseIf SubSet(m).IndexOf("MTH") > 0 Then

                            p = SubSet(m).IndexOf("MTH")
                            Temp_NewDate = SubSet(m).Substring(0, p)
                            ' The day of the month is read from one character after "MTH" up to
                            ' "DY". For example, "1MTH(15DY)" gives "15". The parentheses must
                            ' surround DY and follow MTH.
                            If SubSet(m).IndexOf("DY") > 0 Then
                                'Added code for custom MTH days (ex: Qty**MTH01(DY01);
                            i = SubSet(m).IndexOf("MTH")
                            p = SubSet(m).IndexOf("DY")
                            k = SubSet(m).IndexOf("(")
                            q = SubSet(m).IndexOf(")")
                            If k = -1 Or q = -1 Or k > p Or q < p Or k < i Or q < i Then
                                Results = -1
                                GoTo Errr
                            End If
                            For k = 0 To Max_Days
                                Pill_Days(m, k) = 0
                                ' The text is converted to a number for this comparison. If it is
                                ' not numeric, the exception is not caught here.
                                If start_print_Date.AddDays(k).Day = SubSet(m).Substring(i + 4, p - i - 4) Then
                                    Pill_Days(m, k) = Temp_NewDate
                                End If
                            Next
                            If CSng(Temp_NewDate) > 0 Then
                                SIG.Add(Wording_Intake_Time(m) & "Qty = " & Temp_NewDate.ToString & ", Every day #" & SubSet(m).Substring(i + 4, p - i - 4).ToString & " of the Month")
                            End If
                        Else
                            'This next one is a custom MTHQty**MTH##(SU)
                            i = SubSet(m).IndexOf("MTH")
                            k = SubSet(m).IndexOf("(")
                            q = SubSet(m).IndexOf(")")
                            If k = -1 Or q = -1 Or k < i Or q < i Then
                                Results = -1
                                GoTo Errr
                            End If
                            ' The weekday is the two characters just before the last one, so the
                            ' part must end with "(XX)". For example, "1MTH02(TU)" gives
                            ' occurrence 2 and Tuesday.
                            Dim Week_D As String = SubSet(m).Substring(SubSet(m).Length - 3, 2)
                            If CSng(Temp_NewDate) > 0 Then
                                SIG_Base = Wording_Intake_Time(m) & "Qty = " & Temp_NewDate.ToString & ", "
                                ' The occurrence digit sits four characters after the start of
                                ' "MTH". A non-digit raises an exception outside any Try.
                                p = CType(SubSet(m).Substring(i + 4, 1), Integer)
                                If p = "1" Then
                                    SIG_Base = SIG_Base & "Every First "
                                ElseIf p = "2" Then
                                    SIG_Base = SIG_Base & "Every Second "
                                ElseIf p = "3" Then
                                    SIG_Base = SIG_Base & "Every Third "
                                ElseIf p = "4" Then
                                    SIG_Base = SIG_Base & "Every Fourth "
                                ElseIf p = "5" Then
                                    SIG_Base = SIG_Base & "Every fifth "
                                End If
                            End If
                            If Week_D = "SA" Then
                                n = DayOfWeek.Saturday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & "Saturday of each Month"
                            ElseIf Week_D = "SU" Then
                                n = DayOfWeek.Sunday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & " Sunday of each Month"
                            ElseIf Week_D = "MO" Then
                                n = DayOfWeek.Monday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & " Monday of each Month"
                            ElseIf Week_D = "TU" Then
                                n = DayOfWeek.Tuesday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & " Tuesday of each Month"
                            ElseIf Week_D = "WE" Then
                                n = DayOfWeek.Wednesday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & " Wednesday of each Month"
                            ElseIf Week_D = "TH" Then
                                n = DayOfWeek.Thursday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & " Thursday of each Month"
                            ElseIf Week_D = "FR" Then
                                n = DayOfWeek.Friday
                                If CSng(Temp_NewDate) > 0 Then SIG_Base = SIG_Base & " Friday of each Month"
                            Else
                                Results = -1
                                GoTo Errr
                            End If
                            p = 0
                            For k = 0 To Max_Days
                                Pill_Days(m, k) = 0
                                'The objective here is to mark all the pills days that satisfies the conditions
                                'From Monday to Sunday and the Nth day and ##
                                If start_print_Date.AddDays(k).DayOfWeek = n Then
                                    ' (Day + 6) \ 7 is which occurrence of that weekday falls on
                                    ' this date: days 1-7 give 1, 8-14 give 2, 15-21 give 3, 22-28
                                    ' give 4 and 29-31 give 5. For example, the 16th gives 22 \ 7
                                    ' = 3, the third such weekday.
                                    If (start_print_Date.AddDays(k).Day + 6) \ 7 = SubSet(m).Substring(i + 4, 1) Then
                                        Pill_Days(m, k) = Temp_NewDate
                                    End If
                                End If
                            Next
                            If CSng(Temp_NewDate) > 0 Then SIG.Add(SIG_Base)
                        End If

                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date,
                                             NbDays, m)
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_NewDate
                        End If

                    ElseIf SubSet(m).IndexOf(Chapeau) > 0 Then 'meaning that specific dates will be applied
                        p = SubSet(m).IndexOf(Chapeau)
                        Temp_Qty = SubSet(m).Substring(0, p)
                        ' The format is qty^n:n:..., where each n is a 1-based column number, so 1
                        ' is the print start date. For example, "2^1:3" puts 2 in columns 0 and 2.
                        Split_Code = Split(SubSet(m).Substring(p + 1, Len(SubSet(m)) - p - 1), ":", , vbBinaryCompare)
                        For k = 0 To Max_Days
                            Pill_Days(m, k) = 0
                        Next
                        ' Only the first Max_Days + 1 entries are read, and any others are
                        ' ignored. An entry of 0 or below indexes outside the table, and the Catch
                        ' turns that into a failure.
                        For k = 0 To Math.Min((Split_Code.Length - 1), Max_Days)
                            Try
                                q = CType(Split_Code(k), Integer)
                                If q <= Max_Days Then
                                    Pill_Days(m, q - 1) = Temp_Qty
                                End If
                            Catch ex As Exception
                                Results = -1
                                GoTo Errr
                            End Try
                        Next
                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date,
                                             NbDays, m)
                        If CSng(Temp_Qty) > 0 Then
                            ' The dates are not spelled out here; the label relies on the
                            ' instruction text that follows.
                            SIG.Add(Wording_Intake_Time(m) & "Specific Dates from Interface File")
                            SIG.Add(Instr)
                        End If
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_Qty.ToString
                        End If
                    ElseIf SubSet(m).IndexOf("~") > 0 Then 'meaning that Custom dates
                        ' The format is qty~date:date:..., with each date read by
                        ' Cmn_NonSQL.REturn_Date.
                        Dim Cust_Days() As String = Split(SubSet(m).Substring(SubSet(m).IndexOf("~") + 1, SubSet(m).Length - SubSet(m).IndexOf("~") - 1), ":", , vbBinaryCompare)
                        Temp_Qty = SubSet(m).Substring(0, SubSet(m).IndexOf("~"))
                        For k = 0 To Max_Days
                            Pill_Days(m, k) = 0
                        Next
                        Dim CustDate As String = ""
                        For p = 0 To Cust_Days.Length - 1
                            Try
                                If Cmn_NonSQL.REturn_Date(Cust_Days(p), #12/31/2099#) >= start_print_Date Then
                                    ' q is the day offset from the print start. For example, a
                                    ' print start on the 1st and a date on the 5th give q = 4.
                                    q = DateDiff(DateInterval.Day, start_print_Date, Cmn_NonSQL.REturn_Date(Cust_Days(p), #12/31/2099#))
                                    CustDate = CustDate & Format(Cmn_NonSQL.REturn_Date(Cust_Days(p), #12/31/2099#), "MMM dd") & ","
                                    Pill_Days(m, q) = Temp_Qty
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date,
                                             NbDays, m)
                        If CSng(Temp_Qty) > 0 Then SIG.Add(Wording_Intake_Time(m) & "Custom Days.  Qty = " & Temp_Qty.ToString & "  Days = " & CustDate.TrimEnd(","c))
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_Qty.ToString
                        End If
                    ElseIf SubSet(m).IndexOf(")") > 0 And SubSet(m).IndexOf("MTH") <= 0 Then
                        'the pill is taken only on specified week days
                        'The problem with Specific days - The Every other day pill
                        'will see its Every other day dissapear.
                        'So Create once an Agreement is confirmed [AD HOC] set the code
                        'Initiate the day list with 0's every day or every other days
                        p = SubSet(m).IndexOf("(")
                        If p <= 0 Then
                            If SubSet(m) = "0" Then
                                For k = 0 To Max_Days
                                    Pill_Days(m, k) = 0
                                Next
                            End If
                        End If
                        Temp_Qty = SubSet(m).Substring(0, SubSet(m).IndexOf("("))
                        p = SubSet(m).IndexOf("(")
                        q = SubSet(m).IndexOf(")")
                        ' Qty_Per_cell is indexed by DayOfWeek, with Sunday = 0 through Saturday =
                        ' 6.
                        For k = 0 To 7
                            Qty_Per_cell(k) = 0
                        Next
                        If CSng(Temp_Qty) > 0 Then SIG_Base = Wording_Intake_Time(m) & "Qty = " & Temp_Qty & " on "
                        Do While q <> -1
                            Temp_NewDate = SubSet(m).Substring(p + 1, q - p - 1)
                            If UCase(Temp_NewDate) = "SU" Then
                                Qty_Per_cell(0) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then
                                    SIG_Base = SIG_Base & "Sun, "
                                End If
                            ElseIf UCase(Temp_NewDate) = "MO" Then
                                Qty_Per_cell(1) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then

                                    SIG_Base = SIG_Base & "Mon, "
                                End If
                            ElseIf UCase(Temp_NewDate) = "TU" Then
                                Qty_Per_cell(2) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then
                                    SIG_Base = SIG_Base & "Tue, "
                                End If
                            ElseIf UCase(Temp_NewDate) = "WE" Then
                                Qty_Per_cell(3) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then
                                    SIG_Base = SIG_Base & "Wed, "
                                End If
                            ElseIf UCase(Temp_NewDate) = "TH" Then
                                Qty_Per_cell(4) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then
                                    SIG_Base = SIG_Base & "Thu, "
                                End If
                            ElseIf UCase(Temp_NewDate) = "FR" Then
                                Qty_Per_cell(5) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then
                                    SIG_Base = SIG_Base & "Fri, "
                                End If
                            ElseIf UCase(Temp_NewDate) = "SA" Then
                                Qty_Per_cell(6) = Temp_Qty
                                If CSng(Temp_Qty) > 0 Then
                                    SIG_Base = SIG_Base & "Sat, "
                                End If
                            Else
                                Results = -1
                                GoTo Errr
                            End If

                            ' This cuts the part after the current ")" so the next "(..)" group is
                            ' read. The loop ends when no ")" remains.
                            SubSet(m) = SubSet(m).Substring(q + 1, Len(SubSet(m)) - q - 1)
                            p = SubSet(m).IndexOf("(")
                            q = SubSet(m).IndexOf(")")
                        Loop
                        ' This drops the trailing ", " left after the last weekday name.
                        If CSng(Temp_Qty) > 0 Then SIG.Add(SIG_Base.Trim.TrimEnd(","c))
                        For j = 0 To Max_Days
                            p = start_print_Date.AddDays(j).DayOfWeek
                            Pill_Days(m, j) = Qty_Per_cell(p)
                        Next
                        Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                             Rx_End_Date, start_print_Date, NbDays, m)
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & Temp_Qty.ToString
                        End If
                    Else 'Standard intake - Every day
                        ' Any part that matched no marker ends here. CSng raises an exception if
                        ' it is not a plain number.
                        If CSng(SubSet(m)) > 0 Then
                            ' Columns 0 through NbDays are filled, which is NbDays + 1 cells.
                            ' Later columns keep their earlier values.
                            For k = 0 To NbDays
                                Pill_Days(m, k) = SubSet(m)
                            Next
                            SIG.Add(Wording_Intake_Time(m) & "Qty = " & CType(SubSet(m), Single).ToString & ", Every Day")
                            Remove_Invalid_Dates(RX_HoldUntilDate, Rx_StartDate,
                                                 Rx_End_Date, start_print_Date,
                                                 NbDays, m)
                        End If
                        If Date_Ok(NbDays, m) = False Then
                            Temp_Code = Temp_Code & "0"
                        Else
                            Temp_Code = Temp_Code & SubSet(m)
                        End If
                    End If
                Next
                ' One ";" is added per slot, so the rebuilt code keeps four slots. For example,
                ' "1;0;0;0;" is trimmed below to "1;0;0;0".
                Temp_Code = Temp_Code & ";"
            Next
Trim_Code:
            While Temp_Code.EndsWith(";") = True
                Temp_Code = Temp_Code.Substring(0, Temp_Code.Length - 1)
            End While

            Short_Intake_Code = Temp_Code
        End If
' Results is the only success flag. Jumps here leave the table and SIG partly filled.
Errr:
        If Results = 0 Then
            Manage_Intake_Code = True
        Else
            Manage_Intake_Code = False
        End If
    End Function
    Function Special_Instructions() As Boolean
        ' This reads the table left by the last Manage_Intake_Code call. An XXXX code sets this
        ' cell along with every other cell in rows 0-3.
        Return (Pill_Days(0, 1) = Blink_Qty)
    End Function
End Module
