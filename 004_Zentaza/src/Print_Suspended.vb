Public Class Print_Suspended
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Print_Suspended_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)

        Me.FacilityCListBox.Items.Clear()

        If Not Common.Run_In_LTC_Mode Then

            ' Index 0 is this placeholder, so facility i of Config.Common.Facilities sits at list
            ' index i + 1.
            FacilityCListBox.Items.Add("-- Empty Facilities --")
            For i As Integer = 0 To Config.Common.Facilities.Count - 1
                Dim s1 As String = ""
                s1 = "ID:" & Config.Common.Facilities(i).Facility_ID & " - Name:" & Config.Common.Facilities(i).Facility_name
                FacilityCListBox.Items.Add(s1)
            Next

        Else

            ' In LTC mode the list holds only this single entry instead of the facility list.
            FacilityCListBox.Items.Add("-- This Facility --")

        End If

        ' Every entry starts checked, which matches Print starting enabled.
        For i As Integer = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, True)
        Next

    End Sub

    Private Sub Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_All.Click

        For i As Integer = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, True)
        Next
        Print.Enabled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        For i As Integer = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, False)
        Next
        Print.Enabled = False

    End Sub

    ''' <summary>
    ''' Click and MouseUp both recompute Print so it stays enabled only while at least one entry is
    ''' checked.
    ''' </summary>
    Private Sub FacilityCListBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacilityCListBox.Click, FacilityCListBox.MouseUp
        Print.Enabled = If(FacilityCListBox.CheckedIndices.Count > 0, True, False)

    End Sub
    ''' <summary>
    ''' The same rule is applied when the list is changed from the keyboard.
    ''' </summary>
    Private Sub FacilityCListBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles FacilityCListBox.KeyPress
        Print.Enabled = If(FacilityCListBox.CheckedIndices.Count > 0, True, False)

    End Sub

End Class
