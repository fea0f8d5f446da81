' Stores and loads patient photos, pill photos, patient grouping and extra rows, license keys and
' agreement acceptances. Each method builds its own SQL_Connectors(1), opens it with
' OpenConnection2 against one named database, reports failures through Send_Error instead of
' throwing, and disposes the connector before returning. Pill photos span two databases: the NDC
' table in Drug_DataBase maps an NDC to a PHOTO_ID, and PILL_PHOTOS in Pill_Photo_DataBase holds
' the image as hex text under that ID. Replacing writes delete the old row and then insert the new
' one. Save_EULA and Save_BAA call Get_Agreement_Version to choose which agreement row to mark
' accepted.
Imports System.Data.SqlClient

Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' Returns the decoded photo for IDNO, or Nothing when there is no row, the text is too short,
    ''' decoding fails, or the connection does not open. Retry_Table is read only when
    ''' PATIENT_PHOTOS has no row for the IDNO.
    ''' </summary>
    Public Function Find_Patient_Image_In_DB(ByVal IDNO As Integer, Optional ByVal Retry_Table As String = Nothing, Optional ByVal DB As String = "") As Image
        Dim cnt As New SQL_Connectors(1)

        Dim Img As Image = Nothing

        ' An empty DB falls back to Manual_Interface_DataBase. Callers can pass another database
        ' name to read the same table there.
        If DB = "" Then DB = Manual_Interface_DataBase
        If OpenConnection2(cnt.Conn, DB, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand
            cnt.Cmd.CommandText = "SELECT PHOTO FROM PATIENT_PHOTOS WHERE IDNO =" & IDNO.ToString
            Try
                cnt.Rdr = cnt.Cmd.ExecuteReader
                If cnt.Rdr.Read Then
                    Try
                        Dim Img_Str As String = cnt.Rdr(0)
                        ' Text of 100 characters or fewer counts as no image, so Img stays
                        ' Nothing. A DBNull value fails the string assignment above, and the inner
                        ' Catch logs it.
                        If cnt.Rdr(0).ToString.Length > 100 Then
                            Dim byt As Byte() = Cmn_NonSQL.hexToByteArray(Img_Str)
                            ' The stream stays open, as Image.FromStream needs it for the image's lifetime.
                            Img = Image.FromStream(New System.IO.MemoryStream(byt))
                        End If
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, "Error converting image to String", ex.Message)
                    End Try
                Else
                    ' The reader is closed before the command is reused, because one connection
                    ' cannot run a second reader while the first is still open.
                    If Retry_Table IsNot Nothing Then
                        cnt.Rdr.Close()
                        cnt.Cmd.CommandText = "SELECT PHOTO FROM " & Retry_Table & "  WHERE IDNO =" & IDNO.ToString
                        cnt.Rdr = cnt.Cmd.ExecuteReader
                        If cnt.Rdr.Read Then
                            Try
                                Dim Img_Str As String = cnt.Rdr(0)
                                If cnt.Rdr(0).ToString.Length > 100 Then
                                    Dim byt As Byte() = Cmn_NonSQL.hexToByteArray(Img_Str)
                                    Img = Image.FromStream(New System.IO.MemoryStream(byt))
                                End If
                            Catch ex As Exception
                                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, "Error converting image to String", ex.Message)
                            End Try

                        End If

                    End If
                End If
                cnt.Rdr.Close()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                ' A query failure skips the Conn.Close below, but Cleanup still disposes the
                ' connector.
                GoTo Cleanup
            End Try
            cnt.Conn.Close()
        End If

Cleanup:
        cnt.Dispose()
        Return Img
    End Function

    ''' <summary>
    ''' When Photo_ID is 0 or less, the ID is first looked up by NDC in Drug_DataBase. The image is
    ''' then read from PILL_PHOTOS, and Nothing is returned when no ID is found or no row decodes.
    ''' </summary>
    Public Function Find_Pill_Image(Photo_ID As Integer, NDC As String) As Image
        Dim cnt As New SQL_Connectors(1)

        Dim Pill_Photo As Image = Nothing

        ' VB's And evaluates both sides, so NDC.Trim runs even when Photo_ID is positive, and a
        ' null NDC throws here.
        If Photo_ID <= 0 And NDC.Trim.Length >= 9 Then
            If OpenConnection2(cnt.Conn, Drug_DataBase, True, False) Then
                cnt.Cmd = cnt.Conn.CreateCommand
                cnt.Cmd.CommandText = "SELECT PHOTO_ID FROM NDC WHERE NDC_NO = @NDC"
                cnt.Cmd.Parameters.AddWithValue("@NDC", NDC)
                ' A NULL PHOTO_ID leaves Photo_ID as passed, so nothing is loaded.
                Dim Found_ID As Object = cnt.Cmd.ExecuteScalar
                ' When no NDC row matches, ExecuteScalar returns Nothing, which converts to 0, so
                ' the PHOTO_ID > 0 check below skips loading.
                If Not IsDBNull(Found_ID) Then Photo_ID = Found_ID
                cnt.Conn.Close()
            End If
        End If


        If Photo_ID > 0 Then
            If OpenConnection2(cnt.Conn, Pill_Photo_DataBase, True, False) Then
                cnt.Cmd = cnt.Conn.CreateCommand
                cnt.Cmd.CommandText = "SELECT PHOTO FROM PILL_PHOTOS WHERE PHOTO_ID = " & Photo_ID.ToString
                Try
                    cnt.Rdr = cnt.Cmd.ExecuteReader
                    ' Rows are read until one decodes. A row whose text fails to decode is
                    ' silently skipped and the next one is tried.
                    While cnt.Rdr.Read
                        Try
                            Dim Img_Str As String = cnt.Rdr(0)
                            Dim byt As Byte() = Cmn_NonSQL.hexToByteArray(Img_Str)
                            ' The stream stays open, as Image.FromStream needs it for the image's lifetime.
                            Pill_Photo = Image.FromStream(New System.IO.MemoryStream(byt))
                            ' The raw bytes ride along in Tag so callers have the original image
                            ' data without encoding it again.
                            Pill_Photo.Tag = byt
                            Exit While
                        Catch ex As Exception

                        End Try
                    End While
                    cnt.Rdr.Close()
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                End Try
            End If
            cnt.Conn.Close()

        End If

        cnt.Dispose()

        Return Pill_Photo
    End Function

    ''' <summary>
    ''' Stores Img_Str as the pill photo for NDC and points every NDC sharing its first nine
    ''' characters at that photo. Returns the PHOTO_ID used, -1 on bad NDC or error, or 0 if either
    ''' connection fails to open.
    ''' </summary>
    Public Function Save_Pill_Photo(ByVal NDC As String, ByVal Img_Str As String) As Integer
        Dim cnt As New SQL_Connectors(1)
        Dim cnt_Search As New SQL_Connectors(1)
        Dim Photo_ID As Integer
        Dim SQL_List As New List(Of String)

        If NDC Is Nothing Then
            Return -1
        ElseIf NDC.Trim.Length < 9 Then
            Return -1

        End If

        ' Both connections are opened whatever the first result is, because And does not
        ' short-circuit.
        If OpenConnection2(cnt.Conn, Pill_Photo_DataBase, True, False) And OpenConnection2(cnt_Search.Conn, Drug_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand
            cnt_Search.Cmd = cnt_Search.Conn.CreateCommand
            Try
                cnt_Search.Cmd.CommandText = "SELECT COALESCE(PHOTO_ID,-1) FROM NDC WHERE NDC_NO = @NDC"
                cnt_Search.Cmd.Parameters.AddWithValue("@NDC", NDC)

                Photo_ID = cnt_Search.Cmd.ExecuteScalar
                ' COALESCE turns a NULL PHOTO_ID into -1, and no matching row converts to 0.
                ' Either case means a new ID has to be assigned.
                If Photo_ID = -1 Or Photo_ID = 0 Then
                    cnt_Search.Cmd.CommandText = "SELECT MAX(PHOTO_ID) FROM NDC"
                    ' The next ID is MAX(PHOTO_ID)+1 from NDC, raised to at least 5000000. For
                    ' example, a max of 4200 gives 4201, which becomes 5000000. A max of 5000010
                    ' gives 5000011.
                    Photo_ID = cnt_Search.Cmd.ExecuteScalar + 1
                    If Photo_ID < 5000000 Then Photo_ID = 5000000
                End If
                ' Any existing photo under this ID is deleted and committed before the INSERT, so
                ' the new row replaces it rather than duplicating it.
                cnt.Trx = cnt.Conn.BeginTransaction
                cnt.Cmd.Transaction = cnt.Trx
                cnt.Cmd.CommandText = "DELETE FROM PILL_PHOTOS WHERE PHOTO_ID = " & Photo_ID.ToString
                cnt.Cmd.ExecuteNonQuery()
                cnt.Trx.Commit()
                ' The image text is passed as a parameter. LAST_UPDT gets the local time formatted
                ' as text.
                cnt.Cmd.CommandText = "INSERT INTO PILL_PHOTOS (PHOTO_ID, PHOTO, LAST_UPDT) VALUES " & "('" & Photo_ID.ToString & "',@PHOTO,'" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"
                cnt.Cmd.Parameters.AddWithValue("@PHOTO", Img_Str)
                cnt.Cmd.ExecuteNonQuery()

                ' The nine-character prefix match reaches every package variant of the same
                ' product. For "12345-6789-01", the prefix is "12345-678%".
                cnt_Search.Cmd.CommandText = "SELECT MANUAL_STATUS, NDC_NO, PHOTO_ID FROM NDC WHERE NDC_NO LIKE @NDC_PREFIX"
                cnt_Search.Cmd.Parameters.AddWithValue("@NDC_PREFIX", NDC.Substring(0, 9) & "%")
                ' UPDATE statements are collected first and run only after the reader closes,
                ' because the same connection cannot execute commands while a reader is open.
                cnt_Search.Rdr = cnt_Search.Cmd.ExecuteReader
                While cnt_Search.Rdr.Read
                    Dim SQl_Cmd As String = "UPDATE NDC SET LAST_UPDT = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', MANUAL_STATUS = '"

                    ' "P" is appended to MANUAL_STATUS once. For example, "M" becomes "MP", and
                    ' "MP" stays "MP".
                    If cnt_Search.Rdr(0).ToString.Contains("P") = False Then
                        SQl_Cmd &= cnt_Search.Rdr(0).ToString & "P',"
                    Else
                        SQl_Cmd &= cnt_Search.Rdr(0).ToString & "',"
                    End If

                    SQl_Cmd &= " PHOTO_ID = " & Photo_ID.ToString & " WHERE NDC_NO = '" & cnt_Search.Rdr(1).ToString & "'"
                    SQL_List.Add(SQl_Cmd)

                End While
                cnt_Search.Rdr.Close()
                ' All prefix updates are applied in one transaction, so either all the NDC rows
                ' are committed or none are.
                cnt_Search.Trx = cnt_Search.Conn.BeginTransaction
                cnt_Search.Cmd.Transaction = cnt_Search.Trx
                For Q = 0 To SQL_List.Count - 1
                    cnt_Search.Cmd.CommandText = SQL_List(Q)
                    cnt_Search.Cmd.ExecuteNonQuery()
                Next
                cnt_Search.Trx.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                ' Any failure returns -1. The DELETE may already have been committed by then.
                Photo_ID = -1
                GoTo Cleanup
            End Try
            cnt.Conn.Close()
            cnt_Search.Conn.Close()
        End If

Cleanup:
        cnt.Dispose()
        cnt_Search.Dispose()
        Return Photo_ID

    End Function

    ''' <summary>
    ''' Unlinks the photo from every NDC sharing the first nine characters by setting PHOTO_ID to 0.
    ''' The PILL_PHOTOS row itself is left in place.
    ''' </summary>
    Public Function Clear_Pill_Photo(ByVal NDC As String) As Boolean
        Dim cnt_Search As New SQL_Connectors(1)
        Dim SQL_List As New List(Of String)
        Dim RV As Boolean = True

        NDC = NDC.Trim

        ' False is returned for an NDC shorter than nine characters and when clearing fails. A
        ' null NDC throws at Trim.
        If NDC.Length < 9 Then
            Return False

        End If

        If OpenConnection2(cnt_Search.Conn, Drug_DataBase, True, False) Then
            cnt_Search.Cmd = cnt_Search.Conn.CreateCommand
            Try

                cnt_Search.Cmd.CommandText = "SELECT MANUAL_STATUS, NDC_NO, PHOTO_ID FROM NDC WHERE NDC_NO LIKE @NDC_PREFIX"
                cnt_Search.Cmd.Parameters.AddWithValue("@NDC_PREFIX", NDC.Substring(0, 9) & "%")
                cnt_Search.Rdr = cnt_Search.Cmd.ExecuteReader
                While cnt_Search.Rdr.Read
                    ' Replace removes every "P" from the status. For example, "MP" becomes "M".
                    Dim SQl_Cmd As String = "UPDATE NDC SET MANUAL_STATUS = '" & cnt_Search.Rdr(0).ToString.Replace("P", "") & "',"
                    SQl_Cmd &= " PHOTO_ID = 0 WHERE NDC_NO = '" & cnt_Search.Rdr(1).ToString & "'"
                    SQL_List.Add(SQl_Cmd)

                End While
                cnt_Search.Rdr.Close()
                cnt_Search.Trx = cnt_Search.Conn.BeginTransaction
                cnt_Search.Cmd.Transaction = cnt_Search.Trx
                For Q = 0 To SQL_List.Count - 1
                    cnt_Search.Cmd.CommandText = SQL_List(Q)
                    cnt_Search.Cmd.ExecuteNonQuery()
                Next
                cnt_Search.Trx.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt_Search.Cmd.CommandText, ex.Message)
                RV = False
                GoTo Cleanup
            End Try
            cnt_Search.Conn.Close()
            cnt_Search.Conn.Close()
        Else
            RV = False
        End If

