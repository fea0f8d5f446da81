' Converts a pipe-delimited prescription export into a comma-separated file of patients and
' medications, grouping dose rows by patient and medication, and writes it either plain or
' encrypted. Translate_Axys drives the run: Clean_File_Before_Xlate keeps in the shared SoftFile
' list the rows whose quantity and time parse, Manage_Split_SIGS sorts those rows and appends a
' renumbered Rx number to each, and the main loop folds consecutive rows into patientStrc and
' medicamentStrc records. Rows pass state through class fields: currentRow, medTimeRead,
' HOA_Times, the patient and medicament being built, and Result, whose Valid flag decides whether
' Create_Axys_File runs. Get_Patient_Data must run before Get_Med_Data for a row, because the
' intake-time lookup keys on the current patient's name and birth date.
Imports System.IO

''' <summary>
''' IDisposable here only empties working lists. The file reader and writer are opened and closed
''' within the methods that use them, so no handle stays open between calls.
''' </summary>
Public Class Axys_Translator
    Implements IDisposable
    ' Const for Descriptional of CSV Record
    Const LC_PatientFirstName = 0
    ''' <summary>
    ''' Zero-based positions of fields in a row split on "|". LC_Barcode (78) also serves as the
    ''' minimum field count in validateLine and Valid_Patient_Info. LC_NewRxNos (80) is read only
    ''' after Manage_Split_SIGS has appended a field to each line: when the input row has 80 fields,
    ''' the appended Rx number lands at index 80.
    ''' </summary>
    Const LC_PatientLastName = 2
    Const LC_PatientName = 3
    Const LC_RxNo = 4
    Const LC_Date = 5
    Const LC_Time = 6
    Const LC_Qty = 7
    Const LC_Instructions = 8
    Const LC_Refills = 13
    Const LC_Orig_Rx_Date = 15
    Const LC_Patient_phone = 16
    Const LC_Patient_address1 = 17
    Const LC_Patient_address2 = 18
    Const LC_Patient_city = 19
    Const LC_Patient_state = 20
    Const LC_Patient_zip = 21
    Const LC_Patient_birthdate = 22
    Const LC_Patient_Gender = 23
    Const LC_Patient_language = 25
    Const LC_Patient_ID = 26
    Const LC_Allergies = 28
    Const LC_Facility = 29
    Const LC_Loc = 35
    Const LC_Diagnosis = 37
    Const LC_HOA2 = 38
    Const LC_Rx_Note = 40
    Const LC_Rx_End_Date = 42
    Const LC_Drug_Name = 45
    Const LC_NDC = 46
    Const LC_Batchno = 47
    Const LC_Manufacturer = 48
    Const LC_Color = 50
    Const LC_Shape = 51
    Const LC_Imprint1 = 52
    Const LC_Imprint2 = 53
    Const LC_Drug_form = 54
    Const LC_expiry = 55
    Const LC_Generic = 57
    Const LC_Side_Effects = 58
    Const LC_Doctor = 63
    Const LC_Doctor_Phone = 64
    Const LC_Patient_Doctor = 65
    Const LC_PharmacyName = 68
    Const LC_PharmacyPhone = 69
    Const LC_Pharmacy_Adr = 71
    Const LC_Pharmacy_CSZ = 72
    Const LC_BagType = 76
    Const LC_Barcode = 78
    Const LC_NewRxNos = 80

    ''' <summary>
    ''' Holds the date and time of the row being processed. Valid_HOA, validateLine and Get_Med_Data
    ''' set it, and Translate_Axys reads it to date each dose and pick its slot. A row whose time is
    ''' blank or PRN gets today's date at midnight.
    ''' </summary>
    Dim medTimeRead As DateTime
    Private disposedValue As Boolean 'To detect redundant Calls
    ''' <summary>
    ''' Pharmacy header, filled once per run from the first surviving row and written as the P line.
    ''' </summary>
    Structure Pharmacy_Struc
        Dim Pharmacy_Name As String
        Dim PharmacyPhone As String
        Dim Pharmacy_Adr As String
        Dim Pharmacy_City As String
        Dim Pharmacy_State As String
        Dim Pharmacy_Zip As String
    End Structure

    ''' <summary>
    ''' One patient's output record. startDate and maxDate are the earliest and latest dose dates
    ''' seen, nbDays is their span counting both ends, and medicamentLst holds each finished
    ''' medicament in the order it was closed.
    ''' </summary>
    Structure patientStrc
        Dim patientName As String
        Dim patientFirstName As String
        Dim patientLastName As String
        Dim patientID As String
        Dim BirthDate As String
        Dim Address1 As String
        Dim Address2 As String
        Dim City As String
        Dim State As String
        Dim Zip As String
        Dim Phone As String
        Dim Facility As String
        Dim Location As String
        Dim Language As String
        Dim Gender As String
        Dim Allergies As String
        Dim Diagnosis As String
        Dim Patient_Doctor As String
        Dim startDate As Date
        Dim maxDate As Date
        Dim nbDays As Integer
        Dim medicamentLst As List(Of medicamentStrc)
    End Structure

    ''' <summary>
    ''' One medication line of the output. The four lists hold per-day quantities for the AM, noon,
    ''' evening and bedtime slots chosen by HOA_Times, and qtyTotal sums the quantities of the
    ''' non-PRN rows accepted. PRNQty and PRN_Days are set only for bag type P. AM_Time to HS_Time
    ''' keep the clock time of the last row placed in each slot.
    ''' </summary>
    Structure medicamentStrc
        Dim doctorName As String
        Dim orderNumber As String
        Dim orderInstructions As String
        Dim facilityCode As String
        Dim NDC As String
        Dim lotno_batchno As String
        Dim expiry As String
        Dim description As String
        Dim Drug_form As String
        Dim Drug_Name As String
        Dim refills As String
        Dim PRNQty As Single
        Dim PRN_Days As Integer
        Dim RxBarcode As String
        Dim manufacturer As String
        Dim Generic As String
        Dim Side_Effects As String
        Dim Orig_Rx_Date As String
        Dim Rx_Note As String
        Dim Rx_End_Date As String
        Dim Doctor_Phone As String
        Dim startMedDate As Date
        Dim qtyTotal As Decimal
        Dim morningLst As List(Of intakeTimeStrc)
        Dim noonLst As List(Of intakeTimeStrc)
        Dim eveningLst As List(Of intakeTimeStrc)
        Dim bedtimeLst As List(Of intakeTimeStrc)
        Dim AM_Time As String
        Dim PM_Time As String
        Dim SP_Time As String
        Dim HS_Time As String
    End Structure

    ''' <summary>
    ''' A dose date without its time, plus the quantity summed for that date within one slot list.
    ''' </summary>
    Structure intakeTimeStrc
        Dim medDate As Date
        Dim qty As Decimal
    End Structure

    ''' <summary>
    ''' Outcome returned by Translate_Axys. Every validator appends severity 2 warnings to it, and
    ''' its Valid flag decides whether the output file is written.
    ''' </summary>
    Dim Result As Return_Convert_Struc_V2
    ''' <summary>
    ''' Boundaries of the four dose slots. Common.Find_Intake_Time_To_Use replaces them whenever the
    ''' key of patient name, NDC and drug name changes. Set_Slot, Valid_HOA, validateLine and the
    ''' slot placement in Translate_Axys read them.
    ''' </summary>
    Dim HOA_Times As Common.Non_SQL.HOA_Times
    ''' <summary>
    ''' Fields of the row being processed. Get_Pharmacy_Info, Get_Patient_Data and Set_Slot read
    ''' this field instead of taking a parameter, so it must be set before they are called.
    ''' </summary>
    Dim currentRow As String()
    Dim Pharmacy As Pharmacy_Struc
    Dim patient As patientStrc
    ''' <summary>
    ''' Finished patients. A patient is appended each time the patient changes and once more at the
    ''' end of Translate_Axys.
    ''' </summary>
    Dim patientLst As List(Of patientStrc) = New List(Of patientStrc)
    Dim medicament As medicamentStrc
    ''' <summary>
    ''' Cache key of the last HOA_Times lookup: patient name, NDC and drug name joined. Get_Med_Data
    ''' and Set_Slot share it, so the lookup runs only when the key changes.
    ''' </summary>
    Dim LastMed_Patient As String = ""
    ''' <summary>
    ''' Set by Manage_Split_SIGS when a row too short for the medicament fields is left out.
    ''' </summary>
    Dim Short_Row_Dropped As Boolean = False

    ''' <summary>
    ''' Empty facility, patient and drug keys give the default intake times, so Valid_HOA can
    ''' convert times in Clean_File_Before_Xlate before any patient is known.
    ''' </summary>
    Public Sub New()
        ' Fill HOA Times structure with default values
        HOA_Times = Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")
    End Sub


    ''' <summary>
    ''' Bag type P, in any case and with surrounding spaces, marks an as-needed medication. Such a
    ''' medication gets PRN_Days and PRNQty instead of slot entries.
    ''' </summary>
    Public Function isPRN(ByVal BagType As String) As Boolean
        Return BagType.ToUpper.Trim = "P"
    End Function

    ''' <summary>
    ''' Pre-filter used by Clean_File_Before_Xlate. A row passes when its quantity converts to
    ''' Decimal and, if the row has a date, its time is blank, the literal PRN, or convertible
    ''' through Return_Military_Time to HHmm. Each failure adds a severity 2 warning that carries
    ''' the whole row.
    ''' </summary>
    Public Function Valid_HOA(row() As String) As Boolean
        Dim Temp_Qty As Decimal
        Try
            ' Implicit conversion from String to Decimal. Text such as abc or an empty field
            ' throws and is caught by the warning branch below.
            Temp_Qty = row(LC_Qty)
        Catch ex As Exception
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = LC_Qty
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Qty is invalid : " & row(LC_Qty).ToString
            aWarning.Severity = 2
            aWarning.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                aWarning.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(aWarning)
            Valid_HOA = False
            Exit Function
        End Try

        ' Without a date the time is not checked at all, and the row passes.
        If Len(row(LC_Date).ToString.Trim) > 0 Then
            Try
                ' CHeck for HOA
                ' If there is no time and Qty = -1 it is HOA-Type med
                If row(LC_Time).Trim.Length = 0 And Temp_Qty = -1 Then
                    row(LC_Drug_form) = "ZZT"
                    Valid_HOA = True
                    Exit Function
                End If
                ' A blank time, or the exact text PRN, has no clock value, so medTimeRead takes
                ' today's date and the row is accepted.
                If row(LC_Time).Trim.Length = 0 Or row(LC_Time) = "PRN" Then
                    medTimeRead = Today
                    Valid_HOA = True
                    Exit Function
                End If
                ' The date (yyyyMMdd) and the military time (HHmm) must together form a 12-digit
                ' yyyyMMddHHmm string. For example, an eight-digit date and a time of 0830 give
                ' that day at 08:30.
                medTimeRead = DateTime.ParseExact(row(LC_Date).ToString & Cmn_NonSQL.Return_Military_Time(row(LC_Time).ToString, "HHmm", HOA_Times), "yyyyMMddHHmm", Nothing)

            Catch ex As Exception
                Result.Valid = False
                Dim aWarning As Main_Module.Interface_Conversion_Message
                aWarning.Error_Field = LC_Time
                aWarning.Error_Row = New List(Of String)
                aWarning.Message = "Time Format is invalid.  Needs military format"
                aWarning.Severity = 2
                aWarning.Error_Row = New List(Of String)
                For i = 0 To row.Length - 1
                    aWarning.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(aWarning)
                Valid_HOA = False
                Exit Function
            End Try

        End If
        Valid_HOA = True
    End Function

    ''' <summary>
    ''' Rebuilds the shared SoftFile list from the input file, keeping only the raw text of rows
    ''' that Valid_HOA accepts. A row that throws while being checked is dropped without a warning;
    ''' one too short to have a quantity column is an example. A failure outside the per-line
    ''' handler ends reading early, and the reader is closed afterwards in either case.
    ''' </summary>
    Public Sub Clean_File_Before_Xlate(ByVal INFILE As String)
        Dim InFileReader As StreamReader
        Dim RowRead As String
        Dim Columns() As String

        ' Cleared first so that rows from an earlier run on the same shared list are not
        ' translated again.
        SoftFile.Clear()
        InFileReader = New StreamReader(INFILE)
        Try
            Do While Not InFileReader.EndOfStream
                Try
                    RowRead = InFileReader.ReadLine()
                    ' Split keeps empty fields, so column positions still match the LC_ constants
                    ' when fields are blank.
                    Columns = Split(RowRead, "|")
                    If Valid_HOA(Columns) Then
                        SoftFile.Add(RowRead)
                    End If
                Catch ex As Exception
                End Try
            Loop
        Catch ex As Exception
        End Try
        InFileReader.Close()
        InFileReader.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the pharmacy header from currentRow, which Translate_Axys sets to the first surviving
    ''' row. The city/state/ZIP column is split on single spaces: the last token is the ZIP, the one
    ''' before it the state, and all earlier tokens are joined without spaces into the city. For NEW
    ''' TOWN ST 12345 that gives city NEWTOWN, state ST and ZIP 12345.
    ''' </summary>
    Public Sub Get_Pharmacy_Info()
        'Process Pharmacy info
        Pharmacy.Pharmacy_Name = currentRow(LC_PharmacyName)
        Pharmacy.PharmacyPhone = currentRow(LC_PharmacyPhone)
        Pharmacy.Pharmacy_Adr = currentRow(LC_Pharmacy_Adr)

        Pharmacy.Pharmacy_City = ""
        Dim SplitCSZ() As String = Split(currentRow(LC_Pharmacy_CSZ), " ")
        ' The upper bound, Length minus 3, stops before the last two tokens. With two tokens or
        ' fewer the loop does not run and the city stays empty.
        For i = 0 To SplitCSZ.Length - 2 - 1
            Pharmacy.Pharmacy_City &= SplitCSZ(i)
        Next
        ' With fewer than two tokens, state and ZIP are left empty.
        If SplitCSZ.Length >= 2 Then
            Pharmacy.Pharmacy_State = SplitCSZ(SplitCSZ.Length - 2)
            Pharmacy.Pharmacy_Zip = SplitCSZ(SplitCSZ.Length - 1)
        Else
            Pharmacy.Pharmacy_State = ""
            Pharmacy.Pharmacy_Zip = ""
        End If

    End Sub

    ''' <summary>
    ''' Copies the patient columns of currentRow into the patient field. Commas become the literal
    ''' &amp;comma so the comma-separated output keeps its field count. Names and Location are
    ''' copied unescaped here; Create_Axys_File escapes names and Location when it writes them. Only
    ''' these fields are set, so the caller must set medicamentLst, the dates and nbDays.
    ''' </summary>
    Public Sub Get_Patient_Data(Cfg As Common.Non_SQL.Config_Struc)

        patient.patientFirstName = currentRow(LC_PatientFirstName)
        patient.patientLastName = currentRow(LC_PatientLastName)
        patient.patientName = currentRow(LC_PatientName)
        patient.patientID = currentRow(LC_Patient_ID).Replace(",", "&comma")

        patient.Location = currentRow(LC_Loc)
        patient.Facility = currentRow(LC_Facility).Replace(",", "&comma")
        patient.Language = currentRow(LC_Patient_language).Replace(",", "&comma")
        patient.Address1 = currentRow(LC_Patient_address1).Replace(",", "&comma")
        patient.Address2 = currentRow(LC_Patient_address2).Replace(",", "&comma")

        patient.Gender = currentRow(LC_Patient_Gender).Replace(",", "&comma")
        patient.Allergies = currentRow(LC_Allergies).Replace(",", "&comma")
        patient.Diagnosis = currentRow(LC_Diagnosis).Replace(",", "&comma")

        patient.Patient_Doctor = currentRow(LC_Patient_Doctor).Replace(",", "&comma")
        Try
            ' An eight-digit yyyyMMdd birth date is rewritten with the yyyy/MM/dd pattern.
            ' Anything that does not parse is kept as read, with its commas escaped.
            patient.BirthDate = Format(DateTime.ParseExact(currentRow(LC_Patient_birthdate), "yyyyMMdd", Nothing), "yyyy/MM/dd").ToString

        Catch ex As Exception
            patient.BirthDate = currentRow(LC_Patient_birthdate).Replace(",", "&comma")
        End Try
        patient.City = currentRow(LC_Patient_city).Replace(",", "&comma")
        patient.State = currentRow(LC_Patient_state).Replace(",", "&comma")
        patient.Zip = currentRow(LC_Patient_zip).Replace(",", "&comma")
        patient.Phone = currentRow(LC_Patient_phone).Replace(",", "&comma")

    End Sub

    ''' <summary>
    ''' Checks used by Manage_Split_SIGS before patient data is taken from a row: the row exists,
    ''' has at least LC_Barcode fields, and has a non-blank patient name and ID. Unlike
    ''' validateLine, a failure only adds a warning and returns False. Result.Valid is left
    ''' unchanged, so the row still goes on to Get_Med_Data and can still be translated.
    ''' </summary>
    Private Function Valid_Patient_Info(ByVal row() As String) As Boolean
        If row Is Nothing Then
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = -1
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Empty Line"
            aWarning.Severity = 2
            Result.Warnings.Add(aWarning)
            Return False
        End If

        If row.Length < LC_Barcode Then
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = -1
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Number of fields < 78"
            aWarning.Severity = 2
            Result.Warnings.Add(aWarning)
            Return False
        End If

        If row(LC_PatientName).ToString.Trim.Length = 0 Then
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = LC_PatientName
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Patient Name Empty"
            aWarning.Severity = 2
            aWarning.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                aWarning.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(aWarning)
            Return False
        End If

        If row(LC_Patient_ID).ToString.Trim.Length = 0 Then
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = LC_Patient_ID
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Patient ID Empty"
            aWarning.Severity = 2
            aWarning.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                aWarning.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(aWarning)
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Names the dose slot of a clock time against HOA_Times. AM runs from the morning time up to
    ''' noon, PM up to evening and SP up to bedtime; HS covers everything else, including times
    ''' before the morning boundary. With boundaries of 08:00, 12:00, 17:00 and 21:00, a time of
    ''' 1300 gives PM and 0600 gives HS. A time starting with PRN gives PRN. A time that
    ''' Return_Military_Time or the HHmm parse rejects gives an empty string instead of an error.
    ''' </summary>
    Public Function Set_Slot(ByVal The_Time As String, NDC As String, MedNAme As String, RxNo As String) As String
        Dim Result_Slot As String = ""
        Dim Meal_Time As DateTime
        If The_Time.StartsWith("PRN") Then
            Result_Slot = "PRN"
            Return Result_Slot
        End If
        Try

            ' HOA_Times is refreshed only when the patient/NDC/drug key differs from the last
            ' lookup. When Set_Slot is called right after Get_Med_Data, the key already matches
            ' and the cached times are reused.
            If patient.patientName & medicament.NDC & medicament.Drug_Name <> LastMed_Patient Then
                HOA_Times = Common.Find_Intake_Time_To_Use(currentRow(LC_Facility), patient.patientFirstName, patient.patientLastName,
                                                       patient.BirthDate, Config.Common,
                                                       NDC, MedNAme, RxNo)
                LastMed_Patient = patient.patientName & medicament.NDC & medicament.Drug_Name
            End If
            ' Convert military formatted time
            Meal_Time = DateTime.ParseExact(Cmn_NonSQL.Return_Military_Time(The_Time, "HHmm", HOA_Times), "HHmm", Nothing)

            If Meal_Time.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And Meal_Time.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                Result_Slot = "AM"
            ElseIf Meal_Time.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And Meal_Time.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                Result_Slot = "PM"
            ElseIf Meal_Time.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And Meal_Time.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                Result_Slot = "SP"
            Else
                Result_Slot = "HS"
            End If

        Catch ex As Exception

        End Try
        Return Result_Slot
    End Function

    ''' <summary>
    ''' Reorders SoftFile and gives each row a renumbered Rx number as an extra last field. Each row
    ''' with a time is prefixed with a key of patient name, Rx number, slot and quantity joined by
    ''' ¢¢¢, and the prefixed rows are sorted. The prefix is then replaced by a pipe and the Rx
    ''' number chosen for that key. Rows with a blank time are dropped here. Rows that throw are
    ''' dropped as well, and Short_Row_Dropped is set when such a row has 78 or fewer fields.
    ''' </summary>
    Public Sub Manage_Split_SIGS(cfg As Common.Non_SQL.Config_Struc)
        Dim Line As String
        Dim splitLine() As String
        Dim splitLine2() As String
        Dim RxNo_List As New List(Of String)
        Dim RXNO_split1Sig_List As New List(Of String)
        Dim Med_Patient As String
        Dim Same_MED_PAt As Boolean = False
        Dim Idx As Integer
        Dim Nb_Times_Med_Same_Day As Integer = 0
        ' The first row is compared against empty previous names, so it loads patient data unless
        ' its own first and last names are both blank.
        Dim Previous_Row(2) As String
        Dim Replace_RxNo As String
        Previous_Row(1) = ""
        ' A fresh patient record makes the lookups in Set_Slot and Get_Med_Data key on this file's
        ' patients, not on a patient left from an earlier call.
        patient = New patientStrc

        SoftFile2.Clear()
        Short_Row_Dropped = False
        For LineNo = 0 To SoftFile.Count - 1
            Try
                Line = SoftFile(LineNo)
                currentRow = Split(Line, "|")

                ' A blank time has no dose slot. The row is skipped, and because only keyed rows
                ' are written back, it is absent from SoftFile afterwards.
                If currentRow(LC_Time).Trim.Length = 0 Then
                    GoTo Continue_loop
                End If
                ' Patient data is reloaded only when first name plus last name changes from the
                ' previous row; the HOA_Times lookups in Get_Med_Data and Set_Slot depend on this.
                ' And evaluates both sides, so Valid_Patient_Info adds its warnings on every row.
                If Valid_Patient_Info(currentRow) And currentRow(LC_PatientFirstName) & currentRow(LC_PatientLastName) <> Previous_Row(LC_PatientFirstName) & Previous_Row(LC_PatientLastName) Then
                    Get_Patient_Data(cfg)
                End If
                ' Called here for its side effects. It sets medicament.NDC and Drug_Name, which
                ' form the Set_Slot cache key, and refreshes HOA_Times. It also throws on rows
                ' that are too short or have an unparsable time, which sends the row to the catch
                ' below.
                Get_Med_Data(currentRow)

                ' Sort and grouping key. The trailing ¢¢¢ makes the raw line the fifth part after
                ' splitting, and the patient name comes first so that sorting groups each
                ' patient's rows. For example, PAT A with Rx 123 and a 0800 dose of 1 gives PAT
                ' A¢¢¢123¢¢¢AM¢¢¢1¢¢¢ followed by the line.
                Med_Patient = currentRow(LC_PatientName) & "¢¢¢" & currentRow(LC_RxNo) & "¢¢¢" & Set_Slot(currentRow(LC_Time), currentRow(LC_NDC), currentRow(LC_Drug_Name), currentRow(LC_RxNo)) & "¢¢¢" & currentRow(LC_Qty) & "¢¢¢"
                Same_MED_PAt = False
                ' First loop - Count Number of rows for same med/rx/pat
                For idx = 0 To RXNO_split1Sig_List.Count - 1
                    If RXNO_split1Sig_List(idx) = Med_Patient Then ' check if sig # 2 for med is in list
                        Same_MED_PAt = True
                    End If
                Next

                ' A new key is stored at the same index as its Rx number in RxNo_List, which keeps
                ' the two lists parallel for the lookup after sorting.
                If Same_MED_PAt = False Then
                    RXNO_split1Sig_List.Add(Med_Patient)
                    Replace_RxNo = currentRow(LC_RxNo)
                    ' Counts the keys that share patient, Rx and slot but differ in quantity,
                    ' including the new key just added. The n-th such key gets the suffix -(n-1).
                    ' For example, Rx 123 in the AM slot with quantity 1 keeps 123, a later AM
                    ' quantity of 2 becomes 123-1, and a third quantity becomes 123-2.
                    If RXNO_split1Sig_List.Count >= 2 Then
                        splitLine = Split(Med_Patient, "¢¢¢") ' Current Line
                        Nb_Times_Med_Same_Day = 0
                        For med_nr = 0 To RXNO_split1Sig_List.Count - 1
                            ' break Med_Patient - 2 2 - 2 3 - 2 4, use 0,1,2
                            splitLine2 = Split(RXNO_split1Sig_List(med_nr), "¢¢¢") 'check each split med/rx/pat
                            If (splitLine(0) = splitLine2(0) And splitLine(1) = splitLine2(1) And splitLine(2) = splitLine2(2)) Then
                                If Nb_Times_Med_Same_Day > 0 Then
                                    Replace_RxNo = currentRow(LC_RxNo) & "-" & Nb_Times_Med_Same_Day.ToString
                                End If
                                Nb_Times_Med_Same_Day += 1
                            End If
                        Next
                    End If
                    RxNo_List.Add(Replace_RxNo)
                End If

                ' Every row with a time is kept, including rows whose key repeats; only the key
                ' list holds one entry per key.
                SoftFile2.Add(Med_Patient & Line)

