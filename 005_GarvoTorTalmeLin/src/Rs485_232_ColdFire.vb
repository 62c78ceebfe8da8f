Option Explicit On 

Imports GarvoTor.GarvoTor
Imports System.Threading


Public Class Rs485_232_ColdFire
    Delegate Sub StatusEventHandler(ByVal msg As String)
    ''' <summary>
    ''' Raised with progress text during RAM and flash transfers, on send retries, and for the
    ''' not-implemented and debug messages handled in analizza_messaggio.
    ''' </summary>
    Public Event Status As StatusEventHandler

    Delegate Sub erroreEventHandler(ByVal err As String)
    Public Event errore As erroreEventHandler

    Delegate Sub RispostaGenericaEventHandler(ByVal msg() As Byte, ByVal lung As Integer)
    Public Event RispostaGenerica As RispostaGenericaEventHandler

    Delegate Sub MessageReceivedEventHandler(ByVal msg() As Byte, ByVal lung As Integer)
    ''' <summary>
    ''' Raised from the timer callback AnalizzaMessageReceived with the bytes and length stored in
    ''' collmsgevent, which only receives frames while AbilitaEventMessageReceived is True.
    ''' </summary>
    Public Event MessageReceived As MessageReceivedEventHandler

#Region "Enumeratori"
    ''' <summary>
    ''' Selects the framing variant. In Type_232 mode outgoing frames carry two extra leading
    ''' payload bytes (ACK and 0), the parser accepts bare ACK/NACK bytes that follow a DLE outside
    ''' a frame, and acknowledgements are sent as just DLE ACK.
    ''' </summary>
    Public Enum TipoSer
        Type_485 = 0
        Type_232 = 1
    End Enum

    Public Enum PrioritaInvio485
        LowPriority = 0
        HighPriority = 1
    End Enum

    ''' <summary>
    ''' Base values of the message-type ranges; the values of the public enums below fall in ranges
    ''' starting at these bases, for example flash commands from &amp;H900 and spontaneous messages
    ''' from &amp;H2000.
    ''' </summary>
    Private Enum indy_base
        INDY_START_RISPOSTE = &H0
        INDY_START_RICHIESTE = &H300
        INDY_START_MES_GEST_PER = &H600
        INDY_START_MES_FLASH = &H900
        INDY_START_MES_OP = &H1200
        INDY_START_MES_SPONT = &H2000
    End Enum

    'Risposte Genriche
    Public Enum enum_risposte
        ''' <summary>
        ''' These codes are compared against the received message type: ACK and NACK in
        ''' AnalizzaCarsRicevuti, and &amp;H16, &amp;H17 and &amp;H19 in analizza_messaggio, where
        ''' &amp;H17 is the response that carries requested data.
        ''' </summary>
        ACK = &H6
        NACK = &H15
        MESSAGGIO_NON_IMPLEMENTATO = &H16
        RISPOSTA_A_LETTURA_GENERICA = &H17
        PERIFERICA_BLOCCATA = &H18
        Debug = &H19
    End Enum

    ''' <summary>
    ''' Each Richiesta method sends one of these types with no payload and then waits for an
    ''' &amp;H17 response whose first two data bytes echo the same type.
    ''' </summary>
    Public Enum enum_richieste
        Nomeperif = &H300 '768
        NomeFirmware = &H301    '769
        NomeConfig = &H302  '770
        StatoUsciteDigitali = &H303 '771
        StatoIngressiDigitali = &H304   '772
        StatoUsciteAnalogiche = &H305   '773
        StatoIngressiAnalogici = &H306  '774
        StatoAllarmiDigitali = &H307    '775
        StatoAllarmiAnalogici = &H308   '776
    End Enum

    'primi messaggi dopo theHelp
    Public Enum enum_gest_perif
        ''' <summary>
        ''' LeggiIndyRAM and ScriviIndyRAM send these as decimal literals: 1544 is &amp;H608
        ''' (LeggiIndy) and 1545 is &amp;H609 (ScriviIndy).
        ''' </summary>
        ControlloCollegamento = &H600
        BloccaPerif = &H601
        SbloccaPerif = &H602
        ResettaScheda = &H603
        DisabilInterrupt = &H604
        SaltaALocazione = &H605
        LivelloDebug = &H606
        SoloBootProg = &H607
        LeggiIndy = &H608
        ScriviIndy = &H609
        IdentificaScheda = &H60A
    End Enum

    'Messaggi operativi
    Public Enum enum_mess_op
        ''' <summary>
        ''' Sent by the MessOp methods with a retry count of 3; the gap between
        ''' MODIFICA_MATRICE_CONNESSIONI and INVIO_ANALOGICO_PROG is part of the numbering.
        ''' </summary>
        GENERA_EVENTO = &H1200
        ESEGUI_AZIONI = &H1201
        MODIFICA_USCITE_DIGITALI = &H1202
        MODIFICA_USCITE_ANALOGICHE = &H1203
        MODIFICA_MATRICE_CONNESSIONI = &H1204

        INVIO_ANALOGICO_PROG = &H1253
        INVIO_DIGITALE_PROG = &H1254
        INVIO_MESSAGGIO_DIG = &H1255
        CAMBIO_SUBTONO = &H1256
        MONITOR_ON = &H1257
        MONITOR_OFF = &H1258


    End Enum

    ''' <summary>
    ''' The Flash methods send these with 3 attempts each; address arguments travel as 4 big-endian
    ''' bytes.
    ''' </summary>
    Public Enum enum_mess_Flash
        ENTRA_IN_PROGRAMMA_FLASH = &H900
        ESCI_DA_PROGRAMMA_FLASH = &H901
        CANCELLA_BLOCK_FLASH = &H902
        CANCELLA_SETTORE_FLASH = &H903
        PROGRAMMA_LOCAZIONI_FLASH = &H904
        PROGRAMMA_LOCAZIONI_FLASH_REWR_SECTOR = &H905    'Send data to be programmed at address reporting the length of program in the field
        SETTORE_FLASH_PROTEGGI = &H906
        SETTORE_FLASH_SPROTEGGI = &H907
        BACKDOOR_REPROGFLASH = &H908
    End Enum

    'Messaggi Spontanei
    Public Enum enum_mess_spont
        ''' <summary>
        ''' Only ALLARMEDIGIT has a case in analizza_messaggio, and that case takes no action.
        ''' </summary>
        ALLARMEDIGIT = &H2000
        ALLARMEANALOG = &H2001
        DECODERANALOG = &H2002
        DECODERDIGIT = &H2003
        EVENTO_GEN = &H2004
    End Enum
#End Region

