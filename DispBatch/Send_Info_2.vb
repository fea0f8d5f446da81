''' <summary>
''' Contact us: the layout Send_Info_Module fills, wires and sends.
''' </summary>
Public Class Send_Info_2

    Private Sub Send_Info_2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Send_Info_Startup_tasks()
    End Sub
End Class
