''' <summary>
''' Form1's own handlers: the form starts through Initialize_Form, and OK and Save write the
''' configuration through Save_Config (OK then closes), as Cancel's "save" answer does.
''' </summary>
Partial Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Mono draws no text beside a check box whose TextImageRelation is not Overlay (these hold no image).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            For Each Cb As CheckBox In FindControlRecursive(New List(Of Control), Me, GetType(CheckBox))
                Cb.TextImageRelation = TextImageRelation.Overlay
            Next
        End If
        Initialize_Form()
        Start_Auto_Logoff()
    End Sub

    Private Sub Save_Btn_Click(sender As Object, e As EventArgs) Handles Save_Btn.Click, OK_Button.Click
        Save_Config()
        Delete_Copy_Config()
        If sender Is OK_Button Then Close()
    End Sub

End Class
