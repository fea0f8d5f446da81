' Builds Form1's pick-to-light matrix one page (Pass_No) at a time, in several layouts: universal
' entries from VFA_DATA, a one-label-per-day grid, two-days-per-label column and calendar grids,
' and a four-days-per-label column grid. The paging builders first work out the page count, show
' Next only before the last page and Prev only after the first, and clear the view. They then set
' group colours and captions before placing cells with Set_PTL_Matrix. Before the placing loop
' they switch to the wait cursor and call Common.DoEvents so the form can repaint. In the
' day-based builders, any Labels_28_Or_32 other than "28" means 32 labels and 8 rows.
Partial Module Main_Module


    ''' <summary>
    ''' Colours the four cells of group TP (1 to 4) with one colour and sets that group's caption
    ''' from TP_Text(TP - 1). For example, TP = 3 colours cells (3,1) to (3,4) and gives
    ''' GroupBox_SP_8 the caption TP_Text(2). A TP outside 1 to 4 colours nothing.
    ''' </summary>
    Public Sub Set_Matrix_View_Color_MOT(TP As Integer, Couleur As Color, Labels_28_Or_32 As String)
        Select Case TP
            Case 1
                Set_Color_And_Relocate(1, 1, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(1, 2, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(1, 3, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(1, 4, Labels_28_Or_32, Couleur)
                My.Forms.Form1.GroupBox_AM_8.Text = TP_Text(0)
            Case 2
                Set_Color_And_Relocate(2, 1, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(2, 2, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(2, 3, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(2, 4, Labels_28_Or_32, Couleur)
                My.Forms.Form1.GroupBox_PM_8.Text = TP_Text(1)
            Case 3
                Set_Color_And_Relocate(3, 1, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(3, 2, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(3, 3, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(3, 4, Labels_28_Or_32, Couleur)
                My.Forms.Form1.GroupBox_SP_8.Text = TP_Text(2)
            Case 4
                Set_Color_And_Relocate(4, 1, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(4, 2, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(4, 3, Labels_28_Or_32, Couleur)
                Set_Color_And_Relocate(4, 4, Labels_28_Or_32, Couleur)
                My.Forms.Form1.GroupBox_HS.Text = TP_Text(3)
        End Select
        ' This runs for every TP, including values no case matches, so the pattern position and
        ' size are re-applied for the chosen label count.
        Set_Pattern_Loc_And_Size(Labels_28_Or_32)
    End Sub

    ''' <summary>
    ''' Draws one page of universal data: VFA_DATA entries are taken four at a time, so page Pass_No
    ''' holds entries (Pass_No - 1) * 4 to (Pass_No - 1) * 4 + 3, and entry i goes to group i Mod 4
    ''' + 1.
    ''' </summary>
    Public Sub Build_Pick_To_Light_Matrix_Universal(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        ' VB's / is floating-point division, so Ceiling rounds partial pages up: 9 entries give 9
        ' / 4 = 2.25, hence 3 pages. With no entries the count is 0 and neither button is shown.
        Dim Num_Pages As Integer = CInt(Math.Ceiling(VFA_DATA.Count / 4))
        My.Forms.Form1.Next_Btn.Visible = False
        My.Forms.Form1.Prev_Btn.Visible = False
        If Num_Pages > 1 Then
            If Pass_No < Num_Pages Then
                My.Forms.Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                My.Forms.Form1.Prev_Btn.Visible = True
            End If
        End If
        Set_Pattern_Loc_And_Size(Labels_28_Or_32)
        ' The view is cleared so cells from the previous page do not remain; DoEvents then lets
        ' the form repaint the cleared view and show the wait cursor before the loop runs.
        Clear_Matrix_View(Labels_28_Or_32)
        My.Forms.Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()
        For Page_Index As Integer = (Pass_No - 1) * 4 To (Pass_No - 1) * 4 + 3
            ' The last page may be partial: with 9 entries, page 3 covers indexes 8 to 11, only
            ' index 8 exists, and the other three slots are skipped.
            If VFA_DATA.Count >= Page_Index + 1 Then
                ' The entry's four TP_Colors colour cells 1 to 4 of its group, in order.
                Set_Color_And_Relocate(Page_Index Mod 4 + 1, 1, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(0))
                Set_Color_And_Relocate(Page_Index Mod 4 + 1, 2, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(1))
                Set_Color_And_Relocate(Page_Index Mod 4 + 1, 3, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(2))
                Set_Color_And_Relocate(Page_Index Mod 4 + 1, 4, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(3))
                ' The same slot picks which group box gets the entry's Dates as caption and is
                ' made visible.
                Select Case Page_Index Mod 4
                    Case 0
                        My.Forms.Form1.GroupBox_AM_8.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_AM_8.Visible = True
                    Case 1
                        My.Forms.Form1.GroupBox_PM_8.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_PM_8.Visible = True
                    Case 2
                        My.Forms.Form1.GroupBox_SP_8.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_SP_8.Visible = True
                    Case 3
                        My.Forms.Form1.GroupBox_HS.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_HS.Visible = True
                End Select
                ' Each blister's Caseno is mapped through Universal_Jour_Col to a row (Jour) and a
                ' column inside the group, and the offset (Page_Index Mod 4) * 4 shifts it into
                ' the right group. For example, entry 6 lands in group 3 with its columns shifted
                ' by 8. Qty is passed along with the position.
                For Blister_Index As Integer = 0 To VFA_DATA(Page_Index).Blisters.Count - 1
                    Set_PTL_Matrix(Universal_Jour_Col(VFA_DATA(Page_Index).Blisters(Blister_Index).Caseno).Jour, Universal_Jour_Col(VFA_DATA(Page_Index).Blisters(Blister_Index).Caseno).Col + (Page_Index Mod 4) * 4, VFA_DATA(Page_Index).Blisters(Blister_Index).Qty)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws like the universal builder, but each entry chooses its own page and slot: it is drawn
    ''' only when its Pageno equals Pass_No, and its MOT_Time (1 to 4) picks the group.
    ''' </summary>
    Public Sub Build_Pick_To_Light_Matrix_Universal_Same_Loc(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        Dim Num_Pages As Integer = 1
        ' The page count is the largest Pageno in VFA_DATA, with a floor of 1, so an empty list or
        ' pages numbered 0 still count as one page.
        For Page_Index As Integer = 0 To VFA_DATA.Count - 1
            Num_Pages = Math.Max(Num_Pages, VFA_DATA(Page_Index).Pageno)
        Next
        My.Forms.Form1.Next_Btn.Visible = False
        My.Forms.Form1.Prev_Btn.Visible = False
        If Num_Pages > 1 Then
            If Pass_No < Num_Pages Then
                My.Forms.Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                My.Forms.Form1.Prev_Btn.Visible = True
            End If
        End If
        Set_Pattern_Loc_And_Size(Labels_28_Or_32)
        Clear_Matrix_View(Labels_28_Or_32)
        My.Forms.Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()
        ' Every entry is scanned on each call because the entries for a page need not be
        ' contiguous or ordered.
        For Page_Index As Integer = 0 To VFA_DATA.Count - 1
            If VFA_DATA(Page_Index).Pageno = Pass_No Then
                Dim Col As Integer
                ' MOT_Time 1 to 4 selects the group box; any other value shows no caption, while
                ' the colour and cell calls below still receive it.
                Select Case VFA_DATA(Page_Index).MOT_Time
                    Case 1
                        My.Forms.Form1.GroupBox_AM_8.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_AM_8.Visible = True
                    Case 2
                        My.Forms.Form1.GroupBox_PM_8.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_PM_8.Visible = True
                    Case 3
                        My.Forms.Form1.GroupBox_SP_8.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_SP_8.Visible = True
                    Case 4
                        My.Forms.Form1.GroupBox_HS.Text = VFA_DATA(Page_Index).Dates
                        My.Forms.Form1.GroupBox_HS.Visible = True
                End Select
                Set_Color_And_Relocate(VFA_DATA(Page_Index).MOT_Time, 1, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(0))
                Set_Color_And_Relocate(VFA_DATA(Page_Index).MOT_Time, 2, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(1))
                Set_Color_And_Relocate(VFA_DATA(Page_Index).MOT_Time, 3, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(2))
                Set_Color_And_Relocate(VFA_DATA(Page_Index).MOT_Time, 4, Labels_28_Or_32, VFA_DATA(Page_Index).TP_Colors(3))
                Col = 0
                For Blister_Index As Integer = 0 To VFA_DATA(Page_Index).Blisters.Count - 1
                    ' The column offset is (MOT_Time - 1) * 4: with MOT_Time 4 and a mapped column
                    ' of 1, the cell lands in column 13. If two entries share Pageno and MOT_Time,
                    ' the later one draws into the same group and its caption replaces the earlier
                    ' one.
                    Col = Universal_Jour_Col(VFA_DATA(Page_Index).Blisters(Blister_Index).Caseno).Col + (VFA_DATA(Page_Index).MOT_Time - 1) * 4
                    Set_PTL_Matrix(Universal_Jour_Col(VFA_DATA(Page_Index).Blisters(Blister_Index).Caseno).Jour, Col, VFA_DATA(Page_Index).Blisters(Blister_Index).Qty)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws one label per day for four time periods. A page holds up to Max_Labels days laid out
    ''' as weeks of 7 (28 labels) or 8 (32 labels) rows, and each week uses a block of four columns,
    ''' one per period.
    ''' </summary>
    Public Sub Build_Pick_To_Light_Matrix_Standard(Mode As String, Labels_28_Or_32 As String, Pass_No As Integer)
        Dim Num_Pages As Integer = 1
        ' Pass_Limits holds the first and last day of up to four pages. The drawing loop reads
        ' entry Pass_No - 1, so Pass_No must lie between 1 and the page count found here.
        Dim Pass_Limits(3) As Pass_Days
        Dim Max_Labels As Integer = 32
        If Labels_28_Or_32 = "28" Then
            Max_Labels = 28
        End If
        Pass_Limits(0).Min_Day = 0
        ' Each page holds Max_Labels days: with 32 labels and 70 days, pages cover 0 to 31, 32 to
        ' 63 and 64 to 69. With 28 labels and 100 days, the fourth page covers 84 to 99, since its
        ' end is fixed at 99. Special_Instructions() puts everything on one page. VB's Or
        ' evaluates both sides, so it is called even when the days already fit, and CInt fails if
        ' Num_Days.Text is not numeric.
        If CInt(My.Forms.Form1.Num_Days.Text) <= Max_Labels Or Special_Instructions() Then
            Pass_Limits(0).Max_Day = CInt(My.Forms.Form1.Num_Days.Text) - 1
        Else
            Num_Pages = Num_Pages + 1
            Pass_Limits(0).Max_Day = Max_Labels - 1
            Pass_Limits(1).Min_Day = Max_Labels
            If CInt(My.Forms.Form1.Num_Days.Text) <= Max_Labels * 2 Then
                Pass_Limits(1).Max_Day = CInt(My.Forms.Form1.Num_Days.Text) - 1
            Else
                Num_Pages = Num_Pages + 1
                Pass_Limits(1).Max_Day = Max_Labels * 2 - 1
                Pass_Limits(2).Min_Day = Max_Labels * 2
                If CInt(My.Forms.Form1.Num_Days.Text) <= Max_Labels * 3 Then
                    Pass_Limits(2).Max_Day = CInt(My.Forms.Form1.Num_Days.Text) - 1
                Else
                    Num_Pages = Num_Pages + 1
                    Pass_Limits(2).Max_Day = Max_Labels * 3 - 1
                    Pass_Limits(3).Min_Day = Max_Labels * 3
                    Pass_Limits(3).Max_Day = 99
                End If
            End If
        End If
        Clear_Matrix_View(Labels_28_Or_32)
        My.Forms.Form1.Next_Btn.Visible = False
        My.Forms.Form1.Prev_Btn.Visible = False
        If Num_Pages > 1 Then
            If Pass_No < Num_Pages Then
                My.Forms.Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                My.Forms.Form1.Prev_Btn.Visible = True
            End If
        End If
        ' Days_Text is module-level, so this choice of label table outlives the call.
        If Labels_28_Or_32 = "28" Then
            Days_Text = Days_Text_28_1
        Else
            Days_Text = Days_Text_32_1
        End If
        ' Each page takes four consecutive captions, indexes (Pass_No - 1) * 4 to (Pass_No - 1) *
        ' 4 + 3, one per group, with the period colours in AM, PM, SP, HS order.
        Set_Matrix_View_Color(Color_AM, Color_PM, Color_SP, Color_HS, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_Or_32)
        My.Forms.Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()
        For Day As Integer = Pass_Limits(Pass_No - 1).Min_Day To Pass_Limits(Pass_No - 1).Max_Day
            Dim Day_Index As Integer = Day
            ' Day_Index rebases the day to its page start: on page 2 with 32 labels, days 32 to 63
            ' become 0 to 31. Page starts are multiples of Max_Labels, and so of 7 or 8, so Day
            ' Mod 7 (or 8) below gives the same row as Day_Index would.
            If Pass_Limits(Pass_No - 1).Min_Day > 0 Then
                Day_Index = Day_Index Mod Pass_Limits(Pass_No - 1).Min_Day
            End If
            For TP_No As Integer = 0 To 3
                If Labels_28_Or_32 = "28" Then
                    ' VB applies \ before Mod, so the column is ((Day_Index \ 7) * 4) Mod 16 +
                    ' TP_No. For example, day 10 on a 28-label page is row 3, week 1, which gives
                    ' columns 4 to 7. Mod 16 wraps a fifth week back to columns 0 to 3, which can
                    ' happen only when Special_Instructions() put more than Max_Labels days on one
                    ' page.
                    Set_PTL_Matrix(Day Mod 7, (Day_Index \ 7) * 4 Mod 16 + TP_No, TP_No, Day)
                Else
                    Set_PTL_Matrix(Day Mod 8, (Day_Index \ 8) * 4 Mod 16 + TP_No, TP_No, Day)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Two-days-per-label column layout: pages hold Max_Labels * 2 days, each week is one column,
    ''' and weeks advance two columns at a time so a second period can use the neighbouring column.
    ''' </summary>
    Public Sub Build_PTL_Matrix_Compressed_2_1_COLUMN(Mode As String, Labels_28_or_32 As String, Pass_No As Integer)
        Dim Num_Pages As Integer = 1
        Dim Pass_Limits(3) As Pass_Days
        Dim Labels_Text() As String
        Dim Last_Day As Integer
        Dim Max_Labels As Integer = 32
        If Labels_28_or_32 = "28" Then
            Labels_Text = Days_Text_28_2
            Max_Labels = 28
        Else
            Labels_Text = Days_Text_32_2
        End If
        Pass_Limits(0).Min_Day = 0
        ' Only two pages are possible here. Up to 56 or 64 days fit on page 1; beyond that, page 2
        ' runs from day 56 or 64 to the fixed end 99. Last_Day is the end of the whole range, not
        ' of the current page.
        If CInt(My.Forms.Form1.Num_Days.Text) <= Max_Labels * 2 Or Special_Instructions() Then
            Pass_Limits(0).Max_Day = Pass_Limits(0).Min_Day + CInt(My.Forms.Form1.Num_Days.Text) - 1
            Last_Day = Pass_Limits(0).Max_Day
        Else
            Num_Pages = Num_Pages + 1
            Pass_Limits(0).Max_Day = Max_Labels * 2 - 1
            Pass_Limits(1).Min_Day = Max_Labels * 2
            Pass_Limits(1).Max_Day = 99
            Last_Day = Pass_Limits(1).Max_Day
        End If
        Clear_Matrix_View(Labels_28_or_32)
        My.Forms.Form1.Next_Btn.Visible = False
        My.Forms.Form1.Prev_Btn.Visible = False
        If Num_Pages > 1 Then
            If Pass_No < Num_Pages Then
                My.Forms.Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                My.Forms.Form1.Prev_Btn.Visible = True
            End If
        End If
        Dim Col As Integer = -2
        Dim TP_Count As Integer = 0
        ' The first matching pair of period codes wins, tested in the order AM+PM, AM+SP, AM+HS,
        ' PM+SP, PM+HS, SP+HS. The text is upper-cased, so matching ignores case. The pair's two
        ' colours alternate across the four groups, and if no pair matches, no colour or caption
        ' call is made.
        If My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("AM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("PM") Then
            Set_Matrix_View_Color(Color_AM, Color_PM, Color_AM, Color_PM, Labels_Text((Pass_No - 1) * 4 + 0), Labels_Text((Pass_No - 1) * 4 + 1), Labels_Text((Pass_No - 1) * 4 + 2), Labels_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("AM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("SP") Then
            Set_Matrix_View_Color(Color_AM, Color_SP, Color_AM, Color_SP, Labels_Text((Pass_No - 1) * 4 + 0), Labels_Text((Pass_No - 1) * 4 + 1), Labels_Text((Pass_No - 1) * 4 + 2), Labels_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("AM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("HS") Then
            Set_Matrix_View_Color(Color_AM, Color_HS, Color_AM, Color_HS, Labels_Text((Pass_No - 1) * 4 + 0), Labels_Text((Pass_No - 1) * 4 + 1), Labels_Text((Pass_No - 1) * 4 + 2), Labels_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("PM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("SP") Then
            Set_Matrix_View_Color(Color_PM, Color_SP, Color_PM, Color_SP, Labels_Text((Pass_No - 1) * 4 + 0), Labels_Text((Pass_No - 1) * 4 + 1), Labels_Text((Pass_No - 1) * 4 + 2), Labels_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("PM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("HS") Then
            Set_Matrix_View_Color(Color_PM, Color_HS, Color_PM, Color_HS, Labels_Text((Pass_No - 1) * 4 + 0), Labels_Text((Pass_No - 1) * 4 + 1), Labels_Text((Pass_No - 1) * 4 + 2), Labels_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("SP") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("HS") Then
            Set_Matrix_View_Color(Color_SP, Color_HS, Color_SP, Color_HS, Labels_Text((Pass_No - 1) * 4 + 0), Labels_Text((Pass_No - 1) * 4 + 1), Labels_Text((Pass_No - 1) * 4 + 2), Labels_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        End If
        Dim Single_TP As Boolean = False
        Dim Num_TP As Integer = 0
        ' Periods are counted over days 0 to Last_Day, the whole range rather than this page, so
        ' the starting column is the same on every page.
        For TP_No As Integer = 0 To 3
            If Pill_That_TP(TP_No, Pass_Limits(0).Min_Day, Last_Day) Then
                Num_TP = Num_TP + 1
            End If
        Next
        If Num_TP = 1 Then
            Single_TP = True
        End If
        For TP_No As Integer = 0 To 3
            If Pill_That_TP(TP_No, Pass_Limits(0).Min_Day, Last_Day) Then
                TP_Count = TP_Count + 1
                If Single_TP Then
                    ' And binds tighter than Or in VB, so this reads as (ends with PM and PM has
                    ' pills) or the same for SP or HS. A lone period named last in
                    ' Hist_Print_Detail starts at -1 and takes the odd columns; otherwise it
                    ' starts at -2 and takes the even ones.
                    If My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().EndsWith("PM") And Pill_That_TP(1, Pass_Limits(0).Min_Day, Last_Day) Or My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().EndsWith("SP") And Pill_That_TP(2, Pass_Limits(0).Min_Day, Last_Day) Or My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().EndsWith("HS") And Pill_That_TP(3, Pass_Limits(0).Min_Day, Last_Day) Then
                        Col = -1
                    Else
                        Col = -2
                    End If
                Else
                    Col = -1
                End If
                My.Forms.Form1.Cursor = Cursors.WaitCursor
                Common.DoEvents()
                ' Col is reset for each period, and page starts are multiples of 7 or 8, so the
                ' first day drawn opens a week. Starting from -2, week 0 is column 0 and week 1 is
                ' column 2; starting from -1, the columns are 1, 3 and so on. The row is Day Mod 7
                ' or Day Mod 8.
                Dim Week As Integer = -1
                For Day As Integer = Pass_Limits(Pass_No - 1).Min_Day To Pass_Limits(Pass_No - 1).Max_Day
                    If Labels_28_or_32 = "28" Then
                        If Day Mod 7 = 0 Then
                            Week = Week + 1
                            Col = Col + 2
                        End If
                        Set_PTL_Matrix(Day Mod 7, Col, TP_No, Day)
                    Else
                        If Day Mod 8 = 0 Then
                            Week = Week + 1
                            Col = Col + 2
                        End If
                        Set_PTL_Matrix(Day Mod 8, Col, TP_No, Day)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Two-days-per-label calendar layout: each row pairs two days left and right, a block of 2 *
    ''' Rows days fills four columns, and the next block starts four columns to the right. It uses
    ''' the same two-page split as the column layout.
    ''' </summary>
    Public Sub Build_PTL_Matrix_Compressed_2_1_CALENDAR(Mode As String, Labels_28_or_32 As String, Pass_No As Integer)
        Dim Num_Pages As Integer = 1
        Dim Pass_Limits(3) As Pass_Days
        Pass_Limits(0).Min_Day = 0
        Dim Last_Day As Integer
        Dim Max_Labels As Integer = 32
        Dim Rows As Integer = 8
        If Labels_28_or_32 = "28" Then
            Max_Labels = 28
            ' Unlike the column layout, the two-day label table is stored in the module-level
            ' Days_Text.
            Days_Text = Days_Text_28_2
            Rows = 7
        Else
            Days_Text = Days_Text_32_2
        End If
        If CInt(My.Forms.Form1.Num_Days.Text) <= Max_Labels * 2 Or Special_Instructions() Then
            Pass_Limits(0).Max_Day = Pass_Limits(0).Min_Day + CInt(My.Forms.Form1.Num_Days.Text) - 1
            Last_Day = Pass_Limits(0).Max_Day
        Else
            Num_Pages = Num_Pages + 1
            Pass_Limits(0).Max_Day = Max_Labels * 2 - 1
            Pass_Limits(1).Min_Day = Max_Labels * 2
            Pass_Limits(1).Max_Day = 99
            Last_Day = 99
        End If
        My.Forms.Form1.Next_Btn.Visible = False
        My.Forms.Form1.Prev_Btn.Visible = False
        If Num_Pages > 1 Then
            If Pass_No < Num_Pages Then
                My.Forms.Form1.Next_Btn.Visible = True
            End If
            If Pass_No > 1 Then
                My.Forms.Form1.Prev_Btn.Visible = True
            End If
        End If
        Dim Col As Integer = 2
        Dim TP_Count As Integer = 0
        Dim Row As Integer = 0
        Clear_Matrix_View(Labels_28_or_32)
        If My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("AM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("PM") Then
            Set_Matrix_View_Color(Color_AM, Color_PM, Color_AM, Color_PM, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("AM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("SP") Then
            Set_Matrix_View_Color(Color_AM, Color_SP, Color_AM, Color_SP, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("AM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("HS") Then
            Set_Matrix_View_Color(Color_AM, Color_HS, Color_AM, Color_HS, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("PM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("SP") Then
            Set_Matrix_View_Color(Color_PM, Color_SP, Color_PM, Color_SP, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("PM") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("HS") Then
            Set_Matrix_View_Color(Color_PM, Color_HS, Color_PM, Color_HS, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("SP") And My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().Contains("HS") Then
            Set_Matrix_View_Color(Color_SP, Color_HS, Color_SP, Color_HS, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        End If
        Dim Single_TP As Boolean = False
        Dim Num_TP As Integer = 0
        For TP_No As Integer = 0 To 3
            If Pill_That_TP(TP_No, Pass_Limits(0).Min_Day, Last_Day) Then
                Num_TP = Num_TP + 1
            End If
        Next
        If Num_TP = 1 Then
            Single_TP = True
        End If
        For TP_No As Integer = 0 To 3
            If Pill_That_TP(TP_No, Pass_Limits(0).Min_Day, Last_Day) Then
                TP_Count = TP_Count + 1
                ' Row starts at -1 so the first even day moves it to row 0, and Col starts at 2 or
                ' 3 so that the first even day's step of -2 lands in column 0 or 1.
                Row = -1
                If Single_TP Then
                    If My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().EndsWith("PM") And Pill_That_TP(1, Pass_Limits(0).Min_Day, Last_Day) Or My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().EndsWith("SP") And Pill_That_TP(2, Pass_Limits(0).Min_Day, Last_Day) Or My.Forms.Form1.Hist_Print_Detail.Text.ToUpper().EndsWith("HS") And Pill_That_TP(3, Pass_Limits(0).Min_Day, Last_Day) Then
                        Col = 3
                    Else
                        Col = 2
                    End If
                ElseIf TP_Count = 1 Then
                    Col = 2
                Else
                    Col = 3
                End If
                My.Forms.Form1.Cursor = Cursors.WaitCursor
                Common.DoEvents()
                For Day As Integer = Pass_Limits(Pass_No - 1).Min_Day To Pass_Limits(Pass_No - 1).Max_Day
                    ' A new block begins every 2 * Rows days, except at multiples of Max_Labels *
                    ' 2. Those are page starts, where Col and Row still hold their initial values.
                    ' With 28 labels, day 14 moves Col from 2 to 6 and resets Row to -1. Both
                    ' tests use the same condition, so the shift and the row reset always happen
                    ' together.
                    If Day Mod (Rows * 2) = 0 And Day Mod (Max_Labels * 2) > 0 Then
                        Col = Col + 4
                    End If
                    If Day Mod (Rows * 2) = 0 And Day Mod (Max_Labels * 2) > 0 Then
                        Row = -1
                    End If
                    ' Even days step left and down one row; odd days step right on the same row.
                    ' Tracing from Col 2, Row -1 gives (row 0, col 0) for day 0, (0, 2) for day 1,
                    ' (1, 0) for day 2, (6, 2) for day 13, (0, 4) for day 14 and (0, 6) for day
                    ' 15.
                    If Day Mod 2 = 0 Then
                        Col = Col - 2
                        Row = Row + 1
                    Else
                        Col = Col + 2
                    End If
                    Set_PTL_Matrix(Row, Col, TP_No, Day)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Four-days-per-label layout for one period. The first period, in AM, PM, SP, HS order, that
    ''' has pills anywhere in days 0 to 99 colours all four groups; if none has, TP_No stays 0 and
    ''' no colours or captions are set. The view and the Next and Prev buttons are left as they are.
    ''' </summary>
    Public Sub Build_PTL_Matrix_Compressed_4_1_Column(Labels_28_or_32 As String, Pass_No As Integer)
        Dim TP_No As Integer
        Dim Start_Day As Integer = 0
        Start_Day = 0
        If Labels_28_or_32 = "28" Then
            Days_Text = Days_Text_28_4
        Else
            Days_Text = Days_Text_32_4
        End If
        If Pill_That_TP(0, 0, 99) Then
            TP_No = 0
            Set_Matrix_View_Color(Color_AM, Color_AM, Color_AM, Color_AM, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf Pill_That_TP(1, Start_Day, 99) Then
            TP_No = 1
            Set_Matrix_View_Color(Color_PM, Color_PM, Color_PM, Color_PM, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf Pill_That_TP(2, Start_Day, 99) Then
            TP_No = 2
            Set_Matrix_View_Color(Color_SP, Color_SP, Color_SP, Color_SP, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        ElseIf Pill_That_TP(3, Start_Day, 99) Then
            TP_No = 3
            Set_Matrix_View_Color(Color_HS, Color_HS, Color_HS, Color_HS, Days_Text((Pass_No - 1) * 4 + 0), Days_Text((Pass_No - 1) * 4 + 1), Days_Text((Pass_No - 1) * 4 + 2), Days_Text((Pass_No - 1) * 4 + 3), Labels_28_or_32)
        End If
        My.Forms.Form1.Cursor = Cursors.WaitCursor
        Common.DoEvents()
        ' All Num_Days days are drawn whatever Pass_No is; Pass_No only picks the captions. Each
        ' day goes to row Day Mod 7 (or 8) and column Day \ 7 (or \ 8), one column per week, so
        ' day 20 with 28 labels is row 6, column 2.
        For Day As Integer = Start_Day To Start_Day + CInt(My.Forms.Form1.Num_Days.Text) - 1
            If Labels_28_or_32 = "28" Then
                Set_PTL_Matrix(Day Mod 7, Day \ 7, TP_No, Day)
            Else
                Set_PTL_Matrix(Day Mod 8, Day \ 8, TP_No, Day)
            End If
        Next
    End Sub
End Module
