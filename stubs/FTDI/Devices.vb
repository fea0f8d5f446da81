' Stand-in for the Pick-To-Light devices on the FTDI USB chips (outside hardware): the 32-cell LED
' board (B), the 28-cell LED board (C), the pill rack (R) and the vacuum pump (P). Each takes
' two-byte commands, address then value, and answers each with one byte: its letter to address 0
' (identification), ACK (6) to a command it takes, NAK (21) to an address it doesn't know.
'   Boards: addresses 1-48 latch the three colour planes (1-16 red, 17-32 green, 33-48 blue; one
'     byte per column, one bit per row: bits 0-7 on the 32-cell board, 1-7 on the 28-cell board;
'     address 1 drives the rightmost column); address 49 sets the brightness and shows the frame.
'   Rack: the value is the drawer to light (0: none).
'   Pump: address 1 value 1 switches it on, values 5-10 set speed 0-5; address 2 value 11 switches
'     it off.
' What each device was sent is kept, one text file a device, in ${ZENTAZA_FTDI_DIR} (else
' <temp>/Zentaza-FTDI), rewritten whole at each change, so that a run or a test can read it back:
'   board32.txt, board28.txt: kind, index, frames (shown so far), brightness, bytes (addresses
'     1-48 of the frame shown), row1 .. row8 (row7 on the 28-cell board): one letter a column, left
'     to right as the Fill Board shows it: . off, R G B one plane, Y red+green, M red+blue,
'     C green+blue, W all three.
'   rack.txt: kind, index, commands, drawer (lit now, 0 none), lit (drawers lit since the last 0).
'   pump.txt: kind, index, commands, on (1/0), speed (0-5), last (value,address of the last command).
' A device starts from its file, as a powered device keeps its state. The devices attached, in
' index order: the letters of the file "devices" in that folder, one a line; without it B C R P.
Imports System.IO

