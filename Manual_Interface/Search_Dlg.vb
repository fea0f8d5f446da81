' Builds a patient search from up to five text boxes and returns the distinct matching patient
' IDNO values as a comma-separated string. Each text change calls Set_Buttons, which shows an
' AND/OR toggle between two filled fields and enables OK only when some field has text. On OK, the
' filled fields become LIKE conditions joined by the visible toggles' text, with the typed text
' passed as parameters. The query then runs against the manual-interface database. Every handler
' first calls Reset_Auto_Logoff_Timer.
Imports Common_Non_SQL.Common_Non_SQL_Module
Imports Common_Non_SQL.Common_Non_SQL_DateFunc
Imports MySql.Data.MySqlClient
Imports Common.SQL_Cls
Imports System.Data.SqlClient

Public Class Search_Dlg

    ''' <summary>
    ''' Comma-separated IDNO list filled by OK_Button_Click; an empty string when no rows match, and
    ''' left unchanged if the connection does not open.
    ''' </summary>
    Public Res As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim str As String = ""
        Dim C As Boolean = False
        Dim Params As New Dictionary(Of String, String)
        Reset_Auto_Logoff_Timer()

        ' DialogResult is set before the query runs, so the dialog reports OK even when the
        ' connection does not open.
        DialogResult = Windows.Forms.DialogResult.OK

        str = ""
        ' The first-name and last-name tests are parenthesised so that a following toggle applies
        ' to the pair as a whole.
        If PAtient.Text.Trim.Length > 0 Then
            str &= "(" & "FIRSTNAME LIKE @PATIENT1 OR LASTNAME LIKE @PATIENT2 )"
            Params.Add("@PATIENT1", "%" & PAtient.Text.Trim & "%")
            Params.Add("@PATIENT2", "%" & PAtient.Text.Trim & "%")
        End If
        If AND_Patient.Visible Then
            str &= " " & AND_Patient.Text & " "
        End If
        If Facility.Text.Trim.Length > 0 Then

            str &= " " & "FACILITY_ID LIKE @FACILITY "
            Params.Add("@FACILITY", "%" & Facility.Text.Trim & "%")

        End If
        If AND_Facility.Visible Then
            str &= " " & AND_Facility.Text & " "
        End If

        If Drug_Name.Text.Trim.Length > 0 Then

            str &= " " & "NAME LIKE @DRUG_NAME "
            Params.Add("@DRUG_NAME", "%" & Drug_Name.Text.Trim & "%")
            ' C records that a MEDS column is referenced, which decides the join below.
            C = True
        End If
        If AND_Drug_Name.Visible Then
            str &= " " & AND_Drug_Name.Text & " "
        End If

        If NDC_No.Text.Trim.Length > 0 Then

            str &= " " & "NDC LIKE @NDC "
            Params.Add("@NDC", "%" & NDC_No.Text.Trim & "%")
            C = True

        End If
        ' AND_NDC is visible only when the description is also filled, so C is set here exactly
        ' when the description check below would set it.
        If AND_NDC.Visible Then
            str &= " " & AND_NDC.Text & " "
            C = True
        End If
        If Drug_Desc.Text.Trim.Length > 0 Then

            str &= " " & "DESCRIPTION LIKE @DRUG_DESC "
            Params.Add("@DRUG_DESC", "%" & Drug_Desc.Text.Trim & "%")
            C = True

        End If

        Dim Conn_Def2 As New SQL_Connectors(1)


        If Common.OpenConnection2(Conn_Def2.Conn, Common.Manual_Interface_DataBase, True, False) Then
            Conn_Def2.Cmd = Conn_Def2.Conn.CreateCommand
            ' When any drug field is used, PATIENT is left-joined to MEDS on IDNO, and DISTINCT
            ' collapses a patient with several matching med rows into one IDNO.
            If C Then
                Conn_Def2.Cmd.CommandText &= " SELECT DISTINCT T1.IDNO FROM PATIENT T1 LEFT JOIN MEDS T2 ON T1.IDNO = T2.IDNO WHERE (" & str & ") "
            Else
                Conn_Def2.Cmd.CommandText &= " SELECT DISTINCT IDNO FROM PATIENT WHERE (" & str & ") "
            End If
            ' Only the placeholders added above are bound. Typed text reaches the query only
            ' through these parameters, while the toggle text is spliced into the string.
            For Each P As KeyValuePair(Of String, String) In Params
                Conn_Def2.Cmd.Parameters.AddWithValue(P.Key, P.Value)
            Next
            Conn_Def2.Rdr = Conn_Def2.Cmd.ExecuteReader

            Res = ""
            While Conn_Def2.Rdr.Read
                Res &= Conn_Def2.Rdr(0).ToString & ","
            End While
            Conn_Def2.Rdr.Close()
            ' Removes the comma left by the loop, e.g. rows 5 and 9 give "5,9," and then "5,9".
            Res = Res.TrimEnd(","c)
            Conn_Def2.Conn.Close()

        End If
        Conn_Def2.Dispose()


        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Reset_Auto_Logoff_Timer()

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub Search_Dlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = Common.Get_App_Icon(False)
        PAtient.Text = ""
        Facility.Text = ""
        Drug_Name.Text = ""
        Drug_Desc.Text = ""
        NDC_No.Text = ""

        ' All boxes are now empty, so this hides every toggle and disables OK.
        Set_Buttons()
    End Sub

    ''' <summary>
    ''' Each filled field after the first shows the toggle that follows the nearest filled field
    ''' before it. Flag a is the drug-name toggle, B facility, C patient and D NDC. Example: with
    ''' only patient and description filled, the description test falls past NDC, drug name and
    ''' facility to patient, so only AND_Patient shows.
    ''' </summary>
    Sub Set_Buttons()
        Dim a, B, C, D As Boolean
        a = False
        B = False
        C = False
        D = False

        If Facility.Text.Trim.Length > 0 AndAlso PAtient.Text.Trim.Length > 0 Then
            C = True
        End If
        If Drug_Name.Text.Trim.Length > 0 Then
            If Facility.Text.Trim.Length > 0 Then
                B = True
            ElseIf PAtient.Text.Trim.Length > 0 Then
                C = True
            End If
        End If
        If NDC_No.Text.Trim.Length > 0 Then
            If Drug_Name.Text.Trim.Length > 0 Then
                a = True
            ElseIf Facility.Text.Trim.Length > 0 Then
                B = True
            ElseIf PAtient.Text.Trim.Length > 0 Then
                C = True
            End If
        End If
        If Drug_Desc.Text.Trim.Length > 0 Then
            If NDC_No.Text.Trim.Length > 0 Then
                D = True
            ElseIf Drug_Name.Text.Trim.Length > 0 Then
                a = True
            ElseIf Facility.Text.Trim.Length > 0 Then
                B = True
            ElseIf PAtient.Text.Trim.Length > 0 Then
                C = True
            End If
        End If
        If a Then
            AND_Drug_Name.Visible = True
        Else
            AND_Drug_Name.Visible = False
        End If
        If B Then
            AND_Facility.Visible = True
        Else
            AND_Facility.Visible = False
        End If
        If C Then
            AND_Patient.Visible = True
        Else
            AND_Patient.Visible = False
        End If

        If D Then
            AND_NDC.Visible = True
        Else
            AND_NDC.Visible = False
        End If
        ' OK stays disabled while every box is empty, so OK_Button_Click never builds an empty
        ' WHERE clause.
        If Facility.Text.Trim.Length = 0 And Drug_Name.Text.Trim.Length = 0 And Drug_Desc.Text.Trim.Length = 0 _
             And NDC_No.Text.Trim.Length = 0 And PAtient.Text.Trim.Length = 0 Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True

        End If

    End Sub


    ''' <summary>
    ''' One handler serves all five boxes, so toggle visibility and OK state follow every edit.
    ''' </summary>
    Private Sub PAtient_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAtient.TextChanged, Facility.TextChanged, Drug_Name.TextChanged, NDC_No.TextChanged, Drug_Desc.TextChanged
        Reset_Auto_Logoff_Timer()

        Set_Buttons()
    End Sub


    ''' <summary>
    ''' Flips between AND and OR, and any text other than "AND" becomes "AND". The label is inserted
    ''' into the WHERE clause as is. The three handlers below do the same for their own toggles.
    ''' </summary>
    Private Sub AND_Patient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_Patient.Click
        Reset_Auto_Logoff_Timer()

        If AND_Patient.Text = "AND" Then

            AND_Patient.Text = "OR"
        Else
            AND_Patient.Text = "AND"

        End If
    End Sub

    Private Sub AND_Facility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_Facility.Click
        Reset_Auto_Logoff_Timer()
        If AND_Facility.Text = "AND" Then

            AND_Facility.Text = "OR"
        Else
            AND_Facility.Text = "AND"

        End If
    End Sub

    Private Sub AND_Drug_Name_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_Drug_Name.Click
        Reset_Auto_Logoff_Timer()

        If AND_Drug_Name.Text = "AND" Then

            AND_Drug_Name.Text = "OR"
        Else
            AND_Drug_Name.Text = "AND"

        End If
    End Sub
    Private Sub AND_NDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_NDC.Click
        Reset_Auto_Logoff_Timer()

        If AND_NDC.Text = "AND" Then

            AND_NDC.Text = "OR"
        Else
            AND_NDC.Text = "AND"

        End If
    End Sub
End Class
