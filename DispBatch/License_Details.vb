' Shows a workstation's license state in a dialog: the acquired date, whether the EULA and BAA
' agreements have been accepted, and a grid of logged license events. Either agreement can be
' signed off, which saves it locally and hands a record to a sender object. Either can also be
' reset, which marks the local row for the current version as unaccepted and, for the BAA, deletes
' the signed PDF. A new key request goes out through a socket session or as an HTTP POST. For
' HTTP, the reply arrives in Key_Call_Completed on a background thread, which rebuilds the shared
' License record, saves the key and invokes Set_License_CallBack on the UI thread.
Imports System.IO
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports Common
Imports Common.SQL_Cls
Imports Common.Non_SQL
Imports Common.Attachments
Imports pritaNex

''' <summary>
''' Displays A List Of Licenses and the related validations
''' </summary>
Public Class License_Details

#Region "Variables"
    ''' <summary>
    ''' Loaded from Get_Current_License by the load handler and by both Show_ methods, so it
    ''' reflects the database only as of the last of those calls.
    ''' </summary>
    Private Lic As Zentaza_Key
    Private WithEvents Thr_BAA As Thread_BAA
    Private WithEvents Thr_EULA As Thread_EULA
    Friend WithEvents Thread_Web As New ComponentModel.BackgroundWorker
    Friend WithEvents Thread_Socket As New ComponentModel.BackgroundWorker
    Private WithEvents Stats_Client As New FileClient
    ''' <summary>
    ''' Filled by Send_New_Request_Click and then overwritten in Key_Call_Completed with the parsed
    ''' server reply.
    ''' </summary>
    Dim Xmit_Key As Xmit_Key_Data_Struc
    Public WithEvents Key_client As New FileClient
    ''' <summary>
    ''' Passed as the state to BeginGetResponse; it is never assigned in this class, so the callback
    ''' receives Nothing as its state.
    ''' </summary>
    Private Key_AsyncState As Object
    Private WithEvents Key_Timer As New Timers.Timer(333)
    Private BigSpeed As New BigSpeed
    Public Delegate Sub License_CallBack()
    ''' <summary>
    ''' Delegate handed to Me.Invoke so the HTTP callback can update controls on the UI thread.
    ''' </summary>
    Dim dm As New License_CallBack(AddressOf Set_License_CallBack)
    ''' <summary>
    ''' Request and the response objects are fields rather than locals because the request started
    ''' in Send_New_Request_Click is finished in Key_Call_Completed, which needs Request to call
    ''' EndGetResponse.
    ''' </summary>
    Dim Request As Net.HttpWebRequest
    Dim Response As Net.HttpWebResponse
    Dim DataStream As Stream
    Dim Reader As StreamReader
#End Region
#Region "Form"
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    ''' <summary>
    ''' Rereads the license for the workstation ID on the form and sets the EULA controls: if
    ''' accepted, show when, by whom and from which workstation, and offer Reset; otherwise show No
    ''' and offer Signoff. The Signoff and Reset buttons always end up with opposite visibility.
    ''' </summary>
    Public Sub Show_EULA_Details()

        '*** Validate EULA Agreement
        Lic = Common.Get_Current_License(WS_ID.Text)

        ' EULA Details
        If Lic.EULA_Accepted = True Then
            ' The date uses the MMM dd, yyyy pattern and the time uses the current culture's long
            ' time format, so the text varies by machine locale.
            Accepted.Text = "Yes, dated : " & Format(Lic.EULA_Accepted_Time, "MMM dd, yyyy") & " at " & Lic.EULA_Accepted_Time.ToLongTimeString
            Signature.Text = Lic.EULA_Accepted_By
            Accepted_From.Text = Lic.EULA_Accepted_WSName
            Signature_Lbl.Visible = True
            Accepted_From_lbl.Visible = True
            Signoff_EULA.Visible = False
            Reset_EULA.Visible = True
        Else
            Signoff_EULA.Visible = True
            Reset_EULA.Visible = False
            Accepted.Text = "No"
            Signature.Text = ""
            Accepted_From.Text = ""
            Signature_Lbl.Visible = False
            Accepted_From_lbl.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Works like Show_EULA_Details but reads the BAA fields, with the same Signoff and Reset
    ''' toggling.
    ''' </summary>
    Public Sub Show_BAA_Details()

        '*** Validate BAA Agreement
        Lic = Common.Get_Current_License(WS_ID.Text)

        ' BAA Details
        If Lic.BAA_Accepted = True Then
            BAA_Accepted.Text = "Yes, dated : " & Format(Lic.BAA_Accepted_Time, "MMM dd, yyyy") & " at " & Lic.BAA_Accepted_Time.ToLongTimeString
            BAA_Signature.Text = Lic.BAA_Accepted_By
            BAA_Accepted_From.Text = Lic.BAA_Accepted_WSName
            BAA_Signature_Lbl.Visible = True
            BAA_Accepted_From_Lbl.Visible = True
            Signoff_BAA.Visible = False
            Reset_BAA.Visible = True
        Else
            BAA_Accepted.Text = "No"
            BAA_Signature.Text = ""
            BAA_Accepted_From.Text = ""
            BAA_Signature_Lbl.Visible = False
            BAA_Accepted_From_Lbl.Visible = False
            Signoff_BAA.Visible = True
            Reset_BAA.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Loads the license, shows both agreement states, then refills the event grid from
    ''' License_Events.
    ''' </summary>
    Private Sub License_Details_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim EL As String()

        Me.Icon = Common.Get_App_Icon(False)
        Me.ControlBox = True

        ' Process Current License
        Lic = Common.Get_Current_License(WS_ID.Text)

        ' Show Acqured Date
        Acquired_Date.Text = Format(Cmn_NonSQL.REturn_Date(Lic.Acquired_Date, #12/31/2099#), "yyyy-MM-dd")

        ' Show EULA Details
        Show_EULA_Details()

        ' Show BAA Details
        Show_BAA_Details()

        ' Clear Grid
        DataGridView1.Rows.Clear()

        ' Add All Events
        For LE As Integer = 0 To License_Events.Count - 1

            ' Place Each Entry into A grid
            Try
                ' Each event string is split on '|' into two columns, so 'A | B' becomes 'A' and
                ' 'B'. An entry without a '|' fails on EL(1) and is skipped by the empty Catch,
                ' and any fields after the second are dropped.
                EL = Split(License_Events(LE), "|")
                DataGridView1.Rows.Add(EL(0).Trim, EL(1).Trim)
            Catch ex As Exception
            End Try

        Next

    End Sub
    ''' <summary>
    ''' Saves acceptance locally with fixed signer and method values, then passes user, signer and
    ''' timestamp joined by '|' to a new Thread_EULA, and finally refreshes the EULA panel from the
    ''' database.
    ''' </summary>
    Private Sub Signoff_EULA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Signoff_EULA.Click

        ' Record In Local Database
        Common.Save_EULA("Zentaza Support", "Fax", Format(Now, "yyyy-MM-dd HH:mm:ss"))

        ' Record IN Corporate Database
        Thr_EULA = New Thread_EULA
        ' Now is formatted a second time here, so this timestamp can differ by a second from the
        ' one saved locally.
        Thr_EULA.Xmit_EULA(Environment.UserName & "|" & "Zentaza Support" & "|" & Format(Now, "yyyy-MM-dd HH:mm:ss"))

        ' Update Status
        Show_EULA_Details()

    End Sub
    ''' <summary>
    ''' Follows the same flow as the EULA signoff, and also passes the configured pharmacy email to
    ''' Save_BAA.
    ''' </summary>
    Private Sub Signoff_BAA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Signoff_BAA.Click

        ' Prepare Signoff
        Common.Save_BAA("Zentaza Support", "Fax", "Fax", Config.Common.Pharm_eMail, Format(Now, "yyyy-MM-dd HH:mm:ss"))

        ' Record IN Corporate Database
        Thr_BAA = New Thread_BAA
        Thr_BAA.Xmit_BAA(Environment.UserName & "|" & "Zentaza Support" & "|" & Format(Now, "yyyy-MM-dd HH:mm:ss"))

        ' Update Status
        Show_BAA_Details()

    End Sub
    ''' <summary>
    ''' Clears acceptance in the local stats database for the current EULA version only; a row is
    ''' changed only if its VERSION matches.
    ''' </summary>
    Private Sub Reset_EULA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset_EULA.Click

        ' Save
        Dim MySQL As New SQL_Connectors(1)

        '********** Update Workstation Database

        'Set DataBase
        If Common.OpenConnection2(MySQL.Conn, Common.Stats_DataBase, True, False) Then

            'Define SQL Command Line Object
            MySQL.Cmd = MySQL.Conn.CreateCommand

            ' Holds the affected row count; zero means no row had the current version.
            Dim LocalUpd As Integer
            Dim CurrentVer As String

            ' Just In Case Certain Configurtion do not have similar EULA Version
            CurrentVer = Common.Get_Agreement_Version("EULA", "V", "", "")

            ' SET Values
            MySQL.Cmd.CommandText = "UPDATE EULA SET " & _
                                    "ACCEPTED = '" & "N" & "',"
            MySQL.Cmd.CommandText &= " ACCEP_BY = '" & "" & "',"
            ' Acceptance time is reset to a fixed 1900-01-01 00:00:00 value rather than NULL.
            MySQL.Cmd.CommandText &= " ACCEP_TIME = '" & Format(#1/1/1900#, "yyyy-MM-dd HH:mm:ss") & "',"
            MySQL.Cmd.CommandText &= " ACCEP_WSNAME = '" & "" & "',"
            MySQL.Cmd.CommandText &= " FREE_TIME = 5000"                  ' Forces EULA Agreement to be Sent

            ' WHERE
            MySQL.Cmd.CommandText &= " WHERE VERSION = @VERSION"
            MySQL.Cmd.Parameters.AddWithValue("@VERSION", CurrentVer)

            ' Execute
            Try
                ' Errors are reported and shown but not rethrown, so the panel below is refreshed
                ' in either case.
                LocalUpd = MySQL.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, MySQL.Cmd.CommandText, ex.Message)
                MsgBox("Error Resetting EULA" & ex.Message)
            End Try

            ' Kill Cmd Object
            MySQL.Conn.Close()

        End If

        ' Kill Cmd Object
        MySQL.Dispose()

        ' Show Details
        Show_EULA_Details()


    End Sub
    ''' <summary>
    ''' Performs the same reset as the EULA handler, on the BAA table, and then deletes the signed
    ''' BAA PDF.
    ''' </summary>
    Private Sub Reset_BAA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset_BAA.Click

        ' Save
        Dim MySQL As New SQL_Connectors(1)
        Dim LocalUpd As Integer
        Dim SignedFile As String

        '*********** Update Workstation Database

        'Set DataBase
        If Common.OpenConnection2(MySQL.Conn, Common.Stats_DataBase, True, False) Then

            'Define SQL Command Line Object
            MySQL.Cmd = MySQL.Conn.CreateCommand

            Dim CurrentVer As String

            ' Just In Case Certain Configurtion do not have similar BAA Version
            CurrentVer = Common.Get_Agreement_Version("BAA", "V", "", "")

            ' SET Values
            MySQL.Cmd.CommandText = "UPDATE BAA SET " & _
                                    "ACCEPTED = '" & "N" & "',"
            MySQL.Cmd.CommandText &= " ACCEP_BY = '" & "" & "',"
            MySQL.Cmd.CommandText &= " ACCEP_TIME = '" & Format(#1/1/1900#, "yyyy-MM-dd HH:mm:ss") & "',"
            MySQL.Cmd.CommandText &= " ACCEP_WSNAME = '" & "" & "',"
            MySQL.Cmd.CommandText &= " FREE_TIME = 5000"              ' Forces BAA Agreement to be Sent

            ' WHERE
            MySQL.Cmd.CommandText &= " WHERE VERSION = @VERSION"
            MySQL.Cmd.Parameters.AddWithValue("@VERSION", CurrentVer)

            ' Execute
            Try
                LocalUpd = MySQL.Cmd.ExecuteNonQuery
            Catch ex As Exception
                Common.Send_Error(System.Reflection.MethodBase.GetCurrentMethod().Name, MySQL.Cmd.CommandText, ex.Message)
                MsgBox("Error Resetting BAA" & ex.Message)
            End Try

            ' Kill Cmd Object
            MySQL.Conn.Close()

        End If

        ' Delete Signed File
        SignedFile = Common.Get_Agreement_Version("BAA", "F", "Signed_e", ".pdf")

        ' The signed file path comes from Get_Agreement_Version with the F option. The deletion
        ' runs even when the database could not be opened, and any failure to delete is ignored.
        If My.Computer.FileSystem.FileExists(SignedFile) Then

            Try
                My.Computer.FileSystem.DeleteFile(SignedFile)
            Catch ex As Exception
            End Try

        End If

        ' Kill Cmd Object
        MySQL.Dispose()

        ' Show Details
        Show_BAA_Details()
    End Sub
    ''' <summary>
    ''' Builds a KEY RESET request with NEW parameters. It sends it over a socket session when
    ''' Comm_Method is S, and as an HTTP POST otherwise.
    ''' </summary>
    Private Sub Send_New_Request_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Send_New_Request.Click

        ' Set message
        Xmit_Key.Task = "KEY RESET"
        Xmit_Key.Parameters = "NEW"
        Xmit_Key.CPU_Id = Machine_GUID
        Xmit_Key.Pharm_ID = Config.Common.Pharm_ID
        Xmit_Key.Version = My.Application.Info.Version.ToString
        Xmit_Key.In_Key = ""
        Xmit_Key.Key_Status = " "c
        ' Pharmacy name, both address lines, city, state, zip, current pharmacist and email are
        ' packed into one field, separated by '$$$'.
        Xmit_Key.Pharm_Name = Config.Common.Pharm_Name & "$$$" & _
                                Config.Common.Pharm_Adr1 & "$$$" & _
                                Config.Common.Pharm_Adr2 & "$$$" & _
                                Config.Common.Pharm_City & "$$$" & _
                                Config.Common.Pharm_State & "$$$" & _
                                Config.Common.Pharm_Zip & "$$$" & _
                                Config.Common.Pharmacist(Curr_Pharmacist) & "$$$" & _
                                Config.Common.Pharm_eMail
        Xmit_Key.Pharm_Phone = Config.Common.Pharm_Phone
        Xmit_Key.Return_Key = ""
        Xmit_Key.Return_Msg = ""

        ' Define Protocole Used - HTTP or Socket Transfer
        If Config.Common.Comm_Method = "S" Then

            '  If Called From Zentaza Server
            If Cmn_NonSQL.Services_Running() = True Then
                ' Start New FileClient ( Setting Was Changed )
                BigSpeed.Open_Key_Session(Key_client, My.Computer.Name)
            Else
                ' Start New FileClient ( Else Use Client)
                BigSpeed.Open_Key_Session(Key_client, Cmn_NonSQL.Zentaza_Host)
            End If

        Else

            ' Start New FileClient ( Else Use HTTP)
            Try

                ' Send POST Message Through Web Service
                Dim Xmit_Msg As String = Cmn_NonSQL.Return_HTTP_Key_Msg(Xmit_Key)
                ' ContentLength must be the byte count of the UTF-8 payload rather than the string
                ' length; the two differ when the text holds non-ASCII characters.
                Dim Btyte() As Byte = System.Text.Encoding.UTF8.GetBytes(Xmit_Msg)

                ' Prepare Xmit
                Request = CType(Net.WebRequest.Create(Config.Common.Zentaza_Service_URL), Net.HttpWebRequest)

                ' Set Type To POST
                Request.ContentType = "text/xml; charset=utf-8"
                Request.ContentLength = Btyte.Length
                Request.Method = "POST"
                Request.Timeout = 60000
                Request.KeepAlive = False

                ' Write Msg To Server
                DataStream = Request.GetRequestStream()
                DataStream.Write(Btyte, 0, Btyte.Length)
                DataStream.Close()

                ' Returns at once, so this handler ends before any reply arrives; the callback
                ' then runs on a thread-pool thread, not the UI thread.
                Request.BeginGetResponse(AddressOf Key_Call_Completed, Key_AsyncState)

                '   Handles Reply From Server Through Key_Call_Completed  

            Catch ex As Exception
                MsgBox("Error Sending Request : " & ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Me.Invoke from Key_Call_Completed and shows the License values
    ''' that were just rebuilt there.
    ''' </summary>
    Public Sub Set_License_CallBack()

        ' Set On screen Details
        Validation.Text = "Server"
        Duration.Text = "30 Days ( Trial )"
        License_Status.Text = "Active"
        Acquired_Date.Text = Format(License.Acquired_Date, "yyyy-MM-dd")
        License_No.Text = License.Key
        ' The range ends Duration days after Start_Date; with the 30-day trial started today, it
        ' ends 30 days from today.
        Date_Range.Text = Format(License.Start_Date, "yyyy-MM-dd") & " to " & Format(License.Start_Date.AddDays(License.Duration), "yyyy-MM-dd")

        ' Let User Know
        Common.DoEvents()
        MsgBox("Request Sent")

    End Sub

    ' If HTTP
    Public Sub Key_Call_Completed(ByVal Result As System.IAsyncResult)

        ' Get Web Response From Server
        Dim theResponse As String

        ' Runs on a background thread, so controls are only changed through Me.Invoke. Any failure
        ' in reading or parsing the reply lands in the Catch below.
        Try

            ' Send Reply to User
            Response = CType(Request.EndGetResponse(Result), Net.HttpWebResponse)
            DataStream = Response.GetResponseStream
            Reader = New StreamReader(DataStream)
            theResponse = Reader.ReadToEnd

            ' Clean up Xmit / RCV
            DataStream.Close()
            Reader.Close()
            Response.Close()
            ' Aborting after the body has been read releases the request, since KeepAlive was
            ' turned off when it was sent.
            Request.Abort()

            ' Process Zentaza Key Response
            Xmit_Key = Cmn_NonSQL.Return_HTTP_Key_Response(theResponse)

            ' Process Response
            If Xmit_Key.Valid_Call = True Then

                ' Fill Key Structure
                License.Duration = 30          '  This Forces Trial to be reseted locally and on corpo
                ' Fonctions is carried over unchanged while the other fields are replaced.
                License.Fonctions = License.Fonctions
                License.Start_Date = Today     '  This FOrces Trial and License to be reseted
                License.Support_Type = "P"
                License.WorkStation = Machine_GUID
                License.Status = "A"c
                License.Location = "S"
                ' The key is generated only after every other field is set, because Generate_Key
                ' receives the whole License record.
                License.Key = Cmn_NonSQL.Generate_Key(License)

                ' Save License
                Common.Save_Key(License.Key, Machine_GUID)

                ' Update Instructions in GUI Thread  
                Me.Invoke(dm)

            Else
                ' A reply that parsed but was not a valid call leaves License unchanged and only
                ' shows the server's message.
                MsgBox("Error Sending Request : " & Xmit_Key.Return_Msg)
            End If

        Catch ex As Exception
            MsgBox("Error Sending Request : " & ex.Message)
        End Try

    End Sub

#End Region

End Class
