' Looks up one stored patient in the PATIENT table of the manual-interface database and merges it
' into an incoming patient record, returning the merged copy. Search_Patient_Info first builds the
' incoming record from an import line, or reuses the caller's record, while
' Search_HL7_Patient_Info starts from the caller's record. Both build a WHERE clause from the
' record's IDNO, or else from upper-cased names, birthdate and file number, and read a single row.
' Stored values fill the incoming fields that are blank or marked unknown, and some status fields
' always come from the row. A row is merged only when its COUNT(*) column reads 1; otherwise IDNO
' becomes -1.
Imports System.Data.SqlClient
Imports Common.Non_SQL

Partial Public Class SQL_Cls
    Implements IDisposable

#Region "Variables"
#End Region

#Region "Patient_Info"
    ''' <summary>
    ''' Returns the incoming record merged with the matching stored patient. Reassigning the ByVal
    ''' Patient_Info inside changes only the local parameter, which then drives both the search
    ''' criteria and the blank-field tests.
    ''' </summary>
    Public Function Search_Patient_Info(ByVal Patient_Info As Patient_Info_Struc,
                                        ByVal F_Line As F_Line_Struc,
                                        ByVal InterfaceName As String, ByVal Languages As List(Of Language_Struc)) As Patient_Info_Struc
        ' Start time, handed to Log_Debug at the end.
        Dim T1 As DateTime = Now
        ' Holder for the connection, command and reader used below; it is disposed before
        ' returning.
        Dim Cmn1 As New SQL_Cls.SQL_Connectors(1)
        Dim P_I_T As Patient_Info_Struc

        Dim SearchWhere As String = ""
        ' When the import line carries neither name, the caller's record is used as it stands;
        ' "??" marks intake times and custom set as not supplied, so a stored value may replace
        ' them later and any leftover "??" becomes "-- Standard --" at the end.
        If F_Line.LastName Is Nothing And F_Line.FirstName Is Nothing Then
            P_I_T = Patient_Info
            If P_I_T.INTAKE_TIMES.Trim.Length = 0 Then P_I_T.INTAKE_TIMES = "??"
            If P_I_T.CUSTOM_SET.Trim.Length = 0 Then P_I_T.CUSTOM_SET = "??"
            P_I_T.Skip_First_Intakes = 0
        Else
            ' Otherwise the record is built from the import line, and fields the line does not
            ' carry get fixed starting values.
            With P_I_T
                .ADRESS1 = F_Line.Adr1
                .ADRESS2 = F_Line.Adr2
                .ALLERGIES = F_Line.Allergies
                .AM_Rcv_Time = F_Line.AM_Receive_Time
                If F_Line.BirthDate.Trim.Length > 0 Then
                    ' A result equal to the passed 12/31/2099 default is treated as no usable date
                    ' and stored as 1900-01-01, which the search later skips; for example
                    ' "garbage" becomes 1900-01-01 and adds no birthdate criterion, while a
                    ' readable date is reformatted as yyyy-MM-dd.
                    If Cmn_NonSQL.REturn_Date(F_Line.BirthDate, #12/31/2099#) = #12/31/2099# Then
                        .BIRTHDATE = Format(New Date(1900, 1, 1), "yyyy-MM-dd")
                    Else
                        .BIRTHDATE = Format(Cmn_NonSQL.REturn_Date(F_Line.BirthDate, #12/31/2099#), "yyyy-MM-dd")
                    End If
                Else
                    .BIRTHDATE = ""
                End If
                .BIRTHNAME = F_Line.BirthName
                .Caller = ""
                .CITY = F_Line.City
                .COMMENT = F_Line.Comments
                .Config_Name = F_Line.Specific_Config
                .CUSTOM_SET = F_Line.Custom_Print_Set
                .DIAGNOSIS = F_Line.Diagnosis
                .FACILITY_ID = F_Line.Facility
                .FileNo = F_Line.FileNo
                .Fill_Date = F_Line.Fill_Date
                .FirstName = F_Line.FirstName
                .HS_Rcv_Time = F_Line.HS_Receive_Time
                .IDNO = -1
                .INTAKE_TIMES = F_Line.Custom_Intake_Times
                ' The language is upper-cased and trimmed, then kept only if it equals some Abbrev
                ' in Languages; e.g. " en" becomes "EN" and stays if "EN" is listed, otherwise it
                ' becomes "??" so the stored language can fill it in.
                .LANGUAGE = F_Line.Language.ToUpper.Trim
                Dim PresentCheck As Boolean = False
                For I1 As Integer = 0 To Languages.Count - 1
                    If .LANGUAGE = Languages.Item(I1).Abbrev Then PresentCheck = True
                Next
                If PresentCheck = False Then .LANGUAGE = "??"
                .LAST_DISP_DATE = Today()
                .LAST_TSTMP = Format(Now(), "yyyy-MM-dd HH:mm:ss.ff")
                .LAST_Import = #12/31/2099#
                .LastName = F_Line.LastName
                .LOCATION = F_Line.Location
                .LOCKED = "N"
                .OTHER_INFO = F_Line.Other
                .COMMENT = F_Line.Comments
                .PATIENT_DOCTOR = F_Line.Patient_Doctor
                .PATIENT_DR_ID = F_Line.Patient_Dr_ID
                .PHONE = F_Line.Phone
                .PM_Rcv_Time = F_Line.PM_Receive_Time
                .SEX = F_Line.Gender
                .SP_Rcv_Time = F_Line.SP_Receive_Time
                .STATE = F_Line.State
                .SUSPEND = "N"
                .ZIP = F_Line.Zip
                .Skip_First_Intakes = F_Line.Skip_First_Intakes
                ' The line's own ID replaces the -1 set above; a value above zero makes the search
                ' match by IDNO alone.
                .IDNO = F_Line.MI_IDNO
                If .INTAKE_TIMES.Trim.Length = 0 Then .INTAKE_TIMES = "??"
                If .CUSTOM_SET.Trim.Length = 0 Then .CUSTOM_SET = "??"
                .Import_Freeze = False
                .Blister_guid = ""
                .Blister_status = ""
                .Pack_guid = ""
            End With
            ' Points Patient_Info at the built record so the criteria and the blank-field tests
            ' below read the import line's values.
            Patient_Info = P_I_T
        End If
        ' If the connection cannot be opened no lookup is made, and the record is returned with
        ' only the final defaults applied.
        If OpenConnection2(Cmn1.Conn, Manual_Interface_DataBase, True, False) = False Then
            'Do Nothing
        Else
            Cmn1.Cmd = Cmn1.Conn.CreateCommand
            ' The reader below reads by position, so this column order must match every Item
            ' index; here COUNT(*) is column 35, and adding or moving a column shifts the indexes.
            Cmn1.Cmd.CommandText = " SELECT BIRTHNAME, ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, LOCATION, FACILITY_ID, LANGUAGE, COMMENT, DIAGNOSIS, ALLERGIES,"
            Cmn1.Cmd.CommandText += " OTHER_INFO, SEX, PATIENT_DOCTOR, INTAKE_TIMES, CUSTOM_SET, BIRTHDATE, SUSPEND, LAST_DISP_DATE, IDNO, CONFIG_NAME, CALLER, PID, "
            Cmn1.Cmd.CommandText += " LOCKED, LAST_TSTMP, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, LAST_IMPORT_DATE, PATIENT_DR_ID, IMPORT_FREEZE, FAC_MI, COUNT(*)"
            Cmn1.Cmd.CommandText += " FROM PATIENT WHERE "
            ' A positive IDNO is the only criterion; names, birthdate and file number are then
            ' ignored.
            If Patient_Info.IDNO > 0 Then
                Cmn1.Cmd.CommandText += " IDNO = " + Patient_Info.IDNO.ToString
            Else
                ' Each name is trimmed and upper-cased and compared with the upper-cased column,
                ' so matching ignores case; each criterion ends in AND, which is stripped after
                ' the clause is built.
                If Patient_Info.LastName.Trim.Length > 0 Then
                    Cmn1.Cmd.CommandText += " UPPER(LASTNAME) = @LASTNAME AND"
                    Cmn1.Cmd.Parameters.AddWithValue("@LASTNAME", Patient_Info.LastName.Trim.ToUpper)
                End If
                If Patient_Info.FirstName.Trim.Length > 0 Then
                    Cmn1.Cmd.CommandText += " UPPER(FIRSTNAME) = @FIRSTNAME AND"
                    Cmn1.Cmd.Parameters.AddWithValue("@FIRSTNAME", Patient_Info.FirstName.Trim.ToUpper)
                End If
                If Patient_Info.BIRTHDATE.Length > 0 Then
                    If Cmn_NonSQL.REturn_Date(Patient_Info.BIRTHDATE, #12/31/2099#) <> #12/31/2099# Then
                        Try
                            Dim D1 As Date = Cmn_NonSQL.REturn_Date(Patient_Info.BIRTHDATE, #12/31/2099#)
                            ' For 1985-03-07 this gives 1985_03_07; in a SQL LIKE each underscore
                            ' matches any single character, so stored text such as 1985-03-07 or
                            ' 1985/03/07 matches, while the 1900_01_01 placeholder adds nothing.
                            SearchWhere = Format(D1, "yyyy") + "_" + Format(D1, "MM") + "_" + Format(D1, "dd")
                            If SearchWhere <> "1900_01_01" Then Cmn1.Cmd.CommandText += " BIRTHDATE LIKE '" + SearchWhere + "' AND"
                        Catch ex As Exception
                            Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Cmn1.Cmd.CommandText, ex.Message)
                        End Try
                    End If
                End If
                ' The file number (PID) joins the criteria only for one specific interface name.
                If Patient_Info.FileNo.Trim.Length > 0 And InterfaceName = "PacMed Generic with NDC" Then
                    Cmn1.Cmd.CommandText += " PID = @PID AND"
                    Cmn1.Cmd.Parameters.AddWithValue("@PID", Patient_Info.FileNo)
                End If
            End If
            Cmn1.Cmd.CommandText = Cmn1.Cmd.CommandText.Trim
            ' Removes the dangling connector, e.g. "UPPER(LASTNAME) = @LASTNAME AND" becomes
            ' "UPPER(LASTNAME) = @LASTNAME".
            If Cmn1.Cmd.CommandText.EndsWith(" AND") = True Then Cmn1.Cmd.CommandText = Cmn1.Cmd.CommandText.Substring(0, Cmn1.Cmd.CommandText.Length - 4)
            Try
                Cmn1.Rdr = Cmn1.Cmd.ExecuteReader
                ' Only the first row is read.
                If Cmn1.Rdr.Read = True Then
                    ' The row is merged only when the count column reads exactly 1, so zero or
                    ' several matching patients never supply data.
                    If Cmn1.Rdr.Item(35).ToString = "1" Then
                        ' Stored values fill only fields the incoming record left blank, so values
                        ' from the import line always win.
                        If Patient_Info.BIRTHNAME.Trim.Length = 0 Then P_I_T.BIRTHNAME = Cmn1.Rdr.Item(0).ToString
                        If Patient_Info.ADRESS1.Trim.Length = 0 Then P_I_T.ADRESS1 = Cmn1.Rdr.Item(1).ToString
                        If Patient_Info.ADRESS2.Trim.Length = 0 Then P_I_T.ADRESS2 = Cmn1.Rdr.Item(2).ToString
                        If Patient_Info.CITY.Trim.Length = 0 Then P_I_T.CITY = Cmn1.Rdr.Item(3).ToString
                        If Patient_Info.STATE.Trim.Length = 0 Then P_I_T.STATE = Cmn1.Rdr.Item(4).ToString
                        If Patient_Info.ZIP.Trim.Length = 0 Then P_I_T.ZIP = Cmn1.Rdr.Item(5).ToString
                        If Patient_Info.PHONE.Trim.Length = 0 Then P_I_T.PHONE = Cmn1.Rdr.Item(6).ToString
                        If Patient_Info.LOCATION.Trim.Length = 0 Then P_I_T.LOCATION = Cmn1.Rdr.Item(7).ToString
                        If Patient_Info.FACILITY_ID.Trim.Length = 0 Then P_I_T.FACILITY_ID = Cmn1.Rdr.Item(8).ToString
                        ' The "??" set by the language check counts as blank here.
                        If Patient_Info.LANGUAGE.Trim.Length = 0 Or Patient_Info.LANGUAGE = "??" Then P_I_T.LANGUAGE = Cmn1.Rdr.Item(9).ToString
                        If Patient_Info.COMMENT.Trim.Length = 0 Then P_I_T.COMMENT = Cmn1.Rdr.Item(10).ToString
                        If Patient_Info.DIAGNOSIS.Trim.Length = 0 Then P_I_T.DIAGNOSIS = Cmn1.Rdr.Item(11).ToString
                        If Patient_Info.ALLERGIES.Trim.Length = 0 Then P_I_T.ALLERGIES = Cmn1.Rdr.Item(12).ToString
                        If Patient_Info.OTHER_INFO.Trim.Length = 0 Then P_I_T.OTHER_INFO = Cmn1.Rdr.Item(13).ToString
                        ' "?" counts as an unknown sex, so the stored value replaces it.
                        If Patient_Info.SEX.Trim.Length = 0 Or Patient_Info.SEX = "?" Then P_I_T.SEX = Cmn1.Rdr.Item(14).ToString
                        If Patient_Info.PATIENT_DOCTOR.Trim.Length = 0 Then P_I_T.PATIENT_DOCTOR = Cmn1.Rdr.Item(15).ToString


                        ' A NULL stored value forces the upper-cased standard set; a non-blank
                        ' stored value is used only while the incoming value is still the "??"
                        ' marker.
                        If Cmn1.Rdr.Item(16) Is DBNull.Value Then
                            P_I_T.INTAKE_TIMES = "-- Standard --".ToUpper
                        ElseIf Cmn1.Rdr.Item(16).ToString.Trim.Length > 0 And P_I_T.INTAKE_TIMES = "??" Then
                            P_I_T.INTAKE_TIMES = Cmn1.Rdr.Item(16).ToString
                        End If


                        If Cmn1.Rdr.Item(17) Is DBNull.Value Then
                            P_I_T.CUSTOM_SET = "-- Standard --"
                        ElseIf Cmn1.Rdr.Item(17).ToString.Trim.Length > 0 And P_I_T.CUSTOM_SET = "??" Then
                            P_I_T.CUSTOM_SET = Cmn1.Rdr.Item(17).ToString
                        End If

                        If Patient_Info.BIRTHDATE.Trim.Length = 0 Then P_I_T.BIRTHDATE = Cmn1.Rdr.Item(18).ToString
                        ' Suspend, IDNO, caller, lock, timestamp, last import, freeze flag and
                        ' FAC_MI are taken from the stored row whatever the incoming record holds.
                        P_I_T.SUSPEND = Cmn1.Rdr.Item(19).ToString
                        Try
                            ' Skipped when F_Line.LastName is Nothing, as in the branch that
                            ' reused the caller's record; an unreadable stored date falls back to
                            ' 30 days from today.
                            If F_Line.LastName IsNot Nothing Then P_I_T.LAST_DISP_DATE = Cmn_NonSQL.REturn_Date(Cmn1.Rdr.Item(20))
                        Catch ex As Exception
                            P_I_T.LAST_DISP_DATE = Today.AddDays(30)
                        End Try
                        P_I_T.IDNO = CInt(Cmn1.Rdr.Item(21))
                        ' A blank or "-- Standard --" configuration is replaced by the stored one.
                        If Patient_Info.Config_Name.Trim.Length = 0 Or Patient_Info.Config_Name = "-- Standard --" Then P_I_T.Config_Name = CStr(Cmn1.Rdr.Item(22))
                        P_I_T.Caller = CStr(Cmn1.Rdr.Item(23))
                        If Patient_Info.FileNo.Trim.Length = 0 Then P_I_T.FileNo = Cmn1.Rdr.Item(24).ToString
                        P_I_T.LOCKED = Cmn1.Rdr.Item(25).ToString
                        Try
                            ' If the stored timestamp cannot be read, the current time is used in
                            ' the same yyyy-MM-dd HH:mm:ss.ff format.
                            P_I_T.LAST_TSTMP = Return_TimeStamp(Cmn1.Rdr, 26)
                        Catch ex As Exception
                            P_I_T.LAST_TSTMP = Format(Now(), "yyyy-MM-dd HH:mm:ss.ff")
                        End Try
                        If Patient_Info.AM_Rcv_Time.Trim.Length = 0 Then P_I_T.AM_Rcv_Time = Cmn1.Rdr.Item(27).ToString
                        If Patient_Info.PM_Rcv_Time.Trim.Length = 0 Then P_I_T.PM_Rcv_Time = Cmn1.Rdr.Item(28).ToString
                        If Patient_Info.SP_Rcv_Time.Trim.Length = 0 Then P_I_T.SP_Rcv_Time = Cmn1.Rdr.Item(29).ToString
                        If Patient_Info.HS_Rcv_Time.Trim.Length = 0 Then P_I_T.HS_Rcv_Time = Cmn1.Rdr.Item(30).ToString
                        Try
                            ' An unreadable stored import date falls back to 1/1/2013.
                            P_I_T.LAST_Import = Cmn_NonSQL.REturn_Date(Cmn1.Rdr.Item(31), #1/1/2013#)
                        Catch ex As Exception
                            P_I_T.LAST_Import = #1/1/2013#
                        End Try
                        ' -1 marks a doctor ID that the incoming record did not set.
                        If P_I_T.PATIENT_DR_ID = -1 Then P_I_T.PATIENT_DR_ID = CInt(Cmn1.Rdr.Item(32))
                        ' A Boolean True read back prints as "True", so this test needs that exact
                        ' text.
                        P_I_T.Import_Freeze = (Cmn1.Rdr.Item(33).ToString = True.ToString)
                        P_I_T.FAC_MI = Cmn1.Rdr.Item(34).ToString
                    Else
                        ' Several or no matching patients leave the record with IDNO -1, so
                        ' callers can tell that no single patient was found.
                        P_I_T.IDNO = -1
                    End If
                    Cmn1.Rdr.Close()
                End If
            Catch ex As Exception
                ' Any query or read error is reported through Send_Error with the command text;
                ' fields merged before the failure are kept.
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Cmn1.Cmd.CommandText, ex.Message)
            End Try
            Cmn1.Conn.Close()
        End If
        ' Markers not replaced by a stored value resolve to the standard set.
        If P_I_T.INTAKE_TIMES = "??" Then P_I_T.INTAKE_TIMES = "-- Standard --"
        If P_I_T.CUSTOM_SET = "??" Then P_I_T.CUSTOM_SET = "-- Standard --"
        Cmn1.Dispose()
        ' The full address is built from the merged fields, so stored address parts fill gaps left
        ' by the incoming record.
        P_I_T.Full_Adress = Cmn_NonSQL.Build_Full_Adress(P_I_T)
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, T1, "")
        Return P_I_T
    End Function

    ''' <summary>
    ''' Unlike Search_Patient_Info, takes the caller's record as it is: blank intake times and
    ''' custom set default to "-- Standard --" at once, and more fields are always taken from the
    ''' stored row.
    ''' </summary>
    Public Function Search_HL7_Patient_Info(ByVal Patient_Info As Patient_Info_Struc, ByVal Languages As List(Of Language_Struc)) As Patient_Info_Struc
        Dim T1 As DateTime = Now

        Dim Cmn1 As New SQL_Cls.SQL_Connectors(1)
        Dim P_I_T As Patient_Info_Struc

        Dim SearchWhere As String = ""
        P_I_T = Patient_Info
        With P_I_T
            If .INTAKE_TIMES.Trim.Length = 0 Then .INTAKE_TIMES = "-- Standard --"
            If .CUSTOM_SET.Trim.Length = 0 Then .CUSTOM_SET = "-- Standard --"
            .Skip_First_Intakes = 0
        End With
        ' Points Patient_Info at the defaulted copy so the blank-field tests below see those
        ' defaults.
        Patient_Info = P_I_T
        If OpenConnection2(Cmn1.Conn, Manual_Interface_DataBase, True, False) = False Then
            'Do Nothing
        Else
            Cmn1.Cmd = Cmn1.Conn.CreateCommand
            Cmn1.Cmd.CommandText = " SELECT BIRTHNAME, ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, LOCATION, FACILITY_ID, LANGUAGE, COMMENT, DIAGNOSIS, ALLERGIES,"
            Cmn1.Cmd.CommandText += " OTHER_INFO, SEX, PATIENT_DOCTOR, INTAKE_TIMES, CUSTOM_SET, BIRTHDATE, SUSPEND, LAST_DISP_DATE, IDNO, CONFIG_NAME, CALLER, PID, "
            ' FAC_MI is not selected here, so COUNT(*) is column 34.
            Cmn1.Cmd.CommandText += " LOCKED, LAST_TSTMP, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, LAST_IMPORT_DATE, PATIENT_DR_ID, IMPORT_FREEZE, COUNT(*)"
            Cmn1.Cmd.CommandText += " FROM PATIENT WHERE "
            If Patient_Info.IDNO > 0 Then
                Cmn1.Cmd.CommandText += " IDNO = " + Patient_Info.IDNO.ToString
            Else
                If Patient_Info.LastName.Trim.Length > 0 Then
                    Cmn1.Cmd.CommandText += " UPPER(LASTNAME) = @LASTNAME AND"
                    Cmn1.Cmd.Parameters.AddWithValue("@LASTNAME", Patient_Info.LastName.Trim.ToUpper)
                End If
                If Patient_Info.FirstName.Trim.Length > 0 Then
                    Cmn1.Cmd.CommandText += " UPPER(FIRSTNAME) = @FIRSTNAME AND"
                    Cmn1.Cmd.Parameters.AddWithValue("@FIRSTNAME", Patient_Info.FirstName.Trim.ToUpper)
                End If
                If Patient_Info.BIRTHDATE.Length > 0 Then
                    If Cmn_NonSQL.REturn_Date(Patient_Info.BIRTHDATE, #12/31/2099#) <> #12/31/2099# Then
                        Try
                            Dim TempDate As Date
                            TempDate = Cmn_NonSQL.REturn_Date(Patient_Info.BIRTHDATE, #12/31/2099#)
                            SearchWhere = Format(TempDate, "yyyy") + "_" + Format(TempDate, "MM") + "_" + Format(TempDate, "dd")
                            ' No AND follows, so this must be the last criterion; a preceding name
                            ' criterion's AND joins onto it.
                            If SearchWhere <> "1900_01_01" Then Cmn1.Cmd.CommandText += " BIRTHDATE LIKE '" + SearchWhere + "' "
                        Catch ex As Exception
                            Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Cmn1.Cmd.CommandText, ex.Message)
                        End Try
                    ElseIf Patient_Info.FileNo.Trim.Length > 0 Then
                        ' Reached only when a birthdate string is present but yields no usable
                        ' date; matches rows that hold this file number or an empty one.
                        Cmn1.Cmd.CommandText += " (PID = @PID OR PID = '') "
                        Cmn1.Cmd.Parameters.AddWithValue("@PID", Patient_Info.FileNo)
                    End If
                End If
            End If
            Cmn1.Cmd.CommandText = Cmn1.Cmd.CommandText.Trim
            If Cmn1.Cmd.CommandText.EndsWith(" AND") = True Then Cmn1.Cmd.CommandText = Cmn1.Cmd.CommandText.Substring(0, Cmn1.Cmd.CommandText.Length - 4)
            Try
                Cmn1.Rdr = Cmn1.Cmd.ExecuteReader
                If Cmn1.Rdr.Read = True Then
                    ' Merges only when exactly one patient matches, as the count column shows.
                    If Cmn1.Rdr.Item(34).ToString = "1" Then
                        If Patient_Info.BIRTHNAME.Trim.Length = 0 Then P_I_T.BIRTHNAME = Cmn1.Rdr.Item(0).ToString
                        If Patient_Info.ADRESS1.Trim.Length = 0 Then P_I_T.ADRESS1 = Cmn1.Rdr.Item(1).ToString
                        If Patient_Info.ADRESS2.Trim.Length = 0 Then P_I_T.ADRESS2 = Cmn1.Rdr.Item(2).ToString
                        If Patient_Info.CITY.Trim.Length = 0 Then P_I_T.CITY = Cmn1.Rdr.Item(3).ToString
                        If Patient_Info.STATE.Trim.Length = 0 Then P_I_T.STATE = Cmn1.Rdr.Item(4).ToString
                        If Patient_Info.ZIP.Trim.Length = 0 Then P_I_T.ZIP = Cmn1.Rdr.Item(5).ToString
                        If Patient_Info.PHONE.Trim.Length = 0 Then P_I_T.PHONE = Cmn1.Rdr.Item(6).ToString
                        If Patient_Info.LOCATION.Trim.Length = 0 Then P_I_T.LOCATION = Cmn1.Rdr.Item(7).ToString
                        If Patient_Info.FACILITY_ID.Trim.Length = 0 Then P_I_T.FACILITY_ID = Cmn1.Rdr.Item(8).ToString
                        If Patient_Info.LANGUAGE.Trim.Length = 0 Or Patient_Info.LANGUAGE = "??" Then P_I_T.LANGUAGE = Cmn1.Rdr.Item(9).ToString
                        If Patient_Info.COMMENT.Trim.Length = 0 Then P_I_T.COMMENT = Cmn1.Rdr.Item(10).ToString
                        If Patient_Info.DIAGNOSIS.Trim.Length = 0 Then P_I_T.DIAGNOSIS = Cmn1.Rdr.Item(11).ToString
                        If Patient_Info.ALLERGIES.Trim.Length = 0 Then P_I_T.ALLERGIES = Cmn1.Rdr.Item(12).ToString
                        If Patient_Info.OTHER_INFO.Trim.Length = 0 Then P_I_T.OTHER_INFO = Cmn1.Rdr.Item(13).ToString
                        If Patient_Info.SEX.Trim.Length = 0 Or Patient_Info.SEX = "?" Then
                            ' A blank stored sex defaults to "M".
                            If Cmn1.Rdr.Item(14).ToString.Trim.Length > 0 Then P_I_T.SEX = Cmn1.Rdr.Item(14).ToString Else P_I_T.SEX = "M"
                        End If
                        If Patient_Info.PATIENT_DOCTOR.Trim.Length = 0 Then P_I_T.PATIENT_DOCTOR = Cmn1.Rdr.Item(15).ToString

                        If Cmn1.Rdr.Item(16) Is DBNull.Value Then
                            P_I_T.INTAKE_TIMES = "-- Standard --".ToUpper
                        ElseIf Cmn1.Rdr.Item(16).ToString.Trim.Length > 0 Then
                            P_I_T.INTAKE_TIMES = Cmn1.Rdr.Item(16).ToString
                        End If

                        If Cmn1.Rdr.Item(17) Is DBNull.Value Then
                            P_I_T.CUSTOM_SET = "-- Standard --"
                        ElseIf Cmn1.Rdr.Item(17).ToString.Trim.Length > 0 Then
                            P_I_T.CUSTOM_SET = Cmn1.Rdr.Item(17).ToString
                        End If

                        If Patient_Info.BIRTHDATE.Trim.Length = 0 Then P_I_T.BIRTHDATE = Cmn1.Rdr.Item(18).ToString
                        P_I_T.SUSPEND = Cmn1.Rdr.Item(19).ToString
                        Try
                            If F_Line.LastName IsNot Nothing Then P_I_T.LAST_DISP_DATE = Cmn_NonSQL.REturn_Date(Cmn1.Rdr.Item(20))
                        Catch ex As Exception
                            P_I_T.LAST_DISP_DATE = Today.AddDays(30)
                        End Try
                        P_I_T.IDNO = CInt(Cmn1.Rdr.Item(21))
                        ' Configuration, and the doctor ID below, always come from the stored row
                        ' in this variant.
                        P_I_T.Config_Name = CStr(Cmn1.Rdr.Item(22))
                        P_I_T.Caller = CStr(Cmn1.Rdr.Item(23))
                        If Patient_Info.FileNo.Trim.Length = 0 Then P_I_T.FileNo = Cmn1.Rdr.Item(24).ToString
                        P_I_T.LOCKED = Cmn1.Rdr.Item(25).ToString
                        Try
                            P_I_T.LAST_TSTMP = Return_TimeStamp(Cmn1.Rdr, 26)
                        Catch ex As Exception
                            P_I_T.LAST_TSTMP = Format(Now(), "yyyy-MM-dd HH:mm:ss.ff")
                        End Try
                        If Patient_Info.AM_Rcv_Time.Trim.Length = 0 Then P_I_T.AM_Rcv_Time = Cmn1.Rdr.Item(27).ToString
                        If Patient_Info.PM_Rcv_Time.Trim.Length = 0 Then P_I_T.PM_Rcv_Time = Cmn1.Rdr.Item(28).ToString
                        If Patient_Info.SP_Rcv_Time.Trim.Length = 0 Then P_I_T.SP_Rcv_Time = Cmn1.Rdr.Item(29).ToString
                        If Patient_Info.HS_Rcv_Time.Trim.Length = 0 Then P_I_T.HS_Rcv_Time = Cmn1.Rdr.Item(30).ToString
                        Try
                            P_I_T.LAST_Import = Cmn_NonSQL.REturn_Date(Cmn1.Rdr.Item(31), #1/1/2013#)
                        Catch ex As Exception
                            P_I_T.LAST_Import = #1/1/2013#
                        End Try
                        P_I_T.PATIENT_DR_ID = CInt(Cmn1.Rdr.Item(32))
                        ' Compared upper-cased, so both "True" and "TRUE" set the flag.
                        P_I_T.Import_Freeze = (Cmn1.Rdr.Item(33).ToString.ToUpper = "TRUE")
                    Else
                        P_I_T.IDNO = -1
                    End If
                    Cmn1.Rdr.Close()
                End If
            Catch ex As Exception
                Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Cmn1.Cmd.CommandText, ex.Message)
            End Try
            Cmn1.Conn.Close()
        End If
        ' The holder is disposed on every path, including a failed connection.
        Cmn1.Dispose()
        P_I_T.Full_Adress = Cmn_NonSQL.Build_Full_Adress(P_I_T)
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, T1, "")
        Return P_I_T
    End Function
#End Region

End Class
