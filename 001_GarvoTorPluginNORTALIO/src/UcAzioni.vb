' Edits the list of actions tied to one event in a grid of six rows. Each row shows an action
' name, a timer, a repetition count and a status text. Edits go into the per-row arrays of
' local_evaz, and AggiornaAzioni then redraws every row from those arrays and from the action
' catalogue. inizializza must run first, with the catalogue and the timer values, and
' CaricaNuovoElencoAz supplies the event data; until inizializza's one-time setup has finished,
' AggiornaAzioni leaves the grid untouched. Modificabili gates every edit path: the action dialog,
' combo changes, copy/paste/delete through the popup menu or keys.
Option Explicit On 
Partial Public Class UcAzioni
    Inherits System.Windows.Forms.UserControl
    Private Const maxaz As Integer = 255 - 7 ' limite per poter indicare l'azione con un byte
    Private Const nometabpag As String = "PagEvAzioni"
    ''' <summary>
    ''' Action catalogue whose Name and TipoAzione lists are indexed by action code, with code 0
    ''' used for rows without an action; inizializza replaces it with the caller's object.
    ''' </summary>
    Private LocalListActions As New ClsEvAz
    ''' <summary>
    ''' Per-row arrays azione, Timer and n_volte, indexed by grid row; every edit in this control
    ''' writes here.
    ''' </summary>
    Private local_evaz As StrEventi
    ''' <summary>
    ''' Timer combo captions: item 0 is the no-timer entry and items 1 to 9 are the numbered timers,
    ''' so a row's Timer value is used directly as an index into this list.
    ''' </summary>
    Private timerlist As CollectionRENRILIO
    ''' <summary>
    ''' Holds the current grid row index, not an action code; the two combo handlers write to the
    ''' row stored here.
    ''' </summary>
    Private azione As Long
    Private ModifyAz As Boolean
    Private LocalFrmAz As FrmAzioni
    ''' <summary>
    ''' AggiornaAzioni returns without drawing while this is False.
    ''' </summary>
    Private Inizializzato As Boolean
    Private bak_copia As Long  '=-1 se bakeppe =-2 se baksim
    ''' <summary>
    ''' Row values captured by CopiaAzioni and written back by IncollaAzioni.
    ''' </summary>
    Private AzioneCopiata, TimerCopiato, CiclicitaCopiata As Long
    Private loc_solo_Az As Boolean
    ''' <summary>
    ''' Holds the MDI parent of the form that contains this control, reached through late binding.
    ''' </summary>
    Private FrmPadre As Object


#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()


        MyBase.New()
        Dim fontvisu As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        timerlist = New CollectionRENRILIO
        Inizializzato = False
        azione = 0
        bak_copia = 0
        loc_solo_Az = False
        ModifyAz = False
        For i As Integer = 1 To 6        'imposta subito il numero di righe qua per evitare che all'inizio si veda l'automatismo di modifica delle dimensioni in verticale di datagrid
            Dim row As DataRow
            row = DTUCAzioni.NewRow()
            ' Column 0 shows the 1-based row number.
            row(0) = i.ToString()
            DTUCAzioni.Rows.Add(row)
        Next
        ImpostazioniBaseDataGrid(TblUcAzioni)
        ' Using the normal back colour for alternate rows turns off row striping.
        TblUcAzioni.TableStyles(0).AlternatingBackColor = TblUcAzioni.TableStyles(0).BackColor
        TblUcAzioni.TableStyles(0).PreferredRowHeight = 15
        TblUcAzioni.Font = fontvisu

    End Sub

#End Region

    Private Sub UcAzioni_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ridimensiona()

    End Sub

    Private Sub UcAzioni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'aggiungo nel popup il link per chiamare il menu di scelta azioni

        Me.CMnuAzioni.MenuItems.Clear()
        ' Adds three entries whose texts come from keys 250 to 252; ClickPopUpAzioni dispatches on
        ' the text, so their order (copy, paste, delete) must match its Select Case.
        For i As Integer = 0 To 2
            Me.CMnuAzioni.MenuItems.Add(LeggiStr(250 + i, nometabpag), New EventHandler(AddressOf ClickPopUpAzioni))
        Next
        ' DataGridCell takes row then column: row 0, action-name column.
        TblUcAzioni.CurrentCell = New DataGridCell(0, 1)

    End Sub

    Private Sub UcAzioni_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        TblUcAzioni.Focus()
    End Sub

    ''' <summary>
    ''' When False, the four edit columns are painted InactiveBorder, and the handlers below ignore
    ''' edits; any exception from moving the current cell is swallowed so the grid still refreshes.
    ''' </summary>
    Public Property Modificabili() As Boolean
        Get

            Modificabili = ModifyAz
        End Get
        Set(ByVal value As Boolean)
            ModifyAz = value
            Dim white As System.Drawing.Color
            If (ModifyAz) Then
                white = System.Drawing.Color.White
            Else
                white = System.Drawing.SystemColors.InactiveBorder
            End If
            RenrilioNoEditTextBoxColumn2.BackColor = white
            RenrilioComboBoxColumn3.BackColor = white
            RenrilioComboBoxColumn4.BackColor = white
            RenrilioNoEditTextBoxColumn5.BackColor = white
            Try
                TblUcAzioni.CurrentCell = New DataGridCell(0, 1)
            Catch ex As Exception
            End Try
            TblUcAzioni.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Setting this re-runs ridimensiona, which collapses columns 2 to 4 when True.
    ''' </summary>
    Public Property SoloAzioni() As Boolean
        Get
            SoloAzioni = loc_solo_Az
        End Get
        Set(ByVal value As Boolean)
            loc_solo_Az = value
            ridimensiona()
        End Set
    End Property

    Public Sub inizializza(ByRef ListAction As ClsEvAz, ByVal struttTimer As StrTimer)
        ' A Static local in an instance method, so the header and combo setup below runs once per
        ' control instance.
        Static griglia_impostata As Boolean
        Try

            LocalListActions = ListAction

            '-carico il primo comando della PlugIn chiamante
            '-carico tutti gli altri comandi della PlugIn chiamante
            '-carico la volta che va fatta l'azione
            '-carico i timer
            bak_copia = -1
            FrmPadre = Me.ParentForm()
            FrmPadre = FrmPadre.mdiparent
            TblUcAzioni.CaptionText = LeggiStr(30, nometabpag)
            RenrilioComboBoxColumn3.ComboBx.Items.Clear()
            timerlist.Clearall()
            ' Timer entry 0, stored with key "0".
            timerlist.Add(LeggiStr(200, "Timer"), "0")

            Dim t As String
            t = LeggiStr(201, "Timer") & " "
            For i As Integer = 1 To 9
                ' Label is the text for key 201, the timer number, then its value divided by 1000
                ' and rounded to 2 decimals; for example i = 3 with struttTimer.Timer(2) = 2500
                ' gives "… 3 (2.5…)".
                If (i < 27) Then timerlist.Add(t & i & " (" & Math.Round(CDbl(struttTimer.Timer.Item(i - 1)) / 1000, 2) & LeggiStr(7, nometabpag) & ")", i)
            Next
            Dim h As Integer
            ' Combo items keep the order of timerlist, so a combo index equals the Timer value
            ' stored for a row.
            For h = 0 To timerlist.Count() - 1
                RenrilioComboBoxColumn3.ComboBx.Items.Add(timerlist.Item(h))
            Next
            ' On the first call Inizializzato is still False here, so this only redraws on later
            ' calls.
            AggiornaAzioni()

            If (Not griglia_impostata) Then


                For i As Integer = 1 To DTUCAzioni.Rows.Count - 1
                    DTUCAzioni.Rows(i - 1).Item(0) = CStr(i)
                Next
                TblUcAzioni.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(20, nometabpag)
                TblUcAzioni.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(21, nometabpag)
                TblUcAzioni.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(22, nometabpag)
                TblUcAzioni.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(23, nometabpag)
                TblUcAzioni.TableStyles(0).GridColumnStyles(4).HeaderText = LeggiStr(24, nometabpag)

                '-carico il primo comando della PlugIn chiamante
                '-carico tutti gli altri comandi della PlugIn chiamante
                '-carico la volta che va fatta l'azione
                '-carico i timer
                RenrilioComboBoxColumn4.ComboBx.Items.Clear()
                ' Entries "1" to "16"; the stored n_volte is the 0-based combo index, shown +1 by
                ' AggiornaAzioni.
                For i As Integer = 1 To 16
                    RenrilioComboBoxColumn4.ComboBx.Items.Add(CStr(i))
                Next
                azione = 0
                griglia_impostata = True
                ridimensiona()
                Inizializzato = True

            End If
        Catch
            ControllaErrori("Sub inizializza of UserControl UCAzioni")
        End Try
    End Sub


