' Holds the contents of an S-record file in memory as a list of contiguous byte blocks, each with
' its own start address, and lets callers read, patch, checksum and re-save it. Loading resets the
' store and passes each non-blank line to AllocaRigaSrec. That routine decodes S1, S2 and S3 data
' records and hands their bytes to InserisciInStruttSrec, which either extends a block or opens a
' new one; CalcolaMinMax then records the overall address range. The address-based readers and
' writers find the owning block by linear search, read absent addresses as FF and drop writes that
' fall outside every block. Saving writes a fixed S0 header followed by S3 records of up to 76
' data bytes each. A load has to come first, because the block array is only created there.
Option Explicit On 

''' -----------------------------------------------------------------------------
''' Project	 : ElviZo
''' Class	 : Srecord
''' 
''' -----------------------------------------------------------------------------
''' <summary>
'''  classe di manipolazione file SREC
''' </summary>
''' -----------------------------------------------------------------------------
Public Class Srecord
    Inherits Object
#Region "Class variabile Locali"
    ''' <summary>
    ''' Lowest start address and highest last address over all blocks. They are set only by
    ''' CalcolaMinMax at the end of a load, so later writes do not change them.
    ''' </summary>
    Public IndyMin As Long
    Public IndyMax As Long

    ''' <summary>
    ''' The whole image: one entry per run of consecutive addresses, in the order the runs were
    ''' first met in the input.
    ''' </summary>
    Private Structure srec
        Dim Block() As srec_single_block
    End Structure
    ''' <summary>
    ''' data(0) holds the byte at start_addr, so the block's last address is start_addr +
    ''' UBound(data).
    ''' </summary>
    Private Structure srec_single_block
        Dim start_addr As Long
        Dim data() As Byte
    End Structure
    Private local_srec As srec
    ''' <summary>
    ''' True from the load reset until the first data record is stored, so that record reuses the
    ''' placeholder block instead of appending after it.
    ''' </summary>
    Private local_srec_vuoto As Boolean

    'crc32
    Private CRCTable() As Integer = {
        0, 1996959894, -301047508, -1727442502, 124634137, 1886057615, -379345611, -1637575261,
        249268274, 2044508324, -522852066, -1747789432, 162941995, 2125561021, -407360249, -1866523247,
        498536548, 1789927666, -205950648, -2067906082, 450548861, 1843258603, -187386543, -2083289657,
        325883990, 1684777152, -43845254, -1973040660, 335633487, 1661365465, -99664541, -1928851979,
        997073096, 1281953886, -715111964, -1570279054, 1006888145, 1258607687, -770865667, -1526024853,
        901097722, 1119000684, -608450090, -1396901568, 853044451, 1172266101, -589951537, -1412350631,
        651767980, 1373503546, -925412992, -1076862698, 565507253, 1454621731, -809855591, -1195530993,
        671266974, 1594198024, -972236366, -1324619484, 795835527, 1483230225, -1050600021, -1234817731,
        1994146192, 31158534, -1731059524, -271249366, 1907459465, 112637215, -1614814043, -390540237,
        2013776290, 251722036, -1777751922, -519137256, 2137656763, 141376813, -1855689577, -429695999,
        1802195444, 476864866, -2056965928, -228458418, 1812370925, 453092731, -2113342271, -183516073,
        1706088902, 314042704, -1950435094, -54949764, 1658658271, 366619977, -1932296973, -69972891,
        1303535960, 984961486, -1547960204, -725929758, 1256170817, 1037604311, -1529756563, -740887301,
        1131014506, 879679996, -1385723834, -631195440, 1141124467, 855842277, -1442165665, -586318647,
        1342533948, 654459306, -1106571248, -921952122, 1466479909, 544179635, -1184443383, -832445281,
        1591671054, 702138776, -1328506846, -942167884, 1504918807, 783551873, -1212326853, -1061524307,
        -306674912, -1698712650, 62317068, 1957810842, -355121351, -1647151185, 81470997, 1943803523,
        -480048366, -1805370492, 225274430, 2053790376, -468791541, -1828061283, 167816743, 2097651377,
        -267414716, -2029476910, 503444072, 1762050814, -144550051, -2140837941, 426522225, 1852507879,
        -19653770, -1982649376, 282753626, 1742555852, -105259153, -1900089351, 397917763, 1622183637,
        -690576408, -1580100738, 953729732, 1340076626, -776247311, -1497606297, 1068828381, 1219638859,
        -670225446, -1358292148, 906185462, 1090812512, -547295293, -1469587627, 829329135, 1181335161,
        -882789492, -1134132454, 628085408, 1382605366, -871598187, -1156888829, 570562233, 1426400815,
        -977650754, -1296233688, 733239954, 1555261956, -1026031705, -1244606671, 752459403, 1541320221,
        -1687895376, -328994266, 1969922972, 40735498, -1677130071, -351390145, 1913087877, 83908371,
        -1782625662, -491226604, 2075208622, 213261112, -1831694693, -438977011, 2094854071, 198958881,
        -2032938284, -237706686, 1759359992, 534414190, -2118248755, -155638181, 1873836001, 414664567,
        -2012718362, -15766928, 1711684554, 285281116, -1889165569, -127750551, 1634467795, 376229701,
        -1609899400, -686959890, 1308918612, 956543938, -1486412191, -799009033, 1231636301, 1047427035,
        -1362007478, -640263460, 1088359270, 936918000, -1447252397, -558129467, 1202900863, 817233897,
        -1111625188, -893730166, 1404277552, 615818150, -1160759803, -841546093, 1423857449, 601450431,
        -1285129682, -1000256840, 1567103746, 711928724, -1274298825, -1022587231, 1510334235, 755167117}
    Const CRC32_POLYNOMIAL As Integer = &HEDB88320

    Const BlockLenSrecOut = 76
#End Region

#Region "Funz. Pubbliche"

    ''' <summary>
    ''' Runs a table-driven checksum over the inclusive address range IndyStart..IndyEnd and stores
    ''' the 32-bit result big-endian in Crcbuff(0..3). Crcbuff needs at least four elements; if it
    ''' is shorter, or any step throws, the result is False.
    ''' </summary>
    Public Function CalcolaCrc(ByVal IndyStart As Integer, ByVal IndyEnd As Integer, ByRef Crcbuff() As Byte) As Boolean
        Dim IndyRun As Integer
        Dim crcvar As Integer
        Dim tempbyte As New UnsignedChar
        Dim shiftval1 As Integer
        Dim shiftval2 As Integer
        Try
            ' The register starts at 0, and the final value is used as is, with no final
            ' inversion.
            crcvar = 0
            For IndyRun = IndyStart To IndyEnd
                ' The result of the read is ignored, so an address outside every block takes part
                ' as FF.
                LowLevelLeggiByteSrec(IndyRun, tempbyte)
                ' VB applies the shift before the And. Because >> on Integer is arithmetic, the
                ' mask clears the 8 sign-filled top bits and leaves a logical shift right by 8.
                shiftval1 = crcvar >> 8 And &HFFFFFF
                ' The table index is the low byte of the register XOR the input byte, so it is
                ' always in the range 0..255.
                shiftval2 = CRCTable((crcvar Xor tempbyte.Value) And &HFF) And &HFFFFFFFF
                crcvar = shiftval1 Xor shiftval2
            Next
            ' Most significant byte first. For example, a register of 12345678 hex gives 12, 34,
            ' 56, 78.
            Crcbuff(0) = crcvar >> 24 And &HFF
            Crcbuff(1) = crcvar >> 16 And &HFF
            Crcbuff(2) = crcvar >> 8 And &HFF
            Crcbuff(3) = crcvar And &HFF
            CalcolaCrc = True
        Catch ex As Exception
            CalcolaCrc = False
        End Try
    End Function

    ''' <summary>
    ''' Carica il file Srec passato in locale
    ''' </summary>
    ''' <param name="nome">Nme del file contente SREC</param>
    ''' <returns>funz. ok</returns>
    Public Function CaricaSrecFile(ByVal nome As String) As Boolean
        Dim file_d As System.IO.FileStream
        Try
            ' The stream overload closes this stream itself, on success and on failure alike.
            file_d = New System.IO.FileStream(nome, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            CaricaSrecFile = CaricaSrecFile(file_d)
        Catch ex As Exception
            CaricaSrecFile = False
        End Try
    End Function

    ''' <summary>
    ''' salva lo srec correntemente caricato nel file passato
    ''' </summary>
    ''' <param name="nome">file nel quale salvare i dati SREC</param>
    ''' <returns>funz. ok</returns>
    Public Function SavetoSrec(ByVal nome As String) As Boolean
        Dim file_d As System.IO.FileStream
        Try
            ' Any existing file is removed first, because CreateNew below fails if the file is
            ' already there.
            System.IO.File.Delete(nome)
            file_d = New System.IO.FileStream(nome, IO.FileMode.CreateNew, IO.FileAccess.Write, IO.FileShare.Write)
            SavetoSrec = CreaSrecFile(file_d) : file_d = Nothing
        Catch ex As Exception
            SavetoSrec = False
        End Try
    End Function

    ''' <summary>
    ''' Writes the header and then every block in block order, cutting each block into lines of
    ''' BlockLenSrecOut bytes. Only S0 and S3 records are produced.
    ''' </summary>
    Private Function CreaSrecFile(ByRef streamout As IO.Stream) As Boolean
        Dim IndyBlock As Integer
        Dim IndyPos As Integer
        Dim sw As New System.IO.StreamWriter(streamout)
        ' Fixed S0 record with count 03, address 0000 and no data bytes; its checksum FC is the
        ' ones' complement of 03.
        sw.WriteLine("S0030000FC")
        Try
            For IndyBlock = 0 To local_srec.Block.GetUpperBound(0)
                IndyPos = 0
                ' CreatelineSrec returns False after a full line while more bytes remain, and True
                ' after writing the block's last line. That makes this loop write each block's
                ' lines in address order.
                While Not CreatelineSrec(sw, IndyBlock, IndyPos, BlockLenSrecOut)
                    IndyPos = IndyPos + BlockLenSrecOut
                End While
            Next
            sw.Flush()
            sw.Close()
            CreaSrecFile = True
        Catch ex As Exception
            Try
                sw.Close()
            Catch ex2 As Exception
            End Try
            CreaSrecFile = False
        End Try
    End Function

    ''' <summary>
    ''' Emits one S3 line for the given block, starting at offset posiz. The count field is data
    ''' bytes + 5, covering 4 address bytes and 1 checksum byte. The checksum is the ones'
    ''' complement of the low byte of the sum of the count, the four address bytes and the data
    ''' bytes. For a 200-byte block, calls at posiz 0 and 76 write full lines and return False, and
    ''' the call at 152 writes the remaining 48 bytes and returns True.
    ''' </summary>
    Private Function CreatelineSrec(ByRef streamout As IO.StreamWriter, ByVal Block As Integer, ByVal posiz As Integer, ByVal lenline As Integer) As Boolean
        Dim checksum As New UnsignedChar
        checksum.Value = 0
        Dim indy As Integer
        Dim addr As Long
        Dim dato As Byte
        ' The comparison is strict, so a remainder of exactly lenline bytes goes to the final-line
        ' branch and ends the block without an extra empty line.
        If posiz + lenline < local_srec.Block(Block).data.Length Then
            streamout.Write("S3" & ConvertiinHexstring(lenline + 5, 2))
            ' UnsignedChar wraps sums above 255 modulo 256, so only the low byte of the running
            ' total is kept.
            checksum.Value = checksum.Value + (lenline + 5)
            addr = local_srec.Block(Block).start_addr + posiz
            streamout.Write(ConvertiinHexstring(addr, 8))
            checksum.Value = checksum.Value + (addr >> 24 And &HFF)
            checksum.Value = checksum.Value + (addr >> 16 And &HFF)
            checksum.Value = checksum.Value + (addr >> 8 And &HFF)
            checksum.Value = checksum.Value + (addr And &HFF)
            For indy = 0 To lenline - 1
                Try
                    dato = local_srec.Block(Block).data(posiz + indy)
                Catch ex As Exception
                    dato = &HFF
                End Try
                checksum.Value = checksum.Value + dato
                streamout.Write(ConvertiinHexstring(dato, 2))
            Next
            ' XOR with FF on a value of 0..255 gives its ones' complement. For example, a sum low
            ' byte of 3A becomes C5.
            dato = checksum.Value Xor &HFF
            streamout.WriteLine(ConvertiinHexstring(dato, 2))
            CreatelineSrec = False
        Else
            ' Bytes left in the block plus 5. This never exceeds lenline + 5, because the
            ' full-line branch handles anything longer.
            dato = local_srec.Block(Block).data.Length - posiz + 5
            checksum.Value = checksum.Value + dato
            streamout.Write("S3" & ConvertiinHexstring(dato, 2))
            addr = local_srec.Block(Block).start_addr + posiz
            streamout.Write(ConvertiinHexstring(addr, 8))
            checksum.Value = checksum.Value + (addr >> 24 And &HFF)
            checksum.Value = checksum.Value + (addr >> 16 And &HFF)
            checksum.Value = checksum.Value + (addr >> 8 And &HFF)
            checksum.Value = checksum.Value + (addr And &HFF)
            For indy = 0 To local_srec.Block(Block).data.Length - posiz - 1
                Try
                    dato = local_srec.Block(Block).data(posiz + indy)
                Catch ex As Exception
                    dato = &HFF
                End Try
                checksum.Value = checksum.Value + dato
                streamout.Write(ConvertiinHexstring(dato, 2))
            Next
            dato = checksum.Value Xor &HFF
            streamout.WriteLine(ConvertiinHexstring(dato, 2))
            CreatelineSrec = True
        End If
    End Function

    ''' <summary>
    ''' Returns Hex(v) in upper case, padded on the left with zeros to numbytesout digits. For
    ''' example, 5 with 2 gives 05, and 8000 hex with 8 gives 00008000.
    ''' </summary>
    Private Function ConvertiinHexstring(ByVal v As Object, ByVal numbytesout As Integer) As String
        Dim StrHex As String = Hex(v)
        While StrHex.Length > numbytesout
            StrHex = StrHex.Substring(1, StrHex.Length)
        End While
        While StrHex.Length < numbytesout
            StrHex = "0" & StrHex
        End While
        Return StrHex
    End Function

    ''' <summary>
    ''' carica SREC dallo Stream specificato
    ''' </summary>
    ''' <param name="steamin">stream contenente le informazioni SREC</param>
    ''' <returns>funz. ok</returns>
    Public Function CaricaSrecFile(ByRef steamin As IO.Stream) As Boolean
        Dim sr As System.IO.StreamReader
        Dim startpos As Long
        Dim b As String
        sr = New System.IO.StreamReader(steamin)
        startpos = 0
        ' Placeholder block 0 with a one-byte array, so that the search in InserisciInStruttSrec
        ' always has an array to scan.
        ReDim local_srec.Block(0)
        ReDim local_srec.Block(0).data(0)
        local_srec_vuoto = True
        Try
            b = ""
            steamin.Position = 0
            While Not (b Is Nothing)
                b = sr.ReadLine
                If Not (b Is Nothing) Then
                    b = Trim(b)
                    If b <> "" Then
                        AllocaRigaSrec(b)
                    End If
                End If
            End While
            ' Runs only after every line has been stored, so the range covers all blocks.
            CalcolaMinMax()
            Try
                sr.Close()
                steamin.Close()
            Catch ex As Exception
            End Try
            CaricaSrecFile = True
        Catch ex As Exception
            Try
                steamin.Close()
            Catch ex2 As Exception
            End Try
            CaricaSrecFile = False
        End Try
    End Function

