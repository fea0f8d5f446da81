Imports Common.Non_SQL

''' <summary>
''' The Patient Profile's shared state: the Common connection and configuration, the grid column
''' lists (MAN_CONFIG views), and the grid helpers the screens call.
''' </summary>
Module Main_Module
    Public Common As New Common.SQL_Cls(My.Application.CommandLineArgs)
    Public Cmn_NonSQL As New Common.Non_SQL
    Public Full_Config As Common.Non_SQL.Full_Config_Struc
    Public Config As Common.Non_SQL.Config_Struc
    Public usrProfile As New Common.UserProfile
    Public Manual_Config As Common.Non_SQL.Manual_Cfg_Struc
    ''' <summary>
    ''' One entry per grid column, in grid column order: the view's columns (MAN_CONFIG) first,
    ''' then the columns the code needs but never shows (Viewable False).
    ''' </summary>
    Public Patient_Cols As New List(Of GridView_Struc)
    Public Meds_Cols As New List(Of GridView_Struc)
    Public Print_Cols As New List(Of GridView_Struc)
    ''' <summary>The MAN_CONFIG view SelectColumnView edits.</summary>
    Public sColView As String = ""
    ''' <summary>"New" or "Edit": what the patient screen was opened for.</summary>
    Public Action As String = ""
    Public CurPatch_No As Integer = FileVersionInfo.GetVersionInfo(Application.ExecutablePath).FileMajorPart
    Public Auto_Timer_Count As Integer = 0
    Public Event_Count As Integer = 0
    ''' <summary>Back colours by intake number; 8 to 10 stay Color.Empty.</summary>
    Public ListBox_Color() As Color = {Color.FromKnownColor(KnownColor.Control), Color.Tan, Color.LightSteelBlue, Color.Thistle,
                                       Color.Gainsboro, Color.Bisque, Color.Khaki, Color.LemonChiffon, Color.Empty, Color.Empty, Color.Empty}
    Public Drg_Form_list As New List(Of Drug_Forms_Struc)
    Public Med_Sort_Col As Integer = 0
    Public Med_Sort_Name As String = ""
    Public Med_sort_Order As String = "A"
    Public Med_Sort_Colname As String
    Public Print_Sort_Col As Integer = 0
    Public Print_Sort_Name As String = ""
    Public Print_Sort_Order As String = "A"
    Public Facility_Info As Facility_Struc
    Public Show_Zentaza_Only As Boolean = False
    Public Patient_GridSizeChanged As Boolean = False
    ''' <summary>Cell indexes of the patient grid (Main.DataGridView2), set by Datagrid_Load.</summary>
    Public IDNO_Loc, Facility_Loc, Loc_LastName, Loc_FirstName, Loc_Locked As Integer
    Public Loc_AddInfo As Integer = -10
    ''' <summary>The picture of an icon cell without icon (Mono paints a cell holding Nothing as an error cross).</summary>
    Public ReadOnly No_Icon As Image = New Bitmap(1, 1)

    ''' <summary>Header text of each column name a view may hold.</summary>
    Private ReadOnly Header_Names As New Dictionary(Of String, String) From {
        {"LOCKED", "In Use"}, {"LASTNAME", "Last Name"}, {"FIRSTNAME", "First Name"}, {"PID", "ID #"},
        {"BIRTHDATE", "Birth Dt"}, {"FACILITY_ID", "Facility"}, {"ADRESS1", "Address 1"}, {"ADRESS2", "Address 2"},
        {"CITY", "City"}, {"STATE", "State"}, {"ZIP", "Zip"}, {"PHONE", "Phone"}, {"BIRTHNAME", "Birth Name"},
        {"LOC", "Location"}, {"LANGUAGE", "Language"}, {"COMMENT", "Comment"}, {"OTHER_INFO", "Other Info"},
        {"ALLERGIES", "Allergies"}, {"SEX", "Gender"}, {"DIAGNOSIS", "Diagnosis"}, {"PATIENT_DOCTOR", "Doctor"},
        {"LAST_DISP_DATE", "Last Disp. Date"}, {"INTAKE_TIMES", "Intake Times"}, {"CUSTOM_SET", "Custom Set"},
        {"SUSPEND", "Suspended"}, {"CONFIG_NAME", "Configuration"}, {"ADDINFO", "Add. Info"}, {"IDNO", "IDNO"},
        {"NDC", "NDC"}, {"RXNAME", "Rx Name"}, {"DRUG_FORM", "Form"}, {"DESCRIPTION", "Description"},
        {"RXNO", "Rx #"}, {"PRESCRIBER", "Prescriber"}, {"INSTRUCTIONS", "Instructions"}, {"ON_HOLD", "On Hold"},
        {"MANUFACTURER", "Manufacturer"}, {"REPEATABILITY", "Refills"}, {"INTAKE_TIME", "Intake Time"},
        {"BRAND_NAME", "Brand Name"}, {"PRN_QTY", "PRN Qty"}, {"HOLD_DATE", "Hold Date"}, {"IMPRINT", "Imprint"},
        {"GENERIC_NAME", "Generic Name"}, {"MAIN_INDICATION", "Main Indication"}, {"PILL_NO", "Med #"}}
    ''' <summary>PATIENT columns the grids always carry, hidden.</summary>
    Private ReadOnly Patient_Hidden As String() = {"IDNO", "SUSPEND"}
    ''' <summary>MEDS columns the patient screen reads (Set_Field_Loc) that no view shows.</summary>
    Private ReadOnly Meds_Hidden As String() = {"IDNO", "PILL_NO", "ORIG_RX_DATE", "LNG_INSTR", "SIDE_EFFECTS", "CAUTION",
        "CUSTOM1", "CUSTOM2", "CUSTOM3", "ON_HOLD", "HOLD_DATE", "START_DATE", "END_DATE", "AM_RECEIVED", "PM_RECEIVED",
        "SP_RECEIVED", "HS_RECEIVED", "RX_NOTE", "SPC_PROCESS", "PROFILE_ONLY", "MANUAL_INPUT", "AM_HOA", "PM_HOA", "SP_HOA",
        "HS_HOA", "KEEP", "PRESC_ID", "NAME", "DESCRIPTION", "INSTRUCTIONS", "NDC", "MANUFACTURER", "PRESCRIBER",
        "REPEATABILITY", "INTAKE_TIME", "DRUG_FORM", "BRAND_NAME", "PRN_QTY", "IMPRINT", "GENERIC_NAME", "MAIN_INDICATION", "RXNO"}

    Public Sub Reset_Auto_Logoff_Timer()
        Auto_Timer_Count = 0
    End Sub

    ''' <summary>Activity in a dialog the patient screens open counts as use of the program.</summary>
    Public Sub Main_Info_Changed(sender As Object, e As EventArgs)
        Reset_Auto_Logoff_Timer()
    End Sub

    Public Sub Load_Config()
        Common.Exec_Load_Config(Full_Config, True, True, True, False)
        Config.Common = Full_Config.Common
        If Full_Config.Std IsNot Nothing AndAlso Full_Config.Std.Count > 0 Then Config.Std = Full_Config.Std(0)
        If Full_Config.Rpt IsNot Nothing AndAlso Full_Config.Rpt.Count > 0 Then Config.Rpt = Full_Config.Rpt(0)
    End Sub

    ''' <summary>
    ''' Reads MAN_CONFIG (Common.Load_Manual_Config) and builds the three column lists with their
    ''' header texts. Names a view stores under another column name (LOC, RXNAME) keep the view's
    ''' name; Datagrid_Load reads them from LOCATION and NAME.
    ''' </summary>
    Public Sub Load_ManualConfig()
        Manual_Config = Common.Load_Manual_Config()
        Patient_Cols = Build_Cols(Manual_Config.Man_Int_Main, Patient_Hidden)
        Meds_Cols = Build_Cols(Manual_Config.Man_Int_Meds, Meds_Hidden)
        Print_Cols = Build_Cols(Manual_Config.Man_Int_Prt_Sel, Patient_Hidden)
        Med_Sort_Colname = Manual_Config.Man_Int_Med_Sort
        Print_Sort_Order = Manual_Config.Man_Int_Print_Sort_Order
    End Sub

    Private Function Build_Cols(View As List(Of GridView_Struc), Hidden As String()) As List(Of GridView_Struc)
        Dim Cols As New List(Of GridView_Struc)
        Dim Names As New List(Of String)
        For Each G As GridView_Struc In View
            If G.Colname Is Nothing OrElse G.Colname.Trim.Length = 0 OrElse Names.Contains(G.Colname) Then Continue For
            G.View_Name = If(Header_Names.ContainsKey(G.Colname), Header_Names(G.Colname), G.Colname)
            ' Only the columns a view offers can be picked; IDNO and the columns the code alone
            ' reads (saved back hidden by SelectColumnView) stay hidden.
            G.Viewable = Header_Names.ContainsKey(G.Colname) And G.Colname <> "IDNO"
            Cols.Add(G)
            Names.Add(G.Colname)
        Next
        For Each N As String In Hidden
            If Names.Contains(N) Then Continue For
            Dim G As GridView_Struc
            G.Colname = N
            G.View_Name = "#" & N
            G.Col_loc = -1
            G.Size = -1
            G.Viewable = False
            Cols.Add(G)
            Names.Add(N)
        Next
        Return Cols
    End Function

    ''' <summary>
    ''' Builds the grid's columns from Cols, in list order: a shown column is one with Col_loc
    ''' 0 or more that is Viewable; the lock, additional-info and IS_ icon columns are image columns.
    ''' </summary>
    Public Sub Datagrid_Create(Grid As DataGridView, Cols As List(Of GridView_Struc), Kind As String)
        Grid.Rows.Clear()
        Grid.Columns.Clear()
        For Each G As GridView_Struc In Cols
            Dim C As DataGridViewColumn
            If G.Colname = "LOCKED" Or G.Colname = "ADDINFO" Or (G.View_Name IsNot Nothing AndAlso G.View_Name.StartsWith("IS_")) Then
                Dim IC As New DataGridViewImageColumn
                IC.DefaultCellStyle.NullValue = Nothing
                IC.ImageLayout = DataGridViewImageCellLayout.Zoom
                C = IC
            Else
                C = New DataGridViewTextBoxColumn
                C.SortMode = DataGridViewColumnSortMode.Automatic
            End If
            C.Name = If(G.Colname, "")
            C.HeaderText = If(G.View_Name, "")
            C.ReadOnly = True
            C.Visible = G.Viewable And G.Col_loc >= 0
            Grid.Columns.Add(C)
        Next
        Set_Initial_Grid_Size(Grid, Kind)
    End Sub

    ''' <summary>Gives each shown column its saved width; a column with none sizes to its cells.</summary>
    Public Sub Set_Initial_Grid_Size(Grid As DataGridView, Kind As String)
        Dim Cols As List(Of GridView_Struc) = If(Kind = "MEDS", Meds_Cols, If(Kind = "PRINT", Print_Cols, Patient_Cols))
        For I As Integer = 0 To Math.Min(Cols.Count, Grid.Columns.Count) - 1
            If Cols(I).Size > 0 Then
                Grid.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                Grid.Columns(I).Width = Cols(I).Size
            Else
                Grid.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills a patient grid (Kind "PATIENT" or "PRINT") from PATIENT: the patients of IDList
    ''' (IDNOs separated by commas) or all of them; with Main's "Show only Active Patients" (and
    ''' always for printing) the suspended ones are left out. Rows follow the saved patient sort.
    ''' With Keep_Position the row that was current stays selected.
    ''' </summary>
    Public Sub Datagrid_Load(Grid As DataGridView, Cols As List(Of GridView_Struc), Kind As String, IDList As String, Keep_Position As Boolean)
        Dim Cur_IDNO As String = ""
        Dim Loc_ID As Integer = Cols.FindIndex(Function(G) G.Colname = "IDNO")
        If Keep_Position And Grid.CurrentRow IsNot Nothing And Loc_ID >= 0 Then Cur_IDNO = CStr(Grid.CurrentRow.Cells(Loc_ID).Value)
        If Grid Is Main.DataGridView2 Then
            IDNO_Loc = Loc_ID
            Facility_Loc = Cols.FindIndex(Function(G) G.Colname = "FACILITY_ID")
            Loc_LastName = Cols.FindIndex(Function(G) G.Colname = "LASTNAME")
            Loc_FirstName = Cols.FindIndex(Function(G) G.Colname = "FIRSTNAME")
            Loc_Locked = Cols.FindIndex(Function(G) G.Colname = "LOCKED")
            Loc_AddInfo = Cols.FindIndex(Function(G) G.Colname = "ADDINFO")
            If Loc_AddInfo < 0 Then Loc_AddInfo = -10
        End If
        Grid.Rows.Clear()
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            Dim Where As New List(Of String)
            If IDList IsNot Nothing AndAlso IDList.Trim.Length > 0 Then
                Dim Names As New List(Of String)
                Dim Ids As String() = Split(IDList, ",")
                For K As Integer = 0 To Ids.Length - 1
                    Names.Add("@ID" & K.ToString)
                    SQL.Cmd.Parameters.AddWithValue("@ID" & K.ToString, Val(Ids(K)))
                Next
                Where.Add("IDNO IN (" & String.Join(",", Names) & ")")
            End If
            If Kind = "PRINT" OrElse (Kind = "PATIENT" AndAlso Main.Show_Active_Only.Checked) Then Where.Add("COALESCE(SUSPEND,'') <> 'Y'")
            SQL.Cmd.CommandText = "SELECT * FROM PATIENT"
            If Where.Count > 0 Then SQL.Cmd.CommandText &= " WHERE " & String.Join(" AND ", Where)
            Dim Sort As String = If(Kind = "PRINT", Manual_Config.Man_Int_Print_Sort, Manual_Config.Man_Int_Patient_Sort)
            Dim Order As String = If(Kind = "PRINT", Manual_Config.Man_Int_Print_Sort_Order, Manual_Config.Man_Int_Patient_Sort_Order)
            If Sort Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(Sort, "^[A-Z_0-9]+$") Then Sort = "LASTNAME"
            SQL.Cmd.CommandText &= " ORDER BY " & Sort & If(Order = "D", " DESC", "") & ", FIRSTNAME"
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader()
                Dim Fields As New Dictionary(Of String, Integer)
                For F As Integer = 0 To SQL.Rdr.FieldCount - 1
                    Fields(SQL.Rdr.GetName(F).ToUpper) = F
                Next
                While SQL.Rdr.Read()
                    Dim Row(Cols.Count - 1) As Object
                    For I As Integer = 0 To Cols.Count - 1
                        Dim Name As String = If(Cols(I).Colname = "LOC", "LOCATION", Cols(I).Colname)
                        If Name = "LOCKED" Or Name = "ADDINFO" Then
                            Row(I) = Nothing
                        ElseIf Fields.ContainsKey(Name) Then
                            Dim V As Object = SQL.Rdr(Fields(Name))
                            If TypeOf V Is Date Then
                                Row(I) = Format(V, "yyyy-MM-dd")
                            Else
                                Row(I) = V.ToString
                            End If
                        Else
                            Row(I) = ""
                        End If
                    Next
                    Dim R As Integer = Grid.Rows.Add(Row)
                    Dim Lock As String = SQL.Rdr(Fields("LOCKED")).ToString
                    Grid.Rows(R).Tag = Lock
                End While
                SQL.Rdr.Close()
            Catch ex As Exception
                MsgBox("Error reading the patients" & vbCrLf & ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Grid_Add_Icons(Grid, Cols)
        Set_Patient_Colors(Grid, Cols)
        If Grid Is Main.DataGridView2 Then Main.Nb_Patients.Text = Grid.Rows.Count.ToString & " Patients"
        If Cur_IDNO.Length > 0 Then
            For Each Row As DataGridViewRow In Grid.Rows
                If CStr(Row.Cells(Loc_ID).Value) = Cur_IDNO Then
                    Grid.CurrentCell = Row.Cells(Grid.Columns.Cast(Of DataGridViewColumn).First(Function(C) C.Visible).Index)
                    Row.Selected = True
                End If
            Next
        End If
    End Sub

    ''' <summary>Suspended patients (PATIENT.SUSPEND Y) are shown in Coral.</summary>
    Private Sub Set_Patient_Colors(Grid As DataGridView, Cols As List(Of GridView_Struc))
        Dim Loc_Suspend As Integer = Cols.FindIndex(Function(G) G.Colname = "SUSPEND")
        If Loc_Suspend < 0 Then Exit Sub
        For Each Row As DataGridViewRow In Grid.Rows
            If CStr(Row.Cells(Loc_Suspend).Value).ToUpper = "Y" Then
                Row.DefaultCellStyle.BackColor = Color.Coral
                For Each Cell As DataGridViewCell In Row.Cells
                    Cell.Style.BackColor = Color.Coral
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the icons in the icon columns: on a patient grid the lock of a patient in use
    ''' (LOCKED neither empty, "0" nor "N") and the additional-info sheet (a PATIENT_EXTRA row; the
    ''' SS&lt;IDNO&gt;.xlsx file in DataDir exists only while the sheet is open).
    ''' </summary>
    Public Sub Grid_Add_Icons(Grid As DataGridView, Cols As List(Of GridView_Struc))
        Dim L_Lock As Integer = Cols.FindIndex(Function(G) G.Colname = "LOCKED")
        Dim L_Add As Integer = Cols.FindIndex(Function(G) G.Colname = "ADDINFO")
        Dim L_ID As Integer = Cols.FindIndex(Function(G) G.Colname = "IDNO")
        If L_ID < 0 Then Exit Sub
        Dim Sheets As New HashSet(Of String)
        If L_Add >= 0 Then
            Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
            If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
                SQL.Cmd = SQL.Conn.CreateCommand
                SQL.Cmd.CommandText = "SELECT IDNO FROM PATIENT_EXTRA"
                SQL.Rdr = SQL.Cmd.ExecuteReader()
                While SQL.Rdr.Read()
                    Sheets.Add(SQL.Rdr(0).ToString)
                End While
                SQL.Rdr.Close()
                SQL.Conn.Close()
            End If
            SQL.Dispose()
        End If
        For Each Row As DataGridViewRow In Grid.Rows
            If L_Lock >= 0 Then
                Dim Lock As String = If(Row.Tag Is Nothing, "", Row.Tag.ToString.Trim)
                Row.Cells(L_Lock).Value = If(Lock.Length > 0 And Lock <> "0" And Lock.ToUpper <> "N", CType(SystemIcons.Shield.ToBitmap, Image), No_Icon)
                Row.Cells(L_Lock).ToolTipText = If(Lock.Length > 1, Lock.Replace("|", " @ "), "")
            End If
            If L_Add >= 0 Then
                Row.Cells(L_Add).Value = If(Sheets.Contains(CStr(Row.Cells(L_ID).Value)), CType(My.Resources.Resources.info, Image), No_Icon)
            End If
        Next
    End Sub

    ''' <summary>The grid colours of the medications list (part of the patient screen).</summary>
    Public Sub Set_Grid_Color()
        ' Rows marked for deletion or discontinued are greyed.
        For Each Row As DataGridViewRow In PatientInfo.Med_GridView.Rows
            If Loc_Status < Row.Cells.Count AndAlso (CStr(Row.Cells(Loc_Status).Value).StartsWith("DELETE") Or CStr(Row.Cells(Loc_Status).Value).StartsWith("DISC")) Then
                Row.DefaultCellStyle.BackColor = Color.LightGray
            End If
        Next
    End Sub

    ''' <summary>The drug database entry of an NDC.</summary>
    Public Function Get_NDC(NDC As String) As NDCData_Struc
        Return Common.Read_NDC(NDC)
    End Function

    ''' <summary>
    ''' The configuration a patient prints with: its own (Patient_Config) over its facility's, over
    ''' the standard one (Full_Config.Std(0)); Facility_Info becomes the patient's facility.
    ''' </summary>
    Public Sub Load_Required_Config(ByVal Patient_Config As String, ByVal Facility As String)
        Dim My_Config As String = "-- Standard --"
        Dim Facil_Config As String = "-- Standard --"
        Facility_Info = Nothing
        For Each F As Facility_Struc In Config.Common.Facilities
            If F.Facility_ID.ToUpper.Trim = Facility.ToUpper.Trim Then
                Facility_Info = F
                Facil_Config = F.Facility_Config
                Exit For
            End If
        Next
        If Patient_Config IsNot Nothing AndAlso Patient_Config.Trim.Length > 0 AndAlso Patient_Config.ToUpper <> "-- Standard --".ToUpper Then
            My_Config = Patient_Config.Trim
        ElseIf Facil_Config IsNot Nothing AndAlso Facil_Config.Trim.Length > 0 AndAlso Facil_Config.ToUpper <> "-- Standard --".ToUpper Then
            My_Config = Facil_Config.Trim
        End If
        If Full_Config.Std Is Nothing OrElse Full_Config.Std.Count = 0 Then Exit Sub
        If My_Config.ToUpper = "-- Standard --".ToUpper Then
            Config.Std = Full_Config.Std(0)
        Else
            For Each S As Detailed_Config_Struc In Full_Config.Std
                If S.Config_Name.Trim.ToUpper = My_Config.ToUpper Then Config.Std = S
            Next
        End If
    End Sub

    ''' <summary>
    ''' The rows of Table in DB that Where selects, as one REPLACE statement per row for the
    ''' cloud database (values escaped), joined by ";".
    ''' </summary>
    Public Function Build_Statements_to_Replicate_To_Cloud(Table As String, DB As String, Where As String) As String
        Dim Statements As New List(Of String)
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, DB, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT * FROM " & Table & " " & Where
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader()
                While SQL.Rdr.Read()
                    Dim Cols As New List(Of String), Vals As New List(Of String)
                    For F As Integer = 0 To SQL.Rdr.FieldCount - 1
                        Cols.Add(SQL.Rdr.GetName(F))
                        If SQL.Rdr.IsDBNull(F) Then
                            Vals.Add("NULL")
                        ElseIf TypeOf SQL.Rdr(F) Is Date Then
                            Vals.Add("'" & Format(SQL.Rdr(F), "yyyy-MM-dd HH:mm:ss") & "'")
                        Else
                            Vals.Add("'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(SQL.Rdr(F).ToString) & "'")
                        End If
                    Next
                    Statements.Add("REPLACE INTO " & Table & " (" & String.Join(",", Cols) & ") VALUES (" & String.Join(",", Vals) & ")")
                End While
                SQL.Rdr.Close()
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
        Return String.Join(";", Statements)
    End Function

    ''' <summary>Runs the statements on the cloud database DB in one transaction.</summary>
    Public Sub Replicate_Data_To_Cloud(Statements As List(Of String), DB As String)
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Global.Common.SQL_Cls.Open_eMAR_Cloud_Connection(SQL.Conn, DB) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Trx = SQL.Conn.BeginTransaction()
            SQL.Cmd.Transaction = SQL.Trx
            Try
                For Each S As String In Statements
                    If S.Trim.Length = 0 Then Continue For
                    SQL.Cmd.CommandText = S
                    SQL.Cmd.ExecuteNonQuery()
                Next
                SQL.Trx.Commit()
            Catch ex As Exception
                Try : SQL.Trx.Rollback() : Catch : End Try
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, SQL.Cmd.CommandText, ex.Message)
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

End Module
