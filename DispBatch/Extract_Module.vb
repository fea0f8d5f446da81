''' <summary>
''' The extract dispatcher. The manual-extract row sets DataFile and Event_Count; Timer1 then
''' converts DataFile by the translator of the configured interface into the native P/F/M file
''' (ZENTAZA_CONVERTED.DAT in DataDir, kept for printing), shows the conversion warnings and, when
''' "Import Next Run in Database" or Always_Import is on, opens the import review (Import_A).
''' </summary>
Public Module Extract_Module

    ''' <summary>The last conversion: the extract's field layout and its warnings.</summary>
    Public Ret_Struc As Return_Convert_Struc_V2

    Public Sub Timer1_Tick(sender As Object, e As EventArgs)
        Check_Print_Requests()
        If Event_Count <= 0 Or DataFile Is Nothing Then Exit Sub
        Timer1.Enabled = False
        Event_Count = 0
        Try
            Process_Extract(DataFile)
        Catch ex As Exception
            MsgBox("Extract File " & DataFile & " could not be processed : " & ex.Message, MsgBoxStyle.Critical, "File Read Error")
        End Try
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Converts one extract, shows its warnings, reads the native lines into SoftFile and runs the
    ''' import review when asked. The import toggle holds for this one run.
    ''' </summary>
    Public Sub Process_Extract(ByVal Extract As String)
        WorkFile = SQL_Cls.DataDir & "\ZENTAZA_CONVERTED.DAT"
        Conversion_Progress.Interface_Name.Text = Config.Common.Interface_Name
        Conversion_Progress.File_Name.Text = Extract
        Conversion_Progress.Show()
        Common.DoEvents()
        Try
            Ret_Struc = Convert_Extract(Extract, WorkFile)
        Finally
            Conversion_Progress.Close()
        End Try

        If Ret_Struc.Warnings IsNot Nothing AndAlso Ret_Struc.Warnings.Count > 0 Then
            Conversion_Error_Dlg.Error_List = Ret_Struc
            Conversion_Error_Dlg.ShowDialog()
        ElseIf Not Ret_Struc.Valid Then
            ' A failure with no warning of the extract's format: its Zentaza-format lines are in the Error Report.
            MsgBox("Extract File " & Extract & " could not be converted" & vbCrLf & String.Join(vbCrLf, Ret_Struc_Zentaza.Warnings.Select(Function(W) W.Message)), MsgBoxStyle.Critical, "Conversion Error")
        End If
        If Not Ret_Struc.Valid Then Exit Sub

        Read_Converted_File(WorkFile)
        If Import_Run_In_DB.Checked Or Config.Common.Always_Import Then
            Import_A.ShowDialog()
            Import_Run_In_DB.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the translator that Config.Common.Interface_Name names; any other interface's extract
    ''' is already in the native format and is taken as it is. The translator is not disposed: its
    ''' Dispose empties the warning list it returned.
    ''' </summary>
    Public Function Convert_Extract(ByVal Extract As String, ByVal OutFile As String) As Return_Convert_Struc_V2
        Dim Ret As New Return_Convert_Struc_V2 With {.Valid = True, .Field_List = New List(Of Interface_Fields), .Warnings = New List(Of Interface_Conversion_Message)}
        Ret_Struc_Zentaza = New Return_Convert_Zentaza_Struc With {.P_Line = New List(Of Interface_Fields), .F_Line = New List(Of Interface_Fields),
            .M_Line = New List(Of Interface_Fields), .Warnings = New List(Of Zentaza_Conversion_Message)}
        Select Case Config.Common.Interface_Name
            Case "McKesson", "Enterprise Rx"
                Ret = New McKesson().executeTranslate(Extract, OutFile, Config)
            Case "PioneerRx"
                Ret = New Pioneer_Rx().Translate_Pioneer(Extract, OutFile, Config)
            Case "Prism"
                Ret = New Prism().executeTranslate(Extract, OutFile, Config)
            Case "Pharmaserv"
                Ret = New Pharmaserv().executeTranslate(Extract, OutFile, Config)
            Case "Axys"
                Ret = New Axys_Translator().Translate_Axys(Extract, OutFile, Config)
            Case "PacMed Generic with NDC"
                Ret = New PacMed_Generic_NDC().executeTranslate(Extract, OutFile, Config)
            Case "PharmacyRx"
                Ret = New pharmacyRX().executeTranslate(Extract, OutFile, Config)
            Case "Liberty"
                Ret = New Liberty().executeTranslate(Extract, OutFile, Config)
            Case "RxGenesys"
                Ret.Valid = New RxGenesys().executeTranslate(Extract, OutFile)
            Case "MicroMerchant"
                Ret = New MicroMerchant_Cloud().Translate_MMerchant_Cloud(Extract, OutFile)
            Case Else
                IO.File.Copy(Extract, OutFile, True)
        End Select
        If Ret.Warnings Is Nothing Then Ret.Warnings = New List(Of Interface_Conversion_Message)
        If Ret.Field_List Is Nothing Then Ret.Field_List = New List(Of Interface_Fields)
        Return Ret
    End Function

    ''' <summary>
    ''' SoftFile gets the converted file's lines, decrypted (a translator may encrypt line by line or
    ''' the whole text at once).
    ''' </summary>
    Public Sub Read_Converted_File(ByVal FileName As String)
        SoftFile.Clear()
        For Each Line As String In IO.File.ReadAllLines(FileName)
            For Each Part As String In Cmn_NonSQL.AES_Decrypt(Line).Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
                If Part.Trim.Length > 0 Then SoftFile.Add(Part)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills Patient_Import_List (and Patient_Info_List beside it) from SoftFile's F and M lines: a
    ''' patient in the database is REPLACE (FROZEN when frozen), else NEW; each med found is REPLACE,
    ''' else NEW; the patient's meds missing from the file are DELETE. SoftFile is kept in
    ''' SoftFile_Temp for the review's close.
    ''' </summary>
    Public Sub Pre_Import_Check()
        Patient_Import_List.Clear()
        Patient_Info_List.Clear()
        SoftFile_Temp.Clear()
        SoftFile_Temp.AddRange(SoftFile)
        Dim P As Patient_Import_Struc
        Dim Have_P As Boolean = False
        For Each Line As String In SoftFile
            Select Case Line.Substring(0, 1).ToUpper
                Case "F"
                    If Have_P Then Add_Patient(P)
                    P = New Patient_Import_Struc With {.Meds = New List(Of Med_Import_Struc), .Differences = ""}
                    P.F_Line = Common.Read_F_Line(Line.Substring(1), Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                    Dim Info As Non_SQL.Patient_Info_Struc = Common.Search_Patient_Info(Cmn_NonSQL.Reset_PAtient_Info, P.F_Line, Config.Common.Interface_Name, Config.Common.Languages)
                    P.IDNO = Info.IDNO
                    P.Frozen = Info.Import_Freeze
                    If P.IDNO < 0 Then
                        P.Action = "NEW"
                    Else
                        P.Action = If(P.Frozen, "FROZEN", "REPLACE")
                        P.Differences = Differences_Text(Info.DetailedCompare(Info, Common.Read_Current_Patient_Info(P.IDNO)))
                    End If
                    Patient_Info_List.Add(Info)
                    Have_P = True
                Case "M"
                    If Not Have_P Then Continue For
                    Dim M As New Med_Import_Struc With {.M_Line = Common.Read_M_Line(Line.Substring(1), Config.Std.Force_Db_Desc), .Differences = ""}
                    M.Pill_No = -1
                    If P.IDNO >= 0 Then
                        Dim Med As Non_SQL.Med_Info_Struc = Common.Search_Med_From_M_Line(M.M_Line, Config.Common.Interface_Name, P.IDNO)
                        If Med.IDNO = P.IDNO Then M.Pill_No = Med.Med_No
                        If M.Pill_No >= 0 Then M.Differences = Differences_Text(Med.DetailedCompare(Med, Common.Read_Current_Med(P.IDNO, M.Pill_No)))
                    End If
                    M.Frozen = P.Frozen
                    M.Action = If(P.Frozen, "FROZEN", If(M.Pill_No >= 0, "REPLACE", "NEW"))
                    P.Meds.Add(M)
            End Select
        Next
        If Have_P Then Add_Patient(P)
    End Sub

    ''' <summary>Adds the patient with its profile meds that the file does not hold (DELETE).</summary>
    Private Sub Add_Patient(ByVal P As Patient_Import_Struc)
        If P.IDNO >= 0 Then
            Dim Current As New List(Of Non_SQL.Med_Info_Struc)
            Common.Read_Current_Meds(P.IDNO, Current)
            For Each Med In Current
                If Not P.Meds.Exists(Function(M) M.Pill_No = Med.Med_No) Then
                    Dim M_Line As Non_SQL.M_Line_Struc = Cmn_NonSQL.Reset_M_Line
                    M_Line.Rx_No = Med.RXNO : M_Line.RX_Name = Med.NAME : M_Line.RX_Desc = Med.DESCRIPTION
                    P.Meds.Add(New Med_Import_Struc With {.M_Line = M_Line, .Pill_No = Med.Med_No, .Not_In_File = True,
                               .Frozen = P.Frozen, .Action = If(P.Frozen, "FROZEN", "DELETE"), .Differences = ""})
                End If
            Next
        End If
        Patient_Import_List.Add(P)
    End Sub

    Private Function Differences_Text(ByVal Variances As List(Of Non_SQL.Variance)) As String
        Dim Text As New System.Text.StringBuilder
        For Each V In Variances
            If V.Prop <> "LAST_TSTMP" And V.Prop <> "LAST_DISP_DATE" And V.Prop <> "LAST_Import" Then Text.AppendLine(V.Prop & " : " & CStr(V.valB) & " -> " & CStr(V.valA))
        Next
        Return Text.ToString.Trim
    End Function

    ''' <summary>
    ''' Applies the review's actions to ZENTAZASA: NEW patients and meds are inserted, REPLACE
    ''' updates what differs, DELETE removes the profile med; IGNORE and FROZEN leave them. Each
    ''' row's Result (SUCCESS, ERROR, IGNORE, FROZEN) is shown in the review's grids.
    ''' </summary>
    Public Sub Import_Data()
        Import_A.ProgressBar1.Maximum = Math.Max(1, Patient_Import_List.Count)
        For x As Integer = 0 To Patient_Import_List.Count - 1
            Dim P As Patient_Import_Struc = Patient_Import_List(x)
            Dim Info As Non_SQL.Patient_Info_Struc = Patient_Info_List(x)
            Dim Ret As New Non_SQL.Import_Return_Struc With {.Success = True, .Warning_Msg = ""}
            ' Common's patient update reads the first letter of SEX: an extract without one gives "?".
            If Info.SEX Is Nothing OrElse Info.SEX.Trim.Length = 0 Then Info.SEX = "?"
            Select Case P.Action
                Case "NEW"
                    Info.IDNO = Common.Get_Next_IDNO()
                    Info.LAST_Import = Now
                    Ret = Common.DO_Import_Insert(Info)
                    P.IDNO = Info.IDNO
                Case "REPLACE"
                    Ret = Common.DO_Import_Update(Info, Common.Read_Current_Patient_Info(P.IDNO))
            End Select
            P.Result = If(P.Action = "NEW" Or P.Action = "REPLACE", If(Ret.Success, "SUCCESS", "ERROR"), P.Action)
            If Not Ret.Success Then Import_A.Warning_Lst.Items.Add(P.F_Line.LastName & "," & P.F_Line.FirstName & " : " & Ret.Warning_Msg)

            For y As Integer = 0 To P.Meds.Count - 1
                Dim M As Med_Import_Struc = P.Meds(y)
                Dim MRet As New Non_SQL.Import_Return_Struc With {.Success = True, .Warning_Msg = ""}
                If P.Result <> "SUCCESS" Then
                    M.Result = If(M.Action = "FROZEN", "FROZEN", "IGNORE")
                Else
                    Dim Med As Non_SQL.Med_Info_Struc = Common.Search_Med_From_M_Line(M.M_Line, Config.Common.Interface_Name, P.IDNO)
                    Med.IDNO = P.IDNO
                    Select Case M.Action
                        Case "NEW"
                            Med.Med_No = Common.Get_Next_Pill_No(P.IDNO)
                            MRet = Common.DO_Import_Insert(Med)
                        Case "REPLACE"
                            Med.Med_No = M.Pill_No
                            Dim RT As List(Of Non_SQL.Variance) = Med.DetailedCompare(Med, Common.Read_Current_Med(P.IDNO, M.Pill_No))
                            ' A med read from a line always says "-- Standard --" here, and Common's update has no column for it.
                            RT.RemoveAll(Function(V) V.Prop = "Custom_Intake_Time")
                            If RT.Count > 0 Then MRet = Common.DO_Import_Update(Med, RT)
                        Case "DELETE"
                            MRet = Common.Delete_Med_By_ID_And_No(P.IDNO, M.Pill_No)
                    End Select
                    M.Result = If(M.Action = "IGNORE" Or M.Action = "FROZEN", M.Action, If(MRet.Success, "SUCCESS", "ERROR"))
                    If Not MRet.Success Then Import_A.Warning_Lst.Items.Add(M.M_Line.Rx_No & " " & M.M_Line.RX_Name & " : " & MRet.Warning_Msg)
                End If
                P.Meds(y) = M
            Next
            Patient_Import_List(x) = P

            Import_A.Patient_DGV.Rows(x).Cells("Result").Value = P.Result
            Import_A.Patient_DGV.Rows(x).Cells("IDNO").Value = P.IDNO
            Import_A.Set_Color(Import_A.Patient_DGV, x, "Result")
            Import_A.ProgressBar1.Value = x + 1
            Common.DoEvents()
        Next
        Import_A.Warning_Lst.Visible = Import_A.Warning_Lst.Items.Count > 0
    End Sub

End Module
