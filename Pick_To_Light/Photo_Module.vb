' Drives the pick-to-light photo workflow: it decides which photo buttons Form1 shows for the
' selected medication and pack, opens the Show_Photo and Photo_Display dialogs, and then recounts
' photo rows in the history database to refresh the camera icon in the medication grid. Photo
' status comes from HIST_PTL_PHOTO, where a non-blank PHOTO1 or PHOTO2 column marks a taken photo,
' and Config.Common.PTL_Photo selects one or two required photos per pack. After a dialog closes,
' the handlers call Get_Camera_Image_For_Med_PackSet, Get_Photo_Image and Set_Photo_Buttons,
' passing results through the module-level Photo_Info. Camera management keeps Camera_List in step
' with the DirectShow devices that DeviceEnumerator finds, and changes the capture resolution of
' PhotoCapture after stopping it.
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO
Imports System.Data.SQLite
Imports AForge.Video.DirectShow
Imports System.Drawing
Imports ZXing
Module Photo_Module
    ''' <summary>
    ''' Scratch result shared by the click handlers, which fill it from the lookup functions and
    ''' then pass it to Set_Photo_Buttons.
    ''' </summary>
    Dim Photo_Info As Main_Module.Photo_Info_Struc
    ''' <summary>
    ''' Filled only by DeviceEnumerator, so Get_Camera_Name and Capture_Camera_List_Changes read
    ''' whatever set of devices was last enumerated.
    ''' </summary>
    Public videoDevices As FilterInfoCollection
    ''' <summary>
    ''' Active capture device; Set_Photo_Buttons disables the take button while it is Nothing, and
    ''' Change_Camera_Resolution and Stop_Camera act on it directly.
    ''' </summary>
    Public PhotoCapture As AForge.Video.DirectShow.VideoCaptureDevice

    Public Camera_Index As Integer = -1
    ''' <summary>
    ''' Re-reads the DirectShow video input devices each call, replacing the previous collection.
    ''' </summary>
    Public Sub DeviceEnumerator()
        ' Get available Cameras
        videoDevices = New FilterInfoCollection(FilterCategory.VideoInputDevice)

    End Sub
    ''' <summary>
    ''' Walks the user through one final photo per entry in VFA_DATA, reusing Show_Photo with each
    ''' entry's pack identifiers. Returns True only when every dialog closes with OK, so an empty
    ''' VFA_DATA returns True without showing anything.
    ''' </summary>
    Public Function Take_Final_Photo() As Boolean

        'Show Photo Form 
        Show_Photo.Board_SEQ = 99
        ' Board_SEQ and Take_Photo_No are both set to 99 and Med_GUID is cleared before the loop,
        ' so every dialog in the loop receives the same values and only the pack fields change per
        ' entry.
        Show_Photo.Take_Photo_No = 99
        Show_Photo.Med_GUID = ""
        For I As Integer = 0 To VFA_DATA.Count - 1
            ' Get the Show_Photo.Pack_guId that corresponds to the pack

            Show_Photo.Pack_GUID = VFA_DATA(I).Pack_Guid
            Show_Photo.Pack_Id = VFA_DATA(I).PACK_ID
            ' Reads the print date of the selected patient row, so a patient row must be selected
            ' before this runs.
            Show_Photo.Call_TSTMP = Form1.DGV_Patient.SelectedRows(0).Cells("Prt_Date").Value
            ' The label is one-based, so the first entry (I = 0) shows "Final Photo for Pack #1".
            Show_Photo.Label1.Text = "Final Photo for Pack #" & (I + 1).ToString
            Form1.View_Photo.Visible = False
            Form1.Take_Photo_Btn.Visible = False
            Form1.Photo2_1.Visible = False

            ' Any cancelled or closed dialog ends the loop at once; the packs after it are not
            ' shown.
            If Show_Photo.ShowDialog() <> DialogResult.OK Then
                Return False
            End If
        Next
        Return True

    End Function
    ''' <summary>
    ''' Takes a photo for the selected medication and single pack, then refreshes the grid icon, the
    ''' row status and the button state whatever the dialog returned.
    ''' </summary>
    Public Sub Take_Photo_Btn_Click(sender As Object, e As EventArgs)
        Show_Photo.Board_SEQ = Flash_Pass_Number
        If Show_Photo.ShowDialog() = DialogResult.OK Then
            ' In two-photo mode a successful first photo moves the form straight to the second
            ' one; Set_Photo_Buttons later recomputes the same state from the database.
            If Config.Common.PTL_Photo = 2 And Show_Photo.Take_Photo_No = 1 Then
                Show_Photo.Take_Photo_No = 2
                Form1.Photo2_1.Visible = True
                Form1.Photo2_1.Text = "Take Photo after pills Dropped in Blister"
                Form1.Take_Photo_Btn.Text = "Take Photo #2"

            End If
        End If
        ' The pack-set summary picks the grid icon in column 3, and its Tag ("0", "1", "1*", "2",
        ' "2*") is copied alongside it for later checks on the cell.
        Photo_Info = Get_Camera_Image_For_Med_PackSet(Show_Photo.Med_GUID)
        Form1.DGV_Med.SelectedRows(0).Cells(3).Value = Photo_Info.General_Photo
        Form1.DGV_Med.SelectedRows(0).Cells(3).Tag = Photo_Info.General_Photo.Tag
        Set_Med_Row_Status_And_Color(Form1.DGV_Med.SelectedRows(0), False)
        ' Get_Photo_Image always sets General_Photo, so Set_Photo_Buttons uses this result as
        ' given instead of querying again.
        Photo_Info = Get_Photo_Image(Show_Photo.Med_GUID, Single_Pack_Guid)
        Set_Photo_Buttons(Single_Pack_Guid, Single_Pack_ID, Photo_Info)

    End Sub
    ''' <summary>
    ''' Rebuilds the View, Take and hint controls for the selected medication row and the given
    ''' pack. All three are hidden first and stay hidden unless exactly one medication row is
    ''' selected. When Photo_Info2 is omitted, its General_Photo is Nothing and the photo status is
    ''' read from the database.
    ''' </summary>
    Public Sub Set_Photo_Buttons(ByVal P_Guid As String, ByVal Pack_Id As String, Optional ByVal Photo_Info2 As Main_Module.Photo_Info_Struc = Nothing)
        Form1.View_Photo.Visible = False
        Form1.Take_Photo_Btn.Visible = False
        Form1.Photo2_1.Visible = False
        If Form1.DGV_Med.SelectedRows.Count = 1 Then
            ' set for camera photos
            Dim return_object As Common.Non_SQL.M_Line_Struc = Common.Read_M_Line(Form1.DGV_Med.SelectedRows(0).Cells("MLine").Value, False)
            Show_Photo.Med_GUID = return_object.Guid
            Show_Photo.Pack_GUID = P_Guid
            Show_Photo.Pack_Id = Pack_Id
            Show_Photo.Call_TSTMP = Form1.DGV_Patient.SelectedRows(0).Cells("Prt_Date").Value


            If Photo_Info2.General_Photo IsNot Nothing Then
                Photo_Info = Photo_Info2
            Else
                Photo_Info = Get_Photo_Image(return_object.Guid, P_Guid)
            End If

            ' Mode 1 needs one photo per pack: a missing PHOTO1 offers the take button, otherwise
            ' only viewing is offered.
            If Config.Common.PTL_Photo = 1 Then
                If Photo_Info.Has_Pack_Photo1 = False Then
                    Show_Photo.Take_Photo_No = 1
                    ' Without a connected camera the take button stays hidden and the hint text
                    ' reports the disconnection instead.
                    If Camera_Connected Then
                        Form1.Take_Photo_Btn.Text = "Take Photo"
                        Form1.Take_Photo_Btn.Visible = True
                        Form1.Photo2_1.Text = "Take Photo of pills in Blister"
                        Form1.Photo2_1.Visible = True
                    Else
                        Form1.Take_Photo_Btn.Visible = False
                        Form1.Photo2_1.Text = "Camera Disconnected"
                        Form1.Photo2_1.Visible = True
                    End If
                Else
                    Form1.View_Photo.Visible = True
                End If

            ElseIf Config.Common.PTL_Photo = 2 Then
                If Photo_Info.Has_Pack_Photo1 = False Then
                    If Camera_Connected Then
                        Show_Photo.Take_Photo_No = 1
                        Form1.Take_Photo_Btn.Text = "Take Photo #1"
                        Form1.Photo2_1.Text = "Take Photo in Sliding Tray"
                        Form1.Photo2_1.Visible = True

                        Form1.Take_Photo_Btn.Visible = True
                    Else
                        Form1.Take_Photo_Btn.Visible = False
                        Form1.Photo2_1.Text = "Camera Disconnected"
                        Form1.Photo2_1.Visible = True
                    End If
                ElseIf Photo_Info.Has_Pack_Photo2 = False Then
                    If Camera_Connected Then
                        Show_Photo.Take_Photo_No = 2
                        Form1.Take_Photo_Btn.Text = "Take Photo #2"

                        Form1.Photo2_1.Text = "Take Photo after pills Dropped in Blister"
                        Form1.Photo2_1.Visible = True
                        Form1.Take_Photo_Btn.Visible = True
                    Else
                        Form1.Take_Photo_Btn.Visible = False
                        Form1.Photo2_1.Text = "Camera Disconnected"
                        Form1.Photo2_1.Visible = True
                    End If
                End If
                ' Viewing is offered as soon as either photo exists, even while the second one is
                ' still to be taken.
                If Photo_Info.Has_Pack_Photo1 Or Photo_Info.Has_Pack_Photo2 Then
                    Form1.View_Photo.Visible = True
                End If
            End If
            ' Visibility and enabling are decided separately: the button can be visible but
            ' disabled when no capture device is open or the camera status label is red.
            If PhotoCapture Is Nothing Or Form1.Status_Camera.ForeColor = Color.Red Then
                Form1.Take_Photo_Btn.Enabled = False
            Else
                Form1.Take_Photo_Btn.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reports whether PHOTO1 and PHOTO2 exist for one medication in one pack. General_Photo is
    ''' always the camera0 image tagged "0"; only the two flags depend on the query. If the
    ''' connection cannot be opened, both flags stay False.
    ''' </summary>
    Public Function Get_Photo_Image(ByVal Med_GUID As String, ByVal Pack_Guid As String) As Main_Module.Photo_Info_Struc

        ' Set the initial Image based on the photo statuses
        Dim SQLConn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Return_Image As Image = My.Resources.camera0
        Return_Image.Tag = "0"
        Dim Photo_Info As New Main_Module.Photo_Info_Struc
        Photo_Info.Has_Pack_Photo1 = False
        Photo_Info.Has_Pack_Photo2 = False
        If Common.OpenConnection2(SQLConn.Conn, Common.History_DataBase, True, True) Then

            SQLConn.Cmd.CommandText = "SELECT PACK_GUID, PHOTO1, PHOTO2 FROM HIST_PTL_PHOTO WHERE MED_GUID = @MED_GUID AND PACK_GUID = @PACK_GUID"
            ' A Nothing GUID is sent as an empty string, which matches no stored row.
            SQLConn.Cmd.Parameters.AddWithValue("@MED_GUID", If(Med_GUID, ""))
            SQLConn.Cmd.Parameters.AddWithValue("@PACK_GUID", If(Pack_Guid, ""))
            SQLConn.Rdr = SQLConn.Cmd.ExecuteReader

            While SQLConn.Rdr.Read
                Try

                    ' A column counts as holding a photo only when its trimmed text is non-empty,
                    ' so whitespace-only values are treated as missing.
                    If SQLConn.Rdr(1).ToString.Trim.Length > 0 Then
                        ' The query already filters on PACK_GUID; this string comparison also
                        ' requires an exact, case-sensitive match with the argument before a flag
                        ' is set.
                        If SQLConn.Rdr(0).ToString = Pack_Guid Then
                            Photo_Info.Has_Pack_Photo1 = True
                        End If
                    End If
                    If SQLConn.Rdr(2).ToString.Trim.Length > 0 Then
                        If SQLConn.Rdr(0).ToString = Pack_Guid Then
                            Photo_Info.Has_Pack_Photo2 = True
                        End If
                    End If
                Catch ex As Exception
                    If Config.Common.Debug_Active Then
                    End If
                End Try
            End While

            SQLConn.Rdr.Close()
            SQLConn.Conn.Close()
        End If
        SQLConn.Dispose()
        Photo_Info.General_Photo = Return_Image
        Return Photo_Info
    End Function
    ''' <summary>
    ''' Summarises photo progress for one medication across the packs of the current pack set and
    ''' picks the grid icon. The pack count from VFA_BLISTER is compared with the number of
    ''' HIST_PTL_PHOTO rows holding each photo.
    ''' </summary>
    Public Function Get_Camera_Image_For_Med_PackSet(ByVal Med_GUID As String) As Main_Module.Photo_Info_Struc

        ' Set the camera Image based on the photo statuses
        Dim SQLConn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Total_Packs As Integer = 0
        Dim Total_Packs_One_Photo As Integer = 0
        Dim Total_Packs_Two_Photos As Integer = 0
        Dim Return_Image As Image = My.Resources.camera0
        Return_Image.Tag = "0"
        Dim Photo_Info As New Main_Module.Photo_Info_Struc
        Photo_Info.All_Photo2 = False
        Photo_Info.All_Photo1 = False
        ' If the connection fails, all counts stay 0 and the mode checks below still run on those
        ' zeros.
        If Common.OpenConnection2(SQLConn.Conn, Common.History_DataBase, True, True) Then
            'First Get Total Packs in the Pack Set; 

            SQLConn.Cmd.CommandText = "SELECT COUNT(DISTINCT PACK_GUID) FROM VFA_BLISTER WHERE MED_GUID = @MED_GUID"
            ' Pack_Set_Guids(Curr_Pack_Set) is inserted as text into the IN list, so it must
            ' already hold a comma-separated list of quoted GUIDs.
            SQLConn.Cmd.CommandText += " AND PACK_GUID IN (" + Pack_Set_Guids(Curr_Pack_Set) + ")"
            SQLConn.Cmd.Parameters.AddWithValue("@MED_GUID", If(Med_GUID, ""))
            Total_Packs = SQLConn.Cmd.ExecuteScalar

            ' Next, get all meds with one Photo
            SQLConn.Cmd.CommandText = "SELECT PACK_GUID, PHOTO1, PHOTO2 FROM HIST_PTL_PHOTO WHERE MED_GUID = @MED_GUID"
            SQLConn.Cmd.CommandText += " AND PACK_GUID IN (" + Pack_Set_Guids(Curr_Pack_Set) + ")"
            SQLConn.Rdr = SQLConn.Cmd.ExecuteReader

            While SQLConn.Rdr.Read
                Try

                    ' Each row with a non-blank PHOTO1 adds one, and each row with a non-blank
                    ' PHOTO2 adds one to the second count, independently.
                    If SQLConn.Rdr(1).ToString.Trim.Length > 0 Then
                        Total_Packs_One_Photo = Total_Packs_One_Photo + 1
                    End If
                    If SQLConn.Rdr(2).ToString.Trim.Length > 0 Then
                        Total_Packs_Two_Photos = Total_Packs_Two_Photos + 1
                    End If
                Catch ex As Exception
                    If Config.Common.Debug_Active Then
                    End If
                End Try
            End While

            SQLConn.Rdr.Close()
            SQLConn.Conn.Close()
        End If
        SQLConn.Dispose()


        ' Example in mode 2 with 3 packs: 3 rows with PHOTO2 give camera2, tag "2" and All_Photo2;
        ' 1 row gives camera2x, tag "2*"; 0 rows leave camera0, tag "0". With 0 packs and 0 rows
        ' the counts are equal, so the full icon is chosen.
        If Config.Common.PTL_Photo = 2 Then
            If Total_Packs_Two_Photos = Total_Packs Then
                Return_Image = My.Resources.camera2
                Return_Image.Tag = "2"
                Photo_Info.All_Photo2 = True
            ElseIf Total_Packs_Two_Photos > 0 Then
                Return_Image = My.Resources.camera2x
                Return_Image.Tag = "2*"
            End If
        ElseIf Config.Common.PTL_Photo = 1 Then
            If Total_Packs_One_Photo = Total_Packs Then
                Return_Image = My.Resources.camera1
                Return_Image.Tag = "1"
                Photo_Info.All_Photo1 = True
            ElseIf Total_Packs_One_Photo > 0 Then
                Return_Image = My.Resources.camera1x
                Return_Image.Tag = "1*"
            End If
        End If
        Photo_Info.General_Photo = Return_Image
        Return Photo_Info


    End Function
    ''' <summary>
    ''' Returns True when the number of photo rows for Pack_Guid_List equals the number of distinct
    ''' medication and pack pairs in the current pack set. Example: 2 packs with 3 medications each
    ''' give 6 pairs, so 6 qualifying photo rows are needed.
    ''' </summary>
    Public Function Validate_All_Photos(ByVal Pack_Guid_List As String) As Boolean


        Dim SQLConn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Total_Packs_W_Photo As Integer = 0
        Dim Total_Packs As Integer = 0
        If Common.OpenConnection2(SQLConn.Conn, Common.History_DataBase, True, True) Then


            ' Mode 1 counts rows with PHOTO1 set; mode 2 counts only rows with both photos set.
            If Config.Common.PTL_Photo = 1 Then
                SQLConn.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_PTL_PHOTO WHERE PHOTO1 <> '' AND PACK_GUID IN (" + Pack_Guid_List + ")"
            ElseIf Config.Common.PTL_Photo = 2 Then
                SQLConn.Cmd.CommandText = "SELECT COUNT(*) FROM HIST_PTL_PHOTO WHERE PHOTO1 <> '' AND PHOTO2 <> '' AND PACK_GUID IN (" + Pack_Guid_List + ")"
            End If
            Total_Packs_W_Photo = SQLConn.Cmd.ExecuteScalar

            ' MED_GUID||PACK_GUID joins the two GUIDs into one string so that COUNT(DISTINCT)
            ' counts medication and pack pairs; the join with VFA_PAGES keeps only packs that have
            ' pages.
            SQLConn.Cmd.CommandText = " SELECT COUNT(DISTINCT MED_GUID||T1.PACK_GUID) FROM VFA_BLISTER T1, VFA_PAGES T2"
            SQLConn.Cmd.CommandText += " WHERE T1.pack_guid = T2.pack_guid "
            SQLConn.Cmd.CommandText += " and T1.PACK_GUID IN (" + Pack_Set_Guids(Curr_Pack_Set) + ")"
            Total_Packs = SQLConn.Cmd.ExecuteScalar


            SQLConn.Conn.Close()
        End If
        SQLConn.Dispose()
        ' If the connection cannot be opened, both counts stay 0 and the result is True.
        Return Total_Packs_W_Photo = Total_Packs

    End Function
    ''' <summary>
    ''' Counts VFA_BLISTER rows in the given packs whose PACKED flag is not 'Y' and returns True
    ''' when there are none. If the connection cannot be opened, the count stays 0 and True is
    ''' returned.
    ''' </summary>
    Public Function Validate_All_Meds_Packed(ByVal Pack_Guid_List As String) As Boolean


        Dim SQLConn As New Common.SQL_Cls.SQL_Connectors(1)
        Dim Total_Pack_Not_Done As Integer = 0
        If Common.OpenConnection2(SQLConn.Conn, Common.History_DataBase, True, True) Then

            SQLConn.Cmd.CommandText = "SELECT COUNT(*) FROM VFA_BLISTER WHERE PACKED <> 'Y' AND PACK_GUID IN (" + Pack_Guid_List + ")"
            Total_Pack_Not_Done = SQLConn.Cmd.ExecuteScalar

            SQLConn.Conn.Close()
        End If
        SQLConn.Dispose()
        Return Total_Pack_Not_Done = 0

    End Function

    ''' <summary>
    ''' Opens the photo viewer for the selected medication and single pack, then refreshes the icon,
    ''' buttons and row status, since photos may have been deleted in the viewer.
    ''' </summary>
    Public Sub View_Photo_Click(sender As Object, e As EventArgs)
        Dim return_object As Common.Non_SQL.M_Line_Struc = Common.Read_M_Line(Form1.DGV_Med.SelectedRows(0).Cells("MLine").Value, False)
        Photo_Display.Med_GUID = return_object.Guid
        Photo_Display.Pack_GUID = Single_Pack_Guid
        Photo_Display.Call_TSTMP = Form1.DGV_Patient.SelectedRows(0).Cells("Prt_Date").Value
        ' Deleting photos is blocked when the patient row's second cell is painted LimeGreen.
        If Form1.DGV_Patient.SelectedRows(0).Cells(1).Style.BackColor = Color.LimeGreen Then
            Photo_Display.Can_Delete = False
        Else
            Photo_Display.Can_Delete = True
        End If
        Photo_Display.ShowDialog()
        Photo_Info = Get_Camera_Image_For_Med_PackSet(return_object.Guid)
        Form1.DGV_Med.SelectedRows(0).Cells(3).Value = Photo_Info.General_Photo
        Form1.DGV_Med.SelectedRows(0).Cells(3).Tag = Photo_Info.General_Photo.Tag
        Photo_Info = Get_Photo_Image(return_object.Guid, Single_Pack_Guid)
        Set_Photo_Buttons(Single_Pack_Guid, Single_Pack_ID, Photo_Info)
        Set_Med_Row_Status_And_Color(Form1.DGV_Med.SelectedRows(0), False)

    End Sub
    ''' <summary>
    ''' Looks up the friendly device name by its DirectShow moniker string and returns the moniker
    ''' itself when no enumerated device matches. videoDevices must already have been filled by
    ''' DeviceEnumerator.
    ''' </summary>
    Public Function Get_Camera_Name(ByVal Camera_Guid As String) As String
        For i = 0 To videoDevices.Count - 1
            If Camera_Guid = videoDevices(i).MonikerString Then
                Return videoDevices(i).Name
            End If

        Next
        Return Camera_Guid
    End Function
    ''' <summary>
    ''' Re-enumerates devices and brings Camera_List in line with them, returning True when anything
    ''' worth logging happened. A change of the configured camera returns True at once, before the
    ''' list is synced.
    ''' </summary>
    Public Function Capture_Camera_List_Changes(ByVal Resolution As Integer) As Boolean
        Dim Camera_Log_Active As Boolean = False
        Dim Nb_Cameras As Integer
        Dim Camera_Struc As Main_Module.Camera_Struc
        Dim found As Boolean

        Try
            DeviceEnumerator()
        Catch ex As Exception
            If Config.Common.Debug_Active Then
                Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                logFile0.WriteLine()
                logFile0.WriteLine("Error Capturing Camera List : " + ex.Message)
                logFile0.Close()
                logFile0.Dispose()
            End If
        End Try

        ' Current_Camera is updated here, so the next call with the same configuration goes on to
        ' sync the list.
        If Current_Camera <> Config.Common.Camera_GUID Then
            Current_Camera = Config.Common.Camera_GUID
            Return True
        End If

        For Index = 0 To videoDevices.Count - 1
            Try
                ' Devices already in Camera_List are skipped by their moniker string, so each call
                ' examines only newly seen devices.
                For ind = 0 To Camera_List.Count - 1
                    If Camera_List(ind).Camera_GUID = videoDevices(Index).MonikerString Then
                        GoTo Next_Index
                    End If
                Next

                ' The timestamp header is written once per call, before the first new device;
                ' Camera_Log_Active then also becomes the return value.
                If Config.Common.Debug_Active And Not Camera_Log_Active Then
                    Dim logFile2 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                    logFile2.WriteLine()
                    logFile2.WriteLine("Capturing Camera List @ " + Format(Now, "yyyy-MM-dd HH:mm:ss.ff"))
                    logFile2.Close()
                    logFile2.Dispose()
                End If
                Camera_Log_Active = True
                ' New entries start with a 0 x 0 frame size; Change_Camera_Resolution fills in the
                ' real size once a resolution is applied.
                Camera_Struc.Frame_Width = 0
                Camera_Struc.Frame_Height = 0
                Camera_Struc.Camera_Name = videoDevices(Index).Name
                Camera_Struc.Camera_GUID = videoDevices(Index).MonikerString

                ' A device with no video capabilities, or whose name contains "SPLITTER", is never
                ' added, so it is examined again on every call and makes the result True each
                ' time.
                If (New VideoCaptureDevice(Camera_Struc.Camera_GUID)).VideoCapabilities.Count > 0 Then
                    If videoDevices(Index).Name.ToUpper.ToString.Contains("SPLITTER") Then
                        If Config.Common.Debug_Active Then
                            Dim logFile As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                            logFile.WriteLine("Device Ignored : " + videoDevices(Index).Name)
                            logFile.Close()
                            logFile.Dispose()
                        End If
                    Else

                        If Config.Common.Debug_Active Then
                            Dim logFile As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                            logFile.WriteLine(videoDevices(Index).Name + " added to the Camera list")
                            logFile.Close()
                            logFile.Dispose()
                        End If
                        Camera_List.Add(Camera_Struc)
                    End If
                Else
                    If Config.Common.Debug_Active Then
                        Dim logFile As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                        logFile.WriteLine(videoDevices(Index).Name + " has no Video Capabilities")
                        logFile.Close()
                        logFile.Dispose()
                    End If
                End If
            Catch ex As Exception
                If Config.Common.Debug_Active Then
                    Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                    logFile0.WriteLine("Error Capturing Camera List for : " + videoDevices(Index).Name + "  : " + ex.Message)
                    logFile0.Close()
                    logFile0.Dispose()
                End If
            End Try
