Imports System.Data.SQLite

Namespace SQLite
Public Class SQLiteScript : Implements IDisposable
    Dim SQL As New SQL_Connectors(DB_Type.SQLite)
    Public Query As String
    Public Delimiter As Char
    Function Execute(ByRef Last_Error As Exception) As Integer
        Dim Rows As Integer = 0

        ' Each call builds a new command on the shared connection, which must already be open.
        If SQL.Cmd IsNot Nothing Then SQL.Cmd.Dispose()
        SQL.Cmd = SQL.Conn.CreateCommand
        SQL.Cmd.CommandText = Query
        Try
            Rows = SQL.Cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' Last_Error is set only on failure and never cleared on success, so callers should
            ' check for -1 rather than a leftover exception.
            Last_Error = ex
            Rows = -1
        End Try

        Return Rows
    End Function

    ''' <summary>
    ''' The caller keeps ownership of Conn; Dispose never closes it.
    ''' </summary>
    Sub New(Conn As SQLiteConnection)
        SQL.Conn = Conn
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If SQL.Cmd IsNot Nothing Then SQL.Cmd.Dispose()
                SQL.Cmd = Nothing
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
End Namespace
