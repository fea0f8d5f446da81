' Converts a dispensing export of P, F, M and D records into an encrypted output file, rebuilding
' each medication's dated D dose lines into M lines whose intake code describes the doses per time
' slot. executeTranslate drives the work: it reads the file twice, parses F and M lines through
' Common, and files each D dose into the class-level DTQ lists by time slot and day number.
' Whenever an F line, an M line or the end of the file closes the current medication, it flushes
' DTQ through Build_Intake_Code. Build_Intake_Code calls Build_Intake_1 for each slot and, when
' one slot has mixed quantities, groups the days into separate SIG rows instead. DTQ, F_Line and
' HOA_Times are shared state, so Reset_Struc must run after every flush, and F_Line must be read
' before the D lines that use its FirstDay and NbDays.
Imports System.IO
Imports Zentaza.Common.Non_SQL

Public Class Liberty
    Implements IDisposable


    ''' <summary>
    ''' Doses gathered for the current M line; each slot's day list and quantity list are filled
    ''' together, so index k of one matches index k of the other.
    ''' </summary>
    Dim DTQ As Date_Time_Qty_Struc
    ''' <summary>
    ''' Default slot boundaries until the first M line is read; each M line replaces them with the
    ''' times found for its facility, patient and drug.
    ''' </summary>
    Dim HOA_Times As HOA_Times = Common.Find_Intake_Time_To_Use("", "", "", "", Config.Common, "", "", "")
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' Day numbers count from F_Line.FirstDay, with a dose on that date being day 1.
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
    End Structure

    ''' <summary>
    ''' One row of a split intake code: for each slot, the quantity shared by its days and the
    ''' 1-based days it applies to. As Build_Intake_Code fills it, AM is the morning slot, pM the
    ''' noon slot, sp the evening slot and hs the bedtime slot.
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
    ''' <summary>
    ''' Has_Doses and the D-line branch need these lists to exist, so this runs before the second
    ''' pass and again after each flush, which keeps doses from carrying over into the next
    ''' medication.
    ''' </summary>
    Sub Reset_Struc()
        DTQ.Morning_Day = New List(Of Integer)
        DTQ.Morning_Qty = New List(Of Single)
        DTQ.Noon_Day = New List(Of Integer)
        DTQ.Noon_Qty = New List(Of Single)
        DTQ.Evening_Day = New List(Of Integer)
        DTQ.Evening_Qty = New List(Of Single)
        DTQ.BedTime_Day = New List(Of Integer)
        DTQ.Bedtime_Qty = New List(Of Single)

    End Sub


    ''' <summary>
    ''' Only the day lists are counted, because the quantity lists grow in step with them.
    ''' </summary>
    Function Has_Doses(ByVal DTQ As Date_Time_Qty_Struc) As Boolean
        If DTQ.Morning_Day.Count > 0 Or DTQ.Noon_Day.Count > 0 Or DTQ.Evening_Day.Count > 0 Or DTQ.BedTime_Day.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the export record by record, keyed on the first non-blank character. P and F lines are
    ''' copied through encrypted. Each M line's D lines are collected into DTQ. Once the next F or M
    ''' line or the end of the file is reached, those doses are written as one or more encrypted
    ''' copies of the M line. Any exception on a line sets Valid to False and adds an error on its
    ''' lines to Ret_Struc_Zentaza, and the loop carries on with the next line.
    ''' </summary>
    Public Function executeTranslate(ByVal infile As String, _
                                  ByVal outputFile As String, ByVal Cfg As Config_Struc) As Return_Convert_Struc_V2

        Dim ln As String

        ' The output file is opened only after the input; if opening it fails, the input reader is
        ' closed before the error is rethrown.
        Dim Instream As StreamReader = New StreamReader(infile)
        Dim outStream As StreamWriter = Nothing
        Try
            outStream = New StreamWriter(outputFile, False)
        Catch
            Instream.Close()
            Throw
        End Try
        Dim M_Line As M_Line_Struc = Cmn_NonSQL.Reset_M_Line
        Dim F_SIG As String = ""
        Dim Return_Struc As Return_Convert_Struc_V2
        Dim fltr_doses As Boolean
        Dim P_Ln, F_Ln, M_Ln As String


        Return_Struc.Warnings = New List(Of Interface_Conversion_Message)
        Return_Struc.Valid = True
        Return_Struc.Field_List = New List(Of Interface_Fields)

        Reset_Struc()
        Dim D_Line() As String

        ' First pass: if any line begins with D, dose lines become the source of intake codes and
        ' non-PRN M lines are not written as read. With no D line, every M line is copied through
        ' unchanged. Errors are ignored here, and an empty file still reads once and fails
        ' harmlessly inside the Try.
        Dim do_Filter_DispenseTimes As Boolean = False
        Do
            Try
                ln = Instream.ReadLine
                If ln.Trim.Length > 0 Then
                    If ln.Trim.Substring(0, 1) = "D" Then
                        do_Filter_DispenseTimes = True
                        Exit Do
                    End If
                End If
            Catch ex As Exception

            End Try
        Loop Until Instream.EndOfStream
        ' Reopened so that the second pass starts from the first line.
        Instream.Close()
        Instream = New StreamReader(infile)

        Do 'Loop thru CSV file 
            Try
                ln = Instream.ReadLine
                If ln.Trim.Length > 0 Then
                    If ln.Trim.Substring(0, 1) = "P" Then
                        P_Ln = ln
                        outStream.WriteLine(Cmn_NonSQL.AES_Encrypt(ln))
                    ElseIf ln.Trim.Substring(0, 1) = "F" Then
                        ' Doses of the previous M line are written before this F line, because the
                        ' F line starts a new patient and replaces F_Line. Each '||' part becomes
                        ' its own copy of the M line, numbered from 1 in SIG_No.
                        If Has_Doses(DTQ) = True Then
                            Dim x() As String = Split(Build_Intake_Code(DTQ), "||")
                            For i = 0 To x.Length - 1
                                M_Line.RX_Intake_Code = x(i)
                                M_Line.SIG_No = i + 1
                                outStream.WriteLine(Cmn_NonSQL.AES_Encrypt(Cmn_NonSQL.Build_TextLine_From_M_Line(M_Line)))
                            Next
                        End If
                        outStream.WriteLine(Cmn_NonSQL.AES_Encrypt(ln))
                        ' Clearing M_Ln stops a later error from being reported against the
                        ' previous patient's M line.
                        F_Ln = ln : M_Ln = Nothing
                        F_Line = Common.Read_F_Line(ln, Cfg.Std.Monthly_Fill, Cfg.Std.NbDays_Default)
                        Set_Facility_Info(F_Line.Facility)
                        Load_Required_Config()
                        Reset_Struc()

                    ElseIf ln.Trim.Substring(0, 1) = "M" Then
                        'build D-line from previous struc.
                        If Has_Doses(DTQ) = True Then
                            Dim x() As String = Split(Build_Intake_Code(DTQ), "||")
                            For i = 0 To x.Length - 1
                                M_Line.RX_Intake_Code = x(i)
                                M_Line.SIG_No = i + 1
                                outStream.WriteLine(Cmn_NonSQL.AES_Encrypt(Cmn_NonSQL.Build_TextLine_From_M_Line(M_Line)))
                            Next
                        End If
                        M_Ln = ln
                        ' Parsing starts after the first character, so the M must be the line's
                        ' very first character, even though the test above trims the line.
                        M_Line = Common.Read_M_Line(ln.Substring(1, ln.Length - 1), False)

                        '1- Get Facility Standard/Template Config. 
                        '2- Get Facility Custom Config
                        '   (overload to be used if exist)
                        'pick up correct set of config options
                        'based on rx_no, rx_NDC or item name.
                        HOA_Times = Common.Find_Intake_Time_To_Use(F_Line.Facility, F_Line.FirstName, F_Line.LastName, F_Line.BirthDate, Cfg.Common, M_Line.Rx_NDCNo, M_Line.RX_Name, M_Line.Rx_No)


                        ' PRN lines keep their own intake code, since their D lines are skipped
                        ' below. Other M lines are written only when their doses are flushed, with
                        ' the rebuilt code.
                        If M_Line.RX_Intake_Code.ToUpper.StartsWith("PRN") Or Not do_Filter_DispenseTimes Then
                            outStream.WriteLine(Cmn_NonSQL.AES_Encrypt(Cmn_NonSQL.Build_TextLine_From_M_Line(M_Line)))
                        End If


                        ' The previous medication was already flushed above, so this M line's D
                        ' lines start from empty lists.
                        Reset_Struc()

                    ElseIf ln.Trim.Substring(0, 1) = "D" Then
                        ' D lines under a PRN medication are ignored.
                        If Not M_Line.RX_Intake_Code.ToUpper.StartsWith("PRN") Then
                            D_Line = Split(ln, ",")
                            ' Lines without exactly three comma fields are skipped silently. Field
                            ' 1 is the dispense time and field 2 the quantity; ParseExact throws
                            ' on any other time format, and the Catch reports that line.
                            If D_Line.Length = 3 Then
                                Dim Day_Dispense As DateTime = DateTime.ParseExact(D_Line(1), "yyyy-MM-dd HH:mm", Nothing)
                                ' Slots are half-open ranges from one boundary up to the next, and
                                ' anything from Bedtime_Time on, or before Morning_Time, is
                                ' bedtime. For example, with 08:00, 12:00, 17:00 and 21:00, a dose
                                ' at 06:30 is bedtime. The day number is the date difference from
                                ' FirstDay plus 1.
                                If Day_Dispense.TimeOfDay >= HOA_Times.Morning_Time.TimeOfDay And Day_Dispense.TimeOfDay < HOA_Times.Noon_Time.TimeOfDay Then
                                    '-----------AM Dispense
                                    DTQ.Morning_Day.Add(DateDiff(DateInterval.Day, F_Line.FirstDay.Date, Day_Dispense.Date) + 1)
                                    DTQ.Morning_Qty.Add(D_Line(2))
                                ElseIf Day_Dispense.TimeOfDay >= HOA_Times.Noon_Time.TimeOfDay And Day_Dispense.TimeOfDay < HOA_Times.Evening_Time.TimeOfDay Then
                                    '-----------Noon Dispense
                                    DTQ.Noon_Day.Add(DateDiff(DateInterval.Day, F_Line.FirstDay.Date, Day_Dispense.Date) + 1)
                                    DTQ.Noon_Qty.Add(D_Line(2))
                                ElseIf Day_Dispense.TimeOfDay >= HOA_Times.Evening_Time.TimeOfDay And Day_Dispense.TimeOfDay < HOA_Times.Bedtime_Time.TimeOfDay Then
                                    '-----------Evening Dispense
                                    DTQ.Evening_Day.Add(DateDiff(DateInterval.Day, F_Line.FirstDay.Date, Day_Dispense.Date) + 1)
                                    DTQ.Evening_Qty.Add(D_Line(2))
                                Else
                                    '-----------Bedtime Dispense
                                    DTQ.BedTime_Day.Add(DateDiff(DateInterval.Day, F_Line.FirstDay.Date, Day_Dispense.Date) + 1)
                                    DTQ.Bedtime_Qty.Add(D_Line(2))
                                End If
                            End If

                        End If
                    End If
                End If

            Catch ex As Exception
                Return_Struc.Valid = False
                ' The line at fault goes to the Error Report with the P, F and M lines it belongs to; a D
                ' line's dose was meant for the M line's intake code (its 8th field).
                Add_Zentaza_Warning(P_Ln, F_Ln, M_Ln, If(ln.Trim.StartsWith("D"), 7, -1), ln.Trim & " : " & ex.Message)
            End Try
        Loop Until Instream.EndOfStream

        ' After the last line, the final medication's doses are written; Finally closes both
        ' streams even if this throws.
        Try
            If Has_Doses(DTQ) = True Then
                Dim x() As String = Split(Build_Intake_Code(DTQ), "||")
                For i = 0 To x.Length - 1
                    M_Line.RX_Intake_Code = x(i)
                    M_Line.SIG_No = i + 1
                    outStream.WriteLine(Cmn_NonSQL.AES_Encrypt(Cmn_NonSQL.Build_TextLine_From_M_Line(M_Line)))
                Next
            End If
        Finally
            Try
                Instream.Close()
                Instream.Dispose()
                outStream.Flush()
                outStream.Close()
            Catch ex As Exception
                ' A failure while flushing or closing only marks the result invalid, and the
                ' structure is still returned.
                Return_Struc.Valid = False
            End Try
        End Try


        Return Return_Struc

    End Function
    ''' <summary>
    ''' Adds an error to Ret_Struc_Zentaza on the Zentaza-format lines P, F and M (Nothing: none),
    ''' their fields named by letter and position ("M8": the M line's 8th field).
    ''' </summary>
    Private Sub Add_Zentaza_Warning(P As String, F As String, M As String, M_Field As Integer, Message As String)
        ' Row splits a line after its record letter into comma fields and grows the shared
        ' field-name list for that record type to cover them, naming new entries by letter and
        ' 1-based position. For example, a 10-field M line against 8 names adds M9 and M10. The
        ' list only grows, so it fits the widest line reported. A Nothing line gives a Nothing
        ' row.
        Dim Row As Func(Of String, List(Of Interface_Fields), List(Of String)) =
            Function(Line, Fields)
                If Line Is Nothing Then Return Nothing
                Dim Values As List(Of String) = Line.Trim.Substring(1).Split(","c).ToList
                Do While Fields.Count < Values.Count
                    Fields.Add(New Interface_Fields With {.Field_Name = Line.Trim.Substring(0, 1) & (Fields.Count + 1)})
                Loop
                Return Values
            End Function
        ' P and F get field -1, so only the M field, if any, is marked.
        Ret_Struc_Zentaza.Warnings.Add(New Zentaza_Conversion_Message With {.P_Error_Row = Row(P, Ret_Struc_Zentaza.P_Line), .P_Error_Field = -1,
            .F_Error_Row = Row(F, Ret_Struc_Zentaza.F_Line), .F_Error_Field = -1, .M_Error_Row = Row(M, Ret_Struc_Zentaza.M_Line),
            .M_Error_Field = M_Field, .Message = Message, .Severity = 2})
    End Sub
    Function Build_Intake_Code(ByVal DTQ As Date_Time_Qty_Struc) As String
        Dim F_SIG As String = ""
        Dim Y_Split As New List(Of Final_Split_SIG_Struc)

        ' Slot codes are joined in the order morning, noon, evening, bedtime, for example
        ' '1;0;0.5^1:3:5;0', and NbDays is the period each slot is tested against.
        F_SIG = Build_Intake_1(DTQ.Morning_Day, DTQ.Morning_Qty, F_Line.NbDays) & ";"
        F_SIG = F_SIG & Build_Intake_1(DTQ.Noon_Day, DTQ.Noon_Qty, F_Line.NbDays) & ";"
        F_SIG = F_SIG & Build_Intake_1(DTQ.Evening_Day, DTQ.Evening_Qty, F_Line.NbDays) & ";"
        F_SIG = F_SIG & Build_Intake_1(DTQ.BedTime_Day, DTQ.Bedtime_Qty, F_Line.NbDays)

        ' If any slot needs splitting, all four slots are redone day by day. Each day joins the
        ' last existing row whose stored quantities agree slot by slot, where -1 (no dose) agrees
        ' with anything; otherwise it opens a new row. SIG_LineS and Y_Split hold the same row at
        ' the same index.
        If F_SIG.Contains("SPLIT_SIG") Then
            'Build 4 lists of quantities.
            'Parse the day in thru Qty Lists
            'build a list of single Lines for each day with rx
            'for each day see if there is an identical previous set of lines.

            Dim Cpr_Line As Single
            Dim Cpr_Line_Sp As Single
            Dim Tablets_per_Line As Single
            Dim Tablets_per_Line_Sp As Single
            Dim SIG_Line As String
            Dim SIG_LineS As New List(Of String)
            Dim mt As Integer
            Dim Pos As Integer = -1
            Dim M_Qty As Single
            Dim M_Days As Integer
            Dim np_Qty As Single
            Dim np_Days As Integer
            Dim nsp_Qty As Single
            Dim nsp_Days As Integer
            Dim sp_Qty As Single
            Dim sp_Days As Integer
            Dim s() As String

            ' Runs NbDays+1 days, from 0 to NbDays inclusive; i+1 is the 1-based day number
            ' stored.
            For i = 0 To F_Line.NbDays
                M_Qty = -1
                ' parse morning_qty list for doses.
                For j = 0 To DTQ.Morning_Day.Count - 1
                    If F_Line.FirstDay.AddDays(DTQ.Morning_Day(j) - 1) = F_Line.FirstDay.AddDays(i) Then
                        M_Qty = DTQ.Morning_Qty(j)
                    End If
                Next
                np_Qty = -1
                For j = 0 To DTQ.Noon_Day.Count - 1
                    If F_Line.FirstDay.AddDays(DTQ.Noon_Day(j) - 1) = F_Line.FirstDay.AddDays(i) Then
                        np_Qty = DTQ.Noon_Qty(j)
                    End If
                Next
                nsp_Qty = -1
                For j = 0 To DTQ.Evening_Day.Count - 1
                    If F_Line.FirstDay.AddDays(DTQ.Evening_Day(j) - 1) = F_Line.FirstDay.AddDays(i) Then
                        nsp_Qty = DTQ.Evening_Qty(j)
                    End If
                Next
                sp_Qty = -1
                For j = 0 To DTQ.BedTime_Day.Count - 1
                    If F_Line.FirstDay.AddDays(DTQ.BedTime_Day(j) - 1) = F_Line.FirstDay.AddDays(i) Then
                        sp_Qty = DTQ.Bedtime_Qty(j)
                    End If
                Next
                Pos = -1
                ' Pos ends at the last compatible row, not the first.
                For j = 0 To SIG_LineS.Count - 1
                    s = Split(SIG_LineS(j), ";")
                    If (s(0) = M_Qty Or s(0) = -1 Or M_Qty = -1) And _
                         (s(1) = np_Qty Or s(1) = -1 Or np_Qty = -1) And _
                         (s(2) = nsp_Qty Or s(2) = -1 Or nsp_Qty = -1) And _
                         (s(3) = sp_Qty Or s(3) = -1 Or sp_Qty = -1) Then
                        Pos = j
                    End If
                Next
                If Pos = -1 Then
                    Dim Y As New Final_Split_SIG_Struc
                    Y.AM_Qt = M_Qty
                    Y.pM_Qt = np_Qty
                    Y.sp_Qt = nsp_Qty
                    Y.hs_Qt = sp_Qty
                    Y.AM_Days = New List(Of Integer)
                    If M_Qty > 0 Then Y.AM_Days.Add(i + 1)
                    Y.pM_Days = New List(Of Integer)
                    If np_Qty > 0 Then Y.pM_Days.Add(i + 1)
                    Y.sp_Days = New List(Of Integer)
                    If nsp_Qty > 0 Then Y.sp_Days.Add(i + 1)
                    Y.hs_Days = New List(Of Integer)
                    If sp_Qty > 0 Then Y.hs_Days.Add(i + 1)
                    Y_Split.Add(Y)
                Else
                    ' For each slot, a stored positive quantity is copied into today's value when
                    ' today has none, so the row text keeps it. A dose today sets the row's
                    ' quantity and adds the day.
                    Dim Y As Final_Split_SIG_Struc = Y_Split(Pos)
                    If CSng(s(0)) > 0 And M_Qty = -1 Then
                        M_Qty = s(0)
                    ElseIf M_Qty > 0 Then
                        Y.AM_Qt = M_Qty
                        Y.AM_Days.Add(i + 1)
                    End If
                    If CSng(s(1)) > 0 And np_Qty = -1 Then
                        np_Qty = s(1)
                    ElseIf np_Qty > 0 Then
                        Y.pM_Qt = np_Qty
                        Y.pM_Days.Add(i + 1)
                    End If
                    If CSng(s(2)) > 0 And nsp_Qty = -1 Then
                        nsp_Qty = s(2)
                    ElseIf nsp_Qty > 0 Then
                        Y.sp_Qt = nsp_Qty
                        Y.sp_Days.Add(i + 1)
                    End If
                    If CSng(s(3)) > 0 And sp_Qty = -1 Then
                        sp_Qty = s(3)
                    ElseIf sp_Qty > 0 Then
                        Y.hs_Qt = sp_Qty
                        Y.hs_Days.Add(i + 1)
                    End If
                    ' Y is a copy of the structure, so the changed quantities must be written
                    ' back; the day lists are shared references and already hold the new day.
                    Y_Split.RemoveAt(Pos)
                    Y_Split.Insert(Pos, Y)
                End If

                ' Example: NbDays 2, with morning doses of 1 on day 1 and 2 on day 2. Day 1 opens
                ' row '1;-1;-1;-1'. Day 2 conflicts in the morning and opens '2;-1;-1;-1'. Day 3
                ' has no doses, matches both rows and joins the last, leaving it unchanged. The
                ' result is '1^1;0;0;0||2^2;0;0;0'.
                SIG_Line = M_Qty.ToString & ";" & np_Qty.ToString & ";" & nsp_Qty.ToString & ";" & sp_Qty.ToString
                If Pos = -1 Then
                    SIG_LineS.Add(SIG_Line)
                Else
                    SIG_LineS.RemoveAt(Pos)
                    SIG_LineS.Insert(Pos, SIG_Line)
                End If
            Next
            F_SIG = ""

            ' Each row becomes four slot codes in Build_Intake_1's form: '0' for a slot with no
            ' days, otherwise 'qty^d1:d2'.
            For j = 0 To Y_Split.Count - 1
                If Y_Split(j).AM_Days.Count = 0 Then
                    F_SIG = F_SIG & "0"
                Else
                    F_SIG = F_SIG & Y_Split(j).AM_Qt.ToString & "^"
                    For i = 0 To Y_Split(j).AM_Days.Count - 1
                        F_SIG = F_SIG & Y_Split(j).AM_Days(i).ToString & ":"
                    Next
                End If
                F_SIG = F_SIG.TrimEnd(":") & ";"

                If Y_Split(j).pM_Days.Count = 0 Then
                    F_SIG = F_SIG & "0"
                Else
                    F_SIG = F_SIG & Y_Split(j).pM_Qt.ToString & "^"
                    For i = 0 To Y_Split(j).pM_Days.Count - 1
                        F_SIG = F_SIG & Y_Split(j).pM_Days(i).ToString & ":"
                    Next
                End If
                F_SIG = F_SIG.TrimEnd(":") & ";"

                If Y_Split(j).sp_Days.Count = 0 Then
                    F_SIG = F_SIG & "0"
                Else
                    F_SIG = F_SIG & Y_Split(j).sp_Qt.ToString & "^"
                    For i = 0 To Y_Split(j).sp_Days.Count - 1
                        F_SIG = F_SIG & Y_Split(j).sp_Days(i).ToString & ":"
                    Next
                End If
                F_SIG = F_SIG.TrimEnd(":") & ";"

                If Y_Split(j).hs_Days.Count = 0 Then
                    F_SIG = F_SIG & "0"
                Else
                    F_SIG = F_SIG & Y_Split(j).hs_Qt.ToString & "^"
                    For i = 0 To Y_Split(j).hs_Days.Count - 1
                        F_SIG = F_SIG & Y_Split(j).hs_Days(i).ToString & ":"
                    Next
                End If
                F_SIG = F_SIG.TrimEnd(":") & "||"

            Next
            ' Removes the '||' left after the last row.
            F_SIG = F_SIG.TrimEnd("|").TrimEnd("|")
        End If
        Return F_SIG

    End Function
    ''' <summary>
    ''' Returns '0' for an empty slot, the bare quantity when one quantity covers exactly nb_Days
    ''' distinct days, 'qty^days' when one quantity covers fewer days, and 'SPLIT_SIG' when
    ''' quantities differ. For example, days 1, 3 and 5 at 0.5 with nb_Days 30 give '0.5^1:3:5'.
    ''' </summary>
    Function Build_Intake_1(ByVal Day_List As List(Of Integer), ByVal Qty_List As List(Of Single), ByVal nb_Days As Integer) As String

        Dim All_same_Split_Code As Boolean = True
        Dim F_SIG As String = ""
        Dim Unique_Days As New List(Of Integer)

        'eliminate dupes then use later in code
        If Day_List.Count = 0 Then
            Return "0"
        Else
            ' Comparing neighbours is enough to detect any difference in the list.
            For i = 0 To Qty_List.Count - 2
                If Not Qty_List(i) = Qty_List(i + 1) Then
                    All_same_Split_Code = False
                End If
            Next

            ' Duplicate days are dropped with first-seen order kept, so the days in the code
            ' follow the D line order.
            For i = 0 To Day_List.Count - 1
                Dim dupe As Boolean = False
                For j = 0 To Unique_Days.Count - 1
                    If Day_List(i) = Unique_Days(j) Then
                        dupe = True
                    End If
                Next
                If Not dupe Then Unique_Days.Add(Day_List(i))
            Next

            ' Every day is judged by the count of distinct days alone, for example 30 distinct
            ' days with nb_Days 30; the Single then converts to text implicitly.
            If Unique_Days.Count = nb_Days And All_same_Split_Code Then
                Return Qty_List(0)
            ElseIf All_same_Split_Code Then
                F_SIG = Qty_List(0).ToString & "^"
                For j = 0 To Unique_Days.Count - 1
                    F_SIG = F_SIG & Unique_Days(j).ToString & ":"
                Next
                F_SIG = F_SIG.TrimEnd(":")
                Return F_SIG
            Else
                Return "SPLIT_SIG"
            End If
        End If

    End Function


    ''' <summary>
    ''' Nothing is released here, since the streams are closed inside executeTranslate; this only
    ''' marks the object disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' SuppressFinalize tells the runtime that no finalizer work is needed after an explicit
        ' dispose.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
