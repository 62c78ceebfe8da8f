' Shows the decoder entries held in a 1-based Collection as a fixed 12-row grid and edits the
' selected entry through the UCDecEtsi user control. inizializza stores the collection and the
' general parameters, sets the captions, prepares the control and calls Aggiorna, which fills
' every row and loads the entry at riga into the control. A change of grid cell goes through
' EseguiComandiCambioCella, which sets riga and reloads the control. An edit in the control raises
' ControlloAggiornato, which rebuilds that row. Copy, paste and delete act on collection entries,
' and Stampa copies the table without its empty rows for printing.
Option Explicit On

Public Class FrmDecEtsi
#Region " Constant "
    ''' <summary>
    ''' Resource section passed to LeggiStr for every caption, header and menu string of this form.
    ''' </summary>
    Private Const nometabpag As String = "PagEtsi"
    ''' <summary>
    ''' Grid columns: column 0 holds the 1-based row number, and columns 1 to 4 hold the called
    ''' list, calling list, attribute and string as filled by RicaricaRiga.
    ''' </summary>
    Private Const ColChiamato As Integer = 1
    Private Const ColChiamante As Integer = 2
    Private Const ColAttributo As Integer = 3
    Private Const ColStringa As Integer = 4
#End Region
#Region " Private Var "
    ''' <summary>
    ''' Zero-based index of the row whose entry the control is editing; set by
    ''' EseguiComandiCambioCella, read by Aggiorna and ControlloAggiornato.
    ''' </summary>
    Private riga As Integer
    ''' <summary>
    ''' Collection elements are 1-based, so grid row i always maps to localstrutt(i + 1).
    ''' </summary>
    Private localstrutt As Collection
    Private StruttGen As Parametri_Radio_Cassetto
    Private AbilitaRedim As Boolean
    Private FineTab As Long
    ''' <summary>
    ''' Zero-based row remembered by CopiaDecEtsi; -1 means nothing copied, which blocks pasting and
    ''' disables the paste menu item.
    ''' </summary>
    Private bak_copia As Long
    ''' <summary>
    ''' Set in Load; Posiziona does nothing until then.
    ''' </summary>
    Private inizializzato As Boolean
    ''' <summary>
    ''' Declared as Object, so calls such as RisettaFuoco are bound at run time.
    ''' </summary>
    Private FrmPadre As Object
#End Region
#Region " Proprietà "
    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean
