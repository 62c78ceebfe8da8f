' Stores one event-to-actions association: an event code, a description and up to six action
' codes, each with a timer value and a repeat count kept at the same position in three parallel
' collections. The other methods reset or fill one instance, or work on a 1-based collection of
' 180 such instances. That collection can be saved to and loaded from a DataSet table, or written
' to and read from a MapSrec memory image as packed byte and bit tables. It can also be checked
' against the radio configuration, with problems added to an error list. inizializza must create
' the action positions before any indexed access.
Imports System.Data


Public Class StrEventi

    ''' <summary>
    ''' Backing value for evento; zero marks the slot as unused, which the setter and
    ''' ControllaValidita both rely on.
    ''' </summary>
    Private loc_evento As Integer
    Public Descrizione As String
    ''' <summary>
    ''' Entry i of azione, Timer and n_volte together describe the i-th action of this event, so the
    ''' three collections must keep the same length (six after Clearall).
    ''' </summary>
    Public azione As New CollectionRENRILIO
    Public Timer As New CollectionRENRILIO
    Public n_volte As New CollectionRENRILIO

    ''' <summary>
    ''' The AssDec ranges are matched against event codes and the Enc and Visu ranges against action
    ''' codes, so StartVisu and StartAssDecEtsi overlapping never meet in one Select. Subtracting a
    ''' range's Min gives a zero-based resource index, e.g. event 25 gives analog decoder 2.
    ''' </summary>
    Public Enum AzioniAssRange
        StartAssDecAnalogMin = 23
        StartAssDecAnalogMax = 38

        StartAssDecEtsiMin = 49
        StartAssDecEtsiMax = 60

        StartAssDecSubaudioMin = 72
        StartAssDecSubaudioMax = 73


        StartAssEncSubaudioMin = 81
        StartAssEncSubaudioMax = 82

        StartAzioneEncAnalogMin = 133
        StartAzioneEncAnalogMax = 148

        StartAzioneEncEtsiMin = 159
        StartAzioneEncEtsiMax = 170

        StartVisuMin = 44
        StartVisuMax = 58

    End Enum


    ''' <summary>
    ''' Writing 0 frees the slot by zeroing every action, timer and count and clearing Descrizione;
    ''' nonzero values leave the collections untouched.
    ''' </summary>
    Public Property evento() As Integer
        Get
            evento = loc_evento
        End Get
        Set(ByVal Value As Integer)
            Try

                loc_evento = Value

                If loc_evento = 0 Then
                    Dim i As Integer

                    For i = 0 To azione.Count - 1
                        azione.Item(i) = 0
                        Timer.Item(i) = 0
                        n_volte.Item(i) = 0
                        ' The description is cleared inside the loop, so it only changes when
                        ' azione has at least one entry.
                        Descrizione = ""
                    Next

                End If

            Catch
                ' loc_evento has already been stored when an exception reaches here, for example
                ' if Timer is shorter than azione.
                ControllaErrori("Property evento of Class StrEventi")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Zeroes the entries at position IdClear in all three collections; every pass of the loop
    ''' targets that same position.
    ''' </summary>
    Sub ClearAz(ByVal IdClear As Long)
        Try
            Dim i As Long

            For i = 0 To 5

                azione.Item(IdClear) = 0
                Timer.Item(IdClear) = 0
                n_volte.Item(IdClear) = 0
            Next

        Catch
            ControllaErrori("Sub ClearAz of Class StrEventi")
        End Try

    End Sub

    ''' <summary>
    ''' Resets to the standard shape: event 0, empty description and six zeroed action positions.
    ''' </summary>
    Sub Clearall()
        Try
            Call inizializza(6)
        Catch
            ControllaErrori("Sub Clearall of Class StrEventi")
        End Try
    End Sub


    ''' <summary>
    ''' Clears one action position without removing it, so later positions keep their indices and
    ''' the three collections stay aligned.
    ''' </summary>
    Sub AzzeraAzione(ByVal azionenum As Long)

        Try
            azione.Item(azionenum) = 0
            Timer.Item(azionenum) = 0
            n_volte.Item(azionenum) = 0
        Catch
            ControllaErrori("Sub AzzeraAzione of Class StrEventi")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the instance from scratch by emptying the collections and adding numAzioni zeros to
    ''' each, e.g. 6 gives positions 0 to 5 as the other methods expect; 0 leaves them empty.
    ''' </summary>
    Sub inizializza(ByVal numAzioni As Long)
        Try
            Dim j As Long
            ' Writing the backing field directly skips the property's clearing loop over
            ' collections that are emptied next anyway.
            loc_evento = 0
            Descrizione = ""

            azione.Clearall()
            Timer.Clearall()
            n_volte.Clearall()


            For j = 0 To numAzioni - 1
                azione.Add(0, j)
                Timer.Add(0, j)
                n_volte.Add(0, j)
            Next j

        Catch
            ControllaErrori("Sub inizializza of Class StrEventi")
        End Try
    End Sub


    ''' <summary>
    ''' Saves (scrivi True) or loads the event table; strutt is a 1-based collection of StrEventi,
    ''' so table ID n maps to strutt(n + 1). Returns True when no exception occurs, and False after
    ''' ControllaErrori has reported one.
    ''' </summary>
    Function SalvaLeggiDBEventiStrutt(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
        Try
            Dim tabella As DataTable
            Dim cont, col As Long

            Dim bigst, littlest As String
            ' Each collection is saved as two string columns (_H and _L), so the table needs nine
            ' columns before any row is added.
            If scrivi = True Then
                ' Each collection is stored as two string columns (_H and _L) produced by
                ' ConvertiCollectionRENRILIO; loading uses the same call with False to rebuild the
                ' collection.
                tabella = ModulePrinc.ClsConf.RicreaTabella(nometabella, ds)
                Call ModulePrinc.ClsConf.AggiungiCampo("ID", GetType(Int32), tabella)
                Call ModulePrinc.ClsConf.AggiungiCampo("evento", GetType(Int32), tabella)

                Call ModulePrinc.ClsConf.AggiungiCampo("azione_H", GetType(String), tabella)
                Call ModulePrinc.ClsConf.AggiungiCampo("azione_L", GetType(String), tabella)


                Call ModulePrinc.ClsConf.AggiungiCampo("Timer_H", GetType(String), tabella)
                Call ModulePrinc.ClsConf.AggiungiCampo("Timer_L", GetType(String), tabella)


                Call ModulePrinc.ClsConf.AggiungiCampo("n_volte_H", GetType(String), tabella)
                Call ModulePrinc.ClsConf.AggiungiCampo("n_volte_L", GetType(String), tabella)

                Call ModulePrinc.ClsConf.AggiungiCampo("descrizione", GetType(String), tabella)

            Else
                ' If the table is not in the DataSet, the first access to its rows throws, and the
                ' function returns False.
                tabella = ds.Tables(nometabella)
            End If

            Dim Riga As DataRow
            Dim nmax As Long
            If scrivi = False Then
                nmax = tabella.Rows.Count - 1
            Else
                ' Writing always emits 180 rows with IDs 0 to 179, so strutt must hold at least
                ' 180 items; reading instead walks however many rows the table has.
                nmax = 179
            End If

            For cont = 0 To nmax
                If scrivi = True Then
                    Riga = tabella.NewRow
                    Riga("ID") = cont
                    ' cont + 1 because strutt is 1-based while IDs start at 0.
                    Riga("evento") = strutt(cont + 1).evento
                    Riga("descrizione") = strutt(cont + 1).Descrizione

                    Call ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(bigst, littlest, _
                                          strutt(cont + 1).azione, True)

                    Riga("azione_H") = bigst
                    Riga("azione_L") = littlest

                    Call ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(bigst, littlest, _
                                          strutt(cont + 1).Timer, True)

                    Riga("Timer_H") = bigst
                    Riga("Timer_L") = littlest

                    Call ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(bigst, littlest, _
                                          strutt(cont + 1).n_volte, True)

                    Riga("n_volte_H") = bigst
                    Riga("n_volte_L") = littlest

                    tabella.Rows.Add(Riga)
                Else
                    ' The ID column, not the row position, selects the slot, so rows load
                    ' correctly in any order. Rows whose ID is above strutt.Count - 1 are skipped,
                    ' and slots with no row keep their current values.
                    col = tabella.Rows(cont)("ID")
                    If col <= (strutt.Count - 1) Then


                        strutt(col + 1).evento = _
                            ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "evento")

                        strutt(col + 1).Descrizione = _
                            ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "descrizione")


                        Call ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "azione_H"), _
                                                   ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "azione_L"), _
                                                   strutt(col + 1).azione, False)

                        Call ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "Timer_H"), _
                                                   ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "Timer_L"), _
                                                   strutt(col + 1).Timer, False)

                        Call ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "n_volte_H"), _
                                                   ModulePrinc.ClsConf.LeggiCampoRecordset(tabella.Rows(cont), "n_volte_L"), _
                                                   strutt(col + 1).n_volte, False)


                    End If

                End If
            Next cont

            SalvaLeggiDBEventiStrutt = True
        Catch
            ControllaErrori("Function SalvaLeggiDBEventiStrutt of Class StrEventi")
            SalvaLeggiDBEventiStrutt = False
        End Try
    End Function

    ''' <summary>
    ''' Copies the 180 events between strutt and the memory image in LocalMapSrec. Layout: one byte
    ''' per event at "assoc_evento", six bytes per event at "associazioni", and two 540-byte packed
    ''' tables "enable_timer_action" and "cicli_action". scrivi chooses the direction and is passed
    ''' on to every MapSrec call.
    ''' </summary>
    Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Collection, ByRef scrivi As Boolean)

        Dim cont, j, indy_timer As Long
        Dim tempbits As New UnsignedChar

        Dim stringa_azioni As String
        Dim stringa_timer As String
        Dim stringa_n_volte As String
        Dim LenTime, LenVolte, LenErr As Long


        Try
            ' cercaindy returns -1 when the name is not in the map, and the whole event-code block
            ' is then skipped.
            indy_timer = LocalMapSrec.cercaindy("assoc_evento")

            If indy_timer <> -1 Then
                For cont = 0 To 179
                    ' The value is loaded, passed through and copied back, so one loop serves both
                    ' directions: strutt ends up holding whatever the call leaves in tempbits.
                    tempbits.Value = strutt(cont + 1).evento
                    Call LocalMapSrec.ScriviLeggiByteAddr(indy_timer, tempbits, scrivi)
                    strutt(cont + 1).evento = tempbits.Value
                    ' Event codes sit at consecutive addresses, so event n is at base + n.
                    indy_timer = indy_timer + 1
                Next
            End If

            If scrivi = True Then
                indy_timer = LocalMapSrec.cercaindy("associazioni")
                If indy_timer <> -1 Then
                    For cont = 0 To 179
                        stringa_azioni = ""
                        For j = 0 To 5
                            ' Each action code becomes one character, six per event, so the block
                            ' spans 6 × 180 = 1080 bytes and the address steps by 6.
                            stringa_azioni = stringa_azioni & _
                            Chr(strutt(cont + 1).azione.Item(j))
                        Next
                        Call LocalMapSrec.ScriviLeggiStringaAddr(indy_timer, stringa_azioni, 6, scrivi)
                        indy_timer = indy_timer + 6
                    Next
                End If
                '-------------------------------------TIMER-------------------------------------------------
                For j = 0 To 541
                    stringa_timer = stringa_timer & Chr(0)
                Next

                ' LenErr is the running bit offset into the packed string and restarts at 0 for
                ' each table.
                LenErr = 0

                For cont = 0 To 179

                    For j = 0 To 5

                        ' Action j of event n lands at bit offset (n × 6 + j) × 4, e.g. event 2,
                        ' action 1 starts at bit 52.
                        LenTime = strutt(cont + 1).Timer.Item(j)
                        Call Binary.ScriviBitStringa(stringa_timer, LenErr, 4, LenTime)
                        LenErr = LenErr + 4

                    Next j
                Next

                Call LocalMapSrec.ScriviLeggiStringa("enable_timer_action", _
                    stringa_timer, 540, scrivi)
                '-------------------------------------CICLI-------------------------------------------------
                For j = 0 To 541
                    ' The repeat counts use the same zero-filled 540-byte layout as the timers,
                    ' with one 4-bit field per action.
                    stringa_n_volte = stringa_n_volte & Chr(0)
                Next

                LenErr = 0

                For cont = 0 To 179

                    For j = 0 To 5

                        LenVolte = strutt(cont + 1).n_volte.Item(j)
                        Call Binary.ScriviBitStringa(stringa_n_volte, LenErr, 4, LenVolte)
                        LenErr = LenErr + 4

                    Next j
                Next

                Call LocalMapSrec.ScriviLeggiStringa("cicli_action", _
                    stringa_n_volte, 540, scrivi)


                '-------------------------------------------------------------------------------------
            Else : indy_timer = LocalMapSrec.cercaindy("associazioni")
                If indy_timer <> -1 Then
                    For cont = 0 To 179
                        ' stringa_azioni receives the six bytes of event cont, and character j + 1
                        ' holds action j.
                        Call LocalMapSrec.ScriviLeggiStringaAddr(indy_timer, stringa_azioni, 6, scrivi)
                        For j = 0 To 5

                            strutt(cont + 1).azione.Item(j) = Asc(Mid(stringa_azioni, j + 1, 1))

                        Next
                        indy_timer = indy_timer + 6
                    Next
                End If

                LenErr = 0
                ' The string is emptied so the map fills it; then each 4-bit field is read from
                ' the same offset the write branch used.
                stringa_timer = ""

                Call LocalMapSrec.ScriviLeggiStringa("enable_timer_action", _
                        stringa_timer, 540, scrivi)

                For cont = 0 To 179
                    For j = 0 To 5

                        strutt(cont + 1).Timer.Item(j) = _
                            Binary.LeggiBitStringa(stringa_timer, LenErr, 4)
                        LenErr = LenErr + 4

                    Next j
                Next

                '-------------------------------------CICLI-------------------------------------------------

                LenErr = 0
                ' Same reset-then-unpack sequence as the timer table, for the repeat counts.
                stringa_n_volte = ""

                Call LocalMapSrec.ScriviLeggiStringa("cicli_action", _
                        stringa_n_volte, 540, scrivi)

                For cont = 0 To 179
                    For j = 0 To 5

                        strutt(cont + 1).n_volte.Item(j) = _
                            Binary.LeggiBitStringa(stringa_n_volte, LenErr, 4)
                        LenErr = LenErr + 4

                    Next j
                Next

            End If

        Catch

            ' An exception stops the transfer part-way, and events already processed keep their
            ' new values.
            ControllaErrori("Sub WriteReadSrecord of Class StrEventi")
        End Try
    End Sub

    ''' <summary>
    ''' Checks all 180 events against the radio configuration in strutt and adds one message to
    ''' Lista for each problem. Returns False if any event or action refers to an unprogrammed
    ''' decoder, encoder, subtone or display, or to an action that is not enabled. An event with no
    ''' actions is reported but does not change the result.
    ''' </summary>
    Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim c1 As Long
        Dim c3 As Long
        Dim NumVisu As Integer
        Dim c5, StatoProgrammato As Boolean

        ControllaValidita = True

        Try
            For c1 = 0 To 179
                ' Slots whose event code is 0 are unused and skip every check, including the
                ' missing-action warning.
                If strutt.Eventi(c1 + 1).evento <> 0 Then

                    Select Case strutt.Eventi(c1 + 1).evento
                        Case StrEventi.AzioniAssRange.StartAssDecAnalogMin To StrEventi.AzioniAssRange.StartAssDecAnalogMax
                            ' The decoder index is the offset into the range, e.g. event 38 checks
                            ' analog decoder 15.
                            If strutt.dec_analogici(1).DecAnalogProgrammato(strutt.Eventi(c1 + 1).evento - StrEventi.AzioniAssRange.StartAssDecAnalogMin, strutt) = False Then
                                ControllaValidita = False
                                Lista.AddError(ModulePrinc.ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                                LeggiStr(11, "PagErrori") & " " & (c1 + 1) & " " & _
                                LeggiStr(10, "PagErrori"), 3, 1, CStr(strutt.Eventi(c1 + 1).evento - StrEventi.AzioniAssRange.StartAssDecAnalogMin), 0, 0)
                            End If
                        Case StrEventi.AzioniAssRange.StartAssDecEtsiMin To StrEventi.AzioniAssRange.StartAssDecEtsiMax

                            If strutt.dec_etsi(1).DecEtsiProgrammato(strutt.Eventi(c1 + 1).evento - StrEventi.AzioniAssRange.StartAssDecEtsiMin, strutt) = False Then
                                ControllaValidita = False
                                Lista.AddError(ModulePrinc.ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                                LeggiStr(11, "PagErrori") & " " & (c1 + 1) & " " & _
                                LeggiStr(10, "PagErrori"), 4, 1, CStr(strutt.Eventi(c1 + 1).evento - StrEventi.AzioniAssRange.StartAssDecEtsiMin), 0, 1)


                            End If
                        Case StrEventi.AzioniAssRange.StartAssDecSubaudioMin To StrEventi.AzioniAssRange.StartAssDecSubaudioMax
                            ' Events 72 and 73 map to decoder subtones 0 and 1.
                            StatoProgrammato = strutt.SubtoniDecoder.SubtonoProgrammato((strutt.Eventi(c1 + 1).evento - StrEventi.AzioniAssRange.StartAssDecSubaudioMin))
                            If StatoProgrammato = False Then
                                ControllaValidita = False
                                Lista.AddError(ModulePrinc.ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                                LeggiStr(11, "PagErrori") & " " & (c1 + 1) & " " & _
                                LeggiStr(10, "PagErrori"), 23, 1, CStr(strutt.Eventi(c1 + 1).evento - StrEventi.AzioniAssRange.StartAssDecSubaudioMin), 1, 0)
                            End If
                    End Select

                    ' c5 records whether this event has at least one nonzero action.
                    c5 = False
                    For c3 = 0 To 5
                        If strutt.Eventi(c1 + 1).azione.Item(c3) <> 0 Then

                            If ControllaSeAzioneEsistente(strutt.Eventi(c1 + 1).azione.Item(c3)) = False Then
                                ControllaValidita = False
                                ' Events in slots 0 to 63 are reported with category 7 and the
                                ' rest with 9, always passing the zero-based slot c1.
                                If c1 < 64 Then
                                    Lista.AddError(LeggiStr(45, "PagErrori") & " : " & _
                                    ListActions.Name(strutt.Eventi(c1 + 1).azione.Item(c3)) & " " & _
                                    LeggiStr(47, "PagErrori") & " : " & _
                                    ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                                    LeggiStr(46, "PagErrori"), _
                                    7, 1, c1, 0, 0)
                                Else
                                    Lista.AddError(LeggiStr(45, "PagErrori") & " : " & _
                                   ListActions.Name(strutt.Eventi(c1 + 1).azione.Item(c3)) & " " & _
                                   LeggiStr(47, "PagErrori") & " : " & _
                                   ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                                   LeggiStr(46, "PagErrori"), _
                                   9, 1, c1, 0, 0)
                                End If

                            End If

                            Select Case strutt.Eventi(c1 + 1).azione.Item(c3)
                                Case StrEventi.AzioniAssRange.StartAssEncSubaudioMin To StrEventi.AzioniAssRange.StartAssEncSubaudioMax

                                    ' An encoder-subtone action fails only when neither the
                                    ' encoder nor the decoder has a subtone at that index, e.g.
                                    ' action 82 checks index 1 in both.
                                    If strutt.SubtoniEncoder.SubtonoProgrammato(strutt.Eventi(c1 + 1).azione.item(c3) - StrEventi.AzioniAssRange.StartAssEncSubaudioMin) = False And strutt.SubtoniDecoder.SubtonoProgrammato(strutt.Eventi(c1 + 1).azione.item(c3) - StrEventi.AzioniAssRange.StartAssEncSubaudioMin) = False Then
                                        ControllaValidita = False
                                        Lista.AddError(ListActions.Name(strutt.Eventi(c1 + 1).azione.item(c3)) & " " & _
                                        LeggiStr(11, "PagErrori") & " " & (c1 + 1) & " " & _
                                        LeggiStr(10, "PagErrori"), 23, 1, CStr(strutt.Eventi(c1 + 1).azione.Item(c3) - StrEventi.AzioniAssRange.StartAssEncSubaudioMin), 0, 0)
                                    End If

                                Case StrEventi.AzioniAssRange.StartVisuMin To StrEventi.AzioniAssRange.StartVisuMax
                                    ' Action 44 gives display 0; the message shows NumVisu + 1 so
                                    ' the numbering starts at 1.
                                    NumVisu = CInt(strutt.Eventi(c1 + 1).azione.Item(c3) - StrEventi.AzioniAssRange.StartVisuMin)
                                    If strutt.visualizzazioni.VisuProgrammato(NumVisu) = False Then
                                        ControllaValidita = False
                                        Lista.AddError(LeggiStr(15, "PagErrori") & " : " & _
                                        CStr(NumVisu + 1) & " " & _
                                        LeggiStr(11, "PagErrori") & " " & CStr(c1 + 1) & " " & _
                                        LeggiStr(16, "PagErrori"), 27, 1, CStr(NumVisu), 0, 0)
                                    End If

                                Case StrEventi.AzioniAssRange.StartAzioneEncAnalogMin To StrEventi.AzioniAssRange.StartAzioneEncAnalogMax
                                    If strutt.enc_analogici(1).EncAnalogProgrammato(strutt.Eventi(c1 + 1).azione.Item(c3) - StrEventi.AzioniAssRange.StartAzioneEncAnalogMin, strutt) = False Then
                                        ControllaValidita = False
                                        Lista.AddError(ListActions.Name(strutt.Eventi(c1 + 1).azione.Item(c3)) & " " & _
                                        LeggiStr(11, "PagErrori") & " " & (c1 + 1) & " " & _
                                        LeggiStr(10, "PagErrori"), 5, 1, CStr(strutt.Eventi(c1 + 1).azione.Item(c3) - StrEventi.AzioniAssRange.StartAzioneEncAnalogMin), 0, 0)
                                    End If

                                Case StrEventi.AzioniAssRange.StartAzioneEncEtsiMin To StrEventi.AzioniAssRange.StartAzioneEncEtsiMax
                                    If strutt.enc_etsi(1).EncEtsiProgrammato(strutt.Eventi(c1 + 1).azione.Item(c3) - StrEventi.AzioniAssRange.StartAzioneEncEtsiMin, strutt) = False Then
                                        ControllaValidita = False
                                        Lista.AddError(ListActions.Name(strutt.Eventi(c1 + 1).azione.Item(c3)) & " " & _
                                        LeggiStr(11, "PagErrori") & " " & (c1 + 1) & " " & _
                                        LeggiStr(10, "PagErrori"), 6, 1, CStr(strutt.Eventi(c1 + 1).azione.Item(c3) - StrEventi.AzioniAssRange.StartAzioneEncEtsiMin), 0, 1)
                                    End If

                            End Select


                            c5 = True
                        End If
                    Next c3

                    ' This warning leaves ControllaValidita unchanged.
                    If c5 = False Then
                        If c1 < 64 Then
                            Lista.AddError(ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                            LeggiStr(35, "PagErrori"), _
                            7, 2, CStr(c1), 0, 0)
                        ElseIf c1 > 63 And c1 < 180 Then
                            Lista.AddError(ListEvents.Name(strutt.Eventi(c1 + 1).evento) & " " & _
                            LeggiStr(35, "PagErrori"), _
                            9, 2, CStr(c1), 0, 0)

                        End If
                    End If


                End If

            Next

        Catch

            ControllaErrori("Function ControllaValidita of Class StrEventi")
            ' Any exception makes the check fail, whatever was found before it.
            ControllaValidita = False
        End Try

    End Function

    Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub

    Sub CompatibilitaLettura()

    End Sub


    ''' <summary>
    ''' evento is copied before Descrizione because setting 0 through the property clears the
    ''' destination's description, which the next line then restores. The loop length comes from
    ''' Destinazione.azione.Count, so the source must have at least that many entries.
    ''' </summary>
    Sub Clona(ByVal Destinazione As StrEventi)

        Dim cont As Long

        Try

            Destinazione.evento = evento
            Destinazione.Descrizione = Descrizione
            For cont = 0 To Destinazione.azione.Count - 1
                Destinazione.azione(cont) = azione(cont)
                Destinazione.n_volte(cont) = n_volte(cont)
                Destinazione.Timer(cont) = Timer(cont)
            Next cont
        Catch
            ControllaErrori("Sub Clona of Class StrEventi")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the factory association for the 1-based slot AssNum; any other slot number changes
    ''' nothing. Every listed evento is nonzero, so the setter keeps the actions, and inizializza
    ''' must already have created positions 0 and 1.
    ''' </summary>
    Sub InizializzaAssociazioniDefault(ByVal AssNum As Long)

        Select Case AssNum
            Case 1
                evento = 2
                azione.Item(0) = 93
            Case 2
                evento = 3
                azione.Item(0) = 96
            Case 65
                evento = 113
                azione.Item(0) = 200
            Case 66
                evento = 114
                azione.Item(0) = 201
            Case 67
                evento = 115
                azione.Item(0) = 97
            Case 68
                evento = 101
                azione.Item(0) = 109
            Case 69
                evento = 102
                azione.Item(0) = 110
            Case 70
                evento = 103
                azione.Item(0) = 111
            Case 71
                evento = 104
                azione.Item(0) = 112
            Case 72
                evento = 105
                azione.Item(0) = 113
            Case 73
                evento = 106
                azione.Item(0) = 114
            Case 74
                evento = 107
                azione.Item(0) = 115
            Case 75
                evento = 108
                azione.Item(0) = 116
            Case 76
                evento = 109
                azione.Item(0) = 117
            Case 77
                evento = 100
                azione.Item(0) = 108
            Case 78
                evento = 118
                azione.Item(0) = 98
            Case 79
                evento = 124
                azione.Item(0) = 215
            Case 80
                evento = 117
                azione.Item(0) = 104
            Case 81
                evento = 119
                azione.Item(0) = 192
            Case 82
                evento = 177
                azione.Item(0) = 200
                azione.Item(1) = 200
            Case 83
                evento = 178
                azione.Item(0) = 201
                azione.Item(1) = 201
        End Select

    End Sub

    ''' <summary>
    ''' The parameter azione hides the field of the same name and holds an action code. The result
    ''' is True when that code is enabled in EnableEvAz or EnableTast. After an exception the result
    ''' keeps its default False.
    ''' </summary>
    Private Function ControllaSeAzioneEsistente(ByVal azione As Long) As Boolean

        Try
            If ((ModulePrinc.ListActions.EnableEvAz.Item(azione) <> False) Or (ModulePrinc.ListActions.EnableTast.Item(azione) <> False)) Then
                ControllaSeAzioneEsistente = True
            Else
                ControllaSeAzioneEsistente = False
            End If

        Catch
            ControllaErrori("Function ControllaSeAzioneEsistente of Class StrEventi")
        End Try

    End Function


End Class
