' Edits the table that maps a SIG text to an intake code, and keeps a copy of that table in
' memory. An intake code holds quantity and schedule for four daily slots (morning, noon, evening,
' bedtime) as four ';'-separated parts, or it is a single PRN or XXXX entry. Show_Intake_Info and
' the four Show_*_Intake_Time methods parse a code into the checked list boxes, quantity spinners
' and date controls. Each user change reaches Set_buttons through a handler; Set_buttons validates
' and colours the controls and, when no error is found, rebuilds the code through Set_Intake_code.
' SIG_Convert_List caches the SIG_CONVERT table for the search box, while OK and Delete write to
' that table and reload the cache. Handlers are detached at the start of every Set_buttons pass
' and reattached at its end, so values set during a pass do not start another pass.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Pabo
Imports Common.SQL_Cls
Imports MySql.Data.MySqlClient
Imports System.Threading
Imports Main_Module
Public Class Intake_Code_To_SIG
    Dim AM_Custom_dates() As Date = New Date(0) {}
    ''' <summary>
    ''' Custom dates for the morning slot. They are filled from the text after '~' when a code is
    ''' shown and toggled by clicks on MonthCalendar_AM. Set_Intake_code sorts them and writes them
    ''' as yyMMdd, and Selected_Date looks them up to highlight calendar days. The PM, SP and HS
    ''' lists below do the same for the noon, evening and bedtime slots.
    ''' </summary>
    Dim Selected_Dates_AM As New List(Of Date)
    Dim Selected_Dates_PM As New List(Of Date)
    Dim Selected_Dates_SP As New List(Of Date)
    Dim Selected_Dates_HS As New List(Of Date)
    Dim Selected_Dates_Hold As New List(Of Date)
    Dim Count As Integer
    Dim SIG_Convert As RefIntCode_Struc
    ''' <summary>
    ''' In-memory copy of every SIG_CONVERT row, refilled by Load_SIG_Convert_List. The search list
    ''' matches against Message, which holds the SIG column. A double-click copies Return_Code and
    ''' Drug_Form of the matching entry into the form.
    ''' </summary>
    Dim SIG_Convert_List As New List(Of RefIntCode_Struc)
    ''' <summary>
    ''' True only after a search entry has been loaded by double-click. Set_buttons shows
    ''' Delete_Button from it, and any edit of the search text or a delete sets it back to False.
    ''' </summary>
    Dim SIG_Loaded As Boolean = False
    Dim Passes As Integer
    ''' <summary>
    ''' Last code built by Set_Intake_code: "PRN" plus the quantity, "XXXX", or four ';'-joined slot
    ''' parts. Each build starts it as "N/A" and ends by copying it into Int_Code.Text.
    ''' </summary>
    Public Intake_Time As String

    ''' <summary>
    ''' Weekday markers stored in codes. Each one is the first two letters of a DayOfWeek name in
    ''' upper case, inside brackets. Because of this, Set_Intake_code can build the MTH(nXX) weekday
    ''' token from DayOfWeek.ToString, and the Show methods turn "XX" back into a weekday by
    ''' comparing against these constants.
    ''' </summary>
    Private Const Mon_Abbrev As String = "(MO)"
    Private Const Tue_Abbrev As String = "(TU)"
    Private Const Wed_Abbrev As String = "(WE)"
    Private Const Thu_Abbrev As String = "(TH)"
    Private Const Fri_Abbrev As String = "(FR)"
    Private Const Sat_Abbrev As String = "(SA)"
    Private Const Sun_Abbrev As String = "(SU)"
    Private Const Sun_Full As String = "Sunday"
    Private Const Mon_Full As String = "Monday"
    Private Const Tue_Full As String = "Tuesday"
    Private Const Wed_Full As String = "Wednesday"
    Private Const Thu_Full As String = "Thursday"
    Private Const Fri_Full As String = "Friday"
    Private Const Sat_Full As String = "Saturday"
    ''' <summary>
    ''' Item indexes in each of the four checked list boxes. Pattern choices take 0 to 7 and single
    ''' weekdays take 8 to 14. Set_buttons relies on this split: when the lowest checked index is
    ''' below 8, that item may not be combined with any other.
    ''' </summary>
    Public Const Chk_EveryDay As Integer = 0
    Public Const Chk_Ev_Oth_Day As Integer = 1
    Public Const Chk_Ev_xx_days As Integer = 2
    Public Const Chk_Mth_1 As Integer = 3
    Public Const Chk_Mth_2 As Integer = 4
    Public Const Chk_Odd As Integer = 5
    Public Const Chk_Even As Integer = 6
    Public Const Chk_Custom As Integer = 7
    Public Const Chk_Sun As Integer = 8
    Public Const Chk_Mon As Integer = 9
    Public Const Chk_Tue As Integer = 10
    Public Const Chk_Wed As Integer = 11
    Public Const Chk_Thu As Integer = 12
    Public Const Chk_Fri As Integer = 13
    Public Const Chk_Sat As Integer = 14
    ''' <summary>
    ''' Index of the last list item, so the clearing loops run 0 To 14 and cover all fifteen items.
    ''' </summary>
    Public Const Nb_Possible_Times As Integer = 14

    '################################################################################################################################################################################
    '################################################################################################################################################################################
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                LOAD/SHOW INFO                                                                                                      ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '################################################################################################################################################################################
    '################################################################################################################################################################################
    Public Sub Show_Intake_Info()
        ' The code is split before any control is touched. Setting the checkboxes and spinners
        ' below can fire handlers that run Set_buttons, and Set_buttons may overwrite
        ' Int_Code.Text, but the parts already split here are not affected.
        Dim SIG_Times() As String = Split(Int_Code.Text, ";")

        ' The first part always goes to the morning slot. A PRN or XXXX code is a single part, so
        ' only this call sees it.
        Show_AM_Intake_Time(SIG_Times(0))
        ' With any count other than four, the noon, evening and bedtime controls are cleared.
        If SIG_Times.Length = 4 Then  ' we might have just 1 part ie one code will be used for all times
            Show_PM_Intake_Time(SIG_Times(1))
            Show_SP_Intake_Time(SIG_Times(2))
            Show_HS_Intake_Time(SIG_Times(3))
        Else
            Show_PM_Intake_Time("0")
            Show_SP_Intake_Time("0")
            Show_HS_Intake_Time("0")
        End If
        ' Runs once after all four slots are filled, so validation and the rebuilt code see the
        ' complete set.
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Parses one slot code into the morning controls after resetting them. PRN and XXXX switch to
    ''' those modes, and a plain number means every day. Otherwise the keywords SPC, ODDS, EVEN, MTH
    ''' and '~' are tested in that order, each counting only when at least one character (the
    ''' quantity) comes before it. Each pattern branch cuts Int_Time down to the text before its
    ''' keyword, and the shared tail turns that remainder into AM_Qty.
    ''' </summary>
    Public Sub Show_AM_Intake_Time(ByVal Int_Time As String)
        Dim Selected As String
        Dim i As Integer
        Dim istart As Integer
        Dim L_length As Integer
        Dim d As Integer
        Dim v As Integer


        ' Clears all fifteen items. The branches below then check exactly one pattern item, or one
        ' item per weekday marker found.
        For i = 0 To Nb_Possible_Times
            AM_ListBox.SetItemChecked(i, False)
        Next
        ' Defaults before parsing: an interval of 3 days for Every xx days, a quantity of 0, and
        ' the date picker, calendar and PRN quantity hidden until a branch needs them.
        AM_xxdays.Value = 3
        AM_Qty.Value = 0
        DT_Am.Visible = False
        MonthCalendar_AM.Visible = False
        PRN_Qty.Visible = False
        ' A PRN code takes only this path. Show_PRN reads the number after the three letters;
        ' Int_Time is not numeric at the tail, so AM_Qty is set to 0.
        If Int_Time.StartsWith("PRN") Then
            Special_Instr_Check.Checked = False
            Show_PRN(Int_Time)
        ElseIf Int_Time.StartsWith("XXXX") Then
            ' XXXX marks special instructions. No times are checked, and the tail leaves AM_Qty at
            ' 0 because "XXXX" is not numeric.
            Special_Instr_Check.Checked = True
            PRN_Check.Checked = False
        Else
            PRN_Check.Checked = False
            Special_Instr_Check.Checked = False

            ' A bare number such as "2" means that quantity every day. "0" leaves every item
            ' unchecked, which is how an unused slot is stored.
            If IsNumeric(Int_Time) Then
                If CSng(Int_Time) <> 0 Then
                    AM_ListBox.SetItemChecked(Chk_EveryDay, True)
                End If
            ElseIf Int_Time.IndexOf("SPC") > 0 Then     ' Specific Date Intake
                ' Example: "1SPC03" followed by six date digits. i is 1, the two characters after
                ' SPC give the interval 3, and the next six are the start date passed to
                ' REturn_Date. Int_Time becomes "1" for the quantity. An interval of "02" is read
                ' as Every other day instead of Every xx days.
                i = Int_Time.IndexOf("SPC")
                If (Int_Time.Substring(i + 3, 2) = "02") Then   ' Since 2011 SPC day created by mistake should be SPC02 followed by Date
                    AM_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                    DT_Am.Visible = True
                    DT_Am.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, i)
                Else
                    ' The two-digit interval goes straight into the spinner, so "03" gives 3 and
                    ' "10" gives 10.
                    AM_xxdays.Value = CDec(Int_Time.Substring(i + 3, 2))
                    AM_xxdays.Visible = True
                    AM_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                    DT_Am.Visible = True
                    DT_Am.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, i)
                End If
            ElseIf Int_Time.IndexOf("ODDS") > 0 Then ' Ex every ODD days ODDS
                ' ODDS and EVEN carry no date: the quantity is whatever comes before the keyword,
                ' so "1.5ODDS" gives 1.5 on odd days.
                i = Int_Time.IndexOf("ODDS")
                AM_ListBox.SetItemChecked(Chk_Odd, True)
                Int_Time = Int_Time.Substring(0, i)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then ' Ex every EVEN days
                i = Int_Time.IndexOf("EVEN")
                AM_ListBox.SetItemChecked(Chk_Even, True)
                Int_Time = Int_Time.Substring(0, i)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                ' Set_Intake_code writes MTH in two forms: MTH(<day>DY) for a fixed day of the
                ' month, and MTH(<n><XX>) for the n-th weekday. The presence of DY selects the
                ' first form.
                If Int_Time.IndexOf("DY") > 0 Then
                    ' Format is MTH<day>DY
                    AM_ListBox.SetItemChecked(Chk_Mth_1, True)
                    i = Int_Time.IndexOf("MTH")
                    istart = Int_Time.IndexOf("DY")
                    ' Example "1MTH(15DY)": i is 1 and DY starts at 7, so the day text starts at
                    ' i+4 and is 7-1-4 = 2 characters long, giving "15". DT_Am becomes the 15th of
                    ' the current month, and Set_buttons shows that day as the repeating one.
                    DT_Am.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + Int_Time.Substring(i + 4, istart - i - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
                Else
                    ' Format is MTH1(TU)
                    i = Int_Time.IndexOf("MTH")
                    ' The weekday letters sit just before the closing bracket. In "1MTH(2TU)" the
                    ' two characters at Length-3 are "TU", rebuilt here as "(TU)" to compare with
                    ' the constants.
                    Selected = "(" + Int_Time.Substring(Int_Time.Length - 3, 2) + ")"
                    If Selected = Sat_Abbrev Then
                        v = DayOfWeek.Saturday
                    ElseIf Selected = Sun_Abbrev Then
                        v = DayOfWeek.Sunday
                    ElseIf Selected = Mon_Abbrev Then
                        v = DayOfWeek.Monday
                    ElseIf Selected = Tue_Abbrev Then
                        v = DayOfWeek.Tuesday
                    ElseIf Selected = Wed_Abbrev Then
                        v = DayOfWeek.Wednesday
                    ElseIf Selected = Thu_Abbrev Then
                        v = DayOfWeek.Thursday
                    ElseIf Selected = Fri_Abbrev Then
                        v = DayOfWeek.Friday
                    End If
                    ' identify the date of the month where Day of week = Selected day Number and i'th occurence  ( ex Day = DayOfWeek.Tuesday , occurence = 2 )
                    Dim j As Integer = 0

                    ' Moves DT_Am through days 1 to 28 of the current month and stops at the n-th
                    ' day matching the weekday, where n is the digit at i+4. Every weekday occurs
                    ' four times in 28 days, so n from 1 to 4 is always found; a larger digit
                    ' leaves DT_Am on day 28.
                    For d = 1 To 28
                        DT_Am.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + d.ToString.PadLeft(2, "0"), #12/31/2099#)

                        'We   have just 4 weeks.  if 5 weeks have to be considered,   In this case accept day

                        If DT_Am.Value.DayOfWeek = v Then
                            j = j + 1
                            If j = CDbl(Int_Time.Substring(i + 4, 1)) Then
                                Exit For
                            End If
                        End If
                    Next d
                    ' Checked after the loop, so the item is set whatever day the loop stopped on.
                    AM_ListBox.SetItemChecked(Chk_Mth_2, True)

                End If
                DT_Am.Visible = True
                ' i is found again because the DY form also uses it. Both forms then keep only the
                ' quantity before MTH.
                i = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, i)
            ElseIf Int_Time.IndexOf("~") > 0 Then
                AM_ListBox.SetItemChecked(Chk_Custom, True)
                ' Custom codes are "<qty>~" followed by dates joined with ':'. Only dates from
                ' today on are kept, so the calendar's list holds none of the code's past dates.
                Selected_Dates_AM.Clear()
                Dim Custom_dates() As String = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
                Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
                For i = 0 To Custom_dates.Length - 1
                    If REturn_Date(Custom_dates(i), #12/31/2099#).Date >= Today.Date Then
                        Selected_Dates_AM.Add(REturn_Date(Custom_dates(i), #12/31/2099#))
                    End If
                Next
                ' When the code had dates but all of them were past, a date two days back is added
                ' so the list is not empty. Set_buttons then reports no missing custom date, and
                ' Set_Intake_code writes that date on the next build.
                If Custom_dates.Length > 0 And Selected_Dates_AM.Count = 0 Then
                    Selected_Dates_AM.Add(Today.AddDays(-2))
                End If
            Else
                ' Weekday codes look like "<qty>(MO)(WE)". The text before the first bracket is
                ' the quantity and the rest holds the markers. A failed conversion is swallowed,
                ' leaving AM_Qty at 0 and Int_Time unchanged.
                If Int_Time.Contains(Mon_Abbrev) Or _
                   Int_Time.Contains(Tue_Abbrev) Or _
                   Int_Time.Contains(Wed_Abbrev) Or _
                   Int_Time.Contains(Thu_Abbrev) Or _
                   Int_Time.Contains(Fri_Abbrev) Or _
                   Int_Time.Contains(Sat_Abbrev) Or _
                   Int_Time.Contains(Sun_Abbrev) Then
                    Try
                        L_length = Int_Time.IndexOf("(")
                        AM_Qty.Value = CDec(CSng(Int_Time.Substring(0, L_length)))
                        Int_Time = Int_Time.Substring(L_length, Int_Time.Length - L_length)
                    Catch ex As Exception
                    End Try
                End If
                ' Each marker found checks its item and is removed from Int_Time. Each marker is
                ' tested on its own, so the order of these tests does not matter.
                If Int_Time.Contains(Mon_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Mon, True)
                    Int_Time = Int_Time.Replace(Mon_Abbrev, "")
                End If
                If Int_Time.Contains(Tue_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Tue, True)
                    Int_Time = Int_Time.Replace(Tue_Abbrev, "")
                End If
                If Int_Time.Contains(Wed_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Wed, True)
                    Int_Time = Int_Time.Replace(Wed_Abbrev, "")
                End If
                If Int_Time.Contains(Thu_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Thu, True)
                    Int_Time = Int_Time.Replace(Thu_Abbrev, "")
                End If
                If Int_Time.Contains(Fri_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Fri, True)
                    Int_Time = Int_Time.Replace(Fri_Abbrev, "")
                End If
                If Int_Time.Contains(Sat_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Sat, True)
                    Int_Time = Int_Time.Replace(Sat_Abbrev, "")
                End If
                If Int_Time.Contains(Sun_Abbrev) Then
                    AM_ListBox.SetItemChecked(Chk_Sun, True)
                    Int_Time = Int_Time.Replace(Sun_Abbrev, "")
                End If
                ' The quantity was already read from before the bracket, so Int_Time is replaced
                ' by AM_Qty's value as text and the shared tail sets the same number again.
                Int_Time = AM_Qty.Value
            End If
        End If
        ' Shared tail: the remainder left by each branch is the quantity. "0", an empty remainder
        ' or non-numeric text all give 0, which is also how PRN and XXXX leave the spinner. A
        ' value the spinner refuses falls to 0 through the Catch.
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                AM_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                AM_Qty.Value = 0
            End Try
        Else
            AM_Qty.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Same parsing as Show_AM_Intake_Time, but into the noon controls, PM_xxdays and
    ''' Selected_Dates_PM. PRN and XXXX are skipped, so the controls stay cleared. Each custom date
    ''' is converted inside a Try, so a date whose conversion throws is left out and the rest are
    ''' still read.
    ''' </summary>
    Public Sub Show_PM_Intake_Time(ByVal Int_Time As String)
        Dim i As Integer
        Dim Selected As String
        Dim istart As Integer
        Dim L_length As Integer
        Dim d As Integer
        Dim v As Integer


        For i = 0 To Nb_Possible_Times
            Noon_ListBox.SetItemChecked(i, False)
        Next
        PM_xxdays.Value = 3
        Noon_Qty.Value = 0
        DT_Noon.Visible = False
        MonthCalendar_PM.Visible = False
        ' Only the morning slot can hold PRN or XXXX, because Show_Intake_Info passes "0" to this
        ' method whenever the code has fewer or more than four parts.
        If Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX") Then
            ' Shall not happen. done only when PM = AM
        ElseIf IsNumeric(Int_Time) Then
            If CSng(Int_Time) <> 0 Then
                Noon_ListBox.SetItemChecked(Chk_EveryDay, True)
            End If
        ElseIf Int_Time.IndexOf("SPC") > 0 Then
            i = Int_Time.IndexOf("SPC")
            If (Int_Time.Substring(i + 3, 2) = "02") Then   ' Since 2011 SPC day created by mistake should be SPC02 followed by Date
                Noon_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                DT_Noon.Visible = True
                DT_Noon.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                Int_Time = Int_Time.Substring(0, i)
            Else
                PM_xxdays.Value = CDec(Int_Time.Substring(i + 3, 2))
                PM_xxdays.Visible = True
                Noon_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                DT_Noon.Visible = True
                DT_Noon.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                Int_Time = Int_Time.Substring(0, i)
            End If
        ElseIf Int_Time.IndexOf("ODDS") > 0 Then ' Ex every ODD days ODDS
            i = Int_Time.IndexOf("ODDS")
            Noon_ListBox.SetItemChecked(Chk_Odd, True)
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("EVEN") > 0 Then ' Ex every EVEN days
            i = Int_Time.IndexOf("EVEN")
            Noon_ListBox.SetItemChecked(Chk_Even, True)
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("MTH") > 0 Then
            If Int_Time.IndexOf("DY") > 0 Then
                ' Format is MTH<day>DY
                Noon_ListBox.SetItemChecked(Chk_Mth_1, True)
                i = Int_Time.IndexOf("MTH")
                istart = Int_Time.IndexOf("DY")
                DT_Noon.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + Int_Time.Substring(i + 4, istart - i - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
            Else
                ' Format is MTH1(TU)
                i = Int_Time.IndexOf("MTH")
                Selected = "(" + Int_Time.Substring(Int_Time.Length - 3, 2) + ")"
                If Selected = Sat_Abbrev Then
                    v = DayOfWeek.Saturday
                ElseIf Selected = Sun_Abbrev Then
                    v = DayOfWeek.Sunday
                ElseIf Selected = Mon_Abbrev Then
                    v = DayOfWeek.Monday
                ElseIf Selected = Tue_Abbrev Then
                    v = DayOfWeek.Tuesday
                ElseIf Selected = Wed_Abbrev Then
                    v = DayOfWeek.Wednesday
                ElseIf Selected = Thu_Abbrev Then
                    v = DayOfWeek.Thursday
                ElseIf Selected = Fri_Abbrev Then
                    v = DayOfWeek.Friday
                End If
                ' identify the date of the month where Day of week = Selected day Number and i'th occurence  ( ex Day = DayOfWeek.Tuesday , occurence = 2 )
                Dim j As Integer = 0

                For d = 1 To 28
                    DT_Noon.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + d.ToString.PadLeft(2, "0"), #12/31/2099#)
                    If DT_Noon.Value.DayOfWeek = v Then
                        j = j + 1
                        If j = CDbl(Int_Time.Substring(i + 4, 1)) Then
                            Exit For
                        End If
                    End If
                Next d
                Noon_ListBox.SetItemChecked(Chk_Mth_2, True)

            End If
            DT_Noon.Visible = True
            i = Int_Time.IndexOf("MTH")
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("~") > 0 Then
            Noon_ListBox.SetItemChecked(Chk_Custom, True)
            Selected_Dates_PM.Clear()
            Dim Custom_dates() As String = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
            Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
            For i = 0 To Custom_dates.Length - 1
                Try
                    If REturn_Date(Custom_dates(i), #12/31/2099#).Date >= Today.Date Then
                        Selected_Dates_PM.Add(REturn_Date(Custom_dates(i), #12/31/2099#))
                    End If

                Catch ex As Exception

                End Try
            Next
            If Custom_dates.Length > 0 And Selected_Dates_PM.Count = 0 Then
                Selected_Dates_PM.Add(Today.AddDays(-2))
            End If
        Else
            If Int_Time.Contains(Mon_Abbrev) Or _
               Int_Time.Contains(Tue_Abbrev) Or _
               Int_Time.Contains(Wed_Abbrev) Or _
               Int_Time.Contains(Thu_Abbrev) Or _
               Int_Time.Contains(Fri_Abbrev) Or _
               Int_Time.Contains(Sat_Abbrev) Or _
               Int_Time.Contains(Sun_Abbrev) Then
                Try
                    L_length = Int_Time.IndexOf("(")
                    Noon_Qty.Value = CDec(CSng(Int_Time.Substring(0, L_length)))
                    Int_Time = Int_Time.Substring(L_length, Int_Time.Length - L_length)
                Catch ex As Exception
                End Try
            End If
            If Int_Time.Contains(Mon_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Mon, True)
                Int_Time = Int_Time.Replace(Mon_Abbrev, "")
            End If
            If Int_Time.Contains(Tue_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Tue, True)
                Int_Time = Int_Time.Replace(Tue_Abbrev, "")
            End If
            If Int_Time.Contains(Wed_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Wed, True)
                Int_Time = Int_Time.Replace(Wed_Abbrev, "")
            End If
            If Int_Time.Contains(Thu_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Thu, True)
                Int_Time = Int_Time.Replace(Thu_Abbrev, "")
            End If
            If Int_Time.Contains(Fri_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Fri, True)
                Int_Time = Int_Time.Replace(Fri_Abbrev, "")
            End If
            If Int_Time.Contains(Sat_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Sat, True)
                Int_Time = Int_Time.Replace(Sat_Abbrev, "")
            End If
            If Int_Time.Contains(Sun_Abbrev) Then
                Noon_ListBox.SetItemChecked(Chk_Sun, True)
                Int_Time = Int_Time.Replace(Sun_Abbrev, "")
            End If
            Int_Time = Noon_Qty.Value
        End If
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                Noon_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                Noon_Qty.Value = 0
            End Try
        Else
            Noon_Qty.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Same parsing for the evening controls, SP_xxdays and Selected_Dates_SP, with the same Try
    ''' around each custom date.
    ''' </summary>
    Public Sub Show_SP_Intake_Time(ByVal Int_Time As String)
        Dim istart As Integer
        Dim Selected As String
        Dim i As Integer
        Dim L_length As Integer
        Dim d As Integer
        Dim v As Integer

        For i = 0 To Nb_Possible_Times
            Ev_ListBox.SetItemChecked(i, False)
        Next
        SP_xxdays.Value = 3
        Ev_Qty.Value = 0
        DT_Ev.Visible = False
        MonthCalendar_SP.Visible = False
        If Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX") Then
            ' Shall not happen. done only when PM = AM
        ElseIf IsNumeric(Int_Time) Then
            If CSng(Int_Time) <> 0 Then
                Ev_ListBox.SetItemChecked(Chk_EveryDay, True)
            End If
        ElseIf Int_Time.IndexOf("SPC") > 0 Then
            i = Int_Time.IndexOf("SPC")
            If (Int_Time.Substring(i + 3, 2) = "02") Then   ' Since 2011 SPC day created by mistake should be SPC02 followed by Date
                Ev_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                DT_Ev.Visible = True
                DT_Ev.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                Int_Time = Int_Time.Substring(0, i)
            Else
                SP_xxdays.Value = CDec(Int_Time.Substring(i + 3, 2))
                SP_xxdays.Visible = True
                Ev_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                DT_Ev.Visible = True
                DT_Ev.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                Int_Time = Int_Time.Substring(0, i)
            End If
        ElseIf Int_Time.IndexOf("ODDS") > 0 Then ' Ex every ODD days ODDS
            i = Int_Time.IndexOf("ODDS")
            Ev_ListBox.SetItemChecked(Chk_Odd, True)
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("EVEN") > 0 Then ' Ex every EVEN days
            i = Int_Time.IndexOf("EVEN")
            Ev_ListBox.SetItemChecked(Chk_Even, True)
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("MTH") > 0 Then
            If Int_Time.IndexOf("DY") > 0 Then
                ' Format is MTH<day>DY
                Ev_ListBox.SetItemChecked(Chk_Mth_1, True)
                i = Int_Time.IndexOf("MTH")
                istart = Int_Time.IndexOf("DY")
                DT_Ev.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + Int_Time.Substring(i + 4, istart - i - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
            Else
                ' Format is MTH1(TU)
                i = Int_Time.IndexOf("MTH")
                Selected = "(" + Int_Time.Substring(Int_Time.Length - 3, 2) + ")"
                If Selected = Sat_Abbrev Then
                    v = DayOfWeek.Saturday
                ElseIf Selected = Sun_Abbrev Then
                    v = DayOfWeek.Sunday
                ElseIf Selected = Mon_Abbrev Then
                    v = DayOfWeek.Monday
                ElseIf Selected = Tue_Abbrev Then
                    v = DayOfWeek.Tuesday
                ElseIf Selected = Wed_Abbrev Then
                    v = DayOfWeek.Wednesday
                ElseIf Selected = Thu_Abbrev Then
                    v = DayOfWeek.Thursday
                ElseIf Selected = Fri_Abbrev Then
                    v = DayOfWeek.Friday
                End If
                ' identify the date of the month where Day of week = Selected day Number and i'th occurence  ( ex Day = DayOfWeek.Tuesday , occurence = 2 )
                Dim j As Integer = 0

                For d = 1 To 28
                    DT_Ev.Value = REturn_Date(Now.Year.ToString.Substring(2, 2) + Now.Month.ToString.PadLeft(2, "0") + d.ToString.PadLeft(2, "0"), #12/31/2099#)
                    'We   have just 4 weeks.  if 5 weeks have to be considered,   In this case accept day

                    If DT_Ev.Value.DayOfWeek = v Then
                        j = j + 1
                        If j = CDbl(Int_Time.Substring(i + 4, 1)) Then
                            Exit For
                        End If
                    End If
                Next d
                Ev_ListBox.SetItemChecked(Chk_Mth_2, True)

            End If
            DT_Ev.Visible = True
            i = Int_Time.IndexOf("MTH")
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("~") > 0 Then
            Ev_ListBox.SetItemChecked(Chk_Custom, True)
            Selected_Dates_SP.Clear()
            Dim Custom_dates() As String = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
            Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
            For i = 0 To Custom_dates.Length - 1
                Try
                    If REturn_Date(Custom_dates(i), #12/31/2099#).Date >= Today.Date Then
                        Selected_Dates_SP.Add(REturn_Date(Custom_dates(i), #12/31/2099#))
                    End If
                Catch ex As Exception

                End Try
            Next
            If Custom_dates.Length > 0 And Selected_Dates_SP.Count = 0 Then
                Selected_Dates_SP.Add(Today.AddDays(-2))
            End If
        Else
            If Int_Time.Contains(Mon_Abbrev) Or _
               Int_Time.Contains(Tue_Abbrev) Or _
               Int_Time.Contains(Wed_Abbrev) Or _
               Int_Time.Contains(Thu_Abbrev) Or _
               Int_Time.Contains(Fri_Abbrev) Or _
               Int_Time.Contains(Sat_Abbrev) Or _
               Int_Time.Contains(Sun_Abbrev) Then
                Try
                    L_length = Int_Time.IndexOf("(")
                    Ev_Qty.Value = CDec(CSng(Int_Time.Substring(0, L_length)))
                    Int_Time = Int_Time.Substring(L_length, Int_Time.Length - L_length)
                Catch ex As Exception
                End Try
            End If
            If Int_Time.Contains(Mon_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Mon, True)
                Int_Time = Int_Time.Replace(Mon_Abbrev, "")
            End If
            If Int_Time.Contains(Tue_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Tue, True)
                Int_Time = Int_Time.Replace(Tue_Abbrev, "")
            End If
            If Int_Time.Contains(Wed_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Wed, True)
                Int_Time = Int_Time.Replace(Wed_Abbrev, "")
            End If
            If Int_Time.Contains(Thu_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Thu, True)
                Int_Time = Int_Time.Replace(Thu_Abbrev, "")
            End If
            If Int_Time.Contains(Fri_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Fri, True)
                Int_Time = Int_Time.Replace(Fri_Abbrev, "")
            End If
            If Int_Time.Contains(Sat_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Sat, True)
                Int_Time = Int_Time.Replace(Sat_Abbrev, "")
            End If
            If Int_Time.Contains(Sun_Abbrev) Then
                Ev_ListBox.SetItemChecked(Chk_Sun, True)
                Int_Time = Int_Time.Replace(Sun_Abbrev, "")
            End If

            Int_Time = Ev_Qty.Value
        End If
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                Ev_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                Ev_Qty.Value = 0
            End Try
        Else
            Ev_Qty.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Same parsing for the bedtime controls, HS_xxdays and Selected_Dates_HS. Here the custom
    ''' dates are converted without a Try, and the weekday quantity goes through CDec alone.
    ''' </summary>
    Public Sub Show_HS_Intake_Time(ByVal Int_Time As String)
        Dim Selected As String
        Dim istart As Integer
        Dim i As Integer
        Dim L_length As Integer
        Dim d As Integer
        Dim v As Integer

        For i = 0 To Nb_Possible_Times
            Bed_ListBox.SetItemChecked(i, False)
        Next
        HS_xxdays.Value = 3
        Bed_Qty.Value = 0
        DT_Bed.Visible = False
        MonthCalendar_HS.Visible = False
        If Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX") Then
            ' Shall not happen. done only when PM = AM
        ElseIf IsNumeric(Int_Time) Then
            If CSng(Int_Time) <> 0 Then
                Bed_ListBox.SetItemChecked(Chk_EveryDay, True)
            End If
        ElseIf Int_Time.IndexOf("SPC") > 0 Then
            i = Int_Time.IndexOf("SPC")
            If (Int_Time.Substring(i + 3, 2) = "02") Then   ' Since 2011 SPC day created by mistake should be SPC02 followed by Date
                Bed_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                DT_Bed.Visible = True
                DT_Bed.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                Int_Time = Int_Time.Substring(0, i)
            Else
                HS_xxdays.Value = CDec(Int_Time.Substring(i + 3, 2))
                HS_xxdays.Visible = True
                Bed_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                DT_Bed.Visible = True
                DT_Bed.Value = REturn_Date(Int_Time.Substring(i + 5, 6), #12/31/2099#)
                Int_Time = Int_Time.Substring(0, i)
            End If
        ElseIf Int_Time.IndexOf("ODDS") > 0 Then ' Ex every ODD days ODDS
            i = Int_Time.IndexOf("ODDS")
            Bed_ListBox.SetItemChecked(Chk_Odd, True)
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("EVEN") > 0 Then ' Ex every EVEN days
            i = Int_Time.IndexOf("EVEN")
            Bed_ListBox.SetItemChecked(Chk_Even, True)
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("MTH") > 0 Then
            If Int_Time.IndexOf("DY") > 0 Then
                ' Format is MTH<day>DY
                Bed_ListBox.SetItemChecked(Chk_Mth_1, True)
                i = Int_Time.IndexOf("MTH")
                istart = Int_Time.IndexOf("DY")
                DT_Bed.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + Int_Time.Substring(i + 4, istart - i - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
            Else
                ' Format is MTH1(TU)
                i = Int_Time.IndexOf("MTH")
                Selected = "(" + Int_Time.Substring(Int_Time.Length - 3, 2) + ")"
                If Selected = Sat_Abbrev Then
                    v = DayOfWeek.Saturday
                ElseIf Selected = Sun_Abbrev Then
                    v = DayOfWeek.Sunday
                ElseIf Selected = Mon_Abbrev Then
                    v = DayOfWeek.Monday
                ElseIf Selected = Tue_Abbrev Then
                    v = DayOfWeek.Tuesday
                ElseIf Selected = Wed_Abbrev Then
                    v = DayOfWeek.Wednesday
                ElseIf Selected = Thu_Abbrev Then
                    v = DayOfWeek.Thursday
                ElseIf Selected = Fri_Abbrev Then
                    v = DayOfWeek.Friday
                End If
                ' identify the date of the month where Day of week = Selected day Number and i'th occurence  ( ex Day = DayOfWeek.Tuesday , occurence = 2 )
                Dim j As Integer = 0

                For d = 1 To 28
                    DT_Bed.Value = REturn_Date(Now.Year.ToString + Now.Month.ToString.PadLeft(2, "0") + d.ToString.PadLeft(2, "0"), #12/31/2099#)

                    'We   have just 4 weeks.  if 5 weeks have to be considered,   In this case accept day

                    If DT_Bed.Value.DayOfWeek = v Then
                        j = j + 1
                        If j = CDbl(Int_Time.Substring(i + 4, 1)) Then
                            Exit For
                        End If
                    End If
                Next d
                Bed_ListBox.SetItemChecked(Chk_Mth_2, True)

            End If
            DT_Bed.Visible = True
            i = Int_Time.IndexOf("MTH")
            Int_Time = Int_Time.Substring(0, i)
        ElseIf Int_Time.IndexOf("~") > 0 Then
            Bed_ListBox.SetItemChecked(Chk_Custom, True)
            Selected_Dates_HS.Clear()
            Dim Custom_dates() As String = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
            Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
            For i = 0 To Custom_dates.Length - 1
                If REturn_Date(Custom_dates(i), #12/31/2099#).Date >= Today.Date Then
                    Selected_Dates_HS.Add(REturn_Date(Custom_dates(i), #12/31/2099#))
                End If
            Next
            If Custom_dates.Length > 0 And Selected_Dates_HS.Count = 0 Then
                Selected_Dates_HS.Add(Today.AddDays(-2))
            End If
        Else
            If Int_Time.Contains(Mon_Abbrev) Or _
               Int_Time.Contains(Tue_Abbrev) Or _
               Int_Time.Contains(Wed_Abbrev) Or _
               Int_Time.Contains(Thu_Abbrev) Or _
               Int_Time.Contains(Fri_Abbrev) Or _
               Int_Time.Contains(Sat_Abbrev) Or _
               Int_Time.Contains(Sun_Abbrev) Then
                Try
                    L_length = Int_Time.IndexOf("(")
                    Bed_Qty.Value = CDec(Int_Time.Substring(0, L_length))
                    Int_Time = Int_Time.Substring(L_length, Int_Time.Length - L_length)
                Catch ex As Exception
                End Try
            End If
            If Int_Time.Contains(Mon_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Mon, True)
                Int_Time = Int_Time.Replace(Mon_Abbrev, "")
            End If
            If Int_Time.Contains(Tue_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Tue, True)
                Int_Time = Int_Time.Replace(Tue_Abbrev, "")
            End If
            If Int_Time.Contains(Wed_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Wed, True)
                Int_Time = Int_Time.Replace(Wed_Abbrev, "")
            End If
            If Int_Time.Contains(Thu_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Thu, True)
                Int_Time = Int_Time.Replace(Thu_Abbrev, "")
            End If
            If Int_Time.Contains(Fri_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Fri, True)
                Int_Time = Int_Time.Replace(Fri_Abbrev, "")
            End If
            If Int_Time.Contains(Sat_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Sat, True)
                Int_Time = Int_Time.Replace(Sat_Abbrev, "")
            End If
            If Int_Time.Contains(Sun_Abbrev) Then
                Bed_ListBox.SetItemChecked(Chk_Sun, True)
                Int_Time = Int_Time.Replace(Sun_Abbrev, "")
            End If
            Int_Time = Bed_Qty.Value
        End If
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                Bed_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                Bed_Qty.Value = 0
            End Try
        Else
            Bed_Qty.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Reads the PRN quantity from the text after the three letters. "PRN2" gives 2, while "PRN",
    ''' "PRN0" and any text CSng cannot convert give the default 1. The Set_buttons pass that
    ''' follows checks the quantity's fraction and that PRN is used alone.
    ''' </summary>
    Public Sub Show_PRN(ByVal Int_Time As String)
        Dim iVal As Single = -1

        PRN_Check.Checked = True
        PRN_Qty.Visible = True
        Try

            iVal = CSng(Int_Time.Substring(3, Int_Time.Length - 3))
            If iVal <= 0 Then
                PRN_Qty.Value = 1
            Else
                PRN_Qty.Value = iVal
            End If


        Catch ex As Exception
            PRN_Qty.Value = 1
        End Try
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Rebuilds the code from the controls; Set_buttons calls this only when Error_Info is empty.
    ''' PRN takes priority over special instructions. Otherwise each slot with a quantity above 0
    ''' becomes its quantity text followed by one token per checked item, in the ascending order
    ''' CheckedIndices returns. A slot with quantity 0 is written as "0" even if items are checked.
    ''' </summary>
    Public Sub Set_Intake_code()
        Intake_Time = "N/A"
        Dim AM_New_RefInt As String = "0"
        Dim PM_New_RefInt As String = "0"
        Dim SP_New_RefInt As String = "0"
        Dim HS_New_RefInt As String = "0"


        If PRN_Check.Checked Then
            ' A PRN quantity of 2 gives "PRN2", and Show_PRN reads the number back from position
            ' 3.
            Intake_Time = "PRN" & PRN_Qty.Value.ToString
        ElseIf Special_Instr_Check.Checked Then
            Intake_Time = "XXXX"
        Else
            If AM_Qty.Value > 0 Then
                AM_New_RefInt = AM_Qty.Value.ToString
                ' The morning loop tests each index with separate Ifs, while the other slots mix
                ' If and ElseIf chains. Each pass holds one checked index, so both forms append
                ' one token per checked item.
                For i As Integer = 0 To AM_ListBox.CheckedItems.Count - 1

                    If AM_ListBox.CheckedIndices(i) = Chk_Ev_Oth_Day Then
                        ' every other day : Qty SPC + 02 + (yy = -2) + MM + dd
                        AM_New_RefInt = AM_New_RefInt + "SPC02" + DT_Am.Value.Year.ToString.Substring(2, 2)
                        AM_New_RefInt = AM_New_RefInt + DT_Am.Value.Month.ToString.PadLeft(2, "0")
                        AM_New_RefInt = AM_New_RefInt + DT_Am.Value.Day.ToString.PadLeft(2, "0")
                    End If

                    If AM_ListBox.CheckedIndices(i) = Chk_Ev_xx_days Then
                        ' each X days : Qty SPC + Freq ( 02 days) + (yy = -2) + MM + dd
                        AM_New_RefInt = AM_New_RefInt + "SPC" + AM_xxdays.Value.ToString.PadLeft(2, "0") + DT_Am.Value.Year.ToString.Substring(2, 2)
                        AM_New_RefInt = AM_New_RefInt + DT_Am.Value.Month.ToString.PadLeft(2, "0")
                        AM_New_RefInt = AM_New_RefInt + DT_Am.Value.Day.ToString.PadLeft(2, "0")
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Odd Then
                        AM_New_RefInt = AM_New_RefInt + "ODDS"   ' ODD Days
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Even Then
                        AM_New_RefInt = AM_New_RefInt + "EVEN"   ' EVEN Days
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Mth_1 Then
                        ' Each month on day DT_Am.Value.Day : Qty + MTH + Day number + "day"
                        AM_New_RefInt = AM_New_RefInt + "MTH(" + DT_Am.Value.Day.ToString + "DY)"
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Mth_2 Then
                        ' Each same week day of each month (ex : Second Tuesday of Each month) : Qty + MTH + Occurence + "day"
                        Dim occurence As Integer = (DT_Am.Value.Day + 6) \ 7
                        AM_New_RefInt = AM_New_RefInt + "MTH(" + occurence.ToString + DT_Am.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) + ")"
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Sun Then
                        ' Qty + (SU)
                        AM_New_RefInt = AM_New_RefInt + Sun_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Mon Then
                        ' Qty + (MO)
                        AM_New_RefInt = AM_New_RefInt + Mon_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Tue Then
                        ' Qty + (TU)
                        AM_New_RefInt = AM_New_RefInt + Tue_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Wed Then
                        ' Qty + (WE)
                        AM_New_RefInt = AM_New_RefInt + Wed_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Thu Then
                        ' Qty + (TH)
                        AM_New_RefInt = AM_New_RefInt + Thu_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Fri Then
                        ' Qty + (FR)
                        AM_New_RefInt = AM_New_RefInt + Fri_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Sat Then
                        ' Qty + (SA)
                        AM_New_RefInt = AM_New_RefInt + Sat_Abbrev
                    End If
                    If AM_ListBox.CheckedIndices(i) = Chk_Custom Then
                        ' Specific dates
                        AM_New_RefInt = AM_New_RefInt + "~"
                        ' Dates are sorted so the code lists them in date order. Each is written
                        ' as yyMMdd followed by ':', and the last character is cut off afterwards
                        ' to drop the final ':'.
                        Selected_Dates_AM.Sort()
                        For p As Integer = 0 To Selected_Dates_AM.Count - 1
                            AM_New_RefInt = AM_New_RefInt + Format(Selected_Dates_AM(p).Date, "yyMMdd") + ":"
                        Next
                        ' Remove last :
                        AM_New_RefInt = AM_New_RefInt.Substring(0, AM_New_RefInt.Length - 1)
                    End If
                Next
            Else            ' Qty = 0
                ' A zero quantity drops every token for the slot, so a slot is stored either with
                ' a quantity or as "0".
                AM_New_RefInt = "0"
            End If

            If Noon_Qty.Value > 0 Then
                PM_New_RefInt = Noon_Qty.Value.ToString
                ' Same tokens as the morning slot, built from Noon_ListBox, DT_Noon, PM_xxdays and
                ' Selected_Dates_PM. The tests run in a different order, but each pass handles a
                ' single index and tokens follow CheckedIndices order, so the output has the same
                ' shape.
                For i As Integer = 0 To Noon_ListBox.CheckedItems.Count - 1
                    If Noon_ListBox.CheckedIndices(i) = Chk_Mth_1 Then
                        ' Each month on day DT_Noon.Value.Day : Qty + MTH + Day number + "day"
                        PM_New_RefInt = PM_New_RefInt + "MTH(" + DT_Noon.Value.Day.ToString + "DY)"
                    End If
                    If Noon_ListBox.CheckedIndices(i) = Chk_Ev_xx_days Then
                        ' each X days : Qty SPC + Freq ( 02 days) + (yy = -2) + MM + dd
                        PM_New_RefInt = PM_New_RefInt + "SPC" + PM_xxdays.Value.ToString.PadLeft(2, "0") + DT_Noon.Value.Year.ToString.Substring(2, 2)
                        PM_New_RefInt = PM_New_RefInt + DT_Noon.Value.Month.ToString.PadLeft(2, "0")
                        PM_New_RefInt = PM_New_RefInt + DT_Noon.Value.Day.ToString.PadLeft(2, "0")
                    End If
                    If Noon_ListBox.CheckedIndices(i) = Chk_Mth_2 Then
                        ' Each same week day of each month (ex : Second Tuesday of Each month) : Qty + MTH + Occurence + "day"
                        Dim occurence As Integer = (DT_Noon.Value.Day + 6) \ 7
                        PM_New_RefInt = PM_New_RefInt + "MTH(" + occurence.ToString + DT_Noon.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) + ")"
                    End If
                    If Noon_ListBox.CheckedIndices(i) = Chk_Odd Then
                        PM_New_RefInt = PM_New_RefInt + "ODDS"   ' ODD Days
                    End If
                    If Noon_ListBox.CheckedIndices(i) = Chk_Even Then
                        PM_New_RefInt = PM_New_RefInt + "EVEN"   ' EVEN Days
                    End If
                    If Noon_ListBox.CheckedIndices(i) = Chk_Ev_Oth_Day Then
                        ' every other day : Qty SPC + 02 + (yy = -2) + MM + dd
                        PM_New_RefInt = PM_New_RefInt + "SPC02" + DT_Noon.Value.Year.ToString.Substring(2, 2)
                        PM_New_RefInt = PM_New_RefInt + DT_Noon.Value.Month.ToString.PadLeft(2, "0")
                        PM_New_RefInt = PM_New_RefInt + DT_Noon.Value.Day.ToString.PadLeft(2, "0")

                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Sun Then
                        ' Qty + (SU)
                        PM_New_RefInt = PM_New_RefInt + Sun_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Mon Then
                        ' Qty + (MO)
                        PM_New_RefInt = PM_New_RefInt + Mon_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Tue Then
                        ' Qty + (TU)
                        PM_New_RefInt = PM_New_RefInt + Tue_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Wed Then
                        ' Qty + (WE)
                        PM_New_RefInt = PM_New_RefInt + Wed_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Thu Then
                        ' Qty + (TH)
                        PM_New_RefInt = PM_New_RefInt + Thu_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Fri Then
                        ' Qty + (FR)
                        PM_New_RefInt = PM_New_RefInt + Fri_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(i) = Chk_Sat Then
                        ' Qty + (SA)
                        PM_New_RefInt = PM_New_RefInt + Sat_Abbrev
                    End If
                    If Noon_ListBox.CheckedIndices(i) = Chk_Custom Then
                        PM_New_RefInt = PM_New_RefInt + "~"
                        Selected_Dates_PM.Sort()
                        For p As Integer = 0 To Selected_Dates_PM.Count - 1
                            PM_New_RefInt = PM_New_RefInt + Format(Selected_Dates_PM(p).Date, "yyMMdd") + ":"
                        Next
                        ' Remove last :
                        PM_New_RefInt = PM_New_RefInt.Substring(0, PM_New_RefInt.Length - 1)
                    End If
                Next
            Else
                PM_New_RefInt = "0"
            End If
            ' Evening slot: the same tokens from Ev_ListBox, DT_Ev, SP_xxdays and
            ' Selected_Dates_SP, tested in one ElseIf chain.
            If Ev_Qty.Value > 0 Then
                SP_New_RefInt = Ev_Qty.Value.ToString
                For i As Integer = 0 To Ev_ListBox.CheckedItems.Count - 1
                    If Ev_ListBox.CheckedIndices(i) = Chk_Mth_1 Then
                        ' Each month on day DT_Ev.Value.Day : Qty + MTH + Day number + "day"
                        SP_New_RefInt = SP_New_RefInt + "MTH(" + DT_Ev.Value.Day.ToString + "DY)"
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Ev_xx_days Then
                        ' each X days : Qty SPC + Freq ( 02 days) + (yy = -2) + MM + dd
                        SP_New_RefInt = SP_New_RefInt + "SPC" + SP_xxdays.Value.ToString.PadLeft(2, "0") + DT_Ev.Value.Year.ToString.Substring(2, 2)
                        SP_New_RefInt = SP_New_RefInt + DT_Ev.Value.Month.ToString.PadLeft(2, "0")
                        SP_New_RefInt = SP_New_RefInt + DT_Ev.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Mth_2 Then
                        ' Each same week day of each month (ex : Second Tuesday of Each month) : Qty + MTH + Occurence + "day"
                        Dim occurence As Integer = (DT_Ev.Value.Day + 6) \ 7
                        SP_New_RefInt = SP_New_RefInt + "MTH(" + occurence.ToString + DT_Ev.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) + ")"
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Ev_Oth_Day Then
                        ' every other day : Qty SPC + 02 + (yy = -2) + MM + dd
                        SP_New_RefInt = SP_New_RefInt + "SPC02" + DT_Ev.Value.Year.ToString.Substring(2, 2)
                        SP_New_RefInt = SP_New_RefInt + DT_Ev.Value.Month.ToString.PadLeft(2, "0")
                        SP_New_RefInt = SP_New_RefInt + DT_Ev.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Odd Then
                        SP_New_RefInt = SP_New_RefInt + "ODDS"   ' ODD Days
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Even Then
                        SP_New_RefInt = SP_New_RefInt + "EVEN"   ' EVEN Days
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Sun Then
                        ' Qty + (SU)
                        SP_New_RefInt = SP_New_RefInt + Sun_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Mon Then
                        ' Qty + (MO)
                        SP_New_RefInt = SP_New_RefInt + Mon_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Tue Then
                        ' Qty + (TU)
                        SP_New_RefInt = SP_New_RefInt + Tue_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Wed Then
                        ' Qty + (WE)
                        SP_New_RefInt = SP_New_RefInt + Wed_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Thu Then
                        ' Qty + (TH)
                        SP_New_RefInt = SP_New_RefInt + Thu_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Fri Then
                        ' Qty + (FR)
                        SP_New_RefInt = SP_New_RefInt + Fri_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Sat Then
                        ' Qty + (SA)
                        SP_New_RefInt = SP_New_RefInt + Sat_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(i) = Chk_Custom Then
                        SP_New_RefInt = SP_New_RefInt + "~"
                        Selected_Dates_SP.Sort()
                        For p As Integer = 0 To Selected_Dates_SP.Count - 1
                            SP_New_RefInt = SP_New_RefInt + Format(Selected_Dates_SP(p).Date, "yyMMdd") + ":"
                        Next
                        ' Remove last :
                        SP_New_RefInt = SP_New_RefInt.Substring(0, SP_New_RefInt.Length - 1)
                    End If
                Next
            Else
                SP_New_RefInt = "0"
            End If
            ' Bedtime slot: the same tokens from Bed_ListBox, DT_Bed, HS_xxdays and
            ' Selected_Dates_HS.
            If Bed_Qty.Value > 0 Then
                HS_New_RefInt = Bed_Qty.Value.ToString
                For i As Integer = 0 To Bed_ListBox.CheckedItems.Count - 1
                    If Bed_ListBox.CheckedIndices(i) = Chk_Mth_1 Then
                        ' Each month on day DT_Bed.Value.Day : Qty + MTH + Day number + "day"
                        HS_New_RefInt = HS_New_RefInt + "MTH(" + DT_Bed.Value.Day.ToString + "DY)"
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Ev_xx_days Then
                        ' each X days : Qty SPC + Freq ( 02 days) + (yy = -2) + MM + dd
                        HS_New_RefInt = HS_New_RefInt + "SPC" + HS_xxdays.Value.ToString.PadLeft(2, "0") + DT_Bed.Value.Year.ToString.Substring(2, 2)
                        HS_New_RefInt = HS_New_RefInt + DT_Bed.Value.Month.ToString.PadLeft(2, "0")
                        HS_New_RefInt = HS_New_RefInt + DT_Bed.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Mth_2 Then
                        ' Each same week day of each month (ex : Second Tuesday of Each month) : Qty + MTH + Occurence + "day"
                        Dim occurence As Integer = (DT_Bed.Value.Day + 6) \ 7
                        HS_New_RefInt = HS_New_RefInt + "MTH(" + occurence.ToString + DT_Bed.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) + ")"
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Ev_Oth_Day Then
                        ' every other day : Qty SPC + 02 + (yy = -2) + MM + dd
                        HS_New_RefInt = HS_New_RefInt + "SPC02" + DT_Bed.Value.Year.ToString.Substring(2, 2)
                        HS_New_RefInt = HS_New_RefInt + DT_Bed.Value.Month.ToString.PadLeft(2, "0")
                        HS_New_RefInt = HS_New_RefInt + DT_Bed.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Odd Then
                        HS_New_RefInt = HS_New_RefInt + "ODDS"   ' ODD Days
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Even Then
                        HS_New_RefInt = HS_New_RefInt + "EVEN"   ' EVEN Days

                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Sun Then
                        ' Qty + (SU)
                        HS_New_RefInt = HS_New_RefInt + Sun_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Mon Then
                        ' Qty + (MO)
                        HS_New_RefInt = HS_New_RefInt + Mon_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Tue Then
                        ' Qty + (TU)
                        HS_New_RefInt = HS_New_RefInt + Tue_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Wed Then
                        ' Qty + (WE)
                        HS_New_RefInt = HS_New_RefInt + Wed_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Thu Then
                        ' Qty + (TH)
                        HS_New_RefInt = HS_New_RefInt + Thu_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Fri Then
                        ' Qty + (FR)
                        HS_New_RefInt = HS_New_RefInt + Fri_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Sat Then
                        ' Qty + (SA)
                        HS_New_RefInt = HS_New_RefInt + Sat_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(i) = Chk_Custom Then
                        HS_New_RefInt = HS_New_RefInt + "~"
                        Selected_Dates_HS.Sort()
                        For p As Integer = 0 To Selected_Dates_HS.Count - 1
                            HS_New_RefInt = HS_New_RefInt + Format(Selected_Dates_HS(p).Date, "yyMMdd") + ":"
                        Next
                        ' Remove last :
                        HS_New_RefInt = HS_New_RefInt.Substring(0, HS_New_RefInt.Length - 1)
                    End If

                Next
            Else
                HS_New_RefInt = "0"
            End If

            ' Example: a morning dose on Monday and Wednesday and nothing else gives
            ' "<qty>(MO)(WE);0;0;0". This is the four-part shape Show_Intake_Info splits on ';'.
            Intake_Time = AM_New_RefInt + ";" + PM_New_RefInt + ";" + SP_New_RefInt + ";" + HS_New_RefInt
        End If

        ' Set_buttons then compares this text with "0;0;0;0", the result when every slot quantity
        ' is 0, to decide whether OK may be used.
        Int_Code.Text = Intake_Time
    End Sub


    ''' <summary>
    ''' Resets every control, loads the SIG cache and runs one Set_buttons pass. Remove_Handlers
    ''' runs first so the many value changes below do not each start a pass; the final Set_buttons
    ''' attaches the handlers again.
    ''' </summary>
    Private Sub Dialog4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Main_Module.Common.Get_App_Icon(False)
        ControlBox = True

        'Initialize

        Remove_Handlers()

        ' Each calendar opens on the current month with today as its earliest day. The DayClick
        ' handlers also ignore past days.
        MonthCalendar_AM.MinDate = Today
        MonthCalendar_AM.ActiveMonth.Month = Today.Month
        MonthCalendar_AM.ActiveMonth.Year = Today.Year

        MonthCalendar_PM.MinDate = Today
        MonthCalendar_PM.ActiveMonth.Month = Today.Month
        MonthCalendar_PM.ActiveMonth.Year = Today.Year

        MonthCalendar_SP.MinDate = Today
        MonthCalendar_SP.ActiveMonth.Month = Today.Month
        MonthCalendar_SP.ActiveMonth.Year = Today.Year

        MonthCalendar_HS.MinDate = Today
        MonthCalendar_HS.ActiveMonth.Month = Today.Month
        MonthCalendar_HS.ActiveMonth.Year = Today.Year

        ' PRN starts at quantity 1 and hidden; PRN_Check_CheckedChanged shows it with its two
        ' labels.
        PRN_Qty.Value = 1
        PRN_Qty.Visible = False
        PRN_Check.Checked = False
        Label2.Visible = False
        Label3.Visible = False
        Special_Instr_Check.Checked = False

        For i As Integer = 0 To Nb_Possible_Times
            AM_ListBox.SetItemChecked(i, False)
            Noon_ListBox.SetItemChecked(i, False)
            Ev_ListBox.SetItemChecked(i, False)
            Bed_ListBox.SetItemChecked(i, False)
        Next
        AM_Qty.Value = 0
        Noon_Qty.Value = 0
        Ev_Qty.Value = 0
        Bed_Qty.Value = 0
        DT_Am.Visible = False
        DT_Bed.Visible = False
        DT_Ev.Visible = False
        DT_Noon.Visible = False
        ' The date pickers start at now, so a pattern that needs a start or reference date uses
        ' the current day until the user picks another.
        DT_Am.Value = Now
        DT_Bed.Value = Now
        DT_Ev.Value = Now
        DT_Noon.Value = Now

        Mth_Am.Visible = False
        Mth_Ev.Visible = False
        Mth_Noon.Visible = False
        Mth_Bed.Visible = False
        Selected_Dates_AM.Clear()
        Selected_Dates_HS.Clear()
        Selected_Dates_PM.Clear()
        Selected_Dates_PM.Clear()

        AM_xxdays.Visible = False
        PM_xxdays.Visible = False
        SP_xxdays.Visible = False
        HS_xxdays.Visible = False
        MonthCalendar_AM.Visible = False
        MonthCalendar_PM.Visible = False
        MonthCalendar_SP.Visible = False
        MonthCalendar_HS.Visible = False
        ' The cache is loaded once here and reloaded after each save or delete.
        Load_SIG_Convert_List()
        Search_ListBox.Visible = False
        Set_buttons()
    End Sub


    ''' <summary>
    ''' Replaces SIG_Convert_List with the whole SIG_CONVERT table. The list is cleared before the
    ''' connection is tried, so if OpenConnection2 fails, searching finds nothing. Columns are read
    ''' by position: SIG becomes Message, DRUG_FORM becomes Drug_Form and INTAKE_CODE becomes
    ''' Return_Code.
    ''' </summary>
    Public Sub Load_SIG_Convert_List()
        'Loading list SIG_Convert   
        Dim MySQL_Conn As New SQL_Connectors(1)
        SIG_Convert_List.Clear()
        If Common.OpenConnection2(MySQL_Conn.Conn, Common.Stats_DataBase, True, False) Then
            MySQL_Conn.Cmd = MySQL_Conn.Conn.CreateCommand
            ' All rows are read with no filter, so later searches run entirely on the in-memory
            ' list.
            MySQL_Conn.Cmd.CommandText = "SELECT SIG, DRUG_FORM, INTAKE_CODE FROM SIG_CONVERT"
            MySQL_Conn.Rdr = MySQL_Conn.Cmd.ExecuteReader()
            Do While MySQL_Conn.Rdr.Read()
                SIG_Convert.Drug_Form = MySQL_Conn.Rdr(1).ToString
                SIG_Convert.Return_Code = MySQL_Conn.Rdr(2).ToString
                SIG_Convert.Message = MySQL_Conn.Rdr(0).ToString
                SIG_Convert_List.Add(SIG_Convert)
            Loop
            MySQL_Conn.Rdr.Close()
            MySQL_Conn.Conn.Close()
        End If
        MySQL_Conn.Dispose()
    End Sub


    '################################################################################################################################################################################
    '################################################################################################################################################################################
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                CONTROL OF VALUES CHANGED/SELECTED                                                                                  ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '################################################################################################################################################################################
    '################################################################################################################################################################################

    Public Sub Remove_Handlers()
        ' Detaches the handlers that start a Set_buttons pass. Add_Handlers attaches exactly this
        ' set, so the two lists must change together. Removing a handler that is not attached does
        ' nothing, which allows this to run twice in a row, as it does when a handler calls it and
        ' Set_buttons then calls it again.
        RemoveHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler DT_Bed.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler DT_Ev.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler DT_Noon.ValueChanged, AddressOf DT_Am_ValueChanged

        ' The ValueChanged events of all four quantity spinners share one handler, as do the four
        ' date pickers above.
        RemoveHandler AM_Qty.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler Noon_Qty.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler Ev_Qty.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler Bed_Qty.ValueChanged, AddressOf AM_Qty_TextChanged

        RemoveHandler Ev_Qty.Leave, AddressOf AM_Qty_Leave
        RemoveHandler Noon_Qty.Leave, AddressOf AM_Qty_Leave
        RemoveHandler Bed_Qty.Leave, AddressOf AM_Qty_Leave
        RemoveHandler AM_Qty.Leave, AddressOf AM_Qty_Leave

        RemoveHandler MonthCalendar_AM.DayClick, AddressOf MonthCalendar_AM_DayClick
        RemoveHandler MonthCalendar_HS.DayClick, AddressOf MonthCalendar_HS_DayClick
        RemoveHandler MonthCalendar_PM.DayClick, AddressOf MonthCalendar_PM_DayClick
        RemoveHandler MonthCalendar_SP.DayClick, AddressOf MonthCalendar_SP_DayClick

        RemoveHandler PRN_Check.CheckedChanged, AddressOf PRN_Check_CheckedChanged
        RemoveHandler AM_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        RemoveHandler Noon_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        RemoveHandler Ev_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        RemoveHandler Bed_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        RemoveHandler Special_Instr_Check.CheckedChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler PRN_Qty.ValueChanged, AddressOf PRN_Qty_ValueChanged


    End Sub


    ''' <summary>
    ''' Attaches the handlers Remove_Handlers detaches. Only the end of Set_buttons calls it, so
    ''' after each pass every one of these events has its handler attached once.
    ''' </summary>
    Public Sub Add_Handlers()
        AddHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged
        AddHandler DT_Bed.ValueChanged, AddressOf DT_Am_ValueChanged
        AddHandler DT_Ev.ValueChanged, AddressOf DT_Am_ValueChanged
        AddHandler DT_Noon.ValueChanged, AddressOf DT_Am_ValueChanged

        AddHandler AM_Qty.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler Noon_Qty.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler Ev_Qty.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler Bed_Qty.ValueChanged, AddressOf AM_Qty_TextChanged

        AddHandler Ev_Qty.Leave, AddressOf AM_Qty_Leave
        AddHandler Noon_Qty.Leave, AddressOf AM_Qty_Leave
        AddHandler Bed_Qty.Leave, AddressOf AM_Qty_Leave
        AddHandler AM_Qty.Leave, AddressOf AM_Qty_Leave

        AddHandler MonthCalendar_AM.DayClick, AddressOf MonthCalendar_AM_DayClick
        AddHandler MonthCalendar_HS.DayClick, AddressOf MonthCalendar_HS_DayClick
        AddHandler MonthCalendar_PM.DayClick, AddressOf MonthCalendar_PM_DayClick
        AddHandler MonthCalendar_SP.DayClick, AddressOf MonthCalendar_SP_DayClick

        AddHandler PRN_Check.CheckedChanged, AddressOf PRN_Check_CheckedChanged
        AddHandler AM_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        AddHandler Noon_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        AddHandler Ev_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        AddHandler Bed_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        AddHandler Special_Instr_Check.CheckedChanged, AddressOf AM_Qty_TextChanged
        AddHandler PRN_Qty.ValueChanged, AddressOf PRN_Qty_ValueChanged

    End Sub

    '########################################################################################################################################

    Private Sub Set_buttons()
        ' Working copy of one list box's checked indexes, reused by all four slot blocks. Its 13
        ' entries (0 to Chk_Fri-1) take the indexes in ascending order. Entries 1 to 12 are reset
        ' to -1 before each block, so All_Cheks(1) >= 0 means a second item is checked.
        Dim All_Cheks(Chk_Fri - 1) As Integer

        Passes += 1
        ' Error_Info starts each pass empty. Every failed check overwrites it, so only the last
        ' message found stays. Whether it is still empty later decides whether the code is rebuilt
        ' and OK is enabled.
        Error_Info.Text = ""
        ' This pass sets quantities, visibility and colours. Those changes would otherwise fire
        ' handlers and start another pass, so the handlers are detached first.
        Remove_Handlers()
        '   Set Buttons and elements in dependence of values entered

        AM_Qty.Enabled = False
        AM_xxdays.Enabled = False
        Noon_Qty.Enabled = False
        PM_xxdays.Enabled = False
        Ev_Qty.Enabled = False
        SP_xxdays.Enabled = False
        Bed_Qty.Enabled = False
        HS_xxdays.Enabled = False


        '                AM BLOCK 
        ' ------------------------------------------------------- 
        Dim k As Integer
        Dim i As Integer
        Dim AM_Qty_Empty As Boolean
        Dim AM_Frac As Double
        Dim AM_Int As Integer
        Dim AM_Labels_ok As Boolean = True
        Dim AM_Chk As Boolean
        Dim Mth_day_am As Integer
        Dim Mth_Daw_Am As Integer
        Dim Display_Mth_DawAM As Boolean = False
        Dim Display_MthAM As Boolean = False


        'Validating AM_Qty.value

        AM_Qty.Value = Format(AM_Qty.Value, "#0.00")
        ' UpButton then DownButton move the spinner up one Increment and back, so the value ends
        ' where it started while the control takes it again. The guard stops the step up from
        ' being clamped at Maximum; a clamped step up would make the round trip lower the value.
        If AM_Qty.Value <= AM_Qty.Maximum - AM_Qty.Increment Then
            AM_Qty.UpButton()
            AM_Qty.DownButton()
        End If
        If AM_Qty.Value > 0 Then
            ' Convert.ToInt32 rounds a Decimal to the nearest integer, with halves going to the
            ' even one, so the fraction can be negative. For example, 1.25 gives 1 and +0.25, 1.75
            ' gives 2 and -0.25, and 1.5 gives 2 and -0.5.
            AM_Int = Convert.ToInt32(AM_Qty.Value)
            If AM_Int <> AM_Qty.Value Then
                ' The rejected bands are above 0 to below 0.2, 0.36 to below 0.5, between -0.3 and
                ' -0.49, and -0.01 to -0.2. Traced: 1.25, 1.33, 1.5, 1.75 and 2.5 pass. 1.1
                ' (+0.1), 1.4 (+0.4), 1.67 (-0.33) and 1.9 (-0.1) are rejected.
                AM_Frac = Convert.ToDouble(AM_Qty.Value - AM_Int)
                ' accept 1/4 1/3 1/2 3/4
                If (AM_Frac > 0 And AM_Frac < 0.2) Or _
                    (AM_Frac >= 0.36 And AM_Frac < 0.5) Or _
                    (AM_Frac < -0.3 And AM_Frac > -0.49) Or _
                    (AM_Frac <= -0.01 And AM_Frac >= -0.2) Then
                    'reject 0.3 to 0.49 and -0.1 to -0.2 
                    AM_Labels_ok = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    AM_Qty.BackColor = System.Drawing.Color.LightCoral
                    ' A rejected fraction skips the list checks. AM_Labels_ok is False and AM_Chk
                    ' keeps its default of False, so AM_Display hides the calendar, the date
                    ' picker and the month label.
                    GoTo AM_Display
                End If
            End If
        End If
        ' ----------------------------------------

        If AM_ListBox.CheckedItems.Count = 0 Then
            ' AM_Qty_Empty is True when no item of AM_ListBox is checked. The colour rules and the
            ' PRN checks read it together with AM_Qty.Value.
            AM_Qty_Empty = True
            AM_Labels_ok = False
        Else
            AM_Qty_Empty = False
        End If

        ' The month label and interval spinner are hidden here. The loop shows them again only for
        ' a checked monthly item or a checked Every xx days item.
        Mth_Am.Visible = False
        AM_xxdays.Visible = False
        If AM_ListBox.CheckedItems.Count > 0 Then
            ' Only possible combination is daysweek + custom
            ' All other combinations are not accepted.

            For i = 1 To Chk_Thu
                ' Entries 1 to 12 are cleared. Entry 0 needs no reset, because this block runs
                ' only with at least one item checked and the loop below always overwrites entry
                ' 0.
                All_Cheks(i) = -1
            Next
            Mth_Daw_Am = 0
            AM_Chk = False
            For k = 0 To AM_ListBox.CheckedItems.Count - 1

                ' CheckedIndices come in ascending order, so All_Cheks(0) is the lowest checked
                ' index, which the combination rule and the display section inspect.
                All_Cheks(k) = AM_ListBox.CheckedIndices(k) ' set all value into array for easy access.
                ' Index 3 & 4 monthly on day or each week month day of week
                If AM_ListBox.CheckedIndices(k) = Chk_Mth_1 Or AM_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    ' Counts checked monthly items; any count above 0 makes the display section
                    ' show DT_Am.
                    Mth_Daw_Am = Mth_Daw_Am + 1
                End If

                If AM_ListBox.CheckedIndices(k) = Chk_Custom Then
                    AM_Chk = True
                End If

                If AM_ListBox.CheckedIndices(k) = Chk_Ev_xx_days Then
                    AM_xxdays.Visible = True
                End If

                If AM_ListBox.CheckedIndices(k) = Chk_Mth_1 Then ' same day every month display Day number
                    ' Days 29 to 31 do not occur in every month, so a fixed monthly day must be 1
                    ' to 28 of DT_Am.
                    If DT_Am.Value.Day > 28 Then
                        AM_Labels_ok = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Am.Visible = True
                        Mth_Am.Text = "Day " + DT_Am.Value.Day.ToString + " of each Month"
                    End If
                End If
                'Display month (*th Day)
                If AM_ListBox.CheckedIndices(k) = Chk_Mth_2 Then ' in case freq = 4 all occurence of a same week day every month
                    'Check the date is eligible
                    If (DT_Am.Value.Day + 6) \ 7 > 4 Then
                        ' (Day+6)\7 is the week of the month: days 1-7 give 1, days 22-28 give 4
                        ' and days 29-31 give 5. A fifth occurrence does not exist in every month,
                        ' so it is rejected.
                        AM_Labels_ok = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Am.Visible = True

                        Mth_day_am = (DT_Am.Value.Day + 6) \ 7
                        If Mth_day_am = 1 Then Mth_Am.Text = "1st "
                        If Mth_day_am = 2 Then Mth_Am.Text = "2nd "
                        If Mth_day_am = 3 Then Mth_Am.Text = "3rd "
                        If Mth_day_am = 4 Then Mth_Am.Text = "4th "
                        ' Label text: day 9 falling on a Tuesday gives "2nd Tue of each Month".
                        Mth_Am.Text += DT_Am.Value.DayOfWeek.ToString.Substring(0, 3) + " of each Month"
                    End If
                End If
            Next
            ' Acccept only combination of Day Of Week combined with custom and DOW
            If (All_Cheks(0) >= 0 And All_Cheks(0) < 8) And All_Cheks(1) >= 0 Then
                ' Combination rule: it fails when the lowest checked index is a pattern (0 to 7)
                ' and a second item is checked. Monday plus Wednesday (9, 11) passes and Every Day
                ' plus Monday (0, 9) fails. Custom plus a weekday (7, 9) also fails, because
                ' Custom's 7 is then the lowest.
                AM_Labels_ok = False
                Error_Info.Text = "Only Days of the Week can be combined"
            ElseIf All_Cheks(0) = Chk_Custom And Selected_Dates_AM.Count = 0 Then
                ' Custom alone needs at least one date in Selected_Dates_AM, added by clicking
                ' MonthCalendar_AM or read from the code.
                AM_Labels_ok = False
                Error_Info.Text = "Select at least 1 date with the Custom Dates"
            Else
                ' This sets AM_Labels_ok to True even after a day-range or fifth-week message from
                ' the loop. That case still cannot be saved, because Error_Info is no longer
                ' empty.
                AM_Labels_ok = True
            End If
        Else
            AM_Labels_ok = False
        End If

        ' Color Management

        If AM_Qty_Empty And AM_Qty.Value = 0 Then
            ' Colour rules: both controls are white when the slot is unused (nothing checked,
            ' quantity 0). When only times or only a quantity is given, the missing half turns
            ' yellow. When both are given, the quantity is powder blue and the list is powder blue
            ' if the selection passed or light coral if it failed a rule.
            AM_Qty.BackColor = System.Drawing.Color.White
            AM_ListBox.BackColor = System.Drawing.Color.White
        ElseIf AM_Labels_ok And AM_Qty.Value = 0 Then
            AM_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify a Qty if intake Times are provided"
            AM_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf AM_Qty.Value > 0 And AM_Qty_Empty Then
            AM_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            AM_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf AM_Qty.Value > 0 And Not AM_Qty_Empty Then
            AM_Qty.BackColor = System.Drawing.Color.PowderBlue
            If AM_Labels_ok Then
                AM_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                AM_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If

        End If
        '---------------------------
AM_Display:
        ' The calendar is shown only when Custom is the lowest checked item, and it replaces the
        ' date picker and month label.
        MonthCalendar_AM.Visible = False
        If AM_Chk And All_Cheks(0) = Chk_Custom Then
            MonthCalendar_AM.Visible = True
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If
        If AM_Labels_ok And AM_Qty.Value > 0 And Not AM_Qty_Empty Then
            ' The date picker is shown only for a valid, complete slot whose lowest item is Every
            ' other day or Every xx days, or which has a monthly item. It supplies the start date
            ' or the reference day for those patterns.
            If All_Cheks(0) = Chk_Ev_Oth_Day Or All_Cheks(0) = Chk_Ev_xx_days Or Mth_Daw_Am > 0 Then
                DT_Am.Visible = True
            Else
                DT_Am.Visible = False
                Mth_Am.Visible = False
            End If
        ElseIf AM_Qty_Empty And AM_Qty.Value = 0 Then
            DT_Am.Visible = False
            Mth_Am.Visible = False
        Else
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If
        '                NOON BLOCK 
        ' ------------------------------------------------------- 
        Dim Noon_Qty_Empty As Boolean
        ' Noon block: the same checks as the morning block, using the Noon_* controls, PM_xxdays,
        ' DT_Noon, Mth_Noon and Selected_Dates_PM. All_Cheks is refilled from Noon_ListBox, so the
        ' morning values are gone from here on.
        Dim Noon_Int As Integer
        Dim Noon_Frac As Double
        Dim Noon_Labels_ok As Boolean = True
        Dim Noon_Chk As Boolean
        Dim Mth_day_noon As Integer
        Dim Mth_Daw_Noon As Integer
        Dim Display_Mth_DawNoon As Boolean = False


        'Validating Noon_Qty.value

        Noon_Qty.Value = Format(Noon_Qty.Value, "#0.00")
        If Noon_Qty.Value <= Noon_Qty.Maximum - Noon_Qty.Increment Then
            Noon_Qty.UpButton()
            Noon_Qty.DownButton()
        End If
        If Noon_Qty.Value > 0 Then
            Noon_Int = Convert.ToInt32(Noon_Qty.Value)
            If Noon_Int <> Noon_Qty.Value Then
                Noon_Frac = Convert.ToDouble(Noon_Qty.Value - Noon_Int)
                ' accept 1/4 1/3 1/2 3/4
                If (Noon_Frac > 0 And Noon_Frac < 0.2) Or _
                    (Noon_Frac >= 0.36 And Noon_Frac < 0.5) Or _
                    (Noon_Frac < -0.3 And Noon_Frac > -0.49) Or _
                    (Noon_Frac <= -0.01 And Noon_Frac >= -0.2) Then
                    'reject 0.3 to 0.49 and -0.1 to -0.2 
                    Noon_Labels_ok = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    Noon_Qty.BackColor = System.Drawing.Color.LightCoral
                    GoTo Noon_Display
                End If
            End If
        End If
        ' ----------------------------------------
        If Noon_ListBox.CheckedItems.Count = 0 Then
            Noon_Qty_Empty = True
            Noon_Labels_ok = False
        Else
            Noon_Qty_Empty = False
        End If
        Noon_Chk = False
        PM_xxdays.Visible = False
        If Noon_ListBox.CheckedItems.Count > 0 Then
            ' Only possible combination is daysweek + custom
            ' All other combinations are not accepted.
            For i = 1 To Chk_Thu
                All_Cheks(i) = -1
            Next

            Mth_Daw_Noon = 0
            Mth_Noon.Visible = False
            For k = 0 To Noon_ListBox.CheckedItems.Count - 1
                All_Cheks(k) = Noon_ListBox.CheckedIndices(k) ' set all value into array for easy access.
                If Noon_ListBox.CheckedIndices(k) = Chk_Custom Then
                    Noon_Chk = True
                End If
                If Noon_ListBox.CheckedIndices(k) = Chk_Ev_xx_days Then
                    PM_xxdays.Visible = True
                End If


                If Noon_ListBox.CheckedIndices(k) = Chk_Mth_1 Or Noon_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    Mth_Daw_Noon += 1

                End If
                If Noon_ListBox.CheckedIndices(k) = Chk_Mth_1 Then ' same day every month display Day number
                    If DT_Noon.Value.Day > 28 Then
                        Noon_Labels_ok = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Noon.Visible = True
                        Mth_Noon.Text = "Day " + DT_Noon.Value.Day.ToString + " of each Month"
                    End If
                End If
                'Display month (*th Day)
                If Noon_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    'Check the date is eligible
                    If (DT_Noon.Value.Day + 6) \ 7 > 4 Then
                        Noon_Labels_ok = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Noon.Visible = True
                        Mth_day_noon = (DT_Noon.Value.Day + 6) \ 7
                        If Mth_day_noon = 1 Then Mth_Noon.Text = "1st "
                        If Mth_day_noon = 2 Then Mth_Noon.Text = "2nd "
                        If Mth_day_noon = 3 Then Mth_Noon.Text = "3rd "
                        If Mth_day_noon = 4 Then Mth_Noon.Text = "4th "
                        Mth_Noon.Text += DT_Noon.Value.DayOfWeek.ToString.Substring(0, 3) + " of each Month"
                    End If
                End If
            Next
            ' Acccept only combination of Day Of Week combined with custom and DOW
            If (All_Cheks(0) >= 0 And All_Cheks(0) < 8) And All_Cheks(1) >= 0 Then
                Noon_Labels_ok = False
                Error_Info.Text = "Only Days of the Week can be combined"
            ElseIf All_Cheks(0) = Chk_Custom And Selected_Dates_PM.Count = 0 Then
                Noon_Labels_ok = False
                Error_Info.Text = "Select at least 1 date with the Custom Dates"
            Else
                Noon_Labels_ok = True
            End If
        Else
            Noon_Labels_ok = False
        End If

        ' Color Management
        If Noon_Qty_Empty And Noon_Qty.Value = 0 Then
            Noon_Qty.BackColor = System.Drawing.Color.White
            Noon_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Noon_Labels_ok And Noon_Qty.Value = 0 Then
            Noon_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify a Qty if intake Times are provided"
            Noon_ListBox.BackColor = System.Drawing.Color.PowderBlue

        ElseIf Noon_Qty.Value > 0 And Noon_Qty_Empty Then
            Noon_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Noon_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Noon_Qty.Value > 0 And Not Noon_Qty_Empty Then
            Noon_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Noon_Labels_ok Then
                Noon_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                Noon_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If

Noon_Display:
        MonthCalendar_PM.Visible = False
        If Noon_Chk And All_Cheks(0) = Chk_Custom Then
            MonthCalendar_PM.Visible = True
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        End If
        If Noon_Labels_ok And Noon_Qty.Value > 0 And Not Noon_Qty_Empty Then
            If All_Cheks(0) = Chk_Ev_Oth_Day Or All_Cheks(0) = Chk_Ev_xx_days Or Mth_Daw_Noon > 0 Then
                DT_Noon.Visible = True
            Else
                DT_Noon.Visible = False
                Mth_Noon.Visible = False
            End If
        ElseIf Noon_Qty_Empty And Noon_Qty.Value = 0 Then
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        Else
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        End If

        '                EV BLOCK 
        ' ------------------------------------------------------- 
        Dim Ev_Qty_Empty As Boolean
        ' Evening block: the same checks again, using the Ev_* controls, SP_xxdays, DT_Ev, Mth_Ev
        ' and Selected_Dates_SP, with All_Cheks refilled from Ev_ListBox.
        Dim Ev_Int As Integer
        Dim Ev_Frac As Double
        Dim Ev_Labels_ok As Boolean = True
        Dim Ev_Chk As Boolean
        Dim Mth_day_ev As Integer
        Dim Mth_Daw_Ev As Integer
        Dim Display_Mth_DawEv As Boolean


        'Validating Ev_Qty.value

        Ev_Qty.Value = Format(Ev_Qty.Value, "#0.00")
        If Ev_Qty.Value <= Ev_Qty.Maximum - Ev_Qty.Increment Then
            Ev_Qty.UpButton()
            Ev_Qty.DownButton()
        End If
        If Ev_Qty.Value > 0 Then
            Ev_Int = Convert.ToInt32(Ev_Qty.Value)
            If Ev_Int <> Ev_Qty.Value Then
                Ev_Frac = Convert.ToDouble(Ev_Qty.Value - Ev_Int)
                ' accept 1/4 1/3 1/2 3/4
                If (Ev_Frac > 0 And Ev_Frac < 0.2) Or _
                    (Ev_Frac >= 0.36 And Ev_Frac < 0.5) Or _
                    (Ev_Frac < -0.3 And Ev_Frac > -0.49) Or _
                    (Ev_Frac <= -0.01 And Ev_Frac >= -0.2) Then
                    'reject 0.3 to 0.49 and -0.1 to -0.2 
                    Ev_Labels_ok = False
                    Ev_Qty.BackColor = System.Drawing.Color.LightCoral
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    GoTo Ev_Display
                End If
            End If
        End If
        ' ----------------------------------------

        If Ev_ListBox.CheckedItems.Count = 0 Then
            Ev_Qty_Empty = True
            Ev_Labels_ok = False
        Else
            Ev_Qty_Empty = False
        End If
        SP_xxdays.Visible = False
        Mth_Ev.Visible = False
        If Ev_ListBox.CheckedItems.Count > 0 Then
            ' Only possible combination is daysweek + custom
            ' All other combinations are not accepted.

            For i = 1 To Chk_Thu
                All_Cheks(i) = -1
            Next

            Mth_Daw_Ev = 0
            Ev_Chk = False
            For k = 0 To Ev_ListBox.CheckedItems.Count - 1
                All_Cheks(k) = Ev_ListBox.CheckedIndices(k) ' set all value into array for easy access.

                If Ev_ListBox.CheckedIndices(k) = Chk_Mth_1 Or Ev_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    Mth_Daw_Ev += 1

                End If

                If Ev_ListBox.CheckedIndices(k) = Chk_Custom Then
                    Ev_Chk = True
                End If
                If Ev_ListBox.CheckedIndices(k) = Chk_Ev_xx_days Then
                    SP_xxdays.Visible = True
                End If

                If Ev_ListBox.CheckedIndices(k) = Chk_Mth_1 Then ' same day every month display Day number
                    If DT_Ev.Value.Day > 28 Then
                        Ev_Labels_ok = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Ev.Visible = True
                        Mth_Ev.Text = "Day " + DT_Ev.Value.Day.ToString + " of each Month"
                    End If
                End If
                'Display month (*th Day)
                If Ev_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    'Check the date is eligible
                    If (DT_Ev.Value.Day + 6) \ 7 > 4 Then
                        Ev_Labels_ok = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Ev.Visible = True
                        Mth_day_ev = (DT_Ev.Value.Day + 6) \ 7
                        If Mth_day_ev = 1 Then Mth_Ev.Text = "1st "
                        If Mth_day_ev = 2 Then Mth_Ev.Text = "2nd "
                        If Mth_day_ev = 3 Then Mth_Ev.Text = "3rd "
                        If Mth_day_ev = 4 Then Mth_Ev.Text = "4th "
                        Mth_Ev.Text += DT_Ev.Value.DayOfWeek.ToString.Substring(0, 3) + " of each Month"
                    End If
                End If
            Next
            ' Acccept only combination of Day Of Week combined with custom and DOW
            If (All_Cheks(0) >= 0 And All_Cheks(0) < 8) And All_Cheks(1) >= 0 Then
                Ev_Labels_ok = False
                Error_Info.Text = "Only Days of the Week can be combined"
            ElseIf All_Cheks(0) = Chk_Custom And Selected_Dates_SP.Count = 0 Then
                Ev_Labels_ok = False
                Error_Info.Text = "Select at least 1 date with the Custom Dates"
            Else
                Ev_Labels_ok = True
            End If
        Else
            Ev_Labels_ok = False
        End If

        ' Color Management
        If Ev_Qty_Empty And Ev_Qty.Value = 0 Then
            Ev_Qty.BackColor = System.Drawing.Color.White
            Ev_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Ev_Labels_ok And Ev_Qty.Value = 0 Then
            Ev_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify a Qty if intake Times are provided"
            Ev_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Ev_Qty.Value > 0 And Ev_Qty_Empty Then
            Ev_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Ev_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Ev_Qty.Value > 0 And Not Ev_Qty_Empty Then

            Ev_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Ev_Labels_ok Then
                Ev_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                Ev_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If
        MonthCalendar_SP.Visible = False
        If Ev_Chk And All_Cheks(0) = Chk_Custom Then
            MonthCalendar_SP.Visible = True
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        End If
Ev_Display:
        If Ev_Labels_ok And Ev_Qty.Value > 0 And Not Ev_Qty_Empty Then
            If All_Cheks(0) = Chk_Ev_Oth_Day Or All_Cheks(0) = Chk_Ev_xx_days Or Mth_Daw_Ev > 0 Then
                DT_Ev.Visible = True
            Else
                DT_Ev.Visible = False
                Mth_Ev.Visible = False

            End If
        ElseIf Ev_Qty_Empty And Ev_Qty.Value = 0 Then
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        Else
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        End If

        '                BED BLOCK 
        ' -------------------------------------------------------  
        Dim Bed_Qty_Empty As Boolean
        ' Bedtime block: the same checks, using the Bed_* controls, HS_xxdays, DT_Bed, Mth_Bed and
        ' Selected_Dates_HS, with All_Cheks refilled from Bed_ListBox.
        Dim Bed_Int As Integer
        Dim Bed_Frac As Double
        Dim Bed_Labels_ok As Boolean = True
        Dim Bed_Chk As Boolean
        Dim Mth_day_bed As Integer
        Dim Mth_Daw_Bed As Integer
        Dim Display_Mth_DawBed As Boolean


        'Validating Bed_Qty.value

        Bed_Qty.Value = Format(Bed_Qty.Value, "#0.00")
        If Bed_Qty.Value <= Bed_Qty.Maximum - Bed_Qty.Increment Then
            Bed_Qty.UpButton()
            Bed_Qty.DownButton()
        End If
        If Bed_Qty.Value > 0 Then
            Bed_Int = Convert.ToInt32(Bed_Qty.Value)
            If Bed_Int <> Bed_Qty.Value Then
                Bed_Frac = Convert.ToDouble(Bed_Qty.Value - Bed_Int)
                ' accept 1/4 1/3 1/2 3/4
                If (Bed_Frac > 0 And Bed_Frac < 0.2) Or _
                    (Bed_Frac >= 0.36 And Bed_Frac < 0.5) Or _
                    (Bed_Frac < -0.3 And Bed_Frac > -0.49) Or _
                    (Bed_Frac <= -0.01 And Bed_Frac >= -0.2) Then
                    'reject 0.3 to 0.49 and -0.1 to -0.2 
                    Bed_Labels_ok = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    Bed_Qty.BackColor = System.Drawing.Color.LightCoral
                    GoTo Bed_Display
                End If
            End If
        End If
        ' ----------------------------------------
        If Bed_ListBox.CheckedItems.Count = 0 Then
            Bed_Qty_Empty = True
            Bed_Labels_ok = False
        Else
            Bed_Qty_Empty = False
        End If
        HS_xxdays.Visible = False
        Mth_Bed.Visible = False
        If Bed_ListBox.CheckedItems.Count > 0 Then
            ' Only possible combination is daysweek + custom
            ' All other combinations are not accepted.
            For i = 1 To Chk_Thu
                All_Cheks(i) = -1
            Next
            Mth_Daw_Bed = 0
            Bed_Chk = False

            For k = 0 To Bed_ListBox.CheckedItems.Count - 1
                All_Cheks(k) = Bed_ListBox.CheckedIndices(k) ' set all value into array for easy access.

                If Bed_ListBox.CheckedIndices(k) = Chk_Mth_1 Or Bed_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    Mth_Daw_Bed += 1

                End If

                If Bed_ListBox.CheckedIndices(k) = Chk_Custom Then
                    Bed_Chk = True
                End If
                If Bed_ListBox.CheckedIndices(k) = Chk_Ev_xx_days Then
                    HS_xxdays.Visible = True
                End If
                If Bed_ListBox.CheckedIndices(k) = Chk_Mth_1 Then ' same day every month display Day number
                    If DT_Bed.Value.Day > 28 Then
                        Bed_Labels_ok = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Bed.Visible = True
                        Mth_Bed.Text = "Day " + DT_Bed.Value.Day.ToString + " of each Month"
                    End If
                End If
                'Display month (*th Day)
                If Bed_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                    'Check the date is eligible
                    If (DT_Bed.Value.Day + 6) \ 7 > 4 Then
                        Bed_Labels_ok = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Bed.Visible = True
                        Mth_day_bed = (DT_Bed.Value.Day + 6) \ 7
                        If Mth_day_bed = 1 Then Mth_Bed.Text = "1st "
                        If Mth_day_bed = 2 Then Mth_Bed.Text = "2nd "
                        If Mth_day_bed = 3 Then Mth_Bed.Text = "3rd "
                        If Mth_day_bed = 4 Then Mth_Bed.Text = "4th "
                        Mth_Bed.Text += DT_Bed.Value.DayOfWeek.ToString.Substring(0, 3) + " of each Month"
                    End If
                End If
            Next
            ' Acccept only combination of Day Of Week combined with custom and DOW
            If (All_Cheks(0) >= 0 And All_Cheks(0) < 8) And All_Cheks(1) >= 0 Then
                Bed_Labels_ok = False
                Error_Info.Text = "Only Days of the Week can be combined"
            ElseIf All_Cheks(0) = Chk_Custom And Selected_Dates_HS.Count = 0 Then
                Bed_Labels_ok = False
                Error_Info.Text = "Select at least 1 date with the Custom Dates"
            Else
                Bed_Labels_ok = True
            End If
        Else
            Bed_Labels_ok = False
        End If

        ' Color Management
        If Bed_Qty_Empty And Bed_Qty.Value = 0 Then
            Bed_Qty.BackColor = System.Drawing.Color.White
            Bed_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Bed_Labels_ok And Bed_Qty.Value = 0 Then
            Bed_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Sepecify a Qty if intake Times are provided"
            Bed_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Bed_Qty.Value > 0 And Bed_Qty_Empty Then
            Bed_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Bed_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Bed_Qty.Value > 0 And Not Bed_Qty_Empty Then
            Bed_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Bed_Labels_ok Then
                Bed_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                Bed_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If

Bed_Display:
        MonthCalendar_HS.Visible = False
        If Bed_Chk And All_Cheks(0) = Chk_Custom Then
            MonthCalendar_HS.Visible = True
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        End If
        If Bed_Labels_ok And Bed_Qty.Value > 0 And Not Bed_Qty_Empty Then
            If All_Cheks(0) = Chk_Ev_Oth_Day Or All_Cheks(0) = Chk_Ev_xx_days Or Mth_Daw_Bed > 0 Then
                DT_Bed.Visible = True
            Else
                DT_Bed.Visible = False
                Mth_Bed.Visible = False

            End If
        ElseIf Bed_Qty_Empty And Bed_Qty.Value = 0 Then
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        Else
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        End If


        '                PRN PANEL 
        Dim PRN_Labels_OK As Boolean = True
        ' PRN_Labels_OK sets the colour of Special_Instr_Check and Comb_PRN_SI_OK sets the colour
        ' of PRN_Check. The rules below allow PRN and special instructions only on their own.
        Dim Comb_PRN_SI_OK As Boolean = True

        If Special_Instr_Check.Checked Then
            ' The ZZT checkbox is shown only while special instructions are chosen.
            ZZT.Visible = True
        Else
            ZZT.Visible = False
        End If
        If Special_Instr_Check.Checked And PRN_Check.Checked Then
            PRN_Labels_OK = False
            Comb_PRN_SI_OK = False
            Error_Info.Text = "Cannot Supply PRN and Special instructions at the same time"
        ElseIf Special_Instr_Check.Checked Then
            ' Special instructions fail if any slot has a checked item or a quantity, judged from
            ' the flags and spinners left by the four blocks.
            If Not AM_Qty_Empty Or AM_Qty.Value > 0 Or Not Noon_Qty_Empty Or Noon_Qty.Value > 0 Or Not Ev_Qty_Empty Or Ev_Qty.Value > 0 Or Not Bed_Qty_Empty Or Bed_Qty.Value > 0 Then
                PRN_Labels_OK = False
                Error_Info.Text = "Special instructions must be used alone"
            End If
        ElseIf PRN_Check.Checked Then
            ' PRN fails under the same condition, with the message naming PRN.
            If Not AM_Qty_Empty Or AM_Qty.Value > 0 Or Not Noon_Qty_Empty Or Noon_Qty.Value > 0 Or Not Ev_Qty_Empty Or Ev_Qty.Value > 0 Or Not Bed_Qty_Empty Or Bed_Qty.Value > 0 Then
                Comb_PRN_SI_OK = False
                Error_Info.Text = "PRN must be used alone"
            End If
        End If
        Dim PRN_Qty_Int As Integer
        Dim PRN_Qty_Frac As Double
        ' The PRN quantity goes through the same fraction bands as the slots, even while PRN is
        ' unchecked. 0.5 passes (ToInt32 gives 0, fraction 0.5), while 0.4 fails.
        If PRN_Qty.Value > 0 Then
            PRN_Qty_Int = Convert.ToInt32(PRN_Qty.Value)
            If PRN_Qty_Int <> PRN_Qty.Value Then
                PRN_Qty_Frac = Convert.ToDouble(PRN_Qty.Value - PRN_Qty_Int)
                ' accept 1/4 1/3 1/2 3/4
                If (PRN_Qty_Frac > 0 And PRN_Qty_Frac < 0.2) Or _
                    (PRN_Qty_Frac >= 0.36 And PRN_Qty_Frac < 0.5) Or _
                    (PRN_Qty_Frac < -0.3 And PRN_Qty_Frac > -0.49) Or _
                    (PRN_Qty_Frac <= -0.01 And PRN_Qty_Frac >= -0.2) Then
                    'reject 0.3 to 0.49 and -0.1 to -0.2 
                    Comb_PRN_SI_OK = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    PRN_Qty.BackColor = System.Drawing.Color.LightCoral
                End If
            End If
        End If
        If PRN_Labels_OK Then
            Special_Instr_Check.BackColor = System.Drawing.Color.PowderBlue
        Else
            Special_Instr_Check.BackColor = System.Drawing.Color.LightCoral
        End If
        If Comb_PRN_SI_OK Then
            PRN_Check.BackColor = System.Drawing.Color.PowderBlue
        Else
            PRN_Check.BackColor = System.Drawing.Color.LightCoral
        End If
        ' Checked before the rebuild: with no SIG typed, the zero code from an earlier pass, and
        ' no other message, the user is asked for a SIG first.
        If Search_TextBox.Text = "" And Int_Code.Text = "0;0;0;0" And Error_Info.Text = "" Then
            Error_Info.Text = "Please enter a Valid SIG Code for this Intake Code"
        End If

        ' The code is rebuilt only when every check above passed. Otherwise Int_Code keeps its old
        ' text until the reset below.
        If Error_Info.Text = "" Then
            Set_Intake_code()

        End If
        ' A rebuilt "0;0;0;0" means every slot quantity was 0 and neither PRN nor special
        ' instructions was chosen, so that case is turned into an error.
        If Int_Code.Text = "0;0;0;0" And Error_Info.Text = "" Then
            Error_Info.Text = "Please Enter a Valid Intake Code"
        End If
        If Error_Info.Text = "" Then
            OK_Button.Enabled = True
        Else
            ' On any error the shown code becomes "0;0;0;0" and OK is disabled, so OK is enabled
            ' only after a pass that rebuilt a code without errors.
            Int_Code.Text = "0;0;0;0"
            OK_Button.Enabled = False
        End If
        ' Delete is offered only for a SIG loaded from the search list, as tracked by SIG_Loaded.
        If SIG_Loaded Then
            Delete_Button.Visible = True
        Else
            Delete_Button.Visible = False
        End If
        ' The window height follows what is visible: 720 when any calendar is shown, 600 when only
        ' date pickers are shown, and 540 otherwise.
        Dim wSize = Me.Size
        If MonthCalendar_AM.Visible Or MonthCalendar_HS.Visible Or MonthCalendar_PM.Visible Or MonthCalendar_SP.Visible Then
            wSize.Height = 720
        ElseIf DT_Am.Visible Or DT_Bed.Visible Or DT_Ev.Visible Or DT_Noon.Visible Then
            wSize.Height = 600
        Else
            wSize.Height = 540
        End If
        Me.Size = wSize
        ' Reattached at the end of the pass, after all control changes, so none of those changes
        ' started a new pass.
        Add_Handlers()

        Count += 1

        AM_Qty.Enabled = True
        AM_xxdays.Enabled = True
        Noon_Qty.Enabled = True
        PM_xxdays.Enabled = True
        Ev_Qty.Enabled = True
        SP_xxdays.Enabled = True
        Bed_Qty.Enabled = True
        HS_xxdays.Enabled = True
        ' Lets pending window messages run before returning. If that throws, the thread sleeps one
        ' second and the pass still ends normally.
        Try
            Common.DoEvents()
        Catch ex As Exception
            System.Threading.Thread.Sleep(1000)
        End Try
    End Sub


    ''' <summary>
    ''' One handler for the four quantity spinners and Special_Instr_Check: every change reruns the
    ''' full validation. The Set_buttons call removes the handlers again, which does nothing because
    ''' they are already removed.
    ''' </summary>
    Private Sub AM_Qty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AM_Qty.ValueChanged, Special_Instr_Check.CheckedChanged, Noon_Qty.ValueChanged, Ev_Qty.ValueChanged, Bed_Qty.ValueChanged
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Checking or unchecking an item in any of the four list boxes reruns the validation.
    ''' </summary>
    Private Sub AM_ListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AM_ListBox.SelectedIndexChanged, Noon_ListBox.SelectedIndexChanged, Ev_ListBox.SelectedIndexChanged, Bed_ListBox.SelectedIndexChanged
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' A date picker change reruns the validation. While a picker's drop-down is open this handler
    ''' is detached, so it fires only for typed changes or for changes made outside the drop-down.
    ''' </summary>
    Private Sub DT_Am_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Am.ValueChanged, DT_Noon.ValueChanged, DT_Ev.ValueChanged, DT_Bed.ValueChanged
        Remove_Handlers()
        Set_buttons()
    End Sub



    ''' <summary>
    ''' Shows the PRN quantity and its two labels only while PRN is checked, then reruns the
    ''' validation, which also flags PRN combined with anything else.
    ''' </summary>
    Private Sub PRN_Check_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PRN_Check.CheckedChanged
        If PRN_Check.Checked Then
            PRN_Qty.Visible = True
            Label2.Visible = True
            Label3.Visible = True
        Else
            PRN_Qty.Visible = False
            Label2.Visible = False
            Label3.Visible = False
        End If
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Tells whether Dt is in the custom list chosen by iTime ("AM", "PM", "SP" or "HS"). The
    ''' comparison is on the full Date value, and any other iTime returns False.
    ''' </summary>
    Private Function Selected_Date(ByVal Dt As Date, ByVal iTime As String) As Boolean
        If iTime = "AM" Then
            For i As Integer = 0 To Selected_Dates_AM.Count - 1
                If Selected_Dates_AM(i) = Dt Then Return True
            Next
        ElseIf iTime = "PM" Then
            For i As Integer = 0 To Selected_Dates_PM.Count - 1
                If Selected_Dates_PM(i) = Dt Then Return True
            Next
        ElseIf iTime = "SP" Then
            For i As Integer = 0 To Selected_Dates_SP.Count - 1
                If Selected_Dates_SP(i) = Dt Then Return True
            Next
        ElseIf iTime = "HS" Then
            For i As Integer = 0 To Selected_Dates_HS.Count - 1
                If Selected_Dates_HS(i) = Dt Then Return True
            Next

        End If
        Return False
    End Function

    ''' <summary>
    ''' Draws every day cell of the four calendars. The list is picked from the calendar's Tag, so
    ''' each calendar's Tag must hold AM, PM, SP or HS for its selected dates to appear light blue
    ''' and bold. Days of the shown month are black, and struck out when before today; days from
    ''' neighbouring months are grey.
    ''' </summary>
    Private Sub MonthCalendar_DayRender _
        (ByVal sender As Pabo.Calendar.MonthCalendar, _
        ByVal e As Pabo.Calendar.DayRenderEventArgs) Handles MonthCalendar_PM.DayRender, MonthCalendar_SP.DayRender, MonthCalendar_HS.DayRender, MonthCalendar_AM.DayRender
        Dim BackBrush As SolidBrush
        Dim TextBrush As SolidBrush
        Dim TextFont As Font
        Dim sf As New System.Drawing.StringFormat()
        Dim bounds As Rectangle

        If Selected_Date(e.Date, sender.Tag) Then
            BackBrush = New SolidBrush(System.Drawing.Color.LightBlue)
        Else
            BackBrush = New SolidBrush(System.Drawing.Color.White)
        End If

        If e.Date.Month = sender.ActiveMonth.Month And e.Date.Year = sender.ActiveMonth.Year Then
            TextBrush = New SolidBrush(System.Drawing.Color.Black)
            If Selected_Date(e.Date, sender.Tag) Then
                TextFont = New Font("Arial", 9, FontStyle.Bold)
            Else
                If e.Date < Today Then
                    TextFont = New Font("Arial", 8, FontStyle.Strikeout)
                Else
                    TextFont = New Font("Arial", 8, FontStyle.Regular)
                End If
            End If
        Else
            TextFont = New Font("Arial", 8, FontStyle.Regular)
            TextBrush = New SolidBrush(System.Drawing.Color.Gray)
        End If

        Dim offset As Integer
        ' Cells for days of an earlier month, other than Sundays, are drawn one pixel up and to
        ' the left; every other cell is drawn at the cell origin.
        If e.Date.Month < sender.ActiveMonth.Month And e.Date.DayOfWeek > DayOfWeek.Sunday Then
            offset = -1
        Else
            offset = 0
        End If
        bounds = New Rectangle(offset, offset, e.Width, e.Height)

        ' Day numbers are drawn in the top-right corner of each cell.
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near


        e.OwnerDraw = True

        e.Graphics.FillRectangle(BackBrush, bounds)
        e.Graphics.DrawString(e.Date.Day.ToString(), TextFont, TextBrush, bounds, sf)

        ' The brushes, the string format and the font are created for each cell, so each is
        ' disposed here after drawing.
        BackBrush.Dispose()
        TextBrush.Dispose()
        sf.Dispose()
        TextFont.Dispose()
    End Sub

    '################################################################################################################################################################################
    '################################################################################################################################################################################
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                CONTROL OF NUMERICS                                                                                                 ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '################################################################################################################################################################################
    '################################################################################################################################################################################
    Private Sub MonthCalendar_AM_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_AM.DayClick
        ' Toggles the clicked day in Selected_Dates_AM: if the date is already there, its first
        ' match is removed; otherwise it is added. A past day returns before Remove_Handlers, so
        ' nothing changes and no pass runs. Otherwise Set_buttons revalidates, rebuilds the custom
        ' token and reattaches the handlers.
        Dim DatSel As Boolean = False   ' mark Date already added or removed a selected date
        Dim DT As Date = REturn_Date(e.Date, #12/31/2099#)

        If DT < Today Then Exit Sub ' no past date can be selected
        Remove_Handlers()
        For iCount As Integer = 0 To Selected_Dates_AM.Count - 1
            If Selected_Dates_AM(iCount) = DT Then
                DatSel = True
                Selected_Dates_AM.RemoveAt(iCount)
                Exit For
            End If
        Next
        If Not DatSel Then Selected_Dates_AM.Add(DT)
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Same toggle as the morning calendar, for Selected_Dates_PM.
    ''' </summary>
    Private Sub MonthCalendar_PM_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_PM.DayClick
        Dim DatSel As Boolean = False   ' mark Date already added or removed a selected date
        Dim DT As Date = REturn_Date(e.Date, #12/31/2099#)

        If DT < Today Then Exit Sub ' no past date can be selected
        Remove_Handlers()
        For iCount As Integer = 0 To Selected_Dates_PM.Count - 1
            If Selected_Dates_PM(iCount) = DT Then
                DatSel = True
                Selected_Dates_PM.RemoveAt(iCount)
                Exit For
            End If
        Next
        If Not DatSel Then Selected_Dates_PM.Add(DT)
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Same toggle as the morning calendar, for Selected_Dates_SP.
    ''' </summary>
    Private Sub MonthCalendar_SP_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_SP.DayClick
        Dim DatSel As Boolean = False   ' mark Date already added or removed a selected date
        Dim DT As Date = REturn_Date(e.Date, #12/31/2099#)

        If DT < Today Then Exit Sub ' no past date can be selected
        Remove_Handlers()
        For iCount As Integer = 0 To Selected_Dates_SP.Count - 1
            If Selected_Dates_SP(iCount) = DT Then
                DatSel = True
                Selected_Dates_SP.RemoveAt(iCount)
                Exit For
            End If
        Next
        If Not DatSel Then Selected_Dates_SP.Add(DT)
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Same toggle as the morning calendar, for Selected_Dates_HS.
    ''' </summary>
    Private Sub MonthCalendar_HS_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_HS.DayClick
        Dim DatSel As Boolean = False   ' mark Date already added or removed a selected date
        Dim DT As Date = REturn_Date(e.Date, #12/31/2099#)

        If DT < Today Then Exit Sub ' no past date can be selected
        Remove_Handlers()
        For iCount As Integer = 0 To Selected_Dates_HS.Count - 1
            If Selected_Dates_HS(iCount) = DT Then
                DatSel = True
                Selected_Dates_HS.RemoveAt(iCount)
                Exit For
            End If
        Next
        If Not DatSel Then Selected_Dates_HS.Add(DT)
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Leaving any quantity spinner also reruns the validation, in addition to its ValueChanged
    ''' handler.
    ''' </summary>
    Private Sub AM_Qty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AM_Qty.Leave, Noon_Qty.Leave, Ev_Qty.Leave, Bed_Qty.Leave
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' A change of PRN quantity reruns the validation, which applies the fraction bands to it.
    ''' </summary>
    Private Sub PRN_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRN_Qty.ValueChanged
        Remove_Handlers()
        Set_buttons()
    End Sub

    '################################################################################################################################################################################
    '################################################################################################################################################################################
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                CLOSING FORM                                                                                                        ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '################################################################################################################################################################################
    '################################################################################################################################################################################
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub
    ''' <summary>
    ''' While DT_Am's drop-down calendar is open, its ValueChanged handler is detached, so browsing
    ''' dates does not start a pass for each change. The CloseUp handler then runs one pass, and
    ''' that pass's Add_Handlers attaches the handler again. The three handlers below do the same
    ''' for the other pickers.
    ''' </summary>
    Private Sub DT_Am_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Am.DropDown
        RemoveHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged
    End Sub
    Private Sub DT_Noon_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Noon.DropDown
        RemoveHandler DT_Noon.ValueChanged, AddressOf DT_Am_ValueChanged
    End Sub
    Private Sub DT_Ev_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Ev.DropDown
        RemoveHandler DT_Ev.ValueChanged, AddressOf DT_Am_ValueChanged
    End Sub
    Private Sub DT_Bed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Bed.DropDown
        RemoveHandler DT_Bed.ValueChanged, AddressOf DT_Am_ValueChanged
    End Sub

    ''' <summary>
    ''' Closing any picker's drop-down runs the single pass that the DropDown handlers held back.
    ''' </summary>
    Private Sub DT_Am_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Am.CloseUp, DT_Bed.CloseUp, DT_Ev.CloseUp, DT_Noon.CloseUp
        Set_buttons()
    End Sub

    '################################################################################################################################################################################
    '################################################################################################################################################################################
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                SEARCH LIST MANAGEMENT                                                                                              ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '################################################################################################################################################################################
    '################################################################################################################################################################################

    Private Sub Search_TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Search_TextBox.TextChanged
        ' Any edit of the search text ends the loaded-SIG state, so the pass below hides
        ' Delete_Button. The suggestion list is refilled only from three characters on, and shown
        ' only when it has matches.
        Search_ListBox.Visible = False
        SIG_Loaded = False
        Set_buttons()
        If Search_TextBox.Text.Length >= 3 Then
            'Searching for entry
            Load_Search_Listbox()

            If Search_ListBox.Items.Count > 0 Then
                Search_ListBox.Visible = True
                Search_ListBox.BringToFront()
            Else
                Search_ListBox.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the suggestion list with every cached SIG whose upper-cased text contains Cleanup_SIG
    ''' of the search text. Only the stored side is upper-cased, so the search text is matched
    ''' exactly as Cleanup_SIG returns it.
    ''' </summary>
    Private Sub Load_Search_Listbox()
        Dim wSearch_Text As String
        Search_ListBox.Items.Clear()
        wSearch_Text = Cleanup_SIG(Search_TextBox.Text)
        For xcount As Integer = 0 To SIG_Convert_List.Count - 1
            If SIG_Convert_List(xcount).Message.ToUpper.Contains(wSearch_Text) Then
                Me.Search_ListBox.Items.Add(SIG_Convert_List(xcount).Message)
            End If
        Next xcount
    End Sub


    Private Sub Search_ListBox_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles Search_ListBox.DrawItem
        ' Break the text into parts:
        ' normal text, then the search term, and so on, and finally the remaining text
        Dim parts As New List(Of String)
        ' Splits the item text into alternating parts: the text before each case-insensitive match
        ' of the search text, then the match itself, and finally the remainder with trailing
        ' spaces trimmed. For example, "TAKE ONE TABLET" searched with "tab" gives "TAKE ONE ",
        ' "TAB", "LET".
        Dim text As String = Search_ListBox.Items(e.Index).ToString()
        Dim newstart As Integer = 0
        Dim start As Integer = 0
        ' Compare in uppercase to make the comparison case-independent.
        Do
            start = text.ToUpper().IndexOf(Search_TextBox.Text.ToUpper(), newstart)

            If start >= 0 Then
                parts.Add(text.Substring(newstart, start - newstart))
                newstart = start
                ' newstart was just set to start, so the length start + Length - newstart is
                ' simply the length of the search text.
                parts.Add(text.Substring(newstart, start + Search_TextBox.Text.Length - newstart))
                newstart = start + Search_TextBox.Text.Length
            End If
        Loop While start >= 0
        parts.Add(text.Substring(newstart, text.Length - newstart).TrimEnd)

        ' formatting
        'Brush for normal text
        Dim b As Brush = System.Drawing.Brushes.Black
        'Brush for the search term
        Dim b1 As Brush = System.Drawing.Brushes.Red

        ' Draw the backcolor of the listbox
        e.DrawBackground()

        ' Draw the text
        Dim bounds As Single = 1
        ' Parts are drawn left to right; after each one, bounds grows by what
        ' MeasureDisplayStringWidth returns for it. A part equal to the search text, ignoring
        ' case, is drawn with the red brush.
        For i As Integer = 0 To parts.Count - 1
            If parts(i).ToUpper = Search_TextBox.Text.ToUpper Then
                e.Graphics.DrawString(parts(i), _
                                      e.Font, b1, bounds, e.Bounds.Top + 1)
                bounds += MeasureDisplayStringWidth(parts(i), e.Font, b1, e.Bounds)
            Else
                e.Graphics.DrawString(parts(i), _
                          e.Font, b, bounds, e.Bounds.Top + 1)
                bounds += MeasureDisplayStringWidth(parts(i), e.Font, b, e.Bounds)
            End If
            ' Trailing spaces leave no ink, so the pixel measurement stops before them. The width
            ' of one space is added back so the next part is not drawn against the previous word;
            ' only one space is added however many the part ends with.
            If parts(i).EndsWith(" ") Then bounds += e.Graphics.MeasureString(" ", e.Font).Width()

        Next i

    End Sub

    ''' <summary>
    ''' Measures how far phrase reaches when drawn. It draws the phrase on a 32-bit bitmap with a
    ''' transparent background and finds the rightmost non-zero byte. The phrase is drawn at
    ''' myBounds.X, so the result is that offset plus the width of the ink.
    ''' </summary>
    Private Function MeasureDisplayStringWidth(ByVal phrase As String, ByVal workingFont As Font, ByVal myBrush As System.Drawing.Brush, ByVal myBounds As Rectangle) As Single
        'Find maximum display width of a phrase using a given Font
        Dim rec As New Rectangle(myBounds.X, 0, myBounds.Width, myBounds.Height)
        Dim screens = Screen.AllScreens()
        ' The bitmap is as wide as all screens' working areas added together, so even a long
        ' phrase fits without being cut off.
        Using bmp As New Bitmap(screens.Sum(Function(x) x.WorkingArea.Width), myBounds.Height, Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                g.DrawString(phrase, workingFont, myBrush, rec, StringFormat.GenericDefault)
                g.Flush()
            End Using
            Dim bits = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.ReadOnly, bmp.PixelFormat)
            ' Copies the locked pixel data into a managed byte array, the stride times the height,
            ' so it can be scanned.
            Dim numbytes As Integer = Math.Abs(bits.Stride) * bits.Height
            Dim bytes(numbytes - 1) As Byte
            Runtime.InteropServices.Marshal.Copy(bits.Scan0, bytes, 0, numbytes)

            ' rows holds one byte array per pixel row, each copied out of the flat buffer at row
            ' times stride.
            Dim rows(bmp.Height)() As Byte
            For row As Integer = bmp.Height - 1 To 0 Step -1
                Dim currentRow(bits.Stride) As Byte
                Array.Copy(bytes, row * bits.Stride, currentRow, 0, bits.Stride)
                rows(row) = currentRow
            Next
            ' Scans byte columns from the right and each column from the bottom up; the first
            ' non-zero byte marks the rightmost painted pixel. Each pixel takes four bytes, so
            ' byte column 151 returns 151/4 = 37.75 with VB's floating-point division.
            For col As Integer = bits.Stride - 1 To 0 Step -1
                For row As Integer = bmp.Height - 1 To 0 Step -1
                    If rows(row)(col) > 0 Then
                        Return col / 4
                    End If
                Next
            Next
        End Using
        ' A phrase that paints nothing, such as one made only of spaces, measures 0.
        Return 0
    End Function

    ''' <summary>
    ''' Loads the chosen SIG: its code goes into Int_Code, ZZT is checked when its drug form is
    ''' "ZZT", and Show_Intake_Info fills the slot controls from the code. The loop does not stop at
    ''' the first match, so if two entries have the same message the last one wins.
    ''' </summary>
    Private Sub Search_ListBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Search_ListBox.MouseDoubleClick
        If Search_ListBox.SelectedItems.Count > 0 Then

            Search_ListBox.Visible = False

            For j As Integer = 0 To SIG_Convert_List.Count - 1
                If SIG_Convert_List(j).Message = Search_ListBox.SelectedItem Then
                    Int_Code.Text = SIG_Convert_List(j).Return_Code
                    ZZT.Checked = (SIG_Convert_List(j).Drug_Form = "ZZT")
                    ' The search text is set while its handler is detached, so this change neither
                    ' clears SIG_Loaded nor refills and reopens the suggestion list. The handler
                    ' is attached again right after.
                    RemoveHandler Search_TextBox.TextChanged, AddressOf Search_TextBox_TextChanged
                    Search_TextBox.Text = SIG_Convert_List(j).Message
                    Show_Intake_Info()
                    SIG_Loaded = True
                    AddHandler Search_TextBox.TextChanged, AddressOf Search_TextBox_TextChanged
                End If
            Next

        End If
        ' Runs even when nothing was selected. After a load it shows Delete_Button, because
        ' SIG_Loaded is now True.
        Set_buttons()
    End Sub

    '################################################################################################################################################################################
    '################################################################################################################################################################################
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                SAVE TO DB                                                                                                          ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '##########                                                                                                                                                                    ##########
    '################################################################################################################################################################################
    '################################################################################################################################################################################
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Saves the current SIG and code. It counts rows for the cleaned SIG, then inserts a row
        ' when there are none, or otherwise updates every row with that SIG, setting DRUG_FORM to
        ' 'ZZT' or '' from the ZZT box. Afterwards the cache is reloaded and the form cleared for
        ' the next entry.
        Dim MySQL_Conn As New SQL_Connectors(1)
        Dim GoodCode As Integer = 0


        If Common.OpenConnection2(MySQL_Conn.Conn, Common.Stats_DataBase, True, False) Then
            MySQL_Conn.Cmd = MySQL_Conn.Conn.CreateCommand
            MySQL_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM SIG_CONVERT WHERE SIG = @SIG"
            MySQL_Conn.Cmd.Parameters.AddWithValue("@SIG", Cleanup_SIG(Search_TextBox.Text))
            ' The count decides between insert and update: 0 means the SIG is not in the table
            ' yet.
            GoodCode = MySQL_Conn.Cmd.ExecuteScalar
            ' @INTAKE_CODE joins @SIG on the same command. Parameters stay on the command when
            ' CommandText is replaced, so the insert or update uses both.
            MySQL_Conn.Cmd.Parameters.AddWithValue("@INTAKE_CODE", Int_Code.Text)
            If GoodCode = 0 Then
                MySQL_Conn.Cmd.CommandText = "INSERT INTO SIG_CONVERT (INTAKE_CODE, SIG, DRUG_FORM) VALUES (@INTAKE_CODE, @SIG,"
                If ZZT.Checked Then
                    MySQL_Conn.Cmd.CommandText += "'ZZT')"
                Else
                    MySQL_Conn.Cmd.CommandText += "'')"
                End If
                MySQL_Conn.Cmd.ExecuteNonQuery()
                MsgBox("SIG : " + Cleanup_SIG(Search_TextBox.Text) + " inserted in DB")
            Else
                MySQL_Conn.Cmd.CommandText = "UPDATE SIG_CONVERT SET INTAKE_CODE = @INTAKE_CODE,"
                MySQL_Conn.Cmd.CommandText += " SIG = @SIG,"
                If ZZT.Checked Then
                    MySQL_Conn.Cmd.CommandText += " DRUG_FORM = 'ZZT'"
                Else
                    MySQL_Conn.Cmd.CommandText += " DRUG_FORM = ''"
                End If
                MySQL_Conn.Cmd.CommandText += " WHERE SIG = @SIG"
                MySQL_Conn.Cmd.ExecuteNonQuery()
                MsgBox("SIG : " + Cleanup_SIG(Search_TextBox.Text) + " updated in DB")
            End If
            MySQL_Conn.Conn.Close()
        End If
        MySQL_Conn.Dispose()
        ' The reload puts the saved entry into the suggestion source. Clearing the search text
        ' then fires its handler, which clears SIG_Loaded, and resetting and parsing the code
        ' clears every slot before the final pass.
        Load_SIG_Convert_List() ' Reload List
        Search_TextBox.Text = ""
        Int_Code.Text = "0;0;0;0"
        Show_Intake_Info()
        Set_buttons()

    End Sub

    ''' <summary>
    ''' Deletes every row for the cleaned search text once the count shows at least one exists, and
    ''' reports the result either way. It then reloads the cache and clears SIG_Loaded so the pass
    ''' hides Delete_Button. The slot controls keep their values.
    ''' </summary>
    Private Sub Delete_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Button.Click
        Dim MySQL_Conn As New SQL_Connectors(1)
        Dim GoodCode As Integer = 0


        If Common.OpenConnection2(MySQL_Conn.Conn, Common.Stats_DataBase, True, False) Then
            MySQL_Conn.Cmd = MySQL_Conn.Conn.CreateCommand
            MySQL_Conn.Cmd.CommandText = "SELECT COUNT(*) FROM SIG_CONVERT WHERE SIG = @SIG"
            MySQL_Conn.Cmd.Parameters.AddWithValue("@SIG", Cleanup_SIG(Search_TextBox.Text))
            ' A count of 0 means there is nothing to delete, so only a message is shown and the
            ' table is left as it was.
            GoodCode = MySQL_Conn.Cmd.ExecuteScalar
            If GoodCode = 0 Then
                MsgBox("SIG : " + Cleanup_SIG(Search_TextBox.Text) + " not found in DB.  could not Remove", MsgBoxStyle.Critical)
            Else
                MySQL_Conn.Cmd.CommandText = "DELETE FROM SIG_CONVERT WHERE SIG = @SIG"
                MySQL_Conn.Cmd.ExecuteNonQuery()
                MsgBox("SIG : " + Cleanup_SIG(Search_TextBox.Text) + " Removed from DB")

            End If
            MySQL_Conn.Conn.Close()
        End If
        MySQL_Conn.Dispose()
        Load_SIG_Convert_List()
        SIG_Loaded = False
        Set_buttons()

    End Sub

End Class
