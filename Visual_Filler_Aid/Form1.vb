' Runs a visual fill board window. On load it reads the configuration and the quantity-to-colour
' list from Config.Common, and watches the DISPCFG.DB3 file in the data folder for changes. It
' loads patient history, fills a 32-entry table that maps each position to a Jour and Col pair,
' and puts the version in the title. Select_Icon chooses the picture for one cell from its colour
' code, its quantity and the colour mode in the configuration. Establish_Basic_Size works out the
' sizes of the cell boxes and day boxes from the current control sizes, for a 28- or 32-label
' layout.
Imports Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    Friend WithEvents F_LINE_Val As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Universal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Medication As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MLine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Video_FB As System.Windows.Forms.PictureBox
#End Region

    ''' <summary>
    ''' Set to True only as the last step of Form1_Load, so it stays False if any earlier step of
    ''' the load throws.
    ''' </summary>
    Private Form_Loaded As Boolean

    ''' <summary>
    ''' Holds the major part of the running executable's file version, as a string; Form1_Load adds
    ''' it to the end of the window title.
    ''' </summary>
    Public CurPatch_No As String = Diagnostics.FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    Public GB_Top_Space As Integer
    Public Stats_Abbrev As String = "VFA"

    ''' <summary>
    ''' Hides both paging buttons and empties Matrix_Function; the colour configuration menu handler
    ''' calls this before it opens its dialog.
    ''' </summary>
    Public Sub Clear_Devices()

        Prev_Btn.Visible = False
        Next_Btn.Visible = False

        Matrix_Function = ""

    End Sub

    ''' <summary>
    ''' The order of steps matters: Reload_Config must run before Qty_To_Color is filled, because
    ''' the list is copied from Config.Common.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Icon = Common.Get_App_Icon(False)

        Set_Handlers()
        Result.Text = ""

        ' Start with Next Day
        start_print_date.Value = Today.AddDays(1)

        Reload_Config()

        ' Clearing before AddRange keeps entries from piling up if the list is filled again; the
        ' colour dialog handler does the same.
        Qty_To_Color.Clear()
        Qty_To_Color.AddRange(Config.Common.Visual_Filler_Aid_Colors)

        Days_Text = Days_Text_28_1

        ' The watcher is set up only when the configuration database exists. Any exception while
        ' setting it up turns event raising off instead of stopping the load.
        Try
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir + "\DISPCFG.DB3") = True Then

                ' Filter and Path are set before EnableRaisingEvents, so the watcher only reports
                ' changes to that one file in that folder.
                Config_Watcher.Filter = "DISPCFG.DB3"
                Config_Watcher.Path = SQL_Cls.DataDir

                Config_Watcher.EnableRaisingEvents = True
                ' From here on, Config_Changed runs on each Changed event the watcher raises for
                ' DISPCFG.DB3.
                AddHandler Config_Watcher.Changed, AddressOf Config_Changed
            End If

        Catch ex As Exception
            Config_Watcher.EnableRaisingEvents = False
        End Try

        ' The 28-label layout is the starting layout, and the matrix view is cleared for it.
        Last_28_32 = "28"

        Clear_Matrix_View(Last_28_32)

        ' When no history is found, the user is told and the fields are hidden, but the load still
        ' goes on.
        If Load_History_Patient() = True Then
            Set_Fields_Visible(True)
        Else
            MsgBox("No Labels Found in History !")
            Set_Fields_Visible(False)
        End If

        DGV_Med.Rows.Clear()
        DGV_Patient.ClearSelection()


        Dim i As Integer

        Dim jour As Integer
        Dim col As Integer
        Dim Jour_Col_Rec As Jour_Col_Struc

        jour = 0
        col = 0

        ' Positions run in groups of four, with Col going 0 to 3 and Jour going up after each
        ' group. For example, i=1 gives Jour 0 Col 0, i=4 gives 0,3, i=5 gives 1,0 and i=32 gives
        ' 7,3. Entry 0 of Universal_Jour_Col is not written.
        For i = 1 To 32
            Jour_Col_Rec.Jour = jour
            Jour_Col_Rec.Col = col

            Universal_Jour_Col(i) = Jour_Col_Rec

            col += 1

            If col = 4 Then
                jour += 1
                col = 0
            End If
        Next

        Me.Text = "Zentaza Visual Fill Board  v" & My.Application.Info.Version.ToString & "." & CurPatch_No.ToString

        Form_Loaded = True

    End Sub

    ''' <summary>
    ''' Result is emptied and the devices are cleared even when the dialog is cancelled. Only an OK
    ''' result reloads the Common part of the configuration and rebuilds Qty_To_Color from it.
    ''' </summary>
    Private Sub QtyToColorConfigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QtyToColorConfigToolStripMenuItem.Click
        Clear_Devices()

        Result.Text = ""

        If Qty_Color_Cfg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
            Qty_To_Color.Clear()
            Qty_To_Color.AddRange(Config.Common.Visual_Filler_Aid_Colors)
        End If

    End Sub

    ''' <summary>
    ''' All the work is passed to Set_Med_Tot_Qty.
    ''' </summary>
    Public Sub Send_Matrix_To_Device(ByVal Nb_Days As String)
        Set_Med_Tot_Qty()

    End Sub

    ''' <summary>
    ''' A Col of "F" always gives the black X, whatever the mode. Otherwise Visual_Filler_Color_Use
    ''' picks the branch: "QC" gives a colour picture with a quantity, "C" a plain colour, "N" plain
    ''' white, and any other value a white picture with a quantity taken from Qty. Only the colour
    ''' argument that matches Col is read in "QC" mode. For example, "QC" with Col "R" and Color_Red
    ''' 0.5 returns Red_CMHalf.
    ''' </summary>
    Public Function Select_Icon(ByVal Col As String, ByVal Color_Red As Single, ByVal Color_Green As Single, ByVal Color_Blue As Single, ByVal color_yellow As Single, ByVal Color_Magenta As Single, ByVal Color_Khaki As Single, ByVal Color_Pink As Single, ByVal Color_White As Single, ByVal Qty As Single) As Image

        If Col = "F" Then
            Return My.Resources.Black_X2
        Else

            If Config.Common.Visual_Filler_Color_Use = "QC" Then

                ' Each colour uses the same ladder of exact quantity checks: 1, 2, 3, 4, 1/4, 1/2
                ' and 1.5. Any other value, such as 2.5 or 0, gets that colour's plain picture.
                ' Exact equality holds for these values because 0.25, 0.5 and 1.5 are exact in
                ' binary floating point.
                Select Case Col
                    Case "B"
                        If Color_Blue = 1.0 Then
                            Return My.Resources.Blue_CM1
                        ElseIf Color_Blue = 2 Then
                            Return My.Resources.Blue_CM2
                        ElseIf Color_Blue = 3 Then
                            Return My.Resources.Blue_CM3
                        ElseIf Color_Blue = 4 Then
                            Return My.Resources.Blue_CM4
                        ElseIf Color_Blue = 1 / 4 Then
                            Return My.Resources.Blue_CMQuarter
                        ElseIf Color_Blue = 1 / 2 Then
                            Return My.Resources.Blue_CMHalf
                        ElseIf Color_Blue = 1.5 Then
                            Return My.Resources.Blue_CM1Half
                        Else
                            Return My.Resources.Blue_CM
                        End If

                    Case "K"
                        If Color_Khaki = 1.0 Then
                            Return My.Resources.Khaki1
                        ElseIf Color_Khaki = 2 Then
                            Return My.Resources.Khaki2
                        ElseIf Color_Khaki = 3 Then
                            Return My.Resources.Khaki3
                        ElseIf Color_Khaki = 4 Then
                            Return My.Resources.Khaki4
                        ElseIf Color_Khaki = 1 / 4 Then
                            Return My.Resources.KhakiQuarter
                        ElseIf Color_Khaki = 1 / 2 Then
                            Return My.Resources.KhakiHalf
                        ElseIf Color_Khaki = 1.5 Then
                            Return My.Resources.Khaki1Half
                        Else
                            Return My.Resources.Khaki_CM
                        End If

                    Case "P"
                        If Color_Pink = 1.0 Then
                            Return My.Resources.pink_CM1
                        ElseIf Color_Pink = 2 Then
                            Return My.Resources.pink_CM2
                        ElseIf Color_Pink = 3 Then
                            Return My.Resources.pink_CM3
                        ElseIf Color_Pink = 4 Then
                            Return My.Resources.pink_CM4
                        ElseIf Color_Pink = 1 / 4 Then
                            Return My.Resources.pink_CMQuarter
                        ElseIf Color_Pink = 1 / 2 Then
                            Return My.Resources.pink_CMHalf
                        ElseIf Color_Pink = 1.5 Then
                            Return My.Resources.pink_CM1Half
                        Else
                            Return My.Resources.pink_CM
                        End If

                    Case "R"
                        If Color_Red = 1.0 Then
                            Return My.Resources.Red_CM1
                        ElseIf Color_Red = 2 Then
                            Return My.Resources.Red_CM2
                        ElseIf Color_Red = 3 Then
                            Return My.Resources.Red_CM3
                        ElseIf Color_Red = 4 Then
                            Return My.Resources.Red_CM4
                        ElseIf Color_Red = 1 / 4 Then
                            Return My.Resources.Red_CM1Quarter
                        ElseIf Color_Red = 1 / 2 Then
                            Return My.Resources.Red_CMHalf
                        ElseIf Color_Red = 1.5 Then
                            Return My.Resources.Red_CM1Half
                        Else
                            Return My.Resources.Red_CM
                        End If

                    Case "G"
                        If Color_Green = 1.0 Then
                            Return My.Resources.Green_CM1
                        ElseIf Color_Green = 2 Then
                            Return My.Resources.Green_CM2
                        ElseIf Color_Green = 3 Then
                            Return My.Resources.Green_CM3
                        ElseIf Color_Green = 4 Then
                            Return My.Resources.Green_CM4
                        ElseIf Color_Green = 1 / 4 Then
                            Return My.Resources.Green_CM_1Quarter
                        ElseIf Color_Green = 1 / 2 Then
                            Return My.Resources.Green_CM_Half
                        ElseIf Color_Green = 1.5 Then
                            Return My.Resources.Green_CM_1Half
                        Else
                            Return My.Resources.Green_CM
                        End If

                    Case "Y"
                        If color_yellow = 1.0 Then
                            Return My.Resources.Yellow_CM1
                        ElseIf color_yellow = 2 Then
                            Return My.Resources.Yellow_CM2
                        ElseIf color_yellow = 3 Then
                            Return My.Resources.Yellow_CM3
                        ElseIf color_yellow = 4 Then
                            Return My.Resources.Yellow_CM4
                        ElseIf color_yellow = 1 / 4 Then
                            Return My.Resources.Yellow_CM1Quarter
                        ElseIf color_yellow = 1 / 2 Then
                            Return My.Resources.Yellow_CMHalf
                        ElseIf color_yellow = 1.5 Then
                            Return My.Resources.Yellow_CM1Half
                        Else
                            Return My.Resources.Yellow_CM
                        End If

                    Case "W"
                        If Color_White = 1.0 Then
                            Return My.Resources.White_1
                        ElseIf Color_White = 2 Then
                            Return My.Resources.White_2
                        ElseIf Color_White = 3 Then
                            Return My.Resources.White_3
                        ElseIf Color_White = 4 Then
                            Return My.Resources.White_4
                        ElseIf Color_White = 1 / 4 Then
                            Return My.Resources.White_Quarter
                        ElseIf Color_White = 1 / 2 Then
                            Return My.Resources.White_Half
                        ElseIf Color_White = 1.5 Then
                            Return My.Resources.White_1HAlf
                        Else
                            Return My.Resources.White_CM
                        End If

                    Case "M"
                        If Color_Magenta = 1.0 Then
                            Return My.Resources.purple_cm1
                        ElseIf Color_Magenta = 2 Then
                            Return My.Resources.purple_cm2
                        ElseIf Color_Magenta = 3 Then
                            Return My.Resources.purple_cm3
                        ElseIf Color_Magenta = 4 Then
                            Return My.Resources.purple_cm4
                        ElseIf Color_Magenta = 1 / 4 Then
                            Return My.Resources.purple_cmQuarter
                        ElseIf Color_Magenta = 1 / 2 Then
                            Return My.Resources.purple_cmHalf
                        ElseIf Color_Magenta = 1.5 Then
                            Return My.Resources.purple_cm1Half
                        Else
                            Return My.Resources.purple_cm
                        End If

                End Select

            ElseIf Config.Common.Visual_Filler_Color_Use = "C" Then

                ' In "C" mode the quantities are ignored. A colour code outside these eight leaves
                ' the Select Case and reaches the final Return Nothing.
                Select Case Col
                    Case "B"
                        Return My.Resources.Blue_CM
                    Case "K"
                        Return My.Resources.Khaki_CM
                    Case "P"
                        Return My.Resources.pink_CM
                    Case "R"
                        Return My.Resources.Red_CM
                    Case "G"
                        Return My.Resources.Green_CM
                    Case "Y"
                        Return My.Resources.Yellow_CM
                    Case "W"
                        Return My.Resources.White_CM
                    Case "M"
                        Return My.Resources.purple_cm
                End Select

            ElseIf Config.Common.Visual_Filler_Color_Use = "N" Then
                ' "N" mode shows every non-"F" cell the same way, with no colour and no quantity.
                Return My.Resources.White_CM

            Else
                ' This fallback covers any mode value other than "QC", "C" and "N", including an
                ' empty one. It uses Qty with the same quantity ladder, but with white pictures
                ' only.
                If Qty = 1 Then
                    Return My.Resources.White_1
                ElseIf Qty = 2 Then
                    Return My.Resources.White_2
                ElseIf Qty = 3 Then
                    Return My.Resources.White_3
                ElseIf Qty = 4 Then
                    Return My.Resources.White_4
                ElseIf Qty = 1 / 4 Then
                    Return My.Resources.White_Quarter
                ElseIf Qty = 1 / 2 Then
                    Return My.Resources.White_Half
                ElseIf Qty = 1.5 Then
                    Return My.Resources.White_1HAlf
                Else
                    Return My.Resources.White_CM
                End If
            End If

        End If

        ' Reached only in "QC" or "C" mode when Col is not one of B, K, P, R, G, Y, W or M, so
        ' callers can receive Nothing.
        Return Nothing

    End Function

    Public Sub Stopped_Flash()

    End Sub

    Public Sub Stop_Blinking()

    End Sub

    Public Sub Stop_Device_Blinking(ByVal Labels_28_Or_32 As String)

    End Sub

    ''' <summary>
    ''' Box_Width allows 16 boxes across the patient grid after an 18-pixel margin, divided by 1.4
    ''' for spacing. Box_Height is the AM group box height less 20, divided by 1.3. For example, a
    ''' grid width of 914 gives 896/16/1.4 = 40.
    ''' </summary>
    Public Sub Establish_Basic_Size(ByVal Labels_28_Or_32 As String)

        Dim Box_Width As Integer
        Dim Box_Height As Double

        ' The division result is Double, and assigning it to the Integer rounds it.
        Box_Width = (DGV_Patient.Width - 18) / 16 / 1.4
        Box_Height = (GroupBox_AM_8.Height - 20) / 1.3

        ' Only "28" gives 7 rows; any other value, not just "32", gives the 8-row sizes. With
        ' Box_Width 40 and a group box height of 300, Box_Height is about 215.4, so the box side
        ' is Min(40, 215.4/7 ≈ 30.8).
        If Labels_28_Or_32 = "28" Then
            CB_Size.Width = Math.Min(Box_Width, Box_Height / 7)
            CB_Size.Height = CB_Size.Width

            ' Days_Size puts back the 1.4 and 1.3 spacing factors used above: its width is 1.4 box
            ' sides, and its height is 10 plus 1.3 box sides for each row.
            Days_Size.Width = CB_Size.Width + (CB_Size.Width * 0.4)
            Days_Size.Height = 10 + (CB_Size.Height + (CB_Size.Height * 0.3)) * 7
        Else
            CB_Size.Width = Math.Min(Box_Width, Box_Height / 8)
            CB_Size.Height = CB_Size.Width

            Days_Size.Width = CB_Size.Width + (CB_Size.Width * 0.4)
            Days_Size.Height = 10 + (CB_Size.Height + (CB_Size.Height * 0.3)) * 8

        End If

    End Sub


End Class
