''' <summary>
''' Loads pharmacy contact settings and a facility eMAR ID from UAC_Module.Config.Common into the
''' form, checks them on each edit, and writes them back to CMN_CONFIG when Button1 is clicked. Load
''' fills the controls, and each assignment that changes a value raises Info_TextChanged. That
''' handler marks failing fields coral and enables Button1 only when no required field fails.
''' Button1_Click deletes the old rows and inserts new ones in one transaction, then closes the
''' form. The coral background is the shared state: the final enable test reads colors set earlier
''' in the same handler.
''' </summary>
Public Class LTC_Basic_Config : Inherits Form


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        ' The connector is disposed at the end of this method whether or not the open below
        ' succeeds.
        Dim ODBC_Connector As New Common.SQL_Cls.SQL_Connectors(1)

        ' When the open returns False, nothing is deleted or written, yet the form still closes
        ' below.
        If Common.OpenConnection2(ODBC_Connector.Conn, UAC_Module.Common.Config_DataBase, True, True) Then
            ODBC_Connector.Cmd = ODBC_Connector.Conn.CreateCommand
            ODBC_Connector.Trx = ODBC_Connector.Conn.BeginTransaction

            ' Binding the transaction to the command puts every delete and insert under the single
            ' Commit further down, which is reached only if every statement before it returns
            ' without throwing.
            ODBC_Connector.Cmd.Transaction = ODBC_Connector.Trx

            ' PHARMDEA has no field here, so its stored row is left as it is.
            ODBC_Connector.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM IN ('PHARMNAME','PHARMADR1','PHARMADR2','PHARMCITY','PHARMSTATE','PHARMZIP','PHARMPHONE','PHARMFAX','PHARMACIST','PHARM_EMAIL')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ' The eMAR ID row shown at load (the first one) and any row equal to the current text are
            ' removed, so the save replaces or clears the shown ID. Other FACILITY EMAR ID rows remain,
            ' which is why Load reads a list and shows only its first item.
            ODBC_Connector.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'FACILITY EMAR ID' AND VALUECHAR IN (@SHOWN, @VAL)"
            ' With no ID loaded, @SHOWN is an empty string, so only rows whose value is empty or
            ' equal to the typed text are removed.
            ODBC_Connector.Cmd.Parameters.AddWithValue("@SHOWN", If(UAC_Module.Config.Common.Facility_EMAR_ID.Count > 0, UAC_Module.Config.Common.Facility_EMAR_ID.Item(0), ""))
            ODBC_Connector.Cmd.Parameters.AddWithValue("@VAL", Facility_Emar_ID.Text)
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ' Single quotes are doubled so a value like O'Neil lands in the literal as 'O''Neil'.
            ' Every row gets VALUEINT 0 and KEEP 'N'.
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMNAME','" & Me.Dflt_ph_name.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PHARMACIST','" & Me.Pharmacist.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMADR1','" & Me.Dflt_Ph_Adr1.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMADR2','" & Me.Dflt_ph_Adr2.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMCITY','" & Me.Dflt_ph_City.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ' The combo's displayed item text is stored, and Load selects the item whose string
            ' equals it.
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMSTATE','" & Me.Dflt_Ph_State.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMZIP','" & Me.Dflt_ph_Zip.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMPHONE','" & Me.Dflt_Ph_Phone.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARMFAX','" & Me.Dflt_Pharm_Fax.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ' A row is written only when 32 characters remain after trimming and removing hyphens.
            ' For example, a 36-character value in 8-4-4-4-12 groups loses its 4 hyphens and
            ' leaves 32. An empty box writes no row, so with the delete above the shown ID is
            ' cleared. The untrimmed text is what gets stored.
            If Me.Facility_Emar_ID.Text.Trim.Replace("-", "").Length = 32 Then
                ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('FACILITY EMAR ID','" & Me.Facility_Emar_ID.Text.Replace("'", "''") & "',0,'N')"
                ODBC_Connector.Cmd.ExecuteNonQuery()
            End If
            ODBC_Connector.Cmd.CommandText = "INSERT INTO CMN_CONFIG  (ITEM, VALUECHAR, VALUEINT, KEEP)  VALUES ('PHARM_EMAIL','" & Me.Dflt_Ph_Email.Text.Replace("'", "''") & "',0,'N')"
            ODBC_Connector.Cmd.ExecuteNonQuery()
            ODBC_Connector.Trx.Commit()
            ODBC_Connector.Conn.Close()
        End If
        ' The form closes here even when the connection failed to open.
        ODBC_Connector.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' One handler serves every field. It re-runs all checks on every change, not only the check
    ''' for the sender, so the button state always reflects the whole form.
    ''' </summary>
    Private Sub Info_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dflt_ph_name.TextChanged, _
                                                                                                     Dflt_Ph_Adr1.TextChanged, _
                                                                                                     Dflt_ph_Adr2.TextChanged, _
                                                                                                     Dflt_ph_City.TextChanged, _
                                                                                                     Dflt_Ph_State.SelectedIndexChanged, _
                                                                                                     Dflt_Ph_Phone.TextChanged, _
                                                                                                     Dflt_ph_Zip.TextChanged, _
                                                                                                     Dflt_Pharm_Fax.TextChanged, _
                                                                                                     Dflt_Ph_Email.TextChanged, _
                                                                                                     Pharmacist.TextChanged, _
                                                                                                    Facility_Emar_ID.TextChanged

        ' The pattern is not anchored to the start and end, so a matching address anywhere in the
        ' text passes. Empty text fails, which makes the email required.
        If System.Text.RegularExpressions.Regex.IsMatch(Dflt_Ph_Email.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") = False Then
            Dflt_Ph_Email.BackColor = Drawing.Color.Coral
        Else
            Dflt_Ph_Email.BackColor = Drawing.Color.White
        End If

        If Dflt_ph_name.Text.ToString.Trim.Length = 0 Then
            Dflt_ph_name.BackColor = Drawing.Color.Coral
        Else
            Dflt_ph_name.BackColor = Drawing.Color.White
        End If

        If Dflt_Ph_Adr1.Text.Trim.Length = 0 Then
            Dflt_Ph_Adr1.BackColor = Drawing.Color.Coral
        Else
            Dflt_Ph_Adr1.BackColor = Drawing.Color.White
        End If

        If Dflt_ph_City.Text.Trim.Length = 0 Then
            Dflt_ph_City.BackColor = Drawing.Color.Coral
        Else
            Dflt_ph_City.BackColor = Drawing.Color.White
        End If

        ' Index 0 counts as no choice. Load falls back to index 0 when the stored state has no
        ' match, so that field starts coral.
        If Dflt_Ph_State.SelectedIndex <= 0 Then
            Dflt_Ph_State.BackColor = Drawing.Color.Coral
        Else
            Dflt_Ph_State.BackColor = Drawing.Color.White
        End If

        ' Only the trimmed length is checked, so any 10 or more characters pass, digits or not.
        ' Fax and the second address line have no check and may be empty.
        If Dflt_Ph_Phone.Text.Trim.Length < 10 Then
            Dflt_Ph_Phone.BackColor = Drawing.Color.Coral
        Else
            Dflt_Ph_Phone.BackColor = Drawing.Color.White
        End If

        If Dflt_ph_Zip.Text.Trim.Length = 0 Then
            Dflt_ph_Zip.BackColor = Drawing.Color.Coral
        Else
            Dflt_ph_Zip.BackColor = Drawing.Color.White
        End If

        If Pharmacist.Text.Trim.Length = 0 Then
            Pharmacist.BackColor = Drawing.Color.Coral
        Else
            Pharmacist.BackColor = Drawing.Color.White
        End If

        ' An empty ID is allowed. Otherwise it needs 32 non-hyphen characters and at least one
        ' hyphen, so 32 characters with no hyphens are marked coral even though the save's own
        ' length test would accept them.
        If Me.Facility_Emar_ID.Text.Length > 0 Then
            If Me.Facility_Emar_ID.Text.Trim.Replace("-", "").Length = 32 And Me.Facility_Emar_ID.Text.Contains("-") = True Then
                Me.Facility_Emar_ID.BackColor = Drawing.Color.White
            Else
                Me.Facility_Emar_ID.BackColor = Drawing.Color.Coral
            End If
        Else
            Me.Facility_Emar_ID.BackColor = Drawing.Color.White
        End If

        ' This test depends on the colors set above, so any new field check must come before it.
        ' State is tested by index rather than color. The non-short-circuit Or evaluates every
        ' term, which has no effect beyond the result.
        If Dflt_ph_name.BackColor = Drawing.Color.Coral Or _
            Dflt_Ph_Adr1.BackColor = Drawing.Color.Coral Or _
            Dflt_ph_City.BackColor = Drawing.Color.Coral Or _
            Dflt_Ph_State.SelectedIndex <= 0 Or _
            Dflt_Ph_Phone.BackColor = Drawing.Color.Coral Or _
            Dflt_ph_Zip.BackColor = Drawing.Color.Coral Or _
            Dflt_Ph_Email.BackColor = Drawing.Color.Coral Or _
            Me.Pharmacist.BackColor = Drawing.Color.Coral Or _
            Me.Facility_Emar_ID.BackColor = Drawing.Color.Coral Then

            Button1.Enabled = False
        Else
            Button1.Enabled = True
        End If
    End Sub

    Private Sub Basic_Config_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Application.EnableVisualStyles()

        Dflt_ph_name.Text = UAC_Module.Config.Common.Pharm_Name
        Dflt_Ph_Adr1.Text = UAC_Module.Config.Common.Pharm_Adr1
        Dflt_ph_Adr2.Text = UAC_Module.Config.Common.Pharm_Adr2
        Dflt_ph_City.Text = UAC_Module.Config.Common.Pharm_City

        ' The loop does not stop at a match, so if the list holds the same string twice, the later
        ' item stays selected.
        For i As Integer = 0 To Dflt_Ph_State.Items.Count - 1
            If Dflt_Ph_State.Items.Item(i).ToString = UAC_Module.Config.Common.Pharm_State Then
                Dflt_Ph_State.SelectedIndex = i
            End If
        Next

        If Dflt_Ph_State.SelectedIndex = -1 Then Dflt_Ph_State.SelectedIndex = 0
        Dflt_ph_Zip.Text = UAC_Module.Config.Common.Pharm_Zip
        Dflt_Ph_Phone.Text = UAC_Module.Config.Common.Pharm_Phone
        Dflt_Pharm_Fax.Text = UAC_Module.Config.Common.Pharm_Fax
        Dflt_Ph_Email.Text = UAC_Module.Config.Common.Pharm_eMail
        ' Only the first stored ID is shown. The save deletes that same first value through
        ' @SHOWN.
        If UAC_Module.Config.Common.Facility_EMAR_ID.Count > 0 Then Facility_Emar_ID.Text = UAC_Module.Config.Common.Facility_EMAR_ID.Item(0)
    End Sub

End Class
