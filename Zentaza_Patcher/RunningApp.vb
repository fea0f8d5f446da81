Public Class RunningApp

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private pList() As System.Diagnostics.Process

    ''' <summary>
    ''' Slots 1 to 8 show Running_Apps entries 0 to 7. Entries beyond the eighth are never shown,
    ''' and slots with no matching entry are hidden. A running entry shows its name with no icon; a
    ''' stopped one shows the marker icon next to the last name set.
    ''' </summary>
    Public Sub Set_Running_Apps_And_Icons()

        'first rule out that no applications are running.
        If Running_Apps.Count >= 1 Then
            If Running_Apps(0).Running = True Then
                Icon1.Visible = False
                Txt1.Text = Running_Apps(0).Process_Name
            Else
                ' app stopped running
                Icon1.Image = Icon1.InitialImage
                Icon1.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon1.Visible = False
            Txt1.Visible = False
        End If

        If Running_Apps.Count >= 2 Then
            If Running_Apps(1).Running = True Then
                Icon2.Visible = False
                Txt2.Text = Running_Apps(1).Process_Name
            Else
                ' app stopped running
                Icon2.Image = Icon1.InitialImage
                Icon2.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon2.Visible = False
            Txt2.Visible = False
        End If

        If Running_Apps.Count >= 3 Then
            If Running_Apps(2).Running = True Then
                Icon3.Visible = False
                Txt3.Text = Running_Apps(2).Process_Name
            Else
                ' app stopped running
                Icon3.Image = Icon1.InitialImage
                Icon3.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon3.Visible = False
            Txt3.Visible = False
        End If

        If Running_Apps.Count >= 4 Then
            If Running_Apps(3).Running = True Then
                Icon4.Visible = False
                Txt4.Text = Running_Apps(3).Process_Name
            Else
                ' app stopped running
                Icon4.Image = Icon1.InitialImage
                Icon4.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon4.Visible = False
            Txt4.Visible = False
        End If

        If Running_Apps.Count >= 5 Then
            If Running_Apps(4).Running = True Then
                Icon5.Visible = False
                Txt5.Text = Running_Apps(4).Process_Name
            Else
                ' app stopped running
                Icon5.Image = Icon1.InitialImage
                Icon5.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon5.Visible = False
            Txt5.Visible = False
        End If

        If Running_Apps.Count >= 6 Then
            If Running_Apps(5).Running = True Then
                Icon6.Visible = False
                Txt6.Text = Running_Apps(5).Process_Name
            Else
                ' app stopped running
                Icon6.Image = Icon1.InitialImage
                Icon6.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon6.Visible = False
            Txt6.Visible = False
        End If

        If Running_Apps.Count >= 7 Then
            If Running_Apps(6).Running = True Then
                Icon7.Visible = False
                Txt7.Text = Running_Apps(6).Process_Name
            Else
                ' app stopped running
                Icon7.Image = Icon1.InitialImage
                Icon7.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon7.Visible = False
            Txt7.Visible = False
        End If

        If Running_Apps.Count >= 8 Then
            If Running_Apps(7).Running = True Then
                Icon8.Visible = False
                Txt8.Text = Running_Apps(7).Process_Name
            Else
                ' app stopped running
                Icon8.Image = Icon1.InitialImage
                Icon8.Visible = True
            End If
        Else
            'not enough processes, hide this entry.
            Icon8.Visible = False
            Txt8.Visible = False
        End If

    End Sub

    Private Sub RunningApp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Filling the slots before starting the timer shows the list straight away instead of
        ' after the first 3 second tick.
        Set_Running_Apps_And_Icons()

        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim temp_process As Running_Process_Struc
        Dim runn_flag As Boolean
        ' Stopping the timer during the check and restarting it afterwards means the 3000 ms
        ' interval is counted from the end of each check.
        Timer1.Stop()
        'check the running process list.
        'if they are no longer running then remove from list.
        'update this window.
        'when all running processes are cleared, then close this window.
        For index As Integer = 0 To Running_Apps.Count - 1
            If Running_Apps(index).Running = True Then
                Try
                    ' GetProcessById throws when no process with that ID is running. Any exception
                    ' here is taken to mean the application has exited.
                    ' Mono hands back a process it has listed even after it exited: HasExited tells it.
                    If System.Diagnostics.Process.GetProcessById(Running_Apps(index).ProcessID).HasExited Then Throw New ArgumentException()
                Catch ex As Exception
                    ' no longer running
                    temp_process = Running_Apps(index)
                    temp_process.Running = False
                    ' Putting the updated copy back at the same index keeps every entry in the
                    ' same slot, so it still maps to the same IconN/TxtN pair. The list length
                    ' also stays the same, so the loop bound stays valid.
                    Running_Apps.RemoveAt(index)
                    Running_Apps.Insert(index, temp_process)
                End Try
            End If
        Next index
        Set_Running_Apps_And_Icons()

        ' check if all have stopped running
        runn_flag = True
        ' Any entry still marked running keeps the dialog open. An empty Running_Apps list closes
        ' it on the first tick.
        For index As Integer = 0 To Running_Apps.Count - 1
            If Running_Apps(index).Running = True Then
                runn_flag = False
            End If
        Next index
        If runn_flag = True Then
            Me.Close()
            Exit Sub
        End If
        Timer1.Start()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim temp_process As Process = Nothing
        For index As Integer = 0 To Running_Apps.Count - 1
            If Running_Apps(index).Running = True Then
                Try
                    temp_process = System.Diagnostics.Process.GetProcessById(Running_Apps(index).ProcessID)
                    ' Any failure, such as the process having already exited, is ignored. The
                    ' Running flags are not changed here; the next timer tick detects the exits.
                    temp_process.CloseMainWindow()
                    temp_process.Kill()
                Catch ex As Exception

                Finally
                    If temp_process IsNot Nothing Then
                        temp_process.Dispose()
                        temp_process = Nothing
                    End If
                End Try
            End If

        Next index
    End Sub

End Class
