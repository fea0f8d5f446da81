' A SQL query editor form that reads table, column and index metadata from a local SQLite catalog
' (the DDL_DEF and INDEXES tables) and runs statements the user types against a chosen database.
' Setting the selected index in Load fires Load_DB_List, which fills Database_List and selects its
' first entry; that in turn fires Database_List_SelectedIndexChanged, which rebuilds the table
' tree. The tree's context-menu handlers write generated INSERT, SELECT or CREATE TABLE text into
' Label1, and Button1 copies it to the clipboard. Exec_Button_Click reads results on the UI thread
' and yields through Common.DoEvents, so Abort_Button can set the shared Stop_Requested flag
' during a read.
Imports System.Data.SqlClient
Imports System.Security
Imports System.IO.Compression
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports Common


Public Class SQL_Query

    ''' <summary>
    ''' Set by Abort_Button_Click and polled inside Exec_Button_Click's read loop; it is reset to
    ''' False at the start of each SELECT.
    ''' </summary>
    Private Stop_Requested As Boolean
    ''' <summary>
    ''' Built from the command-line arguments; it supplies the connections, the catalog database
    ''' path and the Run_In_LTC_Mode flag that Load sets and Load_DB_List reads.
    ''' </summary>
    Private Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Private Cmn_nonsql As New Common.Non_SQL
    ''' <summary>
    ''' The executable's file major version, appended after the assembly version in the window
    ''' title.
    ''' </summary>
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart

    ''' <summary>
    ''' Rebuilds the database list for the selected engine from the catalog. It runs whenever
    ''' DB_Engine's selection changes, which includes the selection made in SQL_Query_Load.
    ''' </summary>
    Public Sub Load_DB_List() Handles DB_Engine.SelectedIndexChanged
        Dim Local_DB As New Common.SQL_Cls.SQLite_Connectors(1)

        ' The list is cleared before the catalog is opened, so a failed open still leaves a list
        ' holding only DISPRESTORE.
        Database_List.Items.Clear()
        If Me.Common.OpenConnection_Local_UnEncrypted(Local_DB.Conn, Me.Common.DDL_DataBase, Nothing) Then

            Local_DB.Cmd = Local_DB.Conn.CreateCommand()
            Local_DB.Cmd.CommandText = "SELECT DISTINCT DB_NAME FROM DDL_DEF WHERE ENGINE = @ENGINE "
            Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
            ' Outside LTC mode, catalog databases whose names begin with LTC are hidden. The
            ' filter is appended before ORDER BY because the clause order matters.
            If Me.Common.Run_In_LTC_Mode = False Then Local_DB.Cmd.CommandText += " AND DB_NAME NOT LIKE 'LTC%'"
            Local_DB.Cmd.CommandText += " ORDER by DB_NAME"

            Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

            While Local_DB.Rdr.Read
                Database_List.Items.Add(Local_DB.Rdr(0).ToString)
            End While
            Local_DB.Rdr.Close()
            Local_DB.Conn.Close()
        End If

        ' DISPRESTORE is always appended, after the sorted catalog names, whether or not the
        ' catalog could be read.
        Database_List.Items.Add("DISPRESTORE")
        ' Selecting index 0 fires Database_List_SelectedIndexChanged, which reloads the table tree
        ' for that database.
        Database_List.SelectedIndex = 0
        Query_Text.Text = ""
        Local_DB.Dispose()
    End Sub
    ''' <summary>
    ''' The form only stays open when one of the command-line arguments equals the fixed launch key;
    ''' an LTC argument also turns on LTC mode.
    ''' </summary>
    Private Sub SQL_Query_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim Key_Found As Boolean = False

        Me.Icon = Me.Common.Get_App_Icon(False)
        Me.ControlBox = True

        For n As Integer = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs(n) = "LAUNCH_KEY_PLACEHOLDER" Then
                Key_Found = True
            ElseIf My.Application.CommandLineArgs(n).ToString = "LTC" Then
                Me.Common.Run_In_LTC_Mode = True
            End If
        Next
        ' Closing inside Load ends the form before any engine is set up, so none of the later
        ' selection events run.
        If Key_Found = False Then
            Me.Close()
            Exit Sub
        End If


        DB_Engine.Items.Clear()
        DB_Engine.Items.Add("SQLITE")
        ' For assembly major versions below 10 only SQLITE is offered. From 10 upward MYSQL is
        ' added and selected. Either selection raises DB_Engine.SelectedIndexChanged and so runs
        ' Load_DB_List.
        If My.Application.Info.Version.Major < 10 Then
            DB_Engine.SelectedIndex = 0
        Else
            DB_Engine.Items.Add("MYSQL")
            DB_Engine.SelectedIndex = 1
        End If
        Query_Text.Text = ""
        ' Row_Limit.Text is later read with CInt as the maximum number of rows to show, so its
        ' items must be numeric.
        Row_Limit.SelectedIndex = 1
        If Me.Common.Run_In_LTC_Mode = True Then
            Text = "SQL Query Editor  v" & My.Application.Info.Version.ToString & "." & Me.CurPatch_No.ToString & " eMAR"
        Else
            Text = "SQL Query Editor  v" & My.Application.Info.Version.ToString & "." & Me.CurPatch_No.ToString
        End If

    End Sub
    ''' <summary>
    ''' Runs the selected text, or the whole editor text when nothing is selected. A statement
    ''' starting with SELECT fills the grid, up to the row limit. Any other statement goes to
    ''' ExecuteNonQuery and reports its affected-row count.
    ''' </summary>
    Private Sub Exec_Button_Click(sender As System.Object, e As System.EventArgs) Handles Exec_Button.Click
        Dim CmdText As String
        Dim CmdText_count As String
        Dim Row_Count_Begin As Integer
        Dim Row_Count As Integer
        Dim Affected_Count As Integer


        ' These are declared as Object, so members such as Conn, Cmd and Rdr on the two connector
        ' types are resolved by late binding at run time.
        Dim Field_Idx As Object
        Dim Col_Idx As Object
        Dim DB As Object
        Dim Field_List As New List(Of String)
        Error_Msg.Text = ""
        ' SQLite_Connectors is used only when the version is 10 or higher and SQLITE is chosen.
        ' Every other case uses SQL_Connectors, including SQLITE under version 10.
        If My.Application.Info.Version.Major >= 10 And Me.DB_Engine.Text = "SQLITE" Then
            DB = New Common.SQL_Cls.SQLite_Connectors(1)
        Else
            DB = New Common.SQL_Cls.SQL_Connectors(1)
        End If

        If Me.Common.OpenConnection2(DB.Conn, Database_List.Text) Then
            DB.Cmd = DB.Conn.CreateCommand()

            If Query_Text.SelectedText.Trim.Length > 0 Then
                CmdText = Query_Text.SelectedText.Trim
            Else
                CmdText = Query_Text.Text.Trim
            End If


            ' Row_Count_Begin drives the progress bar: 1 when the query already contains COUNT(,
            ' the counted total capped at the row limit, -1 when the count query fails, and 0 for
            ' statements that are not SELECTs.
            If CmdText.Trim.ToUpper.StartsWith("SELECT") Then
                If CmdText.Contains("COUNT(") Then
                    ' A COUNT( query is expected to return one row, so a total of 1 makes that
                    ' first row show 100 percent.
                    Row_Count_Begin = 1
                Else
                    Try
                        ' The count query reuses everything from the first FROM to the end,
                        ' as typed: "select a from t where x=1" becomes "SELECT COUNT(*) from t
                        ' where x=1". A SELECT with no FROM throws here and ends in the Catch.
                        CmdText_count = "SELECT COUNT(*) " & CmdText.Substring(CmdText.ToUpper.IndexOf("FROM"), CmdText.Length - CmdText.ToUpper.IndexOf("FROM"))
                        DB.Cmd.CommandText = CmdText_count
                        Row_Count_Begin = DB.Cmd.ExecuteScalar
                        ' Example: a count of 5000 with a limit of 1000 becomes 1000, so the bar
                        ' reaches 100 percent exactly when the loop stops at the limit.
                        If Row_Count_Begin > CInt(Row_Limit.Text) Then
                            Row_Count_Begin = Row_Limit.Text
                        End If

                    Catch ex As Exception
                        Row_Count_Begin = -1

                    End Try
                End If
            Else
                Row_Count_Begin = 0
            End If


            DB.Cmd.CommandText = CmdText
            ' The start time is taken before execution, so the reported time covers executing and
            ' reading rows into the grid. The error paths jump past the timing line and leave
            ' Exec_Time unchanged.
            Dim StrtTime As DateTime = Now
            If DB.Cmd.CommandText.Trim.ToUpper.StartsWith("SELECT") Then
                Try
                    DB.Rdr = DB.Cmd.ExecuteReader
                Catch ex As Exception
                    Error_Msg.Text = ex.Message.Replace(vbCrLf, " ")
                    Error_Msg.ForeColor = Color.Red
                    ' A failed execute skips the grid rebuild, so the previous results stay
                    ' visible beside the error text.
                    GoTo Close_Conn
                End Try
                Row_Count = 0

                Dim objArray(0) As Object
                ToolStripProgressBar1.Value = 0
                Stop_Requested = False
                ' The buffer is resized once to FieldCount + 1 slots and reused for every row.
                ' Each column slot is overwritten per row, and the extra last slot is never
                ' written.
                ReDim Preserve objArray(DB.Rdr.FieldCount)


                For Field_Idx = 0 To DB.Rdr.FieldCount - 1
                    Field_List.Add(DB.Rdr.GetName(Field_Idx).ToString)
                Next

                ' The columns are rebuilt from the reader's field names before any row is read, so
                ' the grid is cleared even when the query returns no rows.
                create_grid(Field_List)
                While DB.Rdr.Read
                    Row_Count = Row_Count + 1

                    ' The progress update, DoEvents and the stop check all run only when a
                    ' positive row estimate exists. With an estimate of -1 or 0, Abort cannot end
                    ' the loop early.
                    If Row_Count_Begin > 0 Then
                        ' Example: with Row_Count_Begin 1000, row 250 gives 25. Math.Min keeps the
                        ' bar at 100 or below when more rows arrive than were counted.
                        If Math.Min(Row_Count / (Row_Count_Begin) * 100, 100) > ToolStripProgressBar1.Value Then
                            ToolStripProgressBar1.Value = Math.Min(Row_Count / (Row_Count_Begin) * 100, 100)
                            Common.DoEvents()

                            If Stop_Requested = True Then
                                Exit While
                            End If
                        End If
                    End If




                    ' Col_Idx is an Object, so every column is read by late-bound indexing of the
                    ' reader.
                    For Col_Idx = 0 To DB.Rdr.FieldCount - 1
                        ' Values that parse as dates, other than String, Single, Double and Decimal, are rewritten
                        ' in year-month-day order. The precision comes from the length of the
                        ' provider's text: up to 10 characters gives the date only, up to 15
                        ' minutes, up to 19 seconds, and up to 23 hundredths. Longer text is kept
                        ' as it is.
                        If IsDate(DB.Rdr(Col_Idx).ToString) And Not (DB.rdr(Col_Idx).GetType.Equals(GetType(String))) And Not (DB.rdr(Col_Idx).GetType.Equals(GetType(System.Single))) And Not (DB.rdr(Col_Idx).GetType.Equals(GetType(System.Double))) And Not (DB.rdr(Col_Idx).GetType.Equals(GetType(System.Decimal))) Then
                            If DB.Rdr(Col_Idx).ToString.Trim.Length <= 10 Then
                                objArray(Col_Idx) = Format(CDate(DB.Rdr(Col_Idx).ToString), "yyyy-MM-dd")
                            ElseIf DB.Rdr(Col_Idx).ToString.Trim.Length <= 15 Then
                                objArray(Col_Idx) = Format(CDate(DB.Rdr(Col_Idx).ToString), "yyyy-MM-dd HH:mm")
                            ElseIf DB.Rdr(Col_Idx).ToString.Trim.Length <= 19 Then
                                objArray(Col_Idx) = Format(CDate(DB.Rdr(Col_Idx).ToString), "yyyy-MM-dd HH:mm:ss")
                            ElseIf DB.Rdr(Col_Idx).ToString.Trim.Length <= 23 Then
                                objArray(Col_Idx) = Format(CDate(DB.Rdr(Col_Idx).ToString), "yyyy-MM-dd HH:mm:ss.ff")
                            Else
                                objArray(Col_Idx) = DB.Rdr(Col_Idx).ToString
                            End If
                        Else
                            objArray(Col_Idx) = DB.Rdr(Col_Idx).ToString
                        End If
                    Next Col_Idx
                    Result_Grid.Rows.Add(objArray)
                    ' The limit is checked after the row is added, so exactly Row_Limit rows are
                    ' shown when more are available.
                    If Row_Count = CInt(Row_Limit.Text) Then
                        Exit While
                    End If

                End While
                DB.Rdr.Close()
                If Row_Count = 0 Then
                    Error_Msg.Text = "No Records Found"
                    Error_Msg.ForeColor = Color.Red
                End If
                ' Each column is first sized to its content and then capped at 200 pixels. Once a
                ' column is capped its auto-size mode is cleared, so the fixed width holds.
                For Grid_Col As Integer = 0 To Result_Grid.ColumnCount - 1
                    Result_Grid.Columns(Grid_Col).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Next Grid_Col

                For Grid_Col As Integer = 0 To Result_Grid.ColumnCount - 1
                    If Result_Grid.Columns(Grid_Col).Width > 200 Then

                        Result_Grid.Columns(Grid_Col).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                        Result_Grid.Columns(Grid_Col).Width = 200
                    End If
                Next Grid_Col
                ' This shows the rows actually read into the grid.
                Row_Affected.Text = Row_Count.ToString
                ' This switches to the second tab, where the result grid is shown.
                TabControl1.SelectedIndex = 1
            Else
                Try
                    ' The affected count comes straight from the provider's ExecuteNonQuery
                    ' result.
                    Affected_Count = DB.Cmd.ExecuteNonQuery
                    Row_Affected.Text = Affected_Count.ToString
                    Error_Msg.Text = "Successful Execution"
                    Error_Msg.ForeColor = Color.Green
                Catch ex As Exception
                    Error_Msg.Text = ex.Message.Replace(vbCrLf, " ")
                    Error_Msg.ForeColor = Color.Red
                    GoTo Close_Conn
                End Try
            End If
            Exec_Time.Text = (Now - StrtTime).TotalMilliseconds.ToString("00.00") & " ms"

Close_Conn:
            ' Reached both normally and through GoTo from the error handlers, so the connection is
            ' closed on those paths. An exception outside those Try blocks skips it.
            DB.Conn.Close()
        End If
        DB.Dispose()

    End Sub

    ''' <summary>
    ''' Clears the result grid and creates one text column per field, in reader order. Columns are
    ''' named by position ("0", "1", ...) and titled with the field names, so duplicate field names
    ''' do not clash.
    ''' </summary>
    Sub create_grid(Field_List As List(Of String))
        Dim HeaderCellStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim RowCellStyle As DataGridViewCellStyle = New DataGridViewCellStyle()
        RowCellStyle.Font = New System.Drawing.Font("Arial Narrow", 10, FontStyle.Regular)
        HeaderCellStyle.Font = New System.Drawing.Font("Arial Narrow", 9, FontStyle.Bold)
        HeaderCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        HeaderCellStyle.BackColor = Color.White
        HeaderCellStyle.ForeColor = Color.Black

        Result_Grid.Columns.Clear()
        Result_Grid.Rows.Clear()


        Result_Grid.AllowUserToResizeColumns = True
        Result_Grid.ColumnHeadersDefaultCellStyle() = HeaderCellStyle
        Result_Grid.RowsDefaultCellStyle = RowCellStyle
        Result_Grid.AllowUserToResizeRows = False '.Needs False to Disable, Needs True op set row color !!!!
        Result_Grid.AllowUserToDeleteRows = False
        Result_Grid.AllowUserToOrderColumns = False
        Result_Grid.AllowDrop = False
        Result_Grid.AllowUserToAddRows = False

        Dim y As Integer = -1

        For Field_Idx As Integer = 0 To Field_List.Count - 1
            y = y + 1
            ' ColumnCount grows by one each pass, which adds the new column before it is indexed
            ' at y.
            Result_Grid.ColumnCount = y + 1
            Result_Grid.Columns(y).Name = y.ToString
            Result_Grid.Columns(y).HeaderText = Field_List(Field_Idx)

            Result_Grid.Columns(y).SortMode = DataGridViewColumnSortMode.Automatic
            Result_Grid.Columns(y).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Result_Grid.Columns(y).Visible = True
            Result_Grid.Columns(y).Width = 100

        Next Field_Idx


    End Sub

    Private Sub Query_Text_TextChanged(sender As System.Object, e As System.EventArgs) Handles Query_Text.TextChanged
        ' Any edit to the query clears the old progress and message, so they never describe text
        ' that has since changed.
        If ToolStripProgressBar1.Value > 0 Then ToolStripProgressBar1.Value = 0
        Error_Msg.Text = ""
    End Sub

    Private Sub Abort_Button_Click(sender As System.Object, e As System.EventArgs) Handles Abort_Button.Click
        Stop_Requested = True
    End Sub

    ''' <summary>
    ''' Builds an INSERT template for the tree's selected table from its catalog columns. Text and
    ''' char columns get '' placeholders, and other columns get an empty slot on their own line for
    ''' the user to fill in.
    ''' </summary>
    Private Sub Create_INSERT_Stmt(sender As System.Object, e As System.EventArgs) Handles INSERTToolStripMenuItem.Click
        Dim FLDS_Txt As String = "INSERT INTO " & TreeView1.SelectedNode.Text & "("
        Dim Values_Txt As String = ""
        Dim Local_DB As New Common.SQL_Cls.SQLite_Connectors(1)

        ' If the catalog cannot be opened, Label1 still receives the unfinished text "INSERT INTO
        ' table(".
        If Me.Common.OpenConnection_Local_UnEncrypted(Local_DB.Conn, Me.Common.DDL_DataBase, Nothing) Then

            Local_DB.Cmd = Local_DB.Conn.CreateCommand()
            Local_DB.Cmd.CommandText = "SELECT DISTINCT COL_NAME, COL_TYPE FROM DDL_DEF WHERE ENGINE = @ENGINE AND DB_NAME = @DB_NAME AND TB_NAME = @TB_NAME"
            Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
            Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
            Local_DB.Cmd.Parameters.AddWithValue("@TB_NAME", TreeView1.SelectedNode.Text)

            Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

            While Local_DB.Rdr.Read
                FLDS_Txt = FLDS_Txt & Local_DB.Rdr(0).ToString & ","
                If Local_DB.Rdr(1).ToString.ToUpper.Contains("TEXT") Or Local_DB.Rdr(1).ToString.ToUpper.Contains("CHAR") Then
                    Values_Txt = Values_Txt & "'', "
                Else
                    Values_Txt = Values_Txt & ", "
                End If
                Values_Txt = Values_Txt & vbCrLf
            End While
            Local_DB.Rdr.Close()
            ' Example: NAME TEXT and AGE INT give Values_Txt "'', " CRLF ", " CRLF. Trim and then
            ' TrimEnd(",") remove the final separator, leaving VALUES ('', CRLF).
            FLDS_Txt = FLDS_Txt.TrimEnd(",") & ")" & vbCrLf
            FLDS_Txt &= "VALUES (" & Values_Txt.Trim.TrimEnd(",") & ")"

            Local_DB.Conn.Close()
        End If
        Label1.Text = FLDS_Txt
        Local_DB.Dispose()
    End Sub

    ''' <summary>
    ''' Builds "SELECT col1,col2" followed by a line break and "FROM table" from the catalog columns
    ''' of the tree's selected table. The result is written to Label1 only when the catalog opens.
    ''' </summary>
    Private Sub SELECT_Stmt(sender As System.Object, e As System.EventArgs) Handles SELECT_MenuItem.Click
        Dim FLDS_Txt As String = ""

        FLDS_Txt = "SELECT "
        Dim Local_DB As New Common.SQL_Cls.SQLite_Connectors(1)

        If Me.Common.OpenConnection_Local_UnEncrypted(Local_DB.Conn, Me.Common.DDL_DataBase, Nothing) Then

            Local_DB.Cmd = Local_DB.Conn.CreateCommand()
            Local_DB.Cmd.CommandText = "SELECT DISTINCT COL_NAME FROM DDL_DEF WHERE ENGINE = @ENGINE AND DB_NAME = @DB_NAME AND TB_NAME = @TB_NAME"
            Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
            Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
            Local_DB.Cmd.Parameters.AddWithValue("@TB_NAME", TreeView1.SelectedNode.Text)

            Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

            While Local_DB.Rdr.Read
                FLDS_Txt = FLDS_Txt & Local_DB.Rdr(0).ToString & ","

            End While
            Local_DB.Rdr.Close()
            FLDS_Txt = FLDS_Txt.TrimEnd(",") & vbCrLf
            FLDS_Txt &= "FROM " & TreeView1.SelectedNode.Text
            Label1.Text = FLDS_Txt
            Local_DB.Conn.Close()
        End If
        Local_DB.Dispose()
    End Sub
    ''' <summary>
    ''' Builds a CREATE TABLE statement from the catalog's MYSQL rows for the selected table. The
    ''' engine is fixed to MYSQL here whatever DB_Engine shows. COL_WIDTH, COL_DEFAULT and KEY
    ''' decide the size, the NOT NULL clause, the default and the primary key.
    ''' </summary>
    Sub Create_Table_Stmt(sender As System.Object, e As System.EventArgs) Handles CREATETABLEToolStripMenuItem.Click
        Dim Local_DB As New Common.SQL_Cls.SQLite_Connectors(1)
        Dim FLDS_Txt As String
        Dim PK As New List(Of String)
        If Me.Common.OpenConnection_Local_UnEncrypted(Local_DB.Conn, Me.Common.DDL_DataBase, Nothing) Then

            Local_DB.Cmd = Local_DB.Conn.CreateCommand()
            Local_DB.Cmd.CommandText = "SELECT COL_NAME, COL_TYPE, COL_WIDTH, COL_DEFAULT, KEY FROM DDL_DEF "
            Local_DB.Cmd.CommandText += " WHERE TB_name=@TB_NAME AND ENGINE = 'MYSQL' AND DB_NAME =@DB_NAME"
            Local_DB.Cmd.Parameters.AddWithValue("@TB_NAME", TreeView1.SelectedNode.Text)
            Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
            Try
                Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()
            Catch ex As Exception
                Error_Msg.Text = "Error Accessing DISPDDL Table"
                ' On a read failure FLDS_Txt is never assigned, so Label1 is given no statement
                ' text.
                GoTo Close_Conn
            End Try
            FLDS_Txt = "CREATE TABLE " & TreeView1.SelectedNode.Text & " ( " & vbCrLf
            While Local_DB.Rdr.Read
                ' A width of 0 prints the type without a size. A default whose text is NULL leaves
                ' the column nullable, and any other default, blank included, makes it NOT NULL.
                If Local_DB.Rdr(2) = 0 Then
                    If Local_DB.Rdr(3).ToString.Trim.ToUpper = "NULL" Then
                        FLDS_Txt &= Local_DB.Rdr(0).ToString & " " & Local_DB.Rdr(1).ToString & " "
                    Else
                        FLDS_Txt &= Local_DB.Rdr(0).ToString & " " & Local_DB.Rdr(1).ToString & " NOT NULL "
                    End If
                ElseIf Local_DB.Rdr(1) = "TEXT" Then
                    FLDS_Txt &= Local_DB.Rdr(0).ToString & " " & Local_DB.Rdr(1).ToString & " NOT NULL "
                ElseIf Local_DB.Rdr(3).ToString.Trim.ToUpper = "NULL" Then
                    FLDS_Txt &= Local_DB.Rdr(0).ToString & " " & Local_DB.Rdr(1).ToString & " ( " & Local_DB.Rdr(2).ToString & " ) "
                Else
                    FLDS_Txt &= Local_DB.Rdr(0).ToString & " " & Local_DB.Rdr(1).ToString & " ( " & Local_DB.Rdr(2).ToString & " ) NOT NULL"
                End If
                ' Any non-blank KEY value adds the column to the primary key, in catalog row
                ' order.
                If Local_DB.Rdr(4).ToString.Trim.Length > 0 Then
                    PK.Add(Local_DB.Rdr(0).ToString)
                End If
                ' A DATETIME default is left unquoted when it contains CURRENT (as in
                ' CURRENT_TIMESTAMP) and is quoted otherwise. A blank default adds nothing.
                If Local_DB.Rdr(1) = "DATETIME" Then
                    If Local_DB.Rdr(3).ToString.Trim.Length > 0 Then
                        If Local_DB.Rdr(3).ToString.ToUpper.Contains("CURRENT") Then
                            FLDS_Txt &= " DEFAULT " & Local_DB.Rdr(3).ToString
                        Else
                            FLDS_Txt &= " DEFAULT '" & Local_DB.Rdr(3).ToString & "'"
                        End If
                    End If
                ElseIf Not Local_DB.Rdr(1) = "TEXT" Then
                    ' With no width, a non-blank default is emitted raw, so numeric or keyword
                    ' defaults stay unquoted.
                    If Local_DB.Rdr(2) = 0 Then
                        If Local_DB.Rdr(3).ToString.Trim.Length > 0 Then
                            FLDS_Txt &= " DEFAULT " & Local_DB.Rdr(3).ToString
                        End If
                    Else
                        ' When a width is set a default other than NULL is quoted, which gives DEFAULT ''
                        ' when it is blank.
                        If Local_DB.Rdr(3).ToString.Trim.ToUpper = "NULL" Then
                            FLDS_Txt &= " DEFAULT NULL"
                        Else
                            FLDS_Txt &= " DEFAULT '" & Local_DB.Rdr(3).ToString & "'"
                        End If
                    End If
                End If

                ' Each column line ends with a comma. When a primary key follows, the last
                ' column's comma is the separator before it.
                FLDS_Txt &= "," & vbCrLf
            End While
            Local_DB.Rdr.Close()
            If PK.Count > 0 Then
                FLDS_Txt &= " PRIMARY KEY ("
                For PK_Idx = 0 To PK.Count - 1
                    FLDS_Txt = FLDS_Txt & PK(PK_Idx) & ","
                Next PK_Idx
                ' This drops the comma after the last key column before closing the key list.
                FLDS_Txt = FLDS_Txt.Substring(0, FLDS_Txt.Length - 1)
                FLDS_Txt &= ")"
            End If
            ' Trim removes the final line break, so a trailing comma becomes the last character
            ' and TrimEnd can strip it when there is no primary key clause.
            FLDS_Txt = FLDS_Txt.Trim.TrimEnd(",")
            FLDS_Txt &= ")"


