' Opens connections for the backup code. Open_Sqlite maps a database name to a password-protected
' local SQLite file and opens it, and Open_MySQL builds a connection string from a
' DBMS_Auth_Struc. The connector structures bundle connection, command, reader and transaction,
' and their Dispose releases them. Callers create one with New(1), open its Conn, take a command
' from it, then dispose the structure.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Public Class SQL_Connectors
    Implements IDisposable

    ''' <summary>
    ''' As a structure, a copy holds the same object references, so disposing through any copy
    ''' releases the shared objects.
    ''' </summary>
    Structure MySQL_Connectors
        Public Conn As MySqlConnection ' My Database Connection Object
        Public Cmd As MySqlCommand ' My Database Command
        Public Rdr As MySqlDataReader ' My Data Reader Object
        Public Trx As MySqlTransaction
        ''' <summary>
        ''' S is unused. Structures cannot declare a parameterless Sub New, so the parameter is what
        ''' lets callers get Conn and Cmd created.
        ''' </summary>
        Public Sub New(S As Integer)
            Conn = New MySqlConnection
            Cmd = New MySqlCommand
        End Sub
        Public Sub Dispose()
            ' Conn may be Nothing, and its State is read only when it is set.
            If IsNothing(Conn) = False AndAlso Conn.State = ConnectionState.Open Then Conn.Close()
            If IsNothing(Conn) = False Then Conn.Dispose()
            If IsNothing(Cmd) = False Then Cmd.Dispose()
            If IsNothing(Trx) = False Then Trx.Dispose()
            ' Reader errors are swallowed, so a failing reader cannot stop Dispose.
            If IsNothing(Rdr) = False Then
                If Rdr.IsClosed = False Then
                    Try : Rdr.Close() : Catch ex As Exception : End Try
                End If
                Try : Rdr.Dispose() : Catch ex As Exception : End Try
            End If
        End Sub
    End Structure

    Structure SQLite_Connectors
        Public Conn As SQLiteConnection ' My Database Connection Object
        Public Cmd As SQLiteCommand ' My Database Command
        Public Rdr As SQLiteDataReader ' My Data Reader Object
        Public Trx As SQLiteTransaction
        Public Sub New(S As Integer)
            Conn = New SQLiteConnection
            Cmd = New SQLiteCommand
        End Sub
        Public Sub Dispose()
            ' Conn may be Nothing, and its State is read only when it is set.
            If IsNothing(Conn) = False AndAlso Conn.State = ConnectionState.Open Then Conn.Close()
            If IsNothing(Conn) = False Then Conn.Dispose()
            If IsNothing(Cmd) = False Then Cmd.Dispose()
            If IsNothing(Rdr) = False Then
                If Rdr.IsClosed = False Then
                    Try : Rdr.Close() : Catch ex As Exception : End Try
                End If
                Try : Rdr.Dispose() : Catch ex As Exception : End Try
            End If
        End Sub
    End Structure

    Structure DBMS_Auth_Struc
        Dim Server As String
        Dim Port As String
        Dim User As String
        Dim Password As String
        Dim WS_ID As String
    End Structure

    Public Function Open_Sqlite(ByRef Conn As SQLiteConnection,
                            DB As String,
                            Optional User_Msg As Boolean = True,
                            Optional Reload_Auth As Boolean = True) As Boolean
        ' Any state other than Closed returns True unchanged, even if the connection points at a
        ' different file.
        If Conn.State = ConnectionState.Closed Then
            ' The folder under CommonApplicationData depends on the application directory path.
            ' For DB "Stock" the source is that folder plus \Stock.DB3.
            If My.Application.Info.DirectoryPath.Contains("\Zentaza_LTC") Then
                Conn.ConnectionString = "Data Source=" +
                    Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) +
                    "\Zentaza_LTC\" + DB + ".DB3"
            Else
                Conn.ConnectionString = "Data Source=" +
                    Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) +
                    "\Zentaza\" + DB + ".DB3"
            End If
            Try
                Conn.SetPassword("<SQLITE_DB_PASSWORD>")
                Conn.Open()
                Open_Sqlite = True
            Catch ex As Global.System.IO.FileNotFoundException
                ' No encryption codec (under Mono the SEE licence assembly is missing): the file
                ' opens without a password.
                Try
                    Conn.SetPassword("")
                    Conn.Open()
                Catch ex1 As Exception
                    Return False
                End Try
            Catch ex As SQLiteException
                ' NotADb means the file could not be read with the password, so it is opened
                ' without one and ChangePassword adds it. Later opens then succeed on the first
                ' try.
                If ex.ErrorCode = SQLiteErrorCode.NotADb Then
                    Try
                        Conn.SetPassword("")
                        Conn.Open()
                        Conn.ChangePassword("<SQLITE_DB_PASSWORD>")
                        Open_Sqlite = True
                    Catch ex1 As Exception
                        ' If adding the password fails, the file is reopened without one and used
                        ' as is.
                        Try
                            Conn.Close()
                            Conn.SetPassword("")
                            Conn.Open()
                            Open_Sqlite = True
                        Catch ex2 As Exception
                            Return False
                        End Try
                    End Try
                Else
                    If User_Msg = True Then
                        MsgBox("Connection to database Failed")
                    End If
                    Return False
                End If
            End Try
            ' Reached by every path that did not return False, including the fallback that never
            ' sets Open_Sqlite.
            Return True
        Else
            Return True
        End If
    End Function

    Public Function Open_MySQL(ByRef Conn As MySqlConnection, DB As String, MySQL_Auth As DBMS_Auth_Struc) As Boolean
        Dim Server As String = MySQL_Auth.Server
        Dim port As String
        Dim user As String = MySQL_Auth.User
        port = MySQL_Auth.Port
        Dim pass As String = MySQL_Auth.Password
        Open_MySQL = True
        If Conn.State = ConnectionState.Closed Then
            ' The builder quotes values, so a password containing ; or = stays one value.
            Dim csb As New MySqlConnectionStringBuilder()
            csb("Server") = Server
            csb("Port") = port
            ' For DB " ", Trim gives length 0, so no default database is set.
            If DB.Trim.Length > 0 Then
                csb("Database") = DB
            End If
            csb("User") = user
            csb("Password") = pass
            Conn.ConnectionString = csb.ConnectionString

            Try : Conn.Open()
            Catch ex As Exception : Return False
            End Try
        End If
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' SQL_Connectors owns no connections, so its Dispose only records that it ran.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
