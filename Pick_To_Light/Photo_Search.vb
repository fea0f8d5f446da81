' Dialog that searches stored photo history by patient name, drug name, Rx number and pack
' identifier, lists matching rows in a grid, and opens the photo viewer for a row on double click.
' ComboBox1 chooses the mode: index 0 lists photos tied to individual medications, any other index
' lists final pack photos. The search handler builds one parameterised query, reads it into
' DGV_Patient, and the double-click handler reads the MED_GUID and PACK_GUID cells from that grid
' before setting them on Photo_Display.
Imports Common.SQL_Cls
Imports Main_Module

Public Class Photo_Search

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Search_Btn_Click(sender As Object, e As EventArgs) Handles Search_Btn.Click
        Dim SQL_cls As New SQL_Connectors(1)

        ' Cleared before connecting, so the empty-result message below also appears when the
        ' connection cannot be opened.
        DGV_Patient.Rows.Clear()
        If (Common.OpenConnection2(SQL_cls.Conn, Common.History_DataBase, True, True) = True) Then
            ' Starts each search with no parameters left over from the previous one.
            SQL_cls.Cmd.Parameters.Clear()

            If ComboBox1.SelectedIndex = 0 Then   'Show Med Photos
                If Pack_ID.Text.Trim.Length > 0 Then
                    ' With a pack filter the pack GUID is returned. Otherwise an empty literal
                    ' stands in, so both queries still yield seven columns for the row add below.
                    SQL_cls.Cmd.CommandText = " SELECT DISTINCT NAME, DATERANGE, T1.CALL_TSTMP, DRUG_NAME, RX_NO, T3.MED_GUID, T3.PACK_GUID  "
                Else
                    SQL_cls.Cmd.CommandText = " SELECT DISTINCT NAME, DATERANGE, T1.CALL_TSTMP, DRUG_NAME, RX_NO, T3.MED_GUID, ''"
                End If

                ' The tables are joined on the call timestamp (spelled CALL_TSTAMP in
                ' HIST_PTL_PHOTO), and each photo is matched to its medication through med_guid.
                SQL_cls.Cmd.CommandText += " FROM HISTORY T1, HIST_MEDS T2, HIST_PTL_PHOTO T3"
                SQL_cls.Cmd.CommandText += " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP"
                SQL_cls.Cmd.CommandText += " AND T2.CALL_TSTMP = T3.CALL_TSTAMP"
                SQL_cls.Cmd.CommandText += " And t3.med_guid = t2.guid"

                If PAtient_NAme.Text.Trim().Length > 0 Then
                    ' Both sides are uppercased and wrapped in wildcards, so typing "smi" becomes
                    ' "%SMI%" and matches "Smith" anywhere in the name, regardless of case.
                    SQL_cls.Cmd.CommandText += " AND UPPER(NAME) LIKE @PatientName"
                    SQL_cls.Cmd.Parameters.AddWithValue("@PatientName", "%" & PAtient_NAme.Text.Trim.ToUpper & "%")
                End If

                If Drug_Name.Text.Trim().Length > 0 Then
                    SQL_cls.Cmd.CommandText += " AND UPPER(DRUG_NAME) LIKE @DrugName"
                    SQL_cls.Cmd.Parameters.AddWithValue("@DrugName", "%" & Drug_Name.Text.Trim.ToUpper & "%")

                End If

                If Rx_No.Text.Trim().Length > 0 Then
                    SQL_cls.Cmd.CommandText += " AND UPPER(RX_NO) LIKE @RxNo"
                    SQL_cls.Cmd.Parameters.AddWithValue("@RxNo", "%" & Rx_No.Text.Trim.ToUpper & "%")
                End If

                If Pack_ID.Text.Trim().Length > 0 Then
                    ' The length decides which column is compared: "A12" (3 characters) is matched
                    ' exactly against PACK_ID, while anything longer, such as a GUID, is matched
                    ' against PACK_GUID as typed, without uppercasing.
                    If Pack_ID.Text.Trim.Length <= 6 Then
                        SQL_cls.Cmd.CommandText += " AND PACK_ID = @PackID"
                        SQL_cls.Cmd.Parameters.AddWithValue("@PackID", Pack_ID.Text.Trim.ToUpper)
                    Else
                        SQL_cls.Cmd.CommandText += " AND PACK_GUID = @PackGUID"
                        SQL_cls.Cmd.Parameters.AddWithValue("@PackGUID", Pack_ID.Text.Trim)
                    End If
                End If

                SQL_cls.Cmd.CommandText += " ORDER BY NAME, DRUG_NAME, T1.CALL_TSTMP"

                Try
                    SQL_cls.Rdr = SQL_cls.Cmd.ExecuteReader
                    Do While SQL_cls.Rdr.Read()
                        ' A row that fails to add is skipped, so the remaining rows still load.
                        Try
                            DGV_Patient.Rows.Add(SQL_cls.Rdr(0).ToString, SQL_cls.Rdr(1).ToString, SQL_cls.Rdr(2).ToString, SQL_cls.Rdr(3).ToString, SQL_cls.Rdr(4).ToString, SQL_cls.Rdr(5).ToString, SQL_cls.Rdr(6).ToString)
                        Catch ex As Exception
                            'Do nothing. 
                        End Try

                    Loop
                    SQL_cls.Rdr.Close()

                Catch ex As Exception
                    MsgBox("Cannot Read History : " & ex.Message)
                End Try
            Else 'Show Final pack phots

                ' Only four columns are returned in this mode, so the drug, Rx and medication GUID
                ' cells are filled with blanks further down.
                SQL_cls.Cmd.CommandText = " SELECT DISTINCT NAME, DATERANGE, T1.CALL_TSTMP, T3.PACK_GUID  "

                SQL_cls.Cmd.CommandText += " FROM HISTORY T1, HIST_MEDS T2, HIST_PTL_PHOTO T3"
                SQL_cls.Cmd.CommandText += " WHERE T1.CALL_TSTMP = T2.CALL_TSTMP"
                SQL_cls.Cmd.CommandText += " AND T2.CALL_TSTMP = T3.CALL_TSTAMP"
                ' Restricted to photo rows with an empty med_guid and a BOARD_SEQ of 99.
                SQL_cls.Cmd.CommandText += " And t3.med_guid = '' AND T3.BOARD_SEQ = 99 "

                If PAtient_NAme.Text.Trim().Length > 0 Then
                    SQL_cls.Cmd.CommandText += " AND UPPER(NAME) LIKE @PatientName"
                    SQL_cls.Cmd.Parameters.AddWithValue("@PatientName", "%" & PAtient_NAme.Text.Trim.ToUpper & "%")
                End If

                ' HIST_MEDS is still joined here, so a drug or Rx filter limits pack photos to
                ' calls that include a matching medication. DISTINCT collapses the duplicate rows
                ' produced by calls with several medications.
                If Drug_Name.Text.Trim().Length > 0 Then
                    SQL_cls.Cmd.CommandText += " AND UPPER(DRUG_NAME) LIKE @DrugName"
                    SQL_cls.Cmd.Parameters.AddWithValue("@DrugName", "%" & Drug_Name.Text.Trim.ToUpper & "%")

                End If

                If Rx_No.Text.Trim().Length > 0 Then
                    SQL_cls.Cmd.CommandText += " AND UPPER(RX_NO) LIKE @RxNo"
                    SQL_cls.Cmd.Parameters.AddWithValue("@RxNo", "%" & Rx_No.Text.Trim.ToUpper & "%")
                End If

                If Pack_ID.Text.Trim().Length > 0 Then
                    If Pack_ID.Text.Trim.Length <= 6 Then
                        SQL_cls.Cmd.CommandText += " AND PACK_ID = @PackID"
                        SQL_cls.Cmd.Parameters.AddWithValue("@PackID", Pack_ID.Text.Trim.ToUpper)
                    Else
                        SQL_cls.Cmd.CommandText += " AND PACK_GUID = @PackGUID"
                        SQL_cls.Cmd.Parameters.AddWithValue("@PackGUID", Pack_ID.Text.Trim)
                    End If
                End If

                SQL_cls.Cmd.CommandText += " ORDER BY NAME, T1.CALL_TSTMP"

                Try
                    SQL_cls.Rdr = SQL_cls.Cmd.ExecuteReader
                    Do While SQL_cls.Rdr.Read()
                        Try
                            ' Blank placeholders keep PACK_GUID in the seventh column, which is
                            ' where the double-click handler reads it.
                            DGV_Patient.Rows.Add(SQL_cls.Rdr(0).ToString, SQL_cls.Rdr(1).ToString, SQL_cls.Rdr(2).ToString, "", "", "", SQL_cls.Rdr(3).ToString)
                        Catch ex As Exception
                            'Do nothing. 
                        End Try

                    Loop
                    SQL_cls.Rdr.Close()

                Catch ex As Exception
                    MsgBox("Cannot Read History : " & ex.Message)
                End Try


            End If

            SQL_cls.Conn.Close()
        End If
        ' Runs after either mode, and also when the connection failed.
        If DGV_Patient.RowCount = 0 Then
            MsgBox("No photos found for this search")
        End If

        SQL_cls.Dispose()
    End Sub

    Private Sub DGV_Patient_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_Patient.CellContentDoubleClick
        ' Reads the first selected row rather than e.RowIndex, so a row must be selected. In pack
        ' mode Med_GUID is blank, and in medication mode Pack_GUID is blank unless a pack filter
        ' was entered.
        Photo_Display.Med_GUID = CStr(DGV_Patient.SelectedRows(0).Cells("MED_GUID").Value)
        Photo_Display.Pack_GUID = CStr(DGV_Patient.SelectedRows(0).Cells("PACK_GUID").Value)
        ' Set on each call because Photo_Display is shared state, so a value left by another
        ' caller would otherwise carry over.
        Photo_Display.Can_Delete = False
        Photo_Display.ShowDialog()
    End Sub

    Private Sub Photo_Search_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Opens in medication-photo mode, so the first search takes the index 0 branch.
        ComboBox1.SelectedIndex = 0

    End Sub
End Class