#End Region

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        Dim I As Integer
        ' The twelve rows exist before any data arrives; RicaricaRiga only overwrites existing
        ' rows and never adds them.
        For I = 1 To 12
            Dim row As DataRow = DataTableDec.NewRow
            row.Item(0) = CStr(I)
            DataTableDec.Rows.Add(row)
        Next

        Program.ImpostazioniBaseDataGrid(Me.TblDecETSI)
        GestForm.AggiungiFormDaLista(Me)
        riga = 0
    End Sub

    Private Sub FrmDecEtsi_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Clearing first keeps exactly three items, in the order copy, paste, delete (resources
        ' 200 to 202), which ClickPopUpDEtsi and the MouseUp handler index by position.
        CMnuDecEtsi.MenuItems.Clear()
        Dim I As Integer
        For I = 0 To 2
            CMnuDecEtsi.MenuItems.Add(LeggiStr(200 + I, nometabpag), New System.EventHandler(AddressOf ClickPopUpDEtsi))
        Next
    End Sub

    Private Sub FrmDecEtsi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' FrmPadre is only assigned in inizializza.
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmDecEtsi_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Private Sub FrmDecEtsi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        inizializzato = True
        ' Column 0 only shows the row number, so the cursor starts on the called column instead.
        If Me.TblDecETSI.CurrentCell.ColumnNumber = 0 Then
            TblDecETSI.CurrentCell = New DataGridCell(TblDecETSI.CurrentCell.RowNumber, 1)
        End If
    End Sub

    Private Sub FrmDecEtsi_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

#Region " Interfaccia "

    Public Sub inizializza(ByVal struttdecetsi As Collection, ByVal strutt As Parametri_Radio_Cassetto)
        Try
            localstrutt = struttdecetsi
            StruttGen = strutt
            ' Resets the copy buffer so a row copied before a re-initialisation cannot be pasted
            ' into the new data.
            bak_copia = -1

            ' The form must already have its MDI parent when inizializza runs.
            FrmPadre = Me.MdiParent

            'Legge da resource le varie stringe 
            Me.Text = LeggiStr(27, nometabpag)
            TblDecETSI.CaptionText = LeggiStr(3, nometabpag)
            ' ExtendedProperties is a Hashtable, and Add throws on a duplicate key, so the check
            ' lets inizializza run more than once.
            If Not DSDecEtsi.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
                DSDecEtsi.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(3, nometabpag))
            End If
            RenrilioDataGridTableStyle1.GridColumnStyles(0).HeaderText = LeggiStr(10, nometabpag)
            RenrilioDataGridTableStyle1.GridColumnStyles(1).HeaderText = LeggiStr(11, nometabpag)
            RenrilioDataGridTableStyle1.GridColumnStyles(2).HeaderText = LeggiStr(12, nometabpag)
            RenrilioDataGridTableStyle1.GridColumnStyles(3).HeaderText = LeggiStr(13, nometabpag)
            RenrilioDataGridTableStyle1.GridColumnStyles(4).HeaderText = LeggiStr(17, nometabpag)
            ImpostaStileLegenda(RichTextBox1, LeggiStr(110, nometabpag), LeggiStr(104, nometabpag) & vbCrLf & LeggiStr(101, nometabpag) & vbCrLf & LeggiStr(102, nometabpag) & vbCrLf & LeggiStr(103, nometabpag))

            ' Must precede Aggiorna, because RicaricaRiga reads UCDecEtsi.lista_attributi.
            UCDecEtsi.inizializza(rslingua, StruttGen)

            AssegnaHelp(Me, HelpProvider1, "DecoderEtsi.htm")

            Aggiorna()

        Catch
            ControllaErrori("Sub inizializza of Form FrmDecEtsi")
        End Try
    End Sub
    ''' <summary>
    ''' riga starts at 0, so the first call shows entry 1 in the control.
    ''' </summary>
    Public Sub Aggiorna()
        'Ricarica tutti i valori dentro la tabella

        CaricaTabella()
        caricaframe(riga)

    End Sub

#End Region

#Region " Funzioni private "

    ''' <summary>
    ''' Copies the dataset, adds the column-name mapping and drops rows whose called and calling
    ''' columns are both blank. i advances only when a row is kept, so after a Delete the same index
    ''' is tested again. The loop stops when i equals the row count.
    ''' </summary>
    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet
        'Questa funzione eliminerà le colonne che forse l'utente non desidera più vedere.
        Dim NewDs As DataSet, i As Integer
        NewDs = New DataSet

        'Facciamo una copia del dataset, poichè il sistema di stampa attuale necessita di questo per poter stampare
        NewDs = ds.Copy

        'creiamo una colonna che sarà la mapping della tabella visualizzata
        AddColumnNameaDataSet(NewDs, dt)

        'ci rimangono i dati visualizzati nella tabella.
        'Ora puliamo le righe vuote (quelle che devono essere ancora compilate)
        i = 0
        Do
            If CType(NewDs.Tables(0).Rows(i).Item(1), String).Trim = "" And CType(NewDs.Tables(0).Rows(i).Item(2), String).Trim = "" Then
                NewDs.Tables(0).Rows(i).Delete()
            Else
                i = i + 1
            End If

            If i = NewDs.Tables(0).Rows.Count Then Exit Do
        Loop

        AdattaDSaStampa = NewDs
    End Function

