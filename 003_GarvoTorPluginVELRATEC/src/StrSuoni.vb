''' <summary>
''' Holds one configured sound as nine steps, each a frequency index into ListFreq and a duration
''' index into ListDurata, plus a flag stored in accoda_al_suono_succ. The constructor builds the
''' two lookup tables, inizializza fills the nine steps with a preset or zeros, and Clearall empties
''' them. SalvaLeggiDBSuoni moves twelve such sounds to and from a DataSet table. WriteReadSrecord
''' packs the same twelve sounds into two fixed-length byte strings of a MapSrec, turning duration
''' indices into 16-bit values through this instance's ListDurata and back. ControllaSePresent
''' reports whether any step holds a non-zero index.
''' </summary>
Public Class StrSuoni
    ''' <summary>
    ''' Frequency indices of the nine steps, keyed "0" to "8"; index 0 of ListFreq is the "NOTONE"
    ''' entry.
    ''' </summary>
    Public suono As CollectionEMC
    ''' <summary>
    ''' Duration indices parallel to suono, one per step, each pointing into ListDurata.
    ''' </summary>
    Public durata_suono As CollectionEMC
    Public ListFreq As CollectionEMC
    Public ListDurata As CollectionEMC
    ''' <summary>
    ''' In the S-record, zero is written as a 255 terminator and any other value as 0; reading maps
    ''' 255 back to 0 and anything else to 1.
    ''' </summary>
    Public accoda_al_suono_succ As UnsignedChar

    Sub New()
        Dim i As Long
        ' Twenty entries, keys "0" to "19"; the numeric literals end up as strings because the
        ' array is typed String.
        Dim tempfreq() As String = {"NOTONE", "680", "740", "810", "873", "930", "991", _
            1000, 1060, 1124, 1197, 1275, _
            1358, 1400, 1446, 1540, 1640, _
            1670, 1747, 1830}
        ' Twenty-two entries, keys "0" to "21"; the last, 65535, is the largest value that fits
        ' the two bytes per step that WriteReadSrecord writes.
        Dim tempdur() As Integer = {0, 50, 100, 150, _
            200, 250, 300, 400, _
            500, 600, 800, 1000, _
            1200, 1500, 2000, 2500, _
            3000, 3500, 4000, 4500, _
            5000, 65535}
        ListFreq = New CollectionEMC()
        ListDurata = New CollectionEMC()
        suono = New CollectionEMC
        durata_suono = New CollectionEMC
        accoda_al_suono_succ = New UnsignedChar
        ListFreq.Clearall()
        ' Each entry is added under its position as text, so the indices kept in suono and
        ' durata_suono line up with these tables.
        For i = 0 To UBound(tempfreq)
            ListFreq.Add(tempfreq(i), CStr(i))
        Next
        ListDurata.Clearall()
        For i = 0 To UBound(tempdur)
            ListDurata.Add(tempdur(i), CStr(i))
        Next
    End Sub

    Public Sub Clearall()
        suono.Clearall()
        durata_suono.Clearall()
    End Sub


    ''' <summary>
    ''' Appends nine steps keyed "0" to "8" without emptying the lists first, so it builds a fresh
    ''' sound on a new instance or after Clearall.
    ''' </summary>
    Public Sub inizializza(ByVal num_suono As Long)
        Dim i As Long
        Dim ind As Long
        Try
            accoda_al_suono_succ.Value = 0

            ' Values above 4 and values below 1 both give nine silent steps; 1 to 4 pick a
            ' two-step preset and pad the rest with zeros.
            If num_suono > 4 Then
                For i = 0 To 8
                    suono.Add(0, CStr(i))
                    durata_suono.Add(0, CStr(i))
                Next
            Else
                ind = 2
                Select Case num_suono
                    Case 1
                        ' Preset 1: step 0 is ListFreq index 2 ("740") for ListDurata index 4
                        ' (200), and step 1 is index 7 ("1000") for index 6 (300).
                        suono.Add(2, "0")
                        durata_suono.Add(4, "0")
                        suono.Add(7, "1")
                        durata_suono.Add(6, "1")

                    Case 2
                        suono.Add(0, "0")
                        durata_suono.Add(2, "0")
                        suono.Add(8, "1")
                        durata_suono.Add(1, "1")

                    Case 3
                        suono.Add(0, "0")
                        durata_suono.Add(2, "0")
                        suono.Add(1, "1")
                        durata_suono.Add(4, "1")

                    Case 4
                        suono.Add(0, "0")
                        durata_suono.Add(2, "0")
                        suono.Add(1, "1")
                        ' Duration index 21 is the 65535 entry.
                        durata_suono.Add(21, "1")
                    Case Else
                        ind = 0
                End Select

                ' After a preset ind is 2, so only steps 2 to 8 are zeroed here; with ind 0 all
                ' nine are.
                For i = ind To 8
                    suono.Add(0, CStr(i))
                    durata_suono.Add(0, CStr(i))
                Next
            End If
        Catch
            ControllaErrori("Sub inizializza of Class StrSuoni")
        End Try
    End Sub

    ''' <summary>
    ''' With scrivi True, rebuilds the table and writes twelve rows, ID 0 to 11, from the 1-based
    ''' items of strutt. With False, it walks every row present and copies each one back into
    ''' strutt. ConvertiCollectionEMC turns each collection into an H and L string pair in both
    ''' directions. Returns False only after an exception has been reported through ControllaErrori.
    ''' </summary>
    Public Function SalvaLeggiDBSuoni(ByRef nometabella As String, ByRef ds As DataSet, _
            ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean
        Dim dt As DataTable, dr As DataRow
        Dim i As Long, ID As Long
        Dim suono_H As String, suono_L As String
        Dim lastid As Long
        Try
            If scrivi Then
                dt = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Int32), dt)
                ClsConf.AggiungiCampo("suono_H", GetType(String), dt)
                ClsConf.AggiungiCampo("suono_L", GetType(String), dt)
                ClsConf.AggiungiCampo("durata_H", GetType(String), dt)
                ClsConf.AggiungiCampo("durata_L", GetType(String), dt)
                ClsConf.AggiungiCampo("accoda_al_suono_succ", GetType(Int32), dt)
            Else
                dt = ds.Tables(nometabella)
            End If
            If Not scrivi Then
                lastid = dt.Rows.Count - 1
            Else
                ' Writing needs strutt to hold at least twelve sounds.
                lastid = 11
            End If
            For i = 0 To lastid
                If scrivi Then
                    dr = dt.NewRow()
                    dr("ID") = i
                    ClsConf.ConvertiCollectionEMC(suono_H, suono_L, strutt.Item(i + 1).suono, True)
                    dr("suono_H") = suono_H
                    dr("suono_L") = suono_L
                    ' suono_H and suono_L are reused as scratch for the duration pair.
                    ClsConf.ConvertiCollectionEMC(suono_H, suono_L, strutt.Item(i + 1).durata_suono, True)
                    dr("durata_H") = suono_H
                    dr("durata_L") = suono_L
                    dr("accoda_al_suono_succ") = strutt.Item(i + 1).accoda_al_suono_succ.Value
                    dt.Rows.Add(dr)
                Else
                    ID = CType(dt.Rows(i)("ID"), Long)
                    ' IDs are 0-based while Collection is 1-based, so ID + 1 must not exceed
                    ' Count; rows with larger IDs are skipped.
                    If ID <= strutt.Count - 1 Then
                        suono_H = ClsConf.LeggiCampoRecordset(dt.Rows(i), "suono_H")
                        suono_L = ClsConf.LeggiCampoRecordset(dt.Rows(i), "suono_L")
                        ClsConf.ConvertiCollectionEMC(suono_H, suono_L, strutt.Item(ID + 1).suono, False)
                        suono_H = ClsConf.LeggiCampoRecordset(dt.Rows(i), "durata_H")
                        suono_L = ClsConf.LeggiCampoRecordset(dt.Rows(i), "durata_L")
                        ClsConf.ConvertiCollectionEMC(suono_H, suono_L, strutt.Item(ID + 1).durata_suono, False)
                        strutt.Item(ID + 1).accoda_al_suono_succ.Value = ClsConf.LeggiCampoRecordset(dt.Rows(i), "accoda_al_suono_succ")
                    End If
                End If
            Next
            Return True
        Catch
            ControllaErrori("Function SalvaLeggiDBSuoni of Class StrSuoni")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' "j_box" is 120 bytes: 12 sounds of 9 frequency-index bytes plus one terminator byte.
    ''' "j_box_durata_suoni" is 240 bytes: 12 sounds of 9 high/low duration words plus a two-byte
    ''' terminator. Reading reverses both layouts.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        Dim ind As Long, i As Long, j As Long
        Dim word, t As Long
        Dim ltemp As String

        Try
            If scrivi Then
                ltemp = ""
                For ind = 0 To 11
                    For j = 0 To 8
                        ' The stored ListFreq index is written directly as one byte.
                        ltemp = ltemp & Chr(CType(CType(strutt.Suoni(ind + 1).suono, CollectionEMC).item(j), Long))
                    Next j
                    If CType(strutt.Suoni(ind + 1).accoda_al_suono_succ, UnsignedChar).value = 0 Then
                        ltemp = ltemp & Chr(255)
                    Else
                        ltemp = ltemp & Chr(0)
                    End If
                Next ind
                LocalMapSrec.ScriviLeggiStringa("j_box", ltemp, 120, scrivi)

                ltemp = ""
                For ind = 0 To 11
                    For j = 0 To 8
                        ' Writes the high byte, then the low byte, of the duration value looked up
                        ' from the index; index 13 gives 1500, written as 5 and 220.
                        ltemp = ltemp & Chr(Fix(CType(ListDurata.item(CType(strutt.Suoni(ind + 1).durata_suono, CollectionEMC).item(j)), Long) / 256))
                        ltemp = ltemp & Chr(CType(ListDurata.item(CType(strutt.Suoni(ind + 1).durata_suono, CollectionEMC).item(j)), Long) And 255)
                    Next j
                    ' The 255,255 terminator matches the encoding of 65535.
                    If CType(strutt.Suoni(ind + 1).accoda_al_suono_succ, UnsignedChar).value = 0 Then
                        ltemp = ltemp & Chr(255)
                        ltemp = ltemp & Chr(255)
                    Else
                        ltemp = ltemp & Chr(0)
                        ltemp = ltemp & Chr(0)
                    End If
                Next ind
                LocalMapSrec.ScriviLeggiStringa("j_box_durata_suoni", ltemp, 240, scrivi)
            Else
                ltemp = ""
                LocalMapSrec.ScriviLeggiStringa("j_box", ltemp, 120, scrivi)
                i = 1
                For ind = 0 To 11
                    For j = 0 To 8
                        CType(strutt.Suoni(ind + 1).suono, CollectionEMC).item(j) = Asc(Mid(ltemp, i, 1))
                        ' A 255 byte is read back as index 0.
                        If CType(strutt.Suoni(ind + 1).suono, CollectionEMC).item(j) = 255 Then
                            CType(strutt.Suoni(ind + 1).suono, CollectionEMC).item(j) = 0
                        End If
                        i = i + 1
                    Next j
                    If Asc(Mid(ltemp, i, 1)) = 255 Then
                        CType(strutt.Suoni(ind + 1).accoda_al_suono_succ, UnsignedChar).value = 0
                    Else
                        CType(strutt.Suoni(ind + 1).accoda_al_suono_succ, UnsignedChar).value = 1

                    End If
                    i = i + 1
                Next ind

                ltemp = ""
                LocalMapSrec.ScriviLeggiStringa("j_box_durata_suoni", ltemp, 240, scrivi)
                i = 1
                For ind = 0 To 11
                    For j = 0 To 8
                        ' Rebuilds the word; 5 and 220 give 1500, which FindCar maps back to index
                        ' 13, while a value not in the table becomes index 0.
                        word = Asc(Mid(ltemp, i, 1))
                        word = word * 256
                        i = i + 1
                        word = word + Asc(Mid(ltemp, i, 1))
                        t = ListDurata.FindCar(word)
                        If t = -1 Then
                            t = 0
                        End If
                        CType(strutt.Suoni(ind + 1).durata_suono, CollectionEMC).item(j) = t
                        i = i + 1
                    Next j
                    ' Skips the two terminator bytes; the flag has already been taken from
                    ' "j_box".
                    i = i + 2
                Next ind
            End If
        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrSuoni")
        End Try
    End Sub

    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Return True
    End Function

    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
    End Sub

    Public Sub CompatibilitaLettura()
    End Sub


    ''' <summary>
    ''' Returns True as soon as any frequency or duration index is non-zero. The duration loop sits
    ''' inside the frequency loop, so it runs during the first frequency pass; with an empty suono
    ''' it never runs and the result is False. An exception is reported and also ends with False.
    ''' </summary>
    Public Function ControllaSePresent() As Boolean
        Dim obj As Long, prg As Long
        Try
            For obj = 0 To suono.Count() - 1
                If CType(suono.item(obj), Long) <> 0 Then
                    ControllaSePresent = True
                    Exit Function
                End If
                For prg = 0 To durata_suono.Count() - 1
                    If CType(durata_suono.item(prg), Long) <> 0 Then
                        ControllaSePresent = True
                        Exit Function
                    End If
                Next
            Next
        Catch
            ControllaErrori("Function ControllaSePresent of Class StrSuoni")
        End Try
        ControllaSePresent = False
    End Function

End Class
