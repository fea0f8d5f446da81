''' <summary>
''' Holds process-wide shared state: two folder paths built from system special folders, lists of
''' patch and process records, and the two structures those lists store.
''' </summary>
Module Module1

    ''' <summary>
    ''' Joined with a literal backslash, so the paths assume Windows separators.
    ''' </summary>
    Public DataDir As String = (Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\" + "Zentaza")
    Public ProgramDir As String = (Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\" + "Zentaza")
    Public Comm_Method As String
    Public Patch_List As New List(Of Download_Patch_Struc)
    Public Running_Apps As New List(Of Running_Process_Struc)
    Public Patch1 As Download_Patch_Struc
    Public Run_In_LTC_Mode As Boolean = False

    ''' <summary>
    ''' As a Structure, an item read from Patch_List is a copy, so setting its fields does not
    ''' update the stored entry.
    ''' </summary>
    Structure Download_Patch_Struc

        Dim Component As String
        Dim Extension As String
        Dim Patch_Version As Integer
        Dim Downloaded As Boolean
        Dim Download_Size As Long

    End Structure

    Structure Running_Process_Struc

        Dim ProcessID As Long
        Dim Process_Name As String
        Dim Running As Boolean

    End Structure

End Module
