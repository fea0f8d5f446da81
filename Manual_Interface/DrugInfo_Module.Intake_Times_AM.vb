' Sets up the morning-to-bedtime administration slots on the DrugInfo form and decodes one morning
' intake code into the AM schedule controls. Establish_Intake_Times chooses an intake scheme from
' Config.Common.Intake_Times: first from the medication's special-process grouping, then from the
' patient's intake setting, then from the facility's, and finally from the library default. For
' eMAR patients it shows time pickers; for all others it writes a read-only caption for each of
' the four slots from that scheme. Show_AM_Intake_Time clears the AM controls and recognises a
' PRN, XXXX, plain-number, SPC, ODDS, EVEN, MTH, date-list or weekday code. It checks the matching
' AM_ListBox item and leaves the code's leading quantity in AM_Qty. Both methods act directly on
' the DrugInfo and PatientInfo forms and on shared state such as eMAR_Patient and
' Selected_Dates_AM.
Partial Module DrugInfo_Module

#Region "Globals"


#End Region

    ''' <summary>
    ''' Picks one Intake_Times entry (Rng_No) and applies the same pattern four times, once each
    ''' with the AM, PM, SP and HS fields of that entry.
    ''' </summary>
    Public Sub Establish_Intake_Times()

        Dim Intake As String
        Dim Point As Point
        Dim Int_No As Integer
        Dim Rng_No As Integer

        '----------------------------------------
        '        Establish Intake Times
        '----------------------------------------

        '--------------------------------------------------------
        '   Check for special intake times from intake form

        PrintInfo.Get_Groupings(IDNO)
        ' The lookup key is the abbreviation that Return_SPC_Process_Abbrev derives from the
        ' special-process text, read after Get_Groupings has been called for IDNO. An empty result
        ' sends the choice on to the patient and facility fallbacks.
        Intake = PrintInfo.Get_Med_Intake(Return_SPC_Process_Abbrev(DrugInfo.Spc_Process.Text), "")
        '   If not, default to patient intake or library default

        If Intake = "" Then
            ' The comparison trims and ignores case, so any patient intake name other than "--
            ' Standard --" is used as given.
            If PatientInfo.Intake_Times.Text.ToUpper.Trim <> "-- Standard --".ToUpper.Trim Then
                Intake = PatientInfo.Intake_Times.Text
            Else
                If PatientInfo.Fac_ID.Text.Trim.Length >= 0 Then
                    ' The loop has no Exit For, so if several facilities share the ID, the last
                    ' one's intake wins. If none match, Intake stays empty and the scheme search
                    ' below falls through to the library default.
                    For i As Integer = 0 To Config.Common.Facilities.Count - 1
                        If PatientInfo.Fac_ID.Text.Trim.ToUpper = Config.Common.Facilities(i).Facility_ID.Trim.ToUpper Then
                            Intake = Config.Common.Facilities(i).Facility_Intake
                        End If
                    Next
                Else
                    Intake = "-- Standard --"
                End If
            End If
        End If

        ' This flag is computed from the facility ID, the facility list and Run_In_LTC_Mode. It
        ' decides, for every slot below, whether time pickers or caption boxes are shown.
        eMAR_Patient = Cmn_NonSQL.Is_eMAR_Patient(PatientInfo.Fac_ID.Text, Config.Common.Facilities, Common.Run_In_LTC_Mode, False)

        ' The name match trims and ignores case, and the last matching entry wins; -1 means no
        ' scheme carries this name.
        Int_No = -1
        For i = 0 To Config.Common.Intake_Times.Count - 1
            If Config.Common.Intake_Times.Item(i).Int_Name.ToUpper.Trim = Intake.ToUpper.Trim Then
                Int_No = i
            End If
        Next

        '   If neither, default to lib defaults
        If Int_No = -1 Then
            ' The last entry flagged Defaut wins.
            For i As Integer = 0 To Config.Common.Intake_Times.Count - 1
                If Config.Common.Intake_Times(i).Defaut = True Then Int_No = i
            Next
        End If
        ' If there is neither a name match nor a default flag, the first scheme is used. The
        ' caption branches below therefore need Intake_Times to hold at least one entry.
        If Int_No = -1 Then
            Rng_No = 0
        Else
            Rng_No = Int_No
        End If
        ' For eMAR patients the time picker and its label are shown, and the caption box is hidden
        ' with its text left untouched.
        If eMAR_Patient = True Then
            DrugInfo.Morning_Time.Visible = True
            DrugInfo.Morning_Time_Lbl.Visible = True
            DrugInfo.Morning_Txt.Visible = False
        Else
            DrugInfo.Morning_Time.Visible = False
            DrugInfo.Morning_Time_Lbl.Visible = False
            DrugInfo.Morning_Txt.Enabled = False
            DrugInfo.Morning_Txt.Visible = True
            ' When the long description equals Custom_Desc, the scheme's own custom caption is
            ' used. When it equals As_Received_Desc, the patient's received morning text is copied
            ' in, but only into an empty box, so text already there survives a re-run. The box
            ' becomes editable only in that copy case.
            If Config.Common.Intake_Times(Rng_No).AM_Long_Desc = Custom_Desc Then
                DrugInfo.Morning_Txt.Text = Config.Common.Intake_Times(Rng_No).AM_Custom_Desc
            Else
                If Config.Common.Intake_Times(Rng_No).AM_Long_Desc = As_Received_Desc Then
                    If DrugInfo.Morning_Txt.Text.Trim.Length = 0 Then
                        DrugInfo.Morning_Txt.Text = PatientInfo.AM_Received.Text
                        DrugInfo.Morning_Txt.Enabled = True
                    End If
                Else
                    DrugInfo.Morning_Txt.Text = Config.Common.Intake_Times(Rng_No).AM_Long_Desc
                End If
            End If
            ' If nothing yields a caption, the slot falls back to its plain name.
            If DrugInfo.Morning_Txt.Text.Trim.Length = 0 Then DrugInfo.Morning_Txt.Text = "Morning"
            Point = DrugInfo.Morning_Txt.Location
            ' A caption longer than 15 characters gets a box 30 pixels high at Y 54; a shorter one
            ' gets a box 20 pixels high at Y 64. Both boxes end at Y 84 (54+30 and 64+20), so
            ' their bottom edges line up. Morning_Time is hidden in this branch, so only the text
            ' length decides.
            If DrugInfo.Morning_Txt.TextLength > 15 And DrugInfo.Morning_Time.Visible = False Then
                DrugInfo.Morning_Txt.Size = New System.Drawing.Size(81, 30)
                Point.Y = 54
            Else
                DrugInfo.Morning_Txt.Size = New System.Drawing.Size(81, 20)
                Point.Y = 64
            End If
            DrugInfo.Morning_Txt.Location = Point
        End If

        If eMAR_Patient = True Then
            DrugInfo.Noon_Time.Visible = True
            DrugInfo.Noon_Time_Lbl.Visible = True
            DrugInfo.Noon_Txt.Visible = False
        Else
            DrugInfo.Noon_Time.Visible = False
            DrugInfo.Noon_Time_Lbl.Visible = False
            DrugInfo.Noon_Txt.Enabled = False
            DrugInfo.Noon_Txt.Visible = True
            ' This follows the Morning rules but uses the PM fields, and the box stays disabled
            ' even when received text is copied in.
            If Config.Common.Intake_Times(Rng_No).PM_Long_Desc = Custom_Desc Then
                DrugInfo.Noon_Txt.Text = Config.Common.Intake_Times(Rng_No).PM_Custom_Desc
            Else
                If Config.Common.Intake_Times(Rng_No).PM_Long_Desc = As_Received_Desc Then
                    If DrugInfo.Noon_Txt.Text.Trim.Length = 0 Then _
                        DrugInfo.Noon_Txt.Text = PatientInfo.PM_Received.Text
                Else
                    DrugInfo.Noon_Txt.Text = Config.Common.Intake_Times(Rng_No).PM_Long_Desc
                End If
            End If
            If DrugInfo.Noon_Txt.Text.Trim.Length = 0 Then DrugInfo.Noon_Txt.Text = "Noon"
            Point = DrugInfo.Noon_Txt.Location
            If DrugInfo.Noon_Txt.TextLength > 15 And DrugInfo.Noon_Time.Visible = False Then
                DrugInfo.Noon_Txt.Size = New System.Drawing.Size(81, 30)
                Point.Y = 54
            Else
                DrugInfo.Noon_Txt.Size = New System.Drawing.Size(81, 20)
                Point.Y = 64
            End If
            DrugInfo.Noon_Txt.Location = Point
        End If

        If eMAR_Patient = True Then
            DrugInfo.Evening_Time.Visible = True
            DrugInfo.Evening_Time_Lbl.Visible = True
            DrugInfo.Evening_Txt.Visible = False
        Else
            DrugInfo.Evening_Time.Visible = False
            DrugInfo.Evening_Time_Lbl.Visible = False
            DrugInfo.Evening_Txt.Visible = True
            DrugInfo.Evening_Txt.Enabled = False
            ' This follows the Morning rules but uses the SP fields, and the box stays disabled in
            ' every case.
            If Config.Common.Intake_Times(Rng_No).SP_Long_Desc = Custom_Desc Then
                DrugInfo.Evening_Txt.Text = Config.Common.Intake_Times(Rng_No).SP_Custom_Desc
            Else
                If Config.Common.Intake_Times(Rng_No).SP_Long_Desc = As_Received_Desc Then
                    If DrugInfo.Evening_Txt.Text.Trim.Length = 0 Then _
                        DrugInfo.Evening_Txt.Text = PatientInfo.SP_Received.Text
                Else
                    DrugInfo.Evening_Txt.Text = Config.Common.Intake_Times(Rng_No).SP_Long_Desc
                End If
            End If
            If DrugInfo.Evening_Txt.Text.Trim.Length = 0 Then DrugInfo.Evening_Txt.Text = "Evening"
            Point = DrugInfo.Evening_Txt.Location
            If DrugInfo.Evening_Txt.TextLength > 15 And DrugInfo.Evening_Time.Visible = False Then
                DrugInfo.Evening_Txt.Size = New System.Drawing.Size(81, 30)
                Point.Y = 54
            Else
                DrugInfo.Evening_Txt.Size = New System.Drawing.Size(81, 20)
                Point.Y = 64
            End If
            DrugInfo.Evening_Txt.Location = Point
        End If

        If eMAR_Patient = True Then
            DrugInfo.Bed_Time.Visible = True
            DrugInfo.Bed_Time_Lbl.Visible = True
            DrugInfo.BedTime_Txt.Visible = False
        Else
            DrugInfo.Bed_Time.Visible = False
            DrugInfo.Bed_Time_Lbl.Visible = False
            DrugInfo.BedTime_Txt.Enabled = False
            DrugInfo.BedTime_Txt.Visible = True
            ' This follows the Morning rules but uses the HS fields.
            If Config.Common.Intake_Times(Rng_No).HS_Long_Desc = Custom_Desc Then
                DrugInfo.BedTime_Txt.Text = Config.Common.Intake_Times(Rng_No).HS_Custom_Desc
            Else
                If Config.Common.Intake_Times(Rng_No).HS_Long_Desc = As_Received_Desc Then
                    If DrugInfo.BedTime_Txt.Text.Trim.Length = 0 Then _
                        DrugInfo.BedTime_Txt.Text = PatientInfo.HS_Received.Text
                    ' Unlike Morning, BedTime becomes editable whenever the scheme says
                    ' As_Received_Desc, even if the box already held text.
                    DrugInfo.BedTime_Txt.Enabled = True
                Else
                    DrugInfo.BedTime_Txt.Text = Config.Common.Intake_Times(Rng_No).HS_Long_Desc
                End If
            End If
            If DrugInfo.BedTime_Txt.Text.Trim.Length = 0 Then DrugInfo.BedTime_Txt.Text = "BedTime"
            Point = DrugInfo.BedTime_Txt.Location
            If DrugInfo.BedTime_Txt.TextLength > 15 And DrugInfo.Bed_Time.Visible = False Then
                DrugInfo.BedTime_Txt.Size = New System.Drawing.Size(81, 30)
                Point.Y = 54
            Else
                DrugInfo.BedTime_Txt.Size = New System.Drawing.Size(81, 20)
                Point.Y = 64
            End If
            DrugInfo.BedTime_Txt.Location = Point
        End If

    End Sub

    ''' <summary>
    ''' Except for PRN and XXXX codes, Int_Time is a leading quantity followed by at most one
    ''' marker. Int_No is used only when handing off to Show_PRN.
    ''' </summary>
    Public Sub Show_AM_Intake_Time(Int_Time As String, Int_No As Integer)

        Dim DOTW_Str As String
        Dim Pos As Integer
        Dim StPos As Integer
        Dim ExtCt As Integer
        Dim CurDay As DateTime
        Dim DOTW As Integer

        Dim i As Integer

        ' The counter starts at 0, so items 0 to 14 are unchecked; AM_ListBox must therefore hold
        ' at least 15 items.
        While i < 15
            DrugInfo.AM_ListBox.SetItemChecked(i, False)
            i += 1
        End While
        ' Before parsing, the interval goes back to 3 days, the quantity to 0, and the date,
        ' calendar and PRN controls are hidden. Each branch re-shows only what it needs.
        DrugInfo.AM_xxdays.Value = 3
        DrugInfo.AM_Qty.Value = 0
        DrugInfo.DT_Am.Visible = False
        DrugInfo.MonthCalendar_AM.Visible = False
        DrugInfo.PRN_Days.Visible = False
        DrugInfo.PRN_Qty.Visible = False
        DrugInfo.PRN_Qty_Icon.Visible = False
        DrugInfo.PRN_Qty_Lbl.Visible = False
        DrugInfo.Label17.Visible = False

        ' PRN codes are handed to Show_PRN. Because that text is not numeric, the final block then
        ' sets AM_Qty to 0.
        If Int_Time.StartsWith("PRN") Then
            DrugInfo.Special_Instr_Check.Checked = False
            Show_PRN(Int_Time, Int_No)
        Else
            ' This marks special instructions. Int_Time stays non-numeric, so AM_Qty ends at 0.
            If Int_Time.StartsWith("XXXX") Then
                DrugInfo.Special_Instr_Check.Checked = True
                DrugInfo.PRN_Check.Checked = False
            Else
                DrugInfo.PRN_Check.Checked = False
                DrugInfo.Special_Instr_Check.Checked = False
                ' A bare number is a standard dose: any nonzero value checks item 0, and the final
                ' block copies it into AM_Qty. A value of "0" leaves nothing checked.
                If IsNumeric(Int_Time) Then
                    '   Standard time
                    If CSng(Int_Time) <> 0 Then
                        DrugInfo.AM_ListBox.SetItemChecked(0, True)
                    End If
                ElseIf Int_Time.IndexOf("SPC") > 0 Then
                    ' The layout is quantity, "SPC", a two-digit interval, then six characters
                    ' passed to REturn_Date. Markers are recognised only at an index above 0, so
                    ' the quantity must come first.
                    Pos = Int_Time.IndexOf("SPC")
                    ' An interval of "02" checks item 1 and leaves AM_xxdays at its reset value of
                    ' 3. Any other interval checks item 2 and is copied into AM_xxdays. For
                    ' example, "2SPC05" plus six date characters gives AM_xxdays 5, item 2 checked
                    ' and Int_Time "2", so AM_Qty ends at 2.
                    If Int_Time.Substring(Pos + 3, 2) = "02" Then
                        ' = 2-day special
                        DrugInfo.AM_ListBox.SetItemChecked(1, CheckState.Checked)
                        DrugInfo.DT_Am.Visible = True
                        DrugInfo.DT_Am.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(Pos + 5, 6), #12/31/2099#)
                        Int_Time = Int_Time.Substring(0, Pos)
                    Else
                        DrugInfo.AM_xxdays.Value = CDec(Int_Time.Substring(Pos + 3, 2))
                        DrugInfo.AM_xxdays.Visible = True
                        DrugInfo.AM_ListBox.SetItemChecked(2, CheckState.Checked)
                        DrugInfo.DT_Am.Visible = True
                        DrugInfo.DT_Am.Value = Cmn_NonSQL.REturn_Date(Int_Time.Substring(Pos + 5, 6), #12/31/2099#)
                        Int_Time = Int_Time.Substring(0, Pos)
                    End If
                Else
                    ' ODDS checks item 5 and EVEN checks item 6; in both cases only the text
                    ' before the marker is kept as the quantity.
                    If Int_Time.IndexOf("ODDS") > 0 Then
                        Pos = Int_Time.IndexOf("ODDS")
                        DrugInfo.AM_ListBox.SetItemChecked(5, CheckState.Checked)
                        Int_Time = Int_Time.Substring(0, Pos)
                    Else
                        If Int_Time.IndexOf("EVEN") > 0 Then
                            Pos = Int_Time.IndexOf("EVEN")
                            DrugInfo.AM_ListBox.SetItemChecked(6, CheckState.Checked)
                            Int_Time = Int_Time.Substring(0, Pos)
                        Else
                            If Int_Time.IndexOf("MTH") > 0 Then
                                '   Monthly special
                                If Int_Time.IndexOf("DY") > 0 Then
                                    ' In the day-of-month form, the day is the text from four
                                    ' characters past the start of "MTH" up to "DY". It is padded
                                    ' to two digits (5 becomes "05") and joined to the current
                                    ' year and two-digit month before going to REturn_Date.
                                    DrugInfo.AM_ListBox.SetItemChecked(3, CheckState.Checked)
                                    StPos = Int_Time.IndexOf("MTH")
                                    Pos = Int_Time.IndexOf("DY")
                                    DrugInfo.DT_Am.Value = Cmn_NonSQL.REturn_Date(Now.Year.ToString & Now.Month.ToString.PadLeft(2, "0") & Int_Time.Substring(StPos + 4, (Pos - StPos) - 4).ToString.PadLeft(2, "0"), #12/31/2099#)
                                Else
                                    StPos = Int_Time.IndexOf("MTH")
                                    ' In the nth-weekday form, the two characters just before the
                                    ' last one are wrapped in parentheses and compared with the
                                    ' weekday abbreviations.
                                    DOTW_Str = "(" & Int_Time.Substring(Int_Time.Length - 3, 2) & ")"
                                    ' The numbers follow DayOfWeek, from Sunday as 0 to Saturday
                                    ' as 6. An unmatched abbreviation leaves DOTW at 0, which
                                    ' means Sunday.
                                    If DOTW_Str = Sat_Abbrev Then
                                        DOTW = 6
                                    Else
                                        If DOTW_Str = Sun_Abbrev Then
                                            DOTW = 0
                                        Else
                                            If DOTW_Str = Mon_Abbrev Then
                                                DOTW = 1
                                            Else
                                                If DOTW_Str = Tue_Abbrev Then
                                                    DOTW = 2
                                                Else
                                                    If DOTW_Str = Wed_Abbrev Then
                                                        DOTW = 3
                                                    Else
                                                        If DOTW_Str = Thu_Abbrev Then
                                                            DOTW = 4
                                                        Else
                                                            If DOTW_Str = Fri_Abbrev Then DOTW = 5
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' The loop walks days 1 to 28 of the current month, setting
                                    ' DT_Am to each day. It counts the days that fall on DOTW
                                    ' until the count equals the digit four characters past the
                                    ' start of "MTH". For example, with ordinal 2 and a weekday
                                    ' first falling on day 3, it stops at day 10. A higher ordinal
                                    ' than the month yields leaves DT_Am on day 28.
                                    ExtCt = 0
                                    Pos = 1
                                    While Pos < 29
                                        DrugInfo.DT_Am.Value = Cmn_NonSQL.REturn_Date(Now.Year.ToString & Now.Month.ToString.PadLeft(2, "0") & Pos.ToString.PadLeft(2, "0"), #12/31/2099#)
                                        CurDay = DrugInfo.DT_Am.Value
                                        If CurDay.DayOfWeek = DOTW Then
                                            ExtCt += 1
                                            If ExtCt = CDbl(Int_Time.Substring(StPos + 4, 1)) Then
                                                Exit While
                                            End If
                                        End If
                                        Pos += 1
                                    End While
                                    ' Item 4 is checked whether or not the loop reached the
                                    ' ordinal.
                                    DrugInfo.AM_ListBox.SetItemChecked(4, CheckState.Checked)
                                End If
                                DrugInfo.DT_Am.Visible = True
                                ' Both MTH forms show DT_Am and keep only the quantity before
                                ' "MTH".
                                StPos = Int_Time.IndexOf("MTH")
                                Int_Time = Int_Time.Substring(0, StPos)
                            Else
                                If Int_Time.IndexOf("~") > 0 Then
                                    '   Date select
                                    DrugInfo.AM_ListBox.SetItemChecked(7, CheckState.Checked)
                                    Selected_Dates_AM.Clear()
                                    ' The date-list layout is quantity, "~", then dates separated
                                    ' by ":". REturn_Date parses each date, and only dates on or
                                    ' after today are kept.
                                    Dim Dates() As String = Split(Int_Time.Substring(Int_Time.IndexOf("~") + 1, Int_Time.Length - Int_Time.IndexOf("~") - 1), ":")
                                    Int_Time = Int_Time.Substring(0, Int_Time.IndexOf("~"))
                                    For Pos = 0 To Dates.Length - 1
                                        If Cmn_NonSQL.REturn_Date(Dates(Pos), #12/31/2099#).Date >= Today.Date Then
                                            Selected_Dates_AM.Add(Cmn_NonSQL.REturn_Date(Dates(Pos), #12/31/2099#))
                                        End If
                                    Next
                                    ' If every listed date is past, a date two days ago is added
                                    ' so Selected_Dates_AM is not left empty.
                                    If Dates.Length > 0 And Selected_Dates_AM.Count = 0 Then Selected_Dates_AM.Add(Today.AddDays(-2))
                                Else

                                    ' This is the weekday form. The quantity is the text before
                                    ' the first "(", and the rest, starting at "(", is scanned for
                                    ' abbreviations.
                                    If Int_Time.Contains(Mon_Abbrev) Or Int_Time.Contains(Tue_Abbrev) _
                                    Or Int_Time.Contains(Wed_Abbrev) Or Int_Time.Contains(Thu_Abbrev) _
                                    Or Int_Time.Contains(Fri_Abbrev) Or Int_Time.Contains(Sat_Abbrev) _
                                    Or Int_Time.Contains(Sun_Abbrev) Then

                                        Try
                                            ' If there is no "(", or the quantity does not
                                            ' convert, the exception is swallowed and AM_Qty stays
                                            ' 0.
                                            Dim Idx As Integer = Int_Time.IndexOf("(")
                                            DrugInfo.AM_Qty.Value = CDec(CSng(Int_Time.Substring(0, Idx)))
                                            Int_Time = Int_Time.Substring(Idx, Int_Time.Length - Idx)
                                        Catch ex As Exception

                                        End Try

                                    End If

                                    ' Each abbreviation found checks its item and is removed from
                                    ' the text: Sunday is item 8, Monday 9, Saturday 14, and the
                                    ' others use the Chk_ constants.
                                    If Int_Time.Contains(Mon_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(9, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Mon_Abbrev, "")
                                    End If
                                    If Int_Time.Contains(Tue_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(Chk_Tue, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Tue_Abbrev, "")
                                    End If
                                    If Int_Time.Contains(Wed_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(Chk_Wed, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Wed_Abbrev, "")
                                    End If
                                    If Int_Time.Contains(Thu_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(Chk_Thu, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Thu_Abbrev, "")
                                    End If
                                    If Int_Time.Contains(Fri_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(Chk_Fri, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Fri_Abbrev, "")
                                    End If
                                    If Int_Time.Contains(Sat_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(14, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Sat_Abbrev, "")
                                    End If
                                    If Int_Time.Contains(Sun_Abbrev) Then
                                        DrugInfo.AM_ListBox.SetItemChecked(8, CheckState.Checked)
                                        Int_Time = Int_Time.Replace(Sun_Abbrev, "")
                                    End If
                                    ' Int_Time becomes the quantity already parsed, as text, so
                                    ' the final block applies it again. If no abbreviation was
                                    ' present, this gives "0".
                                    Int_Time = DrugInfo.AM_Qty.Value

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' A value of "0" or any non-numeric leftover gives a quantity of 0.
        If Int_Time = "0" Or Not IsNumeric(Int_Time) Then
            DrugInfo.AM_Qty.Value = 0
        Else
            ' Any failure here also falls back to 0, including a value outside AM_Qty's allowed
            ' range, which raises an exception on assignment.
            Try
                DrugInfo.AM_Qty.Value = CDec(Int_Time)
            Catch ex As Exception
                DrugInfo.AM_Qty.Value = 0
            End Try

        End If

    End Sub

End Module
