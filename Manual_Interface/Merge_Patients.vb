' Finds patient profiles in the manual interface database that share last name, first name and
' birth date, lets the user check those groups in a tree, and merges each checked group into its
' lowest IDNO by moving or deleting MEDS rows and then deleting the emptied PATIENT rows.
' Load_TreeView fills the tree with one node per duplicate group and stores the name, birth date
' and group size in the node Tag, which OK_Button_Click splits to re-query the group and to size
' the progress bar. The AfterCheck handler is detached while code changes many check boxes and
' reattached afterwards, so Set_Delete_Button runs once rather than once per node. A separate
' cleanup path deletes expired non-manual meds, trims duplicate expired copies to one per patient
' and prescription, removes patients left with no meds, and logs each removed med.
Imports System.Data.SQLite

Public Class Merge_Patients

    ''' <summary>
    ''' Merges each checked group pairwise from the highest IDNO downward: the highest profile's
    ''' meds are moved into or reconciled with the next highest, that profile is deleted, and the
    ''' step repeats until only the lowest IDNO is left. For IDNOs 12, 40 and 57, 57 is merged into
    ''' 40 and then 40 into 12.
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click

        Dim mySQL As Common.SQL_Cls.SQL_Connectors = New Common.SQL_Cls.SQL_Connectors(1)
        Dim Node_Values() As String
        Dim IDNO_IN As String = ""
        Dim IDNO_Array As New List(Of Integer)
        Dim Melds_Info As Common.Non_SQL.Med_Info_Struc
        Dim Mf_Meds_Info As Common.Non_SQL.Med_Info_Struc
        Dim Update_SQL As New List(Of String)
        Dim Profiles_Deleted As Integer = 0
        Dim Total_Checked As Integer = 0

        ProgressBar1.Visible = True
        ' Sums the group sizes from the fourth Tag field of each checked node; this total is the
        ' progress bar's denominator, so a group of 3 and a group of 2 give 5.
        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Checked = True Then
                Node_Values = Split(TreeView1.Nodes(i).Tag, "|")
                Total_Checked = Total_Checked + CInt(Node_Values(3))
            End If
        Next

        ProgressBar1.Value = 0
        ProgressBar1.Visible = True

        ' Nothing is merged if the connection cannot be opened; the connector is still disposed
        ' and the tree reloaded below.
        If Main_Module.Common.OpenConnection2(mySQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then

            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                If TreeView1.Nodes(i).Checked = True Then

                    Node_Values = Split(TreeView1.Nodes(i).Tag, "|")

                    ' The group is re-queried by the same three columns Load_TreeView grouped on,
                    ' with single quotes doubled so values containing an apostrophe stay inside
                    ' the SQL literal.
                    mySQL.Cmd.CommandText = " SELECT IDNO FROM PATIENT"
                    mySQL.Cmd.CommandText &= " WHERE LASTNAME = '" & Node_Values(0).ToString.Replace("'", "''") & "'"
                    mySQL.Cmd.CommandText &= " AND FIRSTNAME = '" & Node_Values(1).ToString.Replace("'", "''") & "'"
                    mySQL.Cmd.CommandText &= " AND BIRTHDATE = '" & Node_Values(2).ToString.Replace("'", "''") & "'"

                    IDNO_IN = "("
                    IDNO_Array.Clear()

                    mySQL.Rdr = mySQL.Cmd.ExecuteReader

                    While mySQL.Rdr.Read
                        IDNO_IN &= mySQL.Rdr(0).ToString & ","
                        IDNO_Array.Add(CInt(mySQL.Rdr(0)))
                    End While

                    mySQL.Rdr.Close()

                    IDNO_IN = IDNO_IN.TrimEnd(",")
                    IDNO_IN &= ")"

                    ' Ascending order makes the last element the profile being removed and the one
                    ' before it the profile that receives its meds.
                    IDNO_Array.Sort()

                    ' Each pass removes one profile, so a group of n rows takes n - 1 passes.
                    While IDNO_Array.Count > 1

                        ' Statements are queued in this list and run only after the reader over
                        ' the source meds is closed, so no MEDS row changes while that reader is
                        ' open.
                        Update_SQL.Clear()

                        mySQL.Cmd.CommandText = " SELECT PILL_NO FROM MEDS WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString
                        mySQL.Rdr = mySQL.Cmd.ExecuteReader

                        While mySQL.Rdr.Read = True

                            ' Melds_Info holds the source med; Mf_Meds_Info is reset and given the
                            ' target IDNO, name and NDC, and Search_Med then looks for a matching
                            ' med on the target, with Med_No -1 meaning none was found.
                            Melds_Info = Main_Module.Common.Read_Current_Med(IDNO_Array(IDNO_Array.Count - 1), mySQL.Rdr(0))
                            Mf_Meds_Info = Main_Module.Cmn_NonSQL.Reset_Med_Info
                            Mf_Meds_Info.IDNO = IDNO_Array(IDNO_Array.Count - 2)
                            Mf_Meds_Info.NAME = Melds_Info.NAME
                            Mf_Meds_Info.NDC = Melds_Info.NDC

                            Mf_Meds_Info = Main_Module.Common.Search_Med(Mf_Meds_Info, Main_Module.Config.Common.Interface_Name)

                            ' The branches are tried in order: no match moves the med; equal RXNO
                            ' and NDC with at least one non-blank drops the source copy; equal
                            ' non-blank NDC and intake code, or a blank source NDC with equal name
                            ' and intake code, keeps whichever copy has the greater RXNO; anything
                            ' else moves the med.
                            If Mf_Meds_Info.Med_No = -1 Then
                                ' The relative profile does not have this med. Transfer it.
                                Update_SQL.Add("UPDATE MEDS SET IDNO = " & IDNO_Array(IDNO_Array.Count - 2).ToString & ", PILL_NO = |NEXT_PILL|" & IDNO_Array(IDNO_Array.Count - 2).ToString & _
                                               "| WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)

                            ElseIf Melds_Info.RXNO = Mf_Meds_Info.RXNO And Melds_Info.NDC = Mf_Meds_Info.NDC And (Melds_Info.NDC.Trim.Length > 0 Or Melds_Info.RXNO.Trim.Length > 0) Then
                                ' Both Relative and Important patients have a copy of this med. We can safely remove this one.
                                Update_SQL.Add("DELETE FROM MEDS WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)

                            ElseIf Melds_Info.NDC = Mf_Meds_Info.NDC And Melds_Info.INTAKE_Code = Mf_Meds_Info.INTAKE_Code And Melds_Info.NDC.Trim.Length > 0 Then
                                ' Meds Match - RXNO doesn't
                                If RXNO_Is_Greater(Melds_Info.RXNO, Mf_Meds_Info.RXNO) Then
                                    ' The source RXNO is greater, so the source copy moves to the
                                    ' target and the target's own copy is deleted. RXNO is
                                    ' compared as a number when both parse, otherwise as text.
                                    Update_SQL.Add("UPDATE MEDS Set IDNO = " & IDNO_Array(IDNO_Array.Count - 2).ToString & ", PILL_NO = |NEXT_PILL|" & IDNO_Array(IDNO_Array.Count - 2).ToString & _
                                                   "| WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)
                                    ' Med_No from the search is used as the target's PILL_NO, so
                                    ' this removes the target's lower-RXNO copy while the source
                                    ' copy is moved in.
                                    Update_SQL.Add("DELETE FROM MEDS WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 2).ToString & " And PILL_NO = " & Mf_Meds_Info.Med_No.ToString)
                                Else
                                    ' The source RXNO is not greater, so the target copy stays and
                                    ' only the source copy is deleted.
                                    Update_SQL.Add("DELETE FROM MEDS WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)
                                End If

                            ElseIf Melds_Info.NDC.Trim.Length = 0 And Melds_Info.NAME = Mf_Meds_Info.NAME And Melds_Info.INTAKE_Code = Mf_Meds_Info.INTAKE_Code Then
                                ' Meds Match - NDC Missing and RXNO+NDC don't
                                If RXNO_Is_Greater(Melds_Info.RXNO, Mf_Meds_Info.RXNO) Then
                                    ' Same outcome as the NDC branch above, for meds matched by
                                    ' name because the source has no NDC.
                                    Update_SQL.Add("UPDATE MEDS Set IDNO = " & IDNO_Array(IDNO_Array.Count - 2).ToString & ", PILL_NO = |NEXT_PILL|" & IDNO_Array(IDNO_Array.Count - 2).ToString & _
                                                   "| WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)
                                    Update_SQL.Add("DELETE FROM MEDS WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 2).ToString & " And PILL_NO = " & Mf_Meds_Info.Med_No.ToString)
                                Else
                                    Update_SQL.Add("DELETE FROM MEDS WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)
                                End If

                            Else
                                ' No rule matched, so the source med is moved to the target with a
                                ' new pill number rather than dropped.
                                Update_SQL.Add("UPDATE MEDS Set IDNO = " & IDNO_Array(IDNO_Array.Count - 2).ToString & ", PILL_NO = |NEXT_PILL|" & IDNO_Array(IDNO_Array.Count - 2).ToString & _
                                               "| WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString & " And PILL_NO = " & mySQL.Rdr(0).ToString)

                            End If

                        End While

                        mySQL.Rdr.Close()

                        ' The source PATIENT row is queued last, after every statement that moves
                        ' or deletes its MEDS rows.
                        Update_SQL.Add("DELETE FROM PATIENT WHERE IDNO = " & IDNO_Array(IDNO_Array.Count - 1).ToString)

                        ' Replace any |NEXT_PILL| strings with the next available pill number.
                        For k1 As Integer = 0 To Update_SQL.Count - 1
                            ' Only a move statement splits into four parts on '|': for PILL_NO =
                            ' |NEXT_PILL|40| the parts are the text before, NEXT_PILL, 40 and the
                            ' WHERE clause. Removing |NEXT_PILL leaves |40|, which is replaced by
                            ' the pill number Get_Next_Pill_No returns for IDNO 40; DELETE
                            ' statements contain no '|' and are left alone.
                            Node_Values = Split(Update_SQL(k1), "|")
                            If Node_Values.Length = 4 Then
                                Update_SQL(k1) = Update_SQL(k1).Replace("|NEXT_PILL", "")
                                Update_SQL(k1) = Update_SQL(k1).Replace("|" & Node_Values(2) & "|", Main_Module.Common.Get_Next_Pill_No(CInt(Node_Values(2))).ToString)
                            End If
                        Next

                        ' All queued statements run in list order on the same open connection.
                        For k1 As Integer = 0 To Update_SQL.Count - 1
                            mySQL.Cmd.CommandText = Update_SQL(k1)
                            mySQL.Cmd.ExecuteNonQuery()
                        Next
                        ' Dropping the merged IDNO makes the former target the new source for the
                        ' next pass.
                        IDNO_Array.RemoveAt(IDNO_Array.Count - 1)
                        Profiles_Deleted = Profiles_Deleted + 1
                        ' The ratio is computed as a Double and rounded into the Integer value; 4
                        ' profiles deleted out of a total of 6 gives 67.
                        ProgressBar1.Value = (Profiles_Deleted / Total_Checked) * 100

                        Main_Module.Common.DoEvents()

                    End While

                End If
            Next

            ProgressBar1.Visible = False
            ProgressBar1.Value = 0

            mySQL.Conn.Close()
        End If

        mySQL.Dispose()

        ' Reloading rebuilds the tree from the database, so merged groups disappear and OK is
        ' disabled again.
        Load_TreeView()

    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Compares RXNOs numerically when both trimmed strings parse as Long, otherwise as text; 900
    ''' and 1000 give False as numbers, while as text "900" would sort after "1000".
    ''' </summary>
    Private Function RXNO_Is_Greater(First As String, Second As String) As Boolean
        Dim N1 As Long
        Dim N2 As Long
        If Long.TryParse(First.Trim, N1) AndAlso Long.TryParse(Second.Trim, N2) Then
            Return N1 > N2
        End If
        ' The fallback compares the untrimmed strings, so leading or trailing spaces can change
        ' the result.
        Return First > Second
    End Function

    ''' <summary>
    ''' Enables OK when at least one top-level node is checked; the loop stops at the first checked
    ''' node because only presence matters.
    ''' </summary>
    Public Sub Set_Delete_Button()

        Dim Checked_Count As Integer = 0

        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Checked = True Then
                Checked_Count += 1
                Exit For
            End If
        Next
        If Checked_Count > 0 Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the tree with one top-level node per last name, first name and birth date found on
    ''' two or more PATIENT rows, ordered by last then first name.
    ''' </summary>
    Public Sub Load_TreeView()

        Dim mySQL As Common.SQL_Cls.SQL_Connectors = New Common.SQL_Cls.SQL_Connectors(1)
        Dim myList As New List(Of String)
        Dim NewNode As TreeNode
        Dim RelativeNum As Integer = 0

        ' The handler is detached while nodes are cleared and added and reattached at the end, so
        ' rebuilding does not call Set_Delete_Button.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        ProgressBar1.Visible = False
        No_Dup_Txt.Visible = False
        TreeView1.Visible = True

        myList.Clear()

        ' If the connection fails, the old nodes are left in place and RelativeNum stays 0, so the
        ' tree is hidden below.
        If Main_Module.Common.OpenConnection2(mySQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then

            TreeView1.Nodes.Clear()

            mySQL.Cmd.CommandText = " Select DISTINCT LASTNAME, FIRSTNAME, BIRTHDATE, Count(*)"
            mySQL.Cmd.CommandText &= " FROM patient "
            mySQL.Cmd.CommandText &= " group by LASTNAME, FIRSTNAME, BIRTHDATE"
            mySQL.Cmd.CommandText &= " having count(*) >= 2 "
            mySQL.Cmd.CommandText &= " order by lastname, firstname"

            mySQL.Rdr = mySQL.Cmd.ExecuteReader

            While mySQL.Rdr.Read
                RelativeNum += 1
                ' A row whose values cannot be joined into the text or Tag gets no node, but it
                ' has already been counted in RelativeNum.
                Try
                    ' Node text shows the group size, such as Smith, Ann ( 3); the Tag keeps last
                    ' name, first name, birth date and count separated by '|', the layout
                    ' OK_Button_Click splits.
                    NewNode = New TreeNode(mySQL.Rdr(0) + ", " + mySQL.Rdr(1) + " ( " + mySQL.Rdr(3).ToString + ")")
                    NewNode.Tag = mySQL.Rdr(0) + "|" + mySQL.Rdr(1) + "|" + mySQL.Rdr(2) + "|" + mySQL.Rdr(3).ToString
                    TreeView1.Nodes.Add(NewNode)
                Catch ex As Exception

                End Try
            End While
            mySQL.Rdr.Close()
            mySQL.Conn.Close()
        End If

        mySQL.Dispose()

        ' With no duplicate groups read, the tree is replaced by the no-duplicates text and the
        ' select and clear buttons are disabled.
        If RelativeNum = 0 Then
            No_Dup_Txt.Visible = True
            TreeView1.Visible = False
            All_Meds_Btn.Enabled = False
            Clr_Selection.Enabled = False
        End If

        ' OK starts disabled because no node is checked after a rebuild.
        OK_Button.Enabled = False
        Me.Refresh()
        Main_Module.Common.DoEvents()
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    Private Sub Dialog5_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Load_TreeView()

    End Sub

    ''' <summary>
    ''' Checks every node with AfterCheck detached, then calls Set_Delete_Button once, which enables
    ''' OK if at least one node exists.
    ''' </summary>
    Private Sub Select_All_Btn_Click(sender As System.Object, e As System.EventArgs) Handles All_Meds_Btn.Click

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        OK_Button.Enabled = False
        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = True
        Next

        Set_Delete_Button()
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    ''' <summary>
    ''' Unchecks every node with AfterCheck detached; OK is disabled directly since nothing is
    ''' checked afterwards.
    ''' </summary>
    Private Sub Clr_Selecetion_Click(sender As System.Object, e As System.EventArgs) Handles Clr_Selection.Click

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = False
        Next

        OK_Button.Enabled = False
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    ''' <summary>
    ''' Acts only on top-level nodes whose Tag text is exactly PATIENT.
    ''' </summary>
    Private Sub Collapse_Tree_Click(sender As System.Object, e As System.EventArgs)

        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Tag.ToString = "PATIENT" Then
                TreeView1.Nodes(i).Collapse()
            End If
        Next

    End Sub

    Private Sub Expand_Tree_Click(sender As System.Object, e As System.EventArgs)

        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(i).Tag.ToString = "PATIENT" Then
                TreeView1.Nodes(i).Expand()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Has no Handles clause; it is attached by AddHandler in Load_TreeView and the select and
    ''' clear handlers, so it only runs between those attach points.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(sender As Object, e As System.Windows.Forms.TreeViewEventArgs)

        Set_Delete_Button()

    End Sub

    ''' <summary>
    ''' Deletes each non-manual med whose END_DATE is before today minus Retention days, writing one
    ''' log header per patient and one detail line per med removed.
    ''' </summary>
    Public Sub Cleanup_Expired_Meds(Retention As Integer)

        Dim mySQL As Common.SQL_Cls.SQL_Connectors = New Common.SQL_Cls.SQL_Connectors(1)
        Dim IDNO_List As New List(Of Integer)
        Dim Pill_No_List As New List(Of Integer)
        Dim LastName_List As New List(Of String)
        Dim Med_Name_List As New List(Of String)
        Dim Old_IDNO As Integer = -1
        Dim Log_ID As Integer
        Dim del_Result As Common.Non_SQL.Import_Return_Struc

        If Main_Module.Common.OpenConnection2(mySQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then
            mySQL.Cmd = mySQL.Conn.CreateCommand

            ' Any query error is swallowed, leaving the lists with whatever rows were read before
            ' it.
            Try
                mySQL.Cmd.CommandText = "Select T1.IDNO, PILL_NO, RXNO, NAME, LASTNAME, FIRSTNAME FROM MEDS T1, PATIENT T2 "
                ' END_DATE is compared as text with a yyyy-MM-dd string; with Retention 30 the
                ' cutoff is the date 30 days before now, and rows dated on or after it are kept.
                mySQL.Cmd.CommandText &= " WHERE MANUAL_INPUT = 'N' AND END_DATE < '" & Format(Now.AddDays(Retention * -1), "yyyy-MM-dd") & "'"
                mySQL.Cmd.CommandText &= " AND T1.IDNO = T2.IDNO "
                ' Ordering by IDNO keeps each patient's rows together, which the Old_IDNO check
                ' below relies on to write one header per patient.
                mySQL.Cmd.CommandText &= " ORDER BY 1"

                mySQL.Rdr = mySQL.Cmd.ExecuteReader
                While mySQL.Rdr.Read

                    IDNO_List.Add(mySQL.Rdr(0))
                    Pill_No_List.Add(mySQL.Rdr(1))
                    Med_Name_List.Add("Rx:" + mySQL.Rdr(2).ToString.Trim + "  Med:" + mySQL.Rdr(3).ToString.Trim)
                    LastName_List.Add(mySQL.Rdr(4).ToString.Trim + ", " + mySQL.Rdr(5).ToString.Trim)

                End While
                mySQL.Rdr.Close()

            Catch ex As Exception

            End Try

            ' The connection is closed before deleting; each deletion goes through
            ' Delete_Med_By_ID_And_No instead.
            mySQL.Conn.Close()
        End If

        mySQL.Dispose()

        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        For j As Integer = 0 To IDNO_List.Count - 1
            del_Result = Main_Module.Common.Delete_Med_By_ID_And_No(IDNO_List(j), Pill_No_List(j))
            ' Only a successful delete affecting exactly one row is logged; a failed first delete
            ' for a patient leaves Old_IDNO unchanged, so the next success still opens a header
            ' for that patient.
            If del_Result.Success = True And del_Result.Meds_Affected = 1 Then
                'Removed Expired med
                If Old_IDNO <> IDNO_List(j) Then
                    Log_ID = Main_Module.Common.Insert_Log_Reuse(IDNO_List(j), LastName_List(j), "Zentaza", Config.Common.Manual_Int_Log, "QS1 HL7")
                    Old_IDNO = IDNO_List(j)
                End If
                ' Log_ID is the current patient's header, so each detail line attaches to it.
                Main_Module.Common.Insert_Log_Details(Log_ID, "DELETE EXPIRED MED", "", Med_Name_List(j), "", Config.Common.Manual_Int_Log)
            End If
            ' Progress uses j before this row counts, so with 4 rows the values are 0, 25, 50 and
            ' 75.
            ProgressBar1.Value = (j / IDNO_List.Count) * 100
            Main_Module.Common.DoEvents()
        Next

        IDNO_List.Clear()
        Pill_No_List.Clear()
        LastName_List.Clear()
        Med_Name_List.Clear()

        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Among expired non-manual meds, finds groups of two or more rows for one patient with the
    ''' same RXNO, NAME and NDC, keeps one row per group, and deletes and logs the rest.
    ''' </summary>
    Public Sub Cleanup_Duplicate_Expired_Meds(Retention As Integer)

        Dim mySQL As Common.SQL_Cls.SQL_Connectors = New Common.SQL_Cls.SQL_Connectors(1)
        Dim IDNO_List As New List(Of Integer)
        Dim Med_Name_List As New List(Of String)
        Dim LastName_List As New List(Of String)
        Dim Current_Med() As String
        Dim Current_Keep_PilL As Integer
        Dim Pill_No_List As List(Of Integer)
        Dim Orig_RXDate As Date
        Dim End_Date As Date
        Dim del_Result As Common.Non_SQL.Import_Return_Struc
        Dim Log_ID As Integer

        If Main_Module.Common.OpenConnection2(mySQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then
            mySQL.Cmd = mySQL.Conn.CreateCommand


            Try
                mySQL.Cmd.CommandText = "SELECT T1.IDNO, RXNO, NAME, NDC, LASTNAME, FIRSTNAME, MIN(END_DATE), COUNT(*) FROM MEDS T1, PATIENT T2 "
                ' The cutoff here is one day before now, compared as yyyy-MM-dd text.
                mySQL.Cmd.CommandText &= " WHERE MANUAL_INPUT = 'N' AND END_DATE < '" & Format(Now.AddDays(-1), "yyyy-MM-dd") & "'"
                mySQL.Cmd.CommandText &= " AND T1.IDNO = T2.IDNO "
                mySQL.Cmd.CommandText &= " GROUP BY T1.IDNO, RXNO, NAME, NDC"
                mySQL.Cmd.CommandText &= " HAVING COUNT(*) >= 2"

                mySQL.Rdr = mySQL.Cmd.ExecuteReader
                While mySQL.Rdr.Read

                    IDNO_List.Add(mySQL.Rdr(0))
                    ' Each group is stored as RXNO|NAME|NDC|earliest END_DATE and split again
                    ' below, where the first three fields rebuild the per-group filter.
                    Med_Name_List.Add(mySQL.Rdr(1) + "|" + mySQL.Rdr(2) + "|" + mySQL.Rdr(3) + "|" + mySQL.Rdr(6))
                    LastName_List.Add(mySQL.Rdr(4).ToString + ", " + mySQL.Rdr(5).ToString)

                End While
                mySQL.Rdr.Close()

            Catch ex As Exception

            End Try

            Pill_No_List = New List(Of Integer)

            Orig_RXDate = #1/1/2013#
            End_Date = #12/31/2099#
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0


            For i As Integer = 0 To IDNO_List.Count - 1

                Current_Med = Split(Med_Name_List(i), "|")
                Orig_RXDate = #1/1/2013#
                End_Date = #12/31/2099#
                ' Setting -1 makes the first row read the initial keeper.
                Current_Keep_PilL = -1
                Pill_No_List.Clear()

                ' This query repeats the END_DATE and MANUAL_INPUT filters of the grouping query,
                ' so only expired, non-manual copies with the same RXNO, NAME and NDC for the
                ' patient are candidates, and all but the kept one are deleted below.
                mySQL.Cmd.CommandText = "SELECT PILL_NO, END_DATE, ORIG_RX_DATE, AM_RECEIVED,  PRESCRIBER"
                mySQL.Cmd.CommandText &= " FROM MEDS WHERE IDNO = " & IDNO_List(i).ToString
                mySQL.Cmd.CommandText &= " AND MANUAL_INPUT = 'N' AND END_DATE < '" & Format(Now.AddDays(-1), "yyyy-MM-dd") & "'"
                mySQL.Cmd.CommandText &= " AND RXNO = '" & Current_Med(0).Replace("'", "''") & "'"
                mySQL.Cmd.CommandText &= " AND NAME = '" & Current_Med(1).Replace("'", "''") & "'"
                mySQL.Cmd.CommandText &= " AND NDC = '" & Current_Med(2).Replace("'", "''") & "'"
                ' Newest ORIG_RX_DATE comes first, so the initial keeper is the most recently
                ' prescribed copy.
                mySQL.Cmd.CommandText &= " ORDER BY ORIG_RX_DATE DESC"

                mySQL.Rdr = mySQL.Cmd.ExecuteReader

                While mySQL.Rdr.Read
                    Pill_No_List.Add(mySQL.Rdr(0))
                    If Current_Keep_PilL = -1 Then
                        ' First Med Found, Assume is the one to keep
                        Current_Keep_PilL = mySQL.Rdr(0)
                        Orig_RXDate = Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(2))
                        End_Date = Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(1))

                    ElseIf Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(1)) = End_Date And Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(2)) = Orig_RXDate Then
                        ' Both End Date and Orig RX Date Match. Keep the One that has a provider or has a date recieved from the provider.
                        If mySQL.Rdr(3).ToString.Trim.Length > 0 Or mySQL.Rdr(4).ToString.Trim.Length > 0 Then
                            ' Only this row's AM_RECEIVED and PRESCRIBER are checked, not the
                            ' keeper's, so among rows with equal dates the last one read with
                            ' either field non-blank is kept; its dates equal the stored ones, so
                            ' they need no update.
                            Current_Keep_PilL = mySQL.Rdr(0)
                        End If

                    ElseIf Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(1)) < End_Date And Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(2)) > Orig_RXDate Then
                        ' The current keep pill has an End date before this nodes Orig RX Date. Keep the one with the latest End Date
                        Current_Keep_PilL = mySQL.Rdr(0)
                        ' The stored dates move to the new keeper so later rows are compared
                        ' against it.
                        Orig_RXDate = Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(2))
                        End_Date = Main_Module.Cmn_NonSQL.Return_Date(mySQL.Rdr(1))

                    End If


                End While
                mySQL.Rdr.Close()

                ' Removing the keeper's PILL_NO leaves the rows to delete; for pills 4, 9 and 2
                ' with 9 kept, 4 and 2 are deleted.
                For j As Integer = 0 To Pill_No_List.Count - 1
                    If Pill_No_List(j) = Current_Keep_PilL Then
                        Pill_No_List.RemoveAt(j)
                        Exit For
                    End If
                Next

                For k As Integer = 0 To Pill_No_List.Count - 1

                    ' Each successful single-row delete writes its own log header and detail line,
                    ' whereas Cleanup_Expired_Meds reuses one header per patient.
                    del_Result = Main_Module.Common.Delete_Med_By_ID_And_No(IDNO_List(i), Pill_No_List(k))
                    Dim Med_Description As String = "Rx:" & Current_Med(0) & "  Med:" & Current_Med(1)
                    If del_Result.Success = True And del_Result.Meds_Affected = 1 Then
                        'Removed Duplicate Expired med
                        Log_ID = Main_Module.Common.Insert_Log_Reuse(IDNO_List(i), LastName_List(i), "Zentaza", Config.Common.Manual_Int_Log, "Merge Cleanup")
                        Main_Module.Common.Insert_Log_Details(Log_ID, "DELETE DUPLICATE MED", "", Med_Description, "", Config.Common.Manual_Int_Log)
                    End If

                Next

                ProgressBar1.Value = (i / IDNO_List.Count) * 100
                Main_Module.Common.DoEvents()

            Next


            ' The connection opened for the queries stays open through all deletions and is closed
            ' here.
            mySQL.Conn.Close()
        End If

        mySQL.Dispose()
        IDNO_List.Clear()
        Med_Name_List.Clear()
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Deletes MEDS rows with RXNO -1 and an empty name, runs both expired-med cleanups with the
    ''' configured retention, deletes PATIENT rows left without any MEDS rows, and reloads the tree.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim mySQL As Common.SQL_Cls.SQL_Connectors = New Common.SQL_Cls.SQL_Connectors(1)
        Dim FC As Common.Non_SQL.Full_Config_Struc
        Dim IDNO_List As New List(Of Integer)

        If Main_Module.Common.OpenConnection2(mySQL.Conn, Main_Module.Common.Manual_Interface_DataBase, True, True) Then

            mySQL.Cmd.CommandText = " DELETE FROM MEDS WHERE RXNO = -1 AND NAME = ''"
            mySQL.Cmd.ExecuteNonQuery()

            ' The configuration is loaded into FC to read the HL7 Expired_Retention value; expired
            ' meds are removed before duplicate expired copies are trimmed.
            Main_Module.Common.Exec_Load_Config(FC, True, False, False, False)
            Cleanup_Expired_Meds(FC.HL7.Expired_Retention)
            Cleanup_Duplicate_Expired_Meds(FC.HL7.Expired_Retention)

            ' This runs after both cleanups so patients whose last meds were just deleted are
            ' removed too; IDNOs are collected first and deleted only after the reader closes.
            mySQL.Cmd.CommandText = " SELECT IDNO FROM PATIENT WHERE IDNO NOT IN ( SELECT IDNO FROM  MEDS)"
            mySQL.Rdr = mySQL.Cmd.ExecuteReader
            While mySQL.Rdr.Read
                IDNO_List.Add(mySQL.Rdr(0))
            End While
            mySQL.Rdr.Close()

            For k As Integer = 0 To IDNO_List.Count - 1
                mySQL.Cmd.CommandText = "DELETE FROM PATIENT WHERE IDNO = " + IDNO_List(k).ToString
                mySQL.Cmd.ExecuteNonQuery()
            Next
            IDNO_List.Clear()

            mySQL.Conn.Close()
        End If

        ' The tree is reloaded after the empty patients are deleted, so it reflects the cleaned
        ' data.
        Load_TreeView()

        mySQL.Dispose()

    End Sub

End Class
