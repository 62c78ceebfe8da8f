Imports System.Drawing.Color

''
'' id plugin: VELRATEC
''
Public Class UcAzioni
    Inherits System.Windows.Forms.UserControl

#Region "Dichiarazioni pubbliche/private"
    ' Tutte le procedure e le variabili definite in questa classe
    ' appartengono al plugin "velraTec".
    Const maxaz As Integer = 248
    Const nometabpag As String = "PagEvAzioni"

    ' Dichiarazione Azioni

    ' Dichiarazioni private aggiuntive dell'utente
    ' e di uso legato alla procedura
    Private LocalListActions As New ClsEvAz      ' Elenco delle azioni
    ''' <summary>
    ''' Per-row action data: azione, Timer and n_volte are indexed by grid row 0 to 5, so every list
    ''' needs at least six entries.
    ''' </summary>
    Private local_evaz As StrEventi         ' Struttura degli eventi
    ''' <summary>
    ''' Index 0 is the "no timer" entry and 1 to 9 are the real timers, so a value stored in
    ''' local_evaz.Timer is used directly as an index here.
    ''' </summary>
    Private timerlist As New CollectionRENRILIO  ' Lista dei TIMERs

    ''' <summary>
    ''' Row index of the current grid row. The combo handlers and the Delete key write to this row,
    ''' so it must be kept in step with the grid.
    ''' </summary>
    Private azione As Long                      ' Puntatore dell'evento
    Private ModifyAz As Boolean       ' Variabile di appoggio
    Private LocalFrmAz As FrmAzioni
    Private Inizializzato As Boolean
    ''' <summary>
    ''' Source row of the last copy; -1 means nothing copied, which disables paste in IncollaAzioni
    ''' and in the context menu.
    ''' </summary>
    Private bak_copia As Long
    Private AzioneCopiata, TimerCopiato, CiclicitaCopiata As Long
    Private loc_solo_Az As Boolean
    Private FrmPadre As Object
    Event AzioneModificata(ByVal azione As Long, ByVal posizione As Long)

#End Region

#Region "Dichiarazioni eventi"

    Sub New()
        ' Call automaticamente generata da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione in qualsiasi punto
        ' compreso dopo la chiamata a InitializeComponent
        Inizializzato = False
        azione = 0
        bak_copia = 0
        loc_solo_Az = False
        ModifyAz = False

        Dim indice As Integer
        ' The grid always has exactly six rows; AggiornaAzioni and IncollaAzioni loop over
        ' Rows.Count, not over the length of the event lists.
        For indice = 1 To 6
            Dim riga As DataRow = DTUCAzioni.NewRow()
            riga(0) = indice.ToString
            DTUCAzioni.Rows.Add(riga)
        Next

        Program.ImpostazioniBaseDataGrid(TblUcAzioni)
        ' Matching the alternating colour to the back colour makes every row look the same,
        ' overriding the Lime set in the designer.
        TblUcAzioni.TableStyles(0).AlternatingBackColor = TblUcAzioni.TableStyles(0).BackColor
        TblUcAzioni.TableStyles(0).PreferredRowHeight = 15

        Dim DTfont As New Font("Microsoft Sans Serif", 8.25!, _
                                FontStyle.Regular, GraphicsUnit.Point, _
                                CType(0, Byte))

        TblUcAzioni.Font = DTfont

    End Sub

#End Region

