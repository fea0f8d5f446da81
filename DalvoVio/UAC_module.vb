Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Common

''' <summary>
''' Grants the Everyone group full control on the data folder and its News subfolder, then makes
''' sure the Photos and Restore subfolders exist. Do_Set_Privileges runs these steps and calls
''' AddFileSecurity once for each of the two folders. AddFileSecurity reports failure through its
''' Boolean result and the module-level Error_Message. A failed grant only turns the final result
''' False, while a folder that cannot be created ends the call with False at once.
''' </summary>
Module UAC_Module
    Public Error_List As New List(Of String)
    Public Error_Count As Integer = 0
    ''' <summary>
    ''' Holds the text of the last exception caught in AddFileSecurity; a later success does not
    ''' clear it, and a missing folder does not set it.
    ''' </summary>
    Public Error_Message As String

    Public Full_Config As Non_SQL.Full_Config_Struc
    Public Config As Non_SQL.Config_Struc

    Public Export_Name As String

    Public Wait_Secs As Integer = 60
    Public Skip As Boolean = False

    Public Function Do_Set_Privileges() As Boolean
        ' WorldSid is the Everyone group; translating the SID gives the account name as the
        ' machine spells it, which AddFileSecurity takes as a string.
        Dim LocalUsersSID = New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
        Dim LocalUsersNTAccount = TryCast(LocalUsersSID.Translate(GetType(NTAccount)), NTAccount)

        Dim account_name As String = LocalUsersNTAccount.ToString()

        Dim success As Boolean
        If AddFileSecurity(SQL_Cls.DataDir, account_name, "FullControl") Then
            success = True
        Else
            success = False
        End If

        ' News is still tried after the data folder fails, so each folder gets the rules when it
        ' can; a News failure alone also makes the result False.
        If Not AddFileSecurity(SQL_Cls.DataDir & "\News", account_name, "FullControl") Then
            success = False
        End If

        If My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Photos") = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Photos")
            Catch ex As Exception
                ' Returning here skips the Restore check, so Restore is not created either.
                Return False
            End Try
        End If

        If My.Computer.FileSystem.DirectoryExists(SQL_Cls.DataDir & "\Restore") = False Then
            Try
                My.Computer.FileSystem.CreateDirectory(SQL_Cls.DataDir & "\Restore")
            Catch ex As Exception
                Return False
            End Try
        End If

        Return success
    End Function


    Public Function AddFileSecurity(ByVal filePath As String, ByVal username As String, ByVal power As String) As Boolean

        Dim Success As Boolean = False
        ' A missing folder returns False without setting Error_Message.
        If My.Computer.FileSystem.DirectoryExists(filePath) = True Then
            Dim dInfo As New System.IO.DirectoryInfo(filePath)
            Try
                Dim FileSecurity As System.Security.AccessControl.DirectorySecurity
                FileSecurity = dInfo.GetAccessControl
                ' Together the three rules give full control to files below (inherit only), the
                ' folder itself, and subfolders below (inherit only).
                FileSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(username, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.ObjectInherit, System.Security.AccessControl.PropagationFlags.InheritOnly, Security.AccessControl.AccessControlType.Allow))
                FileSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(username, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.None, System.Security.AccessControl.PropagationFlags.None, Security.AccessControl.AccessControlType.Allow))
                FileSecurity.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(username, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.InheritanceFlags.ContainerInherit, System.Security.AccessControl.PropagationFlags.InheritOnly, Security.AccessControl.AccessControlType.Allow))
                ' The rules are only added in memory until this call, so an exception before it
                ' leaves the folder unchanged.
                dInfo.SetAccessControl(FileSecurity)
                Success = True
            Catch fcoe As Exception
                Error_Message = "Security Error = " & fcoe.Message
                Success = False
            End Try
        End If
        Return Success
    End Function

End Module
