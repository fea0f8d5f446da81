' Keeps facility settings on the configuration form in step with the shared
' Config.Common.Facilities list. It loads a selected facility's record into Form1 controls, starts
' new facility entries, and moves the four administration-time pickers to the middle of the
' facility's schedule windows. A schedule is one pipe-separated string of 15 fields: five from/to
' "HH:mm" pairs followed by five window names, with a built-in default used when a facility's
' string does not fit. Edits are written back into the Facilities list and recorded in
' Facility_Info_Changed. Remove_Facility_Handlers and Add_Facility_Handlers bracket each bulk
' update of the controls.
Imports System.Security.Cryptography
Imports Zentaza.Common.MyAccDB
Imports Zentaza.Common.My_data
Imports Zentaza.Common.SQLite
Imports Zentaza.Common.std_rtns

Partial Module Main_Module

    ''' <summary>
    ''' Set to True after a schedule adjustment and whenever New_Facility_Btn_Click runs, even if
    ''' the ID prompt is cancelled. It has no As clause, so it is typed Object.
    ''' </summary>
    Public Facility_Info_Changed

    Private Sub Adjust_to_Facility_Schedule(sender As Object, e As EventArgs)
        ' Default schedule: fields 0-9 are five from/to pairs and fields 10-14 are the names of
        ' those five windows.
        Dim sched As String = "04:00|05:59|06:00|10:59|11:00|15:59|16:00|20:59|21:00|23:59|EARLY|MORNING|NOON|EVENING|BEDTIME"
        Dim items = Strings.Split(sched, "|")
        Dim Fac_S As Common.Non_SQL.Facility_Struc
        Dim occur As Integer = -1

        Remove_Facility_Handlers()

        ' The ID match ignores case and surrounding spaces. If several entries match, the last one
        ' wins for both Fac_S and occur.
        For J = 0 To Config.Common.Facilities.Count - 1
            If Form1.Fac_ID.Text.ToUpper.Trim = Config.Common.Facilities(J).Facility_ID.Trim.ToUpper Then
                items = Strings.Split(Config.Common.Facilities(J).Facility_Schedule, "|")
                ' Only a schedule with exactly 15 fields replaces the default. Fac_S and occur are
                ' still set for the facility when its schedule is rejected.
                If items.Length = 15 Then
                    sched = Config.Common.Facilities(J).Facility_Schedule
                End If
                Fac_S = Config.Common.Facilities(J)
                occur = J
            End If
        Next

        ' Re-split from sched, because items may still hold the facility's rejected split.
        items = Strings.Split(sched, "|")

        Dim eTime1 As DateTime, eTime2 As DateTime, eTime As DateTime

        Try
            ' Each pair is parsed as today's date plus the stored time. A malformed time or a
            ' missing field throws, and the empty Catch then skips only that window.
            eTime1 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(0), "yyyy-MM-ddHH:mm", Nothing)

            eTime2 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(1), "yyyy-MM-ddHH:mm", Nothing)

            ' Example for 06:00-10:59: DateDiff gives 299 minutes, "/" yields 149.5, and the
            ' midpoint is 08:29:30 before Round_Nearset_30 is applied to it.
            eTime = Round_Nearset_30(eTime1.AddMinutes(CInt(DateDiff(DateInterval.Minute, eTime1, eTime2)) / 2))
            ' Times are compared as zero-padded "HHmm" strings, so text order equals clock order;
            ' for example, "0730" falls between "0400" and "0559" only if it is numerically
            ' between them.
            If (Format(Form1.eMAR_AM_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_AM_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_AM_HOA.Value = Round_Nearset_30(eTime)
            End If
        Catch ex As Exception

        End Try

        Try
            eTime1 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(2), "yyyy-MM-ddHH:mm", Nothing)

            eTime2 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(3), "yyyy-MM-ddHH:mm", Nothing)

            eTime = Round_Nearset_30(eTime1.AddMinutes(CInt(DateDiff(DateInterval.Minute, eTime1, eTime2)) / 2))
            ' Windows 2 to 4 each test two adjacent pickers in turn, and ElseIf means at most one
            ' picker is moved per window.
            If (Format(Form1.eMAR_AM_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_AM_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_AM_HOA.Value = Round_Nearset_30(eTime)
            ElseIf (Format(Form1.eMAR_PM_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_PM_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_PM_HOA.Value = Round_Nearset_30(eTime)
            End If
        Catch ex As Exception

        End Try

        Try
            eTime1 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(4), "yyyy-MM-ddHH:mm", Nothing)

            eTime2 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(5), "yyyy-MM-ddHH:mm", Nothing)

            eTime = Round_Nearset_30(eTime1.AddMinutes(CInt(DateDiff(DateInterval.Minute, eTime1, eTime2)) / 2))
            If (Format(Form1.eMAR_PM_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_PM_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_PM_HOA.Value = Round_Nearset_30(eTime)
            ElseIf (Format(Form1.eMAR_SP_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_SP_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_SP_HOA.Value = Round_Nearset_30(eTime)
            End If
        Catch ex As Exception

        End Try

        Try
            eTime1 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(6), "yyyy-MM-ddHH:mm", Nothing)

            eTime2 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(7), "yyyy-MM-ddHH:mm", Nothing)

            eTime = Round_Nearset_30(eTime1.AddMinutes(CInt(DateDiff(DateInterval.Minute, eTime1, eTime2)) / 2))
            If (Format(Form1.eMAR_SP_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_SP_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_SP_HOA.Value = Round_Nearset_30(eTime)
            ElseIf (Format(Form1.eMAR_HS_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_HS_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_HS_HOA.Value = Round_Nearset_30(eTime)
            End If
        Catch ex As Exception

        End Try

        Try
            eTime1 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(8), "yyyy-MM-ddHH:mm", Nothing)

            eTime2 = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & items(9), "yyyy-MM-ddHH:mm", Nothing)

            eTime = Round_Nearset_30(eTime1.AddMinutes(CInt(DateDiff(DateInterval.Minute, eTime1, eTime2)) / 2))
            ' The last window tests only the HS picker; for 21:00-23:59 the unrounded midpoint is
            ' 22:29:30.
            If (Format(Form1.eMAR_HS_HOA.Value, "HHmm") >= Format(eTime1, "HHmm") And Format(Form1.eMAR_HS_HOA.Value, "HHmm") <= Format(eTime2, "HHmm")) Then
                Form1.eMAR_HS_HOA.Value = Round_Nearset_30(eTime)
            End If
        Catch ex As Exception

        End Try

        ' The picker values, whether moved or not, are stored back as "HH:mm" strings that
        ' Facility_ID_SelectedIndexChanged later parses with the same pattern.
        Fac_S.eMAR_AM_HOA = Format(Form1.eMAR_AM_HOA.Value, "HH:mm")
        Fac_S.eMAR_PM_HOA = Format(Form1.eMAR_PM_HOA.Value, "HH:mm")
        Fac_S.eMAR_SP_HOA = Format(Form1.eMAR_SP_HOA.Value, "HH:mm")
        Fac_S.eMAR_HS_HOA = Format(Form1.eMAR_HS_HOA.Value, "HH:mm")

        ' The updated Fac_S is put back at its original index so the list order is unchanged. With
        ' no matching facility (occur = -1) nothing is stored, yet the flag below is still set.
        If occur >= 0 Then
            Config.Common.Facilities.RemoveAt(occur)
            Config.Common.Facilities.Insert(occur, Fac_S)
        End If
        Add_Facility_Handlers()

        Facility_Info_Changed = True

    End Sub


    ''' <summary>
    ''' Fills the five name/from/to text boxes of the schedule group from a 15-field schedule
    ''' string.
    ''' </summary>
    Public Sub Show_Facility_Schedules(Schedule_Text As String)
        Dim item() = Strings.Split(Schedule_Text, "|")

        ' Fewer than 15 fields falls back to the default, while extra fields are ignored. A
        ' 16-field string is therefore shown here but replaced by the default in
        ' Adjust_to_Facility_Schedule.
        If item.Length < 15 Then
            Schedule_Text = "04:00|05:59|06:00|10:59|11:00|15:59|16:00|20:59|21:00|23:59|EARLY|MORNING|NOON|EVENING|BEDTIME"
            item = Strings.Split(Schedule_Text, "|")
        End If

        ' Window n takes its name from field 9+n and its times from fields 2n-2 and 2n-1.
        Form1.Sched1_Name.Text = item(10)
        Form1.Sched1_From.Text = item(0)
        Form1.Sched1_To.Text = item(1)

        Form1.Sched2_Name.Text = item(11)
        Form1.Sched2_From.Text = item(2)
        Form1.Sched2_To.Text = item(3)

        Form1.Sched3_Name.Text = item(12)
        Form1.Sched3_From.Text = item(4)
        Form1.Sched3_To.Text = item(5)

        Form1.Sched4_Name.Text = item(13)
        Form1.Sched4_From.Text = item(6)
        Form1.Sched4_To.Text = item(7)

        Form1.Sched5_Name.Text = item(14)
        Form1.Sched5_From.Text = item(8)
        Form1.Sched5_To.Text = item(9)

    End Sub

    Public Sub Facility_ID_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim i As Integer
        ' Under Mono, Items.RemoveAt of the selected ID (Facility_Remove_Btn_Click) raises this
        ' with no selection; Windows raises nothing there.
        If Form1.Fac_ID.SelectedIndex = -1 Then Exit Sub

        ' With an empty list, Facility_Remove_Btn_Click is called and the loop below then finds
        ' nothing to load.
        If Config.Common.Facilities.Count = 0 Then
            Facility_Remove_Btn_Click(Form1, Nothing)
        End If

        For i = 0 To Config.Common.Facilities.Count - 1
            ' Unlike the new-ID check, this lookup is an exact, case-sensitive comparison against
            ' the combo's selected item.
            If Config.Common.Facilities(i).Facility_ID = Form1.Fac_ID.SelectedItem Then
                Form1.Facility_Name.Text = Config.Common.Facilities(i).Facility_name
                Form1.Facility_Adr1.Text = Config.Common.Facilities(i).Facility_Adr1
                Form1.Facility_Adr2.Text = Config.Common.Facilities(i).Facility_Adr2
                Form1.Facility_City.Text = Config.Common.Facilities(i).Facility_City
                Form1.Facility_State.Text = Config.Common.Facilities(i).Facility_State
                Form1.Facility_Zip.Text = Config.Common.Facilities(i).Facility_Zip
                Form1.Facility_Phone.Text = Config.Common.Facilities(i).Facility_Phone

                ' The eMAR box is checked for any non-blank company code. Each single-letter code
                ' then checks its own option, and an unlisted letter checks none of them.
                Form1.Facility_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie.Trim.Length > 0
                Form1.Zentaza_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie = "D"
                Form1.ChartMeds_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie = "C"
                Form1.QuickMAR_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie = "Q"
                Form1.Cerner_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie = "R"
                Form1.AccuFlow_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie = "V"
                Form1.ACC_eMAR.Checked = Config.Common.Facilities(i).Facility_eMAR_Cie = "A"
                Form1.ACC_Path.Text = Config.Common.Facilities(i).Facility_eMAR_ACC_Path
                Form1.LTC_Code.Text = Config.Common.Facilities(i).Facility_GUID

                Form1.Facility_eMAR_Profile.Checked = Config.Common.Facilities(i).Facility_eMAR_Profile
                Form1.Facility_eMAR_Treatment.Checked = Config.Common.Facilities(i).Facility_eMAR_Treatment
                Form1.Facility_eMAR_Patient_Info.Checked = Config.Common.Facilities(i).Facility_eMAR_Patient_Info
                Form1.Fac_eMAR_2D.Checked = Config.Common.Facilities(i).Facility_eMAR_2D
                Form1.SmartCard.Checked = Config.Common.Facilities(i).Facility_Smart_Card

                ' And binds tighter than Or: (2D And Zentaza) Or SmartCard.
                If Form1.Fac_eMAR_2D.Checked And Form1.Zentaza_eMAR.Checked Or Form1.SmartCard.Checked Then
                    Show_Facility_Schedules(Config.Common.Facilities(i).Facility_Schedule)


                    ' Stored "HH:mm" values are parsed without a Try, so a blank or malformed
                    ' stored time throws out of this handler.
                    Form1.eMAR_AM_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(i).eMAR_AM_HOA, "yyyy-MM-ddHH:mm", Nothing)
                    Form1.eMAR_PM_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(i).eMAR_PM_HOA, "yyyy-MM-ddHH:mm", Nothing)
                    Form1.eMAR_SP_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(i).eMAR_SP_HOA, "yyyy-MM-ddHH:mm", Nothing)
                    Form1.eMAR_HS_HOA.Value = DateTime.ParseExact(Format(Now, "yyyy-MM-dd") & Config.Common.Facilities(i).eMAR_HS_HOA, "yyyy-MM-ddHH:mm", Nothing)

                    Form1.Fac_Sched_GB.Visible = True
                    Form1.Fac_EMAR_HOA_GB.Visible = True
                Else
                    Form1.Fac_Sched_GB.Visible = False
                    Form1.Fac_EMAR_HOA_GB.Visible = False
                End If
                ' A date format of -1 means standard: the checkbox is checked and the combo is
                ' reset to index 0 and disabled. Any other value is used directly as the combo
                ' index.
                If Config.Common.Facilities(i).Facility_Date_Format = -1 Then
                    Form1.Fac_Date_Format_Std.Checked = True
                    Form1.Fac_Date_Format.SelectedIndex = 0
                    Form1.Fac_Date_Format.Enabled = False
                Else
                    Form1.Fac_Date_Format_Std.Checked = False
                    Form1.Fac_Date_Format.Enabled = True
                    Form1.Fac_Date_Format.SelectedIndex = Config.Common.Facilities(i).Facility_Date_Format
                End If

                Dim found As Boolean = False

                ' Each of the three lookups selects the last combo item equal to the stored value,
                ' or "-- Standard --" when no item matches.
                For J = 0 To Form1.Facility_Intake_Times.Items.Count - 1
                    If Form1.Facility_Intake_Times.Items(J) = Config.Common.Facilities(i).Facility_Intake Then
                        Form1.Facility_Intake_Times.SelectedIndex = J
                        found = True
                    End If
                Next

                If Not found Then
                    Form1.Facility_Intake_Times.SelectedItem = "-- Standard --"
                End If

                found = False

                For J = 0 To Form1.Facility_Custom_Set.Items.Count - 1
                    If Form1.Facility_Custom_Set.Items(J) = Config.Common.Facilities(i).Facility_Custom_Set Then
                        Form1.Facility_Custom_Set.SelectedIndex = J
                        found = True
                    End If
                Next

                If Not found Then
                    Form1.Facility_Custom_Set.SelectedItem = "-- Standard --"
                End If

                found = False

                For J = 0 To Form1.Facility_Cfg.Items.Count - 1
                    If Form1.Facility_Cfg.Items(J) = Config.Common.Facilities(i).Facility_Config Then
                        Form1.Facility_Cfg.SelectedIndex = J
                        found = True
                    End If
                Next

                If Not found Then
                    Form1.Facility_Cfg.SelectedItem = "-- Standard --"
                End If

            End If
        Next
        ' Runs once after the whole loop, passing the literal string "MAN INT VIEW MEDS" as
        ' sender.
        Facility_Name_TextChanged("MAN INT VIEW MEDS", Nothing)
    End Sub

    ''' <summary>
    ''' Prompts for a new facility ID, rejects duplicates, clears the detail controls, and appends a
    ''' reset facility record carrying that ID.
    ''' </summary>
    Private Sub New_Facility_Btn_Click(sender As Object, e As EventArgs)
        Dim nw As String
        Dim found As Boolean = False
        Facility_Info_Changed = True

        ' InputBox returns an empty string on Cancel, which the length test below treats like
        ' blank input.
        nw = InputBox("Enter New Facility ID", "New Facility ID")

        If nw.Trim.Length > 0 Then

            For J = 0 To Config.Common.Facilities.Count - 1
                ' The duplicate check ignores case and surrounding spaces, like the match in
                ' Adjust_to_Facility_Schedule.
                If Config.Common.Facilities(J).Facility_ID.Trim.ToUpper = nw.Trim.ToUpper Then
                    found = True
                End If
            Next
            If found Then
                MsgBox("Facility ID Already exists")
                Exit Sub
            End If

            Remove_Facility_Handlers()

            Enable_Facility_Fields(True)

            ' The ID is stored as typed, untrimmed, even though the duplicate check compared
            ' trimmed values.
            Form1.Fac_ID.Items.Add(nw)
            Form1.Facility_Name.Text = ""
            Form1.Facility_Phone.Text = ""
            Form1.Facility_State.Text = ""
            Form1.Facility_Zip.Text = ""
            Form1.Facility_Adr1.Text = ""
            Form1.Facility_Adr2.Text = ""
            Form1.Facility_City.Text = ""

            Form1.Facility_Intake_Times.SelectedItem = "-- Standard --"
            Form1.Facility_Custom_Set.SelectedItem = "-- Standard --"
            Form1.Facility_Cfg.SelectedItem = "-- Standard --"

            Form1.Fac_Date_Format_Std.Checked = True
            Form1.Fac_Date_Format.SelectedIndex = 0
            Form1.Fac_Date_Format.Enabled = False

            Form1.Facility_eMAR.Checked = False
            Form1.Facility_eMAR_Profile.Checked = False
            Form1.Facility_eMAR_Treatment.Checked = False
            Form1.Facility_eMAR_Patient_Info.Checked = False
            Form1.Fac_eMAR_2D.Checked = False

            Add_Facility_Handlers()

            Dim Fac As Common.Non_SQL.Facility_Struc
            ' The record starts from Cmn_NonSQL.Reset_Facility, and only the ID and Fac_No = -1
            ' are set here.
            Fac = Cmn_NonSQL.Reset_Facility

            Fac.Facility_ID = nw
            Fac.Fac_No = -1
            ' The record is added before the combo selection changes. Any selection handler that
            ' searches Facilities for the new ID will therefore find it.
            Config.Common.Facilities.Add(Fac)
            Form1.Fac_ID.SelectedItem = nw

            Form1.Facility_Remove_Btn.Enabled = True
        End If

    End Sub

End Module
