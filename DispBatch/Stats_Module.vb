''' <summary>
''' Builds one statistics message from the stats database. A header holds the pharmacy identity,
''' machine name, application version and interface name, each field separated by "$$" and the
''' header ending in "&amp;&amp;&amp;". One comma-separated record follows for each STATS2 row, each
''' ending in "***". Detail rows from STATS_DETAIL are added only when the summary rows show
''' transactions and the oldest summary timestamp is at least 12 hours old. The whole result is
''' blanked when those conditions fail or the communication method is "N" or blank.
''' </summary>
Module Stats_Module

    Function Build_Stats_Message() As String

        Dim TStmp As Date = Now()
        Dim Stats_Msg As String = ""
        Dim Stats_Msg_Detail As String = ""
        Dim Total_Day_Transactions As Integer
        ' Holds the connection, command and reader that both queries share; it is disposed only
        ' after the connection is closed.
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Stat_HrsX As Integer
        ' PharmX is never changed, so the header always uses the first pharmacy entry.
        Dim PharmX As Integer = 0
        Dim RecX As Integer = 0
        Dim Msg_Cntr As Integer = 0

        ' If the connection cannot be opened, Total_Day_Transactions and Stat_HrsX stay 0 and the
        ' final check returns an empty string.
        If Common.OpenConnection2(SQL.Conn, Common.Stats_DataBase, True, True) Then
            Try

            SQL.Cmd.CommandText = "SELECT LAST_TSTMP,PRINT_TYPE,AUTO,MANUAL,REPRINT, MOIS FROM STATS2"    'Used, to check last entry time.
            SQL.Rdr = SQL.Cmd.ExecuteReader

            ' Starts at the current time so the loop can lower it to the oldest LAST_TSTMP read.
            TStmp = Now()                                                           'Init variable.

            Do While SQL.Rdr.Read
                ' The header is written once, just before the first row's record.
                If RecX = 0 Then
                    Stats_Msg = Config.Common.Pharm_ID & "$$" & Config.Common.Pharm_Info(PharmX).Pharm_Name & "$$"
                    Stats_Msg = Stats_Msg & Config.Common.Pharm_Info(PharmX).Pharm_Adr1 & "$$" & Config.Common.Pharm_Info(PharmX).Pharm_Adr2 & "$$"
                    Stats_Msg = Stats_Msg & Config.Common.Pharm_Info(PharmX).Pharm_City & "$$" & Config.Common.Pharm_Info(PharmX).Pharm_State & "$$"
                    Stats_Msg = Stats_Msg & Config.Common.Pharm_Info(PharmX).Pharm_Zip & "$$" & Config.Common.Pharm_Info(PharmX).Pharm_Phone & "$$"
                    Stats_Msg = Stats_Msg & Environment.MachineName.ToString & "$$"
                    Stats_Msg = Stats_Msg & My.Application.Info.Version.ToString & "$$"
                    Stats_Msg = Stats_Msg & Config.Common.Interface_Name & "$$"
                    Stats_Msg = Stats_Msg & Config.Common.Pharm_Info(PharmX).Pharm_DEA.ToString & "$$"
                    Stats_Msg = Stats_Msg & Config.Common.Pharm_Info(PharmX).Pharm_NPI.ToString & "&&&"
                End If

                If Cmn_NonSQL.Return_Date(SQL.Rdr(0)) < TStmp Then TStmp = Cmn_NonSQL.Return_Date(SQL.Rdr(0))

                Stats_Msg = Stats_Msg & SQL.Rdr(0).ToString & "," & SQL.Rdr(1).ToString & "," & SQL.Rdr(2).ToString & "," & SQL.Rdr(3).ToString & "," & SQL.Rdr(4).ToString & "," & SQL.Rdr(5).ToString & "***"

                ' Adds the AUTO, MANUAL and REPRINT columns; rows (3,1,0) and (2,0,1) give 7.
                Total_Day_Transactions = Total_Day_Transactions + (SQL.Rdr(2) + SQL.Rdr(3) + SQL.Rdr(4))

                RecX = RecX + 1
            Loop
            SQL.Rdr.Close()

            ' Counts whole hours from the oldest timestamp to now; an oldest entry 11 hours back
            ' gives 11, so no detail is read.
            Stat_HrsX = DateDiff(DateInterval.Hour, TStmp, Now())                   'Don't report unless we have 12 hours of data....


            'Process only if we have stats and 12 hrs. of data.....
            If Total_Day_Transactions > 0 And Stat_HrsX >= 12 Then
                SQL.Cmd.CommandText = "SELECT LAST_TSTMP,NDC, QTY, INTAKE_TIME, AGE_RANGE, MOIS FROM STATS_DETAIL"     'stats_detail table.
                SQL.Rdr = SQL.Cmd.ExecuteReader

                ' "%%%%%" opens the detail section, which starts with the pharmacy state and holds
                ' "|"-separated rows.
                Stats_Msg_Detail = "%%%%%" & Config.Common.Pharm_Info(PharmX).Pharm_State & "$$"
                Dim StatsDetailTStmp As Date = Now()       'Init variable.
                Do While SQL.Rdr.Read
                    If Cmn_NonSQL.Return_Date(SQL.Rdr(0)) < TStmp Then StatsDetailTStmp = Cmn_NonSQL.Return_Date(SQL.Rdr(0))

                    'Format the data into the message.
                    Stats_Msg_Detail += SQL.Rdr(0) + "|" + SQL.Rdr(1).ToString + "|" + SQL.Rdr(2).ToString + "|" + SQL.Rdr(3).ToString + "|" + SQL.Rdr(4).ToString + "|" + SQL.Rdr(5).ToString + "***"
                Loop
                SQL.Rdr.Close()
            End If

            Finally
            ' Runs even if a query throws, so the connection is always closed.
            SQL.Conn.Close()
            End Try
        End If

        'Return nothing if we have no stats or are waiting for 12 hrs. of Stats.....
        '     -or- we are set for NONE.
        If Total_Day_Transactions = 0 Or Stat_HrsX < 12 Or Config.Common.Comm_Method = "N" Or Config.Common.Comm_Method.Trim.Length = 0 Then
            ' The check sits outside the Try, so a skipped read also gives an empty result.
            Stats_Msg = ""
            Stats_Msg_Detail = ""
        End If

        SQL.Dispose()

        Return Stats_Msg & Stats_Msg_Detail         'Finally, return message.
    End Function

End Module
