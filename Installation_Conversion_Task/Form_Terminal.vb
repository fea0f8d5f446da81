' Runs a fixed sequence of installation checks for a terminal install and shows each one's result
' as an icon next to its label, one step at a time. Execute_Tasks fires once the form is shown and
' walks through backup, database validation, database connection, privileges, firewall and
' configuration in order. Every failure message goes into the shared Error_List, and a step's
' result is judged by whether that list grew. With no errors the form starts the service-task
' installer and closes. Otherwise it lists the errors and enables Button1, which starts the same
' installer when clicked.
Imports Common
Imports Common.Non_SQL

Public Class Form_Terminal

   ''' <summary>
   ''' Global. is needed because this field's name, Common, hides the imported Common namespace; the
   ''' SQL_Cls instance is built from the command-line arguments and used for every database and
   ''' config call below.
   ''' </summary>
   Private WithEvents Common As New Global.Common.SQL_Cls(My.Application.CommandLineArgs)

   Private Sub Form_Terminal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

      Me.TopMost = False
      ' Every step's label and icon starts hidden so Execute_Tasks can reveal them one by one as
      ' each step runs.
      Security_Txt.Visible = False
      Security_Icon.Visible = False
      Firewall_Icon.Visible = False
      Firewall_Txt.Visible = False
      Backup_Copy_Icon.Visible = False
      Backup_Copy_txt.Visible = False
      Config_DB_Icon.Visible = False
      Config_DB_Txt.Visible = False
      Access_DB_Icon.Visible = False
      Access_DB_Txt.Visible = False
      Local_DB_Icon.Visible = False
      Local_DB_Txt.Visible = False

      ' Stays disabled until Execute_Tasks finds errors, so the installer can't be started from
      ' this button during the checks.
      Button1.Enabled = False
      Me.Text = "Zentaza Installation Tasks  " + "v" + My.Application.Info.Version.ToString + "." + CurPatch_No.ToString + "   ( Install as Terminal )"
      Application.EnableVisualStyles()

      Threading.Thread.Sleep(200)

   End Sub

   Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
      Call Kickoff_SrvTask_Installer()
      Me.Close()
   End Sub

   ''' <summary>
   ''' Handles Shown rather than Load so the window is already on screen; the DoEvents and Sleep
   ''' pairs below let each label and icon paint before the next step blocks the UI thread.
   ''' </summary>
   Private Sub Execute_Tasks(sender As Object, e As EventArgs) Handles Me.Shown
      Dim Counter As Integer
      Dim Loaded_Config As Full_Config_Struc

      Label1.Visible = False
      Error_Box.Visible = False
      ProgressBar1.Visible = False
      Backup_Copy_txt.Visible = True
      Common.DoEvents()

      Threading.Thread.Sleep(300)

      If C_ClassUser.Valid_Admin_User() Then
         ' Registration runs only for a valid admin user and only when the DLL exists; regsvr32
         ' runs silently, is not waited on, and any start failure is ignored.
         If My.Computer.FileSystem.FileExists(SQL_Cls.ProgramDir & "\" & "pritaNex.dll") Then
            Dim BsSDK As New Process
            BsSDK.StartInfo.FileName = "Regsvr32"
            BsSDK.StartInfo.RedirectStandardError = True
            BsSDK.StartInfo.RedirectStandardOutput = True
            BsSDK.StartInfo.UseShellExecute = False
            BsSDK.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            BsSDK.StartInfo.WorkingDirectory = SQL_Cls.ProgramDir
            BsSDK.StartInfo.Arguments = """" & SQL_Cls.ProgramDir & "\pritaNex.dll" & """" & " /s"
            Try
               BsSDK.Start()
            Catch ex As Exception
            Finally
               BsSDK.Dispose()
            End Try
         End If
      End If

      ' Three outcomes: backup and disk space both OK, backup OK but disk space short (firewall
      ' error image), or backup failed (security error image).
      If Do_Take_Backup_Copy() Then
         If Enough_Disk_Space() Then
            Backup_Copy_Icon.Image = Security_Icon.InitialImage
         Else
            Backup_Copy_Icon.Image = Firewall_Icon.ErrorImage
         End If
      Else
         Backup_Copy_Icon.Image = Security_Icon.ErrorImage
      End If

      Common.DoEvents()
      Threading.Thread.Sleep(300)

      ' Error_Message is added whether or not it holds anything; Nothing entries are removed after
      ' all the steps finish.
      Error_List.Add(Error_Message)
      Backup_Copy_Icon.Visible = True
      Config_DB_Txt.Visible = True
      Common.DoEvents()

      ' Counter records the list size, so an unchanged count after both validations means both
      ' databases passed.
      Counter = Error_List.Count
      Error_List.AddRange(Common.Validate_SQlite_Database(Common.Local_Config_DataBase))
      Error_List.AddRange(Common.Validate_SQlite_Database("MYSQLCFG"))
      Error_Count = Error_List.Count
      If Error_List.Count = Counter Then
         Config_DB_Icon.Image = Security_Icon.InitialImage
         Config_DB_Icon.Visible = True
      Else
         Config_DB_Icon.Image = Security_Icon.ErrorImage
         Config_DB_Icon.Visible = True
      End If

      Common.DoEvents()
      Threading.Thread.Sleep(300)

      Access_DB_Txt.Visible = True
      Common.DoEvents()

      Call Transfer_MySQL_Config()

      ' AndAlso shows the setup dialog only when the connection test returns a non-empty message;
      ' if the dialog is then cancelled, every later step is skipped and only this error is
      ' recorded.
      If Common.Test_DBMS_Connection(False) <> "" AndAlso My.Forms.MySQL_Setup.ShowDialog() <> DialogResult.OK Then
         MsgBox("No Connection to Database, Setup cannot Continue !", MsgBoxStyle.Critical)
         Access_DB_Icon.Image = Security_Icon.ErrorImage
         Access_DB_Icon.Visible = True
         Error_List.Add("No Connection to Database, Setup cannot Continue !")
      Else
         Common.MySQL_Auth = Common.Load_MySql_Auth()
         Access_DB_Icon.Image = Access_DB_Icon.InitialImage
         Access_DB_Icon.Visible = True
         Common.DoEvents()

         Threading.Thread.Sleep(300)

         Local_DB_Txt.Visible = True
         Common.DoEvents()
         Error_Count = Error_List.Count
         Error_List.AddRange(Common.Validate_SQlite_Database(Common.Manual_Interface_DataBase))
         Error_List.AddRange(Common.Validate_SQlite_Database(Common.Error_DataBase))

         If Error_List.Count = Error_Count Then
            Local_DB_Icon.Image = Security_Icon.InitialImage
         Else
            Local_DB_Icon.Image = Security_Icon.ErrorImage
         End If
         Local_DB_Icon.Visible = True

         Common.DoEvents()
         Threading.Thread.Sleep(300)

         Security_Txt.Visible = True
         Common.DoEvents()

         If Do_Set_Privileges() Then
            Security_Icon.Image = Security_Icon.InitialImage
         Else
            Security_Icon.Image = Security_Icon.ErrorImage
            Error_List.Add(Error_Message)
         End If
         Security_Icon.Visible = True
         Firewall_Txt.Visible = True
         ProgressBar1.Visible = True

         Common.DoEvents()
         Threading.Thread.Sleep(100)

         Error_Count = Error_List.Count
         Try
            Error_List.AddRange(Firewall.Create_Rule())
            If Error_List.Count = Error_Count Then
               Firewall_Icon.Image = Security_Icon.InitialImage
            Else
               Firewall_Icon.Image = Firewall_Icon.ErrorImage
            End If
         Catch ex As Exception
            ' An exception from Create_Rule marks the icon and adds its message to the error list.
            Firewall_Icon.Image = Firewall_Icon.ErrorImage
            Error_List.Add(ex.Message)
         End Try

         Firewall_Icon.Visible = True
         ProgressBar1.Visible = False
         Common.DoEvents()
         Threading.Thread.Sleep(300)

         ' The loaded config replaces Config.Common, which the checks below read.
         Loaded_Config = Common.Exec_Load_Config(True, True, True, False)
         Config.Common = Loaded_Config.Common
         If Config.Common.Comm_Method <> "W" Then
            Using thred_com As New Thread_Set_Comm_Method
               thred_com.Ckeck_Comm_Method()
            End Using
         End If
         ' A blank Pharm_ID is generated, then the config is reloaded so Config.Common holds the
         ' new value.
         If Config.Common.Pharm_ID.Trim.Length = 0 Then
            Common.Generate_Pharm_ID()
            Config.Common = Common.Exec_Load_Config(False, True, False, False).Common
         End If
         Call Save_Version()

         ' A non-local database server gets the service started here if it is stopped or stopping;
         ' a local one is left to the installer started in Kickoff_SrvTask_Installer.
         If Common.Load_MySql_Auth().Server.Trim.ToUpper() <> "LOCALHOST" Then
            Try
               Using SCon As New ServiceProcess.ServiceController("Zentaza_Service")
                  If SCon.Status.Equals(ServiceProcess.ServiceControllerStatus.Stopped) Or _
                     SCon.Status.Equals(ServiceProcess.ServiceControllerStatus.StopPending) Then
                     SCon.Start()
                  End If
               End Using
            Catch ex As Exception
               Common.Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, "Could Not Start Service", ex.Message)
            End Try
         End If
      End If

      ' Each removal shifts the later items, so the scan restarts from index 0; e.g. [a, Nothing,
      ' b, Nothing] loses index 1, then index 2 on the next pass, leaving [a, b].
      While True
         For Counter = 0 To Error_List.Count - 1
            If Error_List(Counter) Is Nothing Then
               Error_List.RemoveAt(Counter)
               Continue While
            End If
         Next
         Exit While
      End While

      ' Blank strings count here but are not put in the box, so a list holding only blank strings
      ' shows an empty box with Button1 enabled.
      If Error_List.Count > 0 Then

         Label1.Visible = True
         Error_Box.Visible = True
         ProgressBar1.Visible = False
         For Counter = 0 To Error_List.Count - 1
            If Error_List(Counter) Is Nothing Then Continue For
            If Error_List(Counter).Trim.Length > 0 Then Error_Box.Items.Add(Error_List(Counter))
         Next
         If Error_Box.Items.Count > 0 Then Error_Box.SelectedIndex = 0
         Button1.Enabled = True
         Me.Show()
         Me.Focus()
         Common.DoEvents()

      Else
         Call Kickoff_SrvTask_Installer()
         Me.Close()
      End If
      ' The list is cleared on both paths, so nothing from this run remains in it.
      Error_List.Clear()
   End Sub

   Public Sub Kickoff_SrvTask_Installer()

      ' Only a local database server gets the installer; for other servers this method does
      ' nothing.
      If Common.Load_MySql_Auth().Server.ToUpper().Trim() = "LOCALHOST" Then
         Dim Pr_Installler_Process As New Process

         If Common.Run_In_LTC_Mode Then
            Pr_Installler_Process.StartInfo.FileName = SQL_Cls.ProgramDir & "\" & "Zentaza_LTC_SrvTask_Installer" & "_" & My.Application.Info.Version.ToString & ".exe"
         Else
            Pr_Installler_Process.StartInfo.FileName = SQL_Cls.ProgramDir & "\" & "Zentaza_SrvTask_Installer" & "_" & My.Application.Info.Version.ToString & ".exe"
         End If

         Pr_Installler_Process.StartInfo.RedirectStandardError = True
         Pr_Installler_Process.StartInfo.RedirectStandardOutput = True
         Pr_Installler_Process.StartInfo.UseShellExecute = False
         Pr_Installler_Process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
         Pr_Installler_Process.StartInfo.WorkingDirectory = SQL_Cls.ProgramDir
         Pr_Installler_Process.StartInfo.Arguments = ""

         Try
            ' The process is not waited on, and a missing executable or start failure is ignored,
            ' so the form closes either way.
            Pr_Installler_Process.Start()
         Catch ex As Exception
         End Try
      End If

   End Sub

End Class
