' Keeps three per-band frequency lists (vhf_low, vhf_high, uhf) and moves them between memory, a
' DataSet table and the MapSrec passed in. inizializza sizes the three lists to the same length
' and fills them with zeros, except for a few preset entries. A zero entry serves as a free slot.
' SalvaLeggiDBFreqPart saves the lists as table rows or reloads them, matching rows to slots by
' ID. WriteReadSrecord turns matches between enabled channel frequencies and the FreqShift or
' FreqPLL1 lists into a bitmask string, and when reading back it adds flagged channel frequencies
' into free slots of those lists.
Option Strict Off
Option Explicit On

Public Class StrFreqParticolari
    ''' <summary>
    ''' Each list is indexed from 0. In WriteReadSrecord, strutt.parametri.banda values 0, 1 and 2
    ''' select vhf_low, vhf_high and uhf respectively.
    ''' </summary>
    Public vhf_low As CollectionRENRILIO
    Public vhf_high As CollectionRENRILIO
    Public uhf As CollectionRENRILIO

    ''' <summary>
    ''' The three lists are created before Clearall runs, because calling Clearall on an unset field
    ''' would throw. No slots exist until inizializza is called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        vhf_low = New CollectionRENRILIO
        vhf_high = New CollectionRENRILIO
        uhf = New CollectionRENRILIO
        Me.Clearall()
    End Sub

    Public Sub Clearall()
        vhf_low.Clearall()
        vhf_high.Clearall()
        uhf.Clearall()
    End Sub

    ''' <summary>
    ''' Refills all three lists with NumMaxFreq zero entries each, so they share the length that the
    ''' index loops elsewhere rely on. With NumMaxFreq = 4, each list holds four slots, and then
    ''' vhf_low slots 0 and 1 and uhf slot 0 get preset values. Any exception goes to
    ''' ControllaErrori instead of the caller.
    ''' </summary>
    Public Sub inizializza(ByVal NumMaxFreq As Long)
        Dim i As Long
        Try

            Me.Clearall()
            For i = 0 To NumMaxFreq - 1
                vhf_low.Add(0, i)
                vhf_high.Add(0, i)
                uhf.Add(0, i)
            Next i
            ' Presets are written after the zero fill, so they overwrite slots that already exist.
            ' vhf_high gets no preset and stays all zero.
            vhf_low.Item(0) = 73712500
            'ULTIMA FREQ VHF LOW
            vhf_low.Item(1) = 73862500

            uhf.Item(0) = 445450000
        Catch
            Call ControllaErrori("Sub inizializza of Class StrFreqParticolari")
        End Try
    End Sub

    ''' <summary>
    ''' With scrivi True, rebuilds table nometabella in ds from strutt and writes one row per slot.
    ''' With scrivi False, copies the table's rows back into strutt. strutt is used rather than Me,
    ''' so one instance can save or load another. Returns True unless an exception is caught, in
    ''' which case it returns False after ControllaErrori.
    ''' </summary>
    Public Function SalvaLeggiDBFreqPart(ByRef nometabella As String, ByRef ds As System.Data.DataSet, ByVal strutt As StrFreqParticolari, ByVal scrivi As Boolean) As Boolean
        Dim i As Long
        Dim indice As Long
        Dim riga As System.Data.DataRow
        Dim tabella As System.Data.DataTable
        Dim TotRighe As Long

        SalvaLeggiDBFreqPart = True
        Try

            If scrivi Then
                ' All three frequency columns are typed Integer, so every stored frequency has to
                ' fit in that range for the row assignments below to succeed.
                tabella = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Integer), tabella)
                ClsConf.AggiungiCampo("FreqVHFLOW", GetType(Integer), tabella)
                ClsConf.AggiungiCampo("FreqVHFHIGH", GetType(Integer), tabella)
                ClsConf.AggiungiCampo("FreqUHF", GetType(Integer), tabella)
            Else
                tabella = ds.Tables(nometabella)
            End If

            ' Reading walks the table's rows. Writing walks vhf_low's slots and takes vhf_high and
            ' uhf at the same index, so those two lists must be at least as long. An empty table
            ' or list gives an upper bound of -1, so the loop runs no iterations.
            If Not scrivi Then
                TotRighe = tabella.Rows.Count - 1
            Else
                TotRighe = strutt.vhf_low.Count - 1
            End If

            For i = 0 To TotRighe
                If scrivi Then
                    riga = tabella.NewRow
                    riga.Item("ID") = i
                    riga.Item("FreqVHFLOW") = strutt.vhf_low.Item(i)
                    riga.Item("FreqVHFHIGH") = strutt.vhf_high.Item(i)
                    riga.Item("FreqUHF") = strutt.uhf.Item(i)
                    tabella.Rows.Add(riga)
                Else
                    ' The row's own ID, not its position, picks the slot, so row order in the
                    ' table does not matter. Option Strict Off lets the Object value convert to
                    ' Long implicitly.
                    indice = tabella.Rows(i).Item("ID")
                    ' IDs at or beyond the current list length are skipped, so a table saved with
                    ' more slots loads only its first vhf_low.Count entries. Slots with no
                    ' matching row keep their current value. With 4 slots, for example, a row with
                    ' ID 6 is ignored.
                    If indice < strutt.vhf_low.Count() Then
                        strutt.vhf_low.Item(indice) = ClsConf.LeggiCampoRecordset(tabella.Rows(i), "FreqVHFLOW")
                        strutt.vhf_high.Item(indice) = ClsConf.LeggiCampoRecordset(tabella.Rows(i), "FreqVHFHIGH")
                        strutt.uhf.Item(indice) = ClsConf.LeggiCampoRecordset(tabella.Rows(i), "FreqUHF")
                    End If
                End If
            Next i
        Catch
            Call ControllaErrori("Function SalvaLeggiDBFreqPart of Class StrFreqParticolari")
            SalvaLeggiDBFreqPart = False
        End Try
    End Function



    ''' <summary>
    ''' For variabile "freq_particolare" or "cambio_pll1", writes or reads one bit per channel in
    ''' the MapSrec entry of that name. Bit i (channel Canali item i + 1) tells whether the
    ''' channel's receive frequency belongs to the band list of strutt.FreqShift or strutt.FreqPLL1
    ''' respectively. Me's lists only bound the loops, so strutt's lists must be at least as long.
    ''' Errors go to ControllaErrori.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Parametri_Radio_Cassetto, ByRef variabile As String, ByRef scrivi As Boolean)
        Dim trovato As Boolean
        Dim val_per_confronto As Long
        Dim i As Long
        Dim j As Long
        Dim pos As Long
        Dim stringa As String

        Try

            If scrivi Then
                'CREO LE STRINGHE DEI CANALI ATTIVI
                stringa = ""
                ' The buffer starts as null characters with every bit clear, sized by
                ' ArrotondaNumBytes(1, 128). Bits stay clear for disabled channels, for unmatched
                ' channels and for any other value of variabile.
                For i = 1 To ArrotondaNumBytes(1, 128)
                    stringa = stringa & vbNullChar
                Next i
                ' Canali is indexed from 1 while bit positions start at 0, hence Item(i + 1)
                ' paired with bit i.
                For i = 0 To strutt.Canali.Count - 1
                    If strutt.Canali.Item(i + 1).canale_abilitato.Value = 1 Then
                        Select Case variabile
                            Case "freq_particolare"
                                Select Case strutt.parametri.banda
                                    Case 0
                                        For j = 0 To vhf_low.Count - 1
                                            ' A bit is set when freq_rx equals any slot of the
                                            ' list. For example, an enabled channel whose freq_rx
                                            ' equals FreqShift.vhf_low slot 2 gets bit i set to 1.
                                            ' An enabled channel with freq_rx 0 also matches any
                                            ' zero slot.
                                            If (strutt.Canali.Item(i + 1).freq_rx.Value = strutt.FreqShift.vhf_low.Item(j)) Then
                                                Call ScriviBitStringa(stringa, i, 1, 1)
                                                Exit For
                                            End If
                                        Next j
                                    Case 1
                                        For j = 0 To vhf_high.Count - 1
                                            If (strutt.Canali.Item(i + 1).freq_rx.Value = strutt.FreqShift.vhf_high.Item(j)) Then
                                                Call ScriviBitStringa(stringa, i, 1, 1)
                                            End If
                                        Next j
                                    Case 2
                                        For j = 0 To uhf.Count - 1
                                            If strutt.Canali.Item(i + 1).freq_rx.Value = strutt.FreqShift.uhf.Item(j) Then
                                                Call ScriviBitStringa(stringa, i, 1, 1)
                                            End If
                                        Next j
                                End Select
                            ' Same matching as for freq_particolare, but against strutt.FreqPLL1
                            ' instead of strutt.FreqShift.
                            Case "cambio_pll1"
                                Select Case strutt.parametri.banda
                                    Case 0
                                        For j = 0 To vhf_low.Count - 1
                                            If strutt.Canali.Item(i + 1).freq_rx.Value = strutt.FreqPLL1.vhf_low.Item(j) Then
                                                Call ScriviBitStringa(stringa, i, 1, 1)
                                            End If
                                        Next j
                                    Case 1
                                        For j = 0 To vhf_high.Count - 1
                                            If strutt.Canali.Item(i + 1).freq_rx.Value = strutt.FreqPLL1.vhf_high.Item(j) Then
                                                Call ScriviBitStringa(stringa, i, 1, 1)
                                            End If
                                        Next j
                                    Case 2
                                        For j = 0 To uhf.Count - 1
                                            If strutt.Canali.Item(i + 1).freq_rx.Value = strutt.FreqPLL1.uhf.Item(j) Then
                                                Call ScriviBitStringa(stringa, i, 1, 1)
                                            End If
                                        Next j
                                End Select
                        End Select
                    End If

                Next i
                ' Written once after every channel is scanned, using the same length that sized
                ' the buffer.
                LocalMapSrec.ScriviLeggiStringa(variabile, stringa, ArrotondaNumBytes(1, 128), scrivi)
            Else

                ' stringa is unset at this point, and the bit tests below read whatever this call
                ' leaves in it. The resulting additions go into strutt's lists, which are not
                ' cleared first, so presets and earlier entries stay.
                LocalMapSrec.ScriviLeggiStringa(variabile, stringa, ArrotondaNumBytes(1, 128), scrivi)
                ' pos holds a pending frequency, with 0 meaning none. It returns to 0 only when a
                ' free slot is found. If a list has no zero slot left, the first flagged channel
                ' leaves pos set and every later flagged channel is skipped.
                pos = 0
                For i = 0 To strutt.Canali.Count - 1
                    If strutt.Canali.Item(i + 1).canale_abilitato.Value = 1 Then
                        Select Case variabile
                            Case "freq_particolare"
                                Select Case strutt.parametri.banda
                                    Case 0
                                        ' For a flagged, enabled channel, the code takes its
                                        ' freq_rx, finds the first zero slot, and stores the
                                        ' frequency there unless the list already holds it.
                                        ' Example: with vhf_low = [A, B, 0, 0], a flagged channel
                                        ' at C fills slot 2. A second flagged channel also at C
                                        ' then finds C at slot 2 and leaves slot 3 at 0.
                                        If LeggiBitStringa(stringa, i, 1) = 1 And pos = 0 Then
                                            pos = strutt.Canali.Item(i + 1).freq_rx.Value
                                            For j = 0 To vhf_low.Count - 1
                                                trovato = False
                                                If strutt.FreqShift.vhf_low.Item(j) = 0 Then
                                                    For val_per_confronto = 0 To strutt.FreqShift.vhf_low.Count() - 1
                                                        If strutt.FreqShift.vhf_low.Item(val_per_confronto) = pos Then
                                                            trovato = True
                                                            Exit For
                                                        End If
                                                    Next val_per_confronto
                                                    ' The duplicate check scans the whole list, so a
                                                    ' frequency already present keeps its slot and the
                                                    ' free slot stays free. A freq_rx of 0 always
                                                    ' matches the free slot itself and is never stored.
                                                    If Not trovato Then
                                                        strutt.FreqShift.vhf_low.Item(j) = pos
                                                    End If
                                                    pos = 0
                                                    Exit For
                                                End If
                                            Next j

                                        End If
                                    ' Same free-slot insertion and duplicate check, applied to
                                    ' FreqShift.vhf_high.
                                    Case 1
                                        If LeggiBitStringa(stringa, i, 1) = 1 And pos = 0 Then
                                            pos = strutt.Canali.Item(i + 1).freq_rx.Value
                                            For j = 0 To vhf_high.Count - 1
                                                trovato = False
                                                If strutt.FreqShift.vhf_high.Item(j) = 0 Then
                                                    For val_per_confronto = 0 To strutt.FreqShift.vhf_high.Count() - 1
                                                        If strutt.FreqShift.vhf_high.Item(val_per_confronto) = pos Then
                                                            trovato = True
                                                            Exit For
                                                        End If
                                                    Next val_per_confronto
                                                    If Not trovato Then
                                                        strutt.FreqShift.vhf_high.Item(j) = pos
                                                    End If
                                                    pos = 0
                                                    Exit For
                                                End If
                                            Next j

                                        End If
                                    ' Same free-slot insertion and duplicate check, applied to
                                    ' FreqShift.uhf.
                                    Case 2

                                        If LeggiBitStringa(stringa, i, 1) = 1 And pos = 0 Then
                                            pos = strutt.Canali.Item(i + 1).freq_rx.Value
                                            For j = 0 To uhf.Count - 1
                                                trovato = False
                                                If strutt.FreqShift.uhf.Item(j) = 0 Then
                                                    For val_per_confronto = 0 To strutt.FreqShift.uhf.Count() - 1
                                                        If strutt.FreqShift.uhf.Item(val_per_confronto) = pos Then
                                                            trovato = True
                                                            Exit For
                                                        End If
                                                    Next val_per_confronto
                                                    If Not trovato Then
                                                        strutt.FreqShift.uhf.Item(j) = pos
                                                    End If
                                                    pos = 0
                                                    Exit For
                                                End If
                                            Next j

                                        End If
                                End Select
                            ' Same free-slot insertion and duplicate check as for
                            ' freq_particolare, applied to strutt.FreqPLL1's lists.
                            Case "cambio_pll1"
                                Select Case strutt.parametri.banda
                                    Case 0
                                        If LeggiBitStringa(stringa, i, 1) = 1 And pos = 0 Then
                                            pos = strutt.Canali.Item(i + 1).freq_rx.Value
                                            For j = 0 To vhf_low.Count - 1
                                                trovato = False
                                                If strutt.FreqPLL1.vhf_low.Item(j) = 0 Then
                                                    For val_per_confronto = 0 To strutt.FreqPLL1.vhf_low.Count() - 1
                                                        If strutt.FreqPLL1.vhf_low.Item(val_per_confronto) = pos Then
                                                            trovato = True
                                                            Exit For
                                                        End If
                                                    Next val_per_confronto
                                                    If Not trovato Then
                                                        strutt.FreqPLL1.vhf_low.Item(j) = pos
                                                    End If
                                                    pos = 0
                                                    Exit For
                                                End If
                                            Next j

                                        End If
                                    Case 1

                                        If LeggiBitStringa(stringa, i, 1) = 1 And pos = 0 Then

                                            pos = strutt.Canali.Item(i + 1).freq_rx.Value
                                            For j = 0 To vhf_high.Count - 1
                                                trovato = False
                                                If strutt.FreqPLL1.vhf_high.Item(j) = 0 Then
                                                    For val_per_confronto = 0 To strutt.FreqPLL1.vhf_high.Count() - 1
                                                        If strutt.FreqPLL1.vhf_high.Item(val_per_confronto) = pos Then
                                                            trovato = True
                                                            Exit For
                                                        End If
                                                    Next val_per_confronto
                                                    If Not trovato Then
                                                        strutt.FreqPLL1.vhf_high.Item(j) = pos
                                                    End If
                                                    pos = 0
                                                    Exit For
                                                End If
                                            Next j
                                        End If
                                    Case 2

                                        If LeggiBitStringa(stringa, i, 1) = 1 And pos = 0 Then
                                            pos = strutt.Canali.Item(i + 1).freq_rx.Value
                                            For j = 0 To uhf.Count - 1
                                                trovato = False
                                                If strutt.FreqPLL1.uhf.Item(j) = 0 Then
                                                    For val_per_confronto = 0 To strutt.FreqPLL1.uhf.Count() - 1
                                                        If strutt.FreqPLL1.uhf.Item(val_per_confronto) = pos Then
                                                            trovato = True
                                                            Exit For
                                                        End If
                                                    Next val_per_confronto
                                                    If Not trovato Then
                                                        strutt.FreqPLL1.uhf.Item(j) = pos
                                                    End If
                                                    pos = 0
                                                    Exit For
                                                End If
                                            Next j
                                        End If
                                End Select
                        End Select
                    End If

                Next i

            End If
        Catch
            Call ControllaErrori("Sub WriteReadSrecord of Class StrFreqParticolari")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True for any input; neither Lista nor strutt is inspected.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        ControllaValidita = True
    End Function

    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub

    Public Sub CompatibilitaLettura()

    End Sub

End Class