Continue_Loop:
                ' Copied so that the next iteration compares against this row's first and last
                ' names.
                Previous_Row = DirectCast(currentRow.Clone(), String())

            Catch ex As Exception
                ' Only short rows, with 78 fields or fewer, are reported and clear Result.Valid.
                ' Any other exception drops the row silently.
                If currentRow IsNot Nothing AndAlso currentRow.Length <= LC_Barcode Then
                    Short_Row_Dropped = True
                    Result.Valid = False
                    Dim aWarning As Main_Module.Interface_Conversion_Message
                    aWarning.Error_Field = -1
                    aWarning.Error_Row = New List(Of String)(currentRow)
                    aWarning.Message = "Number of fields in line < 79"
                    aWarning.Severity = 2
                    Result.Warnings.Add(aWarning)
                End If
            End Try
        Next

        ' Default string sort of key plus line: by patient name, then Rx number, then slot code,
        ' where text order puts AM, HS, PM, SP, then quantity compared as text.
        SoftFile2.Sort()
        SoftFile.Clear()
        ' Find right RxNo once sorted
        For The_Idx = 0 To SoftFile2.Count - 1
            splitLine = Split(SoftFile2(The_Idx), "¢¢¢")

            For idx = 0 To RXNO_split1Sig_List.Count - 1
                splitLine2 = Split(RXNO_split1Sig_List(idx), "¢¢¢")
                If (splitLine(0) = splitLine2(0) And splitLine(1) = splitLine2(1) And splitLine(2) = splitLine2(2) And splitLine(3) = splitLine2(3)) Then
                    SoftFile.Add(splitLine(4) & "|" & RxNo_List(idx))
                End If
            Next
        Next
        ' The working lists are emptied so the next call starts fresh. SoftFile now holds the rows
        ' that Translate_Axys reads.
        SoftFile2.Clear()
        RXNO_split1Sig_List.Clear()
        RxNo_List.Clear()
    End Sub

    ''' <summary>
    ''' Describes the columns reported with the result. Field_Format and Field_Type are assigned
    ''' only when they change, so each added entry keeps the last values: Qty is Single, and every
    ''' other field is String with format *.
    ''' </summary>
    Public Function Build_Field_List() As List(Of Interface_Fields)
        Dim Result As New List(Of Interface_Fields)

        Dim aField As Interface_Fields

        aField.Field_Name = "Patient First Name"
        aField.Field_Format = "*"
        aField.Field_Type = "String"
        Result.Add(aField)
        aField.Field_Name = " N/A "
        Result.Add(aField)
        aField.Field_Name = "Patient Last Name"
        Result.Add(aField)
        aField.Field_Name = "Facility"
        Result.Add(aField)
        aField.Field_Name = "Wing"
        Result.Add(aField)
        aField.Field_Name = "Room"
        Result.Add(aField)
        aField.Field_Name = "Bed"
        Result.Add(aField)
        aField.Field_Name = "NDC"
        Result.Add(aField)
        aField.Field_Name = "Admin Date"
        Result.Add(aField)
        aField.Field_Name = "Admin Time"
        Result.Add(aField)
        aField.Field_Name = "Qty"
        aField.Field_Type = "Single"
        Result.Add(aField)
        aField.Field_Name = "Dr. Name"
        aField.Field_Type = "String"
        Result.Add(aField)
        aField.Field_Name = "Rx No"
        Result.Add(aField)
        aField.Field_Name = "Instructions"
        Result.Add(aField)
        aField.Field_Name = "Pharmacist Initials"
        Result.Add(aField)
        aField.Field_Name = "Patient Address"
        Result.Add(aField)
        aField.Field_Name = "Patient City"
        Result.Add(aField)
        aField.Field_Name = "Patient State"
        Result.Add(aField)
        aField.Field_Name = "Patient ZIP"
        Result.Add(aField)
        aField.Field_Name = "Patient Phone"
        Result.Add(aField)
        aField.Field_Name = "Patient DOB"
        Result.Add(aField)
        aField.Field_Name = "Language"
        Result.Add(aField)
        aField.Field_Name = "Item Name"
        Result.Add(aField)
        aField.Field_Name = "Form"
        Result.Add(aField)
        aField.Field_Name = "Imprint"
        Result.Add(aField)
        aField.Field_Name = "Refills"
        Result.Add(aField)
        aField.Field_Name = "Lot No"
        Result.Add(aField)
        aField.Field_Name = "Expiration"
        Result.Add(aField)
        aField.Field_Name = "Mfg"
        Result.Add(aField)
        Return Result
    End Function

    ''' <summary>
    ''' Fills the shared medicament from one row, escaping commas, and sets medTimeRead for non-PRN
    ''' rows. It keys the HOA_Times lookup on patient fields, so Get_Patient_Data must already have
    ''' run for the row's patient. It does not reset the slot lists or totals; callers starting a
    ''' new medicament create a new structure before calling it.
    ''' </summary>
    Public Sub Get_Med_Data(CurrentRow() As String)

        medicament.doctorName = CurrentRow(LC_Doctor).Replace(",", "&comma")
        medicament.Doctor_Phone = CurrentRow(LC_Doctor_Phone).Replace(",", "&comma")
        medicament.Rx_Note = CurrentRow(LC_Rx_Note).Replace(",", "&comma")
        medicament.orderNumber = CurrentRow(LC_RxNo).Replace(",", "&comma")
        medicament.Generic = CurrentRow(LC_Generic).Replace(",", "&comma")
        medicament.Orig_Rx_Date = CurrentRow(LC_Orig_Rx_Date).Replace(",", "&comma")
        medicament.Side_Effects = CurrentRow(LC_Side_Effects).Replace(",", "&comma")
        medicament.Rx_End_Date = CurrentRow(LC_Rx_End_Date).Replace(",", "&comma")
        medicament.orderInstructions = CurrentRow(LC_Instructions).Replace(",", "&comma")
        medicament.NDC = CurrentRow(LC_NDC).Replace(",", "&comma")
        medicament.lotno_batchno = CurrentRow(LC_Batchno).Replace(",", "&comma")
        medicament.refills = CurrentRow(LC_Refills).Replace(",", "&comma")
        If CurrentRow.Length >= LC_HOA2 Then
            medicament.manufacturer = CurrentRow(LC_Manufacturer).Replace(",", "&comma")
        Else
            medicament.manufacturer = ""
        End If
        medicament.Drug_form = CurrentRow(LC_Drug_form).Replace(",", "&comma")
        medicament.Drug_Name = CurrentRow(LC_Drug_Name).Replace(",", "&comma")
        ' The description is shape, an escaped comma and color, followed by the optional imprints.
        ' ROUND, WHITE and imprints A1 and B2 give ROUND&commaWHITE Txt:A1/B2. With no first
        ' imprint, the second still follows a slash.
        medicament.description = CurrentRow(LC_Shape).Replace(",", "&comma") & "&comma" & CurrentRow(LC_Color).Replace(",", "&comma")
        If CurrentRow(LC_Imprint1).Trim.Length > 0 Then
            medicament.description &= " Txt:" & CurrentRow(LC_Imprint1).Replace(",", "&comma")
        End If
        If CurrentRow(LC_Imprint2).Trim.Length > 0 Then
            medicament.description &= "/" & CurrentRow(LC_Imprint2).Replace(",", "&comma")
        End If
        medicament.expiry = CurrentRow(LC_expiry).Replace(",", "&comma")

        medicament.RxBarcode = CurrentRow(LC_Barcode).Replace(",", "&comma")

        ' Same cache rule as in Set_Slot: the lookup by facility, patient, NDC, drug and Rx runs
        ' only when patient name, NDC or drug name changes.
        If patient.patientName & medicament.NDC & medicament.Drug_Name <> LastMed_Patient Then

            HOA_Times = Common.Find_Intake_Time_To_Use(CurrentRow(LC_Facility), patient.patientFirstName, patient.patientLastName,
                                                   patient.BirthDate, Config.Common,
                                                   medicament.NDC, medicament.Drug_Name, medicament.orderNumber)
            LastMed_Patient = patient.patientName & medicament.NDC & medicament.Drug_Name
        End If
        ' PRN rows keep whatever medTimeRead the preceding validation set.
        If Not isPRN(CurrentRow(LC_BagType).ToString) Then

            ' Throws when date and time do not form yyyyMMddHHmm; in Manage_Split_SIGS that drops
            ' the row.
            medTimeRead = DateTime.ParseExact(CurrentRow(LC_Date).ToString & Cmn_NonSQL.Return_Military_Time(CurrentRow(LC_Time).ToString, "HHmm", HOA_Times), "yyyyMMddHHmm", Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Runs a whole conversion and returns Result. After filtering and renumbering, the first row
    ''' seeds the pharmacy, patient and medicament. Each later row either extends the current
    ''' medicament, starts a new medicament when its renumbered Rx number differs from the previous
    ''' row's, or closes the patient when first name, last name or birth date changes. The file is
    ''' written only when Result.Valid is still True at the end, so a single row failing
    ''' validateLine blocks all output. Exceptions other than MalformedLineException propagate to
    ''' the caller.
    ''' </summary>
    Function Translate_Axys(infile As String, ByVal outputFile As String, cfg As Common.Non_SQL.Config_Struc) As Return_Convert_Struc_V2

        Result.Valid = True
        Result.Field_List = New List(Of Interface_Fields)
        Result.Warnings = New List(Of Interface_Conversion_Message)
        ' Fields from Build_Field_List are added before any row is read, so they are reported even
        ' when the conversion fails.
        Result.Field_List.AddRange(Build_Field_List())
        patientLst.Clear()

        Clean_File_Before_Xlate(infile)

        ' Number repeated sigs of the same med/rx/slot
        Manage_Split_SIGS(cfg)

        Try

            If SoftFile.Count >= 1 Then
                ' First signature line
                currentRow = Split(SoftFile(0), "|")
                ' Pharmacy details come from the first sorted row only; the pharmacy columns of
                ' the other rows are ignored.
                Get_Pharmacy_Info()

                Dim previousPatientInfo() As String
                ' validateLine parses the row's date and time into medTimeRead before Get_Med_Data
                ' reads them again.
                If validateLine(currentRow) Then
                    ' This sets Valid back to True, so a False left by Clean_File_Before_Xlate
                    ' does not stop the output. A short row dropped by Manage_Split_SIGS and later
                    ' validateLine failures still do.
                    Result.Valid = Not Short_Row_Dropped
                    previousPatientInfo = currentRow

                    'Extract patient Info
                    patient = New patientStrc
                    Get_Patient_Data(cfg)
                    patient.medicamentLst = New List(Of medicamentStrc)
                    ' Extract Data from line. Fill structures
                    medicament = New medicamentStrc
                    Get_Med_Data(currentRow)

                    ' The first row's date opens both the patient's date range and the
                    ' medicament's start. Later rows can only widen these.
                    patient.startDate = medTimeRead.Date
                    patient.maxDate = patient.startDate
                    medicament.startMedDate = medTimeRead.Date
                    ' If PRN, The signature row is also the definition time
                    If isPRN(currentRow(LC_BagType)) Then
                        medicament.PRN_Days = 1
                        Try
                            ' Val reads the leading number of the text and returns 0 when there is
                            ' none, so a non-numeric quantity gives a PRNQty of 0.
                            medicament.PRNQty = Val(currentRow(LC_Qty))
                        Catch ex As Exception
                            medicament.PRNQty = 1
                        End Try
                    End If

                    medicament.qtyTotal = 0
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)
                    medicament.AM_Time = ""
                    medicament.PM_Time = ""
                    medicament.SP_Time = ""
                    medicament.HS_Time = ""

                    ' Add quantities from definition line
                    If Not isPRN(currentRow(LC_BagType)) Then
                        Dim intakeTime As New intakeTimeStrc
                        intakeTime.medDate = medTimeRead.Date
                        Try
                            intakeTime.qty = Val(currentRow(LC_Qty))
                        Catch ex As Exception
                            intakeTime.qty = 0
                        End Try
                        medicament.qtyTotal += intakeTime.qty

                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                            medicament.morningLst.Add(intakeTime)
                            ' Kept as 12-hour text such as 08:30 AM and overwritten by each later
                            ' row in the slot, so the last row's time is the one written.
                            medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                            medicament.noonLst.Add(intakeTime)
                            medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                            medicament.eveningLst.Add(intakeTime)
                            medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                        Else
                            medicament.bedtimeLst.Add(intakeTime)
                            medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                        End If
                    End If
                Else
                    ' Do We need to cancel conversion for 1st line if patient name in Error
                    Result.Valid = False
                    previousPatientInfo = currentRow
                    ' The lists are created even though Valid is already False, so the loop below
                    ' can still add to this patient and medicament without a null reference.
                    patient.medicamentLst = New List(Of medicamentStrc)
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)
                End If

                ' Grouping compares each row only with the row before it, so it depends on the
                ' order Manage_Split_SIGS sorted the rows into.
                For LineNo = 1 To SoftFile.Count - 1

                    currentRow = Split(SoftFile(LineNo), "|")
                    ' A failed row is skipped but still becomes the comparison row, so the next
                    ' valid row is compared with it. validateLine has already cleared
                    ' Result.Valid, so the file will not be written.
                    If Not validateLine(currentRow) Then
                        ' Conversion will fail because of one line.  What to do 
                        previousPatientInfo = currentRow
                        Continue For
                    End If
                    'if there is a new fill
                    ' Need to add an entry!
                    ' First - Add med if new one
                    If currentRow(LC_PatientFirstName) & currentRow(LC_PatientLastName) & currentRow(LC_Patient_birthdate) = previousPatientInfo(LC_PatientFirstName) & previousPatientInfo(LC_PatientLastName) & previousPatientInfo(LC_Patient_birthdate) Then
                        'Same Patient
                        If currentRow(LC_NewRxNos).ToString <> previousPatientInfo(LC_NewRxNos).ToString Then
                            ' Adding the structure stores a copy of its fields, but the slot lists
                            ' inside it are shared references. That is why a New medicamentStrc
                            ' with fresh lists follows, instead of clearing the old lists.
                            If patient.medicamentLst IsNot Nothing Then
                                patient.medicamentLst.Add(medicament)
                            Else
                                patient.medicamentLst = New List(Of medicamentStrc)
                            End If
                            medicament = New medicamentStrc
                            ' Patient data is not reloaded here, so the HOA_Times lookup in
                            ' Get_Med_Data uses the same patient with the new NDC and drug.
                            Get_Med_Data(currentRow)

                            medicament.qtyTotal = 0
                            medicament.startMedDate = medTimeRead.Date
                            ' If PRN - Increment Days As Well as qty for PRN menidcines
                            If isPRN(currentRow(LC_BagType)) Then
                                medicament.PRN_Days = 1
                                Try
                                    medicament.PRNQty = Val(currentRow(LC_Qty))
                                Catch ex As Exception
                                    medicament.PRNQty = 1
                                End Try
                            End If

                            medicament.morningLst = New List(Of intakeTimeStrc)
                            medicament.eveningLst = New List(Of intakeTimeStrc)
                            medicament.bedtimeLst = New List(Of intakeTimeStrc)
                            medicament.noonLst = New List(Of intakeTimeStrc)
                            medicament.AM_Time = ""
                            medicament.PM_Time = ""
                            medicament.SP_Time = ""
                            medicament.HS_Time = ""
                        Else
                            ' Same Med - If Prn, just increment Days
                            If isPRN(currentRow(LC_BagType)) Then
                                ' A repeated PRN row for the same renumbered Rx adds a day. Its
                                ' quantity is not added, so PRNQty keeps the first row's value.
                                medicament.PRN_Days += 1
                            End If

                        End If

                    Else
                        ' Change of Patient
                        ' Need to save previous med & patient
                        patient.medicamentLst.Add(medicament)
                        ' The span counts both ends: a first dose on day 1 and a last dose on day
                        ' 7 give 7 days.
                        patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate) + 1

                        patientLst.Add(patient)

                        patient = New patientStrc
                        ' currentRow is already the new patient's row. Get_Patient_Data must run
                        ' before Get_Med_Data so that the intake-time lookup uses the new patient.
                        Get_Patient_Data(cfg)
                        patient.medicamentLst = New List(Of medicamentStrc)

                        ' Extract Data from line. Fill structures
                        medicament = New medicamentStrc
                        Get_Med_Data(currentRow)

                        patient.startDate = medTimeRead.Date
                        patient.maxDate = patient.startDate
                        medicament.startMedDate = medTimeRead.Date
                        If isPRN(currentRow(LC_BagType)) Then
                            medicament.PRN_Days = 1
                            Try
                                medicament.PRNQty = Val(currentRow(LC_Qty))
                            Catch ex As Exception
                                medicament.PRNQty = 1
                            End Try
                        End If

                        medicament.qtyTotal = 0
                        medicament.morningLst = New List(Of intakeTimeStrc)
                        medicament.eveningLst = New List(Of intakeTimeStrc)
                        medicament.bedtimeLst = New List(Of intakeTimeStrc)
                        medicament.noonLst = New List(Of intakeTimeStrc)
                        medicament.AM_Time = ""
                        medicament.PM_Time = ""
                        medicament.SP_Time = ""
                        medicament.HS_Time = ""
                    End If
                    ' Add Time & Qty In Med Admin
                    If Not isPRN(currentRow(LC_BagType)) Then
                        Dim intakeTime As New intakeTimeStrc
                        intakeTime.medDate = medTimeRead.Date

                        If DateDiff(DateInterval.Day, medicament.startMedDate, intakeTime.medDate) > 99 Then
                            ' Solverty cannot handle > 99 entries - Need to STOP & Create 2nd entry
                            GoTo clot_split
                        End If

                        Dim i As Integer
                        Dim Has_Addition As Boolean

                        Try
                            intakeTime.qty = Val(currentRow(LC_Qty))
                        Catch ex As Exception
                            intakeTime.qty = 0
                        End Try
                        ' qtyTotal counts every accepted row, including rows merged into an
                        ' existing day below.
                        medicament.qtyTotal += intakeTime.qty

                        i = 0
                        ' Slot choice repeats the Set_Slot boundaries. A time before the morning
                        ' boundary, or at or after bedtime, goes to the bedtime list.
                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And
          medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then

                            Has_Addition = False
                            ' Add quantities if medicament has 1 dose  at same time
                            Do While i < medicament.morningLst.Count And Not Has_Addition
                                ' When the date already has an entry in the slot, that entry is
                                ' removed and added again with the summed quantity, because an
                                ' item of a structure-typed list cannot be changed in place. The
                                ' merged day moves to the end: [day1 1, day2 1] plus 0.5 on day1
                                ' gives [day2 1, day1 1.5], which changes only the order in which
                                ' createIntakefield writes the day numbers.
                                If medicament.morningLst(i).medDate = medTimeRead.Date Then    ' SAwe "slot" - Add quantities
                                    Dim Time_QTy As New intakeTimeStrc
                                    Time_QTy.qty = intakeTime.qty + medicament.morningLst(i).qty
                                    Time_QTy.medDate = medTimeRead.Date
                                    medicament.morningLst.RemoveAt(i)
                                    medicament.morningLst.Add(Time_QTy)
                                    Has_Addition = True
                                End If
                                i += 1
                            Loop
                            medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                            If Not Has_Addition Then
                                medicament.morningLst.Add(intakeTime)
                            End If
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                            Has_Addition = False
                            ' Add quantities if medicament has 1 dose  at same time
                            Do While i < medicament.noonLst.Count And Not Has_Addition
                                ' Same merge as for the morning list, applied to the noon slot.
                                If medicament.noonLst(i).medDate = medTimeRead.Date Then    ' SAwe "slot" - Add quantities
                                    Dim Time_QTy As New intakeTimeStrc
                                    Time_QTy.qty = intakeTime.qty + medicament.noonLst(i).qty
                                    Time_QTy.medDate = medTimeRead.Date
                                    medicament.noonLst.RemoveAt(i)
                                    medicament.noonLst.Add(Time_QTy)
                                    Has_Addition = True
                                End If
                                i += 1
                            Loop
                            medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                            If Not Has_Addition Then
                                medicament.noonLst.Add(intakeTime)
                            End If

                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And
                                medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                            Has_Addition = False
                            ' Add quantities if medicament has 1 dose  at same time
                            Do While i < medicament.eveningLst.Count And Not Has_Addition
                                If medicament.eveningLst(i).medDate = medTimeRead.Date Then    ' SAwe "slot" - Add quantities
                                    Dim Time_QTy As New intakeTimeStrc
                                    Time_QTy.qty = intakeTime.qty + medicament.eveningLst(i).qty
                                    Time_QTy.medDate = medTimeRead.Date
                                    medicament.eveningLst.RemoveAt(i)
                                    medicament.eveningLst.Add(Time_QTy)
                                    Has_Addition = True
                                End If
                                i += 1
                            Loop
                            medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                            If Not Has_Addition Then
                                medicament.eveningLst.Add(intakeTime)
                            End If

                        Else
                            Has_Addition = False
                            ' Add quantities if medicament has 1 dose  at same time
                            Do While i < medicament.bedtimeLst.Count And Not Has_Addition
                                If medicament.bedtimeLst(i).medDate = medTimeRead.Date Then    ' SAwe "slot" - Add quantities
                                    Dim Time_QTy As New intakeTimeStrc
                                    Time_QTy.qty = intakeTime.qty + medicament.bedtimeLst(i).qty
                                    Time_QTy.medDate = medTimeRead.Date
                                    medicament.bedtimeLst.RemoveAt(i)
                                    medicament.bedtimeLst.Add(Time_QTy)
                                    Has_Addition = True
                                End If
                                i += 1
                            Loop
                            medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                            If Not Has_Addition Then
                                medicament.bedtimeLst.Add(intakeTime)
                            End If
                        End If

                        ' CHeck for min & max Dates
                        If medTimeRead.Date < patient.startDate Then
                            ' Widening happens after placement, so a dose earlier than the first
                            ' row moves the start date and shifts every day number that
                            ' createIntakefield computes from it.
                            patient.startDate = medTimeRead.Date
                        End If
                        If medTimeRead.Date > patient.maxDate Then
                            patient.maxDate = medTimeRead.Date
                        End If

                        ' The 99-day check above measured against the start date as it was before
                        ' this row.
                        If medTimeRead.Date < medicament.startMedDate Then
                            medicament.startMedDate = medTimeRead.Date
                        End If
