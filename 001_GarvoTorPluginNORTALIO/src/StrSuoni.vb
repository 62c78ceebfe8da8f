''' <summary>
''' wclass that stores the default sounds
''' </summary>
''' <remarks></remarks>
Public Class StrSuoni
    ''' <summary>
    ''' suono and durata_suono hold nine entries each (keys 0 to 8) once inizializza has run.
    ''' durata_suono stores indexes into ListDurata, while suono values are written by
    ''' WriteReadSrecord as raw characters.
    ''' </summary>
    Public suono As CollectionRENRILIO
    Public durata_suono As CollectionRENRILIO
    Public ListFreq As CollectionRENRILIO
    Public ListDurata As CollectionRENRILIO

    ''' <summary>
    ''' A Value of 0 is written as 255 separators in both S-record strings, and any other value as
    ''' 0. On read, a 255 separator gives 0 and anything else gives 1.
    ''' </summary>
    Public accoda_al_suono_succ As UnsignedChar
    Public Sub New()
        Dim i As Int64
        ' Both lookup tables are keyed by position. ListDurata gets keys 0 to 21, with key 21
        ' holding &HFFFF, the largest index inizializza uses (case 4). ListFreq gets keys 0 to 19.
        Dim valdur() As Integer = {0, 50, 100, 150, 200, 250, 300, 400, 500, 600, 800, 1000, 1200, 1500, 2000, 2500, 3000, 3500, 4000, 4500, 5000, &HFFFF}
        Dim valnotes() As String = {"NOTONE", "680", "740", "810", "873", "930", "991", "1000", "1060", "1124", "1197", "1275", "1358", "1400", "1446", "1540", "1640", "1670", "1747", "1830"}
        ListFreq = New CollectionRENRILIO

        ListDurata = New CollectionRENRILIO

        suono = New CollectionRENRILIO
        durata_suono = New CollectionRENRILIO
        accoda_al_suono_succ = New UnsignedChar
        ListFreq.Clearall()
        For i = 0 To UBound(valnotes)
            ListFreq.Add(valnotes(i), CLng(i))
        Next
        ListDurata.Clearall()
        For i = 0 To UBound(valdur)
            ListDurata.Add(valdur(i), CLng(i))
        Next
    End Sub

    Public Sub Clearall()
        suono.Clearall()
        durata_suono.Clearall()
    End Sub
    Public Sub inizializza(ByVal num_suono As Int64)
        Dim i As Int64

        Try
            ' For num_suono above 4, all nine slots get 0 in both lists.
            accoda_al_suono_succ.value = 0
            If num_suono > 4 Then
                For i = 0 To 8
                    suono.Add(CLng(0), CLng(i))
                    durata_suono.Add(CLng(0), CLng(i))
                Next

            Else
                ' Cases 1 to 4 fill keys 0 and 1 and leave primo at 2, so the loop below
                ' zero-fills keys 2 to 8. Any other value, such as 0 or a negative number, sets
                ' primo to 0 and zero-fills all nine. Example, case 2: key 0 gets value 0 with
                ' duration index 2 (100 in ListDurata), and key 1 gets 8 with index 1 (50).
                Dim primo As Int64 = 2

                Select Case num_suono
                    Case 1
                        suono.Add(2, CLng(0))
                        durata_suono.Add(4, CLng(0))

                        suono.Add(7, CLng(1))
                        durata_suono.Add(6, CLng(1))
                    Case 2
                        suono.Add(0, CLng(0))
                        durata_suono.Add(2, CLng(0))
                        suono.Add(8, CLng(1))

                        durata_suono.Add(1, CLng(1))

                    Case 3

                        suono.Add(0, CLng(0))
                        durata_suono.Add(2, CLng(0))
                        suono.Add(1, CLng(1))

                        durata_suono.Add(4, CLng(1))
                    Case 4
                        'corrisponde suono 4
                        suono.Add(0, CLng(0))
                        durata_suono.Add(2, CLng(0))
                        suono.Add(1, CLng(1))
                        durata_suono.Add(21, CLng(1))

                    Case Else
                        primo = 0

                End Select
                For i = primo To 8
                    suono.Add(CLng(0), CLng(i))
                    durata_suono.Add(CLng(0), CLng(i))
                Next
            End If

        Catch
            ControllaErrori("Sub inizializza of Class StrSuoni")

        End Try


    End Sub
    'salva o legge dal database
    Public Function SalvaLeggiDBSuoni(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection,
                                      ByVal scrivi As Boolean) As Boolean
        ' In write mode the table is rebuilt with six columns and one row for each of items 1 to
        ' 12 of strutt, which is a 1-based Collection. In read mode rows are matched to items by
        ' their ID column, not by row order. Returns True on success and False after
        ' ControllaErrori reports a failure.
        Dim largh As Int64
        Dim j As Int64
        Dim trovato As Int64
        Dim dt As DataTable
        Dim stringa_H As String = Nothing
        Dim stringa_L As String = Nothing
        Dim NuovaRiga As DataRow

        Try


            If scrivi = True Then
                dt = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Int32), dt)
                ClsConf.AggiungiCampo("suono_H", GetType(String), dt)
                ClsConf.AggiungiCampo("suono_L", GetType(String), dt)

                ClsConf.AggiungiCampo("durata_H", GetType(String), dt)
                ClsConf.AggiungiCampo("durata_L", GetType(String), dt)

                ClsConf.AggiungiCampo("accoda_al_suono_succ", GetType(Integer), dt)
            Else
                dt = ds.Tables(nometabella)
            End If
            If scrivi = False Then
                largh = dt.Rows.Count - 1
            Else
                ' Exactly twelve rows are written, with IDs 0 to 11, so strutt must hold at least
                ' twelve items.
                largh = 11
            End If
            For j = 0 To largh
                If scrivi = True Then
                    NuovaRiga = dt.NewRow
                    NuovaRiga("ID") = j
                    Dim loc1 As CollectionRENRILIO
                    Dim pippo = strutt.Item(j + 1)

                    loc1 = pippo.suono
                    ' Called with True, the converter splits the collection into the H and L
                    ' strings, and the local is assigned back to the item afterwards. On read it
                    ' is called with False to rebuild the collection from the two strings.
                    ClsConf.ConvertiCollectionRENRILIO(stringa_H, stringa_L, loc1, True)
                    pippo.suono = loc1
                    NuovaRiga("suono_H") = stringa_H
                    NuovaRiga("suono_L") = stringa_L

                    loc1 = pippo.durata_suono
                    ClsConf.ConvertiCollectionRENRILIO(stringa_H, stringa_L, loc1, True)
                    pippo.durata_suono = loc1
                    NuovaRiga("durata_H") = stringa_H
                    NuovaRiga("durata_L") = stringa_L
                    NuovaRiga("accoda_al_suono_succ") = strutt.Item(j + 1).accoda_al_suono_succ.Value
                    dt.Rows.Add(NuovaRiga)
                Else 'legge dalla tabella 
                    trovato = dt.Rows.Item(j).Item("ID")
                    ' Rows whose ID exceeds strutt.Count - 1 are skipped. With 12 items, ID 0 goes
                    ' to item 1 and ID 12 is ignored.
                    If trovato <= strutt.Count - 1 Then
                        stringa_H = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "suono_H")
                        stringa_L = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "suono_L")
                        Dim pippo = strutt.Item(trovato + 1)
                        Dim loc1 As CollectionRENRILIO
                        loc1 = pippo.suono
                        ClsConf.ConvertiCollectionRENRILIO(stringa_H, stringa_L, loc1, False)
                        pippo.suono = loc1
                        stringa_H = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "durata_H")
                        stringa_L = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "durata_L")
                        loc1 = pippo.durata_suono
                        ClsConf.ConvertiCollectionRENRILIO(stringa_H, stringa_L, loc1, False)
                        pippo.durata_suono = loc1
                        strutt.Item(trovato + 1).accoda_al_suono_succ.Value = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "accoda_al_suono_succ")
                    End If
                End If

            Next j

            Return True
        Catch
            ControllaErrori("Function SalvaLeggiDBSuoni of Class StrSuoni")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Packs all twelve sound items into two fixed-length strings, or unpacks them, through the
    ''' j_box and j_box_durata_suoni map entries. The read branch indexes the strings assuming they
    ''' hold the full 120 and 240 characters.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)


        Dim n_row As Int64
        Dim stringa As String
        Dim lval_suono As Int64
        Dim lval_durata As Int64
        Dim lng1 As Int64, lng2 As Int64
        Try

            If scrivi = True Then
                stringa = ""
                ' Each row is 9 value characters plus one separator character, so 12 × 10 = 120
                ' characters.
                For n_row = 0 To 11
                    For lng1 = 0 To 8
                        stringa = stringa & Chr(strutt.Suoni.Item(n_row + 1).suono.Item(lng1))
                    Next lng1
                    If strutt.Suoni.Item(n_row + 1).accoda_al_suono_succ.value = 0 Then
                        stringa = stringa & Chr(255)
                    Else
                        stringa = stringa & Chr(0)
                    End If
                Next n_row
                LocalMapSrec.ScriviLeggiStringa("j_box", stringa, 120, scrivi)

                stringa = ""
                For n_row = 0 To 11
                    For lng1 = 0 To 8
                        ' Each duration index is looked up in ListDurata and stored big-endian in
                        ' two characters. Example: index 11 gives 1000, stored as Chr(3) then
                        ' Chr(232); index 21 gives &HFFFF, stored as Chr(255) twice. Each row
                        ' takes 9 × 2 + 2 = 20 characters, 240 in total.
                        stringa = stringa & Chr(Fix(ListDurata.Item(strutt.Suoni.Item(n_row + 1).durata_suono.Item(lng1)) / 256))
                        stringa = stringa & Chr(ListDurata.Item(strutt.Suoni.Item(n_row + 1).durata_suono.Item(lng1)) And 255)
                    Next lng1
                    If strutt.Suoni.Item(n_row + 1).accoda_al_suono_succ.value = 0 Then
                        stringa = stringa & Chr(255)
                        stringa = stringa & Chr(255)
                    Else
                        stringa = stringa & Chr(0)
                        stringa = stringa & Chr(0)
                    End If
                Next n_row
                LocalMapSrec.ScriviLeggiStringa("j_box_durata_suoni", stringa, 240, scrivi)
            Else
                stringa = ""
                LocalMapSrec.ScriviLeggiStringa("j_box", stringa, 120, scrivi)
                lng2 = 1
                For n_row = 0 To 11
                    For lng1 = 0 To 8
                        strutt.Suoni.Item(n_row + 1).suono.Item(lng1) = Asc(Mid(stringa, lng2, 1))
                        ' A stored 255 reads back as 0.
                        If strutt.Suoni.Item(n_row + 1).suono.Item(lng1) = 255 Then
                            strutt.Suoni.Item(n_row + 1).suono.Item(lng1) = 0
                        End If

                        lng2 = lng2 + 1
                    Next lng1
                    If Asc(Mid(stringa, lng2, 1)) = 255 Then
                        strutt.Suoni.Item(n_row + 1).accoda_al_suono_succ.value = 0
                    Else
                        strutt.Suoni.Item(n_row + 1).accoda_al_suono_succ.value = 1
                    End If
                    lng2 = lng2 + 1
                Next n_row
                stringa = ""
                LocalMapSrec.ScriviLeggiStringa("j_box_durata_suoni", stringa, 240, scrivi)
                lng2 = 1
                For n_row = 0 To 11
                    For lng1 = 0 To 8
                        lval_suono = Asc(Mid(stringa, lng2, 1))
                        lval_suono = lval_suono * 256
                        lng2 = lng2 + 1
                        lval_suono = lval_suono + Asc(Mid(stringa, lng2, 1))
                        ' The two bytes are rejoined (3 × 256 + 232 = 1000) and searched in
                        ' ListDurata to recover the index. A value not in the table, where FindCar
                        ' gives -1, falls back to index 0.
                        lval_durata = ListDurata.FindCar(lval_suono)
                        If lval_durata = -1 Then
                            lval_durata = 0
                        End If
                        strutt.Suoni.Item(n_row + 1).durata_suono.Item(lng1) = lval_durata
                        lng2 = lng2 + 1
                    Next lng1
                    ' Skips the two separator bytes. The flag is taken only from j_box above.
                    lng2 = lng2 + 2
                Next n_row
            End If
        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrSuoni")

        End Try
    End Sub
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        ' Always returns True without examining Lista or strutt.
        Return True
    End Function
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub
    Public Sub CompatibilitaLettura()

    End Sub
    Public Function ControllaSePresent() As Boolean
        Dim i As Long, j As Long
        Try
            ' Returns True as soon as any suono or durata_suono entry is nonzero. The duration
            ' loop runs inside the sound loop, so durations are checked only when suono has at
            ' least one entry; with an empty suono the result is False. A caught error is reported
            ' and also gives False.
            For i = 0 To suono.Count - 1
                If suono.Item(i) <> 0 Then
                    Return True
                End If
                For j = 0 To durata_suono.Count - 1
                    If durata_suono.Item(j) <> 0 Then
                        Return True
                    End If
                Next j
            Next i
        Catch
            ControllaErrori("Function ControllaSePresent of Class StrSuoni")
        End Try
        Return False
    End Function
End Class
