' Collects a medication intake schedule and encodes it as a compact code in Intake_Time. Each
' wired control event funnels into Set_buttons, which detaches the handlers, checks quantity
' fractions and the combination of checked schedule items, and colours the controls. It reports
' the problem in Error_Info and, only when that text ends empty, enables OK and calls
' Set_Intake_code before reattaching the handlers. Custom dates are held in Selected_Dates_AM,
' toggled by calendar clicks and highlighted by the day render handler. Load must detach handlers
' before resetting controls, because handlers only become active when Set_buttons adds them at its
' end.
Option Explicit On
Public Class Manual_Import

    Dim AM_Custom_dates(0) As Date   'Array of Custom Dates
    ''' <summary>
    ''' Custom dates toggled on the calendar. Sorted in place when encoded, and read by
    ''' Selected_Date to highlight cells.
    ''' </summary>
    Dim Selected_Dates_AM As New List(Of Date)
    Dim Selected_Dates_Hold As New List(Of Date)

    ''' <summary>
    ''' Encoded schedule. It is rewritten only when Set_buttons finds no error, so it holds the last
    ''' valid code produced.
    ''' </summary>
    Public Intake_Time As String

    ''' <summary>
    ''' Weekday tokens appended to the code, one per checked weekday item, in list order.
    ''' </summary>
    Private Const Mon_Abbrev = "(MO)"
    Private Const Tue_Abbrev = "(TU)"
    Private Const Wed_Abbrev = "(WE)"
    Private Const Thu_Abbrev = "(TH)"
    Private Const Fri_Abbrev = "(FR)"
    Private Const Sat_Abbrev = "(SA)"
    Private Const Sun_Abbrev = "(SU)"

    Private Const Sun_Full = "Sunday"
    Private Const Mon_Full = "Monday"
    Private Const Tue_Full = "Tuesday"
    Private Const Wed_Full = "Wednesday"
    Private Const Thu_Full = "Thursday"
    Private Const Fri_Full = "Friday"
    Private Const Sat_Full = "Saturday"

    ''' <summary>
    ''' Item indices of AM_ListBox. The validation compares them with &lt; and &gt;=, so this
    ''' numeric order is part of the rules: simple frequencies, then weekdays, then monthly, then
    ''' custom last.
    ''' </summary>
    Private Const Chk_EveryDay = 0
    Private Const Chk_Ev_Oth_Day = 1
    Private Const Chk_Ev_xx_days = 2
    Private Const Chk_Sun = 3
    Private Const Chk_Mon = 4
    Private Const Chk_Tue = 5
    Private Const Chk_Wed = 6
    Private Const Chk_Thu = 7
    Private Const Chk_Fri = 8
    Private Const Chk_Sat = 9
    Private Const Chk_Mth_1 = 10
    Private Const Chk_Mth_2 = 11
    Private Const Chk_Custom = 12

    ''' <summary>
    ''' PRN takes precedence over special instructions, and special instructions over a regular
    ''' schedule. A regular schedule is the quantity text, then one token per checked item, then
    ''' ";". Every Day adds no token, so Monday plus Wednesday gives the quantity followed by
    ''' (MO)(WE);.
    ''' </summary>
    Public Sub Set_Intake_code()
        Dim Dec_Qty As String
        Dim k As Integer

        Intake_Time = "N/A"

        Dec_Qty = "0"

        If PRN_Check.Checked Then
            Intake_Time = "PRN" & PRN_Qty.Value.ToString
        ElseIf Special_Instr_Check.Checked Then
            Intake_Time = "XXXX"
        Else 'Regular Time

            If Me.RxQty.Value > 0 Then
                Dec_Qty = Me.RxQty.Value.ToString

                ' CheckedIndices is in ascending index order, which fixes the order of tokens in
                ' the code.
                For k = 0 To Me.AM_ListBox.CheckedItems.Count - 1  'Note Intake--> 1 = Every other day    2 = Every xx days
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Ev_Oth_Day Then
                        ' Every other day is the fixed interval 02, then DT_Am as a start date:
                        ' the last two digits of the year, then the zero-padded month and day.
                        Dec_Qty = Dec_Qty & "SPC" & "02"
                        Dec_Qty = Dec_Qty & CType(DT_Am.Value.Year, String).Substring(2, 2)
                        Dec_Qty = Dec_Qty & CType(DT_Am.Value.Month, String).PadLeft(2, "0")
                        Dec_Qty = Dec_Qty & CType(DT_Am.Value.Day, String).PadLeft(2, "0")
                    End If
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Ev_xx_days Then   'SPCdddyymmdd   ('ddd' = # Of days Ev xx Days)
                        ' Same layout with the interval taken from AM_xxdays, e.g. 7 gives SPC07
                        ' followed by the yymmdd start date.
                        Dec_Qty = Dec_Qty & "SPC" & CType(Me.AM_xxdays.Value, String).PadLeft(2, "0")
                        Dec_Qty = Dec_Qty & CType(DT_Am.Value.Year, String).Substring(2, 2)
                        Dec_Qty = Dec_Qty & CType(DT_Am.Value.Month, String).PadLeft(2, "0")
                        Dec_Qty = Dec_Qty & CType(DT_Am.Value.Day, String).PadLeft(2, "0")
                    End If
                    ' Monthly by day number, unpadded, e.g. day 14 gives MTH(14DY).
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Mth_1 Then Dec_Qty = Dec_Qty & "MTH" & "(" & CType(DT_Am.Value.Day, String) & "DY)"

                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Mth_2 Then
                        Dim x As Integer
                        ' Week-of-month ordinal: days 1-7 map to 1 and 8-14 to 2. For example, day
                        ' 15 gives 21\7 = 3, and on a Wednesday the token is MTH(3WE).
                        x = (DT_Am.Value.Day + 6) \ 7
                        Dec_Qty = Dec_Qty & "MTH" & "(" & x.ToString & DT_Am.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                    End If

                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Sun Then Dec_Qty = Dec_Qty & Sun_Abbrev
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Mon Then Dec_Qty = Dec_Qty & Mon_Abbrev
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Tue Then Dec_Qty = Dec_Qty & Tue_Abbrev
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Wed Then Dec_Qty = Dec_Qty & Wed_Abbrev
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Thu Then Dec_Qty = Dec_Qty & Thu_Abbrev
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Fri Then Dec_Qty = Dec_Qty & Fri_Abbrev
                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Sat Then Dec_Qty = Dec_Qty & Sat_Abbrev

                    If Me.AM_ListBox.CheckedIndices(k) = Chk_Custom Then
                        Dim s As Integer
                        ' Custom dates follow a "~", each as yyMMdd plus ":", sorted first so
                        ' click order does not matter; the final Substring drops the trailing
                        ' colon. Set_buttons rejects Custom with no dates, so in practice a colon
                        ' is what gets removed.
                        Dec_Qty = Dec_Qty & "~"

                        'SORT DATES ON CLICK 
                        Selected_Dates_AM.Sort()

                        For s = 0 To Selected_Dates_AM.Count - 1
                            Dec_Qty = Dec_Qty & Format(Selected_Dates_AM.Item(s).Date, "yyMMdd") & ":"
                        Next
                        Dec_Qty = Dec_Qty.Substring(0, Dec_Qty.Length - 1)
                    End If
                Next

            Else
                ' A zero quantity ignores the checked items entirely and encodes as "0;".
                Dec_Qty = "0"
            End If

            Intake_Time = Dec_Qty & ";"
        End If

    End Sub

    ''' <summary>
    ''' Handlers are removed before the resets so that setting values and check states does not
    ''' re-enter validation. The form ends with only Every Day checked, and Set_buttons then
    ''' attaches the handlers for the first time.
    ''' </summary>
    Private Sub Dialog4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True

        Remove_Handlers()

        ' MinDate keeps earlier days out of reach; DayClick also ignores dates before today.
        MonthCalendar.MinDate = Today()   'NOTE "NOW" considers TImes   "Today" without Time
        MonthCalendar.ActiveMonth.Month = Today().Month
        MonthCalendar.ActiveMonth.Year = Today().Year
        PRN_Qty.Value = 1
        PRN_Qty.Visible = False
        PRN_Check.Checked = False
        Special_Instr_Check.Checked = False
        DT_Am.Visible = False
        DT_Am.Value = Now
        Mth_Am.Visible = False
        Selected_Dates_AM.Clear()
        AM_xxdays.Visible = False
        MonthCalendar.Visible = False
        Label2.Visible = False
        ' Clears all thirteen items, indices 0 through Chk_Custom, before Every Day is checked
        ' alone.
        For i = 0 To Chk_Custom
            AM_ListBox.SetItemChecked(i, False)
        Next
        AM_ListBox.SetItemChecked(Chk_EveryDay, True)

        Set_buttons()

    End Sub

    ''' <summary>
    ''' Detaches every handler wired at runtime. RemoveHandler on a handler that is not attached
    ''' does nothing, so repeated calls are harmless. Special_Instr_Check shares AM_Qty_TextChanged.
    ''' </summary>
    Sub Remove_Handlers()

        RemoveHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged
        RemoveHandler RxQty.ValueChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler RxQty.Leave, AddressOf AM_Qty_Leave
        RemoveHandler MonthCalendar.DayClick, AddressOf MonthCalendar_AM_DayClick
        RemoveHandler PRN_Check.CheckedChanged, AddressOf PRN_Check_CheckedChanged
        RemoveHandler AM_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        RemoveHandler Special_Instr_Check.CheckedChanged, AddressOf AM_Qty_TextChanged
        RemoveHandler PRN_Qty.ValueChanged, AddressOf PRN_Qty_ValueChanged

    End Sub

    ''' <summary>
    ''' AddHandler attaches another copy if one is already attached, so this must always follow
    ''' Remove_Handlers, as it does in Set_buttons; otherwise one event would run Set_buttons
    ''' several times.
    ''' </summary>
    Sub Add_Handlers()
        AddHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged
        AddHandler RxQty.ValueChanged, AddressOf AM_Qty_TextChanged
        AddHandler RxQty.Leave, AddressOf AM_Qty_Leave
        AddHandler MonthCalendar.DayClick, AddressOf MonthCalendar_AM_DayClick
        AddHandler PRN_Check.CheckedChanged, AddressOf PRN_Check_CheckedChanged
        AddHandler AM_ListBox.SelectedIndexChanged, AddressOf AM_ListBox_SelectedIndexChanged
        AddHandler Special_Instr_Check.CheckedChanged, AddressOf AM_Qty_TextChanged
        AddHandler PRN_Qty.ValueChanged, AddressOf PRN_Qty_ValueChanged
    End Sub

    ''' <summary>
    ''' Validates the whole dialog. Later messages overwrite earlier ones in Error_Info, and
    ''' validity is decided only by whether that text is empty at the end.
    ''' </summary>
    Private Sub Set_buttons()
        Dim AMPM_selected As Boolean
        Dim fraction As Double
        Dim itqty As Integer   'Int Value containing Integer portion of Qty
        ' Checked indices in ascending order, with unused slots at -1; slot 0 stays 0 when nothing
        ' is checked.
        Dim timeQty(12) As Integer
        Dim tot_mth_selected As Integer
        Dim Custom_selected As Boolean
        Dim AM_Qty_ok As Boolean
        Dim swprn As Boolean
        Dim swsp As Boolean
        ' 1 means a valid schedule with a quantity, Chk_EveryDay (0) means nothing entered, and 10
        ' covers everything else; only the comparison with 0 is used later.
        Dim swintake As Integer

        Error_Info.Text = ""

        ' This method writes RxQty.Value and DT_Am-related controls, which would otherwise
        ' re-enter through ValueChanged.
        Remove_Handlers()

        Me.RxQty.Enabled = False
        AM_xxdays.Enabled = False

        ' Rounds to two decimals by formatting to text and converting back to the control's value.
        Me.RxQty.Value = Format(Me.RxQty.Value, "#0.00")

        ' Up then down returns to the same value. The guard skips the step when UpButton would
        ' clamp: with Maximum 10, Increment 1 and Value 9.5, up would clamp to 10 and down would
        ' leave 9.
        If Me.RxQty.Value + Me.RxQty.Increment <= Me.RxQty.Maximum Then
            Me.RxQty.UpButton()
            Me.RxQty.DownButton()
        End If

        If Me.RxQty.Value > 0 Then
            ' Converting Decimal to Integer rounds to nearest with ties to even, so fraction lies
            ' in -0.5..0.5. For example, 2.75 becomes 3 with -0.25 accepted, 2.1 gives 0.1
            ' rejected, 2.67 gives -0.33 rejected, and 2.5 becomes 2 with 0.5 accepted.
            itqty = CType(Me.RxQty.Value, Integer)

            If itqty <> Me.RxQty.Value Then
                fraction = CType(Me.RxQty.Value - itqty, Double)

                ' With two decimals, accepted endings include .20-.35, .50 and .70-.79; the four
                ' ranges here are the rejected bands.
                If ((fraction > 0 And fraction < 0.2) Or
                  (fraction >= 0.36 And fraction < 0.5) Or
                  (fraction < -0.3 And fraction > -0.49) Or
                  (fraction <= -0.01 And fraction >= -0.2)) Then
                    AM_Qty_ok = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    Me.RxQty.BackColor = Color.LightCoral
                    ' Skips the schedule checks and colouring. AM_Qty_ok and Custom_selected stay
                    ' False, so the calendar stays hidden and OK disabled.
                    GoTo Validate_qty
                End If
            End If

        End If

        ' AMPM_selected is True when no item is checked.
        If Me.AM_ListBox.CheckedItems.Count = 0 Then
            AMPM_selected = True
            AM_Qty_ok = False
        Else
            AMPM_selected = False
        End If

        Me.Mth_Am.Visible = False
        Me.AM_xxdays.Visible = False

        If Me.AM_ListBox.CheckedItems.Count > 0 Then
            ' Unused slots are preset to -1 so they fail the >= tests below; slot 0 is always
            ' overwritten here because at least one item is checked.
            For i = 1 To Chk_Custom
                timeQty(i) = -1
            Next

            tot_mth_selected = 0
            Custom_selected = False
            ' CheckedIndices is ascending, so timeQty(0) is the lowest checked index.
            For i = 0 To Me.AM_ListBox.CheckedItems.Count - 1
                timeQty(i) = Me.AM_ListBox.CheckedIndices(i)

                If Me.AM_ListBox.CheckedIndices(i) = Chk_Mth_1 Or
                  Me.AM_ListBox.CheckedIndices(i) = Chk_Mth_2 Then
                    tot_mth_selected = tot_mth_selected + 1
                End If

                If Me.AM_ListBox.CheckedIndices(i) = Chk_Custom Then Custom_selected = True

                If Me.AM_ListBox.CheckedIndices(i) = Chk_Ev_xx_days Then
                    AM_xxdays.Visible = True
                End If

                If Me.AM_ListBox.CheckedIndices(i) = Chk_Mth_1 Then
                    ' Days above 28 are rejected for a day-of-month schedule.
                    If DT_Am.Value.Day > 28 Then
                        AM_Qty_ok = False
                        Error_Info.Text = "Dates supported are from Day 1 to 28"
                    Else
                        Me.Mth_Am.Visible = True
                        Me.Mth_Am.Text = "Day " & DT_Am.Value.Day.ToString & " of each Month"
                    End If
                ElseIf Me.AM_ListBox.CheckedIndices(i) = Chk_Mth_2 Then
                    ' Same ordinal as in Set_Intake_code. Day 22 gives 28\7 = 4, labelled for
                    ' example "4th Wed of each Month", while day 29 gives 5 and is rejected.
                    If ((DT_Am.Value.Day + 6) \ 7) > 4 Then
                        AM_Qty_ok = False
                        Error_Info.Text = "Cannot support 5th Day in a month"
                    Else
                        Me.Mth_Am.Visible = True
                        Dim t As Integer
                        t = (DT_Am.Value.Day + 6) \ 7
                        If t = 1 Then Me.Mth_Am.Text = "1st "
                        If t = 2 Then Me.Mth_Am.Text = "2nd "
                        If t = 3 Then Me.Mth_Am.Text = "3rd "
                        If t = 4 Then Me.Mth_Am.Text = "4th "
                        Me.Mth_Am.Text += DT_Am.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                    End If
                End If
            Next

            ' Relies on ascending order: a simple frequency in the lowest slot may not be followed
            ' by anything. Monthly items must be alone and single, and Custom must be alone with
            ' at least one date. A day error set in the loop above keeps Error_Info non-empty even
            ' if this chain sets AM_Qty_ok True.
            If timeQty(0) = Chk_EveryDay And timeQty(1) = Chk_Ev_Oth_Day Then
                AM_Qty_ok = False
                Error_Info.Text = "Every Day or Every other day - Not Both !"
            ElseIf timeQty(0) = Chk_EveryDay And timeQty(1) = Chk_Ev_xx_days Then
                AM_Qty_ok = False
                Error_Info.Text = "Every Day or Every xx Days - Not Both !"
            ElseIf timeQty(0) = Chk_Ev_Oth_Day And timeQty(1) = Chk_Ev_xx_days Then
                AM_Qty_ok = False
                Error_Info.Text = "Every Other Day or Every xx Days - Not Both !"
            ElseIf (timeQty(0) = Chk_EveryDay Or timeQty(0) = Chk_Ev_Oth_Day Or timeQty(0) = Chk_Ev_xx_days) _
              And (timeQty(1) >= Chk_Ev_Oth_Day Or timeQty(2) >= Chk_Ev_Oth_Day) Then
                AM_Qty_ok = False
                Error_Info.Text = "Every Day, other day and xx Days cannot combine with other Times"
            ElseIf tot_mth_selected = 2 Then
                AM_Qty_ok = False
                Error_Info.Text = "Monthly Intakes cannot be combined.  Choose either"

            ElseIf (tot_mth_selected = 1 And timeQty(0) < Chk_Mth_1) Or
                (tot_mth_selected = 1 And Custom_selected = True) Then
                AM_Qty_ok = False
                Error_Info.Text = "Monthly Intakes need to be used alone"
            ElseIf timeQty(0) < Chk_Custom And Custom_selected = True Then
                AM_Qty_ok = False
                Error_Info.Text = "Custom Intakes need to be used alone"
            ElseIf timeQty(0) = Chk_Custom And Selected_Dates_AM.Count = 0 Then
                AM_Qty_ok = False
                Error_Info.Text = "Select at least 1 date with the Custom Dates"
            Else
                AM_Qty_ok = True
            End If

        Else
            AM_Qty_ok = False
        End If

        ' With nothing entered, the controls are left neutral white. With schedule but no
        ' quantity, or quantity but no schedule, the missing side is flagged yellow. When both are
        ' present, the list turns coral if the combination failed.
        If AMPM_selected = True And Me.RxQty.Value = 0 Then
            Me.RxQty.BackColor = Color.White
            Me.AM_ListBox.BackColor = Color.White
        ElseIf (AM_Qty_ok = True And Me.RxQty.Value = 0) Then  'NOT Empty - No Qty Provided
            Me.RxQty.BackColor = Color.Yellow
            Error_Info.Text = "Specify a Qty if intake Times are provided"
            Me.AM_ListBox.BackColor = Color.PowderBlue
        ElseIf Me.RxQty.Value > 0 And AMPM_selected = True Then  'NOT empty - Qty Provided but no TImes provided
            Me.AM_ListBox.BackColor = Color.Yellow
            Error_Info.Text = "Specify Intake Times when Qty is provided"
            Me.RxQty.BackColor = Color.PowderBlue
        ElseIf Me.RxQty.Value > 0 And AMPM_selected = False Then
            Me.RxQty.BackColor = Color.PowderBlue
            If AM_Qty_ok = True Then
                Me.AM_ListBox.BackColor = Color.PowderBlue
            Else
                Me.AM_ListBox.BackColor = Color.LightCoral
            End If
        End If

