' Stand-in for the outside control XComponent.SliderBar.MACTrackBar (a coloured track bar that
' NuGet does not serve). Only the members Pick_To_Light's Fan_Speed uses, on plain Windows Forms:
' a horizontal or vertical track with one tick per step, a tracker moved by mouse or keys, Value
' within Minimum..Maximum, and ValueChanged(sender, value) when the value changes.
Namespace XComponent.SliderBar

    Public Enum MACBorderStyle
        None
        ThreeDFlat
    End Enum

    Public Delegate Sub ValueChangedHandler(ByVal sender As Object, ByVal value As Decimal)

    Public Class MACTrackBar
        Inherits Control

        Public Event ValueChanged As ValueChangedHandler

        Private m_Minimum As Integer = 0
        Private m_Maximum As Integer = 10
        Private m_Value As Integer = 0
        Private m_Orientation As Orientation = Orientation.Horizontal
        Private m_BorderStyle As MACBorderStyle = MACBorderStyle.None
        Private m_BorderColor As Color = SystemColors.ActiveBorder
        Private m_TickColor As Color = Color.DarkGray
        Private m_TrackerColor As Color = Color.SteelBlue
        Private m_TrackLineColor As Color = Color.DimGray
        Private m_TrackerSize As Size = New Size(16, 16)
        Private m_IndentHeight As Integer = 6
        Private m_TickHeight As Integer = 4
        Private m_TrackLineHeight As Integer = 3
        Private m_Dragging As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            Size = New Size(200, 30)
        End Sub

