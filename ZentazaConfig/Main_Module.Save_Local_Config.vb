' Saves the configuration screen's settings into the local SQLite table LCL_CONFIG and holds
' several screen event handlers. Save_Local_Config reads Form1's controls and builds delete and
' insert statements as text. It then runs every delete before any insert inside one transaction on
' the local config database. Rows with CONFIG_NO -1 hold settings shared by all configurations,
' while tray, offset and color rows are tied to Curr_Cfg_No. The handlers unlock fields behind
' Secure_Access, test the translation service and put chosen folders into Form1 or into the
' facility list.
Imports System.Data.SQLite
Imports System.Data.Common
Imports Zentaza.Common_Module.Extractor
Imports System.Drawing.Printing
Imports Zentaza.Common_Module.Viewer
Imports System.IO.Compression
Imports Microsoft.VisualBasic.ApplicationServices

Partial Module Main_Module
    ''' <summary>
    ''' Shared translation client; its only use here is the connection check in
    ''' Validate_Yandex_Click.
    ''' </summary>
    Public Yandex As New Common.Yandex


    ''' <summary>
    ''' After this call, toggling Cells_Instr no longer runs Cells_Instr_CheckChanged until that
    ''' handler is added again.
    ''' </summary>
    Public Sub Remove_eMAR_Handlers()
        RemoveHandler Form1.Cells_Instr.CheckedChanged, AddressOf Cells_Instr_CheckChanged
    End Sub

    Public Sub Save_Local_Config()

        ' SQL_List collects the inserts and SQL_List2 the deletes; the names do not give the run
        ' order, since SQL_List2 runs first.
        Dim SQL_List As New List(Of String)
        Dim SQL_List2 As New List(Of String)

        Dim SQL As String
        Dim Folder As String

        ' Shared prefix: each insert appends ITEM, VALUECHAR, VALUEINT, KEEP and CONFIG_NO plus
        ' the closing parenthesis. Text settings go in VALUECHAR with VALUEINT 0, and numeric ones
        ' go in VALUEINT with an empty VALUECHAR. Every new row has KEEP 'N', so the first delete
        ' clears exactly the rows the next save rewrites, and rows with any other KEEP value
        ' survive it.
        SQL = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ("

        'Retrieve all config num for this facility
        SQL_List2.Add("DELETE FROM LCL_CONFIG WHERE KEEP = 'N' AND ( CONFIG_NO = -1 OR CONFIG_NO = " + Curr_Cfg_No.ToString + ")")
        Dim CfgList As New List(Of Common.Non_SQL.Cfg_Mgr_Struc)
        CfgList.AddRange(Common.Get_Config_List)
        ' The list always starts with -1. With configurations 3 and 5, CfgLst becomes "(-1,3,5)".
        ' With none it is "(-1)", so the next delete removes every per-configuration row.
        Dim CfgLst As String = "(-1"
        For I As Integer = 0 To CfgList.Count - 1
            CfgLst &= "," + CfgList(I).Cfg_No.ToString
        Next
        CfgLst &= ")"

        ' Removes rows for configuration numbers that no longer exist, whatever their KEEP value;
        ' shared -1 rows are untouched.
        SQL_List2.Add("DELETE FROM LCL_CONFIG WHERE CONFIG_NO <> -1 AND CONFIG_NO NOT IN " + CfgLst)

        ' Single quotes are doubled so that a path containing one stays inside the SQL string
        ' literal.
        If Form1.PharmLogoFileName.Text.Length > 0 Then
            Folder = Form1.PharmLogoFileName.Text.Replace("'", "''")
        Else
            Folder = ""
        End If
        SQL_List.Add(SQL + "'LOGOFILE','" + Folder + "',0,'N',-1)")

        If Form1.Patient_Photo_Dir.Text.Length > 0 Then
            Folder = Form1.Patient_Photo_Dir.Text.Replace("'", "''")
        Else
            Folder = ""
        End If
        SQL_List.Add(SQL + "'PHOTO DIR','" + Folder + "',0,'N',-1)")

        Dim Show_Prt_Choose As String = "NO"
        ' An index outside 0 to 6, such as -1 with nothing selected, leaves the default "NO".
        Select Case Form1.ShowPrtSel_Action.SelectedIndex
            Case 0
                Show_Prt_Choose = "NO"
            Case 1
                Show_Prt_Choose = "ALL"
            Case 2
                Show_Prt_Choose = "PRN"
            Case 3
                Show_Prt_Choose = "LABELS"
            Case 4
                Show_Prt_Choose = "PRN+REPORTS"
            Case 5
                Show_Prt_Choose = "REPORTS"
            Case 6
                Show_Prt_Choose = "ANY LABEL"
        End Select
        SQL_List.Add(SQL + "'SHOWPRTSEL','" + Show_Prt_Choose + "',0,'N',-1)")

        ' The preview choice is stored as its list index in VALUEINT, not as text.
        SQL_List.Add(SQL + "'PRT PREVIEW',''," + Form1.Print_Preview.SelectedIndex.ToString + ",'N',-1)")

        ' Boolean.ToString stores "True" or "False" in VALUECHAR.
        SQL_List.Add(SQL + "'DEBUG ACTIVE','" + Form1.SetProgramInDebugModeToolStripMenuItem.Checked.ToString + "',0,'N',-1)")

        ' For other users this row is not written. Because the first delete already removed shared
        ' KEEP 'N' rows, an earlier PRODUCTION MODE row with KEEP 'N' is gone after the save.
        If Cmn_NonSQL.Zentaza_Employee Then
            SQL_List.Add(SQL + "'PRODUCTION MODE','" + Form1.ProdMode_MenuItem.Checked.ToString + "',0,'N',-1)")
        End If

        If Form1.ExtractFileName.Text.Length > 0 Then
            Folder = Form1.ExtractFileName.Text.Replace("'", "''")
        Else
            Folder = ""
        End If
        SQL_List.Add(SQL + "'EXTRACTFILE','" + Folder + "',0,'N',-1)")
        ' The checks are tested in this order, so the first checked one wins. If none is checked,
        ' "ON DEMAND" is saved; File_On_Demand maps to "MANUAL", not to "ON DEMAND".
        If Form1.File_On_Demand.Checked Then
            Folder = "MANUAL"
        ElseIf Form1.Auto_Capture.Checked Then
            Folder = "AUTO"
        ElseIf Form1.Terminal_Mode.Checked Then
            Folder = "TERMINAL"
        Else
            Folder = "ON DEMAND"
        End If
        SQL_List.Add(SQL + "'EXTRACT MANUAL PICK','" + Folder + "',0,'N',-1)")

        ' Tray values are saved per configuration. Each tray list needs a selected item, since
        ' ToString on an empty selection throws before any SQL runs.
        SQL_List.Add(SQL + "'COLORTRAY','" + Form1.Color_Tray1.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")

        SQL_List.Add(SQL + "'PRNTRAY','" + Form1.Prn_Tray1.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")

        SQL_List.Add(SQL + "'PLAIN TRAY','" + Form1.Plain_Tray1.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")

        SQL_List.Add(SQL + "'YELLOW BLUE TRAY','" + Form1.Compress_Yellow_Blue_Tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'8-DAY WHITE TRAY','" + Form1.Days8_White_Tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'8-DAY BLUE TRAY','" + Form1.Days8_Blue_Tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'8-DAY ORANGE TRAY','" + Form1.Days8_Orange_Tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'8-DAY YELLOW TRAY','" + Form1.Days8_Yellow_Tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'8-DAY COLOR TRAY','" + Form1.Days8_Color_Tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'8-DAY YB TRAY','" + Form1.Days8_YB_tray.SelectedItem.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        ' Both fold trays are always written with the fixed value '9'; they are not read from the
        ' form.
        SQL_List.Add(SQL + "'7-DAY WHITE FOLD TRAY','9',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'7-DAY COLOR FOLD TRAY','9',0,'N'," + Curr_Cfg_No.ToString + ")")
        ' Offsets go in VALUEINT with an empty VALUECHAR and are stored for the current
        ' configuration only.
        SQL_List.Add(SQL + "'OFFSETRIGHT',''," + Form1.Offset_Right.Value.ToString + ",'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'OFFSETDOWN',''," + Form1.Offset_Down.Value.ToString + ",'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'MAR_OFFSET',''," + Form1.Rpt_Offset_Down.Value.ToString + ",'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'MAR OFFSET RIGHT',''," + Form1.Rpt_Offset_Right.Value.ToString + ",'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'USE COLOR COMPRESS','" + Form1.Color_Compress.Checked.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'USE COLOR PRN','" + Form1.Color_PRN.Checked.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'USE COLOR STD','" + Form1.Color_Std.Checked.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'USE COLOR REPORTS','" + Form1.Color_Reports.Checked.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")
        SQL_List.Add(SQL + "'COLOR REDUCE','" + Form1.Color_Limited.Checked.ToString + "',0,'N'," + Curr_Cfg_No.ToString + ")")

        SQL_List.Add(SQL + "'USE PICK TO LIGHT','" + Form1.USE_Ptl.Checked.ToString + "',0,'N',-1)")

        ' Unlike the other folders, Comm_Folder has no length check; an empty box simply stores
        ' ''.
        SQL_List.Add(SQL + "'COMM FOLDER','" + Form1.Comm_Folder.Text.Replace("'", "''") + "',0,'N',-1)")

        ' If OpenConnection2 fails, no statement runs and nothing is reported here.
        Dim Ext_cls As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(Ext_cls.Conn, Common.Local_Config_DataBase, True, True) Then

            Ext_cls.Cmd = Ext_cls.Conn.CreateCommand
            Try
                Ext_cls.Trx = Ext_cls.Conn.BeginTransaction
                Ext_cls.Cmd.Transaction = Ext_cls.Trx
                ' All deletes run before any insert, so the new KEEP 'N' rows are never caught by
                ' them; deletes and inserts share one transaction, so a failed insert leaves the
                ' stored rows as they were (Dispose closes the connection, rolling it back).
                For I As Integer = 0 To SQL_List2.Count - 1
                    Ext_cls.Cmd.CommandText = SQL_List2(I)
                    Ext_cls.Cmd.ExecuteNonQuery()
                Next

                For I As Integer = 0 To SQL_List.Count - 1
                    Ext_cls.Cmd.CommandText = SQL_List(I)
                    Ext_cls.Cmd.ExecuteNonQuery()
                Next
                Ext_cls.Trx.Commit()
                Ext_cls.Conn.Close()
            Catch ex As Exception
                ' CommandText still holds the statement that failed, so the report names it;
                ' Commit has not run.
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Ext_cls.Cmd.CommandText, ex.Message)
            End Try
        End If
        ' Runs on every path, including a failed open or a caught error.
        Ext_cls.Dispose()

    End Sub

    ''' <summary>
    ''' Only when Secure_Access returns OK do the extract file, comm folder and backup folder fields
    ''' become editable; a cancel leaves them unchanged.
    ''' </summary>
    Private Sub ManualExtractFileToolStripMenuItem_Click(sender As Object, e As EventArgs)

        If Secure_Access.ShowDialog() = DialogResult.OK Then
            Form1.ExtractFileName.Enabled = True
            Form1.Comm_Folder.Enabled = True
            Form1.Backup_Folder.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for a translation of a fixed word. Any non-empty trimmed reply counts as a working
    ''' connection, and an empty one is treated as blocked access.
    ''' </summary>
    Private Sub Validate_Yandex_Click(sender As Object, e As EventArgs)
        Dim Response As String = Yandex.Translate("es", "house").Trim
        If Response.Length > 0 Then
            MsgBox("Valid Call !", MsgBoxStyle.Exclamation)
        Else
            MsgBox("Invalid Call !" & vbCrLf & "Please verify your Firewall to allow access to : https://translate.yandex.net", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' MultiUser opens only after Secure_Access returns OK.
    ''' </summary>
    Private Sub MultiUSerToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If Secure_Access.ShowDialog = DialogResult.OK Then
            MultiUser.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The facility handlers are detached while the path is stored, so the ACC_Path text change
    ''' happens without them. The matching entry is read out, given the new path and put back at the
    ''' same index with RemoveAt and Insert, which keeps the list order. Set_Buttons runs even when
    ''' the dialog is cancelled.
    ''' </summary>
    Public Sub ACC_PAth_Choose_Button_Click(sender As Object, e As EventArgs)
        If Form1.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Remove_Facility_Handlers()
            For I As Integer = 0 To Config.Common.Facilities.Count - 1
                ' Every facility whose ID matches the text is updated, not just the first.
                If Config.Common.Facilities.Item(I).Facility_ID = Form1.Fac_ID.Text Then
                    Dim Fac As Common.Non_SQL.Facility_Struc = Config.Common.Facilities(I)
                    Fac.Facility_eMAR_ACC_Path = Form1.FolderBrowserDialog1.SelectedPath
                    Config.Common.Facilities.RemoveAt(I)
                    Config.Common.Facilities.Insert(I, Fac)
                End If
            Next
            Form1.ACC_Path.Text = Form1.FolderBrowserDialog1.SelectedPath
            Add_Facility_Handlers()
        End If
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' The chosen folder only lands in the text box; it reaches LCL_CONFIG as COMM FOLDER on the
    ''' next Save_Local_Config.
    ''' </summary>
    Public Sub Comm_Folder_Choose_Button_Click(sender As Object, e As EventArgs)
        If Form1.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Form1.Comm_Folder.Text = Form1.FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Clearing the box makes the next save store an empty COMM FOLDER value.
    ''' </summary>
    Public Sub Comm_Folder_Clear_Button_Click(sender As Object, e As EventArgs)
        Form1.Comm_Folder.Text = ""

    End Sub


End Module
