' Gives a form for editing the pharmacy's name, address, contact numbers, DEA, NPI and pharmacist,
' filled on load from the shared config values. Each edit reruns the validation handler, which
' tints bad fields and enables the save button only when all checks pass. Saving deletes the
' pharmacy rows from CMN_CONFIG and reinserts them in one transaction. It then adds the pharmacist
' as a new row if that name is not already in the loaded list. Every insert reuses one command,
' whose single @VAL parameter is reset before each statement.
Imports System.Runtime.InteropServices

Imports Microsoft.Win32
Imports System.ServiceProcess

Imports MySql.Data.MySqlClient

Imports System.Runtime.InteropServices.Marshal


Public Class Basic_Config

	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
		' -----------------------------------------------------------------------------------------------
		' Save all configuration for Pharmacy in DB 
		' -----------------------------------------------------------------------------------------------

		Dim UConn As New Common.SQL_Cls.SQL_Connectors(1)

					' The target database is the config database unless the program runs in LTC
					' mode, where the dispenser config database is used instead.
					dim Saved_DB as string = UAC_Module.Common.Config_DataBase
					if UAC_Module.Common.Run_In_LTC_Mode = true then Saved_DB = UAC_Module.Common.Dispenser_CFG_DB

        Try
        ' If the connection cannot be opened, nothing is saved and no error is shown, but the form
        ' still closes after the Try block.
        If UAC_Module.Common.OpenConnection2(UConn.Conn, Saved_DB, True, False) = True Then
            UConn.Cmd = UConn.Conn.CreateCommand

            ' The delete and the eleven inserts share this transaction, so a failure in any of
            ' them rolls back the delete too and the old rows remain.
            UConn.Trx = UConn.Conn.BeginTransaction()
            UConn.Cmd.Transaction = UConn.Trx
            ' Deleting first means each item ends up with exactly one row, holding the current
            ' form text, even if a value is blank.
            UConn.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM IN ('PHARMNAME','PHARMADR1','PHARMADR2','PHARMCITY','PHARMSTATE','PHARMZIP','PHARMPHONE','PHARMFAX','PHARMDEA','PHARM_EMAIL', 'PHARM NPI')"
            UConn.Cmd.ExecuteNonQuery()

            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMNAME',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_ph_name.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMADR1',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_Ph_Adr1.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMADR2',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_ph_Adr2.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMCITY',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_ph_City.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMSTATE',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_Ph_State.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMZIP',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_ph_Zip.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMPHONE',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_Ph_Phone.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMFAX',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_Pharm_Fax.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMDEA',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_ph_DEA.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARM NPI',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Pharm_NPI.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARM_EMAIL',@VAL,0,'N')"
            Set_Param_Value(UConn.Cmd, Dflt_Ph_Email.Text)
            UConn.Cmd.ExecuteNonQuery()
            UConn.Trx.Commit()

            Dim Found As Boolean = False

            ' The match ignores case and all spaces, so "J Smith" and " jsmith" count as the same
            ' pharmacist.
            For IDX As Integer = 0 To UAC_Module.Config.Common.Pharmacist.Count - 1

                If UAC_Module.Config.Common.Pharmacist(IDX).Trim.ToUpper.Replace(" ", "") = Pharmacist.Text.Trim.ToUpper.Replace(" ", "") Then
                    Found = True
                    Exit For
                End If

            Next

            If Found = False Then
                ' This insert runs after the commit, so the pharmacy rows already saved stay saved
                ' if it fails. VALUEINT gets the current list count, e.g. with two pharmacists
                ' loaded the new row gets 2, the next zero-based position.
                UConn.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMACIST',@VAL," & UAC_Module.Config.Common.Pharmacist.Count.ToString & ",'N')"
                Set_Param_Value(UConn.Cmd, Pharmacist.Text)
                UConn.Cmd.ExecuteNonQuery()
            End If

            UConn.Conn.Close()
        End If
        Catch ex As Exception
            Try
                ' Rollback is wrapped because it can throw itself, for example once the
                ' transaction has been committed, and that error would otherwise hide the original
                ' message.
                If UConn.Trx IsNot Nothing Then UConn.Trx.Rollback()
            Catch
            End Try
            MessageBox.Show(ex.Message)
            ' Returning here skips Me.Close, so after an error the form stays open with the user's
            ' entries intact.
            Return
        Finally
            UConn.Dispose()
        End Try
        Me.Close()
    End Sub

    Private Sub Set_Param_Value(ByVal Cmd As IDbCommand, ByVal Value As String)
        ' Clearing first keeps exactly one @VAL parameter on the reused command; without it the
        ' earlier parameters would pile up.
        Cmd.Parameters.Clear()
        Dim Prm As IDbDataParameter = Cmd.CreateParameter()
        Prm.ParameterName = "@VAL"
        Prm.Value = Value
        Cmd.Parameters.Add(Prm)
    End Sub

    ''' <summary>
    ''' Handles every input field, so validation reruns on each edit, including the edits made by
    ''' the load handler when it fills the fields.
    ''' </summary>
    Private Sub Info_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dflt_ph_name.TextChanged, Dflt_Ph_Adr1.TextChanged, Dflt_ph_Adr2.TextChanged,
        Dflt_ph_City.TextChanged, Dflt_ph_Zip.TextChanged, Dflt_Ph_Phone.TextChanged, Dflt_Pharm_Fax.TextChanged, Pharm_NPI.TextChanged,
        Dflt_ph_DEA.TextChanged, Pharmacist.TextChanged, Dflt_Ph_Email.TextChanged, Dflt_Ph_State.SelectedIndexChanged, Pharmacist.TextChanged
        ' -----------------------------------------------------------------------------------------------
        ' Validate entry
        ' -----------------------------------------------------------------------------------------------
        Button1.Enabled = True

        Try

            If System.Text.RegularExpressions.Regex.IsMatch(Dflt_Ph_Email.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") = False Then
                Dflt_Ph_Email.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_Ph_Email.BackColor = Color.White
            End If

            ' Name, first address line and city each need more than three trimmed characters, so
            ' "Main" passes and "Elm" fails.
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

            ' Index 0 counts as no state chosen, the same value the load handler falls back to.
            If Dflt_Ph_State.SelectedIndex <= 0 Then
                Dflt_Ph_State.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_Ph_State.BackColor = Color.White
            End If

            ' Phone and NPI only need ten or more trimmed characters; the characters themselves
            ' are not checked. The second address line, fax and DEA are not checked at all.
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



            If Dflt_ph_Zip.Text.Trim.Length = 0 Then
                Dflt_ph_Zip.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Dflt_ph_Zip.BackColor = Color.White
            End If

            If Pharmacist.Text.Trim.Length < 4 Then
                Pharmacist.BackColor = Color.Coral
                Button1.Enabled = False
            Else
                Pharmacist.BackColor = Color.White
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Basic_Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' -----------------------------------------------------------------------------------------------
        ' Basic info/config for the Pharmacy 
        ' -----------------------------------------------------------------------------------------------
        Me.Icon = UAC_Module.Common.Get_App_Icon(False)

        Application.EnableVisualStyles()

        Dflt_ph_name.Text = UAC_Module.Config.Common.Pharm_Name
        Dflt_Ph_Adr1.Text = UAC_Module.Config.Common.Pharm_Adr1
        Dflt_ph_Adr2.Text = UAC_Module.Config.Common.Pharm_Adr2
        Dflt_ph_City.Text = UAC_Module.Config.Common.Pharm_City

        ' If several items match the stored state, the last one found stays selected.
        For IDX As Integer = 0 To Dflt_Ph_State.Items.Count - 1

            If Dflt_Ph_State.Items(IDX).ToString = UAC_Module.Config.Common.Pharm_State Then Dflt_Ph_State.SelectedIndex = IDX

        Next

        ' With no match the first item is selected, which the validation treats as invalid, so the
        ' user must pick a state before saving.
        If Dflt_Ph_State.SelectedIndex = -1 Then Dflt_Ph_State.SelectedIndex = 0

        Dflt_ph_Zip.Text = UAC_Module.Config.Common.Pharm_Zip
        Dflt_Ph_Phone.Text = UAC_Module.Config.Common.Pharm_Phone
        Dflt_Pharm_Fax.Text = UAC_Module.Config.Common.Pharm_Fax
        Dflt_Ph_Email.Text = UAC_Module.Config.Common.Pharm_eMail

        If UAC_Module.Config.Common.Pharmacist.Count > 0 Then
            ' Only the first stored pharmacist is shown; saving adds a name only when it differs
            ' from every stored one.
            Pharmacist.Text = UAC_Module.Config.Common.Pharmacist(0)
        Else
            Pharmacist.Text = ""
        End If

        Dflt_ph_DEA.Text = UAC_Module.Config.Common.Pharm_DEA
        Pharm_NPI.Text = UAC_Module.Config.Common.Pharm_NPI
        Dflt_ph_name.Focus()
    End Sub
End Class
