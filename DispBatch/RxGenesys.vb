''' <summary>
''' Converts a line-based input file into an encrypted output file, rewriting the form code of each
''' record whose line starts with M. executeTranslate reads the input one line at a time and parses
''' each M line into the shared M_Line field. It swaps that record's RX_Form code for the value from
''' Replace_Form, rebuilds the text line, and writes every non-blank line, changed or not, through
''' Cmn_NonSQL.AES_Encrypt. Replace_Form is a plain lookup that can also be called on its own. The
''' Dispose pair follows the standard IDisposable pattern but holds nothing to release, since
''' executeTranslate closes its own streams.
''' </summary>
Public Class RxGenesys
    Implements IDisposable

    ''' <summary>
    ''' Holds the most recently parsed M record; it is overwritten for each M line, so it is
    ''' instance state that two calls on the same object would share.
    ''' </summary>
    Dim M_Line As Common.Non_SQL.M_Line_Struc
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Maps a source form code to the name written to the output, with many codes folding onto one
    ''' name: for example "TB3D" and "TB3E" both give "ODT", and "C2PK" gives "C12". Matching is on
    ''' the exact string with no trimming, so a padded value such as "INJ " falls to Case Else.
    ''' </summary>
    Public Function Replace_Form(Old_Form As String) As String
        Select Case Old_Form

            Case "AEPB"
                Return ("AEROSOL")
            Case "AERB"
                Return ("AEROSOL")
            Case "AERO"
                Return ("AEROSOL")
            Case "AERP"
                Return ("AEROSOL")
            Case "AERS"
                Return ("AEROSOL")

            Case "AJKT"
                Return ("INJECT")
            Case "AUIJ"
                Return ("INJECT")

            Case "BAR"
                Return ("BAR")
            Case "BEAD"
                Return ("BEADS")
            Case "C12A"
                Return ("C12")
            Case "C24A"
                Return ("C24")
            Case "C2PK"
                Return ("C12")
            Case "C4PK"
                Return ("C24")

            Case "CAPA"
                Return ("CAP")
            Case "CAPS"
                Return ("CAPS")
            Case "CART"
                Return ("CARTRIDGE")

            Case "CDPK"
                Return ("ECC")
            Case "CEPK"
                Return ("CER")
            Case "CHER"
                Return ("CTB")
            Case "CHEW"
                Return ("CTB")

            Case "CONC"
                Return ("CONCENTRATE")

            Case "CP12"
                Return ("C12")
            Case "CP24"
                Return ("C24")
            Case "CPCR"
                Return ("CER")
            Case "CPCW"
                Return ("CAP")
            Case "CPDR"
                Return ("ECC")
            Case "CPEA"
                Return ("CER")
            Case "CPEC"
                Return ("CAP")
            Case "CPEP"
                Return ("ECC")

            Case "CPPK"
                Return ("CAPS")

            Case "CPSP"
                Return ("CAPS")

            Case "CREA"
                Return ("CREAM")
            Case "CRYS"
                Return ("CRYSTALS")
            Case "CS12"
                Return ("C12")
            Case "CS24"
                Return ("C24")
            Case "CSDR"
                Return ("ECC")
            Case "CSER"
                Return ("CER")
            Case "CTKT"
                Return ("CARTRIDGE")

            Case "DCHE"
                Return ("SHOWER")
            Case "DCHP"
                Return ("SHOWER")
            Case "DCHS"
                Return ("SHOWER")

            Case "DEVI"
                Return ("DEVICE")
            Case "DISK"
                Return ("DISK")
            Case "DPRH"
                Return ("DIAPHRAGM")

            Case "ELIX"
                Return ("ELIXIR")
            Case "EMUL"
                Return ("EMULSION")
            Case "ENEM"
                Return ("ENEMA")

            Case "EXHA"
                Return ("EXHALER")
            Case "EXHL"
                Return ("EXHALER")
            Case "EXHP"
                Return ("EXHALER")
            Case "EXHS"
                Return ("EXHALER")
            Case "EXHU"
                Return ("EXHALER")

            Case "EXTR"
                Return ("FLUID")

            Case "FILM"
                Return ("FILM")
            Case "FLAK"
                Return ("FLAKE")
            Case "FOAM"
                Return ("FOAM")
            Case "GAS"
                Return ("GAS")
            Case "GEL"
                Return ("GEL")

            Case "GRAN"
                Return ("GRANULE")

            Case "GREF"
                Return ("GRANULE")

            Case "GUM"
                Return ("GUM")

            Case "IMPL"
                Return ("IMPLANT")
            Case "INHA"
                Return ("INHALER")
            Case "INJ"
                Return ("INJECT")
            Case "INST"
                Return ("INSERT")
            Case "IUD"
                Return ("DEVICE")
            ' A Case with two values, so either code gives "INJECT", just as the separate
            ' single-value Cases do elsewhere.
            Case "JTAJ", "JTKT"
                Return ("INJECT")
            Case "KIT"
                Return ("KIT")
            Case "LEAV"
                Return ("LEAVES")
            Case "LIQD"
                Return ("LIQUID")
            Case "LOTN"
                Return ("LOTION")
            Case "LOZG"
                Return ("LOZ")
            Case "LPOP"
                Return ("LOZ")
            Case "LQCR"
                Return ("LIQUID")
            Case "LQPK"
                Return ("LIQUID")
            Case "MISC"
                Return ("MISC")
            Case "NEBU"
                Return ("SOLN")
            Case "OCSY"
                Return ("OCSY")
            Case "OIL"
                Return ("OIL")
            Case "OINT"
                Return ("OINTMENT")
            Case "PACK"
                Return ("PACK")
            Case "PADS"
                Return ("PADS")
            Case "PDEF"
                Return ("POWDER")
            Case "PEN"
                Return ("INJECT")
            Case "PLLT"
                Return ("PELLET")
            Case "PNKT"
                Return ("INJECT")
            Case "POWD"
                Return ("POWDER")

            Case "PRSY"
                Return ("SYRINGE")

            Case "PSKT"
                Return ("SYRINGE")

            Case "PSTE"
                Return ("PASTE")

            Case "PT24"
                Return ("PATCH")
            Case "PT72"
                Return ("PATCH")
            Case "PTCH"
                Return ("PATCH")
            Case "PTTW"
                Return ("PATCH")
            Case "PTWK"
                Return ("PATCH")
            Case "PUDG"
                Return ("PUDDING")
            Case "RING"
                Return ("RING")
            Case "SHAM"
                Return ("SHAMPOO")
            Case "SHEE"
                Return ("SHEET")
            Case "SOAJ"
                Return ("SOLN")
            Case "SOCT"
                Return ("SOLN")
            Case "SOLG"
                Return ("GEL")
            Case "SOLN"
                Return ("SOLN")
            Case "SOLR"
                Return ("SOLN")
            Case "SOPK"
                Return ("SOLN")
            Case "SOPN"
                Return ("SOLN")
            Case "SOSY"
                Return ("SOLN")
            Case "SOTJ"
                Return ("SOLN")
            Case "SPRT"
                Return ("SPIRIT")
            Case "SRER"
                Return ("SUS")
            Case "STCK"
                Return ("STICK")
            Case "STRP"
                Return ("STRIP")

            Case "SUAJ"
                Return ("SUS")
            Case "SUBL"
                Return ("TAB")

            Case "SUCT"
                Return ("SUS")

            Case "SUER"
                Return ("SER")
            Case "SUPK"
                Return ("SUS")
            Case "SUPN"
                Return ("SUS")
            Case "SUPP"
                Return ("SUPPO")
            Case "SUSP"
                Return ("SUS")
            Case "SUSR"
                Return ("SUS")
            Case "SUSY"
                Return ("SYRINGE")
            Case "SUTJ"
                Return ("SUS")
            Case "SWAB"
                Return ("SWAB")

            Case "SYRP"
                Return ("SYR")

            Case "T12A"
                Return ("T12")
            Case "T24A"
                Return ("T24")
            Case "T2PK"
                Return ("T12")
            Case "T4PK"
                Return ("T24")

            Case "TABA"
                Return ("TAB")
            Case "TABS"
                Return ("TABS")
            Case "TAMP"
                Return ("TAMPON")
            Case "TAPE"
                Return ("TAPE")
            Case "TAR"
                Return ("TAR")

            Case "TB12"
                Return ("T12")
            Case "TB24"
                Return ("T24")

            Case "TB3D"
                Return ("ODT")
            Case "TB3E"
                Return ("ODT")
            Case "TBCR"
                Return ("TER")
            Case "TBDD"
                Return ("TDR")
            Case "TBDP"
                Return ("TAB")
            Case "TBDR"
                Return ("TDR")
            Case "TBEA"
                Return ("TER")
            Case "TBEC"
                Return ("TDR")
            Case "TBED"
                Return ("TER")
            Case "TBEF"
                Return ("TEF")
            Case "TBPK"
                Return ("TAB")
            Case "TBSO"
                Return ("TAB")
            Case "TDPK"
                Return ("TDR")
            Case "TEPK"
                Return ("TER")
            Case "TEST"
                Return ("TEST")
            Case "THPK"
                Return ("PACK")
            Case "TINC"
                Return ("TINCTURE")

            Case "TPPK"
                Return ("TAB")
            Case "TROC"
                Return ("LOZ")
            Case "WAFR"
                Return ("WAFER")
            Case "WAX"
                Return ("WAX")
            Case "WHIP"
                Return ("WHIP")

            ' Any code not listed, including an empty or Nothing input, returns an empty string
            ' rather than raising, so executeTranslate writes a blank form for unknown codes.
            Case Else
                Return ("")

        End Select
    End Function

    ''' <summary>
    ''' Returns True only when every input line was processed and both streams closed without error;
    ''' a False result may leave a partly written output file. Exceptions from opening either file
    ''' are raised before any Try and reach the caller instead of producing False.
    ''' </summary>
    Function executeTranslate(infile As String, outputFile As String) As Boolean

        Dim ln As String
        Dim fin As New System.IO.StreamReader(infile)
        ' False makes the writer overwrite any existing output file rather than append to it.
        Dim fout As New System.IO.StreamWriter(outputFile, False)

        ' EndOfStream is checked before each pass of the body.
        Do Until fin.EndOfStream

            Try
                ln = fin.ReadLine
                ' Lines that are empty or only whitespace are dropped and never reach the output;
                ' the test trims, but the untrimmed line is what gets written or parsed.
                If ln.Trim.Length > 0 Then
                    ' The record type is the first character, compared case-insensitively, so both
                    ' "M..." and "m..." lines are parsed and rewritten.
                    If ln.Substring(0, 1).ToUpper = "M" Then
                        ' The type letter is stripped before parsing, so Read_M_Line receives only
                        ' the record body, along with the Force_Db_Desc setting from Config.Std.
                        M_Line = Common.Read_M_Line(ln.Substring(1), Config.Std.Force_Db_Desc)
                        ' Replace_Form runs on the parsed field, so an unknown code becomes an
                        ' empty string in the rebuilt line rather than keeping its old value.
                        M_Line.RX_Form = Replace_Form(M_Line.RX_Form)
                        ln = Cmn_NonSQL.Build_TextLine_From_M_Line(M_Line)
                        fout.WriteLine(Cmn_NonSQL.AES_Encrypt(ln))
                    Else
                        ' Lines of any other type are encrypted unchanged, keeping their order
                        ' relative to the rewritten M lines.
                        fout.WriteLine(Cmn_NonSQL.AES_Encrypt(ln))
                    End If
                End If

            Catch ex As Exception
                ' Any failure in reading, parsing, rebuilding, encrypting or writing a line stops
                ' the whole run at that line. Both streams are closed here, and lines written
                ' before the failure stay in the output once the writer is closed.
                fin.Close()
                ' The writer's Close sits in its own Try so that an error while flushing it cannot
                ' escape, and the method still returns False.
                Try
                    fout.Close()
                Catch
                End Try
                Return (False)
            End Try

        Loop

        ' Reaching this point means every line was handled, but an error while closing either
        ' stream still turns the result into False.
        Try
            fin.Close()
            fin.Dispose()
            ' The explicit Flush pushes buffered output to disk before Close, so a write error
            ' shows up inside this Try.
            fout.Flush()
            fout.Close()

        Catch ex As Exception
            Return False
        End Try

        Return (True)           ' All done

    End Function

    ''' <summary>
    ''' Nothing is held to release, so the method only records that disposal happened; the flag is
    ''' set on every call, including repeated ones.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime not to call a finalizer for this object, as the standard pattern
        ' requires once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub


End Class
