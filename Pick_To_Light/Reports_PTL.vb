' Lays out and prints pill-rack reports (batch usage, NDC usage, rack setup, replenish history and
' meds expiring within 90 days) from a Windows Forms dialog. The show button runs a Check_
' function to confirm there is data, then opens a print preview. Each report is built in two
' passes. On the first page event a Calcpage_ method lays out every page through the _Soft
' methods, which only append page-tagged draw commands to Report_Info_List, and Print_Label then
' replays one page's commands per event. New_Print_Document must run before each preview or print,
' because it empties that list so the next page event lays the report out again.
Imports System.IO.Ports
Imports System.Drawing.Printing

Public Class Reports_PTL

    ''' <summary>
    ''' Scratch entry that each _Soft method fills and then adds to the list. Because it is a
    ''' Structure, List.Add stores a copy, so reusing it for the next command leaves recorded
    ''' entries unchanged. Fields a method does not set keep the values of the previous command.
    ''' </summary>
    Dim Report_Info_Indiv As Report_Info_Struc
    ''' <summary>
    ''' Every draw command for the whole report, in recording order. Print_Label relies on the
    ''' PageNo values never decreasing along the list, which holds because the Calcpage_ methods
    ''' only increase PageNo while recording.
    ''' </summary>
    Dim Report_Info_List As New List(Of Report_Info_Struc)
    ''' <summary>
    ''' Index of the next entry Print_Label replays. It carries over between page events, each
    ''' Calcpage_ method sets it to 0, and it equals Report_Info_List.Count after the last page.
    ''' </summary>
    Dim Report_Info_No As Integer = 0

    Public PharmLogo As Image
    Public App_Logo As Image
    ''' <summary>
    ''' New_Print_Document replaces this before each preview or print and attaches pd_PrintPage to
    ''' the new instance.
    ''' </summary>
    Dim PrintDocument1 As New PrintDocument
    ''' <summary>
    ''' Shared StringFormat passed with every text command. The _Soft methods store a clone, so
    ''' later alignment changes do not reach entries already recorded.
    ''' </summary>
    Dim Orient As New StringFormat
    ''' <summary>
    ''' While recording, this is the page the layout code is filling; while replaying, it is the
    ''' page Print_Label is printing. Each Calcpage_ method sets it back to 1 when done, so replay
    ''' starts at page 1.
    ''' </summary>
    Dim PageNo As Integer = 1

    ''' <summary>
    ''' Scratch rectangle for the rack setup and expiry layouts: first a row's 340-wide text box,
    ''' then the same row's 42-wide photo box.
    ''' </summary>
    Dim Box1 As RectangleF

    ''' <summary>
    ''' Shared fonts that Restore_Fonts recreates at the start of every page event. Recorded text
    ''' commands hold their own Font copies, so disposing these does not affect them.
    ''' </summary>
    Public ArialNarrow8Reg As Font
    Public ArialNarrow8Bold As Font
    Public ArialNarrow9Reg As Font
    Public ArialNarrow10Reg As Font
    Public ArialNarrow11Reg As Font
    Public ArialNarrow7Reg As Font
    Public ArialNarrow5Reg As Font
    Public ArialNarrow6Reg As Font
    Public ArialNarrow20Reg As Font
    Public ArialNarrow16Reg As Font
    Public ArialNarrow16Bold As Font
    Public Arial10Reg As Font
    Public Arial8Reg As Font
    Public ArialNarrow12Reg As Font
    Public ArialNarrow7Bold As Font
    Public ArialNarrow10Bold As Font
    Public ArialNarrow12bold As Font
    Public ArialNarrow9bold As Font
    Public ArialNarrow11bold As Font
    Public ArialNarrow14Bold As Font
    Public Arial10Bold As Font
    Public Arial12Bold As Font
    Public Arial20Bold As Font

    Public Structure Report_Info_Struc
        Dim Line_Info As String
        Dim Line_Loc As PointF
        Dim BoxLoc As RectangleF
        Dim Point1 As PointF
        Dim Point2 As PointF
        ''' <summary>
        ''' Each entry owns its copy, and New_Print_Document disposes it when the list is cleared.
        ''' </summary>
        Dim Font_Info As Font
        Dim Print_Type As String
        Dim LineFormat As StringFormat
        Dim Data_Type As String
        Dim Color As Brush
        Dim Color_Name As String
        ''' <summary>
        ''' Page the command belongs to; Print_Label replays entries while this equals its current
        ''' page.
        ''' </summary>
        Dim PageNo As Integer
    End Structure

    ''' <summary>
    ''' Sets the dialog result before closing, so a caller of ShowDialog can tell OK from Cancel.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the first checked report runs. Its Check_ function shows a message and returns False
    ''' when there is nothing to print, so the preview opens only on True.
    ''' </summary>
    Private Sub Rpt_Show_Btn_Click(sender As Object, e As EventArgs) Handles Rpt_Show_Btn.Click

        '***************************************************************************************************
        ' Batch_Usage   Rpt By Exp Date.  List Batches  Last Transacti on Date (Min & Max)  NDC   Med, 
        ' NDC_Usage - Utilized Meds List by Drawer Position NDC  Qty  Med 
        ' Replenishment History. List by Date Time Drawer position Med  Batch no Exp Date Activity Comments
        ' Current RAck Setup                                        NDC   Med
        '***************************************************************************************************

        If Rpt_Batch_Usage.Checked = True Then
            If Check_Batch_Usage() = True Then
                PrintPreview_Click()
            End If
        Else
            If Rpt_NDC_Usage.Checked = True Then
                If Check_NDC_Usage() = True Then
                    PrintPreview_Click()
                End If
            Else
                If Rpt_Rack_Setup.Checked = True Then
                    If Check_Rack_Setup() = True Then
                        PrintPreview_Click()
                    End If
                Else
                    If Rpt_Replenish_Hist.Checked = True Then
                        If Check_replenish_History() = True Then
                            PrintPreview_Click()
                        End If
                    Else
                        If Rpt_About_To_Expire.Checked = True Then
                            If Check_About_To_Expire() = True Then
                                PrintPreview_Click()
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prepares a fresh document and shows it in the preview dialog. The dialog's own print button
    ''' is swapped for one that sends the report to the printer through Print_From_Memory.
    ''' PrintPreviewDialog1 is reused between calls, so the swap happens only once per dialog.
    ''' </summary>
    Sub PrintPreview_Click()

        Dim Tool_Strp_Button As New ToolStripButton
        Dim toolstp As ToolStrip
        Dim Tool_Strip_Button2 As ToolStripButton
        Dim New_Print_Exists As Boolean

        ' This must come first: it empties the recorded commands, so the preview's first page
        ' event lays the report out again with the current choices and dates.
        New_Print_Document()
        PrintPreviewDialog1.Document = PrintDocument1

        ' remove print button and replace with Zentaza Print button
        toolstp = New ToolStrip
        ' Placeholder used when no control named toolStrip1 is found. It is not on the dialog, so
        ' any button added to it stays invisible.
        toolstp.Name = "wrongToolStrip"

        For Each ctrl In PrintPreviewDialog1.Controls
            If ctrl.Name.ToString = "toolStrip1" Then
                toolstp = ctrl
            ElseIf TypeOf ctrl Is ToolBar Then
                ' Mono's preview has a ToolBar, no ToolStrip, and its own print button prints
                ' nothing: that button is taken by the replacement's handler. Removing first keeps
                ' one handler on the reused dialog.
                RemoveHandler CType(ctrl, ToolBar).ButtonClick, AddressOf Preview_ToolBar_Click
                AddHandler CType(ctrl, ToolBar).ButtonClick, AddressOf Preview_ToolBar_Click
            End If
        Next

        ' Finds the built-in print button so it can be hidden and its icon index borrowed. It also
        ' detects whether an earlier call already added the replacement, which would otherwise be
        ' added again with a second Click handler each time.
        New_Print_Exists = False
        Tool_Strip_Button2 = New ToolStripButton
        For Each ctrl In toolstp.Items
            If ctrl.Name.ToString = "printToolStripButton" Then
                ctrl.Visible = False
                Tool_Strp_Button = ctrl
            ElseIf ctrl.name.ToString = "NewPrint_ToolStrip" Then
                New_Print_Exists = True
                Tool_Strip_Button2 = ctrl
            End If
        Next

        If New_Print_Exists = False Then
            Tool_Strip_Button2.Name = "NewPrint_ToolStrip"
            Tool_Strip_Button2.ImageIndex = Tool_Strp_Button.ImageIndex
            Tool_Strip_Button2.ToolTipText = "Print Label"
            Tool_Strip_Button2.Visible = True

            ' Index 0 puts the replacement at the left end of the toolbar.
            toolstp.Items.Insert(0, Tool_Strip_Button2)
            ' Despite its name, the handler takes (Object, EventArgs), so it fits the Click event.
            AddHandler Tool_Strip_Button2.Click, AddressOf PrintPreviewDialog1_PreviewKeyDown
        End If

        PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        PrintPreviewDialog1.Name = "Zentaza Print Preview"
        PrintPreviewDialog1.Focus()
        ' Modal; pd_PrintPage renders the pages while the dialog displays the document.
        PrintPreviewDialog1.ShowDialog()


    End Sub

    ''' <summary>
    ''' Click handler of the replacement print button: it lays the report out anew, sends it to the
    ''' printer, then closes the preview.
    ''' </summary>
    Sub PrintPreviewDialog1_PreviewKeyDown(sender As Object, e As System.EventArgs)
        PrintPreviewDialog1.Name = "Print Preview"
        Print_From_Memory()
        PrintPreviewDialog1.Close()
    End Sub

    ''' <summary>
    ''' The first button of Mono's preview toolbar is its print button.
    ''' </summary>
    Sub Preview_ToolBar_Click(sender As Object, e As ToolBarButtonClickEventArgs)
        ' Only the first toolbar button reacts; the others keep their own behaviour.
        If e.Button Is CType(sender, ToolBar).Buttons(0) Then PrintPreviewDialog1_PreviewKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' PrintPage handler of PrintDocument1, called once per page.
    ''' </summary>
    Sub pd_PrintPage(sender As Object, ev As PrintPageEventArgs)

        ' Fonts are disposed and rebuilt on every page, so the layout code always receives live
        ' font objects.
        Restore_Fonts()

        ' A nonempty list means an earlier page event already laid out the report, so this event
        ' prints the next page and stops.
        If Report_Info_List.Count > 0 Then
            Print_Label(sender, ev)
            Exit Sub
        End If

        ' First page event: the chosen Calcpage_ method records every page, resetting
        ' Report_Info_No to 0 and PageNo to 1, and the code below then prints page 1. The checked
        ' option is read again here rather than passed in from the show button.
        If Rpt_Batch_Usage.Checked = True Then
            Calcpage_Batch_Usage(sender, ev)
        ElseIf Rpt_NDC_Usage.Checked = True Then
            Calcpage_NDC_Usage(sender, ev)
        ElseIf Rpt_Rack_Setup.Checked = True Then
            Calcpage_Rack_Setup(sender, ev)
        ElseIf Rpt_Replenish_Hist.Checked = True Then
            Calcpage_Replenish_History(sender, ev)
        ElseIf Rpt_About_To_Expire.Checked = True Then
            Calcpage_About_To_Expire(sender, ev)
        End If

        ' Guards Print_Label, which indexes the list without checking its count. Each Calcpage_
        ' method records at least the header date line, so after any layout this test passes.
        If Report_Info_List.Count > 0 Then
            Print_Label(sender, ev)
        End If

    End Sub

    ''' <summary>
    ''' Lays the report out again from the database and rack list for the printer, rather than
    ''' reusing what the preview recorded, because New_Print_Document clears that list.
    ''' </summary>
    Sub Print_From_Memory()
        New_Print_Document()
        PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Resets all per-report state: it disposes and drops the recorded commands, swaps in a new
    ''' PrintDocument, restarts page numbering and reloads the logos.
    ''' </summary>
    Sub New_Print_Document()

        ' Each entry owns its Font and StringFormat copies, so they are disposed here before the
        ' list is cleared.
        For Each Entry As Report_Info_Struc In Report_Info_List
            If Entry.Font_Info IsNot Nothing Then Entry.Font_Info.Dispose()
            If Entry.LineFormat IsNot Nothing Then Entry.LineFormat.Dispose()
        Next
        Report_Info_List.Clear()

        PrintDocument1.Dispose()
        PrintDocument1 = New PrintDocument
        ' The document is new, so RemoveHandler finds nothing to remove; the pair leaves exactly
        ' one PrintPage handler.
        RemoveHandler PrintDocument1.PrintPage, AddressOf pd_PrintPage
        AddHandler PrintDocument1.PrintPage, AddressOf pd_PrintPage
        PageNo = 1

        ' Both logos start as the application logo. PharmLogo is then replaced by the configured
        ' database image when a name is configured and the image loads.
        App_Logo = Common.Get_App_Logo("App_Logo")
        PharmLogo = Common.Get_App_Logo("App_Logo")

        Try
            If Config.Common.LogoFileName.Trim.Length > 0 Then

                PharmLogo = Common.Get_DB_Image(Config.Common.LogoFileName)
                If PharmLogo Is Nothing Then
                    PharmLogo = Common.Get_App_Logo("App_Logo")
                Else
                    ' The tag holds the configured file name, so Print_Label can match IM entries
                    ' keyed by that name to this image.
                    PharmLogo.Tag = Config.Common.LogoFileName
                End If
            End If
        Catch ex As Exception
            ' If reading the configuration or the image fails, PharmLogo falls back to the
            ' application logo.
            PharmLogo = Common.Get_App_Logo("App_Logo")
        End Try

    End Sub

    ''' <summary>
    ''' Opens with NDC usage selected and a period covering the last 365 days up to today, both at
    ''' midnight because Today has no time part.
    ''' </summary>
    Private Sub Reports_PTL_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)

        Me.ControlBox = True

        Rpt_NDC_Usage.Checked = True
        Rpt_From_TimePicker.Value = Today.AddDays(-365)
        Rpt_To_TimePicker.Value = Today

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The rack setup report lists the current rack contents and uses no dates, so the period
    ''' pickers are hidden while it is chosen.
    ''' </summary>
    Private Sub Rpt_Rack_Setup_CheckedChanged(sender As Object, e As EventArgs) Handles Rpt_Rack_Setup.CheckedChanged
        If Rpt_Rack_Setup.Checked = True Then
            GroupBox_Period.Visible = False
        Else
            GroupBox_Period.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Replays the recorded entries of the current page, starting at Report_Info_No, then advances
    ''' the page and tells the print system whether more pages follow. It needs a nonempty list and
    ''' Report_Info_No below its count; pd_PrintPage and the HasMorePages flag set here keep both
    ''' true.
    ''' </summary>
    Sub Print_Label(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)

        ' Entries are in page order, so the loop stops at the first entry that belongs to a later
        ' page.
        Do While Report_Info_List(Report_Info_No).PageNo = PageNo

            ' A failure while drawing one entry is swallowed, so the rest of the page still
            ' prints.
            Try

                If Report_Info_List(Report_Info_No).Print_Type = "I" Then
                    Print_Information(ev, Report_Info_List(Report_Info_No).Line_Info, Report_Info_List(Report_Info_No).Font_Info,
                                      Report_Info_List(Report_Info_No).Line_Loc.X, Report_Info_List(Report_Info_No).Line_Loc.Y, Report_Info_List(Report_Info_No).LineFormat,
                                      Report_Info_List(Report_Info_No).Data_Type)


                ElseIf Report_Info_List(Report_Info_No).Print_Type = "F" Then
                    Print_Formatted_Info(ev, Report_Info_List(Report_Info_No).Line_Info, Report_Info_List(Report_Info_No).Font_Info,
                                         Report_Info_List(Report_Info_No).BoxLoc, Report_Info_List(Report_Info_No).LineFormat,
                                         Report_Info_List(Report_Info_No).Data_Type)


                ElseIf Report_Info_List(Report_Info_No).Print_Type = "FR" Then
                    Fill_Rectangle(ev, Report_Info_List(Report_Info_No).Color, Report_Info_List(Report_Info_No).BoxLoc, Report_Info_List(Report_Info_No).Color_Name)
                ElseIf Report_Info_List(Report_Info_No).Print_Type = "DR" Then
                    Draw_Rectangle(ev, Report_Info_List(Report_Info_No).BoxLoc)
                ElseIf Report_Info_List(Report_Info_No).Print_Type = "DE" Then
                    Draw_Ellipse(ev, Report_Info_List(Report_Info_No).BoxLoc)

                ElseIf Report_Info_List(Report_Info_No).Print_Type = "DL" Then
                    Draw_Line(ev, Report_Info_List(Report_Info_No).Point1, Report_Info_List(Report_Info_No).Point2)

                ElseIf Report_Info_List(Report_Info_No).Print_Type = "IM" Then
                    ' The box is copied to locals because a missing photo shrinks it by 2 on each
                    ' side. For example, 42 by 42 at (345, 65) becomes 38 by 38 at (347, 67).
                    Dim LeftEdge As Single = Report_Info_List(Report_Info_No).BoxLoc.X
                    Dim TopEdge As Single = Report_Info_List(Report_Info_No).BoxLoc.Y
                    Dim TheWidth As Single = Report_Info_List(Report_Info_No).BoxLoc.Width
                    Dim TheHeight As Single = Report_Info_List(Report_Info_No).BoxLoc.Height

                    ' Data_Type holds the key that Print_Image_Soft took from the image's Tag, and
                    ' the image itself is fetched here, at print time. Cases are tried in order,
                    ' so the PharmLogo tag is read only when the key is neither App_Logo nor
                    ' NOT_FOUND.
                    Select Case Report_Info_List(Report_Info_No).Data_Type
                        Case "App_Logo"
                            Print_Boxed_Image(ev, App_Logo, LeftEdge, TopEdge, TheWidth, TheHeight)
                        Case "NOT_FOUND"
                            Print_Boxed_Image(ev, My.Resources.No_Image, LeftEdge, TopEdge, TheWidth, TheHeight)
                        Case PharmLogo.Tag.ToString
                            Print_Boxed_Image(ev, PharmLogo, LeftEdge, TopEdge, TheWidth, TheHeight)
                        Case Else
                            Try
                                ' The rack layouts build these keys as MED_PHOTO followed by the
                                ' NDC.
                                If Report_Info_List(Report_Info_No).Data_Type.StartsWith("MED_PHOTO") Then
                                    Try
                                        Dim PhotoNDC As String = Report_Info_List(Report_Info_No).Data_Type
                                        ' MED_PHOTO is 9 characters long, so Substring(9) leaves
                                        ' the NDC: MED_PHOTO12345 gives 12345.
                                        Dim TheNDC As String = PhotoNDC.Substring(9, PhotoNDC.Length - 9)
                                        Dim ThePhoto As Image = Common.Find_Pill_Image(-1, TheNDC)
                                        ' With no pill photo, the placeholder image is drawn
                                        ' slightly inset within the box.
                                        If ThePhoto Is Nothing Then
                                            ThePhoto = My.Resources.No_Image
                                            ThePhoto.Tag = "NOT_FOUND"
                                            LeftEdge += 2
                                            TopEdge += 2
                                            TheWidth -= 4
                                            TheHeight -= 4
                                        Else
                                            ThePhoto.Tag = Report_Info_List(Report_Info_No).Data_Type
                                        End If

                                        ' Print_Boxed_Image fits the photo again, inside a box
                                        ' that was already fitted to the placeholder's aspect
                                        ' ratio at layout time.
                                        Print_Boxed_Image(ev, ThePhoto, LeftEdge, TopEdge, TheWidth, TheHeight)
                                        ' Each rack row fetches its own photo, so it is disposed
                                        ' right after drawing.
                                        ThePhoto.Dispose()
                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' Any other key is loaded as a database image of that name.
                                    ' Using disposes it after drawing, and a missing image draws
                                    ' nothing.
                                    Try
                                        Using logImage As Image = Common.Get_DB_Image(Report_Info_List(Report_Info_No).Data_Type)
                                            If Not logImage Is Nothing Then
                                                logImage.Tag = Report_Info_List(Report_Info_No).Data_Type
                                                Print_Boxed_Image(ev, logImage, LeftEdge, TopEdge, TheWidth, TheHeight)
                                            End If
                                        End Using
                                    Catch ex As Exception

                                    End Try

                                End If
                            Catch ex As Exception

                            End Try
                    End Select

                End If
            Catch ex As Exception

            End Try

            ' The index advances before the end test, so the loop condition never reads past the
            ' last entry.
            Report_Info_No += 1

            If Report_Info_No = Report_Info_List.Count Then
                Exit Do
            End If

        Loop

        ' Moves on to the next page for the following event. HasMorePages is True exactly while
        ' entries remain unreplayed.
        PageNo += 1
        If Report_Info_No >= Report_Info_List.Count Then
            ev.HasMorePages = False
        Else
            ev.HasMorePages = True
        End If

    End Sub

    ''' <summary>
    ''' Layout-time counterpart of Print_Boxed_Image. It fits the image inside the box, keeping its
    ''' aspect ratio and centring it, then records the result as an IM entry keyed by Image.Tag.
    ''' Only the image's size and Tag are used, and the Tag must be set.
    ''' </summary>
    Sub Print_Boxed_Image_Soft(ev As PrintPageEventArgs, Image As Image, PosX As Single, PosY As Single, Wdth As Single, Height As Single, Optional Pack_ID As String = "")

        Dim Image_Top_Left As PointF
        Dim Image_Top_Right As PointF
        Dim Image_Bot_Left As PointF
        Dim DestPara() As PointF
        Dim Starttime As DateTime = Now

        Dim ImgRatio As Single
        Dim LabelRatio As Single
        Dim Offset As Single

        ' A missing image records nothing.
        If Image Is Nothing Then Exit Sub

        ImgRatio = Image.Width / Image.Height
        LabelRatio = Wdth / Height

        ' The image is wider than the box: it takes the full width and is centred vertically.
        ' Example: a 100 by 50 image (ratio 2) in a 42 by 42 box (ratio 1) gives Offset = (42 -
        ' 21) / 2 = 10.5, so it spans Y + 10.5 to Y + 31.5.
        If ImgRatio > LabelRatio Then
            Offset = (Height - Wdth / ImgRatio) / 2
            Image_Top_Left.X = PosX
            Image_Top_Left.Y = PosY + Offset
            Image_Top_Right.X = PosX + Wdth
            Image_Top_Right.Y = PosY + Offset
            Image_Bot_Left.X = PosX
            Image_Bot_Left.Y = PosY - Offset + Height
        Else
            Offset = (Wdth - Height * ImgRatio) / 2
            Image_Top_Left.X = PosX + Offset
            Image_Top_Left.Y = PosY
            Image_Top_Right.X = PosX + Wdth - Offset
            Image_Top_Right.Y = PosY
            Image_Bot_Left.X = PosX + Offset
            Image_Bot_Left.Y = PosY + Height
        End If

        ' Upper-left, upper-right and lower-left corners, the order Graphics.DrawImage expects for
        ' a destination parallelogram.
        DestPara = {Image_Top_Left, Image_Top_Right, Image_Bot_Left}
        Print_Image_Soft(ev, Image.Tag.ToString, DestPara)

    End Sub

    ''' <summary>
    ''' Turns the three corners back into a rectangle and records it as an IM entry on the current
    ''' page, keyed by Tag.
    ''' </summary>
    Sub Print_Image_Soft(ev As PrintPageEventArgs, Tag As String, DestPara() As PointF)

        Dim TheRect As RectangleF
        Dim Starttime As DateTime = Now

        ' The width is the upper-right X minus the upper-left X; the height is the lower-left Y
        ' minus the upper-left Y.
        TheRect.X = DestPara(0).X
        TheRect.Y = DestPara(0).Y
        TheRect.Width = DestPara(1).X - DestPara(0).X
        TheRect.Height = DestPara(2).Y - DestPara(0).Y

        Report_Info_Indiv.Font_Info = Nothing
        Report_Info_Indiv.Line_Info = Nothing
        Report_Info_Indiv.Line_Loc = Nothing
        Report_Info_Indiv.LineFormat = Nothing
        Report_Info_Indiv.Data_Type = Tag
        Report_Info_Indiv.Print_Type = "IM"
        Report_Info_Indiv.BoxLoc = TheRect
        Report_Info_Indiv.Color = Nothing
        Report_Info_Indiv.Color_Name = Nothing

        Report_Info_Indiv.PageNo = PageNo

        Report_Info_List.Add(Report_Info_Indiv)

    End Sub

    ''' <summary>
    ''' Print-time version: the same centred aspect fit as Print_Boxed_Image_Soft, but the image is
    ''' drawn immediately through Print_Image.
    ''' </summary>
    Sub Print_Boxed_Image(ev As PrintPageEventArgs, Image As Image, PosX As Single, PosY As Single, Wdth As Single, Height As Single)

        Dim Image_Top_Left As PointF
        Dim Image_Top_Right As PointF
        Dim Image_Bot_Left As PointF
        Dim DestPara() As PointF
        Dim Starttime As DateTime = Now

        Dim ImgRatio As Single
        Dim LabelRatio As Single
        Dim Offset As Single

        If Image Is Nothing Then Exit Sub

        ImgRatio = Image.Width / Image.Height
        LabelRatio = Wdth / Height

        If ImgRatio > LabelRatio Then
            Offset = (Height - Wdth / ImgRatio) / 2
            Image_Top_Left.X = PosX
            Image_Top_Left.Y = PosY + Offset
            Image_Top_Right.X = PosX + Wdth
            Image_Top_Right.Y = PosY + Offset
            Image_Bot_Left.X = PosX
            Image_Bot_Left.Y = PosY - Offset + Height
        Else
            Offset = (Wdth - Height * ImgRatio) / 2
            Image_Top_Left.X = PosX + Offset
            Image_Top_Left.Y = PosY
            Image_Top_Right.X = PosX + Wdth - Offset
            Image_Top_Right.Y = PosY
            Image_Bot_Left.X = PosX + Offset
            Image_Bot_Left.Y = PosY + Height
        End If

        DestPara = {Image_Top_Left, Image_Top_Right, Image_Bot_Left}
        Print_Image(ev, Image, DestPara)

    End Sub

    ''' <summary>
    ''' Records boxed text as an F entry with its own Font and StringFormat copies, so later
    ''' disposal of the shared fonts or changes to Orient do not affect it. Unlike the point-text
    ''' recorder, it keeps blank text, which Print_Formatted_Info then skips at print time.
    ''' </summary>
    Sub Print_Formatted_Info_Soft(ev As PrintPageEventArgs, Info As String, LeFont As Font, BoxInfo As RectangleF, PrintFormat As StringFormat,
                            Optional Data_Type As String = Nothing, Optional TestCase_Value As String = Nothing)
        Dim Starttime As DateTime = Now

        Report_Info_Indiv.Font_Info = New Font(LeFont.Name, LeFont.Size, LeFont.Style, LeFont.Unit, LeFont.GdiCharSet)
        Report_Info_Indiv.Line_Info = Info.Clone
        Report_Info_Indiv.Line_Loc = Nothing
        Report_Info_Indiv.LineFormat = PrintFormat.Clone
        Report_Info_Indiv.Data_Type = Data_Type
        Report_Info_Indiv.Print_Type = "F"
        Report_Info_Indiv.BoxLoc = BoxInfo
        Report_Info_Indiv.Color = Nothing
        Report_Info_Indiv.Color_Name = Nothing

        Report_Info_Indiv.PageNo = PageNo

        Report_Info_List.Add(Report_Info_Indiv)

    End Sub

    ''' <summary>
    ''' Draws text in a box. Text in the Free 3 of 9 Extended font is a barcode: it is wrapped in
    ''' asterisks, the Code 39 start and stop character, and a small readable copy goes under it
    ''' unless Data_Format is NO_HR.
    ''' </summary>
    Sub Print_Formatted_Info(ev As PrintPageEventArgs, Info As String, LeFont As Font, BoxInfo As RectangleF, PrintFormat As StringFormat, Data_Format As String)

        Dim HRHeight As Single
        Dim AlphaHeight As Single
        Dim NewFormat As StringFormat
        Dim TotHeight As Single

        ' Blank or whitespace text draws nothing.
        If Info.Trim.Length = 0 Then Exit Sub

        If LeFont.Name = "Free 3 of 9 Extended" Then
            HRHeight = ev.Graphics.MeasureString(Info, LeFont).Height + 0.49
            AlphaHeight = ev.Graphics.MeasureString(Info, ArialNarrow6Reg).Height + 0.49
            TotHeight = BoxInfo.Height
            ' Splits the box height between the bars and the readable line in proportion to their
            ' measured heights. Example: measured heights of 30 and 10 in a 40-high box leave 30
            ' for the bars; the readable line then starts 30 below the original top (2 + 28) with
            ' height 40 - 30 = 10.
            BoxInfo.Height = BoxInfo.Height * (HRHeight / (HRHeight + AlphaHeight))
            ' The bars start 2 below the top of the box.
            BoxInfo.Y = BoxInfo.Y + 2
            ev.Graphics.DrawString("*" & Info & "*", LeFont, Brushes.Black, BoxInfo, PrintFormat)
            If Data_Format = "NO_HR" Then
                Exit Sub
            Else
                NewFormat = New StringFormat
                NewFormat.LineAlignment = StringAlignment.Center
                NewFormat.Alignment = StringAlignment.Center
                BoxInfo.Y = BoxInfo.Y + (BoxInfo.Height - 2)
                BoxInfo.Height = TotHeight - BoxInfo.Height
                ev.Graphics.DrawString(Info, ArialNarrow6Reg, Brushes.Black, BoxInfo, NewFormat)
                NewFormat.Dispose()
            End If
        Else
            ev.Graphics.DrawString(Info, LeFont, Brushes.Black, BoxInfo, PrintFormat)
        End If


    End Sub

    ''' <summary>
    ''' Draws text at a point. A font whose name starts with Free 3 of 9 is treated as a barcode:
    ''' asterisks are added, and unless Data_Format is NO_HR the same starred text is repeated in
    ''' 6-point type HR_Height below.
    ''' </summary>
    Sub Print_Information(ByRef ev As PrintPageEventArgs, ByVal Info As String, ByVal LeFont As Font, ByVal Loc_X As Single, ByVal Loc_y As Single, ByVal PrintFormat As StringFormat,
                          ByVal Data_Format As String)

        Dim HR_Height As Single
        Dim Starttime As DateTime = Now

        If LeFont.Name.ToString.StartsWith("Free 3 of 9") Then
            Info = "*" & Info & "*"
            ' Measured on the starred text and reduced by 2, so the readable line sits just under
            ' the bars.
            HR_Height = ev.Graphics.MeasureString(Info, LeFont).Height - 2
            If Info.Trim.Length > 0 Then
                ev.Graphics.DrawString(Info, LeFont, Brushes.Black, Loc_X, Loc_y, PrintFormat)
                If Data_Format = "NO_HR" Then
                    Exit Sub
                Else
                    ev.Graphics.DrawString(Info, ArialNarrow6Reg, Brushes.Black, Loc_X, Loc_y + HR_Height, PrintFormat)
                End If
            End If
        Else
            If Info.Trim.Length > 0 Then
                ev.Graphics.DrawString(Info, LeFont, Brushes.Black, Loc_X, Loc_y, PrintFormat)
            End If
        End If

    End Sub

    Sub Print_Information_Soft(ByRef ev As PrintPageEventArgs, ByVal Info As String, ByVal LeFont As Font, ByVal Loc_X As Single, ByVal Loc_y As Single, ByVal PrintFormat As StringFormat,
                          Optional TestCase_Value As String = Nothing, Optional Data_Type As String = Nothing)

        Dim Starttime As DateTime = Now

        If Not Info.Trim.Length > 0 Then Exit Sub
        Report_Info_Indiv.Font_Info = New Font(LeFont.Name, LeFont.Size, LeFont.Style, LeFont.Unit, LeFont.GdiCharSet)
        Report_Info_Indiv.Line_Info = Info
        Report_Info_Indiv.Line_Loc = New PointF(Loc_X, Loc_y)
        Report_Info_Indiv.LineFormat = PrintFormat.Clone
        Report_Info_Indiv.Data_Type = Data_Type
        Report_Info_Indiv.Print_Type = "I"
        Report_Info_Indiv.BoxLoc = Nothing
        Report_Info_Indiv.Color = Nothing
        Report_Info_Indiv.Color_Name = Nothing

        Report_Info_Indiv.PageNo = PageNo

        Report_Info_List.Add(Report_Info_Indiv)

    End Sub

    ''' <summary>
    ''' A one-element array lets DrawRectangles take the RectangleF with its fractional coordinates
    ''' unchanged.
    ''' </summary>
    Sub Draw_Rectangle(ev As PrintPageEventArgs, BoxInfo As RectangleF)

        Dim TheRect(0) As RectangleF
        TheRect(0) = BoxInfo
        ev.Graphics.DrawRectangles(Pens.Black, TheRect)

    End Sub

    ''' <summary>
    ''' Records an outlined rectangle (DR) on the current page.
    ''' </summary>
    Sub Draw_Rectangle_Soft(ev As PrintPageEventArgs, BoxInfo As RectangleF)

        Dim Starttime As DateTime = Now

        Report_Info_Indiv.Font_Info = Nothing
        Report_Info_Indiv.Line_Info = Nothing
        Report_Info_Indiv.Line_Loc = Nothing
        Report_Info_Indiv.LineFormat = Nothing
        Report_Info_Indiv.Data_Type = Nothing
        Report_Info_Indiv.Print_Type = "DR"
        Report_Info_Indiv.BoxLoc = BoxInfo
        Report_Info_Indiv.Color = Nothing
        Report_Info_Indiv.Color_Name = Nothing
        Report_Info_Indiv.PageNo = PageNo

        Report_Info_List.Add(Report_Info_Indiv)

    End Sub

    ''' <summary>
    ''' Records an ellipse (DE), drawn at print time by Draw_Ellipse with a 2-wide black pen.
    ''' </summary>
    Sub Draw_Ellipse_Soft(ev As PrintPageEventArgs, BoxInfo As RectangleF)

        Report_Info_Indiv.Font_Info = Nothing
        Report_Info_Indiv.Line_Info = Nothing
        Report_Info_Indiv.Line_Loc = Nothing
        Report_Info_Indiv.LineFormat = Nothing
        Report_Info_Indiv.Data_Type = Nothing
        Report_Info_Indiv.Print_Type = "DE"
        Report_Info_Indiv.BoxLoc = BoxInfo
        Report_Info_Indiv.Color = Nothing
        Report_Info_Indiv.Color_Name = Nothing
        Report_Info_Indiv.PageNo = PageNo

        Report_Info_List.Add(Report_Info_Indiv)

    End Sub

    Sub Draw_Ellipse(ev As PrintPageEventArgs, BoxInfo As RectangleF)
        Dim MyPen As New Pen(Color.Black, 2)

        ev.Graphics.DrawEllipse(MyPen, BoxInfo)

    End Sub

    Sub Draw_Line(ev As PrintPageEventArgs, point1 As PointF, point2 As PointF)

        ev.Graphics.DrawLine(Pens.Black, point1, point2)

    End Sub

    ''' <summary>
    ''' Records a line (DL). Only this recorder sets Point1 and Point2, and only DL entries read
    ''' them.
    ''' </summary>
    Sub Draw_Line_Soft(ev As PrintPageEventArgs, point1 As PointF, point2 As PointF)

        Report_Info_Indiv.Font_Info = Nothing
        Report_Info_Indiv.Line_Info = Nothing
        Report_Info_Indiv.Line_Loc = Nothing
        Report_Info_Indiv.LineFormat = Nothing
        Report_Info_Indiv.Data_Type = Nothing
        Report_Info_Indiv.Print_Type = "DL"
        Report_Info_Indiv.BoxLoc = Nothing
        Report_Info_Indiv.Point1 = point1
        Report_Info_Indiv.Point2 = point2
        Report_Info_Indiv.Color = Nothing
        Report_Info_Indiv.Color_Name = Nothing
        Report_Info_Indiv.PageNo = PageNo

        Report_Info_List.Add(Report_Info_Indiv)

    End Sub

    ''' <summary>
    ''' Fills with the brush recorded by Fill_Rectangle_Soft; the colour name plays no part at print
    ''' time.
    ''' </summary>
    Sub Fill_Rectangle(ev As PrintPageEventArgs, Couleur As Brush, BoxInfo As RectangleF, color_name As String)
        ev.Graphics.FillRectangle(Couleur, BoxInfo)
    End Sub

    ''' <summary>
    ''' Records a filled rectangle (FR). The fill is left out when color_name is a number giving a
    ''' colour with alpha, red, green and blue all at least 250. Example: -1 is FFFFFFFF as an ARGB
    ''' integer, so it is skipped. A name that is not numeric is always recorded.
    ''' </summary>
    Sub Fill_Rectangle_Soft(ev As PrintPageEventArgs, Couleur As Brush, BoxInfo As RectangleF, color_name As String)

        Dim SolidConv As SolidBrush
        Dim ColorOK As Boolean

        ColorOK = True
        If IsNumeric(color_name) Then
            SolidConv = New SolidBrush(Color.FromArgb(color_name))
            If SolidConv.Color.A >= 250 And SolidConv.Color.R >= 250 And SolidConv.Color.G >= 250 And SolidConv.Color.B >= 250 Then
                ColorOK = False
            End If
        End If

        If ColorOK = True Then

            Report_Info_Indiv.Font_Info = Nothing
            Report_Info_Indiv.Line_Info = Nothing
            Report_Info_Indiv.Line_Loc = Nothing
            Report_Info_Indiv.LineFormat = Nothing
            Report_Info_Indiv.Data_Type = Nothing
            Report_Info_Indiv.Print_Type = "FR"
            Report_Info_Indiv.BoxLoc = BoxInfo
            ' The entry gets its own copy of the brush. If cloning throws, the error is ignored
            ' and Color keeps whatever the reused structure held.
            Try
                Report_Info_Indiv.Color = Couleur.Clone
            Catch ex As Exception
            End Try
            Report_Info_Indiv.Color_Name = color_name
            Report_Info_Indiv.PageNo = PageNo

            Report_Info_List.Add(Report_Info_Indiv)

        End If

    End Sub

    Sub Print_Image(ev As PrintPageEventArgs, Logo As Image, DestPara() As PointF)

        ev.Graphics.DrawImage(Logo, DestPara)

    End Sub

    ''' <summary>
    ''' Runs at the start of every page event, disposing each shared font if it exists and building
    ''' it again. Recorded entries therefore must not keep references to these objects, so the
    ''' recorders store their own copies.
    ''' </summary>
    Sub Restore_Fonts()

        Dim Starttime As DateTime = Now

        If ArialNarrow5Reg IsNot Nothing Then ArialNarrow5Reg.Dispose()
        ArialNarrow5Reg = New Font("Arial Narrow", 5, FontStyle.Regular)

        If ArialNarrow6Reg IsNot Nothing Then ArialNarrow6Reg.Dispose()
        ArialNarrow6Reg = New Font("Arial Narrow", 6, FontStyle.Regular)

        If ArialNarrow7Reg IsNot Nothing Then ArialNarrow7Reg.Dispose()
        ArialNarrow7Reg = New Font("Arial Narrow", 7, FontStyle.Regular)

        If ArialNarrow8Reg IsNot Nothing Then ArialNarrow8Reg.Dispose()
        ArialNarrow8Reg = New Font("Arial Narrow", 8, FontStyle.Regular)

        If ArialNarrow8Bold IsNot Nothing Then ArialNarrow8Bold.Dispose()
        ArialNarrow8Bold = New Font("Arial Narrow", 8, FontStyle.Bold)

        If ArialNarrow9Reg IsNot Nothing Then ArialNarrow9Reg.Dispose()
        ArialNarrow9Reg = New Font("Arial Narrow", 9, FontStyle.Regular)

        If ArialNarrow10Reg IsNot Nothing Then ArialNarrow10Reg.Dispose()
        ArialNarrow10Reg = New Font("Arial Narrow", 10, FontStyle.Regular)

        If ArialNarrow11Reg IsNot Nothing Then ArialNarrow11Reg.Dispose()
        ArialNarrow11Reg = New Font("Arial Narrow", 11, FontStyle.Regular)

        If ArialNarrow12Reg IsNot Nothing Then ArialNarrow12Reg.Dispose()
        ArialNarrow12Reg = New Font("Arial Narrow", 12, FontStyle.Regular)

        If ArialNarrow16Reg IsNot Nothing Then ArialNarrow16Reg.Dispose()
        ArialNarrow16Reg = New Font("Arial Narrow", 16, FontStyle.Regular)

        If ArialNarrow14Bold IsNot Nothing Then ArialNarrow14Bold.Dispose()
        ArialNarrow14Bold = New Font("Arial Narrow", 14, FontStyle.Bold)

        If ArialNarrow16Bold IsNot Nothing Then ArialNarrow16Bold.Dispose()
        ArialNarrow16Bold = New Font("Arial Narrow", 16, FontStyle.Bold)

        If ArialNarrow20Reg IsNot Nothing Then ArialNarrow20Reg.Dispose()
        ArialNarrow20Reg = New Font("Arial Narrow", 20, FontStyle.Regular)

        If ArialNarrow7Bold IsNot Nothing Then ArialNarrow7Bold.Dispose()
        ArialNarrow7Bold = New Font("Arial Narrow", 7, FontStyle.Bold)

        If ArialNarrow9bold IsNot Nothing Then ArialNarrow9bold.Dispose()
        ArialNarrow9bold = New Font("Arial Narrow", 9, FontStyle.Bold)

        If ArialNarrow10Bold IsNot Nothing Then ArialNarrow10Bold.Dispose()
        ArialNarrow10Bold = New Font("Arial Narrow", 10, FontStyle.Bold)

        If ArialNarrow11bold IsNot Nothing Then ArialNarrow11bold.Dispose()
        ArialNarrow11bold = New Font("Arial Narrow", 11, FontStyle.Bold)

        If ArialNarrow12bold IsNot Nothing Then ArialNarrow12bold.Dispose()
        ArialNarrow12bold = New Font("Arial Narrow", 12, FontStyle.Bold)

        If Arial10Bold IsNot Nothing Then Arial10Bold.Dispose()
        Arial10Bold = New Font("Arial", 10, FontStyle.Bold)

        If Arial12Bold IsNot Nothing Then Arial12Bold.Dispose()
        Arial12Bold = New Font("Arial", 12, FontStyle.Bold)

        If Arial20Bold IsNot Nothing Then Arial20Bold.Dispose()
        Arial20Bold = New Font("Arial", 20, FontStyle.Bold)

        If Arial8Reg IsNot Nothing Then Arial8Reg.Dispose()
        Arial8Reg = New Font("Arial", 8, FontStyle.Regular)

        If Arial10Reg IsNot Nothing Then Arial10Reg.Dispose()
        Arial10Reg = New Font("Arial", 10, FontStyle.Regular)


    End Sub

    '******************************************************************************************************************************
    Function Print_Header2_Repl_Hist(ByRef ev As PrintPageEventArgs, ByVal Ypos As Single) As Single

        ' Records the replenish-history column headings at Ypos, each with a short underline that
        ' ends 5 units before the next heading's X.
        Print_Information_Soft(ev, "No", ArialNarrow10Bold, 5, Ypos, Orient)
        Print_Information_Soft(ev, "Date / Time", ArialNarrow10Bold, 40, Ypos, Orient)
        Print_Information_Soft(ev, "NDC No", ArialNarrow10Bold, 150, Ypos, Orient)
        Print_Information_Soft(ev, "Drug Name", ArialNarrow10Bold, 230, Ypos, Orient)
        Print_Information_Soft(ev, "Batch / Expiry", ArialNarrow10Bold, 400, Ypos, Orient)

        ' Underlines sit 14 below the headings and data starts 7 lower, so this returns Ypos + 21:
        ' 74 when called with the header's 53.
        Ypos = Ypos + 14
        Draw_Line_Soft(ev, New Point(5, Ypos), New Point(35, Ypos))
        Draw_Line_Soft(ev, New Point(40, Ypos), New Point(145, Ypos))
        Draw_Line_Soft(ev, New Point(150, Ypos), New Point(225, Ypos))
        Draw_Line_Soft(ev, New Point(230, Ypos), New Point(395, Ypos))
        Draw_Line_Soft(ev, New Point(400, Ypos), New Point(700, Ypos))
        Ypos = Ypos + 7
        Return Ypos

    End Function

    ''' <summary>
    ''' The two sets of headings, at X 5 to 350 and X 405 to 750, match the left and right columns
    ''' of Calcpage_NDC_Usage (Xpos 0 and 400).
    ''' </summary>
    Function Print_Header2_NDC_Usage(ByRef ev As PrintPageEventArgs, ByVal Ypos As Single) As Single

        Print_Information_Soft(ev, "No", ArialNarrow10Bold, 5, Ypos, Orient)
        Print_Information_Soft(ev, "NDC No", ArialNarrow10Bold, 40, Ypos, Orient)
        Print_Information_Soft(ev, "Drug Name", ArialNarrow10Bold, 120, Ypos, Orient)
        Print_Information_Soft(ev, "Qty", ArialNarrow10Bold, 330, Ypos, Orient)
        Print_Information_Soft(ev, "No", ArialNarrow10Bold, 405, Ypos, Orient)
        Print_Information_Soft(ev, "NDC No", ArialNarrow10Bold, 440, Ypos, Orient)
        Print_Information_Soft(ev, "Drug Name", ArialNarrow10Bold, 520, Ypos, Orient)
        Print_Information_Soft(ev, "Qty", ArialNarrow10Bold, 730, Ypos, Orient)

        Ypos = Ypos + 14
        Draw_Line_Soft(ev, New Point(5, Ypos), New Point(35, Ypos))
        Draw_Line_Soft(ev, New Point(40, Ypos), New Point(115, Ypos))
        Draw_Line_Soft(ev, New Point(120, Ypos), New Point(325, Ypos))
        Draw_Line_Soft(ev, New Point(330, Ypos), New Point(350, Ypos))

        Draw_Line_Soft(ev, New Point(405, Ypos), New Point(435, Ypos))
        Draw_Line_Soft(ev, New Point(440, Ypos), New Point(515, Ypos))
        Draw_Line_Soft(ev, New Point(520, Ypos), New Point(725, Ypos))
        Draw_Line_Soft(ev, New Point(730, Ypos), New Point(750, Ypos))

        Ypos = Ypos + 7
        Return Ypos

    End Function

    '******************************************************************************************************************************
    Function Check_replenish_History() As Boolean

        ' Counts history rows in the chosen period and shows a message when there are none. If the
        ' connection cannot be opened, the count stays 0 and the same message appears.
        Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
        Dim NoOfRecs As Integer = 0

        If Common.OpenConnection2(SQL_Conn.Conn, Common.History_DataBase, True, False) = True Then

            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "" & _
                                     "SELECT COUNT(*) FROM HIST_PTL_RACK"
            SQL_Conn.Cmd.CommandText += " WHERE TSTAMP >= @FromDate AND TSTAMP < @ToDate"
            ' The upper bound is midnight of the day after the To date, compared with a strict
            ' less-than, so the whole To day is included. The From bound keeps the picker's time
            ' of day.
            SQL_Conn.Cmd.Parameters.AddWithValue("@FromDate", Format(Rpt_From_TimePicker.Value, "yyyy-MM-dd HH:mm:ss"))
            SQL_Conn.Cmd.Parameters.AddWithValue("@ToDate", Format(Rpt_To_TimePicker.Value.AddDays(1), "yyyy-MM-dd"))

            NoOfRecs = SQL_Conn.Cmd.ExecuteScalar()
            SQL_Conn.Conn.Close()
        End If

        If NoOfRecs = 0 Then
            MsgBox("No Records found that Match your Criteria !", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Works on the in-memory rack list rather than the database. It returns True as soon as any
    ''' entry's expiry date is before today plus 90 days, which includes stock already expired; an
    ''' empty list gives the message and False.
    ''' </summary>
    Function Check_About_To_Expire() As Boolean

        For t = 1 To NDC_Rack_List.Count
            Dim Next_Rack_Info As PTL_Rack_Struc = NDC_Rack_List(t - 1)
            Dim Expiry As Date
            Dim Expiry_Comp As Date

            Expiry = Next_Rack_Info.Expiry.Date
            Expiry_Comp = Now
            Expiry_Comp = Expiry_Comp.AddDays(90)
            If Expiry < Expiry_Comp.Date Then
                Return True
            End If
        Next

        MsgBox("No Records found that Match your Criteria !", MsgBoxStyle.Exclamation)
        Return False

    End Function

    '*******************************************************************************************************************************
    Sub Calcpage_NDC_Usage(sender As Object, ByRef ev As PrintPageEventArgs)

        ' Records the NDC usage report: quantities summed per drawer, medicine and NDC over the
        ' period, in two columns per page. Rows are 15 apart, with an extra 6 between drawers, and
        ' a column is full once Ypos reaches 1000. Starting at 74, a column without drawer gaps
        ' holds 62 rows (74 + 15 × 62 = 1004).
        Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
        Dim Ypos As Single
        Dim Xpos As Integer
        Dim SavedYPOS As Integer
        Dim OldDrawerNo As Integer = 0

        Ypos = Print_Header(ev, "NDC Usage")
        Ypos = Print_Header2_NDC_Usage(ev, Ypos)
        SavedYPOS = Ypos
        OldDrawerNo = 0

        Report_Info_No = 0
        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near
        Xpos = 0

        If Common.OpenConnection2(SQL_Conn.Conn, Common.Stats_DataBase, True, False) = True Then

            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "" & _
                                     "SELECT DRAWER_NO, MED_NAME, NDC, SUM(QTY) FROM PTL_RACK_STATS"

            SQL_Conn.Cmd.CommandText += " WHERE TSTAMP >= @FromDate AND TSTAMP < @ToDate"
            SQL_Conn.Cmd.Parameters.AddWithValue("@FromDate", Format(Rpt_From_TimePicker.Value, "yyyy-MM-dd HH:mm:ss"))
            SQL_Conn.Cmd.Parameters.AddWithValue("@ToDate", Format(Rpt_To_TimePicker.Value.AddDays(1), "yyyy-MM-dd"))

            SQL_Conn.Cmd.CommandText += " GROUP BY DRAWER_NO, MED_NAME, NDC"
            SQL_Conn.Cmd.CommandText += " ORDER BY DRAWER_NO"

            SQL_Conn.Rdr = SQL_Conn.Cmd.ExecuteReader()

            While SQL_Conn.Rdr.Read()

                ' OldDrawerNo starts at 0, so no gap goes above the first row. DRAWER_NO must read
                ' as an integer for CInt.
                If OldDrawerNo <> CInt(SQL_Conn.Rdr(0).ToString) And OldDrawerNo <> 0 Then
                    Ypos = Ypos + 6
                End If

                Print_Information_Soft(ev, SQL_Conn.Rdr(0).ToString, ArialNarrow8Reg, Xpos + 5, Ypos, Orient)
                Print_Information_Soft(ev, SQL_Conn.Rdr(2).ToString, ArialNarrow8Reg, Xpos + 40, Ypos, Orient)
                Print_Information_Soft(ev, SQL_Conn.Rdr(1).ToString, ArialNarrow8Reg, Xpos + 120, Ypos, Orient)
                ' SUM(QTY) arrives as an Object and is converted to a String for the call.
                Print_Information_Soft(ev, SQL_Conn.Rdr(3), ArialNarrow8Reg, Xpos + 330, Ypos, Orient)
                Ypos = Ypos + 15
                OldDrawerNo = CInt(SQL_Conn.Rdr(0).ToString)

                ' When the left column is full, rows continue in the right column at the first
                ' row's Y. When the right column is full, a new page starts; PageNo is raised
                ' before the headers so they are tagged with the new page.
                If Ypos >= 1000 And Xpos = 400 Then
                    PageNo += 1
                    Ypos = Print_Header(ev, "NDC USage")
                    Ypos = Print_Header2_NDC_Usage(ev, Ypos)
                    Xpos = 0
                ElseIf Ypos >= 1000 And Xpos = 0 Then
                    Xpos = 400
                    Ypos = SavedYPOS
                End If
            End While

            SQL_Conn.Rdr.Close()
            SQL_Conn.Conn.Close()
        End If

        ' Resets page numbering so Print_Label replays from page 1.
        PageNo = 1

    End Sub
    Function Check_NDC_Usage() As Boolean

        Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
        Dim NoOfRecs As Integer = 0

        If Common.OpenConnection2(SQL_Conn.Conn, Common.Stats_DataBase, True, False) = True Then

            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "" & _
                                     "SELECT COUNT(*) FROM PTL_RACK_STATS"
            SQL_Conn.Cmd.CommandText += " WHERE TSTAMP >= @FromDate AND TSTAMP < @ToDate"
            SQL_Conn.Cmd.Parameters.AddWithValue("@FromDate", Format(Rpt_From_TimePicker.Value, "yyyy-MM-dd HH:mm:ss"))
            SQL_Conn.Cmd.Parameters.AddWithValue("@ToDate", Format(Rpt_To_TimePicker.Value.AddDays(1), "yyyy-MM-dd"))

            NoOfRecs = SQL_Conn.Cmd.ExecuteScalar()
            SQL_Conn.Conn.Close()
        End If

        If NoOfRecs = 0 Then
            MsgBox("No Records found that Match your Criteria !", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True

    End Function

    '*******************************************************************************************************************************
    Sub Calcpage_Replenish_History(sender As Object, ByRef ev As PrintPageEventArgs)

        ' Records the replenish history in a single column ordered by drawer, with the same 6-unit
        ' gap between drawers and a new page once Ypos reaches 1000.
        Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
        Dim Ypos As Single
        Dim OneLine As String = ""
        Dim OldDrawerNo As Integer = 0

        Ypos = Print_Header(ev, "Pill Rack Replenish History")
        Ypos = Print_Header2_Repl_Hist(ev, Ypos)

        OldDrawerNo = 0

        Report_Info_No = 0
        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near

        If Common.OpenConnection2(SQL_Conn.Conn, Common.History_DataBase, True, False) = True Then

            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "" & _
                                     "SELECT DRAWER_NO, NDC, NAME, BATCH, EXPIRY, TSTAMP FROM HIST_PTL_RACK"

            SQL_Conn.Cmd.CommandText += " WHERE TSTAMP >= @FromDate AND TSTAMP < @ToDate"
            SQL_Conn.Cmd.Parameters.AddWithValue("@FromDate", Format(Rpt_From_TimePicker.Value, "yyyy-MM-dd HH:mm:ss"))
            SQL_Conn.Cmd.Parameters.AddWithValue("@ToDate", Format(Rpt_To_TimePicker.Value.AddDays(1), "yyyy-MM-dd"))

            SQL_Conn.Cmd.CommandText += " ORDER BY DRAWER_NO"

            SQL_Conn.Rdr = SQL_Conn.Cmd.ExecuteReader()

            While SQL_Conn.Rdr.Read()

                If OldDrawerNo <> CInt(SQL_Conn.Rdr(0).ToString) And OldDrawerNo <> 0 Then
                    Ypos = Ypos + 6
                End If

                Print_Information_Soft(ev, SQL_Conn.Rdr(0).ToString, ArialNarrow8Reg, 5, Ypos, Orient)
                Print_Information_Soft(ev, SQL_Conn.Rdr(5).ToString, ArialNarrow8Reg, 40, Ypos, Orient)
                Print_Information_Soft(ev, SQL_Conn.Rdr(1).ToString, ArialNarrow8Reg, 150, Ypos, Orient)
                Print_Information_Soft(ev, SQL_Conn.Rdr(2), ArialNarrow8Reg, 230, Ypos, Orient)

                ' Batch and expiry share the last column, and each part is added only when
                ' present. An expiry whose text contains 2099 is left out, the same year the rack
                ' layout skips.
                OneLine = ""
                If SQL_Conn.Rdr(3).ToString.Length > 0 Then OneLine += "Batch :   " & (SQL_Conn.Rdr(3).ToString.Trim) & "   "
                If SQL_Conn.Rdr(4).ToString.Trim.Length > 0 Then
                    If Not SQL_Conn.Rdr(4).ToString.Contains("2099") Then OneLine += "Expiry : " & (SQL_Conn.Rdr(4).ToString.Trim)
                End If

                If OneLine.Trim.Length > 0 Then
                    Print_Information_Soft(ev, OneLine, ArialNarrow8Reg, 400, Ypos, Orient)
                End If
                Ypos = Ypos + 15

                OldDrawerNo = CInt(SQL_Conn.Rdr(0).ToString)

                If Ypos >= 1000 Then
                    PageNo += 1
                    Ypos = Print_Header(ev, "Pill Rack Replenish History")
                    Ypos = Print_Header2_Repl_Hist(ev, Ypos)
                End If
            End While


            SQL_Conn.Rdr.Close()
            SQL_Conn.Conn.Close()
        End If

        PageNo = 1

    End Sub

    '******************************************************************************************************************************

    Function Check_Rack_Setup() As Boolean

        ' Checks the in-memory rack list rather than the database; an empty list stops the report
        ' with its own message.
        If NDC_Rack_List.Count = 0 Then
            MsgBox("No setup currently done in Rack", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Records one row per rack entry: a 340 by 42 text box with a 42 by 42 photo box beside it, 23
    ''' rows per column and two columns per page. Rows stack without gaps because Ypos advances by
    ''' Box1.Width, which is 42 at that point; the 23rd row ends at 65 + 23 × 42 = 1031.
    ''' </summary>
    Sub Calcpage_Rack_Setup(sender As Object, ByRef ev As PrintPageEventArgs)

        Dim Ypos As Single
        Dim Xpos As Integer
        Dim OneString As String = ""

        Dim Image As Image = Nothing

        ' Rows start at a fixed Y of 65 rather than at the position Print_Header returns.
        Print_Header(ev, "Pill Rack Setup")

        Xpos = 5
        Ypos = 65

        ' Sorts the shared rack list in place, in its default order.
        NDC_Rack_List.Sort()

        Report_Info_No = 0
        Box1.Height = 42

        For t = 1 To NDC_Rack_List.Count
            Orient.Alignment = StringAlignment.Near
            Orient.LineAlignment = StringAlignment.Near
            Box1.Width = 340
            Box1.X = Xpos
            Box1.Y = Ypos

            Draw_Rectangle_Soft(ev, Box1)
            Print_Information_Soft(ev, NDC_Rack_List(t - 1).Drawer_No.ToString, ArialNarrow8Reg, Xpos + 5, Ypos, Orient)
            Print_Information_Soft(ev, NDC_Rack_List(t - 1).NDC, ArialNarrow8Reg, Xpos + 40, Ypos, Orient)
            ' Names longer than 60 characters are cut to 60 and marked with an ellipsis.
            If NDC_Rack_List(t - 1).Name.Trim.Length > 60 Then
                Print_Information_Soft(ev, NDC_Rack_List(t - 1).Name.Substring(0, 60) & "...", ArialNarrow8Reg, Xpos + 40, Ypos + 14, Orient)
            Else
                Print_Information_Soft(ev, NDC_Rack_List(t - 1).Name, ArialNarrow8Reg, Xpos + 40, Ypos + 14, Orient)
            End If

            OneString = ""
            If NDC_Rack_List(t - 1).Batch.Trim.Length > 0 Then
                OneString += "Batch : " & NDC_Rack_List(t - 1).Batch.Trim & "   "
            End If
            ' The expiry is shown unless its year is 2099.
            If NDC_Rack_List(t - 1).Expiry.Year <> 2099 Then
                OneString += "Expiry : " & Format(NDC_Rack_List(t - 1).Expiry, Expiry_Format)
            End If

            If OneString.Trim.Length > 0 Then
                Print_Information_Soft(ev, OneString, ArialNarrow8Reg, Xpos + 40, Ypos + 28, Orient)
            End If

            Box1.X += Box1.Width
            Box1.Width = 42
            Draw_Rectangle_Soft(ev, Box1)

            ' The placeholder is used only for its aspect ratio at layout time. Its Tag carries
            ' MED_PHOTO plus the NDC, so Print_Label fetches the real pill photo when printing.
            Image = My.Resources.No_Image
            Image.Tag = "MED_PHOTO" & NDC_Rack_List(t - 1).NDC
            Print_Boxed_Image_Soft(ev, Image, Box1.X, Box1.Y, Box1.Width, Box1.Height)
            Ypos = Ypos + Box1.Width

            ' Stopping at the last entry keeps a count that is an exact multiple of 23 or 46 from
            ' moving to an empty column or recording a header on an empty extra page.
            If t = NDC_Rack_List.Count Then Exit For

            ' Tested before Mod 23 because every multiple of 46 is also a multiple of 23. After
            ' row 23 the second column starts at X 405; after row 46 a new page starts.
            If t Mod 46 = 0 Then
                PageNo += 1
                Xpos = 5
                Ypos = 65
                Print_Header(ev, "Pill Rack Setup")
            ElseIf t Mod 23 = 0 Then
                Xpos += 400
                Ypos = 65
            End If

        Next

        PageNo = 1

    End Sub

    '******************************************************************************************************************************
    Sub Calcpage_About_To_Expire(sender As Object, ByRef ev As PrintPageEventArgs)

        ' Uses the rack setup layout but keeps only entries whose expiry date is before today plus
        ' 90 days, and always prints the expiry.
        Dim Ypos As Single
        Dim Xpos As Integer
        Dim OneString As String = ""
        Dim Next_Rack_Info As PTL_Rack_Struc
        Dim Image As Image = Nothing
        Dim Printed_Rows As Integer = 0

        Print_Header(ev, "Pill Rack Meds to Expire within 90 Days")

        Xpos = 5
        Ypos = 65

        NDC_Rack_List.Sort()

        Report_Info_No = 0
        Box1.Height = 42

        For t = 1 To NDC_Rack_List.Count
            Orient.Alignment = StringAlignment.Near
            Orient.LineAlignment = StringAlignment.Near
            Box1.Width = 340
            Box1.X = Xpos
            Box1.Y = Ypos
            Dim Expiry_Comp As Date

            Expiry_Comp = Now
            Expiry_Comp = Expiry_Comp.AddDays(90)

            Next_Rack_Info = NDC_Rack_List(t - 1)

            ' Later-expiring entries are skipped without taking a slot, so column and page breaks
            ' count Printed_Rows rather than t.
            If Next_Rack_Info.Expiry.Date >= Expiry_Comp.Date Then Continue For
            Printed_Rows += 1

            Draw_Rectangle_Soft(ev, Box1)

            Print_Information_Soft(ev, NDC_Rack_List(t - 1).Drawer_No.ToString, ArialNarrow8Reg, Xpos + 5, Ypos, Orient)
            Print_Information_Soft(ev, NDC_Rack_List(t - 1).NDC, ArialNarrow8Reg, Xpos + 40, Ypos, Orient)
            If NDC_Rack_List(t - 1).Name.Trim.Length > 60 Then
                Print_Information_Soft(ev, NDC_Rack_List(t - 1).Name.Substring(0, 60) & "...", ArialNarrow8Reg, Xpos + 40, Ypos + 14, Orient)
            Else
                Print_Information_Soft(ev, NDC_Rack_List(t - 1).Name, ArialNarrow8Reg, Xpos + 40, Ypos + 14, Orient)
            End If

            OneString = ""
            If NDC_Rack_List(t - 1).Batch.Trim.Length > 0 Then
                OneString += "Batch : " & NDC_Rack_List(t - 1).Batch.Trim & "   "
            End If
            OneString += "Expiry : " & Format(NDC_Rack_List(t - 1).Expiry, Expiry_Format)
            Print_Information_Soft(ev, OneString, ArialNarrow8Reg, Xpos + 40, Ypos + 28, Orient)

            Box1.X += Box1.Width
            Box1.Width = 42
            Draw_Rectangle_Soft(ev, Box1)

            Image = My.Resources.No_Image
            Image.Tag = "MED_PHOTO" & NDC_Rack_List(t - 1).NDC
            Print_Boxed_Image_Soft(ev, Image, Box1.X, Box1.Y, Box1.Width, Box1.Height)
            Ypos = Ypos + Box1.Width

            ' This test still uses t, the position in the full list.
            If t = NDC_Rack_List.Count Then Exit For

            If Printed_Rows Mod 46 = 0 Then
                PageNo += 1
                Xpos = 5
                Ypos = 65
                Print_Header(ev, "Pill Rack Meds to Expire within 90 Days")
            ElseIf Printed_Rows Mod 23 = 0 Then
                Xpos += 400
                Ypos = 65
            End If
        Next

        PageNo = 1

    End Sub

    '******************************************************************************************************************************
    Function Print_Header(ByRef ev As PrintPageEventArgs, ByVal Rpt_Name As String) As Single

        ' Records the page header on the current page: the date and application logo at top right,
        ' the pharmacy name, address and phone at left, and the report title centred on X 425.
        ' Returns 53, the Y where the column headings start.
        Dim OneLine As String

        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near

        OneLine = "Date : " & Format(Today, "MM/dd/yyyy")
        Print_Information_Soft(ev, OneLine, ArialNarrow10Bold, 700, 10, Orient)
        ' An 80 by 16 box; Print_Boxed_Image_Soft keeps the logo's aspect ratio inside it.
        Print_Boxed_Image_Soft(ev, App_Logo, 720, 25, 80, 16)

        OneLine = Config.Common.Pharm_Name.TrimEnd
        Print_Information_Soft(ev, OneLine, ArialNarrow10Bold, 10, 10, Orient)

        OneLine = Config.Common.Pharm_Adr1.TrimEnd & ", " & Config.Common.Pharm_Adr2.Trim
        Print_Information_Soft(ev, OneLine, ArialNarrow8Reg, 10, 25, Orient)

        OneLine = Config.Common.Pharm_City.TrimEnd & ", " & Config.Common.Pharm_State.Trim & " " & Config.Common.Pharm_Zip.Trim & ", " & Config.Common.Pharm_Phone
        Print_Information_Soft(ev, OneLine, ArialNarrow8Reg, 10, 38, Orient)

        ' Orient is shared, so Alignment is set back to Near after the title for whatever is recorded next.
        Orient.Alignment = StringAlignment.Center
        Orient.LineAlignment = StringAlignment.Near
        ' With Center alignment and a point location, the title is centred horizontally on X 425
        ' rather than starting there.
        Print_Information_Soft(ev, Rpt_Name, ArialNarrow16Bold, 425, 10, Orient)
        Orient.Alignment = StringAlignment.Near

        Return 53

    End Function

    '*******************************************************************************************************************************
    '*******************************************************************************************************************************

    Function Check_Batch_Usage() As Boolean

        ' Works like the NDC usage check but counts only rows that have a batch, matching what
        ' Calcpage_Batch_Usage selects.
        Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
        Dim NoOfRecs As Integer = 0

        If Common.OpenConnection2(SQL_Conn.Conn, Common.Stats_DataBase, True, False) = True Then

            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "" & _
                                     "SELECT COUNT(*) FROM PTL_RACK_STATS"
            SQL_Conn.Cmd.CommandText += " WHERE TSTAMP >= @FromDate AND TSTAMP < @ToDate"
            SQL_Conn.Cmd.Parameters.AddWithValue("@FromDate", Format(Rpt_From_TimePicker.Value, "yyyy-MM-dd HH:mm:ss"))
            SQL_Conn.Cmd.Parameters.AddWithValue("@ToDate", Format(Rpt_To_TimePicker.Value.AddDays(1), "yyyy-MM-dd"))

            SQL_Conn.Cmd.CommandText += " AND BATCH <> ''"

            NoOfRecs = SQL_Conn.Cmd.ExecuteScalar()
            SQL_Conn.Conn.Close()
        End If

        If NoOfRecs = 0 Then
            MsgBox("No Records found that Match your Criteria !", MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True

    End Function

    '*******************************************************************************************************************************
    Sub Calcpage_Batch_Usage(sender As Object, ByRef ev As PrintPageEventArgs)

        ' Records batch usage: for each batch, expiry, medicine and NDC, the summed quantity and
        ' the first and last timestamps in the period. Rows are grouped by NDC; the NDC and name
        ' appear only on a group's first row, which also gets an extra 6 units above it.
        Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
        Dim Ypos As Single
        Dim SavedYPOS As Integer
        Dim Xpos As Integer
        Dim OldNDC As String = ""

        Ypos = Print_Header(ev, "Batch Usage")
        Ypos = Print_Header2_Batch_Usage(ev, Ypos)
        SavedYPOS = Ypos

        Report_Info_No = 0
        Orient.Alignment = StringAlignment.Near
        Orient.LineAlignment = StringAlignment.Near
        Xpos = 0

        If Common.OpenConnection2(SQL_Conn.Conn, Common.Stats_DataBase, True, False) = True Then

            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "" & _
                                     "SELECT BATCH, EXPIRY, MED_NAME, NDC, SUM(QTY), MIN(TSTAMP), MAX(TSTAMP) FROM PTL_RACK_STATS"

            SQL_Conn.Cmd.CommandText += " WHERE TSTAMP >= @FromDate AND TSTAMP < @ToDate"
            SQL_Conn.Cmd.Parameters.AddWithValue("@FromDate", Format(Rpt_From_TimePicker.Value, "yyyy-MM-dd HH:mm:ss"))
            SQL_Conn.Cmd.Parameters.AddWithValue("@ToDate", Format(Rpt_To_TimePicker.Value.AddDays(1), "yyyy-MM-dd"))

            SQL_Conn.Cmd.CommandText += " AND BATCH <> ''"

            SQL_Conn.Cmd.CommandText += " GROUP BY BATCH, EXPIRY, MED_NAME, NDC"
            ' ORDER BY NDC, 6 sorts by NDC and then by the sixth selected column, MIN(TSTAMP), so
            ' a drug's batches appear in the order they were first used.
            SQL_Conn.Cmd.CommandText += " ORDER BY NDC, 6"

            SQL_Conn.Rdr = SQL_Conn.Cmd.ExecuteReader()

            While SQL_Conn.Rdr.Read()

                If OldNDC <> SQL_Conn.Rdr(3).ToString Then
                    Ypos = Ypos + 6
                    Print_Information_Soft(ev, SQL_Conn.Rdr(3).ToString, ArialNarrow8Reg, Xpos + 5, Ypos, Orient)
                    Print_Information_Soft(ev, SQL_Conn.Rdr(2).ToString, ArialNarrow8Reg, Xpos + 75, Ypos, Orient)
                End If
                Print_Information_Soft(ev, SQL_Conn.Rdr(0).ToString, ArialNarrow8Reg, Xpos + 300, Ypos, Orient)

                Print_Information_Soft(ev, SQL_Conn.Rdr(1), ArialNarrow8Reg, Xpos + 410, Ypos, Orient)

                Print_Information_Soft(ev, SQL_Conn.Rdr(4), ArialNarrow8Reg, Xpos + 560, Ypos, Orient)

                ' Both timestamps pass through Cmn_NonSQL.REturn_Date, with #12/31/2099# as its
                ' second argument, and print as year-month-day.
                Print_Information_Soft(ev, "From : " & Format(Cmn_NonSQL.REturn_Date(SQL_Conn.Rdr(5).ToString, #12/31/2099#), "yyyy-MM-dd"), ArialNarrow8Reg, Xpos + 610, Ypos, Orient)
                Print_Information_Soft(ev, "To : " & Format(Cmn_NonSQL.REturn_Date(SQL_Conn.Rdr(6).ToString, #12/31/2099#), "yyyy-MM-dd"), ArialNarrow8Reg, Xpos + 700, Ypos, Orient)

                Ypos = Ypos + 15

                OldNDC = SQL_Conn.Rdr(3).ToString

                ' Rows reach X 700 plus their text, so this report uses one column and starts a
                ' new page once Ypos reaches 1000, with the headers tagged with the new page.
                If Ypos >= 1000 Then
                    PageNo += 1
                    Ypos = Print_Header(ev, "Batch USage")
                    Ypos = Print_Header2_Batch_Usage(ev, Ypos)
                    Xpos = 0
                ElseIf Ypos >= 1000 And Xpos = 0 Then
                    Xpos = 400
                    Ypos = SavedYPOS
                End If

            End While

            SQL_Conn.Rdr.Close()
            SQL_Conn.Conn.Close()
        End If

        PageNo = 1

    End Sub

    ''' <summary>
    ''' The headings line up with the X offsets Calcpage_Batch_Usage uses. Like the other heading
    ''' methods, this returns Ypos + 21, where the first data row goes.
    ''' </summary>
    Function Print_Header2_Batch_Usage(ByRef ev As PrintPageEventArgs, ByVal Ypos As Single) As Single

        Print_Information_Soft(ev, "NDC No", ArialNarrow10Bold, 5, Ypos, Orient)
        Print_Information_Soft(ev, "Drug Name", ArialNarrow10Bold, 75, Ypos, Orient)
        Print_Information_Soft(ev, "Batch", ArialNarrow10Bold, 300, Ypos, Orient)
        Print_Information_Soft(ev, "Expiry", ArialNarrow10Bold, 410, Ypos, Orient)
        Print_Information_Soft(ev, "Qty", ArialNarrow10Bold, 560, Ypos, Orient)
        Print_Information_Soft(ev, "Date Range", ArialNarrow10Bold, 610, Ypos, Orient)

        Ypos = Ypos + 14
        Draw_Line_Soft(ev, New Point(5, Ypos), New Point(70, Ypos))
        Draw_Line_Soft(ev, New Point(75, Ypos), New Point(295, Ypos))
        Draw_Line_Soft(ev, New Point(300, Ypos), New Point(405, Ypos))
        Draw_Line_Soft(ev, New Point(410, Ypos), New Point(555, Ypos))
        Draw_Line_Soft(ev, New Point(560, Ypos), New Point(605, Ypos))
        Draw_Line_Soft(ev, New Point(610, Ypos), New Point(755, Ypos))
        Ypos = Ypos + 7
        Return Ypos

    End Function

End Class
