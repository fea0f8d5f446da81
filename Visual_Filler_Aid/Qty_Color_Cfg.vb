' Lets the user map up to six intake quantities to colors, plus a catch-all color for every other
' quantity, and pick one of four use modes stored as C, Q, QC or N. On load the controls get fixed
' defaults, which the saved config then overwrites. Scan_DB_Click can instead propose rows by
' counting how often each quantity appears in the MEDS intake strings, parsed by Get_Intake_Qties
' and Get_PRN_Qty_Int. Every edit runs Set_Buttons, which validates the rows and gates the OK
' button, and OK writes the rows to LCL_CONFIG through Save_Config in one transaction. The
' NumericUpDown change handlers are attached by code rather than by Handles, so they are detached
' while code sets values in bulk and attached again once afterwards.
Imports Zentaza.Common
Imports Zentaza.Main_Module
Public Class Qty_Color_Cfg
    ''' <summary>
    ''' Counters bumped by Get_Intake_Qties: Ev_Day for plain nonzero pieces of a four-segment
    ''' string, Not_Ev_Day for every other recognised form. Nothing shown resets them, so they keep
    ''' growing across calls and scans.
    ''' </summary>
    Private Ev_Day As Integer = 0
    Private Not_Ev_Day As Integer = 0

    ''' <summary>
    ''' Attaches the single shared NumericUpDown_ValueChanged handler to all six quantity boxes.
    ''' Each call adds another subscription, so it must be paired with Remove_Change_Handlers;
    ''' calling it twice in a row makes every change run Set_Buttons and Reset_Labels twice.
    ''' </summary>
    Public Sub Add_Change_Handlers()
        AddHandler NumericUpDown1.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        AddHandler NumericUpDown2.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        AddHandler NumericUpDown3.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        AddHandler NumericUpDown4.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        AddHandler NumericUpDown5.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        AddHandler NumericUpDown6.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
    End Sub

    ''' <summary>
    ''' Detaches the shared handler so code can set quantities without Reset_Labels hiding labels it
    ''' has just filled. RemoveHandler on a box with no subscription does nothing, so calling this
    ''' first does no harm.
    ''' </summary>
    Public Sub Remove_Change_Handlers()
        RemoveHandler NumericUpDown1.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        RemoveHandler NumericUpDown2.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        RemoveHandler NumericUpDown3.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        RemoveHandler NumericUpDown4.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        RemoveHandler NumericUpDown5.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
        RemoveHandler NumericUpDown6.ValueChanged, AddressOf Me.NumericUpDown_ValueChanged
    End Sub

    ''' <summary>
    ''' Writes the form state to LCL_CONFIG in the local SQLite config database and closes the form.
    ''' The rows are one VFA_COLOR_USE row holding the mode letter, plus seven VFA_QTY_COLOR rows
    ''' keyed by VALUEINT 1 to 7, each VALUECHAR formed as quantity, "^^", color text. Row 7 always
    ''' carries 99 as its quantity, and the Load handler checks for that value. If the connection
    ''' does not open, nothing is written but the form still closes.
    ''' </summary>
    Public Sub Save_Config()
        Dim Sqlite As New SQL_Cls.SQLite_Connectors(SQL_Cls.SQLite_Connectors.Connector_Name.Normal_DB)
        If Common.OpenConnection2(Sqlite.Conn, Common.Config_DataBase, True, True) Then
            Sqlite.Cmd = Sqlite.Conn.CreateCommand
            Sqlite.Trx = Sqlite.Conn.BeginTransaction
            ' The delete is committed with the inserts below, so a failed insert keeps the old
            ' rows. VFA_NDC_CHK is the one VFA_ item left in place.
            Sqlite.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM LIKE 'VFA_%' AND ITEM <> 'VFA_NDC_CHK'"
            Try
            Sqlite.Cmd.ExecuteNonQuery()

            ' Stays empty if no radio button is checked. The letters match the cases read back in
            ' Qty_Color_Cfg_Load.
            Dim Use As String = ""
            If RB_C.Checked = True Then
                Use = "C"
            ElseIf RB_Nothing.Checked = True Then
                Use = "N"
            ElseIf RB_Q.Checked = True Then
                Use = "Q"
            ElseIf RB_QC.Checked = True Then
                Use = "QC"
            End If
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_COLOR_USE',@VALUECHAR,0,'Y',-1)"
            ' The parameter is added once here, and only its Value is replaced for the later
            ' inserts, so the command keeps a single @VALUECHAR parameter.
            Sqlite.Cmd.Parameters.AddWithValue("@VALUECHAR", Use)
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,1,'Y',-1)"
            ' Example: quantity 1.5 with color text Red stores "1.5^^Red" under VALUEINT 1. The
            ' decimal goes through ToString, so its text follows the current culture.
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = NumericUpDown1.Value.ToString & "^^" & ComboBox1.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,2,'Y',-1)"
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = NumericUpDown2.Value.ToString & "^^" & ComboBox2.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,3,'Y',-1)"
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = NumericUpDown3.Value.ToString & "^^" & ComboBox3.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,4,'Y',-1)"
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = NumericUpDown4.Value.ToString & "^^" & ComboBox4.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,5,'Y',-1)"
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = NumericUpDown5.Value.ToString & "^^" & ComboBox5.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,6,'Y',-1)"
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = NumericUpDown6.Value.ToString & "^^" & ComboBox6.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('VFA_QTY_COLOR',@VALUECHAR,7,'Y',-1)"
            ' The catch-all row has no quantity box. The fixed 99 marks it, and Qty_Color_Cfg_Load
            ' restores ComboBox7 only when it reads 99 back.
            Sqlite.Cmd.Parameters("@VALUECHAR").Value = "99^^" & ComboBox7.Text
            Sqlite.Cmd.ExecuteNonQuery()
            Sqlite.Trx.Commit()
            Catch ex As Exception
                ' Rollback undoes the delete as well, the connector is disposed and the exception
                ' is rethrown. Me.Close below is then skipped, and the exception leaves through
                ' OK_Button_Click, which has no handler of its own.
                Sqlite.Trx.Rollback()
                Sqlite.Dispose()
                Throw
            End Try

            Sqlite.Conn.Close()
        End If
        Sqlite.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves, then marks the dialog OK. If Save_Config throws, neither the DialogResult assignment
    ''' nor Close runs.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Call Save_Config()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything, so rows edited or proposed by a scan are discarded.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Chapeau holds the caret that Get_Intake_Qties treats as a cut point inside a week-string
    ''' piece.
    ''' </summary>
    Const Chapeau As String = "^"
    ''' <summary>
    ''' Turns a PRN code into a whole-number quantity. Bare PRN or PRN0 give 1. Otherwise the text
    ''' after the first three characters is cut at the first ".", "," or "&amp;COMMA" and converted,
    ''' so PRN2.5 gives 2, PRN3,5 gives 3 and PRN4&amp;COMMA5 gives 4. Negative or zero results give
    ''' 0, and a code not starting with PRN gives -1. Text CSng cannot convert is swallowed by the
    ''' Catch; the function then ends without a Return and yields 0, the Single default.
    ''' </summary>
    Public Function Get_PRN_Qty_Int(ByVal Code As String) As Single
        Dim Splitter() As String
        Dim Start As Date = Now

        If Code.ToUpper = "PRN0" Or Code.ToUpper = "PRN" Then
            Return 1
        ElseIf Code.ToUpper.StartsWith("PRN") Then
            Dim Ret_Val As Single = -1

            Try
                Dim Temp_Code As String = Code.Substring(3, Code.Length - 3)
                ' The checks run in this order, so a code holding both "." and "," is cut at the
                ' ".".
                If Temp_Code.IndexOf(".") >= 0 Then
                    Ret_Val = CSng(Temp_Code.Substring(0, Temp_Code.IndexOf(".")))
                ElseIf Temp_Code.IndexOf(",") >= 0 Then
                    Ret_Val = CSng(Temp_Code.Substring(0, Temp_Code.IndexOf(",")))
                ElseIf Temp_Code.ToUpper.IndexOf("&COMMA") >= 0 Then
                    Ret_Val = CSng(Temp_Code.Substring(0, Temp_Code.ToUpper.IndexOf("&COMMA")))
                Else
                    Ret_Val = CSng(Temp_Code)
                End If

                If Ret_Val < 0 Then
                    Return 0
                ElseIf Ret_Val = 0 Then
                    Return 0
                Else
                    Return Ret_Val
                End If
            Catch ex As Exception
            End Try
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Breaks an intake code into four slot quantities, returned as a four-element array that
    ''' starts as zeros. A code with no ";" is four digit characters, a PRN code (slot 0 only) or an
    ''' XXXX code (slot 0 = -1); any other code without ";" returns all zeros. A code with ";" must
    ''' split into exactly four segments, each cleaned of trailing annotations and read with Val, so
    ''' "1;0;2^X;1" gives 1, 0, 2, 1.
    ''' </summary>
    Public Function Get_Intake_Qties(ByVal Intake_Code As String) As Single()
        Dim Tot_Qty(3) As Single
        Dim Start As Date = Now
        Tot_Qty(0) = 0 : Tot_Qty(1) = 0 : Tot_Qty(2) = 0 : Tot_Qty(3) = 0
        Dim Temp_Qty(8) As Single
        Dim Temp_String_1 As String
        Dim Temp_String_2 As String = Intake_Code
        Dim Final_String As String = ""
        Dim Pointer As Integer
        Dim SPC_Pointer As Integer
        Dim Mth_Pointer As Integer
        Dim Today_Intake() As String
        Dim Today_Intake_Portion() As String
        Dim Tmp_String As String = Intake_Code
        Dim Qty_String() As String

        ' Only the first ";" matters here. -1 means a single-day code and above 0 means a week
        ' string. A code starting with ";" gives 0, matches neither branch and returns zeros.
        Pointer = Tmp_String.IndexOf(";")

        '>>>>> Strings without ";" and 4 characters are qty
        If Pointer = -1 Then
            ' Each character goes through Val on its own, so a non-digit gives 0 for its slot.
            If Tmp_String.Length = 4 And Not (Tmp_String.StartsWith("PRN") Or Tmp_String.StartsWith("XXXX")) Then
                ' Example: "1021" gives 1, 0, 2, 1 in slots 0 to 3.
                Tot_Qty(0) = CSng(Val(Tmp_String(0).ToString))
                Tot_Qty(1) = CSng(Val(Tmp_String(1).ToString))
                Tot_Qty(2) = CSng(Val(Tmp_String(2).ToString))
                Tot_Qty(3) = CSng(Val(Tmp_String(3).ToString))
                Not_Ev_Day += 1
            ElseIf Tmp_String.StartsWith("PRN") Then
                Tot_Qty(0) = Get_PRN_Qty_Int(Tmp_String)
                Not_Ev_Day += 1
            ElseIf Tmp_String.StartsWith("XXXX") Then
                ' Scan_DB_Click lets this -1 past its filter and strips negatives after sorting.
                Tot_Qty(0) = -1
                Not_Ev_Day += 1
            End If
        ElseIf Pointer > 0 Then
            '>>>>> Strings with ";" are qties for a week
            '>>>>> Remove all the extra information found in week strings
            Today_Intake = Split(Tmp_String, ";")
            Dim String_List() As String
            ' Any other segment count leaves Final_String empty. The split below then yields one
            ' empty entry, so all four slots stay 0.
            If Today_Intake.Length = 4 Then
                For i = 0 To 3
                    ' A segment may hold several pieces joined by "##". Their cleaned texts are
                    ' appended with no separator, so "1##2" becomes "12" and reads as 12.
                    String_List = Split(Today_Intake(i), "##")
                    ' The loop variable reuses the Intake_Code parameter and overwrites it. The
                    ' input is already held in Tmp_String, so later steps are unaffected.
                    For Each Intake_Code In String_List
                        Today_Intake(i) = Intake_Code
                        ' Each test needs its marker after position 0, so a piece that starts with
                        ' a marker falls through to the next test. The first marker found wins, in
                        ' the order SPC, MTH, caret, ~, ), and only the text before it is kept:
                        ' "2SPC" keeps "2".
                        If Today_Intake(i).IndexOf("SPC") > 0 Then
                            Pointer = Today_Intake(i).IndexOf("SPC")
                            Temp_String_1 = Today_Intake(i).Substring(0, Pointer)
                            Final_String += Temp_String_1
                            Not_Ev_Day += 1
                        ElseIf Today_Intake(i).IndexOf("MTH") > 0 Then
                            Mth_Pointer = Today_Intake(i).IndexOf("MTH")
                            Dim Tmp_Left As String = Today_Intake(i).Substring(0, Mth_Pointer)
                            Final_String += Tmp_Left
                            Not_Ev_Day += 1
                        ElseIf Today_Intake(i).IndexOf(Chapeau) > 0 Then
                            Pointer = Today_Intake(i).IndexOf(Chapeau)
                            Temp_String_1 = Today_Intake(i).Substring(Pointer + 1, Len(Today_Intake(i)) - Pointer - 1)
                            Pointer = Today_Intake(i).IndexOf(Chapeau)
                            ' Only the text before the caret reaches Final_String, so "1^note"
                            ' contributes "1".
                            Temp_String_1 = Today_Intake(i).Substring(0, Pointer)
                            Final_String += Temp_String_1.ToString
                            Not_Ev_Day += 1
                        ElseIf Today_Intake(i).IndexOf("~") > 0 Then
                            Temp_String_1 = Today_Intake(i).Substring(0, Today_Intake(i).IndexOf("~"))
                            Final_String += Temp_String_1.ToString
                            Not_Ev_Day += 1
                        ElseIf Today_Intake(i).IndexOf(")") > 0 And Today_Intake(i).IndexOf("MTH") <= 0 Then
                            Temp_String_1 = Today_Intake(i).Substring(0, Today_Intake(i).IndexOf("("))
                            Final_String += Temp_String_1.ToString
                            Not_Ev_Day += 1
                        Else
                            ' Unmarked pieces are taken whole. Only these count toward Ev_Day, and
                            ' only when they are not "0".
                            Final_String += Today_Intake(i)
                            If Today_Intake(i) <> "0" Then
                                Ev_Day += 1
                            End If
                        End If
                    Next
                    ' A ";" closes every segment, which keeps positions aligned even when a
                    ' segment contributes nothing.
                    Final_String += ";"
                Next
            End If
            ' TrimEnd removes every trailing ";", so empty final segments vanish: "1;2;3;" yields
            ' three values and slot 3 stays 0.
            Final_String = Final_String.TrimEnd(";")
            Temp_String_2 = Final_String
            Qty_String = Temp_String_2.Split(";")
            For i = 0 To Qty_String.Count - 1
                ' Val reads the leading number, ignores trailing text and returns 0 for an empty
                ' segment. There are at most four values because the split came from exactly four
                ' segments.
                Tot_Qty(i) = CSng(Val(Qty_String(i).ToString))
            Next

        End If

        Return Tot_Qty
    End Function
    ''' <summary>
    ''' Pairs a distinct quantity with how many intakes used it. CompareTo orders by Nb alone, so
    ''' sorting a list of these puts the rarest quantities first.
    ''' </summary>
    Structure Val_Struc
        Implements IComparable
        Dim Qty As Single
        Dim Nb As Integer


        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' obj is typed Object, so Nb is looked up on it at run time.
            Return Nb.CompareTo(obj.Nb)
        End Function
    End Structure

    ''' <summary>
    ''' One proposed row for the form: the quantity, its share of all counted intakes, its count,
    ''' and the color letter assigned by rank.
    ''' </summary>
    Structure Color_Proposal
        Dim Color As Char
        Dim Pct As Single
        Dim Qty As Single
        Dim Nb As Integer
    End Structure

    ''' <summary>
    ''' Proposes rows from the MEDS table. Every INTAKE_TIME is parsed, the positive quantities
    ''' below 10 are counted, and the six most frequent fill rows 1 to 6 with their quantity, a
    ''' color and a label showing percentage and count. The share those six rows leave uncovered is
    ''' shown against the catch-all row. Change handlers stay removed for the whole run, so the
    ''' value sets do not trigger Reset_Labels, which would hide the labels being filled.
    ''' </summary>
    Private Sub Scan_DB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim SQL As New SQL_Cls.SQL_Connectors(SQL_Cls.SQL_Connectors.Connector_Name.VFA)
        Dim Intake_QTYS(4) As Single
        Dim Intake_Qty_List As New List(Of Single)
        Dim IntakeStruc As Val_Struc
        Dim Intake_Qty_Lst_CTr As New List(Of Val_Struc)

        Me.Remove_Change_Handlers()
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT INTAKE_TIME FROM MEDS"
            SQL.Rdr = SQL.Cmd.ExecuteReader
            Do While SQL.Rdr.Read
                Intake_QTYS = Get_Intake_Qties(CStr(SQL.Rdr(0)))
                For i = 0 To Intake_QTYS.Count - 1
                    ' Zeros and anything 10 or above are dropped here. Negative markers such as
                    ' the -1 from XXXX pass this test and are removed after sorting.
                    If Intake_QTYS(i) <> 0 And Intake_QTYS(i) < 10 Then
                        Intake_Qty_List.Add(Intake_QTYS(i))
                    End If
                Next
            Loop
            SQL.Rdr.Close()
            SQL.Conn.Close()
        End If
        ' Ascending order puts negatives first and makes equal quantities adjacent. Both the
        ' removal loop and the counting loop below depend on that.
        Intake_Qty_List.Sort()
        If Intake_Qty_List.Count > 0 Then
            Do While Intake_Qty_List(0) < 0
                Intake_Qty_List.RemoveAt(0)
                ' The Count check ends the loop before it indexes an empty list when every value
                ' was negative.
                If Intake_Qty_List.Count = 0 Then
                    Exit Do
                End If
            Loop
        End If

        ' The threshold counts kept slot values, not distinct quantities. Below it, only the
        ' message appears and the rows are left as they were.
        If Intake_Qty_List.Count < 4 Then
            MsgBox("Not Enough Data to establish Colors. Default will be used")
        Else

            ' Run-length count over the sorted list: Ctr tracks the current value, and IntakeStruc
            ' holds its tally, which is pushed whenever the value changes. Example: 0.5, 1, 1, 2,
            ' 2, 2 gives (0.5, 1), (1, 2), (2, 3).
            Dim Ctr As Single = Intake_Qty_List(0)
            IntakeStruc.Qty = Intake_Qty_List(0)
            IntakeStruc.Nb = 1
            For i = 1 To Intake_Qty_List.Count - 1
                If Ctr <> Intake_Qty_List(i) Then
                    Intake_Qty_Lst_CTr.Add(IntakeStruc)
                    IntakeStruc.Qty = Intake_Qty_List(i)
                    IntakeStruc.Nb = 1
                    Ctr = Intake_Qty_List(i)
                Else
                    IntakeStruc.Qty = Intake_Qty_List(i)
                    IntakeStruc.Nb += 1
                End If
            Next
            ' The last run is pushed only here, after the loop.
            Intake_Qty_Lst_CTr.Add(IntakeStruc)
            ' Total_Items equals the number of kept values and is the denominator for every share.
            Dim Total_Items As Integer = 0
            For i = 0 To Intake_Qty_Lst_CTr.Count - 1
                Total_Items += Intake_Qty_Lst_CTr(i).Nb
            Next
            ' Sorts by count ascending, so the reverse walk below starts with the most used
            ' quantity. List.Sort is not stable, so the order among equal counts is not fixed.
            Intake_Qty_Lst_CTr.Sort()
            Dim Colors_List As New List(Of Color_Proposal)
            Dim Col_Proposal As Color_Proposal
            ' Letters are handed out by rank, most frequent first, and each quantity from the
            ' ninth on gets "O". Rows then select the first combo item whose first letter matches.
            Dim Color_List() As Char = {"B", "R", "G", "Y", "K", "P", "M", "W"}
            Dim Ctr2 As Integer = 0
            For i = Intake_Qty_Lst_CTr.Count - 1 To 0 Step -1
                Col_Proposal.Qty = Intake_Qty_Lst_CTr(i).Qty
                ' Integer / Integer in VB gives a Double, so this is a true fraction: 3 of 6
                ' intakes gives 0.5.
                Col_Proposal.Pct = Intake_Qty_Lst_CTr(i).Nb / Total_Items
                Col_Proposal.Nb = Intake_Qty_Lst_CTr(i).Nb
                If Ctr2 < Color_List.Count Then
                    Col_Proposal.Color = Color_List(Ctr2)
                    Ctr2 += 1
                Else
                    Col_Proposal.Color = "O"
                End If
                Colors_List.Add(Col_Proposal)
            Next
            Dim Coverage_Pct As Single
            Coverage_Pct = 0

            ' Only the first six ranked entries are shown. Rarer quantities fall into the
            ' remainder shown for row 7.
            If Colors_List.Count >= 1 Then
                Pct_1.Visible = True
                NumericUpDown1.Value = CDec(Colors_List(0).Qty)
                ' The percentage text is cut to five characters, so 1/3 shown as 33.33333 becomes
                ' 33.33, and then the count is appended, as in "33.33%    2 Intakes".
                Pct_1.Text = (Colors_List(0).Pct * 100).ToString
                If Pct_1.Text.Trim.Length > 5 Then
                    Pct_1.Text = Pct_1.Text.Substring(0, 5)
                End If
                Pct_1.Text = Pct_1.Text & "%    " & Colors_List(0).Nb.ToString & " Intakes"
                Coverage_Pct += Colors_List(0).Pct
                For i = 0 To ComboBox1.Items.Count - 1
                    ' Matches the first letter of each item text against the proposed letter. If
                    ' no item matches, the previous selection is kept. A changed selection runs
                    ' ComboBox1_SelectedIndexChanged and therefore Set_Buttons.
                    If ComboBox1.Items(i).ToString.Substring(0, 1).ToUpper = Colors_List(0).Color Then
                        ComboBox1.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                ' Reached when fewer distinct quantities were found than there are rows, for
                ' example four intakes all at 1. The row is blanked with quantity 0 and index 9.
                Clr_1.Visible = False
                Pct_1.Visible = False
                NumericUpDown1.Value = 0
                ComboBox1.SelectedIndex = 9
            End If

            If Colors_List.Count >= 2 Then
                Pct_2.Visible = True
                NumericUpDown2.Value = CDec(Colors_List(1).Qty)
                Pct_2.Text = (Colors_List(1).Pct * 100).ToString
                If Pct_2.Text.Trim.Length > 5 Then
                    Pct_2.Text = Pct_2.Text.Substring(0, 5)
                End If
                Pct_2.Text = Pct_2.Text & "%    " & Colors_List(1).Nb.ToString & " Intakes"
                Coverage_Pct += Colors_List(1).Pct
                For i = 0 To ComboBox2.Items.Count - 1
                    If ComboBox2.Items(i).ToString.Substring(0, 1).ToUpper = Colors_List(1).Color Then
                        ComboBox2.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                Clr_2.Visible = False
                Pct_2.Visible = False
                NumericUpDown2.Value = 0
                ComboBox2.SelectedIndex = 9
            End If

            If Colors_List.Count >= 3 Then
                Pct_3.Visible = True
                NumericUpDown3.Value = CDec(Colors_List(2).Qty)
                Pct_3.Text = (Colors_List(2).Pct * 100).ToString
                If Pct_3.Text.Trim.Length > 5 Then
                    Pct_3.Text = Pct_3.Text.Substring(0, 5)
                End If
                Pct_3.Text = Pct_3.Text & "%    " & Colors_List(2).Nb.ToString & " Intakes"
                Coverage_Pct += Colors_List(2).Pct
                For i = 0 To ComboBox3.Items.Count - 1
                    If ComboBox3.Items(i).ToString.Substring(0, 1).ToUpper = Colors_List(2).Color Then
                        ComboBox3.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                Clr_3.Visible = False
                Pct_3.Visible = False
                NumericUpDown3.Value = 0
                ComboBox3.SelectedIndex = 9
            End If

            If Colors_List.Count >= 4 Then
                Pct_4.Visible = True
                NumericUpDown4.Value = CDec(Colors_List(3).Qty)
                Pct_4.Text = (Colors_List(3).Pct * 100).ToString
                If Pct_4.Text.Trim.Length > 5 Then
                    Pct_4.Text = Pct_4.Text.Substring(0, 5)
                End If
                Pct_4.Text = Pct_4.Text & "%    " & Colors_List(3).Nb.ToString & " Intakes"
                Coverage_Pct += Colors_List(3).Pct
                For i = 0 To ComboBox4.Items.Count - 1
                    If ComboBox4.Items(i).ToString.Substring(0, 1).ToUpper = Colors_List(3).Color Then
                        ComboBox4.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                Clr_4.Visible = False
                Pct_4.Visible = False
                NumericUpDown4.Value = 0
                ComboBox4.SelectedIndex = 9
            End If

            If Colors_List.Count >= 5 Then
                Pct_5.Visible = True
                NumericUpDown5.Value = CDec(Colors_List(4).Qty)
                Pct_5.Text = (Colors_List(4).Pct * 100).ToString
                If Pct_5.Text.Trim.Length > 5 Then
                    Pct_5.Text = Pct_5.Text.Substring(0, 5)
                End If
                Pct_5.Text = Pct_5.Text & "%    " & Colors_List(4).Nb.ToString & " Intakes"
                Coverage_Pct += Colors_List(4).Pct
                For i = 0 To ComboBox5.Items.Count - 1
                    If ComboBox5.Items(i).ToString.Substring(0, 1).ToUpper = Colors_List(4).Color Then
                        ComboBox5.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                Clr_5.Visible = False
                Pct_5.Visible = False
                NumericUpDown5.Value = 0
                ComboBox5.SelectedIndex = 9
            End If

            If Colors_List.Count >= 6 Then
                PCt_6.Visible = True
                NumericUpDown6.Value = CDec(Colors_List(5).Qty)
                PCt_6.Text = (Colors_List(5).Pct * 100).ToString
                If PCt_6.Text.Trim.Length > 5 Then
                    PCt_6.Text = PCt_6.Text.Substring(0, 5)
                End If
                PCt_6.Text = PCt_6.Text & "%    " & Colors_List(5).Nb.ToString & " Intakes"
                Coverage_Pct += Colors_List(5).Pct
                For i = 0 To ComboBox6.Items.Count - 1
                    If ComboBox6.Items(i).ToString.Substring(0, 1).ToUpper = Colors_List(5).Color Then
                        ComboBox6.SelectedIndex = i
                        Exit For
                    End If
                Next

            Else
                Clr_6.Visible = False
                PCt_6.Visible = False
                NumericUpDown6.Value = 0
                ComboBox6.SelectedIndex = 9
            End If
            ' Row 7 shows whatever share the six rows did not take. With shares 0.5, 0.3 and 0.1
            ' it shows about 10, subject to Single rounding.
            Pct_7.Text = ((1 - Coverage_Pct) * 100).ToString
            If Pct_7.Text.Trim.Length > 5 Then
                Pct_7.Text = Pct_7.Text.Substring(0, 5)
            End If
            Pct_7.Text = Pct_7.Text & "%"
            For i = 0 To ComboBox7.Items.Count - 1
                ' Rows 1 to 6 take the first six letters of Color_List, so "M", the seventh, is
                ' free for the catch-all row.
                If ComboBox7.Items(i).ToString.Substring(0, 1).ToUpper = "M" Then
                    ComboBox7.SelectedIndex = i
                    Exit For
                End If
            Next
            ' Coverage is the summed share of the rows shown, cut to five characters like the row
            ' labels.
            Total_Coverage.Text = (Coverage_Pct * 100).ToString
            If Total_Coverage.Text.Trim.Length > 5 Then
                Total_Coverage.Text = Total_Coverage.Text.Substring(0, 5)
            End If
            Total_Coverage.Text = "Total Coverage = " & Total_Coverage.Text & "%"
            Total_Coverage.Visible = True
        End If
        ' Re-attached on every path, including the not-enough-data one, matching the removal at
        ' the start.
        Add_Change_Handlers()
    End Sub

    ''' <summary>
    ''' Colors row 1's swatch from the selected index: 1 to 8 each map to a fixed color, while 0, 9
    ''' or any other index leave the previous BackColor. Every change re-runs Set_Buttons. ComboBox2
    ''' to ComboBox7 below repeat this mapping for their own swatches.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.SelectedIndex
            Case 1
                Clr_1.BackColor = Color.Red
            Case 2
                Clr_1.BackColor = Color.Chartreuse
            Case 3
                Clr_1.BackColor = Color.LightSkyBlue
            Case 4
                Clr_1.BackColor = Color.Yellow
            Case 5
                Clr_1.BackColor = Color.Purple
            Case 6
                Clr_1.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_1.BackColor = Color.Pink
            Case 8
                Clr_1.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Select Case ComboBox2.SelectedIndex
            Case 1
                Clr_2.BackColor = Color.Red
            Case 2
                Clr_2.BackColor = Color.Chartreuse
            Case 3
                Clr_2.BackColor = Color.LightSkyBlue
            Case 4
                Clr_2.BackColor = Color.Yellow
            Case 5
                Clr_2.BackColor = Color.Purple
            Case 6
                Clr_2.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_2.BackColor = Color.Pink
            Case 8
                Clr_2.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Select Case ComboBox3.SelectedIndex
            Case 1
                Clr_3.BackColor = Color.Red
            Case 2
                Clr_3.BackColor = Color.Chartreuse
            Case 3
                Clr_3.BackColor = Color.LightSkyBlue
            Case 4
                Clr_3.BackColor = Color.Yellow
            Case 5
                Clr_3.BackColor = Color.Purple
            Case 6
                Clr_3.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_3.BackColor = Color.Pink
            Case 8
                Clr_3.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        Select Case ComboBox4.SelectedIndex
            Case 1
                Clr_4.BackColor = Color.Red
            Case 2
                Clr_4.BackColor = Color.Chartreuse
            Case 3
                Clr_4.BackColor = Color.LightSkyBlue
            Case 4
                Clr_4.BackColor = Color.Yellow
            Case 5
                Clr_4.BackColor = Color.Purple
            Case 6
                Clr_4.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_4.BackColor = Color.Pink
            Case 8
                Clr_4.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        Select Case ComboBox5.SelectedIndex
            Case 1
                Clr_5.BackColor = Color.Red
            Case 2
                Clr_5.BackColor = Color.Chartreuse
            Case 3
                Clr_5.BackColor = Color.LightSkyBlue
            Case 4
                Clr_5.BackColor = Color.Yellow
            Case 5
                Clr_5.BackColor = Color.Purple
            Case 6
                Clr_5.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_5.BackColor = Color.Pink
            Case 8
                Clr_5.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        Select Case ComboBox6.SelectedIndex
            Case 1
                Clr_6.BackColor = Color.Red
            Case 2
                Clr_6.BackColor = Color.Chartreuse
            Case 3
                Clr_6.BackColor = Color.LightSkyBlue
            Case 4
                Clr_6.BackColor = Color.Yellow
            Case 5
                Clr_6.BackColor = Color.Purple
            Case 6
                Clr_6.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_6.BackColor = Color.Pink
            Case 8
                Clr_6.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    ''' <summary>
    ''' Row 7 is the catch-all row; its swatch follows the same mapping.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Select Case ComboBox7.SelectedIndex
            Case 1
                Clr_7.BackColor = Color.Red
            Case 2
                Clr_7.BackColor = Color.Chartreuse
            Case 3
                Clr_7.BackColor = Color.LightSkyBlue
            Case 4
                Clr_7.BackColor = Color.Yellow
            Case 5
                Clr_7.BackColor = Color.Purple
            Case 6
                Clr_7.BackColor = Color.DarkGoldenrod
            Case 7
                Clr_7.BackColor = Color.Pink
            Case 8
                Clr_7.BackColor = Color.White
        End Select
        Call Set_Buttons()
    End Sub

    ''' <summary>
    ''' Fills the form in three layers: hard-coded defaults, then the saved settings from
    ''' Exec_Load_Config, then validation. Change handlers are attached only at the end, so none of
    ''' the quantity sets here reach Reset_Labels. The combo handlers are bound with Handles and
    ''' still run Set_Buttons on each changed selection along the way.
    ''' </summary>
    Private Sub Qty_Color_Cfg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Dim Config As Common.Non_SQL.Common_Config_Struc
        ' Defaults stay in place when the config has fewer rows or when the lookups below find no
        ' match.
        NumericUpDown1.Value = 0.5
        NumericUpDown2.Value = 1
        NumericUpDown3.Value = 1.5
        NumericUpDown4.Value = 2
        NumericUpDown5.Value = 0.25
        NumericUpDown6.Value = 3
        ComboBox1.SelectedIndex = 1
        ComboBox2.SelectedIndex = 2
        ComboBox3.SelectedIndex = 3
        ComboBox4.SelectedIndex = 4
        ComboBox5.SelectedIndex = 6
        ComboBox6.SelectedIndex = 7
        ComboBox7.SelectedIndex = 5

        ' QC is the default. A stored letter other than C, QC, Q or N leaves it checked.
        RB_QC.Checked = True
        Config = Common.Exec_Load_Config(False, True, False, False).Common
        Select Case Config.Visual_Filler_Color_Use
            Case "C"
                RB_C.Checked = True
            Case "QC"
                RB_QC.Checked = True
            Case "Q"
                RB_Q.Checked = True
            Case "N"
                RB_Nothing.Checked = True
        End Select

        ' Each configured row sets the quantity and selects the combo item whose whole text equals
        ' the stored color, ignoring case and outer spaces. The loop has no Exit For, so the last
        ' matching item wins, and no match keeps the default index. A missing row is blanked with
        ' index 9 and quantity 0.
        If Config.Visual_Filler_Aid_Colors.Count >= 1 Then
            Clr_1.Visible = True
            Pct_1.Visible = True
            NumericUpDown1.Value = CDec(Config.Visual_Filler_Aid_Colors(0).Qty)
            For i = 0 To ComboBox1.Items.Count - 1
                If ComboBox1.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(0).Color.ToString.ToUpper.Trim Then
                    ComboBox1.SelectedIndex = i
                End If
            Next
        Else
            Clr_1.Visible = False
            Pct_1.Visible = False
            ComboBox1.SelectedIndex = 9
            NumericUpDown1.Value = 0
        End If

        If Config.Visual_Filler_Aid_Colors.Count >= 2 Then
            Clr_2.Visible = True
            Pct_2.Visible = True
            NumericUpDown2.Value = CDec(Config.Visual_Filler_Aid_Colors(1).Qty)
            For i = 0 To ComboBox2.Items.Count - 1
                If ComboBox2.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(1).Color.ToString.ToUpper.Trim Then
                    ComboBox2.SelectedIndex = i
                End If
            Next
        Else
            Clr_2.Visible = False
            Pct_2.Visible = False
            ComboBox2.SelectedIndex = 9
            NumericUpDown2.Value = 0
        End If

        If Config.Visual_Filler_Aid_Colors.Count >= 3 Then
            Clr_3.Visible = True
            Pct_3.Visible = True
            NumericUpDown3.Value = CDec(Config.Visual_Filler_Aid_Colors(2).Qty)
            For i = 0 To ComboBox3.Items.Count - 1
                If ComboBox3.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(2).Color.ToString.ToUpper.Trim Then
                    ComboBox3.SelectedIndex = i
                End If
            Next
        Else
            Clr_3.Visible = False
            ComboBox3.SelectedIndex = 9
            NumericUpDown3.Value = 0
        End If

        If Config.Visual_Filler_Aid_Colors.Count >= 4 Then
            Clr_4.Visible = True
            Pct_4.Visible = True
            NumericUpDown4.Value = CDec(Config.Visual_Filler_Aid_Colors(3).Qty)
            For i = 0 To ComboBox4.Items.Count - 1
                If ComboBox4.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(3).Color.ToString.ToUpper.Trim Then
                    ComboBox4.SelectedIndex = i
                End If
            Next
        Else
            Clr_4.Visible = False
            Pct_4.Visible = False
            ComboBox4.SelectedIndex = 9
            NumericUpDown4.Value = 0
        End If

        If Config.Visual_Filler_Aid_Colors.Count >= 5 Then
            Clr_5.Visible = True
            Pct_5.Visible = True
            Try
                ' Rows 5 and 6 fall back to 1 if the stored quantity cannot be converted or set.
                NumericUpDown5.Value = CDec(Config.Visual_Filler_Aid_Colors(4).Qty)
            Catch ex As Exception
                NumericUpDown5.Value = 1
            End Try

            For i = 0 To ComboBox5.Items.Count - 1
                If ComboBox5.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(4).Color.ToString.ToUpper.Trim Then
                    ComboBox5.SelectedIndex = i
                End If
            Next
        Else
            Clr_5.Visible = False
            Pct_5.Visible = False
            ComboBox5.SelectedIndex = 9
            NumericUpDown5.Value = 0
        End If

        If Config.Visual_Filler_Aid_Colors.Count >= 6 Then
            Clr_6.Visible = True
            PCt_6.Visible = True
            Try
                NumericUpDown6.Value = CDec(Config.Visual_Filler_Aid_Colors(5).Qty)
            Catch ex As Exception
                NumericUpDown6.Value = 1
            End Try

            For i = 0 To ComboBox6.Items.Count - 1
                If ComboBox6.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(5).Color.ToString.ToUpper.Trim Then
                    ComboBox6.SelectedIndex = i
                End If
            Next
        Else
            Clr_6.Visible = False
            ComboBox6.SelectedIndex = 9
            NumericUpDown6.Value = 0
        End If
        If Config.Visual_Filler_Aid_Colors.Count >= 7 Then
            ' The catch-all row is restored only when its quantity reads back as the 99 that
            ' Save_Config writes.
            If Config.Visual_Filler_Aid_Colors(6).Qty = 99 Then
                For i = 0 To ComboBox7.Items.Count - 1
                    If ComboBox7.Items(i).ToString.ToUpper.Trim = Config.Visual_Filler_Aid_Colors(6).Color.ToString.ToUpper.Trim Then
                        ComboBox7.SelectedIndex = i
                    End If
                Next
            End If
        End If
        ' Reset_Labels runs before Set_Buttons, so Set_Buttons has the last word on swatch
        ' visibility.
        Call Reset_Labels()
        Call Add_Change_Handlers()
        Call Set_Buttons()
    End Sub

    ''' <summary>
    ''' Shared by all six quantity boxes through Add_Change_Handlers. It re-validates, then hides
    ''' the scan statistics, which no longer match once a quantity changes.
    ''' </summary>
    Private Sub NumericUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Set_Buttons()
        Call Reset_Labels()
    End Sub

    ''' <summary>
    ''' Hides the per-row percentage labels, the remainder label and the coverage total. Clr_1 is
    ''' forced visible and left for Set_Buttons to correct.
    ''' </summary>
    Sub Reset_Labels()
        Pct_1.Visible = False
        Pct_2.Visible = False
        Pct_3.Visible = False
        Pct_4.Visible = False
        Pct_5.Visible = False
        PCt_6.Visible = False
        Pct_7.Visible = False
        Clr_1.Visible = True
        Total_Coverage.Visible = False
    End Sub

    ''' <summary>
    ''' Validates the rows and gates OK_Button. Rules are checked in order and only the first
    ''' failure is shown: no two of the six quantities may be equal unless both are 0; no combo may
    ''' sit on index 0; no color text may be used twice except "Not Used"; "Not Used" rows need
    ''' quantity 0; used rows need a quantity above 0.
    ''' </summary>
    Sub Set_Buttons()
        Dim Err As Boolean = False
        OK_Button.Enabled = True
        Error_Text.Visible = False
        ' Example: 1.5 in both NumericUpDown2 and NumericUpDown5 trips this rule, but two rows
        ' both at 0 do not.
        If (NumericUpDown1.Value = NumericUpDown2.Value And NumericUpDown1.Value > 0) Or _
           (NumericUpDown1.Value = NumericUpDown3.Value And NumericUpDown1.Value > 0) Or _
           (NumericUpDown1.Value = NumericUpDown4.Value And NumericUpDown1.Value > 0) Or _
           (NumericUpDown1.Value = NumericUpDown5.Value And NumericUpDown1.Value > 0) Or _
           (NumericUpDown1.Value = NumericUpDown6.Value And NumericUpDown1.Value > 0) Or _
           (NumericUpDown2.Value = NumericUpDown3.Value And NumericUpDown2.Value > 0) Or _
           (NumericUpDown2.Value = NumericUpDown4.Value And NumericUpDown2.Value > 0) Or _
           (NumericUpDown2.Value = NumericUpDown5.Value And NumericUpDown2.Value > 0) Or _
           (NumericUpDown2.Value = NumericUpDown6.Value And NumericUpDown2.Value > 0) Or _
           (NumericUpDown3.Value = NumericUpDown4.Value And NumericUpDown3.Value > 0) Or _
           (NumericUpDown3.Value = NumericUpDown5.Value And NumericUpDown3.Value > 0) Or _
           (NumericUpDown3.Value = NumericUpDown6.Value And NumericUpDown3.Value > 0) Or _
           (NumericUpDown4.Value = NumericUpDown5.Value And NumericUpDown4.Value > 0) Or _
           (NumericUpDown4.Value = NumericUpDown6.Value And NumericUpDown4.Value > 0) Or _
           (NumericUpDown5.Value = NumericUpDown6.Value And NumericUpDown5.Value > 0) Then

            Error_Text.Text = "Quantities can not repeat"
            Error_Text.Visible = True
            OK_Button.Enabled = False
        ElseIf (ComboBox1.SelectedIndex = 0) Or (ComboBox2.SelectedIndex = 0) Or _
               (ComboBox3.SelectedIndex = 0) Or (ComboBox4.SelectedIndex = 0) Or _
               (ComboBox5.SelectedIndex = 0) Or (ComboBox6.SelectedIndex = 0) Or _
               (ComboBox7.SelectedIndex = 0) Then
            ' Index 0 counts as no selection, for all seven combos.
            Error_Text.Text = "A Selection is required on each color"
            Error_Text.Visible = True
            OK_Button.Enabled = False

        ElseIf (ComboBox1.Text = ComboBox2.Text And ComboBox1.Text <> "Not Used") Or _
            (ComboBox1.Text = ComboBox3.Text And ComboBox1.Text <> "Not Used") Or _
            (ComboBox1.Text = ComboBox4.Text And ComboBox1.Text <> "Not Used") Or _
            (ComboBox1.Text = ComboBox5.Text And ComboBox1.Text <> "Not Used") Or _
            (ComboBox1.Text = ComboBox6.Text And ComboBox1.Text <> "Not Used") Or _
            (ComboBox1.Text = ComboBox7.Text And ComboBox1.Text <> "Not Used") Or _
            (ComboBox2.Text = ComboBox3.Text And ComboBox2.Text <> "Not Used") Or _
            (ComboBox2.Text = ComboBox4.Text And ComboBox2.Text <> "Not Used") Or _
            (ComboBox2.Text = ComboBox5.Text And ComboBox2.Text <> "Not Used") Or _
            (ComboBox2.Text = ComboBox6.Text And ComboBox2.Text <> "Not Used") Or _
            (ComboBox2.Text = ComboBox7.Text And ComboBox2.Text <> "Not Used") Or _
            (ComboBox3.Text = ComboBox4.Text And ComboBox3.Text <> "Not Used") Or _
            (ComboBox3.Text = ComboBox5.Text And ComboBox3.Text <> "Not Used") Or _
            (ComboBox3.Text = ComboBox6.Text And ComboBox3.Text <> "Not Used") Or _
            (ComboBox3.Text = ComboBox7.Text And ComboBox3.Text <> "Not Used") Or _
            (ComboBox4.Text = ComboBox5.Text And ComboBox4.Text <> "Not Used") Or _
            (ComboBox4.Text = ComboBox6.Text And ComboBox4.Text <> "Not Used") Or _
            (ComboBox4.Text = ComboBox7.Text And ComboBox4.Text <> "Not Used") Or _
            (ComboBox5.Text = ComboBox6.Text And ComboBox5.Text <> "Not Used") Or _
            (ComboBox5.Text = ComboBox7.Text And ComboBox5.Text <> "Not Used") Or _
            (ComboBox6.Text = ComboBox7.Text And ComboBox6.Text <> "Not Used") Then

            ' ComboBox7 is included here, so the catch-all color must differ from every row color.
            Error_Text.Text = "Colors can only be used once"
            Error_Text.Visible = True
            OK_Button.Enabled = False
        ElseIf (ComboBox1.Text = "Not Used" And NumericUpDown1.Value <> 0) Or _
          (ComboBox2.Text = "Not Used" And NumericUpDown2.Value <> 0) Or _
          (ComboBox3.Text = "Not Used" And NumericUpDown3.Value <> 0) Or _
          (ComboBox4.Text = "Not Used" And NumericUpDown4.Value <> 0) Or _
          (ComboBox5.Text = "Not Used" And NumericUpDown5.Value <> 0) Or _
          (ComboBox6.Text = "Not Used" And NumericUpDown6.Value <> 0) Then

            ' Only rows 1 to 6 are checked against quantities, since row 7 has no quantity box.
            Error_Text.Text = "Not Used requires Qty to be equal to 0"
            Error_Text.Visible = True
            OK_Button.Enabled = False
        ElseIf (ComboBox1.Text <> "Not Used" And NumericUpDown1.Value = 0) Or _
          (ComboBox2.Text <> "Not Used" And NumericUpDown2.Value = 0) Or _
          (ComboBox3.Text <> "Not Used" And NumericUpDown3.Value = 0) Or _
          (ComboBox4.Text <> "Not Used" And NumericUpDown4.Value = 0) Or _
          (ComboBox5.Text <> "Not Used" And NumericUpDown5.Value = 0) Or _
          (ComboBox6.Text <> "Not Used" And NumericUpDown6.Value = 0) Then

            Error_Text.Text = "Qty Must be greater than 0 if color is used"
            Error_Text.Visible = True
            OK_Button.Enabled = False
        End If
        ' A swatch shows only for a row whose color is used and whose quantity is above 0. This
        ' runs whatever the outcome of the checks above.
        If (ComboBox1.Text <> "Not Used" And NumericUpDown1.Value > 0) Then
            Clr_1.Visible = True
        Else
            Clr_1.Visible = False
        End If
        If (ComboBox2.Text <> "Not Used" And NumericUpDown2.Value > 0) Then
            Clr_2.Visible = True
        Else
            Clr_2.Visible = False
        End If

        If (ComboBox3.Text <> "Not Used" And NumericUpDown3.Value > 0) Then
            Clr_3.Visible = True
        Else
            Clr_3.Visible = False
        End If
        If (ComboBox4.Text <> "Not Used" And NumericUpDown4.Value > 0) Then
            Clr_4.Visible = True
        Else
            Clr_4.Visible = False
        End If
        If (ComboBox5.Text <> "Not Used" And NumericUpDown5.Value > 0) Then
            Clr_5.Visible = True
        Else
            Clr_5.Visible = False
        End If

        If (ComboBox6.Text <> "Not Used" And NumericUpDown6.Value > 0) Then
            Clr_6.Visible = True
        Else
            Clr_6.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shared by all four radio buttons. The color rows in GroupBox1 are shown only for C and QC,
    ''' but Set_Buttons still validates them while hidden, so invalid hidden rows keep OK disabled.
    ''' </summary>
    Private Sub Color_Use_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_C.CheckedChanged, RB_Nothing.CheckedChanged, RB_QC.CheckedChanged, RB_Q.CheckedChanged
        If RB_C.Checked = True Or RB_QC.Checked = True Then
            GroupBox1.Visible = True
        Else
            GroupBox1.Visible = False
        End If
        Call Set_Buttons()
    End Sub
End Class
