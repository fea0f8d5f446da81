Imports Common

Partial Module Main_Module

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public usrProfile As New UserProfile
    Public Config_Db_Ok As Boolean
    ''' <summary>
    ''' WithEvents is required for the Handles clause on Process_Load_Config_Progress.
    ''' </summary>
    Public WithEvents Common As New SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Not_Ok_Msg As String     'Message indicating what's wrong with current configuration
    Public Wait_To_Appear As Integer = 0    'Take over as wait indication from Form_Load
    Public Curr_Cfg_No As Integer = 0   'Currently configured Rptcfg_No
    Public Configuration_Change As Boolean

    Public Config As Non_SQL.Config_Struc
    Public Valid_Connection As Boolean = False

    Public Original_Preview_Values As New List(Of Orig_Preview_Values_Struc)
    Private Full_Cfg As Non_SQL.Full_Config_Struc

    Private Cur_DG As DataGridView
    Private Cur_Row As Integer
    Private Config_Ignore_List As New List(Of String)
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart

    'Process any event to show configuration loading progress
    Public Sub Process_Load_Config_Progress(ByVal Prog As Long) Handles Common.Config_Progress_Changed
        ' The wait form is shown on the first progress report.
        If Config_Wait.Visible = False Then Config_Wait.Show()
        ' Caps reports above 100 so the bar is not set past a maximum of 100; ProgressBar throws
        ' when Value exceeds Maximum.
        Config_Wait.Config_Progress.Value = Math.Min(Prog, 100)
        Common.DoEvents()
    End Sub

    'Add handler to set PRN_Seperate appropriately on QA screen for MAR
    Public Sub Set_MAR_Separate_Page_Handlers()
        ' Each call attaches the handlers again, so calling this twice runs the handler twice per
        ' change.
        AddHandler Form1.MAR_No_PRN.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        AddHandler Form1.MAR_All_PRN_Separate_Page.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        AddHandler Form1.MAR_Each_PRN_SeparatePage.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        AddHandler Form1.MAR_PRN_With_Others.CheckedChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        ' Changes to the sequence values also re-run the page-separation check, not just the
        ' option buttons.
        AddHandler Form1.MAR_Seq_Trt.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        AddHandler Form1.MAR_Seq_PRN.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        AddHandler Form1.MAR_Seq_Oth.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
        AddHandler Form1.MAR_Seq_Meds.ValueChanged, AddressOf PRN_MAR_Separate_Page_CheckedChanged
    End Sub

    'Add handler to set PRN_Seperate appropriately on QA screen for MOR
    Public Sub Set_MOR_Separate_Page_Handlers()
        AddHandler Form1.MOR_No_PRN.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        AddHandler Form1.MOR_All_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        AddHandler Form1.MOR_Each_PRN_Separate.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
        AddHandler Form1.MOR_PRN_With_Others.CheckedChanged, AddressOf PRN_MOR_Separate_Page_CheckedChanged
    End Sub

    'Auto log off: with security on, the user is warned by Auto_Logoff 30 seconds before the
    ' configured minutes run out; its Cancel keeps the session, its count down ending logs off
    ' as Cancel without saving does (the copied configuration is put back).
    Public Auto_Timer_Count As Integer = 0
    Private WithEvents Auto_Logoff_Timer As New Timer With {.Interval = 1000}

    Public Sub Reset_Auto_Logoff_Timer()
        Auto_Timer_Count = 0
    End Sub

    Public Sub Start_Auto_Logoff()
        Reset_Auto_Logoff_Timer()
        Auto_Logoff_Timer.Enabled = Config.Common.Security And Config.Common.Security_Auto_Logoff > 0 And usrProfile.pUserProfile.Function_Authorized
    End Sub

    Private Sub Auto_Logoff_Timer_Tick(sender As Object, e As EventArgs) Handles Auto_Logoff_Timer.Tick
        Auto_Timer_Count += 1
        If Auto_Timer_Count >= Config.Common.Security_Auto_Logoff * 60 - 30 Then
            Auto_Logoff_Timer.Stop()
            If Auto_Logoff.ShowDialog() = DialogResult.Abort Then
                Restore_Copied_Config()
                Form1.Close()
            Else
                Auto_Logoff_Timer.Start()
            End If
        End If
    End Sub

End Module
