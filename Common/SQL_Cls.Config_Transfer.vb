' Moves images and configuration rows into database tables. Images are re-encoded as JPEG and
' stored in IMAGES as hexadecimal text. Per-report RxList on/off flags become ordered column rows
' in REPORTING. Configuration items are spread among CONFIG, CMN_CONFIG and LCL_CONFIG. The public
' methods open their connections through OpenConnection2, build SQL by concatenation with single
' quotes doubled, and pass caught failures with the current command text to Send_Error.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.IO
Imports System.Reflection

Partial Public Class SQL_Cls
    Implements IDisposable
#Region "Config_Funcs"
    ''' <summary>
    ''' Loads the file FN, re-encodes it as JPEG and stores it in IMAGES with FN as FILENAME. When
    ''' Max_KB_Size is above zero, the image is shrunk until its encoded size fits. When a row for
    ''' FN exists and Replace is False, nothing is written. Result turns False only when an
    ''' exception is caught; a missing file skips all work.
    ''' </summary>
    Public Function Insert_Config_Image_in_DB(ByVal FN As String, Optional ByVal Max_KB_Size As Integer = 0, Optional ByVal Replace As Boolean = True) As Boolean
        Dim Start_Time As Date = Now
        Dim SC As New SQL_Connectors(1)
        ' Img_ID first holds the number of rows already stored for FN, then is reused as the new
        ' IMAGE_ID.
        Dim Img_ID As Integer = 0
        Dim Result As Boolean = True
        Dim Img As System.Drawing.Image = Nothing
        Dim ImageString As String = ""

        If My.Computer.FileSystem.FileExists(FN) Then
            Try
                Img = System.Drawing.Image.FromFile(FN)

                Using ms As New MemoryStream()
                    Img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    Dim byteImage() As Byte = ms.ToArray
                    ' BitConverter writes each byte as two hex digits joined by dashes. Removing
                    ' the dashes leaves exactly two characters per byte, so a 30,000-byte JPEG
                    ' gives a 60,000-character string.
                    ImageString = BitConverter.ToString(byteImage).Replace("-", "")
                    ms.Flush()
                    ms.Dispose()
                    byteImage.Initialize()
                End Using

                If Max_KB_Size > 0 Then
                    ' The limit is Max_KB_Size * 2000 characters, which is Max_KB_Size * 1000 JPEG
                    ' bytes at two characters per byte. Each pass rescales and re-encodes the
                    ' current image, so the loop ends only once the output drops under the limit.
                    While ImageString.Length > Max_KB_Size * 2000
                        Using ms As New MemoryStream()
                            Dim Old_Img As System.Drawing.Image = Img
                            ' A larger overshoot picks a stronger scale factor. With Max_KB_Size =
                            ' 50 the thresholds are 500,000, 300,000 and 200,000 characters. A
                            ' 700,000-character string is scaled by 0.5, a 250,000-character one
                            ' by 0.82, and a 150,000-character one by 0.9, since it is still above
                            ' the 100,000 limit.
                            If ImageString.Length > Max_KB_Size * 10000 Then
                                Img = Cmn_NonSQL.ResizeImage(Img, 0.5)
                            ElseIf ImageString.Length > Max_KB_Size * 6000 Then
                                Img = Cmn_NonSQL.ResizeImage(Img, 0.75)
                            ElseIf ImageString.Length > Max_KB_Size * 4000 Then
                                Img = Cmn_NonSQL.ResizeImage(Img, 0.82)
                            Else
                                Img = Cmn_NonSQL.ResizeImage(Img, 0.9)
                            End If
                            ' Disposes the previous bitmap only when ResizeImage returned a
                            ' different object, so the image still in use is not freed here.
                            If Old_Img IsNot Img Then Old_Img.Dispose()
                            Img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                            Dim byteImage() As Byte = ms.ToArray
                            ImageString = BitConverter.ToString(byteImage).Replace("-", "")
                            ms.Flush()
                            ms.Dispose()
                            byteImage.Initialize()
                        End Using
                    End While
                End If

                If OpenConnection2(SC.Conn, Image_DataBase, False, True) Then
                    SC.Cmd = SC.Conn.CreateCommand
                    ' Doubling single quotes lets a path containing an apostrophe sit inside the
                    ' SQL literal. The same escaping is applied to every FILENAME comparison and
                    ' insert below.
                    SC.Cmd.CommandText = "SELECT COUNT(*) FROM IMAGES WHERE FILENAME = '" & FN.Replace("'", "''") & "'"
                    Img_ID = SC.Cmd.ExecuteScalar()
                    ' A row is written when none exists for FN, or when one exists and Replace
                    ' allows overwriting it.
                    If Img_ID = 0 Or (Img_ID > 0 And Replace) Then
                        ' The delete and the insert share one transaction, so the old image for FN
                        ' is removed only together with the commit of the new one.
                        SC.Trx = SC.Conn.BeginTransaction : SC.Cmd.Transaction = SC.Trx

                        SC.Cmd.CommandText = "DELETE FROM IMAGES WHERE FILENAME = '" & FN.Replace("'", "''") & "'"
                        SC.Cmd.ExecuteNonQuery()

                        ' The new IMAGE_ID is one above the current maximum; COALESCE makes it 1
                        ' on an empty table.
                        SC.Cmd.CommandText = " SELECT COALESCE(MAX(IMAGE_ID),0) FROM IMAGES" : Img_ID = SC.Cmd.ExecuteScalar + 1
                        SC.Cmd.CommandText = "INSERT INTO IMAGES ( IMAGE_ID, IMAGE, FILENAME, TSTMP ) VALUES ("
                        SC.Cmd.CommandText += Img_ID.ToString + ","
                        SC.Cmd.CommandText += "'" & ImageString & "',"
                        SC.Cmd.CommandText += "'" & FN.Replace("'", "''") & "',"
                        ' TSTMP receives only the date, in yyyy-MM-dd form, with no time part.
                        SC.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd") & "')"
                        SC.Cmd.ExecuteNonQuery()
                        SC.Trx.Commit()
                    End If
                    SC.Conn.Close()
                End If
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, SC.Cmd.CommandText, ex.Message)
                Result = False
            End Try
            SC.Conn.Close()
            If Img IsNot Nothing Then Img.Dispose()
        End If
        SC.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")
        Return Result
    End Function
    ''' <summary>
    ''' Stores Img under its Tag text, either as a JPEG file or as a row in IMAGES. Tag must be set,
    ''' because its ToString serves as both the file name and the FILENAME key. An existing row with
    ''' the same FILENAME is never replaced.
    ''' </summary>
    Public Function Insert_Image_in_DB(ByVal Img As Image) As Boolean
        Dim Start_Time As Date = Now
        Dim Img_ID As Integer = 0
        Dim Result As Boolean = True

        ' Tags containing "2D-" are written to DataDir as "<Tag>.jpg". A successful save jumps to
        ' Done and skips the database. A failed save falls through to ReSize and stores the image
        ' in IMAGES instead.
        If Img.Tag.ToString.Contains("2D-") Then
            Try
                Img.Save(DataDir & "\" & Img.Tag.ToString & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                GoTo ReSize
            End Try
            GoTo Done
        End If

ReSize:
        Dim SC As New SQL_Connectors(1)
        Try
            Dim ImageString As String

            Using ms As New MemoryStream()
                Img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                Dim byteImage() As Byte = ms.ToArray
                ImageString = BitConverter.ToString(byteImage).Replace("-", "")
                ms.Flush()
                ms.Dispose()
            End Using

            ' Hex text over 10,000,000 characters (5,000,000 JPEG bytes) is not stored, and Result
            ' stays True.
            If ImageString.Length <= 10000000 AndAlso OpenConnection2(SC.Conn, Image_DataBase, False, True) Then
                SC.Cmd = SC.Conn.CreateCommand
                SC.Cmd.CommandText = " SELECT COUNT(*) FROM IMAGES WHERE FILENAME = '" & Img.Tag.ToString.Replace("'", "''") & "'"
                Img_ID = SC.Cmd.ExecuteScalar()
                ' There is no delete, no Replace option and no transaction here: the insert runs
                ' only when FILENAME is not yet present.
                If Img_ID = 0 Then
                    SC.Cmd.CommandText = " SELECT COALESCE(MAX(IMAGE_ID),0) FROM IMAGES" : Img_ID = SC.Cmd.ExecuteScalar + 1
                    SC.Cmd.CommandText = "INSERT INTO IMAGES ( IMAGE_ID, IMAGE, FILENAME, TSTMP ) VALUES ("
                    SC.Cmd.CommandText += Img_ID.ToString + ","
                    SC.Cmd.CommandText += "'" & ImageString & "',"
                    SC.Cmd.CommandText += "'" & Img.Tag.ToString.Replace("'", "''") & "',"
                    SC.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd") & "')" : SC.Cmd.ExecuteNonQuery()
                End If
                SC.Conn.Close()
            End If
        Catch ex As Exception
            Send_Error(MethodBase.GetCurrentMethod().Name, SC.Cmd.CommandText, ex.Message)
            Result = False
        End Try
        SC.Dispose()
' The "2D-" success path arrives here directly; SC was never created on that path, so nothing is
' disposed.
Done:
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")
        Return Result
    End Function
    ''' <summary>
    ''' Handles each report in Config.Rpt that has no 'RXLIST FIELD' rows yet. Its RxList flags
    ''' become one REPORTING row per shown column, and its old per-flag items are deleted. Returns
    ''' True when at least one report was converted. There is no Catch, so exceptions reach the
    ''' caller after Finally disposes SC.
    ''' </summary>
    Public Function Transfer_RxList_Config_In_Columns(ByVal Config As Non_SQL.Full_Config_Struc) As Boolean
        Dim SC As New SQL_Connectors(1)
        Dim Result As Boolean = False
        Dim Field As Non_SQL.Report_Fields_Struc
        Dim Config_No As Integer

        Try
        If OpenConnection2(SC.Conn, Config_DataBase, True, False) Then
            SC.Cmd = SC.Conn.CreateCommand
            For i = 0 To Config.Rpt.Count - 1
                ' Config_No is looked up from the report's Config_Name; every REPORTING read and
                ' write for this report is keyed on it.
                Config_No = Get_Config_No_From_Config_Name(Config.Rpt(i).Config_Name)
                SC.Cmd.CommandText = "Select COUNT(*) FROM REPORTING WHERE ITEM = 'RXLIST FIELD' AND CONFIG_NO = " & Config_No.ToString
                ' Reports that already have column rows are skipped, so repeated calls do not
                ' duplicate them.
                If CInt(SC.Cmd.ExecuteScalar) = 0 Then
                    Result = True
                    ' Default widths. A column that is switched off gives its width to the
                    ' flexible columns further down.
                    Dim MFG_W As Integer = 70
                    Dim RXno_W As Integer = 65
                    Dim NDC_W As Integer = 70
                    Dim Drug_W As Integer = 125
                    Dim Size_W As Integer = 115
                    Dim Disp_W As Integer = 30
                    Dim Orig_W As Integer = 40
                    Dim Main_ind_W As Integer = 140
                    Dim Main_W As Integer = 95
                    Dim Cycle_W As Integer = 90
                    Dim Day_W As Integer = 85
                    Dim Batch_W As Integer = 80
                    Dim Set_Wid As Integer

                    ' Tmp_Wid sums the widths of hidden columns. The pairing is as coded:
                    ' RXList_Main_Ind frees Main_W, RxList_Orig_RxDate frees Batch_W, and
                    ' RXList_Batch_Expiry frees Day_W.
                    Dim Tmp_Wid As Integer = 0
                    If Not Config.Rpt(i).RXList_NDC Then
                        Tmp_Wid += NDC_W
                        NDC_W = 0
                    End If
                    If Not Config.Rpt(i).RXList_Batch_Expiry Then
                        Tmp_Wid += Day_W
                        Day_W = 0
                    End If
                    If Not Config.Rpt(i).RxList_Rxno Then
                        Tmp_Wid += RXno_W
                        RXno_W = 0
                    End If
                    If Not Config.Rpt(i).RxList_Mfg Then
                        Tmp_Wid += MFG_W
                        MFG_W = 0
                    End If
                    If Not Config.Rpt(i).RXList_Main_Ind Then
                        Tmp_Wid += Main_W
                        Main_W = 0
                    End If
                    If Not Config.Rpt(i).RxList_Orig_RxDate Then
                        Tmp_Wid += Batch_W
                        Batch_W = 0
                    End If

                    ' Set_Wid is the divisor used to share the freed width: 6 when RXList_Main_Ind
                    ' is set, 5 otherwise.
                    If Config.Rpt(i).RXList_Main_Ind Then
                        Set_Wid = 6
                    Else
                        Set_Wid = 5
                    End If
                    ' 40 is held back before sharing, and CInt rounds halves to even. With every
                    ' flag on, Tmp_Wid is 0 and -40 / 6 rounds to -7, so each flexible column
                    ' shrinks by 7 and Drug_W is 118. With NDC and Mfg off and Main_Ind on,
                    ' Tmp_Wid is 140, 100 / 6 rounds to 17, and Drug_W becomes 142.
                    Dim Width_to_add As Integer = CInt((Tmp_Wid - 40) / Set_Wid)
                    Drug_W += Width_to_add
                    Size_W += Width_to_add
                    Main_ind_W += Width_to_add
                    Cycle_W += Width_to_add
                    If Config.Rpt(i).RXList_Main_Ind Then
                        Main_W += Width_to_add
                    End If

                    ' MS keeps the columns in display order; the list index becomes each column's
                    ' stored position.
                    Dim MS As List(Of Non_SQL.Report_Fields_Struc) = New List(Of Non_SQL.Report_Fields_Struc) From {}
                    ' Font settings are set once and kept for every column; only Field_Name and
                    ' Field_Width change before each Add.
                    Field.Field_Font = "Arial Narrow"
                    Field.Font_Size = 9
                    Field.Font_Style = "Regular"
                    ' Order by Rx_List_Avail_Fields index: 2, 1 and 4 when their flags are set;
                    ' then 9 to 12; 7 and 8 when RXList_Batch_Expiry is set; 13; 0 and 3 when
                    ' their flags are set; 14; and 15 at a fixed width of 100.
                    If Config.Rpt(i).RxList_Rxno Then
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(2)
                        Field.Field_Width = RXno_W
                        MS.Add(Field)
                    End If
                    If Config.Rpt(i).RxList_Orig_RxDate Then
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(1)
                        Field.Field_Width = Batch_W
                        MS.Add(Field)
                    End If
                    If Config.Rpt(i).RXList_NDC Then
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(4)
                        Field.Field_Width = NDC_W
                        MS.Add(Field)
                    End If
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(9)
                    Field.Field_Width = Drug_W
                    MS.Add(Field)
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(10)
                    Field.Field_Width = Size_W
                    MS.Add(Field)
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(11)
                    Field.Field_Width = Disp_W
                    MS.Add(Field)
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(12)
                    Field.Field_Width = Orig_W
                    MS.Add(Field)
                    If Config.Rpt(i).RXList_Batch_Expiry Then
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(7)
                        ' Day_W is split across two columns. With the default 85, CInt(42.5)
                        ' rounds to even, giving 42 each.
                        Field.Field_Width = CInt(Day_W / 2)
                        MS.Add(Field)
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(8)
                        Field.Field_Width = CInt(Day_W / 2)
                        MS.Add(Field)
                    End If
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(13)
                    Field.Field_Width = Main_ind_W
                    MS.Add(Field)
                    If Config.Rpt(i).RxList_Mfg Then
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(0)
                        Field.Field_Width = MFG_W
                        MS.Add(Field)
                    End If
                    If Config.Rpt(i).RXList_Main_Ind Then
                        Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(3)
                        Field.Field_Width = Main_W
                        MS.Add(Field)
                    End If
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(14)
                    Field.Field_Width = Cycle_W
                    MS.Add(Field)
                    Field.Field_Name = Cmn_NonSQL.Rx_List_Avail_Fields(15)
                    Field.Field_Width = 100
                    MS.Add(Field)

                    ' Each report's inserts and the removal of its old items run in one
                    ' transaction and are committed together.
                    SC.Trx = SC.Conn.BeginTransaction : SC.Cmd.Transaction = SC.Trx
                    Dim Val_Char_Value As String = ""
                    For ii = 0 To MS.Count - 1
                        ' VALUECHAR is "position|name|width|font|size|style", and VALUEINT repeats
                        ' the position. RXno_W is never widened, so when RxList_Rxno is set the
                        ' first row reads "0|<name>|65|Arial Narrow|9|Regular".
                        Val_Char_Value = ii.ToString & "|"
                        Val_Char_Value += MS(ii).Field_Name & "|"
                        Val_Char_Value += MS(ii).Field_Width.ToString & "|"
                        Val_Char_Value += MS(ii).Field_Font & "|"
                        Val_Char_Value += MS(ii).Font_Size.ToString & "|"
                        Val_Char_Value += MS(ii).Font_Style
                        SC.Cmd.CommandText = "INSERT INTO REPORTING (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('RXLIST FIELD','" & Val_Char_Value.Replace("'", "''") & "'," & ii.ToString & ",'N'," & Config_No.ToString & ")"
                        SC.Cmd.ExecuteNonQuery()
                    Next
                    ' The separate per-flag items are now represented by the column rows, so they
                    ' are removed.
                    SC.Cmd.CommandText = "DELETE FROM REPORTING WHERE ITEM IN ('RXLIST RXNO','RXLIST ORIG RXDATE','RXLIST MFG','RXLIST NDC','RXLIST BATCH EXPIRY','RXLIST MAIN IND') AND CONFIG_NO = " & Config_No.ToString
                    SC.Cmd.ExecuteNonQuery()
                    SC.Trx.Commit()
                End If
            Next
            SC.Conn.Close()
        End If
        Finally
            SC.Dispose()
        End Try
        Return Result
    End Function
    ''' <summary>
    ''' Redistributes configuration rows across tables in two databases. In Config_DataBase it drops
    ''' CONFIG rows for configs missing from CFG_MGR. On the first run, while CMN_CONFIG is empty,
    ''' it moves shared items into CMN_CONFIG. It also moves per-config tray and offset items into
    ''' LCL_CONFIG. In Local_Config_DataBase it then moves the items in Common_Config_Image_In from
    ''' CONFIG and CMN_CONFIG into LCL_CONFIG. Result turns False if any block throws; a block whose
    ''' connection does not open is skipped.
    ''' </summary>
    Public Function Transfer_Common_Config() As Boolean
        Dim TSC As New SQL_Connectors(1)
        Dim LSC As New SQLite_Connectors(1)
        Dim CSC As New SQL_Connectors(1)
        Dim Result As Boolean = True

        'Code to move common config to common table
        Dim Common_Config_Add_Where As String = ""
        Dim Common_Config_Not_Add_Where As String = ""
        Dim List_Of_PSP_Statements As New List(Of String)
        ' Shared items, matched by LIKE prefix or by exact name. A name repeated in the IN list
        ' changes nothing.
        Common_Config_Add_Where = " WHERE ITEM Like 'BACKUP %' OR ITEM LIKE 'HL7%' OR ITEM LIKE 'FACILITY EMAR %' OR ITEM LIKE 'ICON%' OR ITEM IN ( "
        Common_Config_Add_Where += " 'PHARMNAME','PHARMADR1','PHARMADR2','PHARMCITY','PHARMSTATE','PHARM STATE PRINT','PHARMZIP','PHARMPHONE','PHARMFAX','PHARMDEA',"
        Common_Config_Add_Where += " 'PHARMACIST','PHARM_EMAIL','RETENTION PERIOD','INTERFACE','ZENTAZA EMAR','EMAR AM HOA','EMAR PM HOA','EMAR SP HOA','EMAR HS HOA',"
        Common_Config_Add_Where += " 'CHARTMEDS EMAR','EMAR CONFIRM','PHARMACY EMAR ID','MAN INT SYNCHRO','MANUAL INTERFACE LOG','PHARMASERV DUPLICATES', 'PHARM_ID', "
        Common_Config_Add_Where += " 'LANGUAGE','COLOR SET NAME','COLOR AM','COLOR PM','COLOR SP','COLOR HS','COLOR PRN','DRUG FORM','LAST_SAVE','LOGOFILE',"
        Common_Config_Add_Where += " 'PHOTO DIR','SHOWPRTSEL','PRT PREVIEW','DEBUG ACTIVE','EXTRACTFILE','EXTRACT MANUAL PICK','FORCE GUID','FORCE GUID MACHINE NAME',"
        Common_Config_Add_Where += " 'COLOR AM','COLOR SET NAME','COLOR PM','COLOR SP','COLOR HS','COLOR PRN','ALWAYS IMPORT','SILENT IMPORT','IMPORT OPTION')"

        ' Items kept per config number in LCL_CONFIG rather than shared.
        Common_Config_Not_Add_Where = " WHERE ITEM IN ('COLORTRAY','PRNTRAY','PLAIN TRAY','YELLOW BLUE TRAY','8-DAY WHITE TRAY','8-DAY BLUE TRAY','8-DAY ORANGE TRAY',"
        Common_Config_Not_Add_Where += "'8-DAY YELLOW TRAY','8-DAY COLOR TRAY','7-DAY WHITE FOLD TRAY','7-DAY COLOR FOLD TRAY','OFFSETRIGHT','OFFSETDOWN',"
        Common_Config_Not_Add_Where += "'MAR_OFFSET','MAR OFFSET RIGHT')"

        ' And, not AndAlso, so both connections are attempted even when the first fails. Here TSC
        ' and LSC both point at Config_DataBase.
        If OpenConnection2(TSC.Conn, Config_DataBase, False, True) And OpenConnection2(LSC.Conn, Config_DataBase, False, True) Then
            Try
                TSC.Cmd = TSC.Conn.CreateCommand
                LSC.Cmd = LSC.Conn.CreateCommand
                TSC.Cmd.CommandText = " SELECT COUNT(*) FROM CMN_CONFIG"
                ' An empty CMN_CONFIG marks the first run; the moves into CMN_CONFIG below happen
                ' only then.
                Dim Common_Records As Integer = TSC.Cmd.ExecuteScalar()
                ' Removes rows for config numbers not registered in CFG_MGR. Negative numbers such
                ' as -1 are kept for the step below.
                TSC.Cmd.CommandText = "DELETE From CONFIG Where CONFIG_NO NOT IN (SELECT CONFIG_NO FROM CFG_MGR) AND CONFIG_NO >= 0" : TSC.Cmd.ExecuteNonQuery()
                If Common_Records = 0 Then
                    Dim RI As Integer
                    TSC.Trx = TSC.Conn.BeginTransaction : TSC.Cmd.Transaction = TSC.Trx
                    ' Rows with CONFIG_NO -1 move to CMN_CONFIG unchanged. Each move is a copy
                    ' followed by a delete, and the two commit together.
                    TSC.Cmd.CommandText = " INSERT INTO CMN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG WHERE CONFIG_NO = -1" : RI = TSC.Cmd.ExecuteNonQuery()
                    TSC.Cmd.CommandText = " DELETE FROM CONFIG WHERE CONFIG_NO = -1" : TSC.Cmd.ExecuteNonQuery()
                    TSC.Trx.Commit()

                    TSC.Trx = TSC.Conn.BeginTransaction : TSC.Cmd.Transaction = TSC.Trx
                    ' RI accumulates the rows copied by both inserts.
                    TSC.Cmd.CommandText = " INSERT INTO CMN_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) SELECT ITEM, VALUECHAR, VALUEINT, KEEP FROM CONFIG " : TSC.Cmd.CommandText += Common_Config_Add_Where : RI += TSC.Cmd.ExecuteNonQuery()
                    TSC.Cmd.CommandText = " DELETE FROM CONFIG " : TSC.Cmd.CommandText += Common_Config_Add_Where : TSC.Cmd.ExecuteNonQuery()
                    TSC.Trx.Commit()
                End If

                ' Per-config items still in CONFIG are copied with their CONFIG_NO into
                ' LCL_CONFIG, then deleted from CONFIG and CMN_CONFIG.
                TSC.Cmd.CommandText = "SELECT COUNT(*) FROM CONFIG " & Common_Config_Not_Add_Where
                If CInt(TSC.Cmd.ExecuteScalar) > 0 Then
                    ' Each row becomes a literal INSERT statement. The statements are collected
                    ' first, so the reader is closed before TSC runs another command.
                    TSC.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM CONFIG " & Common_Config_Not_Add_Where
                    TSC.Rdr = TSC.Cmd.ExecuteReader
                    Do While TSC.Rdr.Read
                        Dim STMT As String = "INSERT INTO LCL_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO ) VALUES ('"
                        STMT += TSC.Rdr(0).ToString.Replace("'", "''") & "','"
                        STMT += TSC.Rdr(1).ToString.Replace("'", "''") & "',"
                        STMT += TSC.Rdr(2).ToString & ",'"
                        STMT += TSC.Rdr(3).ToString.Replace("'", "''") & "',"
                        STMT += TSC.Rdr(4).ToString & ")"
                        List_Of_PSP_Statements.Add(STMT)
                    Loop
                    TSC.Rdr.Close()

                    ' All collected inserts run on LSC in one transaction; the deletes on TSC
                    ' follow only after that commit.
                    LSC.Transaction = LSC.Conn.BeginTransaction
                    For i = 0 To List_Of_PSP_Statements.Count - 1
                        LSC.Cmd.CommandText = List_Of_PSP_Statements(i) : LSC.Cmd.ExecuteNonQuery()
                    Next
                    LSC.Transaction.Commit()

                    TSC.Trx = TSC.Conn.BeginTransaction : TSC.Cmd.Transaction = TSC.Trx
                    TSC.Cmd.CommandText = "DELETE FROM CONFIG " & Common_Config_Not_Add_Where : TSC.Cmd.ExecuteNonQuery()
                    TSC.Cmd.CommandText = "DELETE FROM CMN_CONFIG " & Common_Config_Not_Add_Where : TSC.Cmd.ExecuteNonQuery()
                    TSC.Trx.Commit()
                End If
                List_Of_PSP_Statements.Clear()
                TSC.Cmd.CommandText = "SELECT COUNT(*) FROM CMN_CONFIG " & Common_Config_Not_Add_Where
                ' Per-config items found only in CMN_CONFIG are copied once for each distinct
                ' CONFIG_NO in CFG_MGR. With three registered configs, each such row gives three
                ' LCL_CONFIG rows.
                If CInt(TSC.Cmd.ExecuteScalar) > 0 Then
                    ' CSC only borrows a command on TSC's connection, and its reader is closed
                    ' before TSC issues the delete.
                    CSC.Cmd = TSC.Conn.CreateCommand
                    CSC.Cmd.CommandText = "SELECT DISTINCT CONFIG_NO FROM CFG_MGR"
                    CSC.Rdr = CSC.Cmd.ExecuteReader
                    Do While CSC.Rdr.Read
                        Dim STMT As String = "INSERT INTO LCL_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO ) SELECT ITEM, VALUECHAR, VALUEINT, KEEP, " & CSC.Rdr(0).ToString
                        STMT += " FROM CMN_CONFIG" & Common_Config_Not_Add_Where
                        List_Of_PSP_Statements.Add(STMT)
                    Loop
                    CSC.Rdr.Close()

                    ' These per-config inserts run without a transaction; only the delete that
                    ' follows has one.
                    For i = 0 To List_Of_PSP_Statements.Count - 1
                        LSC.Cmd.CommandText = List_Of_PSP_Statements(i) : LSC.Cmd.ExecuteNonQuery()
                    Next

                    TSC.Trx = TSC.Conn.BeginTransaction : TSC.Cmd.Transaction = TSC.Trx
                    TSC.Cmd.CommandText = "DELETE FROM CMN_CONFIG " & Common_Config_Not_Add_Where : TSC.Cmd.ExecuteNonQuery()
                    TSC.Trx.Commit()
                End If
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, TSC.Cmd.CommandText, ex.Message)
                Result = False
                ' TSC.Trx may be Nothing or already committed at this point; Rollback_Quietly
                ' handles both.
                Rollback_Quietly(TSC.Trx)
            End Try
            List_Of_PSP_Statements.Clear()
            TSC.Conn.Close()
            LSC.Conn.Close()
        End If

        ' Items moved into LCL_CONFIG of the local config database, both from its CONFIG table and
        ' from its CMN_CONFIG table.
        Dim Common_Config_Image_In = "('LOGOFILE','PHOTO DIR','SHOWPRTSEL','PRT PREVIEW','EXTRACTFILE','EXTRACT MANUAL PICK','MACHINE GUID','DEBUG ACTIVE','STATIC WS_ID','WEB_SERVICE_2WAY','VERSION','VERSION CHECK')"

        Dim Local_Records As Integer = 0
        If OpenConnection2(LSC.Conn, Local_Config_DataBase, False, True) Then
            Try
                LSC.Cmd = LSC.Conn.CreateCommand
                LSC.Cmd.CommandText = " Select COUNT(*) FROM CONFIG WHERE ITEM In " & Common_Config_Image_In : Dim Old_C_R As Integer = LSC.Cmd.ExecuteScalar
                LSC.Cmd.CommandText = " Select COUNT(*) FROM LCL_CONFIG WHERE ITEM In " & Common_Config_Image_In : Local_Records = LSC.Cmd.ExecuteScalar
                ' Items move only when CONFIG holds more of them than LCL_CONFIG does. With 5 in
                ' CONFIG and 2 in LCL_CONFIG, the rows whose ITEM is not yet local are copied and
                ' all 5 are deleted from CONFIG. Values already in LCL_CONFIG are kept.
                If Old_C_R > Local_Records Then
                    LSC.Transaction = LSC.Conn.BeginTransaction
                    LSC.Cmd.CommandText = " INSERT INTO LCL_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) Select ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM CONFIG WHERE ITEM In " & Common_Config_Image_In & " And ITEM Not In "
                    LSC.Cmd.CommandText += " (Select ITEM FROM LCL_CONFIG WHERE ITEM In " & Common_Config_Image_In & ")" : LSC.Cmd.ExecuteNonQuery()
                    LSC.Cmd.CommandText = " DELETE FROM CONFIG WHERE ITEM In " & Common_Config_Image_In : LSC.Cmd.ExecuteNonQuery()
                    LSC.Transaction.Commit()
                End If
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, LSC.Cmd.CommandText, ex.Message)
                Result = False
                Rollback_Quietly(LSC.Transaction)
            End Try
            LSC.Conn.Close()
        End If
        If OpenConnection2(LSC.Conn, Local_Config_DataBase, False, True) Then
            Try
                LSC.Cmd = LSC.Conn.CreateCommand
                LSC.Cmd.CommandText = " Select COUNT(*) FROM CMN_CONFIG WHERE ITEM In " & Common_Config_Image_In : Dim Old_C_R As Integer = LSC.Cmd.ExecuteScalar
                LSC.Cmd.CommandText = " Select COUNT(*) FROM LCL_CONFIG WHERE ITEM In " & Common_Config_Image_In : Local_Records = LSC.Cmd.ExecuteScalar
                ' Same count rule as the CONFIG move above. This insert gives no CONFIG_NO,
                ' because the rows come from CMN_CONFIG.
                If Old_C_R > Local_Records Then
                    LSC.Transaction = LSC.Conn.BeginTransaction
                    LSC.Cmd.CommandText = " INSERT INTO LCL_CONFIG ( ITEM, VALUECHAR, VALUEINT, KEEP) Select ITEM, VALUECHAR, VALUEINT, KEEP FROM CMN_CONFIG WHERE ITEM In " & Common_Config_Image_In & " And ITEM Not In "
                    LSC.Cmd.CommandText += " (Select ITEM FROM LCL_CONFIG WHERE ITEM In " & Common_Config_Image_In & ")" : LSC.Cmd.ExecuteNonQuery()
                    LSC.Cmd.CommandText = " DELETE FROM CMN_CONFIG WHERE ITEM In " & Common_Config_Image_In : LSC.Cmd.ExecuteNonQuery()
                    LSC.Transaction.Commit()
                End If
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, LSC.Cmd.CommandText, ex.Message)
                Result = False
                Rollback_Quietly(LSC.Transaction)
            End Try
            LSC.Conn.Close()
        End If

        LSC.Dispose()
        TSC.Dispose()
        CSC.Dispose()
        Return Result
    End Function
    ''' <summary>
    ''' Rolls back Trx when there is one. An error is ignored, as Trx may already be committed by
    ''' an earlier step.
    ''' </summary>
    Private Shared Sub Rollback_Quietly(ByVal Trx As System.Data.IDbTransaction)
        If Trx Is Nothing Then Return
        Try
            Trx.Rollback()
        Catch
        End Try
    End Sub
#End Region
End Class