#Region "Properties"
        Public Property Minimum As Integer
            Get
                Return m_Minimum
            End Get
            Set(ByVal value As Integer)
                m_Minimum = value
                If m_Maximum < value Then m_Maximum = value
                If m_Value < value Then Me.Value = value
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return m_Maximum
            End Get
            Set(ByVal value As Integer)
                m_Maximum = value
                If m_Minimum > value Then m_Minimum = value
                If m_Value > value Then Me.Value = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The position; outside Minimum..Maximum it throws, as a track bar does.</summary>
        Public Property Value As Integer
            Get
                Return m_Value
            End Get
            Set(ByVal value As Integer)
                If value < m_Minimum Or value > m_Maximum Then
                    Throw New ArgumentOutOfRangeException("Value", "Value is outside the range " & m_Minimum & " to " & m_Maximum)
                End If
                If value = m_Value Then Return
                m_Value = value
                Invalidate()
                RaiseEvent ValueChanged(Me, value)
            End Set
        End Property

        Public Property Orientation As Orientation
            Get
                Return m_Orientation
            End Get
            Set(ByVal value As Orientation)
                m_Orientation = value : Invalidate()
            End Set
        End Property

        Public Property BorderStyle As MACBorderStyle
            Get
                Return m_BorderStyle
            End Get
            Set(ByVal value As MACBorderStyle)
                m_BorderStyle = value : Invalidate()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return m_BorderColor
            End Get
            Set(ByVal value As Color)
                m_BorderColor = value : Invalidate()
            End Set
        End Property

        Public Property TickColor As Color
            Get
                Return m_TickColor
            End Get
            Set(ByVal value As Color)
                m_TickColor = value : Invalidate()
            End Set
        End Property

        Public Property TrackerColor As Color
            Get
                Return m_TrackerColor
            End Get
            Set(ByVal value As Color)
                m_TrackerColor = value : Invalidate()
            End Set
        End Property

        Public Property TrackLineColor As Color
            Get
                Return m_TrackLineColor
            End Get
            Set(ByVal value As Color)
                m_TrackLineColor = value : Invalidate()
            End Set
        End Property

        Public Property TrackerSize As Size
            Get
                Return m_TrackerSize
            End Get
            Set(ByVal value As Size)
                m_TrackerSize = value : Invalidate()
            End Set
        End Property

        ''' <summary>Space between the control's edge and the ends of the track.</summary>
        Public Property IndentHeight As Integer
            Get
                Return m_IndentHeight
            End Get
            Set(ByVal value As Integer)
                m_IndentHeight = value : Invalidate()
            End Set
        End Property

        Public Property TickHeight As Integer
            Get
                Return m_TickHeight
            End Get
            Set(ByVal value As Integer)
                m_TickHeight = value : Invalidate()
            End Set
        End Property

        Public Property TrackLineHeight As Integer
            Get
                Return m_TrackLineHeight
            End Get
            Set(ByVal value As Integer)
                m_TrackLineHeight = value : Invalidate()
            End Set
        End Property
#End Region

#Region "Geometry"
        Private ReadOnly Property Vertical As Boolean
            Get
                Return m_Orientation = Orientation.Vertical
            End Get
        End Property

        ''' <summary>Length of the track along the bar, and where it starts.</summary>
        Private Sub Track(ByRef Start As Integer, ByRef Length As Integer)
            Dim Along As Integer = If(Vertical, ClientSize.Height, ClientSize.Width)
            Dim Half As Integer = If(Vertical, m_TrackerSize.Height, m_TrackerSize.Width) \ 2
            Start = m_IndentHeight + Half
            Length = Math.Max(1, Along - 2 * Start)
        End Sub

        ''' <summary>Position along the bar of a value; vertical bars have Minimum at the bottom.</summary>
        Private Function PosOf(ByVal V As Integer) As Integer
            Dim Start, Length As Integer
            Track(Start, Length)
            Dim Frac As Double = If(m_Maximum = m_Minimum, 0, (V - m_Minimum) / (m_Maximum - m_Minimum))
            If Vertical Then Frac = 1 - Frac
            Return Start + CInt(Frac * Length)
        End Function

        Private Function ValueAt(ByVal P As Point) As Integer
            Dim Start, Length As Integer
            Track(Start, Length)
            Dim Frac As Double = ((If(Vertical, P.Y, P.X)) - Start) / Length
            If Vertical Then Frac = 1 - Frac
            Frac = Math.Max(0, Math.Min(1, Frac))
            Return m_Minimum + CInt(Math.Round(Frac * (m_Maximum - m_Minimum)))
        End Function
#End Region

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim Across As Integer = If(Vertical, ClientSize.Width, ClientSize.Height) \ 2
            Dim First As Integer = PosOf(m_Minimum), Last As Integer = PosOf(m_Maximum)

            ' Ticks on both sides of the track, one per step.
            Using TickPen As New Pen(m_TickColor)
                Dim Off As Integer = Math.Max(m_TrackerSize.Width, m_TrackerSize.Height) \ 2 + 2
                For V As Integer = m_Minimum To m_Maximum
                    Dim P As Integer = PosOf(V)
                    If Vertical Then
                        g.DrawLine(TickPen, Across - Off - m_TickHeight, P, Across - Off, P)
                        g.DrawLine(TickPen, Across + Off, P, Across + Off + m_TickHeight, P)
                    Else
                        g.DrawLine(TickPen, P, Across - Off - m_TickHeight, P, Across - Off)
                        g.DrawLine(TickPen, P, Across + Off, P, Across + Off + m_TickHeight)
                    End If
                Next
            End Using

            ' Track line.
            Using LineBrush As New SolidBrush(m_TrackLineColor)
                Dim H As Integer = Math.Max(1, m_TrackLineHeight)
                If Vertical Then
                    g.FillRectangle(LineBrush, Across - H \ 2, Math.Min(First, Last), H, Math.Abs(Last - First))
                Else
                    g.FillRectangle(LineBrush, First, Across - H \ 2, Last - First, H)
                End If
            End Using

            ' Tracker at the value, gray while disabled.
            Dim Pos As Integer = PosOf(m_Value)
            Dim R As Rectangle = If(Vertical,
                New Rectangle(Across - m_TrackerSize.Width \ 2, Pos - m_TrackerSize.Height \ 2, m_TrackerSize.Width, m_TrackerSize.Height),
                New Rectangle(Pos - m_TrackerSize.Width \ 2, Across - m_TrackerSize.Height \ 2, m_TrackerSize.Width, m_TrackerSize.Height))
            Using TrackerBrush As New SolidBrush(If(Enabled, m_TrackerColor, SystemColors.ControlDark))
                g.FillRectangle(TrackerBrush, R)
            End Using
            g.DrawRectangle(Pens.Black, R.X, R.Y, R.Width - 1, R.Height - 1)
            If Focused Then ControlPaint.DrawFocusRectangle(g, ClientRectangle)

            If m_BorderStyle = MACBorderStyle.ThreeDFlat Then
                ControlPaint.DrawBorder(g, ClientRectangle, m_BorderColor, ButtonBorderStyle.Solid)
            End If
            MyBase.OnPaint(e)
        End Sub

#Region "Mouse and keys"
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Focus()
            m_Dragging = True
            Value = ValueAt(e.Location)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If m_Dragging Then Value = ValueAt(e.Location)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            m_Dragging = False
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim NewValue As Integer = m_Value
            Select Case e.KeyCode
                Case Keys.Up, Keys.Right, Keys.PageUp : NewValue += 1
                Case Keys.Down, Keys.Left, Keys.PageDown : NewValue -= 1
                Case Keys.Home : NewValue = m_Minimum
                Case Keys.End : NewValue = m_Maximum
                Case Else : Return
            End Select
            Value = Math.Max(m_Minimum, Math.Min(m_Maximum, NewValue))
            e.Handled = True
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e) : Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e) : Invalidate()
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e) : Invalidate()
        End Sub
#End Region

    End Class

End Namespace
