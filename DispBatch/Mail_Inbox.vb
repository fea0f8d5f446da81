''' <summary>
''' Shows the workstation's mail one message at a time. On load it splits License.Mail into parallel
''' text and timestamp lists, and Show_Message renders the entry at Cur_Mail_Index. Deleting an
''' entry removes it from the database and from both lists, then shows the first message again, or
''' closes the form once none remain.
''' </summary>
Public Class Mail_Inbox
    ''' <summary>
    ''' Mails and TimeStamps are parallel: index i in each belongs to the same message, so every add
    ''' or removal must touch both.
    ''' </summary>
    Dim Mails As New List(Of String)
    Dim TimeStamps As New List(Of String)
    Dim Cur_Mail_Index As Integer = 0

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        'Remove the message form the DB
        Remove_Mail(TimeStamps(Cur_Mail_Index), License.WorkStation)

        'Remove the Message from the list
        TimeStamps.RemoveAt(Cur_Mail_Index)
        Mails.RemoveAt(Cur_Mail_Index)

        ' The view resets to the first entry because the old index may now be past the end.
        Cur_Mail_Index = 0
        If Mails.Count = 0 Then
            Me.Close()
            Exit Sub
        End If
        Show_Message()

    End Sub

    ''' <summary>
    ''' Deletes the row that matches both the workstation and the timestamp, with null arguments
    ''' sent as empty strings. If the connection fails, nothing is deleted, and query errors are
    ''' swallowed.
    ''' </summary>
    Public Sub Remove_Mail(Tstamp As String, WS_ID As String)
        Dim Local_SQL As New SQL_Cls.SQL_Connectors(1)
        If Not Common.OpenConnection2(Local_SQL.Conn, Common.Stats_DataBase, True, True) Then
            Exit Sub
        End If

        Try

            Local_SQL.Cmd.CommandText = " DELETE FROM MAIL WHERE WS_ID = @WS_ID AND TSTMP = @TSTMP"
            Dim WS_Param = Local_SQL.Cmd.CreateParameter()
            WS_Param.ParameterName = "@WS_ID"
            WS_Param.Value = If(WS_ID, "")
            Local_SQL.Cmd.Parameters.Add(WS_Param)
            Dim Tstamp_Param = Local_SQL.Cmd.CreateParameter()
            Tstamp_Param.ParameterName = "@TSTMP"
            Tstamp_Param.Value = If(Tstamp, "")
            Local_SQL.Cmd.Parameters.Add(Tstamp_Param)
            Local_SQL.Cmd.ExecuteNonQuery()

        Catch ex As Exception
        End Try

        Local_SQL.Conn.Close()
        Local_SQL.Dispose()

    End Sub

    Public Sub Show_Message()

        Msg_Time.Text = TimeStamps(Cur_Mail_Index)
        RichTextBox1.Text = Mails(Cur_Mail_Index)

        If Mails.Count = 1 Then
            Nb_Messages.Text = "1 Message"
        Else
            Nb_Messages.Text = Mails.Count.ToString & " Messages"
        End If
        ' Hiding Next on the last entry and Prev on the first keeps navigation inside the list;
        ' with one message both are hidden.
        If Cur_Mail_Index = Mails.Count - 1 Then Next_Btn.Visible = False Else Next_Btn.Visible = True
        If Cur_Mail_Index = 0 Then Prev_Btn.Visible = False Else Prev_Btn.Visible = True

    End Sub

    Private Sub Mail_Inbox_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Separate the String into messages
        Mails.Clear()
        TimeStamps.Clear()

        ' Messages are separated by '|', and each holds text then timestamp around '^', e.g.
        ' "Hi^t1|Bye^t2" gives two entries.
        Dim Lines() As String = Split(License.Mail, "|")
        Dim Fields() As String
        For kk = 0 To Lines.Length - 1
            Fields = Split(Lines(kk), "^")
            Mails.Add(Fields(0))
            TimeStamps.Add(Fields(1))
        Next

        Cur_Mail_Index = 0

        Show_Message()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Next_Btn_Click(sender As Object, e As EventArgs) Handles Next_Btn.Click
        Cur_Mail_Index += 1
        Show_Message()
    End Sub

    Private Sub Prev_Btn_Click(sender As Object, e As EventArgs) Handles Prev_Btn.Click
        Cur_Mail_Index -= 1
        Show_Message()
    End Sub
End Class
