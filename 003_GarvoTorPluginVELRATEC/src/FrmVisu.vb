''' <summary>
''' Lets the user edit fifteen display entries, each an upper and a lower string held in a StrVisu
''' structure. Each entry has a grid row, and Front1 previews the selected entry. Callers must run
''' inizializza after construction: it stores the structure, loads the localized texts, sets up
''' Front1 and calls Aggiorna. Moving the grid's current row runs AggiornaDispl, which copies the
''' row's strings into Displ0/Displ1 and Front1; typing in those boxes writes filtered text back
''' into the structure. BloccaChiamate stops CurrentCellChanged from refreshing while code moves
''' rows, and bak_copia holds the copied row index, or -1 when nothing is copied. Stampa adds a
''' table of the programmed entries to a dataset for printing.
''' </summary>
Public Class FrmVisu

    ''' <summary>
    ''' Section key passed to LeggiStr for every localized text of this form.
    ''' </summary>
    Private Const nometabpag As String = "PagVisu"

    Public Const TablePrintable As Boolean = True

    Private LocalStrVisu As StrVisu

    Private lenrow As Integer
    Private AbilitaRedim As Boolean
    ''' <summary>
    ''' Row index of the last copied entry; -1 means nothing is copied, so IncollaVisu does nothing
    ''' and the paste menu item is disabled.
    ''' </summary>
    Private bak_copia As Long
    ''' <summary>
    ''' True while code changes the current row or the displays, so TblVisu_CurrentCellChanged skips
    ''' its own call to AggiornaDispl.
    ''' </summary>
    Private BloccaChiamate As Boolean
    ''' <summary>
    ''' Declared as Object, so RisettaFuoco is resolved at run time on whatever MDI parent
    ''' inizializza stored.
    ''' </summary>
    Private FrmPadre As Object
    ''' <summary>
    ''' Bold italic variant of the grid font, used for rows that hold content.
    ''' </summary>
    Private FontPrg As Font

    Public evlist As New CollectionRENRILIO
    Public GiaAttivato As Boolean

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione dimostrazione.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Dim i As Integer

        ' Creates fifteen rows with the raw index in the first column; inizializza later
        ' overwrites that column with a localized label and a 1-based number.
        For i = 0 To 14
            Dim NewRiga As DataRow = DTVisu.NewRow()
            NewRiga(0) = i.ToString()
            DTVisu.Rows.Add(NewRiga)
        Next

        ImpostazioniBaseDataGrid(TblVisu)
        ' Alternating rows get the same color as normal rows, so the grid shows no striping.
        TblVisu.TableStyles(0).AlternatingBackColor = TblVisu.TableStyles(0).BackColor
        ' Registers the form with GestForm; the Closed handler removes it again.
        GestForm.AggiungiFormDaLista(Me)
    End Sub

    Private Sub FrmVisu_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Front1.Redraw()
        Front1.ImageVisible = True
        ' The context menu is rebuilt with its localized texts on every activation.
        CreaDistruggiContextMenu(True)
    End Sub

    Private Sub FrmVisu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TblVisu.Select(TblVisu.CurrentCell.RowNumber)
    End Sub

    Private Sub FrmVisu_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape hands focus back to the parent form; every other key is explicitly left
            ' unhandled.
            FrmPadre.RisettaFuoco()
        Else : e.Handled = False
        End If
    End Sub

    Private Sub FrmVisu_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            'Richiama Help
        End If
    End Sub

    Private Sub FrmVisu_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        CreaDistruggiContextMenu(False)
    End Sub

    Private Sub FrmVisu_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

    Public Sub inizializza(ByVal sttrutturavisu As StrVisu, ByVal max_len_visu As Integer)

        Dim k As Integer

        Dim LastRiga As Integer
        Dim messaggioS, messaggioI As String

        ' All later edits from the text boxes, paste and delete go into LocalStrVisu.
        LocalStrVisu = sttrutturavisu

        FontPrg = New Font(TblVisu.Font, FontStyle.Bold Or FontStyle.Italic)
        ' No copy is pending after initialization, so paste stays disabled until CopiaVisu runs.
        bak_copia = -1
        FrmPadre = Me.MdiParent

        Me.Text = LeggiStr(50, nometabpag)

        TblVisu.CaptionText = LeggiStr(0, nometabpag)
        LblSup.Text = LeggiStr(20, nometabpag)
        LblInf.Text = LeggiStr(21, nometabpag)


        lenrow = max_len_visu
        Displ0.MaxLength = lenrow
        Displ1.MaxLength = lenrow

        ' Remembered so the current row can be restored after the row labels are rewritten.
        LastRiga = TblVisu.CurrentRowIndex

        TblVisu.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(5, nometabpag)


        For k = 1 To DTVisu.Rows.Count
            ' Row k-1 shows the label from key 10 followed by k, so the first row ends in 1 and
            ' the last in 15.
            DTVisu.Rows(k - 1)(0) = LeggiStr(10, nometabpag) & k
        Next k

        ' Front1 is configured from the ini file in the PlugFr folder under the current directory
        ' and shares this form's evlist.
        Front1.inizializza(DirCorrente & "PlugFr\" & nomefileini, evlist)
        Front1.CambiaDimensione(130)

        Front1.Riga0("")
        Front1.Riga1("")

        ' Both text boxes are stretched to end at Front1's right edge.
        Displ0.Width = Front1.Left + Front1.Width
        Displ1.Width = Displ0.Width

        ' CurrentRowIndex is -1 when the grid has no current row; the first row is then used.
        If LastRiga < 0 Then
            TblVisu.CurrentRowIndex = 0
        Else
            TblVisu.CurrentRowIndex = LastRiga
        End If
        AssegnaHelp(Me, HelpProvider1, "Visualizzazioni.htm")
        Aggiorna()

    End Sub

    ''' <summary>
    ''' Adds a copy of the table to DSTotal. When SoloAdd is True the method only accumulates, so
    ''' the caller can collect tables from several forms; otherwise it shows FrmStampa modally for
    ''' all of DSTotal.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim NewTbl As New DataTable
        Dim macro As String

        Dim DS As New DataSet
        macro = LeggiStr(10, nometabpag)
        DS.Tables.Add("TblVisu")

        If Not (DS.Tables(0).ExtendedProperties.ContainsKey("CaptionTable")) Then
            DS.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(50, nometabpag))
        End If

        DS.Tables(0).Columns.Add("VISUALIZZAZIONE")
        DS.Tables(0).Columns.Add("STR SUPERIORE")
        DS.Tables(0).Columns.Add("STR INFERIORE")

        DS.Tables(0).Columns("VISUALIZZAZIONE").Caption = LeggiStr(0, nometabpag)
        DS.Tables(0).Columns("STR SUPERIORE").Caption = LeggiStr(20, nometabpag)
        DS.Tables(0).Columns("STR INFERIORE").Caption = LeggiStr(21, nometabpag)

        For i As Integer = 0 To 14

            ' Only entries flagged by VisuProgrammato become print rows, so the table may have
            ' between zero and fifteen rows.
            If LocalStrVisu.VisuProgrammato(i) Then

                Dim NewRiga As DataRow = DS.Tables(0).NewRow()

                ' For index 4 the label is the text from key 10, two spaces, then 5.
                NewRiga("VISUALIZZAZIONE") = macro & "  " & (i + 1).ToString
                NewRiga("STR SUPERIORE") = LocalStrVisu.visualizzazione_S(i) 'Singola stringa superiore
                NewRiga("STR INFERIORE") = LocalStrVisu.visualizzazione_I(i) 'Singola stringa inferiore
                DS.Tables(0).Rows.Add(NewRiga)

            End If

        Next i

        ' A DataTable can belong to only one DataSet, so a copy is added to DSTotal rather than
        ' DS's own table.
        NewTbl = DS.Tables(0).Copy
        DSTotal.Tables.Add(NewTbl)
        If Not SoloAdd Then
            Dim ck As New FrmStampa
            ck.inizializza(DSTotal)
            ck.ShowDialog(Me)
            ck.Dispose()
        End If
    End Sub

    Public Sub Aggiorna()
        CreaDistruggiContextMenu(True)
        AggiornaDispl()
    End Sub

    ''' <summary>
    ''' Parameters are untyped and only posfinestra is used; an empty value leaves the row
    ''' unchanged, and any failure, such as an invalid row, is silently ignored.
    ''' </summary>
    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)
        Try
            If CStr(posfinestra) <> "" Then
                TblVisu.CurrentRowIndex = posfinestra
                TblVisu.Select(TblVisu.CurrentRowIndex)
                AggiornaDispl()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub CopiaVisu()
        bak_copia = TblVisu.CurrentRowIndex
        AggiornaDispl()
    End Sub

    Public Sub IncollaVisu()

        Dim i As Integer
        Dim LastRiga As Integer
        ' Blocks the refreshes that TblVisu.Focus would otherwise trigger through
        ' CurrentCellChanged during the loop.
        BloccaChiamate = True

        LastRiga = TblVisu.CurrentRowIndex
        If bak_copia <> -1 Then
            For i = 0 To DTVisu.Rows.Count - 1
                ' The copied entry is cloned onto every selected row and also onto the current
                ' row, even when that row is not selected.
                If TblVisu.IsSelected(i) Or i = LastRiga Then
                    LocalStrVisu.ClonaSingolo(LocalStrVisu, bak_copia, i)
                    TblVisu.Focus()
                End If
            Next i
        End If
        BloccaChiamate = False
        AggiornaDispl()
        TblVisu.CurrentRowIndex = LastRiga

    End Sub

    Public Sub CancellaVisu()
        ' Only the current row is cleared; other selected rows are left as they are.
        LocalStrVisu.visualizzazione_I(TblVisu.CurrentRowIndex) = ""
        LocalStrVisu.visualizzazione_S(TblVisu.CurrentRowIndex) = ""
        AggiornaDispl()
    End Sub

    Private Sub CreaDistruggiContextMenu(ByVal Crea As Boolean)
        Dim i As Integer

        If Crea Then
            Me.CMnuVisu.MenuItems.Clear()
            ' Texts with keys 30, 31 and 32 become copy, paste and delete, in that order;
            ' ClickPopUpVisu tells them apart by position.
            For i = 0 To 2
                CMnuVisu.MenuItems.Add(LeggiStr(30 + i, nometabpag), AddressOf Me.ClickPopUpVisu)
            Next i
        End If

    End Sub

    Private Sub ClickPopUpVisu(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As Object
        a = sender.Text
        ' Items are matched by caption text, so if two localized captions were equal the earlier
        ' branch would always run.
        If a = CMnuVisu.MenuItems(0).Text Then
            CopiaVisu()
        ElseIf a = CMnuVisu.MenuItems(1).Text Then
            IncollaVisu()
        ElseIf a = CMnuVisu.MenuItems(2).Text Then
            CancellaVisu()
        End If
    End Sub

    Private Sub AggiornaDispl()
        BloccaChiamate = True

        Try
            ' At most the first 16 characters are shown; exceptions, for example from an invalid
            ' row index, are rethrown to the caller.
            Displ0.Text = Strings.Left(LocalStrVisu.visualizzazione_S(TblVisu.CurrentRowIndex), 16)
        Catch ex As Exception
            Throw
        End Try

        Try
            Displ1.Text = Strings.Left(LocalStrVisu.visualizzazione_I(TblVisu.CurrentRowIndex), 16)
        Catch ex As System.Exception
            Throw
        End Try

        Front1.Riga1(Displ0.Text)
        Front1.Riga0(Displ1.Text)
        Front1.Refresh()

        ' Only the current row's font is updated here; ControllaSeVuota updates every row.
        ControllaSeRigaVuota(TblVisu, TblVisu.CurrentRowIndex)
        BloccaChiamate = False
    End Sub

    '****************************************************

    Private Sub ControllaSeRigaVuota(ByVal Tabella As GridEx, ByVal Riga As Integer)
        ' Rows whose entry holds content get FontPrg, so programmed entries stand out in the grid.
        If LocalStrVisu.ControllaSePresent(Riga) Then
            RenrilioNoEditTextBoxColumn2.FontCell(Riga) = FontPrg
        Else
            RenrilioNoEditTextBoxColumn2.FontCell(Riga) = TblVisu.Font
        End If
    End Sub

    ''' <summary>
    ''' Restores the current row after the loop and blocks display refreshes while fonts are
    ''' reassigned.
    ''' </summary>
    Private Sub ControllaSeVuota(ByVal Tabella As GridEx)
        Dim j As Long
        Dim Lastrow As Long
        BloccaChiamate = True
        Lastrow = Tabella.CurrentRowIndex
        For j = 0 To DTVisu.Rows.Count - 1
            ControllaSeRigaVuota(Tabella, j)
        Next j

        Tabella.CurrentRowIndex = Lastrow
        Tabella.Refresh()
        BloccaChiamate = False
    End Sub


    '****************************************************

    Private Sub Displ0_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Displ0.Enter
        ' Selecting all text on entry means the next keystroke replaces the whole string.
        Displ0.SelectAll()
    End Sub

    Private Sub Displ1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Displ1.Enter
        Displ1.SelectAll()
    End Sub

    Private Sub Displ1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Displ1.TextChanged
        Dim ComandiScritti As String
        ' Each change is passed through ModificaStringaSeNecessario with CaratteriAbilPerDisplay,
        ' stored in the current entry, and then written back into the box.
        ComandiScritti = EseguicomandiScrittura(Displ1.Text)
        LocalStrVisu.visualizzazione_I(TblVisu.CurrentRowIndex) = ComandiScritti
        Displ1.Text = ComandiScritti
        Front1.Riga0(Displ1.Text)
        Front1.Refresh()
    End Sub

    Private Sub Displ0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Displ0.TextChanged
        Dim ComandiScritti As String
        ComandiScritti = EseguicomandiScrittura(Displ0.Text)
        LocalStrVisu.visualizzazione_S(TblVisu.CurrentRowIndex) = ComandiScritti
        Displ0.Text = ComandiScritti
        Front1.Riga1(Displ0.Text)
        Front1.Refresh()
    End Sub

    Private Function EseguicomandiScrittura(ByVal carpass As String) As String
        Dim SToEsamine As String = ""
        SToEsamine = ModificaStringaSeNecessario(carpass, CaratteriAbilPerDisplay)
        Return SToEsamine
    End Function
    '***********************************************************************************

    Private Sub TblVisu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblVisu.KeyDown
        Select Case e.KeyCode
            ' Navigation keys and Escape are left to the grid.
            Case Keys.Down, Keys.Up, Keys.Left, Keys.Right, Keys.Escape
            Case Keys.Delete
                CancellaVisu()
            Case Else
                ' A plain key starts editing the upper string. For example, A has KeyCode 65 and
                ' Chr(65) is "A", which is filtered and then replaces Displ0's text with the caret
                ' placed at the end.
                If (e.Control Or e.Shift) = False Then
                    Displ0.Focus()
                    Displ0.Text = EseguicomandiScrittura(Chr(e.KeyCode))
                    Displ0.SelectionStart = Displ0.TextLength
                End If
        End Select
    End Sub

    Private Sub TblVisu_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblVisu.Enter
        ControllaSeVuota(TblVisu)
    End Sub

    Private Sub TblVisu_RENRILIOProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) Handles TblVisu.RENRILIOProcessCmdKey
        ' Shortcuts: Ctrl+C or Ctrl+Insert copies, Ctrl+V or Shift+Insert pastes, and Delete
        ' clears; afterwards the fonts of all rows are refreshed.
        Select Case keyData
            Case Keys.Delete
                CancellaVisu()
            Case Keys.Control Or Keys.C
                CopiaVisu()
            Case Keys.Control Or Keys.V
                IncollaVisu()
            Case Keys.Shift Or Keys.Insert
                IncollaVisu()
            Case Keys.Control Or Keys.Insert
                CopiaVisu()
        End Select

        ControllaSeVuota(TblVisu)
    End Sub

    Private Sub TblVisu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblVisu.MouseUp
        ' The paste item is enabled only after a copy has been made.
        If bak_copia <> -1 Then
            CMnuVisu.MenuItems(1).Enabled = True
        Else
            CMnuVisu.MenuItems(1).Enabled = False
        End If
        If e.Button = MouseButtons.Right Then
            CMnuVisu.Show(TblVisu, New System.Drawing.Point(e.X, e.Y))
        End If

        ControllaSeVuota(TblVisu)
    End Sub

    Private Sub TblVisu_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblVisu.CurrentCellChanged
        ' Static keeps the previously focused row between calls so its selection can be removed;
        ' failures from UnSelect are ignored.
        Static LastposizFocus As Integer
        Try
            TblVisu.UnSelect(LastposizFocus)
        Catch ex As Exception
        End Try
        TblVisu.Select(TblVisu.CurrentCell.RowNumber)
        ' When a change comes from code that has set BloccaChiamate, the displays are left as they
        ' are.
        If BloccaChiamate = False Then
            AggiornaDispl()
        End If
        LastposizFocus = TblVisu.CurrentCell.RowNumber
    End Sub


End Class
