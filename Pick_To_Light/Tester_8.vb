' Test 32 Cells Board: runs BG_Flash's light patterns on the 32-cell board (Tester_7 does the same
' on the 28-cell board).
Public Class Tester_8
    ''' <summary>
    ''' Board size string passed to BG_Flash and shown in the title; Tester_7's constructor sets it
    ''' before Load builds the title.
    ''' </summary>
    Protected Board_28_Or_32 As String = "32"
    Private WithEvents Flash As BG_Flash

    ''' <summary>
    ''' Overridable so one form serves both boards; each call reads the device from Form1 again.
    ''' </summary>
    Protected Overridable Function Board_Device() As PTL_Class
        Return Form1.PTL32
    End Function

    Private Sub Run_Test(Test_to_Do As String)
        ' Stopping first keeps two patterns from driving the same board at once.
        Stop_Test()
        Flash = New BG_Flash
        Flash.Flash_Them(Test_to_Do, Board_Device.Device_No, Board_28_Or_32)
    End Sub

    Private Sub Stop_Test()
        If Flash IsNot Nothing Then
            ' Dispose is only called while the pattern's worker is still busy; a finished one is
            ' simply dropped.
            If Flash.Thread.IsBusy Then Flash.Dispose()
            Flash = Nothing
        End If
    End Sub

    Private Sub Only_1_Btn_Click(sender As Object, e As EventArgs) Handles Only_1_Btn.Click
        Run_Test("ONLY 1")
    End Sub

    Private Sub One_By_One_Btn_Click(sender As Object, e As EventArgs) Handles One_By_One_Btn.Click
        Run_Test("ONE BY ONE")
    End Sub

    Private Sub Random_Btn_Click(sender As Object, e As EventArgs) Handles Random_Btn.Click
        Run_Test("RANDOM BLINK")
    End Sub

    Private Sub All_Colors_Btn_Click(sender As Object, e As EventArgs) Handles All_Colors_Btn.Click
        Run_Test("ALL COLORS")
    End Sub

    Private Sub Cyan_Btn_Click(sender As Object, e As EventArgs) Handles Cyan_Btn.Click
        Run_Test("CYAN BLINK")
    End Sub

    Private Sub Stop_Btn_Click(sender As Object, e As EventArgs) Handles Stop_Btn.Click
        Stop_Test()
        ' Clears whatever lights the stopped pattern left on.
        Board_Device.Clear_PTL_Device()
    End Sub

    Private Sub Tester_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' On closing, the pattern is stopped before the board is cleared, so the board is not left
        ' lit.
        Stop_Test()
        Board_Device.Device_Cleared = False
        Board_Device.Clear_PTL_Device()
    End Sub

    Private Sub Tester_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.Text = "Test " & Board_28_Or_32 & " Cells Board"
    End Sub
End Class
