''' <summary>
''' Downloads a comma-separated list of custom sets into a combo box, then loads the chosen set's
''' instruction file into the CUSTOMSET table under a new SET_NO and registers its name in SETS.
''' When the form is shown, Retrieve_Custom_File fills the shared CustomSets list and
''' Custom_Selection together. Clicking Select_Button maps the selected text back to a file name and
''' downloads that file to CustomInstr.txt. It then calls Do_Apply_Customization, which checks
''' Set_Already_Exists and calls Insert_New_Set; when replacing, Insert_New_Set runs Delete_Set
''' inside its own transaction. Insert_New_Set reads CustomInstr.txt, so the download must finish
''' before it runs.
''' </summary>
Public Class Customizer_Loader
    ''' <summary>
    ''' Each entry's Custom_Pharm is the same text added to Custom_Selection at the same time, which
    ''' lets Choose_Button_Click find the file name from the combo text.
    ''' </summary>
    Private CustomSets As New List(Of Custom_List)
    ''' <summary>
    ''' Insert_New_Set appends one file line as the VALUES tuple. The text before the line's first
    ''' double quote is replaced by "(SetNo,", so from that quote on the line must supply the other
    ''' eleven columns and the closing parenthesis.
    ''' </summary>
    Const Insert_Cmd = "INSERT INTO CUSTOMSET (SET_NO,SECTION,INFO,FORMAT,FONTNAME,FONTSTYLE,FONTSIZE,LOC_X,LOC_Y,MAX_WIDTH,JUSTIFY,TEXT) VALUES"
    ''' <summary>
    ''' Custom_Pharm holds the first three list fields joined with ", ", and Custom_File holds the
    ''' fourth field, the file name on the server.
    ''' </summary>
    Public Structure Custom_List
        Public Custom_Pharm As String
        Public Custom_File As String
    End Structure

    ''' <summary>
    ''' Only Retrieve_Custom_File uses this instance; Choose_Button_Click creates its own
    ''' downloader, so this failure handler covers only the list download.
    ''' </summary>
    WithEvents _Downloader As New WebFileDownloader
    Sub Download_Fail(ex As Exception) Handles _Downloader.FileDownloadFailed
        MsgBox("Error Downloading the Custom Set List." & vbNewLine & "Error:" & ex.Message)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Progress icons and labels start hidden and are revealed step by step by Execute_Tasks and
    ''' Choose_Button_Click; Button1 stays disabled until a selection has been processed.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Common.Get_App_Icon(False)
        Config_DB_Icon.Visible = False
        Config_DB_Txt.Visible = False
        Custom_Select_Icon.Visible = False
        Custom_Select_Label.Visible = False
        Custom_Selection.Visible = False
        Local_Med_Info.Visible = False
        Local_Med_Icon.Visible = False
        Custom_Selection.Items.Clear()
        Custom_Selection.Enabled = True
        Button1.Enabled = False
        System.Threading.Thread.Sleep(500)

    End Sub
    ''' <summary>
    ''' Given Trx_Cnx (Insert_New_Set replacing the set), the rows are deleted on its connection inside
    ''' its open transaction, so a failed insert rolls the delete back too.
    ''' </summary>
    Public Sub Delete_Set(Set_Name As String, Optional Trx_Cnx As SQL_Cls.SQL_Connectors = Nothing)
        Dim SetNo As Integer
        Dim Cnx As SQL_Cls.SQL_Connectors = If(Trx_Cnx, New SQL_Cls.SQL_Connectors(1))
        ' A supplied Trx_Cnx already has an open connection and a command bound to the
        ' transaction, so a connection is opened and a command created only when none was passed.
        If Trx_Cnx IsNot Nothing OrElse Common.OpenConnection2(Cnx.Conn, Common.Custom_DataBase, True, False) Then
            If Trx_Cnx Is Nothing Then Cnx.Cmd = Cnx.Conn.CreateCommand
            ' The match ignores case and surrounding spaces on both sides, so " Main " finds a
            ' stored "MAIN ".
            Cnx.Cmd.CommandText = "SELECT SET_NO FROM SETS WHERE UPPER(LTRIM(RTRIM(SET_NAME))) = @SetName"
            Cnx.Cmd.Parameters.AddWithValue("@SetName", Set_Name.ToUpper.Trim)
            Try
                SetNo = Cnx.Cmd.ExecuteScalar
            Catch ex As Exception
                ' If the lookup throws, SetNo is 0 and both deletes below target SET_NO 0.
                SetNo = 0
            End Try
            ' CUSTOMSET rows go before their SETS row, and each delete's failure is ignored so the
            ' other still runs.
            Cnx.Cmd.CommandText = "DELETE FROM CUSTOMSET WHERE SET_NO = " & SetNo.ToString
            Try
                Cnx.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            Cnx.Cmd.CommandText = "DELETE FROM SETS WHERE SET_NO = " & SetNo.ToString
            Try
                Cnx.Cmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try
            ' Clearing lets the shared command from Insert_New_Set add its own @SetName later
            ' without a duplicate parameter.
            Cnx.Cmd.Parameters.Clear()
            If Trx_Cnx Is Nothing Then Cnx.Conn.Close()
        End If
        ' The caller owns and disposes a passed-in connector.
        If Trx_Cnx Is Nothing Then Cnx.Dispose()
    End Sub
    ''' <summary>
    ''' Unlike Delete_Set, this compares SET_NAME to the name exactly as given; a failed connection
    ''' or query gives False.
    ''' </summary>
    Public Function Set_Already_Exists(Set_Name As String) As Boolean
        Dim Result As Integer = 0
        Dim Cnx As New SQL_Cls.SQL_Connectors(1)
        If Common.OpenConnection2(Cnx.Conn, Common.Custom_DataBase, True, False) Then
            Cnx.Cmd = Cnx.Conn.CreateCommand
            Cnx.Cmd.CommandText = "SELECT COUNT(*) FROM SETS WHERE SET_NAME = @SetName"
            Cnx.Cmd.Parameters.AddWithValue("@SetName", Set_Name)
            Try
                Result = Cnx.Cmd.ExecuteScalar
            Catch ex As Exception
                Result = 0
            End Try
            Cnx.Conn.Close()
        End If
        Cnx.Dispose()
        Return (Result >= 1)
    End Function
    ''' <summary>
    ''' The new set number is MAX(SET_NO)+1, e.g. max 7 gives 8. If that query throws, numbering
    ''' restarts at 1, and every CUSTOMSET row is first deleted in a separately committed
    ''' transaction so no old rows share the number.
    ''' </summary>
    Public Function Insert_New_Set(Set_Name As String, Optional Replace As Boolean = False) As Boolean
        Dim Cnx As New SQL_Cls.SQL_Connectors(1)
        Dim Line As String
        Dim Result As Boolean = True
        Dim SetNo As Integer = 1

        If Common.OpenConnection2(Cnx.Conn, Common.Custom_DataBase, True, False) Then
            Cnx.Cmd = Cnx.Conn.CreateCommand
            Cnx.Cmd.CommandText = "SELECT MAX(SET_NO) FROM SETS"
            Try
                SetNo = Cnx.Cmd.ExecuteScalar
                SetNo += 1
            Catch ex As Exception
                SetNo = 1
                Cnx.Cmd.CommandText = "DELETE FROM CUSTOMSET"
                Cnx.Trx = Cnx.Conn.BeginTransaction
                Cnx.Cmd.Transaction = Cnx.Trx
                Cnx.Cmd.ExecuteNonQuery()
                Cnx.Trx.Commit()
            End Try

            ' This is the file Choose_Button_Click has just downloaded.
            Dim CustomFile As New IO.StreamReader(SQL_Cls.DataDir & "\CustomInstr.txt")

            Try
                ' One transaction covers the replace delete, every line insert and the SETS row,
                ' so a rollback keeps the previous set intact.
                Cnx.Trx = Cnx.Conn.BeginTransaction
                Cnx.Cmd.Transaction = Cnx.Trx
                If Replace Then Delete_Set(Set_Name, Cnx)
                Dim Seperator As Integer
                While Not CustomFile.EndOfStream
                    Line = CustomFile.ReadLine()
                    Seperator = Line.IndexOf("""", 0)
                    ' For example, SetNo 8 turns `x,"Title",...)` into `(8,"Title",...)`; a line
                    ' with no quote is appended unchanged.
                    If Seperator >= 0 Then Line = "(" & SetNo.ToString & "," & Line.Substring(Seperator)
                    Cnx.Cmd.CommandText = Insert_Cmd
                    Cnx.Cmd.CommandText &= Line
                    ' Blank lines are skipped. The first failing insert sets Result to False, and
                    ' Exit Try leaves the outer Try, skipping the SETS insert.
                    If Line.Trim.Length > 0 Then
                        Try
                            Cnx.Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Result = False
                        End Try
                        If Not Result Then Exit Try
                    End If
                End While
                CustomFile.Close()
                CustomFile.Dispose()
                ' The SETS row is written last, only after all CUSTOMSET rows went in.
                Cnx.Cmd.CommandText = "INSERT INTO SETS (SET_NO, SET_NAME) VALUES (" & SetNo.ToString & ", @SetName)"
                Cnx.Cmd.Parameters.AddWithValue("@SetName", Set_Name.ToString)
                Try
                    Cnx.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Result = False
                    Exit Try
                End Try
            Catch ex As Exception
                MsgBox("Erreur SQL : " & ex.Message)
                Result = False
            End Try
            ' Commit happens only when every step succeeded; rollback errors are swallowed.
            If Not Result Then
                Try
                    Cnx.Trx.Rollback()
                Catch ex As Exception
                End Try
            Else
                Cnx.Trx.Commit()
            End If
            Cnx.Conn.Close()
        Else
            Result = False
        End If
        Cnx.Dispose()
        Return Result
    End Function
    ''' <summary>
    ''' If the set exists and the user answers No, nothing is written and the result is False.
    ''' </summary>
    Public Function Do_Apply_Customization(Set_Name As String) As Boolean

        If Set_Already_Exists(Set_Name) Then
            If MsgBox("This Custom Set already Exists." & vbNewLine & vbNewLine & "Do you want to replace it ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Return Insert_New_Set(Set_Name, True)
            End If
        Else
            Return Insert_New_Set(Set_Name)
        End If
        Return False
    End Function
    ''' <summary>
    ''' Each list record needs at least four fields. The first three become the display text and the
    ''' fourth the file name, e.g. A,B,C,f.txt gives "A, B, C". Any parse or download exception
    ''' returns False; otherwise the result is True only if entries were read, and the first one is
    ''' selected.
    ''' </summary>
    Public Function Retrieve_Custom_File() As Boolean
        Dim Infos As String()
        Dim CustomLine As String
        Dim PartStr As Custom_List
        CustomSets.Clear()
        Try
            _Downloader.DownloadFile("https://www.vendor-site.example/Customization/CustomList.txt", SQL_Cls.DataDir & "\CustomList.txt")
            ' The existence check keeps the parser from running when the download produced no
            ' file; the method then returns False through the empty-list test.
            If My.Computer.FileSystem.FileExists(SQL_Cls.DataDir & "\CustomList.txt") Then
                Using myReader As New Microsoft.VisualBasic.FileIO.
                  TextFieldParser((SQL_Cls.DataDir & "\CustomList.txt"))
                myReader.TextFieldType = FileIO.FieldType.Delimited
                myReader.Delimiters = New String() {","}
                Try
                    While Not myReader.EndOfData
                        Infos = myReader.ReadFields()
                        CustomLine = Infos(0).ToString & ", " & Infos(1).ToString & ", " & Infos(2).ToString
                        PartStr.Custom_Pharm = CustomLine
                        PartStr.Custom_File = Infos(3).ToString
                        CustomSets.Add(PartStr)
                        Custom_Selection.Items.Add(PartStr.Custom_Pharm)

                    End While
                Catch ex As Exception
                    Return (False)
                End Try
                End Using
            End If
        Catch ex As Exception
            Return (False)
        End Try
        If CustomSets.Count > 0 Then
            Custom_Selection.SelectedIndex = 0
            Return (True)
        Else
            Return False
        End If
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Running on Shown rather than Load lets the form paint before the blocking download.
    ''' Config_DB_Icon's InitialImage and ErrorImage serve as the success and failure markers here
    ''' and below.
    ''' </summary>
    Private Sub Execute_Tasks(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        If Retrieve_Custom_File() Then
            Retrieve_Icon.Image = Config_DB_Icon.InitialImage
            Retrieve_Icon.Visible = True
        Else
            Retrieve_Icon.Image = Config_DB_Icon.ErrorImage
            Retrieve_Icon.Visible = True
            Me.Refresh()
        End If
        Custom_Selection.Visible = True
        Custom_Select_Label.Visible = True
        Select_Button.Visible = True

    End Sub

    Private Sub Choose_Button_Click(sender As Object, e As EventArgs) Handles Select_Button.Click
        Dim DlagWeb As New WebFileDownloader
        Dim Custom_To_Download As String = ""
        Dim SSCCID As New List(Of String)
        Dim Custom_Name As String = ""
        ' The first entry whose display text equals the combo text supplies both the file and the
        ' set name.
        For X As Integer = 0 To CustomSets.Count - 1
            If CustomSets(X).Custom_Pharm = Custom_Selection.Text Then
                Custom_To_Download = CustomSets(X).Custom_File
                Custom_Name = CustomSets(X).Custom_Pharm.Trim
                Exit For
            End If
        Next
        Try
            Select_Button.Visible = False
            Custom_Selection.Enabled = False
            ' The file is saved as CustomInstr.txt because that is the path Insert_New_Set reads.
            ' Any exception in this block, including a failed download, shows the not-found
            ' message and hides the selection controls.
            DlagWeb.DownloadFile("https://www.vendor-site.example/Customization/" & Custom_To_Download, SQL_Cls.DataDir & "\CustomInstr.txt")
            Custom_Select_Icon.Image = Config_DB_Icon.InitialImage
            Custom_Select_Icon.Visible = True
            Config_DB_Txt.Visible = True
            Me.Refresh()
            System.Threading.Thread.Sleep(500)
            If SSCCID.Count = 0 Then
                Config_DB_Icon.Image = Config_DB_Icon.InitialImage
                Config_DB_Icon.Visible = True
            Else
                Config_DB_Icon.Image = Config_DB_Icon.ErrorImage
                Config_DB_Icon.Visible = True
                Me.Refresh()
            End If
            Local_Med_Info.Visible = True
            Me.Refresh()
            System.Threading.Thread.Sleep(500)
            If Do_Apply_Customization(Custom_Name) Then
                Local_Med_Icon.Image = Config_DB_Icon.InitialImage
                Local_Med_Icon.Visible = True
                ' The shared Customizer flag and Common_Module.Custom_Name record the applied set
                ' only on success.
                Customizer = True
                Common_Module.Custom_Name = Custom_Name
            Else
                Local_Med_Icon.Image = Config_DB_Icon.ErrorImage
                Local_Med_Icon.Visible = True
                Customizer = False
            End If
            Me.Refresh()
        Catch ex As Exception

            Custom_Select_Icon.Image = Config_DB_Icon.ErrorImage
            Custom_Select_Icon.Visible = True
            Select_Button.Visible = False
            Custom_Selection.Visible = False
            MsgBox("Customization file not found on Zentaza Server.  Please contact Zentaza U.S.A", MsgBoxStyle.Critical, "Error!")
        End Try
        ' Button1 is enabled after success or failure so the user can close the form.
        Button1.Enabled = True

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
