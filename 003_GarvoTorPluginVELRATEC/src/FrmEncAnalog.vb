''' <summary>
''' Shows eighteen analog encoders as rows of a summary grid, with the selected encoder's full
''' settings in the EncAnalog1 control, and keeps the two in step. Data lives in localstrutt, a
''' 1-based Collection passed to inizializza, so row r of DTEnc maps to item r + 1. inizializza must
''' run before Aggiorna, the copy/paste/delete commands or any row change, because they all read
''' localstrutt. Changing the row or column in either grid calls caricaframe or moves the other
''' grid's cell, and edits in the control call back to CaricaRiga so the summary row shows them.
''' Printing copies the table and drops rows with no values.
''' </summary>
Public Class FrmEncAnalog
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"
    ''' <summary>
    ''' Page name passed to every LeggiStr call to pick this form's localized strings.
    ''' </summary>
    Private Const nometabpag As String = "PagEncoder"
#End Region

#Region "Variabili"
    ''' <summary>
    ''' Zero-based index of the current summary row; caricaframe and CaricaRiga add 1 to reach the
    ''' matching collection item.
    ''' </summary>
    Private riga As Integer
    Private localstrutt As Collection
    Private AbilitaRedim As Boolean
    ''' <summary>
    ''' Row index saved by CopiaEncAn; -1 means nothing has been copied, which turns off Paste and
    ''' makes IncollaEncAn do nothing.
    ''' </summary>
    Private bak_copia As Long
    ''' <summary>
    ''' Set to MdiParent in inizializza and called late-bound, so Escape fails if inizializza has
    ''' not run.
    ''' </summary>
    Private FrmPadre As Object
#End Region

    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean

#Region "New"

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Creo tante righe quante sono gli encoder analogici
        Dim i As Integer
        Dim r As DataRow
        ' The fixed count of 18 must match the 0 to 17 loop in CaricaTabella.
        For i = 1 To 18
            r = DTEnc.NewRow
            r(0) = CStr(i)
            DTEnc.Rows.Add(r)
        Next i
        ImpostazioniBaseDataGrid(TblEncAnalogici)
        AggiungiFormDaLista(Me)
        riga = 0
        bak_copia = -1

    End Sub

#End Region

#Region "metodi form"
    Private Sub FrmEncAnalog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim i As Integer
        'menu contestuale TblEncAnalogici
        CMnuEncAn.MenuItems.Clear()

        ' Items are built from string IDs 200, 201 and 202, and their order (copy, paste, delete)
        ' matters: ClickPopUpEnc and MouseUp refer to them by index. The list is cleared and
        ' rebuilt on each activation.
        For i = 0 To 2
            CMnuEncAn.MenuItems.Add( _
            LeggiStr(200 + i, nometabpag), _
            AddressOf ClickPopUpEnc)

        Next

    End Sub

    Private Sub FrmEncAnalog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else : e.Handled = False
        End If

    End Sub

    Private Sub FrmEncAnalog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        If e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Private Sub FrmEncAnalog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'gestione integrazione form
        RimuoviFormDaLista(Me)
    End Sub

    Private Sub FrmEncAnalog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 only holds the encoder number, so the cursor is moved to column 1.
        If TblEncAnalogici.CurrentCell.ColumnNumber = 0 Then
            TblEncAnalogici.CurrentCell = New DataGridCell(TblEncAnalogici.CurrentCell.RowNumber, 1)

        End If
    End Sub

#End Region