#End Region

    ''' <summary>
    ''' Moves to row posfinestra. A PosizIndice of 1 selects the whole row. Otherwise a
    ''' PosizControllo of 1 puts the cell in the calling column 2, 0 puts it in the called column 1,
    ''' and any other value leaves the column unchanged.
    ''' </summary>
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        If Me.inizializzato Then
            Me.TblDecETSI.CurrentRowIndex = CInt(posfinestra)
            If PosizIndice <> 1 Then
                If PosizControllo = 1 Then
                    Me.TblDecETSI.CurrentCell = New DataGridCell(Me.TblDecETSI.CurrentRowIndex, 2)
                ElseIf PosizControllo = 0 Then
                    Me.TblDecETSI.CurrentCell = New DataGridCell(Me.TblDecETSI.CurrentRowIndex, 1)

                End If
            Else
                Me.TblDecETSI.Select(CInt(posfinestra))
            End If
        End If

    End Sub

#Region " Azioni Menu "

    ''' <summary>
    ''' Only the index is stored; the data is read at paste time, so edits made to the source row
    ''' after copying are pasted too.
    ''' </summary>
    Public Sub CopiaDecEtsi()
        bak_copia = TblDecETSI.CurrentRowIndex
    End Sub
    ''' <summary>
    ''' Clones the copied entry into every selected row and into the current row. For example, with
    ''' row 3 copied (bak_copia = 2), rows 5 and 6 selected and the cursor on row 1, entries 6, 7
    ''' and 2 receive a copy of entry 3.
    ''' </summary>
    Public Sub IncollaDecEtsi()
        Dim i As Integer, CurrRow As Integer
        Try
            'solo se bak_copia è compilata posso incollare
            If bak_copia > -1 Then
                'mi salvo la barra (x fare l'incolla devo spostarmi poi ritorno al m.d.p.)
                CurrRow = TblDecETSI.CurrentRowIndex
                'ciclo x tutte le righe
                For i = 0 To DataTableDec.Rows.Count - 1
                    'incollo solo se la riga è selezionata oppure se è quella corrente
                    If Me.TblDecETSI.IsSelected(i) Or i = CurrRow Then
                        ' Source and target are passed as zero-based row indexes; the method is
                        ' called on the source element.
                        localstrutt(bak_copia + 1).ClonaDecETSI(localstrutt, bak_copia, i)
                        'ricarico la tabella
                        CaricaTabella()
                        ' Reloads the control for the current row so it shows the pasted data; the
                        ' cursor is restored after the loop.
                        EseguiComandiCambioCella()
                    End If
                Next
                'riporto la barra sulla riga corrente 
                TblDecETSI.CurrentRowIndex = CurrRow
            End If
        Catch
            ControllaErrori("Sub IncollaDecEtsi of Form FrmDecEtsi")
        End Try
    End Sub
    Public Sub CancellaDecEtsi()
        ' Re-initialises the current entry with the length of its own called list and the general
        ' parameters, then refreshes the grid and the control.
        localstrutt(TblDecETSI.CurrentRowIndex + 1).inizializza(localstrutt(TblDecETSI.CurrentRowIndex + 1).dec_etsi_chiamato.count, StruttGen.parametri)
        CaricaTabella()
        caricaframe(TblDecETSI.CurrentRowIndex)
    End Sub


