' Copies a local SQLite drug master file into the remote NDC table of the drug database, then
' removes obsolete NDCs. Each joined local NDC row has its blank fields filled from the preceding
' nine-character base NDC and is compared with the remote row. The result is queued as UPDATE or
' INSERT text, and the queue runs in one transaction after reading ends. Obsolete NDCs listed in
' the local OBSOLETE table are then deleted, except those still referenced by the history or
' manual interface databases. Progress goes out through Master_Drug_DB_Progress with DoEvents, so
' a handler can set Master_Drug_Skip to abandon the run; the counts come back in a
' Master_Drug_DB_Struc.
Partial Public Class SQL_Cls : Implements IDisposable


    ''' <summary>
    ''' Result becomes False when the local or remote connection fails or any queued statement
    ''' throws. It stays True when MASTER_DRUG.DB3 is absent, and then only the pruning passes run,
    ''' with an empty candidate list. New_NDC counts inserts, Updates counts queued updates,
    ''' No_Touch counts changed rows skipped because SOURCE is M, and Deleted counts removed rows.
    ''' </summary>
    Public Function Replicate_Master_Drug_DB() As Master_Drug_DB_Struc

        ' Remote is reused for the drug, history and manual interface databases in turn, with its
        ' Conn reopened for each; Local reads the SQLite file.
        Dim Remote As New SQL_Connectors(1)
        Dim Local As New SQLite_Connectors(1)
        Dim Cmds As New List(Of String)
        Dim Tot_Recs As Integer = 0
        Dim CurrRec As Integer
        ' Reset here and checked on each local row after the progress event, whose DoEvents gives
        ' handlers the chance to set it.
        Master_Drug_Skip = False

        Dim NDC As String
        Dim DName As String
        Dim DDesc As String
        Dim DMfg As String
        Dim DImprint As String
        Dim DGeneric As String
        Dim DStatus As String
        Dim DBrand As String
        Dim DLast_Updt As String
        Dim DCSA As String
        Dim DSide As String
        Dim DForm As String
        Dim DPhoto As Integer
        Dim DMatch11 As Boolean
        Dim DHD_Group As String

        ' Starts as the remote VERIFIED_STATUS and gains one letter for each field this run
        ' overwrites.
        Dim New_Source As String

        ' The Last_* values hold the most recent base row, meaning an NDC of exactly nine
        ' characters with a name; later rows sharing its first nine characters borrow blank fields
        ' from them.
        Dim Last_MFG As String
        Dim Last_CSA As String
        Dim Last_Caution As String
        Dim Last_Strength As String
        Dim Last_Brand As String
        Dim Last_Generic As String
        Dim Last_Drug_Name As String
        Dim Last_NDC As String
        Dim Last_Form As String
        Dim Last_Status As String
        Dim Last_Side As String
        Dim Last_Photo As Integer
        Dim Last_HD As String

        Dim Result_Struc As Master_Drug_DB_Struc

        Result_Struc.Result = True
        Result_Struc.New_NDC = 0
        Result_Struc.No_Touch = 0
        Result_Struc.Updates = 0
        Result_Struc.Deleted = 0

        Dim Delete As New List(Of String)

        ' Replication and candidate selection happen only when the local file exists; the history,
        ' manual and delete steps further down run either way.
        If My.Computer.FileSystem.FileExists(DataDir + "\MASTER_DRUG.DB3") Then
            If OpenConnection_Local_UnEncrypted(Local.Conn, "MASTER_DRUG", Nothing) Then
                If OpenConnection2(Remote.Conn, Drug_DataBase, True, False) Then
                    Local.Cmd = Local.Conn.CreateCommand
                    Remote.Cmd = Remote.Conn.CreateCommand

                    Local.Cmd.CommandText = " SELECT COUNT(*) FROM NDC "
                    ' This count only scales the read loop's progress to the range 0–50.
                    Tot_Recs = CType(Local.Cmd.ExecuteScalar, Integer)

                    ' These are inner joins, so a row whose side effect, manufacturer, generic or
                    ' brand ID has no match in its lookup table is never read or replicated. The
                    ' column order fixes the Item indexes used below.
                    Local.Cmd.CommandText = " SELECT NDC_NO, DRUG_FORM, DRUG_NAME, DRUG_DESC, T3.MFG_NAME, IMPRINT, T4.GENERIC_NAME, VERIFIED_STATUS, T5.BRAND_NAME, CSA_SCHEDULE, T2.SIDE_EFFECT, LAST_UPDT, PHOTO_ID, OTC, HD_GROUP"
                    Local.Cmd.CommandText += " FROM NDC T1, SIDE_EFFECTS T2, MANUFACTURER T3, GENERIC T4, BRAND T5 "
                    Local.Cmd.CommandText += " WHERE T1.SIDE_EFFECTS = T2.ID "
                    Local.Cmd.CommandText += " AND   T1.DRUG_MFG = T3.ID "
                    Local.Cmd.CommandText += " AND   T1.GENERIC_NAME = T4.ID "
                    Local.Cmd.CommandText += " AND   T1.BRAND_NAME = T5.ID "

                    Local.Reader = Local.Cmd.ExecuteReader
                    CurrRec = 0
                    Dim LastPercent As Integer = 0

                    ' This first transaction covers only the cleanup statements that follow and is
                    ' committed before any row is compared.
                    Remote.Trx = Remote.Conn.BeginTransaction
                    Remote.Cmd.Transaction = Remote.Trx

                    ' Blanking NULLs lets the CStr calls on remote columns below succeed, because
                    ' CStr of DBNull throws. Each statement has its own Try, so one failure does
                    ' not stop the rest or the commit.
                    Remote.Cmd.CommandText = " UPDATE NDC SET BRAND_NAME = '' WHERE BRAND_NAME IS NULL "
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Cmd.CommandText = " UPDATE NDC SET CAUTION = '' WHERE CAUTION IS NULL "
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Cmd.CommandText = " UPDATE NDC SET VERIFIED_STATUS = '' WHERE VERIFIED_STATUS IS NULL "
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Cmd.CommandText = " UPDATE NDC SET GENERIC_NAME = '' WHERE GENERIC_NAME IS NULL "
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Cmd.CommandText = " UPDATE NDC SET SIDE_EFFECTS = '' WHERE SIDE_EFFECTS IS NULL"
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Cmd.CommandText = " UPDATE NDC SET DRUG_DESC = '' WHERE DRUG_DESC IS NULL"
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Cmd.CommandText = " UPDATE NDC SET MANUAL_STATUS = '' WHERE MANUAL_STATUS IS NULL"
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    ' Removes remote NDC numbers containing an asterisk unless their SOURCE is M.
                    Remote.Cmd.CommandText = " DELETE FROM NDC WHERE NDC_NO LIKE '%*%' AND SOURCE <> 'M'"
                    Try
                        Remote.Cmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                    Remote.Trx.Commit()

                    Last_Brand = ""
                    Last_CSA = "N"
                    Last_Strength = ""
                    Last_Generic = ""
                    Last_Caution = ""
                    Last_MFG = ""
                    Last_Drug_Name = ""
                    ' With ten z's, the first record cannot match unless its first nine characters
                    ' are all z, so nothing is borrowed before a base row exists.
                    Last_NDC = "zzzzzzzzzz"
                    Last_Form = ""
                    Last_Status = ""
                    Last_Side = ""
                    Last_Photo = -1
                    Last_HD = "N"

                    While Local.Reader.Read
                        CurrRec += 1
                        ' Scales rows to 0–50. For example, with 400 records, record 100 gives
                        ' 12.5, which is above the last value, and CInt rounds it to 12.
                        If (CurrRec / Tot_Recs) * 50 > LastPercent Then
                            LastPercent = CInt((CurrRec / Tot_Recs) * 50)
                            RaiseEvent Master_Drug_DB_Progress(LastPercent)
                            DoEvents()
                        End If

                        ' Abandoning jumps straight to disposal. The queued Cmds never run, the
                        ' obsolete passes are skipped, and only the committed cleanup persists.
                        If Master_Drug_Skip Then
                            GoTo Exit_Function
                        End If

                        ' CStr and CInt need non-null values, so these local columns must not hold
                        ' NULL. DMatch11 is True only when the OTC column is "Y".
                        NDC = CStr(Local.Reader.Item(0))
                        DForm = CStr(Local.Reader.Item(1))
                        DName = CStr(Local.Reader.Item(2))
                        DDesc = CStr(Local.Reader.Item(3))
                        DMfg = CStr(Local.Reader.Item(4))
                        DImprint = CStr(Local.Reader.Item(5))
                        DGeneric = CStr(Local.Reader.Item(6))
                        DStatus = CStr(Local.Reader.Item(7))
                        DBrand = CStr(Local.Reader.Item(8))
                        DCSA = CStr(Local.Reader.Item(9))
                        DSide = CStr(Local.Reader.Item(10))
                        DLast_Updt = CStr(Local.Reader.Item(11))
                        DPhoto = CInt(Local.Reader.Item(12))
                        DMatch11 = (Local.Reader.Item(13) = "Y")
                        DHD_Group = CStr(Local.Reader.Item(14))

                        ' Each NDC needs at least nine characters, or Substring throws. For
                        ' example, after base "123456789", a row "12345678901" with a blank name
                        ' takes the base's name. Because the query has no ORDER BY, this depends
                        ' on the base being read first.
                        If NDC.Substring(0, 9) = Last_NDC.Substring(0, 9) Then
                            If DForm.Trim.Length = 0 AndAlso Last_Form.Trim.Length > 0 Then DForm = Last_Form
                            If DName.Trim.Length = 0 AndAlso Last_Drug_Name.Trim.Length > 0 Then DName = Last_Drug_Name
                            If DDesc.Trim.Length = 0 AndAlso Last_Strength.Trim.Length > 0 Then DDesc = Last_Strength
                            If DMfg.Trim.Length = 0 AndAlso Last_MFG.Trim.Length > 0 Then DMfg = Last_MFG
                            If DImprint.Trim.Length = 0 AndAlso Last_Caution.Trim.Length > 0 Then DImprint = Last_Caution
                            If DGeneric.Trim.Length = 0 AndAlso Last_Generic.Trim.Length > 0 Then DGeneric = Last_Generic
                            If DStatus.Trim.Length = 0 AndAlso Last_Status.Trim.Length > 0 Then DStatus = Last_Status
                            If DBrand.Trim.Length = 0 AndAlso Last_Brand.Trim.Length > 0 Then DBrand = Last_Brand
                            If DCSA.Trim.Length = 0 AndAlso Last_CSA.Trim.Length > 0 Then DCSA = Last_CSA
                            If DSide.Trim.Length = 0 AndAlso Last_Side.Trim.Length > 0 Then DSide = Last_Side
                            ' Unlike the other fields, the HD group is replaced whenever the base
                            ' has one, even if this row has its own.
                            If Last_HD.Trim.Length > 0 Then DHD_Group = Last_HD
                            ' A photo ID of 0 (or -1) is blank.
                            If DPhoto <= 0 AndAlso Last_Photo > 0 Then DPhoto = Last_Photo
                        End If

                        Remote.Cmd.CommandText = " SELECT NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_MFG, IMPRINT, GENERIC_NAME, VERIFIED_STATUS, SOURCE, BRAND_NAME, MANUAL_STATUS, CSA_SCHEDULE, SIDE_EFFECTS, DRUG_FORM, PHOTO_ID, MATCH11, HD_GROUP"
                        ' Looks up the exact NDC, with quotes doubled so the value fits inside the
                        ' SQL literal.
                        Remote.Cmd.CommandText += " FROM NDC WHERE NDC_NO = '" & NDC.Replace("'", "''") & "'"

                        Remote.Rdr = Remote.Cmd.ExecuteReader
                        ' A match means an existing remote row. The reader is closed before the
                        ' UPDATE is built because the same Cmd is reused.
                        If Remote.Rdr.Read Then
                            Dim Name As String = CStr(Remote.Rdr.Item(1))
                            Dim Desc As String
                            Try
                                Desc = CStr(Remote.Rdr.Item(2))
                            Catch ex As Exception
                                Desc = ""
                            End Try
                            Dim Mfg As String = CStr(Remote.Rdr.Item(3))
                            Dim Imprint As String = CStr(Remote.Rdr.Item(4))
                            Dim Generic As String = CStr(Remote.Rdr.Item(5))
                            Dim Status As String = CStr(Remote.Rdr.Item(6))
                            Dim Source As String = CStr(Remote.Rdr.Item(7))
                            Dim Brand As String = CStr(Remote.Rdr.Item(8))
                            Dim ManStatus As String = CStr(Remote.Rdr.Item(9))
                            Dim CSA As String = CStr(Remote.Rdr.Item(10))
                            Dim Side_Effects As String = CStr(Remote.Rdr.Item(11))
                            Dim Form As String = CStr(Remote.Rdr.Item(12))
                            Dim Photo As Integer = CInt(Remote.Rdr.Item(13))
                            ' The remote table stores MATCH11 as "T"/"F", while the local OTC
                            ' column uses "Y".
                            Dim Match11 As Boolean = (Remote.Rdr.Item(14) = "T")
                            Dim HD_Group As String = CStr(Remote.Rdr.Item(15))
                            Remote.Rdr.Close()

                            If Last_NDC.Length >= 9 Then

                                New_Source = Status
                                New_Source = Status

                                Dim Changes As Integer = 0
                                Remote.Cmd.CommandText = " UPDATE NDC SET "
                                ' The form is updated whenever the local value is non-empty and
                                ' differs, with no status letter needed. Only the local side is
                                ' trimmed before comparing.
                                If DForm.Trim.Length > 0 And DForm.Trim <> Form Then
                                    Remote.Cmd.CommandText += " DRUG_FORM = '" & DForm.Replace("'", "''") & "',"
                                    Changes += 1
                                End If

                                ' Each field below follows one pattern. It is written only when
                                ' the local status holds the field's letter, the remote
                                ' MANUAL_STATUS lacks it, and the trimmed values differ; the
                                ' letter is then added to New_Source once. For example, remote
                                ' status "N", local status "ND", manual "" and a differing
                                ' description give DRUG_DESC set and New_Source "ND".
                                If DStatus.Contains("N") And Not ManStatus.Contains("N") And DName.Trim <> Name.Trim Then
                                    Remote.Cmd.CommandText += " DRUG_NAME = '" & DName.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("N") Then New_Source += "N"
                                    Changes += 1
                                End If

                                If DStatus.Contains("D") And Not ManStatus.Contains("D") And DDesc.Trim <> Desc.Trim Then
                                    Remote.Cmd.CommandText += " DRUG_DESC = '" & DDesc.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("D") Then New_Source += "D"
                                    Changes += 1
                                End If

                                If DStatus.Contains("M") And Not ManStatus.Contains("M") And DMfg.Trim <> Mfg.Trim Then
                                    Remote.Cmd.CommandText += " DRUG_MFG = '" & DMfg.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("M") Then New_Source += "M"
                                    Changes += 1
                                End If

                                If DStatus.Contains("I") And Not ManStatus.Contains("I") And DImprint.Trim <> Imprint.Trim Then
                                    Remote.Cmd.CommandText += " IMPRINT = '" & DImprint.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("I") Then New_Source += "I"
                                    Changes += 1
                                End If

                                If DStatus.Contains("G") And Not ManStatus.Contains("G") And DGeneric.Trim <> Generic.Trim Then
                                    Remote.Cmd.CommandText += " GENERIC_NAME = '" & DGeneric.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("G") Then New_Source += "G"
                                    Changes += 1
                                End If


                                If DStatus.Contains("B") And Not ManStatus.Contains("B") And DBrand.Trim <> Brand.Trim Then
                                    Remote.Cmd.CommandText += " BRAND_NAME = '" & DBrand.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("B") Then New_Source += "B"
                                    Changes += 1
                                End If

                                If DStatus.Contains("S") And Not ManStatus.Contains("S") And DSide.Trim <> Side_Effects.Trim Then
                                    Remote.Cmd.CommandText += " SIDE_EFFECTS = '" & DSide.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("S") Then New_Source += "S"
                                    Changes += 1
                                End If

                                If DStatus.Contains("C") And Not ManStatus.Contains("C") And DCSA.Trim <> CSA.Trim Then
                                    Remote.Cmd.CommandText += " CSA_SCHEDULE = '" & DCSA.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("C") Then New_Source += "C"
                                    Changes += 1
                                End If

                                If DStatus.Contains("H") And Not ManStatus.Contains("H") And DHD_Group.Trim <> HD_Group.Trim Then
                                    Remote.Cmd.CommandText += " HD_GROUP = '" & DHD_Group.Replace("'", "''") & "',"
                                    If Not New_Source.Contains("H") Then New_Source += "H"
                                    Changes += 1
                                End If

                                ' The photo changes when P is flagged and the IDs differ, or when
                                ' P is unflagged and unlocked, the remote ID is 0 and the local ID
                                ' is positive.
                                If (DStatus.Contains("P") And Not ManStatus.Contains("P") And Not (DPhoto = Photo)) Or _
                                (Not DStatus.Contains("P") And Not ManStatus.Contains("P") And DPhoto > 0 And Photo = 0) Then
                                    Remote.Cmd.CommandText += " PHOTO_ID = " & DPhoto.ToString & ","
                                    Changes += 1
                                    If Not New_Source.Contains("P") Then New_Source += "P"
                                End If
                                ' Synced whenever the values differ, with no status letter
                                ' involved. It is written as the first letter of "TRUE"/"FALSE",
                                ' matching the "T" test above.
                                If Match11 <> DMatch11 Then
                                    Remote.Cmd.CommandText += " Match11 = '" & DMatch11.ToString.ToUpper.Substring(0, 1) & "',"
                                    Changes += 1
                                End If

                                ' These two clauses are always appended, so every field clause's
                                ' trailing comma has something after it; they do not count toward
                                ' Changes.
                                Remote.Cmd.CommandText += " VERIFIED_STATUS = '" & New_Source.Replace("'", "''") & "',"
                                Remote.Cmd.CommandText += " LAST_UPDT = '" & DLast_Updt.Replace("'", "''") & "'"
                                Remote.Cmd.CommandText += " WHERE NDC_NO = '" & NDC.Replace("'", "''") & "'"

                                ' Only rows where a field changed are queued. A changed row with
                                ' SOURCE M is counted in No_Touch and left as it is.
                                If Changes > 0 Then
                                    If Source = "M" Then
                                        Result_Struc.No_Touch += 1
                                    Else
                                        Cmds.Add(Remote.Cmd.CommandText)
                                        Result_Struc.Updates += 1
                                    End If
                                End If

                            End If
                        Else
                            ' For a missing row, the insert uses SOURCE F with an empty batch,
                            ' expiry and manual status. VERIFIED_STATUS takes the local status
                            ' unchanged, and the HD group is uppercased.
                            Remote.Rdr.Close()
                            Remote.Cmd.CommandText = "INSERT INTO NDC ( NDC_NO, DRUG_FORM, DRUG_NAME, DRUG_DESC, DRUG_MFG, IMPRINT, GENERIC_NAME, VERIFIED_STATUS, BRAND_NAME, CSA_SCHEDULE, SIDE_EFFECTS, DRUG_BATCH, DRUG_EXPIRY, SOURCE,  LAST_UPDT, MANUAL_STATUS, PHOTO_ID, MATCH11, HD_GROUP ) VALUES ('"
                            Remote.Cmd.CommandText += NDC.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DForm.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DName.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DDesc.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DMfg.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DImprint.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DGeneric.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DStatus.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DBrand.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DCSA.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += DSide.Replace("'", "''") & "','"
                            Remote.Cmd.CommandText += "','','F','" & DLast_Updt.Replace("'", "''") & "','',"
                            Remote.Cmd.CommandText += DPhoto.ToString & ",'"
                            Remote.Cmd.CommandText += DMatch11.ToString.ToUpper.Substring(0, 1) & "','"
                            Remote.Cmd.CommandText += DHD_Group.ToString.ToUpper.Replace("'", "''") & "')"
                            Cmds.Add(Remote.Cmd.CommandText)
                            Result_Struc.New_NDC += 1
                        End If

                        ' Only a nine-character NDC with a non-blank name becomes the new base.
                        ' The stored values already include anything this row borrowed.
                        If NDC.Trim.Length = 9 And DName.Trim.Length > 0 Then
                            Last_Brand = DBrand
                            Last_CSA = DCSA
                            Last_Strength = DDesc
                            Last_Generic = DGeneric
                            Last_Caution = DImprint
                            Last_MFG = DMfg
                            Last_Drug_Name = DName
                            Last_NDC = NDC
                            Last_Form = DForm
                            Last_Status = DStatus
                            Last_Side = DSide
                            Last_Photo = DPhoto
                            Last_HD = DHD_Group
                        End If

                    End While
                    ' The read phase ends at 50 percent; the write phase fills 50–100.
                    Local.Reader.Close()
                    LastPercent = 50
                    RaiseEvent Master_Drug_DB_Progress(LastPercent)
                    DoEvents()

                    ' A second transaction runs the queued statements. A failing one sets Result
                    ' to False, but the others still run and are committed.
                    Remote.Trx = Remote.Conn.BeginTransaction
                    Remote.Cmd.Transaction = Remote.Trx

                    For X As Integer = 0 To Cmds.Count - 1
                        Remote.Cmd.CommandText = Cmds(X)
                        Try
                            Remote.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Result_Struc.Result = False
                        End Try
                        ' For example, with 200 commands, X = 100 gives 75. The last X gives just
                        ' under 100, and Math.Min caps it; the 100 is raised explicitly after the
                        ' commit.
                        If ((X / Cmds.Count) * 50) + 50 > LastPercent Then
                            LastPercent = CInt(((X / Cmds.Count) * 50) + 50)
                            RaiseEvent Master_Drug_DB_Progress(Math.Min(LastPercent, 100))
                            DoEvents()
                        End If
                    Next
                    Remote.Trx.Commit()
                    RaiseEvent Master_Drug_DB_Progress(100)
                    ' After -1, progress restarts at 0 for the obsolete pass.
                    RaiseEvent Master_Drug_DB_Progress(-1)

                    System.Threading.Thread.Sleep(100)

                    ''/// Now let's delete the obsolete NDCs
                    Dim CurrRow As Integer = 0
                    Dim LastPercentDone As Integer = 0
                    ' The IN list always ends with '' so it is never empty. OBSOLETE rows A and B
                    ' give ('A','B','').
                    Dim Delete_CMD As String = "("
                    Local.Cmd.CommandText = "SELECT COUNT (*) FROM OBSOLETE "
                    Tot_Recs = CType(Local.Cmd.ExecuteScalar, Integer)
                    Local.Cmd.CommandText = "SELECT NDC_NO FROM OBSOLETE "
                    Local.Reader = Local.Cmd.ExecuteReader
                    While Local.Reader.Read
                        CurrRow += 1
                        ' Math.Floor makes each reported value a whole percent already reached.
                        If Math.Floor((CurrRow / Tot_Recs) * 50.0) > LastPercentDone Then
                            LastPercentDone = CInt(Math.Floor((CurrRow / Tot_Recs) * 50.0))
                            RaiseEvent Master_Drug_DB_Progress(LastPercentDone)
                            DoEvents()
                        End If
                        Delete_CMD += "'" + Local.Reader.Item(0).ToString.Replace("'", "''") + "',"
                    End While
                    Local.Reader.Close()
                    Delete_CMD += "'')"
                    RaiseEvent Master_Drug_DB_Progress(50)

                    CurrRow = 0
                    ' The candidates are remote NDCs listed as obsolete locally whose SOURCE is
                    ' not M.
                    Remote.Cmd.CommandText = "SELECT NDC_NO FROM NDC WHERE SOURCE <> 'M' AND NDC_NO IN " + Delete_CMD
                    Remote.Rdr = Remote.Cmd.ExecuteReader
                    While Remote.Rdr.Read
                        Delete.Add(CStr(Remote.Rdr.Item(0)))
                    End While
                    Remote.Rdr.Close()

                    RaiseEvent Master_Drug_DB_Progress(70)

                    Remote.Conn.Close()
                Else
                    Result_Struc.Result = False
                End If
                Local.Conn.Close()
            Else
                Result_Struc.Result = False
            End If
        End If

        ' Candidates still referenced in the history are kept: each distinct history NDC removes
        ' the first equal entry from Delete.
        If OpenConnection2(Remote.Conn, History_DataBase, True, False) Then
            Remote.Cmd = Remote.Conn.CreateCommand
            Remote.Cmd.CommandText = " SELECT DISTINCT NDC_NO FROM HIST_MEDS "
            Remote.Rdr = Remote.Cmd.ExecuteReader
            While Remote.Rdr.Read
                For X As Integer = 0 To Delete.Count - 1
                    If Delete(X) = Remote.Rdr.Item(0) Then
                        Delete.RemoveAt(X)
                        Exit For
                    End If
                Next
            End While
            Remote.Rdr.Close()
            Remote.Conn.Close()
            RaiseEvent Master_Drug_DB_Progress(75)
        End If

        ' The same removal happens for NDCs referenced by the manual interface MEDS table.
        If OpenConnection2(Remote.Conn, Manual_Interface_DataBase, True, False) Then
            Remote.Cmd = Remote.Conn.CreateCommand
            Remote.Cmd.CommandText = " SELECT NDC FROM MEDS "
            Remote.Rdr = Remote.Cmd.ExecuteReader
            While Remote.Rdr.Read
                For X As Integer = 0 To Delete.Count - 1
                    If Delete(X) = Remote.Rdr.Item(0) Then
                        Delete.RemoveAt(X)
                        Exit For
                    End If
                Next
            End While
            Remote.Rdr.Close()
            Remote.Conn.Close()
            RaiseEvent Master_Drug_DB_Progress(80)
        End If

        If OpenConnection2(Remote.Conn, Drug_DataBase, True, False) Then
            Remote.Cmd = Remote.Conn.CreateCommand
            ' An empty Delete list gives IN (''), which matches only rows whose NDC_NO is empty.
            Dim Delete_CMD As String = "("
            For X As Integer = 0 To Delete.Count - 1
                Delete_CMD += "'" & Delete(X).Replace("'", "''") & "',"
            Next
            Delete_CMD += "'')"
            Remote.Cmd.CommandText = " DELETE FROM NDC WHERE NDC_NO IN " & Delete_CMD
            ' ExecuteNonQuery returns the number of rows deleted, which becomes the Deleted count.
            Result_Struc.Deleted = Remote.Cmd.ExecuteNonQuery
            Remote.Conn.Close()
            RaiseEvent Master_Drug_DB_Progress(100)
        End If

        Delete.Clear()

Exit_Function:

        ' Reached both at normal completion and when Master_Drug_Skip abandons the loop; both
        ' connectors are disposed either way.
        Remote.Dispose()
        Local.Dispose()
        Return Result_Struc

    End Function


End Class
