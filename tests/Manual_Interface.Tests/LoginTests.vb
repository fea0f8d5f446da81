Imports System.IO
Imports MySql.Data.MySqlClient
Imports Xunit
Imports MM = Zentaza.Main_Module
Imports Zentaza.TestSupport

''' <summary>
''' A DataDir of its own whose saved login carries the store ID "MI4", so every database name
''' carries its suffix (DISPCFG_MI4 ...): security is turned on there, not in the machine's
''' configuration. The program's Common is made anew on it and put back, with the DataDir, after.
''' </summary>
Public Class Login_Scratch_Store
    Implements IDisposable

    ''' <summary>
    ''' The store ID written into the scratch DataDir's saved login. The same value goes to
    ''' Drop_Store and End_Scratch_DataDir, so the databases made here are the ones removed at the
    ''' end.
    ''' </summary>
    Public Const Store As String = "MI4"
    ''' <summary>
    ''' Read when the field is initialized, before the constructor body lays the scratch DataDir.
    ''' This keeps the machine's own DataDir for Dispose to hand back.
    ''' </summary>
    Private ReadOnly Saved_DataDir As String = Global.Common.SQL_Cls.DataDir
    ''' <summary>
    ''' The program's SQL_Cls is kept for the same reason. The constructor replaces MM.Common, and
    ''' Dispose restores this one so later fixtures see the machine's configuration again.
    ''' </summary>
    Private ReadOnly Saved_Common As Global.Common.SQL_Cls = MM.Common

    Public Sub New()
        ' Uses a fresh temp folder named by a GUID in "N" form (32 hex digits, no dashes), so
        ' separate runs never share files.
        Lay_Scratch_DataDir(Path.Combine(Path.GetTempPath, "zentaza_mi_" & Guid.NewGuid.ToString("N")), Saved_DataDir, Store)
        ' The store's databases are dropped before they are created, so leftovers from an earlier
        ' run cannot carry rows into this one.
        Drop_Store(Store)
        ' The SQL_Cls is built only after the DataDir has changed, so it reads the scratch login
        ' and its store suffix rather than the machine's.
        MM.Common = New Global.Common.SQL_Cls(Nothing)
        ' Creation comes before the validations below, which check the databases this call lays
        ' down.
        MM.Common.Create_Databases()
        MM.Common.Validate_All_Databases(Nothing)
        MM.Common.Validate_SQlite_Config_DB(False)
        ' Lays the local tables of the manual interface database that the tests and the program
        ' read.
        MM.Common.Validate_Sqlite_Tables(MM.Common.Manual_Interface_DataBase)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The scratch DataDir is ended first, and only then is MM.Common put back.
        End_Scratch_DataDir(Store, Saved_DataDir)
        MM.Common = Saved_Common
    End Sub
End Class

