''' <summary>
''' The members of Installation_Conversion_Task's UAC_Module that its Firewall module (linked from Installation_Conversion_Task's Form1.vb) reads:
''' Common, the port structure and the progress handler, which here is Form1's.
''' </summary>
Module UAC_Module
    Public Common As New Common.SQL_Cls(Nothing)

    Public Structure Ports_Struc
        Dim Port_No As Integer
        Dim Port_Name As String
        Dim Port_CS As Boolean
    End Structure

    Public Sub Publish_Progress(Pct As Double)
        Form1.Publish_Progress(Pct)
    End Sub
End Module