#End Region

#Region "Incapsulamento"

    ''' <summary>
    ''' Scans every block for the smallest start address and the largest last address, both
    ''' inclusive.
    ''' </summary>
    Private Sub CalcolaMinMax()
        Dim IndyRun As Integer
        Dim indy As Long

        ' The starting value is larger than any address eight hex digits can express, so the first
        ' block always replaces it.
        IndyMin = 4294967300.0#
        IndyMax = 0
        For IndyRun = 0 To BlockCount - 1
            indy = local_srec.Block(IndyRun).start_addr
            If IndyMin > indy Then
                IndyMin = indy
            End If
            indy = local_srec.Block(IndyRun).start_addr + UBound(local_srec.Block(IndyRun).data)
            If IndyMax < indy Then
                IndyMax = indy
            End If
        Next
    End Sub

    ''' <summary>
    ''' Addresses by block index and offset inside the block, not by absolute address. An index or
    ''' offset out of range gives False and leaves ValoreRit unchanged.
    ''' </summary>
    Public Function LowLevelReadByte(ByVal Blocco As Integer, ByVal pos As Long, ByRef ValoreRit As Long) As Boolean
        Try
            ValoreRit = local_srec.Block(Blocco).data(pos)
            LowLevelReadByte = True
        Catch ex As Exception
            LowLevelReadByte = False
        End Try
    End Function
    ''' <summary>
    ''' Unlike the read, an out-of-range index or offset throws instead of returning False.
    ''' </summary>
    Public Function LowLevelWriteByte(ByVal Blocco As Integer, ByVal pos As Integer, ByVal Valore As Byte) As Boolean
        Try
            local_srec.Block(Blocco).data(pos) = Valore
            Return True
        Catch ex As Exception
            Throw New Exception("Function LowLevelReadByte of Class Srecord")
        End Try
    End Function
    ''' <summary>
    ''' Returns the last valid offset, that is the byte count minus one. A 16-byte block gives 15.
    ''' </summary>
    Default Public ReadOnly Property Blocklen(ByVal Blocco As Integer) As Integer
        Get
            Try
                Blocklen = local_srec.Block(Blocco).data.GetUpperBound(0)
            Catch ex As Exception
                Throw New Exception("Function Blocklen of Class Srecord")
            End Try
        End Get
    End Property
    Public ReadOnly Property BlockAddressStart(ByVal Blocco As Integer) As Integer
        Get
            Try
                ' start_addr is a Long and the property is an Integer, so an address above
                ' 2147483647 fails the conversion and comes back as the generic exception below.
                BlockAddressStart = local_srec.Block(Blocco).start_addr
            Catch ex As Exception
                Throw New Exception("Function BlockAddressStart of Class Srecord")
            End Try
        End Get
    End Property
    Public ReadOnly Property BlockCount() As Integer
        Get
            Try
                ' Always at least 1 after a load, because the placeholder block is never removed.
                BlockCount = local_srec.Block.GetUpperBound(0) + 1 ' il +1 rende 0 based il codice chiamante
            Catch ex As Exception
                Throw New Exception("Function BlockCount of Class Srecord")
            End Try
        End Get
    End Property

