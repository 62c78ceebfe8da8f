' Holds the ETSI encoder settings for one of fourteen entries: a send condition, an attribute, a
' print flag, a ShortData selector, a "let" time, and two six-digit numbers, one called and one
' calling. Each digit is stored as a code that points into fixed display and radio lookup tables,
' which the constructor builds. SalvaLeggiDBEncEtsi moves the 14 entries between a
' Microsoft.VisualBasic.Collection and a DataSet table, and WriteReadSrecord moves them to and
' from an S-record map. ControllaValidita turns each number into a radio value, replacing the
' substitutable letters with parameters, and checks it against the addressing limits. Call
' Clearall or inizializza first, because the programmed-state checks read their addressing mode
' from the StrSingle that inizializza stores.
Imports GarvoTor.Plugin_VELRATEC.ModulePrinc
Imports GarvoTor.ModulePrinc

Public Class StrEncEtsi
    ''' <summary>
    ''' Replaced by inizializza with the caller's StrSingle. EncEtsiProgOK and EncEtsiProgrammato
    ''' read etsi_tipo_indirizzamento from it, so until inizializza runs they see a freshly
    ''' constructed StrSingle.
    ''' </summary>
    Dim Loc_strutt As New StrSingle

    ''' <summary>
    ''' Defaults are set by inizializza: send condition 0, let 500, attributo 1, ShortData selector
    ''' 0, stampa 0.
    ''' </summary>
    Public enc_etsi_condiz_di_invio As New UnsignedChar
    Public enc_etsi_let As New UnsignedShort
    ''' <summary>
    ''' Digit codes for the called and calling numbers, keyed 0 to numnote-1. Each code is a
    ''' position in ConstNoteVisuChiamato or ConstNoteVisuChiamante, for example 1 shows "1" and 10
    ''' shows "0". The rest of the class assumes six entries.
    ''' </summary>
    Public enc_etsi_chiamato As New CollectionEMC
    Public enc_etsi_chiamante As New CollectionEMC
    Public enc_etsi_attributo As New UnsignedChar
    Public enc_etsi_stampa As New UnsignedChar
    Public enc_etsi_seleziona_se_ShortData As New UnsignedChar

    ''' <summary>
    ''' Display tables map a digit code to the character shown for it. Radio tables map the same
    ''' code to a byte from the constructor's byte arrays, and ConvertiEncEtsiinLong uses that byte
    ''' when it converts a number.
    ''' </summary>
    Public ConstNoteVisuChiamato As New CollectionEMC
    Public ConstNoteRadioChiamato As New CollectionEMC

    ''' <summary>
    ''' The calling-number display table has no "V" entry, so from code 11 onward each letter sits
    ''' one position lower than in the called table: "I" is 11 here but 12 there.
    ''' </summary>
    Public ConstNoteVisuChiamante As New CollectionEMC
    Public ConstNoteRadioChiamante As New CollectionEMC

    ''' <summary>
    ''' One Long per substitutable letter (I, J, Q, K, L, M, N, W). ControllaValidita uses one
    ''' instance for the per-letter character limits and another for each letter's position in the
    ''' display table.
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

    ''' <summary>
    ''' Builds the four lookup tables once per instance. Every later conversion and check indexes
    ''' them by digit code, so the entry order here defines what each stored code means.
    ''' </summary>
    Sub New()
        Dim i As Long
        Dim ConstNoteChiamato() As String
        Dim ConstNoteChiamante() As String
        Dim DefinisciRadioChiamato As Byte()
        Dim DefinisciRadioChiamante As Byte()

        ' Each radio array has 33 entries, indices 0 to 32. Each byte is added to its radio table
        ' under its array index as the key.
        DefinisciRadioChiamato = New Byte(32) {255, 1, 2, 3, 4, 5, 6, 7, 8, 9, 0, 21, _
                                              255, 255, 255, 255, 255, 255, 255, 255, _
                                              10, 11, 12, 13, 14, 15, 255, 255, 255, 255, 255, 255, 255}


        DefinisciRadioChiamante = New Byte(32) {255, 1, 2, 3, 4, 5, 6, 7, 8, 9, 0, 255, _
                                                255, 255, 255, 255, 255, 255, 255, _
                                                10, 11, 12, 13, 14, 15, 255, 255, 255, 255, 255, 255, 255, 255}

        ' The called display table has 26 entries, 0 to 25. Code 0 is a blank, codes 1 to 10 show
        ' "1" to "9" then "0", code 11 is "V", and codes 12 to 19 are the substitutable letters.
        ReDim ConstNoteChiamato(25)

        ConstNoteChiamato(0) = " "
        ConstNoteChiamato(1) = "1"
        ConstNoteChiamato(2) = "2"
        ConstNoteChiamato(3) = "3"
        ConstNoteChiamato(4) = "4"
        ConstNoteChiamato(5) = "5"
        ConstNoteChiamato(6) = "6"
        ConstNoteChiamato(7) = "7"
        ConstNoteChiamato(8) = "8"
        ConstNoteChiamato(9) = "9"
        ConstNoteChiamato(10) = "0"
        ConstNoteChiamato(11) = "V"
        ConstNoteChiamato(12) = "I"
        ConstNoteChiamato(13) = "J"
        ConstNoteChiamato(14) = "Q"
        ConstNoteChiamato(15) = "K"
        ConstNoteChiamato(16) = "L"
        ConstNoteChiamato(17) = "M"
        ConstNoteChiamato(18) = "N"
        ConstNoteChiamato(19) = "W"
        ConstNoteChiamato(20) = "A"
        ConstNoteChiamato(21) = "B"
        ConstNoteChiamato(22) = "C"
        ConstNoteChiamato(23) = "D"
        ConstNoteChiamato(24) = "E"
        ConstNoteChiamato(25) = "F"

        ReDim ConstNoteChiamante(24)

        ConstNoteChiamante(0) = " "
        ConstNoteChiamante(1) = "1"
        ConstNoteChiamante(2) = "2"
        ConstNoteChiamante(3) = "3"
        ConstNoteChiamante(4) = "4"
        ConstNoteChiamante(5) = "5"
        ConstNoteChiamante(6) = "6"
        ConstNoteChiamante(7) = "7"
        ConstNoteChiamante(8) = "8"
        ConstNoteChiamante(9) = "9"
        ConstNoteChiamante(10) = "0"
        ConstNoteChiamante(11) = "I"
        ConstNoteChiamante(12) = "J"
        ConstNoteChiamante(13) = "Q"
        ConstNoteChiamante(14) = "K"
        ConstNoteChiamante(15) = "L"
        ConstNoteChiamante(16) = "M"
        ConstNoteChiamante(17) = "N"
        ConstNoteChiamante(18) = "W"
        ConstNoteChiamante(19) = "A"
        ConstNoteChiamante(20) = "B"
        ConstNoteChiamante(21) = "C"
        ConstNoteChiamante(22) = "D"
        ConstNoteChiamante(23) = "E"
        ConstNoteChiamante(24) = "F"


        '-------------------------------------------------------------------

        ConstNoteRadioChiamato.Clearall()

        ' The keys are passed as CLng(i). As the note in WriteReadSrecord says, CollectionEMC keys
        ' are Objects, and lookups must use the same numeric type to find them.
        For i = 0 To UBound(DefinisciRadioChiamato)
            ConstNoteRadioChiamato.Add(DefinisciRadioChiamato(i), CLng(i))
        Next i

        '-------------------------------------------------------------------

        ConstNoteVisuChiamato.Clearall()

        For i = 0 To UBound(ConstNoteChiamato)
            ConstNoteVisuChiamato.Add(ConstNoteChiamato(i), CLng(i))
        Next i

        '-------------------------------------------------------------------

        ConstNoteRadioChiamante.Clearall()

        For i = 0 To UBound(DefinisciRadioChiamante)
            ConstNoteRadioChiamante.Add(DefinisciRadioChiamante(i), CLng(i))
        Next i

        '-------------------------------------------------------------------

        ConstNoteVisuChiamante.Clearall()

        For i = 0 To UBound(ConstNoteChiamante)
            ConstNoteVisuChiamante.Add(ConstNoteChiamante(i), CLng(i))
        Next i

    End Sub

    ''' <summary>
    ''' Resets to defaults with six-digit numbers, the length that ClonaEncEtsi, WriteReadSrecord
    ''' and EncEtsiProgrammato expect.
    ''' </summary>
    Public Sub Clearall(ByVal struttgen As StrSingle)
        inizializza(6, struttgen)
    End Sub

    ''' <summary>
    ''' Stores struttgen for the addressing-mode checks, then rebuilds both digit collections with
    ''' numnote zero codes. Zero is a blank digit. If numnote is 0 or less the collections stay
    ''' empty. Any failure is passed to ControllaErrori and leaves the fields partly reset.
    ''' </summary>
    Sub inizializza(ByVal numnote As Long, ByVal struttgen As StrSingle)
        Dim index As Integer

        Try
            Loc_strutt = struttgen
            enc_etsi_condiz_di_invio.Value = 0
            enc_etsi_let.value = 500
            enc_etsi_attributo.Value = 1
            enc_etsi_seleziona_se_ShortData.Value = 0
            enc_etsi_stampa.Value = 0

            enc_etsi_chiamante.Clearall()
            enc_etsi_chiamato.Clearall()

            ' The keys run 0 to numnote-1, which matches the zero-based Item(index) access used
            ' everywhere else.
            For index = 0 To numnote - 1
                enc_etsi_chiamante.Add(0, index)
                enc_etsi_chiamato.Add(0, index)
            Next index

        Catch
            ControllaErrori("Sub inizializza of Class StrEncETSI")

        End Try
    End Sub

    ''' <summary>
    ''' Copies every field of one entry onto another inside the same 1-based collection. Both
    ''' indices are zero-based, hence the +1 on each. Only digits 0 to 5 are copied, so both entries
    ''' need at least six digits, or the error is logged through ControllaErrori partway through the
    ''' copy.
    ''' </summary>
    Public Sub ClonaEncEtsi(ByVal Destinazione As Collection, ByVal Indiceorigine As Long, ByVal IndiceDestinazione As Long)
        Dim index As Long

        Try
            Destinazione(IndiceDestinazione + 1).enc_etsi_condiz_di_invio.Value = Destinazione(Indiceorigine + 1).enc_etsi_condiz_di_invio.Value
            Destinazione(IndiceDestinazione + 1).enc_etsi_let.Value = Destinazione(Indiceorigine + 1).enc_etsi_let.Value
            Destinazione(IndiceDestinazione + 1).enc_etsi_attributo.Value = Destinazione(Indiceorigine + 1).enc_etsi_attributo.Value
            Destinazione(IndiceDestinazione + 1).enc_etsi_seleziona_se_ShortData.Value = Destinazione(Indiceorigine + 1).enc_etsi_seleziona_se_ShortData.Value
            Destinazione(IndiceDestinazione + 1).enc_etsi_stampa.Value = Destinazione(Indiceorigine + 1).enc_etsi_stampa.Value

            For index = 0 To 5
                Destinazione(IndiceDestinazione + 1).enc_etsi_chiamato.Item(index) = Destinazione(Indiceorigine + 1).enc_etsi_chiamato.Item(index)
                Destinazione(IndiceDestinazione + 1).enc_etsi_chiamante.Item(index) = Destinazione(Indiceorigine + 1).enc_etsi_chiamante.Item(index)
            Next index

        Catch
            ControllaErrori("Sub ClonaEncEtsi of Class StrEncETSI")

        End Try
    End Sub

    Public Sub Adatta6Cifre()
    End Sub

    ''' <summary>
    ''' Blanks the first digit of both numbers. EncEtsiProgOK and EncEtsiProgrammato ignore position
    ''' 0 unless the addressing mode is 2.
    ''' </summary>
    Public Sub Adatta5Cifre()
        enc_etsi_chiamato.Item(0) = 0
        enc_etsi_chiamante.Item(0) = 0

    End Sub

    ''' <summary>
    ''' With scrivi True, rebuilds table nometabella from scratch and writes 14 rows, IDs 0 to 13,
    ''' from strutt. With scrivi False, reads every row back into the strutt entry named by its ID.
    ''' Returns False after ControllaErrori on any exception, and rows already applied stay changed.
    ''' </summary>
    Public Function SalvaLeggiDBEncEtsi(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
        Dim i, k As Long
        Dim stringa1 As String
        Dim stringa2 As String
        Dim Tabella As DataTable
        Dim NewRiga As DataRow

        Try
            If scrivi = True Then
                ' RicreaTabella replaces whatever table of that name the DataSet held, so writing
                ' never appends to older rows.
                Tabella = ClsConf.RicreaTabella(nometabella, ds)

                ClsConf.AggiungiCampo("ID", GetType(System.Int32), Tabella)
                ClsConf.AggiungiCampo("attributo", GetType(System.Int32), Tabella)
                ClsConf.AggiungiCampo("condiz_di_invio", GetType(System.Int32), Tabella)
                ClsConf.AggiungiCampo("let", GetType(System.Int32), Tabella)
                ClsConf.AggiungiCampo("seleziona_se_ShortData", GetType(System.Int32), Tabella)
                ClsConf.AggiungiCampo("stampa", GetType(System.Int32), Tabella)
                ClsConf.AggiungiCampo("chiamante_H", GetType(System.String), Tabella)
                ClsConf.AggiungiCampo("chiamante_L", GetType(System.String), Tabella)
                ClsConf.AggiungiCampo("chiamato_H", GetType(System.String), Tabella)
                ClsConf.AggiungiCampo("chiamato_L", GetType(System.String), Tabella)
            Else
                Tabella = ds.Tables(nometabella)
            End If

            ' In read mode the loop bound comes from the row count, so a table with no rows
            ' changes nothing and still returns True.
            If scrivi = False Then
                k = Tabella.Rows.Count() - 1
            Else
                ' A write always emits exactly 14 rows, so strutt must hold at least 14 entries or
                ' the first missing one throws and the function returns False.
                k = 13
            End If

            For i = 0 To k
                If scrivi = True Then
                    NewRiga = Tabella.NewRow()
                    NewRiga("ID") = i
                    NewRiga("attributo") = strutt(i + 1).enc_etsi_attributo.Value
                    NewRiga("condiz_di_invio") = strutt(i + 1).enc_etsi_condiz_di_invio.Value
                    NewRiga("let") = strutt(i + 1).enc_etsi_let.Value
                    NewRiga("seleziona_se_ShortData") = strutt(i + 1).enc_etsi_seleziona_se_ShortData.Value
                    NewRiga("stampa") = strutt(i + 1).enc_etsi_stampa.Value

                    ' Each digit collection is split into two strings, stored as the _H and _L
                    ' columns. The same helper is called with False on read to rebuild the
                    ' collection from those two strings.
                    ClsConf.ConvertiCollectionEMC(stringa1, stringa2, strutt(i + 1).enc_etsi_chiamante, True)
                    NewRiga("chiamante_H") = stringa1
                    NewRiga("chiamante_L") = stringa2

                    ClsConf.ConvertiCollectionEMC(stringa1, stringa2, strutt(i + 1).enc_etsi_chiamato, True)
                    NewRiga("chiamato_H") = stringa1
                    NewRiga("chiamato_L") = stringa2

                    Tabella.Rows.Add(NewRiga)
                Else
                    '''''''''inserito lo stesso controllo  impostato anche nelle 
                    '''''validitˆ di ogni classe in modo da evitare il messaggio alla stessa uscita 
                    '''''del CONFIG : Regione critica sovrapposta segue uscita

                    k = CLng(Tabella.Rows(i)("ID"))

                    ' A row whose ID is past the end of strutt is skipped silently. For example,
                    ' ID 20 against 14 entries gives 20 > 13, so nothing is written for it.
                    If k <= strutt.Count() - 1 Then
                        strutt(k + 1).enc_etsi_attributo.Value = ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "attributo")
                        strutt(k + 1).enc_etsi_condiz_di_invio.Value = ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "condiz_di_invio")
                        strutt(k + 1).enc_etsi_let.Value = ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "let")
                        strutt(k + 1).enc_etsi_seleziona_se_ShortData.Value = ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "seleziona_se_ShortData")
                        strutt(k + 1).enc_etsi_stampa.Value = ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "stampa")

                        ClsConf.ConvertiCollectionEMC(CStr(ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "chiamante_H")), _
                                                    CStr(ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "chiamante_L")), _
                                                    strutt(k + 1).enc_etsi_chiamante, False)

                        ClsConf.ConvertiCollectionEMC(CStr(ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "chiamato_H")), _
                                                    CStr(ClsConf.LeggiCampoRecordset(Tabella.Rows(i), "chiamato_L")), _
                                                    strutt(k + 1).enc_etsi_chiamato, False)
                    End If
                End If
            Next i


            Return True
        Catch
            ControllaErrori("Function SalvaLeggiDBEncEtsi of Class StrEncETSI")
            Return False

        End Try
    End Function
    ''' <summary>
    ''' scrivi picks the direction for every block: True writes the localstrutt entries into the
    ''' S-record map, False reads them back. The byte blocks and time_let are handled the same way
    ''' in both directions, while the strings and radio values go through separate write and read
    ''' branches. Exceptions go to ControllaErrori, and blocks already done stay done.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef localstrutt As Collection, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        Dim a As Long
        Dim opp As Long
        Dim I As Long
        Dim slot As New UnsignedLong
        Dim MemEtsi As New CollectionEMC
        Dim cifra As New UnsignedChar
        Dim sh As New UnsignedShort
        Dim X As String
        Dim Y As String

        Try
            '---------------------ENC_ETSI_SELEZIONE X FAR SCRIVERE 1 STAMPA-----------------
            a = LocalMapSrec.cercaindy("enc_etsi_buffer_da_usare")

            ' Fourteen consecutive bytes starting at the address of enc_etsi_buffer_da_usare, one
            ' per entry. The value goes through cifra in both directions and is copied back, so on
            ' read it lands in the entry.
            For opp = 0 To 13
                cifra.Value = localstrutt(opp + 1).enc_etsi_seleziona_se_ShortData.Value()
                LocalMapSrec.ScriviLeggiByteAddr(a, cifra, scrivi)
                localstrutt(opp + 1).enc_etsi_seleziona_se_ShortData.Value = cifra.Value
                a = a + 1
            Next opp

            a = LocalMapSrec.cercaindy("enc_etsi_stampa_enc")

            For opp = 0 To 13
                cifra.Value = localstrutt(opp + 1).enc_etsi_stampa.Value()
                LocalMapSrec.ScriviLeggiByteAddr(a, cifra, scrivi)
                localstrutt(opp + 1).enc_etsi_stampa.Value = cifra.Value
                a = a + 1
            Next opp

            ' The write branch also stores each number as a radio long (enc_etsi and chiam_etsi).
            ' The read branch restores only the digit strings, so those longs are write-only here.
            If scrivi = True Then

                X = ""
                For opp = 0 To 13
                    ' Each entry's send condition becomes one character of a 14-character string,
                    ' the Chr of its numeric value. The read branch turns it back with Asc on the
                    ' same position.
                    X = X + Chr(CInt(localstrutt(opp + 1).enc_etsi_condiz_di_invio.Value()))
                Next opp
                LocalMapSrec.ScriviLeggiStringa("condizione_invio_enc_etsi", X, 14, scrivi)

                X = ""
                For opp = 0 To 13
                    X = X + Chr(CInt(localstrutt(opp + 1).enc_etsi_attributo.Value()))
                Next opp
                LocalMapSrec.ScriviLeggiStringa("enc_tipo_etsi", X, 14, scrivi)

                Y = ""
                For opp = 0 To 13

                    ' Appends every digit code as one character. The 84-character field assumes 14
                    ' entries of 6 digits each. Any other count shifts later entries, because the
                    ' reader uses fixed offsets of 6.
                    For I = 0 To localstrutt(opp + 1).enc_etsi_chiamato.Count() - 1
                        Y += Chr(localstrutt(opp + 1).enc_etsi_chiamato.Item(I))
                    Next I

                Next opp
                LocalMapSrec.ScriviLeggiStringa("prg_enc_etsi", Y, 84, scrivi)

                '''MEMORIZZO IN MEMETSI LA PROGRAMMAZIONE DI UN NUMERO IN ENC ETTSI DAL VISUALIZZATORE A LED A SRECORD SECONDO IL SIMBOLO RADIO.
                '''PER OGNI ETSI VIENE MEMORIZZATO DALL'ADDRESS 1 AL 26.
                '''lo convert˜ poi in Long perchŽ le chiavi nelle CollectionEMC sono degli Object e quindi la funzione interna della CollectionEMC se gli 
                '''passiamo ad esempio il carattere "1" cerca la chiave "1" invece che la chiave 1 che corrisponde al carattere "1".
                a = LocalMapSrec.cercaindy("enc_etsi")
                For opp = 0 To 13
                    ' Works on a copy, so the "V" replacement and the letter substitutions never
                    ' change the stored digits.
                    localstrutt(opp + 1).enc_etsi_chiamato.Clona(MemEtsi)
                    '''DISPLACEMENT X LA CELLA CHE RIGUARDA 0
                    MemEtsi.RemplaceVal(ReturnPositionCarVisuChiamato("V"), ConstNoteVisuChiamato.FindCar("0"))
                    '''GOSTITUSCO IL CARATTERE CON IL PARAMETRO PRESO DA DB NEL NUMERO DEFINITO A RADIO                 
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "I", strutt.parametri.i)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "J", strutt.parametri.j)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "Q", strutt.parametri.q)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "K", strutt.parametri.k)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "L", strutt.parametri.l)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "M", strutt.parametri.m)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "N", strutt.parametri.n)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamato, "W", strutt.parametri.w)

                    ' Each entry takes 4 bytes starting at the address of enc_etsi. For example,
                    ' entry 3 is written at that address + 12.
                    slot.value = ConvertiEncEtsiinLong(MemEtsi, ConstNoteRadioChiamato, strutt)

                    LocalMapSrec.ScriviLeggiLongAddr(a, slot, scrivi)
                    a += 4
                Next opp


                Y = ""
                For opp = 0 To 13

                    For I = 0 To localstrutt(opp + 1).enc_etsi_chiamante.Count() - 1
                        Y += Chr(localstrutt(opp + 1).enc_etsi_chiamante.Item(I))
                    Next I

                Next opp
                LocalMapSrec.ScriviLeggiStringa("prg_chiam_etsi", Y, 84, scrivi)


                a = LocalMapSrec.cercaindy("chiam_etsi")
                For opp = 0 To 13
                    localstrutt(opp + 1).enc_etsi_chiamante.Clona(MemEtsi)

                    ' The calling number skips the "V" replacement because its display table has
                    ' no "V" code.
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "I", strutt.parametri.i)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "J", strutt.parametri.j)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "Q", strutt.parametri.q)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "K", strutt.parametri.k)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "L", strutt.parametri.l)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "M", strutt.parametri.m)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "N", strutt.parametri.n)
                    SostituisciLettera(MemEtsi, ConstNoteVisuChiamante, "W", strutt.parametri.w)

                    slot.value = ConvertiEncEtsiinLong(MemEtsi, ConstNoteRadioChiamante, strutt)

                    LocalMapSrec.ScriviLeggiLongAddr(a, slot, scrivi)
                    a += 4
                Next opp


            Else
                '-----------------LETTURA-----------------------
                Y = ""
                ' Character opp+1 of the 14-character string becomes entry opp's value. A string
                ' shorter than 14 makes Asc fail on an empty Mid, and the error goes to
                ' ControllaErrori.
                LocalMapSrec.ScriviLeggiStringa("condizione_invio_enc_etsi", Y, 14, scrivi)
                For opp = 0 To 13
                    localstrutt(opp + 1).enc_etsi_condiz_di_invio.Value = CInt(Asc(Mid(Y, opp + 1, 1)))
                Next opp

                X = ""
                LocalMapSrec.ScriviLeggiStringa("enc_tipo_etsi", X, 14, scrivi)
                For opp = 0 To 13
                    localstrutt(opp + 1).enc_etsi_attributo.Value = CInt(Asc(Mid(X, opp + 1, 1)))
                Next opp

                '----------LETTURA PRG_ENC_ETSI----------------------------
                Y = ""
                For opp = 0 To 13
                    LocalMapSrec.ScriviLeggiStringa("prg_enc_etsi", Y, 84, scrivi)
                    For I = 0 To localstrutt(opp + 1).enc_etsi_chiamato.Count() - 1
                        localstrutt(opp + 1).enc_etsi_chiamato.Item(I) = CInt(Asc(Mid(Y, (6 * opp) + I + 1, 1)))
                    Next I
                Next opp

                '--------------------------------------------------------

                X = ""
                For opp = 0 To 13
                    LocalMapSrec.ScriviLeggiStringa("prg_chiam_etsi", X, 84, scrivi)
                    For I = 0 To localstrutt(opp + 1).enc_etsi_chiamante.Count() - 1
                        localstrutt(opp + 1).enc_etsi_chiamante.Item(I) = CInt(Asc(Mid(X, (6 * opp) + I + 1, 1)))
                    Next I
                Next opp
            End If
            '------------------------------------------------------------------------------------------------
            '-----------------LETTURA TIME_LET-----------------

            a = LocalMapSrec.cercaindy("time_let")

            ' Fourteen 2-byte values starting at the address of time_let, one per entry, handled
            ' in both directions like the byte blocks above.
            For opp = 0 To 13
                sh = localstrutt(opp + 1).enc_etsi_let
                LocalMapSrec.ScriviLeggiShortAddr(a, sh, scrivi)
                localstrutt(opp + 1).enc_etsi_let.Value = sh.value
                a = a + 2
            Next opp


        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrEncETSI")

        End Try
    End Sub

    ''' <summary>
    ''' Checks all 14 entries of strutt.enc_etsi, first the called numbers and then the calling
    ''' ones, and adds one message to Lista for each failed rule. Returns False if any rule fails.
    ''' If a letter substitution throws, it stops at once after adding error 28, and the remaining
    ''' entries are not checked. Nothing in strutt is changed, because conversions are done on the
    ''' copy ConvMemenc.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim n_caratteri As MaxIDUTPresent
        Dim chiamante As String
        Dim i, n_caratteri_letto As Long
        Dim ritorno As Long
        Dim enc_radio As Long
        Dim max_person As MaxIDUTPresent

        Dim ConvMemenc As New CollectionEMC

        i = 0
        ControllaValidita = True

        Try
            'IMPOSTA IL NUMERO CARATTERI MASSIMO PER OGNI RIGA CHE PUO INSERIRE L'UTENTE
            n_caratteri.i = ContaNumeroCaratteri(strutt.parametri.i)
            n_caratteri.j = ContaNumeroCaratteri(strutt.parametri.j)
            n_caratteri.q = ContaNumeroCaratteri(strutt.parametri.q)
            n_caratteri.k = ContaNumeroCaratteri(strutt.parametri.k)
            n_caratteri.l = ContaNumeroCaratteri(strutt.parametri.l)
            n_caratteri.m = ContaNumeroCaratteri(strutt.parametri.m)
            n_caratteri.n = ContaNumeroCaratteri(strutt.parametri.n)
            n_caratteri.w = ContaNumeroCaratteri(strutt.parametri.w)

            ' Positions of the letters in the called display table, for example I = 12 and W = 19.
            ' The calling pass reloads them from its own table further down.
            max_person.i = ReturnPositionCarVisuChiamato("I")
            max_person.j = ReturnPositionCarVisuChiamato("J")
            max_person.q = ReturnPositionCarVisuChiamato("Q")
            max_person.k = ReturnPositionCarVisuChiamato("K")
            max_person.l = ReturnPositionCarVisuChiamato("L")
            max_person.m = ReturnPositionCarVisuChiamato("M")
            max_person.n = ReturnPositionCarVisuChiamato("N")
            max_person.w = ReturnPositionCarVisuChiamato("W")

            ' Rebuilds the number as a string with one character per digit code, so
            ' TrovaNumeroCaratteri can be asked about a letter's code position.
            For i = 0 To 13

                chiamante = ""
                For n_caratteri_letto = 0 To strutt.enc_etsi(i + 1).enc_etsi_chiamato.Count() - 1
                    chiamante += Chr(strutt.enc_etsi(i + 1).enc_etsi_chiamato.Item(n_caratteri_letto))
                Next n_caratteri_letto

                '''''''''''''''''''''''''''''''''''''  CONTROLLO SULL'INPUT DELL'UTENTE  ''''''''''''''''''''''''''''''''''''''''''
                n_caratteri_letto = 0

                'controllo sull'input del display. -1 dopo il max.

                If TrovaNumeroCaratteri(chiamante, max_person.i) > n_caratteri.i Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " I :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                ' Each of the eight letters is checked on its own, so one number can add up to
                ' eight errors.
                If TrovaNumeroCaratteri(chiamante, max_person.j) > n_caratteri.j Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " J :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.q) > n_caratteri.q Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " Q :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.k) > n_caratteri.k Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " K :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.l) > n_caratteri.l Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " L :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.m) > n_caratteri.m Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " M :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.n) > n_caratteri.n Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " N :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.w) > n_caratteri.w Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " W :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i))
                End If


                'Attribuisco a ConvMemenc la lista dei parametri di programmazione Radio
                strutt.enc_etsi(i + 1).enc_etsi_chiamato.Clona(ConvMemenc)
                'Disp X la Cella che riguarda lo 0
                ConvMemenc.RemplaceVal(ReturnPositionCarVisuChiamato("V"), ConstNoteVisuChiamato.FindCar("0"))

                'Compatibilitˆ col display vecchio
                Try
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "I", strutt.parametri.i)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "J", strutt.parametri.j)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "Q", strutt.parametri.q)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "K", strutt.parametri.k)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "L", strutt.parametri.l)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "M", strutt.parametri.m)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "N", strutt.parametri.n)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamato, "W", strutt.parametri.w)
                Catch ex As Exception
                    ' Any substitution failure ends the whole validation here with False, skipping
                    ' the remaining entries and the calling pass.
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(28, "PagErrori"), 6, 1, CStr(i))
                    ControllaValidita = False
                    Exit Function
                End Try

                ' Unless etsi_dec_o_hex is 1, a number may not contain a digit that shows as A to
                ' F. The message reports the 1-based position of the first one found.
                If strutt.parametri.etsi_dec_o_hex.Value <> 1 Then
                    ritorno = ControllaLettereInEtsiEnc(ConvMemenc, ConstNoteVisuChiamato)
                    If ritorno <> -1 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(22, "PagErrori") + " " + CStr(ritorno + 1) + " " + LeggiStr(23, "PagErrori"), 6, 1, CStr(i))
                    End If
                End If

                enc_radio = ConvertiEncEtsiinLong(ConvMemenc, ConstNoteRadioChiamato, strutt)

                ' Range limits for the converted radio value: at most 4095 in addressing mode 0
                ' and at most 99999 in mode 1. Other modes have no limit here.
                If strutt.parametri.etsi_tipo_indirizzamento.Value = 0 Then
                    If enc_radio > 4095 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(21, "PagErrori"), 6, 1, CStr(i))
                    End If
                End If

                If strutt.parametri.etsi_tipo_indirizzamento.Value = 1 Then
                    If enc_radio > 99999 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(6, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(24, "PagErrori"), 6, 1, CStr(i))
                    End If
                End If

            Next i

            'Imposto il numero caratteri max per l'utente
            max_person.i = ReturnPositionCarVisuChiamante("I")
            ' Positions in the calling table are one lower than in the called table, for example I
            ' = 11 instead of 12.
            max_person.j = ReturnPositionCarVisuChiamante("J")
            max_person.q = ReturnPositionCarVisuChiamante("Q")
            max_person.k = ReturnPositionCarVisuChiamante("K")
            max_person.l = ReturnPositionCarVisuChiamante("L")
            max_person.m = ReturnPositionCarVisuChiamante("M")
            max_person.n = ReturnPositionCarVisuChiamante("N")
            max_person.w = ReturnPositionCarVisuChiamante("W")

            For i = 0 To 13

                chiamante = ""
                For n_caratteri_letto = 0 To strutt.enc_etsi(i + 1).enc_etsi_chiamante.Count() - 1
                    chiamante += Chr(strutt.enc_etsi(i + 1).enc_etsi_chiamante.Item(n_caratteri_letto))
                Next n_caratteri_letto

                '''''''''''''''''''''''''''''''''''''  CONTROLLO SULL'INPUT DELL'UTENTE  ''''''''''''''''''''''''''''''''''''''''''
                n_caratteri_letto = 0

                'controllo sull'input del display. -1 dopo il max.

                If TrovaNumeroCaratteri(chiamante, max_person.i) > n_caratteri.i Then
                    ControllaValidita = False
                    ' Errors from the calling pass pass the extra 1, 0 arguments to AddError. The
                    ' programmed-state error below passes 0, 1.
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " I :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.j) > n_caratteri.j Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " J :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.q) > n_caratteri.q Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " Q :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.k) > n_caratteri.k Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " K :" + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.l) > n_caratteri.l Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " L " + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.m) > n_caratteri.m Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " M " + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.n) > n_caratteri.n Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " N " + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                If TrovaNumeroCaratteri(chiamante, max_person.w) > n_caratteri.w Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(1, "PagErrori") + " W " + LeggiStr(0, "PagErrori"), 6, 1, CStr(i), 1, 0)
                End If

                ' EncEtsiProgOK is evaluated on the stored entry itself, so it uses the addressing
                ' mode of that entry's own Loc_strutt.
                If strutt.enc_etsi(i + 1).EncEtsiProgOK = False Then
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(17, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(18, "PagErrori"), 6, 1, CStr(i), 0, 1)
                Else
                    If strutt.parametri.etsi_tipo_indirizzamento.Value <> 2 Then
                        ' Outside addressing mode 2 the first calling digit must be code 0
                        ' (blank). An empty calling collection makes Asc fail, which ends up in
                        ' the outer Catch and returns False.
                        If Asc(Mid(chiamante, 1, 1)) <> 0 Then
                            ControllaValidita = False
                            Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(20, "PagErrori"), 6, 1, CStr(i), 1, 0)
                        End If
                    End If
                End If


                'Attribuisco a ConvMemenc la lista dei parametri di programmazione Radio
                strutt.enc_etsi(i + 1).enc_etsi_chiamante.Clona(ConvMemenc)

                'Compatibilitˆ col display vecchio
                Try
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "I", strutt.parametri.i)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "J", strutt.parametri.j)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "Q", strutt.parametri.q)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "K", strutt.parametri.k)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "L", strutt.parametri.l)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "M", strutt.parametri.m)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "N", strutt.parametri.n)
                    SostituisciLettera(ConvMemenc, ConstNoteVisuChiamante, "W", strutt.parametri.w)

                Catch ex As Exception
                    ControllaValidita = False
                    Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(28, "PagErrori"), 6, 1, CStr(i))
                    ControllaValidita = False
                    Exit Function
                End Try

                If strutt.parametri.etsi_dec_o_hex.Value <> 1 Then
                    ritorno = ControllaLettereInEtsiEnc(ConvMemenc, ConstNoteVisuChiamante)
                    If ritorno <> -1 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(22, "PagErrori") + " " + CStr(ritorno + 1) + " " + LeggiStr(23, "PagErrori"), 6, 1, CStr(i), 1, 0)
                    End If
                End If

                enc_radio = ConvertiEncEtsiinLong(ConvMemenc, ConstNoteRadioChiamante, strutt)

                If strutt.parametri.etsi_tipo_indirizzamento.Value = 0 Then
                    If enc_radio > 4095 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(21, "PagErrori"), 6, 1, CStr(i), 1, 0)
                    End If
                End If

                If strutt.parametri.etsi_tipo_indirizzamento.Value = 1 Then
                    If enc_radio > 99999 Then
                        ControllaValidita = False
                        Lista.AddError(LeggiStr(7, "PagErrori") + " " + CStr(i + 1) + " " + LeggiStr(24, "PagErrori"), 6, 1, CStr(i), 1, 0)
                    End If
                End If

            Next i

        Catch
            ' An unexpected exception anywhere marks the whole validation as failed, even if no
            ' rule had failed yet.
            ControllaValidita = False
            ControllaErrori("Function ControllaValidita of Class StrEncETSI")

        End Try
    End Function

    ''' <summary>
    ''' Linear search of the called display table. It returns the first position whose character
    ''' equals car, for example "V" gives 11. If nothing matches, or an exception occurs, it returns
    ''' 0, which is the blank code.
    ''' </summary>
    Function ReturnPositionCarVisuChiamato(ByVal car As String) As Long
        ''''Cerco la Posizione della Lettera su ConstNoteVisuChiamato
        Dim I As Long

        Try
            For I = 0 To ConstNoteVisuChiamato.Count() - 1

                If ConstNoteVisuChiamato.Item(I) = car Then
                    ReturnPositionCarVisuChiamato = I
                    Exit Function
                End If

            Next I

        Catch
            ControllaErrori("Function ReturnPositionCarVisuChiamato of Class StrEncETSI")

        End Try
    End Function

    ''' <summary>
    ''' Same search over the calling display table, where "I" gives 11 because the table has no "V".
    ''' </summary>
    Private Function ReturnPositionCarVisuChiamante(ByVal car As String) As Long
        ''''Cerco la Posizione della Lettera su ConstNoteVisuChiamante
        Dim I As Long

        Try
            For I = 0 To ConstNoteVisuChiamante.Count() - 1

                If ConstNoteVisuChiamante.Item(I) = car Then
                    ReturnPositionCarVisuChiamante = I
                    Exit Function
                End If

            Next I

        Catch
            ControllaErrori("Function ReturnPositionCarVisuChiamante of Class StrEncETSI")

        End Try
    End Function

    ''' <summary>
    ''' Reports whether entry NumEnc of strutt has every checked digit non-zero in both numbers. The
    ''' digits checked run from position 1, or 0 in addressing mode 2, up to 5. The mode comes from
    ''' this instance's Loc_strutt, not from strutt.
    ''' </summary>
    Function EncEtsiProgrammato(ByVal NumEnc As Long, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim Conta As Long
        Dim index As Long
        Dim Programmato As Boolean

        If Loc_strutt.etsi_tipo_indirizzamento.Value = 2 Then
            index = 0
        Else
            index = 1
        End If

        Programmato = True

        Try
            ' Stops at the first zero in either number. For example, a calling number with digits
            ' 0,4,5,6,7,8 in mode 1 passes, while 0,4,0,6,7,8 fails at position 2.
            For Conta = index To 5
                If strutt.enc_etsi(NumEnc + 1).enc_etsi_chiamante.Item(Conta) = 0 Then
                    Programmato = False
                    Exit For
                Else
                    Programmato = True
                End If

                If strutt.enc_etsi(NumEnc + 1).enc_etsi_chiamato.Item(Conta) = 0 Then
                    Programmato = False
                    Exit For
                Else
                    Programmato = True
                End If
            Next Conta

            ' If an exception happens before this line, the function returns its default False
            ' after ControllaErrori.
            EncEtsiProgrammato = Programmato

        Catch
            ControllaErrori("Function EncEtsiProgrammato of Class StrEncETSI")

        End Try

    End Function

    ''' <summary>
    ''' Accepts an entry only if the checked digits of both numbers are either all zero
    ''' (unprogrammed) or all non-zero (fully programmed). Position 0 is skipped unless Loc_strutt's
    ''' addressing mode is 2.
    ''' </summary>
    Public Function EncEtsiProgOK() As Boolean
        Dim Conta As Long
        Dim chiamanteprogr As Boolean
        Dim chiamanteprogr1 As Boolean
        Dim chiamatoprogr As Boolean
        Dim chiamatoprogr1 As Boolean
        Dim index As Long

        EncEtsiProgOK = True
        chiamanteprogr = True
        chiamatoprogr = True

        chiamatoprogr1 = False
        chiamanteprogr1 = False

        If Loc_strutt.etsi_tipo_indirizzamento.Value = 2 Then
            index = 0
        Else
            index = 1
        End If

        Try
            ' chiamatoprogr goes False when any checked digit is set, and chiamatoprogr1 goes True
            ' when any is blank. The calling loop below tracks the same pair.
            For Conta = index To enc_etsi_chiamato.Count() - 1
                If enc_etsi_chiamato.Item(Conta) <> 0 Then
                    chiamatoprogr = False
                Else
                    chiamatoprogr1 = True
                End If
            Next Conta

            For Conta = index To enc_etsi_chiamante.Count() - 1
                If enc_etsi_chiamante.Item(Conta) <> 0 Then
                    chiamanteprogr = False
                Else
                    chiamanteprogr1 = True
                End If
            Next Conta

            ' Mixing is judged across both numbers together. For example, a called number
            ' 0,1,2,3,4,5 with an all-zero calling number fails, because there are set digits on
            ' one side and blanks on the other.
            If (chiamatoprogr = False Or chiamanteprogr = False) And (chiamatoprogr1 = True Or chiamanteprogr1 = True) Then
                EncEtsiProgOK = False
                Exit Function
            End If
        Catch
            ControllaErrori("Function EncEtsiProgOK of Class StrEncETSI")

        End Try
    End Function

    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub

    Public Sub CompatibilitaLettura()
        Try
            ' Any attribute value above 65 is reset to the default 1 that inizializza uses.
            If enc_etsi_attributo.Value > 65 Then enc_etsi_attributo.Value = 1

        Catch
            ControllaErrori("Sub CompatibilitaLettura of Class StrEncETSI")

        End Try
    End Sub

    ''' <summary>
    ''' Returns the zero-based position of the first digit whose character in MatrRadio is between
    ''' "A" and "F". Returns -1 if there is none, and also after an exception, which is only logged.
    ''' </summary>
    Private Function ControllaLettereInEtsiEnc(ByVal enc As CollectionEMC, ByVal MatrRadio As CollectionEMC) As Long
        Dim I, index As Long
        Dim valore As Object

        Try
            For I = 0 To enc.Count() - 1

                For index = 0 To MatrRadio.Count() - 1

                    ' The digit code is used directly as the index into the display table, for
                    ' example code 20 gives "A" in the called table.
                    valore = MatrRadio.Item(CInt(enc.Item(I)))

                    ' Blanks and characters from " " to "9" accept the digit and move on to the
                    ' next one.
                    If valore >= " " And valore <= "9" Then Exit For

                    If valore >= "A" And valore <= "F" Then
                        ControllaLettereInEtsiEnc = I
                        Exit Function
                    End If

                Next index

            Next I

        Catch
            ControllaErrori("Function ControllaLettereInEtsiEnc of Class StrEncETSI")

        End Try

        ControllaLettereInEtsiEnc = -1
    End Function
End Class
