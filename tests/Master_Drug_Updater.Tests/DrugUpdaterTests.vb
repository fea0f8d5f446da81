Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Compression
Imports Common
Imports MySql.Data.MySqlClient
Imports Xunit
Imports Zentaza
Imports Zentaza.TestSupport

''' <summary>
''' The Master Drug Updater's job against the web stand-in (http_proxy, serving .run/www) and
''' MariaDB. DataDir is a folder of each test holding DISPDDL.DB3 and the saved login; its store ID
''' puts the drug, history and profile databases in scratch schemas (ZENTAZA_ZT12 ..., dropped
''' after). MASTER_DRUG.zip is made here from a small SQLite master file, padded with random bytes
''' to the size the test needs.
''' </summary>
Public Class DrugUpdaterTests
    Implements IDisposable

    Private Const Store As String = "ZT12"
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "Master_Drug_Updater.Tests." & Guid.NewGuid.ToString("N"))
    Private ReadOnly Served_Zip As String

    Public Sub New()
        Dim Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
        Served_Zip = Path.Combine(Root, ".run", "www", "download", "MASTER_DRUG.zip")
        Directory.CreateDirectory(Path.Combine(Dir, "zip"))
        Lay_Scratch_DataDir(Dir, Env("ZENTAZA_DATADIR", "/usr/share/Zentaza"), Store)
        Dim Cmn As New SQL_Cls(Nothing)
        Cmn.Create_Databases()
        Cmn.Validate_MySQL_Database(Cmn.Drug_DataBase)
        Cmn.Validate_History_DB()
        Cmn.Validate_MySQL_Database(Cmn.Manual_Interface_DataBase)
        Query("INSERT INTO ZENTAZA_" & Store & ".NDC (NDC_NO, DRUG_NAME, SOURCE) VALUES ('990030003', 'Old drug', 'F')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Drop_Store(Store)
        File.Delete(Served_Zip)
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Serves MASTER_DRUG.zip: two new codes, the old one listed as obsolete, and Pad_Bytes random
    ''' bytes in a table of their own; Extra is more SQL run on the master file before the padding.
    ''' </summary>
    Private Sub Serve_Master(Pad_Bytes As Integer, Optional Extra As String = "")
        Using Conn As New SQLiteConnection("Data Source=" & Path.Combine(Dir, "zip", "MASTER_DRUG.DB3"))
            Conn.Open()
            Using Cmd As SQLiteCommand = Conn.CreateCommand
                Cmd.CommandText = "CREATE TABLE NDC (NDC_NO VARCHAR(20) PRIMARY KEY, DRUG_FORM VARCHAR(50), DRUG_NAME VARCHAR(200), DRUG_DESC VARCHAR(500), DRUG_MFG INTEGER, IMPRINT VARCHAR(200), GENERIC_NAME INTEGER, VERIFIED_STATUS VARCHAR(10), BRAND_NAME INTEGER, CSA_SCHEDULE VARCHAR(10), SIDE_EFFECTS INTEGER, LAST_UPDT VARCHAR(30), PHOTO_ID INTEGER, OTC VARCHAR(10), HD_GROUP VARCHAR(50));
                    CREATE TABLE SIDE_EFFECTS (ID INTEGER PRIMARY KEY, SIDE_EFFECT TEXT); CREATE TABLE MANUFACTURER (ID INTEGER PRIMARY KEY, MFG_NAME VARCHAR(200));
                    CREATE TABLE GENERIC (ID INTEGER PRIMARY KEY, GENERIC_NAME VARCHAR(200)); CREATE TABLE BRAND (ID INTEGER PRIMARY KEY, BRAND_NAME VARCHAR(200));
                    CREATE TABLE OBSOLETE (NDC_NO VARCHAR(20)); CREATE TABLE PAD (DATA BLOB);
                    INSERT INTO SIDE_EFFECTS VALUES (1, 'Drowsiness'); INSERT INTO MANUFACTURER VALUES (1, 'Acme Pharma');
                    INSERT INTO GENERIC VALUES (1, 'Lisinopril'), (2, 'Metformin'); INSERT INTO BRAND VALUES (1, 'Zestril'), (2, 'Glucophage');
                    INSERT INTO NDC VALUES ('990010001', 'TABLET', 'Lisinopril', '10 MG', 1, 'L10', 1, 'NDMG', 1, 'N', 1, '2026-12-01 00:00:00', 0, 'N', 'N');
                    INSERT INTO NDC VALUES ('990020002', 'TABLET', 'Metformin', '500 MG', 1, 'M500', 2, 'NDMG', 2, 'N', 1, '2026-12-01 00:00:00', 0, 'N', 'N');
                    INSERT INTO OBSOLETE VALUES ('990030003');" & Extra & "; INSERT INTO PAD VALUES (@PAD)"
                Dim Pad(Pad_Bytes - 1) As Byte
                Call New Random(1).NextBytes(Pad)
                Cmd.Parameters.AddWithValue("@PAD", Pad)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
        SQLiteConnection.ClearAllPools()
        File.Delete(Served_Zip)
        ZipFile.CreateFromDirectory(Path.Combine(Dir, "zip"), Served_Zip)
    End Sub

    ''' <summary>Shows the updater and lets it work until it closes or 90 seconds pass.</summary>
    Private Shared Function Run_Updater() As Form1
        Dim F As New Form1
        F.Show()
        Dim Until As Date = Now.AddSeconds(90)
        While Not F.IsDisposed AndAlso Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return F
    End Function

    <Fact>
    Public Sub Downloaded_Master_Merges_Into_NDC()
        Serve_Master(7100000)
        Assert.True(Run_Updater().IsDisposed)
        Assert.Equal({"990010001|Lisinopril|10 MG|Acme Pharma|Lisinopril|Zestril|F", "990020002|Metformin|500 MG|Acme Pharma|Metformin|Glucophage|F"},
                     Query("SELECT NDC_NO, DRUG_NAME, DRUG_DESC, DRUG_MFG, GENERIC_NAME, BRAND_NAME, SOURCE FROM ZENTAZA_" & Store & ".NDC ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub Master_Is_Downloaded_Over_Tls()
        Serve_Master(7100000)
        Assert.Contains("/download/MASTER_DRUG.zip", Paths_Over_Tls(Sub() Assert.True(Run_Updater().IsDisposed)))
        Assert.Equal({"990010001", "990020002"}, Query("SELECT NDC_NO FROM ZENTAZA_" & Store & ".NDC ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub Package_Codes_Keep_Their_Own_Photo_And_Fill_A_Blank_One()
        ' Longer codes after the 9-character 990020002 (photo 5) take its photo only where theirs is 0.
        Serve_Master(7100000, "UPDATE NDC SET PHOTO_ID = 5 WHERE NDC_NO = '990020002';
            INSERT INTO NDC VALUES ('99002000211', 'TABLET', '', '', 1, '', 2, 'NDMG', 2, 'N', 1, '2026-12-01 00:00:00', 7, 'N', 'N'),
                                   ('99002000222', 'TABLET', '', '', 1, '', 2, 'NDMG', 2, 'N', 1, '2026-12-01 00:00:00', 0, 'N', 'N')")
        Assert.True(Run_Updater().IsDisposed)
        Assert.Equal({"990020002|5", "99002000211|7", "99002000222|5"}, Query("SELECT NDC_NO, PHOTO_ID FROM ZENTAZA_" & Store & ".NDC WHERE NDC_NO LIKE '990020002%' ORDER BY 1"))
    End Sub

    <Fact>
    Public Sub Download_Of_7_MB_Or_Less_Is_Not_Unzipped()
        Serve_Master(6900000)
        Assert.InRange(New FileInfo(Served_Zip).Length, 1, 7000000)
        Assert.True(Run_Updater().IsDisposed)
        Assert.False(File.Exists(Path.Combine(Dir, "MASTER_DRUG.DB3")))
        Assert.Equal({"990030003|Old drug"}, Query("SELECT NDC_NO, DRUG_NAME FROM ZENTAZA_" & Store & ".NDC"))
    End Sub

End Class
