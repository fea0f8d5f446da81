' Moves MySQL connection settings out of the local CONFIG table into the saved connection detail,
' but only while the stored password is still blank. It opens the DISPCFG database, copies the
' matching rows into the auth structure, deletes the MYSQL rows, and then saves the structure
' through Save_Connection_Detail.
Imports Common

Module CS_Module

    Public Sub Transfer_MySQL_Config()

        Dim CN As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim DBMS_Auth As Common.SQL_Cls.DBMS_Auth_Struc = UAC_Module.Common.Load_MySql_Auth()
        Dim Transfer_Failed As Boolean = False

        ' A non-blank password means the settings were already saved, so nothing is read, deleted
        ' or saved.
        If DBMS_Auth.Password.Trim.Length = 0 Then
            If UAC_Module.Common.OpenConnection2(CN.Conn, "DISPCFG", True, True) Then
                CN.Cmd = CN.Conn.CreateCommand
                ' LIKE 'MYSQL%' picks up MYSQL_PORT, MYSQL_PW, MYSQL_SERVER and MYSQL_USER; item
                ' names not tested below are ignored.
                CN.Cmd.CommandText = "SELECT ITEM, VALUECHAR FROM CONFIG WHERE ITEM Like 'MYSQL%' OR ITEM = 'MACHINE_GUID'"
                Try
                    CN.Rdr = CN.Cmd.ExecuteReader
                    Dim Item As String
                    Dim Value As String
                    Do While CN.Rdr.Read
                        Item = CN.Rdr.Item(0).ToString
                        Value = CN.Rdr.Item(1).ToString
                        If Item = "MYSQL_PORT" Then
                            DBMS_Auth.Port = Value
                        ElseIf Item = "MYSQL_PW" Then
                            DBMS_Auth.Password = Value
                        ElseIf Item = "MYSQL_SERVER" Then
                            DBMS_Auth.Server = Value
                        ElseIf Item = "MYSQL_USER" Then
                            DBMS_Auth.User = Value
                        ElseIf Item = "MACHINE_GUID" Then
                            DBMS_Auth.WS_ID = Value
                        End If
                    Loop
                    ' The reader is closed before the same command object is reused for the DELETE
                    ' on this connection.
                    CN.Rdr.Close()
                    ' Only the MYSQL rows are removed, so MACHINE_GUID stays in CONFIG after being
                    ' copied to WS_ID.
                    CN.Cmd.CommandText = "DELETE FROM CONFIG WHERE ITEM LIKE 'MYSQL%'"
                    CN.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failure in either the read or the delete leaves this flag set, which skips
                    ' the save below.
                    Transfer_Failed = True

                End Try
                CN.Conn.Close()
            End If
            ' Runs even when the connection failed to open, saving whatever
            ' DBMS_Auth holds at that point; skipped when the query threw.
            If Not Transfer_Failed Then
                UAC_Module.Common.Save_Connection_Detail(DBMS_Auth)
            End If
        End If
        ' Runs on every path, including the early exit when a password already exists.
        CN.Dispose()

    End Sub

End Module
