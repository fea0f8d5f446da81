' Converts the character sets of MySQL/MariaDB schemas whose names start with "disp", reporting
' progress as five numbered steps on the form. When the form is shown, Do_Tasks tests the
' connection and reads the server character set. It then converts non-utf8 databases to utf8,
' non-utf8 table collations to utf8_general_ci and non-utf8 columns to utf8mb4, all over one
' connection and one reused command. A failed ALTER does not stop the run: its statement and error
' message are added to ComboBox1. At the end the form closes itself after two seconds if ComboBox1
' is empty, or shows the list and Button1 so the user can close it.
Option Explicit On
Public Class UTF8
    ''' <summary>
    ''' Shared helper that Do_Tasks uses for the connection test, opening the connection and the
    ''' DoEvents calls between steps.
    ''' </summary>
    Dim Common As New Common.SQL_Cls(Nothing)


    ''' <summary>
    ''' Only the first step's caption is shown at load; the remaining captions, icons and results
    ''' are revealed one by one by Do_Tasks.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Step1_Txt.Visible = True
    End Sub

    ''' <summary>
    ''' Runs on Shown rather than Load, so the form is already displayed while the whole conversion
    ''' runs on the UI thread.
    ''' </summary>
    Sub Do_Tasks() Handles Me.Shown
        Dim Errors As String
        ' A non-blank returned string is treated as the error text; a blank or whitespace-only
        ' string means the connection test passed.
        Errors = Common.Test_DBMS_Connection(False)
        Dim CmdTxt As List(Of String) = New List(Of String)

        ' The error list and the current-object labels start hidden and empty; ComboBox1's item
        ' count later decides whether the form closes itself.
        ComboBox1.Visible = False
        ComboBox1.Items.Clear()
        Label1.Visible = False
        Label2.Visible = False

        ' =============================================================================================================================================================
        ' Test and display MySQL connection results
        ' =============================================================================================================================================================
        If Errors.Trim.Length > 0 Then
            ' On a failed test no further step runs and ComboBox1 stays empty, so once the message
            ' box is dismissed the form closes after the two-second pause.
            Step1_Icon.Image = Step1_Icon.ErrorImage
            MsgBox(Errors)
        Else

            ' Any exception from these UI updates is ignored so the conversion still proceeds.
            Try
                Step1_Icon.Image = Step1_Icon.InitialImage
                Step1_Icon.Visible = True
                Step2_Txt.Visible = True
                Common.DoEvents()
            Catch ex As Exception

            End Try


            ' =============================================================================================================================================================
            ' Connect to and obtain instance default database character set(s)
            ' =============================================================================================================================================================
            Dim ConnTyp = New Common.SQL_Cls.SQL_Connectors(1)

            ' If this returns False, every step is skipped without adding anything to ComboBox1,
            ' so the form also closes automatically.
            If Common.OpenConnection2(ConnTyp.Conn, "", True, False) Then
                Try

                ' This single command object is reused for every query and ALTER below; only its
                ' CommandText, and later its timeout, change.
                ConnTyp.Cmd = ConnTyp.Conn.CreateCommand()
                ConnTyp.Cmd.CommandText = "SHOW VARIABLES LIKE 'char%server%'"
                ConnTyp.Rdr = ConnTyp.Cmd.ExecuteReader
                While ConnTyp.Rdr.Read
                    ' Column 1 of SHOW VARIABLES is the value. If several variables match the
                    ' pattern, the last row read is what stays displayed.
                    Step2_Res.Text = CStr(ConnTyp.Rdr(1))
                    ' Only an exact "utf8" (any case) shows green; a value such as utf8mb4 or
                    ' utf8mb3 shows red.
                    If Step2_Res.Text.ToUpper = "UTF8" Then Step2_Res.ForeColor = Color.Green Else Step2_Res.ForeColor = Color.Red
                    Step2_Res.Visible = True
                End While
                ConnTyp.Rdr.Close()
                Step2_Icon.Image = Step1_Icon.InitialImage
                Step2_Icon.Visible = True
                Step3_Txt.Visible = True
                Common.DoEvents()

                ' =============================================================================================================================================================
                ' Find all Zentaza databases with character sets that do not match UTF8
                ' =============================================================================================================================================================
                Dim TotalCnt As Integer
                ' NOT LIKE 'utf8%' leaves any utf8-family set, including utf8mb4, untouched; only
                ' other sets such as latin1 are counted.
                ConnTyp.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.schemata where schema_name like 'disp%' and DEFAULT_CHARACTER_SET_NAME NOT LIKE 'utf8%'"
                TotalCnt = CInt(ConnTyp.Cmd.ExecuteScalar)
                If TotalCnt > 0 Then                                                'Display result count and act upon those results
                    Step3_Res.Visible = True
                    ' The counter starts at "0 / N" and is advanced before each statement, so it
                    ' shows which item is currently being processed.
                    Step3_Res.Text = "0 / " + TotalCnt.ToString
                    ConnTyp.Cmd.CommandText = "SELECT SCHEMA_NAME FROM INFORMATION_SCHEMA.schemata where schema_name like 'disp%' and DEFAULT_CHARACTER_SET_NAME NOT LIKE 'utf8%'"
                    ConnTyp.Rdr = ConnTyp.Cmd.ExecuteReader
                    While ConnTyp.Rdr.Read
                        ' All names are read into memory first, because the reader must be closed
                        ' before the same command can run the ALTER statements.
                        CmdTxt.Add(CStr(ConnTyp.Rdr(0)))
                    End While
                    ConnTyp.Rdr.Close()

                    For i = 0 To CmdTxt.Count - 1
                        Step3_Res.Text = (i + 1).ToString + " / " + TotalCnt.ToString
                        ' The name goes inside backticks with any embedded backtick doubled, so a
                        ' name such as a`b is sent as `a``b`.
                        ConnTyp.Cmd.CommandText = "ALTER DATABASE `" + CmdTxt(i).Replace("`", "``") + "` CHARACTER SET utf8 COLLATE utf8_general_ci"
                        Label2.Text = CmdTxt(i)
                        Label1.Visible = True
                        Label2.Visible = True
                        Common.DoEvents()
                        Try
                            ConnTyp.Cmd.ExecuteNonQuery()
                            ' The colour and icon reflect only the most recent statement, so a
                            ' later success turns the result green after an earlier failure; the
                            ' failures themselves remain listed in ComboBox1.
                            Step3_Res.ForeColor = Color.Green
                            Step3_Icon.Image = Step1_Icon.InitialImage
                        Catch ex As Exception
                            ComboBox1.Items.Add(ConnTyp.Cmd.CommandText + " - " + ex.Message)
                            Step3_Res.ForeColor = Color.Red
                        End Try
                        Common.DoEvents()
                    Next
                Else
                    Step3_Res.Visible = True
                    ' With nothing to convert, the step is marked done with the success image
                    ' straight away.
                    Step3_Res.Text = "All Good !"
                    Step3_Icon.Image = Step1_Icon.InitialImage
                End If

                Step3_Icon.Visible = True
                Step4_Txt.Visible = True
                ' Hiding the current-object labels here keeps the last database name from showing
                ' during the next step.
                Label1.Visible = False
                Label2.Visible = False
                Common.DoEvents()

                ' =============================================================================================================================================================
                ' Find all Zentaza tables with collations that do not match UTF8
                ' =============================================================================================================================================================
                CmdTxt.Clear()
                ' Tables are selected by TABLE_COLLATION, so a table already on any utf8
                ' collation, utf8mb4 included, is skipped.
                ConnTyp.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES where TABLE_schema like 'disp%' and TABLE_COLLATION NOT LIKE 'utf8%'"
                TotalCnt = CInt(ConnTyp.Cmd.ExecuteScalar)

                If TotalCnt > 0 Then                                                'Display result count and act upon those results
                    Step4_Res.Visible = True
                    Step4_Res.Text = "0 / " + TotalCnt.ToString

                    ConnTyp.Cmd.CommandText = "SELECT TABLE_SCHEMA, TABLE_NAME FROM INFORMATION_SCHEMA.tables where table_schema like 'disp%' and TABLE_COLLATION NOT LIKE 'utf8%'"
                    ConnTyp.Rdr = ConnTyp.Cmd.ExecuteReader
                    While ConnTyp.Rdr.Read
                        ' Each entry is a fully quoted `schema`.`table` reference, for example
                        ' `disp1`.`orders`, ready to follow ALTER TABLE.
                        CmdTxt.Add("`" + ConnTyp.Rdr(0).ToString.Replace("`", "``") + "`.`" + ConnTyp.Rdr(1).ToString.Replace("`", "``") + "`")
                    End While
                    ConnTyp.Rdr.Close()

                    For i = 0 To CmdTxt.Count - 1
                        Step4_Res.Text = (i + 1).ToString + " / " + TotalCnt.ToString
                        ' Only the table's default collation changes here; existing columns are
                        ' handled in step 5.
                        ConnTyp.Cmd.CommandText = "ALTER TABLE " + CmdTxt(i) + " COLLATE utf8_general_ci"
                        Label2.Text = CmdTxt(i)
                        Label1.Visible = True
                        Label2.Visible = True
                        Try
                            ConnTyp.Cmd.ExecuteNonQuery()
                            Step4_Res.ForeColor = Color.Green
                            Step4_Icon.Image = Step1_Icon.InitialImage
                        Catch ex As Exception
                            ComboBox1.Items.Add(ConnTyp.Cmd.CommandText + " - " + ex.Message)                           'Add to the combobox items if there was an error.
                            Step4_Res.ForeColor = Color.Red
                        End Try
                        Common.DoEvents()
                    Next
                Else
                    Step4_Res.Visible = True
                    Step4_Res.Text = "All Good !"
                    Step4_Icon.Image = Step1_Icon.InitialImage
                End If

                Step4_Icon.Visible = True
                Step5_Txt.Visible = True
                Label1.Visible = False
                Label2.Visible = False
                Common.DoEvents()

                ' =============================================================================================================================================================
                ' Find all Zentaza table fields with collations that do not match UTF8 : N.B convert all to 'utf8mb4' because by default if using 'utf8'
                ' it converts to 3 byte utf8 which it turn can cause anomalies when reading data heading to DDM.
                ' =============================================================================================================================================================
                CmdTxt.Clear()
                ConnTyp.Cmd.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS where TABLE_schema like 'disp%'  and (CHARACTER_SET_NAME NOT LIKE 'utf8%' or COLLATION_NAME NOT LIKE 'utf8%')"
                TotalCnt = CInt(ConnTyp.Cmd.ExecuteScalar)
                If TotalCnt > 0 Then
                    Step5_Res.Visible = True
                    Step5_Res.Text = "0 / " + TotalCnt.ToString

                    Dim ColAttr As List(Of String) = New List(Of String)
                    ' Besides the type, the query reads nullability, default and comment, because
                    ' MODIFY redefines the whole column and drops any attribute that is not
                    ' restated.
                    ConnTyp.Cmd.CommandText = "SELECT TABLE_SCHEMA, TABLE_NAME, COLUMN_NAME,DATA_TYPE, CHARACTER_MAXIMUM_LENGTH, COLUMN_TYPE, IS_NULLABLE, COLUMN_DEFAULT, COLUMN_COMMENT FROM INFORMATION_SCHEMA.COLUMNS where table_schema like 'disp%' and (CHARACTER_SET_NAME NOT LIKE 'utf8%' or COLLATION_NAME NOT LIKE 'utf8%')"
                    ConnTyp.Rdr = ConnTyp.Cmd.ExecuteReader
                    While ConnTyp.Rdr.Read
                        Dim Str As String
                        Str = ConnTyp.Rdr(3).ToString
                        ' The column type is rebuilt from DATA_TYPE and its length. varchar with
                        ' 45 gives "varchar(45)", while the text types (tinytext to longtext) are
                        ' left without a length. enum and set take their full COLUMN_TYPE.
                        If IsNumeric(ConnTyp.Rdr(4)) And Not Str.Contains("text") Then
                            Str += "(" + ConnTyp.Rdr(4).ToString + ")"
                        End If
                        If ConnTyp.Rdr(3).ToString = "enum" OrElse ConnTyp.Rdr(3).ToString = "set" Then Str = ConnTyp.Rdr(5).ToString
                        Dim Attr As String = ""
                        ' A nullable column adds nothing here, since MySQL columns are nullable by
                        ' default.
                        If ConnTyp.Rdr(6).ToString = "NO" Then Attr += " NOT NULL"
                        ' MariaDB gives a default already quoted ('x') and no default of a nullable
                        ' column as NULL; MySQL gives the bare value.
                        If Not IsDBNull(ConnTyp.Rdr(7)) AndAlso ConnTyp.Rdr(7).ToString.StartsWith("'") Then
                            Attr += " DEFAULT " + ConnTyp.Rdr(7).ToString
                        ElseIf Not IsDBNull(ConnTyp.Rdr(7)) AndAlso ConnTyp.Rdr(7).ToString <> "NULL" Then
                            ' A bare default is quoted, with backslashes and single quotes
                            ' escaped; for example O'Neil becomes DEFAULT 'O''Neil'.
                            Attr += " DEFAULT '" + ConnTyp.Rdr(7).ToString.Replace("\", "\\").Replace("'", "''") + "'"
                        End If
                        If ConnTyp.Rdr(8).ToString.Length > 0 Then Attr += " COMMENT '" + ConnTyp.Rdr(8).ToString.Replace("\", "\\").Replace("'", "''") + "'"
                        ' ColAttr and CmdTxt are filled in the same loop, so index i in each
                        ' refers to the same column.
                        ColAttr.Add(Attr)
                        ' Example: schema disp1, table t, column c, varchar(45), NOT NULL, default
                        ' abc gives "`disp1`.`t` MODIFY `c` varchar(45)". The loop then appends "
                        ' CHARACTER SET 'utf8mb4' COLLATE utf8mb4_general_ci NOT NULL DEFAULT
                        ' 'abc'".
                        CmdTxt.Add("`" + ConnTyp.Rdr(0).ToString.Replace("`", "``") + "`.`" + ConnTyp.Rdr(1).ToString.Replace("`", "``") + "` MODIFY `" + ConnTyp.Rdr(2).ToString.Replace("`", "``") + "` " + Str)
                    End While
                    ConnTyp.Rdr.Close()

                    ConnTyp.Cmd.CommandTimeout = 90                                                 'This statement can sometimes cause a command timeout in larger databases, hence why the timeout was increased.
                    For i = 0 To CmdTxt.Count - 1
                        Step5_Res.Text = (i + 1).ToString + " / " + TotalCnt.ToString
                        ' The charset and collation must come after the type and before the
                        ' restated attributes, which is why ColAttr(i) is appended last.
                        ConnTyp.Cmd.CommandText = "ALTER TABLE " + CmdTxt(i) + " CHARACTER SET 'utf8mb4' COLLATE utf8mb4_general_ci" + ColAttr(i)
                        Label2.Text = CmdTxt(i)
                        Label1.Visible = True
                        Label2.Visible = True
                        Common.DoEvents()
                        Try
                            ConnTyp.Cmd.ExecuteNonQuery()
                            Step5_Res.ForeColor = Color.Green
                            Step5_Icon.Image = Step1_Icon.InitialImage
                        Catch ex As Exception
                            Step5_Res.ForeColor = Color.Red
                            ComboBox1.Items.Add(ConnTyp.Cmd.CommandText + " - " + ex.Message)                           'Add to the combobox items if there was an error.
                        End Try
                        Common.DoEvents()
                    Next
                Else
                    Step5_Res.Visible = True
                    Step5_Res.Text = "All Good !"
                    Step5_Icon.Image = Step1_Icon.InitialImage
                End If
                Step5_Icon.Visible = True
                Step5_Txt.Visible = True
                Label1.Visible = False
                Label2.Visible = False
                Common.DoEvents()
                Catch ex As Exception
                    ' Any exception outside the per-statement Try blocks, such as a failed count
                    ' query, ends the remaining steps and is listed by message only.
                    ComboBox1.Items.Add(ex.Message)
                Finally
                    ' A reader left open by an exception during a read is closed here before the
                    ' connection is closed.
                    If ConnTyp.Rdr IsNot Nothing AndAlso Not ConnTyp.Rdr.IsClosed Then ConnTyp.Rdr.Close()
                    ConnTyp.Conn.Close()
                End Try
            End If
        End If

        ' An empty list means no statement failed, or that the run stopped early as described
        ' above; after a two-second pause the form closes itself.
        If ComboBox1.Items.Count = 0 Then
            System.Threading.Thread.Sleep(2000)
            Me.Close()
            Exit Sub
        End If
        ' When there are errors the form stays open, showing the failures and the button that
        ' closes it.
        ComboBox1.Visible = True
        Button1.Visible = True
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
