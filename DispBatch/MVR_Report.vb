''' <summary>
''' Builds and prints a medication verification report from a batch data file that can come in three
''' record layouts. Fill_MVR_Struc_New reads the file and checks each line: two-segment lines and
''' five-segment QR lines go into MVR_List_New, with regular medications first and as-needed ones
''' after them. Any other layout falls back to Fill_MVR_Struc_Old, which parses delimited lines into
''' MVR_List_Old and reorders them with Sort_MVR. The CalcPage_MVR_New, CalcPage_MVR_QR and
''' CalcPage_MVR_Old routines lay out pages from whichever list was filled. They share module-wide
''' state (MVR_Print_Count, F_Line, M_Line, M_Line_List and the label page lists), so they must run
''' after the fill and with MVR_Print_Count at the first row to print. Pill and pack quantities for
''' the two newer layouts come from the history database through Get_MVR_Qty and Get_MVR_QR_Qty.
''' </summary>
Module MVR_Report
    ''' <summary>
    ''' Set by Fill_MVR_Struc_New to "NEW", "QR" or "OLD" from the field count of each decrypted
    ''' line, so the last non-empty line read decides the value, and with it which sort branch runs
    ''' and whether the old parser is called.
    ''' </summary>
    Public MVR_Type As String

    ''' <summary>
    ''' Reads the data file as plain text in two passes over the sorted lines. The first pass totals
    ''' packs per patient and the second builds one MVR_List_Old record per medication line with
    ''' that total attached. It then reorders the list by the configured medication sort.
    ''' </summary>
    Public Sub Fill_MVR_Struc_Old()
        Dim StartTime As DateTime = Now
        Dim s As String
        Dim Mvr As MVR_Struc_Old

        ' Holds every non-blank line of the file; sorting it later is what makes each patient's
        ' lines adjacent for the running totals.
        Dim Lines_found As New List(Of String)
        ' Entries of the form "LAST, FIRST###total", one per run of same-name lines, looked up
        ' again in the second pass.
        Dim Facility_Patient_Count As New List(Of String)
        Dim spl() As String

        MVR_List_Old.Clear()
        Lines_found.Clear()

        ' Reads the whole file before parsing so the lines can be sorted; blank or whitespace-only
        ' lines are dropped here and never reach either pass.
        Dim R As New IO.StreamReader(DataFile)
        Do
            s = r.ReadLine
            If s.Trim.Length > 0 Then Lines_found.Add(s)
        Loop While R.EndOfStream = False
        R.Close()
        R.Dispose()

        Dim Last_Name As String
        Dim Pack_Count As Integer

        ' to get the number of packs for each patient 
        ' Keep them sorted
        Lines_found.Sort()

        ' Assembly the list with all due reports
        Last_Name = ""
        ' First pass: a running total keyed on the name built from fields 2 and 3. When the name
        ' changes, the previous name and its total are flushed. Example: sorted lines for "DOE,
        ' JOHN" with packs 2 and 3, then "ROE, ANN" with 1, give "DOE, JOHN###5" and later "ROE,
        ' ANN###1".
        For I = 0 To Lines_found.Count - 1
            s = Lines_found(I)

            If s.Trim.Length > 0 Then
                spl = Split(s, "|")
                ' Lines with at most two pipe-separated fields are treated as using "###" as the
                ' separator instead.
                If spl.Length <= 2 Then spl = Split(s, "###")
                If spl.Length >= 7 Then

                    Mvr.Name = spl(2) & ", " & spl(3)
                    Mvr.NbPacks = spl(7)

                    If Mvr.Name <> Last_Name Then
                        ' The empty-name guard skips the flush for the very first record, when no
                        ' earlier patient exists.
                        If Last_Name <> "" Then Facility_Patient_Count.Add(Last_Name & "###" & Pack_Count.ToString)
                        Pack_Count = CInt(Mvr.NbPacks)
                        Last_Name = Mvr.Name
                    Else
                        ' Adds the pack count to the total for the current patient, because this
                        ' line repeats the previous name.
                        Pack_Count += Mvr.NbPacks
                    End If
                End If
            End If
        Next
        ' Flushes the last patient after the loop, since the name-change test only fires when a
        ' following name differs. On a file with no usable line this adds a "###0" entry with an
        ' empty name.
        Facility_Patient_Count.Add(Last_Name & "###" & Pack_Count.ToString)

        Last_Name = ""
        ' Second pass: builds one record per line that has at least 14 fields, taking identity,
        ' dates, location, drug, intake code, quantity and the raw F line from fixed positions.
        For I = 0 To Lines_found.Count - 1
            s = Lines_found(I)

            If s.Trim.Length > 0 Then
                spl = Split(s, "|")
                If spl.Length <= 2 Then spl = Split(s, "###")
                If spl.Length >= 14 Then
                    Mvr.Facility = spl(1)
                    Mvr.RxNo = spl(4)
                    Mvr.Name = spl(2) & ", " & spl(3)
                    Mvr.Start_Date = spl(5)
                    Mvr.Nbdays = spl(6)
                    ' Integrate Total number of packs
                    For Z = 0 To Facility_Patient_Count.Count - 1
                        If Facility_Patient_Count(Z).StartsWith(Mvr.Name) Then
                            Dim spl_pack() As String
                            spl_pack = Split(Facility_Patient_Count(Z), "###")
                            Mvr.NbPacks = spl_pack(1)
                        End If
                    Next
                    Last_Name = Mvr.Name
                    Mvr.Location = spl(8)
                    Mvr.MedName = spl(9)
                    Mvr.Intake_Code = spl(10)
                    Mvr.FileId = spl(11)
                    Mvr.Pill_Qty = spl(13)
                    Mvr.F_Line = spl(14)
                    ' NDC and hold date are optional trailing fields. When they are absent, NDC is
                    ' blank and the hold date takes the same fixed default that REturn_Date
                    ' receives for an unreadable value.
                    If spl.Length >= 16 Then
                        Mvr.NDC = spl(15)
                    Else
                        Mvr.NDC = ""
                    End If
                    If spl.Length >= 17 Then
                        Mvr.Hold_Date = Cmn_NonSQL.REturn_Date(spl(16), #1/1/2013#)
                    Else
                        Mvr.Hold_Date = #1/1/2013#
                    End If
                    ' Only an exact "N" in field 12 marks the line as outside the blister pack;
                    ' any other value, including blank, counts as included.
                    If spl(12) = "N" Then
                        Mvr.Included_in_Blister = False
                    Else
                        Mvr.Included_in_Blister = True
                    End If

                    MVR_List_Old.Add(Mvr)
                End If
            End If
        Next
        ' Seeds the shared F_Line with the first record's name (first name left blank) so header
        ' or metadata code that reads F_Line has a patient before any page is laid out.
        If MVR_List_Old.Count > 0 Then
            F_Line.LastName = MVR_List_Old(0).Name
            F_Line.FirstName = ""
        End If
        ' Reorders medications within each patient and fill group according to the configured sort
        ' key; see Sort_MVR for which rows may swap.
        Sort_MVR(Config.Rpt.MVR_Med_Sort)
        Facility_Patient_Count.Clear()
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub

    ''' <summary>
    ''' Exchange sort over MVR_List_Old. SortSeq 1 compares RxNo, 2 compares MedName without regard
    ''' to case, and 3 compares NDC; zero or less leaves the list untouched. Rows only trade places
    ''' when they share F_Line, Start_Date and Name, so the grouping from Fill_MVR_Struc_Old stays
    ''' in place and only the order inside each group changes.
    ''' </summary>
    Public Sub Sort_MVR(SortSeq As Integer)
        Dim StartTime As DateTime = Now
        If SortSeq > 0 Then
            Dim Switch As Boolean
            Dim M1, M2 As MVR_Struc_Old


            ' Each pair J < K is compared and swapped when out of order. After the full pass,
            ' position J holds the smallest key among its group members at J or later. Comparisons
            ' are plain string comparisons, so "10" sorts before "9".
            For J = 0 To MVR_List_Old.Count - 2
                For K = J + 1 To MVR_List_Old.Count - 1
                    Switch = False
                    Select Case SortSeq
                        Case 1  ' Rx No
                            If MVR_List_Old(J).RxNo > MVR_List_Old(K).RxNo Then Switch = True
                        Case 2  ' Drug Name
                            If MVR_List_Old(J).MedName.ToUpper > MVR_List_Old(K).MedName.ToUpper Then Switch = True
                        Case 3  ' NDC
                            If MVR_List_Old(J).NDC > MVR_List_Old(K).NDC Then Switch = True
                    End Select
                    ' Both sides of the And are evaluated (no short circuit). The group test keeps
                    ' a swap from moving a medication into another patient's or another fill's
                    ' block.
                    If Switch = True And MVR_List_Old(J).F_Line = MVR_List_Old(K).F_Line And MVR_List_Old(J).Start_Date = MVR_List_Old(K).Start_Date And MVR_List_Old(J).Name = MVR_List_Old(K).Name Then
                        M1 = MVR_List_Old(J)
                        M2 = MVR_List_Old(K)
                        ' Replaces both positions by RemoveAt and Insert at the same index, which
                        ' swaps the two elements without changing the list length or the other
                        ' positions.
                        MVR_List_Old.RemoveAt(J)
                        MVR_List_Old.Insert(J, M2)
                        MVR_List_Old.RemoveAt(K)
                        MVR_List_Old.Insert(K, M1)
                    End If
                Next
            Next
        End If
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub

    ''' <summary>
    ''' Loads MVR_List_New from the data file. Each line is decrypted first, then split on "|".
    ''' Three fields mean the newer layout and five mean the QR layout. Any other count sets
    ''' MVR_Type to "OLD", and the whole file is then re-read unencrypted by Fill_MVR_Struc_Old.
    ''' </summary>
    Public Sub Fill_MVR_Struc_New()
        Dim StartTime As DateTime = Now
        Dim Mvr As MVR_Struc_New
        Dim s As String

        MVR_List_New.Clear()


        ' Collects as-needed (PRN) medications separately so they can be sorted on their own and
        ' appended after all regular medications.
        Dim MVR_List_as_needed As New List(Of MVR_Struc_New)

        Dim R As New IO.StreamReader(DataFile)
        Do
            ' Each physical line is decrypted on its own before splitting, so the file holds one
            ' encrypted record per line.
            s = Cmn_NonSQL.AES_Decrypt(R.ReadLine)

            If s.Trim.Length > 0 Then
                Dim spl() As String
                spl = Split(s, "|")

                If spl.Length = 3 Then ' New Format
                    MVR_Type = "NEW"
                    ' Drops the first character of each segment before keeping it as the raw F
                    ' line or M line. These raw strings are re-parsed later by the CalcPage
                    ' routines, so they must stay in the form Read_F_Line and Read_M_Line accept.
                    Mvr.F_Line = spl(1).Substring(1, spl(1).Length - 1)
                    Mvr.M_Line = spl(2).Substring(1, spl(2).Length - 1)
                    ' Overwrites the module-wide F_Line and M_Line with the parsed patient and
                    ' medication data; name, facility, drug, Rx number and NDC are copied from
                    ' them into the record.
                    F_Line = Common.Read_F_Line(Mvr.F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                    M_Line = Read_M_Line(Mvr.M_Line, Config.Std.Force_Db_Desc)
                    Mvr.Name = F_Line.LastName & ", " & F_Line.FirstName
                    Mvr.Facility = F_Line.Facility
                    Mvr.MedName = M_Line.RX_Name
                    Mvr.RxNo = M_Line.Rx_No
                    Mvr.NDC = M_Line.Rx_NDCNo

                    ' The split between regular and as-needed lists uses only the "PRN" prefix of
                    ' the intake code, compared with case as it stands.
                    If M_Line.RX_Intake_Code.StartsWith("PRN") Then
                        MVR_List_as_needed.Add(Mvr)
                    Else
                        MVR_List_New.Add(Mvr)
                    End If


                ElseIf spl.Length = 5 Then ' QR Code Format
                    MVR_Type = "QR"
                    ' In the QR layout, field 1 is the pack Guid and field 2 the pack date range;
                    ' the F and M segments move to positions 3 and 4.
                    Mvr.F_Line = spl(3).Substring(1, spl(3).Length - 1)
                    Mvr.M_Line = spl(4).Substring(1, spl(4).Length - 1)
                    F_Line = Common.Read_F_Line(Mvr.F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                    M_Line = Read_M_Line(Mvr.M_Line, Config.Std.Force_Db_Desc)
                    Mvr.Name = F_Line.LastName & ", " & F_Line.FirstName
                    Mvr.Facility = F_Line.Facility
                    Mvr.MedName = M_Line.RX_Name
                    Mvr.RxNo = M_Line.Rx_No
                    Mvr.NDC = M_Line.Rx_NDCNo
                    Mvr.Guid = spl(1)
                    Mvr.Pack_Dates = spl(2)

                    ' Build start date
                    Dim Dates() As String
                    ' Start_Date is taken from the first half of a "start - end" range and stored
                    ' as yyyy-MM-dd, so string ordering in the later sort matches date ordering.
                    ' An unreadable start becomes the 2099 fallback and sorts last. If the range
                    ' does not split into exactly two parts, Start_Date is not assigned on this
                    ' line.
                    Dates = Split(Mvr.Pack_Dates, " - ")
                    If Dates.Length = 2 Then
                        Mvr.Start_Date = Format(Cmn_NonSQL.REturn_Date(Dates(0), #12/31/2099#), "yyyy-MM-dd")
                    End If
                    If M_Line.RX_Intake_Code.StartsWith("PRN") Then
                        MVR_List_as_needed.Add(Mvr)
                    Else
                        MVR_List_New.Add(Mvr)
                    End If
                Else
                    ' No parsing happens for this line. The type flag alone sends control to
                    ' Fill_MVR_Struc_Old after the read loop, unless a later line sets another
                    ' type.
                    MVR_Type = "OLD"
                    ' Process Old file format
                End If
            End If
        Loop While R.EndOfStream = False

        R.Close()
        R.Dispose()

        ' Re-sorts both lists by facility, patient name and raw F line, then by the configured
        ' medication key (0 none, 1 Rx number, 2 drug name, 3 NDC), and rebuilds MVR_List_New as
        ' the sorted regular list followed by the sorted as-needed list.
        If MVR_Type = "NEW" Then
            Dim TMp_List As New List(Of MVR_Struc_New)


            Select Case Config.Rpt.MVR_Med_Sort

                Case 0
                    ' OrderBy and ThenBy are stable, so rows that tie on every key keep their file
                    ' order.
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ToList
                Case 1
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.RxNo).ToList
                Case 2
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.MedName).ToList
                Case 3
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.NDC).ToList
            End Select

            ' The sorted copy is materialised by ToList before the source is cleared, so clearing
            ' MVR_List_New does not empty TMp_List.
            MVR_List_New.Clear()

            MVR_List_New.AddRange(TMp_List)
            TMp_List.Clear()


            Select Case Config.Rpt.MVR_Med_Sort

                Case 0
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ToList
                Case 1
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.RxNo).ToList
                Case 2
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.MedName).ToList
                Case 3
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.NDC).ToList
            End Select

            MVR_List_New.AddRange(TMp_List)
            TMp_List.Clear()

        ElseIf MVR_Type = "QR" Then

            Dim TMp_List As New List(Of MVR_Struc_New)


            Select Case Config.Rpt.MVR_Med_Sort

                Case 0
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.Start_Date).ThenBy(Function(m) m.F_Line).ToList
                Case 1
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.Start_Date).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.RxNo).ToList
                Case 2
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.Start_Date).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.MedName).ToList
                Case 3
                    TMp_List = MVR_List_New.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.Start_Date).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.NDC).ToList
            End Select

            MVR_List_New.Clear()
            MVR_List_New.AddRange(TMp_List)
            TMp_List.Clear()


            Select Case Config.Rpt.MVR_Med_Sort

                Case 0
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ToList
                Case 1
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.RxNo).ToList
                Case 2
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.MedName).ToList
                Case 3
                    TMp_List = MVR_List_as_needed.OrderBy(Function(m) m.Facility).ThenBy(Function(m) m.Name).ThenBy(Function(m) m.F_Line).ThenBy(Function(m) m.NDC).ToList
            End Select

            MVR_List_New.AddRange(TMp_List)
            TMp_List.Clear()


        Else
            ' Re-reads the same file unencrypted; MVR_List_New keeps whatever rows of the newer
            ' layouts were added before the fallback.
            Fill_MVR_Struc_Old()
        End If

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub

    ''' <summary>
    ''' Tells whether any line of the top ("TOP") or bottom (any other value) report template
    ''' contains the pack-expiry placeholder, matched without regard to case. It returns at the
    ''' first hit and returns False for an empty template.
    ''' </summary>
    Public Function Has_MetaData_Pack_Expiry_MVR(Section As String) As Boolean
        If Section = "TOP" Then
            For i = 0 To Config.Rpt.MVR_TOP.Count - 1
                If Config.Rpt.MVR_TOP(i).ToUpper.Contains("%PACK_EXPIRY%") = True Then Return True
            Next
        Else
            For i = 0 To Config.Rpt.MVR_BOT.Count - 1
                If Config.Rpt.MVR_BOT(i).ToUpper.Contains("%PACK_EXPIRY%") = True Then Return True
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Print-page handler for the two-segment layout. It lays out every page in one call, starting
    ''' from MVR_Print_Count, and records each page through Add_Report_Page and
    ''' Insert_Label_Cell_Info rather than relying on the print framework's page sequence. A page
    ''' ends when the body reaches the reserved footer zone, when the facility changes, or, with
    ''' patient splitting on, when the patient changes.
    ''' </summary>
    Public Sub CalcPage_MVR_New(ByVal sender As Object, ByRef ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim StartTime As DateTime = Now

        Dim sf As New System.Drawing.StringFormat
        Dim cur_y As Single

        Dim dest_rect As RectangleF
        Dim Extra_Top_Bot_Height As Single = 0

        ' Calc size of the body bottom if any
        printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.MVR_Bot_Font)

        ' Reserves space for the footer: one line height of the bottom font per footer template
        ' line, plus 100 when a bottom image is set. Example: 3 lines at height 15 with an image
        ' reserve 3 × 15 + 100 = 145.
        Extra_Top_Bot_Height = Config.Rpt.MVR_BOT.Count * ev.Graphics.MeasureString("1", printfont).Height
        If Config.Rpt.MVR_Bot_Image.Trim.Length > 0 Then
            Extra_Top_Bot_Height += 100
        End If

        ' Initialize Label placement data
        Label_Page_Definition.Clear()
        Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
        Label_Cell_Info_Indiv.Print_Info.Clear()
        Label_Cells_Infos.Clear()

        Label_Cell_Info_Indiv.Page = 1
        Label_Cell_Info_Indiv.Cell_No = 0

        Add_Report_Page()


        Dim Pat_Name As String
        Dim Last_Name As String
        Dim Facility As String
        Dim Last_Card As String
        Dim Last_Pack_Guid As String

        ' One iteration per output page. MVR_Print_Count is the shared cursor and advances once
        ' per printed medication row.
        While MVR_Print_Count < MVR_List_New.Count

            Pat_Name = ""
            Last_Name = ""
            Last_Card = ""
            Last_Pack_Guid = ""

            ' Parses the first row of the page so Load_Required_Config and the header work with
            ' that row's facility.
            F_Line = Common.Read_F_Line(MVR_List_New(MVR_Print_Count).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
            Load_Required_Config()

            Facility = F_Line.Facility

            ' When the Report focuses on 'Patient' and the "Pack Expiry" metadata is present
            ' We want to compute the Pack-Set across all HOlders that are part of the 
            ' Same Pack -- The Meta data will display the oceration information on all FilL_titles


            If Has_MetaData_Pack_Expiry_MVR("TOP") Then
                Establish_Custom_Set()

                Pat_Name = MVR_List_New(MVR_Print_Count).Name
                For T = MVR_Print_Count To MVR_List_New.Count - 1
                    F_Line = Common.Read_F_Line(MVR_List_New(T).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                    M_Line = Common.Read_M_Line(MVR_List_New(T).M_Line, Config.Std.Force_Db_Desc)

                    If Facility <> F_Line.Facility Then
                        Exit For
                    End If
                    ' When Splitting Facility... We cannot extend outside the current patient
                    If Pat_Name <> MVR_List_New(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True And Pat_Name <> "" Then
                        Exit For
                    End If
                    M_Line_List.Add(M_Line)
                Next
                Pat_Name = ""
            End If

            ' The header routine returns the y position where it finished; the body starts 20
            ' units below it.
            cur_y = Print_Header_MDC_MVR(ev, F_Line.Facility, "MVR") + 20

            dest_rect.Width = 25
            dest_rect.Height = 15
            dest_rect.X = 750

            Dim Nb_Packs As String()
            ' Body loop. MVR_Print_Count is incremented once per iteration, so inside the loop it
            ' always equals T. Checks that read MVR_Print_Count before the increment look at the
            ' current row, and checks after it look at the next row.
            For T = MVR_Print_Count To MVR_List_New.Count - 1
                F_Line = Common.Read_F_Line(MVR_List_New(T).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                M_Line = Common.Read_M_Line(MVR_List_New(T).M_Line, Config.Std.Force_Db_Desc)

                If Facility <> F_Line.Facility Then
                    M_Line_List.Clear()
                    Exit For
                End If
                ' When Splitting Facility... We cannot extend outside the current patient
                If Pat_Name <> MVR_List_New(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True And Pat_Name <> "" Then
                    M_Line_List.Clear()
                    Exit For
                End If
                ' Get_MVR_Qty returns "total|packs". Element 0 fills the pill column and element 1
                ' the "Nb Packs" header figure.
                Nb_Packs = Split(Get_MVR_Qty(F_Line.Guid, M_Line.Guid), "|")
                ' This code will compute the number of packs
                If Pat_Name <> MVR_List_New(T).Name Or Last_Pack_Guid <> F_Line.Guid Or M_Line.RX_Intake_Code.Trim.ToUpper.StartsWith("PRN") = True Then
                    cur_y += 15

                    Print_Information_Soft(ev, MVR_List_New(T).Name, ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "ID : " & F_Line.FileNo, ArialNarrow10Reg, 270, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Location : " & F_Line.Location, ArialNarrow10Reg, 420, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Nb Packs : " & Nb_Packs(1), ArialNarrow10Reg, 650, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    Pat_Name = MVR_List_New(T).Name
                    Last_Pack_Guid = F_Line.Guid

                    cur_y += 20
                    Print_Information_Soft(ev, Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "D"c, "RX_NO"), ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "D"c, "DRUG_NAME"), ArialNarrow10Bold, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Dates", ArialNarrow10Bold, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, " Nb Pills", ArialNarrow10Bold, 585, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    ' The underline is drawn at the same y as the column titles, so it appears
                    ' under them before cur_y moves on.
                    Print_Information_Soft(ev, "_________________________________________________________________________________________________________________ ", ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    cur_y += 20
                End If

                ' Manage_Intake_Code and Get_Last_Date work on slot 1 of the shared Rx arrays,
                ' which must hold this medication's intake code before the end date is computed
                ' for the date column.
                Rx_Intake_Code(1) = Manage_Intake_Code(1, F_Line, M_Line.RX_Intake_Code, M_Line.Rx_StartDate, M_Line.Rx_EndDate, M_Line.HoldUntil_Date, "N").Code
                Orig_Int_Code(1) = M_Line.RX_Intake_Code

                Dim last_date As Date = Get_Last_Date(1, F_Line.FirstDay, F_Line.NbDays)

                Print_Information_Soft(ev, Reformat_According_to_Caps(MVR_List_New(T).RxNo, Config.Std.Grid_Hdr_Caps), ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                printfont = ArialNarrow10Reg
                ' Wraps the drug name to a width of 290. Only the first two wrapped lines are ever
                ' printed; the second goes on its own row below.
                Dim Mydrug() As String = Split_Lines(Reformat_According_to_Caps(MVR_List_New(T).MedName, Config.Std.Grid_Hdr_Caps), 290, ev, Nothing, Nothing)
                If Mydrug.Length >= 1 Then Print_Information_Soft(ev, Mydrug(0), ArialNarrow10Reg, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                If M_Line.RX_Intake_Code.Trim.ToUpper.StartsWith("PRN") Then
                    Print_Information_Soft(ev, "As Needed", ArialNarrow10Reg, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                Else
                    Print_Information_Soft(ev, Format(F_Line.FirstDay, "yyyy-MMM-dd") & " to " & Format(last_date, "yyyy-MMM-dd"), ArialNarrow10Reg, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Print_Information_Soft(ev, Nb_Packs(0), ArialNarrow10Reg, 585, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                ' An empty pill figure is flagged with the warning icon and a note that the
                ' medication is not in the blister pack.
                If Nb_Packs(0) = "" Then
                    Print_Boxed_Image_Soft(ev, Warning, 650, cur_y, 15, 15, "")
                    Print_Information_Soft(ev, "Not in Zentaza Blister Pack !", ArialNarrow8Reg, 670, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                End If

                MVR_Print_Count += 1
                cur_y += 20

                If Mydrug.Length > 1 Then
                    Print_Information_Soft(ev, Mydrug(1), ArialNarrow10Reg, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    cur_y += 20
                End If

                ' Page-break tests run only while rows remain. Example with zero offset and
                ' margins and 145 reserved: the body stops once cur_y reaches 1000 - 145 = 855.
                If MVR_Print_Count <= MVR_List_New.Count - 1 Then
                    If cur_y >= 1000 - Extra_Top_Bot_Height - Config.Std.Rpt_Offset_Down - Margin_Bottom - Margin_Top Then
                        Exit For
                    End If
                    If Facility <> F_Line.Facility Then
                        M_Line_List.Clear()
                        Exit For
                    End If
                    ' When Splitting Facility... We cannot extend outside the current patient
                    If Pat_Name <> MVR_List_New(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True Then
                        M_Line_List.Clear()
                        Exit For
                    End If
                End If
            Next

            ' Pushes the footer down to a fixed position above the page bottom, or keeps it right
            ' after the body if the body ran lower. With the same example the footer starts at
            ' 1075 - 145 = 930 at the earliest.
            cur_y = Math.Max(cur_y, 1075 - Margin_Bottom - Margin_Top - Config.Std.Rpt_Offset_Down - Extra_Top_Bot_Height)

            ' Print Bottom Image
            Dim iw As System.Drawing.Image = Nothing
            If Config.Rpt.MVR_Bot_Image.Trim.Length > 0 Then
                ' The image is looked up by name. If it is not found, nothing is drawn and cur_y
                ' does not move, even though 100 units were reserved for it.
                iw = Common.Get_DB_Image(Config.Rpt.MVR_Bot_Image)
                If iw IsNot Nothing Then
                    iw.Tag = Config.Rpt.MVR_Bot_Image
                    ' Print image and then the text
                    cur_y += 10
                    Print_Boxed_Image_Soft(ev, iw, 10, cur_y, 850 - Margin_Left - Margin_Right - 10, 90, "")
                    ' The image is disposed right after drawing because it is loaded anew for
                    ' every page.
                    iw.Dispose()
                    cur_y += 90
                End If

            End If


            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Near
            printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.MVR_Bot_Font)

            For I = 0 To Config.Rpt.MVR_BOT.Count - 1
                ' Each footer line goes through metadata substitution, so placeholders such as
                ' pack expiry are filled per page from the current shared state.
                ltp = Replace_Meta_Data(Config.Rpt.MVR_BOT(I))
                Print_Information_Soft(ev, ltp, printfont, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                cur_y += ev.Graphics.MeasureString("1", printfont).Height
            Next

            ' Records this page's label cell data before the next page begins.
            Insert_Label_Cell_Info()


            ' When the cursor has passed the last row, the loop ends. Otherwise a new report page
            ' is added and the label page number follows the page count.
            If MVR_Print_Count > MVR_List_New.Count - 1 Then
                Exit While
            Else
                Add_Report_Page()
                Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count
            End If
        End While

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub

    ''' <summary>
    ''' Print-page handler for the QR layout. Its paging rules match CalcPage_MVR_New, but rows are
    ''' grouped by pack Guid, each header shows the pack date range instead of a per-row date
    ''' column, and the pill figure comes from Get_MVR_QR_Qty for the row's own pack.
    ''' </summary>
    Public Sub CalcPage_MVR_QR(ByVal sender As Object, ByRef ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim StartTime As DateTime = Now

        Dim sf As New System.Drawing.StringFormat
        Dim cur_y As Single

        Dim dest_rect As RectangleF
        Dim Extra_Top_Bot_Height As Single = 0

        ' Calc size of the body bottom if any
        printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.MVR_Bot_Font)

        Extra_Top_Bot_Height = Config.Rpt.MVR_BOT.Count * ev.Graphics.MeasureString("1", printfont).Height
        If Config.Rpt.MVR_Bot_Image.Trim.Length > 0 Then
            Extra_Top_Bot_Height += 100
        End If

        ' Initialize Label placement data
        Label_Page_Definition.Clear()
        Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
        Label_Cell_Info_Indiv.Print_Info.Clear()
        Label_Cells_Infos.Clear()

        Label_Cell_Info_Indiv.Page = 1
        Label_Cell_Info_Indiv.Cell_No = 0

        Add_Report_Page()


        Dim Pat_Name As String
        Dim Last_Name As String
        Dim Facility As String
        Dim Last_Card As String
        Dim Last_Pack_Guid As String

        While MVR_Print_Count < MVR_List_New.Count

            Pat_Name = ""
            Last_Name = ""
            Last_Card = ""
            Last_Pack_Guid = ""

            F_Line = Common.Read_F_Line(MVR_List_New(MVR_Print_Count).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
            Load_Required_Config()

            Facility = F_Line.Facility

            ' Same pack-expiry pre-scan as in the newer layout: medications up to the facility
            ' boundary are collected into M_Line_List for the header metadata.
            If Has_MetaData_Pack_Expiry_MVR("TOP") Then
                Establish_Custom_Set()

                Pat_Name = MVR_List_New(MVR_Print_Count).Name
                For T = MVR_Print_Count To MVR_List_New.Count - 1
                    F_Line = Common.Read_F_Line(MVR_List_New(T).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                    M_Line = Common.Read_M_Line(MVR_List_New(T).M_Line, Config.Std.Force_Db_Desc)

                    If Facility <> F_Line.Facility Then
                        Exit For
                    End If
                    ' When Splitting Facility... We cannot extend outside the current patient
                    If Pat_Name <> MVR_List_New(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True And Pat_Name <> "" Then
                        Exit For
                    End If
                    M_Line_List.Add(M_Line)
                Next
                Pat_Name = ""
            End If

            cur_y = Print_Header_MDC_MVR(ev, F_Line.Facility, "MVR") + 20

            dest_rect.Width = 25
            dest_rect.Height = 15
            dest_rect.X = 750

            Dim Nb_Packs As String
            ' Body loop. MVR_Print_Count advances with T, so MVR_List_New(MVR_Print_Count) is the
            ' row being printed.
            For T = MVR_Print_Count To MVR_List_New.Count - 1
                F_Line = Common.Read_F_Line(MVR_List_New(T).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                M_Line = Common.Read_M_Line(MVR_List_New(T).M_Line, Config.Std.Force_Db_Desc)

                If Facility <> F_Line.Facility Then
                    M_Line_List.Clear()
                    Exit For
                End If
                ' When Splitting Facility... We cannot extend outside the current patient
                If Pat_Name <> MVR_List_New(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True And Pat_Name <> "" Then
                    M_Line_List.Clear()
                    Exit For
                End If
                ' Sums only the current pack's blister data for this medication, so the same drug
                ' appearing in several dated packs shows a separate figure for each pack.
                Nb_Packs = Get_MVR_QR_Qty(MVR_List_New(MVR_Print_Count).Guid, M_Line.Guid)
                ' This code will compute the number of packs
                If Pat_Name <> MVR_List_New(T).Name Or Last_Pack_Guid <> MVR_List_New(T).Guid Or M_Line.RX_Intake_Code.Trim.ToUpper.StartsWith("PRN") = True Then
                    cur_y += 15

                    Print_Information_Soft(ev, MVR_List_New(T).Name, ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "ID : " & F_Line.FileNo, ArialNarrow10Reg, 270, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    ' The location label is omitted when the location is blank, unlike the
                    ' two-segment layout which always prints it.
                    If F_Line.Location.Trim.Length > 0 Then
                        Print_Information_Soft(ev, "Location : " & F_Line.Location, ArialNarrow10Reg, 420, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    End If

                    ' Shows the raw "start - end" text from the QR line; it is not parsed again
                    ' here.
                    Print_Information_Soft(ev, "Packs Dates : " & MVR_List_New(MVR_Print_Count).Pack_Dates, ArialNarrow10Reg, 630, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    Pat_Name = MVR_List_New(T).Name
                    Last_Pack_Guid = MVR_List_New(T).Guid

                    cur_y += 20
                    Print_Information_Soft(ev, Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "D"c, "RX_NO"), ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "D"c, "DRUG_NAME"), ArialNarrow10Bold, 115, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, " Nb Pills", ArialNarrow10Bold, 585, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    Print_Information_Soft(ev, "_________________________________________________________________________________________________________________ ", ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    cur_y += 20
                End If

                Print_Information_Soft(ev, Reformat_According_to_Caps(MVR_List_New(T).RxNo, Config.Std.Grid_Hdr_Caps), ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)


                printfont = ArialNarrow10Reg
                Dim Mydrug() As String = Split_Lines(Reformat_According_to_Caps(MVR_List_New(T).MedName, Config.Std.Grid_Hdr_Caps), 290, ev, Nothing, Nothing)
                If Mydrug.Length >= 1 Then Print_Information_Soft(ev, Mydrug(0), ArialNarrow10Reg, 115, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                If M_Line.RX_Intake_Code.Trim.ToUpper.StartsWith("PRN") Then
                    Print_Information_Soft(ev, "As Needed", ArialNarrow10Reg, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                End If
                ' Prints the total as returned. A pack with no matching blister data yields "0"
                ' from Get_MVR_QR_Qty.
                Print_Information_Soft(ev, Nb_Packs, ArialNarrow10Reg, 585, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                If Nb_Packs = "" Then
                    Print_Boxed_Image_Soft(ev, Warning, 650, cur_y, 15, 15, "")
                    Print_Information_Soft(ev, "Not in Zentaza Blister Pack !", ArialNarrow8Reg, 670, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                End If

                MVR_Print_Count += 1
                cur_y += 20

                If Mydrug.Length > 1 Then
                    ' The second wrapped line of the drug name is printed at x 95, while the first
                    ' line starts at 115 in this layout.
                    Print_Information_Soft(ev, Mydrug(1), ArialNarrow10Reg, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    cur_y += 20
                End If

                ' Same break rules as the newer layout: page full, facility change, or patient
                ' change when splitting is on, all tested against the next row.
                If MVR_Print_Count <= MVR_List_New.Count - 1 Then
                    If cur_y >= 1000 - Extra_Top_Bot_Height - Config.Std.Rpt_Offset_Down - Margin_Bottom - Margin_Top Then
                        Exit For
                    End If
                    If Facility <> F_Line.Facility Then
                        M_Line_List.Clear()
                        Exit For
                    End If
                    ' When Splitting Facility... We cannot extend outside the current patient
                    If Pat_Name <> MVR_List_New(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True Then
                        M_Line_List.Clear()
                        Exit For
                    End If
                End If
            Next

            ' The footer takes a fixed minimum position, computed the same way as in the newer
            ' layout.
            cur_y = Math.Max(cur_y, 1075 - Margin_Bottom - Margin_Top - Config.Std.Rpt_Offset_Down - Extra_Top_Bot_Height)

            ' Print Bottom Image
            Dim iw As System.Drawing.Image = Nothing
            If Config.Rpt.MVR_Bot_Image.Trim.Length > 0 Then
                iw = Common.Get_DB_Image(Config.Rpt.MVR_Bot_Image)
                If iw IsNot Nothing Then
                    iw.Tag = Config.Rpt.MVR_Bot_Image
                    ' Print image and then the text
                    cur_y += 10
                    Print_Boxed_Image_Soft(ev, iw, 10, cur_y, 850 - Margin_Left - Margin_Right - 10, 90, "")
                    iw.Dispose()
                    cur_y += 90
                End If

            End If


            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Near
            printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.MVR_Bot_Font)

            For I = 0 To Config.Rpt.MVR_BOT.Count - 1
                ltp = Replace_Meta_Data(Config.Rpt.MVR_BOT(I))
                Print_Information_Soft(ev, ltp, printfont, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                cur_y += ev.Graphics.MeasureString("1", printfont).Height
            Next

            ' Stores the label cell data for the page just laid out.
            Insert_Label_Cell_Info()


            If MVR_Print_Count > MVR_List_New.Count - 1 Then
                Exit While
            Else
                Add_Report_Page()
                Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count
            End If
        End While

        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub

    ''' <summary>
    ''' Print-page handler for the old layout. It reads MVR_List_Old instead of database quantities,
    ''' works out dates and days per row, and gets the pill total from Get_Total_Qty. Pages break on
    ''' page full, facility change or, with splitting on, patient change.
    ''' </summary>
    Public Sub CalcPage_MVR_Old(ByVal sender As Object, ByRef ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim StartTime As DateTime = Now

        Dim sf As New System.Drawing.StringFormat
        Dim cur_y As Single

        Dim dest_rect As RectangleF
        Dim Extra_Top_Bot_Height As Single = 0

        ' Calc size of the body bottom if any
        printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.MVR_Bot_Font)

        Extra_Top_Bot_Height = Config.Rpt.MVR_BOT.Count * ev.Graphics.MeasureString("1", printfont).Height
        If Config.Rpt.MVR_Bot_Image.Trim.Length > 0 Then
            Extra_Top_Bot_Height += 100
        End If

        ' Initialize Label placement data
        Label_Page_Definition.Clear()
        Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
        Label_Cell_Info_Indiv.Print_Info.Clear()
        Label_Cells_Infos.Clear()

        Label_Cell_Info_Indiv.Page = 1
        Label_Cell_Info_Indiv.Cell_No = 0

        Add_Report_Page()


        Dim Pat_Name As String
        Dim Last_Name As String
        Dim Facility As String
        Dim Last_Card As String

        ' One iteration per page. The facility is taken from the first row of the page and fixes
        ' the page header.
        While MVR_Print_Count < MVR_List_Old.Count

            Facility = MVR_List_Old(MVR_Print_Count).Facility
            Pat_Name = ""
            Last_Name = ""
            Last_Card = ""

            cur_y = Print_Header_MDC_MVR(ev, MVR_List_Old(MVR_Print_Count).Facility, "MVR") + 20

            dest_rect.Width = 25
            dest_rect.Height = 15
            dest_rect.X = 750

            For T = MVR_Print_Count To MVR_List_Old.Count - 1
                F_Line = Common.Read_F_Line(MVR_List_Old(T).F_Line, Config.Std.Monthly_Fill, Config.Std.NbDays_Default)
                ' A patient heading (name, ID, location, pack total from the first pass of
                ' Fill_MVR_Struc_Old) is printed only when the name changes from the previous row
                ' on this page. Pat_Name is reset for each page, so every page starts with a
                ' heading.
                If Pat_Name <> MVR_List_Old(T).Name Then
                    cur_y += 15

                    Print_Information_Soft(ev, MVR_List_Old(T).Name, ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "ID : " & MVR_List_Old(T).FileId, ArialNarrow10Reg, 270, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Location : " & MVR_List_Old(T).Location, ArialNarrow10Reg, 420, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Nb Packs : " & MVR_List_Old(T).NbPacks.ToString, ArialNarrow10Reg, 650, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    Pat_Name = MVR_List_Old(T).Name

                    cur_y += 20
                    Print_Information_Soft(ev, Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "D"c, "RX_NO"), ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, Cmn_NonSQL.Get_Title(Config.Std.Field_Titles, "D"c, "DRUG_NAME"), ArialNarrow10Bold, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Dates : ", ArialNarrow10Bold, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    Print_Information_Soft(ev, "Pills : ", ArialNarrow10Bold, 585, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    Print_Information_Soft(ev, "_________________________________________________________________________________________________________________ ", ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                    cur_y += 20
                End If

                Try
                    ' The row's start date feeds both the shared Rx_Start slot and F_Line. If the
                    ' conversion throws, both fall back to the current time.
                    Rx_Start(1) = Cmn_NonSQL.REturn_Date(MVR_List_Old(T).Start_Date, #12/31/2099#)
                    F_Line.FirstDay = Rx_Start(1)
                Catch ex As Exception
                    F_Line.FirstDay = Now
                    Rx_Start(1) = Now
                End Try

                Try
                    ' The end date adds F_Line.NbDays. That value comes from Read_F_Line on this
                    ' row, because NbDays is only replaced by the row's own days further down.
                    Rx_End(1) = Cmn_NonSQL.REturn_Date(MVR_List_Old(T).Start_Date, #12/31/2099#).AddDays(F_Line.NbDays)
                Catch ex As Exception
                    Rx_End(1) = #12/31/2099#
                End Try
                Rx_Intake_Code(1) = MVR_List_Old(T).Intake_Code
                Pill_qty(1) = CInt(MVR_List_Old(T).Pill_Qty)

                ' Sets NbDays before the intake code is evaluated. For PRN rows it is
                ' Label_print_days when the configured flag is on, otherwise the pill quantity
                ' when positive, otherwise the row's own days. Non-PRN rows always use their own
                ' days. Example: a PRN row with quantity 30 and the flag off gets NbDays 30.
                If Rx_Intake_Code(1).StartsWith("PRN") Then
                    If Config.Std.PRN_28_Days Then
                        F_Line.NbDays = Label_print_days
                    Else
                        If Pill_qty(1) > 0 Then
                            F_Line.NbDays = Pill_qty(1)
                        Else
                            F_Line.NbDays = CInt(MVR_List_Old(T).Nbdays)
                        End If
                    End If
                Else
                    F_Line.NbDays = CInt(MVR_List_Old(T).Nbdays)
                End If


                ' Get_Total_Qty reads the shared slot-1 arrays selected by Rx_Num = 1, so the
                ' intake code, dates and NbDays must all be in place before it runs.
                Rx_Intake_Code(1) = Manage_Intake_Code(1, F_Line, Rx_Intake_Code(1), Rx_Start(1), Rx_End(1), MVR_List_Old(T).Hold_Date, "N").Code
                Orig_Int_Code(1) = Rx_Intake_Code(1)
                Rx_Num = 1
                Get_Total_Qty()

                Dim Curr_Tot_Qty As String
                Try
                    ' Formats the total with at most one decimal, e.g. 2.5 prints as "2.5". A
                    ' value that cannot be formatted prints as "??".
                    Curr_Tot_Qty = Format(Val(Tot_Rx_Qty(1)), "#.#")
                Catch ex As Exception
                    Curr_Tot_Qty = "??"
                End Try

                ' The end of the date range uses the row's own days, not the PRN-adjusted NbDays.
                Dim last_date As Date = Get_Last_Date(1, F_Line.FirstDay, CInt(MVR_List_Old(T).Nbdays))

                Print_Information_Soft(ev, MVR_List_Old(T).RxNo, ArialNarrow10Bold, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                printfont = ArialNarrow10Reg
                Dim Mydrug() As String = Split_Lines(MVR_List_Old(T).MedName, 290, ev, Nothing, Nothing)
                If Mydrug.Length >= 1 Then Print_Information_Soft(ev, Mydrug(0), ArialNarrow10Reg, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                If MVR_List_Old(T).Intake_Code.Trim.ToUpper.StartsWith("PRN") Then
                    Print_Information_Soft(ev, "As Needed", ArialNarrow10Reg, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                Else
                    Print_Information_Soft(ev, Format(F_Line.FirstDay, "yyyy-MMM-dd") & " to " & Format(last_date, "yyyy-MMM-dd"), ArialNarrow10Reg, 390, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                End If
                Print_Information_Soft(ev, Curr_Tot_Qty.ToString, ArialNarrow10Reg, 585, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)

                ' The warning comes from the blister flag parsed in Fill_MVR_Struc_Old, so it
                ' appears exactly for lines whose field 12 was "N".
                If MVR_List_Old(T).Included_in_Blister = False Then
                    Print_Boxed_Image_Soft(ev, Warning, 650, cur_y, 15, 15, "")
                    Print_Information_Soft(ev, "Not in Zentaza Blister Pack !", ArialNarrow8Reg, 670, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                End If

                MVR_Print_Count += 1
                cur_y += 20

                If Mydrug.Length > 1 Then
                    Print_Information_Soft(ev, Mydrug(1), ArialNarrow10Reg, 95, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                    cur_y += 20
                End If


                ' Break tests look at the row about to print: page full, a different facility, or
                ' a new patient when splitting is on.
                If MVR_Print_Count <= MVR_List_Old.Count - 1 Then
                    If cur_y >= 1000 - Extra_Top_Bot_Height - Config.Std.Rpt_Offset_Down - Margin_Bottom - Margin_Top Then
                        Exit For
                    End If
                    If Facility <> MVR_List_Old(MVR_Print_Count).Facility Then
                        Exit For
                    End If
                    ' When Splitting Facility... We cannot extend outside the current patient
                    If Pat_Name <> MVR_List_Old(MVR_Print_Count).Name And Config.Rpt.MVR_Split_PAtient = True Then
                        Exit For
                    End If
                End If
            Next

            ' Footer placement and content follow the same rules as the other two layouts.
            cur_y = Math.Max(cur_y, 1075 - Margin_Bottom - Margin_Top - Config.Std.Rpt_Offset_Down - Extra_Top_Bot_Height)


            ' Print Bottom Image
            Dim iw As System.Drawing.Image = Nothing
            If Config.Rpt.MVR_Bot_Image.Trim.Length > 0 Then
                iw = Common.Get_DB_Image(Config.Rpt.MVR_Bot_Image)
                If iw IsNot Nothing Then
                    iw.Tag = Config.Rpt.MVR_Bot_Image
                    ' Print image and then the text
                    cur_y += 10
                    Print_Boxed_Image_Soft(ev, iw, 10, cur_y, 850 - Margin_Left - Margin_Right - 10, 90, "")
                    iw.Dispose()
                    cur_y += 90
                End If

            End If


            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Near
            printfont = Cmn_NonSQL.Convert_Config_Font(Config.Rpt.MVR_Bot_Font)

            For I = 0 To Config.Rpt.MVR_BOT.Count - 1
                ltp = Replace_Meta_Data(Config.Rpt.MVR_BOT(I))
                Print_Information_Soft(ev, ltp, printfont, 10, cur_y, sf, Nothing, Nothing, "EN", -1, Nothing)
                cur_y += ev.Graphics.MeasureString("1", printfont).Height
            Next

            Insert_Label_Cell_Info()


            ' The loop ends after the last row; otherwise a new page is registered and numbered.
            If MVR_Print_Count > MVR_List_Old.Count - 1 Then
                Exit While
            Else
                Add_Report_Page()
                Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count
            End If
        End While
        Log_Debug(System.Reflection.MethodBase.GetCurrentMethod().Name, StartTime, "")
    End Sub
    ''' <summary>
    ''' Totals the pill quantity of one medication across all blister records tied to one print run
    ''' and counts the distinct packs involved, returning "total|packs". Each DATA value is a
    ''' "$"-separated list of "|"-separated segments, and the second field of each segment is
    ''' summed. Example: pack P1 with "a|2$b|1.5", pack P1 again with "c|3", and pack P2 with "d|1"
    ''' give "7.5|2". If the connection does not open, "0|0" is returned.
    ''' </summary>
    Public Function Get_MVR_Qty(Print_GUID As String, Med_Guid As String) As String
        Dim Cnt As New Common.SQL_Cls.SQL_Connectors(1)
        Dim LineS(), Fields() As String
        Dim Tot_Pack As Single = 0
        Dim Packs As Integer = 0
        Dim Last_Pack_Guid As String = ""

        If Common.OpenConnection2(Cnt.Conn, Common.History_DataBase, True, False) = True Then
            Cnt.Cmd = Cnt.Conn.CreateCommand
            Cnt.Cmd.CommandText = " SELECT DATA, T1.PACK_GUID"
            Cnt.Cmd.CommandText &= " FROM VFA_PAGES T1 , VFA_BLISTER T2"
            Cnt.Cmd.CommandText &= " where T1.PACK_GUID = T2.PACK_GUID AND "
            Cnt.Cmd.CommandText &= " T1.PRINT_GUID = @PRINT_GUID AND "
            Cnt.Cmd.CommandText &= " T2.MED_GUID = @MED_GUID "
            ' Ordering by the second column (PACK_GUID) groups equal pack Guids, so counting
            ' changes between consecutive rows counts distinct packs.
            Cnt.Cmd.CommandText &= " ORDER BY 2"
            Cnt.Cmd.Parameters.AddWithValue("@PRINT_GUID", Print_GUID)
            Cnt.Cmd.Parameters.AddWithValue("@MED_GUID", Med_Guid)

            Cnt.Rdr = Cnt.Cmd.ExecuteReader
            Do While Cnt.Rdr.Read
                LineS = Split(Cnt.Rdr.Item(0), "$")
                For I = 0 To LineS.Length - 1
                    Fields = Split(LineS(I), "|")
                    ' Every segment must contain a numeric second field; CSng converts it using
                    ' the current culture.
                    Tot_Pack += CSng(Fields(1))
                Next

                ' Packs rises only when the pack Guid differs from the previous row's; the first
                ' row always counts because Last_Pack_Guid starts empty.
                If Cnt.Rdr.Item(1) <> Last_Pack_Guid Then
                    Packs += 1
                    Last_Pack_Guid = Cnt.Rdr.Item(1)
                End If
            Loop
            ' Reader and connection are closed only on the path where the connection opened; Cnt
            ' is disposed in both cases.
            Cnt.Rdr.Close()
            Cnt.Conn.Close()
        End If
        Cnt.Dispose()
        Return Tot_Pack.ToString & "|" & Packs.ToString
    End Function

    ''' <summary>
    ''' Same summation as Get_MVR_Qty, but limited to one pack and returning only the pill total as
    ''' text. It gives "0" when nothing matches or the connection does not open.
    ''' </summary>
    Public Function Get_MVR_QR_Qty(Pack_GUID As String, Med_Guid As String) As String
        Dim Cnt As New Common.SQL_Cls.SQL_Connectors(1)
        Dim LineS(), Fields() As String
        Dim Tot_Pack As Single = 0

        If Common.OpenConnection2(Cnt.Conn, Common.History_DataBase, True, False) = True Then
            Cnt.Cmd = Cnt.Conn.CreateCommand
            Cnt.Cmd.CommandText = " SELECT DATA, T1.PACK_GUID"
            Cnt.Cmd.CommandText &= " FROM VFA_PAGES T1 , VFA_BLISTER T2"
            Cnt.Cmd.CommandText &= " where T1.PACK_GUID = T2.PACK_GUID AND "
            Cnt.Cmd.CommandText &= " T1.PACK_GUID = @PACK_GUID AND "
            Cnt.Cmd.CommandText &= " T2.MED_GUID = @MED_GUID "
            ' The ordering has no effect on the sum here, since no per-pack count is kept.
            Cnt.Cmd.CommandText &= " ORDER BY 2"
            Cnt.Cmd.Parameters.AddWithValue("@PACK_GUID", Pack_GUID)
            Cnt.Cmd.Parameters.AddWithValue("@MED_GUID", Med_Guid)

            Cnt.Rdr = Cnt.Cmd.ExecuteReader
            Do While Cnt.Rdr.Read
                LineS = Split(Cnt.Rdr.Item(0), "$")
                For I = 0 To LineS.Length - 1
                    Fields = Split(LineS(I), "|")
                    Tot_Pack += CSng(Fields(1))
                Next
            Loop

            Cnt.Rdr.Close()
            Cnt.Conn.Close()
        End If
        Cnt.Dispose()
        Return Tot_Pack.ToString
    End Function
End Module
