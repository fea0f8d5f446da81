' Reads and writes MySQL rows for SQL_Cls. It covers agreement free time in the EULA and BAA
' tables, config elements, patient and medication rows, and the header row of the manual change
' log. Every database method follows the same sequence: build an SQL_Connectors, open a connection
' with OpenConnection2 against one named database, run its commands, close the reader and then the
' connection, dispose the connectors, and pass the start time to Log_Debug. If OpenConnection2
' returns False, no query runs and the method returns its starting value: True, a reset struct, a
' cleared list, or -1. Statement failures mostly go to Send_Error; a failure while converting
' medication rows in Read_Current_Meds is rethrown after cleanup.
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports Common.SharedModule
Imports Common.MySQL_Common
Imports Common.SQLite
Imports System.Reflection
Imports Common.Non_SQL
Imports Common.Admin_Util
Imports Common.SQL_Util
Imports System.Windows.Forms
Imports Common.UDT_Ind_Src_Escl
Imports Common.UDT_Tx_End_Compl
Imports Common.Custom

Partial Public Class SQL_Cls
    Implements IDisposable

    ''' <summary>
    ''' For each flag that is set, fetches the current agreement version with Get_Agreement_Version
    ''' and then sets FREE_TIME to Delta for that version. It inserts a new row when none exists and
    ''' updates the existing rows otherwise. The result turns False only when an INSERT or UPDATE
    ''' throws. A connection that does not open leaves the starting value of True. The COUNT query
    ''' sits outside any Try, so an exception there reaches the caller.
    ''' </summary>
    Public Function Set_Agreement_Free_Time(ByVal Delta As Integer, ByVal EULA As Boolean, ByVal BAA As Boolean) As Boolean
        Dim Start As Date = Now()
        Dim MySQL_Connectors As New SQL_Connectors(1)
        Dim Success As Boolean = True
        Dim Version As String = ""
        ' Agreement rows live in Stats_DataBase, unlike the patient and log data read further
        ' down.
        If OpenConnection2(MySQL_Connectors.Conn, Stats_DataBase, True, False) Then
            MySQL_Connectors.Cmd = MySQL_Connectors.Conn.CreateCommand
            If EULA Then
                Version = Get_Agreement_Version("EULA", "V", "", "")
                MySQL_Connectors.Cmd.Parameters.Clear()
                MySQL_Connectors.Cmd.Parameters.AddWithValue("@VERSION", Version)
                MySQL_Connectors.Cmd.CommandText = "Select COUNT(*) FROM EULA WHERE VERSION = @VERSION"
                ' The count chooses the statement. For example, 0 rows for the current EULA
                ' version gives an INSERT with ACCEPTED 'N', empty ACCEP_BY and ACCEP_WSNAME,
                ' ACCEP_TIME set to now in Std_Date_Tmst format, and FREE_TIME equal to Delta. A
                ' count of 1 or more gives an UPDATE of FREE_TIME on every row of that version,
                ' leaving the acceptance fields as they are.
                If CInt(MySQL_Connectors.Cmd.ExecuteScalar) = 0 Then
                    MySQL_Connectors.Cmd.CommandText = "INSERT INTO EULA (ACCEPTED, ACCEP_BY, ACCEP_TIME, ACCEP_WSNAME, FREE_TIME, VERSION) "
                    MySQL_Connectors.Cmd.CommandText &= " VALUES ('N','','" & Format(Now(), Std_Date_Tmst) & "',''," & Delta.ToString & ",@VERSION)"
                Else
                    MySQL_Connectors.Cmd.CommandText = "UPDATE EULA SET FREE_TIME = " & Delta.ToString
                    MySQL_Connectors.Cmd.CommandText &= " WHERE VERSION = @VERSION"
                End If
                ' A failure here sets Success to False but does not stop the BAA block below from
                ' running.
                Try
                    MySQL_Connectors.Cmd.ExecuteNonQuery()
                Catch Ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod.Name, MySQL_Connectors.Cmd.CommandText, Ex.Message)
                    Success = False
                End Try
            End If
            If BAA Then
                Version = Get_Agreement_Version("BAA", "V", "", "")
                ' The command object is shared with the EULA block, so the old @VERSION parameter
                ' must be cleared first; otherwise a second parameter with the same name would be
                ' added.
                MySQL_Connectors.Cmd.Parameters.Clear()
                MySQL_Connectors.Cmd.Parameters.AddWithValue("@VERSION", Version)
                MySQL_Connectors.Cmd.CommandText = "Select COUNT(*) FROM BAA WHERE VERSION = @VERSION"
                If CInt(MySQL_Connectors.Cmd.ExecuteScalar) = 0 Then
                    MySQL_Connectors.Cmd.CommandText = "INSERT INTO BAA (ACCEPTED, ACCEP_BY, ACCEP_TIME, ACCEP_WSNAME, FREE_TIME, VERSION) "
                    MySQL_Connectors.Cmd.CommandText &= " VALUES ('N','','" & Format(Now(), Std_Date_Tmst) & "',''," & Delta.ToString & ",@VERSION)"
                Else
                    MySQL_Connectors.Cmd.CommandText = "UPDATE BAA SET FREE_TIME = " & Delta.ToString
                    MySQL_Connectors.Cmd.CommandText &= " WHERE VERSION = @VERSION"
                End If
                Try
                    MySQL_Connectors.Cmd.ExecuteNonQuery()
                Catch Ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod.Name, MySQL_Connectors.Cmd.CommandText, Ex.Message)
                    Success = False
                End Try
            End If
            ' The connection is closed only inside the opened branch; Dispose below runs in both
            ' cases.
            MySQL_Connectors.Conn.Close()
        End If
        MySQL_Connectors.Dispose()
        Log_Debug(MethodBase.GetCurrentMethod.Name, Start, "")
        Return Success
    End Function

    ''' <summary>
    ''' Stores the current local time as a 14-digit stamp ordered year, month, day, hour, minute,
    ''' second, so that stamps compare correctly as plain strings.
    ''' </summary>
    Public Sub Save_Version_Check()
        Save_Local_Config_Element("VERSION CHECK", Format(Now(), "yyyyMMddHHmmss"), 0, "Y")
    End Sub

    Public Sub Generate_Pharm_ID() ' call only after checking that  there is currently no ID
        ' A Guid's default text is 32 hex digits in hyphen-joined groups, so stripping the hyphens
        ' leaves a 32-character value to store as PHARM_ID.
        Save_Common_Config_Element("PHARM_ID", Guid.NewGuid.ToString.Replace("-", "").Replace(" ", ""), 0, "Y")
    End Sub

    Public Sub Save_Support_Userids(ByVal Userids As String)
        ' The string is stored exactly as passed; any list structure inside it is up to the
        ' caller.
        Save_Common_Config_Element("SUPPORT USERIDS", Userids, 0, "Y")
    End Sub

    ''' <summary>
    ''' Reads the PATIENT row for IDNO from Manual_Interface_DataBase. The result starts from
    ''' Cmn_NonSQL.Reset_PAtient_Info, so a missing row or an unopened connection returns those
    ''' reset values. The Item indexes below are positions in this SELECT list; a new column has to
    ''' be appended at the end, or every later index renumbered.
    ''' </summary>
    Public Function Read_Current_Patient_Info(ByVal IDNO As Integer) As Patient_Info_Struc
        Dim Start As Date = Now()
        Dim MySQL_Connectors As New SQL_Connectors(1)
        Dim Patient_Info As Patient_Info_Struc = Cmn_NonSQL.Reset_PAtient_Info

        If OpenConnection2(MySQL_Connectors.Conn, Manual_Interface_DataBase, True, False) Then
            MySQL_Connectors.Cmd = MySQL_Connectors.Conn.CreateCommand
            MySQL_Connectors.Cmd.Connection = MySQL_Connectors.Conn
            MySQL_Connectors.Cmd.CommandText = " SELECT BIRTHNAME, ADRESS1, ADRESS2, CITY, STATE, ZIP, PHONE, LOCATION, FACILITY_ID, LANGUAGE, COMMENT, "
            MySQL_Connectors.Cmd.CommandText &= " DIAGNOSIS, ALLERGIES, OTHER_INFO, SEX, PATIENT_DOCTOR, INTAKE_TIMES, CUSTOM_SET, BIRTHDATE, SUSPEND, LAST_DISP_DATE, "
            MySQL_Connectors.Cmd.CommandText &= " IDNO, CONFIG_NAME, CALLER, LASTNAME, FIRSTNAME, PID, LAST_TSTMP, LAST_IMPORT_DATE, PATIENT_DR_ID, FAC_MI, IMPORT_FREEZE,  "
            MySQL_Connectors.Cmd.CommandText &= " AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, LOCKED  "
            MySQL_Connectors.Cmd.CommandText &= " FROM PATIENT WHERE IDNO = " & IDNO.ToString
            MySQL_Connectors.Rdr = MySQL_Connectors.Cmd.ExecuteReader()
            ' Only the first matching row is read; any further rows with the same IDNO are
            ' ignored.
            If MySQL_Connectors.Rdr.Read Then
                Patient_Info.BIRTHNAME = MySQL_Connectors.Rdr.Item(0).ToString
                Patient_Info.ADRESS1 = MySQL_Connectors.Rdr.Item(1).ToString
                Patient_Info.ADRESS2 = MySQL_Connectors.Rdr.Item(2).ToString
                Patient_Info.CITY = MySQL_Connectors.Rdr.Item(3).ToString
                Patient_Info.STATE = MySQL_Connectors.Rdr.Item(4).ToString
                Patient_Info.ZIP = MySQL_Connectors.Rdr.Item(5).ToString
                Patient_Info.PHONE = MySQL_Connectors.Rdr.Item(6).ToString
                Patient_Info.LOCATION = MySQL_Connectors.Rdr.Item(7).ToString
                Patient_Info.FACILITY_ID = MySQL_Connectors.Rdr.Item(8).ToString
                Patient_Info.LANGUAGE = MySQL_Connectors.Rdr.Item(9).ToString
                Patient_Info.COMMENT = MySQL_Connectors.Rdr.Item(10).ToString
                Patient_Info.DIAGNOSIS = MySQL_Connectors.Rdr.Item(11).ToString
                Patient_Info.ALLERGIES = MySQL_Connectors.Rdr.Item(12).ToString
                Patient_Info.OTHER_INFO = MySQL_Connectors.Rdr.Item(13).ToString
                Patient_Info.SEX = MySQL_Connectors.Rdr.Item(14).ToString
                Patient_Info.PATIENT_DOCTOR = MySQL_Connectors.Rdr.Item(15).ToString
                Patient_Info.INTAKE_TIMES = MySQL_Connectors.Rdr.Item(16).ToString
                Patient_Info.CUSTOM_SET = MySQL_Connectors.Rdr.Item(17).ToString

                ' The birth date goes through REturn_Date with 12/31/2099 as its second argument
                ' and is then stored as text in yyyy-MM-dd form; for example, a result of
                ' 12/31/2099 is stored as "2099-12-31".
                Patient_Info.BIRTHDATE = Format(Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(18).ToString, #12/31/2099#), "yyyy-MM-dd")

                Patient_Info.SUSPEND = MySQL_Connectors.Rdr.Item(19).ToString
                ' LAST_DISP_DATE keeps the Date value itself rather than formatted text.
                Patient_Info.LAST_DISP_DATE = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(20).ToString, #12/31/2099#)
                ' CInt on the raw value needs IDNO to be non-NULL, because converting DBNull
                ' throws.
                Patient_Info.IDNO = CInt(MySQL_Connectors.Rdr.Item(21))
                ' A NULL configuration name is shown as "-- Standard --"; any non-NULL text, even
                ' empty, is kept as stored.
                If TypeOf (MySQL_Connectors.Rdr.Item(22)) Is System.DBNull Then
                    Patient_Info.Config_Name = "-- Standard --"
                Else
                    Patient_Info.Config_Name = MySQL_Connectors.Rdr.Item(22).ToString
                End If
                ' If reading column 23 throws, Caller is set to an empty string instead of
                ' aborting the whole read.
                Try
                    Patient_Info.Caller = MySQL_Connectors.Rdr.Item(23).ToString
                Catch ex As Exception
                    Patient_Info.Caller = ""
                End Try

                Patient_Info.LastName = MySQL_Connectors.Rdr.Item(24).ToString
                Patient_Info.FirstName = MySQL_Connectors.Rdr.Item(25).ToString
                Patient_Info.FileNo = MySQL_Connectors.Rdr.Item(26).ToString
                ' Return_TimeStamp is handed the reader and the column index rather than the
                ' column text, unlike the date fields around it.
                Patient_Info.LAST_TSTMP = Return_TimeStamp(MySQL_Connectors.Rdr, 27)
                ' LAST_IMPORT_DATE passes 1/1/2013 to REturn_Date, where the other date fields in
                ' this method pass 12/31/2099.
                Patient_Info.LAST_Import = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(28).ToString, #1/1/2013#)
                ' PATIENT_DR_ID is converted straight from the column, so a NULL there throws out
                ' of this method.
                Patient_Info.PATIENT_DR_ID = CInt(MySQL_Connectors.Rdr.Item(29))
                Patient_Info.FAC_MI = MySQL_Connectors.Rdr.Item(30).ToString
                ' The flag is True only when the column text equals "True", the text of Boolean
                ' True; stored text such as "1" or "Y" gives False.
                Patient_Info.Import_Freeze = (MySQL_Connectors.Rdr.Item(31).ToString = True.ToString)
                Patient_Info.AM_Rcv_Time = MySQL_Connectors.Rdr.Item(32).ToString
                Patient_Info.PM_Rcv_Time = MySQL_Connectors.Rdr.Item(33).ToString
                Patient_Info.SP_Rcv_Time = MySQL_Connectors.Rdr.Item(34).ToString
                Patient_Info.HS_Rcv_Time = MySQL_Connectors.Rdr.Item(35).ToString
                Patient_Info.LOCKED = MySQL_Connectors.Rdr.Item(36).ToString
                ' Must stay after the address fields above are filled, because Build_Full_Adress
                ' works from the struct as it stands at this point.
                Patient_Info.Full_Adress = Cmn_NonSQL.Build_Full_Adress(Patient_Info)
            End If
            ' The reader is closed before the connection that it reads from.
            MySQL_Connectors.Rdr.Close()
            MySQL_Connectors.Conn.Close()
        End If
        MySQL_Connectors.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod.Name, Start, "")
        Return Patient_Info

    End Function

    ''' <summary>
    ''' Fills the caller's list with one Med_Info_Struc per MEDS row for the patient ID, in the
    ''' order the reader returns them. The list is cleared first, so an unopened connection or a
    ''' failed query leaves it empty.
    ''' </summary>
    Public Sub Read_Current_Meds(ByVal ID As Integer, ByRef Old_Meds_Info As List(Of Med_Info_Struc))
        Dim Start As Date = Now()
        Dim MySQL_Connectors As New SQL_Connectors(1)
        Dim Med_Info As Med_Info_Struc = Cmn_NonSQL.Reset_Med_Info
        Old_Meds_Info.Clear()
        If OpenConnection2(MySQL_Connectors.Conn, Manual_Interface_DataBase, True, False) Then
            MySQL_Connectors.Cmd = MySQL_Connectors.Conn.CreateCommand
            MySQL_Connectors.Cmd.CommandText = "SELECT IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, "
            MySQL_Connectors.Cmd.CommandText &= " DRUG_FORM, Side_Effects, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, IMPRINT, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, "
            MySQL_Connectors.Cmd.CommandText &= " START_DATE, END_DATE, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, GENERIC_NAME, PROFILE_ONLY, MANUAL_INPUT, AM_HOA, PM_HOA, SP_HOA, HS_HOA, "
            MySQL_Connectors.Cmd.CommandText &= " ORIG_RX_DATE, CAUTION, PRESC_ID, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3 FROM MEDS "
            MySQL_Connectors.Cmd.CommandText &= "WHERE IDNO = " & ID.ToString
            ' If ExecuteReader throws, the error goes to Send_Error and control jumps to
            ' Fast_Read, leaving the list empty.
            Try
                MySQL_Connectors.Rdr = MySQL_Connectors.Cmd.ExecuteReader()
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod.Name, MySQL_Connectors.Cmd.CommandText, ex.Message)
                Med_Info.Med_No = -1
                GoTo Fast_Read
            End Try
            ' Many columns below go through CStr without a NULL check, and CStr of DBNull throws.
            ' Any such failure closes the reader, disposes the connectors and rethrows. The
            ' caller's list then holds only the rows added before the failing one, and Log_Debug
            ' is not called.
            Try
            While MySQL_Connectors.Rdr.Read
                Med_Info.IDNO = CInt(MySQL_Connectors.Rdr.Item(0))
                Med_Info.Med_No = CInt(MySQL_Connectors.Rdr.Item(1))
                Med_Info.RXNO = CStr(MySQL_Connectors.Rdr.Item(2))
                Med_Info.NDC = CStr(MySQL_Connectors.Rdr.Item(3))
                Med_Info.NAME = CStr(MySQL_Connectors.Rdr.Item(4))
                Med_Info.DESCRIPTION = CStr(MySQL_Connectors.Rdr.Item(5))
                Med_Info.MANUFACTURER = CStr(MySQL_Connectors.Rdr.Item(6))
                Med_Info.PRESCRIBER = CStr(MySQL_Connectors.Rdr.Item(7))
                ' REPEATABILITY becomes REFILLS: text "3" gives 3, while empty or non-numeric text
                ' makes CInt throw and gives 0.
                Try
                    Med_Info.REFILLS = CInt(MySQL_Connectors.Rdr.Item(8).ToString)
                Catch ex As Exception
                    Med_Info.REFILLS = 0
                End Try
                Med_Info.INSTRUCTIONS = CStr(MySQL_Connectors.Rdr.Item(9))
                Med_Info.INTAKE_Code = CStr(MySQL_Connectors.Rdr.Item(10))
                Med_Info.DRUG_FORM = CStr(MySQL_Connectors.Rdr.Item(11))
                ' NULL in these two columns makes CStr throw, so Side_Effects falls back to "" and
                ' PRN_QTY to "0".
                Try
                    Med_Info.Side_Effects = CStr(MySQL_Connectors.Rdr.Item(12))
                Catch ex As Exception
                    Med_Info.Side_Effects = ""
                End Try
                Try
                    Med_Info.PRN_QTY = CStr(MySQL_Connectors.Rdr.Item(13))
                Catch ex As Exception
                    Med_Info.PRN_QTY = "0"
                End Try
                Med_Info.ON_HOLD = CStr(MySQL_Connectors.Rdr.Item(14))
                ' The hold, start and end dates pass the raw column value to the one-argument
                ' REturn_Date, whereas Read_Current_Med passes the text together with 12/31/2099.
                Med_Info.HOLD_DATE = CDate(Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(15)))
                Med_Info.BRAND_NAME = MySQL_Connectors.Rdr.Item(16).ToString
                Med_Info.IMPRINT = CStr(MySQL_Connectors.Rdr.Item(17))
                Med_Info.AM_RECEIVED = CStr(MySQL_Connectors.Rdr.Item(18))
                Med_Info.PM_RECEIVED = CStr(MySQL_Connectors.Rdr.Item(19))
                Med_Info.SP_RECEIVED = CStr(MySQL_Connectors.Rdr.Item(20))
                Med_Info.HS_RECEIVED = CStr(MySQL_Connectors.Rdr.Item(21))
                Med_Info.START_DATE = CDate(Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(22)))
                Med_Info.END_DATE = CDate(Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(23)))
                ' NULL defaults are applied column by column: MAIN_INDICATION and RX_NOTE become
                ' "", SPC_PROCESS becomes "STD", GENERIC becomes "", and PROFILE_ONLY and
                ' Manual_Input become "N".
                If TypeOf (MySQL_Connectors.Rdr.Item(24)) Is System.DBNull Then
                    Med_Info.MAIN_INDICATION = ""
                Else
                    Med_Info.MAIN_INDICATION = CStr(MySQL_Connectors.Rdr.Item(24))
                End If
                If TypeOf (MySQL_Connectors.Rdr.Item(25)) Is System.DBNull Then
                    Med_Info.RX_NOTE = ""
                Else
                    Med_Info.RX_NOTE = CStr(MySQL_Connectors.Rdr.Item(25))
                End If
                If TypeOf (MySQL_Connectors.Rdr.Item(26)) Is System.DBNull Then
                    Med_Info.SPC_PROCESS = "STD"
                Else
                    Med_Info.SPC_PROCESS = CStr(MySQL_Connectors.Rdr.Item(26))
                End If
                If TypeOf (MySQL_Connectors.Rdr.Item(27)) Is System.DBNull Then
                    Med_Info.GENERIC = ""
                Else
                    Med_Info.GENERIC = MySQL_Connectors.Rdr.Item(27).ToString
                End If
                If TypeOf (MySQL_Connectors.Rdr.Item(28)) Is System.DBNull Then
                    Med_Info.PROFILE_ONLY = "N"
                Else
                    Med_Info.PROFILE_ONLY = MySQL_Connectors.Rdr.Item(28).ToString
                End If
                If TypeOf (MySQL_Connectors.Rdr.Item(29)) Is System.DBNull Then
                    Med_Info.Manual_Input = "N"
                Else
                    Med_Info.Manual_Input = MySQL_Connectors.Rdr.Item(29).ToString
                End If
                Med_Info.AM_HOA = MySQL_Connectors.Rdr.Item(30).ToString
                Med_Info.PM_HOA = MySQL_Connectors.Rdr.Item(31).ToString
                Med_Info.SP_HOA = MySQL_Connectors.Rdr.Item(32).ToString
                Med_Info.HS_HOA = MySQL_Connectors.Rdr.Item(33).ToString
                Med_Info.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(34).ToString, #12/31/2099#)
                Med_Info.Cautionary_Statement = MySQL_Connectors.Rdr.Item(35).ToString
                ' PRESC_ID is converted straight from the column, so a NULL there triggers the
                ' rethrow path above.
                Med_Info.Presc_ID = CInt(MySQL_Connectors.Rdr.Item(36))
                Med_Info.Lng_Instr = MySQL_Connectors.Rdr.Item(37).ToString
                Med_Info.Custom1 = MySQL_Connectors.Rdr.Item(38).ToString
                Med_Info.Custom2 = MySQL_Connectors.Rdr.Item(39).ToString
                Med_Info.Custom3 = MySQL_Connectors.Rdr.Item(40).ToString
                Old_Meds_Info.Add(Med_Info)
            End While
            Catch ex As Exception
                MySQL_Connectors.Rdr.Close()
                ' Disposing here matters because the Throw skips the Dispose further down.
                MySQL_Connectors.Dispose()
                Throw
            End Try
