' Runs two maintenance jobs against the manual-interface database on a background thread, started
' by Run_Startup_Tasks. When synchronisation is enabled in the configuration, Apply_Med_Changes
' first compares each medication row with the reference data found for its NDC, queues one UPDATE
' per mismatched row, and applies them all in one transaction while writing change-log entries.
' Reset_Refills_Value then caps the REPEATABILITY column. The worker disposes this object when
' both jobs are done. Each job opens and closes its own connection, so the two share no database
' state.
Imports System.ComponentModel
Public Class Thread_Startup : Implements IDisposable
    Friend WithEvents BGW As New BackgroundWorker
    ''' <summary>
    ''' Runs on the BackgroundWorker's thread, not the caller's. Synchronisation must come before
    ''' the refill cap because both write to MEDS through separate connections. Dispose is the last
    ''' step and runs only after both jobs have returned.
    ''' </summary>
    Public Sub Do_It() Handles BGW.DoWork
        If Config.Common.Man_Int_Main_Synchro Then Apply_Med_Changes()
        Reset_Refills_Value()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' One pending row update together with what is needed to log it. Ref is "LASTNAME, FIRSTNAME"
    ''' from the patient row, and CmdText is the full UPDATE statement. Old_Info and New_Info hold
    ''' only the fields that changed; the rest keep the values from Cmn_NonSQL.Reset_Med_Info.
    ''' </summary>
    Public Structure DB_Updt_Struc : Implements IComparable
        Dim SortSeq As Integer
        Dim Ref As String
        Dim Med_Name As String
        Dim CmdText As String
        Dim Old_Info As Med_Info_Struc
        Dim New_Info As Med_Info_Struc
        ''' <summary>
        ''' Orders entries by SortSeq, which Apply_Med_Changes sets to the patient IDNO. List.Sort
        ''' therefore groups every update for one patient together.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return SortSeq.CompareTo(obj.SortSeq)
        End Function
    End Structure
    ''' <summary>
    ''' Works in three passes: it collects the distinct NDCs, then finds and queues differing rows
    ''' per NDC, then applies the queue inside one transaction. If the connection cannot be opened,
    ''' nothing runs except SQL.Dispose.
    ''' </summary>
    Public Sub Apply_Med_Changes()
        Dim SQL As New SQL_Cls.SQL_Connectors(1)
        Dim NDC_List As New List(Of String)
        Dim Update_List As New List(Of DB_Updt_Struc)


        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, True) = True Then
            ' Rows with an empty NDC are left out, so they are never synchronised.
            SQL.Cmd.CommandText = "SELECT DISTINCT NDC FROM MEDS WHERE NDC <> ''"
            SQL.Rdr = SQL.Cmd.ExecuteReader()
            Do Until SQL.Rdr.Read = False
                NDC_List.Add(SQL.Rdr.Item(0).ToString.Trim)
            Loop
            ' The reader has to be closed before SQL.Cmd can run the next query on the same
            ' connection.
            SQL.Rdr.Close()
            For I = 0 To NDC_List.Count - 1
                Dim NDC_Info As NDCData_Struc = Common.Read_NDC(NDC_List(I))
                ' An NDC whose reference lookup gives an empty name is skipped completely, even if
                ' its other reference fields have values.
                If NDC_Info.Name.Trim.Length > 0 Then
                    ' Column positions matter, because the loop below reads by index: 0 PILL_NO, 1
                    ' IDNO, 2 NAME, 3 RXNO, 5 SIDE_EFFECTS, 6 DRUG_FORM, 7 IMPRINT, 8 BRAND_NAME,
                    ' 9 MANUFACTURER, 10 DESCRIPTION, 11 CAUTION, 12 GENERIC_NAME, 13 FIRSTNAME,
                    ' 14 LASTNAME.
                    SQL.Cmd.CommandText = "  SELECT PILL_NO, T1.IDNO, NAME, RXNO, LASTNAME || ', ' || FIRSTNAME, SIDE_EFFECTS, DRUG_FORM, IMPRINT, BRAND_NAME, MANUFACTURER, DESCRIPTION, CAUTION, GENERIC_NAME, T2.FIRSTNAME, T2.LASTNAME"
                    SQL.Cmd.CommandText &= " FROM MEDS T1, PATIENT T2 "
                    SQL.Cmd.CommandText &= " WHERE T1.IDNO = T2.IDNO "
                    SQL.Cmd.CommandText &= "   AND NDC = '" & NDC_List(I).Replace("'", "''") & "'"
                    ' The OR group always tests NAME and adds a test for each other reference
                    ' field that is not empty. A row is returned when any tested column differs,
                    ' and an empty reference field is never written over the stored value.
                    SQL.Cmd.CommandText &= "   AND ( NAME <> '" & NDC_Info.Name.Trim.Replace("'", "''") & "' "
                    If NDC_Info.Brand.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR BRAND_NAME <> '" & NDC_Info.Brand.Trim.Replace("'", "''") & "' "
                    End If
                    If NDC_Info.Mfg.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR MANUFACTURER <> '" & NDC_Info.Mfg.Trim.Replace("'", "''") & "' "
                    End If
                    If NDC_Info.Desc.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR DESCRIPTION <> '" & NDC_Info.Desc.Trim.Replace("'", "''") & "' "
                    End If
                    If NDC_Info.Imprint.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR IMPRINT <> '" & NDC_Info.Imprint.Trim.Replace("'", "''") & "' "
                    End If
                    If NDC_Info.Form.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR DRUG_FORM <> '" & NDC_Info.Form.Trim.Replace("'", "''") & "' "
                    End If
                    If NDC_Info.Side_Effects.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR SIDE_EFFECTS <> '" & NDC_Info.Side_Effects.Trim.Replace("'", "''") & "'"
                    End If
                    If NDC_Info.Caution_Stmt.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR CAUTION <> '" & NDC_Info.Caution_Stmt.Trim.Replace("'", "''") & "'"
                    End If
                    If NDC_Info.Generic.Trim.Length > 0 Then
                        SQL.Cmd.CommandText &= " OR GENERIC_NAME <> '" & NDC_Info.Generic.Trim.Replace("'", "''") & "'"
                    End If
                    ' The closing parenthesis keeps the OR group from binding against the NDC and
                    ' IDNO join conditions.
                    SQL.Cmd.CommandText &= " )"
                    ' If the query or a read fails, the reader is closed and the loop moves on to
                    ' the next NDC. Updates already queued for earlier NDCs are kept.
                    Try
                        SQL.Rdr = SQL.Cmd.ExecuteReader()

                        Do Until SQL.Rdr.Read = False
                            Dim Change_Cnt As Integer = 0
                            Dim CmdText As String = ""
                            ' Both records start from the reset values, so any field that is not
                            ' set below holds the reset default when it reaches the log.
                            Dim Old_Info As Med_Info_Struc = Cmn_NonSQL.Reset_Med_Info
                            Dim New_Info As Med_Info_Struc = Cmn_NonSQL.Reset_Med_Info
                            Old_Info.RXNO = SQL.Rdr.Item(3).ToString
                            Old_Info.IDNO = SQL.Rdr.Item(1).ToString
                            Dim DB_updt_Inst As DB_Updt_Struc
                            DB_updt_Inst.Ref = SQL.Rdr.Item(14).ToString.Trim & ", " & SQL.Rdr.Item(13).ToString.Trim
                            DB_updt_Inst.Med_Name = SQL.Rdr.Item(2).ToString.ToUpper
                            ' The code compares upper-cased values, so a row the query returned
                            ' only because of letter case gets Change_Cnt 0 and is not queued. The
                            ' value written is the trimmed reference text, but the value logged is
                            ' the reference text upper-cased and untrimmed.
                            If NDC_Info.Name.Trim.Length > 0 And
                                NDC_Info.Name.Trim.ToUpper <> SQL.Rdr.Item(2).ToString.ToUpper Then
                                CmdText &= " NAME = '" & NDC_Info.Name.Trim.Replace("'", "''") & "' "
                                Old_Info.NAME = SQL.Rdr.Item(2).ToString.ToUpper
                                New_Info.NAME = NDC_Info.Name.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Brand.Trim.Length > 0 And
                                NDC_Info.Brand.Trim.ToUpper <> SQL.Rdr.Item(8).ToString.ToUpper Then
                                ' A comma goes before every assignment except the first. For
                                ' example, if only NAME and IMPRINT differ, the SET list becomes "
                                ' NAME = 'A' , IMPRINT = 'B' ".
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " BRAND_NAME = '" & NDC_Info.Brand.Trim.Replace("'", "''") & "' "
                                Old_Info.BRAND_NAME = SQL.Rdr.Item(8).ToString.ToUpper
                                New_Info.BRAND_NAME = NDC_Info.Brand.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Generic.Trim.Length > 0 And
                               NDC_Info.Generic.Trim.ToUpper <> SQL.Rdr.Item(12).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " GENERIC_NAME = '" & NDC_Info.Generic.Trim.Replace("'", "''") & "' "
                                Old_Info.GENERIC = SQL.Rdr.Item(12).ToString.ToUpper
                                New_Info.GENERIC = NDC_Info.Generic.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Mfg.Trim.Length > 0 And
                                NDC_Info.Mfg.Trim.ToUpper <> SQL.Rdr.Item(9).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " MANUFACTURER = '" & NDC_Info.Mfg.Trim.Replace("'", "''") & "' "
                                Old_Info.MANUFACTURER = SQL.Rdr.Item(9).ToString.ToUpper
                                New_Info.MANUFACTURER = NDC_Info.Mfg.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Desc.Trim.Length > 0 And
                                NDC_Info.Desc.Trim.ToUpper <> SQL.Rdr.Item(10).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " DESCRIPTION = '" & NDC_Info.Desc.Trim.Replace("'", "''") & "' "
                                Old_Info.DESCRIPTION = SQL.Rdr.Item(10).ToString.ToUpper
                                New_Info.DESCRIPTION = NDC_Info.Desc.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Form.Trim.Length > 0 And
                                NDC_Info.Form.Trim.ToUpper <> SQL.Rdr.Item(6).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " DRUG_FORM = '" & NDC_Info.Form.Trim.Replace("'", "''") & "' "
                                Old_Info.DRUG_FORM = SQL.Rdr.Item(6).ToString.ToUpper
                                New_Info.DRUG_FORM = NDC_Info.Form.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Imprint.Trim.Length > 0 And
                                NDC_Info.Imprint.Trim.ToUpper <> SQL.Rdr.Item(7).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " IMPRINT = '" & NDC_Info.Imprint.Trim.Replace("'", "''") & "' "
                                Old_Info.IMPRINT = SQL.Rdr.Item(7).ToString.ToUpper
                                New_Info.IMPRINT = NDC_Info.Imprint.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Side_Effects.Trim.Length > 0 And
                                NDC_Info.Side_Effects.Trim.ToUpper <> SQL.Rdr.Item(5).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " SIDE_EFFECTS = '" & NDC_Info.Side_Effects.Trim.Replace("'", "''") & "' "
                                Old_Info.Side_Effects = SQL.Rdr.Item(5).ToString.ToUpper
                                New_Info.Side_Effects = NDC_Info.Side_Effects.ToUpper
                                Change_Cnt += 1
                            End If
                            If NDC_Info.Caution_Stmt.Trim.Length > 0 And
                                NDC_Info.Caution_Stmt.Trim.ToUpper <> SQL.Rdr.Item(11).ToString.ToUpper Then
                                If Change_Cnt > 0 Then CmdText &= ","
                                CmdText &= " CAUTION = '" & NDC_Info.Caution_Stmt.Trim.Replace("'", "''") & "' "
                                Old_Info.Cautionary_Statement = SQL.Rdr.Item(11).ToString.ToUpper
                                New_Info.Cautionary_Statement = NDC_Info.Caution_Stmt.ToUpper
                                Change_Cnt += 1
                            End If
                            If Change_Cnt > 0 Then
                                ' The IDNO text is converted to the integer SortSeq that drives
                                ' the sort below.
                                DB_updt_Inst.SortSeq = SQL.Rdr.Item(1).ToString
                                ' Each assignment ends with a space, so "WHERE" joins on cleanly.
                                ' NDC, IDNO and PILL_NO together limit the update to the row that
                                ' was read.
                                CmdText = "UPDATE MEDS SET " & CmdText
                                CmdText &= "WHERE NDC = '" & NDC_List(I).Replace("'", "''") & "' AND "
                                CmdText &= "      IDNO = " & SQL.Rdr.Item(1).ToString
                                CmdText &= "  AND PILL_NO = " & SQL.Rdr.Item(0).ToString
                                DB_updt_Inst.CmdText = CmdText
                                DB_updt_Inst.Old_Info = Old_Info
                                DB_updt_Inst.New_Info = New_Info
                                Update_List.Add(DB_updt_Inst)
                            End If
                        Loop
                        SQL.Rdr.Close()
                    Catch ex As Exception
                        If SQL.Rdr IsNot Nothing AndAlso Not SQL.Rdr.IsClosed Then SQL.Rdr.Close()

                    End Try

                End If

            Next
            Dim LastRef As String = ""
            Dim Log_Index As Integer = -1
            If Update_List.Count > 0 Then
                ' Sorting by IDNO puts one patient's updates next to each other. The Ref check
                ' below depends on that to write one log header per run of a patient.
                Update_List.Sort()
                ' All queued updates share one transaction. If any statement or logging call
                ' throws, the catch rolls back every update in this batch.
                SQL.Trx = SQL.Conn.BeginTransaction
                SQL.Cmd.Transaction = SQL.Trx
                Try
                For I = 0 To Update_List.Count - 1
                    SQL.Cmd.CommandText = Update_List(I).CmdText
                    SQL.Cmd.ExecuteNonQuery()
                    ' A new log header is written whenever Ref changes from the previous entry.
                    ' Two different patients with the same name would share one header only if
                    ' their IDNOs sorted next to each other.
                    If LastRef <> Update_List(I).Ref Then
                        Log_Index = Common.Insert_Log(Update_List(I).Old_Info.IDNO, Update_List(I).Ref, usrProfile.pUserProfile.Logon_User_Id, True, "MED SYNCHRO")
                        LastRef = Update_List(I).Ref
                    End If
                    ' Details are written only when the header call returned something other than
                    ' -1. All nine fields are passed, including unchanged ones whose old and new
                    ' values are both reset defaults.
                    If Log_Index <> -1 Then
                        Dim Log_Desc = "Rx:" & Update_List(I).Old_Info.RXNO & "  Med:" & Update_List(I).Med_Name
                        Common.Insert_Log_Details(Log_Index, "RX NAME", Update_List(I).Old_Info.NAME, Update_List(I).New_Info.NAME, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX DESC", Update_List(I).Old_Info.DESCRIPTION, Update_List(I).New_Info.DESCRIPTION, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX MFG", Update_List(I).Old_Info.MANUFACTURER, Update_List(I).New_Info.MANUFACTURER, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX FORM", Update_List(I).Old_Info.DRUG_FORM, Update_List(I).New_Info.DRUG_FORM, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX SIDE EFF", Update_List(I).Old_Info.Side_Effects, Update_List(I).New_Info.Side_Effects, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX BRAND", Update_List(I).Old_Info.BRAND_NAME, Update_List(I).New_Info.BRAND_NAME, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX IMPRINT", Update_List(I).Old_Info.IMPRINT, Update_List(I).New_Info.IMPRINT, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX GENERIC", Update_List(I).Old_Info.GENERIC, Update_List(I).New_Info.GENERIC, Log_Desc, Config.Common.Manual_Int_Log)
                        Common.Insert_Log_Details(Log_Index, "RX CAUTION", Update_List(I).Old_Info.Cautionary_Statement, Update_List(I).New_Info.Cautionary_Statement, Log_Desc, Config.Common.Manual_Int_Log)
                    End If

                Next
                SQL.Trx.Commit()
                Catch ex As Exception
                    SQL.Trx.Rollback()
                End Try
            End If
            ' Runs after the commit or rollback, and also when the queue was empty.
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub
    ''' <summary>
    ''' Caps the refill count. For example, a row holding 150 becomes 99, and a row holding 99 or
    ''' less is left alone. Any error from the update is swallowed, so a failure leaves the values
    ''' as they were.
    ''' </summary>
    Private Sub Reset_Refills_Value()
        Dim SQL As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, True) = True Then
            SQL.Cmd.CommandText = "UPDATE MEDS SET REPEATABILITY = 99 WHERE REPEATABILITY >= 100"
            Try
                SQL.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub
    ''' <summary>
    ''' Returns at once while Do_It runs on a thread-pool thread. BackgroundWorker throws
    ''' InvalidOperationException if this is called again while a run is still busy.
    ''' </summary>
    Public Sub Run_Startup_Tasks()
        BGW.RunWorkerAsync()
    End Sub

    Private disposed As Boolean = False
    ''' <summary>
    ''' BGW is disposed only on the first call with disposing True. The flag is set either way, so
    ''' later calls do nothing.
    ''' </summary>
    Protected Sub Cleanup(ByVal disposing As Boolean)
        If Not disposed Then
            If disposing Then BGW.Dispose()
        End If
        disposed = True
    End Sub
    ''' <summary>
    ''' SuppressFinalize tells the garbage collector that no finalization is needed for this
    ''' instance after an explicit Dispose.
    ''' </summary>
    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Cleanup(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
