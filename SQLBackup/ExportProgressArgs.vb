''' <summary>
''' Export progress of the table being written. DispBackup's handlers take this root type for
''' both engines.
''' </summary>
Public Class ExportProgressArgs
    Inherits EventArgs
    ''' <summary>
    ''' Rows written so far in the current table. Write_Rows reports its running count here, and at
    ''' the end it reports the final count as both values.
    ''' </summary>
    Private _curRow As Long = 0
    Private _totalRows As Long = 0
    Public ReadOnly Property CurrentRowIndexInCurrentTable As Long
        Get
            Return _curRow
        End Get
    End Property

    ''' <summary>Rows counted before the export (GetTotalRowsBeforeExport), else 0 until the table ends.</summary>
    Public ReadOnly Property TotalRowsInCurrentTable As Long
        Get
            Return _totalRows
        End Get
    End Property

    ''' <summary>
    ''' Both values are stored without checks, so a total of 0 can arrive and any percentage taken
    ''' from them has to guard against it.
    ''' </summary>
    Public Sub New(currentRow As Long, totalRows As Long)
        _curRow = currentRow
        _totalRows = totalRows
    End Sub
End Class

Namespace MySql
    ''' <summary>
    ''' Adds nothing but a constructor, so Main's MySQL event can be typed while handlers that take
    ''' the root type still accept it.
    ''' </summary>
    Public Class ExportProgressArgs
        Inherits Global.SQLBackup.ExportProgressArgs
        Public Sub New(currentRow As Long, totalRows As Long)
            MyBase.New(currentRow, totalRows)
        End Sub
    End Class

    Public Class ImportProgressArgs
        Inherits Global.SQLBackup.ImportProgressArgs
        Public Sub New(currentBytes As Long, totalBytes As Long)
            MyBase.New(currentBytes, totalBytes)
        End Sub
    End Class
End Namespace

Namespace SQLite
    Public Class ExportProgressArgs
        Inherits Global.SQLBackup.ExportProgressArgs
        Public Sub New(currentRow As Long, totalRows As Long)
            MyBase.New(currentRow, totalRows)
        End Sub
    End Class

    ''' <summary>
    ''' Main raises both engines' import arguments through the same ImportProgressChanged event.
    ''' </summary>
    Public Class ImportProgressArgs
        Inherits Global.SQLBackup.ImportProgressArgs
        Public Sub New(currentBytes As Long, totalBytes As Long)
            MyBase.New(currentBytes, totalBytes)
        End Sub
    End Class
End Namespace
