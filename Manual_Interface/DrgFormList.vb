' Maintains the drug forms stored in the FORMS table of the manual interface database, letting the
' user view each form's description, add forms and delete them. Load_DrgForm_ComboBox rebuilds the
' shared Drg_Form_list from the table, appends any standard forms from Cmn_NonSQL that the table
' lacks, and then fills the combo box from that list. The add and remove handlers write to the
' table straight away and then append to or reload the list. Most handlers reset the auto-logoff
' timer first.
Imports system.data.sqlite
Imports Common.SQL_Cls
Imports Common.Non_SQL

Public Class DrgFormList

    ''' <summary>
    ''' Add and remove have already written to the database, so OK only closes the dialog.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Reset_Auto_Logoff_Timer()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes every FORMS row whose DRUG_FORM equals the combo text. A deleted standard form still
    ''' comes back on reload, because the loader appends any standard form that the table lacks.
    ''' </summary>
    Private Sub Remove_Drug_Form_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove_Drug_Form_Btn.Click
        Reset_Auto_Logoff_Timer()

        Dim SQL As New SQL_Connectors(1)

        If Common.OpenConnection2(SQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then

            SQL.Cmd = SQL.Conn.CreateCommand
            ' Single quotes are doubled so that they stay inside the SQL literal, turning a name
            ' such as A'B into A''B.
            SQL.Cmd.CommandText = "DELETE FROM FORMS WHERE DRUG_FORM = '" & Drug_Form_ComboList.Text.Replace("'", "''") & "'"

            SQL.Cmd.ExecuteNonQuery()
            SQL.Conn.Close()
        End If
        SQL.Dispose()

        ' Reloading, rather than editing Drg_Form_list, keeps the list in step with the table even
        ' when the connection could not be opened.
        Load_DrgForm_ComboBox()

        If Drug_Form_ComboList.Items.Count > 0 Then
            Drug_Form_ComboList.SelectedIndex = 0
            Remove_Drug_Form_Btn.Enabled = True
        Else
            Remove_Drug_Form_Btn.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Standard forms are searched first, so their built-in description is shown even when a table
    ''' row has the same name with another description.
    ''' </summary>
    Private Sub Drug_Form_Indexchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drug_Form_ComboList.SelectedIndexChanged
        Reset_Auto_Logoff_Timer()
        Dim Found As Boolean = False
        For Idx = 0 To Cmn_NonSQL.Std_Drug_Forms.Length - 1
            If Drug_Form_ComboList.SelectedItem.ToString = Cmn_NonSQL.Std_Drug_Forms(Idx) Then
                Found = True
                Drug_Form_Text.Text = Cmn_NonSQL.Std_Drug_Forms_Desc(Idx)
                Remove_Drug_Form_Btn.Enabled = False
                Exit For
            End If
        Next

        If Found = False Then
            For Idx = 0 To Drg_Form_list.Count - 1
                If Drug_Form_ComboList.SelectedItem.ToString = Drg_Form_list(Idx).Form Then
                    Found = True
                    Drug_Form_Text.Text = Drg_Form_list(Idx).Desc
                    Remove_Drug_Form_Btn.Enabled = False
                    Exit For
                End If
            Next
            Remove_Drug_Form_Btn.Enabled = True
        End If
    End Sub

    Private Sub New_Drug_Form_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Drug_Form.TextChanged, New_Desc.TextChanged
        ' The add button is enabled only when both fields hold non-blank text.
        If New_Drug_Form.Text.Trim.Length > 0 And New_Desc.Text.Trim.Length > 0 Then
            New_Drug_Form_Btn.Enabled = True
        Else
            New_Drug_Form_Btn.Enabled = False
        End If
    End Sub

    Private Sub New_Drug_Form_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Drug_Form_Btn.Click
        Reset_Auto_Logoff_Timer()
        Dim rtn As Drug_Forms_Struc
        Dim DrgF_Exists As Boolean = False

        ' The match is trimmed and case-insensitive, and the list also holds the standard forms.
        ' An entry of "tab " is therefore rejected when "TAB" is present.
        For Idx = 0 To Drg_Form_list.Count - 1
            If Drg_Form_list(Idx).Form.ToUpper.Trim = New_Drug_Form.Text.ToUpper.Trim Then
                DrgF_Exists = True
            End If
        Next

        If DrgF_Exists = True Then
            MsgBox("Drug Form Already exists")
            Exit Sub
        End If

        rtn.Form = New_Drug_Form.Text.ToUpper
        rtn.Desc = New_Desc.Text.Trim

        Dim SQL As New SQL_Connectors(1)

        If Common.OpenConnection2(SQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then

            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "INSERT INTO FORMS (DRUG_FORM, DRUG_DESC) VALUES (@Form, @Desc)"
            Dim FormParam = SQL.Cmd.CreateParameter()
            FormParam.ParameterName = "@Form"
            FormParam.Value = rtn.Form
            SQL.Cmd.Parameters.Add(FormParam)
            Dim DescParam = SQL.Cmd.CreateParameter()
            DescParam.ParameterName = "@Desc"
            DescParam.Value = rtn.Desc
            SQL.Cmd.Parameters.Add(DescParam)

            SQL.Cmd.ExecuteNonQuery()
            SQL.Conn.Close()
            ' The list is updated after the insert, so the list and combo show the new form only
            ' when the connection could be opened.
            Drg_Form_list.Add(rtn)
        Else
            SQL.Dispose()
            Exit Sub
        End If
        SQL.Dispose()

        ' This line is reached only after the connection opened, because the failed-open branch
        ' exits early. The new form goes to the end of the combo box.
        Drug_Form_ComboList.Items.Add(rtn.Form)
        MsgBox("New Drug Form added")
        Drug_Form_ComboList.SelectedIndex = 0
        ' Clearing both boxes runs the TextChanged handler, which disables the add button again.
        New_Drug_Form.Text = ""
        New_Desc.Text = ""
    End Sub

    Public Sub Load_DrgForm_ComboBox()
        ' The list is cleared first so that repeated calls, such as the one after a delete, don't
        ' duplicate entries.
        Drg_Form_list.Clear()

        Dim Forms As Drug_Forms_Struc

        Dim SQL As New SQL_Connectors(1)

        If Common.OpenConnection2(SQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then

            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT DRUG_FORM, DRUG_DESC FROM FORMS "
            SQL.Rdr = SQL.Cmd.ExecuteReader
            While SQL.Rdr.Read = True
                ' Columns are read by position, in the order the SELECT names them.
                Forms.Form = SQL.Rdr.Item(0)
                Forms.Desc = SQL.Rdr.Item(1)
                Drg_Form_list.Add(Forms)
            End While
            SQL.Rdr.Close()
            SQL.Conn.Close()
        End If
        SQL.Dispose()

        Drug_Form_ComboList.Items.Clear()

        ' Table rows come first, then the standard forms that are missing from them. If the table
        ' holds TAB and the standard forms are TAB and CAP, the list becomes TAB with the table's
        ' description, then CAP.
        For Idx = 0 To Cmn_NonSQL.Std_Drug_Forms.Length - 1
            Forms.Desc = Cmn_NonSQL.Std_Drug_Forms_Desc(Idx)
            Forms.Form = Cmn_NonSQL.Std_Drug_Forms(Idx)
            Dim Found As Boolean = False
            For Idx2 = 0 To Drg_Form_list.Count - 1
                If Drg_Form_list(Idx2).Form = Forms.Form Then
                    Found = True
                End If
            Next
            If Found = False Then
                Drg_Form_list.Add(Forms)
            End If
        Next

        ' The combo box shows the list entries in the same order, so an index in one matches an
        ' index in the other.
        For Idx = 0 To Drg_Form_list.Count - 1
            Drug_Form_ComboList.Items.Add(Drg_Form_list(Idx).Form)
        Next

    End Sub

    Private Sub Dialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_DrgForm_ComboBox()

        If Drug_Form_ComboList.Items.Count > 0 Then
            Drug_Form_ComboList.SelectedIndex = 0
            Remove_Drug_Form_Btn.Enabled = True
        Else
            Remove_Drug_Form_Btn.Enabled = False
        End If
        ' Calling this handler directly sets the add button's first enabled state from the empty
        ' text boxes.
        New_Drug_Form_TextChanged(Me, Nothing)
    End Sub

End Class
