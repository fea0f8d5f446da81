''' <summary>
''' The manual-interface log lines (MANUAL_LOG with MANUAL_LOG_DETAILS) of the change ids that
''' View_Log_Search_Dlg found, put in IDNOS before the form opens.
''' </summary>
Public Class View_Logs

    Private Sub View_Logs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        DataGridView2.Rows.Clear()
        If IDNOS.Text.Trim.Length = 0 Then Exit Sub
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.History_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            Dim Names As New List(Of String)
            ' Each comma-separated ID gets its own parameter, so "5,9" becomes IN (@ID0,@ID1). Val
            ' turns a piece that is not a number into 0.
            Dim Ids As String() = Split(IDNOS.Text, ",")
            For K As Integer = 0 To Ids.Length - 1
                Names.Add("@ID" & K.ToString)
                SQL.Cmd.Parameters.AddWithValue("@ID" & K.ToString, Val(Ids(K)))
            Next
            ' Every detail row of one change shares that change's TSTMP, so ordering by TSTMP then
            ' CHANGE_ID keeps each change's lines next to each other.
            SQL.Cmd.CommandText = "SELECT T1.TSTMP, T1.PATIENT_NAME, T1.USERID, T1.SOURCE, T2.REFERENCE, T2.FIELD, T2.OLD_VALUE, T2.NEW_VALUE " &
                                  "FROM MANUAL_LOG T1, MANUAL_LOG_DETAILS T2 WHERE T1.CHANGE_ID = T2.CHANGE_ID " &
                                  "AND T2.CHANGE_ID IN (" & String.Join(",", Names) & ") ORDER BY T1.TSTMP, T1.CHANGE_ID"
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader
                While SQL.Rdr.Read
                    ' The timestamp is written as yyyy-MM-dd HH:mm:ss text in the first column.
                    DataGridView2.Rows.Add(Format(Cmn_NonSQL.REturn_Date(SQL.Rdr.Item(0)), "yyyy-MM-dd HH:mm:ss"),
                                           SQL.Rdr.Item(1).ToString, SQL.Rdr.Item(2).ToString, SQL.Rdr.Item(3).ToString,
                                           SQL.Rdr.Item(4).ToString, SQL.Rdr.Item(5).ToString, SQL.Rdr.Item(6).ToString, SQL.Rdr.Item(7).ToString)
                End While
                SQL.Rdr.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        ' Dispose runs whether or not the connection opened.
        SQL.Dispose()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
