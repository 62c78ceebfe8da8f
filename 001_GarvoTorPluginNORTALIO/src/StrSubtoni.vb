''' <summary>
''' Keeps one subtone code per slot in Subtono, and the value 39 marks a slot that is not
''' programmed. inizializza sizes the collection, SalvaLeggiDBSubtoni saves it to or loads it from a
''' table of ID and Subtoni rows, and WriteReadSrecord moves it to or from consecutive bytes of the
''' image, starting at the address named by nomevar. Errors go to Program.ControllaErrori and are
''' not raised. Call inizializza before the others, because New leaves the collection empty.
''' </summary>
Public Class StrSubtoni

    Public Subtono As CollectionRENRILIO
    Private Const NO_SUBTONO As Long = 39
    Public Sub New()

        Try

            Subtono = New CollectionRENRILIO 'creo l'oggetto della classe
            Clearall(    )

        Catch
            Program.ControllaErrori("Class_New of Class StrSubtoni")
        End Try
    End Sub

    Public Sub inizializza(ByVal NumMaxSub As Long)
        Try

            Dim a As Long

            Subtono.Clearall(    )
            For a = 0 To NumMaxSub - 1
                ' Every slot starts as NO_SUBTONO, so SubtonoProgrammato reports False until a
                ' value is loaded; with NumMaxSub 0 or less the collection stays empty.
                Subtono.Add(NO_SUBTONO, a)
            Next a

        Catch
            Program.ControllaErrori("Sub inizializza of Class StrSubtoni")
        End Try
    End Sub
    Public Sub Clearall()
        Try

            Subtono.Clearall(    )
        Catch
            Program.ControllaErrori("Sub Clearall of Class StrSubtoni")
        End Try
    End Sub
    Public Function SalvaLeggiDBSubtoni(ByRef nometabella As String, ByRef ds As DataSet, ByVal scrivi As Boolean, ByVal numSubt As Long) As Boolean
        Dim riga1 As DataTable
        Dim i As Long
        Dim K1 As Long
        Dim NumRig1 As Long
        Dim riga2 As DataRow

        Try
            If scrivi = True Then
                riga1 = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("ID", GetType(Int32), riga1)
                ClsConf.AggiungiCampo("Subtoni", GetType(Int32), riga1)
            Else
                riga1 = ds.Tables(nometabella)
            End If

            ' Reading visits every stored row, while writing makes numSubt rows with IDs 0 to
            ' numSubt - 1.
            If scrivi = False Then
                K1 = riga1.Rows.Count - 1
            Else
                K1 = numSubt - 1
            End If

            For NumRig1 = 0 To K1

                If scrivi = True Then
                    riga2 = riga1.NewRow

                    riga2("ID") = NumRig1 ' memorizzo l'ID

                    riga2("Subtoni") = Subtono.Item(NumRig1)

                    riga1.Rows.Add(riga2)

                Else
                    i = riga1.Rows(NumRig1).Item("ID") ' mi serve per il controllo della Count dei subtono
                    ' A row whose ID lies beyond the current count is skipped. For example, ID 40
                    ' is ignored when inizializza made 32 slots, so a table from a larger
                    ' configuration still loads.
                    If i < Subtono.Count Then
                        Subtono.Item(i) = ClsConf.LeggiCampoRecordset(riga1.Rows(NumRig1), "Subtoni")
                    End If
                End If
            Next NumRig1

            SalvaLeggiDBSubtoni = True
        Catch
            Program.ControllaErrori("Function SalvaLeggiDBSubtoni of Class StrSubtoni")
            SalvaLeggiDBSubtoni = False
            Exit Function

        End Try
    End Function
    '*************************************'
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef nomevar As String, ByRef scrivi As Boolean)

        Dim j As Long
        Dim k As Long
        Dim vettoreIndirizzi As UnsignedChar = New UnsignedChar


        ' Subtono ha una Count = lunghezza variante del numero di subtono previsto via software
        ' il Count va da 0 a lunghezza incrementale

        Try
            ' A name that cmaps to no address gives -1, and then no byte is moved in either
            ' direction.
            j = LocalMapSrec.cercaindy(nomevar)

            If j <> -1 Then
                ' There is one byte per slot, so slot k sits at address j + k.
                For k = 0 To Subtono.Count - 1
                    vettoreIndirizzi.Value = Subtono.Item(k)
                    LocalMapSrec.ScriviLeggiByteAddr(j, vettoreIndirizzi, scrivi)
                    ' The value is copied back in both directions: on reading the slot takes the
                    ' byte from the image, and on writing it keeps its own value.
                    Subtono.Item(k) = vettoreIndirizzi.Value
                    j += 1
                Next k
            End If

        Catch
            Program.ControllaErrori("Sub WriteReadSrecord of Class StrSubtoni")
        End Try
    End Sub
    '*************************************'
    Public Function SubtonoProgrammato(ByVal numSub As Long) As Boolean
        Dim SubtonoLetto As Long

        Try

            ' When the index fails, the error is reported and the function returns its default
            ' value, False.
            SubtonoLetto = Subtono.Item(numSub)
        Catch
            Program.ControllaErrori("Function SubtonoProgrammato of Class SubtonoProgrammato")
            Exit Function
        End Try

        If SubtonoLetto = NO_SUBTONO Then
            SubtonoProgrammato = False
        Else
            SubtonoProgrammato = True
        End If

    End Function
    '*************************************'
    Public Function ControllaValidita(ByVal Lista As ClsError) As Boolean
        ' No check is made here, so every set of subtones passes.
        ControllaValidita = True
    End Function
    '*************************************'
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        ' nulla
    End Sub
    '*************************************'
    Public Sub CompatibilitaLettura()

    End Sub

End Class