#Region "ComandiRs485_232"
    ''' <summary>
    ''' Block size in bytes for RAM writes, reads and flash programming; defaults to 256 in New. The
    ''' size field on the wire is 16 bits, so only the low 16 bits of a block size are sent.
    ''' </summary>
    Public PacketLength As Integer
    ''' <summary>
    ''' When True, every valid frame is processed whatever its addressee, and analizza_messaggio
    ''' sends no ACK back.
    ''' </summary>
    Public OnlyNetMonitor As Boolean
    ''' <summary>
    ''' Name-keyed table of message types filled by CaricaCmd.
    ''' </summary>
    Public Allcommand As New Command485
    ''' <summary>
    ''' Serial port wrapper; the reader thread calls Read and InputStream on it, and the send paths
    ''' call Write.
    ''' </summary>
    Public WithEvents loc485 As New Rs232
    'commentare prima di entrare in release
    Public AbilitaEventMessageReceived As Boolean

    ''' <summary>
    ''' Address of this station, default &amp;HFFFFFE; only its low 24 bits go on the wire, and
    ''' incoming frames are matched against it.
    ''' </summary>
    Private id_PC As Long
    ''' <summary>
    ''' Default destination address used by the request, RAM and flash methods; default 2.
    ''' </summary>
    Private id_Periferica As Long
    ''' <summary>
    ''' Queue of &amp;H17 responses filled by analizza_messaggio on the reader thread and consumed
    ''' by LeggirispostaGenericaDiMessaggio; invia_messaggio empties it before any send whose Retry
    ''' is not 1.
    ''' </summary>
    Private collrisposte As New ClsCollectionMessaggi
    ''' <summary>
    ''' Frames waiting for AnalizzaMessageReceived.
    ''' </summary>
    Private collmsgevent As New ClsCollectionMessaggi
    ''' <summary>
    ''' Every frame that passes the XOR check; analizza_messaggio takes items from its head until it
    ''' is empty.
    ''' </summary>
    Private collmsggen As New ClsCollectionMessaggi
    ''' <summary>
    ''' Set by the reader thread and polled by InviaStringa. An ACK or NACK only counts when it
    ''' arrives as a frame from LastChiamato, or, in Type_232 mode, as a bare byte.
    ''' </summary>
    Private AckReceived As Boolean
    Private NAckReceived As Boolean
    Private TipeConn232_485 As TipoSer


    ''' <summary>
    ''' Milliseconds passed to Thread.Sleep in InviaStringa's wait loops. It is 0 while bytes are
    ''' flowing and is set to 1 by the reader loop once the Seconds part of the time since
    ''' TempoPrioritaThreadLetturaCars exceeds 2.
    ''' </summary>
    Private PrioritaThreadLetturaCars As Integer
    Private TempoPrioritaThreadLetturaCars As DateTime

    ''' <summary>
    ''' Stop flag for the reader loop; it is checked only between passes of the inner read loop, so
    ''' Join in CloseCom waits for the current pass to end.
    ''' </summary>
    Private TerminaThread As Boolean
    ''' <summary>
    ''' Tick timestamp: InviaStringa does not transmit until 2 seconds (20,000,000 ticks of 100 ns)
    ''' after it. The reader sets it to the current time when it sees traffic between other
    ''' stations, and to 0 when a frame is for this PC or an ACK arrives from LastChiamato.
    ''' </summary>
    Private TimerAttesaInvioMessaggio As Long
    ''' <summary>
    ''' Destination of the last frame sent; an incoming ACK or NACK frame is accepted only when its
    ''' caller equals this.
    ''' </summary>
    Private LastChiamato As Long

    'Costanti Generali
    Const DLE As Byte = &H10
    Const STX As Byte = &H2
    Const ETX As Byte = &H3
    Const ACK As Byte = &H6
    Const NACK As Byte = &H15


    'stati ricezione seriale
    Const RICERCA_DLE_1 As Byte = &H0
    Const RICERCA_DLE_2 As Byte = &H3
    Const RICERCA_STX As Byte = &H1
    Const RICERCA_MESSAGGIO As Byte = &H2
    Const FINE_MESSAGGIO As Byte = &H4

    ''' <summary>
    ''' NUMRETRY is the attempt count passed to InviaStringa by most requests; NUMCICLIRETTRY is the
    ''' outer request loop count in LeggiIndyRAM.
    ''' </summary>
    Const NUMRETRY As Integer = 3
    Const NUMCICLIRETTRY As Integer = 1

    Const preset_interval_timer As Integer = 50
    ''' <summary>
    ''' 24-bit all-ones broadcast address; frames sent to it are processed but never acknowledged.
    ''' </summary>
    Const INDY_BROADCAST As Integer = &HFFFFFF


    ''' <summary>
    ''' Created at construction but only started by inicom, which builds a new Thread when this one
    ''' has already been started, because a started Thread cannot be started again.
    ''' </summary>
    Dim ThreadAnalizzaSeriale As New Thread(AddressOf AnalizzaCarsRicevuti)
    Dim ThreadAnalizzaMessaggiEventoMsgReceived As New statoThread
    Dim TimerDelegateAnalizzaMessaggiEventoMsgReceived As New TimerCallback(AddressOf AnalizzaMessageReceived)
    ''' <summary>
    ''' System.Threading.Timer with due time 0 and period 100 ms, so AnalizzaMessageReceived runs
    ''' from construction onward whether or not the port is open; the statoThread object is the
    ''' state argument and the callback does not read it.
    ''' </summary>
    Dim ThreadAnalizzaMessaggi As New Timer(TimerDelegateAnalizzaMessaggiEventoMsgReceived, ThreadAnalizzaMessaggiEventoMsgReceived, 0, 100)

    ''' <summary>
    ''' Rebuilds Allcommand with one entry per message type, keyed by the same name stored in Name.
    ''' com is a single variable that is reused, so Group and Iscommand set at the start of each
    ''' section carry over to every entry until the next section sets them again.
    ''' </summary>
    Private Sub CaricaCmd()
        Dim com As Command485.Cmd485
        Dim addr As Integer
        Allcommand.Clear()
        addr = 0
        'attributi
        com.Group = "Richieste"
        com.Iscommand = True
        com.Name = "NomePeriferica"
        com.Description = "NomePeriferica"
        com.Comando = &H300
        Allcommand.Add("NomePeriferica", com)

        com.Name = "NomeFirmware"
        com.Description = "NomeFirmware"
        com.Comando = &H301
        Allcommand.Add("NomeFirmware", com)

        com.Name = "NomeConfig"
        com.Description = "NomeConfig"
        com.Comando = &H302
        Allcommand.Add("NomeConfig", com)

        com.Name = "StatoUsciteDigitali"
        com.Description = "StatoUsciteDigitali"
        com.Comando = &H303
        Allcommand.Add("StatoUsciteDigitali", com)

        com.Name = "StatoUsciteAnalogiche"
        com.Description = "StatoUsciteAnalogiche"
        com.Comando = &H305
        Allcommand.Add("StatoUsciteAnalogiche", com)

        com.Name = "StatoIngressiDigitali"
        com.Description = "StatoIngressiDigitali"
        com.Comando = &H304
        Allcommand.Add("StatoIngressiDigitali", com)

        com.Name = "StatoIngressiAnalogici"
        com.Description = "StatoIngressiAnalogici"
        com.Comando = &H306
        Allcommand.Add("StatoIngressiAnalogici", com)

        com.Name = "StatoAllarmiDigitali"
        com.Description = "StatoAllarmiDigitali"
        com.Comando = &H307
        Allcommand.Add("StatoAllarmiDigitali", com)

        com.Name = "StatoAllarmiAnalogici"
        com.Description = "StatoAllarmiAnalogici"
        com.Comando = &H308
        Allcommand.Add("StatoAllarmiAnalogici", com)

        ' From here on entries take the "Gestione Periferiche" group; the earlier fields Name,
        ' Description and Comando are overwritten for each entry.
        com.Group = "Gestione Periferiche"
        com.Iscommand = True
        com.Name = "ControlloCollegamento"
        com.Description = "Controllo Collegamento"
        com.Comando = &H600
        Allcommand.Add("ControlloCollegamento", com)

        com.Name = "BloccaPerif"
        com.Description = "Blocca Perif"
        com.Comando = &H601
        Allcommand.Add("BloccaPerif", com)

        com.Name = "SbloccaPerif"
        com.Description = "Sblocca Perif"
        com.Comando = &H602
        Allcommand.Add("SbloccaPerif", com)

        com.Name = "ResettaScheda"
        com.Description = "Resetta Scheda"
        com.Comando = &H603
        Allcommand.Add("ResettaScheda", com)

        com.Name = "DisabilInterrupt"
        com.Description = "Disabilita Interrupt"
        com.Comando = &H604
        Allcommand.Add("DisabilInterrupt", com)

        com.Name = "SaltaALocazione"
        com.Description = "SaltaALocazione"
        com.Comando = &H605
        Allcommand.Add("SaltaALocazione", com)

        com.Name = "LivelloDebug"
        com.Description = "LivelloDebug"
        com.Comando = &H606
        Allcommand.Add("LivelloDebug", com)

        com.Name = "SoloBootProg"
        com.Description = "SoloBootProg"
        com.Comando = &H607
        Allcommand.Add("SoloBootProg", com)

        com.Name = "LeggiIndy"
        com.Description = "LeggiIndy"
        com.Comando = &H608
        Allcommand.Add("LeggiIndy", com)

        com.Name = "ScriviIndy"
        com.Description = "ScriviIndy"
        com.Comando = &H609
        Allcommand.Add("ScriviIndy", com)

        com.Name = "IdentificaScheda"
        com.Description = "ScriviIndy"
        com.Comando = &H60A
        Allcommand.Add("IdentificaScheda", com)


        ' The generic response codes share the table with the commands, so a lookup by code can
        ' find &H6 or &H17 as well as request types.
        com.Group = "Risposte Generiche"
        com.Iscommand = True

        com.Name = "ACK"
        com.Description = "Ack"
        com.Comando = &H6
        Allcommand.Add("ACK", com)

        com.Name = "NACK"
        com.Description = "Nack"
        com.Comando = &H15
        Allcommand.Add("NACK", com)

        com.Name = "MESSAGGIO_NON_IMPLEMENTATO"
        com.Description = "Messaggio non implementato"
        com.Comando = &H16
        Allcommand.Add("MESSAGGIO_NON_IMPLEMENTATO", com)

        com.Name = "RISPOSTA_A_LETTURA_GENERICA"
        com.Description = "Risposta a Lettura Generica"
        com.Comando = &H17
        Allcommand.Add("RISPOSTA_A_LETTURA_GENERICA", com)

        com.Name = "PERIFERICA_BLOCCATA"
        com.Description = "Periferica Bloccata"
        com.Comando = &H18
        Allcommand.Add("PERIFERICA_BLOCCATA", com)

        com.Name = "Debug"
        com.Description = "Debug"
        com.Comando = &H19
        Allcommand.Add("Debug", com)


        com.Group = "Comandi per Flash"
        com.Iscommand = True

        com.Name = "ENTRA_IN_PROGRAMMA_FLASH"
        com.Description = "Entra in Programma Flash"
        com.Comando = &H900
        Allcommand.Add("ENTRA_IN_PROGRAMMA_FLASH", com)

        com.Name = "ESCI_DA_PROGRAMMA_FLASH"
        com.Description = "Esci da Programma Flash"
        com.Comando = &H901
        Allcommand.Add("ESCI_DA_PROGRAMMA_FLASH", com)

        com.Name = "CANCELLA_BLOCK_FLASH"
        com.Description = "Cancella Blocco Flash"
        com.Comando = &H902
        Allcommand.Add("CANCELLA_BLOCK_FLASH", com)

        com.Name = "CANCELLA_SETTORE_FLASH"
        com.Description = "Cancella Settore Flash"
        com.Comando = &H903
        Allcommand.Add("CANCELLA_SETTORE_FLASH", com)

        com.Name = "PROGRAMMA_LOCAZIONI_FLASH"
        com.Description = "Programma Locazione Flash"
        com.Comando = &H904
        Allcommand.Add("PROGRAMMA_LOCAZIONI_FLASH", com)

        com.Name = "PROGRAMMA_LOCAZIONI_FLASH_REWR_SECTOR"
        com.Description = "Programma locazione flash con canc sett e rewr"
        com.Comando = &H905
        Allcommand.Add("PROGRAMMA_LOCAZIONI_FLASH_REWR_SECTOR", com)

        com.Name = "PROTEGGI_SETTORE_FLASH"
        com.Description = "Proteggi Settore Flash"
        com.Comando = &H906
        Allcommand.Add("PROTEGGI_SETTORE_FLASH", com)

        com.Name = "SPROTEGGI_SETTORE_FLASH"
        com.Description = "Sproteggi Settore Flash"
        com.Comando = &H907
        Allcommand.Add("SPROTEGGI_SETTORE_FLASH", com)

        com.Name = "BACKDOOR_REPROGFLASH"
        com.Description = "BACKDOOR abilita reprog flash"
        com.Comando = &H908
        Allcommand.Add("BACKDOOR_REPROGFLASH", com)


        com.Group = "Messaggi Operativi"
        com.Iscommand = True

        com.Name = "GENERA_EVENTO"
        com.Description = "Genera Evento"
        com.Comando = &H1200
        Allcommand.Add("GENERA_EVENTO", com)

        com.Name = "ESEGUI_AZIONI"
        com.Description = "Esegui Azioni"
        com.Comando = &H1201
        Allcommand.Add("ESEGUI_AZIONI", com)

        com.Name = "MODIFICA_USCITE_DIGITALI"
        com.Description = "Modifica Uscite Digitali"
        com.Comando = &H1202
        Allcommand.Add("MODIFICA_USCITE_DIGITALI", com)

        com.Name = "MODIFICA_USCITE_ANALOGICHE"
        com.Description = "Modifica Uscite Analogiche"
        com.Comando = &H1203
        Allcommand.Add("MODIFICA_USCITE_ANALOGICHE", com)

        com.Name = "MODIFICA_MATRICE_CONNESSIONI"
        com.Description = "Modifica Matrice Connessioni"
        com.Comando = &H1204
        Allcommand.Add("MODIFICA_MATRICE_CONNESSIONI", com)

        com.Name = "INVIO_ANALOGICO_PROG"
        com.Description = "Invio Analogico"
        com.Comando = &H1253
        Allcommand.Add("INVIO_ANALOGICO_PROG", com)

        com.Name = "INVIO_DIGITALE_PROG"
        com.Description = "Invio Digitale"
        com.Comando = &H1254
        Allcommand.Add("INVIO_DIGITALE_PROG", com)

        com.Name = "INVIO_MESSAGGIO_DIG"
        com.Description = "Invio Messaggio Digitale"
        com.Comando = &H1255
        Allcommand.Add("INVIO_MESSAGGIO_DIG", com)

        com.Name = "CAMBIO_SUBTONO"
        com.Description = "Cambio Subtono"
        com.Comando = &H1256
        Allcommand.Add("CAMBIO_SUBTONO", com)

        com.Name = "MONITOR_ON"
        com.Description = "Monitor ON"
        com.Comando = &H1257
        Allcommand.Add("MONITOR_ON", com)

        com.Name = "MONITOR_OFF"
        com.Description = "Monitor Off"
        com.Comando = &H1258
        Allcommand.Add("MONITOR_OFF", com)


        com.Group = "Messaggi Spontanei"
        com.Iscommand = True

        com.Name = "ALLARMEDIGIT"
        com.Description = "Allarme Digitale"
        com.Comando = &H2000
        Allcommand.Add("ALLARMEDIGIT", com)

        com.Name = "ALLARMEANALOG"
        com.Description = "Allarme Analogico"
        com.Comando = &H2001
        Allcommand.Add("ALLARMEANALOG", com)

        com.Name = "DECODERANALOG"
        com.Description = "Decoder Analogico"
        com.Comando = &H2002
        Allcommand.Add("DECODERANALOG", com)

        com.Name = "DECODERDIGIT"
        com.Description = "Decoder Digitale"
        com.Comando = &H2003
        Allcommand.Add("DECODERDIGIT", com)

        com.Name = "EVENTO_GEN"
        com.Description = "Evento Generico"
        com.Comando = &H2004
        Allcommand.Add("EVENTO_GEN", com)

    End Sub


    ''' <summary>
    ''' Send-side record of a buffer, its length and an attempt count.
    ''' </summary>
    Private Structure messaggio
        Dim v() As Byte
        Dim Len As Integer
        Dim Retry As Integer
    End Structure

    Private Structure messrx
        Dim mess() As Byte
        Dim lenmess As Integer
    End Structure

    ''' <summary>
    ''' State object handed to the 100 ms timer.
    ''' </summary>
    Private Class statoThread
        Public counter As Short
        Public timer As Timer
    End Class


#End Region

#Region "Funzioni Interne Per la comunicazione 485_232"

    ''' <summary>
    ''' Runs on a timer thread. It raises MessageReceived for the head item and then removes it,
    ''' repeating until the queue is empty, so frames the reader adds while the loop runs are
    ''' delivered in the same pass. A failing RemoveAt is ignored.
    ''' </summary>
    Private Sub AnalizzaMessageReceived(ByVal o As Object)
        Dim messcomp As ClsCollectionMessaggi.messaggiocompleto

        While collmsgevent.Count <> 0
            messcomp = collmsgevent.Item(0)
            RaiseEvent MessageReceived(messcomp.messorig, messcomp.lenmessorig)
            Try
                collmsgevent.RemoveAt(0)
            Catch : End Try
        End While
    End Sub


    ''' <summary>
    ''' Reader thread body. The Static locals keep the parser state, checksum and the 2049-byte
    ''' frame buffer between passes. Each byte advances a DLE/STX state machine; a complete frame is
    ''' checked with Exor and then either sets the ACK/NACK flags or is dispatched to
    ''' analizza_messaggio, all on this thread.
    ''' </summary>
    Private Sub AnalizzaCarsRicevuti()
        Dim cars() As Byte
        Static buff(2048) As Byte

        Static risposta As Boolean
        Dim extlen As Integer
        Dim carptr As Integer
        Static statoricezione As Byte
        Dim Lung As Integer
        Static valoricounter As Integer
        Static ckm As Byte
        Dim ckr As Byte
        Dim messcomp As ClsCollectionMessaggi.messaggiocompleto

        carptr = 0

        ' risposta is set here and cleared at the end of each outer pass, so a second call that
        ' arrives while the first is between those two points returns at once.
        If risposta = True Then Exit Sub
        risposta = True

        While (Not TerminaThread)
            Try
                Do
                    cars = Nothing
                    ' Requests one byte with the 1 ms timeout set in inicom; the loop keeps going
                    ' while InputStream returns an array, and an exception leaves it for the
                    ' Catch, which sleeps 1 ms before the next outer pass.
                    loc485.Read(1)
                    cars = loc485.InputStream
                    For carptr = 0 To cars.Length - 1
                        ' Any received byte marks the line as busy: InviaStringa's waits then
                        ' sleep 0 ms, and the two-second idle check restarts from now.
                        PrioritaThreadLetturaCars = 0
                        TempoPrioritaThreadLetturaCars = Now()
                        Select Case statoricezione
                            Case RICERCA_DLE_1
                                If cars(carptr) = DLE Then statoricezione = RICERCA_STX
                                Continue For

                            ' After a first DLE: STX starts a new frame, another DLE keeps waiting
                            ' for STX, and any other byte returns to RICERCA_DLE_1. In Type_232
                            ' mode a bare ACK or NACK here sets the matching flag, which is how
                            ' DLE ACK from invia_acknack is recognised.
                            Case RICERCA_STX
                                If cars(carptr) = STX Then
                                    statoricezione = RICERCA_MESSAGGIO 'inizia a ricevere un Messaggio
                                    ckm = 0
                                    valoricounter = 0
                                    Continue For
                                ElseIf cars(carptr) = DLE Then
                                    statoricezione = RICERCA_STX
                                    Continue For
                                Else    'non ho trovato un STX, quando arriva ACK in casi particolari oppure NACK allora quello è un ACK o NACK, quindi lo gestisco
                                    If TipeConn232_485 = TipoSer.Type_232 Then
                                        If cars(carptr) = ACK Then
                                            AckReceived = True
                                        ElseIf cars(carptr) = NACK Then
                                            NAckReceived = True
                                        Else
                                            statoricezione = RICERCA_DLE_1
                                        End If
                                    End If
                                    statoricezione = RICERCA_DLE_1
                                End If
                                Continue For

                            ' Inside a payload every byte except DLE is stored unchanged. A frame
                            ' longer than the 2049-byte buffer is dropped by returning to the
                            ' search for DLE.
                            Case RICERCA_MESSAGGIO
                                If cars(carptr) = DLE Then
                                    statoricezione = RICERCA_DLE_2
                                ElseIf valoricounter < buff.Length Then
                                    buff(valoricounter) = cars(carptr)
                                    valoricounter += 1
                                Else
                                    statoricezione = RICERCA_DLE_1
                                End If
                                Continue For

                            ' Resolves the escape. DLE DLE stores one DLE, DLE STX restarts the
                            ' frame and discards what was collected, DLE ETX means the next byte
                            ' is the checksum, and anything else drops the frame. For example the
                            ' wire bytes 10 02 01 10 10 05 10 03 leave buff = 01 10 05 and
                            ' valoricounter = 3.
                            Case RICERCA_DLE_2
                                If cars(carptr) = DLE Then
                                    If valoricounter < buff.Length Then
                                        buff(valoricounter) = cars(carptr)
                                        valoricounter += 1
                                        statoricezione = RICERCA_MESSAGGIO
                                    Else
                                        statoricezione = RICERCA_DLE_1
                                    End If
                                ElseIf cars(carptr) = STX Then
                                    ckm = 0
                                    valoricounter = 0
                                    statoricezione = RICERCA_MESSAGGIO
                                ElseIf cars(carptr) = ETX Then
                                    statoricezione = FINE_MESSAGGIO
                                Else
                                    statoricezione = RICERCA_DLE_1
                                End If
                                Continue For

                            ' The sender's XOR skips the second byte of each doubled DLE, so the
                            ' XOR of the unescaped bytes here gives the same value: for payload 01
                            ' 10 05, sent as 01 10 10 05, both sides get 01 xor 10 xor 05 = 14.
                            Case FINE_MESSAGGIO
                                statoricezione = RICERCA_DLE_1
                                ckr = cars(carptr)
                                ckm = Exor(buff, valoricounter, False)

                                If ckm = ckr Then
                                    ' The event copy is taken before any address filtering, so
                                    ' MessageReceived also sees traffic between other stations.
                                    If AbilitaEventMessageReceived Then collmsgevent.Add(buff, valoricounter)


                                    Lung = collmsggen.Add(buff, valoricounter)

                                    ' Frames shorter than 7 bytes stay in collmsggen without being
                                    ' examined; they are removed later when analizza_messaggio
                                    ' drains the collection for the next addressed frame.
                                    If valoricounter >= 7 Then
                                        messcomp = collmsggen.Item(collmsggen.Count - 1)
                                        ' Chiamato, Chiamante and tipomess are the fields
                                        ' ClsCollectionMessaggi fills from the stored bytes. Only
                                        ' frames for this PC, broadcasts, or every frame in
                                        ' monitor mode go on to ACK/NACK handling or
                                        ' analizza_messaggio.
                                        If messcomp.Chiamato = id_PC Or messcomp.Chiamato = INDY_BROADCAST Or OnlyNetMonitor Then
                                            If messcomp.Chiamato = id_PC Then
                                                TimerAttesaInvioMessaggio = 0
                                            End If
                                            If messcomp.tipomess = ACK Then
                                                If LastChiamato = messcomp.Chiamante Then
                                                    TimerAttesaInvioMessaggio = 0
                                                    AckReceived = True
                                                End If
                                            ElseIf messcomp.tipomess = NACK Then
                                                If LastChiamato = messcomp.Chiamante Then
                                                    NAckReceived = True
                                                End If
                                            Else
                                                ' Passes the whole collection, so analizza_messaggio
                                                ' handles this frame together with any earlier ones
                                                ' still queued.
                                                analizza_messaggio(collmsggen)
                                            End If
                                        Else
                                            ' A frame between two other stations means the bus is
                                            ' in use, so InviaStringa will wait 2 seconds from now
                                            ' before transmitting.
                                            If messcomp.Chiamante <> id_PC Then
                                                TimerAttesaInvioMessaggio = Now.Ticks
                                            End If
                                        End If
                                    Else
                                        'aspetto di ricevere tutto il messaggio
                                    End If
                                End If
                        End Select
                        ' Every other branch ends with Continue For, so this reset only runs after
                        ' the checksum byte of FINE_MESSAGGIO, where the state is already
                        ' RICERCA_DLE_1.
                        statoricezione = RICERCA_DLE_1
                    Next
                Loop While Not IsNothing(cars)

                Thread.Sleep(0)
            Catch ex As Exception
                Thread.Sleep(1)
            End Try

            risposta = False
            ' Once the line has been idle, InviaStringa's waits sleep 1 ms per turn instead of
            ' spinning with Sleep(0).
            If PrioritaThreadLetturaCars = 0 Then
                Dim dif As TimeSpan = Now.Subtract(TempoPrioritaThreadLetturaCars)
                If dif.Seconds > 2 Then
                    PrioritaThreadLetturaCars = 1
                End If
            End If
        End While

    End Sub
