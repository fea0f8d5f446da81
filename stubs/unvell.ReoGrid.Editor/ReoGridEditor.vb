' Stand-in for the outside spreadsheet editor form unvell.ReoGrid.Editor.ReoGridEditor (ReoGrid,
' not served by NuGet for this suite). Only what the Patient Profile uses: New(file, title) and
' the form's ShowDialog/Dispose. It shows the workbook's file: its path, and each worksheet's
' cells (shared strings, inline strings, numbers, booleans) read from the .xlsx package in a
' read-only grid, one tab per sheet. Editing and saving are not offered.
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq

Namespace unvell.ReoGrid.Editor

    Public Class ReoGridEditor
        Inherits Form

        Private Shared ReadOnly Main As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Private Shared ReadOnly RelNs As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Private Shared ReadOnly PkgRel As XNamespace = "http://schemas.openxmlformats.org/package/2006/relationships"

        Private ReadOnly m_File As String

        Public Sub New(ByVal file As String, ByVal title As String)
            m_File = file
            Text = title & " - " & Path.GetFileName(file)
            Size = New Size(800, 500)
            StartPosition = FormStartPosition.CenterParent
            Dim PathLabel As New Label With {.Dock = DockStyle.Top, .Height = 20, .Text = file}
            Dim Tabs As New TabControl With {.Dock = DockStyle.Fill}
            Try
                For Each Sheet In ReadSheets(file)
                    Dim Page As New TabPage(Sheet.Key)
                    Page.Controls.Add(SheetGrid(Sheet.Value))
                    Tabs.TabPages.Add(Page)
                Next
            Catch ex As Exception
                PathLabel.Text = file & "  (" & ex.Message & ")"
            End Try
            Controls.Add(Tabs)
            Controls.Add(PathLabel)
        End Sub

        ''' <summary>The workbook's file this editor shows.</summary>
        Public ReadOnly Property FileName As String
            Get
                Return m_File
            End Get
        End Property

        Private Shared Function SheetGrid(ByVal Cells As Dictionary(Of Point, String)) As DataGridView
            Dim Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                               .AllowUserToDeleteRows = False, .RowHeadersWidth = 50}
            Dim Cols As Integer = 1, Rows As Integer = 1
            For Each P In Cells.Keys
                Cols = Math.Max(Cols, P.X + 1) : Rows = Math.Max(Rows, P.Y + 1)
            Next
            For C As Integer = 0 To Cols - 1
                Grid.Columns.Add("C" & C, ColumnName(C))
            Next
            Grid.Rows.Add(Rows)
            For R As Integer = 0 To Rows - 1
                Grid.Rows(R).HeaderCell.Value = (R + 1).ToString
            Next
            For Each Cell In Cells
                Grid.Rows(Cell.Key.Y).Cells(Cell.Key.X).Value = Cell.Value
            Next
            Return Grid
        End Function

        ''' <summary>0 gives A, 25 gives Z, 26 gives AA.</summary>
        Private Shared Function ColumnName(ByVal Index As Integer) As String
            Dim Name As String = ""
            Index += 1
            While Index > 0
                Name = ChrW(AscW("A"c) + (Index - 1) Mod 26) & Name
                Index = (Index - 1) \ 26
            End While
            Return Name
        End Function

        ''' <summary>"C12" gives column 2, row 11 (zero-based).</summary>
        Private Shared Function CellPos(ByVal Ref As String) As Point
            Dim Col As Integer = 0, I As Integer = 0
            While I < Ref.Length AndAlso Char.IsLetter(Ref(I))
                Col = Col * 26 + (AscW(Char.ToUpperInvariant(Ref(I))) - AscW("A"c) + 1)
                I += 1
            End While
            Return New Point(Col - 1, Integer.Parse(Ref.Substring(I)) - 1)
        End Function

        Private Shared Function Entry(ByVal Zip As ZipArchive, ByVal Name As String) As XDocument
            Dim E As ZipArchiveEntry = Zip.GetEntry(Name)
            If E Is Nothing Then Return Nothing
            Using S As Stream = E.Open()
                Return XDocument.Load(S)
            End Using
        End Function

        ''' <summary>Sheet name to its non-empty cells, in workbook order.</summary>
        Private Shared Function ReadSheets(ByVal File As String) As List(Of KeyValuePair(Of String, Dictionary(Of Point, String)))
            Dim Result As New List(Of KeyValuePair(Of String, Dictionary(Of Point, String)))
            Using Zip As ZipArchive = ZipFile.OpenRead(File)
                Dim Shared_ As New List(Of String)
                Dim Sst As XDocument = Entry(Zip, "xl/sharedStrings.xml")
                If Sst IsNot Nothing Then
                    For Each Si In Sst.Root.Elements(Main + "si")
                        Shared_.Add(String.Concat(Si.Descendants(Main + "t").Select(Function(T) T.Value)))
                    Next
                End If
                Dim Targets As New Dictionary(Of String, String)
                Dim Rels As XDocument = Entry(Zip, "xl/_rels/workbook.xml.rels")
                If Rels IsNot Nothing Then
                    For Each Rel In Rels.Root.Elements(PkgRel + "Relationship")
                        Dim Target As String = CStr(Rel.Attribute("Target"))
                        Targets(CStr(Rel.Attribute("Id"))) = If(Target.StartsWith("/"), Target.Substring(1), "xl/" & Target)
                    Next
                End If
                Dim Book As XDocument = Entry(Zip, "xl/workbook.xml")
                For Each Sheet In Book.Root.Element(Main + "sheets").Elements(Main + "sheet")
                    Dim Cells As New Dictionary(Of Point, String)
                    Dim Part As String = Nothing
                    If Targets.TryGetValue(CStr(Sheet.Attribute(RelNs + "id")), Part) Then
                        Dim Ws As XDocument = Entry(Zip, Part)
                        If Ws IsNot Nothing Then
                            For Each C In Ws.Descendants(Main + "c")
                                Dim V As String = CellText(C, Shared_)
                                If C.Attribute("r") IsNot Nothing And Not String.IsNullOrEmpty(V) Then Cells(CellPos(CStr(C.Attribute("r")))) = V
                            Next
                        End If
                    End If
                    Result.Add(New KeyValuePair(Of String, Dictionary(Of Point, String))(CStr(Sheet.Attribute("name")), Cells))
                Next
            End Using
            Return Result
        End Function

        Private Shared Function CellText(ByVal C As XElement, ByVal Shared_ As List(Of String)) As String
            Dim V As String = CStr(C.Element(Main + "v"))
            Select Case CStr(C.Attribute("t"))
                Case "s"
                    Dim N As Integer
                    If Integer.TryParse(V, N) AndAlso N >= 0 AndAlso N < Shared_.Count Then Return Shared_(N)
                    Return V
                Case "inlineStr"
                    Dim Inline As XElement = C.Element(Main + "is")
                    Return If(Inline Is Nothing, "", String.Concat(Inline.Descendants(Main + "t").Select(Function(T) T.Value)))
                Case "b"
                    Return If(V = "1", "TRUE", "FALSE")
                ' Numbers and dates appear as the raw stored text of v, with no number format
                ' applied, and a formula cell shows only its cached result. ReoGrid itself applies
                ' a sheet's cell formats and keeps its formulas when it loads an .xlsx.
                Case Else
                    Return V
            End Select
        End Function

    End Class

End Namespace
