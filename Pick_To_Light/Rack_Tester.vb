' Test Pill Rack: lights one drawer, or flashes every drawer in turn (BG_Flash "RACK FLASH").
Public Class Rack_Tester
    Private WithEvents Flash As BG_Flash

    ''' <summary>
    ''' Each action calls this first, so at most one flash runs. The reference is dropped even when
    ''' the flash has already finished.
    ''' </summary>
    Private Sub Stop_Test()
        If Flash IsNot Nothing Then
            If Flash.Thread.IsBusy Then Flash.Dispose()
            Flash = Nothing
        End If
    End Sub

    Private Sub Light_Btn_Click(sender As Object, e As EventArgs) Handles Light_Btn.Click
        Stop_Test()
        If Form1.PTL_Rack.Initialize_Device(Form1.PTL_Rack.Device_No) Then
            ' The drawer number goes to address 1 without waiting for the device's answer, the
            ' same command Pill_Rack sends.
            Form1.PTL_Rack.Write_Byte_to_Device(Drawer.Value, 1, False)
            Form1.PTL_Rack.Close_Device()
        End If
    End Sub

    Private Sub Flash_All_Btn_Click(sender As Object, e As EventArgs) Handles Flash_All_Btn.Click
        Stop_Test()
        Flash = New BG_Flash
        Flash.Flash_Them("RACK FLASH", Form1.PTL_Rack.Device_No)
    End Sub

    Private Sub Stop_Btn_Click(sender As Object, e As EventArgs) Handles Stop_Btn.Click
        Stop_Test()
        ' The flash is stopped before the light is put out, so it cannot relight a drawer
        ' afterwards.
        Form1.PTL_Rack.Clear_PTL_Rack_Device()
    End Sub

    Private Sub Rack_Tester_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Stop_Test()
        Form1.PTL_Rack.Clear_PTL_Rack_Device()
    End Sub

    Private Sub Rack_Tester_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
    End Sub
End Class
