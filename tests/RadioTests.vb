Imports System.Diagnostics
Imports System.Threading.Tasks
Imports GarvoTor.Stubs
Imports GarvoTor
Imports GarvoTor.TalmeLin

''' <summary>
''' A stand-in radio (stubs/radio.sh) on port n for one test: its own folder, memory file and
''' pseudo-terminal pair; GARVOTOR_COM&lt;n&gt; points this process's port n at it.
''' </summary>
Friend Class RadioDiProva
    Implements IDisposable
    ''' <summary>
    ''' TestDir.Nuova gives each radio its own folder, which holds the memory file.
    ''' </summary>
    Public ReadOnly Cartella As String = TestDir.Nuova()
    Public ReadOnly FileMemoria As String = Path.Combine(Cartella, "radio.s19")
    Private ReadOnly porta As Integer

    ''' <summary>Starts the radio (kind ward, coldfire or none, then the script's other arguments) over the memory prepared by riempi.</summary>
    Public Sub New(ByVal porta As Integer, ByVal riempi As Action(Of Memoria), ByVal ParamArray argomenti() As String)
        Me.porta = porta
        Dim m As New Memoria(FileMemoria)
        If riempi IsNot Nothing Then riempi(m)
        ' The memory is saved before the script starts, so the radio begins with what riempi
        ' wrote, or an empty memory when riempi is Nothing.
        m.Salva()
        ' The arguments are the port, the kind, the memory file, then the rest joined with spaces;
        ' with only "ward" the join is empty, e.g. "11 ward …/radio.s19 ". The output is split at
        ' LF.
        For Each riga As String In Script(porta & " " & argomenti(0) & " " & FileMemoria & " " & String.Join(" ", argomenti, 1, argomenti.Length - 1)).Split(ChrW(10))
            If riga.StartsWith("export GARVOTOR_") Then
                ' The name starts after the 7 characters of "export " and ends before the first
                ' '='; the value is everything after that '='.
                Environment.SetEnvironmentVariable(riga.Substring(7, riga.IndexOf("="c) - 7), riga.Substring(riga.IndexOf("="c) + 1))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each call builds a fresh Memoria from the memory file.
    ''' </summary>
    Public Function Memoria() As Memoria
        Return New Memoria(FileMemoria)
    End Function

    Private Function Script(ByVal argomenti As String) As String
        Dim radice As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(radice, "GarvoTor.sln"))
            ' Walks up from the test binaries' folder to the one holding GarvoTor.sln. The
            ' trailing '/' is trimmed first because GetDirectoryName of a path ending in '/'
            ' returns that same folder.
            radice = Path.GetDirectoryName(radice.TrimEnd("/"c))
        End While
        Dim avvio As New ProcessStartInfo("bash", Path.Combine(radice, "stubs", "radio.sh") & " " & argomenti)
        avvio.UseShellExecute = False
        avvio.RedirectStandardOutput = True
        ' This variable goes only to the script's environment, not this process's.
        avvio.EnvironmentVariables("GARVOTOR_RADIO_DIR") = Cartella
        Using p As Process = Process.Start(avvio)
            ' Reading to the end before WaitForExit keeps a full output pipe from blocking the
            ' script while this waits.
            Dim uscita As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return uscita
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' "stop" and the port end that port's radio when the Using block ends.
        Script("stop " & porta)
    End Sub
End Class

Public Class RadioTests
    ''' <summary>
    ''' Every test here uses port 9. xUnit runs one class's tests one after another, and each test's
    ''' Using ends its radio before the next test starts.
    ''' </summary>
    Private Const PORTA As Integer = 9

    ''' <summary>The frame ClsProgWard.Tx_Mess builds: 05 00, the address, then the data.</summary>
    Private Shared Function Frame(ByVal indy As Long, ByVal dati() As Byte) As Byte()
        ' The address goes big-endian into bytes 2–5. For example, &H60000000 gives 05 00 60 00 00
        ' 00, six bytes; with 64 data bytes the frame is 70, the length passed below.
        Dim f As New List(Of Byte) From {5, 0, CByte(indy >> 24 And 255), CByte(indy >> 16 And 255), CByte(indy >> 8 And 255), CByte(indy And 255)}
        f.AddRange(dati)
        Return f.ToArray
    End Function

    <Fact>
    Public Sub Ward_ProgramsAnAreaAndReadsItBack()
        ' Byte 200h starts as 11h and must read FFh at the end, so the area's erase reached it
        ' although nothing was written there.
        Using radio As New RadioDiProva(PORTA, Sub(m) m(&H200) = &H11, "ward")
            Dim ward As New Rs232_Ward
            Assert.True(ward.inicom(Rs232_Ward.TipoSer.Type_232, PORTA, 19200))
            ' As ClsProgWard: enter programming, erase and open area 1, 64-byte writes, close, exit.
            Assert.True(ward.invia_messaggioOld(New Byte() {&H85, 0, 0, 0, &HA, &HF0, 2}, 7, 3, 500))
            Assert.True(ward.invia_messaggioOld(Frame(&H60000000, {}), 6, 5, 1000))
            Dim dati(63) As Byte
            For i As Integer = 0 To 63
                ' dati(i) = 3i + 16, e.g. dati(0) = 16, dati(32) = 112 and dati(63) = 205, so any
                ' offset error shows.
                dati(i) = CByte(i * 3 + 16)
            Next
            Assert.True(ward.invia_messaggioOld(Frame(&H100, dati), 70, 5, 1000))
            Assert.True(ward.invia_messaggioOld(Frame(&H70000000, {}), 6, 5, 1000))

            ' size asks for the bytes; numbytes only gives back how many came.
            Dim letti(2048) As Byte, n As Integer = 64
            ' 120h is 32 bytes past the write's start at 100h, so letti(0) must be dati(32) and
            ' letti(31) must be dati(63).
            Assert.True(ward.LeggiIndyOLDWARD(letti, n, &H120, 32))
            Assert.Equal(32, n)
            Assert.Equal(dati(32), letti(0))
            Assert.Equal(dati(63), letti(31))
            Assert.True(ward.invia_messaggioOld(Frame(&H80000000, {}), 6, 5, 1000))
            ward.CloseCom()

            Dim m As Memoria = radio.Memoria()
            ' 100h and 13Fh are the first and last of the 64 bytes written.
            Assert.Equal(dati(0), m(&H100))
            Assert.Equal(dati(63), m(&H13F))
            Assert.Equal(&HFF, m(&H200))
        End Using
    End Sub

    ''' <summary>Writes text into the memory from indy on.</summary>
    Private Shared Sub Testo(ByVal m As Memoria, ByVal indy As Long, ByVal t As String)
        For i As Integer = 0 To t.Length - 1
            m(indy + i) = CByte(AscW(t(i)))
        Next
    End Sub

    Private Shared Function ColdFire(ByVal tipo As Rs485_232_ColdFire.TipoSer, ByVal id As Integer) As Rs485_232_ColdFire
        Dim cf As New Rs485_232_ColdFire
        cf.identif_PC = &HFFFFFE
        cf.identif_Periferica = id
        cf.AbilitaEventMessageReceived = False
        ' Ids and the event flag are set before inicom opens the port at 115200; a port that
        ' doesn't open fails the test here.
        Assert.True(cf.inicom(tipo, PORTA, 115200))
        Return cf
    End Function

    <Fact>
    Public Sub ColdFire_WritesRamAndReadsItBackOverRs232()
        Using radio As New RadioDiProva(PORTA, Nothing, "coldfire", "3")
            Dim cf As Rs485_232_ColdFire = ColdFire(Rs485_232_ColdFire.TipoSer.Type_232, 3)
            Dim dati() As Byte = {AscW("M"c), AscW("o"c), AscW("b"c), AscW("i"c), AscW("l"c), AscW("e"c), 0, 0}
            ' Only 7 bytes are written, the name and one zero; 16 are read back and the text must
            ' stop at the zero.
            Assert.True(cf.ScriviIndyRAM(&H20000400, dati, 7))
            Dim letto As String = Nothing
            Assert.True(cf.LeggiIndyRAM(letto, &H20000400, 16))
            Assert.Equal("Mobile", letto)
            ' Dispose alone closes the port: this process holds it no more.
            cf.Dispose()
            ' /proc/<pid>/fd lists this process's open descriptors as links. grep -c counts those
            ' ending in the resolved path that GARVOTOR_COM9 names, which bash inherits from this
            ' process, so "0" means none is open.
            Dim fd As New ProcessStartInfo("bash", "-c ""ls -l /proc/" & Process.GetCurrentProcess().Id & "/fd | grep -c $(readlink -f $GARVOTOR_COM" & PORTA & ")$""")
            fd.UseShellExecute = False
            fd.RedirectStandardOutput = True
            Using p As Process = Process.Start(fd)
                Assert.Equal("0", p.StandardOutput.ReadToEnd().Trim())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ColdFire_FlashesAnSrecordWithVerifyAndReadsItBack()
        ' The firmware: 300 bytes at 400h holding its names, and 5 bytes in the next 16 KB sector.
        Dim cartella As String = TestDir.Nuova(), immagine As New Memoria(Path.Combine(cartella, "fw.s19"))
        For i As Integer = 0 To 299
            ' Bytes 400h to 52Bh get (7i + 1) mod 256, e.g. i = 1 gives 8; the three names then
            ' overwrite the start of this block.
            immagine(&H400 + i) = CByte((i * 7 + 1) And 255)
        Next
        Testo(immagine, &H400, "CFTEST01" & ChrW(0))
        Testo(immagine, &H410, "Mobile" & ChrW(0))
        Testo(immagine, &H420, "PLANT.WARD" & ChrW(0))
        For i As Integer = 0 To 4
            immagine(&H4100 + i) = CByte(&HA0 + i)
        Next
        immagine.Salva()
        Dim mappa As String = Path.Combine(cartella, "fw.map")
        ' Each line gives address in hex, size, section and name; FirmwareVer at 400h is where
        ' "CFTEST01" sits.
        File.WriteAllLines(mappa, {"00000400 00000010 .rodata FirmwareVer", "00000410 00000010 .bss TipoPeriferica", "00000420 00000014 .bss configurazione"})
        Dim sr As New Srecord
        Assert.True(sr.CaricaSrecFile(immagine.NomeFile))

        Using radio As New RadioDiProva(PORTA, Nothing, "coldfire", "7", mappa)
            Dim cf As Rs485_232_ColdFire = ColdFire(Rs485_232_ColdFire.TipoSer.Type_485, 7)
            ' As frmProgColdFire.ScaricaFirm does.
            Assert.True(cf.GestPerSoloBootProg(True))
            Assert.True(cf.GestPerResettaScheda())
            Assert.True(cf.FlashProgInviaBackDoor(&H55AA1234))
            Assert.True(cf.FlashProgEntraInProg())
            For indy As Integer = sr.IndyMin To sr.IndyMax Step 16384
                Assert.True(cf.FlashProgProtectSector(indy, False))
            Next
            Assert.True(cf.FlashProgSrecord(sr, 0, True))
            Assert.True(cf.GestPerResettaScheda())

            Dim m As Memoria = radio.Memoria()
            ' These are the first and last bytes of each block.
            For Each indy As Long In {&H400L, &H52BL, &H4100L, &H4104L}
                Assert.Equal(immagine(indy), m(indy))
            Next
            Dim nome(100) As Byte, n As Integer
            Assert.True(cf.RichiestaNomeFirm(nome, n))
            ' The name is the text at FirmwareVer; n is its length without the terminating zero.
            Assert.Equal("CFTEST01", Text.Encoding.ASCII.GetString(nome, 0, n))

            ' Read back into an image of the same blocks holding zeros, as FrmReadColdFire does.
            Dim vuota As New Memoria(Path.Combine(cartella, "vuota.s19"))
            ' 300 zeros at 400h and 5 at 4100h give letta the same blocks as the image, for
            ' LeggiFirmSrec to fill from the board.
            For Each indy As Long In {&H400L, &H4100L}
                For i As Integer = 0 To If(indy = &H400, 299, 4)
                    vuota(indy + i) = 0
                Next
            Next
            vuota.Salva()
            Dim letta As New Srecord
            Assert.True(letta.CaricaSrecFile(vuota.NomeFile))
            Assert.True(cf.LeggiFirmSrec(letta))
            Dim b As New UnsignedChar
            ' Besides the block ends, 4FFh and 500h straddle a 256-byte boundary inside the first
            ' block.
            For Each indy As Long In {&H400L, &H4FFL, &H500L, &H52BL, &H4100L, &H4104L}
                letta.LeggiByteSrec(indy, b)
                Assert.Equal(CLng(immagine(indy)), b.Value)
            Next
            cf.CloseCom()
        End Using
    End Sub

    <Fact>
    Public Sub ColdFire_ListsTheBoardsOnTheBusEvenWithAnUnreadReplyQueued()
        Using radio As New RadioDiProva(PORTA, Nothing, "coldfire", "5")
            Dim cf As Rs485_232_ColdFire = ColdFire(Rs485_232_ColdFire.TipoSer.Type_485, 5)
            ' A reply nobody reads (a single-shot request), then the search of FrmListaPerif; the
            ' blank board reports an empty firmware name.
            Assert.True(cf.invia_messaggio(&HFFFFFE, 5, &H300, Rs485_232_ColdFire.PrioritaInvio485.LowPriority, 1))
            ' The pause gives the reply time to arrive and sit unread before the search starts.
            Threading.Thread.Sleep(300)
            Dim lista() As String = Nothing
            ' Run on a task with a 30 s wait, so a search that never returns fails the test
            ' instead of hanging it.
            Dim ricerca As Task(Of Boolean) = Task.Run(Function() cf.RichiestaListaPerif(lista))
            Assert.True(ricerca.Wait(30000))
            Assert.True(ricerca.Result)
            Assert.Equal(New String() {"5"}, lista)
            cf.CloseCom()
        End Using
    End Sub

    <Fact>
    Public Sub NoRadio_ThePortDoesNotOpenOrNothingAnswers()
        ' The path is in a fresh folder that nothing creates, so both classes fail to open port 9.
        Environment.SetEnvironmentVariable("GARVOTOR_COM" & PORTA, Path.Combine(TestDir.Nuova(), "nessuna"))
        Assert.False(New Rs232_Ward().inicom(Rs232_Ward.TipoSer.Type_232, PORTA, 19200))
        Assert.False(New Rs485_232_ColdFire().inicom(Rs485_232_ColdFire.TipoSer.Type_232, PORTA, 115200))
        ' RadioDiProva's exports point port 9 at a working terminal again. With kind none the port
        ' opens, but neither the Ward message nor the ColdFire boot request gets an answer.
        Using radio As New RadioDiProva(PORTA, Nothing, "none")
            Dim ward As New Rs232_Ward
            Assert.True(ward.inicom(Rs232_Ward.TipoSer.Type_232, PORTA, 19200))
            Assert.False(ward.invia_messaggioOld(New Byte() {&H85, 0, 0, 0, &HA, &HF0, 2}, 7, 3, 500))
            ward.CloseCom()
            Dim cf As Rs485_232_ColdFire = ColdFire(Rs485_232_ColdFire.TipoSer.Type_485, 2)
            Assert.False(cf.GestPerSoloBootProg(True))
            cf.CloseCom()
        End Using
    End Sub
End Class
