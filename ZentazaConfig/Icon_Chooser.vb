' Lets the user pick an image for five slots (AM, PM, SP, HS and PRN) and saves the picks as ICON
' rows in CMN_CONFIG. Load fills each selector from its Config.Common key, or from a built-in
' resource when the key is blank. The key is kept in the image's Tag. Each click handler gets a
' new key from Choose_Image and loads it with Get_DB_Image. OK_Button reads the Tags back and
' rewrites every ICON row in one transaction, so the Tag is the state that links loading, choosing
' and saving.
Imports Common.SQL_Cls
Imports Common_Module
Imports Common_Module.Common
Public Class Icon_Chooser

    ''' <summary>
    ''' The delete and the five inserts share one transaction, so a failure at any insert also
    ''' undoes the delete and the old rows stay. Once the connection step is past, the form closes
    ''' with DialogResult.OK whether or not the save worked.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim SC As New Common.SQL_Cls.SQL_Connectors(1)

        If Common.OpenConnection2(SC.Conn, Common_Module.Common.Config_DataBase, True, False) Then

            SC.Cmd = SC.Conn.CreateCommand
            ' If the transaction cannot start there is nothing to roll back, so the error is only
            ' reported before jumping to exiter to close the connection.
            Try
                SC.Trx = SC.Conn.BeginTransaction()
                SC.Cmd.Transaction = SC.Trx
            Catch exp As Exception
                MsgBox("Error :" & exp.Message)
                'sets off error catcher to tidy up cmd,trx
                GoTo exiter
            End Try
            Try
                ' Every row whose ITEM starts with 'ICON ' is removed in the same transaction as the
                ' inserts below, so each save leaves one row per slot.
                SC.Cmd.CommandText = "DELETE FROM CMN_CONFIG WHERE ITEM LIKE 'ICON %'"
                SC.Cmd.ExecuteNonQuery()
            Catch exp As Exception
                MsgBox("Error :" & exp.Message)
                ' The delete failed, so the transaction is rolled back before exiter closes the
                ' connection.
                SC.Trx.Rollback()
                'sets off error catcher to tidy up cmd,trx
                GoTo exiter
            End Try
            Try
            SC.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('ICON AM',@VALUECHAR,0,'Y')"
            ' Tag.ToString is the key set at load or click. An empty Tag, as on a default resource
            ' image, is saved as an empty VALUECHAR with KEEP 'Y'. A Nothing BackgroundImage here
            ' throws, and the catch below rolls everything back.
            Set_Icon_Param(SC.Cmd, AM_Sel.BackgroundImage.Tag.ToString)
            SC.Cmd.ExecuteNonQuery()
            SC.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('ICON PM',@VALUECHAR,0,'Y')"
            Set_Icon_Param(SC.Cmd, PM_Sel.BackgroundImage.Tag.ToString)
            SC.Cmd.ExecuteNonQuery()
            SC.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('ICON SP',@VALUECHAR,0,'Y')"
            Set_Icon_Param(SC.Cmd, SP_Sel.BackgroundImage.Tag.ToString)
            SC.Cmd.ExecuteNonQuery()
            SC.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('ICON HS',@VALUECHAR,0,'Y')"
            Set_Icon_Param(SC.Cmd, HS_Sel.BackgroundImage.Tag.ToString)
            SC.Cmd.ExecuteNonQuery()
            ' PRN is the only slot that may have no image. With an image, its key is saved with
            ' KEEP 'Y'. Without one, a row with an empty value and KEEP 'N' is written, so a PRN
            ' row exists either way.
            If Not PRN_Sel.BackgroundImage Is Nothing Then
                SC.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('ICON PRN',@VALUECHAR,0,'Y')"
                Set_Icon_Param(SC.Cmd, PRN_Sel.BackgroundImage.Tag.ToString)
            Else
                SC.Cmd.CommandText = "INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('ICON PRN','',0,'N')"
            End If
            SC.Cmd.ExecuteNonQuery()
                ' The commit comes only after all five inserts have run.
                SC.Trx.Commit()
            Catch exp As Exception
                MsgBox("Error :" & exp.Message)
                SC.Trx.Rollback()
            End Try

