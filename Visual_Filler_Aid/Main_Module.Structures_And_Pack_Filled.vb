' Supports the pick-to-light filling screen: data structures for rack drawers and filler pages,
' plus event handlers for the form. The pass buttons shift Flash_Pass_Number by one and rebuild
' the pick-to-light matrix for that pass. The pack-filled handler checks that every medication row
' is green before it touches any database. It then marks the patient's HISTORY row as filled and
' writes one PTL_RACK_STATS row per medication into the stats database. The rack details in each
' stats row are looked up by NDC in NDC_Rack_List.
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient

Partial Module Main_Module

    Public Structure Jour_Col_Struc
        Dim Jour As Integer
        Dim Col As Integer
    End Structure

    ''' <summary>
    ''' Sorting these values orders them by drawer number. obj is read late-bound, so it must expose
    ''' a drawer_no member.
    ''' </summary>
    Public Structure PTL_Rack_Struc : Implements IComparable
        Dim Drawer_No As Integer
        Dim NDC As String
        Dim Name As String
        Dim Vacuum_Strength As Integer
        Dim Unit As Char
        Dim Barcode As String
        Dim Batch As String
        Dim Expiry As Date
        Dim Pill_Bottle As String

        Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Return Drawer_No.CompareTo(obj.drawer_no)
        End Function
    End Structure

   

    ''' <summary>
    ''' Returns True as soon as any day in the inclusive range Day_Min..Day_Max has a nonzero
    ''' Pill_Days entry for TP. For example, 0 to 6 checks seven days. If Day_Min is greater than
    ''' Day_Max, the loop never runs and the result is False.
    ''' </summary>
    Function Pill_That_TP(ByVal TP As Integer, ByVal Day_Min As Integer, ByVal Day_Max As Integer) As Boolean
        For i = Day_Min To Day_Max
            If Pill_Days(TP, i) <> 0 Then
                Return True
            End If
        Next
        Return False
    End Function
    Public Structure Pass_Days
        Dim Min_Day As Integer
        Dim Max_Day As Integer
    End Structure
    Private Sub Next_Btn_Click(sender As Object, e As EventArgs)
        ' When VFA_DATA holds entries, the matrix is always built as "UNIVERSAL". Otherwise the
        ' print detail text chooses the layout. Prev_Btn_Click mirrors this with -1.
        Flash_Pass_Number += 1
        If VFA_DATA.Count > 0 Then
            Build_Pick_To_Light_Matrix("UNIVERSAL", Form1.Hist_Nb_Cells.Text, Flash_Pass_Number)
        Else
            Build_Pick_To_Light_Matrix(Form1.Hist_Print_Detail.Text, Form1.Hist_Nb_Cells.Text, Flash_Pass_Number)
        End If
    End Sub

    Private Sub Prev_Btn_Click(sender As Object, e As EventArgs)
        Flash_Pass_Number -= 1
        If VFA_DATA.Count > 0 Then
            Build_Pick_To_Light_Matrix("UNIVERSAL", Form1.Hist_Nb_Cells.Text, Flash_Pass_Number)
        Else
            Build_Pick_To_Light_Matrix(Form1.Hist_Print_Detail.Text, Form1.Hist_Nb_Cells.Text, Flash_Pass_Number)
        End If
    End Sub

    Private Sub Pack_filled_Click(sender As Object, e As EventArgs)
        ' A row counts as selected only when its first cell is LightGreen. One unselected row
        ' stops the whole handler before any database work.
        For i = 0 To Form1.DGV_Med.RowCount - 1
            If Form1.DGV_Med.Rows(i).Cells(0).Style.BackColor <> Color.LightGreen Then
                MsgBox("Not all Meds have been selected !")
                Exit Sub
            End If
        Next

        Dim P_SQL As New Common.SQL_Cls.SQL_Connectors(1)

        Dim Filled As Boolean = False
        If Common.OpenConnection2(P_SQL.Conn, Common.History_DataBase, True, False) Then
            P_SQL.Cmd = P_SQL.Conn.CreateCommand
            P_SQL.Cmd.CommandText = "SELECT PTL_FILLED FROM HISTORY WHERE CALL_TSTMP = @CALL_TSTMP"
            ' The same command and its @CALL_TSTMP parameter are reused by the UPDATE below. That
            ' keeps the read and the write on the same HISTORY row.
            P_SQL.Cmd.Parameters.AddWithValue("@CALL_TSTMP", "" & Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Tstamp).Value)
            P_SQL.Rdr = P_SQL.Cmd.ExecuteReader
            If P_SQL.Rdr.Read Then
                If P_SQL.Rdr(0) = "Y" Then
                    Filled = True
                End If
            End If
            P_SQL.Rdr.Close()
            ' If the history database fails to open, Filled stays False, so the stats step below
            ' still runs.
            If Not Filled Then
                P_SQL.Cmd.CommandText = "UPDATE HISTORY SET PTL_FILLED = 'Y' WHERE CALL_TSTMP = @CALL_TSTMP"
                P_SQL.Cmd.ExecuteNonQuery()
            End If
            P_SQL.Conn.Close()
        End If

        'If not, must record PTL Rack Batch, rack_no, name, qty, date for this patient in the stats DB to allow for recall, even 2ys after
        If Not Filled Then
            If Common.OpenConnection2(P_SQL.Conn, Common.Stats_DataBase, True, False) Then

                P_SQL.Cmd = P_SQL.Conn.CreateCommand

                Dim p_rack As New PTL_Rack_Struc
                For i = 0 To Form1.DGV_Med.RowCount - 1
                    ' The struct is reset for every row. A medication with no rack match therefore
                    ' leaves NDC as Nothing and takes the unmatched insert branch.
                    p_rack = New PTL_Rack_Struc
                    'Get NDC from bcdm line
                    M_Line = Common.Read_M_Line(Form1.DGV_Med.Rows(i).Cells(1).Value, False)
                    'Check if bcdm ndc in ndc_list
                    If M_Line.Rx_NDCNo.Trim.Length >= 9 Then
                        For j = 0 To NDC_Rack_List.Count - 1
                            'Row found -> recup Drawer No -> yes
                            ' As in Send_Rack_NDC: the first nine characters at level 9, the whole
                            ' trimmed code at level 11.
                            If (NDC_Rack_List(j).NDC = M_Line.Rx_NDCNo.Trim.Substring(0, 9) And Config.Common.PTL_NDC_Level = 9) Or
                                (NDC_Rack_List(j).NDC = M_Line.Rx_NDCNo.Trim And Config.Common.PTL_NDC_Level = 11) Then
                                p_rack = NDC_Rack_List(j)
                                Exit For
                            End If
                        Next
                    End If
                    ' Cell 2 holds pipe-separated amounts that are summed with implicit
                    ' conversion, so "1|0.5|2" gives 3.5. The invariant-culture output keeps the
                    ' decimal point as '.' in the SQL text.
                    Dim Qty As Single = 0
                    'Recup Qty -> Add to Qty
                    Dim TabM() As String = Split(Form1.DGV_Med.Rows(i).Cells(2).Value.ToString, "|")
                    For j = 0 To TabM.Length - 1
                        Qty += TabM(j)
                    Next

                    'Write Qty, patient name, med name, Drawer_No and date against Batch No and Expiry in the ptl_rack_stats DB
                    P_SQL.Cmd.Parameters.Clear()
                    ' An unmatched medication is recorded with drawer -1 and an empty batch and
                    ' expiry. This keeps a record of the patient and medication.
                    If p_rack.NDC Is Nothing Then
                        P_SQL.Cmd.CommandText = "INSERT INTO PTL_RACK_STATS(BATCH,DRAWER_NO,EXPIRY,MED_NAME,NDC,PATIENT_NAME,QTY,TSTAMP,USERID) VALUES ("
                        P_SQL.Cmd.CommandText += "'',-1,'',@MED_NAME,"
                        P_SQL.Cmd.CommandText += "@NDC,"
                        P_SQL.Cmd.CommandText += "@PATIENT_NAME,"
                        P_SQL.Cmd.CommandText += Qty.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                        P_SQL.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd") & "',"
                        P_SQL.Cmd.CommandText += "'Public')"
                    Else
                        P_SQL.Cmd.CommandText = "INSERT INTO PTL_RACK_STATS(BATCH,DRAWER_NO,EXPIRY,MED_NAME,NDC,PATIENT_NAME,QTY,TSTAMP,USERID) VALUES ("
                        P_SQL.Cmd.CommandText += "@BATCH,"
                        P_SQL.Cmd.CommandText += "'" & p_rack.Drawer_No.ToString & "',"
                        P_SQL.Cmd.CommandText += "'" & Format(p_rack.Expiry, Expiry_Format) & "',"
                        P_SQL.Cmd.CommandText += "@MED_NAME,"
                        P_SQL.Cmd.CommandText += "@NDC,"
                        P_SQL.Cmd.CommandText += "@PATIENT_NAME,"
                        P_SQL.Cmd.CommandText += Qty.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                        P_SQL.Cmd.CommandText += "'" & Format(Now, "yyyy-MM-dd") & "',"
                        P_SQL.Cmd.CommandText += "'Public')"
                        P_SQL.Cmd.Parameters.AddWithValue("@BATCH", p_rack.Batch)
                    End If
                    P_SQL.Cmd.Parameters.AddWithValue("@MED_NAME", M_Line.RX_Name)
                    P_SQL.Cmd.Parameters.AddWithValue("@NDC", M_Line.Rx_NDCNo)
                    P_SQL.Cmd.Parameters.AddWithValue("@PATIENT_NAME", Form1.DGV_Patient.SelectedRows(0).Cells(Pos_Patient).Value.ToString)
                    ' A failed insert is reported and the loop carries on with the remaining
                    ' medications. The patient is still marked complete afterwards.
                    Try
                        P_SQL.Cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Error : " & ex.Message)
                    End Try

                Next
                P_SQL.Conn.Close()

                'Set selected Pat DGV line to Green
                Form1.DGV_Patient.SelectedRows(0).Cells(0).Style.BackColor = Color.LightGreen
                Form1.DGV_Patient.SelectedRows(0).Cells(1).Style.BackColor = Color.LightGreen
                Form1.DGV_Patient.SelectedRows(0).Cells(2).Style.BackColor = Color.LightGreen
                'Make Pack_Filled button invisible
                Form1.Pack_filled.Visible = False
                'show msg patient marked completed
                MsgBox("Patient Marked Complete !")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Holds one blister entry: a case number and a fractional quantity.
    ''' </summary>
    Public Structure VFA_Blister_Struc
        Dim Caseno As Integer
        Dim Qty As Single
    End Structure
    ''' <summary>
    ''' A new value of this structure has TP_Colors and Blisters set to Nothing. They must be
    ''' assigned before items are added.
    ''' </summary>
    Public Structure VFA_Page_Struc
        Dim Pageno As Integer
        Dim Dates As String
        Dim MOT_Time As Integer
        Dim Pack_Guid As String
        Dim TP_Colors As List(Of Color)
        Dim Blisters As List(Of VFA_Blister_Struc)

    End Structure

    ''' <summary>
    ''' Shows the current Matrix_Function text on hover, but only when it is not blank.
    ''' </summary>
    Sub QM_Debug_MouseHover(sender As Object, e As EventArgs)
        If Matrix_Function.Trim.Length > 0 Then
            MsgBox(Matrix_Function)
        End If
    End Sub
End Module