#Region "Procedure Utente"


    ''' <summary>
    ''' Caller must have created LocalFrmAz first, as the double-click and Enter handlers do. Works
    ''' only from the action-name column. A result of -1 means no choice was made; otherwise the row
    ''' gets the new code with Timer and n_volte reset to 0, and AzioneModificata reports code and
    ''' row.
    ''' </summary>
    Public Sub ApriAzioni()

        If TblUcAzioni.CurrentCell.ColumnNumber = 1 Then
            LocalFrmAz.SelezionaPrimoElemento()
            LocalFrmAz.ShowDialog()
            If LocalFrmAz.AzioneSelezionata <> -1L Then
                local_evaz.azione.Item(TblUcAzioni.CurrentCell.RowNumber) = LocalFrmAz.AzioneSelezionata
                local_evaz.Timer.Item(TblUcAzioni.CurrentCell.RowNumber) = 0
                local_evaz.n_volte.Item(TblUcAzioni.CurrentCell.RowNumber) = 0
                RaiseEvent AzioneModificata(LocalFrmAz.AzioneSelezionata, TblUcAzioni.CurrentCell.RowNumber)
                AggiornaAzioni()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Snapshots the current row's three values; bak_copia becomes that row index, which enables
    ''' pasting.
    ''' </summary>
    Public Sub CopiaAzioni()

        bak_copia = TblUcAzioni.CurrentCell.RowNumber
        AzioneCopiata = CLng(local_evaz.azione.Item(CType(bak_copia, Integer)))
        TimerCopiato = CLng(local_evaz.Timer.Item(CType(bak_copia, Integer)))
        CiclicitaCopiata = CLng(local_evaz.n_volte.Item(CType(bak_copia, Integer)))

        AggiornaAzioni()

    End Sub

    ''' <summary>
    ''' Moves CurrentRowIndex to every row in turn so that CurrentCell yields that row, then writes
    ''' the copied values into each selected row and into the row that was current on entry (j),
    ''' which is restored at the end.
    ''' </summary>
    Public Sub IncollaAzioni()
        Dim j As Integer = TblUcAzioni.CurrentRowIndex
        If ModifyAz = True AndAlso bak_copia > -1 Then
            j = TblUcAzioni.CurrentRowIndex
            For i As Integer = 0 To DTUCAzioni.Rows.Count - 1
                TblUcAzioni.CurrentRowIndex = i
                If TblUcAzioni.IsSelected(i) Or (i = j) Then
                    Dim fun_presenti As DataGridCell
                    Dim rig_pres As Long
                    fun_presenti = TblUcAzioni.CurrentCell
                    rig_pres = fun_presenti.RowNumber
                    local_evaz.azione.Item(CType(rig_pres, Integer)) = AzioneCopiata
                    local_evaz.Timer.Item(CType(rig_pres, Integer)) = TimerCopiato
                    local_evaz.n_volte.Item(CType(rig_pres, Integer)) = CiclicitaCopiata
                    TblUcAzioni.Focus()
                End If
            Next
        End If
        AggiornaAzioni()
        TblUcAzioni.CurrentRowIndex = j

    End Sub

    ''' <summary>
    ''' Swaps in the event data shown; AggiornaAzioni may then zero Timer and n_volte in it for rows
    ''' without an action or without a timer.
    ''' </summary>
    Public Sub CaricaNuovoElencoAz(ByVal evazpassato As StrEventi)
        '-carico il primo comando della PlugIn chiamante
        '-carico tutti gli altri comandi della PlugIn chiamante
        '-carico la volta che va fatta l'azione
        '-carico i timer
        local_evaz = evazpassato
        AggiornaAzioni()
    End Sub

    ''' <summary>
    ''' Clearing is delegated to local_evaz.ClearAz for the current row; the grid is redrawn even in
    ''' read-only mode.
    ''' </summary>
    Public Sub CancellaAzioni()
        If ModifyAz Then
            local_evaz.ClearAz(CType(TblUcAzioni.CurrentCell.RowNumber, Integer))
        End If
        AggiornaAzioni()
    End Sub
    Public Delegate Sub AzioneModificataEventHandler(ByVal azione As Long, ByVal posizione As Long)

    Public Event AzioneModificata As AzioneModificataEventHandler

#End Region

#Region "Procedure Private"


    ''' <summary>
    ''' Dispatch compares the clicked item's text with each menu entry; if two texts were equal the
    ''' first Case would win.
    ''' </summary>
    Private Sub ClickPopUpAzioni(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If ModifyAz Then
            Select Case sender.text
                Case Me.CMnuAzioni.MenuItems(0).Text
                    CopiaAzioni()
                Case Me.CMnuAzioni.MenuItems(1).Text
                    IncollaAzioni()

                Case Me.CMnuAzioni.MenuItems(2).Text
                    CancellaAzioni()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Fills the control with a 1-pixel margin. In full mode columns 1 and 2 share the width left
    ''' over: e.g. grid width 500, RowHeaderWidth 35 gives 500-35-40-90-60 = 275, then 275/2-5 =
    ''' 132.5, which CType rounds to even, 132. In actions-only mode columns 2 to 4 get zero width
    ''' and empty headers.
    ''' </summary>
    Private Sub ridimensiona()
        Me.TblUcAzioni.Top = 1
        Me.TblUcAzioni.Left = 1
        Me.TblUcAzioni.Height = AdattaHeightEWidth(Me.Height - Me.TblUcAzioni.Top * 2)
        Me.TblUcAzioni.Width = AdattaHeightEWidth(Me.Width - Me.TblUcAzioni.Left * 2)
        TblUcAzioni.TableStyles(0).GridColumnStyles(0).Width = 40
        If Not loc_solo_Az Then
            TblUcAzioni.TableStyles(0).GridColumnStyles(3).Width = 90
            TblUcAzioni.TableStyles(0).GridColumnStyles(4).Width = 60
            Dim altezzatotale As Integer
            altezzatotale = Me.TblUcAzioni.Width - Me.TblUcAzioni.TableStyles(0).RowHeaderWidth - Me.TblUcAzioni.TableStyles(0).GridColumnStyles(0).Width - Me.TblUcAzioni.TableStyles(0).GridColumnStyles(3).Width - Me.TblUcAzioni.TableStyles(0).GridColumnStyles(4).Width
            TblUcAzioni.TableStyles(0).GridColumnStyles(1).Width = CType(altezzatotale / 2 - 5, Integer)
            TblUcAzioni.TableStyles(0).GridColumnStyles(2).Width = Me.TblUcAzioni.TableStyles(0).GridColumnStyles(1).Width
        Else
            TblUcAzioni.TableStyles(0).GridColumnStyles(1).Width = 350
            TblUcAzioni.TableStyles(0).GridColumnStyles(2).Width = 0
            TblUcAzioni.TableStyles(0).GridColumnStyles(3).Width = 0
            TblUcAzioni.TableStyles(0).GridColumnStyles(4).Width = 0
            TblUcAzioni.TableStyles(0).GridColumnStyles(2).HeaderText = ""
            TblUcAzioni.TableStyles(0).GridColumnStyles(3).HeaderText = ""
            TblUcAzioni.TableStyles(0).GridColumnStyles(4).HeaderText = ""

        End If


    End Sub

    ''' <summary>
    ''' Captions are read before the Inizializzato check, so calls made before setup still fetch
    ''' them.
    ''' </summary>
    Private Sub AggiornaAzioni()
        Try
            Dim azionenoninit As String

            azionenoninit = LeggiStr(100, nometabpag)
            Dim indexSel As String
            indexSel = LeggiStr(101, nometabpag)
            Dim indexAfterSel As String
            indexAfterSel = LeggiStr(102, nometabpag)

            If Not (Inizializzato) Then Exit Sub
            For i As Integer = 0 To DTUCAzioni.Rows.Count - 1
                ' Name column for every row, including code 0 for empty rows.
                DTUCAzioni.Rows(i).Item(1) = LocalListActions.Name.Item(CType(local_evaz.azione.Item(i), Integer))
                If CType(local_evaz.azione.Item(i), Integer) <> 0 Then
                    DTUCAzioni.Rows(i).Item(2) = timerlist.Item(CType(local_evaz.Timer.Item(i), Integer))
                    ' Example: code 5, Timer 2, n_volte 3 shows timerlist item 2, count 4, and the
                    ' text for key 102 in column 4.
                    DTUCAzioni.Rows(i).Item(3) = CType(local_evaz.n_volte.Item(i), Integer) + 1  ' la volta punta ad un array da 0 a 15 allora ci metto subito +1 perchè altrimenti in caricamento automatico metterei 0.... invece nell'erale 0 significa che l'azione non va fatta mai, qundi sposto tutto di 1
                    If CType(local_evaz.Timer.Item(i), Integer) <> 0 Then
                        ' Status: a count above 0 gives the key 102 text; otherwise the action's
                        ' TipoAzione decides, 0 giving the key 100 text and anything else the key
                        ' 101 text.
                        If CType(local_evaz.n_volte.Item(i), Integer) > 0 Then DTUCAzioni.Rows(i).Item(4) = indexAfterSel Else If CType(LocalListActions.TipoAzione.Item(CType(local_evaz.azione.Item(i), Integer)), Integer) = 0 Then DTUCAzioni.Rows(i).Item(4) = azionenoninit Else DTUCAzioni.Rows(i).Item(4) = indexSel
                    Else
                        ' With no timer the count is forced back to 0 in the data and both cells
                        ' are blanked.
                        local_evaz.n_volte(i) = 0
                        DTUCAzioni.Rows(i).Item(3) = ""
                        DTUCAzioni.Rows(i).Item(4) = ""
                    End If
                Else
                    ' A row without an action keeps no timer or count.
                    local_evaz.Timer(i) = 0
                    local_evaz.n_volte(i) = 0
                    DTUCAzioni.Rows(i).Item(2) = ""
                    DTUCAzioni.Rows(i).Item(3) = ""
                    DTUCAzioni.Rows(i).Item(4) = ""
                End If
            Next
            TblUcAzioni.Refresh()
        Catch
            ControllaErrori("Sub AggiornaAzioni of UserControl UCAzioni")
        End Try
    End Sub

    ''' <summary>
    ''' Zeros all three fields of the given row, only in editable mode.
    ''' </summary>
    Private Sub CancellaAzione(ByVal AzDaCanc As Integer)
        If ModifyAz Then
            local_evaz.azione.Item(AzDaCanc) = 0
            local_evaz.Timer.Item(AzDaCanc) = 0
            local_evaz.n_volte.Item(AzDaCanc) = 0
        End If
    End Sub
    ''' <summary>
    ''' index is the 0-based combo position, saved as n_volte of the row in azione.
    ''' </summary>
    Private Sub RenrilioComboBoxColumn4_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn4.ComboChanged
        If ModifyAz Then
            local_evaz.n_volte.Item(CType(azione, Integer)) = index
            local_evaz.n_volte.Item(CType(azione, Integer)) = index
            DTUCAzioni.Rows(CType(azione, Integer)).Item(3) = CType(local_evaz.n_volte.Item(CType(azione, Integer)), Integer) + 1
        End If
        AggiornaAzioni()
    End Sub

    Private Sub RenrilioComboBoxColumn3_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn3.ComboChanged
        If ModifyAz Then
            local_evaz.Timer.Item(CType(azione, Integer)) = index
            ' The timer cell is filled only if the row has an action; AggiornaAzioni then rewrites
            ' all rows anyway.
            If CType(local_evaz.azione.Item(CType(azione, Integer)), Integer) <> 0 Then DTUCAzioni.Rows(CType(azione, Integer)).Item(2) = timerlist.Item(CType(local_evaz.Timer.Item(CType(azione, Integer)), Integer))
        End If
        AggiornaAzioni()
    End Sub

    Private Sub EseguiComandiCambioCella()
        azione = TblUcAzioni.CurrentRowIndex
    End Sub


    Private Sub TblUcAzioni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblUcAzioni.Click
        EseguiComandiCambioCella()
    End Sub
    ''' <summary>
    ''' In read-only mode the cell is pinned to row 0, column 1. Column 0 is redirected to column 1
    ''' of the same row. In column 4 the tooltip text is chosen when the cell holds "A", "B" or "C".
    ''' </summary>
    Private Sub TblUcAzioni_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblUcAzioni.CurrentCellChanged
        If Not ModifyAz Then
            If TblUcAzioni.CurrentCell.ColumnNumber <> 1 Or TblUcAzioni.CurrentCell.RowNumber <> 0 Then TblUcAzioni.CurrentCell = New DataGridCell(0, 1) 'sposto il focus sulla prima colonna di accensione
        End If
        EseguiComandiCambioCella()
        Dim numColonna As Integer
        numColonna = TblUcAzioni.CurrentCell.ColumnNumber
        If numColonna = 0 Then numColonna = 1 : TblUcAzioni.CurrentCell = New DataGridCell(TblUcAzioni.CurrentCell.RowNumber, 1)
        If numColonna = 4 Then
            If CStr(DataSet1.Tables(0).Rows(TblUcAzioni.CurrentCell.RowNumber).Item(4)) = "A" Then
                TTipTipoTIMER.SetToolTip(TblUcAzioni, LeggiStr(90, nometabpag))
            Else
                If CStr(DataSet1.Tables(0).Rows(TblUcAzioni.CurrentCell.RowNumber).Item(4)) = "B" Then
                    TTipTipoTIMER.SetToolTip(TblUcAzioni, LeggiStr(91, nometabpag))
                Else
                    If CStr(DataSet1.Tables(0).Rows(TblUcAzioni.CurrentCell.RowNumber).Item(4)) = "C" Then TTipTipoTIMER.SetToolTip(TblUcAzioni, LeggiStr(92, nometabpag))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The dialog is built fresh for each use and disposed after ApriAzioni returns.
    ''' </summary>
    Private Sub TblUcAzioni_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblUcAzioni.DoubleClick
        If ModifyAz Then
            LocalFrmAz = New FrmAzioni()
            LocalFrmAz.inizializza(LocalListActions, "EnableEvAz")

            ApriAzioni()
            LocalFrmAz.Dispose()
            LocalFrmAz = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Delete and Backspace ask for confirmation only when the row has an action; answering No
    ''' returns focus and exits. Ctrl+C or Ctrl+Insert copy, Ctrl+V or Shift+Insert paste; other
    ''' keys just update the stored row.
    ''' </summary>
    Private Sub TblUcAzioni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblUcAzioni.KeyDown
        If ModifyAz Then
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    Me.Focus()
                    If (CType(local_evaz.azione.Item(CType(azione, Integer)), Integer) <> 0) Then
                        If (MessageBox.Show(LeggiStr(6, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                            'canc
                            CancellaAzioni()
                        Else
                            TblUcAzioni.Focus() : Exit Sub
                        End If
                    End If
                Case Keys.C
                    If e.Control Then
                        CopiaAzioni()
                    End If

                Case Keys.V
                    If e.Control Then
                        IncollaAzioni()
                    End If

                Case Keys.Insert
                    If e.Shift Then
                        IncollaAzioni()
                    ElseIf e.Control Then
                        CopiaAzioni()
                    End If

                ' Enter does nothing here. The action dialog opens from RENRILIOKeyDialog.
                Case Keys.Enter

                Case Else
                    EseguiComandiCambioCella()
            End Select
            Me.TblUcAzioni.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Enter from the grid's custom key event opens the dialog with the same create, show, dispose
    ''' sequence as a double-click.
    ''' </summary>
    Private Sub TblUcAzioni_RENRILIOKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblUcAzioni.RENRILIOKeyDialog
        If keyData = Keys.Enter Then
            If ModifyAz Then

                LocalFrmAz = New FrmAzioni()
                LocalFrmAz.inizializza(LocalListActions, "EnableEvAz")
                ApriAzioni()
                LocalFrmAz.Dispose()
                LocalFrmAz = Nothing
            End If
        End If
    End Sub


    Private Sub TblUcAzioni_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblUcAzioni.MouseUp
        If ModifyAz = True Then
            ' The paste entry is enabled whenever bak_copia is not -1, the value inizializza sets.
            If bak_copia <> -1 Then Me.CMnuAzioni.MenuItems(1).Enabled = True Else Me.CMnuAzioni.MenuItems(1).Enabled = False
            ' Right-click opens the popup at the pointer position within the grid.
            If e.Button = MouseButtons.Right Then Me.CMnuAzioni.Show(TblUcAzioni, New Point(e.X, e.Y))
            If e.Button = MouseButtons.Left Then
                EseguiComandiCambioCella()
            End If
        End If
    End Sub

#End Region

End Class
