''' <summary>
''' Opens password-protected SQLite database files under the common application data folder, and
''' bundles a connection with its command, reader and transaction so they can be cleaned up
''' together. Open_Sqlite first tries the stored password. If SQLite reports that the file is not a
''' database, it retries with an empty password and then tries to encrypt the file with the stored
''' one. SQLite_Connectors builds its command from its own connection, and its Dispose closes that
''' connection before releasing the command and any reader.
''' </summary>
Public Class SQL_Connectors
    Implements IDisposable
    ''' <summary>
    ''' Being a value type that holds references, copies of this structure share one connection,
    ''' command and reader.
    ''' </summary>
    Public Structure SQLite_Connectors
        Public Conn As SQLite.SQLiteConnection
        Public Cmd As SQLite.SQLiteCommand
        Public Rdr As SQLite.SQLiteDataReader
        Public Trx As SQLite.SQLiteTransaction
        Public Sub New(S As Integer)
            Conn = New SQLite.SQLiteConnection()
            Cmd = New SQLite.SQLiteCommand()
            Cmd = Conn.CreateCommand()
        End Sub
        Public Sub Dispose()
            If Conn IsNot Nothing AndAlso Conn.State = ConnectionState.Open Then
                Conn.Close()
            End If
            If Not Conn Is Nothing Then Conn.Dispose()
            If Not Cmd Is Nothing Then Cmd.Dispose()
            If Not Rdr Is Nothing Then
                If Not Rdr.IsClosed Then
                    Try
                        Rdr.Close()
                    Catch ex As Exception
                    End Try
                End If
                Try
                    Rdr.Dispose()
                Catch ex As Exception
                End Try
            End If
        End Sub
    End Structure
    Private DBPw As String = "YOUR_DB_PASSWORD"
    ''' <summary>
    ''' 26 is SQLite's "not a database" result code, which is also what opening an encrypted file
    ''' with a mismatched key reports.
    ''' </summary>
    Const Not_A_Database As Integer = 26

    Public Function Open_Sqlite(ByRef Conn As SQLite.SQLiteConnection, DB As String, Optional User_Msg As Boolean = True, Optional Reload_Auth As Boolean = True) As Boolean
        ' An already open connection is returned as True without rebuilding its path from DB.
        If Conn.State = ConnectionState.Closed Then
            ' An install path containing \Zentaza_LTC uses a separate Zentaza_LTC data folder, and
            ' the check is case-sensitive.
            If My.Application.Info.DirectoryPath.Contains("\Zentaza_LTC") Then
                Conn.ConnectionString = "Data Source=" &
                                    Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) &
                                    "\Zentaza_LTC\" & DB & ".DB3"
            Else
                ' For example, DB "Jobs" gives CommonApplicationData\Zentaza\Jobs.DB3.
                Conn.ConnectionString = "Data Source=" &
                                    Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) &
                                    "\Zentaza\" & DB & ".DB3"
            End If
            Try
                Conn.SetPassword(DBPw)
                Conn.Open()
                Return True
            Catch ex As SQLite.SQLiteException
                ' Treat the file as unencrypted, and if it opens, encrypt it with the stored
                ' password so later opens succeed on the first try.
                If ex.ErrorCode = Not_A_Database Then
                    Try
                        Conn.SetPassword("")
                        Conn.Open()
                        Conn.ChangePassword(DBPw)
                        Return True
                    Catch exx As Exception
                        ' If encrypting fails, the file is still opened without a password, so
                        ' False is returned only when that last open fails too.
                        Try
                            If Conn.State <> ConnectionState.Closed Then Conn.Close()
                            Conn.SetPassword("")
                            Conn.Open()
                            Return True
                        Catch exxx As Exception
                            Return False
                        End Try
                    End Try
                Else
                    ' Other SQLite errors end here, while non-SQLite exceptions reach the caller.
                    If User_Msg Then MsgBox("Connection to database Failed")
                    Return False
                End If
            End Try
        Else
            Return True
        End If
    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' This only records disposal; the structure's Dispose must be called separately.
        Me.disposedValue = True
    End Sub
    Private disposedValue As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