#End Region

#Region "Funzioni Messaggi IndyProtocol"

    ''' <summary>
    ''' Field initializers run before this body, so the 100 ms timer and the collections already
    ''' exist; the body sets defaults (85 bit mode Type_485, id_PC &amp;HFFFFFE, peripheral 2,
    ''' 256-byte packets) and fills Allcommand. No port is opened until inicom.
    ''' </summary>
    Public Sub New()
        ' On a thread already running Mono throws where .NET leaves the apartment as it is.
        Try : Thread.CurrentThread.ApartmentState = Threading.ApartmentState.MTA : Catch ex As ThreadStateException : End Try
        AbilitaEventMessageReceived = False
        PrioritaThreadLetturaCars = 1
        TempoPrioritaThreadLetturaCars = Now()
        CaricaCmd()
        TerminaThread = False

        id_PC = &HFFFFFE
        id_Periferica = 2
        TipeConn232_485 = TipoSer.Type_485
        PacketLength = 256
        OnlyNetMonitor = False
    End Sub

    ''' <summary>
    ''' Changing this affects the next frame built by invia_messaggio and how the reader treats bare
    ''' ACK/NACK bytes; inicom overwrites it.
    ''' </summary>
    Public Property TipoConnessione() As TipoSer
        Get
            Return TipeConn232_485
        End Get
        Set(ByVal Value As TipoSer)
            TipeConn232_485 = Value
        End Set
    End Property

    ''' <summary>
    ''' Stops the reader and closes the port through CloseCom, disposes the 100 ms timer so
    ''' MessageReceived stops, then calls Finalize directly.
    ''' </summary>
    Public Overloads Sub Dispose()
        CloseCom()
        ThreadAnalizzaMessaggi.Dispose()
        Finalize()
    End Sub

    ''' <summary>
    ''' Returns whether the port is open. Any earlier thread is stopped and joined first, so two
    ''' readers never run on the same port. The port is opened as 8 data bits, no parity, one stop
    ''' bit, with a 4096 argument, a 1 ms timeout and non-overlapped mode; an exception from Open is
    ''' swallowed, so failure shows only as a False result.
    ''' </summary>
    Public Function inicom(ByVal tipoconn As TipoSer, ByVal port As Integer, ByVal Baud As Integer) As Boolean
        Try
            CloseCom()
        Catch ex As Exception
        End Try
        Try          'Finchè non termina il thread lo aspetto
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
            Try
                loc485.Open(port, Baud, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
            Catch ex As Exception
            End Try

            If loc485.IsOpen Then
                TerminaThread = False
                Try : Thread.CurrentThread.ApartmentState = Threading.ApartmentState.MTA : Catch ex As ThreadStateException : End Try
                ' Raises the priority of the calling thread as well as of the reader.
                Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
                ' Unstarted cleared in ThreadState means the thread has run before, so a new
                ' Thread object is needed before Start.
                If (ThreadAnalizzaSeriale.ThreadState And ThreadState.Unstarted) = 0 Then
                    ThreadAnalizzaSeriale = New Thread(AddressOf AnalizzaCarsRicevuti)
                End If
                ThreadAnalizzaSeriale.ApartmentState = Threading.ApartmentState.MTA
                ThreadAnalizzaSeriale.Priority = ThreadPriority.AboveNormal
                ThreadAnalizzaSeriale.IsBackground = True
                ThreadAnalizzaSeriale.Start()
            Else
                ' On a failed open the reader is left stopped and TerminaThread is reset, so a
                ' later inicom can start it again.
                Try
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
            Throw New Exception(ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Sets the send-side sleep back to 1 ms, asks the reader to stop, waits for it with Join and
    ''' then closes the port; errors from either step are ignored, so calling it with nothing open
    ''' does nothing visible.
    ''' </summary>
    Public Sub CloseCom()
        PrioritaThreadLetturaCars = 1
        TerminaThread = True
        Try          'Finchè non termina il thread lo aspetto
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

    ''' <summary>
    ''' Only the low 24 bits are used when addressing frames and matching incoming ones.
    ''' </summary>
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

    ''' <summary>
    ''' Loads an S-record into peripheral RAM and then makes the board jump to a named routine. The
    ''' map file name replaces the last three characters of nomesrec with "xmap", so "prog.s19"
    ''' becomes "prog.xmap". CercaCostante returns -1 when the name is missing; that path shows a
    ''' message box and returns the default False.
    ''' </summary>
    Public Function ScaricaSrecordRamSaltaARoutines(ByVal nomesrec As String, ByVal nomeroutines As String, ByVal offset As Long) As Boolean
        Dim indy As Integer
        Dim mapf As New MapFile
        Dim nomemap As String

        nomemap = Left(nomesrec, nomesrec.Length - 3) & "xmap"

        mapf.oldmap = False


        If mapf.CaricaMapFile(nomemap) Then
            indy = mapf.CercaCostante(nomeroutines, 4)
            If indy <> -1 Then
                If ScaricaSrecordRam(nomesrec, offset) Then
                    If GestPerSaltaALocazione(indy) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                MsgBox("Indy non trovato " & nomeroutines)
            End If
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Two passes over the S-record: write in PacketLength blocks starting at IndyMin, then read
    ''' back and compare in PacketLength blocks aligned down to a multiple of PacketLength. Each
    ''' block gets two attempts and the method returns False as soon as both fail. Addresses on the
    ''' wire are the S-record address plus offset.
    ''' </summary>
    Public Function ScaricaSrecordRam(ByVal nomesrec As String, ByVal offset As Long) As Boolean

        Dim indy As Long
        Dim mess(2048) As Byte
        Dim readb As UnsignedChar
        Dim Ok As Boolean
        Dim mess2(2048) As Byte
        Dim i As Integer
        Dim j As Integer
        Dim retry As Integer
        Dim Retry2 As Integer
        Dim Lung As Integer
        Dim bloccf As Integer

        readb = New UnsignedChar
        Ok = AbilitaEventMessageReceived
        AbilitaEventMessageReceived = False


        Dim sr As New Srecord

        If sr.CaricaSrecFile(nomesrec) Then
            bloccf = PacketLength
            ' Step is evaluated once when the loop starts, so shortening bloccf for the last block
            ' does not change the stride.
            For indy = sr.IndyMin To sr.IndyMax Step bloccf

                RaiseEvent Status("Write Ram in progress " & Hex(indy + offset) & "h to " & Hex(indy + offset + bloccf - 1) & "h of " & Hex(sr.IndyMax + offset) & "h")

                ' The last block is cut to the IndyMax - indy + 1 bytes left.
                If indy + bloccf > sr.IndyMax Then bloccf = CInt(sr.IndyMax - indy + 1)
                For i = 0 To bloccf - 1
                    sr.LeggiByteSrec(CInt(indy + i), readb)
                    mess(i) = CByte(readb.Value)
                Next
                Retry2 = 0
                For retry = 0 To 1
                    If ScriviIndyRAM(indy + offset, mess, bloccf) Then
                        Exit For
                    Else
                        Retry2 += 1
                    End If
                Next
                ' Retry2 reaches 2 only when both attempts failed; one failure followed by success
                ' moves on.
                If Retry2 > 1 Then
                    AbilitaEventMessageReceived = Ok
                    Return False
                End If

            Next indy

            bloccf = PacketLength
            ' The verify pass aligns down and always reads full PacketLength blocks, so it can
            ' start below IndyMin and compare bytes past IndyMax as LeggiByteSrec returns them.
            For indy = sr.IndyMin - (sr.IndyMin Mod bloccf) To sr.IndyMax Step bloccf

                RaiseEvent Status("Verify in progress " & Hex(indy + offset) & "h to " & Hex(indy + offset + bloccf - 1) & "h of " & Hex(sr.IndyMax + offset) & "h")

                For i = 0 To bloccf - 1
                    sr.LeggiByteSrec(indy + i, readb)
                    mess(i) = CByte(readb.Value)
                Next

                Retry2 = 0

                For retry = 0 To 1
                    If Not LeggiIndyRAM(mess2, Lung, indy + offset, bloccf) Then
                        Retry2 += 1
                    Else
                        ' A mismatching byte counts as a failed attempt and jumps to ferr2, which
                        ' starts the next attempt with a new read.
                        For j = 0 To bloccf - 1
                            If mess(j) <> mess2(j) Then
                                Retry2 += 1
                                GoTo ferr2
                            End If
                        Next
                        Exit For
                    End If
ferr2:
                Next
                If Retry2 > 1 Then
                    AbilitaEventMessageReceived = Ok
                    Return False
                End If
            Next
        Else
            AbilitaEventMessageReceived = Ok
            Return False
        End If

        AbilitaEventMessageReceived = Ok

        Return True
    End Function


    ''' <summary>
    ''' Reads each block of srec back from the device and stores the bytes into srec at their offset
    ''' from the block start. Blocklen is treated as the last offset: for a block at &amp;H1000 with
    ''' Blocklen &amp;H17F and 256-byte packets, the reads are &amp;H1000 for 256 bytes and
    ''' &amp;H1100 for &amp;H1000 + &amp;H17F + 1 - &amp;H1100 = 128 bytes. A block count of zero,
    ''' any failed read or any exception returns False.
    ''' </summary>
    Public Function LeggiFirmSrec(ByRef srec As Srecord) As Boolean
        Dim Buff(PacketLength) As Byte
        Dim j As Integer
        Dim i As Integer
        Dim blocchi As Integer
        Dim Lung As Integer
        Dim indy As Integer
        Dim indirizzo As Integer
        Dim Retry As Integer
        Dim bloccf As Integer

        Try
            If srec.BlockCount <> 0 Then
                For j = 0 To srec.BlockCount - 1

                    blocchi = 0
                    indirizzo = srec.BlockAddressStart(j)  'indirizzo start offset blocco
                    For indy = indirizzo To indirizzo + srec.Blocklen(j) Step PacketLength
                        RaiseEvent Status("Read in progress [" & Hex(indy) & "h," & Hex(indirizzo + srec.Blocklen(j)) & "h]")
                        If indy + PacketLength > indirizzo + srec.Blocklen(j) + 1 Then
                            bloccf = indirizzo + srec.Blocklen(j) + 1 - indy
                        Else
                            bloccf = PacketLength
                        End If

                        Retry = 0
                        Lung = 0
                        If LeggiIndyRAM(Buff, Retry, indy, bloccf) Then

                            blocchi += 1
                            For i = indy To indy + bloccf - 1
                                srec.LowLevelWriteByte(j, i - indirizzo, Buff(i - indy))
                            Next

                        Else
                            Return False
                        End If
                    Next

                Next

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Broadcasts a NomeFirmware request with a single attempt, so no ACK is awaited and old
    ''' responses are not cleared. It then collects every matching response until 5 seconds pass
    ''' with no new one. The first three bytes of each stored response form a 24-bit value returned
    ''' as a decimal string, so 00 00 02 becomes "2".
    ''' </summary>
    Public Function RichiestaListaPerif(ByRef List() As String) As Boolean
        Dim i, lung As Integer
        Dim clslongs() As ClsCollectionByte
        Dim ind As Integer


        List = Nothing
        invia_messaggio(id_PC, INDY_BROADCAST, &H301, PrioritaInvio485.LowPriority, 1)
        If LeggiListarispostediMessaggio(clslongs, &H301, 5000) Then
            For i = 0 To clslongs.Length - 1
                ReDim Preserve List(i)
                ind = clslongs(i)(0)
                ind <<= 8
                ind += clslongs(i)(1)
                ind <<= 8
                ind += clslongs(i)(2)
                List(i) = ind.ToString
            Next
            Return True     'Per Tutte le periferiche connesse  ha restituito lo status ok
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' The send result is not checked; the method returns True only if a response of the same type
    ''' arrives within 1.5 seconds. StrRet must already be large enough for the response data.
    ''' </summary>
    Public Function RichiestaNomePerif(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.Nomeperif), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.Nomeperif, True)
    End Function

    Public Function RichiestaNomeFirm(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.NomeFirmware), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.NomeFirmware, True)
    End Function

    Public Function RichiestaNomeConfig(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.NomeConfig), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.NomeConfig, True)
    End Function

    Public Function RichiestaStatoIngressiDigitali(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.StatoIngressiDigitali), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.StatoIngressiDigitali, True)
    End Function

    Public Function RichiestaStatoUsciteDigitali(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.StatoUsciteDigitali), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.StatoUsciteDigitali, True)
    End Function

    Public Function RichiestaStatoAllarmiDigitali(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.StatoAllarmiDigitali), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.StatoAllarmiDigitali, True)
    End Function

    Public Function RichiestaStatoIngressiAnalogici(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.StatoIngressiAnalogici), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.StatoIngressiAnalogici, True)
    End Function

    Public Function RichiestaStatoUsciteAnalogiche(ByRef StrRet() As Byte, ByRef numbytes As Integer) As Boolean
        invia_messaggio(id_PC, id_Periferica, CInt(enum_richieste.StatoUsciteAnalogiche), PrioritaInvio485.LowPriority, NUMRETRY)
        Return LeggirispostaGenericaDiMessaggio(StrRet, numbytes, enum_richieste.StatoUsciteAnalogiche, True)
    End Function

    ''' <summary>
    ''' Reads size bytes into a 4097-byte buffer and appends them as characters up to the first zero
    ''' byte. Stopping at a zero byte still returns True, and so does reading no bytes.
    ''' </summary>
    Public Function LeggiIndyRAM(ByRef StrRet As String, ByVal addr As Long, ByVal size As Integer) As Boolean
        Dim val As Char
        Dim lung As Integer
        Dim i As Integer

        Dim mess1(4096) As Byte

        StrRet = ""

        If Me.LeggiIndyRAM(mess1, lung, addr, size) Then
            For i = 0 To lung - 1
                val = Convert.ToChar(mess1(i))
                If val = Convert.ToChar(0) Then Return True
                StrRet &= Convert.ToChar(mess1(i))
            Next
        Else
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' The request payload is a 4-byte big-endian address and a 2-byte size: address &amp;H20001000
    ''' with size 256 sends 20 00 10 00 01 00. The response data starts with a 4-byte address echo
    ''' and two more bytes; only the bytes after those six are copied to StrRet. A response for
    ''' another address is ignored and the wait continues, and the method gives up once no LeggiIndy
    ''' response arrives within 1.5 seconds.
    ''' </summary>
    Public Function LeggiIndyRAM(ByRef StrRet() As Byte, ByRef numbytesletti As Integer, ByVal addr As Long, ByVal size As Integer) As Boolean
        Dim mess(6) As Byte
        Dim tempval As Long
        Dim Buff(2048) As Byte
        Dim ret As Boolean
        Dim lung As Integer
        Dim Retry As Long

        mess(0) = CByte(addr >> 24 And &HFFL)
        mess(1) = CByte(addr >> 16 And &HFFL)
        mess(2) = CByte(addr >> 8 And &HFFL)
        mess(3) = CByte(addr And &HFFL)
        mess(4) = CByte(size >> 8 And &HFF)
        mess(5) = CByte(size And &HFF)


        For Retry = 1 To NUMCICLIRETTRY
            If invia_messaggio(id_PC, id_Periferica, 1544, mess, 6, PrioritaInvio485.LowPriority, NUMRETRY) Then
                Do
                    ret = LeggirispostaGenericaDiMessaggio(Buff, lung, enum_gest_perif.LeggiIndy, True)
                    If ret Then
                        tempval = CInt(Buff(0))
                        tempval <<= 8
                        tempval += CInt(Buff(1))
                        tempval <<= 8
                        tempval += CInt(Buff(2))
                        tempval <<= 8
                        tempval += CInt(Buff(3))
                        'Verifico che sia la locazione che ho richiesto senno scarto e ne controllo un'altra
                        If addr = tempval Then
                            ' StrRet must hold lung - 6 bytes; numbytesletti reports that count.
                            Array.Copy(Buff, 6, StrRet, 0, lung - 6)
                            numbytesletti = lung - 6
                            Return True
                        End If
                    Else
                        Return False
                    End If
                Loop While ret

            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Frames the data behind the same six-byte address and size header used by LeggiIndyRAM and
    ''' sends it as type 1545. The copy loop reads mess(0) to mess(size), so mess needs at least
    ''' size + 1 elements, while only size + 6 bytes are sent.
    ''' </summary>
    Public Function ScriviIndyRAM(ByVal addr As Long, ByVal mess() As Byte, ByVal size As Integer) As Boolean
        'Attenzione la variabile ByMess() slitta i dati di 2 quindi l'indy va scritto in messaggio
        'in base costruttore

        Dim messsend(size + 6) As Byte
        Dim i As Integer

        messsend(0) = CByte(addr >> 24 And &HFFL)
        messsend(1) = CByte(addr >> 16 And &HFFL)
        messsend(2) = CByte(addr >> 8 And &HFFL)
        messsend(3) = CByte(addr And &HFFL)


        messsend(4) = CByte(size >> 8 And &HFF)
        messsend(5) = CByte(size And &HFF)

        For i = 0 To size
            messsend(i + 6) = mess(i)
        Next

        Return invia_messaggio(id_PC, id_Periferica, 1545, messsend, size + 6, PrioritaInvio485.LowPriority, NUMRETRY)

    End Function

    ''' <summary>
    ''' These management commands carry no payload and return whether the board acknowledged within
    ''' NUMRETRY attempts.
    ''' </summary>
    Public Function GestPerControlloCollegamento() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.ControlloCollegamento, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    Public Function GestPerBloccaPerif() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.BloccaPerif, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    Public Function GestPerSbloccaPerif() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.SbloccaPerif, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    Public Function GestPerResettaScheda() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.ResettaScheda, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    Public Function GestPerDisableInterrupt() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.DisabilInterrupt, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function


    ''' <summary>
    ''' Sends the jump address as 4 big-endian bytes.
    ''' </summary>
    Public Function GestPerSaltaALocazione(ByVal addr As Integer) As Boolean
        Dim mess(5) As Byte

        mess(0) = CByte(addr >> 24 And &HFF)
        mess(1) = CByte(addr >> 16 And &HFF)
        mess(2) = CByte(addr >> 8 And &HFF)
        mess(3) = CByte(addr And &HFF)

        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.SaltaALocazione, mess, 4, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    ''' <summary>
    ''' Only the low byte of livello is sent.
    ''' </summary>
    Public Function GestPerCambiaLivelloDebug(ByVal livello As Integer) As Boolean
        Dim mess(5) As Byte

        mess(0) = CByte(livello And &HFF)
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.LivelloDebug, mess, 1, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    ''' <summary>
    ''' Sends the single byte "S" (&amp;H53) to request boot-only mode and 0 to clear it.
    ''' </summary>
    Public Function GestPerSoloBootProg(ByVal SoloBoot As Boolean) As Boolean
        Dim mess(5) As Byte

        If SoloBoot = True Then
            mess(0) = CByte(Asc("S"c))
        Else
            mess(0) = &H0
        End If
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.SoloBootProg, mess, 1, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    Public Function GestPerIdentificaScheda() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, enum_gest_perif.IdentificaScheda, PrioritaInvio485.LowPriority, NUMRETRY)
    End Function

    ''' <summary>
    ''' The flash commands use a literal 3 attempts rather than NUMRETRY; the value is the same.
    ''' </summary>
    Public Function FlashProgEntraInProg() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.ENTRA_IN_PROGRAMMA_FLASH), PrioritaInvio485.LowPriority, 3)
    End Function

    ''' <summary>
    ''' The backdoor value travels as 4 big-endian bytes.
    ''' </summary>
    Public Function FlashProgInviaBackDoor(ByVal backdoor As Integer) As Boolean
        Dim mess(5) As Byte

        mess(0) = CByte(backdoor >> 24 And &HFF)
        mess(1) = CByte(backdoor >> 16 And &HFF)
        mess(2) = CByte(backdoor >> 8 And &HFF)
        mess(3) = CByte(backdoor And &HFF)
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.BACKDOOR_REPROGFLASH), mess, 4, PrioritaInvio485.LowPriority, 3)
    End Function

    Public Function FlashProgEsciDaProg() As Boolean
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.ESCI_DA_PROGRAMMA_FLASH), PrioritaInvio485.LowPriority, 3)
    End Function

    Public Function FlashProgCancellaBlock(ByVal addr As Long) As Boolean
        Dim mess(5) As Byte

        mess(0) = CByte(addr >> 24 And &HFFL)
        mess(1) = CByte(addr >> 16 And &HFFL)
        mess(2) = CByte(addr >> 8 And &HFFL)
        mess(3) = CByte(addr And &HFFL)

        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.CANCELLA_BLOCK_FLASH), mess, 4, PrioritaInvio485.LowPriority, 3)

    End Function

    Public Function FlashProgCancellaSector(ByVal addr As Long) As Boolean
        Dim mess(5) As Byte

        mess(0) = CByte(addr >> 24 And &HFFL)
        mess(1) = CByte(addr >> 16 And &HFFL)
        mess(2) = CByte(addr >> 8 And &HFFL)
        mess(3) = CByte(addr And &HFFL)

        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.CANCELLA_SETTORE_FLASH), mess, 4, PrioritaInvio485.LowPriority, 3)
    End Function

    ''' <summary>
    ''' The same 4-byte address payload goes out as SETTORE_FLASH_PROTEGGI or
    ''' SETTORE_FLASH_SPROTEGGI depending on protetto.
    ''' </summary>
    Public Function FlashProgProtectSector(ByVal addr As Long, ByVal protetto As Boolean) As Boolean
        Dim mess(5) As Byte

        mess(0) = CByte(addr >> 24 And &HFFL)
        mess(1) = CByte(addr >> 16 And &HFFL)
        mess(2) = CByte(addr >> 8 And &HFFL)
        mess(3) = CByte(addr And &HFFL)
        If protetto Then
            Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.SETTORE_FLASH_PROTEGGI), mess, 4, PrioritaInvio485.LowPriority, 3)
        Else
            Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.SETTORE_FLASH_SPROTEGGI), mess, 4, PrioritaInvio485.LowPriority, 3)
        End If
    End Function

    ''' <summary>
    ''' Same header layout as ScriviIndyRAM: 4 address bytes, 2 size bytes, then the data. The loop
    ''' copies buff(0) to buff(Size), so buff needs Size + 1 elements; Size + 6 bytes are sent.
    ''' </summary>
    Public Function FlashProgProgBytes(ByVal addr As Long, ByVal buff() As Byte, ByVal Size As Integer) As Boolean
        Dim mess(Size + 6) As Byte
        Dim i As Integer

        mess(0) = CByte(addr >> 24 And &HFFL)
        mess(1) = CByte(addr >> 16 And &HFFL)
        mess(2) = CByte(addr >> 8 And &HFFL)
        mess(3) = CByte(addr And &HFFL)

        mess(4) = CByte(Size >> 8 And &HFF)
        mess(5) = CByte(Size And &HFF)

        For i = 6 To (CInt(Size) + 6)
            mess(i) = buff(i - 6)
        Next

        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.PROGRAMMA_LOCAZIONI_FLASH), mess, CInt(Size + 6), PrioritaInvio485.LowPriority, 3)

    End Function

    ''' <summary>
    ''' Identical framing to FlashProgProgBytes; only the message type differs.
    ''' </summary>
    Public Function FlashProgProgBytesRewrSect(ByVal addr As Long, ByVal buff() As Byte, ByVal Size As Integer) As Boolean
        Dim mess(Size + 6) As Byte
        Dim i As Integer

        mess(0) = CByte(addr >> 24 And &HFFL)
        mess(1) = CByte(addr >> 16 And &HFFL)
        mess(2) = CByte(addr >> 8 And &HFFL)
        mess(3) = CByte(addr And &HFFL)

        mess(4) = CByte(Size >> 8 And &HFF)
        mess(5) = CByte(Size And &HFF)

        For i = 6 To (CInt(Size) + 6)
            mess(i) = buff(i - 6)
        Next

        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_Flash.PROGRAMMA_LOCAZIONI_FLASH_REWR_SECTOR), mess, CInt(Size + 6), PrioritaInvio485.LowPriority, 3)

    End Function


    ''' <summary>
    ''' Returns the default False when the file does not load or programming fails.
    ''' </summary>
    Public Function FlashProgSrecord(ByVal nomesrec As String, ByVal offset As Long, ByVal verify As Boolean) As Boolean
        Dim sr As New Srecord

        If sr.CaricaSrecFile(nomesrec) Then
            If FlashProgSrecord(sr, offset, verify) Then
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Erases, programs, then optionally verifies. Erasing goes in 2048-byte sectors aligned down:
    ''' with IndyMin &amp;H1234 the first sector is &amp;H1234 - (&amp;H1234 Mod 2048) = &amp;H1000.
    ''' Programming and verifying use PacketLength blocks aligned down the same way. Each step gets
    ''' two attempts, the method returns False when both fail, and the message-event flag is
    ''' restored on every return.
    ''' </summary>
    Public Function FlashProgSrecord(ByRef sr As Srecord, ByVal offset As Long, ByVal verify As Boolean) As Boolean
        Dim indy As Long
        Dim mess(2048) As Byte
        Dim readb As UnsignedChar
        Dim Ok As Boolean
        Dim mess2(2048) As Byte
        Dim i As Integer
        Dim j As Integer
        Dim retry As Integer
        Dim Retry2 As Integer
        Dim Lung As Integer
        Dim bloccf As Integer

        readb = New UnsignedChar
        Ok = AbilitaEventMessageReceived
        AbilitaEventMessageReceived = False

        'Cancello i settori
        bloccf = 2048
        For indy = sr.IndyMin - (sr.IndyMin Mod bloccf) To sr.IndyMax Step bloccf
            RaiseEvent Status("Cancel in progress Address[" & Hex(indy + offset) & "h," & Hex(sr.IndyMax + offset) & "h]")
            Retry2 = 0

            'tenta la cancellazione con retry
            For retry = 0 To 1
                If FlashProgCancellaSector(indy + offset) Then
                    'Se scrivo ok esco subito per il ciclo For dei settori
                    Exit For
                Else
                    'Se non ha scritto provo ancora
                    RaiseEvent Status("Cancel in progress rety" & retry.ToString)
                    Retry2 += 1
                End If
            Next

            'Se bloccf ha l'errore esce
            If Retry2 > 1 Then
                AbilitaEventMessageReceived = Ok
                Return False
            End If
        Next


        bloccf = PacketLength
        For indy = sr.IndyMin - (sr.IndyMin Mod bloccf) To sr.IndyMax Step bloccf
            RaiseEvent Status("Write in progress Address[" & Hex(indy + offset) & "h," & Hex(sr.IndyMax + offset) & "h]")
            ' Fills bloccf + 1 bytes into mess, while FlashProgProgBytes sends bloccf of them.
            For i = 0 To bloccf

                sr.LeggiByteSrec(indy + i, readb)
                mess(i) = CByte(readb.Value)

            Next
            Retry2 = 0
            For retry = 0 To 1
                If FlashProgProgBytes(indy + offset, mess, bloccf) Then
                    Exit For
                Else
                    Retry2 += 1
                End If
            Next
            If Retry2 > 1 Then
                AbilitaEventMessageReceived = Ok
                Return False
            End If

        Next indy
        ' The verify pass below reuses bloccf, which still holds PacketLength from the programming
        ' pass.
        Thread.Sleep(1)
        If verify Then
            For indy = sr.IndyMin - (sr.IndyMin Mod bloccf) To sr.IndyMax Step bloccf
                For i = 0 To bloccf
                    sr.LeggiByteSrec(indy + i, readb)
                    mess(i) = CByte(readb.Value)
                Next
                Retry2 = 0
                RaiseEvent Status("Verify in progress Address[" & Hex(indy + offset) & "h," & Hex(sr.IndyMax + offset) & "h]")
                For retry = 0 To 1
                    If Not LeggiIndyRAM(mess2, Lung, indy + offset, bloccf) Then
                        RaiseEvent Status("Verify in progress retry " & retry.ToString)
                        Retry2 += 1
                    Else
                        For j = 0 To bloccf - 1
                            If mess(j) <> mess2(j) Then
                                Retry2 += 1
                                GoTo ferr2
                            End If
                        Next
                        Exit For
                    End If
