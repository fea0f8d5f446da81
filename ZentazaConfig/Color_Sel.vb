' Lets the user view and edit named colour sets stored in Config.Common.Color_Sets, each holding
' five ARGB integers that appear as the back colours of AM_Sel, PM_Sel, SP_Sel, HS_Sel and
' PRN_Sel. Every handler finds the active set by comparing Color_Set_Name with ColSet_NAme.Text,
' so the combo box entries and the list names must stay in step. An edit reads the list element
' into a local, changes one field, and puts it back at the same index with RemoveAt then Insert,
' so the order of sets is kept. Sets are added to and deleted from both the list and the combo
' box, and every change lands in the shared list as soon as it is made.
Imports Common_Module
Imports Common_Module.Config
Imports Common.Non_SQL

Public Class Color_Sel

    ''' <summary>
    ''' Only closes the form; nothing is saved or undone here, because each handler has already
    ''' written its change into Config.Common.Color_Sets.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The swatches are first filled from list entry 0 whatever its name, then setting
    ''' SelectedIndex to 0 raises Color_Set_Change, which reloads them by name. Item(0) needs at
    ''' least one set in the list, and SelectedIndex 0 needs at least one combo item.
    ''' </summary>
    Private Sub Color_Sel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = Common.Get_App_Icon(False)

        AM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(0).Color_AM)
        PM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(0).Color_PM)
        SP_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(0).Color_SP)
        HS_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(0).Color_HS)
        PRN_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(0).Color_PRN)

        ColSet_NAme.SelectedIndex = 0
        ' FullOpen opens the dialog with its custom-colour area already shown, and AllowFullOpen
        ' keeps that area available.
        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.FullOpen = True


    End Sub

    ''' <summary>
    ''' Seeds the dialog with the set's current AM colour. Exit For runs only after OK, so after a
    ''' cancel the loop goes on through the remaining entries. New_Color_Set_Click rejects duplicate
    ''' names, so no second match is expected.
    ''' </summary>
    Private Sub AM_Sel_Click(sender As Object, e As EventArgs) Handles AM_Sel.Click
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                ColorDialog1.Color = Color.FromArgb(Config.Common.Color_Sets(i1).Color_AM)

                If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Putting the edited local back at index i1 with RemoveAt then Insert keeps
                    ' the set in the same position in the list.
                    Dim t_Color_Set_Struc As Color_Set_Struc
                    t_Color_Set_Struc = Config.Common.Color_Sets(i1)
                    ' ToArgb packs alpha, red, green and blue into one Integer, and Color.FromArgb
                    ' unpacks it. For example, Color.White.ToArgb is -1 (&HFFFFFFFF).
                    t_Color_Set_Struc.Color_AM = ColorDialog1.Color.ToArgb
                    Config.Common.Color_Sets.RemoveAt(i1)
                    Config.Common.Color_Sets.Insert(i1, t_Color_Set_Struc)
                    AM_Sel.BackColor = ColorDialog1.Color
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same find, edit and replace pattern as AM_Sel_Click, applied to Color_PM.
    ''' </summary>
    Private Sub PM_Sel_Click(sender As Object, e As EventArgs) Handles PM_Sel.Click
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                ColorDialog1.Color = Color.FromArgb(Config.Common.Color_Sets(i1).Color_PM)
                If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim t_Color_Set_Struc As Color_Set_Struc
                    t_Color_Set_Struc = Config.Common.Color_Sets(i1)
                    t_Color_Set_Struc.Color_PM = ColorDialog1.Color.ToArgb
                    Config.Common.Color_Sets.RemoveAt(i1)
                    Config.Common.Color_Sets.Insert(i1, t_Color_Set_Struc)
                    PM_Sel.BackColor = ColorDialog1.Color
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as AM_Sel_Click, applied to Color_SP.
    ''' </summary>
    Private Sub SP_Sel_Click(sender As Object, e As EventArgs) Handles SP_Sel.Click
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                ColorDialog1.Color = Color.FromArgb(Config.Common.Color_Sets(i1).Color_SP)
                If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim t_Color_Set_Struc As Color_Set_Struc
                    t_Color_Set_Struc = Config.Common.Color_Sets(i1)
                    t_Color_Set_Struc.Color_SP = ColorDialog1.Color.ToArgb
                    Config.Common.Color_Sets.RemoveAt(i1)
                    Config.Common.Color_Sets.Insert(i1, t_Color_Set_Struc)
                    SP_Sel.BackColor = ColorDialog1.Color
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as AM_Sel_Click, applied to Color_HS.
    ''' </summary>
    Private Sub HS_Sel_Click(sender As Object, e As EventArgs) Handles HS_Sel.Click
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                ColorDialog1.Color = Color.FromArgb(Config.Common.Color_Sets(i1).Color_HS)
                If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim t_Color_Set_Struc As Color_Set_Struc
                    t_Color_Set_Struc = Config.Common.Color_Sets(i1)
                    t_Color_Set_Struc.Color_HS = ColorDialog1.Color.ToArgb
                    Config.Common.Color_Sets.RemoveAt(i1)
                    Config.Common.Color_Sets.Insert(i1, t_Color_Set_Struc)
                    HS_Sel.BackColor = ColorDialog1.Color
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' After a Yes answer, resets all five colours of the selected set only; other sets are
    ''' untouched. On No, nothing changes and the loop simply runs to its end.
    ''' </summary>
    Private Sub Reset_Click(sender As Object, e As EventArgs) Handles Button1.Click

        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then


                If MsgBox("This action will reset all colors to Default Zentaza Colors " & vbNewLine & vbNewLine & "Are you sure you want to continue ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim t_Color_Set_Struc As Color_Set_Struc
                    t_Color_Set_Struc = Config.Common.Color_Sets(i1)
                    t_Color_Set_Struc.Color_AM = Color.Yellow.ToArgb
                    t_Color_Set_Struc.Color_PM = Color.White.ToArgb
                    ' Uses the same fixed ARGB value that New_Color_Set_Click gives a new set's SP
                    ' colour, so a reset set matches a freshly created one.
                    t_Color_Set_Struc.Color_SP = Color.FromArgb(-16846).ToArgb
                    t_Color_Set_Struc.Color_HS = Color.LightBlue.ToArgb
                    t_Color_Set_Struc.Color_PRN = Color.LightGray.ToArgb

                    Config.Common.Color_Sets.RemoveAt(i1)
                    Config.Common.Color_Sets.Insert(i1, t_Color_Set_Struc)

                    ' The swatches are reloaded from the entry just inserted, so the display shows
                    ' exactly what is now stored.
                    AM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_AM)
                    PM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_PM)
                    SP_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_SP)
                    HS_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_HS)
                    PRN_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_PRN)
                    Exit For
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' If no set has the combo text as its name, the swatches keep the colours of whatever set was
    ''' shown before.
    ''' </summary>
    Private Sub Color_Set_Change(sender As Object, e As EventArgs) Handles ColSet_NAme.SelectedIndexChanged
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                AM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_AM)
                PM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_PM)
                SP_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_SP)
                HS_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_HS)
                PRN_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_PRN)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as AM_Sel_Click, applied to Color_PRN.
    ''' </summary>
    Private Sub PRN_Click(sender As Object, e As EventArgs) Handles PRN_Sel.Click
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                ColorDialog1.Color = Color.FromArgb(Config.Common.Color_Sets(i1).Color_PRN)
                If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim t_Color_Set_Struc As Color_Set_Struc
                    t_Color_Set_Struc = Config.Common.Color_Sets(i1)
                    t_Color_Set_Struc.Color_PRN = ColorDialog1.Color.ToArgb
                    Config.Common.Color_Sets.RemoveAt(i1)
                    Config.Common.Color_Sets.Insert(i1, t_Color_Set_Struc)
                    PRN_Sel.BackColor = ColorDialog1.Color
                    Exit For
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' The name is trimmed before both the duplicate check and storage. For example, "  Night "
    ''' becomes "Night" and is rejected if "Night" already exists. An empty or blank name gives the
    ''' prompt at the end instead.
    ''' </summary>
    Private Sub New_Color_Set_Click(sender As Object, e As EventArgs) Handles New_Color_Set.Click
        Dim Color_Set_Exists As Boolean
        If New_Set_Name.Text.Trim.Length > 0 Then
            ' The loop does not stop at the first match; it only raises the flag, which ends True
            ' if any entry has the name.
            For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
                If Config.Common.Color_Sets(i1).Color_Set_Name = New_Set_Name.Text.Trim Then
                    Color_Set_Exists = True
                End If
            Next
            If Color_Set_Exists = True Then
                MsgBox("Color Set Name Already exists")
            Else
                ' The swatches are set to the default colours first and then read back into the
                ' new entry, so the stored values equal the displayed ones.
                AM_Sel.BackColor = Color.Yellow
                PM_Sel.BackColor = Color.White
                SP_Sel.BackColor = Color.FromArgb(-16846)
                HS_Sel.BackColor = Color.LightBlue
                PRN_Sel.BackColor = Color.LightGray
                ' The combo item is added before the list entry, and SelectedIndex is set only
                ' after Color_Sets.Add. The SelectedIndexChanged handler can therefore find the
                ' new set by name; selecting earlier would find no match and leave the swatches as
                ' they were.
                ColSet_NAme.Items.Add(New_Set_Name.Text.Trim)
                Dim NCSC As Color_Set_Struc
                NCSC.Color_Set_Name = New_Set_Name.Text.Trim
                NCSC.Color_AM = AM_Sel.BackColor.ToArgb
                NCSC.Color_PM = PM_Sel.BackColor.ToArgb
                NCSC.Color_SP = SP_Sel.BackColor.ToArgb
                NCSC.Color_HS = HS_Sel.BackColor.ToArgb
                NCSC.Color_PRN = PRN_Sel.BackColor.ToArgb
                Config.Common.Color_Sets.Add(NCSC)
                New_Set_Name.Text = ""
                ColSet_NAme.SelectedIndex = ColSet_NAme.Items.Count - 1
            End If
        Else
            MsgBox("Please enter a New Color Set Name before")
        End If
    End Sub

    ''' <summary>
    ''' The set named "Zentaza" is refused before anything is removed. Any other selected name is
    ''' deleted from the list and then from the combo box.
    ''' </summary>
    Private Sub Color_Set_Remove_Btn_Click(sender As Object, e As EventArgs) Handles Delete_Set.Click

        If ColSet_NAme.Text = "Zentaza" Then
            MsgBox("Cannot Remove Default Configuration", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        ' Removes only the first list entry whose name matches the combo text.
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                Config.Common.Color_Sets.RemoveAt(i1)
                Exit For
            End If
        Next

        ' The combo item is removed by its position, then the last remaining item is selected. For
        ' example, with Zentaza, Night and Day and Night selected, removing index 1 leaves Zentaza
        ' and Day, and Day at index 1 becomes selected.
        If ColSet_NAme.Items.Count > 0 Then
            ColSet_NAme.Items.RemoveAt(ColSet_NAme.SelectedIndex)
        End If
        If ColSet_NAme.Items.Count > 0 Then
            ColSet_NAme.SelectedIndex = ColSet_NAme.Items.Count - 1
        End If

        ' Reloads the swatches for the newly selected name. It has no Exit For, so the whole list
        ' is scanned.
        For i1 As Integer = 0 To Config.Common.Color_Sets.Count - 1
            If Config.Common.Color_Sets(i1).Color_Set_Name = ColSet_NAme.Text Then
                AM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_AM)
                PM_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_PM)
                SP_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_SP)
                HS_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_HS)
                PRN_Sel.BackColor = Color.FromArgb(Config.Common.Color_Sets.Item(i1).Color_PRN)
            End If
        Next
    End Sub
End Class
