' Shows the BAA agreement in a dialog, lets the user accept and e-sign it, and sends that
' acceptance to a server through a Thread_BAA worker. If the license already records acceptance,
' the dialog instead shows who accepted and offers a printable copy. Load picks one of two layouts
' from License.BAA_Accepted. The checkbox, the sign-in text boxes and the scroll events all feed
' Set_Buttons, which decides whether OK is enabled. OK starts the send, and the worker's
' BAA_Success event then saves the acceptance, reloads License and closes the dialog, or falls
' back to offering only Cancel.
Imports Common
Imports Zentaza.Common
Imports System.Windows.Forms.Form
Imports System.Management
Imports System.IO
Imports System.Runtime.InteropServices
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.ServiceProcess
Imports System.Text.RegularExpressions


Public Class BAA

    ''' <summary>
    ''' Declared WithEvents so that Wait_BAA_Server_Response starts receiving BAA_Success once
    ''' OK_Button_Click assigns a new instance.
    ''' </summary>
    Dim WithEvents Thr_BAA As Thread_BAA
    ''' <summary>
    ''' Set once when sending and reused by Save_BAA, so the stored record carries the same
    ''' timestamp as the transmitted payload.
    ''' </summary>
    Dim Sign_Time As String = ""
    ''' <summary>
    ''' Win32 scroll-bar selector for the vertical bar, passed to both user32 calls.
    ''' </summary>
    Private Const SBS_VERT As Integer = 1
    Private scrollMin As Integer = 0
    Private scrollMax As Integer = 0
    ''' <summary>
    ''' Highest vertical scroll position the user has reached in the agreement text; Set_Buttons
    ''' requires it to exceed 3700 before Submit is enabled.
    ''' </summary>
    Private Max_USer_Scroll As Integer = 0

    Public Declare Function GetScrollRange Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByRef lpMinPos As Integer, ByRef lpMaxPos As Integer) As Boolean
    Public Declare Function GetScrollPos Lib "user32.dll" (ByVal hWnd As Integer, ByVal nBar As Integer) As Integer

    ''' <summary>
    ''' Lets the worker's result be replayed on the UI thread through Invoke, since form controls
    ''' may only be touched there.
    ''' </summary>
    Public Delegate Sub SetText_CallBack(ByVal REsult As Boolean)
    ''' <summary>
    ''' UI-thread twin of the two message branches in Wait_BAA_Server_Response: true closes with OK,
    ''' false leaves only Cancel available.
    ''' </summary>
    Private Sub SetText(Result As Boolean)
        If Result = True Then
            MsgBox("BAA Agreement successfully sent !", MsgBoxStyle.Information)
            DialogResult = DialogResult.OK
            Close()
        Else
            MsgBox("Could not send the BAA Agreement to the Zentaza Server" & vbCrLf & vbCrLf & "Please print this Agreement, sign it and fax it to the Zentaza Office at 1-800-555-0199" & vbCrLf & "After Zentaza receives the signed agreement, we will contact you to activate your software", , "BAA Agreement")
            OK_Button.Visible = False
            Cancel_Button.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' May be raised off the UI thread, hence the InvokeRequired checks. On success the acceptance
    ''' is saved and License is re-read before closing, so the caller sees the updated acceptance
    ''' state.
    ''' </summary>
    Public Sub Wait_BAA_Server_Response(Result As Boolean) Handles Thr_BAA.BAA_Success
        If Result = True Then
            Common.Save_BAA(Environment.UserName, Me.E_SIGN_FirstName.Text, Me.E_SIGN_LastNAme.Text, Me.E_SIGN_eMail.Text, Sign_Time)
            License = Common.Get_Current_License(Machine_GUID)
            If Me.InvokeRequired Then
                Dim del As New SetText_CallBack(AddressOf SetText)
                Me.Invoke(del, New Object() {True})
            Else
                MsgBox("BAA Agreement successfully sent !", MsgBoxStyle.Information)
                DialogResult = DialogResult.OK
                Close()
            End If
        Else
            ' Only the in-memory flag is cleared here; nothing is saved on failure.
            License.BAA_Accepted = False
            If Me.InvokeRequired Then
                Dim del As New SetText_CallBack(AddressOf SetText)
                Me.Invoke(del, New Object() {False})
            Else
                MsgBox("Could not send the BAA Agreement to the Zentaza Server" & vbCrLf & vbCrLf & "Please print this Agreement, sign it and fax it to the Zentaza Office at 1-800-555-0199" & vbCrLf & "After Zentaza receives the signed agreement, we will contact you to activate your software", , "BAA Agreement")
                OK_Button.Visible = False
                Cancel_Button.Visible = True
            End If
        End If
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' CheckBox1 is visible only in the not-yet-accepted layout, so this test separates a real
        ' submission from simply closing a view of an accepted agreement.
        If CheckBox1.Visible Then
            '*****************************
            'Sends the accepted BAA Info to the Zentaza Server
            '*****************************
            Thr_BAA = New Thread_BAA
            OK_Button.Text = "Sending ..."
            Sign_Time = Format(Now(), "yyyy-MM-dd HH:mm:ss")
            Cancel_Button.Enabled = False
            ' Payload is five pipe-separated fields: Windows user, first name, last name, e-mail
            ' and Sign_Time. A field containing "|" would shift the fields that follow it.
            Thr_BAA.Xmit_BAA(Environment.UserName & "|" & E_SIGN_FirstName.Text & "|" & E_SIGN_LastNAme.Text & "|" & E_SIGN_eMail.Text & "|" & Sign_Time)
        Else     'We are looking at an already approved BAA
                DialogResult = DialogResult.OK
                Close()
            End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub BAA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        PictureBox1.Image = Common.Get_App_Logo("")
        ' An empty or blank path means no agreement file was found, and the box keeps its designer
        ' content.
        Dim Agreement_File As String = Common.Get_Agreement_Version("BAA", "F", "", "")
        If Agreement_File.Trim.Length > 0 Then RichTextBox1.LoadFile(Agreement_File)
        ' Restarts reading progress on every load, so the user must scroll through the text again
        ' each time the dialog opens.
        Max_USer_Scroll = 0
        If License.BAA_Accepted Then
            OK_Button.Text = "OK"
            CheckBox1.Checked = True
            CheckBox1.Visible = False
            Accepted_By_Lbl.Visible = True
            Accepted_By.Text = License.BAA_Accepted_By
            Accepted_By.Visible = True
            License_Accepted.Visible = True
            e_Sign_lbl.Visible = False
            E_SIGN_FirstName.Visible = False
            E_SIGN_LastNAme.Visible = False
            E_SIGN_eMail.Visible = False
            Cancel_Button.Visible = False
            Label3.Visible = False
            Label4.Visible = False
            Label5.Visible = False
        Else
            OK_Button.Text = "Submit"
            CheckBox1.Checked = False
            CheckBox1.Visible = True
            e_Sign_lbl.Visible = True
            E_SIGN_FirstName.Visible = True
            E_SIGN_LastNAme.Visible = True
            E_SIGN_eMail.Visible = True
            Cancel_Button.Visible = True
            Label3.Visible = True
            Label4.Visible = True
            Label5.Visible = True
            Accepted_By_Lbl.Visible = False
            Accepted_By.Visible = False
            Accepted_By.Text = ""
            License_Accepted.Visible = False
            Cancel_Button.Visible = True
        End If
        ' user32 is only called when not running under Mono; the range is read into scrollMin and
        ' scrollMax.
        If Type.GetType("Mono.Runtime") Is Nothing Then GetScrollRange(RichTextBox1.Handle, SBS_VERT, scrollMin, scrollMax)
        Set_Buttons()
    End Sub

    Public Sub Set_Buttons()
        Errors.Text = ""
        ' VB gives And higher precedence than Or, so this reads as (all five checks) Or already
        ' accepted. An accepted license therefore enables OK regardless of the checks.
        If CheckBox1.Checked And Me.E_SIGN_FirstName.Text.Trim.Length >= 3 And Me.E_SIGN_LastNAme.Text.Trim.Length >= 3 And Regex.IsMatch(E_SIGN_eMail.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") And Max_USer_Scroll > 3700 Or License.BAA_Accepted Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
            ' The checks run in a fixed order and only the first one that fails is shown, so
            ' fixing one field can reveal the next message.
            If CheckBox1.Checked = False Then
                Errors.Text = "Please check the 'I accept' checkbox"
            ElseIf E_SIGN_FirstName.Text.Trim.Length < 3 Then
                Errors.Text = "Pharmacist FirstName Required"
            ElseIf E_SIGN_LastNAme.Text.Trim.Length < 3 Then
                Errors.Text = "Pharmacist LastName Required"
            ElseIf Not Regex.IsMatch(E_SIGN_eMail.Text, "\b[A-Za-z0-9._%+-]+@[A-Za-z0-9.-]+\.[A-Za-z]{2,}\b") Then
                Errors.Text = "Valid Pharmacist eMAil Required"
            ElseIf Max_USer_Scroll < 3700 Then
                Errors.Text = "Please read the entire agreement"
            End If
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Set_Buttons()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles E_SIGN_FirstName.TextChanged, E_SIGN_eMail.TextChanged, E_SIGN_LastNAme.TextChanged
        Set_Buttons()
    End Sub

    Private Sub RichTextBox1_Leave(sender As Object, e As EventArgs) Handles RichTextBox1.Leave, RichTextBox1.VScroll
        ' Keeps the highest position reached, so scrolling back up never undoes reading progress.
        ' Mono has no user32: there the same position is read from how far the first line has
        ' scrolled up (pixels), and the rule stays.
        Max_USer_Scroll = Math.Max(Max_USer_Scroll, If(Type.GetType("Mono.Runtime") Is Nothing, BAA.GetScrollPos(RichTextBox1.Handle, SBS_VERT), -RichTextBox1.GetPositionFromCharIndex(0).Y))
        Set_Buttons()
    End Sub

    Private Sub Print_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Accepted_By is visible only in the accepted layout, which selects the filled-in PDF path
        ' over the plain RTF agreement.
        If Accepted_By.Visible Then
            Dim Agreement_File_NoSig As String = Common.Get_Agreement_Version("BAA", "F", "e", ".pdf")
            Dim Agreement_File As String = Common.Get_Agreement_Version("BAA", "F", "Signed_e", ".pdf")
            ' An existing signed copy is reused as-is, so the stamped PDF is generated only once.
            If My.Computer.FileSystem.FileExists(Agreement_File) Then
            Else
                If Not My.Computer.FileSystem.FileExists(Agreement_File_NoSig) Then
                    MsgBox("Can't find agreement file to Print, please call Zentaza-USA support")
                    Exit Sub
                End If
                Dim PdfReader As PdfReader = New PdfReader(Agreement_File_NoSig)
                ' Every imported page is placed on a new page sized like page 1.
                Dim pageSize As Rectangle = PdfReader.GetPageSizeWithRotation(1)
                Dim document As Document = New Document(pageSize)
                Dim fileStream As New FileStream(Agreement_File, FileMode.Create, FileAccess.Write)
                Dim writer As PdfWriter = PdfWriter.GetInstance(document, fileStream)

                ' Open the document for writing
                document.Open()
                Dim cb1 As PdfContentByte = writer.DirectContent
                Dim cb2 As PdfContentByte = writer.DirectContent

                ' Set the font, font's size 
                Dim bf As BaseFont = BaseFont.CreateFont(BaseFont.COURIER_BOLD, BaseFont.CP1252, False)

                'import the whole contents of old file into the new one
                Dim lc As Integer = PdfReader.NumberOfPages
                Dim page As PdfImportedPage = Nothing
                For c As Integer = 1 To lc
                    ' Start a new page
                    document.NewPage()

                    page = writer.GetImportedPage(PdfReader, c)
                    ' Each source page is stamped unscaled at the origin of its new page.
                    cb2.AddTemplate(page, 0, 0)
                Next c

                ' String to write  1st page
                cb1.SetFontAndSize(bf, 12)
                ' Start writing text
                cb1.BeginText()
                Dim chunkstring As String = Config.Common.Pharm_Name.Trim
                ' PDF coordinates are in points measured from the lower-left corner, so these
                ' fixed positions only match one agreement layout.
                cb1.ShowTextAligned(PdfContentByte.ALIGN_LEFT, chunkstring, 123, 174, 0)
                cb1.EndText()
                cb1.BeginText()
                chunkstring = Config.Common.Pharm_Adr1.Trim
                If Config.Common.Pharm_Adr2.Trim.Length > 0 Then
                    chunkstring &= ", " & Config.Common.Pharm_Adr2
                End If
                ' Keeps only the first two characters of the state. For example, address "12 Main
                ' St" with no second line, city "Springfield", state "IL" and zip "62701" yields
                ' "12 Main St, Springfield, IL  62701". A state shorter than two characters makes
                ' Substring throw.
                chunkstring &= ", " & Config.Common.Pharm_City & ", " & Config.Common.Pharm_State.Substring(0, 2) & "  " & Config.Common.Pharm_Zip
                chunkstring = chunkstring.Trim
                cb1.ShowTextAligned(PdfContentByte.ALIGN_LEFT, chunkstring, 118, 149, 0)
                cb1.EndText()
                cb1.BeginText()
                chunkstring = Accepted_By.Text
                cb1.ShowTextAligned(PdfContentByte.ALIGN_LEFT, chunkstring, 185, 98, 0)
                cb1.EndText()
                cb1.BeginText()
                ' Uses the acceptance time kept on License, not Sign_Time, because this branch
                ' runs for agreements that were accepted earlier.
                chunkstring = Format(License.BAA_Accepted_Time, "MM/dd/yyyy")
                cb1.ShowTextAligned(PdfContentByte.ALIGN_LEFT, chunkstring, 445, 98, 0)
                cb1.EndText()
                cb1.AddTemplate(page, 0, 0)
                ' Close the document after writing
                document.Close()

                ' Close the file
                fileStream.Close()
                writer.Close()
                PdfReader.Close()
            End If

            Dim printProcess As New Process()
            printProcess.StartInfo.FileName = Agreement_File
            printProcess.StartInfo.Arguments = ""
            printProcess.StartInfo.RedirectStandardOutput = False
            ' Shell execution hands the path to whatever program is associated with its extension;
            ' CreateNoWindow has no effect in this mode.
            printProcess.StartInfo.UseShellExecute = True
            printProcess.StartInfo.CreateNoWindow = True
            Try
                printProcess.Start()
            Catch ex As Exception
                MsgBox("Error Starting Acrobat Reader. ")
            End Try
        Else
            ' Unaccepted agreements are opened from the RTF files in the data directory instead of
            ' from a generated PDF.
            Dim Agreement_File = My.Computer.FileSystem.GetFiles(SQL_Cls.DataDir, FileIO.SearchOption.SearchTopLevelOnly, "BAA Agreement*.rtf")
            Dim LastFile As String = ""
            For i As Integer = 0 To Agreement_File.Count - 1
                ' String comparison on the upper-cased full paths keeps the lexically greatest
                ' match. With versioned names, that is the one whose suffix sorts last.
                If Agreement_File(i).ToString.Trim.ToUpper > LastFile Then
                    LastFile = Agreement_File(i).ToString.Trim.ToUpper
                End If
            Next
            ' An empty LastFile means no file matched the pattern.
            If LastFile.Trim.Length > 0 Then
                Dim printProcess As New Process()

                printProcess.StartInfo.FileName = LastFile
                printProcess.StartInfo.Arguments = ""
                printProcess.StartInfo.RedirectStandardOutput = False
                printProcess.StartInfo.UseShellExecute = True
                printProcess.StartInfo.CreateNoWindow = True
                Try
                    printProcess.Start()
                Catch ex As Exception
                    MsgBox("Error Starting Acrobat Reader. ")
                End Try
            Else
                MsgBox("Agreement not found!")
            End If
        End If

    End Sub
End Class
