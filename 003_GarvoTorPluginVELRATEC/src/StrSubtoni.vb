Imports System
Imports System.Windows.Forms
Imports System.Data
Public Class StrSubtoni

    'Attributi 
    Public Subtono As CollectionRENRILIO
    ''' <summary>
    ''' A slot holding this value counts as not programmed.
    ''' </summary>
    Private Const NO_SUBTONO As Long = 39

    ' Metodi pubblici 
    '---------------------------------------------------------------------------------------
    ' Date      : 19/01/2004 
    ' DescriÂ©Â©zione: Costruttore della struttura
    '---------------------------------------------------------------------------------------
    Public Sub New()
        Try
            Subtono = New CollectionRENRILIO()

            ' The list starts empty until inizializza is called.
            Clearall()
        Catch
            ControllaErrori("Class_New of Class StrSubtoni")
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    ' Date      : 19/01/2004 
    ' DescriÂ©Â©zione: Inizializza il numero massimo di subtoni programmabili
    '------------------------
    Public Sub inizializza(ByVal NumMaxSub As Long)
        Dim i As Long
        Try
            Subtono.Clearall()
            ' Slots get keys 0 to NumMaxSub-1, all unset. With NumMaxSub of 0 or less the list
            ' stays empty.
            For i = 0 To (NumMaxSub - 1)
                Subtono.Add(NO_SUBTONO, i)
            Next

        Catch
            ControllaErrori("Sub inizializza of Class StrSubtoni")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    ' Date      : 19/01/2004 
    ' DescriÂ©Â©zione: Rimuove tutti gli elementi dalla struttura
    '------------------------
    Public Sub Clearall()
        Try
            Subtono.Clearall()
        Catch
            ControllaErrori("Sub Clearall of Class StrSubtoni")
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    ' Date      : 20/01/2004 
    ' DescriÂ©Â©zione: Legge o scrive i dati sul Dataset date
    'Paramentri : nometabella        nome della tabella da legger/scrivere
    '             ds                 DataSet da dove leggere o nel quale scrivere
    '             scrivi             se true il programma scrive sul Dataset
    '                                se false il programma legge il Dataset
    '             NumSubt            numero di elementi da salvare (solo se scrivi = true)
    'Ritorna    : false se c'è stato un errore
    Public Function SalvaLeggiDBSubtoni(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean, ByVal numSubt As Long) As Boolean
        Dim LastRow As Long ' appoggio per lettura e scrittura
        Dim l As Long 'contatore
        Dim T As DataTable
        Dim LastRowTot As Long
        Dim r As DataRow
        Try
            ' Imposta la tabella 
            '---------------------------------------------------------------------------------------------------
            If scrivi = True Then
                ' The table is rebuilt with both columns before any row is added, so earlier rows
                ' never survive a save.
                T = ClsConf.RicreaTabella(nometabella, ds)

                ClsConf.AggiungiCampo("ID", GetType(Integer), T)
                ClsConf.AggiungiCampo("Subtoni", GetType(Integer), T)
            Else
                T = ds.Tables(nometabella)
            End If
            ' Salva o Legge il DataTable
            '---------------------------------------------------------------------------------------------------
            If scrivi = False Then
                LastRowTot = T.Rows.Count - 1
            Else
                ' On write, numSubt sets how many slots are saved, not Subtono.Count. With numSubt
                ' 0 the table is recreated but gets no rows.
                LastRowTot = numSubt - 1
            End If
            For l = 0 To LastRowTot
                If scrivi = True Then
                    r = T.NewRow()
                    r.Item("ID") = l
                    r.Item("Subtoni") = Subtono.Item(l)
                    T.Rows.Add(r)
                Else
                    ' Rows are matched to slots by their ID column, not by row order. IDs at or
                    ' above Subtono.Count are skipped, so inizializza must size the list before a
                    ' read. Slots with no row keep NO_SUBTONO.
                    LastRow = T.Rows(l).Item("ID")
                    If LastRow < Subtono.Count Then
                        Subtono.Item(LastRow) = ClsConf.LeggiCampoRecordset(T.Rows(l), "Subtoni")
                    End If
                End If
            Next


            SalvaLeggiDBSubtoni = True
        Catch
            ControllaErrori("Function SalvaLeggiDBSubtoni of Class StrSubtoni")
            SalvaLeggiDBSubtoni = False
        End Try
    End Function
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef nomevar As String, _
        ByRef scrivi As Boolean)
        Dim ContaSubtono As Long 'contatore 
        Dim indiceSub As Long
        Dim appo As UnsignedChar

        Try
            appo = New UnsignedChar()
            ' -1 means nomevar has no address in the map, and nothing is transferred.
            indiceSub = LocalMapSrec.cercaindy(nomevar)
            If indiceSub <> -1 Then
                ' Each sub-tone uses one byte at consecutive addresses from the found start. For
                ' example, a start of 100 with 8 slots covers 100 to 107.
                For ContaSubtono = 0 To (Subtono.Count - 1)
                    ' appoggio Subtono
                    appo.Value = Subtono.Item(ContaSubtono)

                    ' scrivi/leggi
                    LocalMapSrec.ScriviLeggiByteAddr(indiceSub, appo, scrivi)

                    ' salvo appoggio Subtono
                    Subtono.Item(ContaSubtono) = appo.Value
                    indiceSub = indiceSub + 1
                Next
            End If
        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrSubtoni")
        End Try
    End Sub
    '---------------------------------------------------------------------------------------
    ' Date      : 20/01/1998 
    ' DescriÂ©©zione: Ritorna TRUE se il subtono e' programmato
    '------------------------
    Public Function SubtonoProgrammato(ByVal numSub As Long) As Boolean
        Try
            ' If the lookup fails, the error is reported and the function returns False, since no
            ' value was assigned.
            If Subtono.Item(numSub) <> NO_SUBTONO Then
                SubtonoProgrammato = True
            Else
                SubtonoProgrammato = False
            End If
        Catch
            ControllaErrori("Function SubtonoProgrammato of Class SubtonoProgrammato")
        End Try
    End Function

    '---------------------------------------------------------------------------------------
    ' Date      : 25/01/06
    'Ritorna: TRUE se si tutti i controlli vanno bene
    'Se ci sono errori vengono segnalati agg. un record alla class Lista
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean

        ControllaValidita = True

    End Function

    '---------------------------------------------------------------------------------------
    ' Date      : 25/01/06
    'Aggiorna la classe con tutte le proprieta' della classe precedente (no default)
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

    End Sub

    '---------------------------------------------------------------------------------------
    ' Date      : 25/01/06
    'Funzione inserita per compatibilità con versione < 2.00.20
    Public Sub CompatibilitaLettura()

    End Sub
End Class
