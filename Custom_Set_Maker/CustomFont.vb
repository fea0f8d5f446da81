Module CustomFont
    ''' <summary>
    ''' Each name's collection is built on the first GetInstance call for that name and kept for its later calls.
    ''' </summary>
    Private _pfc As Drawing.Text.PrivateFontCollection = Nothing
    Private ReadOnly _Collections As New Dictionary(Of String, Drawing.Text.PrivateFontCollection)

#Region " GetInstance "
    Public ReadOnly Property GetInstance(ByVal Name As String, ByVal Size As Single, ByVal style As Drawing.FontStyle) As Drawing.Font
        Get
            If Not _Collections.TryGetValue(Name.Trim.ToUpper, _pfc) Then
                ' Name is compared trimmed and case-insensitive. "CODE 128" loads the code128
                ' resource, and anything else loads FRE3OF9X.
                If Name.Trim.ToUpper = "CODE 128" Then
                    LoadFont_128()
                Else
                    LoadFont()
                End If
                _Collections(Name.Trim.ToUpper) = _pfc
            End If
            ' Each call returns a new Font, which the caller owns. Under Mono a private family's text
            ' is drawn blank, so the family is taken by name from the machine's fonts.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then Return New Drawing.Font(_pfc.Families(0).Name, Size, style)
            Return New Drawing.Font(_pfc.Families(0), Size, style)
        End Get
    End Property
#End Region

    Private Sub LoadFont()
        Try
            ' Create the Font Collection
            _pfc = New Drawing.Text.PrivateFontCollection
            ' AddMemoryFont takes an unmanaged pointer, so the resource bytes are copied into
            ' CoTaskMem first.
            Dim fontMemPointer As IntPtr = Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.FRE3OF9X.Length)
            Runtime.InteropServices.Marshal.Copy(My.Resources.FRE3OF9X, 0, fontMemPointer, My.Resources.FRE3OF9X.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.FRE3OF9X.Length)
            ' The font memory stays allocated: the collection, kept for later calls, still uses it.
        Catch ex As Exception
        End Try
    End Sub
    Private Sub LoadFont_128()
        Try
            ' Create the Font Collection
            _pfc = New Drawing.Text.PrivateFontCollection
            Dim fontMemPointer As IntPtr =
            Runtime.InteropServices.Marshal.AllocCoTaskMem(My.Resources.code128.Length)
            Runtime.InteropServices.Marshal.Copy(My.Resources.code128, 0, fontMemPointer, My.Resources.code128.Length)
            _pfc.AddMemoryFont(fontMemPointer, My.Resources.code128.Length)
            ' The font memory stays allocated: the collection, kept for later calls, still uses it.
        Catch ex As Exception
        End Try
    End Sub

End Module
