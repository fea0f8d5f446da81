' Loads blister-pack page layouts, motion-time counts and print details from the history database,
' and sizes and places picture boxes in a vertical column. Each database routine opens its own
' SQL_Cls connector on Common.History_DataBase and does nothing if the connection fails. It closes
' its reader and connection before disposing the connector. Read_VFAData_Detail merges rows into
' the shared VFA_DATA list by pack GUID. Read_VFA_MOT_Data stores a count in
' Universal_MOT_Times_Cnt, and Read_FileData_Detail writes straight into Form1 controls.
Imports System.Math
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ListBox
Imports MonthCalendar
Imports Common
Imports Common.Non_SQL
Imports Zentaza.Form1
Imports MySql.Data.MySqlClient
Imports System.ComponentModel.ComponentResourceManager
Imports Microsoft.VisualBasic.FileIO

Partial Module Main_Module
#Region "Readonly"
#End Region
#Region "Constants"
#End Region
#Region "Variables"

#End Region
#Region "Structures"

#End Region
#Region "Properties"
#End Region
#Region "Declarations"
#End Region
#Region "Functions"
#End Region
#Region "Subs"

    ''' <summary>
    ''' Builds or extends the pages in VFA_DATA for one medication line. Pages are keyed by pack
    ''' GUID, so calling it again for another medication appends that medication's blisters to the
    ''' pages already loaded for the same packs.
    ''' </summary>
    Public Sub Read_VFAData_Detail(Fileno As String, MLine As M_Line_Struc)
        Dim Page As VFA_Page_Struc
        Dim Sqlc As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sqlc.Conn, Common.History_DataBase, True, False) Then
            Sqlc.Cmd = Sqlc.Conn.CreateCommand()
            Sqlc.Cmd.CommandText = " SELECT DATA, PAGENO, PACK_DATES, TP_COLORS, MOT_TIME, T1.PACK_GUID "
            Dim Parts() As String
            Dim Fields() As String
            Dim Blister As VFA_Blister_Struc
            Sqlc.Cmd.CommandText &= " FROM VFA_PAGES T1 , VFA_BLISTER T2"
            Sqlc.Cmd.CommandText &= " where T1.PACK_GUID = T2.PACK_GUID AND "
            Sqlc.Cmd.CommandText &= " T1.FILENO = @Fileno AND "
            Sqlc.Cmd.CommandText &= " T2.MED_GUID = @Med_Guid "
            Sqlc.Cmd.CommandText &= " ORDER BY PAGENO, TSTAMP"
            Sqlc.Cmd.Parameters.AddWithValue("@Fileno", Fileno)
            Sqlc.Cmd.Parameters.AddWithValue("@Med_Guid", MLine.Guid)
            Sqlc.Rdr = Sqlc.Cmd.ExecuteReader()
            ' When no page matches both the file number and the medication, the query runs again
            ' on the same command with only the medication filter. The @Fileno parameter stays
            ' attached but goes unused.
            If Not Sqlc.Rdr.HasRows Then
                Sqlc.Rdr.Close()
                Sqlc.Cmd.CommandText = " SELECT DATA, PAGENO, PACK_DATES, TP_COLORS, MOT_TIME, T1.PACK_GUID "
                Sqlc.Cmd.CommandText &= " FROM VFA_PAGES T1 , VFA_BLISTER T2"
                Sqlc.Cmd.CommandText &= " where T1.PACK_GUID = T2.PACK_GUID AND "
                Sqlc.Cmd.CommandText &= " T2.MED_GUID = @Med_Guid "
                Sqlc.Cmd.CommandText &= " ORDER BY PAGENO, TSTAMP"
                Sqlc.Rdr = Sqlc.Cmd.ExecuteReader()
            End If
            While Sqlc.Rdr.Read()
                Dim Found_Idx As Integer = -1
                ' The scan does not stop at the first match, so if VFA_DATA held two pages with
                ' the same pack GUID, the last one would be updated.
                For i As Integer = 0 To VFA_DATA.Count - 1
                    If VFA_DATA(i).Pack_Guid = Sqlc.Rdr(5) Then
                        Page = VFA_DATA(i)
                        Found_Idx = i
                    End If
                Next
                If Found_Idx = -1 Then
                    Page.Blisters = New List(Of VFA_Blister_Struc)
                    Page.Dates = Sqlc.Rdr(2).ToString()
                    Page.TP_Colors = New List(Of Color)
                    Page.MOT_Time = CInt(Sqlc.Rdr(4))
                    Page.Pageno = CInt(Sqlc.Rdr(1))
                    Page.Pack_Guid = CStr(Sqlc.Rdr(5))
                    ' TP_COLORS holds ARGB integers separated by "|". Three or more parts give one
                    ' color each. Anything shorter, including an empty value, gives four default
                    ' colors.
                    Parts = Split(CStr(Sqlc.Rdr(3)), "|")
                    If Parts.Length >= 3 Then
                        For i As Integer = 0 To Parts.Length - 1
                            Page.TP_Colors.Add(Color.FromArgb(CInt(Parts(i))))
                        Next
                    Else
                        For i As Integer = 0 To 3
                            Page.TP_Colors.Add(New Color)
                        Next
                    End If
                End If
                ' DATA holds blister entries separated by "$", each as "case|qty". For example,
                ' "3|1.5$4|2" adds case 3 with qty 1.5 and case 4 with qty 2.
                Parts = Split(CStr(Sqlc.Rdr(0)), "$")
                For i As Integer = 0 To Parts.Length - 1
                    Fields = Split(Parts(i), "|")
                    Blister.Caseno = CInt(Fields(0))
                    ' When the intake code is "XXXX", the stored quantity is ignored and Blink_Qty
                    ' is used for every blister in the row.
                    If MLine.RX_Intake_Code = "XXXX" Then
                        Blister.Qty = Blink_Qty
                    Else
                        Blister.Qty = CSng(Fields(1))
                    End If
                    Page.Blisters.Add(Blister)
                Next
                ' An existing page is written back at its original index, so the page order in
                ' VFA_DATA stays as first loaded.
                If Found_Idx = -1 Then
                    VFA_DATA.Add(Page)
                Else
                    VFA_DATA.RemoveAt(Found_Idx)
                    VFA_DATA.Insert(Found_Idx, Page)
                End If
            End While
            Sqlc.Rdr.Close()
            Sqlc.Conn.Close()
        End If
        Sqlc.Dispose()
    End Sub

    ''' <summary>
    ''' COUNT always returns one row, so the loop assigns once. The count stays unchanged only when
    ''' the connection cannot be opened.
    ''' </summary>
    Public Sub Read_VFA_MOT_Data(FileNo As Integer)
        Dim Sqlc As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sqlc.Conn, Common.History_DataBase, True, False) Then
            Sqlc.Cmd = Sqlc.Conn.CreateCommand()
            Sqlc.Cmd.CommandText = " SELECT COUNT(DISTINCT MOT_TIME) "
            Sqlc.Cmd.CommandText &= " FROM VFA_PAGES "
            Sqlc.Cmd.CommandText &= " WHERE FILENO = " & FileNo.ToString()
            Sqlc.Cmd.CommandText &= " AND MOT_TIME > 0"
            Sqlc.Rdr = Sqlc.Cmd.ExecuteReader()
            While Sqlc.Rdr.Read()
                Universal_MOT_Times_Cnt = CInt(Sqlc.Rdr(0))
            End While
            Sqlc.Rdr.Close()
            Sqlc.Conn.Close()
        End If
        Sqlc.Dispose()
    End Sub

    ''' <summary>
    ''' Fills Form1's cell-count and print-detail fields from compressed history entries. The first
    ''' query counts matches and decides whether time-of-day names are generalised.
    ''' </summary>
    Public Sub Read_FileData_Detail(FileName As String, Patient_Name As String, DateRange As String)
        Dim Sqlc As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Sqlc.Conn, Common.History_DataBase, True, False) Then
            Sqlc.Cmd = Sqlc.Conn.CreateCommand()
            Sqlc.Cmd.CommandText = " Select COUNT(*) FROM HIST_SOFTFILE_DETAIL T0 , history t3"
            Dim Compressed_Cnt As Integer
            Sqlc.Cmd.CommandText &= " where t3.filename = @FileName"
            Sqlc.Cmd.CommandText &= " and NAME = @Patient_Name"
            Sqlc.Cmd.CommandText &= " and DATERANGE = @DateRange"
            Sqlc.Cmd.CommandText &= " and t0.call_tstamp = t3.call_tstmp"
            Sqlc.Cmd.CommandText &= " and print_detail like 'Compressed -%'"
            Sqlc.Cmd.Parameters.AddWithValue("@FileName", FileName)
            Sqlc.Cmd.Parameters.AddWithValue("@Patient_Name", Patient_Name)
            Sqlc.Cmd.Parameters.AddWithValue("@DateRange", DateRange)
            Compressed_Cnt = CInt(Sqlc.Cmd.ExecuteScalar())
            ' This reuses the same command, so the three parameters added above still bind to this
            ' query.
            Sqlc.Cmd.CommandText = " SELECT NB_CELLS, PRINT_DETAIL FROM HIST_SOFTFILE_DETAIL T0 , history t3"
            Sqlc.Cmd.CommandText &= " where t3.filename = @FileName"
            Sqlc.Cmd.CommandText &= " and NAME = @Patient_Name"
            Sqlc.Cmd.CommandText &= " and DATERANGE = @DateRange"
            Sqlc.Cmd.CommandText &= " and t0.call_tstamp = t3.call_tstmp"
            Sqlc.Cmd.CommandText &= " and print_detail like 'Compressed -%'"
            Sqlc.Rdr = Sqlc.Cmd.ExecuteReader()
            ' Each row overwrites the form fields, so the last row read is the one shown.
            While Sqlc.Rdr.Read()
                My.Forms.Form1.Hist_Nb_Cells.Text = Sqlc.Rdr(0).ToString()
                ' With more than one compressed entry, each time-of-day word becomes "Multiple".
                ' For example, "Compressed - Morning" is shown as "Compressed - Multiple".
                If Compressed_Cnt > 1 Then
                    My.Forms.Form1.Hist_Print_Detail.Text = Sqlc.Rdr(1).ToString().Replace("BedTime", "Multiple")
                    My.Forms.Form1.Hist_Print_Detail.Text = My.Forms.Form1.Hist_Print_Detail.Text.Replace("Morning", "Multiple")
                    My.Forms.Form1.Hist_Print_Detail.Text = My.Forms.Form1.Hist_Print_Detail.Text.Replace("Noon", "Multiple")
                    My.Forms.Form1.Hist_Print_Detail.Text = My.Forms.Form1.Hist_Print_Detail.Text.Replace("Evening", "Multiple")
                Else
                    My.Forms.Form1.Hist_Print_Detail.Text = Sqlc.Rdr(1).ToString()
                End If
            End While
            Sqlc.Rdr.Close()
            Sqlc.Conn.Close()
        End If
        Sqlc.Dispose()
    End Sub

    ''' <summary>
    ''' Resizes the box to CB_Size and stacks it in a column. The X position is 20% of the width,
    ''' and each slot is 1.3 heights tall below a 10-pixel top margin.
    ''' </summary>
    Public Sub Relocate(ByRef CB As PictureBox, Labels_28_or_32 As String, Num As Integer)
        Dim New_Loc As Point = CB.Location
        Dim Old_Loc As Point = CB.Location
        New_Loc.X = CInt(CB_Size.Width * 0.2)
        CB.Size = CB_Size
        ' For "28" the slot index is Num - 1, so Num 1 sits at the top. For a height of 50 and Num
        ' 2, Y is 75 for "28" and 140 otherwise.
        If Labels_28_or_32 = "28" Then
            New_Loc.Y = CInt(10 + CB.Size.Height * 1.3 * (Num - 1))
        Else
            New_Loc.Y = CInt(10 + CB.Size.Height * 1.3 * Num)
        End If
        ' Location is assigned only when X or Y actually differs, which avoids setting the same
        ' position again.
        If Not Old_Loc.X = New_Loc.X Or Not Old_Loc.Y = New_Loc.Y Then
            CB.Location = New_Loc
        End If
    End Sub

#End Region
End Module
