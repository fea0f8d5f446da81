Imports System.Drawing.Printing

''' <summary>
''' The host's pickup of the print requests the suite's programs write into DataDir (Timer1 calls
''' Check_Print_Requests on each tick): each request is printed through PrintDocument1 to the
''' default printer and then removed, as the writers wait for it to be gone before they write
''' another. CFGPREVIEW.TXT is answered with PREVIEW_ON.TXT while its preview is open.
''' </summary>
Module Print_Requests

    ''' <summary>The request files, in the order they are taken.</summary>
    Public ReadOnly Request_Files As String() = {"\DSPREPRINT.TXT", "\DSPORIG.TXT", "\DISPMANUAL.TXT", "\ZENTAZA_MVR.TXT", "\ZENTAZA_MDC.TXT", "\DSPCALENDAR.TXT"}
    ''' <summary>The types of a reprint request whose pages DispBatch draws (MVR: Print_MVR).</summary>
    Public ReadOnly Printed_Types As String() = {"QOH", "CSMDR"}
    ''' <summary>What each request printed, or why it did not ("time|file|type|result").</summary>
    Public Print_Events As New List(Of String)

    Private Preview_On_Since As Date = Date.MinValue
    Private Print_Page As Integer = 0

    Public Sub Check_Print_Requests()
        If Print_In_Progress Then Exit Sub
        Print_In_Progress = True
        Try
            Answer_Preview()
            For Each Req As String In Request_Files
                Dim FileName As String = SQL_Cls.DataDir & Req
                If My.Computer.FileSystem.FileExists(FileName) AndAlso Not File_In_Use(FileName) Then
                    Try
                        If Req = "\DSPCALENDAR.TXT" Then
                            Print_Calendar_Request(FileName)
                        Else
                            Print_Request(FileName)
                        End If
                    Catch ex As Exception
                        Print_Events.Add(Format(Now, "yyyy-MM-dd HH:mm:ss") & "|" & Req & "||" & ex.Message)
                        Common.Send_Error(Reflection.MethodBase.GetCurrentMethod.Name, FileName, ex.Message)
                    End Try
                    My.Computer.FileSystem.DeleteFile(FileName)
                End If
            Next
        Finally
            Print_In_Progress = False
        End Try
    End Sub

    ''' <summary>True while the writer still holds the file open.</summary>
    Private Function File_In_Use(FileName As String) As Boolean
        Try
            Using FS As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            End Using
            Return False
        Catch ex As IO.IOException
            Return True
        End Try
    End Function

    ''' <summary>
    ''' CFGPREVIEW.TXT (Custom Set Maker, RptConfig, ZentazaConfig) asks for a label or document
    ''' preview: PREVIEW_ON.TXT tells the asker the preview is open, and its removal that it closed.
    ''' None of the previewed layouts has drawing code here, so the preview closes after a few
    ''' seconds, long enough for the askers' one-second timers to see it open.
    ''' </summary>
    Private Sub Answer_Preview()
        Dim Asked As String = SQL_Cls.DataDir & "\CFGPREVIEW.TXT"
        Dim Open_Flag As String = SQL_Cls.DataDir & "\PREVIEW_ON.TXT"
        If My.Computer.FileSystem.FileExists(Asked) AndAlso Not File_In_Use(Asked) Then
            My.Computer.FileSystem.WriteAllText(Open_Flag, "", False)
            Preview_On_Since = Now
            Print_Events.Add(Format(Now, "yyyy-MM-dd HH:mm:ss") & "|\CFGPREVIEW.TXT|" & Request_Type(Read_Request(Asked)) & "|no drawing code")
            My.Computer.FileSystem.DeleteFile(Asked)
        ElseIf Preview_On_Since <> Date.MinValue AndAlso Now.Subtract(Preview_On_Since).TotalSeconds >= 3 Then
            If My.Computer.FileSystem.FileExists(Open_Flag) Then My.Computer.FileSystem.DeleteFile(Open_Flag)
            Preview_On_Since = Date.MinValue
        End If
    End Sub

    ''' <summary>
    ''' The lines of a request, decrypted: writers encrypt either each line or the whole text.
    ''' </summary>
    Public Function Read_Request(FileName As String) As List(Of String)
        Dim Lines As New List(Of String)
        For Each Raw As String In IO.File.ReadAllLines(FileName)
            If Raw.Trim.Length = 0 Then Continue For
            For Each L As String In Split(Cmn_NonSQL.AES_Decrypt(Raw.Trim).Replace(vbCrLf, vbLf), vbLf)
                If L.Trim.Length > 0 Then Lines.Add(L.TrimEnd(vbCr))
            Next
        Next
        Return Lines
    End Function

    Private Function Request_Type(Lines As List(Of String)) As String
        For Each L In Lines
            If L.StartsWith("T ") Then Return L.Substring(2).Trim.ToUpper
        Next
        Return ""
    End Function

    ''' <summary>
    ''' A reprint/original/manual request: blocks of F line, "T type", "I file|time" and M lines
    ''' (Reprint, Manual Interface, tray validation), or "T MVR" and V lines (the MVR generators).
    ''' The MVR blocks print together as one MVR, their M lines written as the generators' V lines.
    ''' </summary>
    Private Sub Print_Request(FileName As String)
        Dim Lines As List(Of String) = Read_Request(FileName)
        Dim Req As String = IO.Path.GetFileName(FileName)
        If Request_Type(Lines) = "MVR" AndAlso Not Lines(0).StartsWith("F") Then
            Print_MVR(FileName, Req)
            Exit Sub
        End If
        Dim FLine As String = Nothing
        Dim Kind As String = ""
        Dim MLines As New List(Of String)
        Dim MVR_Lines As New List(Of String)
        For Each L As String In Lines.Concat({"F"})
            If L.StartsWith("F") Then
                If FLine IsNot Nothing Then
                    If Kind = "MVR" Then
                        MVR_Lines.AddRange(MLines.Select(Function(M) Cmn_NonSQL.AES_Encrypt("V|F" & FLine & "|" & M)))
                    ElseIf Array.IndexOf(Printed_Types, Kind) >= 0 Then
                        Load_Request_Patient(FLine, MLines)
                        CSMDR_Pos = 1
                        QOH_Rx_Start = 1
                        Print_Report(Kind, True, Req)
                    Else
                        Print_Events.Add(Format(Now, "yyyy-MM-dd HH:mm:ss") & "|" & Req & "|" & Kind & "|no drawing code")
                    End If
                End If
                FLine = L.Substring(1)
                Kind = ""
                MLines.Clear()
            ElseIf L.StartsWith("T ") Then
                Kind = L.Substring(2).Trim.ToUpper
            ElseIf L.StartsWith("M") Then
                MLines.Add(L)
            End If
        Next
        If MVR_Lines.Count > 0 Then
            Dim MVR_File As String = IO.Path.GetTempFileName
            IO.File.WriteAllLines(MVR_File, MVR_Lines)
            Print_MVR(MVR_File, Req)
            IO.File.Delete(MVR_File)
        End If
    End Sub

    ''' <summary>An MVR file of V lines (MVR_Report reads it as DataFile), printed.</summary>
    Private Sub Print_MVR(FileName As String, Req As String)
        DataFile = FileName
        Fill_MVR_Struc_New()
        If MVR_List_New.Count = 0 Then Fill_MVR_Struc_Old() : MVR_Type = "OLD"
        MVR_Print_Count = 0
        Print_Report("MVR", False, Req)
    End Sub

    ''' <summary>The calendar of the Manual Interface (Calendar_Print reads the file).</summary>
    Private Sub Print_Calendar_Request(FileName As String)
        DataFile = FileName
        WorkFile = FileName
        Get_Calendar_Data()
        Calendar_Pos = 0
        Print_Report("CALENDAR", False, IO.Path.GetFileName(FileName))
    End Sub

    ''' <summary>Prints Kind through PrintDocument1 on the default printer.</summary>
    Public Sub Print_Report(Kind As String, Landscape As Boolean, Req As String)
        Load_Report_Logos()
        PrintDocument1.Dispose()
        PrintDocument1 = New PrintDocument With {.DocumentName = "Zentaza " & Kind & " " & F_Line.LastName}
        PrintDocument1.DefaultPageSettings.Landscape = Landscape
        AddHandler PrintDocument1.PrintPage, AddressOf pd_PrintPage
        Print_Type = Kind
        Print_Page = 0
        PrintDocument1.Print()
        Print_Events.Add(Format(Now, "yyyy-MM-dd HH:mm:ss") & "|" & Req & "|" & Kind & "|" & Label_Page_Definition.Count & " page(s)")
    End Sub

    ''' <summary>
    ''' The host's page handler for the Print_Type being printed: on the first page the report lays
    ''' out all its pages, then each call draws one ("ERR": the conversion warnings).
    ''' </summary>
    Public Sub pd_PrintPage(sender As Object, ev As PrintPageEventArgs)
        If Print_Page = 0 Then
            Label_Cells_Infos.Clear()
            Label_Cell_Info_Indiv.Print_Info = New List(Of Label_Cell_Print_Struc)
            Select Case Print_Type
                Case "ERR" : CalcPage_Conversion_Errors(ev)
                Case "QOH" : CalcPage_QOH(sender, ev)
                Case "CSMDR" : CalcPage_CSMDR(sender, ev)
                Case "CALENDAR" : Print_Calendar(sender, ev)
                Case "MVR"
                    If MVR_Type = "QR" Then
                        CalcPage_MVR_QR(sender, ev)
                    ElseIf MVR_Type = "OLD" Then
                        CalcPage_MVR_Old(sender, ev)
                    Else
                        CalcPage_MVR_New(sender, ev)
                    End If
            End Select
            Print_Page = 1
        End If
        Draw_Report_Page(ev, Print_Page)
        Print_Page += 1
        ev.HasMorePages = Print_Page <= Label_Page_Definition.Count
        If Not ev.HasMorePages Then Print_Page = 0
    End Sub

    ''' <summary>The conversion warnings of Conversion_Zentaza_Error_Dlg, one row a line.</summary>
    Private Sub CalcPage_Conversion_Errors(ev As PrintPageEventArgs)
        Dim Grid As DataGridView = Conversion_Zentaza_Error_Dlg.DataGridView2
        Dim Widths() As Single = {40, 60, 480, 170}
        Dim Line_H As Single = ev.Graphics.MeasureString("W", ArialNarrow10Reg).Height
        Label_Page_Definition.Clear()
        Label_Cell_Info_Indiv.Page = 1
        Add_Report_Page()
        Print_Information_Soft(ev, "Conversion Warnings - " & Format(Now, "yyyy-MM-dd HH:mm"), ArialNarrow14Bold, Margin_Left, Margin_Top, Generic_Orient)
        Dim Y As Single = Margin_Top + ev.Graphics.MeasureString("W", ArialNarrow14Bold).Height + 10
        For Each Row As DataGridViewRow In Grid.Rows
            Dim X As Single = Margin_Left
            Dim H As Single = Line_H
            For C As Integer = 0 To Math.Min(Grid.Columns.Count, Widths.Length) - 1
                Dim Lines() As String = Split_Lines(If(Row.Cells(C).Value, "").ToString, Widths(C) - 4, ev, ArialNarrow10Reg)
                For L As Integer = 0 To Lines.Length - 1
                    Print_Information_Soft(ev, Lines(L), ArialNarrow10Reg, X, Y + L * Line_H, Generic_Orient)
                Next
                H = Math.Max(H, Lines.Length * Line_H)
                X += Widths(C)
            Next
            Y += H + 4
            If Y > 1100 - Margin_Bottom - Margin_Top Then
                Insert_Label_Cell_Info()
                Add_Report_Page()
                Label_Cell_Info_Indiv.Page = Label_Page_Definition.Count
                Y = Margin_Top
            End If
        Next
        Insert_Label_Cell_Info()
    End Sub
End Module
