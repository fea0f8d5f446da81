Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class SQL_Cls : Implements IDisposable
#Region "Pcknotes"

    ''' <summary>
    ''' Builds eMAR entries for one patient at a time. It reads that patient's med rows from the
    ''' interface database and expands them into dated intake entries. In the dispenser database it
    ''' then deletes that patient's pending future entries, drops the new entries that match rows
    ''' already present, and inserts the rest unless the day falls inside a patient exception.
    ''' </summary>
    Public Sub Generate_Non_Zentaza_Meds_eMAR_entries(ByVal St_dt As Date, ByVal Cfg As Non_SQL.Common_Config_Struc, ByVal Cedules As List(Of Non_SQL.Schedule_struct),
                                                      ByVal Patient_Med_List As List(Of Other_Gen_Struc), ByVal LTC As String)

        ' The same connector object serves both databases in turn, so its connection is closed
        ' after each stage before being reopened on the other database.
        Dim Std_Non_Disp As New SQL_Cls.SQL_Connectors(1)
        Dim Med_Detail_St As New Non_SQL.Non_Zentaza_eMAR_Detail_Struc
        Dim Med_Detail As New List(Of Non_SQL.Non_Zentaza_eMAR_Detail_Struc)
        Dim Forms_Not_In_Pack As String = "("
        Dim Meds As String = ""
        ' A med whose Last_Date equals this value is one with no recorded last date, and only such
        ' meds are selected below.
        Dim Null_Date As Date = #1/1/1900#
        Dim Exception_List As New List(Of Exception_List_Struc)
        Dim Except_St As Exception_List_Struc

        Dim Date_Offset As Integer
        Const Std_Fmt As String = "yyyy-MM-dd"

        Dim Arr_Frames() As String
        Dim Arr_PRN_Frames() As String
        Dim Repetition As Integer
        Dim Short_Stop_Date As Date

        ' Only forms flagged In_Pack go into the list, quoted and comma-separated, for example
        ' ('A','B'). It is then used as a NOT IN filter in the SELECT.
        For i As Integer = 0 To Cfg.Drug_Forms.Count - 1

            If Cfg.Drug_Forms(i).In_Pack Then
                Forms_Not_In_Pack = Forms_Not_In_Pack & "'" & Cfg.Drug_Forms(i).Form.Trim & "',"
            End If
        Next
        ' Removes the trailing comma left by the loop. When no form is flagged the text becomes
        ' "()", and the filter is then skipped.
        Forms_Not_In_Pack = Forms_Not_In_Pack.TrimEnd(CChar(","))
        Forms_Not_In_Pack = Forms_Not_In_Pack & ")"
        ' We will process only Meds that are  not in packaging

        For i As Integer = 0 To Patient_Med_List.Count - 1
            ' Set when any row of this patient fails to process, so that the delete and insert
            ' stages are skipped for the patient.
            Dim Row_Error As Boolean = False

            ' If the interface database cannot be opened, the patient is skipped.
            If OpenConnection2(Std_Non_Disp.Conn, Manual_Interface_DataBase, True, False) Then
                Std_Non_Disp.Cmd = Std_Non_Disp.Conn.CreateCommand()

                Med_Detail.Clear()
                ' With no meds listed, Meds stays empty and neither the SELECT nor the DELETE is
                ' limited by med number, so all of the patient's meds are covered.
                If Patient_Med_List(i).Meds.Count > 0 Then
                    Meds = "("
                    For j As Integer = 0 To Patient_Med_List(i).Meds.Count - 1

                        ' Only meds without a last date are added to the IN list.
                        If Patient_Med_List(i).Meds(j).Last_Date = Null_Date Then
                            Meds = Meds & Patient_Med_List(i).Meds(j).Med_No.ToString & ","
                        End If

                    Next

                    ' Only "(" is left when the patient has meds but none lacks a last date. The
                    ' patient is then skipped and its connection closed first.
                    If Meds.Trim.Length = 1 Then
                        Meds = ""
                        Std_Non_Disp.Conn.Close()
                        Continue For
                    Else
                        Meds = Meds.TrimEnd(CChar(","))
                        Meds = Meds & ")"
                    End If
                Else
                    Meds = ""
                End If

                ' Get All Meds
                'Beware Some meds have two pill_nos in cfm file sort it out in process informations
                Std_Non_Disp.Cmd.CommandText = " SELECT RXNO, PILL_NO, NDC, DRUG_FORM, NAME, AM_HOA, PM_HOA, SP_HOA, HS_HOA, INTAKE_TIME, START_DATE, "
                Std_Non_Disp.Cmd.CommandText &= " END_DATE, HOLD_DATE, ON_HOLD, T1.IDNO, LASTNAME, FIRSTNAME ,LOCATION, BIRTHDATE, INTAKE_TIME "
                Std_Non_Disp.Cmd.CommandText &= " FROM MEDS T1, PATIENT T2 WHERE T1.IDNO = T2.IDNO "

                ' IDNO is an integer, so it is concatenated without quotes.
                Std_Non_Disp.Cmd.CommandText &= " AND T1.IDNO = " & Patient_Med_List(i).IDNO.ToString

                If Meds.Trim.Length > 0 Then
                    Std_Non_Disp.Cmd.CommandText &= " AND T1.PILL_NO IN " & Meds
                End If

                ' In-pack forms are left out unless the med is profile-only. Form ZZT is always
                ' left out.
                If Forms_Not_In_Pack <> "()" Then Std_Non_Disp.Cmd.CommandText &= " AND (DRUG_FORM NOT IN " & Forms_Not_In_Pack & " OR PROFILE_ONLY = 'Y')"
                Std_Non_Disp.Cmd.CommandText &= " AND DRUG_FORM <> 'ZZT'"

                Std_Non_Disp.Cmd.CommandText &= " ORDER BY T1.IDNO"
                Try
                Std_Non_Disp.Rdr = Std_Non_Disp.Cmd.ExecuteReader
                While Std_Non_Disp.Rdr.Read

                    Try
                        ' Column positions follow the SELECT list: 14 is T1.IDNO, 15 to 18 are the
                        ' patient fields, and 19 is the second INTAKE_TIME.
                        Med_Detail_St.IDNO = CInt(Std_Non_Disp.Rdr(14))
                        Med_Detail_St.Drug_Form = Std_Non_Disp.Rdr(3).ToString
                        Med_Detail_St.Drug_Name = Std_Non_Disp.Rdr(4).ToString
                        Med_Detail_St.NDC = Std_Non_Disp.Rdr(2).ToString
                        Med_Detail_St.RxNo = Std_Non_Disp.Rdr(0).ToString
                        Med_Detail_St.Med_No = CInt(Std_Non_Disp.Rdr(1))
                        Med_Detail_St.LastName = Std_Non_Disp.Rdr(15).ToString
                        Med_Detail_St.FirstName = Std_Non_Disp.Rdr(16).ToString
                        Med_Detail_St.BirthDate = Format(Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(18)), "yyyy-MM-dd")
                        Med_Detail_St.Location = Std_Non_Disp.Rdr(17).ToString

                        'The med may be scheduled to be stopped on a all before initiazation of the eMAR Data
                        Short_Stop_Date = Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(12).ToString, #12/31/2099#)

                        ' When ON_HOLD reads FALSE, in any case and with any padding, HOLD_DATE is
                        ' ignored and the fixed early date is used instead.
                        If Std_Non_Disp.Rdr(13).ToString.Trim.ToUpper = "FALSE" Then
                            Short_Stop_Date = #1/1/2001#
                        End If

                        Arr_PRN_Frames = Split(Std_Non_Disp.Rdr(19).ToString, "##")

                        ' The hour arrays are indexed by SIG number, so each column needs one
                        ' "|"-separated value per intake code, in the same order.
                        Arr_Frames = Split(Std_Non_Disp.Rdr(5).ToString, "|")
                        Arr_PRN_Frames = Split(Std_Non_Disp.Rdr(6).ToString, "|")
                        Dim Arr_Evening() As String = Split(Std_Non_Disp.Rdr(7).ToString, "|")
                        Dim Arr_Sleep() As String = Split(Std_Non_Disp.Rdr(8).ToString, "|")
                        Dim List_Optima_Codes As New List(Of String)

                        ' Each position in the code list becomes one SIG number, which keys both
                        ' the hour arrays and the stored SIG_NO.
                        List_Optima_Codes.AddRange(Cmn_NonSQL.Deplier_Intake_Code(Std_Non_Disp.Rdr(9).ToString))
                        For i_int As Integer = 0 To List_Optima_Codes.Count - 1
                            ' SIG_No is set before the XXXX test, so skipped codes still use up
                            ' their index and later codes keep their position.
                            Med_Detail_St.SIG_No = i_int

                            If List_Optima_Codes(i_int) <> "XXXX" Then
                                If List_Optima_Codes(i_int).StartsWith("PRN") Then
                                    Med_Detail_St.PRT_Type = "PRN"
                                Else
                                    Med_Detail_St.PRT_Type = "OTH"
                                End If

                                ' A PRN code yields at most one entry, with hour 0000 and a new
                                ' GUID, dated on the start date rather than spread over days.
                                If Med_Detail_St.PRT_Type = "PRN" Then
                                    Med_Detail_St.GUID = System.Guid.NewGuid.ToString
                                    ' The expiry is END_DATE, or 2099-12-31 when that column is
                                    ' blank or unreadable.
                                    Med_Detail_St.Expiry = Format(Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(11), #12/31/2099#), "yyyy-MM-dd")
                                    Med_Detail_St.Dispense_Date = Format(St_dt, "yyyy-MM-dd")
                                    ' A stop date later than the start date moves the PRN entry to
                                    ' the day after it. With a start of 2024-03-01 and a stop date
                                    ' of 2024-03-05, the entry is dated 2024-03-06.
                                    If Short_Stop_Date > St_dt Then
                                        Med_Detail_St.Dispense_Date = Format(Short_Stop_Date.AddDays(1), Std_Fmt)
                                    End If
                                    Med_Detail_St.Qty = Cmn_NonSQL.Get_Med_Qty_From_Int_Code(List_Optima_Codes(i_int), Cmn_NonSQL.REturn_Date(Med_Detail_St.Dispense_Date), Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(10).ToString), Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(11).ToString), Short_Stop_Date, 0)

                                    ' A PRN entry is kept only when the quantity for its dispense
                                    ' date is above zero.
                                    If Med_Detail_St.Qty > 0 Then
                                        Med_Detail_St.Intake_Hour = "0000"

                                        Med_Detail.Add(Med_Detail_St)
                                    End If
                                Else
                                    ' Need to create Entry in Dispense Date
                                    ' Create list of Possible Intake Date
                                    Med_Detail_St.Expiry = Format(#12/31/2099#, "yyyy-MM-dd")
                                    ' The upper bound counts today, the rest of this month, all of
                                    ' next month and one day more, and is never below 14. It is
                                    ' based on Today while the offsets are added to St_dt. On day
                                    ' 25 of a 30-day month followed by a 31-day month, the bound
                                    ' is 30 - 25 + 1 + 31 = 37, so offsets run from 0 to 37.
                                    For Date_Offset = 0 To Math.Max(DateTime.DaysInMonth(Today.Year, Today.Month) - Today.Day + 1 + DateTime.DaysInMonth(Today.Year, Today.AddMonths(1).Month), 14)
                                        Med_Detail_St.Dispense_Date = Format(St_dt.AddDays(Date_Offset), "yyyy-MM-dd")
                                        ' START_DATE and END_DATE bound the day inclusively on
                                        ' both ends.
                                        If Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(10).ToString) <= St_dt.AddDays(Date_Offset) And Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(11).ToString) >= St_dt.AddDays(Date_Offset) Then
                                            ' Repetitions 0 to 3 stand for the four hour columns
                                            ' AM, PM, SP and HS. Each repetition asks the quantity
                                            ' function for its own slot.
                                            For Repetition = 0 To 3
                                                ' To take as can be inherently complicated involves a repetition of the following code
                                                'Example, med that can be taken on a Tuesday at 8,12h 16h 20h

                                                Med_Detail_St.GUID = System.Guid.NewGuid.ToString

                                                Med_Detail_St.Qty = Cmn_NonSQL.Get_Med_Qty_From_Int_Code(List_Optima_Codes(i_int), St_dt.AddDays(Date_Offset), Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(10).ToString), Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(11).ToString), Short_Stop_Date, Repetition)

                                                ' A slot gets an entry only when its quantity is
                                                ' above zero, so one code can give up to four
                                                ' entries per day.
                                                If Med_Detail_St.Qty > 0 Then

                                                    Select Case Repetition
                                                        Case 0
                                                            ' Colons are stripped so that an hour such as 08:00
                                                            ' is stored as 0800, the form matched against
                                                            ' INTAKE_HOUR later on.
                                                            Med_Detail_St.Intake_Hour = Arr_Frames(i_int).Replace(":", "")
                                                        Case 1
                                                            ' After the assignment from column 6, this array
                                                            ' holds the PM_HOA hours.
                                                            Med_Detail_St.Intake_Hour = Arr_PRN_Frames(i_int).Replace(":", "")
                                                        Case 2
                                                            Med_Detail_St.Intake_Hour = Arr_Evening(i_int).Replace(":", "")
                                                        Case 3
                                                            Med_Detail_St.Intake_Hour = Arr_Sleep(i_int).Replace(":", "")
                                                    End Select
                                                    ' Later days are always kept. An entry for the start
                                                    ' day itself is kept only when
                                                    ' Greater_Than_Current_Schedule returns True for its
                                                    ' hour and the schedule list.
                                                    If Date_Offset > 0 Then
                                                        Med_Detail.Add(Med_Detail_St)
                                                    ElseIf Date_Offset = 0 And Greater_Than_Current_Schedule(Med_Detail_St.Intake_Hour, Cedules) Then
                                                        Med_Detail.Add(Med_Detail_St)
                                                    End If
                                                End If
                                            Next

                                        End If
                                    Next

                                    '=======================================================
                                    'Ends Up with The Med detail struc filled recors added to the other_list to be inserted in pcknotes

                                End If
                            End If
                        Next

                    Catch ex As Exception
                        ' The logged argument is the SELECT text for this patient. Reading goes on
                        ' with the next row, but the flag below stops this patient's database
                        ' updates.
                        Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Std_Non_Disp.Cmd.CommandText, ex.Message)
                        Row_Error = True
                    End Try

                End While

                Finally
                    ' Runs whether or not reading failed, so the reader and connection are always
                    ' released before the connection is reopened.
                    If Std_Non_Disp.Rdr IsNot Nothing Then Std_Non_Disp.Rdr.Close()
                    Std_Non_Disp.Conn.Close()
                End Try
            Else
                Continue For
            End If
            ' A patient with any failed row keeps its existing dispenser entries unchanged.
            If Row_Error Then Continue For

            '=================================
            Dim hour_test As String = Format(Now, Std_Hour)
            ' Used when no DAY schedule ends at or after the current hour, so that only same-day
            ' entries after 2359 are then deleted.
            Dim Max_Hour As String = "2359"
            'Beware of the hour in schedule delete from future in Other_Detail PRN_Type = OTH
            'and earlier than end shedule hour from schedule hour
            For j As Integer = 0 To Cedules.Count - 1
                ' The hours are compared as text. The first DAY schedule whose end_hour is not
                ' earlier than now sets the cut-off hour for today's entries.
                If Cedules(j).end_hour >= hour_test And Cedules(j).schedule_day = "DAY" Then
                    Max_Hour = Cedules(j).end_hour
                    Exit For
                End If
            Next

            ' If the dispenser database cannot be opened, the patient gets no delete or insert.
            If OpenConnection2(Std_Non_Disp.Conn, Dispenser_DB, True, False) Then
                Try
                Std_Non_Disp.Cmd = Std_Non_Disp.Conn.CreateCommand()
                Std_Non_Disp.Trx = Std_Non_Disp.Conn.BeginTransaction()
                Std_Non_Disp.Cmd.Transaction = Std_Non_Disp.Trx
                ' Removes OTH entries after the start date, same-day OTH entries after the cut-off
                ' hour, and every PRN entry. The delete is limited to this patient and its
                ' selected meds.
                Std_Non_Disp.Cmd.CommandText = "  DELETE FROM OTHER_DETAIL "
                Std_Non_Disp.Cmd.CommandText &= " WHERE ( (OTH_DATE > '" & Format(St_dt, "yyyy-MM-dd") & "' AND PRT_TYPE = 'OTH') "
                Std_Non_Disp.Cmd.CommandText &= "    OR (OTH_DATE = '" & Format(St_dt, "yyyy-MM-dd") & "' AND INTAKE_HOUR > '" & Max_Hour & "' AND PRT_TYPE = 'OTH') "
                Std_Non_Disp.Cmd.CommandText &= "    OR (PRT_TYPE = 'PRN')) "
                Std_Non_Disp.Cmd.CommandText &= " AND IDNO = " & Patient_Med_List(i).IDNO.ToString
                If Meds.Trim.Length > 0 Then
                    Std_Non_Disp.Cmd.CommandText &= " AND MED_NO IN " & Meds
                End If

                ' Only rows still at status -1, the status every new insert is written with, are
                ' deleted, so entries with any other status survive.
                Std_Non_Disp.Cmd.CommandText &= " AND MED_STATUS = -1"
                Std_Non_Disp.Cmd.ExecuteNonQuery()
                ' The replication record is written inside the same transaction, so it commits
                ' together with the delete.
                Insert_Replication_Entry(Std_Non_Disp)
                Std_Non_Disp.Trx.Commit()

                ' Get the List of All Non_PRN works to Entered
                ' Compare with the List of Other_Detail Entries
                'Insert Entries in Other_Detail that were not in the Original Zentaza List

                If Med_Detail.Count > 0 Then

                    ' Exceptions for all patients are read here, but only those ending on or after
                    ' the start date. Not_In_Exception later filters them by IDNO and date.
                    Std_Non_Disp.Cmd.CommandText = "SELECT DATE_FROM, DATE_TO, IDNO FROM PATIENT_EXCEPTION WHERE DATE_TO >= '" & Format(St_dt, "yyyy-MM-dd") & "'"

                    Std_Non_Disp.Rdr = Std_Non_Disp.Cmd.ExecuteReader

                    While Std_Non_Disp.Rdr.Read
                        Except_St.Date_From = Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(0).ToString, #12/31/2099#)
                        Except_St.Date_To = Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(1).ToString, #12/31/2099#)
                        Except_St.IDNO = CInt(Std_Non_Disp.Rdr(2))
                        Exception_List.Add(Except_St)
                    End While
                    Std_Non_Disp.Rdr.Close()

                    ' This window matches the delete above but covers OTH rows only, so new PRN
                    ' entries are never matched against existing rows.
                    Std_Non_Disp.Cmd.CommandText = "  SELECT IDNO, MED_NO, SIG_NO, OTH_DATE, INTAKE_HOUR FROM OTHER_DETAIL "
                    Std_Non_Disp.Cmd.CommandText &= " WHERE ( (OTH_DATE > '" & Format(St_dt, "yyyy-MM-dd") & "' AND PRT_TYPE = 'OTH') "
                    Std_Non_Disp.Cmd.CommandText &= "    OR (OTH_DATE = '" & Format(St_dt, "yyyy-MM-dd") & "' AND INTAKE_HOUR > '" & Max_Hour & "' AND PRT_TYPE = 'OTH') ) "
                    Std_Non_Disp.Cmd.CommandText &= " AND IDNO = " & Patient_Med_List(i).IDNO.ToString
                    If Meds.Trim.Length > 0 Then
                        Std_Non_Disp.Cmd.CommandText &= " AND MED_NO IN " & Meds
                    End If
                    ' The rows with status -1 were just deleted, so this reads the kept entries
                    ' that the new list must not duplicate.
                    Std_Non_Disp.Cmd.CommandText &= " AND MED_STATUS <> -1"

                    Std_Non_Disp.Rdr = Std_Non_Disp.Cmd.ExecuteReader

                    While Std_Non_Disp.Rdr.Read
