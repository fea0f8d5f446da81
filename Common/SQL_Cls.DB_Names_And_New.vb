' Holds the database names, cultures and mode settings of SQL_Cls, the constructor that adjusts
' them, and a few helpers that read and write those databases. The constructor decides LTC mode
' from an environment variable, the first argument or the install path. LTC mode renames the
' manual-interface and config databases and moves DataDir and ProgramDir. The constructor then
' sets debug mode, picks the default engine from the version, reads the install type from a local
' SQLite database and, for Enterprise, points most names at ZENTAZA. The helpers read the name
' fields when they run, so they use whatever the constructor left: Save_SpreadSheet and
' Open_SpreadSheet move a patient workbook between DataDir and hex text in PATIENT_EXTRA, the NDC
' pair records and checks sent NDC numbers, and Convert_History_PRT_To_No replaces history file
' paths with index numbers.
Imports Common.Non_SQL
Imports SQL_Backup_CS
Imports System.Data.SQLite
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices


Partial Public Class SQL_Cls
    Implements IDisposable

    Public Master_Drug_Skip As Boolean = False
    Public Max_Days As Integer = 180

    ''' <summary>
    ''' The constructor never changes the Dispenser_* names, in either LTC or Enterprise mode;
    ''' several of the names further down may be changed.
    ''' </summary>
    Public Dispenser_DB As String = "LTCDSPSR"
    Public Dispenser_CFG_DB As String = "LTCDSPCFG"
    Public Dispenser_DB_Log As String = "LTCDSPLOG"
    Public Dispenser_Archive_DB As String = "LTCARCHIVE"
    Public Dispenser_Replication_DB As String = "LTCREPL"
    Public Dispenser_MI_DB As String = "LTCMI"
    Public Dispenser_Security_DB As String = "LTCSECU"

    ''' <summary>
    ''' These are the defaults kept outside LTC and Enterprise mode. LTC mode replaces
    ''' Manual_Interface_DataBase, Config_DataBase and Local_Config_DataBase. Enterprise mode sets
    ''' Manual_Interface, Config, eMAR, Image, Custom, History, Stats, Pill_Photo and Retry to
    ''' ZENTAZA, while Error, DDL, Archive and Drug keep the values given here.
    ''' </summary>
    Public Manual_Interface_DataBase As String = "ZENTAZASA"
    Public Config_DataBase As String = "DISPCFG"
    Public Error_DataBase As String = "DISPERR"
    ' Each Dispensing location will have its own Local_Config_Database with specific information for each dispenser.
    Public Local_Config_DataBase As String = "DISPCFG"
    Public Image_DataBase As String = "DISPIMG"
    Public Custom_DataBase As String = "DISPCUST"
    Public History_DataBase As String = "ZENTAZAHIST"        ' Prior history
    Public Archive_DataBase As String = "ZENTAZAARCH"        ' Data that has been zipped up with Zip_Sql and archived on disk to save space.
    Public eMAR_DataBase As String = "DISPEMAR"
    Public DDL_DataBase As String = "DISPDDL"
    Public Stats_DataBase As String = "DISPSTATS"
    Public Drug_DataBase As String = "ZENTAZA"
    Public Pill_Photo_DataBase As String = "PILL_PHOTOS"
    Public Retry_DataBase As String = "DISPRETRY"
    ''' <summary>
    ''' Kept apart from Pill_Photo_DataBase: Enterprise mode changes only that field, so this name
    ''' stays PILL_PHOTOS in every mode.
    ''' </summary>
    Public Sqlite_Pill_Photo_DataBase As String = "PILL_PHOTOS"

    ''' <summary>
    ''' Stays SQLITE unless the constructor finds an application major version of 10 or more, which
    ''' switches it to MYSQL.
    ''' </summary>
    Public Default_DB_Engine As String = "SQLITE"

    Dim cfg_struct As New Dispense_Config_Struc

    ''' <summary>
    ''' The initializer uses DataDir as it stands before the constructor body runs, so this first
    ''' value can point at the non-LTC folder.
    ''' </summary>
    Public Debug_File As String = DataDir & "\ZENTAZA_DEBUG.TXT"

    ''' <summary>
    ''' Set only in the constructor, from the ZentazaDomain variable, the first argument or the
    ''' install path.
    ''' </summary>
    Public Run_In_LTC_Mode As Boolean = False
    ''' <summary>
    ''' True only when a row of INSTALL_TYPE in the local DDL database reads ENTERPRISE after
    ''' trimming and upper-casing. It stays False when that database or table can't be read.
    ''' </summary>
    Public Installation_Enterprise As Boolean = False

    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' The True argument lets the user's regional overrides apply. Culture starts as its own fr-CA
    ''' instance, with the same settings as culture_FR but a separate object.
    ''' </summary>
    Public culture_US As New System.Globalization.CultureInfo("en-US", True)
    Public culture_FR As New System.Globalization.CultureInfo("fr-CA", True)
    Public Culture As New System.Globalization.CultureInfo("fr-CA", True)

    Private disposed As Boolean = False

    Public Cmn_NonSQL As New Non_SQL
    Public DDL_List As New List(Of DDL_Def_Struc)

    ''' <summary>
    ''' Stores DataDir\SS&lt;IDNO&gt;.xlsx in PATIENT_EXTRA.S_SHEET as hex text and deletes the file
    ''' once it is stored. With no such file it returns True without touching the database. It
    ''' returns False when the connection fails or either statement throws, and each error is passed
    ''' to Send_Error.
    ''' </summary>
    Public Function Save_SpreadSheet(ByVal IDNO As Integer) As Boolean
        Dim SqlCmd As New SQL_Connectors(1)
        Dim flgret As Boolean = True
        Dim FN As String = DataDir & "\SS" & IDNO.ToString & ".xlsx"

        If My.Computer.FileSystem.FileExists(FN) Then
            If OpenConnection2(SqlCmd.Conn, Manual_Interface_DataBase, True, False) Then
                ' BitConverter gives dash-separated pairs, so the bytes 0x50 0x4B become "50-4B"
                ' and then "504B": two hex characters per byte, the form Open_SpreadSheet turns
                ' back into bytes. The whole file is held in memory and written into the SQL text.
                Dim HexData As String = BitConverter.ToString(IO.File.ReadAllBytes(FN)).Replace("-", "")
                SqlCmd.Cmd = SqlCmd.Conn.CreateCommand
                SqlCmd.Trx = SqlCmd.Conn.BeginTransaction
                SqlCmd.Cmd.Transaction = SqlCmd.Trx
                ' Deleting before inserting keeps a single S_SHEET row per IDNO. The DELETE is
                ' committed with the INSERT, so a failed INSERT keeps the stored row.
                SqlCmd.Cmd.CommandText = "DELETE FROM PATIENT_EXTRA WHERE IDNO = " & IDNO.ToString
                Try
                    SqlCmd.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SqlCmd.Cmd.CommandText, ex.Message)
                    flgret = False
                    ' Skips the INSERT and the Commit, so the transaction is never committed
                    ' before the connection is closed.
                    GoTo ExitTry
                End Try

                SqlCmd.Cmd.CommandText = "INSERT INTO PATIENT_EXTRA (IDNO, S_SHEET) VALUES (" & IDNO.ToString & ",'" & HexData & "')"
                Try
                    SqlCmd.Cmd.ExecuteNonQuery()
                    SqlCmd.Trx.Commit()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, SqlCmd.Cmd.CommandText, ex.Message)
                    flgret = False
                End Try

