''' <summary>
''' Keeps two parallel lists of eight strings, ListaMezzi and CodiceMezzi, seeded with defaults from
''' the PagTarga string table, and moves them to and from a DataSet table and an S-record map. Entry
''' n of each list belongs to the same slot: the two are written together as row n of the table and
''' as the n-th field of the map. Clearall, also reached through inizializza, must run before either
''' read path, because both assign by index and need eight existing entries.
''' </summary>
Public Class StrTarga
    Public ListaMezzi As New System.Collections.Specialized.StringCollection
    Public CodiceMezzi As New System.Collections.Specialized.StringCollection

    Private Const nometabpag As String = "PagTarga"

    Public Sub Clearall()
        ListaMezzi.Clear()
        CodiceMezzi.Clear()
        For lng1 As Integer = 0 To 7
            ' Defaults use keys 1000 to 1007 for ListaMezzi and 2000 to 2007 for CodiceMezzi.
            ' Codes are trimmed; names are not.
            ListaMezzi.Add(LeggiStr(1000 + lng1, nometabpag))
            CodiceMezzi.Add(Trim(LeggiStr(2000 + lng1, nometabpag)))
        Next
    End Sub

    Public Sub inizializza()
        Clearall()
    End Sub
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)


    End Sub
    Public Sub CompatibilitaLettura()


    End Sub
    Public Function SalvaLeggiDBTarga(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean
        Dim largh As Long
        Dim j As Integer
        Dim dt As Data.DataTable
        Dim NuovaRiga As DataRow

        Try


            If scrivi = True Then
                dt = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ListMezzi", GetType(String), dt)
                ClsConf.AggiungiCampo("CodMezzi", GetType(String), dt)
            Else
                dt = ds.Tables(nometabella)

            End If
            If scrivi = False Then
                If IsNothing(dt) Then
                    ' A missing table is not an error: the lists keep their current contents and
                    ' True is returned.
                    Return True
                End If
                ' Rows are mapped by position, not by a key column. A table with more than eight
                ' rows makes Item(j) throw, which is reported and returns False.
                largh = dt.Rows.Count - 1
            Else
                largh = 7
            End If

            For j = 0 To largh
                If scrivi = True Then
                    NuovaRiga = dt.NewRow
                    NuovaRiga("ListMezzi") = ListaMezzi.Item(j)
                    NuovaRiga("CodMezzi") = CodiceMezzi.Item(j)

                    dt.Rows.Add(NuovaRiga)

                Else 'legge dalla tabella
                    If j < dt.Rows.Count Then
                        ListaMezzi.Item(j) = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "ListMezzi")
                        CodiceMezzi.Item(j) = ClsConf.LeggiCampoRecordset(dt.Rows.Item(j), "CodMezzi")

                    End If
                End If
            Next j
            Return True
        Catch
            ControllaErrori("Function SalvaLeggiDBTarga of Class StrTarga")
            Return False
        End Try

    End Function

    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef scrivi As Boolean)

        Dim recnum As Int64
        Dim cntr1 As Int64
        Try
            recnum = LocalMapSrec.cercaindy("lista_mezzi")


            ' A firmware whose map lacks the tag (-1) gets nothing, as in StrSMS.
            If recnum <> -1 Then
                For cntr1 = 0 To 7
                    ' Names occupy consecutive 20-character fields starting at the address found
                    ' for lista_mezzi, so slot 3 starts at recnum + 60.
                    LocalMapSrec.ScriviLeggiStringaDaVisuAddr(recnum, ListaMezzi.Item(cntr1), 20, scrivi)
                    recnum = recnum + 20
                Next
            End If

            recnum = LocalMapSrec.cercaindy("lettera_mezzi")

            If recnum <> -1 Then
                For cntr1 = 0 To 7
                    ' Codes are one character each, stored in eight consecutive positions.
                    LocalMapSrec.ScriviLeggiStringaDaVisuAddr(recnum, CodiceMezzi.Item(cntr1), 1, scrivi)
                    recnum = recnum + 1
                Next
            End If

        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrTarga")

        End Try
    End Sub

End Class
