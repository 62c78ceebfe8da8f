Imports System.IO
Imports System.Threading

''' <summary>
''' Stand-in for the radio (a device) at the far end of the serial line, and for the Windows tool
''' BDM\BDM.exe that programs a Ward board through its BDM port.
''' As the radio it reads the frames that Rs232_Ward and Rs485_232_ColdFire send on its end of a
''' socat pseudo-terminal pair and answers them from its memory (a Memoria file): a read returns
''' what the memory holds, a write changes it.
'''   Radio.exe ward &lt;device&gt; &lt;memory file&gt;
'''   Radio.exe coldfire &lt;device&gt; &lt;memory file&gt; [&lt;node id&gt; [&lt;map file&gt;]]
''' Copied as BDM\BDM.exe it takes TEST.TMP (a binary image, byte n at address n) from its own
''' folder into the memory file that the environment variable GARVOTOR_BDM names.
''' stubs/radio.sh starts it.
''' </summary>
Module Radio
    Private Const DLE As Byte = &H10
    Private Const STX As Byte = 2
    Private Const ETX As Byte = 3
    Private Const ACK As Byte = 6
    Private Const NACK As Byte = &H15

    Private memoria As Memoria
    Private uscita As FileStream
    Private ultimoFrame As Date = Now
    Private salvataggio As Timer

    Function Main(ByVal args() As String) As Integer
        ' Started as DirCorrente & "BDM\BDM.exe", the path keeps its backslash here.
        Dim programma As String = Reflection.Assembly.GetEntryAssembly.Location.Replace("\"c, "/"c)
        If Path.GetFileNameWithoutExtension(programma).ToUpper = "BDM" Then Return Bdm(Path.GetDirectoryName(programma))
        memoria = New Memoria(args(2))
        If args.Length > 3 Then idRadio = CLng(args(3))
        If args.Length > 4 Then CaricaMappa(args(4))
        Dim ingresso As New FileStream(args(1), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        uscita = New FileStream(args(1), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        ' What a burst of frames changed is written to the memory file once the line is quiet.
        salvataggio = New Timer(AddressOf SalvaSeQuieta, Nothing, 200, 200)
        Dim corpo As New List(Of Byte), stato As Integer, buf(1023) As Byte
        Console.WriteLine("ready")
        Do
            Dim n As Integer = ingresso.Read(buf, 0, buf.Length)
            If n = 0 Then Return 0
            For i As Integer = 0 To n - 1
                Dim c As Byte = buf(i)
                ' DLE STX, the body with each DLE doubled, DLE ETX, then the XOR of the body.
                Select Case stato
                    Case 0
                        If c = DLE Then stato = 1
                    Case 1
                        If c = STX Then corpo.Clear()
                        stato = If(c = STX, 2, If(c = DLE, 1, 0))
                    Case 2
                        If c = DLE Then stato = 3 Else corpo.Add(c)
                    Case 3
                        If c = DLE Then corpo.Add(c)
                        If c = STX Then corpo.Clear()
                        stato = If(c = DLE OrElse c = STX, 2, If(c = ETX, 4, 0))
                    Case 4
                        stato = 0
                        Dim bcc As Byte = 0
                        For Each b As Byte In corpo
                            bcc = bcc Xor b
                        Next
                        SyncLock memoria
                            ultimoFrame = Now
                            memoria.RicaricaSeCambiata()
                            If args(0) = "ward" Then
                                If bcc = c Then Ward(corpo.ToArray) Else Invia(New Byte() {DLE, NACK})
                            ElseIf bcc = c Then
                                ColdFire(corpo.ToArray)
                            End If
                        End SyncLock
                End Select
            Next
        Loop
    End Function

    Private Sub SalvaSeQuieta(ByVal stato As Object)
        SyncLock memoria
            If Now.Subtract(ultimoFrame).TotalMilliseconds > 150 Then memoria.Salva()
        End SyncLock
    End Sub

    Private Sub Invia(ByVal dati() As Byte)
        uscita.Write(dati, 0, dati.Length)
        uscita.Flush()
    End Sub

    Private Sub InviaFrame(ByVal corpo As List(Of Byte))
        Dim f As New List(Of Byte) From {DLE, STX}
        Dim bcc As Byte = 0
        For Each b As Byte In corpo
            bcc = bcc Xor b
            f.Add(b)
            If b = DLE Then f.Add(DLE)
        Next
        f.AddRange(New Byte() {DLE, ETX, bcc})
        Invia(f.ToArray)
    End Sub

    Private Function Numero(ByVal b() As Byte, ByVal da As Integer, ByVal n As Integer) As Long
        Dim v As Long = 0
        For i As Integer = da To da + n - 1
            v = (v << 8) Or b(i)
        Next
        Return v
    End Function

#Region "Ward"
    ''' <summary>Flash areas of a Ward board, as ClsProgWard numbers them (start, length).</summary>
    Private ReadOnly areeWard(,) As Long = {{0, &H8000}, {&H10000, &H8000}, {&H18000, &H8000}, {&H50000, &H1000}}
    Private areaAperta As Integer = -1

    ''' <summary>
    ''' 85 00 a3 a2 a1 a0 n reads n bytes at a (the answer repeats the 6 bytes, then the data);
    ''' 05 00 60 00 00 0k erases area k and opens it for writing, 05 00 70 00 00 0k closes it,
    ''' 05 00 80 00 00 00 ends programming; 05 00 a3 a2 a1 a0 data writes into the open area.
    ''' Every frame is acknowledged with DLE ACK, or refused with DLE NACK.
    ''' </summary>
    Private Sub Ward(ByVal c() As Byte)
        If c.Length < 6 OrElse c(1) <> 0 Then
            Invia(New Byte() {DLE, NACK})
            Return
        End If
        Dim indy As Long = Numero(c, 2, 4), ok As Boolean = True
        If c(0) = &H85 AndAlso c.Length = 7 Then
            Invia(New Byte() {DLE, ACK})
            Dim r As New List(Of Byte)(c)
            r.RemoveAt(6)
            For i As Integer = 0 To c(6) - 1
                r.Add(memoria(indy + i))
            Next
            InviaFrame(r)
            Return
        ElseIf c(0) <> 5 Then
            ok = False
        ElseIf c.Length = 6 AndAlso indy >= &H60000000 AndAlso indy <= &H60000003 Then
            areaAperta = CInt(indy And 3)
            memoria.Cancella(areeWard(areaAperta, 0), areeWard(areaAperta, 1))
        ElseIf c.Length = 6 AndAlso indy = &H70000000 + areaAperta Then
            areaAperta = -1
            memoria.Salva()
        ElseIf c.Length = 6 AndAlso indy = &H80000000L Then
            areaAperta = -1
            memoria.Salva()
        ElseIf c.Length > 6 AndAlso areaAperta >= 0 AndAlso indy >= areeWard(areaAperta, 0) AndAlso indy + c.Length - 6 <= areeWard(areaAperta, 0) + areeWard(areaAperta, 1) Then
            For i As Integer = 6 To c.Length - 1
                memoria(indy + i - 6) = c(i)
            Next
        Else
            ok = False
        End If
        Invia(New Byte() {DLE, If(ok, ACK, NACK)})
    End Sub
#End Region

#Region "ColdFire"
    Private idRadio As Long = 2
    Private ReadOnly mappa As New Dictionary(Of String, Long())
    Private backDoor, inProgrammazione As Boolean
    ''' <summary>Flash sectors of 16 KB (address \ 4000h) unprotected since the last reset.</summary>
    Private ReadOnly sbloccati As New HashSet(Of Long)

    ''' <summary>Symbol addresses and lengths from a linker map ("addr len section name", or the old "_name 0xaddr").</summary>
    Private Sub CaricaMappa(ByVal nome As String)
        For Each riga As String In File.ReadAllLines(nome)
            Dim t() As String = riga.Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            Try
                If t.Length >= 4 Then
                    mappa(t(3)) = New Long() {Convert.ToInt64(t(0), 16), Convert.ToInt64(t(1), 16)}
                ElseIf t.Length = 2 Then
                    mappa(t(0).Substring(1)) = New Long() {Convert.ToInt64(t(1).Substring(2), 16), 0}
                End If
            Catch ex As FormatException
            End Try
        Next
    End Sub

    ''' <summary>The text the radio holds at a symbol of its firmware, up to a 00 or FF byte.</summary>
    Private Function Nome(ByVal simbolo As String) As List(Of Byte)
        Dim r As New List(Of Byte), voce() As Long = Nothing
        If mappa.TryGetValue(simbolo, voce) Then
            For a As Long = voce(0) To voce(0) + If(voce(1) > 0, Math.Min(voce(1), 64), 32) - 1
                If memoria(a) = 0 OrElse memoria(a) = &HFF Then Exit For
                r.Add(memoria(a))
            Next
        End If
        Return r
    End Function

    Private Function Intestazione(ByVal chiamato As Long, ByVal tipo As Integer) As List(Of Byte)
        Return New List(Of Byte) From {CByte(idRadio >> 16 And 255), CByte(idRadio >> 8 And 255), CByte(idRadio And 255),
            CByte(chiamato >> 16 And 255), CByte(chiamato >> 8 And 255), CByte(chiamato And 255), CByte(tipo >> 8), CByte(tipo And 255)}
    End Function

    ''' <summary>
    ''' Body: caller (3 bytes), called (3), type (2), data; on RS-232 the PC puts 06 00 before it.
    ''' A frame for this node is acknowledged (DLE ACK on RS-232, an ACK frame on RS-485) or
    ''' refused; a broadcast is not. An answer goes back as a 17h frame: the request type, then the data.
    ''' </summary>
    Private Sub ColdFire(ByVal c() As Byte)
        Dim rs232 As Boolean = c.Length >= 10 AndAlso c(0) = ACK AndAlso c(1) = 0
        Dim d As New List(Of Byte)(c)
        If rs232 Then d.RemoveRange(0, 2)
        If d.Count < 8 Then Return
        Dim pc As Long = Numero(d.ToArray, 0, 3), chiamato As Long = Numero(d.ToArray, 3, 3)
        Dim tipo As Integer = CInt(Numero(d.ToArray, 6, 2))
        d.RemoveRange(0, 8)
        If (chiamato <> idRadio AndAlso chiamato <> &HFFFFFF) OrElse tipo = ACK OrElse tipo = NACK Then Return
        Dim risposta As List(Of Byte) = Nothing, tipoRisposta As Integer = &H17
        Dim ok As Boolean = Esegui(tipo, d.ToArray, risposta, tipoRisposta)
        If chiamato <> &HFFFFFF Then
            If rs232 Then Invia(New Byte() {DLE, If(ok, ACK, NACK)}) Else InviaFrame(Intestazione(pc, If(ok, ACK, NACK)))
        End If
        If risposta IsNot Nothing Then
            Dim f As List(Of Byte) = Intestazione(pc, tipoRisposta)
            f.Add(CByte(tipo >> 8))
            f.Add(CByte(tipo And 255))
            f.AddRange(risposta)
            InviaFrame(f)
        End If
    End Sub

    Private Function Scrivibile(ByVal indy As Long, ByVal n As Long) As Boolean
        Return inProgrammazione AndAlso sbloccati.Contains(indy \ &H4000) AndAlso sbloccati.Contains((indy + n - 1) \ &H4000)
    End Function

    Private Function Esegui(ByVal tipo As Integer, ByVal d() As Byte, ByRef risposta As List(Of Byte), ByRef tipoRisposta As Integer) As Boolean
        Dim indy As Long = If(d.Length >= 4, Numero(d, 0, 4), 0)
        Dim n As Integer = If(d.Length >= 6, CInt(Numero(d, 4, 2)), 0)
        Select Case tipo
            Case &H300
                risposta = Nome("TipoPeriferica")
            Case &H301
                risposta = Nome("FirmwareVer")
            Case &H302
                risposta = Nome("configurazione")
            Case &H600, &H605, &H607
                ' Link check; a jump, or boot-only mode after the next reset, changes nothing the PC reads.
            Case &H603
                backDoor = False
                inProgrammazione = False
                sbloccati.Clear()
                memoria.Salva()
            Case &H608
                risposta = New List(Of Byte)(d)
                For a As Long = indy To indy + n - 1
                    risposta.Add(memoria(a))
                Next
            Case &H609, &H905
                If tipo = &H905 AndAlso Not Scrivibile(indy, n) Then Return False
                For i As Integer = 0 To n - 1
                    memoria(indy + i) = d(6 + i)
                Next
            Case &H900
                inProgrammazione = backDoor
                Return backDoor
            Case &H901
                inProgrammazione = False
                memoria.Salva()
            Case &H903
                If Not Scrivibile(indy, 1) Then Return False
                memoria.Cancella(indy And Not &H7FFL, &H800)
            Case &H904
                If Not Scrivibile(indy, n) Then Return False
                ' Programming flash only clears bits: a byte not erased first keeps its zeros.
                For i As Integer = 0 To n - 1
                    memoria(indy + i) = memoria(indy + i) And d(6 + i)
                Next
            Case &H906, &H907
                If Not inProgrammazione Then Return False
                ' A call covers the 16 KB from its address, as the callers step through the image.
                For Each settore As Long In {indy \ &H4000, (indy + &H3FFF) \ &H4000}
                    If tipo = &H907 Then sbloccati.Add(settore) Else sbloccati.Remove(settore)
                Next
            Case &H908
                backDoor = indy = &H55AA1234
                Return backDoor
            Case Else
                tipoRisposta = &H16
                risposta = New List(Of Byte)
        End Select
        Return True
    End Function
#End Region

    Private Function Bdm(ByVal cartella As String) As Integer
        Dim nome As String = Environment.GetEnvironmentVariable("GARVOTOR_BDM")
        If String.IsNullOrEmpty(nome) Then
            Console.Error.WriteLine("GARVOTOR_BDM names no radio memory file (start the radio with stubs/radio.sh)")
            Return 1
        End If
        Dim immagine() As Byte = File.ReadAllBytes(Path.Combine(cartella, "TEST.TMP"))
        Dim m As New Memoria(nome)
        For i As Integer = 0 To immagine.Length - 1
            m(i) = immagine(i)
        Next
        m.Salva()
        Return 0
    End Function
End Module
