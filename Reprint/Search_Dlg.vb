' A search dialog builds a SQL FROM/WHERE clause over HISTORY from patient, facility, serial and
' date-range inputs, and counts the matching rows in the archive database. OK is enabled only when
' that count is between 1 and 1000. Set_Buttons shows the AND/OR connector buttons and enables
' Validate from the current inputs, and it disables OK. Every input edit or connector toggle
' therefore disables OK until Validate_Click runs again, which rebuilds Res.
Imports MySql.Data.MySqlClient

Public Class Search_Dlg
    ''' <summary>
    ''' After a validation this holds " FROM HISTORY T1 WHERE ...". The count query here prefixes it
    ''' with SELECT COUNT(*).
    ''' </summary>
    Public Res As String


    Private Sub Validate_Click(sender As Object, e As EventArgs) Handles Validate_Button.Click
        Call Reset_Auto_Logoff_Timer()

        Res = "WHERE "
        Dim Tables As String = "HISTORY T1 "

        ' Both sides are upper-cased and wrapped in %, so the match is a case-insensitive
        ' substring match: "smi" becomes UPPER(NAME) LIKE '%SMI%'.
        If PAtient.Text.Trim.Length > 0 Then Res += "UPPER(NAME) LIKE '%" & MySqlHelper.EscapeString(PAtient.Text.Trim.ToUpper) & "%' "
        ' Set_Buttons shows this connector only when the patient text is non-empty, so it always
        ' follows a patient term.
        If AND_Patient.Visible Then Res += " " & AND_Patient.Text & " "

        If Facility.Text.Trim.Length > 0 Then Res += " UPPER(FACILITY) Like '%" & MySqlHelper.EscapeString(Facility.Text.Trim.ToUpper) & "%' "
        If AND_Facility.Visible Then Res += " " & AND_Facility.Text & " "

        If SerNo.Text.Trim.Length > 0 Then
            ' The serial match is an EXISTS on HIST_SERIAL tied to its own HISTORY row, so it
            ' stays correct when the next connector is OR.
            Res += " EXISTS (SELECT 1 FROM HIST_SERIAL T2 WHERE T2.CALL_TSTMP = T1.CALL_TSTMP AND SERIAL LIKE '%" & MySqlHelper.EscapeString(SerNo.Text.Trim) & "%') "
        End If
        ' This connector is visible only when the date range is included, because the date range
        ' is the only criterion that can follow the serial term.
        If And_Serno.Visible Then Res += " " & And_Serno.Text & " "

        If DateRange_Incl.Checked Then
            ' The date is formatted as yyyy/MM/dd. DATERANGE's start sits at characters 1-10 and
            ' its end at 14-23, and a fixed-width, year-first text compares in date order.
            Res += " SUBSTR(DATERANGE,1,10) >= '" & Format(St_Date.Value, "yyyy-MM-dd").Replace("-", "/") & "'"
            Res += " AND SUBSTR(DATERANGE,14,10) <= '" & Format(End_Date.Value, "yyyy-MM-dd").Replace("-", "/") & "'"
        End If

        ' Trimming first lets the EndsWith checks below see a dangling connector. For example,
        ' with only a patient and connector AND, the text ends in "AND". After " FROM " is
        ' prepended it ends in " AND", and those 4 characters are cut.
        Res = Res.Trim
        Res = " FROM " & Tables & Res
        If Res.EndsWith(" AND") Then Res = Res.Substring(0, Res.Length - 4).TrimEnd(" "c)
        If Res.EndsWith(" OR") Then Res = Res.Substring(0, Res.Length - 3).TrimEnd(" "c)


        Dim Connector As New Global.Common.SQL_Cls.SQL_Connectors(1)
        Dim NB_Rec As Integer = 0
        Try
            If Common.OpenConnection2(Connector.Conn, Common.Archive_DataBase, True, False) Then
                Connector.Cmd = Connector.Conn.CreateCommand
                ' The command is new, so += leaves just this query.
                Connector.Cmd.CommandText += " SELECT COUNT(*) " & Res
                NB_Rec = CInt(Connector.Cmd.ExecuteScalar)

                ' 0 rows and more than 1000 rows are both shown in red. From 1 to 1000 rows the
                ' label turns green.
                If NB_Rec = 0 Then
                    Err_Label.Text = "No Records match your criteria, please verify"
                    Err_Label.ForeColor = Color.Red

                ElseIf NB_Rec > 1000 Then
                    Err_Label.Text = "More than 1000 Records match your criteria, please be more specific"
                    Err_Label.ForeColor = Color.Red

                Else
                    Err_Label.Text = "Valid Criterias : " & NB_Rec.ToString & " Records found.  Click OK to continue"
                    Err_Label.ForeColor = Color.Green
                End If

                Connector.Conn.Close()
            End If
        Finally
            ' The connector is disposed whether or not the connection opened or the query threw.
            Connector.Dispose()
        End Try
        Err_Label.Visible = True

        ' The label colour set above decides whether OK is enabled.
        If Err_Label.ForeColor = Color.Red Then OK_Button.Enabled = False Else OK_Button.Enabled = True
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Call Reset_Auto_Logoff_Timer()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub


    Private Sub Search_Dlg_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = Common.Get_App_Icon(False)

        PAtient.Text = ""
        Facility.Text = ""
        SerNo.Text = ""
        ' This sets the default start date from Archive_Period. 0 gives 185 days back, 1 gives
        ' 365, 2 to 5 give that many years of 365 days, 6 gives 3650, and any other value gives
        ' 730.
        Select Case Config.Common.Archive_Period
            Case 0
                St_Date.Value = Today.AddDays((6 * 30 + 5) * -1)
            Case 1
                St_Date.Value = Today.AddDays((12 * 30 + 5) * -1)
            Case 2
                St_Date.Value = Today.AddDays((2 * 365) * -1)
            Case 3
                St_Date.Value = Today.AddDays((3 * 365) * -1)
            Case 4
                St_Date.Value = Today.AddDays((4 * 365) * -1)
            Case 5
                St_Date.Value = Today.AddDays((5 * 365) * -1)
            Case 6
                St_Date.Value = Today.AddDays((10 * 365) * -1)

            Case Else
                St_Date.Value = Today.AddDays((2 * 365) * -1)
        End Select
        ' The end date is today minus Retention_Period days.
        End_Date.Value = Today.AddDays(Config.Common.Retention_Period * -1)

        OK_Button.Enabled = False
        DateRange_Incl.Checked = False
        Err_Label.Visible = False
        ' CheckedChanged fires only when the value actually changes, so setting it False may not
        ' trigger Set_Buttons. The explicit call makes sure it runs.
        Call Set_Buttons()
    End Sub

    Sub Set_Buttons()
        OK_Button.Enabled = False
        Dim AND_Facility_Visible As Boolean = False
        Dim AND_Patient_Visible As Boolean = False
        Dim And_Serno_visible As Boolean = False

        If PAtient.Text.Trim.Length > 0 Then AND_Patient_Visible = True
        If Facility.Text.Trim.Length > 0 Then AND_Facility_Visible = True
        If SerNo.Text.Trim.Length > 0 And DateRange_Incl.Checked Then And_Serno_visible = True

        ' The patient and facility connectors show even if no later criterion is filled.
        ' Validate_Click then strips a trailing AND/OR.
        If AND_Facility_Visible Then AND_Facility.Visible = True Else AND_Facility.Visible = False
        If AND_Patient_Visible Then AND_Patient.Visible = True Else AND_Patient.Visible = False
        If And_Serno_visible Then And_Serno.Visible = True Else And_Serno.Visible = False

        If DateRange_Incl.Checked Then
            St_Date.Visible = True
            End_Date.Visible = True
            To_Lbl.Visible = True
        Else
            St_Date.Visible = False
            End_Date.Visible = False
            To_Lbl.Visible = False
        End If


        ' Validate stays disabled until at least one criterion is entered or the date range is
        ' included.
        If Facility.Text.Trim.Length = 0 And PAtient.Text.Trim.Length = 0 And SerNo.Text.Trim.Length = 0 And Not DateRange_Incl.Checked Then
            Validate_Button.Enabled = False
        Else
            Validate_Button.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A single handler serves every text and date input. Because Set_Buttons disables OK, any edit
    ''' forces a fresh validation.
    ''' </summary>
    Private Sub PAtient_TextChanged(sender As Object, e As EventArgs) Handles PAtient.TextChanged, SerNo.TextChanged, _
                Facility.TextChanged, St_Date.ValueChanged, End_Date.ValueChanged
        Call Reset_Auto_Logoff_Timer()
        Call Set_Buttons()
    End Sub

    Private Sub AND_Patient_Click(sender As Object, e As EventArgs) Handles AND_Patient.Click
        Call Reset_Auto_Logoff_Timer()
        ' Toggling changes the WHERE clause, so OK is disabled until the next validation.
        If AND_Patient.Text = "AND" Then AND_Patient.Text = "OR" Else AND_Patient.Text = "AND"
        OK_Button.Enabled = False
    End Sub

    Private Sub AND_Facility_Click(sender As Object, e As EventArgs) Handles AND_Facility.Click
        Call Reset_Auto_Logoff_Timer()
        If AND_Facility.Text = "AND" Then AND_Facility.Text = "OR" Else AND_Facility.Text = "AND"
        OK_Button.Enabled = False
    End Sub

    Private Sub AND_Serno_Click(sender As Object, e As EventArgs) Handles And_Serno.Click
        Call Reset_Auto_Logoff_Timer()
        If And_Serno.Text = "AND" Then And_Serno.Text = "OR" Else And_Serno.Text = "AND"
        OK_Button.Enabled = False
    End Sub

    Sub DateRange_Changing() Handles DateRange_Incl.CheckedChanged
        Call Set_Buttons()
    End Sub
End Class
