' Rewrites the intake-time settings in the config database. Save_Intake_Times turns each entry of
' Config.Common.Intake_Times into item/value rows, clears INT_TIMES, and inserts the new rows in
' one transaction. It then shows a tooltip on Form1 and passes Config.Common.Comm_Folder to
' Save_File_In_Comm_Folder. All commands are built before any connection opens, so an empty intake
' list still clears the table and commits. Update_Meds_Default_HOAs only constructs an
' SQL_Connectors with argument 1 and disposes it.
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Common.SQL_Cls
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports Common_Module

Partial Module Main_Module

    Public Sub Update_Meds_Default_HOAs()

        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)

        SQL.Dispose()

    End Sub

    Public Sub Save_Intake_Times()

        'for saving the intake times to the config database

        Dim My_Command As String = "INSERT INTO INT_TIMES (ITEM, VALUECHAR, VALUEINT) VALUES ('"

        ' Deletes and inserts are kept in separate lists so that the delete always runs before any
        ' insert.
        Dim My_Commands_Delete As New List(Of String)
        Dim My_Commands_Insert As New List(Of String)

        My_Commands_Delete.Add("DELETE FROM INT_TIMES")

        ' Each intake time yields 23 rows, one per ITEM label, and each row stores the index j in
        ' VALUEINT. With three intake times that makes 69 inserts with VALUEINT 0, 1 and 2, so
        ' only the list position ties the rows of one entry together.
        For j As Integer = 0 To Config.Common.Intake_Times.Count - 1

            ' Each single quote in a text value is doubled before it goes into the quoted literal.
            ' A name like Mom's tablets is written as Mom''s tablets in the SQL and stored with
            ' one quote.
            My_Commands_Insert.Add(My_Command & "INT COLOR SET','" & Config.Common.Intake_Times(j).Int_Color_Set.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "INTAKE NAME','" & Config.Common.Intake_Times(j).Int_Name.Replace("'", "''") & "'," & j.ToString & ")")
            ' Defaut is written through ToString without quote doubling, unlike the text fields
            ' around it.
            My_Commands_Insert.Add(My_Command & "INT DEFAULT','" & Config.Common.Intake_Times(j).Defaut.ToString & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "AM SHORT','" & Config.Common.Intake_Times(j).AM_Short_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "AM LONG','" & Config.Common.Intake_Times(j).AM_Long_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "AM CUSTOM','" & Config.Common.Intake_Times(j).AM_Custom_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "AM CUSTOM SHORT','" & Config.Common.Intake_Times(j).AM_Custom_Shrt_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            ' Start times are stored as text in M/d/yyyy HH:mm form, a 24-hour clock without
            ' seconds. The PM, SP and HS start times below use the labels NOON START, EV START and
            ' BED START.
            My_Commands_Insert.Add(My_Command & "AM START','" & Format(Config.Common.Intake_Times(j).AM_Start_Time, "M/d/yyyy HH:mm").ToString & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "PM SHORT','" & Config.Common.Intake_Times(j).PM_Short_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "PM LONG','" & Config.Common.Intake_Times(j).PM_Long_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "PM CUSTOM','" & Config.Common.Intake_Times(j).PM_Custom_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "PM CUSTOM SHORT','" & Config.Common.Intake_Times(j).PM_Custom_Shrt_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "NOON START','" & Format(Config.Common.Intake_Times(j).PM_Start_Time, "M/d/yyyy HH:mm").ToString & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "SP SHORT','" & Config.Common.Intake_Times(j).SP_Short_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "SP LONG','" & Config.Common.Intake_Times(j).SP_Long_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "SP CUSTOM','" & Config.Common.Intake_Times(j).SP_Custom_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "SP CUSTOM SHORT','" & Config.Common.Intake_Times(j).SP_Custom_Shrt_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "EV START','" & Format(Config.Common.Intake_Times(j).SP_Start_Time, "M/d/yyyy HH:mm").ToString & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "HS SHORT','" & Config.Common.Intake_Times(j).HS_Short_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "HS LONG','" & Config.Common.Intake_Times(j).HS_Long_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "HS CUSTOM','" & Config.Common.Intake_Times(j).HS_Custom_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "HS CUSTOM SHORT','" & Config.Common.Intake_Times(j).HS_Custom_Shrt_Desc.Replace("'", "''") & "'," & j.ToString & ")")
            My_Commands_Insert.Add(My_Command & "BED START','" & Format(Config.Common.Intake_Times(j).HS_Start_Time, "M/d/yyyy HH:mm").ToString & "'," & j.ToString & ")")

        Next
        Dim SQL_Form As New Common.SQL_Cls.SQL_Connectors(1)

        ' If OpenConnection2 does not return True, nothing is written and the method returns
        ' before the tooltip and the folder save.
        If Common.OpenConnection2(SQL_Form.Conn, Common_Module.Common.Config_DataBase, True, False) = True Then
            SQL_Form.Cmd = SQL_Form.Conn.CreateCommand
            SQL_Form.Trx = SQL_Form.Conn.BeginTransaction
            ' Binding the command to the transaction makes the delete and every insert below part
            ' of it.
            SQL_Form.Cmd.Transaction = SQL_Form.Trx

            For j As Integer = 0 To My_Commands_Delete.Count - 1
                SQL_Form.Cmd.CommandText = My_Commands_Delete(j)
                SQL_Form.Cmd.ExecuteNonQuery()
            Next

            ' The delete and the inserts run in one transaction, so the old rows stay until
            ' all new rows are written.

            For j As Integer = 0 To My_Commands_Insert.Count - 1

                SQL_Form.Cmd.CommandText = My_Commands_Insert(j)

                ' A failing row is reported along with its SQL and the whole save, delete
                ' included, is rolled back.
                Try
                    SQL_Form.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Error Saving Intake Times : " & ex.Message & SQL_Form.Cmd.CommandText)
                    SQL_Form.Trx.Rollback()
                    SQL_Form.Dispose()
                    Exit Sub
                End Try

            Next
            ' The commit is reached only after every insert has succeeded. The connection is then
            ' closed, and the Dispose below releases the SQL_Connectors object.
            SQL_Form.Trx.Commit()
            SQL_Form.Conn.Close()

        Else
            SQL_Form.Dispose()
            Exit Sub
        End If
        SQL_Form.Dispose()


        ' The tooltip and the folder copy run only when the save was committed.
        Form1.ToolTip1.Show("Intake Times Saved in Database", Form1.Update_Intake_Btn, 50, 0, 2000)

        ' This runs last, after the database commit and the tooltip.
        Cmn_NonSQL.Save_File_In_Comm_Folder(Config.Common.Comm_Folder)


    End Sub

End Module
