''' <summary>
''' Contact us: the layout Send_Info_eMAR_Module fills, wires and sends.
''' </summary>
Public Class Send_Info_eMAR

    Private Sub Send_Info_eMAR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Send_Info_eMAR_Startup_tasks()
    End Sub
End Class
