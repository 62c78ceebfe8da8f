Option Explicit On 

Imports System.IO

Public Class MapFile
    Private Const NOT_FOUND As Integer = -1
    Private Const nometabpag As String = "PagErrori"

    ''' <summary>
    ''' One symbol record (name, start address, byte length); old-format entries always carry length
    ''' 0.
    ''' </summary>
    Private Structure StruttVariabili
        Public nome As String
        Public address As Long
        Public len As Long
    End Structure

    ''' <summary>
    ''' local_Var is rebuilt from scratch at each load, while local_Function is only resized as
    ''' .text lines arrive.
    ''' </summary>
    Private local_Var() As StruttVariabili
    Private local_Function() As StruttVariabili

    ''' <summary>
    ''' Must be set before CaricaMapFile is called: when True, every nonblank line is read as a data
    ''' symbol in the old two-token format and no code symbols are collected.
    ''' </summary>
    Public oldmap As Boolean

    ''' <summary>
    ''' Opens the file for shared reading and delegates to the stream overload, which also closes
    ''' the stream; a file that cannot be opened gives False.
    ''' </summary>
    Public Function CaricaMapFile(ByRef nome As String) As Boolean
        Try
            Dim MapStr As New FileStream(nome, FileMode.Open, FileAccess.Read, FileShare.Read)
            Return CaricaMapFile(CType(MapStr, IO.Stream))
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rewinds the stream (it must be seekable) and reads it line by line, normalising whitespace
    ''' so that Split on a single space gives clean tokens; both reader and stream are closed at the
    ''' end, so the caller cannot reuse the stream; any exception while parsing, such as a line with
    ''' too few tokens in old-format mode, yields False.
    ''' </summary>
    Public Function CaricaMapFile(ByRef steamin As IO.Stream) As Boolean
        Dim MapStr As New StreamReader(steamin)
        Dim appo As String()
        Dim nfunc As Integer
        Dim nvar As Integer
        nvar = 0
        nfunc = 0
        ' Leaves one default entry (name Nothing, address 0) when no data-symbol line follows, so
        ' lookups still scan one element.
        ReDim local_Var(0)


        Try
            Dim riga As String = ""
            steamin.Position = 0
            Do Until riga Is Nothing
                riga = MapStr.ReadLine()
                If riga Is Nothing Then
                    Exit Do
                End If

                If riga <> "" Then
                    ' Tabs become spaces, then the line is trimmed and runs of spaces collapsed,
                    ' e.g. "00001000<tab> 0004  .bss  foo" becomes "00001000 0004 .bss foo", four
                    ' tokens.
                    riga = riga.Replace(vbTab, " ")
                    riga = riga.Trim
                    riga = Me.elimina_spazi(riga)

                    appo = riga.Split(CChar(" "))
                    If oldmap Then
                        ReDim Preserve local_Var(nvar)
                        ' Old format: the name is the first token minus its first character
                        ' ("_foo" gives "foo"), and the address is the second token from its third
                        ' character on, read as hex ("0x1A2B" gives "1A2B", i.e. 6699).
                        local_Var(nvar).nome = CStr(Microsoft.VisualBasic.Right(CStr(appo(0)), CStr(appo(0)).Length - 1))
                        local_Var(nvar).len = 0
                        local_Var(nvar).address = CLng(Microsoft.VisualBasic.Val("&H" & Microsoft.VisualBasic.Mid(CStr(appo(1)), 3, 100) & "&"))

                        nvar = nvar + 1
                    Else
                        ' New format needs at least four tokens (address, length, section, name);
                        ' .rodata and .bss lines go to the data table, .text lines to the code
                        ' table, and every other line is ignored.
                        If appo.GetUpperBound(0) >= 3 Then
                            ' la struttera tra di map compilato da metaware è:
                            ' indirizzo spazio len finale del file spazio nomev
                            If (CStr(appo(2)) = ".rodata") Or (CStr(appo(2)) = ".bss") Then
                                ReDim Preserve local_Var(nvar)
                                local_Var(nvar).address = CLng(Microsoft.VisualBasic.Val("&H" & appo(0).ToString & "&"))
                                ' The length token is read as hex too, e.g. "0010" gives 16.
                                local_Var(nvar).len = CLng(Microsoft.VisualBasic.Val("&h" & appo(1) & "&h"))
                                local_Var(nvar).nome = CStr(appo(3))
                                nvar = nvar + 1
                            ElseIf (CStr(appo(2)) = ".text") Then
                                ReDim Preserve local_Function(nfunc)
                                local_Function(nfunc).address = CLng(Microsoft.VisualBasic.Val("&H" & appo(0).ToString & "&"))
                                local_Function(nfunc).len = CLng(Microsoft.VisualBasic.Val("&h" & appo(1) & "&h"))
                                local_Function(nfunc).nome = CStr(appo(3))
                                nfunc = nfunc + 1
                            End If
                        End If
                    End If
                End If
                riga = ""
            Loop

            ' Errors while closing are swallowed so that a completed parse still reports True.
            Try
                MapStr.Close()
                steamin.Close()
            Catch ex As Exception

            End Try

            Return True
        Catch ex As Exception
            Try
                steamin.Close()
            Catch exml As Exception

            End Try

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the address of the first data symbol whose name matches exactly (case-sensitive) and
    ''' sets LenVarReturned to its length; with no data match it falls back to the code symbols, and
    ''' gives NOT_FOUND when neither table has the name.
    ''' </summary>
    Public Function CercaCostante(ByRef nome As String, ByRef LenVarReturned As Long) As Long
        Try
            ' Before any load, NOT_FOUND is returned without looking at the code table either.
            If IsNothing(local_Var) Then
                Return NOT_FOUND
            End If
            Dim k As Integer
            For k = 0 To local_Var.GetUpperBound(0)
                If local_Var(k).nome = nome Then
                    LenVarReturned = local_Var(k).len
                    If local_Var(k).address >= &H20000000 Then
                    End If

                    Return local_Var(k).address
                End If
            Next
            Return CercaIndyFunction(nome, LenVarReturned)
        Catch ex As Exception
            ' Any failure is rethrown as a new exception carrying only the method label.
            Throw New Exception("Function CercaCostante of Class MapFile")
        End Try
    End Function
    ''' <summary>
    ''' Reverse lookup: the first data symbol at exactly this address wins, then the first code
    ''' symbol; an empty string means no symbol sits at that address.
    ''' </summary>
    Public Function CercaCostanteDaAddr(ByRef addr As Long) As String
        Try
            If IsNothing(local_Var) Then
                Return ""
            End If
            Dim k As Integer
            For k = 0 To local_Var.GetUpperBound(0)
                If local_Var(k).address = addr Then
                    Return local_Var(k).nome
                End If
            Next
            If IsNothing(local_Function) Then
                Return ""
            End If
            For k = 0 To local_Function.GetUpperBound(0)
                If local_Function(k).address = addr Then
                    Return local_Function(k).nome
                End If
            Next
        Catch ex As Exception
            Throw New Exception("Function CercaCostante of Class MapFile")
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Same exact-name search as CercaCostante, restricted to the code (.text) symbols.
    ''' </summary>
    Private Function CercaIndyFunction(ByRef nome As String, ByRef LenVarReturned As Long) As Long
        Try
            If IsNothing(local_Function) Then
                Return NOT_FOUND
            End If
            Dim k As Integer
            For k = 0 To local_Function.GetUpperBound(0)
                If local_Function(k).nome = nome Then
                    LenVarReturned = local_Function(k).len
                    Return local_Function(k).address
                End If
            Next
            Return NOT_FOUND
        Catch ex As Exception
            Throw New Exception("Function CercaCostante of Class MapFile")
        End Try
    End Function

    ''' <summary>
    ''' Clears Lista and refills it with data symbols in ascending address order, formatted "name
    ''' HEXADDR decimaladdr"; addresses at or above &amp;H70000000 are left out.
    ''' </summary>
    Public Sub CreateListVar(ByRef Lista As CollectionRENRILIO, ByVal orderby As Long)
        Lista.Clearall()
        Dim k As Integer
        Dim j As Integer
        'add-trarimetto perche' nella rom ci sono indirizzi che sfotano e superano nello spazio bss e data .... non sono cancellabili
        Dim addrmin_greate As Long = &H70000000
        Dim addr_min_prec As Long = -1

        Dim addrmine As Long
        Dim k_prec As Integer = -1

        Try

            ' Selection without sorting: each pass picks the lowest address above the previous
            ' pick, or the same address at a later index, so duplicates come out in array order.
            ' E.g. addresses 200h,100h,200h give index 1, then index 0, then index 2.
            For addrmine = 0 To local_Var.GetUpperBound(0)
                k = -1
                For j = 0 To local_Var.GetUpperBound(0)
                    If local_Var(j).address < addrmin_greate And (local_Var(j).address > addr_min_prec Or (local_Var(j).address = addr_min_prec And j > k_prec)) Then
                        addrmin_greate = local_Var(j).address
                        k = j
                    End If
                Next
                If k <> -1 Then
                    Lista.Add(local_Var(k).nome & " " & Hex(local_Var(k).address) & " " & local_Var(k).address, -1)
                    k_prec = k
                End If
                ' If a pass found nothing, the previous bound becomes &H70000000 and every later
                ' pass also finds nothing.
                addr_min_prec = addrmin_greate
                addrmin_greate = &H70000000
            Next
        Catch ex As Exception
            Throw New Exception("Sub CreateListVar of Class MapFile")
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Collapses each run of spaces into one, e.g. "a   b" gives "a b"; a leading or trailing run
    ''' shrinks to a single space, which is why the caller trims first.
    ''' </summary>
    Private Function elimina_spazi(ByRef st As String) As String
        Dim k As Integer
        Dim st1 As String
        Dim check As Byte
        check = 0
        st1 = ""

        Try
            For k = 1 To Len(st)
                If (Mid(st, k, 1) = " ") Then
                    If check = 0 Then
                        check = 1
                        st1 = st1 & " "
                    End If
                Else
                    check = 0
                    st1 = st1 & Mid(st, k, 1)
                End If
            Next
            Return st1
        Catch ex As Exception
            Throw New Exception("Function elimina_spazi of Class MapFile")
        End Try
    End Function

