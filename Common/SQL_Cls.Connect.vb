Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' The one password of the local SQLite files (the code held placeholders in its places). The
    ''' Linux SQLite interop has no encryption codec and throws on any non-empty password, so the
    ''' files are plain and the value is empty on this platform.
    ''' </summary>
    Public Shared SQLite_Password As String = ""

    ''' <summary>
    ''' Opens the local SQLite file DB.DB3 in DataDir. An open connection is returned as it is.
    ''' A file that does not open under the password is opened again without one, as
    ''' OpenConnection_Local_UnEncrypted does. Reload_Auth has no meaning for a local file.
    ''' </summary>
    Public Function OpenConnection2(ByRef Conn As SQLiteConnection, ByVal DB As String, Optional ByVal User_Msg As Boolean = True, Optional ByVal Reload_Auth As Boolean = True) As Boolean
        If Conn Is Nothing Then Conn = New SQLiteConnection
        If Conn.State <> ConnectionState.Closed Then Return True
        Conn.ConnectionString = "Data Source=" & DataDir & "\" & DB & ".DB3"
        Try
            If SQLite_Password.Length > 0 Then Conn.SetPassword(SQLite_Password)
            Conn.Open()
            Return True
        Catch ex As SQLiteException
            If ex.ErrorCode = SQLiteErrorCode.NotADb And SQLite_Password.Length > 0 Then
                Try
                    Conn.SetPassword("")
                    Conn.Open()
                    Return True
                Catch ex2 As Exception
                End Try
            End If
        Catch ex As Exception
            ' Not sent to Send_Error: it records into a SQLite file through this same method.
        End Try
        If User_Msg Then MsgBox("Connection to database " & DB & " Failed")
        Return False
    End Function

    ''' <summary>
    ''' Opens a server connection with the saved login (MySQL_Auth, read again from MYSQLCFG when
    ''' Reload_Auth is set or when no login was read yet). A database name without "_" gets the
    ''' store suffix, e.g. DISPCFG with store 12 opens DISPCFG_12; an empty DB opens no schema.
    ''' </summary>
    Public Function OpenConnection2(ByRef Conn As MySqlConnection, ByVal DB As String, Optional ByVal User_Msg As Boolean = True, Optional ByVal Reload_Auth As Boolean = True) As Boolean
        If Conn Is Nothing Then Conn = New MySqlConnection
        If Conn.State <> ConnectionState.Closed Then Return True
        If Reload_Auth Or MySQL_Auth.User Is Nothing Then MySQL_Auth = Load_MySql_Auth()
        If DB Is Nothing Then DB = ""
        If DB.Trim.Length > 0 And MySQL_Auth.Store_ID.Trim.Length > 0 And Not DB.Contains("_") Then
            DB = DB & "_" & MySQL_Auth.Store_ID
        End If
        Dim Csb As New MySqlConnectionStringBuilder
        Csb.Server = MySQL_Auth.Server
        If IsNumeric(MySQL_Auth.Port) Then Csb.Port = CUInt(MySQL_Auth.Port)
        Csb.UserID = MySQL_Auth.User
        Csb.Password = MySQL_Auth.Password
        If DB.Trim.Length > 0 Then Csb.Database = DB
        Conn.ConnectionString = Csb.ConnectionString
        Try
            Conn.Open()
            Return True
        Catch ex As Exception
            Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, DB, ex.Message)
        End Try
        If User_Msg Then MsgBox("Connection to database " & DB & " Failed")
        Return False
    End Function

    ''' <summary>
    ''' The saved server login, as Save_Connection_Detail writes it into the CONFIG table of the
    ''' local MYSQLCFG database (items MYSQL_SERVER, MYSQL_PORT, MYSQL_USER, MYSQL_PW ...). What is
    ''' not saved keeps its default: LOCALHOST, port 3306, no store.
    ''' </summary>
    Public Function Load_MySql_Auth() As DBMS_Auth_Struc
        Dim Auth As New DBMS_Auth_Struc
        Auth.Server = "LOCALHOST" : Auth.Port = "3306" : Auth.User = "" : Auth.Password = ""
        Auth.Store_ID = "" : Auth.WS_ID = "" : Auth.Pharm_Server = "" : Auth.Pharm_Server2 = ""
        Auth.New_Install = False
        ' Nothing saved yet: the defaults (a read creates no MYSQLCFG file).
        If Not My.Computer.FileSystem.FileExists(DataDir & "\MYSQLCFG.DB3") Then Return Auth
        Dim Lite As New SQLite_Connectors(1)
        If OpenConnection2(Lite.Conn, "MYSQLCFG", False, False) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Lite.Cmd.CommandText = "SELECT ITEM, VALUECHAR FROM CONFIG WHERE ITEM LIKE 'MYSQL%'"
            Try
                Lite.Reader = Lite.Cmd.ExecuteReader
                While Lite.Reader.Read
                    Dim Value As String = Lite.Reader(1).ToString
                    Select Case Lite.Reader(0).ToString
                        Case "MYSQL_SERVER" : Auth.Server = Value
                        Case "MYSQL_PORT" : Auth.Port = Value
                        Case "MYSQL_USER" : Auth.User = Value
                        Case "MYSQL_PW" : Auth.Password = Value
                        Case "MYSQL_WS_ID" : Auth.WS_ID = Value
                        Case "MYSQL_STORE_ID" : Auth.Store_ID = Value
                        Case "MYSQL_PHARM_SERVER" : Auth.Pharm_Server = Value
                        Case "MYSQL_PHARM_SERVER2" : Auth.Pharm_Server2 = Value
                        Case "MYSQL_NEW_INSTALL" : Auth.New_Install = (Value = True.ToString)
                    End Select
                End While
                Lite.Reader.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Lite.Cmd.CommandText, ex.Message)
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()
        Return Auth
    End Function

    ''' <summary>
    ''' Saves the server login into MYSQLCFG (the table comes from Validate_SQlite_Database) and
    ''' makes it the current one.
    ''' </summary>
    Public Sub Save_Connection_Detail(ByVal Auth As DBMS_Auth_Struc)
        Dim Items As New Dictionary(Of String, String) From {
            {"MYSQL_SERVER", Auth.Server}, {"MYSQL_PORT", Auth.Port}, {"MYSQL_USER", Auth.User},
            {"MYSQL_PW", Auth.Password}, {"MYSQL_WS_ID", Auth.WS_ID}, {"MYSQL_STORE_ID", Auth.Store_ID},
            {"MYSQL_PHARM_SERVER", Auth.Pharm_Server}, {"MYSQL_PHARM_SERVER2", Auth.Pharm_Server2},
            {"MYSQL_NEW_INSTALL", Auth.New_Install.ToString}}
        Dim Lite As New SQLite_Connectors(1)
        If OpenConnection2(Lite.Conn, "MYSQLCFG", True, False) Then
            Lite.Cmd = Lite.Conn.CreateCommand
            Try
                Lite.Transaction = Lite.Conn.BeginTransaction
                Lite.Cmd.Transaction = Lite.Transaction
                Lite.Cmd.CommandText = "DELETE FROM CONFIG WHERE ITEM LIKE 'MYSQL%'"
                Lite.Cmd.ExecuteNonQuery()
                Lite.Cmd.CommandText = "INSERT INTO CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES (@ITEM, @VALUE, 0, 'Y', 0)"
                For Each Item In Items
                    Lite.Cmd.Parameters.Clear()
                    Lite.Cmd.Parameters.AddWithValue("@ITEM", Item.Key)
                    Lite.Cmd.Parameters.AddWithValue("@VALUE", If(Item.Value, ""))
                    Lite.Cmd.ExecuteNonQuery()
                Next
                Lite.Transaction.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Lite.Cmd.CommandText, ex.Message)
            End Try
            Lite.Conn.Close()
        End If
        Lite.Dispose()
        MySQL_Auth = Load_MySql_Auth()
    End Sub

    ''' <summary>
    ''' Lets the window process its messages during a long loop.
    ''' </summary>
    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

End Class
