''' <summary>
''' View Print Statistics: the STATS2 counters (automatic, manual and reprinted prints per print
''' type and month) that Thread_Stats reports.
''' </summary>
Public Class Stats_View2

    Private Sub Stats_View2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        Stats_DGV.Rows.Clear()
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Stats_DataBase, True, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT MOIS, PRINT_TYPE, AUTO, MANUAL, REPRINT, LAST_TSTMP FROM STATS2 ORDER BY MOIS DESC, PRINT_TYPE"
            SQL.Rdr = SQL.Cmd.ExecuteReader
            Do While SQL.Rdr.Read
                Stats_DGV.Rows.Add(SQL.Rdr(0).ToString, SQL.Rdr(1).ToString, SQL.Rdr(2), SQL.Rdr(3), SQL.Rdr(4), SQL.Rdr(5).ToString)
            Loop
            SQL.Rdr.Close()
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub
End Class
