' A wait dialog that closes itself once Config_Progress reaches 100. A 100 ms System.Timers.Timer,
' started when the form is shown, polls that value. The timer is stopped when the form closes and
' disposed with it.
Imports System.ComponentModel
Public Class Config_Wait
    Public Sub New()
        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub 'New

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub


    Private Sub Close_Form()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Delegate Sub CloseForm()
    ''' <summary>
    ''' Elapsed fires on a thread-pool thread, so the close is marshalled to the UI thread through
    ''' Invoke. The timer is stopped first so later ticks cannot try to close the form again.
    ''' </summary>
    Public Sub Timer_Tick() Handles Timer1.Elapsed
        If Config_Progress.Value = 100 Then
            Timer1.Stop()
            If Me.InvokeRequired Then
                Dim d As New CloseForm(AddressOf Close_Form)
                Me.Invoke(d)
            Else
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' The interval is in milliseconds.
    ''' </summary>
    Public WithEvents Timer1 As New System.Timers.Timer(100)

    Private Sub Config_Wait_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.Timer1.Start()
    End Sub

    Private Sub Config_Wait_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Timer1.Stop()
    End Sub

    Private Sub Config_Wait_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Me.Timer1.Dispose()
    End Sub
End Class 'Config_Wait
