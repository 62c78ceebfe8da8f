' Shows a grid with one editable row for each timer slot that the language string file enables,
' out of 26 slots numbered 0 to 25. inizializza reads each slot's Enable, Min and Max values from
' that file, maps each slot to a grid row, and adds one numbered row per enabled slot. Aggiorna
' then fills the rows from the StrTimer passed in. The text-changed and cell-changed handlers turn
' the current grid row back into a slot number, cap its value at Max, and round it down to a
' multiple of Min. They write the result to both the structure and the grid. inizializza must run
' first, because it sizes the arrays and sets localstrutt, FrmPadre and riga.
Partial Public Class FrmTimer
    Const nometabpag = "Timer"

    'Modifiche 
    '-------------------------------------
    '1)Campi con le trattine azzerati
    '2)Modificato su valore max a campo successivo 
    '3)Problema sui valori non selezionati lasciati a max 
    '4)Cambiato il metodo di dato il massimo di ore e minuti 

    Private localstrutt As StrTimer
    ''' <summary>
    ''' Grid row being edited; EseguiAzioniCambioCella sets it, and the text-changed handler reads
    ''' it to find the slot.
    ''' </summary>
    Private riga As Integer
    Private AbilitaRedim As Boolean
    ''' <summary>
    ''' Untyped and late bound; inizializza sets it to MdiParent, and Escape calls RisettaFuoco on
    ''' it.
    ''' </summary>
    Private FrmPadre
    Private ListaTimerEnable() As Boolean
    ''' <summary>
    ''' For each slot, its grid row, or -1 when the slot is disabled.
    ''' </summary>
    Private ListaTimerindex() As Integer
    Private TabellaMax() As Integer
    Private TabMinimo() As Integer

    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Call ImpostazioniBaseDataGrid(TblTimer)
        TblTimer.TableStyles(0).PreferredRowHeight = 30
        TblTimer.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke
        Call GestForm.AggiungiFormDaLista(Me)

    End Sub

    Private Sub FrmTimer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 holds the row number, so focus starts on column 1, the value column.
        If TblTimer.CurrentCell.ColumnNumber = 0 Then
            TblTimer.CurrentCell = New DataGridCell(TblTimer.CurrentCell.RowNumber, 1)
        End If

    End Sub

    Private Sub FrmTimer_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmTimer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Public Sub inizializza(ByVal strutt As StrTimer)


        Dim cntquerystring As Int64


        Dim newrigaTable As DataRow
        Dim oggia As Int64
        Dim oggiTemp As DataGridCell

        Dim rowtmp As Int64
        Dim strGruppoIniFileLang As String
        Dim cntrighe As Int64

        Dim objstrling As New RdBStringhe
        objstrling.InizializzaDbStr(DirCorrente & "lng.dat", 3, lingua)
        ' Each array gets 26 entries, indices 0 to 25; ReDim drops earlier contents, so a second
        ' call rebuilds everything.
        ReDim Me.ListaTimerEnable(25)
        ReDim Me.TabellaMax(25)
        ReDim Me.TabMinimo(25)
        ReDim Me.ListaTimerindex(25)
        rowtmp = 0
        cntrighe = 0
        For cntquerystring = 0 To 25
            ' Slot n reads key 100+n in the Timer section of the string file.
            Me.ListaTimerEnable(cntquerystring) = objstrling.LeggiCampo(100 + cntquerystring, nometabpag, "Enable")
            Me.TabMinimo(cntquerystring) = objstrling.LeggiCampo(100 + cntquerystring, nometabpag, "Min")
            Me.TabellaMax(cntquerystring) = objstrling.LeggiCampo(100 + cntquerystring, nometabpag, "Max")
            ' For example, if slots 0 and 2 are enabled and slot 1 is not, the map is 0→0, 1→-1,
            ' 2→1.
            Me.ListaTimerindex(cntquerystring) = rowtmp
            If Me.ListaTimerEnable(cntquerystring) = True Then

                rowtmp = rowtmp + 1
            Else
                Me.ListaTimerindex(cntquerystring) = -1
            End If

        Next

        ' Visible numbering starts at 1.
        rowtmp = 1




        ' Clearing first keeps repeated calls from adding duplicate rows.
        DTTimer.Rows.Clear()

        For cntquerystring = 0 To 25
            If Me.ListaTimerEnable(cntquerystring) = True Then

                newrigaTable = DTTimer.NewRow

                newrigaTable(0) = rowtmp.ToString
                DTTimer.Rows.Add(newrigaTable)

                rowtmp = rowtmp + 1
            End If

        Next
        riga = 0

        localstrutt = strutt
        FrmPadre = Me.MdiParent

        Me.Text = LeggiStr(50, nometabpag)
        Me.TblTimer.CaptionText = LeggiStr(30, nometabpag)

        If Not Me.DSTimer.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            Me.DSTimer.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(30, nometabpag))
        End If
        ' The grid is hidden while it is filled; the row saved just below is restored afterwards,
        ' because Aggiorna moves to row 0.
        Me.TblTimer.Visible = False


        oggiTemp = TblTimer.CurrentCell
        oggia = oggiTemp.RowNumber
        Me.TblTimer.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(00, nometabpag)
        Me.TblTimer.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(01, nometabpag)
        Me.TblTimer.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(02, nometabpag)
        Me.TblTimer.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(04, nometabpag)


        Call AssegnaHelp(Me, Me.HelpProvider1, "Timer.htm")
        Call Aggiorna()
        Me.TblTimer.CurrentRowIndex = oggia

        Me.TblTimer.Visible = True


    End Sub

    ''' <summary>
    ''' Linear search for the first slot mapped to the given grid row; if no slot matches, the
    ''' function returns Integer's default, 0.
    ''' </summary>
    Private Function RitornaIndiceReale(ByVal indiceTabella As Integer) As Integer
        Dim cntIndiceReale As Integer
        For cntIndiceReale = 0 To 25
            If ListaTimerindex(cntIndiceReale) = indiceTabella Then
                Return cntIndiceReale

            End If
        Next

    End Function

    Public Sub Aggiorna()
        Dim indiceRigaSelezionata As Integer

        Dim indiceReale As Integer = 0
        Dim cntContaDaUnoRighe As Integer = 0
        ' The row counter advances only on enabled slots, so the nth enabled slot fills row n; its
        ' label comes from key 100+slot.
        For indiceReale = 0 To localstrutt.Timer.Count - 1
            If ListaTimerindex(indiceReale) <> -1 Then
                DTTimer.Rows(cntContaDaUnoRighe).Item(0) = CStr(cntContaDaUnoRighe + 1)
                DTTimer.Rows(cntContaDaUnoRighe).Item(1) = localstrutt.Timer.Item(indiceReale)
                DTTimer.Rows(cntContaDaUnoRighe).Item(2) = LeggiStr(20, nometabpag)
                DTTimer.Rows(cntContaDaUnoRighe).Item(3) = LeggiStr(indiceReale + 100, nometabpag)
                cntContaDaUnoRighe = cntContaDaUnoRighe + 1

            End If


        Next


        TblTimer.CurrentRowIndex = 0


    End Sub

    ''' <summary>
    ''' Adds a printable copy of the timer table to DSTotal; when SoloAdd is True it only adds the
    ''' table, so the caller can gather several tables before one print dialog.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean) 'Modifica

        Dim tbltemp As New DataTable

        'Imposta una Tabella 
        tbltemp = AdattaDSaStampa(Me.DSTimer, Me.TblTimer).Tables(0).Copy
        DSTotal.Tables.Add(tbltemp)
        If Not SoloAdd Then
            Dim myform As New FrmStampa
            myform.inizializza(DSTotal)
            myform.ShowDialog(Me)
            myform.Dispose()
        End If

    End Sub

    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, _
                                ByVal PosizIndice As Object)


    End Sub

    ''' <summary>
    ''' Keeps only the characters '0' to '9' (codes 48 to 57), and Val drops leading zeros. For
    ''' example, "a0b12" becomes "012" and then "12"; text with no digits returns "0".
    ''' </summary>
    Private Function SoloNumeri(ByVal StringaConv As String) As String


        Dim cntstring As Integer
        Dim ascii As Integer
        Dim StringaFin As String = ""
        For cntstring = 1 To Len(StringaConv)
            ascii = Asc(Mid(StringaConv, cntstring, 1))
            If ascii >= 48 And ascii <= 57 Then
                StringaFin = StringaFin & Mid(StringaConv, cntstring, 1)
            End If
        Next
        StringaConv = StringaFin
        If IsNumeric(StringaConv) Then
            StringaConv = Val(StringaConv)
        Else
            StringaConv = "0"
        End If
        Return StringaConv

    End Function

    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet
        Dim newds As New DataSet
        ' Works on a copy, so the column names added for printing leave the live dataset
        ' unchanged.
        newds = ds.Copy
        AddColumnNameaDataSet(newds, dt)


        Return newds

    End Function



    Private Sub EMCEditTextBoxColumn2_TextChanged(ByVal Value As String) Handles EMCEditTextBoxColumn2.TextChanged
        Dim indiceTemp As Integer
        indiceTemp = RitornaIndiceReale(riga)
        Dim valoreTesto As String
        ' Non-numeric text keeps the stored value, which is then clamped again.
        If IsNumeric(Value) Then
            valoreTesto = Value
        Else
            valoreTesto = localstrutt.Timer.Item(indiceTemp)
        End If


        localstrutt.Timer.Item(indiceTemp) = Val(valoreTesto)
        If indiceTemp <= UBound(Me.TabellaMax) Then

            ' Caps the value at Max, then rounds it down to a multiple of Min. For example, with
            ' Max 90 and Min 15, typing 100 gives 90, and typing 50 gives 50 - 5 = 45.
            If (localstrutt.Timer.Item(indiceTemp) > Me.TabellaMax(indiceTemp)) Then localstrutt.Timer.Item(indiceTemp) = Me.TabellaMax(indiceTemp)
            localstrutt.Timer.Item(indiceTemp) = localstrutt.Timer.Item(indiceTemp) - (localstrutt.Timer.Item(indiceTemp) Mod Me.TabMinimo(indiceTemp))

        Else
            ' Slots beyond the arrays' upper bound are forced to 0.
            localstrutt.Timer.Item(indiceTemp) = 0
        End If
        ' Writes the adjusted value back, so the grid shows what was stored rather than what was
        ' typed.
        DTTimer.Rows(riga).Item(1) = localstrutt.Timer.Item(indiceTemp)
        TblTimer.Refresh()

    End Sub
    Private Sub EseguiAzioniCambioCella()
        Dim string1 As String
        Dim string2 As String
        Dim indiceTemp As Integer
        ' riga is updated before the lookup, so later text changes apply to the newly selected
        ' row.
        riga = TblTimer.CurrentCell.RowNumber

        indiceTemp = RitornaIndiceReale(riga)

        ' Only column 1 can be edited; any other column is redirected to it.
        If TblTimer.CurrentCell.ColumnNumber <> 1 Then
            TblTimer.CurrentCell = New DataGridCell(TblTimer.CurrentCell.RowNumber, 1)

        End If

        ' The same cap and rounding are applied to the row just entered, so a stored value is
        ' normalized even if nobody types in it.
        If indiceTemp <= UBound(Me.TabellaMax) Then

            If (localstrutt.Timer.Item(indiceTemp) > Me.TabellaMax(indiceTemp)) Then localstrutt.Timer.Item(indiceTemp) = Me.TabellaMax(indiceTemp)
            localstrutt.Timer.Item(indiceTemp) = localstrutt.Timer.Item(indiceTemp) - (localstrutt.Timer.Item(indiceTemp) Mod Me.TabMinimo(indiceTemp))

        Else
            localstrutt.Timer.Item(indiceTemp) = 0
        End If
        DTTimer.Rows(riga).Item(1) = localstrutt.Timer.Item(indiceTemp)
        riga = TblTimer.CurrentRowIndex

        ' The legend shows title string 5 and the slot's description at key 100+slot.
        Call ImpostaStileLegenda(Me.RichTextBox1, LeggiStr(5, nometabpag), LeggiStr(indiceTemp + 100, nometabpag))
    End Sub
    Private Sub TblTimer_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblTimer.CurrentCellChanged
        ' Every move within the grid comes through here.
        EseguiAzioniCambioCella()

    End Sub


End Class
