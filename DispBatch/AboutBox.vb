''' <summary>
''' The menu's About: product, version and this workstation's licence, with the licence details
''' and the two agreements (EULA, BAA) one click away.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        LogoPictureBox.Image = Common.Get_App_Icon(False).ToBitmap
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & My.Application.Info.Version.ToString & " Rev." & CurPatch_No
        LabelCopyright.Text = My.Application.Info.Copyright
        LabelLicense.Text = "License : " & License.Msg
        ' The server's newest version: Thread_Version shows "checking" here until it answers.
        Version_Check_Completed = False
        Version_Timer_Count = 0
        Checking_Version.Text = "Checking for a newer version ..."
        Checking_Version.ForeColor = Color.Black
        Checking_Version.Visible = True
        Dim Xmit As Non_SQL.Xmit_Stats_Data_Struc = Cmn_NonSQL.Reset_Xmit_Stats
        Xmit.Task = "VERSION"
        Xmit.Version = My.Application.Info.Version.ToString
        Xmit.Pharm_Name = Config.Common.Pharm_Name
        Xmit.Pharm_Phone = Config.Common.Pharm_Phone
        Dim Version_Thread As New Thread_Version
        Version_Thread.Get_Version(Xmit)
    End Sub

    Private Sub License_Btn_Click(sender As Object, e As EventArgs) Handles License_Btn.Click
        License_Details.WS_ID.Text = Machine_GUID
        License_Details.ShowDialog()
        License = Common.Get_Current_License(Machine_GUID)
        LabelLicense.Text = "License : " & License.Msg
    End Sub

    Private Sub EULA_Btn_Click(sender As Object, e As EventArgs) Handles EULA_Btn.Click
        EULA.ShowDialog()
    End Sub

    Private Sub BAA_Btn_Click(sender As Object, e As EventArgs) Handles BAA_Btn.Click
        BAA.ShowDialog()
    End Sub
End Class
