' Edits a table of twenty enable/disable rules, each tying an event to up to five associations to
' enable and five to disable, where a slot value of 255 means empty. The caller must run
' inizializza first: it stores the rule, association, timer and event-name collections that every
' other method reads through localstrutt, LocalStruttAss and LocalListEvent. The left grid
' (TblEventi) lists the rules, and changing its current row sets ActualEventDaAbil. The right grid
' (TblAssAbDis) then shows that rule's five slots, and UcAzioni1 lists the actions of the chosen
' association. Picker dialogs, Delete keys and the context menu change the rule in place and then
' redraw both grids, while Stampa builds a printable table from the same data.
Imports System.Globalization, System.Threading
Imports System.Data.SqlClient

Public Class FrmAbilDisAssdaEv
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the fixed grid rows before any data exists, so the refresh methods can later write
    ''' into rows by index without adding any.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Registers the form with GestForm; the Closed handler removes it again.
        GestForm.AggiungiFormDaLista(Me)

        ActualEventDaAbil = 0
        LocalListEvent = New ClsEvAz
        LocalListAz = New ClsEvAz

        Dim id As Integer
        Dim TmpRow As DataRow
        ' One row per rule, numbered 1 to 20, which matches the twenty rules that Stampa walks.
        For id = 1 To 20
            TmpRow = DTEventi.NewRow()
            TmpRow(0) = CStr(id)
            DTEventi.Rows.Add(TmpRow)
        Next
        Program.ImpostazioniBaseDataGrid(TblEventi)
        TblEventi.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke

        ' Five rows, one per enable/disable slot (slot indexes 0 to 4).
        For id = 1 To 5
            TmpRow = DTAss.NewRow()
            TmpRow(0) = CStr(id)
            DTAss.Rows.Add(TmpRow)
        Next
        Program.ImpostazioniBaseDataGrid(TblAssAbDis)

        ' A value of -1 never equals a real row index, so the first CurrentCellChanged always
        ' refreshes the association grid.
        rowprec = -1
        CollTmp = New CollectionEMC

    End Sub

#End Region


#Region " Dichiarazione Variabili "

    Private Const nometabpag As String = "PagAbilAssociaz"
    Public Const TablePrintable As Boolean = True

    ''' <summary>
    ''' Rules keyed from 1, so grid row r maps to localstrutt(r + 1); each rule carries an event
    ''' value, two five-slot tables and a description.
    ''' </summary>
    Private localstrutt As Collection
    ''' <summary>
    ''' Associations keyed from 1, while slots store association numbers from 0, hence the recurring
    ''' "+ 1" when a slot is resolved.
    ''' </summary>
    Private LocalStruttAss As Collection
    ''' <summary>
    ''' Zero-based row of the rule being edited; every handler reads and writes
    ''' localstrutt(ActualEventDaAbil + 1).
    ''' </summary>
    Private ActualEventDaAbil As Long
    Private localstrtimer As StrTimer
    Private LocalListEvent As ClsEvAz
    Private LocalListAz As ClsEvAz
    Private AbilitaRedim As Boolean
    ''' <summary>
    ''' Last event row for which the association grid was refreshed, so re-entering the same row
    ''' skips the redraw.
    ''' </summary>
    Private rowprec As Long
    ''' <summary>
    ''' Slot row captured just before a picker dialog or key handling, so later focus changes cannot
    ''' move the target.
    ''' </summary>
    Private PosizioneAssociaz As Long
    ''' <summary>
    ''' Set to MdiParent in inizializza and called late-bound, so it is Nothing until inizializza
    ''' has run.
    ''' </summary>
    Private FrmPadre As Object
    ''' <summary>
    ''' Receives the 256 event strings that UcFrontale1 needs, filled in inizializza.
    ''' </summary>
    Private CollTmp As CollectionEMC
#End Region

