Imports System.IO.Ports

' Pick-To-Light's start, device clearing and the menu handler it shares with the Visual Fill
' Board (Visual_Filler_Aid Form1.vb).
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Icon = Common.Get_App_Icon(False)

        PTL32 = New PTL_Class(Do_Nothing_When_Finished)
        PTL28 = New PTL_Class(Do_Nothing_When_Finished)
        PTL_Rack = New PTL_Class(Do_Nothing_When_Finished)
        PTL_Pump = New PTL_Class(Do_Nothing_When_Finished)
        BGW = New BG_Flash
        BG_Rack = New Rack_Flash

        ' The boards' columns run right to left in groups of 16 (BG_Flash holds the same order).
        Col_Order = {15, 14, 13, 12, 11, 10, 9, 8, 7, 6, 5, 4, 3, 2, 1, 0, 31, 30, 29, 28, 27, 26, 25, 24, 23, 22, 21, 20, 19, 18, 17, 16, 47, 46, 45, 44, 43, 42, 41, 40, 39, 38, 37, 36, 35, 34, 33, 32}
        Port_List = SerialPort.GetPortNames
        Stats_Abbrev = "PTL"
        CurPatch_No = Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart

        Set_Handlers()
        AddHandler QM_Debug.MouseHover, AddressOf QM_Debug_MouseHover
        AddHandler PTL32.Device_Error, AddressOf PTL_Error_Handler
        AddHandler PTL28.Device_Error, AddressOf PTL_Error_Handler
        AddHandler PTL_Rack.Device_Error, AddressOf PTL_Error_Handler
        AddHandler PTL_Pump.Device_Error, AddressOf PTL_Error_Handler
        Result.Text = ""

        ' Start with Next Day
        start_print_date.Value = Today.AddDays(1)

        Reload_Config()
        Qty_To_Color.Clear()
        Qty_To_Color.AddRange(Config.Common.Visual_Filler_Aid_Colors)
        Pill_Rack_Load()

        Days_Text = Days_Text_28_1
        Last_28_32 = "28"

        Load_ScreenSize()
        Set_PTL_Status()
        Clear_Matrix_View(Last_28_32)

        If Load_History_Patient() = True Then
            Set_Fields_Visible(True)
        Else
            MsgBox("No Labels Found in History !")
            Set_Fields_Visible(False)
        End If
        DGV_Med.Rows.Clear()
        DGV_Patient.ClearSelection()

        Dim Jour_Col_Rec As Jour_Col_Struc
        For i As Integer = 1 To 32
            Jour_Col_Rec.Jour = (i - 1) \ 4
            Jour_Col_Rec.Col = (i - 1) Mod 4
            Universal_Jour_Col(i) = Jour_Col_Rec
        Next

        Me.Text = "Zentaza Pick-To-Light  v" & My.Application.Info.Version.ToString & "." & CurPatch_No.ToString
        Form_Loaded = True

    End Sub

    ''' <summary>
    ''' Puts out every light: the flash threads stop, both boards and the rack are cleared; the
    ''' day buttons are hidden and Matrix_Function is reset.
    ''' </summary>
    Public Sub Clear_Devices()

        Stop_Blinking()
        If BG_Rack IsNot Nothing AndAlso BG_Rack.Thread.IsBusy Then BG_Rack.Dispose()
        If PTL28.Device_No >= 0 Then PTL28.Clear_PTL_Device()
        If PTL32.Device_No >= 0 Then PTL32.Clear_PTL_Device()
        If PTL_Rack.Device_No >= 0 Then PTL_Rack.Clear_PTL_Rack_Device()

        Prev_Btn.Visible = False
        Next_Btn.Visible = False
        Matrix_Function = ""

    End Sub

    Private Sub QtyToColorConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QtyToColorConfigToolStripMenuItem.Click
        Clear_Devices()

        Result.Text = ""

        If Qty_Color_Cfg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
            Qty_To_Color.Clear()
            Qty_To_Color.AddRange(Config.Common.Visual_Filler_Aid_Colors)
        End If

    End Sub

    ' While the boards flash the finished pack, the Pack filled button blinks with them.
    Private Sub Blink_Timer_Tick(sender As Object, e As EventArgs) Handles Blink_Timer.Tick
        Blink_On = Not Blink_On
        Pack_filled.BackColor = If(Blink_On, Color.Cyan, SystemColors.Control)
    End Sub

End Class
