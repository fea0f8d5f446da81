' Handles the report-configuration form's image, font and tab-drawing events, and switches stored
' settings into and out of an error-view mode. Image Choose handlers pass a text box's current
' path to Choose_Image, which shows the shared file dialog, stores an accepted file through
' Common.Insert_Config_Image_in_DB and returns the path to put back in the box. Font handlers run
' Return_Font to get a Name##Size##Style string into a Config.Rpt field, then Set_Grid_Font shows
' that font on the section's grid. Change_Config_For_View snapshots and overwrites selected rows
' on the server and in the local SQLite store, and Restore_Original_Config writes a list of such
' snapshot rows back one by one.
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports Common_Non_SQL

Partial Module Main_Module

#Region "[[[ CLICK PROCs to DISP & STORE Images from FILE to DB ]]]"

    Private Sub PRofile_Bot_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.Profile_Bot_Image.Text = Main_Module.Choose_Image(Form1.Profile_Bot_Image.Text)
    End Sub

    ''' <summary>
    ''' Clearing only empties the text box; an image already written to the database by Choose_Image
    ''' is left there.
    ''' </summary>
    Private Sub Profile_Bot_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.Profile_Bot_Image.Text = ""
    End Sub

    Private Sub RxList_Top_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.RXList_Top_Image.Text = Main_Module.Choose_Image(Form1.RXList_Top_Image.Text)
    End Sub

    Private Sub RXList_Top_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.RXList_Top_Image.Text = ""
    End Sub

    Private Sub RxList_Bot_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.Rxlist_Bot_Image.Text = Main_Module.Choose_Image(Form1.Rxlist_Bot_Image.Text)
    End Sub

    Private Sub RXList_Bot_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.Rxlist_Bot_Image.Text = ""
    End Sub

    Private Sub MDC_Top_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.MDC_Top_Image.Text = Main_Module.Choose_Image(Form1.MDC_Top_Image.Text)
    End Sub

    Private Sub MDC_Bot_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.MDC_Bot_Image.Text = Main_Module.Choose_Image(Form1.MDC_Bot_Image.Text)
    End Sub

    Private Sub MDC_Bot_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.MDC_Bot_Image.Text = ""
    End Sub

    Private Sub MDC_Top_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.MDC_Top_Image.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or Initial_Image when the dialog is cancelled or the file is too
    ''' large. The click handlers assign the result directly, so in either of those cases the image
    ''' text box keeps its value.
    ''' </summary>
    Public Function Choose_Image(ByVal Initial_Image As String) As String
        Dim Image_Info As System.IO.FileInfo
        Dim New_Image As String = Initial_Image

        ' The filter string alternates display text and patterns separated by '|'; the first entry
        ' lists all five extensions, and each later entry narrows the list to one type.
        Form1.OpenFileDialog1.Filter = "Image Files | *.jpg;*.jpeg;*.bmp;*.gif;*.png; " _
                                        & "|JPEG | *.jpg;*.jpeg" _
                                        & "|Bitmap|*.bmp" _
                                        & "|GIF |*.gif" _
                                        & "|PNG |*.png"
        ' The dialog is only pointed at the old file when that file still exists on disk;
        ' otherwise it keeps whatever directory and file name the shared dialog held from its last
        ' use.
        If My.Computer.FileSystem.FileExists(Initial_Image) Then
            Image_Info = My.Computer.FileSystem.GetFileInfo(Initial_Image)
            Form1.OpenFileDialog1.InitialDirectory = Image_Info.DirectoryName
            Form1.OpenFileDialog1.FileName = Image_Info.Name
        End If

        If Form1.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Image_Info = My.Computer.FileSystem.GetFileInfo(Form1.OpenFileDialog1.FileName)
            ' Length is in bytes and the test is strictly greater, so a file of exactly 1,000,000
            ' bytes is accepted, while one of 1,000,001 bytes is rejected and New_Image stays the
            ' initial path.
            If Image_Info.Length > 1000000 Then
                MsgBox("Maximum file Size for Images Is 1 MegaByte" & vbCrLf _
                       & vbCrLf & "Please shrink your image Or choose a different one", MsgBoxStyle.Critical)
            Else
                New_Image = Form1.OpenFileDialog1.FileName
                ' The file goes into the database as soon as it is accepted, before the returned
                ' path reaches the caller's text box.
                Common.Insert_Config_Image_in_DB(New_Image, 0, True)
            End If
        End If

        Return New_Image
    End Function

    ''' <summary>
    ''' Owner-draws each tab header: the selected tab gets a tan background and the others white,
    ''' with the page's own ForeColor used for text centred both ways. sender is used late-bound as
    ''' the TabControl for its TabPages, SelectedIndex and Font. The control raises DrawItem only
    ''' when its DrawMode is owner-draw.
    ''' </summary>
    Private Sub TabControl_DrawItem(sender As Object, e As Windows.Forms.DrawItemEventArgs)
        Dim MyTP As TabPage = sender.TabPages(e.Index)
        Dim g As Graphics = e.Graphics
        Dim br As Brush
        Dim sf As New StringFormat
        ' Both text rectangles inset the bounds by one pixel at top and bottom (Y + 1, Height -
        ' 2); for a 20-pixel-high tab the text area is 18 pixels tall, starting one pixel down.
        ' The background fill still covers the full e.Bounds.
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 1, e.Bounds.Width, e.Bounds.Height - 2)
        Dim rr As New Rectangle(e.Bounds.X, e.Bounds.Y + 1, e.Bounds.Width, e.Bounds.Height - 2)
        Dim s As String
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        'Selected Tab Color Settings
        s = MyTP.Text
        ' The selected branch draws into rr (Rectangle) and the other into r (RectangleF); both
        ' have the same geometry, so the branches differ only in background colour.
        If sender.SelectedIndex = e.Index Then
            br = New SolidBrush(Color.Tan)
            g.FillRectangle(br, e.Bounds)
            ' Each brush is disposed before the next one is created, and the last one after the
            ' branch, so no brush outlives the paint call.
            br.Dispose()
            br = New SolidBrush(MyTP.ForeColor)
            g.DrawString(s, sender.Font, br, rr, sf)
        Else
            br = New SolidBrush(Color.White)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New SolidBrush(MyTP.ForeColor)
            g.DrawString(s, sender.Font, br, r, sf)
        End If
        br.Dispose()
        sf.Dispose()
    End Sub

    Private Sub MVR_Top_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.MVR_Top_Image.Text = Main_Module.Choose_Image(Form1.MVR_Top_Image.Text)
    End Sub

    Private Sub MVR_Bot_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.MVR_Bot_Image.Text = Main_Module.Choose_Image(Form1.MVR_Bot_Image.Text)
    End Sub

    Private Sub MVR_Bot_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.MVR_Bot_Image.Text = ""
    End Sub

    Private Sub MVR_Top_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.MVR_Top_Image.Text = ""
    End Sub

    Public Function Return_Font(ByVal in_Font As String) As String
        'This Proc Retrieves the Displayed Font from the Config_Font Variable and returns the font in String Form
        Dim Out_Font As String = ""


        'FOR FONT Selection
        Form1.FontDialog1.AllowVerticalFonts = False
        ' The dialog is limited to sizes 3 to 32 points, hides Apply and the effects section (no
        ' underline, strikeout or colour choices) and blocks script changes. These settings are
        ' set again on every call because the dialog object is shared.
        Form1.FontDialog1.FontMustExist = True
        Form1.FontDialog1.MinSize = 3
        Form1.FontDialog1.MaxSize = 32
        Form1.FontDialog1.ShowApply = False
        Form1.FontDialog1.ShowEffects = False
        Form1.FontDialog1.AllowScriptChange = False

        ' This assignment sits outside the Try, so an exception while converting in_Font is not
        ' caught by the handler below.
        Form1.FontDialog1.Font = Cmn_NonSQL.Convert_Config_Font(in_Font)
        Try
            If Form1.FontDialog1.ShowDialog() = DialogResult.OK Then
                ' Style is joined with &, which in VB gives the enum's numeric value, so Arial 12
                ' Bold becomes 'Arial##12##1'. Size.ToString follows the current culture, so a
                ' 10.5-point size can appear as 10.5 or 10,5.
                Out_Font = Form1.FontDialog1.Font.Name & "##" _
                         & Form1.FontDialog1.Font.Size.ToString & "##" _
                         & Form1.FontDialog1.Font.Style
            Else
                ' Cancelling keeps in_Font, so the section keeps its current font.
                Out_Font = in_Font
            End If
        Catch mbe As Exception
            ' When the dialog throws, in_Font is returned, so the caller keeps the current
            ' font.
            Out_Font = in_Font
            MsgBox("Font Not Supported.  Please choose another one")
        End Try

        Return Out_Font
    End Function
    ''' <summary>
    ''' Shows the decoded font in column 0's header and applies it to the rows present at the time
    ''' of the call. The grid needs at least one column; an empty grid gets only the header update.
    ''' </summary>
    Public Sub Set_Grid_Font(ByVal Grid As DataGridView, ByVal Fnt As String)
        Dim tmp_Font As Font
        tmp_Font = Cmn_NonSQL.Convert_Config_Font(Fnt)

        ' Unlike the string built by Return_Font, the header uses Style.ToString, which gives
        ' names, e.g. 'Bold, Italic' for a combined style.
        Grid.Columns(0).HeaderText = "Report Line -      Font: " & tmp_Font.Name & ",  Size: " & tmp_Font.Size.ToString & ",  Style: " & tmp_Font.Style.ToString

        Dim New_Font As Font = tmp_Font
        ' Fonts whose names contain '3 of 9' or '128' are shown in the rows as Arial Narrow 10
        ' regular, while the header and the Config.Rpt string still name the chosen font.
        If tmp_Font.Name.Contains("3 of 9") Or tmp_Font.Name.Contains("128") Then
            New_Font = New Font("Arial Narrow", 10, FontStyle.Regular, GraphicsUnit.Point)
        End If
        For i = 0 To Grid.RowCount - 1
            ' Every row is given the same Font object rather than a copy each.
            Grid.Rows(i).DefaultCellStyle.Font = New_Font
        Next
    End Sub

    Private Sub MAR_Bot_Font_Click(sender As Object, e As EventArgs)
        ' Each font handler follows this order: Return_Font replaces the Config.Rpt field, putting
        ' back the old value when the dialog is cancelled or throws, then Set_Grid_Font refreshes
        ' the matching grid from that field, so the grid shows the stored value.
        Config.Rpt.MAR_Bot_Font = Return_Font(Config.Rpt.MAR_Bot_Font)
        Set_Grid_Font(Form1.MAR_Bot_Text, Config.Rpt.MAR_Bot_Font)
    End Sub

    Private Sub MAR_Top_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MAR_Top_Font = Return_Font(Config.Rpt.MAR_Top_Font)
        Set_Grid_Font(Form1.MAR_Top_Text, Config.Rpt.MAR_Top_Font)
    End Sub

    Private Sub MAR_Top2_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MAR_Top2_Font = Return_Font(Config.Rpt.MAR_Top2_Font)
        Set_Grid_Font(Form1.MAR_Top2_Text, Config.Rpt.MAR_Top2_Font)
    End Sub

    Private Sub MAR_Sig_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MAR_Sig_Font = Return_Font(Config.Rpt.MAR_Sig_Font)
        Set_Grid_Font(Form1.MAR_Sig_Text, Config.Rpt.MAR_Sig_Font)
    End Sub

    Private Sub mor_Bot_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MOR_Bot_Font = Return_Font(Config.Rpt.MOR_Bot_Font)
        Set_Grid_Font(Form1.MOR_Bot_Text, Config.Rpt.MOR_Bot_Font)
    End Sub

    Private Sub mor_Top_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MOR_Top_Font = Return_Font(Config.Rpt.MOR_Top_Font)
        Set_Grid_Font(Form1.MOR_Top_Text, Config.Rpt.MOR_Top_Font)
    End Sub

    Private Sub mor_Top2_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MOR_Top2_Font = Return_Font(Config.Rpt.MOR_Top2_Font)
        Set_Grid_Font(Form1.MOR_Top2_Text, Config.Rpt.MOR_Top2_Font)
    End Sub

    Private Sub mor_Sig_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.MOR_Sig_Font = Return_Font(Config.Rpt.MOR_Sig_Font)
        Set_Grid_Font(Form1.MOR_Sig_Text, Config.Rpt.MOR_Sig_Font)
    End Sub

    Private Sub HDR2_Top_Choose_Click(sender As Object, e As EventArgs)
        Form1.HDR2_Top_Image.Text = Main_Module.Choose_Image(Form1.HDR2_Top_Image.Text)
    End Sub

    Private Sub HDR2_Top_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.HDR2_Top_Image.Text = ""
    End Sub

    Private Sub HDR2_Bot_Choose_Click(sender As Object, e As EventArgs)
        Form1.HDR2_Bot_Image.Text = Main_Module.Choose_Image(Form1.HDR2_Bot_Image.Text)
    End Sub

    Private Sub HDR2_Bot_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.HDR2_Bot_Image.Text = ""
    End Sub

    Private Sub HDR2_Bot_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.HDR2_Bot_Font = Return_Font(Config.Rpt.HDR2_Bot_Font)
        Set_Grid_Font(Form1.HDR2_Bot_Text, Config.Rpt.HDR2_Bot_Font)
    End Sub

    Private Sub HDR2_Top_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.HDR2_Top_Font = Return_Font(Config.Rpt.HDR2_Top_Font)
        Set_Grid_Font(Form1.HDR2_Top_Text, Config.Rpt.HDR2_Top_Font)
    End Sub

    Private Sub Pos_Bot_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.POS_Bot_Font = Return_Font(Config.Rpt.POS_Bot_Font)
        Set_Grid_Font(Form1.Pos_Bot_Text, Config.Rpt.POS_Bot_Font)
    End Sub

    Private Sub Pos_Top_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.POS_Top_Font = Return_Font(Config.Rpt.POS_Top_Font)
        Set_Grid_Font(Form1.POS_Top, Config.Rpt.POS_Top_Font)
    End Sub

    Private Sub PoC_Bot_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.POC_Bot_Font = Return_Font(Config.Rpt.POC_Bot_Font)
        Set_Grid_Font(Form1.POC_Bot, Config.Rpt.POC_Bot_Font)
    End Sub

    Private Sub PoC_Top_Font_Click(sender As Object, e As EventArgs)
        Config.Rpt.POC_Top_Font = Return_Font(Config.Rpt.POC_Top_Font)
        Set_Grid_Font(Form1.POC_Top, Config.Rpt.POC_Top_Font)
    End Sub

    Private Sub Profile_Bot_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.Profile_Bot_Font = Return_Font(Config.Rpt.Profile_Bot_Font)
        Set_Grid_Font(Form1.Profile_Bot_Text, Config.Rpt.Profile_Bot_Font)
    End Sub

    Private Sub Profile_Top_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.Profile_Top_Font = Return_Font(Config.Rpt.Profile_Top_Font)
        Set_Grid_Font(Form1.Profile_Top_Text, Config.Rpt.Profile_Top_Font)
    End Sub

    Private Sub RxList_Top_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.RXlist_Top_Font = Return_Font(Config.Rpt.RXlist_Top_Font)
        Set_Grid_Font(Form1.RXList_Top_Text, Config.Rpt.RXlist_Top_Font)
    End Sub

    Private Sub Rxlist_Bot_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.Rxlist_Bot_Font = Return_Font(Config.Rpt.Rxlist_Bot_Font)
        Set_Grid_Font(Form1.RxList_Bot_Text, Config.Rpt.Rxlist_Bot_Font)
    End Sub

    Private Sub PRN_Med_Sheet_Top_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.PRN_Med_Sheet_Top_Font = Return_Font(Config.Rpt.PRN_Med_Sheet_Top_Font)
        Set_Grid_Font(Form1.PRN_Med_Sheet_Top_Text, Config.Rpt.PRN_Med_Sheet_Top_Font)
    End Sub

    Private Sub PRN_Med_Sheet_Bot_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.PRN_Med_Sheet_Bot_Font = Return_Font(Config.Rpt.PRN_Med_Sheet_Bot_Font)
        Set_Grid_Font(Form1.PRN_Med_Sheet_Bot_Text, Config.Rpt.PRN_Med_Sheet_Bot_Font)
    End Sub

    Private Sub PRN_Med_Sheet_Top_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.PRN_Med_Sheet_Top_Image.Text = Main_Module.Choose_Image(Form1.PRN_Med_Sheet_Top_Image.Text)
    End Sub

    Private Sub PRN_Med_Sheet_Top_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.PRN_Med_Sheet_Top_Image.Text = ""
    End Sub

    Private Sub PRN_Med_Sheet_Bot_Image_Choose_Click(sender As Object, e As EventArgs)
        Form1.PRN_Med_Sheet_Bot_Image.Text = Main_Module.Choose_Image(Form1.PRN_Med_Sheet_Bot_Image.Text)
    End Sub

    Private Sub PRN_Med_Sheet_Bot_Image_Clear_Click(sender As Object, e As EventArgs)
        Form1.PRN_Med_Sheet_Bot_Image.Text = ""
    End Sub

    Private Sub MDC_Bot_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.MDC_Bot_Font = Return_Font(Config.Rpt.MDC_Bot_Font)
        Set_Grid_Font(Form1.MDC_Bot_Text, Config.Rpt.MDC_Bot_Font)
    End Sub

    Private Sub MDC_Top_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.MDC_Top_Font = Return_Font(Config.Rpt.MDC_Top_Font)
        Set_Grid_Font(Form1.MDC_Top_Text, Config.Rpt.MDC_Top_Font)
    End Sub

    Private Sub MVR_top_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.MVR_Top_Font = Return_Font(Config.Rpt.MVR_Top_Font)
        Set_Grid_Font(Form1.MVR_TOP, Config.Rpt.MVR_Top_Font)
    End Sub

    Private Sub MVR_Bot_Font_Choose_Click(sender As Object, e As EventArgs)
        Config.Rpt.MVR_Bot_Font = Return_Font(Config.Rpt.MVR_Bot_Font)
        Set_Grid_Font(Form1.MVR_BOT_Text, Config.Rpt.MVR_Bot_Font)
    End Sub

    ''' <summary>
    ''' The patient-address option is usable only while split is checked; unchecking split clears
    ''' the address box before disabling it, so a disabled box cannot stay checked.
    ''' </summary>
    Private Sub MDC_Split_Patient_CheckedChanged(sender As Object, e As EventArgs)
        If Form1.MDC_Split_Patient.Checked Then
            Form1.MDC_Patient_Address.Enabled = True
        Else
            Form1.MDC_Patient_Address.Checked = False
            Form1.MDC_Patient_Address.Enabled = False
        End If
    End Sub

#End Region

#Region "[[[ ROUTINES Used to Temporarily Convert Config to Error View Mode ]]]"
    ''' <summary>
    ''' Writes each row of Original_Preview_Values back to its table: rows with Engine "STD" go
    ''' through the server connection and all others through the local SQLite connection. The server
    ''' connection gates everything: if it does not open, no row is restored, SQLite rows included,
    ''' while a failed SQLite open only skips the non-STD rows. Both connector objects are disposed
    ''' whether or not they opened.
    ''' </summary>
    Public Sub Restore_Original_Config()
        Dim MSQLT As New Common.SQL_Cls.SQL_Connectors(1)
        Dim SLTT As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(MSQLT.Conn, Common.Config_DataBase, True, False) Then
            MSQLT.Cmd = MSQLT.Conn.CreateCommand
            ' The last argument of OpenConnection2 is False for the server open and True here; it
            ' is the only difference between the two calls.
            Dim SLTT_Open As Boolean = Common.OpenConnection2(SLTT.Conn, Common.Config_DataBase, True, True)
            If SLTT_Open Then SLTT.Cmd = SLTT.Conn.CreateCommand
                For x As Integer = 0 To Original_Preview_Values.Count - 1
                    If Original_Preview_Values.Item(x).Engine = "STD" Then
                        ' The same command object serves every row, so its parameters are cleared
                        ' first; otherwise AddWithValue would pile up duplicate names from earlier
                        ' rows.
                        MSQLT.Cmd.Parameters.Clear()
                        ' Table, ValueInt and Config_No are joined into the SQL text, while
                        ' VALUECHAR, KEEP and ITEM are bound as parameters.
                        MSQLT.Cmd.CommandText = "UPDATE " & Original_Preview_Values.Item(x).Table
                        MSQLT.Cmd.CommandText &= " SET VALUECHAR = @VALUECHAR,"
                        MSQLT.Cmd.Parameters.AddWithValue("@VALUECHAR", Original_Preview_Values.Item(x).ValueChar)
                        MSQLT.Cmd.CommandText &= "     VALUEINT = " _
                                               & Original_Preview_Values.Item(x).ValueInt.ToString & ","
                        MSQLT.Cmd.CommandText &= "     KEEP = @KEEP"
                        MSQLT.Cmd.Parameters.AddWithValue("@KEEP", Original_Preview_Values.Item(x).KEEP)
                        MSQLT.Cmd.CommandText &= " WHERE ITEM = @ITEM "
                        MSQLT.Cmd.Parameters.AddWithValue("@ITEM", Original_Preview_Values.Item(x).ITEM)
                        ' A negative Config_No drops the CONFIG_NO filter, so the update hits
                        ' every row of that table with the same ITEM. Change_Config_For_View
                        ' stores -1 for all LCL_CONFIG rows, so those are restored by ITEM alone.
                        If Original_Preview_Values.Item(x).Config_No >= 0 Then
                            MSQLT.Cmd.CommandText &= "   AND CONFIG_NO = " _
                                                   & Original_Preview_Values.Item(x).Config_No.ToString
                        End If
                        MSQLT.Cmd.ExecuteNonQuery()
                    ElseIf SLTT_Open Then
                        SLTT.Cmd.Parameters.Clear()
                        SLTT.Cmd.CommandText = "UPDATE " & Original_Preview_Values.Item(x).Table
                        SLTT.Cmd.CommandText &= " SET VALUECHAR = @VALUECHAR,"
                        SLTT.Cmd.Parameters.AddWithValue("@VALUECHAR", Original_Preview_Values.Item(x).ValueChar)
                        SLTT.Cmd.CommandText &= "     VALUEINT = " _
                                               & Original_Preview_Values.Item(x).ValueInt.ToString & ","
                        SLTT.Cmd.CommandText &= "     KEEP = @KEEP"
                        SLTT.Cmd.Parameters.AddWithValue("@KEEP", Original_Preview_Values.Item(x).KEEP)
                        SLTT.Cmd.CommandText &= " WHERE ITEM = @ITEM "
                        SLTT.Cmd.Parameters.AddWithValue("@ITEM", Original_Preview_Values.Item(x).ITEM)
                        If Original_Preview_Values.Item(x).Config_No >= 0 Then
                            SLTT.Cmd.CommandText &= "   AND CONFIG_NO = " _
                                                   & Original_Preview_Values.Item(x).Config_No.ToString
                        End If
                        SLTT.Cmd.ExecuteNonQuery()
                    End If
                Next x
                If SLTT_Open Then SLTT.Conn.Close()
            MSQLT.Conn.Close()
        End If
        MSQLT.Dispose()
        SLTT.Dispose()
    End Sub
    ''' <summary>
    ''' Reads the current values of the rows it is about to change, then overwrites them, and
    ''' returns that snapshot in the shape Restore_Original_Config replays. The server half covers
    ''' REPORTING rows whose ITEM contains AUTOMATIC anywhere and the CONFIG row 'ERROR VIEW MODE';
    ''' the local half covers LCL_CONFIG 'SHOWPRTSEL' and 'PRT PREVIEW'. Each half runs only if its
    ''' own connection opens, so the list may hold rows of one engine only, or none.
    ''' </summary>
    Public Function Change_Config_For_View() As List(Of Orig_Preview_Values_Struc)
        'THIS Proc set to convert Original Config Values to ERROR VIEW MODE and returns Config values found
        Dim MSQL As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Tmp_Orig_Values As New List(Of Orig_Preview_Values_Struc)

        If Common.OpenConnection2(MSQL.Conn, Common.Config_DataBase, True, False) Then
            MSQL.Cmd = MSQL.Conn.CreateCommand
            ' The snapshot reads come before the UPDATEs below, so the list keeps the pre-change
            ' values; reversing that order would save the changed values and turn a later restore
            ' into a no-op.
            MSQL.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, CONFIG_NO, KEEP FROM REPORTING WHERE ITEM LIKE '%AUTOMATIC%'"
            MSQL.Rdr = MSQL.Cmd.ExecuteReader
            Dim rowx As New Orig_Preview_Values_Struc
            While MSQL.Rdr.Read
                With rowx
                    ' Table and Engine tag each row so a restore knows which table and which
                    ' connection to use; server rows keep their real CONFIG_NO, so a restore
                    ' targets that config number only.
                    .Table = "REPORTING"
                    .Engine = "STD"
                    .ITEM = MSQL.Rdr.Item(0)
                    .ValueInt = MSQL.Rdr.Item(1)
                    .ValueChar = MSQL.Rdr.Item(2)
                    .Config_No = MSQL.Rdr.Item(3)
                    .KEEP = MSQL.Rdr.Item(4)
                End With
                Tmp_Orig_Values.Add(rowx)

            End While
            MSQL.Rdr.Close()


            MSQL.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, CONFIG_NO, KEEP FROM CONFIG WHERE ITEM = 'ERROR VIEW MODE'"
            MSQL.Rdr = MSQL.Cmd.ExecuteReader
            While MSQL.Rdr.Read
                With rowx
                    .Table = "CONFIG"
                    .Engine = "STD"
                    .ITEM = MSQL.Rdr.Item(0)
                    .ValueInt = MSQL.Rdr.Item(1)
                    .ValueChar = MSQL.Rdr.Item(2)
                    .Config_No = MSQL.Rdr.Item(3)
                    .KEEP = MSQL.Rdr.Item(4)
                End With
                Tmp_Orig_Values.Add(rowx)
            End While
            MSQL.Rdr.Close()

            'Change 'AUTOMATIC' Yes/No To NO, Set ERROR VIEW Mode to WHEN ERROR (2)
            MSQL.Cmd.CommandText = "UPDATE REPORTING SET VALUECHAR = 'False' WHERE ITEM LIKE '%AUTOMATIC%'"
            MSQL.Cmd.ExecuteNonQuery()
            MSQL.Cmd.CommandText = "UPDATE CONFIG SET VALUEINT = 2 WHERE ITEM = 'ERROR VIEW MODE'"
            MSQL.Cmd.ExecuteNonQuery()
            MSQL.Conn.Close()
        End If
        MSQL.Dispose()

        Dim SLT As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(SLT.Conn, Common.Config_DataBase, True, True) Then
            SLT.Cmd = SLT.Conn.CreateCommand
            SLT.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, KEEP FROM LCL_CONFIG WHERE ITEM = 'SHOWPRTSEL'"
            SLT.Rdr = SLT.Cmd.ExecuteReader
            Dim rowx As New Orig_Preview_Values_Struc
            While SLT.Rdr.Read
                With rowx
                    .Table = "LCL_CONFIG"
                    .Engine = "SQLITE"
                    .ITEM = SLT.Rdr.Item(0)
                    .ValueInt = SLT.Rdr.Item(1)
                    .ValueChar = SLT.Rdr.Item(2)
                    ' This query reads no CONFIG_NO, so -1 is stored; Restore_Original_Config
                    ' treats a negative value as 'no CONFIG_NO filter'.
                    .Config_No = -1
                    .KEEP = SLT.Rdr.Item(3)
                End With
                Tmp_Orig_Values.Add(rowx)
            End While
            SLT.Rdr.Close()

            SLT.Cmd.CommandText = "SELECT ITEM, VALUEINT, VALUECHAR, KEEP FROM LCL_CONFIG WHERE ITEM = 'PRT PREVIEW'"
            SLT.Rdr = SLT.Cmd.ExecuteReader
            While SLT.Rdr.Read
                With rowx
                    .Table = "LCL_CONFIG"
                    .Engine = "SQLITE"
                    .ITEM = SLT.Rdr.Item(0)
                    .ValueInt = SLT.Rdr.Item(1)
                    .ValueChar = SLT.Rdr.Item(2)
                    .Config_No = -1
                    .KEEP = SLT.Rdr.Item(3)
                End With
                Tmp_Orig_Values.Add(rowx)
            End While
            SLT.Rdr.Close()

            'Change 'DIALOG' Yes/No To No, Set Preview Mode to WHEN ERROR (1)
            SLT.Cmd.CommandText = "UPDATE LCL_CONFIG SET VALUECHAR = 'False' WHERE ITEM = 'SHOWPRTSEL'"
            SLT.Cmd.ExecuteNonQuery()
            SLT.Cmd.CommandText = "UPDATE LCL_CONFIG SET VALUEINT = 1 WHERE ITEM = 'PRT PREVIEW'"
            SLT.Cmd.ExecuteNonQuery()
            SLT.Conn.Close()
        End If
        SLT.Dispose()

        Return Tmp_Orig_Values
    End Function

#End Region

#Region "[[[ MIsc PROCs used by RptConfig ]]]"
    'NOTES ON SETTING CDR THROUGH WINDOWS / GPO--->                                                                         PER:http://windows.microsoft.com/en-us/windows/change-privacy-settings-device#1TC=windows-7
    '       HKLM\SOFTWARE\Policies\Microsoft\Windows\LocationAndSensors\DisableWindowsLocationProvider [DWORD] 1=Disabled
    '       HKLM\SOFTWARE\Policies\Microsoft\Windows\LocationAndSensors\DisableWindowsLocationProvider [DWORD] 0=Enabled
    Private Sub Video_CDR(sender As Object, e As EventArgs)
        ' Opens a fixed web address with the system's default handler; any failure to launch is
        ' caught and ignored, so the click then does nothing visible.
        Dim CDR As New Process
        Try
            Process.Start("https://youtu.be/l3z1gZ2x2Qg")
            CDR.Dispose()
        Catch ex As Exception
        End Try
    End Sub
#End Region
End Module
