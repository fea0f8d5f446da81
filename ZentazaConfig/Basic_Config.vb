' Dialog that adds a new store: it collects the store's name, address, contact and identifier
' fields, checks them as the user edits, and writes each one as a row in the STORES table.
' Info_TextChanged enables Button1 only while every check passes. Button1_Click then picks the
' next store number from Pharm_Info and inserts all rows in one transaction. On success it logs a
' single "New Store !" change and calls Save_File_In_Comm_Folder. Load clears the inputs and sets
' the state list to index 0, which the checks treat as unselected.
Imports Common.Non_SQL
Imports Common.SQL_Cls
Imports Common_Module
Imports Common_Module.Config
Imports System.Text.RegularExpressions

Public Class Basic_Config

    ''' <summary>
    ''' Saves the new store and then closes the form in every outcome. The dialog result decides
    ''' whether the change is logged.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim SQL_Con As New SQL_Connectors(1)
        Dim DB_Name As String = Config_DataBase
        ' Store number is one above the highest Pharm_No already loaded, e.g. existing numbers 1
        ' and 3 give 4; an empty Pharm_Info gives 1.
        Dim Max_Pharm_No As Integer = 0
        For Ind = 0 To Pharm_Info.Count - 1
            Max_Pharm_No = Math.Max(Max_Pharm_No, Pharm_Info(Ind).Pharm_No)
        Next
        Max_Pharm_No += 1
        ' If the connection does not open, nothing is inserted, DialogResult is never set to OK,
        ' and the logging block below is skipped.
        If OpenConnection2(SQL_Con.Conn, DB_Name, True, True) Then
            Try
                ' Every insert shares this transaction, so Commit is reached only after all rows
                ' succeed; any exception jumps past it.
                SQL_Con.Trx = SQL_Con.Conn.BeginTransaction()
                SQL_Con.Cmd.Transaction = SQL_Con.Trx
                ' Each field becomes one row keyed by ITEM, with the text in VALUECHAR, 0 in
                ' VALUEINT and the new store number. Single quotes are doubled so a value such as
                ' O'Hara stays inside the SQL string literal.
                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMNAME','" & Dflt_ph_name.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()

                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMADR1','" & Dflt_Ph_Adr1.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()
                ' Second address, fax, DEA, NPI and pharmacist are inserted only when non-blank.
                ' The other fields are always written.
                If Dflt_ph_Adr2.Text.Trim.Length > 0 Then
                    SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMADR2','" & Dflt_ph_Adr2.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                    SQL_Con.Cmd.ExecuteNonQuery()
                End If
                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMCITY','" & Dflt_ph_City.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()
                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMSTATE','" & Dflt_Ph_State.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()
                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMZIP','" & Dflt_ph_Zip.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()
                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMPHONE','" & Dflt_Ph_Phone.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()
                If Dflt_Pharm_Fax.Text.Trim.Length > 0 Then
                    SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMFAX','" & Dflt_Pharm_Fax.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                    SQL_Con.Cmd.ExecuteNonQuery()
                End If
                If Dflt_ph_DEA.Text.Trim.Length > 0 Then
                    SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMDEA','" & Dflt_ph_DEA.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                    SQL_Con.Cmd.ExecuteNonQuery()
                End If
                ' This ITEM key contains a space, unlike the underscore or run-together keys used
                ' elsewhere, so lookups must match it exactly.
                If Pharm_NPI.Text.Trim.Length > 0 Then
                    SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARM NPI','" & Pharm_NPI.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                    SQL_Con.Cmd.ExecuteNonQuery()
                End If
                If Pharmacist.Text.Trim.Length > 0 Then
                    SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARMACIST','" & Pharmacist.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                    SQL_Con.Cmd.ExecuteNonQuery()
                End If
                SQL_Con.Cmd.CommandText = "INSERT INTO STORES (ITEM, VALUECHAR, VALUEINT, STORE_NO) VALUES ('PHARM_EMAIL','" & Dflt_Ph_Email.Text.Replace("'", "''") & "',0," & Max_Pharm_No.ToString & ")"
                SQL_Con.Cmd.ExecuteNonQuery()
                SQL_Con.Trx.Commit()
                DialogResult = Windows.Forms.DialogResult.OK
            Catch ex As Exception
                ' Any failure shows a message and sets Cancel, which skips the change logging
                ' below.
                MsgBox("Error Saving New Store")
                DialogResult = Windows.Forms.DialogResult.Cancel
            End Try
            ' Closed whether the save committed or failed.
            SQL_Con.Conn.Close()
        End If
        If DialogResult = Windows.Forms.DialogResult.OK Then
            ' The shared change list is emptied so the log holds only this one record.
            Config_Change_List.Clear()
            Dim Chg_Rec As Config_Change_Struct
            Chg_Rec.Component = "STORE"
            Chg_Rec.Sub_Component = Dflt_ph_name.Text
            Chg_Rec.Field = ""
            Chg_Rec.Old_Value = ""
            Chg_Rec.New_Value = "New Store !"
            Config_Change_List.Add(Chg_Rec)
            ' The current configuration's name labels the log entry. The log number returned is
            ' then used to attach the detail records.
            Dim Store_Rec As Cfg_Mgr_Struc = Get_Config_Mgr(Curr_Cfg_No)
            Dim Cfg_Log_No As Integer = Insert_Config_Log(Store_Rec.Cfg_Name, pUserProfile.Logon_User_Id)
            Insert_Config_Log_Details(Cfg_Log_No, Config_Change_List)
            Cmn_NonSQL.Save_File_In_Comm_Folder(Config.Common.Comm_Folder)
        End If
        SQL_Con.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the save button's state from scratch on every edit: it starts enabled and each
    ''' failing check disables it and colours that control coral.
    ''' </summary>
    Private Sub Info_TextChanged(sender As Object, e As EventArgs) Handles _
        Dflt_Ph_Adr1.TextChanged, Dflt_ph_name.TextChanged, Dflt_ph_Adr2.TextChanged,
        Dflt_ph_Zip.TextChanged, Dflt_ph_City.TextChanged, Dflt_ph_DEA.TextChanged,
        Dflt_Ph_Phone.TextChanged, Dflt_Pharm_Fax.TextChanged, Dflt_Ph_State.SelectedIndexChanged,
         Dflt_Ph_Email.TextChanged, Pharm_NPI.TextChanged, Pharmacist.TextChanged, Pharmacist.TextChanged
        Button1.Enabled = True
        Try
            If Regex.IsMatch(Dflt_Ph_Email.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,10}\b") = False Then
                Dflt_Ph_Email.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_Ph_Email.BackColor = Color.White
            End If
            ' Name, first address line and city need at least 4 non-space characters: "Main"
            ' passes, "Elm" fails.
            If Dflt_ph_name.Text.ToString.Trim.Length <= 3 Then
                Dflt_ph_name.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_ph_name.BackColor = Color.White
            End If
            If Dflt_Ph_Adr1.Text.Trim.Length <= 3 Then
                Dflt_Ph_Adr1.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_Ph_Adr1.BackColor = Color.White
            End If
            If Dflt_ph_City.Text.Trim.Length <= 3 Then
                Dflt_ph_City.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_ph_City.BackColor = Color.White
            End If
            ' Index 0 counts as no state chosen, as does -1.
            If Dflt_Ph_State.SelectedIndex <= 0 Then
                Dflt_Ph_State.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_Ph_State.BackColor = Color.White
            End If
            ' Phone and NPI are checked only for at least 10 characters after trimming, not for
            ' digits.
            If Dflt_Ph_Phone.Text.Trim.Length < 10 Then
                Dflt_Ph_Phone.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_Ph_Phone.BackColor = Color.White
            End If
            If Pharm_NPI.Text.Trim.Length < 10 Then
                Pharm_NPI.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Pharm_NPI.BackColor = Color.White
            End If

            ' Any non-blank zip is accepted.
            If Dflt_ph_Zip.Text.Trim.Length = 0 Then
                Dflt_ph_Zip.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_ph_Zip.BackColor = Color.White
            End If
            ' Pharmacist needs at least 4 characters after trimming.
            If Pharmacist.Text.Trim.Length < 4 Then
                Pharmacist.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Pharmacist.BackColor = Color.White
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets every input so the form opens empty and focused on the name field. These assignments
    ''' can raise the change handler, which then runs the checks.
    ''' </summary>
    Private Sub Basic_Config_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Icon = Get_App_Icon(False)
        Cancel_Btn.Enabled = True

        Application.EnableVisualStyles()
        Dflt_ph_name.Text = ""
        Dflt_Ph_Adr1.Text = ""
        Dflt_ph_Adr2.Text = ""
        Dflt_ph_City.Text = ""
        ' Index 0 is the value the state check rejects, so a state must be picked before saving.
        Dflt_Ph_State.SelectedIndex = 0
        Dflt_ph_Zip.Text = ""
        Dflt_Ph_Phone.Text = ""
        Dflt_Pharm_Fax.Text = ""
        Dflt_Ph_Email.Text = ""
        Pharmacist.Text = ""
        Dflt_ph_DEA.Text = ""
        Pharm_NPI.Text = ""
        Dflt_ph_name.Focus()
    End Sub

    ''' <summary>
    ''' Sets Cancel so the caller can tell that nothing was saved.
    ''' </summary>
    Private Sub Cancel_Btn_Click(sender As Object, e As EventArgs) Handles Cancel_Btn.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
