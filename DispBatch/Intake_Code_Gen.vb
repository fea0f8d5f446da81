' Builds a dosing intake code from four intake slots (AM, Noon, evening and bedtime), or from a
' PRN quantity or a special-instructions flag. Most control events detach the form's handlers and
' run Set_buttons, which checks each slot's quantity and checked schedule options, colours the
' controls, shows the date pickers or calendars a choice needs and resizes the form. When no error
' message is left, Set_buttons calls Set_Intake_code to write the semicolon-separated code into
' Int_Code; otherwise Int_Code shows XXXX and OK is disabled. Each slot keeps its custom dates in
' its own list, toggled by calendar clicks and drawn by a shared DayRender handler. OK copies the
' code to the clipboard, and Cancel can store it with the SIG text in SIG_CONVERT.
Imports MySql.Data.MySqlClient
Imports System.Drawing
Imports System.Math

''' <summary>
''' Slot naming is not uniform: the AM slot uses AM_ controls, Noon uses Noon_ with PM_xxdays and
''' MonthCalendar_PM, evening uses Ev_ with SP_xxdays and MonthCalendar_SP, and bedtime uses Bed_
''' with HS_xxdays and MonthCalendar_HS.
''' </summary>
Public Class Intake_Code_Gen
    Dim AM_Custom_dates(0) As Date
    ''' <summary>
    ''' Custom dates picked on each slot's calendar. A day click adds a date or removes it, so a
    ''' date appears at most once, and Set_Intake_code sorts the list in place before writing it
    ''' out.
    ''' </summary>
    Dim Selected_Dates_AM As List(Of Date) = New List(Of Date)
    Dim Selected_Dates_PM As List(Of Date) = New List(Of Date)
    Dim Selected_Dates_SP As List(Of Date) = New List(Of Date)
    Dim Selected_Dates_HS As List(Of Date) = New List(Of Date)
    Dim Selected_Dates_Hold As List(Of Date) = New List(Of Date)
    Dim Count As Integer, Passes As Integer
    ''' <summary>
    ''' Holds the last code built by Set_Intake_code: "PRN" plus a quantity, "XXXX" for special
    ''' instructions, "N/A" before anything else is chosen, or four slot codes joined by ";".
    ''' </summary>
    Public Intake_Time As String
    ''' <summary>
    ''' Weekday tokens appended to a slot code, one per checked weekday, e.g. Monday and Wednesday
    ''' give "(MO)(WE)".
    ''' </summary>
    Const Mon_Abbrev = "(MO)"
    Const Tue_Abbrev = "(TU)"
    Const Wed_Abbrev = "(WE)"
    Const Thu_Abbrev = "(TH)"
    Const Fri_Abbrev = "(FR)"
    Const Sat_Abbrev = "(SA)"
    Const Sun_Abbrev = "(SU)"
    Const Sun_Full = "Sunday"
    Const Mon_Full = "Monday"
    Const Tue_Full = "Tuesday"
    Const Wed_Full = "Wednesday"
    Const Thu_Full = "Thursday"
    Const Fri_Full = "Friday"
    Const Sat_Full = "Saturday"

    ''' <summary>
    ''' Item positions in each of the four checked list boxes. Checked indices are compared against
    ''' these numbers, so the list items must keep this order. Any value below Chk_Sun is a single
    ''' schedule pattern and Chk_Sun to Chk_Sat are weekdays.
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
    ''' Highest item index, not a count: loops run 0 To 14 over 15 items, and All_Times is sized to
    ''' 15 entries.
    ''' </summary>
    Public Const Nb_Possible_Times As Integer = 14

    ''' <summary>
    ''' Builds the code from the current control values without validating them, so it is called
    ''' only from Set_buttons once no error message is left. A slot with quantity 0 writes "0".
    ''' Otherwise it writes the quantity text followed by one token per checked item, in ascending
    ''' item order, because CheckedIndices is walked from first to last.
    ''' </summary>
    Public Sub Set_Intake_code()
        Dim Qty1 As String, Qty2 As String
        Dim Qty3 As String, Qty4 As String
        Qty1 = "0"
        Qty2 = "0"
        Qty3 = "0"
        Qty4 = "0"
        ' Stays "N/A" only if no branch below replaces it; each of the three branches does, so it
        ' is only a starting value.
        Intake_Time = "N/A"
        If PRN_Check.Checked Then
            Intake_Time = "PRN" & PRN_Qty.Value.ToString
        ElseIf Special_Instr_Check.Checked Then
            Intake_Time = "XXXX"
        Else

            ' AM slot. Example: quantity Q with Monday and Friday checked gives "Q(MO)(FR)"; with
            ' "every 10 days" and AM_xxdays at 10 it gives "QSPC10" followed by the start date
            ' from DT_Am as yyMMdd.
            If AM_Qty.Value > 0 Then
                Qty1 = AM_Qty.Value.ToString
                For idx = 0 To AM_ListBox.CheckedItems.Count - 1
                    ' Every-other-day is written as a 2-day interval, "SPC02", followed by the
                    ' two-digit year, month and day of the start date in DT_Am.
                    If AM_ListBox.CheckedIndices(idx) = Chk_Ev_Oth_Day Then
                        Qty1 &= "SPC02"
                        Qty1 &= DT_Am.Value.Year.ToString.Substring(2, 2)
                        Qty1 &= DT_Am.Value.Month.ToString.PadLeft(2, "0")
                        Qty1 &= DT_Am.Value.Day.ToString.PadLeft(2, "0")
                    End If
                    If AM_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then
                        ' The interval is padded to two digits, so 7 gives "SPC07"; the start date
                        ' follows in the same yyMMdd layout as the every-other-day case.
                        Qty1 &= "SPC" & AM_xxdays.Value.ToString.PadLeft(2, "0")
                        Qty1 &= DT_Am.Value.Year.ToString.Substring(2, 2)
                        Qty1 &= DT_Am.Value.Month.ToString.PadLeft(2, "0")
                        Qty1 &= DT_Am.Value.Day.ToString.PadLeft(2, "0")
                    End If
                    If AM_ListBox.CheckedIndices(idx) = Chk_Odd Then Qty1 &= "ODDS"
                    If AM_ListBox.CheckedIndices(idx) = Chk_Even Then Qty1 &= "EVEN"
                    ' Fixed day of the month from DT_Am, not padded: day 5 gives "MTH(5DY)".
                    ' Set_buttons allows only days 1 to 28 here.
                    If AM_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month                   
                        Qty1 &= "MTH(" & DT_Am.Value.Day.ToString & "DY)"
                    End If
                    If AM_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                        ' Nth occurrence of that weekday in its month: days 1-7 give 1, 8-14 give
                        ' 2, and so on. Day 15 gives (15+6)\7 = 3, so a Wednesday yields
                        ' "MTH(3WE)" from the first two letters of the upper-cased weekday name.
                        Dim Week_No As Integer = (DT_Am.Value.Day + 6) \ 7
                        Qty1 &= "MTH(" & Week_No.ToString & DT_Am.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                    End If

                    If AM_ListBox.CheckedIndices(idx) = Chk_Sun Then Qty1 &= Sun_Abbrev
                    If AM_ListBox.CheckedIndices(idx) = Chk_Mon Then Qty1 &= Mon_Abbrev
                    If AM_ListBox.CheckedIndices(idx) = Chk_Tue Then Qty1 &= Tue_Abbrev
                    If AM_ListBox.CheckedIndices(idx) = Chk_Wed Then Qty1 &= Wed_Abbrev
                    If AM_ListBox.CheckedIndices(idx) = Chk_Thu Then Qty1 &= Thu_Abbrev
                    If AM_ListBox.CheckedIndices(idx) = Chk_Fri Then Qty1 &= Fri_Abbrev
                    If AM_ListBox.CheckedIndices(idx) = Chk_Sat Then Qty1 &= Sat_Abbrev
                    ' Custom dates are written after "~" as yyMMdd values, each followed by ":".
                    ' Sorting keeps them in date order in the code.
                    If AM_ListBox.CheckedIndices(idx) = Chk_Custom Then
                        Qty1 &= "~"
                        Selected_Dates_AM.Sort()
                        For idx2 = 0 To Selected_Dates_AM.Count - 1
                            Qty1 &= Format(Selected_Dates_AM(idx2).Date, "yyMMdd") & ":"
                        Next
                        ' Drops the trailing ":". With an empty list this would remove the "~"
                        ' itself, but Set_buttons blocks that case when Custom is the first
                        ' checked item.
                        Qty1 = Qty1.Substring(0, Qty1.Length - 1)
                    End If
                Next
            Else
                Qty1 = "0"
            End If

            If Noon_Qty.Value > 0 Then
                Qty2 = Noon_Qty.Value.ToString
                ' Same encoding as AM, using DT_Noon, PM_xxdays and Selected_Dates_PM. The tests
                ' are in a different order here, but each index matches only one constant, so the
                ' token order still follows the item order.
                For idx = 0 To Noon_ListBox.CheckedItems.Count - 1
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month
                        Qty2 &= "MTH(" & DT_Noon.Value.Day.ToString & "DY)"
                    End If
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then
                        Qty2 &= "SPC" & PM_xxdays.Value.ToString.PadLeft(2, "0")
                        Qty2 &= DT_Noon.Value.Year.ToString.Substring(2, 2)
                        Qty2 &= DT_Noon.Value.Month.ToString.PadLeft(2, "0")
                        Qty2 &= DT_Noon.Value.Day.ToString.PadLeft(2, "0")
                    End If
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                        Dim Week_No As Integer
                        Week_No = (DT_Noon.Value.Day + 6) \ 7
                        Qty2 &= "MTH(" & Week_No.ToString & DT_Noon.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                    End If
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Odd Then Qty2 &= "ODDS"
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Even Then Qty2 &= "EVEN"
                    ' Every-other-day and the weekdays share one If/ElseIf chain; an index can
                    ' match only one of them, so this gives the same result as separate tests.
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Ev_Oth_Day Then
                        Qty2 &= "SPC02"
                        Qty2 &= DT_Noon.Value.Year.ToString.Substring(2, 2)
                        Qty2 &= DT_Noon.Value.Month.ToString.PadLeft(2, "0")
                        Qty2 &= DT_Noon.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Sun Then : Qty2 &= Sun_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Mon Then : Qty2 &= Mon_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Tue Then : Qty2 &= Tue_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Wed Then : Qty2 &= Wed_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Thu Then : Qty2 &= Thu_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Fri Then : Qty2 &= Fri_Abbrev
                    ElseIf Noon_ListBox.CheckedIndices(idx) = Chk_Sat Then : Qty2 &= Sat_Abbrev
                    End If
                    If Noon_ListBox.CheckedIndices(idx) = Chk_Custom Then
                        Qty2 &= "~"
                        Selected_Dates_PM.Sort()
                        For idx2 = 0 To Selected_Dates_PM.Count - 1
                            Qty2 &= Format(Selected_Dates_PM(idx2).Date, "yyMMdd") & ":"
                        Next
                        Qty2 = Qty2.Substring(0, Qty2.Length - 1)
                    End If
                Next
            Else
                Qty2 = "0"
            End If

            ' Evening slot, using DT_Ev, SP_xxdays and Selected_Dates_SP. A single ElseIf chain
            ' picks the one token for each checked index.
            If Ev_Qty.Value > 0 Then
                Qty3 = Ev_Qty.Value.ToString
                For idx = 0 To Ev_ListBox.CheckedItems.Count - 1
                    If Ev_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month
                        Qty3 &= "MTH(" & DT_Ev.Value.Day.ToString & "DY)"
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then
                        Qty3 &= "SPC" & SP_xxdays.Value.ToString.PadLeft(2, "0")
                        Qty3 &= DT_Ev.Value.Year.ToString.Substring(2, 2)
                        Qty3 &= DT_Ev.Value.Month.ToString.PadLeft(2, "0")
                        Qty3 &= DT_Ev.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                        Dim Week_No As Integer = (DT_Ev.Value.Day + 6) \ 7
                        Qty3 &= "MTH(" & Week_No.ToString & DT_Ev.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Ev_Oth_Day Then
                        Qty3 &= "SPC02"
                        Qty3 &= DT_Ev.Value.Year.ToString.Substring(2, 2)
                        Qty3 &= DT_Ev.Value.Month.ToString.PadLeft(2, "0")
                        Qty3 &= DT_Ev.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Odd Then : Qty3 &= "ODDS"
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Even Then : Qty3 &= "EVEN"
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Sun Then : Qty3 &= Sun_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Mon Then : Qty3 &= Mon_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Tue Then : Qty3 &= Tue_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Wed Then : Qty3 &= Wed_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Thu Then : Qty3 &= Thu_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Fri Then : Qty3 &= Fri_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Sat Then : Qty3 &= Sat_Abbrev
                    ElseIf Ev_ListBox.CheckedIndices(idx) = Chk_Custom Then
                        Qty3 &= "~"
                        Selected_Dates_SP.Sort()
                        For idx2 = 0 To Selected_Dates_SP.Count - 1
                            Qty3 &= Format(Selected_Dates_SP(idx2).Date, "yyMMdd") & ":"
                        Next
                        Qty3 = Qty3.Substring(0, Qty3.Length - 1)
                    End If
                Next
            Else
                Qty3 = "0"
            End If

            ' Bedtime slot, using DT_Bed, HS_xxdays and Selected_Dates_HS, with the same chain as
            ' the evening slot.
            If Bed_Qty.Value > 0 Then
                Qty4 = Bed_Qty.Value.ToString
                For idx = 0 To Bed_ListBox.CheckedItems.Count - 1
                    If Bed_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month
                        Qty4 &= "MTH(" & DT_Bed.Value.Day.ToString & "DY)"
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then
                        Qty4 &= "SPC" & HS_xxdays.Value.ToString.PadLeft(2, "0")
                        Qty4 &= DT_Bed.Value.Year.ToString.Substring(2, 2)
                        Qty4 &= DT_Bed.Value.Month.ToString.PadLeft(2, "0")
                        Qty4 &= DT_Bed.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                        Dim Week_No As Integer = (DT_Bed.Value.Day + 6) \ 7
                        Qty4 &= "MTH(" & Week_No.ToString & DT_Bed.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Ev_Oth_Day Then
                        Qty4 &= "SPC02"
                        Qty4 &= DT_Bed.Value.Year.ToString.Substring(2, 2)
                        Qty4 &= DT_Bed.Value.Month.ToString.PadLeft(2, "0")
                        Qty4 &= DT_Bed.Value.Day.ToString.PadLeft(2, "0")
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Odd Then : Qty4 &= "ODDS"
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Even Then : Qty4 &= "EVEN"
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Sun Then : Qty4 &= Sun_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Mon Then : Qty4 &= Mon_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Tue Then : Qty4 &= Tue_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Wed Then : Qty4 &= Wed_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Thu Then : Qty4 &= Thu_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Fri Then : Qty4 &= Fri_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Sat Then : Qty4 &= Sat_Abbrev
                    ElseIf Bed_ListBox.CheckedIndices(idx) = Chk_Custom Then
                        Qty4 &= "~"
                        Selected_Dates_HS.Sort()
                        For idx2 = 0 To Selected_Dates_HS.Count - 1
                            Qty4 &= Format(Selected_Dates_HS(idx2).Date, "yyMMdd") & ":"
                        Next
                        Qty4 = Qty4.Substring(0, Qty4.Length - 1)
                    End If
                Next
            Else
                Qty4 = "0"
            End If
            ' Slot order is fixed: AM;Noon;evening;bedtime. For example "Q(MO);0;0;QODDS" means AM
            ' on Mondays and bedtime on odd days.
            Intake_Time = Qty1 & ";" & Qty2 & ";" & Qty3 & ";" & Qty4
        End If
        ' Int_Code is what OK copies and Cancel may save, so it always shows the latest result.
        Int_Code.Text = Intake_Time
    End Sub


    ''' <summary>
    ''' Resets every control to an empty prescription. Handlers are detached first so these
    ''' assignments do not each trigger Set_buttons. Set_buttons at the end checks the empty state
    ''' and attaches the handlers again.
    ''' </summary>
    Private Sub Dialog4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True

        Remove_Handlers()
        ' Past dates cannot be shown as selectable, and each calendar opens on the current month.
        ' The DayClick handlers also refuse past dates.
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

        PRN_Qty.Value = 1
        PRN_Qty.Visible = False
        PRN_Check.Checked = False
        Label2.Visible = False
        Label3.Visible = False
        Special_Instr_Check.Checked = False

        ' Runs 0 To 14, so each list box must hold at least 15 items or SetItemChecked throws.
        For idx = 0 To Nb_Possible_Times
            AM_ListBox.SetItemChecked(idx, False)
            Noon_ListBox.SetItemChecked(idx, False)
            Ev_ListBox.SetItemChecked(idx, False)
            Bed_ListBox.SetItemChecked(idx, False)
        Next
        AM_Qty.Value = 0
        Noon_Qty.Value = 0
        Ev_Qty.Value = 0
        Bed_Qty.Value = 0

        DT_Am.Visible = False
        DT_Bed.Visible = False
        DT_Ev.Visible = False
        DT_Noon.Visible = False

        ' The pickers start at the current date, so a monthly or interval schedule is anchored on
        ' today until the user changes it.
        DT_Am.Value = Now
        DT_Bed.Value = Now
        DT_Ev.Value = Now
        DT_Noon.Value = Now

        Mth_Am.Visible = False
        Mth_Ev.Visible = False
        Mth_Noon.Visible = False
        Mth_Bed.Visible = False

        ' Clears custom dates left from an earlier use of the same form instance.
        Selected_Dates_AM.Clear()
        Selected_Dates_HS.Clear()
        Selected_Dates_PM.Clear()
        Selected_Dates_SP.Clear()

        AM_xxdays.Visible = False
        PM_xxdays.Visible = False
        SP_xxdays.Visible = False
        HS_xxdays.Visible = False
        MonthCalendar_AM.Visible = False
        MonthCalendar_PM.Visible = False
        MonthCalendar_SP.Visible = False
        MonthCalendar_HS.Visible = False
        ' Performs the first check and attaches the handlers, including the xxdays ValueChanged
        ' handlers, which have no Handles clause and run only after Add_Handlers.
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Detaches every change handler so that Set_buttons can change values, such as the rounding
    ''' and UpButton/DownButton steps, without calling itself again. RemoveHandler also detaches
    ''' handlers wired by Handles clauses, and removing one that is not attached does nothing. This
    ''' list must match Add_Handlers entry for entry.
    ''' </summary>
    Sub Remove_Handlers()
        RemoveHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler DT_Bed.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler DT_Ev.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler DT_Noon.ValueChanged, AddressOf DT_Am_ValueChanged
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
        RemoveHandler AM_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler PM_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler SP_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler HS_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
    End Sub

    ''' <summary>
    ''' Attaches the same handlers that Remove_Handlers detaches. Calling this twice without a
    ''' removal in between would make each event fire its handler twice, so Set_buttons always
    ''' removes the handlers before adding them.
    ''' </summary>
    Sub Add_Handlers()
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
        AddHandler AM_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler PM_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler SP_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler HS_xxdays.ValueChanged, AddressOf AM_Qty_TextChanged
    End Sub

    ''' <summary>
    ''' Checks the whole form in one pass. For each slot it rounds the quantity, rejects unsupported
    ''' fractions, checks the checked items, sets colours and decides which picker, label or
    ''' calendar is visible. It then checks PRN and special instructions against the slots, builds
    ''' or blanks the code, resizes the form and attaches the handlers again. Error_Info.Text holds
    ''' the messages: each failing check overwrites it, so only the last message is shown, and an
    ''' empty text at the end means the form is valid.
    ''' </summary>
    Private Sub Set_buttons()
        Dim idx As Integer, Times As Integer, Error_No As Integer
        Dim All_Times(Nb_Possible_Times) As Integer
        Dim Empty_AM As Boolean, Empty_PM As Boolean
        Dim Empty_SP As Boolean, Empty_HS As Boolean
        Dim Custom_Date As Boolean, Custom_Date_Noon As Boolean
        Dim Custom_Date_PM As Boolean, Custom_Date_HS As Boolean
        Dim Good_AM As Boolean, Good_PM As Boolean
        Dim Good_SP As Boolean, Good_HS As Boolean, All_days_Valid As Boolean, PRN_Special_Valid As Boolean
        Dim itimeAM As Integer, itimePM As Integer
        Dim itimeSP As Integer, itimeHS As Integer
        Dim Temps As System.Drawing.Size

        ' Counts passes through this method.
        Passes += 1
        ' Cleared first so that only problems found in this pass block OK.
        Error_Info.Text = ""
        Remove_Handlers()
        ' Quantity and interval inputs are disabled while their values are rewritten and enabled
        ' again at the end of the method.
        AM_Qty.Enabled = False
        AM_xxdays.Enabled = False
        Noon_Qty.Enabled = False
        PM_xxdays.Enabled = False
        Ev_Qty.Enabled = False
        SP_xxdays.Enabled = False
        Bed_Qty.Enabled = False
        HS_xxdays.Enabled = False
        ' Format returns text such as "1.25", which is converted back to a decimal, so any extra
        ' decimal places are rounded off.
        AM_Qty.Value = Format(AM_Qty.Value, "#0.00") 'Force rounding to 2 decimals
        ' UpButton followed by DownButton returns the control to the same value while making it
        ' apply its own constraints. The guard skips the step near Maximum, where UpButton would
        ' be clamped and DownButton would then lower the value.
        If AM_Qty.Value + AM_Qty.Increment <= AM_Qty.Maximum Then
            AM_Qty.UpButton()
            AM_Qty.DownButton()
        End If
        ' Error_No receives the quantity rounded to the nearest integer, with halves going to the
        ' even integer, so Frac falls between -0.5 and 0.5. Example: 1.75 gives Error_No 2 and
        ' Frac -0.25, which is accepted as 3/4. 1.1 gives Frac 0.1, which is rejected.
        If AM_Qty.Value > 0 Then
            Error_No = AM_Qty.Value
            If Not AM_Qty.Value = Error_No Then
                Dim Frac As Double = AM_Qty.Value - Error_No
                ' Rejected bands for the fractional part. Positive Frac from 0.2 up to 0.36 (1/4,
                ' 1/3) passes, and 0.5 passes. Negative Frac from -0.3 down to just above -0.2
                ' passes (about 3/4). Example: 1.4 gives Frac 0.4, rejected; 1.66 gives Frac
                ' -0.34, rejected; 2.5 gives Frac 0.5, accepted.
                If (Frac > 0 And Frac < 0.2) Or
                    (Frac >= 0.36 And Frac < 0.5) Or
                    (Frac < -0.3 And Frac > -0.49) Or
                    (Frac <= -0.01 And Frac >= -0.2) Then
                    Good_AM = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    AM_Qty.BackColor = System.Drawing.Color.LightCoral
                    ' Skips the rest of the AM checks. Empty_AM is then still False and Good_AM is
                    ' False, so the slot counts as invalid below and the coral colour set here
                    ' stays.
                    GoTo Process_Noon
                End If
            End If
        End If

        ' A slot with no checked schedule is treated as not in use, as long as its quantity is
        ' also 0.
        If AM_ListBox.CheckedItems.Count = 0 Then
            Empty_AM = True ' No list for instructions given
            Good_AM = False
        Else
            Empty_AM = False
        End If

        Mth_Am.Visible = False
        AM_xxdays.Visible = False
        If AM_ListBox.CheckedItems.Count > 0 Then
            ' Marks the entries after the first as unused, so All_Times(1) >= 0 below means a
            ' second item is checked. Entry 0 is always filled by the loop that follows.
            For idx = 1 To Chk_Thu
                All_Times(idx) = -1
            Next
            Times = 0
            Custom_Date = False
            For idx = 0 To AM_ListBox.CheckedItems.Count - 1

                ' CheckedIndices is ascending, so All_Times(0) is the lowest checked item. Times
                ' counts the monthly choices, which need the date picker.
                All_Times(idx) = AM_ListBox.CheckedIndices(idx)
                If AM_ListBox.CheckedIndices(idx) = Chk_Mth_1 Or AM_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then Times += 1
                If AM_ListBox.CheckedIndices(idx) = Chk_Custom Then Custom_Date = True
                If AM_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then AM_xxdays.Visible = True
                If AM_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month                   
                    ' Days 29 to 31 do not exist in every month, so a monthly day schedule is
                    ' limited to 1 to 28.
                    If DT_Am.Value.Day > 28 Then
                        Good_AM = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Am.Visible = True
                        Mth_Am.Text = "Day " & DT_Am.Value.Day.ToString & " of each Month"
                    End If
                End If
                If AM_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then

                    ' Days 29 to 31 give occurrence 5, which does not exist in every month.
                    ' Example: day 29 gives (29+6)\7 = 5 and is rejected.
                    If ((DT_Am.Value.Day + 6) \ 7) > 4 Then
                        Good_AM = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Am.Visible = True
                        Dim Week_No As Integer = ((DT_Am.Value.Day) + 6) \ 7
                        If Week_No = 1 Then Mth_Am.Text = "1st " _
                 Else If Week_No = 2 Then Mth_Am.Text = "2nd " _
                 Else If Week_No = 3 Then Mth_Am.Text = "3rd " _
                 Else If Week_No = 4 Then Mth_Am.Text = "4th "
                        Mth_Am.Text &= DT_Am.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                    End If
                End If
            Next

            ' Weekdays may be combined with each other, but a pattern below Chk_Sun must stand
            ' alone: if the lowest checked item is a pattern and a second item is checked, the
            ' slot is invalid. Example: Odd plus Monday is rejected; Monday plus Friday passes.
            If All_Times(0) >= 0 And All_Times(0) < Chk_Sun And All_Times(1) >= 0 Then 'Prevent combinations of different Times                
                Good_AM = False
                Error_Info.Text = "Only Days of the Week can be combined"
            Else
                ' 7 is Chk_Custom. A custom schedule with no picked dates would produce an empty
                ' date list in the code.
                If All_Times(0) = 7 And Selected_Dates_AM.Count = 0 Then
                    Good_AM = False
                    Error_Info.Text = "Select at least 1 date with the Custom Dates"
                Else
                    Good_AM = True
                End If
            End If
        Else
            Good_AM = False
        End If
        ' Colour rules: both fields white when unused; the missing half yellow when only one of
        ' quantity and schedule is set; coral for a schedule that breaks a rule; pale blue
        ' otherwise.
        If Empty_AM And AM_Qty.Value = 0 Then
            AM_Qty.BackColor = System.Drawing.Color.White
            AM_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Good_AM And AM_Qty.Value = 0 Then
            AM_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify a Qty if intake Times are provided"
            AM_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf AM_Qty.Value > 0 And Empty_AM Then
            AM_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            AM_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf AM_Qty.Value > 0 And Empty_AM = False Then
            AM_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Good_AM Then
                AM_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                AM_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If
Process_Noon:
        MonthCalendar_AM.Visible = False
        ' The calendar is shown only when Custom is the first checked item. It replaces the date
        ' picker and the monthly label for this slot.
        If Custom_Date And All_Times(0) = Chk_Custom Then
            MonthCalendar_AM.Visible = True
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If
        ' itimeAM is 0 for an unused slot, 1 for a valid one, and Chk_Tue (10) as a nonzero marker
        ' for an incomplete or invalid one. Only the sum of the four values is tested later, to
        ' find the case where all slots are unused.
        If Good_AM And AM_Qty.Value > 0 And Empty_AM = False Then
            itimeAM = 1
            ' Interval and monthly choices need a start or anchor date, so the picker is shown
            ' only for them.
            If All_Times(0) = Chk_Ev_Oth_Day Or All_Times(0) = Chk_Ev_xx_days Or Times > 0 Then
                DT_Am.Visible = True
            Else
                DT_Am.Visible = False
                Mth_Am.Visible = False
            End If

        ElseIf Empty_AM And AM_Qty.Value = 0 Then
            itimeAM = 0
            DT_Am.Visible = False
            Mth_Am.Visible = False
        Else
            itimeAM = Chk_Tue
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If

        ' Noon slot: the same rounding, fraction, schedule and colour steps as AM, applied to the
        ' Noon controls and Selected_Dates_PM.
        Noon_Qty.Value = Format(Noon_Qty.Value, "#0.00") 'Force rounding to 2 decimals
        If Noon_Qty.Value + Noon_Qty.Increment <= Noon_Qty.Maximum Then
            Noon_Qty.UpButton()
            Noon_Qty.DownButton()
        End If
        If Noon_Qty.Value > 0 Then
            Error_No = Noon_Qty.Value
            If Not Noon_Qty.Value = Error_No Then
                Dim Frac As Double = Noon_Qty.Value - Error_No
                If (Frac > 0 And Frac < 0.2) Or
        (Frac >= 0.36 And Frac < 0.5) Or
        (Frac < -0.3 And Frac > -0.49) Or
        (Frac <= -0.01 And Frac >= -0.2) Then
                    Good_PM = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    Noon_Qty.BackColor = System.Drawing.Color.LightCoral
                    ' Jumps past the Noon schedule checks, leaving Empty_PM False and Good_PM
                    ' False so that the slot is counted as invalid.
                    GoTo Process_Evening
                End If
            End If
        End If

        If Noon_ListBox.CheckedItems.Count = 0 Then
            Empty_PM = True ' No list for instructions given
            Good_PM = False
        Else
            Empty_PM = False
        End If

        Custom_Date_Noon = False
        PM_xxdays.Visible = False
        If Noon_ListBox.CheckedItems.Count > 0 Then
            For idx = 1 To Chk_Thu
                All_Times(idx) = -1
            Next
            Times = 0
            Mth_Noon.Visible = False
            For idx = 0 To Noon_ListBox.CheckedItems.Count - 1
                All_Times(idx) = Noon_ListBox.CheckedIndices(idx)
                If Noon_ListBox.CheckedIndices(idx) = Chk_Custom Then Custom_Date_Noon = True
                If Noon_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then PM_xxdays.Visible = True
                If Noon_ListBox.CheckedIndices(idx) = Chk_Mth_1 Or Noon_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then Times += 1
                If Noon_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month
                    If DT_Noon.Value.Day > 28 Then
                        Good_PM = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Noon.Visible = True
                        Mth_Noon.Text = "Day " & DT_Noon.Value.Day.ToString & " of each Month"

                    End If
                End If
                If Noon_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                    If ((DT_Noon.Value.Day + 6) \ 7) > 4 Then
                        Good_PM = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Noon.Visible = True
                        Dim Week_No As Integer = ((DT_Noon.Value.Day) + 6) \ 7
                        If Week_No = 1 Then Mth_Noon.Text = "1st " _
                 Else If Week_No = 2 Then Mth_Noon.Text = "2nd " _
                 Else If Week_No = 3 Then Mth_Noon.Text = "3rd " _
                 Else If Week_No = 4 Then Mth_Noon.Text = "4th "
                        Mth_Noon.Text &= DT_Noon.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                    End If
                End If
            Next

            If All_Times(0) >= 0 And All_Times(0) < Chk_Sun And All_Times(1) >= 0 Then 'Prevent combinations of different Times                
                Good_PM = False
                Error_Info.Text = "Only Days of the Week can be combined"
            Else
                If All_Times(0) = 7 And Selected_Dates_PM.Count = 0 Then
                    Good_PM = False
                    Error_Info.Text = "Select at least 1 date with the Custom Dates"
                Else
                    Good_PM = True
                End If
            End If
        Else
            Good_PM = False
        End If
        If Empty_PM And Noon_Qty.Value = 0 Then
            Noon_Qty.BackColor = System.Drawing.Color.White
            Noon_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Good_PM And Noon_Qty.Value = 0 Then
            Noon_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Sepecify a Qty if intake Times are provided"
            Noon_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Noon_Qty.Value > 0 And Empty_PM Then
            Noon_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Noon_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Noon_Qty.Value > 0 And Empty_PM = False Then
            Noon_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Good_PM Then
                Noon_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                Noon_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If

Process_Evening:
        MonthCalendar_PM.Visible = False
        If Custom_Date_Noon And All_Times(0) = Chk_Custom Then
            MonthCalendar_PM.Visible = True
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        End If
        If Good_PM And Noon_Qty.Value > 0 And Empty_PM = False Then
            itimePM = 1
            If All_Times(0) = Chk_Ev_Oth_Day Or All_Times(0) = Chk_Ev_xx_days Or Times > 0 Then
                DT_Noon.Visible = True
            Else
                DT_Noon.Visible = False
                Mth_Noon.Visible = False
            End If
        ElseIf Empty_PM And Noon_Qty.Value = 0 Then
            itimePM = 0
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        Else
            itimePM = Chk_Tue
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        End If

        ' Evening slot: the same steps as AM, applied to the Ev controls, SP_xxdays and
        ' Selected_Dates_SP.
        Ev_Qty.Value = Format(Ev_Qty.Value, "#0.00") 'Force rounding to 2 decimals
        If Ev_Qty.Value + Ev_Qty.Increment <= Ev_Qty.Maximum Then
            Ev_Qty.UpButton()
            Ev_Qty.DownButton()
        End If
        If Ev_Qty.Value > 0 Then
            Error_No = Ev_Qty.Value
            If Not Ev_Qty.Value = Error_No Then
                Dim Frac As Double = Ev_Qty.Value - Error_No
                If (Frac > 0 And Frac < 0.2) Or
        (Frac >= 0.36 And Frac < 0.5) Or
        (Frac < -0.3 And Frac > -0.49) Or
        (Frac <= -0.01 And Frac >= -0.2) Then
                    Good_SP = False
                    Ev_Qty.BackColor = System.Drawing.Color.LightCoral
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    GoTo Process_NightTime
                End If
            End If
        End If

        If Ev_ListBox.CheckedItems.Count = 0 Then
            Empty_SP = True ' No list for instructions given
            Good_SP = False
        Else
            Empty_SP = False
        End If

        SP_xxdays.Visible = False
        Mth_Ev.Visible = False
        If Ev_ListBox.CheckedItems.Count > 0 Then
            For idx = 1 To Chk_Thu
                All_Times(idx) = -1
            Next
            Times = 0
            Custom_Date_PM = False
            For idx = 0 To Ev_ListBox.CheckedItems.Count - 1
                All_Times(idx) = Ev_ListBox.CheckedIndices(idx)
                If Ev_ListBox.CheckedIndices(idx) = Chk_Mth_1 Or Ev_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then Times += 1
                If Ev_ListBox.CheckedIndices(idx) = Chk_Custom Then Custom_Date_PM = True
                If Ev_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then SP_xxdays.Visible = True
                If Ev_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month
                    If DT_Ev.Value.Day > 28 Then
                        Good_SP = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Ev.Visible = True
                        Mth_Ev.Text = "Day " & DT_Ev.Value.Day.ToString & " of each Month"

                    End If
                End If
                If Ev_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                    If ((DT_Ev.Value.Day + 6) \ 7) > 4 Then
                        Good_SP = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Ev.Visible = True
                        Dim Week_No As Integer = ((DT_Ev.Value.Day) + 6) \ 7
                        If Week_No = 1 Then Mth_Ev.Text = "1st " _
                 Else If Week_No = 2 Then Mth_Ev.Text = "2nd " _
                 Else If Week_No = 3 Then Mth_Ev.Text = "3rd " _
                 Else If Week_No = 4 Then Mth_Ev.Text = "4th "
                        Mth_Ev.Text &= DT_Ev.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                    End If
                End If
            Next

            If All_Times(0) >= 0 And All_Times(0) < Chk_Sun And All_Times(1) >= 0 Then 'Prevent combinations of different Times                
                Good_SP = False
                Error_Info.Text = "Only Days of the Week can be combined"
            Else
                If All_Times(0) = 7 And Selected_Dates_SP.Count = 0 Then
                    Good_SP = False
                    Error_Info.Text = "Select at least 1 date with the Custom Dates"
                Else
                    Good_SP = True
                End If
            End If
        Else
            Good_SP = False
        End If
        If Empty_SP And Ev_Qty.Value = 0 Then
            Ev_Qty.BackColor = System.Drawing.Color.White
            Ev_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Good_SP And Ev_Qty.Value = 0 Then
            Ev_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify a Qty if intake Times are provided"
            Ev_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Ev_Qty.Value > 0 And Empty_SP Then
            Ev_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Ev_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Ev_Qty.Value > 0 And Empty_SP = False Then
            Ev_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Good_SP Then
                Ev_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                Ev_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If

Process_NightTime:
        MonthCalendar_SP.Visible = False
        If Custom_Date_PM And All_Times(0) = Chk_Custom Then
            MonthCalendar_SP.Visible = True
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        End If
        If Good_SP And Ev_Qty.Value > 0 And Empty_SP = False Then
            itimeSP = 1
            If All_Times(0) = Chk_Ev_Oth_Day Or All_Times(0) = Chk_Ev_xx_days Or Times > 0 Then
                DT_Ev.Visible = True
            Else
                DT_Ev.Visible = False
                Mth_Ev.Visible = False
            End If
        ElseIf Empty_SP And Ev_Qty.Value = 0 Then
            itimeSP = 0
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        Else
            itimeSP = Chk_Tue
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        End If

        ' Bedtime slot: the same steps as AM, applied to the Bed controls, HS_xxdays and
        ' Selected_Dates_HS.
        Bed_Qty.Value = Format(Bed_Qty.Value, "#0.00")  'Force rounding to 2 decimals
        If Bed_Qty.Value + Bed_Qty.Increment <= Bed_Qty.Maximum Then
            Bed_Qty.UpButton()
            Bed_Qty.DownButton()
        End If
        If Bed_Qty.Value > 0 Then
            Error_No = Bed_Qty.Value
            If Not Bed_Qty.Value = Error_No Then
                Dim Frac As Double = Bed_Qty.Value - Error_No
                If (Frac > 0 And Frac < 0.2) Or
        (Frac >= 0.36 And Frac < 0.5) Or
        (Frac < -0.3 And Frac > -0.49) Or
        (Frac <= -0.01 And Frac >= -0.2) Then
                    Good_HS = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    Bed_Qty.BackColor = System.Drawing.Color.LightCoral
                    ' Continue is the label before the bedtime calendar and picker step, which
                    ' comes after the bedtime schedule checks.
                    GoTo [Continue]
                End If
            End If
        End If
        If Bed_ListBox.CheckedItems.Count = 0 Then
            Empty_HS = True ' No list for instructions given
            Good_HS = False
        Else
            Empty_HS = False
        End If

        HS_xxdays.Visible = False
        Mth_Bed.Visible = False
        If Bed_ListBox.CheckedItems.Count > 0 Then
            For idx = 1 To Chk_Thu
                All_Times(idx) = -1
            Next
            Times = 0
            Custom_Date_HS = False
            For idx = 0 To Bed_ListBox.CheckedItems.Count - 1
                All_Times(idx) = Bed_ListBox.CheckedIndices(idx)
                If Bed_ListBox.CheckedIndices(idx) = Chk_Mth_1 Or Bed_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then Times += 1
                If Bed_ListBox.CheckedIndices(idx) = Chk_Custom Then Custom_Date_HS = True
                If Bed_ListBox.CheckedIndices(idx) = Chk_Ev_xx_days Then HS_xxdays.Visible = True
                If Bed_ListBox.CheckedIndices(idx) = Chk_Mth_1 Then 'MONTHLY 1st Type, i.e Day 1st of every month
                    If DT_Bed.Value.Day > 28 Then
                        Good_HS = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Mth_Bed.Visible = True
                        Mth_Bed.Text = "Day " & DT_Bed.Value.Day.ToString & " of each Month"
                    End If
                End If
                If Bed_ListBox.CheckedIndices(idx) = Chk_Mth_2 Then
                    If ((DT_Bed.Value.Day + 6) \ 7) > 4 Then
                        Good_HS = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Mth_Bed.Visible = True
                        Dim Week_No As Integer = ((DT_Bed.Value.Day) + 6) \ 7
                        If Week_No = 1 Then Mth_Bed.Text = "1st " _
                 Else If Week_No = 2 Then Mth_Bed.Text = "2nd " _
                 Else If Week_No = 3 Then Mth_Bed.Text = "3rd " _
                 Else If Week_No = 4 Then Mth_Bed.Text = "4th "
                        Mth_Bed.Text &= DT_Bed.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                    End If
                End If
            Next

            If All_Times(0) >= 0 And All_Times(0) < Chk_Sun And All_Times(1) >= 0 Then 'Prevent combinations of different Times                
                Good_HS = False
                Error_Info.Text = "Only Days of the Week can be combined"
            Else
                If All_Times(0) = 7 And Selected_Dates_HS.Count = 0 Then
                    Good_HS = False
                    Error_Info.Text = "Select at least 1 date with the Custom Dates"
                Else
                    Good_HS = True
                End If
            End If
        Else
            Good_HS = False
        End If
        If Empty_HS And Bed_Qty.Value = 0 Then
            Bed_Qty.BackColor = System.Drawing.Color.White
            Bed_ListBox.BackColor = System.Drawing.Color.White
        ElseIf Good_HS And Bed_Qty.Value = 0 Then
            Bed_Qty.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Sepecify a Qty if intake Times are provided"
            Bed_ListBox.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Bed_Qty.Value > 0 And Empty_HS Then
            Bed_ListBox.BackColor = System.Drawing.Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Bed_Qty.BackColor = System.Drawing.Color.PowderBlue
        ElseIf Bed_Qty.Value > 0 And Empty_HS = False Then
            Bed_Qty.BackColor = System.Drawing.Color.PowderBlue
            If Good_HS Then
                Bed_ListBox.BackColor = System.Drawing.Color.PowderBlue
            Else
                Bed_ListBox.BackColor = System.Drawing.Color.LightCoral
            End If
        End If
[Continue]:
        MonthCalendar_HS.Visible = False
        If Custom_Date_HS And All_Times(0) = Chk_Custom Then
            MonthCalendar_HS.Visible = True
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        End If
        If Good_HS And Bed_Qty.Value > 0 And Empty_HS = False Then
            itimeHS = 1
            If All_Times(0) = Chk_Ev_Oth_Day Or All_Times(0) = Chk_Ev_xx_days Or Times > 0 Then
                DT_Bed.Visible = True
            Else
                DT_Bed.Visible = False
                Mth_Bed.Visible = False
            End If
        ElseIf Empty_HS And Bed_Qty.Value = 0 Then
            itimeHS = 0
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        Else
            itimeHS = Chk_Tue
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        End If

        ' PRN_Special_Valid sets the special-instructions colour and All_days_Valid sets the PRN
        ' colour. Only Error_Info.Text decides whether OK is enabled.
        PRN_Special_Valid = True
        All_days_Valid = True

        ' PRN and special instructions are mutually exclusive. Each of them is also rejected when
        ' any slot has a quantity or a checked schedule.
        If Special_Instr_Check.Checked And PRN_Check.Checked Then
            All_days_Valid = False
            PRN_Special_Valid = False
            Error_Info.Text = "Cannot Supply PRN and Special instructions at the same time"
        ElseIf Special_Instr_Check.Checked Then
            If Empty_AM = False Or AM_Qty.Value > 0 Or Empty_PM = False _
                Or Noon_Qty.Value > 0 Or Empty_SP = False Or Ev_Qty.Value > 0 _
                Or Empty_HS = False Or Bed_Qty.Value > 0 Then
                PRN_Special_Valid = False 'Special instructions can not be mixed with anything else
                Error_Info.Text = "Special instructions must be used alone"
            End If
        ElseIf PRN_Check.Checked Then
            If Empty_AM = False Or AM_Qty.Value > 0 Or Empty_PM = False _
                Or Noon_Qty.Value > 0 Or Empty_SP = False Or Ev_Qty.Value > 0 _
                Or Empty_HS = False Or Bed_Qty.Value > 0 Then
                All_days_Valid = False
                'PRN can not be mixed with anything else
                Error_Info.Text = "PRN must be used alone"
            End If
        End If
        ' The same fraction rule as the slots is applied to the PRN quantity. It runs even when
        ' PRN is not checked; PRN_Qty is reset to 1 on load, which passes the rule.
        If PRN_Qty.Value > 0 Then
            Error_No = PRN_Qty.Value
            If Not PRN_Qty.Value = Error_No Then
                Dim Frac As Double = PRN_Qty.Value - Error_No
                If (Frac > 0 And Frac < 0.2) Or
        (Frac >= 0.36 And Frac < 0.5) Or
        (Frac < -0.3 And Frac > -0.49) Or
        (Frac <= -0.01 And Frac >= -0.2) Then
                    All_days_Valid = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    PRN_Qty.BackColor = System.Drawing.Color.LightCoral
                End If
            End If
        End If

        ' Error_Info is not changed here; the colours only show which of the two checks failed.
        If PRN_Special_Valid Then
            Special_Instr_Check.BackColor = System.Drawing.Color.PowderBlue
        Else : Special_Instr_Check.BackColor = System.Drawing.Color.LightCoral
        End If
        If All_days_Valid Then
            PRN_Check.BackColor = System.Drawing.Color.PowderBlue
        Else : PRN_Check.BackColor = System.Drawing.Color.LightCoral
        End If

        ' The sum is 0 only when all four slots are unused, so a form with nothing chosen stays
        ' blocked with this message.
        If Special_Instr_Check.Checked = False And PRN_Check.Checked = False _
        And itimeAM + itimePM + itimeSP + itimeHS = 0 Then
            Error_Info.Text = "Need at least 1 valid instructions for intake Time"
        End If

        ' The code is built only from a state with no error message, so Int_Code never shows a
        ' partial code from invalid input.
        If Error_Info.Text = "" Then
            OK_Button.Enabled = True
            Set_Intake_code()
        Else
            OK_Button.Enabled = False
            Int_Code.Text = "XXXX"
        End If
        ' The form grows to 720 when any calendar is visible, 600 when only date pickers are
        ' visible, and 540 otherwise.
        Temps = Me.Size
        If MonthCalendar_AM.Visible Or MonthCalendar_HS.Visible Or _
        MonthCalendar_PM.Visible Or MonthCalendar_SP.Visible Then
            Temps.Height = 720
        ElseIf DT_Am.Visible Or DT_Bed.Visible Or DT_Ev.Visible Or DT_Noon.Visible Then
            Temps.Height = 600
        Else
            Temps.Height = 540
        End If
        Me.Size = Temps
        ' Handlers are attached again only after all values have been set.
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
        Try
            Common.DoEvents()
        Catch ex As Exception
            System.Threading.Thread.Sleep(1000)
            'Add a delay if the form is closing. Otherwise the dialog box below would never close as this procedure would continue
        End Try

    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Shared by the four quantity controls and the special-instructions box; each change checks
    ''' the whole form again.
    ''' </summary>
    Private Sub AM_Qty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AM_Qty.ValueChanged, Noon_Qty.ValueChanged, Ev_Qty.ValueChanged, Bed_Qty.ValueChanged, Special_Instr_Check.CheckedChanged
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Checking or unchecking a list item is followed here through the selection-change event.
    ''' </summary>
    Private Sub AM_ListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AM_ListBox.SelectedIndexChanged, Noon_ListBox.SelectedIndexChanged, Ev_ListBox.SelectedIndexChanged, Bed_ListBox.SelectedIndexChanged
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Picker changes made while the drop-down calendar is open are ignored, because the DropDown
    ''' handlers detach this handler; the check happens on CloseUp instead.
    ''' </summary>
    Private Sub DT_Am_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT_Am.ValueChanged, DT_Noon.ValueChanged, DT_Ev.ValueChanged, DT_Bed.ValueChanged
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' The PRN quantity and its labels appear only while PRN is checked. The whole form is then
    ''' checked again, because PRN excludes the slot inputs.
    ''' </summary>
    Private Sub PRN_Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRN_Check.CheckedChanged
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
    ''' Looks up Dt in the list chosen by iTime ("AM", "PM", "SP" or "HS"). Any other value returns
    ''' False, so nothing is highlighted. The comparison is exact, time part included.
    ''' </summary>
    Private Function Selected_Date(ByVal Dt As Date, ByVal iTime As String) As Boolean
        If iTime = "AM" Then
            For idx = 0 To Selected_Dates_AM.Count - 1
                If Selected_Dates_AM.Item(idx) = Dt Then Return True
            Next
        ElseIf iTime = "PM" Then
            For idx = 0 To Selected_Dates_PM.Count - 1
                If Selected_Dates_PM.Item(idx) = Dt Then Return True
            Next
        ElseIf iTime = "SP" Then
            For idx = 0 To Selected_Dates_SP.Count - 1
                If Selected_Dates_SP.Item(idx) = Dt Then Return True
            Next
        ElseIf iTime = "HS" Then
            For idx = 0 To Selected_Dates_HS.Count - 1
                If Selected_Dates_HS.Item(idx) = Dt Then Return True
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Custom-draws each calendar cell. The calendar's Tag selects which date list is used for
    ''' highlighting, so each calendar needs its own Tag. Picked dates get a light blue cell and
    ''' bold text; past days of the shown month are struck through; days from the neighbouring
    ''' months are grey.
    ''' </summary>
    Private Sub MonthCalendar_DayRender(ByVal sender As Pabo.Calendar.MonthCalendar, ByVal e As Pabo.Calendar.DayRenderEventArgs) Handles MonthCalendar_AM.DayRender, MonthCalendar_PM.DayRender, MonthCalendar_SP.DayRender, MonthCalendar_HS.DayRender
        Dim RectangleBrush As SolidBrush
        Dim TextBrush As SolidBrush
        Dim TextFont As Font
        Dim Newformat As New StringFormat

        'Set background color of date-cell
        If Selected_Date(e.Date, sender.Tag) Then
            RectangleBrush = New SolidBrush(Color.LightBlue)
        Else
            RectangleBrush = New SolidBrush(Color.White)
        End If

        'Set the text-color and font of the date-cell
        If e.Date.Month = sender.ActiveMonth.Month And e.Date.Year = sender.ActiveMonth.Year Then
            ' Only days of the shown month get black text, bold when picked and struck through
            ' when in the past.
            TextBrush = New SolidBrush(Color.Black)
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
            TextBrush = New SolidBrush(Color.Gray)
        End If
        Dim Offset As Integer
        'Workoff-set the bug in the renderdate for days in the start of the month
        If e.Date.Month < sender.ActiveMonth.Month And e.Date.DayOfWeek > 0 Then
            Offset = -1
        Else
            Offset = 0
        End If
        ' The cell is drawn at its own origin, shifted by -1 when the workaround above applies.
        Dim rect As New Rectangle(Offset, Offset, e.Width, e.Height)

        'Draw date
        Newformat.Alignment = StringAlignment.Far
        Newformat.LineAlignment = StringAlignment.Near

        'set ownerdraw to true since the event will be handled in this sub
        e.OwnerDraw = True
        'Draw the date-cell
        e.Graphics.FillRectangle(RectangleBrush, rect)
        ' The day number is placed at the top right of the cell, following the Far and Near
        ' alignment set above.
        e.Graphics.DrawString(e.Date.Day.ToString, TextFont, TextBrush, rect, Newformat)

        'Dispose
        RectangleBrush.Dispose()
        ' Brushes, fonts and the string format hold drawing resources, so they are disposed on
        ' every render.
        TextBrush.Dispose()
        Newformat.Dispose()
        TextFont.Dispose()
    End Sub


    ''' <summary>
    ''' Toggles the clicked date in Selected_Dates_AM: a date already present is removed, otherwise
    ''' it is added. Set_buttons then checks the form again and rebuilds the code. A past date
    ''' leaves the method before the handlers are touched, so they stay attached.
    ''' </summary>
    Private Sub MonthCalendar_AM_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_AM.DayClick
        Dim Remove_date As Boolean = False
        Dim Newdate As Date = Cmn_NonSQL.REturn_Date(e.Date, #12/31/2099#)
        If Newdate < Today Then Exit Sub 'Do not allow to pick a date in the past
        Remove_Handlers()
        ' Exit For stops right after the removal, so the loop index does not run past the
        ' shortened list.
        For idx = 0 To Selected_Dates_AM.Count - 1
            If Selected_Dates_AM(idx) = Newdate Then
                Remove_date = True
                Selected_Dates_AM.RemoveAt(idx)
                Exit For
            End If
        Next
        'If date was not found this implies that it was inserted
        If Remove_date = False Then Selected_Dates_AM.Add(Newdate)
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Same toggle as the AM calendar, applied to Selected_Dates_PM.
    ''' </summary>
    Private Sub MonthCalendar_PM_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_PM.DayClick
        Dim Remove_date As Boolean = False
        Dim Newdate As Date = Cmn_NonSQL.REturn_Date(e.Date, #12/31/2099#)
        If Newdate < Today Then Exit Sub 'Do not allow to pick a date in the past
        Remove_Handlers()
        For idx = 0 To Selected_Dates_PM.Count - 1
            If Selected_Dates_PM(idx) = Newdate Then
                Remove_date = True
                Selected_Dates_PM.RemoveAt(idx)
                Exit For
            End If
        Next
        'If date was not found this implies that it was inserted
        If Remove_date = False Then Selected_Dates_PM.Add(Newdate)
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Same toggle as the AM calendar, applied to Selected_Dates_SP.
    ''' </summary>
    Private Sub MonthCalendar_SP_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_SP.DayClick
        Dim Remove_date As Boolean = False
        Dim Newdate As Date = Cmn_NonSQL.REturn_Date(e.Date, #12/31/2099#)
        If Newdate < Today Then Exit Sub 'Do not allow to pick a date in the past
        Remove_Handlers()
        For idx = 0 To Selected_Dates_SP.Count - 1
            If Selected_Dates_SP(idx) = Newdate Then
                Remove_date = True
                Selected_Dates_SP.RemoveAt(idx)
                Exit For
            End If
        Next
        'If date was not found this implies that it was inserted
        If Remove_date = False Then Selected_Dates_SP.Add(Newdate)
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Same toggle as the AM calendar, applied to Selected_Dates_HS.
    ''' </summary>
    Private Sub MonthCalendar_HS_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar_HS.DayClick
        Dim Remove_date As Boolean = False
        Dim Newdate As Date = Cmn_NonSQL.REturn_Date(e.Date, #12/31/2099#)
        If Newdate < Today Then Exit Sub 'Do not allow to pick a date in the past
        Remove_Handlers()
        For idx = 0 To Selected_Dates_HS.Count - 1
            If Selected_Dates_HS(idx) = Newdate Then
                Remove_date = True
                Selected_Dates_HS.RemoveAt(idx)
                Exit For
            End If
        Next
        'If date was not found this implies that it was inserted
        If Remove_date = False Then Selected_Dates_HS.Add(Newdate)
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Leaving a quantity box checks the form again.
    ''' </summary>
    Private Sub AM_Qty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AM_Qty.Leave, Noon_Qty.Leave, Ev_Qty.Leave, Bed_Qty.Leave
        Remove_Handlers()
        'If inputs are wrong an error will pop up in the Set_Buttons module
        Set_buttons()
    End Sub

    ''' <summary>
    ''' A PRN quantity change checks the form again, which applies the fraction rule and rebuilds
    ''' "PRN" plus the quantity.
    ''' </summary>
    Private Sub PRN_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRN_Qty.ValueChanged
        Remove_Handlers()
        Set_buttons()
    End Sub
    ''' <summary>
    ''' Inserts one row into SIG_CONVERT. The code and the SIG text, passed through
    ''' Cmn_NonSQL.Cleanup_SIG, are sent as parameters. DRUG_FORM is the literal 'ZZT' when ZZT is
    ''' checked and an empty string otherwise. If the connection does not open, no row is written.
    ''' </summary>
    Public Sub Save_SIG_Intake_Code(ByVal Intake_Code As String, ByVal SIG As String)
        Dim Sql_Id As New Common.SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(Sql_Id.Conn, Common.Stats_DataBase, True, False) Then
            Sql_Id.Cmd = Sql_Id.Conn.CreateCommand
            ' The VALUES list is completed after the parameters are added; this is harmless
            ' because the command runs only after the text is finished.
            Sql_Id.Cmd.CommandText = "INSERT INTO SIG_CONVERT (INTAKE_CODE, SIG, DRUG_FORM) " _
                & "VALUES (@INTAKE_CODE, @SIG, "
            Sql_Id.Cmd.Parameters.AddWithValue("@INTAKE_CODE", Intake_Code)
            Sql_Id.Cmd.Parameters.AddWithValue("@SIG", Cmn_NonSQL.Cleanup_SIG(SIG))
            If ZZT.Checked Then
                Sql_Id.Cmd.CommandText &= "'ZZT')"
            Else
                Sql_Id.Cmd.CommandText &= "'')"
            End If

            Sql_Id.Cmd.ExecuteNonQuery()
            Sql_Id.Conn.Close()
        End If
        ' Disposed whether or not the connection opened.
        Sql_Id.Dispose()
    End Sub

    ''' <summary>
    ''' Saves only when CheckBox1 is checked, using whatever Int_Code shows at the time, which may
    ''' be XXXX. The form then closes.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        If CheckBox1.Checked = True Then
            Save_SIG_Intake_Code(Int_Code.Text, Instr_txt.Text)
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Copies the code without closing the form. The button is enabled only when Set_buttons found
    ''' no error. Clipboard calls can throw when another process holds the clipboard, so a failure
    ''' is only reported.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Try
            Clipboard.Clear()
            Clipboard.SetText(Int_Code.Text)
        Catch ex As Exception
            MsgBox("Could not copy to ClipBoard", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches DT_Am's change handler while the drop-down is open, so browsing months does not
    ''' trigger a check on each change. The next Set_buttons attaches it again.
    ''' </summary>
    Private Sub DT_Am_DropDown(sender As Object, e As EventArgs) Handles DT_Am.DropDown
        RemoveHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged

    End Sub

    ''' <summary>
    ''' Same detach as DT_Am_DropDown, applied to DT_Noon.
    ''' </summary>
    Private Sub DT_Noon_DropDown(sender As Object, e As EventArgs) Handles DT_Noon.DropDown
        RemoveHandler DT_Noon.ValueChanged, AddressOf DT_Am_ValueChanged
    End Sub

    ''' <summary>
    ''' Same detach as DT_Am_DropDown, applied to DT_Ev.
    ''' </summary>
    Private Sub DT_Ev_DropDown(sender As Object, e As EventArgs) Handles DT_Ev.DropDown
        RemoveHandler DT_Ev.ValueChanged, AddressOf DT_Am_ValueChanged

    End Sub

    ''' <summary>
    ''' Same detach as DT_Am_DropDown, applied to DT_Bed.
    ''' </summary>
    Private Sub DT_Bed_DropDown(sender As Object, e As EventArgs) Handles DT_Bed.DropDown
        RemoveHandler DT_Bed.ValueChanged, AddressOf DT_Am_ValueChanged

    End Sub

    ''' <summary>
    ''' Closing any picker checks the form with the chosen date. Set_buttons detaches all handlers
    ''' and attaches them again, which restores the one removed on DropDown.
    ''' </summary>
    Private Sub DT_Am_CloseUp(sender As Object, e As EventArgs) Handles DT_Am.CloseUp, DT_Noon.CloseUp, DT_Ev.CloseUp, DT_Bed.CloseUp
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Opens the Intake_Code_To_SIG form modally, with its search box cleared, its ZZT box hidden
    ''' and its code set to the all-zero four-slot value "0;0;0;0".
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Manage_SIG_Convert.Click

        'Call the SIG converter to Intake Form
        Intake_Code_To_SIG.ZZT.Visible = False
        Intake_Code_To_SIG.Search_TextBox.Text = ""
        Intake_Code_To_SIG.Int_Code.Text = "0;0;0;0"
        Intake_Code_To_SIG.ShowDialog()
    End Sub
#End Region

End Class