Next_Index:
        Next
        ' RemoveAt shifts the later entries down, so after each removal the scan restarts from
        ' index 0, and Exit Do is reached only after a full pass removes nothing. Example: with
        ' [A, B, C] and B and C unplugged, pass 1 removes B, pass 2 removes C (now at index 1),
        ' and pass 3 exits.
        Do
            For Index = 0 To Camera_List.Count - 1
                found = False
                ' Look for disconnected Camera
                For Indx = 0 To videoDevices.Count - 1
                    If Camera_List(Index).Camera_GUID = videoDevices(Indx).MonikerString Then
                        found = True
                    End If
                Next
                If found = False Then
                    Camera_Log_Active = True
                    If Config.Common.Debug_Active Then
                        Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                        logFile0.WriteLine(Camera_List(Index).Camera_Name + " Disconnected and Removed from the List")
                        logFile0.Close()
                        logFile0.Dispose()
                    End If
                    Camera_List.RemoveAt(Index)
                    GoTo Still_More
                End If
            Next
            Exit Do
Still_More:
        Loop

        Return Camera_Log_Active


    End Function

    ''' <summary>
    ''' Stops the running capture and rates the device's largest supported frame size as 1, 2 or 3.
    ''' The result is at least 1 even when no capability reaches 800 x 640, and an exception keeps
    ''' the rating reached so far.
    ''' </summary>
    Public Function Get_Max_Resolution(ByVal Video_Device As VideoCaptureDevice) As Integer
        Dim Max_Re As Integer = 1
        Try
            Stop_Camera()
            If Config.Common.Debug_Active Then
                Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                logFile0.WriteLine()
                logFile0.WriteLine("Getting Max Resolution for : " + Get_Camera_Name(Video_Device.Source))
                logFile0.Close()
                logFile0.Dispose()

            End If
            For I = 0 To (Video_Device.VideoCapabilities.Count()) - 1
                If Config.Common.Debug_Active Then
                    Dim logFile As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                    logFile.WriteLine("#" & I.ToString & "  ==>  Frame Size: " + Video_Device.VideoCapabilities(I).FrameSize.Width.ToString + " x " + Video_Device.VideoCapabilities(I).FrameSize.Height.ToString)
                    logFile.Close()
                    logFile.Dispose()

                End If
                ' Tiers: 3 needs at least 2000 x 1500, 2 needs at least 1600 x 1000, and 1 needs
                ' at least 800 x 640. Example: capabilities 640x480, 1280x720 and 1920x1080 give
                ' 1, then 1, then 2, so the result is 2.
                If (Video_Device.VideoCapabilities(I).FrameSize.Width >= 2000 And Video_Device.VideoCapabilities(I).FrameSize.Height >= 1500) Then
                    Max_Re = 3
                ElseIf (Video_Device.VideoCapabilities(I).FrameSize.Width >= 1600 And Video_Device.VideoCapabilities(I).FrameSize.Height >= 1000) Then
                    Max_Re = Math.Max(Max_Re, 2)
                ElseIf (Video_Device.VideoCapabilities(I).FrameSize.Width >= 800 And Video_Device.VideoCapabilities(I).FrameSize.Height >= 640) Then
                    Max_Re = Math.Max(Max_Re, 1)
                End If
            Next
        Catch ex As Exception
            If Config.Common.Debug_Active Then
                Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                logFile0.WriteLine("Error Getting Max Resolution for : " + Video_Device.Source + " : " + ex.Message)
                logFile0.Close()
                logFile0.Dispose()
            End If
        End Try
        If Config.Common.Debug_Active Then
            Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
            logFile0.WriteLine("Max Resolution for : " + Get_Camera_Name(Video_Device.Source) + " = " + Max_Re.ToString)
            logFile0.Close()
            logFile0.Dispose()
        End If
        Return Max_Re
    End Function

    ''' <summary>
    ''' Applies resolution tier 1, 2 or 3 to PhotoCapture and records the chosen frame size in
    ''' Camera_List for Camera_GUID. Returns the tier applied, or 0 after an exception, for example
    ''' when PhotoCapture is Nothing.
    ''' </summary>
    Public Function Change_Camera_Resolution(ByVal Resolution As Integer, ByVal Camera_GUID As String, ReStart As Boolean) As Integer
        Dim Curr_Resolution As AForge.Video.DirectShow.VideoCapabilities
        Dim Camera_Struc As Main_Module.Camera_Struc
        Dim New_Resolution As Integer = 0
        Dim Rtn_Resolution As Integer = Resolution
        Try
            If Config.Common.Debug_Active Then
                Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                logFile0.WriteLine("Changing Resolution to : " & Resolution.ToString & " for : " + Get_Camera_Name(Camera_GUID))
                logFile0.Close()
                logFile0.Dispose()
            End If

            ' Waits up to about 5 s for the capture thread to end, polling every 100 ms.
            PhotoCapture.SignalToStop()
            Dim Stop_Wait As Integer = 0
            While PhotoCapture.IsRunning AndAlso Stop_Wait < 50
                System.Threading.Thread.Sleep(100)
                Stop_Wait = Stop_Wait + 1
            End While
            PhotoCapture.Stop()
            ' The current resolution is kept so it can be restored if no capability meets the
            ' requested tier; clearing VideoResolution lets the first qualifying capability be
            ' taken.
            Curr_Resolution = PhotoCapture.VideoResolution
            New_Resolution = -1
            PhotoCapture.VideoResolution = Nothing

            For I = 0 To PhotoCapture.VideoCapabilities.Count - 1
                Select Case Resolution
                    Case 1
                        ' For tiers 1 and 2, a later capability replaces the current pick only if
                        ' it is strictly wider, so the widest qualifying one wins. Example for
                        ' tier 1 with 640x480, 1280x720 and 1920x1080: index 1 is taken first,
                        ' then index 2 replaces it.
                        If (PhotoCapture.VideoCapabilities(I).FrameSize.Width >= 800 And PhotoCapture.VideoCapabilities(I).FrameSize.Height >= 640) Then
                            If PhotoCapture.VideoResolution IsNot Nothing Then
                                If PhotoCapture.VideoCapabilities(I).FrameSize.Width <= PhotoCapture.VideoResolution.FrameSize.Width Then
                                    GoTo Next_yI
                                End If
                            End If
                            PhotoCapture.VideoResolution = PhotoCapture.VideoCapabilities(I)
                            New_Resolution = I
                            Rtn_Resolution = 1
                        End If
                    Case 2
                        If (PhotoCapture.VideoCapabilities(I).FrameSize.Width >= 1600 And PhotoCapture.VideoCapabilities(I).FrameSize.Height >= 1000) Then
                            If PhotoCapture.VideoResolution IsNot Nothing Then
                                If PhotoCapture.VideoCapabilities(I).FrameSize.Width <= PhotoCapture.VideoResolution.FrameSize.Width Then
                                    GoTo Next_yI
                                End If
                            End If
                            PhotoCapture.VideoResolution = PhotoCapture.VideoCapabilities(I)
                            New_Resolution = I
                            Rtn_Resolution = 2
                        End If

                    Case 3
                        If (PhotoCapture.VideoCapabilities(I).FrameSize.Width >= 2000 And PhotoCapture.VideoCapabilities(I).FrameSize.Height >= 1500) Then
                            If PhotoCapture.VideoResolution IsNot Nothing Then
                                If PhotoCapture.VideoCapabilities(I).FrameSize.Width >= PhotoCapture.VideoResolution.FrameSize.Width Then
                                    GoTo Next_yI
                                End If
                            End If
                            PhotoCapture.VideoResolution = PhotoCapture.VideoCapabilities(I)
                            New_Resolution = I
                            Rtn_Resolution = 3
                        End If
                End Select
