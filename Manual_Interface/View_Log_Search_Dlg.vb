' Collects search text for the manual change log, turns the filled fields into a parameterised
' WHERE clause, runs it against the history database and hands back the matching change IDs. Each
' text box edit reruns Set_Buttons, which shows an AND/OR toggle button between two filled fields
' so the user can choose how they combine. OK_Button_Click reads those toggles in field order to
' join the predicates, binds one LIKE parameter per filled field, and replaces Res with a
' comma-separated ID list before closing. The caller reads Res after the dialog returns OK.
Imports System.Windows.Forms
Imports Common.Common_Patient
Imports Common.Common_Mail

Public Class View_Log_Search_Dlg
    ''' <summary>
    ''' Holds the built WHERE clause while OK is processed, then the comma-separated CHANGE_ID list,
    ''' which is empty when nothing matched. If the connection fails, it still holds the clause text
    ''' while the dialog returns Cancel.
    ''' </summary>
    Public Res As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Call Reset_Auto_Logoff_Timer()
        DialogResult = Windows.Forms.DialogResult.OK

        Res = ""

        ' Predicates are appended in a fixed order: patient, Rx number, drug name, NDC, user,
        ' source. Each connector button follows its own field. Because Set_Buttons runs on every
        ' edit, exactly one visible connector sits between each two consecutive filled fields.
        If Len(PAtient.Text.Trim) > 0 Then
            Res += "(PATIENT_NAME LIKE @PATIENT_NAME )"
        End If

        If AND_Patient.Visible = True Then
            Res += " " + AND_Patient.Text + " "
        End If

        If Len(RxNo.Text.Trim) > 0 Then
            Res += " REFERENCE LIKE @RX_NO "
        End If

        If AND_RxNo.Visible = True Then
            Res += " " + AND_RxNo.Text + " "
        End If

        If Len(Drug_Name.Text.Trim) > 0 Then
            Res += " REFERENCE LIKE @DRUG_NAME "
        End If

        If AND_Drug_Name.Visible = True Then
            Res += " " + AND_Drug_Name.Text + " "
        End If

        If Len(NDC_No.Text.Trim) > 0 Then
            Res += " REFERENCE LIKE @NDC_NO "
        End If

        If AND_NDC.Visible = True Then
            Res += " " + AND_NDC.Text + " "
        End If

        If Len(Userid.Text.Trim) > 0 Then
            Res += " USER LIKE @USERID "
        End If

        If AND_Userid.Visible = True Then
            Res += " " + AND_Userid.Text + " "
        End If

        If Len(Modif_Source.Text.Trim) > 0 Then
            Res += " SOURCE LIKE @MODIF_SOURCE "
        End If

        ' The connection is opened only after the clause is built. On failure, the dialog closes
        ' with Cancel and no query runs.
        Dim DBC1 As New Common.SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(DBC1.Conn, Common.History_DataBase, True, False) = False Then
            DBC1.Dispose()
            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
            Exit Sub
        End If

        ' Parameters are added under the same conditions that put their names into Res, so every
        ' name in the clause gets a bound value.
        DBC1.Cmd = DBC1.Conn.CreateCommand
        If Len(PAtient.Text.Trim) > 0 Then
            DBC1.Cmd.Parameters.AddWithValue("@PATIENT_NAME", "%" & PAtient.Text.Trim & "%")
        End If
        ' The Rx and NDC patterns require REFERENCE to start with the tag, so 123 becomes
        ' 'Rx:%123%'. The drug pattern lets 'Med:' appear anywhere in the text.
        If Len(RxNo.Text.Trim) > 0 Then
            DBC1.Cmd.Parameters.AddWithValue("@RX_NO", "Rx:%" & RxNo.Text.Trim & "%")
        End If
        If Len(Drug_Name.Text.Trim) > 0 Then
            DBC1.Cmd.Parameters.AddWithValue("@DRUG_NAME", "%Med:%" & Drug_Name.Text.Trim & "%")
        End If
        If Len(NDC_No.Text.Trim) > 0 Then
            DBC1.Cmd.Parameters.AddWithValue("@NDC_NO", "NDC:%" & NDC_No.Text.Trim & "%")
        End If
        If Len(Userid.Text.Trim) > 0 Then
            DBC1.Cmd.Parameters.AddWithValue("@USERID", "%" & Userid.Text.Trim & "%")
        End If
        If Len(Modif_Source.Text.Trim) > 0 Then
            DBC1.Cmd.Parameters.AddWithValue("@MODIF_SOURCE", "%" & Modif_Source.Text.Trim & "%")
        End If

        ' With no field filled, the query has no filter and returns every CHANGE_ID that has
        ' detail rows. DISTINCT collapses the repeated IDs the join yields, one per detail row.
        If Res.Trim.Length > 0 Then
            DBC1.Cmd.CommandText += " SELECT DISTINCT T2.CHANGE_ID FROM MANUAL_LOG T1, MANUAL_LOG_DETAILS T2 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND (" & Res & ") "
        Else
            DBC1.Cmd.CommandText += " SELECT DISTINCT T2.CHANGE_ID FROM MANUAL_LOG T1, MANUAL_LOG_DETAILS T2 WHERE T1.CHANGE_ID = T2.CHANGE_ID"
        End If

        DBC1.Rdr = DBC1.Cmd.ExecuteReader
        ' Res is reused here: the clause is dropped and the IDs are accumulated with a trailing
        ' comma, which TrimEnd then removes, giving for example 4,7,9.
        Res = ""
        Do While DBC1.Rdr.Read = True
            Res += DBC1.Rdr(0).ToString + ","
        Loop

        DBC1.Rdr.Close()
        Res = Res.TrimEnd(",")

        DBC1.Conn.Close()
        DBC1.Dispose()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Res is left as it was, so callers must check DialogResult before reading it.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Call Reset_Auto_Logoff_Timer()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Search_Dlg_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clearing the boxes fires TextChanged only for boxes that held text. The explicit
        ' Set_Buttons call makes sure the connectors are hidden even when every box was already
        ' empty.
        Icon = Common.Get_App_Icon(False)
        PAtient.Text = ""
        RxNo.Text = ""
        Drug_Name.Text = ""
        Userid.Text = ""
        NDC_No.Text = ""
        Modif_Source.Text = ""
        Call Set_Buttons()

    End Sub


    ''' <summary>
    ''' For each filled field, walks back through the earlier fields and marks the connector of the
    ''' nearest filled one, so every shown connector links two adjacent filled fields.
    ''' SHOW_AND_Facility drives the button after the Rx number box. Modif_Source has no connector
    ''' because it is last.
    ''' </summary>
    Public Sub Set_Buttons()
        Dim SHOW_AND_Drug_Name As Boolean = False
        Dim SHOW_AND_Facility As Boolean = False
        Dim SHOW_AND_Patient As Boolean = False
        Dim SHOW_AND_NDC As Boolean = False
        Dim SHOW_AND_Userid As Boolean = False


        If RxNo.Text.Trim.Length > 0 Then
            If PAtient.Text.Trim.Length > 0 Then
                SHOW_AND_Patient = True
            End If
        End If

        If Drug_Name.Text.Trim.Length > 0 Then
            If RxNo.Text.Trim.Length > 0 Then
                SHOW_AND_Facility = True
            Else
                If PAtient.Text.Trim.Length > 0 Then
                    SHOW_AND_Patient = True
                End If

            End If
        End If

        If NDC_No.Text.Trim.Length > 0 Then
            If Drug_Name.Text.Trim.Length > 0 Then
                SHOW_AND_Drug_Name = True
            Else
                If RxNo.Text.Trim.Length > 0 Then
                    SHOW_AND_Facility = True
                Else
                    If PAtient.Text.Trim.Length > 0 Then
                        SHOW_AND_Patient = True
                    End If
                End If
            End If
        End If

        ' For example, with only Patient and Userid filled, the walk from Userid skips NDC, drug
        ' and Rx and sets SHOW_AND_Patient. OK then builds '(PATIENT_NAME LIKE @PATIENT_NAME ) AND
        ' USER LIKE @USERID ' if that button reads AND.
        If Userid.Text.Trim.Length > 0 Then
            If NDC_No.Text.Trim.Length > 0 Then
                SHOW_AND_NDC = True
            Else
                If Drug_Name.Text.Trim.Length > 0 Then
                    SHOW_AND_Drug_Name = True
                Else
                    If RxNo.Text.Trim.Length > 0 Then
                        SHOW_AND_Facility = True
                    Else
                        If PAtient.Text.Trim.Length > 0 Then
                            SHOW_AND_Patient = True
                        End If
                    End If
                End If
            End If
        End If

        If Modif_Source.Text.Trim.Length > 0 Then
            If Userid.Text.Trim.Length > 0 Then
                SHOW_AND_Userid = True
            Else
                If NDC_No.Text.Trim.Length > 0 Then
                    SHOW_AND_NDC = True
                Else
                    If Drug_Name.Text.Trim.Length > 0 Then
                        SHOW_AND_Drug_Name = True
                    Else
                        If RxNo.Text.Trim.Length > 0 Then
                            SHOW_AND_Facility = True
                        Else
                            If PAtient.Text.Trim.Length > 0 Then
                                SHOW_AND_Patient = True
                            End If
                        End If
                    End If
                End If
            End If
        End If


        ' Every button is set explicitly, so a connector hides again once the fields around it are
        ' cleared.
        If SHOW_AND_Drug_Name Then AND_Drug_Name.Visible = True Else AND_Drug_Name.Visible = False
        If SHOW_AND_Facility Then AND_RxNo.Visible = True Else AND_RxNo.Visible = False
        If SHOW_AND_Patient Then AND_Patient.Visible = True Else AND_Patient.Visible = False
        If SHOW_AND_NDC Then AND_NDC.Visible = True Else AND_NDC.Visible = False
        If SHOW_AND_Userid Then AND_Userid.Visible = True Else AND_Userid.Visible = False
    End Sub


    ''' <summary>
    ''' One handler for all six boxes keeps connector visibility in step with each keystroke.
    ''' </summary>
    Private Sub PAtient_TextChanged(sender As Object, e As EventArgs) Handles PAtient.TextChanged, RxNo.TextChanged, _
        Drug_Name.TextChanged, NDC_No.TextChanged, _
        Modif_Source.TextChanged, Userid.TextChanged
        Call Reset_Auto_Logoff_Timer()
        Call Set_Buttons()
    End Sub

    Private Sub AND_Patient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_Patient.Click
        Call Reset_Auto_Logoff_Timer()

        ' Clicking flips the connector between AND and OR, and any other text becomes AND.
        ' OK_Button_Click inserts this text verbatim between the two predicates.
        If AND_Patient.Text = "AND" Then
            AND_Patient.Text = "OR"
        Else
            AND_Patient.Text = "AND"
        End If
    End Sub

    Private Sub AND_Facility_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_RxNo.Click
        Call Reset_Auto_Logoff_Timer()

        ' Joins the Rx number predicate to the next filled field after it.
        If AND_RxNo.Text = "AND" Then
            AND_RxNo.Text = "OR"
        Else
            AND_RxNo.Text = "AND"
        End If
    End Sub


    Private Sub AND_Drug_Name_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_Drug_Name.Click
        Call Reset_Auto_Logoff_Timer()

        ' Joins the drug name predicate to the NDC, user or source predicate that follows.
        If AND_Drug_Name.Text = "AND" Then
            AND_Drug_Name.Text = "OR"
        Else
            AND_Drug_Name.Text = "AND"
        End If
    End Sub

    Private Sub AND_NDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_NDC.Click
        Call Reset_Auto_Logoff_Timer()

        ' Joins the NDC predicate to the user or source predicate that follows.
        If AND_NDC.Text = "AND" Then
            AND_NDC.Text = "OR"
        Else
            AND_NDC.Text = "AND"
        End If
    End Sub

    Private Sub AND_Userid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AND_Userid.Click
        Call Reset_Auto_Logoff_Timer()

        ' Joins the user predicate to the source predicate, the last field in the chain.
        If AND_Userid.Text = "AND" Then
            AND_Userid.Text = "OR"
        Else
            AND_Userid.Text = "AND"
        End If
    End Sub


End Class
