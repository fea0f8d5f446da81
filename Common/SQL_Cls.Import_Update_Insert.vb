Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Data.Odbc
Imports System.Data.SQLite


Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' Builds one UPDATE against MEDS for a single medication row, setting only the columns named
    ''' in RT, and runs it on the Manual_Interface_DataBase connection. Each Variance contributes
    ''' only its Prop name here; the new value is always read from Med_Info. The returned struct
    ''' reports Success, the number of rows touched and the IDNO that was updated.
    ''' </summary>
    Public Function DO_Import_Update(Med_Info As Non_SQL.Med_Info_Struc, RT As List(Of Variance)) As Non_SQL.Import_Return_Struc

        Dim Start_time As Date = Now

        Dim Conns As New SQL_Connectors(1)

        Dim ret_struc As New Non_SQL.Import_Return_Struc

        ' The SET list is built by appending "COLUMN = value," pairs, and the trailing comma is
        ' removed after the loop.
        Dim Sql8 As String = "UPDATE MEDS SET "

        ' Entries are processed in list order, so the SET clause lists columns in the same order
        ' as RT. A Prop repeated in RT adds its column again.
        For x As Integer = 0 To RT.Count - 1
            ' Trim and ToUpper make the match ignore case and padding, so " refills" and "REFILLS"
            ' hit the same branch. Some Props map to a column with a different name: REFILLS to
            ' REPEATABILITY, INTAKE_CODE to INTAKE_TIME, GENERIC to GENERIC_NAME and
            ' CAUTIONARY_STATEMENT to CAUTION. Text values are wrapped in single quotes with
            ' embedded quotes doubled, so O'Neil becomes 'O''Neil'.
            Select Case RT(x).Prop.Trim.ToUpper
                Case "RXNO"
                    Sql8 = Sql8 & "RXNO = '" & Med_Info.RXNO.ToString.Replace("'", "''") & "',"
                Case "ORIG_RX_DATE"
                    Sql8 = Sql8 & "ORIG_RX_DATE = '" & Format(Med_Info.Orig_Rx_Date, "yyyy-MM-dd") & "',"
                Case "NDC"
                    Sql8 = Sql8 & "NDC = '" & Med_Info.NDC.ToString.Replace("'", "''") & "',"
                Case "NAME"
                    Sql8 = Sql8 & "NAME = '" & Med_Info.NAME.ToString.Replace("'", "''") & "',"
                Case "DESCRIPTION"
                    Sql8 = Sql8 & "DESCRIPTION = '" & Med_Info.DESCRIPTION.ToString.Replace("'", "''") & "',"
                Case "MANUFACTURER"
                    Sql8 = Sql8 & "MANUFACTURER = '" & Med_Info.MANUFACTURER.ToString.Replace("'", "''") & "',"
                Case "PRESCRIBER"
                    Sql8 = Sql8 & "PRESCRIBER = '" & Med_Info.PRESCRIBER.ToString.Replace("'", "''") & "',"
                Case "REFILLS"
                    ' REFILLS, and PRESC_ID below, are written without quotes, so the column
                    ' receives a numeric literal such as "REPEATABILITY = 3,".
                    Sql8 = Sql8 & "REPEATABILITY = " & Med_Info.REFILLS.ToString.Replace("'", "''") & ","
                Case "INSTRUCTIONS"
                    Sql8 = Sql8 & "INSTRUCTIONS = '" & Med_Info.INSTRUCTIONS.ToString.Replace("'", "''") & "',"
                Case "INTAKE_CODE"
                    Sql8 = Sql8 & "INTAKE_TIME = '" & Med_Info.INTAKE_Code.ToString.Replace("'", "''") & "',"
                Case "DRUG_FORM"
                    Sql8 = Sql8 & "DRUG_FORM = '" & Med_Info.DRUG_FORM.ToString.Replace("'", "''") & "',"
                Case "SIDE_EFFECTS"
                    Sql8 = Sql8 & "SIDE_EFFECTS = '" & Med_Info.Side_Effects.ToString.Replace("'", "''") & "',"
                Case "PRN_QTY"
                    Sql8 = Sql8 & "PRN_QTY = '" & Med_Info.PRN_QTY.ToString.Replace("'", "''") & "',"
                Case "ON_HOLD"
                    Sql8 = Sql8 & "ON_HOLD = '" & Med_Info.ON_HOLD.ToString.Replace("'", "''") & "',"
                Case "PROFILE_ONLY"
                    Sql8 = Sql8 & "PROFILE_ONLY = '" & Med_Info.PROFILE_ONLY.ToString.Replace("'", "''") & "',"
                Case "MANUAL_INPUT"
                    Sql8 = Sql8 & "MANUAL_INPUT = '" & Med_Info.Manual_Input.ToString.Replace("'", "''") & "',"
                Case "HOLD_DATE"
                    ' The hold date is written only when ON_HOLD reads TRUE, in any letter case.
                    ' Otherwise the HOLD_DATE variance adds nothing to the statement.
                    If Med_Info.ON_HOLD.ToUpper = "TRUE" Then
                        Sql8 = Sql8 & "HOLD_DATE = '" & Format(Med_Info.HOLD_DATE, "yyyy-MM-dd") & "',"
                    End If
                Case "BRAND_NAME"
                    Sql8 = Sql8 & "BRAND_NAME = '" & Med_Info.BRAND_NAME.ToString.Replace("'", "''") & "',"
                Case "START_DATE"
                    Sql8 = Sql8 & "START_DATE = '" & Format(Med_Info.START_DATE, "yyyy-MM-dd") & "',"
                Case "END_DATE"
                    Sql8 = Sql8 & "END_DATE = '" & Format(Med_Info.END_DATE, "yyyy-MM-dd") & "',"
                Case "IMPRINT"
                    Sql8 = Sql8 & "IMPRINT = '" & Med_Info.IMPRINT.ToString.Replace("'", "''") & "',"
                Case "AM_RECEIVED"
                    Sql8 = Sql8 & "AM_RECEIVED = '" & Med_Info.AM_RECEIVED.ToString.Replace("'", "''") & "',"
                Case "PM_RECEIVED"
                    Sql8 = Sql8 & "PM_RECEIVED = '" & Med_Info.PM_RECEIVED.ToString.Replace("'", "''") & "',"
                Case "SP_RECEIVED"
                    Sql8 = Sql8 & "SP_RECEIVED = '" & Med_Info.SP_RECEIVED.ToString.Replace("'", "''") & "',"
                Case "HS_RECEIVED"
                    Sql8 = Sql8 & "HS_RECEIVED = '" & Med_Info.HS_RECEIVED.ToString.Replace("'", "''") & "',"
                Case "GENERIC"
                    Sql8 = Sql8 & "GENERIC_NAME = '" & Med_Info.GENERIC.ToString.Replace("'", "''") & "',"
                Case "MAIN_INDICATION"
                    Sql8 = Sql8 & "MAIN_INDICATION = '" & Med_Info.MAIN_INDICATION.ToString.Replace("'", "''") & "',"
                Case "RX_NOTE"
                    Sql8 = Sql8 & "RX_NOTE = '" & Med_Info.RX_NOTE.ToString.Replace("'", "''") & "',"
                Case "SPC_PROCESS"
                    Sql8 = Sql8 & "SPC_PROCESS = '" & Med_Info.SPC_PROCESS.ToString.Replace("'", "''") & "',"
                Case "AM_HOA"
                    Sql8 = Sql8 & "AM_HOA = '" & Med_Info.AM_HOA.ToString.Replace("'", "''") & "',"
                Case "PM_HOA"
                    Sql8 = Sql8 & "PM_HOA = '" & Med_Info.PM_HOA.ToString.Replace("'", "''") & "',"
                Case "SP_HOA"
                    Sql8 = Sql8 & "SP_HOA = '" & Med_Info.SP_HOA.ToString.Replace("'", "''") & "',"
                Case "HS_HOA"
                    Sql8 = Sql8 & "HS_HOA = '" & Med_Info.HS_HOA.ToString.Replace("'", "''") & "',"
                Case "CAUTIONARY_STATEMENT"
                    Sql8 = Sql8 & "CAUTION = '" & Med_Info.Cautionary_Statement.ToString.Replace("'", "''") & "',"
                Case "LNG_INSTR"
                    Sql8 = Sql8 & "LNG_INSTR = '" & Med_Info.Lng_Instr.ToString.Replace("'", "''") & "',"
                Case "PRESC_ID"
                    Sql8 = Sql8 & "PRESC_ID = " & Med_Info.Presc_ID.ToString.Replace("'", "''") & ","
                ' An unknown Prop is logged at level 4 and skipped instead of failing the whole
                ' update, and the remaining columns are still written.
                Case Else
                    Log_HL7_Debug("Error Creating Logs.  Field Not Captured : " & RT(x).Prop, 4)
            End Select
        Next

        ' Strips the comma left by the last appended pair. For example, RT holding NAME and
        ' REFILLS gives "UPDATE MEDS SET NAME = 'Aspirin',REPEATABILITY = 3,", which becomes
        ' "...REPEATABILITY = 3" before the WHERE clause is added.
        Sql8 = Sql8.TrimEnd(",")
        ' The row is identified by the patient IDNO together with the Med_No stored in PILL_NO.
        ' Both are numeric and unquoted.
        Sql8 = Sql8 & " WHERE IDNO = " & Med_Info.IDNO.ToString
        Sql8 = Sql8 & " AND PILL_NO = " & Med_Info.Med_No.ToString

        ret_struc.Warning_Msg = ""
        ret_struc.Success = True
        ret_struc.IDNOS = New List(Of Integer)
        ret_struc.Meds_Affected = 0

        ' When no column was appended, the text reads "UPDATE MEDS SET " followed directly by "
        ' WHERE ", leaving two spaces. This happens when RT is empty, when every Prop is unknown,
        ' or when the only Prop is HOLD_DATE and the medication is not on hold. That case returns
        ' before any connection is opened, with Success True and Meds_Affected 0.
        If Sql8.StartsWith("UPDATE MEDS SET  WHERE ") Then
            Conns.Dispose()
            Return ret_struc
        End If

        ' If the connection cannot be opened, the result is Success False with a fixed message. No
        ' SQL is run and IDNOS stays empty.
        If OpenConnection2(Conns.Conn, Manual_Interface_DataBase, True, False) = True Then
            Conns.Cmd = Conns.Conn.CreateCommand
            Conns.Cmd.CommandText = Sql8

            ' A database error is reported through Send_Error together with the failing SQL text.
            ' Its message is copied into Warning_Msg with Success False, and the exception does
            ' not reach the caller.
            Try
                ret_struc.Meds_Affected = Conns.Cmd.ExecuteNonQuery
                ' Meds_Affected is the row count from ExecuteNonQuery, so 0 means no MEDS row
                ' matched IDNO and PILL_NO even though Success stays True. The IDNO is recorded
                ' only after the statement ran without throwing.
                ret_struc.IDNOS.Add(Med_Info.IDNO)
            Catch ex As Exception
                Call Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Conns.Cmd.CommandText, ex.Message)
                ret_struc.Success = False
                ret_struc.Warning_Msg = ex.Message
            End Try
            ' The connection is closed on both the success path and the error path, before Conns
            ' is disposed.
            Conns.Conn.Close()
        Else
            ret_struc.Success = False
            ret_struc.Warning_Msg = "Unable to Open DB Connection"
        End If

        Conns.Dispose()
        Return ret_struc
    End Function
    ''' <summary>
    ''' Inserts one PATIENT row built from Patient_Info as a single literal INSERT statement. The
    ''' outcome is reported the same way as in DO_Import_Update, then the time elapsed since
    ''' Start_time is logged. Every string field is dereferenced by Replace, so each one must be
    ''' non-Nothing or the call throws before any connection is opened.
    ''' </summary>
    Public Function DO_Import_Insert(Patient_Info As Non_SQL.Patient_Info_Struc) As Non_SQL.Import_Return_Struc

        Dim Start_time As Date = Now

        Dim Conns As New SQL_Connectors(1)

        Dim ret_struc As New Non_SQL.Import_Return_Struc

        ' The column list and the value list below match by position: 36 columns are paired with
        ' 36 appended values. Adding or moving a column therefore means editing both lists in
        ' step.
        Dim Sql1 As String = "INSERT INTO PATIENT (FIRSTNAME, LASTNAME, PID, BIRTHDATE, IDNO, "
        Sql1 += " ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, BIRTHNAME, LOCATION, FACILITY_ID, LANGUAGE, COMMENT, DIAGNOSIS,"
        Sql1 += " OTHER_INFO, ALLERGIES, SEX, PATIENT_DOCTOR, LAST_DISP_DATE, INTAKE_TIMES, CUSTOM_SET, LOCKED, LAST_TSTMP, "
        Sql1 += " AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, SUSPEND, CALLER, CONFIG_NAME, LAST_IMPORT_DATE, PATIENT_DR_ID, IMPORT_FREEZE ) VALUES ("
        Sql1 = Sql1 & "'" & Patient_Info.FirstName.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.LastName.Replace("'", "''") & "',"
        ' The PID column is filled from FileNo.
        Sql1 = Sql1 & "'" & Patient_Info.FileNo.Replace("'", "''") & "',"
        ' BIRTHDATE is inserted as the string it already is, after quote doubling. No date
        ' formatting is applied here.
        Sql1 = Sql1 & "'" & Patient_Info.BIRTHDATE.Replace("'", "''") & "',"
        ' IDNO is a bare numeric literal, and so is PATIENT_DR_ID further down.
        Sql1 = Sql1 & Patient_Info.IDNO.ToString & ","
        Sql1 = Sql1 & "'" & Patient_Info.ADRESS1.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.ADRESS2.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.CITY.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.STATE.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.ZIP.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.PHONE.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.BIRTHNAME.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.LOCATION.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.FACILITY_ID.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.LANGUAGE.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.COMMENT.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.DIAGNOSIS.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.OTHER_INFO.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.ALLERGIES.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.SEX.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.PATIENT_DOCTOR.Replace("'", "''") & "',"
        ' LAST_DISP_DATE keeps only the date part. LAST_IMPORT_DATE below also carries hours,
        ' minutes and seconds.
        Sql1 = Sql1 & "'" & Format(Patient_Info.LAST_DISP_DATE, "yyyy-MM-dd") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.INTAKE_TIMES.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.CUSTOM_SET.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.LOCKED.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.LAST_TSTMP.Replace("'", "''") & "',"
        ' The four *_RECEIVED columns take the Rcv_Time fields for the AM, PM, SP and HS slots, in
        ' that order.
        Sql1 = Sql1 & "'" & Patient_Info.AM_Rcv_Time.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.PM_Rcv_Time.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.SP_Rcv_Time.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.HS_Rcv_Time.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.SUSPEND.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.Caller.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Patient_Info.Config_Name.Replace("'", "''") & "',"
        Sql1 = Sql1 & "'" & Format(Patient_Info.LAST_Import, "yyyy-MM-dd HH:mm:ss") & "',"
        Sql1 = Sql1 & Patient_Info.PATIENT_DR_ID.ToString & ","
        ' Import_Freeze is written as its ToString text inside quotes, and its closing parenthesis
        ' ends the VALUES list.
        Sql1 = Sql1 & "'" & Patient_Info.Import_Freeze.ToString & "')"

        ret_struc.Warning_Msg = ""
        ret_struc.Success = True
        ret_struc.IDNOS = New List(Of Integer)

        ' Connection handling, error reporting and the IDNOS entry follow the update path. IDNOS
        ' gets Patient_Info.IDNO only when the insert did not throw.
        If OpenConnection2(Conns.Conn, Manual_Interface_DataBase, True, False) = True Then
            Conns.Cmd = Conns.Conn.CreateCommand
            Conns.Cmd.CommandText = Sql1

            Try
                Conns.Cmd.ExecuteNonQuery()
                ret_struc.IDNOS.Add(Patient_Info.IDNO)
            Catch ex As Exception
                Call Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Conns.Cmd.CommandText, ex.Message)
                ret_struc.Success = False
                ret_struc.Warning_Msg = ex.Message
            End Try
            Conns.Conn.Close()
        Else
            ret_struc.Success = False
            ret_struc.Warning_Msg = "Unable to Open DB Connection"
        End If

        Conns.Dispose()

        ' Log_Debug receives the method name and the start time taken on entry, so the logged span
        ' covers statement building, the database call and disposal.
        Call Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Start_time, "")

        Return ret_struc
    End Function
    ''' <summary>
    ''' Appends one audit row to MEDS_EVENT. The row copies every medication field of Med_Info
    ''' together with the event code, three timestamps and the facility GUID. The new EVENT_ID is
    ''' derived from the current maximum inside one transaction on a single connection. Nothing is
    ''' returned, so a failed insert shows up only through Send_Error.
    ''' </summary>
    Public Sub Insert_Med_Event(Event_Code As String, Event_tmst As Date, Event_Start As Date, Event_End As Date, FAC_GUID As String, Med_Info As Non_SQL.Med_Info_Struc)

        Dim Time1 As Date = Now
        Dim Conns As New SQL_Connectors(1)
        Dim Sql5 As String
        ' This default is kept when the MAX query throws.
        Dim EVENT_ID As Integer = 1

        If OpenConnection2(Conns.Conn, Manual_Interface_DataBase, True, False) = True Then

            Conns.Cmd = Conns.Conn.CreateCommand
            ' The MAX lookup and the INSERT both run under this transaction. It is committed only
            ' after the insert succeeds.
            Conns.Transaction = Conns.Conn.BeginTransaction()
            Conns.Cmd.Transaction = Conns.Transaction

            ' COALESCE turns the NULL that MAX returns for an empty table into 1.
            Conns.Cmd.CommandText = "SELECT COALESCE(MAX(EVENT_ID), 1) FROM MEDS_EVENT"

            Try
                ' The next id is the current maximum plus one. An empty table yields 1 + 1 = 2,
                ' and a table whose highest EVENT_ID is 41 yields 42.
                EVENT_ID = CInt(Conns.Cmd.ExecuteScalar + 1)
            Catch ex As Exception
                ' If the lookup throws, numbering falls back to 1.
                EVENT_ID = 1
            End Try

            Sql5 = "INSERT INTO MEDS_EVENT (EVENT_ID, EVENT, EVENT_TMST, EVENT_START, EVENT_END, FAC_GUID, IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER,"
            Sql5 = Sql5 & "REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, DRUG_FORM, SIDE_EFFECTS, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, START_DATE, END_DATE, IMPRINT, "
            Sql5 = Sql5 & " AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, GENERIC_NAME, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, PROFILE_ONLY, "
            Sql5 = Sql5 & " MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, HS_HOA, ORIG_RX_DATE, CAUTION, PRESC_ID, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3) VALUES ("
            Sql5 = Sql5 & EVENT_ID.ToString & ","
            Sql5 = Sql5 & "'" & Event_Code.Replace("'", "''") & "',"
            ' The event timestamps keep hundredths of a second through "ff". The medication dates
            ' further down are written as dates only.
            Sql5 = Sql5 & "'" & Format(Event_tmst, "yyyy-MM-dd HH:mm:ss.ff") & "',"
            Sql5 = Sql5 & "'" & Format(Event_Start, "yyyy-MM-dd HH:mm:ss.ff") & "',"
            Sql5 = Sql5 & "'" & Format(Event_End, "yyyy-MM-dd HH:mm:ss.ff") & "',"
            Sql5 = Sql5 & "'" & FAC_GUID.Replace("'", "''") & "',"
            Sql5 = Sql5 & Med_Info.IDNO.ToString & ","
            Sql5 = Sql5 & Med_Info.Med_No.ToString & ","
            Sql5 = Sql5 & "'" & Med_Info.RXNO.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.NDC.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.NAME.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.DESCRIPTION.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.MANUFACTURER.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.PRESCRIBER.Replace("'", "''") & "',"
            ' REFILLS goes into REPEATABILITY as an unquoted number, the same mapping
            ' DO_Import_Update uses.
            Sql5 = Sql5 & Med_Info.REFILLS.ToString & ","
            Sql5 = Sql5 & "'" & Med_Info.INSTRUCTIONS.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.INTAKE_Code.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.DRUG_FORM.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.Side_Effects.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.PRN_QTY.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.ON_HOLD.Replace("'", "''") & "',"
            ' Unlike the update, this always writes HOLD_DATE, whatever ON_HOLD holds.
            Sql5 = Sql5 & "'" & Format(Med_Info.HOLD_DATE, "yyyy-MM-dd") & "',"
            Sql5 = Sql5 & "'" & Med_Info.BRAND_NAME.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Format(Med_Info.START_DATE, "yyyy-MM-dd") & "',"
            Sql5 = Sql5 & "'" & Format(Med_Info.END_DATE, "yyyy-MM-dd") & "',"
            Sql5 = Sql5 & "'" & Med_Info.IMPRINT.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.AM_RECEIVED.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.PM_RECEIVED.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.SP_RECEIVED.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.HS_RECEIVED.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.GENERIC.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.MAIN_INDICATION.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.RX_NOTE.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.SPC_PROCESS.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.PROFILE_ONLY.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.Manual_Input.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.AM_HOA.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.PM_HOA.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.SP_HOA.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.HS_HOA.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Format(Med_Info.Orig_Rx_Date, "yyyy-MM-dd") & "',"
            Sql5 = Sql5 & "'" & Med_Info.Cautionary_Statement.Replace("'", "''") & "',"
            Sql5 = Sql5 & Med_Info.Presc_ID.ToString & ","
            Sql5 = Sql5 & "'" & Med_Info.Lng_Instr.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.Custom1.Replace("'", "''") & "',"
            Sql5 = Sql5 & "'" & Med_Info.Custom2.Replace("'", "''") & "',"
            ' The 47 columns and 47 values match by position. The three Custom fields fill CUSTOM1
            ' to CUSTOM3 and close the list.
            Sql5 = Sql5 & "'" & Med_Info.Custom3.Replace("'", "''") & "')"

            Conns.Cmd.CommandText = Sql5

            ' If ExecuteNonQuery throws, Commit is skipped and the error is sent to Send_Error
            ' together with the SQL text.
            Try
                Conns.Cmd.ExecuteNonQuery()
                ' Commit runs only after the insert returned, so the id lookup and the new row are
                ' committed together.
                Conns.Transaction.Commit()
            Catch ex As Exception
                Call Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Conns.Cmd.CommandText, ex.Message)
            End Try

            ' The close happens only inside the opened branch. When OpenConnection2 returns False,
            ' the method goes straight to disposal and logging.
            Conns.Conn.Close()

        End If

        ' Disposal and the debug timing log run whether or not the connection opened.
        Conns.Dispose()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, Time1, "")
    End Sub


End Class
