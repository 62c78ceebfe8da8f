''' <summary>
''' Holds two parallel lists of strings, visualizzazione_S and visualizzazione_I, which share the
''' same index for each entry. inizializza fills both lists with empty strings. The lists can then
''' be saved to or loaded from a DataSet table, or written to or read from a MapSrec, and each
''' transfer covers indexes 0 to 14. An entry counts as programmed when either of its two strings is
''' non-empty. Errors are handed to ControllaErrori instead of being raised to the caller.
''' </summary>
Public Class StrVisu

    ' Variabili del programma
    Public visualizzazione_S As CollectionRENRILIO
    Public visualizzazione_I As CollectionRENRILIO
    ' Constanti del programma
    Const STRINGASTART = ""

    ' Sub e Funzioni del programma
    Public Sub New()
        Try

            visualizzazione_S = New CollectionRENRILIO
            visualizzazione_I = New CollectionRENRILIO
            ' Clearall calls into both collections, so it must run only after both have been
            ' created.
            Clearall()

        Catch
            ControllaErrori("Class_New of Class StrVisu")
        End Try

    End Sub
    Public Sub Clearall()
        Try

            visualizzazione_S.Clearall()
            visualizzazione_I.Clearall()

        Catch
            ControllaErrori("Sub Clearall of Class StrVisu")
        End Try
    End Sub

    Public Sub ClonaSingolo(ByVal Destinazione As StrVisu, ByVal IndiceOriginale As Long, ByVal IndiceDestinazione As Long)
        Try

            Destinazione.visualizzazione_S.Item(IndiceDestinazione) = visualizzazione_S.Item(IndiceOriginale)
            Destinazione.visualizzazione_I.Item(IndiceDestinazione) = visualizzazione_I.Item(IndiceOriginale)

        Catch
            ControllaErrori("Sub ClonaSingolo of Class StrVisu")
        End Try
    End Sub
    Public Sub inizializza(ByVal NumeroMax As Long)
        Try
            Clearall()
            ' With NumeroMax = 15, this adds indexes 0 through 14, which are the indexes the save
            ' and transfer routines use.
            For i As Long = 0 To NumeroMax - 1
                visualizzazione_S.Add(STRINGASTART, i)
                visualizzazione_I.Add(STRINGASTART, i)
            Next
        Catch
            ControllaErrori("Sub inizializza of Class StrVisu")
        End Try
    End Sub
    Public Function SalvaLeggiDBVisu(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        Try
            Dim tbl As DataTable
            Dim limite As Long
            Dim row As DataRow
            Dim i As Long, id As Long
            If scrivi Then
                ' When writing, the table is recreated from scratch and given three columns before
                ' any rows are added, so rows left from earlier saves are discarded.
                tbl = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Integer), tbl)
                ClsConf.AggiungiCampo("visualizzazione_S", GetType(String), tbl)
                ClsConf.AggiungiCampo("visualizzazione_I", GetType(String), tbl)
            Else
                tbl = ds.Tables(nometabella)
            End If
            If Not scrivi Then
                limite = tbl.Rows.Count - 1
            Else
                ' When writing, exactly 15 rows (IDs 0 to 14) are produced, so both lists must
                ' already hold at least 15 items.
                limite = 14
            End If
            For i = 0 To limite
                If scrivi Then
                    row = tbl.NewRow
                    row.Item("ID") = i
                    row.Item("visualizzazione_S") = visualizzazione_S.Item(i)
                    row.Item("visualizzazione_I") = visualizzazione_I.Item(i)
                    tbl.Rows.Add(row)

                Else
                    ' When reading, each row goes to the index stored in its ID column, not to its
                    ' row position. IDs that reach past the current Count are skipped, so the
                    ' lists are never extended.
                    id = CLng(tbl.Rows(i)("ID"))
                    If id < visualizzazione_S.Count Then
                        visualizzazione_S.Item(id) = ClsConf.LeggiCampoRecordset(tbl.Rows(i), "visualizzazione_S")
                    End If
                    If id < visualizzazione_I.Count Then
                        visualizzazione_I.Item(id) = ClsConf.LeggiCampoRecordset(tbl.Rows(i), "visualizzazione_I")
                    End If

                End If
            Next i
            SalvaLeggiDBVisu = True
        Catch
            ControllaErrori("Function SalvaLeggiDBVisu of Class StrVisu")
            ' A False result means ControllaErrori has already handled the failure, and the table
            ' may be only partly written or read.
            SalvaLeggiDBVisu = False
        End Try
    End Function

    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef scrivi As Boolean)
        Try
            Dim i As Long
            Dim rigaS, rigaI As Long
            Dim str_tmp As String

            ' cercaindy returns -1 when the named entry is missing, and in that case this block is
            ' skipped.
            rigaS = LocalMapSrec.cercaindy("VISU_GENER0")
            If rigaS <> -1 Then
                For i = 0 To 14
                    ' A Nothing item is replaced with an empty string before the transfer.
                    If IsNothing(visualizzazione_S.Item(i)) Then
                        visualizzazione_S.Item(i) = ""
                    End If
                    str_tmp = visualizzazione_S.Item(i)
                    ' str_tmp is passed in both directions. When writing, it supplies the text.
                    ' When reading, it comes back changed and is stored again on the next line.
                    LocalMapSrec.ScriviLeggiStringaDaVisuAddr(rigaS, str_tmp, 21, scrivi)
                    visualizzazione_S.Item(i) = str_tmp
                    ' Each of the 15 entries takes 21 positions, so entry 2 starts at rigaS + 42.
                    rigaS = rigaS + 21
                Next
            End If

            rigaI = LocalMapSrec.cercaindy("VISU_GENER1")
            If rigaI <> -1 Then
                For i = 0 To 14
                    If IsNothing(visualizzazione_I.Item(i)) Then
                        visualizzazione_I.Item(i) = ""
                    End If
                    str_tmp = visualizzazione_I.Item(i)
                    LocalMapSrec.ScriviLeggiStringaDaVisuAddr(rigaI, str_tmp, 21, scrivi)
                    visualizzazione_I.Item(i) = str_tmp
                    rigaI = rigaI + 21
                Next
            End If
        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrVisu")
        End Try
    End Sub

    Public Function VisuProgrammato(ByVal NumVisu As Long) As Boolean

        Dim Rigai As String
        Dim RigaS As String

        Try
            RigaS = visualizzazione_S.Item(NumVisu)
            Rigai = visualizzazione_I.Item(NumVisu)
        Catch
            ControllaErrori("Function VisuProgrammato of Class StrVisu")
        End Try
        ' If Item threw above, both locals stay Nothing, and VB's string = treats Nothing as "".
        ' The function then returns False.
        If Rigai = STRINGASTART And RigaS = STRINGASTART Then
            VisuProgrammato = False
        Else
            VisuProgrammato = True
        End If


    End Function
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean

        ControllaValidita = True
    End Function
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
    End Sub
    Public Sub CompatibilitaLettura()
    End Sub
    Public Function ControllaSePresent(ByVal rigatmp As Long) As Boolean
        Try
            ' Trim makes a whitespace-only pair count as absent. When an exception is caught, the
            ' function returns False, the Boolean default.
            If Trim(visualizzazione_S.Item(rigatmp)) = "" And Trim(visualizzazione_I.Item(rigatmp)) = "" Then
                ControllaSePresent = False
            Else
                ControllaSePresent = True
            End If
        Catch
            ControllaErrori("Function ControllaSePresent of Class StrVisu")
        End Try
    End Function

End Class