#End Region

#Region "X LA PARTE 32 bit NON aggiunta e lasciata qui lo stesso codice"
    ''' <summary>
    ''' Reads four bytes big-endian from addr to addr+3 by shifting the total left one byte (times
    ''' 100 hex) before adding each next byte. Bytes 12 34 56 78 give 12345678 hex, and any address
    ''' outside every block contributes FF.
    ''' </summary>
    Public Function LeggiLongSrec(ByVal addr As Long, ByRef ValoreRit As UnsignedLong) As Boolean
        Dim tempbyte As New UnsignedChar
        Try
            LowLevelLeggiByteSrec(addr, tempbyte)
            ValoreRit.value = tempbyte.Value

            ValoreRit.value = ValoreRit.value * &H100
            LowLevelLeggiByteSrec(addr + 1, tempbyte)
            ValoreRit.value = ValoreRit.value + tempbyte.Value

            ValoreRit.value = ValoreRit.value * &H100
            LowLevelLeggiByteSrec(addr + 2, tempbyte)
            ValoreRit.value = ValoreRit.value + tempbyte.Value

            ValoreRit.value = ValoreRit.value * &H100
            LowLevelLeggiByteSrec(addr + 3, tempbyte)
            ValoreRit.value = ValoreRit.value + tempbyte.Value
            LeggiLongSrec = True
        Catch ex As Exception
            Throw New Exception("Function LeggiLongSrec of Class Srecord")
        End Try
    End Function
    ''' <summary>
    ''' Splits the value into four big-endian bytes at addr..addr+3. A byte whose address lies in no
    ''' block is silently not written, and the result is still True.
    ''' </summary>
    Public Function ScriviLongSrec(ByVal addr As Long, ByRef v As UnsignedLong) As Boolean
        Dim IntPart As Double
        Dim OP As Boolean = True
        Try
            LowLevelScriviByteSrec(addr, Int(v.value / &H1000000) Mod &H100)
            LowLevelScriviByteSrec(addr + 1, Int(v.value / &H10000) Mod &H100)
            LowLevelScriviByteSrec(addr + 2, Int(v.value / &H100) Mod &H100)

            ' The lowest byte is taken from the remainder after removing everything from bit 24
            ' up. For example, 12345678 hex leaves 345678 hex, whose low byte is 78.
            IntPart = Int(v.value / &H1000000)
            IntPart = Int(IntPart * &H1000000)
            IntPart = v.value - IntPart

            LowLevelScriviByteSrec(addr + 3, IntPart Mod &H100)
        Catch ex As Exception
            Return False
        End Try
        Return OP
    End Function
    ''' <summary>
    ''' Big-endian 16-bit read: the byte at addr is the high byte. A missing byte reads as FF.
    ''' </summary>
    Public Function LeggiShortSrec(ByVal addr As Long, ByRef ValRit As UnsignedShort) As Boolean
        Dim tempbyte As New UnsignedChar
        Try
            LowLevelLeggiByteSrec(addr, tempbyte)
            ValRit.value = tempbyte.Value

            ValRit.value = ValRit.value * &H100
            LowLevelLeggiByteSrec(addr + 1, tempbyte)
            ValRit.value = ValRit.value + tempbyte.Value
            LeggiShortSrec = True
        Catch ex As Exception
            Throw New Exception("Function LeggiShortSrec of Class Srecord")
        End Try
    End Function
    Public Function ScriviShortSrec(ByVal addr As Long, ByRef v As UnsignedShort) As Boolean
        Try

            ' High byte first, so 1234 hex stores 12 at addr and 34 at addr+1.
            LowLevelScriviByteSrec(addr, Int(v.value / &H100))
            LowLevelScriviByteSrec(addr + 1, v.value Mod &H100)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False with ValRit set to FF when addr lies in no block.
    ''' </summary>
    Public Function LeggiByteSrec(ByVal addr As Long, ByRef ValRit As UnsignedChar) As Boolean
        Try
            Return LowLevelLeggiByteSrec(addr, ValRit)
        Catch ex As Exception
            Throw New Exception("Function LeggiByteSrec of Class Srecord")
        End Try
    End Function
    Public Function ScriviByteSrec(ByVal addr As Long, ByRef v As UnsignedChar) As Boolean
        Try
            LowLevelScriviByteSrec(addr, v.Value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the string one character per byte with Chr, from addr to addr+num-1. A num of 0 gives
    ''' an empty string, and missing addresses give Chr(255).
    ''' </summary>
    Public Function LeggiStringSrec(ByRef StrRit As String, ByVal addr As Long, ByVal num As Long) As Boolean
        Dim tempbyte As New UnsignedChar
        Dim indy As Long
        Dim strtmp As String = ""
        Try
            For indy = addr To addr + num - 1
                LowLevelLeggiByteSrec(indy, tempbyte)
                strtmp = strtmp + Chr(tempbyte.Value)
            Next indy
            StrRit = strtmp
            LeggiStringSrec = True
        Catch ex As Exception
            Throw New Exception("Function LeggiStringSrec of Class Srecord")
        End Try
    End Function
    ''' <summary>
    ''' Takes characters from the start of v. If v is shorter than num, Substring throws and the
    ''' result is False, but the bytes before that point have already been written.
    ''' </summary>
    Public Function ScriviStringSrec(ByVal addr As Long, ByRef v As String, ByVal num As Long) As Boolean
        Dim indy As Integer
        Try
            For indy = 0 To num - 1
                LowLevelScriviByteSrec(addr + indy, Asc(v.Substring(indy, 1)))
            Next indy
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Funzioni Private"

    ''' <summary>
    ''' Handles only S1, S2 and S3 records; every other line is ignored. tipo is the number of
    ''' address hex digits (4, 6 or 8). The data byte count is the count field minus the address
    ''' bytes (tipo/2) minus the checksum byte. The record checksum is not checked.
    ''' </summary>
    Private Sub AllocaRigaSrec(ByVal riga As String)
        Dim lenRiga As Long
        Dim dati As String
        Dim addr As Long
        Dim tipo As Long
        Try
            tipo = 0
            If riga.Substring(0, 1) = "S" Then
                Select Case riga.Substring(1, 1)
                    Case "1"
                        tipo = 4
                    Case "2"
                        tipo = 6
                    Case "3"
                        tipo = 8
                End Select
                If tipo <> 0 Then
                    lenRiga = Val("&H" & riga.Substring(2, 2) & "&")
                    ' For example, S3 with count 15 hex (21) leaves 21 - 4 - 1 = 16 data bytes,
                    ' read as 32 hex digits starting at character 12.
                    lenRiga = lenRiga - tipo / 2 - 1
                    addr = Val("&H" & riga.Substring(4, tipo) & "&")
                    dati = riga.Substring(4 + tipo, lenRiga * 2)
                    InserisciInStruttSrec(addr, dati)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("Sub AllocaRigaSrec of Class Srecord")
        End Try
    End Sub
    ''' <summary>
    ''' Appends the bytes to the first block that ends exactly one address before addr; otherwise
    ''' the bytes become a new block. Records that arrive out of order or overlap therefore form
    ''' separate blocks, and adjacent blocks are never merged afterwards.
    ''' </summary>
    Private Sub InserisciInStruttSrec(ByVal addr As Long, ByRef dati As String)
        Dim blockindex, indy, indy1 As Integer
        Dim blocktrovato As Boolean = False
        Dim StrTemp As String
        Try
            For blockindex = 0 To local_srec.Block.GetUpperBound(0)
                ' A block starting at 8000 hex with 16 bytes (UBound 15) matches a record at 8010
                ' hex.
                If addr = local_srec.Block(blockindex).start_addr + local_srec.Block(blockindex).data.GetUpperBound(0) + 1 Then
                    blocktrovato = True
                    Exit For
                End If
            Next

            StrTemp = ConvertiStrHexinBin(dati)
            If blocktrovato Then
                indy1 = local_srec.Block(blockindex).data.GetUpperBound(0) + 1
                ' Grows the array by exactly the new byte count, keeping the bytes already stored.
                ReDim Preserve local_srec.Block(blockindex).data(local_srec.Block(blockindex).data.GetUpperBound(0) + StrTemp.Length)
                For indy = 0 To StrTemp.Length - 1
                    local_srec.Block(blockindex).data(indy1 + indy) = Asc(StrTemp.Substring(indy, 1))
                Next indy
            Else
                ' After a failed search blockindex is one past the last block. The last block is
                ' reused only while it is still the empty slot made at load start.
                If Not local_srec_vuoto Then
                    blockindex = local_srec.Block.GetUpperBound(0) + 1
                    ReDim Preserve local_srec.Block(blockindex)
                    ReDim local_srec.Block(blockindex).data(0)
                    blockindex = blockindex + 1
                End If
                local_srec.Block(blockindex - 1).start_addr = addr
                ReDim local_srec.Block(blockindex - 1).data(StrTemp.Length - 1)
                For indy = 0 To StrTemp.Length - 1
                    local_srec.Block(blockindex - 1).data(indy) = Asc(StrTemp.Substring(indy, 1))
                Next indy
            End If
            local_srec_vuoto = False
        Catch ex As Exception
            Throw New Exception("Sub InserisciInStruttSrec of Class Srecord")
        End Try
    End Sub
    ''' <summary>
    ''' Turns each pair of hex digits into one character whose code is the byte value. The callers
    ''' then use Asc to get the bytes back.
    ''' </summary>
    Private Function ConvertiStrHexinBin(ByVal s As String) As String
        Dim indy As Integer
        Dim StringaOut As String
        Try
            For indy = 0 To Len(s) - 1 Step 2
                StringaOut = StringaOut & Chr(Val("&H" & s.Substring(indy, 2) & "&"))
            Next indy
            Return StringaOut
        Catch ex As Exception
            Throw New Exception("Function ConvertiStrHexinBin of Class Srecord")
        End Try
    End Function

    ''' <summary>
    ''' The first block whose inclusive range contains addr receives the byte. Returns False,
    ''' writing nothing, when no block covers addr.
    ''' </summary>
    Private Function LowLevelScriviByteSrec(ByVal addr As Long, ByVal Valore As Byte) As Boolean
        Dim IndyRun As Integer
        For IndyRun = 0 To local_srec.Block.GetUpperBound(0)
            If Not addr < local_srec.Block(IndyRun).start_addr And Not addr > local_srec.Block(IndyRun).start_addr + local_srec.Block(IndyRun).data.GetUpperBound(0) Then
                local_srec.Block(IndyRun).data(addr - local_srec.Block(IndyRun).start_addr) = Valore
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Same inclusive range search as the writer. When no block covers addr, ValRit is set to FF
    ''' and the result is False.
    ''' </summary>
    Private Function LowLevelLeggiByteSrec(ByVal addr As Long, ByRef ValRit As UnsignedChar) As Boolean
        Dim IndyRun As Integer
        Dim blk_ok As Boolean = False
        For IndyRun = 0 To local_srec.Block.GetUpperBound(0)
            If Not addr < local_srec.Block(IndyRun).start_addr And Not addr > local_srec.Block(IndyRun).start_addr + local_srec.Block(IndyRun).data.GetUpperBound(0) Then
                blk_ok = True
                ValRit.Value = local_srec.Block(IndyRun).data(addr - local_srec.Block(IndyRun).start_addr)
                Return True
            End If
        Next
        If Not blk_ok Then
            ValRit.Value = &HFF
            Return False
        End If
    End Function
#End Region
End Class
''' -----------------------------------------------------------------------------
''' Project	 : ElviZo
''' Class	 : UnsignedChar
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This class simulates the unsigned char C type in VB .NET.
''' </summary>
''' <remarks>
''' The unsigned char can store values from 0 to 255, in C types.  Think of this class like a
''' byte, but with overflow conditions simulated (OF255+2=1)
''' and storing the value as a Long.
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class UnsignedChar
    Private mvarValue As Long

    Public Property Value() As Long
        Get
            Value = mvarValue
        End Get
        Set(ByVal Value As Long)
            Dim WKValue As Long
            Try
                WKValue = Value
                ' Only values above 255 are reduced, so 300 is stored as 44, while values below 0
                ' are stored unchanged.
                If WKValue > 255 Then
                    WKValue = WKValue Mod 256
                End If
                mvarValue = WKValue
            Catch ex As Exception
                Throw New Exception("Property Set of Class UnsignedChar")
            End Try
        End Set
    End Property
End Class
