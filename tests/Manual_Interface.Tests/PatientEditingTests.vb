Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports PI = Zentaza.Patient_Info_Module

''' <summary>
''' The Patient Profile's part-2 jobs (patient and medication editing) on this machine: patients
''' 99201-99203 and new ones named MIEDIT*, the drug NDC 99999000xx in ZENTAZA, log lines in
''' ZENTAZAHIST; each test removes what it put there.
''' </summary>
Public Class PatientEditingTests
    Implements IDisposable

    Private ReadOnly Messages As New List(Of String)
    Private ReadOnly Boxes As Windows.Forms.Timer
    ''' <summary>What to do with the next modal dialog of a given type that opens.</summary>
    Private Shared ReadOnly Dialog_Actions As New Dictionary(Of String, Action(Of Form))
    Private Const IDs As String = "IDNO BETWEEN 99201 AND 99203 OR IDNO IN (SELECT IDNO FROM PATIENT WHERE LASTNAME LIKE 'MIEDIT%')"

    Private Shared Function F() As Zentaza.Main
        Return Zentaza.My.MyProject.Forms.Main
    End Function

    Public Sub New()
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_Sqlite_Tables(MM.Common.Manual_Interface_DataBase)
        Clean_Up()
        SA("INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, PID, FACILITY_ID, SUSPEND, LOCKED, CITY) VALUES " &
           "(99201, 'ANNA', 'MIEDITA', 'P1', '', 'N', '0', 'OLDTOWN')")
        SA("INSERT INTO MEDS (IDNO, PILL_NO, RXNO, NDC, NAME, DESCRIPTION, DRUG_FORM, INTAKE_TIME, INSTRUCTIONS, REPEATABILITY, ON_HOLD, PROFILE_ONLY, MANUAL_INPUT, SPC_PROCESS, START_DATE, END_DATE) VALUES " &
           "(99201, 1, 'RX9921', '99999000011', 'MIDRUGA', '10 MG', 'TAB', '1;0;0;1', 'TAKE ONE', 3, 'FALSE', 'N', 'Y', 'STD', '2020-01-01', '2099-12-31')")
        DB("INSERT INTO NDC (NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_FORM, DRUG_MFG, BRAND_NAME, GENERIC_NAME, ACTIVE) VALUES " &
           "('99999000011', 'MIDRUGA', '10 MG', 'TAB', 'MI LABS', 'MIBRAND', 'MIGENERIC', 'TRUE'), ('99999000022', 'MIDRUGB', '20 MG', 'CAP', 'MI LABS', 'MIBRANDB', 'MIGENB', 'TRUE')", MM.Common.Drug_DataBase)
        Boxes = Answer_Message_Boxes(Messages)
    End Sub

    Private Shared Sub Start()
        F.Show()
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>The program closed and started again.</summary>
    Private Shared Sub Restart()
        F.Close()
        Zentaza.My.MyProject.Forms.Main = Nothing
        Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Boxes.Stop()
        F.Auto_Logoff_Timer.Stop()
        F.Close()
        Zentaza.My.MyProject.Forms.Main = Nothing
        Dialog_Actions.Clear()
        Clean_Up()
    End Sub

    Private Shared Sub Clean_Up()
        DB("DELETE FROM MANUAL_LOG_DETAILS WHERE CHANGE_ID IN (SELECT CHANGE_ID FROM MANUAL_LOG WHERE PATIENT_NAME LIKE 'MIEDIT%')", "ZENTAZAHIST")
        DB("DELETE FROM MANUAL_LOG WHERE PATIENT_NAME LIKE 'MIEDIT%'", "ZENTAZAHIST")
        For Each Tb In {"MEDS", "GROUPS", "PATIENT_EXTRA", "PATIENT_PHOTOS", "PATIENT"}
            SA("DELETE FROM " & Tb & " WHERE " & IDs)
        Next
        DB("DELETE FROM NDC WHERE NDC_NO LIKE '99999000%'", MM.Common.Drug_DataBase)
    End Sub

    Private Shared Function SA(Text As String) As Object
        Return DB(Text, MM.Common.Manual_Interface_DataBase)
    End Function

    Private Shared Function DB(Text As String, Base As String) As Object
        Dim Conn As MySqlConnection = Nothing
        Assert.True(MM.Common.OpenConnection2(Conn, Base, False, False))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = Text
            DB = Cmd.ExecuteScalar
        End Using
        Conn.Close()
    End Function

    ''' <summary>Answers every message box Yes (or closes it) and runs the queued dialog actions.</summary>
    Private Shared Function Answer_Message_Boxes(Texts As List(Of String)) As Windows.Forms.Timer
        Dim Tm As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                For Each Fm As Form In Application.OpenForms.Cast(Of Form).ToList
                                    If Fm.GetType.Name = "MessageBoxForm" Then
                                        Texts.Add(String.Join(" ", Fm.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Select(Function(Fi) TryCast(Fi.GetValue(Fm), String))))
                                        Dim Yes = Fm.Controls.OfType(Of Button).FirstOrDefault(Function(B) B.Text.Replace("&", "") = "Yes")
                                        If Yes IsNot Nothing Then Yes.PerformClick() Else Fm.Close()
                                    ElseIf Fm.Visible AndAlso Dialog_Actions.ContainsKey(Fm.GetType.Name) Then
                                        Dim Act = Dialog_Actions(Fm.GetType.Name)
                                        Dialog_Actions.Remove(Fm.GetType.Name)
                                        ' Run outside the tick, so that boxes and dialogs the action opens are answered too.
                                        Fm.BeginInvoke(Sub()
                                                           Try
                                                               Act(Fm)
                                                           Catch ex As Exception
                                                               Texts.Add("FAILED " & ex.ToString)
                                                               IO.File.AppendAllText("/tmp/h21/trace", ex.ToString & vbLf)
                                                               Fm.Close()
                                                           End Try
                                                       End Sub)
                                    End If
                                Next
                            End Sub
        Tm.Start()
        Return Tm
    End Function

    Private Shared Function Col(Name As String) As Integer
        Return MM.Patient_Cols.FindIndex(Function(G) G.Colname = Name)
    End Function

    Private Shared Function Row(LastName As String) As DataGridViewRow
        Return F.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(Col("LASTNAME")).Value.ToString = LastName)
    End Function

    Private Shared Sub Select_Only(LastName As String)
        F.DataGridView2.ClearSelection()
        F.DataGridView2.CurrentCell = Row(LastName).Cells(Col("LASTNAME"))
        F.DataGridView2.ClearSelection()
        Row(LastName).Selected = True
    End Sub

    ''' <summary>Opens the patient screen of LastName (Edit), runs Act on it, then presses OK.</summary>
    Private Shared Sub Edit_Patient(LastName As String, Act As Action(Of Zentaza.PatientInfo))
        Select_Only(LastName)
        Dialog_Actions("PatientInfo") = Sub(Dlg)
                                            Act(CType(Dlg, Zentaza.PatientInfo))
                                            CType(Dlg, Zentaza.PatientInfo).OK_Button.PerformClick()
                                        End Sub
        F.EditButton.PerformClick()
    End Sub

    ''' <summary>A click on a pattern of an intake list: the item checked and selected.</summary>
    Private Shared Sub Check(L As CheckedListBox, Item As Integer)
        L.SetItemChecked(Item, True)
        L.SelectedIndex = Item
    End Sub

    Private Shared Sub Select_Med(P As Zentaza.PatientInfo, Name As String)
        P.Med_GridView.ClearSelection()
        P.Med_GridView.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells(PI.Loc_RxName).Value) = Name).Selected = True
    End Sub

    <Fact>
    Public Sub New_Patient_Is_Saved_With_Its_Address_And_Logged_And_Edit_Changes_It_After_A_Restart()
        Start()
        MM.Config.Common.Manual_Int_Log = True
        Dialog_Actions("PatientInfo") = Sub(Dlg)
                                            Dim P = CType(Dlg, Zentaza.PatientInfo)
                                            P.LastNameTextBox.Text = "MIEDITNEW"
                                            P.FirstNameTextBox.Text = "NORA"
                                            P.Adress1TxtBox.Text = "1 MAIN ST"
                                            P.City_TextBox.Text = "NEWTOWN"
                                            P.Allergies.Text = "PEANUTS"
                                            P.OK_Button.PerformClick()
                                        End Sub
        F.NewButton.PerformClick()
        Assert.Equal("NORA|1 MAIN ST|NEWTOWN|PEANUTS", SA("SELECT CONCAT_WS('|', FIRSTNAME, ADRESS1, CITY, ALLERGIES) FROM PATIENT WHERE LASTNAME = 'MIEDITNEW'"))
        Assert.Equal("NEW PATIENT", DB("SELECT FIELD FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.PATIENT_NAME LIKE 'MIEDITNEW%'", "ZENTAZAHIST"))
        Restart()
        MM.Config.Common.Manual_Int_Log = True
        Edit_Patient("MIEDITNEW", Sub(P)
                                      Assert.Equal("NEWTOWN", P.City_TextBox.Text)
                                      P.City_TextBox.Text = "OTHERTOWN"
                                  End Sub)
        Assert.Equal("OTHERTOWN", SA("SELECT CITY FROM PATIENT WHERE LASTNAME = 'MIEDITNEW'"))
        Assert.Equal("NEWTOWN", DB("SELECT OLD_VALUE FROM MANUAL_LOG_DETAILS T2, MANUAL_LOG T1 WHERE T1.CHANGE_ID = T2.CHANGE_ID AND T1.PATIENT_NAME LIKE 'MIEDITNEW%' AND FIELD = 'CITY'", "ZENTAZAHIST"))
    End Sub

    <Fact>
    Public Sub Medications_Are_Added_Through_The_NDC_Lookup_Changed_And_Deleted()
        Start()
        ' add: the NDC looked up in the drug database, one in the morning
        Dialog_Actions("DrugInfo") = Sub(Dlg)
                                         Dim D = CType(Dlg, Zentaza.DrugInfo)
                                         D.NDC_COde.Text = "99999000022"
                                         D.Lookup_NDC.PerformClick()
                                         D.Choose_Button.PerformClick()
                                         D.AM_Qty.Value = 2
                                         Check(D.AM_ListBox, 0)
                                         D.Rx_No.Text = "RX9922"
                                         D.OK_Button.PerformClick()
                                     End Sub
        Edit_Patient("MIEDITA", Sub(P) P.NewMEd_Button.PerformClick())
        Assert.Equal("MIDRUGB|20 MG|CAP|2;0;0;0", SA("SELECT CONCAT_WS('|', NAME, DESCRIPTION, DRUG_FORM, INTAKE_TIME) FROM MEDS WHERE IDNO = 99201 AND RXNO = 'RX9922'"))
        ' change the first one's evening quantity, delete the new one
        Restart()
        Dialog_Actions("DrugInfo") = Sub(Dlg)
                                         Dim D = CType(Dlg, Zentaza.DrugInfo)
                                         Assert.Equal("TAKE ONE", D.Instructions.Text)
                                         D.Ev_Qty.Value = 1
                                         Check(D.Ev_ListBox, 0)
                                         D.OK_Button.PerformClick()
                                     End Sub
        Edit_Patient("MIEDITA", Sub(P)
                                    Select_Med(P, "MIDRUGA")
                                    P.Edit_Med_Button_Click(P, EventArgs.Empty)
                                    Select_Med(P, "MIDRUGB")
                                    P.Del_Med_Button.PerformClick()
                                End Sub)
        Assert.Equal("MIDRUGA 1;0;1;1", SA("SELECT GROUP_CONCAT(CONCAT(NAME, ' ', INTAKE_TIME)) FROM MEDS WHERE IDNO = 99201"))
    End Sub
End Class
