' A dialog for a drug's dispensing details. It loads its fields, switches batch and expiry between
' editable boxes and read-only labels, and expands shortcut codes typed in the SIG box into the
' instructions text. When batch or expiry is already set, an edit button starts an external
' updater program, after authorization if security is on. It also enables a timer that polls the
' data file's write time. The timer reloads batch and expiry for the current NDC code once that
' file changes, or re-enables the button once the updater process has gone.
Imports Common
Imports Common.Non_SQL

Public Class DrugInfo

    Private Sub Dialog4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)
        Druginfo_StartForm_Release_Handlers()
        Remove_Handlers()
        ' Handlers are detached before Load_Form and attached again afterwards, and Changes_Made
        ' is cleared last, so filling the fields while loading does not leave the form marked as
        ' changed.
        Remove_All_DrugInfo_Change_Handlers()
        Intake_Error = ""
        Other_Text_Error = ""
        Load_Form()
        Druginfo_StartForm_Handlers()
        ' Called directly so the checkbox's current state is applied once at load.
        ZZT_chk_CheckedChanged(Me, Nothing)
        Set_Text_buttons()
        OK_Button.Enabled = False
        Add_All_DrugInfo_Change_Handlers()
        Changes_Made = False

    End Sub

    ''' <summary>
    ''' If either field has text, both boxes are hidden, their values are shown in the labels, and
    ''' the edit button is placed after the wider of the two texts. Example: batch measures 60 px
    ''' and expiry 45 px, so the button goes to Rx_Batch.X + 70. The width is measured in Arial 10
    ''' whatever the labels' own font is.
    ''' </summary>
    Sub Set_Batch_Expiry_Vis()
        Dim FndBatch As Boolean
        Dim FndExpiry As Boolean
        If Rx_Batch.Text.Trim.Length = 0 Then FndBatch = False Else FndBatch = True
        If Rx_Expiry.Text.Trim.Length = 0 Then FndExpiry = False Else FndExpiry = True
        If FndBatch Or FndExpiry Then
            Rx_Batch.Visible = False
            Batch_Label.Text = "Batch             " + Rx_Batch.Text
            Rx_Expiry.Visible = False
            Expiry_Label.Text = "Expiry            " + Rx_Expiry.Text
            Med_Edit.Visible = True
            Med_Edit.Enabled = True
            Dim Batch_Width As Integer
            Dim Expiry_width As Integer
            Using Measure_Font As New Font("Arial", 10, FontStyle.Regular)
                Batch_Width = TextRenderer.MeasureText(Rx_Batch.Text, Measure_Font).Width
                Expiry_width = TextRenderer.MeasureText(Rx_Expiry.Text, Measure_Font).Width
            End Using
            Dim loc = Med_Edit.Location
            If Batch_Width > Expiry_width Then loc.X = Rx_Batch.Location.X + Batch_Width + 10 Else loc.X = Rx_Batch.Location.X + Expiry_width + 10
            Med_Edit.Location = loc
        Else
            Rx_Expiry.Visible = True
            Expiry_Label.Text = "Expiry  "
            Rx_Batch.Visible = True
            Batch_Label.Text = "Batch  "
            Med_Edit.Visible = False
        End If

    End Sub

    Private Sub Med_Edit_Click(sender As Object, e As EventArgs) Handles Med_Edit.Click
        Reset_Auto_Logoff_Timer()
        Dim Fnd_AUTH As Boolean = False
        Dim ProgramPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles) + "\Zentaza\MedInfo_Update.exe"
        If CONFIG.Common.Security Then
            usrProfile = LoginForm1.Execute_Authentification("MED_INFO", Config.Common.security_chars)
            If usrProfile.pUserProfile.Function_Authorized Then Fnd_AUTH = True
        Else
            Fnd_AUTH = True
        End If
        If Fnd_AUTH Then
            Try
                Dim proc As New System.Diagnostics.Process()
                proc.StartInfo.FileName = ProgramPath
                ' The NDC code is passed as the only command-line argument.
                proc.StartInfo.Arguments = NDC_COde.Text
                proc.StartInfo.RedirectStandardOutput = True
                proc.StartInfo.RedirectStandardError = True
                proc.StartInfo.RedirectStandardInput = True
                proc.StartInfo.UseShellExecute = False
                proc.Start()
                ' The button stays disabled until Timer1_Tick sees new data or the updater process
                ' is gone.
                Timer1.Enabled = True
                Med_Edit.Enabled = False
                ' Disposing the Process object releases its handle; the started program keeps
                ' running.
                proc.Dispose()
            Catch ex As Exception
                MsgBox("Could Not find the Update Med Info Program")
            End Try
        Else
            MsgBox("You are not authorized to this function. Please Logon with a valid userid.")
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If NDC_COde.Text.Trim.Length <= 0 Then Exit Sub
        Try
            Dim ndc_Data As NDCData_Struc
            Dim dbinfor As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(SQL_Cls.DataDir & Common.Config_DataBase)
            ' The file is read only when it was written after the last recorded time. The recorded
            ' time advances even when the result below is rejected.
            If dbinfor.LastWriteTime > Last_NDCDB_Upd Then
                ndc_Data = Common.Read_NDC(NDC_COde.Text)
                Last_NDCDB_Upd = dbinfor.LastWriteTime
                ' The result is applied only if the search succeeded and returned exactly the code
                ' on the form.
                If ndc_Data.Valid_Search And ndc_Data.Retrieved_NDC = NDC_COde.Text Then
                    ' If batch and expiry are unchanged, polling continues.
                    If ndc_Data.Batch <> Rx_Batch.Text Or ndc_Data.Expiry <> Rx_Expiry.Text Then
                        Rx_Batch.Text = ndc_Data.Batch
                        Rx_Expiry.Text = ndc_Data.Expiry
                        Orig_Batch = ndc_Data.Batch
                        Orig_Expiry = ndc_Data.Expiry
                        Set_Batch_Expiry_Vis()
                        Timer1.Enabled = False
                        Med_Edit.Enabled = True
                    End If

                End If
            Else
                ' No newer write and no MedInfo_Update process left, so polling stops and the
                ' button is usable again.
                If System.Diagnostics.Process.GetProcessesByName("MedInfo_Update").Length() = 0 Then
                    Med_Edit.Enabled = True
                    Timer1.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Orig_Rx_Date_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Orig_Rx_Date.MouseDown
        Reset_Auto_Logoff_Timer()
        ' This fixed date is treated as unset and replaced by today on the first click.
        If Orig_Rx_Date.Value = #1/1/2013# Then Orig_Rx_Date.Value = Today()
    End Sub

    Private Sub sig_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles instruc_SIG.KeyDown
        Reset_Auto_Logoff_Timer()
        If e.KeyCode = Keys.Enter Then
            ' Text with "|" splits into parts: "X|twice daily" gives two parts and appends "twice
            ' daily ", while any other count appends the whole typed text.
            If instruc_SIG.Text.Contains("|") Then
                If Not Instructions.Text.EndsWith(" ") Then Instructions.Text += " "
                Dim Splitarray() As String
                Splitarray = Split(instruc_SIG.Text, "|")
                If Splitarray.Length = 2 Then Instructions.Text += Splitarray(1) + " " Else Instructions.Text += instruc_SIG.Text + " "
                instruc_SIG.Text = ""
                instruc_SIG.Focus()
            Else
                Dim fnd_SIG As Boolean = False
                ' Codes are compared trimmed and case-insensitively; a match appends that entry's
                ' Texte, and unmatched input is appended as typed.
                For i = 0 To CONFIG.Common.SIGS.Count() - 1
                    If instruc_SIG.Text.Trim.ToUpper = CONFIG.Common.SIGS(i).SIG.Trim.ToUpper Then
                        fnd_SIG = True
                        If Not Instructions.Text.EndsWith(" ") Then Instructions.Text += " "
                        Instructions.Text += CONFIG.Common.SIGS(i).Texte + " "
                        instruc_SIG.Text = ""
                        instruc_SIG.Focus()
                    End If
                Next
                If Not fnd_SIG Then
                    Instructions.Text += instruc_SIG.Text + " "
                    instruc_SIG.Text = ""
                End If
            End If
        ElseIf e.KeyCode = Keys.Space Then
            Dim fnd_SIG As Boolean = False
            For i = 0 To CONFIG.Common.SIGS.Count() - 1
                If instruc_SIG.Text.Trim.ToUpper = CONFIG.Common.SIGS(i).SIG.Trim.ToUpper Then
                    fnd_SIG = True
                    If Not Instructions.Text.EndsWith(" ") Then Instructions.Text += " "
                    Instructions.Text += CONFIG.Common.SIGS(i).Texte + " "
                    instruc_SIG.Text = ""
                    instruc_SIG.Focus()
                End If
            Next
            If Not fnd_SIG Then Instructions.Text += instruc_SIG.Text + " "
        End If
    End Sub


    Private Sub sig_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles instruc_SIG.KeyUp
        Reset_Auto_Logoff_Timer()
        ' Clearing on key-up also removes the typed space, which KeyDown cannot prevent from being
        ' inserted.
        If e.KeyCode = Keys.Space Then
            instruc_SIG.Text = ""
            instruc_SIG.Focus()
        End If
    End Sub

End Class
