' Closes out one pack by linking it to one of up to three earlier packs, to a pack chosen in the
' Other_Repack dialog, or to no pack. The caller sets New_PACK_Guid and GUID_List before showing
' the form. Load then reads the current pack and each listed pack through Read_Pack_Info and fills
' DataGridView1 with the current pack. It also lays out one grid, date label and confirm button
' per earlier pack, and each button's Tag holds that pack's GUID. Every confirm path updates only
' the PACK row of New_PACK_Guid, setting STATUS to 'C'. The dialog ends with OK on success, Abort
' when the connection or update fails, or Cancel from the cancel button.
Imports Common
Imports Main_Module

Public Class Repacks_Confirm


    ''' <summary>
    ''' Candidate earlier pack GUIDs, set by the caller before Load. Their order decides which of
    ''' the three slots each pack fills; entries past the third are read but never shown.
    ''' </summary>
    Public GUID_List As New List(Of String)
    ''' <summary>
    ''' GUID of the pack being confirmed. It must be set before the form loads, and each button
    ''' handler writes only to the PACK row with this GUID.
    ''' </summary>
    Public New_PACK_Guid As String
    ''' <summary>
    ''' The current pack as read in Load. Its PACK_ID is reused in error messages and handed to
    ''' Other_Repack.
    ''' </summary>
    Private Pack_info As Pack_struc

    ''' <summary>
    ''' One pack's header from PACK plus its rows from PACK_DETAIL. Meds is created by
    ''' Read_Pack_Info only after the connection opens.
    ''' </summary>
    Public Structure Pack_struc
        Dim PACK_ID As String
        Dim Pack_GUID As String
        Dim LastName As String
        Dim FirstName As String
        Dim Date_Debut As Date
        Dim Date_Fin As Date
        Dim Meds As List(Of Non_SQL.Med_Info_Struc)
    End Structure

    ''' <summary>
    ''' Earlier packs in GUID_List order. Index 0, 1 and 2 map to DataGridView2, 3 and 4 and to
    ''' their buttons and date labels.
    ''' </summary>
    Private RePack_List As New List(Of Pack_struc)

    Private Bt As Button
    Private Printfont As New Font("Arial Narrow", 9, FontStyle.Regular)
    Private ArialNarrow8Reg As New Font("Arial Narrow", 9, FontStyle.Regular)
    Private ArialNarrow10Bold As New Font("Arial Narrow", 10, FontStyle.Bold)
    Private ArialNarrow16Bold As New Font("Arial Narrow", 14, FontStyle.Bold)
    Dim Generic_Orient As New StringFormat

    Public Function Read_Pack_Info(ByVal GUID As String) As Pack_struc
        Dim Info As New Pack_struc

        Dim Mi As Non_SQL.Med_Info_Struc

        Dim SQL_Sup As New SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SQL_Sup.Conn, Common.eMAR_DataBase, True, False) = False Then
            SQL_Sup.Dispose()
            Return Info
        End If


        SQL_Sup.Cmd = SQL_Sup.Conn.CreateCommand
        ' The parameter stays on the command and is reused by the second query below, which
        ' changes only CommandText.
        SQL_Sup.Cmd.Parameters.AddWithValue("@GUID", GUID)
        SQL_Sup.Cmd.CommandText = "SELECT PACK_ID, LASTNAME, FIRSTNAME, DATE_DEBUT, DATE_FIN " & _
                "FROM PACK " & _
                "WHERE PACK_GUID = @GUID"
        SQL_Sup.Rdr = SQL_Sup.Cmd.ExecuteReader

        If SQL_Sup.Rdr.Read = True Then
            Info.PACK_ID = SQL_Sup.Rdr(0).ToString
            Info.LastName = SQL_Sup.Rdr(1).ToString
            Info.FirstName = SQL_Sup.Rdr(2).ToString
            Info.Date_Debut = REturn_Date(SQL_Sup.Rdr(3).ToString, #12/31/2099#)
            Info.Date_Fin = REturn_Date(SQL_Sup.Rdr(4).ToString, #12/31/2099#)
            Info.Pack_GUID = GUID

        End If
        ' ADO.NET allows only one open reader per connection unless multiple active result sets
        ' are enabled, so this reader must be closed before the command runs again.
        SQL_Sup.Rdr.Close()

        Info.Meds = New List(Of Non_SQL.Med_Info_Struc)
        SQL_Sup.Cmd.CommandText = "SELECT RX_NO, DRUG_NAME, NDC_NO, DRUG_DESC, DRUG_FORM, INTAKE_CODE " & _
                "FROM PACK_DETAIL " & _
                "WHERE PACK_GUID = @GUID"
        SQL_Sup.Rdr = SQL_Sup.Cmd.ExecuteReader

        While SQL_Sup.Rdr.Read = True
            Mi = Cmn_NonSQL.Reset_Med_Info()
            Mi.RXNO = SQL_Sup.Rdr(0).ToString
            Mi.NAME = SQL_Sup.Rdr(1).ToString
            Mi.NDC = SQL_Sup.Rdr(2).ToString
            Mi.DESCRIPTION = SQL_Sup.Rdr(3).ToString
            Mi.DRUG_FORM = SQL_Sup.Rdr(4).ToString
            Mi.INTAKE_Code = SQL_Sup.Rdr(5).ToString

            Info.Meds.Add(Mi)

        End While
        SQL_Sup.Rdr.Close()

        SQL_Sup.Conn.Close()

        SQL_Sup.Dispose()


        Return Info

    End Function

    ''' <summary>
    ''' Order matters here. Pack_info must be read before Show_Curr_Pack uses it, and RePack_List
    ''' must be filled before Show_Possible_RePacks lays out the slots.
    ''' </summary>
    Private Sub Repacks_Confirm_Load(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)

        ' Reading the Pack info for the Pack ID sent to this procedure
        Pack_info = Read_Pack_Info(New_PACK_Guid)
        ' Now we are going to read the repack infor for the possible previous
        ' packs for this ID.

        RePack_List.Clear()

        ' We are going to show the current pack in the datatable
        Show_Curr_Pack()

        ' Now add the repacks.

        For I As Integer = 0 To GUID_List.Count - 1
            RePack_List.Add(Read_Pack_Info(GUID_List(I)))
        Next I

        Show_Possible_RePacks()


    End Sub


    ''' <summary>
    ''' Fills the name, date and pack ID labels, then adds one DataGridView1 row per med of
    ''' Pack_info. Intake codes go to the AM, PM, SP and HS columns: a code starting with PRN shows
    ''' As Needed, and XXXX in any case shows See Instructions. Any other code is split on
    ''' semicolons, and each part is formatted by Print_Intake_Time_Soft. For example, 1;0;0.5;2SPC
    ''' gives 1, 0, 0.5 and 2*.
    ''' </summary>
    Private Sub Show_Curr_Pack()

        Dim AM, PM, SP, HS As String
        Dim A1() As String
        Dim SQL_Sup As New SQL_Cls.SQL_Connectors(1)

        ' Set the Patient Name
        PAtient_Name.Text = Pack_info.LastName.Trim & ", " & Pack_info.FirstName.Trim

        Curr_Pack_Dates.Text = "Dates : " & Format(Pack_info.Date_Debut, "MM/dd/yyyy") & _
                " to " & Format(Pack_info.Date_Fin, "MM/dd/yyyy")

        Curr_Pack.Text = "Current Pack.  Pack ID = " & Pack_info.PACK_ID
        DataGridView1.Rows.Clear()

        For I As Integer = 0 To Pack_info.Meds.Count - 1
            AM = "" : PM = "" : SP = "" : HS = ""
            ' StartsWith is case sensitive here, while the XXXX test below ignores case.
            If Pack_info.Meds(I).INTAKE_Code.StartsWith("PRN") = True Then
                AM = "As Needed"
            ElseIf UCase(Pack_info.Meds(I).INTAKE_Code) <> "XXXX" Then
                ' Parts past the fourth are ignored, and fewer parts leave the later columns
                ' blank. An empty code splits into one empty part, which Print_Intake_Time_Soft
                ' turns into 0.
                A1 = Split(Pack_info.Meds(I).INTAKE_Code, ";")
                If A1.Length >= 1 Then AM = Print_Intake_Time_Soft(A1(0))
                If A1.Length >= 2 Then PM = Print_Intake_Time_Soft(A1(1))
                If A1.Length >= 3 Then SP = Print_Intake_Time_Soft(A1(2))
                If A1.Length >= 4 Then HS = Print_Intake_Time_Soft(A1(3))
            Else
                AM = "See Instructions"
            End If

            DataGridView1.Rows.Add(Pack_info.Meds(I).RXNO, Pack_info.Meds(I).NDC, _
                                   Pack_info.Meds(I).DRUG_FORM, Pack_info.Meds(I).NAME, _
                                   Pack_info.Meds(I).DESCRIPTION, AM, PM, SP, HS)

        Next I

    End Sub

    ''' <summary>
    ''' Lays out up to three earlier packs. It first hides every slot, clears the button Tags and
    ''' restores the fixed full-size heights and Y positions, so repeated calls start from the same
    ''' layout and a hidden button carries no GUID. Slots are then shown in list order and shrunk to
    ''' fit their med counts. The Repacks box and the form are shortened when fewer than three packs
    ''' are listed; with none, every slot stays hidden and the heights stay at full size.
    ''' </summary>
    Private Sub Show_Possible_RePacks()
        Dim Str, AM, PM, SP, HS As String
        Dim A1() As String
        Dim SQL_Sup As New SQL_Cls.SQL_Connectors(1)

        DataGridView2.Visible = False
        DataGridView3.Visible = False
        DataGridView4.Visible = False
        Repack_Button1.Visible = False
        Repack_Button_0.Visible = False
        Repack_Button_2.Visible = False
        Repack_Dates_0.Visible = False
        Repack_Dates_1.Visible = False
        Repack_Dates_2.Visible = False

        'put the pack guid in the tag of the button that will select
        'it if appropriate.
        Repack_Button_0.Tag = Nothing
        Repack_Button1.Tag = Nothing
        Repack_Button_2.Tag = Nothing
        DataGridView2.Height = 144
        DataGridView3.Height = 144
        DataGridView4.Height = 144


        ' Resetting the Controls to the original positions
        Repack_Button_0.Location = New Point(Repack_Button_0.Location.X, 153)
        Repack_Dates_0.Location = New Point(Repack_Dates_0.Location.X, 153)

        DataGridView3.Location = New Point(DataGridView3.Location.X, 210)
        Repack_Button1.Location = New Point(Repack_Button1.Location.X, 360)
        Repack_Dates_1.Location = New Point(Repack_Dates_1.Location.X, 360)

        DataGridView4.Location = New Point(DataGridView4.Location.X, 410)
        Repack_Button_2.Location = New Point(Repack_Button_2.Location.X, 560)
        Repack_Dates_2.Location = New Point(Repack_Dates_2.Location.X, 560)

        Repacks.Height = 601
        Me.Height = 895

        ' Packs past index 2 match no Case below, so they add no rows and move nothing.
        For I As Integer = 0 To RePack_List.Count - 1
            Printfont = ArialNarrow10Bold
            Str = "Dates : " & Format(RePack_List(I).Date_Debut, "MM/dd/yyyy") & _
                    " to " & Format(RePack_List(I).Date_Fin, "MM/dd/yyyy")
            Dim Str1 As String = "Confirm Re-Pack of Pack ID = " & RePack_List(I).PACK_ID

            Select Case I
                Case 0
                    DataGridView2.Visible = True
                    DataGridView2.Rows.Clear()
                    Repack_Button_0.Visible = True
                    Repack_Button_0.Text = Str1
                    ' Repack_Click writes this Tag as REPACK_GUID, so the button confirms exactly
                    ' this pack.
                    Repack_Button_0.Tag = RePack_List(I).Pack_GUID
                    Repack_Dates_0.Visible = True
                    Repack_Dates_0.Text = Str
                Case 1
                    DataGridView3.Visible = True
                    DataGridView3.Rows.Clear()
                    Repack_Button1.Visible = True
                    Repack_Button1.Text = Str1
                    Repack_Button1.Tag = RePack_List(I).Pack_GUID
                    Repack_Dates_1.Visible = True
                    Repack_Dates_1.Text = Str
                Case 2
                    DataGridView4.Visible = True
                    DataGridView4.Rows.Clear()
                    Repack_Button_2.Visible = True
                    Repack_Button_2.Text = Str1
                    Repack_Button_2.Tag = RePack_List(I).Pack_GUID
                    Repack_Dates_2.Visible = True
                    Repack_Dates_2.Text = Str
            End Select


            ' A pack with no meds runs no iterations, so its slot keeps the full 144 pixel grid
            ' height.
            For J As Integer = 0 To RePack_List(I).Meds.Count - 1
                AM = "" : PM = "" : SP = "" : HS = ""
                If RePack_List(I).Meds(J).INTAKE_Code.StartsWith("PRN") = True Then
                    AM = "As Needed"
                ElseIf UCase(RePack_List(I).Meds(J).INTAKE_Code) <> "XXXX" Then
                    A1 = Split(RePack_List(I).Meds(J).INTAKE_Code, ";")
                    If A1.Length >= 1 Then AM = Print_Intake_Time_Soft(A1(0))
                    If A1.Length >= 2 Then PM = Print_Intake_Time_Soft(A1(1))
                    If A1.Length >= 3 Then SP = Print_Intake_Time_Soft(A1(2))
                    If A1.Length >= 4 Then HS = Print_Intake_Time_Soft(A1(3))
                Else
                    AM = "See Instructions"
                End If

                ' Rows short of five, at 10 pixels each. The shrink below is applied once per med
                ' row. A pack with 2 meds has 3 unused rows and moves up 30 pixels on each of its
                ' 2 rows, 60 in all, while a pack with 5 or more meds moves nothing.
                Dim Unusued_Rows As Integer = Math.Max(0, 5 - RePack_List(I).Meds.Count)

                Select Case I
                    Case 0
                        DataGridView2.Rows.Add(RePack_List(I).Meds(J).RXNO, _
                                               RePack_List(I).Meds(J).NDC, _
                                               RePack_List(I).Meds(J).DRUG_FORM, _
                                               RePack_List(I).Meds(J).NAME, _
                                               RePack_List(I).Meds(J).DESCRIPTION, _
                                               AM, PM, SP, HS)

                        ' Shrinking happens only when all three slots are in use. Each shrink of
                        ' slot 0 also pulls every control of slots 1 and 2 up by the same amount,
                        ' so the gaps between slots stay the same.
                        If RePack_List.Count >= 3 Then
                            DataGridView2.Height = DataGridView2.Height - (Unusued_Rows * 10)
                            Repack_Button_0.Location = New Point(Repack_Button_0.Location.X, Repack_Button_0.Location.Y - (Unusued_Rows * 10))
                            Repack_Dates_0.Location = New Point(Repack_Dates_0.Location.X, Repack_Dates_0.Location.Y - (Unusued_Rows * 10))

                            DataGridView3.Location = New Point(DataGridView3.Location.X, DataGridView3.Location.Y - (Unusued_Rows * 10))
                            Repack_Button1.Location = New Point(Repack_Button1.Location.X, Repack_Button1.Location.Y - (Unusued_Rows * 10))
                            Repack_Dates_1.Location = New Point(Repack_Dates_1.Location.X, Repack_Dates_1.Location.Y - (Unusued_Rows * 10))

                            DataGridView4.Location = New Point(DataGridView4.Location.X, DataGridView4.Location.Y - (Unusued_Rows * 10))
                            Repack_Button_2.Location = New Point(Repack_Button_2.Location.X, Repack_Button_2.Location.Y - (Unusued_Rows * 10))
                            Repack_Dates_2.Location = New Point(Repack_Dates_2.Location.X, Repack_Dates_2.Location.Y - (Unusued_Rows * 10))

                            Repacks.Height = Repacks.Height - (Unusued_Rows * 10)

                            Me.Height = Me.Height - (Unusued_Rows * 10)

                        End If
                    Case 1
                        DataGridView3.Rows.Add(RePack_List(I).Meds(J).RXNO, _
                                               RePack_List(I).Meds(J).NDC, _
                                               RePack_List(I).Meds(J).DRUG_FORM, _
                                               RePack_List(I).Meds(J).NAME, _
                                               RePack_List(I).Meds(J).DESCRIPTION, _
                                               AM, PM, SP, HS)
                        ' Same shrink for slot 1, which moves only itself and slot 2, since slot 0
                        ' sits above it.
                        If RePack_List.Count >= 3 Then
                            DataGridView3.Height = DataGridView3.Height - (Unusued_Rows * 10)

                            Repack_Button1.Location = New Point(Repack_Button1.Location.X, Repack_Button1.Location.Y - (Unusued_Rows * 10))
                            Repack_Dates_1.Location = New Point(Repack_Dates_1.Location.X, Repack_Dates_1.Location.Y - (Unusued_Rows * 10))

                            DataGridView4.Location = New Point(DataGridView4.Location.X, DataGridView4.Location.Y - (Unusued_Rows * 10))
                            Repack_Button_2.Location = New Point(Repack_Button_2.Location.X, Repack_Button_2.Location.Y - (Unusued_Rows * 10))
                            Repack_Dates_2.Location = New Point(Repack_Dates_2.Location.X, Repack_Dates_2.Location.Y - (Unusued_Rows * 10))

                            Repacks.Height = Repacks.Height - (Unusued_Rows * 10)
                            Me.Height = Me.Height - (Unusued_Rows * 10)
                        End If
                    Case 2
                        DataGridView4.Rows.Add(RePack_List(I).Meds(J).RXNO, _
                                       RePack_List(I).Meds(J).NDC, _
                                       RePack_List(I).Meds(J).DRUG_FORM, _
                                       RePack_List(I).Meds(J).NAME, _
                                       RePack_List(I).Meds(J).DESCRIPTION, _
                                       AM, PM, SP, HS)

                        ' Slot 2 is reached only when at least three packs are listed, so no count
                        ' test is needed before shrinking.
                        DataGridView4.Height = DataGridView4.Height - (Unusued_Rows * 10)
                        Repack_Button_2.Location = New Point(Repack_Button_2.Location.X, Repack_Button_2.Location.Y - (Unusued_Rows * 10))
                        Repack_Dates_2.Location = New Point(Repack_Dates_2.Location.X, Repack_Dates_2.Location.Y - (Unusued_Rows * 10))

                        Repacks.Height = Repacks.Height - (Unusued_Rows * 10)
                        Me.Height = Me.Height - (Unusued_Rows * 10)
                End Select
            Next J
        Next I

        ' With fewer than three packs, the unused lower slots are cut off by a fixed amount
        ' instead: 200 pixels for one pack and 100 for two, applied to both the Repacks box and
        ' the form.
        If RePack_List.Count = 1 Then
            Repacks.Height = Repacks.Height - 200
            Me.Height = Me.Height - 200
        ElseIf RePack_List.Count = 2 Then
            Repacks.Height = Repacks.Height - 100
            Me.Height = Me.Height - 100
        End If

    End Sub

    ''' <summary>
    ''' Formats one semicolon-separated intake part for the grid. A whole number is printed without
    ''' decimals (2.0 gives 2), and a numeric value that is not whole is returned as typed (1.5
    ''' stays 1.5). A non-numeric part holding SPC, MTH, ODD, EVEN, ~ or ( is cut to the text before
    ''' that marker plus an asterisk (3SPC gives 3*). Any other text returns 0.
    ''' </summary>
    Public Function Print_Intake_Time_Soft(ByVal Int_Time As String) As String
        ' Just changing the time here to provide flexibility

        Dim Tstr As String = "0"

        If IsNumeric(Int_Time) = True Then
            Dim iTime As Double = Val(Int_Time)
            ' CInt rounds, so it equals the Val result only when the value is whole. For example,
            ' 2.5 rounds to 2, so it is returned unchanged as 2.5.
            If CInt(Int_Time) = iTime Then
                ' Since the intake time is an integer, then
                ' Lets print it as onetime.
                Tstr = CInt(Int_Time).ToString
            Else
                Tstr = Int_Time
                Return Tstr
            End If
        Else
            ' The markers are tested in this order, and each must appear after at least one
            ' character. A marker at the start, such as SPC alone, falls through to the next test
            ' and can end as 0.
            If Int_Time.IndexOf("SPC") > 0 Then
                Tstr = Int_Time.Substring(0, Int_Time.IndexOf("SPC")) & "*"
                Return Tstr
            ElseIf Int_Time.IndexOf("MTH") > 0 Then
                Tstr = Int_Time.Substring(0, Int_Time.IndexOf("MTH")) & "*"
                Return Tstr
            ElseIf Int_Time.IndexOf("ODD") > 0 Then
                Tstr = Int_Time.Substring(0, Int_Time.IndexOf("ODD")) & "*"
                Return Tstr
            ElseIf Int_Time.IndexOf("EVEN") > 0 Then
                Tstr = Int_Time.Substring(0, Int_Time.IndexOf("EVEN")) & "*"
                Return Tstr
            ElseIf Int_Time.IndexOf("~") > 0 Then
                Tstr = Int_Time.Substring(0, Int_Time.IndexOf("~")) & "*"
                Return Tstr
            ElseIf Int_Time.Contains("(") = True Then
                Tstr = Int_Time.Substring(0, Int_Time.IndexOf("(")) & "*"
                Return Tstr
            End If

        End If
        Return Tstr
    End Function


    ''' <summary>
    ''' Confirms the pack as a repack of the pack shown above the clicked button. A Tag that is
    ''' Nothing or shorter than 10 characters after trimming still runs the update, with REPACK_GUID
    ''' written as an empty string.
    ''' </summary>
    Public Sub Repack_Click(ByVal sender As System.Windows.Forms.Button, _
                            ByVal e As System.EventArgs) _
                            Handles Repack_Button_0.Click, _
                                    Repack_Button1.Click, _
                                    Repack_Button_2.Click

        Dim SQL_Sup As New SQL_Cls.SQL_Connectors(1)
        Dim Repack_GUID As String = ""
        Dim My_Result As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Abort

        ' retrieve the repack guid.

        If sender.Tag IsNot Nothing Then
            If sender.Tag.ToString.Trim.Length >= 10 Then
                Repack_GUID = sender.Tag.ToString
            End If
        End If

        ' If the connection cannot be opened or the update fails, nothing is written and the form
        ' closes with Abort.
        If Common.OpenConnection2(SQL_Sup.Conn, Common.eMAR_DataBase, True, False) = False Then
            GoTo Exit_Click
        End If
        SQL_Sup.Cmd = SQL_Sup.Conn.CreateCommand

        SQL_Sup.Cmd.CommandText = "  UPDATE PACK "

        ' The timestamp is built into the SQL text from the local clock, while both GUIDs go in as
        ' parameters.
        SQL_Sup.Cmd.CommandText &= " SET STATUS = 'C', " & _
                                   "REPACK_GUID = @REPACK_GUID, " & _
                                   "CALL_TSTMP = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & _
                                   "' WHERE PACK_GUID = @PACK_GUID"
        SQL_Sup.Cmd.Parameters.AddWithValue("@REPACK_GUID", Repack_GUID)
        SQL_Sup.Cmd.Parameters.AddWithValue("@PACK_GUID", New_PACK_Guid)
        ' An error from the update is shown, and the caller gets Abort instead of OK.
        Try
            SQL_Sup.Cmd.ExecuteNonQuery()
            ' OK is set once the update runs without an exception. The affected row count is not
            ' checked, so an update matching no row still returns OK.
            My_Result = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Error Confirming Pack ID :" & Pack_info.PACK_ID & " : " & ex.Message)
        End Try

        SQL_Sup.Conn.Close()


' A failed open jumps here, so Conn.Close is skipped but the connectors are still disposed and the
' form still closes.
Exit_Click:
        SQL_Sup.Dispose()

        Me.DialogResult = My_Result
        Me.Close()

    End Sub


    ''' <summary>
    ''' Closes the pack with no link to an earlier pack. It runs the same update as Repack_Click
    ''' without the REPACK_GUID column, so any value already in that column is left as it is.
    ''' </summary>
    Public Sub No_Repack_Click(ByVal sender As System.Windows.Forms.Button, _
                                ByVal e As System.EventArgs) Handles No_Repack_Btn.Click

        Dim SQL_Sup As New SQL_Cls.SQL_Connectors(1)
        Dim My_Result As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Abort

        If Common.OpenConnection2(SQL_Sup.Conn, Common.eMAR_DataBase, True, False) = False Then
            GoTo Exit_Click
        End If
        SQL_Sup.Cmd = SQL_Sup.Conn.CreateCommand

        ' In this case, turn of the pack flag and do not insert any thing into the repack table
        SQL_Sup.Cmd.CommandText = "  UPDATE PACK "

        SQL_Sup.Cmd.CommandText &= " SET STATUS = 'C', " & _
                                   "CALL_TSTMP = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & _
                                   "' WHERE PACK_GUID = @PACK_GUID"
        SQL_Sup.Cmd.Parameters.AddWithValue("@PACK_GUID", New_PACK_Guid)
        Try
            SQL_Sup.Cmd.ExecuteNonQuery()
            My_Result = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox("Error Confirming Pack ID :" & Pack_info.PACK_ID & " : " & ex.Message)
        End Try

        SQL_Sup.Conn.Close()


Exit_Click:
        SQL_Sup.Dispose()

        Me.DialogResult = My_Result
        Me.Close()

    End Sub

    ''' <summary>
    ''' Lets the user pick a pack not offered on this form. Other_Repack receives the current pack
    ''' ID before it is shown. Only an OK result from it leads to the update, which uses its
    ''' Repack_GUID and writes Nothing as an empty string.
    ''' </summary>
    Private Sub Other_Pack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles Other_Repack_Btn.Click

        Other_Repack.Curr_Pack_ID = Pack_info.PACK_ID
        If Other_Repack.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim SQL_Sup As New SQL_Cls.SQL_Connectors(1)
            Dim My_Result As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Abort

            If Common.OpenConnection2(SQL_Sup.Conn, Common.eMAR_DataBase, True, False) = False Then
                GoTo Exit_Click
            End If
            SQL_Sup.Cmd = SQL_Sup.Conn.CreateCommand

            SQL_Sup.Cmd.CommandText = "  UPDATE PACK "

            SQL_Sup.Cmd.CommandText &= " SET STATUS = 'C', " & _
                                       "REPACK_GUID = @REPACK_GUID, " & _
                                       "CALL_TSTMP = '" & Format(Now, "yyyy-MM-dd HH:mm:ss.ff").Replace("/", "-") & _
                                       "' WHERE PACK_GUID = @PACK_GUID"
            SQL_Sup.Cmd.Parameters.AddWithValue("@REPACK_GUID", If(Other_Repack.Repack_GUID, ""))
            SQL_Sup.Cmd.Parameters.AddWithValue("@PACK_GUID", New_PACK_Guid)
            Try
                SQL_Sup.Cmd.ExecuteNonQuery()
                My_Result = Windows.Forms.DialogResult.OK
            Catch ex As Exception
                MsgBox("Error Confirming Pack ID :" & Pack_info.PACK_ID & " : " & ex.Message)
            End Try

            SQL_Sup.Conn.Close()


' The label sits inside the If block, so the jump on a failed open stays within the same block and
' still ends the dialog with Abort.
Exit_Click:
            SQL_Sup.Dispose()

            Me.DialogResult = My_Result
            Me.Close()
        Else
            ' On cancel nothing is written, and this form stays open for another choice.
            MsgBox("Action cancelled!")
        End If

    End Sub

    ''' <summary>
    ''' Closes without touching the database. Cancel lets the caller tell a user cancel apart from
    ''' Abort, which the other handlers return on failure.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Cancel_Btn.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
