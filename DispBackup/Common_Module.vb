''' <summary>
''' The program's side of Backup_Module (its Imports Module1.Common): the one SQL_Cls
''' instance that the module and Form1 call, and the patch number shown in the title.
''' </summary>
Module Module1
    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
End Module