#Region "Proprieta' utili dell'oggetto"

    Private Sub UcAzioni_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'ridimensiona l'area
        ridimensiona()
    End Sub

    Private Sub UcAzioni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim index As Integer
        CMnuAzioni.MenuItems.Clear()
        For index = 0 To 2
            ' Items are added in the order copy, paste, clear (strings 250 to 252).
            ' ClickPopUpAzioni and MouseUp depend on these positions, with item 1 being paste.
            CMnuAzioni.MenuItems.Add(LeggiStr(250 + index, nometabpag), AddressOf ClickPopUpAzioni)
        Next
        ' Starts on column 1 because column 0 only holds the row number.
        TblUcAzioni.CurrentCell = New DataGridCell(0, 1)

    End Sub

    Private Sub UcAzioni_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        TblUcAzioni.Focus()
    End Sub

    Public Property Modificabili() As Boolean
        Get
            'Legge lo stato della modificabilita' delle azioni
            Modificabili = ModifyAz
        End Get
        Set(ByVal value As Boolean)
            'Permette la modificabilita' delle Azioni
            Dim colore As Color
            ModifyAz = value
            If ModifyAz Then
                colore = White
            Else
                colore = SystemColors.InactiveBorder
            End If
            RenrilioNoEditTextBoxColumn2.BackColor = colore
            RenrilioComboBoxColumn3.BackColor = colore
            RenrilioComboBoxColumn4.BackColor = colore
            RenrilioNoEditTextBoxColumn5.BackColor = colore
            ' If moving the current cell fails, the error is ignored so that the Refresh below
            ' still shows the new colours.
            Try
                TblUcAzioni.CurrentCell = New DataGridCell(0, 1)
            Catch e As Exception
                'Esecuzione dell'errore
            End Try
            TblUcAzioni.Refresh()
        End Set
    End Property
    '
    Public Property SoloAzioni() As Boolean
        '
        Get
            SoloAzioni = loc_solo_Az
        End Get
        '
        Set(ByVal value As Boolean)
            loc_solo_Az = value
            ridimensiona()
        End Set
        '
    End Property
    '

#End Region

