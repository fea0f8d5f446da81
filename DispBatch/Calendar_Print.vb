''' <summary>
''' Loads an encrypted, pipe-delimited list of patient due dates into memory and prints it as a
''' calendar. Get_Calendar_Data must run first, because it fills CalFile and the two layout flags
''' that Print_Calendar, a PrintPage handler, reads. Printing walks CalFile from the shared
''' Calendar_Pos index. It prints a date heading whenever the due date advances. When
''' Cal_Facility_Page is set, it also starts a new page with a facility heading whenever the
''' facility changes. Page breaks happen inside one handler call by jumping back to the page header,
''' not through HasMorePages.
''' </summary>
Module Calendar_Print
#Region "Declaration"
    ''' <summary>
    ''' One calendar entry parsed from a data line; every field, Due_Date included, stays raw text
    ''' and is converted only when printing.
    ''' </summary>
    Public Structure Calendar_Print_Struc
        Public Lastname As String
        Public FirstName As String
        Public Due_Date As String
        Public IDNO As String
        Public Facility As String
        Public Comments As String
        Public Other_Info As String
    End Structure

    ''' <summary>
    ''' Due date of the last date heading printed; a heading appears only for a later date, so
    ''' records are expected in ascending date order.
    ''' </summary>
    Private LastDate As Date
    Private DateRead As Date
    Private CalFile As New List(Of Calendar_Print_Struc)
    Private Xpos As Single
    ''' <summary>
    ''' Facility of the last facility group started; Print_Calendar never resets it, so it carries
    ''' over between print runs.
    ''' </summary>
    Private Last_Facility As String
    ''' <summary>
    ''' From the first flag on the data file's first line; when true, a facility column is printed
    ''' beside each name and Other_Info moves right and narrows.
    ''' </summary>
    Private Cal_Facility As Boolean
    ''' <summary>
    ''' From the second flag on the first line; when true, each facility begins on its own page
    ''' under a heading.
    ''' </summary>
    Private Cal_Facility_Page As Boolean

#End Region
#Region "Look for Data"
#Region "Get_Calendar_Data"
    Public Sub Get_Calendar_Data()
        CalFile.Clear()
        ' If the data file is missing, a notice naming it is shown for five seconds while this
        ' thread sleeps, and CalFile stays empty.
        If Not Cmn_NonSQL.File_Exists(DataFile, Config.Common.No_Ping) Then
            Not_Exist_File.Filename.Text = DataFile
            Not_Exist_File.Show()
            Not_Exist_File.Focus()
            Not_Exist_File.Refresh()
            Common.DoEvents()
            Threading.Thread.Sleep(5000)
            Not_Exist_File.Hide()
            Exit Sub
        End If
        Try
            Dim Data As New IO.StreamReader(WorkFile)
            Dim Contents As String = Data.ReadToEnd()
            Contents = Cmn_NonSQL.AES_Decrypt(Contents)
            Dim Lines() As String = Split(Contents, vbNewLine)
            Data.Close()
            Data.Dispose()
            Dim PField() As String = Split(Lines(0), "|")
            Cal_Facility = (PField(0) = "True")
            Cal_Facility_Page = (PField(1) = "True")
            For LineNo = 1 To Lines.Count - 1
                PField = Split(Lines(LineNo), "|")
                ' Lines with fewer than seven fields, such as a trailing blank line, are skipped;
                ' extra fields are ignored.
                If PField.Length >= 7 Then
                    Dim SinglePatient As Calendar_Print_Struc
                    ' File order is last name, first name, comments, due date, facility, ID, other
                    ' info, which differs from the structure's order.
                    SinglePatient.Lastname = PField(0)
                    SinglePatient.FirstName = PField(1)
                    SinglePatient.Comments = PField(2)
                    SinglePatient.Due_Date = PField(3)
                    SinglePatient.Facility = PField(4)
                    SinglePatient.IDNO = PField(5)
                    SinglePatient.Other_Info = PField(6)
                    CalFile.Add(SinglePatient)
                End If
            Next
            Array.Clear(Lines, 0, Lines.Length)
        Catch ex As System.IO.IOException
            Dim trace As New system.Diagnostics.StackTrace(ex, True)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, "", ex.Message, Trace)
        End Try
    End Sub
#End Region

#End Region
    ''' <summary>
    ''' Draws all of CalFile in one PrintPage call, starting at Calendar_Pos, which is read and
    ''' advanced but not reset here.
    ''' </summary>
    Public Sub Print_Calendar(sender As Object, ev As Printing.PrintPageEventArgs)
        Try
            Label_Page_Definition.Clear()
            Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
            Label_Cell_Info_Indiv.Print_Info.Clear()

            Label_Cells_Infos.Clear()
            Label_Cell_Info_Indiv.Page = 1
            Label_Cell_Info_Indiv.Cell_No = 0
            Add_Report_Page()
StartingOverPage:

            ' Fonts are cloned again at each page start because they are disposed before every
            ' jump back here.
            Dim ArialNarrow12Reg_FN = CType(ArialNarrow12Reg.Clone, Font)

            ' HasMorePages stays false; further pages come from the jump back to StartingOverPage
            ' after Add_Report_Page.
            ev.HasMorePages = False
            Dim fnt_large As Font = CType(ArialNarrow16Bold.Clone, Font)
            Print_Information_Soft(ev, "Zentaza Patient Profile Calendar", fnt_large, 280, Margin_Top + 5, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
            Print_Information_Soft(ev, "Page : " & PageNo.ToString, ArialNarrow12Reg_FN, 700, Margin_Top + 5, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)

            Print_Information_Soft(ev, "Date : " & Format(Today, "ddd, MMM dd yyyy"), ArialNarrow12Reg_FN, Margin_Left + 5, Margin_Top + 5, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)

            YPos = Margin_Top + 10 + ev.Graphics.MeasureString("W", fnt_large).Height
            fnt_large.Dispose()

            Dim fnt_small As New Font("Arial Narrow", 12, FontStyle.Bold Or FontStyle.Underline)

            Xpos = Margin_Left + 5
            ' Setting LastDate 5000 days back makes the first record on each page print its date
            ' heading again.
            LastDate = Today.AddDays(-5000)
            Do While Calendar_Pos <= CalFile.Count - 1
                DateRead = Cmn_NonSQL.Return_Date(CalFile(Calendar_Pos).Due_Date, #1/1/2100#)
                ' On a facility change with per-facility paging, a page that already has content
                ' (YPos at least 100) gets YPos forced to 1100, so the check below starts a new
                ' page. Calendar_Pos is not advanced, so the same record is handled again on the
                ' next pass, now matching Last_Facility and taking the Else branch.
                If Not CalFile(Calendar_Pos).Facility = Last_Facility And Cal_Facility_Page Then
                    If YPos >= 100 Then YPos = 1100
                    Last_Facility = CalFile(Calendar_Pos).Facility
                Else
                    ' The facility heading prints only near the page top, i.e. on the pass right
                    ' after a facility break, and it resets LastDate so date headings restart
                    ' under the new facility.
                    If Cal_Facility_Page And YPos < 100 And CalFile(Calendar_Pos).Facility.Trim.Length > 0 Then
                        YPos = YPos + 20
                        Print_Information_Soft(ev, "Facility : " & CalFile(Calendar_Pos).Facility, fnt_small, 350, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                        YPos += ev.Graphics.MeasureString("W", fnt_small).Height
                        LastDate = Today.AddDays(-5000)
                        Last_Facility = CalFile(Calendar_Pos).Facility
                    End If
                    ' Example: records dated Mar 3, Mar 3 and Mar 5 get headings before the first
                    ' and third only.
                    If DateRead > LastDate Then
                        YPos = YPos + 20
                        Print_Information_Soft(ev, Format(DateRead, "dddd, MMM dd yyyy"), fnt_small, Xpos, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                        YPos += ev.Graphics.MeasureString("W", fnt_small).Height
                        LastDate = DateRead
                    End If
                    Print_Information_Soft(ev, CalFile(Calendar_Pos).Lastname & ", " & CalFile(Calendar_Pos).FirstName, ArialNarrow12Reg_FN, Xpos, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                    If CalFile(Calendar_Pos).Facility.Trim.Length > 0 And Cal_Facility Then Print_Information_Soft(ev, "Fac : " & CalFile(Calendar_Pos).Facility, ArialNarrow12Reg_FN, 300, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                    If CalFile(Calendar_Pos).Other_Info.Trim.Length > 0 Then
                        If Cal_Facility = True Then
                            ' Other_Info wraps to 350 wide at x 450 when the facility column
                            ' occupies x 300; otherwise it wraps to 500 wide at x 300.
                            Dim ALines() As String = Split_Lines(CalFile(Calendar_Pos).Other_Info, 350, ev, ArialNarrow12Reg_FN)
                            For LineNo As Integer = 0 To ALines.Length - 1
                                Print_Information_Soft(ev, ALines(LineNo), ArialNarrow12Reg_FN, 450, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                                YPos += ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                            Next
                            ' Stepping back one line leaves YPos on the last wrapped line. So a
                            ' one-line Other_Info shares the name's line, and three lines leave
                            ' YPos two lines lower.
                            YPos -= ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                        Else
                            Dim ALines() As String = Split_Lines(CalFile(Calendar_Pos).Other_Info, 500, ev, ArialNarrow12Reg_FN)
                            For LineNo As Integer = 0 To ALines.Length - 1
                                Print_Information_Soft(ev, ALines(LineNo), ArialNarrow12Reg_FN, 300, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                                YPos += ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                            Next
                            YPos -= ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                        End If
                    End If
                    If CalFile(Calendar_Pos).Comments.Trim.Length > 0 Then
                        YPos += ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                        Print_Information_Soft(ev, "Comments:", ArialNarrow12Reg_FN, Xpos + 30, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                        Dim FIeld_Size As Single = ev.Graphics.MeasureString("Comments:", ArialNarrow12Reg_FN).Width

                        ' The width is what remains of 850 after the margins, the indent and the
                        ' label, so wrapped lines stay right of "Comments:".
                        Dim ALines() As String = Split_Lines(CalFile(Calendar_Pos).Comments, 850 - Margin_Left - Margin_Right - Xpos - 30 - FIeld_Size, ev, ArialNarrow12Reg_FN)
                        For LineNo As Integer = 0 To ALines.Length - 1
                            Print_Information_Soft(ev, ALines(LineNo), ArialNarrow12Reg_FN, Xpos + 30 + FIeld_Size, YPos, Generic_Orient, Nothing, Nothing, "EN", -1, Nothing)
                            YPos += ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                        Next
                    End If
                    ' Separates records; after comments it leaves one blank line, since the
                    ' comment loop already moved past its last line.
                    YPos += ev.Graphics.MeasureString("1", ArialNarrow12Reg_FN).Height
                    Calendar_Pos += 1
                End If
                ' The break is checked only after a whole record, so a long record may run past
                ' 1000 before the new page starts.
                If YPos >= 1000 Then
                    Insert_Label_Cell_Info()
                    Add_Report_Page()
                    ' The new page's cell info takes the current page count as its page number.
                    Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count
                    fnt_small.Dispose()
                    ArialNarrow12Reg_FN.Dispose()
                    GoTo StartingOverPage
                End If
            Loop
            ' Stores the last page's cell info, which the in-loop break never reached.
            Insert_Label_Cell_Info()
            fnt_small.Dispose()
            ArialNarrow12Reg_FN.Dispose()

        Catch ex As Exception
            ' Any error is reported through Common.Send_Error, and printing stops with whatever
            ' was already drawn.
            Dim trace As New system.Diagnostics.StackTrace(ex, True)
            Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, "", ex.Message, Trace)
        End Try
    End Sub
End Module
