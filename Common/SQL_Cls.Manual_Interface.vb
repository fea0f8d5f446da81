' Reads and writes the manual-interface settings kept as ITEM, VALUECHAR and VALUEINT rows in the
' MAN_CONFIG table of Manual_Interface_DataBase. Load_Manual_Config starts a Manual_Cfg_Struc from
' built-in defaults and overrides them from the stored rows. It then passes each grid's fixed
' column set through Refresh_Man_Config and renumbers the positioned columns. Save_GridView and
' Save_MI_FormSize_And_Loc each replace all rows of one ITEM inside a single transaction, writing
' the "##"-joined text that Load_Manual_Config splits again. Each method works on its own
' SQLite_Connectors instance and reports database errors through Send_Error.
Imports System.Reflection
Imports System.Data.SQLite
Imports Non_SQL

Partial Public Class SQL_Cls : Implements IDisposable

#Region "CLASS ELEMENTS"

#End Region

#Region "Manual Interface"

    ''' <summary>
    ''' Builds the configuration in three stages: defaults, then stored rows, then the fixed column
    ''' lists. Any exception inside the outer Try is reported and the struct is returned as far as
    ''' it was filled, so callers always get a value.
    ''' </summary>
    Public Function Load_Manual_Config() As Manual_Cfg_Struc
        ' Start time captured on entry and handed to Log_Debug at the end.
        Dim NOW_Renamed As Date = Now
        Dim Return_Var As New Manual_Cfg_Struc
        Dim SQLs As New SQLite_Connectors(1)

        Try
            ' These defaults survive for any setting that has no MAN_CONFIG row, and also when the
            ' database cannot be opened.
            Return_Var.Man_Int_Med_Sort = "NDC"
            Return_Var.Man_Int_Med_Grid_Sort = "NDC"
            Return_Var.Man_Int_Med_Sort_Order = "A"
            Return_Var.Man_Int_Patient_Sort = "LASTNAME"
            Return_Var.Man_Int_Patient_Sort_Order = "A"
            Return_Var.Man_Int_Print_Sort = "LASTNAME"
            Return_Var.Man_Int_Print_Sort_Order = "A"
            Return_Var.MI_PRTSEL_MAR = True
            Return_Var.MI_PRTSEL_POS = True
            Return_Var.MI_PRTSEL_MOR = False
            Return_Var.MI_PRTSEL_POC = False
            Return_Var.MI_PRTSEL_MDC = True
            Return_Var.MI_PRTSEL_MVR = True
            Return_Var.MI_PRTSEL_RxList = False
            Return_Var.MI_PRTSEL_Profile = False
            Return_Var.MI_PRTSEL_Prn_Sheet = False
            Return_Var.MI_PRTSEL_MFR = False
            Return_Var.MI_PRTSEL_Ctrl_Drug = False
            Return_Var.Manual_Int_Log = False
            Return_Var.Man_Int_Main = New List(Of GridView_Struc)
            Return_Var.Man_Int_Meds = New List(Of GridView_Struc)
            Return_Var.Man_Int_Prt_Sel = New List(Of GridView_Struc)
            ' Default windows are centred on the screen. For example, on a 1920x1080 screen
            ' PatientInfo gets X = (1920-872)/2 = 524 and Y = CInt(201.5) = 202, because CInt
            ' rounds halves to even.
            Dim locSize As New Size
            locSize.Width = 872
            locSize.Height = 677
            Return_Var.PatientInfo_Size = locSize
            Return_Var.PatientInfo_Loc = New Point(CInt((My.Computer.Screen.Bounds.Width - locSize.Width) / 2), CInt((My.Computer.Screen.Bounds.Height - locSize.Height) / 2))
            ' Size is a structure, so reusing locSize here does not alter the PatientInfo_Size
            ' already assigned. Main is centred the same way: on 1920x1080 that gives (520,
            ' CInt(284.5) = 284).
            locSize.Width = 880
            locSize.Height = 511
            Return_Var.Main_Size = locSize
            Return_Var.Main_Loc = New Point(CInt((My.Computer.Screen.Bounds.Width - locSize.Width) / 2), CInt((My.Computer.Screen.Bounds.Height - locSize.Height) / 2))
            Return_Var.Med_Status = 3
            Return_Var.Med_No = False
            Return_Var.Show_Active_Only = False
            Return_Var.Show_Only_Zentaza_Meds = False

            ' If the connection does not open, the reading is skipped, but the fixed column lists
            ' below are still applied to the empty grid lists.
            If OpenConnection2(SQLs.Conn, Manual_Interface_DataBase, True, True) Then
                SQLs.Cmd = SQLs.Conn.CreateCommand
                ' Rows come grouped by ITEM, then by VALUEINT ascending. Columns of one view
                ' therefore arrive in stored-position order.
                SQLs.Cmd.CommandText = "SELECT ITEM, VALUECHAR, VALUEINT FROM MAN_CONFIG ORDER BY 1,3"
                ' Tracks whether ExecuteReader succeeded, so a failed query skips the loop but
                ' still reaches the close calls.
                Dim Reader_Opened As Boolean = False
                Try
                    SQLs.Reader = SQLs.Cmd.ExecuteReader
                    Reader_Opened = True
                Catch ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod().Name, SQLs.Cmd.CommandText, ex.Message)
                End Try
                If Reader_Opened Then
                    While SQLs.Reader.Read
                        Dim WorkString As String = SQLs.Reader.Item(0).ToString
                        Dim ValueString As String = SQLs.Reader.Item(1).ToString
                        ' A NULL or non-numeric VALUEINT makes CInt throw. That jumps to the outer
                        ' Catch, so the remaining rows and all the column setup below are skipped
                        ' for that load.
                        Dim ValueInt As Integer = CInt(SQLs.Reader.Item(2))
                        If WorkString = "MAN INT VIEW MAIN" Then
                            ' Two layouts are accepted. With three or more parts, part 0 is the
                            ' name, part 2 is the visibility flag, part 3 (only when exactly four
                            ' parts) is the size, and part 1 is not read. With exactly two parts
                            ' ("name##size", the layout Save_GridView writes), the entry goes
                            ' through Refresh_Man_Config. A single-part value is ignored.
                            Dim Work As String() = Split(ValueString, "##")
                            If Work.Length >= 3 Then
                                Dim WorkGridView As GridView_Struc
                                WorkGridView.Col_loc = ValueInt
                                WorkGridView.Colname = Work(0)
                                WorkGridView.Size = -1
                                ' With five or more parts Size stays -1. For example,
                                ' "PID##x##TRUE##90" gives Size 90, while "PID##x##TRUE" gives -1.
                                If Work.Length = 4 Then WorkGridView.Size = CInt(Work(3))
                                ' The flag is compared case-insensitively. Any value other than
                                ' "TRUE" drops the column without a Refresh_Man_Config call.
                                If Work(2).ToString.ToUpper = "TRUE" Then
                                    Return_Var.Man_Int_Main.Add(WorkGridView)
                                End If
                            ElseIf Work.Length = 2 Then
                                Dim WorkGridView As GridView_Struc
                                WorkGridView.Col_loc = ValueInt
                                WorkGridView.Colname = Work(0)
                                WorkGridView.Size = CInt(Work(1))
                                ' Passed with False, the same flag the fixed default columns use
                                ' further down.
                                Refresh_Man_Config(Return_Var.Man_Int_Main, WorkGridView, False)
                            End If


                        ElseIf WorkString = "MAN INT VIEW MEDS" Then
                            ' Same parsing as the main view, feeding Man_Int_Meds.
                            Dim Work As String() = Split(ValueString, "##")
                            If Work.Length >= 3 Then
                                Dim WorkGridView As GridView_Struc
                                WorkGridView.Col_loc = ValueInt
                                WorkGridView.Colname = Work(0)
                                WorkGridView.Size = -1
                                If Work.Length = 4 Then WorkGridView.Size = CInt(Work(3))
                                If Work(2).ToString.ToUpper = "TRUE" Then
                                    Return_Var.Man_Int_Meds.Add(WorkGridView)
                                End If
                            ElseIf Work.Length = 2 Then
                                Dim WorkGridView As GridView_Struc
                                WorkGridView.Col_loc = ValueInt
                                WorkGridView.Colname = Work(0)
                                WorkGridView.Size = CInt(Work(1))
                                Refresh_Man_Config(Return_Var.Man_Int_Meds, WorkGridView, False)
                            End If

                        ElseIf WorkString = "MAN INT VIEW PRTSEL" Then
                            ' Same parsing again, feeding Man_Int_Prt_Sel.
                            Dim Work As String() = Split(ValueString, "##")
                            If Work.Length >= 3 Then
                                Dim WorkGridView As GridView_Struc
                                WorkGridView.Col_loc = ValueInt
                                WorkGridView.Colname = Work(0)
                                WorkGridView.Size = -1
                                If Work.Length = 4 Then WorkGridView.Size = CInt(Work(3))
                                If Work(2).ToString.ToUpper = "TRUE" Then
                                    Return_Var.Man_Int_Prt_Sel.Add(WorkGridView)
                                End If
                            ElseIf Work.Length = 2 Then
                                Dim WorkGridView As GridView_Struc
                                WorkGridView.Col_loc = ValueInt
                                WorkGridView.Colname = Work(0)
                                WorkGridView.Size = CInt(Work(1))
                                Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, WorkGridView, False)
                            End If

                        ElseIf WorkString = "PATIENT SORT" Then
                            ' Sort keys and orders are taken verbatim from VALUECHAR, with no
                            ' check against known column names.
                            Return_Var.Man_Int_Patient_Sort = ValueString

                        ElseIf WorkString = "PRINT SORT" Then
                            Return_Var.Man_Int_Print_Sort = ValueString

                        ElseIf WorkString = "MED SORT" Then
                            Return_Var.Man_Int_Med_Sort = ValueString

                        ElseIf WorkString = "MED GRID SORT" Then
                            Return_Var.Man_Int_Med_Grid_Sort = ValueString

                        ElseIf WorkString = "PATIENT SORT ORDER" Then
                            Return_Var.Man_Int_Patient_Sort_Order = ValueString

                        ElseIf WorkString = "PRINT SORT ORDER" Then
                            Return_Var.Man_Int_Print_Sort_Order = ValueString

                        ElseIf WorkString = "MED SORT ORDER" Then
                            Return_Var.Man_Int_Med_Sort_Order = ValueString

                        ElseIf WorkString = "MAN INT PRTSEL MAR" Then
                            ' The comparison is exact and case-sensitive, so "TRUE" or "true" sets
                            ' the option to False. This differs from the grid visibility flag
                            ' above.
                            Return_Var.MI_PRTSEL_MAR = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL POS" Then
                            Return_Var.MI_PRTSEL_POS = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL MOR" Then
                            Return_Var.MI_PRTSEL_MOR = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL POC" Then
                            Return_Var.MI_PRTSEL_POC = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL MDC" Then
                            Return_Var.MI_PRTSEL_MDC = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL MVR" Then
                            Return_Var.MI_PRTSEL_MVR = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL RXLIST" Then
                            Return_Var.MI_PRTSEL_RxList = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL PROFILE" Then
                            Return_Var.MI_PRTSEL_Profile = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL PRN_SHEET" Then
                            Return_Var.MI_PRTSEL_Prn_Sheet = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL MFR" Then
                            Return_Var.MI_PRTSEL_MFR = (ValueString = "True")

                        ElseIf WorkString = "MAN INT PRTSEL CTRL DRUG" Then
                            Return_Var.MI_PRTSEL_Ctrl_Drug = (ValueString = "True")

                        ElseIf WorkString = "MED NO" Then
                            Return_Var.Med_No = (ValueString = "True")

                        ElseIf WorkString = "SHOW_ACTIVE" Then
                            Return_Var.Show_Active_Only = (ValueString = "True")

                        ElseIf WorkString = "SHOW_ZENTAZA" Then
                            Return_Var.Show_Only_Zentaza_Meds = (ValueString = "True")

                        ElseIf WorkString = "MED STATUS" Then
                            ' Med_Status is the one scalar setting read from VALUEINT rather than
                            ' VALUECHAR.
                            Return_Var.Med_Status = ValueInt

                        ElseIf WorkString = "PATIENTINFO" Then
                            ' Expects "width##height##x##y", the layout Save_MI_FormSize_And_Loc
                            ' writes. For example, "900##600##10##20" sets size 900x600 at
                            ' (10,20). With two or three parts only the size changes, and the
                            ' location stays the one centred on the default size.
                            Dim Work As String() = Split(ValueString, "##")
                            If Work.Length >= 4 Then
                                Dim locPoint As New Point
                                locSize.Width = CInt(Work(0))
                                locSize.Height = CInt(Work(1))
                                Return_Var.PatientInfo_Size = locSize
                                locPoint.X = CInt(Work(2))
                                locPoint.Y = CInt(Work(3))
                                Return_Var.PatientInfo_Loc = locPoint
                            ElseIf Work.Length >= 2 Then
                                locSize.Width = CInt(Work(0))
                                locSize.Height = CInt(Work(1))
                                Return_Var.PatientInfo_Size = locSize
                            End If

                        ElseIf WorkString = "MAIN" Then
                            ' Same layout and fallback as PATIENTINFO, applied to the main window.
                            Dim Work As String() = Split(ValueString, "##")
                            If Work.Length >= 4 Then
                                Dim locPoint As New Point
                                locSize.Width = CInt(Work(0))
                                locSize.Height = CInt(Work(1))
                                Return_Var.Main_Size = locSize
                                locPoint.X = CInt(Work(2))
                                locPoint.Y = CInt(Work(3))
                                Return_Var.Main_Loc = locPoint
                            ElseIf Work.Length >= 2 Then
                                locSize.Width = CInt(Work(0))
                                locSize.Height = CInt(Work(1))
                                Return_Var.Main_Size = locSize
                            End If
                        End If
                    End While
                End If
                ' Reader close is wrapped so that a failure there, such as when the reader never
                ' opened, cannot skip closing the connection.
                Try : SQLs.Reader.Close() : Catch : End Try
                SQLs.Conn.Close()
            End If

            SQLs.Dispose()

            'In case the user has another version of ManualInterface 
            Dim locGV As GridView_Struc
            ' locGV is reused for every call below. This Size of -1 carries into all Man_Int_Main
            ' entries until it is reset for the meds list.
            locGV.Size = -1
            ' LOCKED is offered only when the application's major version is 10 or higher and the
            ' stored view lacks it. Its position 0 is turned into its sorted index plus one by the
            ' renumbering loop.
            If My.Application.Info.Version.Major >= 10 Then
                Dim FoundLocked As Boolean = False
                For ii = 0 To Return_Var.Man_Int_Main.Count - 1
                    If Return_Var.Man_Int_Main(ii).Colname = "LOCKED" Then FoundLocked = True
                Next
                If Not FoundLocked Then
                    locGV.Colname = "LOCKED"
                    locGV.Col_loc = 0
                    Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
                End If
            End If

            ' The fixed patient columns are passed on every load, whether or not they were read
            ' from the database. Refresh_Man_Config decides how each one combines with existing
            ' entries.
            locGV.Colname = "LASTNAME"
            locGV.Col_loc = 2
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "FIRSTNAME"
            locGV.Col_loc = 3
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "PID"
            locGV.Col_loc = 4
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "BIRTHDATE"
            locGV.Col_loc = 5
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "FACILITY_ID"
            locGV.Col_loc = 6
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "ADRESS1"
            ' Col_loc -1 carries into every following call up to the sort, so all these columns
            ' get -1. The renumbering loop leaves such entries untouched.
            locGV.Col_loc = -1
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "ADRESS2"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "CITY"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "STATE"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "ZIP"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "PHONE"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "BIRTHNAME"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "LOC"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "LANGUAGE"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "COMMENT"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "OTHER_INFO"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "ALLERGIES"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "SEX"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "DIAGNOSIS"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "PATIENT_DOCTOR"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "LAST_DISP_DATE"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "INTAKE_TIMES"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "CUSTOM_SET"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "SUSPEND"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "CONFIG_NAME"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "CONFIG_NAME"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            locGV.Colname = "ADDINFO"
            Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, False)
            ' Ordering uses GridView_Struc's own comparison, and the renumbering below relies on
            ' the resulting list order.
            Return_Var.Man_Int_Main.Sort()
            ' Gives each positioned column a 1-based position equal to its list index. For
            ' example, an entry with Col_loc 0 at index 0 is rewritten as 1, while Col_loc 2 at
            ' index 1 is left alone.
            For ii = 0 To Return_Var.Man_Int_Main.Count - 1
                If Return_Var.Man_Int_Main(ii).Col_loc >= 0 And Return_Var.Man_Int_Main(ii).Col_loc <> ii + 1 Then
                    locGV = Return_Var.Man_Int_Main(ii)
                    locGV.Col_loc = ii + 1
                    ' Unlike the additions above, the renumbered entry is passed with True.
                    Refresh_Man_Config(Return_Var.Man_Int_Main, locGV, True)
                End If
            Next

            ' Size and Col_loc must be reset here, because the loop above may have copied a stored
            ' main-grid entry, with its own size, into locGV.
            locGV.Colname = "NDC"
            locGV.Size = -1
            locGV.Col_loc = 1
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "RXNAME"
            locGV.Col_loc = 2
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "DRUG_FORM"
            locGV.Col_loc = 3
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "DESCRIPTION"
            locGV.Col_loc = 4
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "RXNO"
            locGV.Col_loc = 5
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "PRESCRIBER"
            locGV.Col_loc = 6
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "INSTRUCTIONS"
            locGV.Col_loc = 7
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            ' From here on every meds column is passed with Col_loc -1 and Size -1.
            locGV.Colname = "ON_HOLD"
            locGV.Col_loc = -1
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "MANUFACTURER"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "REPEATABILITY"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "INTAKE_TIME"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "BRAND_NAME"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "PRN_QTY"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "HOLD_DATE"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "IMPRINT"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "GENERIC_NAME"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "MAIN_INDICATION"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            locGV.Colname = "PILL_NO"
            Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, False)
            ' Same sort and renumbering as for the main grid, now over the meds list.
            Return_Var.Man_Int_Meds.Sort()
            For ii = 0 To Return_Var.Man_Int_Meds.Count - 1
                If Return_Var.Man_Int_Meds(ii).Col_loc >= 0 And Return_Var.Man_Int_Meds(ii).Col_loc <> ii + 1 Then
                    locGV = Return_Var.Man_Int_Meds(ii)
                    locGV.Col_loc = ii + 1
                    Refresh_Man_Config(Return_Var.Man_Int_Meds, locGV, True)
                End If
            Next

            ' The print-selection list uses Size 0 instead of -1. Col_loc is reset because locGV
            ' may hold a copied meds entry. This list is not sorted or renumbered afterwards.
            locGV.Col_loc = -1
            locGV.Size = 0
            locGV.Colname = "LOC"
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "SEX"
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "PATIENT_DOCTOR"
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "BIRTHNAME"
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "LAST_DISP_DATE"
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            ' Only these five print-selection columns get explicit positions, 1 to 5.
            locGV.Colname = "LASTNAME"
            locGV.Col_loc = 1
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "FIRSTNAME"
            locGV.Col_loc = 2
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "PID"
            locGV.Col_loc = 3
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "BIRTHDATE"
            locGV.Col_loc = 4
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
            locGV.Colname = "FACILITY_ID"
            locGV.Col_loc = 5
            Refresh_Man_Config(Return_Var.Man_Int_Prt_Sel, locGV, False)
        Catch ex As Exception
            ' Reports the text of the last command prepared, which for failures after the read is
            ' the MAN_CONFIG query.
            Send_Error(MethodBase.GetCurrentMethod().Name, SQLs.Cmd.CommandText, ex.Message)
        End Try

        ' Runs after both the normal path and the Catch.
        Log_Debug(MethodBase.GetCurrentMethod().Name, NOW_Renamed, "")
        Return Return_Var
    End Function
    ''' <summary>
    ''' Replaces every MAN_CONFIG row whose ITEM equals View with one row per named entry of Liste.
    ''' Returns False when the connection fails to open or the delete or any insert fails; in those
    ''' cases nothing is committed. An empty Liste commits just the delete, leaving no stored rows
    ''' for View.
    ''' </summary>
    Public Function Save_GridView(ByVal Liste As List(Of GridView_Struc), ByVal View As String) As Boolean
        Dim NOW_Renamed As Date = Now
        Dim SQLs As New SQLite_Connectors(1)
        Dim return_var As Boolean = True
        If OpenConnection2(SQLs.Conn, Manual_Interface_DataBase, True, True) Then
            SQLs.Cmd = SQLs.Conn.CreateCommand
            ' The delete and all inserts share one transaction, so the view is either fully
            ' replaced or left as it was.
            SQLs.Transaction = SQLs.Conn.BeginTransaction
            SQLs.Cmd.Transaction = SQLs.Transaction
            SQLs.Cmd.CommandText = "DELETE FROM MAN_CONFIG WHERE ITEM = @ITEM"
            SQLs.Cmd.Parameters.AddWithValue("@ITEM", View)
            Try
                ' The delete stays in the same transaction as the inserts, so a later rollback
                ' restores the rows of View.
                SQLs.Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, SQLs.Cmd.CommandText, ex.Message)
                return_var = False
            End Try

            ' Inserts are attempted only if the delete succeeded.
            If return_var = True Then
                For ii = 0 To Liste.Count - 1
                    ' Entries whose name is empty or only spaces are not saved, so fewer rows than
                    ' Liste.Count may be written.
                    If CStr(Liste(ii).Colname).Trim.Length > 0 Then
                        Try
                            ' The parameters are re-added on every pass. Clearing first removes
                            ' the delete's or the previous row's values.
                            SQLs.Cmd.Parameters.Clear()
                            ' Col_loc is an Integer placed in the SQL text as VALUEINT. For
                            ' example, Col_loc 3 gives "VALUES (@ITEM, @VALUECHAR, 3,'Y')".
                            SQLs.Cmd.CommandText = "INSERT INTO MAN_CONFIG " & _
                                                   " (ITEM, VALUECHAR, VALUEINT, KEEP) " & _
                                                   " VALUES (@ITEM, @VALUECHAR, " & _
                                                   Liste(ii).Col_loc.ToString & ",'Y')"
                            SQLs.Cmd.Parameters.AddWithValue("@ITEM", View)
                            ' Writes the two-part "name##size" text. For example, "RXNAME##120" is
                            ' read back through the two-part branch of Load_Manual_Config, which
                            ' carries no visibility flag.
                            SQLs.Cmd.Parameters.AddWithValue("@VALUECHAR", Liste(ii).Colname & "##" & Liste(ii).Size.ToString)
                            SQLs.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            ' After a failed insert the loop still tries the remaining entries.
                            ' The final rollback discards them all the same.
                            Send_Error(MethodBase.GetCurrentMethod().Name, SQLs.Cmd.CommandText, ex.Message)
                            return_var = False
                        End Try
                    End If
                Next
            End If

            ' The result is fixed before this point. Errors from Commit or Rollback are suppressed
            ' and do not change it.
            If return_var = True Then
                Try
                    SQLs.Transaction.Commit()
                Catch : End Try
            Else
                Try
                    SQLs.Transaction.Rollback()
                Catch : End Try
            End If

            ' The connection is closed whether the transaction was committed or rolled back.
            SQLs.Conn.Close()
        Else
            ' No transaction was started, so only the connector is disposed.
            return_var = False
        End If
        SQLs.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod().Name, NOW_Renamed, "")
        Return return_var
    End Function
    ''' <summary>
    ''' Stores one window's size and location as the single row for ITEM Form. Load_Manual_Config
    ''' reads these rows back only for the items "PATIENTINFO" and "MAIN".
    ''' </summary>
    Public Function Save_MI_FormSize_And_Loc(ByVal Form As String, ByVal FormSize As System.Drawing.Size, Loc As Point) As Boolean
        Dim NOW_Renamed As Date = Now
        Dim SQLs As New SQLite_Connectors(1)
        Dim return_var As Boolean = True
        If OpenConnection2(SQLs.Conn, Manual_Interface_DataBase, True, True) Then
            SQLs.Cmd = SQLs.Conn.CreateCommand
            SQLs.Transaction = SQLs.Conn.BeginTransaction
            SQLs.Cmd.Transaction = SQLs.Transaction
            SQLs.Cmd.CommandText = "DELETE FROM MAN_CONFIG WHERE ITEM = @ITEM"
            SQLs.Cmd.Parameters.AddWithValue("@ITEM", Form)
            Try
                SQLs.Cmd.ExecuteNonQuery()
                ' As in Save_GridView, the delete stays in the insert's transaction, so a failed
                ' insert keeps the stored row of Form.
            Catch ex As Exception
                Send_Error(MethodBase.GetCurrentMethod().Name, SQLs.Cmd.CommandText, ex.Message)
                return_var = False
            End Try

            If return_var = True Then
                Try
                    ' Clears the delete's @ITEM so that adding it again for the insert does not
                    ' duplicate the parameter.
                    SQLs.Cmd.Parameters.Clear()
                    SQLs.Cmd.CommandText = "INSERT INTO MAN_CONFIG " & _
                                           " (ITEM, VALUECHAR, VALUEINT, KEEP) " & _
                                           " VALUES (@ITEM, @VALUECHAR, 0,'Y')"
                    SQLs.Cmd.Parameters.AddWithValue("@ITEM", Form)
                    ' For example, Size 900x600 at Point (10,20) is stored as "900##600##10##20",
                    ' with VALUEINT 0. This is the four-part layout the load parses into both size
                    ' and location.
                    SQLs.Cmd.Parameters.AddWithValue("@VALUECHAR", FormSize.Width.ToString & "##" & _
                                           FormSize.Height.ToString & "##" & Loc.X.ToString & "##" & Loc.Y.ToString)
                    SQLs.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(MethodBase.GetCurrentMethod().Name, SQLs.Cmd.CommandText, ex.Message)
                    return_var = False
                End Try
            End If

            ' Same commit or rollback handling as Save_GridView: the returned flag reflects only
            ' the delete and the insert.
            If return_var = True Then
                Try
                    SQLs.Transaction.Commit()
                Catch : End Try
            Else
                Try
                    SQLs.Transaction.Rollback()
                Catch : End Try
            End If

            SQLs.Conn.Close()
        Else
            return_var = False
        End If
        SQLs.Dispose()

        Log_Debug(MethodBase.GetCurrentMethod().Name, NOW_Renamed, "")
        Return return_var
    End Function
#End Region

End Class
