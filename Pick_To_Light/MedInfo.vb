' Lets the user find a medication in the drug database by NDC code or by drug name, list the
' matches in Med_Combo, and return the chosen NDC in NDC_Code with an OK dialog result. Both
' lookup handlers clear and refill the combo together with the Rx_Name and Rx_NDC lists, adding
' one entry to each per row, so a combo index selects the same row in the lists. Set_buttons runs
' on load and on every text change to enable each lookup from the current text, and Reset_Buttons
' must run first on load to hide the result controls.
Imports MySql.Data.MySqlClient

Imports Main_Module.Common
Imports Common
Imports Common.SQL_Cls
Imports Common.Non_SQL

Public Class MedInfo

    ''' <summary>
    ''' Filled row by row alongside Med_Combo.Items, so index i in either list describes combo item
    ''' i.
    ''' </summary>
    Dim Rx_Name As New List(Of String)
    Dim Rx_NDC As New List(Of String)

    Public Intake_Time As String

    Dim NDC_Data As NDCData_Struc

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' Setting DialogResult lets the caller tell a cancel apart from the OK set when a match is
        ' chosen.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub Lookup_NDC_Click(sender As System.Object, e As System.EventArgs, Optional ByVal Return_Exact As Boolean = False) Handles Lookup_NDC.Click


        'Look up the entered NDC code
        Dim MedLookup As New SQL_Cls.SQL_Connectors(1)
        Dim Count As Integer = 0
        Med_Combo.Items.Clear()
        Med_Combo.SelectedText = ""
        Rx_Name.Clear()
        Rx_NDC.Clear()

        'Open the Drug database
        If Common.OpenConnection2(MedLookup.Conn, Common.Drug_DataBase, True, False) = True Then

            'Build CMD to check if drug is in the database
            MedLookup.Cmd = MedLookup.Conn.CreateCommand

            ' A trimmed 9-character code is treated as a prefix, so "123456789" matches every NDC
            ' starting with those digits.
            If NDC_Code.Text.Trim.Length = 9 Then
                MedLookup.Cmd.CommandText = "SELECT DRUG_NAME, DRUG_DESC, NDC_NO, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT, CAUTION"
                MedLookup.Cmd.CommandText += " FROM NDC WHERE NDC_NO like @NDC_Prefix ORDER BY NDC_NO"
                MedLookup.Cmd.Parameters.AddWithValue("@NDC_Prefix", NDC_Code.Text & "%")
            Else
                ' Any other length forces exact matching: a row is filled into the text boxes only
                ' when its NDC equals the typed text.
                Return_Exact = True
                MedLookup.Cmd.CommandText = "SELECT DRUG_NAME, DRUG_DESC, MAX(NDC_NO), DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT, CAUTION"
                MedLookup.Cmd.CommandText += " FROM NDC WHERE NDC_NO = @NDC_Short"
                MedLookup.Cmd.CommandText += "  OR NDC_NO = @NDC_Full"
                MedLookup.Cmd.CommandText += " GROUP BY DRUG_NAME, DRUG_DESC, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT, CAUTION"
                MedLookup.Cmd.CommandText += " ORDER BY MAX(NDC_NO)"
                ' Substring needs at least 9 characters, which Set_buttons enforces by enabling
                ' this button only for lengths 9 to 11. For "12345678901", @NDC_Short is
                ' "123456789" and @NDC_Full is the whole code.
                MedLookup.Cmd.Parameters.AddWithValue("@NDC_Short", NDC_Code.Text.Substring(0, 9))
                MedLookup.Cmd.Parameters.AddWithValue("@NDC_Full", NDC_Code.Text)
            End If

            'Execute the command

            Try

                MedLookup.Rdr = MedLookup.Cmd.ExecuteReader()


                While MedLookup.Rdr.Read

                    ' Counted here because the combo is already cleared, so Count equals the
                    ' number of rows returned.
                    Count += 1

                    'Add to the combo box
                    Med_Combo.Items.Add(MedLookup.Rdr(2).ToString & "-" &
                        MedLookup.Rdr(0).ToString & "-" &
                        MedLookup.Rdr(1).ToString)
                    ' In this query column 2 is NDC_NO and column 0 is DRUG_NAME; the name query
                    ' below orders its columns differently.
                    Rx_Name.Add(MedLookup.Rdr(0).ToString)
                    Rx_NDC.Add(MedLookup.Rdr(2).ToString)

                    ' The row just added is the last list entry, so its index is Count - 1;
                    ' writing NDC_Code.Text fires NDC_Code_TextChanged and reruns Set_buttons.
                    If Return_Exact And NDC_Code.Text = MedLookup.Rdr(2).ToString Then
                        Dim ii As Integer
                        ii = Rx_Name.Count - 1
                        Drug_Name.Text = Rx_Name(ii)
                        NDC_Code.Text = Rx_NDC(ii)
                    End If

                End While

                MedLookup.Rdr.Close()

                'Set the selection to the first item in the dropdown
                If Count > 0 Then
                    ' Preselecting the first row means Choose returns a result without the user
                    ' opening the list.
                    Med_Combo.SelectedIndex = 0
                End If

                'Make the choose button visible
                Choose_Button.Enabled = True
                Choose_Button.Visible = True

                'Make the combobox dropdown visible
                Med_Combo.Visible = True

                Lookup_Label.Visible = True
                If Count = 0 Then
                    MsgBox("No Medication matches your criteria", MsgBoxStyle.Exclamation, "Lookup Error")
                    ' Clearing both boxes fires their TextChanged handlers, which disable both
                    ' lookup buttons until new text is typed.
                    Me.NDC_Code.Text = ""
                    Me.Drug_Name.Text = ""
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Lookup Error")
            End Try

            ' This is reached on both success and failure, because the Try above catches every
            ' exception.
            MedLookup.Conn.Close()

        End If

        ' Runs whether or not the connection opened, so the connector is released on every path.
        MedLookup.Dispose()


    End Sub

    Private Sub NDC_Code_TextChanged(sender As System.Object, e As System.EventArgs) Handles NDC_Code.TextChanged
        Set_buttons()
    End Sub


    Public Sub Reset_Buttons()
        ' Clearing the text below fires the TextChanged handlers, so Set_buttons re-evaluates both
        ' buttons once this returns.
        Lookup_NDC.Enabled = False
        NAme_Lookup.Enabled = False
        Choose_Button.Visible = False
        Med_Combo.Visible = False
        Lookup_Label.Visible = False
        NDC_Code.Text = ""
        Drug_Name.Text = ""
    End Sub

    Private Sub Dialog4_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)
        Common.Get_Config_Mgr(-1)

        Reset_Buttons()

        ' Called after Reset_Buttons, it sees empty boxes and leaves both lookups disabled until
        ' something is typed.
        Set_buttons()
        NDC_Code.Focus()

    End Sub

    Private Sub Set_buttons()
        ' Any non-empty name, even only spaces, enables the name search, which trims it before
        ' querying.
        If Drug_Name.Text.Length > 0 Then
            NAme_Lookup.Enabled = True
        Else
            NAme_Lookup.Enabled = False
        End If

        ' Lengths 9 to 11 cover the prefix search at 9 and the exact search at 10 or 11.
        If NDC_Code.Text.Length >= 9 And NDC_Code.Text.Length <= 11 Then

            Lookup_NDC.Enabled = True
            If Drug_Name.Text.Trim.Length = 0 Then
                ' The coral highlight is only updated while the NDC length is in range, so it can
                ' keep its last colour otherwise.
                Drug_Name.BackColor = Color.LightCoral
            Else
                Drug_Name.BackColor = Color.White
            End If
        Else
            Lookup_NDC.Enabled = False
        End If
    End Sub


    Private Sub Name_Lookup_Click(sender As System.Object, e As System.EventArgs) Handles NAme_Lookup.Click

        'Look up medication by name
        Dim MedLookup As New SQL_Cls.SQL_Connectors(1)
        Dim Lookupstring As String
        ' Disabled for the duration of the query so a second click cannot start another lookup,
        ' and re-enabled at the end.
        NAme_Lookup.Enabled = False

        Med_Combo.Items.Clear()
        Med_Combo.SelectedText = ""
        Rx_Name.Clear()
        Rx_NDC.Clear()

        If Common.OpenConnection2(MedLookup.Conn, Common.Drug_DataBase, True, False) = True Then

            MedLookup.Cmd = MedLookup.Conn.CreateCommand

            Lookupstring = Me.Drug_Name.Text.Trim.ToUpper

            MedLookup.Cmd.CommandText = "SELECT DRUG_NAME, NDC_NO, DRUG_DESC, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, BRAND_NAME, DRUG_MFG, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT, CAUTION"
            MedLookup.Cmd.CommandText += " FROM NDC WHERE DRUG_NAME LIKE @Drug_Name"
            ' Uppercased and wrapped in % wildcards so the name matches anywhere in DRUG_NAME.
            MedLookup.Cmd.Parameters.AddWithValue("@Drug_Name", "%" & Lookupstring & "%")

            Try

                MedLookup.Rdr = MedLookup.Cmd.ExecuteReader()

                While MedLookup.Rdr.Read

                    'Add to the combo box
                    Med_Combo.Items.Add(MedLookup.Rdr(1).ToString.Trim & "-" &
                            MedLookup.Rdr(0).ToString.Trim & "-" &
                            MedLookup.Rdr(2).ToString.Trim)
                    ' Rx_NDC gets its entry before Rx_Name, so if the name add fails the combo and
                    ' Rx_NDC still line up for Choose.
                    Rx_NDC.Add(MedLookup.Rdr(1).ToString)
                    Try
                        Rx_Name.Add(MedLookup.Rdr(0).ToString)
                    Catch ex As Exception
                        MsgBox("Too Many Matches found.  List limited to 1000", MsgBoxStyle.Exclamation, "Limit Reached")
                        Exit While
                    End Try

                End While

                If Med_Combo.Items.Count > 0 Then
                    Med_Combo.SelectedIndex = 0

                    Choose_Button.Visible = True
                Else
                    MsgBox("No Matches found", MsgBoxStyle.Information)
                End If
                ' The combo and label are shown even with no matches, while Choose stays hidden in
                ' that case.
                Med_Combo.Visible = True

                Choose_Button.Enabled = True
                Lookup_Label.Visible = True

                MedLookup.Rdr.Close()
            Catch ex As Exception
                Try
                    ' Closing is wrapped because the reader may never have been assigned when
                    ' ExecuteReader itself failed; errors here are not reported.
                    MedLookup.Rdr.Close()
                Catch ex2 As Exception
                End Try
            End Try

            MedLookup.Conn.Close()

        End If
        MedLookup.Dispose()
        NAme_Lookup.Enabled = True

    End Sub

    Private Sub Drug_Name_TextChanged(sender As Object, e As EventArgs) Handles Drug_Name.TextChanged
        Set_buttons()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Choose_Button.Click

        ' SelectedIndex is -1 when nothing is selected, so the dialog stays open rather than
        ' indexing Rx_NDC out of range.
        If Med_Combo.SelectedIndex >= 0 Then
            ' Only the NDC is written back; Drug_Name keeps whatever was typed.
            NDC_Code.Text = Rx_NDC(Med_Combo.SelectedIndex)
            DialogResult = DialogResult.OK
            Me.Close()
        End If


    End Sub
End Class
