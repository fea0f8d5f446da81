''' <summary>
''' Lets the user choose facilities and options, then prints a patient list from the manual
''' interface database. Print_List fills List_Lines from one ordered PATIENT query, filtered by the
''' checked facilities and the two check boxes. It then starts a PrintDocument whose List_PrintPage
''' handler draws lines from List_Pos onward, one page per call. List_Lines and List_Pos are the
''' state the two methods share. The load handler fills and checks the facility list, and the button
''' and list handlers keep the Print button's enabled state in step with the checks.
''' </summary>
Public Class Print_Suspended
    ''' <summary>Prints the patients of the checked facilities to the default printer.</summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click
        Print_List()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>The lines of the list, and the next one to print.</summary>
    Private List_Lines As New List(Of String)
    Private List_Pos As Integer

    ''' <summary>
    ''' The list: name, birth date, ID and facility of each patient of a checked facility ("-- Empty
    ''' Facilities --": no facility; LTC mode: all), suspended ones only when asked, each with its
    ''' comments when asked; sorted by facility and name.
    ''' </summary>
    Public Sub Print_List()
        Dim Facs As New List(Of String)
        Dim All As Boolean = Common.Run_In_LTC_Mode
        For Each I As Integer In FacilityCListBox.CheckedIndices
            Facs.Add(If(I = 0, "", Config.Common.Facilities(I - 1).Facility_ID))
        Next
        List_Lines.Clear()
        Dim SQL As New Global.Common.SQL_Cls.SQL_Connectors(1)
        ' If the connection fails, List_Lines stays empty and only the title page is printed.
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT LASTNAME, FIRSTNAME, BIRTHDATE, PID, FACILITY_ID, SUSPEND, COMMENT FROM PATIENT ORDER BY FACILITY_ID, LASTNAME, FIRSTNAME"
            SQL.Rdr = SQL.Cmd.ExecuteReader
            While SQL.Rdr.Read
                ' The row's FACILITY_ID is trimmed before the match, so a blank ID matches the ""
                ' added for index 0.
                If Not All AndAlso Not Facs.Contains(SQL.Rdr("FACILITY_ID").ToString.Trim) Then Continue While
                If SQL.Rdr("SUSPEND").ToString = "Y" And Not CheckBox1.Checked Then Continue While
                ' The "|" separators split the line into the four columns drawn by List_PrintPage,
                ' and the suspended marker stays inside the facility column.
                List_Lines.Add(SQL.Rdr("LASTNAME").ToString & ", " & SQL.Rdr("FIRSTNAME").ToString & "|" & SQL.Rdr("BIRTHDATE").ToString & "|" &
                               SQL.Rdr("PID").ToString & "|" & SQL.Rdr("FACILITY_ID").ToString & If(SQL.Rdr("SUSPEND").ToString = "Y", " (Suspended)", ""))
                If Include_Comments.Checked AndAlso SQL.Rdr("COMMENT").ToString.Trim.Length > 0 Then
                    ' Comment lines contain no "|", so they print as one field at the first
                    ' column, indented by the four spaces. Replacing CRLF keeps each comment on
                    ' one printed line.
                    List_Lines.Add("    " & SQL.Rdr("COMMENT").ToString.Replace(vbCrLf, " "))
                End If
            End While
            SQL.Rdr.Close()
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        ' List_PrintPage resumes from List_Pos on every page, so it has to restart at 0 before
        ' each print job.
        List_Pos = 0
        Dim Doc As New Printing.PrintDocument With {.DocumentName = "Patient List"}
        AddHandler Doc.PrintPage, AddressOf List_PrintPage
        ' Print raises PrintPage once per page until the handler sets HasMorePages to False.
        Doc.Print()
        Doc.Dispose()
    End Sub

    Private Sub List_PrintPage(sender As Object, ev As Printing.PrintPageEventArgs)
        Dim Title As New Font("Arial", 14, FontStyle.Bold)
        Dim Body As New Font("Arial", 10)
        ' These are the left offsets of name, birth date, ID and facility from the left margin.
        Dim Cols As Single() = {0, 260, 360, 480}
        ' Offsets are hundredths of an inch; under Mono printer text is placed in points (see Print_Support).
        Dim K As Single = If(Type.GetType("Mono.Runtime") Is Nothing, 1, 0.72F)
        Dim X As Single = ev.MarginBounds.Left
        Dim Y As Single = ev.MarginBounds.Top
        ev.Graphics.DrawString("Patient List - " & Format(Now, "yyyy-MM-dd HH:mm"), Title, Brushes.Black, X * K, Y * K)
        ' The title height is doubled to leave a blank gap below the title.
        Y += Title.GetHeight(ev.Graphics) * 2
        ' Y is tracked in unscaled units, and a line is drawn only if it ends above the bottom
        ' margin.
        While List_Pos < List_Lines.Count And Y + Body.GetHeight(ev.Graphics) < ev.MarginBounds.Bottom
            Dim Fields As String() = Split(List_Lines(List_Pos), "|")
            For I As Integer = 0 To Fields.Length - 1
                ev.Graphics.DrawString(Fields(I), Body, Brushes.Black, (X + Cols(I)) * K, Y * K)
            Next
            Y += Body.GetHeight(ev.Graphics)
            List_Pos += 1
        End While
        ev.HasMorePages = List_Pos < List_Lines.Count
        Title.Dispose()
        Body.Dispose()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Print_Suspended_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)

        Me.FacilityCListBox.Items.Clear()

        ' In LTC mode there is one entry, and Print_List ignores it because it then takes all
        ' facilities.
        If Not Common.Run_In_LTC_Mode Then

            FacilityCListBox.Items.Add("-- Empty Facilities --")
            For i As Integer = 0 To Config.Common.Facilities.Count - 1
                Dim s1 As String = ""
                s1 = "ID:" & Config.Common.Facilities(i).Facility_ID & " - Name:" & Config.Common.Facilities(i).Facility_name
                FacilityCListBox.Items.Add(s1)
            Next

        Else

            FacilityCListBox.Items.Add("-- This Facility --")

        End If

        ' All entries start checked, so Print is usable at once.
        For i As Integer = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, True)
        Next

    End Sub

    Private Sub Select_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Select_All.Click

        For i As Integer = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, True)
        Next
        Print.Enabled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        For i As Integer = 0 To FacilityCListBox.Items.Count - 1
            FacilityCListBox.SetItemChecked(i, False)
        Next
        Print.Enabled = False

    End Sub

    ''' <summary>
    ''' Both Click and MouseUp re-check the count so that Print is disabled when nothing is checked.
    ''' </summary>
    Private Sub FacilityCListBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacilityCListBox.Click, FacilityCListBox.MouseUp
        Print.Enabled = If(FacilityCListBox.CheckedIndices.Count > 0, True, False)

    End Sub
    Private Sub FacilityCListBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles FacilityCListBox.KeyPress
        Print.Enabled = If(FacilityCListBox.CheckedIndices.Count > 0, True, False)

    End Sub

End Class
