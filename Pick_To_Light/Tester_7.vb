' Test 28 Cells Board: Tester_8's patterns on the 28-cell board.
Public Class Tester_7
    Inherits Tester_8

    Public Sub New()
        MyBase.New()
        Board_28_Or_32 = "28"
    End Sub

    Protected Overrides Function Board_Device() As PTL_Class
        Return Form1.PTL28
    End Function
End Class