ferr2:
                Next
                If Retry2 > 1 Then
                    AbilitaEventMessageReceived = Ok
                    Return False
                End If
            Next indy

        End If


        AbilitaEventMessageReceived = Ok
        Return True

    End Function
#End Region

    ''' <summary>
    ''' Each of these operational messages sends only the low byte of its argument as a one-byte
    ''' payload.
    ''' </summary>
    Public Function MessOpEseguiAzioni(ByVal az As Integer) As Boolean
        Dim mess(5) As Byte


        mess(0) = CByte(az And &HFF)
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_op.ESEGUI_AZIONI), mess, 1, PrioritaInvio485.LowPriority, 3)
    End Function

    Public Function MessOpInvioAnalog(ByVal num As Integer) As Boolean
        Dim mess(5) As Byte


        mess(0) = CByte(num And &HFF)
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_op.INVIO_ANALOGICO_PROG), mess, 1, PrioritaInvio485.LowPriority, 3)
    End Function

    Public Function MessOpGeneraEvento(ByVal az As Integer) As Boolean
        Dim mess(5) As Byte


        mess(0) = CByte(az And &HFF)
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_op.GENERA_EVENTO), mess, 1, PrioritaInvio485.LowPriority, 3)
    End Function


    'num_out: variabile che conterrà gli out che è possibile inseriredal programma
    Public Function MessOpModificaUsciteDigit(ByVal out As String, ByVal mask As String, ByVal num_out As Integer) As Boolean
        'Function che gestisce per questa scheda
        Dim num_byte As Integer
        ' Uses the character codes of out and mask as raw bytes; each string must have at least
        ' num_byte characters and each character must map to a value below 256.
        Dim value As Integer
        Dim ptr_mess As Integer
        Dim i As Integer
        Dim mess() As Byte

        ' One byte per 8 outputs, rounded up: 12 outputs give 2 bytes and a 4-byte payload out0
        ' mask0 out1 mask1.
        If num_out Mod 8 = 0 Then
            num_byte = num_out \ 8
        Else
            num_byte = (num_out \ 8) + 1
        End If

        ReDim mess(num_byte * 2 - 1)
        ptr_mess = 0
        For i = 0 To num_byte - 1
            mess(ptr_mess) = CByte(Asc(out.Substring(i, 1)))
            ptr_mess += 1
            mess(ptr_mess) = CByte(Asc(mask.Substring(i, 1)))
            ptr_mess += 1
        Next
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_op.MODIFICA_USCITE_DIGITALI), mess, mess.Length, PrioritaInvio485.LowPriority, 3)
    End Function

    ''' <summary>
    ''' Takes 4 characters of out per analog output as 4 raw bytes, so out must have num_out * 4
    ''' characters; 2 outputs send 8 bytes.
    ''' </summary>
    Public Function MessOpModificaUsciteAnalogiche(ByVal out As String, ByVal num_out As Integer) As Boolean
        Dim i As Integer
        Dim mess() As Byte
        Dim Ptrmess As Integer
        Dim ptr As Integer

        ReDim mess(num_out * 4 - 1)

        Ptrmess = 0
        ptr = 0
        For i = 0 To num_out - 1

            mess(Ptrmess) = CByte(Asc(out.Substring(ptr, 1)))
            Ptrmess += 1
            ptr += 1

            mess(Ptrmess) = CByte(Asc(out.Substring(ptr, 1)))
            Ptrmess += 1
            ptr += 1

            mess(Ptrmess) = CByte(Asc(out.Substring(ptr, 1)))
            Ptrmess += 1
            ptr += 1

            mess(Ptrmess) = CByte(Asc(out.Substring(ptr, 1)))
            Ptrmess += 1
            ptr += 1

        Next
        Return invia_messaggio(id_PC, id_Periferica, CInt(enum_mess_op.MODIFICA_USCITE_ANALOGICHE), mess, mess.Length, PrioritaInvio485.LowPriority, 3)
    End Function