''' <summary>Job 1's login: with security on, Main asks LoginForm1 for MANUAL_INTERFACE before the grid loads.</summary>
Public Class LoginTests
    Implements IClassFixture(Of Login_Scratch_Store), IDisposable

    ''' <summary>
    ''' The login name that the timer handler types, and that the window title must end with.
    ''' </summary>
    Private Const User As String = "MILOGIN4"
    Private Const User_Id As Integer = 9904
    Private Const Pw As String = "Mi4pass7"

    ''' <summary>
    ''' xUnit builds a new instance for each test, after the shared fixture S exists. S is taken
    ''' only so that the scratch store is in place before these rows are seeded.
    ''' </summary>
    Public Sub New(S As Login_Scratch_Store)
        ' The old row is deleted first, so the insert on the next line leaves exactly one SECURITY
        ' USE row in DISPCFG.
        Sql("DELETE FROM CMN_CONFIG WHERE ITEM = 'SECURITY USE'", "DISPCFG")
        Sql("INSERT INTO CMN_CONFIG (ITEM, VALUECHAR, VALUEINT, KEEP) VALUES ('SECURITY USE', 'True', 0, 'Y')", "DISPCFG")
        ' FAILED_ATTEMPTS starts at 0. LAST_TMST is the current time formatted to the minute.
        Sql("INSERT INTO USERS (USER_ID, LOGON_USER_ID, USER_NAME, PASSWORD, NEW_FLG, KEEP_FLG, EMAIL_ADDR, FAILED_ATTEMPTS, LAST_TMST) " &
            "VALUES (@ID, '" & User & "', 'Profile Tester', '" & Pw & "', 'N', 'N', 'mi4@example.com', 0, '" & Format(Now, "yyyy-MM-dd HH:mm") & "')")
        ' The shared @ID chains USERS to USER_BY_ROLES to FUNCTION_BY_ROLES to FUNCTIONS, so this
        ' user's role grants the function named MANUAL_INTERFACE.
        Sql("INSERT INTO USER_BY_ROLES (USER_ID, ROLE_ID) VALUES (@ID, @ID)")
        Sql("INSERT INTO FUNCTION_BY_ROLES (ROLE_ID, FUNC_ID) VALUES (@ID, @ID)")
        Sql("INSERT INTO FUNCTIONS (FUNC_ID, FUNC_NAME) VALUES (@ID, 'MANUAL_INTERFACE')")
        ' Goes in the manual interface database, so the final assertion can find a grid row
        ' holding MILOGIN.
        Sql("INSERT INTO PATIENT (IDNO, FIRSTNAME, LASTNAME, PID, FACILITY_ID, SUSPEND, LOCKED) VALUES (99104, 'DORA', 'MILOGIN', 'P4', 'MI HOME', 'N', '0')", MM.Common.Manual_Interface_DataBase)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Teardown stops the logoff timer and zeroes its setting before closing Main, so no logoff
        ' tick fires while forms are torn down. The user profile is then reset so the login does
        ' not leak into other fixtures.
        Dim F = Zentaza.My.MyProject.Forms.Main
        F.Auto_Logoff_Timer.Stop()
        MM.Config.Common.Security_Auto_Logoff = 0
        F.Close()
        ManualInterfaceTests.Dispose_Forms()
        MM.usrProfile = New Global.Common.UserProfile
    End Sub

    Private Shared Function Sql(Text As String, Optional DB As String = "DISPSECU") As Object
        Dim Conn As MySqlConnection = Nothing
        Assert.True(MM.Common.OpenConnection2(Conn, DB, False, False))
        Using Cmd As MySqlCommand = Conn.CreateCommand
            Cmd.CommandText = Text
            Cmd.Parameters.AddWithValue("@ID", User_Id)
            Sql = Cmd.ExecuteScalar
        End Using
        Conn.Close()
    End Function

    <Fact>
    Public Sub Start_Asks_The_Login_Refuses_A_Wrong_Password_And_Lists_The_Patients_For_The_User()
        ' These three values are written by the timer handler and read only after Main's start has
        ' run.
        Dim Messages As New List(Of String), Asked_For As String = "", Open_After_Wrong As Boolean = False
        ' Message boxes (Mono's are forms of their own) are kept and closed.
        Dim Boxes As Timer = Answer_Message_Boxes(Messages, Interval:=200)
        ' The login: a wrong password first, then the right one; closed if it is still open after.
        Dim Tm As New Timer With {.Interval = 300}
        ' Polls every 300 ms for a visible LoginForm1. It stops itself on the first find, so the
        ' login is answered once.
        AddHandler Tm.Tick, Sub()
                                Dim L = Application.OpenForms.OfType(Of Zentaza.LoginForm1).FirstOrDefault(Function(X) X.Visible)
                                If L Is Nothing Then Exit Sub
                                Tm.Stop()
                                Asked_For = L.Fn_Name
                                L.UsernameTextBox.Text = User
                                L.PasswordTextBox.Text = "Wrong4pw"
                                L.OK.PerformClick()
                                ' Read straight after the refused click. A wrong password must
                                ' leave the login open for another try.
                                Open_After_Wrong = L.Visible
                                L.PasswordTextBox.Text = Pw
                                L.OK.PerformClick()
                                ' If the right password did not close the login, it is cancelled
                                ' so the test cannot hang on it.
                                If L.Visible Then L.Cancel.PerformClick()
                            End Sub
        Tm.Start()
        Dim F = Zentaza.My.MyProject.Forms.Main
        ' Showing Main runs its start, which must ask for the login. The handler above answers it
        ' from the message loop, and DoEvents then handles whatever is still queued.
        F.Show()
        Application.DoEvents()
        ' Disposing both timers stops them, so they cannot act on later tests' forms.
        Tm.Dispose() : Boxes.Dispose()

        Assert.Equal("MANUAL_INTERFACE", Asked_For)
        Assert.True(Open_After_Wrong)
        Assert.Contains(Messages, Function(M) M.Contains("Authentification failed"))
        Assert.True(F.Form_Loaded)
        ' Main's title must name the user who logged in.
        Assert.EndsWith("User : " & User, F.Text)
        Assert.Contains(F.DataGridView2.Rows.Cast(Of DataGridViewRow), Function(R) R.Cells.Cast(Of DataGridViewCell).Any(Function(C) "MILOGIN".Equals(C.Value)))
    End Sub
End Class
