Imports System.Data.SQLite

Namespace SQLite
''' <summary>
''' Bundles a connection with a command created from it; Rdr and Trx stay Nothing until a caller
''' assigns them. As a structure, its copies share the same connection objects, so calling Dispose
''' on any copy releases them for all.
''' </summary>
Friend Structure SQL_Connectors
    Public Conn As SQLiteConnection
    Public Cmd As SQLiteCommand
    Public Rdr As SQLiteDataReader
    Public Trx As SQLiteTransaction

    Public Sub New(S As Integer)
        Conn = New SQLiteConnection
        Cmd = New SQLiteCommand
        Cmd = Conn.CreateCommand
    End Sub

    Public Sub Dispose()
        If Conn.State = ConnectionState.Open Then
            Conn.Close()
        End If
        If Conn IsNot Nothing Then
            Conn.Dispose()
        End If
        If Cmd IsNot Nothing Then
            Cmd.Dispose()
        End If
        If Rdr IsNot Nothing Then
            If Rdr.IsClosed = False Then
                Try
                    Rdr.Close()
                Catch ex As Exception

                End Try
            End If
            ' Errors from closing or disposing the reader are swallowed, so Dispose does not fail
            ' because of them.
            Try
                Rdr.Dispose()
            Catch ex As Exception

            End Try
        End If
    End Sub
End Structure
End Namespace