' Reached by falling through or by the fraction GoTo.
Validate_qty:

        MonthCalendar.Visible = False

        ' The calendar appears only when Custom is the lowest checked item, which the rules above
        ' require to be the only one.
        If Custom_selected = True And timeQty(0) = Chk_Custom Then
            MonthCalendar.Visible = True
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If

        ' DT_Am is shown for the schedules whose code embeds a date from it: every other day,
        ' every xx days and monthly.
        If AM_Qty_ok = True And Me.RxQty.Value > 0 And AMPM_selected = False Then
            swintake = 1
            If timeQty(0) = Chk_Ev_Oth_Day Or timeQty(0) = Chk_Ev_xx_days _
                 Or tot_mth_selected > 0 Then
                DT_Am.Visible = True
            Else
                DT_Am.Visible = False
                Mth_Am.Visible = False
            End If
        ElseIf Me.RxQty.Value = 0 And AMPM_selected = True Then
            swintake = Chk_EveryDay
            DT_Am.Visible = False
            Mth_Am.Visible = False
        Else
            swintake = 10
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If

        swsp = True
        swprn = True

        ' PRN and special instructions exclude each other, and each excludes any checked item or
        ' quantity.
        If Me.Special_Instr_Check.Checked = True And Me.PRN_Check.Checked = True Then
            swsp = False
            swprn = False
            Error_Info.Text = "Cannot Supply PRN and Special instructions at the same time"
        ElseIf Me.Special_Instr_Check.Checked = True Then
            If AMPM_selected = False Or Me.RxQty.Value > 0 Then
                swsp = False
                Error_Info.Text = "Special instructions must be used alone"
            End If

        ElseIf Me.PRN_Check.Checked = True Then
            If AMPM_selected = False Or Me.RxQty.Value > 0 Then
                swprn = False
                Error_Info.Text = "PRN must be used alone"
            End If
        End If

        Me.PRN_Qty.BackColor = Color.White

        ' Same fraction bands as the regular quantity, applied to the PRN quantity.
        If Me.PRN_Check.Checked = True And Me.PRN_Qty.Value > 0 Then

            itqty = CType(Me.PRN_Qty.Value, Integer)

            If itqty <> Me.PRN_Qty.Value Then
                fraction = CType(Me.PRN_Qty.Value - itqty, Double)

                If ((fraction > 0 And fraction < 0.2) Or
                  (fraction >= 0.36 And fraction < 0.5) Or
                  (fraction < -0.3 And fraction > -0.49) Or
                  (fraction <= -0.01 And fraction >= -0.2)) Then
                    swprn = False
                    Error_Info.Text = "Fraction of pill not supported. Accepted is 1/4, 1/3, 1/2, 3/4."
                    Me.PRN_Qty.BackColor = Color.LightCoral
                End If
            End If
        End If

        If swsp = True Then
            Me.Special_Instr_Check.BackColor = Color.PowderBlue
        Else
            Me.Special_Instr_Check.BackColor = Color.LightCoral
        End If

        If swprn = True Then
            Me.PRN_Check.BackColor = Color.PowderBlue
        Else
            Me.PRN_Check.BackColor = Color.LightCoral
        End If

        ' swintake 0 means no items and no quantity; without PRN or special there is then nothing
        ' to encode.
        If Me.Special_Instr_Check.Checked = False And Me.PRN_Check.Checked = False _
          And swintake = Chk_EveryDay Then
            Error_Info.Text = "Need at least 1 valid instructions for intake Time"
        End If

        ' An empty Error_Info is the only gate both for enabling OK and for refreshing
        ' Intake_Time.
        If Error_Info.Text = "" Then
            Me.Ok_Button.Enabled = True
            Set_Intake_code()
        Else
            Me.Ok_Button.Enabled = False
        End If

        ' Reattached only after all the control writes above are done.
        Add_Handlers()

        Me.RxQty.Enabled = True
        AM_xxdays.Enabled = True

        ' On an exception, the method waits one second and continues without rethrowing.
        Try
            Refresh()
            Common.DoEvents()
        Catch ex As Exception
            System.Threading.Thread.Sleep(1000)
        End Try

    End Sub

    ''' <summary>
    ''' Shared by RxQty.ValueChanged and Special_Instr_Check.CheckedChanged. Set_buttons removes the
    ''' handlers again itself, which is harmless.
    ''' </summary>
    Private Sub AM_Qty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Set_buttons()

    End Sub

    Private Sub AM_ListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Set_buttons()

    End Sub

    Private Sub DT_Am_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Set_buttons()

    End Sub

    Private Sub PRN_Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the PRN quantity and its label only while PRN is checked, before revalidating.
        If PRN_Check.Checked = True Then
            PRN_Qty.Visible = True
            Label2.Visible = True
        Else
            PRN_Qty.Visible = False
            Label2.Visible = False
        End If
        Remove_Handlers()
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Only the "AM" tag consults Selected_Dates_AM, and any other tag returns False; matching uses
    ''' exact Date equality.
    ''' </summary>
    Private Function Selected_Date(ByVal Dt As Date, ByVal iTime As String) As Boolean

        If iTime = "AM" Then  'For Loop because Date may contains several entries
            For i = 0 To Selected_Dates_AM.Count - 1
                If Selected_Dates_AM.Item(i) = Dt Then
                    Return True
                End If
            Next
        End If

        Return False

    End Function


    ''' <summary>
    ''' Draws each calendar cell. Selected dates get a light blue fill and bold text, and past days
    ''' of the shown month are struck out. Days belonging to other months are grey.
    ''' </summary>
    Private Sub MonthCalendar_DayRender(ByVal sender As Pabo.Calendar.MonthCalendar, ByVal e As Pabo.Calendar.DayRenderEventArgs) Handles MonthCalendar.DayRender

        Dim sbrush As SolidBrush
        Dim deffont As Font
        Dim txtbrush As SolidBrush
        Dim sf As New StringFormat()

        If Selected_Date(e.Date, CType(sender.Tag, String)) Then
            sbrush = New SolidBrush(Color.LightBlue)  'SET COLoR FOR THE CELL BACKGROUND COL
        Else
            sbrush = New SolidBrush(Color.White)  'SET COLoR FOR THE CELL BACKGROUND COL
        End If

        If (e.Date.Month = sender.ActiveMonth.Month) _
             And (e.Date.Year = sender.ActiveMonth.Year) Then   'NOTE e.DATE = ITERATION STEPS IN CALENDER DAYS ACROSS MONTHS
            'SET COLOR FOR THE TEXT IN THE CELLS OF THIS MONTH
            txtbrush = New SolidBrush(Color.Black)

            'SET FONT FOR THE DAY OF THIS MONTH  when Date is Selected   NOTE: datepart could be from prev month if today is located after Days Displayed
            If Selected_Date(e.Date, CType(sender.Tag, String)) Then
                deffont = New Font("Arial", 9, FontStyle.Bold)  'SET FONT FOR TEXT 
            ElseIf e.Date < Today() Then
                deffont = New Font("Arial", 8, FontStyle.Strikeout)  'SET FONT FOR TEXT 
            Else
                deffont = New Font("Arial", 8, FontStyle.Regular)  'SET FONT FOR TEXT 
            End If
        Else
            'SET FONT FOR THE DAY OF OTHER MONTHS
            deffont = New Font("Arial", 8, FontStyle.Regular)  'SET FONT FOR TEXT when Days in other Month Displayed in Calendar
            'SET COLOR FOR THE TEXT IN THE CELLS OF OTHER MONTHS
            txtbrush = New SolidBrush(Color.Gray)
        End If

        ' Shifts the cell by one pixel for days whose month number is below the shown month,
        ' except Sundays.
        Dim temp As Integer   'TO ADD NON ASSIGN SPACE ON Previous Month Days except Sunday
        If (e.Date.Month < sender.ActiveMonth.Month) And (e.Date.DayOfWeek > 0) Then
            temp = -1
        Else
            temp = 0
        End If
        Dim r As New Rectangle(temp, temp, e.Width, e.Height)

        sf.Alignment = StringAlignment.Far 'Right alignment
        sf.LineAlignment = StringAlignment.Near 'Top alignment

        'WE DO THE DRAWING
        e.OwnerDraw = True
        e.Graphics.FillRectangle(sbrush, r)
        e.Graphics.DrawString(e.Date.Day.ToString(), deffont, txtbrush, r, sf)

        'CLEAN UP
        sbrush.Dispose()
        ' New brushes, a font and a format are created for every cell, so each is disposed here to
        ' avoid piling up graphics handles.
        txtbrush.Dispose()
        sf.Dispose()
        deffont.Dispose()

    End Sub

    ''' <summary>
    ''' Toggles the clicked date in Selected_Dates_AM; dates before today are ignored before any
    ''' state changes.
    ''' </summary>
    Private Sub MonthCalendar_AM_DayClick(ByVal sender As Object, ByVal e As Pabo.Calendar.DayClickEventArgs) Handles MonthCalendar.DayClick

        Dim Dt_AM As Date
        Dim Init_Date As Date = #12/31/2099#

        Dim swExist As Boolean = False    'NOTE Date may click more than once if 2 TImes or more are blocked

        Dt_AM = Cmn_NonSQL.REturn_Date(e.Date, Init_Date)

        If Dt_AM < Today Then Exit Sub

        Remove_Handlers()

        'CLEAR ALL AM DATE FROM LIST 
        For i As Integer = 0 To Selected_Dates_AM.Count - 1
            ' Exit For is required because the loop bound was fixed at the start, and RemoveAt
            ' shortens the list.
            If Selected_Dates_AM.Item(i) = Dt_AM Then
                swExist = True        'It Exist
                Selected_Dates_AM.RemoveAt(i)
                Exit For
            End If
        Next

        'ADD DATE IF NOT EXIST PREV
        If swExist = False Then
            Selected_Dates_AM.Add(Dt_AM)
        End If

        ' Revalidates, which checks that Custom still has a date, refreshes the code and
        ' reattaches the handlers.
        Set_buttons()

    End Sub

    Private Sub AM_Qty_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Set_buttons()

    End Sub

    Private Sub PRN_Qty_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        Set_buttons()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' ValueChanged is detached while the dropdown is open. CloseUp then runs Set_buttons once, and
    ''' Set_buttons attaches the handler again.
    ''' </summary>
    Private Sub DT_Am_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Am.DropDown

        'NOTE WHEN TIME OR DATE ARE CHANGED THROUGH THE DROPDOWN, TRIGGERS DT_AM_VALUECHANGE TWICE

        RemoveHandler DT_Am.ValueChanged, AddressOf DT_Am_ValueChanged

    End Sub

    Private Sub DT_Am_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles DT_Am.CloseUp
        Set_buttons()
    End Sub

    ''' <summary>
    ''' OK is only enabled after Set_Intake_code has run, so Intake_Time is current when the dialog
    ''' closes.
    ''' </summary>
    Private Sub Ok_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Button.Click
        Close()
    End Sub


End Class
