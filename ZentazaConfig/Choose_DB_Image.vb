''' <summary>
''' Picks one of the images stored in the IMAGES table (Insert_Config_Image_in_DB); its file
''' name is Final_Image.
''' </summary>
Public Class Choose_DB_Image
    ''' <summary>
    ''' Stays "" until OK is clicked with an item selected. DB_Logo_Button_Click reads it only when
    ''' ShowDialog returns OK.
    ''' </summary>
    Public Final_Image As String = ""

    Private Sub Choose_DB_Image_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Image_List.Items.Clear()
        Dim SC As New SQL_Cls.SQL_Connectors(1)
        ' If the image database cannot be opened, the list stays empty and OK can never close the
        ' dialog.
        If Common.OpenConnection2(SC.Conn, Common.Image_DataBase, True, False) Then
            SC.Cmd = SC.Conn.CreateCommand
            SC.Cmd.CommandText = "SELECT FILENAME FROM IMAGES ORDER BY FILENAME"
            SC.Rdr = SC.Cmd.ExecuteReader
            While SC.Rdr.Read
                Image_List.Items.Add(SC.Rdr(0).ToString)
            End While
            SC.Rdr.Close()
            SC.Conn.Close()
        End If
        SC.Dispose()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' With no selection, DialogResult is left unset, so the dialog stays open.
        If Image_List.SelectedIndex >= 0 Then
            Final_Image = Image_List.SelectedItem.ToString
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
