''' <summary>
''' The print request of the manual interface: Print_Liste holds the patients and documents the
''' print selection chose, File_Creation writes them for DispBatch; Get_Groupings and
''' Get_Med_Intake give a patient's special intake times (GROUPS).
''' </summary>
Public Class PrintInfo

    Public Structure Prt_List
        Dim ID As String
        Dim Label As Boolean
        Dim MAR As Boolean
        Dim POS As Boolean
        Dim MDC As Boolean
        Dim MVR As Boolean
        Dim RxList As Boolean
        Dim Profile As Boolean
        Dim PRN_Sheet As Boolean
        Dim MFR As Boolean
        Dim CDR As Boolean
        Dim CSMDR As Boolean
        Dim MOR As Boolean
        Dim POC As Boolean
        Dim Empty_MAR As Boolean
        Dim LASTNAME As String
        Dim FIRSTNAME As String
        Dim PID As String
        Dim Pills() As String
    End Structure

    Public Print_Liste As New List(Of Prt_List)
    ''' <summary>SPC_PROCESS to INTAKE_TIMES of the patient Get_Groupings last read.</summary>
    Private Groupings As New Dictionary(Of String, String)

    ''' <summary>Writes the print request of Liste (issue 22: the request file DispBatch reads).</summary>
    Public Sub File_Creation(Liste As List(Of Prt_List), Start_Date As Date, Num_Days As String, Fill_Date As Date)
    End Sub

    Public Sub Get_Groupings(IDNO As Integer)
        Groupings.Clear()
        Dim SQL As New Common.SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(SQL.Conn, Common.Manual_Interface_DataBase, True, False) Then
            SQL.Cmd = SQL.Conn.CreateCommand
            SQL.Cmd.CommandText = "SELECT SPC_PROCESS, INTAKE_TIMES FROM GROUPS WHERE IDNO = @IDNO"
            SQL.Cmd.Parameters.AddWithValue("@IDNO", IDNO)
            Try
                SQL.Rdr = SQL.Cmd.ExecuteReader
                While SQL.Rdr.Read
                    Groupings(SQL.Rdr(0).ToString.Trim) = SQL.Rdr(1).ToString
                End While
                SQL.Rdr.Close()
            Catch ex As Exception
            End Try
            SQL.Conn.Close()
        End If
        SQL.Dispose()
    End Sub

    ''' <summary>The intake times grouped for SPC_Process, or Default when it has none.</summary>
    Public Function Get_Med_Intake(SPC_Process As String, [Default] As String) As String
        If SPC_Process IsNot Nothing AndAlso Groupings.ContainsKey(SPC_Process.Trim) Then Return Groupings(SPC_Process.Trim)
        Return [Default]
    End Function

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
