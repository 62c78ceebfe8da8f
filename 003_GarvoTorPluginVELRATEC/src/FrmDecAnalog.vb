' Shows up to 16 analog decoder entries from a caller-supplied Collection as numbered rows of
' TblDecAnalogici, with the DecAnalog1 control showing and editing the entry of the selected row.
' The constructor creates the 16 numbered rows, and inizializza must run next because it stores
' the collection and the MDI parent that the other methods use. Aggiorna then fills every row
' through CaricaRiga and loads the detail pane through caricaframe. The collection is 1-based
' while grid rows are 0-based, hence the recurring "+ 1". Copy, paste and clear work by row index
' through the context menu or keys, and column changes are mirrored between the two grids.
Option Explicit On 

Public Class FrmDecAnalog

    ''' <summary>
    ''' Column 0 of each new row holds the display number "1" to "16". bak_copia = -1 means nothing
    ''' has been copied yet.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent
        For K As Integer = 1 To 16
            Dim DRC As DataRow = DTDec.NewRow
            DRC(0) = CStr(K)
            DTDec.Rows.Add(DRC)
        Next
        ImpostazioniBaseDataGrid(TblDecAnalogici)
        GestForm.AggiungiFormDaLista(Me)
        riga = 0
        bak_copia = -1

    End Sub

    Public Const TablePrintable As Boolean = True

    Private Const nometabpag As String = "PagDecoder"

    ''' <summary>
    ''' Current 0-based row. CaricaTabella restores the grid to it, and ControlloAggiornato
    ''' refreshes it.
    ''' </summary>
    Dim riga As Integer

    Private localstrutt As Collection

    Dim AbilitaRedim As Boolean
    Dim FineTab As Long

    ''' <summary>
    ''' 0-based row recorded by CopiaDecAn, or -1 when there is nothing to paste.
    ''' </summary>
    Dim bak_copia As Long
    ''' <summary>
    ''' Set from MdiParent in inizializza and called late-bound when Escape is pressed.
    ''' </summary>
    Dim FrmPadre As Object
    Public GiaAttivato As Boolean

    ''' <summary>
    ''' Rebuilds the context menu on each activation from localized strings 200 to 202: copy, paste,
    ''' clear. ClickPopUpDec relies on this order.
    ''' </summary>
    Private Sub FrmDecAnalog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        CMnuDecAn.MenuItems.Clear()
        Dim K As Integer
        For K = 0 To 2
            CMnuDecAn.MenuItems.Add(LeggiStr(200 + K, nometabpag), AddressOf ClickPopUpDec)
        Next
    End Sub

    ''' <summary>
    ''' Moves the cursor off the read-only number column.
    ''' </summary>
    Private Sub FrmDecAnalog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If TblDecAnalogici.CurrentCell.ColumnNumber = 0 Then
            TblDecAnalogici.CurrentCell = New DataGridCell(TblDecAnalogici.CurrentCell.RowNumber, 1)
        End If
    End Sub

    Private Sub FrmDecAnalog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

    Private Sub FrmDecAnalog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps the caller's collection, so ClonaDecAn and inizializza calls on its items change the
    ''' caller's data. Errors are reported through ControllaErrori instead of being thrown.
    ''' </summary>
    Sub inizializza(ByVal struttdecanalog As Collection)
        Try

            localstrutt = struttdecanalog
            FrmPadre = Me.MdiParent

            Text = LeggiStr(100, nometabpag)
            TblDecAnalogici.CaptionText = LeggiStr(3, nometabpag)
            ' Guarded because adding an existing key to ExtendedProperties throws if inizializza
            ' runs more than once.
            If Not DSDec.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
                DSDec.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(3, nometabpag))
            End If
            DecAnalog1.inizializza(rslingua)
            ImpostaStileLegenda(RTBox1, LeggiStr(104, nometabpag), _
            LeggiStr(105, nometabpag) + vbCrLf + _
            LeggiStr(106, nometabpag) + vbCrLf + _
            LeggiStr(107, nometabpag) + vbCrLf + _
            LeggiStr(108, nometabpag) + vbCrLf + _
            LeggiStr(109, nometabpag) + vbCrLf + _
            LeggiStr(110, nometabpag) + vbCrLf + _
            LeggiStr(111, nometabpag))
            TblDecAnalogici.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(19, nometabpag)
            AssegnaHelp(Me, HelpProvider1, "DecoderAnalogico.htm")
            Aggiorna()

        Catch
            ControllaErrori("Sub inizializza of Form FrmDecAnalog")
        End Try

    End Sub


    Sub Aggiorna()
        CaricaTabella()
        caricaframe(riga)
    End Sub

    ''' <summary>
    ''' Moves the grid to row posfinestra, records it in riga and loads its detail pane.
    ''' </summary>
    Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Try
            TblDecAnalogici.CurrentRowIndex = posfinestra
            TblDecAnalogici.Select(posfinestra)
            riga = TblDecAnalogici.CurrentRowIndex
            caricaframe(riga)
        Catch
            ControllaErrori("Sub Posiziona of From FrmDecAnalog")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a filtered copy of the decoder table to DSTotal. Copy() is needed because a
    ''' DataTable can belong to only one DataSet. When SoloAdd is False, it also opens the print
    ''' form modally.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim DTTemp As New DataTable
        DTTemp = AdattaDSaStampa(DSDec, TblDecAnalogici).Tables(0).Copy()
        DSTotal.Tables.Add(DTTemp)
        If Not SoloAdd Then
            Dim FRM__frmStampa As New FrmStampa
            FRM__frmStampa.inizializza(DSTotal)
            FRM__frmStampa.ShowDialog(Me)
            FRM__frmStampa.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Records only the index, so a later paste clones the entry as it is at paste time.
    ''' </summary>
    Sub CopiaDecAn()
        bak_copia = TblDecAnalogici.CurrentRowIndex
    End Sub

    ''' <summary>
    ''' Clones the copied entry onto every selected row plus the current one. For example, after
    ''' copying row 2 with row 5 current and row 7 selected, item 3 is cloned into rows 5 and 7, and
    ''' the table and detail pane are reloaded after each clone.
    ''' </summary>
    Sub IncollaDecAn()
        Try
            Dim ultima As Integer
            If bak_copia > -1 Then
                ultima = TblDecAnalogici.CurrentRowIndex
                Dim N As Integer
                For N = 0 To DTDec.Rows.Count - 1
                    If TblDecAnalogici.IsSelected(N) Or N = ultima Then
                        localstrutt.Item(bak_copia + 1).ClonaDecAn(localstrutt, bak_copia, N)
                        CaricaTabella()
                        caricaframe(N)
                        Try
                            TblDecAnalogici.Select()
                        Catch
                        End Try

                    End If
                Next
                ' CaricaTabella resets the current row to riga, so the row that was current before
                ' the paste is restored here.
                TblDecAnalogici.CurrentRowIndex = ultima
            End If
        Catch
            ControllaErrori("Sub IncollaDecAn of From FrmDecAnalog")
        End Try
    End Sub

    ''' <summary>
    ''' Re-initializes the current entry, passing the count of its existing note list, then redraws
    ''' the grid and detail pane.
    ''' </summary>
    Sub CancellaDecAn()
        localstrutt.Item(TblDecAnalogici.CurrentRowIndex + 1).inizializza(localstrutt.Item(TblDecAnalogici.CurrentRowIndex + 1).note.Count)
        CaricaTabella()
        caricaframe(TblDecAnalogici.CurrentRowIndex)
    End Sub

    Private Sub ClickPopUpDec( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs)
        ' Dispatches by comparing the caption with the menu items, so two items with equal text
        ' would both go to the first case.
        Select Case sender.text
            Case CMnuDecAn.MenuItems.Item(0).Text
                CopiaDecAn()
            Case CMnuDecAn.MenuItems.Item(1).Text
                IncollaDecAn()
            Case CMnuDecAn.MenuItems.Item(2).Text
                CancellaDecAn()
        End Select
    End Sub

    ''' <summary>
    ''' Rows past the end of the collection are skipped by CaricaRiga and keep their previous
    ''' contents.
    ''' </summary>
    Private Sub CaricaTabella()
        Try
            For K As Integer = 0 To 15
                CaricaRiga(K)

            Next
            TblDecAnalogici.CurrentRowIndex = riga
        Catch
            ControllaErrori("Sub CaricaTabella of From FrmDecAnalog")
        End Try
    End Sub

    ''' <summary>
    ''' The parameter shadows the riga field. Each stored note value is a key into ConstNoteVisu,
    ''' and its display text goes into column K+1. For example, notes (4, 0) put ConstNoteVisu(4) in
    ''' column 1 and ConstNoteVisu(0) in column 2.
    ''' </summary>
    Private Sub CaricaRiga(ByVal riga As Integer)
        Try
            If riga > localstrutt.Count - 1 Then Exit Sub
            DTDec.Rows(riga).Item(0) = CStr(riga + 1)
            If localstrutt.Item(riga + 1).note.Count <> 0 Then
                For K As Integer = 0 To localstrutt.Item(riga + 1).note.Count - 1
                    Dim A As Long = localstrutt.Item(riga + 1).note.item(K)
                    DTDec.Rows(riga).Item(K + 1) = localstrutt.Item(riga + 1).ConstNoteVisu.item(A)
                Next
            End If
        Catch
            ControllaErrori("Sub CaricaRiga of From FrmDecAnalog")
        End Try
    End Sub


    ''' <summary>
    ''' Captions the frame with the 1-based entry number and hands the entry, cast to StrDecAnalog,
    ''' to the detail control.
    ''' </summary>
    Private Sub caricaframe(ByVal numeroenc As Integer)
        ' carica i valori di frame 2
        Try
            Frame2.Text = LeggiStr(6, nometabpag) + "   " + CStr(numeroenc + 1) + "   "
            DecAnalog1.AggiornaDecoder(CType(localstrutt.Item(numeroenc + 1), StrDecAnalog))
        Catch
            ControllaErrori("Sub caricaframe of Form FrmDecAnalog")
        End Try
    End Sub

    ''' <summary>
    ''' Works on a copy of the dataset with column names added, and drops every row whose columns
    ''' after the number are all blank. i advances only when a row is kept, and the loop ends when i
    ''' equals the current row count.
    ''' </summary>
    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet
        Dim DSStempa As New DataSet
        DSStempa = ds.Copy
        AddColumnNameaDataSet(DSStempa, dt)
        Dim i As Integer
        Dim J As Integer
        Dim trovato As Boolean
        Dim Valore As String
        i = 0
        While 1
            trovato = False
            For J = 1 To DSStempa.Tables(0).Rows(i).ItemArray.Length - 1
                Valore = DSStempa.Tables(0).Rows(i).Item(J)
                If Valore.Trim <> "" Then
                    trovato = True
                    Exit For
                End If
            Next
            If Not trovato Then
                DSStempa.Tables(0).Rows(i).Delete()
            Else
                i = i + 1
            End If
            If i = DSStempa.Tables(0).Rows.Count Then Exit While
        End While

        Return DSStempa

    End Function

    ''' <summary>
    ''' Delete clears the entry, Ctrl+C or Ctrl+Insert copies it, and Ctrl+V or Shift+Insert pastes
    ''' it.
    ''' </summary>
    Private Sub TblDecAnalogici_RENRILIOProcessCmdKey(ByRef m As Message, ByVal keyData As Keys) Handles TblDecAnalogici.RENRILIOProcessCmdKey
        Select Case (keyData)
            Case Keys.Delete
                CancellaDecAn()
            Case Keys.Control + Keys.Insert
                CopiaDecAn()
            Case Keys.Shift + Keys.Insert
                IncollaDecAn()
            Case Keys.Control + Keys.V
                IncollaDecAn()
            Case Keys.Control + Keys.C
                CopiaDecAn()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Typing is forwarded to row 0 of the detail grid, in the same column, so editing happens
    ''' there.
    ''' </summary>
    Private Sub TblDecAnalogici_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TblDecAnalogici.KeyPress
        DecAnalog1.Focus()
        DecAnalog1.TblUserDecAn.CurrentCell = New DataGridCell(0, TblDecAnalogici.CurrentCell.ColumnNumber)
        DecAnalog1.TblUserDecAn_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Paste is enabled only after a copy. A right click opens the menu at the pointer, and a left
    ''' click applies the row change.
    ''' </summary>
    Private Sub TblDecAnalogici_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblDecAnalogici.MouseUp
        Try
            If bak_copia <> -1 Then
                CMnuDecAn.MenuItems.Item(1).Enabled = True
            Else
                CMnuDecAn.MenuItems.Item(1).Enabled = False
            End If
            If e.Button = MouseButtons.Right Then
                CMnuDecAn.Show(TblDecAnalogici, New Point(e.X, e.Y))
            End If
            If e.Button = MouseButtons.Left Then
                EseguiComandiCambioCella()
            End If

        Catch
            ControllaErrori("Sub TblDecAnalogici_MouseUp of Form FrmDecAnalog")
        End Try

    End Sub

    ''' <summary>
    ''' oldlStruct survives between calls (starting at 0), so the previous row is unselected before
    ''' the new one is selected and only one row stays highlighted. Selection failures are ignored.
    ''' </summary>
    Private Sub EseguiComandiCambioCella()
        Static oldlStruct As Integer
        riga = TblDecAnalogici.CurrentRowIndex
        caricaframe(riga)
        Try
            TblDecAnalogici.UnSelect(oldlStruct)
        Catch ex As Exception
        End Try
        Try
            TblDecAnalogici.Select(riga)
        Catch ex As Exception
        End Try
        oldlStruct = TblDecAnalogici.CurrentRowIndex
    End Sub


    ''' <summary>
    ''' Column 0 is redirected to column 1, and the detail grid's column is then aligned with this
    ''' grid.
    ''' </summary>
    Private Sub TblDecAnalogici_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblDecAnalogici.CurrentCellChanged
        Dim colonna As Integer
        colonna = TblDecAnalogici.CurrentCell.ColumnNumber
        If colonna = 0 Then

            colonna = 1
            TblDecAnalogici.CurrentCell = New DataGridCell(TblDecAnalogici.CurrentCell.RowNumber, 1)
        End If
        Try
            EseguiComandiCambioCella()
            DecAnalog1.TblUserDecAn.CurrentCell() = New DataGridCell(DecAnalog1.TblUserDecAn.CurrentCell.RowNumber, TblDecAnalogici.CurrentCell.ColumnNumber)
        Catch
            ControllaErrori("Sub TblDecAnalogici_CurrentCellChanged of Form FrmDecAnalog")
        End Try

    End Sub

    ''' <summary>
    ''' An edit in the detail control redraws only the current row.
    ''' </summary>
    Private Sub DecAnalog1_ControlloAggiornato() Handles DecAnalog1.ControlloAggiornato
        Try
            CaricaRiga(riga)
        Catch
            ControllaErrori("Sub DecAnalog1_ControlloAggiornato of Form FrmDecAnalog")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the detail grid's column back onto this grid. Errors are ignored.
    ''' </summary>
    Private Sub DecAnalog1_CellChanged() Handles DecAnalog1.CellChanged
        Try

            TblDecAnalogici.CurrentCell() = New DataGridCell(TblDecAnalogici.CurrentCell.RowNumber, DecAnalog1.TblUserDecAn.CurrentCell.ColumnNumber)

        Catch ex As Exception
        End Try
    End Sub

End Class
