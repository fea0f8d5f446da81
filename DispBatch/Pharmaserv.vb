' Converts a tab-delimited pharmacy export into an encrypted comma-separated file of patients and
' their medication orders. executeTranslate drives the run: it can first drop superseded order
' lines into a working file, then sorts the lines with Sort_File and reads the sorted rows one at
' a time. Each row is checked by validateLine, and consecutive rows are grouped into patient
' records that hold medication records, with each dose placed in a morning, noon, evening or
' bedtime list using HOA_Times. Set_Patient_Data, Get_Med_Data and the main loop share state
' through instance fields (currentRow, patient, medicament, FN, LN, medTimeRead, HOA_Times), so
' for each row currentRow must be assigned first and Set_Patient_Data must run before
' Get_Med_Data. createFileMed then writes one header line, an F line and a T line per patient and
' an M line per medication, each passed through Cmn_NonSQL.AES_Encrypt, while ret_Struc gathers
' the warnings and the Valid flag returned to the caller.
Imports System.Globalization
Imports System.IO
Imports Common                                  'Common.SQL_Cls

Public Class Pharmaserv : Implements IDisposable

    ''' <summary>
    ''' Medication record being built from the current run of rows. The main loop starts a new one
    ''' when the patient ID, column 5, the NDC or the order number changes, and appends the finished
    ''' one to patient.medicamentLst.
    ''' </summary>
    Private medicament As medicamentStrc
    Private outfile As String
    ''' <summary>
    ''' Shared by executeTranslate and validateLine: validateLine appends its warnings here, and
    ''' executeTranslate resets Valid, Warnings and Field_List at the start of every run before
    ''' returning it.
    ''' </summary>
    Private ret_Struc As Return_Convert_Struc_V2 = Nothing
    ''' <summary>
    ''' Used to parse the date column (slashes already stripped) joined with a four-digit 24-hour
    ''' time, so the parsed text is twelve digits: month, day, year, hour, minute.
    ''' </summary>
    Const PHServ_DateTimeFormat As String = "MMddyyyyHHmm"
    Const PHServ_DateFormat As String = "MMddyyyy"
    ''' <summary>
    ''' Public and mutable: validateLine sets its ShortDatePattern on every dated row. Every parse
    ''' in this class passes an explicit format, so that setting does not change how these dates are
    ''' read.
    ''' </summary>
    Public culture_US As CultureInfo = New CultureInfo("en-US", True)
    ''' <summary>
    ''' Seeded with empty lookup keys. Get_Med_Data replaces it whenever the name, NDC and order key
    ''' changes. validateLine runs before Get_Med_Data for a row, so a row's time is validated with
    ''' the intake times left by the previous lookup.
    ''' </summary>
    Private HOA_Times As Non_SQL.HOA_Times = Main_Module.Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")
    ''' <summary>
    ''' Fields of the row being processed. Set_Patient_Data reads this field rather than taking a
    ''' parameter, so executeTranslate must assign it before each call.
    ''' </summary>
    Private currentRow As String()
    Private patient As patientStrc
    ''' <summary>
    ''' One day's dose within a time slot: medDate keeps only the date part, and qty is the summed
    ''' quantity for that day and slot once rows are merged in the main loop.
    ''' </summary>
    Public Structure intakeTimeStrc
        Dim medDate As DateTime
        Dim qty As Decimal
    End Structure
    ''' <summary>
    ''' Four slot lists hold dated doses. AM_Time, PM_Time, SP_Time and HS_Time keep the time,
    ''' formatted "hh:mm tt", of the last row placed in each slot, and qtyTotal sums the quantity of
    ''' every row of the order, including rows whose time could not be parsed.
    ''' </summary>
    Public Structure medicamentStrc
        Dim mMnemonic As String
        Dim doctorName As String
        Dim orderNumber As String
        Dim Caution_Stmt As String
        Dim orderInstructions As String
        Dim bagType As String
        Dim NDC As String
        Dim startMedDate As DateTime
        Dim qtyTotal As Decimal
        Dim morningLst As List(Of intakeTimeStrc)
        Dim noonLst As List(Of intakeTimeStrc)
        Dim eveningLst As List(Of intakeTimeStrc)
        Dim bedtimeLst As List(Of intakeTimeStrc)
        Dim AM_Time As String
        Dim PM_Time As String
        Dim SP_Time As String
        Dim HS_Time As String
        Dim Refill As String
    End Structure
    ''' <summary>
    ''' startDate and maxDate bound the dose dates seen for the patient, and nbDays is that span
    ''' counted inclusively. medicamentLst receives each finished medication in file order.
    ''' </summary>
    Public Structure patientStrc
        Dim patientName As String
        Dim patientID As String
        Dim patientFacility As String
        Dim patientUnit As String
        Dim patientLocation As String
        Dim startDate As DateTime
        Dim maxDate As DateTime
        Dim nbDays As Integer
        Dim medicamentLst As List(Of medicamentStrc)
        Dim patientStatus As Boolean
    End Structure
    ''' <summary>
    ''' The only two accepted field counts. The seventeenth field (index 16) is the optional refill
    ''' count, which Get_Med_Data reads only when a row has all 17 fields.
    ''' </summary>
    Private Const nbField16 As Integer = 16
    Private Const nbField17 As Integer = 17
    ''' <summary>
    ''' Commas inside field values are replaced with this token so that they cannot split a field of
    ''' the comma-separated output written by createFileMed.
    ''' </summary>
    Private Const ReplaceComma As String = "&comma"
    Private Const datePRN As Date = #1/1/1900#

    ''' <summary>
    ''' FN and LN are the first and last name taken from column 0 by Set_Patient_Data. Get_Med_Data
    ''' uses them as part of the intake-time lookup key.
    ''' </summary>
    Private FN As String
    Private LN As String
    ''' <summary>
    ''' Admin date and time of the current row, set by Get_Med_Data. It holds the sentinel tick
    ''' value used throughout this class when parsing fails.
    ''' </summary>
    Private medTimeRead As DateTime
#Region "Procedure"

    ''' <summary>
    ''' Key of the last intake-time lookup: first name, last name, NDC and order number joined
    ''' together. Because the rows are sorted, consecutive rows of one order share the key and reuse
    ''' HOA_Times without a new lookup.
    ''' </summary>
    Private LastMEd_Patient As String = ""

    'Fonction qui récupère l'ensemble des informations d'une ligne définie dans le fichier. ici , on extrait toutes les données de la médication.
    Public Sub Get_Med_Data(ByVal rowFields() As String)
        ' Column map used here: 9 doctor, 10 order number, 11 caution statement, 12 instructions,
        ' 13 bag type, 15 NDC, 16 refills. Column 13 is the only one stored without comma
        ' escaping.
        medicament.doctorName = rowFields(9).Replace(",", ReplaceComma)
        medicament.orderNumber = rowFields(10).Replace(",", ReplaceComma)
        medicament.Caution_Stmt = rowFields(11).Replace(",", ReplaceComma)
        If medicament.Caution_Stmt Is Nothing Then medicament.Caution_Stmt = ""
        medicament.orderInstructions = rowFields(12).Replace(",", ReplaceComma)
        If medicament.orderInstructions Is Nothing Then medicament.orderInstructions = ""
        medicament.bagType = rowFields(13)
        medicament.NDC = rowFields(15).Replace(",", ReplaceComma)
        ' Rows with 16 fields get a refill count of "0", so the Refill field is always set before
        ' createFileMed writes it.
        If rowFields.Length = nbField17 Then
            medicament.Refill = rowFields(nbField16).Replace(",", ReplaceComma)
        Else
            medicament.Refill = "0"
        End If

        ' Must run after Set_Patient_Data has set FN and LN for this row's patient. Otherwise the
        ' key and the lookup would use the previous patient's name.
        If FN & LN & medicament.NDC & medicament.orderNumber <> LastMEd_Patient Then
            ' The raw column 10 is passed as the first argument, while the key and the order
            ' argument use the comma-escaped order number.
            HOA_Times = Main_Module.Common.Find_Intake_Time_To_Use(rowFields(10), FN, LN, "", Config.Common, medicament.NDC, "", medicament.orderNumber)
            LastMEd_Patient = FN & LN & medicament.NDC & medicament.orderNumber
        End If
        ' Return_Military_Time turns column 7 into four-digit "HHmm" using the current intake
        ' times. It is appended to the slash-free date, and the result is parsed as
        ' PHServ_DateTimeFormat.
        Try
            'change military time to reguler time
            medTimeRead = DateTime.ParseExact(rowFields(6).ToString & Cmn_NonSQL.Return_Military_Time(rowFields(7), "HHmm", HOA_Times), PHServ_DateTimeFormat, culture_US)
        Catch ex As System.Exception
            ' Sentinel on any parse failure, including an empty date or time. The main loop
            ' compares the date part against the same tick value to keep such rows out of every
            ' slot list.
            medTimeRead = New DateTime(599266080000000000)
        End Try
    End Sub

    'Structure patient: fonction qui récupère l'ensemble des informations d'une ligne. ici, on extrait toutes les informations du patient.
    Public Sub Set_Patient_Data(ByVal Cfg As Non_SQL.Config_Struc)
        ' Column map: 0 name, 1 ID, 3 unit, 4 location, 14 facility. The name is stored unescaped
        ' because createFileMed rewrites its commas itself.
        patient.patientName = currentRow(0)
        patient.patientID = currentRow(1).Replace(",", ReplaceComma)
        patient.patientFacility = currentRow(14).Replace(",", ReplaceComma)
        patient.patientUnit = currentRow(3).Replace(",", ReplaceComma)
        patient.patientLocation = currentRow(4).Replace(",", ReplaceComma)
        Try
            ' Name text before the first comma, trimmed, so "LAST, FIRST" gives LN "LAST". With no
            ' comma, IndexOf returns -1, Substring(0, -1) throws, and LN becomes the whole name.
            LN = patient.patientName.Substring(0, patient.patientName.IndexOf(",")).Trim
        Catch ex As Exception
            LN = patient.patientName
        End Try
        Try
            ' Text after the first comma, trimmed, so "LAST, FIRST" gives "FIRST". With no comma
            ' the start is 0 and the length is Length - (-1) - 1 = Length, so FN is the whole name
            ' and the catch is not reached.
            FN = patient.patientName.Substring(patient.patientName.IndexOf(",") + 1, patient.patientName.Length - patient.patientName.IndexOf(",") - 1).Trim
        Catch ex As Exception
            FN = ""

        End Try
    End Sub
