''' <summary>
''' View of a firmware image (MapSrec) opened from FrmPuls: every symbol of its map, by address,
''' with its length and the first bytes (up to 16) the S-record holds there, in hex. An image not
''' loaded shows an empty list.
''' </summary>
Public Class FrmMapSrec
    Inherits System.Windows.Forms.Form

    Private Const nometabpag As String = "PagMapSrec"
    Private Const MaxByte As Integer = 16

    Friend TblMap As GridEx

    Public Sub New()
        MyBase.New()
        TblMap = CreaGriglia("TableMap", New Integer() {260, 90, 70, 420}, 0)
        TblMap.Dock = DockStyle.Fill
        Controls.Add(TblMap)
        IntestaGriglia(TblMap, LeggiStr(2, nometabpag), LeggiStr(3, nometabpag), LeggiStr(4, nometabpag), LeggiStr(5, nometabpag))
        Text = LeggiStr(1, nometabpag)
        TblMap.CaptionText = Text
        Size = New Size(900, 550)
    End Sub

    Public Sub inizializza(ByVal ms As MapSrec)
        Dim tabella As DataTable = TabellaGriglia(TblMap)
        Dim simboli As New CollectionRENRILIO
        Dim nome, contenuto As String
        Dim indirizzo, lunghezza, n As Long
        Dim i, k As Integer
        tabella.Rows.Clear()
        If Not ms.Caricato Then Exit Sub
        ms.map.CreateListVar(simboli, 0)
        For i = 0 To simboli.Count - 1
            nome = Split(CStr(simboli.Item(i)), " ")(0)
            indirizzo = ms.map.CercaCostante(nome, lunghezza)
            n = lunghezza
            If n <= 0 Or n > MaxByte Then n = MaxByte
            contenuto = ""
            ms.srec.LeggiStringSrec(contenuto, indirizzo, n)
            tabella.Rows.Add(New Object() {nome, Hex(indirizzo), CStr(lunghezza), ""})
            For k = 1 To Len(contenuto)
                tabella.Rows(tabella.Rows.Count - 1).Item(3) &= Hex(Asc(Mid(contenuto, k, 1))).PadLeft(2, "0"c) & " "
            Next
        Next
    End Sub

End Class