#Region " Gestione Writeboard "

    Public GiaAttivato As Boolean
    Private Sub FrmAbilDisAssdaEv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape hands focus back through the parent window's RisettaFuoco; other keys are left
        ' unhandled for the controls.
        If e.KeyCode = Keys.Escape Then
            Call FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub
    Private Sub FrmAbilDisAssdaEv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub
    Private Sub FrmAbilDisAssdaEv_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub
    ''' <summary>
    ''' Each activation redraws both grids from the shared collections, so changes made in other
    ''' windows show up here.
    ''' </summary>
    Private Sub FrmAbilDisAssdaEv_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Call Aggiorna()
        TblEventi.Focus()
        ' Clearing first keeps the context menu at one "delete rule" entry, however many times the
        ' form is activated.
        CntMnuAbil.MenuItems.Clear()
        CntMnuAbil.MenuItems.Add(Program.LeggiStr(202, nometabpag), New System.EventHandler(AddressOf ClickPopUpAss))
    End Sub
    Private Sub FrmAbilDisAssdaEv_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
    End Sub
    Private Sub FrmAbilDisAssdaEv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Column 0 of the rule grid has an empty header, so the cursor starts on column 1 of the
        ' same row.
        If TblEventi.CurrentCell.ColumnNumber = 0 Then
            TblEventi.CurrentCell = New DataGridCell(TblEventi.CurrentCell.RowNumber, 1)
        End If
    End Sub
    ''' <summary>
    ''' Must be called before the form is used, because it binds the collections that every handler
    ''' dereferences; the timer structure goes to UcAzioni1 and to the association picker.
    ''' </summary>
    Public Sub inizializza(ByVal struttAbil As Collection, ByVal struttAss As Collection, ByVal struttTimer As StrTimer, ByVal listevent As ClsEvAz, ByVal ListAz As ClsEvAz)
        Dim id As Long
        Dim i As Integer
        Dim repstr As New RdBStringhe

        Try
            FrmPadre = MdiParent
            rowprec = -1

            Call VisualizzaUcazioni(False)

            localstrutt = struttAbil
            LocalStruttAss = struttAss
            localstrtimer = struttTimer
            LocalListEvent = listevent
            LocalListAz = ListAz

            Text = Program.LeggiStr(100, nometabpag)
            UcAzioni1.inizializza(LocalListAz, struttTimer)

            ' Saves the current row so that it can be put back after the captions and headers are
            ' rewritten; if no row is selected (negative index), row 0 is used instead.
            id = TblEventi.CurrentRowIndex

            TblEventi.CaptionText = Program.LeggiStr(7, nometabpag)
            TblEventi.TableStyles(0).GridColumnStyles(0).HeaderText = ""
            TblEventi.TableStyles(0).GridColumnStyles(1).HeaderText = Program.LeggiStr(30, nometabpag)

            TblAssAbDis.CaptionText = Program.LeggiStr(10, nometabpag)
            TblAssAbDis.TableStyles(0).GridColumnStyles(0).HeaderText = Program.LeggiStr(31, nometabpag)
            TblAssAbDis.TableStyles(0).GridColumnStyles(2).HeaderText = Program.LeggiStr(32, nometabpag)

            If id < 0 Then
                TblEventi.CurrentRowIndex = 0
            Else
                TblEventi.CurrentRowIndex = id
            End If

            Call Program.AssegnaHelp(Me, HelpProvider1, "AbDisEventi.htm")

            ' Reads the 256 entries (indexes 0 to 255) of the "eventi" section of FrmSpec.dat in
            ' the current language, then gives them to the front-panel control together with its
            ' ini file.
            repstr.InizializzaDbStr(DirFirmwareCorrente & "FrmSpec.dat", 2, lingua)
            For i = 0 To 255
                CollTmp.Add(repstr.LeggiStr(i, "eventi"), i)
            Next
            UcFrontale1.inizializza(DirCorrente & "PlugFr\" & nomefileini, CollTmp)

            Call Aggiorna()
        Catch ex As Exception
            ' Any failure during setup is reported through Program.ControllaErrori, and the rest
            ' of the setup is skipped.
            Call Program.ControllaErrori("Sub inizializza of Form FrmAbilDisAssdaEv")
        End Try
    End Sub
    ''' <summary>
    ''' Adds one printable table to DSTotal, which is passed ByRef and may already hold other forms'
    ''' tables; when SoloAdd is False, the whole DSTotal is then shown in a print dialog.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim Tbl As New DataTable
        Dim DsStampa As New DataSet

        DsStampa.Tables.Add("TblAbilDisabAss")
        ' The caption is stored as an extended property of the table, the place where the print
        ' form can look for a title.
        If Not DsStampa.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            DsStampa.Tables(0).ExtendedProperties.Add("CaptionTable", Program.LeggiStr(100, nometabpag))
        End If


        'struttura tabella        
        DsStampa.Tables(0).Columns.Add("NUM")
        DsStampa.Tables(0).Columns.Add("IMG")
        DsStampa.Tables(0).Columns.Add("EVENTO")
        DsStampa.Tables(0).Columns.Add("IMG ABIL")
        DsStampa.Tables(0).Columns.Add("ASS. DA ABILITARE")
        DsStampa.Tables(0).Columns.Add("ASS. DA DISABILITARE")
        DsStampa.Tables(0).Columns.Add("IMG DISAB")

        DsStampa.Tables(0).Columns("NUM").Caption = Program.LeggiStr(1, nometabpag)
        DsStampa.Tables(0).Columns("IMG").Caption = Program.LeggiStr(501, nometabpag)
        DsStampa.Tables(0).Columns("EVENTO").Caption = Program.LeggiStr(500, nometabpag)
        DsStampa.Tables(0).Columns("IMG ABIL").Caption = Program.LeggiStr(501, nometabpag)
        DsStampa.Tables(0).Columns("ASS. DA ABILITARE").Caption = Program.LeggiStr(31, nometabpag)
        DsStampa.Tables(0).Columns("ASS. DA DISABILITARE").Caption = Program.LeggiStr(32, nometabpag)
        DsStampa.Tables(0).Columns("IMG DISAB").Caption = Program.LeggiStr(501, nometabpag)

        Dim TmpRow As DataRow
        Dim Row, Column As Integer
        Try
            ' Only rules whose event is non-zero are printed. Each one gets a header row, followed
            ' by one row for every slot where either side is in use.
            For Row = 0 To 19
                If localstrutt(Row + 1).evento_abil_disabil.Value <> 0 Then
                    'eventi
                    TmpRow = DsStampa.Tables(0).NewRow()
                    TmpRow("NUM") = (Row + 1).ToString()
                    If Not IsNothing(UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(localstrutt(Row + 1).evento_abil_disabil.value))) Then
                        ' Image cells hold the "[EMCIMAGEBITMAP]" marker followed by the image
                        ' path, and stay empty when the front panel has no image for the event.
                        TmpRow("IMG") = "[EMCIMAGEBITMAP]" & UcFrontale1.RitornaPercorsoImmagineDaEvento(PulsNormRip2ndToPuls(localstrutt(Row + 1).evento_abil_disabil.value))
                    Else
                        TmpRow("IMG") = ""
                    End If
                    TmpRow("EVENTO") = LocalListEvent.Name.Item(localstrutt(Row + 1).evento_abil_disabil.Value)

                    'abilitazioni
                    TmpRow("IMG ABIL") = ""
                    TmpRow("ASS. DA ABILITARE") = ""
                    TmpRow("IMG DISAB") = ""
                    TmpRow("ASS. DA DISABILITARE") = ""
                    DsStampa.Tables(0).Rows.Add(TmpRow)

                    For Column = 0 To 4
                        ' Example: rule 3 with enable slot 0 set to 7 and disable slot 0 set to
                        ' 255 gives a row like "(<str34>7)<name>", where the name is the event of
                        ' LocalStruttAss item 8, and the disable cells are left blank.
                        If localstrutt(Row + 1).abilitaz_associaz_da_evento.item(Column) <> 255 Or localstrutt(Row + 1).disabilitaz_associaz_da_evento.item(Column) <> 255 Then
                            TmpRow = DsStampa.Tables(0).NewRow()
                            TmpRow("NUM") = ""
                            TmpRow("IMG") = ""
                            TmpRow("EVENTO") = ""
                            'abilitazioni
                            If localstrutt(Row + 1).abilitaz_associaz_da_evento.item(Column) <> 255 Then
                                If Not IsNothing(UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(LocalStruttAss.Item(localstrutt(Row + 1).abilitaz_associaz_da_evento.item(Column) + 1).evento))) Then
                                    TmpRow("IMG ABIL") = "[EMCIMAGEBITMAP]" & UcFrontale1.RitornaPercorsoImmagineDaEvento(PulsNormRip2ndToPuls(LocalStruttAss.Item(localstrutt(Row + 1).abilitaz_associaz_da_evento.item(Column) + 1).evento))
                                Else
                                    TmpRow("IMG ABIL") = ""
                                End If
                                TmpRow("ASS. DA ABILITARE") = "(" & Program.LeggiStr(34, nometabpag) & localstrutt(Row + 1).abilitaz_associaz_da_evento.item(Column) & ")" & LocalListEvent.Name.Item(LocalStruttAss.Item(localstrutt(Row + 1).abilitaz_associaz_da_evento.item(Column) + 1).evento)
                            Else
                                TmpRow("ASS. DA ABILITARE") = ""
                            End If

                            'disabilitazioni
                            If localstrutt(Row + 1).disabilitaz_associaz_da_evento.item(Column) <> 255 Then
                                TmpRow("ASS. DA DISABILITARE") = "(" & Program.LeggiStr(34, nometabpag) & localstrutt(Row + 1).disabilitaz_associaz_da_evento.item(Column) & ")" & LocalListEvent.Name.Item(LocalStruttAss.Item(localstrutt(Row + 1).disabilitaz_associaz_da_evento.item(Column) + 1).evento)

                                If Not IsNothing(UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(LocalStruttAss.Item(localstrutt(Row + 1).disabilitaz_associaz_da_evento.item(Column) + 1).evento))) Then
                                    TmpRow("IMG DISAB") = "[EMCIMAGEBITMAP]" & UcFrontale1.RitornaPercorsoImmagineDaEvento(PulsNormRip2ndToPuls(LocalStruttAss.Item(localstrutt(Row + 1).disabilitaz_associaz_da_evento.item(Column) + 1).evento))
                                Else
                                    TmpRow("IMG DISAB") = ""
                                End If
                            Else
                                TmpRow("ASS. DA DISABILITARE") = ""
                            End If
                            DsStampa.Tables(0).Rows.Add(TmpRow)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' On an error, the rows built so far stay in the table and are still added to DSTotal
            ' below.
            MessageBox.Show("ERROR", "")
        End Try
        ' Adds a copy to DSTotal, so the local DataSet never owns the table that DSTotal holds.
        Tbl = DsStampa.Tables(0).Copy
        DSTotal.Tables.Add(Tbl)

        If Not SoloAdd Then
            Dim fst As New FrmStampa
            fst.inizializza(DSTotal)
            fst.ShowDialog(Me)
            fst.Dispose()
        End If

    End Sub

#End Region

#Region " Dichiarazione Funzioni "

    ''' <summary>
    ''' Redraws the rule list before the slot grid, which depends on the current rule.
    ''' </summary>
    Public Sub Aggiorna()
        Call AggiornaTabellaEventi()
        Call AggiornaTabellaAbilDisabil()
    End Sub
    ''' <summary>
    ''' Arguments are late-bound Objects. A window position of 0 leaves everything unchanged, a
    ''' control position of 0 moves only the rule row, and otherwise the slot row and the column
    ''' from PosizIndice are selected and the slot grid is redrawn.
    ''' </summary>
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        If posfinestra <> 0 Then
            If PosizControllo <> 0 Then
                TblEventi.CurrentRowIndex = posfinestra
                TblAssAbDis.CurrentRowIndex = PosizControllo
                TblAssAbDis.CurrentCell = New DataGridCell(TblAssAbDis.CurrentRowIndex, PosizIndice)
                Call AggiornaTabellaAbilDisabil()
            Else
                TblEventi.CurrentRowIndex = posfinestra
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passing True shows the action list only when the current rule has an event and falls back to
    ''' the description box otherwise; passing False always shows the description box.
    ''' </summary>
    Public Sub VisualizzaUcazioni(ByVal statovisu As Boolean)
        If statovisu Then
            If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value <> 0 Then
                UcAzioni1.Visible = True
                TxtDescrCond.Visible = False
            Else
                UcAzioni1.Visible = False
                TxtDescrCond.Visible = True
            End If
        ElseIf Not statovisu Then
            UcAzioni1.Visible = False
            TxtDescrCond.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Opens a chooser for the picker type, then either the event list or the key/front-panel
    ''' picker. The result is an event number, where -1 means cancel and 0 means no event.
    ''' </summary>
    Public Sub ApriEventi()
        Dim i As Integer
        Dim Eventi As FrmEventi
        Dim NumeroEvento As Long
        Dim FrmSelezEventi As New FrmSelezEv

        FrmSelezEventi.inizializza()
        FrmSelezEventi.ShowDialog()

        If FrmSelezEventi.Selezione = FrmSelezEv.TipoEvSelez.Eventi Then
            Eventi = New FrmEventi
            Eventi.inizializza(LocalListEvent, "EnableEvAz")
            Eventi.ShowDialog()
            i = Eventi.EventoSelezionato
            Eventi.Dispose()
            Eventi = Nothing
        Else
            Dim MyEvento As New FrmEvTast
            ' Editing is disabled, so this dialog is used only to pick an event.
            MyEvento.inizializza(RadioStrutture.cf, DirFirmwareCorrente & "FrmSpec.dat", lingua, ListActions)
            MyEvento.AbilitaModifica = False
            MyEvento.StartPosition = FormStartPosition.CenterScreen
            MyEvento.WindowState = FormWindowState.Normal
            MyEvento.ShowDialog()

            i = MyEvento.EventoSelezionato
            MyEvento.Dispose()
            MyEvento = Nothing
        End If

        If i = -1 Then
            FrmSelezEventi.Dispose()
            FrmSelezEventi = Nothing
            Exit Sub
        End If

        ' Choosing event 0 on a rule that already has an event asks for confirmation and then
        ' clears both slot tables. If the rule has no event, nothing changes but the grids are
        ' still redrawn.
        If i = 0 Then
            If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value <> 0 Then
                NumeroEvento = MessageBox.Show(Program.LeggiStr(5, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                TblEventi.Focus()
                If NumeroEvento = Windows.Forms.DialogResult.Yes Then
                    localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = i
                    DTEventi.Rows(ActualEventDaAbil).Item(1) = LocalListEvent.Name.Item(localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value)
                    If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = 0 Then
                        localstrutt(ActualEventDaAbil + 1).AzzeraTabelleAbilDis()
                    End If
                Else
                    FrmSelezEventi.Dispose()
                    FrmSelezEventi = Nothing
                    Exit Sub
                End If

            End If
        Else
            ' A non-zero choice replaces the event and keeps the existing slots.
            localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = i
            DTEventi.Rows(ActualEventDaAbil).Item(1) = LocalListEvent.Name.Item(localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value)
        End If

        AggiornaTabellaEventi()
        Call AggiornaTabellaAbilDisabil()

        FrmSelezEventi.Dispose()
        FrmSelezEventi = Nothing
    End Sub
    ''' <summary>
    ''' Row and column are read before the dialog opens. Columns 0 and 1 write the enable slot of
    ''' that row, and columns 2 and 3 write the disable slot.
    ''' </summary>
    Public Sub ApriAssociazioni()
        Dim FrmAss As New FrmAss
        Dim ColonnaSelezionata As Long

        PosizioneAssociaz = TblAssAbDis.CurrentRowIndex
        ColonnaSelezionata = TblAssAbDis.CurrentCell.ColumnNumber
        FrmAss.Inizialilzza(LocalStruttAss, localstrtimer)
        FrmAss.ShowDialog()

        ' A value of -1 means the dialog was closed without a choice, which leaves the slots
        ' untouched.
        If FrmAss.AssociazioneSelezionata <> -1 Then
            If ColonnaSelezionata = 0 Or ColonnaSelezionata = 1 Then
                localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.Item(PosizioneAssociaz) = FrmAss.AssociazioneSelezionata
            ElseIf ColonnaSelezionata = 2 Or ColonnaSelezionata = 3 Then
                localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.Item(PosizioneAssociaz) = FrmAss.AssociazioneSelezionata
            End If
            Call AggiornaTabellaAbilDisabil()
            Call AggiornaListaAzioni()
        End If

        FrmAss.Dispose()
        FrmAss = Nothing
    End Sub

    ''' <summary>
    ''' Handler for the single context-menu entry added in the Activated handler.
    ''' </summary>
    Private Sub ClickPopUpAss(ByVal sender As Object, ByVal e As System.EventArgs)
        CancellaCondizione()
    End Sub
    Private Sub TblEventi_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblEventi.MouseUp
        ' The context menu is offered only for rules that already have an event.
        If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.value = 0 Then Exit Sub
        If e.Button = MouseButtons.Right Then
            CntMnuAbil.Show(TblEventi, New Point(e.X, e.Y))
        End If
    End Sub
    Private Sub TblEventi_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEventi.GotFocus
        AggiornaTabellaAbilDisabil()
    End Sub
    ''' <summary>
    ''' Rebuilds the slot grid caption as rule number plus association number. Example: rule row 2,
    ''' column 0, slot value 4 gives "&lt;str10&gt; 3 (&lt;str34&gt;4)" and loads LocalStruttAss
    ''' item 5 into UcAzioni1. An empty slot shows 255 in the caption and brings back the
    ''' description box.
    ''' </summary>
    Private Sub AggiornaListaAzioni()
        Dim RigSel As Long
        RigSel = TblAssAbDis.CurrentRowIndex
        If TblAssAbDis.CurrentCell.ColumnNumber = 0 Or TblAssAbDis.CurrentCell.ColumnNumber = 1 Then
            TblAssAbDis.CaptionText = Program.LeggiStr(10, nometabpag) & " " & (ActualEventDaAbil + 1).ToString & " " & "(" & Program.LeggiStr(34, nometabpag) & localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(TblAssAbDis.CurrentRowIndex) & ")"
            If localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(RigSel) <> 255 Then
                UcAzioni1.CaricaNuovoElencoAz(LocalStruttAss.Item(localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(RigSel) + 1))
                Call VisualizzaUcazioni(True)
            Else
                Call VisualizzaUcazioni(False)
            End If
        ElseIf TblAssAbDis.CurrentCell.ColumnNumber = 2 Or TblAssAbDis.CurrentCell.ColumnNumber = 3 Then
            TblAssAbDis.CaptionText = Program.LeggiStr(10, nometabpag) & " " & (ActualEventDaAbil + 1).ToString & " " & "(" & Program.LeggiStr(34, nometabpag) & localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(TblAssAbDis.CurrentRowIndex) & ")"
            If localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(RigSel) <> 255 Then
                UcAzioni1.CaricaNuovoElencoAz(LocalStruttAss.Item(localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(RigSel) + 1))
                Call VisualizzaUcazioni(True)
            Else
                Call VisualizzaUcazioni(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks every grid row, so localstrutt must hold at least as many rules as DTEventi has rows
    ''' (20).
    ''' </summary>
    Private Sub AggiornaTabellaEventi()
        Dim id As Long
        'visualizzazione eventi
        For id = 1 To DTEventi.Rows.Count
            DTEventi.Rows(id - 1).Item(0) = id
            ' Event values go through PulsNormRip2ndToPuls before the image lookup, and the image
            ' cell is cleared when no image is found.
            If Not IsNothing(UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(localstrutt(id).evento_abil_disabil.value))) Then
                EmcImageColumn1.RowImage(id - 1) = UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(localstrutt(id).evento_abil_disabil.value))
            Else
                EmcImageColumn1.RowImage(id - 1) = Nothing
            End If
            DTEventi.Rows(id - 1).Item(1) = LocalListEvent.Name.Item(localstrutt(id - 1 + 1).evento_abil_disabil.Value)
        Next
    End Sub
    ''' <summary>
    ''' For each of the five slots, an occupied slot shows the associated event name with the
    ''' association number in brackets and its image. An empty slot (255) shows the name list entry
    ''' at index 255 and no image.
    ''' </summary>
    Private Sub AggiornaTabellaAbilDisabil()
        Dim idass As Long
        Dim Etmp As Bitmap = Nothing

        For idass = 0 To 4
            If localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(idass) <> 255 Then
                DTAss.Rows(idass).Item(0) = LocalListEvent.Name.Item(LocalStruttAss.Item(localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(idass) + 1).evento) & " (" & localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(idass) & ")"
                EmcImageColumn2.RowImage(idass) = UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(LocalStruttAss.Item(localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(idass) + 1).evento))
            Else
                DTAss.Rows(idass).Item(0) = LocalListEvent.Name.Item(localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.item(idass))
                EmcImageColumn2.RowImage(idass) = Etmp
            End If
            If localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(idass) <> 255 Then
                DTAss.Rows(idass).Item(1) = LocalListEvent.Name.Item(LocalStruttAss.Item(localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(idass) + 1).evento) & " (" & localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(idass) & ")"
                EmcImageColumn3.RowImage(idass) = UcFrontale1.RitornaImmagineDaEvento(PulsNormRip2ndToPuls(LocalStruttAss.Item(localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(idass) + 1).evento))
            Else
                DTAss.Rows(idass).Item(1) = LocalListEvent.Name.Item(localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.item(idass))
                EmcImageColumn3.RowImage(idass) = Etmp
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clearing a rule resets its event to 0 and empties both slot tables, but only after the user
    ''' confirms. Rules that already have no event are left alone.
    ''' </summary>
    Private Sub CancellaCondizione()
        Dim myint As Long

        If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.value = 0 Then Exit Sub

        myint = MessageBox.Show(Program.LeggiStr(5, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' Focus returns to the rule grid after the message box takes it.
        TblEventi.Focus()
        If myint = Windows.Forms.DialogResult.Yes Then
            localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = 0
            localstrutt(ActualEventDaAbil + 1).AzzeraTabelleAbilDis()
            Call AggiornaTabellaEventi()
            Call AggiornaTabellaAbilDisabil()
        End If
    End Sub

    Private Sub TblEventi_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblEventi.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CancellaCondizione()
        End Select
    End Sub
    Private NEventitmp As Integer
    Private Sub TblEventi_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEventi.CurrentCellChanged
        Try
            ' Removes the highlight from the previously selected row; the error is ignored, for
            ' example when there is no earlier row yet.
            TblEventi.UnSelect(NEventitmp)
        Catch ex As Exception
        End Try
        TblEventi.Select(TblEventi.CurrentCell.RowNumber)

        ' The current rule is updated before the description is assigned below, so the TextChanged
        ' handler writes that text back into the newly selected rule rather than the old one.
        ActualEventDaAbil = TblEventi.CurrentRowIndex
        TblAssAbDis.CaptionText = Program.LeggiStr(10, nometabpag) & " " & (ActualEventDaAbil + 1).ToString
        ' The slot grid is redrawn only when the rule row actually changed, not on column moves
        ' within the same row.
        If rowprec <> TblEventi.CurrentRowIndex Then
            Call AggiornaTabellaAbilDisabil()
            rowprec = TblEventi.CurrentRowIndex
        End If
        NEventitmp = TblEventi.CurrentCell.RowNumber

        TxtDescrCond.Text = localstrutt(ActualEventDaAbil + 1).descrizione_abilit_disabil_assoc
    End Sub

    Private Sub TblEventi_EMCKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblEventi.RENRILIOKeyDialog
        If keyData = Keys.Enter Then
            Call ApriEventi()
        End If
    End Sub
    Private Sub TblAssAbDis_EMCKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblAssAbDis.RENRILIOKeyDialog
        If keyData = Keys.Enter Then
            ' The association picker opens only for rules with an event; otherwise message 6 warns
            ' the user.
            If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value <> 0 Then
                Cursor = Cursors.WaitCursor
                ApriAssociazioni()
                Cursor = Cursors.Default
            ElseIf localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = 0 Then
                MessageBox.Show(Program.LeggiStr(6, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Double-click and Enter (through the key-dialog event) both lead to the same event picker.
    ''' </summary>
    Private Sub TblEventi_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEventi.DoubleClick
        Call ApriEventi()
    End Sub
    Private NAssAbtmp As Long
    Private Sub TblAssAbDis_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblAssAbDis.CurrentCellChanged
        ' Whatever the row, the action list and caption are then rebuilt for the new cell.
        If NAssAbtmp <> TblAssAbDis.CurrentRowIndex Then
            NAssAbtmp = TblAssAbDis.CurrentRowIndex
        End If
        Call AggiornaListaAzioni()
    End Sub
    Private Sub TblAssAbDis_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblAssAbDis.DoubleClick
        If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = 0 Then
            MessageBox.Show(Program.LeggiStr(6, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Cursor = Cursors.WaitCursor
            ApriAssociazioni()
            Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Leaving the slot grid hides the action list and drops the association number from the
    ''' caption.
    ''' </summary>
    Private Sub TblAssAbDis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblAssAbDis.LostFocus
        Call VisualizzaUcazioni(False)
        TblAssAbDis.CaptionText = Program.LeggiStr(10, nometabpag) & " " & (ActualEventDaAbil + 1).ToString
    End Sub
    Private Sub TblAssAbDis_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblAssAbDis.Enter
        Call AggiornaListaAzioni()
    End Sub
    ''' <summary>
    ''' The row and column are captured first, because the confirmation box moves focus before the
    ''' slot is written.
    ''' </summary>
    Private Sub TblAssAbDis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblAssAbDis.KeyDown
        Dim myint, ColonnaSelezionata As Long
        PosizioneAssociaz = TblAssAbDis.CurrentRowIndex
        ColonnaSelezionata = TblAssAbDis.CurrentCell.ColumnNumber

        Select Case e.KeyCode
            Case Keys.Delete
                ' Delete does nothing on columns 1 and 3, and these exit before the redraw below.
                If ColonnaSelezionata = 1 Or ColonnaSelezionata = 3 Then
                    Exit Sub
                End If

                myint = MessageBox.Show(Program.LeggiStr(8, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                TblAssAbDis.Focus()
                If myint = Windows.Forms.DialogResult.Yes Then
                    ' Column 0 empties the enable slot and column 2 empties the disable slot, by
                    ' setting them to the 255 marker.
                    If ColonnaSelezionata = 0 Then
                        localstrutt(ActualEventDaAbil + 1).abilitaz_associaz_da_evento.Item(PosizioneAssociaz) = 255
                    ElseIf ColonnaSelezionata = 2 Then
                        localstrutt(ActualEventDaAbil + 1).disabilitaz_associaz_da_evento.Item(PosizioneAssociaz) = 255
                    End If
                End If
            Case Keys.Enter
                ' Here Enter only warns when the rule has no event; the picker itself is opened
                ' from the RENRILIOKeyDialog handler.
                If localstrutt(ActualEventDaAbil + 1).evento_abil_disabil.Value = 0 Then
                    MessageBox.Show(Program.LeggiStr(6, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
        End Select
        ' Every other key still redraws the slot grid and the action list, so a cleared slot shows
        ' up at once.
        Call AggiornaTabellaAbilDisabil()
        Call AggiornaListaAzioni()
    End Sub

    Private Sub TxtDescrCond_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescrCond.Enter
        TxtDescrCond.SelectAll()
    End Sub
    ''' <summary>
    ''' Every edit, including the programmatic assignment in TblEventi_CurrentCellChanged, is stored
    ''' straight into the current rule.
    ''' </summary>
    Private Sub TxtDescrCond_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDescrCond.TextChanged
        localstrutt(ActualEventDaAbil + 1).descrizione_abilit_disabil_assoc = TxtDescrCond.Text
    End Sub
#End Region
End Class
