' Converts a tilde-delimited medication administration file into an output file of individually
' encrypted, comma-separated lines: a header line, then for each patient a patient line, a
' schedule-type line and one line per drug. Sort_File first writes a sorted copy so that all rows
' of one patient, and within it all rows of one NDC, are adjacent. executeTranslate then reads
' that copy, runs validateLine on each row, groups the rows into patientStrc and medicamentStrc
' values, and hands them to createFileMed. validateLine leaves the row's dose date and time in
' medTimeRead, and Get_Medicament_Data leaves the time-of-day boundaries in HOA_Times, so each row
' must be validated before it is placed in a time bucket. Get_Patient_Data must run before
' Get_Medicament_Data, because the latter passes on the FN and LN it sets, and Result collects
' validity and warnings across all these calls.
Imports Common
Imports Common.Non_SQL
Public Class Prism
    Implements IDisposable
    ''' <summary>
    ''' Set by validateLine to the field 8 date, plus the field 9 time when one is given, and read
    ''' by executeTranslate for the row just validated.
    ''' </summary>
    Private medTimeRead As DateTime = New DateTime
    ''' <summary>
    ''' Written in place of every comma inside a field value, since the output lines use commas as
    ''' column separators.
    ''' </summary>
    Private Const Comma As String = "&comma"
    ''' <summary>
    ''' Last row split or read, shared by Sort_File and executeTranslate and shrunk in Dispose.
    ''' </summary>
    Private currentRow As String()
    ''' <summary>
    ''' Conversion outcome shared by executeTranslate and validateLine; validateLine clears Valid
    ''' and appends warnings to it directly.
    ''' </summary>
    Private Result As Main_Module.Return_Convert_Struc_V2
    ''' <summary>
    ''' Time-of-day boundaries for the current drug, set in Get_Medicament_Data and used to choose
    ''' the morning, noon, evening or bedtime bucket for every following row until the next drug
    ''' starts.
    ''' </summary>
    Private HOA_Times As Common.Non_SQL.HOA_Times
    ''' <summary>
    ''' Last and first name parsed by Get_Patient_Data and passed on by Get_Medicament_Data.
    ''' </summary>
    Private FN As String
    Private LN As String

    ''' <summary>
    ''' One patient's run of consecutive rows; startDate and maxDate are the earliest and latest
    ''' dose dates seen, and nbDays is their inclusive span in days.
    ''' </summary>
    Public Structure patientStrc
        Public patientName As String
        Public patientBirthName As String
        Public patientBirthDate As String
        Public patientLanguage As String
        Public patientAdr1 As String
        Public patientAdr2 As String
        Public patientCity As String
        Public patientState As String
        Public patientZip As String
        Public patientPhone As String
        Public patientID As String
        Public patientFacility As String
        Public patientLocation As String
        Public startDate As Date
        Public maxDate As Date
        Public nbDays As Integer
        Public medicamentLst As List(Of medicamentStrc)
        Public patientStatus As Boolean
    End Structure

    ''' <summary>
    ''' One drug, meaning one run of rows sharing an NDC, for a patient; each of the four lists
    ''' holds at most one entry per date, and each *_Time member holds the last dose time seen in
    ''' its bucket as 12-hour hh:mm tt.
    ''' </summary>
    Public Structure medicamentStrc
        Public PrescFullname As String
        Public RxNumber As String
        Public RxName As String
        Public RxForm As String
        Public RxInstructions As String
        Public RxDesc As String
        Public Refills As String
        Public Copies As String
        Public Batchno As String
        Public Expiry As String
        Public Drug_Mfg As String
        Public NDC As String
        Public startMedDate As Date
        ''' <summary>
        ''' Sum of every row's field 7 quantity for this drug, across all four buckets.
        ''' </summary>
        Public qtyTotal As Decimal
        Public morningLst As List(Of intakeTimeStrc)
        Public noonLst As List(Of intakeTimeStrc)
        Public eveningLst As List(Of intakeTimeStrc)
        Public bedtimeLst As List(Of intakeTimeStrc)
        Public AM_Time As String
        Public PM_Time As String
        Public SP_Time As String
        Public HS_Time As String
    End Structure

    ''' <summary>
    ''' Quantity given on one date within one bucket.
    ''' </summary>
    Public Structure intakeTimeStrc
        Public medDate As Date
        Public qty As Decimal
    End Structure

    ''' <summary>
    ''' Builds the fixed column list reported in Result.Field_List; temp_struc is reused, so only
    ''' the member reassigned changes between entries: Field_Format stays "*" throughout, and
    ''' Field_Type is "String" for every entry except Qty, which is "Single".
    ''' </summary>
    Public Function Build_Field_List() As List(Of Interface_Fields)
        Dim Output_List As New List(Of Interface_Fields)
        Dim temp_struc As Interface_Fields

        temp_struc.Field_Name = "Patient Name"
        temp_struc.Field_Format = "*"
        temp_struc.Field_Type = "String"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient ID"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Wing"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Room"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Bed"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "NDC"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Qty"
        temp_struc.Field_Type = "Single"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Admin Date"
        temp_struc.Field_Type = "String"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Admin Time"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Rx No"
        temp_struc.Field_Type = "String"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Facility"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Dr. Name"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Instructions"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient Address"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient City"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient State"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient ZIP"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient Phone"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient DOB"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Patient Language"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Drug Name"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Form"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Description"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Mfg"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Lot No"
        Output_List.Add(temp_struc)
        temp_struc.Field_Name = "Exp. Date"
        Output_List.Add(temp_struc)
        Return Output_List
    End Function

    ''' <summary>
    ''' Copies one row's drug fields into Med with commas escaped; Refills and Copies are fixed at
    ''' "0" and "1", and the four dose times start empty so they can be filled while rows are
    ''' bucketed.
    ''' </summary>
    Sub Get_Medicament_Data(ByRef Med As medicamentStrc, data As String())
        Med.PrescFullname = data(12).ToString.Trim.Replace(",", Comma)
        Med.RxNumber = data(10).Trim.Replace(",", Comma)
        Med.RxName = data(21).Trim.Replace(",", Comma)
        Med.RxDesc = data(23).Trim.Replace(",", Comma)
        Med.RxForm = data(22).Trim.Replace(",", Comma)
        Med.RxInstructions = data(13).Trim.Replace(",", Comma)
        Med.NDC = data(6).Trim.Replace(",", Comma)
        Med.Refills = "0"
        Med.Batchno = data(25).Trim.Replace(",", Comma)
        Med.Copies = "1"
        Med.Drug_Mfg = data(24).Trim.Replace(",", Comma)
        Med.Expiry = data(26).Trim.Replace(",", Comma)
        Med.AM_Time = ""
        Med.PM_Time = ""
        Med.SP_Time = ""
        Med.HS_Time = ""
        ' Looks up the time-of-day boundaries from field 11 (facility), the patient's names, field
        ' 19 (birth date), the shared configuration and the drug; this relies on FN and LN already
        ' holding the current patient's names.
        HOA_Times = Main_Module.Common.Find_Intake_Time_To_Use(data(11), FN, LN, data(19), Config.Common, Med.NDC, Med.RxName, Med.RxNumber)

    End Sub

    ''' <summary>
    ''' Fills Patient from a row and, as a side effect, sets LN and FN for the next
    ''' Get_Medicament_Data call; the name is the only field kept unescaped, so its comma can still
    ''' be used to split it.
    ''' </summary>
    Sub Get_Patient_Data(ByRef Patient As patientStrc, Data As String(), Cfg As Config_Struc)

        Patient.patientName = Data(0).Trim
        Patient.patientID = Data(1).Trim.Replace(",", Comma)
        Patient.patientBirthName = ""
        Patient.patientBirthDate = Data(19).Trim.Replace(",", Comma)
        Patient.patientLanguage = Data(20).Trim.Replace(",", Comma)
        Patient.patientAdr1 = Data(14).Trim.Replace(",", Comma)
        Patient.patientAdr2 = ""
        Patient.patientCity = Data(15).Trim.Replace(",", Comma)
        Patient.patientState = Data(16).Trim.Replace(",", Comma)
        Patient.patientZip = Data(17).Trim.Replace(",", Comma)
        Patient.patientPhone = Data(18).Trim.Replace(",", Comma)
        Patient.patientFacility = Data(11).Trim.Replace(",", Comma)
        ' Fields 3, 4 and 5 are joined with slashes; when all three are blank the result is "//",
        ' which is cleared to an empty location.
        Patient.patientLocation = Data(3).Trim.Replace(",", Comma) & "/" & Data(4).Trim.Replace(",", Comma) & "/" & Data(5).Trim.Replace(",", Comma)
        If Patient.patientLocation = "//" Then
            Patient.patientLocation = ""
        End If
        ' For "DOE, JOHN", LN is "DOE" and FN is "JOHN"; without a comma IndexOf gives -1, so
        ' Substring(0, -1) throws and LN becomes the whole name, while the FN expression becomes
        ' Substring(0, Length) and also yields the whole name.
        Try
            LN = Patient.patientName.Substring(0, Patient.patientName.IndexOf(",")).Trim
        Catch ex As Exception
            LN = Patient.patientName
        End Try
        Try
            FN = Patient.patientName.Substring(Patient.patientName.IndexOf(",") + 1, Patient.patientName.Length - Patient.patientName.IndexOf(",") - 1).Trim
        Catch ex As Exception
            FN = ""
        End Try
    End Sub

    ''' <summary>
    ''' Writes a sorted copy of the input to PRISM_SORTED.DAT in the data directory and returns its
    ''' path, or "ERROR" if reading fails. Each line with at least 26 tilde fields is prefixed with
    ''' a sort key and "#####", the list is sorted, and only the part after the marker is written
    ''' back. Shorter lines are dropped here without a warning.
    ''' </summary>
    Private Function Sort_File(ByVal infile As String) As String
        Dim Ligne As String
        Dim Infile_Array As New List(Of String)
        Dim New_Infile As String = SQL_Cls.DataDir + "\PRISM_SORTED.DAT"
        Dim Sort_String As String
        Dim datelecture As DateTime
        Dim Sr As New System.IO.StreamReader(infile)
        Dim SW As System.IO.StreamWriter
        Dim split_line As String()

        Infile_Array.Clear()
        While Sr.EndOfStream = False
            Try
                Ligne = Sr.ReadLine()
                currentRow = Split(Ligne, "~")

                If currentRow.Length >= 26 Then
                    ' Reads field 9 as a four-digit 24-hour time, because no time conversion is
                    ' applied here. A date and time that do not parse this way give the minimum
                    ' date, and the row is kept for validateLine to check.
                    If Not Date.TryParseExact(currentRow(8).ToString.Trim & currentRow(9).ToString.Trim, "yyyyMMddHHmm", Nothing, Globalization.DateTimeStyles.None, datelecture) Then
                        datelecture = Date.MinValue
                    End If
                    ' The key orders rows by patient name, patient ID, NDC, Rx number, then date
                    ' and time, so executeTranslate sees each patient's rows together and, within
                    ' them, each NDC's rows together, which its grouping relies on.
                    Sort_String = currentRow(0).Trim & currentRow(1).Trim & currentRow(6).Trim & currentRow(10).Trim & currentRow(8).Trim & currentRow(9).Trim
                    Sort_String = Sort_String & Format(datelecture, "yyMMddHHmm")
                    Infile_Array.Add(Sort_String & "#####" & Ligne)
                End If
            Catch ex As Exception
                ' Any read or split failure stops reading and makes the function return "ERROR",
                ' which executeTranslate reports as an unreadable file.
                New_Infile = "ERROR"
                Exit While
            End Try
        End While
        Sr.Close()
        Sr.Dispose()
        If New_Infile = "ERROR" Then
            Return New_Infile
        End If
        Infile_Array.Sort()

        ' Overwrites any earlier sorted copy.
        SW = New System.IO.StreamWriter(New_Infile, False)
        For I = 0 To Infile_Array.Count - 1
            ' Splitting on the marker and taking element 1 recovers the original line without its
            ' key.
            split_line = Split(Infile_Array(I), "#####")
            SW.WriteLine(split_line(1))
        Next
        SW.Flush()
        SW.Close()
        SW.Dispose()

        Infile_Array.Clear()
        Return New_Infile
    End Function

    ''' <summary>
    ''' Converts infile into outputFile and returns Result. A change in fields 0 and 1 closes the
    ''' current patient, and a change in field 6 within the same patient closes the current drug.
    ''' Any invalid row leaves Result.Valid False, and then no output file is written, though later
    ''' rows are still validated so that their warnings are collected.
    ''' </summary>
    Public Function executeTranslate(ByVal infile As String, ByVal outputFile As String, Cfg As Config_Struc) As Main_Module.Return_Convert_Struc_V2

        Dim lastDataLine As String()
        Dim medicament As New medicamentStrc
        Dim patient As New patientStrc
        Dim patientLst As New List(Of patientStrc)
        Dim intake As intakeTimeStrc
        ' Marker date meaning no start date was found; createFileMed writes the current date in
        ' its place.
        Dim referenceDate As New Date(1900, 1, 1)
        ' Reset on each call because the instance keeps Result between calls.
        Result.Valid = True
        Result.Field_List = New List(Of Main_Module.Interface_Fields)
        Result.Warnings = New List(Of Main_Module.Interface_Conversion_Message)
        Result.Field_List.AddRange(Build_Field_List)

        ' From here on, infile names the sorted copy.
        infile = Sort_File(infile)
        If infile = "ERROR" Then
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = -1
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Unable to read input file. Process aborted"
            Temp_Struc.Severity = 2
            Result.Warnings.Add(Temp_Struc)
            Return Result
        End If

        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(infile)

            MyReader.TextFieldType = FileIO.FieldType.Delimited
            MyReader.Delimiters = New String() {"~"}
            MyReader.HasFieldsEnclosedInQuotes = False

            'read first data line to compare each to patient
            Try
                ' ReadFields returns Nothing on an empty file, which validateLine reports as
                ' "Empty File".
                currentRow = MyReader.ReadFields()
                ' The first valid row opens the first patient and drug, so lastDataLine is only
                ' assigned, and later compared, when this check succeeds.
                If validateLine(currentRow) = True Then
                    Result.Valid = True
                    lastDataLine = currentRow
                    patient = New patientStrc
                    medicament = New medicamentStrc
                    Get_Patient_Data(patient, currentRow, Cfg)
                    patient.medicamentLst = New List(Of medicamentStrc)

                    Try
                        medicament.startMedDate = medTimeRead.Date
                        patient.startDate = medTimeRead.Date
                    Catch ex As Exception
                        patient.startDate = referenceDate
                    End Try
                    patient.maxDate = patient.startDate
                    Get_Medicament_Data(medicament, currentRow)
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)

                    ' The first row needs no merging because its lists are new; later rows go
                    ' through the per-date merge below.
                    Try
                        intake = New intakeTimeStrc
                        intake.medDate = medTimeRead.Date
                        Try
                            intake.qty = CDec(Val(currentRow(7)))
                        Catch ex As Exception
                            intake.qty = 0
                        End Try
                        medicament.qtyTotal = medicament.qtyTotal + intake.qty
                        ' Buckets are half-open ranges: [Morning, Noon) is morning, [Noon,
                        ' Evening) is noon, [Evening, Bedtime) is evening, and anything else,
                        ' including times before Morning_Time, is bedtime; with boundaries 08:00,
                        ' 12:00, 17:00 and 21:00, a 06:30 dose falls into bedtime.
                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then

                            medicament.morningLst.Add(intake)
                            medicament.AM_Time = Format(medTimeRead, "hh:mm tt")

                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then

                            medicament.noonLst.Add(intake)
                            medicament.PM_Time = Format(medTimeRead, "hh:mm tt")

                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then

                            medicament.eveningLst.Add(intake)
                            medicament.SP_Time = Format(medTimeRead, "hh:mm tt")

                        Else

                            medicament.bedtimeLst.Add(intake)
                            medicament.HS_Time = Format(medTimeRead, "hh:mm tt")

                        End If

                    Catch

                    End Try
                Else
                    Result.Valid = False
                End If
            Catch Ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                ' A malformed line aborts at once with this warning, and no output file is
                ' written.
                Result.Valid = False
                Dim Temp_Struc As Interface_Conversion_Message
                Temp_Struc.Error_Field = -1
                Temp_Struc.Error_Row = New List(Of String)
                Temp_Struc.Message = "Invalid Line Format. Process aborted"
                Temp_Struc.Severity = 2

                Result.Warnings.Add(Temp_Struc)
                Return Result
            End Try

            While Not MyReader.EndOfData
                Try
                    currentRow = MyReader.ReadFields()
                    ' validateLine runs first, so every row is checked and warned about even after
                    ' Result.Valid has gone False; AndAlso then keeps any row from being grouped
                    ' once the result is invalid.
                    If validateLine(currentRow) AndAlso Result.Valid Then
                        ' Fields 0 and 1 are compared concatenated and untrimmed.
                        If currentRow(0) & currentRow(1) = lastDataLine(0) & lastDataLine(1) Then
                            ' Same patient with a new NDC: the finished drug is stored and a new
                            ' one started, which also refreshes HOA_Times for it.
                            If currentRow(6).ToString <> lastDataLine(6).ToString Then
                                patient.medicamentLst.Add(medicament)
                                medicament = New medicamentStrc
                                Get_Medicament_Data(medicament, currentRow)
                                medicament.qtyTotal = 0
                                Try
                                    medicament.startMedDate = medTimeRead.Date
                                Catch ex As Exception
                                    medicament.startMedDate = referenceDate
                                End Try
                                medicament.morningLst = New List(Of intakeTimeStrc)
                                medicament.eveningLst = New List(Of intakeTimeStrc)
                                medicament.bedtimeLst = New List(Of intakeTimeStrc)
                                medicament.noonLst = New List(Of intakeTimeStrc)
                            End If
                        Else
                            ' New patient: the current drug and then the patient are stored first;
                            ' nbDays counts both ends, so a start on day 1 and a last dose on day
                            ' 7 gives 7.
                            patient.medicamentLst.Add(medicament)
                            If patient.startDate <> referenceDate Then
                                patient.nbDays = DateDiff(DateInterval.Day, patient.startDate, patient.maxDate) + 1
                            End If
                            patientLst.Add(patient)
                            patient = New patientStrc
                            Get_Patient_Data(patient, currentRow, Cfg)
                            patient.medicamentLst = New List(Of medicamentStrc)
                            Try
                                patient.startDate = medTimeRead.Date
                                medicament.startMedDate = medTimeRead.Date
                            Catch ex As Exception
                                patient.startDate = referenceDate
                            End Try
                            patient.maxDate = patient.startDate
                            medicament = New medicamentStrc
                            ' Runs after Get_Patient_Data so that HOA_Times is looked up with the
                            ' new patient's names.
                            Get_Medicament_Data(medicament, currentRow)
                            medicament.qtyTotal = 0
                            medicament.morningLst = New List(Of intakeTimeStrc)
                            medicament.eveningLst = New List(Of intakeTimeStrc)
                            medicament.bedtimeLst = New List(Of intakeTimeStrc)
                            medicament.noonLst = New List(Of intakeTimeStrc)
                        End If

                        Try
                            intake = New intakeTimeStrc
                            intake.medDate = medTimeRead.Date
                            Try
                                ' Val reads the leading number of field 7; validateLine has
                                ' already checked that the field converts to Decimal.
                                intake.qty = CDec(Val(currentRow(7)))
                            Catch ex As Exception
                                intake.qty = 0
                            End Try
                            medicament.qtyTotal = medicament.qtyTotal + intake.qty

                            Dim indexDate As Integer = 0
                            Dim notFound As Boolean = False
                            If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then

                                ' A bucket keeps one entry per date: a second dose on a date
                                ' already present is summed into it, so 1 and 0.5 become 1.5. The
                                ' merged entry is removed and appended at the end, so list order
                                ' follows the last update rather than the date.
                                While indexDate < medicament.morningLst.Count And notFound = False
                                    If medicament.morningLst(indexDate).medDate = medTimeRead.Date Then
                                        Dim tempValue As intakeTimeStrc = New intakeTimeStrc
                                        tempValue.qty = intake.qty + medicament.morningLst(indexDate).qty
                                        tempValue.medDate = medTimeRead.Date
                                        medicament.morningLst.RemoveAt(indexDate)
                                        medicament.morningLst.Add(tempValue)
                                        notFound = True
                                    End If
                                    indexDate += 1
                                End While
                                ' The bucket's time shows the latest row's time, not the earliest.
                                medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                                If Not notFound Then
                                    medicament.morningLst.Add(intake)
                                End If

                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then

                                While indexDate < medicament.noonLst.Count And notFound = False
                                    If medicament.noonLst(indexDate).medDate = medTimeRead.Date Then
                                        Dim tempValue As intakeTimeStrc = New intakeTimeStrc
                                        tempValue.qty = intake.qty + medicament.noonLst(indexDate).qty
                                        tempValue.medDate = medTimeRead.Date
                                        medicament.noonLst.RemoveAt(indexDate)
                                        medicament.noonLst.Add(tempValue)
                                        notFound = True
                                    End If
                                    indexDate += 1
                                End While
                                medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                                If Not notFound Then
                                    medicament.noonLst.Add(intake)
                                End If

                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then

                                While indexDate < medicament.eveningLst.Count And notFound = False
                                    If medicament.eveningLst(indexDate).medDate = medTimeRead.Date Then
                                        Dim tempValue As intakeTimeStrc = New intakeTimeStrc
                                        tempValue.qty = intake.qty + medicament.eveningLst(indexDate).qty
                                        tempValue.medDate = medTimeRead.Date
                                        medicament.eveningLst.RemoveAt(indexDate)
                                        medicament.eveningLst.Add(tempValue)
                                        notFound = True
                                    End If
                                    indexDate += 1
                                End While
                                medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                                If Not notFound Then
                                    medicament.eveningLst.Add(intake)
                                End If

                            Else
                                While indexDate < medicament.bedtimeLst.Count And notFound = False
                                    If medicament.bedtimeLst(indexDate).medDate = medTimeRead.Date Then
                                        Dim tempValue As intakeTimeStrc = New intakeTimeStrc
                                        tempValue.qty = intake.qty + medicament.bedtimeLst(indexDate).qty
                                        tempValue.medDate = medTimeRead.Date
                                        medicament.bedtimeLst.RemoveAt(indexDate)
                                        medicament.bedtimeLst.Add(tempValue)
                                        notFound = True
                                    End If
                                    indexDate += 1
                                End While
                                medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                                If Not notFound Then
                                    medicament.bedtimeLst.Add(intake)
                                End If
                            End If
                            ' startDate and maxDate track the earliest and latest dose dates,
                            ' because one patient's rows are ordered by NDC and Rx number before
                            ' date and so need not arrive in date order.
                            If medTimeRead.Date < patient.startDate Then
                                patient.startDate = medTimeRead.Date
                            End If
                            If medTimeRead.Date > patient.maxDate Then
                                patient.maxDate = medTimeRead.Date
                            End If
                            If medTimeRead.Date < medicament.startMedDate Then
                                medicament.startMedDate = medTimeRead.Date
                            End If

                        Catch ex As Exception

                        End Try
                    Else
                        Result.Valid = False
                    End If

                Catch Ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Result.Valid = False
                    Dim Temp_Struc As Interface_Conversion_Message
                    Temp_Struc.Error_Field = -1
                    Temp_Struc.Error_Row = New List(Of String)
                    Temp_Struc.Message = "Invalid Line Format. Process aborted"
                    Temp_Struc.Severity = 2

                    Result.Warnings.Add(Temp_Struc)
                    Return Result
                End Try
                lastDataLine = currentRow
            End While
            ' The last open drug and patient are only stored here, after the loop, and the file is
            ' written only for a fully valid input.
            If Result.Valid Then
                patient.medicamentLst.Add(medicament)
                patient.nbDays = DateDiff(DateInterval.Day, patient.startDate, patient.maxDate) + 1
                patientLst.Add(patient)
                createFileMed(patientLst, outputFile)
            End If
            Try
                MyReader.Close()
                MyReader.Dispose()
            Catch
            End Try

        End Using


        Return Result

    End Function

    ''' <summary>
    ''' Builds the schedule-type line for a patient. "STD" is added when any drug whose intake field
    ''' lacks "PRN" has a form other than "ZZT", and "PRN" when any drug has no doses at all (intake
    ''' field "PRN0"). A patient with both gets "T STD PRN", one with only PRN gets "T  PRN" with
    ''' two spaces, and one with neither gets just "T ".
    ''' </summary>
    Private Function Create_T_Line(medicamentlst As List(Of medicamentStrc), startdate As Date) As String
        Dim HasPRN As Boolean = False
        Dim HasSTD As Boolean = False
        Dim Creation_Line As String
        For I = 0 To medicamentlst.Count - 1
            Creation_Line = createIntakefield(medicamentlst(I), startdate)
            If Creation_Line.Contains("PRN") Then
                HasPRN = True
            Else
                If medicamentlst(I).RxForm <> "ZZT" Then
                    HasSTD = True
                End If
            End If
        Next

        Creation_Line = "T "
        If HasSTD Then
            Creation_Line = Creation_Line & "STD"
        End If
        If HasPRN Then
            Creation_Line = Creation_Line & " PRN"
        End If

        Return Creation_Line

    End Function
    ''' <summary>
    ''' Writes the output file, overwriting it, as a "P" header line followed, for each patient, by
    ''' an "F" patient line, a "T" line from Create_T_Line and one "M" line per drug; each line is
    ''' passed separately through Cmn_NonSQL.AES_Encrypt.
    ''' </summary>
    Private Sub createFileMed(liste As List(Of patientStrc), outputFile As String)

        Dim outFichier As System.IO.StreamWriter
        Dim newData As String
        Dim MedForm As String
        Dim Tab As String = ","
        Dim patientCode As String = "P"
        Dim ficheCode As String = "F"
        Dim intCode As String = "M"
        Dim negDate As New Date(1900, 1, 1)
        outFichier = My.Computer.FileSystem.OpenTextFileWriter(outputFile, False)
        newData = patientCode

        outFichier.WriteLine(Cmn_NonSQL.AES_Encrypt(newData))

        If liste.Count > 0 Then
            For j As Integer = 0 To liste.Count - 1
                newData = ficheCode
                newData = newData + liste(j).patientID + Tab
                newData = newData + liste(j).patientName + Tab
                newData = newData + liste(j).patientBirthName + Tab
                newData = newData + liste(j).patientBirthDate + Tab
                newData = newData + liste(j).patientAdr1 + Tab
                newData = newData + liste(j).patientAdr2 + Tab
                newData = newData + liste(j).patientCity + Tab
                newData = newData + liste(j).patientState + Tab
                newData = newData + liste(j).patientZip + Tab
                newData = newData + liste(j).patientPhone + Tab
                ' A patient without a found start date gets the current date.
                If liste(j).startDate = negDate Then
                    newData = newData + Format(Now, "yyyy-MM-dd") + Tab
                Else
                    newData = newData + Format(liste(j).startDate, "yyyy-MM-dd") + Tab
                End If
                newData = newData + liste(j).nbDays.ToString + Tab
                newData = newData + liste(j).patientLanguage + Tab
                newData = newData + liste(j).patientLocation + Tab
                newData = newData + liste(j).patientFacility
                outFichier.WriteLine(Cmn_NonSQL.AES_Encrypt(newData))

                outFichier.WriteLine(Cmn_NonSQL.AES_Encrypt(Create_T_Line(liste(j).medicamentLst, liste(j).startDate)))


                For k As Integer = 0 To liste(j).medicamentLst.Count - 1
                    If liste(j).medicamentLst(k).RxForm IsNot Nothing Then
                        ' Forms are normalized: anything containing TABLET or starting with TAB,
                        ' SL TAB or EFFER TAB becomes "TAB"; CAPSULE, CHEW, CAP or EC CAP become
                        ' "CAP"; LOZENGE becomes "LOZ"; other forms are kept uppercased. Order
                        ' matters, so "CHEWABLE TABLET" contains TABLET and becomes "TAB" before
                        ' the CHEW test is reached.
                        If liste(j).medicamentLst(k).RxForm.ToUpper.Contains("TABLET") Or
                           liste(j).medicamentLst(k).RxForm.ToUpper.StartsWith("TAB ") Or
                           liste(j).medicamentLst(k).RxForm.ToUpper.StartsWith("SL TAB ") Or
                           liste(j).medicamentLst(k).RxForm.ToUpper.StartsWith("EFFER TAB ") Or
                           liste(j).medicamentLst(k).RxForm.ToUpper.Trim = "TAB" Then
                            MedForm = "TAB"
                        ElseIf liste(j).medicamentLst(k).RxForm.ToUpper.Contains("CAPSULE") Or
                               liste(j).medicamentLst(k).RxForm.ToUpper.Contains("CHEW") Or
                               liste(j).medicamentLst(k).RxForm.ToUpper.StartsWith("CAP ") Or
                               liste(j).medicamentLst(k).RxForm.ToUpper.StartsWith("EC CAP ") Or
                               liste(j).medicamentLst(k).RxForm.ToUpper.Trim = "CAP" Then
                            MedForm = "CAP"
                        Else
                            If liste(j).medicamentLst(k).RxForm.ToUpper.Contains("LOZENGE") Then
                                MedForm = "LOZ"
                            Else
                                MedForm = liste(j).medicamentLst(k).RxForm.ToUpper
                            End If
                        End If
                    Else
                        MedForm = ""
                    End If
                    newData = intCode
                    newData = newData + liste(j).medicamentLst(k).RxNumber + Tab
                    newData = newData + liste(j).medicamentLst(k).RxName + Tab
                    newData = newData + MedForm + Tab
                    newData = newData + liste(j).medicamentLst(k).RxDesc + Tab
                    newData = newData + liste(j).medicamentLst(k).qtyTotal.ToString + Tab
                    newData = newData + liste(j).medicamentLst(k).RxInstructions + Tab
                    newData = newData + liste(j).medicamentLst(k).PrescFullname + Tab
                    ' Commas in the intake field become periods, so a culture that formats
                    ' quantities with a decimal comma cannot add columns to the line.
                    newData = newData + createIntakefield(liste(j).medicamentLst(k), liste(j).startDate).Replace(",", ".") + Tab
                    newData = newData + liste(j).medicamentLst(k).NDC + Tab
                    newData = newData + liste(j).medicamentLst(k).Refills + Tab
                    newData = newData + liste(j).medicamentLst(k).Copies + Tab
                    newData = newData + liste(j).medicamentLst(k).Drug_Mfg + Tab
                    ' Empty column between manufacturer and lot number.
                    newData = newData + Tab
                    newData = newData + liste(j).medicamentLst(k).Batchno + Tab
                    newData = newData + liste(j).medicamentLst(k).Expiry + Tab
                    ' Sixteen empty columns follow the expiry date, keeping the four dose times at
                    ' fixed positions at the end of the line.
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab
                    newData = newData + Tab + Tab + Tab
                    newData = newData + Tab + Tab + Tab + Tab
                    newData = newData + liste(j).medicamentLst(k).AM_Time + Tab
                    newData = newData + liste(j).medicamentLst(k).PM_Time + Tab
                    newData = newData + liste(j).medicamentLst(k).SP_Time + Tab
                    newData = newData + liste(j).medicamentLst(k).HS_Time + Tab

                    outFichier.WriteLine(Cmn_NonSQL.AES_Encrypt(newData))

                Next
            Next
        Else
            ' With no patients, the header text "P" is written a second time.
            outFichier.WriteLine(Cmn_NonSQL.AES_Encrypt(newData))
        End If

        outFichier.Close()

    End Sub

    ''' <summary>
    ''' Checks one row and returns False at the first problem, usually after clearing Result.Valid
    ''' and adding a severity 2 warning carrying the row's fields. The checks run in this order:
    ''' null row, field count from 26 to 29, patient name, patient ID, date, time, quantity, NDC
    ''' length. As a side effect it sets medTimeRead for the caller.
    ''' </summary>
    Private Function validateLine(row As String()) As Boolean

        If row Is Nothing Then
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = -1
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Empty File"
            Temp_Struc.Severity = 2
            Result.Warnings.Add(Temp_Struc)
            Return False
        End If
        If row.Length < 26 Or row.Length > 29 Then
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = -1
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Invalid Number of fields in file Line"
            Temp_Struc.Severity = 2
            Result.Warnings.Add(Temp_Struc)
            Return False
        End If
        If row(0).ToString.Trim.Length = 0 Then
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = 0
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Patient Name is empty"
            Temp_Struc.Severity = 2
            Temp_Struc.Error_Row = New List(Of String)

            For I = 0 To row.Length - 1
                Temp_Struc.Error_Row.Add(row(I))
            Next
            Result.Warnings.Add(Temp_Struc)
            Return False
        End If
        If row(1).ToString.Trim.Length = 0 Then
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = 1
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Patient ID is empty"
            Temp_Struc.Severity = 2
            Temp_Struc.Error_Row = New List(Of String)

            For I = 0 To row.Length - 1
                Temp_Struc.Error_Row.Add(row(I))
            Next
            Result.Warnings.Add(Temp_Struc)
            Return False
        End If
        ' Field 8 must be exactly eight characters in yyyyMMdd form; any other length returns
        ' False with no warning of its own, and executeTranslate then marks the result invalid.
        If row(8).ToString().Trim.Length = 8 Then
            Try
                medTimeRead = Date.ParseExact(row(8).ToString().Trim, "yyyyMMdd", Nothing)
            Catch ex As Exception
                Result.Valid = False
                Dim Temp_Struc As Interface_Conversion_Message
                Temp_Struc.Error_Field = 8
                Temp_Struc.Error_Row = New List(Of String)
                Temp_Struc.Message = "Invalid Date format in File" & row(8).ToString
                Temp_Struc.Severity = 2
                Temp_Struc.Error_Row = New List(Of String)

                For I = 0 To row.Length - 1
                    Temp_Struc.Error_Row.Add(row(I))
                Next
                Result.Warnings.Add(Temp_Struc)
                Return False
            End Try
        Else
            Return False

        End If

        ' Field 9 is optional; when it is blank, medTimeRead stays at midnight of the field 8
        ' date, which lands in the bedtime bucket unless Morning_Time is midnight.
        If Len(row(9).ToString().Trim) > 0 Then
            Try
                ' The time is first converted by Return_Military_Time to HHmm, then rejoined with
                ' field 8 and parsed as a full timestamp.
                medTimeRead = Date.ParseExact(Cmn_NonSQL.Return_Military_Time(row(9), "HHmm").ToString, "HHmm", Nothing)
                medTimeRead = Date.ParseExact(row(8).ToString & Format(medTimeRead, "HHmm"), "yyyyMMddHHmm", Nothing)
            Catch ex As Exception
                ' This failure adds a warning without clearing Result.Valid here; executeTranslate
                ' clears it on the False return.
                Dim Temp_Struc As Interface_Conversion_Message
                Temp_Struc.Error_Field = 9
                Temp_Struc.Error_Row = New List(Of String)
                Temp_Struc.Message = "Invalid Time format in File : " & row(9).ToString()
                Temp_Struc.Severity = 2
                Temp_Struc.Error_Row = New List(Of String)

                For I = 0 To row.Length - 1
                    Temp_Struc.Error_Row.Add(row(I))
                Next
                Result.Warnings.Add(Temp_Struc)
                Return False
            End Try
        End If

        Try
            ' Only checks that field 7 converts to Decimal; the value is read again later with
            ' Val.
            Dim QtyValue As Decimal = CDec(row(7))
        Catch ex As Exception
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = 7
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Invalid Qty : " & row(7).ToString()
            Temp_Struc.Severity = 2
            Temp_Struc.Error_Row = New List(Of String)

            For I = 0 To row.Length - 1
                Temp_Struc.Error_Row.Add(row(I))
            Next
            Result.Warnings.Add(Temp_Struc)
            Return False
        End Try

        ' The trimmed NDC must be 9 to 11 characters long.
        If row(6).ToString.Trim.Length < 9 Or row(6).ToString.Trim.Length > 11 Then
            Result.Valid = False
            Dim Temp_Struc As Interface_Conversion_Message
            Temp_Struc.Error_Field = 6
            Temp_Struc.Error_Row = New List(Of String)
            Temp_Struc.Message = "Invalid NDC : " & row(6).ToString()
            Temp_Struc.Severity = 2
            Temp_Struc.Error_Row = New List(Of String)

            For I = 0 To row.Length - 1
                Temp_Struc.Error_Row.Add(row(I))
            Next
            Result.Warnings.Add(Temp_Struc)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Encodes a drug's dose schedule as four bucket parts (morning, noon, evening, bedtime) joined
    ''' by ";". A bucket part is its first quantity, then "^", then its entries' day numbers joined
    ''' by ":", where day 1 is startDate; an empty bucket is "0". Morning doses of 1 on days 1 and 3
    ''' and an evening dose of 2 on day 2 give "1^1:3;0;2^2;0". No doses at all gives "PRN0", and a
    ''' bucket whose quantities differ turns the whole result into "XXXX".
    ''' </summary>
    Private Function createIntakefield(medicament As medicamentStrc, startDate As Date) As String

        Dim actualQty As Decimal = 0
        Dim qtyIsSame As Boolean = True
        Dim IndexTime As Integer = 0
        Dim sep1 As String = ";"
        Dim sep2 As String = ":"
        Dim sep3 As String = "^"
        Dim PRN As String = "PRN0"
        Dim today As String = "XXXX"
        Dim results As String = ""

        If medicament.morningLst.Count = 0 And medicament.noonLst.Count = 0 And medicament.eveningLst.Count = 0 And medicament.bedtimeLst.Count = 0 Then
            results = PRN
        Else
            If medicament.morningLst.Count > 0 Then

                ' actualQty holds the first quantity rounded to two decimals, and each entry is
                ' compared with it at that rounding.
                actualQty = Format(medicament.morningLst(IndexTime).qty, "#0.00")
                Do While qtyIsSame And IndexTime < medicament.morningLst.Count
                    If IndexTime = 0 Then
                        results = medicament.morningLst(0).qty.ToString & sep3
                    Else
                        results = results & sep2
                    End If

                    If Format(medicament.morningLst(IndexTime).qty, "#0.00") <> actualQty Then
                        ' A differing quantity replaces everything built so far with "XXXX" and,
                        ' through qtyIsSame, skips the remaining buckets.
                        results = today
                        qtyIsSame = False
                    Else
                        DateDiff(DateInterval.Day, medicament.morningLst(IndexTime).medDate, startDate)
                        ' Day numbers count from startDate, the patient's earliest dose date, so a
                        ' dose on that date is day 1; entries appear in list order, which may not
                        ' be date order.
                        results = results & (Math.Abs(DateDiff(DateInterval.Day, medicament.morningLst(IndexTime).medDate, startDate)) + 1).ToString
                        IndexTime += 1
                    End If
                Loop
            Else
                ' An empty morning bucket starts the string with "0", and each later bucket is
                ' prefixed with ";".
                results = results & "0"
            End If

            actualQty = 0
            IndexTime = 0
            If qtyIsSame Then
                If medicament.noonLst.Count > 0 Then

                    If actualQty = 0 Then

                        actualQty = Format(medicament.noonLst(IndexTime).qty, "#0.00")

                    End If
                    Do While qtyIsSame And IndexTime < medicament.noonLst.Count
                        If IndexTime = 0 Then
                            results = results & sep1 & medicament.noonLst(0).qty.ToString & sep3
                        Else
                            results = results & sep2
                        End If

                        If Format(medicament.noonLst(IndexTime).qty, "#0.00") <> actualQty Then
                            results = today
                            qtyIsSame = False
                        Else
                            results = results & (Math.Abs(DateDiff(DateInterval.Day, medicament.noonLst(IndexTime).medDate, startDate)) + 1).ToString
                            IndexTime += 1
                        End If
                    Loop
                Else
                    results = results & sep1 & "0"
                End If
            End If
            actualQty = 0
            IndexTime = 0
            If qtyIsSame Then
                If medicament.eveningLst.Count > 0 Then

                    If actualQty = 0 Then

                        actualQty = Format(medicament.eveningLst(IndexTime).qty, "#0.00")

                    End If

                    Do While qtyIsSame And IndexTime < medicament.eveningLst.Count
                        If IndexTime = 0 Then
                            results = results & sep1 & medicament.eveningLst(0).qty.ToString & sep3
                        Else
                            results = results & sep2
                        End If

                        If Format(medicament.eveningLst(IndexTime).qty, "#0.00") <> actualQty Then
                            results = today
                            qtyIsSame = False
                        Else
                            results = results & (Math.Abs(DateDiff(DateInterval.Day, medicament.eveningLst(IndexTime).medDate, startDate)) + 1).ToString
                            IndexTime += 1
                        End If
                    Loop
                Else
                    results = results & sep1 & "0"
                End If
            End If
            actualQty = 0
            IndexTime = 0
            If qtyIsSame Then
                If medicament.bedtimeLst.Count > 0 Then

                    If actualQty = 0 Then

                        actualQty = Format(medicament.bedtimeLst(IndexTime).qty, "#0.00")

                    End If

                    Do While qtyIsSame And IndexTime < medicament.bedtimeLst.Count
                        If IndexTime = 0 Then
                            results = results & sep1 & medicament.bedtimeLst(0).qty.ToString & sep3
                        Else
                            results = results & sep2
                        End If

                        If Format(medicament.bedtimeLst(IndexTime).qty, "#0.00") <> actualQty Then
                            results = today
                            qtyIsSame = False
                        Else
                            results = results & (Math.Abs(DateDiff(DateInterval.Day, medicament.bedtimeLst(IndexTime).medDate, startDate)) + 1).ToString
                            IndexTime += 1
                        End If
                    Loop
                Else
                    results = results & sep1 & "0"
                End If
            End If
        End If
        Return results
    End Function
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Dispose only shrinks currentRow to a single element, and disposedValue makes repeated
        ' calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ReDim currentRow(0)
            End If
        End If
        Me.disposedValue = True

    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
