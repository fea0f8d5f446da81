' Seeds default report settings into the REPORTING table for configurations that predate
' database-driven reports. It checks each report entry in the configuration and queues INSERT
' statements for every signature footer or PRN med sheet column list that is empty. It then
' appends a REPORT DEFAULTS ADDED row to CMN_CONFIG and runs the whole batch in one transaction,
' so the rows are stored together or not at all.
Imports System.Data.SqlClient
Imports MySql
Imports MySql.Data.MySqlClient
Imports MySql.Data

Partial Public Class SQL_Cls
    Implements IDisposable


#Region "Add Defaults to configuration if configuration is OLD (Not DB Driven Reports)"

    ''' <summary>
    ''' Cfg is only read here: its flag and collections are not updated after the inserts run.
    ''' </summary>
    Public Sub Rpt_Config_Add_Defaults(ByRef Cfg As Non_SQL.Full_Config_Struc)

        If Cfg.Common.Report_Defaults_Added = False Then
            Dim SC As New SQL_Cls.SQL_Connectors(1)
            Dim SqlStrEsc As New List(Of String)

            Dim SqlStrStart As String
            Dim nI As Integer

            ' Each statement starts with this prefix, and the item name closes the quote it opens.
            ' CONFIG_NO receives the report index nI, so defaults are written per report.
            SqlStrStart = "INSERT INTO REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('"

#Region "Setup the report objects if they don't exist"
            ' If Cfg.Rpt is empty, none of these loops queue anything, and the marker row below is
            ' not written either.
            For nI = 0 To Cfg.Rpt.Count - 1
                ' MVR Signature 
                If Cfg.Rpt.Item(nI).MVR_BOT.Count = 0 Then
                    SqlStrEsc.Add(SqlStrStart & _
                              "MVR BOT','" & _
                              "Signature : _______________________________________________________        Date: ___________________________________ " & _
                              "',0,'N'," & nI.ToString & ")")
                End If

            Next

            For nI = 0 To Cfg.Rpt.Count - 1
                ' MDC Signature 
                If Cfg.Rpt.Item(nI).MDC_BOT.Count = 0 Then
                    SqlStrEsc.Add(SqlStrStart & _
                              "MDC BOT','" & _
                              "Signature : _______________________________________________________        Date: ___________________________________ " & _
                              "',0,'N'," & nI.ToString & ")")
                End If

            Next

            For nI = 0 To Cfg.Rpt.Count - 1
                ' POS Signature 
                If Cfg.Rpt.Item(nI).POS_Bot.Count = 0 Then
                    SqlStrEsc.Add(SqlStrStart & _
                              "POS BOT','" & _
                              "Signature : _______________________________________________________        Date: ___________________________________ " & _
                              "',0,'N'," & nI.ToString & ")")
                End If

            Next

            For nI = 0 To Cfg.Rpt.Count - 1
                ' PRN Med Sheet
                If Cfg.Rpt.Item(nI).PRN_Med_Sheet_Columns.Count = 0 Then
                    ' Each column is stored as name|number, with VALUEINT giving its position from
                    ' 0 to 5. For report 2, the first row is ('PRN_MED_SHEET
                    ' COLUMNS','Date|70',0,'N',2).
                    SqlStrEsc.Add(SqlStrStart & _
                                      "PRN_MED_SHEET COLUMNS','Date|70',0,'N'," & nI.ToString & ")")
                    SqlStrEsc.Add(SqlStrStart & _
                                      "PRN_MED_SHEET COLUMNS','Time|95',1,'N'," & nI.ToString & ")")
                    SqlStrEsc.Add(SqlStrStart & _
                                      "PRN_MED_SHEET COLUMNS','Dose|95',2,'N'," & nI.ToString & ")")
                    SqlStrEsc.Add(SqlStrStart & _
                                      "PRN_MED_SHEET COLUMNS','Site|210',3,'N'," & nI.ToString & ")")
                    SqlStrEsc.Add(SqlStrStart & _
                                      "PRN_MED_SHEET COLUMNS','Reason|200',4,'N'," & nI.ToString & ")")
                    SqlStrEsc.Add(SqlStrStart & _
                                      "PRN_MED_SHEET COLUMNS','Init.|25',5,'N'," & nI.ToString & ")")
                End If
            Next
#End Region

            ' The marker is added only when at least one default was queued.
            If SqlStrEsc.Count > 0 Then

                SqlStrEsc.Add("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) " & _
                                      "VALUES ('REPORT DEFAULTS ADDED','',0,'Y')")

                Try
                    ' If the connection does not open, nothing executes, no error is raised, and
                    ' the queued statements are discarded.
                    If OpenConnection2(SC.Conn, Me.Config_DataBase, True, False) Then
                        SC.Cmd = SC.Conn.CreateCommand
                        SC.Trx = SC.Conn.BeginTransaction
                        SC.Cmd.Transaction = SC.Trx

                        ' Statements run in list order on the shared transaction, so the marker
                        ' row is inserted last.
                        For nI = 0 To SqlStrEsc.Count - 1
                            SC.Cmd.CommandText = SqlStrEsc.Item(nI)
                            SC.Cmd.ExecuteNonQuery()
                        Next

                        SC.Trx.Commit()
                        SC.Conn.Close()
                    End If
                Catch
                    ' Any failure rolls back every insert already made in this batch, then
                    ' rethrows the original exception. Finally disposes the connectors on both
                    ' paths.
                    If SC.Trx IsNot Nothing Then SC.Trx.Rollback()
                    Throw
                Finally
                    SC.Dispose()
                End Try
                SqlStrEsc.Clear()

            End If

        End If

    End Sub

#End Region

End Class
