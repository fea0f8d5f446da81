' Moves configuration rows between database tables and loads and stores report images.
' Get_DB_Image looks up a name in several places in turn: a local 2D- file, the IMAGES table
' (where images are kept as hex text), the name as a file path, then .jpg and .bmp files under
' DataDir. Transfer_Images_in_DB and Recreate_Missing_Images_in_DB gather image paths from central
' config, local SQLite config, custom settings and print history. They pass each path to
' Insert_Config_Image_in_DB. Cleanup_Images_in_DB removes old 2D- rows. Each method opens, closes
' and disposes its own connection through OpenConnection2 and relies on class-level names such as
' Config_DataBase, Image_DataBase and DataDir.
Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class SQL_Cls : Implements IDisposable

#Region "Variables Declarations"

#End Region

#Region "Main Config Functions"
    ''' <summary>
    ''' Copies the EMAR AM, PM, SP and HS HOA values from CMN_CONFIG to each facility that has none
    ''' yet. Example: CMN_CONFIG holds those four rows and FACILITIES has VALUEINT 1 and 2, where
    ''' facility 2 already has FAC EMAR rows. Four inserts are built, all for facility 1.
    ''' </summary>
    Public Sub Transfer_Default_HOAs()
        Dim conn As New SQL_Connectors(1)
        Dim CfgObj As New List(Of String)
        Dim FacObj As New List(Of Integer)
        Dim InsFacility As New List(Of String)
        ' When the open fails nothing runs, but the connector is still disposed at the end.
        If OpenConnection2(conn.Conn, Config_DataBase, True, False) Then
            conn.Cmd = conn.Conn.CreateCommand
            conn.Cmd.CommandText = "SELECT ITEM, VALUECHAR FROM CMN_CONFIG WHERE ITEM LIKE 'EMAR%HOA'"
            conn.Rdr = conn.Cmd.ExecuteReader
            While conn.Rdr.Read
                ' Item and value are packed as "ITEM|VALUE" so both travel in one string list, and
                ' the Split inside the facility loop takes them apart again.
                CfgObj.Add(conn.Rdr.Item(0).ToString & "|" & conn.Rdr.Item(1).ToString)
            End While
            conn.Rdr.Close()
            ' This counts returned rows, not the four known names. Fewer than four rows skips the
            ' whole transfer. Extra EMAR...HOA rows pass the count and are then ignored by the
            ' Select Case.
            If CfgObj.Count >= 4 Then
                conn.Cmd.CommandText = " SELECT DISTINCT VALUEINT FROM FACILITIES "
                conn.Rdr = conn.Cmd.ExecuteReader
                While conn.Rdr.Read
                    ' VALUEINT identifies the facility; the string is converted back to Integer as
                    ' it goes into the list.
                    FacObj.Add(conn.Rdr.Item(0).ToString())
                End While
                conn.Rdr.Close()
                For I As Integer = 0 To FacObj.Count - 1
                    ' A facility with even one FAC EMAR...HOA row counts as configured and gets
                    ' none of the four inserts, so a partly set facility is left as it is.
                    conn.Cmd.CommandText = " SELECT COUNT(*) FROM FACILITIES WHERE VALUEINT = " & FacObj(I).ToString & " AND ITEM LIKE 'FAC EMAR%HOA'"
                    If CInt(conn.Cmd.ExecuteScalar) = 0 Then
                        For II As Integer = 0 To CfgObj.Count - 1
                            Dim TmpArr = Split(CfgObj(II), "|")
                            Select Case TmpArr(0)
                                Case "EMAR AM HOA"
                                    ' Quotes in the copied value are doubled for the SQL literal,
                                    ' the item name gets the FAC prefix, and VALUEINT carries the
                                    ' facility number.
                                    InsFacility.Add("INSERT INTO FACILITIES (ITEM, VALUECHAR, VALUEINT) VALUES ('FAC EMAR AM HOA','" & TmpArr(1).Replace("'", "''") & "'," & FacObj(I).ToString & ")")
                                Case "EMAR PM HOA"
                                    InsFacility.Add("INSERT INTO FACILITIES (ITEM, VALUECHAR, VALUEINT) VALUES ('FAC EMAR PM HOA','" & TmpArr(1).Replace("'", "''") & "'," & FacObj(I).ToString & ")")
                                Case "EMAR SP HOA"
                                    InsFacility.Add("INSERT INTO FACILITIES (ITEM, VALUECHAR, VALUEINT) VALUES ('FAC EMAR SP HOA','" & TmpArr(1).Replace("'", "''") & "'," & FacObj(I).ToString & ")")
                                Case "EMAR HS HOA"
                                    InsFacility.Add("INSERT INTO FACILITIES (ITEM, VALUECHAR, VALUEINT) VALUES ('FAC EMAR HS HOA','" & TmpArr(1).Replace("'", "''") & "'," & FacObj(I).ToString & ")")
                            End Select
                        Next
                    End If
                Next

                If InsFacility.Count > 0 Then
                    ' All inserts share one transaction. A failing insert is reported through
                    ' Send_Error and skipped, and the remaining ones are still committed.
                    conn.Trx = conn.Conn.BeginTransaction
                    conn.Cmd.Transaction = conn.Trx
                    For I As Integer = 0 To InsFacility.Count - 1
                        conn.Cmd.CommandText = InsFacility(I)
                        Try
                            conn.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Send_Error(System.Reflection.MethodInfo.GetCurrentMethod().Name, conn.Cmd.CommandText, ex.Message)
                        End Try
                    Next
                    conn.Trx.Commit()
                End If

            End If

            conn.Conn.Close()
        End If
        conn.Dispose()
    End Sub
    ''' <summary>
    ''' Moves the listed report settings from CONFIG into REPORTING once, when REPORTING holds
    ''' nothing but RXLIST FIELD rows. Returns False only when one of the statements throws.
    ''' </summary>
    Public Function Transfer_Reporting_Config() As Boolean
        Dim conn As New SQL_Connectors(1)
        Dim rtnVal As Boolean = True
        ' The text is pasted directly into the IN (...) clauses, and the line breaks inside the
        ' literal are plain whitespace to SQL. The list also contains RXLIST FIELD, which the
        ' emptiness check leaves out.
        Dim Inlist As String = " 'HDR2 AUTOMATIC','HDR2 BOT IMAGE','HDR2 TOP1 IMAGE','HEADER 2 COPIES','MAR ADDRESS','MAR ALL MEDS','MAR ALLERG 1','MAR ALLERG 2','MAR ALLERG 3','MAR ALLERGY SECTION','MAR AUTOMATIC','MAR BEDTIME',
            'MAR BIRTH','MAR BOT1 IMAGE','MAR BRAND','MAR CSA COLOR','MAR CSA TEXT','MAR CTRL SUBST','MAR DATE BLOCK REPEAT','MAR DESC NO MEDS','MAR DOCTOR','MAR DRUG DESC','MAR DRUGNAME AS RECEIVED',
            'MAR EACH PRN SEPARATE PAGE','MAR EMPTY SECTION','MAR EVENING','MAR EXPIRY','MAR FACILITY','MAR FINAL CNT1','MAR FINAL CNT2','MAR FINAL CNT3','MAR FINAL IMAGE HEIGHT','MAR FINAL IMAGE',
            'MAR FINAL NEXT PAGE','MAR FINAL PRN ONLY','MAR FINAL TEXT1','MAR FINAL TEXT2','MAR FINAL TEXT3','MAR FONT BOT','MAR FONT SIG','MAR FONT TOP','MAR FONT TOP2','MAR GENDER',
            'MAR INSTR ASIS','MAR INTAKE','MAR MAIN IND','MAR MED GROUPING','MAR MED QTY','MAR MORNING','MAR NB TITLE','MAR NDC','MAR NO PRN','MAR NO USED','MAR NON BLISTER ALL SEPARATE','MAR NON BLISTER APPLY PRN',
            'MAR NON BLISTER EACH SEPARATE','MAR NON BLISTER TOGETHER','MAR NOON','MAR ORIENTATION','MAR PHARM ADDRESS','MAR PRESCRIBER','MAR PRN INTAKE TEXT','MAR PRN SEPARATE PAGE','MAR PRN TITLE',
            'MAR PRN WITH OTHERS','MAR RX NUMBER','MAR SEQ MEDS','MAR SEQ OTHER','MAR SEQ PRN','MAR SEQ TREATMENT','MAR SIDE EFFECTS','MAR SIG IMAGE','MAR SMALL FONT','MAR SORT SEQUENCE','MAR START END DATES',
            'MAR TEXT UNUSED','MAR TITLE','MAR TOP1 IMAGE','MAR TOP2 IMAGE','MAR TYPE','MAR X UNUSED','MDC AUTOMATIC','MDC BOT IMAGE','MDC BOT','MDC FIELD','MDC FONT BOT','MDC FONT TOP','MDC PATIENT ADRESS',
            'MDC SPLIT PATIENT','MDC TOP IMAGE','MDC TOP','MFR ALL MEDS','MFR SECTIONS','MOR ALL MEDS','MOR CLOCK','MOR DATE BLOCK QTY','MOR DATE BLOCK','MOR DOCTOR','MOR DRUG DESC',
            'MOR DRUGNAME AS RECEIVED','MOR FACILITY','MOR INITIALS','MOR INSTR ASIS','MOR NO PRN','MOR PATIENT BIRTH','MOR PHARM ADRESS','MOR PHOTO','MOR PRESCRIBER','MOR REPEAT DATE BLOCK','MOR RX NUMBER',
            'MOR SIDE EFFECTS','MOR SPLIT BY TIME','MOR START END DATES','MOR X DATE BLOCK','MVR ALL MEDS','MVR AUTOMATIC','MVR BOT IMAGE','MVR BOT','MVR FONT BOT','MVR FONT TOP','MVR SORT SEQUENCE',
            'MVR SPLIT PATIENT','MVR TOP IMAGE','MVR TOP','PHOTO MAR','POS ADDRESS','POS ALL MEDS','POS ALLERGIES','POS AUTOMATIC','POS BIRTH','POS BOT IMAGE','POS CHECKLIST','POS FACILITY',
            'POS FONT BOT','POS FONT TOP','POS GENDER','POS INSTR ASIS','POS MAIN IND','POS NDC','POS PHOTO','POS PRESCRIBED QTY','POS QTY','POS REFILLS','POS REGROUP','POS RXTYPE',
            'POS SIDE EFFECTS','POS SPLIT BY PRESC','POS START END DATES','POS TITLE','POS TOP1 IMAGE','PRN SHEET','PRN_MED_SHEET ALL MEDS','PRN_MED_SHEET BOT IMAGE','PRN_MED_SHEET BOT','PRN_MED_SHEET COLUMNS',
            'PRN_MED_SHEET FONT BOT','PRN_MED_SHEET FONT TOP','PRN_MED_SHEET TOP IMAGE','PRN_MED_SHEET TOP','PROFILE ALL MEDS','PROFILE AUTOMATIC','PROFILE BOT IMAGE','PROFILE BOT','PROFILE FONT BOT',
            'PROFILE FONT TOP','PROFILE SIGNOFF','PROFILE TOP IMAGE','PROFILE TOP','RXLIST ALL MEDS','RXLIST ALLERGIES','RXLIST AUTOMATIC','RXLIST BATCH EXPIRY','RXLIST BIRTH',
            'RXLIST BOT IMAGE','RXLIST BOT','RXLIST FACILITY','RXLIST FIELD','RXLIST FONT BOT','RXLIST FONT TOP','RXLIST GENDER','RXLIST LOCATION','RXLIST MAIN IND','RXLIST MFG',
            'RXLIST NDC','RXLIST ORIG RXDATE','RXLIST PATIENT ADR','RXLIST PATIENT ID','RXLIST PATIENT PHOTO','RXLIST PHARM ADR','RXLIST RXNO FONT','RXLIST RXNO','RXLIST SORT SEQUENCE','RXLIST TOP IMAGE',
            'RXLIST TOP','RXLIST TREATMENTS','SCR CA 1','HDR2 BOT','HDR2 TOP','MAR BOT1 1','MAR SIG 1','MAR TOP1 1','MAR TOP2 1','POS BOT 1','POS TOP1 1'"

        If OpenConnection2(conn.Conn, Config_DataBase, False, True) Then
            Try
                conn.Cmd = conn.Conn.CreateCommand
                conn.Cmd.CommandText = " SELECT COUNT(*) FROM REPORTING WHERE ITEM <> 'RXLIST FIELD'"
                ' Any REPORTING row other than RXLIST FIELD means the move has already happened,
                ' so later calls change nothing.
                If CInt(conn.Cmd.ExecuteScalar) = 0 Then
                    conn.Cmd.CommandText = " INSERT INTO REPORTING ( ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO ) SELECT ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO FROM CONFIG WHERE ITEM IN (" & Inlist & ")"
                    ' CONFIG rows are deleted only when the copy inserted at least one row. The
                    ' two statements run without a transaction, so if the delete throws, the
                    ' copied rows stay in both tables and False is returned.
                    If conn.Cmd.ExecuteNonQuery > 0 Then
                        conn.Cmd.CommandText = " DELETE FROM CONFIG WHERE ITEM IN (" & Inlist & ")"
                        conn.Cmd.ExecuteNonQuery()
                    End If
                End If
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod().Name, conn.Cmd.CommandText, ex.Message)
                rtnVal = False
            End Try
            conn.Conn.Close()
        End If
        conn.Dispose()
        Return rtnVal
    End Function
#End Region

#Region "Import Images into and Get Images From DB"
    ''' <summary>
    ''' Tries each source in order and stops at the first image that loads. Returns Nothing when
    ''' every step fails. The returned image's Tag holds the key or path of the step that matched.
    ''' </summary>
    Public Function Get_DB_Image(ByVal FN As String) As Image
        Dim StartTime As Date = Now

        Dim lImg As Image = Nothing

        ' Each pass drops everything up to the first backslash, so "C:\Img\Logo.png" becomes
        ' "Logo.png" and then "LOGO" after upper-casing and removing the extension.
        Dim TmpFN = FN
        While TmpFN.Contains("\")
            TmpFN = TmpFN.Substring(TmpFN.IndexOf("\") + 1, TmpFN.Length - TmpFN.IndexOf("\") - 1)
        End While
        ' Replace removes the extension text anywhere in the name, not only at the end, and each
        ' line upper-cases the name again.
        TmpFN = TmpFN.ToUpper.Replace(".JPG", "")
        TmpFN = TmpFN.ToUpper.Replace(".JPEG", "")
        TmpFN = TmpFN.ToUpper.Replace(".BMP", "")
        TmpFN = TmpFN.ToUpper.Replace(".PNG", "")

        If FN.Contains("2D-") Then
            ' A bare 2D name is expanded to DataDir\name.jpg. That expanded FN is also the key for
            ' the database query and for the later file fallbacks.
            If FN.StartsWith("2D") Then FN = DataDir & "\" & FN & ".jpg"

            ' A missing or unreadable 2D file is passed over silently so the database lookup can
            ' follow.
            Try
                If My.Computer.FileSystem.FileExists(FN) Then
                    lImg = Drawing.Image.FromFile(FN)
                End If
            Catch ex As Exception
            End Try
        End If

        If lImg Is Nothing Then
            Dim conn As New SQL_Connectors(1)
            If OpenConnection2(conn.Conn, Image_DataBase, False, True) Then
                conn.Cmd = conn.Conn.CreateCommand
                ' Exceptions from this query or from opening the reader are not caught here and
                ' reach the caller.
                conn.Cmd.CommandText = " SELECT IMAGE FROM IMAGES WHERE FILENAME = '" & FN.Replace("'", "''") & "'"

                conn.Rdr = conn.Cmd.ExecuteReader()
                If conn.Rdr.Read Then
                    Try
                        ' The column holds the image as hex text, which hexToByteArray turns back
                        ' into bytes. Any decode or load failure resets lImg to Nothing so the
                        ' file fallbacks below still run.
                        Dim img As String = conn.Rdr.Item(0).ToString
                        Dim newimg() As Byte = Cmn_NonSQL.hexToByteArray(img)
                        ' The stream stays open, as Image.FromStream needs it for the image's lifetime.
                        lImg = Image.FromStream(New MemoryStream(newimg))
                        ' Only for Zentaza_Employee, and never for "2D-" names, an image read
                        ' from the database is written to DataDir as the uppercase name plus
                        ' .jpg. An existing file is never overwritten.
                        If Cmn_NonSQL.Zentaza_Employee And Not FN.Contains("2D-") Then
                            TmpFN = DataDir & "\" & TmpFN & ".jpg"
                            If Not My.Computer.FileSystem.FileExists(TmpFN) Then
                                lImg.Save(TmpFN, ImageFormat.Jpeg)
                            End If
                        End If
                    Catch ex As Exception
                        lImg = Nothing
                    End Try
                End If
                conn.Rdr.Close()
                conn.Conn.Close()
            End If
            conn.Dispose()
        End If

        ' At this point FN is the original argument, or the expanded 2D path, and is tried as a
        ' direct file path.
        If lImg Is Nothing Then
            Try
                If My.Computer.FileSystem.FileExists(FN) Then
                    lImg = Drawing.Image.FromFile(FN)
                End If
            Catch ex As Exception
                lImg = Nothing
            End Try
        End If
        ' The .jpg and .bmp fallbacks use the bare upper-case name under DataDir, the same file
        ' name the database-to-file copy above writes.
        If lImg Is Nothing Then
            Try
                FN = DataDir & "\" & TmpFN & ".jpg"
                If My.Computer.FileSystem.FileExists(FN) Then
                    lImg = Drawing.Image.FromFile(FN)
                End If
            Catch ex As Exception
                lImg = Nothing
            End Try
        End If
        If lImg Is Nothing Then
            Try
                FN = DataDir & "\" & TmpFN & ".bmp"
                If My.Computer.FileSystem.FileExists(FN) Then
                    lImg = Drawing.Image.FromFile(FN)
                End If
            Catch ex As Exception
                lImg = Nothing
            End Try
        End If

        ' Tag receives whichever FN was assigned last, so a .bmp hit tags the .bmp path.
        ' Image.FromFile keeps that file locked until the image is disposed.
        If lImg IsNot Nothing Then
            lImg.Tag = CObj(FN)
        End If

        ' Elapsed time since StartTime is logged whether or not an image was found.
        Log_Debug(System.Reflection.MethodInfo.GetCurrentMethod().Name, StartTime, "")

        Return lImg
    End Function
    ''' <summary>
    ''' Collects image file paths named by report and config settings, inserts each into the image
    ''' database, then checks that each one is there. Returns the caught error messages plus one
    ''' message for each path still missing.
    ''' </summary>
    Public Function Transfer_Images_in_DB() As List(Of String)
        'This will move all images in the reporting config to the image database
        Dim SQLconn As New SQL_Connectors(1)
        Dim LiteConn As New SQLite_Connectors(1)
        Dim RtnInfo As New List(Of String)
        Dim ObjLst As New List(Of Img_List_Struc)
        Dim TmpObj As New Img_List_Struc
        ' LOGOFILE and the ICON items are in the same list but get a different second argument
        ' when inserted.
        Dim Inlist As String = "('HDR2 BOT IMAGE','HDR2 TOP1 IMAGE','MAR BOT1 IMAGE','MAR FINAL IMAGE HEIGHT','MAR FINAL IMAGE','MAR SIG IMAGE','MAR TOP1 IMAGE','MAR TOP2 IMAGE',
                                     'MDC BOT IMAGE','MDC TOP IMAGE','MVR BOT IMAGE','MVR TOP IMAGE','POS BOT IMAGE','POS TOP1 IMAGE','PRN_MED_SHEET BOT IMAGE','PROFILE BOT IMAGE',
                                     'RXLIST BOT IMAGE','RXLIST TOP IMAGE', 'LOGOFILE','ICON AM','ICON PM','ICON SP','ICON HS','ICON PRN')"
        If OpenConnection2(SQLconn.Conn, Config_DataBase, False, True) Then
            Try
                SQLconn.Cmd = SQLconn.Conn.CreateCommand
                ' UNION removes duplicate pairs across REPORTING and CMN_CONFIG, but a path stored
                ' under two items still gives two entries.
                SQLconn.Cmd.CommandText = " SELECT DISTINCT VALUECHAR, ITEM FROM REPORTING WHERE VALUECHAR <> '' AND ITEM IN " & Inlist
                SQLconn.Cmd.CommandText += " UNION "
                SQLconn.Cmd.CommandText += " SELECT DISTINCT VALUECHAR, ITEM FROM CMN_CONFIG WHERE VALUECHAR <> '' AND ITEM IN " & Inlist
                SQLconn.Rdr = SQLconn.Cmd.ExecuteReader
                While SQLconn.Rdr.Read
                    ' Only values naming an existing file are kept, so blank, numeric or stale
                    ' settings drop out here.
                    If My.Computer.FileSystem.FileExists(SQLconn.Rdr.Item(0)) Then
                        TmpObj.FN = SQLconn.Rdr.Item(0)
                        TmpObj.Cfg_ITEM = SQLconn.Rdr.Item(1).ToString
                        ObjLst.Add(TmpObj)
                    End If
                End While
                SQLconn.Rdr.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod().Name, SQLconn.Cmd.CommandText, ex.Message)
                RtnInfo.Add(ex.Message)
            End Try

            ' VACUUM runs on the config connection only when the application's major version is
            ' below 10, and its failure is ignored.
            If My.Application.Info.Version.Major < 10 Then
                SQLconn.Cmd.CommandText = "VACUUM"
                Try
                    SQLconn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                End Try
            End If

            SQLconn.Conn.Close()
        End If

        ' Local SQLite settings are added to the same list, so a path set both centrally and
        ' locally is inserted twice.
        If OpenConnection2(LiteConn.Conn, Local_Config_DataBase, False, True) Then
            Try
                LiteConn.Cmd = LiteConn.Conn.CreateCommand
                LiteConn.Cmd.CommandText += " SELECT DISTINCT VALUECHAR, ITEM FROM LCL_CONFIG WHERE VALUECHAR <> '' AND ITEM IN " & Inlist
                LiteConn.Reader = LiteConn.Cmd.ExecuteReader
                While LiteConn.Reader.Read
                    If My.Computer.FileSystem.FileExists(LiteConn.Reader.Item(0)) Then
                        TmpObj.FN = LiteConn.Reader.Item(0)
                        TmpObj.Cfg_ITEM = LiteConn.Reader.Item(1).ToString
                        ObjLst.Add(TmpObj)
                    End If
                End While
                LiteConn.Reader.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod().Name, LiteConn.Cmd.CommandText, ex.Message)
                RtnInfo.Add(ex.Message)
            End Try

            LiteConn.Conn.Close()
        End If
        Dim TrueFalse As Boolean

        ' Below major version 10 the CUSTOMSET table is checked with the SQLite helper, otherwise
        ' with the DBMS helper. The table is read only if it exists.
        If My.Application.Info.Version.Major < 10 Then
            TrueFalse = SQLite_Table_Exists(Custom_DataBase, "CUSTOMSET")
        Else
            TrueFalse = DBMS_Table_Exists(Custom_DataBase, "CUSTOMSET")
        End If
        If TrueFalse Then
            If OpenConnection2(SQLconn.Conn, Custom_DataBase, False, True) Then
                Try
                    SQLconn.Cmd = SQLconn.Conn.CreateCommand
                    SQLconn.Cmd.CommandText = "SELECT DISTINCT TEXT from CUSTOMSET where INFO = 'IMAGE'"
                    SQLconn.Rdr = SQLconn.Cmd.ExecuteReader
                    While SQLconn.Rdr.Read
                        If My.Computer.FileSystem.FileExists(SQLconn.Rdr.Item(0)) Then
                            TmpObj.FN = SQLconn.Rdr.Item(0)
                            ' Custom-set images carry no config item, so they take the Case Else
                            ' branch and show an empty item in any missing-image message.
                            TmpObj.Cfg_ITEM = ""
                            ObjLst.Add(TmpObj)
                        End If
                    End While
                    SQLconn.Rdr.Close()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodInfo.GetCurrentMethod().Name, SQLconn.Cmd.CommandText, ex.Message)
                    RtnInfo.Add(ex.Message)
                End Try
                SQLconn.Conn.Close()
            End If
        End If

        For I As Integer = 0 To ObjLst.Count - 1
            Select Case ObjLst(I).Cfg_ITEM
                ' Logo and icon files pass 50 and every other image passes 500 as the second
                ' argument of Insert_Config_Image_in_DB.
                Case "LOGOFILE", "ICON AM", "ICON PM", "ICON SP", "ICON HS", "ICON PRN"
                    Insert_Config_Image_in_DB(ObjLst(I).FN, 50, False)
                Case Else
                    Insert_Config_Image_in_DB(ObjLst(I).FN, 500, False)
            End Select
        Next

        ' Verification pass: a FILENAME count of zero for a collected path adds a message naming
        ' the path and its item.
        If OpenConnection2(SQLconn.Conn, Image_DataBase, False, True) Then
            SQLconn.Cmd = SQLconn.Conn.CreateCommand
            For I As Integer = 0 To ObjLst.Count - 1
                SQLconn.Cmd.CommandText = "SELECT COUNT(*) FROM IMAGES WHERE FILENAME = '" & ObjLst(I).FN.Replace("'", "''") & "'"
                If SQLconn.Cmd.ExecuteScalar = 0 Then
                    RtnInfo.Add("Image not found in Database, please re-insert " & ObjLst(I).FN & " for " & ObjLst(I).Cfg_ITEM)
                End If
            Next
            SQLconn.Conn.Close()
        End If
        ObjLst.Clear()
        SQLconn.Dispose()
        Return RtnInfo
    End Function
    ''' <summary>
    ''' Deletes 2D- images whose TSTMP compares at or below the previous day's date written as
    ''' yyyy-MM-dd. When the delete throws, the commit is not reached and False is returned.
    ''' </summary>
    Public Function Cleanup_Images_in_DB() As Boolean
        Dim StartTime As Date = Now
        Dim conn As New SQL_Connectors(1)

        Dim rtnVal As Boolean = True

        If OpenConnection2(conn.Conn, Image_DataBase, False, True) Then
            conn.Cmd = conn.Conn.CreateCommand
            Try
                conn.Trx = conn.Conn.BeginTransaction
                conn.Cmd.Transaction = conn.Trx
                ' delete old images
                conn.Cmd.CommandText = " DELETE FROM IMAGES WHERE FILENAME LIKE '2D-%' AND TSTMP <= '" & Format(Now.AddDays(-1), "yyyy-MM-dd") & "'"
                conn.Cmd.ExecuteNonQuery()
                conn.Trx.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodInfo.GetCurrentMethod().Name, conn.Cmd.CommandText, ex.Message)
                rtnVal = False
            End Try
            conn.Conn.Close()
        End If
        conn.Dispose()

        Log_Debug(System.Reflection.MethodInfo.GetCurrentMethod().Name, StartTime, "")

        Return rtnVal
    End Function
    ''' <summary>
    ''' Inserts into the image database every INFO value from print-history rows of type IM that
    ''' contains a colon, passing 100 as the second argument. Returns True in every case. Read
    ''' errors are swallowed, and the values read before the error are still processed.
    ''' </summary>
    Public Function Recreate_Missing_Images_in_DB() As Boolean
        Dim StartTime As Date = Now
        Dim conn As New SQL_Connectors(1)
        Dim rtnVal As Boolean = True

        Dim tmpImg As New List(Of String)

        If OpenConnection2(conn.Conn, History_DataBase, False, True) Then
            conn.Cmd = conn.Conn.CreateCommand
            conn.Cmd.CommandText = " SELECT DISTINCT INFO FROM HIST_PRINTOUT WHERE PRINT_TYPE = 'IM' AND INFO LIKE '%:%'"
            Try
                conn.Rdr = conn.Cmd.ExecuteReader()
                Do While conn.Rdr.Read
                    ' AddMe becomes True when the value is already in tmpImg, so True means skip,
                    ' and each INFO is added once.
                    Dim AddMe As Boolean = False
                    For I As Integer = 0 To tmpImg.Count - 1
                        If tmpImg(I) = conn.Rdr.Item(0) Then AddMe = True
                    Next
                    If Not AddMe Then tmpImg.Add(conn.Rdr.Item(0))
                Loop
                conn.Rdr.Close()
            Catch ex As Exception
            End Try
            conn.Conn.Close()
        End If

        ' An empty list, including after a failed history read, leaves nothing to insert.
        If tmpImg.Count > 0 Then
            For I As Integer = 0 To tmpImg.Count - 1
                Insert_Config_Image_in_DB(tmpImg(I), 100, False)
            Next
        End If

        Log_Debug(System.Reflection.MethodInfo.GetCurrentMethod().Name, StartTime, "")

        Return rtnVal
    End Function
#End Region

End Class
