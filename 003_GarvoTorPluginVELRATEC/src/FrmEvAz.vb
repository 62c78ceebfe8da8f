' Edits a table of 64 event slots, each holding an event code, a description and up to six actions
' with timer and cycle settings, shown in the TblEventi grid beside the UcAzioni1 action panel.
' inizializza must run first: it takes the parameter structure and the event and action name
' lists, fills the grid through Aggiorna and loads the current slot through
' EseguiAzioniCambioRiga. Grid clicks, keys and buttons then change the slots in Loc_strutt
' directly. Each change of a slot's event code goes through AbilitaDisabilitaAssSeNecessario
' before the new code is written, so channel associations follow whether the slot is in use.
' Stampa turns the used slots into a print table.
Option Strict Off
Option Explicit On 
Imports GarvoTor
Imports GarvoTor.Enumerazioni
Public Class FrmEvAz
#Region "Const"
    ''' <summary>
    ''' Page name passed to every LeggiStr call here, so all captions and messages come from this
    ''' one page of the string table.
    ''' </summary>
    Const nometabpag As String = "PagEvAzioni"
#End Region
#Region "Proprietà"
    Public Const TablePrintable As Boolean = True
#End Region
#Region "Variabili"
    ''' <summary>
    ''' Number of grid rows Aggiorna fills; set to 64 in inizializza, matching the 64 rows built in
    ''' the constructor.
    ''' </summary>
    Dim maxev As Long
    Dim Loc_strutt As Parametri_Radio_Cassetto
    ''' <summary>
    ''' Zero-based index of the slot shown in the grid; Eventi is indexed from 1, so slot n is
    ''' always read as Eventi(n + 1).
    ''' </summary>
    Dim evento As Long
    Dim LocalListEvent, LocalListAz As ClsEvAz
    Dim AbilitaRedim As Boolean
    ''' <summary>
    ''' Late-bound MDI parent, set only in inizializza; Escape calls RisettaFuoco on it, so it must
    ''' be set before that key is used.
    ''' </summary>
    Dim FrmPadre As Object
    ''' <summary>
    ''' Timer labels rebuilt on each Stampa call and looked up by an action's timer number.
    ''' </summary>
    Dim timerlist As CollectionRENRILIO
    Public GiaAttivato As Boolean
    ''' <summary>
    ''' Row selected by the last EseguiAzioniCambioRiga, kept so that the next call can unselect it.
    ''' </summary>
    Dim r As Integer
#End Region
#Region "Windows Form"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim I As Integer
        ' Builds the 64 fixed rows once; column 0 starts as 1 to 64 and Aggiorna later rewrites it
        ' as 0 to 63, the slot index.
        For I = 1 To 64
            Dim DReader As DataRow
            DReader = DTEv.NewRow
            DReader.Item(0) = I.ToString()
            DTEv.Rows.Add(DReader)
        Next
        ImpostazioniBaseDataGrid(TblEventi)
        TblEventi.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke
        GestForm.AggiungiFormDaLista(Me)
        LocalListEvent = New ClsEvAz()
        LocalListAz = New ClsEvAz()
        timerlist = New CollectionRENRILIO()
        evento = 0
        Me.Text = LeggiStr(50, nometabpag)
        TblEventi.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(0, nometabpag)
        TblEventi.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(1, nometabpag)

    End Sub