' Reached after the loop ends normally or by the jump from a failed ExecuteReader; the Nothing
' check keeps the close from running on a reader that was never assigned.
Fast_Read:
            If MySQL_Connectors.Rdr IsNot Nothing Then MySQL_Connectors.Rdr.Close()
            MySQL_Connectors.Conn.Close()
        End If
        MySQL_Connectors.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod.Name, Start, "")
    End Sub

    ''' <summary>
    ''' Reads the one MEDS row identified by patient ID and PILL_NO and returns it. If no row
    ''' matches, the reset struct comes back unchanged. If the query throws, the reset struct comes
    ''' back with Med_No set to -1.
    ''' </summary>
    Public Function Read_Current_Med(ByVal ID As Integer, ByVal Med_No As Integer) As Med_Info_Struc
        Dim Start As Date = Now()
        Dim MySQL_Connectors As New SQL_Connectors(1)
        Dim Med_Info As Med_Info_Struc = Cmn_NonSQL.Reset_Med_Info
        If OpenConnection2(MySQL_Connectors.Conn, Manual_Interface_DataBase, True, False) Then
            MySQL_Connectors.Cmd = MySQL_Connectors.Conn.CreateCommand
            MySQL_Connectors.Cmd.CommandText = "SELECT IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, MANUFACTURER, PRESCRIBER, REPEATABILITY, INSTRUCTIONS, INTAKE_TIME, "
            MySQL_Connectors.Cmd.CommandText &= " DRUG_FORM, Side_Effects, PRN_QTY, ON_HOLD, HOLD_DATE, BRAND_NAME, IMPRINT, AM_RECEIVED, PM_RECEIVED, SP_RECEIVED, HS_RECEIVED, "
            MySQL_Connectors.Cmd.CommandText &= " START_DATE, END_DATE, MAIN_INDICATION, RX_NOTE, SPC_PROCESS, GENERIC_NAME, PROFILE_ONLY, MANUAL_INPUT,AM_HOA, PM_HOA, SP_HOA, HS_HOA, "
            MySQL_Connectors.Cmd.CommandText &= " ORIG_RX_DATE, CAUTION, PRESC_ID, LNG_INSTR, CUSTOM1, CUSTOM2, CUSTOM3 FROM MEDS "
            MySQL_Connectors.Cmd.CommandText &= " WHERE IDNO = " & ID.ToString & " AND PILL_NO = " & Med_No.ToString
            Try
                MySQL_Connectors.Rdr = MySQL_Connectors.Cmd.ExecuteReader()
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod.Name, MySQL_Connectors.Cmd.CommandText, ex.Message)
                Med_Info.Med_No = -1
                GoTo Fast_Read
            End Try

            ' A While is used rather than an If, so if several rows match, the values of the last
            ' row read are returned.
            While MySQL_Connectors.Rdr.Read
                ' Columns here are read through ToString, so NULLs become "" and the defaults used
                ' by Read_Current_Meds ("STD", "N") are not applied. CInt on the text still
                ' requires IDNO, PILL_NO and PRESC_ID to hold numbers.
                Med_Info.IDNO = CInt(MySQL_Connectors.Rdr.Item(0).ToString)
                Med_Info.Med_No = CInt(MySQL_Connectors.Rdr.Item(1).ToString)
                Med_Info.RXNO = MySQL_Connectors.Rdr.Item(2).ToString
                Med_Info.NDC = MySQL_Connectors.Rdr.Item(3).ToString
                Med_Info.NAME = MySQL_Connectors.Rdr.Item(4).ToString
                Med_Info.DESCRIPTION = MySQL_Connectors.Rdr.Item(5).ToString
                Med_Info.MANUFACTURER = MySQL_Connectors.Rdr.Item(6).ToString
                Med_Info.PRESCRIBER = MySQL_Connectors.Rdr.Item(7).ToString
                Try
                    Med_Info.REFILLS = CInt(MySQL_Connectors.Rdr.Item(8).ToString)
                Catch ex As Exception
                    Med_Info.REFILLS = 0
                End Try
                Med_Info.INSTRUCTIONS = MySQL_Connectors.Rdr.Item(9).ToString
                Med_Info.INTAKE_Code = MySQL_Connectors.Rdr.Item(10).ToString
                Med_Info.DRUG_FORM = MySQL_Connectors.Rdr.Item(11).ToString
                Med_Info.Side_Effects = MySQL_Connectors.Rdr.Item(12).ToString
                Med_Info.PRN_QTY = MySQL_Connectors.Rdr.Item(13).ToString
                Med_Info.ON_HOLD = MySQL_Connectors.Rdr.Item(14).ToString
                ' Every date field in this method passes the column text to REturn_Date with
                ' 12/31/2099 as the second argument.
                Med_Info.HOLD_DATE = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(15).ToString, #12/31/2099#)
                Med_Info.BRAND_NAME = MySQL_Connectors.Rdr.Item(16).ToString
                Med_Info.IMPRINT = MySQL_Connectors.Rdr.Item(17).ToString
                Med_Info.AM_RECEIVED = MySQL_Connectors.Rdr.Item(18).ToString
                Med_Info.PM_RECEIVED = MySQL_Connectors.Rdr.Item(19).ToString
                Med_Info.SP_RECEIVED = MySQL_Connectors.Rdr.Item(20).ToString
                Med_Info.HS_RECEIVED = MySQL_Connectors.Rdr.Item(21).ToString
                Med_Info.START_DATE = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(22).ToString, #12/31/2099#)
                Med_Info.END_DATE = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(23).ToString, #12/31/2099#)
                Med_Info.MAIN_INDICATION = MySQL_Connectors.Rdr.Item(24).ToString
                Med_Info.RX_NOTE = MySQL_Connectors.Rdr.Item(25).ToString
                Med_Info.SPC_PROCESS = MySQL_Connectors.Rdr.Item(26).ToString
                Med_Info.GENERIC = MySQL_Connectors.Rdr.Item(27).ToString
                Med_Info.PROFILE_ONLY = MySQL_Connectors.Rdr.Item(28).ToString
                Med_Info.Manual_Input = MySQL_Connectors.Rdr.Item(29).ToString
                Med_Info.AM_HOA = MySQL_Connectors.Rdr.Item(30).ToString
                Med_Info.PM_HOA = MySQL_Connectors.Rdr.Item(31).ToString
                Med_Info.SP_HOA = MySQL_Connectors.Rdr.Item(32).ToString
                Med_Info.HS_HOA = MySQL_Connectors.Rdr.Item(33).ToString
                Med_Info.Orig_Rx_Date = Cmn_NonSQL.REturn_Date(MySQL_Connectors.Rdr.Item(34).ToString, #12/31/2099#)
                Med_Info.Cautionary_Statement = MySQL_Connectors.Rdr.Item(35).ToString
                Med_Info.Presc_ID = CInt(MySQL_Connectors.Rdr.Item(36).ToString)
                Med_Info.Lng_Instr = MySQL_Connectors.Rdr.Item(37).ToString
                Med_Info.Custom1 = MySQL_Connectors.Rdr.Item(38).ToString
                Med_Info.Custom2 = MySQL_Connectors.Rdr.Item(39).ToString
                Med_Info.Custom3 = MySQL_Connectors.Rdr.Item(40).ToString
            End While
' Reached after the loop or by the jump from a failed ExecuteReader; the reader is closed only if
' one was assigned.
Fast_Read:
            If MySQL_Connectors.Rdr IsNot Nothing Then MySQL_Connectors.Rdr.Close()
            MySQL_Connectors.Conn.Close()
        End If
        MySQL_Connectors.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod.Name, Start, "")

        Return Med_Info

    End Function

    ''' <summary>
    ''' Writes a header row to MANUAL_LOG in History_DataBase and returns its CHANGE_ID. It returns
    ''' -1 when logging is off, when the connection does not open, or when the INSERT fails. Logging
    ''' runs when Apply_Log is True or when Run_In_LTC_Mode is set, so LTC mode logs even if the
    ''' caller passes False.
    ''' </summary>
    Public Function Insert_Log(ByVal IDNO As Integer, ByVal Patient As String, ByVal User As String, ByVal Apply_Log As Boolean, ByVal Source As String) As Integer
        Dim Start As Date = Now()
        Dim ID As Integer = -1
        If Apply_Log Or Run_In_LTC_Mode Then
            Dim MySQL_Connectors As New SQL_Connectors(1)
            If OpenConnection2(MySQL_Connectors.Conn, History_DataBase, True, False) Then
                MySQL_Connectors.Cmd = MySQL_Connectors.Conn.CreateCommand
                ' The next CHANGE_ID is the current maximum plus one; for example, a maximum of 41
                ' gives 42. On an empty table MAX returns NULL, CInt throws, and the Catch starts
                ' the numbering at 1. The named lock, held from the MAX read to the insert, makes
                ' workstations that log at the same moment take their CHANGE_IDs in turn.
                MySQL_Connectors.Cmd.CommandText = "DO GET_LOCK('MANUAL_LOG', 10)"
                ' The lock name here must match the one passed to RELEASE_LOCK below; 10 is the
                ' number of seconds GET_LOCK may wait.
                MySQL_Connectors.Cmd.ExecuteNonQuery()
                MySQL_Connectors.Cmd.CommandText = "SELECT MAX(CHANGE_ID) FROM MANUAL_LOG"
                Try
                    ID = CInt(MySQL_Connectors.Cmd.ExecuteScalar) + 1
                Catch ex As Exception
                    ID = 1
                End Try
                MySQL_Connectors.Cmd.CommandText = "INSERT INTO MANUAL_LOG (CHANGE_ID, IDNO, USERID, PC_NAME, PATIENT_NAME, SOURCE, TSTMP)  VALUES ("
                MySQL_Connectors.Cmd.CommandText &= ID.ToString & ","
                MySQL_Connectors.Cmd.CommandText &= IDNO.ToString & ","
                MySQL_Connectors.Cmd.CommandText &= "@USERID,"
                MySQL_Connectors.Cmd.CommandText &= "@PC_NAME,"
                MySQL_Connectors.Cmd.CommandText &= "@PATIENT_NAME,"
                MySQL_Connectors.Cmd.CommandText &= "@SOURCE,'"
                ' The timestamp is local time as text in yyyy-MM-dd HH:mm:ss form. The user, this
                ' computer's name, the patient name and the source travel as parameters, which
                ' only need to be added before ExecuteNonQuery runs.
                MySQL_Connectors.Cmd.CommandText &= Format(Now(), "yyyy-MM-dd HH:mm:ss") & "')"
                MySQL_Connectors.Cmd.Parameters.AddWithValue("@USERID", User)
                MySQL_Connectors.Cmd.Parameters.AddWithValue("@PC_NAME", My.Computer.Name)
                MySQL_Connectors.Cmd.Parameters.AddWithValue("@PATIENT_NAME", Patient)
                MySQL_Connectors.Cmd.Parameters.AddWithValue("@SOURCE", Source)
                ' An INSERT failure is reported through Send_Error and returns -1, so no detail row
                ' is written against a header that does not exist.
                Try
                    MySQL_Connectors.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod.Name, MySQL_Connectors.Cmd.CommandText, ex.Message)
                    ID = -1
                End Try
                ' The release runs whether or not the INSERT succeeded, since its exception is
                ' caught above, and it has to come before the connection is closed.
                MySQL_Connectors.Cmd.CommandText = "DO RELEASE_LOCK('MANUAL_LOG')"
                MySQL_Connectors.Cmd.ExecuteNonQuery()
                MySQL_Connectors.Conn.Close()
            End If
            MySQL_Connectors.Dispose()
        End If

        Log_Debug(MethodBase.GetCurrentMethod.Name, Start, "")

        Return ID
    End Function
End Class