#Region "Funzioni pubbliche"
    '
    Public Sub inizializza(ByRef ListAction As ClsEvAz, ByVal struttTimer As StrTimer)
        '
        Dim tmpstr As String
        Dim index As Long
        Dim tempoaz As Long
        ' A Static local in an instance method is kept per instance, so the block guarded by it
        ' runs only on the first call for this control.
        Static GiaCaricato As Boolean
        '
        Try
            '
            LocalListActions = ListAction
            ' Clears any earlier copy, so paste stays disabled until CopiaAzioni runs.
            bak_copia = -1
            '
            FrmPadre = Me.ParentForm
            ' Late-bound access: the control must already be on a form, otherwise this throws and
            ' control passes to the Catch.
            FrmPadre = FrmPadre.mdiparent
            '
            ' Assegna la caption della tabella delle azioni
            TblUcAzioni.CaptionText = LeggiStr(30, nometabpag)
            '
            ' Costruisce l'elenco dei TIMER usabili
            '
            RenrilioComboBoxColumn3.ComboBx.Items.Clear()       ' elimina tutti gli elementi della combo dei timer
            timerlist.Clearall()
            ' Squadra la lista dei timer da usare
            timerlist.Add(LeggiStr(200, "Timer"), "0")
            tmpstr = LeggiStr(201, "Timer") & " "
            For tempoaz = 1 To 9
                ' Each label shows the timer value divided by 1000 and rounded to two decimals, so
                ' 1234 becomes "Timer 1 (1.23" plus the unit string 7.
                If tempoaz < 26 Then timerlist.Add(tmpstr & tempoaz & " (" & Math.Round((struttTimer.Timer.Item(tempoaz - 1) / 1000), 2) & LeggiStr(7, nometabpag) & ")", tempoaz)
            Next
            '
            For index = 0 To timerlist.Count - 1
                ' Combo item positions match timerlist indices, so the index reported by
                ' ComboChanged can be stored as the timer value unchanged.
                RenrilioComboBoxColumn3.ComboBx.Items.Add(timerlist.Item(index))
            Next
            '
            AggiornaAzioni()
            '
            If Not GiaCaricato Then          'Carica eventi solo se non lo ha gia` fatto
                ' Costruisce l'elenco delle azioni impostabili
                '
                For index = 1 To DTUCAzioni.Rows.Count - 1
                    'Costruisce il numero delle righe
                    DTUCAzioni.Rows(index - 1)(0) = CStr(index)
                Next index
                ' Costruisce l'elenco delle azioni impostabili
                TblUcAzioni.TableStyles.Item(0).GridColumnStyles(0).HeaderText = LeggiStr(20, nometabpag)       ' Num...
                TblUcAzioni.TableStyles.Item(0).GridColumnStyles(1).HeaderText = LeggiStr(21, nometabpag)       ' Azioni...
                TblUcAzioni.TableStyles.Item(0).GridColumnStyles(2).HeaderText = LeggiStr(22, nometabpag)       ' TIMER 
                TblUcAzioni.TableStyles.Item(0).GridColumnStyles(3).HeaderText = LeggiStr(23, nometabpag)       ' Cicl...
                TblUcAzioni.TableStyles.Item(0).GridColumnStyles(4).HeaderText = LeggiStr(24, nometabpag)       ' Tipo T...
                Color.FromArgb(&H8000000F)                             'Colore di default dell'oggetto
                RenrilioComboBoxColumn4.ComboBx.Items.Clear()          ' elimina tutti gli elementi della combo per ciclare le azioni
                'carica i 16 numeri per ciclicita` combo per ciclare le azioni
                For tempoaz = 1 To 16
                    ' Sixteen entries "1" to "16"; the combo index 0 to 15 is what gets stored in
                    ' n_volte.
                    RenrilioComboBoxColumn4.ComboBx.Items.Add(CStr(tempoaz))
                Next
                'Carica il valore di default di azione selezionata all'apertura
                azione = 0
                GiaCaricato = True
                ridimensiona()
                Inizializzato = True
            End If
            '
        Catch
            '
            Call ControllaErrori("Sub inizializza of UserControl UCAzioni")
            '
        End Try
        '
    End Sub
    '
    Public Sub ApriAzioni()
        'Gestisce l'apertura del Form per fornire elenco delle Azioni
        Dim cellaselezionata As DataGridCell
        '
        cellaselezionata = TblUcAzioni.CurrentCell
        ' The action picker opens only from column 1. LocalFrmAz must be assigned before this
        ' call; both callers in this class create it just before and release it afterwards.
        If cellaselezionata.ColumnNumber = 1 Then
            'Se si e` lì dove si puo` fare, apre la lista delle azioni
            'Inizializza l'elemento da evidenziare 
            LocalFrmAz.SelezionaPrimoElemento()
            LocalFrmAz.ShowDialog()
            '
            If LocalFrmAz.AzioneSelezionata <> -1 Then
                '
                'Aggiorna l'elenco delle azioni
                local_evaz.azione.Item(TblUcAzioni.CurrentCell.RowNumber) = LocalFrmAz.AzioneSelezionata
                ' A newly chosen action starts with no timer and a repeat count of 0, so settings
                ' from the previous action are not carried over.
                local_evaz.Timer.Item(TblUcAzioni.CurrentCell.RowNumber) = 0
                local_evaz.n_volte.Item(TblUcAzioni.CurrentCell.RowNumber) = 0
                '
                RaiseEvent AzioneModificata(LocalFrmAz.AzioneSelezionata, TblUcAzioni.CurrentCell.RowNumber)
                '
                AggiornaAzioni()
                '
            End If
        End If
        '
    End Sub
    '
    Public Sub CopiaAzioni()
        ' Fa una copia pubblica delle azioni
        '
        bak_copia = TblUcAzioni.CurrentCell.RowNumber
        '
        AzioneCopiata = CLng(local_evaz.azione.Item(bak_copia))
        ' The values are kept in fields, so a paste still works after the source row has been
        ' changed.
        TimerCopiato = CLng(local_evaz.Timer.Item(bak_copia))
        CiclicitaCopiata = CLng(local_evaz.n_volte.Item(bak_copia))
        '
        AggiornaAzioni()
        '
    End Sub
    Public Sub IncollaAzioni()
        'Incolla la copia di azioni
        Dim cnriga As Integer = TblUcAzioni.CurrentRowIndex
        Dim riga As Long
        Dim cella As DataGridCell
        'Effettua il copia solo se è stata configurata una copia per incollarla
        If ModifyAz AndAlso bak_copia > -1 Then
            'Imposta la riga corrente
            cnriga = TblUcAzioni.CurrentRowIndex
            'Controlla solo le celle attualmente selezionate
            For i As Integer = 0 To DTUCAzioni.Rows.Count - 1
                ' Moving CurrentRowIndex raises CurrentCellChanged, which updates azione. The
                ' original row is restored from cnriga after the loop.
                TblUcAzioni.CurrentRowIndex = i
                'è selezionata ?
                If TblUcAzioni.IsSelected(i) Or i = cnriga Then
                    '
                    cella = TblUcAzioni.CurrentCell
                    ' riga equals i here; every selected row plus the row that was current
                    ' receives the copy.
                    riga = cella.RowNumber
                    'fa la copia
                    local_evaz.azione.Item(riga) = AzioneCopiata
                    local_evaz.Timer.Item(riga) = TimerCopiato
                    local_evaz.n_volte.Item(riga) = CiclicitaCopiata
                    '
                    TblUcAzioni.Focus()
                    '
                End If
            Next i
            '
        End If
        '
        AggiornaAzioni()
        TblUcAzioni.CurrentRowIndex = cnriga
        '
    End Sub
    Public Sub CaricaNuovoElencoAz(ByVal evazpassato As StrEventi)
        '
        ' Carica l'elenco di eventi fornito
        '
        local_evaz = evazpassato
        AggiornaAzioni()
    End Sub
    '
    Public Sub CancellaAzioni()
        ' Procedura di cancellazione di eventi TIME
        '
        If ModifyAz = True Then
            ' Procedura di cancellazione
            local_evaz.ClearAz(TblUcAzioni.CurrentCell.RowNumber)
        End If
        '
        AggiornaAzioni()
        '
    End Sub

