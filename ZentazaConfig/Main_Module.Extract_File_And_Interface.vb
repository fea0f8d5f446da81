' Lets the user choose which pharmacy interface a configuration uses and where its extract data
' comes from, keeping all state in Form1's controls. The browse routine starts from the folder
' already in ExtractFileName. For each interface name it knows, it asks for a folder and stores
' that folder with a fixed file name or wildcard pattern. For any other name it opens an ordinary
' file dialog and stores the chosen file. The leave check rejects literal paths that do not exist,
' and a change of interface refreshes the compatibility label, the TCPIP tab and the buttons.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Module Main_Module

#Region "Forms Management"

    ''' <summary>
    ''' Splits the current ExtractFileName text into a folder and a file name to seed the dialogs,
    ''' then sets the text from whichever dialog the chosen interface uses; if either dialog is
    ''' cancelled the text is left as it was.
    ''' </summary>
    Public Sub ExtractFileDialog_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Temp_String As String = ""

        With Form1.OpenFileDialog1
            ' One filter entry covers all four extensions, so the dialog lists csv, txt, dat and
            ' drg files together.
            .Filter = "Zentaza Data Files | *.csv;*.txt;*.dat;*.drg"
            ' With CheckFileExists set, the file dialog cannot return a path to a missing file, so
            ' the fallback branch always stores an existing file.
            .CheckFileExists = True
            .CheckPathExists = True
            .Title = "Choose Interface File..."
            .AddExtension = True
        End With

        Dim temp_path As String = Form1.ExtractFileName.Text

        '  Strip off the filename to bring up the proper directory
        While Not temp_path.EndsWith("\") And temp_path.Length > 0
            ' Each character moved off the end is prepended, so Temp_String builds up the file
            ' name in its original order; for "D:\Data\orders.csv" the loop ends with Temp_String
            ' "orders.csv" and temp_path "D:\Data\". If the text has no backslash, temp_path
            ' empties and Temp_String holds the whole text.
            Temp_String = temp_path.Substring(temp_path.Length - 1, 1) & Temp_String
            temp_path = temp_path.Substring(0, temp_path.Length - 1)
        End While

        ' TrimEnd removes every trailing backslash, so "D:\Data\" becomes "D:\Data".
        temp_path = temp_path.TrimEnd("\"c)  '  Strips off ending backslash (\) if it exists

        '  Check if path exists, if not open to C drive
        If My.Computer.FileSystem.DirectoryExists(temp_path) = False Then
            ' Covers both a folder that no longer exists and an empty temp_path left by a text
            ' with no backslash.
            temp_path = "C:"
        End If

        ' After the fallback above, temp_path is either an existing folder or "C:", so the Else
        ' below runs only when "C:" itself fails the check.
        If My.Computer.FileSystem.DirectoryExists(temp_path) Then
            Form1.OpenFileDialog1.InitialDirectory = temp_path
            Form1.OpenFileDialog1.RestoreDirectory = True
            ' The bare file name is preset only when the full text names an existing file;
            ' otherwise the name is cleared so no stale name shows in the dialog.
            If My.Computer.FileSystem.FileExists(Form1.ExtractFileName.Text) Then
                Form1.OpenFileDialog1.FileName = Temp_String
            Else
                Form1.OpenFileDialog1.FileName = ""
            End If
        Else
            Form1.OpenFileDialog1.InitialDirectory = "C:"
        End If

        ' For each interface named below, the folder browser, not the file dialog, is what gets
        ' shown, and the stored value is the chosen folder plus that interface's file name or
        ' pattern. Names are matched exactly against the combo's Text, so spelling and case must
        ' agree with the list entries.
        If Form1.interface_name.Text = "Pharmaserv" Then
            Form1.OpenFileDialog1.InitialDirectory = temp_path
            Form1.OpenFileDialog1.FileName = temp_path & "\pacmed_order_*"
            MsgBox("Pharmaserv interface always uses same filename.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' For example, choosing "D:\Orders" stores "D:\Orders\pacmed_order*.dat"; because
                ' it contains "*", ExtractFileName_Leave will not test it for existence.
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\pacmed_order*.dat"
            End If

        ElseIf Form1.interface_name.Text = "Liberty" Then
            Form1.OpenFileDialog1.InitialDirectory = temp_path
            Form1.OpenFileDialog1.FileName = temp_path & "\Zentaza.txt"
            MsgBox("Liberty interface always uses same filename.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Liberty stores a literal file name with no wildcard, so leaving the path box
                ' later checks that Zentaza.txt exists in the chosen folder.
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\Zentaza.txt"
            End If

        ElseIf Form1.interface_name.Text = "SharpRx" Then
            Form1.OpenFileDialog1.InitialDirectory = temp_path
            Form1.OpenFileDialog1.FileName = temp_path & "\*.txt"
            MsgBox("SharpRx filenames change for every run.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.txt"
            End If

        ElseIf Form1.interface_name.Text = "PharmNet" Then
            ' This branch and most of those below leave InitialDirectory as set earlier, either
            ' temp_path or "C:".
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("PharmNet filenames change for every Patient.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.dat"
            End If

        ElseIf Form1.interface_name.Text = "PacMed Generic with NDC" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("PacMed Generic always uses same filename.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.drg"
            End If

        ElseIf Form1.interface_name.Text = "PharmacyRx" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("PharmacyRX filenames change based on Time And Facility.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The pattern matches any name whose extension begins with "20", such as
                ' "ORDERS.2024".
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.20*"
            End If

        ElseIf Form1.interface_name.Text = "RNA" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("RNA filenames change based on Time.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.txt*"
            End If

        ElseIf Form1.interface_name.Text = "RxKey" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("RXKey filenames change based on Time.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\RxKey_Zentaza*.dat"
            End If

        ElseIf Form1.interface_name.Text = "NewLeaf" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("NewLeaf filenames change based on Time.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\NewLeafRx_Zentaza*.dat"
            End If

        ElseIf Form1.interface_name.Text = "Win-Rx" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("Win-RX filenames change based on Time.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\ZENTAZA*.DAT"
            End If

        ElseIf Form1.interface_name.Text = "PioneerRx" Then
            Form1.OpenFileDialog1.InitialDirectory = temp_path
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("PioneerRX filenames change based on Time.  Browse through proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.DAT"
            End If

        ElseIf Form1.interface_name.Text = "QS/1" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("QS1 filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\ZENTAZA*.*"
            End If

        ElseIf Form1.interface_name.Text = "Tag Software" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("Tag filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.csv"
            End If

        ElseIf Form1.interface_name.Text = "Epic" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("Epic filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\Zentaza*.*"
            End If

        ElseIf Form1.interface_name.Text = "Enterprise Rx" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("EnterPrise RX filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\Order*.dat"
            End If

        ElseIf Form1.interface_name.Text = "PDX" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("PDX filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\ZENTAZA*.*"
            End If

        ElseIf Form1.interface_name.Text = "RxGenesys" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*.*"
            MsgBox("RxGenesys filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\ZENTAZA*.*"
            End If

        ElseIf Form1.interface_name.Text = "OpusRx" Then
            Form1.OpenFileDialog1.FileName = temp_path & "\*"
            MsgBox("Opus Rx filenames are Not static.  Simply choose proper Directory And click OK!")
            If Form1.FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.FolderBrowserDialog1.SelectedPath & "\*.txt"
            End If

        Else
            ' Interfaces without a branch above get an ordinary file pick; the file name is
            ' cleared here, so the preset from the bare name above is dropped for this path.
            Form1.OpenFileDialog1.FileName = ""
            If Form1.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                Form1.ExtractFileName.Text = Form1.OpenFileDialog1.FileName
            End If
        End If

    End Sub

    ''' <summary>
    ''' Validates the path box when focus leaves it. Any text containing "*" is accepted unchecked,
    ''' since patterns name files that may not exist yet; a literal path that is missing triggers
    ''' the message and a Load_Config call with Curr_Cfg_No.
    ''' </summary>
    Public Sub ExtractFileName_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' AndAlso means FileExists is only called for literal paths; for example "D:\Data\*.txt"
        ' passes straight through, while "D:\Data\missing.csv" fails.
        If Not (Form1.ExtractFileName.Text.Contains("*")) AndAlso Not My.Computer.FileSystem.FileExists(Form1.ExtractFileName.Text) Then
            MsgBox("File does Not exist.  Action cancelled")
            Load_Config(Curr_Cfg_No)
        End If
    End Sub

    ''' <summary>
    ''' Maps the selected interface to its label text and shows the label, or hides it. It compares
    ''' SelectedItem, not Text, so it follows the list selection.
    ''' </summary>
    Private Sub Set_Compatibility()
        If Form1.interface_name.SelectedItem = "Pharmaserv" Then
            Form1.Compatibility_Text.Text = "Pharmaserv Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "PharmacyRx" Then
            Form1.Compatibility_Text.Text = "PharmacyRx Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "PharmNet" Then
            Form1.Compatibility_Text.Text = "PharmNet Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "Win-Rx" Then
            Form1.Compatibility_Text.Text = "Win-Rx Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "Enterprise Rx" Then
            Form1.Compatibility_Text.Text = "EnterPrise Rx Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "QS/1" Or Form1.interface_name.SelectedItem = "QS/1 HL7" Then
            Form1.Compatibility_Text.Text = "QS/1 Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "PDX" Then
            Form1.Compatibility_Text.Text = "PDX Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "RxGenesys" Then
            Form1.Compatibility_Text.Text = "RxGenesys Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "RNA" Then
            Form1.Compatibility_Text.Text = "RNA Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "INTERX" Then
            Form1.Compatibility_Text.Text = "Interx Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "OpusRx" Then
            Form1.Compatibility_Text.Text = "Opus Rx Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "RxKey" Then
            Form1.Compatibility_Text.Text = "RxKey Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "NewLeaf" Then
            Form1.Compatibility_Text.Text = "NewLeaf Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "QuickSCRIP" Then
            Form1.Compatibility_Text.Text = "QuickSCRIP Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "PioneerRx" Then
            Form1.Compatibility_Text.Text = "PioneerRX Compatible"
            Form1.Compatibility_Text.Visible = True
        ElseIf Form1.interface_name.SelectedItem = "SpeedScript" Then
            Form1.Compatibility_Text.Text = "SpeedScript Compatible"
            Form1.Compatibility_Text.Visible = True
        Else
            ' Also reached when nothing is selected, and for names the browse routine handles but
            ' this list lacks, such as Liberty, SharpRx, Epic, Tag Software and PacMed Generic
            ' with NDC.
            Form1.Compatibility_Text.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Runs the label update first, then shows the TCPIP page in TabControl2 only for Enterprise Rx
    ''' and hides it for every other name, and finally calls Set_Buttons after both updates.
    ''' </summary>
    Private Sub interface_name_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Set_Compatibility()
        ' Matches on Text exactly, so only the "Enterprise Rx" spelling shows the page; the label
        ' for the same entry reads "EnterPrise Rx Compatible".
        If Form1.interface_name.Text = "Enterprise Rx" Then
            Call ShowTabPage(Form1.TCPIP, Form1.TabControl2)
        Else
            Call HideTabPage(Form1.TCPIP, Form1.TabControl2)
        End If

        Set_Buttons()

    End Sub

#End Region

End Module
