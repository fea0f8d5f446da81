' Converts a "~"-delimited pharmacy export into a comma-separated DispBatch file, grouping rows
' into patients, their medications and per-slot intake dates. Translate_Pioneer drives the pass:
' Clean_File_Before_Xlate drops rows whose quantity or date/time fail Valid_HOA, Manage_Split_SIGS
' sorts the surviving rows and appends a split Rx number to each, and every row is then checked by
' validateLine and folded into the current patient and medication. create_Pioneer_File finally
' writes P, F, T and M lines, each passed through Cmn_NonSQL.AES_Encrypt. The methods share
' instance fields instead of passing values (currentRow, patient, medicament, medTimeRead,
' HOA_Times, FN, LN, Result), so the order of calls inside Translate_Pioneer matters. Warnings
' collect in Result.Warnings, and any row rejected in the main loop leaves Result.Valid false, in
' which case no output file is written.
Imports System.IO
Imports Common.ExcelReport
Imports Common.Non_SQL

''' <summary>
''' All working state lives in instance fields. patientLst is emptied only by Dispose, so patients
''' added by one Translate_Pioneer call remain in it for any later call on the same instance.
''' </summary>
Public Class Pioneer_Rx : Implements IDisposable

    Private StrBuild As System.Text.StringBuilder = New System.Text.StringBuilder
    ''' <summary>
    ''' Token written in place of every comma copied from source text, because the output file uses
    ''' the comma as its field separator; create_Pioneer_File writes the same literal into the slot
    ''' times and RxBarcode.
    ''' </summary>
    Private Repl_Comma As String = "&comma"

    ''' <summary>
    '''         Public Fields and constants for field number of StandardFile in Interface_Fields
    '''         They are the same number as they are defined in
    '''         Create_Pioneer_File
    ''' </summary>
    ''' <remarks></remarks>
    Private Const LC_Patient_Name = 0
    Private Const LC_Patient_ID = 1
    Private Const LC_Facility = 2
    Private Const LC_Wing = 3
    Private Const LC_Room = 4
    Private Const LC_Bed = 5
    Private Const LC_NDC = 6
    Private Const LC_Date = 7
    Private Const LC_Time = 8
    Private Const LC_Qty = 9
    Private Const LC_Doctor = 10
    Private Const LC_RxNo = 11
    Private Const LC_Instructions = 12
    ''' <summary>
    ''' Index 13 has no constant; Build_Field_List names that column Pharmacist Initials, and
    ''' nothing in this class reads it.
    ''' </summary>
    Private Const LC_Patient_address = 14
    Private Const LC_Patient_city = 15
    Private Const LC_Patient_state = 16
    Private Const LC_Patient_zip = 17
    Private Const LC_Patient_phone = 18
    Private Const LC_Patient_birthdate = 19
    Private Const LC_Patient_language = 20
    Private Const LC_Drug_Name = 21
    Private Const LC_Drug_form = 22
    Private Const LC_description = 23
    Private Const LC_refills = 24
    Private Const LC_lotno_batchno = 25
    Private Const LC_expiry = 26
    Private Const LC_RxBarCode = 27
    Private Const LC_RefillNumber = 28
    Private Const LC_StoreNumber = 29
    Private Const LC_StoreNPI = 30
    Private Const LC_StoreNCPDP = 31

    Private Const LC_PatientFacilityGroup = 32
    Private Const LC_CycleFillIndicator = 33
    Private Const LC_PatientMedSync = 34
    Private Const LC_DispensedInventoryGroupID = 35
    ''' <summary>
    ''' These two are variables, not constants. Get_Med_Data reassigns LC_NewRxNo to the column
    ''' where Manage_Split_SIGS appended the split Rx number, and that column depends on how many
    ''' fields the source row had.
    ''' </summary>
    Private LC_Manufacturer As Integer = 36
    Private LC_NewRxNo As Integer = 37

    ''' <summary>
    ''' Date and time of the row being handled. Valid_HOA, validateLine and Get_Med_Data set it as a
    ''' side effect, and Translate_Pioneer then reads it; PRN rows set it to datePRN.
    ''' </summary>
    Dim medTimeRead As Date
    ''' <summary>
    ''' Conversion result returned by Translate_Pioneer. The validation methods append their
    ''' warnings here, and all of them except Valid_Patient_Info also clear Valid on failure.
    ''' </summary>
    Dim Result As Return_Convert_Struc_V2
    ''' <summary>
    ''' Sentinel date that marks a PRN row or a missing start date; isPRN, the patient and
    ''' medication start dates, and create_Pioneer_File all compare against it.
    ''' </summary>
    Dim datePRN As Date = #1/1/1900#


    ''' <summary>
    '''         function to test if a medication is a PRN,
    '''         PRN can be defined has a no startDate in the source file and/or who has
    '''         "PRN" text in the intake time field
    ''' </summary>
    ''' <param name="la_date">Intake date defined in the source file</param>
    ''' <param name="l_heure">Intake Time defined in the source file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function isPRN(ByVal la_date As Date, ByVal l_heure As String) As Boolean
        ' Either condition is enough: a date equal to the sentinel, or a time whose upper-cased
        ' text starts with PRN. So prn 0800 counts as PRN, but 0800 PRN does not.
        If la_date = datePRN Or l_heure.ToUpper.StartsWith("PRN") Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Default intake-time boundaries, fetched with empty patient and drug arguments. Valid_HOA and
    ''' validateLine use them for time conversion until Set_Slot or Get_Med_Data replaces them with
    ''' a lookup for a specific patient and drug; after that, the last lookup stays in force.
    ''' </summary>
    Dim HOA_Times As Global.Common.Non_SQL.HOA_Times = Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")

    ''' <summary>
    ''' Split fields of the row being handled. Get_Patient_Data reads this field instead of taking a
    ''' parameter, so callers must assign it first.
    ''' </summary>
    Dim currentRow() As String
    ''' <summary>
    ''' Patient being assembled by Translate_Pioneer. Because it is a Structure, adding it to
    ''' patientLst stores a copy, and the field can then be reset with Nothing without touching the
    ''' stored one.
    ''' </summary>
    Dim patient As patientStrc
    ''' <summary>
    ''' This collection will hold all patient and medication information once
    ''' we have read all record from our source file
    ''' </summary>
    ''' <remarks></remarks>
    Dim patientLst As List(Of patientStrc) = New List(Of patientStrc)
    ''' <summary>
    ''' Medication being assembled for the current patient. As a Structure it is copied into
    ''' patient.medicamentLst, but the copy keeps references to the same slot lists, which is why
    ''' every new medication gets freshly created lists.
    ''' </summary>
    Dim medicament As medicamentStrc

    ''' <summary>
    ''' Pre-filter used only by Clean_File_Before_Xlate. It checks quantity and date/time but no
    ''' patient fields, returns True for a blank date without looking at the time, and sets
    ''' medTimeRead for the rows it parses.
    ''' </summary>
    Public Function Valid_HOA(ByVal row() As String) As Boolean
        Dim medQty As Decimal
        Try
            ' CDec throws on non-numeric or blank text, and that failure is reported as field 9
            ' (LC_Qty) with the whole row copied into the warning.
            medQty = CDec(row(LC_Qty))
        Catch ex As Exception
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = 9
            msg.Error_Row = New List(Of String)
            msg.Message = "Qty is invalid : " & row(LC_Qty).ToString
            msg.Severity = 2
            msg.Error_Row = New List(Of String)
            For i As Integer = 0 To row.Length - 1
                msg.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(msg)
            Return False
        End Try

        If Len(row(LC_Date).ToString.Trim) > 0 Then
            'otherwise if time is not blank, let's verify if date and time are valid
            Try
                'determine if the date provided has a valid date.  If the date is invalid, it will fallback to the catch statement below.
                If row(LC_Time).Trim.Length = 0 And medQty = -1 Then
                    ' A blank time with quantity -1 is accepted and marked ZZT in the form column.
                    ' The mark lands only in this split array, so Clean_File_Before_Xlate still
                    ' keeps the unmodified line text.
                    row(Pioneer_Rx.LC_Drug_form) = "ZZT"
                    Return True
                Else
                    ' Contains is case-sensitive here, unlike isPRN, so a lower-case prn time goes
                    ' on to the military-time conversion.
                    If row(LC_Time).ToString.Contains("PRN") Then
                        medTimeRead = datePRN
                        Return True
                    Else
                        ' Return_Military_Time turns the time into HHmm using the current
                        ' HOA_Times. The eight-digit date plus, say, 0830 must then parse as one
                        ' twelve-digit yyyyMMddHHmm value, and any mismatch throws to the catch
                        ' below.
                        medTimeRead = Date.ParseExact(row(LC_Date).ToString & Cmn_NonSQL.Return_Military_Time(row(LC_Time).ToString, "HHmm", HOA_Times), "yyyyMMddHHmm", Nothing)
                    End If
                End If
            Catch ex As Exception
                Result.Valid = False
                Dim msg As Interface_Conversion_Message
                ' Field 8 is LC_Time. A bad date and a bad time share this message because this
                ' branch parses them together.
                msg.Error_Field = 8
                msg.Error_Row = New List(Of String)
                msg.Message = "Time Format is invalid.  Needs military format"
                msg.Severity = 2
                msg.Error_Row = New List(Of String)
                For i As Integer = 0 To row.Length - 1
                    msg.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(msg)
                Return False
            End Try
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads INFILE line by line, splits each line on "~", and keeps in SoftFile only the raw lines
    ''' that Valid_HOA accepts. SoftFile is cleared first, so afterwards it holds just this file's
    ''' rows for Manage_Split_SIGS.
    ''' </summary>
    Public Sub Clean_File_Before_Xlate(ByVal INFILE As String)
        Dim line As String
        Dim l_HoaValid As Boolean = True
        Dim MyArr() As String = Nothing

        SoftFile.Clear()

        Dim MyReader As System.IO.StreamReader
        MyReader = New System.IO.StreamReader(INFILE)

        Try
            While Not MyReader.EndOfStream
                Try
                    line = MyReader.ReadLine()
                    ' Split keeps empty fields, so a line ending in ~ still has a trailing empty
                    ' field that counts toward its length.
                    MyArr = Split(line, "~")
                    l_HoaValid = Valid_HOA(MyArr)
                    If l_HoaValid = True Then
                        SoftFile.Add(line)
                    End If
                Catch ex As Exception
                    ' A line that throws is skipped and reported with field -1 and no copy of the
                    ' row. An example is a line too short for index 9: Valid_HOA's own catch then
                    ' fails again when it reads row(LC_Qty). Reading continues with the next line.
                    Result.Valid = False
                    Dim msg As Interface_Conversion_Message
                    msg.Error_Field = -1
                    msg.Error_Row = New List(Of String)
                    msg.Message = "Invalid Line : " & ex.Message
                    msg.Severity = 2
                    Result.Warnings.Add(msg)
                End Try
            End While
        Catch ex As Exception

        End Try

        ' The outer Try swallows read errors, so the reader is closed here whenever the method got
        ' past opening it.
        MyReader.Close()
        MyReader.Dispose()
    End Sub

    ''' <summary>
    ''' read necessary field from the original source file to create the patientData hashTable
    ''' </summary>
    ''' <remarks></remarks>
    Sub Get_Patient_Data(ByVal Cfg As Config_Struc)
        ' The name is copied without comma replacement because create_Pioneer_File relies on its
        ' first comma to split it into last-name and first-name output columns.
        patient.patientName = currentRow(LC_Patient_Name)
        patient.patientID = currentRow(LC_Patient_ID).Replace(",", Repl_Comma)
        patient.patientWing = currentRow(LC_Wing).Replace(",", Repl_Comma)
        patient.Location = ""
        ' Location starts from the wing unless the wing is blank or DEFAULT (any case), then gains
        ' room and bed. Wing A, room 12, bed B gives A/12/B; a blank or DEFAULT wing gives 12/B;
        ' room 12 with no bed gives 12/ on its own.
        If currentRow(LC_Wing).Trim.Length > 0 And currentRow(LC_Wing).Trim.ToUpper <> "DEFAULT" Then patient.Location = currentRow(LC_Wing).Replace(",", Repl_Comma)
        If currentRow(LC_Room).Trim.Length > 0 Or currentRow(LC_Bed).Trim.Length > 0 Then
            If patient.Location.Trim.Length > 0 Then
                patient.Location &= "/" & currentRow(LC_Room).Replace(",", Repl_Comma) & "/" & currentRow(LC_Bed).Replace(",", Repl_Comma)
            Else
                patient.Location = currentRow(LC_Room).Replace(",", Repl_Comma) & "/" & currentRow(LC_Bed).Replace(",", Repl_Comma)
            End If
        End If
        patient.Facility = currentRow(LC_Facility).Replace(",", Repl_Comma)
        patient.Language = currentRow(Pioneer_Rx.LC_Patient_language).Replace(",", Repl_Comma)
        patient.Address1 = currentRow(Pioneer_Rx.LC_Patient_address).Replace(",", Repl_Comma)

        Try
            ' A yyyyMMdd birth date is rewritten as yyyy/MM/dd; anything that does not parse is
            ' kept as received, with commas replaced.
            patient.BirthDate = Format$(Date.ParseExact(currentRow(Pioneer_Rx.LC_Patient_birthdate), "yyyyMMdd", Nothing), "yyyy/MM/dd").ToString
        Catch ex As Exception
            patient.BirthDate = currentRow(Pioneer_Rx.LC_Patient_birthdate).Replace(",", Repl_Comma)
        End Try

        Try
            ' LN and FN split the name at its first comma and feed the intake-time lookups in
            ' Set_Slot and Get_Med_Data. With no comma, Substring(0, -1) throws and LN takes the
            ' whole name, while FN gets start index 0 and the full length, so FN also receives the
            ' whole name.
            LN = patient.patientName.Substring(0, patient.patientName.IndexOf(",")).Trim
        Catch
            LN = patient.patientName
        End Try

        Try
            FN = patient.patientName.Substring(patient.patientName.IndexOf(",") + 1, patient.patientName.Length - patient.patientName.IndexOf(",") - 1).Trim
        Catch
            FN = ""
        End Try
        patient.City = currentRow(Pioneer_Rx.LC_Patient_city).Replace(",", Repl_Comma)
        patient.State = currentRow(Pioneer_Rx.LC_Patient_state).Replace(",", Repl_Comma)
        patient.Zip = currentRow(Pioneer_Rx.LC_Patient_zip).Replace(",", Repl_Comma)
        patient.Phone = currentRow(Pioneer_Rx.LC_Patient_phone).Replace(",", Repl_Comma)
    End Sub

    ''' <summary>
    ''' basic error validation to avoid possible crash
    ''' </summary>
    ''' <param name="row">row to validate</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Valid_Patient_Info(ByVal row() As String) As Boolean
        If row Is Nothing Then
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = -1
            msg.Error_Row = New List(Of String)
            msg.Message = "Empty Line"
            msg.Severity = 2
            Result.Warnings.Add(msg)
            Return False
        End If
        If row.Length < Pioneer_Rx.LC_RxBarCode Then
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = -1
            msg.Error_Row = New List(Of String)
            msg.Message = "Number of fields < 27"
            msg.Severity = 2
            Result.Warnings.Add(msg)
            Return False
        End If
        If row(Pioneer_Rx.LC_Patient_Name).ToString.Trim.Length = 0 Then
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = Pioneer_Rx.LC_Patient_Name
            msg.Error_Row = New List(Of String)
            msg.Message = "Patient Name Empty"
            msg.Severity = 2
            msg.Error_Row = New List(Of String)
            For i As Integer = 0 To row.Length - 1
                msg.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(msg)
            Return False
        End If
        If row(Pioneer_Rx.LC_Patient_ID).ToString.Trim.Length = 0 Then
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = Pioneer_Rx.LC_Patient_ID
            msg.Error_Row = New List(Of String)
            msg.Message = "Patient ID Empty"
            msg.Severity = 2
            msg.Error_Row = New List(Of String)
            For i As Integer = 0 To row.Length - 1
                msg.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(msg)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' return the slot based on intake time
    ''' </summary>
    ''' <param name="The_Time"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Set_Slot(ByVal The_Time As String, ByVal NDC As String, ByVal MedNAme As String, ByVal RxNo As String) As String
        Dim slot As String
        Dim Time_Lookup As Global.System.DateTime
        slot = ""
        If The_Time.StartsWith("PRN") Then
            slot = "PRN"
            Return slot
        End If

        Try
            ' Intake boundaries can differ per facility, patient and drug, so they are fetched
            ' again only when FN, LN, NDC and drug name together differ from the last lookup. The
            ' NDC and name here come from the medicament field filled by Get_Med_Data, not from
            ' this method's parameters.
            If FN & LN & medicament.NDC & medicament.Drug_Name <> LastMed_Patient Then
                HOA_Times = Common.Find_Intake_Time_To_Use(currentRow(LC_Facility), FN, LN, patient.BirthDate, Config.Common, NDC, MedNAme, RxNo)
                LastMed_Patient = FN & LN & medicament.NDC & medicament.Drug_Name
            End If
            Time_Lookup = Date.ParseExact(Cmn_NonSQL.Return_Military_Time(The_Time, "HHmm", HOA_Times), "HHmm", Nothing)

            ' With boundaries of 0600, 1200, 1700 and 2000, a time of 0800 gives AM, 1300 gives PM
            ' and 1800 gives SP. Both 2100 and 0400 give HS, because every time outside the first
            ' three ranges, including times before the morning boundary, lands in the last branch.
            If Time_Lookup.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And Time_Lookup.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                slot = "AM"
            ElseIf Time_Lookup.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And Time_Lookup.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                slot = "PM"
            ElseIf Time_Lookup.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And Time_Lookup.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                slot = "SP"
            Else
                slot = "HS"
            End If
        Catch
        End Try

        Return slot
    End Function

    Dim FN As String
    Dim LN As String
    Dim LastMed_Patient As String = ""


    ''' <summary>
    ''' Gives every timed row a split Rx number and orders SoftFile for Translate_Pioneer. Rows with
    ''' the same patient name, Rx number and slot but different quantities become separate
    ''' medications: the first keeps the plain Rx number, and later ones get -1, -2 and so on. Rows
    ''' whose time is blank are never added to SoftFile2, so they are absent from SoftFile
    ''' afterwards.
    ''' </summary>
    Sub Manage_Split_SIGS(ByVal cfg As Config_Struc)

        Dim line As String
        Dim a_row() As String
        Dim tmp_SoftFile As List(Of String) = New List(Of String)
        Dim tmp_RxNoPioneer As List(Of String) = New List(Of String)
        Dim Passed As Boolean = False
        Dim CurrentID As String = ""
        Dim CurrentRx As String = ""

        ' a_row holds the previous row. Its index 1 (LC_Patient_ID) starts empty so that the first
        ' row's ID differs from it and triggers Get_Patient_Data.
        ReDim a_row(2)
        a_row(1) = ""

        patient = Nothing

        SoftFile2.Clear()


        For LineNo = 0 To SoftFile.Count - 1

            Try
                line = SoftFile(LineNo)
                currentRow = Split(line, "~")

                If currentRow(Pioneer_Rx.LC_Time).Trim.Length > 0 Then
                    ' Patient data, and with it the FN and LN used by Set_Slot's lookup, is
                    ' refreshed only when the patient ID changes from the previous row. If
                    ' Valid_Patient_Info fails, the refresh is skipped but the row is still
                    ' processed.
                    If Valid_Patient_Info(currentRow) And currentRow(Pioneer_Rx.LC_Patient_ID) <> a_row(Pioneer_Rx.LC_Patient_ID) Then Get_Patient_Data(cfg)
                    Get_Med_Data(currentRow)

                    ' The key joins name, Rx number, slot and quantity with the ¢¢¢ delimiter and
                    ' ends with one more, so once the raw line is appended it becomes the fifth
                    ' part after a split. Two rows for one Rx at 0800 with quantities 1 and 2 give
                    ' keys that differ only in the last part.
                    CurrentID = currentRow(Pioneer_Rx.LC_Patient_Name) & "¢¢¢" & currentRow(Pioneer_Rx.LC_RxNo) & "¢¢¢" & Set_Slot(currentRow(Pioneer_Rx.LC_Time), currentRow(Pioneer_Rx.LC_NDC), currentRow(Pioneer_Rx.LC_Drug_Name), currentRow(Pioneer_Rx.LC_RxNo)) & "¢¢¢" & currentRow(Pioneer_Rx.LC_Qty) & "¢¢¢"
                    Passed = False

                    ' Linear search for an identical key. Only the first occurrence of each key is
                    ' added to tmp_SoftFile, together with its split Rx number in tmp_RxNoPioneer,
                    ' so the two lists stay index-aligned.
                    For i = 0 To tmp_SoftFile.Count - 1
                        If tmp_SoftFile(i) = CurrentID Then
                            Passed = True
                        End If
                    Next

                    If Not Passed Then
                        tmp_SoftFile.Add(CurrentID)

                        CurrentRx = currentRow(Pioneer_Rx.LC_RxNo)
                        If tmp_SoftFile.Count >= 2 Then
                            Dim Colon_Pos As Integer = 0

                            Dim CurrentItems() As String = Split(CurrentID, "¢¢¢")
                            Colon_Pos = 0

                            ' Counts the stored keys with the same name, Rx number and slot,
                            ' including the key just added. Trace for Rx 123 at AM with quantity 1
                            ' and then 2: for the second key, the scan first matches the
                            ' quantity-1 key at Colon_Pos 0 (no suffix), then itself at Colon_Pos
                            ' 1, giving 123-1. A third distinct quantity would end as 123-2.
                            For i = 0 To tmp_SoftFile.Count - 1
                                Dim ScanItems() As String = Split(tmp_SoftFile(i), "¢¢¢")
                                If CurrentItems(0) = ScanItems(0) And CurrentItems(1) = ScanItems(1) And CurrentItems(2) = ScanItems(2) Then
                                    If Colon_Pos > 0 Then
                                        CurrentRx = currentRow(Pioneer_Rx.LC_RxNo) & "-" & Colon_Pos.ToString
                                    End If
                                    Colon_Pos = Colon_Pos + 1
                                End If
                            Next
                        End If

                        tmp_RxNoPioneer.Add(CurrentRx)

                    End If

                    ' Every timed row is kept, duplicates included, prefixed by its key. The sort
                    ' below can therefore group rows by patient name, then Rx number, slot and
                    ' quantity, compared as text.
                    SoftFile2.Add(CurrentID & line)

                End If
                ' Updated for every row, including blank-time rows, so the next patient-ID
                ' comparison is always against the row just read.
                a_row = currentRow.Clone
            Catch ex As Exception

            End Try
        Next

        ' Sorting by key makes each patient's rows contiguous. Translate_Pioneer depends on this
        ' when it detects a new patient by comparing each row with the one before it.
        SoftFile2.Sort()
        SoftFile.Clear()
        For i = 0 To SoftFile2.Count - 1

            Dim ScanItems() As String = Split(SoftFile2(i), "¢¢¢")

            For j = 0 To tmp_SoftFile.Count - 1
                Dim ScanItems2() As String = Split(tmp_SoftFile(j), "¢¢¢")
                ' Each sorted row is matched to its key in tmp_SoftFile on all four parts and
                ' written back to SoftFile as the raw line plus "~" and its split Rx number;
                ' LC_NewRxNo later points at this appended field. Keys in tmp_SoftFile are unique,
                ' so each row produces exactly one line.
                If ScanItems(0) = ScanItems2(0) And ScanItems(1) = ScanItems2(1) And ScanItems(2) = ScanItems2(2) And ScanItems(3) = ScanItems2(3) Then
                    SoftFile.Add(ScanItems(4) & "~" & tmp_RxNoPioneer(j))
                End If
            Next
        Next

        ' The working lists are emptied, leaving SoftFile as the only product of this step.
        SoftFile2.Clear()
        tmp_SoftFile.Clear()
        tmp_RxNoPioneer.Clear()

    End Sub

    ''' <summary>
    ''' Describes the columns reported in Result.Field_List, added in source column order from
    ''' Patient Name at index 0 to Expiration at 26, then Mfg. Field_Type changes to Single for Qty
    ''' and back to String after it, and Field_Format stays * throughout.
    ''' </summary>
    Function Build_Field_List() As List(Of Interface_Fields)
        Dim Temp_Fields As Interface_Fields
        Dim List_Temp As List(Of Interface_Fields) = New List(Of Interface_Fields)
        Temp_Fields.Field_Name = "Patient Name"
        Temp_Fields.Field_Format = "*"
        Temp_Fields.Field_Type = "String"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient ID"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Facility"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Wing"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Room"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Bed"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "NDC"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Admin Date"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Admin Time"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Qty"
        Temp_Fields.Field_Type = "Single"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Dr. Name"
        Temp_Fields.Field_Type = "String"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Rx No"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Instructions"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Pharmacist Initials"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient Address"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient City"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient State"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient ZIP"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient Phone"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Patient DOB"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Language"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Item Name"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Form"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Imprint"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Refills"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Lot No"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Expiration"
        List_Temp.Add(Temp_Fields)
        Temp_Fields.Field_Name = "Mfg"
        List_Temp.Add(Temp_Fields)
        Return List_Temp
    End Function

    ''' <summary>
    ''' Fills the shared medicament from a row, updating LC_NewRxNo, HOA_Times and medTimeRead as
    ''' side effects. Translate_Pioneer calls it after resetting medicament and setting the
    ''' start-date and PRN fields, which this method leaves alone, and before creating the slot
    ''' lists.
    ''' </summary>
    Sub Get_Med_Data(ByVal CurrentRow() As String)

        medicament.doctorName = CurrentRow(Pioneer_Rx.LC_Doctor).Replace(",", Repl_Comma)
        medicament.orderNumber = CurrentRow(Pioneer_Rx.LC_RxNo).Replace(",", Repl_Comma)
        medicament.orderInstructions = CurrentRow(Pioneer_Rx.LC_Instructions).Replace(",", Repl_Comma)
        medicament.NDC = CurrentRow(Pioneer_Rx.LC_NDC).Replace(",", Repl_Comma)

        medicament.lotno_batchno = CurrentRow(Pioneer_Rx.LC_lotno_batchno).Replace(",", Repl_Comma)
        medicament.refills = CurrentRow(Pioneer_Rx.LC_refills).Replace(",", Repl_Comma)
        ' Manufacturer sits at index 36 and is read only when the appended split Rx number follows it.
        If CurrentRow.Length >= 38 Then
            medicament.manufacturer = CurrentRow(LC_Manufacturer)
        Else
            medicament.manufacturer = ""
        End If
        medicament.Drug_form = CurrentRow(Pioneer_Rx.LC_Drug_form).Replace(",", Repl_Comma)
        medicament.Drug_Name = CurrentRow(Pioneer_Rx.LC_Drug_Name).Replace(",", Repl_Comma)
        medicament.description = CurrentRow(Pioneer_Rx.LC_description).Replace(",", Repl_Comma)
        medicament.expiry = CurrentRow(Pioneer_Rx.LC_expiry).Replace(",", Repl_Comma)

        ' A source row of 38 or more fields after the append puts the split Rx number at 37, and a
        ' 37-field row puts it at 36; LC_NewRxNo follows that. Rows shorter than 36 leave
        ' RxBarcode empty and make Translate_Pioneer compare index 27 instead.
        If CurrentRow.Length >= 36 Then
            medicament.RxBarcode = CurrentRow(Pioneer_Rx.LC_RxBarCode).Replace(",", Repl_Comma)
            If CurrentRow.Length >= 38 Then
                LC_NewRxNo = 37
            Else
                LC_NewRxNo = 36
            End If
        Else
            medicament.RxBarcode = ""
            LC_NewRxNo = Pioneer_Rx.LC_RxBarCode
        End If

        ' Same cached lookup as in Set_Slot. HOA_Times must be current before the conversion
        ' below, because it is passed to Return_Military_Time.
        If FN & LN & medicament.NDC & medicament.Drug_Name <> LastMed_Patient Then
            HOA_Times = Common.Find_Intake_Time_To_Use(CurrentRow(LC_Facility), FN, LN, patient.BirthDate, Config.Common, medicament.NDC, medicament.Drug_Name, medicament.orderNumber)
            LastMed_Patient = FN & LN & medicament.NDC & medicament.Drug_Name

        End If
        ' For PRN rows, medTimeRead stays as validateLine set it. Other rows recompute it with the
        ' possibly new HOA_Times, and a time that fails to convert throws out of this method to
        ' its caller.
        If Not isPRN(Cmn_NonSQL.REturn_Date(CurrentRow(Pioneer_Rx.LC_Date).ToString, #12/31/2099#), CurrentRow(Pioneer_Rx.LC_Time).ToString) Then
            medTimeRead = Date.ParseExact(CurrentRow(Pioneer_Rx.LC_Date).ToString & Cmn_NonSQL.Return_Military_Time(CurrentRow(Pioneer_Rx.LC_Time).ToString, "HHmm", HOA_Times), "yyyyMMddHHmm", Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Main function to convert a pioneer file into a DispBatch file format
    ''' </summary>
    ''' <param name="infile">Pioneer source file</param>
    ''' <param name="outputFile">DispBatch output file</param>
    ''' <returns>Return_Convert_Struc</returns>
    ''' <remarks></remarks>
    Public Function Translate_Pioneer(ByVal infile As String, ByVal outputFile As String, ByVal cfg As Config_Struc) As Return_Convert_Struc_V2
        Dim row() As String, w_index As Integer
        Dim currentMedicamentDate As intakeTimeStrc
        Dim Passed As Boolean = False

        Result.Valid = True
        Result.Field_List = New List(Of Interface_Fields)
        Result.Warnings = New List(Of Interface_Conversion_Message)
        ' Result is rebuilt at the start, so warnings from an earlier call are not returned again.
        Result.Field_List.AddRange(Build_Field_List)

        ' The order is required: Manage_Split_SIGS reads the SoftFile that Clean_File_Before_Xlate
        ' fills.
        Clean_File_Before_Xlate(infile)
        Manage_Split_SIGS(cfg)


        Try
            ' An empty SoftFile skips both the first-row setup and the loop below.
            If SoftFile.Count >= 1 Then
                currentRow = Split(SoftFile(0), "~")
                If validateLine(currentRow) Then
                    ' Setting Valid back to True here discards any failure flagged during
                    ' Clean_File_Before_Xlate, so rows dropped there do not by themselves stop the
                    ' output file.
                    Result.Valid = True
                    row = currentRow
                    patient = Nothing
                    ' startDate begins as the PRN sentinel and takes the row's date only for a
                    ' non-PRN row. A patient whose rows are all PRN keeps the sentinel, and
                    ' create_Pioneer_File writes today's date for it.
                    patient.startDate = datePRN
                    Get_Patient_Data(cfg)
                    patient.medicamentLst = New List(Of medicamentStrc)

                    If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then
                        patient.startDate = medTimeRead.Date
                    End If
                    patient.maxDate = patient.startDate
                    medicament = Nothing
                    If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then
                        medicament.startMedDate = medTimeRead.Date
                    Else
                        ' A PRN medication counts its rows in PRN_Days, starting at 1, and takes
                        ' its quantity from its first row. Val returns 0 for non-numeric text
                        ' rather than throwing.
                        medicament.PRN_Days = 1
                        Try
                            medicament.PRNQty = Val(currentRow(Pioneer_Rx.LC_Qty))
                        Catch
                            medicament.PRNQty = 1
                        End Try
                    End If

                    ' Get_Med_Data runs after startMedDate and the PRN fields are set, because it
                    ' does not touch them. It also refreshes HOA_Times, which the slot test below
                    ' needs.
                    Get_Med_Data(currentRow)

                    medicament.qtyTotal = 0
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)
                    medicament.AM_Time = ""
                    medicament.PM_Time = ""
                    medicament.SP_Time = ""
                    medicament.HS_Time = ""
                    If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then
                        currentMedicamentDate = Nothing

                        currentMedicamentDate.medDate = medTimeRead.Date
                        Try
                            currentMedicamentDate.qty = Val(currentRow(Pioneer_Rx.LC_Qty))
                        Catch
                            currentMedicamentDate.qty = 0
                        End Try

                        medicament.qtyTotal += currentMedicamentDate.qty

                        ' The first row's intake goes into one slot list by the same half-open
                        ' ranges as Set_Slot, and that slot's time column records the clock time
                        ' in 12-hour form, such as 08:00 AM.
                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                            medicament.morningLst.Add(currentMedicamentDate)
                            medicament.AM_Time = Format$(medTimeRead, "hh:mm tt")
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                            medicament.noonLst.Add(currentMedicamentDate)
                            medicament.PM_Time = Format$(medTimeRead, "hh:mm tt")
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                            medicament.eveningLst.Add(currentMedicamentDate)
                            medicament.SP_Time = Format$(medTimeRead, "hh:mm tt")
                        Else
                            medicament.bedtimeLst.Add(currentMedicamentDate)
                            medicament.HS_Time = Format$(medTimeRead, "hh:mm tt")
                        End If
                    End If

                Else
                    ' An invalid first row still gets empty slot lists so later rows can add to
                    ' medicament, but Result.Valid stays false and no output file is written.
                    Result.Valid = False
                    row = currentRow
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)
                End If
            End If


            ' Rows arrive sorted by Manage_Split_SIGS, so a patient's rows are contiguous. Each
            ' row is compared with the previous row (row), not with the patient record.
            For LineNo = 1 To SoftFile.Count - 1
                currentRow = Split(SoftFile(LineNo), "~")

                ' validateLine sets medTimeRead for this row before any comparison below; a blank
                ' date leaves it holding the previous row's value.
                If validateLine(currentRow) Then
                    If currentRow(LC_Patient_ID) = row(LC_Patient_ID) Then
                        'same patient as previous so far
                        If (patient.startDate > medTimeRead.Date And Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time))) Or (patient.startDate = datePRN And Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time))) Then patient.startDate = medTimeRead.Date
                        ' A change in the split Rx number column starts a new medication for the
                        ' same patient, and the finished one is stored first. Because
                        ' Manage_Split_SIGS suffixes differing quantities, Rx 123 taken at 1 and
                        ' at 2 in the same slot becomes two medications, 123 and 123-1.
                        If currentRow(LC_NewRxNo).ToString <> row(LC_NewRxNo).ToString Then
                            'same patient but a different medicament, therefore need to be added to the medlist or created if ID
                            '    in our case, it will be create because of the order in the source file
                            If Not patient.medicamentLst Is Nothing Then
                                patient.medicamentLst.Add(medicament)
                            Else
                                patient.medicamentLst = New List(Of medicamentStrc)
                            End If
                            ' The stored entry is a copy of the Structure, so resetting medicament
                            ' here leaves it intact.
                            medicament = Nothing

                            'read all fields necessary to create a medicament

                            Get_Med_Data(currentRow)

                            medicament.qtyTotal = 0
                            If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then
                                medicament.startMedDate = medTimeRead.Date
                            Else
                                medicament.startMedDate = datePRN
                                medicament.PRN_Days = 1
                                Try
                                    medicament.PRNQty = Val(currentRow(Pioneer_Rx.LC_Qty))
                                Catch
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
                            ' Another row of the same PRN medication adds one to PRN_Days; rows of
                            ' a scheduled medication go on to the date handling below.
                            If isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then medicament.PRN_Days += 1
                        End If
                    Else
                        '    'update medicament list for the patient, update birthdate of patient, increase variable patern for the Do Loop
                        '    ...start with medicament
                        If Not patient.medicamentLst Is Nothing Then patient.medicamentLst.Add(medicament)
                        ' nbDays is computed only when startDate is not the sentinel; otherwise it
                        ' keeps 0. Example: startDate on day 1 and maxDate on day 7 gives a
                        ' DateDiff of 6, plus 1, so 7 days.
                        If Not isPRN(patient.startDate, "") Then patient.nbDays = CInt(DateAndTime.DateDiff("d", patient.startDate, patient.maxDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1)

                        '    ...then patient
                        patientLst.Add(patient)

                        '    ...then create patient and the medicament with the actual row read
                        patient = Nothing

                        ' Get_Patient_Data reads the field currentRow, which the top of the loop
                        ' already set to this row.
                        Get_Patient_Data(cfg)

                        patient.medicamentLst = New List(Of medicamentStrc)

                        patient.startDate = datePRN
                        If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then patient.startDate = medTimeRead.Date
                        patient.maxDate = patient.startDate
                        medicament = Nothing
                        If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then
                            medicament.startMedDate = medTimeRead.Date
                        Else
                            medicament.startMedDate = datePRN
                            medicament.PRN_Days = 1
                            Try
                                medicament.PRNQty = Val(currentRow(Pioneer_Rx.LC_Qty))
                            Catch
                                medicament.PRNQty = 1
                            End Try
                        End If
                        Get_Med_Data(currentRow)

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
                    '    ...finally read also the data of the intake Date
                    '    ... prepare the variable
                    If Not isPRN(medTimeRead.Date, currentRow(Pioneer_Rx.LC_Time)) Then
                        currentMedicamentDate = Nothing
                        currentMedicamentDate.medDate = medTimeRead.Date
                        ' Only intakes up to 99 days after the medication's start are recorded.
                        ' Later ones are ignored entirely: they are not counted in qtyTotal and do
                        ' not extend maxDate. Dates before the start give a negative difference
                        ' and are kept.
                        If DateAndTime.DateDiff(DateInterval.Day, medicament.startMedDate, currentMedicamentDate.medDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 99 Then
                            Try
                                currentMedicamentDate.qty = Val(currentRow(Pioneer_Rx.LC_Qty))
                            Catch
                                currentMedicamentDate.qty = 0
                            End Try
                            medicament.qtyTotal += currentMedicamentDate.qty
                            w_index = 0
                            Passed = False

                            ' Within a slot, two rows on the same date merge into one entry
                            ' holding the sum, so 1 and 0.5 at 0800 on one day leave a single
                            ' morning entry of 1.5. The merged entry is removed and re-added at
                            ' the end, so slot lists are not kept in date order. Each slot time
                            ' column keeps the time of the last row placed in that slot.
                            If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                                While w_index < medicament.morningLst.Count And Not Passed
                                    If medicament.morningLst(w_index).medDate = medTimeRead.Date Then
                                        Dim DateQty As New intakeTimeStrc
                                        DateQty.qty = currentMedicamentDate.qty + medicament.morningLst(w_index).qty
                                        DateQty.medDate = medTimeRead.Date
                                        medicament.morningLst.RemoveAt(w_index)
                                        medicament.morningLst.Add(DateQty)
                                        Passed = True
                                    End If
                                    w_index += 1
                                End While
                                medicament.AM_Time = Format$(medTimeRead, "hh:mm tt")
                                If Not Passed Then medicament.morningLst.Add(currentMedicamentDate)
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                                While w_index < medicament.noonLst.Count And Not Passed
                                    If medicament.noonLst(w_index).medDate = medTimeRead.Date Then
                                        Dim DateQty As New intakeTimeStrc
                                        DateQty.qty = currentMedicamentDate.qty + medicament.noonLst(w_index).qty
                                        DateQty.medDate = medTimeRead.Date
                                        medicament.noonLst.RemoveAt(w_index)
                                        medicament.noonLst.Add(DateQty)
                                        Passed = True
                                    End If
                                    w_index += 1
                                End While
                                medicament.PM_Time = Format$(medTimeRead, "hh:mm tt")
                                If Not Passed Then medicament.noonLst.Add(currentMedicamentDate)
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                                While w_index < medicament.eveningLst.Count And Not Passed
                                    If medicament.eveningLst(w_index).medDate = medTimeRead.Date Then
                                        Dim DateQty As New intakeTimeStrc
                                        DateQty.qty = currentMedicamentDate.qty + medicament.eveningLst(w_index).qty
                                        DateQty.medDate = medTimeRead.Date
                                        medicament.eveningLst.RemoveAt(w_index)
                                        medicament.eveningLst.Add(DateQty)
                                        Passed = True
                                    End If
                                    w_index += 1
                                End While
                                medicament.SP_Time = Format$(medTimeRead, "hh:mm tt")
                                If Not Passed Then medicament.eveningLst.Add(currentMedicamentDate)
                            Else
                                While w_index < medicament.bedtimeLst.Count And Not Passed
                                    If medicament.bedtimeLst(w_index).medDate = medTimeRead.Date Then
                                        Dim DateQty As New intakeTimeStrc
                                        DateQty.qty = currentMedicamentDate.qty + medicament.bedtimeLst(w_index).qty
                                        DateQty.medDate = medTimeRead.Date
                                        medicament.bedtimeLst.RemoveAt(w_index)
                                        medicament.bedtimeLst.Add(DateQty)
                                        Passed = True
                                    End If
                                    w_index += 1
                                End While
                                medicament.HS_Time = Format$(medTimeRead, "hh:mm tt")
                                If Not Passed Then medicament.bedtimeLst.Add(currentMedicamentDate)
                            End If
                            'patient
                            If medTimeRead.Date < patient.startDate Then patient.startDate = medTimeRead.Date
                            ' startDate and maxDate widen to cover every recorded intake; they set
                            ' the day numbering in createIntakefield and the value of nbDays.
                            If medTimeRead.Date > patient.maxDate Then patient.maxDate = medTimeRead.Date
                            'medicament
                            If medTimeRead.Date < medicament.startMedDate Then medicament.startMedDate = medTimeRead.Date
                        End If
                    End If
                Else
                    '    'record has error
                    Result.Valid = False
                End If
                ' row becomes the previous row for the next comparison even when this row failed
                ' validation.
                row = currentRow
            Next
        Catch e As FileIO.MalformedLineException
            ' Only MalformedLineException is caught here; any other exception propagates to the
            ' caller without a file being written.
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = -1
            msg.Error_Row = New List(Of String)
            msg.Message = "Error Parsing File.  Malformed Line.  Exception = " & e.Message
            msg.Severity = 2
            Result.Warnings.Add(msg)
            Return Result
        End Try

        '    '***  finish patient information
        If Result.Valid Then
            ' The last patient and medication are never closed inside the loop, so they are stored
            ' here. The output file is written only while Result.Valid is still true.
            patient.medicamentLst.Add(medicament)
            patient.nbDays = CInt(DateAndTime.DateDiff("d", patient.startDate, patient.maxDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1)
            patientLst.Add(patient)
            create_Pioneer_File(patientLst, outputFile)
        End If

        ' SoftFile is emptied once the output exists, so the rows do not remain in the shared
        ' list.
        SoftFile.Clear()
        Return Result
    End Function

    ''' <summary>
    ''' Create a medicament intake line
    ''' </summary>
    ''' <param name="medicamentlst">List of medicament</param>
    ''' <param name="startdate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Create_T_Line(ByVal medicamentlst As List(Of medicamentStrc), ByVal startdate As Date) As String
        Dim Flag_PRN As Boolean = False
        Dim Flag_STD As Boolean = False
        Dim tmp_PRN As String

        For w_index As Integer = 0 To medicamentlst.Count - 1
            tmp_PRN = createIntakefield(medicamentlst(w_index), startdate)
            If tmp_PRN.Contains("PRN") Then
                Flag_PRN = True
            Else
                Flag_STD = True
            End If
        Next

        tmp_PRN = "T "

        If Flag_STD Then tmp_PRN += "STD"
        If Flag_PRN Then tmp_PRN += " PRN"

        Return tmp_PRN
    End Function

    ''' <summary>
    ''' Create the dispbatch file foramt
    ''' </summary>
    ''' <param name="liste">List of patient</param>
    ''' <param name="outputFile">destination file</param>
    ''' <remarks></remarks>
    Private Sub create_Pioneer_File(ByVal liste As List(Of patientStrc), ByVal outputFile As String)
        Dim Buf_Line As String
        Dim nextInt As Integer, LastInt As Integer
        Dim HoaForm As String
        Dim SeparatorValue As String = ","
        Dim SeparatorPatientIdentifier As String = "P"
        Dim SeparatorFacilityIdentifier As String = "F"
        Dim SeparatorMedicineIdentifier As String = "M"
        Dim SeparatorIntakeHourIdentifier As String = "??"
        Dim SeparatorCycleIdentifier As String = "XXXX"
        Dim FileExp As System.IO.StreamWriter
        Dim tmpFirstname As String

        FileExp = My.Computer.FileSystem.OpenTextFileWriter(outputFile, False)

        '    'first line is the header Internal Which omni use

        FileExp.WriteLine(Cmn_NonSQL.AES_Encrypt(SeparatorPatientIdentifier & ",,,,,,"))
        If liste.Count > 0 Then
            For index As Integer = 0 To liste.Count - 1
                Buf_Line = SeparatorFacilityIdentifier
                tmpFirstname = liste(index).patientName

                ' Every comma after the first becomes a space, leaving exactly one comma to split
                ' the name into last-name and first-name columns; LAST,FIRST,MIDDLE becomes
                ' LAST,FIRST MIDDLE. A name with no comma has IndexOf and LastIndexOf both -1 and
                ' stays one column.
                nextInt = tmpFirstname.IndexOf(",")
                LastInt = tmpFirstname.LastIndexOf(",")
                While LastInt > nextInt
                    tmpFirstname = tmpFirstname.Substring(0, LastInt) & " " & tmpFirstname.Substring(LastInt + 1, tmpFirstname.Length - LastInt - 1)
                    nextInt = tmpFirstname.IndexOf(",")
                    LastInt = tmpFirstname.LastIndexOf(",")
                End While

                Buf_Line = Buf_Line & liste(index).patientID & SeparatorValue
                Buf_Line = Buf_Line & tmpFirstname & SeparatorValue
                Buf_Line = Buf_Line & SeparatorValue
                Buf_Line = Buf_Line & liste(index).BirthDate & SeparatorValue
                Buf_Line = Buf_Line & liste(index).Address1 & SeparatorValue & SeparatorValue
                Buf_Line = Buf_Line & liste(index).City & SeparatorValue
                Buf_Line = Buf_Line & liste(index).State & SeparatorValue
                Buf_Line = Buf_Line & liste(index).Zip & SeparatorValue
                Buf_Line = Buf_Line & liste(index).Phone & SeparatorValue
                ' A patient whose start date is still the PRN sentinel gets today's date as its
                ' start date.
                If liste(index).startDate = DateValue(datePRN) Then
                    Buf_Line = Buf_Line & Format(Now(), "yyyy-MM-dd") & SeparatorValue
                Else
                    Buf_Line = Buf_Line & Format(liste(index).startDate, "yyyy-MM-dd") & SeparatorValue
                End If
                Buf_Line = Buf_Line & liste(index).nbDays.ToString & SeparatorValue
                Buf_Line = Buf_Line & liste(index).Language & SeparatorValue 'FOR Language = 20
                Buf_Line = Buf_Line & liste(index).Location & SeparatorValue
                Buf_Line = Buf_Line & liste(index).Facility
                FileExp.WriteLine(Cmn_NonSQL.AES_Encrypt(Buf_Line))
                FileExp.WriteLine(Cmn_NonSQL.AES_Encrypt(Create_T_Line(liste(index).medicamentLst, liste(index).startDate)))



                For w_indexM As Integer = 0 To liste(index).medicamentLst.Count - 1
                    ' The form is TAB when TABLET appears in the instructions, description or
                    ' form; otherwise CAP when CAPSULE appears; otherwise the source form as
                    ' given; otherwise empty. If both words occur, TAB wins.
                    If liste(index).medicamentLst(w_indexM).orderInstructions.ToUpper.Contains("TABLET") Or liste(index).medicamentLst(w_indexM).description.ToUpper.Contains("TABLET") Or liste(index).medicamentLst(w_indexM).Drug_form.ToUpper.Contains("TABLET") Then
                        HoaForm = "TAB"
                    ElseIf liste(index).medicamentLst(w_indexM).orderInstructions.ToUpper.Contains("CAPSULE") Or liste(index).medicamentLst(w_indexM).description.ToUpper.Contains("CAPSULE") Or liste(index).medicamentLst(w_indexM).Drug_form.ToUpper.Contains("CAPSULE") Then
                        HoaForm = "CAP"
                    ElseIf liste(index).medicamentLst(w_indexM).Drug_form.Trim.Length > 0 Then
                        HoaForm = liste(index).medicamentLst(w_indexM).Drug_form
                    Else
                        HoaForm = ""
                    End If

                    Buf_Line = SeparatorMedicineIdentifier & liste(index).medicamentLst(w_indexM).orderNumber & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).Drug_Name & SeparatorValue
                    Buf_Line = Buf_Line & HoaForm & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).description & SeparatorValue
                    ' Quantities are written with a dot as decimal mark, because a culture that
                    ' formats a Decimal with a comma would otherwise split the field.
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).qtyTotal.ToString.Replace(",", ".") & SeparatorValue '15
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).orderInstructions & SeparatorValue   '16
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).doctorName & SeparatorValue '17
                    ' The intake field is rebuilt here with the same startDate as the T line, and
                    ' its commas become dots for the same reason as the quantity.
                    Buf_Line = Buf_Line & createIntakefield(liste(index).medicamentLst(w_indexM), liste(index).startDate).Replace(",", ".") & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).NDC & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).refills & SeparatorValue
                    Buf_Line = Buf_Line & "1,"

                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).manufacturer & SeparatorValue '22
                    Buf_Line = Buf_Line & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).lotno_batchno & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).expiry & SeparatorValue '25 to 28
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue         ' 29 - 33
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).PRN_Days.ToString '34
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).AM_Time.Replace(",", "&comma") & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).PM_Time.Replace(",", "&comma") & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).SP_Time.Replace(",", "&comma") & SeparatorValue
                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).HS_Time.Replace(",", "&comma")     ' 41 - 44
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue & SeparatorValue
                    Buf_Line = Buf_Line & SeparatorValue & SeparatorValue

                    Buf_Line = Buf_Line & liste(index).medicamentLst(w_indexM).RxBarcode.Replace(",", "&comma")     ' Pioneer RxBarcode used for Zentaza RxNo.
                    FileExp.WriteLine(Cmn_NonSQL.AES_Encrypt(Buf_Line))
                Next
            Next
        Else

            FileExp.WriteLine(Cmn_NonSQL.AES_Encrypt(Buf_Line))
        End If

        FileExp.Close()
    End Sub

    ''' <summary>
    ''' check if the line respect dispbatch format, other return false
    ''' </summary>
    ''' <param name="row">line</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function validateLine(ByRef row() As String) As Boolean
        Dim Med_Qty As Decimal = 0
        ' Return false if no row
        If row Is Nothing Then
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = -1
            msg.Error_Row = New List(Of String)
            msg.Message = "Empty File"
            msg.Severity = 2
            Result.Warnings.Add(msg)
            Return False
        End If

        ' Return false if the row contains less than 27 fields
        If row.Length < Pioneer_Rx.LC_RxBarCode Then
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = -1
            msg.Error_Row = New List(Of String)
            msg.Message = "Number of fields in line < 27"
            msg.Severity = 2
            Result.Warnings.Add(msg)
            Return False
        End If

        ' Return false if Patient is empty
        If Len(row(Pioneer_Rx.LC_Patient_Name).ToString.Trim) = 0 Then
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = Pioneer_Rx.LC_Patient_Name
            msg.Error_Row = New List(Of String)
            msg.Message = "Patient Name is empty"
            msg.Severity = 2
            msg.Error_Row = New List(Of String)
            For i As Integer = 0 To row.Length - 1
                msg.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(msg)
            Return False
        Else
            ' The name must split on commas into at least two non-blank parts: LAST,FIRST passes,
            ' while LAST or ,FIRST fails. Only the first two parts are checked, so extra parts are
            ' allowed.
            Dim Temp_Names() As String = Split(row(Pioneer_Rx.LC_Patient_Name).ToString.Trim, ",")
            If Temp_Names.Length < 2 Then
                Result.Valid = False
                Dim msg As Interface_Conversion_Message
                msg.Error_Field = Pioneer_Rx.LC_Patient_Name
                msg.Error_Row = New List(Of String)
                msg.Message = "Patient Name does not Contain LastName + FirstName"
                msg.Severity = 2
                msg.Error_Row = New List(Of String)
                For i As Integer = 0 To row.Length - 1
                    msg.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(msg)
                Return False
            Else
                If Temp_Names(0).Trim.Length = 0 Or Temp_Names(1).Trim.Length = 0 Then
                    Result.Valid = False
                    Dim msg As Interface_Conversion_Message
                    msg.Error_Field = Pioneer_Rx.LC_Patient_Name
                    msg.Error_Row = New List(Of String)
                    msg.Message = "Patient Name contains Empty LastName or FirstName"
                    msg.Severity = 2
                    msg.Error_Row = New List(Of String)
                    For i As Integer = 0 To row.Length - 1
                        msg.Error_Row.Add(row(i))
                    Next
                    Result.Warnings.Add(msg)
                    Return False
                End If
            End If
        End If


        ' Return false if Patient ID is empty
        If Len(row(Pioneer_Rx.LC_Patient_ID).ToString.Trim) = 0 Then
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = Pioneer_Rx.LC_Patient_ID
            msg.Error_Row = New List(Of String)
            msg.Message = "Patient ID is empty"
            msg.Severity = 2
            msg.Error_Row = New List(Of String)
            For i As Integer = 0 To row.Length - 1
                msg.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(msg)
            Return False
        End If

        Try
            ' Same quantity rule as Valid_HOA; a negative value such as -1 passes and, with a
            ' blank time, is what marks a ZZT row.
            Med_Qty = CDec(row(LC_Qty))
        Catch ex As Exception
            Result.Valid = False
            Dim msg As Interface_Conversion_Message
            msg.Error_Field = 9
            msg.Error_Row = New List(Of String)
            msg.Message = "Qty is invalid : " & row(LC_Qty).ToString
            msg.Severity = 2
            msg.Error_Row = New List(Of String)
            For i As Integer = 0 To row.Length - 1
                msg.Error_Row.Add(row(i))
            Next
            Result.Warnings.Add(msg)
            Return False
        End Try

        If Len(row(LC_Date).ToString.Trim) > 0 Then
            'otherwise if time is not blank, let's verify if date and time are valid
            Try
                'determine if the date provided has a valid date.  If the date is invalid, it will fallback to the catch statement below.
                medTimeRead = Date.ParseExact(row(LC_Date).ToString, "yyyyMMdd", Nothing)
            Catch ex As Exception
                Result.Valid = False
                Dim msg As Interface_Conversion_Message
                msg.Error_Field = Pioneer_Rx.LC_Date
                msg.Error_Row = New List(Of String)
                msg.Message = "Date Format is invalid"
                msg.Severity = 2
                msg.Error_Row = New List(Of String)
                For i As Integer = 0 To row.Length - 1
                    msg.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(msg)
                Return False
            End Try
        End If

        If Len(row(LC_Date).ToString.Trim) > 0 Then
            'otherwise if time is not blank, let's verify if date and time are valid
            Try
                'determine if the date provided has a valid date.  If the date is invalid, it will fallback to the catch statement below.
                If row(LC_Time).Trim.Length = 0 And Med_Qty = -1 Then
                    ' Same ZZT rule as in Valid_HOA, but row is ByRef here, so the mark stays in
                    ' the caller's array.
                    row(Pioneer_Rx.LC_Drug_form) = "ZZT"
                    Return True
                Else
                    ' This PRN test is case-sensitive, like the one in Valid_HOA.
                    If row(LC_Time).ToString.Contains("PRN") Then
                        medTimeRead = datePRN
                        Return True
                    Else
                        Dim time As String = Cmn_NonSQL.Return_Military_Time(row(LC_Time).ToString, "HHmm", HOA_Times)

                        'To validte time only
                        medTimeRead = Date.ParseExact(time, "HHmm", Nothing)

                        'to validate date
                        medTimeRead = Date.ParseExact(row(LC_Date).ToString & time, "yyyyMMddHHmm", Nothing)
                    End If
                End If
            Catch ex As Exception
                Result.Valid = False
                Dim msg As Interface_Conversion_Message
                msg.Error_Field = 8
                msg.Error_Row = New List(Of String)
                msg.Message = "Time Format is invalid.  Needs military format"
                msg.Severity = 2
                msg.Error_Row = New List(Of String)
                For i As Integer = 0 To row.Length - 1
                    msg.Error_Row.Add(row(i))
                Next
                Result.Warnings.Add(msg)
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' create a dispbatch line from a medicament
    ''' </summary>
    ''' <param name="medicament"></param>
    ''' <param name="startDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createIntakefield(ByVal medicament As medicamentStrc, ByVal startDate As Date) As String
        Dim fieldSeparator As String = ";", cycleSeparator As String = ":"
        Dim qtySeparator As String = "^", prnSeparator As String = "PRN", cycleIdentifier As String = "XXXX"
        Dim line As String = ""
        Dim sameCycle As Boolean = True
        Dim index As Integer = 0, previousQty As Decimal = 0

        If medicament.morningLst.Count = 0 And medicament.noonLst.Count = 0 _
            And medicament.eveningLst.Count = 0 And medicament.bedtimeLst.Count = 0 Then
            ' A PRN quantity of 1 gives PRN1.00. Where the culture writes decimals with a comma,
            ' create_Pioneer_File turns it into a dot.
            line = prnSeparator & Format$(medicament.PRNQty, "#0.00")
        Else
            Dim datequantity As intakeTimeStrc
            If medicament.morningLst.Count > 0 Then
                previousQty = Format$(medicament.morningLst(index).qty, "#0.00")

                ' Trace: morning entries of quantity 1 on the start day and the next day give 1^1,
                ' then :2, so 1^1:2. With no other slots the result is 1^1:2;0;0;0. Day numbers
                ' use the absolute difference from startDate.
                While sameCycle And index < medicament.morningLst.Count
                    If index = 0 Then
                        datequantity = medicament.morningLst(0)
                        line = datequantity.qty.ToString & qtySeparator
                    Else
                        line &= cycleSeparator
                    End If
                    ' Each entry is compared with the slot's first quantity rounded to two
                    ' decimals. A later 0.5 against a first 1 replaces everything built so far
                    ' with XXXX and clears sameCycle.
                    If CDec(Format$(medicament.morningLst(index).qty, "#0.00")) <> previousQty Then
                        'if quantity is not the same between 2 consecutive names, we don't take in consideration this medicament
                        line = cycleIdentifier
                        sameCycle = False
                    Else
                        line &= (Math.Abs(DateAndTime.DateDiff("d", medicament.morningLst(index).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                        index += 1
                    End If
                End While
            Else
                ' With no morning entries the morning part is 0; it needs no leading separator
                ' because it is the first part.
                line &= "0"
            End If

            ' previousQty is reset so each slot is compared only within itself; different slots
            ' may hold different quantities without producing XXXX.
            previousQty = 0
            index = 0
            ' Each later slot runs only while sameCycle is still true, so once XXXX is set the
            ' result stays exactly XXXX.
            If sameCycle Then
                If medicament.noonLst.Count > 0 Then
                    If previousQty = 0 Then previousQty = Format$(medicament.noonLst(index).qty, "#0.00")

                    While sameCycle And index < medicament.noonLst.Count
                        If index = 0 Then
                            datequantity = medicament.noonLst(index)
                            ' Later parts are prefixed with the ; separator; the quantity text is
                            ' the plain Decimal string, while the comparison uses the two-decimal
                            ' form.
                            line &= fieldSeparator & datequantity.qty.ToString & qtySeparator
                        Else
                            line &= cycleSeparator
                        End If
                        If Format$(medicament.noonLst(index).qty, "#0.00") <> previousQty Then
                            'if quantity is not the same between 2 consecutive names, we don't take in consideration this medicament
                            line = cycleIdentifier
                            sameCycle = False
                        Else
                            line &= (Math.Abs(DateAndTime.DateDiff("d", medicament.noonLst(index).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                            index += 1
                        End If
                    End While
                Else
                    line = line & fieldSeparator & "0"
                End If
            End If

            previousQty = 0
            index = 0
            If sameCycle Then
                If medicament.eveningLst.Count > 0 Then
                    If previousQty = 0 Then previousQty = Format$(medicament.eveningLst(index).qty, "#0.00")

                    While sameCycle And index < medicament.eveningLst.Count
                        If index = 0 Then
                            datequantity = medicament.eveningLst(index)
                            line &= fieldSeparator & datequantity.qty.ToString & qtySeparator
                        Else
                            line &= cycleSeparator
                        End If
                        If Format$(medicament.eveningLst(index).qty, "#0.00") <> previousQty Then
                            'if quantity is not the same between 2 consecutive names, we don't take in consideration this medicament
                            line = cycleIdentifier
                            sameCycle = False
                        Else
                            line &= (Math.Abs(DateAndTime.DateDiff("d", medicament.eveningLst(index).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                            index += 1
                        End If
                    End While
                Else
                    line = line & fieldSeparator & "0"
                End If
            End If

            previousQty = 0
            index = 0
            If sameCycle Then
                If medicament.bedtimeLst.Count > 0 Then
                    If previousQty = 0 Then previousQty = Format$(medicament.bedtimeLst(index).qty, "#0.00")

                    While sameCycle And index < medicament.bedtimeLst.Count
                        If index = 0 Then
                            datequantity = medicament.bedtimeLst(index)
                            line &= fieldSeparator & datequantity.qty.ToString & qtySeparator
                        Else
                            line &= cycleSeparator
                        End If
                        If Format$(medicament.bedtimeLst(index).qty, "#0.00") <> previousQty.ToString Then
                            'if quantity is not the same between 2 consecutive names, we don't take in consideration this medicament
                            line = cycleIdentifier
                            sameCycle = False
                        Else
                            line &= (Math.Abs(DateAndTime.DateDiff("d", medicament.bedtimeLst(index).medDate, startDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1).ToString
                            index += 1
                        End If
                    End While
                Else
                    line = line & fieldSeparator & "0"
                End If
            End If
        End If
        Return line
    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' Set at the end of Dispose(Boolean) whether or not cleanup succeeded, so repeated Dispose
    ''' calls do nothing further.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Empties every list the converter built, including the slot lists inside stored medications
    ''' and patients. The surrounding Try swallows all errors, so cleanup stops silently at the
    ''' first failure.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                Try
                    If Not currentRow Is Nothing Then
                        Array.Clear(currentRow, 0, currentRow.Length)
                    End If

                    If Not Result.Warnings Is Nothing Then
                        Result.Warnings.Clear()
                    End If

                    If Not Result.Field_List Is Nothing Then
                        Result.Field_List.Clear()
                    End If

                    If Not medicament.bedtimeLst Is Nothing Then
                        medicament.bedtimeLst.Clear()
                    End If

                    If Not medicament.eveningLst Is Nothing Then
                        medicament.eveningLst.Clear()
                    End If

                    If Not medicament.morningLst Is Nothing Then
                        medicament.morningLst.Clear()
                    End If

                    If Not medicament.noonLst Is Nothing Then
                        medicament.noonLst.Clear()
                    End If

                    If Not patient.medicamentLst Is Nothing Then
                        patient.medicamentLst.Clear()
                    End If

                    For index1 As Integer = 0 To patient.medicamentLst.Count - 1
                        If Not patient.medicamentLst(index1).bedtimeLst Is Nothing Then
                            patient.medicamentLst(index1).bedtimeLst.Clear()
                        End If

                        If Not patient.medicamentLst(index1).eveningLst Is Nothing Then
                            patient.medicamentLst(index1).eveningLst.Clear()
                        End If

                        If Not patient.medicamentLst(index1).noonLst Is Nothing Then
                            patient.medicamentLst(index1).noonLst.Clear()
                        End If

                        If Not patient.medicamentLst(index1).morningLst Is Nothing Then
                            patient.medicamentLst(index1).morningLst.Clear()
                        End If
                    Next
                    patient.medicamentLst.Clear()

                    ' Stored medications are Structure copies that share list objects with the
                    ' other copies, so clearing a slot list through patientLst also empties it in
                    ' every copy holding the same reference.
                    For index2 As Integer = 0 To patientLst.Count - 1
                        For index3 As Integer = 0 To patientLst(index2).medicamentLst.Count - 1
                            If Not patientLst(index2).medicamentLst(index3).bedtimeLst Is Nothing Then
                                patientLst(index2).medicamentLst(index3).bedtimeLst.Clear()
                            End If

                            If Not patientLst(index2).medicamentLst(index3).eveningLst Is Nothing Then
                                patientLst(index2).medicamentLst(index3).eveningLst.Clear()
                            End If

                            If Not patientLst(index2).medicamentLst(index3).noonLst Is Nothing Then
                                patientLst(index2).medicamentLst(index3).noonLst.Clear()
                            End If

                            If Not patientLst(index2).medicamentLst(index3).morningLst Is Nothing Then
                                patientLst(index2).medicamentLst(index3).morningLst.Clear()
                            End If
                        Next
                        patientLst(index2).medicamentLst.Clear()
                    Next
                    patientLst.Clear()

                Catch
                End Try
            End If

        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared in this class, so this call only follows the standard
        ' disposable pattern.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region "Struc"
    ''' <summary>
    '''         Structure defining the medication
    '''         We will create a list of medicamentStrc in the patientStrc
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure medicamentStrc
        Public mMnemonic As String
        Public doctorName As String
        Public orderNumber As String
        Public orderInstructions As String
        Public bagType As String ' maybe useless
        Public facilityCode As String ' maybe useless
        Public NDC As String
        Public lotno_batchno As String
        Public expiry As String
        Public description As String
        Public Drug_form As String
        Public Drug_Name As String
        Public refills As String
        ''' <summary>
        ''' Taken from the first row of a PRN medication and written by createIntakefield only when
        ''' all four slot lists are empty.
        ''' </summary>
        Public PRNQty As Single
        ''' <summary>
        ''' Number of rows seen for a PRN medication, written as its own column in the M line.
        ''' </summary>
        Public PRN_Days As Integer
        Public RxBarcode As String
        Public manufacturer As String
        Public startMedDate As Date
        ''' <summary>
        ''' Sum of the quantities of all intakes recorded within the 99-day window; PRN rows never
        ''' add to it.
        ''' </summary>
        Public qtyTotal As Decimal
        ''' <summary>
        ''' Slot lists holding at most one entry per date after merging; createIntakefield turns
        ''' each list into one part of the intake field.
        ''' </summary>
        Public morningLst As List(Of intakeTimeStrc)
        Public noonLst As List(Of intakeTimeStrc)
        Public eveningLst As List(Of intakeTimeStrc)
        Public bedtimeLst As List(Of intakeTimeStrc)
        ''' <summary>
        ''' Clock time of the last intake placed in each slot, in hh:mm tt form, or empty when the
        ''' slot has none.
        ''' </summary>
        Public AM_Time As String
        Public PM_Time As String
        Public SP_Time As String
        Public HS_Time As String
    End Structure

    ''' <summary>
    '''         Date and quantity struct to be created to keep track of quantity for a particular date
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure intakeTimeStrc
        ''' <summary>
        ''' One date within a slot, and the summed quantity for that date.
        ''' </summary>
        Public medDate As Date
        Public qty As Decimal
    End Structure

    ''' <summary>
    '''         Main patient structure
    '''         Must be created when a new patient name is found in a line of the source file
    '''         patientStrc is a collection of the medicamentStrc described above
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure patientStrc
        Public patientName As String
        Public patientID As String
        ''' <summary>
        ''' Kept as text because a birth date that does not parse is stored exactly as received.
        ''' </summary>
        Public BirthDate As String
        Public Address1 As String
        Public City As String
        Public State As String
        Public Zip As String
        Public Phone As String
        Public Facility As String
        Public patientWing As String
        ''' <summary>
        ''' Get_Patient_Data builds it as wing/room/bed, dropping a blank or DEFAULT wing.
        ''' </summary>
        Public Location As String 'to fill with Bed + "/" + room
        Public Language As String
        ''' <summary>
        ''' Earliest and latest recorded intake dates; startDate keeps the PRN sentinel when every
        ''' row of the patient was PRN.
        ''' </summary>
        Public startDate As Date
        Public maxDate As Date
        ''' <summary>
        ''' Days from startDate to maxDate, counting both ends.
        ''' </summary>
        Public nbDays As Integer
        Public medicamentLst As List(Of medicamentStrc)
        Public patientStatus As Boolean
    End Structure
#End Region

End Class
