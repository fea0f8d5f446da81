''' <summary>
''' Converts an encrypted, tilde-delimited dispensing interface file into a comma-separated text
''' file, with dose schedules rewritten as per-slot intake codes. Translate_MMerchant_Cloud reads
''' and Base64/AES-decrypts the input with MM_Cloud_Decrypt, then handles each line by its first
''' character. F lines are realigned and set the base date. M lines are realigned, their dated
''' time/quantity entries are gathered into the shared DTQ structure, and Build_Intake_Code (which
''' calls Build_Intake_1 once per time slot) turns them into one or more codes. An F line must come
''' before the M lines it governs, because M-line day numbers are counted from the last F line's
''' first day. Per-line failures become warnings in the returned structure instead of stopping the
''' run, and the output is encrypted unless debug mode is on.
''' </summary>
Public Class MicroMerchant_Cloud
    Implements IDisposable

    ''' <summary>
    ''' Per-M-line accumulator filled by Translate_MMerchant_Cloud and read by Has_Doses and
    ''' Build_Intake_Code; it is rebuilt by Reset_Struc before each M line so doses never carry over
    ''' between lines.
    ''' </summary>
    Private DTQ As Date_Time_Qty_Struc
    ''' <summary>
    ''' Clock boundaries used to sort each HH:mm dose time into the morning, noon, evening or
    ''' bedtime slot; loaded once in the constructor.
    ''' </summary>
    Private HOA_Times As Common.Non_SQL.HOA_Times
    Private RCV As Return_Convert_Struc_V2

    ''' <summary>
    ''' Each slot keeps two parallel lists paired by index: Day(i) is a 1-based day number counted
    ''' from the F line's first day, and Qty(i) is the quantity taken on that day.
    ''' </summary>
    Structure Date_Time_Qty_Struc
        Dim Morning_Day As List(Of Integer)
        Dim Morning_Qty As List(Of Single)
        Dim Noon_Day As List(Of Integer)
        Dim Noon_Qty As List(Of Single)
        Dim Evening_Day As List(Of Integer)
        Dim Evening_Qty As List(Of Single)
        Dim BedTime_Day As List(Of Integer)
        Dim Bedtime_Qty As List(Of Single)
        Dim PRN_Day As List(Of Integer)
        Dim PRN_Qty As List(Of Single)
    End Structure

    ''' <summary>
    ''' One group of days that share the same quantity in every slot; a quantity of -1 means the
    ''' slot had no dose on the days that formed the group.
    ''' </summary>
    Structure Final_Split_SIG_Struc
        Dim AM_Qt As Single
        Dim AM_Days As List(Of Integer)
        Dim pM_Qt As Single
        Dim pM_Days As List(Of Integer)
        Dim sp_Qt As Single
        Dim sp_Days As List(Of Integer)
        Dim hs_Qt As Single
        Dim hs_Days As List(Of Integer)
    End Structure

    Public Sub New()
        ' All selector arguments are empty, so the same intake boundaries from the common
        ' configuration apply to every line converted by this instance.
        HOA_Times = Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")
    End Sub

#Region "NTR Main"

    ''' <summary>
    ''' Returns a field descriptor holding the given name, type and format; Build_M_Line_List uses
    ''' it for every column.
    ''' </summary>
    Public Function Add_Field(ByVal Name As String, ByVal Format As String, ByVal Type As String) As Interface_Fields
        Dim m_Field As Interface_Fields


        m_Field.Field_Name = Name
        m_Field.Field_Type = Type
        m_Field.Field_Format = Format

        Return m_Field
    End Function

    ''' <summary>
    ''' Lists the 52 columns of a realigned M record in column order; every column uses the "*"
    ''' format, and only Rx Qty and PRN Qty are typed Single. The order must match the column layout
    ''' produced by Reformat_M_Line.
    ''' </summary>
    Public Function Build_M_Line_List() As List(Of Interface_Fields)
        Dim List1 As New List(Of Interface_Fields)
        List1.AddRange(New List(Of Interface_Fields) From {
                        Add_Field("Rx No", "*", "String"), '1
                       Add_Field("Rx Name", "*", "String"), '2
                       Add_Field("Rx Form", "*", "String"), '3
                       Add_Field("Rx Desc", "*", "String"), '4
                       Add_Field("Rx Qty", "*", "Single"), '5
                       Add_Field("Instructions", "*", "String"), '6
                       Add_Field("Prescriber", "*", "String"), '7
                       Add_Field("Intake Code", "*", "String"), '8
                       Add_Field("NDC No", "*", "String"), '9
                       Add_Field("Refills", "*", "String"), '10
                       Add_Field("Copies", "*", "String"), '11
                       Add_Field("Drug Mfg", "*", "String"), '12
                       Add_Field("Brand Name", "*", "String"), '13
                       Add_Field("Lot No", "*", "String"), '14
                       Add_Field("Expiry Date", "*", "String"), '15
                       Add_Field("Presc FirstName", "*", "String"), '16
                       Add_Field("Presc LastName", "*", "String"), '17
                       Add_Field("Presc Initial", "*", "String"), '18
                       Add_Field("Presc Address #1", "*", "String"), '19
                       Add_Field("Presc Address #2", "*", "String"), '20
                       Add_Field("Presc City", "*", "String"), '21
                       Add_Field("Presc State", "*", "String"), '22
                       Add_Field("Presc ZIP", "*", "String"), '23
                       Add_Field("Presc Phone", "*", "String"), '24
                       Add_Field("Side Effects", "*", "String"), '25
                       Add_Field("PRN Qty", "*", "Single"), '26
                       Add_Field("Start Date", "*", "String"), '27
                       Add_Field("Grouping", "*", "String"), '28
                       Add_Field("Imprint", "*", "String"), '29
                       Add_Field("Sched Start", "*", "String"), '30
                       Add_Field("Sched End", "*", "String"), '31
                       Add_Field("AM Rcv Text", "*", "String"), '32
                       Add_Field("PM Rcv Text", "*", "String"), '33
                       Add_Field("SP Rcv Text", "*", "String"), '34
                       Add_Field("HS Rcv Text", "*", "String"), '35
                       Add_Field("Generic", "*", "String"), '36
                       Add_Field("Main Indication", "*", "String"), '37
                       Add_Field("Rx End Date", "*", "String"), '38
                       Add_Field("Profile", "*", "String"), '39
                       Add_Field("IDNO", "*", "String"), '40
                       Add_Field("AM HOA", "*", "String"), '41
                       Add_Field("PM HOA", "*", "String"), '42
                       Add_Field("SP HOA", "*", "String"), '43
                       Add_Field("HS HOA", "*", "String"), '44
                       Add_Field("Orig Rx Date", "*", "String"), '45
                       Add_Field("Presc ID", "*", "String"), '46
                       Add_Field("Presc Fax", "*", "String"), '47
                       Add_Field("Presc eMAIL", "*", "String"), '48
                       Add_Field("Hold Until", "*", "String"), '49
                       Add_Field("Caution Statement", "*", "String"), '50
                       Add_Field("Custom Int. Times", "*", "String"), '51
                       Add_Field("Oth Instructions", "*", "String")}) '52

        Return List1
    End Function

    ''' <summary>
    ''' Gives every DTQ list a new empty instance, so the lists that follow are never null when
    ''' Translate_MMerchant_Cloud adds to them or Has_Doses counts them.
    ''' </summary>
    Sub Reset_Struc()
        If DTQ.Morning_Day IsNot Nothing Then
            DTQ.Morning_Day.Clear()
        End If
        DTQ.Morning_Day = New List(Of Integer)

        If DTQ.Morning_Qty IsNot Nothing Then
            DTQ.Morning_Qty.Clear()
        End If
        DTQ.Morning_Qty = New List(Of Single)

        If DTQ.Noon_Day IsNot Nothing Then
            DTQ.Noon_Day.Clear()
        End If
        DTQ.Noon_Day = New List(Of Integer)


        If DTQ.Noon_Qty IsNot Nothing Then
            DTQ.Noon_Qty.Clear()
        End If
        DTQ.Noon_Qty = New List(Of Single)

        If DTQ.Evening_Day IsNot Nothing Then
            DTQ.Evening_Day.Clear()
        End If
        DTQ.Evening_Day = New List(Of Integer)

        If DTQ.Evening_Qty IsNot Nothing Then
            DTQ.Evening_Qty.Clear()
        End If
        DTQ.Evening_Qty = New List(Of Single)

        If DTQ.BedTime_Day IsNot Nothing Then
            DTQ.Bedtime_Qty.Clear()
        End If
        DTQ.BedTime_Day = New List(Of Integer)

        If DTQ.Bedtime_Qty IsNot Nothing Then
            DTQ.Bedtime_Qty.Clear()
        End If
        DTQ.Bedtime_Qty = New List(Of Single)

        If DTQ.PRN_Day IsNot Nothing Then
            DTQ.PRN_Qty.Clear()
        End If
        DTQ.PRN_Day = New List(Of Integer)


        If DTQ.PRN_Qty IsNot Nothing Then
            DTQ.PRN_Qty.Clear()
        End If
        DTQ.PRN_Qty = New List(Of Single)
    End Sub

    ''' <summary>
    ''' Only the day lists are checked; quantities are added in step with days, so a non-empty day
    ''' list means at least one dose. All five lists must be non-null, which Reset_Struc ensures.
    ''' </summary>
    Function Has_Doses(ByVal DTQ As Date_Time_Qty_Struc) As Boolean

        If DTQ.Morning_Day.Count > 0 Or DTQ.Noon_Day.Count > 0 Or DTQ.Evening_Day.Count > 0 Or DTQ.BedTime_Day.Count > 0 Or DTQ.PRN_Day.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Inserts empty columns to shift the source M record into the 52-column layout. Each column is
    ''' followed by a comma, so the extra leading comma on columns 25 and 27 creates one empty
    ''' column, and columns 26 and 28 each get eight; 18 columns are inserted in all.
    ''' </summary>
    Function Reformat_M_Line(ByVal Line As String) As String
        Dim Cols As String()
        Dim NewLine As String = ""

        Cols = Strings.Split(Line, ",")


        For I = 0 To Cols.Length - 1
            Select Case I
                Case 25, 27
                    NewLine = NewLine & "," & Cols(I) & ","
                Case 26
                    NewLine = NewLine & ",,,,,,,," & Cols(I) & ","
                Case 28
                    NewLine = NewLine & ",,,,,,,," & Cols(I) & ","
                Case Else
                    NewLine = NewLine & Cols(I) & ","
            End Select

        Next
        ' TrimEnd removes every trailing comma, so empty columns at the end of the record are
        ' dropped as well as the final separator.
        Return NewLine.TrimEnd(",")
    End Function

    ''' <summary>
    ''' Same realignment for F records: one empty column is inserted before columns 3 and 17, and
    ''' six before column 19.
    ''' </summary>
    Function Reformat_F_Line(ByVal Line As String) As String
        Dim Cols As String()
        Dim NewLine As String = ""
        Cols = Strings.Split(Line, ",")

        For I = 0 To Cols.Length - 1
            Select Case I
                Case 3, 17
                    NewLine = NewLine & "," & Cols(I) & ","
                Case 19
                    NewLine = NewLine & ",,,,,," & Cols(I) & ","
                Case Else
                    NewLine = NewLine & Cols(I) & ","
            End Select
        Next
        Return NewLine.TrimEnd(",")
    End Function
    ''' <summary>
    ''' Main conversion: decrypts infile, converts it line by line into StrBuild, and writes
    ''' outputFile. The returned structure stays Valid and carries a warning for each failure.
    ''' </summary>
    Function Translate_MMerchant_Cloud(ByVal infile As String, ByVal outputFile As String) As Return_Convert_Struc_V2
        Dim m_Return As Return_Convert_Struc_V2
        Dim inFStream As IO.StreamReader
        Dim LineM As String
        Dim DispFile As String
        Dim DecryptedFile As String
        Dim SpSIG As String()
        Dim Ary_SIG As String() 'Full Intake Code, split in 4 (am, noon, evening, bedtime)
        Dim Ary_Single As String() 'Full Intake Code, split in 4 (am, noon, evening, bedtime) with relative days specified
        Dim HOA_Time As DateTime


        Dim BaseDateM As DateTime
        Dim Dispstream As IO.StreamWriter
        Dim dUpdt_Day As Date
        Dim iDay As Integer

        ' StrBuild is a shared buffer, so it is cleared here and again after writing to keep
        ' earlier output out of this file.
        StrBuild.Clear()

        inFStream = New IO.StreamReader(infile)

        DispFile = ""
        With m_Return
            .Valid = True
            .Field_List = New List(Of Interface_Fields)
            .Warnings = New List(Of Interface_Conversion_Message)

            .Field_List.AddRange(Build_M_Line_List())
            ' The whole input is treated as one Base64 string; the decrypted text comes back
            ' through the ByRef argument.
            Dim valid_Decrypt As Boolean = MM_Cloud_Decrypt(inFStream.ReadToEnd, DecryptedFile)
            inFStream.Close()
            inFStream.Dispose()
            ' In debug mode the decrypted text, or the error text from a failed decrypt, is also
            ' written to the data directory.
            If Config.Common.Debug_Active Then

                Dim outstream As New IO.StreamWriter(SQL_Cls.DataDir & "\MMC_Decrypted.Dat", False)
                outstream.Write(DecryptedFile)
                outstream.Close()
                outstream.Dispose()
            End If
            ' A failed decrypt adds one severity-1 warning and no lines are processed, but the
            ' output file is still written below with the empty buffer.
            If Not valid_Decrypt Then
                Dim w1 As New Interface_Conversion_Message
                w1.Error_Field = -1
                w1.Error_Row = New List(Of String)
                w1.Message = "Error Decrypting Interface File "
                w1.Severity = 1
                w1.Error_Row = New List(Of String)
                .Warnings.Add(w1)

            Else

                ' Records are split on CR+LF only.
                Dim Lines = Strings.Split(DecryptedFile, vbCrLf)

                For I = 0 To Lines.Length - 1
                    Try
                        LineM = Lines(I)
                        ' Existing commas are escaped as "&comma" before tildes become separators,
                        ' so data commas cannot create extra columns. Example: "M~1,5~x" becomes
                        ' "M,1&comma5,x".
                        DispFile = LineM.Replace(",", "&comma").Replace("~", ",")
                        If LineM.Trim.Length > 0 Then
                            ' The first character picks the record type: M lines get intake
                            ' conversion, F lines set the base date, and every other non-blank
                            ' line passes through with only its separators converted.
                            If LineM.Substring(0, 1).ToUpper = "M" Then
                                'M_line Conversion
                                Reset_Struc()
                                DispFile = Reformat_M_Line(DispFile)
                                ' Substring(1) drops the leading record letter before the
                                ' realigned text is parsed.
                                M_Line = Common.Read_M_Line(DispFile.Substring(1), False)
                                Try
                                    ' Intake entries are separated by ";". A dated entry looks
                                    ' like "D@08:00^1@20:00^2", where D is a yyyy-MM-dd date. A
                                    ' PRN entry looks like "n@qtyPRN".
                                    Ary_SIG = Strings.Split(M_Line.RX_Intake_Code, ";")
                                    For I1 = 0 To Ary_SIG.Length - 1
                                        If Ary_SIG(I1).Trim.Length > 0 Then
                                            Ary_Single = Strings.Split(Ary_SIG(I1), "@")
                                            For I2 = 0 To Ary_Single.Length - 1
                                                ' The PRN test depends only on the entry, not on I2,
                                                ' so a two-part PRN entry adds its day and quantity
                                                ' on both passes; Build_Intake_Code uses only the
                                                ' first PRN quantity.
                                                If Ary_Single.Length = 2 AndAlso Ary_Single(1).Contains("PRN") Then
                                                    DTQ.PRN_Day.Add(CInt(Ary_Single(0)))
                                                    DTQ.PRN_Qty.Add(CSng(Ary_Single(1).ToUpper.Replace("PRN", "")))
                                                Else
                                                    SpSIG = Strings.Split(Ary_Single(I2), "^")
                                                    If I2 = 0 Then
                                                        ' Part 0 of a dated entry is the date; the remaining
                                                        ' parts are read as time^quantity pairs.
                                                        dUpdt_Day = Date.ParseExact(Ary_Single(0), "yyyy-MM-dd", Nothing)
                                                    Else
                                                        ' Doses dated before the F line's first day are
                                                        ' ignored. If no F line came first, BaseDateM is
                                                        ' Date's default minimum value and no date is
                                                        ' excluded.
                                                        If SpSIG(0).Trim.Length > 0 And dUpdt_Day.Date >= BaseDateM Then 'daily dose
                                                            HOA_Time = Date.ParseExact(SpSIG(0), "HH:mm", Nothing)

                                                            ' Slots are half-open ranges: [Morning, Noon) is
                                                            ' morning, [Noon, Evening) is noon, [Evening,
                                                            ' Bedtime) is evening, and everything else is
                                                            ' bedtime. With an 08:00 morning boundary, a 06:30
                                                            ' dose falls into bedtime.
                                                            If HOA_Time.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And HOA_Time.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then 'Morning
                                                                ' Day numbers are 1-based: a dose on the base date
                                                                ' is day 1, and one two days later is day 3.
                                                                DTQ.Morning_Day.Add(CInt(DateDiff(DateInterval.Day, BaseDateM.Date, dUpdt_Day.Date) + 1))
                                                                DTQ.Morning_Qty.Add(CSng(SpSIG(1)))
                                                            ElseIf HOA_Time.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And HOA_Time.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then 'noon
                                                                DTQ.Noon_Day.Add(CInt(DateDiff(DateInterval.Day, BaseDateM.Date, dUpdt_Day.Date) + 1))
                                                                DTQ.Noon_Qty.Add(CSng(SpSIG(1)))
                                                            ElseIf HOA_Time.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And HOA_Time.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then 'evening
                                                                DTQ.Evening_Day.Add(CInt(DateDiff(DateInterval.Day, BaseDateM.Date, dUpdt_Day.Date) + 1))
                                                                DTQ.Evening_Qty.Add(CSng(SpSIG(1)))
                                                            Else
                                                                DTQ.BedTime_Day.Add(CInt(DateDiff(DateInterval.Day, BaseDateM.Date, dUpdt_Day.Date) + 1))
                                                                DTQ.Bedtime_Qty.Add(CSng(SpSIG(1)))
                                                            End If
                                                            ' iDay keeps the day number of the last dated dose
                                                            ' in input order and becomes NbDays for
                                                            ' Build_Intake_Code.
                                                            iDay = CInt(DateDiff(DateInterval.Day, BaseDateM.Date, dUpdt_Day.Date) + 1)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Next
                                    ' An M line with no doses produces no output line.
                                    If Has_Doses(DTQ) Then
                                        Dim Sigs() As String
                                        ' Several codes joined by "||" become separate copies of
                                        ' the M line, numbered by SIG_No from 1.
                                        Sigs = Strings.Split(Build_Intake_Code(DTQ, BaseDateM, iDay), "||")
                                        For S = 0 To Sigs.Length - 1
                                            M_Line.RX_Intake_Code = Sigs(S)
                                            M_Line.SIG_No = S + 1
                                            StrBuild.AppendLine(Cmn_NonSQL.Build_TextLine_From_M_Line(M_Line))
                                        Next
                                    End If
                                Catch ex As Exception
                                    ' Intake errors are reported against field 7 with a snapshot
                                    ' of every public field of the parsed M line, taken by
                                    ' reflection; the line is not written.
                                    Dim w1 As New Interface_Conversion_Message
                                    w1.Error_Field = 7
                                    w1.Error_Row = New List(Of String)
                                    w1.Message = "Error converting Intake Code : " & ex.Message
                                    w1.Severity = 2
                                    w1.Error_Row = New List(Of String)
                                    For Each field1 In M_Line.GetType.GetFields
                                        w1.Error_Row.Add(field1.GetValue(M_Line))
                                    Next
                                    .Warnings.Add(w1)
                                End Try
                            Else
                                If LineM.Substring(0, 1).ToUpper = "F" Then
                                    'F_line Conversion
                                    DispFile = Reformat_F_Line(DispFile)
                                    ' The F line's first day becomes the base date for every
                                    ' following M line until the next F line.
                                    F_Line = Common.Read_F_Line(DispFile, False, 1)
                                    BaseDateM = F_Line.FirstDay

                                End If
                                ' F lines and other non-M lines are written in their
                                ' comma-converted form.
                                StrBuild.AppendLine(DispFile)
                            End If
                        End If
                    Catch ex As Exception
                        ' Any other failure on a line, such as a bad date or number format, adds a
                        ' warning and the loop moves on to the next line.
                        Dim w1 As New Interface_Conversion_Message
                        w1.Error_Field = -1
                        w1.Error_Row = New List(Of String)
                        w1.Message = ex.Message
                        w1.Severity = 2
                        w1.Error_Row = New List(Of String)
                        .Warnings.Add(w1)

                    End Try

                Next
            End If
        End With
        ' The output file is overwritten. Debug mode writes plain text; otherwise the whole buffer
        ' is AES-encrypted.
        Dispstream = New IO.StreamWriter(outputFile, False)
        If Config.Common.Debug_Active Then
            ' TrimEnd removes every trailing CR and LF character, so the file does not end with a
            ' blank line.
            Dispstream.Write(StrBuild.ToString.TrimEnd(vbCrLf))
        Else
            Dispstream.Write(Cmn_NonSQL.AES_Encrypt(StrBuild.ToString.TrimEnd(vbCrLf)))

        End If
        Dispstream.Close()
        Dispstream.Dispose()
        StrBuild.Clear()
        Return m_Return
    End Function
    ''' <summary>
    ''' Builds the intake code. If there is any PRN dose the result is "PRN" plus the first PRN
    ''' quantity. Otherwise it is four slot codes (morning;noon;evening;bedtime), each one "0", "q",
    ''' or "q^days". If any slot needs day-by-day quantities, it regroups the days into several
    ''' codes joined by "||".
    ''' </summary>
    Public Function Build_Intake_Code(ByVal DTQ As Date_Time_Qty_Struc, ByVal FirstDay As DateTime, ByVal NbDays As Integer) As String
        Dim intake As String = ""
        Dim Final_List As New List(Of Final_Split_SIG_Struc)

        If DTQ.PRN_Day.Count > 0 Then
            intake = "PRN" & DTQ.PRN_Qty(0).ToString

        Else
            intake = Build_Intake_1(DTQ.Morning_Day, DTQ.Morning_Qty, NbDays) & ";"
            intake = intake & Build_Intake_1(DTQ.Noon_Day, DTQ.Noon_Qty, NbDays) & ";"
            intake = intake & Build_Intake_1(DTQ.Evening_Day, DTQ.Evening_Qty, NbDays) & ";"
            intake = intake & Build_Intake_1(DTQ.BedTime_Day, DTQ.Bedtime_Qty, NbDays)


        End If
        Dim AM_Qt As Single
        Dim pM_Qt As Single
        Dim sp_Qt As Single
        Dim hs_Qt As Single
        Dim Qt_Key As String
        Dim QtyDays_List As List(Of String)
        Dim Qt_Index As Integer
        Dim Qt() As String

        ' Worked example: NbDays 3, morning days 1,2,3 with quantities 1,1,2, and no other doses.
        ' Build_Intake_1 returns SPLIT_SIG. Days 1 and 2 form group "1;-1;-1;-1" and day 3 starts
        ' group "2;-1;-1;-1". Day 4 has no doses and matches both groups, so the last match wins
        ' and nothing is added to it. The result is "1^1:2;0;0;0||2^3;0;0;0".
        If intake.Contains("SPLIT_SIG") Then
            'Some days have different dose qty, SIGs must be split
            'First, check all days, and look for the different sigs of the same day
            QtyDays_List = New List(Of String)
            For I = 0 To NbDays
                'check for AM Qt (if any)
                AM_Qt = -1
                For I2 = 0 To DTQ.Morning_Day.Count - 1
                    ' This is the same as Morning_Day(I2) = I + 1; if a day appears twice in the
                    ' slot, the later quantity wins.
                    If FirstDay.AddDays(DTQ.Morning_Day(I2) - 1) = FirstDay.AddDays(I) Then
                        AM_Qt = DTQ.Morning_Qty(I2)
                    End If
                Next
                'Check for Noon Qt (if any)
                pM_Qt = -1
                For I2 = 0 To DTQ.Noon_Day.Count - 1
                    If FirstDay.AddDays(DTQ.Noon_Day(I2) - 1) = FirstDay.AddDays(I) Then
                        pM_Qt = DTQ.Noon_Qty(I2)
                    End If
                Next
                'Check for Eve Qt (if any)
                sp_Qt = -1
                For I2 = 0 To DTQ.Evening_Day.Count - 1
                    If FirstDay.AddDays(DTQ.Evening_Day(I2) - 1) = FirstDay.AddDays(I) Then
                        sp_Qt = DTQ.Evening_Qty(I2)
                    End If
                Next
                'Check for HS Qt (if any)
                hs_Qt = -1
                For I2 = 0 To DTQ.BedTime_Day.Count - 1
                    If FirstDay.AddDays(DTQ.BedTime_Day(I2) - 1) = FirstDay.AddDays(I) Then
                        hs_Qt = DTQ.Bedtime_Qty(I2)
                    End If
                Next

                ' Within a slot, -1 means no dose that day. A group matches when, in each slot,
                ' the quantities are equal or either side is -1; if several groups match, the last
                ' one is chosen.
                Qt_Index = -1
                For I2 = 0 To QtyDays_List.Count - 1
                    Qt = Strings.Split(QtyDays_List(I2), ";")
                    If (CSng(Qt(0)) = AM_Qt Or Qt(0) = -1 Or AM_Qt = -1) And
                        (CSng(Qt(1)) = pM_Qt Or Qt(1) = -1 Or pM_Qt = -1) And
                        (CSng(Qt(2)) = sp_Qt Or Qt(2) = -1 Or sp_Qt = -1) And
                        (CSng(Qt(3)) = hs_Qt Or Qt(3) = -1 Or hs_Qt = -1) Then
                        Qt_Index = I2
                    End If
                Next
                Dim SplitSig As Final_Split_SIG_Struc

                ' A new group records a day only in the slots with a positive quantity, so zero
                ' quantities never list days.
                If Qt_Index = -1 Then
                    'this is a new Qty
                    SplitSig = New Final_Split_SIG_Struc
                    SplitSig.AM_Qt = AM_Qt
                    SplitSig.pM_Qt = pM_Qt
                    SplitSig.sp_Qt = sp_Qt
                    SplitSig.hs_Qt = hs_Qt
                    SplitSig.AM_Days = New List(Of Integer)
                    If AM_Qt > 0 Then
                        SplitSig.AM_Days.Add(I + 1)
                    End If

                    SplitSig.pM_Days = New List(Of Integer)
                    If pM_Qt > 0 Then
                        SplitSig.pM_Days.Add(I + 1)
                    End If

                    SplitSig.sp_Days = New List(Of Integer)
                    If sp_Qt > 0 Then
                        SplitSig.sp_Days.Add(I + 1)
                    End If

                    SplitSig.hs_Days = New List(Of Integer)
                    If hs_Qt > 0 Then
                        SplitSig.hs_Days.Add(I + 1)
                    End If

                    Final_List.Add(SplitSig)
                Else
                    'Modify days in Fixed sig
                    SplitSig = Final_List(Qt_Index)
                    ' If the group has a quantity but today has none, the group's quantity is
                    ' adopted so the rewritten key below stays the same. If today has a quantity,
                    ' it is stored on the group and the day is added, which can fill a slot the
                    ' group had as -1.
                    If CSng(Qt(0)) > 0 And AM_Qt = -1 Then
                        AM_Qt = CSng(Qt(0))
                    ElseIf AM_Qt > 0 Then
                        SplitSig.AM_Qt = AM_Qt
                        SplitSig.AM_Days.Add(I + 1)
                    End If

                    If CSng(Qt(1)) > 0 And pM_Qt = -1 Then
                        pM_Qt = CSng(Qt(1))
                    ElseIf pM_Qt > 0 Then
                        SplitSig.pM_Qt = pM_Qt
                        SplitSig.pM_Days.Add(I + 1)
                    End If

                    If CSng(Qt(2)) > 0 And sp_Qt = -1 Then
                        sp_Qt = CSng(Qt(2))
                    ElseIf sp_Qt > 0 Then
                        SplitSig.sp_Qt = sp_Qt
                        SplitSig.sp_Days.Add(I + 1)
                    End If

                    If CSng(Qt(3)) > 0 And hs_Qt = -1 Then
                        hs_Qt = CSng(Qt(3))
                    ElseIf hs_Qt > 0 Then
                        SplitSig.hs_Qt = hs_Qt
                        SplitSig.hs_Days.Add(I + 1)
                    End If
                    ' Final_Split_SIG_Struc is a structure, so List indexing returns a copy; the
                    ' changed copy must be written back at the same index.
                    Final_List.RemoveAt(Qt_Index)
                    Final_List.Insert(Qt_Index, SplitSig)

                End If

                'QtKey should always be the same to find the sig a day fits
                Qt_Key = AM_Qt.ToString & ";" & pM_Qt.ToString & ";" & sp_Qt.ToString & ";" & hs_Qt.ToString
                If Qt_Index = -1 Then
                    QtyDays_List.Add(Qt_Key)
                Else
                    QtyDays_List.RemoveAt(Qt_Index)
                    QtyDays_List.Insert(Qt_Index, Qt_Key)
                End If

            Next
            'Recreate new Intake code
            intake = ""
            ' Each group is written in the same four-slot form: "0" for a slot with no days,
            ' otherwise "q^d1:d2", with the trailing ":" trimmed.
            For I = 0 To Final_List.Count - 1
                If Final_List(I).AM_Days.Count = 0 Then
                    intake = intake & "0"
                Else
                    intake = intake & Final_List(I).AM_Qt.ToString & "^"
                    For I2 = 0 To Final_List(I).AM_Days.Count - 1
                        intake = intake & Final_List(I).AM_Days(I2).ToString & ":"
                    Next
                End If
                intake = intake.TrimEnd(":") & ";"

                If Final_List(I).pM_Days.Count = 0 Then
                    intake = intake & "0"
                Else
                    intake = intake & Final_List(I).pM_Qt.ToString & "^"
                    For I2 = 0 To Final_List(I).pM_Days.Count - 1
                        intake = intake & Final_List(I).pM_Days(I2).ToString & ":"
                    Next
                End If
                intake = intake.TrimEnd(":") & ";"

                If Final_List(I).sp_Days.Count = 0 Then
                    intake = intake & "0"
                Else
                    intake = intake & Final_List(I).sp_Qt.ToString & "^"
                    For I2 = 0 To Final_List(I).sp_Days.Count - 1
                        intake = intake & Final_List(I).sp_Days(I2).ToString & ":"
                    Next
                End If
                intake = intake.TrimEnd(":") & ";"

                If Final_List(I).hs_Days.Count = 0 Then
                    intake = intake & "0"
                Else
                    intake = intake & Final_List(I).hs_Qt.ToString & "^"
                    For I2 = 0 To Final_List(I).hs_Days.Count - 1
                        intake = intake & Final_List(I).hs_Days(I2).ToString & ":"
                    Next
                End If
                intake = intake.TrimEnd(":") & "||"

            Next
            ' Removes the "||" left after the last group.
            intake = intake.TrimEnd("|").TrimEnd("|")
        End If
        Return intake
    End Function
    ''' <summary>
    ''' Returns "0" for an empty slot. It returns plain q when the number of distinct days equals
    ''' nb_Days and all quantities are equal. If the quantities are equal but the day count differs,
    ''' it returns "q^d1:d2" with the distinct days in first-seen order; if any quantity differs, it
    ''' returns "SPLIT_SIG". Example: days 1,3,3 with quantity 2 and nb_Days 3 give two distinct
    ''' days, so the result is "2^1:3".
    ''' </summary>
    Public Function Build_Intake_1(ByVal Day_List As List(Of Integer), ByVal Qty_List As List(Of Single), ByVal nb_Days As Integer) As String
        Dim IsSameQty As Boolean = True
        Dim TempString As String = ""
        Dim Final_Days As New List(Of Integer)

        If Day_List.Count = 0 Then
            Return "0"
        Else
            ' Comparing neighbours is enough: any difference anywhere in the list shows up between
            ' some adjacent pair.
            For I = 0 To Qty_List.Count - 2
                If Not Qty_List(I) = Qty_List(I + 1) Then
                    IsSameQty = False
                End If
            Next
            ' Removes duplicate day numbers, keeping the first occurrence, so repeated entries for
            ' the same day are not counted twice.
            For I = 0 To Day_List.Count - 1
                Dim Duplicate As Boolean = False
                For I_Find = 0 To Final_Days.Count - 1
                    If Day_List(I) = Final_Days(I_Find) Then
                        Duplicate = True
                    End If
                Next
                If Not Duplicate Then
                    Final_Days.Add(Day_List(I))
                End If

            Next
            If Final_Days.Count = nb_Days And IsSameQty Then
                Return CStr(Qty_List(0))
            Else
                If IsSameQty Then
                    TempString = Qty_List(0).ToString & "^"
                    For I = 0 To Final_Days.Count - 1
                        TempString = TempString & Final_Days(I).ToString & ":"
                    Next
                    TempString = TempString.TrimEnd(":")
                    Return TempString
                Else
                    'need to specify qty for each day specified
                    Return "SPLIT_SIG"
                End If

            End If

        End If


    End Function


    ''' <summary>
    ''' Base64-decodes the text and decrypts it with AES using the fixed key, ECB mode and PKCS7
    ''' padding. It returns False with empty output for blank input. On any exception it returns
    ''' False and puts the error text into sPlainText.
    ''' </summary>
    Public Shared Function MM_Cloud_Decrypt(ByVal sEncryptedText As String, ByRef sPlainText As String) As Boolean
        MM_Cloud_Decrypt = False
        Try
            Dim key() As Byte = System.Text.UTF8Encoding.UTF8.GetBytes("YOUR_16_BYTE_KEY")
            Dim IV() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes("YOUR_16_BYTE_IV_")
            sPlainText = ""
            ' Check Input 
            If String.IsNullOrWhiteSpace(sEncryptedText) Then Return MM_Cloud_Decrypt
            ' prepare the array 
            Dim DatIn = Convert.FromBase64String(sEncryptedText)
            ' A buffer the size of the ciphertext is enough, because PKCS7-padded plaintext is
            ' always shorter than its ciphertext.
            Dim bytesIn(0 To (DatIn.Length - 1)) As Byte
            'declare Encryption Method, choose padding, chaining and other for encryption 
            Dim aesAlg = New System.Security.Cryptography.AesManaged()
            ' Define the Encryption 
            aesAlg.Mode = Security.Cryptography.CipherMode.ECB
            aesAlg.Padding = Security.Cryptography.PaddingMode.PKCS7
            'Init the Algorithm 
            Dim decryptor As Security.Cryptography.ICryptoTransform = aesAlg.CreateDecryptor(key, IV)
            ' Prepare Decrypted String 
            Dim msDecrypt As New IO.MemoryStream(DatIn)
            Dim csDecrypt As New Security.Cryptography.CryptoStream(msDecrypt, decryptor, Security.Cryptography.CryptoStreamMode.Read)
            ' bytesRead limits the decoded text to the bytes actually produced, so the unused end
            ' of the buffer is not included.
            Dim bytesRead As Integer = csDecrypt.Read(bytesIn, 0, bytesIn.Length)
            msDecrypt.Close()
            csDecrypt.Close()
            'decrypt Text From Array 
            sPlainText = System.Text.UTF8Encoding.UTF8.GetString(bytesIn, 0, bytesRead)
            Return True
        Catch ex As Exception
            MM_Cloud_Decrypt = False
            sPlainText = "Error with Decryption: " & ex.Message & Environment.NewLine & "Details: " & ex.ToString
        End Try
    End Function


#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose call so later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The class holds no resources to release; Dispose only marks the instance as disposed.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared here, but SuppressFinalize keeps the standard disposable
        ' pattern for derived classes.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