Cleanup:
        cnt_Search.Dispose()
        Return RV

    End Function

    ''' <summary>
    ''' Replaces the patient's photo. Passing the literal "NOTHING" as Img only deletes the current
    ''' photo. Returns False if the connection, the delete, or the insert fails.
    ''' </summary>
    Public Function Save_Patient_Photo(Img As String, IDNO As Integer, LTC As String) As Boolean
        Dim cnt As New SQL_Connectors(1)
        Dim RV As Boolean = True

        If OpenConnection2(cnt.Conn, Manual_Interface_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand
            cnt.Trx = cnt.Conn.BeginTransaction
            cnt.Cmd.Transaction = cnt.Trx
            ' The delete runs in its own transaction and is committed before the insert, so a
            ' failed insert leaves the patient with no photo.
            cnt.Cmd.CommandText = "DELETE FROM PATIENT_PHOTOS WHERE IDNO = " & IDNO.ToString
            Try
                cnt.Cmd.ExecuteNonQuery()
                cnt.Trx.Commit()
                ' In LTC mode each write also gets a replication entry tagged with LTC, first for
                ' the delete and again for the insert.
                If Run_In_LTC_Mode Then Insert_Replication_Entry(cnt, LTC)
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                RV = False
                GoTo Cleanup
            End Try
            ' The sentinel compared here is the string "NOTHING", not a null reference.
            If Img <> "NOTHING" Then
                Try
                    cnt.Cmd.CommandText = "INSERT INTO PATIENT_PHOTOS (IDNO, PHOTO) VALUES (" & IDNO.ToString & ",@PHOTO)"
                    cnt.Cmd.Parameters.AddWithValue("@PHOTO", Img)
                    cnt.Cmd.ExecuteNonQuery()
                    If Run_In_LTC_Mode Then Insert_Replication_Entry(cnt, LTC)
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                    RV = False
                End Try
            End If
Cleanup:
            cnt.Conn.Close()
        Else
            RV = False
        End If

        cnt.Dispose()
        Return RV

    End Function

    ''' <summary>
    ''' Inserts one GROUPS row. Nothing is deleted first, so an existing row for the IDNO has to be
    ''' removed with Delete_Patient_Grouping beforehand. Failures are only logged, and the caller
    ''' gets no result.
    ''' </summary>
    Public Sub Save_Patient_Grouping(IDNO As Integer, SPC As String, Int_Time As String, LasT_Tstmp As String)
        Dim cnt As New SQL_Connectors(1)
        If OpenConnection2(cnt.Conn, Manual_Interface_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand
            Try
                cnt.Trx = cnt.Conn.BeginTransaction
                cnt.Cmd.Transaction = cnt.Trx
                ' IDNO is concatenated as an integer. The text values go in as parameters.
                cnt.Cmd.CommandText = "INSERT INTO GROUPS (IDNO, SPC_PROCESS, INTAKE_TIMES, LAST_TSTMP) VALUES ( "
                cnt.Cmd.CommandText &= IDNO.ToString & ",@SPC,"
                cnt.Cmd.CommandText &= "@INTAKE_TIMES,"
                cnt.Cmd.CommandText &= "@LAST_TSTMP)"
                cnt.Cmd.Parameters.AddWithValue("@SPC", SPC)
                cnt.Cmd.Parameters.AddWithValue("@INTAKE_TIMES", Int_Time)
                cnt.Cmd.Parameters.AddWithValue("@LAST_TSTMP", LasT_Tstmp)
                cnt.Cmd.ExecuteNonQuery()
                cnt.Trx.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                GoTo Cleanup

            End Try
            cnt.Conn.Close()
        End If

Cleanup:    cnt.Dispose()

    End Sub

    ''' <summary>
    ''' Removes every GROUPS row for IDNO. Errors are logged and not returned.
    ''' </summary>
    Public Sub Delete_Patient_Grouping(IDNO As Integer)
        Dim cnt As New SQL_Connectors(1)
        If OpenConnection2(cnt.Conn, Manual_Interface_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand
            Try
                cnt.Trx = cnt.Conn.BeginTransaction
                cnt.Cmd.Transaction = cnt.Trx
                cnt.Cmd.CommandText = " DELETE FROM GROUPS "
                cnt.Cmd.CommandText &= " WHERE IDNO = " & IDNO.ToString
                cnt.Cmd.ExecuteNonQuery()
                cnt.Trx.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                GoTo Cleanup

            End Try
            cnt.Conn.Close()
        End If

Cleanup:    cnt.Dispose()

    End Sub

    ''' <summary>
    ''' Replaces the patient's PATIENT_EXTRA row with Extra_Info stored in S_SHEET.
    ''' </summary>
    Public Sub Save_Patient_Extra(idno As Integer, Extra_Info As String)
        Dim cnt As New SQL_Connectors(1)
        If OpenConnection2(cnt.Conn, Manual_Interface_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand
            Try
                cnt.Trx = cnt.Conn.BeginTransaction
                cnt.Cmd.Transaction = cnt.Trx
                cnt.Cmd.CommandText = " DELETE FROM PATIENT_EXTRA "
                cnt.Cmd.CommandText &= " WHERE IDNO = " & idno.ToString
                cnt.Cmd.ExecuteNonQuery()
                cnt.Trx.Commit()

                ' The delete and the insert commit separately. If the insert fails after the
                ' delete commits, the IDNO is left with no PATIENT_EXTRA row.
                cnt.Trx = cnt.Conn.BeginTransaction
                cnt.Cmd.Transaction = cnt.Trx
                cnt.Cmd.CommandText = "INSERT INTO PATIENT_EXTRA (IDNO, S_SHEET) VALUES ( "
                cnt.Cmd.CommandText &= idno.ToString & ",@S_SHEET)"
                cnt.Cmd.Parameters.AddWithValue("@S_SHEET", Extra_Info)
                cnt.Cmd.ExecuteNonQuery()
                cnt.Trx.Commit()
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                GoTo Cleanup

            End Try
            cnt.Conn.Close()
        End If

Cleanup:    cnt.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the license key for a workstation in Stats_DataBase. It updates the existing row, or
    ''' inserts one when none exists. Returns False if either statement fails, and logs the elapsed
    ''' time through Log_Debug.
    ''' </summary>
    Public Function Save_Key(ByVal key As String, ByVal WS_ID As String) As Boolean
        'open and connect to the database

        Dim Start_Time As Date = Now

        Dim cnt As New SQL_Connectors(1)
        Dim RC As Integer
        Dim RV As Boolean = True

        If OpenConnection2(cnt.Conn, Stats_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand

            cnt.Cmd.CommandText = "UPDATE LICENSE SET LICENSE = @LICENSE,"
            cnt.Cmd.CommandText &= " ACQ_DATE = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "' WHERE WS_ID = @WS_ID"
            cnt.Cmd.Parameters.AddWithValue("@LICENSE", key)
            cnt.Cmd.Parameters.AddWithValue("@WS_ID", WS_ID)

            Try
                RC = cnt.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                RV = False
            End Try

            ' Zero affected rows means no LICENSE row exists for WS_ID. A failed UPDATE also
            ' leaves RC at 0, so the INSERT is tried in that case too.
            If RC = 0 Then
                ' The INSERT reuses the @WS_ID and @LICENSE parameters already on the command, and
                ' it starts LOCAL_USAGE at 0.
                cnt.Cmd.CommandText = "INSERT INTO LICENSE (WS_ID, LICENSE, LOCAL_USAGE, ACQ_DATE) VALUES ("
                cnt.Cmd.CommandText &= "@WS_ID,@LICENSE,0,'" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"

                Try
                    RC = cnt.Cmd.ExecuteNonQuery
                Catch ex As Exception
                    Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                    RV = False
                End Try

            End If

            cnt.Conn.Close()
        End If

        cnt.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")
        Return RV
    End Function

    ''' <summary>
    ''' Marks the current EULA version accepted in Stats_DataBase and resets FREE_TIME to 0.
    ''' Signature is stored in ACCEP_BY and User in ACCEP_WSNAME.
    ''' </summary>
    Public Function Save_EULA(ByVal User As String, ByVal Signature As String, ByVal Sign_Time As String) As Boolean
        'open and connect to the database

        Dim Start_Time As Date = Now

        Dim cnt As New SQL_Connectors(1)
        Dim RC As Integer
        Dim RV As Boolean = True

        If OpenConnection2(cnt.Conn, Stats_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand

            ' The version comes from the newest agreement file on disk, so the row updated depends
            ' on which EULA files are in DataDir.
            Dim Version As String = Get_Agreement_Version("EULA", "V")

            cnt.Cmd.CommandText = "UPDATE EULA SET ACCEPTED = 'Y',"
            cnt.Cmd.CommandText &= " ACCEP_BY = @ACCEP_BY,"
            cnt.Cmd.CommandText &= " ACCEP_TIME = @ACCEP_TIME,"
            cnt.Cmd.CommandText &= " ACCEP_WSNAME = @ACCEP_WSNAME,"
            cnt.Cmd.CommandText &= " FREE_TIME = 0"
            cnt.Cmd.CommandText &= " WHERE VERSION = @VERSION"
            cnt.Cmd.Parameters.AddWithValue("@VERSION", Version)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_BY", Signature)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_TIME", Sign_Time)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_WSNAME", User)

            Try
                ' RC is not checked, so an UPDATE that matches no row for the version still
                ' returns True.
                RC = cnt.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                RV = False
            End Try

            cnt.Conn.Close()
        End If

        cnt.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")
        Return RV
    End Function

    ''' <summary>
    ''' Same acceptance update as Save_EULA, applied to the BAA table, with the signer's first name,
    ''' last name and email stored as well.
    ''' </summary>
    Public Function Save_BAA(ByVal User As String, ByVal FirstName As String, ByVal LastName As String, ByVal eMail As String, ByVal Sign_Time As String) As Boolean
        'open and connect to the database

        Dim Start_Time As Date = Now

        Dim cnt As New SQL_Connectors(1)
        Dim RC As Integer
        Dim RV As Boolean = True

        If OpenConnection2(cnt.Conn, Stats_DataBase, True, False) Then
            cnt.Cmd = cnt.Conn.CreateCommand

            Dim Version As String = Get_Agreement_Version("BAA", "V")

            cnt.Cmd.CommandText = "UPDATE BAA SET ACCEPTED = 'Y',"
            cnt.Cmd.CommandText &= " ACCEP_BY = @ACCEP_BY,"
            cnt.Cmd.CommandText &= " ACCEP_TIME = @ACCEP_TIME,"
            cnt.Cmd.CommandText &= " ACCEP_WSNAME = @ACCEP_WSNAME,"
            cnt.Cmd.CommandText &= " ACCEP_FIRSTNAME = @ACCEP_FIRSTNAME,"
            cnt.Cmd.CommandText &= " ACCEP_LASTNAME = @ACCEP_LASTNAME,"
            cnt.Cmd.CommandText &= " ACCEP_eMAIL = @ACCEP_EMAIL,"
            cnt.Cmd.CommandText &= " FREE_TIME = 0"
            cnt.Cmd.CommandText &= " WHERE VERSION = @VERSION"
            cnt.Cmd.Parameters.AddWithValue("@VERSION", Version)
            ' ACCEP_BY is built from the two names with one space. For example, "Ann" and "Lee"
            ' give "Ann Lee".
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_BY", FirstName & " " & LastName)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_TIME", Sign_Time)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_WSNAME", User)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_FIRSTNAME", FirstName)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_LASTNAME", LastName)
            cnt.Cmd.Parameters.AddWithValue("@ACCEP_EMAIL", eMail)

            Try
                RC = cnt.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, cnt.Cmd.CommandText, ex.Message)
                RV = False
            End Try

            cnt.Conn.Close()
        End If

        cnt.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_Time, "")
        Return RV
    End Function

    ''' <summary>
    ''' Scans DataDir for "&lt;Agreement&gt; Agreement* - *.rtf" files and picks the highest one.
    ''' Depending on What, it returns either that file's version or its path, optionally rewritten
    ''' with a file-name prefix and a different extension.
    ''' </summary>
    Public Function Get_Agreement_Version(ByVal Agreement As String, ByVal What As String, Optional ByVal File_Prefix As String = "", Optional ByVal Extension As String = "") As String
        Dim Ver As String = "V1"
        Dim Highest_Ver As String = ""
        Dim Full_Name As String = ""

        Dim RTFs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(DataDir, FileIO.SearchOption.SearchTopLevelOnly, New String() {Agreement & " Agreement* - *.rtf"})
        For Q = 0 To RTFs.Count - 1
            ' The highest file is chosen by string comparison of the trimmed, uppercased full
            ' path.
            If RTFs(Q).ToString.Trim.ToUpper > Highest_Ver Then
                Highest_Ver = RTFs(Q).ToString.Trim.ToUpper
                ' Under Mono the file system keeps case, so the name is kept as found there.
                Full_Name = If(Type.GetType("Mono.Runtime") Is Nothing, RTFs(Q).ToString.Trim.ToUpper, RTFs(Q).ToString.Trim)
            End If
        Next
        ' The version is the two characters just before ".RTF". For example, "...\EULA AGREEMENT -
        ' V3.RTF" gives "V3". A name ending in "V10.RTF" gives "10", which fails the check below
        ' and becomes "V1".
        If Highest_Ver.Trim.Length > 0 Then Ver = Highest_Ver.Substring(Highest_Ver.Length - 6, 2)
        If Not Ver.StartsWith("V") Then Ver = "V1"

        ' What = "V" returns only the version. Any other value returns the full path (uppercased off Mono) of
        ' the chosen file, which is empty when no file matched.
        If What = "V" Then Return Ver

        ' With no matching file, the empty name is returned before any FileInfo is built.
        If Full_Name = "" Then Return Full_Name
        Dim RTF_File As IO.FileInfo = Nothing
        If File_Prefix <> "" Or Extension <> "" Then
            RTF_File = My.Computer.FileSystem.GetFileInfo(Full_Name)
        End If
        ' The prefix goes in front of the file name in the same directory. For example, "C:\D\EULA
        ' AGREEMENT - V2.RTF" with "X_" becomes "C:\D\X_EULA AGREEMENT - V2.RTF".
        If File_Prefix <> "" Then Full_Name = RTF_File.DirectoryName & "\" & File_Prefix & RTF_File.Name
        ' Replace swaps every occurrence of the current extension text in the path, not only the
        ' final one. For example, ".RTF" becomes ".PDF".
        If Extension <> "" Then Full_Name = Full_Name.Replace(RTF_File.Extension, Extension)

        Return Full_Name

    End Function


End Class
