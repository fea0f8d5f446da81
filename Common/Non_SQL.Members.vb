Imports System.Globalization
Imports System.Management
Imports System.ServiceProcess

Partial Public Class Non_SQL

    ''' <summary>
    ''' Ports the suite opens in the firewall and mails through: the web service (HTTP) and the
    ''' mail submission port of smtp.gmail.com (the mail stand-in listens on it here).
    ''' </summary>
    Public Const Port_HTTP As Integer = 80
    Public Const Port_eMail As Integer = 587

    ''' <summary>
    ''' Server name of a database on this computer, as MySQL_Auth.Server.ToUpper shows it.
    ''' </summary>
    Public Const LocalHost As String = "LOCALHOST"

    ''' <summary>
    ''' The vendor's key service host for socket sessions when the services do not run on this
    ''' computer, and the PageKite tunnel URL of the web service. Both names point at this machine
    ''' here (host table and web stand-in).
    ''' </summary>
    Public Zentaza_Host As String = "keyservice.example"
    Public URL_PageKite As String = "https://zentaza.pagekite.example/Service1.asmx"

    ''' <summary>
    ''' Languages offered for labels and translation: Abbrev is the translation code, Culture the
    ''' culture that writes dates in that language ("" where the framework has none).
    ''' </summary>
    Public Language_List As List(Of Language_Info_Struc) = Build_Language_List(
        "EN", "English", "en-US", "FR", "French", "fr-CA", "ES", "Spanish", "es-US", "PT", "Portuguese", "pt-BR",
        "IT", "Italian", "it-IT", "DE", "German", "de-DE", "PL", "Polish", "pl-PL", "RU", "Russian", "ru-RU",
        "UK", "Ukrainian", "uk-UA", "EL", "Greek", "el-GR", "AR", "Arabic", "ar-SA", "HE", "Hebrew", "he-IL",
        "FA", "Persian", "fa-IR", "HI", "Hindi", "hi-IN", "ZH", "Chinese", "zh-CN", "JA", "Japanese", "ja-JP",
        "KO", "Korean", "ko-KR", "VI", "Vietnamese", "vi-VN", "TL", "Tagalog", "fil-PH", "HT", "Haitian Creole", "")

    Private Shared Function Build_Language_List(ParamArray Triples() As String) As List(Of Language_Info_Struc)
        Dim List As New List(Of Language_Info_Struc)
        For i As Integer = 0 To Triples.Length - 3 Step 3
            List.Add(New Language_Info_Struc With {.Abbrev = Triples(i), .Full = Triples(i + 1), .Culture = Triples(i + 2)})
        Next
        Return List
    End Function

    ''' <summary>
    ''' Fields the MDC file carries for each medication (its DM line, in that order).
    ''' </summary>
    Public MDC_Avail_Fields() As String = {"SIDE EFFECTS", "RX START", "RX END", "RX NO", "REFILLS", "PRESCRIBER", "NDC",
        "MAIN IND", "INSTRUCTIONS", "IMPRINT", "GENERIC", "DRUG NAME", "MFG", "DRUG FORM", "DRUG DESC", "BRAND",
        "INTAKE CODE", "HOLD DATE", "CUSTOM1", "CUSTOM2", "CUSTOM3", "GUID"}

    ''' <summary>
    ''' A time of day in Time_Format ("HHmm" for the interfaces). The time may come as 24-hour or
    ''' AM/PM text (0800, 8:00, 8:00 PM, 8PM) or as an intake period named by its code or word
    ''' (AM/MORNING, PM/NOON/LUNCH, SP/EVENING/SUPPER, HS/BEDTIME), which takes that period's time
    ''' from HOA_Times. Anything else comes back as it is, so the caller's parse rejects it.
    ''' </summary>
    Public Shared Function Return_Military_Time(ByVal Time As Object, ByVal Time_Format As String, Optional ByVal HOA As HOA_Times = Nothing) As String
        Dim Text As String = If(Time Is Nothing OrElse TypeOf Time Is DBNull, "", Time.ToString.Trim)
        Dim Ret As Date
        ' 800 is 0800.
        If Text.Length = 3 AndAlso IsNumeric(Text) Then Text = "0" & Text
        Select Case Text.ToUpper
            Case "AM", "MORNING", "BREAKFAST" : Ret = HOA.Morning_Time
            Case "PM", "NOON", "LUNCH", "MIDDAY" : Ret = HOA.Noon_Time
            Case "SP", "EVENING", "SUPPER", "DINNER" : Ret = HOA.Evening_Time
            Case "HS", "BEDTIME", "NIGHT" : Ret = HOA.Bedtime_Time
            Case Else
                If Not Date.TryParseExact(Text.ToUpper.Replace(" ", ""), {"HHmm", "Hmm", "HH:mm", "H:mm", "HH:mm:ss", "H:mm:ss", "h:mmtt", "hh:mmtt", "hmmtt", "hhmmtt", "htt", "hhtt"},
                                          CultureInfo.InvariantCulture, DateTimeStyles.None, Ret) Then Return Text
                Return Format(Ret, Time_Format)
        End Select
        ' A period whose time is not known (no HOA_Times given) stays as it is.
        If Ret = Date.MinValue Then Return Text
        Return Format(Ret, Time_Format)
    End Function

    ''' <summary>
    ''' A font saved in the configuration as "Name##Size##Style" (e.g. "Arial Narrow##10##0").
    ''' A text that does not read that way gives the default Arial Narrow 10.
    ''' </summary>
    Public Function Convert_Config_Font(ByVal Config_Font As String) As Font
        Dim Parts() As String = Split(If(Config_Font, ""), "##")
        Dim Size As Single
        If Parts.Length >= 2 AndAlso Parts(0).Trim.Length > 0 AndAlso
            (Single.TryParse(Parts(1), Size) OrElse Single.TryParse(Parts(1), NumberStyles.Float, CultureInfo.InvariantCulture, Size)) AndAlso Size > 0 Then
            Dim Style As Integer = 0
            If Parts.Length >= 3 AndAlso IsNumeric(Parts(2)) Then Style = CInt(Parts(2))
            Return New Font(Parts(0).Trim, Size, CType(Style, FontStyle), GraphicsUnit.Point)
        End If
        Return New Font("Arial Narrow", 10, FontStyle.Regular, GraphicsUnit.Point)
    End Function

    ''' <summary>
    ''' True when a drug of this CSA schedule goes on the controlled drug report at the configured
    ''' level (0 "Level 1 Only" ... 4 "Level 1 to 5"): schedules 1 up to level + 1. A schedule is
    ''' read from its leading digit ("2N" is 2); "N", blank or 0 is no controlled drug.
    ''' </summary>
    Public Function CDR_Valid_Controlled_Med(ByVal CSA_Level As Integer, ByVal CSA_Schedule As String) As Boolean
        If CSA_Schedule Is Nothing Then Return False
        Dim Schedule As Integer = CInt(Val(CSA_Schedule.Trim))
        Return Schedule >= 1 And Schedule <= CSA_Level + 1
    End Function

    ''' <summary>
    ''' The prescriber number of the list entry this name matches (as Get_Presc_Data matches it),
    ''' or -1.
    ''' </summary>
    Public Function Find_Presc_ID(ByVal Name As String, ByVal Presc_List As List(Of Prescribers_Struc)) As Integer
        Return Get_Presc_Data(-1, Name, Presc_List).Presc_ID
    End Function

    ''' <summary>
    ''' A stats message with every text empty, ready for Task and Parameters.
    ''' </summary>
    Public Function Reset_Xmit_Stats() As Xmit_Stats_Data_Struc
        Return Reset_Fields(New Xmit_Stats_Data_Struc)
    End Function

    ''' <summary>
    ''' A new facility: texts empty, the standard intake times, layout, custom set and
    ''' configuration, the standard date format (-1) and the standard eMAR hours.
    ''' </summary>
    Public Function Reset_Facility() As Facility_Struc
        Reset_Facility = Reset_Fields(New Facility_Struc)
        Reset_Facility.Facility_Intake = "-- Standard --"
        Reset_Facility.Facility_Custom_Set = "-- Standard --"
        Reset_Facility.Facility_Config = "-- Standard --"
        Reset_Facility.Facility_Date_Format = -1
        Reset_Facility.eMAR_AM_HOA = "08:00"
        Reset_Facility.eMAR_PM_HOA = "12:00"
        Reset_Facility.eMAR_SP_HOA = "17:00"
        Reset_Facility.eMAR_HS_HOA = "21:00"
    End Function

    ''' <summary>
    ''' The stats message as the asynchronous socket server reads it (the same fields as
    ''' Return_Stats_Msg).
    ''' </summary>
    Public Function Return_Socket_Msg(ByVal In_Struc As Xmit_Stats_Data_Struc) As String
        Return Return_Stats_Msg(In_Struc)
    End Function

    ''' <summary>
    ''' Whether the file exists. A file on another computer (\\server\...) is looked for only
    ''' when that computer answers a ping, unless No_Ping is set.
    ''' </summary>
    Public Function File_Exists(ByVal File As String, ByVal No_Ping As Boolean) As Boolean
        If File Is Nothing OrElse File.Trim.Length = 0 Then Return False
        If Not No_Ping AndAlso File.StartsWith("\\") Then
            Dim Host As String = File.Substring(2).Split("\"c)(0)
            Try
                If Not My.Computer.Network.Ping(Host, 1000) Then Return False
            Catch ex As Exception
                Return False
            End Try
        End If
        Return My.Computer.FileSystem.FileExists(File)
    End Function

    ''' <summary>
    ''' True when the Zentaza Windows service (older name ZentazaService) runs or is starting on
    ''' this computer. Where there is no such service, or no Windows services at all, False.
    ''' </summary>
    Public Shared Function Services_Running() As Boolean
        For Each Name In {"Zentaza_Service", "ZentazaService"}
            Try
                Using Service As New ServiceController(Name)
                    Return Service.Status = ServiceControllerStatus.Running Or Service.Status = ServiceControllerStatus.StartPending
                End Using
            Catch ex As Exception
            End Try
        Next
        Return False
    End Function

    ''' <summary>
    ''' The workstation id: Force_GUID when one is configured, else the Windows MachineGuid
    ''' (HKLM\SOFTWARE\Microsoft\Cryptography), else (no such key, e.g. under Mono) the system's
    ''' machine id written as a GUID, else "".
    ''' </summary>
    Public Function MachineGuid(Optional ByVal Force_GUID As String = "") As String
        If Force_GUID IsNot Nothing AndAlso Force_GUID.Trim.Length > 0 Then Return Force_GUID.Trim
        Try
            Dim Value As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Cryptography", "MachineGuid", Nothing)
            If Value IsNot Nothing AndAlso Value.ToString.Length > 0 Then Return Value.ToString
        Catch ex As Exception
        End Try
        Try
            Return New Guid(IO.File.ReadAllText("/etc/machine-id").Trim).ToString
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The antivirus product Windows Security Center knows (the first one): its name, whether it
    ''' is on and whether its signatures are up to date (productState bytes). None found, or no
    ''' Security Center (under Mono), gives an empty name.
    ''' </summary>
    Public Function Get_AntiVirus() As Antivirus_Info
        Dim AV As New Antivirus_Info With {.Name = ""}
        Try
            Using Searcher As New ManagementObjectSearcher("root\SecurityCenter2", "SELECT displayName, productState FROM AntiVirusProduct")
                For Each Product As ManagementObject In Searcher.Get
                    Dim State As Integer = CInt(Product("productState"))
                    AV.Name = Product("displayName").ToString
                    AV.Enabled = ((State >> 8) And &HFF) = &H10
                    AV.Up_to_Date = (State And &HFF) = 0
                    Exit For
                Next
            End Using
        Catch ex As Exception
        End Try
        Return AV
    End Function

    ''' <summary>
    ''' Drops a one-line change-notice file into the shared communication folder (the
    ''' configuration's Comm_Folder) for the other workstations. Written only when the folder is
    ''' set and exists and the major version is at least 10; any I/O error is discarded.
    ''' </summary>
    Public Sub Save_File_In_Comm_Folder(ByVal Comm_Folder As String)
        If Comm_Folder.Trim.Length > 0 And My.Application.Info.Version.Major >= 10 AndAlso My.Computer.FileSystem.DirectoryExists(Comm_Folder) Then
            Try
                ' The name is stamped to hundredths of a second, for example CFG_CHANGE_ followed by
                ' 16 digits. Two notices in the same hundredth share one name, and false overwrites
                ' the earlier file.
                Dim myStream As New System.IO.StreamWriter(Comm_Folder & "\" & "CFG_CHANGE_" & Format(Now, "yyyyMMddHHmmssff") & ".txt", False)
                myStream.WriteLine("CONFIG CHANGE")
                myStream.Close()
                myStream.Dispose()
            Catch ex As Exception
            End Try
        End If
    End Sub

End Class
