''' <summary>Part of ModStampa: printing several pages together (FrmStampaLista).</summary>
Partial Module ModStampa

    ''' <summary>
    ''' Prints together the pages ticked in Lista. Each item is the name a page has in the tree
    ''' (its IDStringa in table ListaMenu, by table CfgTreeMenu of lng.dat); the page opens as from
    ''' the tree and its Stampa adds its table; then one FrmStampa shows them all. A page with no
    ''' Stampa adds nothing.
    ''' </summary>
    Public Sub StampaTutto(ByVal Lista As CheckedListBox)
        Dim ds As New DataSet
        Dim pagina As Object
        Dim aperta As Boolean
        For Each voce As Object In Lista.CheckedItems
            For Each riga As DataRow In rslingua.locds.Tables("CfgTreeMenu").Select("Enable <> 0 AND SuperU <=" & CStr(Superutente), "Ordine ASC")
                If LeggiStr(riga("IDStringa"), "ListaMenu") = CStr(voce) Then
                    ApriForm(CInt(riga("NumPag")), 0, 0, 0, False, False)
                    pagina = RitornaForm(CStr(riga("NumPag")), aperta)
                    Try
                        pagina.Stampa(ds, True)
                    Catch
                    End Try
                    Exit For
                End If
            Next
        Next
        If ds.Tables.Count > 0 Then
            Dim FormStampa As New FrmStampa
            FormStampa.inizializza(ds)
            FormStampa.ShowDialog(MdiFrmPrinc)
            FormStampa.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The end of a page's Stampa: adds the page's table to DSTotal and, unless SoloAdd, shows
    ''' DSTotal in FrmStampa over the page.
    ''' </summary>
    Friend Sub AggiungiEStampa(ByVal DSTotal As DataSet, ByVal tabella As DataTable, ByVal SoloAdd As Boolean, ByVal pagina As Form)
        DSTotal.Tables.Add(tabella)
        If Not SoloAdd Then
            Dim FormStampa As New FrmStampa
            FormStampa.inizializza(DSTotal)
            FormStampa.ShowDialog(pagina)
            FormStampa.Dispose()
        End If
    End Sub

End Module
