Imports System.IO

Public Class Med_Selection
    ' Filled by Do_Original_Med_Selection: one node per patient, tag "PATIENT###P###<F line>###<file name>",
    ' under it one node per medication, tag "PRN###<M line>###<print time stamp>" or "REG###...".
    ' OK writes the reprint request for the checked medications, as Generate_Original_File does for all.

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim Line As New List(Of String)
        Dim P() As String
        Dim M() As String
        Dim First As Boolean

        Reset_Auto_Logoff_Timer()
        For Each Patient As TreeNode In TreeView1.Nodes
            First = True
            For Each Med As TreeNode In Patient.Nodes
                If Med.Checked Then
                    M = Split(Med.Tag.ToString, "###")
                    If First Then
                        P = Split(Patient.Tag.ToString, "###")
                        Line.Add(P(2))
                        Line.Add("T " + Print_Type.Text)
                        Line.Add("I" + P(3) + "|" + M(2))
                        First = False
                    End If
                    Line.Add(M(1))
                End If
            Next
        Next
        If Line.Count = 0 Then
            MsgBox("No Medication selected")
            Exit Sub
        End If
        Dim F As StreamWriter = New StreamWriter(SQL_Cls.DataDir + DispReprint, False)
        F.Write(Cmn_Nonsql.AES_Encrypt(String.Join(vbCrLf, Line))) : F.Close() : F.Dispose()
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub TreeView1_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterCheck
        ' Only the user's own click cascades: a patient (un)checks all its meds, a checked med checks its patient.
        If e.Action = TreeViewAction.Unknown Then Exit Sub
        Reset_Auto_Logoff_Timer()
        If e.Node.Parent Is Nothing Then
            For Each Med As TreeNode In e.Node.Nodes
                Med.Checked = e.Node.Checked
            Next
        ElseIf e.Node.Checked Then
            e.Node.Parent.Checked = True
        End If
    End Sub

    Private Sub Med_Selection_Load(sender As Object, e As EventArgs) Handles Me.Load
        Icon = Common.Get_App_Icon(False)
    End Sub
End Class
