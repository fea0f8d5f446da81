' Edits facility and prescriber records held in Config.Common.Facilities and
' Config.Common.Prescribers from Form1's controls, and handles the end of an asynchronous mail
' send. Facility edits are copied from the form into the list entry that matches the selected
' Fac_ID. The visibility of the eMAR, schedule and ACC path controls follows the checkboxes, and
' removing the last facility resets the form. The prescriber handlers use a Presc_FullName index
' directly as a list index, so the combo and the list must stay in the same order. Handlers are
' detached with Remove_Prescribers_Handlers before the code changes controls, and the
' Prescribers_Info_Changed and Facility_Info_Changed flags mark edits.
Imports System.Data.SqlClient
Imports Zentaza.Common.Non_SQL
Imports System.Net.Mail
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports Zentaza.Common.SQL_Tables
Imports Zentaza.Common.SQL
Imports System.Data.SQLite

Partial Module Main_Module

    ''' <summary>
    ''' Held at module level so that Async_Message_Completed can dispose the message or its
    ''' attachments after the asynchronous send finishes.
    ''' </summary>
    Private message As MailMessage
    ''' <summary>
    ''' Declared without a type, so it holds an Object. The prescriber handlers here set it to True
    ''' after any add, edit or removal.
    ''' </summary>
    Public Prescribers_Info_Changed

    ''' <summary>
    ''' Runs on edits to the facility controls. It first sets the visibility of the eMAR controls
    ''' from the checkboxes, then copies every facility field from the form into each entry whose
    ''' Facility_ID equals the selected Fac_ID.
    ''' </summary>
    Private Sub Facility_Name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Form1.Facility_eMAR.Checked Then
            ' An eMAR facility needs exactly one vendor. When none is ticked, Zentaza is the
            ' default. Handlers are detached around the change so setting the check does not
            ' re-enter the facility handlers halfway through this update.
            If Form1.Zentaza_eMAR.Checked = False And Form1.ChartMeds_eMAR.Checked = False And Form1.QuickMAR_eMAR.Checked = False And Form1.ACC_eMAR.Checked = False And Form1.Cerner_eMAR.Checked = False And Form1.AccuFlow_eMAR.Checked = False Then
                Remove_Facility_Handlers()
                Form1.Zentaza_eMAR.Checked = True
                Add_Facility_Handlers()
            End If

            ' The 2D option and vendor group show for any eMAR facility. The schedule, hours and
            ' LTC code controls also need both 2D and the Zentaza vendor.
            Form1.Fac_eMAR_2D.Visible = True
            Form1.GB_eMAR_Cie.Visible = True
            If Form1.Fac_eMAR_2D.Checked And Form1.Zentaza_eMAR.Checked Then
                Form1.Fac_Sched_GB.Visible = True
                Form1.Fac_EMAR_HOA_GB.Visible = True
                Form1.Label124.Visible = True
                Form1.LTC_Code.Visible = True
                Form1.Fac_Guid_CB_Btn.Visible = True
                Form1.eMail_LTC_Guid_Btn.Visible = True

                Form1.Video_2D_eMAR.Visible = True

            Else


                Form1.Fac_Sched_GB.Visible = False
                Form1.Fac_EMAR_HOA_GB.Visible = False
                Form1.Label124.Visible = False
                Form1.LTC_Code.Visible = False
                Form1.Fac_Guid_CB_Btn.Visible = False
                Form1.eMail_LTC_Guid_Btn.Visible = False

                Form1.Video_2D_eMAR.Visible = False

            End If
            ' The Profile, Treatment and Patient Info options are offered only with the Zentaza
            ' vendor. Unticking them for other vendors stops hidden checkboxes from being saved as
            ' True below.
            If Form1.Zentaza_eMAR.Checked Then
                Form1.Facility_eMAR_Profile.Visible = True
                Form1.Facility_eMAR_Treatment.Visible = True
                Form1.Facility_eMAR_Patient_Info.Visible = True
            Else
                Form1.Facility_eMAR_Profile.Visible = False
                Form1.Facility_eMAR_Treatment.Visible = False
                Form1.Facility_eMAR_Patient_Info.Visible = False

                Form1.Facility_eMAR_Profile.Checked = False
                Form1.Facility_eMAR_Treatment.Checked = False
                Form1.Facility_eMAR_Patient_Info.Checked = False

            End If
        Else
            ' Turning eMAR off hides every eMAR control and unticks all options and vendors. The
            ' vendor code computed below is therefore empty.
            Form1.Fac_Sched_GB.Visible = False
            Form1.GB_eMAR_Cie.Visible = False
            Form1.Facility_eMAR_Profile.Visible = False
            Form1.Facility_eMAR_Treatment.Visible = False
            Form1.Facility_eMAR_Patient_Info.Visible = False
            Form1.Fac_eMAR_2D.Visible = False

            Form1.Facility_eMAR_Profile.Checked = False
            Form1.Facility_eMAR_Treatment.Checked = False
            Form1.Facility_eMAR_Patient_Info.Checked = False
            Form1.Fac_eMAR_2D.Checked = False
            Form1.Zentaza_eMAR.Checked = False
            Form1.ChartMeds_eMAR.Checked = False
            Form1.QuickMAR_eMAR.Checked = False
            Form1.AccuFlow_eMAR.Checked = False
            Form1.Cerner_eMAR.Checked = False
            Form1.ACC_eMAR.Checked = False
        End If

        Dim Facility As Facility_Struc
        ' The loop does not stop at the first match, so every entry with the selected ID receives
        ' the form values.
        For DL_Ndx As Integer = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities.Item(DL_Ndx).Facility_ID = Form1.Fac_ID.SelectedItem Then
                Facility = Config.Common.Facilities.Item(DL_Ndx)
                Facility.Facility_name = Form1.Facility_Name.Text
                Facility.Facility_Adr1 = Form1.Facility_Adr1.Text
                Facility.Facility_Adr2 = Form1.Facility_Adr2.Text
                Facility.Facility_City = Form1.Facility_City.Text
                Facility.Facility_Phone = Form1.Facility_Phone.Text
                Facility.Facility_State = Form1.Facility_State.Text
                Facility.Facility_Zip = Form1.Facility_Zip.Text


                ' The vendor code starts empty with the ACC path controls hidden. The ElseIf chain
                ' takes the first ticked vendor in the order Zentaza D, ChartMeds C, QuickMAR Q,
                ' Cerner R, AccuFlow V, ACC A. For example, with only ACC ticked the code is "A"
                ' and the path controls show the stored path.
                Facility.Facility_eMAR_Cie = ""
                Form1.ACC_PAth_Lbl.Visible = False
                Form1.ACC_Path.Visible = False
                Form1.ACC_Path.Text = ""
                Form1.ACC_Path_Choose.Visible = False
                Form1.ACC_Path_Clear.Visible = False
                If Form1.Zentaza_eMAR.Checked Then
                    Facility.Facility_eMAR_Cie = "D"
                ElseIf Form1.ChartMeds_eMAR.Checked Then
                    Facility.Facility_eMAR_Cie = "C"
                ElseIf Form1.QuickMAR_eMAR.Checked Then
                    Facility.Facility_eMAR_Cie = "Q"
                ElseIf Form1.Cerner_eMAR.Checked Then
                    Facility.Facility_eMAR_Cie = "R"
                ElseIf Form1.AccuFlow_eMAR.Checked Then
                    Facility.Facility_eMAR_Cie = "V"
                ElseIf Form1.ACC_eMAR.Checked Then
                    Facility.Facility_eMAR_Cie = "A"
                    Form1.ACC_PAth_Lbl.Visible = True
                    Form1.ACC_Path.Visible = True
                    Form1.ACC_Path_Choose.Visible = True
                    Form1.ACC_Path_Clear.Visible = True
                    Form1.ACC_Path.Text = Facility.Facility_eMAR_ACC_Path
                End If
                Facility.Facility_eMAR_Profile = Form1.Facility_eMAR_Profile.Checked
                Facility.Facility_eMAR_Treatment = Form1.Facility_eMAR_Treatment.Checked
                Facility.Facility_eMAR_Patient_Info = Form1.Facility_eMAR_Patient_Info.Checked
                Facility.Facility_eMAR_2D = Form1.Fac_eMAR_2D.Checked
                Facility.Facility_Smart_Card = Form1.SmartCard.Checked

                ' The standard date format is stored as -1, with the combo reset to its first
                ' entry and locked. Otherwise the combo index is stored, for example 2 for the
                ' third format.
                If Form1.Fac_Date_Format_Std.Checked Then
                    Facility.Facility_Date_Format = -1
                    Form1.Fac_Date_Format.SelectedIndex = 0
                    Form1.Fac_Date_Format.Enabled = False
                Else
                    Facility.Facility_Date_Format = Form1.Fac_Date_Format.SelectedIndex
                    Form1.Fac_Date_Format.Enabled = True
                End If


                ' When a combo has no selection, the stored intake, custom set or config value is
                ' left as it was.
                If Form1.Facility_Intake_Times.SelectedItem IsNot Nothing Then
                    Facility.Facility_Intake = Form1.Facility_Intake_Times.SelectedItem.ToString
                End If
                If Form1.Facility_Custom_Set.SelectedItem IsNot Nothing Then
                    Facility.Facility_Custom_Set = Form1.Facility_Custom_Set.SelectedItem.ToString
                End If
                If Form1.Facility_Cfg.SelectedItem IsNot Nothing Then
                    Facility.Facility_Config = Form1.Facility_Cfg.SelectedItem.ToString
                End If
                ' And binds tighter than Or. Schedules and hours are therefore shown when 2D is on
                ' with vendor D, or whenever the smart card option is ticked, whatever the vendor.
                If Facility.Facility_eMAR_2D And Facility.Facility_eMAR_Cie = "D" Or Facility.Facility_Smart_Card = True Then



                    ' The stored schedule is passed in so the schedule group shows this facility's
                    ' values.
                    Show_Facility_Schedules(Facility.Facility_Schedule)

                    ' Hours are stored as 24-hour "HH:mm" text; for example, 8:30 PM becomes
                    ' "20:30".
                    Facility.eMAR_AM_HOA = Format(Form1.eMAR_AM_HOA.Value, "HH:mm")
                    Facility.eMAR_PM_HOA = Format(Form1.eMAR_PM_HOA.Value, "HH:mm")
                    Facility.eMAR_SP_HOA = Format(Form1.eMAR_SP_HOA.Value, "HH:mm")
                    Facility.eMAR_HS_HOA = Format(Form1.eMAR_HS_HOA.Value, "HH:mm")

                    Form1.Fac_Sched_GB.Visible = True
                    Form1.Fac_EMAR_HOA_GB.Visible = True
                Else

                    Form1.Fac_Sched_GB.Visible = False
                    Form1.Fac_EMAR_HOA_GB.Visible = False
                End If

                ' Set for any matching facility, whether or not a field value actually differs.
                Facility_Info_Changed = True

                ' The edited value replaces the old entry at the same index, so the order of the
                ' list is kept.
                Config.Common.Facilities.RemoveAt(DL_Ndx)
                Config.Common.Facilities.Insert(DL_Ndx, Facility)

            End If
        Next


    End Sub

    ''' <summary>
    ''' Copies the LTC code so it can be pasted elsewhere. A clipboard failure, such as the
    ''' clipboard being held by another process, is shown in a message instead of raised.
    ''' </summary>
    Private Sub Facility_Emar_Clipboard_Click(sender As Object, e As EventArgs)
        Try
            Clipboard.Clear()
            Clipboard.SetText(Form1.LTC_Code.Text)
            MsgBox("Copied to Clipboard")
        Catch ex As Exception
            MsgBox("Could not copy to Clipboard")
        End Try
    End Sub


    ''' <summary>
    ''' Switches the facility editing controls on or off together. Setting Fac_Settings_GB switches
    ''' every control inside that group at once.
    ''' </summary>
    Public Sub Enable_Facility_Fields(Enable As Boolean)
        Form1.Facility_Name.Enabled = Enable
        Form1.Facility_Adr1.Enabled = Enable
        Form1.Facility_Adr2.Enabled = Enable
        Form1.Facility_City.Enabled = Enable
        Form1.Facility_State.Enabled = Enable
        Form1.Facility_Zip.Enabled = Enable
        Form1.Facility_Phone.Enabled = Enable
        Form1.Facility_eMAR.Enabled = Enable
        Form1.Fac_Date_Format_Std.Enabled = Enable
        Form1.Fac_Settings_GB.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Removes the first list entry whose ID equals the selected Fac_ID, then removes that
    ''' facility's combo item.
    ''' </summary>
    Private Sub Facility_Remove_Btn_Click(sender As Object, e As EventArgs)

        For DL_Ndx As Integer = 0 To Config.Common.Facilities.Count - 1
            If Config.Common.Facilities.Item(DL_Ndx).Facility_ID = Form1.Fac_ID.SelectedItem Then
                Config.Common.Facilities.RemoveAt(DL_Ndx)
                Exit For
            End If
        Next
        If Form1.Fac_ID.Items.Count > 0 Then
            Form1.Fac_ID.Items.RemoveAt(Form1.Fac_ID.SelectedIndex)
        End If


        ' Selecting the last remaining item moves the editor to another facility. With none left,
        ' the fields are cleared, reset to the standard choices and locked, and the Remove button
        ' is disabled.
        If Form1.Fac_ID.Items.Count > 0 Then
            Form1.Fac_ID.SelectedIndex = Form1.Fac_ID.Items.Count - 1
            Enable_Facility_Fields(True)
        Else


            Form1.Facility_Remove_Btn.Enabled = False
            Enable_Facility_Fields(False)

            Form1.Facility_Adr1.Text = ""
            Form1.Facility_Adr2.Text = ""
            Form1.Facility_City.Text = ""
            Form1.Facility_Name.Text = ""
            Form1.Facility_Phone.Text = ""
            Form1.Facility_State.Text = ""
            Form1.Facility_Zip.Text = ""
            Form1.Facility_Intake_Times.SelectedItem = "-- Standard --"
            Form1.Facility_Custom_Set.SelectedItem = "-- Standard --"
            Form1.Facility_Cfg.SelectedItem = "-- Standard --"
            Form1.Fac_Date_Format_Std.Checked = True
            Form1.Fac_Date_Format.SelectedIndex = 0
            Form1.Fac_Date_Format.Enabled = False
            Form1.Facility_eMAR.Checked = False
            Form1.Facility_eMAR_Profile.Checked = False
            Form1.Facility_eMAR_Treatment.Checked = False
            Form1.Facility_eMAR_Patient_Info.Checked = False
            Form1.Fac_eMAR_2D.Checked = False

        End If

    End Sub


    ''' <summary>
    ''' Loads the selected prescriber into the edit fields and the preview label. The combo index is
    ''' used directly as the index into Config.Common.Prescribers.
    ''' </summary>
    Public Sub Presc_Fullname_SelectedIndexChanged(sender As Object, e As EventArgs)

        Dim Prescribers_Item As Integer = Form1.Presc_FullName.SelectedIndex
        ' Under Mono, Items.RemoveAt of the selected entry (Prescribers_TextChanged) raises this
        ' with no selection; Windows raises nothing there.
        If Prescribers_Item = -1 Then Exit Sub
        Dim Prescribers_Struc As Prescribers_Struc
        Dim Name As Prescriber_Info_Struc

        Prescribers_Struc = Config.Common.Prescribers.Item(Prescribers_Item)


        Form1.Presc_ID.Text = Prescribers_Struc.Presc_ID.ToString
        Form1.Presc_Title.SelectedIndex = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_Title
        Form1.Presc_FN.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_FirstName
        Form1.Presc_LN.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_LastName
        Form1.Presc_Adr1.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_Adr1
        Form1.Presc_Adr2.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_Adr2
        Form1.Presc_City.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_City
        ' An empty state selects the first entry. A stored state that matches no item can leave
        ' SelectedIndex at -1, and the next check also moves that to the first entry.
        If Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_State = "" Then
            Form1.Presc_St.SelectedIndex = 0
        Else
            Form1.Presc_St.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_State
        End If
        If Form1.Presc_St.SelectedIndex = -1 Then
            Form1.Presc_St.SelectedIndex = 0
        End If
        Form1.Presc_Zip.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_Zip
        Form1.Presc_Phone.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_Phone
        Form1.Presc_Fax.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_Fax
        Form1.Presc_eMail.Text = Config.Common.Prescribers.Item(Prescribers_Item).Prescriber_eMail

        ' Builds the preview name. A first name of exactly two space-separated words is split into
        ' a first name and a middle initial: "John paul" gives "John" and "P", and "John " gives
        ' "John" with no initial. Three words, such as "Mary Ann Lee", stay whole as the first
        ' name.
        Name.Prescriber_LastName = Form1.Presc_LN.Text
        Name.Prescriber_MI = ""
        Dim Name_Split = Split(Form1.Presc_FN.Text, " ")
        If Name_Split.Length = 2 Then
            If Name_Split(1).Trim.Length > 0 Then

                Name.Prescriber_FirstName = Name_Split(0)
                Name.Prescriber_MI = Name_Split(1).Substring(0, 1).ToUpper
            Else
                Name.Prescriber_FirstName = Name_Split(0)
            End If
        Else
            Name.Prescriber_FirstName = Form1.Presc_FN.Text
        End If
        Name.Prescriber_Title = Form1.Presc_Title.SelectedIndex
        ' Format_Prescriber renders the name in the style chosen in Presc_View_Format.
        Form1.Presc_View_Lbl.Text = Cmn_NonSQL.Format_Prescriber(Name, Form1.Presc_View_Format.SelectedIndex)



    End Sub


    ''' <summary>
    ''' Adds a blank prescriber whose ID is one more than the largest existing ID. For example, IDs
    ''' 3, 7 and 5 give 8, and an empty list gives 1.
    ''' </summary>
    Private Sub Prescriber_NewBtn_Click(sender As Object, e As EventArgs)

        ' Detached so that adding and selecting the new entry does not run Prescribers_TextChanged
        ' on a half-built record.
        Remove_Prescribers_Handlers()
        Dim ID As Integer = 0
        For Prescribers_Ndx As Integer = 0 To Config.Common.Prescribers.Count - 1
            ID = Math.Max(Config.Common.Prescribers.Item(Prescribers_Ndx).Presc_ID, ID)
        Next
        ID = ID + 1

        Enable_Prescriber_Fields(True)

        Dim Prescribers_Struc As Prescribers_Struc

        Prescribers_Struc.Presc_ID = ID
        Prescribers_Struc.Prescriber_Adr1 = ""
        Prescribers_Struc.Prescriber_Adr2 = ""
        Prescribers_Struc.Prescriber_City = ""
        Prescribers_Struc.Prescriber_eMail = ""
        Prescribers_Struc.Prescriber_Fax = ""
        Prescribers_Struc.Prescriber_FirstName = ""
        Prescribers_Struc.Prescriber_LastName = ""
        Prescribers_Struc.Prescriber_Phone = ""
        Prescribers_Struc.Prescriber_State = ""
        Prescribers_Struc.Prescriber_Title = 0
        Prescribers_Struc.Prescriber_Zip = ""

        ' Sort reorders the list by the structure's own comparison. The combo gets the ID text as
        ' a placeholder name, and the search below selects that item so the blank record is
        ' loaded.
        Config.Common.Prescribers.Add(Prescribers_Struc)
        Config.Common.Prescribers.Sort()

        Form1.Presc_FullName.Items.Add(ID.ToString)
        Dim Found As Boolean = False
        For Prescribers_Ndx As Integer = 0 To Form1.Presc_FullName.Items.Count - 1
            If Form1.Presc_FullName.Items(Prescribers_Ndx) = ID.ToString Then
                Form1.Presc_FullName.SelectedIndex = Prescribers_Ndx
                Found = True
                Exit For
            End If

        Next
        ' Handlers are reattached here only when the new entry was not found in the combo. When it
        ' was, selecting it above went through Config_Changed, which reattached them.
        If Not Found Then
            Add_Prescribers_Handlers()
        End If


        ' The name combo and the New button stay disabled until Prescribers_TextChanged sees both
        ' a first and a last name filled in.
        Prescribers_Info_Changed = True
        Form1.Presc_RmvBtn.Enabled = True
        Form1.Presc_FullName.Enabled = False
        Form1.Presc_NewBtn.Enabled = False

    End Sub

    ''' <summary>
    ''' On any change to a field, writes the edit fields back into the selected prescriber, then
    ''' refreshes the combo name and the preview.
    ''' </summary>
    Private Sub Prescribers_TextChanged(sender As Object, e As EventArgs)

        Dim Prescribers_Idx As Integer = Form1.Presc_FullName.SelectedIndex
        If Prescribers_Idx >= 0 Then

            Remove_Prescribers_Handlers()
            Dim Prescribers_Struc As Prescribers_Struc

            Prescribers_Struc.Prescriber_Title = Form1.Presc_Title.SelectedIndex
            Prescribers_Struc.Prescriber_Adr1 = Form1.Presc_Adr1.Text
            Prescribers_Struc.Prescriber_Adr2 = Form1.Presc_Adr2.Text
            Prescribers_Struc.Prescriber_City = Form1.Presc_City.Text
            Prescribers_Struc.Prescriber_eMail = Form1.Presc_eMail.Text
            Prescribers_Struc.Prescriber_Fax = Form1.Presc_Fax.Text
            Prescribers_Struc.Prescriber_FirstName = Form1.Presc_FN.Text
            Prescribers_Struc.Prescriber_LastName = Form1.Presc_LN.Text
            Prescribers_Struc.Prescriber_Phone = Form1.Presc_Phone.Text
            Prescribers_Struc.Prescriber_State = Form1.Presc_St.Text
            Prescribers_Struc.Prescriber_Zip = Form1.Presc_Zip.Text
            ' The ID is read back from Presc_ID, where the selection handler placed it, so editing
            ' the other fields never changes it.
            Prescribers_Struc.Presc_ID = CInt(Form1.Presc_ID.Text)

            Config.Common.Prescribers.RemoveAt(Prescribers_Idx)
            Config.Common.Prescribers.Insert(Prescribers_Idx, Prescribers_Struc)

            ' The name combo and the New button are blocked while either name part is blank, so
            ' the user cannot leave a prescriber without a full name.
            If Form1.Presc_FN.Text.Trim.Length = 0 Or Form1.Presc_LN.Text.Trim.Length = 0 Then
                Form1.Presc_FullName.Enabled = False
                Form1.Presc_NewBtn.Enabled = False
                Form1.Presc_FullName.Enabled = False
            Else
                Form1.Presc_FullName.Enabled = True
                Form1.Presc_NewBtn.Enabled = True
                Form1.Presc_FullName.Enabled = True
            End If


            ' The combo shows "Last, First"; for example, last name Lee and first name Ann give
            ' "Lee, Ann". When this differs from the current text, the list is re-sorted and the
            ' old combo item is replaced by one appended at the end and selected.
            Dim NewName As String = Config.Common.Prescribers.Item(Prescribers_Idx).Prescriber_LastName & ", " & Config.Common.Prescribers.Item(Prescribers_Idx).Prescriber_FirstName

            If NewName <> Form1.Presc_FullName.Text Then

                Config.Common.Prescribers.Sort()
                Form1.Presc_FullName.Items.RemoveAt(Prescribers_Idx)
                Form1.Presc_FullName.SelectedIndex = Form1.Presc_FullName.Items.Add(NewName)
                Set_Buttons()
            Else
                ' Within this method, only this branch reattaches the handlers.
                Add_Prescribers_Handlers()
            End If
            ' Uses the same two-word split as the selection handler, except that a blank second
            ' word keeps the whole typed text as the first name.
            Dim Name As Prescriber_Info_Struc

            Name.Prescriber_LastName = Form1.Presc_LN.Text
            Name.Prescriber_MI = ""
            Dim Name_Split = Split(Form1.Presc_FN.Text, " ")
            If Name_Split.Length = 2 Then
                If Name_Split(1).Trim.Length > 0 Then

                    Name.Prescriber_FirstName = Name_Split(0)
                    Name.Prescriber_MI = Name_Split(1).Substring(0, 1).ToUpper
                Else
                    Name.Prescriber_FirstName = Form1.Presc_FN.Text
                End If
            Else
                Name.Prescriber_FirstName = Form1.Presc_FN.Text

            End If
            Name.Prescriber_Title = Form1.Presc_Title.SelectedIndex
            Form1.Presc_View_Lbl.Text = Cmn_NonSQL.Format_Prescriber(Name, Form1.Presc_View_Format.SelectedIndex)

            Prescribers_Info_Changed = True
        End If
    End Sub

    ''' <summary>
    ''' Switches the Remove button and the prescriber edit fields together. Callers set Presc_Title,
    ''' Presc_FullName and Presc_NewBtn separately.
    ''' </summary>
    Public Sub Enable_Prescriber_Fields(Enable As Boolean)

        Form1.Presc_RmvBtn.Enabled = Enable
        Form1.Presc_FN.Enabled = Enable
        Form1.Presc_LN.Enabled = Enable
        Form1.Presc_Adr1.Enabled = Enable
        Form1.Presc_Adr2.Enabled = Enable
        Form1.Presc_City.Enabled = Enable
        Form1.Presc_St.Enabled = Enable
        Form1.Presc_Zip.Enabled = Enable
        Form1.Presc_Phone.Enabled = Enable
        Form1.Presc_Fax.Enabled = Enable
        Form1.Presc_eMail.Enabled = Enable

    End Sub

    ''' <summary>
    ''' Deletes the selected prescriber from both the list and the combo at the same index, keeping
    ''' the two aligned, then clears the edit fields.
    ''' </summary>
    Private Sub Prescriber_Remove_Btn_Click(sender As Object, e As EventArgs)

        Remove_Prescribers_Handlers()

        Dim Prescribers_Ndx As Integer = Form1.Presc_FullName.SelectedIndex
        Config.Common.Prescribers.RemoveAt(Prescribers_Ndx)
        Form1.Presc_FullName.Items.RemoveAt(Prescribers_Ndx)
        Form1.Presc_Title.SelectedIndex = 0
        Form1.Presc_FN.Text = ""
        Form1.Presc_LN.Text = ""
        Form1.Presc_Adr1.Text = ""
        Form1.Presc_Adr2.Text = ""
        Form1.Presc_City.Text = ""
        Form1.Presc_St.Text = ""
        Form1.Presc_Zip.Text = ""
        Form1.Presc_Phone.Text = ""
        Form1.Presc_Fax.Text = ""
        Form1.Presc_eMail.Text = ""

        Enable_Prescriber_Fields(True)
        Prescribers_Info_Changed = True
        ' The previous entry is selected: removing index 3 selects index 2. Removing index 0 from
        ' three entries selects the new index 0. Removing the only entry clears the selection and
        ' disables the fields and the Remove button.
        If Prescribers_Ndx = 0 Then
            If Form1.Presc_FullName.Items.Count = 0 Then
                Form1.Presc_FullName.SelectedIndex = -1
                Form1.Presc_RmvBtn.Enabled = False
                Enable_Prescriber_Fields(False)

            Else
                Form1.Presc_FullName.SelectedIndex = 0
            End If
        Else
            Form1.Presc_FullName.SelectedIndex = Prescribers_Ndx - 1
        End If
        Form1.Presc_FullName.Enabled = True
        Form1.Presc_NewBtn.Enabled = True
    End Sub

    ''' <summary>
    ''' Completion callback for the asynchronous send of message. On an error, the reason is shown
    ''' with advice to copy the text to the clipboard, and the whole message is disposed.
    ''' </summary>
    Public Sub Async_Message_Completed(ByVal Sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        If Not e.Error Is Nothing Then

            MsgBox("Error Sending info to Zentaza : " & e.Error.Message & vbNewLine & vbNewLine & "Please copy to ClipBoard and send email to support@vendor.example")
            message.Dispose()

        Else
            ' Attachments are disposed after a successful send, which releases their streams.
            message.Attachments.Dispose()

        End If
        ' Re-enabled after both outcomes, so another send can be tried.
        Form1.eMail_LTC_Guid_Btn.Enabled = True

    End Sub
End Module
