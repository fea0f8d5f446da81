' Lists the named configurations stored in CFG_MGR and lets the user create a new one by copying
' the current default's settings, make the selected one the default, or delete a non-default one.
' Load_Config_List fills Cfg_List together with two parallel lists kept in the same NAME order, so
' index i in all three describes one CFG_MGR row, and the handlers read them through
' Cfg_List.SelectedIndex. Settings live in two stores opened on Config_DataBase: the SQL
' connection holds CFG_MGR, CONFIG and REPORTING, and the SQLite connection holds LCL_CONFIG. Each
' handler opens and closes its own connections and calls Load_Config_List again when it finishes.
Imports Zentaza.Common_Module.Common

Public Class Config_Mgr

    ''' <summary>
    ''' DFLT_CFG text per listed configuration, in Cfg_List order; "Y" marks the default.
    ''' </summary>
    Dim Cfg_Dflt As New List(Of String)
    ''' <summary>
    ''' CONFIG_NO per listed configuration, in Cfg_List order; delete statements are built from it.
    ''' </summary>
    Dim Cfg_No_Lst As New List(Of Integer)

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub
    ''' <summary>
    ''' Clears all three lists before refilling so their indexes stay aligned; if the connection
    ''' fails to open, all three stay empty and nothing is selected.
    ''' </summary>
    Sub Load_Config_List()
        Dim SQLS As New Common.SQL_Cls.SQL_Connectors(1)
        Cfg_List.Items.Clear()
        Cfg_Dflt.Clear()
        Cfg_No_Lst.Clear()
        If Common.OpenConnection2(SQLS.Conn, Common.Config_DataBase, True, False) Then
            SQLS.Cmd = SQLS.Conn.CreateCommand
            SQLS.Cmd.CommandText = "SELECT NAME, DFLT_CFG, CONFIG_NO from CFG_MGR order by NAME"
            SQLS.Rdr = SQLS.Cmd.ExecuteReader
            Do While SQLS.Rdr.Read
                Cfg_List.Items.Add(SQLS.Rdr(0))
                Cfg_Dflt.Add(SQLS.Rdr(1).ToString)
                Cfg_No_Lst.Add(CInt(SQLS.Rdr(2)))
            Loop
            SQLS.Rdr.Close()
            SQLS.Conn.Close()
        End If
        SQLS.Dispose()
        ' Selecting the first item raises Cfg_List_SelectedIndexChanged, which syncs the Default
        ' checkbox and the Delete button to that row.
        If Cfg_List.Items.Count > 0 Then Cfg_List.SelectedIndex = 0
    End Sub
    Private Sub Config_Mgr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        Load_Config_List()
    End Sub

    ''' <summary>
    ''' Prompts until it gets a usable name, then copies every CONFIG, REPORTING and LCL_CONFIG row
    ''' of the default configuration under a new number, and registers the name in CFG_MGR last.
    ''' </summary>
    Private Sub New_Config_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Facility_Btn.Click
        Dim SQLS As New Common.SQL_Cls.SQL_Connectors(1)
        Dim SQLL As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim SQL As String
        Dim L1, New_Cfg_Num, Old_Config As Integer
        Dim New_Cfg_Name As String = ""
        Dim SQL_Lst As New List(Of String)

        ' The prompt is prefilled with the previous attempt; a blank entry or Cancel leaves
        ' without any change, and a name over 25 characters or an existing one asks again.
        Do
            New_Cfg_Name = InputBox("New Configuration Name : ", "New Configuration", New_Cfg_Name)
            If New_Cfg_Name.Trim.Length > 25 Then
                MsgBox("Maximum 25 characters allowed in Configuration Name")

            ElseIf New_Cfg_Name.Trim.Length > 0 Then
                ' And, unlike AndAlso, evaluates both opens even when the first fails; on failure
                ' control goes to label 2, which disposes both connectors without closing them.
                If Common.OpenConnection2(SQLS.Conn, Common.Config_DataBase, True, False) And Common.OpenConnection2(SQLL.Conn, Common.Config_DataBase, True, True) Then
                    SQLS.Cmd = SQLS.Conn.CreateCommand
                    SQLL.Cmd = SQLL.Conn.CreateCommand
                    ' The name comparison ignores case and surrounding spaces, so "Test " clashes
                    ' with an existing "TEST".
                    SQLS.Cmd.CommandText = "SELECT COUNT(*) FROM CFG_MGR WHERE UPPER(NAME) = '" &
                                           New_Cfg_Name.ToUpper.Trim.Replace("'", "''") & "'"
                    L1 = SQLS.Cmd.ExecuteScalar
                    If L1 = 1 Then
                        MsgBox("This Config Name already exists")
                    Else
                        Exit Do
                    End If
                Else
                    GoTo 2
                End If
            Else
                Exit Sub
            End If
        Loop
        SQLS.Cmd.CommandText = "SELECT MAX(CONFIG_NO) FROM CFG_MGR "
        ' The new number is one above the highest in use, e.g. existing numbers 1, 2 and 5 give 6.
        New_Cfg_Num = SQLS.Cmd.ExecuteScalar + 1
        'Save Current Config using SQL connection
        SQLS.Cmd.CommandText = "SELECT CONFIG_NO FROM CFG_MGR WHERE DFLT_CFG = 'Y'"
        ' If no row is flagged 'Y', ExecuteScalar returns Nothing, which converts to 0, so rows
        ' with CONFIG_NO 0 are copied.
        Old_Config = SQLS.Cmd.ExecuteScalar
        ' The same command and connection run the inserts, so every row is read into SQL_Lst and
        ' the reader is closed before the transaction starts.
        SQLS.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG WHERE CONFIG_NO = " & Old_Config.ToString
        SQLS.Rdr = SQLS.Cmd.ExecuteReader
        SQL_Lst.Clear()
        Do While SQLS.Rdr.Read
            SQL = "INSERT INTO CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('"
            SQL &= SQLS.Rdr(0).ToString.Replace("'", "''") & "','"
            SQL &= SQLS.Rdr(1).ToString.Replace("'", "''") & "',"
            SQL &= SQLS.Rdr(2).ToString.Replace("'", "''") & ",'"
            SQL &= SQLS.Rdr(3).ToString.Replace("'", "''") & "',"
            SQL &= New_Cfg_Num.ToString & ")"
            SQL_Lst.Add(SQL)
        Loop
        SQLS.Rdr.Close()
        ' Each table is copied in its own transaction; a failure rolls back only that table's
        ' inserts and jumps to label 1, while tables copied earlier stay committed and no CFG_MGR
        ' row is added.
        Try
            SQLS.Trx = SQLS.Conn.BeginTransaction
            SQLS.Cmd.Transaction = SQLS.Trx
            For L1 = 0 To SQL_Lst.Count - 1
                SQLS.Cmd.CommandText = SQL_Lst(L1)
                SQLS.Cmd.ExecuteNonQuery()
            Next
            SQLS.Trx.Commit()
        Catch ex As Exception
            SQLS.Trx.Rollback()
            MsgBox("Error Creating New Config : " & ex.Message)
            GoTo 1
        End Try
        ' Same read-then-insert pattern as CONFIG, for the REPORTING rows of the default
        ' configuration.
        SQLS.Cmd.CommandText = ("SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM REPORTING WHERE CONFIG_NO = " & Old_Config.ToString)
        SQLS.Rdr = SQLS.Cmd.ExecuteReader
        SQL_Lst.Clear()
        Do While SQLS.Rdr.Read
            SQL = "INSERT INTO REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('"
            SQL &= SQLS.Rdr(0).ToString.Replace("'", "''") & "','"
            SQL &= SQLS.Rdr(1).ToString.Replace("'", "''") & "',"
            SQL &= SQLS.Rdr(2).ToString.Replace("'", "''") & ",'"
            SQL &= SQLS.Rdr(3).ToString.Replace("'", "''") & "',"
            SQL &= New_Cfg_Num.ToString & ")"
            SQL_Lst.Add(SQL)
        Loop
        SQLS.Rdr.Close()
        Try
            SQLS.Trx = SQLS.Conn.BeginTransaction
            SQLS.Cmd.Transaction = SQLS.Trx
            For L1 = 0 To SQL_Lst.Count - 1
                SQLS.Cmd.CommandText = SQL_Lst(L1)
                SQLS.Cmd.ExecuteNonQuery()
            Next
            SQLS.Trx.Commit()
        Catch ex As Exception
            SQLS.Trx.Rollback()
            MsgBox("Error Creating New Config : " & ex.Message)
            GoTo 1
        End Try
        'Save Current COnfig using SQlite connection
        SQLL.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM LCL_CONFIG WHERE CONFIG_NO = " & Old_Config.ToString
        ' LCL_CONFIG uses the same CONFIG_NO values as the SQL tables, so the default's number
        ' also selects its SQLite rows.
        SQLL.Rdr = SQLL.Cmd.ExecuteReader
        SQL_Lst.Clear()
        Do While SQLL.Rdr.Read
            SQL = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('"
            SQL &= SQLL.Rdr(0).ToString.Replace("'", "''") & "','"
            SQL &= SQLL.Rdr(1).ToString.Replace("'", "''") & "',"
            SQL &= SQLL.Rdr(2).ToString.Replace("'", "''") & ",'"
            SQL &= SQLL.Rdr(3).ToString.Replace("'", "''") & "',"
            SQL &= New_Cfg_Num.ToString & ")"
            SQL_Lst.Add(SQL)
        Loop
        SQLL.Rdr.Close()
        Try
            SQLL.Trx = SQLL.Conn.BeginTransaction
            For L1 = 0 To SQL_Lst.Count - 1
                SQLL.Cmd.CommandText = SQL_Lst(L1)
                SQLL.Cmd.ExecuteNonQuery()
            Next
            SQLL.Trx.Commit()
        Catch ex As Exception
            SQLL.Trx.Rollback()
            MsgBox("Error Creating New Config : " & ex.Message)
            GoTo 1
        End Try
        ' The CFG_MGR row is added only after all settings were copied, with DFLT_CFG 'N', so the
        ' new configuration never becomes default here.
        SQLS.Trx = SQLS.Conn.BeginTransaction
        SQLS.Cmd.Transaction = SQLS.Trx
        SQLS.Cmd.CommandText = "INSERT INTO CFG_MGR (CONFIG_NO, NAME, DFLT_CFG) VALUES (" & New_Cfg_Num.ToString & ",'" & New_Cfg_Name.Trim.Replace("'", "''") & "','N')"
        Try
            SQLS.Cmd.ExecuteNonQuery()
            SQLS.Trx.Commit()
        Catch ex As Exception
            MsgBox("Error Creating New Config : " & ex.Message)
            GoTo 1
        End Try
        ' The button the user presses is not read.
        MsgBox("New Config Created Successfully" & vbCrLf & _
               "Note : New Configuration has been copied from Default Configuration", MsgBoxStyle.OkCancel + MsgBoxStyle.Information)
1:
        ' Label 1 closes both connections after success or a copy failure.
        SQLS.Conn.Close()
        SQLL.Conn.Close()
2:
        ' Label 2 is also the target when opening failed, so both connectors are disposed on every
        ' path.
        SQLS.Dispose()
        SQLL.Dispose()
        ' Reloading shows the new name and resets the selection to the first item.
        Load_Config_List()

    End Sub

    Private Sub Cfg_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cfg_List.SelectedIndexChanged
        ' The handler is detached while Checked is set from code so that doing so does not run the
        ' default update, and attached again afterwards; the default configuration can't be
        ' deleted.
        RemoveHandler Dflt_Config.CheckedChanged, AddressOf Dflt_Config_CheckedChanged
        If Cfg_Dflt(Cfg_List.SelectedIndex) = "Y" Then
            Dflt_Config.Checked = True
            Delete_Cfg.Enabled = False
        Else
            Dflt_Config.Checked = False
            Delete_Cfg.Enabled = True
        End If
        AddHandler Dflt_Config.CheckedChanged, AddressOf Dflt_Config_CheckedChanged

    End Sub

    ''' <summary>
    ''' Only reacts to user changes, since it is attached only between programmatic updates.
    ''' Unchecking just warns; the closing reload resets the checkbox from the first row. Checking
    ''' flags the selected name 'Y' and every other name 'N' in one transaction, matched by
    ''' upper-cased, trimmed name.
    ''' </summary>
    Private Sub Dflt_Config_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim SQLS As New Common.SQL_Cls.SQL_Connectors(1)
        If Not Dflt_Config.Checked Then
            MsgBox("Cannot Remove Default Config" & vbCrLf & _
                   "To Set default configuration, select the Configuration and then check the Default", vbCritical)
        ElseIf Common.OpenConnection2(SQLS.Conn, Common.Config_DataBase, True, False) Then
            SQLS.Cmd = SQLS.Conn.CreateCommand
            SQLS.Trx = SQLS.Conn.BeginTransaction
            SQLS.Cmd.Transaction = SQLS.Trx
            SQLS.Cmd.CommandText = "UPDATE CFG_MGR SET DFLT_CFG = 'Y' WHERE UPPER(NAME) = '" &
                Cfg_List.Text.ToUpper.Trim.Replace("'", "''") & "'"
            Try
                SQLS.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                SQLS.Trx.Rollback()
                MsgBox("Error Updating Default Config : " & ex.Message)
                GoTo 1
            End Try
            SQLS.Cmd.CommandText = "UPDATE CFG_MGR SET DFLT_CFG = 'N' WHERE UPPER(NAME) <> '" &
                Cfg_List.Text.ToUpper.Trim.Replace("'", "''") & "'"
            Try
                SQLS.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                SQLS.Trx.Rollback()
                MsgBox("Error Updating DEfault Config : " & ex.Message)
                GoTo 1
            End Try
            ' Both updates are committed together, so either both flags change or neither does.
            SQLS.Trx.Commit()
            MsgBox("Default Changed", MsgBoxStyle.OkCancel + MsgBoxStyle.Information)
1:
            SQLS.Conn.Close()

        End If
        SQLS.Dispose()
        ' Runs on every path, so the list reflects the stored flags and the selection returns to
        ' the first item.
        Load_Config_List()

    End Sub

    ''' <summary>
    ''' Deletes the selected configuration's CFG_MGR, CONFIG and REPORTING rows in one SQL
    ''' transaction, then its LCL_CONFIG rows on the SQLite connection without a transaction.
    ''' </summary>
    Private Sub Delete_Cfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Cfg.Click
        If MsgBox("Are you sure you want to delete this Configuration ?", vbYesNo) = vbYes Then
            Dim SQLS As New Common.SQL_Cls.SQL_Connectors(1)
            Dim SQLL As New Common.SQL_Cls.SQLite_Connectors(1)
            If Common.OpenConnection2(SQLS.Conn, Common.Config_DataBase, True, False) Then
                SQLS.Cmd = SQLS.Conn.CreateCommand
                SQLS.Trx = SQLS.Conn.BeginTransaction
                SQLS.Cmd.Transaction = SQLS.Trx
                ' The row is chosen by the CONFIG_NO stored at the selected index, not by the
                ' displayed name.
                SQLS.Cmd.CommandText = "DELETE FROM CFG_MGR WHERE CONFIG_NO = " & Cfg_No_Lst(Cfg_List.SelectedIndex).ToString
                Try
                    SQLS.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    SQLS.Trx.Rollback()
                    MsgBox("Error Deleting Config : " & ex.Message)
                    GoTo 1
                End Try
                SQLS.Cmd.CommandText = "DELETE FROM CONFIG WHERE CONFIG_NO = " & Cfg_No_Lst(Cfg_List.SelectedIndex).ToString
                Try
                    SQLS.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    SQLS.Trx.Rollback()
                    MsgBox("Error Deleting Config : " & ex.Message)
                    GoTo 1
                End Try
                SQLS.Cmd.CommandText = "DELETE FROM REPORTING WHERE CONFIG_NO = " & Cfg_No_Lst(Cfg_List.SelectedIndex).ToString
                Try
                    SQLS.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    SQLS.Trx.Rollback()
                    MsgBox("Error Deleting Config : " & ex.Message)
                    GoTo 1
                End Try
                SQLS.Trx.Commit()
                MsgBox("Configuration Deleted")
1:
                SQLS.Conn.Close()
            End If
            ' Runs whether the SQL deletes committed, rolled back or never opened, since it
            ' depends only on the SQLite connection opening.
            If Common.OpenConnection2(SQLL.Conn, Common.Config_DataBase, True, True) Then
                SQLL.Cmd = SQLL.Conn.CreateCommand
                SQLL.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE CONFIG_NO = " & Cfg_No_Lst(Cfg_List.SelectedIndex).ToString
                Try
                    SQLL.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Error Deleting Config : " & ex.Message)
                End Try
                SQLL.Conn.Close()
            End If
            SQLS.Dispose()
            SQLL.Dispose()
            ' Reloading removes the deleted name and selects the first remaining item.
            Load_Config_List()
        End If

    End Sub


End Class
