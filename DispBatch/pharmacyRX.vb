Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports Common.Non_SQL
Imports Main_Module
Public Class pharmacyRX
    Implements IDisposable

    ''' <summary>
    ''' Shared result of the current executeTranslate call. validateLine and the
    ''' MalformedLineException handlers add warnings to it and clear Valid. Only the first row sets
    ''' Valid to True, so once any row clears it, it stays False for the rest of the file and
    ''' createFileMed is not run.
    ''' </summary>
    Dim Result As Return_Convert_Struc_V2
    ''' <summary>
    ''' Token that replaces every comma in free-text fields (ID, unit, room, bed, facility, NDC,
    ''' order number, doctor) so they cannot add columns to the comma-separated output. For example,
    ''' an order number "A,1" is written as "A&amp;comma1".
    ''' </summary>
    Const ReplaceComma As String = "&comma"

    ''' <summary>
    ''' One dose entry: the calendar date (taken with .Date, so the time of day is dropped) and the
    ''' quantity. Within each time-of-day list, executeTranslate keeps at most one entry per date by
    ''' summing the quantities.
    ''' </summary>
    Structure intakeTimeStrc
        Dim medDate As Date 'Date of Intake
        Dim qty As Decimal

    End Structure

    ''' <summary>
    ''' One order, built from consecutive rows sharing a patient ID and NDC. qtyTotal sums every
    ''' row's quantity, and the four lists hold the doses in each HOA_Times window. AM_Time,
    ''' PM_Time, SP_Time and HS_Time hold the time of the latest row placed in the morning, noon,
    ''' evening and bedtime list, or "" if that list got none. startMedDate is the earliest dose
    ''' date, or the tempStartDate sentinel when the order's first row has "P" in column 12; such an
    ''' order records no doses at all, even from later non-P rows.
    ''' </summary>
    Structure medicamentStrc
        Dim doctorName As String
        Dim orderNumber As String
        Dim orderComments As String
        Dim orderInstructions As String
        Dim bagType As String
        Dim NDC As String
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
    ''' One patient, built from a run of consecutive rows with the same ID. startDate and maxDate
    ''' bound the dose dates seen, and nbDays is the inclusive count of days between them.
    ''' createIntakefield numbers days from startDate, and createInstruction compares day lists
    ''' against nbDays.
    ''' </summary>
    Structure patientStrc
        Dim patientName As String
        Dim patientID As String
        Dim patientFacility As String
        Dim patientUnit As String
        Dim patientRoom As String
        Dim patientBed As String
        Dim patientLocation As String
        Dim startDate As Date
        Dim maxDate As Date
        Dim nbDays As Integer
        Dim medicamentLst As List(Of medicamentStrc)
        Dim patientStatus As Boolean
        Dim Facility_ID As String
    End Structure
    ''' <summary>
    ''' Date and time of the row being processed. validateLine sets it as a side effect: first the
    ''' date from column 7, then date plus time if column 8 is filled. executeTranslate reads
    ''' medTimeRead.Date right after validation to start a patient or order, so each row must be
    ''' validated before its values are used. When columns 7 and 8 are both blank, the previous
    ''' row's value is kept.
    ''' </summary>
    Dim medTimeRead As Date
    ''' <summary>
    ''' Window boundaries used to bin doses and, through Return_Military_Time, to parse times. It
    ''' starts as the lookup for blank keys. validateLine parses with whatever value is current:
    ''' this default for the first row, and the last per-order lookup after that.
    ''' </summary>
    Dim HOA_Times As HOA_Times = Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")
    ''' <summary>
    ''' Patient under construction. It is added to the output list when the patient ID changes, and
    ''' once more after the last row.
    ''' </summary>
    Dim patient As patientStrc
    ''' <summary>
    ''' Fields of the row just read. Set_Patient_Data reads this field directly, so it must already
    ''' hold the new patient's row when that method is called.
    ''' </summary>
    Dim currentRow() As String
    ''' <summary>
    ''' First-name part split from the patient name by Set_Patient_Data. It is used as a key for the
    ''' HOA_Times lookup and in the tempIntake cache key.
    ''' </summary>
    Dim FN As String
    Dim LN As String
    ''' <summary>
    ''' Fills the patient's identity from currentRow: column 0 name, 1 ID, 2 unit, 3 room, 4 bed and
    ''' 10 facility (stored both as patientFacility and as Facility_ID). Free-text fields get commas
    ''' replaced, but the name keeps its comma because it is the split point for LN and FN.
    ''' </summary>
    Sub Set_Patient_Data(ByVal Cfg As Config_Struc)
        patient.patientName = currentRow(0)
        patient.patientID = currentRow(1).Replace(",", ReplaceComma)
        patient.patientFacility = currentRow(10).Replace(",", ReplaceComma)
        patient.patientUnit = currentRow(2).Replace(",", ReplaceComma)
        patient.patientRoom = currentRow(3).Replace(",", ReplaceComma)
        patient.patientBed = currentRow(4).Replace(",", ReplaceComma)
        patient.patientLocation = ""
        patient.Facility_ID = currentRow(10).Replace(",", ReplaceComma)
        ' Text before the first comma, trimmed: "DOE, JANE" gives "DOE". With no comma, IndexOf
        ' returns -1, Substring throws, and the Catch keeps the whole name as LN.
        Try
            LN = patient.patientName.Substring(0, patient.patientName.IndexOf(",")).Trim
        Catch ex As Exception
            LN = patient.patientName
        End Try
        Try
            ' Text after the first comma, trimmed: "DOE, JANE" gives "JANE". With no comma the
            ' start becomes 0 and the length becomes Length - (-1) - 1 = Length, so no exception
            ' occurs and FN also receives the whole name.
            FN = patient.patientName.Substring((patient.patientName.IndexOf(",") + 1), patient.patientName.Length - (patient.patientName.IndexOf(",")) - 1).Trim()
        Catch ex As Exception
            FN = ""
        End Try
        ' Location joins the non-blank unit, room and bed with "/" in that order. Unit "2W", room
        ' "" and bed "B" give "2W/B"; all three blank leave it "".
        If patient.patientUnit.Trim.Length > 0 Then
            patient.patientLocation = patient.patientUnit.Trim.Replace(",", ReplaceComma)
        End If
        If patient.patientRoom.Trim.Length > 0 Then
            If patient.patientLocation.Trim.Length > 0 Then
                patient.patientLocation = patient.patientLocation.Replace(",", ReplaceComma) & "/" & patient.patientRoom.Trim.Replace(",", ReplaceComma)
            Else
                patient.patientLocation = patient.patientRoom.Trim.Replace(",", ReplaceComma)
            End If
        End If
        If patient.patientBed.Trim.Length > 0 Then
            If patient.patientLocation.Trim.Length > 0 Then
                patient.patientLocation = patient.patientLocation.Replace(",", ReplaceComma) & "/" & patient.patientBed.Trim.Replace(",", ReplaceComma)
            Else
                patient.patientLocation = patient.patientBed.Trim.Replace(",", ReplaceComma)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Describes the twelve fields reported in Result.Field_List. Field is reused, so Field_Format
    ''' "*" applies to every entry and Field_Type carries over until reassigned: only Qty is Single,
    ''' because Admin Date sets it back to String for the entries that follow.
    ''' </summary>
    Public Function Build_Field_List() As List(Of Interface_Fields)
        Dim FL As New List(Of Interface_Fields)
        Dim Field As Interface_Fields

        Field.Field_Name = "Patient Name"
        Field.Field_Format = "*"
        Field.Field_Type = "String"
        FL.Add(Field)
        Field.Field_Name = "Patient ID"
        FL.Add(Field)
        Field.Field_Name = "Unit"
        FL.Add(Field)
        Field.Field_Name = "Room"
        FL.Add(Field)
        Field.Field_Name = "Bed"
        FL.Add(Field)
        Field.Field_Name = "NDC"
        FL.Add(Field)
        Field.Field_Name = "Qty"
        Field.Field_Type = "Single"
        FL.Add(Field)
        Field.Field_Name = "Admin Date"
        Field.Field_Type = "String"
        FL.Add(Field)
        Field.Field_Name = "Admin Time"
        FL.Add(Field)
        Field.Field_Name = "Order No"
        FL.Add(Field)
        Field.Field_Name = "Facility"
        FL.Add(Field)
        Field.Field_Name = "Dr. Name"
        FL.Add(Field)
        Return FL
    End Function
    ''' <summary>
    ''' Reads infile, groups its rows into patients and orders, and writes outputFile through
    ''' createFileMed only when every row was valid. The first row is handled before the loop
    ''' because it opens the first patient and order with no earlier row to compare against. Each
    ''' later row extends the current order, starts a new order (NDC changed) or closes the patient
    ''' (ID changed). Input must be sorted by patient ID and then NDC: a patient or NDC that
    ''' reappears after a different one becomes a separate patient or order.
    ''' </summary>
    Public Function executeTranslate(ByVal infile As String, ByVal outputFile As String, ByVal Cfg As Config_Struc) As Return_Convert_Struc_V2

        Dim patientLst As New List(Of patientStrc)
        Dim Field_Array() As String
        Dim medicament As medicamentStrc
        Dim intakeTime As intakeTimeStrc
        Dim tempIntake As String = ""
        ' Sentinel date marking a patient or order whose first row has "P" in column 12. Such
        ' orders collect no dose entries, and createFileMed writes today's date as the start for a
        ' patient whose startDate still equals this value.
        Dim tempStartDate As Date = #12/30/1899#
        ' The field list and warnings are rebuilt on each call, while Valid is decided by the
        ' first row and any later failure.
        Result.Field_List = New List(Of Interface_Fields)
        Result.Field_List.AddRange(Build_Field_List())
        Result.Warnings = New List(Of Interface_Conversion_Message)

        ' TrimWhiteSpace is left at TextFieldParser's default of True, so fixed-width padding is
        ' stripped from each field before the comparisons, lookups and Replace calls below.
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(
                infile)
            MyReader.TextFieldType = FileIO.FieldType.FixedWidth
            ' Thirteen columns: 0 name (25), 1 patient ID, 2 unit, 3 room, 4 bed, 5 NDC (15 each),
            ' 6 qty (3), 7 date MMddyyyy (8), 8 time (4), 9 order number, 10 facility (15 each),
            ' 11 doctor (25), and 12 the rest of the line, which is compared with "P". Qty
            ' therefore starts at character 100 (25 + 5 × 15).
            MyReader.SetFieldWidths(25, 15, 15, 15, 15, 15, 3, 8, 4, 15, 15, 25, -1)

            'Read the first line to dertermine if rows match
            Try
                ' On an empty file ReadFields returns Nothing, which validateLine reports as "File
                ' is Empty".
                currentRow = MyReader.ReadFields()
                If validateLine(currentRow) Then
                    Result.Valid = True
                    ' Previous row, compared with each new row to detect a change of patient ID or
                    ' NDC.
                    Field_Array = currentRow
                    patient = Nothing
                    Set_Patient_Data(Cfg)
                    patient.medicamentLst = New List(Of medicamentStrc)
                    ' Column 12 equal to "P" gives the patient the sentinel start date; otherwise
                    ' the start is the date validateLine has just parsed into medTimeRead.
                    If currentRow(12).ToString <> "P" Then
                        patient.startDate = medTimeRead.Date
                    Else
                        patient.startDate = tempStartDate
                    End If
                    patient.maxDate = patient.startDate
                    medicament = Nothing
                    medicament.startMedDate = patient.startDate
                    ' Doctor, order number and NDC come from the row that opens the order; later
                    ' rows with the same NDC do not update them.
                    medicament.doctorName = currentRow(11).Replace(",", ReplaceComma)
                    medicament.orderNumber = currentRow(9).Replace(",", ReplaceComma)
                    medicament.orderComments = ""
                    medicament.orderInstructions = ""
                    medicament.NDC = currentRow(5).Replace(",", ReplaceComma)
                    medicament.qtyTotal = 0
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)
                    medicament.AM_Time = ""
                    medicament.PM_Time = ""
                    medicament.SP_Time = ""
                    medicament.HS_Time = ""
                    ' Doses are recorded only for orders not started by a "P" row. Val reads the
                    ' leading number and stops at the first character that is not part of it.
                    If IsDate(medTimeRead.Date) And medicament.startMedDate <> tempStartDate Then
                        intakeTime = Nothing
                        intakeTime.medDate = medTimeRead.Date
                        Try
                            intakeTime.qty = Val(currentRow(6))
                            ' A negative quantity is rebuilt as the digit at index 2 divided by
                            ' the digit at index 1: "-24" gives 4 / 2 = 2 and "-42" gives 2 / 4 =
                            ' 0.5. A value too short for Substring, or one whose division does not
                            ' fit a Decimal (such as "-01", giving 1 / 0), lands in the Catch and
                            ' records 0.
                            If intakeTime.qty < 0 Then
                                intakeTime.qty = Val(currentRow(6).Substring(2, 1)) / Val(currentRow(6).Substring(1, 1))
                            End If

                        Catch ex As Exception
                            intakeTime.qty = 0

                        End Try
                        medicament.qtyTotal += intakeTime.qty
                        ' The first row always looks up HOA_Times for its facility, names, NDC and
                        ' order number. The loop below caches this lookup in tempIntake, which is
                        ' still empty here, so the second row repeats it.
                        HOA_Times = Common.Find_Intake_Time_To_Use(currentRow(10), FN, LN, "", Cfg.Common, medicament.NDC, "", medicament.orderNumber)
                        ' The time is parsed again with the order-specific HOA_Times, replacing
                        ' the value validateLine got with the default or previous windows.
                        ' Return_Military_Time supplies the HHmm text appended to the MMddyyyy
                        ' date.
                        medTimeRead = Date.ParseExact(currentRow(7).ToString & Return_Military_Time(currentRow(8), "HHmm", HOA_Times), "MMddyyyyHHmm", Nothing)
                        ' Windows are half-open: [Morning, Noon) is morning, [Noon, Evening) noon
                        ' and [Evening, Bedtime) evening, and anything else, including times
                        ' before Morning_Time, is bedtime. With boundaries at 06:00, 12:00, 17:00
                        ' and 21:00, a 02:00 dose goes to the bedtime list. The matching *_Time
                        ' field is overwritten with each row's time, formatted like 08:00 AM.
                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                            medicament.morningLst.Add(intakeTime)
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
                    Result.Valid = False
                End If
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                Result.Valid = False
                Dim warning As Interface_Conversion_Message
                warning.Error_Field = -1
                warning.Error_Row = New List(Of String)
                warning.Message = "Invalid Line Format"
                warning.Severity = 2
                Result.Warnings.Add(warning)
                Return Result
            End Try

            While Not MyReader.EndOfData
                Try
                    currentRow = MyReader.ReadFields()
                    If validateLine(currentRow) Then
                        ' With the same patient ID as the previous row, only a different NDC
                        ' starts a new order. An equal NDC keeps adding doses to the current order
                        ' even when the order number differs.
                        If currentRow(1) = Field_Array(1) Then
                            If currentRow(5).ToString <> Field_Array(5).ToString Then
                                ' The finished order is stored before medicament is reset. The new
                                ' order's startMedDate comes from this row rather than from the
                                ' patient, and its blank comments and instructions are single
                                ' spaces rather than "", which the Trim test in createFileMed
                                ' treats the same way.
                                patient.medicamentLst.Add(medicament)
                                medicament = Nothing
                                medicament.doctorName = currentRow(11).Replace(",", ReplaceComma)
                                medicament.orderNumber = currentRow(9).Replace(",", ReplaceComma)
                                medicament.orderComments = " "
                                medicament.orderInstructions = " "
                                medicament.NDC = currentRow(5).Replace(",", ReplaceComma)
                                medicament.qtyTotal = 0
                                If currentRow(12).ToString <> "P" Then
                                    medicament.startMedDate = medTimeRead.Date
                                Else
                                    medicament.startMedDate = tempStartDate
                                End If
                                medicament.morningLst = New List(Of intakeTimeStrc)
                                medicament.eveningLst = New List(Of intakeTimeStrc)
                                medicament.bedtimeLst = New List(Of intakeTimeStrc)
                                medicament.noonLst = New List(Of intakeTimeStrc)
                                medicament.AM_Time = ""
                                medicament.PM_Time = ""
                                medicament.SP_Time = ""
                                medicament.HS_Time = ""
                            End If
                        Else

                            ' The patient ID changed, so the current order and patient are closed.
                            ' nbDays counts days inclusively: an earliest dose two days before the
                            ' latest gives 2 + 1 = 3. For a patient with the sentinel start date
                            ' it stays at 0 here.
                            patient.medicamentLst.Add(medicament)
                            If patient.startDate <> tempStartDate Then
                                patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                                patient.nbDays += 1
                            End If

                            patientLst.Add(patient)

                            ' Starts the next patient from the current row, the same way the first
                            ' row did before the loop.
                            patient = Nothing
                            Set_Patient_Data(Cfg)
                            patient.medicamentLst = New List(Of medicamentStrc)
                            If currentRow(12).ToString <> "P" Then
                                patient.startDate = medTimeRead.Date
                            Else
                                patient.startDate = tempStartDate
                            End If
                            patient.maxDate = patient.startDate
                            medicament = Nothing
                            medicament.startMedDate = patient.startDate
                            medicament.doctorName = currentRow(11).Replace(",", ReplaceComma)
                            medicament.orderNumber = currentRow(9).Replace(",", ReplaceComma)
                            medicament.orderComments = " "
                            medicament.orderInstructions = " "
                            medicament.NDC = currentRow(5).Replace(",", ReplaceComma)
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
                        ' Records this row's dose for orders not started by a "P" row, using the
                        ' same qty parsing and negative-value rule as the first-row path.
                        If IsDate(medTimeRead.Date) And medicament.startMedDate <> tempStartDate Then
                            intakeTime = Nothing
                            intakeTime.medDate = medTimeRead.Date
                            Try
                                intakeTime.qty = Val(currentRow(6))
                                If intakeTime.qty < 0 Then
                                    intakeTime.qty = Val(currentRow(6).Substring(2, 1)) / Val(currentRow(6).Substring(1, 1))
                                End If
                            Catch ex As Exception
                                intakeTime.qty = 0
                            End Try
                            medicament.qtyTotal += intakeTime.qty
                            ' HOA_Times is looked up again only when first name, last name, NDC or
                            ' order number differ from the previous lookup. The facility in column
                            ' 10 is passed to the lookup but is not part of tempIntake, so a
                            ' change of facility alone reuses the cached windows.
                            If tempIntake <> FN & LN & medicament.NDC & medicament.orderNumber Then
                                HOA_Times = Common.Find_Intake_Time_To_Use(currentRow(10), FN, LN, "", Cfg.Common, medicament.NDC, "", medicament.orderNumber)
                                tempIntake = FN & LN & medicament.NDC & medicament.orderNumber
                            End If
                            ' Reparsed after the lookup so the binning below uses the windows that
                            ' belong to this order.
                            medTimeRead = Date.ParseExact(currentRow(7).ToString & Return_Military_Time(currentRow(8), "HHmm", HOA_Times), "MMddyyyyHHmm", Nothing)
                            Dim countList As Integer = 0
                            Dim isFound As Boolean = False
                            If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then

                                ' Doses in the same window on the same date are merged: the
                                ' matching entry is removed and a new one with the summed qty is
                                ' appended, which changes the list order. Morning [D1 1, D2 1]
                                ' plus 0.5 on D1 becomes [D2 1, D1 1.5]. Without a match, the new
                                ' dose is appended.
                                While countList < medicament.morningLst.Count And Not isFound
                                    If medicament.morningLst(countList).medDate = medTimeRead.Date Then
                                        Dim tempInt As New intakeTimeStrc
                                        tempInt.qty = intakeTime.qty + medicament.morningLst(countList).qty
                                        tempInt.medDate = medTimeRead.Date
                                        medicament.morningLst.RemoveAt(countList)
                                        medicament.morningLst.Add(tempInt)
                                        isFound = True
                                    End If
                                    countList += 1
                                End While


                                ' Set whether or not the dose was merged, so the last row placed
                                ' in this window decides the printed morning time.
                                medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                                If isFound = False Then
                                    medicament.morningLst.Add(intakeTime)
                                End If

                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                                ' Same merge-by-date for the noon list; the other two windows
                                ' below follow the same pattern.
                                While countList < medicament.noonLst.Count And Not isFound
                                    If medicament.noonLst(countList).medDate = medTimeRead.Date Then
                                        Dim tempInt As New intakeTimeStrc
                                        tempInt.medDate = medTimeRead.Date
                                        tempInt.qty = intakeTime.qty + medicament.noonLst(countList).qty
                                        medicament.noonLst.RemoveAt(countList)
                                        medicament.noonLst.Add(tempInt)
                                        isFound = True
                                    End If
                                    countList += 1
                                End While
                                medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                                If isFound = False Then
                                    medicament.noonLst.Add(intakeTime)
                                End If
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                                While countList < medicament.eveningLst.Count And Not isFound
                                    If medicament.eveningLst(countList).medDate = medTimeRead.Date Then
                                        Dim tempInt As New intakeTimeStrc
                                        tempInt.medDate = medTimeRead.Date
                                        tempInt.qty = intakeTime.qty + medicament.eveningLst(countList).qty
                                        medicament.eveningLst.RemoveAt(countList)
                                        medicament.eveningLst.Add(tempInt)
                                        isFound = True
                                    End If
                                    countList += 1
                                End While
                                medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                                If isFound = False Then
                                    medicament.eveningLst.Add(intakeTime)
                                End If
                            Else
                                While countList < medicament.bedtimeLst.Count And Not isFound
                                    If medicament.bedtimeLst(countList).medDate = medTimeRead.Date Then
                                        Dim tempInt As New intakeTimeStrc
                                        tempInt.medDate = medTimeRead.Date
                                        tempInt.qty = intakeTime.qty + medicament.bedtimeLst(countList).qty
                                        medicament.bedtimeLst.RemoveAt(countList)
                                        medicament.bedtimeLst.Add(tempInt)
                                        isFound = True
                                    End If
                                    countList += 1
                                End While
                                medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                                If isFound = False Then
                                    medicament.bedtimeLst.Add(intakeTime)
                                End If
                            End If
                            ' Widens the patient's date range and lowers the order's start date. A
                            ' sentinel patient start date is older than any parsed date, so it
                            ' never moves down, while maxDate can still move up from it.
                            If medTimeRead.Date < patient.startDate Then
                                patient.startDate = medTimeRead.Date
                            End If
                            If medTimeRead.Date > patient.maxDate Then
                                patient.maxDate = medTimeRead.Date
                            End If
                            If medTimeRead.Date < medicament.startMedDate Then
                                medicament.startMedDate = medTimeRead.Date
                            End If
                        End If

                    Else
                        ' A row that fails validation is skipped, but reading continues so that
                        ' every row's warnings are collected. Valid stays False, so no output is
                        ' written.
                        Result.Valid = False
                    End If
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Result.Valid = False
                    Dim warning As Interface_Conversion_Message
                    warning.Error_Field = -1
                    warning.Error_Row = New List(Of String)
                    warning.Message = "Invalid Line Format"
                    warning.Severity = 2
                    Result.Warnings.Add(warning)
                    Return Result
                End Try
                ' Also updated for rejected rows, so the next row is compared with the rejected
                ' row's ID and NDC.
                Field_Array = currentRow
            End While
            ' Closes the last order and patient. This block is reached only if the first row and
            ' every later row passed validation.
            If Result.Valid Then
                patient.medicamentLst.Add(medicament)
                patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                patient.nbDays += 1
                patientLst.Add(patient)
                createFileMed(patientLst, outputFile)
            End If
            Try
                MyReader.Close()
                MyReader.Dispose()
            Catch
            End Try
        End Using
        ' Returned in every case; when Valid is False, Warnings holds the reasons and this call
        ' has not written outputFile.
        Return Result
    End Function

    ''' <summary>
    ''' Builds the line written after each F line. It is "T STD" if any order encodes as something
    ''' other than PRN0, and " PRN" is appended if any order encodes as PRN0, giving "T STD PRN" for
    ''' a mix. An order encoded as XXXX counts as STD, and an empty order list yields "T ".
    ''' </summary>
    Private Function Create_T_Line(medicamentlst As List(Of medicamentStrc), startdate As Date) As String
        Dim prn As Boolean = False
        Dim std As Boolean = False

        For index As Integer = 0 To medicamentlst.Count - 1
            Dim tmp As String = createIntakefield(medicamentlst(index), startdate)
            If tmp.Contains("PRN") Then
                prn = True
            Else
                std = True
            End If
        Next

        Dim tline As String = "T "
        If std = True Then
            tline &= "STD"
        End If
        If prn Then
            tline &= " PRN"
        End If
        Return tline
    End Function
    ''' <summary>
    ''' Writes the output file: one header line, then for each patient an F line, a T line and one M
    ''' line per order, each passed through Cmn_NonSQL.AES_Encrypt. The file is opened with append
    ''' set to False, so an existing file is overwritten.
    ''' </summary>
    Private Sub createFileMed(liste As List(Of patientStrc), outputFile As String)
        Dim fileTarget As StreamWriter

        Dim line As String

        Dim intakefield As String
        Dim separator As String = ","
        ' Header line: "P" followed by six empty fields.
        Dim dosageformText As String = "P"
        Dim fileType As String = "F"
        Dim LineType As String = "M"
        Dim dosageform As String = "??"
        Dim startDate As Date = #12/30/1899#
        ' Intake codes from createIntakefield that are written as they are, without a generated
        ' instruction.
        Dim errordeliveryDay As String = "PRN0"
        Dim errordelivery As String = "XXXX"
        Dim instruction As String
        fileTarget = My.Computer.FileSystem.OpenTextFileWriter(outputFile, False)
        fileTarget.WriteLine(Cmn_NonSQL.AES_Encrypt(dosageformText & ",,,,,,"))
        If liste.Count > 0 Then
            For patientIndex As Integer = 0 To liste.Count - 1

                ' The F line prefixes "F" directly to the patient ID with no separator, then the
                ' name, eight empty fields, start date, day count, the "??" dosage form, location
                ' and facility ID.
                line = fileType
                ' The name's comma is written as read: "DOE, JANE" fills the last and first name fields.
                line &= liste(patientIndex).patientID & separator & liste(patientIndex).patientName & ",,,,,,,,,"

                ' A patient whose start date is still the sentinel gets today's date instead.
                If liste(patientIndex).startDate.Date = startDate Then
                    line &= Format(Now, "yyyy-MM-dd") & separator & liste(patientIndex).nbDays.ToString & separator
                Else
                    line &= Format(liste(patientIndex).startDate, "yyyy-MM-dd") & separator & liste(patientIndex).nbDays.ToString & separator
                End If
                line &= dosageform & separator & liste(patientIndex).patientLocation & separator & liste(patientIndex).Facility_ID
                fileTarget.WriteLine(Cmn_NonSQL.AES_Encrypt(line))
                ' Create_T_Line computes every order's intake code here, and the loop below
                ' computes it again for each order.
                fileTarget.WriteLine(Cmn_NonSQL.AES_Encrypt(Create_T_Line(liste(patientIndex).medicamentLst, liste(patientIndex).startDate)))
                '------------------------------------------------------------------------------------------------
                '   medicament
                '------------------------------------------------------------------------------------------------
                For medicamentIndex As Integer = 0 To liste(patientIndex).medicamentLst.Count - 1

                    intakefield = createIntakefield(liste(patientIndex).medicamentLst(medicamentIndex), liste(patientIndex).startDate)
                    line = LineType
                    ' M line layout: order number, three empty fields, total quantity (with any
                    ' decimal comma turned into a point), instruction, doctor, intake code, NDC,
                    ' the constants 0 and 1, twenty empty fields, then the AM, PM, SP and HS
                    ' times, each followed by a comma.
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).orderNumber.Replace(",", ReplaceComma) & separator & ",,,"
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).qtyTotal.ToString.Replace(",", ".") & separator

                    ' Length = False compares the trimmed length with 0 through VB's
                    ' Boolean-to-number conversion. An instruction is therefore generated only
                    ' when the order has no instructions and its code has the four ;-separated
                    ' slots createInstruction splits. PRN0 and XXXX go to the Else branch, which
                    ' writes the blank instructions.
                    If liste(patientIndex).medicamentLst(medicamentIndex).orderInstructions.Trim.Length = False And intakefield.ToString <> errordeliveryDay And intakefield.ToString <> errordelivery Then
                        instruction = createInstruction(liste(patientIndex).medicamentLst(medicamentIndex).orderInstructions, intakefield, liste(patientIndex).nbDays)
                        line &= instruction.Replace(",", ReplaceComma) & separator
                    Else
                        line &= liste(patientIndex).medicamentLst(medicamentIndex).orderInstructions.Replace(",", ReplaceComma) & separator

                    End If

                    line &= liste(patientIndex).medicamentLst(medicamentIndex).doctorName & separator
                    ' Decimal commas in quantities inside the intake code become points; the
                    ' code's own separators are ; ^ and :, never commas.
                    line &= intakefield.Replace(",", ".") & separator
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).NDC & separator
                    line &= "0" & "," & "1" & ","
                    line &= separator & separator & separator & separator & separator
                    line &= separator & separator & separator & separator & separator
                    line &= separator & separator & separator & separator & separator
                    line &= separator & separator & separator & separator & separator
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).AM_Time & separator
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).PM_Time & separator
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).SP_Time & separator
                    line &= liste(patientIndex).medicamentLst(medicamentIndex).HS_Time & separator

                    fileTarget.WriteLine(Cmn_NonSQL.AES_Encrypt(line))
                Next
            Next
        Else
            fileTarget.WriteLine(Cmn_NonSQL.AES_Encrypt(line))
        End If
        fileTarget.Close()

    End Sub
    ''' <summary>
    ''' Checks one parsed row and, as a side effect, sets medTimeRead from its date and time. The
    ''' checks run in order: row present, field count, name, patient ID, date, time, quantity, NDC.
    ''' The first failure adds one severity-2 warning naming the column (or -1 for the whole row)
    ''' with a copy of the row, clears Valid and returns False, so each row reports at most one
    ''' warning.
    ''' </summary>
    Private Function validateLine(row() As String) As Boolean
        Dim qty As Decimal

        If row Is Nothing Then
            Result.Valid = False
            Dim warning As Interface_Conversion_Message
            warning.Error_Field = -1
            warning.Error_Row = New List(Of String)
            warning.Message = "File is Empty"
            warning.Severity = 2
            Result.Warnings.Add(warning)
            Return False
        End If
        If row.Length = 0 Or row.Length > 13 Then
            Result.Valid = False
            Dim warning As Interface_Conversion_Message
            warning.Error_Field = -1
            warning.Error_Row = New List(Of String)
            warning.Message = "Invalid Number of fields in File"
            warning.Severity = 2
            Result.Warnings.Add(warning)
            Return False
        End If
        ' Error_Field 0 points at the name column; the ID check below uses 1, and later checks use
        ' their own column indexes.
        If row(0).ToString.Trim.Length = 0 Then
            Result.Valid = False
            Dim warning As Interface_Conversion_Message
            warning.Error_Field = 0
            warning.Error_Row = New List(Of String)
            warning.Message = "Patient Name is empty"
            warning.Severity = 2
            warning.Error_Row = New List(Of String)
            For index As Integer = 0 To row.Length - 1
                warning.Error_Row.Add(row(index))
            Next
            Result.Warnings.Add(warning)
            Return False
        End If
        If row(1).ToString.Trim.Length = 0 Then
            Result.Valid = False
            Dim warning As Interface_Conversion_Message
            warning.Error_Field = 1
            warning.Error_Row = New List(Of String)
            warning.Message = "Patient ID is empty"
            warning.Severity = 2
            warning.Error_Row = New List(Of String)
            For index As Integer = 0 To row.Length - 1
                warning.Error_Row.Add(row(index))
            Next
            Result.Warnings.Add(warning)
            Return False
        End If

        ' A blank date is allowed and leaves medTimeRead as it was; a non-blank date must match
        ' MMddyyyy exactly. On failure medTimeRead is cleared before returning.
        If row(7).ToString.Trim.Length > 0 Then
            Try
                medTimeRead = Date.ParseExact(row(7).ToString, "MMddyyyy", Nothing)
            Catch ex As Exception
                Result.Valid = False
                Dim warning As Interface_Conversion_Message
                warning.Error_Field = 7
                warning.Error_Row = New List(Of String)
                warning.Message = "Date Format is Invalid"
                warning.Severity = 2
                warning.Error_Row = New List(Of String)
                For index As Integer = 0 To row.Length - 1
                    warning.Error_Row.Add(row(index))
                Next
                Result.Warnings.Add(warning)
                medTimeRead = Nothing
                Return False
            End Try
        End If
        ' The time is parsed together with column 7 using the current HOA_Times. A time with a
        ' blank date cannot match MMddyyyyHHmm, so it is reported as a time error.
        If row(8).ToString.Trim.Length > 0 Then
            Try
                medTimeRead = Date.ParseExact(row(7).ToString & Return_Military_Time(row(8), "HHmm", HOA_Times), "MMddyyyyHHmm", Nothing)
            Catch ex As Exception
                Result.Valid = False
                Dim warning As Interface_Conversion_Message
                warning.Error_Field = 8
                warning.Error_Row = New List(Of String)
                warning.Message = "Time Format Is Invalid."
                warning.Severity = 2
                warning.Error_Row = New List(Of String)
                For index As Integer = 0 To row.Length - 1
                    warning.Error_Row.Add(row(index))
                Next
                Result.Warnings.Add(warning)
                medTimeRead = Nothing
                Return False
            End Try

        End If
        ' Assigning the text to a Decimal applies VB's string conversion, so blank or non-numeric
        ' text throws and is reported. This check is stricter than the Val parsing
        ' executeTranslate uses afterwards.
        Try
            qty = row(6)
        Catch ex As Exception
            Result.Valid = False
            Dim warning As Interface_Conversion_Message
            warning.Error_Field = 6
            warning.Error_Row = New List(Of String)
            warning.Message = "Qty Is invalid :  " & row(6).ToString
            warning.Severity = 2
            warning.Error_Row = New List(Of String)
            For index As Integer = 0 To row.Length - 1
                warning.Error_Row.Add(row(index))
            Next
            Result.Warnings.Add(warning)
            Return False
        End Try

        ' After trimming, the NDC must be non-blank and at most 15 characters long.
        If row(5).ToString.Trim.Length = 0 Or row(5).ToString.Trim.Length > 15 Then
            Result.Valid = False
            Dim warning As Interface_Conversion_Message
            warning.Error_Field = 5
            warning.Error_Row = New List(Of String)
            warning.Message = "NDC Invalid : " & row(5).ToString
            warning.Severity = 2
            warning.Error_Row = New List(Of String)
            For index As Integer = 0 To row.Length - 1
                warning.Error_Row.Add(row(index))
            Next
            Result.Warnings.Add(warning)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Encodes an order's doses as four ;-separated slots: morning, noon, evening, bedtime. A
    ''' filled slot is qty^days, with 1-based day numbers from startDate joined by ":" in list
    ''' order, and an empty slot is "0". Morning [1 on the start day, 1 the next day] with evening
    ''' [0.5 on the start day] gives "1^1:2;0;0.5^1;0". All lists empty returns PRN0; a slot whose
    ''' entries differ in qty returns just XXXX.
    ''' </summary>
    Private Function createIntakefield(medicament As medicamentStrc, startDate As Date) As String
        Dim qty As Decimal = 0
        Dim countList As Integer = 0
        Dim isEqual As Boolean = True
        Dim separator As String = ";"
        Dim separator2 As String = ":"
        Dim separator3 As String = "^"
        Dim errorMessage As String = "XXXX"
        Dim errorMessage2 As String = "PRN0"
        Dim intakefield As String = ""
        If medicament.morningLst.Count = 0 And medicament.noonLst.Count = 0 And medicament.eveningLst.Count = 0 And medicament.bedtimeLst.Count = 0 Then
            intakefield = errorMessage2

            Return intakefield
        End If

        If medicament.morningLst.Count > 0 Then
            ' qty holds the first entry rounded to two decimals, and later entries are compared
            ' the same way. So 1.004 and 1 count as equal, while the slot text shows the first
            ' entry's unrounded qty.
            qty = Format(medicament.morningLst(countList).qty, "#0.00")

            While isEqual = True And countList < medicament.morningLst.Count
                If countList = 0 Then
                    intakefield = medicament.morningLst(0).qty.ToString & separator3
                Else
                    intakefield &= separator2
                End If
                If CDbl(Format(medicament.morningLst(countList).qty, "#0.00")) = qty Then
                    intakefield &= (Math.Abs(DateDiff("d", medicament.morningLst(countList).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                    countList += 1
                Else
                    ' A mismatch throws away everything built so far, including earlier slots. The
                    ' later slots are skipped because isEqual is now False.
                    intakefield = errorMessage
                    isEqual = False
                End If
            End While

        Else
            ' The morning slot has no leading ";", so a complete code always has exactly three ";"
            ' separators.
            intakefield &= "0"
        End If

        qty = 0
        countList = 0
        If isEqual = True Then

            If medicament.noonLst.Count > 0 Then
                If qty = 0 Then
                    qty = Format(medicament.noonLst(countList).qty, "#0.00")
                End If
                While isEqual = True And countList < medicament.noonLst.Count

                    If countList = 0 Then
                        intakefield &= separator & medicament.noonLst(countList).qty.ToString & separator3
                    Else
                        intakefield &= separator2
                    End If
                    If CDbl(Format(medicament.noonLst(countList).qty, "#0.00")) = qty Then
                        intakefield &= (Math.Abs(DateDiff("d", medicament.noonLst(countList).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                        countList += 1
                    Else
                        intakefield = errorMessage
                        isEqual = False
                    End If
                End While
            Else
                intakefield &= separator & "0"
            End If
        End If

        qty = 0
        countList = 0
        If isEqual = True Then
            If medicament.eveningLst.Count > 0 Then
                If qty = 0 Then
                    qty = Format(medicament.eveningLst(countList).qty, "#0.00")
                End If
                While isEqual = True And countList < medicament.eveningLst.Count
                    If countList = 0 Then
                        intakefield &= separator & medicament.eveningLst(countList).qty.ToString & separator3
                    Else
                        intakefield &= separator2
                    End If
                    If CDbl(Format(medicament.eveningLst(countList).qty, "#0.00")) = qty Then
                        intakefield &= (Math.Abs(DateDiff("d", medicament.eveningLst(countList).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                        countList += 1
                    Else
                        intakefield = errorMessage
                        isEqual = False
                    End If
                End While
            Else
                intakefield &= separator & "0"
            End If
        End If

        qty = 0
        countList = 0
        If isEqual = True Then
            If medicament.bedtimeLst.Count > 0 Then
                If qty = 0 Then
                    qty = Format(medicament.bedtimeLst(countList).qty, "#0.00")
                End If
                While isEqual = True And countList < medicament.bedtimeLst.Count
                    If countList = 0 Then
                        intakefield &= separator & medicament.bedtimeLst(countList).qty.ToString & separator3
                    Else
                        intakefield &= separator2
                    End If
                    If CDbl(Format(medicament.bedtimeLst(countList).qty, "#0.00")) = qty Then
                        intakefield &= (Math.Abs(DateDiff("d", medicament.bedtimeLst(countList).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                        countList += 1
                    Else
                        intakefield = errorMessage
                        isEqual = False
                    End If
                End While
            Else
                intakefield &= separator & "0"
            End If
        End If
        Return intakefield
    End Function
    ''' <summary>
    ''' Turns a four-slot intake code into English text. The first filled slot (morning, else noon,
    ''' else evening, else bedtime) leads. Later slots whose whole qty^days text equals the lead are
    ''' folded into its phrase, and the rest are appended as " AND TAKE ..." clauses. If no slot is
    ''' filled, the instruction argument is returned unchanged.
    ''' </summary>
    Private Function createInstruction(ByVal instruction As String, tempIntake As String, Days As Integer) As String
        Dim intakeArray() As String = tempIntake.Split(";")
        Dim onceADay As String = intakeArray(0)
        Dim twiceADay As String = intakeArray(1)
        Dim thriceADay As String = intakeArray(2)
        Dim fourtimeADay As String = intakeArray(3)
        Dim tempArray() As String
        Dim onceADayArray() As String = onceADay.Split("^")
        Dim twiceADayArray() As String = twiceADay.Split("^")
        Dim thriceADayArray() As String = thriceADay.Split("^")
        Dim fourtimeADayArray() As String = fourtimeADay.Split("^")
        ' Length > 1 separates filled slots from "0", since a filled slot is at least three
        ' characters long (q^d).
        If onceADay.Length > 1 Then


            If onceADay.ToString = twiceADay.ToString Then

                If onceADay.ToString = thriceADay.ToString Then

                    If onceADay.ToString = fourtimeADay.ToString Then
                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        ' The day list counts as every day when its ":"-separated length equals
                        ' Days. Slot "1^1:2:3" with Days 3 gives "TAKE 1 4 TIMES A DAY"; with Days
                        ' 5 the text ends " ON DAYS # 1:2:3".
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "4 TIMES A DAY"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "4 TIMES A DAY" & " ON DAYS # " & tempArray(1)
                        End If

                    Else
                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "3 TIMES A DAY IN THE MORNING, NOON AND EVENING"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE MORNING,NOON AND EVENING" & " ON DAYS # " & tempArray(1)
                        End If
                        ' When morning and noon match but evening differs, a filled bedtime slot
                        ' is appended with its own day list. Within the morning-equals-noon
                        ' branches, appended slots always carry ON DAYS.
                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                    End If
                Else
                    If onceADay.ToString = fourtimeADay.ToString Then

                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "3 TIMES A DAY IN THE MORNING, NOON AND BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE MORNING, NOON AND BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                        If thriceADay.Length > 1 Then
                            tempArray = thriceADay.Split("^")
                            instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING" & " ON DAYS # " & tempArray(1)
                        End If

                    Else

                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            ' Code "1^1:2;1^1:2;0;0.5^1:2" with Days 2 reaches here and yields
                            ' "TAKE 1 TWICE A DAY IN THE MORNING AND NOON AND TAKE 0.5 AT BEDTIME
                            ' ON DAYS # 1:2".
                            instruction = "TAKE " & tempArray(0) & " " & "TWICE A DAY IN THE MORNING AND NOON"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE MORNING AND NOON" & " ON DAYS # " & tempArray(1)
                        End If
                        If thriceADay.Length > 1 Then
                            tempArray = thriceADay.Split("^")
                            instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING" & " ON DAYS # " & tempArray(1)
                        End If
                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If

                    End If
                End If
            Else

                If onceADay.ToString = thriceADay.ToString Then

                    If onceADay.ToString = fourtimeADay.ToString Then
                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "3 TIMES A DAY IN THE MORNING, EVENING AND BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN MORNING, EVENING AND BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                        If twiceADay.Length > 1 Then
                            tempArray = twiceADay.Split("^")
                            ' From here on, an appended slot omits ON DAYS when its day list
                            ' equals the lead slot's day list, so a different quantity on the same
                            ' days reads as one schedule.
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON" & " ON DAYS # " & tempArray(1)
                            End If
                        End If

                    Else
                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "TWICE A DAY IN THE MORNING AND EVENING"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN MORNING AND EVENING" & " ON DAYS # " & tempArray(1)
                        End If

                        If twiceADay.Length > 1 Then
                            tempArray = twiceADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                            End If
                        End If

                    End If
                Else
                    If onceADay.ToString = fourtimeADay.ToString Then

                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "TWICE A DAY IN THE MORNING AND BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE MORNING AND BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                        If twiceADay.Length > 1 Then
                            tempArray = twiceADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                        If thriceADay.Length > 1 Then
                            tempArray = thriceADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING"
                            Else

                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                    Else

                        ' Code "2^1:2;0;1^1:2;0" with Days 2 reaches here and yields "TAKE 2 EVERY
                        ' MORNING AND TAKE 1 IN THE EVENING", because the evening day list "1:2"
                        ' equals the morning one.
                        tempArray = onceADay.Split("^")
                        Dim temparray2() As String = onceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "EVERY MORNING"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE MORNING" & " ON DAYS # " & tempArray(1)
                        End If
                        If twiceADay.Length > 1 Then
                            tempArray = twiceADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON"
                            Else

                                instruction &= " AND TAKE " & tempArray(0) & " AT NOON" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                        If thriceADay.Length > 1 Then
                            tempArray = thriceADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING" & " ON DAYS # " & tempArray(1)
                            End If

                        End If
                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            If tempArray(1).ToString = onceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME"
                            Else

                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                            End If
                        End If

                    End If
                End If
            End If
        Else
            ' With no morning dose, noon leads; matching evening or bedtime slots fold into it,
            ' and extra slots are compared against noon's day list.
            If twiceADay.Length > 1 Then

                If twiceADay.ToString = thriceADay.ToString Then
                    If twiceADay.ToString = fourtimeADay.ToString Then

                        tempArray = twiceADay.Split("^")
                        Dim temparray2() As String = twiceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "3 TIMES A DAY AT NOON, EVENING AND BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "AT NOON, EVENING AND BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If

                    Else

                        tempArray = twiceADay.Split("^")
                        Dim temparray2() As String = twiceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "TWICE A DAY AT NOON AND EVENING"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "AT NOON AND EVENING" & " ON DAYS # " & tempArray(1)
                        End If
                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            If tempArray(1).ToString = twiceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                    End If
                Else
                    If twiceADay.ToString = fourtimeADay.ToString Then
                        tempArray = twiceADay.Split("^")
                        Dim temparray2() As String = twiceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "TWICE A DAY AT NOON AND BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "AT NOON AND BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                        If thriceADay.Length > 1 Then
                            tempArray = thriceADay.Split("^")
                            If tempArray(1).ToString = twiceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                    Else

                        tempArray = twiceADay.Split("^")
                        Dim temparray2() As String = twiceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "AT NOON"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "AT NOON" & " ON DAYS # " & tempArray(1)
                        End If

                        If thriceADay.Length > 1 Then
                            tempArray = thriceADay.Split("^")
                            If tempArray(1).ToString = twiceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " IN THE EVENING" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            If tempArray(1).ToString = twiceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                    End If
                End If
            Else
                ' Only evening and bedtime can remain, and evening leads.
                If thriceADay.Length > 1 Then
                    If thriceADay.ToString = fourtimeADay.ToString Then

                        tempArray = thriceADay.Split("^")
                        Dim temparray2() As String = thriceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "TWICE A DAY IN THE EVENING AND BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE EVENING AND BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                    Else
                        tempArray = thriceADay.Split("^")
                        Dim temparray2() As String = thriceADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " " & "EVERY EVENING"
                        Else
                            instruction = "TAKE " & tempArray(0) & " " & "IN THE EVENING" & " ON DAYS # " & tempArray(1)
                        End If


                        If fourtimeADay.Length > 1 Then
                            tempArray = fourtimeADay.Split("^")
                            If tempArray(1).ToString = thriceADayArray(1).ToString Then
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME"
                            Else
                                instruction &= " AND TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                            End If
                        End If
                    End If

                Else
                    ' Bedtime alone. If this slot is also "0", nothing is assigned and the
                    ' instruction argument comes back unchanged.
                    If fourtimeADay.Length > 1 Then
                        tempArray = fourtimeADay.Split("^")
                        Dim temparray2() As String = fourtimeADay.Split(":")
                        If temparray2.Length = Days Then
                            instruction = "TAKE " & tempArray(0) & " AT BEDTIME"
                        Else
                            instruction = "TAKE " & tempArray(0) & " AT BEDTIME" & " ON DAYS # " & tempArray(1)
                        End If
                    End If
                End If

            End If
        End If

        Return instruction
    End Function


    ''' <summary>
    ''' When called from Dispose(), replaces currentRow with a one-element array. disposedValue
    ''' makes later calls skip that step.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.currentRow = New String(0) {}
            End If
        End If
        Me.disposedValue = True
    End Sub


#Region "IDisposable Support"
    ''' <summary>
    ''' Set by Dispose(Boolean) after its first run.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Entry point for Using blocks; GC.SuppressFinalize tells the runtime not to call a finalizer
    ''' for this object afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
