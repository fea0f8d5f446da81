Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Module CustomFont
    Private _pfc As PrivateFontCollection = Nothing
    ''' <summary>
    ''' The first call decides which font is loaded, and later calls return that family whatever
    ''' Name they pass. Any name other than "Code 128" loads the 3 of 9 font.
    ''' </summary>
    Public ReadOnly Property GetInstance(Name As String, Size As Single, style As FontStyle) As Font
        Get
            If _pfc Is Nothing Then
                If Name.Trim.ToUpper = "CODE 128" Then
                    LoadFont_128()
                Else ' Use 3 of 9
                    LoadFont()
                End If
            End If

            ' If loading failed, the collection is empty and Families(0) throws. Under Mono a private
            ' family's text is drawn blank, so the family is taken by name from the machine's fonts.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Return New Font(_pfc.Families(0).Name, Size, style)
            Return New Font(_pfc.Families(0), Size, style)
        End Get
    End Property

    Private Sub LoadFont()
        Try
            _pfc = New PrivateFontCollection()
            Dim fontMemPointer As IntPtr = Marshal.AllocCoTaskMem(My.Resources.FRE3OF9X.Length)

            Marshal.Copy(My.Resources.FRE3OF9X, 0, fontMemPointer, My.Resources.FRE3OF9X.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.FRE3OF9X.Length)
            ' The font memory stays allocated: the collection still uses it.
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadFont_128()
        Try
            _pfc = New PrivateFontCollection()
            Dim fontMemPointer As IntPtr = Marshal.AllocCoTaskMem(My.Resources.code128.Length)

            Marshal.Copy(My.Resources.code128, 0, fontMemPointer, My.Resources.code128.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.code128.Length)
            ' The font memory stays allocated: the collection still uses it.
        Catch ex As Exception
        End Try
    End Sub
End Module
