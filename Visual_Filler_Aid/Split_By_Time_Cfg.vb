' Lets the user choose how intakes are split by time of day and saves that choice as the PTL_MOT
' row of CMN_CONFIG. Load takes the current mode from the loaded configuration, clears the four
' group boxes and starts a timer. Each tick steps a shared counter through Morning, Noon, Evening
' and BedTime and redraws the boxes as a preview of the selected mode. OK saves the selection
' through Save_Config and then closes the form; Cancel closes it without writing anything.
Imports System.Data.SQLite
Imports System
Imports Common.SQL_Cls

Public Class Split_By_Time_Cfg

    ''' <summary>
    ''' Preview step read and advanced by Timer_Tick, normally 1 to 4. It starts at 0, which matches
    ''' no case, so the first tick leaves the boxes as Load cleared them and only moves the counter
    ''' to 1.
    ''' </summary>
    Dim Intake_To_Show As Integer = 0

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Stores the selected index as VALUEINT of PTL_MOT. If the connection does not open, nothing
    ''' is written but the form still closes. If a statement fails, the transaction is rolled back,
    ''' the connectors are disposed and the exception is rethrown, so the caller's following lines
    ''' are skipped.
    ''' </summary>
    Sub Save_Config()
        Dim SQL_Item As New SQL_Connectors(1)
        If Main_Module.Common.OpenConnection2(SQL_Item.Conn, Main_Module.Common.Config_DataBase, True, True) = True Then
            SQL_Item.Cmd = SQL_Item.Conn.CreateCommand
            SQL_Item.Trx = SQL_Item.Conn.BeginTransaction
            SQL_Item.Cmd.Transaction = SQL_Item.Trx
            ' Deleting first keeps a single PTL_MOT row when the setting is saved repeatedly. The
            ' DELETE and the INSERT are committed together, so a failed INSERT keeps the stored row.
            SQL_Item.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM = 'PTL_MOT'"
            Try
                SQL_Item.Cmd.ExecuteNonQuery()
                ' The index is built into the SQL text; for example, index 1 gives VALUES
                ' ('PTL_MOT','',1,'Y').
                SQL_Item.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('PTL_MOT',''," & MOT_Cfg.SelectedIndex.ToString & ",'Y')"
                SQL_Item.Cmd.ExecuteNonQuery()
                SQL_Item.Trx.Commit()
            Catch ex As Exception
                SQL_Item.Trx.Rollback()
                SQL_Item.Dispose()
                Throw
            End Try
            SQL_Item.Conn.Close()
        End If
        SQL_Item.Dispose()
        Me.Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If Save_Config throws, the two lines below never run and DialogResult is left unset.
        Save_Config()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' At index 0, all four boxes show the same label and colour at every step. At any other index,
    ''' only the box for the current step is labelled and coloured, and the rest are blanked to
    ''' white, so the highlight moves from box 1 to box 4 in turn.
    ''' </summary>
    Public Sub Timer_Tick() Handles Timer1.Tick

        If MOT_Cfg.SelectedIndex = 0 Then
            Select Case Intake_To_Show
                Case 1
                    GroupBox1.Text = "Morning"
                    GroupBox2.Text = "Morning"
                    GroupBox3.Text = "Morning"
                    GroupBox4.Text = "Morning"
                    GroupBox1.BackColor = Color.Yellow
                    GroupBox2.BackColor = Color.Yellow
                    GroupBox3.BackColor = Color.Yellow
                    GroupBox4.BackColor = Color.Yellow
                Case 2
                    GroupBox1.Text = "Noon"
                    GroupBox2.Text = "Noon"
                    GroupBox3.Text = "Noon"
                    GroupBox4.Text = "Noon"
                    GroupBox1.BackColor = Color.White
                    GroupBox2.BackColor = Color.White
                    GroupBox3.BackColor = Color.White
                    GroupBox4.BackColor = Color.White
                Case 3
                    GroupBox1.Text = "Evening"
                    GroupBox2.Text = "Evening"
                    GroupBox3.Text = "Evening"
                    GroupBox4.Text = "Evening"
                    GroupBox1.BackColor = Color.Orange
                    GroupBox2.BackColor = Color.Orange
                    GroupBox3.BackColor = Color.Orange
                    GroupBox4.BackColor = Color.Orange
                Case 4
                    GroupBox1.Text = "BedTime"
                    GroupBox2.Text = "BedTime"
                    GroupBox3.Text = "BedTime"
                    GroupBox4.Text = "BedTime"
                    GroupBox1.BackColor = Color.LightSkyBlue
                    GroupBox2.BackColor = Color.LightSkyBlue
                    GroupBox3.BackColor = Color.LightSkyBlue
                    GroupBox4.BackColor = Color.LightSkyBlue
            End Select
        Else
            Select Case Intake_To_Show
                Case 1
                    GroupBox1.Text = "Morning"
                    GroupBox2.Text = ""
                    GroupBox3.Text = ""
                    GroupBox4.Text = ""
                    GroupBox1.BackColor = Color.Yellow
                    GroupBox2.BackColor = Color.White
                    GroupBox3.BackColor = Color.White
                    GroupBox4.BackColor = Color.White
                Case 2
                    GroupBox1.Text = ""
                    GroupBox2.Text = "Noon"
                    GroupBox3.Text = ""
                    GroupBox4.Text = ""
                    GroupBox1.BackColor = Color.White
                    GroupBox2.BackColor = Color.WhiteSmoke
                    GroupBox3.BackColor = Color.White
                    GroupBox4.BackColor = Color.White
                Case 3
                    GroupBox1.Text = ""
                    GroupBox2.Text = ""
                    GroupBox3.Text = "Evening"
                    GroupBox4.Text = ""
                    GroupBox1.BackColor = Color.White
                    GroupBox2.BackColor = Color.White
                    GroupBox3.BackColor = Color.Orange
                    GroupBox4.BackColor = Color.White
                Case 4
                    GroupBox1.Text = ""
                    GroupBox2.Text = ""
                    GroupBox3.Text = ""
                    GroupBox4.Text = "BedTime"
                    GroupBox1.BackColor = Color.White
                    GroupBox2.BackColor = Color.White
                    GroupBox3.BackColor = Color.White
                    GroupBox4.BackColor = Color.LightSkyBlue
            End Select
        End If
        ' Wraps 4 back to 1, so the steps run 1, 2, 3, 4, 1 and the counter never returns to 0.
        Intake_To_Show += 1
        If Intake_To_Show = 5 Then
            Intake_To_Show = 1
        End If
    End Sub

    Private Sub Split_By_Time_Cfg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Ticks are read from the same UI thread, so the index set below is already in place when
        ' the first preview is drawn.
        Timer1.Enabled = True
        ' The saved mode is used as a list position, so the entries of MOT_Cfg must keep the order
        ' that matches the values stored by Save_Config.
        MOT_Cfg.SelectedIndex = Main_Module.Config.Common.PTL_Mot_Mode
        GroupBox1.Text = ""
        GroupBox2.Text = ""
        GroupBox3.Text = ""
        GroupBox4.Text = ""
        GroupBox1.BackColor = Color.White
        GroupBox2.BackColor = Color.White
        GroupBox3.BackColor = Color.White
        GroupBox4.BackColor = Color.White
    End Sub


End Class
