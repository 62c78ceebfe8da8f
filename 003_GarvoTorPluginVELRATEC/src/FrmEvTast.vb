''' <summary>
''' Edits and browses the key-event associations numbered 64 to 179, each of which ties a
''' front-panel button code to up to six actions with timers. Button codes are split into three
''' kinds: pressed (100–163), repeated (164–227) and second function (228 and up). The current
''' column of the one-row TblPRS grid picks the kind by adding an offset of 0, 64 or 128 to the key
''' reported by front1. inizializza must run after construction and before use, because it supplies
''' the shared Loc_strutt and action list that every other method reads. When AbilitaModifica is
''' set, a key press finds or adds an association to edit; otherwise the form works as a key picker
''' that stores the chosen code in EventoSelezionato and closes.
''' </summary>
Public Class FrmEvTast

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' The form starts in picking mode, and -1 in EventoSelezionato means no key was chosen,
        ' which is what the caller reads if the form closes without a key press.
        LocAbilitaModifica = False

        EventoSelezionato = -1

        Dim contatore As Integer
        Dim riga As DataRow
        ' One grid row is added per association from 64 to 179, 116 rows in all, so grid row r
        ' always stands for association r + 64; AggiornaElencoEventi, AggiungiEvento and
        ' TblEventi_DoubleClick1 rely on this offset.
        For contatore = 64 To 179
            riga = DTEvent.NewRow()

            riga.Item(0) = contatore.ToString()
            DTEvent.Rows.Add(riga)
        Next

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

        ImpostazioniBaseDataGrid(TblEventi)

        TblEventi.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke

        ' DTPRS holds a single row whose three columns (pressed, repeated, second function) act as
        ' the kind selector; their texts and colours are filled in by inizializza.
        riga = DTPRS.NewRow
        DTPRS.Rows.Add(riga)

        StatoVisuAzioni(False)
        ' These objects give the fields a value before inizializza runs; inizializza replaces
        ' LocalListAz and refills evlist.
        LocalListAz = New ClsEvAz
        evlist = New CollectionRENRILIO
        timerlist = New CollectionRENRILIO
    End Sub

    ' Dichiarazione oggetti 
    Private Loc_strutt As Parametri_Radio_Cassetto

    Private LocalListAz As ClsEvAz
    Private evlist As CollectionRENRILIO
    Private timerlist As CollectionRENRILIO
    ''' <summary>
    ''' Index of the association shown in the editor, normally 64 to 179; AggiungiEvento leaves it
    ''' at 180 when no slot is free, and CmdDuplica_Click pulls it back to 179.
    ''' </summary>
    Private AssociazioneCorrente As Long

    'Dichiarazioni variabili
    Private AbilitaRedim As Boolean
    Private Inizializzato As Boolean
    Private TargetTop As Long
    Private Targetleft As Long
    Private Targetheight As Long
    Private Targetwidth As Long
    Private startTop As Long
    Private startLeft As Long
    Private startHeight As Long
    Private starWidth As Long
    Private NumStep As Long
    Private curstep As Long
    ''' <summary>
    ''' Set from MdiParent in inizializza and called late-bound, so it must expose RisettaFuoco for
    ''' the Escape key.
    ''' </summary>
    Private FrmPadre As Object
    Private LocAbilitaModifica As Boolean
    Public Ricerca As Boolean
    Public GiaAttivato As Boolean
    ''' <summary>
    ''' The picked event code, which already includes the 0, 64 or 128 offset of the selected TblPRS
    ''' column.
    ''' </summary>
    Public EventoSelezionato As Integer


    Private Const nometabpag As String = "PagEvAzioni"
    Public Const TablePrintable As Boolean = True


    Private Sub FrmEvTast_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If LocAbilitaModifica Then
        End If
        ' The front panel takes focus on each activation so that key presses go straight to it.
        front1.ImageVisible = True
        front1.Focus()
    End Sub

    Private Sub FrmEvTast_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape hands focus back through the parent form; every other key is left unhandled
            ' so it continues through normal processing.
            FrmPadre.RisettaFuoco()
            Exit Sub
        End If
        e.Handled = False
    End Sub

    Private Sub FrmEvTast_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            Exit Sub
        End If
    End Sub

    Private Sub FrmEvTast_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = LeggiStr(51, nometabpag)
    End Sub

    Private Sub FrmEvTast_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'Elimina finestra attiva dalla lista delle finestre
        ' As the modal key picker its caller reads EventoSelezionato and disposes it: disposed here,
        ' while Mono ends its modal loop, it leaves the editor's window with no keyboard focus.
        If Not Modal Then RimuoviFormDaLista(Me)
        Exit Sub
    End Sub

    Private Sub FrmEvTast_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If LocAbilitaModifica Then
        End If
    End Sub


    Public Property AbilitaModifica() As Boolean
        Get
            Return LocAbilitaModifica
        End Get
        Set(ByVal Value As Boolean)
            ' Panel4 is visible only in edit mode; Front1_KeySelected also reads this flag to
            ' choose between editing an association and picking a key.
            LocAbilitaModifica = Value
            If (LocAbilitaModifica = True) Then
                Panel4.Visible = True
            Else
                Panel4.Visible = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' Binds the form to the configuration and action list, loads the localized names, prepares the
    ''' panel and opens on association 64. The order matters: Loc_strutt and LocalListAz must be set
    ''' before Aggiorna, and evlist must be filled before front1.inizializza and before any event
    ''' name is looked up.
    ''' </summary>
    Public Sub inizializza(ByVal StruttGen As Parametri_Radio_Cassetto, ByVal nomefirmwarepass As String, ByVal linguapass As String, ByVal ListAz As ClsEvAz)

        Dim contatore As Long
        Dim varstring As New RdBStringhe

        Me.SuspendLayout()

        Try
            'Setta se si sta cambiando la configurazione
            Inizializzato = False


            LocalListAz = ListAz
            Loc_strutt = StruttGen
            Ricerca = True

            FrmPadre = Me.MdiParent
            ' Loads the event-name strings for the given firmware name and language; the names for
            ' codes 0 to 255 are then read from it into evlist.
            varstring.InizializzaDbStr(nomefirmwarepass, 2, linguapass)

            evlist.Clearall()

            ' Each name is stored under its own code as the key, so StringaPulsante and
            ' AggiornaElencoEventi can look up any event value from 0 to 255.
            For contatore = 0 To 255
                evlist.Add(varstring.LeggiStr(contatore, "Eventi"), contatore)
            Next

            StatoVisuAzioni(False)

            TblEventi.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(20, nometabpag)
            TblEventi.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(1, nometabpag)
            TblEventi.CurrentRowIndex = 0

            ' The association list grid is shown only when Superutente is nonzero.
            If Superutente <> 0 Then
                TblEventi.Visible = True
            Else
                TblEventi.Visible = False
            End If


            AssegnaHelp(Me, HelpProvider1, "EvTast.htm")

            ' Aggiorna reloads the action editor and the grid, which needs LocalListAz and
            ' Loc_strutt set above.
            Aggiorna()

            AssociazioneCorrente = 64

            LblAssAtt.Text = LeggiStr(70, nometabpag) & " : " & CStr(AssociazioneCorrente)
            UcAzioni1.Modificabili = True
            CmdCanc.Text = LeggiStr(170, nometabpag)
            CmdDuplica.Text = LeggiStr(171, nometabpag)
            CmdChiudi.Text = LeggiStr(172, nometabpag)
            CmdCercaAZ.Text = LeggiStr(301, nometabpag)
            CmdCercaTim.Text = LeggiStr(302, nometabpag)

            TblEventi.CaptionText = LeggiStr(10, nometabpag)

            ' The panel is loaded from the ini file under the PlugFr folder and receives evlist
            ' for its button names.
            front1.inizializza(DirCorrente & "PlugFr\" & nomefileini, evlist)

            front1.Top = 8
            front1.Left = 10
            ' The panel height is fitted to PanelStATT, leaving its 8-pixel top offset plus a
            ' 4-pixel bottom margin.
            front1.CambiaDimensione(AdattaHeightEWidth(PanelStATT.Height - front1.Top - 4))
            front1.attiva_pulsanti(True)

            TblPRS.CaptionText = LeggiStr(80, nometabpag)
            DTPRS.Rows(0).Item(0) = LeggiStr(11, nometabpag)
            ' FromArgb(255, colour) forces the panel colour to be fully opaque, so each selector
            ' column is painted in the colour front1 uses for that button kind.
            RenrilioNoEditTextBoxColumn3.BackColor = System.Drawing.Color.FromArgb(255, front1.colorePrem)
            DTPRS.Rows(0).Item(1) = LeggiStr(12, nometabpag)
            RenrilioNoEditTextBoxColumn4.BackColor = System.Drawing.Color.FromArgb(255, front1.coloreRip)
            DTPRS.Rows(0).Item(2) = LeggiStr(13, nometabpag)
            RenrilioNoEditTextBoxColumn5.BackColor = System.Drawing.Color.FromArgb(255, front1.colore2nd)

            ' Editing stays locked until a key has been chosen.
            StatoFrameUc(False)

            Inizializzato = True


            ' Runs only after Inizializzato is True and highlights every configured button of the
            ' kind in the current TblPRS column.
            EseguiComandiCambioCella()

            PosizionaSuAss(AssociazioneCorrente)

            ' Association 64 is read at item 65, since association n is always stored at
            ' Eventi.Item(n + 1).
            front1.SelezionaPulsanteDaEventoEVisualizza(CInt(Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento), True)

        Catch
            ' Any failure during setup is reported through ControllaErrori, and ResumeLayout still
            ' runs afterwards.
            ControllaErrori("Sub inizializza of From FrmEvTast")
        End Try

        Me.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Builds a print table of the button associations and adds it to DSTotal; unless SoloAdd is
    ''' True, it then opens a print form on it.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)

        Dim DTStampa As New DataTable
        Dim AzSingKey As String
        Dim TSingTimer As String
        Dim TPeriodTimer As String
        Dim temp, temp2, temp3 As Integer
        Dim DSTblEv As New DataSet
        Dim Mytext, Vecstring As String
        Dim DataRowStampa, DatarowAttuale As DataRow
        Dim NuvetchEv() As DataRow

        TSingTimer = LeggiStr(100, nometabpag)
        TPeriodTimer = LeggiStr(101, nometabpag)
        AzSingKey = LeggiStr(102, nometabpag)

        ' timerlist maps key "0" to the no-timer text and keys 1 to 9 to timer labels showing
        ' seconds rounded to two decimals; for example, a Timer.Item(2) of 1500 labels timer 3 as
        ' "… 3 (1.5…)".
        timerlist.Clearall()
        timerlist.Add(LeggiStr(200, "Timer"), "0")
        Vecstring = LeggiStr(201, "Timer") & " "
        For temp = 1 To 9
            If temp < 26 Then
                'Mette tra i parametri anche il tipo di pulsante dipendentemente da dove è posizionato, per il programmatore sono due pulsanti differenti
                timerlist.Add(Vecstring & CStr(temp) & " (" & CStr(System.Math.Round(Loc_strutt.Timer.Timer.Item(temp - 1) / 1000, 2)) & LeggiStr(7, nometabpag) & ")", temp)
            End If

        Next

        DSTblEv.Tables.Add("TblAssEvTast")

        If Not DSTblEv.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            DSTblEv.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(51, nometabpag))
        End If

        DSTblEv.Tables(0).Columns.Add("IMG")
        DSTblEv.Tables(0).Columns.Add("EVENTO")
        DSTblEv.Tables(0).Columns.Add("AZIONE")
        DSTblEv.Tables(0).Columns.Add("TIMER")
        DSTblEv.Tables(0).Columns.Add("CICLI")
        DSTblEv.Tables(0).Columns.Add("TIPO TIMER")

        ' The captions are set before the table's structure is copied into DTStampa, which at that
        ' point has columns but no rows.
        DSTblEv.Tables(0).Columns(0).Caption = LeggiStr(400, nometabpag)
        DSTblEv.Tables(0).Columns(1).Caption = LeggiStr(1, nometabpag)
        DSTblEv.Tables(0).Columns(2).Caption = LeggiStr(21, nometabpag)
        DSTblEv.Tables(0).Columns(3).Caption = LeggiStr(22, nometabpag)
        DSTblEv.Tables(0).Columns(4).Caption = LeggiStr(23, nometabpag)
        DSTblEv.Tables(0).Columns(5).Caption = LeggiStr(24, nometabpag)

        '****** creo il DS di appoggio da esportare
        DTStampa = DSTblEv.Tables(0).Copy

        ' Only codes of 100 or more, which are button events, are printed; association temp is
        ' read at Item(temp + 1).
        For temp = 64 To Loc_strutt.Eventi.Count - 1 'la lettura del file evento è da 64 fino a 255
            If Loc_strutt.Eventi.Item(temp + 1).evento >= 100 Then
                'Legge solo gli eventi tasto
                DataRowStampa = DSTblEv.Tables(0).NewRow

                'riga 0
                DataRowStampa.Item("IMG") = "[EMCIMAGEBITMAP]" & front1.RitornaPercorsoImmagineDaEvento(PulsNormRip2ndToPuls(Loc_strutt.Eventi.Item(temp + 1).evento))

                ' The heading row and each of its action rows carry the same EVENTO text, so the
                ' later sort keeps them together.
                DataRowStampa.Item("EVENTO") = StringaPulsante(Loc_strutt.Eventi.Item(temp + 1).evento) & " (" & LeggiStr(500, nometabpag) & ":" & temp.ToString() & ")"
                'riga 1
                DataRowStampa.Item("AZIONE") = ""
                DataRowStampa.Item("TIMER") = ""
                DataRowStampa.Item("CICLI") = ""
                DataRowStampa.Item("TIPO TIMER") = ""

                DSTblEv.Tables(0).Rows.Add(DataRowStampa)
                ' Each association has six action slots, and a zero action marks an empty slot,
                ' which is skipped.
                For temp2 = 0 To 5
                    If Loc_strutt.Eventi.Item(temp + 1).azione.item(temp2) <> 0 Then
                        'riga 2...7
                        DataRowStampa = DSTblEv.Tables(0).NewRow

                        DataRowStampa.Item("IMG") = ""

                        DataRowStampa.Item("EVENTO") = StringaPulsante(Loc_strutt.Eventi.Item(temp + 1).evento) & " (" & LeggiStr(500, nometabpag) & ":" & temp.ToString() & ")"

                        DataRowStampa.Item("AZIONE") = LocalListAz.Name.Item(Loc_strutt.Eventi.Item(temp + 1).azione.item(temp2))

                        ' The timer number of the slot is the key into timerlist, so 0 prints the
                        ' no-timer text.
                        DataRowStampa.Item("TIMER") = timerlist.Item(Loc_strutt.Eventi.Item(temp + 1).Timer.item(temp2))

                        ' n_volte is stored zero-based: a stored 0 prints as 1 cycle.
                        DataRowStampa.Item("CICLI") = Loc_strutt.Eventi.Item(temp + 1).n_volte.item(temp2) + 1

                        ' With a timer set, a repeat count above zero selects the text AzSingKey;
                        ' otherwise action type 0 selects TSingTimer and any other type
                        ' TPeriodTimer. With no timer the cell stays empty.
                        If Loc_strutt.Eventi.Item(temp + 1).Timer.item(temp2) <> 0 Then
                            ' c'è un timer
                            If Loc_strutt.Eventi.Item(temp + 1).n_volte.item(temp2) > 0 Then
                                ' è un timer commut
                                DataRowStampa.Item("TIPO TIMER") = AzSingKey
                            Else
                                ' è un timer pulse o period
                                'azione
                                If LocalListAz.TipoAzione.item(Loc_strutt.Eventi.Item(temp + 1).azione.item(temp2)) = 0 Then
                                    DataRowStampa.Item("TIPO TIMER") = TSingTimer
                                Else
                                    DataRowStampa.Item("TIPO TIMER") = TPeriodTimer
                                End If
                            End If
                        Else
                            DataRowStampa.Item("TIPO TIMER") = ""
                        End If

                        DSTblEv.Tables(0).Rows.Add(DataRowStampa)
                    End If
                Next
            End If
        Next

        ' ordinamento della table per numero evento
        NuvetchEv = DSTblEv.Tables(0).Select("", "EVENTO ASC")

        Mytext = "" ' imposto la variabile a vuoto cosi la prima volta che entro la leggo
        ' Rows are sorted as text, not by number, so within one button name association "100"
        ' sorts before "64".
        For temp = 0 To NuvetchEv.GetUpperBound(0) ' ad ogni giro confronto l'evento della riga con quello del giro precedente
            DatarowAttuale = DTStampa.NewRow

            For temp3 = 0 To DTStampa.Columns.Count - 1
                ' copio riga per riga dal dataset di partenza alla table temporanea
                DatarowAttuale.Item(temp3) = NuvetchEv(temp).Item(temp3)
            Next
            ' Only the first row of each group keeps its EVENTO text. Mytext starts empty, and no
            ' label can equal it because every label contains " (".
            If Mytext = DatarowAttuale.Item("EVENTO") Then
                ' sto gia leggendo le azioni associate ad evento letto riga precedente
                DatarowAttuale.Item("EVENTO") = ""
            Else
                Mytext = DatarowAttuale.Item("EVENTO")
            End If
            DTStampa.Rows.Add(DatarowAttuale)
        Next


        ' la stampa deve vedere il dataset quindi lo assegno
        DSTotal.Tables.Add(DTStampa)

        ' With SoloAdd True the table is only added to DSTotal and no print form is shown.
        If SoloAdd = False Then

            ' creo la form
            Dim frmsta As New FrmStampa

            frmsta.inizializza(DSTotal)
            frmsta.ShowDialog(Me)
            ' The print form is disposed after its modal dialog returns.
            frmsta.Dispose()

        End If

    End Sub

    Public Sub Aggiorna()

        ' Reloads the action editor with the actions and timers, then rewrites the association
        ' grid.
        UcAzioni1.inizializza(LocalListAz, Loc_strutt.Timer)
        AggiornaElencoEventi()
    End Sub


    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Try
            ' Only positions above NumMaxAssociazioniEvAz are handled here, and any exception is
            ' swallowed with no message.
            If posfinestra > (Strutt_Max_type.NumMaxAssociazioniEvAz) Then
                PosizionaSuAss(posfinestra)
                SelezionaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(posfinestra + 1).evento)

            End If
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Returns a copy of both the structure and the data, so changes to the result leave ds
    ''' untouched.
    ''' </summary>
    Private Function AdattaDaStampa(ByVal ds As DataSet) As DataSet

        Dim VecDs As New DataSet

        VecDs = ds.Copy()
        Return (VecDs)

    End Function

    Private Sub AggiornaElencoEventi()
        Dim TempoCorrente As Integer
        For TempoCorrente = 64 To Loc_strutt.Eventi.Count - 1 'la lettura del file evento è da 64 fino a 255
            ' The grid row is the association number minus 64.
            DTEvent.Rows(TempoCorrente - 64).Item(0) = CStr(TempoCorrente)
            ' Button codes get their text through StringaPulsante; other codes take their name
            ' from evlist.
            If Loc_strutt.Eventi.Item(TempoCorrente + 1).evento >= 100 Then
                DTEvent.Rows(TempoCorrente - 64).Item(1) = StringaPulsante(Loc_strutt.Eventi.Item(TempoCorrente + 1).evento)
            Else
                DTEvent.Rows(TempoCorrente - 64).Item(1) = evlist.Item(Loc_strutt.Eventi.Item(TempoCorrente + 1).evento)
            End If
        Next
    End Sub

    Public Function StringaPulsante(ByVal NumEvPuls As Long) As String
        ' Every branch returns the same evlist entry for the code, so pressed (100–163), repeated
        ' (164–227) and other codes all give their stored name.
        If NumEvPuls >= 100 And NumEvPuls < 164 Then
            Return (CType(evlist.Item(NumEvPuls), String))
        Else
            If NumEvPuls >= 164 And NumEvPuls < 228 Then
                Return (CStr(evlist.Item(NumEvPuls)))
            Else
                Return (CStr(evlist.Item(NumEvPuls)))
            End If
        End If
    End Function

#Region "Gestione form "
    '************************************************************
    '* GESTIONE FRM
    '************************************************************
    Public Sub StatoFrameUc(ByVal statopass As Boolean)
        ' Enables or disables the editor controls, while StatoVisuAzioni shows or hides them.
        LblAssAtt.Enabled = statopass

        CmdCanc.Enabled = statopass

        CmdDuplica.Enabled = statopass

        CmdChiudi.Enabled = statopass
        UcAzioni1.Modificabili = statopass


    End Sub

    Private Sub StatoVisuAzioni(ByVal stato As Boolean)
        UcAzioni1.Visible = stato
        LblAssAtt.Visible = stato
        CmdCanc.Visible = stato
        CmdDuplica.Visible = stato
        CmdChiudi.Visible = stato

    End Sub
    'Elenco degli eventi già utilizzati
    Private Function CercaEvento(ByVal Numevento As Long, ByVal ApriDoppi As Boolean) As Boolean

        Dim evuguali As FrmEventiUguali
        Dim temp As Long
        Dim AssCorrenteTemp As Long
        Dim VecColl As CollectionRENRILIO
        evuguali = New FrmEventiUguali

        VecColl = New CollectionRENRILIO

        ' Only associations from 64 upwards are searched, and each one whose event equals
        ' Numevento is collected.
        For temp = 64 To Loc_strutt.Eventi.Count - 1 'la lettura della table evento è da 64 fino a 180
            If Loc_strutt.Eventi.Item(temp + 1).evento = Numevento Then
                VecColl.Add(temp, -1)
            End If
        Next

        ' If there is no match the result is False; with one match that association is opened
        ' directly.
        If VecColl.Count = 0 Then
            'No eventi
            Return False
        Else
            If VecColl.Count = 1 Then
                AssCorrenteTemp = VecColl.Item(0)
            Else
                'Più eventi
                If ApriDoppi Then
                    Cursor.Current = Cursors.WaitCursor
                    ' With several matches and ApriDoppi True, the user picks one in
                    ' FrmEventiUguali; otherwise the first match is used.
                    evuguali.inizializza(VecColl, LocalListAz, ListEvents, Loc_strutt, True)
                    evuguali.ShowDialog()
                    Cursor.Current = Cursors.Default
                    AssCorrenteTemp = evuguali.AssSelez
                    evuguali = Nothing
                Else
                    AssCorrenteTemp = VecColl.Item(0)
                End If
            End If



            ' An AssSelez of -1 means the dialog closed without a choice: nothing is opened, yet
            ' the result is still True because the event exists.
            If AssCorrenteTemp <> -1 Then
                PosizionaSuAss(AssCorrenteTemp)
            End If
            Return True
        End If
    End Function

    'Aggiunge un evento
    Private Function AggiungiEvento(ByVal Numero As Long) As Boolean

        ' Claims the first free slot (event 0) from 64 to 179. For example, with 64 and 65 in use,
        ' slot 66 receives the code, the grid is updated and the editor moves to 66.
        Dim temp As Long
        'cerca associazione libera
        For temp = 64 To 179
            If Loc_strutt.Eventi.Item(temp + 1).evento = 0 Then
                AssociazioneCorrente = temp
                ' Channel enabling is adjusted before the code is written, because
                ' AbilitaDisabilitaAssSeNecessario checks whether the slot is still empty.
                AbilitaDisabilitaAssSeNecessario(CStr(Numero), AssociazioneCorrente)
                Loc_strutt.Eventi.Item(temp + 1).evento = Numero
                DTEvent.Rows(temp - 64).Item(1) = StringaPulsante(Numero)
                AggiornaElencoEventi()
                Exit For
            End If
            ' si ha posiziona sulla prossima se esiste
            ' ' altrimenti su nessuna

            AssociazioneCorrente = temp + 1
        Next temp
        ' Exit For leaves temp on the claimed slot; if every slot is taken, both temp and
        ' AssociazioneCorrente end at 180, a message is shown and False is returned.
        If AssociazioneCorrente < 180 Then
            PosizionaSuAss(temp)
            Return (True)
        Else
            MessageBox.Show(LeggiStr(212, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return (False)
        End If
    End Function

    'Abilita o disabilita il campo DISABIL  posizionate su assRow in base alla situazione presentata
    Private Sub AbilitaDisabilitaAssSeNecessario(ByVal EvAtt As String, ByVal PosAtt As Long)

        ' A code of "0" means the association is being cleared, so every enabled channel is
        ' disabled at that position.
        If (EvAtt = CStr(0)) Then 'e' quando l'evento letto è 65025 NOEVENTO
            AbilDisabilCanaliPerEvento(PosAtt, False)
            Exit Sub
        End If

        ' If the code equals the event of association 0, channels are disabled, but only when this
        ' slot is already in use.
        If (EvAtt = CStr(Loc_strutt.Eventi.Item(1).evento)) Then 'evento pwr il ritorno
            If (Loc_strutt.Eventi.Item(PosAtt + 1).evento <> 0) Then
                AbilDisabilCanaliPerEvento(PosAtt, False)
            End If
        Else
            'ho cambiato evento o è il primo evento aggiunto
            'controllo che non sia gia occupata
            If (Loc_strutt.Eventi.Item(PosAtt + 1).evento = 0) Then
                ' For any other code, channels are enabled only if the slot is still free, so a
                ' slot that is already in use is left as it is.
                AbilDisabilCanaliPerEvento(PosAtt, True)
            End If
        End If
    End Sub


    'Abilita o disabilita il campo DISABIL  posizionate su assRow in base all'abilitazione passata di tutti i canali
    Private Sub AbilDisabilCanaliPerEvento(ByVal RigaAtt As Long, ByVal abil As Boolean)

        Dim temp2 As Long

        ' Runs over 128 channels; channels whose canale_abilitato is 0 are never touched, and the
        ' others get AbilitaDisabilitaAss at RigaAtt with the given flag.
        For temp2 = 0 To 127
            If (Not abil) And (Not ((Loc_strutt.Canali.Item(temp2 + 1).canale_abilitato.Value = 0))) Then
                Loc_strutt.Canali.Item(temp2 + 1).AbilitaDisabilitaAss(RigaAtt, False)
            Else
                If (abil) And (Not ((Loc_strutt.Canali.Item(temp2 + 1).canale_abilitato.Value = 0))) Then
                    Loc_strutt.Canali.Item(temp2 + 1).AbilitaDisabilitaAss(RigaAtt, True)
                End If
            End If
        Next temp2
    End Sub

    Private Function RicercaSeGiaUsata(ByVal Azpass As Long) As CollectionRENRILIO
        Dim temp2 As Integer
        Dim VecCol As CollectionRENRILIO

        VecCol = New CollectionRENRILIO
        ' Covers associations 0 to 179, including those below 64, and returns each association
        ' whose action list contains Azpass.
        For temp2 = 0 To 179
            If Loc_strutt.Eventi.Item(temp2 + 1).azione.FindCar(Azpass) <> -1 Then
                VecCol.Add(temp2, -1)
            End If
        Next temp2
        Return (VecCol)
    End Function

    Private Sub PosizionaSuAss(ByVal AssCorrente As Long)

        ' Makes AssCorrente the current association: updates the label, loads its actions into the
        ' editor and highlights its button on the panel.
        AssociazioneCorrente = AssCorrente
        LblAssAtt.Text = LeggiStr(70, nometabpag) + " : " + CStr(AssociazioneCorrente)
        UcAzioni1.CaricaNuovoElencoAz(Loc_strutt.Eventi.Item(AssociazioneCorrente + 1))

        VisualizzaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento, PulsantiAttivi.Tutti)

        front1.AggiornaTabellaAllPuls()

        If Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento = 0 Then
        Else
        End If

        front1.Numerone0("9")
        front1.Numerone1("8")

        ' The action editor and its buttons are shown only when the association holds an event.
        If (Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento <> 0) Then
            UcAzioni1.Visible = True
            StatoVisuAzioni(True)
        Else
            UcAzioni1.Visible = False
            StatoVisuAzioni(False)
        End If
    End Sub

    Private Sub UcAzioni1_AzioneModificata(ByVal azione As Long, ByVal posizione As Long) Handles UcAzioni1.AzioneModificata
        Dim evsameass As FrmEventiUguali
        Dim VecColl As CollectionRENRILIO
        evsameass = New FrmEventiUguali

        VecColl = RicercaSeGiaUsata(azione)
        ' The choice is offered only when the action appears in more than one association; a pick
        ' in the dialog moves the editor there and selects its button.
        If VecColl.Count > 1 Then
            If MessageBox.Show(LeggiStr(158, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                evsameass.inizializza(VecColl, LocalListAz, ListEvents, Loc_strutt, True)
                evsameass.ShowDialog()
                If evsameass.AssSelez <> -1 Then
                    AssociazioneCorrente = evsameass.AssSelez
                    PosizionaSuAss(AssociazioneCorrente)
                    front1.DeselezionaPulsanteSelezionato()
                    SelezionaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento)

                End If
            End If
        End If
        VecColl = Nothing
        evsameass = Nothing
    End Sub

#Region "Evento front1"

    Private Sub Front1_chiudi() Handles front1.chiudi
        front1.Visible = False
        Ricerca = True
        TblEventi.Enabled = True
    End Sub

    Private Sub Front1_KeySelected(ByVal KeyEvent As Long, ByVal state As Long) Handles front1.KeySelected
        Dim posillum As Long

        ' The key is turned into an event code by the selected column; for example, key 106
        ' becomes 106 in column 0, 170 in column 1 and 234 in column 2.
        Select Case TblPRS.CurrentCell.ColumnNumber
            Case 0
                posillum = KeyEvent
            Case 1
                posillum = KeyEvent + 64
            Case 2
                posillum = KeyEvent + 128
        End Select


        front1.Riga0(LeggiStr(152, nometabpag))
        front1.Riga1("")

        ' In edit mode the code is first searched, with the duplicates dialog; only if it is
        ' absent is a new association added.
        If LocAbilitaModifica Then
            ' se premo un pulsante in modalita modifica si comporta come la ricerca e poi eventualmente se deve aggiungere chiede e aggiunge
            If CercaEvento(posillum, True) = False Then
                'se non lo ha trovato attivo e lo cerco
                If AggiungiEvento(posillum) = False Then
                    ' Adding failed because all 116 slots are used, so the panel is given back and
                    ' the editor stays locked.
                    front1.Enable = True
                    StatoFrameUc(False)
                    Exit Sub
                End If
            End If
            front1.VisualizzaPulsanteDaEvento(posillum, True)
            ' With an association open, the panel is locked and the editor unlocked until
            ' CmdChiudi_Click or CmdCanc_Click gives the panel back.
            front1.Enable = False
            StatoFrameUc(True)
            UcAzioni1.Focus()
        Else
            ' se premo un pulsante in modalita ricerca lo attiva e esce
            EventoSelezionato = posillum
            Close()
        End If
    End Sub

    Private Sub Front1_Keyscroll(ByVal KeyEvent As Long) Handles front1.Keyscroll
        Dim posillum As Long

        ' Uses the same column offset as Front1_KeySelected. The search opens no dialog, so with
        ' duplicates the first match is shown, and then read-only.
        Select Case TblPRS.CurrentCell.ColumnNumber
            Case 0
                posillum = KeyEvent
            Case 1
                posillum = KeyEvent + 64
            Case 2
                posillum = KeyEvent + 128
        End Select


        front1.Riga0(LeggiStr(154, nometabpag))
        front1.Riga1("")

        If CercaEvento(posillum, False) Then
            UcAzioni1.Modificabili = False
            StatoVisuAzioni(True)
        Else
            StatoVisuAzioni(False)
        End If
    End Sub

    Private Sub Front1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles front1.Enter
        front1.Riga0(LeggiStr(154, nometabpag))
        front1.Riga1("")

    End Sub

    Private Sub Front1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles front1.LostFocus


    End Sub

#End Region
    ''' <summary>
    ''' Redraws the panel for the kind in the selected TblPRS column: sets its colour, passes every
    ''' association's event with that kind, re-enables the panel and locks the editor.
    ''' </summary>
    Private Sub EseguiComandiSelezione()
        Cursor.Current = Cursors.WaitCursor
        StatoVisuAzioni(False)
        front1.DeselezionaPulsanti()

        If TblPRS.CurrentCell.ColumnNumber = 0 Then
            ' AllPuls is True only for the pressed column.
            front1.AllPuls = True
            front1.CambiaColorePulsante(PulsantiAttivi.Premuti)

        ElseIf TblPRS.CurrentCell.ColumnNumber = 1 Then
            front1.AllPuls = False
            front1.CambiaColorePulsante(PulsantiAttivi.Ripetuti)

        ElseIf TblPRS.CurrentCell.ColumnNumber = 2 Then
            front1.AllPuls = False
            front1.CambiaColorePulsante(PulsantiAttivi.SecondFnc)

        End If
        Dim temp As Long
        For temp = 64 To Loc_strutt.Eventi.Count - 1
            If TblPRS.CurrentCell.ColumnNumber = 0 Then
                VisualizzaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(temp + 1).evento, PulsantiAttivi.Premuti)

            ElseIf TblPRS.CurrentCell.ColumnNumber = 1 Then
                VisualizzaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(temp + 1).evento, PulsantiAttivi.Ripetuti)
            ElseIf TblPRS.CurrentCell.ColumnNumber = 2 Then
                VisualizzaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(temp + 1).evento, PulsantiAttivi.SecondFnc)
            End If
        Next
        front1.AggiornaTabellaAllPuls()

        front1.Enable = True
        front1.Refresh()

        Cursor.Current = Cursors.Default
        StatoFrameUc(False)
    End Sub


    Private Sub EseguiComandiCambioCella()
        front1.DeselezionaPulsanteSelezionato()
        EseguiComandiSelezione()
    End Sub

    Private Sub TblPRS_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblPRS.CurrentCellChanged
        EseguiComandiCambioCella()
    End Sub

    Private Sub TblEventi_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEventi.DoubleClick
        ' The grid row number plus 64 gives the association number.
        PosizionaSuAss(TblEventi.CurrentCell.RowNumber + 64)
    End Sub

    Private Sub CmdCanc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCanc.Click
        ' Only an association that holds an event can be cleared, and only after confirmation.
        If Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento <> 0 Then
            If MessageBox.Show(LeggiStr(5, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento = 0
                'attenzione potrebbe essere solo il caso di alllarme
                AbilitaDisabilitaAssSeNecessario(CStr(0), AssociazioneCorrente)

                ' SostituisciAssociazioni is called on the first AbilitaDisabilitaAss entry with
                ' the cleared position and 255.
                Loc_strutt.AbilitaDisabilitaAss.Item(1).SostituisciAssociazioni(AssociazioneCorrente, 255, Loc_strutt.AbilitaDisabilitaAss)

                If Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento <> 0 Then
                    UcAzioni1.Visible = True
                Else
                    UcAzioni1.Visible = False
                End If

            End If
            ' These lines run whether the user confirmed or not.
            front1.Enable = True

            StatoFrameUc(False)

            AggiornaElencoEventi()
        End If

        ' Always runs, so the button highlights match the associations after a clear or a refusal.
        EseguiComandiSelezione()


    End Sub

    Private Sub CmdDuplica_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDuplica.Click
        ' AggiungiEvento leaves 180 after a failed add; this brings it back within the association
        ' range.
        If AssociazioneCorrente >= 180 Then
            AssociazioneCorrente = AssociazioneCorrente - 1

        End If

        Dim temp As Long
        Dim risp As DialogResult
        Dim posdatasuassocorr As Long
        posdatasuassocorr = Loc_strutt.Eventi.Item(AssociazioneCorrente + 1).evento

        ' Finds the first association with the same code, which may be the current one; if no
        ' association matches, risp stays None, which counts as consent below.
        For temp = 64 To 179
            If Loc_strutt.Eventi.Item(temp + 1).evento = posdatasuassocorr Then
                risp = MessageBox.Show(LeggiStr(150, nometabpag) & " ( " & CStr(temp) & " ) " & LeggiStr(151, nometabpag), "", MessageBoxButtons.YesNo)
                Exit For
            End If
        Next
        If (risp = DialogResult.Yes) Or (risp = DialogResult.None) Then 'ok
            ' Adds a new association with the same code in the first free slot and opens it.
            AggiungiEvento(posdatasuassocorr)


        End If
        front1.VisualizzaPulsanteDaEvento(posdatasuassocorr, True)
    End Sub

    Private Sub CmdCercaAZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCercaAZ.Click
        Dim AzSelCorrSup As FrmAzioni
        Dim evsameass As FrmEventiUguali
        Dim PosAz As Long
        Dim VecColl As CollectionRENRILIO
        Dim EventSel As Long = -1

        AzSelCorrSup = New FrmAzioni
        evsameass = New FrmEventiUguali

        VecColl = New CollectionRENRILIO


        ' inizializza la form delle azioni
        AzSelCorrSup.inizializza(LocalListAz, "EnableEvAz")

        AzSelCorrSup.ShowDialog()

        ' An AzioneSelezionata of -1 means no action was chosen, and the form then exits because
        ' EventSel stays -1.
        If AzSelCorrSup.AzioneSelezionata <> -1 Then

            ' Associations 0 to 179 are searched for the chosen action.
            For PosAz = 0 To 179
                If Loc_strutt.Eventi.Item(PosAz + 1).azione.FindCar(AzSelCorrSup.AzioneSelezionata) <> -1 Then
                    VecColl.Add(PosAz, -1)
                End If
            Next PosAz

            If VecColl.Count <> 0 Then
                evsameass.inizializza(VecColl, LocalListAz, ListEvents, Loc_strutt, True)
                evsameass.ShowDialog()
                EventSel = evsameass.EvSelez

                ' A cancelled dialog or a pick below 64 ends the handler; only associations from
                ' 64 up are opened.
                If evsameass.AssSelez = -1 Then
                    VecColl = Nothing
                    evsameass = Nothing
                    AzSelCorrSup = Nothing
                    Exit Sub
                ElseIf evsameass.AssSelez < 64 Then '5.3 gestisce solo dalla 64  in su (allarmi e 10 premuti) 
                    MessageBox.Show(LeggiStr(111, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cursor.Current = Cursors.Default
                    VecColl = Nothing
                    evsameass = Nothing
                    AzSelCorrSup = Nothing
                    Exit Sub
                Else
                    PosizionaSuAss(evsameass.AssSelez)
                    front1.DeselezionaPulsanteSelezionato()
                    SelezionaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(evsameass.AssSelez + 1).evento)

                End If
            Else
                MessageBox.Show(LeggiStr(210, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            VecColl = Nothing
        End If
        evsameass = Nothing
        AzSelCorrSup = Nothing

        ' EventSel stays -1 when nothing was found, so the panel and editor are left unchanged.
        If EventSel = -1 Then Exit Sub
        front1.VisualizzaPulsanteDaEvento(EventSel, True)

        front1.Enable = False
        StatoFrameUc(True)

        UcAzioni1.Focus()
    End Sub

    Private Sub CmdCercaTim_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCercaTim.Click
        Dim TimerSel As FrmTimer
        Dim ListaSel As FrmLista
        Dim evsameass As FrmEventiUguali
        Dim temp As Long
        Dim PosAz As Long
        Dim VecColl, CollSing As CollectionRENRILIO
        Dim EventSel As Long = -1


        Dim TSingTimer, TPeriodTimer As String


        TimerSel = New FrmTimer
        ListaSel = New FrmLista

        evsameass = New FrmEventiUguali
        VecColl = New CollectionRENRILIO
        CollSing = New CollectionRENRILIO

        TimerSel.inizializza(Loc_strutt.Timer)
        TSingTimer = LeggiStr(22, nometabpag)
        TPeriodTimer = LeggiStr(7, nometabpag)


        ' Offers timers 1 to 9, each labelled with its duration in seconds rounded to two
        ' decimals.
        For temp = 1 To 9
            If temp < 26 Then
                CollSing.Add(TSingTimer & CStr(temp) & " (" & CStr(System.Math.Round(Loc_strutt.Timer.Timer.Item(temp - 1) / 1000, 2)) & TPeriodTimer & ")", -1)
            End If
        Next temp

        ListaSel.inizializza(CollSing)
        ListaSel.ShowDialog()
        If ListaSel.ElementoSelez <> -1 Then

            For PosAz = 0 To 179
                ' ElementoSelez is matched against each association's timer list, for associations
                ' 0 to 179.
                If Loc_strutt.Eventi.Item(PosAz + 1).Timer.FindCar(ListaSel.ElementoSelez) <> -1 Then
                    VecColl.Add(PosAz, -1)
                End If
            Next PosAz


            If VecColl.Count <> 0 Then
                evsameass.inizializza(VecColl, LocalListAz, ListEvents, Loc_strutt, True)

                evsameass.ShowDialog()
                EventSel = evsameass.EvSelez

                ' A cancelled dialog or a pick below 64 ends the handler, just as in
                ' CmdCercaAZ_Click.
                If evsameass.AssSelez = -1 Then
                    TimerSel = Nothing
                    evsameass = Nothing
                    ListaSel = Nothing
                    VecColl = Nothing
                    CollSing = Nothing
                    Exit Sub
                ElseIf evsameass.AssSelez < 64 Then '5.3
                    MessageBox.Show(LeggiStr(111, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cursor.Current = Cursors.Default
                    TimerSel = Nothing
                    evsameass = Nothing
                    ListaSel = Nothing
                    VecColl = Nothing
                    CollSing = Nothing
                    Exit Sub
                Else
                    PosizionaSuAss(evsameass.AssSelez)
                    ' determina la posizione e la riga selezionare
                    front1.DeselezionaPulsanteSelezionato()
                    SelezionaPulsNormRip2nd(front1, Loc_strutt.Eventi.Item(evsameass.AssSelez + 1).evento)

                End If
            Else
                MessageBox.Show(LeggiStr(211, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        TimerSel = Nothing
        evsameass = Nothing
        ListaSel = Nothing
        VecColl = Nothing
        CollSing = Nothing

        If EventSel = -1 Then Exit Sub
        front1.VisualizzaPulsanteDaEvento(EventSel, True)

        front1.Enable = False
        StatoFrameUc(True)

        UcAzioni1.Focus()
    End Sub

    Private Sub CmdChiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdChiudi.Click
        ' Ends editing: the panel takes key presses again and the editor is locked.
        front1.Enable = True
        StatoFrameUc(False)
        front1.Focus()
    End Sub
    ''' <summary>
    ''' Selects a button from a full event code by first switching TblPRS to the matching column, so
    ''' that Front1_KeySelected adds back the offset removed here. For example, 170 selects column 1
    ''' and passes key 106, which Front1_KeySelected turns back into 170.
    ''' </summary>
    Public Sub SelezionaPulsNormRip2nd(ByVal Frontale As UcFrontale, ByVal eventopassato As Integer)
        Select Case eventopassato
            ' se devo aggiornare condizionato dal gestform multiple sono in un grid in cui la cella selezionata sempre le prime 10 pulsanti
            Case 100 To 163
                ' Changing the current cell here also makes TblPRS_CurrentCellChanged redraw the
                ' panel for that kind before the key is selected.
                TblPRS.CurrentCell = New DataGridCell(0, 0)
                TblPRS.Refresh()
                Frontale.SelezionaPulsanteDaEventoEVisualizza(eventopassato, True)
                Front1_KeySelected(eventopassato, 1)
            Case 164 To 227
                TblPRS.CurrentCell = New DataGridCell(0, 1)
                TblPRS.Refresh()
                Frontale.SelezionaPulsanteDaEventoEVisualizza(eventopassato - 64, True)
                Front1_KeySelected(eventopassato - 64, 1)
            ' Codes from 228 to 1000 are treated as second-function buttons and use offset 128.
            Case 228 To 1000
                TblPRS.CurrentCell = New DataGridCell(0, 2)
                TblPRS.Refresh()
                Frontale.SelezionaPulsanteDaEventoEVisualizza(eventopassato - 128, True)
                Front1_KeySelected(eventopassato - 128, 1)
        End Select

    End Sub
#End Region

End Class
