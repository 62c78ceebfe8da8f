' Drives a device over a serial port through Rs232_Ward: it enters programming mode, writes flash
' regions taken from a MapSrec image, and reads flash back into one. The expected order is
' ApriSerProg, then EntraInProg retrying until the device answers, then ProgrammaFlash or
' LeggiWard, each of which ends by sending the &H80000000 command that FineProg also sends, and
' finally ChiudiSerProg or Dispose. Tx_Mess builds the command and data frames: two header bytes,
' a four-byte big-endian address, then the payload. The Interrompi flag is shared, but only
' EntraInProg's loop checks it.
Option Explicit On

Imports System.Windows.Forms
Imports GarvoTor.TalmeLin

Public Class ClsProgWard
    ''' <summary>
    ''' These values are the tipo_di_oper argument of Tx_Mess. Writes send a payload with header 5,
    ''' reads send header &amp;H85 with no payload, and Programmazione builds the same frame as
    ''' Scrittura; callers use it for payload-free commands.
    ''' </summary>
    Public Enum operazioneFlash As Integer
        Scrittura = 0
        Lettura = 1
        Programmazione = 2
    End Enum

    Public Event info(ByVal message As String, ByVal messagstato As String, ByVal num As Long)
    Public Event errore(ByVal TxtItaliano As String, ByVal TxtEnglish As String, ByVal Numero As Integer)

    ''' <summary>
    ''' Replaced with a new object on every ApriSerProg, so events and port state always belong to
    ''' the most recently opened port.
    ''' </summary>
    Private WithEvents CommFront As Rs232_Ward
    Private Interrompi As Boolean

    Public Sub Dispose()

        ChiudiSerProg()
        Finalize()
    End Sub

    Public Function ApriSerProg(ByVal numser As Long, ByVal Baud As Integer) As Boolean

        Try

            'apro il com
            Try
                ' On the first open CommFront is Nothing, and the resulting exception is
                ' swallowed; on later opens the previous port object is disposed before it is
                ' replaced.
                CommFront.Dispose()
            Catch ex As Exception

            End Try
            CommFront = New Rs232_Ward
            ApriSerProg = CommFront.inicom(Rs232_Ward.TipoSer.Type_232, numser, Baud)
        Catch
            ApriSerProg = False
        End Try
    End Function

    Public Sub ChiudiSerProg()

        Try
            ' Errors are ignored, so this can be called when the port was never opened. CloseCom
            ' stops the port's reader before it closes the port, so none is left running.
            CommFront.CloseCom()
            Try
                CommFront.Dispose()
            Catch ex As Exception

            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Keeps resending a seven-byte entry frame, with about 3 and 500 as the send arguments, until
    ''' one send succeeds, the DateDiff in seconds exceeds Timeoutsec, or InterrompiProcedura sets
    ''' Interrompi. It has no outer Try.
    ''' </summary>
    Public Function EntraInProg(ByVal Timeoutsec As Long) As Boolean

        Dim tmptimerprog As DateTime
        Dim ris As Boolean
        Dim buff(2048) As Byte

        ' The wait cursor is restored on each of the three return paths below.
        Cursor.Current = Cursors.WaitCursor
        Interrompi = False
        If CommFront.loc485.IsOpen = False Then
            Cursor.Current = Cursors.Default
            Return False
        End If
        ' Only the first seven bytes are sent; the frame starts with &H85, the same header byte
        ' Tx_Mess uses for Lettura.
        buff(0) = &H85
        buff(1) = 0 'non cambiando mai numero
        buff(2) = 0 'non esistono indirizzi per lo spontaneo
        buff(3) = 0
        buff(4) = 10
        buff(5) = &HF0
        buff(6) = 2

        tmptimerprog = Now
        While DateDiff("s", tmptimerprog, Now) <= Timeoutsec And Not Interrompi
            Try
                ' Exceptions from a single attempt are swallowed, so a failed send just leads to
                ' another try until the time runs out.
                If CommFront.invia_messaggioOld(buff, 7, 3, 500) Then
                    Cursor.Current = Cursors.Default
                    EntraInProg = True
                    Exit Function
                End If
            Catch ex As Exception
            End Try
            ' Letting queued messages run keeps the UI responsive and is what allows an
            ' InterrompiProcedura call to set Interrompi during the loop.
            Application.DoEvents()
        End While
        Cursor.Current = Cursors.Default
        Return False
    End Function

    ''' <summary>
    ''' Returns True whenever Tx_Mess does not throw, regardless of the value Tx_Mess returns.
    ''' </summary>
    Public Function FineProg() As Boolean

        Dim buff(0) As Byte

        Try
            Tx_Mess(&H80000000, buff, 0, 2)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' quali is a bit mask of regions: 1 selects 0–7FFF, 2 selects 10000–17FFF, 4 selects
    ''' 18000–1FFFF, and 8 selects 50000–50FFF. For each selected region it sends command
    ''' &amp;H6000000n, then 64-byte blocks, then &amp;H7000000n, and stops with False at the first
    ''' failed send. If an exception occurs it is logged and the unset return value gives False.
    ''' </summary>
    Public Function ProgrammaFlash(ByRef srecordFinale As MapSrec, ByVal quali As Long, ByVal ProgBar As ProgressBar) As Boolean

        Dim ris As Boolean
        Dim i As Long
        Dim j As Long
        Dim pos As Long
        Dim buff(1024) As Byte
        Dim Lkk As New UnsignedChar
        Dim totbyte As Long

        Try
            ris = False
            If CommFront.loc485.IsOpen = False Then
                Return False
            End If
            pos = 0
            totbyte = 0
            ' totbyte is the progress bar's maximum; for example quali = 9 gives &H8000 + &H1000 =
            ' &H9000, which is 36864 bytes.
            If (quali And 1) Then
                totbyte = totbyte + &H8000
            End If
            If (quali And 2) Then
                totbyte = totbyte + &H8000
            End If
            If (quali And 4) Then
                totbyte = totbyte + &H8000
            End If
            If (quali And 8) Then
                totbyte = totbyte + &H1000
            End If

            'programmo la flash:
            If (quali And 1) Then
                'comando per iniziare programmaz.
                ris = Tx_Mess(&H60000000, buff, 0, 2) 'codice cancellazione ROM
                If Not ris Then Return False
                For i = 0 To &H7FFF Step 64
                    Application.DoEvents()
                    ' The bar is positioned before pos advances, so it shows the bytes completed
                    ' before this block.
                    PosizionaProgressBar(ProgBar, 0, totbyte, pos)
                    pos = pos + 64
                    For j = 0 To &H40
                        ' With False the call reads the image byte at that address into Lkk;
                        ' Tx_Mess then sends only the first 64 bytes of buff.
                        srecordFinale.ScriviLeggiByteAddr(i + j, Lkk, False)
                        buff(j) = Lkk.Value
                    Next
                    ' i is the device address of the block, which Tx_Mess places big-endian in
                    ' frame bytes 2 to 5.
                    ris = Tx_Mess(i, buff, 64, 0)
                    If Not ris Then Return False
                Next
                'comando per terminare programmaz.
                ris = Tx_Mess(&H70000000, buff, 0, 2) 'codice termine cancellazione ROM
                If Not ris Then Return False
            End If

            If (quali And 2) Then
                'comando per iniziare programmaz.
                ris = Tx_Mess(&H60000001, buff, 0, 2) 'codice cancellazione ROM
                If Not ris Then Return False
                For i = &H10000 To &H17FFF Step 64
                    Application.DoEvents()
                    PosizionaProgressBar(ProgBar, 0, totbyte, pos)
                    pos = pos + 64
                    For j = 0 To &H40
                        srecordFinale.ScriviLeggiByteAddr(i + j, Lkk, False)
                        buff(j) = Lkk.Value
                    Next
                    ris = Tx_Mess(i, buff, 64, 0)
                    If Not ris Then Return False
                Next
                'comando per terminare programmaz.
                ris = Tx_Mess(&H70000001, buff, 0, 2) 'codice termine cancellazione ROM
                If Not ris Then Return False
            End If

            If (quali And 4) Then
                'comando per iniziare programmaz.
                ris = Tx_Mess(&H60000002, buff, 0, 2) 'codice cancellazione ROM
                If Not ris Then Return False
                For i = &H18000 To &H1FFFF Step 64
                    Application.DoEvents()
                    PosizionaProgressBar(ProgBar, 0, totbyte, pos)
                    pos = pos + 64
                    For j = 0 To &H40
                        srecordFinale.ScriviLeggiByteAddr(i + j, Lkk, False)
                        buff(j) = Lkk.Value
                    Next
                    ris = Tx_Mess(i, buff, 64, 0)
                    If Not ris Then Return False
                Next
                'comando per terminare programmaz.
                ris = Tx_Mess(&H70000002, buff, 0, 2) 'codice termine cancellazione ROM
                If Not ris Then Return False
            End If

            If (quali And 8) Then
                'comando per iniziare programmaz.
                ris = Tx_Mess(&H60000003, buff, 0, 2) 'codice cancellazione ROM
                If Not ris Then Return False
                For i = &H50000 To &H50FFF Step 64
                    Application.DoEvents()
                    PosizionaProgressBar(ProgBar, 0, totbyte, pos)
                    pos = pos + 64
                    For j = 0 To &H40
                        ' For this region the image is read &H20000 higher, so device address
                        ' &H50000 takes its data from image address &H70000.
                        srecordFinale.ScriviLeggiByteAddr(i + j + &H20000, Lkk, False)
                        buff(j) = Lkk.Value
                    Next
                    ris = Tx_Mess(i, buff, 64, 0)
                    If Not ris Then Return False
                Next
                'comando per terminare programmaz.
                ris = Tx_Mess(&H70000003, buff, 0, 2) 'codice termine cancellazione ROM
                If Not ris Then Return False
            End If

            ' The result of this final command is ignored; success was already settled by the
            ' region loops above.
            ris = Tx_Mess(&H80000000, buff, 0, 2)
            Return True
        Catch
            ControllaErrori("Function ProgrammaFlash of Class UCProgWard")
        End Try
    End Function

    ''' <summary>
    ''' Frame layout: byte 0 is 5 for write and program operations or &amp;H85 for read, byte 1 is
    ''' 0, and bytes 2–5 hold indy most significant first. For write and program the payload follows
    ''' from byte 6, giving a length of 6 + numbytes; a read ignores numbytes. Any exception is
    ''' logged and gives False.
    ''' </summary>
    Public Function Tx_Mess(ByVal indy As Long, ByVal buff() As Byte, ByVal numbytes As Integer, ByVal tipo_di_oper As Long) As Boolean

        Dim i As Integer
        Dim lunbuff As Integer
        Dim buffer(2048) As Byte

        Try
            If CommFront.loc485.IsOpen = False Then Return False
            lunbuff = 6
            ' For example, indy = &H10040 gives bytes 00 01 00 40: each divide-and-truncate shifts
            ' the wanted byte down, and And &HFF keeps it.
            buffer(2) = Fix(indy / &H1000000) And &HFF
            buffer(3) = Fix(indy / &H10000) And &HFF
            buffer(4) = Fix(indy / &H100) And &HFF
            buffer(5) = indy And &HFF
            Select Case tipo_di_oper
                Case operazioneFlash.Scrittura  'scrittura
                    buffer(0) = 5
                    buffer(1) = 0
                    For i = 0 To numbytes - 1
                        lunbuff = lunbuff + 1
                        buffer(6 + i) = buff(i)
                    Next i
                Case operazioneFlash.Lettura
                    buffer(0) = &H85
                    buffer(1) = 0
                Case operazioneFlash.Programmazione   'cancellazione
                    buffer(0) = 5
                    buffer(1) = 0
                    For i = 0 To numbytes - 1
                        lunbuff = lunbuff + 1
                        buffer(6 + i) = buff(i)
                    Next i
            End Select
            Tx_Mess = CommFront.invia_messaggioOld(buffer, lunbuff, 5, 1000)
        Catch
            ControllaErrori("Function Tx_Mess of Class UCProgWard")
            Tx_Mess = False
        End Try
    End Function

    ''' <summary>
    ''' Reads numbytes bytes at addr through LeggiIndyOLDWARD and turns each one into a character
    ''' with Chr, so the string length equals the byte count. Chr maps values 128–255 through the
    ''' system ANSI code page.
    ''' </summary>
    Public Function leggi_flash(ByVal addr As Long, ByRef numbytes As Byte, ByRef stringaritornata As String) As Boolean

        Dim i As Integer
        Dim buff(2048) As Byte

        stringaritornata = ""
        If CommFront.LeggiIndyOLDWARD(buff, numbytes, addr, 64) Then
            For i = 0 To numbytes - 1
                stringaritornata = stringaritornata & Chr(buff(i))
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Walks every block of the image in 32-byte steps, reading only addresses below &amp;H8000,
    ''' and writes each chunk into the image. A chunk fails after four unsuccessful read or store
    ''' attempts, which returns False at once; on success the end command is sent.
    ''' </summary>
    Public Function LeggiWard(ByRef srec As MapSrec) As Boolean

        Dim i As Long
        Dim j As Integer
        Dim k As Integer
        Dim liv As Long
        Dim ris As Boolean
        Dim stringa As String
        Dim lunghezza As Long
        Dim indirizzo As Long
        Dim buff(0) As Byte

        'devo fare un ciclo che legga tutto anche i vuoti.
        For i = 0 To srec.srec.BlockCount - 1
            indirizzo = srec.srec.BlockAddressStart(i)
            lunghezza = srec.srec.Blocklen(i)
            ' The upper bound is inclusive and Blocklen is the block's last offset, so a block at 0
            ' whose last offset is 40 hex reads at 0, 20 and 40.
            For liv = indirizzo To indirizzo + lunghezza Step 32
                ' Only the region that ProgrammaFlash writes for bit 1 is read back; blocks at
                ' higher addresses are skipped.
                If liv < &H8000 Then
                    RaiseEvent info("Reading ", Hex(liv), 14)
                    j = 0
                    For k = 0 To 5
                        ris = leggi_flash(liv, 32, stringa)
                        If ris Then
                            ' A failure to store the chunk in the image counts as a failed
                            ' attempt, just like a failed read.
                            ris = srec.srec.ScriviStringSrec(liv, stringa, Len(stringa))
                            If ris Then
                                Exit For
                            Else
                                j = j + 1
                            End If
                        Else
                            j = j + 1
                        End If
                        ' j reaches 4 after the fourth failure, so the fifth and sixth passes of
                        ' the k loop never run.
                        If j >= 4 Then
                            Return False
                        End If
                    Next
                End If
            Next
        Next
        Tx_Mess(&H80000000, buff, 0, 2)
        Return True
    End Function

    ''' <summary>
    ''' Only EntraInProg checks this flag, and it clears the flag each time it starts.
    ''' </summary>
    Public Sub InterrompiProcedura()
        Interrompi = True
    End Sub
End Class