#End Region

    ''' <summary>
    ''' Iterates by collection size, so the collection must not hold more than the 12 grid rows.
    ''' </summary>
    Private Sub CaricaTabella()
        Dim I As Integer
        For I = 0 To localstrutt.Count - 1
            RicaricaRiga(I)
        Next
    End Sub

#Region " Menù Popup "
    Private Sub ClickPopUpDEtsi(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case sender.text
            Case CMnuDecEtsi.MenuItems(0).Text
                CopiaDecEtsi()
            Case CMnuDecEtsi.MenuItems(1).Text
                IncollaDecEtsi()
            Case CMnuDecEtsi.MenuItems(2).Text
                CancellaDecEtsi()
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Column 1 joins the display note of each value in the called list, and column 2 does the same
    ''' for the calling list. Values a and b give Trim(note(a) &amp; note(b)), and an empty list
    ''' gives "". Any error goes to ControllaErrori.
    ''' </summary>
    Private Sub RicaricaRiga(ByVal RigaDaCaricare As Integer)
        Dim i As Integer, RichStringa As String = ""
        Try
            DataTableDec.Rows(RigaDaCaricare).Item(0) = CStr(RigaDaCaricare + 1)
            ' When Count is 0 the range is 0 To -1, so the loop body is skipped.
            For i = 0 To CInt(localstrutt(RigaDaCaricare + 1).dec_etsi_chiamato.Count - 1)
                RichStringa = RichStringa & localstrutt(RigaDaCaricare + 1).ConstNoteVisuChiamato.item(localstrutt(RigaDaCaricare + 1).dec_etsi_chiamato.item(i))
            Next
            DataTableDec.Rows(RigaDaCaricare).Item(1) = Trim(RichStringa)
            RichStringa = ""
            For i = 0 To CInt(localstrutt(RigaDaCaricare + 1).dec_etsi_chiamante.Count - 1)
                RichStringa = RichStringa & _
                        localstrutt(RigaDaCaricare + 1).ConstNoteVisuChiamante.item(localstrutt(RigaDaCaricare + 1).dec_etsi_chiamante.item(i))
            Next

            DataTableDec.Rows(RigaDaCaricare).Item(2) = Trim(RichStringa)
            ' The attribute value is zero-based and lista_attributi is 1-based, so value 0 shows
            ' item 1.
            DataTableDec.Rows(RigaDaCaricare).Item(3) = _
                    UCDecEtsi.lista_attributi.Item(localstrutt(RigaDaCaricare + 1).dec_etsi_attributo.Value + 1)

            DataTableDec.Rows(RigaDaCaricare).Item(4) = localstrutt(RigaDaCaricare + 1).dec_etsi_str
        Catch
            ControllaErrori("Sub RicaricaRiga of Form FrmDecEtsi")
        End Try
    End Sub


