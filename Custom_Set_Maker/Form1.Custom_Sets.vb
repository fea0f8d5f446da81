' Runs the custom-set editor on the form. It loads a chosen set's layout rows into five section
' grids, saves the grids back to the custom database, looks up and deletes sets, and writes an
' encrypted sample file for previewing. Choosing an entry in FilterName drives loading: entries 0
' to 6 are standard sets read from a local SQLite store, and later entries are custom sets found
' by name in Custom_Sets. Save_Btn_Click either overwrites the selected custom set or asks for a
' new name, then calls Insert_Set. Each database helper opens, closes and disposes its own
' connection.
Imports System.IO
Imports System.Text


Imports System.Data.SQLite
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports MySql.Data.MySqlClient
Imports Common


Partial Public Class Form1
   Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overwrites CFGPREVIEW.TXT in SQL_Cls.DataDir with fixed sample records, each line passed
    ''' through Cmn_Nonsql.AES_Encrypt on its own. Only the selected set name and the Config_List
    ''' text come from the form.
    ''' </summary>
    Private Sub but_Print_Click(sender As System.Object, e As System.EventArgs) Handles but_Print.Click
      ' set up preview string
      Dim strWriter As New StreamWriter(SQL_Cls.DataDir & "\CFGPREVIEW.TXT")
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("P"))
      ' Commas inside the two form values are written as "&comma", the same escape the sample item
      ' lines use. This keeps the comma-separated field count of the record fixed whatever the
      ' user typed.
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("FID_12345" & "," & "BLOW" & "," & "JOE" & "," & "" & "," & "1990/11/16" & "," & "111 STREET RD." & "," & "" & "," & "THATCITY" & "," & "CA" & "," & "12345" & "," & "" & "," & "2013-05-08" & "," & "7" & "," & "EN" & "," & "" & "," & "Preview Facility" & "," & "" & "," & "" & "," & "" & "," & "M" & "," & "" & "," & "" & "," & FilterName.Text.Replace(",", "&comma") & ", " & "Morning, Noon, Evening, BedTime," & "," & " " & Config_List.Text.Replace(",", "&comma") & ", "))


      ' A line starting with "T" is written before the item lines, which each start with "M".
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("T" & " STD PRN"))
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M123123, MINOCYCLINE 100MG, CAP, WHITE / GREEN CAP, 14, Take 1 capsule by mouth twice a day. , DR.WESTBROOK, 1.5;0;0;1.0, 00115701813, 0, 1, Global,,,,,,,,,,,,,, 28,,,, Not SET, Not SET,,,,,, "))
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M123123, HYDROXYZINE HCL 25MG, TAB, BLUE ROUND M/H25, 70, Take 2 tablets by mouth 3 times a day And 4 tablets by mouth at bedTime. , DR.HALVORSEN, 2.0;2.0;2.0;4.0, 00378258701, 0, 1, Mylan,,,,,,,,,,,,,, 28,,,, Not SET, Not SET,,,,,, "))
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M345098, TYLENOL W/CODEINE TABS NO 3MG, TAB, RED&comma ROUND, 28, Take As Needed,, PRN1, 551541908, 0, 1,,, 214798237 - 2, 2012 / 04,,,,,,,,,,, 28,,,, Not SET, Not SET, Morning, Noon, Evening, Bedtime, Acetaminophen & Codeine, "))
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M872384, PROPRANOLOL 20MG, TAB, BLUE ROUND P/20, 14, Take 1 tablet by mouth twice a day., DR.HALVORSEN, 1.0;0;0;1.0, 23155011110, 0, 1, Heritage,,,,,,,,,,,,,, 28,,,, Not SET, Not SET,,,,,, "))
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M235423, PRILOSEC OTC 20MG, TAB, SALMON OBLONG, 7, Take 1 tablet by mouth daily. , DR.ASHWORTH, 1.0;0;0;0, 37000035906, 0, 1,,,,,,,,,,,,,,, 28,,,, Not SET, Not SET,,,,, omeprazole, "))
      strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M600832, Auro - Dri, ML, clear drops, 7, Instill 1 drop in each ear after bedtime shower (8: 00pm).,LINDQVIST&comma MARA,0;0;0;1.0,63736327002,0,1,,,,,,,,,,,,,,,28,,,,NOT SET,NOT SET,,,,,,"))

       strWriter.WriteLine(Cmn_Nonsql.AES_Encrypt("M,FLUVOXAMINE 50MG,TAB,TAN FOOTBALL 12 25,7,Take 1 Tablet by mouth at bedTime.,DR. HALVORSEN,0;0;0;1.0,62559015901,0,1,,,,,,,,,,,,,,,28,,,,NOT SET,NOT SET,,,,,,"))
      strWriter.Close()
      strWriter.Dispose()
    End Sub

    ''' <summary>
    ''' Refills all five grids for the newly selected entry, then redraws once. The redraw handlers
    ''' are detached while rows are added so that adding them does not fire a redraw for each row.
    ''' </summary>
    Private Sub FilterName_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles FilterName.SelectedIndexChanged
      Dim SQL_Conn As New SQL_Cls.SQL_Connectors(1)
      Dim SQLLte_Conn As New SQL_Cls.SQLite_Connectors(1)
      Remove_Redraw_Handlers()
      dgvTopHD.Rows.Clear()
      HeaderGrid1.Rows.Clear()
      HeaderGrid2.Rows.Clear()
      dgvBlist.Rows.Clear()
      PrintGrid.Rows.Clear()
      ' Both numbers start at -1, meaning nothing to load. At most one of them is set below, so at
      ' most one store is read.
      Dim Set_Number As Integer = -1
      Dim STD_Set_Number As Integer = -1
      ' Entries 0 to 6 are standard sets, and each one's position is used directly as its SET_NO,
      ' so index 3 reads STD_SETS rows with SET_NO = 3. With nothing selected, SelectedIndex is
      ' -1, so STD_Set_Number stays -1 and the grids stay empty.
      If FilterName.SelectedIndex <= 6 Then
         STD_Set_Number = FilterName.SelectedIndex
         Del_Set_Btn.Visible = False
         Copy_Btn.Visible = False
      Else
         Copy_Btn.Visible = True
         Del_Set_Btn.Visible = True
         ' Matching is by exact text, and the loop does not stop at a match, so if two entries
         ' share a name the last one wins. With no match, Set_Number stays -1 and nothing is
         ' loaded.
         For I As Integer = 0 To Custom_Sets.Count - 1
            If Custom_Sets(I).Set_Name = FilterName.Text Then
               Set_Number = Custom_Sets(I).Set_No
            End If
         Next
      End If
      If Set_Number >= 0 Then
         ' If the connection cannot be opened, the grids stay cleared, but the redraw below still
         ' runs.
         If Common.OpenConnection2(SQL_Conn.Conn, Common.Custom_DataBase, True, False) Then
            SQL_Conn.Cmd = SQL_Conn.Conn.CreateCommand
            SQL_Conn.Cmd.CommandText = "SELECT section, set_no, info, loc_x, loc_y, max_width, fontname, fontsize, fontstyle, justify, format, text "
            SQL_Conn.Cmd.CommandText &= "FROM customset Where SET_NO = " & Set_Number.ToString
            SQL_Conn.Rdr = SQL_Conn.Cmd.ExecuteReader
            ' Each row goes to a grid by its section tag, and rows with any other tag are skipped.
            ' The values are added in SELECT order from info onward: info, loc_x, loc_y,
            ' max_width, fontname, fontsize, fontstyle, justify, format, text. The grid columns
            ' must keep that order for Insert_Set's column constants to read them back.
            While SQL_Conn.Rdr.Read
               If SQL_Conn.Rdr.GetString(0).Equals("TOPHD") Then
                  dgvTopHD.Rows.Add(SQL_Conn.Rdr.Item(2).ToString, CInt(SQL_Conn.Rdr.Item(3)), CInt(SQL_Conn.Rdr.Item(4)), CInt(SQL_Conn.Rdr.Item(5)), SQL_Conn.Rdr.Item(6).ToString, SQL_Conn.Rdr.Item(7).ToString, SQL_Conn.Rdr.Item(8).ToString, SQL_Conn.Rdr.Item(9).ToString, SQL_Conn.Rdr.Item(10).ToString, SQL_Conn.Rdr.Item(11).ToString)
               ElseIf SQL_Conn.Rdr.GetString(0).Equals("BLIST") Then
                  dgvBlist.Rows.Add(SQL_Conn.Rdr.Item(2).ToString, CInt(SQL_Conn.Rdr.Item(3)), CInt(SQL_Conn.Rdr.Item(4)), CInt(SQL_Conn.Rdr.Item(5)), SQL_Conn.Rdr.Item(6).ToString, SQL_Conn.Rdr.Item(7).ToString, SQL_Conn.Rdr.Item(8).ToString, SQL_Conn.Rdr.Item(9).ToString, SQL_Conn.Rdr.Item(10).ToString, SQL_Conn.Rdr.Item(11).ToString)
               ElseIf SQL_Conn.Rdr.GetString(0).Equals("HDR1") Then
                  ' Header rows always get 0 as their Y position, whatever loc_y is stored.
                  HeaderGrid1.Rows.Add(SQL_Conn.Rdr.Item(2).ToString, CInt(SQL_Conn.Rdr.Item(3)), 0, CInt(SQL_Conn.Rdr.Item(5)), SQL_Conn.Rdr.Item(6).ToString, SQL_Conn.Rdr.Item(7).ToString, SQL_Conn.Rdr.Item(8).ToString, SQL_Conn.Rdr.Item(9).ToString, SQL_Conn.Rdr.Item(10).ToString, SQL_Conn.Rdr.Item(11).ToString)
               ElseIf SQL_Conn.Rdr.GetString(0).Equals("HDR2") Then
                  HeaderGrid2.Rows.Add(SQL_Conn.Rdr.Item(2).ToString, CInt(SQL_Conn.Rdr.Item(3)), 0, CInt(SQL_Conn.Rdr.Item(5)), SQL_Conn.Rdr.Item(6).ToString, SQL_Conn.Rdr.Item(7).ToString, SQL_Conn.Rdr.Item(8).ToString, SQL_Conn.Rdr.Item(9).ToString, SQL_Conn.Rdr.Item(10).ToString, SQL_Conn.Rdr.Item(11).ToString)
               ElseIf SQL_Conn.Rdr.GetString(0).Equals("PRNBL") Then
                  PrintGrid.Rows.Add(SQL_Conn.Rdr.Item(2).ToString, CInt(SQL_Conn.Rdr.Item(3)), CInt(SQL_Conn.Rdr.Item(4)), CInt(SQL_Conn.Rdr.Item(5)), SQL_Conn.Rdr.Item(6).ToString, SQL_Conn.Rdr.Item(7).ToString, SQL_Conn.Rdr.Item(8).ToString, SQL_Conn.Rdr.Item(9).ToString, SQL_Conn.Rdr.Item(10).ToString, SQL_Conn.Rdr.Item(11).ToString)
               End If
            End While
            SQL_Conn.Rdr.Close()
            SQL_Conn.Conn.Close()
         End If
      ElseIf STD_Set_Number >= 0 Then
         'get set from sqlite
         If Common.OpenConnection_Local_UnEncrypted(SQLLte_Conn.Conn, "STDSETS", Nothing) Then
            ' Standard sets come from the local STDSETS database. Its STD_SETS table has the same
            ' columns as customset, so the section dispatch below is the same as in the custom
            ' branch.
            SQLLte_Conn.Cmd = SQLLte_Conn.Conn.CreateCommand
            SQLLte_Conn.Cmd.CommandText = "SELECT section, set_no, info, loc_x, loc_y, max_width, fontname, fontsize, fontstyle, justify, format, text "
            SQLLte_Conn.Cmd.CommandText &= "FROM STD_SETS Where SET_NO = " & STD_Set_Number.ToString
            SQLLte_Conn.Rdr = SQLLte_Conn.Cmd.ExecuteReader
            While SQLLte_Conn.Rdr.Read
               If SQLLte_Conn.Rdr.GetString(0).Equals("TOPHD") Then
                  dgvTopHD.Rows.Add(SQLLte_Conn.Rdr.Item(2).ToString, CInt(SQLLte_Conn.Rdr.Item(3)), CInt(SQLLte_Conn.Rdr.Item(4)), CInt(SQLLte_Conn.Rdr.Item(5)), SQLLte_Conn.Rdr.Item(6).ToString, SQLLte_Conn.Rdr.Item(7).ToString, SQLLte_Conn.Rdr.Item(8).ToString, SQLLte_Conn.Rdr.Item(9).ToString, SQLLte_Conn.Rdr.Item(10).ToString, SQLLte_Conn.Rdr.Item(11).ToString)
               ElseIf SQLLte_Conn.Rdr.GetString(0).Equals("BLIST") Then
                  dgvBlist.Rows.Add(SQLLte_Conn.Rdr.Item(2).ToString, CInt(SQLLte_Conn.Rdr.Item(3)), CInt(SQLLte_Conn.Rdr.Item(4)), CInt(SQLLte_Conn.Rdr.Item(5)), SQLLte_Conn.Rdr.Item(6).ToString, SQLLte_Conn.Rdr.Item(7).ToString, SQLLte_Conn.Rdr.Item(8).ToString, SQLLte_Conn.Rdr.Item(9).ToString, SQLLte_Conn.Rdr.Item(10).ToString, SQLLte_Conn.Rdr.Item(11).ToString)
               ElseIf SQLLte_Conn.Rdr.GetString(0).Equals("HDR1") Then
                  HeaderGrid1.Rows.Add(SQLLte_Conn.Rdr.Item(2).ToString, CInt(SQLLte_Conn.Rdr.Item(3)), 0, CInt(SQLLte_Conn.Rdr.Item(5)), SQLLte_Conn.Rdr.Item(6).ToString, SQLLte_Conn.Rdr.Item(7).ToString, SQLLte_Conn.Rdr.Item(8).ToString, SQLLte_Conn.Rdr.Item(9).ToString, SQLLte_Conn.Rdr.Item(10).ToString, SQLLte_Conn.Rdr.Item(11).ToString)
               ElseIf SQLLte_Conn.Rdr.GetString(0).Equals("HDR2") Then
                  HeaderGrid2.Rows.Add(SQLLte_Conn.Rdr.Item(2).ToString, CInt(SQLLte_Conn.Rdr.Item(3)), 0, CInt(SQLLte_Conn.Rdr.Item(5)), SQLLte_Conn.Rdr.Item(6).ToString, SQLLte_Conn.Rdr.Item(7).ToString, SQLLte_Conn.Rdr.Item(8).ToString, SQLLte_Conn.Rdr.Item(9).ToString, SQLLte_Conn.Rdr.Item(10).ToString, SQLLte_Conn.Rdr.Item(11).ToString)
               ElseIf SQLLte_Conn.Rdr.GetString(0).Equals("PRNBL") Then
                  PrintGrid.Rows.Add(SQLLte_Conn.Rdr.Item(2).ToString, CInt(SQLLte_Conn.Rdr.Item(3)), CInt(SQLLte_Conn.Rdr.Item(4)), CInt(SQLLte_Conn.Rdr.Item(5)), SQLLte_Conn.Rdr.Item(6).ToString, SQLLte_Conn.Rdr.Item(7).ToString, SQLLte_Conn.Rdr.Item(8).ToString, SQLLte_Conn.Rdr.Item(9).ToString, SQLLte_Conn.Rdr.Item(10).ToString, SQLLte_Conn.Rdr.Item(11).ToString)
               End If
            End While
            SQLLte_Conn.Rdr.Close()
            SQLLte_Conn.Conn.Close()
         End If
      End If
      ' The redraw happens only after every grid is filled. Handlers are reattached last so that
      ' later edits trigger redraws again.
      redrawAll(sender, e)
      SQL_Conn.Dispose()
      SQLLte_Conn.Dispose()
      Add_Redraw_Handlers()
    End Sub

    ''' <summary>
    ''' Showing or hiding zones changes only the drawing, so a redraw is enough.
    ''' </summary>
    Private Sub chk_ShowZones_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_ShowZones.CheckedChanged
        redrawAll(sender, e)
    End Sub
   ''' <summary>
   ''' Finds the set number by name through Find_Set_No, which opens a connection of its own. It
   ''' then removes the set's layout rows and its SETS entry. It returns the deleted number, or -1
   ''' if the connection fails, the name is unknown or a delete throws.
   ''' </summary>
   Public Function Delete_Set(Set_Name As String) As Integer
      Dim Conn As New SQL_Cls.SQL_Connectors(1)
      Dim Set_No As Integer = -1
      If Common.OpenConnection2(Conn.Conn, Common.Custom_DataBase, True, False) Then
         Conn.Cmd = Conn.Conn.CreateCommand
         Try
            Set_No = Find_Set_No(Set_Name)
            ' Throwing here sends an unknown name into the Catch, so nothing is deleted and -1 is
            ' returned.
            If Set_No < 0 Then Throw New InvalidOperationException()
            Conn.Cmd.CommandText = "DELETE FROM CUSTOMSET WHERE SET_NO = " & Set_No.ToString
            Conn.Cmd.ExecuteNonQuery()
            Conn.Cmd.CommandText = "DELETE FROM SETS WHERE SET_NO = " & Set_No.ToString
            Conn.Cmd.ExecuteNonQuery()
         Catch ex As Exception
            Set_No = -1
         End Try
         Conn.Conn.Close()
      End If
      Conn.Dispose()
      Return Set_No
   End Function
   ''' <summary>
   ''' Replaces every stored row for Set_No inside one transaction. It first deletes the old
   ''' CUSTOMSET and SETS rows, then inserts one CUSTOMSET row per grid row for each of the five
   ''' sections, and adds the SETS name row last. Add_Set_Error holds True for success and becomes
   ''' False as soon as any step fails. The method returns it unchanged.
   ''' </summary>
   Public Function Insert_Set(Set_No As Integer, Set_Name As String) As Boolean
      Dim Conn As New SQL_Cls.SQL_Connectors(1)
      Dim Add_Set_Error As Boolean = True
      Dim J As Integer
      ' Image paths are only gathered during the inserts. They are stored after Commit, so a save
      ' that is rolled back pushes no images.
      Dim Images As New List(Of String)
      If Common.OpenConnection2(Conn.Conn, Common.Custom_DataBase, True, False) Then
         Conn.Cmd = Conn.Conn.CreateCommand
         Try
            Dim Active_Grid As DataGridView = dgvTopHD
            Conn.Trx = Conn.Conn.BeginTransaction
            Conn.Cmd.Transaction = Conn.Trx
            Conn.Cmd.CommandText = "DELETE FROM CUSTOMSET WHERE SET_NO = " & Set_No.ToString
            Conn.Cmd.ExecuteNonQuery()
            Conn.Cmd.CommandText = "DELETE FROM SETS WHERE SET_NO = " & Set_No.ToString
            Conn.Cmd.ExecuteNonQuery()
            Dim Section As String = ""
            ' Steps n = 1 to 5 pair each grid with its section tag. These tags must match the ones
            ' FilterName_SelectedIndexChanged checks, or saved rows would never load back into a
            ' grid.
            For n As Integer = 1 To 5
               Select Case n
                  Case 1
                     Active_Grid = dgvTopHD
                     Section = "TOPHD"
                  Case 2
                     Active_Grid = HeaderGrid1
                     Section = "HDR1"
                  Case 3
                     Active_Grid = HeaderGrid2
                     Section = "HDR2"
                  Case 4
                     Active_Grid = dgvBlist
                     Section = "BLIST"
                  Case 5
                     Active_Grid = PrintGrid
                     Section = "PRNBL"
               End Select
               ' If any cell is Nothing, its ToString call throws. That sends control to the
               ' Catch, which rolls back the whole save, so the method returns False.
               For J = 0 To Active_Grid.RowCount - 1
                  ' The same command object is reused for every row. Clearing stops AddWithValue
                  ' from piling up duplicate parameter names across rows.
                  Conn.Cmd.Parameters.Clear()
                  Conn.Cmd.CommandText = "INSERT INTO CUSTOMSET (SET_NO, SECTION, INFO, LOC_X, LOC_Y, JUSTIFY, FORMAT, FONTSTYLE, FONTNAME, FONTSIZE, MAX_WIDTH, TEXT) VALUES ("
                  Conn.Cmd.CommandText &= Set_No.ToString & ","
                  Conn.Cmd.CommandText &= "'" & Section.ToString & "',"
                  Conn.Cmd.CommandText &= "@Info,"
                  ' LOC_X, LOC_Y, font size and max width go into the SQL text as literals, not as
                  ' parameters. They must hold numeric text for the insert to succeed.
                  Conn.Cmd.CommandText &= Active_Grid.Rows(J).Cells(LocXColumn).Value.ToString.Replace("'", "''") & ","
                  Conn.Cmd.CommandText &= Active_Grid.Rows(J).Cells(LocYColumn).Value.ToString.Replace("'", "''") & ","
                  Conn.Cmd.CommandText &= "@Justify,"
                  Conn.Cmd.CommandText &= "@Format,"
                  Conn.Cmd.CommandText &= "@FontStyle,"
                  Conn.Cmd.CommandText &= "@FontName,"
                  Conn.Cmd.CommandText &= Active_Grid.Rows(J).Cells(C_Font_Sz).Value.ToString.Replace("'", "''") & ","
                  Conn.Cmd.CommandText &= Active_Grid.Rows(J).Cells(C_MaxWidth).Value.ToString.Replace("'", "''") & ","
                  Conn.Cmd.CommandText &= "@Text)"
                  Conn.Cmd.Parameters.AddWithValue("@Info", Active_Grid.Rows(J).Cells(C_Info).Value.ToString)
                  Conn.Cmd.Parameters.AddWithValue("@Justify", Active_Grid.Rows(J).Cells(C_Justify).Value.ToString)
                  Conn.Cmd.Parameters.AddWithValue("@Format", Active_Grid.Rows(J).Cells(C_Format).Value.ToString)
                  Conn.Cmd.Parameters.AddWithValue("@FontStyle", Active_Grid.Rows(J).Cells(C_Font_St).Value.ToString)
                  Conn.Cmd.Parameters.AddWithValue("@FontName", Active_Grid.Rows(J).Cells(C_Font_Nm).Value.ToString)
                  Conn.Cmd.Parameters.AddWithValue("@Text", Active_Grid.Rows(J).Cells(C_Texte).Value.ToString)
                  Conn.Cmd.ExecuteNonQuery()
                  ' For IMAGE rows, the text cell holds a file path. Only paths that exist on disk
                  ' when saving are queued for storage.
                  If Active_Grid.Rows(J).Cells(C_Info).Value.ToString = "IMAGE" Then
                     If My.Computer.FileSystem.FileExists(Active_Grid.Rows(J).Cells(C_Texte).Value.ToString) Then
                        Images.Add(Active_Grid.Rows(J).Cells(C_Texte).Value.ToString)
                     End If

                  End If
               Next
            Next
         Catch ex As Exception
            ' Rolling back here undoes the deletes as well, so the set keeps its earlier rows.
            Conn.Trx.Rollback()
            Add_Set_Error = False
         End Try
         If Add_Set_Error Then
            Conn.Cmd.Parameters.Clear()
            ' The SETS row runs in the same transaction, after all layout rows. A set name is
            ' therefore committed only together with its complete layout.
            Conn.Cmd.CommandText = "INSERT INTO SETS (SET_NO, SET_NAME) VALUES (" & Set_No.ToString & ", @SetName)"
            Conn.Cmd.Parameters.AddWithValue("@SetName", Set_Name.ToString)
            Try
               Conn.Cmd.ExecuteNonQuery()
            Catch ex As Exception
               Add_Set_Error = False
            End Try
            If Add_Set_Error Then
               Conn.Trx.Commit()
               For i = 0 To Images.Count - 1
                  Common.Insert_Config_Image_in_DB(Images(i), 500, False)
               Next
            End If
         End If
         ' This can reach a transaction that was already rolled back in the Catch above. The empty
         ' Catch absorbs the error from that second rollback.
         If Not Add_Set_Error Then
            Try
               Conn.Trx.Rollback()
            Catch ex As Exception

            End Try
         End If
         Conn.Conn.Close()
      Else
         Add_Set_Error = False
      End If
      ' The refresh marker and the common-folder save run after every call, whether the save
      ' succeeded, failed or never connected.
      If My.Application.Info.Version.Major >= 10 Then Common.Save_Local_Config_Element("REFRESH1", "", 0, "N")
      Cmn_Nonsql.Save_File_In_Comm_Folder(Config.Common.Comm_Folder)
      Conn.Dispose()
      Return Add_Set_Error
   End Function
   ''' <summary>
   ''' Compares names ignoring case and outer spaces, so "  night set " matches a stored "NIGHT
   ''' SET". A failed connection or query counts as not existing.
   ''' </summary>
   Public Function Set_Already_Exists(Set_Name As String) As Boolean
      Dim Conn As New SQL_Cls.SQL_Connectors(1)
      Dim Set_Exists As Integer = 0
      If Common.OpenConnection2(Conn.Conn, Common.Custom_DataBase, True, False) Then
         Conn.Cmd = Conn.Conn.CreateCommand
         Conn.Cmd.CommandText = "SELECT COUNT(*) FROM SETS WHERE UPPER(LTRIM(RTRIM(SET_NAME))) = @SetName"
         Conn.Cmd.Parameters.AddWithValue("@SetName", Set_Name.Trim.ToUpper)
         Try
            Set_Exists = CInt(Conn.Cmd.ExecuteScalar)
         Catch ex As Exception
            Set_Exists = 0
         End Try
         Conn.Conn.Close()
      End If
      Conn.Dispose()
      Return Set_Exists >= 1
   End Function
   ''' <summary>
   ''' Returns the highest SET_NO plus one, so a maximum of 7 gives 8. Numbers below the maximum are
   ''' not reused after deletes. On an empty table, MAX returns DBNull and the addition throws,
   ''' which the Catch turns into 1. A failed connection also gives 1.
   ''' </summary>
   Public Function Get_Next_Set() As Integer
      Dim Conn As New SQL_Cls.SQL_Connectors(1)
      Dim Set_Next_Num As Integer = 1
      If Common.OpenConnection2(Conn.Conn, Common.Custom_DataBase, True, False) Then
         Conn.Cmd = Conn.Conn.CreateCommand
         Conn.Cmd.CommandText = "SELECT MAX(SET_NO) FROM SETS "
         Try
            Set_Next_Num = CInt(Conn.Cmd.ExecuteScalar + 1)
         Catch ex As Exception
            Set_Next_Num = 1
         End Try
         Conn.Conn.Close()
      End If
      Conn.Dispose()
      Return Set_Next_Num
   End Function
   ''' <summary>
   ''' Uses the same name rules as Set_Already_Exists. ExecuteScalar takes the first row's SET_NO if
   ''' several names match. No row, DBNull or an error gives -1.
   ''' </summary>
   Private Function Find_Set_No(Set_Name As String) As Integer
      Dim Conn As New SQL_Cls.SQL_Connectors(1)
      Dim Set_No As Integer = -1
      If Common.OpenConnection2(Conn.Conn, Common.Custom_DataBase, True, False) Then
         Conn.Cmd = Conn.Conn.CreateCommand
         Conn.Cmd.CommandText = "SELECT SET_NO FROM SETS WHERE UPPER(LTRIM(RTRIM(SET_NAME))) = @SetName"
         Conn.Cmd.Parameters.AddWithValue("@SetName", Set_Name.ToUpper.Trim)
         Try
            Dim Found As Object = Conn.Cmd.ExecuteScalar
            If Found IsNot Nothing AndAlso Not IsDBNull(Found) Then Set_No = CInt(Found)
         Catch ex As Exception
            Set_No = -1
         End Try
         Conn.Conn.Close()
      End If
      Conn.Dispose()
      Return Set_No
   End Function
    ''' <summary>
    ''' A selected custom set (entry 7 or later) is overwritten in place under its own number. A
    ''' standard set, or no selection, leads to a new named set instead.
    ''' </summary>
    Private Sub Save_Btn_Click(sender As System.Object, e As System.EventArgs) Handles Save_Btn.Click
      Dim Set_Num As Integer
      If FilterName.SelectedIndex > 6 Then
         Set_Num = Find_Set_No(FilterName.Text)
         If Set_Num >= 0 Then
            If Insert_Set(Set_Num, FilterName.Text) Then
               MsgBox("Custom Set Saved Successfully !", MsgBoxStyle.Information)
            Else
               MsgBox("Error Saving Set", MsgBoxStyle.Critical)
            End If
         Else
            ' Shown when the selected custom set's name cannot be found in SETS.
            MsgBox("Error Deleting old Data", MsgBoxStyle.Critical)
         End If
      Else
         ' InputBox returns an empty string when cancelled, so Cancel and a blank entry both end
         ' up in the first branch below.
         Dim Set_Name As String = InputBox("Custom Set Name :", "Save CustomSet as...", Config.Common.Pharm_Name)
         If Set_Name.Trim = "" Then
            MsgBox("Action Cancelled By User !", MsgBoxStyle.Exclamation)
         ElseIf Set_Name.Trim.Length < 5 Then
            MsgBox("Custom Set Name must be at least 5 characters !", MsgBoxStyle.Exclamation)
         Else
            If Not Set_Already_Exists(Set_Name) Then
               ' The next free number is fetched only after the name passes the uniqueness check.
               If Insert_Set(Get_Next_Set(), Set_Name) Then
                  MsgBox("Custom Set Saved Successfully !", MsgBoxStyle.Information)
                  ' Only a new set changes the list of names, so only this path reloads the custom
                  ' sets.
                  Get_All_Custom_Sets()
               Else
                  MsgBox("Error Saving Set", MsgBoxStyle.Critical)
               End If
            Else
               MsgBox("This Set Name already exists", MsgBoxStyle.Critical)
            End If
         End If
      End If

    End Sub

   ''' <summary>
   ''' Calls to this method must be paired with Remove_Format_Handlers. Adding twice makes each
   ''' handler fire twice per change, while removing a handler that is not attached does nothing.
   ''' </summary>
   Public Sub Add_Format_Handlers()
      AddHandler HScrollBar1.ValueChanged, AddressOf HScrollBar1_ValueChanged
      AddHandler VScrollBar1.ValueChanged, AddressOf VScrollBar1_ValueChanged
      AddHandler Num_FontSize.ValueChanged, AddressOf Num_FontSize_ValueChanged
      AddHandler cbo_Info.SelectedIndexChanged, AddressOf cbo_Info_SelectedIndexChanged
      AddHandler cb_FontName.SelectedIndexChanged, AddressOf FontName_Changed
      AddHandler cb_FontStyle.SelectedIndexChanged, AddressOf FontStyle_Changed
      AddHandler cb_format.SelectedIndexChanged, AddressOf Format_Changed
      AddHandler cb_Justify.SelectedIndexChanged, AddressOf Justify_Changed
      AddHandler tb_Text.TextChanged, AddressOf Texte_Changed
      AddHandler Num_Max_Wdth.ValueChanged, AddressOf Width_Changed
   End Sub
   ''' <summary>
   ''' Detaches the same ten handlers, so that setting the editor controls from code does not write
   ''' back into the grids.
   ''' </summary>
   Public Sub Remove_Format_Handlers()
      RemoveHandler HScrollBar1.ValueChanged, AddressOf HScrollBar1_ValueChanged
      RemoveHandler VScrollBar1.ValueChanged, AddressOf VScrollBar1_ValueChanged
      RemoveHandler Num_FontSize.ValueChanged, AddressOf Num_FontSize_ValueChanged
      RemoveHandler cbo_Info.SelectedIndexChanged, AddressOf cbo_Info_SelectedIndexChanged
      RemoveHandler cb_FontName.SelectedIndexChanged, AddressOf FontName_Changed
      RemoveHandler cb_FontStyle.SelectedIndexChanged, AddressOf FontStyle_Changed
      RemoveHandler cb_format.SelectedIndexChanged, AddressOf Format_Changed
      RemoveHandler cb_Justify.SelectedIndexChanged, AddressOf Justify_Changed
      RemoveHandler tb_Text.TextChanged, AddressOf Texte_Changed
      RemoveHandler Num_Max_Wdth.ValueChanged, AddressOf Width_Changed
   End Sub

End Class
