Imports System.Data.SQLite

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' A timestamp column as the text the tables store and compare ("yyyy-MM-dd HH:mm:ss.ff", the
    ''' form LAST_TSTMP and the event stamps are written in). NULL gives "".
    ''' </summary>
    Public Function Return_TimeStamp(ByVal Rdr As IDataRecord, ByVal Idx As Integer) As String
        If Rdr.IsDBNull(Idx) Then Return ""
        Dim Value As Object = Rdr.GetValue(Idx)
        If TypeOf Value Is Date Then Return Format(CDate(Value), "yyyy-MM-dd HH:mm:ss.ff")
        Return Return_TimeStamp(Value.ToString)
    End Function

    ''' <summary>
    ''' The same form from a shown or stored date text; text that is no date is returned as is.
    ''' </summary>
    Public Function Return_TimeStamp(ByVal Value As String) As String
        Dim D As Date
        If Value Is Nothing Then Return ""
        If Date.TryParse(Value, D) OrElse Date.TryParse(Value, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, D) Then
            Return Format(D, "yyyy-MM-dd HH:mm:ss.ff")
        End If
        Return Value
    End Function

    ''' <summary>
    ''' SELECT of the table's DDL_DEF columns (engine Default_DB_Engine) in DDL_DEF order, the
    ''' order Build_Insert_Stmt reads the row in. Where_Clause (e.g. " WHERE IDNO = 5") goes last.
    ''' </summary>
    Public Function Build_Select(ByVal Tb_Name As String, ByVal DB As String, ByVal Where_Clause As String) As String
        Dim Cols As New List(Of String)
        Dim Lite As New SQLite_Connectors(1)
        If OpenConnection_Local_UnEncrypted(Lite.Conn, DDL_DataBase, Nothing) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT COL_NAME FROM DDL_DEF WHERE TB_NAME = @TB AND DB_NAME = @DB AND ENGINE = @ENGINE"
            Lite.Cmd.Parameters.AddWithValue("@TB", Tb_Name)
            Lite.Cmd.Parameters.AddWithValue("@DB", DB)
            Lite.Cmd.Parameters.AddWithValue("@ENGINE", Default_DB_Engine)
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
                While Lite.Reader.Read
                    Cols.Add(Lite.Reader(0).ToString)
                End While
                Lite.Reader.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Lite.Cmd.CommandText, ex.Message)
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()
        If Cols.Count = 0 Then Cols.Add("*")
        Return "SELECT " & String.Join(", ", Cols) & " FROM " & Tb_Name & " " & If(Where_Clause, "")
    End Function

    ''' <summary>
    ''' Fills NULLs of a local table with the DDL_DEF defaults, so that the copy into the rebuilt
    ''' table (NOT NULL columns) keeps every row. A default of width 0 is an SQL expression
    ''' (0, '', CURRENT_TIMESTAMP) and goes in as written; a NULL default is left alone.
    ''' </summary>
    Public Sub Apply_Default_to_Null_Columns(ByVal DB As String, ByVal Tb_Name As String)
        Dim Defs As New List(Of DDL_Def_Struc)
        Dim Lite As New SQLite_Connectors(1)
        If OpenConnection_Local_UnEncrypted(Lite.Conn, DDL_DataBase, Nothing) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF WHERE TB_NAME = @TB AND DB_NAME = @DB AND ENGINE = 'SQLITE'"
            Lite.Cmd.Parameters.AddWithValue("@TB", Tb_Name)
            Lite.Cmd.Parameters.AddWithValue("@DB", DB)
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
                While Lite.Reader.Read
                    Dim Def As DDL_Def_Struc
                    Def.Table_Name = Tb_Name
                    Def.Col_Name = Lite.Reader(0).ToString
                    Def.Col_Type = Lite.Reader(1).ToString
                    Def.Col_Length = CInt(Lite.Reader(2))
                    Def.Col_Default = Lite.Reader(3).ToString
                    Defs.Add(Def)
                End While
                Lite.Reader.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Lite.Cmd.CommandText, ex.Message)
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()
        If Defs.Count = 0 OrElse Not SQLite_Table_Exists(DB, Tb_Name) Then Return

        Dim Tbl As New SQLite_Connectors(1)
        If OpenConnection2(Tbl.Conn, DB, False, False) Then
            Tbl.Cmd = Tbl.Conn.CreateCommand
            For Each Def In Defs
                If Def.Col_Default.Trim.ToUpper = "NULL" Then Continue For
                Tbl.Cmd.Parameters.Clear()
                If Def.Col_Length = 0 Then
                    Tbl.Cmd.CommandText = "UPDATE " & Tb_Name & " SET " & Def.Col_Name & " = " & If(Def.Col_Default.Trim.Length = 0, "''", Def.Col_Default) & " WHERE " & Def.Col_Name & " IS NULL"
                Else
                    Tbl.Cmd.CommandText = "UPDATE " & Tb_Name & " SET " & Def.Col_Name & " = @DEF WHERE " & Def.Col_Name & " IS NULL"
                    Tbl.Cmd.Parameters.AddWithValue("@DEF", Def.Col_Default)
                End If
                Try
                    Tbl.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A column the old table lacks has nothing to fill.
                End Try
            Next
            Tbl.Conn.Close()
        End If
        Tbl.Dispose()
    End Sub

End Class
