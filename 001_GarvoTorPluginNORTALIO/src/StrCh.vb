' StrCh holds the settings of one radio channel: transmit and receive frequencies, power, tone
' codes, a name, a three-character display label, scanner flags, and a bit string linking the
' channel to events. The constructor builds two parallel lookup collections that pair each display
' symbol with a code, then resets every field through inizializza and Clearall. Clearall, Clona
' and AbilitaDisabilitaAss act on this instance. CorrezioneAutomAbilAss, ControllaValidita,
' SalvaLeggiDBCanaliStrutt and WriteReadSrecord act on all 256 channels of the structure passed to
' them. The shared convention is that channel ch is collection item ch + 1 and event bit n refers
' to Eventi item n + 1.
Option Strict Off
Option Explicit On

Public Class StrCh
    ''' <summary>
    ''' Holds one code per display symbol. Position i here pairs with position i in simboli_display,
    ''' and that shared position is the only link between a symbol and its code, both when writing
    ''' and when reading.
    ''' </summary>
    Dim numeri_display As CollectionRENRILIO
    ''' <summary>
    ''' A value of zero means the frequency is unset. CorrezioneAutomAbilAss, ControllaValidita and
    ''' the scanner logic treat a channel as complete only when freq_tx and freq_rx are both
    ''' nonzero. WriteReadSrecord stores frequencies as steps of 6250.
    ''' </summary>
    Public freq_tx As New UnsignedLong
    Public freq_rx As New UnsignedLong
    Public Potenza As New UnsignedChar
    Public NomeCH As String
    Public display_2 As String
    ''' <summary>
    ''' Clearall sets both tone codes to 39. WriteReadSrecord writes a tx_sub of 39 into its 6-bit
    ''' field as 63, and when reading it clamps any tx_sub above 39 back to 39.
    ''' </summary>
    Public tx_sub As New UnsignedLong
    Public rx_sub As New UnsignedLong
    ''' <summary>
    ''' Bit string with one bit per event, bits 0 to 179, where bit n links the channel to Eventi
    ''' item n + 1. Clearall makes it 25 zero characters, so bit reads and writes always find a
    ''' string of that length.
    ''' </summary>
    Public Associazione As String
    Public canalizzazione As New UnsignedChar
    Public Tone_Set As New UnsignedChar
    Public canale_abilitato As New UnsignedChar
    ''' <summary>
    ''' WriteReadSrecord sets 1 when the middle display byte has its high bit set and 2 when the
    ''' right display byte has its high bit set. Otherwise the value is 0.
    ''' </summary>
    Public dir_rip As New UnsignedChar
    Public tipo_aggancio_scanner As New UnsignedChar
    ''' <summary>
    ''' Clearall sets this to 255, but WriteReadSrecord keeps only one bit of it per channel. On
    ''' read, enabled channels therefore get 0 or 1.
    ''' </summary>
    Public canale_tx_scanner As New UnsignedChar
    ''' <summary>
    ''' Two-character bit strings. Bits 0 to 9 record membership in, or priority for, scanner groups
    ''' 0 to 9.
    ''' </summary>
    Public ScannerGruppi As String
    Public ScannerPriorita As String

    ''' <summary>
    ''' Holds the symbols that the codes in numeri_display stand for, keyed and ordered the same
    ''' way.
    ''' </summary>
    Public simboli_display As CollectionRENRILIO

    Public Sub New()
        ' Both arrays have 32 entries. They must stay the same length and order, because lookups
        ' find an index in one collection and read the same index in the other.
        Dim s_strutt() As Integer = {63, 6, 91, 79, 102, 109, 125, 7, 127, 111, 119, 124, 88, 94, 121, 113, 111, 116, 4, 56, 17, 84, 92, 115, 103, 80, 109, 120, 62, 118, 110, 0}
        Dim s_disp() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "L", "@@@@@", "N", "O", "P", "Q", "R", "S", "T", "U", "X", "Y", " "}
        Dim i As Long
        numeri_display = New CollectionRENRILIO
        simboli_display = New CollectionRENRILIO

        numeri_display.Clearall()
        ' The key is the index written as a string. FindCar results are compared with -1 elsewhere
        ' in the class, which is treated as "not found".
        For i = 0 To UBound(s_strutt)
            numeri_display.Add(s_strutt(i), CStr(i))
        Next i

        simboli_display.Clearall()
        For i = 0 To UBound(s_disp)
            simboli_display.Add(s_disp(i), CStr(i))
        Next i

        ' Gives a new instance the same default values that Clearall restores later.
        Call inizializza()
    End Sub

    Public Sub inizializza()
        Call Clearall()
    End Sub

    ''' <summary>
    ''' Restores the default value of every field. The string fields get fixed lengths of zero
    ''' characters so that later bit operations have room. Any exception is passed to
    ''' ControllaErrori instead of propagating.
    ''' </summary>
    Public Sub Clearall()
        Dim i As Integer

        Try
            freq_tx.value = 0
            freq_rx.value = 0

            canale_abilitato.Value = 0

            ScannerGruppi = ""
            ScannerPriorita = ""
            ' Two zero characters each, enough to hold the 10 group bits read and written by
            ' WriteReadSrecord.
            For i = 0 To 1
                ScannerGruppi = ScannerGruppi & Chr(0)
                ScannerPriorita = ScannerPriorita & Chr(0)
            Next i

            Associazione = ""
            ' Twenty-five zero characters, which cover the 180 event bits that the other methods
            ' address.
            For i = 0 To 24
                Associazione = Associazione & Chr(0)
            Next i

            NomeCH = ""
            ' Three blanks, matching the three-character width that CarattereVisuPerNumeroni and
            ' WriteReadSrecord pad or cut labels to.
            display_2 = "   " 'modificato da program.filll(3)

            tx_sub.value = 39
            rx_sub.value = 39

            Tone_Set.Value = 0

            Potenza.Value = 0

            canalizzazione.Value = 0

            dir_rip.Value = 0

            tipo_aggancio_scanner.Value = 0
            canale_tx_scanner.Value = 255

        Catch
            Call ControllaErrori("Sub Clearall of Class StrCh")
        End Try
    End Sub

    ''' <summary>
    ''' Copies every channel field into Destinazione by assigning values into its own wrapper
    ''' objects, so the two instances do not share UnsignedLong or UnsignedChar objects afterwards.
    ''' The display lookup collections are not copied, and Destinazione keeps the ones built by its
    ''' own constructor.
    ''' </summary>
    Public Sub Clona(ByVal Destinazione As StrCh)
        Dim i As Long

        Try
            Destinazione.freq_tx.value = freq_tx.value
            Destinazione.freq_rx.value = freq_rx.value

            Destinazione.canale_abilitato.Value = canale_abilitato.Value

            Destinazione.ScannerGruppi = ScannerGruppi
            Destinazione.ScannerPriorita = ScannerPriorita
            For i = 0 To 17
                Destinazione.ScannerGruppi = ScannerGruppi
                Destinazione.ScannerPriorita = ScannerPriorita
            Next i

            Destinazione.Associazione = Associazione
            For i = 0 To 24
                Destinazione.Associazione = Associazione
            Next i

            Destinazione.NomeCH = NomeCH
            Destinazione.display_2 = display_2

            Destinazione.tx_sub.value = tx_sub.value
            Destinazione.rx_sub.value = rx_sub.value
            Destinazione.Tone_Set.Value = Tone_Set.Value

            Destinazione.Potenza.Value = Potenza.Value

            Destinazione.canalizzazione.Value = canalizzazione.Value

            Destinazione.dir_rip.Value = dir_rip.Value

            Destinazione.tipo_aggancio_scanner.Value = tipo_aggancio_scanner.Value
            Destinazione.canale_tx_scanner.Value = canale_tx_scanner.Value
        Catch
            Call ControllaErrori("Sub Clona of Class StrCh")
        End Try
    End Sub


    'funzioni di compatibilità tra firmware
    Public Sub CorrezioneAutomAbilAss(ByRef strutt As Parametri_Radio_Cassetto)
        ' This clears association bits that point at events whose evento is 0, and clears all 180
        ' bits of a channel missing either frequency. Channels 1..256 are visited.
        Dim i As Long
        Dim nser As Long
        Dim temp As String
        Try
            For i = 0 To 255
                If i < 256 Then
                    ' Only channels with both frequencies set keep association bits, and then only
                    ' those bits whose event is in use. Example: a channel with freq_rx 145600000
                    ' but freq_tx 0 goes to the Else branch and loses all 180 bits.
                    If strutt.Canali.Item(i + 1).freq_rx.Value <> 0 And strutt.Canali.Item(i + 1).freq_tx.Value <> 0 Then
                        For nser = 0 To 179
                            If nser < 180 Then
                                ' Bit nser of the channel's Associazione refers to Eventi item
                                ' nser + 1. An evento of 0 marks that event as unused.
                                If Binary.LeggiBitStringa(strutt.Canali.Item(i + 1).Associazione, nser, 1) <> 0 Then
                                    If strutt.Eventi.Item(nser + 1).evento = 0 Then
                                        ' The bit is written into a copy and the copy is stored
                                        ' back into the channel, so the change reaches the object
                                        ' held in strutt.
                                        temp = strutt.Canali.Item(i + 1).Associazione
                                        Binary.ScriviBitStringa(temp, nser, 1, 0)
                                        strutt.Canali.Item(i + 1).Associazione = temp
                                    End If
                                End If
                            End If
                        Next nser
                    Else
                        For nser = 0 To 179
                            temp = strutt.Canali.Item(i + 1).Associazione
                            Binary.ScriviBitStringa(temp, nser, 1, 0)
                            strutt.Canali.Item(i + 1).Associazione = temp
                        Next nser
                    End If
                End If
            Next i
        Catch
            Call ControllaErrori("Sub CorrezioneAutomAbilAss of Class StrCh")
        End Try
    End Sub

    ''' <summary>
    ''' Sets or clears event bit ass in this channel's Associazione. Example: ass 5 with var True
    ''' sets bit 5, which links the channel to Eventi item 6 under the convention used by
    ''' ControllaValidita.
    ''' </summary>
    Public Sub AbilitaDisabilitaAss(ByVal ass As Long, ByVal var As Boolean)
        Dim temp As String
        Try
            temp = Associazione
            If var = False Then
                Binary.ScriviBitStringa(temp, ass, 1, 0) 'disabilitazione associazione canale/evento
            Else
                Binary.ScriviBitStringa(temp, ass, 1, 1) 'abilitazione associazione canale/evento
            End If
            Associazione = temp
        Catch
            Call ControllaErrori("Sub AbilitaDisabilitaAss of Class StrCh")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the display code for one position of a three-character label. The label is padded on
    ''' the left with blanks or cut to three characters, then reversed, so Canalepass 0 picks the
    ''' last character. Example: "12A" becomes "A21", so position 2 gives "1", position 1 gives "2"
    ''' and position 0 gives "A". The symbol's index in simboli_display is used directly as the
    ''' index into numeri_display.
    ''' </summary>
    Private Function CarattereVisuPerNumeroni(ByVal ValPass As String, ByVal Canalepass As Long) As String
        Dim tempo As String
        Dim num_car As Long

        Try
            ' Example: "7" becomes "  7", so positions 1 and 2 are blanks and position 0 is "7".
            If Len(ValPass) < 3 Then
                tempo = Space(3 - Len(ValPass)) & (ValPass)
            Else
                tempo = Mid(ValPass, 1, 3)
            End If
            'servono i numeri in "reverse" nel file di configurazione e non vengono visualizzati correttamente 
            'anche nella gestione locale
            tempo = Reverse(tempo)
            CarattereVisuPerNumeroni = ""
            num_car = simboli_display.FindCar(Mid(tempo, Canalepass + 1, 1))
            ' A character that has no entry in the symbol table falls back to the blank's index,
            ' so every label character produces some code.
            If num_car = -1 Then num_car = simboli_display.FindCar(" ")
            num_car = numeri_display.item(num_car)
            CarattereVisuPerNumeroni = Chr(num_car)

        Catch
            Call ControllaErrori("Function CarattereVisuPerNumeroni of Class StrCh")
        End Try
    End Function

    ''' <summary>
    ''' Returns False and adds one entry to Lista for the first problem found, then stops. The first
    ''' check fails when no channel has canale_abilitato set. The second fails when a channel with
    ''' both frequencies set has an association bit for an event whose evento is 0. Otherwise the
    ''' result stays True.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim canalepresente As Boolean
        Dim i As Long
        Dim ncanale As Long
        Dim temp As Long
        Dim nserv As Long
        Dim valTemp As Object

        ControllaValidita = True
        Try
            For i = 0 To 255
                ' The search stops at the first enabled channel, because one enabled channel is
                ' enough to pass this check.
                If strutt.Canali.Item(i + 1).canale_abilitato.Value <> 0 Then
                    canalepresente = True
                    Exit For
                End If
            Next i

            If canalepresente = False Then
                Call Lista.AddError(LeggiStr(36, "PagErrori"), 12, 1)
                ControllaValidita = False
                Exit Function
            End If


            For ncanale = 0 To 255
                If strutt.Canali.Item(ncanale + 1).freq_rx.Value <> 0 And strutt.Canali.Item(ncanale + 1).freq_tx.Value <> 0 Then
                    For nserv = 0 To 179
                        ' valTemp is declared As Object, so Associazione is resolved by late
                        ' binding, which Option Strict Off allows.
                        valTemp = strutt.Canali.Item(ncanale + 1)
                        temp = Binary.LeggiBitStringa(valTemp.Associazione, nserv, 1)
                        'estrazione del valore logico dal valore binario-->se eliminato evento ma non associazione vedi funz.aggionala lista
                        'lista secondo combo evento-->se tutto ok valTemp non cambia

                        If temp <> 0 Then
                            If strutt.Eventi.Item(nserv + 1).evento = 0 Then
                                ' The message shows the channel as 1-based (ncanale + 1) and the
                                ' event as the 0-based bit index nserv. The same two values are
                                ' also passed to AddError as strings.
                                Call Lista.AddError(LeggiStr(12, "PagErrori") & " : " & ncanale + 1 & " " & LeggiStr(13, "PagErrori") & " : " & nserv & " " & LeggiStr(14, "PagErrori"), 1, 1, CStr(nserv), CStr(ncanale + 1))
                                ControllaValidita = False
                                Exit Function
                            End If
                        End If
                    Next nserv
                End If
            Next ncanale

        Catch
            Call ControllaErrori("Function ControllaValidita of Class StrCh")
        End Try
    End Function

    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        '09/05/03
        'canalini!!!!
    End Sub

    Public Sub CompatibilitaLettura()
        'dovrebbe essere vuota

    End Sub

    ''' <summary>
    ''' When scrivi is True, the method recreates table nometabella in ds with 17 columns and writes
    ''' one row for each of strutt items 1 to 256, with ID 0 to 255. When scrivi is False, it reads
    ''' every row of the existing table into the channels. It returns True on success and False when
    ''' an exception reaches the Catch. Column names must match between the two branches.
    ''' </summary>
    Public Function SalvaLeggiDBCanaliStrutt(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
        Dim table As DataTable
        Dim Row As DataRow
        Dim Maxrows, ID, i As Long
        Try
            If scrivi = True Then
                table = ClsConf.RicreaTabella(nometabella, ds)

                'Aggiungo i campi alla tabella
                ClsConf.AggiungiCampo("ID", GetType(Integer), table)
                ClsConf.AggiungiCampo("freq_tx", GetType(Integer), table)
                ClsConf.AggiungiCampo("freq_rx", GetType(Integer), table)
                ClsConf.AggiungiCampo("potenza", GetType(Integer), table)
                ClsConf.AggiungiCampo("NomeCh", GetType(String), table)
                ClsConf.AggiungiCampo("display_2", GetType(String), table)
                ClsConf.AggiungiCampo("tx_sub", GetType(Integer), table)
                ClsConf.AggiungiCampo("rx_sub", GetType(Integer), table)
                ClsConf.AggiungiCampo("associazione", GetType(String), table)
                ClsConf.AggiungiCampo("ScannerGruppi", GetType(String), table)
                ClsConf.AggiungiCampo("ScannerPriorita", GetType(String), table)
                ClsConf.AggiungiCampo("canalizzazione", GetType(Integer), table)
                ClsConf.AggiungiCampo("Tone_Set", GetType(Integer), table)
                ClsConf.AggiungiCampo("canale_abilitato", GetType(Integer), table)
                ClsConf.AggiungiCampo("dir_rip", GetType(Integer), table)
                ClsConf.AggiungiCampo("tipo_aggancio_scanner", GetType(Integer), table)
                ClsConf.AggiungiCampo("canale_tx_scanner", GetType(Integer), table)
            Else
                table = ds.Tables(nometabella)
            End If

            'Scansione delle righe della tabella
            If scrivi = False Then
                ' An empty table gives Maxrows -1, so the loop does not run and the result is True
                ' with no channel changed.
                Maxrows = table.Rows.Count - 1
            Else
                ' Writing always produces 256 rows, so strutt must hold at least 256 channel
                ' items.
                Maxrows = 255
            End If
            For ID = 0 To Maxrows
                If scrivi = True Then
                    Row = table.NewRow
                    Row.Item("ID") = ID
                    Row.Item("freq_tx") = strutt.Item(ID + 1).freq_tx.Value
                    Row.Item("freq_rx") = strutt.Item(ID + 1).freq_rx.Value
                    Row.Item("potenza") = strutt.Item(ID + 1).Potenza.Value
                    Row.Item("NomeCh") = strutt.Item(ID + 1).NomeCH
                    Row.Item("display_2") = strutt.Item(ID + 1).display_2
                    Row.Item("tx_sub") = strutt.Item(ID + 1).tx_sub.Value
                    Row.Item("rx_sub") = strutt.Item(ID + 1).rx_sub.Value
                    Row.Item("associazione") = strutt.Item(ID + 1).Associazione
                    Row.Item("ScannerGruppi") = strutt.Item(ID + 1).ScannerGruppi
                    Row.Item("ScannerPriorita") = strutt.Item(ID + 1).ScannerPriorita
                    Row.Item("canalizzazione") = strutt.Item(ID + 1).canalizzazione.Value
                    Row.Item("Tone_Set") = strutt.Item(ID + 1).Tone_Set.Value
                    Row.Item("canale_abilitato") = strutt.Item(ID + 1).canale_abilitato.Value
                    Row.Item("dir_rip") = strutt.Item(ID + 1).dir_rip.Value
                    Row.Item("tipo_aggancio_scanner") = strutt.Item(ID + 1).tipo_aggancio_scanner.Value
                    Row.Item("canale_tx_scanner") = strutt.Item(ID + 1).canale_tx_scanner.Value
                    table.Rows.Add(Row)
                Else
                    ' The target channel comes from the ID column, not from the row's position.
                    ' Example: the first row with ID 10 fills strutt item 11.
                    i = table.Rows(ID).Item("ID")
                    ' Rows whose ID is beyond the last index of the collection are skipped instead
                    ' of raising an error.
                    If i <= strutt.Count - 1 Then
                        strutt.Item(i + 1).freq_tx.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "freq_tx")
                        strutt.Item(i + 1).freq_rx.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "freq_rx")
                        strutt.Item(i + 1).Potenza.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "potenza")
                        strutt.Item(i + 1).NomeCH = ClsConf.LeggiCampoRecordset(table.Rows(ID), "NomeCh")
                        strutt.Item(i + 1).display_2 = ClsConf.LeggiCampoRecordset(table.Rows(ID), "display_2")
                        strutt.Item(i + 1).tx_sub.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "tx_sub")
                        strutt.Item(i + 1).rx_sub.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "rx_sub")
                        strutt.Item(i + 1).Associazione = ClsConf.LeggiCampoRecordset(table.Rows(ID), "associazione")
                        strutt.Item(i + 1).ScannerGruppi = ClsConf.LeggiCampoRecordset(table.Rows(ID), "ScannerGruppi")
                        strutt.Item(i + 1).ScannerPriorita = ClsConf.LeggiCampoRecordset(table.Rows(ID), "ScannerPriorita")
                        strutt.Item(i + 1).canalizzazione.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "canalizzazione")
                        strutt.Item(i + 1).Tone_Set.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "Tone_Set")
                        strutt.Item(i + 1).canale_abilitato.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "canale_abilitato")
                        strutt.Item(i + 1).dir_rip.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "dir_rip")
                        strutt.Item(i + 1).tipo_aggancio_scanner.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "tipo_aggancio_scanner")
                        strutt.Item(i + 1).canale_tx_scanner.Value = ClsConf.LeggiCampoRecordset(table.Rows(ID), "canale_tx_scanner")
                    End If
                End If
            Next ID
            SalvaLeggiDBCanaliStrutt = True
        Catch
            Call ControllaErrori("Function SalvaLeggiDBCanaliStrutt of Class StrCh")
            SalvaLeggiDBCanaliStrutt = False
        End Try
    End Function


    ''' <summary>
    ''' With scrivi True, each per-channel field of the 256 channels in Loc_strutt.Canali is packed
    ''' into a zeroed bit string of a fixed width and stored under a named field of LocalMapSrec.
    ''' With scrivi False, the same named fields are fetched into tempstr and unpacked. The read
    ''' branch loads tab_canali_abil first, because every later table fills only enabled channels
    ''' and gives the others defaults. Field names and bit widths must match in both branches: 1,
    ''' 14, 14, 1, 2, 17 bytes, 6, 6, 3, 1, 2, then 180 bits per channel.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef Loc_strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        Dim tempstr As String
        Dim tempstr2 As String
        Dim tempstr3 As String
        Dim tempvisu As String
        Dim temp As String
        Dim chsc_strutt As Long
        Dim frequenza_tx As Long
        Dim frequenza_rx As Long
        Dim frequenza_tx_check As Long
        Dim frequenza_rx_check As Long
        Dim canalizzazione As UnsignedChar = New UnsignedChar()
        Dim potenza_strutt As Long
        Dim i As Long
        Dim j As Long
        Dim ch As Long
        Dim nch As Long
        Dim ns As Long
        Dim loc_sub_tx As Long
        Dim loc_sub_rx As Long
        Dim Temp_TbanFun As Long
        Dim bitKey1 As Long
        Dim bitKey2 As Long
        Dim bitKey3 As Long
        Dim Persistenza As Long
        Dim UW_freq_base As UnsignedLong = New UnsignedLong()
        Dim UW_potenza As UnsignedShort = New UnsignedShort()
        Dim offset As Long
        Try


            If scrivi = True Then
                '************************************TAB_CANALI_ABIL*****************************************
                'scrittura 256 canali
                tempstr = ""
                ' Zero-filling first means that any bit the loop does not write stays 0 in the
                ' stored field.
                For i = 0 To ArrotondaNumBytes(1, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                nch = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        'scrittura 1 nella stringa
                        Call Binary.ScriviBitStringa(tempstr, nch, 1, 1)
                    Else
                        'scrittura 0 nella stringa
                        Call Binary.ScriviBitStringa(tempstr, nch, 1, 0)
                    End If
                    nch = nch + 1
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_canali_abil", tempstr, ArrotondaNumBytes(1, 256), scrivi)

                '***************************************FREQUENZE**********************************************
                'LETTURA BANDA A PARTIRE DALLE FREQUENZE

                'ricerca prima frequenza non nulla
                frequenza_tx_check = Loc_strutt.Canali.Item(1).freq_tx.Value
                frequenza_rx_check = Loc_strutt.Canali.Item(1).freq_rx.Value
                For ch = 1 To 255
                    If (frequenza_tx_check > Loc_strutt.Canali.Item(ch + 1).freq_tx.Value Or frequenza_tx_check = 0) And Loc_strutt.Canali.Item(ch + 1).freq_tx.Value <> 0 Then frequenza_tx_check = Loc_strutt.Canali.Item(ch + 1).freq_tx.Value
                    If (frequenza_rx_check > Loc_strutt.Canali.Item(ch + 1).freq_rx.Value Or frequenza_rx_check = 0) And Loc_strutt.Canali.Item(ch + 1).freq_rx.Value <> 0 Then frequenza_rx_check = Loc_strutt.Canali.Item(ch + 1).freq_rx.Value
                Next

                ' Converts the frequency to 6250-unit steps. The "/" gives a Double, which is
                ' rounded when assigned to the Long. Example: 145000000 becomes 23200.
                frequenza_tx_check = frequenza_tx_check / 6250
                'scrittura frequenza base
                UW_freq_base.value = frequenza_tx_check
                Call LocalMapSrec.ScriviLeggiLong("frequenza_base_tx", UW_freq_base, scrivi)
                frequenza_rx_check = frequenza_rx_check / 6250
                frequenza_rx_check = (frequenza_rx_check)
                ' The receive base is stored with 7200 added, and the read branch subtracts 7200
                ' again. Example: 145600000 gives 23296, which is stored as 30496.
                ' frequenza_rx_check itself stays without the 7200.
                UW_freq_base.value = frequenza_rx_check + 7200
                Call LocalMapSrec.ScriviLeggiLong("frequenza_base_rx", UW_freq_base, scrivi)
                'scrittura canalizzazione
                tempstr = ""
                For i = 0 To ArrotondaNumBytes(14, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                nch = 0
                chsc_strutt = 0
                For ch = 0 To 255

                    ' Each channel is stored as its offset in steps from the transmit base, in 14
                    ' bits (0 to 16383). Example: 145125000 / 6250 = 23220, minus 23200 gives
                    ' offset 20 at bit 14 × ch.
                    chsc_strutt = Loc_strutt.Canali.Item(ch + 1).freq_tx.Value / 6250 - frequenza_tx_check
                    Call Binary.ScriviBitStringa(tempstr, nch, 14, chsc_strutt)
                    'spostamento finestra valori canalizzazione
                    nch = nch + 14
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_frequenze_tx", tempstr, ArrotondaNumBytes(14, 256), scrivi)

                tempstr = ""
                For i = 0 To ArrotondaNumBytes(14, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                nch = 0
                chsc_strutt = 0
                For ch = 0 To 255

                    ' The receive offset is measured from the receive base without the 7200,
                    ' matching the read branch, which removes 7200 before adding the offsets back.
                    chsc_strutt = Loc_strutt.Canali.Item(ch + 1).freq_rx.Value / 6250 - frequenza_rx_check
                    'C'è il campo sub che comprende l'abilitazione
                    Call Binary.ScriviBitStringa(tempstr, nch, 14, chsc_strutt)
                    'spostamento finestra valori canalizzazione
                    nch = nch + 14
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_frequenze_rx", tempstr, ArrotondaNumBytes(14, 256), scrivi)
                '*****************************************CANALIZZAZIONE********************************************
                'scrittura canalizzazione

                tempstr = ""
                For i = 0 To ArrotondaNumBytes(1, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                nch = 0
                For ch = 0 To 255
                    ' One bit per channel, so only 0 or 1 survives in tab_canalizz.
                    bitKey1 = Loc_strutt.Canali.Item(ch + 1).canalizzazione.Value
                    Call Binary.ScriviBitStringa(tempstr, nch, 1, bitKey1)
                    nch = nch + 1
                Next
                Call LocalMapSrec.ScriviLeggiStringa("tab_canalizz", tempstr, ArrotondaNumBytes(1, 256), scrivi)
                '********************************************tab_potenza********************************************

                tempstr = ""
                For i = 0 To ArrotondaNumBytes(2, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                nch = 0
                For ch = 0 To 255
                    ' Two bits per channel, so power levels 0 to 3 round-trip.
                    potenza_strutt = Loc_strutt.Canali.Item(ch + 1).Potenza.Value
                    Call Binary.ScriviBitStringa(tempstr, nch, 2, potenza_strutt)
                    nch = nch + 2
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_potenza", tempstr, ArrotondaNumBytes(2, 256), scrivi)

                '************************************NOME CANALE*****************************************

                tempstr = ""
                tempstr2 = ""

                For i = 0 To 255  'RIPORTARE PER TUTTI I CANALI IDRICI
                    ' Each name must come back exactly 17 characters long. The read branch slices
                    ' VISU_NOME_CANALE at ch × 17, so any other length would shift every later
                    ' channel's name.
                    tempstr2 = AdeguaStringaVisuxFirm(Loc_strutt.Canali.Item(i + 1).NomeCH, 17, Len(Loc_strutt.Canali.Item(i + 1).NomeCH) + 1)
                    tempstr = tempstr & tempstr2

                Next i
                Call LocalMapSrec.ScriviLeggiStringa("VISU_NOME_CANALE", tempstr, 256 * 17, scrivi)
                '*********************************** Txsub ***************************************
                'scrittura txsub
                tempstr = ""
                For i = 0 To ArrotondaNumBytes(6, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                nch = 0
                For ch = 0 To 255
                    loc_sub_tx = Loc_strutt.Canali.Item(ch + 1).tx_sub.Value
                    ' A tx_sub of 39 is written as 63, with all six bits set. The read branch
                    ' clamps values above 39 back to 39, so 39 survives a round trip. rx_sub gets
                    ' no such mapping.
                    If loc_sub_tx = 39 Then loc_sub_tx = 63
                    Call Binary.ScriviBitStringa(tempstr, nch, 6, loc_sub_tx)
                    nch = nch + 6
                Next
                Call LocalMapSrec.ScriviLeggiStringa("tab_sub_tx", tempstr, ArrotondaNumBytes(6, 256), scrivi)
                '*********************************** Rxsub ***************************************
                tempstr = ""
                For i = 0 To ArrotondaNumBytes(6, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                nch = 0
                For ch = 0 To 255
                    loc_sub_rx = Loc_strutt.Canali.Item(ch + 1).rx_sub.Value
                    'senza letture per test
                    Call Binary.ScriviBitStringa(tempstr, nch, 6, loc_sub_rx)
                    nch = nch + 6
                Next
                Call LocalMapSrec.ScriviLeggiStringa("tab_sub_rx", tempstr, ArrotondaNumBytes(6, 256), scrivi)
                '*********************************** tab_tone_set ***************************************

                tempstr = ""
                For i = 0 To ArrotondaNumBytes(3, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                nch = 0
                For ch = 0 To 255
                    ' Three bits per channel, so tone sets 0 to 7 round-trip.
                    Temp_TbanFun = Loc_strutt.Canali.Item(ch + 1).Tone_Set.Value
                    Call Binary.ScriviBitStringa(tempstr, nch, 3, Temp_TbanFun)

                    nch = nch + 3
                Next
                Call LocalMapSrec.ScriviLeggiStringa("tab_tone_set", tempstr, ArrotondaNumBytes(3, 256), scrivi)

                '*************************************sc_canale_di_tx******************************************
                tempstr = ""
                For i = 0 To ArrotondaNumBytes(1, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                nch = 0
                For ch = 0 To 255
                    bitKey1 = Loc_strutt.Canali.Item(ch + 1).canale_tx_scanner.Value
                    Call Binary.ScriviBitStringa(tempstr, nch, 1, bitKey1)
                    nch = nch + 1
                Next
                Call LocalMapSrec.ScriviLeggiStringa("sc_canale_di_tx", tempstr, ArrotondaNumBytes(1, 256), scrivi)

                '******************************sc_aggancio_sul_canale*******************************************************
                tempstr = ""
                For i = 0 To ArrotondaNumBytes(2, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next
                nch = 0
                For ch = 0 To 255
                    ' Two bits per channel, so values 0 to 3 round-trip.
                    Persistenza = Loc_strutt.Canali.Item(ch + 1).tipo_aggancio_scanner.Value
                    Call Binary.ScriviBitStringa(tempstr, nch, 2, Persistenza)
                    nch = nch + 2
                Next
                Call LocalMapSrec.ScriviLeggiStringa("sc_aggancio_sul_canale", tempstr, ArrotondaNumBytes(2, 256), scrivi)

                '****************************************decine_canali**************************************************

                canalizzazione.Value = 0 'indica se almeno un canale è abilitato
                For ch = 0 To 255
                    If canalizzazione.Value = 0 AndAlso Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 AndAlso (ch >= 9 And ch <= 98) Then 'modifica per nuovo utilizzo richiesto
                        canalizzazione.Value = 255 'ROSSO
                    End If
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 AndAlso ch >= 99 Then
                        canalizzazione.Value = &H55 'verde
                    End If
                Next
                ' decine_canali is only written. The read branch never loads it.
                LocalMapSrec.ScriviLeggiByte("decine_canali", canalizzazione, scrivi)
                '********************************************************************************************************
                tempstr = ""
                ' 46080 bits is 256 channels × 180 events, so channel ch and event ns land at bit
                ' ch × 180 + ns. Example: channel 2, event 5 is bit 365.
                For i = 0 To ArrotondaNumBytes(1, 46080) - 1
                    tempstr = tempstr & Chr(0)
                Next
                nch = 0
                For ch = 0 To 255
                    For ns = 0 To 179
                        ' Only set bits are written. Cleared associations rely on the zero fill
                        ' above.
                        If Binary.LeggiBitStringa(Loc_strutt.Canali.Item(ch + 1).Associazione, ns, 1) <> 0 Then
                            Call Binary.ScriviBitStringa(tempstr, nch, 1, 1)
                        End If
                        nch = nch + 1
                    Next
                Next
                Call LocalMapSrec.ScriviLeggiStringa("ev_abil_canali", tempstr, ArrotondaNumBytes(1, 46080), scrivi)

                '************************************************************************************************************************
                tempstr3 = ""
                tempstr = ""
                tempstr2 = ""
                bitKey1 = 0
                bitKey2 = 0
                bitKey3 = 0

                ' Each label becomes one byte in each of three tables. Example: "12A" puts the
                ' code for "1" in NUMERO_CENTINAIA, "2" in NUMERO_SX and "A" in NUMERO_DX, while
                ' "7" gives blanks in the first two tables.
                For i = 0 To 255 'RIPORTARE PER TUTTI I CANALI IDRICI
                    If Len(Loc_strutt.Canali.Item(i + 1).display_2) < 3 Then
                        tempvisu = Space(3 - Len(Loc_strutt.Canali.Item(i + 1).display_2)) & (Loc_strutt.Canali.Item(i + 1).display_2)
                    Else
                        tempvisu = Mid(Loc_strutt.Canali.Item(i + 1).display_2, 1, 3)
                    End If

                    bitKey1 = Asc(CarattereVisuPerNumeroni(tempvisu, 2))
                    tempstr3 = tempstr3 & Chr(bitKey1)
                    bitKey2 = Asc(CarattereVisuPerNumeroni(tempvisu, 1))
                    ' Bit 7 of a display byte carries dir_rip: set in the middle byte for 1 and in
                    ' the right byte for 2. The read branch depends on the display codes leaving
                    ' that bit clear.
                    If Loc_strutt.Canali.Item(i + 1).dir_rip.Value = 1 Then bitKey2 = bitKey2 Or 128
                    tempstr = tempstr & Chr(bitKey2)
                    bitKey3 = Asc(CarattereVisuPerNumeroni(tempvisu, 0))
                    If Loc_strutt.Canali.Item(i + 1).dir_rip.Value = 2 Then bitKey3 = bitKey3 Or 128
                    tempstr2 = tempstr2 & Chr(bitKey3)
                Next i
                Call LocalMapSrec.ScriviLeggiStringa("NUMERO_CENTINAIA", tempstr3, 256, scrivi)
                Call LocalMapSrec.ScriviLeggiStringa("NUMERO_SX", tempstr, 256, scrivi)
                Call LocalMapSrec.ScriviLeggiStringa("NUMERO_DX", tempstr2, 256, scrivi)

                'misure canali si riferiscono al singolo canale fisico, quante volte è presente in scheda
                offset = ArrotondaNumBytes(1, 256)
                'per la lettura preventiva
                tempstr = ""
                For i = 0 To (offset * 10)
                    tempstr = tempstr & Chr(0)
                Next
                'bit piu significativo di tempstr nel canale 0
                For j = 0 To 9
                    For nch = 0 To 255
                        ' Bit j of ScannerGruppi marks the channel as a member of scanner group j.
                        ' Example: channel 5 in group 2 sets bit 2 × offset × 8 + 5.
                        If Binary.LeggiBitStringa(Loc_strutt.Canali.Item(nch + 1).ScannerGruppi, j, 1) <> 0 Then
                            Call Binary.ScriviBitStringa(tempstr, j * offset * 8 + nch, 1, 1)
                        End If
                    Next
                Next
                Call LocalMapSrec.ScriviLeggiStringa("sc_gr0", tempstr, 10 * offset, scrivi)
                ' ns is the address of the first of 30 consecutive 2-byte slots, three per group
                ' for groups 0 to 9. For each group, the lowest three channel indices with
                ' priority bit j are written. Further channels are counted but not stored, and
                ' unused slots get &HFFFF. Example: priority channels 4 and 9 in group 0 give 4,
                ' 9, &HFFFF.
                ns = LocalMapSrec.cercaindy("ch_sc_pr_gr0")
                For j = 0 To 9
                    Temp_TbanFun = 0
                    For nch = 0 To 255
                        If Binary.LeggiBitStringa(Loc_strutt.Canali.Item(nch + 1).ScannerPriorita, j, 1) <> 0 Then
                            If Temp_TbanFun < 3 Then
                                ' UW_potenza is reused here only as a 16-bit holder for the
                                ' channel index written at address ns.
                                UW_potenza.value = nch
                                Call LocalMapSrec.ScriviLeggiShortAddr(ns, UW_potenza, scrivi)
                                ns = ns + 2
                            End If
                            Temp_TbanFun = Temp_TbanFun + 1
                        End If
                    Next
                    While Temp_TbanFun < 3   'ultimo riempito di 0xffff se gruppo non presente
                        UW_potenza.value = &HFFFF
                        Call LocalMapSrec.ScriviLeggiShortAddr(ns, UW_potenza, scrivi)
                        ns = ns + 2
                        Temp_TbanFun = Temp_TbanFun + 1
                    End While
                Next
            Else

                '************************************TAB_CANALI_ABIL*****************************************

                'scrittura 256 canali
                tempstr = ""
                For i = 0 To ArrotondaNumBytes(1, 256) - 1
                    tempstr = tempstr & Chr(0)
                Next

                ' The read branch relies on the call filling tempstr with the stored bytes. A
                ' clear bit leaves the existing canale_abilitato value unchanged, and a set bit
                ' makes it 1.
                Call LocalMapSrec.ScriviLeggiStringa("tab_canali_abil", tempstr, ArrotondaNumBytes(1, 256), scrivi)
                'lettura e aggiornamento struttura
                nch = 0
                For ch = 0 To 255
                    If Binary.LeggiBitStringa(tempstr, nch, 1) <> 0 Then
                        Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value = 1
                    End If
                    nch = nch + 1
                Next
                ' bit piu significativo di tempstr nel canale 0

                '***************************************FREQUENZE**********************************************

                Call LocalMapSrec.ScriviLeggiLong("frequenza_base_tx", UW_freq_base, scrivi)
                ' Undoes the write-side scaling. Example: a stored transmit base of 23200 gives
                ' 145000000.
                frequenza_tx = UW_freq_base.value
                frequenza_tx = frequenza_tx * 6250
                Call LocalMapSrec.ScriviLeggiLong("frequenza_base_rx", UW_freq_base, scrivi)
                frequenza_rx = UW_freq_base.value
                ' Example: a stored receive base of 30496 minus 7200 gives 23296 steps, which is
                ' 145600000.
                frequenza_rx = (frequenza_rx - 7200) * 6250
                'confronto frequenza_tx e frequenza_rx con la prima frequenza disponibile
                If frequenza_tx < 100000000 And frequenza_rx < 100000000 Then
                    Loc_strutt.parametri.local_banda.Value = 0
                Else
                    If frequenza_tx > 100000000 And frequenza_tx < 200000000 And frequenza_rx > 100000000 And frequenza_rx < 200000000 Then
                        Loc_strutt.parametri.local_banda.Value = 1
                    Else
                        If frequenza_tx > 200000000 And frequenza_rx > 200000000 Then
                            Loc_strutt.parametri.local_banda.Value = 2
                        End If
                    End If
                End If
                'canalizzazione

                tempstr = ""
                'LETTURA
                Call LocalMapSrec.ScriviLeggiStringa("tab_frequenze_tx", tempstr, ArrotondaNumBytes(14, 256), scrivi)
                nch = 0
                chsc_strutt = 0
                For ch = 0 To 255

                    ' Example: offset 20 with a base of 145000000 gives 145125000. Disabled
                    ' channels get 0 whatever the table holds.
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        chsc_strutt = Binary.LeggiBitStringa(tempstr, nch, 14)
                        Loc_strutt.Canali.Item(ch + 1).freq_tx.Value = chsc_strutt * 6250 + frequenza_tx
                    Else
                        Loc_strutt.Canali.Item(ch + 1).freq_tx.Value = 0
                    End If
                    'spostamento finestra valori canalizzazione
                    nch = nch + 14
                Next

                tempstr = ""

                Call LocalMapSrec.ScriviLeggiStringa("tab_frequenze_rx", tempstr, ArrotondaNumBytes(14, 256), scrivi)

                nch = 0
                chsc_strutt = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        chsc_strutt = Binary.LeggiBitStringa(tempstr, nch, 14)
                        'C'è il campo sub che comprende l'abilitazione
                        Loc_strutt.Canali.Item(ch + 1).freq_rx.Value = chsc_strutt * 6250 + frequenza_rx
                    Else
                        Loc_strutt.Canali.Item(ch + 1).freq_rx.Value = 0
                    End If
                    'spostamento finestra valori canalizzazione
                    nch = nch + 14
                Next
                '*****************************************CANALIZZAZIONE********************************************
                'lettura canalizzazione
                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("tab_canalizz", tempstr, ArrotondaNumBytes(1, 256), scrivi)

                nch = 0
                bitKey1 = 0

                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        bitKey1 = Binary.LeggiBitStringa(tempstr, nch, 1)
                        Loc_strutt.Canali.Item(ch + 1).canalizzazione.Value = bitKey1
                    Else
                        Loc_strutt.Canali.Item(ch + 1).canalizzazione.Value = 0
                    End If
                    nch = nch + 1
                Next
                '********************************************tab_potenza********************************************

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("tab_potenza", tempstr, ArrotondaNumBytes(2, 256), scrivi)

                nch = 0
                potenza_strutt = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        potenza_strutt = Binary.LeggiBitStringa(tempstr, nch, 2)
                        Loc_strutt.Canali.Item(ch + 1).Potenza.Value = potenza_strutt
                    Else
                        Loc_strutt.Canali.Item(ch + 1).Potenza.Value = 0
                    End If
                    nch = nch + 2
                Next

                '************************************NOME CANALE*****************************************

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("VISU_NOME_CANALE", tempstr, 256 * 17, scrivi)

                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        Try
                            ' The 17-character slice has its zero characters removed. If the
                            ' fetched string is too short, Substring throws and the inner Catch
                            ' leaves the name empty, without stopping the other channels.
                            Loc_strutt.Canali.Item(ch + 1).NomeCH = Replace(tempstr.Substring((ch * 17), 17), Chr(0), "")
                        Catch ex As Exception
                            Loc_strutt.Canali.Item(ch + 1).NomeCH = ""
                        End Try


                    Else
                        Loc_strutt.Canali.Item(ch + 1).NomeCH = ""
                    End If

                Next ch
                '*********************************** Txsub ***************************************

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("tab_sub_tx", tempstr, ArrotondaNumBytes(6, 256), scrivi)
                nch = 0
                loc_sub_tx = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then

                        loc_sub_tx = Binary.LeggiBitStringa(tempstr, nch, 6)
                        ' Values above 39, including the 63 that the write branch stores for 39,
                        ' come back as 39.
                        If loc_sub_tx > 39 Then loc_sub_tx = 39
                        Loc_strutt.Canali.Item(ch + 1).tx_sub.Value = loc_sub_tx
                    Else
                        Loc_strutt.Canali.Item(ch + 1).tx_sub.Value = 39

                    End If
                    nch = nch + 6
                Next
                '*********************************** Rxsub ***************************************

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("tab_sub_rx", tempstr, ArrotondaNumBytes(6, 256), scrivi)

                nch = 0
                loc_sub_rx = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        loc_sub_rx = Binary.LeggiBitStringa(tempstr, nch, 6)
                        Loc_strutt.Canali.Item(ch + 1).rx_sub.Value = loc_sub_rx
                    Else
                        ' Disabled channels get 39, the same default Clearall uses.
                        Loc_strutt.Canali.Item(ch + 1).rx_sub.Value = 39
                    End If
                    nch = nch + 6
                Next

                '*********************************** tab_tone_set ***************************************

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("tab_tone_set", tempstr, ArrotondaNumBytes(3, 256), scrivi)

                nch = 0
                Temp_TbanFun = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        Temp_TbanFun = Binary.LeggiBitStringa(tempstr, nch, 3)
                        Loc_strutt.Canali.Item(ch + 1).Tone_Set.Value = Temp_TbanFun
                    Else
                        Loc_strutt.Canali.Item(ch + 1).Tone_Set.Value = 0
                    End If
                    nch = nch + 3
                Next

                '*************************************sc_canale_di_tx********************************************
                'LETTURA

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("sc_canale_di_tx", tempstr, ArrotondaNumBytes(1, 256), scrivi)
                nch = 0
                bitKey1 = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        bitKey1 = Binary.LeggiBitStringa(tempstr, nch, 1)
                        Loc_strutt.Canali.Item(ch + 1).canale_tx_scanner.Value = bitKey1
                    Else
                        ' Disabled channels get 0 here, unlike Clearall, which sets 255.
                        Loc_strutt.Canali.Item(ch + 1).canale_tx_scanner.Value = 0
                    End If
                    nch = nch + 1
                Next

                '************************************sc_aggancio_sul_canale**************************************************
                'LETTURA

                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("sc_aggancio_sul_canale", tempstr, ArrotondaNumBytes(2, 256), scrivi)

                nch = 0
                Persistenza = 0
                For ch = 0 To 255
                    If Loc_strutt.Canali.Item(ch + 1).canale_abilitato.Value <> 0 Then
                        Persistenza = Binary.LeggiBitStringa(tempstr, nch, 2)
                        Loc_strutt.Canali.Item(ch + 1).tipo_aggancio_scanner.Value = Persistenza
                    Else
                        Loc_strutt.Canali.Item(ch + 1).tipo_aggancio_scanner.Value = 0
                    End If
                    nch = nch + 2
                Next

                '*********************************** ev_abil_canali***************************************
                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("ev_abil_canali", tempstr, ArrotondaNumBytes(1, 46080), scrivi)
                nch = 0
                For ch = 0 To 255
                    ' Every channel is processed, enabled or not. Set bits are merged into the
                    ' existing Associazione, and clear bits do not remove associations already
                    ' present.
                    temp = Loc_strutt.Canali.Item(ch + 1).Associazione
                    For ns = 0 To 179
                        If Binary.LeggiBitStringa(tempstr, nch, 1) <> 0 Then
                            Call Binary.ScriviBitStringa(temp, ns, 1, 1)
                        End If
                        nch = nch + 1
                    Next
                    Loc_strutt.Canali.Item(ch + 1).Associazione = temp
                Next
                'nch e offset riferiscono il canale locale e canale fisico come scansione del canale_abilitato

                '*******************************************************************************************************************************

                tempstr = Space(256)
                tempstr2 = Space(256)
                tempstr3 = Space(256)
                Call LocalMapSrec.ScriviLeggiStringa("NUMERO_CENTINAIA", tempstr3, 256, scrivi)
                Call LocalMapSrec.ScriviLeggiStringa("NUMERO_SX", tempstr, 256, scrivi)
                Call LocalMapSrec.ScriviLeggiStringa("NUMERO_DX", tempstr2, 256, scrivi)

                For ch = 0 To 255
                    Loc_strutt.Canali.Item(ch + 1).display_2 = ""

                    ' Reverses the write lookup: the code's index in numeri_display picks the
                    ' symbol at the same index in simboli_display. An unknown code becomes a
                    ' blank.
                    bitKey1 = Asc(Mid(tempstr3, ch + 1, 1))
                    bitKey1 = numeri_display.FindCar(bitKey1)
                    If bitKey1 = -1 Then bitKey1 = simboli_display.FindCar(" ")
                    Loc_strutt.Canali.Item(ch + 1).display_2 = simboli_display.item(bitKey1)

                    bitKey1 = Asc(Mid(tempstr, ch + 1, 1))

                    ' The high bit is removed before the lookup so the code can be found in
                    ' numeri_display.
                    If (bitKey1 And 128) = 128 Then
                        Loc_strutt.Canali.Item(ch + 1).dir_rip.Value = 1
                        bitKey1 = bitKey1 - 128
                    Else
                        Loc_strutt.Canali.Item(ch + 1).dir_rip.Value = 0
                    End If
                    bitKey1 = numeri_display.FindCar(bitKey1)
                    If bitKey1 = -1 Then bitKey1 = simboli_display.FindCar(" ")
                    Loc_strutt.Canali.Item(ch + 1).display_2 = Loc_strutt.Canali.Item(ch + 1).display_2 & simboli_display.item(bitKey1)

                    bitKey1 = Asc(Mid(tempstr2, ch + 1, 1))
                    ' A high bit in the right byte sets dir_rip to 2, even if the middle byte
                    ' already set 1. When it is clear, the value from the middle byte stays.
                    If (bitKey1 And 128) = 128 Then
                        Loc_strutt.Canali.Item(ch + 1).dir_rip.Value = 2
                        bitKey1 = bitKey1 - 128
                    End If
                    bitKey1 = numeri_display.FindCar(bitKey1)
                    If bitKey1 = -1 Then bitKey1 = simboli_display.FindCar(" ")
                    ' The label is rebuilt as hundreds, middle and right characters, the reverse
                    ' of the order the write branch splits it in.
                    Loc_strutt.Canali.Item(ch + 1).display_2 = Loc_strutt.Canali.Item(ch + 1).display_2 & simboli_display.item(bitKey1)

                Next ch
                'misure canali si riferiscono al singolo canale fisico, quante volte è presente in scheda
                offset = ArrotondaNumBytes(1, 256)
                'per la lettura preventiva
                tempstr = ""
                Call LocalMapSrec.ScriviLeggiStringa("sc_gr0", tempstr, 10 * offset, scrivi)
                'bit piu significativo di tempstr nel canale 0
                For j = 0 To 9
                    For nch = 0 To 255
                        tempstr2 = Loc_strutt.Canali.Item(nch + 1).ScannerGruppi
                        ' Group bits 0 to 9 are both set and cleared here, so they fully reflect
                        ' sc_gr0 while any other bits of ScannerGruppi stay untouched.
                        If Binary.LeggiBitStringa(tempstr, j * offset * 8 + nch, 1) <> 0 Then
                            Call Binary.ScriviBitStringa(tempstr2, j, 1, 1)
                        Else
                            Call Binary.ScriviBitStringa(tempstr2, j, 1, 0)
                        End If
                        Loc_strutt.Canali.Item(nch + 1).ScannerGruppi = tempstr2
                    Next nch
                Next j

                'scanner_priorità canali
                tempstr2 = ""
                ns = LocalMapSrec.cercaindy("ch_sc_pr_gr0")
                tempstr = ""
                For nch = 0 To 29
                    tempstr = tempstr & Chr(0)
                Next nch
                For j = 0 To 9
                    For nch = 0 To 2
                        ' Reads each of the 30 slots in the same order they were written. A value
                        ' other than &HFFFF is a channel index whose ScannerPriorita gets bit j
                        ' set. Bits are only set, never cleared.
                        Call LocalMapSrec.ScriviLeggiShortAddr(ns, UW_potenza, scrivi)
                        ns = ns + 2
                        If UW_potenza.value <> &HFFFF Then
                            ' The stored value must be a channel index from 0 to 255, because it
                            ' selects collection item value + 1.
                            tempstr = Loc_strutt.Canali.Item(UW_potenza.value + 1).ScannerPriorita
                            Call Binary.ScriviBitStringa(tempstr, j, 1, 1)
                            Loc_strutt.Canali.Item(UW_potenza.value + 1).ScannerPriorita = tempstr
                        End If
                    Next nch
                Next j
            End If
        Catch
            Call ControllaErrori("Sub WriteReadSrecord of Class StrCh")
        End Try
    End Sub
End Class