#Region "Funzioni invio e rcezione del messaggio indyprotocol-rs232-485"
    '********Funzioni di Xor di tutti i byte della stringa
    Private Function Exor(ByVal s() As Byte, ByVal numbyte As Integer, ByVal StringaConDoppiDLE As Boolean) As Byte
        Dim c As Byte
        Dim ris As Byte
        Dim i As Integer

        Try
            ris = &H0
            For i = 0 To numbyte - 1
                c = s(i)

                ris = ris Xor c

                If c = DLE And StringaConDoppiDLE Then
                    i = i + 1
                End If
            Next
            Exor = ris
        Catch
            MsgBox("Errore")
        End Try
    End Function

    '*************Funzione che raddoppia in una stringa di caratteri se stessa se trova DLE
    Private Sub Raddoppia_DLE(ByRef s() As Byte, ByRef numcar As Integer)
        Dim i As Integer
        Dim car As Byte
        Dim s2(numcar * 2) As Byte
        Dim ptr2 As Integer

        ptr2 = 0
        For i = 1 To numcar

            car = s(i - 1)
            s2(ptr2) = car
            ptr2 += 1

            If car = DLE Then
                s2(ptr2) = car

                ptr2 += 1
            End If

        Next
        For i = 0 To ptr2 - 1
            s(i) = s2(i)
        Next
        numcar = ptr2
    End Sub

    '****Invia il messaggio Secondo il protocollo Indy Monitor
    'Chiamante 
    Public Function invia_messaggio(ByVal chiamante As Long, ByVal Chiamato As Long, ByVal tipo_mess As Integer, ByVal tipoPrior As PrioritaInvio485, ByVal Retry As Integer) As Boolean
        Dim mess() As Byte
        Return invia_messaggio(chiamante, Chiamato, tipo_mess, mess, 0, tipoPrior, Retry)
    End Function


    ''' <summary>
    ''' Frame layout before escaping is [ACK 0 in Type_232] caller(3) called(3) type(2) data, all
    ''' big-endian. For caller &amp;HFFFFFE, called 2 and type &amp;H600 in Type_485 the result is
    ''' 10 02 FF FF FE 00 00 02 06 00 10 03 FA, since the XOR of the eight bytes is FA. The check
    ''' byte itself is not escaped. Returns InviaStringa's result.
    ''' </summary>
    Public Function invia_messaggio(ByVal chiamante As Long, ByVal Chiamato As Long, ByVal tipo_mess As Integer, ByVal mess() As Byte, ByVal Numbytemess As Integer, ByVal tipoPrior As PrioritaInvio485, ByVal Retry As Integer) As Boolean
        Dim BCC As Byte
        Dim m As messaggio
        Dim buff(2048) As Byte
        Dim ptrvett As Integer
        Dim i As Integer

        ptrvett = 0
        If TipeConn232_485 = TipoSer.Type_485 Then      'modalità PC non strett
        ElseIf TipeConn232_485 = TipoSer.Type_232 Then
            buff(ptrvett) = ACK
            ptrvett += 1
            buff(ptrvett) = &H0
            ptrvett += 1
        End If

        buff(ptrvett) = CByte(chiamante >> 16 And &HFFL)
        ptrvett += 1
        buff(ptrvett) = CByte(chiamante >> 8 And &HFFL)
        ptrvett += 1
        buff(ptrvett) = CByte(chiamante And &HFFL)
        ptrvett += 1

        buff(ptrvett) = CByte(Chiamato >> 16 And &HFFL)
        ptrvett += 1
        buff(ptrvett) = CByte(Chiamato >> 8 And &HFFL)
        ptrvett += 1
        buff(ptrvett) = CByte(Chiamato And &HFFL)
        ptrvett += 1

        buff(ptrvett) = CByte(tipo_mess >> 8 And &HFF)
        ptrvett += 1
        buff(ptrvett) = CByte(tipo_mess And &HFF)
        ptrvett += 1

        ' buff holds 2049 bytes and doubling DLEs can grow the frame, so header plus data must
        ' stay well below that size.
        For i = 0 To Numbytemess - 1
            buff(i + ptrvett) = mess(i)
        Next
        Numbytemess += ptrvett

        Raddoppia_DLE(buff, Numbytemess)                                                    'Raddoppia i DLE

        BCC = Exor(buff, Numbytemess, True)                                                 'Calcola L'Exor; True se vuole che si esca con i doppi DLE; False con i Singoli;

        ' Each insert returns a new array one element longer, so the DLE and STX prefixes fit
        ' without overwriting the escaped payload.
        buff = inseriscielemento(buff, Numbytemess, 0, DLE)    '*** Inserimento del DLE di partenza 
        buff = inseriscielemento(buff, Numbytemess, 1, STX)    '*** Inserimento di STX

        buff(Numbytemess) = DLE
        Numbytemess += 1
        buff(Numbytemess) = ETX
        Numbytemess += 1
        buff(Numbytemess) = BCC
        Numbytemess += 1
        ' Old responses are discarded before an acknowledged send so a stale one cannot answer the
        ' new request. Single-attempt sends, such as the broadcast in RichiestaListaPerif, keep
        ' the queue.
        If Retry <> 1 Then
            While collrisposte.Count <> 0
                collrisposte.RemoveAt(0)
            End While
        Else
            'Cancello da quale messaggio di risposta aspetto
        End If
        ' Set before transmitting so an ACK that arrives during InviaStringa's wait is already
        ' matched against this destination.
        LastChiamato = Chiamato
        Return InviaStringa(buff, Numbytemess, Retry)
        'Fa cominciare il messaggio IndyMon

    End Function

