' Turns the settings on Form1 and the in-memory Config lists into SQL text and stores them as item
' rows in the configuration database. Each setting becomes one row named by ITEM, with text in
' VALUECHAR and numbers or list positions in VALUEINT; multi-part entries such as languages, drug
' forms and field titles are packed into one VALUECHAR with ':' or '|' between parts. Shared
' settings go to CMN_CONFIG and per-configuration settings go to CONFIG tagged with Curr_Cfg_No.
' Facility, prescriber and SIG tables are emptied and rebuilt only when their change flags are
' set. Once the database step ends, the local settings and the common-folder step run whatever the
' outcome, and Configuration_Change is cleared unless the transaction was rolled back.
Imports System.IO
Imports Common


Partial Module Main_Module

#Region "Save Configuration"

    ''' <summary>
    ''' Builds every statement first, then writes them in one transaction (deletes, then inserts),
    ''' saves the local settings and copies the settings file. Rows marked KEEP 'Y' survive every
    ''' save because all rows written here carry 'N'.
    ''' </summary>
    Public Sub Save_Config()

        ' Statements run in the order they are added here, all after the deletes, in the same transaction.
        Dim sql_List As New List(Of String)
        ' Deletes are held apart so they all run before any insert runs, in the same transaction.
        Dim Delete_SQL As New List(Of String)

        Dim Update_Default_hoa As Boolean = False

        ' Each prefix ends with "('" so every statement appends the ITEM name, then "','", then
        ' VALUECHAR, then "'," and the rest. CONFIG rows take five values ending with CONFIG_NO,
        ' CMN_CONFIG rows take four ending with KEEP, and PRESCRIBERS and FACILITIES rows take
        ' only three, with no KEEP column.
        Dim INSERT_Config_String As String = "INSERT INTO CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('"
        Dim INSERT_CMN_Config_String As String = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('"
        Dim INSERT_Prescriber_Config_String As String = "INSERT INTO PRESCRIBERS (ITEM, VALUECHAR, VALUEINT) VALUES ('"
        Dim INSERT_Facility_Config_String As String = "INSERT INTO FACILITIES (ITEM, VALUECHAR, VALUEINT) VALUES ('"

        ' Scratch text for whichever multi-way choice is being saved. Each choice assigns it just
        ' before its insert, so no value carries over from the previous choice; the field-title
        ' loop also uses it to build each packed row.
        Dim Logo_Text As String

        Dim Color_Sets_Counter As Integer

        Dim Drug_Forms_Counter As Integer

        Dim Color_String As String

        Dim Earliest_Expiry_txt As String

        Dim Num_Presc_Counter As Integer

        ' Save and OK are disabled before any work starts, and this method does not enable them
        ' again.
        Form1.Save_Btn.Enabled = False
        Form1.OK_Button.Enabled = False
        ' Only rows of configuration Cfg_Mgr.Cfg_No whose KEEP is not 'Y' are removed, and rows of
        ' other configuration numbers stay. In SQL a NULL KEEP also fails the <> test, so such
        ' rows are kept as well.
        Delete_SQL.Add("DELETE FROM CONFIG WHERE KEEP <> 'Y'  AND CONFIG_NO = " & Cfg_Mgr.Cfg_No.ToString)
        ' These CMN_CONFIG statements carry no configuration number, so every unkept row is
        ' cleared and rewritten on each save, whichever configuration is being edited.
        Delete_SQL.Add("DELETE FROM CMN_CONFIG WHERE KEEP <> 'Y'")


        'Parameters in CMN_CONFIG table
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP CHECK','" & Form1.Backup_Check.Checked.ToString & "',0,'N')")
        ' Check box rows, like the one above, hold Boolean.ToString text ("True" or "False") in
        ' VALUECHAR with VALUEINT 0.
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP FREQUENCY','" & Form1.Backup_Frequency.Text & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP DAY','" & Form1.Backup_Day.Text & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP MONTH','" & Form1.Backup_Month.Text & "',0,'N')")
        ' Numeric settings use the other column: VALUECHAR is empty and the number goes unquoted
        ' into VALUEINT. For example, 3 copies gives ('BACKUP COPIES','',3,'N').
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP COPIES',''," & Form1.Backup_Copies.Value.ToString & ",'N')")
        ' Free text goes through Replace("'", "''") so an apostrophe stays inside the SQL literal.
        ' For example, a folder named Rx's files is sent as 'Rx''s files'.
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP FOLDER','" & Form1.Backup_Folder.Text.Replace("'", "''") & "',0,'N')")
        ' TimeOfDay drops the date part. TimeSpan.ToString gives hh:mm:ss, for example 14:30:00,
        ' and adds a fractional-second part only when one is present.
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP TIME','" & Form1.Backup_Time.Value.TimeOfDay.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP DRUG DB','" & Form1.Backup_DrugDB.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP PILL PHOTOS','" & Form1.Pill_Photo_Backup.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "BACKUP ARCHIVE','" & Form1.Archive_Backup.Checked.ToString & "',0,'N')")

        sql_List.Add(INSERT_CMN_Config_String & "PHARMNAME','" & Form1.Dflt_ph_name.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMADR1','" & Form1.Dflt_Ph_Adr1.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMADR2','" & Form1.Dflt_ph_Adr2.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMCITY','" & Form1.Dflt_ph_City.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMSTATE','" & Form1.Dflt_Ph_State.Text.Replace("'", "''") & "',0,'N')")
        ' The selection's index is stored, not its text, and -1 is written when nothing is
        ' selected.
        sql_List.Add(INSERT_CMN_Config_String & "PHARM STATE PRINT',''," & Form1.State_Print.SelectedIndex.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMZIP','" & Form1.Dflt_ph_Zip.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMPHONE','" & Form1.Dflt_Ph_Phone.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMFAX','" & Form1.Dflt_Pharm_Fax.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARM_EMAIL','" & Form1.Dflt_Ph_Email.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "RETENTION PERIOD',''," & Form1.Reprint_Retention.Value.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "ARCHIVE PERIOD',''," & Form1.Archive_Period.SelectedIndex.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMDEA','" & Form1.Dflt_ph_DEA.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARM NPI','" & Form1.Pharm_NPI.Text.Replace("'", "''") & "',0,'N')")
        ' Each pharmacist becomes its own row under the same ITEM, with VALUEINT holding its list
        ' position 0, 1, 2 and so on, so the order can be rebuilt. An empty list writes no
        ' PHARMACIST row.
        For Counter = 0 To Form1.Pharmacist.Items.Count - 1
            sql_List.Add(INSERT_CMN_Config_String & "PHARMACIST','" & Form1.Pharmacist.Items(Counter).Replace("'", "''") & "'," & Counter.ToString & ",'N')")
        Next
        ' SelectedItem is read without a check, so an interface must be selected. With none
        ' selected, ToString on Nothing throws before any database work runs, and the exception
        ' leaves this method.
        sql_List.Add(INSERT_CMN_Config_String & "INTERFACE','" & Form1.interface_name.SelectedItem.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "FTP USER','" & Form1.FTP_User.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "FTP PASSWORD','" & Form1.FTP_Password.Text.Replace("'", "''") & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "FTP PORT',''," & Form1.FTP_Port.Value.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "FTP LOG LEVEL',''," & Form1.FTP_Log_Level.SelectedIndex.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "MAN INT SYNCHRO','" & Form1.Man_Int_Synchro.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "MANUAL INTERFACE LOG','" & Form1.Manual_Int_Log.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PHARMASERV DUPLICATES','" & Form1.PhServ_Dups.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "ALWAYS IMPORT','" & Form1.Always_Import.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PRESC STATE FORMAT',''," & Form1.Presc_State_Format.SelectedIndex.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PRESC VIEW FORMAT',''," & Form1.Presc_View_Format.SelectedIndex.ToString & ",'N')")
        sql_List.Add(INSERT_CMN_Config_String & "USE PILL PHOTOS','" & Form1.Use_Pill_Photos.Checked.ToString & "',0,'N')")
        sql_List.Add(INSERT_CMN_Config_String & "PILL_PHOTOS_WEBCAM','" & Form1.Photos_WebCam.Checked.ToString & "',0,'N')")


        'Languages
        Color_String = ""
        ' Each language row becomes one VALUECHAR of eight colon-separated fields: cell 0, then
        ' cells 2 to 7 in order, then cell 1 last with no trailing colon. An empty cell still adds
        ' its colon so the positions hold. For example, cell 0 "English" and cell 1 "EN" with
        ' cells 2 to 7 empty give "English:::::::EN".
        For Counter = 0 To Form1.DGV_Language.Rows.Count - 1
            Color_String = INSERT_CMN_Config_String & "LANGUAGE','"           ''INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES (LANGUAGE,
            ' Unlike the other cells, cell 0 is read without a Nothing check, so every row counted
            ' by this loop must have it filled or ToString throws.
            Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(0).Value.ToString.Replace("'", "''") & ":"
            If Form1.DGV_Language.Rows(Counter).Cells(2).Value Is Nothing Then
                Color_String = Color_String & ":"
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(2).Value.ToString.Replace("'", "''") & ":"
            End If
            If Form1.DGV_Language.Rows(Counter).Cells(3).Value Is Nothing Then
                Color_String = Color_String & ":"
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(3).Value.ToString.Replace("'", "''") & ":"
            End If
            If Form1.DGV_Language.Rows(Counter).Cells(4).Value Is Nothing Then
                Color_String = Color_String & ":"
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(4).Value.ToString.Replace("'", "''") & ":"
            End If
            If Form1.DGV_Language.Rows(Counter).Cells(5).Value Is Nothing Then
                Color_String = Color_String & ":"
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(5).Value.ToString.Replace("'", "''") & ":"
            End If
            If Form1.DGV_Language.Rows(Counter).Cells(6).Value Is Nothing Then
                Color_String = Color_String & ":"
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(6).Value.ToString.Replace("'", "''") & ":"
            End If
            If Form1.DGV_Language.Rows(Counter).Cells(7).Value Is Nothing Then
                Color_String = Color_String & ":"
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(7).Value.ToString.Replace("'", "''") & ":"
            End If
            ' Cell 1 is the last field, so no colon follows it. When it is empty, the value simply
            ' ends after the seventh colon.
            If Form1.DGV_Language.Rows(Counter).Cells(1).Value Is Nothing Then
            Else
                Color_String = Color_String & Form1.DGV_Language.Rows(Counter).Cells(1).Value.ToString.Replace("'", "''")
            End If
            ' VALUEINT keeps the grid row position so the language order survives a reload.
            Color_String = Color_String & "'," & Counter.ToString & ",'N')"
            sql_List.Add(Color_String)
        Next


        'Color Sets
        'Save the Color Sets in the Common Config Table, not to be part of the Configuration
        For Color_Sets_Counter = 0 To Config.Common.Color_Sets.Count - 1
            ' Each color set writes six rows: the name row with VALUEINT set to the set index,
            ' then five color rows whose VALUECHAR holds that index as text and whose VALUEINT
            ' holds the color value unquoted. For set 1, the AM row is ('COLOR
            ' AM','1',<Color_AM>,'N'), which ties it to the name row whose VALUEINT is 1.
            sql_List.Add(INSERT_CMN_Config_String & "COLOR SET NAME','" & Replace(Config.Common.Color_Sets(Color_Sets_Counter).Color_Set_Name, "'", "''") & "'," & Color_Sets_Counter.ToString().ToString & ",'N')")
            sql_List.Add(INSERT_CMN_Config_String & "COLOR AM','" & Color_Sets_Counter.ToString() & "'," _
                         & Config.Common.Color_Sets(Color_Sets_Counter).Color_AM.ToString() & ",'N')")
            sql_List.Add(INSERT_CMN_Config_String & "COLOR PM','" & Color_Sets_Counter.ToString() & "'," _
                         & Config.Common.Color_Sets(Color_Sets_Counter).Color_PM.ToString() & ",'N')")
            sql_List.Add(INSERT_CMN_Config_String & "COLOR SP','" & Color_Sets_Counter.ToString() & "'," _
                         & Config.Common.Color_Sets(Color_Sets_Counter).Color_SP.ToString() & ",'N')")
            sql_List.Add(INSERT_CMN_Config_String & "COLOR HS','" & Color_Sets_Counter.ToString() & "'," _
                         & Config.Common.Color_Sets(Color_Sets_Counter).Color_HS.ToString() & ",'N')")
            sql_List.Add(INSERT_CMN_Config_String & "COLOR PRN','" & Color_Sets_Counter.ToString() & "'," _
                         & Config.Common.Color_Sets(Color_Sets_Counter).Color_PRN.ToString() & ",'N')")

        Next

        'Drug Forms
        For Drug_Forms_Counter = 0 To Config.Common.Drug_Forms.Count - 1
            ' Form, Desc and In_Pack are packed with '|' into VALUECHAR, and only Form and Desc
            ' are quote-doubled. For example, "TAB" and "Tablet" give "TAB|Tablet|" followed by
            ' In_Pack's text, and VALUEINT is the list position.
            sql_List.Add(INSERT_CMN_Config_String & "DRUG FORM','" &
                        Config.Common.Drug_Forms(Drug_Forms_Counter).Form.Replace("'", "''") & "|" &
                        Config.Common.Drug_Forms(Drug_Forms_Counter).Desc.Replace("'", "''") & "|" &
                        Config.Common.Drug_Forms(Drug_Forms_Counter).In_Pack.ToString & "'," &
                        Drug_Forms_Counter.ToString & ",'N')")

        Next

        'Last_save -  insures that the same Config file is not copied twice to multiple computers, Put in CMN_CONFIG table
        sql_List.Add(INSERT_CMN_Config_String & "LAST_SAVE','" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "',0,'N')")


        ' From here on, rows go to CONFIG and end with KEEP 'N' and CONFIG_NO = Curr_Cfg_No, so
        ' they belong to the current configuration only. STD/MED is always the fixed text "False",
        ' not a value read from the form.
        sql_List.Add(INSERT_Config_String & "STD/MED','" & "False" &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "PRINTREPORT','" & Form1.Print_Rpt_Button_Yes.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The logo button wins over the text button, and "NOTHING" is stored when neither is
        ' checked.
        If Form1.Logo_button_Yes.Checked = True Then
            Logo_Text = "LOGO"
        Else
            If Form1.Text_Button_Yes.Checked = True Then
                Logo_Text = "TEXT"
            Else
                Logo_Text = "NOTHING"
            End If
        End If
        sql_List.Add(INSERT_Config_String & "LOGO/TEXT','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "LOGO HEADER','" & Form1.Logo_Header.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "TOTAL PILL QTY','" & Form1.Total_Pill_Qty.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The interval time in cells follows the same pattern: ICON first, then TEXT, otherwise
        ' NOTHING.
        If Form1.Int_Time_Icon.Checked = True Then
            Logo_Text = "ICON"
        Else
            If Form1.Int_Time_Text.Checked = True Then
                Logo_Text = "TEXT"
            Else
                Logo_Text = "NOTHING"
            End If
        End If
        sql_List.Add(INSERT_Config_String & "CELL INT TIME','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' As with the interface name, a filter set must be selected or SelectedItem.ToString
        ' throws. The name's quotes are doubled.
        sql_List.Add(INSERT_Config_String & "FILTERNAME','" & Form1.Custom_SetName.SelectedItem.ToString.Replace("'", "''") &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PHOTO HDR','" & Form1.Patient_Photo_Hdr.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "ERROR VIEW MODE',''," & Form1.Error_View_Mode.SelectedIndex.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "FORCE DB DESC','" & Form1.Force_DB_Descript.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRINTCOMPRESS','" & Form1.Compress_Button_Yes.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PAGE COUNT','" & Form1.Page_Count.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PATIENT BOTTOM LABEL','" & Form1.Patient_Name_Bottom_Labels.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "32 DAYS LABEL','" & Form1.Label_32.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "32 DAYS WEEKLY','" & Form1.Weekly_32.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' FOLDING LABEL and TOP LABEL ID are always written as "False", whatever the form shows.
        sql_List.Add(INSERT_Config_String & "FOLDING LABEL','" & False.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "TOP LABEL ID','" & False.ToString & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "INT TIMES SEPARATE LABEL','" & Form1.INT_Times_Separate_Labels.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "ALLOW NON CONTINUOUS LABEL','" & Form1.Allow_Non_Continuous.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "UNUSED BOTTOM','" & Form1.Unused_Bottom.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PACK_2D','" & Form1.Pack_2D.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PACK_PHARMACIST','" & Form1.Pack_Pharmacist.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' CALENDAR is stored only when Compress_Calendar is checked, and COLUMN in every other
        ' case.
        If Form1.Compress_Calendar.Checked = True Then
            Logo_Text = "CALENDAR"
        Else
            Logo_Text = "COLUMN"
        End If
        sql_List.Add(INSERT_Config_String & "COMPRESS MODE','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "SMALLEST SIZE',''," & Form1.Smallest_Font_Size.Value.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "BLISTER LIMIT MEDS',''," & Form1.Blister_Limit_Meds.Value.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "SORT SEQUENCE',''," & Form1.Sort_Sequence.SelectedIndex.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "NB DAYS',''," & Form1.NbDays_Default.Value.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "MONTHLY FILL','" & Form1.Monthly_Fill.Checked.ToString &
                      "',0,'N'," & Curr_Cfg_No.ToString & ")")


        sql_List.Add(INSERT_Config_String & "EXPIRYPERIOD',''," & Form1.Expiry_Period.Value.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "EXPIRY PERIOD PRN',''," & Form1.Expiry_PRN.Value.ToString &
                    ",'N'," & Curr_Cfg_No.ToString & ")")
        ' Items stored by SelectedIndex depend on the order of the combo box entries, so
        ' reordering those entries changes what already saved numbers mean.
        sql_List.Add(INSERT_Config_String & "EXPIRY CALC DATE',''," & Form1.Expiry_Calc_Date.SelectedIndex.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "DATE/DAY',''," & Form1.Date_Format.SelectedIndex.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")
        ' The buttons are tested in the order None, Both, PRN. STD is the fallback, so it is also
        ' what gets saved when no button in the group is checked.
        If Form1.Expiry_Cell_None.Checked = True Then
            Logo_Text = "NONE"
        Else
            If Form1.Expiry_Cell_Both.Checked = True Then
                Logo_Text = "BOTH"
            Else
                If Form1.Expiry_Cell_PRN.Checked = True Then
                    Logo_Text = "PRN"
                Else
                    Logo_Text = "STD"
                End If
            End If
        End If
        sql_List.Add(INSERT_Config_String & "EXPIRYINCELLS','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' The header expiry uses the same test order and the same STD fallback as the cell setting
        ' above.
        If Form1.Expiry_Hdr_None.Checked = True Then
            Logo_Text = "NONE"
        Else
            If Form1.Expiry_Hdr_Both.Checked = True Then
                Logo_Text = "BOTH"
            Else
                If Form1.Expiry_Hdr_PRN.Checked = True Then
                    Logo_Text = "PRN"
                Else
                    Logo_Text = "STD"
                End If
            End If
        End If
        sql_List.Add(INSERT_Config_String & "EXPIRY ON HDR','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "BATCH CELLS','" & Form1.Cells_Batch.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "EXPIRY CELLS','" & Form1.Cells_Expiry.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "IMPRINT CELLS','" & Form1.Cells_Imprint.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "MFG CELLS','" & Form1.Cells_Mfg.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRESC CELLS','" & Form1.Cells_Presc.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "RXNO CELLS','" & Form1.Cells_RX.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "INSTR CELLS','" & Form1.Cells_Instr.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PHOTO CELLS','" & Form1.Cells_Photo.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "NUMBERS CELLS','" & Form1.Cell_Numbers.Checked.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' "1" or "2" is stored when that button is checked. "Opt" is written both when Force_Opt
        ' is checked and when none of the three is.
        If Form1.Force_1_Line.Checked = True Then
            Logo_Text = "1"
        Else
            If Form1.Force_2_Lines.Checked = True Then
                Logo_Text = "2"
            Else
                If Form1.Force_Opt.Checked = True Then
                    Logo_Text = "Opt"
                Else
                    Logo_Text = "Opt"
                End If
            End If
        End If
        sql_List.Add(INSERT_Config_String & "HEADER FORMAT','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "HEADER GRID CAUTION','" & Form1.Hdr_2lines_Caution.Checked.ToString &
                    "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' Header_Caps, Grid_Hdr_Caps, Blister_Caps and Med_Formatting store the selected item's
        ' text rather than its index, so each needs a selection or ToString throws.
        sql_List.Add(INSERT_Config_String & "HEADER CAPS','" & Form1.Header_Caps.SelectedItem.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "HEADER SHADING',''," & Form1.Header_Shading.SelectedIndex.ToString &
                    ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "HEADER GRID CAPS','" & Form1.Grid_Hdr_Caps.SelectedItem.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' The box text is placed unquoted into VALUEINT, so it must be a whole number. Empty or
        ' other text makes this insert fail, which shows the message and rolls back the whole
        ' save.
        sql_List.Add(INSERT_Config_String & "GRID FONT SIZE','" & "" & "'," & Form1.Top_Grid_Font_Size.Text &
                    ",'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "INSTR LANGUAGE',''," & Form1.Instr_Language.SelectedIndex.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")

        ' This item uses both columns of one row: the color text in VALUECHAR, without quote
        ' doubling, and the highlight choice index in VALUEINT.
        sql_List.Add(INSERT_Config_String & "CSA HIGHLIGHT','" & Form1.CSA_Color.Text &
                     "'," & Form1.CSA_Highlight.SelectedIndex.ToString &
                     ",'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "SHOW HD ICON',''," & Form1.Show_HD_Icon.SelectedIndex.ToString &
                  ",'N'," & Curr_Cfg_No.ToString & ")")

        sql_List.Add(INSERT_Config_String & "BLISTER CAPS','" & Form1.Blister_Caps.SelectedItem.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "BLISTER MED FORMAT','" & Form1.Med_Formatting.SelectedItem.ToString &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' NOTHING, QTY or TAG is chosen by the first checked button. QTY is also the fallback when
        ' none is checked.
        If Form1.Prefix_Nothing.Checked = True Then
            Logo_Text = "NOTHING"
        Else
            If Form1.Prefix_qty.Checked = True Then
                Logo_Text = "QTY"
            Else
                If Form1.Prefix_Tag.Checked = True Then
                    Logo_Text = "TAG"
                Else
                    Logo_Text = "QTY"
                End If
            End If
        End If
        sql_List.Add(INSERT_Config_String & "MED PREFIX','" & Logo_Text & "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRINT BRAND','" & Form1.Generic_Check.Checked.ToString &
                    "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "GENERIC TEXT','" & Form1.Gen_Txt_Texte.Text.Replace("'", "''") &
                     "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "SERIAL NO','" & Form1.Serial_No_Check.Checked.ToString &
                   "',0,'N'," & Curr_Cfg_No.ToString & ")")
        Logo_Text = "LONG"
        ' LONG is stored when Serial_Long is checked, otherwise SHORT.
        If Form1.Serial_Long.Checked = True Then
            Logo_Text = "LONG"
        Else
            Logo_Text = "SHORT"
        End If
        sql_List.Add(INSERT_Config_String & "SERIAL LENGTH','" & Logo_Text &
            "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' RANDOM is stored when Serial_Random is checked, otherwise CONT. This variable holds only
        ' this one choice.
        Earliest_Expiry_txt = "RANDOM"
        If Form1.Serial_Random.Checked = True Then
            Earliest_Expiry_txt = "RANDOM"
        Else
            Earliest_Expiry_txt = "CONT"
        End If
        sql_List.Add(INSERT_Config_String & "SERIAL NUMBERING','" & Earliest_Expiry_txt &
            "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRN NUMBERS','" & Form1.PRN_Num.Checked.ToString &
                   "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRN 28 DAYS','" & Form1.PRN_28.Checked.ToString &
                   "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRN ASIS DESC','" & Form1.PRN_Asis_Desc.Checked.ToString &
                  "',0,'N'," & Curr_Cfg_No.ToString & ")")
        sql_List.Add(INSERT_Config_String & "PRN STD HEADER','" & Form1.PRN_STD_Hdr.Checked.ToString &
                  "',0,'N'," & Curr_Cfg_No.ToString & ")")
        ' CONT is stored when continuous numbering is checked, otherwise STATIC.
        If Form1.PRN_Num_Cont.Checked = True Then
            Logo_Text = "CONT"
        Else
            Logo_Text = "STATIC"
        End If
        sql_List.Add(INSERT_Config_String & "PRN NUMBERING','" & Logo_Text &
                    "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' PRN_Number_Config_String comes from outside this method and is inserted as it is, with
        ' no quote doubling.
        sql_List.Add(INSERT_Config_String & "PRN NUMBER ORDER','" & PRN_Number_Config_String &
                    "',0,'N'," & Curr_Cfg_No.ToString & ")")

        ' Each field title becomes one FIELD TITLE row whose VALUECHAR holds ten '|'-separated
        ' parts: Field_Name, Show_Name, Avail, Section, then the six title variants. VALUEINT is
        ' the list index. Ten parts means nine pipes, and an empty title leaves two pipes side by
        ' side. Avail and Section are not quote-doubled.
        For Field_Counter = 0 To Config.Std.Field_Titles.Count - 1
            Logo_Text = Config.Std.Field_Titles(Field_Counter).Field_Name.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).Show_Name.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).Avail.ToString & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).Section & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).Label_Title.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).MAR_MOR_Title.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).POS_Title.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).MDC_MVR_Title.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).RXLIST_Profile_Title.ToString.Replace("'", "''") & "|"
            Logo_Text = Logo_Text & Config.Std.Field_Titles(Field_Counter).SNList_Title.ToString.Replace("'", "''")
            sql_List.Add(INSERT_Config_String & "FIELD TITLE','" & Logo_Text &
                     "'," & Field_Counter.ToString & ",'N'," & Curr_Cfg_No.ToString & ")")

        Next

        'Facilities
        If Facility_Info_Changed Then
            'Clear Facility info from table
            Delete_SQL.Add("DELETE FROM FACILITIES")

            ' Facility_Info_Changed gates both the delete and the inserts, so when it is False the
            ' FACILITIES table is left as it was. When it is True, the whole table is emptied with
            ' no KEEP or configuration filter and rebuilt with 25 rows per facility, each with
            ' VALUEINT set to the facility's list index. Three facilities give 75 rows with
            ' indexes 0 to 2.
            For Counter = 0 To Config.Common.Facilities.Count - 1

                sql_List.Add(INSERT_Facility_Config_String & "FAC ID','" & Config.Common.Facilities(Counter).Facility_ID.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC NAME','" & Config.Common.Facilities(Counter).Facility_name.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC ADR1','" & Config.Common.Facilities(Counter).Facility_Adr1.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC ADR2','" & Config.Common.Facilities(Counter).Facility_Adr2.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC CITY','" & Config.Common.Facilities(Counter).Facility_City.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC STATE','" & Config.Common.Facilities(Counter).Facility_State.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC PHONE','" & Config.Common.Facilities(Counter).Facility_Phone.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC ZIP','" & Config.Common.Facilities(Counter).Facility_Zip.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC INTAKE','" & Config.Common.Facilities(Counter).Facility_Intake.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC CUSTOM_SET','" & Config.Common.Facilities(Counter).Facility_Custom_Set.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC CONFIG','" & Config.Common.Facilities(Counter).Facility_Config.Replace("'", "''") & "'," & Counter.ToString & ")")
                ' The date format, eMAR flags, schedule and smart card values go in through
                ' ToString without quote doubling.
                sql_List.Add(INSERT_Facility_Config_String & "FAC DATE FORMAT','" & Config.Common.Facilities(Counter).Facility_Date_Format.ToString & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR CIE','" & Replace(Config.Common.Facilities(Counter).Facility_eMAR_Cie, "'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR PROFILE','" & Config.Common.Facilities(Counter).Facility_eMAR_Profile.ToString & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR TREATMENT','" & Config.Common.Facilities(Counter).Facility_eMAR_Treatment.ToString & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR PATIENT INFO','" & Config.Common.Facilities(Counter).Facility_eMAR_Patient_Info.ToString & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR 2D','" & Config.Common.Facilities(Counter).Facility_eMAR_2D.ToString & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC ACC PATH','" & Config.Common.Facilities(Counter).Facility_eMAR_ACC_Path.ToString.Replace("'", "''") & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC SCHEDULE','" & Config.Common.Facilities(Counter).Facility_Schedule.ToString & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC SMART CARD','" & Config.Common.Facilities(Counter).Facility_Smart_Card.ToString & "'," & Counter.ToString & ")")


                ' An empty GUID gets a new one, kept in memory too, so a later save writes the
                ' same GUID.
                If Config.Common.Facilities(Counter).Facility_GUID = "" Then
                    ' The element is copied into N, given a new GUID string, and stored back at
                    ' the same index, so the list holds the GUID that is written below. In VB a
                    ' Nothing string also equals "", so a missing GUID takes this path too.
                    Dim N As Facility_Struc = Config.Common.Facilities(Counter)
                    N.Facility_GUID = System.Guid.NewGuid.ToString
                    Config.Common.Facilities(Counter) = N
                End If
                ' After the check above, this row always carries a non-empty GUID.
                sql_List.Add(INSERT_Facility_Config_String & "FAC GUID','" & Config.Common.Facilities(Counter).Facility_GUID.ToString & "'," & Counter.ToString & ")")
                ' The four HOA values are concatenated as they are, without quote doubling.
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR AM HOA','" & Config.Common.Facilities(Counter).eMAR_AM_HOA & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR PM HOA','" & Config.Common.Facilities(Counter).eMAR_PM_HOA & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR SP HOA','" & Config.Common.Facilities(Counter).eMAR_SP_HOA & "'," & Counter.ToString & ")")
                sql_List.Add(INSERT_Facility_Config_String & "FAC EMAR HS HOA','" & Config.Common.Facilities(Counter).eMAR_HS_HOA & "'," & Counter.ToString & ")")

            Next
        End If
        'Prescribers

        Num_Presc_Counter = 0
        ' Without this flag, PRESCRIBERS is neither deleted nor rewritten. Rows are keyed by
        ' Presc_ID, not by list position: a prescriber with Presc_ID 7 writes twelve rows, all
        ' with VALUEINT 7, so the IDs must be distinct for each prescriber's rows to group
        ' together.
        If Prescribers_Info_Changed Then
            'Clear Prescribers info from table
            Delete_SQL.Add("DELETE FROM PRESCRIBERS")


            For Counter = 0 To Config.Common.Prescribers.Count - 1

                Num_Presc_Counter = Config.Common.Prescribers(Counter).Presc_ID
                ' The PRESC ID row keeps VALUECHAR empty, and the identifier is held only in
                ' VALUEINT.
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC ID','" & "" & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC TITLE','" & Config.Common.Prescribers(Counter).Prescriber_Title.ToString & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC FIRSTNAME','" & Config.Common.Prescribers(Counter).Prescriber_FirstName.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC LASTNAME','" & Config.Common.Prescribers(Counter).Prescriber_LastName.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC ADR1','" & Config.Common.Prescribers(Counter).Prescriber_Adr1.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC ADR2','" & Config.Common.Prescribers(Counter).Prescriber_Adr2.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC CITY','" & Config.Common.Prescribers(Counter).Prescriber_City.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC STATE','" & Config.Common.Prescribers(Counter).Prescriber_State.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC ZIP','" & Config.Common.Prescribers(Counter).Prescriber_Zip.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC PHONE','" & Config.Common.Prescribers(Counter).Prescriber_Phone.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC FAX','" & Config.Common.Prescribers(Counter).Prescriber_Fax.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                sql_List.Add(INSERT_Prescriber_Config_String & "PRESC EMAIL','" & Config.Common.Prescribers(Counter).Prescriber_eMail.Replace("'", "''") & "'," & Num_Presc_Counter.ToString & ")")
                Num_Presc_Counter = Num_Presc_Counter + 1
            Next
        End If

        'SIG code info
        If SIG_Code_Change = True Then
            'Clear SIG code info from table
            Delete_SQL.Add("DELETE FROM SIGS")


            Num_Presc_Counter = 0
            For counter = 0 To Form1.SIG_Codes.RowCount - 1
                If Not Form1.SIG_Codes.Rows(counter).Cells(0).Value Is Nothing Then
                    If Not Form1.SIG_Codes.Rows(counter).Cells(1).Value Is Nothing Then
                        If Form1.SIG_Codes.Rows(counter).Cells(0).Value.ToString.Trim.Length > 0 And
                                Form1.SIG_Codes.Rows(counter).Cells(1).Value.ToString.Trim.Length > 0 Then
                            sql_List.Add("INSERT INTO SIGS (SIG, VALUE) VALUES ('" & Form1.SIG_Codes.Rows(counter).Cells(0).Value.ToString.Replace("'", "''") &
                                       "','" & Form1.SIG_Codes.Rows(counter).Cells(1).Value.ToString.Replace("'", "''") & "')")
                        End If
                    End If
                End If

            Next
        End If

        Dim cmn_SQL As New SQL_Cls.SQL_Connectors(1)
        ' This flag is set only in the Catch below, so it stays False when the connection fails to
        ' open and no statement runs.
        Dim Save_Failed As Boolean = False

        ' The whole database step is skipped when OpenConnection2 returns False. No message is
        ' shown here, and the code after the block still runs.
        If Common.OpenConnection2(cmn_SQL.Conn, Common.Config_DataBase, True, False) Then
            cmn_SQL.Cmd = cmn_SQL.Conn.CreateCommand
            'Start a local transaction.
            cmn_SQL.Trx = cmn_SQL.Conn.BeginTransaction()
            ' Binding the command to the transaction puts every statement run through cmn_SQL.Cmd
            ' inside it, so one Commit or Rollback covers all of them.
            cmn_SQL.Cmd.Transaction = cmn_SQL.Trx

            ' The deletes and inserts share one transaction. A failed statement shows a message
            ' with its SQL and every delete and insert is rolled back.
            Try
                ' All deletes run first, so the FACILITIES, PRESCRIBERS and SIGS deletes added
                ' late in the build still run before any insert and never remove freshly inserted
                ' rows.
                For counter = 0 To Delete_SQL.Count - 1
                    cmn_SQL.Cmd.CommandText = Delete_SQL(counter)
                    cmn_SQL.Cmd.ExecuteNonQuery()
                Next

                For counter = 0 To sql_List.Count - 1
                    cmn_SQL.Cmd.CommandText = sql_List(counter)
                    cmn_SQL.Cmd.ExecuteNonQuery()
                Next

                ' Commit is reached only after every delete and insert has succeeded.
                cmn_SQL.Trx.Commit()
            Catch ex As Exception
                Save_Failed = True
                ' CommandText still holds the statement that failed, so the message ends with its
                ' SQL, appended right after the error text with no separator.
                MsgBox("Error Saving Config : " & ex.Message & cmn_SQL.Cmd.CommandText)
                cmn_SQL.Trx.Rollback()
            Finally
                ' Close sits in Finally, so it runs after commit and rollback alike.
                cmn_SQL.Conn.Close()
            End Try
        End If

        ' Dispose runs whether or not the connection opened.
        cmn_SQL.Dispose()

        ' The local settings and the steps after them run even when the database save failed or
        ' was skipped.
        Save_Local_Config()
        If Update_Default_hoa = True Then
            Update_Meds_Default_HOAs()
        End If
        ' The interface name is compared as exact text against these eight names, so case and
        ' spelling must match.
        If Form1.interface_name.Text = "Pharmaserv" Or Form1.interface_name.Text = "RxKey" Or Form1.interface_name.Text = "NewLeaf" Or
                Form1.interface_name.Text = "PharmacyRx" Or Form1.interface_name.Text = "PioneerRx" Or
                Form1.interface_name.Text = "PacMed Generic with NDC" Or Form1.interface_name.Text = "SpeedScript" Or
                Form1.interface_name.Text = "Win-Rx" Then
            Dim dir As String = Form1.ExtractFileName.Text
            ' Characters are removed from the end one at a time until the text ends with a
            ' backslash or is empty. For example, "C:\Rx\extract.txt" becomes "C:\Rx\", and text
            ' with no backslash ends as "".
            While Not dir.EndsWith("\") And Not dir.Length = 0
                dir = dir.Substring(0, dir.Length - 1)
            End While
        End If
        ' This step runs after the database step whatever its result, using the folder held in
        ' Config.Common.Comm_Folder.
        Cmn_NonSQL.Save_File_In_Comm_Folder(Config.Common.Comm_Folder)


        ' Cleared on every path except a failed database write, which is rolled back.
        If Not Save_Failed Then
            Configuration_Change = False
        End If
    End Sub

#End Region

End Module
