' Shows a dialog listing a new version's changes and, on OK, launches that version's installer and
' then ends the application. The New_Version label text and DataDir build both file paths, the
' changes text file and the installer executable. On load, Show_Version_Changes reads the changes
' file into TreeView1 as bold header nodes with regular-font child lines.
Imports System.IO
Imports Common
Imports Common.SQL_Cls

Public Class Install_Update

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Dim New_proc As New Process
        Dim Arg As String

        ' The path is built from the New_Version label, so it must be set before this runs; e.g.
        ' "2.1" gives DataDir\Zentaza_Installer_2.1.exe.
        New_proc.StartInfo.FileName = DataDir & "\Zentaza_Installer" & "_" & New_Version.Text & ".exe"
        Arg = ""
        New_proc.StartInfo.Arguments = Arg
        New_proc.StartInfo.RedirectStandardOutput = True
        New_proc.StartInfo.UseShellExecute = False
        New_proc.StartInfo.CreateNoWindow = False
        Try
            ' If the installer file is absent, nothing starts and no message appears, but the
            ' application still ends below.
            If My.Computer.FileSystem.FileExists(New_proc.StartInfo.FileName) Then
                New_proc.Start()
                New_proc.Dispose()
            End If
        Catch ex As Exception
            MsgBox("Error Starting Installation Program, please downlaod and Install manually")
        End Try
        ' After the form closes, the End statement terminates the whole application, so this
        ' program does not stay open while the installer runs.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        End
    End Sub
    ''' <summary>
    ''' Builds one expanded top-level node per header. For example, lines "##Fixes", "Bug A", "Bug
    ''' B" and "##New" produce a "Fixes" node holding two children when "##New" arrives.
    ''' </summary>
    Private Sub Show_Version_Changes()
        Dim Fn As String = DataDir & "\Changes_" & New_Version.Text & ".txt"
        Dim Reading As Boolean = True
        Dim n1 As TreeNode()
        Dim n2 As TreeNode
        Dim Level_C As Integer = 0
        Dim tmp_1 As String
        Dim tmp As String()
        Dim Header As String = ""
        If My.Computer.FileSystem.FileExists(Fn) Then
            Dim Src_F As New StreamReader(Fn)
            TreeView1.Nodes.Clear()
            ReDim n1(Level_C)
            While Not Src_F.EndOfStream
                tmp_1 = Src_F.ReadLine
                tmp = Split(tmp_1, "##")
                ' Only a line with exactly one "##" splits into two parts and counts as a header.
                ' Every other line becomes a child node.
                If tmp.Length = 2 Then
                    ' Lines before the first header leave Level_C unreset, so they end up as
                    ' children of the first header.
                    If Level_C > 0 And Header.Trim.Length > 0 Then
                        n2 = New TreeNode(Header, n1)
                        n2.NodeFont = New Font("Arial Narrow", 11, FontStyle.Bold)
                        n2.Text = n2.Text
                        n2.ExpandAll()
                        TreeView1.Nodes.Add(n2)
                        Level_C = 0
                    End If
                    Header = tmp(1)
                Else
                    ReDim Preserve n1(Level_C)
                    n1(Level_C) = New TreeNode(tmp(0))
                    n1(Level_C).NodeFont = New Font("Arial Narrow", 10, FontStyle.Regular)
                    n1(Level_C).Text = n1(Level_C).Text
                    Level_C += 1
                End If
            End While
            Src_F.Close()
            Src_F.Dispose()
        End If
        ' Adds the last group, which no following header line has flushed.
        If Level_C > 0 And Header.Trim.Length > 0 Then
            n2 = New TreeNode(Header, n1)
            n2.NodeFont = New Font("Arial Narrow", 11, FontStyle.Bold)
            n2.Text = n2.Text
            n2.ExpandAll()
            TreeView1.Nodes.Add(n2)
        End If
        If Not n2 Is Nothing Then
            Try
                n2.ExpandAll()
            Catch ex As Exception

            End Try
        End If
        TreeView1.Refresh()
        TreeView1.ExpandAll()
    End Sub

    Private Sub Install_Update_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Icon = Main_Module.Common.Get_App_Icon(False)
        Me.ControlBox = True
        Show_Version_Changes()
    End Sub

End Class
