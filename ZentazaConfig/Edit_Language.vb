''' <summary>
''' Lets the user edit one language's texts held in LNG1: the six marker fields and the full name on
''' this form, plus day and month names through the Set_Days_of_Week and Set_Months dialogs. The
''' caller fills LNG1 before the form loads, and reads it back when the dialog returns OK. Load
''' copies LNG1 into the text boxes. Every edit to the six required boxes re-runs a check that
''' colours empty boxes red and enables OK only when all of them are filled. OK copies the boxes
''' back into LNG1. Day and month edits are written into LNG1 as soon as their own dialog returns
''' OK.
''' </summary>
Public Class Edit_Language

    ''' <summary>
    ''' Holds both the input and the result of the dialog. It must be set before Load runs, because
    ''' Load reads every field from it.
    ''' </summary>
    Public LNG1 As Common.Non_SQL.Language_Struc
    Dim Abbrev As String = ""

    Private Sub Set_Buttons()

        ' OK is disabled if any of the six required boxes trims to nothing, or if Err_Msg shows
        ' any text. Lng_Name is not checked, so it may be left empty.
        If (AM.Text.Trim.Length < 1) Or (PM.Text.Trim.Length < 1) Or (SP.Text.Trim.Length < 1) Or (HS.Text.Trim.Length < 1) Or (unused.Text.Trim.Length < 1) Or (PRN.Text.Trim.Length < 1) Or (Err_Msg.Text.Trim.Length > 0) Then
            ok_Button.Enabled = False
        Else
            ok_Button.Enabled = True
        End If

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles ok_Button.Click


        ' Only OK writes the boxes back, so Cancel leaves these LNG1 fields as they were when the
        ' form loaded.
        LNG1.AM_Long = AM.Text
        LNG1.PM_Long = PM.Text
        LNG1.SP_Long = SP.Text
        LNG1.HS_Long = HS.Text
        LNG1.PRN_Text = PRN.Text
        LNG1.Unused_Text = unused.Text

        ' The full name is copied without validation.
        LNG1.Full = Lng_Name.Text

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click

        ' Day and month names already written into LNG1 by their sub-dialogs stay changed, because
        ' Cancel does not restore them.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub Edit_Language_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = Common_Module.Common.Get_App_Icon(False)

        ' Cleared first so that a leftover message does not keep OK disabled.
        Err_Msg.Text = ""

        ' Assigning Text can raise TextChanged and colour the box red, but the White assignment
        ' after it overrides that colour. The validation call at the end of Load reapplies the
        ' correct colours.
        AM.Text = LNG1.AM_Long
        AM.BackColor = Color.White

        PM.Text = LNG1.PM_Long
        PM.BackColor = Color.White

        SP.Text = LNG1.SP_Long
        SP.BackColor = Color.White

        HS.Text = LNG1.HS_Long
        HS.BackColor = Color.White

        unused.Text = LNG1.Unused_Text
        unused.BackColor = Color.White

        PRN.Text = LNG1.PRN_Text
        PRN.BackColor = Color.White

        Lng_Name.Text = LNG1.Full

        ' Runs the validation once after loading. Otherwise an empty field could stay white and OK
        ' could stay enabled: setting Text to an unchanged value raises no TextChanged event, and
        ' the White assignments above override any red already set.
        PRN_TextChanged(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Shared handler for all six required boxes, so any edit re-checks every box, not only the one
    ''' that changed.
    ''' </summary>
    Private Sub PRN_TextChanged(sender As Object, e As EventArgs) Handles PRN.TextChanged, SP.TextChanged, HS.TextChanged, AM.TextChanged, PM.TextChanged, unused.TextChanged

        ' Whitespace counts as empty: "  " trims to length 0, so the box turns red.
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

        ' Called after the colours are set so that the OK state matches the same emptiness test.
        Set_Buttons()

    End Sub

    Private Sub Dow_btn_Click(sender As Object, e As EventArgs) Handles Dow_btn.Click

        ' Day arrays use index 0 for Sunday and 1 to 6 for Monday to Saturday.
        Set_Days_of_Week.Mon_1.Text = LNG1.Days_Short(1)
        Set_Days_of_Week.Tue_1.Text = LNG1.Days_Short(2)
        Set_Days_of_Week.Wed_1.Text = LNG1.Days_Short(3)
        Set_Days_of_Week.Thu_1.Text = LNG1.Days_Short(4)
        Set_Days_of_Week.Fri_1.Text = LNG1.Days_Short(5)
        Set_Days_of_Week.Sat_1.Text = LNG1.Days_Short(6)
        Set_Days_of_Week.Sun_1.Text = LNG1.Days_Short(0)

        Set_Days_of_Week.Mon_2.Text = LNG1.Days_Long(1)
        Set_Days_of_Week.Tue_2.Text = LNG1.Days_Long(2)
        Set_Days_of_Week.Wed_2.Text = LNG1.Days_Long(3)
        Set_Days_of_Week.Thu_2.Text = LNG1.Days_Long(4)
        Set_Days_of_Week.Fri_2.Text = LNG1.Days_Long(5)
        Set_Days_of_Week.Sat_2.Text = LNG1.Days_Long(6)
        Set_Days_of_Week.Sun_2.Text = LNG1.Days_Long(0)

        ' The arrays are updated only on OK. On any other result the values loaded into the dialog
        ' are discarded.
        If Set_Days_of_Week.ShowDialog() = Windows.Forms.DialogResult.OK Then

            LNG1.Days_Short(1) = Set_Days_of_Week.Mon_1.Text
            LNG1.Days_Short(2) = Set_Days_of_Week.Tue_1.Text
            LNG1.Days_Short(3) = Set_Days_of_Week.Wed_1.Text
            LNG1.Days_Short(4) = Set_Days_of_Week.Thu_1.Text
            LNG1.Days_Short(5) = Set_Days_of_Week.Fri_1.Text
            LNG1.Days_Short(6) = Set_Days_of_Week.Sat_1.Text
            LNG1.Days_Short(0) = Set_Days_of_Week.Sun_1.Text

            ' Sunday is written first here, but each index maps to the same day as when the dialog
            ' was filled.
            LNG1.Days_Long(0) = Set_Days_of_Week.Sun_2.Text
            LNG1.Days_Long(1) = Set_Days_of_Week.Mon_2.Text
            LNG1.Days_Long(2) = Set_Days_of_Week.Tue_2.Text
            LNG1.Days_Long(3) = Set_Days_of_Week.Wed_2.Text
            LNG1.Days_Long(4) = Set_Days_of_Week.Thu_2.Text
            LNG1.Days_Long(5) = Set_Days_of_Week.Fri_2.Text
            LNG1.Days_Long(6) = Set_Days_of_Week.Sat_2.Text

        End If

    End Sub

    Private Sub Month_Btn_Click(sender As Object, e As EventArgs) Handles Month_Btn.Click
        ' Month arrays are read at indexes 1 to 12, so January is 1. Index 0 is neither read nor
        ' written here.
        Set_Months.Jan_1.Text = LNG1.Month_Short(1)
        Set_Months.Feb_1.Text = LNG1.Month_Short(2)
        Set_Months.Mar_1.Text = LNG1.Month_Short(3)
        Set_Months.Apr_1.Text = LNG1.Month_Short(4)
        Set_Months.May_1.Text = LNG1.Month_Short(5)
        Set_Months.Jun_1.Text = LNG1.Month_Short(6)
        Set_Months.Jul_1.Text = LNG1.Month_Short(7)
        Set_Months.Aug_1.Text = LNG1.Month_Short(8)
        Set_Months.Sep_1.Text = LNG1.Month_Short(9)
        Set_Months.Oct_1.Text = LNG1.Month_Short(10)
        Set_Months.Nov_1.Text = LNG1.Month_Short(11)
        Set_Months.Dec_1.Text = LNG1.Month_Short(12)

        Set_Months.Jan_2.Text = LNG1.Month_Long(1)
        Set_Months.Feb_2.Text = LNG1.Month_Long(2)
        Set_Months.Mar_2.Text = LNG1.Month_Long(3)
        Set_Months.Apr_2.Text = LNG1.Month_Long(4)
        Set_Months.May_2.Text = LNG1.Month_Long(5)
        Set_Months.Jun_2.Text = LNG1.Month_Long(6)
        Set_Months.Jul_2.Text = LNG1.Month_Long(7)
        Set_Months.Aug_2.Text = LNG1.Month_Long(8)
        Set_Months.Sep_2.Text = LNG1.Month_Long(9)
        Set_Months.Oct_2.Text = LNG1.Month_Long(10)
        Set_Months.Nov_2.Text = LNG1.Month_Long(11)
        Set_Months.Dec_2.Text = LNG1.Month_Long(12)


        ' As with days, LNG1 changes only when the month dialog returns OK.
        If Set_Months.ShowDialog() = Windows.Forms.DialogResult.OK Then

            LNG1.Month_Short(1) = Set_Months.Jan_1.Text
            LNG1.Month_Short(2) = Set_Months.Feb_1.Text
            LNG1.Month_Short(3) = Set_Months.Mar_1.Text
            LNG1.Month_Short(4) = Set_Months.Apr_1.Text
            LNG1.Month_Short(5) = Set_Months.May_1.Text
            LNG1.Month_Short(6) = Set_Months.Jun_1.Text
            LNG1.Month_Short(7) = Set_Months.Jul_1.Text
            LNG1.Month_Short(8) = Set_Months.Aug_1.Text
            LNG1.Month_Short(9) = Set_Months.Sep_1.Text
            LNG1.Month_Short(10) = Set_Months.Oct_1.Text
            LNG1.Month_Short(11) = Set_Months.Nov_1.Text
            LNG1.Month_Short(12) = Set_Months.Dec_1.Text

            LNG1.Month_Long(1) = Set_Months.Jan_2.Text
            LNG1.Month_Long(2) = Set_Months.Feb_2.Text
            LNG1.Month_Long(3) = Set_Months.Mar_2.Text
            LNG1.Month_Long(4) = Set_Months.Apr_2.Text
            LNG1.Month_Long(5) = Set_Months.May_2.Text
            LNG1.Month_Long(6) = Set_Months.Jun_2.Text
            LNG1.Month_Long(7) = Set_Months.Jul_2.Text
            LNG1.Month_Long(8) = Set_Months.Aug_2.Text
            LNG1.Month_Long(9) = Set_Months.Sep_2.Text
            LNG1.Month_Long(10) = Set_Months.Oct_2.Text
            LNG1.Month_Long(11) = Set_Months.Nov_2.Text
            LNG1.Month_Long(12) = Set_Months.Dec_2.Text

        End If

    End Sub
End Class
