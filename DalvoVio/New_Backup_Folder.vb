''' <summary>
''' The tray menu's Change Backup Directory: the backup folder dialog (Installation_Conversion_Task's Backup_Setup, linked):
''' OK needs an existing folder and saves it as BACKUP FOLDER, with BACKUP CHECK on.
''' </summary>
Public Class New_Backup_Folder
    Inherits Backup_Setup
End Class
