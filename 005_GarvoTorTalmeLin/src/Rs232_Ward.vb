' Frames, sends and receives packets over a serial line through an Rs232 object, in RS-485 or
' RS-232 mode. Each packet is DLE STX, a payload in which every DLE byte is doubled, DLE ETX and
' an XOR checksum of the unstuffed payload. inicom opens the port and starts a reader thread that
' decodes incoming bytes with a state machine. Valid frames set the acknowledgement flag and, if
' long enough, are queued in collrisposte and answered with an ACK. Sending goes through
' invia_messaggioOld, which builds the frame, and InviaStringa, which writes it and waits for that
' flag; Leggirisposta then takes queued replies, as LeggiIndyOLDWARD does for a memory read.
Option Explicit On 

Imports System.Threading

Public Class Rs232_Ward

    ' --- Costanti nella gestione della seriale 485 --------
    Private Const DLE As Byte = 16
    ''' <summary>
    ''' Framing bytes: a frame opens with DLE STX and closes with DLE ETX plus a checksum byte; in
    ''' RS-232 mode a bare DLE ACK or DLE NACK pair is also recognised.
    ''' </summary>
    Private Const STX As Byte = 2
    Private Const ETX As Byte = 3
    Private Const ACK As Byte = 6
    Private Const NACK As Byte = 21


    ''' <summary>
    ''' States of the receive machine in AnalizzaCarsRicevuti: DLE_1 waits for a frame's first DLE,
    ''' STX for the STX after it, MESSAGGIO collects payload, DLE_2 decides what follows a DLE
    ''' inside the payload, and FINE_MESSAGGIO takes the checksum byte.
    ''' </summary>
    Private Const RICERCA_DLE_1 As Byte = 0
    Private Const RICERCA_DLE_2 As Byte = 3
    Private Const RICERCA_STX As Byte = 1
    Private Const RICERCA_MESSAGGIO As Byte = 2
    Private Const FINE_MESSAGGIO As Byte = 4

    ''' <summary>
    ''' Passed as the retry count by LeggiIndyOLDWARD, giving up to five writes per send attempt.
    ''' </summary>
    Private Const NUMRETRY As Integer = 5
    Private Const NUMCICLIRETTRY As Integer = 3
    Private Const preset_interval_timer As Integer = 50
    '----------------------------------------------------

    Public Event Status(ByVal msg As String)
    ''' <summary>
    ''' Raised on the reader thread in place of the normal handling when AbilitaEventMessageReceived
    ''' is True.
    ''' </summary>
    Public Event MessageReceived(ByVal msg() As Byte, ByVal lung As Integer)
    Public Event errore(ByVal err As String)
    Public Event RispostaGenerica(ByVal msg As String)

    Public WithEvents loc485 As New Rs232


    ''' <summary>
    ''' Created here but started only by inicom, which replaces it with a new Thread each time,
    ''' because a thread that has ended cannot be started again.
    ''' </summary>
    Private ThreadAnalizzaSeriale As New Thread(AddressOf AnalizzaCarsRicevuti)
    Public PacketLength As Integer
    Public OnlyNetMonitor As Boolean


    Public Allcommand As New Command485
    ''' <summary>
    ''' When True, every completed frame goes to MessageReceived without a checksum test, is not
    ''' queued and does not set AckReceived.
    ''' </summary>
    Public AbilitaEventMessageReceived As Boolean


    ''' <summary>
    ''' Caller and device addresses, defaulting to 1 and 2 in New.
    ''' </summary>
    Private id_PC As Long
    Private id_Periferica As Long
    Private Const MaxRisposte As Integer = 9
    ''' <summary>
    ''' Queue of reply payloads: filled by analizza_messaggio on the reader thread, consumed oldest
    ''' first by Leggirisposta, emptied by invia_messaggioOld before a send with retries.
    ''' </summary>
    Private collrisposte As New Collection
    ''' <summary>
    ''' Set by the reader thread for any frame with a valid checksum or, in RS-232 mode, a DLE ACK
    ''' pair; InviaStringa clears and polls it.
    ''' </summary>
    Private AckReceived As Boolean 'usato per invio comando
    ''' <summary>
    ''' Set only in RS-232 mode on DLE NACK; it makes InviaStringa stop waiting and move to the next
    ''' attempt.
    ''' </summary>
    Private NAckReceived As Boolean 'usato per invio comando
    Private messaggiRx As New Collection

    Enum TipoSer
        Type_485 = 0
        Type_232 = 1
    End Enum

    Enum PrioritaInvio485
        LowPriority = 0
        HighPriority = 1
    End Enum
    Private Structure messaggio
        Dim j() As Byte
        Dim Len As Integer
        Dim Retry As Integer
    End Structure


    Private Structure messrx
        Dim mess() As Byte
        Dim lenmess As Integer
    End Structure

    Private Structure risp
        Dim i() As Byte
        Dim lenrisp As Integer
    End Structure
    ''' <summary>
    ''' Chosen in inicom; decides whether ACK/NACK bytes are recognised on receive and whether
    ''' invia_acknack sends a bare DLE ACK or a full frame.
    ''' </summary>
    Private TipeConn232_485 As TipoSer

    ''' <summary>
    ''' Milliseconds InviaStringa sleeps in its wait loops: 0 (just yield) while traffic is recent,
    ''' 1 otherwise; the reader thread sets it back to 1 once its time stamp is old enough.
    ''' </summary>
    Private PrioritaThreadLetturaCars As Integer = 1
    Private TempoPrioritaThreadLetturaCars As DateTime = Now
    Private TerminaThread As Boolean = False
    ''' <summary>
    ''' Ticks of the last accepted frame of 7 or more bytes; InviaStringa holds off writing until
    ''' 200000 ticks (20 ms) after it.
    ''' </summary>
    Private TimerAttesaInvioMessaggio As Long

    ''' <summary>
    ''' Runs on the reader thread until TerminaThread is set. It reads the port and feeds each byte
    ''' to a state machine kept in Static locals, so a frame can span several reads. On a complete
    ''' frame it checks the checksum and hands the payload on. Example: 10 02 85 10 10 10 03 95
    ''' yields payload 85 10, whose XOR 95 matches the last byte.
    ''' </summary>
    Private Sub AnalizzaCarsRicevuti()
        ' stringa che contiene il messaggio ricevuto dalla seriale
        Static mess(2048) As Byte
        Static LencarRicev As Integer
        Static StatoRx As Byte
        Static CheckSumRicevuto As Byte
        Static trovato As Boolean

        Dim k, Lenmess As Integer
        Dim checksumcalc As Byte
        Dim carval As Byte
        Dim CheckSum As Byte

        Dim cars() As Byte

        'variabile controllo se funzione già avviata
        If trovato = True Then
            Exit Sub
        Else
            trovato = True
        End If
        While TerminaThread = False

            'ciclo in cui ho aspetto a leggere un carattere in arrivo
            Try
                ' Reads until InputStream comes back Nothing; an exception leaves this loop and is
                ' followed by a 1 ms pause.
                Do
                    cars = Nothing
                    'se Read_Byte permette lo stream è > 0
                    loc485.Read(1)
                    cars = loc485.InputStream

                    For k = 0 To cars.Length - 1

                        ' Marks recent traffic so InviaStringa's waits use Sleep(0).
                        PrioritaThreadLetturaCars = 0
                        TempoPrioritaThreadLetturaCars = Now
                        'carval è il valore del singolo carattere ricevuto
                        carval = cars(k)

                        Select Case StatoRx
                            'aspetto il doppio DLE in ingresso
                            Case RICERCA_DLE_1
                                If carval = DLE Then
                                    StatoRx = RICERCA_STX
                                End If

                            Case RICERCA_STX
                                ' DLE DLE keeps waiting here. In RS-232 mode DLE ACK and DLE NACK
                                ' set the flags; any other byte goes back to searching, as do ACK
                                ' and NACK once recorded.
                                If carval = STX Then
                                    StatoRx = RICERCA_MESSAGGIO
                                    CheckSumRicevuto = 0
                                    LencarRicev = 0
                                ElseIf carval = DLE Then
                                    StatoRx = RICERCA_STX
                                Else
                                    If TipeConn232_485 = TipoSer.Type_232 Then
                                        If carval = ACK Then
                                            AckReceived = True
                                        ElseIf carval = NACK Then
                                            NAckReceived = True
                                        Else
                                            StatoRx = RICERCA_DLE_1
                                        End If
                                    End If
                                    StatoRx = RICERCA_DLE_1

                                End If

                            Case RICERCA_MESSAGGIO
                                ' A DLE inside the payload is held until the next byte shows
                                ' whether it is a stuffed DLE, a restart or the end marker.
                                If carval = DLE Then

                                    StatoRx = RICERCA_DLE_2
                                Else
                                    'il carattere preso non è un doppio DLE, carval appartiene al messaggio
                                    If LencarRicev < mess.Length Then
                                        mess(LencarRicev) = carval
                                        LencarRicev += 1
                                    Else
                                        StatoRx = RICERCA_DLE_1
                                    End If
                                End If

                            Case RICERCA_DLE_2
                                ' DLE DLE stores one DLE; DLE STX restarts the frame, discarding
                                ' what was collected; DLE ETX means the next byte is the checksum;
                                ' anything else drops the frame.
                                If carval = DLE Then
                                    If LencarRicev < mess.Length Then
                                        mess(LencarRicev) = carval
                                        LencarRicev += 1
                                        'sono arrivati i doppi DLE
                                        StatoRx = RICERCA_MESSAGGIO
                                    Else
                                        StatoRx = RICERCA_DLE_1
                                    End If
                                ElseIf carval = STX Then
                                    CheckSumRicevuto = 0
                                    LencarRicev = 0
                                    StatoRx = RICERCA_MESSAGGIO
                                ElseIf carval = ETX Then
                                    StatoRx = FINE_MESSAGGIO
                                Else
                                    StatoRx = RICERCA_DLE_1
                                End If

                            Case FINE_MESSAGGIO
                                StatoRx = RICERCA_DLE_1
                                ' The byte after DLE ETX is the transmitted checksum; the state is
                                ' reset first so the next byte starts a new search.
                                CheckSum = carval
                                'fine ricerca messaggio
                                'analisi del messaggio
                                'LencarRicev contiene il messaggio

                                CheckSumRicevuto = Exor(mess, LencarRicev, False)

                                ' The event gets the static buffer itself with its valid length.
                                ' The handler runs on this thread, so the buffer is not refilled
                                ' until it returns, but the next frame reuses it.
                                If AbilitaEventMessageReceived = True Then
                                    RaiseEvent MessageReceived(mess, LencarRicev)
                                ElseIf CheckSumRicevuto = CheckSum Then
                                    'checksum OK
                                    'ho ricevuto correttamente il messaggio

                                    AckReceived = True

                                    ' Frames under 7 bytes count only as acknowledgement; longer
                                    ' ones are queued as replies and ACKed, and their arrival time
                                    ' delays the next send.
                                    If LencarRicev >= 7 Then
                                        TimerAttesaInvioMessaggio = Now.Ticks
                                        analizza_messaggio(mess, LencarRicev)
                                    End If
                                End If

                            Case Else
                                StatoRx = RICERCA_DLE_1

                        End Select

                    Next
                Loop Until IsNothing(cars)
                ' Yields the rest of the time slice before TerminaThread is checked again.
                Thread.Sleep(0)
            Catch ex As Exception

                Thread.Sleep(1)
            End Try

            trovato = False
            If PrioritaThreadLetturaCars = 0 Then
                ' Seconds is the whole-seconds part of the elapsed span, so 3.4 s gives 3 and
                ' restores the 1 ms sleep.
                If Now.Subtract(TempoPrioritaThreadLetturaCars).Seconds > 2 Then
                    PrioritaThreadLetturaCars = 1
                End If
            End If
            'riprendo la ricerca di una nuova stringa
        End While
    End Sub

    ''' <summary>
    ''' Defaults are PC address 1, device 2 and RS-485 mode; the port stays closed until inicom.
    ''' </summary>
    Public Sub New()
        id_PC = 1
        id_Periferica = 2
        TipeConn232_485 = TipoSer.Type_485
        PacketLength = 256
        OnlyNetMonitor = False
    End Sub

    Public Sub Dispose()
        CloseCom()
        Finalize()
    End Sub


    ' *******************************************************
    ' Funzione di apertura della Seriale
    ' Parametri
    '  [1] tipoconn --> tipologia della connessione 232/485
    '  [2] port     --> numero della porta seriale
    '  [3] Baud     --> Velocità della seriale
    '********************************************************

    Public Function inicom(ByVal tipoconn As TipoSer, ByVal port As Integer, ByVal Baud As Integer) As Boolean
        Try
            ' Closes any open port and stops the old reader first, ignoring errors, so the old
            ' thread has exited before a new one starts.
            CloseCom()
        Catch ex As Exception

        End Try
        Try
            TerminaThread = True
            If ThreadAnalizzaSeriale.IsAlive Then
                ThreadAnalizzaSeriale.Join()
            End If

        Catch ex As Exception

        End Try
        Try

            TipeConn232_485 = tipoconn


            loc485.Timeout = 1
            loc485.WorkingMode = Rs232.Mode.NonOverlapped

            'num bit
            'parità
            'stop bit
            'buffer input
            Try
                ' 8 data bits, no parity, 1 stop bit and 4096 as input buffer; an Open failure is
                ' swallowed and shows up as IsOpen False in the return value.
                loc485.Open(port, Baud, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
            Catch ex As Exception

            End Try


            If loc485.IsOpen Then
                TerminaThread = False
                ThreadAnalizzaSeriale = New Thread(AddressOf AnalizzaCarsRicevuti)
                ' The reader thread runs at Highest priority.
                ThreadAnalizzaSeriale.Priority = ThreadPriority.Highest
                ThreadAnalizzaSeriale.Start()
            Else
                Try
                    ' If the port did not open, any reader still alive is stopped and
                    ' TerminaThread is cleared again.
                    TerminaThread = True
                    If ThreadAnalizzaSeriale.IsAlive Then
                        ThreadAnalizzaSeriale.Join()
                    End If
                    TerminaThread = False
                Catch ex As Exception

                End Try
            End If
            Return loc485.IsOpen
        Catch ex As Exception
            ' Rethrows with the same message, keeping the original as inner exception.
            Throw New Exception(ex.Message, ex)
        End Try
    End Function

    ' *******************************************************
    ' Funzione di chiusura della Seriale
    '********************************************************
    Public Sub CloseCom()

        ' Restores the 1 ms sleep for InviaStringa, then stops the reader before closing, so it no
        ' longer reads the port when Close runs.
        PrioritaThreadLetturaCars = 1
        TerminaThread = True
        Try
            If ThreadAnalizzaSeriale.IsAlive Then
                ThreadAnalizzaSeriale.Join()
            End If
        Catch ex As Exception

        End Try
        Try
            loc485.Close()
        Catch ex As Exception

        End Try

    End Sub

    'indirizzi di identificazione del chiamtane e del chiamato di un messaggio
    Public Property identif_PC() As Long
        Get
            Return id_PC
        End Get
        Set(ByVal Value As Long)
            id_PC = Value
        End Set
    End Property
    Public Property identif_Periferica() As Long
        Get
            Return id_Periferica
        End Get
        Set(ByVal Value As Long)
            id_Periferica = Value
        End Set
    End Property

    'calcola il checksum del messaggio in ingresso
    '[] s: stringa in ingresso
    '[] numbyte: numero di dati compresi nella stringa (la stringa ha un lunghezza diversa da numbyte pari
    '   all'aggiunta di altri caratteri di controllo e a seconda della stringa s anche per via del doppio DLE
    Private Function Exor(ByVal s() As Byte, ByVal numbyte As Integer, ByVal StringaConDoppiDLE As Boolean) As Byte
        ' XOR of the first numbyte bytes. With StringaConDoppiDLE True the byte after each DLE is
        ' skipped, so a stuffed buffer gives the checksum of the unstuffed payload: 85 10 10 gives
        ' 95, as does 85 10 with False.
        Dim car As Integer
        Dim chksum As Byte
        Try
            chksum = 0

            For i As Integer = 0 To numbyte - 1
                car = s(i)
                chksum = chksum Xor car

                ' Changing the For variable skips the doubled DLE; the For test still ends the
                ' loop at numbyte - 1.
                If (car = DLE And StringaConDoppiDLE) Then
                    i += 1
                End If
            Next
            Exor = chksum
        Catch
            MsgBox("Errore")
        End Try
    End Function

    'fa uno stuff del messaggio num_car che contiene carattere DLE sostituendo
    'al carattere DLE della stringa, due carattere DLE
    '[]:s: stringa da trattare
    '[]:numcar: lunghezza della stringa s
    Private Sub Raddoppia_DLE(ByRef s() As Byte, ByRef numcar As Integer)
        ' Doubles every DLE in the first numcar bytes, writes the result back into s and updates
        ' numcar; s must already be long enough. Example: 85 10 (2) becomes 85 10 10 (3). strTemp
        ' is sized for the case where every byte is DLE.
        Dim carValore As Byte
        Dim strTemp(numcar * 2) As Byte
        Dim numchar As Integer

        numchar = 0
        For k As Integer = 1 To numcar
            carValore = s(k - 1)
            strTemp(numchar) = carValore
            numchar += 1
            'verifico se il valore del carattere è DLE
            If carValore = DLE Then
                strTemp(numchar) = carValore
                numchar += 1
            End If
        Next k
        For k As Integer = 0 To numchar - 1
            s(k) = strTemp(k)
        Next k
        numcar = numchar
    End Sub

    'invio del carattere ACK/NACK
    '[] chiamante: indirizzo identificativo del chiamante
    '[] chiamato: indirizzo identificativo del chiamato
    '[] tipo_mess: tipo di messaggio,ACK=6, NACK=21

    Public Function invia_acknack(ByVal chiamante As Long, ByVal Chiamato As Long, ByVal tipo_mess As Integer) As Boolean

        ' In RS-232 mode the acknowledgement is the bare pair DLE ACK. In RS-485 mode it is an
        ' 8-byte payload of caller (3 bytes), called (3 bytes) and type (2 bytes), all big-endian,
        ' framed like any message. Example: (0, 0, ACK) gives 10 02 00 00 00 00 00 00 00 06 10 03
        ' 06, 13 bytes.
        Dim numcar As Integer

        Dim LenStrInvio As Integer
        Dim checksum As Byte
        Dim s(2048), strInvio() As Byte

        'preparazione della stringa del messaggio
        If TipeConn232_485 = TipoSer.Type_232 Then
            s(0) = DLE
            s(1) = ACK
            numcar = 2
        Else
            ' Only the low 24 bits of each address are sent; higher bits are masked off.
            s(0) = CByte(chiamante >> 16 And 255)
            s(1) = CByte(chiamante >> 8 And 255)
            s(2) = CByte(chiamante And 255)
            s(3) = CByte(Chiamato >> 16 And 255)
            s(4) = CByte(Chiamato >> 8 And 255)
            s(5) = CByte(Chiamato And 255)
            s(6) = CByte(tipo_mess >> 8 And 255)
            s(7) = CByte(tipo_mess And 255)
            numcar = 8

            'Tale istruzione aggiunge carattere di DLE ai caratteri che hanno valore DLE
            Raddoppia_DLE(s, numcar)
            ' calcola checksum
            checksum = Exor(s, numcar, True)

            'mette header e footer
            s = inseriscielemento(s, numcar, 0, DLE)    'DLE
            ' Each inseriscielemento call returns a new array one element longer and bumps numcar,
            ' so DLE at 0 and then STX at 1 form the header.
            s = inseriscielemento(s, numcar, 1, STX)    'STX
            s(numcar) = DLE
            numcar += 1
            s(numcar) = ETX
            numcar += 1
            s(numcar) = checksum
            numcar += 1
        End If

        ' Marks traffic before and after the write so senders keep yielding with Sleep(0).
        TempoPrioritaThreadLetturaCars = Now
        PrioritaThreadLetturaCars = 0

        ' Only the numcar framed bytes are written, not the whole work buffer.
        ReDim strInvio(numcar - 1)
        Array.Copy(s, strInvio, numcar)
        Try
            loc485.Write(strInvio)

        Catch ex As Exception
            Return False
        End Try
        TempoPrioritaThreadLetturaCars = Now
        PrioritaThreadLetturaCars = 0
        Return True

    End Function

    'legge la risposta alla query
    '[] StrRet: stringa contenente la risposta
    '[] numbytes stringa contenente il numebro di byte della risposta
    Private Function Leggirisposta(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        ' Polls collrisposte every 1 ms for up to 1.5 s (15000000 ticks) and takes the oldest
        ' entry. Entries from analizza_messaggio carry one spare trailing element, so
        ' GetUpperBound(0) equals the data count: an 8-byte reply stored in 9 elements returns
        ' numbytes 8.
        Dim CurrentTime As Long
        Dim retMess() As Byte

        CurrentTime = Now.Ticks
        While Now.Ticks < CurrentTime + 15000000
            Thread.Sleep(1)
            If collrisposte.Count <> 0 Then
                retMess = CType(collrisposte(1), Byte())
                Array.Copy(collrisposte(1), StrRet, retMess.GetUpperBound(0))
                numbytes = retMess.GetUpperBound(0)
                collrisposte.Remove(1)
                Return (True)
            End If
        End While
        Return (False)

    End Function

    'invio dei comandi con connessione 232
    'in ingresso la stringa da inviare e information numérica sulle retry
    Public Function InviaStringa(ByVal st2() As Byte, ByVal numbyte As Integer, ByVal Retry As Integer, ByVal timoutretryms As Integer) As Boolean

        'mette variabile statica
        Static SendMLOCK As Boolean
        ' Writes the first numbyte bytes of st2. With Retry 1 it writes once and returns True
        ' without waiting. Otherwise each attempt waits up to timoutretryms for AckReceived, so
        ' Retry 5 and 500 ms give at most five writes over about 2.5 s before False. A failed
        ' write returns False at once.
        Dim messaggio(numbyte - 1) As Byte
        Dim start As Long
        Dim cnt As Integer
        Dim Ritorno As Boolean
        Dim RitornoSend As Boolean


        ' Static flag for calls on this instance: a caller waits while another send holds it, and
        ' every return path clears it.
        While SendMLOCK
            Thread.Sleep(PrioritaThreadLetturaCars)
        End While

        SendMLOCK = True

        ' Leaves at least 20 ms after the last accepted reply frame before writing.
        While Now.Ticks < (TimerAttesaInvioMessaggio + 200000)
            Thread.Sleep(PrioritaThreadLetturaCars)
        End While


        ' Cleared once before the attempts, so a valid frame arriving during any later wait ends
        ' the send as successful.
        AckReceived = False
        'INVIO
        For cnt = 0 To Retry - 1

            If Retry <> 1 Then
                ' NACK is cleared per attempt so a NACK to an earlier write does not cut short the
                ' current wait.
                NAckReceived = False
            End If

            If (cnt <> 0) Then RaiseEvent Status("Retry num " + cnt.ToString)

            PrioritaThreadLetturaCars = 0
            TempoPrioritaThreadLetturaCars = Now

            'se la retry è una invio solamente il comando
            If Retry = 1 Then
                Array.Copy(st2, messaggio, numbyte)
                Try
                    loc485.Write(messaggio)
                Catch ex As Exception
                    PrioritaThreadLetturaCars = 1
                    SendMLOCK = False
                    RitornoSend = False

                    GoTo Exit_invio_messaggio
                End Try

                TempoPrioritaThreadLetturaCars = Now
                PrioritaThreadLetturaCars = 0
                SendMLOCK = False
                Return True
            End If
            Array.Copy(st2, messaggio, numbyte)
            Try
                loc485.Write(messaggio)
            Catch ex As Exception
                PrioritaThreadLetturaCars = 1
                SendMLOCK = False
                RitornoSend = False
                GoTo Exit_invio_messaggio
            End Try
            TempoPrioritaThreadLetturaCars = Now
            PrioritaThreadLetturaCars = 0

            start = Now.Ticks

            ' timoutretryms converted to ticks (10000 per ms); a NACK ends this wait early and the
            ' next attempt starts.
            While Now.Ticks < (start + timoutretryms * 10000)
                If AckReceived Then
                    SendMLOCK = False
                    Return True
                End If

                If NAckReceived Then
                    Exit While
                End If

                Thread.Sleep(1)
            End While

        Next
        SendMLOCK = False
        Return False

Exit_invio_messaggio:
        Return RitornoSend
    End Function



    ''' <summary>
    ''' Returns a copy of s one element longer, with valore placed before position indice; it shifts
    ''' the first numbytes bytes and increments numbytes, and bytes past numbytes stay zero. indice
    ''' must be below numbytes or valore is not placed, though numbytes still grows. Example: 85 10
    ''' (2) with DLE at 0 gives 10 85 10 (3).
    ''' </summary>
    Private Function inseriscielemento(ByVal s() As Byte, ByRef numbytes As Integer, ByVal indice As Integer, ByVal valore As Byte) As Byte()
        Dim k, k2 As Integer
        Dim risultato() As Byte
        ReDim risultato(s.Length)

        k2 = 0
        For k = 0 To numbytes - 1
            If k = indice Then
                risultato(k2) = valore
                k2 += 1
            End If
            risultato(k2) = s(k)
            k2 += 1
        Next
        numbytes += 1
        Return risultato
    End Function

    ''' <summary>
    ''' Joins three bytes big-endian into a 24-bit address: 01 02 03 gives &amp;H010203 (66051), the
    ''' reverse of the split in invia_acknack.
    ''' </summary>
    Private Function ConvertiStrInAddr(ByVal s0 As Byte, ByVal s1 As Byte, ByVal s2 As Byte) As Long
        Dim addr As Long
        addr = s0
        addr = addr << 8
        addr += s1
        addr = addr << 8
        addr += s2
        ConvertiStrInAddr = addr
    End Function

    ''' <summary>
    ''' Prefixes debug output with a time stamp and W[ or R[ only when the direction changes between
    ''' write and read, so a run of characters in one direction shares one header.
    ''' </summary>
    Private Sub leggiscrivicardebug(ByVal car As String, ByVal scritt As Boolean)
        Static StatoScritturaCar As Boolean
        Dim tempo As DateTime
        If scritt Then
            If StatoScritturaCar = False Then
                StatoScritturaCar = True

                tempo = Now
                printdebug(Chr(13) & Chr(10) & tempo.Hour & ":" & tempo.Minute & "." & tempo.Second & "," & tempo.Millisecond & " W[")
            End If
        Else
            If StatoScritturaCar = True Then
                StatoScritturaCar = False

                tempo = Now
                printdebug(Chr(13) & Chr(10) & tempo.Hour & ":" & tempo.Minute & "." & tempo.Second & "," & tempo.Millisecond & " R[")
            End If
        End If
        printdebug(car)
    End Sub
    Private Sub printdebug(ByVal mess As String)

    End Sub


    'lettura indirizzi bdc per il loader dell'IS
    '[]StrRet: Conterrà la stringa degli indirizzi richiamati
    '[]numbytes; Conterrà la lunghezza della stringa StrRet
    '[]addr: indirizzo iniziale di partenza
    '[]size: lunghezza in Byte che si deve leggere a partire dall'inizio
    'Ritorno
    'True operazione eseguita
    'False: Operazione fallita
    Public Function LeggiIndyOLDWARD(ByRef StrRet() As Byte, ByRef numbytes As Integer, ByVal addr As Long, ByVal size As Integer) As Boolean


        ' The request is 85 00, the 4-byte big-endian address and the low byte of size, so size
        ' 300 is sent as 44. There are up to three sends. After an acknowledged one, queued
        ' replies are read until one starts with the same 4-byte address, and its remaining bytes
        ' are returned. If no match arrives within Leggirisposta's 1.5 s, it returns False without
        ' another send.
        Dim appaddr, appnumbytes As Integer

        Dim messaggio(10) As Byte
        Dim risp As Boolean
        Dim cnt As Long
        Dim tempaddr As Long
        Dim rispmess(2048) As Byte
        messaggio(0) = &H85
        messaggio(1) = 0

        messaggio(2) = CByte(addr >> 24 And 255)
        messaggio(3) = CByte(addr >> 16 And 255)
        messaggio(4) = CByte(addr >> 8 And 255)
        messaggio(5) = CByte(addr And 255)

        messaggio(6) = CByte(size And 255)

        For cnt = 1 To 3
            If invia_messaggioOld(messaggio, 7, NUMRETRY, 1000) Then

                Do
                    risp = Leggirisposta(rispmess, appnumbytes)
                    If risp Then
                        'mette appaddr nella stringa
                        tempaddr = rispmess(0)
                        tempaddr = tempaddr << 8
                        tempaddr += rispmess(1)
                        tempaddr = tempaddr << 8
                        tempaddr += rispmess(2)
                        tempaddr = tempaddr << 8
                        tempaddr += rispmess(3)

                        'ho trovato la risposta con l'indirizzo richiesto
                        If addr = tempaddr Then
                            ' Example: reply 00 01 23 40 AA BB for addr &H12340 returns AA BB with
                            ' numbytes 2.
                            Array.Copy(rispmess, 4, StrRet, 0, appnumbytes - 4)
                            numbytes = appnumbytes - 4
                            Return True
                        End If
                    Else
                        'ho cercato per un tempo pari al timeout del messaggio e non l'ho trovato
                        Return False
                    End If
                Loop While risp 'cicla fino a quando non timeout
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Frames mess and passes it to InviaStringa with a fixed 500 ms wait per attempt. It doubles
    ''' each DLE, takes the checksum over the stuffed bytes with doubled DLEs skipped, then puts DLE
    ''' STX in front and DLE ETX plus checksum behind. Example: 85 10 goes out as 10 02 85 10 10 10
    ''' 03 95.
    ''' </summary>
    Public Function invia_messaggioOld(ByVal mess() As Byte, ByVal Numbytemess As Integer, ByVal Retry As Integer, ByVal timeoutretryms As Integer) As Boolean
        Dim k, appK As Integer
        Dim numbytes As Integer
        
        Dim checksum As Byte
        Dim risp As Boolean
        Dim messinvia(2048) As Byte

        'prepara il messaggio
        numbytes = 0
        If TipeConn232_485 <> TipoSer.Type_485 Then
            If TipeConn232_485 = TipoSer.Type_232 Then
            End If
        End If

        Array.Copy(mess, 0, messinvia, appK + numbytes, Numbytemess)
        numbytes += Numbytemess

        Raddoppia_DLE(messinvia, numbytes)
        checksum = Exor(messinvia, numbytes, True)
        'mette header e footer
        messinvia = inseriscielemento(messinvia, numbytes, 0, DLE)    'DLE
        messinvia = inseriscielemento(messinvia, numbytes, 1, STX)    'STX
        messinvia(numbytes) = DLE
        numbytes += 1
        messinvia(numbytes) = ETX
        numbytes = numbytes + 1
        messinvia(numbytes) = checksum
        numbytes = numbytes + 1

        ' With retries, replies queued before this send are dropped so they are not read as its
        ' answer.
        If Retry <> 1 Then
            'cancella eventuali vecchie risposte
            While collrisposte.Count <> 0
                collrisposte.Remove(1)
            End While
        End If

        'mette messaggio invia in attsel
        'e prova ad aspettare se c'è l'ack
        Return InviaStringa(messinvia, numbytes, Retry, 500)

    End Function

    ''' <summary>
    ''' Runs on the reader thread for each valid frame of 7 or more bytes. It drops the first two
    ''' payload bytes and queues the rest in numbytes - 1 elements, of which numbytes - 2 are
    ''' filled. Then it answers with ACK to address 0.
    ''' </summary>
    Private Sub analizza_messaggio(ByVal mes() As Byte, ByVal numbytes As Integer)
        Dim strAss1(100) As Byte
        ReDim strAss1(numbytes - 2)
        Array.Copy(mes, 2, strAss1, 0, numbytes - 2)
        collrisposte.Add(strAss1)
        invia_acknack(0, 0, ACK)
    End Sub

End Class