' The normal path and both error paths all close the connection here.
ExitTry:            SqlCmd.Conn.Close()
            Else
                flgret = False
            End If

            ' The file is deleted only when the save succeeded, so a failed save keeps the
            ' local copy.
            If flgret Then
                Try
                    ' A failed delete is ignored; the method still returns True.
                    My.Computer.FileSystem.DeleteFile(FN)
                Catch ex As Exception
                End Try
            End If
        End If
        SqlCmd.Dispose()
        Return flgret
    End Function

    ''' <summary>
    ''' Writes the workbook for IDNO to DataDir\SS&lt;IDNO&gt;.xlsx from one of three sources, in
    ''' order: the patient's S_SHEET row, then the row with IDNO -1, then the built-in hex text. It
    ''' returns True when a file was written. It returns False when the connection fails, the chosen
    ''' text is blank, or conversion or writing throws.
    ''' </summary>
    Public Function Open_SpreadSheet(ByVal IDNO As Integer) As Boolean
        Dim SqlCmd As New SQL_Connectors(1)
        Dim flgret As Boolean = True
        Dim Found As Boolean = False
        Dim FN As String = DataDir & "\SS" & IDNO.ToString & ".xlsx"

        ' Removing the old copy first means a failed load leaves no stale workbook at this path,
        ' as long as the delete succeeds. A failed delete is ignored, and a successful write later
        ' overwrites the file anyway.
        If My.Computer.FileSystem.FileExists(FN) Then
            Try
                My.Computer.FileSystem.DeleteFile(FN)
            Catch ex As Exception
            End Try
        End If

        If OpenConnection2(SqlCmd.Conn, Manual_Interface_DataBase, True, False) Then
            SqlCmd.Cmd = SqlCmd.Conn.CreateCommand
            ' IDNO is an Integer, so the concatenated SQL can only contain digits and a possible
            ' minus sign.
            SqlCmd.Cmd.CommandText = "SELECT S_SHEET FROM PATIENT_EXTRA WHERE IDNO = " & IDNO.ToString
            SqlCmd.Rdr = SqlCmd.Cmd.ExecuteReader
            Dim HexData As String = ""
            If SqlCmd.Rdr.Read Then
                HexData = SqlCmd.Rdr.Item(0)
            Else
                SqlCmd.Rdr.Close()
                ' No spreadsheet for this patient, use the default one.
                SqlCmd.Cmd.CommandText = "SELECT S_SHEET FROM PATIENT_EXTRA WHERE IDNO = -1"
                SqlCmd.Rdr = SqlCmd.Cmd.ExecuteReader
                If SqlCmd.Rdr.Read Then
                    HexData = SqlCmd.Rdr.Item(0)
                Else
                    ' Empty workbook.
                    HexData = "504B0304140000000800DC596448A793D91735010000A0040000130024005B436F6E74656E745F54797065735D2E786D6C0A00200000000000010018008F6843FE3076D1018F6843FE3076D1018F6843FE3076D101CD544D4E023114BE4AD32D9976C0C418C"
                    ' The pieces are joined into one hex string, which goes through the same
                    ' hexToByteArray conversion as text read from a stored row.
                    HexData &= "3C042DD2A0B2F5067DE300DFD4B5F41389B0B8FE4157C53C48541848889ABA67DDF5FBF267D7B791D4FD7D6B01544D4DE557C284ACEC0D5BED16E5EF1656A8B2B3E9D8C1F37019011D461C5BB94C2B594587760150A1FC0D1A4F5D1AA44DB389741D50B3507"
                    HexData &= "392ACB4B597B97C0A522F51A7C32BE85562D4D62776B3ADEDA4630C8D9CD16D87B555C856074AD12CDE5CA355F5C8A0F0741CC8CC14E071C108033B9D7228FBE75D8111FA889A81B603315D3BDB204936B239F7D5C3C79BF108755F6E4F46DAB6B687CBDB44"
                    HexData &= "4111822A8063B80648DC8ABB04ABBC1A100C49E451F909A8C707A845D553DBB0824043169C0E32C49FBD79786FE151A688E35A7C2316D0CE0B9EBCEA23F59F76F9D1928F3323C738A4FFD53838CFE4B908B3F0F22F37F337907504B0304140000000800DC59"
                    HexData &= "64480A5636C2E20000003F0200000B0024005F72656C732F2E72656C730A0020000000000001001800275344FE3076D101275344FE3076D101275344FE3076D101AD92414E03310C45AF1279DFF1B44808A1A6DD74D31D425C20249E9968267194B8309C8D0"
                    HexData &= "547E20A442C80A25275C132C9F7F3B395F7D7B7F5760E937AA25C3C470DCBA60545D1B2F3B1D770906E7103DBCDFA9E26233551069F8AAA25B1681844D22D62B10305531A4E14EB4BC73918A9C7DC633276343DE1AA6DAF31FF64C03153ED9D86BC774B500F"
                    HexData &= "2F892E6173D7794B3BB68740514EB4F895A864937B120DF384CF9CC747E6B1A95050785A6675B9CCDF83622031CE8841CB991629D7EA2C9ECAB78F637B57AFCB67E2ACD1D57FAE8766A1E8C89D7732297D29E1D137D87C00504B0304140000000800DC59644"
                    HexData &= "8C2D40FF4CD000000B70200001A002400786C2F5F72656C732F776F726B626F6F6B2E786D6C2E72656C730A0020000000000001001800B56644FE3076D101B56644FE3076D101B56644FE3076D101BD924B0A02310C86AF52B2773A338A8858DDB8712B5EA0"
                    HexData &= "74320F9C694B135F6773E191BC8215C10788B810572169F2FDDFA2E7E36932DB77ADD862A0C65905599282406B5CD1D84AC186CBDE0866D3C9125BCD7183EAC69388279614D4CC7E2C25991A3B4D89F368E34BE942A739B6A1925E9BB5AE50E6693A94E1990"
                    HexData &= "1AF4CB1281484459181581D3C7EC37665D9189C3BB3E9D0F29B08497C68912251870A59C1AD4F2207847C9F9FFF327FE7C29A6A447E28DC47D1EE5AB28F36FD3FDBE41F6D067FB6E9DF6DE4CBF79B5E00504B0304140000000800DC5964488CD4BBF1140100"
                    HexData &= "00020200000F002400786C2F776F726B626F6F6B2E786D6C0A00200000000000010018004D5145FE3076D1014D5145FE3076D1014D5145FE3076D1018D904D4EC3301085AF62CD9E3A3F5555A2A4DD20A01B8458B46B134F9251633BB25D52CEC682237105D"
                    HexData &= "C445123D1052BBF99F9F4E68D7FBEBEF3ED59B5EC03AD23A30B88171130D4A591A4EB024EBEBA5BC37693F7C61EDF8D39B2406B97D9021AEFBB8C735736A8845B980E759855C62AE143696B6EAA8A4A7C30E549A1F63C89A215B7D80A1F36B9863A07A3DB7F"
                    HexData &= "BC5C675148D7207AD58E564A90864D5E518BFB313E135DF7221416F086E6C99204C6AFD15FEDA5BAA83D61EFAE834BC9CE07D2D2F40584FB3F67BA1FE481A46FC2EFACD2F572EA3D23D58D2F601DDF27C3223EF31E924E2FD343A8473C511B031B7A3B19EC8"
                    HexData &= "0D98C82B03B395AFCC193199ECCF0F4369ECEF074862FC780532A3E9DBEF905504B0304140000000800DC596448A8DD59914E010000D20200000D002400786C2F7374796C65732E786D6C0A0020000000000001001800A72448FE3076D101A72448FE3076D1"
                    HexData &= "01A72448FE3076D101A592C14E843010865FA5E9DD85DD44630CB007934DF6E2653D782D304093764ADA61C3FA6A1E7C245FC1B6B088C6C483A799FECC7C7F99CEC7DB7BB61FB56267B04E1ACCF97693720658995A629BF3819A9B7BBE2F32471705A70E809"
                    HexData &= "8AF4797F38EA87F48125775A085DB981ED07F698CD582FCD1B689EB2D88DA8526AD925D9ADE255A48E445D61824C72A332079CB59F026AFEC2C9457B69C25455619652C9358C30875CED328A2D030553D0A254B2BA39A4C80189CC749A516FE8E4F4291F582"
                    HexData &= "082C1EFC81CDF9F3A5879CA3419839B1F08FF2D68ACB7677BBEE88C13B97C6D67E96EB7F9BA42253D050E8B0B2ED6242A60FA134444687AC96A2352854E45EDBE6C4B32B50EA14DEE1A5F96630360C077DD0749CA61486704DFDADE674C21C9741266BDC04F"
                    HexData &= "F3F776C7E182CECE8F40DBFA82CBC69CE9FC2EAA815A31CA42289BF5DD9CDDBE1A2FCB59CC527504B0304140000000800DC5964488A449A2EE40000006601000018002400786C2F776F726B7368656574732F7368656574312E786D6C0A0020000000000001"
                    HexData &= "0018001A9849FE3076D1011A9849FE3076D1011A9849FE3076D1018D90CD4AC43010C75F25CCDD4D774191D2765116D19B2878CF2693266C3E4A32B5BE9B071FC95730CD820A5EBCCDE7EFFF9FF97CFFE8F66FDEB1574CD9C6D0C376D300C320A3B261EC612"
                    HexData &= "67D710DFBA15B623A658348AC8C87DCA61E0CD1D4729EA5412FF2264E184A4FC7E40595348D3C6A6D251EA29C3D06E2BBA6B9E2099DA022958D9D329C69FF61E529A150D5827767941736C0D0295BE8AB7B9650F770B36D6F77C0F8D0D5E1178B4BFE153312"
                    HexData &= "C767742809553917D87AD931C6D3DA7C28A5A6EEF23FCB77D5CC63620AB5981D3DC5E51EED68A8502E7FF40E8244057C7F6CF802504B0304140000000800DC596448B53451A0E40000006601000018002400786C2F776F726B7368656574732F73686565743"
                    HexData &= "22E786D6C0A00200000000000010018001A9849FE3076D1011A9849FE3076D1011A9849FE3076D1018D90CD4AC43010C75F25CCDD4D7761454ADB455916BD8982F76C3269C2E6A32453EBBB79F0917C05D31654F0E26D3E7FFFFFCCE7FB477378F38EBD62CA"
                    HexData &= "368616B69B0A180619950D7D0B23E9AB1B3874CD14D3251B4462653CE43AB56088869AF32C0D7A913771C0507A3A262FA8A4A9E7516B2BF118E5E83110DF55D5354FE80415A96CEC9061A5FD87958784422D16BC5B515ED8005DA36CA1CFEE5942DDC2EDB6B"
                    HexData &= "EDB01E35DB30CBF589CF2AF9891383FA34349A85A28C7CE979D63BCCCCD87B55476F99FE5D362E63131855A8C8E9EE2748FB637549EB6FFD13B0A120BE0FB63DD17504B0304140000000800DC596448B53451A0E40000006601000018002400786C2F776F72"
                    HexData &= "6B7368656574732F7368656574332E786D6C0A00200000000000010018001A9849FE3076D1011A9849FE3076D1011A9849FE3076D1018D90CD4AC43010C75F25CCDD4D7761454ADB455916BD8982F76C3269C2E6A32453EBBB79F0917C05D31654F0E26D3E7"
                    HexData &= "FFFFFCCE7FB477378F38EBD62CA368616B69B0A180619950D7D0B23E9AB1B3874CD14D3251B4462653CE43AB56088869AF32C0D7A913771C0507A3A262FA8A4A9E7516B2BF118E5E83110DF55D5354FE80415A96CEC9061A5FD87958784422D16BC5B515ED8"
                    HexData &= "005DA36CA1CFEE5942DDC2EDB6BEDB01E35DB30CBF589CF2AF9891383FA34349A85A28C7CE979D63BCCCCD87B55476F99FE5D362E63131855A8C8E9EE2748FB637549EB6FFD13B0A120BE0FB63DD17504B0304140000000800DC596448E5EA5BC2200100004"
                    HexData &= "102000011002400646F6350726F70732F636F72652E786D6C0A0020000000000001001800BCFC52FE3076D101BCFC52FE3076D101BCFC52FE3076D1019D92CD4A033114855F65C87E2693B60E12A65350716541B0A0B80BC96D1B9CFC90DC3AEDB3B9F0917C"
                    HexData &= "05D3693BB6D095CBE49CEFFE1CEECFD7773DDB9A36FB8410B5B353C28A926460A553DAAEA66483CBFC96CC9A5A7A2E5D80E7E03C04D410B384D9C8B7514FC91AD1734ABBAE2BBA71E1C28A8ECA92D1B7F9D38B5C8311B9B6118595408E949246E3CEC380FA4"
                    HexData &= "D687B50497A12E99F1B219878D5DC2B67CEAB2668C180C54859C106AFF48337F653C622ED6693B874C1088C3DED85FC102BD82F54510328944041F751E47EC88234B5925C0610E84253D3F3470AAE1511E729D0A50675B74BFA95BFE38E070E549672E58784"
                    HexData &= "4ECAEBF8FE61F1489A51C9AABC1CE7E564C12ACE26FCA67ADFB7BCE0FF0A9A63937F573C1538CC7D7904CD2F504B0304140000000800DC596448DC0FEBFC0F010000E601000010002400646F6350726F70732F6170702E786D6C0A002000000000000100180"
                    HexData &= "0C9FD5CFE3076D101C9FD5CFE3076D101C9FD5CFE3076D1019D51414EC33010FC8AE57B62031282CA7185520407841009BD5BF626B1486CCB76AAF66D1C78125FC0A14A5AC48DE3CECCCEEEEC7E7D7CB2F57EE8D10E7CD0D614F822A71881915669D316788C"
                    HexData &= "4D7683D79CBD78EBC0470D0125BD09AB5D2C7017A35B1112640783087952984436D60F22A6D2B7C4368D96B0B1721CC0447249E93551564E6E615B1F1C047CF4FBAF19EC2318052A73CB8298B33BE77A2D454C91F82BD807AF15CA50FE7C5FA3CA79102A740"
                    HexData &= "011957670D6242F46CE3B581A51811CBD8E074E19392F5925450F651AC61BD10760E404B0276DDEC39BABED464498F9DF20AB3AE14125CBA57F01D8633A88EF277DD909D3829A357F8929E2F6F8344EF3DB2B4A7F32CC1023A787F16F504B01022D00140000"
                    HexData &= "000800DC596448A793D91735010000A00400001300240000000000000000000000000000005B436F6E74656E745F54797065735D2E786D6C0A00200000000000010018008F6843FE3076D1018F6843FE3076D1018F6843FE3076D101504B01022D001400000"
                    HexData &= "00800DC5964480A5636C2E20000003F0200000B002400000000000000000000008A0100005F72656C732F2E72656C730A0020000000000001001800275344FE3076D101275344FE3076D101275344FE3076D101504B01022D00140000000800DC596448C2D4"
                    HexData &= "0FF4CD000000B70200001A00240000000000000000000000B9020000786C2F5F72656C732F776F726B626F6F6B2E786D6C2E72656C730A0020000000000001001800B56644FE3076D101B56644FE3076D101B56644FE3076D101504B01022D0014000000080"
                    HexData &= "0DC5964488CD4BBF114010000020200000F00240000000000000000000000E2030000786C2F776F726B626F6F6B2E786D6C0A00200000000000010018004D5145FE3076D1014D5145FE3076D1014D5145FE3076D101504B01022D00140000000800DC596448"
                    HexData &= "A8DD59914E010000D20200000D0024000000000000000000000047050000786C2F7374796C65732E786D6C0A0020000000000001001800A72448FE3076D101A72448FE3076D101A72448FE3076D101504B01022D00140000000800DC5964488A449A2EE4000"
                    HexData &= "000660100001800240000000000000000000000E4060000786C2F776F726B7368656574732F7368656574312E786D6C0A00200000000000010018001A9849FE3076D1011A9849FE3076D1011A9849FE3076D101504B01022D00140000000800DC596448B534"
                    HexData &= "51A0E400000066010000180024000000000000000000000022080000786C2F776F726B7368656574732F7368656574322E786D6C0A00200000000000010018001A9849FE3076D1011A9849FE3076D1011A9849FE3076D101504B01022D00140000000800DC5"
                    HexData &= "96448B53451A0E400000066010000180024000000000000000000000060090000786C2F776F726B7368656574732F7368656574332E786D6C0A00200000000000010018001A9849FE3076D1011A9849FE3076D1011A9849FE3076D101504B01022D00140000"
                    HexData &= "000800DC596448E5EA5BC2200100004102000011002400000000000000000000009E0A0000646F6350726F70732F636F72652E786D6C0A0020000000000001001800BCFC52FE3076D101BCFC52FE3076D101BCFC52FE3076D101504B01022D0014000000080"
                    HexData &= "0DC596448DC0FEBFC0F010000E60100001000240000000000000000000000110C0000646F6350726F70732F6170702E786D6C0A0020000000000001001800C9FD5CFE3076D101C9FD5CFE3076D101C9FD5CFE3076D101504B0506000000000A000A00F10300"
                    HexData &= "00720D00000000"
                End If
                SqlCmd.Rdr.Close()
            End If

            If Found Then
                flgret = True
            ElseIf HexData.Trim.Length > 0 Then
                Try
                    ' Cmn_NonSQL.hexToByteArray turns the text back into bytes; any conversion or
                    ' write error gives False.
                    Dim Bytes As Byte() = Cmn_NonSQL.hexToByteArray(HexData)
                    IO.File.WriteAllBytes(FN, Bytes)
                Catch ex As Exception
                    flgret = False
                End Try
            Else
                flgret = False
            End If
            SqlCmd.Conn.Close()
        Else
            flgret = False
        End If
        SqlCmd.Dispose()
        Return flgret
    End Function

    ''' <summary>
    ''' Sets mode, paths and database names in a fixed order. LTC detection comes first because it
    ''' changes DataDir. The debug check follows and looks in that DataDir. Then the engine choice
    ''' and the install-type read, then the Enterprise overrides, and last the saved login.
    ''' </summary>
    Public Sub New(ByVal Args As System.Collections.ObjectModel.ReadOnlyCollection(Of String))

        Dim LTC As Boolean = False
        MySQL_Auth.Server = "LOCALHOST"

        ' Check for evironment variable.
        If Not Environment.GetEnvironmentVariable("ZentazaDomain") Is Nothing Then
            If Environment.GetEnvironmentVariable("ZentazaDomain").ToString = "LTC" Then LTC = True
        End If
        If Not Args Is Nothing Then
            If Args.Count > 0 Then
                If Args(0).ToString.ToUpper.StartsWith("LTC") Then LTC = True
            End If
        End If

        Try
            Dim Dummy As String = My.Application.Info.DirectoryPath
            ' Or evaluates every operand, and any one match selects LTC mode. If reading the
            ' application path throws, the exception is swallowed and the defaults stay.
            If My.Application.Info.DirectoryPath.Contains("\Zentaza_LTC") Or My.Application.Info.DirectoryPath.Contains("\eMAR") Or My.Application.Info.DirectoryPath.Contains("\LTCConfig\bin\") Or LTC = True Then
                ' Using variable substitution of db table for LTC mode.
                Run_In_LTC_Mode = True
                Manual_Interface_DataBase = "LTCMI"
                Config_DataBase = "LTCCFG"
                Local_Config_DataBase = "LTCCFG"

                ' DataDir and ProgramDir are shared values, so moving them here also changes where
                ' Debug_File and DISPDEBUG.DB3 are looked for below.
                DataDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zentaza_LTC"
                ProgramDir = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Zentaza_LTC"
            End If
        Catch ex As Exception

        End Try


        Debug_Mode = False
        ' Debug_File is rebuilt here so it follows any DataDir change made by the LTC
        ' branch above. Debug mode needs both files to exist.
        Debug_File = DataDir & "\ZENTAZA_DEBUG.TXT"
        If My.Computer.FileSystem.FileExists(Debug_File) Then
            If My.Computer.FileSystem.FileExists(DataDir & "\DISPDEBUG.DB3") Then
                Debug_Mode = True
            End If
        End If


        ' For example, a build numbered 10.x or higher gives MYSQL, while 9.x keeps SQLITE.
        If My.Application.Info.Version.Major >= 10 Then
            Default_DB_Engine = "MYSQL"
        End If


        Dim cnn As New SQLite_Connectors(1)

        ' The install type is read from a local unencrypted SQLite file, before the server login
        ' is loaded at the end of the constructor.
        If OpenConnection_Local_UnEncrypted(cnn.Conn, DDL_DataBase, Nothing) Then

            cnn.Cmd = cnn.Conn.CreateCommand
            cnn.Cmd.CommandText = "SELECT TYPE FROM INSTALL_TYPE "
            Try
                cnn.Reader = cnn.Cmd.ExecuteReader
                ' Each row overwrites the flag, so with several rows only the last one decides. No
                ' rows, an unreadable table or a failed open leave it False.
                While cnn.Reader.Read
                    Installation_Enterprise = cnn.Reader.Item(0).ToString.ToUpper.Trim = "ENTERPRISE"
                End While
                cnn.Reader.Close()
            Catch ex As Exception
            End Try
            cnn.Conn.Close()
        End If
        cnn.Dispose()
        ' Enterprise points these databases at the single ZENTAZA database, overriding any
        ' LTC names. Local_Config_DataBase and the Dispenser_* names keep their earlier
        ' values.
        If Installation_Enterprise = True Then
            Manual_Interface_DataBase = "ZENTAZA"
            Config_DataBase = "ZENTAZA"
            eMAR_DataBase = "ZENTAZA"
            Image_DataBase = "ZENTAZA"
            Custom_DataBase = "ZENTAZA"
            History_DataBase = "ZENTAZA"
            Stats_DataBase = "ZENTAZA"
            Pill_Photo_DataBase = "ZENTAZA"
            Retry_DataBase = "ZENTAZA"
            ' SECURITY_DB is also switched to ZENTAZA; Dispenser_Security_DB keeps LTCSECU.
            SECURITY_DB = "ZENTAZA"
        End If
        ' The saved server login (with its Store_ID) from the DataDir chosen above.
        MySQL_Auth = Load_MySql_Auth()
    End Sub

    ''' <summary>
    ''' Reports whether NDC_SENT holds at least one row for the NDC. A Nothing NDC is compared as an
    ''' empty string. A failed connection or a failed query both report False, the same as a number
    ''' that was never sent.
    ''' </summary>
    Public Function NDC_Already_Sent(ByVal NDC As String) As Boolean
        Dim TS As Date = Now
        Dim SqlCmd As New SQL_Connectors(1)

        Dim cnt As Integer = 0
        Dim flgret As Boolean = False

        If OpenConnection2(SqlCmd.Conn, Drug_DataBase, True, False) Then
            SqlCmd.Cmd = SqlCmd.Conn.CreateCommand
            SqlCmd.Cmd.CommandText = "SELECT COUNT(*) FROM NDC_SENT WHERE NDC_NO = @NDC"
            ' Passed as a parameter, so quotes in the NDC need no escaping, unlike the SQL built
            ' by concatenation elsewhere in this class.
            SqlCmd.Cmd.Parameters.AddWithValue("@NDC", If(NDC, ""))
            Try
                cnt = SqlCmd.Cmd.ExecuteScalar
            Catch ex As Exception
                cnt = 0
            End Try
            If cnt > 0 Then flgret = True
            SqlCmd.Conn.Close()
        End If
        SqlCmd.Dispose()
        Return flgret
    End Function

    ''' <summary>
    ''' Adds one NDC_SENT row for the NDC with no check first, so calling it twice for the same NDC
    ''' inserts two rows unless the table refuses the second. NDC_Already_Sent treats one or more
    ''' rows alike. A Nothing NDC is stored as an empty string, and connection and insert failures
    ''' are silent.
    ''' </summary>
    Public Sub Flag_NDC_Already_Sent(ByVal NDC As String)
        Dim TS As Date = Now
        Dim SqlCmd As New SQL_Connectors(1)

        If OpenConnection2(SqlCmd.Conn, Drug_DataBase, True, False) Then
            SqlCmd.Cmd = SqlCmd.Conn.CreateCommand
            SqlCmd.Cmd.CommandText = "INSERT INTO NDC_SENT ( NDC_NO ) VALUES ( @NDC )"
            SqlCmd.Cmd.Parameters.AddWithValue("@NDC", If(NDC, ""))
            Try
                SqlCmd.Cmd.ExecuteNonQuery()
            Catch ex As Exception
            End Try
            SqlCmd.Conn.Close()
        End If
        SqlCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces each HISTORY file path that starts with C: by a new index number, in both HISTORY
    ''' and HIST_FILEDATA_ROOT, so both tables carry the same new value. For example, rows holding
    ''' C:\Data\a.prt in both tables, given index 42, both end up with FILENAME '42'.
    ''' </summary>
    Public Sub Convert_History_PRT_To_No()

        Dim cnn As New SQL_Connectors(1)
        Dim FliesToConvert As New List(Of PRT_to_No_Struc)
        Dim P As New PRT_to_No_Struc

        If OpenConnection2(cnn.Conn, History_DataBase, True, False) Then
            cnn.Cmd = cnn.Conn.CreateCommand
            ' Get a list of all HISTORY files.
            cnn.Cmd.CommandText = "SELECT DISTINCT FILENAME FROM HISTORY T1 WHERE FILENAME LIKE 'C:%' ORDER BY T1.FILENAME"
            cnn.Rdr = cnn.Cmd.ExecuteReader
            While cnn.Rdr.Read
                P.FN = cnn.Rdr.Item(0)
                FliesToConvert.Add(P)
            End While
            cnn.Rdr.Close()

            ' Every index number is taken from Get_Next_FileIndex before the transaction starts.
            ' Each entry is read, given its number and put back at the same position in the list.
            For i As Integer = 0 To FliesToConvert.Count - 1
                P = FliesToConvert.Item(i)
                P.IndexNo = Get_Next_FileIndex()
                FliesToConvert.RemoveAt(i)
                FliesToConvert.Insert(i, P)
            Next

            ' The updates to both tables, for all paths, share one transaction. Commit runs only
            ' when every UPDATE succeeded; any failure is sent to Send_Error and jumps past the
            ' Commit to close the connection.
            cnn.Trx = cnn.Conn.BeginTransaction
            cnn.Cmd.Transaction = cnn.Trx
            For i As Integer = 0 To FliesToConvert.Count - 1

                ' Single quotes in a path are doubled, so C:\O'Neil\x.prt is matched as
                ' 'C:\O''Neil\x.prt'. The new value is a plain number and needs no escaping.
                cnn.Cmd.CommandText = "UPDATE HISTORY SET FILENAME = '" & FliesToConvert.Item(i).IndexNo.ToString _
                                      & "' WHERE FILENAME = '" & FliesToConvert.Item(i).FN.Replace("'", "''") & "'"
                Try
                    cnn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, cnn.Cmd.CommandText, ex.Message)
                    GoTo ExitTry
                End Try

                cnn.Cmd.CommandText = "UPDATE HIST_FILEDATA_ROOT SET FILENAME = '" & FliesToConvert.Item(i).IndexNo.ToString _
                                      & "' WHERE FILENAME = '" & FliesToConvert.Item(i).FN.Replace("'", "''") & "'"
                Try
                    cnn.Cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Send_Error(Reflection.MethodBase.GetCurrentMethod().Name, cnn.Cmd.CommandText, ex.Message)
                    GoTo ExitTry
                End Try
            Next
            cnn.Trx.Commit()

ExitTry:        cnn.Conn.Close()
        End If

        FliesToConvert.Clear()
        cnn.Dispose()
    End Sub

End Class