Close_Conn:
            Local_DB.Conn.Close()
        End If
        Local_DB.Dispose()
        Label1.Text = FLDS_Txt
    End Sub

    ''' <summary>
    ''' Rebuilds the tree under its first root node. Each table becomes a node with a Columns child
    ''' and an Indexes child, filled from DDL_DEF and INDEXES. Column leaves sit at level 3, which
    ''' TreeView1_NodeMouseClick relies on.
    ''' </summary>
    Private Sub Database_List_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Database_List.SelectedIndexChanged
        TreeView1.Nodes(0).Nodes.Clear()
        Label1.Text = ""
        Label2.Text = ""
        Dim Local_DB As New Common.SQL_Cls.SQLite_Connectors(1)

        If Me.Common.OpenConnection_Local_UnEncrypted(Local_DB.Conn, Me.Common.DDL_DataBase, Nothing) Then

            Local_DB.Cmd = Local_DB.Conn.CreateCommand()
            Local_DB.Cmd.CommandText = "SELECT DISTINCT TB_NAME FROM DDL_DEF WHERE ENGINE = @ENGINE AND DB_NAME = @DB_NAME"
            Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
            Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
            Local_DB.Cmd.CommandText &= " ORDER BY TB_NAME"
            Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

            While Local_DB.Rdr.Read

                TreeView1.Nodes(0).Nodes.Add(Local_DB.Rdr(0).ToString)
                TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).Nodes.Add("Columns")
                TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).Nodes.Add("Indexes")
                ' Only table nodes get the context menu, so the statement builders always read a
                ' table name from SelectedNode.
                TreeView1.Nodes(0).Nodes(TreeView1.Nodes(0).Nodes.Count - 1).ContextMenuStrip = ContextMenuStrip1

            End While
            Local_DB.Rdr.Close()

            ' A second pass reuses the same command and clears the parameters before each table.
            ' Only one reader is open at a time.
            For y = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                Local_DB.Cmd.CommandText = "SELECT DISTINCT COL_NAME FROM DDL_DEF WHERE ENGINE = @ENGINE AND DB_NAME = @DB_NAME AND TB_NAME = @TB_NAME"
                Local_DB.Cmd.Parameters.Clear()
                Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
                Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
                Local_DB.Cmd.Parameters.AddWithValue("@TB_NAME", TreeView1.Nodes(0).Nodes(y).Text)
                Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

                While Local_DB.Rdr.Read
                    TreeView1.Nodes(0).Nodes(y).Nodes(0).Nodes.Add(Local_DB.Rdr(0).ToString)
                End While
                Local_DB.Rdr.Close()
            Next



            For y = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                Local_DB.Cmd.CommandText = "SELECT DISTINCT INX_NAME, COL_LIST FROM INDEXES WHERE ENGINE = @ENGINE AND DB_NAME = @DB_NAME AND TB_NAME = @TB_NAME"
                Local_DB.Cmd.Parameters.Clear()
                Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
                Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
                Local_DB.Cmd.Parameters.AddWithValue("@TB_NAME", TreeView1.Nodes(0).Nodes(y).Text)
                Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

                While Local_DB.Rdr.Read
                    ' Index leaves show the index name, two spaces, then its column list.
                    TreeView1.Nodes(0).Nodes(y).Nodes(1).Nodes.Add(Local_DB.Rdr(0).ToString & "  " & Local_DB.Rdr(1).ToString)
                End While
                Local_DB.Rdr.Close()
            Next

            Local_DB.Conn.Close()
        End If
        Local_DB.Dispose()
        ' The root is expanded so the table list shows without an extra click.
        TreeView1.Nodes(0).Expand()
    End Sub

    Private Sub TreeView1_MouseUp(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseUp
        ' A right-click does not select a node on its own; selecting it here lets the context-menu
        ' handlers act on the node under the pointer.
        If e.Button = MouseButtons.Right Then
            Dim p As New Point(e.X, e.Y)

            Dim node As TreeNode = TreeView1.GetNodeAt(p)
            TreeView1.SelectedNode = node
        End If
    End Sub
    ''' <summary>
    ''' Shows the type, width and default of a clicked column leaf in Label2. Any other node clears
    ''' it.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim p As New Point(e.X, e.Y)
        Dim node As TreeNode = TreeView1.GetNodeAt(p)
        TreeView1.SelectedNode = node

        ' Index leaves are also at level 3. Their text holds the column list as well, so the
        ' lookup finds no row and Label2 keeps whatever it showed before.
        If node.Level = 3 Then
            Dim Col_Name As String = node.Text
            ' A column leaf's grandparent is its table node, because the Columns node sits between
            ' them.
            Dim Tb_Name As String = node.Parent.Parent.Text()
            Dim Local_DB As New Common.SQL_Cls.SQLite_Connectors(1)

            If Me.Common.OpenConnection_Local_UnEncrypted(Local_DB.Conn, Me.Common.DDL_DataBase, Nothing) Then

                Local_DB.Cmd = Local_DB.Conn.CreateCommand()
                Local_DB.Cmd.CommandText = "SELECT DISTINCT COL_TYPE, COL_WIDTH, COL_DEFAULT FROM DDL_DEF WHERE ENGINE = @ENGINE AND DB_NAME = @DB_NAME AND TB_NAME = @TB_NAME AND COL_NAME = @COL_NAME"
                Local_DB.Cmd.Parameters.AddWithValue("@ENGINE", DB_Engine.Text)
                Local_DB.Cmd.Parameters.AddWithValue("@DB_NAME", Database_List.Text)
                Local_DB.Cmd.Parameters.AddWithValue("@TB_NAME", Tb_Name)
                Local_DB.Cmd.Parameters.AddWithValue("@COL_NAME", Col_Name)

                Local_DB.Rdr = Local_DB.Cmd.ExecuteReader()

                ' If several distinct rows match, each one overwrites Label2, so the last row
                ' wins.
                While Local_DB.Rdr.Read
                    Label2.Text = "Name = " & Col_Name & vbCrLf
                    Label2.Text &= "Type = " & Local_DB.Rdr(0).ToString & " (" & Local_DB.Rdr(1).ToString & ") " & vbCrLf
                    Label2.Text &= "Default = " & Local_DB.Rdr(2).ToString
                End While
                Local_DB.Rdr.Close()
                Local_DB.Conn.Close()
            End If
            Local_DB.Dispose()
        Else

            Label2.Text = ""
        End If
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Clipboard.Clear()
        ' The format name is the type name of a string, System.String, which is the same as
        ' DataFormats.StringFormat, so other programs can paste it as plain text.
        Clipboard.SetData(Label1.Text.GetType.ToString, Label1.Text)
    End Sub
End Class
