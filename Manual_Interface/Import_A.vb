''' <summary>
''' A Windows Forms dialog where the user picks an import mode and a source file, then opens
''' Import_Dialog modally. The mode radio buttons all share one handler, which writes a matching set
''' of six flags into the public Import_Parms field. Choosing a file fills Import_File.Text, and
''' that text decides whether OK is enabled. In CSV mode, OK first rewrites the chosen CSV into a
''' "^^"-delimited file and points Import_File.Text at it before showing Import_Dialog. The help
''' icons and the rules toggle only show text or resize the form, and nearly every handler resets
''' the auto-logoff timer.
''' </summary>
Public Class Import_A

    ''' <summary>
    ''' Six import switches, always assigned together as one set by Imp_Incremental_CheckedChanged,
    ''' so each mode is one fixed combination of flags.
    ''' </summary>
    Public Structure Import_Parameters
        Dim New_Patient_Create As Boolean
        Dim Existing_Patient_Info_Replace As Boolean
        Dim Lonely_Patient_Delete As Boolean
        Dim Existing_Meds_Replace As Boolean
        Dim New_Meds_Insert As Boolean
        Dim Lonely_Meds_Delete As Boolean
    End Structure
    ''' <summary>
    ''' Public so other code can read the chosen mode; only the radio-button handler in this form
    ''' writes it.
    ''' </summary>
    Public Import_Parms As Import_Parameters
    ''' <summary>
    ''' The patient search key (first name, last name, birth date), reset and refilled for each CSV
    ''' row.
    ''' </summary>
    Private F_line As Common.Non_SQL.F_Line_Struc
    ''' <summary>
    ''' Turns each CSV row into one "^^"-delimited line in a fixed temporary file and returns False
    ''' on the first row with fewer than 10 fields. Rows before that row are still written, but
    ''' Import_File.Text is left unchanged. An empty input file yields an empty output file and
    ''' True.
    ''' </summary>
    Public Function Convert_CSV_to_ExportFormat() As Boolean
        Dim CSV_File As System.IO.StreamReader = New System.IO.StreamReader(Me.Import_File.Text)
        ' The same file name is reused on every run, and the False argument overwrites it rather
        ' than appending.
        Dim tmp_File As String = Global.Common.SQL_Cls.DataDir & "\" & "IMPORT_CSV" & ".DAT"
        Dim CSV_Line_array() As String
        Dim CSV_Line_String As String
        Dim CSV_Line_Index As Integer
        Dim CSV_Separator As String = "^^"
        Dim Output_File As System.IO.StreamWriter
        Dim Result As Boolean = True

        Output_File = New System.IO.StreamWriter(tmp_File, False)

        While Not CSV_File.EndOfStream
            ' Splits on the three characters quote-comma-quote, so fields must be fully quoted.
            ' For example, "JOHN","SMITH",... gives 10 parts, where the first is "JOHN with a
            ' leading quote and the last keeps its trailing quote; a blank line gives one part and
            ' stops the conversion.
            CSV_Line_array = Split(CSV_File.ReadLine, """,""")
            If CSV_Line_array.Length >= 10 Then
                For CSV_Line_Index = 0 To CSV_Line_array.Length - 1
                    ' Strips every quote, including the leftover leading and trailing ones, and
                    ' upper-cases the field, so the search and the output both see upper-case
                    ' text.
                    CSV_Line_array(CSV_Line_Index) = CSV_Line_array(CSV_Line_Index).Replace("""", "").ToUpper
                Next
                ' Column 0 is the first name and column 1 is the last name; only these and the
                ' birth date are used to find an existing patient.
                F_line = Cmn_NonSQL.Reset_F_Line()
                F_line.LastName = CSV_Line_array(1)
                F_line.FirstName = CSV_Line_array(0)
                F_line.BirthDate = CSV_Line_array(2)
                ' A result of -1 means no match, and only then is a fresh IDNO requested. A
                ' matched patient keeps its existing IDNO in the output line.
                Dim PatIdno As Integer = Common.Search_Patient_Info(New Common.Non_SQL.Patient_Info_Struc, F_line, Config.Common.Interface_Name, Config.Common.Languages).IDNO
                If PatIdno = -1 Then
                    PatIdno = Common.Get_Next_IDNO()
                End If
                ' Output order starts with first name, last name, an empty initial, birth date and
                ' IDNO; every other slot stays empty unless a CSV column is placed in it below.
                CSV_Line_String = CSV_Line_array(0).ToString & CSV_Separator
                CSV_Line_String += CSV_Line_array(1).ToString & CSV_Separator
                CSV_Line_String += CSV_Separator '   '<!-- Patient Initial -->
                CSV_Line_String += CSV_Line_array(2).ToString & CSV_Separator
                CSV_Line_String += PatIdno.ToString & CSV_Separator
                CSV_Line_String += CSV_Separator '<!-- Notes -->
                CSV_Line_String += CSV_Separator '<!-- Patient Other Indentifiers -->
                CSV_Line_String += CSV_Separator '<!-- Patient Other Indentifiers Source -->
                CSV_Line_String += CSV_Separator '<!-- Patient Level -->
                CSV_Line_String += CSV_Separator '<!-- Patient Coordinator -->
                CSV_Line_String += CSV_Separator '<!-- Patient Coordinator Phone -->
                CSV_Line_String += CSV_Separator '<!-- Patient Phone -->
                CSV_Line_String += CSV_Separator '<!-- Physician Name -->
                CSV_Line_String += CSV_Separator '<!-- Physician Phone -->
                CSV_Line_String += CSV_Separator '<!-- Patient Coordinator Key -->
                CSV_Line_String += CSV_Separator '<!-- Patient Coordinator Source -->
                CSV_Line_String += CSV_Separator '<!-- Physician Key -->
                CSV_Line_String += CSV_Separator '<!-- Physician Source -->
                CSV_Line_String += CSV_Separator '<!-- Patient GUID -->
                CSV_Line_String += CSV_Separator '<!-- Payors -->
                CSV_Line_String += CSV_Separator '<!-- Patient Providers -->
                CSV_Line_String += CSV_Separator '<!-- Patient Diagnosis -->
                CSV_Line_String += CSV_Separator '<!-- Patient Therapy Oracle ID -->
                CSV_Line_String += CSV_Separator '<!-- Patient Oracle ID -->
                CSV_Line_String += CSV_Separator '<!-- Patient Therapy Notes -->
                CSV_Line_String += CSV_Separator '<!-- Therapy Status Notes -->
                CSV_Line_String += CSV_Separator '<!-- Patient Status -->
                CSV_Line_String += CSV_Separator '<!-- Oracle create Date /Time ( yyyyMMddHHmmss) -->
                ' CSV column 3 goes in the slot right after the creation-date placeholder.
                CSV_Line_String += CSV_Line_array(3).ToString & CSV_Separator
                CSV_Line_String += CSV_Separator '<!-- Patient Phone -->
                CSV_Line_String += CSV_Line_array(4).ToString & CSV_Separator '   '<!-- Patient Cell -->
                ' Columns 5 and 6 are joined with one space, e.g. "MARY" and "JONES" become "MARY
                ' JONES".
                CSV_Line_String += CSV_Line_array(5).ToString & " " & CSV_Line_array(6).ToString & CSV_Separator '<!-- Coordinator Name -->
                CSV_Line_String += CSV_Separator '<!-- Coordinator TimeZone -->
                CSV_Line_String += CSV_Separator '   '<!-- Patient TimeCode -->
                CSV_Line_String += CSV_Separator '   '<!-- Patient Substitution -->
                ' Columns 8 and 9 are joined the same way, and column 7 is placed two slots later,
                ' after the empty title slot.
                CSV_Line_String += CSV_Line_array(8).ToString & " " & CSV_Line_array(9).ToString & CSV_Separator '<!-- Physician Name --> Last , First
                CSV_Line_String += CSV_Separator '<!-- Physician Title -->
                CSV_Line_String += CSV_Line_array(7).ToString & CSV_Separator '<!-- Physician Phone -->
                CSV_Line_String += CSV_Separator '<!-- Last Existing Med In Database -->
                CSV_Line_String += CSV_Separator '<!-- Physician Source -->
                ' Every written line ends with a trailing separator, because each field appends
                ' its own "^^".
                Output_File.WriteLine(CSV_Line_String)
            Else
                Result = False
                Exit While
            End If
        End While
        ' Both streams are closed before the path is swapped, so the temporary file is complete
        ' and released before Import_Dialog can open it.
        Output_File.Close()
        Output_File.Dispose()
        CSV_File.Close()
        CSV_File.Dispose()
        ' Changing the text fires TextChanged. In CSV mode that keeps OK enabled for the new path.
        If Result = True Then
            Me.Import_File.Text = tmp_File
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The form is closed before the conversion runs, but the rest of this handler still runs, so
    ''' the conversion and the modal Import_Dialog follow on. A failed conversion shows a message
    ''' and opens no import.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
        ' Both branches open the same Import_Dialog; only CSV mode converts the file first, so
        ' Import_File.Text then holds the temporary file rather than the user's CSV.
        If Imp_CSV.Checked Then
            If Convert_CSV_to_ExportFormat() = False Then
                MsgBox("CSV File not in a Valid Format, Import Aborted")
                Exit Sub
            End If
            Import_Dialog.ShowDialog()
        Else
            Import_Dialog.ShowDialog()
        End If
    End Sub 'Handles OK_Button.Click


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub 'Handles Cancel_Button.Click

    ''' <summary>
    ''' Help icons like this one only show a description of one mode; they do not change any flag.
    ''' </summary>
    Private Sub PictureBox24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Incremental_QM.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        MsgBox("This import will replace the existing information, both Patient and Meds and add any patient that is not in the current Database", MsgBoxStyle.Information)
    End Sub 'Handles Incremental_QM.Click

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refresh_Only_QM.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        MsgBox("This import will only replace the Medication information and Add new Patients.  It will not update the Patient personal info", MsgBoxStyle.Information)
    End Sub 'Handles Refresh_Only_QM.Click

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Synchro_QM.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        MsgBox("This import will remove all the current Database info and replace it with the import file information", MsgBoxStyle.Information)
    End Sub 'Handles Synchro_QM.Click

    ''' <summary>
    ''' The file filter follows the current mode, but the suggested file name is the export pattern
    ''' in both modes.
    ''' </summary>
    Private Sub Select_Import_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_Import_File.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        If Imp_CSV.Checked Then
            OpenFileDialog1.Filter = "CSV Files |*.dat;*.txt;*.CSV"
        Else
            OpenFileDialog1.Filter = "EXPORT Files|EXPORT ZENTAZA*.dat"
        End If
        OpenFileDialog1.FileName = "EXPORT ZENTAZA*.dat"
        OpenFileDialog1.InitialDirectory = Global.Common.SQL_Cls.DataDir
        OpenFileDialog1.Title = "Select an Export File...."
        OpenFileDialog1.Multiselect = False
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Import_File.Text = OpenFileDialog1.FileName.ToString
        End If
    End Sub 'Handles Select_Import_File.Click

    ''' <summary>
    ''' OK is enabled only when the path is not blank. Outside CSV mode, the path must also contain
    ''' "EXPORT ZENTAZA", and this check is case-sensitive. Switching mode does not re-run this
    ''' check; it runs only when the text changes.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Import_File.TextChanged
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        If Me.Import_File.Text.Trim.Length > 0 Then
            If Imp_CSV.Checked Then
                Me.OK_Button.Enabled = True
            Else

                If Me.Import_File.Text.Contains("EXPORT ZENTAZA") Then
                    Me.OK_Button.Enabled = True
                Else
                    Me.OK_Button.Enabled = False
                End If
            End If
        Else
            Me.OK_Button.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing the path fires TextChanged, which keeps OK disabled until a file is chosen.
    ''' </summary>
    Private Sub Import_A_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.Imp_Standard.Checked = True
        Me.OK_Button.Enabled = False
        Me.Import_File.Text = ""
        Common.DoEvents()
    End Sub

    ''' <summary>
    ''' One handler for all five mode buttons. The If chain is tested in a fixed order, and the
    ''' first checked button sets all six flags. It also runs for the button being unchecked, but it
    ''' reads the current state, so the result is the same. Standard sets every flag except
    ''' Lonely_Patient_Delete; Synchro sets all six; CSV uses the same set as
    ''' Imp_Std_wo_Patient_Refresh.
    ''' </summary>
    Private Sub Imp_Incremental_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imp_Synchro.CheckedChanged, Imp_Std_wo_Patient_Refresh.CheckedChanged, Imp_Standard.CheckedChanged, Imp_Refresh_Meds.CheckedChanged, Imp_CSV.CheckedChanged
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        If Imp_Standard.Checked Then
            Import_Parms.Existing_Patient_Info_Replace = True
            Import_Parms.Lonely_Patient_Delete = False
            Import_Parms.New_Patient_Create = True
            Import_Parms.Existing_Meds_Replace = True
            Import_Parms.New_Meds_Insert = True
            Import_Parms.Lonely_Meds_Delete = True
        ElseIf Imp_Std_wo_Patient_Refresh.Checked Then
            Import_Parms.Existing_Patient_Info_Replace = False
            Import_Parms.Lonely_Patient_Delete = False
            Import_Parms.New_Patient_Create = True
            Import_Parms.Existing_Meds_Replace = True
            Import_Parms.New_Meds_Insert = True
            Import_Parms.Lonely_Meds_Delete = True
        ElseIf Imp_Synchro.Checked Then
            Import_Parms.Existing_Patient_Info_Replace = True
            Import_Parms.Lonely_Patient_Delete = True
            Import_Parms.New_Patient_Create = True
            Import_Parms.Existing_Meds_Replace = True
            Import_Parms.New_Meds_Insert = True
            Import_Parms.Lonely_Meds_Delete = True
        ElseIf Imp_Refresh_Meds.Checked Then
            Import_Parms.Existing_Patient_Info_Replace = False
            Import_Parms.Lonely_Patient_Delete = False
            Import_Parms.New_Patient_Create = False
            Import_Parms.Existing_Meds_Replace = True
            Import_Parms.New_Meds_Insert = True
            Import_Parms.Lonely_Meds_Delete = True
        ElseIf Imp_CSV.Checked Then
            Import_Parms.Existing_Patient_Info_Replace = False
            Import_Parms.Lonely_Patient_Delete = False
            Import_Parms.New_Patient_Create = True
            Import_Parms.Existing_Meds_Replace = True
            Import_Parms.New_Meds_Insert = True
            Import_Parms.Lonely_Meds_Delete = True
        End If
    End Sub

    Private Sub PictureBox1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        MsgBox("This import will not change any of the Patient information.  It will simply refresh Med information", MsgBoxStyle.Information)
    End Sub 'Handles PictureBox1.Click

    ''' <summary>
    ''' Shows or hides the rules picture by switching the form width between 935 and 530 while
    ''' keeping its height, and updates the button caption to match.
    ''' </summary>
    Private Sub Import_Rules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Import_Rules.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        If Picture_Rules.Visible = False Then
            Picture_Rules.Visible = True
            Dim new_size As New Drawing.Size()
            new_size.Width = 935
            new_size.Height = Me.Height
            Me.Size = new_size
            Import_Rules.Text = "Hide Import Rules"
        Else
            Picture_Rules.Visible = False
            Dim new_size As New Drawing.Size()
            new_size.Width = 530
            new_size.Height = Me.Height
            Me.Size = new_size
            Import_Rules.Text = "Show Import Rules"
        End If
    End Sub

    ''' <summary>
    ''' Describes the CSV mode; the column layout it needs is the one that
    ''' Convert_CSV_to_ExportFormat reads.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        Zentaza.Main_Module.Reset_Auto_Logoff_Timer()
        MsgBox("This import will work like a Standard Import but Data will come from a CSV File in a Very Specific format.  Please refer to Zentaza doc for the Format to use", MsgBoxStyle.Information)
    End Sub


End Class