skip_print:
                        ' For each existing row, a matching generated entry (same patient, med,
                        ' SIG, parsed date and hour) is removed so it is not inserted again.
                        For j As Integer = 0 To Med_Detail.Count - 1
                            If Med_Detail(j).IDNO.ToString = Std_Non_Disp.Rdr(0).ToString And Med_Detail(j).Med_No.ToString = Std_Non_Disp.Rdr(1).ToString _
                                And Med_Detail(j).SIG_No.ToString = Std_Non_Disp.Rdr(2).ToString And
                                Cmn_NonSQL.REturn_Date(Med_Detail(j).Dispense_Date.ToString) = Cmn_NonSQL.REturn_Date(Std_Non_Disp.Rdr(3).ToString) _
                                    And Med_Detail(j).Intake_Hour = Std_Non_Disp.Rdr(4).ToString Then
                                ' RemoveAt shifts later items down and the For bound was fixed
                                ' when the loop began. The scan therefore restarts from the top
                                ' through the label, or it would skip an item and read past the
                                ' end.
                                Med_Detail.RemoveAt(j)
                                GoTo skip_print
                            End If
                        Next
                    End While

                    Std_Non_Disp.Rdr.Close()

                    ' All inserts for this patient share one transaction, committed after the
                    ' loop.
                    Std_Non_Disp.Trx = Std_Non_Disp.Conn.BeginTransaction()
                    Std_Non_Disp.Cmd.Transaction = Std_Non_Disp.Trx

                    For j As Integer = 0 To Med_Detail.Count - 1
                        ' Entries whose date falls inside an exception period for the patient are
                        ' not inserted.
                        If Not_In_Exception(Cmn_NonSQL.REturn_Date(Med_Detail(j).Dispense_Date), Med_Detail(j).IDNO, Exception_List) Then
                            Std_Non_Disp.Cmd.CommandText = "INSERT INTO OTHER_DETAIL (OTH_GUID, IDNO, OTH_DATE, INTAKE_HOUR, MED_NO, NDC, DRUG_NAME, RXNO, DRUG_FORM, QTY, MED_STATUS, FIRSTNAME, LASTNAME, LOCATION, BIRTHDATE, EXPIRY, PRT_TYPE, SIG_NO) VALUES ("
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).GUID & "',"
                            Std_Non_Disp.Cmd.CommandText &= Med_Detail(j).IDNO.ToString & ","
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).Dispense_Date & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).Intake_Hour & "',"
                            Std_Non_Disp.Cmd.CommandText &= Med_Detail(j).Med_No.ToString & ","
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).NDC & "',"
                            ' Quotes are doubled in the name, form and patient text fields so that
                            ' the literal stays intact.
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).Drug_Name.Replace("'", "''") & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).RxNo & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).Drug_Form.Replace("'", "''") & "',"
                            ' New entries always get MED_STATUS -1, which marks them as removable
                            ' by the next delete.
                            Std_Non_Disp.Cmd.CommandText &= Med_Detail(j).Qty.ToString & ",-1,"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).FirstName.Replace("'", "''") & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).LastName.Replace("'", "''") & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).Location.Replace("'", "''") & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).BirthDate & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).Expiry & "',"
                            Std_Non_Disp.Cmd.CommandText &= "'" & Med_Detail(j).PRT_Type & "',"
                            Std_Non_Disp.Cmd.CommandText &= Med_Detail(j).SIG_No.ToString & ")"
                            ' Each insert has its own Try, so a failed row is logged and shown in
                            ' a message box while the other rows still commit.
                            Try
                                Std_Non_Disp.Cmd.ExecuteNonQuery()
                                Insert_Replication_Entry(Std_Non_Disp, LTC)
                            Catch ex As Exception
                                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Std_Non_Disp.Cmd.CommandText, ex.Message)
                                MsgBox("Error inserting in OTHER_DETAIL : " & Std_Non_Disp.Cmd.CommandText)
                            End Try

                        End If

                    Next

                    Std_Non_Disp.Trx.Commit()
                End If
                Finally
                    If Std_Non_Disp.Rdr IsNot Nothing Then Std_Non_Disp.Rdr.Close()
                    ' Releases the transaction whether or not the commits ran.
                    If Std_Non_Disp.Trx IsNot Nothing Then Std_Non_Disp.Trx.Dispose()
                    Std_Non_Disp.Conn.Close()
                End Try
            End If

        Next

        ' Runs once after all patients, since the connector is reused across every pass of the
        ' loop.
        Std_Non_Disp.Dispose()
        Exception_List.Clear()
        Med_Detail.Clear()

    End Sub

#End Region

End Class