exiter:
            ' This is reached both normally and through GoTo from the two early failures.
            SC.Conn.Close()
        End If
        SC.Dispose()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Set_Icon_Param(Cmd As IDbCommand, Value As String)
        Cmd.Parameters.Clear()
        Dim Prm As IDbDataParameter = Cmd.CreateParameter()
        Prm.ParameterName = "@VALUECHAR"
        Prm.Value = Value
        Cmd.Parameters.Add(Prm)
    End Sub

    ''' <summary>
    ''' Each fixed slot starts with its resource image and an empty Tag. That image is replaced only
    ''' when the Config.Common key is non-blank. If Get_DB_Image returns Nothing, the selector is
    ''' left with no image. PRN starts with no image, which OK_Button saves as the KEEP 'N' row.
    ''' </summary>
    Private Sub Icon_Chooser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'set AM image and tag
        AM_Sel.BackgroundImage = My.Resources.morning
        AM_Sel.BackgroundImage.Tag = ""
        If Config.Common.Icon_AM.Trim.Length > 0 Then
            AM_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Config.Common.Icon_AM)
            If Not AM_Sel.BackgroundImage Is Nothing Then AM_Sel.BackgroundImage.Tag = Config.Common.Icon_AM
        End If

        'set PM image and tag
        PM_Sel.BackgroundImage = My.Resources.Noon
        PM_Sel.BackgroundImage.Tag = ""
        If Config.Common.Icon_PM.Trim.Length > 0 Then
            PM_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Config.Common.Icon_PM)
            If Not PM_Sel.BackgroundImage Is Nothing Then PM_Sel.BackgroundImage.Tag = Config.Common.Icon_PM
        End If

        'set SP image and tag
        SP_Sel.BackgroundImage = My.Resources.Evening
        SP_Sel.BackgroundImage.Tag = ""
        If Config.Common.Icon_SP.Trim.Length > 0 Then
            SP_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Config.Common.Icon_SP)
            If Not SP_Sel.BackgroundImage Is Nothing Then SP_Sel.BackgroundImage.Tag = Config.Common.Icon_SP
        End If

        'set HS image and tag
        HS_Sel.BackgroundImage = My.Resources.BedTime
        HS_Sel.BackgroundImage.Tag = ""
        If Config.Common.Icon_HS.Trim.Length > 0 Then
            HS_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Config.Common.Icon_HS)
            If Not HS_Sel.BackgroundImage Is Nothing Then HS_Sel.BackgroundImage.Tag = Config.Common.Icon_HS
        End If

        'set PRN image and tag
        PRN_Sel.BackgroundImage = Nothing
        If Config.Common.Icon_PRN.Trim.Length > 0 Then
            PRN_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Config.Common.Icon_PRN)
            If Not PRN_Sel.BackgroundImage Is Nothing Then PRN_Sel.BackgroundImage.Tag = Config.Common.Icon_PRN
        End If

    End Sub

    ''' <summary>
    ''' A blank result from Choose_Image resets the slot to the morning resource. If the load
    ''' throws, or returns Nothing so that setting its Tag throws, the catch restores the default.
    ''' Config.Common.Icon_AM is updated only after both steps succeed.
    ''' </summary>
    Private Sub AM_Sel_Click(sender As Object, e As EventArgs) Handles AM_Sel.Click
        Dim Chosen As String = ""

        Chosen = Choose_Image(Config.Common.Icon_AM)

        If Chosen.Trim.Length > 0 Then
            Try
                AM_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Chosen)
                AM_Sel.BackgroundImage.Tag = Chosen
                Config.Common.Icon_AM = Chosen
            Catch exp As Exception
                AM_Sel.BackgroundImage = My.Resources.morning
                AM_Sel.BackgroundImage.Tag = ""
            End Try

        Else
            AM_Sel.BackgroundImage = My.Resources.morning
            AM_Sel.BackgroundImage.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Same flow as AM_Sel_Click for the PM slot, with Noon as the default.
    ''' </summary>
    Private Sub PM_Sel_Click(sender As Object, e As EventArgs) Handles PM_Sel.Click
        Dim Chosen As String = ""
        Chosen = Choose_Image(Config.Common.Icon_PM)

        If Chosen.Trim.Length > 0 Then
            Try
                PM_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Chosen)
                PM_Sel.BackgroundImage.Tag = Chosen
                Config.Common.Icon_PM = Chosen
            Catch exp As Exception
                PM_Sel.BackgroundImage = My.Resources.Noon
                PM_Sel.BackgroundImage.Tag = ""
            End Try

        Else
            PM_Sel.BackgroundImage = My.Resources.Noon
            PM_Sel.BackgroundImage.Tag = ""

        End If

    End Sub

    ''' <summary>
    ''' Same flow as AM_Sel_Click for the SP slot, with Evening as the default.
    ''' </summary>
    Private Sub SP_Sel_Click(sender As Object, e As EventArgs) Handles SP_Sel.Click
        Dim Chosen As String = ""
        Chosen = Choose_Image(Config.Common.Icon_SP)

        If Chosen.Trim.Length > 0 Then
            Try
                SP_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Chosen)
                SP_Sel.BackgroundImage.Tag = Chosen
                Config.Common.Icon_SP = Chosen
            Catch exp As Exception
                SP_Sel.BackgroundImage = My.Resources.Evening
                SP_Sel.BackgroundImage.Tag = ""
            End Try

        Else
            SP_Sel.BackgroundImage = My.Resources.Evening
            SP_Sel.BackgroundImage.Tag = ""

        End If

    End Sub

    ''' <summary>
    ''' Same flow as AM_Sel_Click for the HS slot, with BedTime as the default.
    ''' </summary>
    Private Sub HS_Sel_Click(sender As Object, e As EventArgs) Handles HS_Sel.Click
        Dim Chosen As String = ""
        Chosen = Choose_Image(Config.Common.Icon_HS)

        If Chosen.Trim.Length > 0 Then
            Try
                HS_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Chosen)
                HS_Sel.BackgroundImage.Tag = Chosen
                Config.Common.Icon_HS = Chosen
            Catch exp As Exception
                HS_Sel.BackgroundImage = My.Resources.BedTime
                HS_Sel.BackgroundImage.Tag = ""
            End Try

        Else
            HS_Sel.BackgroundImage = My.Resources.BedTime
            HS_Sel.BackgroundImage.Tag = ""

        End If

    End Sub

    ''' <summary>
    ''' Restores the four default resources with empty Tags, so the next save writes empty values
    ''' for them. PRN keeps any image it shows but loses its Tag, so it is saved with an empty value
    ''' and KEEP 'Y'. The Config.Common icon fields are not touched.
    ''' </summary>
    Private Sub Reset_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AM_Sel.BackgroundImage = My.Resources.morning
        AM_Sel.BackgroundImage.Tag = ""
        PM_Sel.BackgroundImage = My.Resources.Noon
        PM_Sel.BackgroundImage.Tag = ""
        SP_Sel.BackgroundImage = My.Resources.Evening
        SP_Sel.BackgroundImage.Tag = ""
        HS_Sel.BackgroundImage = My.Resources.BedTime
        HS_Sel.BackgroundImage.Tag = ""
        If Not PRN_Sel.BackgroundImage Is Nothing Then PRN_Sel.BackgroundImage.Tag = ""

    End Sub

    ''' <summary>
    ''' A blank choice or a failed load leaves PRN with no image, which OK_Button saves as the KEEP
    ''' 'N' row. Config.Common.Icon_PRN changes only when the load succeeds.
    ''' </summary>
    Private Sub PRN_Click(sender As Object, e As EventArgs) Handles PRN_Sel.Click
        Dim Chosen As String = ""
        Chosen = Choose_Image(Config.Common.Icon_PRN)

        If Chosen.Trim.Length > 0 Then
            Try
                PRN_Sel.BackgroundImage = Common_Module.Common.Get_DB_Image(Chosen)
                PRN_Sel.BackgroundImage.Tag = Chosen
                Config.Common.Icon_PRN = Chosen
            Catch exp As Exception
                PRN_Sel.BackgroundImage = Nothing
            End Try

        Else
            'PRN Dissabled
            PRN_Sel.BackgroundImage = Nothing

        End If

    End Sub
End Class
