' Declares progress and debug events and shared folder paths for the database class, and loads an
' optional custom logo and icon from the shared data folder. The logo falls back to a built-in
' resource image when the file is missing or unreadable, while the icon becomes Nothing instead.
Imports System.Security.Cryptography
Imports Common_Non_SQL
Imports Common_Non_SQL.Non_SQL
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports SQL_Backup_CS.SQL_Backup_CS


Partial Public Class SQL_Cls
    Implements IDisposable
    Public Event Task_Progress As Task_ProgressEventHandler
    Public Event SplashBox_Progress As SplashBox_ProgressEventHandler
    Public Event Archive_Task_Debug As Archive_Task_DebugEventHandler
    Public Event Config_Progress_Changed As Config_Progress_ChangedEventHandler
    Public Event Start_Config_Progress As Start_Config_ProgressEventHandler
    Public Event Reformat_Date_Count As Reformat_Date_CountEventHandler
    Public Event Reformat_Progress_Changed As Reformat_Progress_ChangedEventHandler
    Public Event LocalMed_Apply_Progress_Changed As LocalMed_Apply_Progress_ChangedEventHandler
    Public Event Master_Drug_DB_Progress As Master_Drug_DB_ProgressEventHandler
    Public F_Line As F_Line_Struc
    Public Shared SECURITY_DB As String = "DISPSECU"
    Dim Debug_Mode As Boolean
    Public MySQL_Auth As SQL_Cls.DBMS_Auth_Struc
    ''' <summary>
    ''' Shared and built once per process from the all-users application data folder; both image
    ''' loaders build their file paths from it.
    ''' </summary>
    Public Shared DataDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zentaza"
    Public Shared ProgramDir As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Zentaza"

    Public Function Get_App_Logo(TagSet As String) As Image
        Dim ret As Image = My.Resources.zentazaUSA
        ' The existence check skips the exception for the usual no-file case, and the Try still
        ' covers a file that exists but cannot be decoded.
        If My.Computer.FileSystem.FileExists(DataDir & "\AppLogo.jpg") Then
            Try
                ret = Image.FromFile(DataDir & "\AppLogo.jpg")
            Catch ex As Exception
                ret = My.Resources.zentazaUSA
            End Try
        End If
        ' Tag is set on whichever image is returned, including the built-in fallback.
        ret.Tag = TagSet
        Return ret

    End Function
    Public Function Get_App_Icon(HD As Boolean) As Icon
        Dim ret As Icon
        ' A missing icon file makes ExtractAssociatedIcon throw, which is caught here, so callers
        ' must handle a Nothing result.
        Try
            If HD Then
                ret = Drawing.Icon.ExtractAssociatedIcon(DataDir & "\AppIconHD.ico")
            Else
                ret = Drawing.Icon.ExtractAssociatedIcon(DataDir & "\AppIcon.ico")
            End If

        Catch ex As Exception
            ret = Nothing
        End Try
        Return ret

    End Function
End Class
