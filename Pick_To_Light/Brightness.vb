Imports System.Data.SQLite

' Adjust Brightness: the boards' brightness (address 49 of each frame, Config.Common.PTL_Brightness).
' The connected boards flash while the slider moves; OK keeps the level in LCL_CONFIG
' 'PTL BRIGHTNESS' (this machine's, CONFIG_NO -1), Cancel puts the old level back.
Public Class Brightness
    ''' <summary>
    ''' Holds the current blink. It is stopped and replaced on every level change.
    ''' </summary>
    Private WithEvents Flash As BG_Flash
    ''' <summary>
    ''' The level in effect on open, put back by Cancel.
    ''' </summary>
    Private Old_Level As Byte

    Private Sub Brightness_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Old_Level = Config.Common.PTL_Brightness
        ' Math.Max lifts a stored level below the slider minimum. For example, 0 with a minimum of
        ' 1 shows 1.
        Level.Value = Math.Max(Level.Minimum, CInt(Old_Level))
        Level_Lbl.Text = Level.Value.ToString
        Show_Level()
    End Sub

    Private Sub Level_Scroll(sender As Object, e As EventArgs) Handles Level.Scroll
        Level_Lbl.Text = Level.Value.ToString
        Show_Level()
    End Sub

    ''' <summary>
    ''' Stores the level in Config.Common.PTL_Brightness before the blink starts. Only one rack
    ''' flashes: the 32 board when connected (Device_No &gt;= 0), otherwise the 28 board.
    ''' </summary>
    Private Sub Show_Level()
        Stop_Flash()
        Config.Common.PTL_Brightness = Level.Value
        Flash = New BG_Flash
        If Form1.PTL32.Device_No >= 0 Then
            Flash.Flash_Them("CYAN BLINK", Form1.PTL32.Device_No, "32")
        ElseIf Form1.PTL28.Device_No >= 0 Then
            Flash.Flash_Them("CYAN BLINK", Form1.PTL28.Device_No, "28")
        End If
    End Sub

    Private Sub Stop_Flash()
        If Flash IsNot Nothing Then
            ' The flash is disposed only while its Thread is busy. The reference is dropped either
            ' way.
            If Flash.Thread.IsBusy Then Flash.Dispose()
            Flash = Nothing
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Stop_Flash()
        Dim SQL_Lcl As New Common.SQL_Cls.SQLite_Connectors(1)
        If Common.OpenConnection2(SQL_Lcl.Conn, Common.Config_DataBase, True, True) Then
            SQL_Lcl.Cmd = SQL_Lcl.Conn.CreateCommand
            ' Delete then insert keeps a single 'PTL BRIGHTNESS' row. If the connection fails, the
            ' new level still stands in Config for this session but is not saved.
            SQL_Lcl.Cmd.CommandText = "DELETE FROM LCL_CONFIG WHERE ITEM = 'PTL BRIGHTNESS'"
            SQL_Lcl.Cmd.ExecuteNonQuery()
            SQL_Lcl.Cmd.CommandText = "INSERT INTO LCL_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP, CONFIG_NO) VALUES ('PTL BRIGHTNESS', '', @VALUEINT, 'Y', -1)"
            SQL_Lcl.Cmd.Parameters.AddWithValue("@VALUEINT", Level.Value)
            SQL_Lcl.Cmd.ExecuteNonQuery()
            SQL_Lcl.Conn.Close()
        End If
        SQL_Lcl.Dispose()
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Stop_Flash()
        ' Undoes the levels Show_Level wrote while the slider moved.
        Config.Common.PTL_Brightness = Old_Level
        Close()
    End Sub
End Class
