' Converts a tilde-delimited pharmacy dispensing export into a comma-separated patient and
' medication file, and each output line is passed through Cmn_NonSQL.AES_Encrypt before it is
' written. executeTranslate first runs Clean_File_Before_Xlate, which drops rows without an admin
' time, sorts the rest by patient and Rx, and appends a derived Rx number and merged instruction
' text as two extra columns. It then reads the cleaned file row by row, using validateLine,
' Set_Patient_Data and Set_Med_Data to fill the shared patient and medicament accumulators. Rows
' are grouped by patient name and derived Rx number, and each non-PRN dose is bucketed into a
' morning, noon, evening or bedtime slot by the HOA_Times thresholds. Finished patients collect in
' patientLst, and createFileMed writes them out, building each medication's dose schedule with
' createIntakefield.
Imports System.IO
Imports Common

Public Class PacMed_Generic_NDC
    Implements IDisposable
    ''' <summary>
    ''' Zero-based column indexes into a tilde-split row. Indexes up to 23 are input columns.
    ''' LC_NewRXNo and LC_NewInstr are the two columns Clean_File_Before_Xlate appends after padding
    ''' each line to 24 fields.
    ''' </summary>
    Private Const LC_Patient_Name As Integer = 1
    Private Const LC_Patient_ID As Integer = 2
    Private Const LC_Facility As Integer = 3
    Private Const LC_Nursing_Station As Integer = 4
    Private Const LC_Room As Integer = 6
    Private Const LC_Bed As Integer = 7
    Private Const LC_NDC As Integer = 8
    Private Const LC_Drug_Name As Integer = 9
    Private Const LC_Date As Integer = 10
    Private Const LC_Time As Integer = 11
    Private Const LC_Qty As Integer = 12
    Private Const LC_Doctor As Integer = 13
    Private Const LC_RxNo As Integer = 14
    Private Const LC_Instructions As Integer = 16
    Private Const LC_Fill_Date As Integer = 17
    Private Const LC_Bag_Type As Integer = 21
    Private Const LC_Export_ID As Integer = 23
    Private Const LC_NewRXNo As Integer = 24
    Private Const LC_NewInstr As Integer = 25
    ''' <summary>
    ''' Minimum field count validateLine accepts for a cleaned row: the 24 padded input fields plus
    ''' the two appended columns.
    ''' </summary>
    Private Const LC_Nb_field As Integer = 26
    ''' <summary>
    ''' Token substituted for commas in free-text values so they cannot add columns to the
    ''' comma-separated output.
    ''' </summary>
    Private Const ReplaceComma As String = "&comma"
    ''' <summary>
    ''' Default intake-time thresholds looked up with empty keys when the object is built.
    ''' validateLine needs them to convert the first row's time before Set_Med_Data replaces them
    ''' with a patient- and drug-specific lookup.
    ''' </summary>
    Private HOA_Times As Common.Non_SQL.HOA_Times = Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")
    ''' <summary>
    ''' Shared timestamp of the current row. validateLine sets it on every row, and Set_Med_Data
    ''' re-parses it when a medication starts. executeTranslate reads it to pick the dose date and
    ''' the time slot.
    ''' </summary>
    Private medTimeRead As Date
    ''' <summary>
    ''' Returned by executeTranslate. validateLine also writes warnings and the Valid flag into it.
    ''' </summary>
    Private result As Return_Convert_Struc_V2
    ''' <summary>
    ''' In-progress medication and patient being accumulated from consecutive rows. They are pushed
    ''' into patient.medicamentLst and patientLst when the derived Rx number or the patient name
    ''' changes.
    ''' </summary>
    Private medicament As medicamentStrc
    Private patient As patientStrc
    ''' <summary>
    ''' Current and previous parsed rows. executeTranslate compares their patient name and derived
    ''' Rx columns to detect where one group ends.
    ''' </summary>
    Private currentRow As String()
    Private lastRow As String()
    Private patientLst As New List(Of patientStrc)
    ''' <summary>
    ''' Last and first name split from the patient name by Set_Patient_Data, used as keys for the
    ''' intake-time lookup.
    ''' </summary>
    Private FN As String
    Private LN As String
    ''' <summary>
    ''' Cache key (first name, last name, NDC, drug name) of the last intake-time lookup, so
    ''' consecutive rows for the same patient and drug reuse HOA_Times.
    ''' </summary>
    Private LastMed_Patient As String = ""
    ''' <summary>
    ''' One medication order of a patient. Each slot list holds one entry per date with the quantity
    ''' given in that slot. The *_Time and *_Instr fields keep the formatted time and instruction
    ''' from the last row seen in that slot.
    ''' </summary>
    Structure medicamentStrc
        Dim mMnemonic As String
        Dim doctorName As String
        Dim orderNumber As String
        Dim orderInstructions As String
        Dim facilityCode As String
        Dim NDC As String
        Dim Drug_Name As String
        Dim BagType As String
        Dim startMedDate As Date
        Dim qtyTotal As Decimal
        Dim qty As Decimal
        Dim morningLst As List(Of intakeTimeStrc)
        Dim noonLst As List(Of intakeTimeStrc)
        Dim eveningLst As List(Of intakeTimeStrc)
        Dim bedtimeLst As List(Of intakeTimeStrc)
        Dim AM_Time As String
        Dim PM_Time As String
        Dim SP_Time As String
        Dim HS_Time As String
        Dim AM_Instr As String
        Dim PM_Instr As String
        Dim SP_Instr As String
        Dim HS_Instr As String
        ''' <summary>
        ''' Copy constructor used when splitting a medication by time slot. The four lists are new
        ''' lists filled with AddRange, so clearing a copy's lists leaves the source medication's
        ''' lists intact.
        ''' </summary>
        Public Sub New(ByVal Struc As medicamentStrc)
            Me.New()
            Me.orderInstructions = Struc.orderInstructions
            Me.morningLst = New List(Of intakeTimeStrc)
            Me.noonLst = New List(Of intakeTimeStrc)
            Me.eveningLst = New List(Of intakeTimeStrc)
            Me.bedtimeLst = New List(Of intakeTimeStrc)
            Me.morningLst.AddRange(Struc.morningLst)
            Me.noonLst.AddRange(Struc.noonLst)
            Me.eveningLst.AddRange(Struc.eveningLst)
            Me.bedtimeLst.AddRange(Struc.bedtimeLst)
            Me.AM_Instr = Struc.AM_Instr
            Me.PM_Instr = Struc.PM_Instr
            Me.SP_Instr = Struc.SP_Instr
            Me.HS_Instr = Struc.HS_Instr
            Me.mMnemonic = Struc.mMnemonic
            Me.doctorName = Struc.doctorName
            Me.orderNumber = Struc.orderNumber
            Me.facilityCode = Struc.facilityCode
            Me.NDC = Struc.NDC
            Me.Drug_Name = Struc.Drug_Name
            Me.BagType = Struc.BagType
            Me.startMedDate = Struc.startMedDate
            Me.qtyTotal = Struc.qtyTotal
            Me.qty = Struc.qty
            Me.AM_Time = Struc.AM_Time
            Me.PM_Time = Struc.PM_Time
            Me.SP_Time = Struc.SP_Time
            Me.HS_Time = Struc.HS_Time
        End Sub
    End Structure
    ''' <summary>
    ''' Pairs a derived Rx number with one instruction text. CompareTo orders by Rx number, so
    ''' sorting brings all instructions of one Rx next to each other for the merge loop in
    ''' Clean_File_Before_Xlate.
    ''' </summary>
    Structure Rx_Instrs
        Implements IComparable

        Dim RXno As String
        Dim Instruction As String
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Return Me.RXno.CompareTo(obj.RXno)
        End Function
    End Structure
    ''' <summary>
    ''' Quantity given on one date in one time slot.
    ''' </summary>
    Structure intakeTimeStrc

        Dim medDate As Date
        Dim qty As Decimal

    End Structure
    ''' <summary>
    ''' One patient with its medications. startDate and maxDate track the earliest and latest
    ''' non-PRN dose dates, and nbDays is the inclusive span between them.
    ''' </summary>
    Structure patientStrc
        Dim patientName As String
        Dim patientID As String
        Dim FacilityID As String
        Dim Export_ID As String
        Dim Location As String
        Dim startDate As Date
        Dim Fill_Date As Date
        Dim maxDate As Date
        Dim nbDays As Integer
        Dim medicamentLst As List(Of medicamentStrc)
    End Structure
    ''' <summary>
    ''' Preprocesses the input into a cleaned file in SQL_Cls.DataDir. It keeps only rows with an
    ''' admin time and assigns a derived Rx number per distinct (patient, Rx, time, qty). It then
    ''' sorts the rows so each patient's rows are contiguous and attaches one merged instruction
    ''' string per derived Rx number. A line that throws while being read is skipped silently.
    ''' </summary>
    Public Sub Clean_File_Before_Xlate(ByVal INFILE As String)
        Dim Line_F As String
        Dim cleanfile As String = SQL_Cls.DataDir & "\PACMED_Clean.DAT"
        Dim P_TDos_Pos_NewRXNo As New List(Of String)
        Dim Instructions As New List(Of Rx_Instrs)
        Dim Instrs As Rx_Instrs
        Dim Line As String
        Dim Field() As String
        Dim Sfile As New StreamReader(INFILE)
        Dim Found_Line As Boolean = False
        Dim Line_Tmp As String
        Dim S_Line As New List(Of String)
        Dim P_Tdos As New List(Of String)
        Dim P_Tdos_New As New List(Of String)
        Dim nb_RX_Instr As Integer = 0
        Dim RX As String
        Try
            Do While Not Sfile.EndOfStream
                Try
                    Line = Sfile.ReadLine
                    ' Lines with 22 or 23 fields are padded to 24, so the two columns appended
                    ' later land at LC_NewRXNo (24) and LC_NewInstr (25).
                    Field = Split(Line, "~")
                    If Field.Count = 22 Then
                        Line = Line + "~~"
                        Field = Split(Line, "~")
                    ElseIf Field.Count = 23 Then
                        Line = Line + "~"
                        Field = Split(Line, "~")
                    End If
                    If Field.Count >= 22 Then

                        ' Rows with a blank admin time are dropped here and never reach the
                        ' cleaned file.
                        If Field(LC_Time).Trim.Length > 0 Then

                            ' Grouping key. The trailing ### lets the full line be appended and
                            ' later split back out as the fifth part. The date is not in the key,
                            ' so the same Rx, time and qty on different days share one key.
                            Line_Tmp = Field(LC_Patient_Name) + "###" + Field(LC_RxNo) + "###" + Field(LC_Time) + "###" + Field(LC_Qty) + "###"
                            Found_Line = False
                            ' Linear scan of the keys. S_Line holds each key once, and
                            ' P_TDos_Pos_NewRXNo holds that key's derived Rx number at the same
                            ' index.
                            For ncount As Integer = 0 To S_Line.Count - 1
                                If S_Line.Item(ncount) = Line_Tmp Then
                                    Found_Line = True
                                End If
                            Next
                            If Not Found_Line Then
                                S_Line.Add(Line_Tmp)
                                RX = Field(LC_RxNo)
                                ' Counts keys with the same patient, Rx and time but any quantity,
                                ' including the one just added. The first such key keeps the plain
                                ' Rx number, and the k-th gets a suffix of k-1. For example, Rx
                                ' 123 at 0800 with qty 1 and then qty 2 yields 123 and 123-1, so
                                ' differing doses at one time become separate medications.
                                If S_Line.Count >= 2 Then
                                    Dim field2 As String() = Split(Line_Tmp, "###")

                                    nb_RX_Instr = 0
                                    For i As Integer = 0 To S_Line.Count - 1
                                        Dim field1 As String() = Split(S_Line.Item(i), "###")
                                        If field2(0) = field1(0) And field2(1) = field1(1) And field2(2) = field1(2) Then

                                            If nb_RX_Instr > 0 Then
                                                RX = Field(LC_RxNo) + "-" + nb_RX_Instr.ToString
                                            End If
                                            nb_RX_Instr = nb_RX_Instr + 1
                                        End If
                                    Next
                                End If
                                P_TDos_Pos_NewRXNo.Add(RX)
                            End If
                            ' Every timed row is kept, duplicates included. It is prefixed with
                            ' its key so the sort below orders rows by patient name, then Rx, time
                            ' and qty.
                            P_Tdos.Add(Line_Tmp + Line)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Loop
            Sfile.Close()
            Sfile.Dispose()
        Catch ex As Exception

        End Try
        ' The sort is what makes each patient's rows consecutive. executeTranslate detects a new
        ' patient or medication only by comparing a row with the one before it.
        P_Tdos.Sort()
        For Cnt As Integer = 0 To P_Tdos.Count - 1
            Field = Split(P_Tdos(Cnt), "###")
            ' Finds the row's key in S_Line to look up its derived Rx number, and rebuilds the row
            ' as the original line plus that number in a new column.
            For Cnt2 As Integer = 0 To S_Line.Count - 1
                Dim Field_dos As String() = Split(S_Line.Item(Cnt2), "###")
                If Field(0) = Field_dos(0) And Field(1) = Field_dos(1) And Field(2) = Field_dos(2) And Field(3) = Field_dos(3) Then
                    P_TDos_New.Add(Field(4) + "~" + P_TDos_Pos_NewRXNo.Item(Cnt2))
                End If
            Next
        Next
        P_Tdos.Clear()

        ' Collects each distinct (derived Rx, instruction) pair across the cleaned rows.
        For Cnt As Integer = 0 To P_TDos_New.Count - 1
            Try
                Line_F = P_TDos_New(Cnt)
                Field = Split(Line_F, "~")
                If Field(LC_Time).Trim.Length > 0 Then
                    Found_Line = False
                    For Cnt2 As Integer = 0 To Instructions.Count - 1
                        If Instructions(Cnt2).RXno = Field(LC_NewRXNo) Then
                            If Instructions(Cnt2).Instruction = Field(LC_Instructions) Then
                                Found_Line = True
                            End If
                        End If
                    Next
                    If Not Found_Line Then
                        Instrs.Instruction = Field(LC_Instructions)
                        Instrs.RXno = Field(LC_NewRXNo)
                        Instructions.Add(Instrs)
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
        ' Repeatedly sorts the list and joins the first adjacent pair sharing an Rx number with ";
        ' ", appending the merged entry at the end. This repeats until each Rx number appears
        ' once. For example, Rx 123 carrying "1 tab" and "with food" ends as a single entry
        ' holding both texts.
        Dim Found_Merge As Boolean
        Do
            Found_Merge = False
            Instructions.Sort()
            For j As Integer = 1 To Instructions.Count - 1
                If Instructions(j).RXno = Instructions(j - 1).RXno Then
                    Instrs.Instruction = Instructions(j).Instruction + "; " + Instructions(j - 1).Instruction
                    Instrs.RXno = Instructions(j).RXno
                    Instructions.RemoveAt(j - 1)
                    Instructions.RemoveAt(j - 1)
                    Instructions.Add(Instrs)
                    Found_Merge = True
                    Exit For
                End If
            Next
        Loop While Found_Merge
        Dim p_Line As String = ""

        ' Overwrites the cleaned file. Each row gets the merged instruction of its derived Rx
        ' number as the final column, which Set_Med_Data later reads from LC_NewInstr.
        Dim s As New StreamWriter(cleanfile, False)
        For k As Integer = 0 To P_TDos_New.Count - 1
            Field = Split(P_TDos_New(k), "~")
            For kk As Integer = 0 To Instructions.Count - 1
                If Field(LC_NewRXNo) = Instructions(kk).RXno Then
                    p_Line = Instructions(kk).Instruction
                End If
            Next
            s.WriteLine(P_TDos_New(k) + "~" + p_Line)
        Next
        s.Flush()
        s.Close()
        s.Dispose()
        P_TDos_New.Clear()
        S_Line.Clear()
        Instructions.Clear()
        P_TDos_Pos_NewRXNo.Clear()
    End Sub

    ''' <summary>
    ''' Fills the patient header from currentRow and splits the name into LN and FN. It must run
    ''' before Set_Med_Data, which uses FN and LN for the intake-time lookup and writes into the
    ''' same patient.
    ''' </summary>
    Public Sub Set_Patient_Data(ByVal Cfg As Common.Non_SQL.Config_Struc)
        patient.patientName = currentRow(LC_Patient_Name)
        ' Commas in identifiers are replaced by the ReplaceComma token because the output is
        ' comma-separated.
        patient.patientID = currentRow(LC_Patient_ID).Replace(",", ReplaceComma)
        patient.FacilityID = currentRow(LC_Facility).Replace(",", ReplaceComma)

        patient.Export_ID = currentRow(LC_Export_ID).Replace(",", ReplaceComma)
        ' Location joins the non-empty nursing station, room and bed with "-". For station 2W, an
        ' empty room and bed B, it becomes "2W-B".
        patient.Location = ""
        If currentRow(LC_Nursing_Station).Trim.Length > 0 Then
            patient.Location = currentRow(LC_Nursing_Station).Trim
        End If
        If currentRow(LC_Room).Trim.Length > 0 Then
            If patient.Location.Trim.Length > 0 Then patient.Location += "-"
            patient.Location += currentRow(LC_Room).Trim
        End If

        If currentRow(LC_Bed).Trim.Length > 0 Then
            If patient.Location.Trim.Length > 0 Then patient.Location += "-"
            patient.Location += currentRow(LC_Bed).Trim
        End If

        ' For "DOE, JANE", LN is "DOE" and FN is "JANE". With no comma, IndexOf returns -1, so
        ' Substring(0, -1) throws and LN falls back to the whole name. The FN expression then
        ' starts at 0 with the full length and also yields the whole name.
        Try
            LN = patient.patientName.Substring(0, patient.patientName.IndexOf(",")).Trim
        Catch ex As Exception
            LN = patient.patientName
        End Try
        Try
            FN = patient.patientName.Substring(patient.patientName.IndexOf(",") + 1, patient.patientName.Length - patient.patientName.IndexOf(",") - 1).Trim

        Catch ex As Exception
            FN = ""
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new medication from currentRow. It copies the order data, resets the slot lists,
    ''' times and instructions, refreshes HOA_Times when the patient or drug changes, and re-derives
    ''' medTimeRead. It also sets patient.Fill_Date, so the row that starts the patient's last
    ''' medication decides the fill date.
    ''' </summary>
    Public Sub Set_Med_Data()
        medicament.doctorName = currentRow(LC_Doctor).Replace(",", ReplaceComma)
        ' orderNumber keeps the original Rx number, not the derived one, while orderInstructions
        ' comes from the merged instruction column.
        medicament.orderNumber = currentRow(LC_RxNo).Replace(",", ReplaceComma)
        medicament.orderInstructions = currentRow(LC_NewInstr).Replace(",", ReplaceComma)
        medicament.BagType = currentRow(LC_Bag_Type)
        medicament.NDC = currentRow(LC_NDC).Replace(",", ReplaceComma)
        medicament.Drug_Name = currentRow(LC_Drug_Name).Replace(",", ReplaceComma)

        medicament.qtyTotal = 0
        Try

            ' An unparseable fill date falls back to today's date.
            patient.Fill_Date = Date.ParseExact(currentRow(LC_Fill_Date), "yyyyMMdd", Nothing)
        Catch ex As Exception
            patient.Fill_Date = Today
        End Try

        Try
            ' Val reads the leading number and stops at the first non-numeric character, so "2.5
            ' TAB" gives 2.5 and text without a number gives 0. The catch sets 1 only if the
            ' conversion throws.
            medicament.qty = CDec(Val(currentRow(LC_Qty)))
        Catch ex As Exception
            medicament.qty = 1
        End Try

        medicament.morningLst = New List(Of intakeTimeStrc)
        medicament.eveningLst = New List(Of intakeTimeStrc)
        medicament.bedtimeLst = New List(Of intakeTimeStrc)
        medicament.noonLst = New List(Of intakeTimeStrc)
        medicament.AM_Time = ""
        medicament.PM_Time = ""
        medicament.SP_Time = ""
        medicament.HS_Time = ""
        medicament.AM_Instr = ""
        medicament.PM_Instr = ""
        medicament.SP_Instr = ""
        medicament.HS_Instr = ""
        ' The lookup is keyed on first name, last name, NDC and drug name, and runs again only
        ' when that key changes.
        If FN + LN + medicament.NDC + medicament.Drug_Name <> LastMed_Patient Then
            HOA_Times = Common.Find_Intake_Time_To_Use(currentRow(LC_Facility), FN, LN, "", Config.Common, medicament.NDC, medicament.Drug_Name, medicament.orderNumber)
            LastMed_Patient = FN + LN + medicament.NDC + medicament.Drug_Name
        End If
        Try
            ' Return_Military_Time converts the date plus time text using HOA_Times. If the
            ' combined parse fails, only the time is parsed, and ParseExact then supplies the
            ' current date.
            medTimeRead = Date.ParseExact(Cmn_NonSQL.Return_Military_Time(currentRow(LC_Date) + currentRow(LC_Time), "HHmm", HOA_Times), "yyyyMMddHHmm", Nothing)
        Catch ex As Exception
            medTimeRead = Date.ParseExact(Cmn_NonSQL.Return_Military_Time(currentRow(LC_Time), "HHmm", HOA_Times), "HHmm", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Bag type "P" marks an as-needed medication. Such rows add to qtyTotal but get no slot
    ''' entries.
    ''' </summary>
    Public Function is_PRN() As Boolean
        is_PRN = medicament.BagType = "P"
    End Function
    ''' <summary>
    ''' Describes the 24 input columns, in order, for the caller. Field_Format and Field_Type set on
    ''' the first entry carry into every later entry until changed, so only Qty is typed Single.
    ''' </summary>
    Public Function Build_Field_List() As List(Of Interface_Fields)
        Dim new_field As Interface_Fields
        Dim new_list As New List(Of Interface_Fields)

        new_field.Field_Name = "Unused"
        new_field.Field_Format = "*"
        new_field.Field_Type = "String"
        new_list.Add(new_field)

        new_field.Field_Name = "Patient Name"
        new_list.Add(new_field)

        new_field.Field_Name = "Unused"
        new_list.Add(new_field)

        new_field.Field_Name = "Facility ID"
        new_list.Add(new_field)

        new_field.Field_Name = "Nursing Station"
        new_list.Add(new_field)

        new_field.Field_Name = "Room"
        new_list.Add(new_field)

        new_field.Field_Name = "Bed"
        new_list.Add(new_field)

        new_field.Field_Name = "Unused"
        new_list.Add(new_field)

        new_field.Field_Name = "NDC"
        new_list.Add(new_field)

        new_field.Field_Name = "Drug Name"
        new_list.Add(new_field)

        new_field.Field_Name = "Admin Date"
        new_list.Add(new_field)

        new_field.Field_Name = "Admin Time"
        new_list.Add(new_field)

        new_field.Field_Name = "Qty"
        new_field.Field_Type = "Single"
        new_list.Add(new_field)

        new_field.Field_Name = "Prescriber"
        new_field.Field_Type = "String"
        new_list.Add(new_field)

        new_field.Field_Name = "Rx No"
        new_list.Add(new_field)

        new_field.Field_Name = "Unused"
        new_list.Add(new_field)

        new_field.Field_Name = "Instructions"
        new_list.Add(new_field)

        new_field.Field_Name = "Disp Date"
        new_list.Add(new_field)


        new_field.Field_Name = "Orig Disp Date"
        new_list.Add(new_field)

        new_field.Field_Name = "Rph Init"
        new_list.Add(new_field)

        new_field.Field_Name = "Unused"
        new_list.Add(new_field)

        new_field.Field_Name = "Unidose/PRN"
        new_list.Add(new_field)

        new_field.Field_Name = "ReOrder No"
        new_list.Add(new_field)

        new_field.Field_Name = "Export ID"
        new_list.Add(new_field)


        Build_Field_List = new_list
    End Function
    ''' <summary>
    ''' Main entry point. It cleans the input, reads the cleaned file, and groups rows into patients
    ''' and medications. The output is written only if every row validated and no line was
    ''' malformed. Returns result with its Valid flag and the warnings gathered.
    ''' </summary>
    Public Function executeTranslate(ByVal infile As String, ByVal outputFile As String, ByVal Cfg As Common.Non_SQL.Config_Struc) As Return_Convert_Struc_V2
        result.Valid = True
        result.Field_List = New List(Of Interface_Fields)
        result.Warnings = New List(Of Interface_Conversion_Message)
        result.Field_List.AddRange(Build_Field_List)

        ' The cleaned file is read back from a fixed path under the common application data
        ' folder, not from infile.
        Clean_File_Before_Xlate(infile)
        infile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Zentaza\PACMED_Clean.DAT"

        Using importTextFile As New FileIO.TextFieldParser(infile)
        Dim Intake_Time As intakeTimeStrc
        With importTextFile
            .TextFieldType = FileIO.FieldType.Delimited
            .Delimiters = {"~"}
            .HasFieldsEnclosedInQuotes = False
            Try
                currentRow = importTextFile.ReadFields() 'read first line in interface
                ' A file with no rows is reported with severity 1, and nothing is written.
                If currentRow Is Nothing Then
                    result.Valid = False
                    Dim new_error As Interface_Conversion_Message
                    new_error.Error_Field = -1
                    new_error.Error_Row = New List(Of String)
                    new_error.Message = "Invalid File"
                    new_error.Severity = 1
                    result.Warnings.Add(new_error)
                    Return result
                End If
                ' The first row seeds the first patient and medication. If it fails validation,
                ' patient.medicamentLst stays Nothing, and the loop below uses that to avoid
                ' pushing an empty patient.
                If validateLine(currentRow) Then
                    result.Valid = True
                    lastRow = currentRow
                    patient = New patientStrc 'create a new patient
                    Set_Patient_Data(Cfg) 'put patient info in structure
                    patient.medicamentLst = New List(Of medicamentStrc) 'create medicamant list when new patient
                    medicament = New medicamentStrc 'create new medicament
                    Set_Med_Data()
                    patient.startDate = medTimeRead.Date 'suppost that the first day read is the start date
                    medicament.startMedDate = medTimeRead.Date 'suppost that the first day read is the start date
                    patient.maxDate = patient.startDate 'init max date to start date
                    ' Non-PRN doses go into a slot by time of day. [Morning, Noon) is morning,
                    ' [Noon, Evening) is noon, and [Evening, Bedtime) is evening. Everything else,
                    ' including times before Morning_Time, is bedtime. With thresholds of 08:00,
                    ' 12:00, 17:00 and 21:00, a 06:30 dose counts as bedtime.
                    If Not is_PRN() Then
                        Intake_Time = New intakeTimeStrc
                        Intake_Time.medDate = medTimeRead.Date
                        Try
                            Intake_Time.qty = CDec(Val(currentRow(LC_Qty)))
                        Catch ex As Exception
                            Intake_Time.qty = 0
                        End Try
                        ' qtyTotal sums the quantity of every row kept for this medication, across
                        ' all slots and dates.
                        medicament.qtyTotal = medicament.qtyTotal + Intake_Time.qty
                        If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                            medicament.morningLst.Add(Intake_Time)
                            medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                            medicament.AM_Instr = currentRow(LC_Instructions)
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                            medicament.noonLst.Add(Intake_Time)
                            medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                            medicament.PM_Instr = currentRow(LC_Instructions)
                        ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                            medicament.eveningLst.Add(Intake_Time)
                            medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                            medicament.SP_Instr = currentRow(LC_Instructions)
                        Else
                            medicament.bedtimeLst.Add(Intake_Time)
                            medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                            medicament.HS_Instr = currentRow(LC_Instructions)
                        End If
                    Else
                        ' PRN quantities use CDec rather than Val, falling back to 1 when the text
                        ' is not a number.
                        Dim dec_qty As Decimal
                        Try
                            dec_qty = CDec(currentRow(LC_Qty))
                        Catch ex As Exception
                            dec_qty = 1
                        End Try
                        medicament.qtyTotal = medicament.qtyTotal + dec_qty
                    End If

                Else
                    result.Valid = False
                End If
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                result.Valid = False
                Dim new_error As Interface_Conversion_Message
                new_error.Error_Field = -1
                new_error.Error_Row = New List(Of String)
                new_error.Message = "Invalid Line Format"
                new_error.Severity = 2
                result.Warnings.Add(new_error)
                Return result

            End Try
            ' Rows are expected grouped by patient name and derived Rx number, as the sort in
            ' Clean_File_Before_Xlate arranges them. A change in either closes the current
            ' medication, and a change of name also closes the patient.
            Do While Not importTextFile.EndOfData
                Try
                    currentRow = importTextFile.ReadFields()
                    If validateLine(currentRow) Then
                        ' Only the patient name column decides whether the patient changed; IDs
                        ' are not compared.
                        If patient.medicamentLst IsNot Nothing AndAlso currentRow(LC_Patient_Name) = lastRow(LC_Patient_Name) Then
                            If currentRow(LC_NewRXNo).ToString <> lastRow(LC_NewRXNo).ToString Then
                                patient.medicamentLst.Add(medicament) ' if same patient add medicament 
                                medicament = New medicamentStrc
                                Set_Med_Data()
                                ' Set_Med_Data has just re-parsed medTimeRead, so the new
                                ' medication starts on this row's date.
                                medicament.qtyTotal = 0
                                medicament.startMedDate = medTimeRead.Date
                            End If
                        Else
                            If patient.medicamentLst IsNot Nothing Then
                            patient.medicamentLst.Add(medicament) 'last medicament of patient
                            ' Inclusive day span: a start on the 1st and a last dose on the 7th
                            ' gives nbDays 7.
                            patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate) + 1
                            patientLst.Add(patient) 'add patient to list
                            End If
                            patient = New patientStrc 'create new patient
                            Set_Patient_Data(Cfg) 'put patient info in patient structure
                            patient.medicamentLst = New List(Of medicamentStrc) 'create a new medicamenracnt
                            ' The start date comes from medTimeRead as validateLine set it for
                            ' this row, before Set_Med_Data re-parses it below.
                            patient.startDate = medTimeRead.Date  'init start date to first day
                            patient.maxDate = patient.startDate  'init max date to start date
                            medicament = New medicamentStrc 'create new medicament
                            medicament.startMedDate = medTimeRead.Date
                            Set_Med_Data()
                            medicament.qtyTotal = 0
                        End If
                        If Not is_PRN() Then
                            Intake_Time = New intakeTimeStrc
                            Intake_Time.medDate = medTimeRead.Date
                            ' Doses more than 99 days after the medication's start are skipped
                            ' without adding to qtyTotal. lastRow is updated here because Continue
                            ' Do bypasses the update at the end of the loop body, and the next row
                            ' must still compare against this one.
                            If DateDiff(DateInterval.Day, medicament.startMedDate, Intake_Time.medDate) > 99 Then
                                lastRow = currentRow
                                Continue Do
                            End If
                            Try
                                Intake_Time.qty = CDec(Val(currentRow(LC_Qty)))
                            Catch ex As Exception
                                Intake_Time.qty = 0
                            End Try
                            medicament.qtyTotal = medicament.qtyTotal + Intake_Time.qty
                            Dim Medicament_Time_LC As Integer = 0
                            Dim med_date_Found As Boolean = False
                            ' If this slot already has an entry for the same date, the quantities
                            ' are summed, so an existing 1 plus this row's 0.5 becomes one entry
                            ' of 1.5. The merged entry moves to the end of the list, which changes
                            ' the order in which createIntakefield lists the days.
                            If medTimeRead.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then

                                Do While Medicament_Time_LC < medicament.morningLst.Count And (Not med_date_Found)
                                    If medicament.morningLst(Medicament_Time_LC).medDate = medTimeRead.Date Then
                                        Dim Add_Qty As New intakeTimeStrc
                                        Add_Qty.qty = Intake_Time.qty + medicament.morningLst(Medicament_Time_LC).qty
                                        Add_Qty.medDate = medTimeRead.Date
                                        medicament.morningLst.RemoveAt(Medicament_Time_LC)
                                        medicament.morningLst.Add(Add_Qty)
                                        med_date_Found = True
                                    End If
                                    Medicament_Time_LC = Medicament_Time_LC + 1

                                Loop
                                medicament.AM_Time = Format(medTimeRead, "hh:mm tt")
                                medicament.AM_Instr = currentRow(LC_Instructions)
                                If Not med_date_Found Then
                                    medicament.morningLst.Add(Intake_Time)
                                End If
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then

                                Do While Medicament_Time_LC < medicament.noonLst.Count And (Not med_date_Found)
                                    If medicament.noonLst(Medicament_Time_LC).medDate = medTimeRead.Date Then
                                        Dim Add_Qty As New intakeTimeStrc
                                        Add_Qty.qty = Intake_Time.qty + medicament.noonLst(Medicament_Time_LC).qty
                                        Add_Qty.medDate = medTimeRead.Date
                                        medicament.noonLst.RemoveAt(Medicament_Time_LC)
                                        medicament.noonLst.Add(Add_Qty)
                                        med_date_Found = True
                                    End If
                                    Medicament_Time_LC = Medicament_Time_LC + 1

                                Loop
                                medicament.PM_Time = Format(medTimeRead, "hh:mm tt")
                                medicament.PM_Instr = currentRow(LC_Instructions)
                                If Not med_date_Found Then
                                    medicament.noonLst.Add(Intake_Time)
                                End If
                            ElseIf medTimeRead.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And medTimeRead.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then

                                Do While Medicament_Time_LC < medicament.eveningLst.Count And (Not med_date_Found)
                                    If medicament.eveningLst(Medicament_Time_LC).medDate = medTimeRead.Date Then
                                        Dim Add_Qty As New intakeTimeStrc
                                        Add_Qty.qty = Intake_Time.qty + medicament.eveningLst(Medicament_Time_LC).qty
                                        Add_Qty.medDate = medTimeRead.Date
                                        medicament.eveningLst.RemoveAt(Medicament_Time_LC)
                                        medicament.eveningLst.Add(Add_Qty)
                                        med_date_Found = True
                                    End If
                                    Medicament_Time_LC = Medicament_Time_LC + 1

                                Loop
                                medicament.SP_Time = Format(medTimeRead, "hh:mm tt")
                                medicament.SP_Instr = currentRow(LC_Instructions)
                                If Not med_date_Found Then
                                    medicament.eveningLst.Add(Intake_Time)
                                End If
                            Else

                                Do While Medicament_Time_LC < medicament.bedtimeLst.Count And (Not med_date_Found)
                                    If medicament.bedtimeLst(Medicament_Time_LC).medDate = medTimeRead.Date Then
                                        Dim Add_Qty As New intakeTimeStrc
                                        Add_Qty.qty = Intake_Time.qty + medicament.bedtimeLst(Medicament_Time_LC).qty
                                        Add_Qty.medDate = medTimeRead.Date
                                        medicament.bedtimeLst.RemoveAt(Medicament_Time_LC)
                                        medicament.bedtimeLst.Add(Add_Qty)
                                        med_date_Found = True
                                    End If
                                    Medicament_Time_LC = Medicament_Time_LC + 1

                                Loop
                                medicament.HS_Time = Format(medTimeRead, "hh:mm tt")
                                medicament.HS_Instr = currentRow(LC_Instructions)
                                If Not med_date_Found Then
                                    medicament.bedtimeLst.Add(Intake_Time)
                                End If
                            End If
                            ' Only non-PRN doses widen the patient's date range. A patient whose
                            ' rows are all PRN keeps the dates set from the first row.
                            If medTimeRead.Date > patient.maxDate Then
                                patient.maxDate = medTimeRead.Date
                            End If
                            If medTimeRead.Date < patient.startDate Then
                                patient.startDate = medTimeRead.Date
                            End If
                        Else
                            Dim dec_qty As Decimal
                            Try
                                dec_qty = CDec(currentRow(LC_Qty))
                            Catch ex As Exception
                                dec_qty = 1
                            End Try
                            medicament.qtyTotal = medicament.qtyTotal + dec_qty
                        End If

                        ' startMedDate tracks the earliest date of any row in the medication, PRN
                        ' or not.
                        If medTimeRead.Date < medicament.startMedDate Then
                            medicament.startMedDate = medTimeRead.Date
                        End If
                    Else
                        ' Nothing later sets Valid back to True, so one invalid row stops the
                        ' final push and the output write for the whole run.
                        result.Valid = False
                    End If

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    result.Valid = False
                    Dim new_error As Interface_Conversion_Message
                    new_error.Error_Field = -1
                    new_error.Error_Row = New List(Of String)
                    new_error.Message = "Invalid Line Format"
                    new_error.Severity = 2
                    result.Warnings.Add(new_error)
                    Return result
                End Try
                ' Recorded for the next row's patient and Rx comparison.
                lastRow = currentRow

            Loop
            ' The last patient and medication are still held in the accumulators after the loop,
            ' so they are pushed here before writing.
            If result.Valid Then
                patient.medicamentLst.Add(medicament) 'last medicament of patient
                patient.nbDays = DateDiff("d", patient.startDate, patient.maxDate) + 1
                patientLst.Add(patient) 'add last patient to list
                createFileMed(patientLst, outputFile)
            End If
            Try
                .Close()
                .Dispose()
            Catch ex As Exception

            End Try

        End With
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Builds the patient's T record. It is "T STD" if any medication has a slot schedule, with "
    ''' PRN" appended if any is PRN, so a mix gives "T STD PRN" and an empty list gives "T ". A
    ''' medication counts as PRN here when its intake field contains "PRN".
    ''' </summary>
    Private Function Create_T_Line(ByVal medicamentlst As List(Of medicamentStrc), ByVal startdate As Date) As String
        Dim PRN As Boolean = False
        Dim STD As Boolean = False
        Dim Field As String

        For i As Integer = 0 To medicamentlst.Count - 1
            Field = createIntakefield(medicamentlst(i), startdate)
            If Field.Contains("PRN") Then
                PRN = True
            Else
                STD = True
            End If
        Next
        Field = "T "
        If STD Then
            Field += "STD"
        End If
        If PRN Then
            Field += " PRN"
        End If
        Create_T_Line = Field
    End Function
    ''' <summary>
    ''' Writes the output: a P header line, then for each patient an F line, a T line and one M line
    ''' per medication, each passed through Cmn_NonSQL.AES_Encrypt. When
    ''' Config.Std.Int_Times_Separate_Label is set, a medication given in several slots with
    ''' differing instructions is first split into one medication per slot.
    ''' </summary>
    Private Sub createFileMed(ByVal liste As List(Of patientStrc), ByVal outputFile As String)
        Dim outputString As String = ""
        Dim indexVirg1 As Integer
        Dim indexVirg2 As Integer
        Dim Sep As String = ","
        Dim Record_Type_Start As String = "P"
        Dim Record_Type_Patient As String = "F"
        Dim Record_Type_Med As String = "M"
        Dim default_npi As String = "??"
        Dim default_sig As String = "PRN0"
        Dim Vial_Bulk_Pack As String = "XXXX"
        Dim List_NDC As String = ""
        ' Opened with append False, so an existing output file is overwritten.
        Using fileOut As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(outputFile, False)
        fileOut.WriteLine(Cmn_NonSQL.AES_Encrypt(Record_Type_Start + ",,,,,,"))
        If liste.Count > 0 Then
            Dim Patient_Name As String
            For Cnt As Integer = 0 To liste.Count - 1
                List_NDC = Record_Type_Patient
                Patient_Name = liste(Cnt).patientName
                ' Every comma after the first in the name becomes a space, so "DOE, JANE, A"
                ' becomes "DOE, JANE  A".
                indexVirg1 = Patient_Name.IndexOf(",")
                indexVirg2 = Patient_Name.LastIndexOf(",")
                Do While indexVirg2 > indexVirg1
                    Patient_Name = Patient_Name.Substring(0, indexVirg2) + " " + Patient_Name.Substring(indexVirg2 + 1, Patient_Name.Length - indexVirg2 - 1)
                    indexVirg1 = Patient_Name.IndexOf(",")
                    indexVirg2 = Patient_Name.LastIndexOf(",")
                Loop
                ' F line columns are fixed by position, so the run of separators between values
                ' sets each column index. Dates are written as yyyy-MM-dd.
                List_NDC += liste(Cnt).patientID + Sep 'Col 0
                List_NDC += Patient_Name + Sep + Sep
                List_NDC += Sep 'Col 3
                List_NDC += Sep + Sep
                List_NDC += Sep 'Col 6
                List_NDC += Sep
                List_NDC += Sep
                List_NDC += Sep
                List_NDC += Format(liste(Cnt).startDate, "yyyy-MM-dd") + Sep
                List_NDC += liste(Cnt).nbDays.ToString + Sep
                List_NDC += Sep
                List_NDC += liste(Cnt).Location.ToString.Replace(",", ReplaceComma) + Sep
                List_NDC += liste(Cnt).FacilityID.ToString + Sep + Sep + Sep
                List_NDC += liste(Cnt).Export_ID.ToString + Sep + Sep
                List_NDC += Sep + Sep + Sep + Sep + Sep + Sep + Sep
                List_NDC += Format(liste(Cnt).Fill_Date, "yyyy-MM-dd")
                fileOut.WriteLine(Cmn_NonSQL.AES_Encrypt(List_NDC))

                fileOut.WriteLine(Cmn_NonSQL.AES_Encrypt(Create_T_Line(liste(Cnt).medicamentLst, liste(Cnt).startDate)))

                ' Instr holds the morning instruction, or stays empty when there is no morning
                ' slot. The medication is split when it uses more than one slot and a later slot's
                ' instruction differs from Instr.
                If Config.Std.Int_Times_Separate_Label Then
                    For med_Cnt As Integer = 0 To liste(Cnt).medicamentLst.Count - 1
                        Dim nb_time As Integer = 0
                        Dim separe_Time As Boolean = False
                        Dim Instr As String = ""
                        If liste(Cnt).medicamentLst(med_Cnt).morningLst.Count > 0 Then
                            nb_time = nb_time + 1
                            Instr = liste(Cnt).medicamentLst(med_Cnt).AM_Instr
                        End If
                        If liste(Cnt).medicamentLst(med_Cnt).noonLst.Count > 0 Then
                            nb_time = nb_time + 1
                            If nb_time > 1 And liste(Cnt).medicamentLst(med_Cnt).PM_Instr <> Instr Then
                                separe_Time = True
                            End If
                        End If
                        If liste(Cnt).medicamentLst(med_Cnt).eveningLst.Count > 0 Then
                            nb_time = nb_time + 1
                            If nb_time > 1 And liste(Cnt).medicamentLst(med_Cnt).SP_Instr <> Instr Then
                                separe_Time = True
                            End If
                        End If
                        If liste(Cnt).medicamentLst(med_Cnt).bedtimeLst.Count > 0 Then
                            nb_time = nb_time + 1
                            If nb_time > 1 And liste(Cnt).medicamentLst(med_Cnt).HS_Instr <> Instr Then
                                separe_Time = True
                            End If
                        End If
                        ' Each populated slot becomes its own copy, with the other slots' lists
                        ' and times cleared and orderInstructions taken from that slot's
                        ' instruction. Copies are appended and the original is removed. Stepping
                        ' med_Cnt back makes the loop look next at the medication that moved into
                        ' the removed index. A copy has one slot, so it would not be split again.
                        If nb_time > 1 And separe_Time Then
                            Dim newJson_Drug As medicamentStrc
                            If liste(Cnt).medicamentLst(med_Cnt).morningLst.Count > 0 Then
                                newJson_Drug = New medicamentStrc(liste(Cnt).medicamentLst.Item(med_Cnt))
                                newJson_Drug.noonLst.Clear()
                                newJson_Drug.eveningLst.Clear()
                                newJson_Drug.bedtimeLst.Clear()
                                newJson_Drug.PM_Time = ""
                                newJson_Drug.SP_Time = ""
                                newJson_Drug.HS_Time = ""
                                newJson_Drug.orderInstructions = newJson_Drug.AM_Instr
                                liste(Cnt).medicamentLst.Add(newJson_Drug)
                            End If
                            If liste(Cnt).medicamentLst(med_Cnt).noonLst.Count > 0 Then
                                newJson_Drug = New medicamentStrc(liste(Cnt).medicamentLst.Item(med_Cnt))
                                newJson_Drug.morningLst.Clear()
                                newJson_Drug.eveningLst.Clear()
                                newJson_Drug.bedtimeLst.Clear()
                                newJson_Drug.AM_Time = ""
                                newJson_Drug.SP_Time = ""
                                newJson_Drug.HS_Time = ""
                                newJson_Drug.orderInstructions = newJson_Drug.PM_Instr
                                liste(Cnt).medicamentLst.Add(newJson_Drug)
                            End If
                            If liste(Cnt).medicamentLst(med_Cnt).eveningLst.Count > 0 Then
                                newJson_Drug = New medicamentStrc(liste(Cnt).medicamentLst.Item(med_Cnt))
                                newJson_Drug.morningLst.Clear()
                                newJson_Drug.noonLst.Clear()
                                newJson_Drug.bedtimeLst.Clear()
                                newJson_Drug.AM_Time = ""
                                newJson_Drug.PM_Time = ""
                                newJson_Drug.HS_Time = ""
                                newJson_Drug.orderInstructions = newJson_Drug.SP_Instr
                                liste(Cnt).medicamentLst.Add(newJson_Drug)
                            End If
                            If liste(Cnt).medicamentLst(med_Cnt).bedtimeLst.Count > 0 Then
                                newJson_Drug = New medicamentStrc(liste(Cnt).medicamentLst.Item(med_Cnt))
                                newJson_Drug.morningLst.Clear()
                                newJson_Drug.noonLst.Clear()
                                newJson_Drug.eveningLst.Clear()
                                newJson_Drug.AM_Time = ""
                                newJson_Drug.PM_Time = ""
                                newJson_Drug.SP_Time = ""
                                newJson_Drug.orderInstructions = newJson_Drug.HS_Instr
                                liste(Cnt).medicamentLst.Add(newJson_Drug)
                            End If
                            liste(Cnt).medicamentLst.RemoveAt(med_Cnt)
                            med_Cnt -= 1
                        End If
                    Next
                End If

                ' Dosage form for column 3: TAB or CAP from the instructions first, then from the
                ' drug name, otherwise empty.
                For Med_Cnt As Integer = 0 To liste(Cnt).medicamentLst.Count - 1
                    If liste(Cnt).medicamentLst(Med_Cnt).orderInstructions.ToUpper.Contains("TABLET") Then
                        outputString = "TAB"
                    ElseIf liste(Cnt).medicamentLst(Med_Cnt).orderInstructions.ToUpper.Contains("CAPSULE") Then
                        outputString = "CAP"
                    ElseIf liste(Cnt).medicamentLst(Med_Cnt).Drug_Name.ToUpper.Contains("TABLET") Then
                        outputString = "TAB"
                    ElseIf liste(Cnt).medicamentLst(Med_Cnt).Drug_Name.ToUpper.Contains("CAPSULE") Then
                        outputString = "CAP"
                    Else
                        outputString = ""
                    End If

                    ' The original order number follows the M directly. Medications from suffixed
                    ' Rx numbers such as 123-1, and per-slot copies, therefore print the same Rx
                    ' number.
                    List_NDC = Record_Type_Med + liste(Cnt).medicamentLst.Item(Med_Cnt).orderNumber + Sep 'Col 0 and 1
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).Drug_Name + Sep 'Col 2
                    List_NDC += outputString + Sep 'col 3
                    List_NDC += Sep 'Col 4
                    ' Decimal commas are turned into points so a culture with comma decimals
                    ' cannot add columns. The intake field in column 8 gets the same treatment.
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).qtyTotal.ToString.Replace(",", ".") + Sep 'Col 5
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).orderInstructions + Sep 'Col 6
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).doctorName + Sep 'Col 7
                    List_NDC += (createIntakefield(liste(Cnt).medicamentLst.Item(Med_Cnt), liste(Cnt).startDate)).Replace(",", ".") + Sep 'Col 8

                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).NDC + Sep 'Col 9
                    List_NDC += Sep 'Col 10
                    List_NDC += "1" + Sep 'Col 11
                    List_NDC += Sep 'col 12
                    List_NDC += Sep + Sep 'Col 13
                    List_NDC += Sep 'Col 15
                    List_NDC += Sep 'Col 16

                    List_NDC += Sep + Sep + Sep + Sep + Sep 'Col 17
                    List_NDC += Sep + Sep + Sep + Sep
                    ' For PRN medications this column holds qtyTotal divided by the per-dose qty;
                    ' a total of 6 at 2 per dose gives 3. The qty check avoids division by zero.
                    If liste(Cnt).medicamentLst.Item(Med_Cnt).BagType = "P" AndAlso liste(Cnt).medicamentLst.Item(Med_Cnt).qty <> 0 Then
                        List_NDC += (liste(Cnt).medicamentLst.Item(Med_Cnt).qtyTotal / liste(Cnt).medicamentLst.Item(Med_Cnt).qty).ToString
                    End If
                    List_NDC += Sep + Sep + Sep + Sep + Sep
                    ' The four slot times (morning, noon, evening, bedtime) end the line, with
                    ' commas replaced by the token.
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).AM_Time.Replace(",", ReplaceComma) + Sep
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).PM_Time.Replace(",", ReplaceComma) + Sep
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).SP_Time.Replace(",", ReplaceComma) + Sep
                    List_NDC += liste(Cnt).medicamentLst.Item(Med_Cnt).HS_Time.Replace(",", ReplaceComma)
                    fileOut.WriteLine(Cmn_NonSQL.AES_Encrypt(List_NDC))
                Next
            Next
        Else
            ' With no patients, the file holds only the P header and one line made from the empty
            ' outputString.
            fileOut.WriteLine(Cmn_NonSQL.AES_Encrypt(outputString))
        End If


        End Using
    End Sub
    ''' <summary>
    ''' Checks one cleaned row and sets medTimeRead from its date and time. Failures add a
    ''' severity-2 warning carrying the row's fields and return False. All of them except the
    ''' time-format failure also set result.Valid False here; executeTranslate sets it for that one.
    ''' </summary>
    Private Function validateLine(ByRef row() As String) As Boolean

        If row Is Nothing Then
            result.Valid = False
            Dim new_error As Interface_Conversion_Message
            new_error.Error_Field = -1
            new_error.Error_Row = New List(Of String)
            new_error.Message = "File is Empty"
            new_error.Severity = 2
            new_error.Error_Row = New List(Of String)
            For Cnt As Integer = 0 To row.Length - 1
                new_error.Error_Row.Add(row(Cnt))
            Next
            result.Warnings.Add(new_error)
            Return False
        End If
        ' Cleaned rows need at least LC_Nb_field fields, because Set_Med_Data and the grouping
        ' logic read the two appended columns.
        If row.Length < LC_Nb_field Then
            result.Valid = False
            Dim new_error As Interface_Conversion_Message
            new_error.Error_Field = -1
            new_error.Error_Row = New List(Of String)
            new_error.Message = "Number of fields in line < " + LC_NewRXNo.ToString
            new_error.Severity = 2
            new_error.Error_Row = New List(Of String)
            For Cnt As Integer = 0 To row.Length - 1
                new_error.Error_Row.Add(row(Cnt))
            Next
            result.Warnings.Add(new_error)
            Return False
        End If
        If Len(row(LC_Patient_Name).ToString.Trim) = 0 Then
            result.Valid = False
            Dim new_error As Interface_Conversion_Message
            new_error.Error_Field = LC_Patient_Name
            new_error.Error_Row = New List(Of String)
            new_error.Message = "Patient Name is empty"
            new_error.Severity = 2
            new_error.Error_Row = New List(Of String)
            For Cnt As Integer = 0 To row.Length - 1
                new_error.Error_Row.Add(row(Cnt))
            Next
            result.Warnings.Add(new_error)
            Return False
        End If
        Dim Qty As Decimal
        Try
            ' The quantity must convert with CDec here, although Set_Med_Data and the slot code
            ' later read it with Val.
            Qty = CDec(row(LC_Qty))
        Catch ex As Exception
            result.Valid = False
            Dim new_error As Interface_Conversion_Message
            new_error.Error_Field = LC_Qty
            new_error.Error_Row = New List(Of String)
            new_error.Message = "Qty is invalid : " + row(LC_Qty).ToString
            new_error.Severity = 2
            new_error.Error_Row = New List(Of String)
            For Cnt As Integer = 0 To row.Length - 1
                new_error.Error_Row.Add(row(Cnt))
            Next
            result.Warnings.Add(new_error)
            Return False
        End Try
        Dim time_convert As String
        ' An empty date makes medTimeRead the current date and time. A non-empty date must be
        ' yyyyMMdd.
        If Len(row(LC_Date).ToString.Trim) > 0 Then
            Try
                medTimeRead = Date.ParseExact(row(LC_Date).ToString, "yyyyMMdd", Nothing)
            Catch ex As Exception
                result.Valid = False
                Dim new_error As Interface_Conversion_Message
                new_error.Error_Field = LC_Date
                new_error.Error_Row = New List(Of String)
                new_error.Message = "Date Format is invalid"
                new_error.Severity = 2
                new_error.Error_Row = New List(Of String)
                For Cnt As Integer = 0 To row.Length - 1
                    new_error.Error_Row.Add(row(Cnt))
                Next
                result.Warnings.Add(new_error)
                Return False
            End Try
        Else
            medTimeRead = Now
        End If

        If Len(row(LC_Time).ToString.Trim) > 0 Then

            Try
                ' The time is first converted with Return_Military_Time and HOA_Times, checked
                ' alone as HHmm, and then combined with the date text into the final medTimeRead.
                time_convert = Cmn_NonSQL.Return_Military_Time(row(LC_Time), "HHmm", HOA_Times)
                medTimeRead = Date.ParseExact(time_convert, "HHmm", Nothing)
                medTimeRead = Date.ParseExact(row(LC_Date).ToString + time_convert, "yyyyMMddHHmm", Nothing)
            Catch ex As Exception
                Dim new_error As Interface_Conversion_Message
                new_error.Error_Field = LC_Time
                new_error.Error_Row = New List(Of String)
                new_error.Message = "Time Format not recognized"
                new_error.Severity = 2
                new_error.Error_Row = New List(Of String)
                For Cnt As Integer = 0 To row.Length - 1
                    new_error.Error_Row.Add(row(Cnt))
                Next
                result.Warnings.Add(new_error)
                Return False
            End Try
        End If

        Return True
    End Function
    ''' <summary>
    ''' Encodes a medication's schedule relative to the patient's startDate. PRN medications give
    ''' "PRN" plus the per-dose qty, e.g. "PRN2". Otherwise four groups for morning, noon, evening
    ''' and bedtime are joined by ";". An empty slot is "0"; a filled one is its first quantity,
    ''' "^", then each date's day number joined by ":". Morning qty 1 on days 1 and 2 plus evening
    ''' 0.5 on day 1 gives "1^1:2;0;0.5^1;0".
    ''' </summary>
    Private Function createIntakefield(ByVal medicament As medicamentStrc, ByVal startDate As Date) As String
        Dim commonQty As Decimal = 0
        Dim foundVal As Boolean = True
        Dim cpt As Integer = 0
        Dim sepField As String = ";"
        Dim sepVal As String = ":"
        Dim sepQty As String = "^"
        Dim PRN As String = "PRN"
        Dim Bulk_Marker As String = "XXXX"
        Dim intakefield As String = ""
        If medicament.BagType = "P" Then
            intakefield = PRN + medicament.qty.ToString
            Return intakefield
        End If
        If medicament.morningLst.Count > 0 Then
            commonQty = Format(medicament.morningLst(cpt).qty, "#0.00")
            Do While foundVal And cpt < medicament.morningLst.Count
                If cpt = 0 Then
                    intakefield = medicament.morningLst(0).qty.ToString + sepQty
                Else
                    intakefield = intakefield + sepVal
                End If
                ' If a slot's quantities differ at two decimals, the whole field becomes the bulk
                ' marker. foundVal turns False, so later slots are skipped and earlier slots' text
                ' is discarded.
                If CDec(Format(medicament.morningLst(cpt).qty, "#0.00")) <> commonQty Then
                    intakefield = Bulk_Marker
                    foundVal = False
                Else
                    Dim td_test = DateDiff("d", medicament.morningLst(cpt).medDate, startDate)
                    ' The start date itself is day 1. Math.Abs makes a date before startDate count
                    ' the same distance as a date after it.
                    intakefield = intakefield + (Math.Abs(DateDiff("d", medicament.morningLst(cpt).medDate, startDate)) + 1).ToString
                    cpt = cpt + 1
                End If
            Loop
        Else
            intakefield = intakefield + "0"
        End If
        ' commonQty and cpt are reset so each slot is compared against its own first quantity.
        commonQty = 0
        cpt = 0
        ' Skipped once an earlier slot has produced the bulk marker.
        If foundVal Then
            If medicament.noonLst.Count > 0 Then
                If commonQty = 0 Then
                    commonQty = Format(medicament.noonLst(cpt).qty, "#0.00")
                End If
                Do While foundVal And cpt < medicament.noonLst.Count
                    If cpt = 0 Then
                        intakefield = intakefield + sepField + medicament.noonLst(0).qty.ToString + sepQty
                    Else
                        intakefield = intakefield + sepVal
                    End If
                    If Format(medicament.noonLst(cpt).qty, "#0.00") <> commonQty Then
                        intakefield = Bulk_Marker
                        foundVal = False
                    Else
                        intakefield = intakefield + (Math.Abs(DateDiff("d", medicament.noonLst(cpt).medDate, startDate)) + 1).ToString
                        cpt = cpt + 1
                    End If
                Loop
            Else
                intakefield = intakefield + sepField + "0"
            End If
        End If
        commonQty = 0
        cpt = 0
        If foundVal Then
            If medicament.eveningLst.Count > 0 Then
                If commonQty = 0 Then
                    commonQty = Format(medicament.eveningLst(cpt).qty, "#0.00")
                End If
                Do While foundVal And cpt < medicament.eveningLst.Count
                    If cpt = 0 Then
                        intakefield = intakefield + sepField + medicament.eveningLst(0).qty.ToString + sepQty
                    Else
                        intakefield = intakefield + sepVal
                    End If
                    If Format(medicament.eveningLst(cpt).qty, "#0.00") <> commonQty Then
                        intakefield = Bulk_Marker
                        foundVal = False
                    Else
                        intakefield = intakefield + (Math.Abs(DateDiff("d", medicament.eveningLst(cpt).medDate, startDate)) + 1).ToString
                        cpt = cpt + 1
                    End If
                Loop
            Else
                intakefield = intakefield + sepField + "0"
            End If
        End If
        commonQty = 0
        cpt = 0
        If foundVal Then
            If medicament.bedtimeLst.Count > 0 Then
                If commonQty = 0 Then
                    commonQty = Format(medicament.bedtimeLst(cpt).qty, "#0.00")
                End If
                Do While foundVal And cpt < medicament.bedtimeLst.Count
                    If cpt = 0 Then
                        intakefield = intakefield + sepField + medicament.bedtimeLst(0).qty.ToString + sepQty
                    Else
                        intakefield = intakefield + sepVal
                    End If
                    If Format(medicament.bedtimeLst(cpt).qty, "#0.00") <> commonQty.ToString Then
                        intakefield = Bulk_Marker
                        foundVal = False
                    Else
                        intakefield = intakefield + (Math.Abs(DateDiff("d", medicament.bedtimeLst(cpt).medDate, startDate)) + 1).ToString
                        cpt = cpt + 1
                    End If
                Loop
            Else
                intakefield = intakefield + sepField + "0"
            End If
        End If

        Return intakefield
    End Function

    ''' <summary>
    ''' Set on the first Dispose call so the cleanup runs only once.
    ''' </summary>
    Private disposedValue As Boolean

    ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Managed cleanup only: the row arrays shrink to one element and patientLst is emptied.
        If Not Me.disposedValue Then
            If disposing Then
                ReDim currentRow(0)
                ReDim lastRow(0)
                patientLst.Clear()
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
End Class
