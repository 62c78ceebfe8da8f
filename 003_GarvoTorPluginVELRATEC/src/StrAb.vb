' StrAb holds one enable/disable record: a trigger event byte, a description, and two collections
' of association slots where 255 marks an empty slot. Callers keep a Collection of these records
' (1-based, 20 entries in the validation, database and S-record code), and several methods work on
' that passed-in collection rather than on this instance. Clearall sizes each list to 5 slots,
' which matches the 5 bytes per record that WriteReadSrecord moves. ControllaValidita checks used
' slots against the event table, SalvaLeggiDBAbilDiasabil copies the table to or from a DataTable,
' and WriteReadSrecord copies it to or from an S-record map at named addresses.
Option Strict Off
Option Explicit On
Public Class StrAb
    ''' <summary>
    ''' A value of 0 means no trigger event is set, and ControllaValidita then skips the record
    ''' entirely.
    ''' </summary>
    Public evento_abil_disabil As New UnsignedChar ' evento che attiva abilitazione/disabilitazione delle sottoassociazioni appese agli eventi
    Public descrizione_abilit_disabil_assoc As String ' descrizione delle configurazioni abilitazione/disabilitazione/associazioni condizionate inserite dopo tale evento
    ''' <summary>
    ''' Each slot holds a zero-based index into the event table (looked up as Eventi item value+1),
    ''' or 255 when the slot is empty.
    ''' </summary>
    Public abilitaz_associaz_da_evento As New CollectionRENRILIO
    Public disabilitaz_associaz_da_evento As New CollectionRENRILIO

    Public Sub Clearall()
        Try
            ' Five slots per list are needed because WriteReadSrecord reads and writes slots 0 to
            ' 4 of every record.
            inizializza(5)
        Catch err As Exception
            ControllaErrori("Sub Clearall of Class StrAb")
        End Try
    End Sub

    ''' <summary>
    ''' Empties both lists and then appends numabdis slots set to 255 under keys 0 to numabdis-1;
    ''' with numabdis of 0 or less the lists stay empty.
    ''' </summary>
    Public Sub inizializza(ByVal numabdis As Long)
        'inizializza la struttura abilitazione/disabilitazione
        Dim i As Long

        Try
            evento_abil_disabil.Value = 0
            descrizione_abilit_disabil_assoc = ""
            abilitaz_associaz_da_evento.Clearall()
            disabilitaz_associaz_da_evento.Clearall()
            For i = 0 To numabdis - 1
                abilitaz_associaz_da_evento.Add(255, i)
                disabilitaz_associaz_da_evento.Add(255, i)
            Next i
        Catch err As Exception
            ControllaErrori("Sub inizializza of Class StrAb")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the current list sizes and marks every slot empty with 255; the event and description
    ''' are left unchanged.
    ''' </summary>
    Public Sub AzzeraTabelleAbilDis()
        Dim i As Long
        Dim maxindice As Long

        Try
            For i = 0 To abilitaz_associaz_da_evento.Count - 1
                abilitaz_associaz_da_evento.Item(i) = 255
            Next i
            maxindice = disabilitaz_associaz_da_evento.Count - 1
            For i = 0 To maxindice
                disabilitaz_associaz_da_evento.Item(i) = 255
            Next i
        Catch err As Exception
            ControllaErrori("Sub AzzeraTabelleAbilDis of Class StrAb")
        End Try
    End Sub

    ''' <summary>
    ''' Works on the passed collection, not on this instance, calling SostituisciAssociazione on
    ''' every record; Collection items are 1-based, hence i+1, and the late-bound call relies on
    ''' Option Strict Off.
    ''' </summary>
    Public Sub SostituisciAssociazioni(ByVal Sorgente As Integer, ByVal destinazione As Integer, ByVal struttAb As Collection)
        Dim i As Integer

        Try
            For i = 0 To struttAb.Count - 1
                struttAb.Item(i + 1).SostituisciAssociazione(Sorgente, destinazione)
            Next i
        Catch err As Exception
            ControllaErrori("Sub SostituisciAssociazioni of Class StrAb")
        End Try

    End Sub
    ''' <summary>
    ''' Renumbers references in both lists: with Sorgente 3 and destinazione 7, slots [3, 255, 3,
    ''' 255, 255] become [7, 255, 7, 255, 255]; with Sorgente 255, empty slots would be filled with
    ''' destinazione.
    ''' </summary>
    Public Sub SostituisciAssociazione(ByVal Sorgente As Integer, ByVal destinazione As Integer)
        Dim i, maxindice As Integer

        Try


            For i = 0 To CType(abilitaz_associaz_da_evento.Count - 1, Integer)
                If abilitaz_associaz_da_evento.Item(i) = Sorgente Then abilitaz_associaz_da_evento.Item(i) = destinazione
            Next i
            maxindice = CType(disabilitaz_associaz_da_evento.Count - 1, Integer)
            For i = 0 To maxindice
                If disabilitaz_associaz_da_evento.Item(i) = Sorgente Then disabilitaz_associaz_da_evento.Item(i) = destinazione
            Next i

        Catch err As Exception

            ControllaErrori("Sub SostituisciAssociazione of Class StrAb")

        End Try
    End Sub

    ''' <summary>
    ''' Checks the first 20 records of strutt.AbilitaDisabilitaAss and returns False if any used
    ''' slot points at an event whose evento field is 0, adding one error per bad slot, with the
    ''' last argument 0 for the enable list and 1 for the disable list.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Dim i As Long
        Dim AccettaIniDat As Boolean
        Dim StrAnn As String
        Dim maxindice As Long

        Try
            ControllaValidita = True
            ' controlli tabella rele
            For i = 0 To 19
                AccettaIniDat = True

                ' Records with no trigger event are skipped, and they produce no message.
                If strutt.AbilitaDisabilitaAss(i + 1).evento_abil_disabil.Value <> 0 Then
                    ' verifica che associazione delle associazioni che devono essere abilitate al verificarsi di questo evento
                    ' sia tutta su eventi esistenti
                    For maxindice = 0 To strutt.AbilitaDisabilitaAss(i + 1).abilitaz_associaz_da_evento.Count - 1
                        If strutt.AbilitaDisabilitaAss(i + 1).abilitaz_associaz_da_evento.Item(maxindice) <> 255 Then
                            ' A slot value v is checked against Eventi item v+1; for example, slot
                            ' value 4 checks item 5.
                            If strutt.Eventi.Item(strutt.AbilitaDisabilitaAss(i + 1).abilitaz_associaz_da_evento.Item(maxindice) + 1).evento = 0 Then
                                StrAnn = LeggiStr(30, "PagErrori") & " " & i + 1 & ".   " & LeggiStr(31, "PagErrori") & " " & strutt.AbilitaDisabilitaAss(i + 1).abilitaz_associaz_da_evento.Item(maxindice) & " " & LeggiStr(16, "PagErrori")

                                Lista.AddError(StrAnn, 35, 1, CStr(i + 1), CStr(maxindice + 1), 0)

                                ControllaValidita = False
                            End If
                            ' Any used slot, whether valid or not, suppresses the empty-record
                            ' notice below.
                            AccettaIniDat = False
                        End If

                    Next
                    ' verifica che associazione delle associazioni che devono essere disattivate al verificarsi di questo evento
                    ' sia tutta su eventi esistenti
                    For maxindice = 0 To strutt.AbilitaDisabilitaAss(i + 1).disabilitaz_associaz_da_evento.Count - 1
                        If strutt.AbilitaDisabilitaAss(i + 1).disabilitaz_associaz_da_evento.Item(maxindice) <> 255 Then
                            If strutt.Eventi.Item(strutt.AbilitaDisabilitaAss(i + 1).disabilitaz_associaz_da_evento.Item(maxindice) + 1).evento = 0 Then
                                StrAnn = LeggiStr(30, "PagErrori") & " " & i + 1 & ".   " & LeggiStr(32, "PagErrori") & " " & strutt.AbilitaDisabilitaAss(i + 1).disabilitaz_associaz_da_evento.Item(maxindice) & " " & LeggiStr(16, "PagErrori")

                                Lista.AddError(StrAnn, 35, 1, CStr(i + 1), CStr(maxindice + 1), 1)

                                ControllaValidita = False
                            End If
                            AccettaIniDat = False
                        End If

                    Next
                Else
                    AccettaIniDat = False
                End If
                If AccettaIniDat = True Then
                    ' Reached only when the record has a trigger event but every slot in both
                    ' lists is 255, so the notice flags an event with nothing attached.
                    Lista.AddError(LeggiStr(30, "PagErrori") & " " & i + 1 & ".   " & LeggiStr(33, "PagErrori"), 35, 2, CStr(i + 1), 0, 0)
                End If
            Next i

        Catch err As Exception
            ControllaErrori("Function ControllaValidita of Class StrAb")
            ' An exception makes the whole check fail.
            ControllaValidita = False
        End Try
    End Function
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
    End Sub
    Public Sub CompatibilitaLettura()
    End Sub

    ''' <summary>
    ''' With scrivi True the table is recreated with seven columns and exactly 20 rows are written
    ''' from strutt; with scrivi False every row of the existing table is read back. Any exception,
    ''' including a missing table, gives False.
    ''' </summary>
    Public Function SalvaLeggiDBAbilDiasabil(ByRef nometabella As String, ByRef ds As DataSet, ByVal strutt As Collection, ByVal scrivi As Boolean) As Boolean

        Try
            Dim i As Long
            Dim totrighe As Long
            Dim postTMP As Long


            ' creo la nuova tabella nel dataset
            Dim mydatatable As DataTable
            Dim myrow As DataRow
            Dim valuestr1, valuestr2 As String

            If scrivi = True Then
                mydatatable = ModulePrinc.ClsConf.RicreaTabella(nometabella, ds)

                ModulePrinc.ClsConf.AggiungiCampo("ID", GetType(Integer), mydatatable)                              ' aggiungo campo in tabella
                ModulePrinc.ClsConf.AggiungiCampo("evento", GetType(Integer), mydatatable)                              ' aggiungo campo in tabella
                ModulePrinc.ClsConf.AggiungiCampo("descrizione", GetType(String), mydatatable)                              ' aggiungo campo in tabella
                ModulePrinc.ClsConf.AggiungiCampo("azioniabil_H", GetType(String), mydatatable)
                ModulePrinc.ClsConf.AggiungiCampo("azioniabil_L", GetType(String), mydatatable)
                ModulePrinc.ClsConf.AggiungiCampo("azionidisabil_H", GetType(String), mydatatable)
                ModulePrinc.ClsConf.AggiungiCampo("azionidisabil_L", GetType(String), mydatatable)
            Else
                mydatatable = ds.Tables(nometabella)
            End If

            If scrivi = False Then
                totrighe = mydatatable.Rows.Count - 1
            Else
                ' Writing has a fixed row count, so strutt must hold at least 20 records or Item(i
                ' + 1) throws and the function returns False.
                totrighe = 19
            End If

            For i = 0 To totrighe  ' ciclo da 1 a 20 perchè la tabella ha massimo 20 righe
                If scrivi = True Then
                    ' scrittura su database
                    myrow = mydatatable.NewRow
                    'preleva l'i-esimo strutt
                    myrow.Item("ID") = i
                    ' ID stores the zero-based index, and reading maps it back to strutt item
                    ' ID+1.
                    myrow.Item("evento") = strutt.Item(i + 1).evento_abil_disabil.Value
                    myrow.Item("descrizione") = strutt.Item(i + 1).descrizione_abilit_disabil_assoc
                    ' The slot list is turned into two strings that end up in the _H and _L
                    ' columns; the disable list goes through the same path just below.
                    ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(valuestr1, valuestr2, strutt.Item(i + 1).abilitaz_associaz_da_evento, True)
                    myrow.Item("azioniabil_H") = valuestr1
                    myrow.Item("azioniabil_L") = valuestr2
                    ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(valuestr1, valuestr2, strutt.Item(i + 1).disabilitaz_associaz_da_evento, True)
                    myrow.Item("azionidisabil_H") = valuestr1
                    myrow.Item("azionidisabil_L") = valuestr2
                    mydatatable.Rows.Add(myrow)
                Else

                    ' Rows are matched by their ID, not by row position, so row order does not
                    ' matter. IDs past the end are ignored: with 20 records, ID 19 loads item 20
                    ' and ID 20 is skipped.
                    postTMP = CType(mydatatable.Rows(i).Item("ID"), Long)
                    If postTMP <= strutt.Count - 1 Then
                        strutt.Item(postTMP + 1).evento_abil_disabil.Value = ModulePrinc.ClsConf.LeggiCampoRecordset(mydatatable.Rows(i), "evento")
                        strutt.Item(postTMP + 1).descrizione_abilit_disabil_assoc = ModulePrinc.ClsConf.LeggiCampoRecordset(mydatatable.Rows(i), "descrizione")
                        ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(CType(ModulePrinc.ClsConf.LeggiCampoRecordset(mydatatable.Rows(i), "azioniabil_H"), String), CType(ModulePrinc.ClsConf.LeggiCampoRecordset(mydatatable.Rows(i), "azioniabil_L"), String), strutt.Item(postTMP + 1).abilitaz_associaz_da_evento, False)
                        ModulePrinc.ClsConf.ConvertiCollectionRENRILIO(CType(ModulePrinc.ClsConf.LeggiCampoRecordset(mydatatable.Rows(i), "azionidisabil_H"), String), CType(ModulePrinc.ClsConf.LeggiCampoRecordset(mydatatable.Rows(i), "azionidisabil_L"), String), strutt.Item(postTMP + 1).disabilitaz_associaz_da_evento, False)
                    End If
                End If
            Next i

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uses one routine for both directions: event bytes sit one per record from
    ''' "abil_disab_eventi", and each list sits 5 bytes per record from its own label. A label that
    ''' is not found (-1) skips that whole block.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Collection, ByRef scrivi As Boolean)
        Dim puntaappoggio As New UnsignedChar
        Dim i, j As Long
        Dim indappoggio As Long
        Dim Stringapp As String
        Dim Stringapp2 As String

        Try
            indappoggio = LocalMapSrec.cercaindy("abil_disab_eventi")
            If indappoggio <> -1 Then
                For i = 0 To 19
                    ' The value is copied into a temporary, read or written at the address, and
                    ' copied back; on writing, the record therefore keeps its own value.
                    puntaappoggio.Value = strutt.Item(i + 1).evento_abil_disabil.Value
                    LocalMapSrec.ScriviLeggiByteAddr(indappoggio, puntaappoggio, scrivi)
                    strutt.Item(i + 1).evento_abil_disabil.Value = puntaappoggio.Value
                    indappoggio = indappoggio + 1
                Next i
            End If

            If Not scrivi Then  ' lettura
                descrizione_abilit_disabil_assoc = ""
                indappoggio = LocalMapSrec.cercaindy("associaz_da_abilitare")
                If indappoggio <> -1 Then
                    For i = 0 To 19
                        LocalMapSrec.ScriviLeggiStringaAddr(indappoggio, Stringapp, 5, scrivi)
                        For j = 0 To 4
                            ' Each character of the 5-character block becomes one slot via Asc;
                            ' record i's block starts 5*i bytes after the label, so the third
                            ' record (i=2) is at label+10.
                            strutt.Item(i + 1).abilitaz_associaz_da_evento.Item(j) = Asc(Mid(Stringapp, j + 1, 1))
                        Next j
                        ' Steps to the next record's 5-byte block.
                        indappoggio = indappoggio + 5
                    Next i
                End If
                indappoggio = LocalMapSrec.cercaindy("associaz_da_disabilitare")
                If indappoggio <> -1 Then
                    For i = 0 To 19
                        LocalMapSrec.ScriviLeggiStringaAddr(indappoggio, Stringapp2, 5, scrivi)
                        For j = 0 To 4
                            strutt.Item(i + 1).disabilitaz_associaz_da_evento.Item(j) = Asc(Mid(Stringapp2, j + 1, 1))
                        Next j
                        indappoggio = indappoggio + 5
                    Next i
                End If
            Else
                indappoggio = LocalMapSrec.cercaindy("associaz_da_abilitare")
                If indappoggio <> -1 Then
                    For i = 0 To 19
                        Stringapp = ""
                        For j = 0 To 4
                            ' Chr turns each slot value (0 to 255) into one character, so the
                            ' string is exactly 5 characters long when the list has five slots.
                            Stringapp = Stringapp & Chr(strutt.Item(i + 1).abilitaz_associaz_da_evento.Item(j))
                        Next j
                        LocalMapSrec.ScriviLeggiStringaAddr(indappoggio, Stringapp, 5, scrivi)
                        indappoggio = indappoggio + 5
                    Next i
                End If
                indappoggio = LocalMapSrec.cercaindy("associaz_da_disabilitare")
                If indappoggio <> -1 Then
                    For i = 0 To 19
                        Stringapp2 = ""
                        For j = 0 To 4
                            Stringapp2 = Stringapp2 & Chr(strutt.Item(i + 1).disabilitaz_associaz_da_evento.Item(j))
                        Next j
                        LocalMapSrec.ScriviLeggiStringaAddr(indappoggio, Stringapp2, 5, scrivi)
                        indappoggio = indappoggio + 5
                    Next i
                End If
            End If

        Catch err As Exception
            ' Errors are reported, and any records already processed keep their new values.
            ControllaErrori("Sub WriteReadSrecord of Class StrAb")
        End Try
    End Sub

End Class