#Region "Metodi Pubblici"
    Public Sub inizializza(ByVal struttencanalog As Collection)
        Try
            Me.Text = LeggiStr(100, nometabpag)
            FrmPadre = Me.MdiParent
            TblEncAnalogici.CaptionText = LeggiStr(3, nometabpag)
            localstrutt = struttencanalog

            EncAnalog1.inizializza(rslingua)

            ImpostaStileLegenda(RichTextBox1, LeggiStr(103, nometabpag), _
                                LeggiStr(104, nometabpag) & _
                                vbCrLf & LeggiStr(105, nometabpag) & _
                                vbCrLf & LeggiStr(106, nometabpag) & _
                                vbCrLf & LeggiStr(107, nometabpag) & _
                                vbCrLf & LeggiStr(108, nometabpag))

            TblEncAnalogici.TableStyles(0).SelectionForeColor = SystemColors.ControlText
            TblEncAnalogici.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(19, nometabpag)

            'al titolo del documento per Evolution
            If Not DSEnc.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
                ' Added only once, because a second Add of the same key would throw when
                ' inizializza is called again.
                DSEnc.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(3, nometabpag))
            End If

            'help contestuale
            AssegnaHelp(Me, HelpProvider1, "EncoderAnalogico.htm")

            ' Fills all rows and loads the current encoder into the detail control.
            Aggiorna()
        Catch ex As Exception
            ControllaErrori("Sub inizializza of Form FrmEncAnalog")
        End Try

    End Sub

    Public Sub Aggiorna()
        CaricaTabella()
        caricaframe(riga)

    End Sub

    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)

        Dim dNew As DataTable = New DataTable
        ' Works on a copy, so DSEnc keeps its empty rows; the table is copied again because a
        ' DataTable can belong to only one DataSet.
        dNew = AdattaDSaStampa(Me.DSEnc, TblEncAnalogici).Tables(0).Copy
        DSTotal.Tables.Add(dNew) ' add the copy
        ' With SoloAdd True the table is only added to DSTotal, so the caller can collect several
        ' tables before printing.
        If Not SoloAdd Then
            Dim winprint As New FrmStampa
            winprint.inizializza(DSTotal)
            winprint.ShowDialog(Me)
            winprint.Dispose()
        End If
    End Sub

    Public Sub Posiziona(ByVal posfinestra As Object, _
                              ByVal PosizControllo As Object, _
                              ByVal PosizIndice As Object)
        TblEncAnalogici.CurrentRowIndex = posfinestra
        TblEncAnalogici.Select(posfinestra)
        ' Reads the index back from the grid, so riga holds whatever row the grid actually
        ' accepted.
        riga = TblEncAnalogici.CurrentRowIndex
        caricaframe(riga)

    End Sub

    Public Sub CopiaEncAn()
        ' Only the index is stored, so a paste uses the source row's contents as they are at paste
        ' time, not at copy time.
        bak_copia = TblEncAnalogici.CurrentRowIndex
    End Sub

    Public Sub IncollaEncAn()
        Dim iold As Integer
        If bak_copia > -1 Then
            iold = TblEncAnalogici.CurrentRowIndex
            Dim i As Integer

            For i = 0 To DTEnc.Rows.Count - 1

                ' Every selected row plus the current row receives a copy. Example: copy row 2
                ' (bak_copia = 2), then select rows 4 and 5 with 5 current; item 3 clones itself
                ' into rows 4 and 5.
                If TblEncAnalogici.IsSelected(i) Or i = iold Then
                    localstrutt.Item(bak_copia + 1).ClonaEncAn(localstrutt, bak_copia, i)

                    ' The whole table is reloaded after each pasted row, and CaricaTabella moves
                    ' the current row back to riga, so iold is restored after the loop.
                    CaricaTabella()
                    caricaframe(i)
                    Try
                        TblEncAnalogici.Focus()
                    Catch

                    End Try
                End If
            Next

            TblEncAnalogici.CurrentRowIndex = iold
        End If
    End Sub

    ''' <summary>
    ''' Resets the current encoder by calling its inizializza with its own note count, then reloads
    ''' the grid and the detail control.
    ''' </summary>
    Public Sub CancellaEncAn()
        'cancella la riga corrispondente al contatore
        localstrutt.Item(TblEncAnalogici.CurrentRowIndex + 1).inizializza(localstrutt.Item(TblEncAnalogici.CurrentRowIndex + 1).note.count)
        CaricaTabella()
        caricaframe(TblEncAnalogici.CurrentRowIndex)

    End Sub

    Private Sub CaricaTabella()

        Dim i As Integer

        For i = 0 To 17
            CaricaRiga(i)
        Next

        ' Putting the grid back on riga keeps the current row where it was after a full reload.
        TblEncAnalogici.CurrentRowIndex = riga

    End Sub

    ''' <summary>
    ''' The parameter riga hides the field of the same name, so this method does not touch the
    ''' form's current row.
    ''' </summary>
    Private Sub CaricaRiga(ByVal riga As Integer)

        Dim c As Integer
        Dim Id As Long

        ' Rows beyond the collection's size are left as they are.
        If riga > localstrutt.Count - 1 Then Exit Sub
        DTEnc.Rows(riga).Item(0) = CStr(riga + 1)

        If localstrutt.Item(riga + 1).note.Count <> 0 Then
            For c = 0 To localstrutt.Item(riga + 1).note.Count - 1
                ' note holds IDs, and ConstNoteVisu turns each ID into the text shown in column c
                ' + 1, since column 0 holds the number.
                Id = localstrutt.Item(riga + 1).note.item(c)
                DTEnc.Rows(riga).Item(c + 1) = localstrutt.Item(riga + 1).ConstNoteVisu.item(Id)
            Next c
        End If
    End Sub

    Private Sub ClickPopUpEnc(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sel As Object

        sel = sender.text

        ' The menu item is found by comparing its text, so two items with the same localized text
        ' would both run the first matching branch.
        Select Case sel
            Case CMnuEncAn.MenuItems(0).Text
                CopiaEncAn()
            Case CMnuEncAn.MenuItems(1).Text
                IncollaEncAn()
            Case CMnuEncAn.MenuItems(2).Text
                CancellaEncAn()
        End Select
    End Sub

    Private Sub caricaframe(ByVal numeroenc As Integer)

        Frame2.Text = LeggiStr(6, nometabpag) & "   " & CStr(numeroenc + 1) & "   "
        ' Loads item numeroenc + 1 into the detail control; the cast fails if that item is not a
        ' StrEncAnalog.
        EncAnalog1.AggiornaEncoder(CType(localstrutt.Item(numeroenc + 1), StrEncAnalog))

    End Sub

#End Region


#Region "Funzioni di utilita' "

    ''' <summary>
    ''' Returns a copy of ds without rows whose columns 1 and up are all blank. Column 0, which
    ''' always holds the number, is not checked.
    ''' </summary>
    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet

        Dim ds2 As DataSet = New DataSet()
        Dim i As Integer
        Dim j As Integer
        Dim s As String
        Dim Vuoto As Boolean

        ds2 = ds.Copy()

        AddColumnNameaDataSet(ds2, dt)

        i = 0
        Do While (True)

            Vuoto = False
            For j = 1 To ds2.Tables(0).Rows(i).ItemArray.Length - 1
                s = ds2.Tables(0).Rows(i).Item(j)
                If s.Trim <> "" Then
                    ' Vuoto becomes True as soon as one value is not blank, and only rows where it
                    ' stays False are deleted.
                    Vuoto = True
                    Exit For
                End If
            Next

            If Not Vuoto Then
                ds2.Tables(0).Rows(i).Delete()
            Else
                ' The index moves on only for kept rows, because a deleted row is taken out of the
                ' collection and the next row shifts into index i.
                i = i + 1
            End If
            If i = ds2.Tables(0).Rows.Count Then Exit Do
        Loop

        Return ds2
    End Function

#End Region

#Region "Events"

    Private Sub TblEncAnalogici_RENRILIOProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) Handles TblEncAnalogici.RENRILIOProcessCmdKey

        ' The keys do the same as the context menu: Delete clears, Ctrl+C or Ctrl+Insert copies,
        ' Ctrl+V or Shift+Insert pastes.
        Select Case keyData
            Case Keys.Delete
                CancellaEncAn()
            Case (Keys.Control Or Keys.C)
                CopiaEncAn()
            Case (Keys.Control Or Keys.V)
                IncollaEncAn()
            Case (Keys.Shift Or Keys.Insert)
                IncollaEncAn()
            Case (Keys.Control Or Keys.Insert)
                CopiaEncAn()

        End Select
    End Sub

    Private Sub TblEncAnalogici_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TblEncAnalogici.KeyPress
        ' A key typed in the summary grid is passed to row 0 of the detail grid in the same
        ' column, so typing edits there.
        EncAnalog1.Focus()
        EncAnalog1.TblUCEncAnalog.CurrentCell = New DataGridCell(0, TblEncAnalogici.CurrentCell.ColumnNumber)

        EncAnalog1.TblUCEncAnalog_KeyPress(sender, e)

    End Sub

    Private Sub EseguiComandiCambioCella()
        ' oldrow keeps its value between calls, so the row highlighted last time can be unselected
        ' before the new row is selected. Errors from either call are ignored.
        Static oldrow As Integer
        Dim ex As Exception
        riga = TblEncAnalogici.CurrentRowIndex
        caricaframe(riga)
        Try
            TblEncAnalogici.UnSelect(oldrow)
        Catch ex
        End Try
        Try
            TblEncAnalogici.Select(riga)

        Catch ex
        End Try

        oldrow = TblEncAnalogici.CurrentRowIndex
    End Sub

    Private Sub TblEncAnalogici_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEncAnalogici.CurrentCellChanged
        Dim ic As Integer

        ic = TblEncAnalogici.CurrentCell.ColumnNumber

        ' Keeps the cursor off the number column.
        If ic = 0 Then
            ic = 1
            TblEncAnalogici.CurrentCell = New DataGridCell(TblEncAnalogici.CurrentCell.RowNumber, 1)
        End If

        EseguiComandiCambioCella()
        ' Moves the detail grid to the same column while keeping its own row.
        EncAnalog1.TblUCEncAnalog.CurrentCell = New DataGridCell(EncAnalog1.TblUCEncAnalog.CurrentCell.RowNumber, TblEncAnalogici.CurrentCell.ColumnNumber)

    End Sub

    Private Sub TblEncAnalogici_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblEncAnalogici.MouseUp

        ' Paste is enabled only after a copy has set bak_copia.
        If bak_copia <> -1 Then
            CMnuEncAn.MenuItems(1).Enabled = True
        Else
            CMnuEncAn.MenuItems(1).Enabled = False
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            CMnuEncAn.Show(TblEncAnalogici, New Drawing.Point(e.X, e.Y))
        End If

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click refreshes even when the current cell does not change, so
            ' CurrentCellChanged would not fire.
            EseguiComandiCambioCella()
        End If

    End Sub

    Private Sub EncAnalog1_ControlloAggiornato() Handles EncAnalog1.ControlloAggiornato
        ' After an edit in the detail control, only the current row needs reloading.
        CaricaRiga(riga)
    End Sub

    Private Sub EncAnalog1_CellChanged() Handles EncAnalog1.CellChanged
        'riporto la selezione su TblEncAnalogici
        Dim ex As Exception
        Try
            ' Moves the summary grid to the column picked in the detail grid; errors, for example
            ' when there is no current cell, are ignored.
            TblEncAnalogici.CurrentCell = New DataGridCell(TblEncAnalogici.CurrentCell.RowNumber, EncAnalog1.TblUCEncAnalog.CurrentCell.ColumnNumber)
        Catch ex
        End Try
    End Sub

#End Region


End Class
