' Holds one radio channel's settings and moves the full set of 128 channels between three forms:
' the Parametri_Radio_Cassetto structure, whose Canali collection is indexed 1 to 128, a DataSet
' table, and a packed memory map reached through MapSrec. WriteReadSrecord packs or unpacks each
' per-channel field as a fixed-width run of bits, one named table after another. On read it
' decodes the enable table first, because every later table checks canale_abilitato. The
' constructor builds two lookup tables, paired by index, that turn the three-character display
' label into display bytes and back. CorrezioneAutomAbilAss and ControllaValidita apply the same
' rule to association bits: a set bit whose event has evento 0 is either cleared or reported.
Imports GarvoTor.PlugIns
Imports GarvoTor
''' <summary>
''' Each instance carries one channel's fields. The methods that receive a Parametri_Radio_Cassetto
''' work on the whole channel set and never read this instance's channel fields. They use only its
''' display lookup tables, which WriteReadSrecord needs.
''' </summary>
Public Class StrCh
    ''' <summary>
    ''' Entry i of numeri_display pairs with entry i of simboli_display, so a position found in one
    ''' table is used to read the other.
    ''' </summary>
    Dim numeri_display As CollectionEMC
    Public simboli_display As CollectionEMC
    ''' <summary>
    ''' A value of zero marks the frequency as unused. Other code tests for it before trusting the
    ''' association bits, and it is excluded when the base frequency is computed. In the memory map,
    ''' frequencies are stored as counts of 6250 above a base.
    ''' </summary>
    Public freq_tx As New UnsignedLong
    Public freq_rx As New UnsignedLong
    ''' <summary>
    ''' Packed into a 2-bit field in the map, so only 0 to 3 survive a write and read.
    ''' </summary>
    Public Potenza As New UnsignedChar
	''' <summary>
	''' Up to 9 characters are written per channel; reading keeps the first 8 of each 9-character
	''' slot.
	''' </summary>
	Public NomeCH As String 
	''' <summary>
	''' Three characters, each turned into one display byte through the lookup tables.
	''' </summary>
	Public display_2 As String
	''' <summary>
	''' 39 means no sub-tone here. Writing sends 39 as 63, all six bits set, and reading turns any
	''' value above 39 back into 39.
	''' </summary>
	Public tx_sub As New UnsignedLong
    Public rx_sub As New UnsignedLong
    ''' <summary>
    ''' Bit string with one bit per event, bits 0 to 179. Clearall makes it 25 NUL characters, which
    ''' is 200 bits, enough to cover bit 179.
    ''' </summary>
    Public Associazione As String 
    ''' <summary>
    ''' Stored as a single bit per channel in the map.
    ''' </summary>
    Public canalizzazione As New UnsignedChar
    ''' <summary>
    ''' Stored as 3 bits per channel, so values 0 to 7.
    ''' </summary>
    Public Tone_Set As New UnsignedChar
    ''' <summary>
    ''' Any nonzero value means enabled. The map keeps a single bit, and reading sets 1.
    ''' </summary>
    Public canale_abilitato As New UnsignedChar
	''' <summary>
	''' 1 puts bit 7 on the second display byte (NUMERO_SX) and 2 puts it on the third (NUMERO_DX).
	''' Reading derives the value back from those bits.
	''' </summary>
	Public dir_rip As New UnsignedChar
    ''' <summary>
    ''' Stored as 2 bits per channel.
    ''' </summary>
    Public tipo_aggancio_scanner As New UnsignedChar
    ''' <summary>
    ''' Clearall sets &amp;HFF, but the map holds only a single bit per channel, and reading a
    ''' disabled channel sets 0.
    ''' </summary>
    Public canale_tx_scanner As New UnsignedChar
    ''' <summary>
    ''' Bits 0 to 9 mark membership in scan groups 0 to 9.
    ''' </summary>
    Public ScannerGruppi As String 
    ''' <summary>
    ''' Bits 0 to 9 mark this channel as the priority channel of scan groups 0 to 9. On write, only
    ''' the lowest-numbered channel per group counts.
    ''' </summary>
    Public ScannerPriorita As String 


    ''' <summary>
    ''' Both tables are built before inizializza runs, so any later CarattereVisuPerNumeroni or
    ''' display unpacking finds them filled.
    ''' </summary>
    Sub New()
        ' tabellaconv and tabellacarat both have 32 entries. The code at index i is the display
        ' byte for the character at the same index.
        Dim tabellaconv() As Integer = {&H3F, &H6, &H5B, &H4F, &H66, &H6D, &H7D, &H7, &H7F, &H6F, &H77, &H7C, &H58, &H5E, &H79, &H71, &H6F, &H74, &H4, &H38, &H11, &H54, &H5C, &H73, &H67, &H50, &H6D, &H78, &H3E, &H76, &H6E, &H0}
        Dim tabellacarat() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "L", "@@@@@", "N", "O", "P", "Q", "R", "S", "T", "U", "X", "Y", " "}
        Dim app As Long, limInf As Long, limSup As Long
        numeri_display = New CollectionEMC
        simboli_display = New CollectionEMC
        numeri_display.Clearall()
        limInf = 0
        ' UBound gives the last index, 31 here, so both loops add every entry.
        limSup = UBound(tabellaconv)
        For app = limInf To limSup
            ' Filled in the same order as simboli_display below, so positions line up between the
            ' two tables.
            numeri_display.Add(tabellaconv(app), CStr(app))
        Next
        simboli_display.Clearall()
        limInf = 0
        limSup = UBound(tabellacarat)
        For app = limInf To limSup
            simboli_display.Add(tabellacarat(app), CStr(app))
        Next
        ' Puts every channel field into its empty state through Clearall.
        inizializza()
    End Sub
	'-----------------------------------------------------------------------------------
	' Name: Inizializza
	' Inputs: 
	' Returns: 
	'-----------------------------------------------------------------------------------
	Public Sub inizializza()
		' Only forwards to Clearall; either one resets the channel.
		Clearall()
	End Sub
	'-----------------------------------------------------------------------------------
	' Name: Clearall
	' Inputs: 
	' Returns: 
	'-----------------------------------------------------------------------------------
	Public Sub Clearall()
        ' Any error while resetting is passed to ControllaErrori and not rethrown, so the object
        ' may be left partly reset.
        Dim ApMap As Integer
        Try
            freq_tx.value = 0
            freq_rx.value = 0
            canale_abilitato.Value = 0
            ScannerGruppi = ""
            ScannerPriorita = ""
            ' Two NUL characters give 16 bits, enough for scan-group and priority bits 0 to 9.
            For ApMap = 0 To 1
                ScannerGruppi = ScannerGruppi & Chr(0)
                ScannerPriorita = ScannerPriorita & Chr(0)
            Next
            Associazione = ""
            ' 25 NUL characters give 200 zero bits, covering association bits 0 to 179 that later
            ' code reads and writes.
            For ApMap = 0 To 24
                Associazione = Associazione & Chr(0)
            Next
            NomeCH = ""
            ' Three spaces: the label is shown as three characters, and padding code elsewhere
            ' also works to width 3.
            display_2 = "   "
            ' 39 is the value the map code treats as no sub-tone on both tx and rx.
            tx_sub.value = 39
            rx_sub.value = 39
            Tone_Set.Value = 0
            Potenza.Value = 0
            canalizzazione.Value = 0
            dir_rip.Value = 0
            tipo_aggancio_scanner.Value = 0
            ' Unlike the other byte fields, this one defaults to &HFF rather than 0.
            canale_tx_scanner.Value = &HFF
        Catch
            ControllaErrori("Sub Clearall of Class StrCh")
        End Try
	End Sub
	'-----------------------------------------------------------------------------------
	' Name: Clona
	' Inputs: 
	' Returns: 
	'-----------------------------------------------------------------------------------
	Public Sub Clona(ByVal Destinazione As StrCh)
        ' Copies every channel field of this instance into Destinazione. It does not copy the
        ' display lookup tables, which each instance builds in its own constructor.
        Dim ApContatore As Long
        Try
            ' Numeric fields are moved through their value properties, so Destinazione keeps its
            ' own wrapper objects and only their contents change.
            Destinazione.freq_tx.value = freq_tx.value
            Destinazione.freq_rx.value = freq_rx.value
            Destinazione.canale_abilitato.Value = canale_abilitato.Value
            Destinazione.ScannerGruppi = ScannerGruppi
            Destinazione.ScannerPriorita = ScannerPriorita
            For ApContatore = 0 To 17
                Destinazione.ScannerGruppi = ScannerGruppi
                Destinazione.ScannerPriorita = ScannerPriorita
            Next
            Destinazione.Associazione = Associazione
            For ApContatore = 0 To 24
                Destinazione.Associazione = Associazione
            Next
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
            ControllaErrori("Sub Clona of Class StrCh")
        End Try
	End Sub
    ''' <summary>
    ''' Walks all 128 channels of strutt, not this instance. For a channel in use (both frequencies
    ''' nonzero), it clears each association bit whose event has evento 0. For an unused channel, it
    ''' clears all 180 bits.
    ''' </summary>
    Public Sub CorrezioneAutomAbilAss(ByRef strutt As Parametri_Radio_Cassetto)
        Dim appCnt As Long, appCnt2 As Long
        Dim appstr As String
        Try
            For appCnt = 0 To 127
                If appCnt < 128 Then    ' canali am, fm
                    ' A channel counts as in use only when both rx and tx are nonzero; one zero
                    ' frequency sends it to the branch that clears everything.
                    If CBool(Not strutt.Canali(appCnt + 1).freq_rx.Value = 0 And CBool(Not strutt.Canali(appCnt + 1).freq_tx.Value = 0)) Then
                        For appCnt2 = 0 To 179
                            If appCnt2 < 180 Then
                                ' Reads one bit at position appCnt2 of the channel's Associazione.
                                ' The events are indexed 1-based, so bit 0 maps to Eventi(1).
                                Dim ass_abil As Long = Binary.LeggiBitStringa(strutt.Canali(appCnt + 1).Associazione, appCnt2, 1)
                                If ass_abil <> 0 Then ' controllo se l'associazione è abilitata
                                    ' For example, with bit 7 set and Eventi(8).evento equal to 0,
                                    ' bit 7 is cleared. With evento nonzero, the bit is left
                                    ' alone.
                                    If strutt.Eventi(appCnt2 + 1).evento = 0 Then  ' evento non abilitabile
                                        ' The bit is changed in a local copy, and the copy is
                                        ' assigned back to the channel's Associazione.
                                        appstr = strutt.Canali(appCnt + 1).Associazione
                                        Binary.ScriviBitStringa(appstr, appCnt2, 1, 0)
                                        strutt.Canali(appCnt + 1).Associazione = appstr
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' se il canale è inutizzato si disabilitano tutte le sue associzioni
                        For appCnt2 = 0 To 179
                            ' Every bit from 0 to 179 is written as 0, whatever its earlier value.
                            appstr = strutt.Canali(appCnt + 1).Associazione
                            Binary.ScriviBitStringa(appstr, appCnt2, 1, 0)
                            strutt.Canali(appCnt + 1).Associazione = appstr
                        Next
                    End If
                End If
            Next
        Catch
            ' Errors are logged through ControllaErrori. Channels already processed keep their
            ' changes.
            ControllaErrori("Sub CorrezioneAutomAbilAss of Class StrCh")
        End Try
    End Sub
    '-----------------------------------------------------------------------------------
    ' Name: AbilitaDisabilitaAss
    ' Inputs: 
    ' Returns: 
    '-----------------------------------------------------------------------------------
    Public Sub AbilitaDisabilitaAss(ByVal ass As Long, ByVal var As Boolean)
        Dim app As String
        Try
            app = Associazione
            If Not var Then
                Binary.ScriviBitStringa(app, ass, 1, 0)
            Else
                Binary.ScriviBitStringa(app, ass, 1, 1)
            End If
            ' The change is made on a copy and stored back; if ScriviBitStringa throws,
            ' Associazione is left as it was.
            Associazione = app
        Catch
            ControllaErrori("Sub AbilitaDisabilitaAss of Class StrCh")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the display byte, as a one-character string, for one position of a label. The label
    ''' is padded with leading spaces or cut to three characters, passed through Program.Reverse,
    ''' and character Canalepass+1 of the result is looked up. For example, "7" becomes "  7" before
    ''' that step.
    ''' </summary>
    Private Function CarattereVisuPerNumeroni(ByVal ValPass As String, ByVal Canalepass As Long) As String
        Dim StringRetPrivate As String
        Dim Ris As Long
        Try
            ' Shorter labels get leading spaces so that a position from 0 to 2 always exists.
            If Len(ValPass) < 3 Then
                StringRetPrivate = Space(3 - Len(ValPass)) & ValPass
            Else
                ' Longer labels keep only their first three characters.
                StringRetPrivate = Mid(ValPass, 1, 3)
            End If
            ' Canalepass counts positions in this reordered string. WriteReadSrecord asks for 2, 1
            ' and 0 in turn.
            StringRetPrivate = Program.Reverse(StringRetPrivate)
            ' If a later step throws, the function returns this empty string.
            CarattereVisuPerNumeroni = ""
            ' Finds the character's position in simboli_display, with -1 meaning not found.
            Ris = simboli_display.FindCar(CStr(Mid(StringRetPrivate, Canalepass + 1, 1)))
            ' Characters absent from the table are shown as the entry for a space.
            If Ris = -1 Then
                Ris = simboli_display.FindCar(CStr(" "))
            End If
            ' The same position in numeri_display gives the display code, which is then returned
            ' as a character.
            Ris = numeri_display.item(Ris)
            CarattereVisuPerNumeroni = Chr(Ris)
        Catch
            ControllaErrori("Function CarattereVisuPerNumeroni of Class StrCh")
        End Try
    End Function

    ''' <summary>
    ''' Returns False after adding the first problem to Lista. It checks two things: at least one of
    ''' the 128 channels must be enabled, and no channel in use may have an association bit set for
    ''' an event whose evento is 0.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim appControllaValidita As Boolean
        Dim appAss As Long
        Dim app As Long
        ' Starts as True, so an exception caught below leaves the result True unless a check
        ' already failed.
        ControllaValidita = True
        Try
            ' Stops at the first enabled channel; appControllaValidita starts False, so no enabled
            ' channel leaves it False.
            For app = 0 To 127
                If strutt.Canali(app + 1).canale_abilitato.Value <> 0 Then appControllaValidita = True : Exit For
            Next
            If Not appControllaValidita Then
                ' The message text comes from LeggiStr with key 36 of PagErrori, and the arguments
                ' 12 and 1 are passed as given.
                Lista.AddError(LeggiStr(36, "PagErrori"), 12, 1)
                ControllaValidita = False
                Exit Function
            End If
            For app = 0 To 127
                ' Only channels with both frequencies nonzero are checked, the same rule
                ' CorrezioneAutomAbilAss uses.
                If CBool(Not strutt.Canali(app + 1).freq_rx.Value = 0 And CBool(Not strutt.Canali(app + 1).freq_tx.Value = 0)) Then
                    For appAss = 0 To 179
                        Dim strScan As Long = Binary.LeggiBitStringa(strutt.Canali(app + 1).Associazione, appAss, 1)
                        If strScan <> 0 Then
                            ' Eventi is 1-based, so bit appAss is matched with Eventi(appAss + 1).
                            If strutt.Eventi(appAss + 1).evento = 0 Then
                                ' The message gives the channel number 1-based and the association
                                ' index 0-based. For example, bit 4 on Canali(10) is reported as
                                ' channel 10 and association 4.
                                Lista.AddError(LeggiStr(12, "PagErrori") & " : " & CStr(app + 1) & " " & LeggiStr(13, "PagErrori") & _
                                " : " & CStr(appAss) & " " & LeggiStr(14, "PagErrori"), 1, 1, CStr(appAss), CStr(app + 1), 0)
                                ControllaValidita = False
                                ' Only the first bad association is reported; the rest are not
                                ' checked.
                                Exit Function
                            End If
                        End If
                    Next
                End If
            Next
        Catch
            ' Logged through ControllaErrori; the function still returns whatever
            ' ControllaValidita holds at that point.
            ControllaErrori("Function ControllaValidita of Class StrCh")
        End Try
    End Function

	''' <summary>
	''' Has an empty body, so calling it changes nothing.
	''' </summary>
	Public Sub CompatibilitaClasse (ByVal ListaTMP As ClsListaCassetti) 
    End Sub
	''' <summary>
	''' Has an empty body as well.
	''' </summary>
	Public Sub CompatibilitaLettura ()
    End Sub
    '-----------------------------------------------------------------------------------
    ' Name: SalvaLeggiDBCanaliStrutt
    ' Inputs: 
    ' Returns: 
    '-----------------------------------------------------------------------------------
    Public Function SalvaLeggiDBCanaliStrutt(ByRef nometabella As String, _
                                ByRef ds As DataSet, _
                                ByVal strutt As Collection, _
                                ByVal scrivi As Boolean) As Boolean
        ' Saves or loads 128 channels through a DataSet table. With scrivi True, it rebuilds
        ' nometabella with an ID column plus one column per channel field and adds one row per
        ' channel. With scrivi False, it copies each existing row into the channel whose index is
        ' ID+1. Returns True on success and False when an exception was caught.
        Dim dt As DataTable
        Dim dr As DataRow
        Dim app As Long, conta As Long

        Dim AppMax As Long
        Try
            'crea la tabella
            If scrivi Then
                ' The table is recreated from scratch, so old rows do not survive a save.
                dt = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Integer), dt)
                ClsConf.AggiungiCampo("freq_tx", GetType(Integer), dt)
                ClsConf.AggiungiCampo("freq_rx", GetType(Integer), dt)
                ClsConf.AggiungiCampo("potenza", GetType(Integer), dt)
                ClsConf.AggiungiCampo("NomeCh", GetType(String), dt)
                ClsConf.AggiungiCampo("display_2", GetType(String), dt)
                ClsConf.AggiungiCampo("tx_sub", GetType(Integer), dt)
                ClsConf.AggiungiCampo("rx_sub", GetType(Integer), dt)
                ClsConf.AggiungiCampo("associazione", GetType(String), dt)
                ClsConf.AggiungiCampo("ScannerGruppi", GetType(String), dt)
                ClsConf.AggiungiCampo("ScannerPriorita", GetType(String), dt)
                ClsConf.AggiungiCampo("canalizzazione", GetType(Integer), dt)
                ClsConf.AggiungiCampo("Tone_Set", GetType(Integer), dt)
                ClsConf.AggiungiCampo("canale_abilitato", GetType(Integer), dt)
                ClsConf.AggiungiCampo("dir_rip", GetType(Integer), dt)
                ClsConf.AggiungiCampo("tipo_aggancio_scanner", GetType(Integer), dt)
                ClsConf.AggiungiCampo("canale_tx_scanner", GetType(Integer), dt)
            Else
                ' On load, the table must already be in ds; a missing table raises an error, and
                ' the function returns False.
                dt = ds.Tables(nometabella)
            End If
            If Not scrivi Then
                ' Load walks every row present, however many there are.
                AppMax = dt.Rows.Count - 1
            Else
                ' Save always writes exactly 128 rows, so strutt must hold at least 128 items.
                AppMax = 127
            End If
            For app = 0 To AppMax
                If scrivi Then
                    dr = dt.NewRow()
                    ' ID is stored 0-based, so channel strutt(1) gets ID 0.
                    dr("ID") = app
                    dr("freq_tx") = strutt(app + 1).freq_tx.value
                    dr("freq_rx") = strutt(app + 1).freq_rx.value
                    dr("potenza") = strutt(app + 1).Potenza.Value
                    dr("NomeCh") = strutt(app + 1).NomeCH
                    dr("display_2") = strutt(app + 1).display_2
                    dr("tx_sub") = strutt(app + 1).tx_sub.Value
                    dr("rx_sub") = strutt(app + 1).rx_sub.Value
                    dr("associazione") = strutt(app + 1).Associazione
                    dr("ScannerGruppi") = strutt(app + 1).ScannerGruppi
                    dr("ScannerPriorita") = strutt(app + 1).ScannerPriorita
                    dr("canalizzazione") = strutt(app + 1).canalizzazione.Value
                    dr("Tone_Set") = strutt(app + 1).Tone_Set.Value
                    dr("canale_abilitato") = strutt(app + 1).canale_abilitato.Value
                    dr("dir_rip") = strutt(app + 1).dir_rip.Value
                    dr("tipo_aggancio_scanner") = strutt(app + 1).tipo_aggancio_scanner.Value
                    dr("canale_tx_scanner") = strutt(app + 1).canale_tx_scanner.Value
                    ' The row is added right after it is filled, so rows appear in ID order 0 to
                    ' 127.
                    dt.Rows.Add(dr)
                Else
                    ' Rows are matched by their ID, not by their position, so reordered rows still
                    ' reach the right channel.
                    conta = dt.Rows(app).Item("ID")
                    ' IDs beyond the collection's size are skipped. For example, with 128 items,
                    ' ID 127 goes to strutt(128) and ID 128 is ignored.
                    If conta <= strutt.Count - 1 Then
                        strutt(conta + 1).freq_tx.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "freq_tx")
                        strutt(conta + 1).freq_rx.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "freq_rx")
                        strutt(conta + 1).Potenza.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "potenza")
                        strutt(conta + 1).NomeCH = ClsConf.LeggiCampoRecordset(dt.Rows(app), "NomeCh")
                        strutt(conta + 1).display_2 = ClsConf.LeggiCampoRecordset(dt.Rows(app), "display_2")
                        strutt(conta + 1).tx_sub.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "tx_sub")
                        strutt(conta + 1).rx_sub.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "rx_sub")
                        strutt(conta + 1).Associazione = ClsConf.LeggiCampoRecordset(dt.Rows(app), "associazione")
                        strutt(conta + 1).ScannerGruppi = ClsConf.LeggiCampoRecordset(dt.Rows(app), "ScannerGruppi")
                        strutt(conta + 1).ScannerPriorita = ClsConf.LeggiCampoRecordset(dt.Rows(app), "ScannerPriorita")
                        strutt(conta + 1).canalizzazione.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "canalizzazione")
                        strutt(conta + 1).Tone_Set.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "Tone_Set")
                        strutt(conta + 1).canale_abilitato.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "canale_abilitato")
                        strutt(conta + 1).dir_rip.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "dir_rip")
                        strutt(conta + 1).tipo_aggancio_scanner.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "tipo_aggancio_scanner")
                        strutt(conta + 1).canale_tx_scanner.Value = ClsConf.LeggiCampoRecordset(dt.Rows(app), "canale_tx_scanner")
                    End If
                End If
            Next app
            ' Reached only when every row was handled without an exception.
            Return True
        Catch
            ' Any failure is logged and reported to the caller as False.
            ControllaErrori("Function SalvaLeggiDBCanaliStrutt of Class StrCh")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves all 128 channels between Loc_strutt and LocalMapSrec. With scrivi True, each field is
    ''' packed into a byte string and written under its map name. Otherwise, each name is read and
    ''' unpacked, in the same order, with the same widths and bit offsets. Channel k, counted from
    ''' 0, always occupies bits k*w to k*w+w-1 of a table with width w.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef Loc_strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        Dim Loc_tx_global As Long
        Dim Loc_rx_global As Long
        Dim LocApp As Long
        Dim Loc_LocApp As String
        Dim LocApp_A As Long
        Dim LocApp_B As String
        Dim LocApp_C As String
        Dim LocApp_E As String, LocApp_F As String, LocApp_G As String, LocApp_H As String
        Dim LocApp_4 As Long, Loc_canale_abilitati As String, LocApp_2 As Long, LocApp_0 As Long, LocApp_L As Long, LocApp_I As Long, LocApp_AP As Long, LocApp_P As Long, LocApp_O As Long
        Dim LocApp_1 As Long, LocApp_6 As Long, LocApp_8 As Long, LocApp_9 As Long
        Dim LocApp_1000 As UnsignedLong
        Dim LocApp_16 As Long
        Dim LocApp_32 As New UnsignedChar
        LocApp_1000 = New UnsignedLong
        Try
            ' Write path: each table below is built as a NUL-filled buffer whose length comes from
            ' Program.ArrotondaNumBytes for that bit width and &H80 channels. Bits are then set
            ' into it one channel after another.
            If scrivi Then
                ' Abilitazione canali
                'packing
                LocApp_E = ""
                ' The buffer has exactly the length later passed to ScriviLeggiStringa, so the
                ' written string and the map field agree in size.
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(1, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' One bit per channel: 1 for any nonzero canale_abilitato, 0 otherwise.
                    If CBool(Not Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value = 0) Then Binary.ScriviBitStringa(LocApp_E, LocApp_4, 1, 1) Else Binary.ScriviBitStringa(LocApp_E, LocApp_4, 1, 0)
                    LocApp_4 = LocApp_4 + 1
                Next
                ' Written first; the read path also decodes it first, because every later table
                ' depends on it.
                LocalMapSrec.ScriviLeggiStringa("tab_canali_abil", LocApp_E, Program.ArrotondaNumBytes(1, &H80), scrivi)
                ' Frequenze Base
                Loc_tx_global = Loc_strutt.Canali.Item(1).freq_tx.value
                ' The base starts at channel 1's frequency and falls to the smallest nonzero
                ' frequency among channels 1 to 128.
                Loc_rx_global = Loc_strutt.Canali.Item(1).freq_rx.value
                For LocApp = 1 To 127
                    ' A zero base is replaced by the first nonzero frequency found. A zero channel
                    ' frequency never lowers the base.
                    If CBool((Loc_tx_global = 0 Or Loc_tx_global > Loc_strutt.Canali.Item(LocApp + 1).freq_tx.Value) And Not Loc_strutt.Canali.Item(LocApp + 1).freq_tx.Value = 0) Then Loc_tx_global = Loc_strutt.Canali.Item(LocApp + 1).freq_tx.Value
                    If CBool((Loc_rx_global = 0 Or Loc_rx_global > Loc_strutt.Canali.Item(LocApp + 1).freq_rx.Value) And Not Loc_strutt.Canali.Item(LocApp + 1).freq_rx.Value = 0) Then Loc_rx_global = Loc_strutt.Canali.Item(LocApp + 1).freq_rx.Value
                Next
                'global_frequenze_canali(domanda 3784 mail)
                ' canale x * 6250 = frequenza reale
                Loc_tx_global = Loc_tx_global / 6250
                ' The division above is floating-point and the assignment rounds to a Long. For
                ' example, 150000000 / 6250 gives 24000.
                LocApp_1000.value = Loc_tx_global
                LocalMapSrec.ScriviLeggiLong("frequenza_base_tx", LocApp_1000, scrivi)
                ' canale x * 6250 = frequenza reale + 7200
                Loc_rx_global = Loc_rx_global / 6250
                ' The rx base is stored in the same steps of 6250.
                Loc_rx_global = Loc_rx_global
                ' The rx base is written with 7200 added. For example, 155000000 / 6250 = 24800 is
                ' stored as 32000, and reading subtracts 7200 again.
                LocApp_1000.value = Loc_rx_global + 7200
                LocalMapSrec.ScriviLeggiLong("frequenza_base_rx", LocApp_1000, scrivi)
                ' Frequenze tx
                'packing
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(14, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                LocApp_2 = 0
                For LocApp_A = 0 To 128 - 1
                    ' Each channel keeps its offset from the base in steps of 6250. For example,
                    ' 150012500 / 6250 = 24002, which minus a base of 24000 leaves 2.
                    LocApp_2 = (Loc_strutt.Canali.Item(LocApp_A + 1).freq_tx.Value / 6250) - Loc_tx_global
                    ' 14 bits per channel hold offsets from 0 to 16383 steps. The channel's bits
                    ' start at 14 times its index.
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 14, LocApp_2)
                    LocApp_4 = LocApp_4 + 14
                Next
                ' Read back later by scaling the offset by 6250 and adding the tx base.
                LocalMapSrec.ScriviLeggiStringa("tab_frequenze_tx", LocApp_E, Program.ArrotondaNumBytes(14, &H80), scrivi)
                ' Frequenze rx
                'packing
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(14, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                LocApp_2 = 0
                For LocApp_A = 0 To 128 - 1
                    ' Same scheme as tx, but relative to the rx base without the 7200 that was
                    ' added only to the stored base.
                    LocApp_2 = (Loc_strutt.Canali.Item(LocApp_A + 1).freq_rx.Value / 6250) - Loc_rx_global
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 14, LocApp_2)
                    LocApp_4 = LocApp_4 + 14
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_frequenze_rx", LocApp_E, Program.ArrotondaNumBytes(14, &H80), scrivi)
                ' Canalizzazione
                'packing
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(1, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' One bit per channel.
                    LocApp_8 = Loc_strutt.Canali.Item(LocApp_A + 1).canalizzazione.Value
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 1, LocApp_8)
                    LocApp_4 = LocApp_4 + 1
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_canalizz", LocApp_E, Program.ArrotondaNumBytes(1, &H80), scrivi)
                ' Potenza
                'packing
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(2, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' Two bits per channel, so 0 to 3.
                    LocApp_16 = Loc_strutt.Canali.Item(LocApp_A + 1).Potenza.Value
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 2, LocApp_16)
                    LocApp_4 = LocApp_4 + 2
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_potenza", LocApp_E, Program.ArrotondaNumBytes(2, &H80), scrivi)
                ' Nome canale
                'packing
                LocApp_E = ""
                LocApp_G = ""
                For LocApp_A = 0 To 128 - 1
                    ' Each name is fitted to 9 characters, so channel k starts at character k*9+1
                    ' of the joined string.
                    LocApp_G = Program.AdeguaStringaVisuxFirm(Loc_strutt.Canali.Item(LocApp_A + 1).NomeCH, 9, 9)
                    LocApp_E = LocApp_E & LocApp_G
                Next
                ' Written as 128 slots of 9 characters, 1152 in all, through the display-text
                ' routine rather than the bit-string one.
                LocalMapSrec.ScriviLeggiStringaDaVisu("VISU_NOME_CANALE", LocApp_E, 128 * 9, scrivi)
                ' sub di TX
                'packing
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(6, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    LocApp_16 = Loc_strutt.Canali.Item(LocApp_A + 1).tx_sub.Value
                    ' if NO SUB then SUB = 00111111 utps excel mail 22/09/2004
                    If LocApp_16 = 39 Then
                        ' 39 means no sub-tone, and it goes to the map as 63, all six bits set.
                        ' Values below 39 are written as they are.
                        LocApp_16 = 63
                    End If
                    ' Six bits per channel.
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 6, LocApp_16)
                    LocApp_4 = LocApp_4 + 6
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_sub_tx", LocApp_E, Program.ArrotondaNumBytes(6, &H80), scrivi)
                ' sub di rx
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(6, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' rx sub-tones are written as they are, with no 39-to-63 mapping.
                    LocApp_L = Loc_strutt.Canali.Item(LocApp_A + 1).rx_sub.Value
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 6, LocApp_L)
                    LocApp_4 = LocApp_4 + 6
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_sub_rx", LocApp_E, Program.ArrotondaNumBytes(6, &H80), scrivi)
                ' Toni
                'packing
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(3, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' Three bits per channel.
                    LocApp_I = Loc_strutt.Canali.Item(LocApp_A + 1).Tone_Set.Value
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 3, LocApp_I)
                    LocApp_4 = LocApp_4 + 3
                Next
                LocalMapSrec.ScriviLeggiStringa("tab_tone_set", LocApp_E, Program.ArrotondaNumBytes(3, &H80), scrivi)
                ' canale su cui commutare dopo scansione
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(1, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' One bit per channel.
                    LocApp_AP = Loc_strutt.Canali.Item(LocApp_A + 1).canale_tx_scanner.Value
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 1, LocApp_AP)
                    LocApp_4 = LocApp_4 + 1
                Next
                LocalMapSrec.ScriviLeggiStringa("sc_canale_di_tx", LocApp_E, Program.ArrotondaNumBytes(1, &H80), scrivi)
                ' tipo aggancio sul canale
                LocApp_E = ""
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(2, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' Two bits per channel.
                    LocApp_P = Loc_strutt.Canali.Item(LocApp_A + 1).tipo_aggancio_scanner.Value
                    Binary.ScriviBitStringa(LocApp_E, LocApp_4, 2, LocApp_P)
                    LocApp_4 = LocApp_4 + 2
                Next
                LocalMapSrec.ScriviLeggiStringa("sc_aggancio_sul_canale", LocApp_E, Program.ArrotondaNumBytes(2, &H80), scrivi)
                'decine canali
                LocApp_32.Value = 0
                ' Builds one byte from the enabled channels. It is 255 when an enabled channel has
                ' index 9 to 98, and &H55 when any enabled channel has index 99 or above.
                ' Otherwise it stays 0. For example, enabled indexes 5 and 40 give 255, and adding
                ' 120 gives &H55.
                For LocApp_0 = 0 To 127
                    If LocApp_32.Value = 0 Then
                        If CBool(Not Loc_strutt.Canali(LocApp_0 + 1).canale_abilitato.Value = 0) Then
                            ' Once the byte is nonzero this test is skipped, so only the first
                            ' match in 9 to 98 matters.
                            If LocApp_0 >= 9 And LocApp_0 <= 98 Then
                                LocApp_32.Value = 255
                            End If
                        End If
                    End If
                    ' Checked on every channel, so an enabled channel from index 99 up always ends
                    ' at &H55, even after 255 was set.
                    If CBool(Not Loc_strutt.Canali(LocApp_0 + 1).canale_abilitato.Value = 0) Then
                        If LocApp_0 >= 99 Then
                            LocApp_32.Value = &H55
                        End If
                    End If
                Next
                ' Only written; the read path never reads decine_canali.
                LocalMapSrec.ScriviLeggiByte("decine_canali", LocApp_32, scrivi)
                ' abilitazione eventi sui canali
                'packing
                LocApp_E = ""
                ' One bit per channel and event: 180 * 128 bits, with channel-major order.
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(1, 180 * 128) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    For LocApp_9 = 0 To 179
                        ' The channel's Associazione is read through a local copy and stored back.
                        Loc_LocApp = Loc_strutt.Canali(LocApp_A + 1).Associazione
                        LocApp_8 = Binary.LeggiBitStringa(Loc_LocApp, LocApp_9, 1)
                        Loc_strutt.Canali(LocApp_A + 1).Associazione = Loc_LocApp
                        ' Channel a, event e lands on bit a*180 + e. For example, channel index 2
                        ' and event 5 give bit 365. The buffer starts at zero, so only set bits
                        ' are written.
                        If LocApp_8 <> 0 Then Binary.ScriviBitStringa(LocApp_E, LocApp_4, 1, 1)
                        LocApp_4 = LocApp_4 + 1
                    Next
                Next
                ' Read back with the same channel-major order.
                LocalMapSrec.ScriviLeggiStringa("ev_abil_canali", LocApp_E, Program.ArrotondaNumBytes(1, 180 * 128), scrivi)
                ' numeri da visualizzare sul display
                'packing
                Loc_canale_abilitati = ""
                LocApp_B = ""
                LocApp_C = ""
                LocApp_1 = 0
                LocApp_6 = 0
                LocApp_2 = 0
                ' Each channel's three-character label becomes three bytes, one per display table,
                ' with 128 bytes in each table.
                For LocApp_0 = 0 To 127
                    ' Short labels get leading spaces, exactly as CarattereVisuPerNumeroni does,
                    ' so its padding changes nothing here.
                    If Len(Loc_strutt.Canali(LocApp_0 + 1).display_2) < 3 Then
                        LocApp_H = Space(3 - Len(Loc_strutt.Canali(LocApp_0 + 1).display_2)) & Loc_strutt.Canali(LocApp_0 + 1).display_2
                    Else
                        LocApp_H = Mid$(Loc_strutt.Canali(LocApp_0 + 1).display_2, 1, 3)
                    End If
                    ' Position 2 of the label, in CarattereVisuPerNumeroni's order, goes to
                    ' NUMERO_CENTINAIA.
                    LocApp_1 = Asc(CarattereVisuPerNumeroni(LocApp_H, 2))
                    Loc_canale_abilitati = Loc_canale_abilitati & Chr(LocApp_1)
                    LocApp_6 = Asc(CarattereVisuPerNumeroni(LocApp_H, 1))
                    ' Position 1 goes to NUMERO_SX, with bit 7 (&H80) added when dir_rip is 1.
                    If Loc_strutt.Canali.Item(LocApp_0 + 1).dir_rip.Value = 1 Then LocApp_6 = LocApp_6 Or &H80  ' la seconda cifra è composta di 8 bit dove 1 solo indica il bit per il DP compreso
                    LocApp_B = LocApp_B & Chr(LocApp_6)
                    LocApp_2 = Asc(CarattereVisuPerNumeroni(LocApp_H, 0))
                    ' Position 0 goes to NUMERO_DX, with bit 7 added when dir_rip is 2.
                    If Loc_strutt.Canali.Item(LocApp_0 + 1).dir_rip.Value = 2 Then LocApp_2 = LocApp_2 Or &H80
                    LocApp_C = LocApp_C & Chr(LocApp_2)
                Next
                ' Each display table is &H80 bytes, one per channel in order.
                LocalMapSrec.ScriviLeggiStringa("NUMERO_CENTINAIA", Loc_canale_abilitati, &H80, scrivi)
                LocalMapSrec.ScriviLeggiStringa("NUMERO_SX", LocApp_B, &H80, scrivi)
                LocalMapSrec.ScriviLeggiStringa("NUMERO_DX", LocApp_C, &H80, scrivi)
                ' gruppi di scan
                LocApp_O = Program.ArrotondaNumBytes(1, &H80)
                ' LocApp_O is the byte length of one 128-bit row, and the table holds 10 such
                ' rows, one per scan group.
                LocApp_E = ""
               
                ' The loop adds 10 * LocApp_O + 1 NUL characters, but only 10 * LocApp_O are
                ' passed to the map.
                For LocApp_0 = 0 To 10 * LocApp_O
                    LocApp_E = LocApp_E & Chr(0)
                Next
                For LocApp_A = 0 To 9
                    For LocApp_9 = 0 To 127
                        Loc_LocApp = Loc_strutt.Canali(LocApp_9 + 1).ScannerGruppi
                        LocApp_8 = Binary.LeggiBitStringa(Loc_LocApp, LocApp_A, 1)
                        Loc_strutt.Canali(LocApp_9 + 1).ScannerGruppi = Loc_LocApp
                        If LocApp_8 <> 0 Then
                            ' Group g, channel c goes to bit g*LocApp_O*8 + c. For example, were
                            ' LocApp_O 16, group 3 and channel 5 would give bit 389.
                            Binary.ScriviBitStringa(LocApp_E, LocApp_A * LocApp_O * 8 + LocApp_9, 1, 1)
                        End If
                    Next
                Next
                ' Written under the single name sc_gr0, covering all 10 groups.
                LocalMapSrec.ScriviLeggiStringa("sc_gr0", LocApp_E, 10 * LocApp_O, scrivi)
                'packing Priorita
                'contorllare filtro programmi (report excel 1t 020905)
                Loc_canale_abilitati = ""
                ' 30 bytes, three per group, all starting as &HFF. Only the first byte of each
                ' triple is ever replaced.
                For LocApp_A = 0 To 29
                    Loc_canale_abilitati = Loc_canale_abilitati & Chr(&HFF)
                Next
                For LocApp_A = 0 To 9
                    ' Scans channels 0 to 127 and stops at the first with this group's priority
                    ' bit, so the lowest index wins. For example, if channels 4 and 9 both claim
                    ' group 2, byte 7 becomes Chr(4).
                    For LocApp_0 = 0 To &H7F
                        Loc_LocApp = Loc_strutt.Canali(LocApp_0 + 1).ScannerPriorita
                        LocApp_8 = Binary.LeggiBitStringa(Loc_LocApp, LocApp_A, 1)
                        Loc_strutt.Canali(LocApp_0 + 1).ScannerPriorita = Loc_LocApp
                        If LocApp_8 <> 0 Then
                            ' Byte g*3+1 (1-based) of the string holds the priority channel's
                            ' 0-based index.
                            Mid$(Loc_canale_abilitati, LocApp_A * 3 + 1, 1) = Chr(LocApp_0)
                            Exit For
                        End If
                    Next
                Next
                ' A group with no priority channel keeps &HFF. That value matches no channel index
                ' from 0 to 127 on read.
                LocalMapSrec.ScriviLeggiStringa("ch_sc_pr_gr0", Loc_canale_abilitati, 30, scrivi)
            Else    ''''''''''''''''''''''''''''' READ
                ' Abilitazione canali
                'packing
                LocApp_E = ""
                ' Read path: each field is fetched into LocApp_E by ScriviLeggiStringa and then
                ' unpacked with the same widths used on write.
                For LocApp_0 = 0 To Program.ArrotondaNumBytes(1, &H80) - 1
                    LocApp_E = LocApp_E & Chr(0)
                Next
                ' This call fills LocApp_E from the map, and its bits are read right after.
                LocalMapSrec.ScriviLeggiStringa("tab_canali_abil", LocApp_E, Program.ArrotondaNumBytes(1, &H80), scrivi)
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    ' A set bit puts canale_abilitato at 1. A clear bit leaves the existing value,
                    ' so a channel enabled before the read stays enabled.
                    If Binary.LeggiBitStringa(LocApp_E, LocApp_4, 1) Then Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value = 1
                    LocApp_4 = LocApp_4 + 1
                Next
                ' Frequenze Base
                LocalMapSrec.ScriviLeggiLong("frequenza_base_tx", LocApp_1000, scrivi)
                ' canale x * 6250 = frequenza reale
                Loc_tx_global = LocApp_1000.value
                ' The stored tx base is turned back into a frequency. For example, 24000 * 6250 =
                ' 150000000.
                Loc_tx_global = Loc_tx_global * 6250
                LocalMapSrec.ScriviLeggiLong("frequenza_base_rx", LocApp_1000, scrivi)
                ' canale x * 6250 = frequenza reale + 7200
                Loc_rx_global = LocApp_1000.value
                ' The rx base had 7200 added on write. For example, (32000 - 7200) * 6250 =
                ' 155000000.
                Loc_rx_global = (Loc_rx_global - 7200) * 6250
                ' verifica banda
                If Loc_tx_global < 100000000 And Loc_rx_global < 100000000 Then Loc_strutt.parametri.local_banda.Value = 0
                ' Both strictly between 100000000 and 200000000 select band 1.
                If Loc_tx_global > 100000000 And Loc_tx_global < 200000000 And Loc_rx_global > 100000000 And Loc_rx_global < 200000000 Then Loc_strutt.parametri.local_banda.Value = 1
                ' Both above 200000000 select band 2. Mixed cases, or a base exactly at a limit,
                ' leave local_banda unchanged.
                If Loc_tx_global > 200000000 And Loc_rx_global > 200000000 Then Loc_strutt.parametri.local_banda.Value = 2
                ' Frequenze tx
                LocApp_E = ""
                ' Needs the tx base computed above, since each offset is added to it.
                LocalMapSrec.ScriviLeggiStringa("tab_frequenze_tx", LocApp_E, Program.ArrotondaNumBytes(14, &H80), scrivi)
                LocApp_4 = 0
                LocApp_2 = 0
                For LocApp_A = 0 To 128 - 1
                    ' Only enabled channels take a value from the map; the rest get 0. The bit
                    ' position still moves on for every channel, which keeps the alignment.
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        ' For example, offset 2 with a base of 150000000 gives 150012500.
                        LocApp_2 = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 14)
                        Loc_strutt.Canali.Item(LocApp_A + 1).freq_tx.Value = (LocApp_2 * 6250) + Loc_tx_global
                    Else
                        Loc_strutt.Canali.Item(LocApp_A + 1).freq_tx.Value = 0
                    End If
                    ' The position advances by 14 for each channel, enabled or not.
                    LocApp_4 = LocApp_4 + 14
                Next
                ' Frequenze rx
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("tab_frequenze_rx", LocApp_E, Program.ArrotondaNumBytes(14, &H80), scrivi)
                LocApp_4 = 0
                LocApp_2 = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_2 = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 14)
                        ' Same decoding as tx, against the rx base.
                        Loc_strutt.Canali.Item(LocApp_A + 1).freq_rx.Value = (LocApp_2 * 6250) + Loc_rx_global
                    Else
                        Loc_strutt.Canali.Item(LocApp_A + 1).freq_rx.Value = 0
                    End If
                    LocApp_4 = LocApp_4 + 14
                Next
                ' Canalizzazione
                LocApp_E = ""
                ' Disabled channels get 0; enabled ones take their single bit.
                LocalMapSrec.ScriviLeggiStringa("tab_canalizz", LocApp_E, Program.ArrotondaNumBytes(1, &H80), scrivi)
                LocApp_4 = 0
                LocApp_0 = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_0 = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 1)
                        Loc_strutt.Canali.Item(LocApp_A + 1).canalizzazione.Value = LocApp_0
                    Else
                        Loc_strutt.Canali.Item(LocApp_A + 1).canalizzazione.Value = 0
                    End If
                    LocApp_4 = LocApp_4 + 1
                Next
                ' Potenza
                LocApp_E = ""
                ' Two bits per channel are read into the value of LocApp_1000.
                LocalMapSrec.ScriviLeggiStringa("tab_potenza", LocApp_E, Program.ArrotondaNumBytes(2, &H80), scrivi)
                LocApp_4 = 0
                LocApp_1000.value = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_1000.value = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 2)
                        Loc_strutt.Canali.Item(LocApp_A + 1).Potenza.Value = LocApp_1000.value
                    Else
                        Loc_strutt.Canali.Item(LocApp_A + 1).Potenza.Value = 0
                    End If
                    LocApp_4 = LocApp_4 + 2
                Next
                ' Nome canale
                LocApp_E = ""
                ' The same 128 slots of 9 characters as on write.
                LocalMapSrec.ScriviLeggiStringaDaVisu("VISU_NOME_CANALE", LocApp_E, 128 * 9, scrivi)
                'unpacking
                For LocApp = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp + 1).canale_abilitato.Value <> 0 Then
                        ' Only the first 8 characters of the 9-character slot are kept, and NULs
                        ' become spaces. For example, channel index 2 reads characters 19 to 26.
                        Loc_strutt.Canali.Item(LocApp + 1).NomeCH = Replace(Mid$(LocApp_E, LocApp * 9 + 1, 8), Chr(0), " ")
                    Else
                        Loc_strutt.Canali.Item(LocApp + 1).NomeCH = ""
                    End If
                Next
                ' sub di tx
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("tab_sub_tx", LocApp_E, Program.ArrotondaNumBytes(6, &H80), scrivi)
                LocApp_4 = 0
                LocApp_16 = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_16 = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 6)
                        ' A field of 63 (no sub-tone on write) and any value from 40 to 63 all
                        ' become 39.
                        If LocApp_16 > 39 Then LocApp_16 = 39
                        Loc_strutt.Canali.Item(LocApp_A + 1).tx_sub.Value = LocApp_16
                    Else
                        ' Disabled channels get 39, the no-sub-tone value.
                        Loc_strutt.Canali.Item(LocApp_A + 1).tx_sub.Value = 39
                    End If
                    LocApp_4 = LocApp_4 + 6
                Next
                ' sub di rx
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("tab_sub_rx", LocApp_E, Program.ArrotondaNumBytes(6, &H80), scrivi)
                LocApp_4 = 0
                LocApp_L = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_L = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 6)
                        Loc_strutt.Canali.Item(LocApp_A + 1).rx_sub.Value = LocApp_L
                    Else
                        ' rx sub-tones are not clamped, but disabled channels still get 39.
                        Loc_strutt.Canali.Item(LocApp_A + 1).rx_sub.Value = 39
                    End If
                    LocApp_4 = LocApp_4 + 6
                Next
                ' Toni
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("tab_tone_set", LocApp_E, Program.ArrotondaNumBytes(3, &H80), scrivi)
                LocApp_4 = 0
                LocApp_I = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_I = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 3)
                        Loc_strutt.Canali.Item(LocApp_A + 1).Tone_Set.Value = LocApp_I
                    Else
                        Loc_strutt.Canali.Item(LocApp_A + 1).Tone_Set.Value = 0
                    End If
                    LocApp_4 = LocApp_4 + 3
                Next
                ' canale su cui commutare dopo scansione
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("sc_canale_di_tx", LocApp_E, Program.ArrotondaNumBytes(1, &H80), scrivi)
                LocApp_4 = 0
                LocApp_AP = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_AP = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 1)
                        Loc_strutt.Canali.Item(LocApp_A + 1).canale_tx_scanner.Value = LocApp_AP
                    Else
                        ' Disabled channels get 0 here, while Clearall uses &HFF.
                        Loc_strutt.Canali.Item(LocApp_A + 1).canale_tx_scanner.Value = 0
                    End If
                    LocApp_4 = LocApp_4 + 1
                Next
                ' tipo aggancio sul canale
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("sc_aggancio_sul_canale", LocApp_E, Program.ArrotondaNumBytes(2, &H80), scrivi)
                LocApp_4 = 0
                LocApp_P = 0
                For LocApp_A = 0 To 128 - 1
                    If Loc_strutt.Canali.Item(LocApp_A + 1).canale_abilitato.Value <> 0 Then
                        LocApp_P = Binary.LeggiBitStringa(LocApp_E, LocApp_4, 2)
                        Loc_strutt.Canali.Item(LocApp_A + 1).tipo_aggancio_scanner.Value = LocApp_P
                    Else
                        Loc_strutt.Canali.Item(LocApp_A + 1).tipo_aggancio_scanner.Value = 0
                    End If
                    LocApp_4 = LocApp_4 + 2
                Next
                ' abilitazione eventi sui canali
                LocApp_E = ""
                ' The association table is read even for disabled channels.
                LocalMapSrec.ScriviLeggiStringa("ev_abil_canali", LocApp_E, Program.ArrotondaNumBytes(1, 180 * 128), scrivi)
                LocApp_4 = 0
                For LocApp_A = 0 To 128 - 1
                    Loc_LocApp = Loc_strutt.Canali.Item(LocApp_A + 1).Associazione
                    For LocApp_9 = 0 To 179
                        ' Bit a*180 + e of the table, the same layout used on write.
                        If Binary.LeggiBitStringa(LocApp_E, LocApp_4, 1) Then
                            ' Set bits are added into the existing Associazione, and clear bits
                            ' leave it unchanged. Any bit already set before the read stays set.
                            Binary.ScriviBitStringa(Loc_LocApp, LocApp_9, 1, 1)
                        End If
                        LocApp_4 = LocApp_4 + 1
                    Next
                    Loc_strutt.Canali.Item(LocApp_A + 1).Associazione = Loc_LocApp
                Next
                ' numeri da visualizzare sul display
                LocApp_F = Space(128)
                LocApp_B = Space(128)
                LocApp_C = Space(128)
                ' The three tables land in LocApp_C (centinaia), LocApp_F (SX) and LocApp_B (DX),
                ' pre-sized to 128 spaces.
                LocalMapSrec.ScriviLeggiStringa("NUMERO_CENTINAIA", LocApp_C, &H80, scrivi)
                LocalMapSrec.ScriviLeggiStringa("NUMERO_SX", LocApp_F, &H80, scrivi)
                LocalMapSrec.ScriviLeggiStringa("NUMERO_DX", LocApp_B, &H80, scrivi)
                'unpacking_stringa_visu
                For LocApp_0 = 0 To 128 - 1
                    Loc_strutt.Canali.Item(LocApp_0 + 1).display_2 = ""
                    ' The first label character comes from NUMERO_CENTINAIA, matching position 2
                    ' on write.
                    LocApp_6 = Asc(Mid(LocApp_C, LocApp_0 + 1, 1))
                    ' The byte is looked up among the display codes, and its position is then read
                    ' in simboli_display.
                    LocApp_6 = numeri_display.FindCar(LocApp_6)
                    ' An unknown byte is shown as a space.
                    If LocApp_6 = -1 Then LocApp_6 = simboli_display.FindCar(" ")
                    Loc_strutt.Canali.Item(LocApp_0 + 1).display_2 = simboli_display.item(LocApp_6)
                    LocApp_6 = Asc(Mid(LocApp_F, LocApp_0 + 1, 1))
                    ' Bit 7 of the SX byte means dir_rip 1 and is removed before the lookup;
                    ' without it, dir_rip is reset to 0.
                    If (LocApp_6 And &H80) = &H80 Then
                        Loc_strutt.Canali.Item(LocApp_0 + 1).dir_rip.Value = 1
                        LocApp_6 = LocApp_6 - &H80
                    Else
                        Loc_strutt.Canali.Item(LocApp_0 + 1).dir_rip.Value = 0
                    End If
                    LocApp_6 = numeri_display.FindCar(LocApp_6)
                    If LocApp_6 = -1 Then LocApp_6 = simboli_display.FindCar(" ")
                    Loc_strutt.Canali.Item(LocApp_0 + 1).display_2 = Loc_strutt.Canali.Item(LocApp_0 + 1).display_2 & simboli_display.item(LocApp_6)
                    LocApp_6 = Asc(Mid(LocApp_B, LocApp_0 + 1, 1))
                    ' Bit 7 of the DX byte sets dir_rip to 2, replacing a 1 found in the SX byte.
                    ' For example, both bytes with bit 7 give dir_rip 2.
                    If (LocApp_6 And &H80) = &H80 Then
                        Loc_strutt.Canali.Item(LocApp_0 + 1).dir_rip.Value = 2
                        LocApp_6 = LocApp_6 - &H80
                    End If
                    LocApp_6 = numeri_display.FindCar(LocApp_6)
                    If LocApp_6 = -1 Then LocApp_6 = simboli_display.FindCar(" ")
                    Loc_strutt.Canali.Item(LocApp_0 + 1).display_2 = Loc_strutt.Canali.Item(LocApp_0 + 1).display_2 & simboli_display.item(LocApp_6)
                Next
                ' gruppi di scan
                LocApp_O = Program.ArrotondaNumBytes(1, &H80)
                ' Uses the same 10 rows of LocApp_O bytes as the write path.
                LocApp_E = ""
                LocalMapSrec.ScriviLeggiStringa("sc_gr0", LocApp_E, 10 * LocApp_O, scrivi)
                For LocApp_A = 0 To 10 - 1
                    For LocApp_9 = 0 To 128 - 1
                        LocApp_G = Loc_strutt.Canali.Item(LocApp_9 + 1).ScannerGruppi
                        ' Each group bit of every channel is set or cleared, so bits 0 to 9 of
                        ' ScannerGruppi fully follow the map.
                        If Binary.LeggiBitStringa(LocApp_E, LocApp_A * LocApp_O * 8 + LocApp_9, 1) Then
                            Binary.ScriviBitStringa(LocApp_G, LocApp_A, 1, 1)
                        Else
                            Binary.ScriviBitStringa(LocApp_G, LocApp_A, 1, 0)
                        End If
                        Loc_strutt.Canali.Item(LocApp_9 + 1).ScannerGruppi = LocApp_G
                    Next
                Next
                'unpacking Priorita
                'contorllare filtro programmi (report excel 1t 020905)
                Loc_canale_abilitati = ""
                ' Thirty bytes: the first of each triple holds the priority channel index of one
                ' group.
                LocalMapSrec.ScriviLeggiStringa("ch_sc_pr_gr0", Loc_canale_abilitati, 30, scrivi)
                LocApp_G = ""
                For LocApp_A = 0 To 29
                    LocApp_G = LocApp_G & Chr(0)
                Next
                For LocApp_A = 0 To 9
                    For LocApp_9 = 0 To &H7F
                        LocApp_G = Loc_strutt.Canali.Item(LocApp_9 + 1).ScannerPriorita
                        ' A channel gets priority bit g when byte g*3+1 equals its 0-based index.
                        ' &HFF matches none of 0 to 127, so a group with no priority sets nothing.
                        If CStr(Mid(Loc_canale_abilitati, LocApp_A * 3 + 1, 1)) = CStr(Chr(LocApp_9)) Then
                            Binary.ScriviBitStringa(LocApp_G, LocApp_A, 1, 1)
                        End If
                        ' Bits are only ever set here, so priority bits already held by a channel
                        ' remain after the read.
                        Loc_strutt.Canali.Item(LocApp_9 + 1).ScannerPriorita = LocApp_G
                    Next
                Next
            End If
        Catch
            ' Any error during packing or unpacking is logged; the tables already processed keep
            ' their results.
            ControllaErrori("Sub WriteReadSrecord of Class StrCh")
        End Try
    End Sub
End Class