#End Region

#Region "Fonctions"
    ''' <summary>
    ''' Returns one descriptor per input column in column order, 17 in all, matching indices 0 to
    ''' 16. Field is reused between Add calls, so Field_Format stays "*" throughout and Field_Type
    ''' stays "String" except for Qty, which sets "Single" and is then set back.
    ''' </summary>
    Public Function Build_Field_List() As List(Of Interface_Fields)
        Dim Returned_List As New List(Of Interface_Fields)
        Dim Field As New Interface_Fields
        Field.Field_Name = "Patient Name"
        Field.Field_Format = "*"
        Field.Field_Type = "String"
        Returned_List.Add(Field)
        Field.Field_Name = "Patient ID"
        Returned_List.Add(Field)
        Field.Field_Name = "Unused"
        Returned_List.Add(Field)
        Field.Field_Name = "Unit"
        Returned_List.Add(Field)
        Field.Field_Name = "Location"
        Returned_List.Add(Field)
        Field.Field_Name = "Unused"
        Returned_List.Add(Field)
        Field.Field_Name = "Admin Date"
        Returned_List.Add(Field)
        Field.Field_Name = "Admin Time"
        Returned_List.Add(Field)
        Field.Field_Name = "Qty"
        Field.Field_Type = "Single"
        Returned_List.Add(Field)
        Field.Field_Name = "Dr. Name"
        Field.Field_Type = "String"
        Returned_List.Add(Field)
        Field.Field_Name = "Order No"
        Returned_List.Add(Field)
        Field.Field_Name = "Comments"
        Returned_List.Add(Field)
        Field.Field_Name = "Instructions"
        Returned_List.Add(Field)
        Field.Field_Name = "bagType"
        Returned_List.Add(Field)
        Field.Field_Name = "Facility"
        Returned_List.Add(Field)
        Field.Field_Name = "NDC"
        Returned_List.Add(Field)
        Field.Field_Name = "Refills"
        Returned_List.Add(Field)
        Return Returned_List
    End Function

    ''' <summary>
    ''' Makes rows of the same patient name, then the same order number, adjacent and in date order,
    ''' which the grouping in executeTranslate depends on. The sorted copy goes to a fixed file in
    ''' SQL_Cls.DataDir, and outfile is repointed to it for the caller.
    ''' </summary>
    Public Sub Sort_File(ByVal infile As String)
        Dim Sortedlist As New List(Of String)
        ' Overwrites outfile, so after this call executeTranslate reads the sorted file whatever
        ' path it passed in.
        outfile = SQL_Cls.DataDir & "\PhServ_Sorted.DAT"

        Dim Line As String
        Dim strSplit() As String
        Using sr As StreamReader = New StreamReader(infile)
        Do While Not sr.EndOfStream
            Line = sr.ReadLine()
            ' Blank lines are left out, as the duplicate filter leaves them out.
            If Line.Trim.Length = 0 Then Continue Do
            ' Each line is parsed separately as tab-delimited text with quotes treated as ordinary
            ' text. A line with fewer than 11 fields makes strSplit(10) throw, and
            ' executeTranslate catches that and aborts.
            Dim textFileReader As New IO.StringReader(Line)
            Dim rowParser As New FileIO.TextFieldParser(textFileReader)
            rowParser.TextFieldType = FileIO.FieldType.Delimited
            rowParser.Delimiters = New String() {vbTab}
            rowParser.HasFieldsEnclosedInQuotes = False
            strSplit = rowParser.ReadFields()
            ' Sort key = name + order number + admin date as yyyyMMdd, with an empty or bad date
            ' replaced by the fallback given to REturn_Date. The "$$$$$" marker separates the key
            ' from the untouched original line, and yyyyMMdd makes string order match date order.
            Sortedlist.Add(strSplit(0) & strSplit(10) & Format(Cmn_NonSQL.REturn_Date(strSplit(6), #12/31/2099#), "yyyyMMdd") & "$$$$$" & Line)
        Loop
        End Using
        ' Default string ordering of the whole prefixed text: ties on the key are broken by the
        ' original line content.
        Sortedlist.Sort()
        Dim sw As StreamWriter = New StreamWriter(outfile, False)
        For i As Integer = 0 To Sortedlist.Count - 1
            ' Element 1 of the split is the original line, which is written back without its sort
            ' key.
            strSplit = Split(Sortedlist(i), "$$$$$")
            sw.WriteLine(strSplit(1))
        Next
        sw.Flush()
        sw.Close()
        sw.Dispose()
        Sortedlist.Clear()
    End Sub

    ''' <summary>
    ''' Returns ret_Struc and writes outputFile only when Valid is still True after every row. A
    ''' failing first row or a malformed line returns at once with a warning, while later invalid
    ''' rows only clear Valid and the loop continues.
    ''' </summary>
    Public Function executeTranslate(ByVal infile As String, ByVal outputFile As String, ByVal Cfg As Non_SQL.Config_Struc) As Return_Convert_Struc_V2
        Dim lineBeingRead As String
        Dim field16arr As String()
        Dim patientLst As New List(Of patientStrc)

        ret_Struc.Valid = True
        ret_Struc.Warnings = New List(Of Interface_Conversion_Message)
        ret_Struc.Field_List = New List(Of Interface_Fields)
        ret_Struc.Field_List.AddRange(Build_Field_List)

        ' Optional pre-pass: among lines whose order numbers share the part before "-", only the
        ' ones with the highest suffix are kept, and the survivors go to PhServ_Out.DAT in the
        ' data folder.
        If Config.Common.Interface_Dups Then

            '**************************************************************************************************
            'following lines added to check if duplicate medication on the same day 
            '**************************************************************************************************
            Dim BufferList As New List(Of String)
            Dim Output As System.IO.StreamWriter
            outfile = SQL_Cls.DataDir & "\PhServ_Out.DAT"

            Dim FileInput = New StreamReader(infile)
            BufferList.Clear()

            Dim temp2 As String = ""
            Dim temp3 As String = ""
            Dim ipos2 As Integer = 0
            Dim ipos3 As Integer = 0

            'Populating list item1, item2, item3
            Dim i As Integer = 0
            While Not FileInput.EndOfStream
                Try
                    lineBeingRead = FileInput.ReadLine()
                    If lineBeingRead.Trim.Length > 0 Then
                        field16arr = Split(lineBeingRead, vbTab)
                        ' Each buffered line carries its trimmed order number after "#####", so
                        ' the inner scan can compare order numbers without re-splitting the whole
                        ' line.
                        BufferList.Add(lineBeingRead & "#####" & field16arr(10).Trim)
                        Dim strTok() As String
                        ' Order numbers are split on "-". For "1234-3", temp2 is "1234" and ipos2
                        ' is 3. A suffix that is not numeric gives ipos2 0, which sends the
                        ' comparison below to plain string order.
                        strTok = Split(field16arr(10), "-")

                        If strTok.Length = 2 Then
                            temp2 = strTok(0).Trim
                            temp3 = strTok(1).Trim
                            Try
                                ipos2 = CInt(temp3)
                            Catch ex As Exception
                                ipos2 = 0
                            End Try
                        Else
                            ' Order numbers with no dash, or with more than one, are treated as
                            ' base "ZZZ" with suffix 1.
                            temp2 = "ZZZ"
                            temp3 = "ZZZ"
                            ipos2 = 1
                        End If

                        ' After each line is added, the whole buffer, including the new line, is
                        ' scanned again for entries that the new line supersedes.
                        i = 0
                        While i <= BufferList.Count - 1
                            Dim strTok2() As String
                            Dim strTok3() As String
                            strTok2 = Split(BufferList(i), "#####")
                            strTok3 = Split(strTok2(1), "-")
                            Dim temp4 As String
                            Dim temp5 As String
                            If strTok3.Length = 2 Then
                                temp4 = strTok3(0).Trim
                                temp5 = strTok3(1).Trim
                                Try
                                    ipos3 = CInt(temp5)
                                Catch ex As Exception
                                    ipos3 = 0
                                End Try
                            Else
                                ' Buffered entries without exactly one dash are compared as base
                                ' "YYY" with suffix 0. They are removed only by a new line whose
                                ' base is literally "YYY" and whose suffix sorts after "YYY".
                                temp4 = "YYY"
                                temp5 = "YYY"
                                ipos3 = 0
                            End If
                            ' With both suffixes numeric and positive, an entry is dropped when
                            ' its base matches and its suffix is lower: reading "1234-1" and then
                            ' "1234-2" removes the "-1" lines. Patient and date are not compared,
                            ' so the rule applies across the whole file.
                            If ipos3 > 0 And ipos2 > 0 Then
                                If temp4 = temp2 And ipos3 < ipos2 Then
                                    BufferList.RemoveAt(i)
                                    ' After RemoveAt, i - 2 followed by the step below gives a net
                                    ' i - 1 (or 0 near the start), so the entry before the removal
                                    ' point is checked again and no shifted entry is skipped.
                                    i = i - 2
                                End If
                            Else
                                ' Fallback comparison on the suffix text, so an entry whose suffix
                                ' sorts before the new line's suffix as a string is dropped when
                                ' the bases match.
                                If temp4 = temp2 And temp5 < temp3 Then
                                    BufferList.RemoveAt(i)
                                    i = i - 2
                                End If
                            End If
                            If i < 0 Then
                                i = 0
                            Else
                                i = i + 1
                            End If
                        End While
                    End If
                Catch ex As Exception
                    ' Any exception while reading or splitting, for example a line with fewer than
                    ' 11 tab fields, ends the whole run with one severity-2 warning and no output.
                    ret_Struc.Valid = False
                    Dim Message As Interface_Conversion_Message
                    Message.Error_Field = -1
                    Message.Error_Row = New List(Of String)
                    Message.Message = "Error Parsing File.  Malformed Line.  Exception = " & ex.Message
                    Message.Severity = 2
                    ret_Struc.Warnings.Add(Message)
                    FileInput.Close()
                    Return ret_Struc
                End Try
            End While
            FileInput.Close()
            FileInput.Dispose()
            ' Surviving lines are written in the order they were read, with the "#####" suffix
            ' removed.
            Output = New StreamWriter(outfile, False)
            For i = 0 To BufferList.Count - 1
                Dim strTok2() As String
                strTok2 = Split(BufferList(i), "#####")
                Output.WriteLine(strTok2(0))
            Next
            Output.Flush()
            Output.Close()
            Output.Dispose()
            BufferList.Clear()
            '***************************************************************************
            '***************************************************************************
            '***************************************************************************
        Else
            ' Without the filter, outfile takes the input path, so Sort_File reads the caller's
            ' file directly.
            outfile = infile.Clone
        End If

        Try
            ' Sort_File also sets outfile to its sorted file, which is the file opened by the
            ' parser below.
            Sort_File(outfile)
        Catch ex As Exception
            ret_Struc.Valid = False
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = -1
            Message.Error_Row = New List(Of String)
            Message.Message = "Error Parsing File.  Malformed Line.  Exception = " & ex.Message
            Message.Severity = 2
            ret_Struc.Warnings.Add(Message)
            Return ret_Struc
        End Try

        ' The first row is handled apart from the loop because it seeds the first patient and
        ' medication records, which the loop only flushes when something changes.
        Dim MyListingsReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(outfile)

        Dim old_row As String()
        Try

            MyListingsReader.TextFieldType = FileIO.FieldType.Delimited
            MyListingsReader.Delimiters = New String() {vbTab}
            MyListingsReader.HasFieldsEnclosedInQuotes = False

            Try
                ' ReadFields returns Nothing on an empty file. The empty array used in that case
                ' makes validateLine fail with "Number of fields = 0", so the run aborts.
                currentRow = MyListingsReader.ReadFields()
                If currentRow Is Nothing Then currentRow = New String() {}
                If currentRow.Length >= 7 Then
                    ' Removing slashes turns "MM/dd/yyyy" into the "MMddyyyy" that validateLine
                    ' and every ParseExact in this class expect. Rows that already have no slashes
                    ' are unchanged.
                    currentRow(6) = currentRow(6).Replace("/", "")
                End If
                ' A first row that fails validation aborts the run. The warning added by
                ' validateLine remains in Warnings next to the abort message.
                If validateLine(currentRow) = True Then
                    old_row = currentRow
                    'Collects all information regarding the patient.
                    'This is a structure that is created just like with MEDITECH 6 under the name "patientStruc" at that time.
                    patient = Nothing
                    ' patient is reset to Nothing first so no list or date from a previous run
                    ' carries over.
                    Set_Patient_Data(Cfg)

                    'Initialization of the list that will hold the structure.
                    patient.medicamentLst = New List(Of medicamentStrc)


                    Try
                        '--------------------Determine the start date of treatment-----------------------
                        patient.startDate = DateTime.ParseExact(currentRow(6).ToString, PHServ_DateFormat, culture_US)
                        '--------------------------------------------------------------------------------
                    Catch ex As Exception
                        ' The sentinel marks an unknown start date. The loop later replaces it
                        ' with the first medication start date or the earliest valid dose date.
                        patient.startDate = New DateTime(599266080000000000)
                    End Try
                    patient.maxDate = patient.startDate
                    '--------------------------------------------------------------------------------------------------------------
                    'Initialization of the structure
                    medicament = Nothing
                    medicament.morningLst = New List(Of intakeTimeStrc)
                    medicament.eveningLst = New List(Of intakeTimeStrc)
                    medicament.bedtimeLst = New List(Of intakeTimeStrc)
                    medicament.noonLst = New List(Of intakeTimeStrc)
                    medicament.qtyTotal = 0
                    medicament.AM_Time = ""
                    medicament.PM_Time = ""
                    medicament.SP_Time = ""
                    medicament.HS_Time = ""
                    ' Same column and fallback as patient.startDate above.
                    medicament.startMedDate = patient.startDate
                    Get_Med_Data(currentRow)

                    'Intake input
                    Try
                        Dim intakeTime As New intakeTimeStrc

                        ' Only the date is stored, and the time of day only chooses the slot.
                        ' Unlike the loop below, this first row is never merged, because every
                        ' list is empty.
                        intakeTime.medDate = medTimeRead.Date
                        '--------------------------------------------------------------------------------
                        Try
                            ' Implicit string-to-Decimal conversion, the same one validateLine has
                            ' already run on this column, so the zero fallback is not reached for
                            ' a validated row.
                            intakeTime.qty = currentRow(8)
                        Catch ex As Exception
                            intakeTime.qty = 0
                        End Try
                        '---------------------------------------------------------------------------------------------

                        medicament.qtyTotal = medicament.qtyTotal + intakeTime.qty
                        '--------------------------------------------------------------------------------

                        If medTimeRead.Date <> New DateTime(599266080000000000) Then

                            'Management of times for the morning.
                            If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                                medicament.morningLst.Add(intakeTime)
                                medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                                '--------------------------------------------------------------------------------

                                'Management of times for noon.
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                                medicament.noonLst.Add(intakeTime)
                                medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                                '--------------------------------------------------------------------------------

                                'Managing moments in the evening.
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                                medicament.eveningLst.Add(intakeTime)
                                medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                                '--------------------------------------------------------------------------------
                            Else
                                'Management of times for night.
                                medicament.bedtimeLst.Add(intakeTime)
                                medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                                '--------------------------------------------------------------------------------
                            End If
                        End If
                        '--------------------------------------------------------------------------------
                    Catch ex As Exception
                    End Try


                Else
                    'Line not validated.
                    ret_Struc.Valid = False
                    Dim Message As Interface_Conversion_Message
                    Message.Error_Field = -1
                    Message.Error_Row = New List(Of String)
                    Message.Message = "Invalid Line Format. Process aborted"
                    Message.Severity = 2
                    ret_Struc.Warnings.Add(Message)
                    Return ret_Struc

                End If

            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                ' The parser could not read the first line, so the run stops before any record is
                ' built.
                ret_Struc.Valid = False
                Dim Message As Interface_Conversion_Message
                Message.Error_Field = -1
                Message.Error_Row = New List(Of String)
                Message.Message = "Invalid Line in File.  Exception = " & ex.Message
                Message.Severity = 2
                ret_Struc.Warnings.Add(Message)
                Return ret_Struc

            End Try

            '--------------------------------------------------------------------------------
            While Not MyListingsReader.EndOfData
                Try
                    currentRow = MyListingsReader.ReadFields()
                    ' Same slash stripping as for the first row, so dates in this column are
                    ' validated and parsed without slashes.
                    currentRow(6) = currentRow(6).Replace("/", "")
                    If validateLine(currentRow) = True Then
                        ' Patients are grouped by ID in column 1, compared with the previous row,
                        ' while Sort_File orders rows by the name in column 0. Rows of one ID
                        ' therefore join only when they are adjacent after sorting.
                        If currentRow(1) = old_row(1) Then

                            ' A new medication starts when column 5, the NDC or the order number
                            ' differs from the previous row. Column 5 takes part in this check
                            ' although Build_Field_List labels it "Unused".
                            If currentRow(5).ToString <> old_row(5).ToString _
                                Or currentRow(15) <> old_row(15) _
                                Or currentRow(10) <> old_row(10) Then 'Med order (order_No & NDC)
                                ' The finished medication is stored before reset. Fresh lists are
                                ' created next, so the stored copy shares no list with the new
                                ' record.
                                patient.medicamentLst.Add(medicament)

                                '--------------------------------------------------------------------------------
                                medicament = Nothing
                                medicament.morningLst = New List(Of intakeTimeStrc)
                                medicament.eveningLst = New List(Of intakeTimeStrc)
                                medicament.bedtimeLst = New List(Of intakeTimeStrc)
                                medicament.noonLst = New List(Of intakeTimeStrc)
                                medicament.qtyTotal = 0
                                medicament.AM_Time = ""
                                medicament.PM_Time = ""
                                medicament.SP_Time = ""
                                medicament.HS_Time = ""
                                '--------------------------------------------------------------------------------

                                Try
                                    ' A new medication's start date comes from this row's column
                                    ' 6, and the sentinel is used if that column is empty or
                                    ' unparsable.
                                    medicament.startMedDate = DateTime.ParseExact(currentRow(6).ToString, PHServ_DateFormat, culture_US)
                                Catch ex As Exception
                                    medicament.startMedDate = New DateTime(599266080000000000)
                                End Try
                            End If

                            ' Runs for every row, not only when a new medication starts, so the
                            ' text fields and medTimeRead always come from the current row.
                            Get_Med_Data(currentRow)
                            '--------------------------------------------------------------------------------
                            If patient.startDate = New DateTime(599266080000000000) Then patient.startDate = medicament.startMedDate
                        Else
                            'Hewe a change of patient, to go back to the construction of the current patient in a list.
                            patient.medicamentLst.Add(medicament)
                            '--------------------------------------------------------------------------------
                            If patient.startDate <> New DateTime(599266080000000000) Then patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate) + 1
                            patientLst.Add(patient)

                            'We reset the values for the treatment of a new patient
                            patient = Nothing
                            ' currentRow already holds the new patient's row, so FN and LN are
                            ' updated here before Get_Med_Data below builds its lookup key.
                            Set_Patient_Data(Cfg)
                            patient.medicamentLst = New List(Of medicamentStrc)

                            Try
                                patient.startDate = DateTime.ParseExact(currentRow(6).ToString, PHServ_DateFormat, culture_US)
                            Catch ex As Exception
                                patient.startDate = New DateTime(599266080000000000)
                            End Try

                            patient.maxDate = patient.startDate
                            '--------------------------------------------------------------------------------
                            'Initialization of the structure containing the data for taking medication.
                            medicament = Nothing
                            medicament.morningLst = New List(Of intakeTimeStrc)
                            medicament.eveningLst = New List(Of intakeTimeStrc)
                            medicament.bedtimeLst = New List(Of intakeTimeStrc)
                            medicament.noonLst = New List(Of intakeTimeStrc)
                            medicament.qtyTotal = 0
                            medicament.AM_Time = ""
                            medicament.PM_Time = ""
                            medicament.SP_Time = ""
                            medicament.HS_Time = ""
                            '--------------------------------------------------------------------------------
                            ' Same column and fallback as patient.startDate above.
                            medicament.startMedDate = patient.startDate
                            ' Called after Set_Patient_Data so that the lookup key uses the new
                            ' patient's name.
                            Get_Med_Data(currentRow)

                        End If
                        'Intake Input
                        Try
                            Dim intakeTime As New intakeTimeStrc

                            intakeTime.medDate = medTimeRead.Date
                            '--------------------------------------------------------------------------------
                            Try
                                ' Val reads leading digits with "." as the decimal separator
                                ' regardless of culture and stops at the first other character, so
                                ' "2.5" gives 2.5 and "1,5" gives 1. The first row uses the
                                ' implicit conversion instead.
                                intakeTime.qty = Val(currentRow(8))
                            Catch ex As Exception
                                intakeTime.qty = 0
                            End Try
                            '--------------------------------------------------------------------------------
                            medicament.qtyTotal = medicament.qtyTotal + intakeTime.qty
                            '--------------------------------------------------------------------------------
                            Dim i As Integer = 0
                            Dim flagDateExists As Boolean = False

                            ' Unparsed date or time: the quantity is already in qtyTotal, but the
                            ' row joins no slot.
                            If medTimeRead.Date = New DateTime(599266080000000000) Then
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                                ' Doses on the same date in the same slot are merged: two morning
                                ' rows on one day with qty 1 each become one entry with qty 2. The
                                ' merged entry is removed and re-added at the end, so list order
                                ' follows the last update, not the date.
                                While i < medicament.morningLst.Count And flagDateExists = False
                                    'verification already put in the morning list
                                    If medicament.morningLst(i).medDate = medTimeRead.Date Then
                                        Dim intakeTimeTmp As New intakeTimeStrc
                                        intakeTimeTmp.qty = intakeTime.qty + medicament.morningLst(i).qty
                                        intakeTimeTmp.medDate = medTimeRead.Date
                                        medicament.morningLst.RemoveAt(i)
                                        medicament.morningLst.Add(intakeTimeTmp)
                                        flagDateExists = True
                                    End If
                                    i = i + 1
                                End While
                                ' The slot time is overwritten by every row that lands in the
                                ' slot, so the last row's time is written out.
                                medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                                If flagDateExists = False Then
                                    medicament.morningLst.Add(intakeTime)
                                End If
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then

                                ' Same per-date merge as the morning list, for the noon slot.
                                While i < medicament.noonLst.Count And flagDateExists = False
                                    If medicament.noonLst(i).medDate = medTimeRead.Date Then
                                        Dim intakeTimeTmp As New intakeTimeStrc
                                        intakeTimeTmp.qty = intakeTime.qty + medicament.noonLst(i).qty
                                        intakeTimeTmp.medDate = medTimeRead.Date
                                        medicament.noonLst.RemoveAt(i)
                                        medicament.noonLst.Add(intakeTimeTmp)
                                        flagDateExists = True
                                    End If
                                    i = i + 1
                                End While
                                medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                                If flagDateExists = False Then
                                    medicament.noonLst.Add(intakeTime)
                                End If
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then


                                ' Same per-date merge as the morning list, for the evening slot.
                                While i < medicament.eveningLst.Count And flagDateExists = False
                                    If medicament.eveningLst(i).medDate = medTimeRead.Date Then
                                        Dim intakeTimeTmp As New intakeTimeStrc
                                        intakeTimeTmp.qty = intakeTime.qty + medicament.eveningLst(i).qty
                                        intakeTimeTmp.medDate = medTimeRead.Date
                                        medicament.eveningLst.RemoveAt(i)
                                        medicament.eveningLst.Add(intakeTimeTmp)
                                        flagDateExists = True
                                    End If
                                    i = i + 1
                                End While
                                medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                                If flagDateExists = False Then
                                    medicament.eveningLst.Add(intakeTime)
                                End If
                            Else

                                ' Same per-date merge for the bedtime slot, which also takes any
                                ' time outside the other three ranges.
                                While i < medicament.bedtimeLst.Count And flagDateExists = False
                                    If medicament.bedtimeLst(i).medDate = medTimeRead.Date Then
                                        Dim intakeTimeTmp As New intakeTimeStrc
                                        intakeTimeTmp.qty = intakeTime.qty + medicament.bedtimeLst(i).qty
                                        intakeTimeTmp.medDate = medTimeRead.Date
                                        medicament.bedtimeLst.RemoveAt(i)
                                        medicament.bedtimeLst.Add(intakeTimeTmp)
                                        flagDateExists = True
                                    End If
                                    i = i + 1
                                End While
                                medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                                If flagDateExists = False Then
                                    medicament.bedtimeLst.Add(intakeTime)
                                End If
                            End If
                            '--------------------------------------------------------------------------------

                            If medTimeRead.Date < patient.startDate And medTimeRead.Date <> New DateTime(599266080000000000) Then patient.startDate = medTimeRead.Date
                            ' maxDate only grows, and it ends as the latest dose date used for
                            ' nbDays.
                            If medTimeRead.Date > patient.maxDate Then patient.maxDate = medTimeRead.Date
                            '--------------------------------------------------------------------------------------------------------------
                            If medTimeRead.Date < medicament.startMedDate And medTimeRead.Date <> New DateTime(599266080000000000) Then medicament.startMedDate = medTimeRead.Date

                        Catch ex As Exception
                            ' A failure while recording the dose blocks the output file but adds
                            ' no warning, and the loop goes on with the next row.
                            ret_Struc.Valid = False
                        End Try
                    Else
                        ' The warning for this row was already added by validateLine.
                        ret_Struc.Valid = False
                    End If

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ' Unlike a failed row, an unreadable line aborts the whole run at once.
                    ret_Struc.Valid = False
                    Dim Message As Interface_Conversion_Message
                    Message.Error_Field = -1
                    Message.Error_Row = New List(Of String)
                    Message.Message = "Error Parsing File.  Malformed Line.  Exception = " & ex.Message
                    Message.Severity = 2
                    ret_Struc.Warnings.Add(Message)
                    Return ret_Struc


                End Try
                'I lock up the old line so I can compare with the following to identify the change of patient
                old_row = currentRow
            End While

            '------------------------------------------------------
            If ret_Struc.Valid = True Then
                'We add the last active medication to the list.
                patient.medicamentLst.Add(medicament)
                '--------------------------------------------------------------------------------
                'Determining the number of days of treatment of the patient
                patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate) + 1
                patientLst.Add(patient)
                ' nbDays here is computed without the sentinel check used when a patient is closed
                ' inside the loop.
                createFileMed(patientLst, outputFile)

            End If

            Try
                MyListingsReader.Close()
                MyListingsReader.Dispose()
            Catch ex As Exception

            End Try

        Finally
            ' The Finally block also runs on each early Return inside the Try, so the parser is
            ' disposed on every exit path.
            If Not MyListingsReader Is Nothing Then MyListingsReader.Dispose()
        End Try

        Return ret_Struc

    End Function
    '------------------------------------------------------
    'Main procedure for file generation.
    '------------------------------------------------------
    Private Sub createFileMed(ByVal liste As List(Of patientStrc), ByVal outputFile As String)

        'Fonction to test to create a flat file V4.6 integrated with a csv file
        Dim streamFileMed As StreamWriter
        ' Output layout: one "P" header line, then for each patient an F line (ID, name, start
        ' date, day count, unit/location, facility), a T line summarising STD/PRN, and one M line
        ' per medication. Every line is passed through Cmn_NonSQL.AES_Encrypt before it is
        ' written.
        Dim tmp_string As String
        Dim tmp_method As String
        Dim tmp_Alphabetic_Tabs As String
        Dim coma As String = ","
        Dim recordType As String = "P"
        Dim AdmisType As String = "F"
        Dim MedsType As String = "M"
        Dim undefinedString As String = "??"
        ' Reference value compared with each patient's start date below to decide between today's
        ' date and the recorded one.
        Dim dateAdmis As DateTime = "1900-01-01"
        Dim prn0 As String = "PRN0"
        Dim dummyHour As String = "XXXX"
        '---------------------------------------------------------------------------------
        streamFileMed = My.Computer.FileSystem.OpenTextFileWriter(outputFile, False)

        'Writing of the first line.
        streamFileMed.WriteLine(Cmn_NonSQL.AES_Encrypt(recordType + ",,,,,,"))
        '---------------------------------------------------------------------------------
        'We check if there is medication to write.
        If liste.Count > 0 Then ' There are some treatments.

            '------------------------------------
            Dim nom As String
            Dim Position As Integer = 0
            Dim lastPost As Integer = 0
            'We enter a loop that will write all the active treatments for the number of patients concerned.
            For i As Integer = 0 To liste.Count - 1
                tmp_string = AdmisType
                'We enter the identification data of the patient.
                nom = liste(i).patientName
                ' Every comma after the first is replaced by a space, so the name adds exactly one
                ' comma to the F line: "LAST, FIRST, JR" becomes "LAST, FIRST  JR".
                Position = nom.IndexOf(",")
                lastPost = nom.LastIndexOf(",")
                Do While lastPost > Position
                    nom = nom.Substring(0, lastPost) & " " & nom.Substring(lastPost + 1, nom.Length - lastPost - 1)
                    Position = nom.IndexOf(",")
                    lastPost = nom.LastIndexOf(",")
                Loop

                ' The record type letter is joined directly to the patient ID with no separator,
                ' followed by the name and nine empty fields.
                tmp_string = tmp_string & liste(i).patientID & coma & nom & ",,,,,,,,,"

                ' When the start date equals dateAdmis, today's date is written in its place,
                ' formatted yyyy-MM-dd like the recorded date.
                If liste(i).startDate = DateValue(dateAdmis) Then
                    tmp_string = tmp_string & Format(Now, "yyyy-MM-dd") & coma & liste(i).nbDays.ToString & coma
                Else
                    tmp_string = tmp_string & Format(liste(i).startDate, "yyyy-MM-dd") & coma & liste(i).nbDays.ToString & coma
                End If
                '--------------------------------------------------------------------------------
                'Concatenation of the unit with the location of the patient.
                tmp_method = ""
                ' Unit and location are joined as "unit/location" when both are present. Only one
                ' present gives that one alone, and neither gives an empty field.
                tmp_method = liste(i).patientUnit.Trim
                If tmp_method.Length > 0 And liste(i).patientLocation.Trim.Length > 0 Then
                    tmp_method = tmp_method & "/" & liste(i).patientLocation.Trim
                ElseIf tmp_method.Length = 0 Then
                    tmp_method = liste(i).patientLocation.Trim
                End If
                '--------------------------------------------------------------------------------
                tmp_string = tmp_string & undefinedString & coma & tmp_method & coma & liste(i).patientFacility
                streamFileMed.WriteLine(Cmn_NonSQL.AES_Encrypt(tmp_string))
                '---------------------------------------------------------------------------------------
                'Writing line T
                streamFileMed.WriteLine(Cmn_NonSQL.AES_Encrypt(Create_T_Line(liste(i).medicamentLst, liste(i).startDate)))
                '---------------------------------------------------------------------------------------

                'We enter a loop that will write all of the patient's treatments.
                For j As Integer = 0 To liste(i).medicamentLst.Count - 1


                    '--------------------------------------------------------------------------------
                    If liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" TABLET ") Or liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" TABLETS ") Then
                        tmp_Alphabetic_Tabs = "TAB"
                    ElseIf liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" CAPSULE ") Or liste(i).medicamentLst(j).orderInstructions.ToUpper.Contains(" CAPSULES ") Then
                        tmp_Alphabetic_Tabs = "CAP"
                    Else
                        tmp_Alphabetic_Tabs = ""
                    End If


                    '--------------------------------------------------------------------------------
                    'Writing line M
                    'Mnemonic of drug.
                    tmp_string = MedsType & liste(i).medicamentLst(j).orderNumber.ToString & coma & coma & tmp_Alphabetic_Tabs & coma & coma
                    'Ajout Prix et quantité
                    tmp_string += liste(i).medicamentLst(j).qtyTotal.ToString.Replace(",", ".") & coma
                    '--------------------------------------------------------------------------------
                    'Description of drug.
                    tmp_string += liste(i).medicamentLst(j).orderInstructions & coma
                    '--------------------------------------------------------------------------------
                    'Name of the doctor.
                    tmp_string += liste(i).medicamentLst(j).doctorName & coma
                    '--------------------------------------------------------------------------------
                    'Time to take the medication.
                    tmp_string += createIntakefield(liste(i).medicamentLst(j), liste(i).startDate).Replace(",", ".") & coma
                    '--------------------------------------------------------------------------------
                    tmp_string += liste(i).medicamentLst(j).NDC & coma
                    '--------------------------------------------------------------------------------
                    'number of refill
                    tmp_string += liste(i).medicamentLst(j).Refill.ToString & coma
                    '--------------------------------------------------------------------------------
                    'units & Adm_Unit
                    tmp_string += "1" & coma & coma & coma & coma & coma & coma & coma & coma & coma & coma & coma & coma & coma & coma & coma
                    '--------------------------------------------------------------------------------

                    '--------------------------------------------------------------------------------
                    'ensemble de la quantité total de la premiere date de prise de médicament.
                    If liste(i).startDate = DateValue(dateAdmis) Then
                        tmp_string = tmp_string & liste(i).medicamentLst(j).qtyTotal.ToString & coma
                    End If
                    '--------------------------------------------------------------------------------
                    tmp_string += coma & coma & coma & coma & coma & coma

                    'Managing moments in the morning.
                    tmp_string += liste(i).medicamentLst(j).AM_Time.Replace(",", ReplaceComma) & coma
                    '--------------------------------------------------------------------------------
                    'Managing moments at noon.
                    tmp_string += liste(i).medicamentLst(j).PM_Time.Replace(",", ReplaceComma) & coma
                    '--------------------------------------------------------------------------------
                    'Managing moments in the evening.
                    tmp_string += liste(i).medicamentLst(j).SP_Time.Replace(",", ReplaceComma) & coma
                    '--------------------------------------------------------------------------------
                    'Managing moments at bedtime.
                    tmp_string += liste(i).medicamentLst(j).HS_Time.Replace(",", ReplaceComma) & coma
                    '--------------------------------------------------------------------------------

                    '--------------------------------------------------------------------------------
                    tmp_string += coma & coma & coma & coma & coma & coma & coma
                    '--------------------------------------------------------------------------------
                    'Hour of each moment.

                    tmp_string += coma & coma & coma & coma & coma & coma & coma
                    '--------------------------------------------------------------------------------
                    tmp_string += liste(i).medicamentLst(j).Caution_Stmt.Replace(",", ReplaceComma)
                    '--------------------------------------------------------------------------------
                    'Writing of the line.
                    streamFileMed.WriteLine(Cmn_NonSQL.AES_Encrypt(tmp_string))
                Next


            Next
        Else

            'No treatment for the patient

            '--------------------------------------------------------------------
            streamFileMed.WriteLine(Cmn_NonSQL.AES_Encrypt(tmp_string))
            '--------------------------------------------------------------------
        End If
        '--------------------------------------------------------------------------------
        streamFileMed.Close()
    End Sub

    ''' <summary>
    ''' Returns "T " followed by "STD" when any medication has a scheduled intake and " PRN" when
    ''' any intake string contains "PRN". Both give "T STD PRN", only PRN gives "T  PRN", and an
    ''' empty list gives "T ". A "XXXX" intake counts as STD.
    ''' </summary>
    Private Function Create_T_Line(ByVal medicamentlst As List(Of medicamentStrc), ByVal startdate As Date) As String
        Dim blnPrn As Boolean = False
        Dim blnStd As Boolean = False
        Dim tmpStrOut As String
        For i = 0 To medicamentlst.Count - 1
            tmpStrOut = createIntakefield(medicamentlst(i), startdate)
            If tmpStrOut.Contains("PRN") Then
                blnPrn = True
            Else
                blnStd = True
            End If
        Next
        tmpStrOut = "T "
        If blnStd = True Then tmpStrOut = tmpStrOut & "STD"
        If blnPrn = True Then tmpStrOut = tmpStrOut & " PRN"
        Return tmpStrOut
    End Function
    '--------------------------------------------------------------------------------
    'Fonction that randomly checks if the line being worked on has all the required information.
    Private Function validateLine(ByVal row() As String) As Boolean
        ' Checks run in a fixed order and stop at the first failure, adding one severity-2 warning
        ' to ret_Struc. Except for the field-count checks, the warning records the field index and
        ' a copy of the row.
        Dim tmpDate As New DateTime
        Dim tempQty As Decimal

        If row.Length = 0 Then
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = -1
            Message.Error_Row = New List(Of String)
            Message.Message = "Number of fields = 0"
            Message.Severity = 2
            ret_Struc.Warnings.Add(Message)
            Return False
        ElseIf row.Length <> nbField16 And row.Length <> nbField17 Then
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = -1
            Message.Error_Row = New List(Of String)
            Message.Message = "Number of fields <> 16 or 17"
            Message.Severity = 2
            ret_Struc.Warnings.Add(Message)
            Return False
        End If

        If Len(row(0).ToString.Trim) = 0 Then
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = 0
            Message.Error_Row = New List(Of String)
            Message.Message = "Patient Name is empty"
            Message.Severity = 2
            Message.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            ret_Struc.Warnings.Add(Message)
            Return False
        End If


        If Len(row(1).ToString.Trim) = 0 Then
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = 1
            Message.Error_Row = New List(Of String)
            Message.Message = "Patient ID not provided"
            Message.Severity = 2
            Message.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            ret_Struc.Warnings.Add(Message)
            Return False
        End If

        'verification of startdate, if exists then it must be in defined format
        If Len(row(6).ToString.Trim) > 0 Then
            Try
                ' Changes the shared culture's short date pattern on every dated row. The parse
                ' below passes its own format anyway.
                culture_US.DateTimeFormat.ShortDatePattern = PHServ_DateFormat
                ' Checked only when the column is not blank, so an undated row passes, and
                ' Get_Med_Data then gives it the sentinel time.
                tmpDate = DateTime.ParseExact(row(6), PHServ_DateFormat, culture_US)
            Catch ex As Exception
                Dim Message As Interface_Conversion_Message
                Message.Error_Field = 6
                Message.Error_Row = New List(Of String)
                Message.Message = "Invalid Date and Time.  Expecting MM/dd/yyyy - Received : " & row(6).ToString
                Message.Severity = 2
                Message.Error_Row = New List(Of String)
                For i = 0 To row.Length - 1
                    Message.Error_Row.Add(row(i))
                Next
                ret_Struc.Warnings.Add(Message)
                Return False
            End Try
        End If


        If Len(row(7).ToString.Trim) > 0 Then
            Try
                ' The time is run through Return_Military_Time with the intake times left by the
                ' last lookup, then must parse as 24-hour "HHmm". A blank time skips the check.
                tmpDate = DateTime.ParseExact(Cmn_NonSQL.Return_Military_Time(row(7).ToString, "HHmm", HOA_Times), "HHmm", Nothing)
            Catch ex As Exception
                Dim Message As Interface_Conversion_Message
                Message.Error_Field = 7   ' in case I put 5 in the Next_Run_Time_View button could not work, Error field are not the same for published bulk upload fields
                Message.Error_Row = New List(Of String)
                Message.Message = "Invalid Date and Time.  Expecting HH:mm - Received : " & row(7).ToString
                Message.Severity = 2
                Message.Error_Row = New List(Of String)
                For i = 0 To row.Length - 1
                    Message.Error_Row.Add(row(i))
                Next
                ret_Struc.Warnings.Add(Message)
                Return False
            End Try
        End If


        'verification of Qty 
        Try
            ' Quantity is required: an empty or non-numeric value fails the implicit Decimal
            ' conversion and rejects the row.
            tempQty = row(8)
        Catch ex As Exception
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = 8
            Message.Error_Row = New List(Of String)
            Message.Message = "Invalid Qty.  Received : " & row(8).ToString
            Message.Severity = 2
            Message.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            ret_Struc.Warnings.Add(Message)
            Return False
        End Try

        'verification of the NDC
        If Len(row(15).ToString.Trim) = 0 Or Len(row(15).ToString.Trim) > 11 Then
            Dim Message As Interface_Conversion_Message
            Message.Error_Field = 15
            Message.Error_Row = New List(Of String)
            Message.Message = "Invalid NDC Number.  Received : " & row(15).ToString
            Message.Severity = 2
            Message.Error_Row = New List(Of String)
            For i = 0 To row.Length - 1
                Message.Error_Row.Add(row(i))
            Next
            ret_Struc.Warnings.Add(Message)
            Return False
        End If

        Return True

    End Function

    '------------------------------------------------------
    'Function to generate the time of taking medication by the patient.
    '------------------------------------------------------
    Private Function createIntakefield(ByVal medicament As medicamentStrc, ByVal startDate As Date) As String
        ' Builds "qty^day:day" for each slot in morning, noon, evening, bedtime order, joined by
        ' ";", with "0" for an empty slot. Day numbers are the absolute day difference from
        ' startDate plus 1, in list order. Morning doses of 1 on start day and two days later,
        ' evening 0.5 on the next day: "1^1:3;0;0.5^2;0".
        Dim tmpQty As Decimal = 0
        Dim test As Boolean = True
        Dim i As Integer = 0
        Dim delimiterComma As String = ";"
        Dim delimiterColon As String = ":"
        Dim delimiterUp_ As String = "^"
        Dim prn0 As String = "PRN0"
        Dim dummyHour As String = "XXXX"
        Dim tempInput As String = ""

        ' A medication with no dated dose in any slot gets "PRN0", which Create_T_Line counts as
        ' PRN.
        If medicament.morningLst.Count = 0 And medicament.noonLst.Count = 0 And medicament.eveningLst.Count = 0 And medicament.bedtimeLst.Count = 0 Then
            '--------------------------------------------------------------------------------
            tempInput = prn0

        Else
            '--------------------------------------------------------------------------------
            'Traitement pour les médicaments du matin.
            If medicament.morningLst.Count > 0 Then
                ' The first entry's quantity, rounded to two decimals, is the reference for the
                ' slot. The loop below checks every entry in the slot against it.
                tmpQty = Format(medicament.morningLst(i).qty, "#0.00")
                While test = True And i < medicament.morningLst.Count


                    If i = 0 Then
                        tempInput = medicament.morningLst(0).qty.ToString & delimiterUp_
                    Else
                        tempInput = tempInput & delimiterColon
                    End If


                    If Format(medicament.morningLst(i).qty, "#0.00") <> tmpQty Then
                        ' A slot whose doses differ in quantity replaces the whole string with
                        ' "XXXX", not just this slot, and test = False skips every later slot.
                        tempInput = dummyHour
                        test = False
                    Else
                        Dim tmp_diff As Long = DateDiff("d", medicament.morningLst(i).medDate, startDate)
                        '------------------------------------------------------------
                        tempInput = tempInput & (Math.Abs(DateDiff("d", medicament.morningLst(i).medDate, startDate)) + 1).ToString
                        '------------------------------------------------------------------------------------
                        i = i + 1
                    End If
                End While
            Else
                ' An empty morning slot writes "0" with no leading separator, since every later
                ' slot adds its own ";".
                tempInput = tempInput & "0"
            End If
            '--------------------------------------------------------------------------------
            'Processing for noon medicines.
            tmpQty = 0
            i = 0
            If test = True Then
                If medicament.noonLst.Count > 0 Then
                    If tmpQty = 0 Then tmpQty = Format(medicament.noonLst(i).qty, "#0.00")
                    While test = True And i < medicament.noonLst.Count
                        If i = 0 Then
                            ' The first noon entry adds the separator, its quantity and "^", and
                            ' later entries add ":" before their day number.
                            tempInput = tempInput & delimiterComma & medicament.noonLst(i).qty.ToString & delimiterUp_
                        Else
                            tempInput = tempInput & delimiterColon
                        End If

                        If Format(medicament.noonLst(i).qty, "#0.00") <> tmpQty Then
                            tempInput = dummyHour
                            test = False
                        Else
                            tempInput = tempInput & (Math.Abs(DateDiff("d", medicament.noonLst(i).medDate, startDate)) + 1).ToString
                            i = i + 1
                        End If

                    End While
                Else
                    tempInput = tempInput & delimiterComma & "0"
                End If
            End If
            '--------------------------------------------------------------------------------
            'Processing for medications in the evening.
            tmpQty = 0
            i = 0
            If test = True Then
                If medicament.eveningLst.Count > 0 Then
                    If tmpQty = 0 Then tmpQty = Format(medicament.eveningLst(i).qty, "#0.00")
                    While test = True And i < medicament.eveningLst.Count
                        If i = 0 Then
                            ' Same layout as the noon slot: the separator, the quantity and "^"
                            ' come first, then the day numbers.
                            tempInput = tempInput & delimiterComma & medicament.eveningLst(i).qty.ToString & delimiterUp_
                        Else
                            tempInput = tempInput & delimiterColon
                        End If

                        If Format(medicament.eveningLst(i).qty, "#0.00") <> tmpQty Then
                            tempInput = dummyHour
                            test = False
                        Else
                            tempInput = tempInput & (Math.Abs(DateDiff("d", medicament.eveningLst(i).medDate, startDate)) + 1).ToString
                            i = i + 1
                        End If

                    End While
                Else
                    tempInput = tempInput & delimiterComma & "0"
                End If
            End If


            '--------------------------------------------------------------------------------
            'Processing for medications at night.
            tmpQty = 0
            i = 0
            If test = True Then
                If medicament.bedtimeLst.Count > 0 Then
                    If tmpQty = 0 Then tmpQty = Format(medicament.bedtimeLst(i).qty, "#0.00")
                    While test = True And i < medicament.bedtimeLst.Count

                        If i = 0 Then
                            ' Same layout for the bedtime slot, which ends the string when every
                            ' slot had uniform quantities.
                            tempInput = tempInput & delimiterComma & medicament.bedtimeLst(i).qty.ToString & delimiterUp_
                        Else
                            tempInput = tempInput & delimiterColon
                        End If

                        If Format(medicament.bedtimeLst(i).qty, "#0.00") <> tmpQty Then
                            tempInput = dummyHour
                            test = False
                        Else
                            tempInput = tempInput & CStr((Math.Abs(DateDiff("d", medicament.bedtimeLst(i).medDate, startDate)) + 1).ToString)
                            i = i + 1
                        End If
                    End While
                Else
                    tempInput = tempInput & delimiterComma & "0"
                End If
            End If
        End If

        ' Empty slots are written as ";0", so a schedule with only a morning dose on the start day
        ' gives "1^1;0;0;0".
        Return tempInput
    End Function
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(disposing As Boolean)
        ' disposedValue makes every call after the first do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).
                ReDim currentRow(0) 'disposer une liste dans un dispose signifie mettre la liste avec zéro élément.
            End If

            ' free unmanaged resources (unmanaged objects) and override Finalize() below.
            ' set large fields to null.
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Standard disposable-pattern call made after Dispose(True).
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
