' Converts a "~"-separated file of medication rows into a comma-separated patient, medication and
' intake file, passing each output line through Cmn_NonSQL.AES_Encrypt. executeTranslate reads the
' rows with TextFieldParser and checks each one with validateLine, which also parses the row's
' date and time into the shared medTimeRead field. It then groups consecutive rows into patients
' by column 1 and into medications by Rx number. Get_Patient_Data and Get_Med_Data both read the
' shared currentRow and must run in that order, because Get_Med_Data passes the FN and LN set by
' Get_Patient_Data to Common.Find_Intake_Time_To_Use, whose boundaries sort each dose into a
' morning, noon, evening or bedtime list. When every row is valid, createFileMed writes the file,
' using createIntakefield to encode each medication's schedule, and all problems are collected as
' warnings in the shared Result.
Imports Common.Non_SQL
Public Class McKesson
    Implements IDisposable

    ''' <summary>
    ''' Zero-based column positions in each input row; LC_Patient_phone, at 40, is the highest, and
    ''' validateLine uses it as the minimum row length.
    ''' </summary>
    Private Const LC_Patient_Name = 20
    Private Const LC_Patient_ID = 22
    Private Const LC_Unit = 7
    Private Const LC_Room = 3
    Private Const LC_Bed = 4
    Private Const LC_NDC = 5
    Private Const LC_Qty = 6
    Private Const LC_Date = 7
    Private Const LC_Time = 8
    Private Const LC_RxNo = 2
    Private Const LC_Facility = 30
    Private Const LC_Doctor = 9
    Private Const LC_Instructions = 12
    Private Const LC_Patient_address = 24
    Private Const LC_Patient_city = 28
    Private Const LC_Patient_state = 27
    Private Const LC_Patient_zip = 26
    Private Const LC_Patient_phone = 40
    Private Const LC_Patient_birthdate = 29
    Private Const LC_Patient_language = 19
    Private Const LC_lotno_batchno = 20
    Private Const LC_expiry = 21
    Private Const LC_description = 22
    Private Const LC_Drug_form = 7
    Private Const LC_refills = 24
    Private Const LC_brandname = 25
    Private Const LC_manufacturer = 26
    Private Const LC_Drug_Name = 4
    Private Const LC_Drug_Strength = 27


    ''' <summary>
    ''' Set by validateLine from the row's date and time fields and read by executeTranslate for
    ''' that same row; when a row's date field is blank, validateLine leaves the previous value in
    ''' place.
    ''' </summary>
    Private medTimeRead As Date = Nothing
    ''' <summary>
    ''' Fields of the row being processed; Get_Patient_Data and Get_Med_Data read from it, so
    ''' executeTranslate assigns it before calling them.
    ''' </summary>
    Private currentRow() As String
    ''' <summary>
    ''' Text substituted for commas inside field values so that they cannot add columns to the
    ''' comma-separated output.
    ''' </summary>
    Dim replaceComma As String = "&comma"

    ''' <summary>
    ''' Marker date compared with medTimeRead.Date; a row whose parsed date equals it records no
    ''' intake, and a patient whose start date equals it is treated as having no dated doses.
    ''' </summary>
    Public datePRN As Date = CDate("01/01/1900")
    ''' <summary>
    ''' Shared with validateLine, which appends warnings to it; executeTranslate resets Valid and
    ''' both lists at the start of each call.
    ''' </summary>
    Private Result As Return_Convert_Struc_V2
    ''' <summary>
    ''' Time-of-day slot boundaries, refreshed only when Get_Med_Data runs, that is on the first row
    ''' of each new patient or Rx number; later rows of the same Rx are sorted with the boundaries
    ''' fetched for its first row.
    ''' </summary>
    Private HOA_Times As HOA_Times
    ''' <summary>
    ''' First and last name split from the patient name by Get_Patient_Data and passed on by
    ''' Get_Med_Data; they carry over between rows until the next patient is read.
    ''' </summary>
    Private FN As String
    Private LN As String

    ''' <summary>
    ''' One dated quantity within a time slot; executeTranslate keeps at most one entry per date in
    ''' each slot list by adding the quantities of rows with the same date.
    ''' </summary>
    Public Structure intakeTimeStrc
        Dim medDate As Date
        Dim qty As Decimal

    End Structure
    ''' <summary>
    ''' One medication (one Rx number) of a patient; qtyTotal sums the absolute quantity of every
    ''' dated row, the four lists hold per-date quantities by slot, and the four time strings keep
    ''' the 12-hour time of the last dose placed in each slot.
    ''' </summary>
    Public Structure medicamentStrc

        Dim mMnemonic As String
        Dim doctorName As String
        Dim orderNumber As String
        Dim orderInstructions As String
        Dim bagType As String
        Dim NDC As String
        Dim lotno_batchno As String
        Dim expiry As String
        Dim description As String
        Dim Drug_form As String
        Dim Drug_Name As String
        Dim refills As String
        Dim brandname As String
        Dim manufacturer As String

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
    ''' startDate and maxDate span the earliest and latest dose dates seen for the patient, and
    ''' nbDays is derived from them when the patient is closed.
    ''' </summary>
    Public Structure patientStrc
        Dim patientName As String
        Dim patientID As String
        Dim BirthDate As String
        Dim Address1 As String
        Dim City As String
        Dim State As String
        Dim Zip As String
        Dim Phone As String
        Dim Facility As String
        Dim patientUnit As String
        Dim Location As String  'Room Bed
        Dim Language As String
        Dim startDate As Date
        Dim maxDate As Date
        Dim nbDays As Integer
        Dim medicamentLst As List(Of medicamentStrc)
        Dim patientStatus As Boolean

    End Structure

    ''' <summary>
    ''' Fills the medication's descriptive fields from currentRow, replacing commas with
    ''' replaceComma, clears the four slot times and fetches the slot boundaries into HOA_Times; it
    ''' relies on FN and LN already being set for the current patient.
    ''' </summary>
    Public Sub Get_Med_Data(ByRef medicament As medicamentStrc)
        medicament.doctorName = currentRow(LC_Doctor).Replace(",", replaceComma)
        medicament.orderNumber = currentRow(LC_RxNo).Replace(",", replaceComma)
        medicament.orderInstructions = currentRow(LC_Instructions).Replace(",", replaceComma)

        medicament.NDC = currentRow(LC_NDC).Replace(",", replaceComma)
        medicament.lotno_batchno = currentRow(LC_lotno_batchno).Replace(",", replaceComma)
        medicament.refills = currentRow(LC_refills).Replace(",", replaceComma)
        ' A refills value beginning with a minus sign is written as 0.
        If medicament.refills.Trim.ToString.StartsWith("-") Then medicament.refills = "0"
        medicament.manufacturer = currentRow(LC_manufacturer).Replace(",", replaceComma)
        medicament.Drug_form = currentRow(LC_Drug_form).Replace(",", replaceComma)
        medicament.Drug_Name = currentRow(LC_Drug_Name).Replace(",", replaceComma)
        ' Appends the strength unless the name already contains it, so name "ABC" with strength
        ' "10 MG" becomes "ABC 10 MG"; a blank strength trims to an empty string, which Contains
        ' always finds, so nothing is appended.
        If Not medicament.Drug_Name.Contains(currentRow(LC_Drug_Strength).Trim) Then medicament.Drug_Name &= " " & currentRow(LC_Drug_Strength).Trim.Replace(",", replaceComma)
        medicament.brandname = currentRow(LC_brandname).Replace(",", replaceComma)
        medicament.description = currentRow(LC_description).Replace(",", replaceComma)
        medicament.expiry = currentRow(LC_expiry).Replace(",", replaceComma)
        ' Slot times start empty and are filled by executeTranslate as doses are sorted into
        ' slots; an empty slot time is written as an empty column.
        medicament.AM_Time = ""
        medicament.PM_Time = ""
        medicament.SP_Time = ""
        medicament.HS_Time = ""

        ' The lookup receives the raw facility and birth date fields from the row together with
        ' the comma-replaced NDC, drug name and Rx number.
        HOA_Times = Common.Find_Intake_Time_To_Use(currentRow(LC_Facility), FN, LN, currentRow(LC_Patient_birthdate), Config.Common, medicament.NDC, medicament.Drug_Name, medicament.orderNumber)

    End Sub

    ''' <summary>
    ''' Copies the patient fields from currentRow and splits the name into LN and FN at its first
    ''' comma; the name is the only field kept without comma replacement, which lets createFileMed
    ''' use that comma to split it into two output columns.
    ''' </summary>
    Public Sub Get_Patient_Data(ByRef patient As patientStrc, ByVal Cfg As Config_Struc)

        patient.patientName = currentRow(LC_Patient_Name)
        patient.patientID = currentRow(LC_Patient_ID).Replace(",", replaceComma)
        patient.patientUnit = currentRow(LC_Unit).Replace(",", replaceComma)
        patient.Location = currentRow(LC_Room).Replace(",", replaceComma) & "/" & currentRow(LC_Bed).Replace(",", replaceComma)
        patient.Facility = currentRow(LC_Facility).Replace(",", replaceComma)
        patient.Language = currentRow(LC_Patient_language).Replace(",", replaceComma)
        patient.Address1 = currentRow(LC_Patient_address).Replace(",", replaceComma)
        patient.BirthDate = currentRow(LC_Patient_birthdate).Replace(",", replaceComma)
        ' An eight-character birth date gets a slash after its fourth and sixth characters, giving
        ' yyyy/MM/dd when the input is yyyyMMdd; values of any other length are kept unchanged.
        If patient.BirthDate.Trim.Length = 8 Then
            patient.BirthDate = patient.BirthDate.Substring(0, 4) & "/" & patient.BirthDate.Substring(4, 2) & "/" & patient.BirthDate.Substring(6, 2)
        End If

        Try
            ' With no comma IndexOf returns -1 and Substring throws, so the catch keeps the whole
            ' name as the last name; "Last, First" gives LN "Last".
            LN = patient.patientName.Substring(0, patient.patientName.IndexOf(",")).Trim
        Catch ex As Exception
            LN = patient.patientName
        End Try

        Try
            ' Takes everything after the first comma, trimmed, so "Last, First" gives FN "First",
            ' and a name without a comma gives an empty first name.
            FN = If(patient.patientName.IndexOf(",") < 0, "", patient.patientName.Substring(patient.patientName.IndexOf(",") + 1, patient.patientName.Length - patient.patientName.IndexOf(",") - 1).Trim)
        Catch ex As Exception
            FN = ""
        End Try


        patient.City = currentRow(LC_Patient_city).Replace(",", replaceComma)
        patient.State = currentRow(LC_Patient_state).Replace(",", replaceComma)
        patient.Zip = currentRow(LC_Patient_zip).Replace(",", replaceComma)
        patient.Phone = currentRow(LC_Patient_phone).Replace(",", replaceComma)

    End Sub

    ''' <summary>
    ''' Builds the field descriptors attached to Result.Field_List; Field_Format and Field_Type are
    ''' set only when they change, so each later entry takes the values left by earlier assignments,
    ''' e.g. "Store" through "NDC" keep the "String" type set for "Sold".
    ''' </summary>
    Public Function Build_Field_List() As List(Of Interface_Fields)
        Dim ifields As New List(Of Interface_Fields)
        Dim ifield As Interface_Fields

        ifield.Field_Name = "Sold"
        ifield.Field_Format = "*"
        ifield.Field_Type = "String"
        ifields.Add(ifield)

        ifield.Field_Name = "Store"
        ifields.Add(ifield)

        ifield.Field_Name = "RxNo"
        ifields.Add(ifield)

        ifield.Field_Name = "Fill"
        ifields.Add(ifield)

        ifield.Field_Name = "Product"
        ifields.Add(ifield)

        ifield.Field_Name = "NDC"
        ifields.Add(ifield)

        ' Qty, the two payment amounts, Most Recent Price and Display_TP_Amt are typed Single and
        ' Days is Integer; every other entry is String.
        ifield.Field_Name = "Qty"
        ifield.Field_Type = "Single"
        ifields.Add(ifield)

        ifield.Field_Name = "Unit"
        ifield.Field_Type = "String"
        ifields.Add(ifield)

        ifield.Field_Name = "Days"
        ifield.Field_Type = "Integer"
        ifields.Add(ifield)

        ifield.Field_Name = "Presc Last Name"
        ifield.Field_Type = "String"
        ifields.Add(ifield)

        ifield.Field_Name = "Presc First Name"
        ifields.Add(ifield)

        ifield.Field_Name = "TP Total Amt Paid"
        ifield.Field_Type = "Single"
        ifields.Add(ifield)

        ' Inherits the Single type set for the previous entry.
        ifield.Field_Name = "PT Pay amt total"
        ifields.Add(ifield)

        ifield.Field_Name = "Primary TP Name"
        ifield.Field_Type = "String"
        ifields.Add(ifield)

        ifield.Field_Name = "Prior Auth"
        ifields.Add(ifield)

        ifield.Field_Name = "LOF"
        ifields.Add(ifield)

        ifield.Field_Name = "Most Recent Price"
        ifield.Field_Type = "Single"
        ifields.Add(ifield)

        ifield.Field_Name = "Adj Date"
        ifield.Field_Type = "String"
        ifields.Add(ifield)

        ifield.Field_Name = "Phone Number"
        ifields.Add(ifield)

        ifield.Field_Name = "Fax Number"
        ifields.Add(ifield)

        ifield.Field_Name = "Last Name"
        ifields.Add(ifield)

        ifield.Field_Name = "First Name"
        ifields.Add(ifield)

        ifield.Field_Name = "ID"
        ifields.Add(ifield)

        ifield.Field_Name = "Partner Code"
        ifields.Add(ifield)

        ifield.Field_Name = "Address1"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient Address2"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient Zip"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient State"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient City"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient DOB"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility Name"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility Address1"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility Address2"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility Zip"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility State"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility City"
        ifields.Add(ifield)

        ifield.Field_Name = "Facility TaxID"
        ifields.Add(ifield)

        ifield.Field_Name = "Claim auth No"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient Middle Name"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient Suffix"
        ifields.Add(ifield)

        ifield.Field_Name = "Patient Phone"
        ifields.Add(ifield)

        ifield.Field_Name = "Is_Summary"
        ifields.Add(ifield)

        ifield.Field_Name = "Display_TP_Amt"
        ifield.Field_Type = "Single"
        ifields.Add(ifield)

        Return ifields

    End Function
    ''' <summary>
    ''' Reads infile row by row, builds the patients and medications in memory, then writes
    ''' outputFile only if every row was valid. The first row is handled apart to open the first
    ''' patient and medication. Each later row either continues the current medication, starts a new
    ''' medication for the same patient, or closes the current patient and opens another. Returns
    ''' Result with Valid, the field list and any warnings.
    ''' </summary>
    Public Function executeTranslate(ByVal infile As String, ByVal outputFile As String, ByVal Cfg As Config_Struc) As Return_Convert_Struc_V2
        Dim patientLst As New List(Of patientStrc)

        ' Row read just before currentRow; the patient column and the Rx number are compared
        ' against it to decide the grouping.
        Dim previousRow() As String
        ' currentMedicament and currentPatient are built up across rows and are added to their
        ' lists only when a later row or the end of the file closes them.
        Dim currentMedicament As medicamentStrc
        Dim currentIntake As intakeTimeStrc

        Dim currentPatient As patientStrc

        ' Result is reset for each call, and warnings added by validateLine during this call
        ' accumulate in the new list.
        Result.Valid = False
        Result.Field_List = New List(Of Interface_Fields)
        Result.Warnings = New List(Of Interface_Conversion_Message)
        Result.Field_List.AddRange(Build_Field_List)

        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(infile)
            parser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            ' Fields are split on "~" with quotes treated as ordinary characters, so commas inside
            ' fields survive and are replaced later with replaceComma.
            parser.Delimiters = New String() {"~"}
            parser.HasFieldsEnclosedInQuotes = False

            Try
                ' If the first row fails validation, Valid stays False; because later rows require
                ' Valid, no further rows are grouped and no output is written.
                currentRow = parser.ReadFields()
                If validateLine(currentRow) Then
                    Result.Valid = True
                    previousRow = currentRow
                    currentPatient = New patientStrc
                    Get_Patient_Data(currentPatient, Cfg)

                    currentPatient.medicamentLst = New List(Of medicamentStrc)

                    ' A row whose parsed date equals datePRN opens the patient with datePRN as its
                    ' start date and records no dated intake.
                    If medTimeRead.Date <> datePRN Then
                        currentPatient.startDate = medTimeRead.Date
                        currentMedicament.startMedDate = medTimeRead.Date
                    Else
                        currentPatient.startDate = datePRN
                    End If

                    ' maxDate starts equal to startDate and is pushed forward only by later rows.
                    currentPatient.maxDate = currentPatient.startDate
                    currentMedicament = New medicamentStrc

                    ' Get_Patient_Data has to run first, because Get_Med_Data passes the FN and LN
                    ' it set to the slot lookup.
                    Get_Med_Data(currentMedicament)
                    currentMedicament.qtyTotal = 0
                    currentMedicament.morningLst = New List(Of intakeTimeStrc)
                    currentMedicament.eveningLst = New List(Of intakeTimeStrc)
                    currentMedicament.bedtimeLst = New List(Of intakeTimeStrc)
                    currentMedicament.noonLst = New List(Of intakeTimeStrc)
                    If medTimeRead.Date <> datePRN Then
                        currentIntake = New intakeTimeStrc
                        currentIntake.medDate = medTimeRead.Date
                        ' page 32 of the specifications
                        Try
                            ' Val reads the leading numeric part of the field, so "2 tabs" yields
                            ' 2 and non-numeric text yields 0; negative quantities are made
                            ' positive on the next line.
                            currentIntake.qty = CDec(Val(currentRow(LC_Qty)))
                        Catch ex As Exception
                            currentIntake.qty = 0
                        End Try

                        If currentIntake.qty < 0 Then currentIntake.qty *= -1
                        currentMedicament.qtyTotal += currentIntake.qty
                        ' Slots are chosen by time of day: from Morning_Time up to Noon_Time is
                        ' morning, then up to Evening_Time is noon, then up to Bedtime_Time is
                        ' evening, and anything else, including times before Morning_Time, is
                        ' bedtime. With boundaries of 08:00, 12:00, 17:00 and 21:00, a 13:30 dose
                        ' goes to noonLst and sets PM_Time to "01:30 PM".
                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then 'morning
                            currentMedicament.morningLst.Add(currentIntake)
                            currentMedicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then 'noon
                            currentMedicament.noonLst.Add(currentIntake)
                            currentMedicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then 'evening
                            currentMedicament.eveningLst.Add(currentIntake)
                            currentMedicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                        Else
                            currentMedicament.bedtimeLst.Add(currentIntake)
                            currentMedicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                        End If
                    End If
                Else
                    Result.Valid = False
                End If
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                Result.Valid = False

                Dim message As New Interface_Conversion_Message
                message.Error_Field = -1
                message.Error_Row = New List(Of String)
                message.Message = "Invalid Line Format"
                message.Severity = 2
                Result.Warnings.Add(message)

            End Try

            ' Each later row is grouped only against the row just before it, so the input must
            ' list each patient's rows together and each medication's rows together; a patient
            ' reappearing after another patient becomes a separate patient entry.
            Do While Not parser.EndOfData
                Try
                    currentRow = parser.ReadFields()

                    ' validateLine runs before the Valid check, so every remaining row is still
                    ' validated and its warnings collected after an earlier failure, while rows
                    ' are grouped only as long as Valid is True.
                    If validateLine(currentRow) AndAlso Result.Valid Then


                        ' Column 1 identifies the patient for grouping; a change of Rx number for
                        ' the same patient closes the current medication and opens a new one.
                        If currentRow(1) = previousRow(1) Then
                            If currentRow(LC_RxNo).ToString <> previousRow(LC_RxNo).ToString Then
                                ' The finished medication is stored before currentMedicament is
                                ' replaced; the patient's start and end dates are kept, since they
                                ' span all of the patient's medications.
                                currentPatient.medicamentLst.Add(currentMedicament)
                                currentMedicament = New medicamentStrc
                                Get_Med_Data(currentMedicament)
                                currentMedicament.qtyTotal = 0
                                If medTimeRead.Date <> datePRN Then
                                    currentMedicament.startMedDate = medTimeRead.Date
                                Else
                                    currentMedicament.startMedDate = datePRN
                                End If

                                currentMedicament.morningLst = New List(Of intakeTimeStrc)
                                currentMedicament.eveningLst = New List(Of intakeTimeStrc)
                                currentMedicament.bedtimeLst = New List(Of intakeTimeStrc)
                                currentMedicament.noonLst = New List(Of intakeTimeStrc)

                            End If

                        Else
                            ' A new patient closes the current one: its last medication is stored,
                            ' nbDays is computed and the patient is added to patientLst before a
                            ' new patient and medication are opened from this row. A startDate on
                            ' day 3 and a maxDate on day 9 give 6 + 1 = 7 days, and a patient
                            ' starting at datePRN keeps nbDays at 0.
                            currentPatient.medicamentLst.Add(currentMedicament)
                            If currentPatient.startDate <> datePRN Then currentPatient.nbDays = DateDiff("d", currentPatient.startDate, currentPatient.maxDate) + 1
                            patientLst.Add(currentPatient)
                            currentPatient = New patientStrc
                            Get_Patient_Data(currentPatient, Cfg)
                            currentPatient.medicamentLst = New List(Of medicamentStrc)
                            If medTimeRead.Date <> datePRN Then
                                currentPatient.startDate = medTimeRead.Date
                                currentMedicament.startMedDate = medTimeRead.Date
                            Else
                                currentPatient.startDate = datePRN
                            End If

                            currentPatient.maxDate = currentPatient.startDate
                            currentMedicament = New medicamentStrc
                            Get_Med_Data(currentMedicament)
                            currentMedicament.qtyTotal = 0
                            currentMedicament.morningLst = New List(Of intakeTimeStrc)
                            currentMedicament.eveningLst = New List(Of intakeTimeStrc)
                            currentMedicament.bedtimeLst = New List(Of intakeTimeStrc)
                            currentMedicament.noonLst = New List(Of intakeTimeStrc)

                        End If
                        ' Each dated row adds its absolute quantity to qtyTotal and merges into
                        ' the slot list for its time of day; rows dated datePRN add nothing.
                        If medTimeRead.Date <> datePRN Then
                            currentIntake = New intakeTimeStrc
                            currentIntake.medDate = medTimeRead.Date
                            Try
                                currentIntake.qty = CDec(Val(currentRow(LC_Qty)))
                            Catch ex As Exception
                                currentIntake.qty = 0
                            End Try
                            If currentIntake.qty < 0 Then currentIntake.qty *= -1
                            currentMedicament.qtyTotal += currentIntake.qty
                            ' intakeLoc and TempBol drive the search for an entry with the same
                            ' date in the chosen slot, and TempBol records that one was found and
                            ' merged.
                            Dim intakeLoc As Integer = 0
                            Dim TempBol As Boolean = False

                            ' A same-date entry is replaced by one holding the summed quantity,
                            ' which moves it to the end of the list, so two morning rows of 1 on
                            ' the same date leave one entry of 2. Without a match the new intake
                            ' is appended. AM_Time is overwritten by each morning dose, so the
                            ' time of the last one read is kept.
                            If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                                Do While intakeLoc < currentMedicament.morningLst.Count And Not TempBol
                                    If currentMedicament.morningLst(intakeLoc).medDate = medTimeRead.Date Then
                                        Dim tempQty As New intakeTimeStrc
                                        tempQty.qty = currentIntake.qty + currentMedicament.morningLst(intakeLoc).qty
                                        tempQty.medDate = medTimeRead.Date
                                        currentMedicament.morningLst.RemoveAt(intakeLoc)
                                        currentMedicament.morningLst.Add(tempQty)
                                        TempBol = True
                                    End If
                                    intakeLoc = intakeLoc + 1
                                Loop

                                currentMedicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                                If Not TempBol Then
                                    currentMedicament.morningLst.Add(currentIntake)
                                End If
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                                ' Same merge as the morning slot, applied to noonLst and PM_Time.
                                Do While intakeLoc < currentMedicament.noonLst.Count And Not TempBol
                                    If currentMedicament.noonLst(intakeLoc).medDate = medTimeRead.Date Then
                                        Dim tempQty As New intakeTimeStrc
                                        tempQty.qty = currentIntake.qty + currentMedicament.noonLst(intakeLoc).qty
                                        tempQty.medDate = medTimeRead.Date
                                        currentMedicament.noonLst.RemoveAt(intakeLoc)
                                        currentMedicament.noonLst.Add(tempQty)
                                        TempBol = True
                                    End If
                                    intakeLoc = intakeLoc + 1
                                Loop
                                currentMedicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                                If Not TempBol Then
                                    currentMedicament.noonLst.Add(currentIntake)
                                End If

                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then

                                ' The evening and bedtime branches repeat the same merge on
                                ' eveningLst with SP_Time and on bedtimeLst with HS_Time.
                                Do While intakeLoc < currentMedicament.eveningLst.Count And Not TempBol
                                    If currentMedicament.eveningLst(intakeLoc).medDate = medTimeRead.Date Then
                                        Dim tempQty As New intakeTimeStrc
                                        tempQty.qty = currentIntake.qty + currentMedicament.eveningLst(intakeLoc).qty
                                        tempQty.medDate = medTimeRead.Date
                                        currentMedicament.eveningLst.RemoveAt(intakeLoc)
                                        currentMedicament.eveningLst.Add(tempQty)
                                        TempBol = True
                                    End If
                                    intakeLoc = intakeLoc + 1
                                Loop
                                currentMedicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                                If Not TempBol Then
                                    currentMedicament.eveningLst.Add(currentIntake)
                                End If
                            Else
                                Do While intakeLoc < currentMedicament.bedtimeLst.Count And Not TempBol
                                    If currentMedicament.bedtimeLst(intakeLoc).medDate = medTimeRead.Date Then
                                        Dim tempQty As New intakeTimeStrc
                                        tempQty.qty = currentIntake.qty + currentMedicament.bedtimeLst(intakeLoc).qty
                                        tempQty.medDate = medTimeRead.Date
                                        currentMedicament.bedtimeLst.RemoveAt(intakeLoc)
                                        currentMedicament.bedtimeLst.Add(tempQty)
                                        TempBol = True
                                    End If
                                    intakeLoc = intakeLoc + 1
                                Loop
                                currentMedicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                                If Not TempBol Then
                                    currentMedicament.bedtimeLst.Add(currentIntake)
                                End If
                            End If

                            ' The patient's date span and the medication's start date are widened
                            ' to include this dose; the first row sets them directly, so only
                            ' later rows reach this step.
                            If medTimeRead.Date < currentPatient.startDate Then currentPatient.startDate = medTimeRead.Date
                            If medTimeRead.Date > currentPatient.maxDate Then currentPatient.maxDate = medTimeRead.Date
                            If medTimeRead.Date < currentMedicament.startMedDate Then currentMedicament.startMedDate = medTimeRead.Date
                        End If
                    Else
                        Result.Valid = False
                    End If
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Result.Valid = False
                    Result.Valid = False

                    Dim message As New Interface_Conversion_Message
                    message.Error_Field = -1
                    message.Error_Row = New List(Of String)
                    message.Message = "Invalid Line Format"
                    message.Severity = 2
                    Result.Warnings.Add(message)
                End Try

                ' previousRow advances even for rows that failed validation, so the next row is
                ' grouped against it.
                previousRow = currentRow
            Loop

            ' Output is written only if no row failed; the last open medication and patient are
            ' closed here because no later patient change will close them.
            If Result.Valid Then
                currentPatient.medicamentLst.Add(currentMedicament)
                ' A patient whose doses all fall on one date gets DateDiff 0 + 1 = 1 day.
                currentPatient.nbDays = DateDiff("d", currentPatient.startDate, currentPatient.maxDate) + 1
                patientLst.Add(currentPatient)
                createFileMed(patientLst, outputFile)

            End If

            ' The Using block disposes the parser as well, and any exception from this explicit
            ' close is ignored.
            Try
                parser.Close()
                parser.Dispose()
            Catch ex As Exception

            End Try
        End Using

        ' Result.Valid tells the caller whether outputFile was written during this call.
        Return Result
    End Function

    ''' <summary>
    ''' Writes outputFile, replacing any existing file, as comma-separated lines that start with a
    ''' level letter: one "P" header, then for each patient an "F" line followed by one "M" line per
    ''' medication. Each line is passed through Cmn_NonSQL.AES_Encrypt before WriteLine.
    ''' </summary>
    Private Sub createFileMed(ByVal liste As List(Of patientStrc), ByVal outputFile As String)
        Dim streamW As System.IO.StreamWriter
        Dim strline As String = Nothing
        Dim separator As String = ","
        Dim Header_level As String = "P" ' 1 per file
        Dim Patient_level As String = "F" ' 1 per patient
        Dim Medication_level As String = "M" ' 1 per NDC
        Dim Intake_Field As String
        Dim Drug_Form As String
        Dim tempName As String
        Dim firstComma As Integer
        Dim lastComma As Integer
        ' Equal to datePRN; a patient start date with this value is written as the current date.
        Dim defaultDate = CDate("01/01/1900")
        streamW = My.Computer.FileSystem.OpenTextFileWriter(outputFile, False)


        ' The header carries only its level letter and six empty columns.
        streamW.WriteLine(Cmn_NonSQL.AES_Encrypt(Header_level & ",,,,,,"))
        If liste.Count > 0 Then
            For i = 0 To (liste.Count - 1)
                ' The level letter is joined to the patient ID with no separator, in the same way
                ' as the medication line joins it to the Rx number.
                strline = Patient_level
                tempName = liste(i).patientName
                firstComma = tempName.IndexOf(",")
                lastComma = tempName.LastIndexOf(",")

                ' Each comma after the first is turned into a space, so only the first comma
                ' remains to split last and first name into two columns; "Last, First, Jr" becomes
                ' "Last, First  Jr".
                While lastComma > firstComma
                    tempName = tempName.Substring(0, lastComma) & " " & tempName.Substring(lastComma + 1, tempName.Length - lastComma - 1)
                    firstComma = tempName.IndexOf(",")
                    lastComma = tempName.LastIndexOf(",")
                End While


                strline &= liste(i).patientID & separator
                ' The name's remaining comma splits it into last and first name columns, followed
                ' by one empty column.
                strline &= tempName & separator & separator
                strline &= liste(i).BirthDate & separator
                strline &= liste(i).Address1 & separator & separator
                strline &= liste(i).City & separator
                strline &= liste(i).State & separator
                strline &= liste(i).Zip & separator
                strline &= liste(i).Phone & separator
                ' A start date still at the 1900 marker, as for patients with no dated doses, is
                ' replaced by the current date.
                If liste(i).startDate = defaultDate Then
                    strline &= Format(Now(), "yyyy-MM-dd") & separator
                Else
                    strline &= Format(liste(i).startDate, "yyyy-MM-dd") & separator
                End If

                strline &= liste(i).nbDays.ToString & separator
                ' Any "SP" in the language value is written as "ES", including inside longer
                ' codes.
                strline &= liste(i).Language.Replace("SP", "ES") & separator
                strline &= liste(i).Location & separator 'room/bed
                ' Facility is the last patient column, so the line has no trailing comma.
                strline &= liste(i).Facility '' facility

                streamW.WriteLine(Cmn_NonSQL.AES_Encrypt(strline))
                For j = 0 To (liste(i).medicamentLst.Count - 1) Step 1
                    Intake_Field = ""

                    ' createIntakefield counts day numbers from the patient's start date, not from
                    ' the medication's own startMedDate.
                    createIntakefield(liste(i).medicamentLst(j), liste(i).startDate, Intake_Field)
                    ' A drug form of one to three characters is used as given. A longer or blank
                    ' form becomes TAB or CAP when the instructions contain the word with a space
                    ' on each side, so "TAKE 1 TABLET DAILY" gives TAB; otherwise the form is
                    ' kept. A word at the very start or end of the instructions, or next to
                    ' punctuation, does not match.
                    If liste(i).medicamentLst(j).Drug_form.Trim.Length > 0 And liste(i).medicamentLst(j).Drug_form.Trim.Length <= 3 Then
                        Drug_Form = liste(i).medicamentLst(j).Drug_form
                    ElseIf liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" TABLET ") Or liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" TABLETS ") Then
                        Drug_Form = "TAB"
                    ElseIf liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" CAPSULE ") Or liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" CAPSULES ") Then
                        Drug_Form = "CAP"
                    Else
                        Drug_Form = liste(i).medicamentLst(j).Drug_form
                    End If
                    strline = Medication_level & liste(i).medicamentLst(j).orderNumber & separator
                    strline &= liste(i).medicamentLst(j).Drug_Name & separator
                    strline &= Drug_Form & separator
                    strline &= liste(i).medicamentLst(j).description & separator
                    ' Replacing "," with "." keeps a decimal quantity in one column when the
                    ' current culture uses a comma as decimal separator, so 2,5 is written as 2.5.
                    strline &= liste(i).medicamentLst(j).qtyTotal.ToString.Replace(",", ".") & separator
                    strline &= liste(i).medicamentLst(j).orderInstructions & separator
                    strline &= liste(i).medicamentLst(j).doctorName & separator

                    ' The intake field holds quantities formatted the same way, so its commas
                    ' become periods as well.
                    strline &= Intake_Field.Replace(",", ".") & separator
                    strline &= liste(i).medicamentLst(j).NDC & separator
                    strline &= liste(i).medicamentLst(j).refills & separator
                    ' This literal already includes its own column separator.
                    strline &= "1," ' Script Is Original Flag
                    strline &= liste(i).medicamentLst(j).manufacturer & separator
                    strline &= liste(i).medicamentLst(j).brandname & separator
                    strline &= liste(i).medicamentLst(j).lotno_batchno & separator
                    strline &= liste(i).medicamentLst(j).expiry & separator
                    strline &= separator & separator & separator & separator & separator  ' ndc49 PA ACCUM  Days Supply User Def Name Date Of Manufacture
                    strline &= separator & separator & separator & separator & separator ' Date Received, Lot Expiration Date,  MOEX Date, Lot Return Date
                    strline &= separator & separator & separator & separator & separator & separator ' Dose Last Update, Field Locking HRS Flag, Partial Fill, Wastage Amount Unloaded, Label Type Flag, Norcast Flag
                    ' Slot times use the "hh:mm tt" format set in executeTranslate, and a slot
                    ' with no dose writes an empty column.
                    strline &= liste(i).medicamentLst(j).AM_Time.Replace(",", replaceComma) & separator
                    strline &= liste(i).medicamentLst(j).PM_Time.Replace(",", replaceComma) & separator
                    strline &= liste(i).medicamentLst(j).SP_Time.Replace(",", replaceComma) & separator
                    strline &= liste(i).medicamentLst(j).HS_Time.Replace(",", replaceComma) & separator
                    streamW.WriteLine(Cmn_NonSQL.AES_Encrypt(strline))

                Next
            Next
        Else
            streamW.WriteLine(Cmn_NonSQL.AES_Encrypt(strline))
        End If


        streamW.Close()
    End Sub

    ' VALIDATE LINES
    Private Function validateLine(ByVal row() As String) As Boolean
        ' Checks run in a fixed order (missing row, field count, name, ID, date and time,
        ' quantity, NDC), and the first failure adds a severity 2 warning and returns False; the
        ' warnings after this one copy the row's fields into Error_Row. A row of Nothing, which
        ' ReadFields returns when no more data can be read, is reported as an empty file.
        If row Is Nothing Then
            Dim message As New Interface_Conversion_Message
            message.Error_Field = -1
            message.Error_Row = New List(Of String)
            message.Message = "File is Empty"
            message.Severity = 2
            message.Error_Row = New List(Of String)

            Result.Warnings.Add(message)
            Return False
        End If
        ' Rows shorter than 41 fields are rejected before any indexed access below.
        If row.Length <= LC_Patient_phone Then
            Dim Message As New Interface_Conversion_Message
            Message.Error_Field = -1
            Message.Error_Row = New List(Of String)
            Message.Message = "Line has fewer than the expected 41 fields"
            Message.Severity = 2
            Message.Error_Row = New List(Of String)

            For i As Integer = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(Message)
            Return False
        End If
        ' Name and ID must be non-blank after trimming, and their warnings carry the column index
        ' in Error_Field.
        If Len(row(LC_Patient_Name).ToString.Trim) = 0 Then
            Dim Message As New Interface_Conversion_Message
            Message.Error_Field = LC_Patient_Name
            Message.Error_Row = New List(Of String)
            Message.Message = "Patient Name is empty"
            Message.Severity = 2
            Message.Error_Row = New List(Of String)

            For i As Integer = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(Message)
            Return False
        End If
        If Len(row(LC_Patient_ID).ToString.Trim) = 0 Then
            Dim Message As New Interface_Conversion_Message
            Message.Error_Field = LC_Patient_ID
            Message.Error_Row = New List(Of String)
            Message.Message = "Patient ID is Empty"
            Message.Severity = 2
            Message.Error_Row = New List(Of String)

            For i As Integer = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(Message)
            Return False
        End If
        ' A non-blank date is joined to the time field and parsed exactly as yyyyMMddHHmm, so a
        ' time of "0830" gives 08:30; a blank date skips parsing and leaves medTimeRead unchanged.
        If Len(row(LC_Date).ToString.Trim) > 0 Then
            Try
                medTimeRead = Date.ParseExact(row(LC_Date).ToString & row(LC_Time).ToString, "yyyyMMddHHmm", Nothing)
            Catch ex As Exception
                Dim Message As New Interface_Conversion_Message
                Message.Error_Field = LC_Date
                Message.Error_Row = New List(Of String)
                Message.Message = "DateTime Format invalid.  Format required is yyyyMMddHHmm"
                Message.Severity = 2
                Message.Error_Row = New List(Of String)

                For i As Integer = 0 To row.Length - 1
                    Message.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(Message)
                Return False
            End Try
        End If

        Try
            ' Val does not throw on text and returns 0 for non-numeric input, so this check fails
            ' only when the value cannot be represented as a Decimal.
            Dim x As New Decimal(Val(row(LC_Qty)))
        Catch ex As Exception
            Dim Message As New Interface_Conversion_Message
            Message.Error_Field = LC_Qty
            Message.Error_Row = New List(Of String)
            Message.Message = "Qty Invalid : " & row(LC_Qty).ToString
            Message.Severity = 2
            Message.Error_Row = New List(Of String)

            For i As Integer = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(Message)
            Return False
        End Try

        ' The NDC must have from 1 to 11 characters after trimming; its content is not checked.
        If Len(row(LC_NDC).ToString.Trim) = 0 Or Len(row(LC_NDC).ToString.Trim) > 11 Then
            Dim Message As New Interface_Conversion_Message
            Message.Error_Field = LC_NDC
            Message.Error_Row = New List(Of String)
            Message.Message = "NDC Invalid : " & row(LC_NDC).ToString
            Message.Severity = 2
            Message.Error_Row = New List(Of String)

            For i As Integer = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(Message)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Encodes a medication's schedule as four slot groups (morning, noon, evening, bedtime) joined
    ''' by ";". Each filled group is the slot's first quantity, "^", then the day numbers of its
    ''' entries joined by ":", where a day number is the absolute day difference from startDate plus
    ''' one; an empty slot is "0". Morning doses of 1 on the start day and the next day plus an
    ''' evening dose of 0.5 on the start day give "1^1:2;0;0.5^1;0".
    ''' </summary>
    Private Sub createIntakefield(ByVal medicament As medicamentStrc, ByVal startDate As Date, ByRef tempIntake As String)
        Dim tempQty As Decimal
        Dim isOk As Boolean = True
        Dim intakeLoc As Integer
        Dim MfieldSeparator As String = ";"
        Dim IntakeSeparator As String = ":"
        Dim QuantitySeparator As String = "^"
        Dim prnIntake = "PRN0"
        Dim irregularIntake = "XXXX"
        intakeLoc = 0
        tempIntake = ""
        tempQty = 0
        ' With no dated intake in any slot, the field is "PRN0".
        If (medicament.morningLst.Count = 0 And medicament.noonLst.Count = 0 And medicament.eveningLst.Count = 0 And medicament.bedtimeLst.Count = 0) Then
            tempIntake = prnIntake
            Exit Sub
        End If
        If medicament.morningLst.Count > 0 Then
            tempQty = CDec(Format(medicament.morningLst(intakeLoc).qty, "#0.00"))
            ' Day numbers follow list order, which the merge in executeTranslate can change, so
            ' they are not guaranteed to be ascending.
            Do While isOk And intakeLoc < medicament.morningLst.Count
                If intakeLoc = 0 Then
                    tempIntake = medicament.morningLst(0).qty.ToString & QuantitySeparator
                Else
                    tempIntake &= IntakeSeparator
                End If
                ' Every entry in a slot must match the slot's first quantity rounded to two
                ' decimals. Any mismatch replaces the whole field, groups already written
                ' included, with "XXXX" and skips the remaining slots, so morning quantities of 1
                ' and 2 give "XXXX".
                If CDec(Format(medicament.morningLst(intakeLoc).qty, "#0.00")) <> tempQty Then
                    tempIntake = irregularIntake
                    isOk = False
                Else
                    Dim test = DateDiff("d", medicament.morningLst(intakeLoc).medDate, startDate)
                    tempIntake &= (Math.Abs(DateDiff("d", medicament.morningLst(intakeLoc).medDate, startDate)) + 1).ToString
                    intakeLoc = intakeLoc + 1
                End If
            Loop
        Else
            tempIntake &= "0"
        End If
        ' tempQty is cleared before each slot so that the slot is compared against its own first
        ' quantity.
        tempQty = 0
        intakeLoc = 0
        If isOk Then
            If medicament.noonLst.Count > 0 Then
                If tempQty = 0 Then
                    tempQty = CDec(Format(medicament.noonLst(intakeLoc).qty, "#0.00"))
                End If
                Do While isOk And intakeLoc < medicament.noonLst.Count
                    If intakeLoc = 0 Then
                        tempIntake &= MfieldSeparator & medicament.noonLst(intakeLoc).qty.ToString & QuantitySeparator
                    Else
                        tempIntake &= IntakeSeparator
                    End If
                    If CDbl(Format(medicament.noonLst(intakeLoc).qty, "#0.00")) <> CDbl(tempQty) Then
                        tempIntake = irregularIntake
                        isOk = False
                    Else
                        tempIntake &= (Math.Abs(DateDiff("d", medicament.noonLst(intakeLoc).medDate, startDate)) + 1).ToString
                        intakeLoc = intakeLoc + 1
                    End If
                Loop
            Else
                ' Later groups are prefixed with ";", so a field that is neither "PRN0" nor "XXXX"
                ' has four groups.
                tempIntake &= MfieldSeparator & "0"
            End If
        End If

        tempQty = 0
        intakeLoc = 0
        If isOk Then
            If medicament.eveningLst.Count > 0 Then
                If tempQty = 0 Then
                    tempQty = CDec(Format(medicament.eveningLst(intakeLoc).qty, "#0.00"))
                End If
                Do While isOk And intakeLoc < medicament.eveningLst.Count
                    If intakeLoc = 0 Then
                        tempIntake &= MfieldSeparator & medicament.eveningLst(intakeLoc).qty.ToString & QuantitySeparator
                    Else
                        tempIntake &= IntakeSeparator
                    End If
                    If CDbl(Format(medicament.eveningLst(intakeLoc).qty, "#0.00")) <> CDbl(tempQty) Then
                        tempIntake = irregularIntake
                        isOk = False
                    Else
                        tempIntake &= (Math.Abs(DateDiff("d", medicament.eveningLst(intakeLoc).medDate, startDate)) + 1).ToString
                        intakeLoc = intakeLoc + 1
                    End If
                Loop
            Else
                tempIntake &= MfieldSeparator & "0"
            End If
        End If
        tempQty = 0
        intakeLoc = 0
        If isOk Then
            If medicament.bedtimeLst.Count > 0 Then
                If tempQty = 0 Then
                    tempQty = CDec(Format(medicament.bedtimeLst(intakeLoc).qty, "#0.00"))
                End If
                Do While isOk And intakeLoc < medicament.bedtimeLst.Count
                    If intakeLoc = 0 Then
                        tempIntake &= MfieldSeparator & medicament.bedtimeLst(intakeLoc).qty.ToString & QuantitySeparator
                    Else
                        tempIntake &= IntakeSeparator
                    End If
                    If CDbl(Format(medicament.bedtimeLst(intakeLoc).qty, "#0.00")) <> CDbl(tempQty) Then
                        tempIntake = irregularIntake
                        isOk = False
                    Else
                        tempIntake &= (Math.Abs(DateDiff("d", medicament.bedtimeLst(intakeLoc).medDate, startDate)) + 1).ToString
                        intakeLoc = intakeLoc + 1
                    End If
                Loop
            Else
                tempIntake &= MfieldSeparator & "0"
            End If
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Releases nothing; it only records that disposal has happened.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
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
