' Holds the shared state and helpers for the pack-filling screens. This includes the day-range
' caption arrays, the per-intake, per-day pill quantity matrices, the intake colors and the
' configuration structures. Set_Handlers wires Form1's buttons to their click handlers.
' Update_Stats adds a count to the current month's STATS2 row by reading the row, deleting it and
' inserting a replacement. Remove_Invalid_Dates zeroes Pill_Days entries that fall outside a
' prescription's active window, and Date_Ok then reports whether any day still has a quantity for
' that intake time. The PRN helpers parse codes that begin with "PRN".
Imports Common.Non_SQL
Imports ZentaZa.Pharm_Tracker
Imports Common.Logger
Imports MonthCalendar


Partial Module Main_Module

    Public Days_Text() As String
    ''' <summary>
    ''' Each caption covers a 7-day block, so the last one ends at day 112, while the 32-day arrays
    ''' reach Max_Days (128).
    ''' </summary>
    Public Days_Text_28_1 As String() = {"Days 1-7", "Days 8-14", "Days 15-21", "Days 22-28", "Days 29-35", "Days 36-42", "Days 43-49", "Days 50-56", "Days 57-63", "Days 64-70", "Days 71-77", "Days 78-84", "Days 85-91",
                                              "Days 92-98",
                                              "Days 99-105", "Days 106-112"} ' 16 labels for 28 days in 7 columns
    Public Days_Text_32_1 As String() = {"Days 1-8", "Days 9-16", "Days 17-24", "Days 25-32", "Days 33-40", "Days 41-48",
                                              "Days 49-56", "Days 57-64", "Days 65-72", "Days 73-80", "Days 81-88", "Days 89-96",
                                              "Days 97-104", "Days 105-112", "Days 113-120", "Days 121-128"} ' 16 labels for 32 days in 8 columns
    Public Days_Text_28_2 As String() = {"Days 1-14", "Days 15-28", "Days 29-42", "Days 43-56", "Days 57-70", "Days 71-84", "Days 85-98", "Days 99-112"} ' 8 labels for 28 days in 14 columns
    Public Days_Text_32_2 As String() = {"Days 1-16", "Days 17-32", "Days 33-48", "Days 49-64", "Days 65-80", "Days 81-96", "Days 97-112", "Days 113-128"} ' 8 labels for 32 days in 16 columns
    Public Days_Text_28_4 As String() = {"Days 1-28", "Days 29-56", "Days 57-84", "Days 85-112"} ' 4 labels for 28 days in 28 columns
    Public Days_Text_32_4 As String() = {"Days 1-32", "Days 33-64", "Days 65-96", "Days 97-128"} ' 4 labels for 32 days in 32 columns

    Public Universal_MOT_Times_Cnt As Integer = -1 ' Number of Universal times
    Public CB_Size As Size = New Size(30, 30)
    Public Days_Size As New Size
    Public Last_Size As Integer
    Public Last_28_32 As String
    Public PRN_Nb_Packs As Integer = 0
    Public Flash_Pass_Number As Integer = 0
    Public V6_Mode As Boolean = False
    Public Full_Config As Common.Non_SQL.Full_Config_Struc
    Public Config As Common.Non_SQL.Config_Struc
    Public Cfg_Mgr As Common.Non_SQL.Cfg_Mgr_Struc

    Public WithEvents Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Qty_To_Color As List(Of PTL_Qty_Color_Struc) = New List(Of PTL_Qty_Color_Struc)
    Public Meds_Flashed As Integer = 0
    Public Blinking As Boolean = False
    Public SIG As List(Of String) = New List(Of String)
    Public Config_Change As Boolean = False
    Public Facil_Intake As String
    Public Intake_Index As Integer = 0
    Public TP_Text(4) As String
    Public Const Custom_Desc As String = "Custom..."
    Public Const Expiry_Format As String = "MM/yyyy"
    Public Color_AM As Color = Color.Yellow
    Public Color_PM As Color = Color.White
    Public Color_SP As Color = Color.Orange
    Public Color_HS As Color = Color.LightBlue
    Public Color_PRN As Color = Color.LightGray
    Public Patient_IDNO As List(Of Integer) = New List(Of Integer)
    Public Med_PillNo As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' The first index is the intake time (0 to 4) and the second is the day offset from the
    ''' period's first day (0 to 150). Remove_Invalid_Dates writes days 0 through Max_Days, which
    ''' stays inside this bound.
    ''' </summary>
    Public Pill_Days(4, 150) As Single
    Public Pill_Days_Temp(4, 150) As Single
    Public PTL_Pack_Qty(16, 8) As Single
    Public PTL_Matrix(8, 48) As Boolean

    Public New_Matrix(8, 48) As Boolean
    ''' <summary>
    ''' Remove_Invalid_Dates uses this as an inclusive loop limit, so it touches 129 day slots per
    ''' intake row.
    ''' </summary>
    Public Const Max_Days As Integer = 128 ' Max number of days supported on a label; Should be 128
    Public Const Chapeau As String = "^" ' Character used to separate id's
    Public Const Deux_Points As String = ":" ' Character used to separate id's
    Public Const Blink_Qty As Single = 1999
    Public Blink_All As Boolean = False ' Option to blink all Magazines
    Public Pos_File As Integer = 3
    Public Pos_Tstamp As Integer = 2
    Public Pos_Patient As Integer = 0
    Public Pos_DateRange As Integer = 1
    Public Pos_Fline As Integer = 4
    Public Pos_Universal As Integer = 5
    Public Pos_Lbl_Type As Integer = 6
    Public M_Line As Common.Non_SQL.M_Line_Struc
    Public F_Line As Common.Non_SQL.F_Line_Struc
    Public SoftFile As List(Of String) = New List(Of String)

    Public Rx_Num As Integer ' keep track of Rx_Day currently updated in VfaForm
    Public WorkFile As String
    Public Facility_No As Integer 'Keeps track of Facility in progress

    Public Facil_Config As String
    Public NDC_Rack_List As List(Of PTL_Rack_Struc) = New List(Of PTL_Rack_Struc) ' List of NDC, Rack and Bin
    Public PTL_Rack As List(Of PTL_Rack_Struc) = New List(Of PTL_Rack_Struc) ' Quantities Struc added to NDC,Rack and bin location
    Public VFA_DATA As List(Of VFA_Page_Struc) = New List(Of VFA_Page_Struc)
    Public Matrix_Function As String = ""

    Public Universal_Jour_Col(32) As Jour_Col_Struc



    ''' <summary>
    ''' Call this once only, because each AddHandler call adds another subscription, and a second
    ''' call would make every click run its handler twice.
    ''' </summary>
    Public Sub Set_Handlers()

        AddHandler Form1.Refresh_List.Click, AddressOf Refresh_Click
        AddHandler Form1.Clr_Button.Click, AddressOf Clear_Button_Click
        AddHandler Form1.Hist_View_Med.Click, AddressOf View_Med_Click
        AddHandler Form1.Next_Btn.Click, AddressOf Next_Btn_Click
        AddHandler Form1.Prev_Btn.Click, AddressOf Prev_Btn_Click
        AddHandler Form1.Pack_filled.Click, AddressOf Pack_filled_Click


    End Sub


    ''' <summary>
    ''' The month key is the year and the zero-padded month joined by a colon, so month 3 becomes
    ''' "03". Each print type therefore has at most one row per month after this runs.
    ''' </summary>
    Public Sub Update_Stats(ByVal Qt As Integer)


        Dim Now_date As Date = Now
        Dim Conn_S As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Time_Stamp As Date
        Dim Stats2_Nb As Integer = 0


        ' If the stats database cannot be opened, nothing is recorded, but the connector object is
        ' still disposed below.
        If Common.OpenConnection2(Conn_S.Conn, Common.Stats_DataBase, True, False) Then
            Conn_S.Cmd = Conn_S.Conn.CreateCommand
            Conn_S.Cmd.Parameters.AddWithValue("@PRINT_TYPE", Form1.Stats_Abbrev)
            Conn_S.Cmd.Parameters.AddWithValue("@MOIS", Now.Year.ToString & ":" & Now.Month.ToString("00"))

            Conn_S.Cmd.CommandText = "SELECT AUTO, LAST_TSTMP FROM STATS2 WHERE PRINT_TYPE = @PRINT_TYPE AND MOIS = @MOIS"
            Try
                Conn_S.Rdr = Conn_S.Cmd.ExecuteReader
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Conn_S.Cmd.CommandText, ex.Message)
                ' A failed read jumps straight to closing the connection, so the month's row is
                ' left unchanged.
                GoTo Abandon
            End Try
            ' When a row exists, its AUTO count and timestamp are carried forward. Otherwise
            ' counting starts at 0 with the current time. For example, an AUTO of 5 and a Qt of 3
            ' gives an inserted AUTO of 8.
            If Conn_S.Rdr.Read Then ' one record found
                Stats2_Nb = CInt(Conn_S.Rdr.Item(0).ToString)
                Time_Stamp = CDate(Cmn_NonSQL.REturn_Date(Conn_S.Rdr.Item(1)))
            Else
                Time_Stamp = Now
            End If
            Conn_S.Rdr.Close()
            Stats2_Nb = Stats2_Nb + Qt
            ' The row is replaced by a delete followed by an insert, and the delete is committed
            ' on its own before the insert runs.
            Conn_S.Trx = Conn_S.Conn.BeginTransaction
            Conn_S.Cmd.Transaction = Conn_S.Trx
            Conn_S.Cmd.CommandText = "DELETE FROM STATS2 WHERE PRINT_TYPE = @PRINT_TYPE AND MOIS = @MOIS"
            Try
                Conn_S.Cmd.ExecuteNonQuery()
                Conn_S.Trx.Commit()
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Conn_S.Cmd.CommandText, ex.Message)
            End Try

            ' MANUAL and REPRINT are written as 0, and only AUTO and LAST_TSTMP are taken from the
            ' earlier row. The timestamp is embedded as text in "yyyy-MM-dd HH:mm:ss" form.
            Conn_S.Cmd.CommandText = "INSERT INTO STATS2 ( MANUAL, REPRINT, AUTO, PRINT_TYPE, LAST_TSTMP, MOIS) VALUES (0,0," & Stats2_Nb.ToString & ",@PRINT_TYPE,'"
            Conn_S.Cmd.CommandText &= Format(Time_Stamp, "yyyy-MM-dd HH:mm:ss") & "',@MOIS)"
            Try
                Conn_S.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, Conn_S.Cmd.CommandText, ex.Message)
            End Try

Abandon:
            Conn_S.Conn.Close()
        End If
        Conn_S.Dispose()

    End Sub

    Public Sub Remove_Invalid_Dates(ByVal Rx_HoldUntilDate As Date, ByVal Rx_StartDate As Date, ByVal Rx_End_Date As Date, ByVal FirstDay As Date, ByVal NbDays As Integer, ByVal Int_Time As Integer)

        ' The end date is clipped to the last day of the period. With NbDays of 28, this is
        ' FirstDay plus 27 days.
        If FirstDay.AddDays(NbDays - 1) < Rx_End_Date Then Rx_End_Date = FirstDay.AddDays(NbDays - 1)

        ' A day's quantity for this intake time is zeroed if the day is before the start date or
        ' after the clipped end date. It is also zeroed if the day, counted from F_Line.FirstDay
        ' rather than from the FirstDay parameter, is before the hold-until date.
        For days As Integer = 0 To Max_Days
            If Rx_StartDate.Date > FirstDay.AddDays(days).Date Then Pill_Days(Int_Time, days) = 0
            If FirstDay.AddDays(days).Date > Rx_End_Date.Date Then Pill_Days(Int_Time, days) = 0
            If F_Line.FirstDay.AddDays(days).Date < Rx_HoldUntilDate.Date Then Pill_Days(Int_Time, days) = 0
        Next

        ' This clears day 0 for intake times 0 up to Skip_First_Intakes minus 1. A value of 2
        ' zeroes Pill_Days(0,0) and Pill_Days(1,0). Values above 5 would index past the first
        ' dimension.
        For skips As Integer = 1 To F_Line.Skip_First_Intakes
            Pill_Days(skips - 1, 0) = 0
        Next

    End Sub

    ''' <summary>
    ''' Returns True at the first nonzero quantity among days 0 to NbDays-1 for the intake time. It
    ''' returns False when all of them are zero or when NbDays is 0 or less.
    ''' </summary>
    Public Function Date_Ok(ByVal NbDays As Integer, ByVal Int_Time As Integer) As Boolean

        For days As Integer = 0 To NbDays - 1
            If Pill_Days(Int_Time, days) <> 0 Then
                Date_Ok = True
                Exit Function
            End If
        Next

        Date_Ok = False

    End Function

    ''' <summary>
    ''' The prefix test ignores case, so "prn2" also counts. A Nothing code would throw on ToUpper.
    ''' </summary>
    Public Function isPRN(ByVal Code As String) As Boolean
        'Verify if patient is on PRN
        If Code.ToUpper.StartsWith("PRN") Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns -1 for codes that are not PRN, and 1 for a bare "PRN" or "PRN0". Otherwise it
    ''' returns the number after the prefix. For example, "PRN2.5" gives 2.5, "PRN3,4" gives 3,
    ''' "PRN2&amp;comma5" gives 2, "PRN-1" is clamped to 0, and "PRNX" fails conversion and gives 1.
    ''' CSng follows the current culture.
    ''' </summary>
    Public Function Get_PRN_Qty_Int(ByVal Code As String) As Single
        Dim Qty As Single

        'Verify if patient is on PRN
        If Code.ToUpper = "PRN0" Or Code.ToUpper = "PRN" Then
            Get_PRN_Qty_Int = 1
        ElseIf Code.ToUpper.StartsWith("PRN") Then
            Qty = -1
            Try
                ' This strips the three-character "PRN" prefix, whatever its case, and keeps the
                ' rest as the quantity text.
                Dim A_Qty As String = Code.Substring(3, Code.Length - 3)
                If A_Qty.IndexOf(".") >= 0 Then
                    Qty = CSng(A_Qty)
                ElseIf A_Qty.IndexOf(",") >= 0 Then
                    Qty = CSng(A_Qty.Substring(0, A_Qty.IndexOf(",")))
                ElseIf A_Qty.ToUpper.IndexOf("&COMMA") >= 0 Then
                    Qty = CSng(A_Qty.Substring(0, A_Qty.ToUpper.IndexOf("&COMMA")))
                Else
                    Qty = CSng(A_Qty)
                End If
                If Qty < 0 Then
                    Get_PRN_Qty_Int = 0
                Else
                    Get_PRN_Qty_Int = Qty

                End If
            Catch ex As Exception
                Get_PRN_Qty_Int = 1
                Exit Function
            End Try
        Else
            Get_PRN_Qty_Int = -1
        End If

    End Function

    ''' <summary>
    ''' The index must be 0 to 4 to fit TP_Text. The trimmed caption gets " : " appended, and a
    ''' Nothing element would throw on Trim.
    ''' </summary>
    Public Function Wording_Intake_Time(ByVal The_time As Integer) As String
        Return TP_Text(The_time).Trim & " : "
    End Function


End Module
