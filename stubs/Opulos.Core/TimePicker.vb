' Stand-in for the outside control Opulos.Core.UI.TimePicker (a masked time box, not served by
' NuGet). Only the members the suite's forms use, on a plain MaskedTextBox: Value shown in
' DateTimeFormat, ValueChanged when the time changes (typed or set), Up/Down keys step the token
' (hours, minutes, seconds) under the caret with wrap-around and carry, Escape reverts, typed
' tokens out of range are fixed by ValueTooLargeFixMode/ValueTooSmallFixMode.
' CaretVisible, ChopRunningText, DeleteKeyShiftsTextLeft, KeepSelectedIncludesWhitespace, Spinner
' and SplitChars are kept as set; the masked box's own editing applies.
Imports System.Globalization

Namespace Opulos.Core.UI

    ''' <summary>What a typed token out of its range becomes.</summary>
    Public Enum ValueFixMode
        ''' <summary>The token keeps the value it had.</summary>
        KeepExistingValue
        ''' <summary>The token falls back to its minimum (zero for minutes, seconds and 24-hour hours).</summary>
        TceroMin
    End Enum

    Public Class TimePicker
        Inherits MaskedTextBox

        Public Event ValueChanged As EventHandler

        Private m_Value As Date = Today
        Private m_Format As String = "HH:mm"
        Private m_Revert As Date
        Private m_Showing As Boolean

        Public Property ByDigit As Boolean
        Public Property CaretVisible As Boolean = True
        Public Property CaretWrapsAround As Boolean
        Public Property ChopRunningText As Boolean
        Public Property DeleteKeyShiftsTextLeft As Boolean = True
        Public Property EscapeKeyRevertsValue As Boolean = True
        Public Property KeepSelectedIncludesWhitespace As Boolean
        Public Property KeepTokenSelected As Boolean
        Public Property Spinner As Control
        Public Property SplitChars As Char()
        Public Property UseMaxValueIfTooLarge As Boolean
        Public Property ValuesCarryOver As Boolean
        Public Property ValuesWrapAround As Boolean = True
        Public Property ValuesWrapIfNoCarryRoom As Boolean
        Public Property ValueTooLargeFixMode As ValueFixMode = ValueFixMode.TceroMin
        Public Property ValueTooSmallFixMode As ValueFixMode = ValueFixMode.TceroMin

        ''' <summary>Builds the time format from the parts shown; the form may set Mask and DateTimeFormat afterwards.</summary>
        Public Sub New(ByVal fractionDigits As Integer, ByVal use24Hour As Boolean, ByVal showSeconds As Boolean,
                       ByVal showMinutes As Boolean, ByVal showHours As Boolean)
            Dim Parts As New List(Of String)
            If showHours Then Parts.Add(If(use24Hour, "HH", "hh"))
            If showMinutes Then Parts.Add("mm")
            If showSeconds Then Parts.Add("ss")
            Dim Fmt As String = String.Join(":", Parts)
            If fractionDigits > 0 Then Fmt &= "." & New String("f"c, fractionDigits)
            If Not use24Hour Then Fmt &= " tt"
            PromptChar = "0"c
            Mask = Fmt.Replace("tt", "LL").Replace("H", "0").Replace("h", "0").Replace("m", "0").Replace("s", "0").Replace("f", "0")
            DateTimeFormat = Fmt
        End Sub

        ''' <summary>Format of the time in the box (e.g. "HH:mm").</summary>
        Public Property DateTimeFormat As String
            Get
                Return m_Format
            End Get
            Set(ByVal value As String)
                m_Format = value
                ShowValue()
            End Set
        End Property

        Public Property Value As Date
            Get
                Return m_Value
            End Get
            Set(ByVal value As Date)
                SetValue(value)
                ShowValue()
            End Set
        End Property

        Private Sub SetValue(ByVal NewValue As Date)
            If NewValue = m_Value Then Return
            m_Value = NewValue
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub ShowValue()
            m_Showing = True
            Try
                MyBase.Text = m_Value.ToString(m_Format, CultureInfo.InvariantCulture)
            Finally
                m_Showing = False
            End Try
        End Sub

#Region "Tokens"
        Private Structure Token
            Public Start As Integer
            Public Length As Integer
            Public Letter As Char
            ReadOnly Property Min As Integer
                Get
                    Return If(Letter = "h"c, 1, 0)
                End Get
            End Property
            ReadOnly Property Max As Integer
                Get
                    Select Case Letter
                        Case "H"c : Return 23
                        Case "h"c : Return 12
                        Case "f"c : Return CInt(10 ^ Length) - 1
                        Case Else : Return 59
                    End Select
                End Get
            End Property
        End Structure

        ''' <summary>The numeric tokens of the format, at the same places in the text.</summary>
        Private Function Tokens() As List(Of Token)
            Dim List As New List(Of Token)
            Dim I As Integer = 0
            While I < m_Format.Length
                Dim C As Char = m_Format(I)
                Dim J As Integer = I
                While J < m_Format.Length AndAlso m_Format(J) = C
                    J += 1
                End While
                If "Hhmsf".IndexOf(C) >= 0 Then List.Add(New Token With {.Start = I, .Length = J - I, .Letter = C})
                I = J
            End While
            Return List
        End Function

        Private Function Part(ByVal T As Token, ByVal D As Date) As Integer
            Select Case T.Letter
                Case "H"c : Return D.Hour
                Case "h"c : Return If(D.Hour Mod 12 = 0, 12, D.Hour Mod 12)
                Case "m"c : Return D.Minute
                Case "s"c : Return D.Second
                Case Else : Return CInt(D.Millisecond \ 10 ^ (3 - Math.Min(3, T.Length)))
            End Select
        End Function

        Private Function WithPart(ByVal T As Token, ByVal D As Date, ByVal N As Integer) As Date
            Select Case T.Letter
                Case "H"c : Return D.AddHours(N - D.Hour)
                Case "h"c : Return D.AddHours((N Mod 12) + If(D.Hour >= 12, 12, 0) - D.Hour)
                Case "m"c : Return D.AddMinutes(N - D.Minute)
                Case "s"c : Return D.AddSeconds(N - D.Second)
                Case Else : Return D.AddMilliseconds(N * 10 ^ (3 - Math.Min(3, T.Length)) - D.Millisecond)
            End Select
        End Function
