' Restores the reporting configuration from the PREVIEW backup table and sets up report previews
' built from sample data. Each preview click handler first runs Set_Preview_Initial_Tasks, which
' shows the preview form, stops Form1.Timer1, disables the preview buttons, applies the
' configuration and waits for it to load and for the preview to appear. The handler then writes
' CFGPREVIEW.TXT in SQL_Cls.DataDir as one AES-encrypted line per record.
' Wait_For_Preview_to_Be_Closed does nothing while PREVIEW_ON.TXT exists in the same folder; once
' that file is gone, it re-enables the buttons and restores the original configuration. The
' remaining handlers only show, hide or reset controls on Form1.
Imports System.IO
Imports Common

Partial Module Main_Module



    ''' <summary>
    ''' Puts the PREVIEW backup back into REPORTING and clears it, so the next preview copies
    ''' afresh. If the connection does not open, it returns without a message and REPORTING is
    ''' left as it was.
    ''' </summary>
    Sub Restore_Copied_Config()
        Dim Conn_1 As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Conn_1.Conn, Common.Config_DataBase, True, False) = False Then
            Return      '''' exiting program
        End If
        Conn_1.Cmd = Conn_1.Conn.CreateCommand
        ' An empty PREVIEW means there is no backup, so REPORTING is not wiped. For example, with
        ' a count of 0 the code goes straight to Close and Delete_Copy_Config, which then has
        ' nothing to delete.
        Conn_1.Cmd.CommandText = "SELECT COUNT(*) FROM PREVIEW"
        If CInt(Conn_1.Cmd.ExecuteScalar) > 0 Then
            ' The DELETE and the INSERT are committed together, so a failed INSERT leaves
            ' REPORTING and the PREVIEW backup as they were.
            Conn_1.Trx = Conn_1.Conn.BeginTransaction()
            ' Both statements run on this one command object, so setting its Transaction once puts
            ' the DELETE and the INSERT in the same transaction.
            Conn_1.Cmd.Transaction = Conn_1.Trx
            Conn_1.Cmd.CommandText = "DELETE FROM REPORTING"
            Try
            Conn_1.Cmd.ExecuteNonQuery()
            ' The copy is by named columns, so both tables must have these five columns. Their
            ' physical order in the two tables does not matter.
            Conn_1.Cmd.CommandText = "INSERT INTO REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM PREVIEW"
            Conn_1.Cmd.ExecuteNonQuery()
            Conn_1.Trx.Commit()
            Catch ex As Exception
                ' The exception is rethrown after the rollback, so Delete_Copy_Config is never
                ' reached and the PREVIEW backup stays in place for another restore attempt.
                Conn_1.Trx.Rollback()
                Conn_1.Dispose()
                Throw
            End Try
        End If
        ' PREVIEW is emptied only after the commit, or when it was already empty.
        ' Delete_Copy_Config opens its own connection, so this one is closed first.
        Conn_1.Conn.Close()
        Delete_Copy_Config()
    End Sub

    ''' <summary>
    ''' Empties the PREVIEW backup on a connection of its own. If the connection does not open, it
    ''' returns silently and the backup rows remain, so a later Restore_Copied_Config would still
    ''' find and apply them.
    ''' </summary>
    Sub Delete_Copy_Config()
        Dim Conn_1 As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Conn_1.Conn, Common.Config_DataBase, True, False) = False Then
            Return      '''' exiting program
        End If
        Conn_1.Cmd = Conn_1.Conn.CreateCommand
        Conn_1.Cmd.CommandText = "DELETE FROM PREVIEW"
        Conn_1.Cmd.ExecuteNonQuery()
        Conn_1.Conn.Close()
    End Sub


    ''' <summary>
    ''' Copy_Config runs before Save_Config. Original_Preview_Values is then cleared and reassigned,
    ''' so the Clear empties the old collection object for any other code still holding a reference
    ''' to it, while this variable gets whatever Change_Config_For_View returns.
    ''' </summary>
    Sub Set_Preview_Config()
        Copy_Config()
        Save_Config()
        Original_Preview_Values.Clear()
        Original_Preview_Values = Change_Config_For_View()
    End Sub

    ''' <summary>
    ''' Called first by every preview click handler, so the steps here and both waits finish before
    ''' that handler writes CFGPREVIEW.TXT. Wait_For_Preview_to_Appear gets Form1 as sender and
    ''' Nothing as its EventArgs.
    ''' </summary>
    Sub Set_Preview_Initial_Tasks()
        Generate_Preview.Show()                 '''Shows page offscreen, so users will not see
        Common.DoEvents()
        Form1.Timer1.Enabled = False            ''Stoping the Timer while the preview is showing so the first waiting (close) routine doesn't reload upon loading
        ' Keeps another preview from starting while this one runs. Enable_Previews reverses it
        ' when Wait_For_Preview_to_Be_Closed sees the preview is gone.
        Disable_Previews()
        Set_Preview_Config()
        Wait_For_Config_to_Be_Loaded()
        Wait_For_Preview_to_Appear(Form1, Nothing)

    End Sub

    ''' <summary>
    ''' Switches off the five preview buttons that Enable_Previews switches back on. A preview
    ''' button added here must also be added there, or it stays disabled.
    ''' </summary>
    Sub Disable_Previews()
        Form1.MAR_Preview.Enabled = False
        Form1.POS_Preview_Button.Enabled = False
        Form1.RxLIst_Preview_Button.Enabled = False
        Form1.Profile_Preview_Button.Enabled = False
        Form1.MDC_Preview_Button.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirrors Disable_Previews control for control.
    ''' </summary>
    Sub Enable_Previews()
        Form1.MAR_Preview.Enabled = True
        Form1.POS_Preview_Button.Enabled = True
        Form1.RxLIst_Preview_Button.Enabled = True
        Form1.Profile_Preview_Button.Enabled = True
        Form1.MDC_Preview_Button.Enabled = True
    End Sub

    ''' <summary>
    ''' PREVIEW_ON.TXT in DataDir is the sign that the preview is still open. While it exists, a
    ''' call returns with no effect, so the method can be called again and again until the file
    ''' disappears.
    ''' </summary>
    Private Sub Wait_For_Preview_to_Be_Closed(sender As Object, e As EventArgs)
        If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\PREVIEW_ON.TXT") = True Then
            Exit Sub
        Else
            Enable_Previews()
            Form1.Timer1.Enabled = False
            ' Save and OK are re-enabled only after Restore_Original_Config has run, so they
            ' cannot be used while the preview configuration is still in place.
            Restore_Original_Config()
            Form1.Save_Btn.Enabled = True
            Form1.OK_Button.Enabled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Writes the MAR sample. The lines are, in order: "P", then one comma-separated patient
    ''' record, then a "T" line naming the report type, then one "M" line per medication. Each line
    ''' is encrypted on its own, so the reader has to decrypt line by line.
    ''' </summary>
    Private Sub MAR_Preview_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        ' The StreamWriter(path) constructor creates or overwrites the file. Every handler uses
        ' this same path, so only the most recent preview's data is kept.
        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        ' Form1.Config_List.Text goes in as the last field before the trailing comma, its commas
        ' written as "&comma" so they do not shift the rest of the record.
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        ' The report type on the "T" line is what the handlers differ in, together with which "M"
        ' lines follow it.
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T MAR"))
        ' Commas inside a single value are written as "&comma", as in the "RED&comma ROUND"
        ' description further down, so the field count per line stays fixed.
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,LITHIUM CARB 300MG,CAP,PINK CAP,28,Take 2 capsules by mouth twice a day.,DR. HALVERSON,PRN1,00054252731,0,1,Roxane,,,,,,,,,,,,,,28,,,54 463/54 463,,,Morning,Noon,Evening,Bedtime,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day. ,DR. PELLWOOD,1.0;0;0;1.0,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets by mouth 3 times a day And 4 tablets by mouth at bedTime. ,DR. HALVERSON,2.0;2.0;2.0;4.0,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PROPRANOLOL 20MG,TAB,BLUE ROUND P/20,14,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,23155011110,0,1,Heritage,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M600832,Auro-Dri ,ML,clear drops,7,Instill 1 drop In Each ear after bedtime shower (8:00pm).,DRANSFIELD&comma MARGO,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PRILOSEC OTC 20MG,TAB,SALMON OBLONG,7,Take 1 tablet by mouth daily. ,DR. TRESSLER,1.0;0;0;0,37000035906,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,omeprazole,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVERSON,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))

        ' Close flushes the buffered lines and releases the file. The file is complete on disk
        ' only from this point on.
        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the same patient and medication lines as the MAR handler, but names MOR on the "T"
    ''' line.
    ''' </summary>
    Private Sub MOR_Preview_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T MOR"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,LITHIUM CARB 300MG,CAP,PINK CAP,28,Take 2 capsules by mouth twice a day.,DR. HALVERSON,PRN1,00054252731,0,1,Roxane,,,,,,,,,,,,,,28,,,54 463/54 463,,,Morning,Noon,Evening,Bedtime,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day. ,DR. PELLWOOD,1.0;0;0;1.0,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets by mouth 3 times a day and 4 tablets by mouth at bedTime. ,DR. HALVERSON,2.0;2.0;2.0;4.0,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PROPRANOLOL 20MG,TAB,BLUE ROUND P/20,14,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,23155011110,0,1,Heritage,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M600832,Auro-Dri ,ML,clear drops,7,Instill 1 drop in each ear after bedtime shower (8:00pm).,DRANSFIELD&comma MARGO,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PRILOSEC OTC 20MG,TAB,SALMON OBLONG,7,Take 1 tablet by mouth daily. ,DR. TRESSLER,1.0;0;0;0,37000035906,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,omeprazole,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVERSON,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))

        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Writes POS data with eight "M" lines in a different order from MAR. The minocycline line
    ''' carries "1.5" as the first of its semicolon-separated values, where the MAR line has "1.0".
    ''' </summary>
    Private Sub POS_Preview_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T POS"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day. ,DR. PELLWOOD,1.5;0;0;1.0,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets by mouth 3 times a day and 4 tablets by mouth at bedTime. ,DR. HALVERSON,2.0;2.0;2.0;4.0,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PROPRANOLOL 20MG,TAB,BLUE ROUND P/20,14,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,23155011110,0,1,Heritage,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M600832,Auro-Dri ,ML,clear drops,7,Instill 1 drop in each ear after bedtime shower (8:00pm).,DRANSFIELD&comma MARGO,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PRILOSEC OTC 20MG,TAB,SALMON OBLONG,7,Take 1 tablet by mouth daily. ,DR. TRESSLER,1.0;0;0;0,37000035906,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,omeprazole,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVERSON,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))

        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the same "M" lines as POS, but its patient record has 2013-05-08 in the date field
    ''' where the other handlers use 2018-05-08.
    ''' </summary>
    Private Sub POC_Preview_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2013-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T POC"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day. ,DR. PELLWOOD,1.5;0;0;1.0,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets by mouth 3 times a day and 4 tablets by mouth at bedTime. ,DR. HALVERSON,2.0;2.0;2.0;4.0,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PROPRANOLOL 20MG,TAB,BLUE ROUND P/20,14,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,23155011110,0,1,Heritage,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M600832,Auro-Dri ,ML,clear drops,7,Instill 1 drop in each ear after bedtime shower (8:00pm).,DRANSFIELD&comma MARGO,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PRILOSEC OTC 20MG,TAB,SALMON OBLONG,7,Take 1 tablet by mouth daily. ,DR. TRESSLER,1.0;0;0;0,37000035906,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,omeprazole,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVERSON,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))

        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the same patient and medication lines as POS and names PROFILE on the "T" line.
    ''' </summary>
    Private Sub Profile_Preview_Button_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T PROFILE"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day. ,DR. PELLWOOD,1.5;0;0;1.0,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets by mouth 3 times a day and 4 tablets by mouth at bedTime. ,DR. HALVERSON,2.0;2.0;2.0;4.0,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PROPRANOLOL 20MG,TAB,BLUE ROUND P/20,14,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,23155011110,0,1,Heritage,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M600832,Auro-Dri ,ML,clear drops,7,Instill 1 drop in each ear after bedtime shower (8:00pm).,DRANSFIELD&comma MARGO,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PRILOSEC OTC 20MG,TAB,SALMON OBLONG,7,Take 1 tablet by mouth daily. ,DR. TRESSLER,1.0;0;0;0,37000035906,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,omeprazole,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVERSON,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))

        sw.Close()
        sw.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the same patient and medication lines as POS and names RXLIST on the "T" line.
    ''' </summary>
    Private Sub RxLIst_Preview_Button_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T RXLIST"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,MINOCYCLINE 100MG,CAP,WHITE/GREEN CAP,14,Take 1 capsule by mouth twice a day. ,DR. PELLWOOD,1.5;0;0;1.0,00115701813,0,1,Global,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,HYDROXYZINE HCL 25MG,TAB,BLUE ROUND M/H25,70,Take 2 tablets by mouth 3 times a day and 4 tablets by mouth at bedTime. ,DR. HALVERSON,2.0;2.0;2.0;4.0,00378258701,0,1,Mylan,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PROPRANOLOL 20MG,TAB,BLUE ROUND P/20,14,Take 1 tablet by mouth twice a day.,DR. HALVERSON,1.0;0;0;1.0,23155011110,0,1,Heritage,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M600832,Auro-Dri ,ML,clear drops,7,Instill 1 drop in each ear after bedtime shower (8:00pm).,DRANSFIELD&comma MARGO,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,PRILOSEC OTC 20MG,TAB,SALMON OBLONG,7,Take 1 tablet by mouth daily. ,DR. TRESSLER,1.0;0;0;0,37000035906,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,omeprazole,"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVERSON,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,,,,,,,,"))

        sw.Close()
        sw.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the PRN sheet sample. Only one medication line follows: the one whose schedule field
    ''' is "PRN1".
    ''' </summary>
    Private Sub PRN_Sheet_Preview_Button_Click(sender As Object, e As EventArgs)
        Set_Preview_Initial_Tasks()


        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("P"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("FID_12345,BLOW,JOE,,1990/11/16,111 STREET RD.,,THATCITY,CA,12345,,2018-05-08,7,EN,,Preview Facility,,,,M,,,,Morning,Noon,Evening,BedTime,," & Form1.Config_List.Text.Replace(",", "&comma") & ","))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T SHEET"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("M,TYLENOL W/CODEINE TABS NO 3MG,TAB,RED&comma ROUND,28,Take as Needed,,PRN1,551541908,0,1,,,214798237-2,2012/04,,,,,,,,,,,28,,,,,,Morning,Noon,Evening,Bedtime,Acetaminophen & Codeine,"))

        sw.Close()
        sw.Dispose()

    End Sub
    ''' <summary>
    ''' Writes a layout different from the other handlers. It has no "P" line and no patient record;
    ''' after "T MDC" come three pairs of lines. Each pair is a "D" line split by "###", which
    ''' embeds its own comma-separated patient record, followed by a "DM" line split by "|".
    ''' </summary>
    Private Sub MDC_Preview_Button_Click(sender As Object, e As EventArgs)

        Set_Preview_Initial_Tasks()

        Dim sw As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")


        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("T MDC"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("D###LTC ABC###PALMQUIST, EDNA###PALME###123 / 101 / A###As Needed###PRN###1###FPALME, PALMQUIST, EDNA,, 1922 - 04 - 28, MAPLE AVE#235B,, SAMPLEVILLE, MA, 01608,, 2016 - 08 - 25, 28, en, 123 / 101 / a,, , , , f, HARGROVE&comma DENNIS, --Standard - -, --Standard - -, Morning, Noon, Evening, Bedtime, 8 / 24 / 2016,Default, 0, 33, 12.0######8 hour pain 650mg###28###Standard"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("DM|Drowsiness, dizziness, loss Of coordination, tiredness, blurred / Double vision, unusual eye movements, orshaking(tremor)|2013-01-01|2099-12-31|6455537|5|KOVALENKO-DUNN, MIRELA|67877022305||TAKE ONE CAPSULE BY MOUTH   3 TIMES A DAY.|215||GABAPENTIN 300MG|Ascend|CAP|Capsule-shape, Yellow Txt:    215|GABAPENTIN 300MG|1;1;1;0|2013-01-01"))

        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("D###LTC ABC###PALMQUIST, EDNA###PALME###123 / 101 / A###As Needed###PRN###1###FPALME, PALMQUIST, EDNA,, 1922 - 04 - 28, MAPLE AVE#235B,, SAMPLEVILLE, MA, 01608,, 2016 - 08 - 25, 28, en, 123 / 101 / a,, , , , f, HARGROVE&comma DENNIS, --Standard - -, --Standard - -, Morning, Noon, Evening, Bedtime, 8 / 24 / 2016,Default, 0, 33, 12.0######TRAMADOL HCL 50MG###28###Standard"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("DM|Drowsiness, dizziness, loss Of coordination, tiredness, blurred / Double vision, unusual eye movements, orshaking(tremor)|2013-01-01|2099-12-31|6455537|5|KOVALENKO-DUNN, MIRELA|67877022305||TAKE ONE CAPSULE BY MOUTH   3 TIMES A DAY.|215||GABAPENTIN 300MG|Ascend|CAP|Capsule-shape, Yellow Txt:    215|GABAPENTIN 300MG|1;1;1;0|2013-01-01"))

        ' This "D" record is the only one with "STD" in place of "PRN" and a date range in place
        ' of "As Needed". Its medication-name field between the "###" separators is empty.
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("D###LTC ABC###PALMQUIST, EDNA###PALME###123 / 101 / A###2016/08/25 - 2016/08/31###STD###11###FPALME, PALMQUIST, EDNA,, 1922 - 04 - 28, MAPLE AVE#235B,, SAMPLEVILLE, MA, 01608,, 2016 - 08 - 25, 28, en, 123 / 101 / a,, , , , f, HARGROVE&comma DENNIS, --Standard - -, --Standard - -, Morning, Noon, Evening, Bedtime, 8 / 24 / 2016,Default, 0, 33, 12.0#########0###Standard"))
        sw.WriteLine(Cmn_NonSQL.AES_Encrypt("DM|Drowsiness, dizziness, loss Of coordination, tiredness, blurred / Double vision, unusual eye movements, orshaking(tremor)|2013-01-01|2099-12-31|6455537|5|KOVALENKO-DUNN, MIRELA|67877022305||TAKE ONE CAPSULE BY MOUTH   3 TIMES A DAY.|215||GABAPENTIN 300MG|Ascend|CAP|Capsule-shape, Yellow Txt   215|GABAPENTIN 300MG|1;1;1;0|2013-01-01"))

        sw.Close()
        sw.Dispose()



    End Sub

    Private Sub MAR_Non_Blister_ALL_Separate_CheckedChanged(sender As Object, e As EventArgs)

        ' Both checkboxes are read, so the result is the same whichever one changed. Either one
        ' checked shows the PRN option and the group-title controls.
        If Form1.MAR_Non_Blister_ALL_Separate.Checked = True Or
        Form1.MAR_Non_Blister_Each_Separate.Checked = True Then
            Form1.MAR_non_Blister_Apply_PRN.Visible = True
            Form1.MAR_NB_Group_Title.Visible = True
            Form1.NB_Group_title_Lbl.Visible = True
        Else
            Form1.MAR_non_Blister_Apply_PRN.Visible = False
            ' When the controls are hidden, the PRN checkbox is unchecked and the title text is
            ' emptied, so hidden controls keep no values from before.
            Form1.MAR_non_Blister_Apply_PRN.Checked = False
            Form1.MAR_NB_Group_Title.Visible = False
            Form1.NB_Group_title_Lbl.Visible = False
            Form1.MAR_NB_Group_Title.Text = ""
        End If
    End Sub

    Private Sub Profile_Top_Image_Clear_Click(sender As Object, e As EventArgs)
        ' Empties the top-image path for the profile.
        Form1.Profile_Top_Image.Text = ""
    End Sub

    Private Sub Profile_Top_Image_Choose_Click(sender As Object, e As EventArgs)
        ' Choose_Image receives the current path, and whatever it returns replaces the text box
        ' content.
        Form1.Profile_Top_Image.Text = Choose_Image(Form1.Profile_Top_Image.Text)
    End Sub

End Module