#End Region
#Region "Form"
    Private Sub FrmEvAz_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Key code 27 is Escape, which hands focus back through the parent form; any other key is
        ' left unhandled.
        If e.KeyCode = 27 Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub
    Private Sub FrmEvAz_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = 112 Then
            Exit Sub
        End If
    End Sub
    Private Sub FrmEvAz_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub
    Private Sub FrmEvAz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 only shows the slot number, so the current cell is moved to the name column, as
        ' TblEventi_CurrentCellChanged also does.
        If TblEventi.CurrentCell.ColumnNumber = 0 Then
            TblEventi.CurrentCell = New DataGridCell(TblEventi.CurrentCell.RowNumber, 1)
        End If
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Loc_strutt and both lists are stored before Aggiorna runs, because Aggiorna and
    ''' EseguiAzioniCambioRiga read them. Any exception is passed to ControllaErrori, so a failure
    ''' here leaves the form partly set up.
    ''' </summary>
    Public Sub inizializza(ByRef StruttGen As Parametri_Radio_Cassetto, ByRef listevent As ClsEvAz, ByRef ListAction As ClsEvAz)
        Try
            'setta il padre
            FrmPadre = Me.MdiParent
            maxev = 64
            evento = 0
            'ritorna i canali di un evento
            Loc_strutt = StruttGen
            'passa la struttura dei parametri dell'evento deselezionato
            LocalListEvent = listevent
            LocalListAz = ListAction
            Cursor.Current = Cursors.WaitCursor
            TblEventi.CaptionText = LeggiStr(70, nometabpag)
            LblDescrAss.Text = LeggiStr(60, nometabpag)
            AssegnaHelp(Me, HelpProvider1, "EvAz.htm")
            Aggiorna()
            ' Loads slot 0 into the action panel first; EseguiAzioniCambioRiga then reloads it for
            ' whichever row is current.
            UcAzioni1.CaricaNuovoElencoAz(Loc_strutt.Eventi(1))
            UcAzioni1.Modificabili = True
            'carica le associazioni e le abilitazioni e caiva gli eventi selezionati della tabella1
            EseguiAzioniCambioRiga()
            Cursor.Current = Cursors.Default
            CmdCancella.Text = LeggiStr(303, nometabpag)
            CmdDuplica.Text = LeggiStr(300, nometabpag)
            CmdCercAz.Text = LeggiStr(301, nometabpag)
            CmdCercTim.Text = LeggiStr(302, nometabpag)
        Catch
            ControllaErrori("Sub inizializza of Form FrmEvAz")
        End Try
    End Sub
    ''' <summary>
    ''' Builds one table with a header row for each used slot, followed by one row for each non-zero
    ''' action of that slot. The table is always added to DSTotal; the print dialog is shown only
    ''' when SoloAdd is False, so several pages can be gathered before printing.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim Tab As New DataTable
        Dim sup As String
        Dim suo As String
        Dim sur As String
        Dim ColName As String
        Dim LoadSet As DataSet
        Dim Rig As DataRow
        Dim k As Integer
        Dim j As Integer
        Dim TmpStr As String
        Dim FormStamp As FrmStampa
        LoadSet = New DataSet()
        sup = LeggiStr(100, nometabpag)
        suo = LeggiStr(101, nometabpag)
        sur = LeggiStr(102, nometabpag)
        ' The no-timer label goes in first, then timers 1 to 9, each shown in seconds rounded to
        ' two places: a timer of 1500 ms reads "... 1 (1.5 ...)".
        timerlist.Clearall()
        timerlist.Add(LeggiStr(200, "Timer"), "0")
        ColName = LeggiStr(201, "Timer") & " "
        For j = 1 To 9
            If j < 26 Then
                timerlist.Add(ColName & j & " (" & Math.Round(Loc_strutt.Timer.Timer.Item(j - 1) / 1000, 2) & " " & LeggiStr(7, nometabpag) & ")", j)
            End If
        Next
        LoadSet.Tables.Add("TblAssEvAz")
        If Not LoadSet.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            LoadSet.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(50, nometabpag))
        End If
        LoadSet.Tables(0).Columns.Add("EVENTO")
        LoadSet.Tables(0).Columns.Add("AZIONE")
        LoadSet.Tables(0).Columns.Add("TIMER")
        LoadSet.Tables(0).Columns.Add("CICLI")
        LoadSet.Tables(0).Columns.Add("TIPO TIMER")
        LoadSet.Tables(0).Columns(0).Caption = LeggiStr(1, nometabpag)
        LoadSet.Tables(0).Columns(1).Caption = LeggiStr(21, nometabpag)
        LoadSet.Tables(0).Columns(2).Caption = LeggiStr(22, nometabpag)
        LoadSet.Tables(0).Columns(3).Caption = LeggiStr(23, nometabpag)
        LoadSet.Tables(0).Columns(4).Caption = LeggiStr(24, nometabpag)
        ' Empty slots (code 0) get no rows at all; the header shows the zero-based slot number and
        ' the event name found by its code.
        For j = 0 To 63
            If Loc_strutt.Eventi(j + 1).evento <> 0 Then
                'controlla se appartiene ad un evento da stampare
                Rig = LoadSet.Tables(0).NewRow()
                'Aggiunta delle informazioni
                Rig.Item("EVENTO") = "(" + LeggiStr(500, nometabpag) + ":" + j.ToString() + ") " & LocalListEvent.Name.Item(CType(Loc_strutt.Eventi(j + 1).evento, String))
                Rig.Item("AZIONE") = ""
                Rig.Item("TIMER") = ""
                Rig.Item("CICLI") = ""
                Rig.Item("TIPO TIMER") = ""
                LoadSet.Tables(0).Rows.Add(Rig)
                'controlla il ciclo delle max 6 azioni associate
                For k = 0 To 5
                    If Loc_strutt.Eventi(j + 1).azione.Item(k) <> 0 Then
                        'controlla se è da visualizzare
                        Rig = LoadSet.Tables(0).NewRow()
                        'Aggiunta delle informazioni
                        Rig.Item("EVENTO") = ""
                        Rig.Item("AZIONE") = LocalListAz.Name.Item(CType(Loc_strutt.Eventi(j + 1).azione.Item(k), Integer))
                        Rig.Item("TIMER") = timerlist.Item(CType(Loc_strutt.Eventi(j + 1).Timer.Item(k), Integer))
                        ' n_volte holds repetitions beyond the first, so a stored 2 prints as 3
                        ' cycles.
                        Rig.Item("CICLI") = Loc_strutt.Eventi(j + 1).n_volte.Item(k) + 1
                        ' Timer type: with no timer it stays blank; with a timer and n_volte > 0
                        ' it is the cycles label; otherwise the action's TipoAzione chooses
                        ' between the other two labels (0 gives sup, anything else suo).
                        If Loc_strutt.Eventi(j + 1).Timer.Item(k) <> 0 Then
                            'costruisce il nome del timer
                            If Loc_strutt.Eventi(j + 1).n_volte.Item(k) > 0 Then
                                'controlla che ci siano dei cicli
                                Rig.Item("TIPO TIMER") = sur
                            Else
                                'carica il nome del timer off se solo Timerr altrimenti off-cicli
                                If LocalListAz.TipoAzione.Item(Loc_strutt.Eventi(j + 1).azione.Item(k)) = 0 Then
                                    Rig.Item("TIPO TIMER") = sup
                                Else
                                    Rig.Item("TIPO TIMER") = suo
                                End If
                            End If
                        Else
                            Rig.Item("TIPO TIMER") = ""
                        End If
                        LoadSet.Tables(0).Rows.Add(Rig)
                    End If
                Next
            End If
        Next
        ' A DataTable can belong to only one DataSet, so a copy is added to DSTotal rather than
        ' the table already owned by LoadSet.
        Tab = LoadSet.Tables(0).Copy
        DSTotal.Tables.Add(Tab)
        If Not SoloAdd Then
            FormStamp = New FrmStampa()
            FormStamp.inizializza(DSTotal)
            FormStamp.ShowDialog(Me)
            FormStamp.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Redraws every row from the slot codes, with names looked up by code as a string key and
    ''' trimmed, then re-inits the action panel with the current timers and reselects the current
    ''' row.
    ''' </summary>
    Public Sub Aggiorna()
        Dim i As Integer
        Dim T_ev As String
        For i = 1 To maxev
            T_ev = Trim(LocalListEvent.Name.Item(CType(Loc_strutt.Eventi(i - 1 + 1).evento, String)))
            DTEv.Rows(i - 1).Item(0) = CStr(i - 1)
            DTEv.Rows(i - 1).Item(1) = T_ev
        Next
        UcAzioni1.inizializza(LocalListAz, Loc_strutt.Timer)
        TblEventi.Select(TblEventi.CurrentCell.RowNumber)
    End Sub

    ''' <summary>
    ''' Picks an event code for the current slot. Choosing an event already used by another slot
    ''' asks for confirmation, and No leaves the slot unchanged. The picker is always disposed,
    ''' either on the main path or in Finally.
    ''' </summary>
    Public Sub ApriEventi()
        Dim CollEv As CollectionRENRILIO
        Dim AssOk As Long
        Dim ListEv As FrmEventi = New FrmEventi()
        Try
        ListEv.inizializza(LocalListEvent, "EnableEvAz")
        ListEv.SelezionaPrimoElemento()
        ListEv.ShowDialog(Me)
        ' -1 means the dialog was closed without a choice; 0 means the slot should be emptied,
        ' which asks for confirmation only when the slot is in use, and ends there.
        If ListEv.EventoSelezionato <> -1 Then
            If ListEv.EventoSelezionato = 0 Then
                If Loc_strutt.Eventi(evento + 1).evento <> 0 Then
                    AssOk = MessageBox.Show(LeggiStr(5, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If AssOk = MsgBoxResult.Yes Then
                        Loc_strutt.Eventi(evento + 1).evento = ListEv.EventoSelezionato
                        DTEv.Rows(TblEventi.CurrentCell.RowNumber).Item(1) = Trim(LocalListEvent.Name.Item(CType(Loc_strutt.Eventi(evento + 1).evento, String)))
                        AbilitaDisabilitaAssSeNecessario(ListEv.EventoSelezionato, evento)
                        EseguiAzioniCambioRiga()
                    Else
                        Exit Sub
                    End If
                End If
                Exit Sub
            End If
            ' The returned collection lists every slot holding this code; an empty one means the
            ' code is free.
            CollEv = RicercaSeGiaUsata(ListEv.EventoSelezionato)
            If CollEv.Count() > 0 Then
                AssOk = MessageBox.Show(LeggiStr(160, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If AssOk = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            CollEv = Nothing
            ' Called before the code is written, because it checks whether the slot was empty to
            ' decide whether to enable channel associations.
            AbilitaDisabilitaAssSeNecessario(ListEv.EventoSelezionato, evento)
            Loc_strutt.Eventi(evento + 1).evento = ListEv.EventoSelezionato
            DTEv.Rows(TblEventi.CurrentCell.RowNumber).Item(1) = Trim(LocalListEvent.Name.Item(CType(Loc_strutt.Eventi(evento + 1).evento, String)))
            EseguiAzioniCambioRiga()
            TblEventi.Focus()
            ListEv.Dispose()
            ListEv = Nothing

        End If
        Finally
            ' Also runs after the Exit Sub paths above, so the picker is disposed however the
            ' method ends.
            If ListEv IsNot Nothing Then ListEv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Moves to and selects the row given in posfinestra; the late-bound Object is converted to a
    ''' row index.
    ''' </summary>
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        TblEventi.CurrentRowIndex = posfinestra
        TblEventi.Select(posfinestra)
    End Sub
#End Region
#Region "Private Methods"
    Private Sub AggiungiEvento(ByVal Numero As Long)
        'Ricerca il primo evento disponibile
        Dim i As Long
        ' Takes the first empty slot. If none is found, evento ends at 64, goes back to the row
        ' shown and the "no free slot" message is shown.
        For i = 0 To 63
            If Loc_strutt.Eventi(i + 1).evento = 0 Then
                evento = i
                ' Called before the slot gets its code, so it still sees the slot as empty and
                ' enables the channel associations for it.
                AbilitaDisabilitaAssSeNecessario(Numero, evento)
                Loc_strutt.Eventi(i + 1).evento = Numero
                DTEv.Rows(evento).Item(1) = Trim(LocalListEvent.Name.Item(CType(Loc_strutt.Eventi(evento + 1).evento, String)))
                Exit For
            End If
            evento = i + 1
        Next i
        ' evento is below 64 only when Exit For ran, so i still holds the free slot: the grid goes
        ' to it, as the key page goes to its copy, so the description and actions shown are its.
        If evento < 64 Then
            TblEventi.CurrentRowIndex = i
            EseguiAzioniCambioRiga()
            Exit Sub
        End If
        evento = TblEventi.CurrentRowIndex
        MessageBox.Show(LeggiStr(212, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Scans all 64 slots and adds the zero-based index of each slot whose code equals Evpass.
    ''' </summary>
    Private Function RicercaSeGiaUsata(ByVal Evpass As Long) As CollectionRENRILIO
        Dim I As Integer
        Dim Coll As New CollectionRENRILIO()
        For I = 0 To 63
            If Loc_strutt.Eventi(I + 1).evento = Evpass Then
                Coll.Add(I, -1)
            End If
        Next I
        Return (Coll)
    End Function
    ''' <summary>
    ''' Must run before the slot's code changes. A code of 0 always disables the slot's
    ''' associations. A non-zero code enables them only if the slot is still empty: putting code 12
    ''' into an empty slot 3 enables them, while replacing code 7 with 12 in slot 3 changes nothing.
    ''' </summary>
    Private Sub AbilitaDisabilitaAssSeNecessario(ByVal EvAtt As Long, ByVal PosAtt As Long)
        ' With Option Strict Off the string "0" is compared as a number, so this is true exactly
        ' when EvAtt is 0.
        If EvAtt = CStr(0) Then
            AbilDisabilCanaliPerEvento(PosAtt, False)
            Exit Sub
        End If
        If EvAtt Then
            If Loc_strutt.Eventi(PosAtt + 1).evento = 0 Then
                AbilDisabilCanaliPerEvento(PosAtt, True)
            End If
        ElseIf Loc_strutt.Eventi(PosAtt + 1).evento <> 0 Then
            AbilDisabilCanaliPerEvento(PosAtt, False)
        End If
    End Sub
    ''' <summary>
    ''' Goes through all 128 channels but touches only those whose canale_abilitato value is
    ''' non-zero, switching that channel's association with slot RigaAtt on or off.
    ''' </summary>
    Private Sub AbilDisabilCanaliPerEvento(ByVal RigaAtt As Long, ByVal abil As Boolean)
        Dim i As Long
        For i = 0 To 127
            If (Not abil) And (Not Loc_strutt.Canali(i + 1).canale_abilitato.Value = 0) Then
                Loc_strutt.Canali(i + 1).AbilitaDisabilitaAss(RigaAtt, False)
            ElseIf (abil) And (Not Loc_strutt.Canali(i + 1).canale_abilitato.Value = 0) Then
                Loc_strutt.Canali(i + 1).AbilitaDisabilitaAss(RigaAtt, True)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Any error from unselecting the previous row is ignored so that the refresh still runs.
    ''' </summary>
    Private Sub EseguiAzioniCambioRiga()
        Try
            TblEventi.UnSelect(r)
        Catch ex As Exception
        End Try
        TblEventi.Select(TblEventi.CurrentCell.RowNumber)
        ' evento must be updated before TxtDescrAss.Text is set below: that assignment raises
        ' TextChanged, which writes the text back into the slot at evento.
        evento = TblEventi.CurrentRowIndex
        UcAzioni1.CaricaNuovoElencoAz(Loc_strutt.Eventi(evento + 1))
        ToolTip1.SetToolTip(TblEventi, LocalListEvent.Description.Item(CType(Loc_strutt.Eventi(evento + 1).evento, Long)))
        TxtDescrAss.Text = Loc_strutt.Eventi(evento + 1).Descrizione
        ' The delete and duplicate buttons and the action panel are shown only for a slot that
        ' holds an event.
        If Loc_strutt.Eventi(TblEventi.CurrentCell.RowNumber + 1).evento <> 0 Then
            CmdCancella.Visible = True
            CmdDuplica.Visible = True
            UcAzioni1.Visible = True
            'Non e' importante dove viene visualizzato solo devono essere visibili solo così quando si ripassa ad un evento con l'associazione si riaccendo
        Else
            CmdCancella.Visible = False
            CmdDuplica.Visible = False
            UcAzioni1.Visible = False
        End If
        ' Saved so that the next call can clear this row's selection.
        r = TblEventi.CurrentCell.RowNumber
    End Sub
    Private Sub TxtDescrAss_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescrAss.Enter
        TxtDescrAss.SelectAll()
    End Sub
    ''' <summary>
    ''' Each edit is written straight into the current slot's description, so evento must always
    ''' point at the row shown; KeyUp does the same.
    ''' </summary>
    Private Sub TxtDescrAss_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescrAss.TextChanged
        Loc_strutt.Eventi(evento + 1).Descrizione = TxtDescrAss.Text
    End Sub
    Private Sub TblEventi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEventi.Click
        EseguiAzioniCambioRiga()
    End Sub
    ''' <summary>
    ''' Setting CurrentCell to column 1 raises this event again once; on that pass the column is
    ''' already 1, so it stops.
    ''' </summary>
    Private Sub TblEventi_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TblEventi.CurrentCellChanged
        EseguiAzioniCambioRiga()
        Dim i As Integer
        i = TblEventi.CurrentCell.ColumnNumber
        If i = 0 Then
            i = 1
            TblEventi.CurrentCell = New DataGridCell(TblEventi.CurrentCell.RowNumber, 1)
        End If
    End Sub
    Private Sub TblEventi_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEventi.DoubleClick
        ApriEventi()
    End Sub
    ''' <summary>
    ''' Loads the panels from the row that is current before the key moves the selection; only
    ''' Delete goes on to act, and it clears that row.
    ''' </summary>
    Private Sub TblEventi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblEventi.KeyDown
        evento = TblEventi.CurrentCell.RowNumber
        UcAzioni1.CaricaNuovoElencoAz(Loc_strutt.Eventi(evento + 1))
        ToolTip1.SetToolTip(TblEventi, LocalListEvent.Description.Item(CType(Loc_strutt.Eventi(evento + 1).evento, Long)))
        TxtDescrAss.Text = Loc_strutt.Eventi(evento + 1).Descrizione
        Select Case e.KeyCode
            Case Keys.Delete
                EseguiCancellaEvento()
            Case Keys.Enter
            Case Else
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Acts only on a used slot and only after a Yes answer (6 is DialogResult.Yes); an empty slot
    ''' is left as is without asking.
    ''' </summary>
    Private Sub EseguiCancellaEvento()
        Dim assok As Integer
        If Loc_strutt.Eventi(TblEventi.CurrentCell.RowNumber + 1).evento <> 0 Then
            assok = MessageBox.Show(LeggiStr(5, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If assok = 6 Then
                AbilitaDisabilitaAssSeNecessario(0, evento)
                ' Associations are disabled and SostituisciAssociazioni is called with the slot
                ' and 255 before the code is set to 0, while the slot still reads as used.
                Loc_strutt.AbilitaDisabilitaAss(1).SostituisciAssociazioni(evento, 255, Loc_strutt.AbilitaDisabilitaAss)
                Loc_strutt.Eventi(TblEventi.CurrentCell.RowNumber + 1).evento = 0
                DTEv.Rows(TblEventi.CurrentCell.RowNumber).Item(1) = Trim(LocalListEvent.Name.Item(CType(Loc_strutt.Eventi(evento + 1).evento, String)))
                EseguiAzioniCambioRiga()
            Else
                TblEventi.Focus()
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter on the grid, reported through this custom event, opens the event picker as a
    ''' double-click does.
    ''' </summary>
    Private Sub TblEventi_RENRILIOKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblEventi.RENRILIOKeyDialog
        Select Case keyData
            Case Keys.Enter
                ApriEventi()
            Case Else

        End Select
    End Sub
#Region "Altri controlli"
    Private Sub TxtDescrAss_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDescrAss.KeyUp
        Loc_strutt.Eventi(evento + 1).Descrizione = TxtDescrAss.Text
    End Sub
    ''' <summary>
    ''' Highlights the action panel's current row whenever the panel receives focus.
    ''' </summary>
    Private Sub UcAzioni1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UcAzioni1.Enter
        UcAzioni1.TblUcAzioni.Select(UcAzioni1.TblUcAzioni.CurrentCell.RowNumber)
    End Sub
#End Region
#Region "Command Buttons"
    Private Sub CmdCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancella.Click
        EseguiCancellaEvento()
    End Sub
    ''' <summary>
    ''' Lists every slot whose six actions include the chosen action and lets the user jump to one
    ''' of them.
    ''' </summary>
    Private Sub CmdCercAz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCercAz.Click
        Dim FrmAzione As FrmAzioni
        Dim FrmUguali As FrmEventiUguali
        Dim Coll As CollectionRENRILIO
        Dim i As Long
        FrmAzione = New FrmAzioni()
        FrmUguali = New FrmEventiUguali()
        Coll = New CollectionRENRILIO()
        FrmAzione.inizializza(LocalListAz, "EnableEvAz")
        FrmAzione.ShowDialog()
        If FrmAzione.AzioneSelezionata <> -1 Then
            ' The scan covers Eventi entries 0 to 179, more than the 64 rows in this grid, so a
            ' match can lie outside this form.
            For i = 0 To 179
                If Loc_strutt.Eventi(i + 1).azione.FindCar(FrmAzione.AzioneSelezionata) <> -1 Then
                    Coll.Add(i, -1)
                End If
            Next i
            If Not Coll.Count() = 0 Then
                Cursor.Current = Cursors.WaitCursor
                FrmUguali.inizializza(Coll, LocalListAz, LocalListEvent, Loc_strutt, True)
                FrmUguali.ShowDialog()
                If Not FrmUguali.AssSelez = -1 Then
                    ' A pick above 63 is not a row of this grid, so only a message is shown;
                    ' otherwise the grid moves to that slot and refreshes.
                    If FrmUguali.AssSelez > 63 Then
                        Cursor.Current = Cursors.Default
                        MessageBox.Show(LeggiStr(110, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Cursor.Current = Cursors.Default
                        TblEventi.CurrentRowIndex = FrmUguali.AssSelez
                        EseguiAzioniCambioRiga()
                    End If
                End If
            Else
                MessageBox.Show(LeggiStr(210, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        FrmUguali.Dispose()
        FrmUguali = Nothing
        FrmAzione.Dispose()
        FrmAzione = Nothing
        Coll = New CollectionRENRILIO()
    End Sub
    ''' <summary>
    ''' Like the action search, but it matches slots by timer, choosing from a list of timers 1 to 9
    ''' with their values in seconds.
    ''' </summary>
    Private Sub CmdCercTim_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCercTim.Click
        Dim FrmUguali As FrmEventiUguali
        Dim FrmTim As FrmLista
        Dim Coll As CollectionRENRILIO
        Dim CollUguali As CollectionRENRILIO
        Dim i As Long
        Dim tmpStr As String
        Dim ColName As String
        FrmUguali = New FrmEventiUguali()
        FrmTim = New FrmLista()
        Coll = New CollectionRENRILIO()
        CollUguali = New CollectionRENRILIO()
        tmpStr = LeggiStr(22, nometabpag)
        ColName = LeggiStr(7, nometabpag)
        For i = 1 To 9
            If i < 26 Then
                CollUguali.Add(tmpStr & i & " (" & Math.Round(Loc_strutt.Timer.Timer.Item(i - 1) / 1000, 2) & " " & ColName & ")", -1)
            End If
        Next
        FrmTim.inizializza(CollUguali)
        FrmTim.ShowDialog()
        ' -1 means no timer was chosen, and nothing is searched.
        If Not FrmTim.ElementoSelez = -1 Then
            For i = 0 To 179
                If Loc_strutt.Eventi(i + 1).Timer.FindCar(FrmTim.ElementoSelez) <> -1 Then
                    Coll.Add(i, -1)
                End If
            Next i
            If Not Coll.Count() = 0 Then
                Cursor.Current = Cursors.WaitCursor
                FrmUguali.inizializza(Coll, LocalListAz, LocalListEvent, Loc_strutt, True)
                FrmUguali.ShowDialog()
                If Not FrmUguali.AssSelez = -1 Then
                    If FrmUguali.AssSelez > 63 Then
                        MessageBox.Show(LeggiStr(110, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Cursor.Current = Cursors.Default
                    Else
                        Cursor.Current = Cursors.Default
                        TblEventi.CurrentRowIndex = FrmUguali.AssSelez
                        EseguiAzioniCambioRiga()
                    End If
                End If
            Else
                MessageBox.Show(LeggiStr(211, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        FrmUguali.Dispose()
        FrmUguali = Nothing
        FrmTim.Dispose()
        FrmTim = Nothing
        Coll = Nothing
        CollUguali = Nothing
    End Sub

    ''' <summary>
    ''' Copies only the current slot's event code into the first free slot through AggiungiEvento;
    ''' the actions and description are not copied.
    ''' </summary>
    Private Sub CmdDuplica_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDuplica.Click
        Dim Clcheck As Long
        Dim ck As Long
        Dim assok As DialogResult
        Clcheck = Loc_strutt.Eventi(evento + 1).evento
        ' The current slot always matches its own code, so a dialog is always shown; it names the
        ' first slot with that code: with code 15 in slots 2 and 7, duplicating from 7 names slot
        ' 2.
        For ck = 0 To 63
            If Loc_strutt.Eventi(ck + 1).evento = Clcheck Then
                assok = MessageBox.Show(LeggiStr(150, nometabpag) & " " & ck & " " & LeggiStr(151, nometabpag), "", MessageBoxButtons.YesNo)
                Exit For
            End If
        Next
        ' 6 is Yes; 0 (no dialog answer) also lets the copy go ahead.
        If assok = 6 Or assok = 0 Then
            AggiungiEvento(Clcheck)
        End If
    End Sub

#End Region
#End Region
End Class
