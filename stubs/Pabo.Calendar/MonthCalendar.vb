' Stand-in for the outside control Pabo.Calendar.MonthCalendar (an owner-drawable month calendar
' that NuGet does not serve). Only the members the suite's forms use, drawn on plain Windows Forms:
' one month grid with a header (month name, previous/next arrows, month menu), weekday names,
' an optional footer, the DayRender event that lets a form draw each day cell itself and the
' DayClick event for a clicked day inside MinDate..MaxDate.
Imports System.ComponentModel
Imports System.Globalization

Namespace Pabo.Calendar

    Public Enum mcDayFormat
        Abbreviated
        DDD
        FirstLetter
        [Short]
        SingleChar
    End Enum

    Public Delegate Sub DayClickEventHandler(ByVal sender As Object, ByVal e As DayClickEventArgs)
    Public Delegate Sub DayRenderEventHandler(ByVal sender As Object, ByVal e As DayRenderEventArgs)

    Public Class DayClickEventArgs
        Inherits EventArgs
        Private ReadOnly m_Date As Date
        Public Sub New(ByVal dt As Date)
            m_Date = dt
        End Sub
        Public ReadOnly Property [Date] As Date
            Get
                Return m_Date
            End Get
        End Property
    End Class

    ''' <summary>One day cell to draw: Graphics is moved and clipped to the cell.</summary>
    Public Class DayRenderEventArgs
        Inherits EventArgs
        Private ReadOnly m_Date As Date
        Private ReadOnly m_Graphics As Graphics
        Private ReadOnly m_Width, m_Height As Integer
        Public Property OwnerDraw As Boolean
        Public Sub New(ByVal g As Graphics, ByVal dt As Date, ByVal w As Integer, ByVal h As Integer)
            m_Graphics = g : m_Date = dt : m_Width = w : m_Height = h
        End Sub
        Public ReadOnly Property [Date] As Date
            Get
                Return m_Date
            End Get
        End Property
        Public ReadOnly Property Graphics As Graphics
            Get
                Return m_Graphics
            End Get
        End Property
        Public ReadOnly Property Width As Integer
            Get
                Return m_Width
            End Get
        End Property
        Public ReadOnly Property Height As Integer
            Get
                Return m_Height
            End Get
        End Property
    End Class

    ''' <summary>Base of the style sub-objects: any change redraws the calendar.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public MustInherit Class CalendarPart
        Private ReadOnly m_Owner As Control
        Protected Sub New(ByVal owner As Control)
            m_Owner = owner
        End Sub
        Protected Sub Changed()
            If m_Owner IsNot Nothing Then m_Owner.Invalidate()
        End Sub
    End Class

    Public Class ActiveMonth
        Inherits CalendarPart
        Private m_Month As Integer = Today.Month
        Private m_Year As Integer = Today.Year
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
        End Sub
        Public Property Month As Integer
            Get
                Return m_Month
            End Get
            Set(ByVal value As Integer)
                If value < 1 Or value > 12 Then Throw New ArgumentOutOfRangeException("Month")
                m_Month = value : Changed()
            End Set
        End Property
        Public Property Year As Integer
            Get
                Return m_Year
            End Get
            Set(ByVal value As Integer)
                If value < 1 Or value > 9998 Then Throw New ArgumentOutOfRangeException("Year")
                m_Year = value : Changed()
            End Set
        End Property
        Friend ReadOnly Property First As Date
            Get
                Return New Date(m_Year, m_Month, 1)
            End Get
        End Property
    End Class

    Public Class HeaderProperties
        Inherits CalendarPart
        Private m_Font As Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        Private m_TextColor As Color = Color.White
        Private m_MonthContextMenu As Boolean = True
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
        End Sub
        Public Property Font As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value : Changed()
            End Set
        End Property
        Public Property TextColor As Color
            Get
                Return m_TextColor
            End Get
            Set(ByVal value As Color)
                m_TextColor = value : Changed()
            End Set
        End Property
        ''' <summary>A right click on the month name offers the twelve months.</summary>
        Public Property MonthContextMenu As Boolean
            Get
                Return m_MonthContextMenu
            End Get
            Set(ByVal value As Boolean)
                m_MonthContextMenu = value
            End Set
        End Property
    End Class

    Public Class FooterProperties
        Inherits CalendarPart
        Private m_Font As Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
        Private m_ShowToday As Boolean = True
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
        End Sub
        Public Property Font As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value : Changed()
            End Set
        End Property
        Public Property ShowToday As Boolean
            Get
                Return m_ShowToday
            End Get
            Set(ByVal value As Boolean)
                m_ShowToday = value : Changed()
            End Set
        End Property
    End Class

    Public Class MonthPadding
        Inherits CalendarPart
        Private m_Horizontal, m_Vertical As Integer
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
        End Sub
        Public Property Horizontal As Integer
            Get
                Return m_Horizontal
            End Get
            Set(ByVal value As Integer)
                m_Horizontal = value : Changed()
            End Set
        End Property
        Public Property Vertical As Integer
            Get
                Return m_Vertical
            End Get
            Set(ByVal value As Integer)
                m_Vertical = value : Changed()
            End Set
        End Property
    End Class

    Public Class MonthProperties
        Inherits CalendarPart
        Private m_BackgroundImage As Image
        Private m_DateFont As Font = New Font("Microsoft Sans Serif", 8.25!)
        Private m_TextFont As Font = New Font("Microsoft Sans Serif", 8.25!)
        Private ReadOnly m_Padding As MonthPadding
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
            m_Padding = New MonthPadding(owner)
        End Sub
        Public Property BackgroundImage As Image
            Get
                Return m_BackgroundImage
            End Get
            Set(ByVal value As Image)
                m_BackgroundImage = value : Changed()
            End Set
        End Property
        ''' <summary>Font of the day numbers.</summary>
        Public Property DateFont As Font
            Get
                Return m_DateFont
            End Get
            Set(ByVal value As Font)
                m_DateFont = value : Changed()
            End Set
        End Property
        ''' <summary>Font of the month grid's other text (the footer's today line).</summary>
        Public Property TextFont As Font
            Get
                Return m_TextFont
            End Get
            Set(ByVal value As Font)
                m_TextFont = value : Changed()
            End Set
        End Property
        ''' <summary>Space between the day cells.</summary>
        Public ReadOnly Property Padding As MonthPadding
            Get
                Return m_Padding
            End Get
        End Property
    End Class

    Public Class WeekdayProperties
        Inherits CalendarPart
        Private m_Font As Font = New Font("Microsoft Sans Serif", 8.25!)
        Private m_Format As mcDayFormat = mcDayFormat.DDD
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
        End Sub
        Public Property Font As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value : Changed()
            End Set
        End Property
        Public Property Format As mcDayFormat
            Get
                Return m_Format
            End Get
            Set(ByVal value As mcDayFormat)
                m_Format = value : Changed()
            End Set
        End Property
    End Class

    ''' <summary>Week numbers are not shown by this stand-in (no caller turns them on); the font is kept.</summary>
    Public Class WeeknumberProperties
        Inherits CalendarPart
        Private m_Font As Font = New Font("Microsoft Sans Serif", 8.25!)
        Friend Sub New(ByVal owner As Control)
            MyBase.New(owner)
        End Sub
        Public Property Font As Font
            Get
                Return m_Font
            End Get
            Set(ByVal value As Font)
                m_Font = value : Changed()
            End Set
        End Property
    End Class

    Public Class MonthCalendar
        Inherits Control

        Public Event DayClick As DayClickEventHandler
        Public Event DayRender As DayRenderEventHandler

        Private ReadOnly m_ActiveMonth As ActiveMonth
        Private ReadOnly m_Header As HeaderProperties
        Private ReadOnly m_Footer As FooterProperties
        Private ReadOnly m_Month As MonthProperties
        Private ReadOnly m_Weekdays As WeekdayProperties
        Private ReadOnly m_Weeknumbers As WeeknumberProperties
        Private m_Culture As CultureInfo = CultureInfo.CurrentCulture
        Private m_MinDate As Date = New Date(1900, 1, 1)
        Private m_MaxDate As Date = New Date(9998, 12, 31)
        Private m_ShowFooter As Boolean = True
        Private m_ShowToday As Boolean = True
        Private m_ShowTrailingDates As Boolean = True
        Private m_FocusDate As Date = Date.MinValue
        Private Shared ReadOnly HeaderBack As Color = Color.FromArgb(0, 84, 166)

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
            m_ActiveMonth = New ActiveMonth(Me)
            m_Header = New HeaderProperties(Me)
            m_Footer = New FooterProperties(Me)
            m_Month = New MonthProperties(Me)
            m_Weekdays = New WeekdayProperties(Me)
            m_Weeknumbers = New WeeknumberProperties(Me)
            Size = New Size(150, 142)
        End Sub

#Region "Properties"
        Public ReadOnly Property ActiveMonth As ActiveMonth
            Get
                Return m_ActiveMonth
            End Get
        End Property
        Public ReadOnly Property Header As HeaderProperties
            Get
                Return m_Header
            End Get
        End Property
        Public ReadOnly Property Footer As FooterProperties
            Get
                Return m_Footer
            End Get
        End Property
        Public ReadOnly Property Month As MonthProperties
            Get
                Return m_Month
            End Get
        End Property
        Public ReadOnly Property Weekdays As WeekdayProperties
            Get
                Return m_Weekdays
            End Get
        End Property
        Public ReadOnly Property Weeknumbers As WeeknumberProperties
            Get
                Return m_Weeknumbers
            End Get
        End Property
        ''' <summary>Month and weekday names and the first day of the week.</summary>
        Public Property Culture As CultureInfo
            Get
                Return m_Culture
            End Get
            Set(ByVal value As CultureInfo)
                m_Culture = If(value, CultureInfo.CurrentCulture) : Invalidate()
            End Set
        End Property
        ''' <summary>Images for days; kept for the forms that set it (all set Nothing).</summary>
        Public Property ImageList As ImageList
        ''' <summary>First day that can be clicked and the earliest month reached by the arrows.</summary>
        Public Property MinDate As Date
            Get
                Return m_MinDate
            End Get
            Set(ByVal value As Date)
                m_MinDate = value.Date : Invalidate()
            End Set
        End Property
        ''' <summary>Last day that can be clicked and the latest month reached by the arrows.</summary>
        Public Property MaxDate As Date
            Get
                Return m_MaxDate
            End Get
            Set(ByVal value As Date)
                m_MaxDate = value.Date : Invalidate()
            End Set
        End Property
        ''' <summary>Whether days of the neighbour months shown in the grid can be clicked.</summary>
        Public Property SelectTrailingDates As Boolean = True
        ''' <summary>Whether the last clicked day is framed while the calendar has the focus.</summary>
        Public Property ShowFocus As Boolean = True
        Public Property ShowFooter As Boolean
            Get
                Return m_ShowFooter
            End Get
            Set(ByVal value As Boolean)
                m_ShowFooter = value : Invalidate()
            End Set
        End Property
        ''' <summary>Frames today's date in the grid.</summary>
        Public Property ShowToday As Boolean
            Get
                Return m_ShowToday
            End Get
            Set(ByVal value As Boolean)
                m_ShowToday = value : Invalidate()
            End Set
        End Property
        ''' <summary>Whether the grid shows the days of the previous and next month.</summary>
        Public Property ShowTrailingDates As Boolean
            Get
                Return m_ShowTrailingDates
            End Get
            Set(ByVal value As Boolean)
                m_ShowTrailingDates = value : Invalidate()
            End Set
        End Property
#End Region

#Region "Layout"
        Private ReadOnly Property HeaderHeight As Integer
            Get
                Return m_Header.Font.Height + 6
            End Get
        End Property
        Private ReadOnly Property WeekdaysHeight As Integer
            Get
                Return m_Weekdays.Font.Height + 2
            End Get
        End Property
        Private ReadOnly Property FooterHeight As Integer
            Get
                Return If(m_ShowFooter, m_Footer.Font.Height + 4, 0)
            End Get
        End Property

        ''' <summary>The date in the grid's top-left cell.</summary>
        Private Function GridStart() As Date
            Dim First As Date = m_ActiveMonth.First
            Dim Back As Integer = (7 + First.DayOfWeek - m_Culture.DateTimeFormat.FirstDayOfWeek) Mod 7
            Return First.AddDays(-Back)
        End Function

        Private Function CellRect(ByVal Index As Integer) As Rectangle
            Dim Top As Integer = HeaderHeight + WeekdaysHeight
            Dim AreaH As Integer = ClientSize.Height - Top - FooterHeight
            Dim PadH As Integer = m_Month.Padding.Horizontal, PadV As Integer = m_Month.Padding.Vertical
            Dim W As Integer = Math.Max(1, (ClientSize.Width - PadH * 6) \ 7)
            Dim H As Integer = Math.Max(1, (AreaH - PadV * 5) \ 6)
            Return New Rectangle((Index Mod 7) * (W + PadH), Top + (Index \ 7) * (H + PadV), W, H)
        End Function

        Private Function DayName(ByVal Day As DayOfWeek) As String
            Dim Names = m_Culture.DateTimeFormat
            Select Case m_Weekdays.Format
                Case mcDayFormat.Short
                    Return Names.ShortestDayNames(Day)
                Case mcDayFormat.FirstLetter, mcDayFormat.SingleChar
                    Return Names.DayNames(Day).Substring(0, 1)
                Case mcDayFormat.DDD
                    Dim N As String = Names.DayNames(Day)
                    Return N.Substring(0, Math.Min(3, N.Length))
                Case Else
                    Return Names.AbbreviatedDayNames(Day)
            End Select
        End Function
