''' <summary>
''' Collects a name and five colours for a new colour set and appends it to
''' Config.Common.Color_Sets. Each of the five swatch controls holds its chosen colour in its
''' BackColor, which the user edits through the shared ColorDialog1. Load and Reset fill in the same
''' starting colours. Set_Buttons runs on load and on every name change, keeping OK disabled while
''' the name is too short or already used. OK then numbers the set, copies the swatch colours into
''' the record and closes with DialogResult.OK, while Cancel closes without changing anything.
''' </summary>
Public Class New_Color_Set

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' The name goes into the Color_Sel list before the record is built, so both receive the
        ' same trimmed text.
        Color_Sel.ColSet_NAme.Items.Add(New_Set_Name.Text.Trim)
        Dim Color_Set_Name As Common.Non_SQL.Color_Set_Struc
        Dim Max_Color_No As Integer = 0
        ' The new number is one past the highest existing Color_Set_No, not the count: numbers 1
        ' and 4 give 5, and an empty list gives 1.
        For I = 0 To Config.Common.Color_Sets.Count - 1
            Max_Color_No = Math.Max(Max_Color_No, Config.Common.Color_Sets.Item(I).Color_Set_No)
        Next
        Color_Set_Name.Color_Set_No = Max_Color_No + 1
        Color_Set_Name.Color_Set_Name = New_Set_Name.Text.Trim
        ' Colours are stored as ARGB integers read from the swatch BackColor values.
        Color_Set_Name.Color_AM = AM_Sel.BackColor.ToArgb
        Color_Set_Name.Color_PM = PM_Sel.BackColor.ToArgb
        Color_Set_Name.Color_SP = SP_Sel.BackColor.ToArgb
        Color_Set_Name.Color_HS = HS_Sel.BackColor.ToArgb
        Color_Set_Name.Color_PRN = PRN_Sel.BackColor.ToArgb

        Config.Common.Color_Sets.Add(Color_Set_Name)
        Me.Close()
    End Sub


    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Sub Set_Buttons()
        Error_Txt.Text = ""
        For I = 0 To Config.Common.Color_Sets.Count - 1
            ' This is an exact, case-sensitive match against the trimmed input, and the length
            ' check below can overwrite its message.
            If Config.Common.Color_Sets.Item(I).Color_Set_Name = New_Set_Name.Text.Trim Then
                Error_Txt.Text = "Color Set Name Already exists"
            End If
        Next
        ' This runs after the duplicate loop, so for empty or one-letter names this message wins,
        ' and "A" disables OK even if no set uses it.
        If New_Set_Name.Text.Trim.Length < 2 Then
            Error_Txt.Text = "Please enter a Valid Color Set Name"
        End If
        ' OK is enabled only when neither check wrote a message.
        If Error_Txt.Text.Trim.Length > 0 Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub New_Color_Set_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AM_Sel.BackColor = Color.Yellow
        PM_Sel.BackColor = Color.White
        SP_Sel.BackColor = Color.FromArgb(&HFFFFBE32)
        HS_Sel.BackColor = Color.LightBlue
        PRN_Sel.BackColor = Color.LightGray

        ColorDialog1.AllowFullOpen = True
        ColorDialog1.AnyColor = True
        ColorDialog1.SolidColorOnly = False
        ColorDialog1.FullOpen = True
        ' Called after the defaults are set so OK starts disabled for the empty name.
        Set_Buttons()
    End Sub

    Private Sub AM_Sel_Click(sender As System.Object, e As System.EventArgs) Handles AM_Sel.Click
        ' Seeding the dialog with the current colour means Cancel leaves the swatch unchanged, and
        ' the other four handlers follow the same pattern.
        ColorDialog1.Color = AM_Sel.BackColor
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        ' See if user pressed ok.
        If result = System.Windows.Forms.DialogResult.OK Then
            AM_Sel.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub PM_Sel_Click(sender As System.Object, e As System.EventArgs) Handles PM_Sel.Click
        ColorDialog1.Color = PM_Sel.BackColor
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        ' See if user pressed ok.
        If result = System.Windows.Forms.DialogResult.OK Then
            PM_Sel.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub SP_Sel_Click(sender As System.Object, e As System.EventArgs) Handles SP_Sel.Click
        ColorDialog1.Color = SP_Sel.BackColor
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        ' See if user pressed ok.
        If result = System.Windows.Forms.DialogResult.OK Then
            SP_Sel.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub HS_Sel_Click(sender As System.Object, e As System.EventArgs) Handles HS_Sel.Click
        ColorDialog1.Color = HS_Sel.BackColor
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        ' See if user pressed ok.
        If result = System.Windows.Forms.DialogResult.OK Then
            HS_Sel.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub PRN_Click(sender As System.Object, e As System.EventArgs) Handles PRN_Sel.Click
        ColorDialog1.Color = PRN_Sel.BackColor
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        ' See if user pressed ok.
        If result = System.Windows.Forms.DialogResult.OK Then
            PRN_Sel.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub New_Set_Name_TextChanged(sender As System.Object, e As System.EventArgs) Handles New_Set_Name.TextChanged
        Set_Buttons()
    End Sub

    Private Sub Reset_Click(sender As System.Object, e As System.EventArgs) Handles Reset.Click
        ' Restores the same defaults as Load, leaving the name and the OK state untouched.
        AM_Sel.BackColor = Color.Yellow
        PM_Sel.BackColor = Color.White
        SP_Sel.BackColor = Color.FromArgb(&HFFFFBE32)
        HS_Sel.BackColor = Color.LightBlue
        PRN_Sel.BackColor = Color.LightGray

    End Sub


End Class
