Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace Global.Zentaza.TestSupport

    ''' <summary>Helpers the test projects share (linked into each as TestSupport.vb).</summary>
    Public Module Test_Support

        ''' <summary>
        ''' Answers each message box (Mono's is a form of its own) with its texts kept in Texts: Yes
        ''' where Click_Yes and it has one, else it is closed. Other forms go to Other.
        ''' </summary>
        Public Function Answer_Message_Boxes(Texts As List(Of String), Optional Click_Yes As Boolean = False,
                                             Optional Interval As Integer = 300, Optional Other As Action(Of Form) = Nothing) As Windows.Forms.Timer
            Dim Tm As New Windows.Forms.Timer With {.Interval = Interval}
            AddHandler Tm.Tick, Sub()
                                    For Each Fm As Form In Application.OpenForms.Cast(Of Form).ToList
                                        If Fm.GetType.Name = "MessageBoxForm" Then
                                            Texts.Add(String.Join(" ", Fm.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Select(Function(Fi) TryCast(Fi.GetValue(Fm), String))))
                                            Dim Yes = If(Click_Yes, Fm.Controls.OfType(Of Button).FirstOrDefault(Function(B) B.Text.Replace("&", "") = "Yes"), Nothing)
                                            If Yes IsNot Nothing Then Yes.PerformClick() Else Fm.Close()
                                        ElseIf Other IsNot Nothing Then
                                            Other(Fm)
                                        End If
                                    Next
                                End Sub
            Tm.Start()
            Return Tm
        End Function

        ''' <summary>
        ''' Runs Act when a form of type T is open (and visible, where Visible_Only), from inside the
        ''' modal loop; once, or each time where Each_Time.
        ''' </summary>
        Public Function When_Open(Of T As Form)(Act As Action(Of T), Optional Each_Time As Boolean = False, Optional Visible_Only As Boolean = True) As Windows.Forms.Timer
            Dim Tm As New Windows.Forms.Timer With {.Interval = 300}
            AddHandler Tm.Tick, Sub()
                                    For Each Fm As Form In Application.OpenForms
                                        If TypeOf Fm Is T AndAlso (Fm.Visible OrElse Not Visible_Only) Then
                                            Tm.Stop() : Act(DirectCast(Fm, T))
                                            If Each_Time Then Tm.Start()
                                            Exit For
                                        End If
                                    Next
                                End Sub
            Tm.Start()
            Return Tm
        End Function

        ' The pharmacy's intake times (set 0), as the configuration program lays them on its first start.
        Private ReadOnly Intake_Times As String() = {"INTAKE NAME|Zentaza", "INT COLOR SET|Zentaza", "INT DEFAULT|True",
            "AM SHORT|Mo", "AM LONG|Morning", "AM CUSTOM|", "AM CUSTOM SHORT|", "AM START|1/1/2011 04:00",
            "PM SHORT|Nn", "PM LONG|Noon", "PM CUSTOM|", "PM CUSTOM SHORT|", "NOON START|1/1/2011 12:00",
            "SP SHORT|Ev", "SP LONG|Evening", "SP CUSTOM|", "SP CUSTOM SHORT|", "EV START|1/1/2011 16:00",
            "HS SHORT|Bd", "HS LONG|BedTime", "HS CUSTOM|", "HS CUSTOM SHORT|", "BED START|1/1/2011 20:00"}

        ''' <summary>Lays the intake times in Base's INT_TIMES where a fresh machine has none; True when laid here.</summary>
        Public Function Lay_Intake_Times(Cmn As Global.Common.SQL_Cls, Base As String) As Boolean
            If CInt(Run_Sql(Cmn, Base, "SELECT COUNT(*) FROM INT_TIMES WHERE VALUEINT = 0")) > 0 Then Return False
            For Each Item As String In Intake_Times
                Run_Sql(Cmn, Base, "INSERT INTO INT_TIMES (ITEM, VALUECHAR, VALUEINT) VALUES (@ITEM, @VALUE, 0)", "@ITEM", Item.Split("|"c)(0), "@VALUE", Item.Split("|"c)(1))
            Next
            Return True
        End Function

        ''' <summary>Takes out the intake times Lay_Intake_Times laid.</summary>
        Public Sub Remove_Intake_Times(Cmn As Global.Common.SQL_Cls, Base As String)
            Run_Sql(Cmn, Base, "DELETE FROM INT_TIMES WHERE VALUEINT = 0")
        End Sub

        ''' <summary>
        ''' Runs Text on the server base Base through Cmn's login, with Params given in pairs of
        ''' name and value; the first column of the first row.
        ''' </summary>
        Public Function Run_Sql(Cmn As Global.Common.SQL_Cls, Base As String, Text As String, ParamArray Params As Object()) As Object
            Dim Conn As MySqlConnection = Nothing
            Assert.True(Cmn.OpenConnection2(Conn, Base, False, False))
            Using Cmd As MySqlCommand = Conn.CreateCommand
                Cmd.CommandText = Text
                For I As Integer = 0 To Params.Length - 2 Step 2
                    Cmd.Parameters.AddWithValue(CStr(Params(I)), Params(I + 1))
                Next
                Run_Sql = Cmd.ExecuteScalar
            End Using
            Conn.Close()
        End Function

        Public Function Env(Name As String, Dflt As String) As String
            Dim V As String = Environment.GetEnvironmentVariable(Name)
            Return If(String.IsNullOrEmpty(V), Dflt, V)
        End Function

        ''' <summary>An open connection to the server as the suite's user, no database chosen.</summary>
        Public Function Connect() As MySqlConnection
            Dim Csb As New MySqlConnectionStringBuilder With {.Server = "127.0.0.1", .Port = 3306,
                .UserID = Env("ZENTAZA_DB_USER", "zentaza"), .Password = Env("ZENTAZA_DB_PASS", "Zentaza-2026")}
            Dim Conn As New MySqlConnection(Csb.ConnectionString)
            Conn.Open()
            Return Conn
        End Function

        ''' <summary>The rows of Sql on the server, their columns joined by "|".</summary>
        Public Function Query(Sql As String) As List(Of String)
            Using Conn = Connect()
                Using Cmd As New MySqlCommand(Sql, Conn)
                    Using Rdr = Cmd.ExecuteReader
                        Return Rows_Of(Rdr)
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>The rows Rdr reads, their columns joined by "|".</summary>
        Public Function Rows_Of(Rdr As Data.IDataReader) As List(Of String)
            Dim Rows As New List(Of String)
            While Rdr.Read
                Dim Cols As New List(Of String)
                For I As Integer = 0 To Rdr.FieldCount - 1
                    Cols.Add(Rdr(I).ToString)
                Next
                Rows.Add(String.Join("|", Cols))
            End While
            Return Rows
        End Function

        ''' <summary>Drops the scratch schemas of store ID Store (names ending in _store).</summary>
        Public Sub Drop_Store(Store As String)
            For Each Db In Query("SELECT SCHEMA_NAME FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME LIKE '%\_" & Store.ToLower & "'")
                Query("DROP DATABASE `" & Db & "`")
            Next
        End Sub

        ''' <summary>
        ''' Makes Dir the DataDir: DISPDDL.DB3 copied from From_Dir, MYSQLCFG and Lite_DBs laid, and
        ''' the login saved through Common with store ID Store.
        ''' </summary>
        Public Sub Lay_Scratch_DataDir(Dir As String, From_Dir As String, Store As String, ParamArray Lite_DBs As String())
            Directory.CreateDirectory(Dir)
            File.Copy(Path.Combine(From_Dir.Replace("\", "/"), "DISPDDL.DB3"), Path.Combine(Dir, "DISPDDL.DB3"))
            Global.Common.SQL_Cls.DataDir = Dir
            Dim Setup As New Global.Common.SQL_Cls(Nothing)
            Setup.Validate_SQlite_Database("MYSQLCFG")
            For Each Lite In Lite_DBs
                Setup.Validate_SQlite_Database(Lite)
            Next
            Dim Auth As Global.Common.SQL_Cls.DBMS_Auth_Struc = Setup.Load_MySql_Auth()
            Auth.Server = "127.0.0.1" : Auth.Port = "3306" : Auth.Store_ID = Store
            Auth.User = Env("ZENTAZA_DB_USER", "zentaza") : Auth.Password = Env("ZENTAZA_DB_PASS", "Zentaza-2026")
            Setup.Save_Connection_Detail(Auth)
        End Sub

        ''' <summary>Drops Store's schemas, puts Saved_DataDir back as DataDir and deletes the scratch one.</summary>
        Public Sub End_Scratch_DataDir(Store As String, Saved_DataDir As String)
            Drop_Store(Store)
            Dim Dir As String = Global.Common.SQL_Cls.DataDir
            Global.Common.SQL_Cls.DataDir = Saved_DataDir
            Try : Directory.Delete(Dir, True) : Catch : End Try
        End Sub

        ''' <summary>
        ''' The programs started from this one (mono ... Name.exe), found by their command line and their
        ''' parent (this process: another run on the machine may start the same program).
        ''' </summary>
        Public Function Started(Name As String) As List(Of Integer)
            Return Directory.GetDirectories("/proc").Select(Function(D) Path.GetFileName(D)).Where(Function(D) D.All(AddressOf Char.IsDigit)).
                Where(Function(D)
                          Try
                              Return File.ReadAllText("/proc/" & D & "/cmdline").Contains(Name & ".exe") AndAlso
                                  File.ReadAllText("/proc/" & D & "/stat").Split(")"c).Last.Split(" "c)(2) = Process.GetCurrentProcess.Id.ToString
                          Catch
                              Return False
                          End Try
                      End Function).Select(Function(D) CInt(D)).ToList
        End Function

        ''' <summary>
        ''' Mono's WinForms context posts (a worker's end, a mail's SendCompleted) to one control, made
        ''' on the thread of the process's first control, and xunit may run a test on another thread:
        ''' this points those posts at a control of this test's thread. The thread keeps its own context (a
        ''' new control makes a WinForms one current): xunit's own awaits get theirs back.
        ''' </summary>
        Public Sub Post_To_This_Thread()
            Dim Saved As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            Dim Here As New Control
            Here.CreateControl()
            GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)?.SetValue(Nothing, Here)
            Threading.SynchronizationContext.SetSynchronizationContext(Saved)
        End Sub

        ''' <summary>
        ''' Runs Act and returns the paths of the requests it made over TLS (the certificate check is
        ''' seen, its verdict kept as it is).
        ''' </summary>
        Public Function Paths_Over_Tls(Act As Action) As List(Of String)
            Dim Paths As New List(Of String)
            Net.ServicePointManager.ServerCertificateValidationCallback = Function(Req, Cert, Chain, Errors)
                                                                              SyncLock Paths : Paths.Add(TryCast(Req, Net.HttpWebRequest)?.RequestUri.AbsolutePath) : End SyncLock
                                                                              Return Errors = Net.Security.SslPolicyErrors.None
                                                                          End Function
            Try
                Act()
            Finally
                Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
            End Try
            Return Paths
        End Function
    End Module
End Namespace
