''' <summary>
''' Dialog for entering one medication, filled either by looking up an NDC code or a drug name in
''' the NDC table of the drug database. Each lookup clears and refills thirteen parallel lists, one
''' per column, whose index i matches item i of Med_Combo. A single NDC match fills the fields
''' directly. Several matches show the combo, and Choose_Button copies the chosen index into the
''' fields. Every edit to the NDC code, name, description and most detail fields reruns Set_buttons,
''' which enables OK only when the entry is complete. Load resets the form, fills the drug-form list
''' and, if the program got a command-line argument, runs an exact NDC lookup on it.
''' </summary>
Public Class MedInfo
    Private Rx_Name As New List(Of String)
    Private Rx_Description As New List(Of String)
    Private Rx_NDC As New List(Of String)
    Private Rx_Form As New List(Of String)
    Private Rx_Batch As New List(Of String)
    Private Rx_Expiry As New List(Of String)
    Private Rx_Side_Effects As New List(Of String)
    Private Rx_Mfg As New List(Of String)
    Private Rx_Brand As New List(Of String)
    Private Rx_Spc_Process As New List(Of String)
    Private RX_Generic As New List(Of String)
    Private Rx_CSA_Schedule As New List(Of String)
    Private Rx_Imprint As New List(Of String)
    Private Special_Process As String
    Private NDC_Data As Common.Non_SQL.NDCData_Struc

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close lets a ShowDialog caller tell OK apart from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' PURPOSE:    Return schedule number from FDA schedule letter
    ''' OUTPUTS:    Integer based on schedule number.  If nothing found, return 6
    ''' </summary>
    ''' <remarks></remarks>
    Function Return_Schedule(ByVal CSA_Sched As String) As Integer
        ' Exact, case-sensitive string match: "1" through "5" map to 0 through 4, "M" to 5, and
        ' "N" or any other text to 6. For example "3" gives 2, while " 3" or "m" fall to the Else
        ' branch and give 6.
        Select Case CSA_Sched
            Case "1"
                Return 0
            Case "2"
                Return 1
            Case "3"
                Return 2
            Case "4"
                Return 3
            Case "5"
                Return 4
            Case "M"
                Return 5
            Case "N"
                Return 6
            Case Else
                Return 6
        End Select
    End Function

    ''' <summary>
    ''' PURPOSE:    If the format is an NDC number of XXXX-XXXX (where the trailing numbers are optional)
    '''             Offer a list of Medication names and numbers matching entered NDC code, sorted by NDC number.
    '''  INPUTS:     Return_Exact as boolean.  This indicates that only the entry matching the entire NDC code should be returned.
    '''              For example, if the NDC entry is 12345-6789, fill in the fields from the line that exactly matches 12345-6789  
    '''              If false, do NOT look for an exact match; return all records that begin with NDC string
    ''' </summary>
    Private Sub Lookup_NDC_Click(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal Return_Exact As Boolean = False) Handles Lookup_NDC.Click
        ' Build a list
        Dim Common As New Common.SQL_Cls.SQL_Connectors(1)
        ' Counts rows read, so it always ends equal to the number of items added to Med_Combo.
        Dim Drug_Counter As Integer
        ' The combo and every parallel list are emptied together so that row indices restart at 0
        ' and stay aligned with the combo items.
        Med_Combo.Items.Clear()
        Med_Combo.SelectedText = ""
        Rx_Name.Clear()
        Rx_NDC.Clear()
        Rx_Description.Clear()
        Rx_Form.Clear()
        Rx_Batch.Clear()
        Rx_Expiry.Clear()
        Rx_Side_Effects.Clear()
        Rx_Mfg.Clear()
        Rx_Brand.Clear()
        Rx_Spc_Process.Clear()
        RX_Generic.Clear()
        Rx_CSA_Schedule.Clear()
        Rx_Imprint.Clear()
        Drug_Counter = 0
        ' If the connection does not open, no query runs and the fields are left untouched; only
        ' Dispose below still runs.
        If Main_Module.Common.OpenConnection2(Common.Conn, Main_Module.Common.Drug_DataBase, True, False) Then
            Common.Cmd = Common.Conn.CreateCommand
            ' A 9-character entry is a prefix search: "12345-678" becomes the LIKE pattern
            ' "12345-678%" and matches every NDC_NO starting with it, sorted by NDC_NO. The length
            ' test uses the trimmed text, but the parameter uses the text as typed.
            If NDC_Code.Text.Trim.Length = 9 Then
                Common.Cmd.CommandText = "SELECT DRUG_NAME, DRUG_DESC, NDC_NO, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT"
                Common.Cmd.CommandText += " FROM NDC WHERE NDC_NO like @NDC_Prefix ORDER BY NDC_NO"
                Common.Cmd.Parameters.AddWithValue("@NDC_Prefix", NDC_Code.Text & "%")
            Else
                ' Any other length forces exact mode. The row must equal either the first 9
                ' characters or the whole entry. For "12345-67890" that means NDC_NO "12345-678"
                ' or "12345-67890". GROUP BY with MAX(NDC_NO) folds rows whose other columns are
                ' identical into one row carrying the largest NDC.
                Return_Exact = True
                Common.Cmd.CommandText = "SELECT DRUG_NAME, DRUG_DESC, MAX(NDC_NO), DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT"
                Common.Cmd.CommandText += " FROM NDC WHERE NDC_NO = @NDC_Short"
                ' Math.Min keeps Substring from throwing when the text is shorter than 9
                ' characters.
                Common.Cmd.Parameters.AddWithValue("@NDC_Short", NDC_Code.Text.Substring(0, Math.Min(9, NDC_Code.Text.Length)))
                Common.Cmd.CommandText += "  OR NDC_NO = @NDC_Full"
                Common.Cmd.Parameters.AddWithValue("@NDC_Full", NDC_Code.Text)
                Common.Cmd.CommandText += " GROUP BY DRUG_NAME, DRUG_DESC, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT"
                Common.Cmd.CommandText += " ORDER BY NDC_NO"
            End If
            Try
                Common.Rdr = Common.Cmd.ExecuteReader
                While Common.Rdr.Read
                    Drug_Counter += 1
                    ' Combo text is NDC, name and description joined by dashes. Reader columns
                    ' follow the SELECT order: 0 name, 1 description, 2 NDC.
                    Med_Combo.Items.Add(Common.Rdr(2).ToString + "-" + Common.Rdr(0).ToString & "-" & Common.Rdr(1).ToString)
                    Rx_Name.Add(Common.Rdr(0).ToString)
                    ' An empty description falls back to the drug name, so the Drug_Desc check in
                    ' Set_buttons can pass.
                    If Common.Rdr(1).ToString.Length > 0 Then
                        Rx_Description.Add(Common.Rdr(1).ToString)
                    Else
                        Rx_Description.Add(Common.Rdr(0).ToString)
                    End If
                    Rx_NDC.Add(Common.Rdr(2).ToString)
                    Rx_Form.Add(Common.Rdr(3).ToString)
                    Rx_Batch.Add(Common.Rdr(4).ToString)
                    Rx_Expiry.Add(Common.Rdr(5).ToString)
                    Rx_Side_Effects.Add(Common.Rdr(6).ToString)
                    Rx_Mfg.Add(Common.Rdr(7).ToString)
                    Rx_Brand.Add(Common.Rdr(8).ToString)
                    Rx_Spc_Process.Add(Common.Rdr(9).ToString)
                    RX_Generic.Add(Common.Rdr(10).ToString)
                    Rx_CSA_Schedule.Add(Common.Rdr(11).ToString)
                    Rx_Imprint.Add(Common.Rdr(12).ToString)
                    ' In exact mode, a row whose NDC equals the typed text fills the fields from
                    ' the entry just added, at Count - 1. Drug_Form is not set here. Each Text
                    ' assignment raises TextChanged and reruns Set_buttons.
                    If Return_Exact And NDC_Code.Text = Common.Rdr(2).ToString Then
                        ' If looking for an exact NDC, pre-populate the values based on the entry matching the criteria
                        Dim Rec_Found As Integer = Rx_Name.Count - 1
                        Drug_Name.Text = Rx_Name.Item(Rec_Found)
                        Drug_Desc.Text = Rx_Description.Item(Rec_Found)
                        NDC_Code.Text = Rx_NDC.Item(Rec_Found)
                        Drug_Form.Text = Rx_Form.Item(Rec_Found)
                        Drug_Batch.Text = Rx_Batch.Item(Rec_Found)
                        Drug_Expiry.Text = Rx_Expiry.Item(Rec_Found)
                        Drug_Brand.Text = Rx_Brand.Item(Rec_Found)
                        Drug_Side_effects.Text = Rx_Side_Effects.Item(Rec_Found)
                        Drug_Mfg.Text = Rx_Mfg.Item(Rec_Found)
                        Drug_Generic.Text = RX_Generic.Item(Rec_Found)
                        Drug_Imprint.Text = Rx_Imprint.Item(Rec_Found)
                    End If
                End While
                ' The reader is closed before the connection is closed below.
                Common.Rdr.Close()
                ' If only one record was found, show the values read
                If Med_Combo.Items.Count = 1 Then
                    Drug_Name.Text = Rx_Name.Item(0)
                    Drug_Desc.Text = Rx_Description.Item(0)
                    NDC_Code.Text = Rx_NDC.Item(0)
                    Drug_Form.Text = Rx_Form.Item(0)
                    Drug_Batch.Text = Rx_Batch.Item(0)
                    Drug_Expiry.Text = Rx_Expiry.Item(0)
                    Drug_Brand.Text = Rx_Brand.Item(0)
                    Drug_Side_effects.Text = Rx_Side_Effects.Item(0)
                    Drug_Mfg.Text = Rx_Mfg.Item(0)
                    Drug_Generic.Text = RX_Generic.Item(0)
                    Drug_Imprint.Text = Rx_Imprint.Item(0)
                    Choose_Button.Enabled = False
                    Choose_Button.Visible = False
                    Med_Combo.Visible = False
                    Lookup_Label.Visible = False
                ElseIf Med_Combo.Items.Count > 1 Then
                    Med_Combo.SelectedIndex = 0
                    Choose_Button.Enabled = True
                    Choose_Button.Visible = True
                    Med_Combo.Visible = True
                    Lookup_Label.Visible = True
                End If
                ' No rows: every text field is cleared, including NDC_Code. Through Set_buttons
                ' this disables Lookup_NDC and OK. Drug_Form keeps its selection.
                If Drug_Counter = 0 Then
                    MsgBox("No Medication matches your criteria", MsgBoxStyle.Exclamation, "Lookup Error")
                    NDC_Code.Text = ""
                    Drug_Desc.Text = ""
                    Drug_Name.Text = ""
                    Drug_Batch.Text = ""
                    Drug_Expiry.Text = ""
                    Drug_Side_effects.Text = ""
                    Drug_Brand.Text = ""
                    Drug_Mfg.Text = ""
                    Drug_Generic.Text = ""
                    Drug_Imprint.Text = ""
                End If
            Catch ex As System.Data.SQLite.SQLiteException
                Try
                    Common.Rdr.Close()
                Catch ex2 As Exception
                End Try
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Lookup Error")
            End Try
            Common.Conn.Close()
        End If
        ' Runs whether or not the connection opened.
        Common.Dispose()
    End Sub

    Private Sub NDC_Code_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NDC_Code.TextChanged
        ' Any NDC edit rechecks which buttons are usable.
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Disables both lookup buttons, hides the chooser and clears every text field. Drug_Form's
    ''' list and selection are left as they are.
    ''' </summary>
    Public Sub Reset_Buttons()
        Lookup_NDC.Enabled = False
        NAme_Lookup.Enabled = False
        Choose_Button.Visible = False
        Med_Combo.Visible = False
        Lookup_Label.Visible = False
        NDC_Code.Text = ""
        Drug_Desc.Text = ""
        Drug_Name.Text = ""
        Drug_Batch.Text = ""
        Drug_Expiry.Text = ""
        Drug_Side_effects.Text = ""
        Drug_Mfg.Text = ""
        Drug_Brand.Text = ""
        Drug_Generic.Text = ""
        Drug_Imprint.Text = ""
    End Sub

    Private Sub Dialog4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset first, then rebuild the form list from the configured drug forms, upper-cased and
        ' trimmed so that Choose_Button's case-insensitive match lines up. Setting SelectedIndex
        ' to 0 requires the configured list to hold at least one form.
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        Reset_Buttons()
        ' Add the drug form list
        Drug_Form.Items.Clear()
        For X As Integer = 0 To Main_Module.Config.Common.Drug_Forms.Count - 1
            Drug_Form.Items.Add(Main_Module.Config.Common.Drug_Forms.Item(X).Form.ToString.ToUpper.Trim)
        Next X
        Drug_Form.SelectedIndex = 0

        ' If any startup parameters were sent to this program (as an NDC number), pass the info onto the lookup function 
        If My.Application.CommandLineArgs.Count >= 1 Then
            NDC_Code.Text = My.Application.CommandLineArgs(0)
            Lookup_NDC_Click(Me, Nothing, True)
        End If
        ' Runs last so that button states reflect whatever the command-line lookup filled in.
        Set_buttons()
    End Sub
    ''' <summary>
    ''' OK ends enabled only if the NDC length is 9 to 11, the trimmed name and description are
    ''' non-empty, and a drug form is selected. For example, NDC "12345-678" with a blank name
    ''' enables Lookup_NDC, colours the name LightCoral and disables OK. Name lookup needs only a
    ''' non-empty, untrimmed name.
    ''' </summary>
    Private Sub Set_buttons()
        OK_Button.Enabled = True
        If Drug_Name.Text.Length > 0 Then
            NAme_Lookup.Enabled = True
        Else
            NAme_Lookup.Enabled = False
        End If
        ' If NDC code length is 9 - 11, enable the NDC button to allow the lookup
        If NDC_Code.Text.Length >= 9 And NDC_Code.Text.Length <= 11 Then
            Lookup_NDC.Enabled = True
            If Drug_Name.Text.Trim.Length = 0 Then
                Drug_Name.BackColor = Color.LightCoral
                OK_Button.Enabled = False
            Else
                Drug_Name.BackColor = Color.White
            End If
            If Drug_Desc.Text.Trim.Length = 0 Then
                Drug_Desc.BackColor = Color.LightCoral
                OK_Button.Enabled = False
            Else
                Drug_Desc.BackColor = Color.White
            End If
        Else
            Lookup_NDC.Enabled = False
            OK_Button.Enabled = False
        End If
        If Drug_Form.SelectedIndex = -1 Then
            OK_Button.Enabled = False
        End If
        ' Truncation runs after the checks above. The assignment raises TextChanged, which
        ' re-enters this method once with an 11-character code and recomputes the buttons. That
        ' second pass stops, because the length is no longer over 11.
        If NDC_Code.Text.Length > 11 Then
            NDC_Code.Text = NDC_Code.Text.Substring(0, 11)
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive substring search: "asp" becomes the pattern "%ASP%" against
    ''' UPPER(DRUG_NAME), with no ORDER BY. The SELECT order differs from the NDC lookup: 1 is NDC,
    ''' 2 is description, 7 is brand, 8 is manufacturer.
    ''' </summary>
    Private Sub Name_Lookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NAme_Lookup.Click
        Dim Search_Txt As String
        Dim Common As New Common.SQL_Cls.SQL_Connectors(1)
        ' Disabled while the query runs and enabled again at the end, whatever the outcome.
        NAme_Lookup.Enabled = False
        Med_Combo.Items.Clear()
        Med_Combo.SelectedText = ""
        Rx_Name.Clear()
        Rx_NDC.Clear()
        Rx_Description.Clear()
        Rx_Form.Clear()
        Rx_Batch.Clear()
        Rx_Expiry.Clear()
        Rx_Side_Effects.Clear()
        Rx_Mfg.Clear()
        Rx_Brand.Clear()
        RX_Generic.Clear()
        Rx_Spc_Process.Clear()
        Rx_CSA_Schedule.Clear()
        Rx_Imprint.Clear()

        If Main_Module.Common.OpenConnection2(Common.Conn, Main_Module.Common.Drug_DataBase, True, False) Then
            Common.Cmd = Common.Conn.CreateCommand
            Search_Txt = Drug_Name.Text.Trim.ToUpper
            Common.Cmd.CommandText = "SELECT DRUG_NAME, NDC_NO, DRUG_DESC, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, BRAND_NAME, DRUG_MFG, SPC_PROCESS, GENERIC_NAME, CSA_SCHEDULE, IMPRINT"
            Common.Cmd.CommandText += " FROM NDC WHERE UPPER(DRUG_NAME) LIKE @Search_Txt"
            Common.Cmd.Parameters.AddWithValue("@Search_Txt", "%" & Search_Txt & "%")
            Try
                Common.Rdr = Common.Cmd.ExecuteReader
                While Common.Rdr.Read
                    Med_Combo.Items.Add(Common.Rdr(1).ToString.Trim + "-" + Common.Rdr(0).ToString.Trim & "-" & Common.Rdr(2).ToString.Trim)
                    Rx_NDC.Add(Common.Rdr(1).ToString)
                    Rx_Form.Add(Common.Rdr(3).ToString)
                    Rx_Batch.Add(Common.Rdr(4).ToString)
                    Rx_Expiry.Add(Common.Rdr(5).ToString)
                    Rx_Side_Effects.Add(Common.Rdr(6).ToString)
                    Rx_Brand.Add(Common.Rdr(7).ToString)
                    Rx_Mfg.Add(Common.Rdr(8).ToString)
                    Rx_Spc_Process.Add(Common.Rdr(9).ToString)
                    RX_Generic.Add(Common.Rdr(10).ToString)
                    Rx_CSA_Schedule.Add(Common.Rdr(11).ToString)
                    Rx_Imprint.Add(Common.Rdr(12).ToString)
                    ' An exception while adding the name or description shows the limit message
                    ' and stops reading. Rows already read stay in the combo.
                    Try
                        Rx_Name.Add(Common.Rdr(0).ToString)
                        ' A blank description, even after trimming, falls back to the name, as in
                        ' the NDC lookup.
                        If Common.Rdr(2).ToString.Trim.Length = 0 Then
                            Rx_Description.Add(Common.Rdr(0).ToString)
                        Else
                            Rx_Description.Add(Common.Rdr(2).ToString)
                        End If
                    Catch ex As Exception
                        MsgBox("Too Many Matches found.  List limited to 1000", MsgBoxStyle.Exclamation, "Limit Reached")
                        Exit While
                    End Try
                End While
                ' The first match is preselected. The combo, its label and an enabled
                ' Choose_Button are shown even when nothing matched.
                If Med_Combo.Items.Count > 0 Then
                    Med_Combo.SelectedIndex = 0
                    Choose_Button.Visible = True
                Else
                    MsgBox("No Matches found", MsgBoxStyle.Information)
                End If
                Med_Combo.Visible = True
                Choose_Button.Enabled = True
                Lookup_Label.Visible = True
                Common.Rdr.Close()
            Catch ex As System.Data.SQLite.SQLiteException
                Try
                    Common.Rdr.Close()
                Catch ex2 As Exception
                End Try
            End Try
            Common.Conn.Close()
        End If
        Common.Dispose()
        NAme_Lookup.Enabled = True
    End Sub

    ''' <summary>
    ''' Edits to the name and these detail fields all rerun the enable rules. Drug_Desc has its own
    ''' handler below.
    ''' </summary>
    Private Sub Drug_Name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drug_Name.TextChanged, _
    Drug_Batch.TextChanged, Drug_Brand.TextChanged, Drug_Expiry.TextChanged, Drug_Mfg.TextChanged, Drug_Side_effects.TextChanged
        Set_buttons()
    End Sub

    ''' <summary>
    ''' Copies the selected index from each parallel list into the fields. Each assignment reruns
    ''' Set_buttons through TextChanged. A SelectedIndex of -1, meaning nothing chosen, does
    ''' nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Choose_Button.Click
        Dim X As Integer
        If Me.Med_Combo.SelectedIndex >= 0 Then
            ' Bring in all values displayed in the combo box
            Me.Drug_Name.Text = Rx_Name.Item(Me.Med_Combo.SelectedIndex)
            Me.Drug_Desc.Text = Rx_Description.Item(Me.Med_Combo.SelectedIndex)
            Me.NDC_Code.Text = Rx_NDC.Item(Me.Med_Combo.SelectedIndex)
            Me.Drug_Batch.Text = Rx_Batch.Item(Me.Med_Combo.SelectedIndex)
            Me.Drug_Expiry.Text = Rx_Expiry.Item(Me.Med_Combo.SelectedIndex)
            Drug_Side_effects.Text = Rx_Side_Effects.Item(Me.Med_Combo.SelectedIndex)
            Drug_Brand.Text = Rx_Brand.Item(Me.Med_Combo.SelectedIndex)
            Drug_Generic.Text = RX_Generic.Item(Me.Med_Combo.SelectedIndex)
            Drug_Mfg.Text = Rx_Mfg.Item(Me.Med_Combo.SelectedIndex)
            Drug_Imprint.Text = Rx_Imprint.Item(Me.Med_Combo.SelectedIndex)
            ' Loop to find the appropriate drug form.  If not found, keep the first entry
            Drug_Form.SelectedIndex = 0
            For X = 0 To Drug_Form.Items.Count - 1
                ' Case-insensitive match, so a stored form "tablet" selects the list item
                ' "TABLET". With no match, the earlier reset to index 0 stands.
                If Rx_Form.Item(Me.Med_Combo.SelectedIndex).ToUpper = Drug_Form.Items.Item(X).ToString.ToUpper Then
                    Drug_Form.SelectedIndex = X
                    Exit For
                End If
            Next X
            ' Ensure combo box is not selectable
            Med_Combo.Items.Clear()
            Med_Combo.SelectedValue = ""
            Choose_Button.Visible = False
            Med_Combo.Visible = False
            Lookup_Label.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Description edits also affect OK, because Set_buttons requires a non-blank description.
    ''' </summary>
    Private Sub Drug_Desc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drug_Desc.TextChanged
        Set_buttons()
    End Sub

End Class
