' Drives an installer window. On load it reads the edition from the first command-line argument,
' finds the newest matching MSI package in the temp folder and, for the client-server edition, the
' installed database server version, then shows them. A one-shot timer then either asks the user
' to confirm removal of an existing install or goes straight to the OK path. That path shows Form1
' modally, checks that the program folder is gone and hands the package name to a Thread_Start,
' whose two events end the process. Module1 holds the paths and version state these methods share.
Imports System.Data.SQLite
Imports System.IO
Imports System.ServiceProcess
Public Class Main
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on PackageNotFound and PackageOk can bind to it;
    ''' it stays Nothing until Button_Ok_Click assigns it.
    ''' </summary>
    Private WithEvents Start_it As Thread_Start
    ''' <summary>
    ''' When non-blank, package searches look for names with "_eMAR" after the prefix.
    ''' </summary>
    Private EMAR_Str As String = ""
    Public Installer_File_Name As String

    ''' <summary>
    ''' Ends the whole process with End once the user dismisses the message.
    ''' </summary>
    Public Sub PackageNotFound() Handles Start_it.Package_Not_Found
        MsgBox("Installation Package Not Found, please contact Zentaza support!", MsgBoxStyle.Critical)
        End
    End Sub

    Public Sub PackageOk() Handles Start_it.Package_Ok
        End
    End Sub
    Sub Uninstall_package()
        ' Either executable counts as an existing install, so the form waits for the user;
        ' otherwise the OK path runs at once with no prompt.
        If My.Computer.FileSystem.FileExists(ProgramDir + "\DispBatch.exe") = True Or My.Computer.FileSystem.FileExists(ProgramDir + "\DalvoVio.exe") = True Then
            UnInstall_txt.Visible = True
            Button_Cancel.Visible = True
            Button_Ok.Visible = True
        Else
            Button_Ok_Click(Me, Nothing)
        End If

    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Disabled first so the check runs only once, after loading has finished.
        Timer1.Enabled = False
        Uninstall_package()

    End Sub

    Sub Get_MySQL_Version()
        If Installer_Version_Type = "CS" Then
            Dim MysqlArray As New List(Of String)
            MysqlArray.Add("C:\Program Files\MySQL\MySQL Server 8.0\bin")
            MysqlArray.Add("C:\Program Files\MySQL\MySQL Server 5.7\bin")
            MysqlArray.Add("C:\Program Files\MySQL\MySQL Server 5.6\bin")
            MysqlArray.Add("C:\Program Files (x86)\MySQL\MySQL Server 8.0\bin")
            MysqlArray.Add("C:\Program Files (x86)\MySQL\MySQL Server 5.7\bin")
            MysqlArray.Add("C:\Program Files (x86)\MySQL\MySQL Server 5.6\bin")
            ' Folders are tried in list order, newer server versions and Program Files first. The
            ' first folder with mysqld.exe wins, and MySQL_Version stays empty if none matches.
            For dumms As Integer = 0 To MysqlArray.Count - 1
                If My.Computer.FileSystem.DirectoryExists(MysqlArray(dumms)) = True Then
                    If My.Computer.FileSystem.FileExists(MysqlArray(dumms) + "\mysqld.exe") = True Then
                        MySQL_Version = FileVersionInfo.GetVersionInfo(MysqlArray(dumms) + "\mysqld.exe").ProductVersion
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Features.Text = ""
        If My.Application.CommandLineArgs.Count >= 1 Then
            ' Only a first argument of CS, in any case and with any padding, switches to
            ' client-server; anything else keeps the module default SA.
            If My.Application.CommandLineArgs(0).Trim.ToUpper = "CS" Then
                Installer_Version_Type = "CS"
                Features.Text += " Client-Server"
            End If
        End If
        ' Must follow the argument check, since the search patterns depend on
        ' Installer_Version_Type.
        Installer_Version_No = This_Installer_MSI("VERSION", Installer_Version_Type)
        If Installer_Version_Type = "CS" Then
            Get_MySQL_Version()
            msql_txt.Visible = True
            MySQL_No.Text = MySQL_Version
        Else
            msql_txt.Visible = False
            MySQL_No.Text = ""
        End If
        Form1.Validate_Version()
        ' For example, version 10.3, major 2 and CS give "10.3 Rev.2 Client-Server".
        Features.Text = Installer_Version_No + " Rev." + My.Application.Info.Version.Major.ToString + Features.Text
        Timer1.Enabled = True

    End Sub

    Private Sub Button_Ok_Click(sender As Object, e As EventArgs) Handles Button_Ok.Click
        Me.TopMost = False
        Me.Hide()

        ' ShowDialog blocks until Form1 closes, so the folder check below sees the state it
        ' leaves.
        Form1.ShowDialog()

        If My.Computer.FileSystem.DirectoryExists(ProgramDir) = True Then
            MsgBox("Error Removing current version of Zentaza" + vbCrLf + vbCrLf + "Please uninstall Manually and retry installation after", vbCritical)
            Exit Sub
        End If
        Try
            ' Any exception from creating or starting the install is swallowed, leaving the form
            ' hidden.
            Start_it = New Thread_Start
            Start_it.Start_Install(This_Installer_MSI("NAME", Installer_Version_Type))
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Searches the top level of the temp folder for packages of the given edition: SA looks for
    ''' sub-versions 5 and 6, any other type for 10 and 11. The newest by creation time wins, and
    ''' files created 720 days ago or earlier are ignored. Return_Value "NAME" gives the file name,
    ''' anything else the version text, and "Unknown" if nothing qualifies.
    ''' </summary>
    Function This_Installer_MSI(ByVal Return_Value As String, ByVal Installer_Type As String) As String
        Dim files__list As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim filess_info As System.IO.FileInfo
        Dim Installers_s_Date As Date
        Dim Latest_Installer_Date As Date = Now.AddDays(-720)
        Dim MSI_Name As String = "Unknown"
        Dim dummy As Integer
        Dim File_Name As String
        Dim Sub_Ver_Nos As New List(Of String)
        Sub_Ver_Nos.Clear()
        If Installer_Type = "SA" Then
            Sub_Ver_Nos.Add("5")
            Sub_Ver_Nos.Add("6")
        Else
            Sub_Ver_Nos.Add("10")
            Sub_Ver_Nos.Add("11")
        End If


        For cntr As Integer = 0 To Sub_Ver_Nos.Count - 1
            File_Name = "Zentaza"
            If EMAR_Str.Trim.Length > 0 Then File_Name += "_eMAR"
            File_Name += "_Installer_"
            ' For "SA" the patterns are "Zentaza_Installer_5.*.msi" and
            ' "Zentaza_Installer_6.*.msi".
            File_Name += Sub_Ver_Nos(cntr) + "."
            File_Name += "*.msi"
            files__list = My.Computer.FileSystem.GetFiles(System.IO.Path.GetTempPath().ToString, FileIO.SearchOption.SearchTopLevelOnly, File_Name)
            If files__list.Count > 0 Then
                For dummy = 0 To files__list.Count - 1
                    Dim Name_Parts() As String
                    filess_info = My.Computer.FileSystem.GetFileInfo(files__list(dummy))
                    Installers_s_Date = filess_info.CreationTime
                    ' Latest_Installer_Date carries over between patterns, so a newer 5.x file
                    ' beats an older 6.x one.
                    If Installers_s_Date > Latest_Installer_Date Then
                        Latest_Installer_Date = Installers_s_Date
                        If Return_Value = "NAME" Then
                            MSI_Name = filess_info.Name
                        Else
                            Name_Parts = Split(filess_info.Name, "_")
                            ' The version is the text after the last underscore, so
                            ' "Zentaza_Installer_5.2.1.msi" gives "5.2.1".
                            MSI_Name = Name_Parts(Name_Parts.Length - 1)
                            ' Uppercasing lets both .msi and .MSI be stripped, and any letters in
                            ' the version come back uppercase.
                            MSI_Name = MSI_Name.ToUpper.Replace(".MSI", "")
                        End If

                    End If
                Next
            End If
        Next
        ' Once a name is found, other packages matching the plain installer pattern are deleted
        ' from the temp folder, and failures are ignored. Names with the eMAR part don't match
        ' this pattern.
        If Return_Value = "NAME" And MSI_Name <> "Unknown" Then
            Dim Old_Files_Name As String = "Zentaza_Installer_*.msi"
            files__list = My.Computer.FileSystem.GetFiles(System.IO.Path.GetTempPath().ToString, FileIO.SearchOption.SearchTopLevelOnly, Old_Files_Name)
            If files__list.Count > 0 Then
                For dummy = 0 To files__list.Count - 1
                    filess_info = My.Computer.FileSystem.GetFileInfo(files__list(dummy))
                    If filess_info.Name <> MSI_Name Then
                        Try
                            My.Computer.FileSystem.DeleteFile(files__list(dummy))
                        Catch ex As Exception

                        End Try

                    End If
                Next
            End If

        End If
        Return MSI_Name
    End Function
    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        Me.Close()
    End Sub


End Class
Module Module1

    Structure Running_Process_Struc
        Public ProcessID As Long
        Public Process_Name As String
        Public Running As Boolean
    End Structure
    Public pList() As Process
    ''' <summary>
    ''' Data folder under the common application data path; ProgramDir below is the folder whose
    ''' presence blocks installation.
    ''' </summary>
    Public DataDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + "\Zentaza"
    Public ProgramDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) + "\Zentaza"
    ''' <summary>
    ''' Edition marker, SA unless Main_Load sees a CS argument. It selects both the package search
    ''' and the database version lookup.
    ''' </summary>
    Public Installer_Version_Type As String = "SA"
    Public Cur_Installed_Version_Type As String = "SA"
    Public MySQL_Version As String = ""
    Public Installer_Version_No As String = ""
    Public Running_Apps As New List(Of Running_Process_Struc)

End Module
