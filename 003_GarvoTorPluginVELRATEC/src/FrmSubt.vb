''' <summary>
''' A grid form that shows two lists of index values, from the StrSubtoni structures passed to
''' inizializza, as text: the LocalStruttEnc list in column 1 and the LocalStruttDec list in column
''' 2, each index turned into text through ModulePrinc.listasub. The constructor builds 20 rows, so
''' at most the first 20 entries of each list appear. inizializza must run before the grid is
''' edited, because it stores both structures and the parent form that Escape uses, then fills the
''' table through Aggiorna. A combo change in either column writes the chosen index into the stored
''' structure's list and into the row text. Stampa copies the table, drops rows where both columns
''' read "NONE", and adds the result to a shared DataSet for printing.
''' </summary>
Public Class FrmSubt
    Const nometabpag = "PagSubtoni"
    Public Const TablePrintable As Boolean = True
    Dim LocalStruttEnc As StrSubtoni
    Dim LocalStruttDec As StrSubtoni
    Dim riga As Integer
    Dim colonna As Integer
    Dim AbilitaRedim As Boolean
    Dim FrmPadre As Object
    Public GiaAttivato As Boolean

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        Dim r As DataRow
        Dim i As Integer
        ' Column 0 gets 0 to 19 as first text; CaricaTabella later overwrites it with 1-based
        ' numbers and puts captions on the first two rows.
        For i = 0 To 19
            r = DTSubt.NewRow
            r(0) = CStr(i)
            DTSubt.Rows.Add(r)
        Next
        ImpostazioniBaseDataGrid(TblSubt)
        AggiungiFormDaLista(Me)
    End Sub

    Private Sub FrmSubt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape hands focus back to the MDI parent stored by inizializza; the call is
            ' late-bound because FrmPadre is typed as Object.
            FrmPadre.RisettaFuoco()
            Exit Sub
        End If
        e.Handled = False
        Exit Sub
    End Sub

    Private Sub FrmSubt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then

        Else
            Exit Sub
        End If
    End Sub

    Private Sub FrmSubt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Me.Text = LeggiStr(50, nometabpag)
        ' Both combo columns get the same items in the same order, so a combo index equals the
        ' listasub index kept in the structures.
        For i = 0 To UBound(ModulePrinc.listasub)
            RenrilioComboBoxColumn2.ComboBx.Items.Add(ModulePrinc.listasub(i))
            RenrilioComboBoxColumn3.ComboBx.Items.Add(ModulePrinc.listasub(i))
        Next
        riga = 0
        colonna = 0
        ' Column 0 holds only labels, so the cursor starts in column 1 of the current row.
        If TblSubt.CurrentCell.ColumnNumber = 0 Then
            TblSubt.CurrentCell = New DataGridCell(TblSubt.CurrentCell.RowNumber, 1)
        End If
    End Sub
    Private Sub FrmSubt_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
        RimuoviFormDaLista(Me)
    End Sub
    Public Sub inizializza(ByRef struttenc As StrSubtoni, ByRef struttdec As StrSubtoni)
        LocalStruttEnc = struttenc
        LocalStruttDec = struttdec
        FrmPadre = Me.MdiParent
        TblSubt.CaptionText = LeggiStr(21, nometabpag)
        ' The caption is added only when the key is absent, so a second call to inizializza does
        ' not fail on a duplicate key.
        If Not DSSubt.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            DSSubt.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(21, nometabpag))
        End If
        TblSubt.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(0, nometabpag)
        TblSubt.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(1, nometabpag)
        TblSubt.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(2, nometabpag)
        AssegnaHelp(Me, HelpProvider1, "Subtoni.htm")

        Me.Aggiorna()
        EseguiComandiCambioCella()
    End Sub
    Public Sub Aggiorna()
        Me.CaricaTabella()
    End Sub
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim tbconappo As New DataTable
        ' The filtering works on a copy, so the on-screen table keeps all its rows.
        tbconappo = AdattaDSaStampa(DSSubt, TblSubt).Tables(0).Copy
        DSTotal.Tables.Add(tbconappo)

        ' With SoloAdd the table is only added to DSTotal, so the caller can add more tables
        ' before printing.
        If SoloAdd Then
            Exit Sub
        End If
        Dim FrmStamp As New FrmStampa
        FrmStamp.inizializza(DSTotal)
        FrmStamp.ShowDialog(Me)
        FrmStamp.Dispose()

    End Sub
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        TblSubt.CurrentRowIndex = CInt(posfinestra)
        ' A non-zero PosizControllo selects column 2 and zero selects column 1; column 0 is never
        ' the target.
        If PosizControllo <> 0 Then
            TblSubt.CurrentCell = New DataGridCell(TblSubt.CurrentCell.RowNumber, 2)
        Else
            TblSubt.CurrentCell = New DataGridCell(TblSubt.CurrentCell.RowNumber, 1)
        End If
    End Sub
    Private Sub EseguiComandiCambioCella()

    End Sub

    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet
        Dim i As Integer
        Dim ds1 As New DataSet
        ds1 = ds.Copy
        ModStampa.AddColumnNameaDataSet(ds1, dt)
        i = 0
        Do
            ' Rows whose two value columns both read "NONE" are deleted. i advances only when a
            ' row is kept, and the loop ends once i equals the row count.
            If ds1.Tables(0).Rows(i).Item(1) = "NONE" And ds1.Tables(0).Rows(i).Item(2) = "NONE" Then
                ds1.Tables(0).Rows(i).Delete()
            Else
                i += 1
            End If
            If i = ds1.Tables(0).Rows.Count Then Exit Do
        Loop
        Return ds1
    End Function
    Private Sub CaricaTabella()
        Dim i As Integer
        ' Entries past index 19 are skipped because only 20 rows exist. Rows past the list length
        ' keep their earlier text.
        For i = 0 To LocalStruttEnc.Subtono.Count - 1
            If i < 20 Then
                DTSubt.Rows(i).Item(0) = CStr(i + 1)
                DTSubt.Rows(i).Item(1) = ModulePrinc.listasub(LocalStruttEnc.Subtono.Item(i))
            End If
        Next
        For i = 0 To LocalStruttDec.Subtono.Count - 1
            If i < 20 Then
                DTSubt.Rows(i).Item(0) = CStr(i + 1)
                DTSubt.Rows(i).Item(2) = ModulePrinc.listasub(LocalStruttDec.Subtono.Item(i))
            End If
        Next

        ' Rows 0 and 1 show caption text in column 0 instead of a number; row 0 would otherwise
        ' show "1".
        DTSubt.Rows(0).Item(0) = LeggiStr(23, nometabpag)
        DTSubt.Rows(1).Item(0) = LeggiStr(24, nometabpag)

    End Sub
    Private Sub TblSubt_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblSubt.CurrentCellChanged
        EseguiComandiCambioCella()

        ' Choosing column 0 moves the cursor to column 1 of the same row. Setting CurrentCell
        ' raises this event again, but the column is then 1, so it goes no further.
        Dim i As Integer = TblSubt.CurrentCell.ColumnNumber
        If i = 0 Then
            i = 1
            TblSubt.CurrentCell = New DataGridCell(TblSubt.CurrentCell.RowNumber, 1)
        End If
    End Sub
    Private Sub TblSubt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblSubt.Click
        EseguiComandiCambioCella()
    End Sub

    Private Sub RenrilioComboBoxColumn2_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn2.ComboChanged
        ' A row past the list length has no slot to write to, so the change is ignored; with 5
        ' entries, rows 5 to 19 do not change.
        If TblSubt.CurrentCell.RowNumber >= LocalStruttEnc.Subtono.Count Then Exit Sub
        RenrilioComboBoxColumn2.ComboBx.SelectedIndex = index
        LocalStruttEnc.Subtono.Item(TblSubt.CurrentCell.RowNumber) = index
        ' The row text is read back from the combo items, so the grid shows the same string that
        ' listasub gives for that index.
        DTSubt.Rows(TblSubt.CurrentCell.RowNumber).Item(1) = RenrilioComboBoxColumn2.ComboBx.Items.Item(RenrilioComboBoxColumn2.ComboBx.SelectedIndex)
    End Sub

    Private Sub RenrilioComboBoxColumn3_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn3.ComboChanged
        ' Same as the column 1 handler, but for column 2 and LocalStruttDec.
        If TblSubt.CurrentCell.RowNumber >= LocalStruttDec.Subtono.Count Then Exit Sub
        RenrilioComboBoxColumn3.ComboBx.SelectedIndex = index
        LocalStruttDec.Subtono.Item(TblSubt.CurrentCell.RowNumber) = index
        DTSubt.Rows(TblSubt.CurrentCell.RowNumber).Item(2) = RenrilioComboBoxColumn3.ComboBx.Items.Item(RenrilioComboBoxColumn3.ComboBx.SelectedIndex)
    End Sub
End Class
