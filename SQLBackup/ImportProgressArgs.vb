''' <summary>
''' Holds the byte counts of an import, fixed at construction. PercentageCompleted multiplies the
''' current bytes by 100 and integer-divides by the total, so 50 of 200 bytes gives 25. A zero total
''' throws DivideByZeroException.
''' </summary>
Public Class ImportProgressArgs
    Inherits EventArgs
    Private _curBytes As Long = 0
    Private _totalBytes As Long = 0
    Public ReadOnly Property CurrentBytes As Long
        Get
            Return _curBytes
        End Get
    End Property

    Public ReadOnly Property TotalBytes As Long
        Get
            Return _totalBytes
        End Get
    End Property

    Public ReadOnly Property PercentageCompleted As Integer
        Get
            Return CInt((CurrentBytes * 100) \ TotalBytes)
        End Get
    End Property

    Public Sub New(currentBytes As Long, totalBytes As Long)
        _curBytes = currentBytes
        _totalBytes = totalBytes
    End Sub
End Class
