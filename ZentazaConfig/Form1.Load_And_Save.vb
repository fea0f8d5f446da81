' Loads and saves the configuration form. Loading sets owner-drawn tabs, initializes the form,
' records the connection test result, attaches handlers and builds the title. One save button then
' closes the form, the other keeps it open.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports Common_Lib.DataGridViewDisableButtonColumn
Imports Common_Lib

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.ControlBox = True

        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        TabControl2.DrawMode = TabDrawMode.OwnerDrawFixed
        Tray_TabControl.DrawMode = TabDrawMode.OwnerDrawFixed

        Set_Handlers()
        Initialize_Form(True)
        ' The connection counts as valid only when the test returns text that is empty after
        ' trimming.
        Valid_Connection = Common.Test_DBMS_Connection(True).Trim.Length = 0
        ' After initialization and the connection test, handlers are removed and then change and
        ' regular handlers are attached again.
        Remove_Handlers()
        Set_All_change_Handlers()
        Set_Handlers()
        Add_eMAR_Handlers()
        Add_Expiry_Handlers()
        Add_Facility_Handlers()
        Add_Prescribers_Handlers()
        ' The title combines the application version, CurPatch_No and the logon user id.
        Me.Text = "Zentaza Configuration v" & My.Application.Info.Version.ToString & " Rev." & CurPatch_No.ToString
        Me.Text = Me.Text & "     User : " & usrProfile.pUserProfile.Logon_User_Id
        Set_Buttons()
    End Sub

    Public Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Save_Config()
        Me.Close()
    End Sub

    Public Sub Save_it(ByVal sender As Object, ByVal e As EventArgs) Handles Save_Btn.Click
        Save_Config()
        MsgBox("Config Saved !")
    End Sub


    Private Sub Add_Language_Click(sender As Object, e As EventArgs) Handles Add_Language.Click
        New_Language.ShowDialog()

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Pharmacist_Dlg.ShowDialog()
        ' If the dialog leaves Pharmacist unselected, the first entry is selected.
        If Pharmacist.SelectedIndex = -1 Then
            Pharmacist.SelectedIndex = 0
        End If

    End Sub
End Class
