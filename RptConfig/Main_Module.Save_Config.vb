Partial Module Main_Module
    ''' <summary>
    ''' Collects every report setting from Form1 into a list of INSERT statements, then swaps the
    ''' stored rows for the current configuration number. All form reading finishes before the
    ''' connection opens, so the database is only held for the delete and the inserts.
    ''' </summary>
    Public Sub Save_Config()
        ' Rpt carries the connection, command and transaction that the end of this method uses as
        ' Rpt.Conn, Rpt.Cmd and Rpt.Trx. It is created here but only touched again inside the Try
        ' block. The Finally block disposes it on every path that reaches the Try, including the
        ' one where the connection does not open.
        Dim Rpt As New Common.SQL_Cls.SQL_Connectors(1)
        ' Statements are only collected here and are executed after the whole form has been read.
        Dim Inserts As New List(Of String)
        ' Prefix ends with the quote that opens the ITEM literal, so each statement below starts
        ' with the item name and closes it with "','". Columns always come in the order ITEM,
        ' VALUECHAR, VALUEINT, KEEP, CONFIG_NO. Text goes to VALUECHAR with VALUEINT 0; list
        ' positions and numbers go to VALUEINT with an empty VALUECHAR.
        Dim Prefix As String = "INSERT INTO REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('"
        ' _repeat holds the one-letter code for the two-way choices: P or S for the HDR2 repeat
        ' boxes, and P or L for the MAR and MOR orientation lists. Each use sets it in both
        ' branches of an If before reading it, so no value carries over from one setting to the
        ' next.
        Dim _repeat As String
        ' Val is scratch text reused for the intake mode, for each pipe-joined field-grid row and
        ' for the POS quantity choice, and each of those places assigns it before reading it.
        ' Because a local is named Val, the Visual Basic Val conversion function is hidden inside
        ' this method and would have to be written with its module name to be used here.
        Dim Val As String
        ' _saved turns True only after the commit succeeds, and it is the sole condition for
        ' clearing Configuration_Change at the end. When the connection does not open, it stays
        ' False and the pending-change flag keeps its value. When anything in the Try block
        ' throws, the exception leaves the method after Finally, so the last lines never run.
        Dim _saved As Boolean = False

        ' Both buttons are switched off before the save starts, so the same save cannot be started
        ' twice while it runs. This method does not switch them back on.
        Form1.Save_Btn.Enabled = False
        ' If anything throws while the form is being read below, for example a Nothing cell in a
        ' field grid, the method ends here with both buttons still switched off and nothing sent
        ' to the database.
        Form1.OK_Button.Enabled = False

        '*************************************************************************************** GENERAL
        Inserts.Add(Prefix & "PHOTO MAR','" & Form1.MAR_Patient_Photo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The copy count is stored as the raw text of the box in VALUECHAR, not as a number in
        ' VALUEINT.
        Inserts.Add(Prefix & "HEADER 2 COPIES','" & Form1.Hdr_2_Copies.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The loop walks every row of the grid by index. A cell holding an empty string is not
        ' Nothing, so it still produces a row with an empty VALUECHAR. Only cells that were never
        ' given a value are left out.
        For _count As Integer = 0 To Form1.HDR2_Top_Text.Rows.Count - 1
            ' Rows whose first cell is Nothing are skipped, but VALUEINT is still the grid row
            ' index. Stored numbering can therefore have gaps: text in rows 0 and 2 gives VALUEINT
            ' 0 and 2, with nothing for 1. Order by VALUEINT rather than counting on consecutive
            ' numbers.
            If Not Form1.HDR2_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                ' All rows of one grid share a single ITEM name and are told apart only by
                ' VALUEINT. Doubling single quotes keeps a quote typed by the user inside the SQL
                ' string literal.
                Inserts.Add(Prefix & "HDR2 TOP TEXT','" & Form1.HDR2_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' Image names here are trimmed before saving, so surrounding spaces are dropped.
        Inserts.Add(Prefix & "HDR2 TOP1 IMAGE','" & Form1.HDR2_Top_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The bottom text grid follows the top one exactly, with ITEM HDR2 BOT TEXT and VALUEINT
        ' taken from the grid row index. Top and bottom lines of the same configuration are
        ' therefore told apart only by their ITEM names.
        For _count As Integer = 0 To Form1.HDR2_Bot_Text.Rows.Count - 1
            If Not Form1.HDR2_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                ' Worked example with configuration 3: a cell reading O'Neil in grid row 1 becomes
                ' VALUES ('HDR2 BOT TEXT','O''Neil',1,'N',3), and the database reads the doubled
                ' quote back as a single quote.
                Inserts.Add(Prefix & "HDR2 BOT TEXT','" & Form1.HDR2_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' Calling ToString on the already trimmed String returns the same text. The stored value
        ' is simply the box text with surrounding spaces removed and single quotes doubled. An
        ' empty box still produces a row, with an empty VALUECHAR.
        Inserts.Add(Prefix & "HDR2 BOT IMAGE','" & Form1.HDR2_Bot_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Font strings come from Config.Rpt in memory, not from the form. Any font change must
        ' already be written there before this runs, or the old font is saved.
        Inserts.Add(Prefix & "HDR2 FONT BOT','" & Config.Rpt.HDR2_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Font strings are not trimmed. If any Config.Rpt font string is Nothing, calling Replace
        ' on it throws a NullReferenceException here. That happens before the connection opens, so
        ' no rows are deleted or written for that save.
        Inserts.Add(Prefix & "HDR2 FONT TOP','" & Config.Rpt.HDR2_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Checked stores "P", unchecked stores "S"; the bottom block below uses the same pair.
        If Form1.HDR2_Top_Page.Checked Then : _repeat = "P" : Else : _repeat = "S" : End If
        ' Example: with the top repeat box checked and the bottom one cleared, the two rows hold P
        ' and S. These codes are fixed letters with no quotes in them, so they are joined in
        ' without the quote doubling used for typed text.
        Inserts.Add(Prefix & "HDR2 TOP REPEAT','" & _repeat & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        If Form1.HDR2_Bot_Page.Checked Then : _repeat = "P" : Else : _repeat = "S" : End If
        Inserts.Add(Prefix & "HDR2 BOT REPEAT','" & _repeat & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Index 0 stores "P". Any other index stores "L", including -1 when nothing is selected.
        If Form1.MAR_Orientation.SelectedIndex = 0 Then : _repeat = "P" : Else : _repeat = "L" : End If
        ' Example: SelectedIndex 1 stores L. If the list holds more items, SelectedIndex 2 stores
        ' L as well, since only index 0 is told apart.
        Inserts.Add(Prefix & "MAR ORIENTATION','" & _repeat & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Check boxes are stored as Boolean.ToString, that is "True" or "False", in VALUECHAR.
        ' Whatever reads them back has to compare against those words.
        Inserts.Add(Prefix & "MAR SMALL FONT','" & Form1.MAR_Small_Font.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Every check box row has the same shape: the word True or False in VALUECHAR, 0 in
        ' VALUEINT, KEEP N and the current configuration number. A new check box setting needs one
        ' more line of this shape, and whatever loads it must look it up by the same ITEM text.
        Inserts.Add(Prefix & "MAR ALLERGY SECTION','" & Form1.Allergy_Section.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        '*************************************************************************************** TIMES
        Val = "" ' FOR RESET
        ' When Other is not the chosen intake mode, the four time boxes are emptied on the form
        ' itself, not only in the saved rows. Any custom times typed there also disappear from the
        ' screen.
        If Form1.MAR_Intake_Other.Checked = False Then
            ' The four clears sit on one line joined by colons and run before any of the time rows
            ' below are built, so those rows see the emptied boxes. When Other is checked, the
            ' boxes keep whatever the user typed, and that text is saved as entered.
            Form1.MAR_Morning.Text = "" : Form1.Mar_Noon.Text = "" : Form1.MAR_Evening.Text = "" : Form1.MAR_Bedtime.Text = ""
        End If
        ' Time texts are saved untrimmed, so leading and trailing spaces are kept.
        Inserts.Add(Prefix & "MAR MORNING','" & Form1.MAR_Morning.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NOON','" & Form1.Mar_Noon.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR EVENING','" & Form1.MAR_Evening.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' An empty box gives a row whose VALUECHAR is empty. The row is written either way, so the
        ' same four MAR time items are stored on every save.
        Inserts.Add(Prefix & "MAR BEDTIME','" & Form1.MAR_Bedtime.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' SelectedIndex is stored, not the item text, so the order of the combo box items fixes
        ' what a saved number means. Reordering the items changes the meaning of configurations
        ' already saved. When nothing is selected, -1 is stored.
        Inserts.Add(Prefix & "MAR SORT SEQUENCE',''," & Form1.MAR_Sort_Sequence.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")

        ' The first checked option wins. When none is checked the result is "OTHER", the same as
        ' choosing Other.
        If Form1.MAR_Intake_Hour.Checked = True Then
            ' The options are tested in a fixed order, and the stored word comes from the first
            ' one found checked. Example: if both the hour option and the description option were
            ' checked, HOUR would be stored.
            Val = "HOUR"
        ElseIf Form1.MAR_Intake_Hour_Desc.Checked = True Then
            Val = "HOUR+DESC"
        ElseIf Form1.MAR_Intake_Desc.Checked = True Then
            Val = "DESC"
        ElseIf Form1.MAR_Intake_Other.Checked = True Then
            Val = "OTHER"
        Else
            Val = "OTHER"
        End If
        ' The intake word is always one of the fixed literals set just above, none of which
        ' contains a quote, so it goes into VALUECHAR without doubling. Example: with only the
        ' description option checked, the row holds DESC.
        Inserts.Add(Prefix & "MAR INTAKE','" & Val & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' MAR TIME FORMAT follows the same index rule as the sort sequence. The position of the
        ' chosen item, 0 for the first, goes into VALUEINT, and VALUECHAR is the empty SQL literal
        ' written as two quotes.
        Inserts.Add(Prefix & "MAR TIME FORMAT',''," & Form1.MAR_Time_Format.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        ' Titles are trimmed before saving, unlike the time texts above.
        Inserts.Add(Prefix & "MAR TITLE','" & Form1.Mar_Title.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The PRN group title, the PRN intake text and the NB group title are trimmed and
        ' quote-doubled like the main title. A value made only of spaces is therefore stored as an
        ' empty VALUECHAR.
        Inserts.Add(Prefix & "MAR PRN TITLE','" & Form1.MAR_PRN_Group_Title.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR PRN INTAKE TEXT','" & Form1.MAR_PRN_Text.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NB TITLE','" & Form1.MAR_NB_Group_Title.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR EMPTY SECTION','" & Form1.MAR_Empty_Section_ChkBox.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The MAR content options that follow are single check boxes. Each row is identified by
        ' its ITEM text, not by its position in this list, so the lines can be reordered without
        ' changing what is stored.
        Inserts.Add(Prefix & "MAR ALL MEDS','" & Form1.MAR_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NO PRN','" & Form1.MAR_No_PRN.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR PRESCRIBER','" & Form1.MAR_Prescriber.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR START END DATES','" & Form1.MAR_Start_ENd_Dates.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR DRUG DESC','" & Form1.MAR_Drug_Desc.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The PRN page-layout options are each stored as an independent True or False row: all PRN
        ' on a separate page, each PRN on its own page, and PRN with others. This method does not
        ' count how many of them are set, so whatever combination the form allows is written as it
        ' stands.
        Inserts.Add(Prefix & "MAR PRN SEPARATE PAGE','" & Form1.MAR_All_PRN_Separate_Page.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        Inserts.Add(Prefix & "MAR EACH PRN SEPARATE PAGE','" & Form1.MAR_Each_PRN_SeparatePage.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR PRN WITH OTHERS','" & Form1.MAR_PRN_With_Others.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR MED GROUPING','" & Form1.MAR_Med_Grouping.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The non-blister layout choices are stored the same way as the PRN ones. Each gets one
        ' independent True/False row, and nothing here checks how many of them are set.
        Inserts.Add(Prefix & "MAR NON BLISTER ALL SEPARATE','" & Form1.MAR_Non_Blister_ALL_Separate.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NON BLISTER EACH SEPARATE','" & Form1.MAR_Non_Blister_Each_Separate.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        Inserts.Add(Prefix & "MAR NON BLISTER TOGETHER','" & Form1.MAR_Non_Blister_Together.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NON BLISTER APPLY PRN','" & Form1.MAR_non_Blister_Apply_PRN.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR MED QTY','" & Form1.MAR_Med_Qty.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        Inserts.Add(Prefix & "MAR INSTR ASIS','" & Form1.MAR_Instr_ASIS.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR PHARM ADDRESS','" & Form1.MAR_Pharm_Address.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR SIDE EFFECTS','" & Form1.MAR_Side_effects.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR REFILLS','" & Form1.MAR_Refills.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR SPLIT MONTH','" & Form1.MAR_Split_Month.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR CAUTION','" & Form1.MAR_Caution.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The ITEM text MAR DESC NO MEDS does not follow the control name MAR_Times_Empty_No_Meds.
        ' A search for this setting in stored data has to use the ITEM string shown here.
        Inserts.Add(Prefix & "MAR DESC NO MEDS','" & Form1.MAR_Times_Empty_No_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        Inserts.Add(Prefix & "MAR BRAND','" & Form1.MAR_Brand.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The controlled-substance choice is stored as a list position in VALUEINT, with -1 when
        ' nothing is chosen. The text and colour that go with it are stored on the next two lines
        ' as raw text.
        Inserts.Add(Prefix & "MAR CTRL SUBST',''," & Form1.MAR_Ctrl_Subst.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR CSA TEXT','" & Form1.MAR_CSA_Text.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The colour is saved exactly as typed, spaces included, because unlike the titles it is
        ' not trimmed.
        Inserts.Add(Prefix & "MAR CSA COLOR','" & Form1.MAR_CSA_Color.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR AUTOMATIC','" & Form1.MAR_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR DATE BLOCK REPEAT','" & Form1.MAR_Repeat_Date_Block.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR RX NUMBER','" & Form1.MAR_RxNumber.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR MAIN IND','" & Form1.MAR_Main_Ind.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        '***************************************************************************************
        Inserts.Add(Prefix & "MAR LOGO','" & Form1.MAR_Logo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR MED PHOTOS','" & Form1.MAR_Med_Photos.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR DRUGNAME AS RECEIVED','" & Form1.MAR_Drug_NAme_As_Recv.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR ADDRESS','" & Form1.MAR_Patient_Adress.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR GENDER','" & Form1.MAR_Gender.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR COMMENTS','" & Form1.MAR_Comments.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR BIRTH','" & Form1.MAR_Birth.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NDC','" & Form1.MAR_NDC.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR EXPIRY','" & Form1.MAR_Expiry.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The unused-text box is saved untrimmed. MAR NO USED just below instead stores a list
        ' position in VALUEINT, following the same index rule as the other lists.
        Inserts.Add(Prefix & "MAR TEXT UNUSED','" & Form1.Text_MAR_Unused.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR NO USED',''," & Form1.MAR_USed_No.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR DOCTOR','" & Form1.MAR_Doctor.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Four MAR grids are saved with this same loop shape: top text, second top text, bottom
        ' text and signature text, under the ITEM names MAR TOP1 1, MAR TOP2 1, MAR BOT1 1 and MAR
        ' SIG 1. The trailing 1 is only part of the name; row order comes from VALUEINT.
        For _count As Integer = 0 To Form1.MAR_Top_Text.Rows.Count - 1
            If Not Form1.MAR_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MAR TOP1 1','" & Form1.MAR_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' Each grid is paired with an image-name row whose VALUEINT is 0. Example: a grid with
        ' text in rows 0 and 1 plus an image name gives three rows, two MAR TOP1 1 rows and one
        ' MAR TOP1 IMAGE row.
        Inserts.Add(Prefix & "MAR TOP1 IMAGE','" & Form1.MAR_Top_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        For _count As Integer = 0 To Form1.MAR_Top2_Text.Rows.Count - 1
            If Not Form1.MAR_Top2_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MAR TOP2 1','" & Form1.MAR_Top2_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "MAR TOP2 IMAGE','" & Form1.MAR_Top2_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        For _count As Integer = 0 To Form1.MAR_Bot_Text.Rows.Count - 1
            If Not Form1.MAR_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MAR BOT1 1','" & Form1.MAR_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' The four MAR fonts, signature font included, come from Config.Rpt rather than Form1.
        ' They record whatever strings were stored there at the moment this runs.
        Inserts.Add(Prefix & "MAR FONT BOT','" & Config.Rpt.MAR_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FONT TOP','" & Config.Rpt.MAR_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FONT TOP2','" & Config.Rpt.MAR_Top2_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FONT SIG','" & Config.Rpt.MAR_Sig_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The bottom image row sits after the fonts in the list, unlike the top images. Each row
        ' is identified by its ITEM, so this position has no effect on what is stored.
        Inserts.Add(Prefix & "MAR BOT1 IMAGE','" & Form1.MAR_Bot_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The three final text lines are trimmed before quotes are doubled. The three counts that
        ' follow go to VALUEINT with an empty VALUECHAR instead.
        Inserts.Add(Prefix & "MAR FINAL TEXT1','" & Form1.Final_Text1.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL TEXT2','" & Form1.Final_Text2.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL TEXT3','" & Form1.Final_Text3.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Value is placed unquoted into the VALUEINT slot, so its text form must be a number the
        ' database accepts there. Example: a value of 2 in configuration 3 gives VALUES ('MAR
        ' FINAL CNT1','',2,'N',3).
        Inserts.Add(Prefix & "MAR FINAL CNT1',''," & Form1.Final_Txt_Cnt1.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL CNT2',''," & Form1.Final_Txt_Cnt2.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL CNT3',''," & Form1.Final_Txt_Cnt3.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL IMAGE','" & Form1.Final_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL NEXT PAGE','" & Form1.Final_Next_Page.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The image height is numeric and goes to VALUEINT like the counts, with an empty
        ' VALUECHAR.
        Inserts.Add(Prefix & "MAR FINAL IMAGE HEIGHT',''," & Form1.MAR_Final_ImageHeight.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FINAL PRN ONLY','" & Form1.MAR_Final_PRN_Only.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The signature grid uses the same Nothing test and the same row-index VALUEINT as the
        ' other MAR text grids, under the ITEM MAR SIG 1.
        For _count As Integer = 0 To Form1.MAR_Sig_Text.Rows.Count - 1
            If Not Form1.MAR_Sig_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MAR SIG 1','" & Form1.MAR_Sig_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "MAR SIG IMAGE','" & Form1.MAR_Sig_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The three allergy lines are kept apart by a number inside the ITEM name, MAR ALLERG 1 to
        ' 3, each with VALUEINT 0. The grid texts work differently: they share one ITEM and use
        ' the row index.
        Inserts.Add(Prefix & "MAR ALLERG 1','" & Form1.Allergies_1.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR ALLERG 2','" & Form1.Allergies_2.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR ALLERG 3','" & Form1.Allergies_3.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The four sequence values for medicines, PRN, treatments and other are separate VALUEINT
        ' rows. Nothing here checks that they differ, so equal numbers are stored as entered.
        Inserts.Add(Prefix & "MAR SEQ MEDS',''," & Form1.MAR_Seq_Meds.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR SEQ PRN',''," & Form1.MAR_Seq_PRN.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR SEQ TREATMENT',''," & Form1.MAR_Seq_Trt.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR SEQ OTHER',''," & Form1.MAR_Seq_Oth.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MAR FACILITY','" & Form1.MAR_Facility.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The POS and MVR automatic flags are written here, away from the rest of their groups.
        ' Row order in this list does not matter, because each row is found by its ITEM.
        Inserts.Add(Prefix & "POS AUTOMATIC','" & Form1.POS_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MVR AUTOMATIC','" & Form1.MVR_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MVR SPLIT PATIENT','" & Form1.MVR_Split_Patient.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' RowCount returns the same number as the Rows.Count used in the loops above, so this loop
        ' behaves the same way: one row per non-Nothing first cell, numbered by its grid row
        ' index.
        For _count As Integer = 0 To Form1.MVR_TOP.RowCount - 1
            If Not Form1.MVR_TOP.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MVR TOP','" & Form1.MVR_TOP.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' The MVR bottom grid uses the ITEM MVR BOT, without the TEXT suffix used by HDR2 and POC.
        ' ITEM names differ in form from section to section and must be copied exactly.
        For _count As Integer = 0 To Form1.MVR_BOT_Text.RowCount - 1
            If Not Form1.MVR_BOT_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MVR BOT','" & Form1.MVR_BOT_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' These image names are saved without Trim, unlike the MAR and HDR2 ones, so surrounding
        ' spaces are kept.
        Inserts.Add(Prefix & "MVR TOP IMAGE','" & Form1.MVR_Top_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MVR BOT IMAGE','" & Form1.MVR_Bot_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The MVR sort choice is stored by list position like the other lists, with -1 when
        ' nothing is selected.
        Inserts.Add(Prefix & "MVR SORT SEQUENCE',''," & Form1.MVR_Sort.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")

        ' The MDC top and bottom grids follow the MVR pattern exactly, under the ITEM names MDC
        ' TOP and MDC BOT.
        For _count As Integer = 0 To Form1.MDC_Top_Text.RowCount - 1
            If Not Form1.MDC_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MDC TOP','" & Form1.MDC_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        For _count As Integer = 0 To Form1.MDC_Bot_Text.RowCount - 1
            If Not Form1.MDC_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MDC BOT','" & Form1.MDC_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' The MDC image names are saved untrimmed, as are the PROFILE, RXLIST and PRN_MED_SHEET
        ' image names further down.
        Inserts.Add(Prefix & "MDC TOP IMAGE','" & Form1.MDC_Top_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MDC BOT IMAGE','" & Form1.MDC_Bot_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' MFR SECTIONS stores the list position in VALUEINT. As with every SelectedIndex row, its
        ' meaning depends on the order of the list's items.
        Inserts.Add(Prefix & "MFR SECTIONS',''," & Form1.MFR_Sections.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MFR ALL MEDS','" & Form1.MFR_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The controlled-drug rows mix three storage forms. The check boxes store True or False,
        ' the CSA level stores a list position, and the number and height of boxes store numeric
        ' values. All use ITEM names starting with CTRLDRUG, even though the last two controls
        ' start with CDR.
        Inserts.Add(Prefix & "CTRLDRUG ALL MEDS','" & Form1.CtrlDrug_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "CTRLDRUG AUTOMATIC','" & Form1.CtrlDrug_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "CTRLDRUG CSA LEVEL',''," & Form1.CtrlDrug_CSA_Level.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        ' Example: four boxes in configuration 3 give VALUES ('CTRLDRUG NB BOXES','',4,'N',3).
        Inserts.Add(Prefix & "CTRLDRUG NB BOXES',''," & Form1.CDR_Nb_Box.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "CTRLDRUG BOX HEIGHT',''," & Form1.CDR_Box_Height.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")

        Inserts.Add(Prefix & "CSM ALL MEDS','" & Form1.CSM_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "CSM AUTOMATIC','" & Form1.CSM_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        '***************************
        For _count As Integer = 0 To Form1.Profile_Top_Text.RowCount - 1
            ' PROFILE TOP and PROFILE BOT follow the shared grid pattern. Each non-Nothing first
            ' cell becomes one row, with VALUEINT equal to its grid row index.
            If Not Form1.Profile_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "PROFILE TOP','" & Form1.Profile_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        For _count As Integer = 0 To Form1.Profile_Bot_Text.RowCount - 1
            If Not Form1.Profile_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "PROFILE BOT','" & Form1.Profile_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "PROFILE TOP IMAGE','" & Form1.Profile_Top_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE BOT IMAGE','" & Form1.Profile_Bot_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        '****************************
        For _count As Integer = 0 To Form1.RXList_Top_Text.RowCount - 1
            ' The RXLIST top and bottom grids use the same pattern, under the ITEM names RXLIST
            ' TOP and RXLIST BOT.
            If Not Form1.RXList_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "RXLIST TOP','" & Form1.RXList_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        For _count As Integer = 0 To Form1.RxList_Bot_Text.RowCount - 1
            If Not Form1.RxList_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "RXLIST BOT','" & Form1.RxList_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "RXLIST TOP IMAGE','" & Form1.RXList_Top_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST BOT IMAGE','" & Form1.Rxlist_Bot_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The RXLIST display options that follow are check boxes stored as True or False, with two
        ' exceptions. The Rx-number font is read from Config.Rpt, and the sort sequence is a list
        ' position.
        Inserts.Add(Prefix & "RXLIST PHARM ADR','" & Form1.RXList_Pharm_Adr.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST PATIENT ADR','" & Form1.RXList_Patient_Adr.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST PATIENT PHOTO','" & Form1.RxList_Patient_Photo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST LOGO','" & Form1.RxList_Logo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST ALLERGIES','" & Form1.RXList_Allergies.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST BIRTH','" & Form1.RxList_Birth.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST GENDER','" & Form1.RXList_Gender.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST PATIENT ID','" & Form1.RXList_Patient_ID.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Like the other font rows, this reads Config.Rpt and throws here if the string is
        ' Nothing, before any database work starts.
        Inserts.Add(Prefix & "RXLIST RXNO FONT','" & Config.Rpt.RxList_Rxno_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST FACILITY','" & Form1.RXList_Facility_Info.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST LOCATION','" & Form1.RXLIST_Location.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST COMMENTS','" & Form1.RXLIST_Comments.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST ALL MEDS','" & Form1.RxList_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST TREATMENTS','" & Form1.RxList_Treatments.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST TOTALS','" & Form1.RxList_Totals.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST GROUPING','" & Form1.RxList_Grouping.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST SORT SEQUENCE',''," & Form1.Rx_List_Med_Sort.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST AUTOMATIC','" & Form1.RxList_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' Val is cleared here, but the loop overwrites it on its first pass. If the grid has no
        ' rows, the loop does not run and no RXLIST FIELD rows are written. After the delete, that
        ' item then has only rows whose KEEP is Y, if any.
        Val = ""
        For _row As Integer = 0 To Form1.RxList_In_Fields.RowCount - 1
            ' Column 0 of the grid is not saved; its place is taken by the row index. Example: row
            ' 2 holding "A", "B" and "C" in columns 1 to 3 gives "2|A|B|C", stored with VALUEINT
            ' 2.
            Val = _row.ToString & "|"
            ' With only column 0 in the grid, this inner loop does not run. Val stays as the row
            ' index plus a pipe, for example 2|, and TrimEnd reduces it to 2.
            For _col As Integer = 1 To Form1.RxList_In_Fields.ColumnCount - 1
                ' Every cell from column 1 on must hold a value. Value.ToString on a Nothing cell
                ' throws and ends the save before anything is written. Unlike the text grids, no
                ' row is skipped here.
                Val = Val & Form1.RxList_In_Fields.Rows(_row).Cells(_col).Value.ToString & "|"
            Next _col
            ' TrimEnd strips every trailing pipe, not only the last one, so empty cells at the end
            ' vanish as well: "2|A||" becomes "2|A". A reader of this value cannot count on a
            ' fixed number of parts.
            Val = Val.TrimEnd(CType("|", Char))
            ' Quotes are doubled after the parts are joined, so a quote in any cell stays inside
            ' the SQL literal.
            Inserts.Add(Prefix & "RXLIST FIELD','" & Val.Replace("'", "''") & "'," & _row.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Next

        ' The PRN medication sheet top and bottom grids use the shared pattern, under
        ' PRN_MED_SHEET TOP and PRN_MED_SHEET BOT.
        For _count As Integer = 0 To Form1.PRN_Med_Sheet_Top_Text.RowCount - 1
            If Not Form1.PRN_Med_Sheet_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "PRN_MED_SHEET TOP','" & Form1.PRN_Med_Sheet_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        For _count As Integer = 0 To Form1.PRN_Med_Sheet_Bot_Text.RowCount - 1
            If Not Form1.PRN_Med_Sheet_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "PRN_MED_SHEET BOT','" & Form1.PRN_Med_Sheet_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' The columns grid is filtered by cell 0 only. A row whose cell 0 is Nothing is left out
        ' even if cell 1 has a value.
        For _count As Integer = 0 To Form1.PRN_Med_Sheet_Cols.RowCount - 1
            If Not Form1.PRN_Med_Sheet_Cols.Rows(_count).Cells(0).Value Is Nothing Then
                ' Cell 1 is read without a check, so any row with a value in cell 0 must also have
                ' one in cell 1. The two cells are joined with a pipe; for example, "Date" and
                ' "20" are stored as "Date|20".
                Inserts.Add(Prefix & "PRN_MED_SHEET COLUMNS','" & Form1.PRN_Med_Sheet_Cols.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "|" & Form1.PRN_Med_Sheet_Cols.Rows(_count).Cells(1).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count

        Inserts.Add(Prefix & "PRN_MED_SHEET TOP IMAGE','" & Form1.PRN_Med_Sheet_Top_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PRN_MED_SHEET BOT IMAGE','" & Form1.PRN_Med_Sheet_Bot_Image.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PRN_MED_SHEET ALL MEDS','" & Form1.PRN_Sheet_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "SCR CA 1','" & Form1.SCR_CA1.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The MDC flags sit here, between the PRN sheet rows and the MDC field rows. Their
        ' position in the list has no effect on storage.
        Inserts.Add(Prefix & "MDC AUTOMATIC','" & Form1.MDC_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MDC SPLIT PATIENT','" & Form1.MDC_Split_Patient.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MDC PATIENT ADRESS','" & Form1.MDC_Patient_Address.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Val = ""
        ' This loop builds MDC FIELD rows exactly as the RXLIST FIELD loop does. VALUEINT is the
        ' grid row index, and VALUECHAR is that index followed by columns 1 onward, joined with
        ' pipes.
        For _row As Integer = 0 To Form1.MDC_In_Fields.RowCount - 1
            ' Same layout as the RXLIST FIELD rows: the row index first, then columns 1 onward,
            ' with trailing pipes removed.
            Val = _row.ToString & "|"
            For _col As Integer = 1 To Form1.MDC_In_Fields.ColumnCount - 1
                Val = Val & Form1.MDC_In_Fields.Rows(_row).Cells(_col).Value.ToString & "|"
            Next _col
            Val = Val.TrimEnd(CType("|", Char))
            ' Example: row 0 holding A and B in columns 1 and 2, in configuration 3, gives VALUES
            ' ('MDC FIELD','0|A|B',0,'N',3).
            Inserts.Add(Prefix & "MDC FIELD','" & Val.Replace("'", "''") & "'," & _row.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Next
        ' HDR2 AUTOMATIC is read from Hdr_2_Auomatic. The ITEM string, not the control name,
        ' identifies the stored row.
        Inserts.Add(Prefix & "HDR2 AUTOMATIC','" & Form1.Hdr_2_Auomatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The profile options that follow are each a plain True/False row keyed by its PROFILE
        ' ITEM name.
        Inserts.Add(Prefix & "PROFILE AUTOMATIC','" & Form1.Profile_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE ALL MEDS','" & Form1.Profile_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE SIGNOFF','" & Form1.Profile_Signoff.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE MED PHOTOS','" & Form1.Profile_Med_Photos.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE PATIENT PHOTO','" & Form1.Profile_Patient_Photo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE FACILITY','" & Form1.Profile_Facility.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE TOTALS','" & Form1.Profile_Totals.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE GROUPING','" & Form1.Profile_Grouping.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE LOGO','" & Form1.Profile_Logo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PHOTO','" & Form1.MOR_photo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR LOGO','" & Form1.MOR_Logo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR COMMENTS','" & Form1.MOR_Comments.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PHARM ADRESS','" & Form1.MOR_Pharm_Adress.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DOCTOR','" & Form1.MOR_Doctor.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PATIENT BIRTH','" & Form1.MOR_Birth.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR ALL MEDS','" & Form1.MOR_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PRESCRIBER','" & Form1.MOR_Prescriber.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR START END DATES','" & Form1.MOR_Start_End_Dates.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DATE BLOCK','" & Form1.MOR_PRN_Date_Block.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR X DATE BLOCK','" & Form1.MOR_X_Date_Block.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR TEXT UNUSED','" & Form1.MOR_Unused_Text.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The MOR date-block quantities are numbers stored in VALUEINT with an empty VALUECHAR,
        ' the same form as the MAR final counts.
        Inserts.Add(Prefix & "MOR MED DATE BLOCK QTY',''," & Form1.MOR_Med_Date_Block_Qty.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR MED QTY','" & Form1.MOR_Med_Qty.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR INT TIME DATE BLOCK QTY',''," & Form1.MOR_Int_Time_Date_Block_Qty.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DATE BLOCK OUTSIDE','" & Form1.MOR_Date_Outside.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR SPLIT BY TIME','" & Form1.MOR_Split_By_Time.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DRUG DESC','" & Form1.MOR_Drug_Desc.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR INSTR ASIS','" & Form1.MOR_Instr_As_Received.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR SIDE EFFECTS','" & Form1.MOR_Side_Effects.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR CAUTION','" & Form1.MOR_Caution.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR CLOCK','" & Form1.MOR_Clock.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR RX NUMBER','" & Form1.MOR_RxNo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The initials text is stored untrimmed, with quotes doubled, so surrounding spaces are
        ' kept.
        Inserts.Add(Prefix & "MOR INITIALS','" & Form1.MOR_Initials.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DRUGNAME AS RECEIVED','" & Form1.MOR_DrugNAme_As_Recv.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NO PRN','" & Form1.MOR_No_PRN.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR MED PHOTOS','" & Form1.MOR_Med_Photos.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FACILITY','" & Form1.MOR_Facility.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Index 0 stores "P". Anything else, -1 included, stores "L".
        If Form1.MOR_Orientation.SelectedIndex = 0 Then : _repeat = "P" : Else : _repeat = "L" : End If
        ' Example: SelectedIndex -1, meaning no choice, stores L, the same as choosing the second
        ' item.
        Inserts.Add(Prefix & "MOR ORIENTATION','" & _repeat & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR SMALL FONT','" & Form1.MOR_Small_Font.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR ALLERGY SECTION','" & Form1.MOR_Allergy_Section.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Val = "" ' FOR RESET
        ' Same rule as the MAR times: unless Other is chosen, the four MOR time boxes are cleared
        ' on the form before being saved empty.
        If Form1.MOR_Intake_Other.Checked = False Then
            Form1.MOR_Morning.Text = "" : Form1.MOR_Noon.Text = "" : Form1.MOR_Evening.Text = "" : Form1.MOR_Bedtime.Text = ""
        End If
        Inserts.Add(Prefix & "MOR MORNING','" & Form1.MOR_Morning.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NOON','" & Form1.MOR_Noon.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR EVENING','" & Form1.MOR_Evening.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR BEDTIME','" & Form1.MOR_Bedtime.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' MOR SORT SEQUENCE stores the list position, with -1 when nothing is chosen.
        Inserts.Add(Prefix & "MOR SORT SEQUENCE',''," & Form1.MOR_Sort_Sequence.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")

        ' The first checked option wins; with none checked, "OTHER" is stored.
        If Form1.MOR_Intake_Hour.Checked = True Then
            ' Example: with only the description option checked, the tests for HOUR and HOUR+DESC
            ' fail and DESC is stored.
            Val = "HOUR"
        ElseIf Form1.MOR_Intake_Hour_Desc.Checked = True Then
            Val = "HOUR+DESC"
        ElseIf Form1.MOR_Intake_Desc.Checked = True Then
            Val = "DESC"
        ElseIf Form1.MOR_Intake_Other.Checked = True Then
            Val = "OTHER"
        Else
            Val = "OTHER"
        End If
        ' The mode word is always one of the fixed literals just above, so it needs no quote
        ' doubling.
        Inserts.Add(Prefix & "MOR INTAKE','" & Val & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' MOR TIME FORMAT stores the list position in VALUEINT, like the MAR time format.
        Inserts.Add(Prefix & "MOR TIME FORMAT',''," & Form1.MOR_Time_Format.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        ' The MOR title and PRN texts are trimmed before quotes are doubled, matching the MAR
        ' titles.
        Inserts.Add(Prefix & "MOR TITLE','" & Form1.MOR_Title.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PRN TITLE','" & Form1.MOR_PRN_Group_Title.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PRN TEXT','" & Form1.MOR_PRN_Text.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NB TITLE','" & Form1.MAR_NB_Group_Title.Text.Trim.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR ALL MEDS','" & Form1.MOR_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NO PRN','" & Form1.MOR_No_PRN.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PRESCRIBER','" & Form1.MOR_Prescriber.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR START END DATES','" & Form1.MOR_Start_End_Dates.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DRUG DESC','" & Form1.MOR_Drug_Desc.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR PRN SEPARATE PAGE','" & Form1.MOR_All_PRN_Separate.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR EACH PRN SEPARATE PAGE','" & Form1.MOR_Each_PRN_Separate.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR MED GROUPING','" & Form1.MOR_Med_Grouping.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NON BLISTER ALL SEPARATE','" & Form1.MOR_Non_Blister_All_Separate.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NON BLISTER EACH SEPARATE','" & Form1.MOR_Non_Blister_Each_Separate.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NON BLISTER TOGETHER','" & Form1.MOR_Non_Blister_Together.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NON BLISTER APPLY PRN','" & Form1.MOR_Non_Blister_Apply_PRN.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR INSTR ASIS','" & Form1.MOR_Instr_As_Received.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR SIDE EFFECTS','" & Form1.MOR_Side_Effects.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR CAUTION','" & Form1.MOR_Caution.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' As in the MAR rows, the MOR controlled-substance choice is a list position, and its
        ' colour on the next line is raw, untrimmed text.
        Inserts.Add(Prefix & "MOR CTRL SUBST',''," & Form1.MOR_Ctrl_Subst.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR CSA COLOR','" & Form1.MOR_CSA_Color.Text.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR AUTOMATIC','" & Form1.MOR_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR RX NUMBER','" & Form1.MOR_RxNo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR MAIN IND','" & Form1.MOR_Main_Ind.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR MED PHOTOS','" & Form1.MOR_Med_Photos.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DRUGNAME AS RECEIVED','" & Form1.MOR_DrugNAme_As_Recv.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR ADDRESS','" & Form1.MOR_Patient_Adress.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR GENDER','" & Form1.MOR_Gender.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR COMMENTS','" & Form1.MOR_Comments.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR BIRTH','" & Form1.MOR_Birth.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR NDC','" & Form1.MOR_NDC.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR EXPIRY','" & Form1.MOR_Expiry.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR DOCTOR','" & Form1.MOR_Doctor.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The MOR text grids repeat the MAR grid loops: top, second top, bottom and signature.
        ' They use the ITEM names MOR TOP1 1, MOR TOP2 1, MOR BOT1 1 and MOR SIG 1.
        For _count As Integer = 0 To Form1.MOR_Top_Text.Rows.Count - 1
            If Not Form1.MOR_Top_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MOR TOP1 1','" & Form1.MOR_Top_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "MOR TOP1 IMAGE','" & Form1.MOR_Top_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        For _count As Integer = 0 To Form1.MOR_Top2_Text.Rows.Count - 1
            If Not Form1.MOR_Top2_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MOR TOP2 1','" & Form1.MOR_Top2_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "MOR TOP2 IMAGE','" & Form1.MOR_Top2_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        For _count As Integer = 0 To Form1.MOR_Bot_Text.Rows.Count - 1
            If Not Form1.MOR_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MOR BOT1 1','" & Form1.MOR_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' The four MOR font strings are read from Config.Rpt. They must already be up to date
        ' there, and none may be Nothing.
        Inserts.Add(Prefix & "MOR FONT BOT','" & Config.Rpt.MOR_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FONT TOP','" & Config.Rpt.MOR_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FONT TOP2','" & Config.Rpt.MOR_Top2_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FONT SIG','" & Config.Rpt.MOR_Sig_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR BOT1 IMAGE','" & Form1.MOR_Bot_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The MOR final texts are trimmed, while the counts and image height below go into
        ' VALUEINT.
        Inserts.Add(Prefix & "MOR FINAL TEXT1','" & Form1.MOR_Final_Text1.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL TEXT2','" & Form1.MOR_Final_Text2.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL TEXT3','" & Form1.MOR_Final_Text3.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL CNT1',''," & Form1.MOR_Final_Cnt1.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL CNT2',''," & Form1.MOR_Final_Cnt2.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL CNT3',''," & Form1.MOR_Final_Cnt3.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL IMAGE','" & Form1.MOR_Final_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL NEXT PAGE','" & Form1.MOR_Final_Next_Page.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL IMAGE HEIGHT',''," & Form1.MOR_Final_ImageHeight.Value.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FINAL PRN ONLY','" & Form1.MOR_Final_PRN_Only.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        For _count As Integer = 0 To Form1.MOR_Sig_Text.Rows.Count - 1
            If Not Form1.MOR_Sig_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "MOR SIG 1','" & Form1.MOR_Sig_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "MOR SIG IMAGE','" & Form1.MOR_Sig_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The three MOR allergy lines carry their number in the ITEM name and use VALUEINT 0, like
        ' the MAR ones.
        Inserts.Add(Prefix & "MOR ALLERG 1','" & Form1.MOR_Allergies_1.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR ALLERG 2','" & Form1.MOR_Allergies_2.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR ALLERG 3','" & Form1.MOR_Allergies_3.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MOR FACILITY','" & Form1.MOR_Facility.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PRN SHEET','" & Form1.PRN_Sheet.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The POS options from here mix three kinds of rows: True/False check boxes, a sort
        ' position in VALUEINT, and font strings from Config.Rpt.
        Inserts.Add(Prefix & "POS ADDRESS','" & Form1.POS_Addr.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS ALL MEDS','" & Form1.POS_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS BIRTH','" & Form1.POS_Birth_Date.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS MAIN IND','" & Form1.POS_Main_Ind.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS FILL_DATE','" & Form1.POS_Fill_Date.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS BATCH EXP','" & Form1.POS_Batch_EXp.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS GENDER','" & Form1.POS_Gender.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS PHOTO','" & Form1.POS_Photo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' POS SORT stores the list position, with -1 when nothing is chosen.
        Inserts.Add(Prefix & "POS SORT',''," & Form1.POS_Sort.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS REFILLS','" & Form1.POS_Refills.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Every remaining font row, for POS, MVR, MDC, PROFILE, RXLIST and PRN_MED_SHEET, reads
        ' from Config.Rpt. Each of those strings has to be set before saving, because a Nothing
        ' string throws here.
        Inserts.Add(Prefix & "POS FONT BOT','" & Config.Rpt.POS_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS FONT TOP','" & Config.Rpt.POS_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MVR FONT BOT','" & Config.Rpt.MVR_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MVR FONT TOP','" & Config.Rpt.MVR_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MDC FONT BOT','" & Config.Rpt.MDC_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "MDC FONT TOP','" & Config.Rpt.MDC_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE FONT BOT','" & Config.Rpt.Profile_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PROFILE FONT TOP','" & Config.Rpt.Profile_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST FONT BOT','" & Config.Rpt.Rxlist_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "RXLIST FONT TOP','" & Config.Rpt.RXlist_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PRN_MED_SHEET FONT BOT','" & Config.Rpt.PRN_Med_Sheet_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "PRN_MED_SHEET FONT TOP','" & Config.Rpt.PRN_Med_Sheet_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' Dispensed takes precedence when both boxes are checked; with neither checked, the row
        ' holds "NO".
        If Form1.POS_Qty.Checked Then : Val = "DISPENSED"
        ElseIf Form1.POS_Prescribed_Qty.Checked Then : Val = "PRESCRIBED"
        Else : Val = "NO" : End If
        ' Example: with only the prescribed-quantity box checked, the first test fails and
        ' PRESCRIBED is stored.
        Inserts.Add(Prefix & "POS QTY','" & Val & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS NDC','" & Form1.POS_NDC.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS INSTR ASIS','" & Form1.POS_Instr_ASIS.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS SPLIT BY PRESC','" & Form1.POS_Split_By_Presc.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The POS title is saved untrimmed, unlike the MAR and MOR titles, so surrounding spaces
        ' are kept.
        Inserts.Add(Prefix & "POS TITLE','" & Form1.POS_Title.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS SIDE EFFECTS','" & Form1.POS_Side_Effects.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS ALLERGIES','" & Form1.POS_Allergies.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS RXTYPE','" & Form1.POS_RxType.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS START END DATES','" & Form1.POS_Start_ENd_DAtes.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS MED PHOTOS','" & Form1.POS_Med_Photos.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS LOGO','" & Form1.POS_logo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POS FACILITY','" & Form1.POS_Facility.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The POS grids use the shared pattern under POS TOP1 1 and POS BOT 1. The bottom grid's
        ' ITEM has a space before the 1.
        For _count As Integer = 0 To Form1.POS_Top.Rows.Count - 1
            If Not Form1.POS_Top.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "POS TOP1 1','" & Form1.POS_Top.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        ' Both POS image names are trimmed, like the MAR and MOR ones.
        Inserts.Add(Prefix & "POS TOP1 IMAGE','" & Form1.POS_Top_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        For _count As Integer = 0 To Form1.Pos_Bot_Text.Rows.Count - 1
            If Not Form1.Pos_Bot_Text.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "POS BOT 1','" & Form1.Pos_Bot_Text.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        Inserts.Add(Prefix & "POS BOT IMAGE','" & Form1.POS_Bot_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The POC image names are trimmed as well, while the POC title below is not.
        Inserts.Add(Prefix & "POC TOP IMAGE','" & Form1.POC_Top_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC BOT IMAGE','" & Form1.POC_Bot_Image.Text.Trim.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC ALL MEDS','" & Form1.POC_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC AUTOMATIC','" & Form1.POC_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC ADDRESS','" & Form1.POC_Address.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC ALLERGIES','" & Form1.POC_Allergies.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC BIRTH','" & Form1.POC_Birth.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC FACILITY','" & Form1.POC_Facility.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC FILL_DATE','" & Form1.POC_Fill_Date.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC GENDER','" & Form1.POC_Gender.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC PHOTO','" & Form1.POC_Photo.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        Inserts.Add(Prefix & "POC SPLIT BY PRESC','" & Form1.POC_Split_by_Presc.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC TITLE','" & Form1.POC_Title.Text.ToString.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' POC SORT stores the list position, with -1 when nothing is chosen.
        Inserts.Add(Prefix & "POC SORT',''," & Form1.POC_Sort.SelectedIndex.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC FONT BOT','" & Config.Rpt.POC_Bot_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "POC FONT TOP','" & Config.Rpt.POC_Top_Font.Replace("'", "''") & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The POC grids use the shared pattern under POC TOP TEXT and POC BOT TEXT.
        For _count As Integer = 0 To Form1.POC_Top.Rows.Count - 1
            If Not Form1.POC_Top.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "POC TOP TEXT','" & Form1.POC_Top.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count
        For _count As Integer = 0 To Form1.POC_Bot.Rows.Count - 1
            If Not Form1.POC_Bot.Rows(_count).Cells(0).Value Is Nothing Then
                Inserts.Add(Prefix & "POC BOT TEXT','" & Form1.POC_Bot.Rows(_count).Cells(0).Value.ToString.Replace("'", "''") & "'," & _count.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")
            End If
        Next _count

        ' The MVR all-medications flag and the SN_LIST options are the last rows built. After
        ' these lines the list holds every statement for this save.
        Inserts.Add(Prefix & "MVR ALL MEDS','" & Form1.MVR_All_Meds.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "SN_LIST AUTOMATIC','" & Form1.SN_List_Automatic.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "SN_LIST PRESC','" & Form1.SNList_Presc.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "SN_LIST PACK EXPIRY','" & Form1.SNList_Pack_Expiry.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Inserts.Add(Prefix & "SN_LIST DATE FILLED','" & Form1.SNList_Date_Filled.Checked.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        '***************************************************************************************
        Try
            ' If OpenConnection2 does not return True, the whole database block is skipped.
            ' Nothing is deleted or written and _saved stays False. The code after the Try still
            ' clears the list, writes the REFRESH1 marker when the version test passes, and saves
            ' the file.
            If Common.OpenConnection2(Rpt.Conn, Common.Config_DataBase, True, False) = True Then
                ' Rpt.Cmd is reused for the delete and for every insert, with only CommandText
                ' changing. All statements therefore run on the same connection and under the
                ' transaction attached to it below.
                Rpt.Cmd = Rpt.Conn.CreateCommand
                ' The command is created on the open connection and bound to the transaction by hand,
                ' so the delete runs inside it.
                Rpt.Trx = Rpt.Conn.BeginTransaction
                Rpt.Cmd.Transaction = Rpt.Trx
                ' Only rows for Curr_Cfg_No whose KEEP is not 'Y' are removed. Every row built above
                ' carries 'N', so the next save removes them again. Rows marked 'Y' are never touched
                ' here and stay beside the freshly written rows, even when they share an ITEM. Rows
                ' whose KEEP is NULL also stay, because a comparison with NULL is never true in SQL.
                Rpt.Cmd.CommandText = "DELETE FROM REPORTING WHERE KEEP <> 'Y'  AND CONFIG_NO = " & Curr_Cfg_No.ToString
                ' The count of deleted rows is not used. Deleting zero rows is normal, for example
                ' for a configuration number with no earlier rows, and it does not stop the
                ' inserts.
                Rpt.Cmd.ExecuteNonQuery()
                ' The delete shares one transaction with the inserts below, so it is undone with
                ' them if any insert throws before the commit.
                ' Statements run in list order, one round trip each. VALUEINT, not this order, is what
                ' keeps the sequence of multi-row items.
                For _count As Integer = 0 To Inserts.Count - 1
                    ' Each statement is a complete INSERT built above. The loop stops at the first
                    ' one that throws, so later statements never run and the transaction stays
                    ' uncommitted.
                    Rpt.Cmd.CommandText = Inserts.Item(_count)
                    Rpt.Cmd.ExecuteNonQuery()
                Next _count
                ' The delete and the inserts become permanent only at this commit; an exception
                ' above leaves all of them uncommitted.
                Rpt.Trx.Commit()
                ' _saved is set only after Commit returns. A failed commit leaves it False, and
                ' the exception then leaves the method.
                _saved = True
                ' The connection is closed here only on the success path. After an exception it is
                ' left to the disposal in the Finally block.
                Rpt.Conn.Close()
            End If
        Finally
            ' An uncommitted transaction is rolled back when disposed.
            If Rpt.Trx IsNot Nothing Then Rpt.Trx.Dispose()
            ' Dispose runs whether or not the connection opened.
            Rpt.Dispose()
        End Try
        ' The list is cleared only when the Try block finishes without throwing. On an exception
        ' the method exits before reaching this line.
        Inserts.Clear()

        ' The REFRESH1 marker is written only when the running application's major version is 10
        ' or higher. Save_File_In_Comm_Folder below runs in every case.
        If My.Application.Info.Version.Major >= 10 Then
            ' The four arguments have the same shape as one row built above: an item name, empty
            ' text, 0 and N. This call is made even when the database save was skipped because the
            ' connection did not open.
            Common.Save_Local_Config_Element("REFRESH1", "", 0, "N")
        End If
        ' Save_File_In_Comm_Folder runs on every path that gets this far, including the one where
        ' nothing was written to the database.
        Cmn_NonSQL.Save_File_In_Comm_Folder(Config.Common.Comm_Folder)
        ' When the connection did not open, _saved is False and Configuration_Change keeps its
        ' earlier value.
        If _saved Then Configuration_Change = False ' Changes are saved to DB so there are no more changes to save
    End Sub

End Module
