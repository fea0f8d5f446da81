' Restores backup files through an SQLBackup.Main importer. Restore_Backup_File sets up the
' importer's error log, encryption and progress interval. It then builds the file path and runs
' the SQLite or MySQL import, returning the imported count. Progress events are copied into the
' shared Args value. The load handler closes the form if Startup_Tasks fails.
Imports SQLBackup
Imports Common
Imports SQL_IO.SQL_Backup_Restore
Imports System.IO.Compression

Public Class Restore_Dialog

#Region " Declarations "
    ''' <summary>
    ''' WithEvents is what lets Restore_Progress handle this importer's ImportProgressChanged
    ''' events.
    ''' </summary>
    Public WithEvents mb As New SQLBackup.Main

#End Region

#Region " Open Dialog  "

    Public Sub Restore_Progress(ByVal Args1 As SQLBackup.ImportProgressArgs) Handles mb.ImportProgressChanged
        Args = Args1
    End Sub
#End Region

#Region " Restore Function "

    ''' <summary>
    ''' Example: DB "Sales", Tbl "Items", Engine "SQLITE" and no Restore_Dir give
    ''' DataDir\Sales-Items.SQLITEBKP. The function returns 0 if the SQLite import throws.
    ''' </summary>
    Public Function Restore_Backup_File(ByVal DB As String, ByVal Tbl As String, ByVal Engine As String, Optional ByVal Restore_Dir As String = Nothing) As Integer
        Dim retVal As Integer = 0
        mb.ImportInfo.ErrorLogFile = SQL_Cls.DataDir + "\RestoreErr.Txt"
        mb.ImportInfo.EnableEncryption = True
        mb.ImportInfo.EncryptionPassword = "<BACKUP_ENCRYPTION_PASSWORD>"
        mb.ImportInfo.IntervalForProgressReport = 900
        If Restore_Dir Is Nothing Then Restore_Dir = SQL_Cls.DataDir

        ' The test is case-sensitive, so any other Engine value takes the MySQL branch.
        If Engine = "SQLITE" Then
            Try
                ' A blank or whitespace-only table name selects the whole-database file, e.g.
                ' Sales.SQLITEBKP.
                If Tbl.Trim.Length = 0 Then
                    retVal = mb.Import_SqliteFile(Backup_Version, Restore_Dir + "\" + DB + "." + Engine + "BKP", DB)
                Else
                    retVal = mb.Import_SqliteFile(Backup_Version, Restore_Dir + "\" + DB + "-" + Tbl + "." + Engine + "BKP", DB)
                End If
            Catch ex As Exception
                MsgBox("Error Restore Table :" + ex.Message)
            End Try
        Else
            ' Copies each credential field from Common.MySQL_Auth into the struct type that the
            ' importer expects.
            Dim MySQL_Auth2 As SQLBackup.SQL_Connectors.DBMS_Auth_Struc
            MySQL_Auth2.Password = Common.MySQL_Auth.Password
            MySQL_Auth2.Port = Common.MySQL_Auth.Port
            MySQL_Auth2.Server = Common.MySQL_Auth.Server
            MySQL_Auth2.User = Common.MySQL_Auth.User
            MySQL_Auth2.WS_ID = Common.MySQL_Auth.WS_ID
            retVal = mb.Import_MySqlFile(Backup_Version, Restore_Dir + "\" + DB + "-" + Tbl + "." + Engine + "BKP", DB, MySQL_Auth2)
        End If
        Return retVal
    End Function

#End Region

#Region " Form Events "
  
    Private Sub Restore_Dialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        If Not Startup_Tasks() Then Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Opens the restore summary as a modal dialog.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Restore_Detail.ShowDialog()
    End Sub
End Class
