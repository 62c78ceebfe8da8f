''' <summary>
''' Holds one ETSI decoder entry: two lists of display-table positions (called and calling side), a
''' description and an attribute byte. The class also moves a set of such entries between a DataSet
''' table and a memory-map record, and checks them. The constructor fills four lookup tables that
''' map a position to a display character or to a radio byte; the two display tables differ only at
''' position 20, which is H on the called side and Z on the calling side. inizializza, or Clearall,
''' must run before the entry is used: it binds Loc_strutt, whose etsi_tipo_indirizzamento decides
''' whether slot 0 takes part, and it sizes both lists. WriteReadSrecord, SalvaLeggiDBDecEtsi and
''' ControllaValidita work on twelve entries kept in 1-based collections, each reached as Item(n +
''' 1).
''' </summary>
Public Class StrDecEtsi
    ''' <summary>
    ''' Display-table positions for the called side, one per digit slot; inizializza fills it with
    ''' zeros, and the encoding paths turn each position into a character or a radio byte.
    ''' </summary>
    Public dec_etsi_chiamato As CollectionEMC
    ''' <summary>
    ''' Same layout as the called list, but for the calling side, translated through the Chiamante
    ''' tables.
    ''' </summary>
    Public dec_etsi_chiamante As CollectionEMC
    ''' <summary>
    ''' Maps a position to its display character for the called side, keyed by the position as text;
    ''' the constructor fills it once.
    ''' </summary>
    Public ConstNoteVisuChiamato As CollectionEMC
    ''' <summary>
    ''' Radio byte for each position, read with the same positions as ConstNoteVisuChiamato when
    ''' WriteReadSrecord builds dec_rx_etsi.
    ''' </summary>
    Public ConstNoteRadioChiamato As CollectionEMC
    ''' <summary>
    ''' Display characters for the calling side; identical to the called table except that position
    ''' 20 holds Z.
    ''' </summary>
    Public ConstNoteVisuChiamante As CollectionEMC
    ''' <summary>
    ''' Radio byte for each calling-side position, used by WriteReadSrecord to build dec_tx_etsi.
    ''' </summary>
    Public ConstNoteRadioChiamante As CollectionEMC
    ''' <summary>
    ''' Parameter set bound by inizializza; DecEtsiProgrammato and DecEtsiProgOK read its
    ''' etsi_tipo_indirizzamento to decide whether slot 0 is checked.
    ''' </summary>
    Private Loc_strutt As StrSingle
    ''' <summary>
    ''' Free-text description, stored as one 21-character field of a 252-character memory-map block
    ''' and as the descrizione column of the DataSet.
    ''' </summary>
    Public dec_etsi_str As String
    ''' <summary>
    ''' Attribute value, reset to 1 by inizializza and written as a single character per entry into
    ''' the dec_tipo_etsi block.
    ''' </summary>
    Public dec_etsi_attributo As UnsignedChar

    ''' <summary>
    ''' Builds the four lookup tables from the local arrays, keying each value by its index as text,
    ''' and allocates empty slot lists that stay empty until inizializza or Clearall sizes them.
    ''' </summary>
    Public Sub New()
        Dim cnt As Long
        ' Each radio byte sits at the same index as the display character it is sent for, so
        ' inserting or removing an element in one array shifts every later mapping.
        Dim NoteRadioChiamato() As Byte = {255, 1, 2, 3, 4, 5, 6, 7, 8, 9, 0, 20, 255, 255, 255, 255, 255, 255, 255, 255, 20, 10, 11, 12, 13, 14, 15, 255, 255, 255, 255, 255, 255}
        Dim NoteRadioChiamante() As Byte = {255, 1, 2, 3, 4, 5, 6, 7, 8, 9, 0, 20, 255, 255, 255, 255, 255, 255, 255, 255, 20, 10, 11, 12, 13, 14, 15, 255, 255, 255, 255, 255, 255}
        ' Positions used elsewhere: 11 is X, 12 to 19 are the substitutable letters I J Q K L M N
        ' W, 20 is H (Z in the calling table), and 21 to 26 are A to F.
        Dim NoteVisuChiamato() As String = {" ", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "X", "I", "J", "Q", "K", "L", "M", "N", "W", "H", "A", "B", "C", "D", "E", "F"}
        Dim NoteVisuChiamante() As String = {" ", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "X", "I", "J", "Q", "K", "L", "M", "N", "W", "Z", "A", "B", "C", "D", "E", "F"}

        ' inizializza later replaces this instance with the caller's struttgen.
        Loc_strutt = New StrSingle
        ConstNoteVisuChiamato = New CollectionEMC
        ConstNoteRadioChiamato = New CollectionEMC
        ConstNoteVisuChiamante = New CollectionEMC
        ConstNoteRadioChiamante = New CollectionEMC
        dec_etsi_chiamato = New CollectionEMC
        dec_etsi_chiamante = New CollectionEMC
        dec_etsi_attributo = New UnsignedChar

        ' Cleared before filling so that the table holds only this array's elements.
        ConstNoteRadioChiamato.Clearall()
        For cnt = 0 To UBound(NoteRadioChiamato)
            ConstNoteRadioChiamato.Add(NoteRadioChiamato(cnt), CStr(cnt))
        Next cnt

        ConstNoteVisuChiamato.Clearall()
        For cnt = 0 To UBound(NoteVisuChiamato)
            ConstNoteVisuChiamato.Add(NoteVisuChiamato(cnt), CStr(cnt))
        Next cnt

        ConstNoteRadioChiamante.Clearall()
        For cnt = 0 To UBound(NoteRadioChiamante)
            ConstNoteRadioChiamante.Add(NoteRadioChiamante(cnt), CStr(cnt))
        Next cnt

        ConstNoteVisuChiamante.Clearall()
        For cnt = 0 To UBound(NoteVisuChiamante)
            ConstNoteVisuChiamante.Add(NoteVisuChiamante(cnt), CStr(cnt))
        Next cnt
    End Sub

    '    Inizializzazione variabile membro nella classe contenitore
    Public Sub Clearall(ByVal struttgen As StrSingle)
        ' Resets the entry with six slots per side; ClonaDecETSI copies slots 0 to 5, so it
        ' depends on at least this size.
        inizializza(6, struttgen)
    End Sub

    '   Fine inizializzazione variabili membro nella classe contenitore
    Public Sub inizializza(ByVal numnote As Long, ByVal struttgen As StrSingle)
        ' Binds struttgen as Loc_strutt, clears the description, sets the attribute to 1 and
        ' rebuilds both slot lists with numnote zeros; a numnote of 0 or less leaves both lists
        ' empty. Any exception is reported through ControllaErrori.
        Try
            Dim CNTNOTE As Long
            Loc_strutt = struttgen

            dec_etsi_str = ""
            dec_etsi_attributo.Value = 1
            dec_etsi_chiamato.Clearall()
            dec_etsi_chiamante.Clearall()
            ' Both lists get the same length, which DecEtsiProgrammato relies on when it walks the
            ' two sides in step.
            For CNTNOTE = 0 To numnote - 1
                dec_etsi_chiamante.Add(0, CNTNOTE)
                dec_etsi_chiamato.Add(0, CNTNOTE)
            Next CNTNOTE

        Catch
            ControllaErrori("Sub inizializza of Class StrDecEtsi")
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------
    '-- Routine gestione tabella strutture array di EtsiDEC
    '--------------------------------------------------------------------------------
    Public Sub ClonaDecETSI(ByVal Destinazione As Collection, ByVal Indiceorigine As Long, ByVal IndiceNuovo As Long)

        ' Copies the description, the attribute and slots 0 to 5 of both lists from entry
        ' Indiceorigine to entry IndiceNuovo of the same collection; the +1 turns the zero-based
        ' indices into 1-based Collection keys. Both entries must already exist and hold at least
        ' six slots, because the target's slots are overwritten one by one.
        Dim CntItemAdv As Long
        Try

            ' Collection.Item returns Object, so these members are resolved at run time; an item
            ' of the wrong type fails only then and ends in the Catch.
            Destinazione.Item(IndiceNuovo + 1).dec_etsi_str = Destinazione.Item(Indiceorigine + 1).dec_etsi_str

            Destinazione.Item(IndiceNuovo + 1).dec_etsi_attributo.Value = Destinazione.Item(Indiceorigine + 1).dec_etsi_attributo.Value

            ' A fixed six slots, matching the Clearall size; any slots beyond 5 in the target keep
            ' their old values.
            For CntItemAdv = 0 To 5
                Destinazione.Item(IndiceNuovo + 1).dec_etsi_chiamato.Item(CntItemAdv) = Destinazione.Item(Indiceorigine + 1).dec_etsi_chiamato.Item(CntItemAdv)
                Destinazione.Item(IndiceNuovo + 1).dec_etsi_chiamante.Item(CntItemAdv) = Destinazione.Item(Indiceorigine + 1).dec_etsi_chiamante.Item(CntItemAdv)
            Next CntItemAdv


        Catch
            ControllaErrori("Sub ClonaDecETSI of Class StrDecEtsi")
        End Try

    End Sub

    ''' <summary>
    ''' Has no body, so a call leaves the entry unchanged.
    ''' </summary>
    Public Sub Adatta6Cifre()
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub Adatta5Cifre()
        ' Clears slot 0 on both sides. WriteReadSrecord, DecEtsiProgrammato and DecEtsiProgOK skip
        ' this slot when etsi_tipo_indirizzamento is not 2, and in that mode ControllaValidita
        ' reports an error if it is nonzero.
        dec_etsi_chiamato.Item(0) = 0
        dec_etsi_chiamante.Item(0) = 0
    End Sub

    ' ------------------------------------------------------------------------------------------------------------------
    Public Function SalvaLeggiDBDecEtsi(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
        ' When scrivi is True, rebuilds the named table in ds and appends twelve rows, one per
        ' entry of strutt, with IDs 0 to 11. When scrivi is False, reads every row of the existing
        ' table back into the entry whose position equals the row's ID. Returns True on success,
        ' and False after reporting any exception.
        Try
            Dim CntRec As Long
            Dim IDToRead As Long
            Dim dtRow As DataRow
            Dim dtTable As DataTable
            Dim Valore_VL, Valore_VH As String

            If scrivi Then

                '--------------------------------------------------------------------------------
                '-- Ricrea tabella che serve per scrittura del CSV con ID univoco di riferimento
                '-- la stessa selezionata nella tabella strutture ONTILLO/ADVANCED per le note
                '--------------------------------------------------------------------------------
                'Occorre passare il dataset che include anche la tabella strutture
                dtTable = ClsConf.RicreaTabella(nometabella, ds)

                '--------------------------------------------------------------------------------
                '-- AggiungiCampo serve per creare i campi VL e VH a partire dal CollectionEMC
                '-- che contiene lo stato analogico della nota in valore numerico da 0-9;*;#;X,F
                '--------------------------------------------------------------------------------
                'Occorre passare la tabella da inizializzare coi nuovi campi
                ClsConf.AggiungiCampo("ID", GetType(Integer), dtTable)
                ' Columns written for each row below; the read branch fetches the same names
                ' through LeggiCampoRecordset.
                ClsConf.AggiungiCampo("attributo", GetType(Integer), dtTable)
                ClsConf.AggiungiCampo("modificabile", GetType(Integer), dtTable)
                ClsConf.AggiungiCampo("descrizione", GetType(String), dtTable)
                ClsConf.AggiungiCampo("chiamante_H", GetType(String), dtTable)
                ClsConf.AggiungiCampo("chiamante_L", GetType(String), dtTable)
                ClsConf.AggiungiCampo("chiamato_H", GetType(String), dtTable)
                ClsConf.AggiungiCampo("chiamato_L", GetType(String), dtTable)
            Else 'scrivi = False
                '--------------------------------------------------------------------------------
                '-- Acquisisce il puntatore al RecordSet
                '--------------------------------------------------------------------------------
                dtTable = ds.Tables(nometabella)
            End If


            ' Loop bound: every row when reading, and twelve entries (0 to 11) when writing, so
            ' strutt must hold at least twelve entries for a write.
            If Not scrivi Then
                IDToRead = dtTable.Rows.Count - 1
            Else
                IDToRead = 11
            End If

            ' VB evaluates the For bound once, so reassigning IDToRead inside the read branch does
            ' not change the number of passes.
            For CntRec = 0 To IDToRead
                '--------------------------------------------------------------------------------
                '-- carica strutture
                '--------------------------------------------------------------------------------

                If scrivi Then 'scrive le strutture nel DB

                    dtRow = dtTable.NewRow
                    ' ID is the zero-based entry position, which is how the read branch maps a row
                    ' back to strutt.Item(ID + 1).
                    dtRow("ID") = CntRec
                    dtRow("attributo") = strutt.Item(CntRec + 1).dec_etsi_attributo.Value
                    dtRow("descrizione") = strutt.Item(CntRec + 1).dec_etsi_str

                    ' With True, ConvertiCollectionEMC turns a slot list into the H and L strings
                    ' stored in two columns; with False, the read branch rebuilds the list from
                    ' the same pair.
                    ClsConf.ConvertiCollectionEMC(Valore_VH, Valore_VL, strutt.Item(CntRec + 1).dec_etsi_chiamante, True)
                    dtRow("chiamante_H") = Valore_VH
                    dtRow("chiamante_L") = Valore_VL

                    ClsConf.ConvertiCollectionEMC(Valore_VH, Valore_VL, strutt.Item(CntRec + 1).dec_etsi_chiamato, True)
                    dtRow("chiamato_H") = Valore_VH
                    dtRow("chiamato_L") = Valore_VL

                    dtTable.Rows.Add(dtRow)

                Else 'legge le strutture dal DB

                    'all'ID (DB) corrisponde l'indice della collection
                    IDToRead = CLng(dtTable.Rows(CntRec)("ID"))

                    ' A row whose ID has no matching entry is skipped; a negative ID passes this
                    ' test but makes Item fail, which ends in the Catch with False.
                    If IDToRead <= strutt.Count - 1 Then
                        strutt.Item(IDToRead + 1).dec_etsi_attributo.Value = ClsConf.LeggiCampoRecordset(dtTable.Rows(CntRec), "attributo")
                        strutt.Item(IDToRead + 1).dec_etsi_str = ClsConf.LeggiCampoRecordset(dtTable.Rows(CntRec), "descrizione")

                        ClsConf.ConvertiCollectionEMC(ClsConf.LeggiCampoRecordset(dtTable.Rows(CntRec), "chiamante_H"), ClsConf.LeggiCampoRecordset(dtTable.Rows(CntRec), "chiamante_L"), strutt.Item(IDToRead + 1).dec_etsi_chiamante, False)

                        ClsConf.ConvertiCollectionEMC(ClsConf.LeggiCampoRecordset(dtTable.Rows(CntRec), "chiamato_H"), ClsConf.LeggiCampoRecordset(dtTable.Rows(CntRec), "chiamato_L"), strutt.Item(IDToRead + 1).dec_etsi_chiamato, False)
                    End If
                End If
            Next CntRec
            SalvaLeggiDBDecEtsi = True
        Catch
            ControllaErrori("Function SalvaLeggiDBDecEtsi of Class StrDecEtsi")
            SalvaLeggiDBDecEtsi = False
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------------------------------
    ' ROUTINE
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef localstrutt As Collection, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        ' Moves twelve entries between localstrutt and the memory map. The write path emits, in
        ' order: descriptions, attribute bytes, raw called positions, one H bitmask byte per entry
        ' plus the radio-coded called digits, raw calling positions, one Z bitmask byte per entry
        ' plus the radio-coded calling digits, and twelve zero bytes. The read path restores only
        ' descriptions, attributes and raw positions.
        Dim CntDecEtsi As Long
        Dim CntItemAdv As Long
        Dim indirizzo As Long
        Dim PosCar As Long
        Dim FirstIndex As Long
        Dim n_dummy As New CollectionEMC
        Dim sTemp As String
        Dim value As New UnsignedChar
        Dim valueRitorno As New UnsignedChar
        Dim sTempTx, sTempRx As String

        Try
            If scrivi Then
                sTemp = ""
                sTempTx = ""
                For CntDecEtsi = 0 To 11
                    ' Each description becomes a 21-character field; twelve of them make the 252
                    ' characters written below.
                    sTemp = AdeguaStringaVisuxFirm(localstrutt(CntDecEtsi + 1).dec_etsi_str, 21, 21)
                    sTempTx = sTempTx & sTemp
                Next CntDecEtsi
                '---------------------------------------------------------------------------------------------------------------------------------------------------
                '--------- scrittura programmazione indirizzamento etsi
                LocalMapSrec.ScriviLeggiStringaDaVisu("stringa_decod_etsi", sTempTx, 252, scrivi)
                '--------- scrittura byte tipo etsi codificato (con ritorno per byte di stato)
                '-------------------------------------------------------------------
                sTemp = ""
                For CntDecEtsi = 0 To 11
                    ' Chr of each attribute value gives one character per entry, twelve in all.
                    sTemp = sTemp & Chr(localstrutt(CntDecEtsi + 1).dec_etsi_attributo.Value)
                Next CntDecEtsi
                LocalMapSrec.ScriviLeggiStringa("dec_tipo_etsi", sTemp, 12, scrivi)

                '--------- scrittura indirizzamento etsi codificato nn programmato
                '-------------------------------------------------------------------
                sTemp = ""
                For CntDecEtsi = 0 To 11
                    ' Positions are written as they are, one character per slot, so each entry
                    ' contributes its list's Count characters.
                    For CntItemAdv = 0 To localstrutt(CntDecEtsi + 1).dec_etsi_chiamato.Count - 1
                        sTemp = sTemp & Chr(localstrutt(CntDecEtsi + 1).dec_etsi_chiamato.Item(CntItemAdv))
                    Next CntItemAdv
                Next CntDecEtsi


                ' The length 12 * MAX_IDUT_CHIAMATO matches the read path, which expects each
                ' entry's list to hold MAX_IDUT_CHIAMATO slots.
                LocalMapSrec.ScriviLeggiStringa("prg_dec_rx_etsi", sTemp, 12 * MAX_IDUT_CHIAMATO, scrivi)

                '--------- scrittura indirizzamento etsi codificato in radio
                '-------------------------------------------------------------------

                indirizzo = LocalMapSrec.cercaindy("visu_dec_etsi_chiamato")
                sTemp = ""

                For CntDecEtsi = 0 To 11

                    ' SostituisciLettera and the encoding below work on n_dummy, which Clona fills
                    ' from this entry's called list.
                    localstrutt(CntDecEtsi + 1).dec_etsi_chiamato.Clona(n_dummy)

                    ' Each call passes the letter and its matching parameter from
                    ' strutt.parametri; ControllaValidita makes the same eight calls inside a Try
                    ' and reports an error when one throws.
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "I", strutt.parametri.i)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "J", strutt.parametri.j)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "Q", strutt.parametri.q)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "K", strutt.parametri.k)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "L", strutt.parametri.l)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "M", strutt.parametri.m)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "N", strutt.parametri.n)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "W", strutt.parametri.w)

                    ' Position of H in the called table (20); each slot still holding it sets one
                    ' bit of the byte written at indirizzo.
                    PosCar = ReturnPositionCarVisuChiamato("H")
                    value.Value = 0
                    ' When etsi_tipo_indirizzamento is not 2, slot 0 is skipped and a zero byte is
                    ' appended after the loop, so the entry still spans Count characters; for
                    ' example, six slots give five coded bytes plus Chr(0).
                    If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                        FirstIndex = 1
                    Else
                        FirstIndex = 0
                    End If
                    For CntItemAdv = FirstIndex To n_dummy.Count - 1
                        ' The slot's position indexes the radio table, giving the byte added to
                        ' the dec_rx_etsi block.
                        sTemp = sTemp & Chr(ConstNoteRadioChiamato.Item(n_dummy.Item(CntItemAdv)))
                        If n_dummy.Item(CntItemAdv) = PosCar Then
                            ' The weight 2^(7 - CntItemAdv + FirstIndex) puts the first encoded
                            ' slot in bit 7. With FirstIndex 1, an H in slot 1 adds 128 and one in
                            ' slot 3 adds 32; with FirstIndex 0, slot 0 adds 128.
                            value.Value = value.Value + 2 ^ (7 - CntItemAdv + FirstIndex)
                        End If
                    Next CntItemAdv
                    If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                        sTemp = sTemp & Chr(0)
                    End If

                    ' Bitmask bytes go to consecutive addresses starting at
                    ' visu_dec_etsi_chiamato, one per entry in entry order.
                    LocalMapSrec.ScriviLeggiByteAddr(indirizzo, value, scrivi)
                    indirizzo = indirizzo + 1
                Next CntDecEtsi

                ' Radio-coded called digits gathered across all twelve entries, in entry order.
                LocalMapSrec.ScriviLeggiStringa("dec_rx_etsi", sTemp, 12 * MAX_IDUT_CHIAMATO, scrivi)

                '--------- scrittura indirizzamento etsi codificato in ritorno
                '----------------------------------------------------------------------
                sTemp = ""
                For CntDecEtsi = 0 To 11
                    ' Raw calling positions, one character per slot, laid out like the called
                    ' block.
                    For CntItemAdv = 0 To localstrutt(CntDecEtsi + 1).dec_etsi_chiamante.Count - 1
                        sTemp = sTemp & Chr(localstrutt(CntDecEtsi + 1).dec_etsi_chiamante.Item(CntItemAdv))
                    Next CntItemAdv
                Next CntDecEtsi

                LocalMapSrec.ScriviLeggiStringa("prg_dec_tx_etsi", sTemp, 12 * MAX_IDUT_CHIAMATO, scrivi)

                '--------- scrittura indirizzamento etsi codificato in ritorno
                '----------------------------------------------------------------------

                indirizzo = LocalMapSrec.cercaindy("visu_dec_etsi")
                sTemp = ""
                For CntDecEtsi = 0 To 11

                    ' Same encoding as the called side, but with the calling display and radio
                    ' tables, and with Z as the character that sets bitmask bits.
                    localstrutt(CntDecEtsi + 1).dec_etsi_chiamante.Clona(n_dummy)

                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "I", strutt.parametri.i)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "J", strutt.parametri.j)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "Q", strutt.parametri.q)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "K", strutt.parametri.k)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "L", strutt.parametri.l)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "M", strutt.parametri.m)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "N", strutt.parametri.n)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "W", strutt.parametri.w)

                    ' Z exists only in the calling display table and sits at position 20 there.
                    PosCar = ReturnPositionCarVisuChiamante("Z")
                    valueRitorno.Value = 0
                    If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                        FirstIndex = 1
                    Else
                        FirstIndex = 0
                    End If
                    For CntItemAdv = FirstIndex To n_dummy.Count - 1
                        sTemp = sTemp & Chr(ConstNoteRadioChiamante.Item(n_dummy.Item(CntItemAdv)))
                        If n_dummy.Item(CntItemAdv) = PosCar Then
                            valueRitorno.Value = valueRitorno.Value + 2 ^ (7 - CntItemAdv + FirstIndex)
                        End If
                    Next CntItemAdv
                    If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                        sTemp = sTemp & Chr(0)
                    End If

                    ' Calling-side bitmask bytes start at visu_dec_etsi and follow the same
                    ' one-byte-per-entry layout.
                    LocalMapSrec.ScriviLeggiByteAddr(indirizzo, valueRitorno, scrivi)
                    indirizzo = indirizzo + 1
                Next CntDecEtsi

                LocalMapSrec.ScriviLeggiStringa("dec_tx_etsi", sTemp, 12 * MAX_IDUT_CHIAMATO, scrivi)

                '--------- scrittura numero radio remota
                '----------------------------------------------------------------------
                sTemp = ""
                ' Twelve zero bytes fill remote_dec_etsi_program; the read path does not restore
                ' this block.
                For CntItemAdv = 0 To 11
                    sTemp = sTemp & Chr(0)
                Next CntItemAdv
                LocalMapSrec.ScriviLeggiStringa("remote_dec_etsi_program", sTemp, 12, scrivi)

            Else
                'caricamento delle strutture se stanno nello Srec
                sTempRx = ""
                ' Read path: entry n's description starts at character n * 21 + 1 and keeps 20
                ' characters, so entry 2 covers characters 43 to 62; any Chr(0) becomes a space.
                LocalMapSrec.ScriviLeggiStringaDaVisu("stringa_decod_etsi", sTempRx, 252, scrivi)
                '----------- carica 12 caratteri per decodifica etsi
                For CntDecEtsi = 0 To 11
                    localstrutt(CntDecEtsi + 1).dec_etsi_str = Replace(Mid(sTempRx, CntDecEtsi * 21 + 1, 20), Chr(0), " ")
                Next CntDecEtsi

                '-------------tipi indirizzamento

                sTempRx = ""
                LocalMapSrec.ScriviLeggiStringa("dec_tipo_etsi", sTempRx, 12, scrivi)
                For CntDecEtsi = 0 To 11
                    ' Asc of each character reverses the Chr used on the write path and restores
                    ' the attribute value.
                    localstrutt(CntDecEtsi + 1).dec_etsi_attributo.Value = Asc(Mid(sTempRx, CntDecEtsi + 1, 1))

                Next CntDecEtsi

                '--------------indirizzamento in trasmissione con la radio della stazione remota.

                sTempRx = ""
                For CntDecEtsi = 0 To 11
                    ' Entry n, slot k sits at character MAX_IDUT_CHIAMATO * n + k + 1, so the slot
                    ' lists must already have their final Count before this read, since Count sets
                    ' how many characters each entry takes.
                    LocalMapSrec.ScriviLeggiStringa("prg_dec_rx_etsi", sTempRx, 12 * MAX_IDUT_CHIAMATO, scrivi)
                    For CntItemAdv = 0 To localstrutt(CntDecEtsi + 1).dec_etsi_chiamato.Count - 1
                        localstrutt(CntDecEtsi + 1).dec_etsi_chiamato.Item(CntItemAdv) = Asc(Mid(sTempRx, MAX_IDUT_CHIAMATO * CntDecEtsi + CntItemAdv + 1, 1))
                    Next CntItemAdv
                Next CntDecEtsi

                '-------------indirizzamento in ricezione con la radio della stazione remota.

                sTempRx = ""
                For CntDecEtsi = 0 To 11
                    ' Calling positions use the same offsets in the prg_dec_tx_etsi block.
                    LocalMapSrec.ScriviLeggiStringa("prg_dec_tx_etsi", sTempRx, 12 * MAX_IDUT_CHIAMATO, scrivi)
                    For CntItemAdv = 0 To localstrutt(CntDecEtsi + 1).dec_etsi_chiamante.Count - 1
                        localstrutt(CntDecEtsi + 1).dec_etsi_chiamante.Item(CntItemAdv) = Asc(Mid(sTempRx, MAX_IDUT_CHIAMATO * CntDecEtsi + CntItemAdv + 1, 1))
                    Next CntItemAdv
                Next CntDecEtsi
            End If

        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrDecEtsi")
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        ' Checks all twelve entries of strutt.dec_etsi on both sides, and also the events when
        ' modem_etsi_o_trasp is nonzero. Each problem adds an error to Lista and sets the result
        ' to False, so one call can report many errors. It stops early only when a letter
        ' substitution throws.
        Dim CntParamEtsiDec As Long
        Dim CntItemAdv As Long
        Dim stringa As String
        Dim dimmaxI, dimmaxJ, dimmaxQ, dimmaxK, dimmaxL, dimmaxM, dimmaxN, dimmaxW As Long
        Dim n_dummy As New CollectionEMC
        Dim temp As Long

        Dim MaxIDUTPresentVisuChiamato As MaxIDUTPresent
        Dim MaxIDUTPresentVisuChiamante As MaxIDUTPresent

        CntItemAdv = 0
        ControllaValidita = True

        Try
            '---------- numero massimo idut cifra programmato in visu chiamato
            '-------------------------------------------------------------------------------
            dimmaxI = ContaNumeroCaratteri(strutt.parametri.i)
            dimmaxJ = ContaNumeroCaratteri(strutt.parametri.j)
            dimmaxQ = ContaNumeroCaratteri(strutt.parametri.q)
            dimmaxK = ContaNumeroCaratteri(strutt.parametri.k)
            dimmaxL = ContaNumeroCaratteri(strutt.parametri.l)
            dimmaxM = ContaNumeroCaratteri(strutt.parametri.m)
            dimmaxN = ContaNumeroCaratteri(strutt.parametri.n)
            dimmaxW = ContaNumeroCaratteri(strutt.parametri.w)


            ' Display positions of the eight letters (12 to 19 in the called table), passed to
            ' TrovaNumeroCaratteri together with the entry's slot string.
            MaxIDUTPresentVisuChiamato.i = ReturnPositionCarVisuChiamato("I")
            MaxIDUTPresentVisuChiamato.j = ReturnPositionCarVisuChiamato("J")
            MaxIDUTPresentVisuChiamato.q = ReturnPositionCarVisuChiamato("Q")
            MaxIDUTPresentVisuChiamato.k = ReturnPositionCarVisuChiamato("K")
            MaxIDUTPresentVisuChiamato.l = ReturnPositionCarVisuChiamato("L")
            MaxIDUTPresentVisuChiamato.m = ReturnPositionCarVisuChiamato("M")
            MaxIDUTPresentVisuChiamato.n = ReturnPositionCarVisuChiamato("N")
            MaxIDUTPresentVisuChiamato.w = ReturnPositionCarVisuChiamato("W")

            For CntParamEtsiDec = 0 To 11

                '--------------------------------------------------------------
                '-- Accetta anche programmazione indirizzo 0 in etsi nn dec
                'Stringa = "0123X123FIJKLMNWNM...."
                '--------------------------------------------------------------

                stringa = ""
                For CntItemAdv = 0 To strutt.dec_etsi(CntParamEtsiDec + 1).dec_etsi_chiamato.Count - 1
                    ' stringa holds one character per slot, and each character code is the slot's
                    ' position, so Chr(12) stands for I.
                    stringa = stringa & Chr(strutt.dec_etsi(CntParamEtsiDec + 1).dec_etsi_chiamato.Item(CntItemAdv))
                Next CntItemAdv

                CntItemAdv = 0

                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.i) > dimmaxI) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " I :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.j) > dimmaxJ) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " J :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.q) > dimmaxQ) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " Q :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.k) > dimmaxK) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " K :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.l) > dimmaxL) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " L :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.m) > dimmaxM) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " M :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.n) > dimmaxN) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " N :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamato.w) > dimmaxW) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " W :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                End If


                If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                    ' When slot 0 is unused (any mode other than 2), it must hold 0. An empty slot
                    ' list would make Asc fail on the empty string and end in the outer Catch with
                    ' False.
                    If Asc(Mid(stringa, 1, 1)) <> 0 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(20, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                    End If
                End If

                '-- Controlla validita sintatica
                '---------------------------------------------
                strutt.dec_etsi(CntParamEtsiDec + 1).dec_etsi_chiamato.Clona(n_dummy)

                ' If a substitution throws, message 28 is recorded for this entry and the function
                ' returns at once, so later entries and the calling side are not checked.
                Try
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "I", strutt.parametri.i)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "J", strutt.parametri.j)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "Q", strutt.parametri.q)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "K", strutt.parametri.k)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "L", strutt.parametri.l)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "M", strutt.parametri.m)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "N", strutt.parametri.n)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamato, "W", strutt.parametri.w)
                Catch ex As Exception
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(28, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                    ControllaValidita = False
                    Exit Function
                End Try
                ' H and X are replaced by the position of 0, so ControllaLettereInEtsiDec and
                ' ConvertiEncEtsiinLong see them as the digit 0.
                n_dummy.RemplaceVal(ConstNoteVisuChiamato.FindCar("H"), ConstNoteVisuChiamato.FindCar("0"))
                n_dummy.RemplaceVal(ConstNoteVisuChiamato.FindCar("X"), ConstNoteVisuChiamato.FindCar("0"))

                ' Unless etsi_dec_o_hex is 1, any slot that maps to A to F is an error; temp + 1
                ' reports that slot counted from 1.
                If strutt.parametri.etsi_dec_o_hex.Value <> 1 Then
                    temp = ControllaLettereInEtsiDec(n_dummy, ConstNoteVisuChiamato)
                    If temp <> -1 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(22, "PagErrori") & " " & temp + 1 & " " & LeggiStr(23, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                    End If
                End If

                ' Limits on the converted value: above 4095 is an error when
                ' etsi_tipo_indirizzamento is 0, and above 99999 when it is 1. Mode 2 has no limit
                ' here.
                temp = ConvertiEncEtsiinLong(n_dummy, ConstNoteRadioChiamato, strutt)

                If strutt.parametri.etsi_tipo_indirizzamento.Value = 0 Then
                    If temp > 4095 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(21, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                    End If
                End If
                If strutt.parametri.etsi_tipo_indirizzamento.Value = 1 Then
                    If temp > 99999 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(4, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(24, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                    End If
                End If
            Next CntParamEtsiDec


            '------------------------------------------------------------------------------------------------------------------------------------------------------------

            '---------- posizioni dei caratteri in visu chiamante
            '-------------------------------------------------------------------------------

            MaxIDUTPresentVisuChiamante.i = ReturnPositionCarVisuChiamante("I")
            MaxIDUTPresentVisuChiamante.j = ReturnPositionCarVisuChiamante("J")
            MaxIDUTPresentVisuChiamante.q = ReturnPositionCarVisuChiamante("Q")
            MaxIDUTPresentVisuChiamante.k = ReturnPositionCarVisuChiamante("K")
            MaxIDUTPresentVisuChiamante.l = ReturnPositionCarVisuChiamante("L")
            MaxIDUTPresentVisuChiamante.m = ReturnPositionCarVisuChiamante("M")
            MaxIDUTPresentVisuChiamante.n = ReturnPositionCarVisuChiamante("N")
            MaxIDUTPresentVisuChiamante.w = ReturnPositionCarVisuChiamante("W")

            '--------------------------------------------------
            For CntParamEtsiDec = 0 To 11

                '--------------------------------------------------------------
                '-- Accetta anche programmazione indirizzo 0 in etsi nn dec
                'Stringa = "0123X123FIJKLMNWNM...."
                '--------------------------------------------------------------
                stringa = ""
                For CntItemAdv = 0 To strutt.dec_etsi(CntParamEtsiDec + 1).dec_etsi_chiamante.Count - 1
                    stringa = stringa & Chr(strutt.dec_etsi(CntParamEtsiDec + 1).dec_etsi_chiamante.Item(CntItemAdv))
                Next CntItemAdv

                CntItemAdv = 0

                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.i) > dimmaxI) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " I :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.j) > dimmaxJ) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " J :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.q) > dimmaxQ) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " Q :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.k) > dimmaxK) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " K :" & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.l) > dimmaxL) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " L " & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.m) > dimmaxM) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " M " & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.n) > dimmaxN) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " N " & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If
                If (TrovaNumeroCaratteri(stringa, MaxIDUTPresentVisuChiamante.w) > dimmaxW) Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(1, "PagErrori") & " W " & LeggiStr(0, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                End If


                ' An entry that DecEtsiProgOK finds partly programmed gets message 18 and skips
                ' the slot-0 test; otherwise the calling list must follow the same slot-0 rule as
                ' the called list.
                If strutt.dec_etsi(CntParamEtsiDec + 1).DecEtsiProgOK = False Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(19, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(18, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 1)
                Else
                    If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                        If Asc(Mid(stringa, 1, 1)) <> 0 Then
                            ControllaValidita = False
                            Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(20, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                        End If
                    End If

                End If


                '-- Controlla validita sintatica
                '---------------------------------------------
                strutt.dec_etsi(CntParamEtsiDec + 1).dec_etsi_chiamante.Clona(n_dummy)

                Try
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "I", strutt.parametri.i)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "J", strutt.parametri.j)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "Q", strutt.parametri.q)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "K", strutt.parametri.k)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "L", strutt.parametri.l)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "M", strutt.parametri.m)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "N", strutt.parametri.n)
                    SostituisciLettera(n_dummy, ConstNoteVisuChiamante, "W", strutt.parametri.w)

                Catch ex As Exception
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(28, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 0, 0)
                    ControllaValidita = False
                    Exit Function
                End Try
                ' Z and X are replaced by the position of 0, matching the H and X step on the
                ' called side.
                n_dummy.RemplaceVal(ConstNoteVisuChiamante.FindCar("Z"), ConstNoteVisuChiamante.FindCar("0"))
                n_dummy.RemplaceVal(ConstNoteVisuChiamante.FindCar("X"), ConstNoteVisuChiamante.FindCar("0"))

                ' On this side the A to F check runs only when etsi_dec_o_hex is exactly 0.
                If strutt.parametri.etsi_dec_o_hex.Value = 0 Then
                    temp = ControllaLettereInEtsiDec(n_dummy, ConstNoteVisuChiamante)
                    If temp <> -1 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(22, "PagErrori") & " " & temp + 1 & " " & LeggiStr(23, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                    End If
                End If

                ' Same limits by addressing mode as on the called side, applied to the calling
                ' entry's converted value.
                temp = ConvertiEncEtsiinLong(n_dummy, ConstNoteRadioChiamato, strutt)
                If strutt.parametri.etsi_tipo_indirizzamento.Value = 0 Then    '4 bit
                    If temp > 4095 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(21, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                    End If
                End If

                If strutt.parametri.etsi_tipo_indirizzamento.Value = 1 Then
                    If temp > 99999 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(5, "PagErrori") & " " & CntParamEtsiDec + 1 & " " & LeggiStr(24, "PagErrori"), 4, 1, CStr(CntParamEtsiDec), 1, 0)
                    End If
                End If
            Next CntParamEtsiDec


            ' When modem_etsi_o_trasp is nonzero, each of the first 180 events whose code lies in
            ' 49 to 60 is reported with its zero-based event index.
            If strutt.parametri.modem_etsi_o_trasp.Value <> 0 Then

                For CntItemAdv = 0 To 179
                    If (strutt.Eventi(CntItemAdv + 1).evento >= 49 And strutt.Eventi(CntItemAdv + 1).evento <= 60) Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(27, "PagErrori"), 7, 1, CntItemAdv, 0, 0)
                    End If
                Next CntItemAdv
            End If
        Catch
            ControllaValidita = False
            ControllaErrori("Function ControllaValidita of Class StrDecEtsi")
        End Try

    End Function

    ''' <summary>
    ''' Display-table position of each substitutable letter, filled by ReturnPositionCarVisuChiamato
    ''' or ReturnPositionCarVisuChiamante.
    ''' </summary>
    Private Structure MaxIDUTPresent
        Dim i As Long
        Dim j As Long
        Dim q As Long
        Dim k As Long
        Dim l As Long
        Dim m As Long
        Dim n As Long
        Dim w As Long
    End Structure
    '------------------------------------------------------------------------------

    Public Function DecEtsiProgrammato(ByVal NumDec As Long, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        ' Returns True only when slots FirstIndex to MAX_IDUT_CHIAMATO - 1 are nonzero on both
        ' sides of entry NumDec; the first zero on either side ends the loop with False.
        ' FirstIndex comes from this instance's Loc_strutt, not from strutt. A loop with no passes
        ' leaves True, and after an exception the result is the default False.
        Dim i As Long

        'controlla che il decoder sia usato, sia per chiamato che chiamante
        Dim FirstIndex As Integer
        Dim decodrx As Boolean
        If Loc_strutt.etsi_tipo_indirizzamento.Value = 2 Then
            FirstIndex = 0
        Else
            FirstIndex = 1
        End If

        decodrx = True
        Try
            For i = FirstIndex To MAX_IDUT_CHIAMATO - 1
                'chiamante
                If strutt.dec_etsi(NumDec + 1).dec_etsi_chiamante.Item(i) = 0 Then
                    decodrx = False
                    Exit For
                Else
                    decodrx = True
                End If

                If strutt.dec_etsi(NumDec + 1).dec_etsi_chiamato.Item(i) = 0 Then
                    decodrx = False
                    Exit For
                Else
                    decodrx = True
                End If
            Next i
            DecEtsiProgrammato = decodrx

        Catch
            ControllaErrori("Function DecEtsiProgrammato of Class StrDecEtsi")
        End Try

    End Function


    ''' <summary>
    ''' Returns False when the entry is partly programmed: at least one slot on either side is
    ''' nonzero and at least one slot on either side is zero, counting from FirstIndex. Entries that
    ''' are all zero, or all nonzero on both sides, return True. With FirstIndex 1, called slots 1
    ''' to 5 holding 3,0,0,0,0 give both a nonzero and a zero, so the result is False.
    ''' </summary>
    Public Function DecEtsiProgOK() As Boolean
        Dim k As Long
        Dim ErrFind_ric_prog As Boolean
        Dim ErrFind_ric_none As Boolean
        Dim ErrFind_chi_prog As Boolean
        Dim ErrFind_chi_none As Boolean

        DecEtsiProgOK = True
        ErrFind_ric_prog = True
        ErrFind_chi_prog = True
        ErrFind_ric_none = False
        ErrFind_chi_none = False

        Dim FirstIndex As Integer
        If Loc_strutt.etsi_tipo_indirizzamento.Value = 2 Then
            FirstIndex = 0
        Else
            FirstIndex = 1
        End If

        Try
            ' The *_prog flags start True and drop to False at the first nonzero slot; the *_none
            ' flags start False and become True at the first zero slot.
            For k = FirstIndex To dec_etsi_chiamato.Count - 1
                If dec_etsi_chiamato.Item(k) <> 0 Then
                    ErrFind_ric_prog = False
                Else
                    ErrFind_ric_none = True
                End If
            Next k
            For k = FirstIndex To dec_etsi_chiamante.Count - 1
                ' A nonzero Long converts to True here, so this tests the same condition as the <>
                ' 0 comparison on the called side.
                If dec_etsi_chiamante.Item(k) Then
                    ErrFind_chi_prog = False
                Else
                    ErrFind_chi_none = True
                End If
            Next k
            ' Empty lists, or a FirstIndex past the end, leave the prog flags True and the none
            ' flags False, so the entry passes.
            If (Not ErrFind_ric_prog Or Not ErrFind_chi_prog) And (ErrFind_ric_none Or ErrFind_chi_none) Then
                DecEtsiProgOK = False
                Exit Function
            End If
        Catch
            ControllaErrori("Function DecEtsiProgOK of Class StrDecEtsi")
        End Try
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
    End Sub

    ''' <summary>
    ''' Has no body, so a call does nothing; CompatibilitaClasse above is also empty.
    ''' </summary>
    Public Sub CompatibilitaLettura()

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ControllaLettereInEtsiDec(ByVal dec As CollectionEMC, ByVal MatrRadio As CollectionEMC) As Long
        ' Returns the zero-based index of the first slot whose character in MatrRadio, looked up
        ' by the slot's position, lies between A and F, or -1 if there is none. A character from
        ' space to 9 moves on to the next slot. For example, slots holding positions 1 and 21 map
        ' to 1 and A, so the result is 1. After an exception it returns the default 0.
        Try
            Dim i, j As Long
            Dim store As Object

            For i = 0 To dec.Count - 1
                For j = 0 To MatrRadio.Count - 1
                    store = MatrRadio.Item(dec.Item(i))
                    If store >= " " And store <= "9" Then Exit For
                    If store >= "A" And store <= "F" Then Return i
                Next j
            Next i
            Return -1
        Catch
            ControllaErrori("Function ControllaLettereInEtsiDec of Class StrDecEtsi")
        End Try
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ReturnPositionCarVisuChiamato(ByVal car As String) As Long
        ' Linear search of the called display table that returns the first matching position, for
        ' example 20 for H and 12 for I. A character not in the table, such as Z, falls off the
        ' end and returns the default 0, which is the position of the space.
        Try
            Dim i As Long
            For i = 0 To ConstNoteVisuChiamato.Count - 1
                If ConstNoteVisuChiamato.Item(i) = car Then
                    Return i
                End If
            Next i
        Catch
            ControllaErrori("Function ReturnPositionCarVisuChiamato of Class StrDecEtsi")
        End Try
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ReturnPositionCarVisuChiamante(ByVal car As String) As Long
        ' Same search on the calling display table, where Z gives 20; H is absent there, so it
        ' returns 0.
        Try
            Dim i As Long
            For i = 0 To ConstNoteVisuChiamante.Count - 1
                If ConstNoteVisuChiamante.Item(i) = car Then
                    Return i
                End If
            Next i
        Catch
            ControllaErrori("Function ReturnPositionCarVisuChiamante of Class StrDecEtsi")
        End Try
    End Function

End Class