clot_split:
                    End If
                    ' Done Adding Med admin.  Loop for next Med / Time
                    previousPatientInfo = currentRow
                Next

            Else '  File Is empty, No Sig Lines !
                Result.Valid = False
            End If
        Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
            ' A malformed line stops the conversion at once, and no file is written.
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = -1
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Error Parsing File.  Malformed Line.  Exception = " & ex.Message
            aWarning.Severity = 2
            Result.Warnings.Add(aWarning)
            Return Result

        End Try

        ' The last patient is closed here because the loop pushes a patient only when the next one
        ' begins.
        If Result.Valid Then
            patient.medicamentLst.Add(medicament)
            patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate) + 1
            patientLst.Add(patient)

            'create Axys file
            Create_Axys_File(patientLst, outputFile)

        End If
        ' SoftFile is emptied whether or not a file was written.
        SoftFile.Clear()
        Return Result
    End Function

    ''' <summary>
    ''' Builds the T line from the intake strings of all of a patient's medicaments. A string
    ''' containing PRN counts as PRN; anything else, including the XXXX marker, counts as standard.
    ''' The result is T STD, T PRN or T STD PRN, or just "T " for an empty list.
    ''' </summary>
    Private Function Create_T_Line(medicamentlst As List(Of medicamentStrc), startdate As Date) As String
        Dim HasPRN As Boolean = False
        Dim HasStandard As Boolean = False
        Dim intakeString As String
        For m = 0 To medicamentlst.Count - 1
            intakeString = createIntakefield(medicamentlst(m), startdate)
            If intakeString.Contains("PRN") Then
                HasPRN = True
            Else
                HasStandard = True
            End If
        Next
        intakeString = "T "
        If HasStandard Then
            intakeString &= "STD"
        End If
        If HasPRN Then
            intakeString &= If(HasStandard, " PRN", "PRN")
        End If

        Return intakeString
    End Function

    Function Convert_Axys_Drug_Form(ByVal Axys_Form As String) As String
        '**************************************************************
        ' Dr Form values are specificied in the solverty struc file for import
        ' Different values for descriptive/prefill & solid/liquid
        '**************************************************************
        Dim result As String
        ' Upper-casing comes first so that the escaped &comma, in any case, matches &COMMA and
        ' turns back into a real comma before it is compared with the Case lists, which contain
        ' commas.
        Axys_Form = Axys_Form.ToUpper.Replace("&COMMA", ",")
        Select Case Axys_Form
            Case "CAP,ER SPRINKLE,BIPHASIC 40-60", "CAP,EXT RELEASE PELLETS 12 HR", "CAP,SPRINKLE,ER 24HR DOSE PACK", "CAP,SPRINKL,ER12HR(DONT CRUSH)",
                "CAPSULE", "CAPSULE, 24 HR ER PELLET CT", "CAPSULE (ABUSE-RESISTANT)", "CAPSULE,BIPHASE DELAYED RELEAS", "CAPSULE, CHEWABLE",
                "CAPSULE,DELAYED,EXTEND.RELEASE",
            "CAPSULE,DELAYED RELEASE(DR/EC)",
            "CAPSULE,DELAYED REL. PARTICLES",
            "CAPSULE, DELAYED REL SPRINKLE",
            "CAPSULE,DEL REL,EXT REL SPRINK",
            "CAPSULE,DOSE PACK",
            "CAPSULE, DR PELLETS AND TABLET",
            "CAPSULE,ER BIPHASE 24 HR 17-83",
            "CAPSULE,ER BIPHASE 24 HR 25-75",
            "CAPSULE, ER BIPHASIC 20-80",
            "CAPSULE, ER BIPHASIC 30-70",
            "CAPSULE,ER BIPHASIC 50-50",
            "CAPSULE, ER MULTIPHASE 12 HR",
            "CAPSULE, ER MULTIPHASE 24 HR",
            "CAPSULE, ER TRIPHASIC 24 HR",
            "CAPSULE, EXTENDED RELEASE",
            "CAPSULE,EXTENDED RELEASE 12 HR",
            "CAPSULE,EXTENDED RELEASE 24HR",
            "CAPSULE,EXTENDED RELEASE 24 HR",
            "CAPSULE,EXTEND.RELEASE PELLETS",
            "CAPSULE,EXT.REL 24H DEGRADABLE",
            "CAPSULE,EXT REL 24HR DOSE PACK",
            "CAPSULE,EXT RELEASE MULTIPHASE",
            "CAPSULE,EXT REL. PELLETS 24 HR",
            "CAPSULE,IR - DELAY REL,BIPHASE",
            "CAPSULE,IR -EXTEND REL,BIPHASE",
            "CAPSULE,LIQD-FILLED,RAPID REL",
            "CAPSULE, ORAL ONLY, ER 12HR",
            "CAPSULE,ORAL ONLY,EXT.REL PELL",
            "CAPSULE, SEQUENTIAL",
            "CAPSULE, SOLID DISPERSION",
            "CAPSULE, SPRINKLE",
            "CAPSULE,SPRINKLE,ER 24HR",
            "CAPSULE, SPRINKLE ONLY,DEL REL",
            "CAPSULE, TWICE DAILY",
            "CAPSULE, W/INHALATION DEVICE",
            "CAPSULE (WITH DEL REL TABLETS)"

                'Capsules  'CAP

                result = "CAP"
            Case "COMBO PACK",
                "COMBO PACK,CAPSULE 12HR-LOZENG",
            "COMBO PACK,CAPSULE AND CAP,DR",
            "COMBO PACK,CAPSULE AND LOZENGE",
            "COMBO PACK, CAPSULE AND PACKET",
            "COMBO PACK, CAPSULE, PAD",
            "COMBO PACK, CAPSULE, PATCH",
            "COMBO PACK,TAB CHEW AND TABLET",
            "COMBO PACK,TABLET 12HR AND LOZ",
            "COMBO PACK,TABLET AND CAP,DR",
            "COMBO PACK, TABLET AND PACKET",
            "COMBO PACK, TABLET AND PAD",
            "COMBO PACK, TABLET AND PATCH",
            "COMBO PACK, TABLET AND STRIP",
            "COMBO PACK,TABLET AND TAB,DR",
            "COMBO PACK, TABLET DR-PACKET",
            "COMBO PACK,TABLET-TABLET ER",
            "COMBO PACK,TAB MP 24HR AND CAP",
            "COMBO PACK,TAB OSM 24 - TAB DR",
            "COMBO PK,TABLET AND BUCCAL TAB",
            "COMBO PK,TABLET, VAGINAL TAB",
            "COMB PACK,PREFILL APPL, CREAM",
            "COMB PACK, TAB CHEW AND AMPUL",
            "COMB PACK,TABLET DR,CAPSULE DR",
            "COMB PACK,TABLET-SOFT CHEW CAP",
            "COMB PAK, TAB CHEW AND CAPSULE",
            "EC CAP (OBSOLETE)",
                "HYPODERMIC TABLET"

                'Producing Packs
                result = "CAP"
            Case "LOZENGE",
                "LOZENGE,EXTENDED RELEASE",
                "LOZENGE ON A HANDLE"
                result = "LOZ"
            Case "SUSP,DELAYED RELEASE FOR RECON",
                 "SUSPEN, IR - ER, BIPHASIC 24HR"
                'delayed & extended release suspensions   
                result = "SUS"
            Case "SUSPENSION"
                'Suspension
                result = "SUSP"

            Case "SUSPENSION,ADHESIVE"
                result = "SUSP"

            Case "SUSPENSION,EXTENDED REL 12 HR",
                "SUSPENSION,EXTENDED RELEASE",
                "SUSPENSION,EXTENDED REL RECON",
                "SUSPENSION,EXTENDED REL SYRING",
                "SUSPENSION,EXTEND RELEASE 24HR",
                "SUSPENSION,EXTEND REL SYR KIT",
                "SUSPENSION,EXT REL 24HR,RECON"

                ' Extended Release liquids : Packet Extended Release Bottley
                result = "SUER"
            Case "SUSPENSION FOR NEBULIZATION"
                'nebulizer suspension
                result = "SUSP"
            Case "SUSPENSION FOR RECONSTITUTION"
                ' Solution Reconstructed
                result = "SUSR"
            Case "SUSPENSION IN AN APPLICATOR",
                 "SUSPENSION IN PACKET",
                 "SUSPENSION,MICROCAPSULE RECON"

                result = "SUSP"

            Case "TAB,EXT REL OSMOTIC PUSH 24HR",
                 "TABLET",
                 "TABLET (ABUSE-RESISTANT)",
                 "TABLET AND CAPSULE DOSE PACK",
                 "TABLET AND CAPSULE, SEQUENTIAL",
                 "TABLET, BUCCAL"
                result = "TAB"
            Case "TABLET,CHEWABLE"
                'Soft chew
                result = "CHW"
            Case "TABLET, CHEWABLE DISPERSIBLE",
                "TABLET,CHEW,IR - DR,BIPHASE",
                "TABLET,CHEW,IR-ER.BIPHASIC24HR",
                "TABLET, CHEW SEQUENTIAL"

                result = "CHW"

            Case "TABLET,DELAYED AND EXT.RELEASE",
                 "TABLET,DELAYED RELEASE (DR/EC)",
                 "TABLET DELAYED RELEASE (OBSOL)",
                 "TABLET,DISINTEG ER BIPHASE 24H"
                result = "TAB"
            Case "TABLET,DISINTEGRAT, DELAY REL"
                ' Enterics and Sustain release
                result = "TDR"
            Case "TABLET,DISINTEGRATING"
                'Disintegrating tablets
                result = "TAB"
            Case "TABLET, DISINTEGRATING DISPERS",
                "TABLET DISINTEGRATING, DOSE PK"

                result = "TAB"

            Case "TABLET,DISINTEGR,EXT REL 24 HR"
                ' Enterics and Sustain release
                result = "TDR"
            Case "TABLET,DISPERS,DELAYED RELEASE"
                result = "TAB"
            Case "TABLET, DISPERSIBLE"
                result = "TAB"
            Case "TABLET DR AND TABLET,DOSE PACK"
                result = "TAB"
            Case "TABLET, EFFERVESCENT",
                "TABLET,EFFERVESCENT SEQUENTIAL"
                result = "TAB"
            Case "TABLET,ER BIPHASIC 12 HR",
                "TABLET,ER DOSEPAK BIPHASE 24HR",
                "TABLET,ER GAST.RETENTION 24 HR",
                "TABLET, ER MULTIPHASE 12 HR",
                "TABLET, ER MULTIPHASE 24 HR",
                "TABLET, ER OSMOTIC PUSH 12 HR",
                "TABLET,ER PARTICLES/CRYSTALS"

                result = "TAB"
            Case "TABLET EXTENDED REL,DOSE PACK",
                 "TABLET EXTENDED RELEASE",
                "TABLET EXTENDED RELEASE 12HR",
                 "TABLET EXTENDED RELEASE 12 HR",
                 "TABLET EXTENDED RELEASE 24HR",
                 "TABLET EXTENDED RELEASE 24 HR",
                 "TABLET EXTENDED RELEASE 8 HR"
                'Tablets eXtended Release    
                ' poss sustained release
                result = "TAB"
            Case "TABLET,EXTEND REL OSMOTIC PUSH",
                 "TABLET, EXT REL 24HR DOSE PACK",
                 "TABLET,EXT RELEASE MULTIPHASE",
                 "TABLET,EXT RELEASE SEQUENTIAL",
                 "TABLET FOR SUSPENSION",
                 "TABLET IN APPLICATOR"

                result = "TAB"
            Case "TABLET, IR AND ER, BIPHASIC",
                "TABLET,IR,DELAYED REL,BIPHASIC",
                "TABLET, IR - ER, BIPHASIC 24HR",
                "TABLET, ORAL ONLY"


                result = "TAB"
            Case "TABLET,ORAL ONLY,EXTND RELEASE"
                'Ora Liquid ER
                result = "TER"
            Case "TABLET,ORAL ONLY,EXT.REL.12 HR"
                result = "T12"
            Case "TABLET,ORAL ONLY,EXT.REL.24 HR"
                ' Tablet Extend R E24 Hr
                result = "T24"
            Case "TABLET, PARTICLES/CRYSTALS",
                "TABLETS,DOSE PACK",
                "TABLETS,DOSE PACK,3 MONTH",
                "TABLETS,EXT.REL 12H SEQUENTIAL",
                "TABLET,SOLUBLE",
                "TABLETS, SEQUENTIAL"
                result = "TAB"
            Case "TABLET, SUBLINGUAL"
                'sublingual tablet
                result = "SUBL"

            Case "TABLET SUSTAINED-RELEASE 12 HR",
                 "TABLET WITH SENSOR AND PATCH",
                 "TABLET WITH SENSOR AND STRIP",
                 "TABLET WITH SENSOR, STRIP, POD",
                 "TAB,ORAL ONLY,IR - ER, BIPHASE"

                result = "TAB"
            ' Matching is exact after upper-casing, so extra spaces or a different abbreviation
            ' fall through to OTH.
            Case Else
                result = "OTH"
        End Select
        Convert_Axys_Drug_Form = result
    End Function

    ''' <summary>
    ''' Writes the output through the shared StrBuild: one P pharmacy line, then for each patient an
    ''' F line, a T line and one M line per medicament. Fields are joined by commas, and commas
    ''' inside values are escaped as &amp;comma. The text is written plain when
    ''' Config.Common.Debug_Active is set, and passed through Cmn_NonSQL.AES_Encrypt otherwise.
    ''' </summary>
    Private Sub Create_Axys_File(liste As List(Of patientStrc), outputFile As String)
        Dim separateur As String
        Dim fullname As String
        Dim strWrite As StreamWriter

        separateur = ","

        ' StrBuild is shared, so it is cleared both before building and after writing.
        StrBuild.Clear()

        'first line information
        StrBuild.Append("P").Append(Pharmacy.Pharmacy_Name.Replace(",", "&comma")).Append(separateur)
        StrBuild.Append(Pharmacy.Pharmacy_Adr.Replace(",", "&comma")).Append(separateur)
        ' Empty third field of the P line, between the address and the city.
        StrBuild.Append(separateur)
        StrBuild.Append(Pharmacy.Pharmacy_City.Replace(",", "&comma")).Append(separateur)
        StrBuild.Append(Pharmacy.Pharmacy_State.Replace(",", "&comma")).Append(separateur)
        StrBuild.Append(Pharmacy.Pharmacy_Zip.Replace(",", "&comma")).Append(separateur)
        StrBuild.Append(Pharmacy.PharmacyPhone.Replace(",", "&comma")).AppendLine()

        If liste.Count > 0 Then

            For i = 0 To liste.Count - 1

                'record type Patient
                StrBuild.Append("F")
                ' First and last names are escaped separately and joined by a real comma, so they
                ' occupy two fields.
                fullname = liste(i).patientFirstName.Replace(",", "&comma") & separateur & liste(i).patientLastName.Replace(",", "&comma")
                StrBuild.Append(liste(i).patientID).Append(separateur)
                StrBuild.Append(fullname).Append(separateur).Append(separateur)
                StrBuild.Append(liste(i).BirthDate).Append(separateur)
                StrBuild.Append(liste(i).Address1).Append(separateur).Append(separateur)
                StrBuild.Append(liste(i).City).Append(separateur)
                StrBuild.Append(liste(i).State).Append(separateur)
                StrBuild.Append(liste(i).Zip).Append(separateur)
                StrBuild.Append(liste(i).Phone).Append(separateur)
                ' The start date is written in yyyy-MM-dd form, followed by nbDays; the day
                ' numbers in the intake field count from this date.
                StrBuild.Append(Format(liste(i).startDate, "yyyy-MM-dd")).Append(separateur)
                StrBuild.Append(liste(i).nbDays.ToString).Append(separateur)
                StrBuild.Append(liste(i).Language).Append(separateur)
                StrBuild.Append(liste(i).Location.Replace(",", "&comma")).Append(separateur)
                StrBuild.Append(liste(i).Facility)
                StrBuild.AppendLine()

                ' The T line sits between each patient's F line and that patient's M lines.
                StrBuild.AppendLine(Create_T_Line(liste(i).medicamentLst, liste(i).startDate))

                ' Create M-section Lines for each med for given patient
                For j = 0 To liste(i).medicamentLst.Count - 1
                    StrBuild.Append("M").Append(liste(i).medicamentLst(j).orderNumber).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).Drug_Name).Append(separateur)

                    StrBuild.Append(Convert_Axys_Drug_Form(liste(i).medicamentLst(j).Drug_form.ToUpper)).Append(separateur)

                    StrBuild.Append(liste(i).medicamentLst(j).description).Append(separateur)

                    ' Commas become dots so that a culture writing decimals with a comma cannot
                    ' add an extra field.
                    StrBuild.Append(liste(i).medicamentLst(j).qtyTotal.ToString.Replace(",", ".")).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).orderInstructions).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).doctorName).Append(separateur)
                    ' Decimal commas in the intake quantities also become dots before the field is
                    ' appended.
                    StrBuild.Append(createIntakefield(liste(i).medicamentLst(j), liste(i).startDate).Replace(",", ".")).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).NDC).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).refills).Append(separateur)
                    StrBuild.Append("1,")
                    StrBuild.Append(liste(i).medicamentLst(j).manufacturer).Append(separateur)
                    StrBuild.Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).lotno_batchno).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).expiry).Append(separateur)
                    StrBuild.Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur)
                    StrBuild.Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur)
                    ' PRN_Days sits after a fixed run of empty fields. Its position depends on the
                    ' exact number of separators around it, so adding or removing one shifts every
                    ' later field of the M line.
                    StrBuild.Append(liste(i).medicamentLst(j).PRN_Days.ToString)
                    StrBuild.Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).AM_Time.Replace(",", "&comma")).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).PM_Time.Replace(",", "&comma")).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).SP_Time.Replace(",", "&comma")).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).HS_Time.Replace(",", "&comma"))
                    StrBuild.Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur)
                    StrBuild.Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur)
                    StrBuild.Append(separateur).Append(separateur).Append(separateur).Append(separateur).Append(separateur)
                    StrBuild.Append(separateur).Append(separateur)
                    StrBuild.Append(liste(i).medicamentLst(j).RxBarcode.Replace(",", "&comma"))
                    StrBuild.Append(separateur).Append(separateur)
                    StrBuild.Append("N")
                    StrBuild.AppendLine()
                Next
            Next
        Else
            ' With no patients, only the P line and an empty line are written.
            StrBuild.AppendLine()
        End If
        ' False overwrites any existing output file.
        strWrite = New StreamWriter(outputFile, False)    ' create new output file
        If Config.Common.Debug_Active Then
            strWrite.Write(StrBuild.ToString.TrimEnd(vbCr.ToCharArray))
        Else
            strWrite.Write(Cmn_NonSQL.AES_Encrypt(StrBuild.ToString.TrimEnd(vbCr.ToCharArray)))
        End If
        strWrite.Close()

        strWrite.Dispose()
        StrBuild.Clear()

    End Sub

    ''' <summary>
    ''' Full row check used by Translate_Axys. It repeats the Valid_Patient_Info checks but clears
    ''' Result.Valid on each failure, then checks the quantity, parses the date as yyyyMMdd and
    ''' handles the time as Valid_HOA does. On success medTimeRead holds the row's date and time, or
    ''' today for a blank or PRN time. If the date field is blank, medTimeRead keeps its previous
    ''' value.
    ''' </summary>
    Private Function validateLine(ByRef row() As String) As Boolean

        If row Is Nothing Then
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = -1
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Empty File"
            aWarning.Severity = 2
            Result.Warnings.Add(aWarning)
            Return False
        End If

        If row.Length < LC_Barcode Then
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = -1
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Number of fields in line < 78"
            aWarning.Severity = 2
            Result.Warnings.Add(aWarning)
            Return False
        End If

        If Len(row(LC_PatientName).ToString.Trim) = 0 Then
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = 3
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Patient Name is empty"
            aWarning.Severity = 2
            aWarning.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                aWarning.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(aWarning)
            Return False
        End If

        If Len(row(LC_Patient_ID).ToString.Trim) = 0 Then
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = LC_Patient_ID
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Patient ID is empty"
            aWarning.Severity = 2
            aWarning.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                aWarning.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(aWarning)
            Return False
        End If

        Dim Temp_Qty As Decimal
        Try
            Temp_Qty = row(LC_Qty)
        Catch ex As Exception
            Result.Valid = False
            Dim aWarning As Main_Module.Interface_Conversion_Message
            aWarning.Error_Field = LC_Qty
            aWarning.Error_Row = New List(Of String)
            aWarning.Message = "Qty is invalid : " & row(LC_Qty).ToString
            aWarning.Severity = 2
            aWarning.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                aWarning.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(aWarning)
            Return False
        End Try


        'Reading of the Date & Time fields
        If Len(row(LC_Date).ToString.Trim) > 0 Then
            Try
                ' The date alone is parsed first, so a bad date gets its own message before the
                ' time is checked.
                medTimeRead = DateTime.ParseExact(row(LC_Date).ToString, "yyyyMMdd", Nothing)
            Catch ex As Exception
                Result.Valid = False
                Dim aWarning As Main_Module.Interface_Conversion_Message
                aWarning.Error_Field = LC_Date
                aWarning.Error_Row = New List(Of String)
                aWarning.Message = "Date Format is invalid"
                aWarning.Severity = 2
                aWarning.Error_Row = New List(Of String)
                For i = 0 To row.Length - 1
                    aWarning.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(aWarning)
                Return False
            End Try
        End If


        If Len(row(LC_Date).ToString.Trim) > 0 Then ' Special Encoding for Qty -1 - HOA
            Try
                ' CHeck for HOA
                ' If there is no time and Qty = -1 it is HOA-Type med
                If row(LC_Time).Trim.Length = 0 And Temp_Qty = -1 Then
                    row(LC_Drug_form) = "ZZT"
                    Return True
                End If
                ' A blank or PRN time passes without a clock value, and medTimeRead becomes today
                ' at midnight.
                If row(LC_Time).Trim.Length = 0 Or row(LC_Time) = "PRN" Then
                    medTimeRead = Today
                    Return True
                End If
                Dim StringTime = Cmn_NonSQL.Return_Military_Time(row(LC_Time).ToString, "HHmm", HOA_Times)
                ' The military time is parsed on its own before being combined with the date on
                ' the next line.
                medTimeRead = DateTime.ParseExact(StringTime, "HHmm", Nothing)
                medTimeRead = DateTime.ParseExact(row(LC_Date).ToString & StringTime, "yyyyMMddHHmm", Nothing)

            Catch ex As Exception
                Result.Valid = False
                Dim aWarning As Main_Module.Interface_Conversion_Message
                aWarning.Error_Field = LC_Time
                aWarning.Error_Row = New List(Of String)
                aWarning.Message = "Time Format is invalid.  Needs military format"
                aWarning.Severity = 2
                aWarning.Error_Row = New List(Of String)
                For i = 0 To row.Length - 1
                    aWarning.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(aWarning)
                Return False
            End Try

        End If


        Return True
    End Function

    ''' <summary>
    ''' Encodes a medicament's doses as four slot groups, AM, noon, evening and bedtime, joined by
    ''' ";". A group is the slot's first quantity, a space, and the day numbers of its entries
    ''' joined by ":". A day number is the distance from startDate plus one, and an empty slot is
    ''' written as 0. For example, AM quantity 1 on the start day and the next, nothing at noon, 2
    ''' in the evening on the start day and nothing at bedtime give 1 1:2;0;2 1;0.
    ''' </summary>
    Private Function createIntakefield(ByVal medicament As medicamentStrc, ByVal startDate As Date) As String
        Dim rank As Integer
        Dim result As String
        Dim same As Boolean
        Dim qty As Decimal
        Dim separDay As String = ";"
        Dim separHour As String = ":"
        Dim separQty As String = " "
        Dim PRN As String = "PRN"
        Dim Overflow As String = "XXXX"
        Result = ""
        ' If the quantity differs between days of one time slot, the field shows XXXX

        same = True
        rank = 0
        qty = 0

        ' When all four lists are empty, as for bag type P, the field is PRN followed by PRNQty
        ' with two decimals, for example PRN2.00.
        If medicament.morningLst.Count = 0 And
            medicament.noonLst.Count = 0 And
            medicament.eveningLst.Count = 0 And
            medicament.bedtimeLst.Count = 0 Then
            ' We have PRN - PRN_Qty has the value
            Result &= PRN & Format(medicament.PRNQty, "#0.00")
        Else
            'medicinebox has intake times. Entries for the AM Intake field
            If medicament.morningLst.Count > 0 Then
                Dim intakeTime As intakeTimeStrc
                ' The reference quantity is taken from the slot's first entry. Every later entry
                ' must equal it at two decimals, or the slot cannot be written as one quantity.
                qty = Format(medicament.morningLst(rank).qty, "#0.00")
                Do While same And rank < medicament.morningLst.Count
                    If rank = 0 Then
                        ' First Pass, not need ";", add  quantity separator
                        intakeTime = medicament.morningLst(0)
                        Result &= intakeTime.qty.ToString & separQty
                    Else
                        Result &= separHour
                    End If
                    'testing if same qty per day
                    If Format(medicament.morningLst(rank).qty, "#0.00") <> qty Then
                        ' Differing quantities within one slot replace everything built so far
                        ' with XXXX and skip the remaining slots, so the whole field becomes
                        ' exactly XXXX.
                        Result = Overflow
                        same = False
                    Else
                        ' Abs makes the day number independent of which of the two dates is later.
                        ' An entry on startDate gives 1, and one two days later gives 3.
                        Result &= (Math.Abs(DateDiff("d", medicament.morningLst(rank).medDate, startDate)) + 1).ToString
                    End If
                    rank += 1
                Loop
            Else
                ' An empty morning slot still writes 0 so that the four-group layout stays fixed.
                Result = Result & "0"
            End If

            '*********************************
            qty = 0
            rank = 0
            ' Move On to "NOON" Time
            If same Then '   ' still keeping same Qty for previous ones so very NOON Time
                If medicament.noonLst.Count > 0 Then    ' Def Time for NOON
                    If qty = 0 Then
                        qty = Format(medicament.noonLst(rank).qty, "#0.00")
                    End If
                    Do While same And rank < medicament.noonLst.Count     ' Still Looping With same qty
                        If rank = 0 Then    ' First QTy in List?
                            Dim intakeTime As intakeTimeStrc
                            intakeTime = medicament.noonLst(rank)
                            Result &= separDay & intakeTime.qty.ToString & separQty  'add a separator and then the qty value
                        Else
                            Result &= separHour
                        End If
                        'testing if same qty per day
                        If Format(medicament.noonLst(rank).qty, "#0.00") <> qty Then
                            Result = Overflow
                            same = False
                        Else
                            Result &= (Math.Abs(DateDiff("d", medicament.noonLst(rank).medDate,
                                                          startDate)) + 1).ToString
                            rank += 1       ' Same Qty for rank, reeady to check rank +1
                        End If
                    Loop
                Else ' NO NOON TIME so 0
                    Result &= separDay & "0"
                End If
            End If
            '*********************************
            qty = 0
            rank = 0
            ' Move On to "EVENING" Time
            If same Then '   ' still keeping same Qty for previous ones so very EVEnInG Time
                If medicament.eveningLst.Count > 0 Then    ' Def Time for EVENING
                    If qty = 0 Then
                        qty = Format(medicament.eveningLst(rank).qty, "#0.00")
                    End If
                    Do While same And rank < medicament.eveningLst.Count     ' Still Looping With same qty
                        If rank = 0 Then    ' First QTy in List?
                            Dim intakeTime As intakeTimeStrc
                            intakeTime = medicament.eveningLst(rank)
                            Result &= separDay & intakeTime.qty.ToString & separQty  'add a separator and then the qty value
                        Else
                            Result &= separHour
                        End If
                        'testing if same qty per day
                        If Format(medicament.eveningLst(rank).qty, "#0.00") <> qty Then
                            Result = Overflow
                            same = False
                        Else
                            Result &= (Math.Abs(DateDiff("d", medicament.eveningLst(rank).medDate,
                                                          startDate)) + 1).ToString
                            rank += 1       ' Same Qty for rank, reeady to check rank +1
                        End If
                    Loop
                Else ' NO EVENING TIME so 0
                    Result &= separDay & "0"
                End If
            End If
            '*********************************
            qty = 0
            rank = 0
            ' Move On to "BEDTIME" Time
            If same Then '   ' still keeping same Qty for previous ones so very BEDTIME Time
                If medicament.bedtimeLst.Count > 0 Then    ' Def Time for BEDTIME
                    If qty = 0 Then
                        qty = Format(medicament.bedtimeLst(rank).qty, "#0.00")
                    End If
                    Do While same And rank < medicament.bedtimeLst.Count     ' Still Looping With same qty
                        If rank = 0 Then    ' First QTy in List?
                            Dim intakeTime As intakeTimeStrc
                            intakeTime = medicament.bedtimeLst(rank)
                            Result &= separDay & intakeTime.qty.ToString & separQty  'add a separator and then the qty value
                        Else
                            Result &= separHour
                        End If
                        'testing if same qty per day
                        If Format(medicament.bedtimeLst(rank).qty, "#0.00") <> qty.ToString Then
                            Result = Overflow
                            same = False
                        Else
                            Result &= (Math.Abs(DateDiff("d", medicament.bedtimeLst(rank).medDate,
                                                          startDate)) + 1).ToString
                            rank += 1       ' Same Qty for rank, reeady to check rank +1
                        End If
                    Loop
                Else ' NO BEDTIME TIME so 0
                    Result &= separDay & "0"
                End If
            End If
        End If 'end of loop for testing time

        Return Result
    End Function


#Region "IDisposable Support"
    ''' <summary>
    ''' Empties the lists held by the current records, the finished patients and Result. Errors
    ''' while clearing are swallowed, and the instance is marked disposed either way.
    ''' Result.Warnings and Field_List are cleared too, and the structure returned by Translate_Axys
    ''' holds those same list objects. A caller must therefore read the returned warnings before
    ''' disposing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If currentRow IsNot Nothing Then
                        Array.Clear(currentRow, 0, currentRow.Length)
                    End If


                    If Result.Warnings IsNot Nothing Then
                        Result.Warnings.Clear()
                    End If
                    If Result.Field_List IsNot Nothing Then
                        Result.Field_List.Clear()
                    End If

                    If medicament.bedtimeLst IsNot Nothing Then
                        medicament.bedtimeLst.Clear()
                    End If
                    If medicament.eveningLst IsNot Nothing Then
                        medicament.eveningLst.Clear()
                    End If
                    If medicament.morningLst IsNot Nothing Then
                        medicament.morningLst.Clear()
                    End If
                    If medicament.noonLst IsNot Nothing Then
                        medicament.noonLst.Clear()
                    End If

                    If patient.medicamentLst IsNot Nothing Then
                        patient.medicamentLst.Clear()
                        For i = 0 To patient.medicamentLst.Count - 1
                            If patient.medicamentLst(i).bedtimeLst IsNot Nothing Then
                                patient.medicamentLst(i).bedtimeLst.Clear()
                            End If
                            If patient.medicamentLst(i).eveningLst IsNot Nothing Then
                                patient.medicamentLst(i).eveningLst.Clear()
                            End If
                            If patient.medicamentLst(i).noonLst IsNot Nothing Then
                                patient.medicamentLst(i).noonLst.Clear()
                            End If
                            If patient.medicamentLst(i).morningLst IsNot Nothing Then
                                patient.medicamentLst(i).morningLst.Clear()
                            End If
                        Next
                        patient.medicamentLst.Clear()

                    End If
                    For i = 0 To patientLst.Count - 1
                        For j = 0 To patientLst(i).medicamentLst.Count - 1
                            If patientLst(i).medicamentLst(j).bedtimeLst IsNot Nothing Then
                                patientLst(i).medicamentLst(j).bedtimeLst.Clear()
                            End If
                            If patientLst(i).medicamentLst(j).eveningLst IsNot Nothing Then
                                patientLst(i).medicamentLst(j).eveningLst.Clear()
                            End If
                            If patientLst(i).medicamentLst(j).noonLst IsNot Nothing Then
                                patientLst(i).medicamentLst(j).noonLst.Clear()
                            End If
                            If patientLst(i).medicamentLst(j).morningLst IsNot Nothing Then
                                patientLst(i).medicamentLst(j).morningLst.Clear()
                            End If
                        Next
                        patientLst(i).medicamentLst.Clear()
                    Next
                    patientLst.Clear()
                Catch ex As Exception

                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