#End Region

#Region "Funzioni private"

    ''' <summary>
    ''' Dispatch compares menu text, so if two localised strings were identical, the first matching
    ''' Case would win.
    ''' </summary>
    Private Sub ClickPopUpAzioni(ByVal sender As Object, ByVal e As System.EventArgs)
        'PopUp per l'uso dei comandi speciali
        If ModifyAz = True Then
            '
            Select Case sender.text
                '
                Case CMnuAzioni.MenuItems.Item(0).Text
                    'Copia
                    CopiaAzioni()
                    '
                Case CMnuAzioni.MenuItems.Item(1).Text
                    'Incolla
                    Call IncollaAzioni()
                    '
                Case CMnuAzioni.MenuItems.Item(2).Text
                    'Cancella
                    CancellaAzioni()
                    '
            End Select
            '
        End If
        '
    End Sub
    '
    Private Sub ridimensiona()
        ''Cambia il n. delle colonne in funzione dell'elemento "SoloAzioni"
        'Imposta le pisizioni e dimensioni fisse della griglia
        TblUcAzioni.Top = 1
        TblUcAzioni.Left = 1
        ' Top and Left are subtracted twice to leave a one-pixel margin on both sides.
        TblUcAzioni.Height = AdattaHeightEWidth(Me.Height - (TblUcAzioni.Top * 2))
        TblUcAzioni.Width = AdattaHeightEWidth(Me.Width - (TblUcAzioni.Left * 2))
        'Imposta le dimensioni delle colonne fisse
        TblUcAzioni.TableStyles(0).GridColumnStyles(0).Width = 40
        'Imposta le dimensioni delle colonne variabili non visibili
        If Not loc_solo_Az Then
            ' la larghezza delle colonne da 4 a 5 
            ' e` fissa indipendentemente dalla larghezza del primo riquadro
            ' pertanto togliere 90 e 60 pixel dalla larghezza
            TblUcAzioni.TableStyles(0).GridColumnStyles(3).Width = 90
            TblUcAzioni.TableStyles(0).GridColumnStyles(4).Width = 60
            ' calcolare quanto resta per le altre due                           ' riquadri
            Dim Larghezza_utilizzabile As Integer
            ' Example: Width 462, RowHeaderWidth 15, fixed columns 40, 90 and 60 give 257. Column
            ' 1 then gets 257/2 - 5 = 123.5, stored as 124 by integer conversion, and column 2 is
            ' set to the same width.
            Larghezza_utilizzabile = TblUcAzioni.Width - TblUcAzioni.TableStyles(0).RowHeaderWidth _
                                                     - TblUcAzioni.TableStyles(0).GridColumnStyles(0).Width _
                                                     - TblUcAzioni.TableStyles(0).GridColumnStyles(3).Width _
                                                     - TblUcAzioni.TableStyles(0).GridColumnStyles(4).Width
            TblUcAzioni.TableStyles(0).GridColumnStyles(1).Width = (Larghezza_utilizzabile / 2) - 5
            TblUcAzioni.TableStyles(0).GridColumnStyles(2).Width = TblUcAzioni.TableStyles(0).GridColumnStyles(1).Width
        Else
            'Imposta il nome delle colonne fisse e la grandezza
            TblUcAzioni.TableStyles(0).GridColumnStyles(1).Width = 350
            ' In actions-only mode the timer columns are hidden by giving them zero width and
            ' empty headers.
            TblUcAzioni.TableStyles(0).GridColumnStyles(2).Width = 0
            TblUcAzioni.TableStyles(0).GridColumnStyles(3).Width = 0
            TblUcAzioni.TableStyles(0).GridColumnStyles(4).Width = 0
            TblUcAzioni.TableStyles(0).GridColumnStyles(2).HeaderText = ""       ' TIMER...
            TblUcAzioni.TableStyles(0).GridColumnStyles(3).HeaderText = ""       ' Cicl...
            TblUcAzioni.TableStyles(0).GridColumnStyles(4).HeaderText = ""       ' Tipo T...
        End If
    End Sub

    ''' <summary>
    ''' Rewrites every row from local_evaz and also normalises it: a row without an action gets
    ''' timer and count reset to 0, and a row without a timer gets its count reset to 0.
    ''' </summary>
    Private Sub AggiornaAzioni()
        ' Riempie la tabella delle azioni direttamente (per ora passiva)
        '
        Dim azca, whilesi, whileno As String
        Dim index As Long
        Try
            azca = LeggiStr(100, nometabpag)
            whilesi = LeggiStr(101, nometabpag)
            whileno = LeggiStr(102, nometabpag)
            ' Returns before inizializza has finished its first pass. An action, timer or type
            ' index outside its list throws, and the Catch stops the refresh partway through.
            If Not Inizializzato Then Exit Try
            'Carica l`elenco azioni su ogni Azione visibile(partendo da 0)
            For index = 0 To DTUCAzioni.Rows.Count - 1
                ' Carica il nome della riga 1
                DTUCAzioni.Rows(index)(1) = LocalListActions.Name.Item(local_evaz.azione.Item(index))
                If local_evaz.azione.Item(index) <> 0 Then
                    ' Azione impostata
                    ' Carica il Timer nella riga 2
                    DTUCAzioni.Rows(index)(2) = timerlist.Item(local_evaz.Timer.Item(index))
                    ' n_volte is zero-based, so a stored 0 is shown as "1".
                    DTUCAzioni.Rows(index)(3) = local_evaz.n_volte.Item(index) + 1
                    '--------------------------------------------------------------------------------
                    ' Riscrizione dell'azione --------------------------------------------------
                    If local_evaz.Timer.Item(index) <> 0 Then
                        'Solo se attivato il timer. E` vuoto se tale dato non verra` scritto
                        If local_evaz.n_volte.Item(index) > 0 Then
                            ' Va solo finche non arriva al tot
                            DTUCAzioni.Rows(index)(4) = whileno
                        Else
                            If LocalListActions.TipoAzione.Item(local_evaz.azione.Item(index)) = 0 Then
                                DTUCAzioni.Rows(index)(4) = azca
                            Else
                                DTUCAzioni.Rows(index)(4) = whilesi
                            End If
                        End If
                    Else
                        ' Azzera la parte delle ciclicita` se non c'e` stato il TIMER
                        local_evaz.n_volte.Item(index) = 0
                        DTUCAzioni.Rows(index)(3) = ""
                        DTUCAzioni.Rows(index)(4) = ""
                    End If
                Else
                    'Se non c'e` azione --> azzera timer e n_volte
                    local_evaz.Timer.Item(index) = 0
                    local_evaz.n_volte.Item(index) = 0
                    ' Azzera il resto della tabella
                    DTUCAzioni.Rows(index)(2) = ""
                    DTUCAzioni.Rows(index)(3) = ""
                    DTUCAzioni.Rows(index)(4) = ""

                End If
            Next index
            TblUcAzioni.Refresh()
            '
        Catch
            Call ControllaErrori("Sub AggiornaAzioni of UserControl UCAzioni")
        End Try
        '
    End Sub

    Private Sub CancellaAzione(ByVal AzDaCanc As Long)
        ' Cancella le azioni
        '
        If ModifyAz = True Then
            'Cancella le azioni completamente
            local_evaz.azione.Item(AzDaCanc) = 0
            local_evaz.Timer.Item(AzDaCanc) = 0
            local_evaz.n_volte.Item(AzDaCanc) = 0
        End If
        '
    End Sub

    ''' <summary>
    ''' Writes to the row in azione rather than to the combo's own row, so the current row must have
    ''' been recorded before the combo changes.
    ''' </summary>
    Private Sub RenrilioComboBoxColumn4_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn4.ComboChanged
        'Cambiamento dell'indice nella combo box (Parte sinistra)
        'Inserisce il comando corrispondente nella tabella del File
        '
        If ModifyAz = True Then
            ' e' in modifica, accetta solo qualcosa se e' modificabile
            local_evaz.n_volte.Item(azione) = index
            local_evaz.n_volte.Item(azione) = index
            'Carica il nuovo Tipo di Timer nella tabella
            DTUCAzioni.Rows(azione)(3) = local_evaz.n_volte.Item(azione) + 1
        End If
        AggiornaAzioni()
        '
    End Sub
    '
    Private Sub RenrilioComboBoxColumn3_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn3.ComboChanged
        ' Cambiamento dell'indice della ComboBox
        ' Selezione della riga della tabella come quella fisica
        '
        If ModifyAz = True Then
            ' e' in modifica, accetta solo qualcosa se e' modificabile
            local_evaz.Timer.Item(azione) = index
            ' The timer is stored even when the row has no action, but AggiornaAzioni then resets
            ' it to 0.
            If local_evaz.azione.Item(azione) <> 0 Then
                'Carica il nuovo Tipo di Timer nella tabella
                DTUCAzioni.Rows(azione)(2) = timerlist.Item(local_evaz.Timer.Item(azione))
            End If
        End If
        AggiornaAzioni()
        '
    End Sub

    Private Sub EseguiComandiCambioCella()
        'Inizia ----------------------------------------------------------------
        'Comandi normali di cambiamento delle celle -----------------------------
        azione = TblUcAzioni.CurrentRowIndex
        'Fine ------------------------------------------------------------------
    End Sub
    '
    Private Sub TblUcAzioni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblUcAzioni.Click
        'Cambiamento della cella
        Call EseguiComandiCambioCella()
    End Sub

    Private Sub TblUcAzioni_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblUcAzioni.CurrentCellChanged
        'Cambiamento della cella
        Dim cella As Integer
        Call EseguiComandiCambioCella()
        'Inizio ----------------------------------------------------------------
        'Impedisce che ci si possa mettere sulla riga 0 che e` fissa-------------
        cella = TblUcAzioni.CurrentCell.ColumnNumber
        'Se si tenta di andare nella prima riga, va sulla seconda -------------
        If cella = 0 Then
            cella = 1
            ' Setting CurrentCell raises this event again, this time with column 1, so the
            ' redirect does not loop.
            TblUcAzioni.CurrentCell = New DataGridCell(TblUcAzioni.CurrentCell.RowNumber, 1)
        End If
        'Inizio----------------------------------------------------------
        'Mostra nel tooltip descrittivo il tipo di timer ------------------------
        If cella = 4 Then
            '
            If DataSet1.Tables(0).Rows(TblUcAzioni.CurrentCell.RowNumber).Item(4) = LeggiStr(100, nometabpag) Then
                ' A tooltip appears only when the type cell holds one of the three type texts; any
                ' other text leaves the previous tooltip in place.
                TTipTipoTIMER.SetToolTip(TblUcAzioni, LeggiStr(90, nometabpag))
                '
            ElseIf DataSet1.Tables(0).Rows(TblUcAzioni.CurrentCell.RowNumber).Item(4) = LeggiStr(101, nometabpag) Then
                TTipTipoTIMER.SetToolTip(TblUcAzioni, LeggiStr(91, nometabpag))
                '
            ElseIf DataSet1.Tables(0).Rows(TblUcAzioni.CurrentCell.RowNumber).Item(4) = LeggiStr(102, nometabpag) Then
                TTipTipoTIMER.SetToolTip(TblUcAzioni, LeggiStr(92, nometabpag))
                '
            End If
        End If
        'Fine ------------------------------------------------------------------
    End Sub

    Private Sub TblUcAzioni_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblUcAzioni.DoubleClick
        ' Apre il form per la selezione delle azioni col doppio click del mouse
        If ModifyAz = True Then
            ' A new picker is created for each opening and released afterwards, so it always
            ' reflects the current LocalListActions.
            LocalFrmAz = New FrmAzioni()
            LocalFrmAz.inizializza(LocalListActions, "EnableEvAz")
            ApriAzioni()
            LocalFrmAz.Dispose()
            LocalFrmAz = Nothing
        End If
        '
    End Sub

    Private Sub TblUcAzioni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblUcAzioni.KeyDown
        'Tasti nella tabella delle Azioni
        If ModifyAz = True Then
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    Me.Focus()
                    'Cancella le azioni
                    If local_evaz.azione.Item(azione) = 0 Then
                    Else
                        ' Confirmation is asked only for a row that holds an action; on "No",
                        ' focus returns to the grid and the method exits early.
                        If MessageBox.Show(LeggiStr(6, nometabpag), "", MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then CancellaAzioni() Else TblUcAzioni.Focus() : Exit Sub
                    End If
                    '
                Case Keys.C
                    'Copia (In teoria CTRL-C, e' alto a sx, quindi estetico
                    If e.Control = True Then CopiaAzioni()
                    '
                Case Keys.V
                    'Incolla (In teoria CTRL-V, e' alto a sx, quindi estetico
                    If e.Control = True Then IncollaAzioni()
                    '
                Case Keys.Insert
                    'Gestisce gli Ins sulla tastiera
                    If e.Shift = True Then
                        IncollaAzioni()
                    ElseIf e.Control = True Then
                        CopiaAzioni()
                    End If
                    '
                Case Keys.Enter
                    'Comando Ins disabilitato
                Case Else
                    'Gestisce il cambiamento delle azioni
                    'Comandi normali di cambiamento delle celle
                    Call EseguiComandiCambioCella()
            End Select
            TblUcAzioni.Focus()
        End If
        '
    End Sub

    Private Sub TblUcAzioni_RENRILIOKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblUcAzioni.RENRILIOKeyDialog
        'Il tasto nella tabella delle Azioni apre il form per la selezione delle azioni
        If ModifyAz = True Then
            If keyData = Keys.Enter Then
                LocalFrmAz = New FrmAzioni()
                LocalFrmAz.inizializza(LocalListActions, "EnableEvAz")
                ApriAzioni()
                LocalFrmAz.Dispose()
                LocalFrmAz = Nothing
            End If
        End If
        '
    End Sub

    '
    Private Sub TblUcAzioni_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblUcAzioni.MouseUp
        'Gestisce il cambiamento degli indici delle combobox
        If ModifyAz = True Then
            'Lancia il menu' se e` attivata la copia di azioni
            If bak_copia <> -1 Then
                ' Paste is enabled only after a copy has been made.
                CMnuAzioni.MenuItems.Item(1).Enabled = True
            Else
                CMnuAzioni.MenuItems.Item(1).Enabled = False
            End If
            ' 
            If e.Button = MouseButtons.Right Then CMnuAzioni.Show(TblUcAzioni, New System.Drawing.Point(e.X, e.Y))
            'Comandi normali di cambiamento delle celle
            If e.Button = MouseButtons.Left Then EseguiComandiCambioCella()
        End If
    End Sub

#End Region

End Class
