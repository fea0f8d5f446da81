''' <summary>
''' DalvoVio's start: a form that never shows. It runs the installation tasks (Form1, which also
''' loads the configuration), puts the icon in the tray and sets the timers; a click on the icon
''' opens Menu_Dialog beside it.
''' </summary>
Public Class Main1
    Inherits Form
    Friend WithEvents NotifyIcon1 As New NotifyIcon With {.Text = "DalvoVio"}

    Public Sub New()
        ShowInTaskbar = False
        Opacity = 0
        FormBorderStyle = FormBorderStyle.None
        Text = "DalvoVio"
    End Sub

    Private Sub Main1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Form1.ShowDialog()
        NotifyIcon1.Icon = Common.Get_App_Icon(False)
        NotifyIcon1.Visible = True
        Set_Timers(True)
    End Sub

    Private Sub Main1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Hide()
    End Sub

    Public Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        Main_Menu = New Menu_Dialog
        Main_Menu.Click_Location = Cursor.Position
        Main_Menu.Show()
    End Sub
End Class
