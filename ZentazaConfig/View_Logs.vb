' Shows configuration change history from the history database in a grid for a caller-supplied set
' of change IDs, and lets the user filter, highlight and resize its text. On load the text of the
' IDNOS control goes to Datagrid_Load, which queries and fills DataGridView2 once. Typing in
' Filter_Box reruns Main_Grid_Paint over the rows already loaded, with no new query. The two font
' buttons step the grid fonts by one point and switch each other's visibility at the size limits.
Imports System.Data.SQLite
Imports System.Security.Principal
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Public Class View_Logs
    Dim Cmn_NonSQL As New Common.Non_SQL
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub


    ''' <summary>
    ''' IDNOS is put straight into the IN list, so it must already be a comma-separated list of
    ''' SUB_CHANGE_ID values; an empty string makes the SQL invalid and ends in the message box.
    ''' </summary>
    Sub Datagrid_Load(ByVal IDNOS As String)
        Dim Sql_Conn As New Common.SQL_Cls.SQL_Connectors(1)
        ' If the connection does not open, the grid is left as it was and only the Dispose below
        ' runs.
        If Common_Module.Common.OpenConnection2(Sql_Conn.Conn, Common_Module.Common.History_DataBase, True, True) = True Then

            ' get information.
            Sql_Conn.Cmd.CommandText &= "SELECT TSTMP, CONFIG_NAME, USERID, COMPONENT, SUB_COMPONENT, FIELD, OLD_VALUE, NEW_VALUE"
            ' The two tables are joined through the CHANGE_ID condition in the WHERE clause rather
            ' than a JOIN keyword.
            Sql_Conn.Cmd.CommandText &= " FROM CFG_LOG T1, CFG_LOG_DETAILS T2 "
            Sql_Conn.Cmd.CommandText &= " WHERE T2.SUB_CHANGE_ID IN (" & IDNOS & ") "
            Sql_Conn.Cmd.CommandText &= " AND T1.CHANGE_ID = T2.CHANGE_ID "
            ' Fields starting with LAST or containing INSTALL are left out, so those changes never
            ' show in the grid.
            Sql_Conn.Cmd.CommandText &= " AND FIELD NOT LIKE 'LAST%'"
            Sql_Conn.Cmd.CommandText &= " AND FIELD NOT LIKE '%INSTALL%'"
            Sql_Conn.Cmd.CommandText &= " ORDER BY TSTMP"
            Try
                Sql_Conn.Rdr = Sql_Conn.Cmd.ExecuteReader

                DataGridView2.Rows.Clear()
                While Sql_Conn.Rdr.Read
                    ' The eight reader columns fill the grid columns in SELECT order, so the grid
                    ' needs at least eight columns in that order. Only TSTMP is converted through
                    ' Return_Date and formatted; the rest go in as strings.
                    DataGridView2.Rows.Add(Format(Cmn_NonSQL.Return_Date(Sql_Conn.Rdr.Item(0)), "yyyy-MM-dd HH:mm:ss"), _
                                           Sql_Conn.Rdr.Item(1).ToString, _
                                           Sql_Conn.Rdr.Item(2).ToString, _
                                           Sql_Conn.Rdr.Item(3).ToString, _
                                           Sql_Conn.Rdr.Item(4).ToString, _
                                           Sql_Conn.Rdr.Item(5).ToString, _
                                           Sql_Conn.Rdr.Item(6).ToString, _
                                           Sql_Conn.Rdr.Item(7).ToString)
                End While

                Sql_Conn.Rdr.Close()
            Catch ex As Exception
                ' Any query or read error is shown to the user, and the connection is still closed
                ' after it.
                MsgBox(ex.Message)
            End Try
            Sql_Conn.Conn.Close()

        End If

        Sql_Conn.Dispose()

    End Sub

    Private Sub View_Logs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common_Module.Common.Get_App_Icon(False)

        ' The IDNOS control must hold the ID list before the form is shown, because it is read
        ' only here.
        Datagrid_Load(IDNOS.Text)

    End Sub

    Private Sub Font_Plus_Click(sender As Object, e As EventArgs) Handles Font_Plus.Click
        ' increase font of datagrid
        Dim DataGridViewCellFont As Font = DataGridView2.DefaultCellStyle.Font
        DataGridViewCellFont = New Font(DataGridViewCellFont.Name, DataGridViewCellFont.Size + 1, DataGridViewCellFont.Style, DataGridViewCellFont.Unit)
        DataGridView2.DefaultCellStyle.Font = DataGridViewCellFont
        DataGridView2.RowsDefaultCellStyle.Font = DataGridViewCellFont

        DataGridViewCellFont = DataGridView2.ColumnHeadersDefaultCellStyle.Font
        DataGridViewCellFont = New Font(DataGridViewCellFont.Name, DataGridViewCellFont.Size + 1, DataGridViewCellFont.Style, DataGridViewCellFont.Unit)
        DataGridView2.ColumnHeadersDefaultCellStyle.Font = DataGridViewCellFont

        DataGridView2.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells


        ' The limit is checked against the header font, not the cell font. For example, a header
        ' of 20 grows to 21, which is over 20, so the plus button hides.
        If DataGridViewCellFont.Size > 20 Then Font_Plus.Visible = False
        Font_Less.Visible = True

    End Sub

    Private Sub Font_Less_Click(sender As Object, e As EventArgs) Handles Font_Less.Click
        ' decrease font of datagrid
        Dim DataGridViewCellFont As Font = DataGridView2.DefaultCellStyle.Font
        DataGridViewCellFont = New Font(DataGridViewCellFont.Name, DataGridViewCellFont.Size - 1, DataGridViewCellFont.Style, DataGridViewCellFont.Unit)
        DataGridView2.DefaultCellStyle.Font = DataGridViewCellFont
        DataGridView2.RowsDefaultCellStyle.Font = DataGridViewCellFont

        DataGridViewCellFont = DataGridView2.ColumnHeadersDefaultCellStyle.Font
        DataGridViewCellFont = New Font(DataGridViewCellFont.Name, DataGridViewCellFont.Size - 1, DataGridViewCellFont.Style, DataGridViewCellFont.Unit)
        DataGridView2.ColumnHeadersDefaultCellStyle.Font = DataGridViewCellFont

        DataGridView2.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

        ' A header of 6 shrinks to 5, which is under 6, so the minus button hides and the smallest
        ' header size reached is 5.
        If DataGridViewCellFont.Size < 6 Then Font_Less.Visible = False
        Font_Plus.Visible = True

    End Sub


    Public Sub FilterTextBox_TextChanged(sender As Object, e As EventArgs) Handles Filter_Box.TextChanged

        ' Clearing the box through Filter_Clear raises this event again, so every row becomes
        ' visible once more.
        If Filter_Box.Text.Trim.Length = 0 Then Filter_Clear.Visible = False Else Filter_Clear.Visible = True

        Main_Grid_Paint()
        DataGridView2.ClearSelection()

    End Sub

    Private Sub Filter_Clear_Click(sender As Object, e As EventArgs) Handles Filter_Clear.Click
        Filter_Box.Text = ""
    End Sub

    Sub Main_Grid_Paint()
        Dim Cnt As Integer = 0
        Dim WhiteColor As Color = Color.White
        Dim HL_Color As Color = Color.FromArgb(201, 252, 254)
        ' With an empty filter Found stays True for every row and CC stays -1, so all rows are
        ' shown and no cell is highlighted.
        Dim Found As Boolean = Filter_Box.Text.Trim.Length = 0
        Dim CC As Integer = -1

        ' highlight selected row with Aqua Color.
        ' When Filter, Paint only those lines matching the Filter Data...
        For I As Integer = 0 To DataGridView2.RowCount - 1

            WhiteColor = Color.White

            If Filter_Box.Text.Trim.Length > 0 Then
                'Filter is on, Check to see if this row needs to be visible?
                Found = False
                For C As Integer = 0 To DataGridView2.ColumnCount - 1
                    If DataGridView2.Columns(C).Visible = True Then
                        ' The match ignores case and only looks at visible columns. Only the first
                        ' matching column is kept, so a row has at most one highlighted cell.
                        If DataGridView2.Rows(I).Cells(C).Value.ToString.ToUpper.Contains(Filter_Box.Text.ToUpper) Then
                            CC = C
                            Found = True
                            Exit For
                        End If
                    End If
                Next
            End If

            If Not Found Then
                DataGridView2.Rows(I).Visible = False
            Else
                Cnt += 1
                DataGridView2.Rows(I).Visible = True
                For C As Integer = 0 To DataGridView2.ColumnCount - 1
                    If DataGridView2.Columns(C).Visible = True Then
                        If Found And (C = CC) Then
                            DataGridView2.Rows(I).Cells(C).Style.BackColor = HL_Color
                        Else
                            ' The back colour is written only when it differs, so repeated
                            ' filtering does not set the same style on every cell again.
                            If DataGridView2.Rows(I).Cells(C).Style.BackColor <> WhiteColor _
                            Then DataGridView2.Rows(I).Cells(C).Style.BackColor = WhiteColor

                        End If
                    End If
                Next
            End If
        Next

    End Sub

    Private Sub View_Logs_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The grid keeps fixed margins of 21 pixels in width and 130 pixels in height inside the
        ' form.
        DataGridView2.Size = New Size(Me.Width - 21, Me.Height - 130)

    End Sub
End Class