#End Region

#Region "Invio Ack fuori dal thread di analisi della seriale di ricezione"
    ''' <summary>
    ''' Builds the acknowledgement sent to the peripheral: just DLE ACK in Type_232 mode, or a full
    ''' frame with type tipo_mess and no data in Type_485 mode. It writes straight to the port, so
    ''' it does not wait on InviaStringa's lock or on TimerAttesaInvioMessaggio. Returns False if
    ''' Write throws.
    ''' </summary>
    Private Function invia_acknack(ByVal chiamante As Long, ByVal Chiamato As Long, ByVal tipo_mess As Integer) As Boolean
        Dim bcc As Byte
        Dim ptr As Integer
        Dim buff(2048) As Byte
        Dim toinv() As Byte

        If TipeConn232_485 = TipoSer.Type_232 Then

            buff(0) = DLE
            buff(1) = ACK

            ptr = 2
        Else

            buff(0) = CByte(chiamante >> 16 And &HFFL)
            buff(1) = CByte(chiamante >> 8 And &HFFL)
            buff(2) = CByte(chiamante And &HFFL)


            buff(3) = CByte(Chiamato >> 16 And &HFFL)
            buff(4) = CByte(Chiamato >> 8 And &HFFL)
            buff(5) = CByte(Chiamato And &HFFL)

            buff(6) = CByte(tipo_mess >> 8 And &HFF)
            buff(7) = CByte(tipo_mess And &HFF)

            ptr = 8

            Raddoppia_DLE(buff, ptr)
            bcc = Exor(buff, ptr, True)

            buff = inseriscielemento(buff, ptr, 0, DLE)    '*** Inserimento del DLE di partenza 
            buff = inseriscielemento(buff, ptr, 1, STX)    '*** Inserimento di STX

            buff(ptr) = DLE
            ptr += 1
            buff(ptr) = ETX
            ptr += 1
            buff(ptr) = bcc
            ptr += 1
        End If

        ' Marks the line busy before and after the write, so InviaStringa's waits keep sleeping 0
        ' ms.
        TempoPrioritaThreadLetturaCars = Now()
        PrioritaThreadLetturaCars = 0

        ReDim toinv(ptr - 1)
        Array.Copy(buff, 0, toinv, 0, ptr)
        Try
            loc485.Write(toinv)
        Catch ex As Exception
            Return False
        End Try

        TempoPrioritaThreadLetturaCars = Now()
        PrioritaThreadLetturaCars = 0
        Return True
    End Function

    ''' <summary>
    ''' Takes frames from the head of the collection until it is empty. It acknowledges each
    ''' non-ACK, non-broadcast frame addressed to this PC unless in monitor mode, then acts on the
    ''' type: &amp;H17 responses go to collrisposte, &amp;H16 and &amp;H19 become Status text, and
    ''' every other type is dropped.
    ''' </summary>
    Private Sub analizza_messaggio(ByVal mes As ClsCollectionMessaggi)
        Dim i As Integer
        Dim mc As ClsCollectionMessaggi.messaggiocompleto
        Dim messdebug As String

        While mes.Count <> 0
            mc = mes.Item(0)
            'Invio Ack per tutti messaggi tranne che per gli Ack
            If mc.tipomess <> ACK AndAlso mc.Chiamato <> INDY_BROADCAST Then
                If OnlyNetMonitor = False Then
                    ' Caller and called are swapped so the ACK goes from this PC back to the
                    ' sender.
                    If mc.Chiamato = id_PC Then invia_acknack(mc.Chiamato, mc.Chiamante, ACK)
                End If

            End If

            Select Case mc.tipomess

                Case &H17
                    collrisposte.Add(mc)

                Case &H16
                    RaiseEvent Status("Message not implemented in this peripheral")

                Case &H19
                    'debug
                    messdebug = ""
                    ' The debug text starts after the 8 header bytes, with each byte turned into
                    ' one character.
                    For i = 8 To mc.lenmessorig - 1
                        messdebug &= Convert.ToChar(mc.messorig(i))
                    Next
                    RaiseEvent Status(messdebug)


                Case enum_mess_spont.ALLARMEDIGIT

            End Select
            mes.RemoveAt(0)
        End While
    End Sub