Next_yI:
            Next
            ' When nothing qualified, the old resolution is restored, and Rtn_Resolution still
            ' holds the requested tier because it started as Resolution.
            If New_Resolution = -1 Then
                PhotoCapture.VideoResolution = Curr_Resolution
            End If
            ' The device is restarted only on request, so callers that make several changes can
            ' keep it stopped until the end.
            If ReStart Then
                PhotoCapture.Start()
            End If
            ' The message box about an unsupported resolution appears only when Camera_GUID is in
            ' Camera_List.
            For Ind = 0 To Camera_List.Count - 1
                If Camera_List(Ind).Camera_GUID = Camera_GUID Then
                    If New_Resolution = -1 Then
                        PhotoCapture.VideoResolution = Curr_Resolution
                        MsgBox("This Camera does not Support that Resolution." & vbCrLf & "Resolution will remaine the same to " & PhotoCapture.VideoResolution.FrameSize.Width.ToString & " x " & PhotoCapture.VideoResolution.FrameSize.Height.ToString)
                    Else
                        Camera_Struc = Camera_List(Ind)
                        ' update list 
                        Camera_Struc.Frame_Width = PhotoCapture.VideoResolution.FrameSize.Width
                        Camera_Struc.Frame_Height = PhotoCapture.VideoResolution.FrameSize.Height
                        If Camera_Struc.Frame_Height >= 640 And Camera_Struc.Frame_Width >= 800 Then
                            If Config.Common.Debug_Active Then
                                Dim logFile0 As StreamWriter = New StreamWriter("C:\ProgramData\Zentaza\Photo_Retention.log", True)
                                logFile0.WriteLine("Resolution set to : " & Camera_Struc.Frame_Width.ToString & " x " & Camera_Struc.Frame_Height.ToString & " using Video Capability #" & New_Resolution.ToString)
                                logFile0.Close()
                                logFile0.Dispose()
                            End If
                            ' Removing the entry and inserting the updated one at the same index
                            ' keeps its position in Camera_List.
                            Camera_List.RemoveAt(Ind)
                            Camera_List.Insert(Ind, Camera_Struc)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox("Error Changing Resolution :" & ex.Message)
            Return 0
        End Try
        Return Rtn_Resolution

    End Function

    ''' <summary>
    ''' Stops PhotoCapture and waits for its capture thread to end, polling every 100 ms while
    ''' pumping UI events. After 25 polls (about 2.5 s) it forces Stop, and after 50 polls (about 5
    ''' s) it warns the user and stops waiting. It does nothing when no device is open or it is not
    ''' running.
    ''' </summary>
    Public Sub Stop_Camera()
        Dim I As Integer = 0
        If PhotoCapture IsNot Nothing AndAlso PhotoCapture.IsRunning Then
            PhotoCapture.SignalToStop()
            While PhotoCapture.IsRunning
                Threading.Thread.Sleep(100)
                I = I + 1

                If I = 25 Then
                    PhotoCapture.Stop()
                ElseIf I = 50 Then
                    MsgBox("Camera Not Responding")
                    Exit While
                End If
                ' Pumping events keeps the form responsive during the wait, so other handlers can
                ' run before this method returns.
                Common.DoEvents()
            End While
            PhotoCapture.Stop()
        End If
    End Sub


End Module
