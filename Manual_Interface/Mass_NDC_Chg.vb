' Lets the operator find every medication record with one NDC, tick the patients to change, and
' overwrite those records with drug details picked in the MedInfo dialog, logging each change.
' Search stores the typed NDC in Srch_NDC, and Fill_Grid loads the matching patient rows. Lookup
' sets New_Med_Chosen, and Apply then rewrites the ticked rows using Srch_NDC as the old NDC to
' match. Column 0 of the grid holds 1 for ticked and 0 for unticked. Every action ends in
' Set_Buttons, which derives the visible buttons from that column and the two fields.
Imports Zentaza.Main_Module
Imports Zentaza.Common.SQL_Cls
Imports MySql.Data.MySqlClient

Public Class Mass_NDC_Chg

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Reset_Auto_Logoff_Timer()
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds control state from the grid. Clear is enabled only when some row is ticked.
    ''' Select_All, Clear and Clr_Search show only when rows exist. Lookup needs a tick, and Apply
    ''' also needs a chosen medication. Example: with 3 rows and none ticked, Clear is visible but
    ''' disabled, and Lookup and Apply are hidden.
    ''' </summary>
    Public Sub Set_Buttons()
        Clear.Enabled = False
        For Row_Ctr As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(Row_Ctr).Cells(0).Value = 1 Then
                Clear.Enabled = True
                Exit For
            End If
        Next Row_Ctr

        If DataGridView1.RowCount > 0 Then
            Select_All.Visible = True
            Clear.Visible = True
            Clr_Search.Visible = True
        Else
            Select_All.Visible = False
            Clear.Visible = False
            Clr_Search.Visible = False
        End If

        If Clear.Enabled And Clear.Visible Then
            Lookup.Visible = True
        Else
            Lookup.Visible = False
        End If
        If New_Med_Chosen And Clear.Enabled And Clear.Visible Then
            Apply.Visible = True
        Else
            Apply.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid contents with each patient/medication pair whose NDC equals the search
    ''' text, sorted by patient name and then Rx number.
    ''' </summary>
    Public Sub Fill_Grid()
        Dim SQL_con As New Common.SQL_Cls.SQL_Connectors(1)
        ' Clearing happens before connecting, so a failed connection leaves the grid empty rather
        ' than showing stale rows.
        DataGridView1.Rows.Clear()
        If Main_Module.Common.OpenConnection2(SQL_con.Conn, Main_Module.Common.Manual_Interface_DataBase, True, False) Then
            SQL_con.Cmd = SQL_con.Conn.CreateCommand
            SQL_con.Cmd.CommandText = "SELECT LASTNAME, FIRSTNAME, NDC, NAME, RXNO, DESCRIPTION, T1.IDNO "
            SQL_con.Cmd.CommandText &= "FROM PATIENT T1, MEDS T2 "
            SQL_con.Cmd.CommandText &= "WHERE T1.IDNO = T2.IDNO AND NDC = @NDC "
            SQL_con.Cmd.CommandText &= "ORDER BY LASTNAME, FIRSTNAME, RXNO"
            ' The trimmed, upper-cased value is also what Apply matches on, so Apply reaches the
            ' same records that were listed here.
            SQL_con.Cmd.Parameters.AddWithValue("@NDC", Srch_NDC.Trim.ToUpper)
            Try
                SQL_con.Rdr = SQL_con.Cmd.ExecuteReader()
                While SQL_con.Rdr.Read() = True
                    ' Grid columns are filled as: 0 the tick flag, starting unticked; 1 the
                    ' patient IDNO; 2 "Last,First"; 3 RXNO; 4 NAME; 5 DESCRIPTION. The reader
                    ' indexes differ from column order, and NDC is not shown because every row
                    ' shares it.
                    DataGridView1.Rows.Add( _
                        0, _
                        SQL_con.Rdr(6).ToString, _
                        SQL_con.Rdr(0).ToString.Trim & "," & SQL_con.Rdr(1).ToString.Trim, _
                        SQL_con.Rdr(4).ToString.Trim, _
                        SQL_con.Rdr(3).ToString.Trim, _
                        SQL_con.Rdr(5).ToString.Trim)
                End While
                SQL_con.Rdr.Close()
            Catch ex As Exception
                ' A read error is shown to the user, but any rows added before the failure stay in
                ' the grid.
                MsgBox(ex.Message)
            End Try
            SQL_con.Conn.Close()
        End If
        SQL_con.Dispose()
        Set_Buttons()
    End Sub

    Private Sub Search_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Search_Button.Click
        Reset_Auto_Logoff_Timer()
        ' InputBox returns an empty string on Cancel or blank input, and in that case the grid and
        ' any chosen medication are left untouched.
        Srch_NDC = InputBox("Search NDC Number : ", "Search Box")
        If Srch_NDC.Length > 0 Then
            ' A new search discards the earlier Lookup choice, so Apply stays hidden until a
            ' medication is picked again.
            New_Med_Chosen = False
            Fill_Grid()
        End If
        Set_Buttons()
    End Sub

    Private Sub Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_All.Click
        For ctr As Integer = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(ctr).Cells(0).Value = 1
        Next ctr
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' For each ticked row, this reads the current details for that patient and the searched NDC,
    ''' updates the MEDS rows with MedInfo's values, colours the row, and writes a log header plus
    ''' nine field details. A single command object is reused for every query.
    ''' </summary>
    Private Sub Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Apply.Click
        Reset_Auto_Logoff_Timer()
        Dim SQL_con As New Common.SQL_Cls.SQL_Connectors(1)
        Dim CellStyle As New DataGridViewCellStyle
        Dim F2 As New Font("Arial Narrow", 8, FontStyle.Bold)
        Dim LogID As Integer
        Dim Log_msg As String
        Dim Pre_Med_Str As New Common.Non_SQL.NDCData_Struc
        CellStyle.Font = F2

        Try
        If Main_Module.Common.OpenConnection2(SQL_con.Conn, Main_Module.Common.Manual_Interface_DataBase, True, False) Then
            SQL_con.Cmd = SQL_con.Conn.CreateCommand
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            For Ctr As Integer = 0 To DataGridView1.RowCount - 1
                If CInt(DataGridView1.Rows(Ctr).Cells(0).Value) = 1 Then
                    ' Parameters are cleared once per row only. The UPDATE below adds its nine
                    ' parameters on top of @IDNO and @NDC, which are still set from the SELECT.
                    SQL_con.Cmd.Parameters.Clear()
                    SQL_con.Cmd.CommandText = "  SELECT NDC, NAME, DESCRIPTION, MANUFACTURER, DRUG_FORM, SIDE_EFFECTS, BRAND_NAME, GENERIC_NAME, IMPRINT, LASTNAME,FIRSTNAME, RXNO "
                    SQL_con.Cmd.CommandText &= " FROM MEDS T1, PATIENT T2"
                    SQL_con.Cmd.CommandText &= " WHERE T1.IDNO = T2.IDNO"
                    SQL_con.Cmd.CommandText &= "  AND T1.IDNO = @IDNO"
                    SQL_con.Cmd.CommandText &= "  AND  NDC = @NDC"
                    SQL_con.Cmd.Parameters.AddWithValue("@IDNO", DataGridView1.Rows(Ctr).Cells(1).Value.ToString)
                    SQL_con.Cmd.Parameters.AddWithValue("@NDC", Srch_NDC.Trim.ToUpper)
                    SQL_con.Rdr = SQL_con.Cmd.ExecuteReader()
                    ' Only the first matching row is read to capture the old values, while the
                    ' UPDATE applies to every MEDS row with this IDNO and NDC.
                    If SQL_con.Rdr.Read Then
                        Pre_Med_Str.NDC_No = SQL_con.Rdr(0).ToString
                        Pre_Med_Str.Name = SQL_con.Rdr(1).ToString
                        Pre_Med_Str.Desc = SQL_con.Rdr(2).ToString
                        Pre_Med_Str.Mfg = SQL_con.Rdr(3).ToString
                        Pre_Med_Str.Form = SQL_con.Rdr(4).ToString
                        Pre_Med_Str.Side_Effects = SQL_con.Rdr(5).ToString
                        Pre_Med_Str.Brand = SQL_con.Rdr(6).ToString
                        Pre_Med_Str.Generic = SQL_con.Rdr(7).ToString
                        Pre_Med_Str.Imprint = SQL_con.Rdr(8).ToString
                        ' The Batch field carries the patient name and the Expiry field carries
                        ' RXNO. The log call and message below rely on these.
                        Pre_Med_Str.Batch = SQL_con.Rdr(9).ToString.Trim & ", " & SQL_con.Rdr(10).ToString.Trim
                        Pre_Med_Str.Expiry = SQL_con.Rdr(11).ToString
                    Else
                        ' With no row found, the old values are blank, so the log records empty
                        ' "before" values and the Med and Rx parts drop out of the message.
                        Pre_Med_Str.NDC_No = ""
                        Pre_Med_Str.Name = ""
                        Pre_Med_Str.Desc = ""
                        Pre_Med_Str.Mfg = ""
                        Pre_Med_Str.Form = ""
                        Pre_Med_Str.Side_Effects = ""
                        Pre_Med_Str.Brand = ""
                        Pre_Med_Str.Generic = ""
                        Pre_Med_Str.Imprint = ""
                        Pre_Med_Str.Batch = ""
                        Pre_Med_Str.Expiry = ""
                    End If
                    SQL_con.Rdr.Close()
                    SQL_con.Cmd.CommandText = "  UPDATE MEDS "
                    SQL_con.Cmd.CommandText &= " SET NDC          = @NEW_NDC,"
                    SQL_con.Cmd.CommandText &= "     NAME         = @NAME,"
                    SQL_con.Cmd.CommandText &= "     DESCRIPTION  = @DESCRIPTION,"
                    SQL_con.Cmd.CommandText &= "     MANUFACTURER = @MANUFACTURER,"
                    SQL_con.Cmd.CommandText &= "     DRUG_FORM    = @DRUG_FORM,"
                    SQL_con.Cmd.CommandText &= "     SIDE_EFFECTS = @SIDE_EFFECTS,"
                    SQL_con.Cmd.CommandText &= "     BRAND_NAME   = @BRAND_NAME,"
                    SQL_con.Cmd.CommandText &= "     GENERIC_NAME = @GENERIC_NAME,"
                    SQL_con.Cmd.CommandText &= "     IMPRINT      = @IMPRINT"
                    SQL_con.Cmd.CommandText &= " WHERE IDNO       = @IDNO"
                    SQL_con.Cmd.CommandText &= "  AND  NDC        = @NDC"
                    ' The new values are read from MedInfo's controls as they were left when
                    ' Lookup closed with OK.
                    SQL_con.Cmd.Parameters.AddWithValue("@NEW_NDC", MedInfo.NDC_Code.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@NAME", MedInfo.Drug_Name.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@DESCRIPTION", MedInfo.Drug_Desc.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@MANUFACTURER", MedInfo.Drug_Mfg.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@DRUG_FORM", MedInfo.Drug_Form.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@SIDE_EFFECTS", MedInfo.Drug_Side_effects.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@BRAND_NAME", MedInfo.Drug_Brand.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@GENERIC_NAME", MedInfo.Drug_Generic.Text)
                    SQL_con.Cmd.Parameters.AddWithValue("@IMPRINT", MedInfo.Drug_Imprint.Text)
                    Try
                        SQL_con.Cmd.ExecuteNonQuery()
                        ' The style is cloned before its colour changes, so earlier rows keep
                        ' their own colour. Success marks name and description green, and failure
                        ' marks the Rx column red. Both paths untick the row, so a second Apply
                        ' does not repeat it.
                        CellStyle = CellStyle.Clone()
                        CellStyle.BackColor = Color.DarkGreen
                        DataGridView1.Rows(Ctr).Cells(4).Value = MedInfo.Drug_Name.Text
                        DataGridView1.Rows(Ctr).Cells(4).Style = CellStyle
                        DataGridView1.Rows(Ctr).Cells(0).Value = 0
                        DataGridView1.Rows(Ctr).Cells(5).Value = MedInfo.Drug_Desc.Text
                        DataGridView1.Rows(Ctr).Cells(5).Style = CellStyle
                        DataGridView1.Rows(Ctr).Cells(0).Value = 0
                    Catch ex As Exception
                        CellStyle = CellStyle.Clone()
                        CellStyle.BackColor = Color.Red
                        DataGridView1.Rows(Ctr).Cells(3).Style = CellStyle
                        DataGridView1.Rows(Ctr).Cells(0).Value = 0
                        ' A failed update skips logging and the progress step for this row.
                        Continue For
                    End Try
                    ' log a change
                    Log_msg = ""
                    ' Example: searching "12345" for a record named ASPIRIN with Rx R100 gives
                    ' "NDC:12345  Med:ASPIRIN  Rx:R100". This part uses the raw Srch_NDC, not the
                    ' trimmed, upper-cased one.
                    If Srch_NDC.Trim.Length > 0 Then
                        Log_msg &= "NDC:" & Srch_NDC
                    End If
                    If Pre_Med_Str.Name.Trim.Length > 0 Then
                        Log_msg &= "  Med:" & Pre_Med_Str.Name.Trim
                    End If
                    If Pre_Med_Str.Expiry.Trim.Length > 0 Then
                        Log_msg &= "  Rx:" & Pre_Med_Str.Expiry.Trim
                    End If
                    Log_msg = Log_msg.Trim
                    ' The header is keyed on the patient IDNO from column 1 and the patient name.
                    ' The returned LogID ties the following detail rows to it.
                    LogID = Main_Module.Common.Insert_Log(CInt(DataGridView1.Rows(Ctr).Cells(1).Value), Pre_Med_Str.Batch, usrProfile.pUserProfile.Logon_User_Id, Config.Common.Manual_Int_Log, "MANUAL MASS NDC")
                    ' One detail row per field records the old value against the new one.
                    Main_Module.Common.Insert_Log_Details(LogID, "RX NDC", Pre_Med_Str.NDC_No.Trim, MedInfo.NDC_Code.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX NAME", Pre_Med_Str.Name.Trim, MedInfo.Drug_Name.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX DESC", Pre_Med_Str.Desc.Trim, MedInfo.Drug_Desc.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX MFG", Pre_Med_Str.Mfg.Trim, MedInfo.Drug_Mfg.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX BRAND", Pre_Med_Str.Brand.Trim, MedInfo.Drug_Brand.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX IMPRINT", Pre_Med_Str.Imprint.Trim, MedInfo.Drug_Imprint.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX SIDE EFF", Pre_Med_Str.Side_Effects.Trim, MedInfo.Drug_Side_effects.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX GENERIC", Pre_Med_Str.Generic.Trim, MedInfo.Drug_Generic.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    Main_Module.Common.Insert_Log_Details(LogID, "RX FORM", Pre_Med_Str.Form.Trim, MedInfo.Drug_Form.Text.Trim, Log_msg, Config.Common.Manual_Int_Log)
                    ' Progress is based on the row index out of all rows, not just ticked ones.
                    ' Example: row index 4 of 10 gives 40. The bar is set to 100 after the loop.
                    ProgressBar1.Value = CInt((Ctr / DataGridView1.RowCount) * 100)
                    ' Lets the form repaint and process input during a long run.
                    Main_Module.Common.DoEvents()
                End If
            Next Ctr
            ProgressBar1.Value = 100
        End If
        Finally
            SQL_con.Dispose()
        End Try
        ProgressBar1.Visible = False
        Set_Buttons()
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Reset_Auto_Logoff_Timer()
        ' Header clicks arrive with index -1 and are ignored. A click on any other cell toggles
        ' that row's tick.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            If DataGridView1.Rows(e.RowIndex).Cells(0).Value = 0 Then
                DataGridView1.Rows(e.RowIndex).Cells(0).Value = 1
            Else
                DataGridView1.Rows(e.RowIndex).Cells(0).Value = 0
            End If
        End If
        Set_Buttons()
    End Sub

    Private Sub Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear.Click
        Reset_Auto_Logoff_Timer()
        ' Unticks every row, which hides Lookup and Apply through Set_Buttons.
        For Row_Ctr As Integer = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(Row_Ctr).Cells(0).Value = 0
        Next
        Set_Buttons()
    End Sub

    Private Sub Lookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lookup.Click
        Reset_Auto_Logoff_Timer()
        ' Only OK marks a medication as chosen. Cancel keeps any earlier choice.
        If MedInfo.ShowDialog = Windows.Forms.DialogResult.OK Then
            New_Med_Chosen = True
        End If
        Set_Buttons()
    End Sub

    Private Sub Mass_NDC_Chg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        Set_Buttons()
    End Sub

    Private Sub Clr_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clr_Search.Click
        Reset_Auto_Logoff_Timer()
        ' Only the grid is emptied. Srch_NDC and New_Med_Chosen keep their values.
        DataGridView1.Rows.Clear()
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Form-level state shared by the search, Lookup and Apply handlers.
    ''' </summary>
    Dim New_Med_Chosen As Boolean = False, Srch_NDC As String = ""
End Class