#End Region

    ''' <summary>
    ''' Polls collrisposte every 1 ms for up to 1.5 seconds (10,000 ticks per ms times 1500). The
    ''' first response whose first two data bytes form TipoMessDaRicevere is copied out and removed;
    ''' responses of other types stay queued for other callers.
    ''' </summary>
    Private Function LeggirispostaGenericaDiMessaggio(ByRef StrRet() As Byte, ByRef numbytes As Integer, ByVal TipoMessDaRicevere As Integer, ByVal solodati As Boolean) As Boolean
        Dim timeout As Long

        timeout = Now.Ticks
        Dim i As Integer
        Dim mess As ClsCollectionMessaggi.messaggiocompleto
        Dim tipomess As Integer
        Dim count As Integer

        While Now.Ticks < timeout + 10000 * 1500
            Thread.Sleep(1)
            If collrisposte.Count <> 0 Then
                For count = 0 To collrisposte.Count - 1
                    mess = collrisposte.Item(count)
                    ' A response with fewer than two data bytes carries no type and is skipped.
                    If mess.lenrisp >= 2 Then
                        tipomess = mess.risp(0)
                        tipomess <<= 8
                        tipomess = tipomess + mess.risp(1)

                        If tipomess = TipoMessDaRicevere Then
                            If solodati = True Then
                                ' With solodati the data after the two type bytes is copied.
                                ' Otherwise the whole stored message is copied. numbytes is
                                ' the number of bytes copied. StrRet must already be large
                                ' enough.
                                Array.Copy(mess.risp, 2, StrRet, 0, mess.lenrisp - 2)
                            Else
                                Array.Copy(mess.messorig, StrRet, mess.messorig.GetUpperBound(0) + 1)
                            End If
                            numbytes = If(solodati, mess.lenrisp - 2, mess.lenmessorig)
                            collrisposte.RemoveAt(count)
                            Return True
                        End If
                    End If
                Next
            End If
        End While
        'timeout non ha ritornato il messaggio cercato;
        Return False
    End Function


    ''' <summary>
    ''' Gathers every response of the given type into a list, each copied as the whole stored
    ''' message. Each inner call can itself wait up to 1.5 seconds. Returns True when at least one
    ''' response was found.
    ''' </summary>
    Private Function LeggiListarispostediMessaggio(ByRef List() As ClsCollectionByte, ByVal TipoMessDaRicevere As Integer, ByVal timeoutms As Integer) As Boolean
        Dim StrRet(1024) As Byte
        Dim timeout As Long
        Dim numbyte As Integer
        Dim ntrovati As Integer
        Dim i As Integer

        timeout = Now.Ticks
        List = Nothing
        Dim ii As Integer

        ii = 0
        ntrovati = 0
        ' The deadline is reset each time a matching response is taken, so collection ends only
        ' after timeoutms passes with no new one.
        While Now.Ticks < timeout + timeoutms * 10000L
            Thread.Sleep(1)
            If collrisposte.Count <> 0 Then
                'Controllo sul numero di messaggio del messaggio arrivato
                If LeggirispostaGenericaDiMessaggio(StrRet, numbyte, TipoMessDaRicevere, False) Then
                    ' The list grows by one element per response, and each element is a new
                    ' ClsCollectionByte that holds only that response's bytes.
                    ReDim Preserve List(ii)
                    List(ii) = New ClsCollectionByte
                    List(ii).Clear()

                    List(ii).Add(StrRet, numbyte)
                    ntrovati += 1
                    ii += 1
                    timeout = Now.Ticks
                End If
            End If
        End While

        If ntrovati Then Return True

        Return False
    End Function