End Class

''' <summary>
''' Pairs a MapFile with an Srecord image: each name-based read or write looks the symbol up in the
''' map to get its address, then hands the byte, short, long or string access at that address to
''' srec; Caricato turns True only after both the map and the S-record have loaded.
''' </summary>
Public Class MapSrec

    Private Const nometabpag As String = "PagErrori"
    Public srec As Srecord
    Public map As MapFile
    Public Caricato As Boolean

    Public Sub New()
        Caricato = False
        srec = New Srecord
        map = New MapFile
    End Sub

    ''' <summary>
    ''' Reads a packed file that CreaCryptMapSrec produced: decrypts it with TripleDES into memory,
    ''' unzips it, then loads entry 0 as the map and entry 1 as the S-record, the same order used
    ''' when packing; the key and IV must match CreaCryptMapSrec byte for byte.
    ''' </summary>
    Public Function ApriCryptMapSrec(ByVal filems As String) As Boolean
        Try
            ' Cleared first so that any early return leaves the object marked as not loaded.
            Caricato = False

            Dim destbytes As New IO.MemoryStream
            Dim tdes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
            tdes.Key = New Byte() {&H1, &H2, &H3, &H4, _
                         &H5, &H6, &H7, &H8, _
                         &H9, &HA, &HB, &HC, &HD, _
                         &HE, &HF, &H10}
            tdes.IV = New Byte() {&H62, &H41, &H2D, &H2B, _
                     &HC, &H4C, &H2D, &HF0}

            If Not Db00.DecryptStreams(filems, destbytes, tdes) Then
                Return False
            End If

            Dim zipf() As MemoryStream
            If Db00.RenrilioUnZipStreams(zipf, destbytes, 65565) Then
                zipf(0).Position = 0
                ' The map parser closes this memory stream once it is done.
                If Not map.CaricaMapFile(CType(zipf(0), IO.Stream)) Then
                    Return False
                End If
                zipf(1).Position = 0
                If Not srec.CaricaSrecFile(CType(zipf(1), IO.Stream)) Then
                    Return False
                End If
            Else
                Return False
            End If
            Caricato = True
            Return True


        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the packed file: deletes any existing target, opens the map and S-record files, zips
    ''' them into memory in the order map then S-record, and writes the TripleDES-encrypted result
    ''' to filems.
    ''' </summary>
    Public Function CreaCryptMapSrec(ByVal filems As String, ByVal mapfile As String, ByVal srecfile As String) As Boolean

        Dim srcfs(1) As FileStream
        Dim dstbytes As New IO.MemoryStream


        Try
            ' Needed because the target is later opened with CreateNew, which fails when the file
            ' exists; a failed delete is ignored here.
            File.Delete(filems)
        Catch ex As Exception

        End Try

        Try
            srcfs(0) = New FileStream(mapfile, FileMode.Open, FileAccess.Read, FileShare.Read)
            srcfs(1) = New FileStream(srecfile, FileMode.Open, FileAccess.Read, FileShare.Read)
        Catch ex As Exception
            If srcfs(0) IsNot Nothing Then
                srcfs(0).Close()
            End If
            Return False
        End Try
        Dim tdes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        tdes.Key = New Byte() {&H1, &H2, &H3, &H4, _
                     &H5, &H6, &H7, &H8, _
                     &H9, &HA, &HB, &HC, &HD, _
                     &HE, &HF, &H10}
        tdes.IV = New Byte() {&H62, &H41, &H2D, &H2B, _
                 &HC, &H4C, &H2D, &HF0}

        If Not Db00.RenrilioZipStreams(CType(srcfs, IO.Stream()), CType(dstbytes, IO.Stream), 6, 65536) Then
            srcfs(0).Close()
            srcfs(1).Close()
            Return False
        End If
        ' Outside any Try, so a failure to create the file reaches the caller as an exception
        ' rather than False.
        Dim fsfiledest As New System.IO.FileStream(filems, IO.FileMode.CreateNew)


        ' Encrypt the source to the stream and write the encrypted data.
        Db00.EncryptStream(CType(dstbytes, IO.Stream), fsfiledest, tdes)

        srcfs(0).Close()
        srcfs(1).Close()
        fsfiledest.Close()

        Return True


    End Function

    ''' <summary>
    ''' Unencrypted variant; the non-short-circuit And means the S-record is loaded even when the
    ''' map fails, but Caricato is set True only when both succeed.
    ''' </summary>
    Public Function ApriMapSrec(ByVal mapfile As String, ByVal srecfile As String) As Boolean
        Try
            If (map.CaricaMapFile(mapfile) And srec.CaricaSrecFile(srecfile)) Then
                Caricato = True
                Return True
            Else
                Caricato = False
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a flat binary image in which each S-record block sits at the file offset equal to its
    ''' start address, so the gaps between blocks are left unwritten.
    ''' </summary>
    Public Sub CreaBinDaSrecHC16(ByVal NomeFiledaCreare As String)
        Dim currbyte As Byte
        Dim kblock As Long
        Dim startaddr As Long
        Dim kbyte As Long
        Dim bytecod As Long

        Try
            File.Delete(NomeFiledaCreare)
        Catch ex As Exception

        End Try
        Try
            ' The Using block closes the stream even if a byte conversion fails; CByte throws for
            ' any value outside 0–255, and that error is rethrown under this method's label.
            Using stream2 As New FileStream(NomeFiledaCreare, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)

            For kblock = 0 To srec.BlockCount - 1
                startaddr = srec.BlockAddressStart(kblock)
                stream2.Seek(startaddr, SeekOrigin.Begin)
                For kbyte = 0 To srec.Blocklen(kblock)
                    srec.LowLevelReadByte(kblock, kbyte, bytecod)
                    currbyte = CByte(bytecod)
                    stream2.WriteByte(currbyte)
                Next
            Next
            stream2.Flush()
            stream2.Close()
            End Using

        Catch ex As Exception
            Throw New Exception("Sub CreaBinDaSrecHC16 of Class MapSrec")
        End Try

    End Sub


    ''' <summary>
    ''' Resolves a symbol name to its address, or -1 when it is unknown; the length that the map
    ''' reports is discarded.
    ''' </summary>
    Public Function cercaindy(ByVal nome_var As String) As Long
        Dim indy As Long
        Dim len As Long
        Try
            indy = map.CercaCostante(nome_var, len)
            If indy = -1 Then
            End If
            Return indy
        Catch ex As Exception
            Throw New Exception("Function cercaindy of Class MapSrec")
        End Try
    End Function

    ''' <summary>
    ''' When scrivi is True, writes nome at the symbol's address; when False, reads into nome; an
    ''' unknown symbol gives False. The lookup sits outside the Try, so its own exception propagates
    ''' unchanged.
    ''' </summary>
    Public Function ScriviLeggiByte(ByVal nomevar As String, ByRef nome As UnsignedChar, ByVal scrivi As Boolean) As Boolean
        Dim indy As Long
        indy = cercaindy(nomevar)
        Try
            If indy <> -1 Then
                Return ScriviLeggiByteAddr(indy, nome, scrivi)
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiByte of Class MapSrec")
        End Try
    End Function
    Public Function ScriviLeggiByteAddr(ByVal addr As Long, ByRef nome As UnsignedChar, ByRef scrivi As Boolean) As Boolean
        Try
            If scrivi Then
                Return srec.ScriviByteSrec(addr, nome)
            Else
                Return srec.LeggiByteSrec(addr, nome)
            End If
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiByteAddr of Class MapSrec")
        End Try
    End Function

    ''' <summary>
    ''' Same lookup-then-delegate pattern as ScriviLeggiByte, for 16-bit values.
    ''' </summary>
    Public Function ScriviLeggiShort(ByRef nomevar As String, ByRef nome As UnsignedShort, ByRef scrivi As Boolean) As Boolean
        Dim indy As Long
        Try
            indy = cercaindy(nomevar)
            If indy <> -1 Then
                Return ScriviLeggiShortAddr(indy, nome, scrivi)
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiShort of Class MapSrec")
        End Try
    End Function
    Public Function ScriviLeggiShortAddr(ByVal addr As Long, ByRef nome As UnsignedShort, ByRef scrivi As Boolean) As Boolean
        Try
            If scrivi Then
                Return srec.ScriviShortSrec(addr, nome)
            Else
                Return srec.LeggiShortSrec(addr, nome)
            End If
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiShortAddr of Class MapSrec")
        End Try
    End Function

    ''' <summary>
    ''' Direction is chosen by scrivi exactly as in the byte and short variants, for 32-bit values.
    ''' </summary>
    Public Function ScriviLeggiLongAddr(ByRef addr As Long, ByRef nome As UnsignedLong, ByRef scrivi As Boolean) As Boolean
        Try
            If scrivi Then
                Return srec.ScriviLongSrec(addr, nome)
            Else
                Return srec.LeggiLongSrec(addr, nome)
            End If
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiLongAddr of Clss MapSrec")
        End Try
    End Function

    Public Function ScriviLeggiLong(ByRef nomevar As String, ByRef nome As UnsignedLong, ByRef scrivi As Boolean) As Boolean
        Dim indy As Long
        Try
            indy = cercaindy(nomevar)
            If indy <> -1 Then
                Return ScriviLeggiLongAddr(indy, nome, scrivi)

            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiLong of Clss MapSrec")
        End Try
    End Function


    ''' <summary>
    ''' When writing, pads with Chr(0) up to numcar, e.g. "AB" with numcar 4 becomes "AB" plus two
    ''' NULs; longer strings are passed unchanged with the same numcar. When reading, srec fills
    ''' nome directly.
    ''' </summary>
    Public Function ScriviLeggiStringaAddr(ByVal addr As Long, ByRef nome As String, ByVal numcar As Long, ByRef scrivi As Boolean) As Boolean
        Dim k As Long
        Dim stappo As String
        Try


            stappo = nome

            If scrivi Then

                If stappo.Length < numcar Then
                    For k = stappo.Length To numcar - 1
                        stappo = stappo + Chr(0)
                    Next
                End If
                Return srec.ScriviStringSrec(addr, stappo, numcar)
            Else
                Return srec.LeggiStringSrec(nome, addr, numcar)

            End If

        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiStringaAddr of Class MapSrec")
        End Try


    End Function


    Public Function ScriviLeggiStringa(ByRef nomevar As String, ByRef nome As String, ByVal numcar As Long, ByRef scrivi As Boolean) As Boolean
        Dim indy As Long
        Try
            indy = cercaindy(nomevar)
            If indy <> -1 Then
                Return ScriviLeggiStringaAddr(indy, nome, numcar, scrivi)
            End If
            Return False
        Catch ex As Exception
            Throw New Exception("Function ScriviLeggiStringa of Class MapSrec")
        End Try
    End Function

    ''' <summary>
    ''' Display-oriented variant: when writing, pads with spaces instead of NULs and then appends
    ''' one NUL ("AB", 4 gives "AB  " plus NUL, five characters, while numcar stays 4); when
    ''' reading, NULs become spaces; an address of -1 is rejected before srec is touched.
    ''' </summary>
    Public Function ScriviLeggiStringaDaVisuAddr(ByVal addr As Long, ByRef nome As String, ByVal numcar As Long, ByRef scrivi As Boolean) As Boolean

        Dim k As Long
        Dim stappo As String

        If addr <> -1 Then
            stappo = nome
            If scrivi Then
                If stappo.Length < numcar Then
                    For k = stappo.Length To numcar - 1
                        stappo = stappo & " "
                    Next
                End If
                stappo = stappo & Chr(0)
                Return srec.ScriviStringSrec(addr, stappo, numcar)
            Else
                If Not srec.LeggiStringSrec(nome, addr, numcar) Then
                    Return False
                End If
                nome = nome.Replace(Chr(0), " ")
                Return True
            End If

        End If
        Return False

    End Function

    ''' <summary>
    ''' AndAlso skips the access when the symbol is not found, returning False.
    ''' </summary>
    Public Function ScriviLeggiStringaDaVisu(ByRef nomevar As String, ByRef nome As String, ByVal numcar As Long, ByRef scrivi As Boolean) As Boolean
        Dim indy As Long
        indy = cercaindy(nomevar)
        Return (indy <> -1) _
                 AndAlso ScriviLeggiStringaDaVisuAddr(indy, nome, numcar, scrivi)

    End Function
End Class

''' <summary>
''' Looks up localised strings: a DataSet is loaded once through ClsCfg, and each lookup takes the
''' row with a given ID from a named table and the column named after the language.
''' </summary>
Public Class RdBStringhe
    Dim Inizializzato As Boolean
    Dim LinguaLocal As String
    Public locds As New System.Data.DataSet
    ''' <summary>
    ''' On failure locds is set to Nothing and Inizializzato stays False, so later LeggiStr calls
    ''' return empty strings; unexpected errors show a message box and return False.
    ''' </summary>
    Public Function InizializzaDbStr(ByVal nomedb As String, ByVal numRecorset As Integer, ByVal lingua As String) As Boolean
        Dim DbClass As New ClsCfg
        Try
            If Not DbClass.ApriDB(nomedb, locds) Then
                locds = Nothing
                DbClass = Nothing
                Inizializzato = False
                Return False
            End If
            LinguaLocal = lingua
            Inizializzato = True
            DbClass = Nothing
            Return True
        Catch ex As Exception
            MsgBox("Function InizializzaDbStr of Class RdBStringhe")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Falls back from the configured language to "ENG", then "ITA", then an empty string; the
    ''' fallback fires only when LeggiCampo throws (missing column or table), not when the ID is
    ''' absent, which already gives "". E.g. a language "FRA" with no such column returns the ENG
    ''' text.
    ''' </summary>
    Public Function LeggiStr(ByVal num As Long, ByRef Tabella As String) As String
        Try
            If Inizializzato Then
                Try
                    Return LeggiCampo(num, Tabella, LinguaLocal)
                Catch ex As Exception

                    'un'eccezione se lingua sbagliata, provo con inglese, se pure non esiste faccio come se non esistesse nulla
                    'ritornando stringa vuota
                    Try
                        Return LeggiCampo(num, Tabella, "ENG")
                    Catch exeng As Exception
                        Try
                            Return LeggiCampo(num, Tabella, "ITA")
                        Catch exita As Exception
                            Return ""
                        End Try
                    End Try
                End Try
            Else
                Return ""
            End If
        Catch ex As Exception
            MsgBox("Function LeggiStr of Class RdBStringhe")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the column value from the first row whose ID equals num (filter "ID ='42'" for 42);
    ''' no matching row or a DBNull gives ""; a missing table or column throws, which is what
    ''' LeggiStr relies on.
    ''' </summary>
    Public Function LeggiCampo(ByVal num As Long, ByRef Tabella As String, ByRef Campo As String) As String
        Dim index As Integer = -1
        Dim ret As String
        Try
            Dim ds As DataRow() = locds.Tables(Tabella).Select("ID ='" & CStr(num) & "'")
            If ds.Length <> 0 Then
                If IsDBNull(ds(0).Item(Campo)) Then
                    Return ""
                Else
                    ret = CStr(ds(0).Item(Campo))
                    Return ret
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New Exception("Function LeggiCampo of Class RdBStringhe")
        End Try
    End Function

End Class
