' Runs a one-pass setup sequence once the form is shown. If the user passes the admin check and
' the DLL is in the program directory, the DLL is registered silently with Regsvr32, and any
' failure to start that process is ignored. Firewall.Create_Rule's messages are then collected in
' Error_List, which sets the firewall icon's image. Any collected errors are listed, with the
' close button enabled; otherwise the form closes itself.
#Region "Imports"

Imports System.Threading

#End Region

Public Class Form1
#Region "Variables"

    Public Error_Message As String
    Public Config As Common.Non_SQL.Config_Struc
    Public Error_List As New List(Of String)
    Public Error_Count As Integer = 0
    Public CurPatch_No As String = Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    Dim Common As New Common.SQL_Cls(Nothing)
    Public C_ClassUser As New Common.Admin_User

#End Region

#Region "Forms"


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        ControlBox = True
        TopMost = False
        Firewall_Icon.Visible = True
        Firewall_Txt.Visible = False
        ProgressBar1.Value = 0
        Button1.Enabled = False
        Text = "Zentaza Firewall Setup  v" & My.Application.Info.Version.ToString & "." & CurPatch_No.ToString
        Thread.Sleep(200)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Only moves the bar forward, after rounding with CInt. For example, 42.6 sets 43, and a later
    ''' call with 40 is ignored.
    ''' </summary>
    Public Sub Publish_Progress(Pct As Double)
        If CInt(Pct) > ProgressBar1.Value Then
            ProgressBar1.Value = CInt(Pct)
            Common.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Runs on Shown rather than Load, so the form is already visible and DoEvents can paint the
    ''' status text before the blocking work.
    ''' </summary>
    Private Sub Execute_Tasks(sender As Object, e As EventArgs) Handles MyBase.Shown
        Label1.Visible = False
        Error_Box.Visible = False
        Firewall_Txt.Visible = True
        Common.DoEvents()
        Thread.Sleep(100)
        If C_ClassUser.Valid_Admin_User Then
            If My.Computer.FileSystem.FileExists(Common.ProgramDir & "\pritaNex.dll") Then
                Dim RegSvr As New Process
                With RegSvr
                    .StartInfo.FileName = "Regsvr32"
                    .StartInfo.RedirectStandardError = True
                    .StartInfo.RedirectStandardOutput = True
                    .StartInfo.UseShellExecute = False
                    .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    .StartInfo.WorkingDirectory = Common.ProgramDir
                    .StartInfo.Arguments = Chr(34) & Common.ProgramDir & "\pritaNex.dll" & Chr(34) & " /s"
                End With
                Try
                    RegSvr.Start()
                Catch ex As Exception
                Finally
                    RegSvr.Dispose()
                End Try
            End If

        End If

        Try
            Error_List.AddRange(Firewall.Create_Rule())
            ' Error_Count stays 0 here, so any returned entry, even a blank one, switches to the
            ' error image.
            If Error_List.Count = Error_Count Then
                Firewall_Icon.Image = Firewall_Icon.InitialImage
            Else
                Firewall_Icon.Image = Firewall_Icon.ErrorImage
            End If
        Catch ex As Exception
            Firewall_Icon.Image = Firewall_Icon.ErrorImage
        End Try
        Firewall_Icon.Visible = True
        Common.DoEvents()

        ' The error view opens for any entry, but Nothing or whitespace-only entries are not added
        ' to the list box.
        If Error_List.Count > 0 Then
            Label1.Visible = True
            Error_Box.Visible = True
            ProgressBar1.Visible = False
            For i = 0 To Error_List.Count - 1
                If Error_List(i) IsNot Nothing Then
                    If Error_List(i).Trim.Length > 0 Then
                        Error_Box.Items.Add(Error_List(i))
                        Error_Box.Visible = True
                    End If
                End If
            Next
            If Error_Box.Items.Count > 0 Then Error_Box.SelectedIndex = 0
            Button1.Enabled = True
            Me.Show()
            Focus()
            Common.DoEvents()
        Else
            Close()
        End If
        Error_List.Clear()
    End Sub

    Public Sub Remove_Nothing_Errors()
100:    For i = 0 To Error_List.Count - 1
            If Error_List(i) Is Nothing Then
                ' RemoveAt shifts later items down and the For bound was fixed at entry, so the
                ' scan restarts from index 0 after each removal.
                Error_List.RemoveAt(i)
                GoTo 100
            End If
        Next
    End Sub

#End Region

End Class