#Region "Funzioni per la trasmissione RS2324_485"

    ''' <summary>
    ''' Serializes all senders through the Static flag trasmissione, then makes up to Retry
    ''' attempts. Each attempt first waits until 2 seconds after TimerAttesaInvioMessaggio. With
    ''' Retry 1 the frame is written once and True is returned without waiting for an ACK. Otherwise
    ''' each attempt waits up to 2 seconds for AckReceived, and a NACK ends the wait early. Three
    ''' unanswered attempts take about 6 seconds plus the 10 ms pauses. A Write exception returns
    ''' False at once, and Retry 0 returns False without sending.
    ''' </summary>
    Private Function InviaStringa(ByVal st2() As Byte, ByVal numbyte As Integer, ByVal Retry As Integer) As Boolean
        Static trasmissione As Boolean
        Dim x As Long
        Dim z As Integer
        Dim err As Boolean
        Dim buff(numbyte - 1) As Byte

        While trasmissione
            Thread.Sleep(PrioritaThreadLetturaCars)
        End While
        trasmissione = True

        ' Cleared once before the attempts, so an ACK arriving late for an earlier attempt still
        ' counts for a later one.
        AckReceived = False
        For z = 0 To Retry - 1
            While Now.Ticks < TimerAttesaInvioMessaggio + 20000000
                Thread.Sleep(PrioritaThreadLetturaCars)
            End While

            ' NACK is cleared per attempt only for acknowledged sends; a single-attempt send never
            ' reads it.
            If Retry <> 1 Then
                NAckReceived = False
            End If

            If z <> 0 Then
                RaiseEvent Status("Retry num " & z.ToString)
                Thread.Sleep(10)
            End If

            PrioritaThreadLetturaCars = 0
            TempoPrioritaThreadLetturaCars = Now()

            If Retry = 1 Then
                Array.Copy(st2, 0, buff, 0, numbyte)
                Try
                    TempoPrioritaThreadLetturaCars = Now()
                    PrioritaThreadLetturaCars = 0
                    loc485.Write(buff)

                Catch ex As Exception
                    PrioritaThreadLetturaCars = 1
                    trasmissione = False
                    Return False
                End Try
                trasmissione = False
                Return True
            Else
                Array.Copy(st2, 0, buff, 0, numbyte)
                Try
                    TempoPrioritaThreadLetturaCars = Now()
                    PrioritaThreadLetturaCars = 0
                    loc485.Write(buff)

                Catch ex As Exception
                    PrioritaThreadLetturaCars = 1
                    trasmissione = False
                    Return False
                End Try

                'Attende Ack per il timeout
                x = Now.Ticks

                While Now.Ticks < x + 20000000
                    If AckReceived Then
                        'ritorna Ack in tempo
                        trasmissione = False
                        Return True
                    End If
                    If NAckReceived Then
                        Exit While
                    End If
                    Thread.Sleep(1)
                End While
            End If
        Next
        trasmissione = False
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Returns a new array one element longer than s, with valore placed before s(indice) and
    ''' numbytes raised by one. Only the first numbytes bytes are copied; if indice is not below
    ''' numbytes nothing is inserted, but numbytes still grows.
    ''' </summary>
    Private Function inseriscielemento(ByVal s() As Byte, ByRef numbytes As Integer, ByVal indice As Integer, ByVal valore As Byte) As Byte()
        Dim stb(s.Length) As Byte
        Dim ptr As Integer
        Dim i As Integer

        ptr = 0
        For i = 0 To numbytes - 1
            If i = indice Then
                stb(ptr) = valore
                ptr += 1
            End If
            stb(ptr) = s(i)
            ptr += 1
        Next
        numbytes += 1
        Return stb
    End Function

    ''' <summary>
    ''' Builds a 24-bit big-endian value: bytes 01 02 03 give &amp;H010203 = 66051.
    ''' </summary>
    Private Function ConvertiStrInAddr(ByVal s0 As Byte, ByVal s1 As Byte, ByVal s2 As Byte) As Long
        Dim temp As Long
        temp = CInt(s0)
        temp <<= 8
        temp = temp + CInt(s1)
        temp <<= 8
        temp = temp + CInt(s2)
        Return temp
    End Function

    ''' <summary>
    ''' Writes a timestamp header "h:m.s,ms W[" or "R[" only when the direction changes from the
    ''' previous call, which the Static Modify_dbg remembers, then writes the character through
    ''' printdebug.
    ''' </summary>
    Private Sub leggiscrivicardebug(ByVal car As String, ByVal scritt As Boolean)
        Static Modify_dbg As Boolean
        Dim time As DateTime

        'Scritt = true allora debug di scrittura altrimenti è di lettura
        If scritt Then
            If Modify_dbg = False Then
                Modify_dbg = True
                time = Now
                printdebug(vbCr & vbLf & time.Hour & ":" & time.Minute & "." & time.Second & "," & time.Millisecond & " W[")
            End If
        Else
            If Modify_dbg = True Then
                Modify_dbg = False
                time = Now
                printdebug(vbCr & vbLf & time.Hour & ":" & time.Minute & "." & time.Second & "," & time.Millisecond & " R[")
            End If
        End If
        printdebug(car)

    End Sub

    Private Sub printdebug(ByVal mess As String)
    End Sub

End Class
