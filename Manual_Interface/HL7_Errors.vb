' Shows the HL7 records whose ACTION is empty in a grid, lets the user mark each row to be
' ignored, and writes the choices back to the manual interface database. Load builds the grid and
' fills it, the cell-click handler flips a row's mark, and Apply reads those marks from the grid
' and updates the table. The grid is the only state the handlers share: column 0 holds each row's
' mark as text, and column 5 holds the FILE value that Apply uses as the key.
Imports System.Windows.Forms

Public Class HL7_Errors

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub HL7_Errors_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the Icon for the form
        Me.Icon = Common.Get_App_Icon(False)

        Dim SQL As New SQL_Cls.SQL_Connectors(1)
        Dim msg_desc As String = ""

        Apply_Btn.Visible = False

        ' Leading columns are removed until fewer than six remain, so after the button column is
        ' inserted at index 0 the grid has at most six columns, matching the six values added per
        ' row.
        While DataGridView1.ColumnCount >= 6
            DataGridView1.Columns.RemoveAt(0)
        End While

        Dim buttons As New DataGridViewButtonColumn()
        buttons.Width = 60
        buttons.UseColumnTextForButtonValue = False
        buttons.HeaderText = ""
        buttons.Text = "Action"
        buttons.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        buttons.FlatStyle = FlatStyle.Flat
        buttons.Frozen = False
        DataGridView1.Columns.Insert(0, buttons.Clone)

        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand

            DataGridView1.Rows.Clear()

            SQL.Cmd.CommandText = "SELECT DISTINCT RXNO, NAME, PATIENT, ERROR, FILE FROM HL7 WHERE ACTION = ''"

            SQL.Rdr = SQL.Cmd.ExecuteReader

            While SQL.Rdr.Read
                ' Truncate Med Names longer than 45 Characters
                If SQL.Rdr.Item(1).ToString.Length > 45 Then
                    ' A name longer than 45 characters keeps only its first 40 plus "...", so a
                    ' 50-character name is shown as 43 characters.
                    msg_desc = SQL.Rdr.Item(1).ToString.Substring(0, 40) & "..."
                Else
                    msg_desc = SQL.Rdr.Item(1).ToString
                End If

                ' The values go in as mark, PATIENT, RXNO, NAME, ERROR, FILE, which puts FILE in
                ' cell 5, the cell Apply reads.
                DataGridView1.Rows.Add(New Object() {"Action...", SQL.Rdr.Item(2).ToString, SQL.Rdr.Item(0).ToString, msg_desc, SQL.Rdr.Item(3).ToString, SQL.Rdr.Item(4).ToString})

            End While
            SQL.Rdr.Close()
            SQL.Conn.Close()
        End If

        ' Colour the "Action" columns Grey
        For ctr As Integer = 0 To DataGridView1.RowCount - 1
            DataGridView1.Rows(ctr).Cells(0).Style.BackColor = Color.LightGray
        Next

        SQL.Dispose()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Dim ctr As Integer

        'Ensure that the row and column indexes are within the acceptable range.
        If e.RowIndex >= 0 And e.ColumnIndex <= 1 Then

            ' Header clicks have a RowIndex of -1 and are filtered out above; only a click in
            ' column 0 changes the row's mark.
            If e.ColumnIndex = 0 Then
                ' The cell text is the row's state. "Ignore" goes back to the grey "Action..."
                ' with normal fonts; any other value becomes a green "Ignore" with cells 1 onward
                ' struck out.
                If DataGridView1.Rows(e.RowIndex).Cells(0).Value = "Ignore" Then
                    For ctr = 1 To DataGridView1.ColumnCount - 1
                        DataGridView1.Rows(e.RowIndex).Cells(ctr).Style.Font = Nothing
                    Next
                    DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor = Color.LightGray
                    DataGridView1.Rows(e.RowIndex).Cells(0).Value = "Action..."
                Else
                    For ctr = 1 To DataGridView1.ColumnCount - 1
                        DataGridView1.Rows(e.RowIndex).Cells(ctr).Style.Font = New Font("Arial Narrow", 9, FontStyle.Strikeout)
                    Next

                    DataGridView1.Rows(e.RowIndex).Cells(0).Style.BackColor = Color.LightGreen
                    DataGridView1.Rows(e.RowIndex).Cells(0).Value = "Ignore"
                End If
            End If

            ' Apply stays hidden after load until the user has clicked a qualifying cell.
            Apply_Btn.Visible = True
        End If
    End Sub

    Private Sub Apply_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Apply_Btn.Click
        Dim SQL As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand

            For ctr As Integer = 0 To DataGridView1.RowCount - 1
                ' Only rows whose mark reads exactly "Ignore" are written; rows switched back to
                ' "Action..." are not changed.
                If DataGridView1.Rows(ctr).Cells(0).Value = "Ignore" Then
                    ' The update matches on FILE alone, so every HL7 row with that file gets
                    ' ACTION 'I', including rows that were merged by DISTINCT.
                    SQL.Cmd.CommandText = "UPDATE HL7 SET ACTION = 'I' WHERE FILE = @file"
                    ' The one command is reused for each row, so the previous row's parameter must
                    ' be cleared first.
                    SQL.Cmd.Parameters.Clear()
                    Dim file_param = SQL.Cmd.CreateParameter()
                    file_param.ParameterName = "@file"
                    file_param.Value = DataGridView1.Rows(ctr).Cells(5).Value.ToString
                    SQL.Cmd.Parameters.Add(file_param)
                    SQL.Cmd.ExecuteNonQuery()
                End If
            Next

            ' Close the Connection
            SQL.Conn.Close()
        End If

        SQL.Dispose()

        ' Close the Form
        Me.Close()
    End Sub
End Class
