''' <summary>
''' Shows the license agreement as a modal dialog and, if it has not been accepted yet, collects an
''' electronic signature and sends it through a Thread_EULA object. Submit stays disabled until
''' three things are true: the accept box is checked, the signature has at least four characters,
''' and the furthest vertical scroll reached is above 4200. Every input change goes through
''' Set_Buttons to check this again. The EULA_Success event then either saves the acceptance and
''' reloads License, or shows the fallback instructions, switching to the UI thread when needed. If
''' the agreement was already accepted, the form is read-only and OK simply closes it.
''' </summary>
Public Class EULA
    Private WithEvents Thr_EULA As Thread_EULA
    ''' <summary>
    ''' Set when Submit is clicked and used again when saving, so the stored time matches the time
    ''' that was sent.
    ''' </summary>
    Dim Sign_Time As String = ""
    Declare Function GetScrollRange Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Int32, _
        ByRef lpMinPos As Int32, ByRef lpMaxPos As Int32) As Boolean
    Declare Function GetScrollPos Lib "user32.dll" Alias "GetScrollPos" (ByVal hWnd As Integer, ByVal nBar As Integer) As Integer
    ''' <summary>
    ''' Passed as nBar to both scroll API calls to choose the vertical bar.
    ''' </summary>
    Private Const SBS_VERT As Integer = &H1
    Dim scrollMin As Int32 = 0
    Dim scrollMax As Int32 = 0
    ''' <summary>
    ''' Furthest scroll position seen so far, reset on every load; Set_Buttons compares it with
    ''' 4200.
    ''' </summary>
    Dim Max_USer_Scroll As Int32 = 0
    Delegate Sub SetText_CallBack(ByVal REsult As Boolean)
    ''' <summary>
    ''' Reached through Invoke so the controls are touched on the UI thread. On true the dialog
    ''' closes with OK; on false Submit is hidden and Cancel is shown.
    ''' </summary>
    Private Sub SetText(ByVal Result As Boolean)
        If Result = True Then
            MsgBox("License Agreement successfully sent !", MsgBoxStyle.Information)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("Could not send the License Agreement to the Zentaza Server" & vbCrLf & vbCrLf &
                   "Please print this Agreement, sign it and fax it to the Zentaza Office at 1-800-555-0199" & vbCrLf &
                   "After Zentaza receives the signed agreement, we will contact you to activate your software", MsgBoxStyle.OkOnly, "End-User License Agreement")
            OK_Button.Visible = False
            Cancel_Button.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The handler checks InvokeRequired because the event may be raised away from the UI thread;
    ''' each branch does the same work as SetText.
    ''' </summary>
    Public Sub Wait_EULA_Server_Response(ByVal Result As Boolean) Handles Thr_EULA.EULA_Success  ' Event Handlers
        If Result Then
            ' Saves the same Sign_Time that was sent, then reloads License so the rest of the
            ' program sees the acceptance.
            Common.Save_EULA(Environment.UserName, E_SIGN.Text, Sign_Time)
            License = Common.Get_Current_License(Machine_GUID)
            If Me.InvokeRequired Then
                Dim DoCBk As New SetText_CallBack(AddressOf SetText)
                Me.Invoke(DoCBk, True)
            Else
                MsgBox("License Agreement successfully sent !", MsgBoxStyle.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            ' On failure the acceptance is cleared in memory only; nothing is saved.
            License.EULA_Accepted = False
            If Me.InvokeRequired Then
                Dim DoCBk As New SetText_CallBack(AddressOf SetText)
                Me.Invoke(DoCBk, False)
            Else
                MsgBox("Could not send the License Agreement to the Zentaza Server" & vbCrLf & vbCrLf &
                   "Please print this Agreement, sign it and fax it to the Zentaza Office at 1-800-555-0199" & vbCrLf &
                   "After Zentaza receives the signed agreement, we will contact you to activate your software", MsgBoxStyle.OkOnly, "End-User License Agreement")
                OK_Button.Visible = False
                Cancel_Button.Visible = True
            End If
        End If
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' CheckBox1 is visible only when the agreement is not yet accepted, so its visibility
        ' decides between sending and just closing.
        If CheckBox1.Visible Then
            Thr_EULA = New Thread_EULA
            OK_Button.Text = "Sending ..."
            Sign_Time = Format(Now, "yyyy-MM-dd HH:mm:ss")
            ' Disabled while the request is outstanding so the dialog cannot be cancelled in the
            ' middle of it.
            Cancel_Button.Enabled = False
            ' For example, user "user1" and signature "ABCD" give "user1|ABCD|" followed by the
            ' yyyy-MM-dd HH:mm:ss time.
            Dim req As String = Environment.UserName & "|" & E_SIGN.Text & "|" & Sign_Time
            Thr_EULA.Xmit_EULA(req)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub EULA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True
        PictureBox1.Image = Common.Get_App_Logo("")
        Dim File_Name As String = Common.Get_Agreement_Version("EULA", "F", "", "")
        ' If the lookup returns an empty name, the text box stays blank instead of LoadFile
        ' failing.
        If File_Name.Trim.Length > 0 Then RichTextBox1.LoadFile(File_Name)
        Max_USer_Scroll = 0

        If License.EULA_Accepted Then
            OK_Button.Text = "OK"
            CheckBox1.Checked = True
            CheckBox1.Visible = False
            Accepted_By_Lbl.Visible = True
            Accepted_By.Text = License.EULA_Accepted_By
            Accepted_By.Visible = True
            License_Accepted.Visible = True
            e_Sign_lbl.Visible = False
            E_SIGN.Visible = False
            Cancel_Button.Visible = False
        Else
            OK_Button.Text = "Submit"
            CheckBox1.Checked = False
            CheckBox1.Visible = True
            e_Sign_lbl.Visible = True
            E_SIGN.Visible = True
            Accepted_By_Lbl.Visible = False
            Accepted_By.Visible = False
            Accepted_By.Text = ""
            License_Accepted.Visible = False
            Cancel_Button.Visible = True
        End If
        ' Type.GetType("Mono.Runtime") is non-null only under Mono, where user32.dll is not
        ' available, so the native call runs only on .NET.
        If Type.GetType("Mono.Runtime") Is Nothing Then GetScrollRange(RichTextBox1.Handle, SBS_VERT, scrollMin, scrollMax)

        ' Sets the starting button state and message for whichever branch ran above.
        Set_Buttons()
    End Sub
    Public Sub Set_Buttons()
        Errors.Text = ""
        ' An already accepted license turns OK on no matter what the other three conditions are.
        If (CheckBox1.Checked = True And E_SIGN.Text.Trim.Length >= 4 And Max_USer_Scroll > 4200) Or License.EULA_Accepted Then
            OK_Button.Enabled = True
        Else
            OK_Button.Enabled = False
            ' Only the first unmet condition is reported, in this order: checkbox, signature, then
            ' scrolling.
            If Not CheckBox1.Checked Then
                Errors.Text = "Please check the 'I accept' checkbox"
            ElseIf E_SIGN.Text.Trim.Length < 4 Then
                Errors.Text = "Pharmacist Signature Required"
            ElseIf Max_USer_Scroll < 4200 Then
                Errors.Text = "Please read the entire agreement"
            End If
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Set_Buttons()
    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles E_SIGN.TextChanged
        Set_Buttons()
    End Sub

    Private Sub RichTextBox1_Leave(sender As Object, e As EventArgs) Handles RichTextBox1.Leave, RichTextBox1.VScroll
        ' Keeping the maximum means scrolling back up does not lock Submit again.
        ' Mono has no user32: there the same position is read from how far the first line has
        ' scrolled up (pixels), and the rule stays.
        Max_USer_Scroll = Math.Max(Max_USer_Scroll, If(Type.GetType("Mono.Runtime") Is Nothing, GetScrollPos(RichTextBox1.Handle, SBS_VERT), -RichTextBox1.GetPositionFromCharIndex(0).Y))
        Set_Buttons()
    End Sub

    Private Sub Print_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim File_List As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        File_List = My.Computer.FileSystem.GetFiles(
            SQL_Cls.DataDir, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "EULA Agreement*.rtf")
        Dim File_Name As String = ""
        ' Keeps the greatest uppercased path by string comparison, so "EULA AGREEMENT 2.RTF" beats
        ' "EULA AGREEMENT 1.RTF". Because the start value is empty, any match replaces it.
        For i As Integer = 0 To File_List.Count - 1
            If File_List(i).ToString.Trim.ToUpper > File_Name Then File_Name = File_List(i).ToString.Trim.ToUpper
        Next
        If File_Name.Trim.Length > 0 Then
            Dim proc As New System.Diagnostics.Process
            proc.StartInfo.FileName = File_Name
            proc.StartInfo.Arguments = ""
            proc.StartInfo.RedirectStandardOutput = False
            ' Shell execution opens the file with the application registered for .rtf files
            ' instead of running it directly.
            proc.StartInfo.UseShellExecute = True
            proc.StartInfo.CreateNoWindow = True
            Try
                proc.Start()
            Catch ex As Exception
                MsgBox("Error Starting Acrobat Reader. ")
            End Try
        Else
            MsgBox("Agreement not found!")
        End If
    End Sub
End Class
