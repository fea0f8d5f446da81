' Turns a stored intake-time code into the state of the DrugInfo form's schedule controls.
' Show_PM_Intake_Time fills Noon_ListBox, Noon_Qty, PM_xxdays, DT_Noon and Selected_Dates_PM, and
' Show_SP_Intake_Time parses the same way into Ev_ListBox, Ev_Qty, SP_xxdays, DT_Ev and
' Selected_Dates_SP. Each routine first resets its controls. It then finds a marker in the code
' (PRN/XXXX, plain number, SPC, ODDS, EVEN, MTH, "~" date list or weekday abbreviations), checks
' the matching list item, fills any date and cuts the code down to its leading quantity. A shared
' exit label writes that remaining text into the Qty control, so every branch must leave Int_Time
' holding either the quantity text or something non-numeric.
Partial Module DrugInfo_Module

    ''' <summary>
    ''' Nothing is returned: the decoded schedule exists only as checked items, dates and quantities
    ''' on the DrugInfo form.
    ''' </summary>
    Sub Show_PM_Intake_Time(ByVal Int_Time As String)

        ' Unchecks items 0 to 14, so the list must hold at least 15 items; without this reset and
        ' the restored defaults, state from the previously shown code would remain.
        For I = 0 To 14
            DrugInfo.Noon_ListBox.SetItemChecked(I, False)
        Next
        DrugInfo.PM_xxdays.Value = 3
        DrugInfo.Noon_Qty.Value = 0
        DrugInfo.DT_Noon.Visible = False
        DrugInfo.MonthCalendar_PM.Visible = False

        Dim S As String
        Dim Thisday As Integer
        Dim Days As Integer
        Dim bg As Integer
        Dim mj As Integer
        Dim searchweekday As Integer

        ' PRN and XXXX codes skip all parsing; their text is not numeric, so the exit step leaves
        ' Qty at 0 and no item checked.
        If Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX") Then  'PRN
            GoTo Show_PM_Intake_Timeret
        End If

        ' A plain number is a daily quantity, e.g. "2" checks item 0 and the exit step sets Qty to
        ' 2, while "0" leaves both cleared.
        If IsNumeric(Int_Time) Then
            If CSng(Int_Time) <> 0 Then DrugInfo.Noon_ListBox.SetItemChecked(0, True)
        Else
            ' Every marker test uses IndexOf > 0, so a marker needs at least one character (the
            ' quantity) before it; a code starting with a marker falls to the weekday branch.
            ' Markers are tried in the order SPC, ODDS, EVEN, MTH, "~", and the first one present
            ' wins.
            If Int_Time.IndexOf("SPC") > 0 Then   'special periods coded as SPC02040802
                Thisday = Int_Time.IndexOf("SPC")
                ' The two digits after SPC choose the period: "02" checks item 1, any other value
                ' is an every-N-days period. The next six characters go to REturn_Date as the
                ' start date; a shorter code makes Substring throw, and nothing here catches it.
                If Int_Time.Substring(Thisday + 3, 2) = "02" Then 'dayotnight option
                    DrugInfo.Noon_ListBox.SetItemChecked(1, True)
                    DrugInfo.DT_Noon.Visible = True
                    DrugInfo.DT_Noon.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(Thisday + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, Thisday)
                Else
                    ' E.g. "2SPC05" plus six date characters: Thisday=1, "05" sets PM_xxdays to 5
                    ' and checks item 2, and Int_Time becomes "2", so Qty ends at 2.
                    DrugInfo.PM_xxdays.Value = CDec(Int_Time.Substring(Thisday + 3, 2))
                    DrugInfo.PM_xxdays.Visible = True
                    DrugInfo.Noon_ListBox.SetItemChecked(2, True)
                    DrugInfo.DT_Noon.Visible = True
                    DrugInfo.DT_Noon.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(Thisday + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, Thisday)
                End If

            ElseIf Int_Time.IndexOf("ODDS") > 0 Then 'odd days coded as thu fri sat sun ODDS
                ' ODDS and EVEN only check item 5 or 6 and trim the code to the quantity; they
                ' fill no date.
                Thisday = Int_Time.IndexOf("ODDS")
                DrugInfo.Noon_ListBox.SetItemChecked(5, True)
                Int_Time = Int_Time.Substring(0, Thisday)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then 'even days coded as thu fri EVEN
                Thisday = Int_Time.IndexOf("EVEN")
                DrugInfo.Noon_ListBox.SetItemChecked(6, True)
                Int_Time = Int_Time.Substring(0, Thisday)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then  'xxxWkMTHxx or xxxWkDyDayMTH
                ' "DY" anywhere in the code selects the same-day-each-month form (item 3);
                ' otherwise the code is read as an Nth weekday of the month (item 4).
                If Int_Time.IndexOf("DY") > 0 Then
                    'Specific day every month
                    DrugInfo.Noon_ListBox.SetItemChecked(3, True) 'Each day of month
                    Thisday = Int_Time.IndexOf("MTH")
                    Days = Int_Time.IndexOf("DY")
                    ' The day number lies between one character past MTH and DY, padded to two
                    ' digits and joined to the current four-digit year and padded month. E.g.
                    ' "2MTHx15DY": Thisday=1, Days=7, Substring(5, 2)="15".
                    DrugInfo.DT_Noon.Value = Cmn_NonSQL.REturn_Date(Year(Now).ToString & Month(Now).ToString.PadLeft(2, "0") & Int_Time.Substring(Thisday + 4, Days - Thisday - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
                Else
                    'nth eg 1st, WED every month
                    Thisday = Int_Time.IndexOf("MTH")
                    ' Wraps the two characters before the final one in parentheses, so a weekday
                    ' is found only when one of the *_Abbrev values equals exactly that bracketed
                    ' form.
                    S = "(" & Int_Time.Substring(Int_Time.Length - 3, 2) & ")"

                    ' Values follow DayOfWeek, Sunday 0 to Saturday 6; if nothing matches,
                    ' searchweekday keeps its initial 0 and Sundays are counted.
                    If S = Sat_Abbrev Then
                        searchweekday = 6
                    ElseIf S = Sun_Abbrev Then
                        searchweekday = 0
                    ElseIf S = Mon_Abbrev Then
                        searchweekday = 1
                    ElseIf S = Tue_Abbrev Then
                        searchweekday = 2
                    ElseIf S = Wed_Abbrev Then
                        searchweekday = 3
                    ElseIf S = Thu_Abbrev Then
                        searchweekday = 4
                    ElseIf S = Fri_Abbrev Then
                        searchweekday = 5
                    End If
                    bg = 0
                    ' Loads days 1 to 28 of the current month into DT_Noon and stops at the Nth
                    ' match, N being the one digit after MTH and its next character. E.g. N=2,
                    ' Wednesday, month starting Monday: matches fall on the 3rd and 10th, so the
                    ' picker stops on the 10th. If no Nth match occurs by day 28, it stays on the
                    ' 28th.
                    For mj = 1 To 28
                        DrugInfo.DT_Noon.Value = Cmn_NonSQL.REturn_Date(Year(Now).ToString & Month(Now).ToString.PadLeft(2, "0") & mj.ToString.PadLeft(2, "0"), #12/31/2099#)
                        If DrugInfo.DT_Noon.Value.DayOfWeek = searchweekday Then
                            bg += 1
                            If bg = Int_Time.Substring(Thisday + 4, 1) Then Exit For
                        End If
                    Next

                    DrugInfo.Noon_ListBox.SetItemChecked(4, True)  'Nth of every month
                End If
                ' Both MTH forms show the date picker and trim the code to the quantity before
                ' MTH.
                DrugInfo.DT_Noon.Visible = True
                Thisday = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, Thisday)

            ElseIf Int_Time.IndexOf("~") > 0 Then      ' Specific dates ~30/12/2005:3/5/2005
                DrugInfo.Noon_ListBox.SetItemChecked(7, True)
                ' The date list is rebuilt from the code on every call rather than appended to.
                Selected_Dates_PM.Clear()
                ' Text after "~" is split on ":" into date strings, while Int_Time keeps only the
                ' quantity before "~".
                Dim MyArray As String() = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
                Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
                For I = 0 To MyArray.Length - 1
                    ' Each date is parsed on its own, so one that throws is skipped without losing
                    ' the rest; dates before today are not added.
                    Try
                        If Cmn_NonSQL.REturn_Date(MyArray(I), #12/31/2099#).Date >= Today.Date Then 'don't add expired dates
                            Selected_Dates_PM.Add(Cmn_NonSQL.REturn_Date(MyArray(I), #12/31/2099#))
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' Split always returns at least one element, so this adds a date two days back
                ' whenever no date was kept.
                If MyArray.Length > 0 And Selected_Dates_PM.Count = 0 Then Selected_Dates_PM.Add(Today.AddDays(-2))  'show last period to prevent next one being auto-selected and auto-generated

            Else
                '550TU or SAAMTU or 33MO or 2SA or 2SAMTU fudge
                If Int_Time.Contains(Mon_Abbrev) Or Int_Time.Contains(Tue_Abbrev) Or Int_Time.Contains(Wed_Abbrev) Or _
                    Int_Time.Contains(Thu_Abbrev) Or Int_Time.Contains(Fri_Abbrev) Or Int_Time.Contains(Sat_Abbrev) Or Int_Time.Contains(Sun_Abbrev) Then

                    ' The quantity is the text before "(" and Int_Time is cut from "(" onward.
                    ' With no "(" IndexOf is -1 and Substring throws, and an empty prefix fails
                    ' CSng; both are swallowed, leaving Qty at 0 and Int_Time unchanged.
                    Try
                        Thisday = Int_Time.IndexOf("(")
                        DrugInfo.Noon_Qty.Value = CSng(Int_Time.Substring(0, Thisday))
                        Int_Time = Int_Time.Substring(Thisday, Int_Time.Length - Thisday)
                    Catch ex As Exception
                    End Try

                End If

                ' Each weekday found checks its item (Monday 9, Sunday 8, Saturday 14, the rest
                ' through the Chk_ constants) and is removed from the text, so a code listing
                ' several days checks all of them.
                If Int_Time.Contains(Mon_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(9, True)
                    Int_Time = Int_Time.Replace(Mon_Abbrev, "")
                End If
                If Int_Time.Contains(Tue_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(Chk_Tue, True)
                    Int_Time = Int_Time.Replace(Tue_Abbrev, "")
                End If
                If Int_Time.Contains(Wed_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(Chk_Wed, True)
                    Int_Time = Int_Time.Replace(Wed_Abbrev, "")
                End If
                If Int_Time.Contains(Thu_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(Chk_Thu, True)
                    Int_Time = Int_Time.Replace(Thu_Abbrev, "")
                End If
                If Int_Time.Contains(Fri_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(Chk_Fri, True)
                    Int_Time = Int_Time.Replace(Fri_Abbrev, "")
                End If
                If Int_Time.Contains(Sat_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(14, True)
                    Int_Time = Int_Time.Replace(Sat_Abbrev, "")
                End If
                ' After this last check the remaining text is replaced by the quantity already
                ' read, so the exit step writes the same Qty; a non-numeric code with no
                ' recognised marker ends with Qty 0 and nothing checked.
                If Int_Time.Contains(Sun_Abbrev) Then
                    DrugInfo.Noon_ListBox.SetItemChecked(8, True)
                    Int_Time = Int_Time.Replace(Sun_Abbrev, "")
                End If
                'Writing pill count in Qty textbox
                Int_Time = CStr(DrugInfo.Noon_Qty.Value)

            End If
        End If

' Shared exit for every branch: "0", non-numeric text, or a value the Qty control rejects gives 0;
' otherwise the remaining quantity text is loaded with CDec.
Show_PM_Intake_Timeret:

        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                DrugInfo.Noon_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                DrugInfo.Noon_Qty.Value = 0
            End Try
        Else
            DrugInfo.Noon_Qty.Value = 0
        End If


    End Sub

    ''' <summary>
    ''' Same decoding as Show_PM_Intake_Time, written to the evening controls and Selected_Dates_SP;
    ''' item indices carry the same meaning in both lists.
    ''' </summary>
    Sub Show_SP_Intake_Time(ByVal Int_Time As String)

        ' Reset clears items 0 to 14 and restores the defaults, so nothing from the previous code
        ' remains.
        For I = 0 To 14
            DrugInfo.Ev_ListBox.SetItemChecked(I, False)
        Next
        DrugInfo.SP_xxdays.Value = 3
        DrugInfo.Ev_Qty.Value = 0
        DrugInfo.DT_Ev.Visible = False
        DrugInfo.MonthCalendar_SP.Visible = False

        Dim S As String
        Dim Thisday As Integer
        Dim Days As Integer
        Dim bg As Integer
        Dim mj As Integer
        Dim searchweekday As Integer

        ' PRN and XXXX codes go straight to the exit, where their non-numeric text gives Qty 0.
        If Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX") Then  'PRN
            GoTo Show_SP_Intake_Timeret
        End If

        ' A nonzero plain number checks item 0, and the exit step loads it as the quantity.
        If IsNumeric(Int_Time) Then

            If CSng(Int_Time) <> 0 Then DrugInfo.Ev_ListBox.SetItemChecked(0, True)

        Else
            ' Markers must follow at least one character, and the first in the order SPC, ODDS,
            ' EVEN, MTH, "~" wins.
            If Int_Time.IndexOf("SPC") > 0 Then   'special periods coded as SPC02040802
                Thisday = Int_Time.IndexOf("SPC")
                If Int_Time.Substring(Thisday + 3, 2) = "02" Then 'dayotnight option
                    DrugInfo.Ev_ListBox.SetItemChecked(1, True)
                    DrugInfo.DT_Ev.Visible = True
                    DrugInfo.DT_Ev.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(Thisday + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, Thisday)
                Else
                    ' Any SPC period other than "02" becomes the every-N-days count, shown in
                    ' SP_xxdays with item 2 checked.
                    DrugInfo.SP_xxdays.Value = CDec(Int_Time.Substring(Thisday + 3, 2))
                    DrugInfo.SP_xxdays.Visible = True
                    DrugInfo.Ev_ListBox.SetItemChecked(2, True)
                    DrugInfo.DT_Ev.Visible = True
                    DrugInfo.DT_Ev.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(Thisday + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, Thisday)
                End If

            ElseIf Int_Time.IndexOf("ODDS") > 0 Then
                ' Checks item 5 and keeps the quantity before ODDS; EVEN below does the same with
                ' item 6.
                Thisday = Int_Time.IndexOf("ODDS")
                DrugInfo.Ev_ListBox.SetItemChecked(5, True)
                Int_Time = Int_Time.Substring(0, Thisday)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Thisday = Int_Time.IndexOf("EVEN")
                DrugInfo.Ev_ListBox.SetItemChecked(6, True)
                Int_Time = Int_Time.Substring(0, Thisday)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then  'xxxWkMTHxx or xxxWkDyDayMTH
                If Int_Time.IndexOf("DY") > 0 Then
                    'Specific day every month
                    DrugInfo.Ev_ListBox.SetItemChecked(3, True) 'Each day of month
                    Thisday = Int_Time.IndexOf("MTH")
                    Days = Int_Time.IndexOf("DY")
                    ' Builds a four-digit-year date with the day number taken between MTH plus one
                    ' character and DY.
                    DrugInfo.DT_Ev.Value = Cmn_NonSQL.REturn_Date(Year(Now).ToString & Month(Now).ToString.PadLeft(2, "0") & Int_Time.Substring(Thisday + 4, Days - Thisday - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
                Else
                    'nth eg 1st, WED every month
                    Thisday = Int_Time.IndexOf("MTH")
                    ' The weekday is the two characters before the final one, bracketed to compare
                    ' against the *_Abbrev values.
                    S = "(" & Int_Time.Substring(Int_Time.Length - 3, 2) & ")"

                    If S = Sat_Abbrev Then
                        searchweekday = 6
                    ElseIf S = Sun_Abbrev Then
                        searchweekday = 0
                    ElseIf S = Mon_Abbrev Then
                        searchweekday = 1
                    ElseIf S = Tue_Abbrev Then
                        searchweekday = 2
                    ElseIf S = Wed_Abbrev Then
                        searchweekday = 3
                    ElseIf S = Thu_Abbrev Then
                        searchweekday = 4
                    ElseIf S = Fri_Abbrev Then
                        searchweekday = 5
                    End If
                    bg = 0

                    ' Unlike the noon loop, this one builds the date with the last two digits of
                    ' the year, while the DY branch above uses four; REturn_Date receives both
                    ' forms.
                    For mj = 1 To 28
                        DrugInfo.DT_Ev.Value = Cmn_NonSQL.REturn_Date(Year(Now).ToString.Substring(2, 2) & Month(Now).ToString.PadLeft(2, "0") & mj.ToString.PadLeft(2, "0"), #12/31/2099#)
                        If DrugInfo.DT_Ev.Value.DayOfWeek = searchweekday Then
                            bg += 1
                            ' Stops at the Nth matching weekday, N being the one digit after MTH
                            ' and its next character; otherwise DT_Ev stays on the 28th.
                            If bg = Int_Time.Substring(Thisday + 4, 1) Then Exit For
                        End If
                    Next

                    DrugInfo.Ev_ListBox.SetItemChecked(4, True)  'Nth of every month
                End If
                DrugInfo.DT_Ev.Visible = True
                Thisday = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, Thisday)
            ElseIf Int_Time.IndexOf("~") > 0 Then      ' Specific dates ~30/12/2005:3/5/2005

                DrugInfo.Ev_ListBox.SetItemChecked(7, True)
                Selected_Dates_SP.Clear()
                ' Dates after "~" are split on ":", and Int_Time keeps the quantity before "~".
                Dim MyArray As String() = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
                Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
                For I = 0 To MyArray.Length - 1
                    Try
                        If Cmn_NonSQL.REturn_Date(MyArray(I), #12/31/2099#).Date >= Today.Date Then 'don't add expired dates
                            Selected_Dates_SP.Add(Cmn_NonSQL.REturn_Date(MyArray(I), #12/31/2099#))
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' Because Split returns at least one element, a code whose dates are all past or
                ' unreadable gets today minus two days.
                If MyArray.Length > 0 And Selected_Dates_SP.Count = 0 Then Selected_Dates_SP.Add(Today.AddDays(-2))  'show last period to prevent next one being auto-selected and auto-generated

            Else
                '550TU or SAAMTU or 33MO or 2SA or 2SAMTU fudge or 33

                If Int_Time.Contains(Mon_Abbrev) Or Int_Time.Contains(Tue_Abbrev) Or Int_Time.Contains(Wed_Abbrev) Or _
                    Int_Time.Contains(Thu_Abbrev) Or Int_Time.Contains(Fri_Abbrev) Or Int_Time.Contains(Sat_Abbrev) Or Int_Time.Contains(Sun_Abbrev) Then

                    ' A missing "(" or an empty quantity prefix throws and is swallowed, leaving
                    ' Ev_Qty at 0.
                    Try
                        Thisday = Int_Time.IndexOf("(")
                        DrugInfo.Ev_Qty.Value = CSng(Int_Time.Substring(0, Thisday))
                        Int_Time = Int_Time.Substring(Thisday, Int_Time.Length - Thisday)
                    Catch ex As Exception
                    End Try

                End If

                ' Each weekday found checks its item and is removed; Ev_Qty then replaces the
                ' remaining text as the value for the exit step.
                If Int_Time.Contains(Mon_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(9, True)
                    Int_Time = Int_Time.Replace(Mon_Abbrev, "")
                End If
                If Int_Time.Contains(Tue_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(Chk_Tue, True)
                    Int_Time = Int_Time.Replace(Tue_Abbrev, "")
                End If
                If Int_Time.Contains(Wed_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(Chk_Wed, True)
                    Int_Time = Int_Time.Replace(Wed_Abbrev, "")
                End If
                If Int_Time.Contains(Thu_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(Chk_Thu, True)
                    Int_Time = Int_Time.Replace(Thu_Abbrev, "")
                End If
                If Int_Time.Contains(Fri_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(Chk_Fri, True)
                    Int_Time = Int_Time.Replace(Fri_Abbrev, "")
                End If
                If Int_Time.Contains(Sat_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(14, True)
                    Int_Time = Int_Time.Replace(Sat_Abbrev, "")
                End If
                If Int_Time.Contains(Sun_Abbrev) Then
                    DrugInfo.Ev_ListBox.SetItemChecked(8, True)
                    Int_Time = Int_Time.Replace(Sun_Abbrev, "")
                End If
                'Writing pill count in Qty textbox
                Int_Time = CStr(DrugInfo.Ev_Qty.Value)

            End If
        End If

Show_SP_Intake_Timeret:

        ' Exit step: a nonzero numeric text is loaded into Ev_Qty, and anything else, or a
        ' rejected value, gives 0.
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                DrugInfo.Ev_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                DrugInfo.Ev_Qty.Value = 0
            End Try
        Else
            DrugInfo.Ev_Qty.Value = 0
        End If

    End Sub

End Module
