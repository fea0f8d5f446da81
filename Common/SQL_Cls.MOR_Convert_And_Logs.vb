' Migrates old MOR and MAR item layouts in the REPORTING config table, writes backup log rows to
' the history database, saves a few config values, and compares positions within a list of
' schedules. Each database method builds its own MySQL connector and opens it with OpenConnection2
' against Config_DataBase or History_DataBase. It runs every statement on one command object, then
' closes the connection. If the open fails, no SQL runs, but the connector is still disposed.
Imports System.Data.SQLite
Imports Common.ListExtensions
Imports System.Windows.Forms
Imports Common.DataGridViewExtensions
Imports MySql.Data.MySqlClient
Imports Non_SQL
Imports SQL_Backup_CS

Partial Public Class SQL_Cls
    Implements IDisposable

#Region "Constants"
    ''' <summary>
    ''' Four-digit, zero-padded 24-hour time, so 9:05 PM gives "2105". Greater_Than_Current_Schedule
    ''' compares these strings with end_hour as text, which orders like time only when both sides
    ''' have this fixed width.
    ''' </summary>
    Public Const Std_Hour As String = "HHmm"
#End Region

#Region "Objects"
#End Region

#Region "Functions/Subs"
    ''' <summary>
    ''' Replaces each config's single block quantity and repeat flag with two quantities. When the
    ''' repeat flag is on, the quantity goes to MED and INT TIME gets 0; otherwise the reverse. For
    ''' example, config 5 with repeat "True" and quantity 3 gets a new INT TIME row of 0, its QTY
    ''' row renamed to MED with 3, and its repeat row deleted. A config that lacks either row keeps
    ''' the defaults: repeat off, quantity 1.
    ''' </summary>
    Public Sub Convert_MOR_Date_Block_Entries_in_Config()
        Dim LastConfig_No As Integer = -1
        Dim SQLConnector As New SQL_Connectors(SQL_Connectors.SQL_Type.MySQL_Type)
        Dim MOR_Convert As New MOR_CONVERT_Struc
        Dim MOR_CONVERT_List As New List(Of MOR_CONVERT_Struc)
        Dim CountRows As Integer = 0
        MOR_Convert.Repeat_DAte_Block = False
        MOR_Convert.Date_Block_Qty = 1
        ' Marks the empty case. If the query returns no rows, the final Add still stores this
        ' struct, and the loop below skips it because its Config_No is negative.
        MOR_Convert.Config_No = -2

        If OpenConnection2(SQLConnector.Conn, Config_DataBase, True, False) Then
            SQLConnector.Cmd = SQLConnector.Conn.CreateCommand
            SQLConnector.Cmd.CommandText = "SELECT VALUECHAR, VALUEINT, ITEM, CONFIG_NO FROM REPORTING T1 WHERE ITEM IN ('MOR REPEAT DATE BLOCK','MOR DATE BLOCK QTY') ORDER BY T1.CONFIG_NO"
            SQLConnector.Rdr = SQLConnector.Cmd.ExecuteReader
            While SQLConnector.Rdr.Read
                ' A change of CONFIG_NO after the first row closes the previous config's group:
                ' its struct is finished, stored, and replaced by a fresh one with default values.
                ' This depends on the ORDER BY; unsorted rows could split one config into two
                ' entries.
                If SQLConnector.Rdr.Item(3) <> LastConfig_No And CountRows > 0 Then
                    If MOR_Convert.Repeat_DAte_Block Then
                        MOR_Convert.Med_Date_Bloc_Qty = MOR_Convert.Date_Block_Qty
                        MOR_Convert.Int_Time_Date_Bloc_Qty = 0
                    Else
                        MOR_Convert.Int_Time_Date_Bloc_Qty = MOR_Convert.Date_Block_Qty
                        MOR_Convert.Med_Date_Bloc_Qty = 0
                    End If
                    MOR_CONVERT_List.Add(MOR_Convert)
                    MOR_Convert = New MOR_CONVERT_Struc
                    MOR_Convert.Repeat_DAte_Block = False
                    MOR_Convert.Date_Block_Qty = 1
                End If
                MOR_Convert.Config_No = CInt(SQLConnector.Rdr.Item(3))
                LastConfig_No = CInt(SQLConnector.Rdr.Item(3))
                CountRows += 1
                Select Case SQLConnector.Rdr.Item(2).ToString
                    Case "MOR REPEAT DATE BLOCK"
                        ' The flag is set only when VALUECHAR reads "True"; any other text leaves
                        ' it off.
                        MOR_Convert.Repeat_DAte_Block = (SQLConnector.Rdr.Item(0).ToString = "True")
                    Case "MOR DATE BLOCK QTY"
                        ' VALUEINT is read as text and converted, so a null VALUEINT becomes an
                        ' empty string, which CInt cannot convert.
                        MOR_Convert.Date_Block_Qty = CInt(SQLConnector.Rdr.Item(1).ToString)
                End Select
            End While
            SQLConnector.Rdr.Close()
            ' The last group never meets a CONFIG_NO change inside the loop, so it is finished and
            ' stored here.
            If MOR_Convert.Repeat_DAte_Block Then
                MOR_Convert.Med_Date_Bloc_Qty = MOR_Convert.Date_Block_Qty
                MOR_Convert.Int_Time_Date_Bloc_Qty = 0
            Else
                MOR_Convert.Int_Time_Date_Bloc_Qty = MOR_Convert.Date_Block_Qty
                MOR_Convert.Med_Date_Bloc_Qty = 0
            End If
            MOR_CONVERT_List.Add(MOR_Convert)

            For i = 0 To MOR_CONVERT_List.Count - 1
                If MOR_CONVERT_List.Item(i).Config_No < 0 Then Continue For
                ' Writes one new INT TIME row, with KEEP 'N', then renames the QTY row to MED in
                ' place and deletes the repeat row. If a config had no QTY row, the UPDATE matches
                ' nothing and no MED row results. A second run finds no old items and writes
                ' nothing.
                SQLConnector.Cmd.CommandText = "INSERT INTO REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('MOR INT TIME DATE BLOCK QTY',''," &
                                               MOR_CONVERT_List.Item(i).Int_Time_Date_Bloc_Qty.ToString & ",'N'," &
                                               MOR_CONVERT_List.Item(i).Config_No.ToString & ")"
                SQLConnector.Cmd.ExecuteNonQuery()
                SQLConnector.Cmd.CommandText = "UPDATE REPORTING SET ITEM = 'MOR MED DATE BLOCK QTY', VALUEINT = " & MOR_CONVERT_List.Item(i).Med_Date_Bloc_Qty.ToString &
                                  " WHERE ITEM = 'MOR DATE BLOCK QTY' AND CONFIG_NO = " & MOR_CONVERT_List.Item(i).Config_No.ToString
                SQLConnector.Cmd.ExecuteNonQuery()
                SQLConnector.Cmd.CommandText = "DELETE FROM REPORTING WHERE ITEM = 'MOR REPEAT DATE BLOCK' AND CONFIG_NO = " & MOR_CONVERT_List.Item(i).Config_No.ToString
                SQLConnector.Cmd.ExecuteNonQuery()
            Next
            SQLConnector.Conn.Close()
        End If
        SQLConnector.Dispose()
    End Sub

    ''' <summary>
    ''' For each config whose MAR TYPE is 'B', renames every item starting "MAR " to the same name
    ''' with "MOR ". An item is skipped if its MOR name already exists for that config, so existing
    ''' MOR values win and the MAR row stays. MAR TYPE itself matches the pattern, so the final
    ''' delete finds it only when it was not renamed.
    ''' </summary>
    Public Sub Convert_MAR_To_MOR_in_Config()
        Dim SQLConnector As New SQL_Connectors(SQL_Connectors.SQL_Type.MySQL_Type)
        Dim MAR_Config_List As New List(Of Integer)
        Dim MOR_Item_List As New List(Of String)
        If OpenConnection2(SQLConnector.Conn, Config_DataBase, True, False) Then
            SQLConnector.Cmd = SQLConnector.Conn.CreateCommand
            SQLConnector.Cmd.CommandText = "SELECT CONFIG_NO FROM REPORTING WHERE ITEM = 'MAR TYPE' AND VALUECHAR = 'B'"
            SQLConnector.Rdr = SQLConnector.Cmd.ExecuteReader
            While SQLConnector.Rdr.Read
                MAR_Config_List.Add(CInt(SQLConnector.Rdr.Item(0)))
            End While
            SQLConnector.Rdr.Close()
            For i = 0 To MAR_Config_List.Count - 1
                MOR_Item_List.Clear()
                ' Item names are gathered into a list and the reader is closed before any update,
                ' because the connection cannot run other statements while a reader is open.
                SQLConnector.Cmd.CommandText = "SELECT ITEM FROM REPORTING WHERE ITEM LIKE 'MAR %' AND CONFIG_NO = " & MAR_Config_List.Item(i).ToString
                SQLConnector.Rdr = SQLConnector.Cmd.ExecuteReader
                While SQLConnector.Rdr.Read
                    MOR_Item_List.Add(CStr(SQLConnector.Rdr.Item(0)))
                End While
                SQLConnector.Rdr.Close()
                For j = 0 To MOR_Item_List.Count - 1
                    SQLConnector.Cmd.Parameters.Clear()
                    ' Replace changes every "MAR " in the name, for example "MAR DATE" becomes
                    ' "MOR DATE". The same parameters serve both the count query and the update.
                    SQLConnector.Cmd.Parameters.AddWithValue("@NEW_ITEM", MOR_Item_List.Item(j).Replace("MAR ", "MOR "))
                    SQLConnector.Cmd.Parameters.AddWithValue("@OLD_ITEM", MOR_Item_List.Item(j))
                    SQLConnector.Cmd.CommandText = "SELECT COUNT(*) FROM REPORTING WHERE ITEM = @NEW_ITEM AND CONFIG_NO = " & MAR_Config_List.Item(i).ToString
                    ' A count of zero means no MOR item of that name exists yet for this config.
                    If SQLConnector.Cmd.ExecuteScalar = 0 Then
                        SQLConnector.Cmd.CommandText = "UPDATE REPORTING SET " &
                            "ITEM = @NEW_ITEM" &
                            " WHERE ITEM = @OLD_ITEM" &
                            " AND CONFIG_NO = " & MAR_Config_List.Item(i).ToString
                        SQLConnector.Cmd.ExecuteNonQuery()
                    End If
                Next
                ' Clears the rename parameters before the delete reuses the command.
                SQLConnector.Cmd.Parameters.Clear()
                SQLConnector.Cmd.CommandText = "DELETE FROM REPORTING WHERE ITEM = 'MAR TYPE' AND CONFIG_NO = " & MAR_Config_List.Item(i).ToString
                SQLConnector.Cmd.ExecuteNonQuery()
            Next
            SQLConnector.Conn.Close()
        End If
        SQLConnector.Dispose()
    End Sub

    ''' <summary>
    ''' Adds one detail row tied to the caller's backup timestamp string. Insert errors go to
    ''' Send_Error with the method name and SQL text and are not rethrown.
    ''' </summary>
    Public Sub Log_Backup_Detail(Msg As String, Backup_Tstamp As String)
        Dim SQLConnector As New SQL_Connectors(SQL_Connectors.SQL_Type.MySQL_Type)
        If OpenConnection2(SQLConnector.Conn, History_DataBase, True, False) Then
            SQLConnector.Cmd = SQLConnector.Conn.CreateCommand
            SQLConnector.Cmd.CommandText = "INSERT INTO HIST_BACKUP_DETAIL (TSTAMP, MSG) VALUES (@TSTAMP, @MSG)"
            SQLConnector.Cmd.Parameters.AddWithValue("@TSTAMP", Backup_Tstamp)
            SQLConnector.Cmd.Parameters.AddWithValue("@MSG", Msg)
            Try
                SQLConnector.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQLConnector.Cmd.CommandText, ex.Message)
            End Try
            SQLConnector.Conn.Close()
        End If
        SQLConnector.Dispose()
    End Sub

    ''' <summary>
    ''' Works like Log_Backup_Detail but writes to HIST_BACKUP, and prefixes the message with the
    ''' current date in "dddd, MMMM dd yyyy" form, then " - ".
    ''' </summary>
    Public Sub Log_Backup_History(Msg As String, Backup_Tstamp As String)
        Dim SQLConnector As New SQL_Connectors(SQL_Connectors.SQL_Type.MySQL_Type)
        If OpenConnection2(SQLConnector.Conn, History_DataBase, True, False) Then
            SQLConnector.Cmd = SQLConnector.Conn.CreateCommand
            SQLConnector.Cmd.CommandText = "INSERT INTO HIST_BACKUP (TSTAMP, MSG) VALUES (@TSTAMP, @MSG)"
            SQLConnector.Cmd.Parameters.AddWithValue("@TSTAMP", Backup_Tstamp)
            SQLConnector.Cmd.Parameters.AddWithValue("@MSG", Format(Now, "dddd, MMMM dd yyyy") & " - " & Msg)
            Try
                SQLConnector.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQLConnector.Cmd.CommandText, ex.Message)
            End Try
            SQLConnector.Conn.Close()
        End If
        SQLConnector.Dispose()
    End Sub

    Public Sub Save_Last_Refresh(Last_Refresh As Date, Item As String)
        ' Stores the date as sortable "yyyy-MM-dd HH:mm:ss" text under the given item name.
        Save_Common_Config_Element(Item, Format(Last_Refresh, "yyyy-MM-dd HH:mm:ss"), 0, "Y")

    End Sub

    Public Sub Set_Comm_Method(Value As String, Cur_Value As String)
        ' Saves only when the new value differs from the current one, so an unchanged method
        ' causes no write.
        If Cur_Value <> Value Then Save_Local_Config_Element("COMM METHOD", Value, 0, "Y")

    End Sub

    ''' <summary>
    ''' Returns True when Time falls in a later schedule slot than the current time. A time's slot
    ''' is the index of the first "DAY" entry whose end_hour is at or after it; the scan stops at
    ''' the first non-"DAY" entry, and the index stays 0 if nothing matches. For example, with DAY
    ''' ends "0800", "1200", "1800" and now "0930", the current slot is 1. Time "1500" gives slot 2,
    ''' so True; "1000" gives slot 1, so False.
    ''' </summary>
    Public Function Greater_Than_Current_Schedule(Time As String, Cedules As List(Of Schedule_struct)) As Boolean
        Dim Current_Time As String = Format(Now, Std_Hour)
        Dim Current_Time_As_Number As Integer
        Dim Time_As_Number As Integer = 0
        Dim Cnt As Integer = 0

        For i = 0 To Cedules.Count - 1
            If Cedules.Item(i).end_hour >= Current_Time And Cedules.Item(i).schedule_day = "DAY" Then
                Current_Time_As_Number = Cnt
                Exit For
            Else
                If Cedules.Item(i).schedule_day <> "DAY" Then
                    Current_Time_As_Number = Cnt
                    Exit For
                End If
            End If
            Cnt += 1
        Next
        Cnt = 0
        For i = 0 To Cedules.Count - 1
            If Cedules.Item(i).end_hour >= Time And Cedules.Item(i).schedule_day = "DAY" Then
                Time_As_Number = Cnt
                Exit For
            Else
                If Cedules.Item(i).schedule_day <> "DAY" Then
                    Time_As_Number = Cnt
                    Exit For
                End If
            End If
            Cnt += 1
        Next
        Greater_Than_Current_Schedule = Time_As_Number > Current_Time_As_Number
    End Function

#End Region

End Class
