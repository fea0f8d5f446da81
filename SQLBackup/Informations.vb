''' <summary>
''' Export options. Main copies them one by one onto the engine it builds for each call.
''' </summary>
Public Class ExportInformations
    Public AddCreateDatabase As Boolean = False
    Public EnableEncryption As Boolean = False
    Public EncryptionPassword As String = ""
    Public ExportEvents As Boolean = False
    Public ExportFunctions As Boolean = False
    Public ExportProcedures As Boolean = False
    Public ExportRoutinesWithoutDefiner As Boolean = True
    Public ExportRows As Boolean = True
    Public ExportTableStructure As Boolean = True
    Public ExportTriggers As Boolean = False
    Public ExportViews As Boolean = False
    Public GetTotalRowsBeforeExport As Boolean = True
    Public RecordDumpTime As Boolean = True
    Public ResetAutoIncrement As Boolean = False
    ''' <summary>Table name and the SELECT that gives its rows. Used before TablesToBeExportedList.</summary>
    Public TablesToBeExportedDic As New Dictionary(Of String, String)
    ''' <summary>Tables to export; empty exports every table of the database.</summary>
    Public TablesToBeExportedList As New List(Of String)
    ''' <summary>Longest INSERT line, in characters, before the rows go on in a new INSERT.</summary>
    Public MaxSqlLength As Integer = 5 * 1024 * 1024
    ''' <summary>Milliseconds between two progress events.</summary>
    Public IntervalForProgressReport As Integer = 100
    ''' <summary>Text file the export appends its steps to; empty writes none.</summary>
    Public ExportDebug_File As String = ""
End Class

''' <summary>
''' Import options. Main copies them one by one onto the engine it builds for each call.
''' </summary>
Public Class ImportInformations
    ''' <summary>Character set of TargetDatabase when the import has to create it (MySQL).</summary>
    Public DatabaseDefaultCharSet As String = ""
    Public EnableEncryption As Boolean = False
    Public EncryptionPassword As String = ""
    ''' <summary>Text file each failed statement is appended to; empty writes none.</summary>
    Public ErrorLogFile As String = ""
    ''' <summary>False stops at the first failed statement and returns -1.</summary>
    Public IgnoreSqlError As Boolean = False
    ''' <summary>Milliseconds between two progress events.</summary>
    Public IntervalForProgressReport As Integer = 100
    ''' <summary>MySQL database the dump is read into; empty uses the connection's own.</summary>
    Public TargetDatabase As String = ""
End Class
