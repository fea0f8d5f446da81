Imports Common.Non_SQL

''' <summary>
''' The patient screen: identity, address, facility, notes and the medications grid. The logic
''' is Patient_Info_Module's; the form fills its fields from PATIENT and MEDS (Action "Edit") or
''' starts a new patient (Action "New") and saves through Save_Patient_DB.
''' </summary>
Public Class PatientInfo

    Private Sub PatientInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        ' Change handlers are detached while the lists and fields are filled, so that filling them
        ' does not mark the patient as changed. Set_All_Patient_Change_Handlers reattaches them
        ' near the end, and only after that are Updates_Made and the resize and config flags
        ' reset.
        Remove_All_Patient_Change_Handlers()
        Sex_CB.Items.Clear() : Sex_CB.Items.AddRange({"Male", "Female", "Unknown"})
        Language_Box.Items.Clear() : Language_Box.Items.AddRange({"EN - English", "FR - French", "SP - Spanish"})
        Med_Status.Items.Clear() : Med_Status.Items.AddRange({"Active", "Active and On Hold", "All with Icons", "All"})
        Fac_ID.Items.Clear()
        For Each F As Facility_Struc In Config.Common.Facilities
            Fac_ID.Items.Add(F.Facility_ID)
        Next
        Config_List.Items.Clear()
        ' With no standard configs loaded, the config list stays empty instead of failing.
        If Full_Config.Std IsNot Nothing Then
            For Each S As Detailed_Config_Struc In Full_Config.Std
                Config_List.Items.Add(S.Config_Name)
            Next
        End If
        Reset_Filternames()
        ' The intake-time sets as Meds_Grouping lists them, for the patient's choice and the grouping.
        Intake_Times.Items.Clear() : Intake_Times.Items.Add("-- Standard --")
        For Each T As Int_Times_Struc In Config.Common.Intake_Times
            Intake_Times.Items.Add(T.Int_Name)
        Next
        Med_No_CB.Checked = Manual_Config.Med_No
        ' The stored index is clamped to the four status entries. For example, 7 becomes 3 and -1
        ' becomes 0.
        Med_Status.SelectedIndex = Math.Min(Math.Max(Manual_Config.Med_Status, 0), Med_Status.Items.Count - 1)
        Only_Show_Zentaza_Meds.Checked = Show_Zentaza_Only

        Datagrid_Create(Med_GridView, Meds_Cols, "MEDS")
        ' The row state ("New", "Edit", "DELETE" ...) sits in one more column after Meds_Cols.
        Med_GridView.Columns.Add("STATUS", "Status")
        Med_GridView.Columns(Med_GridView.Columns.Count - 1).Visible = False
        ' The status column is the one just past the Meds_Cols columns. With 20 entries, the
        ' status is at index 20, and Load_Meds sizes each row to hold it.
        Loc_Status = Meds_Cols.Count
        ' The Loc_ indexes must be set before Load_Meds and the grid handlers address cells by
        ' them.
        Set_Field_Loc()

        If Action = "New" Then
            ' A new patient takes the next IDNO. No lock is set, no medications are loaded and no
            ' view is logged.
            IDNO = Common.Get_Next_IDNO()
            Suspended = False
            Orig_Facility = ""
            For Each T As TextBox In {LastNameTextBox, FirstNameTextBox, BirthNameTextBox, FileIdTextBox, Adress1TxtBox, Adress2TextBox,
                                      City_TextBox, State_TextBox, ZipCode_TextBox, phone_TextBox, Location_Txt, Patient_Doctor, Patient_Dr_ID,
                                      FAC_MI, Next_Due_Date, Allergies, Diagnosis, Other_Info, Patient_Comment}
                T.Text = ""
            Next
            ' The doctor ID starts as "-1", while every other text field is left empty.
            Patient_Dr_ID.Text = "-1"
            BirthDateDateTimePicker.Value = Today
            ' Index 2 is "Unknown".
            Sex_CB.SelectedIndex = 2 : Language_Box.SelectedIndex = Dflt_Language_Index
            Fac_ID.Text = "" : Config_List.Text = "" : Custom_Set.SelectedIndex = 0 : Intake_Times.Text = ""
            Import_Freeze.Checked = False
            PictureBox1.Image = My.Resources.No_image
        Else
            ' The patient is the row selected in Main's grid, so this path needs one selected row
            ' there.
            IDNO = CInt(Main.DataGridView2.SelectedRows(0).Cells(IDNO_Loc).Value)
            Dim P As Patient_Info_Struc = Common.Read_Current_Patient_Info(IDNO)
            LastNameTextBox.Text = P.LastName : FirstNameTextBox.Text = P.FirstName : BirthNameTextBox.Text = P.BIRTHNAME
            FileIdTextBox.Text = P.FileNo : Adress1TxtBox.Text = P.ADRESS1 : Adress2TextBox.Text = P.ADRESS2
            City_TextBox.Text = P.CITY : State_TextBox.Text = P.STATE : ZipCode_TextBox.Text = P.ZIP : phone_TextBox.Text = P.PHONE
            Location_Txt.Text = P.LOCATION : Fac_ID.Text = P.FACILITY_ID : Patient_Doctor.Text = P.PATIENT_DOCTOR
            Patient_Dr_ID.Text = P.PATIENT_DR_ID.ToString : Config_List.Text = P.Config_Name : Custom_Set.Text = P.CUSTOM_SET
            Intake_Times.Text = P.INTAKE_TIMES : FAC_MI.Text = P.FAC_MI : Import_Freeze.Checked = P.Import_Freeze
            Allergies.Text = P.ALLERGIES : Diagnosis.Text = P.DIAGNOSIS : Other_Info.Text = P.OTHER_INFO : Patient_Comment.Text = P.COMMENT
            AM_Received.Text = P.AM_Rcv_Time : PM_Received.Text = P.PM_Rcv_Time : SP_Received.Text = P.SP_Rcv_Time : HS_Received.Text = P.HS_Rcv_Time
            Dim B As Date
            ' If the birth date cannot be parsed or is before the picker's MinDate, the picker
            ' keeps its current value.
            If Date.TryParse(P.BIRTHDATE, B) AndAlso B >= BirthDateDateTimePicker.MinDate Then BirthDateDateTimePicker.Value = B
            ' A patient without gender or language shows Unknown and the default language.
            Sex_CB.SelectedIndex = 2 : Language_Box.SelectedIndex = Dflt_Language_Index
            For I As Integer = 0 To Sex_CB.Items.Count - 1
                ' Matching is a case-sensitive prefix test on the upper-cased value. "m" becomes
                ' "M" and selects "Male", but "male" becomes "MALE", matches no item and leaves
                ' Unknown.
                If P.SEX IsNot Nothing AndAlso P.SEX.Length > 0 AndAlso Sex_CB.Items(I).ToString.StartsWith(P.SEX.ToUpper) Then Sex_CB.SelectedIndex = I
            Next
            For I As Integer = 0 To Language_Box.Items.Count - 1
                ' A code such as "fr" becomes "FR" and selects "FR - French". No match keeps the
                ' default language.
                If P.LANGUAGE IsNot Nothing AndAlso P.LANGUAGE.Length > 0 AndAlso Language_Box.Items(I).ToString.StartsWith(P.LANGUAGE.ToUpper) Then Language_Box.SelectedIndex = I
            Next
            ' Only an exact "Y" counts as suspended. Any other value, including lower-case "y",
            ' does not.
            Suspended = (P.SUSPEND = "Y")
            Orig_Facility = P.FACILITY_ID
            ' The lock value is user and machine joined by "|".
            Set_Lock(usrProfile.pUserProfile.Logon_User_Id & "|" & Environment.MachineName)
            ' When no stored photo is found, the placeholder image is shown.
            PictureBox1.Image = If(Common.Find_Patient_Image_In_DB(IDNO), My.Resources.No_image)
            Load_Meds()
            Log_Patient_View()
        End If
        Set_Intake_Times_View()
        Patient_Info_Add_Handlers()
        ' Sized once its handlers are on: the medications grid is fitted above the buttons.
        If Manual_Config.PatientInfo_Size.Width > 0 Then Size = Manual_Config.PatientInfo_Size
        Set_All_Patient_Change_Handlers()
        Updates_Made = False
        PatientInfo_Resize = False
        Patient_Info_Config_Changed = False
        Set_buttons()
    End Sub

    ''' <summary>Placing the window on the screen is no change of the patient.</summary>
    Private Sub PatientInfo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Updates_Made = False
        PatientInfo_Resize = False
        Set_buttons()
    End Sub

    ''' <summary>
    ''' PATIENT.LOCKED: "user|workstation" while the patient is open here (Main's Edit refuses
    ''' it to others), "0" again once the screen closes.
    ''' </summary>
    Private Sub Set_Lock(Value As String)
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        ' If the connection cannot be opened, the lock is silently left as it was.
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "UPDATE PATIENT SET LOCKED = @LOCKED WHERE IDNO = @IDNO"
            SQL.Cmd.Parameters.AddWithValue("@LOCKED", Value)
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            Try
                ' A failed update is reported through Send_Error and not thrown, so opening or
                ' closing the screen goes on.
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

    Private Sub PatientInfo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Only Edit set a lock, so only Edit clears it. A new patient's row is never locked here.
        If Action = "Edit" Then Set_Lock("0")
    End Sub

    ''' <summary>The patient's MEDS rows, one grid row each, cells in Meds_Cols order.</summary>
    Private Sub Load_Meds()
        Med_GridView.Rows.Clear()
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' Rows arrive in pill-number order, which becomes the grid's starting order.
            SQL.Cmd.CommandText = "SELECT * FROM MEDS WHERE IDNO = @IDNO ORDER BY PILL_NO"
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader()
                Dim Fields As New Dictionary(Of String, Integer)
                For F As Integer = 0 To SQL.Rdr.FieldCount - 1
                    ' Reader columns are keyed by their upper-case names. A Meds_Cols name matches
                    ' only if it is itself upper case.
                    Fields(SQL.Rdr.GetName(F).ToUpper) = F
                Next
                While SQL.Rdr.Read()
                    ' The bound Meds_Cols.Count gives Count + 1 elements, and the last one is the
                    ' status cell at Loc_Status.
                    Dim Row(Meds_Cols.Count) As Object
                    For I As Integer = 0 To Meds_Cols.Count - 1
                        ' The grid's RXNAME column is read from the MEDS field NAME. A missing
                        ' Colname looks up "", which matches no field.
                        Dim Name As String = If(Meds_Cols(I).Colname = "RXNAME", "NAME", If(Meds_Cols(I).Colname, ""))
                        If Fields.ContainsKey(Name) Then
                            Dim V As Object = SQL.Rdr(Fields(Name))
                            ' Dates become yyyy-MM-dd text. Every other value becomes its string,
                            ' so a database null becomes "".
                            Row(I) = If(TypeOf V Is Date, Format(V, "yyyy-MM-dd"), V.ToString)
                        Else
                            ' For a field MEDS does not have, icon columns (View_Name starting
                            ' "IS_") get No_Icon and other columns get "".
                            Row(I) = If(Meds_Cols(I).View_Name.StartsWith("IS_"), No_Icon, "")
                        End If
                    Next
                    ' Loaded rows carry an empty status, unlike rows marked "New" or "Edit".
                    Row(Loc_Status) = ""
                    Med_GridView.Rows.Add(Row)
                End While
                SQL.Rdr.Close()
            Catch ex As Exception
                ' On a read error, the rows already added stay in the grid.
                MsgBox("Error reading the medications" & vbCrLf & ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        ' The visibility filter runs after every load, so held, ended or non-blister rows are
        ' hidden at once.
        Set_Meds_Visibility()
    End Sub

    Public Sub Save_Patient()
        ' The suspension state is passed as "Y" or "N", the same form that Load reads from
        ' P.SUSPEND.
        Save_Patient_DB(If(Suspended, "Y", "N"))
        Updates_Made = False
    End Sub

    ''' <summary>OK needs a change and a first and last name; Delete Med a selected medication.</summary>
    Public Sub Set_buttons()
        ' All three tests are evaluated every time. Names made only of spaces count as empty.
        OK_Button.Enabled = Updates_Made And LastNameTextBox.Text.Trim.Length > 0 And FirstNameTextBox.Text.Trim.Length > 0
        Del_Med_Button.Enabled = Med_GridView.SelectedRows.Count > 0
        ' A patient not yet saved has no calendar date to modify.
        Modify_CalDate.Enabled = Action <> "New"
    End Sub

    ''' <summary>The selected medication in the medication screen; its changes go back into the row.</summary>
    Public Sub Edit_Med_Button_Click(sender As Object, e As EventArgs)
        If Med_GridView.SelectedRows.Count = 0 Then Exit Sub
        Med_Action = "Edit"
        If DrugInfo.ShowDialog() = DialogResult.OK Then
            ' The pill number is read from the selected row's text. "12" gives 12, and non-numeric
            ' text gives 0.
            Dim Row As Object() = Return_Row_From_DrugInfo(CInt(Val(Med_GridView.SelectedRows(0).Cells(Loc_Pill_No).Value)))
            ' Only as many cells as both the returned row and the grid have are copied, so neither
            ' index can run past its end.
            For I As Integer = 0 To Math.Min(Row.Length, Med_GridView.Columns.Count) - 1
                Med_GridView.SelectedRows(0).Cells(I).Value = Row(I)
            Next
            Updates_Made = True
            Set_buttons()
        End If
    End Sub

    ''' <summary>
    ''' A photo file picked for the patient: shown (fitted to the photo box) and stored at once in
    ''' PATIENT_PHOTOS as hex text of its PNG, as the photo's removal (Clear Picture) is.
    ''' </summary>
    Public Sub Picture_Choose(sender As Object, e As EventArgs)
        Dim Dlg As New OpenFileDialog
        Dlg.Filter = "Images|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
        If Dlg.ShowDialog() = DialogResult.OK Then
            ' The picked image is resized to the photo box before it is shown and stored.
            Dim Img As Image = ResizeImage(Image.FromFile(Dlg.FileName), PictureBox1.Size)
            ' If no configured facility matches Fac_ID, a fresh random GUID is used. When several
            ' match, the last one wins.
            Dim Facility_GUID As String = Guid.NewGuid().ToString()
            For Each F As Facility_Struc In Config.Common.Facilities
                If F.Facility_ID.Trim.ToUpper = Fac_ID.Text.Trim.ToUpper Then Facility_GUID = F.Facility_GUID
            Next
            Using Ms As New IO.MemoryStream
                Img.Save(Ms, Imaging.ImageFormat.Png)
                ' Each byte becomes two hex digits with the hyphens removed. For example, bytes 10
                ' and 255 give "0AFF". The photo box changes only when the save reports success.
                If Common.Save_Patient_Photo(BitConverter.ToString(Ms.ToArray).Replace("-", ""), IDNO, Facility_GUID) Then PictureBox1.Image = Img
            End Using
        End If
        Dlg.Dispose()
    End Sub

End Class
