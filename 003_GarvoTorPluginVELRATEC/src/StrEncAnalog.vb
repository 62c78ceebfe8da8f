''' <summary>
''' Holds one encoder entry (a speaker flag, a send condition, and 24 note and 24 duration values)
''' and moves a set of 18 such entries between the in-memory collections, a DataSet table and the
''' S-record map. Note values are indices into ConstNoteVisu, whose entries are display characters.
''' The same index selects the byte written to the device from ConstNoteScaricate. The constructor
''' fills both tables, and it must run before WriteReadSrecord or ControllaValidita, which look
''' values up in them. Encoder collections passed in are one-based, so encoder i is read as Item(i +
''' 1), while note and duration entries are addressed from 0.
''' </summary>
Public Class StrEncAnalog
    ''' <summary>
    ''' Written to the S-record as one bit per encoder; only the value 1 sets that bit.
    ''' </summary>
    Public enc_sel_altoparlante As New UnsignedChar
    ''' <summary>
    ''' Written as one character per encoder in the condizione_invio_enc_sel block, in encoder
    ''' order.
    ''' </summary>
    Public enc_sel_condiz_di_invio As New UnsignedChar

    'condizione di accensione per t=t0 e successivi
    Public note As New CollectionEMC
    ''' <summary>
    ''' Holds 24 duration values, paired by position with the entries of note.
    ''' </summary>
    Public durata As New CollectionEMC

    Public ConstNoteVisu As New CollectionEMC
    ''' <summary>
    ''' Holds the device byte for each note index, aligned with ConstNoteVisu by position, and is
    ''' used only when building the enc_selettiva block.
    ''' </summary>
    Public ConstNoteScaricate As New CollectionEMC

    ''' <summary>
    ''' Has one Long slot for each substitutable letter I, J, Q, K, L, M, N and W; ControllaValidita
    ''' uses one instance for letter positions and another for per-letter limits.
    ''' </summary>
    Private Structure MaxIDUTPresent
        Dim i, j, q, k, l, m, n, w As Long
    End Structure

    ''' <summary>
    ''' Builds both lookup tables by position, keying each entry by the string of its index, so
    ''' index i of ConstNoteVisu and index i of ConstNoteScaricate describe the same note.
    ''' </summary>
    Sub New()

        ConstNoteVisu.Clearall()

        Dim NoteVisu() As String = New String() {" ", "1", "2", "3", "4", "5", _
                                                "6", "7", "8", "9", "0", "A", _
                                                "B", "C", "D", "E", "F", "G", _
                                                "Y", "U", "V", "S", "I", "J", "Q", _
                                                "K", "L", "M", "N", "W"}

        Dim i As Long
        For i = 0 To UBound(NoteVisu)
            ConstNoteVisu.Add(NoteVisu(i), CStr(i))
        Next

        ConstNoteScaricate.Clearall()
        ' Entries match ConstNoteVisu by position, so the value at position 11 here is the byte
        ' sent for the note shown as A.
        Dim NoteScaricate() As Long = New Long() {255, 1, 2, 3, 4, 5, _
            6, 7, 8, 9, 0, 10, _
            11, 12, 13, 14, 15, 18, _
            16, 17, 21, 24, 255, 255, 255, 255, 255, 255, 255, 255, 255, 255, 19}
        For i = 0 To UBound(NoteScaricate)
            ConstNoteScaricate.Add(NoteScaricate(i), CStr(i))
        Next
    End Sub


    Public Sub Clearall()
        ' Resets to 24 zeroed notes and durations, which is the fixed length that ClonaEncAn and
        ' WriteReadSrecord iterate over.
        inizializza(24)
        'due note e due durate vuote sono già overdefinite: cioè infinite tanto il suono uscirebbe infinite volte uguale;
        'quindi questa condizione non è considerabile uno stato di programmazione ma in un certo senso uno "stato invalido" 
        'cioè irrealizzabile all'utente che non ha a disposizione un opzione per questo stato (estremamente limitante) 
        'quindi anche se un encoder è pieno a meta entrambe le condizioni contano come programmazioni
    End Sub


    ''' <summary>
    ''' Copies the settings and the 24 note and duration entries from one element of Destinazione to
    ''' another; the instance itself is neither read nor changed. The zero-based indices are shifted
    ''' by one for the one-based Collection. An out-of-range index or a shorter note list lands in
    ''' the Catch and is reported through ControllaErrori, possibly after part of the copy is
    ''' already done.
    ''' </summary>
    Public Sub ClonaEncAn(ByVal Destinazione As Collection, ByVal IndiceOriginale As Long, ByVal IndiceDestinazione As Long)
        Try
            Destinazione.Item(IndiceDestinazione + 1).enc_sel_altoparlante.Value = Destinazione.Item(IndiceOriginale + 1).enc_sel_altoparlante.Value
            Destinazione.Item(IndiceDestinazione + 1).enc_sel_condiz_di_invio.Value = Destinazione.Item(IndiceOriginale + 1).enc_sel_condiz_di_invio.Value

            Dim i As Long
            For i = 0 To 23
                Destinazione.Item(IndiceDestinazione + 1).note.Item(i) = Destinazione.Item(IndiceOriginale + 1).note.Item(i)
                Destinazione.Item(IndiceDestinazione + 1).durata.Item(i) = Destinazione.Item(IndiceOriginale + 1).durata.Item(i)
            Next

        Catch
            ControllaErrori("Sub ClonaEncAn of Class StrEncAnalog")
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes both settings and rebuilds note and durata with numnote zero entries each; a numnote
    ''' of 0 or less leaves both collections empty.
    ''' </summary>
    Public Sub inizializza(ByVal numnote As Long)
        Try
            enc_sel_altoparlante.Value = 0
            enc_sel_condiz_di_invio.Value = 0

            note.Clearall()
            durata.Clearall()

            Dim k As Integer
            For k = 0 To numnote - 1
                note.Add(0, k)
                durata.Add(0, k)
            Next
        Catch
            ControllaErrori("Sub inizializza of Class StrEncAnalog")
        End Try
    End Sub
    ''' <summary>
    ''' When scrivi is True, writes the 18 encoders of strutt into a freshly recreated table;
    ''' otherwise reads every row of the existing table back into strutt. Returns False if anything
    ''' throws, including a missing table on read, and True otherwise.
    ''' </summary>
    Public Function SalvaLeggiDBEncAnalog(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
        Try
            Dim tbl As System.Data.DataTable
            If scrivi Then
                ' Recreating the table discards the previous rows, so a write produces exactly 18
                ' rows with IDs 0 to 17.
                tbl = ModulePrinc.ClsConf.RicreaTabella(nometabella, ds)

                ClsConf.AggiungiCampo("ID", GetType(Integer), tbl)
                ClsConf.AggiungiCampo("altoparlante", GetType(Integer), tbl)
                ClsConf.AggiungiCampo("condiz_di_invio", GetType(Integer), tbl)

                ' ConvertiCollectionEMC stores each 24-entry collection split across a high and a
                ' low string column, and the same call with False rebuilds it on read.
                ClsConf.AggiungiCampo("note_H", GetType(String), tbl)
                ClsConf.AggiungiCampo("note_L", GetType(String), tbl)

                ClsConf.AggiungiCampo("durata_H", GetType(String), tbl)
                ClsConf.AggiungiCampo("durata_L", GetType(String), tbl)

            Else
                tbl = ds.Tables(nometabella)
            End If

            Dim MAX As Long
            If Not scrivi Then
                MAX = tbl.Rows.Count - 1
            Else : MAX = 17
            End If

            Dim k As Long, i As Long
            Dim record As System.Data.DataRow

            Dim HH, LL As String

            For i = 0 To MAX
                If scrivi Then
                    record = tbl.NewRow

                    record("ID") = i
                    record("altoparlante") = strutt.Item(i + 1).enc_sel_altoparlante.Value
                    record("condiz_di_invio") = strutt.Item(i + 1).enc_sel_condiz_di_invio.Value

                    ClsConf.ConvertiCollectionEMC(HH, LL, strutt.Item(i + 1).note, True)
                    record("note_H") = HH
                    record("note_L") = LL
                    ClsConf.ConvertiCollectionEMC(HH, LL, strutt.Item(i + 1).durata, True)
                    record("durata_H") = HH
                    record("durata_L") = LL

                    tbl.Rows.Add(record)
                Else
                    ' The row's ID, not its position, picks the encoder, so rows may come in any
                    ' order; with 18 encoders, IDs 0 to 17 are applied and an ID of 18 is skipped.
                    k = tbl.Rows(i).Item("ID")


                    If k <= strutt.Count - 1 Then


                        strutt.Item(k + 1).enc_sel_altoparlante.Value = ModulePrinc.ClsConf.LeggiCampoRecordset(tbl.Rows(i), "altoparlante")
                        strutt.Item(k + 1).enc_sel_condiz_di_invio.Value = ModulePrinc.ClsConf.LeggiCampoRecordset(tbl.Rows(i), "condiz_di_invio")

                        ClsConf.ConvertiCollectionEMC(CStr(ModulePrinc.ClsConf.LeggiCampoRecordset(tbl.Rows(i), "note_H")), CStr(ModulePrinc.ClsConf.LeggiCampoRecordset(tbl.Rows(i), "note_L")), strutt.Item(k + 1).note, False)
                        ClsConf.ConvertiCollectionEMC(CStr(ModulePrinc.ClsConf.LeggiCampoRecordset(tbl.Rows(i), "durata_H")), CStr(ModulePrinc.ClsConf.LeggiCampoRecordset(tbl.Rows(i), "durata_L")), strutt.Item(k + 1).durata, False)


                    End If

                End If

            Next


            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Serialises 18 encoders to the S-record map when scrivi is True, or reads them back
    ''' otherwise, through ScriviLeggiStringa with a fixed block name and length per field. Speaker
    ''' flags use strutt.enc_analogici, while conditions, notes and durations use localstrutt, so
    ''' both must hold at least 18 entries.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef localstrutt As Collection, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        Try

            Dim i As Long
            Dim j As Long
            Dim codifica As New CollectionEMC
            Dim k As New UnsignedChar

            Dim ris As String
            If scrivi = True Then
                ris = ""
                ' Starts from a buffer of zero characters of the rounded length, so any bit not
                ' set below reads as 0.
                For i = 0 To Program.ArrotondaNumBytes(1, 18) - 1
                    ris = ris & Convert.ToChar(0)
                Next
                For i = 0 To 17
                    If strutt.enc_analogici.Item(i + 1).enc_sel_altoparlante.Value = 1 Then 'suona
                        ' Sets bit i for encoder i when its speaker flag is 1.
                        Binary.ScriviBitStringa(ris, i, 1, 1)
                    End If
                Next
                LocalMapSrec.ScriviLeggiStringa("udito_selett", ris, Program.ArrotondaNumBytes(1, 18), scrivi)

                Dim ris1 As String
                ris1 = ""
                For i = 0 To 17
                    ris1 = ris1 & Microsoft.VisualBasic.Chr(localstrutt.Item(i + 1).enc_sel_condiz_di_invio.Value)
                Next
                LocalMapSrec.ScriviLeggiStringa("condizione_invio_enc_sel", ris1, 18, scrivi)

                Dim ris2 As String
                ris2 = ""
                ' Each encoder contributes 24 note characters plus a Chr(255) separator, so 18 ×
                ' 25 = 450 characters, which matches the block length passed below.
                For i = 0 To 17
                    For j = 0 To 23
                        ris2 = ris2 & Microsoft.VisualBasic.Chr(localstrutt.Item(i + 1).note.Item(j))
                    Next
                    ris2 = ris2 & Chr(255)
                Next
                LocalMapSrec.ScriviLeggiStringa("prg_enc_selettiva", ris2, 450, scrivi)

                Dim ris3 As String
                ris3 = ""
                For i = 0 To 17
                    For j = 0 To 23
                        ris3 = ris3 & Microsoft.VisualBasic.Chr(localstrutt.Item(i + 1).durata.Item(j))

                    Next
                    ris3 = ris3 & Chr(255)

                Next
                LocalMapSrec.ScriviLeggiStringa("durata_enc_sel", ris3, 450, scrivi)


                Dim ris4 As String
                ris4 = ""
                For i = 0 To 17
                    ' Works on a copy so that the letter substitution does not alter the stored
                    ' notes.
                    localstrutt.Item(i + 1).note.Clona(codifica)

                    ' Applies SostituisciLettera for each of the eight letters, using the matching
                    ' strutt.parametri field, before the byte lookup below.
                    SostituisciLettera(codifica, ConstNoteVisu, "I", strutt.parametri.i)
                    SostituisciLettera(codifica, ConstNoteVisu, "J", strutt.parametri.j)
                    SostituisciLettera(codifica, ConstNoteVisu, "Q", strutt.parametri.q)
                    SostituisciLettera(codifica, ConstNoteVisu, "K", strutt.parametri.k)
                    SostituisciLettera(codifica, ConstNoteVisu, "L", strutt.parametri.l)
                    SostituisciLettera(codifica, ConstNoteVisu, "M", strutt.parametri.m)
                    SostituisciLettera(codifica, ConstNoteVisu, "N", strutt.parametri.n)
                    SostituisciLettera(codifica, ConstNoteVisu, "W", strutt.parametri.w)

                    For j = 0 To 23
                        ' Translates each note index to its device byte through ConstNoteScaricate
                        ' instead of writing the index itself.
                        ris4 = ris4 & Microsoft.VisualBasic.Chr(ConstNoteScaricate.item(codifica.item(j)))
                    Next
                    ris4 = ris4 & Chr(255)
                Next
                LocalMapSrec.ScriviLeggiStringa("enc_selettiva", ris4, 450, scrivi)

            Else
                ' The read branch restores speaker bits, conditions, notes and durations; the
                ' enc_selettiva block is produced on write only.
                ris = ""
                LocalMapSrec.ScriviLeggiStringa("udito_selett", ris, Program.ArrotondaNumBytes(1, 18), scrivi)
                For i = 0 To 17
                    ' Only a set bit changes the flag; a clear bit leaves the existing value as it
                    ' was.
                    If Binary.LeggiBitStringa(ris, i, 1) = 1 Then 'suona
                        strutt.enc_analogici.Item(i + 1).enc_sel_altoparlante.Value = 1
                    End If
                Next

                Dim ris1 As String
                ris1 = ""
                LocalMapSrec.ScriviLeggiStringa("condizione_invio_enc_sel", ris1, 18, scrivi)
                For i = 0 To 17
                    localstrutt.Item(i + 1).enc_sel_condiz_di_invio.Value = Asc(Mid(ris1, i + 1, 1))
                Next


                Dim ris2 As String
                ris2 = ""
                For i = 0 To 17
                    LocalMapSrec.ScriviLeggiStringa("prg_enc_selettiva", ris2, 450, scrivi)
                    For j = 0 To 23
                        ' The offset i * 25 skips the earlier encoders' 24 notes plus separator
                        ' each; for example, i = 1 and j = 3 read character 1*25+3+1 = 29.
                        localstrutt.Item(i + 1).note.Item(j) = Asc(Mid(ris2, i * 25 + j + 1, 1))
                    Next
                Next

                Dim ris3 As String
                ris3 = ""
                For i = 0 To 17
                    LocalMapSrec.ScriviLeggiStringa("durata_enc_sel", ris3, 450, scrivi)
                    For j = 0 To 23
                        localstrutt.Item(i + 1).durata.Item(j) = Asc(Mid(ris3, i * 25 + j + 1, 1))
                    Next
                Next

            End If

        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrEncAnalog")
        End Try
    End Sub


    ''' <summary>
    ''' Checks each of the 18 encoders' notes against limits derived from strutt.parametri and adds
    ''' one error to Lista per violated rule, returning False if any error was added. An exception
    ''' is reported through ControllaErrori, and the result reached so far is returned.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim j As Long

        Dim Parit As Boolean

        Dim ris2 As String

        Parit = True
        Try
            Dim Cod As New StrEncAnalog.MaxIDUTPresent
            Dim CarMaxNote As New StrEncAnalog.MaxIDUTPresent

            ' Stores the positions of the eight letters in ConstNoteVisu, which are the note
            ' values that stand for them.
            With CarMaxNote
                .i = ReturnPositionCarVisu("I")
                .j = ReturnPositionCarVisu("J")
                .q = ReturnPositionCarVisu("Q")
                .k = ReturnPositionCarVisu("K")
                .l = ReturnPositionCarVisu("L")
                .m = ReturnPositionCarVisu("M")
                .n = ReturnPositionCarVisu("N")
                .w = ReturnPositionCarVisu("W")

            End With

            Dim IndiceFine As Long
            IndiceFine = ReturnPositionCarVisu("S")
            ' Stores the per-letter limits that ContaNumeroCaratteri computes from the
            ' corresponding parameter.
            With Cod
                .i = ContaNumeroCaratteri(strutt.parametri.i)
                .j = ContaNumeroCaratteri(strutt.parametri.j)
                .q = ContaNumeroCaratteri(strutt.parametri.q)
                .k = ContaNumeroCaratteri(strutt.parametri.k)
                .l = ContaNumeroCaratteri(strutt.parametri.l)
                .m = ContaNumeroCaratteri(strutt.parametri.m)
                .n = ContaNumeroCaratteri(strutt.parametri.n)
                .w = ContaNumeroCaratteri(strutt.parametri.w)
            End With

            Dim i As Long

            For i = 0 To 17
                ris2 = ""
                For j = 0 To strutt.enc_analogici.Item(i + 1).note.Count - 1
                    ' Chr of a note value gives a character whose code equals that index, so the
                    ' positions from ReturnPositionCarVisu match notes directly; for example, note
                    ' 22 is counted against the position of I, which is 22.
                    ris2 = ris2 & Microsoft.VisualBasic.Chr(strutt.enc_analogici.Item(i + 1).note.Item(j))
                Next j
                j = 0

                ' Each letter is checked independently, so one encoder can produce several errors
                ' in a single pass.
                If TrovaNumeroCaratteri(ris2, CarMaxNote.i) > Cod.i Then

                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " I :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.j) > Cod.j Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " J :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.q) > Cod.q Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " Q :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.k) > Cod.k Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " K :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.l) > Cod.l Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " L :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.m) > Cod.m Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " M :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.n) > Cod.n Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " N :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                If TrovaNumeroCaratteri(ris2, CarMaxNote.w) > Cod.w Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(3, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " W :" & Program.LeggiStr(0, "PagErrori"), 5, 1, i, 0, 0)
                End If

                ' The letter S has a fixed limit of 2 rather than a limit derived from a
                ' parameter.
                If TrovaNumeroCaratteri(ris2, IndiceFine) > 2 Then
                    Parit = False
                    Lista.AddError(Program.LeggiStr(2, "PagErrori") & " " & i + 1 & " " & Program.LeggiStr(1, "PagErrori") & " S :" & Program.LeggiStr(0, "PagErrori") & " (" & Program.LeggiStr(26, "PagErrori") & ")", 5, 1, i, 0, 0)
                End If
            Next
        Catch
            ControllaErrori("Function ControllaValidita of Class StrEncAnalog")
        End Try
        Return Parit
    End Function

    ''' <summary>
    ''' Scans linearly for the first entry equal to car. If none matches, the loop ends without a
    ''' Return and the Long default of 0 comes back, which is the same as the position of the blank
    ''' entry.
    ''' </summary>
    Public Function ReturnPositionCarVisu(ByVal car As String) As Long
        Try
            Dim i As Long
            For i = 0 To ConstNoteVisu.Count() - 1
                If ConstNoteVisu.Item(i) = car Then
                    Return i
                End If
            Next
        Catch
            ControllaErrori("Function ReturnPositionCarVisu of Class StrEncAnalog")
        End Try
    End Function

    ''' <summary>
    ''' Treats an encoder as programmed only when its first note is non-zero; an exception is
    ''' reported and yields False, the Boolean default.
    ''' </summary>
    Public Function EncAnalogProgrammato(ByVal NumEnc As Long, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Try
            If strutt.enc_analogici.Item(NumEnc + 1).note.Item(0) = 0 Then
                Return False
            End If
            Return True
        Catch
            ControllaErrori("Function EncAnalogProgrammato of Class StrEncAnalog")
        End Try
    End Function

    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub
    Public Sub CompatibilitaLettura()

    End Sub

End Class