#Region " GbmFrame "

    ''' <summary>
    ''' The caption shows the 1-based number, for example numerodec 4 shows "   5   ".
    ''' </summary>
    Private Sub caricaframe(ByVal numerodec As Integer)
        'Imposta Caption del gbmFrame
        Me.Frame2.Text = LeggiStr(6, nometabpag) & "   " & CStr(numerodec + 1) & "   "
        UCDecEtsi.AggiornaDecoder(localstrutt(numerodec + 1))

    End Sub


#End Region


#Region " Interfaccia "

    ''' <summary>
    ''' After rebuilding the row, this moves the grid cell to the column of the control part that
    ''' has focus (called 1, calling 2, attribute 3, string 4). The cell change raises
    ''' CurrentCellChanged, which reloads the same row. Only the first match applies, and exceptions
    ''' are ignored.
    ''' </summary>
    Private Sub UCDecEtsi_ControlloAggiornato() Handles UCDecEtsi.ControlloAggiornato
        RicaricaRiga(riga)
        Try
            If UCDecEtsi.TblUCDecChiamato.Focused Then
                Me.TblDecETSI.CurrentCell = _
                        New DataGridCell(Me.TblDecETSI.CurrentCell.RowNumber, 1)
                Exit Sub
            End If
            If UCDecEtsi.TblUCDecChiamante.Focused Then
                Me.TblDecETSI.CurrentCell = _
                        New DataGridCell(Me.TblDecETSI.CurrentCell.RowNumber, 2)
                Exit Sub
            End If
            If UCDecEtsi.ComboAttrib.Focused Then
                Me.TblDecETSI.CurrentCell = _
                        New DataGridCell(Me.TblDecETSI.CurrentCell.RowNumber, 3)
                Exit Sub
            End If
            If UCDecEtsi.TxtStringa.Focused Then
                Me.TblDecETSI.CurrentCell = _
                        New DataGridCell(Me.TblDecETSI.CurrentCell.RowNumber, 4)
                Exit Sub
            End If

        Catch ex As Exception
        End Try
    End Sub


#End Region
    ''' <summary>
    ''' DSTotal accumulates tables from the caller. With SoloAdd True the table is only appended, so
    ''' several tables can be gathered before one print dialog opens.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim DtEditEdit As New DataTable
        ' A DataTable can belong to only one DataSet, so the copy detaches it from the one
        ' AdattaDSaStampa returned.
        DtEditEdit = AdattaDSaStampa(DSDecEtsi, TblDecETSI).Tables(0).Copy
        DSTotal.Tables.Add(DtEditEdit)
        If SoloAdd = False Then
            Dim FormStampa As New FrmStampa
            FormStampa.inizializza(DSTotal)
            FormStampa.ShowDialog(Me)
            FormStampa.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' RigaPrecedente is Static, so it keeps its value between calls and starts at 0.
    ''' </summary>
    Private Sub EseguiComandiCambioCella()
        Static RigaPrecedente As Integer
        riga = TblDecETSI.CurrentRowIndex
        caricaframe(TblDecETSI.CurrentRowIndex)
        Try
            ' Unselecting the previous row and selecting the current one leaves one highlighted
            ' row; exceptions, such as a bad index, are ignored.
            TblDecETSI.UnSelect(RigaPrecedente)
        Catch
        End Try
        Try
            TblDecETSI.Select(TblDecETSI.CurrentRowIndex)
        Catch
        End Try

        ' Only a real row change scrolls both lists of the control back to their first column.
        If RigaPrecedente <> riga Then
            UCDecEtsi.SpostaSuPrimaColChiamante()
            UCDecEtsi.SpostaSuPrimaColChiamato()
        End If

        RigaPrecedente = TblDecETSI.CurrentRowIndex

    End Sub

    ''' <summary>
    ''' Ctrl+C and Ctrl+Insert copy; Ctrl+V and Shift+Insert paste.
    ''' </summary>
    Private Sub TblDecETSI_RENRILIOProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) Handles TblDecETSI.RENRILIOProcessCmdKey
        Select Case keyData
            Case Keys.Control Or Keys.C
                CopiaDecEtsi()
            Case Keys.Control Or Keys.V
                IncollaDecEtsi()
            Case Keys.Shift Or Keys.Insert
                IncollaDecEtsi()
            Case Keys.Control Or Keys.Insert
                CopiaDecEtsi()
        End Select
    End Sub

    ''' <summary>
    ''' Delete clears the current row's entry.
    ''' </summary>
    Private Sub TblDecETSI_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TblDecETSI.KeyUp
        If e.KeyCode = Keys.Delete Then
            CancellaDecEtsi()
        End If
    End Sub

    ''' <summary>
    ''' Typed characters go to the control's called list when the addressing type is below 2 (for
    ''' example 1), and to the calling list otherwise (for example 2).
    ''' </summary>
    Private Sub TblDecETSI_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblDecETSI.KeyPress
        If Me.StruttGen.parametri.etsi_tipo_indirizzamento.Value < 2 Then
            UCDecEtsi.TblUCDecChiamato_KeyPress(sender, e)
        Else
            UCDecEtsi.TblUCDecChiamante_KeyPress(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The paste item is enabled before the menu opens, so it reflects whether a row has been
    ''' copied.
    ''' </summary>
    Private Sub TblDecETSI_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblDecETSI.MouseUp
        If bak_copia <> -1 Then
            CMnuDecEtsi.MenuItems.Item(1).Enabled = True
        Else
            CMnuDecEtsi.MenuItems.Item(1).Enabled = False
        End If

        If e.Button = MouseButtons.Right Then
            CMnuDecEtsi.Show(TblDecETSI, New System.Drawing.Point(e.X, e.Y))
        End If

        ' Focus moves to the control part that matches the clicked column; columns 0 and 3 leave
        ' focus unchanged.
        Select Case TblDecETSI.CurrentCell.ColumnNumber
            Case 1
                UCDecEtsi.TblUCDecChiamato.Focus()
                UCDecEtsi.SpostaSuPrimaColChiamato()
            Case 2
                UCDecEtsi.TblUCDecChiamante.Focus()
                UCDecEtsi.SpostaSuPrimaColChiamante()
            Case 3
            Case 4
                UCDecEtsi.TxtStringa.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Every cell change, whether made by a click, a key or code, reloads the control.
    ''' </summary>
    Private Sub TblDecETSI_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblDecETSI.CurrentCellChanged
        EseguiComandiCambioCella()
    End Sub

End Class
