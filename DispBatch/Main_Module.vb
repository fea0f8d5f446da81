''' <summary>
''' DispBatch's shared state: the configuration, licence and user, the tray icon and the extract
''' timer, and the structures its translators, reports and threads pass around.
''' </summary>
Public Module Main_Module

    Public WithEvents Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Full_Config As Non_SQL.Full_Config_Struc
    Public Config As Non_SQL.Config_Struc
    Public usrProfile As New UserProfile
    Public License As Non_SQL.Zentaza_Key
    Public License_Events As New List(Of String)
    Public Machine_GUID As String = ""
    Public CurPatch_No As String = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    Public Curr_Pharmacist As Integer = 0
    Public Curr_Store_Ix As Integer = 0
    Public Refresh_Myself As Boolean = False
    ' The configuration names no port for the refresh socket and nothing in the tree sends its
    ' REFRESH: it takes the port beside the HL7 listener's fixed 4445.
    Public Const Refresh_Port As Integer = 4444
    Public Refresh_Socket As New Socket_Receiver
    Public HL7_Listener As Pioneer_HL7
    Public Server_Request_FileLock As New Object
    Public Drug_Alert_Number As Integer = 0
    Public Patch1 As Download_Patch_Struc
    Public Xmit_Version As Non_SQL.Xmit_Stats_Data_Struc
    Public Version_Timer_Count As Integer = 0
    Public Version_Check_Completed As Boolean = False
    Public Basic_Config_Loaded As Boolean = False
    Public Print_In_Progress As Boolean = False
    Public WorkFile As String
    Public DataFile As String
    Public Event_Count As Integer = 0
    Public chkCell As New DataGridViewCheckBoxCell
    Public Import_Run_In_DB As New CheckBox
    Public Ret_Struc_Zentaza As Return_Convert_Zentaza_Struc
    Public Patient_Import_List As New List(Of Patient_Import_Struc)
    Public SoftFile As New List(Of String)
    Public SoftFile2 As New List(Of String)
    Public StrBuild As New System.Text.StringBuilder

    Public Patient_Info_List As New List(Of Non_SQL.Patient_Info_Struc)
    Public SoftFile_Temp As New List(Of String)
    Public F_Line As Non_SQL.F_Line_Struc
    Public M_Line As Non_SQL.M_Line_Struc

    ' The host: tray icon, extract timer, file dialog and print document the forms use unqualified.
    Public WithEvents NotifyIcon1 As NotifyIcon
    Public WithEvents Timer1 As Timer
    Public OpenFileDialog1 As New OpenFileDialog
    Public PrintDocument1 As New Printing.PrintDocument
    Public Print_Type As String = ""
    Friend Rebex As New Global.Rebex.Net.Servers.FileServer
    Friend Rebex_DSSKey As Global.Rebex.Net.SshPrivateKey
    Friend Rebex_RsaKey As Global.Rebex.Net.SshPrivateKey

    Public Structure Download_Patch_Struc
        Dim Component As String
        Dim Extension As String
        Dim Patch_Version As Integer
        Dim Downloaded As Boolean
        Dim Download_Size As Long
    End Structure

    ''' <summary>A warning of a translator: the row it was read from and the field at fault (-1: the
    ''' whole row); severity 2 is an error.</summary>
    Public Structure Interface_Conversion_Message
        Dim Error_Row As List(Of String)
        Dim Error_Field As Integer
        Dim Message As String
        Dim Severity As Integer
    End Structure

    Public Structure Interface_Fields
        Dim Field_Name As String
        Dim Field_Format As String
        Dim Field_Type As String
    End Structure

    ''' <summary>What a translator returns: Valid, the extract's field layout and its warnings.</summary>
    Public Structure Return_Convert_Struc_V2
        Dim Valid As Boolean
        Dim Field_List As List(Of Interface_Fields)
        Dim Warnings As List(Of Interface_Conversion_Message)
    End Structure

    ''' <summary>A warning on the native P/F/M lines: the row and field of each line at fault.</summary>
    Public Structure Zentaza_Conversion_Message
        Dim P_Error_Row As List(Of String)
        Dim P_Error_Field As Integer
        Dim F_Error_Row As List(Of String)
        Dim F_Error_Field As Integer
        Dim M_Error_Row As List(Of String)
        Dim M_Error_Field As Integer
        Dim Message As String
        Dim Severity As Integer
    End Structure

    Public Structure Return_Convert_Zentaza_Struc
        Dim P_Line As List(Of Interface_Fields)
        Dim F_Line As List(Of Interface_Fields)
        Dim M_Line As List(Of Interface_Fields)
        Dim Warnings As List(Of Zentaza_Conversion_Message)
    End Structure

    ''' <summary>A medication under review in Import_A: its action code and result.</summary>
    Public Structure Med_Import_Struc
        Dim M_Line As Non_SQL.M_Line_Struc
        Dim Action As String
        Dim Result As String
        Dim Frozen As Boolean
        Dim Pill_No As Integer
        Dim Not_In_File As Boolean
        Dim Differences As String
    End Structure

    ''' <summary>A patient under review in Import_A (IDNO below 0: not in the database).</summary>
    Public Structure Patient_Import_Struc
        Dim F_Line As Non_SQL.F_Line_Struc
        Dim Meds As List(Of Med_Import_Struc)
        Dim Action As String
        Dim Result As String
        Dim Frozen As Boolean
        Dim IDNO As Integer
        Dim Differences As String
    End Structure

    Public Structure MVR_Struc_New
        Dim F_Line As String
        Dim M_Line As String
        Dim Facility As String
        Dim Name As String
        Dim MedName As String
        Dim RxNo As String
        Dim NDC As String
        Dim Guid As String
        Dim Pack_Dates As String
        Dim Start_Date As String
    End Structure

    Public Structure MVR_Struc_Old
        Dim F_Line As String
        Dim Facility As String
        Dim Name As String
        Dim RxNo As String
        Dim Start_Date As String
        Dim Nbdays As String
        Dim NbPacks As String
        Dim Location As String
        Dim MedName As String
        Dim Intake_Code As String
        Dim FileId As String
        Dim Pill_Qty As String
        Dim NDC As String
        Dim Hold_Date As Date
        Dim Included_in_Blister As Boolean
    End Structure

    ''' <summary>One SIG_CONVERT row: the SIG (Message), its drug form and intake code.</summary>
    Public Structure RefIntCode_Struc
        Dim Message As String
        Dim Drug_Form As String
        Dim Return_Code As String
    End Structure

    Public Structure MAR_Box_Info_Struc
        Dim Line_Info As List(Of String)
        Dim Font_Info As List(Of Font)
        Dim Line_Loc As List(Of Single)
        Dim BackColor As Brush
        Dim Intake_List As String
        Dim RX_H As Single
        Dim Box_H As Single
        Dim Page As Integer
    End Structure

    ' The files that import Main_Module.Config read these common settings by their bare names.
    Public ReadOnly Property Zentaza_Service_URL As String
        Get
            Return Config.Common.Zentaza_Service_URL
        End Get
    End Property
    Public ReadOnly Property Comm_Method As String
        Get
            Return Config.Common.Comm_Method
        End Get
    End Property
    Public ReadOnly Property Pharm_Name As String
        Get
            Return Config.Common.Pharm_Name
        End Get
    End Property
    Public ReadOnly Property Pharm_Phone As String
        Get
            Return Config.Common.Pharm_Phone
        End Get
    End Property

    ''' <summary>
    ''' Loads the configuration (common, standard and report sets) into Full_Config and Config.
    ''' </summary>
    Public Sub Load_Config(Show_Progress As Boolean)
        Full_Config = Common.Exec_Load_Config(True, True, True, Show_Progress)
        Config.Common = Full_Config.Common
        If Full_Config.Std.Count > 0 Then Config.Std = Full_Config.Std(0)
        If Full_Config.Rpt.Count > 0 Then Config.Rpt = Full_Config.Rpt(0)
        Basic_Config_Loaded = True
    End Sub

    ''' <summary>
    ''' The tray start: configuration, this workstation's licence, the active pharmacist, then the
    ''' tray icon that opens Menu_Dialog and the extract timer.
    ''' </summary>
    Public Sub Start_Tray()
        Load_Config(False)
        Machine_GUID = Cmn_NonSQL.MachineGuid(Config.Common.Force_GUID)
        License = Common.Get_Current_License(Machine_GUID)
        ' The current version's agreement rows (free time -1: none yet) are laid, with the free time
        ' License Details' reset gives, for a sign-off (Save_EULA/Save_BAA) to mark accepted.
        If License.EULA_Free_Time < 0 Or License.BAA_Free_Time < 0 Then
            Common.Set_Agreement_Free_Time(5000, License.EULA_Free_Time < 0, License.BAA_Free_Time < 0)
            License = Common.Get_Current_License(Machine_GUID)
        End If
        License_Events.Add(Format(Now, "yyyy-MM-dd HH:mm:ss") & "|" & License.Msg)
        Curr_Pharmacist = Math.Max(0, Config.Common.Pharmacist.IndexOf(Config.Common.Active_Pharmacist))
        usrProfile.Authenticate_User("Public", "Public", "", Config.Common)

        NotifyIcon1 = New NotifyIcon With {.Icon = Common.Get_App_Icon(False), .Text = "Zentaza", .Visible = True}
        Timer1 = New Timer With {.Interval = 1000, .Enabled = True}
        AddHandler Timer1.Tick, AddressOf Timer1_Tick
        Start_Server_Threads()
        Refresh_Socket.StartListening_Socket(My.Computer.Name, Refresh_Port)
        If Config.Common.Interface_Name = "PioneerRx" Then HL7_Listener = New Pioneer_HL7 : HL7_Listener.Start_Listener()
    End Sub

    ''' <summary>A "REFRESH" on the refresh socket (Refresh_Myself) reloads the configuration.</summary>
    Private Sub Refresh_Config(sender As Object, e As EventArgs) Handles Timer1.Tick
        If Refresh_Myself Then Refresh_Myself = False : Load_Config(False)
    End Sub

    Public Sub NotifyIcon1_MouseClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseClick
        ' A menu raises Shown (its rules) once: an earlier click's, open or hidden behind About, goes (Close can't while About is open).
        If Menu_Dialog.Created Then Menu_Dialog.Dispose()
        Menu_Dialog.Click_Location = Cursor.Position
        Menu_Dialog.Menu_Dialog_Load()
        Menu_Dialog.Show()
    End Sub

    ''' <summary>
    ''' The host's preview of PrintDocument1, drawn by the PrintPage handler its caller attached.
    ''' </summary>
    Public Sub PrintPreview_Click()
        Dim Preview As New PrintPreviewDialog With {.Document = PrintDocument1, .WindowState = FormWindowState.Maximized}
        ' Mono's preview has a ToolBar whose Print button (the first) prints nothing, and leaves its
        ' preview controller on the document: the button prints here, to the printer.
        For Each Bar As ToolBar In Preview.Controls.OfType(Of ToolBar)
            AddHandler Bar.ButtonClick, Sub(S, E)
                                            If Bar.Buttons.IndexOf(E.Button) <> 0 Then Exit Sub
                                            PrintDocument1.PrintController = New Printing.StandardPrintController
                                            PrintDocument1.Print()
                                        End Sub
        Next
        Preview.ShowDialog()
    End Sub

    ''' <summary>
    ''' The facility of F_Line: its index in Config.Common.Facilities (-1: none) and configuration.
    ''' </summary>
    Public Facility_No As Integer = -1
    Public Facil_Config As String = "-- Standard --"
    Public Sub Set_Facility_Info(ByVal Facility As String)
        Facility_No = Config.Common.Facilities.FindIndex(Function(F) F.Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim)
        Facil_Config = If(Facility_No >= 0, Config.Common.Facilities(Facility_No).Facility_Config, "-- Standard --")
    End Sub

    ''' <summary>
    ''' Config.Std for F_Line: the patient's own configuration, else its facility's, else standard.
    ''' </summary>
    Public Sub Load_Required_Config()
        Set_Facility_Info(F_Line.Facility)
        Dim My_Config As String = "-- Standard --"
        If F_Line.Specific_Config IsNot Nothing AndAlso F_Line.Specific_Config.Trim.Length > 0 AndAlso F_Line.Specific_Config.ToUpper <> "-- STANDARD --" Then
            My_Config = F_Line.Specific_Config.Trim
        ElseIf Facility_No >= 0 AndAlso Facil_Config IsNot Nothing AndAlso Facil_Config.Trim.Length > 0 Then
            My_Config = Facil_Config.Trim
        End If
        Config.Std = Full_Config.Std(0)
        For Each Std In Full_Config.Std
            If Std.Config_Name.Trim.ToUpper = My_Config.ToUpper Then Config.Std = Std
        Next
    End Sub

    Public Function Get_File_Info(FileName As String) As IO.FileInfo
        Return My.Computer.FileSystem.GetFileInfo(FileName)
    End Function
End Module
