Imports System.Net
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' The eMAR cloud database server (the vendor's in the field; this computer here). Its login
    ''' is the saved server login.
    ''' </summary>
    Public Shared eMAR_Cloud_Server As String = "LOCALHOST"

    ''' <summary>
    ''' Opens a connection to DB on Server with the saved login's port, user and password (the
    ''' store suffix as OpenConnection2 adds it). Gives "" when it opens, else the error text.
    ''' </summary>
    Private Function Open_Server_Connection(ByRef Conn As MySqlConnection, ByVal Server As String, ByVal DB As String) As String
        If MySQL_Auth.User Is Nothing Then MySQL_Auth = Load_MySql_Auth()
        If DB Is Nothing Then DB = ""
        If DB.Trim.Length > 0 And MySQL_Auth.Store_ID.Trim.Length > 0 And Not DB.Contains("_") Then DB = DB & "_" & MySQL_Auth.Store_ID
        Dim Csb As New MySqlConnectionStringBuilder
        Csb.Server = Server
        If IsNumeric(MySQL_Auth.Port) Then Csb.Port = CUInt(MySQL_Auth.Port)
        Csb.UserID = MySQL_Auth.User
        Csb.Password = MySQL_Auth.Password
        If DB.Trim.Length > 0 Then Csb.Database = DB
        If Conn Is Nothing Then Conn = New MySqlConnection
        Try
            Conn.ConnectionString = Csb.ConnectionString
            Conn.Open()
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Tests the saved server login (read again when Reload_Auth is set or Nothing). "" when the
    ''' server answers; given Nothing, the server's details instead: "SSL cipher|major version|
    ''' version|SSL in use". A failure gives the server's error text.
    ''' </summary>
    Public Function Test_DBMS_Connection(ByVal Reload_Auth As Boolean?) As String
        If Not Reload_Auth.HasValue OrElse Reload_Auth.Value Then MySQL_Auth = Load_MySql_Auth()
        Dim Conn As MySqlConnection = Nothing
        Dim Result As String = Open_Server_Connection(Conn, MySQL_Auth.Server, "")
        If Result.Length = 0 And Not Reload_Auth.HasValue Then
            Using Cmd As MySqlCommand = Conn.CreateCommand
                Cmd.CommandText = "SHOW SESSION STATUS LIKE 'Ssl_cipher'"
                Dim Cipher As String = ""
                Using Rdr As MySqlDataReader = Cmd.ExecuteReader
                    If Rdr.Read Then Cipher = Rdr(1).ToString
                End Using
                Dim Version As String = Conn.ServerVersion
                Result = Cipher & "|" & Version.Split("."c)(0) & "|" & Version & "|" & (Cipher.Length > 0).ToString
            End Using
        End If
        If Conn IsNot Nothing Then Conn.Dispose()
        Return Result
    End Function

    ''' <summary>
    ''' Tests the database DB on a pharmacy server of the group with the saved login: "" when it
    ''' opens, else the error text.
    ''' </summary>
    Public Function Test_eMAR_Pharmacy_Connection(ByVal DB As String, ByVal Server As String) As String
        Dim Conn As MySqlConnection = Nothing
        Dim Result As String = Open_Server_Connection(Conn, Server, DB)
        If Conn IsNot Nothing Then Conn.Dispose()
        Return Result
    End Function

    ''' <summary>
    ''' Tests the database DB on the eMAR cloud server: "" when it opens, else the error text.
    ''' </summary>
    Public Function Test_eMAR_Cloud_Connection(ByVal DB As String) As String
        Dim Conn As MySqlConnection = Nothing
        Dim Result As String = Open_Server_Connection(Conn, eMAR_Cloud_Server, DB)
        If Result.Length > 0 Then Result = "eMAR Cloud database " & DB & " : " & Result
        If Conn IsNot Nothing Then Conn.Dispose()
        Return Result
    End Function

    ''' <summary>
    ''' Opens the database DB on the eMAR cloud server with the saved login.
    ''' </summary>
    Public Shared Function Open_eMAR_Cloud_Connection(ByRef Conn As MySqlConnection, ByVal DB As String) As Boolean
        If Conn IsNot Nothing AndAlso Conn.State <> ConnectionState.Closed Then Return True
        Using Cls As New SQL_Cls(Nothing)
            Return Cls.Open_Server_Connection(Conn, eMAR_Cloud_Server, DB).Length = 0
        End Using
    End Function

    ''' <summary>
    ''' Records a failed web request like Save_Local_Web_Error: the request status, the HTTP status
    ''' when the server answered, and the message.
    ''' </summary>
    Public Sub Save_Local_Web_Exception(ByVal Thread As String, ByVal Method As String, ByVal Wex As WebException, ByVal Arguments As String)
        Dim Err As String = Wex.Status.ToString
        Dim Http As HttpWebResponse = TryCast(Wex.Response, HttpWebResponse)
        If Http IsNot Nothing Then Err &= " " & CInt(Http.StatusCode).ToString & " " & Http.StatusDescription
        Save_Local_Web_Error(Thread, Method, Err & " : " & Wex.Message, If(Arguments, ""))
    End Sub

    ''' <summary>
    ''' Writes every medication's hours of administration (AM/PM/SP/HS_HOA) as HH:mm, the form
    ''' the HOA readers parse ("8:00", "0800" and "8:00 AM" become "08:00"). Values that are no
    ''' time are left as they are.
    ''' </summary>
    Public Sub Standardize_HOAs()
        Dim SQL As New SQL_Connectors(1)
        Dim Changes As New List(Of String())
        If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, False, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT IDNO, PILL_NO, AM_HOA, PM_HOA, SP_HOA, HS_HOA FROM MEDS"
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader
                While SQL.Rdr.Read
                    Dim Row() As String = {SQL.Rdr(0).ToString, SQL.Rdr(1).ToString, "", "", "", ""}
                    Dim Changed As Boolean = False
                    For i As Integer = 2 To 5
                        Row(i) = Non_SQL.Return_Military_Time(SQL.Rdr(i), "HH:mm")
                        If Row(i) <> SQL.Rdr(i).ToString.Trim Then Changed = True
                    Next
                    If Changed Then Changes.Add(Row)
                End While
                SQL.Rdr.Close()
                SQL.Cmd.CommandText = "UPDATE MEDS SET AM_HOA = @AM, PM_HOA = @PM, SP_HOA = @SP, HS_HOA = @HS WHERE IDNO = @IDNO AND PILL_NO = @PILL_NO"
                For Each Row In Changes
                    SQL.Cmd.Parameters.Clear()
                    SQL.Cmd.Parameters.AddWithValue("@IDNO", Row(0))
                    SQL.Cmd.Parameters.AddWithValue("@PILL_NO", Row(1))
                    SQL.Cmd.Parameters.AddWithValue("@AM", Row(2))
                    SQL.Cmd.Parameters.AddWithValue("@PM", Row(3))
                    SQL.Cmd.Parameters.AddWithValue("@SP", Row(4))
                    SQL.Cmd.Parameters.AddWithValue("@HS", Row(5))
                    SQL.Cmd.ExecuteNonQuery()
                Next
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

    ''' <summary>
    ''' Brings the manual interface's saved grid columns (MAN_CONFIG, views MAIN, MEDS and PRTSEL)
    ''' to the form Save_GridView writes, "name##size". A row of the older form
    ''' "name##?##visible[##size]" is kept as "name##size" when visible (size -1 when it has none)
    ''' and dropped when hidden, as Load_Manual_Config reads it.
    ''' </summary>
    Public Sub Validate_Manual_Cfg_Fields()
        Dim SQLs As New SQLite_Connectors(1)
        Dim Old_Rows As New List(Of KeyValuePair(Of Long, String()))
        If OpenConnection2(SQLs.Conn, Manual_Interface_DataBase, False, True) Then
            SQLs.Cmd = SQLs.Conn.CreateCommand
            SQLs.Cmd.CommandText = "SELECT ROWID, VALUECHAR FROM MAN_CONFIG WHERE ITEM IN ('MAN INT VIEW MAIN', 'MAN INT VIEW MEDS', 'MAN INT VIEW PRTSEL')"
            Try
                SQLs.Reader = SQLs.Cmd.ExecuteReader
                While SQLs.Reader.Read
                    Dim Work As String() = Split(SQLs.Reader(1).ToString, "##")
                    If Work.Length >= 3 Then Old_Rows.Add(New KeyValuePair(Of Long, String())(CLng(SQLs.Reader(0)), Work))
                End While
                SQLs.Reader.Close()
                SQLs.Transaction = SQLs.Conn.BeginTransaction
                SQLs.Cmd.Transaction = SQLs.Transaction
                For Each Row In Old_Rows
                    SQLs.Cmd.Parameters.Clear()
                    SQLs.Cmd.Parameters.AddWithValue("@ID", Row.Key)
                    If Row.Value(2).ToUpper = "TRUE" Then
                        SQLs.Cmd.CommandText = "UPDATE MAN_CONFIG SET VALUECHAR = @VALUECHAR WHERE ROWID = @ID"
                        SQLs.Cmd.Parameters.AddWithValue("@VALUECHAR", Row.Value(0) & "##" & If(Row.Value.Length = 4, Row.Value(3), "-1"))
                    Else
                        SQLs.Cmd.CommandText = "DELETE FROM MAN_CONFIG WHERE ROWID = @ID"
                    End If
                    SQLs.Cmd.ExecuteNonQuery()
                Next
                SQLs.Transaction.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQLs.Cmd.CommandText, ex.Message)
            End Try
            SQLs.Conn.Close()
        End If
        SQLs.Dispose()
    End Sub

    ''' <summary>
    ''' The row filter under which a migration counts a table in its SQLite source and its server
    ''' target (string values in double quotes; the caller turns them into single quotes for the
    ''' server). The table definitions give no table a filter, so every table is counted and moved
    ''' whole, as Transfer_Table_From_DB moves its tables: "" for all.
    ''' </summary>
    Public Function Get_Where_Clause(ByVal Tb_Name As String, ByVal DB As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' After a master drug replication (Installation_Conversion_Task's install): the special process of each drug that the run
    ''' changed (NDC rows updated since SinceDate, "yyyy-MM-dd HH:mm:ss.ff", with a process set) is
    ''' applied again to the patients' medications of that NDC. False when the databases can't be
    ''' read or written.
    ''' </summary>
    Public Function ReApply_SPC_Process(ByVal SinceDate As String) As Boolean
        Dim Changed As New Dictionary(Of String, String)
        Dim SQLs As New SQL_Connectors(1)
        Dim Result As Boolean = False
        If OpenConnection2(SQLs.Conn, Drug_DataBase, True, False) Then
            Try
                SQLs.Cmd = SQLs.Conn.CreateCommand
                SQLs.Cmd.CommandText = "SELECT NDC_NO, SPC_PROCESS FROM NDC WHERE LAST_UPDT >= @SINCE AND SPC_PROCESS <> ''"
                SQLs.Cmd.Parameters.AddWithValue("@SINCE", SinceDate)
                SQLs.Rdr = SQLs.Cmd.ExecuteReader
                While SQLs.Rdr.Read
                    Changed(SQLs.Rdr(0).ToString) = SQLs.Rdr(1).ToString
                End While
                SQLs.Rdr.Close()
                Result = True
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQLs.Cmd.CommandText, ex.Message)
            End Try
            SQLs.Conn.Close()
        End If
        If Result AndAlso Changed.Count > 0 Then
            Result = False
            If OpenConnection2(SQLs.Conn, Manual_Interface_DataBase, True, False) Then
                Try
                    SQLs.Cmd = SQLs.Conn.CreateCommand
                    SQLs.Cmd.CommandText = "UPDATE MEDS SET SPC_PROCESS = @SPC WHERE NDC = @NDC"
                    For Each Drug In Changed
                        SQLs.Cmd.Parameters.Clear()
                        SQLs.Cmd.Parameters.AddWithValue("@SPC", Drug.Value)
                        SQLs.Cmd.Parameters.AddWithValue("@NDC", Drug.Key)
                        SQLs.Cmd.ExecuteNonQuery()
                    Next
                    Result = True
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQLs.Cmd.CommandText, ex.Message)
                End Try
                SQLs.Conn.Close()
            End If
        End If
        SQLs.Dispose()
        Return Result
    End Function

End Class
