' A dialog shows one medication record and lets the user view and edit its dosing schedule across
' four daily periods: AM, PM (noon), SP (evening) and HS (bedtime). Each period's schedule is held
' as a text code: a quantity, optionally followed by a pattern suffix. A record carries either
' four such codes in semicolon-separated fields or a single PRN or XXXX code. Load fills the form
' from MedInfo(0), and Show_Intake_Info splits a record's code and hands each field to a
' per-period decoder that sets that period's checked list, quantity and date controls.
' Set_Intake_Times_buttons then validates and colours every period, Return_Intake encodes one
' period's controls back into a code, and Next/Prev step Cur_Intake_No through MedInfo. The four
' custom-date lists are shared by the decoders, the encoder, the calendar drawing and the
' validation.
Imports Pabo.Calendar
Imports Common.Non_SQL
Imports Zentaza.Main_Module

Public Class DrugInfo

    ''' <summary>
    ''' Only INTAKE_TIMES is read from this structure: Set_AM_Intake_Times matches it against the
    ''' configured intake-time sets to caption the four period labels.
    ''' </summary>
    Public PatientInfo As Patient_Info_Struc
    ''' <summary>
    ''' Intake records, one per entry. Load reads entry 0 without a count check, so the list must
    ''' hold at least one record before the form loads. Cur_Intake_No indexes it when the user steps
    ''' with Next and Prev.
    ''' </summary>
    Public MedInfo As New List(Of Med_Info_Struc)

    Private Rx_Name As New List(Of String)
    Private Rx_Description As New List(Of String)
    Private Rx_NDC As New List(Of String)
    Private Rx_Form As New List(Of String)
    Private Rx_Presc As New List(Of String)
    Private RxBatch As New List(Of String)
    Private RxExpiry As New List(Of String)
    Private Rx_Side_Effects As New List(Of String)
    Private Rx_Mfg As New List(Of String)
    Private RX_Brand As New List(Of String)
    Private RxGeneric As New List(Of String)
    Private RX_Imprint As New List(Of String)
    Private Rx_Spc_Process As New List(Of String)

    Private AM_Custom_dates(0) As Date
    ''' <summary>
    ''' Custom dates chosen for each period. The decoders refill them from the part of a code after
    ''' "~", and Return_Intake writes them back as yyMMdd. Selected_Date looks them up for calendar
    ''' highlighting, and validation marks a period invalid when Custom is its only checked item and
    ''' its list is empty.
    ''' </summary>
    Private Selected_Dates_AM As New List(Of Date)
    Private Selected_Dates_PM As New List(Of Date)
    Private Selected_Dates_SP As New List(Of Date)
    Private Selected_Dates_HS As New List(Of Date)

    ''' <summary>
    ''' Index into MedInfo of the record on screen. Set_Intake_Times_buttons also uses it to pick
    ''' GroupBox1's colour from ListBox_Color, so the tint changes with the record's position.
    ''' </summary>
    Private Cur_Intake_No As Integer
    ''' <summary>
    ''' Slots 0 to 10, of which Load fills 0 to 7, so a record at position 8 to 10 gets the default
    ''' Color value as its group tint.
    ''' </summary>
    Private ListBox_Color(10) As Color
    Private Last_NDCDB_Upd As Date
    Public Intake_Time As String
    Private changes_Made As Boolean

    Private NDC_Data_Changes As Boolean

    ''' <summary>
    ''' Fallback date passed to Cmn_NonSQL.REturn_Date when Load reads the end date.
    ''' </summary>
    Public Const Invalid_Date As Date = #1/1/2100#

    ''' <summary>
    ''' Day tokens used in weekday codes such as "1(MO)(WE)". The two letters inside each token
    ''' match the first two letters of the upper-cased DayOfWeek name. Return_Intake relies on this
    ''' to build the monthly-by-weekday suffix, and the decoders rely on it to read the suffix back.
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
    ''' Highest item index in each period's checked list box. Loops run from 0 To Nb_Possible_Times
    ''' inclusive, so every box must hold at least 15 items or SetItemChecked throws.
    ''' </summary>
    Public Const Nb_Possible_Times As Integer = 14
    ''' <summary>
    ''' Item positions in the four checked list boxes. Indices 0 to 6 are repeat patterns and 7 to
    ''' 13 are weekdays. Validation tells a pattern from a weekday by testing for an index below
    ''' Chk_Sun, so any reordering of the items has to change these values and that test together.
    ''' </summary>
    Const Chk_EveryDay As Integer = 0
    Const Chk_Ev_Oth_Day As Integer = 1
    Const Chk_Ev_xx_days As Integer = 2
    Const Chk_Mth_1 As Integer = 3
    Const Chk_Mth_2 As Integer = 4
    Const Chk_Odd As Integer = 5
    Const Chk_Even As Integer = 6
    Const Chk_Sun As Integer = 7
    Const Chk_Mon As Integer = 8
    Const Chk_Tue As Integer = 9
    Const Chk_Wed As Integer = 10
    Const Chk_Thu As Integer = 11
    Const Chk_Fri As Integer = 12
    Const Chk_Sat As Integer = 13
    Const Chk_Custom As Integer = 14

    ''' <summary>
    ''' Encodes one period ("AM", "PM", "SP" or "HS") from its controls into a code string. PRN and
    ''' special instructions take precedence and ignore the period. Otherwise the quantity text is
    ''' followed by one suffix per checked item, in ascending index order; Every Day adds no suffix.
    ''' A zero quantity gives "0" whatever is checked. Example: quantity 1 with Monday and Wednesday
    ''' checked gives "1(MO)(WE)".
    ''' </summary>
    Public Function Return_Intake(ByVal Time As String) As String
        Dim INTAKE_CODE As String = "0"

        Dim Intake_checked As CheckedListBox
        Dim Start_Date As DateTimePicker
        Dim xDays As NumericUpDown
        Dim Selected_Dates As New List(Of Date)

        Selected_Dates.Clear()

        Dim Qty As Single
        ' Selects the requested period's controls and copies its custom-date list. An unrecognised
        ' Time leaves Qty at 0 and the control variables at Nothing, so the result is "0" unless
        ' PRN or special instructions are checked.
        If Time = "AM" Then
            Qty = Convert.ToSingle(AM_Qty.Value)
            Intake_checked = AM_ListBox
            Start_Date = DT_Am
            Selected_Dates.AddRange(Selected_Dates_AM)
            xDays = AM_xxdays
        ElseIf Time = "PM" Then
            Qty = Convert.ToSingle(Noon_Qty.Value)
            Intake_checked = Noon_ListBox
            Start_Date = DT_Noon
            Selected_Dates.AddRange(Selected_Dates_PM)
            xDays = PM_xxdays
        ElseIf Time = "SP" Then
            Qty = Convert.ToSingle(Ev_Qty.Value)
            Intake_checked = Ev_ListBox
            Start_Date = DT_Ev
            Selected_Dates.AddRange(Selected_Dates_SP)
            xDays = SP_xxdays
        ElseIf Time = "HS" Then
            Qty = Convert.ToSingle(Bed_Qty.Value)
            Intake_checked = Bed_ListBox
            Start_Date = DT_Bed
            Selected_Dates.AddRange(Selected_Dates_HS)
            xDays = HS_xxdays
        End If

        ' These two checks come before the quantity, so a code such as "PRN2" or "XXXX" is
        ' returned for whichever period is asked.
        If PRN_Check.Checked Then
            Return_Intake = "PRN" & PRN_Qty.Value.ToString
            Exit Function
        End If

        If Special_Instr_Check.Checked Then
            Return_Intake = "XXXX"
            Exit Function
        End If

        If Qty > 0 Then
            INTAKE_CODE = Qty.ToString
            For Day_cpt As Integer = 0 To Intake_checked.CheckedItems.Count - 1
                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Ev_Oth_Day Then
                    ' Every other day: "SPC02" plus the start date as yyMMdd, so quantity 1 gives
                    ' "1SPC02" followed by six date digits. Chr(48) is the digit zero used for
                    ' padding.
                    INTAKE_CODE = INTAKE_CODE & "SPC02" & Start_Date.Value.Year.ToString.Substring(2, 2)
                    INTAKE_CODE = INTAKE_CODE & Start_Date.Value.Month.ToString.PadLeft(2, Chr(48))
                    INTAKE_CODE = INTAKE_CODE & Start_Date.Value.Day.ToString.PadLeft(2, Chr(48))
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Ev_xx_days Then
                    ' Every xx days: the interval is padded to two digits, so 5 gives "SPC05". An
                    ' interval of 2 writes "SPC02", which the decoders read back as every other
                    ' day. The decoders read exactly two digits after SPC.
                    INTAKE_CODE = INTAKE_CODE & "SPC" & xDays.Value.ToString.PadLeft(2, Chr(48)) & Start_Date.Value.Year.ToString.Substring(2, 2)
                    INTAKE_CODE = INTAKE_CODE & Start_Date.Value.Month.ToString.PadLeft(2, Chr(48))
                    INTAKE_CODE = INTAKE_CODE & Start_Date.Value.Day.ToString.PadLeft(2, Chr(48))
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Mth_1 Then
                    ' Monthly on a date: the start date's day number is written bare, so day 15
                    ' gives "MTH(15DY)".
                    INTAKE_CODE = INTAKE_CODE & "MTH(" & Start_Date.Value.Day.ToString & "DY)"
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Mth_2 Then
                    ' Monthly on a weekday: (Day + 6) \ 7 is the week ordinal of the start date
                    ' within its month. Day 15 gives 21 \ 7 = 3, so if that day is a Wednesday the
                    ' suffix is "MTH(3WE)". Days 29 to 31 give 5, which Set_Intake_Times_buttons
                    ' refuses to caption.
                    Dim Day_nbr As Integer = (Start_Date.Value.Day + 6) \ 7
                    INTAKE_CODE = INTAKE_CODE & "MTH(" & Day_nbr.ToString & Start_Date.Value.DayOfWeek.ToString.ToUpper.Substring(0, 2) & ")"
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Odd Then
                    INTAKE_CODE = INTAKE_CODE & "ODDS"
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Even Then
                    INTAKE_CODE = INTAKE_CODE & "EVEN"
                End If

                ' Each checked weekday appends its own token, so several days concatenate, e.g.
                ' "(MO)(FR)".
                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Sun Then
                    INTAKE_CODE = INTAKE_CODE & Sun_Abbrev
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Mon Then
                    INTAKE_CODE = INTAKE_CODE & Mon_Abbrev
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Tue Then
                    INTAKE_CODE = INTAKE_CODE & Tue_Abbrev
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Wed Then
                    INTAKE_CODE = INTAKE_CODE & Wed_Abbrev
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Thu Then
                    INTAKE_CODE = INTAKE_CODE & Thu_Abbrev
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Fri Then
                    INTAKE_CODE = INTAKE_CODE & Fri_Abbrev
                End If

                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Sat Then
                    INTAKE_CODE = INTAKE_CODE & Sat_Abbrev
                End If

                ' Custom dates: "~" followed by each date as yyMMdd and a ":". Dropping the last
                ' character removes the trailing colon. With no dates it removes the "~" itself,
                ' leaving only the quantity.
                If Intake_checked.CheckedIndices(Day_cpt) = Chk_Custom Then
                    INTAKE_CODE = INTAKE_CODE & "~"
                    For Dater_cpt = 0 To Selected_Dates.Count - 1
                        INTAKE_CODE = INTAKE_CODE & Format(Selected_Dates(Dater_cpt).Date, "yyMMdd") & ":"
                    Next
                    INTAKE_CODE = INTAKE_CODE.Substring(0, INTAKE_CODE.Length - 1)
                End If
            Next
        Else
            INTAKE_CODE = "0"
        End If
        Return_Intake = INTAKE_CODE
    End Function

    ''' <summary>
    ''' Loads the code of MedInfo(Int_No) into the four period panels. Int_No must be a valid index
    ''' into MedInfo.
    ''' </summary>
    Public Sub Show_Intake_Info(ByVal Int_No As Integer)

        ' Commas are turned into dots before splitting, so ";" is the only field separator. Fields
        ' are AM;PM;SP;HS in that order. A single-field code (such as PRN or XXXX) goes to the AM
        ' decoder only; otherwise the code must have at least four fields or Intake(3) throws.
        Dim Intake = Split(MedInfo(Int_No).INTAKE_Code.ToString.Replace(",", "."), ";")

        ' The other three panels are reset by decoding "0", which clears their lists and leaves
        ' their quantities at zero.
        If Intake.Length = 1 Then
            Show_AM_Intake_Time(Intake(0))
            Show_PM_Intake_Time("0")
            Show_SP_Intake_Time("0")
            Show_HS_Intake_Time("0")
            Exit Sub
        End If

        Show_AM_Intake_Time(Intake(0))
        Show_PM_Intake_Time(Intake(1))
        Show_SP_Intake_Time(Intake(2))
        Show_HS_Intake_Time(Intake(3))
    End Sub

    ''' <summary>
    ''' Closes with Cancel; this handler writes nothing back to MedInfo.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the captions of all four period labels, not only the morning one, from
    ''' Config.Common.Intake_Times. A configured set applies when its Int_Name equals the patient's
    ''' INTAKE_TIMES, or, when the patient is on "-- Standard --", when the set is flagged Defaut.
    ''' The loops do not stop at the first match, so the last matching entry decides each caption.
    ''' </summary>
    Public Sub Set_AM_Intake_Times()
        Morning_Lbl.Visible = True
        For Inta_Time_SubNo As Integer = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(Inta_Time_SubNo).Int_Name = PatientInfo.INTAKE_TIMES Or
                    (PatientInfo.INTAKE_TIMES = "-- Standard --" And Config.Common.Intake_Times(Inta_Time_SubNo).Defaut) Then
                ' A long description beginning with CUSTOM, ignoring case and outer spaces, uses
                ' the custom description instead. One containing AS RECEIVED blanks the label, and
                ' the check after the loop turns that blank into the default caption.
                If Config.Common.Intake_Times(Inta_Time_SubNo).AM_Long_Desc.ToUpper.Trim.StartsWith("CUSTOM") Then
                    Morning_Lbl.Text = Config.Common.Intake_Times(Inta_Time_SubNo).AM_Custom_Desc
                ElseIf Config.Common.Intake_Times(Inta_Time_SubNo).AM_Long_Desc.ToUpper.Trim.Contains("AS RECEIVED") Then
                    Morning_Lbl.Text = ""
                Else
                    Morning_Lbl.Text = Config.Common.Intake_Times(Inta_Time_SubNo).AM_Long_Desc
                End If
            End If
        Next
        ' A blank label, whether from AS RECEIVED or an empty description, falls back to
        ' "Morning". When no entry matches, the label keeps its earlier text, which Load sets to
        ' "Morning" before calling this method.
        If Morning_Lbl.Text.Trim.Length = 0 Then
            Morning_Lbl.Text = "Morning"
        End If

        Noon_Label.Visible = True
        For Inta_Time_SubNo As Integer = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(Inta_Time_SubNo).Int_Name = PatientInfo.INTAKE_TIMES Or
                    (PatientInfo.INTAKE_TIMES = "-- Standard --" And Config.Common.Intake_Times(Inta_Time_SubNo).Defaut) Then
                If Config.Common.Intake_Times(Inta_Time_SubNo).PM_Long_Desc.ToUpper.Trim.StartsWith("CUSTOM") Then
                    Noon_Label.Text = Config.Common.Intake_Times(Inta_Time_SubNo).PM_Custom_Desc
                ElseIf Config.Common.Intake_Times(Inta_Time_SubNo).PM_Long_Desc.ToUpper.Trim.Contains("AS RECEIVED") Then
                    Noon_Label.Text = ""
                Else
                    Noon_Label.Text = Config.Common.Intake_Times(Inta_Time_SubNo).PM_Long_Desc
                End If
            End If
        Next
        If Noon_Label.Text.Trim.Length = 0 Then
            Noon_Label.Text = "Noon"
        End If

        Evening_Label.Visible = True
        For Inta_Time_SubNo As Integer = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(Inta_Time_SubNo).Int_Name = PatientInfo.INTAKE_TIMES Or
                    (PatientInfo.INTAKE_TIMES = "-- Standard --" And Config.Common.Intake_Times(Inta_Time_SubNo).Defaut) Then
                If Config.Common.Intake_Times(Inta_Time_SubNo).SP_Long_Desc.ToUpper.Trim.StartsWith("CUSTOM") Then
                    Evening_Label.Text = Config.Common.Intake_Times(Inta_Time_SubNo).SP_Custom_Desc
                ElseIf Config.Common.Intake_Times(Inta_Time_SubNo).SP_Long_Desc.ToUpper.Trim.Contains("AS RECEIVED") Then
                    Evening_Label.Text = ""
                Else
                    Evening_Label.Text = Config.Common.Intake_Times(Inta_Time_SubNo).SP_Long_Desc
                End If
            End If
        Next
        If Evening_Label.Text.Trim.Length = 0 Then
            Evening_Label.Text = "Evening"
        End If

        BedTime_Label.Visible = True
        For Inta_Time_SubNo As Integer = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times(Inta_Time_SubNo).Int_Name = PatientInfo.INTAKE_TIMES Or
                    (PatientInfo.INTAKE_TIMES = "-- Standard --" And Config.Common.Intake_Times(Inta_Time_SubNo).Defaut) Then
                If Config.Common.Intake_Times(Inta_Time_SubNo).HS_Long_Desc.ToUpper.Trim.StartsWith("CUSTOM") Then
                    BedTime_Label.Text = Config.Common.Intake_Times(Inta_Time_SubNo).HS_Custom_Desc
                ElseIf Config.Common.Intake_Times(Inta_Time_SubNo).HS_Long_Desc.ToUpper.Trim.Contains("AS RECEIVED") Then
                    BedTime_Label.Text = ""
                Else
                    BedTime_Label.Text = Config.Common.Intake_Times(Inta_Time_SubNo).HS_Long_Desc
                End If
            End If
        Next
        If BedTime_Label.Text.Trim.Length = 0 Then
            BedTime_Label.Text = "BedTime"
        End If

    End Sub

    ''' <summary>
    ''' Decodes one AM code into AM_ListBox, AM_Qty, AM_xxdays and DT_Am. Unlike the other three
    ''' decoders, it also handles PRN and XXXX and sets PRN_Check and Special_Instr_Check, which is
    ''' why single-field codes are routed here. Each pattern branch strips its suffix from Int_Time
    ''' so that the final block can read the quantity that remains.
    ''' </summary>
    Public Sub Show_AM_Intake_Time(ByVal Int_Time As String)
        Dim Day_Abbrev As String
        Dim Day_Cpt As Integer
        Dim cpt As Integer
        Dim Starting_Day As Integer

        ' Everything is cleared first so nothing from the previously shown record survives.
        ' AM_xxdays returns to 3 when the code carries no interval.
        For cpt = 0 To Nb_Possible_Times
            AM_ListBox.SetItemChecked(cpt, False)
        Next cpt
        AM_xxdays.Value = 3
        AM_Qty.Value = 0
        DT_Am.Visible = False
        MonthCalendar_AM.Visible = False
        PRN_Days.Visible = False
        PRN_Qty.Visible = False
        PRN_Qty_Icon.Visible = False
        PRN_Qty_Lbl.Visible = False
        Label17.Visible = False

        If Int_Time.StartsWith("PRN") Then
            Special_Instr_Check.Checked = False
            Show_PRN(Int_Time)
        ElseIf Int_Time.StartsWith("XXXX") Then
            Special_Instr_Check.Checked = True
            PRN_Check.Checked = False
        Else
            PRN_Check.Checked = False
            Special_Instr_Check.Checked = False

            ' A plain number means every day. Zero leaves nothing checked, which validation shows
            ' as an empty period.
            If IsNumeric(Int_Time) = True Then
                If CType(Int_Time, Single) <> 0 Then
                    AM_ListBox.SetItemChecked(Chk_EveryDay, True)
                End If
            ElseIf Int_Time.IndexOf("SPC") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("SPC")
                ' Only "02" maps to every other day; any other two digits become an every-xx-days
                ' interval.
                If Int_Time.Substring(SPC_Loc + 3, 2) = "02" Then
                    'Dobule Jours
                    AM_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                    DT_Am.Visible = True
                    DT_Am.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)
                Else
                    'xx days
                    AM_xxdays.Value = CType(Int_Time.Substring(SPC_Loc + 3, 2), Decimal)
                    AM_xxdays.Visible = True
                    AM_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                    DT_Am.Visible = True
                    DT_Am.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)
                End If
            ElseIf Int_Time.IndexOf("ODDS") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("ODDS")
                AM_ListBox.SetItemChecked(Chk_Odd, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("EVEN")
                AM_ListBox.SetItemChecked(Chk_Even, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                'On sait que c'est un montly
                If Int_Time.IndexOf("DY") > 0 Then
                    'Monthly on date
                    AM_ListBox.SetItemChecked(Chk_Mth_1, True)

                    Day_Cpt = Int_Time.IndexOf("MTH")
                    ' Builds a yyyyMMdd string for the encoded day in the current month. For
                    ' "1MTH(15DY)", MTH is at 1, the day begins at 5 and runs up to DY at 7,
                    ' giving "15".
                    DT_Am.Value = Cmn_NonSQL.REturn_Date(CStr(Now.Year) & Now.Month.ToString.PadLeft(2, Chr(48)) & Int_Time.Substring(Day_Cpt + 4, Int_Time.IndexOf("DY") - Day_Cpt - 4).PadLeft(2, Chr(48)), #12/31/2099#)
                Else
                    'Monthly on Day
                    Day_Cpt = Int_Time.IndexOf("MTH")
                    ' The two letters before the closing parenthesis are wrapped into a day token;
                    ' for "1MTH(3WE)" that is "(WE)". A token that matches nothing leaves
                    ' Starting_Day at 0, which is Sunday.
                    Day_Abbrev = "(" & (Int_Time.Substring(Int_Time.Length - 3, 2) & ")")
                    If Day_Abbrev = Sat_Abbrev Then
                        Starting_Day = DayOfWeek.Saturday
                    ElseIf Day_Abbrev = Sun_Abbrev Then
                        Starting_Day = DayOfWeek.Sunday
                    ElseIf Day_Abbrev = Mon_Abbrev Then
                        Starting_Day = DayOfWeek.Monday
                    ElseIf Day_Abbrev = Tue_Abbrev Then
                        Starting_Day = DayOfWeek.Tuesday
                    ElseIf Day_Abbrev = Wed_Abbrev Then
                        Starting_Day = DayOfWeek.Wednesday
                    ElseIf Day_Abbrev = Thu_Abbrev Then
                        Starting_Day = DayOfWeek.Thursday
                    ElseIf Day_Abbrev = Fri_Abbrev Then
                        Starting_Day = DayOfWeek.Friday
                    End If
                    cpt = 0
                    ' Walks days 1 to 28 of the current month, setting DT_Am on each, and stops on
                    ' the Nth matching weekday, where N is the single digit after "MTH(". For
                    ' "3WE" it stops on the third Wednesday. If N is never reached, DT_Am is left
                    ' on day 28. Only one digit is read, which fits the ordinals 1 to 4 that
                    ' validation accepts.
                    For Day_No As Integer = 1 To 28
                        DT_Am.Value = Cmn_NonSQL.REturn_Date(CStr(Now.Year) & Now.Month.ToString.PadLeft(2, Chr(48)) & CStr(Day_No).PadLeft(2, Chr(48)), #12/31/2099#)
                        If DT_Am.Value.DayOfWeek = Starting_Day Then
                            cpt = cpt + 1
                            If cpt = Int_Time.Substring(Day_Cpt + 4, 1) Then
                                Exit For
                            End If
                        End If
                    Next
                    AM_ListBox.SetItemChecked(Chk_Mth_2, True)
                End If

                DT_Am.Visible = True
                ' Common tail for both monthly forms: show the picker and keep only the quantity
                ' before MTH for the final block.
                Day_Cpt = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, Day_Cpt)

            ElseIf Int_Time.IndexOf("~") > 0 Then
                'Selection de dates
                AM_ListBox.SetItemChecked(Chk_Custom, True)
                ' The AM list keeps only dates from today onward, so past custom dates drop out
                ' each time a record is decoded.
                Selected_Dates_AM.Clear()
                Day_Cpt = Int_Time.IndexOf("~")
                ' The dates are the ":"-separated yyMMdd values after "~".
                Dim Dates() = Split(Int_Time.Substring(Day_Cpt + 1, Int_Time.Length - Day_Cpt - 1), ":")
                Int_Time = Int_Time.Substring(0, Day_Cpt)
                For cpt = 0 To Dates.Length - 1
                    If Cmn_NonSQL.REturn_Date(Dates(cpt), #12/31/2099#).Date >= Today.Date Then
                        Selected_Dates_AM.Add(Cmn_NonSQL.REturn_Date(Dates(cpt), #12/31/2099#))
                    End If
                Next cpt

            Else
                ' Weekday codes such as "2(MO)(FR)": the text before the first "(" is the
                ' quantity. If that text does not convert, the exception is swallowed and AM_Qty
                ' stays 0, but the day tokens are still processed below.
                If Int_Time.Contains(Mon_Abbrev) Or
                    Int_Time.Contains(Tue_Abbrev) Or
                    Int_Time.Contains(Wed_Abbrev) Or
                    Int_Time.Contains(Thu_Abbrev) Or
                    Int_Time.Contains(Fri_Abbrev) Or
                    Int_Time.Contains(Sat_Abbrev) Or
                    Int_Time.Contains(Sun_Abbrev) Then

                    Try
                        Dim SUN_Start As Integer = Int_Time.IndexOf("(")
                        AM_Qty.Value = CType(Int_Time.Substring(0, SUN_Start), Decimal)
                        Int_Time = Int_Time.Substring(SUN_Start, Int_Time.Length - SUN_Start)
                    Catch ex As Exception

                    End Try
                End If

                ' Each token found checks its day and is then removed from Int_Time.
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

                ' Int_Time becomes the quantity already parsed, so the final block applies that
                ' number instead of parsing token text.
                Int_Time = AM_Qty.Value
            End If
        End If

        ' Runs after every branch. After a pattern branch, Int_Time holds only the quantity
        ' prefix. PRN and XXXX codes are not numeric and leave AM_Qty at 0.
        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                AM_Qty.Value = CType(Int_Time, Decimal)
            Catch ex As Exception
                AM_Qty.Value = 0
            End Try
        Else
            AM_Qty.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Same decoding as Show_AM_Intake_Time, but for the noon controls. PRN and XXXX codes are
    ''' passed over without touching PRN_Check or Special_Instr_Check.
    ''' </summary>
    Public Sub Show_PM_Intake_Time(ByVal Int_Time As String)
        Dim Day_Abbrev As String
        Dim Day_Cpt As Integer
        Dim cpt As Integer
        Dim Starting_Day As Integer

        For cpt = 0 To Nb_Possible_Times
            Noon_ListBox.SetItemChecked(cpt, False)
        Next cpt
        PM_xxdays.Value = 3
        Noon_Qty.Value = 0
        DT_Noon.Visible = False
        MonthCalendar_PM.Visible = False

        ' A PRN or XXXX field leaves the cleared controls alone. The final block then finds it
        ' non-numeric, so Noon_Qty stays 0.
        If Not (Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX")) Then
            If IsNumeric(Int_Time) = True Then
                If CType(Int_Time, Single) <> 0 Then
                    Noon_ListBox.SetItemChecked(Chk_EveryDay, True)
                End If
            ElseIf Int_Time.IndexOf("SPC") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("SPC")
                If Int_Time.Substring(SPC_Loc + 3, 2) = "02" Then
                    'Dobule Jours
                    Noon_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                    DT_Noon.Visible = True
                    DT_Noon.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)
                Else
                    'xx days
                    PM_xxdays.Value = CType(Int_Time.Substring(SPC_Loc + 3, 2), Decimal)
                    PM_xxdays.Visible = True
                    Noon_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                    DT_Noon.Visible = True
                    DT_Noon.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)

                End If
            ElseIf Int_Time.IndexOf("ODDS") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("ODDS")
                Noon_ListBox.SetItemChecked(Chk_Odd, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("EVEN")
                Noon_ListBox.SetItemChecked(Chk_Even, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                'On sait que c'est un montly
                If Int_Time.IndexOf("DY") > 0 Then
                    'Monthly on date
                    Noon_ListBox.SetItemChecked(Chk_Mth_1, True)

                    Day_Cpt = Int_Time.IndexOf("MTH")
                    DT_Noon.Value = Cmn_NonSQL.REturn_Date(Now.Year & Now.Month.ToString.PadLeft(2, Chr(48)) & Int_Time.Substring(Day_Cpt + 4, Int_Time.IndexOf("DY") - Day_Cpt - 4).PadLeft(2, Chr(48)), #12/31/2099#)
                Else
                    'Monthly on Day
                    Day_Cpt = Int_Time.IndexOf("MTH")
                    Day_Abbrev = "(" & (Int_Time.Substring(Int_Time.Length - 3, 2) & ")")
                    If Day_Abbrev = Sat_Abbrev Then
                        Starting_Day = DayOfWeek.Saturday
                    ElseIf Day_Abbrev = Sun_Abbrev Then
                        Starting_Day = DayOfWeek.Sunday
                    ElseIf Day_Abbrev = Mon_Abbrev Then
                        Starting_Day = DayOfWeek.Monday
                    ElseIf Day_Abbrev = Tue_Abbrev Then
                        Starting_Day = DayOfWeek.Tuesday
                    ElseIf Day_Abbrev = Wed_Abbrev Then
                        Starting_Day = DayOfWeek.Wednesday
                    ElseIf Day_Abbrev = Thu_Abbrev Then
                        Starting_Day = DayOfWeek.Thursday
                    ElseIf Day_Abbrev = Fri_Abbrev Then
                        Starting_Day = DayOfWeek.Friday
                    End If
                    cpt = 0
                    For Day_No As Integer = 1 To 28
                        DT_Noon.Value = Cmn_NonSQL.REturn_Date(CStr(Now.Year) & Now.Month.ToString.PadLeft(2, Chr(48)) & CStr(Day_No).PadLeft(2, Chr(48)), #12/31/2099#)
                        If DT_Noon.Value.DayOfWeek = Starting_Day Then
                            cpt = cpt + 1
                            If cpt = Int_Time.Substring(Day_Cpt + 4, 1) Then
                                Exit For
                            End If
                        End If
                    Next
                    Noon_ListBox.SetItemChecked(Chk_Mth_2, True)
                End If

                DT_Noon.Visible = True
                Day_Cpt = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, Day_Cpt)

            ElseIf Int_Time.IndexOf("~") > 0 Then
                'Selection de dates
                Noon_ListBox.SetItemChecked(Chk_Custom, True)
                Selected_Dates_PM.Clear()
                Day_Cpt = Int_Time.IndexOf("~")
                Dim Dates() = Split(Int_Time.Substring(Day_Cpt + 1, Int_Time.Length - Day_Cpt - 1), ":")
                Int_Time = Int_Time.Substring(0, Day_Cpt)
                ' Every date is kept, past ones included, and a date whose conversion throws is
                ' skipped.
                For cpt = 0 To Dates.Length - 1
                    Try
                        Selected_Dates_PM.Add(Cmn_NonSQL.REturn_Date(Dates(cpt), #12/31/2099#))
                    Catch ex As Exception
                    End Try
                Next cpt

            Else
                If Int_Time.Contains(Mon_Abbrev) Or
                    Int_Time.Contains(Tue_Abbrev) Or
                    Int_Time.Contains(Wed_Abbrev) Or
                    Int_Time.Contains(Thu_Abbrev) Or
                    Int_Time.Contains(Fri_Abbrev) Or
                    Int_Time.Contains(Sat_Abbrev) Or
                    Int_Time.Contains(Sun_Abbrev) Then

                    Try
                        Dim SUN_Start As Integer = Int_Time.IndexOf("(")
                        Noon_Qty.Value = CType(Int_Time.Substring(0, SUN_Start), Decimal)
                        Int_Time = Int_Time.Substring(SUN_Start, Int_Time.Length - SUN_Start)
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

                Int_Time = CType(Noon_Qty.Value, String)
            End If
        End If

        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                Noon_Qty.Value = CType(Int_Time, Decimal)
            Catch ex As Exception
                Noon_Qty.Value = 0
            End Try
        Else
            Noon_Qty.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Evening counterpart of the noon decoder, working on Ev_ListBox, Ev_Qty, SP_xxdays and DT_Ev.
    ''' </summary>
    Public Sub Show_SP_Intake_Time(ByVal Int_Time As String)
        Dim Day_Abbrev As String
        Dim Day_Cpt As Integer
        Dim cpt As Integer
        Dim Starting_Day As Integer

        For cpt = 0 To Nb_Possible_Times
            Ev_ListBox.SetItemChecked(cpt, False)
        Next cpt
        SP_xxdays.Value = 3
        Ev_Qty.Value = 0
        DT_Ev.Visible = False
        MonthCalendar_SP.Visible = False

        If Not (Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX")) Then
            If IsNumeric(Int_Time) = True Then
                If CType(Int_Time, Single) <> 0 Then
                    Ev_ListBox.SetItemChecked(Chk_EveryDay, True)
                End If
            ElseIf Int_Time.IndexOf("SPC") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("SPC")
                If Int_Time.Substring(SPC_Loc + 3, 2) = "02" Then
                    'Dobule Jours
                    Ev_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                    DT_Ev.Visible = True
                    DT_Ev.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)
                Else
                    'xx days
                    SP_xxdays.Value = CType(Int_Time.Substring(SPC_Loc + 3, 2), Decimal)
                    SP_xxdays.Visible = True
                    Ev_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                    DT_Ev.Visible = True
                    DT_Ev.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)

                End If
            ElseIf Int_Time.IndexOf("ODDS") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("ODDS")
                Ev_ListBox.SetItemChecked(Chk_Odd, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("EVEN")
                Ev_ListBox.SetItemChecked(Chk_Even, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                'On sait que c'est un montly
                If Int_Time.IndexOf("DY") > 0 Then
                    'Monthly on date
                    Ev_ListBox.SetItemChecked(Chk_Mth_1, True)

                    Day_Cpt = Int_Time.IndexOf("MTH")
                    DT_Ev.Value = Cmn_NonSQL.REturn_Date(Now.Year & Now.Month.ToString.PadLeft(2, Chr(48)) & Int_Time.Substring(Day_Cpt + 4, Int_Time.IndexOf("DY") - Day_Cpt - 4).PadLeft(2, Chr(48)), #12/31/2099#)
                Else
                    'Monthly on Day
                    Day_Cpt = Int_Time.IndexOf("MTH")
                    Day_Abbrev = "(" & (Int_Time.Substring(Int_Time.Length - 3, 2) & ")")
                    If Day_Abbrev = Sat_Abbrev Then
                        Starting_Day = DayOfWeek.Saturday
                    ElseIf Day_Abbrev = Sun_Abbrev Then
                        Starting_Day = DayOfWeek.Sunday
                    ElseIf Day_Abbrev = Mon_Abbrev Then
                        Starting_Day = DayOfWeek.Monday
                    ElseIf Day_Abbrev = Tue_Abbrev Then
                        Starting_Day = DayOfWeek.Tuesday
                    ElseIf Day_Abbrev = Wed_Abbrev Then
                        Starting_Day = DayOfWeek.Wednesday
                    ElseIf Day_Abbrev = Thu_Abbrev Then
                        Starting_Day = DayOfWeek.Thursday
                    ElseIf Day_Abbrev = Fri_Abbrev Then
                        Starting_Day = DayOfWeek.Friday
                    End If
                    cpt = 0
                    For Day_No As Integer = 1 To 28
                        DT_Ev.Value = Cmn_NonSQL.REturn_Date(CStr(Now.Year).Substring(2, 2) & Now.Month.ToString.PadLeft(2, Chr(48)) & CStr(Day_No).PadLeft(2, Chr(48)), #12/31/2099#)
                        If DT_Ev.Value.DayOfWeek = Starting_Day Then
                            cpt = cpt + 1
                            If cpt = Int_Time.Substring(Day_Cpt + 4, 1) Then
                                Exit For
                            End If
                        End If
                    Next
                    Ev_ListBox.SetItemChecked(Chk_Mth_2, True)
                End If

                DT_Ev.Visible = True
                Day_Cpt = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, Day_Cpt)

            ElseIf Int_Time.IndexOf("~") > 0 Then
                'Selection de dates
                Ev_ListBox.SetItemChecked(Chk_Custom, True)
                Selected_Dates_SP.Clear()
                Day_Cpt = Int_Time.IndexOf("~")
                Dim Dates() = Split(Int_Time.Substring(Day_Cpt + 1, Int_Time.Length - Day_Cpt - 1), ":")
                Int_Time = Int_Time.Substring(0, Day_Cpt)
                ' As at noon, past dates are kept and dates whose conversion throws are skipped.
                For cpt = 0 To Dates.Length - 1
                    Try
                        Selected_Dates_SP.Add(Cmn_NonSQL.REturn_Date(Dates(cpt), #12/31/2099#))
                    Catch ex As Exception
                    End Try
                Next cpt

            Else
                If Int_Time.Contains(Mon_Abbrev) Or
                    Int_Time.Contains(Tue_Abbrev) Or
                    Int_Time.Contains(Wed_Abbrev) Or
                    Int_Time.Contains(Thu_Abbrev) Or
                    Int_Time.Contains(Fri_Abbrev) Or
                    Int_Time.Contains(Sat_Abbrev) Or
                    Int_Time.Contains(Sun_Abbrev) Then

                    Try
                        Dim SUN_Start As Integer = Int_Time.IndexOf("(")
                        Ev_Qty.Value = CType(Int_Time.Substring(0, SUN_Start), Decimal)
                        Int_Time = Int_Time.Substring(SUN_Start, Int_Time.Length - SUN_Start)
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

                Int_Time = CType(Ev_Qty.Value, String)
            End If
        End If

        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                Ev_Qty.Value = CType(Int_Time, Decimal)
            Catch ex As Exception
                Ev_Qty.Value = 0
            End Try
        Else
            Ev_Qty.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Bedtime counterpart of the noon decoder, working on Bed_ListBox, Bed_Qty, HS_xxdays and
    ''' DT_Bed.
    ''' </summary>
    Public Sub Show_HS_Intake_Time(ByVal Int_Time As String)
        Dim Day_Abbrev As String
        Dim Day_Cpt As Integer
        Dim cpt As Integer
        Dim Starting_Day As Integer

        For cpt = 0 To Nb_Possible_Times
            Bed_ListBox.SetItemChecked(cpt, False)
        Next cpt
        HS_xxdays.Value = 3
        Bed_Qty.Value = 0
        DT_Bed.Visible = False
        MonthCalendar_HS.Visible = False

        If Not (Int_Time.StartsWith("PRN") Or Int_Time.StartsWith("XXXX")) Then
            If IsNumeric(Int_Time) = True Then
                If CType(Int_Time, Single) <> 0 Then
                    Bed_ListBox.SetItemChecked(Chk_EveryDay, True)
                End If
            ElseIf Int_Time.IndexOf("SPC") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("SPC")
                If Int_Time.Substring(SPC_Loc + 3, 2) = "02" Then
                    'Dobule Jours
                    Bed_ListBox.SetItemChecked(Chk_Ev_Oth_Day, True)
                    DT_Bed.Visible = True
                    DT_Bed.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)
                Else
                    'xx days
                    HS_xxdays.Value = CType(Int_Time.Substring(SPC_Loc + 3, 2), Decimal)
                    HS_xxdays.Visible = True
                    Bed_ListBox.SetItemChecked(Chk_Ev_xx_days, True)
                    DT_Bed.Visible = True
                    DT_Bed.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(SPC_Loc + 5, 6), #12/31/2099#)
                    Int_Time = Int_Time.Substring(0, SPC_Loc)

                End If
            ElseIf Int_Time.IndexOf("ODDS") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("ODDS")
                Bed_ListBox.SetItemChecked(Chk_Odd, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Dim SPC_Loc As Integer = Int_Time.IndexOf("EVEN")
                Bed_ListBox.SetItemChecked(Chk_Even, True)
                Int_Time = Int_Time.Substring(0, SPC_Loc)
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                'On sait que c'est un montly
                If Int_Time.IndexOf("DY") > 0 Then
                    'Monthly on date
                    Bed_ListBox.SetItemChecked(Chk_Mth_1, True)

                    Day_Cpt = Int_Time.IndexOf("MTH")
                    DT_Bed.Value = Cmn_NonSQL.REturn_Date(Now.Year & Now.Month.ToString.PadLeft(2, Chr(48)) & Int_Time.Substring(Day_Cpt + 4, Int_Time.IndexOf("DY") - Day_Cpt - 4).PadLeft(2, Chr(48)), #12/31/2099#)
                Else
                    'Monthly on Day
                    Day_Cpt = Int_Time.IndexOf("MTH")
                    Day_Abbrev = "(" & (Int_Time.Substring(Int_Time.Length - 3, 2) & ")")
                    If Day_Abbrev = Sat_Abbrev Then
                        Starting_Day = DayOfWeek.Saturday
                    ElseIf Day_Abbrev = Sun_Abbrev Then
                        Starting_Day = DayOfWeek.Sunday
                    ElseIf Day_Abbrev = Mon_Abbrev Then
                        Starting_Day = DayOfWeek.Monday
                    ElseIf Day_Abbrev = Tue_Abbrev Then
                        Starting_Day = DayOfWeek.Tuesday
                    ElseIf Day_Abbrev = Wed_Abbrev Then
                        Starting_Day = DayOfWeek.Wednesday
                    ElseIf Day_Abbrev = Thu_Abbrev Then
                        Starting_Day = DayOfWeek.Thursday
                    ElseIf Day_Abbrev = Fri_Abbrev Then
                        Starting_Day = DayOfWeek.Friday
                    End If
                    cpt = 0
                    For Day_No As Integer = 1 To 28
                        DT_Bed.Value = Cmn_NonSQL.REturn_Date(CStr(Now.Year) & Now.Month.ToString.PadLeft(2, Chr(48)) & CStr(Day_No).PadLeft(2, Chr(48)), #12/31/2099#)
                        If DT_Bed.Value.DayOfWeek = Starting_Day Then
                            cpt = cpt + 1
                            If cpt = Int_Time.Substring(Day_Cpt + 4, 1) Then
                                Exit For
                            End If
                        End If
                    Next
                    Bed_ListBox.SetItemChecked(Chk_Mth_2, True)
                End If

                DT_Bed.Visible = True
                Day_Cpt = Int_Time.IndexOf("MTH")
                Int_Time = Int_Time.Substring(0, Day_Cpt)

            ElseIf Int_Time.IndexOf("~") > 0 Then
                'Selection de dates
                Bed_ListBox.SetItemChecked(Chk_Custom, True)
                Selected_Dates_HS.Clear()
                Day_Cpt = Int_Time.IndexOf("~")
                Dim Dates() = Split(Int_Time.Substring(Day_Cpt + 1, Int_Time.Length - Day_Cpt - 1), ":")
                Int_Time = Int_Time.Substring(0, Day_Cpt)
                ' This loop has no Try, so a date whose conversion throws ends the decode with an
                ' exception to the caller.
                For cpt = 0 To Dates.Length - 1
                    Selected_Dates_HS.Add(Cmn_NonSQL.REturn_Date(Dates(cpt), #12/31/2099#))
                Next cpt

            Else
                If Int_Time.Contains(Mon_Abbrev) Or
                    Int_Time.Contains(Tue_Abbrev) Or
                    Int_Time.Contains(Wed_Abbrev) Or
                    Int_Time.Contains(Thu_Abbrev) Or
                    Int_Time.Contains(Fri_Abbrev) Or
                    Int_Time.Contains(Sat_Abbrev) Or
                    Int_Time.Contains(Sun_Abbrev) Then

                    Try
                        Dim SUN_Start As Integer = Int_Time.IndexOf("(")
                        Bed_Qty.Value = CType(Int_Time.Substring(0, SUN_Start), Decimal)
                        Int_Time = Int_Time.Substring(SUN_Start, Int_Time.Length - SUN_Start)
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

                Int_Time = CType(Bed_Qty.Value, String)
            End If
        End If

        If Int_Time <> "0" And IsNumeric(Int_Time) Then
            Try
                Bed_Qty.Value = CType(Int_Time, Decimal)
            Catch ex As Exception
                Bed_Qty.Value = 0
            End Try
        Else
            Bed_Qty.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Shows the PRN controls and reads the quantity after the "PRN" prefix, so "PRN2" gives 2.
    ''' "PRN0", a negative value or an unconvertible remainder such as an empty string all give 1. A
    ''' value beyond PRN_Qty's range throws on assignment and also ends as 1.
    ''' </summary>
    Public Sub Show_PRN(ByVal Int_Time As String)
        PRN_Check.Checked = True
        PRN_Days.Visible = True
        PRN_Qty.Visible = True
        PRN_Qty_Icon.Visible = True
        PRN_Qty_Lbl.Visible = True
        Label17.Visible = True
        Try
            With Int_Time
                Dim Quantity As Single = -1
                Quantity = CType(.Substring(3, .Length - 3), Single)
                If Quantity <= 0 Then
                    PRN_Qty.Value = 1
                Else
                    PRN_Qty.Value = New Decimal(Quantity)
                End If
            End With
        Catch ex As Exception
            PRN_Qty.Value = 1
        End Try

    End Sub

    ''' <summary>
    ''' Validates each period in turn and colours its quantity and list: white when both are empty,
    ''' yellow on the half that is missing, powder blue when consistent, and light coral when
    ''' invalid. It also shows or hides the interval box, monthly caption, date picker and custom
    ''' calendar to suit the checked items. Finally it checks PRN and special instructions against
    ''' the periods. It rounds quantities and changes appearance but returns no verdict.
    ''' </summary>
    Public Sub Set_Intake_Times_buttons()
        Dim Ref_Sel_Dates As Integer
        Dim PM_Ref_Sel_Dates As Integer
        Dim SP_Ref_Sel_Dates As Integer
        Dim HS_Ref_Sel_Dates As Integer
        Dim AM_Qty_OK As Boolean
        Dim PM_Qty_OK As Boolean
        Dim SP_Qty_OK As Boolean
        Dim HS_Qty_OK As Boolean
        Dim PRN_Qty_OK As Boolean
        Dim Special_Instr_OK As Boolean
        Dim AM_Custom_OK As Boolean
        Dim PM_Custom_OK As Boolean
        Dim SP_Custom_OK As Boolean
        Dim HS_Custom_OK As Boolean
        Dim AM_Empty_Intake As Boolean
        Dim PM_Empty_Intake As Boolean
        Dim SP_Empty_Intake As Boolean
        Dim HS_Empty_Intake As Boolean
        ' Scratch list of checked indices, reused by all four periods. Entry 0 is never reset,
        ' only overwritten when a list has items, so after an empty period it still holds an
        ' earlier period's first index.
        Dim Check_List(Nb_Possible_Times) As Integer

        ' The group is tinted by the record's position in MedInfo.
        GroupBox1.BackColor = ListBox_Color(Cur_Intake_No)

        ' The up step followed by the down step makes the control take its typed text and snap to
        ' its range. It is a no-op away from the bounds, and skipped at the maximum, where the
        ' up step would be clamped.
        AM_Qty.Value = CType(Format(AM_Qty.Value, "#0.00"), Decimal)
        If AM_Qty.Value + AM_Qty.Increment <= AM_Qty.Maximum Then
            AM_Qty.UpButton()
            AM_Qty.DownButton()
        End If
        Dim AM_Qty_Val As Integer
        ' Fraction check. Convert.ToInt32 rounds to the nearest whole number, with ties going to
        ' even, and resultat is the signed remainder. And binds tighter than Or, so four ranges
        ' are rejected: (0, 0.2), [0.36, 0.5), (-0.49, -0.36) and [-0.2, -0.01]. Examples: 1.1,
        ' 1.4 and 1.9 (rounded to 2, remainder -0.1) are rejected. 1.25, 1.5 (rounded to 2,
        ' remainder -0.5), 2.5 (rounded to 2, remainder 0.5) and 1.75 are accepted.
        If AM_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(AM_Qty.Value)
            If AM_Qty_Val <> AM_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(AM_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    AM_Qty_OK = False
                    AM_Qty.BackColor = Color.LightCoral
                    ' A rejected fraction jumps past the list checks and colouring with AM_Qty_OK
                    ' and AM_Empty_Intake both False, so the calendar, date picker and monthly
                    ' caption all end up hidden.
                    GoTo Dum_Label_AM
                End If
            End If
        End If

        If AM_ListBox.CheckedItems.Count = 0 Then
            AM_Empty_Intake = True
            AM_Qty_OK = False
        Else
            AM_Empty_Intake = False
        End If

        ' Both are hidden first; the loop shows them again only for the items that need them.
        Mth_Am.Visible = False
        AM_xxdays.Visible = False
        If AM_ListBox.CheckedItems.Count > 0 Then
            ' Entries 1 to 14 are marked unused before the checked indices are copied in, so
            ' Check_List(1) is -1 exactly when a single item is checked.
            For cpt As Integer = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            Ref_Sel_Dates = 0
            AM_Custom_OK = False
            For cpt As Integer = 0 To AM_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = AM_ListBox.CheckedIndices(cpt)
                ' Ref_Sel_Dates counts checked monthly items; any non-zero count later keeps the
                ' date picker visible.
                If AM_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or AM_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    Ref_Sel_Dates = Ref_Sel_Dates + 1
                End If
                If AM_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    AM_Custom_OK = True
                End If
                If AM_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    AM_xxdays.Visible = True
                End If
                ' Monthly on a date gets a caption only when the picker's day is 28 or less, e.g.
                ' "Day 15 of each Month". Days 29 to 31 leave the caption hidden.
                If AM_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DT_Am.Value
                        If .Day > 28 Then
                            AM_Qty_OK = False
                        Else
                            Mth_Am.Visible = True
                            Mth_Am.Text = "Day " & (DT_Am.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If AM_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DT_Am.Value
                        ' Uses the same week ordinal as Return_Intake. Day 22 gives 28 \ 7 = 4 and
                        ' a caption such as "4th Wed of each Month"; day 29 gives 5 and no
                        ' caption.
                        If (.Day + 6) \ 7 > 4 Then
                            AM_Qty_OK = False
                        Else
                            Mth_Am.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DT_Am.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                Mth_Am.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                Mth_Am.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                Mth_Am.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                Mth_Am.Text = "4th "
                            End If

                            Mth_Am.Text = Mth_Am.Text & DT_Am.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            ' Final verdict, assigned in every branch, which the colouring below uses. A repeat
            ' pattern (index below Chk_Sun) must be the only checked item, so Every Day plus
            ' Monday fails while Monday plus Wednesday passes. Custom must have at least one
            ' selected date. CheckedIndices are in ascending order and Custom is the last index,
            ' so Check_List(0) equals Chk_Custom only when Custom is the sole item.
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                AM_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_AM.Count = 0 Then
                AM_Qty_OK = False
            Else
                AM_Qty_OK = True

            End If
        Else
            AM_Qty_OK = False
        End If

        ' Nothing entered is white. A valid pattern without a quantity marks the quantity yellow,
        ' and a quantity without a pattern marks the list yellow. When both are present the
        ' quantity is powder blue and the list is powder blue or, if the pattern failed, light
        ' coral. A zero quantity with an invalid pattern matches no branch and keeps the previous
        ' colours.
        If AM_Empty_Intake And AM_Qty.Value = 0 Then
            AM_Qty.BackColor = Color.White
            AM_ListBox.BackColor = Color.White
        ElseIf AM_Qty_OK And AM_Qty.Value = 0 Then
            AM_Qty.BackColor = Color.Yellow
            AM_ListBox.BackColor = Color.PowderBlue
        ElseIf AM_Qty.Value > 0 And AM_Empty_Intake Then
            AM_ListBox.BackColor = Color.Yellow
            AM_Qty.BackColor = Color.PowderBlue
        ElseIf AM_Qty.Value > 0 And Not AM_Empty_Intake Then
            AM_Qty.BackColor = Color.PowderBlue
            If AM_Qty_OK Then
                AM_ListBox.BackColor = Color.PowderBlue
            Else
                AM_ListBox.BackColor = Color.LightCoral
            End If
        End If
Dum_Label_AM:

        MonthCalendar_AM.Visible = False
        ' The custom calendar replaces the picker and caption only when Custom is the sole checked
        ' item.
        If AM_Custom_OK And Check_List(0) = Chk_Custom Then
            MonthCalendar_AM.Visible = True
            DT_Am.Visible = False
            Mth_Am.Visible = False
        End If

        ' The start-date picker stays visible only on a valid, non-empty period with a quantity
        ' whose first item is every other day or every xx days, or that has a monthly item. Every
        ' other combination hides the picker and caption.
        If AM_Qty_OK And AM_Qty.Value > 0 And Not AM_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or Ref_Sel_Dates > 0 Then
                DT_Am.Visible = True
            Else
                DT_Am.Visible = False
                Mth_Am.Visible = False
            End If
        Else
            If AM_Empty_Intake And AM_Qty.Value = 0 Then
                DT_Am.Visible = False
                Mth_Am.Visible = False
            Else
                DT_Am.Visible = False
                Mth_Am.Visible = False
            End If
        End If

        '----------------------------
        '---- Check Noon Values----
        '----------------------------

        Noon_Qty.Value = CType(Format(Noon_Qty.Value, "#0.00"), Decimal)
        ' Same two-decimal rounding and up/down snap as the AM quantity.
        If Noon_Qty.Value + Noon_Qty.Increment <= Noon_Qty.Maximum Then
            Noon_Qty.UpButton()
            Noon_Qty.DownButton()
        End If
        ' Same fraction ranges as AM; AM_Qty_Val is reused as scratch for every period.
        If Noon_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(Noon_Qty.Value)
            If AM_Qty_Val <> Noon_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(Noon_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    PM_Qty_OK = False
                    Noon_Qty.BackColor = Color.LightCoral
                    GoTo Dum_Label_PM
                End If
            End If
        End If

        If Noon_ListBox.CheckedItems.Count = 0 Then
            PM_Empty_Intake = True
            PM_Qty_OK = False
        Else
            PM_Empty_Intake = False
        End If

        ' PM_Custom_OK is reset before the empty-list test, so an empty noon list never shows the
        ' calendar.
        PM_Custom_OK = False
        PM_xxdays.Visible = False
        If Noon_ListBox.CheckedItems.Count > 0 Then
            For cpt = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            PM_Ref_Sel_Dates = 0
            Mth_Noon.Visible = False
            For cpt As Integer = 0 To Noon_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = Noon_ListBox.CheckedIndices(cpt)
                If Noon_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    PM_Custom_OK = True
                End If
                If Noon_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    PM_xxdays.Visible = True
                End If
                If Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    PM_Ref_Sel_Dates = PM_Ref_Sel_Dates + 1
                End If
                If Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DT_Noon.Value
                        If .Day > 28 Then
                            PM_Qty_OK = False
                        Else
                            Mth_Noon.Visible = True
                            Mth_Noon.Text = "Day " & (DT_Noon.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If Noon_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DT_Noon.Value
                        If (.Day + 6) \ 7 > 4 Then
                            PM_Qty_OK = False
                        Else
                            Mth_Noon.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DT_Noon.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                Mth_Noon.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                Mth_Noon.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                Mth_Noon.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                Mth_Noon.Text = "4th "
                            End If

                            Mth_Noon.Text = Mth_Noon.Text & DT_Noon.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                PM_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_PM.Count = 0 Then
                PM_Qty_OK = False
            Else
                PM_Qty_OK = True
            End If
        Else
            PM_Qty_OK = False
        End If

        If PM_Empty_Intake And Noon_Qty.Value = 0 Then
            Noon_Qty.BackColor = Color.White
            Noon_ListBox.BackColor = Color.White
        ElseIf PM_Qty_OK And Noon_Qty.Value = 0 Then
            Noon_Qty.BackColor = Color.Yellow
            Noon_ListBox.BackColor = Color.PowderBlue
        ElseIf Noon_Qty.Value > 0 And PM_Empty_Intake Then
            Noon_ListBox.BackColor = Color.Yellow
            Noon_Qty.BackColor = Color.PowderBlue
        ElseIf Noon_Qty.Value > 0 And Not PM_Empty_Intake Then
            Noon_Qty.BackColor = Color.PowderBlue
            If PM_Qty_OK Then
                Noon_ListBox.BackColor = Color.PowderBlue
            Else
                Noon_ListBox.BackColor = Color.LightCoral
            End If
        End If
Dum_Label_PM:

        MonthCalendar_PM.Visible = False
        ' Check_List(0) here holds the noon list's first index whenever the noon list has items.
        If PM_Custom_OK And Check_List(0) = Chk_Custom Then
            MonthCalendar_PM.Visible = True
            DT_Noon.Visible = False
            Mth_Noon.Visible = False
        End If

        If PM_Qty_OK And Noon_Qty.Value > 0 And Not PM_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or PM_Ref_Sel_Dates > 0 Then
                DT_Noon.Visible = True
            Else
                DT_Noon.Visible = False
                Mth_Noon.Visible = False
            End If
        Else
            If PM_Empty_Intake And Noon_Qty.Value = 0 Then
                DT_Noon.Visible = False
                Mth_Noon.Visible = False
            Else
                DT_Noon.Visible = False
                Mth_Noon.Visible = False
            End If
        End If

        '----------------------------
        '---- Check Evening Values----
        '----------------------------

        Ev_Qty.Value = CType(Format(Ev_Qty.Value, "#0.00"), Decimal)
        ' Evening quantity gets the same rounding, snap and fraction check as AM.
        If Ev_Qty.Value + Ev_Qty.Increment <= Ev_Qty.Maximum Then
            Ev_Qty.UpButton()
            Ev_Qty.DownButton()
        End If
        If Ev_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(Ev_Qty.Value)
            If AM_Qty_Val <> Ev_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(Ev_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    SP_Qty_OK = False
                    Ev_Qty.BackColor = Color.LightCoral
                    GoTo Dum_Label_SP
                End If
            End If
        End If

        If Ev_ListBox.CheckedItems.Count = 0 Then
            SP_Empty_Intake = True
            SP_Qty_OK = False
        Else
            SP_Empty_Intake = False
        End If

        SP_xxdays.Visible = False
        Mth_Ev.Visible = False
        If Ev_ListBox.CheckedItems.Count > 0 Then

            For cpt = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            SP_Ref_Sel_Dates = 0
            SP_Custom_OK = False
            For cpt As Integer = 0 To Ev_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = Ev_ListBox.CheckedIndices(cpt)
                If Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    SP_Ref_Sel_Dates = SP_Ref_Sel_Dates + 1
                End If
                If Ev_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    SP_Custom_OK = True
                End If
                If Ev_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    SP_xxdays.Visible = True
                End If
                If Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DT_Ev.Value
                        If .Day > 28 Then
                            SP_Qty_OK = False
                        Else
                            Mth_Ev.Visible = True
                            Mth_Ev.Text = "Day " & (DT_Ev.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If Ev_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DT_Ev.Value
                        If (.Day + 6) \ 7 > 4 Then
                            SP_Qty_OK = False
                        Else
                            Mth_Ev.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DT_Ev.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                Mth_Ev.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                Mth_Ev.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                Mth_Ev.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                Mth_Ev.Text = "4th "
                            End If

                            Mth_Ev.Text = Mth_Ev.Text & DT_Ev.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                SP_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_SP.Count = 0 Then
                SP_Qty_OK = False
            Else
                SP_Qty_OK = True

            End If
        Else
            SP_Qty_OK = False
        End If
        If SP_Empty_Intake And Ev_Qty.Value = 0 Then
            Ev_Qty.BackColor = Color.White
            Ev_ListBox.BackColor = Color.White
        ElseIf SP_Qty_OK And Ev_Qty.Value = 0 Then
            Ev_Qty.BackColor = Color.Yellow
            Ev_ListBox.BackColor = Color.PowderBlue
        ElseIf Ev_Qty.Value > 0 And SP_Empty_Intake Then
            Ev_ListBox.BackColor = Color.Yellow
            Ev_Qty.BackColor = Color.PowderBlue
        ElseIf Ev_Qty.Value > 0 And Not SP_Empty_Intake Then
            Ev_Qty.BackColor = Color.PowderBlue
            If SP_Qty_OK Then
                Ev_ListBox.BackColor = Color.PowderBlue
            Else
                Ev_ListBox.BackColor = Color.LightCoral
            End If
        End If
        MonthCalendar_SP.Visible = False
        If SP_Custom_OK And Check_List(0) = Chk_Custom Then
            MonthCalendar_SP.Visible = True
            DT_Ev.Visible = False
            Mth_Ev.Visible = False
        End If
Dum_Label_SP:

        If SP_Qty_OK And Ev_Qty.Value > 0 And Not SP_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or SP_Ref_Sel_Dates > 0 Then
                DT_Ev.Visible = True
            Else
                DT_Ev.Visible = False
                Mth_Ev.Visible = False
            End If
        Else
            If SP_Empty_Intake And Ev_Qty.Value = 0 Then
                DT_Ev.Visible = False
                Mth_Ev.Visible = False
            Else
                DT_Ev.Visible = False
                Mth_Ev.Visible = False
            End If
        End If

        '----------------------------
        '---- Check BedTime Values----
        '----------------------------

        Bed_Qty.Value = CType(Format(Bed_Qty.Value, "#0.00"), Decimal)
        ' Bedtime quantity gets the same rounding, snap and fraction check as AM.
        If Bed_Qty.Value + Bed_Qty.Increment <= Bed_Qty.Maximum Then
            Bed_Qty.UpButton()
            Bed_Qty.DownButton()
        End If
        If Bed_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(Bed_Qty.Value)
            If AM_Qty_Val <> Bed_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(Bed_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    HS_Qty_OK = False
                    Bed_Qty.BackColor = Color.LightCoral
                    GoTo Dum_Label_HS
                End If
            End If
        End If

        If Bed_ListBox.CheckedItems.Count = 0 Then
            HS_Empty_Intake = True
            HS_Qty_OK = False
        Else
            HS_Empty_Intake = False
        End If

        HS_xxdays.Visible = False
        Mth_Bed.Visible = False
        If Bed_ListBox.CheckedItems.Count > 0 Then
            For cpt = 1 To Nb_Possible_Times
                Check_List(cpt) = -1
            Next
            HS_Ref_Sel_Dates = 0
            HS_Custom_OK = False
            For cpt As Integer = 0 To Bed_ListBox.CheckedItems.Count - 1
                Check_List(cpt) = Bed_ListBox.CheckedIndices(cpt)
                If Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Or Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    HS_Ref_Sel_Dates = HS_Ref_Sel_Dates + 1
                End If
                If Bed_ListBox.CheckedIndices(cpt) = Chk_Custom Then
                    HS_Custom_OK = True
                End If
                If Bed_ListBox.CheckedIndices(cpt) = Chk_Ev_xx_days Then
                    HS_xxdays.Visible = True
                End If
                If Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_1 Then
                    With DT_Bed.Value
                        If .Day > 28 Then
                            HS_Qty_OK = False
                        Else
                            Mth_Bed.Visible = True
                            Mth_Bed.Text = "Day " & (DT_Bed.Value.Day).ToString & " of each Month"
                        End If
                    End With
                End If
                If Bed_ListBox.CheckedIndices(cpt) = Chk_Mth_2 Then
                    With DT_Bed.Value
                        If (.Day + 6) \ 7 > 4 Then
                            HS_Qty_OK = False
                        Else
                            Mth_Bed.Visible = True
                            Dim Dum_Chiffre As Integer
                            Dum_Chiffre = ((DT_Bed.Value.Day + 6) \ 7)
                            If Dum_Chiffre = 1 Then
                                Mth_Bed.Text = "1st "
                            ElseIf Dum_Chiffre = 2 Then
                                Mth_Bed.Text = "2nd "
                            ElseIf Dum_Chiffre = 3 Then
                                Mth_Bed.Text = "3rd "
                            ElseIf Dum_Chiffre = 4 Then
                                Mth_Bed.Text = "4th "
                            End If

                            Mth_Bed.Text = Mth_Bed.Text & DT_Bed.Value.DayOfWeek.ToString.Substring(0, 3) & " of each Month"
                        End If
                    End With
                End If
            Next
            If Check_List(0) >= 0 And Check_List(0) < Chk_Sun And Check_List(1) >= 0 Then
                HS_Qty_OK = False
            ElseIf Check_List(0) = Chk_Custom And Selected_Dates_HS.Count = 0 Then
                HS_Qty_OK = False
            Else
                HS_Qty_OK = True

            End If
        Else
            HS_Qty_OK = False
        End If

        If HS_Empty_Intake And Bed_Qty.Value = 0 Then
            Bed_Qty.BackColor = Color.White
            Bed_ListBox.BackColor = Color.White
        ElseIf HS_Qty_OK And Bed_Qty.Value = 0 Then
            Bed_Qty.BackColor = Color.Yellow
            Bed_ListBox.BackColor = Color.PowderBlue
        ElseIf Bed_Qty.Value > 0 And HS_Empty_Intake Then
            Bed_ListBox.BackColor = Color.Yellow
            Bed_Qty.BackColor = Color.PowderBlue
        ElseIf Bed_Qty.Value > 0 And Not HS_Empty_Intake Then
            Bed_Qty.BackColor = Color.PowderBlue
            If HS_Qty_OK Then
                Bed_ListBox.BackColor = Color.PowderBlue
            Else
                Bed_ListBox.BackColor = Color.LightCoral
            End If
        End If
Dum_Label_HS:

        MonthCalendar_HS.Visible = False
        ' As for the other periods, the bedtime calendar appears only when Custom is the sole
        ' checked item and HS_Custom_OK was set in the loop.
        If HS_Custom_OK And Check_List(0) = Chk_Custom Then
            MonthCalendar_HS.Visible = True
            DT_Bed.Visible = False
            Mth_Bed.Visible = False
        End If

        If HS_Qty_OK And Bed_Qty.Value > 0 And Not HS_Empty_Intake Then
            If Check_List(0) = Chk_Ev_Oth_Day Or Check_List(0) = Chk_Ev_xx_days Or HS_Ref_Sel_Dates > 0 Then
                DT_Bed.Visible = True
            Else
                DT_Bed.Visible = False
                Mth_Bed.Visible = False
            End If
        Else
            If HS_Empty_Intake And Bed_Qty.Value = 0 Then
                DT_Bed.Visible = False
                Mth_Bed.Visible = False
            Else
                DT_Bed.Visible = False
                Mth_Bed.Visible = False
            End If
        End If

        '----------------------------
        '---- Check PRN Values----
        '----------------------------
        Special_Instr_OK = True
        PRN_Qty_OK = True

        ' PRN and special instructions exclude each other, and each excludes any period content.
        ' Special instructions are tested first, so with both checked both turn coral. With only
        ' special instructions checked, PRN is not tested against the periods.
        If Special_Instr_Check.Checked And PRN_Check.Checked Then
            Special_Instr_OK = False
            PRN_Qty_OK = False
        ElseIf Special_Instr_Check.Checked Then
            ' Any checked item or non-zero quantity in any of the four periods counts as content.
            If Not AM_Empty_Intake Or AM_Qty.Value > 0 Or
                    Not PM_Empty_Intake Or Noon_Qty.Value > 0 Or
                    Not SP_Empty_Intake Or Ev_Qty.Value > 0 Or
                    Not HS_Empty_Intake Or Bed_Qty.Value > 0 Then
                Special_Instr_OK = False
            End If
        ElseIf (PRN_Check.Checked) Then
            If Not AM_Empty_Intake Or AM_Qty.Value > 0 Or
                    Not PM_Empty_Intake Or Noon_Qty.Value > 0 Or
                    Not SP_Empty_Intake Or Ev_Qty.Value > 0 Or
                    Not HS_Empty_Intake Or Bed_Qty.Value > 0 Then
                PRN_Qty_OK = False
            End If
        End If

        ' The PRN quantity uses the same fraction ranges as the periods; a rejected value turns
        ' PRN_Qty coral and marks the PRN box invalid.
        If PRN_Qty.Value > 0 Then
            AM_Qty_Val = Convert.ToInt32(PRN_Qty.Value)
            If AM_Qty_Val <> PRN_Qty.Value Then
                Dim resultat As Double = Convert.ToDouble(PRN_Qty.Value - AM_Qty_Val)
                If resultat > 0 And resultat < 0.2 Or resultat >= 0.36 And resultat < 0.5 Or resultat < -0.36 And resultat > -0.49 Or resultat <= -0.01 And resultat >= -0.2 Then
                    PRN_Qty_OK = False
                    PRN_Qty.BackColor = Color.LightCoral
                End If
            End If
        End If

        If Special_Instr_OK Then
            Special_Instr_Check.BackColor = Color.PowderBlue
        Else
            Special_Instr_Check.BackColor = Color.LightCoral
        End If
        If PRN_Qty_OK Then
            PRN_Check.BackColor = Color.PowderBlue
        Else
            PRN_Check.BackColor = Color.LightCoral
        End If
    End Sub
    ''' <summary>
    ''' Fills the form from MedInfo(0) and decodes its intake code. Order matters: the lists and
    ''' period controls are reset before decoding so the decoders' settings are not overwritten, and
    ''' Set_Intake_Times_buttons runs last to colour what was decoded.
    ''' </summary>
    Private Sub Dialog4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)

        ListBox_Color(0) = Color.FromKnownColor(KnownColor.Control)
        ListBox_Color(1) = Color.Tan
        ListBox_Color(2) = Color.LightSteelBlue
        ListBox_Color(3) = Color.Thistle
        ListBox_Color(4) = Color.Gainsboro
        ListBox_Color(5) = Color.Bisque
        ListBox_Color(6) = Color.Khaki
        ListBox_Color(7) = Color.LemonChiffon

        NDC_Data_Changes = False
        ' The custom calendars cannot go before today and open on the current month.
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

        ' This is set before the hold date is assigned below, so a stored hold date earlier than
        ' today throws there and the catch substitutes Now.
        On_Hold_Date.MinDate = Today

        ' Default captions are set before Set_AM_Intake_Times, which keeps them when no configured
        ' set matches.
        Morning_Lbl.Text = "Morning"
        Noon_Label.Text = "Noon"
        Evening_Label.Text = "Evening"
        BedTime_Label.Text = "BedTime"

        Set_AM_Intake_Times()

        NDC_COde.Text = MedInfo(0).NDC
        Drug_Name.Text = MedInfo(0).NAME
        Drug_Desc.Text = MedInfo(0).DESCRIPTION
        Rx_No.Text = MedInfo(0).RXNO
        Instructions.Text = MedInfo(0).INSTRUCTIONS

        ' An out-of-range start date is clamped to the picker's minimum rather than assigned,
        ' because a DateTimePicker throws when Value lies outside MinDate to MaxDate.
        If MedInfo(0).START_DATE = #1/1/2013# Then
            Start_Date.Value = #1/1/2013#
        Else
            Dim Dum_Date As Date = Cmn_NonSQL.REturn_Date(MedInfo(0).START_DATE, #1/1/2013#)
            If Dum_Date >= Start_Date.MinDate And Dum_Date <= Start_Date.MaxDate Then
                Start_Date.Value = Dum_Date
            Else
                Start_Date.Value = Start_Date.MinDate
            End If
        End If
        If Start_Date.Value = #12/31/2099# Then
            Start_Date.Value = #12/31/1999#
        End If


        If MedInfo(0).END_DATE = #12/31/2099# Then
            End_Date.Value = #12/31/2099#
        Else
            ' The end date is clamped the same way, toward MaxDate.
            Dim Dum_Date As Date = Cmn_NonSQL.REturn_Date(MedInfo(0).END_DATE, Invalid_Date)
            If Dum_Date >= End_Date.MinDate And Dum_Date <= End_Date.MaxDate Then
                End_Date.Value = Dum_Date
            Else
                End_Date.Value = End_Date.MaxDate
            End If
        End If

        ' Profile-only is stored as "Y" for true; any other value leaves the box cleared.
        PROFILE_ONLY.Checked = (MedInfo(0).PROFILE_ONLY = "Y")

        Try
            On_Hold_Date.Value = Cmn_NonSQL.REturn_Date(MedInfo(0).HOLD_DATE, #12/31/2099#)
        Catch ex As Exception
            On_Hold_Date.Value = Now
        End Try

        ' The hold flag is the text TRUE, compared case-insensitively.
        If MedInfo(0).ON_HOLD.ToUpper = "TRUE" Then
            On_Hold_CB.Checked = True
        Else
            On_Hold_CB.Checked = False
        End If

        ' The record's PRN_QTY fills the PRN days box, and an empty or zero value gives 28. A
        ' non-numeric value throws on conversion.
        If MedInfo(0).PRN_QTY.ToString.Trim.Length > 0 Then
            If CType(MedInfo(0).PRN_QTY, Double) = 0 Then
                PRN_Days.Value = 28
            Else
                PRN_Days.Value = CType(MedInfo(0).PRN_QTY, Decimal)
            End If
        Else
            PRN_Days.Value = 28
            PRN_Qty.Value = 1
        End If


        ' All four lists and period controls are cleared before decoding.
        For cpt As Integer = 0 To Nb_Possible_Times
            AM_ListBox.SetItemChecked(cpt, False)
            Noon_ListBox.SetItemChecked(cpt, False)
            Ev_ListBox.SetItemChecked(cpt, False)
            Bed_ListBox.SetItemChecked(cpt, False)
        Next cpt

        DT_Am.Visible = False
        DT_Bed.Visible = False
        DT_Ev.Visible = False
        DT_Noon.Visible = False

        Mth_Am.Visible = False
        Mth_Noon.Visible = False
        Mth_Ev.Visible = False
        Mth_Bed.Visible = False

        AM_Qty.Value = 0
        Noon_Qty.Value = 0
        Ev_Qty.Value = 0
        Bed_Qty.Value = 0

        Drug_Form.Text = MedInfo(0).DRUG_FORM

        ' The ZZT drug form sets its own checkbox.
        If Drug_Form.Text = "ZZT" Then
            ZZT_chk.Checked = True
        Else
            ZZT_chk.Checked = False
        End If

        ' PRN and special-instruction state is reset here; Show_PRN or the XXXX branch below turns
        ' it back on. PRN_Qty is set to 1 after any value from the PRN_QTY block.
        PRN_Check.Checked = False
        Special_Instr_Check.Checked = False
        PRN_Days.Visible = False
        PRN_Qty.Visible = False
        Label17.Visible = False
        PRN_Qty.Value = 1
        PRN_Qty_Icon.Visible = False
        PRN_Qty_Lbl.Visible = False
        AM_xxdays.Visible = False
        PM_xxdays.Visible = False
        SP_xxdays.Visible = False
        HS_xxdays.Visible = False

        MonthCalendar_AM.Visible = False
        MonthCalendar_PM.Visible = False
        MonthCalendar_SP.Visible = False
        MonthCalendar_HS.Visible = False

        ' Prev is hidden on the first record, and Next is shown only when another record follows.
        Prev_Btn.Visible = False
        Next_Btn.Enabled = True
        Prev_Btn.Enabled = True
        If MedInfo.Count > 1 Then
            Next_Btn.Visible = True
        Else
            Next_Btn.Visible = False
        End If

        Dim Intake() = Split(MedInfo(0).INTAKE_Code.ToString.Replace(",", "."), ";")
        Cur_Intake_No = 0

        ' A code beginning with PRN goes straight to Show_PRN, and exactly "XXXX" only checks
        ' special instructions; in both cases the period controls stay cleared. Every other code
        ' goes through Show_Intake_Info.
        If MedInfo(0).INTAKE_Code.StartsWith("PRN") Then
            Show_PRN(MedInfo(0).INTAKE_Code)
        ElseIf MedInfo(0).INTAKE_Code = "XXXX" Then
            Special_Instr_Check.Checked = True
        Else
            Show_Intake_Info(0)
        End If

        Set_Intake_Times_buttons()

    End Sub

    ''' <summary>
    ''' Returns True when Dt is in the custom-date list for period iTime ("AM", "PM", "SP" or "HS").
    ''' The match uses exact Date equality, time part included, and an unknown period gives False.
    ''' </summary>
    Private Function Selected_Date(ByVal Dt As Date, ByVal iTime As String) As Boolean
        If iTime = "AM" Then
            For Dater_cpt = 0 To Selected_Dates_AM.Count - 1
                If Selected_Dates_AM(Dater_cpt) = Dt Then
                    Selected_Date = True
                    Exit Function
                End If
            Next
        ElseIf iTime = "PM" Then
            For Dater_cpt = 0 To Selected_Dates_PM.Count - 1
                If Selected_Dates_PM(Dater_cpt) = Dt Then
                    Selected_Date = True
                    Exit Function
                End If
            Next
        ElseIf iTime = "SP" Then
            For Dater_cpt = 0 To Selected_Dates_SP.Count - 1
                If Selected_Dates_SP(Dater_cpt) = Dt Then
                    Selected_Date = True
                    Exit Function
                End If
            Next
        ElseIf iTime = "HS" Then
            For Dater_cpt = 0 To Selected_Dates_HS.Count - 1
                If Selected_Dates_HS(Dater_cpt) = Dt Then
                    Selected_Date = True
                    Exit Function
                End If
            Next
        End If
        Selected_Date = False
    End Function
    ''' <summary>
    ''' Owner-draws each day of the four custom calendars. Each calendar's Tag must be its period
    ''' string because it is passed to Selected_Date, and Tag and ActiveMonth are reached late-bound
    ''' through sender. Selected days get a light-blue background and bold text, past days of the
    ''' active month are struck through, and days from adjacent months are grey.
    ''' </summary>
    Private Sub MonthCalendar_DayRender(ByVal sender As Object, ByVal e As DayRenderEventArgs) Handles MonthCalendar_PM.DayRender, MonthCalendar_AM.DayRender, MonthCalendar_SP.DayRender, MonthCalendar_HS.DayRender
        Dim bg As SolidBrush
        If Selected_Date(e.Date, sender.tag) Then
            bg = New SolidBrush(Color.LightBlue)
        Else
            bg = New SolidBrush(Color.White)
        End If
        Dim fg As SolidBrush
        Dim df As Font
        Dim sf As New StringFormat
        ' if the current day is within range
        If e.Date.Month = sender.ActiveMonth.Month And e.Date.Year = _
          sender.ActiveMonth.Year Then
            fg = New SolidBrush(Color.Black)
            If Selected_Date(e.Date, sender.Tag) Then
                df = New Font("Arial", 9, FontStyle.Bold)
            ElseIf e.Date < Today Then
                df = New Font("Arial", 8, FontStyle.Strikeout)
            Else
                df = New Font("Arial", 8, FontStyle.Regular)
            End If
        Else
            df = New Font("Arial", 8, FontStyle.Regular)
            fg = New SolidBrush(Color.Gray)
        End If
        Dim disp As Integer
        ' Days from a lower-numbered month that do not fall on a Sunday are drawn one pixel up and
        ' to the left.
        If e.Date.Month < sender.activemonth.month And e.Date.DayOfWeek > DayOfWeek.Sunday Then
            disp = -1
        Else
            disp = 0
        End If
        Dim rec As New Rectangle(disp, disp, e.Width, e.Height)
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near
        ' true if we handle the painting
        e.OwnerDraw = True
        e.Graphics.FillRectangle(bg, rec)
        e.Graphics.DrawString(e.Date.Day.ToString(), df, fg, rec, sf)
        ' The brushes, font and format are created per cell and disposed after drawing, because
        ' this event fires for every day shown.
        bg.Dispose()
        fg.Dispose()
        sf.Dispose()
        df.Dispose()

    End Sub

    ''' <summary>
    ''' Builds short display text for one period code. Tests run in this order: PRN, plain numbers,
    ''' XXXX, then the pattern markers. A whole number loses its decimals: "2.0" converts to 2 and
    ''' Val also gives 2, so "2" is returned. For "1.5" the conversion rounds to 2 while Val gives
    ''' 1.5, so "1.5" is kept. Patterns return the quantity prefix plus "*", so "1(MO)" gives "1*",
    ''' and anything else gives "0".
    ''' </summary>
    Public Function Return_Grid_Qty(ByVal Int_Time As String) As String
        Return_Grid_Qty = "0"
        If Int_Time.StartsWith("PRN") Then
            Return_Grid_Qty = "PRN"
        ElseIf IsNumeric(Int_Time) = True Then
            If CType(Int_Time, Integer) = Val(Int_Time) Then
                Return_Grid_Qty = CType(Int_Time, Integer).ToString
            Else
                Return_Grid_Qty = Int_Time
            End If
        ElseIf Int_Time.StartsWith("XXXX") Then
            Return_Grid_Qty = "See Instr"
        ElseIf Int_Time.IndexOf("SPC") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("SPC")) & "*"
        ElseIf Int_Time.IndexOf("MTH") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("MTH")) & "*"
        ElseIf Int_Time.IndexOf("~") > 0 Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("~")) & "*"
        ElseIf Int_Time.Contains("(") Then
            Return_Grid_Qty = Int_Time.Substring(0, Int_Time.IndexOf("(")) & "*"
        End If
    End Function

    ''' <summary>
    ''' Moves to the next record; Show_Intake_Info refreshes the four period panels for it.
    ''' </summary>
    Private Sub Next_Btn_Click(sender As Object, e As EventArgs) Handles Next_Btn.Click
        Cur_Intake_No += 1
        Show_Intake_Info(Cur_Intake_No)
        Prev_Btn.Visible = True
        ' Next hides on the last record, which keeps Cur_Intake_No within MedInfo.
        If Cur_Intake_No = MedInfo.Count - 1 Then
            Next_Btn.Visible = False
        Else
            Next_Btn.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Next: Prev hides on the first record, and Next reappears whenever a later record
    ''' exists.
    ''' </summary>
    Private Sub Prev_Btn_Click(sender As Object, e As EventArgs) Handles Prev_Btn.Click
        Cur_Intake_No -= 1
        Show_Intake_Info(Cur_Intake_No)
        If Cur_Intake_No = 0 Then
            Prev_Btn.Visible = False
        Else
            Prev_Btn.Visible = True
        End If
        If Cur_Intake_No < MedInfo.Count - 1 Then
            Next_Btn.Visible = True
        Else
            Next_Btn.Visible = False
        End If
    End Sub
End Class
