' Extends the eMAR schedule for non-Zentaza meds that are not pre-packaged. First it reads, from
' the dispenser database, the latest OTHER_DETAIL date for each patient and med. For each patient
' it then reads the matching MEDS rows from the manual interface database and builds one entry per
' day and per intake slot, starting the day after that latest date and running through the end of
' next month. Entries that already exist, or that fall in a patient exception range, are dropped,
' and the rest are inserted in one transaction. The other methods delete future entries, return
' the newest PACK call timestamp, and log errors to a SQLite table that Send_Error keeps one row
' per repeated error.
Imports SQL_Backup_CS
Imports System.IO
Imports System.Xml.XPath
Imports MySql.Data.MySqlClient
Imports System.Data.SQLite
Imports System.Runtime.InteropServices

Partial Public Class SQL_Cls
    Implements IDisposable


    ''' <summary>
    ''' Works in three passes: it collects start dates per patient and med from OTHER_DETAIL,
    ''' generates candidate entries per patient from MEDS, then filters those candidates and inserts
    ''' them into OTHER_DETAIL.
    ''' </summary>
    Public Sub Add_Days_to_Non_Zentaza_Meds_eMAR_entries(Cfg As Non_SQL.Common_Config_Struc, LTC As String)
        ''This function gets a list of Other meds/patients saved in the eMAR entries
        '' then creates eMAR entries starting the day after the last dispensing date
        'for non-zentaza PRE-PACKAGED meds
        Dim SQL As New SQL_Connectors(1)
        Dim Exe2 As New Non_SQL.Non_Zentaza_eMAR_Detail_Struc
        Dim OTH_List As New List(Of Non_SQL.Non_Zentaza_eMAR_Detail_Struc)
        ' Builds a SQL list of the drug forms flagged In_Pack; for example, forms TAB and CAP in
        ' pack give ('TAB','CAP').
        Dim Form_Excls As String = "("
        Dim Intakes As New List(Of Other_Gen_Struc)
        Dim Intake As Other_Gen_Struc
        Dim Meds As String
        Dim Med As MEd_And_Date_Struc
        Dim Today_Date As DateTime
        Dim TD As DateTime
        Dim EXC_List As New List(Of Exception_List_Struc)
        Dim EXC As Exception_List_Struc

        For A = 0 To Cfg.Drug_Forms.Count - 1
            If Cfg.Drug_Forms(A).In_Pack = True Then
                Form_Excls = Form_Excls & "'" & MySqlHelper.EscapeString(Cfg.Drug_Forms(A).Form.Trim) & "',"
            End If
        Next
        Form_Excls = Form_Excls.TrimEnd(",")
        Form_Excls = Form_Excls & ")"

        Try
        If OpenConnection2(SQL.Conn, Dispenser_DB, True, False) = True Then
            SQL.Cmd = SQL.Conn.CreateCommand

            ' An IDNO of -1 marks that no patient has been read yet, so the first row does not
            ' flush an empty intake.
            Intake.IDNO = -1
            Intake.Meds = New List(Of MEd_And_Date_Struc)
            ' The ORDER BY keeps each patient's rows together, which the control-break logic below
            ' depends on.
            SQL.Cmd.CommandText = "SELECT IDNO, MAX(OTH_DATE), MED_NO FROM OTHER_DETAIL T1 GROUP BY T1.IDNO, T1.MED_NO ORDER BY T1.IDNO, T1.MED_NO"
            SQL.Rdr = SQL.Cmd.ExecuteReader
            Do While SQL.Rdr.Read
                ' When IDNO changes, the finished patient is added to Intakes and a new Meds list
                ' is started, so the next patient's meds do not go into the list just added.
                If Intake.IDNO <> CInt(SQL.Rdr(0).ToString) And Intake.IDNO >= 0 Then
                    Intakes.Add(Intake)
                    Intake.Meds = New List(Of MEd_And_Date_Struc)
                End If
                Intake.IDNO = SQL.Rdr(0)
                ' An unreadable date falls back to Today, so generation for that med then starts
                ' tomorrow.
                TD = Cmn_NonSQL.REturn_Date(SQL.Rdr(1).ToString, Today)
                ' Generation starts the day after the latest existing entry: a last entry on the
                ' 10th gives a start on the 11th.
                Med.Last_Date = TD.AddDays(1)
                Med.Med_No = SQL.Rdr(2)
                Intake.Meds.Add(Med)
            Loop
            SQL.Rdr.Close()
            ' The last patient is flushed here because the control break inside the loop only
            ' fires when IDNO changes.
            If Intake.IDNO >= 0 Then
                Intakes.Add(Intake)
            End If
            SQL.Conn.Close()
        End If

        ' Each Intakes entry holds at least one med, because a patient is only added after at
        ' least one of its rows was read.
        For A = 0 To Intakes.Count - 1
            OTH_List.Clear()
            If OpenConnection2(SQL.Conn, Manual_Interface_DataBase, True, False) = True Then
                SQL.Cmd = SQL.Conn.CreateCommand

                ' Builds a numeric IN list from the patient's med numbers; meds 5 and 12 give
                ' (5,12).
                Meds = "("
                For B = 0 To Intakes(A).Meds.Count - 1
                    Meds = Meds & Intakes(A).Meds(B).Med_No.ToString & ","
                Next
                Meds = Meds.TrimEnd(",")
                Meds = Meds & ")"

                SQL.Cmd.CommandText = " SELECT RXNO, PILL_NO, NDC, DRUG_FORM, NAME, AM_HOA, PM_HOA, SP_HOA, HS_HOA, INTAKE_TIME, START_DATE, "
                SQL.Cmd.CommandText = SQL.Cmd.CommandText & " END_DATE, HOLD_DATE, ON_HOLD, T1.IDNO, LASTNAME, FIRSTNAME ,LOCATION, BIRTHDATE, INTAKE_TIME "
                SQL.Cmd.CommandText = SQL.Cmd.CommandText & " FROM MEDS T1, PATIENT T2 WHERE T1.IDNO = T2.IDNO "
                SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND T1.IDNO = " & Intakes(A).IDNO.ToString
                SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND T1.PILL_NO IN " & Meds
                ' In-pack forms are excluded unless the row is PROFILE_ONLY = 'Y'. The clause is
                ' left out when the list is "()", since an empty IN list does not form a valid
                ' condition.
                If Form_Excls <> "()" Then SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND (DRUG_FORM NOT IN " & Form_Excls & " OR PROFILE_ONLY = 'Y')"
                SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND DRUG_FORM <> 'ZZT'"
                SQL.Cmd.CommandText = SQL.Cmd.CommandText & " ORDER BY T1.IDNO"

                SQL.Rdr = SQL.Cmd.ExecuteReader
                Do While SQL.Rdr.Read
                    ' A failure on one MEDS row is logged through Send_Error and reading continues
                    ' with the next row.
                    Try
                        '' Go through each med for the current Intake.
                        For B = 0 To Intakes(A).Meds.Count - 1
                            '' if med number matches the med number of the current row
                            If Intakes(A).Meds(B).Med_No = CInt(SQL.Rdr(1).ToString) Then Today_Date = Intakes(A).Meds(B).Last_Date
                        Next
                        ' Today_Date now holds the start date that the loop above chose for this
                        ' row's PILL_NO. It is not reset between rows.
                        Exe2.IDNO = SQL.Rdr(14)
                        Exe2.Drug_Form = SQL.Rdr(3).ToString
                        Exe2.Drug_Name = SQL.Rdr(4).ToString
                        Exe2.NDC = SQL.Rdr(2).ToString
                        Exe2.RxNo = SQL.Rdr(0).ToString
                        Exe2.Med_No = SQL.Rdr(1)
                        Exe2.LastName = SQL.Rdr(15).ToString
                        Exe2.FirstName = SQL.Rdr(16).ToString
                        ''need to convert the string to date so as to output the proper string format
                        Exe2.BirthDate = Format(Cmn_NonSQL.REturn_Date(SQL.Rdr(18)), "yyyy-MM-dd")
                        Exe2.Location = SQL.Rdr(17).ToString
                        ' A missing hold date falls back to the far-future default. When ON_HOLD
                        ' reads FALSE (trimmed, in any case), a fixed early date is used instead,
                        ' and the result goes to Get_Med_Qty_From_Int_Code as its expiry argument.
                        Dim Temp_Exp As DateTime = Cmn_NonSQL.REturn_Date(SQL.Rdr(12).ToString, #12/31/2099#)
                        If SQL.Rdr(13).ToString.Trim.ToUpper = "FALSE" Then
                            Temp_Exp = #1/1/2001#
                        End If
                        Dim INDI As String() = Split(SQL.Rdr(19).ToString, "##")
                        ' Each hour column holds one value per SIG, separated by "|", and is
                        ' indexed by the same B as Int_Cls. If a column has fewer pieces than
                        ' there are SIGs, the index error is caught at the row level and the rest
                        ' of that row is skipped.
                        Dim AM_H As String() = Split(SQL.Rdr(5).ToString, "|")
                        Dim PM_H As String() = Split(SQL.Rdr(6).ToString, "|")
                        Dim SP_H As String() = Split(SQL.Rdr(7).ToString, "|")
                        Dim HS_H As String() = Split(SQL.Rdr(8).ToString, "|")
                        Dim Int_Cls As New List(Of String)
                        ' Each intake code in the list is one SIG, and its position becomes
                        ' SIG_No.
                        Int_Cls.AddRange(Cmn_NonSQL.Deplier_Intake_Code(SQL.Rdr(9).ToString))
                        For B = 0 To Int_Cls.Count - 1
                            Exe2.SIG_No = B
                            ' Codes equal to "XXXX" produce no entries.
                            If Int_Cls(B) = "XXXX" Then GoTo L1
                            If Int_Cls(B).StartsWith("PRN") Then
                                Exe2.PRT_Type = "PRN"
                            Else
                                Exe2.PRT_Type = "OTH"
                            End If
                            ''
                            ''add at least 14 days to insure coverage. Take minimum the remaining days in the present month then the number of days of the next month
                            If Exe2.PRT_Type = "PRN" Then GoTo L1
                            Exe2.Expiry = Format(#12/31/2099#, "yyyy-MM-dd")
                            Dim BG As Integer

                            Dim Cur_Date As DateTime = Today
                            ' BG is the number of days left in the current month, counting today;
                            ' on the 25th of a 30-day month, BG = 30 - 25 + 1 = 6.
                            BG = DateTime.DaysInMonth(Cur_Date.Year, Cur_Date.Month) - Cur_Date.Day + 1

#Disable Warning BC42016 ' Conversion from 'Date' to 'String' implicit.
                            ' The bound is inclusive. On the 25th of a 30-day month followed by a
                            ' 31-day month it is 6 + 31 = 37, so offsets 0 to 37 run through the
                            ' first day of the month after next.
                            For B1 = 0 To Math.Max(BG + DateTime.DaysInMonth(Today.Year, Today.AddMonths(1).Month), 14)
                                ' Days before the start date for this med are skipped, so nothing
                                ' earlier than the day after its latest existing entry is
                                ' generated.
                                If Today.AddDays(B1) < Today_Date Then GoTo L4
                                Exe2.Dispense_Date = Format(Today.AddDays(B1), "yyyy-MM-dd")
                                ' A day qualifies only if it falls within START_DATE and END_DATE,
                                ' both bounds included.
                                If Cmn_NonSQL.REturn_Date(SQL.Rdr(10).ToString, #12/31/2099#) <= Today.AddDays(B1) And Cmn_NonSQL.REturn_Date(SQL.Rdr(11).ToString, #12/31/2099#) >= Today.AddDays(B1) Then
                                    ' C values 0 to 3 are the AM, PM, SP and HS slots. A slot
                                    ' produces an entry only when its quantity is positive, and
                                    ' each such entry gets a new GUID.
                                    For C = 0 To 3
                                        Exe2.GUID = Guid.NewGuid.ToString
                                        Exe2.Qty = Cmn_NonSQL.Get_Med_Qty_From_Int_Code(Int_Cls(B), Today.AddDays(B1), Cmn_NonSQL.REturn_Date(SQL.Rdr(10).ToString, #12/31/2099#), Cmn_NonSQL.REturn_Date(SQL.Rdr(11).ToString, #12/31/2099#), Temp_Exp, C)
                                        If Exe2.Qty > 0 Then
                                            Select Case C
                                                Case 0
                                                    Exe2.Intake_Hour = AM_H(B).Replace(":", "")
                                                Case 1
                                                    Exe2.Intake_Hour = PM_H(B).Replace(":", "")
                                                Case 2
                                                    Exe2.Intake_Hour = SP_H(B).Replace(":", "")
                                                Case 3
                                                    Exe2.Intake_Hour = HS_H(B).Replace(":", "")
                                            End Select
                                            ' Entries for all of this patient's meds build up in
                                            ' OTH_List, which is cleared at the start of each
                                            ' patient.
                                            OTH_List.Add(Exe2)
                                        End If
                                    Next
                                End If
L4:
                            Next
L1:
                        Next
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                    End Try
                Loop
                SQL.Rdr.Close()
                SQL.Conn.Close()
            End If

            ''Verify that the newly created entry is not already existing into the list of other eMAR entries
            If OTH_List.Count > 0 Then
                If OpenConnection2(SQL.Conn, Dispenser_DB, True, False) = True Then
                    SQL.Cmd = SQL.Conn.CreateCommand

                    ' Exception ranges ending today or later are read again for each patient that
                    ' has new entries and appended to EXC_List, which is only cleared once every
                    ' patient is done.
                    SQL.Cmd.CommandText = "SELECT DATE_FROM, DATE_TO, IDNO FROM PATIENT_EXCEPTION WHERE DATE_TO >= '" & Format(Today, "yyyy-MM-dd") & "'"
                    SQL.Rdr = SQL.Cmd.ExecuteReader
                    Do While SQL.Rdr.Read
                        EXC.Date_From = Cmn_NonSQL.REturn_Date(SQL.Rdr(0).ToString, #12/31/2099#)
                        EXC.Date_To = Cmn_NonSQL.REturn_Date(SQL.Rdr(1).ToString, #12/31/2099#)
                        EXC.IDNO = SQL.Rdr(2)
                        EXC_List.Add(EXC)
                    Loop
                    SQL.Rdr.Close()
                    ' For each med, existing OTH rows dated on or after its start date with
                    ' MED_STATUS other than -1 are read and matched against the candidates.
                    For B = 0 To Intakes(A).Meds.Count - 1
                        SQL.Cmd.CommandText = "  SELECT IDNO, MED_NO, SIG_NO, OTH_DATE, INTAKE_HOUR FROM OTHER_DETAIL "
                        SQL.Cmd.CommandText = SQL.Cmd.CommandText & " WHERE (OTH_DATE >= '" & Format(Intakes(A).Meds(B).Last_Date, "yyyy-MM-dd") & "' AND PRT_TYPE = 'OTH') "
                        SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND IDNO = " & Intakes(A).IDNO.ToString
                        SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND MED_NO = " & Intakes(A).Meds(B).Med_No.ToString
                        SQL.Cmd.CommandText = SQL.Cmd.CommandText & " AND MED_STATUS <> -1"
                        SQL.Rdr = SQL.Cmd.ExecuteReader
                        Do While SQL.Rdr.Read
L3:
                            For C = 0 To OTH_List.Count - 1
                                ' A candidate counts as a duplicate when IDNO, med number, SIG
                                ' number, date and intake hour all match the existing row.
                                If OTH_List(C).IDNO.ToString = SQL.Rdr(0).ToString And
                                   OTH_List(C).Med_No.ToString = SQL.Rdr(1).ToString And
                                   OTH_List(C).SIG_No.ToString = SQL.Rdr(2).ToString And
                                   Cmn_NonSQL.REturn_Date(OTH_List(C).Dispense_Date.ToString, #12/31/2099#) = Cmn_NonSQL.REturn_Date(SQL.Rdr(3).ToString, #12/31/2099#) And
                                   OTH_List(C).Intake_Hour = SQL.Rdr(4).ToString Then
                                    ' RemoveAt shifts the later items down, and the For upper
                                    ' bound was fixed when the loop began, so the scan restarts
                                    ' from index 0 through L3.
                                    OTH_List.RemoveAt(C)
                                    GoTo L3
                                End If
                            Next
                        Loop
                        SQL.Rdr.Close()
                    Next
                    SQL.Trx = SQL.Conn.BeginTransaction
                    SQL.Cmd.Transaction = SQL.Trx
                    For B = 0 To OTH_List.Count - 1
                        ''insert entries only if the date of the entry is not under an exception date
                        If Not_In_Exception(Cmn_NonSQL.REturn_Date(OTH_List(B).Dispense_Date, #12/31/2099#), OTH_List(B).IDNO, EXC_List) Then
                            SQL.Cmd.CommandText = "INSERT INTO OTHER_DETAIL (OTH_GUID, IDNO, OTH_DATE, INTAKE_HOUR, MED_NO, NDC, DRUG_NAME, RXNO, DRUG_FORM, QTY, MED_STATUS, FIRSTNAME, LASTNAME, LOCATION, BIRTHDATE, EXPIRY, PRT_TYPE, SIG_NO) VALUES ("
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).GUID) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & OTH_List(B).IDNO.ToString & ","
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).Dispense_Date) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).Intake_Hour) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & OTH_List(B).Med_No.ToString & ","
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).NDC) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).Drug_Name) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).RxNo) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).Drug_Form) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & OTH_List(B).Qty.ToString & ",-1,"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).FirstName) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).LastName) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).Location) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).BirthDate) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).Expiry) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & "'" & MySqlHelper.EscapeString(OTH_List(B).PRT_Type) & "',"
                            SQL.Cmd.CommandText = SQL.Cmd.CommandText & OTH_List(B).SIG_No.ToString & ")"
                            Try
                                SQL.Cmd.ExecuteNonQuery()
                                ' Insert_Replication_Entry receives the connector while its
                                ' CommandText is still the INSERT just executed.
                                Insert_Replication_Entry(SQL, LTC)

                            Catch ex As Exception
                                Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, SQL.Cmd.CommandText, ex.Message)
                                ' The message box blocks the loop until the user dismisses it,
                                ' once for each failed insert.
                                MsgBox("Error inserting in OTHER_DETAIL : " & SQL.Cmd.CommandText)
                            End Try
                        End If
                    Next
                    SQL.Trx.Commit()
                    SQL.Conn.Close()
                End If
            End If
        Next
        Finally
            ' The connector is disposed even when an exception escapes the per-row handlers; such
            ' an exception still reaches the caller.
            SQL.Dispose()
        End Try
        EXC_List.Clear()
        OTH_List.Clear()
    End Sub

    ''' <summary>
    ''' Deletes each listed med's OTHER_DETAIL rows dated from its Last_Date onward, except rows
    ''' with MED_STATUS 0 or 4. A 1900-01-01 Last_Date marks a med to leave alone. Each DELETE runs
    ''' on its own, with no transaction, and a failure is logged before moving to the next med.
    ''' </summary>
    Public Sub Manage_Other_Entries_To_Delete(itm As Other_Gen_Struc)
        Dim Sq1 As New SQL_Connectors(1)
        Dim D1 As New DateTime(1900, 1, 1)

        If OpenConnection2(Sq1.Conn, Me.Dispenser_DB, True, False) = True Then
            Sq1.Cmd = Sq1.Conn.CreateCommand
            For A = 0 To itm.Meds.Count - 1
                ''delete only if the last date is different than 1900-01-01
                If itm.Meds(A).Last_Date <> D1 Then
                    Sq1.Cmd.CommandText = "DELETE FROM OTHER_DETAIL "
                    Sq1.Cmd.CommandText = Sq1.Cmd.CommandText & "WHERE IDNO = " & itm.IDNO.ToString & " "
                    Sq1.Cmd.CommandText = Sq1.Cmd.CommandText & "AND MED_NO = " & itm.Meds(A).Med_No.ToString & " "
                    Sq1.Cmd.CommandText = Sq1.Cmd.CommandText & "AND OTH_DATE >= '" & Format(itm.Meds(A).Last_Date, "yyyy-MM-dd") & "' "
                    Sq1.Cmd.CommandText = Sq1.Cmd.CommandText & "AND MED_STATUS NOT IN (0,4) "

                    Try
                        Sq1.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod.Name, Sq1.Cmd.CommandText, ex.Message)
                    End Try
                End If
            Next
        End If
        Sq1.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the newest CALL_TSTMP in PACK. If PACK has no rows, COALESCE yields the text 'NULL'
    ''' and Now is returned instead. If the connection does not open, the default DateTime value is
    ''' returned.
    ''' </summary>
    Function Get_Last_eMAR_Dispense_TimeStamp() As DateTime
        Dim LastTimeStamp As DateTime
        Dim Sql As New SQL_Connectors(1)
        If OpenConnection2(Sql.Conn, eMAR_DataBase, True, False) = True Then
            Sql.Cmd = Sql.Conn.CreateCommand
            Dim TStmp As String
            Sql.Cmd.CommandText = "  SELECT COALESCE(MAX(CALL_TSTMP),'NULL') FROM PACK"
            TStmp = Sql.Cmd.ExecuteScalar
            If TStmp = "NULL" Then
                LastTimeStamp = Now
            Else
                LastTimeStamp = Cmn_NonSQL.REturn_Date(TStmp, #12/31/2099#)
            End If
            Sql.Conn.Close()
        End If
        Sql.Dispose()
        Return LastTimeStamp
    End Function

    ''' <summary>
    ''' Keeps one OTH_ERROR row for each method and error text, counting how many times it repeats.
    ''' The same routine is the error sink for the other methods here.
    ''' </summary>
    Public Sub Send_Error(Method As String, Arguments As String, Err As String)
#Region "Error Database SQL statements"
        '*'** Function to send error message to Error recording database
        '*'*
        '*'*'************************************************************************************
        '*'*'* SQLite Table NAME : OTH_ERROR
        '*'*'************************************************************************************
        '*'*SQLIte Table Creation String : "CREATE TABLE OTH_ERROR ( METHOD TEXT NOT NULL, ERROR TEXT NOT NULL, ARG TEXT NOT NULL, FROM_TSTMP TEXT NOT NULL, TO_TSTMP TEXT NOT NULL, CNT INTEGER )"
        '*'*' Field Name                                Type                NULL        PRIMARY KEY
        '*'*'************************************************************************************
        '*'*' METHOD                                    TEXT                NOT NULL
        '*'*'************************************************************************************
        '*'*' ERROR                                     TEXT                NOT NULL
        '*'*'************************************************************************************
        '*'*' ARG                                       TEXT                NOT NULL
        '*'*'************************************************************************************
        '*'*' FROM_TSTMP                                TEXT                NOT NULL
        '*'*'************************************************************************************
        '*'*' TO_TSTMP                                  TEXT                NOT NULL
        '*'*'************************************************************************************
        '*'*' CNT                                       INTEGER             
        '*'*'************************************************************************************
#End Region

        ' The start time is kept so that Log_Debug at the end receives it.
        Dim Log As DateTime = Now
        Dim SQL As New SQLite_Connectors(1)
        Dim Resp As Integer = 0

        If OpenConnection2(SQL.Conn, Error_DataBase, True, True) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            ' The method first tries to bump CNT and TO_TSTMP on an existing row whose ERROR
            ' starts with this error text. Quotes are doubled and CRLF becomes a space, so the
            ' stored text and the matched text agree.
            SQL.Cmd.CommandText = "UPDATE OTH_ERROR SET CNT = CNT + 1, "
            SQL.Cmd.CommandText = SQL.Cmd.CommandText & " TO_TSTMP = '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "'"
            SQL.Cmd.CommandText = SQL.Cmd.CommandText & " WHERE METHOD = '" & Method.Replace("'", "''") & "' AND ERROR LIKE '" & Err.Replace("'", "''").Replace(vbCrLf, " ") & "%'"
            Try
                Resp = SQL.Cmd.ExecuteNonQuery
            Catch ex As Exception
            End Try
            ' Resp stays 0 when no row matched or the UPDATE failed, and only then is a new row
            ' inserted, with CNT 1 and equal FROM and TO timestamps.
            If Resp = 0 Then
                Try
                    SQL.Cmd.CommandText = "INSERT INTO OTH_ERROR (METHOD, ERROR, ARG, FROM_TSTMP, TO_TSTMP, CNT) VALUES ('"
                    SQL.Cmd.CommandText = SQL.Cmd.CommandText & Method & "','"
                    SQL.Cmd.CommandText = SQL.Cmd.CommandText & Err.Replace("'", "''").Replace(vbCrLf, " ") & "','"
                    SQL.Cmd.CommandText = SQL.Cmd.CommandText & Arguments.Replace("'", "''") & "','"
                    SQL.Cmd.CommandText = SQL.Cmd.CommandText & Format(Now, "yyyy-MM-dd HH:mm:ss") & "','"
                    SQL.Cmd.CommandText = SQL.Cmd.CommandText & Format(Now, "yyyy-MM-dd HH:mm:ss") & "',1)"
                    Resp = SQL.Cmd.ExecuteNonQuery
                Catch ex As Exception
                End Try
            End If
            ' Once a row has been written, ERROR.LOG is created with a single line if it does not
            ' exist yet; an existing file is left unchanged.
            If Resp > 0 Then
                Try
                    If My.Computer.FileSystem.FileExists(DataDir & "\ERROR.LOG") = False Then
                        Dim myStream As StreamWriter = New StreamWriter(DataDir & "\ERROR.LOG", True)
                        myStream.WriteLine("Errors!")
                        myStream.Close()
                        myStream.Dispose()
                    End If
                Catch ex As Exception
                End Try

            End If

            SQL.Conn.Close()

        End If
        SQL.Dispose()

        ' Log_Debug runs whether or not the error database opened.
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod.Name, Log, "")
    End Sub
End Class
