' Finds patients whose MEDS rows repeat the same medication name or the same non-empty NDC, shows
' them as patient nodes with one child node per matching row, and deletes the checked rows.
' Load_TreeView builds the tree and the exclusion list, the check handlers pick the rows to
' delete, and OK_Button_Click deletes them in one transaction and then rebuilds the tree. Each
' medication node's Tag holds pill_no##idno##name##ndc, which the delete and auto-flag code split
' on "##". A node marked excluded is coloured OrangeRed, and the check logic reads that colour to
' refuse a check. Every method that sets Checked in code first detaches TreeView1_AfterCheck and
' reattaches it at the end, so its own changes do not re-enter the handler.
Imports Main_Module

Public Class Post_Import

    ''' <summary>
    ''' Deletes every checked medication row under a checked patient. The first pass counts these
    ''' rows so the progress bar has a total. The second pass deletes each row by pill number and
    ''' patient id on the ZENTAZASA connection.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim SQLc5 As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Total_Ctr As Integer = 0
        Dim Ctr As Integer = 0
        Dim Wrk() As String

        ' Shrinks the tree by 50 pixels to make room for the progress bar. The height is restored
        ' after the reload.
        TreeView1.Size = New Size(TreeView1.Size.Width, TreeView1.Size.Height - 50)
        ProgressBar1.Visible = True
        '
        '   count checked nodes
        '
        For x = 0 To TreeView1.Nodes.Count - 1
            ' Uses the same patient/child filter as the delete loop, so Ctr ends exactly at
            ' Total_Ctr. When nothing is checked, the division below is never reached.
            If TreeView1.Nodes(x).Checked Then
                For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                    If TreeView1.Nodes(x).Nodes(y).Checked Then
                        Total_Ctr = Total_Ctr + 1
                    End If
                Next

            End If
        Next
        '
        '   delete meds
        '
        If Common.OpenConnection2(SQLc5.Conn, "ZENTAZASA", True, True) Then
            SQLc5.Trx = SQLc5.Conn.BeginTransaction
            For x = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(x).Checked Then
                    For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                        If TreeView1.Nodes(x).Nodes(y).Checked Then
                            Ctr = Ctr + 1
                            ' Wrk(0) is the pill number and Wrk(1) is the patient id, taken from
                            ' the Tag layout set in Load_TreeView.
                            Wrk = Split(TreeView1.Nodes(x).Nodes(y).Tag.ToString, "##")
                            SQLc5.Cmd.CommandText = " DELETE FROM MEDS"
                            SQLc5.Cmd.CommandText += " WHERE PILL_NO = @PILL_NO"
                            SQLc5.Cmd.CommandText += " AND IDNO = @IDNO"
                            SQLc5.Cmd.Parameters.Clear()
                            SQLc5.Cmd.Parameters.AddWithValue("@PILL_NO", Wrk(0).ToString)
                            SQLc5.Cmd.Parameters.AddWithValue("@IDNO", Wrk(1).ToString)
                            '
                            '   execute sql
                            '
                            Try
                                ' A failed delete is swallowed. The loop goes on with the
                                ' remaining rows, and the transaction is still committed.
                                SQLc5.Cmd.ExecuteNonQuery()
                            Catch ex As Exception
                            End Try
                            ' Progress is computed as a percentage. For example, 3 of 8 rows gives
                            ' 37.5, which is stored in the Integer Value as 38.
                            ProgressBar1.Value = Ctr / Total_Ctr * 100
                            Common.DoEvents()
                        End If
                    Next
                End If
            Next
            ' A single commit covers all the deletes. If the connection does not open, nothing is
            ' deleted, but the tree is still reloaded below.
            SQLc5.Trx.Commit()
            SQLc5.Conn.Close()
        End If
        SQLc5.Dispose()
        '
        '   reload treeview
        '
        Load_TreeView()
        TreeView1.Size = New Size(TreeView1.Size.Width, TreeView1.Size.Height + 50)

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Enables OK when at least one checked patient has at least one checked child. The Exit For
    ''' stops at the first checked child, so Ctr counts patients, not medications.
    ''' </summary>
    Public Sub Set_Delete_Button()
        '
        '   set delete button
        '
        Dim Ctr As Integer = 0

        For x = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(x).Checked Then
                For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                    If TreeView1.Nodes(x).Nodes(y).Checked Then
                        Ctr = Ctr + 1
                        Exit For
                    End If
                Next

            End If
        Next
        If Ctr > 0 Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses three connectors because three readers are nested: the patients, then each patient's
    ''' duplicate keys, then the rows for each key. The AfterCheck handler stays detached for the
    ''' whole rebuild.
    ''' </summary>
    Public Sub Load_TreeView()
        Dim SQLc As New Common.SQL_Cls.SQL_Connectors(1)
        Dim SQLc2 As New Common.SQL_Cls.SQL_Connectors(1)
        Dim SQLc3 As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Node As Integer
        Dim TreeNodes() As TreeNode = Nothing
        Dim TreeNode1 As TreeNode
        Dim Dup_Atril As Integer
        Dim ArrayList As New List(Of String)
        Dim ArrayList2 As New List(Of String)
        Dim Prev_Entry As String

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        ProgressBar1.Visible = False
        No_Dup_Txt.Visible = False
        TreeView1.Visible = True
        Med_Exclude.Items.Clear()
        ArrayList.Clear()
        Dup_Atril = 0
        ' And does not short-circuit, so all three connections are opened. If any open fails, the
        ' tree is left unchanged and Dup_Atril stays 0, which leads to the no-duplicates display.
        If Common.OpenConnection2(SQLc.Conn, Common.Manual_Interface_DataBase, True, True) And Common.OpenConnection2(SQLc2.Conn, Common.Manual_Interface_DataBase, True, True) And Common.OpenConnection2(SQLc3.Conn, Common.Manual_Interface_DataBase, True, True) Then
            TreeView1.Nodes.Clear()
            '
            '   look for dups
            '
            SQLc.Cmd.CommandText = " select DISTINCT LASTNAME, FIRSTNAME, idno from"
            ' The patient query returns each patient with at least two MEDS rows sharing a name,
            ' or at least two sharing a non-empty NDC. UNION merges patients that qualify both
            ' ways into one row, sorted by last name and then first name.
            SQLc.Cmd.CommandText += " (select name, t1.idno AS IDNO, firstname, lastname,  count(*) as nb"
            SQLc.Cmd.CommandText += " from meds t1, patient t2"
            SQLc.Cmd.CommandText += "             where(t1.idno = t2.idno)"
            SQLc.Cmd.CommandText += " group by name, t1.idno, firstname, lastname"
            SQLc.Cmd.CommandText += " having count(*) >= 2 ) AS DOUBLES"
            SQLc.Cmd.CommandText += " uNION"
            SQLc.Cmd.CommandText += "  select DISTINCT LASTNAME, FIRSTNAME, idno from"
            SQLc.Cmd.CommandText += " (select NDC, t1.idno AS IDNO, firstname, lastname,  count(*) as nb"
            SQLc.Cmd.CommandText += " from meds t1, patient t2"
            SQLc.Cmd.CommandText += " where t1.idno = t2.idno"
            SQLc.Cmd.CommandText += " and ndc > ''"
            SQLc.Cmd.CommandText += " group by NDC, t1.idno, firstname, lastname"
            SQLc.Cmd.CommandText += " having count(*) >= 2 ) AS DOUBLES"
            SQLc.Cmd.CommandText += " order by lastname, firstname"
            '
            '   loop thru patients
            '
            SQLc.Rdr = SQLc.Cmd.ExecuteReader
            ' Dup_Atril counts the patients returned, even those whose node fails to build below.
            While SQLc.Rdr.Read
                Dup_Atril = Dup_Atril + 1
                ' Sums the row counts of the patient's duplicate groups. NDC groups come first,
                ' and name groups count only rows whose NDC is not already in a duplicated NDC
                ' group. For example, NDC A three times plus name X twice elsewhere gives 5.
                SQLc2.Cmd.CommandText = "select sum(nb) from ("
                '
                '   get dups by ndc if zero it means that we have dups by name only
                '
                SQLc2.Cmd.CommandText += " select name AS DUP, count(*) as nb "
                SQLc2.Cmd.CommandText += " from meds"
                SQLc2.Cmd.CommandText += " where idno = @IDNO and"
                SQLc2.Cmd.CommandText += "       ndc not in ( select nDC AS DUP from meds"
                SQLc2.Cmd.CommandText += "                    where idno = @IDNO"
                SQLc2.Cmd.CommandText += "                    and ndc > ''"
                SQLc2.Cmd.CommandText += "                    group by nDC"
                SQLc2.Cmd.CommandText += "                    having count(*) >= 2) "
                SQLc2.Cmd.CommandText += "      group by name"
                SQLc2.Cmd.CommandText += "      having count(*) >= 2"
                SQLc2.Cmd.CommandText += " UNION"
                SQLc2.Cmd.CommandText += "  select nDC AS DUP, count(*) as nb "
                SQLc2.Cmd.CommandText += "  from meds"
                SQLc2.Cmd.CommandText += "  where idno = @IDNO"
                SQLc2.Cmd.CommandText += "  and ndc > '' "
                SQLc2.Cmd.CommandText += "  group by nDC"
                SQLc2.Cmd.CommandText += "  having count(*) >= 2) t2"
                SQLc2.Cmd.Parameters.Clear()
                SQLc2.Cmd.Parameters.AddWithValue("@IDNO", SQLc.Rdr(2))
                '
                '   add to node list array
                '
                Try
                    ' Presizes the node array from that sum, so 5 gives indexes 0 to 4. The array
                    ' is grown or trimmed below to the real number of rows.
                    ReDim TreeNodes(CInt(SQLc2.Cmd.ExecuteScalar - 1))

                    ' Runs the same union without the sum, so each result row is one duplicate key
                    ' (a name or an NDC) in the DUP column.
                    SQLc2.Cmd.CommandText = " select name AS DUP, count(*) as nb from meds"
                    SQLc2.Cmd.CommandText += " where idno = @IDNO And "
                    SQLc2.Cmd.CommandText += "       ndc not in ( select nDC AS DUP from meds"
                    SQLc2.Cmd.CommandText += "                    where idno = @IDNO"
                    SQLc2.Cmd.CommandText += "                    and ndc > ''"
                    SQLc2.Cmd.CommandText += "                    group by nDC"
                    SQLc2.Cmd.CommandText += "                    having count(*) >= 2)"
                    SQLc2.Cmd.CommandText += "       group by name"
                    SQLc2.Cmd.CommandText += "       having count(*) >= 2"
                    SQLc2.Cmd.CommandText += " UNION"
                    SQLc2.Cmd.CommandText += " select nDC AS DUP, count(*) as nb from meds"
                    SQLc2.Cmd.CommandText += " where idno = @IDNO"
                    SQLc2.Cmd.CommandText += "  and ndc > '' "
                    SQLc2.Cmd.CommandText += " group by nDC"
                    SQLc2.Cmd.CommandText += " having count(*) >= 2"
                    '
                    '   add dup entries to treeview array
                    '
                    SQLc2.Rdr = SQLc2.Cmd.ExecuteReader
                    Node = 0
                    While SQLc2.Rdr.Read
                        SQLc3.Cmd.CommandText = " select name, ndc, rxno, instructions,pill_no, idno"
                        SQLc3.Cmd.CommandText += " from meds"
                        ' The key is matched against both name and ndc. This can return more rows
                        ' than were counted, which is why the array may have to grow.
                        SQLc3.Cmd.CommandText += " where (name = @DUP or ndc = @DUP)"
                        SQLc3.Cmd.CommandText += " and idno = @IDNO"
                        ' This order puts rows with equal NDC and name next to each other, highest
                        ' rxno first. Flag_Meds_To_Delete relies on that adjacency to keep the
                        ' first row of each run.
                        SQLc3.Cmd.CommandText += " order by ndc, name, rxno desc"
                        SQLc3.Cmd.Parameters.Clear()
                        SQLc3.Cmd.Parameters.AddWithValue("@DUP", SQLc2.Rdr(0).ToString)
                        SQLc3.Cmd.Parameters.AddWithValue("@IDNO", SQLc.Rdr(2))
                        SQLc3.Rdr = SQLc3.Cmd.ExecuteReader
                        While SQLc3.Rdr.Read
                            ' Records "ndc, name", which is the same prefix the node text starts
                            ' with. The exclusion list later matches nodes by that prefix with
                            ' StartsWith.
                            ArrayList.Add(SQLc3.Rdr(1) + ", " + SQLc3.Rdr(0))
                            If Node > UBound(TreeNodes) Then ReDim Preserve TreeNodes(Node)
                            ' The node text lists ndc, name, rxno, instructions, pill_no and idno,
                            ' in that order.
                            TreeNodes(Node) = New TreeNode(SQLc3.Rdr(1).ToString & ", " & SQLc3.Rdr(0).ToString & ", " & SQLc3.Rdr(2).ToString & ", " & SQLc3.Rdr(3).ToString & ", " & SQLc3.Rdr(4).ToString & ", " & SQLc3.Rdr(5).ToString)
                            TreeNodes(Node).Tag = SQLc3.Rdr(4).ToString & "##" & SQLc3.Rdr(5).ToString & "##" & SQLc3.Rdr(0).ToString & "##" & SQLc3.Rdr(1).ToString
                            Node = Node + 1
                        End While
                        SQLc3.Rdr.Close()
                    End While
                    SQLc2.Rdr.Close()
                    ' Trims the array to the rows actually read. With zero rows it becomes an
                    ' empty array, and the patient node is added with no children.
                    ReDim Preserve TreeNodes(Node - 1)
                Catch ex As Exception
                    ' On any failure, closes whichever inner reader is still open so the shared
                    ' connections can run the next patient's commands. The patient then gets no
                    ' node.
                    If SQLc3.Rdr IsNot Nothing AndAlso Not SQLc3.Rdr.IsClosed Then SQLc3.Rdr.Close()
                    If SQLc2.Rdr IsNot Nothing AndAlso Not SQLc2.Rdr.IsClosed Then SQLc2.Rdr.Close()
                    TreeNodes = Nothing
                End Try
                '
                '   update treeview
                '
                If Not TreeNodes Is Nothing Then
                    Try
                        ' The "PATIENT" tag set below is what AfterCheck and the expand/collapse
                        ' buttons use to tell patient nodes from medication nodes.
                        TreeNode1 = New TreeNode(SQLc.Rdr(0) + ", " + SQLc.Rdr(1), TreeNodes)
                        TreeNode1.Tag = "PATIENT"
                        TreeView1.Nodes.Add(TreeNode1)
                    Catch ex As Exception
                    End Try
                End If
            End While
            SQLc.Conn.Close()
            SQLc2.Conn.Close()
            SQLc3.Conn.Close()
        End If
        SQLc.Dispose()
        SQLc2.Dispose()
        SQLc3.Dispose()

        ' When no patient has duplicates, hides the tree, shows the notice, and disables the
        ' buttons that work on the tree.
        If Dup_Atril = 0 Then
            No_Dup_Txt.Visible = True
            TreeView1.Visible = False
            Expand_Tree.Enabled = False
            Collapse_Tree.Enabled = False
            All_Meds_Btn.Enabled = False
            Clr_Selection.Enabled = False
        Else
            '
            '   sort med names for exclude screen
            '
            ArrayList.Sort()
            ' After the sort, equal entries sit next to each other, so skipping each entry equal
            ' to the previous one leaves a distinct list. For example, "A, X", "A, X", "B, Y"
            ' becomes "A, X", "B, Y".
            Prev_Entry = ""
            For z = 0 To ArrayList.Count - 1
                If Prev_Entry <> ArrayList(z) Then
                    ArrayList2.Add(ArrayList(z))
                End If
                Prev_Entry = ArrayList(z)
            Next
            '
            '   update exclude listbox
            '
            Med_Exclude.Items.Clear()
            For Z = 0 To ArrayList2.Count - 1
                Med_Exclude.Items.Add(ArrayList2(Z))
            Next
        End If
        '
        '   set delete button
        '
        OK_Button.Enabled = False
        Me.Refresh()
        Common.DoEvents()
        ' Reattached only after every programmatic check change above is done.
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub

    Private Sub Dialog5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Load_TreeView()

    End Sub

    ''' <summary>
    ''' Walks a patient's children in load order. The first child is always unchecked. Each later
    ''' child whose name or NDC (Prev_Pill) equals the previous child's is checked and coloured
    ''' green, unless it is excluded. For example, (A,X), (A,X), (B,Y), (B,Y) checks the second and
    ''' fourth.
    ''' </summary>
    Private Sub Flag_Meds_To_Delete(ByVal Node As TreeNode)

        Dim Prev_Name As String
        Dim Prev_Pill As String
        Dim Wrk() As String

        For y = 0 To Node.Nodes.Count - 1
            Wrk = Split(Node.Nodes(y).Tag, "##")
            If y = 0 Then
                Node.Nodes(y).Checked = False
            ElseIf (Wrk(2) = Prev_Name Or Wrk(3) = Prev_Pill) And Node.Nodes(y).BackColor <> Color.OrangeRed Then
                Node.Nodes(y).Checked = True
                Node.Nodes(y).BackColor = Color.LightGreen
            End If
            ' The previous values are updated from every child, including excluded ones, so an
            ' excluded row still serves as the comparison for the next row.
            Prev_Name = Wrk(2)
            Prev_Pill = Wrk(3)
        Next
        '
        '   change parent node
        '
        Dim Flag As Boolean = False
        ' The patient's check state is derived from its children. If nothing was flagged, the
        ' patient is unchecked again.
        For y = 0 To Node.Nodes.Count - 1
            If Node.Nodes(y).Checked Then
                Flag = True
                Exit For
            End If
        Next
        If Not Flag Then
            Node.Checked = False
        Else
            Node.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Auto-flags every patient. The handler is detached so the Checked assignments in
    ''' Flag_Meds_To_Delete do not fire AfterCheck once per node.
    ''' </summary>
    Private Sub All_Meds_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_Meds_Btn.Click
        '
        '   select all duplicate meds
        '
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        OK_Button.Enabled = False

        For x = 0 To TreeView1.Nodes.Count - 1
            Flag_Meds_To_Delete(TreeView1.Nodes(x))
        Next
        Set_Delete_Button()
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub


    ''' <summary>
    ''' Clears every child, including excluded ones, and resets their colour. It then marks as
    ''' excluded any child whose text starts with a checked exclusion item, so exclusions survive
    ''' the uncheck.
    ''' </summary>
    Public Sub Uncheck_Patient_Node(ByVal Node As TreeNode)
        '
        '   if unchecking all meds force unchecking of all nodes underneath including excluded ones
        '
        For x = 0 To Node.Nodes.Count - 1
            Node.Nodes(x).Checked = False
            Node.Nodes(x).BackColor = Color.Transparent
        Next
        '
        '   next check for check box selection
        '
        For x = 0 To Med_Exclude.CheckedItems.Count - 1
            For y = 0 To Node.Nodes.Count - 1
                If Node.Nodes(y).Text.StartsWith(Med_Exclude.CheckedItems(x).ToString) Then
                    Node.Nodes(y).BackColor = Color.OrangeRed
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Clears all patients and their children. OK is disabled directly because nothing can still be
    ''' checked.
    ''' </summary>
    Private Sub Clr_Selecetion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clr_Selection.Click
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        For x = 0 To TreeView1.Nodes.Count - 1
            Uncheck_Patient_Node(TreeView1.Nodes(x))
            TreeView1.Nodes(x).Checked = False
        Next
        OK_Button.Enabled = False
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    Private Sub Collapse_Tree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Collapse_Tree.Click

        For x = 0 To TreeView1.Nodes.Count - 1
            ' Only nodes tagged PATIENT are collapsed. Load_TreeView adds only such nodes at the
            ' root.
            If TreeView1.Nodes(x).Tag.ToString = "PATIENT" Then
                TreeView1.Nodes(x).Collapse()
            End If
        Next
    End Sub

    Private Sub Expand_Tree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Expand_Tree.Click

        For x = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(x).Tag.ToString = "PATIENT" Then
                TreeView1.Nodes(x).Expand()
            End If
        Next
    End Sub

    Private Sub Dialog5_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' Fixed pixel offsets keep the tree and the exclusion list sized to the form.
        TreeView1.Width = Me.Width - 370
        TreeView1.Height = Me.Height - 40
        Med_Exclude.Height = Me.Height - 310
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Checking a patient auto-flags its duplicates, and unchecking it clears them. For a
    ''' medication node, an excluded node is forced back to unchecked. A check also checks the
    ''' parent. An uncheck leaves the parent checked only if a sibling is still checked.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        If e.Node.Tag.ToString.StartsWith("PATIENT") Then
            If e.Node.Checked Then
                Flag_Meds_To_Delete(e.Node)
            Else
                Uncheck_Patient_Node(e.Node)
            End If
        Else
            ' Setting Checked back to False here does not re-enter the handler, because the
            ' handler is detached above.
            If e.Node.BackColor = Color.OrangeRed Then
                e.Node.Checked = False
            ElseIf e.Node.Checked Then
                e.Node.Parent.Checked = True
            Else
                Dim Flag_Set As Boolean = False

                For x = 0 To e.Node.Parent.Nodes.Count - 1
                    If e.Node.Parent.Nodes(x).Checked Then
                        Flag_Set = True
                        Exit For
                    End If
                Next
                If Not Flag_Set Then
                    e.Node.Parent.Checked = False
                Else
                    e.Node.Parent.Checked = True
                End If
            End If
        End If
        '
        '   set delete button
        '
        Set_Delete_Button()
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    ''' <summary>
    ''' Recomputes the exclusion state from scratch. All OrangeRed marks are removed first, then the
    ''' currently checked items are applied again. Matching nodes are unchecked, and each patient's
    ''' check state is re-derived.
    ''' </summary>
    Private Sub Med_Exclude_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Med_Exclude.SelectedIndexChanged
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        '
        '   unset excluson list
        '
        For x = 0 To TreeView1.Nodes.Count - 1
            For y = 0 To TreeView1.Nodes(x).Nodes.Count - 1
                If TreeView1.Nodes(x).Nodes(y).BackColor = Color.OrangeRed Then
                    TreeView1.Nodes(x).Nodes(y).BackColor = Color.Transparent
                End If
            Next
        Next
        ' The patient re-derivation runs once for each checked exclusion item. When no item is
        ' checked, only the colours are reset.
        For x = 0 To Med_Exclude.CheckedItems.Count - 1
            For y = 0 To TreeView1.Nodes.Count - 1
                For z = 0 To TreeView1.Nodes(y).Nodes.Count - 1
                    If TreeView1.Nodes(y).Nodes(z).Text.StartsWith(Med_Exclude.CheckedItems(x).ToString) Then
                        TreeView1.Nodes(y).Nodes(z).BackColor = Color.OrangeRed
                        TreeView1.Nodes(y).Nodes(z).Checked = False
                    End If
                Next
                '
                '   check for all meds unchecked on a patient
                '
                Dim Flag_All_Unchecked As Boolean = False
                For aa = 0 To TreeView1.Nodes(y).Nodes.Count - 1
                    If TreeView1.Nodes(y).Nodes(aa).Checked Then
                        ' Flag_All_Unchecked becomes True when a checked child is found, so True
                        ' leaves the patient checked.
                        Flag_All_Unchecked = True
                        Exit For
                    End If
                Next
                If Not Flag_All_Unchecked Then
                    TreeView1.Nodes(y).Checked = False
                Else
                    TreeView1.Nodes(y).Checked = True
                End If
            Next
        Next
        '
        '   set delete button
        '
        Set_Delete_Button()
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub
End Class