#End Region

#Region "Drawing"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            If m_Month.BackgroundImage IsNot Nothing Then
                g.DrawImage(m_Month.BackgroundImage, New Rectangle(0, HeaderHeight, ClientSize.Width, ClientSize.Height - HeaderHeight))
            End If

            ' Header: arrows and "Month Year".
            Dim HeadH As Integer = HeaderHeight
            Using Back As New SolidBrush(HeaderBack), Fore As New SolidBrush(m_Header.TextColor), Sf As New StringFormat
                g.FillRectangle(Back, 0, 0, ClientSize.Width, HeadH)
                Sf.Alignment = StringAlignment.Center : Sf.LineAlignment = StringAlignment.Center
                Dim Title As String = m_ActiveMonth.First.ToString("MMMM yyyy", m_Culture)
                g.DrawString(Title, m_Header.Font, Fore, New RectangleF(HeadH, 0, ClientSize.Width - 2 * HeadH, HeadH), Sf)
                Dim Mid As Integer = HeadH \ 2, A As Integer = Math.Max(3, HeadH \ 4)
                If CanGo(-1) Then g.FillPolygon(Fore, {New Point(Mid - A \ 2, Mid), New Point(Mid + A \ 2, Mid - A), New Point(Mid + A \ 2, Mid + A)})
                Dim R As Integer = ClientSize.Width - Mid
                If CanGo(1) Then g.FillPolygon(Fore, {New Point(R + A \ 2, Mid), New Point(R - A \ 2, Mid - A), New Point(R - A \ 2, Mid + A)})
            End Using

            ' Weekday names, starting at the culture's first day of the week.
            Using Fore As New SolidBrush(ForeColor), Sf As New StringFormat(StringFormatFlags.NoWrap), LinePen As New Pen(Color.Gray)
                Sf.Alignment = StringAlignment.Center : Sf.LineAlignment = StringAlignment.Center
                For I As Integer = 0 To 6
                    Dim Cell As Rectangle = CellRect(I)
                    Dim Day As DayOfWeek = CType((m_Culture.DateTimeFormat.FirstDayOfWeek + I) Mod 7, DayOfWeek)
                    g.DrawString(DayName(Day), m_Weekdays.Font, Fore, New RectangleF(Cell.X, HeadH, Cell.Width, WeekdaysHeight), Sf)
                Next
                g.DrawLine(LinePen, 0, HeadH + WeekdaysHeight - 1, ClientSize.Width, HeadH + WeekdaysHeight - 1)
            End Using

            ' Day cells: the form draws the cell when its DayRender handler sets OwnerDraw.
            Dim Start As Date = GridStart()
            For I As Integer = 0 To 41
                Dim Day As Date = Start.AddDays(I)
                Dim InMonth As Boolean = Day.Month = m_ActiveMonth.Month And Day.Year = m_ActiveMonth.Year
                If Not InMonth And Not m_ShowTrailingDates Then Continue For
                Dim Cell As Rectangle = CellRect(I)
                Dim State As Drawing2D.GraphicsState = g.Save()
                g.SetClip(Cell)
                g.TranslateTransform(Cell.X, Cell.Y)
                Dim Args As New DayRenderEventArgs(g, Day, Cell.Width, Cell.Height)
                RaiseEvent DayRender(Me, Args)
                If Not Args.OwnerDraw Then DrawDay(g, Day, InMonth, Cell.Size)
                g.Restore(State)
                If m_ShowToday And Day = Today Then
                    g.DrawRectangle(Pens.Firebrick, Cell.X, Cell.Y, Cell.Width - 1, Cell.Height - 1)
                End If
                If ShowFocus And Focused And Day = m_FocusDate Then
                    ControlPaint.DrawFocusRectangle(g, Cell)
                End If
            Next

            If m_ShowFooter Then
                Dim Top As Integer = ClientSize.Height - FooterHeight
                Using Fore As New SolidBrush(ForeColor), Sf As New StringFormat
                    Sf.LineAlignment = StringAlignment.Center
                    g.DrawLine(Pens.Gray, 0, Top, ClientSize.Width, Top)
                    If m_Footer.ShowToday Then
                        g.DrawString("Today: " & Today.ToString(m_Culture.DateTimeFormat.ShortDatePattern, m_Culture),
                                     m_Footer.Font, Fore, New RectangleF(2, Top, ClientSize.Width - 2, FooterHeight), Sf)
                    End If
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>The plain look of a day: its number at the right, gray outside the month or range.</summary>
        Private Sub DrawDay(ByVal g As Graphics, ByVal Day As Date, ByVal InMonth As Boolean, ByVal Cell As Size)
            Dim Usable As Boolean = Day >= m_MinDate And Day <= m_MaxDate
            Using Fore As New SolidBrush(If(InMonth And Usable And Enabled, ForeColor, Color.Gray)), Sf As New StringFormat
                Sf.Alignment = StringAlignment.Far : Sf.LineAlignment = StringAlignment.Near
                g.DrawString(Day.Day.ToString, m_Month.DateFont, Fore, New RectangleF(0, 0, Cell.Width, Cell.Height), Sf)
            End Using
        End Sub
