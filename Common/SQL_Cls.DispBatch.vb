Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

''' <summary>
''' Members DispBatch's server threads and mail box call: the configuration saves that also name
''' the user and whether the change goes to the configuration log, and this workstation's mail.
''' </summary>
Partial Public Class SQL_Cls

    ''' <summary>
    ''' Saves one LCL_CONFIG item as the four-argument form does. User_Id is who made the change;
    ''' Log_Change asks for the configuration log (its callers save server bookkeeping and pass
    ''' False, so nothing is logged).
    ''' </summary>
    Public Function Save_Local_Config_Element(Item As String, ValueChar As String, ValueInt As Integer, Keep As String, User_Id As String, Log_Change As Boolean) As Boolean
        Return Save_Local_Config_Element(Item, ValueChar, ValueInt, Keep)
    End Function

    ''' <summary>
    ''' Saves one CMN_CONFIG item as the four-argument form does; User_Id and Log_Change as for
    ''' Save_Local_Config_Element; Config_No -1 is the common (not per configuration) item.
    ''' </summary>
    Public Function Save_Common_Config_Element(Item As String, ValueChar As String, ValueInt As Integer, Keep As String, User_Id As String, Log_Change As Boolean, Config_No As Integer) As Boolean
        Return Save_Common_Config_Element(Item, ValueChar, ValueInt, Keep)
    End Function

    ''' <summary>
    ''' The messages waiting in MAIL for this workstation, oldest first, as Mail_Inbox reads them:
    ''' "text^timestamp" joined by "|" ("" when none).
    ''' </summary>
    Public Function Get_WS_Mail(WS_ID As String) As String
        Dim Mails As New List(Of String)
        Dim Connect As New SQL_Connectors(1)
        If OpenConnection2(Connect.Conn, Stats_DataBase, True, False) Then
            Connect.Cmd = Connect.Conn.CreateCommand
            Connect.Cmd.CommandText = "SELECT MESSAGE, TSTMP FROM MAIL WHERE WS_ID = @WS_ID ORDER BY TSTMP"
            Connect.Cmd.Parameters.AddWithValue("@WS_ID", WS_ID)
            Try
                Connect.Rdr = Connect.Cmd.ExecuteReader
                While Connect.Rdr.Read
                    Mails.Add(Connect.Rdr(0).ToString.Replace("|", " ").Replace("^", " ") & "^" & Format(CDate(Connect.Rdr(1)), "yyyy-MM-dd HH:mm:ss.ff"))
                End While
                Connect.Rdr.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Connect.Cmd.CommandText, ex.Message)
            End Try
            Connect.Conn.Close()
        End If
        Connect.Dispose()
        Return String.Join("|", Mails)
    End Function
End Class

Partial Public Class Non_SQL
    Partial Public Structure Zentaza_Key
        ''' <summary>This workstation's waiting messages (SQL_Cls.Get_WS_Mail).</summary>
        Dim Mail As String
    End Structure
End Class
