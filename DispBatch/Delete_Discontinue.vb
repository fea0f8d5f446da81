''' <summary>
''' Dialog for choosing a date with two check boxes that cannot both stay checked: checking either
''' box clears the other and calls Set_Buttons to refresh the date label and picker. OK closes with
''' DialogResult.OK, and the caller then reads the controls.
''' </summary>
Public Class Delete_Discontinue

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    Private Sub Delete_Discontinue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True

        Me.DateTimePicker1.Value = Today

        Me.CheckBox1.Checked = False
        Me.Valid_Med_CheckBox.Checked = False
        Me.Label1.Text = "Discontinued on: "

        ' Handlers are attached after the defaults above, so resetting the boxes here raises no
        ' change events.
        AddHandler Me.CheckBox1.CheckedChanged, AddressOf CheckBox1_CheckedChanged
        AddHandler Me.Valid_Med_CheckBox.CheckedChanged, AddressOf CheckBox2_CheckedChanged

    End Sub

    Public Sub Set_Buttons()
        ' A checked Valid_Med_CheckBox hides the date entirely.
        If Me.Valid_Med_CheckBox.Checked = True Then
            Me.Label1.Visible = False
            Me.DateTimePicker1.Visible = False
        Else
            Me.Label1.Visible = True
            Me.DateTimePicker1.Visible = True
        End If


        If Me.CheckBox1.Checked = True Then
            Me.Label1.Text = "Deleted on: "
        Else
            Me.Label1.Text = "Discontinued on: "
        End If
    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Unchecking the other box raises its handler too, which reruns Set_Buttons.
        If Me.CheckBox1.Checked Then
            Me.Valid_Med_CheckBox.Checked = False
        End If

        Set_Buttons()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.Valid_Med_CheckBox.Checked Then
            Me.CheckBox1.Checked = False
        End If

        Set_Buttons()
    End Sub

End Class