#End Region

#Region "Mouse"
        ''' <summary>Whether the arrows may move Step months without leaving MinDate..MaxDate.</summary>
        Private Function CanGo(ByVal [Step] As Integer) As Boolean
            Dim Target As Date = m_ActiveMonth.First.AddMonths([Step])
            Return Target <= m_MaxDate And Target.AddMonths(1).AddDays(-1) >= m_MinDate
        End Function

        Private Sub GoMonth(ByVal Target As Date)
            m_ActiveMonth.Year = Target.Year
            m_ActiveMonth.Month = Target.Month
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim HeadH As Integer = HeaderHeight
            If e.Y < HeadH Then
                If e.Button = MouseButtons.Left And e.X < HeadH And CanGo(-1) Then
                    GoMonth(m_ActiveMonth.First.AddMonths(-1))
                ElseIf e.Button = MouseButtons.Left And e.X > ClientSize.Width - HeadH And CanGo(1) Then
                    GoMonth(m_ActiveMonth.First.AddMonths(1))
                ElseIf e.Button = MouseButtons.Right And m_Header.MonthContextMenu Then
                    ShowMonthMenu(e.Location)
                End If
                Return
            End If
            If e.Button <> MouseButtons.Left Then Return
            Dim Start As Date = GridStart()
            For I As Integer = 0 To 41
                If Not CellRect(I).Contains(e.Location) Then Continue For
                Dim Day As Date = Start.AddDays(I)
                Dim InMonth As Boolean = Day.Month = m_ActiveMonth.Month And Day.Year = m_ActiveMonth.Year
                If Not InMonth And Not (m_ShowTrailingDates And SelectTrailingDates) Then Return
                If Day < m_MinDate Or Day > m_MaxDate Then Return
                m_FocusDate = Day
                RaiseEvent DayClick(Me, New DayClickEventArgs(Day))
                Invalidate()
                Return
            Next
        End Sub

        Private Sub ShowMonthMenu(ByVal At As Point)
            Dim Menu As New ContextMenuStrip
            For M As Integer = 1 To 12
                Dim Target As New Date(m_ActiveMonth.Year, M, 1)
                Dim Item As New ToolStripMenuItem(m_Culture.DateTimeFormat.GetMonthName(M))
                Item.Enabled = Target <= m_MaxDate And Target.AddMonths(1).AddDays(-1) >= m_MinDate
                Item.Checked = M = m_ActiveMonth.Month
                AddHandler Item.Click, Sub() GoMonth(Target)
                Menu.Items.Add(Item)
            Next
            AddHandler Menu.Closed, Sub() Menu.BeginInvoke(New MethodInvoker(AddressOf Menu.Dispose))
            Menu.Show(Me, At)
        End Sub
#End Region

    End Class

End Namespace
