' Dialog that adds one language row to Form1.DGV_Language, either chosen from
' Cmn_NonSQL.Language_List or typed in as a new name and abbreviation. On load the picker holds
' the listed languages not yet in the grid, between a "Choose one..." prompt at index 0 and "--
' Other --" at the end. Choosing a listed language fills the six caption boxes from Translate,
' which looks up six fixed English terms in the TRANSLATE table. Choosing an entry with no
' abbreviation shows the name and abbreviation boxes instead. Every text change reruns checks that
' colour empty boxes red and set Err_Msg, and Set_Buttons turns those results into the OK button
' state.
Imports Common.SQL_Cls
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports Common_Module
Public Class New_Language
    Private Sub Set_Buttons()
        ' OK is enabled only when all six captions are non-blank, a real item is selected,
        ' Err_Msg is empty, and any shown name boxes are filled.
        If AM.Text.Trim.Length < 1 Or PM.Text.Trim.Length < 1 Or SP.Text.Trim.Length < 1 Or _
            HS.Text.Trim.Length < 1 Or unused.Text.Trim.Length < 1 Or _
            PRN.Text.Trim.Length < 1 Or Lang.SelectedIndex = 0 Or Err_Msg.Text.Trim.Length > 0 Or _
            (Lng_Name.Visible And (Lng_Name.Text.Trim.Length <= 3 Or Abbrev_Name.Text.Trim.Length < 2)) Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Grid rows are built with the abbreviation in column 0 and the full name in column 1,
    ''' followed by the captions in AM, PM, SP, HS, PRN, unused order; the duplicate checks in Load
    ''' and Lng_Name_TextChanged read Cells(0) and Cells(1) on that layout.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Lng_Name.Visible Then
            ' A typed name is trimmed and put in proper case, so " new tongue " is stored as "New
            ' Tongue", while the abbreviation is stored as typed.
            Form1.DGV_Language.Rows.Add(Abbrev_Name.Text, StrConv(Lng_Name.Text.Trim, VbStrConv.ProperCase), _
                                        AM.Text, PM.Text, SP.Text, HS.Text, PRN.Text, unused.Text)
        Else
            ' Abbrev was set by Lang_SelectedIndexChanged from the list entry whose Full equals
            ' the chosen text.
            Form1.DGV_Language.Rows.Add(Abbrev, Lang.Text, AM.Text, PM.Text, SP.Text, HS.Text, PRN.Text, unused.Text)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub New_Language_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = Common_Module.Common.Get_App_Icon(False)
        Dim List_Found As Boolean
        ' The handlers are detached so that clearing the name boxes below does not run the name
        ' checks and fill Err_Msg before the user has typed anything; they are attached again at
        ' the end of Load.
        RemoveHandler Lng_Name.TextChanged, AddressOf Lng_Name_TextChanged
        RemoveHandler Abbrev_Name.TextChanged, AddressOf Lng_Name_TextChanged
        Lang.Items.Clear()
        Lang.Items.Add("Choose one...")
        Err_Msg.Text = ""

        AM.Text = ""
        AM.BackColor = Color.White
        PM.Text = ""
        PM.BackColor = Color.White
        SP.Text = ""
        SP.BackColor = Color.White
        HS.Text = ""
        HS.BackColor = Color.White
        unused.Text = ""
        unused.BackColor = Color.White
        PRN.Text = ""
        PRN.BackColor = Color.White
        List_Found = False
        ' A listed language is left out of the picker when any grid row's column 1 matches it
        ' after trimming and upper-casing, so a grid row "english" hides a list entry "English ".
        For z = 0 To Cmn_NonSQL.Language_List.Count - 1
            List_Found = False
            For y = 0 To Form1.DGV_Language.RowCount - 1
               If Form1.DGV_Language.Rows(y).Cells(1).Value.ToString.ToUpper.Trim = _
                Cmn_NonSQL.Language_List(z).Full.Trim.ToUpper Then
                    List_Found = True
                End If
            Next
            If Not List_Found Then
                Lang.Items.Add(Cmn_NonSQL.Language_List(z).Full)
            End If
        Next
        Lang.Items.Add("-- Other --")
        ' Index 0 is the prompt, which Set_Buttons treats as no choice.
        Lang.SelectedIndex = 0
        Lng_Name.Text = ""
        Abbrev_Name.Text = ""
        ' Called directly so that all six empty caption boxes turn red and OK starts disabled.
        Me.PRN_TextChanged(Me, Nothing)
        ' The order matters: Lang_SelectedIndexChanged copies entries 0 to 5 into AM, PM, SP, HS,
        ' PRN and unused in that order.
        Terms.Add("morning")
        Terms.Add("noon")
        Terms.Add("evening")
        Terms.Add("bedtime")
        Terms.Add("as needed")
        Terms.Add("unused")
        AddHandler Lng_Name.TextChanged, AddressOf Lng_Name_TextChanged
        AddHandler Abbrev_Name.TextChanged, AddressOf Lng_Name_TextChanged

    End Sub
    Private Abbrev As String = ""
    Private Terms As New List(Of String)
    ''' <summary>
    ''' Returns one entry per term, in the same order, when the connection opens, and an empty list
    ''' when it does not. A term with no matching row, or whose query throws, is returned unchanged
    ''' in English, so a partly translated language still gets all its captions.
    ''' </summary>
    Function Translate(ByVal terms As List(Of String), ByVal Language As String) As List(Of String)
        Dim Zentaza_SQL_Connection As New SQL_Connectors(1)
        Dim Output As New List(Of String)
        If Common_Module.Common.OpenConnection2(Zentaza_SQL_Connection.Conn, Common_Module.Common.Stats_DataBase, True, False) Then
            Zentaza_SQL_Connection.Cmd = Zentaza_SQL_Connection.Conn.CreateCommand
            For x = 0 To terms.Count - 1
                Zentaza_SQL_Connection.Cmd.CommandText = "SELECT TRANSLATION FROM TRANSLATE WHERE " & _
                "TERM = @TERM AND LANGUE = @LANGUE"
                ' The command is reused for every term, so the old parameters are cleared before
                ' the two new ones are added in the order their placeholders appear in the query.
                Zentaza_SQL_Connection.Cmd.Parameters.Clear()
                Dim Term_Param = Zentaza_SQL_Connection.Cmd.CreateParameter()
                Term_Param.ParameterName = "@TERM"
                Term_Param.Value = terms(x)
                Zentaza_SQL_Connection.Cmd.Parameters.Add(Term_Param)
                Dim Langue_Param = Zentaza_SQL_Connection.Cmd.CreateParameter()
                Langue_Param.ParameterName = "@LANGUE"
                Langue_Param.Value = Language
                Zentaza_SQL_Connection.Cmd.Parameters.Add(Langue_Param)
                Try
                    Dim Result As Object = Zentaza_SQL_Connection.Cmd.ExecuteScalar
                    If Result Is Nothing Then Output.Add(terms(x)) Else Output.Add(CType(Result, String))
                Catch ex As Exception
                    Output.Add(terms(x))
                End Try
            Next
            ' The connection is closed only inside the branch where it was opened, and the
            ' connector is disposed in both cases.
            Zentaza_SQL_Connection.Conn.Close()
        End If
        Zentaza_SQL_Connection.Dispose()
        Return Output
    End Function
    Private Sub Lang_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lang.SelectedIndexChanged
        ' Text values
        Lng_Name.Visible = False
        Lng_Text.Visible = False
        Abbrev_Name.Visible = False
        Abbrev_Txt.Visible = False
        ' Any real entry, including "-- Other --", takes this branch; the prompt at index 0 takes
        ' the Else branch.
        If Lang.SelectedIndex >= 1 Then
            Abbrev = ""
            For x = 0 To Cmn_NonSQL.Language_List.Count - 1
                ' The match is exact and case-sensitive because the picker items were copied from
                ' these same Full values; "-- Other --" matches nothing, so Abbrev stays empty.
                If Cmn_NonSQL.Language_List(x).Full = Lang.Text Then
                    Abbrev = Cmn_NonSQL.Language_List(x).Abbrev
                    Exit For
                End If
            Next
            Dim output As New List(Of String)
            If Abbrev.Trim.Length > 0 Then
                Err_Msg.Text = ""
                output.AddRange(Translate(Terms, Abbrev))
                ' An empty result means the database could not be opened, so the English terms are
                ' used, which keeps output(0) to output(5) valid.
                If output.Count = 0 Then output.AddRange(Terms)
                AM.Text = output(0)
                AM.Text = StrConv(AM.Text, VbStrConv.ProperCase)
                PM.Text = output(1)
                PM.Text = StrConv(PM.Text, VbStrConv.ProperCase)
                SP.Text = output(2)
                SP.Text = StrConv(SP.Text, VbStrConv.ProperCase)
                HS.Text = output(3)
                HS.Text = StrConv(HS.Text, VbStrConv.ProperCase)
                PRN.Text = output(4)
                PRN.Text = StrConv(PRN.Text, VbStrConv.ProperCase)
                unused.Text = output(5)
                unused.Text = StrConv(unused.Text, VbStrConv.ProperCase)
                ' Each assignment above has already run PRN_TextChanged; this call repeats the OK
                ' check after Err_Msg was cleared.
                Set_Buttons()
            Else
                ' No abbreviation was found, so the captions must be typed by hand along with a
                ' new name and abbreviation.
                AM.Text = ""
                PM.Text = ""
                SP.Text = ""
                HS.Text = ""
                unused.Text = ""
                PRN.Text = ""
                If Lang.SelectedIndex > 0 Then
                    Lng_Name.Visible = True
                    Lng_Text.Visible = True
                    Abbrev_Name.Visible = True
                    Abbrev_Txt.Visible = True
                End If
            End If
        Else
            ' Back on the prompt, the boxes are reset to white even though they are empty, as Load
            ' leaves them before its own check runs.
            AM.Text = ""
            AM.BackColor = Color.White

            PM.Text = ""
            PM.BackColor = Color.White
            SP.Text = ""
            SP.BackColor = Color.White
            HS.Text = ""
            HS.BackColor = Color.White
            unused.Text = ""
            unused.BackColor = Color.White
            PRN.Text = ""
            PRN.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Shared by all six caption boxes, so any edit recolours every box and rechecks OK.
    ''' </summary>
    Private Sub PRN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HS.TextChanged, PRN.TextChanged, unused.TextChanged, AM.TextChanged, PM.TextChanged, SP.TextChanged
        If AM.Text.Trim.Length < 1 Then
            AM.BackColor = Color.Red
        Else
            AM.BackColor = Color.White

        End If
        If PM.Text.Trim.Length < 1 Then
            PM.BackColor = Color.Red
        Else
            PM.BackColor = Color.White

        End If
        If SP.Text.Trim.Length < 1 Then
            SP.BackColor = Color.Red
        Else
            SP.BackColor = Color.White

        End If
        If HS.Text.Trim.Length < 1 Then
            HS.BackColor = Color.Red
        Else
            HS.BackColor = Color.White

        End If
        If PRN.Text.Trim.Length < 1 Then
            PRN.BackColor = Color.Red
        Else
            PRN.BackColor = Color.White

        End If
        If unused.Text.Trim.Length < 1 Then
            unused.BackColor = Color.Red
        Else
            unused.BackColor = Color.White
        End If
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Later checks overwrite Err_Msg, so only the last failure is shown: with name "Kl" and
    ''' abbreviation "k" the abbreviation message replaces the name message. Any non-empty message
    ''' keeps OK disabled through Set_Buttons.
    ''' </summary>
    Private Sub Lng_Name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim old_ok As Boolean = OK_Button.Enabled
        ' Is name with minimum 4 characters
        Err_Msg.Text = ""
        If Lng_Name.Text.Trim.Length <= 3 Then
            Err_Msg.Text = "New Language name required"
            Lng_Name.BackColor = Color.Red
        Else
            Lng_Name.BackColor = Color.White
        End If
        If Abbrev_Name.Text.Trim.Length < 2 Then
            Err_Msg.Text = "Abbreviation must be 2 characters"
            Abbrev_Name.BackColor = Color.Red
        Else
            Abbrev_Name.BackColor = Color.White
        End If
        Dim List_Found As Boolean = False
        ' check available List (perhaps user mistook "Other" instead of choosing from list)
        ' i.e. ENGLISH exist ( ENgliSH)
        For z = 0 To Cmn_NonSQL.Language_List.Count - 1
            ' Upper-cased and trimmed on both sides, so typing "ENgliSH" under Other is caught
            ' when "English" is already listed.
            If Cmn_NonSQL.Language_List(z).Full.Trim.ToUpper = Lng_Name.Text.Trim.ToUpper Then
                List_Found = True
                Err_Msg.Text = "Language available in the List"
                Exit For
            End If
        Next
        ' Runs only when the list check passed, so the grid message never replaces the list
        ' message.
        If Not List_Found Then 'check if we already added language to language box
            For y = 0 To Form1.DGV_Language.RowCount - 1
                If Form1.DGV_Language.Rows(y).Cells(1).Value.ToString.ToUpper.Trim = _
                            Lng_Name.Text.Trim.ToUpper Then
                    List_Found = True
                    Err_Msg.Text = "Language already defined"
                End If
            Next
        End If
        ' Is abbreviation available

        If Not List_Found Then
            ' Each later check runs only when no earlier duplicate was found, so the first
            ' duplicate found decides the message.
            For z = 0 To Cmn_NonSQL.Language_List.Count - 1
                If Cmn_NonSQL.Language_List(z).Abbrev.Trim.ToUpper = Abbrev_Name.Text.Trim.ToUpper Then
                    List_Found = True
                    Err_Msg.Text = "Abbreviation available in the List for Language : " & Cmn_NonSQL.Language_List(z).Full
                    Exit For
                End If
            Next
        End If
        If Not List_Found Then 'check if we already added language to language box
            For y = 0 To Form1.DGV_Language.RowCount - 1
                ' Column 0 holds the abbreviation; the message names the language from column 1 of
                ' the same row.
                If Form1.DGV_Language.Rows(y).Cells(0).Value.ToString.ToUpper.Trim = _
                            Abbrev_Name.Text.Trim.ToUpper Then
                    List_Found = True
                    Err_Msg.Text = "Abbreviation already defined for language : " & Form1.DGV_Language.Rows(y).Cells(1).Value.ToString
                End If
            Next
        End If
        ' Set_Buttons also needs both boxes long enough while they are visible, so OK stays off
        ' until the name has four or more characters and the abbreviation two or more.
        Set_Buttons()
    End Sub

End Class
