' Builds the rows and column layout of the patient medication grid and fills two related selectors
' on the patient screen. Return_Row_From_DrugInfo turns the drug entry form into an Object array
' ordered like Meds_Cols. Count_Icon_Columns scans the grid rows for status flags.
' Set_Icons_Grid_View stores that result in Med_Icones and rebuilds the IS_ icon columns from it.
' Reset_Filternames lists fixed set names followed by names read from the SETS table.
' Set_Intake_Times_View picks the single or multiple intake-time control from the GROUPS table,
' using the IDNO that Set_Icons_Grid_View may set.
Imports Common.SQL_Cls
Imports Common.Non_SQL
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types


Partial Module Patient_Info_Module

    Public Function Return_Row_From_DrugInfo(Pill_No As Integer) As Object()

        ' VB sizes the array by upper bound, so it has Meds_Cols.Count + 1 slots. Slot i matches
        ' Meds_Cols(i), and a column whose name matches no case below stays Nothing.
        Dim Line(Meds_Cols.Count) As Object
        Dim New_Form As String

        ' The ZZT checkbox overrides the chosen form, and Count_Icon_Columns flags a row as a
        ' treatment when its form starts with "ZZT".
        If DrugInfo.ZZT_chk.Checked Then
            New_Form = "ZZT"
        Else
            New_Form = DrugInfo.Drug_Form_List.Text
        End If

        For i = 0 To Meds_Cols.Count - 1

            Select Case Meds_Cols(i).ColName

                Case "RXNO"
                    Line(i) = DrugInfo.Rx_No.Text

                Case "NAME", "RXNAME"
                    Line(i) = DrugInfo.Drug_Name.Text

                Case "ORIG_RX_DATE"
                    ' Dates are written as yyyy-MM-dd strings, except HOLD_DATE below, which
                    ' stores the control's raw value.
                    Line(i) = Format(DrugInfo.Orig_Rx_Date.Value, "yyyy-MM-dd")

                Case "DESCRIPTION"
                    Line(i) = DrugInfo.Drug_Desc.Text

                Case "INSTRUCTIONS"
                    Line(i) = DrugInfo.Instructions.Text

                Case "NDC"
                    Line(i) = DrugInfo.NDC_COde.Text

                Case "MANUFACTURER"
                    Line(i) = DrugInfo.Drug_Mfg.Text

                Case "PRESCRIBER"
                    Line(i) = DrugInfo.Prescriber.Text

                Case "PRESC_ID"
                    Line(i) = DrugInfo.Presc_ID.Text

                Case "REPEATABILITY"
                    Line(i) = DrugInfo.Refills.Value.ToString

                Case "INTAKE_TIME"
                    Line(i) = DrugInfo_Module.Intake_Time

                Case "DRUG_FORM"
                    Line(i) = New_Form

                Case "SIDE_EFFECTS"
                    Line(i) = DrugInfo.Side_effects.Text

                Case "ON_HOLD"
                    ' A Boolean's ToString gives "True" or "False", so this stores "TRUE" or
                    ' "FALSE", the form Count_Icon_Columns compares against for the hold flag.
                    Line(i) = DrugInfo.On_Hold_CB.Checked.ToString.ToUpper

                Case "BRAND_NAME"
                    Line(i) = DrugInfo.Brand_Name.Text

                Case "IDNO"
                    Line(i) = IDNO

                Case "PILL_NO"
                    Line(i) = Pill_No.ToString

                Case "PRN_QTY"
                    Line(i) = DrugInfo.PRN_Days.Value.ToString

                Case "HOLD_DATE"
                    Line(i) = DrugInfo.On_Hold_Date.Value

                Case "START_DATE"
                    Line(i) = Format(DrugInfo.Start_Date.Value, "yyyy-MM-dd")

                Case "END_DATE"
                    Line(i) = Format(DrugInfo.End_Date.Value, "yyyy-MM-dd")

                Case "IMPRINT"
                    Line(i) = DrugInfo.Drug_Imprint.Text

                Case "AM_RECEIVED"
                    Line(i) = DrugInfo.Morning_Txt.Text

                Case "PM_RECEIVED"
                    Line(i) = DrugInfo.Noon_Txt.Text

                Case "SP_RECEIVED"
                    Line(i) = DrugInfo.Evening_Txt.Text

                Case "HS_RECEIVED"
                    Line(i) = DrugInfo.BedTime_Txt.Text

                Case "GENERIC_NAME"
                    Line(i) = DrugInfo.Generic_Name.Text

                Case "MAIN_INDICATION"
                    Line(i) = DrugInfo.Drug_Main_Ind.Text

                Case "RX_NOTE"
                    Line(i) = DrugInfo.Notes_Lbl.Text

                Case "SPC_PROCESS"
                    Line(i) = DrugInfo_Module.SPC_Process_Full

                Case "PROFILE_ONLY"
                    ' Profile and manual flags are stored as "Y" or "N", the values
                    ' Count_Icon_Columns tests after trimming and upper-casing.
                    If DrugInfo.PROFILE_ONLY.Checked Then
                        Line(i) = "Y"
                    Else
                        Line(i) = "N"
                    End If

                Case "MANUAL_INPUT"
                    If DrugInfo.Manual_Input.Checked Then
                        Line(i) = "Y"
                    Else
                        Line(i) = "N"
                    End If

                Case "AM_HOA"
                    Line(i) = DrugInfo_Module.AM_HOA_Full

                Case "PM_HOA"
                    Line(i) = DrugInfo_Module.PM_HOA_Full

                Case "SP_HOA"
                    Line(i) = DrugInfo_Module.SP_HOA_Full

                Case "HS_HOA"
                    Line(i) = DrugInfo_Module.HS_HOA_Full

                Case "CAUTION"
                    Line(i) = DrugInfo.Caution.Text

                Case "LNG_INSTR"
                    Line(i) = DrugInfo.FL_Instr.Text

                Case "CUSTOM1"
                    Line(i) = RX_Custom_Fields.TextBox1.Text

                Case "CUSTOM2"
                    Line(i) = RX_Custom_Fields.TextBox2.Text

                Case "CUSTOM3"
                    Line(i) = RX_Custom_Fields.TextBox3.Text

            End Select
        Next

        ' This runs after the loop, so the status and keep slots hold these values whatever column
        ' the loop matched at those positions.
        Line(Loc_Status) = Med_Action.Trim.ToUpper

        If Common.Run_In_LTC_Mode Then
            Line(Loc_Keep) = "Y"
        Else
            Line(Loc_Keep) = "N"
        End If

        Return Line

    End Function

    Public Sub Reset_Filternames()

        ' Clearing first stops repeated calls from piling up entries. The fixed names always come
        ' first, and database set names are appended after them.
        PatientInfo.Custom_Set.Items.Clear()
        PatientInfo.Custom_Set.Items.Add("-- Standard --")
        PatientInfo.Custom_Set.Items.Add("None (Default)")
        PatientInfo.Custom_Set.Items.Add("Jalrifen")
        PatientInfo.Custom_Set.Items.Add("#3 - Silver")
        PatientInfo.Custom_Set.Items.Add("#4 - Titanium")
        PatientInfo.Custom_Set.Items.Add("#5 - Med Photos Small")
        PatientInfo.Custom_Set.Items.Add("#6 - Med Photos Medium")
        PatientInfo.Custom_Set.Items.Add("#7 - Med Photos Large")


        Dim SQL_Setup As New SQL_Connectors(1)

        ' If the connection cannot be opened, the list keeps only the fixed entries.
        If Common.OpenConnection2(SQL_Setup.Conn, Common.Custom_DataBase, True, False) Then

            SQL_Setup.Cmd = SQL_Setup.Conn.CreateCommand

            SQL_Setup.Cmd.CommandText = "SELECT DISTINCT SET_NAME FROM SETS"

            ' A read error is swallowed, so names added before the failure stay in the list and
            ' the connection is still closed below.
            Try
                SQL_Setup.Rdr = SQL_Setup.Cmd.ExecuteReader

                While SQL_Setup.Rdr.Read

                    PatientInfo.Custom_Set.Items.Add(SQL_Setup.Rdr(0).ToString)

                End While

                SQL_Setup.Rdr.Close()

            Catch ex As Exception

            End Try

            SQL_Setup.Conn.Close()

        End If

        SQL_Setup.Dispose()


    End Sub

    ''' <summary>
    ''' Each flag becomes True when any row qualifies, and Max_Icons is the most flags found on a
    ''' single row. For example, a row that is PRN and expired (2) plus a row on hold (1) sets three
    ''' flags, with Max_Icons = 2.
    ''' </summary>
    Public Function Count_Icon_Columns() As Med_Icons_Struc

        Dim Return_Data As Med_Icons_Struc

        Return_Data.Is_PRN = False
        Return_Data.IS_onHold = False
        Return_Data.Is_Treatment = False
        Return_Data.Is_Profile = False
        Return_Data.Is_Expired = False
        Return_Data.Is_Manual = False
        Return_Data.Is_Controlled = False
        Med_Icones.Is_Hazardous = False
        Return_Data.Is_HOA_Err = False
        Return_Data.Max_Icons = 0


        For R = 0 To PatientInfo.Med_GridView.Rows.Count - 1

            Dim Count As Integer = 0

            ' All status checks are skipped below Med_Status 2, and then only the HOA check
            ' further down can add to a row's count.
            If Manual_Config.Med_Status >= 2 Then

                If PatientInfo.Med_GridView.Rows(R).Cells(Loc_Intake_Times).Value.ToString.StartsWith("PRN") Then
                    Return_Data.Is_PRN = True
                    Count += 1
                End If

                If PatientInfo.Med_GridView.Rows(R).Cells(Loc_RxForm).Value.ToString.StartsWith("ZZT") Then
                    Return_Data.Is_Treatment = True
                    Count += 1
                End If

                ' An end date of today or earlier counts as expired. A hold counts only while its
                ' hold date is still in the future and the hold cell reads "TRUE".
                If Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(R).Cells(Loc_End_Date).Value) <= Today Then
                    Return_Data.Is_Expired = True
                    Count += 1
                End If

                If Cmn_NonSQL.REturn_Date(PatientInfo.Med_GridView.Rows(R).Cells(Loc_Hold_Date).Value) > Today And
                    PatientInfo.Med_GridView.Rows(R).Cells(Loc_RxHold).Value.ToString.Trim.ToUpper = "TRUE" Then
                    Return_Data.IS_onHold = True
                    Count += 1
                End If

                If PatientInfo.Med_GridView.Rows(R).Cells(Loc_Profile).Value.ToString.Trim.ToUpper = "Y" Then
                    Return_Data.Is_Profile = True
                    Count += 1
                End If

                If PatientInfo.Med_GridView.Rows(R).Cells(Loc_Manual_Input).Value.ToString.Trim.ToUpper = "Y" Then
                    Return_Data.Is_Manual = True
                    Count += 1
                End If

                ' The NDC lookup runs only for codes of at least 9 trimmed characters. A blank
                ' schedule or group, or one equal to "N", does not count.
                If PatientInfo.Med_GridView.Rows(R).Cells(Loc_RxNDC).Value.ToString.Trim.Length >= 9 Then

                    Dim ndc_tst As NDCData_Struc = Main_Module.Get_NDC(PatientInfo.Med_GridView.Rows(R).Cells(Loc_RxNDC).Value.ToString)

                    If ndc_tst.CSA_Schedule.Trim.Length > 0 And ndc_tst.CSA_Schedule <> "N" Then
                        Return_Data.Is_Controlled = True
                        Count += 1
                    End If

                    If ndc_tst.HD_Group.Trim.Length > 0 And ndc_tst.HD_Group <> "N" Then
                        Return_Data.Is_Hazardous = True
                        Count += 1
                    End If

                End If

            End If

            'Not Profiles nor LTC

            '14609
            If Cmn_NonSQL.Is_eMAR_Patient(PatientInfo.Fac_ID.Text, Config.Common.Facilities, Common.Run_In_LTC_Mode, False) And Not Common.Run_In_LTC_Mode Then

                ' This check runs only for eMAR patients outside LTC mode and only for rows
                ' Valid_Line accepts. Any In_Facility_Schedule result other than "1111" flags an
                ' HOA error.
                If Valid_Line(PatientInfo.Med_GridView.Rows(R)) Then

                    If In_Facility_Schedule(CStr(PatientInfo.Med_GridView.Rows(R).Cells(Loc_AM_HOA).Value),
                                                CStr(PatientInfo.Med_GridView.Rows(R).Cells(Loc_PM_HOA).Value),
                                                CStr(PatientInfo.Med_GridView.Rows(R).Cells(Loc_SP_HOA).Value),
                                                CStr(PatientInfo.Med_GridView.Rows(R).Cells(Loc_HS_HOA).Value),
                                                CStr(PatientInfo.Med_GridView.Rows(R).Cells(Loc_Intake_Times).Value)) <> "1111" Then

                        Return_Data.Is_HOA_Err = True
                        Count += 1

                    End If

                End If


            End If



            '05055 - end of change

            If Count > Return_Data.Max_Icons Then
                ' Count starts at zero for each row, so this keeps the per-row maximum, not a
                ' total across rows.
                Return_Data.Max_Icons = Count
            End If

        Next

        Return Return_Data

    End Function

    ''' <summary>
    ''' Rebuilds the trailing icon columns of Meds_Cols from a fresh scan of the grid, so calling it
    ''' again replaces the old IS_ entries instead of adding more.
    ''' </summary>
    Public Sub Set_Icons_Grid_View()

        Dim Line As Common.Non_SQL.GridView_Struc

        Dim Icon_Col As Integer = 0

        ' Outside "New" mode, IDNO comes from the selected row of Main.DataGridView2, so a row
        ' must be selected there.
        If Action <> "New" Then
            IDNO = CInt(Main.DataGridView2.SelectedRows(0).Cells(IDNO_Loc).Value.ToString)
        End If

        Med_Icones = Count_Icon_Columns()

        ' The same Line value is reused for all eight columns. Only View_Name, Col_loc and
        ' Viewable change, so every icon column has an empty ColName and width 20.
        Line.ColName = ""
        Line.Viewable = True
        Line.Size = 20

        ' Removing inside the For shifts the indexes and shrinks the count, so each pass removes
        ' one IS_ column and restarts. A pass that finds none reaches Exit While.
        While True

            For I = 0 To Meds_Cols.Count - 1

                If Meds_Cols(I).View_Name.StartsWith("IS_") Then
                    Meds_Cols.RemoveAt(I)
                    GoTo Loop_Stop
                End If

            Next

            Exit While

Loop_Stop:

        End While


        ' Columns are numbered 1 to 8 in this fixed order, and column n is visible only when
        ' Max_Icons >= n. With Max_Icons = 2, only the IS_PRN and IS_EXPIRED slots show, whichever
        ' flags the rows carry.
        Line.View_Name = "IS_PRN"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Line.View_Name = "IS_EXPIRED"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.View_Name = "IS_ONHOLD"
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Line.View_Name = "IS_PROFILE"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Line.View_Name = "IS_TREATMENT"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Line.View_Name = "IS_MANUAL"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Line.View_Name = "IS_CONTROLLED"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

        Line.View_Name = "IS_HOA_ERR"
        Icon_Col += 1
        Line.Col_loc = Icon_Col
        Line.Viewable = Med_Icones.Max_Icons >= Icon_Col

        Meds_Cols.Add(Line)

    End Sub

    ''' <summary>
    ''' Shows the single intake-time box by default and switches to the multiple-times control when
    ''' the patient's GROUPS rows hold more than one distinct intake time.
    ''' </summary>
    Public Sub Set_Intake_Times_View()

        Dim SQL_Setup As New SQL_Connectors(1)

        Try

        PatientInfo.Intake_Times.Visible = True
        PatientInfo.Mult_Intake_Times.Visible = False

        If Common.OpenConnection2(SQL_Setup.Conn, Common.Manual_Interface_DataBase, True, False) Then

            SQL_Setup.Cmd = SQL_Setup.Conn.CreateCommand

            ' IDNO is concatenated straight into the SQL text, so it must already be set for the
            ' current patient.
            SQL_Setup.Cmd.CommandText = " SELECT COALESCE(COUNT(DISTINCT INTAKE_TIMES),0) FROM GROUPS "

            SQL_Setup.Cmd.CommandText &= " WHERE IDNO = " & IDNO.ToString

            Dim Intake_Times_Count As Integer = 0

            ' The handler is detached so the selection and text changes made below do not fire
            ' Change_Intake_Times_Index. The Finally block reattaches it even when the query
            ' throws.
            RemoveHandler PatientInfo.Intake_Times.SelectedIndexChanged, AddressOf Change_Intake_Times_Index

            Try

            Intake_Times_Count = CInt(SQL_Setup.Cmd.ExecuteScalar)

            ' The multi control is placed 10 pixels to the right of the label's right edge. For
            ' example, a label at X 100 with width 80 puts it at X 190.
            If Intake_Times_Count > 1 Then

                PatientInfo.Intake_Times.SelectedIndex = 0
                PatientInfo.Intake_Times.Visible = False
                PatientInfo.Mult_Intake_Times.Visible = True

                Dim Loc_Point As Point

                Loc_Point = PatientInfo.Intake_Times_Lbl.Location
                Loc_Point.X += PatientInfo.Intake_Times_Lbl.Size.Width + 10

                PatientInfo.Mult_Intake_Times.Location = Loc_Point

            ElseIf Intake_Times_Count = 1 Then

                ' With exactly one distinct value, the same command is reused to fetch that value
                ' into the box. With zero, the defaults set at the start stay.
                SQL_Setup.Cmd.CommandText = " SELECT DISTINCT INTAKE_TIMES FROM GROUPS WHERE IDNO = " & IDNO.ToString

                PatientInfo.Intake_Times.Visible = True
                PatientInfo.Mult_Intake_Times.Visible = False

                PatientInfo.Intake_Times.Text = CStr(SQL_Setup.Cmd.ExecuteScalar)


            End If

            Finally

            AddHandler PatientInfo.Intake_Times.SelectedIndexChanged, AddressOf Change_Intake_Times_Index


            SQL_Setup.Conn.Close()

            End Try

        End If

        Finally

        ' Dispose runs in the outer Finally, so the connectors are released even if opening or
        ' querying fails. There is no Catch, so the exception still reaches the caller.
        SQL_Setup.Dispose()

        End Try

    End Sub

End Module
