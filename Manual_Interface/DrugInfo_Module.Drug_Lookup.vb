' Looks up drugs for the DrugInfo form and writes batch and expiry data back to the NDC table in
' the drug database. A lookup by NDC code or by name clears a set of parallel lists (Rx_Name,
' Rx_NDC, RxBatch and the rest) and the Med_Combo items, then appends one entry to each per
' returned row in the same order. Choose_Button_Click later reads every list at the combo's
' selected index, so the combo items and all lists must stay aligned row for row.
' Update_Batch_Expiry saves batch and expiry, inserting a manual row when the code is not yet
' stored. The change handlers call Remove_Handlers and then Set_Intake_Times_buttons or
' Set_Text_buttons.
Imports Common
Imports Common.Non_SQL

Partial Module DrugInfo_Module

    ''' <summary>
    ''' Saves the form's batch and expiry for NDCNO with an UPDATE first. Only when that touches
    ''' zero rows does it INSERT a new row built from the form's drug fields. An 11-character code
    ''' also gets a second row keyed by its first nine characters. Errors are shown in a message box
    ''' and never rethrown.
    ''' </summary>
    Public Sub Update_Batch_Expiry(ByVal NDCNO As String)

        Dim LocalConn As New SQL_Cls.SQL_Connectors(SQL_Cls.Constants.SQL)

        If Common.OpenConnection2(LocalConn.Conn, Common.Drug_DataBase, True, False) Then
            LocalConn.Cmd = LocalConn.Conn.CreateCommand
            ' Batch and expiry are stored trimmed but with their case kept here, unlike the insert
            ' path below, which upper-cases them.
            LocalConn.Cmd.CommandText = "UPDATE NDC SET DRUG_BATCH  = @BATCH, "
            LocalConn.Cmd.CommandText &= "              DRUG_EXPIRY = @EXPIRY "
            LocalConn.Cmd.CommandText &= "WHERE NDC_NO = @NDC_NO"
            LocalConn.Cmd.Parameters.AddWithValue("@BATCH", DrugInfo.Rx_Batch.Text.Trim)
            LocalConn.Cmd.Parameters.AddWithValue("@EXPIRY", DrugInfo.Rx_Expiry.Text.Trim)
            LocalConn.Cmd.Parameters.AddWithValue("@NDC_NO", NDCNO)
            Try
                ' ExecuteNonQuery returns the affected row count. Zero means no row has this
                ' NDC_NO, so the same command object is reused for the insert, keeping @NDC_NO and
                ' adding further parameters.
                If LocalConn.Cmd.ExecuteNonQuery() = 0 Then

                    LocalConn.Cmd.Parameters.AddWithValue("@UP_BATCH", DrugInfo.Rx_Batch.Text.ToUpper.Trim)
                    LocalConn.Cmd.Parameters.AddWithValue("@UP_EXPIRY", DrugInfo.Rx_Expiry.Text.ToUpper.Trim)
                    LocalConn.Cmd.Parameters.AddWithValue("@DRUG_NAME", DrugInfo.Drug_Name.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@DRUG_DESC", DrugInfo.Drug_Desc.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@DRUG_MFG", DrugInfo.Drug_Mfg.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@GENERIC_NAME", DrugInfo.Generic_Name.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@BRAND_NAME", DrugInfo.Brand_Name.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@DRUG_FORM", DrugInfo.Drug_Form_List.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@IMPRINT", DrugInfo.Drug_Imprint.Text)
                    LocalConn.Cmd.Parameters.AddWithValue("@SIDE_EFFECTS", DrugInfo.Side_effects.Text)

                    LocalConn.Cmd.CommandText = "INSERT INTO NDC (NDC_NO, DRUG_BATCH, DRUG_EXPIRY, LAST_UPDT, SOURCE, DRUG_NAME, DRUG_DESC, DRUG_MFG, GENERIC_NAME, BRAND_NAME, DRUG_FORM, IMPRINT, SIDE_EFFECTS ) VALUES ("
                    LocalConn.Cmd.CommandText &= "@NDC_NO,@UP_BATCH,@UP_EXPIRY,'"
                    ' LAST_UPDT is written into the SQL text as a local timestamp with hundredths
                    ' of a second. SOURCE is fixed to 'M' for rows created from this form.
                    LocalConn.Cmd.CommandText &= Format(Now(), "yyyy-MM-dd HH:mm:ss.ff") & "','M',"
                    LocalConn.Cmd.CommandText &= "@DRUG_NAME,"
                    LocalConn.Cmd.CommandText &= "@DRUG_DESC,"
                    LocalConn.Cmd.CommandText &= "@DRUG_MFG,"
                    LocalConn.Cmd.CommandText &= "@GENERIC_NAME,"
                    LocalConn.Cmd.CommandText &= "@BRAND_NAME,"
                    LocalConn.Cmd.CommandText &= "@DRUG_FORM,"
                    LocalConn.Cmd.CommandText &= "@IMPRINT,"
                    LocalConn.Cmd.CommandText &= "@SIDE_EFFECTS)"

                    ' A failed first insert is only reported, so the 9-digit insert below is still
                    ' attempted.
                    Try
                        LocalConn.Cmd.ExecuteNonQuery()
                    Catch Ex As Exception
                        MsgBox(Ex.Message.ToString)
                    End Try

                    'add the 9 digit NDC if it is 11 digits
                    If NDCNO.Trim.Length = 11 Then
                        ' The nine-character key is taken from the untrimmed NDCNO. For example,
                        ' "12345678901" gives "123456789", which shares every other value with the
                        ' 11-digit row.
                        LocalConn.Cmd.Parameters.AddWithValue("@NDC_NO9", NDCNO.Substring(0, 9))
                        LocalConn.Cmd.CommandText = "INSERT INTO NDC (NDC_NO, DRUG_BATCH, DRUG_EXPIRY, LAST_UPDT, SOURCE, DRUG_NAME, DRUG_DESC, DRUG_MFG, GENERIC_NAME, BRAND_NAME, DRUG_FORM, IMPRINT, SIDE_EFFECTS ) VALUES ("
                        LocalConn.Cmd.CommandText &= "@NDC_NO9,@UP_BATCH,@UP_EXPIRY,'"
                        ' This second timestamp has no fractional seconds, unlike the first
                        ' insert.
                        LocalConn.Cmd.CommandText &= Format(Now(), "yyyy-MM-dd HH:mm:ss") & "','M',"
                        LocalConn.Cmd.CommandText &= "@DRUG_NAME,"
                        LocalConn.Cmd.CommandText &= "@DRUG_DESC,"
                        LocalConn.Cmd.CommandText &= "@DRUG_MFG,"
                        LocalConn.Cmd.CommandText &= "@GENERIC_NAME,"
                        LocalConn.Cmd.CommandText &= "@BRAND_NAME,"
                        LocalConn.Cmd.CommandText &= "@DRUG_FORM,"
                        LocalConn.Cmd.CommandText &= "@IMPRINT,"
                        LocalConn.Cmd.CommandText &= "@SIDE_EFFECTS)"
                        Try
                            LocalConn.Cmd.ExecuteNonQuery()
                        Catch Ex As Exception
                            MsgBox(Ex.Message.ToString)
                        End Try

                    End If
                End If

            Catch Ex As Exception
                MsgBox(Ex.Message.ToString)
            End Try

            ' The connection is closed only when OpenConnection2 succeeded, but the connector is
            ' disposed in every case.
            LocalConn.Conn.Close()
        End If
        LocalConn.Dispose()
        ' DialogResult is set to OK whether the update or inserts succeeded or failed.
        DrugInfo.DialogResult = DialogResult.OK

    End Sub


    ''' <summary>
    ''' Fills Med_Combo and the parallel lists with active NDC rows matching the code typed in
    ''' NDC_COde. When there are matches, it shows the chooser and preselects the best entry.
    ''' </summary>
    Private Sub Lookup_NDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim LocalConn As New SQL_Cls.SQL_Connectors(SQL_Cls.Constants.SQL)
        Dim I As Integer
        Dim NDCNbr As String
        Dim Lookup_Failed As Boolean = False

        I = 0

        ' Every parallel list is cleared together with the combo, so index N in each list refers
        ' to combo item N.
        DrugInfo.Med_Combo.Items.Clear()
        DrugInfo.Med_Combo.SelectedText = ""
        Rx_Name.Clear()
        Rx_Form.Clear()
        Rx_NDC.Clear()
        Rx_Description.Clear()
        RxBatch.Clear()
        RxExpiry.Clear()
        Rx_Side_Effects.Clear()
        Rx_Mfg.Clear()
        RxGeneric.Clear()
        RX_Brand.Clear()
        Rx_Spc_Process.Clear()
        RX_Imprint.Clear()
        RX_Caution.Clear()
        NDCNbr = DrugInfo.NDC_COde.Text

        If Common.OpenConnection2(LocalConn.Conn, Common.Drug_DataBase, True, False) Then
            LocalConn.Cmd = LocalConn.Conn.CreateCommand
            LocalConn.Cmd.CommandText = "SELECT DRUG_NAME, DRUG_DESC, NDC_NO, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, GENERIC_NAME, SPC_PROCESS, IMPRINT, CAUTION, MATCH11 "
            LocalConn.Cmd.CommandText &= "FROM NDC "
            ' A 9- or 11-character code is matched by its first nine characters against stored 9-
            ' or 11-character codes. For example, "12345678901" becomes the pattern "123456789%",
            ' which finds both "123456789" and "12345678901".
            If NDCNbr.Trim.Length = 9 Or NDCNbr.Trim.Length = 11 Then
                LocalConn.Cmd.CommandText &= "WHERE NDC_NO like @NDC_LIKE AND (LENGTH(NDC_NO) = 9 OR LENGTH(NDC_NO) = 11) "
                LocalConn.Cmd.Parameters.AddWithValue("@NDC_LIKE", NDCNbr.Trim.Substring(0, 9) & "%")

            Else
                ' Any other length must match exactly, or match once left-padded with zeros to
                ' nine characters. For example, "1234567" also matches "001234567".
                LocalConn.Cmd.CommandText &= "WHERE (NDC_NO = @NDC_NO"
                LocalConn.Cmd.CommandText &= "   OR NDC_NO = @NDC_PAD)"
                LocalConn.Cmd.Parameters.AddWithValue("@NDC_NO", NDCNbr)
                LocalConn.Cmd.Parameters.AddWithValue("@NDC_PAD", NDCNbr.PadLeft(9, "0"c))
            End If
            ' Rows flagged ACTIVE = 'F' are excluded from both query shapes.
            LocalConn.Cmd.CommandText &= " AND ACTIVE <> 'F'"
            LocalConn.Cmd.CommandText &= " ORDER BY NDC_NO"
            Try
                LocalConn.Rdr = LocalConn.Cmd.ExecuteReader
                While LocalConn.Rdr.Read()
                    ' Combo text is "NDC-Name-Description", so each item starts with its NDC. The
                    ' selection loop below relies on that.
                    DrugInfo.Med_Combo.Items.Add(LocalConn.Rdr(2).ToString & "-" & LocalConn.Rdr(0).ToString & "-" & LocalConn.Rdr(1).ToString)
                    Rx_Name.Add(LocalConn.Rdr(0).ToString)
                    ' An empty description falls back to the drug name, so the form's description
                    ' field is never set blank from a named row.
                    If LocalConn.Rdr(1).ToString.Length > 0 Then
                        Rx_Description.Add(LocalConn.Rdr(1).ToString)
                    Else
                        Rx_Description.Add(LocalConn.Rdr(0).ToString)
                    End If
                    Rx_NDC.Add(LocalConn.Rdr(2).ToString)
                    Rx_Form.Add(LocalConn.Rdr(3).ToString)
                    RxBatch.Add(LocalConn.Rdr(4).ToString)
                    RxExpiry.Add(LocalConn.Rdr(5).ToString)
                    Rx_Side_Effects.Add(LocalConn.Rdr(6).ToString)
                    Rx_Mfg.Add(LocalConn.Rdr(7).ToString)
                    RX_Brand.Add(LocalConn.Rdr(8).ToString)
                    RxGeneric.Add(LocalConn.Rdr(9).ToString)
                    Rx_Spc_Process.Add(LocalConn.Rdr(10).ToString)
                    RX_Imprint.Add(LocalConn.Rdr(11).ToString)
                    RX_Caution.Add(LocalConn.Rdr(12).ToString)
                    I += 1
                    DrugInfo.Choose_Button.Enabled = True
                    DrugInfo.Choose_Button.Visible = True
                    DrugInfo.Med_Combo.Visible = True

                End While
                LocalConn.Rdr.Close()

            Catch Ex As Exception
                ' This flag stops the "No Active Match" message from also appearing after a query
                ' error.
                Lookup_Failed = True
                MsgBox(Ex.Message.ToString)
                Try
                    ' The reader may never have been assigned if ExecuteReader threw, so closing
                    ' it is guarded separately.
                    LocalConn.Rdr.Close()
                Catch
                End Try
            End Try
            DrugInfo.Med_Combo.SelectedIndex = -1
            If DrugInfo.Med_Combo.Items.Count > 0 Then
                ' The first item whose text starts with the typed code is preferred. For example,
                ' typing "12345678901" with items "123456789-..." and "12345678901-..." selects
                ' the second. Typing "123456789" selects whichever of them comes first.
                For X As Integer = 0 To DrugInfo.Med_Combo.Items.Count - 1
                    If DrugInfo.Med_Combo.Items.Item(X).ToString.StartsWith(NDCNbr) Then
                        DrugInfo.Med_Combo.SelectedIndex = X
                        Exit For
                    End If
                Next
                ' If no item starts with the typed code, such as a padded match, the first row is
                ' selected.
                If DrugInfo.Med_Combo.SelectedIndex = -1 Then DrugInfo.Med_Combo.SelectedIndex = 0
            ElseIf Not Lookup_Failed Then
                MsgBox("No Active Match for NDC")
            End If
            LocalConn.Conn.Close()

        End If
        LocalConn.Dispose()
    End Sub
    ''' <summary>
    ''' Searches active NDC rows whose DRUG_NAME contains the typed name and fills the same parallel
    ''' lists and combo as the NDC lookup. The button is disabled during the search and re-enabled
    ''' at the end, even when the connection fails.
    ''' </summary>
    Private Sub Name_Lookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim LocalConn As New SQL_Cls.SQL_Connectors(SQL_Cls.Constants.SQL)
        Dim Drug_Name As String

        DrugInfo.NAme_Lookup.Enabled = False
        DrugInfo.Med_Combo.Items.Clear()
        DrugInfo.Med_Combo.SelectedText = ""
        Rx_Form.Clear()
        Rx_Name.Clear()
        Rx_NDC.Clear()
        Rx_Description.Clear()
        RxBatch.Clear()
        RxExpiry.Clear()
        Rx_Side_Effects.Clear()
        Rx_Mfg.Clear()
        RX_Brand.Clear()
        RxGeneric.Clear()
        RX_Imprint.Clear()
        RX_Caution.Clear()
        Rx_Spc_Process.Clear()

        If Common.OpenConnection2(LocalConn.Conn, Common.Drug_DataBase, True, False) Then
            LocalConn.Cmd = LocalConn.Conn.CreateCommand
            ' The name is trimmed and upper-cased, then wrapped in % wildcards. "aspirin"
            ' therefore becomes "%ASPIRIN%".
            Drug_Name = DrugInfo.Drug_Name.Text.Trim.ToUpper
            ' The column order differs from the NDC lookup: NDC_NO is column 1 and DRUG_DESC is
            ' column 2. The Rdr indexes below follow this order.
            LocalConn.Cmd.CommandText = "SELECT DRUG_NAME, NDC_NO, DRUG_DESC, DRUG_FORM, DRUG_BATCH, DRUG_EXPIRY, SIDE_EFFECTS, DRUG_MFG, BRAND_NAME, GENERIC_NAME, SPC_PROCESS, IMPRINT, CAUTION FROM NDC WHERE DRUG_NAME LIKE @DRUG_NAME AND ACTIVE <> 'F' ORDER BY NDC_NO"
            LocalConn.Cmd.Parameters.AddWithValue("@DRUG_NAME", "%" & Drug_Name & "%")
            Try
                LocalConn.Rdr = LocalConn.Cmd.ExecuteReader
                While LocalConn.Rdr.Read()
                    DrugInfo.Med_Combo.Items.Add(LocalConn.Rdr(1).ToString.Trim & "-" & LocalConn.Rdr(0).ToString.Trim & "-" & LocalConn.Rdr(2).ToString.Trim)
                    Rx_NDC.Add(LocalConn.Rdr(1).ToString)
                    Rx_Form.Add(LocalConn.Rdr(3).ToString)
                    RxBatch.Add(LocalConn.Rdr(4).ToString)
                    RxExpiry.Add(LocalConn.Rdr(5).ToString)
                    Rx_Side_Effects.Add(LocalConn.Rdr(6).ToString)
                    Rx_Mfg.Add(LocalConn.Rdr(7).ToString)
                    RX_Brand.Add(LocalConn.Rdr(8).ToString)
                    RxGeneric.Add(LocalConn.Rdr(9).ToString)
                    Rx_Spc_Process.Add(LocalConn.Rdr(10).ToString)
                    RX_Imprint.Add(LocalConn.Rdr(11).ToString)
                    RX_Caution.Add(LocalConn.Rdr(12).ToString)
                    ' Any exception while adding the name or description ends the read with the
                    ' "Limit Reached" message. By that point the other lists have already received
                    ' this row.
                    Try
                        Rx_Name.Add(LocalConn.Rdr(0).ToString)
                        ' A description that is blank after trimming falls back to the name. The
                        ' NDC lookup does not trim before its check.
                        If LocalConn.Rdr(2).ToString.Trim.Length = 0 Then
                            Rx_Description.Add(LocalConn.Rdr(0).ToString)
                        Else
                            Rx_Description.Add(LocalConn.Rdr(2).ToString)
                        End If
                    Catch
                        MsgBox("Too Many Matches found.  List limited to 1000", MsgBoxStyle.Exclamation, "Limit Reached")
                        Exit While
                    End Try

                End While
                LocalConn.Rdr.Close()
                ' The first match is always preselected here. There is no preference for an exact
                ' match.
                If DrugInfo.Med_Combo.Items.Count > 0 Then
                    DrugInfo.Med_Combo.SelectedIndex = 0
                    DrugInfo.Choose_Button.Visible = True
                    DrugInfo.Med_Combo.Visible = True
                    DrugInfo.Choose_Button.Enabled = True
                Else
                    MsgBox("No Active NDC's found that match your criteria")
                End If
            Catch Ex As Exception
                MsgBox(Ex.Message.ToString)
                Try
                    LocalConn.Rdr.Close()
                Catch
                End Try
            End Try
            LocalConn.Conn.Close()
        End If
        LocalConn.Dispose()
        DrugInfo.NAme_Lookup.Enabled = True
    End Sub
    ''' <summary>
    ''' Refreshes the intake-time buttons whenever an intake time changes.
    ''' </summary>
    Private Sub Drug_Intake_Time_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Remove_Handlers()

        Set_Intake_Times_buttons()

    End Sub
    ''' <summary>
    ''' Writes the edited text into the per-intake list slot at Cur_Intake_No. The sending control's
    ''' name, compared in upper case, picks the list. Each list must already hold an entry at
    ''' Cur_Intake_No, or RemoveAt throws.
    ''' </summary>
    Private Sub Drug_Other_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Remove_Handlers()
        If sender.name.ToString.ToUpper = "INSTRUCTIONS" Then
            ' RemoveAt followed by Insert at the same index replaces the entry in place and keeps
            ' the list length unchanged.
            Instruction_List.RemoveAt(Cur_Intake_No)
            Instruction_List.Insert(Cur_Intake_No, DrugInfo.Instructions.Text)
        ElseIf sender.name.ToString.ToUpper = "FL_INSTR" Then
            Lng_Instruction_List.RemoveAt(Cur_Intake_No)
            Lng_Instruction_List.Insert(Cur_Intake_No, DrugInfo.FL_Instr.Text)
        ElseIf sender.name.ToString.ToUpper = "SPC_PROCESS" Then
            SPC_Process_List.RemoveAt(Cur_Intake_No)
            ' Special processing is stored as the abbreviation returned by
            ' Return_SPC_Process_Abbrev, not as the displayed text.
            SPC_Process_List.Insert(Cur_Intake_No, Return_SPC_Process_Abbrev(DrugInfo.Spc_Process.Text))
        End If
        Set_Text_buttons()

    End Sub
    ''' <summary>
    ''' Copies the chosen lookup row onto the form. Each parallel list is read at the combo's
    ''' selected index, so this depends on the lists being filled in the same order as the combo
    ''' items. It then hides the chooser and refreshes the intake buttons.
    ''' </summary>
    Private Sub Choose_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Selected_Index As Integer
        Selected_Index = DrugInfo.Med_Combo.SelectedIndex
        If DrugInfo.Med_Combo.SelectedText.Length >= 0 Then
            If Rx_Name.Count > 0 Then
                DrugInfo.Drug_Name.Text = Rx_Name.Item(Selected_Index)
                ' A Text assignment in code is not limited by a TextBox's MaxLength, so long names
                ' are cut to MaxLength here explicitly.
                If DrugInfo.Drug_Name.TextLength > DrugInfo.Drug_Name.MaxLength Then DrugInfo.Drug_Name.Text = DrugInfo.Drug_Name.Text.Substring(0, DrugInfo.Drug_Name.MaxLength)
            End If
            If Rx_Description.Count > 0 Then
                DrugInfo.Drug_Desc.Text = Rx_Description.Item(Selected_Index)
            End If
            If Rx_NDC.Count > 0 Then

                DrugInfo.NDC_COde.Text = Rx_NDC.Item(Selected_Index)
                If Config.Common.Use_Pill_Photos Then
                    Dim Temp_Image As Image
                    ' The pill image is cloned so the PictureBox holds its own copy. The Tag
                    ' records whether a real photo ("MANUAL") or the placeholder ("NO_IMAGE") is
                    ' shown.
                    Temp_Image = Common.Find_Pill_Image(-1, DrugInfo.NDC_COde.Text)
                    DrugInfo.Med_Photo.Visible = True
                    If Temp_Image IsNot Nothing Then
                        DrugInfo.Med_Photo.Image = CType(Temp_Image.Clone, Image)
                        DrugInfo.Med_Photo.Tag = "MANUAL"
                    Else
                        DrugInfo.Med_Photo.Image = CType(My.Resources.No_image, Image)
                        DrugInfo.Med_Photo.Tag = "NO_IMAGE"
                    End If
                End If
            End If
            If RxBatch.Count > 0 Then
                DrugInfo.Rx_Batch.Text = RxBatch.Item(Selected_Index)
            End If
            If RxExpiry.Count > 0 Then
                DrugInfo.Rx_Expiry.Text = RxExpiry.Item(Selected_Index)
            End If
            If Rx_Side_Effects.Count > 0 Then
                DrugInfo.Side_effects.Text = Rx_Side_Effects.Item(Selected_Index)
            End If
            If Rx_Mfg.Count > 0 Then
                DrugInfo.Drug_Mfg.Text = Rx_Mfg.Item(Selected_Index)
            End If
            If RX_Brand.Count > 0 Then
                DrugInfo.Brand_Name.Text = RX_Brand.Item(Selected_Index)
            End If
            If RxGeneric.Count > 0 Then
                DrugInfo.Generic_Name.Text = RxGeneric.Item(Selected_Index)
            End If
            If Rx_Spc_Process.Count > 0 Then
                ' The stored special-process code is applied only when AM_Intake_List has at most
                ' one entry. It is converted to a list index by Return_SPC_Index.
                If AM_Intake_List.Count <= 1 Then
                    DrugInfo.Spc_Process.SelectedIndex = Return_SPC_Index(Rx_Spc_Process(Selected_Index))
                End If
            End If
            If RX_Imprint.Count > 0 Then
                DrugInfo.Drug_Imprint.Text = RX_Imprint.Item(Selected_Index)
            End If
            If RX_Caution.Count > 0 Then
                DrugInfo.Caution.Text = RX_Caution.Item(Selected_Index)
            End If
            If Rx_Form.Count > 0 Then
                ' The form is matched by exact item text. The loop does not stop at a match, so
                ' the last equal item wins. If nothing matches, the current selection is left
                ' unchanged.
                For I As Integer = 0 To DrugInfo.Drug_Form_List.Items.Count - 1
                    If Rx_Form.Item(Selected_Index) = DrugInfo.Drug_Form_List.Items.Item(I).ToString Then
                        DrugInfo.Drug_Form_List.SelectedIndex = I
                    End If
                Next
            Else
                If DrugInfo.Drug_Form_List.SelectedIndex <= 0 Then DrugInfo.Drug_Form_List.SelectedIndex = 0
            End If
            ' Clearing the combo items discards the choice. The parallel lists keep their contents
            ' until the next lookup clears them.
            DrugInfo.Med_Combo.Items.Clear()
            DrugInfo.Med_Combo.SelectedValue = ""
            DrugInfo.Choose_Button.Visible = False
            DrugInfo.Med_Combo.Visible = False
            Set_Intake_Times_buttons()

        End If
    End Sub
    Private Sub Rx_Batch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Remove_Handlers()
        ' This flag records that the NDC-related data was edited on the form.
        NDC_Data_Changes = True
        Set_Text_buttons()
    End Sub
    ''' <summary>
    ''' Shows the PRN quantity controls when PRN is checked. When it is unchecked, the user is
    ''' offered a reset of special processing that PRN status may have caused, and the controls are
    ''' hidden.
    ''' </summary>
    Private Sub PRN_Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DrugInfo.PRN_Check.Checked = True Then
            DrugInfo.PRN_Qty_Icon.Visible = True
            DrugInfo.PRN_Qty_Lbl.Visible = True
            DrugInfo.PRN_Days.Visible = True
            DrugInfo.PRN_Qty.Visible = True
            DrugInfo.Label17.Visible = True
        Else
            ' Only the "print alone" processing is tied to PRN status here. Answering Yes sets
            ' both the internal code and the displayed text to standard.
            If DrugInfo.Spc_Process.Text = "Always Print alone on a Separate Page" Then
                If MsgBox("Med was marked to be printed separately from other Meds due to its PRN status." & Chr(13) & Chr(10) & "Do you want to reset ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Set_SPC("STD")
                    DrugInfo.Spc_Process.Text = "Standard Processing"
                End If
            End If
            If DrugInfo.Spc_Process.Text = "Never Print in Blisters" Then
                ' The prompt is skipped only when the stored NDC record is found and itself has
                ' SPC_Process "NOP". In that case "never print" comes from the drug record rather
                ' than PRN status. A missing record or any other code still prompts.
                NDC_Data = Common.Read_NDC(DrugInfo.NDC_COde.Text)
                If (NDC_Data.Valid_Search And NDC_Data.SPC_Process <> "NOP") Or Not NDC_Data.Valid_Search Then
                    If MsgBox("Med was marked to NOT print." & Chr(13) & Chr(10) & "Do you want to reset ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Set_SPC("STD")
                        DrugInfo.Spc_Process.Text = "Standard Processing"
                    End If
                End If
            End If
            DrugInfo.PRN_Qty_Icon.Visible = False
            DrugInfo.PRN_Qty_Lbl.Visible = False
            DrugInfo.PRN_Days.Visible = False
            DrugInfo.PRN_Qty.Visible = False
            DrugInfo.Label17.Visible = False


        End If

        ' Both branches end by refreshing the intake-time buttons.
        Remove_Handlers()
        Set_Intake_Times_buttons()


    End Sub
    ''' <summary>
    ''' Explains how a non-zero PRN quantity overrides the default number of printed days.
    ''' </summary>
    Private Sub PRN_Qty_Icon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("By default, PRN's will print the number of days specified for the patient, or 28 if selected in the configuration.  If this value is set to something different than 0 then, this PRN will print for the number of blisters specified by this value and will also set the Quantity in the header", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Lets any control event trigger a refresh of the intake-time buttons.
    ''' </summary>
    Private Sub Recheck_buttons(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Set_Intake_Times_buttons()
    End Sub

End Module
