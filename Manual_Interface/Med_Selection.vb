''' <summary>
''' A dialog where the user ticks patients and their medications in a two-level tree, then turns the
''' ticks into a print list for PrintInfo.File_Creation along with the chosen start date, day count
''' and fill date. Each node carries its data in its Tag string. Patient nodes start with "PATIENT"
''' and hold pipe-separated fields, and medication tags are matched on "PRN", "REG" and "HOLD". The
''' preset buttons detach the AfterCheck handler while they set boxes, then reattach it and set the
''' OK button themselves. AfterCheck keeps patient and medication ticks in step, and it enables OK
''' only while at least one medication is ticked.
''' </summary>
Public Class Med_Selection

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim Index As Integer
        Dim Entry As String()
        Dim I As Integer
        Dim Patients As New PrintInfo.Prt_List

        ' Building List to send to PrintInfo Module
        PrintInfo.Print_Liste.Clear()
        ' Only top-level nodes are read here. A ticked patient's Tag is split on "|", and fields 1
        ' through 17 are used while field 0 is ignored, so a tag with fewer than 18 fields makes
        ' the indexing throw.
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                If Me.TreeView1.Nodes(Index).Checked = True Then
                    Entry = Split(Me.TreeView1.Nodes(Index).Tag.ToString, "|")
                    Patients.ID = Entry(1)
                    ' Each flag is True only when its field is exactly "1"; "0", an empty field or
                    ' any other text gives False.
                    Patients.Label = (Entry(2) = "1")
                    Patients.MAR = (Entry(3) = "1")
                    Patients.POS = (Entry(4) = "1")
                    Patients.MDC = (Entry(5) = "1")
                    Patients.MVR = (Entry(6) = "1")
                    Patients.LASTNAME = (Entry(7))
                    Patients.FIRSTNAME = (Entry(8))
                    Patients.PID = (Entry(9))
                    Patients.RxList = Entry(10)
                    Patients.Profile = Entry(11)
                    Patients.PRN_Sheet = Entry(12)
                    Patients.MFR = (Entry(13) = "1")
                    Patients.CDR = (Entry(14) = "1")
                    Patients.CSMDR = (Entry(15) = "1")
                    Patients.MOR = (Entry(16) = "1")
                    Patients.POC = (Entry(17) = "1")

                    With Me.TreeView1.Nodes(Index)
                        Patients.Empty_MAR = False
                        ' A new 101-slot array (indexes 0 to 100) is made for each patient. A
                        ' medication is stored at its own child position, so unticked children
                        ' leave empty gaps: with children 0 and 2 ticked, Pills(0) and Pills(2)
                        ' are filled and Pills(1) stays Nothing.
                        ReDim Patients.Pills(100)
                        For I = 0 To .Nodes.Count - 1
                            If Me.TreeView1.Nodes(Index).Nodes(I).Checked Then
                                Entry = Split(Me.TreeView1.Nodes(Index).Nodes(I).Tag.ToString, "|")
                                ' Only field 1 of the medication's tag is kept.
                                Patients.Pills(I) = Entry(1).ToString
                            End If
                        Next
                    End With

                    PrintInfo.Print_Liste.Add(Patients)
                End If
            Next
        End With

        ' The day count is passed as text. The list is cleared right after the call, so no entries
        ' remain for the next use of the dialog.
        PrintInfo.File_Creation(PrintInfo.Print_Liste, Start_Date.Value, Num_Days.Value.ToString, Fill_Date.Value)
        PrintInfo.Print_Liste.Clear()
        ' Returning OK lets the caller tell a finished print request apart from a cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Print_SElect_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_SElect_Btn.Click
        Dim Index As Integer
        Dim I As Integer
        Dim Patient_checked As Boolean

        ' With the handler attached, ticking a patient below would tick every non-held medication
        ' and undo this PRN-only selection.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        ' OK starts disabled and is turned on only if some patient gets at least one matching
        ' medication.
        Me.OK_Button.Enabled = False
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                Patient_checked = False
                For I = 0 To .Item(Index).Nodes.Count - 1
                    ' A medication is kept only if its tag starts with "PRN" and does not contain
                    ' "HOLD". Every other medication is unticked, so this replaces any earlier
                    ' selection instead of adding to it.
                    If Me.TreeView1.Nodes(Index).Nodes(I).Tag.ToString.StartsWith("PRN") And Not Me.TreeView1.Nodes(Index).Nodes(I).Tag.ToString.Contains("HOLD") Then
                        Me.TreeView1.Nodes(Index).Nodes(I).Checked = True
                        Patient_checked = True
                    Else
                        Me.TreeView1.Nodes(Index).Nodes(I).Checked = False
                    End If
                Next
                ' A patient stays ticked only when one of its medications matched. Otherwise it is
                ' unticked, so it is left out of the list built by OK.
                If Patient_checked Then
                    Me.TreeView1.Nodes(Index).Checked = True
                    Me.OK_Button.Enabled = True
                Else
                    Me.TreeView1.Nodes(Index).Checked = False
                End If
            Next
        End With
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub

    Private Sub Collapse_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Collapse_Tree.Click
        Dim Index As Integer

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                ' Only nodes whose tag starts with "PATIENT" are collapsed; other top-level nodes
                ' keep their state.
                If Me.TreeView1.Nodes(Index).Tag.ToString.StartsWith("PATIENT") Then
                    Me.TreeView1.Nodes(Index).Collapse()
                End If
            Next
        End With
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

    End Sub

    Private Sub Expand_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Expand_Tree.Click
        Dim Index As Integer

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                ' Only nodes whose tag starts with "PATIENT" are expanded.
                If Me.TreeView1.Nodes(Index).Tag.ToString.StartsWith("PATIENT") Then
                    Me.TreeView1.Nodes(Index).Expand()
                End If
            Next
        End With
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub

    Private Sub Print_Non_PRN_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Non_PRN_Btn.Click
        Dim Index As Integer
        Dim I As Integer
        Dim Patient_checked As Boolean

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck

        Me.OK_Button.Enabled = False
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                Patient_checked = False
                For I = 0 To .Item(Index).Nodes.Count - 1
                    ' This mirrors the PRN button but keeps tags that start with "REG" and do not
                    ' contain "HOLD", again replacing the previous selection.
                    If Me.TreeView1.Nodes(Index).Nodes(I).Tag.ToString.StartsWith("REG") And Not Me.TreeView1.Nodes(Index).Nodes(I).Tag.ToString.Contains("HOLD") Then
                        Me.TreeView1.Nodes(Index).Nodes(I).Checked = True
                        Patient_checked = True
                    Else
                        Me.TreeView1.Nodes(Index).Nodes(I).Checked = False
                    End If
                Next
                If Patient_checked Then
                    Me.TreeView1.Nodes(Index).Checked = True
                    Me.OK_Button.Enabled = True
                Else
                    Me.TreeView1.Nodes(Index).Checked = False
                End If
            Next
        End With
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
    End Sub

    Private Sub All_Meds_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles All_Meds_Btn.Click
        Dim Index As Integer
        Dim I As Integer

        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                For I = 0 To .Item(Index).Nodes.Count - 1
                    ' Held medications are skipped, not unticked, so they keep whatever state they
                    ' had.
                    If Not Me.TreeView1.Nodes(Index).Nodes(I).Tag.ToString.Contains("HOLD") Then
                        Me.TreeView1.Nodes(Index).Nodes(I).Checked = True
                    End If
                Next
                ' Every patient is ticked even if all its medications are held, and OK is enabled
                ' below without checking whether any medication was ticked.
                Me.TreeView1.Nodes(Index).Checked = True
            Next
        End With
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        Me.OK_Button.Enabled = True
    End Sub

    Private Sub Clear_Meds_Btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Clear_Meds_Btn.Click
        Dim Index As Integer
        Dim I As Integer

        ' Every box is cleared with the handler detached, so no cascading takes place.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                For I = 0 To .Item(Index).Nodes.Count - 1
                    Me.TreeView1.Nodes(Index).Nodes(I).Checked = False
                Next
                Me.TreeView1.Nodes(Index).Checked = False
            Next
        End With
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        Me.OK_Button.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs for each tick change the user makes, and it pushes the change down to medications or up
    ''' to the patient.
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        Dim Item As Boolean
        Dim Index As Integer
        Dim I As Integer

        Item = False
        ' The changes this method makes to child or parent nodes would otherwise raise AfterCheck
        ' again and re-enter this handler.
        RemoveHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        ' If a node is a Patient Level the process is to check/uncheck all meds for that patient
        If e.Node.Tag.ToString.StartsWith("PATIENT") Then
            With e.Node
                For Index = 0 To .Nodes.Count - 1
                    ' Ticking a patient ticks all its medications except held ones, which are
                    ' forced off. Unticking a patient unticks all of them.
                    If e.Node.Checked And e.Node.Nodes.Item(Index).Tag.ToString.Contains("HOLD") Then
                        e.Node.Nodes(Index).Checked = False
                    Else
                        If e.Node.Checked Then
                            e.Node.Nodes(Index).Checked = True
                        Else
                            e.Node.Nodes(Index).Checked = False
                        End If
                    End If
                Next
            End With
            ' If a node is at the Medication level then the process is to make sure that the patient is included
            ' in the list if one of his med is checked.  Patient is removed if no med is checked.
        Else
            ' A held medication that gets ticked is unticked at once, so it can never be selected
            ' by hand.
            If e.Node.Checked And e.Node.Tag.ToString.Contains("HOLD") Then
                e.Node.Checked = False
            Else
                If e.Node.Checked Then
                    ' Checking for Patient level in case this is the first Med for this patient checked
                    e.Node.Parent.Checked = True
                Else
                    ' Scans the siblings until the first ticked one. The patient stays ticked only
                    ' if one is found, so it drops off once its last medication is unticked.
                    Index = 0
                    ' Checking for Parent level in case this is the last Med for this patient unchecked.
                    With e.Node.Parent
                        Do Until Index = .Nodes.Count
                            If .Nodes(Index).Checked Then
                                Item = True
                                Exit Do
                            End If
                            Index += 1
                        Loop
                    End With
                    If Not Item Then
                        e.Node.Parent.Checked = False
                    Else
                        e.Node.Parent.Checked = True
                    End If

                End If
            End If
        End If

        ' OK depends on medication ticks alone. For example, a ticked patient whose medications
        ' are all held still leaves OK disabled, because the scan finds no ticked child.
        Item = False
        With Me.TreeView1.Nodes
            For Index = 0 To .Count - 1
                ' Leaves the outer loop once the inner loop has found a ticked medication.
                If Item Then Exit For
                For I = 0 To .Item(Index).Nodes.Count - 1
                    If .Item(Index).Nodes(I).Checked Then
                        Item = True
                        Exit For
                    End If
                Next
            Next
        End With
        ' The handler is reattached before OK is updated, ready for the user's next tick.
        AddHandler TreeView1.AfterCheck, AddressOf TreeView1_AfterCheck
        If Item Then
            Me.OK_Button.Enabled = True
        Else
            Me.OK_Button.Enabled = False
        End If
    End Sub

    Private Sub Med_Selection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' OK stays off until a selection gives it something to print.
        Me.OK_Button.Enabled = False
        Me.Icon = Main_Module.Common.Get_App_Icon(False)

        ' Both date pickers accept dates from 91 days before to 366 days after the moment the form
        ' loads.
        Start_Date.MinDate = Now.AddDays(-91)
        Fill_Date.MinDate = Now.AddDays(-91)

        Start_Date.MaxDate = Now.AddDays(366)
        Fill_Date.MaxDate = Now.AddDays(366)
        Me.WindowState = FormWindowState.Normal
        Me.Refresh()

        ' Lets pending paint messages run so the form is drawn before the tree is made visible.
        Main_Module.Common.DoEvents()
        TreeView1.Visible = True

    End Sub


    Private Sub Med_Selection_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        ' The tree takes the form's width minus the widths of two buttons and a 100-pixel margin,
        ' and the form's height minus 50.
        TreeView1.Width = Me.Width - Print_SElect_Btn.Width - Collapse_Tree.Width - 100
        TreeView1.Height = Me.Height - 50
        Me.Refresh()
    End Sub
End Class