#End Region

        ''' <summary>Typed text: each token is read at its place; one out of range is fixed as the form asks.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If m_Showing Then Return
            ' Prompts and literals included, so each token sits at its place in the format.
            Dim Txt As String = If(MaskedTextProvider Is Nothing, MyBase.Text, MaskedTextProvider.ToString(True, True))
            Dim NewValue As Date = m_Value
            Dim Fixed As Boolean = False
            For Each T In Tokens()
                If T.Start + T.Length > Txt.Length Then Exit For
                Dim N As Integer
                If Not Integer.TryParse(Txt.Substring(T.Start, T.Length).Replace(PromptChar, "0"c).Replace(" "c, "0"c), N) Then Continue For
                If N > T.Max Then
                    N = If(UseMaxValueIfTooLarge, T.Max, If(ValueTooLargeFixMode = ValueFixMode.TceroMin, T.Min, Part(T, m_Value)))
                    Fixed = True
                ElseIf N < T.Min Then
                    N = If(ValueTooSmallFixMode = ValueFixMode.TceroMin, T.Min, Part(T, m_Value))
                    Fixed = True
                End If
                NewValue = WithPart(T, NewValue, N)
            Next
            If m_Format.Contains("tt") Then
                Dim Pm As Boolean = Txt.ToUpper.Contains("PM")
                If Pm And NewValue.Hour < 12 Then NewValue = NewValue.AddHours(12)
                If Not Pm And NewValue.Hour >= 12 And Txt.ToUpper.Contains("AM") Then NewValue = NewValue.AddHours(-12)
            End If
            SetValue(NewValue)
            If Fixed Then
                Dim Caret As Integer = SelectionStart
                ShowValue()
                SelectionStart = Caret
            End If
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_Revert = m_Value
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ShowValue()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down
                    StepToken(If(e.KeyCode = Keys.Up, 1, -1))
                    e.Handled = True : e.SuppressKeyPress = True
                Case Keys.Escape
                    If EscapeKeyRevertsValue Then
                        Value = m_Revert
                        e.Handled = True : e.SuppressKeyPress = True
                    End If
                Case Keys.Left
                    If CaretWrapsAround And SelectionStart = 0 And SelectionLength = 0 Then
                        SelectionStart = TextLength : e.Handled = True : e.SuppressKeyPress = True
                    End If
                Case Keys.Right
                    If CaretWrapsAround And SelectionStart >= TextLength Then
                        SelectionStart = 0 : e.Handled = True : e.SuppressKeyPress = True
                    End If
            End Select
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>Up/Down on the token at the caret (one digit of it when ByDigit).</summary>
        Private Sub StepToken(ByVal Dir As Integer)
            Dim List = Tokens()
            If List.Count = 0 Then Return
            Dim Caret As Integer = SelectionStart
            Dim Idx As Integer = List.Count - 1
            For I As Integer = 0 To List.Count - 1
                If Caret <= List(I).Start + List(I).Length Then Idx = I : Exit For
            Next
            Dim T As Token = List(Idx)
            Dim Size As Integer = 1
            If ByDigit Then Size = CInt(10 ^ Math.Max(0, T.Start + T.Length - 1 - Math.Max(Caret, T.Start)))
            Dim NewValue As Date = Bump(List, Idx, m_Value, Dir * Size)
            Value = NewValue
            If KeepTokenSelected Then
                [Select](T.Start, T.Length)
            Else
                SelectionStart = Caret
            End If
        End Sub

        ''' <summary>Adds Amount to token Idx; past its range it wraps (carrying into the token before it when asked) or stops.</summary>
        Private Function Bump(ByVal List As List(Of Token), ByVal Idx As Integer, ByVal D As Date, ByVal Amount As Integer) As Date
            Dim T As Token = List(Idx)
            Dim N As Integer = Part(T, D) + Amount
            Dim Span As Integer = T.Max - T.Min + 1
            If N >= T.Min And N <= T.Max Then Return WithPart(T, D, N)
            Dim Carry As Integer = If(N > T.Max, 1, -1)
            If ValuesCarryOver And Idx > 0 Then
                Dim Wrapped As Integer = ((N - T.Min) Mod Span + Span) Mod Span + T.Min
                Dim Bigger As Token = List(Idx - 1)
                Dim Next_ As Integer = Part(Bigger, D) + Carry
                If Next_ >= Bigger.Min And Next_ <= Bigger.Max Then Return Bump(List, Idx - 1, WithPart(T, D, Wrapped), Carry)
                If ValuesWrapIfNoCarryRoom Then Return WithPart(T, D, Wrapped)
                Return WithPart(T, D, If(Carry > 0, T.Max, T.Min))
            End If
            If ValuesWrapAround Then Return WithPart(T, D, ((N - T.Min) Mod Span + Span) Mod Span + T.Min)
            Return WithPart(T, D, If(Carry > 0, T.Max, T.Min))
        End Function

    End Class

End Namespace