Friend Module PTL_Devices

    Private ReadOnly Known As New Dictionary(Of Integer, PTL_Device)

    Friend Function Folder() As String
        Dim Dir As String = Environment.GetEnvironmentVariable("ZENTAZA_FTDI_DIR")
        If String.IsNullOrEmpty(Dir) Then Dir = Path.Combine(Path.GetTempPath(), "Zentaza-FTDI")
        Directory.CreateDirectory(Dir)
        Return Dir
    End Function

    ''' <summary>The letters of the devices attached, in index order.</summary>
    Friend Function Attached() As List(Of Char)
        Dim List As New List(Of Char)
        Dim Config As String = Path.Combine(Folder(), "devices")
        If File.Exists(Config) Then
            For Each Line As String In File.ReadAllLines(Config)
                Line = Line.Trim.ToUpperInvariant
                If Line.Length > 0 AndAlso "BCRP".Contains(Line(0)) Then List.Add(Line(0))
            Next
        Else
            List.AddRange({"B"c, "C"c, "R"c, "P"c})
        End If
        Return List
    End Function

    Friend Function Open(ByVal Index As Integer, ByRef Device As PTL_Device) As FTD2XX_NET.FTDI.FT_STATUS
        SyncLock Known
            Dim List As List(Of Char) = Attached()
            If Index < 0 OrElse Index >= List.Count Then Return FTD2XX_NET.FTDI.FT_STATUS.FT_DEVICE_NOT_FOUND
            Dim Dev As PTL_Device = Nothing
            If Not Known.TryGetValue(Index, Dev) OrElse Dev.Kind <> List(Index) Then
                Select Case List(Index)
                    Case "B"c : Dev = New Board_Device(Index, "B"c, 8)
                    Case "C"c : Dev = New Board_Device(Index, "C"c, 7)
                    Case "R"c : Dev = New Rack_Device(Index)
                    Case Else : Dev = New Pump_Device(Index)
                End Select
                Known(Index) = Dev
            End If
            If Dev.Opened Then Return FTD2XX_NET.FTDI.FT_STATUS.FT_DEVICE_NOT_OPENED
            Dev.Opened = True
            Device = Dev
            Return FTD2XX_NET.FTDI.FT_STATUS.FT_OK
        End SyncLock
    End Function

    Friend Sub Release(ByVal Device As PTL_Device)
        SyncLock Known
            Device.Opened = False
        End SyncLock
    End Sub

End Module

Friend MustInherit Class PTL_Device
    Friend Const ACK As Byte = 6
    Friend Const NAK As Byte = 21

    Friend ReadOnly Index As Integer
    Friend ReadOnly Kind As Char
    Friend Opened As Boolean
    Protected Commands As Integer
    Private ReadOnly State_File As String

    Protected Sub New(ByVal Index As Integer, ByVal Kind As Char, ByVal Name As String)
        Me.Index = Index
        Me.Kind = Kind
        State_File = Path.Combine(Folder(), Name & ".txt")
    End Sub

    ''' <summary>Takes one command and gives the device's answer.</summary>
    Friend Function Command(ByVal Address As Byte, ByVal Value As Byte) As Byte
        If Address = 0 Then Return CByte(AscW(Kind))
        SyncLock Me
            Commands += 1
            If Take(Address, Value) Then Return ACK
        End SyncLock
        Return NAK
    End Function

    Protected MustOverride Function Take(ByVal Address As Byte, ByVal Value As Byte) As Boolean

    ''' <summary>The key=value lines of the device's file from before, if any.</summary>
    Protected Function Last_State() As Dictionary(Of String, String)
        Dim State As New Dictionary(Of String, String)
        If File.Exists(State_File) Then
            For Each Line As String In File.ReadAllLines(State_File)
                Dim Eq As Integer = Line.IndexOf("="c)
                If Eq > 0 Then State(Line.Substring(0, Eq)) = Line.Substring(Eq + 1)
            Next
        End If
        Return State
    End Function

    Protected Sub Save(ByVal Lines As List(Of String))
        Lines.InsertRange(0, {"kind=" & Kind_Name(), "index=" & Index, "commands=" & Commands})
        Dim Temp As String = State_File & ".tmp"
        File.WriteAllLines(Temp, Lines)
        If File.Exists(State_File) Then File.Replace(Temp, State_File, Nothing) Else File.Move(Temp, State_File)
    End Sub

    Protected MustOverride Function Kind_Name() As String

    Protected Shared Function Number(ByVal State As Dictionary(Of String, String), ByVal Key As String) As Integer
        Dim Value As Integer = 0
        If State.ContainsKey(Key) Then Integer.TryParse(State(Key), Value)
        Return Value
    End Function
End Class

Friend Class Board_Device
    Inherits PTL_Device

    Private ReadOnly Rows As Integer
    Private ReadOnly Latched(48) As Byte
    Private ReadOnly Shown(48) As Byte
    Private Brightness As Integer
    Private Frames As Integer

    Friend Sub New(ByVal Index As Integer, ByVal Kind As Char, ByVal Rows As Integer)
        MyBase.New(Index, Kind, If(Rows = 8, "board32", "board28"))
        Me.Rows = Rows
        Dim State As Dictionary(Of String, String) = Last_State()
        Commands = Number(State, "commands")
        Frames = Number(State, "frames")
        Brightness = Number(State, "brightness")
        If State.ContainsKey("bytes") Then
            Dim Values() As String = State("bytes").Split(","c)
            For A As Integer = 1 To Math.Min(48, Values.Length)
                Byte.TryParse(Values(A - 1), Shown(A))
            Next
            Array.Copy(Shown, Latched, 49)
        End If
    End Sub

    Protected Overrides Function Kind_Name() As String
        Return If(Rows = 8, "board32", "board28")
    End Function

    Protected Overrides Function Take(ByVal Address As Byte, ByVal Value As Byte) As Boolean
        If Address >= 1 AndAlso Address <= 48 Then
            Latched(Address) = Value
        ElseIf Address = 49 Then
            Brightness = Value
            Array.Copy(Latched, Shown, 49)
            Frames += 1
            Save_Frame()
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub Save_Frame()
        Dim Lines As New List(Of String)
        Lines.Add("frames=" & Frames)
        Lines.Add("brightness=" & Brightness)
        Dim Bytes(47) As String
        For A As Integer = 1 To 48
            Bytes(A - 1) = Shown(A).ToString
        Next
        Lines.Add("bytes=" & String.Join(",", Bytes))
        ' The 28-cell board leaves bit 0 unused: its row 1 is bit 1.
        Dim First_Bit As Integer = 8 - Rows
        For Row As Integer = 1 To Rows
            Dim Mask As Integer = 1 << (Row - 1 + First_Bit)
            Dim Text As New System.Text.StringBuilder
            For Col As Integer = 1 To 16
                Dim Planes As Integer = If((Shown(17 - Col) And Mask) <> 0, 1, 0) +
                                        If((Shown(33 - Col) And Mask) <> 0, 2, 0) +
                                        If((Shown(49 - Col) And Mask) <> 0, 4, 0)
                Text.Append(".RGYBMCW"(Planes))
            Next
            Lines.Add("row" & Row & "=" & Text.ToString)
        Next
        Save(Lines)
    End Sub
End Class

Friend Class Rack_Device
    Inherits PTL_Device

    Private Drawer As Integer
    Private ReadOnly Lit As New List(Of Integer)

    Friend Sub New(ByVal Index As Integer)
        MyBase.New(Index, "R"c, "rack")
        Dim State As Dictionary(Of String, String) = Last_State()
        Commands = Number(State, "commands")
        Drawer = Number(State, "drawer")
        If State.ContainsKey("lit") Then
            For Each D As String In State("lit").Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                Lit.Add(CInt(D))
            Next
        End If
    End Sub

    Protected Overrides Function Kind_Name() As String
        Return "rack"
    End Function

    Protected Overrides Function Take(ByVal Address As Byte, ByVal Value As Byte) As Boolean
        Drawer = Value
        If Value = 0 Then
            Lit.Clear()
        ElseIf Not Lit.Contains(Value) Then
            Lit.Add(Value)
        End If
        Save(New List(Of String) From {"drawer=" & Drawer, "lit=" & String.Join(",", Lit)})
        Return True
    End Function
End Class

Friend Class Pump_Device
    Inherits PTL_Device

    Private Pump_On As Integer
    Private Speed As Integer
    Private Last As String = ""

    Friend Sub New(ByVal Index As Integer)
        MyBase.New(Index, "P"c, "pump")
        Dim State As Dictionary(Of String, String) = Last_State()
        Commands = Number(State, "commands")
        Pump_On = Number(State, "on")
        Speed = Number(State, "speed")
        If State.ContainsKey("last") Then Last = State("last")
    End Sub

    Protected Overrides Function Kind_Name() As String
        Return "pump"
    End Function

    Protected Overrides Function Take(ByVal Address As Byte, ByVal Value As Byte) As Boolean
        Dim Taken As Boolean = True
        If Address = 1 AndAlso Value = 1 Then
            Pump_On = 1
        ElseIf Address = 1 AndAlso Value >= 5 AndAlso Value <= 10 Then
            Speed = Value - 5
        ElseIf Address = 2 AndAlso Value = 11 Then
            Pump_On = 0
        Else
            Taken = False
        End If
        Last = Value & "," & Address
        Save(New List(Of String) From {"on=" & Pump_On, "speed=" & Speed, "last=" & Last})
        Return Taken
    End Function
End Class
