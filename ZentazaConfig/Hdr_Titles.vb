''' <summary>
''' Edits the field titles of the current configuration (Config.Std.Field_Titles), which
''' Save_Config stores as FIELD TITLE rows. Field, section and SN list title are kept.
''' </summary>
Public Class Hdr_Titles

    Private Sub Hdr_Titles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Titles_DGV.Rows.Clear()
        For Each T In Config.Std.Field_Titles
            Titles_DGV.Rows.Add(T.Field_Name, T.Show_Name, T.Avail, T.Label_Title, T.MAR_MOR_Title, T.POS_Title, T.MDC_MVR_Title, T.RXLIST_Profile_Title)
        Next
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Field_Name is never read back; every other column is copied into the entry at the same
        ' index, and that entry is stored back.
        For I = 0 To Config.Std.Field_Titles.Count - 1
            Dim T As Field_Titles_Struc = Config.Std.Field_Titles(I)
            Dim R As DataGridViewRow = Titles_DGV.Rows(I)
            ' Prefixing "" turns an empty cell (Nothing) into an empty string, and CBool of an
            ' empty Avail cell gives False.
            T.Show_Name = "" & R.Cells("Show_Name").Value
            T.Avail = CBool(R.Cells("Avail").Value)
            T.Label_Title = "" & R.Cells("Label_Title").Value
            T.MAR_MOR_Title = "" & R.Cells("MAR_MOR_Title").Value
            T.POS_Title = "" & R.Cells("POS_Title").Value
            T.MDC_MVR_Title = "" & R.Cells("MDC_MVR_Title").Value
            T.RXLIST_Profile_Title = "" & R.Cells("RXLIST_Profile_Title").Value
            Config.Std.Field_Titles(I) = T
        Next
        Configuration_Change = True
        Set_Buttons()
        DialogResult = DialogResult.OK
    End Sub
End Class
