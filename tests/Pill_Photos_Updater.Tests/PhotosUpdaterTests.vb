Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Compression
Imports Common
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.TestSupport

''' <summary>
''' Pill_Photos_Updater's job against the web stand-in (http_proxy, serving .run/www) and MariaDB.
''' DataDir is a folder of each test holding DISPDDL.DB3 and the saved login; its store ID puts the
''' config database in a scratch schema (DISPCFG_ZT11, dropped after). PILL_PHOTOS keeps its name
''' (names with "_" take no store suffix): the test's photo IDs are taken out again after.
''' MASTER_DRUG_PHOTOS.zip is made here from a small SQLite file whose photos are random bytes, so
''' that it is as big as the test needs.
''' </summary>
Public Class PhotosUpdaterTests
    Implements IDisposable

    Private Const Store As String = "ZT11"
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "Pill_Photos_Updater.Tests." & Guid.NewGuid.ToString("N"))
    Private ReadOnly Served_Zip As String
    Private ReadOnly First_ID As Integer = 900000000 + New Random().Next(0, 9000000)

    Public Sub New()
        Dim Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Served_Zip = Path.Combine(Root, ".run", "www", "download", "MASTER_DRUG_PHOTOS.zip")
        Directory.CreateDirectory(Path.Combine(Dir, "zip"))
        Lay_Scratch_DataDir(Dir, Env("ZENTAZA_DATADIR", "/usr/share/Zentaza"), Store)
        Dim Cmn As New SQL_Cls(Nothing)
        Cmn.Create_Databases()
        Cmn.Validate_MySQL_Database(Cmn.Config_DataBase)
        Cmn.Validate_MySQL_Database(Cmn.Pill_Photo_DataBase)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Query("DELETE FROM PILL_PHOTOS.PILL_PHOTOS WHERE PHOTO_ID BETWEEN " & First_ID & " AND " & (First_ID + 2))
        Drop_Store(Store)
        File.Delete(Served_Zip)
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Serves MASTER_DRUG_PHOTOS.zip holding three photos of Photo_Bytes random bytes each.</summary>
    Private Sub Serve_Photos(Photo_Bytes As Integer)
        Dim Db As String = Path.Combine(Dir, "zip", "MASTER_DRUG_PHOTOS.DB3")
        Dim Rnd As New Random(1)
        Using Conn As New SQLiteConnection("Data Source=" & Db)
            Conn.Open()
            Using Cmd As SQLiteCommand = Conn.CreateCommand
                Cmd.CommandText = "CREATE TABLE PILL_PHOTOS (PHOTO_ID INTEGER PRIMARY KEY, PHOTO TEXT, LAST_UPDT DATETIME)"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO PILL_PHOTOS VALUES (@ID, @PHOTO, @UPDT)"
                For I As Integer = 0 To 2
                    Dim Bytes(Photo_Bytes - 1) As Byte
                    Rnd.NextBytes(Bytes)
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@ID", First_ID + I)
                    Cmd.Parameters.AddWithValue("@PHOTO", Convert.ToBase64String(Bytes))
                    Cmd.Parameters.AddWithValue("@UPDT", "2026-12-0" & (I + 1) & " 10:00:00")
                    Cmd.ExecuteNonQuery()
                Next
            End Using
        End Using
        SQLiteConnection.ClearAllPools()
        File.Delete(Served_Zip)
        ZipFile.CreateFromDirectory(Path.Combine(Dir, "zip"), Served_Zip)
    End Sub

    ''' <summary>Shows the updater and lets it work until it closes, shows the install failed or Seconds pass.</summary>
    Private Shared Function Run_Updater(Seconds As Integer) As Form1
        Dim F As New Form1
        F.Show()
        Dim Until As Date = Now.AddSeconds(Seconds)
        While Not F.IsDisposed AndAlso F.Install_Icon.Image IsNot F.Download_Icon.ErrorImage AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return F
    End Function

    <Fact>
    Public Sub Downloaded_Photos_Go_Into_PILL_PHOTOS()
        Serve_Photos(40000)
        Dim F As Form1 = Run_Updater(60)
        Assert.True(F.IsDisposed)
        Assert.Equal({First_ID & "|53336|2026-12-01", (First_ID + 1) & "|53336|2026-12-02", (First_ID + 2) & "|53336|2026-12-03"},
                     Query("SELECT PHOTO_ID, LENGTH(PHOTO), DATE_FORMAT(LAST_UPDT, '%Y-%m-%d') FROM PILL_PHOTOS.PILL_PHOTOS WHERE PHOTO_ID BETWEEN " & First_ID & " AND " & (First_ID + 2) & " ORDER BY 1"))
        Assert.Equal({"True"}, Query("SELECT VALUECHAR FROM DISPCFG_" & Store & ".CMN_CONFIG WHERE ITEM = 'USE PILL PHOTOS'"))
    End Sub

    <Fact>
    Public Sub Photos_Are_Downloaded_Over_Tls()
        Serve_Photos(40000)
        Assert.Contains("/download/MASTER_DRUG_PHOTOS.zip", Paths_Over_Tls(Sub() Assert.True(Run_Updater(60).IsDisposed)))
        Assert.Equal(3, Query("SELECT PHOTO_ID FROM PILL_PHOTOS.PILL_PHOTOS WHERE PHOTO_ID BETWEEN " & First_ID & " AND " & (First_ID + 2)).Count)
    End Sub

    <Fact>
    Public Sub Download_Of_100_KB_Or_Less_Is_Not_Unzipped()
        Serve_Photos(20000)
        Assert.InRange(New FileInfo(Served_Zip).Length, 1, 100000)
        Dim F As Form1 = Run_Updater(60)
        Try
            Assert.False(F.IsDisposed)
            Assert.False(File.Exists(Path.Combine(Dir, "PILL_PHOTOS.DB3")))
            Assert.Same(F.Download_Icon.ErrorImage, F.Install_Icon.Image)
            Assert.Empty(Query("SELECT PHOTO_ID FROM PILL_PHOTOS.PILL_PHOTOS WHERE PHOTO_ID BETWEEN " & First_ID & " AND " & (First_ID + 2)))
        Finally
            F.Close()
        End Try
    End Sub

End Class
