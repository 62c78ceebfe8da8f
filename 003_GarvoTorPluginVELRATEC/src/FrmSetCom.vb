''' <summary>
''' Windows form that edits the serial-port settings held in a StrSingle record: a data port on the
''' first tab and an internal GPS port on the second. inizializza has to run first. It keeps the
''' record in localstrutt, fills every combo and then calls AggiornaPagina, which selects each entry
''' from the stored values. Each combo or text handler writes the user's choice back into
''' localstrutt, and most then call ControlloAbilitazioni, which enables or locks controls, forces
''' dependent values such as stop bits, and refreshes the page. Choosing link index 1 copies the GPS
''' port settings onto the data-port combos through ModificaValoreDaGPSInt and locks the data-port
''' controls.
''' </summary>
Public Class FrmSetCom
    Inherits System.Windows.Forms.Form
    Const nometabpag As String = "PagSettingCom"  'primo nome della stringa dei testi dell configuratore
    ''' <summary>
    ''' Every handler writes into this record, and AggiornaPagina reads it back to position the
    ''' controls, so it is the single source the page is redrawn from.
    ''' </summary>
    Private localstrutt As StrSingle   'struttura locale che riceve la struttura originale

    ''' <summary>
    ''' The bit-rate combos list these numbers, so handlers store the combo text and AggiornaPagina
    ''' finds the entry again by value rather than by index.
    ''' </summary>
    Private ConstBitRate As Long() = New Long() {1200, 2400, 4800, 9600}
    ''' <summary>
    ''' Index 0 stands for 7 bits and index 1 for 8 bits; CmbBitDati_SelectedIndexChanged and
    ''' AggiornaPagina both depend on this order.
    ''' </summary>
    Private ConstBitDati As Long() = New Long() {7, 8}
    Private ConstBitStop As Long() = New Long() {1, 2}
    Private AbilitaRedim As Boolean
    ''' <summary>
    ''' Held as Object, so RisettaFuoco is resolved late-bound at run time; it is assigned only in
    ''' inizializza, which therefore has to run before Escape is pressed.
    ''' </summary>
    Private frmPadre As Object
    ''' <summary>
    ''' True only while inizializza refreshes the page; CmbLink_SelectedIndexChanged reads it to
    ''' accept a stored link value of 1 without asking the user to confirm.
    ''' </summary>
    Private DisableEvent As Boolean
    Public GiaAttivato As Boolean
#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' MaxLength limits only what the user types to five characters; AggiornaPagina assigning
        ' the stored strings through Text is not cut by it.
        Me.TxtGPS.MaxLength = 5
        Me.TXTNMEAGPS.MaxLength = 5
        ' Hands the new form to GestForm.AggiungiFormDaLista right after the designer controls
        ' exist.
        GestForm.AggiungiFormDaLista(Me)
    End Sub

#End Region
    Private Sub FrmSetCom_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub
    Private Sub FrmSetCom_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
     ' Escape returns focus through the parent form; every other key is left unhandled so the
     ' focused control still receives it.
     If e.KeyCode = Keys.Escape Then
      frmPadre.RisettaFuoco()
     Else
      e.Handled = False 'si perde il control
     End If
    End Sub
    ''' <summary>
    ''' Labels and lists must be filled before Aggiorna runs, because AggiornaPagina selects entries
    ''' by index or by value in those lists. The tab control stays hidden while it is built, and any
    ''' exception goes to ControllaErrori.
    ''' </summary>
    Public Sub inizializza(ByVal struttsingle As StrSingle)

        Try
            localstrutt = struttsingle
            frmPadre = Me.MdiParent
            Call impostazioni()
            Me.Text = LeggiStr(200, nometabpag)
            Me.SSTab1.Visible = False
            Me.SSTab1.TabPages(0).Text = LeggiStr(100, nometabpag)
            Me.Frame2.Visible = True
            Me.LblLow.Text = LeggiStr(14, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblLow)
            Me.CmbLow.Items.Clear()
            Call RiempiCombo(Me.CmbLow, 0, 255)
            Me.LblHigh.Text = LeggiStr(16, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblHigh)     '16 alto filtro (0-65535)
            Me.CmbHigh.Items.Clear()
            Call RiempiCombo(Me.CmbHigh, 0, 255)
            Me.LblBitRate.Text = LeggiStr(10, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblBitRate)  '10 Bit rate
            Call RiempiCombodaArray(Me.CmbBitRate, ConstBitRate)

            Me.LblBitDati.Text = LeggiStr(15, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblBitDati)
            Call RiempiCombodaArray(Me.CmbBitDati, ConstBitDati)

            Me.LblPar.Text = LeggiStr(11, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblPar)
            Me.CmbPar.Items.Clear()
            ' RiempiCombodaDb adds one entry per id in the inclusive range, so parity gets three
            ' entries (211 to 213), and their order is what ser_parita stores as an index.
            Call RiempiCombodaDb(Me.CmbPar, 211, 213)
            Me.LblStop.Text = LeggiStr(12, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblStop)
            Call RiempiCombodaArray(Me.CmbStop, ConstBitStop)

            Me.LblContrFlus.Text = LeggiStr(13, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblContrFlus)
            Me.CmbContrFlus.Items.Clear()
            Call RiempiCombodaDb(Me.CmbContrFlus, 230, 231)
            Me.LblChiPacc.Text = LeggiStr(17, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblChiPacc)
            Me.CmbChiPacc.Items.Clear()
            ' Eight packet-closure entries (250 to 257); indexes 2, 3 and 5 carry meaning in
            ' ControlloAbilitazioni and CmbChiPacc_SelectedIndexChanged.
            Call RiempiCombodaDb(Me.CmbChiPacc, 250, 257)
            Me.LblMaxByte.Text = LeggiStr(18, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblMaxByte)
            Me.CmbMaxByte.Items.Clear()
            ' The upper bound for max bytes depends on modem_etsi_o_trasp: 95 when it is 0, 250
            ' otherwise. AggiornaPagina uses max_byte directly as the index, so the stored value
            ' must fall inside the list filled here.
            If localstrutt.modem_etsi_o_trasp.Value = 0 Then
                Call RiempiCombo(Me.CmbMaxByte, 0, 95)
            Else
                Call RiempiCombo(Me.CmbMaxByte, 0, 250)
            End If

            Me.LblCarASCII.Text = LeggiStr(19, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblCarASCII)
            Me.CmbCarASCII.Items.Clear()
            Dim cont As Long
            ' Builds 256 entries whose index equals the character code, so carattere_ascii is both
            ' value and index. Printable codes 32 to 126 also show the character, for example 65
            ' appears as "65 'A'"; the rest show only the number.
            For cont = 0 To 255
                If cont > 31 And cont < 127 Then
                    Me.CmbCarASCII.Items.Add(cont & " '" & Chr(cont) & "'")
                Else
                    Me.CmbCarASCII.Items.Add(CStr(cont))
                End If
            Next
            Me.LblGPS.Text = LeggiStr(20, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblGPS)
            Me.LblLink.Text = LeggiStr(21, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblLink)
            Me.CmbLink.Items.Clear()
            ' Two link entries: index 0 keeps the data port independent, and index 1 ties it to
            ' the internal GPS port.
            Call RiempiCombodaDb(Me.CmbLink, 22, 23)

            'pagina 2
            Me.SSTab1.Visible = False
            Me.SSTab1.TabPages(1).Text = LeggiStr(101, nometabpag)
            Me.LblBitRateGPS.Text = LeggiStr(10, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblBitRateGPS)  '10 Bit rate
            Call RiempiCombodaArray(Me.CmbBitRateGPS, ConstBitRate)

            Me.LblDatiGPS.Text = LeggiStr(15, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblDatiGPS)
            Call RiempiCombodaArray(Me.CmbDatiGPS, ConstBitDati)

            Me.LblParGPS.Text = LeggiStr(11, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblParGPS)
            Me.CmbParGPS.Items.Clear()
            Call RiempiCombodaDb(Me.CmbParGPS, 211, 213)
            Me.LblStopGPS.Text = LeggiStr(12, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblStopGPS)
            Call RiempiCombodaArray(Me.CmbStopGPS, ConstBitStop)

            Me.LblNMEAGPS.Text = LeggiStr(30, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, Me.LblNMEAGPS)

            Call AssegnaHelp(Me, Me.HelpProvider1, "Seriali.htm")

            ' During this refresh the combo events still fire, but CmbLink skips its confirmation
            ' because of this flag. ControlloAbilitazioni between the two refreshes can rewrite
            ' ser_bit_dati and ser_bit_stop.
            DisableEvent = True
            Call Aggiorna()
            Call ControlloAbilitazioni()
            Call Aggiorna()
            DisableEvent = False 'qua ripeto aggiorna perchè cambiando la combo bit rate se la modem non è in etsi
            '                     sul pacchetto hex viene inviato come primo byte il byte di modifica_baud

            Me.SSTab1.Visible = True
            Me.SSTab1.TabIndex = 0
        Catch
            Call ControllaErrori("Sub inizializza of Form FrmSetCom")
        End Try

    End Sub
    ''' <summary>
    ''' Public entry point that redraws the page from localstrutt.
    ''' </summary>
    Public Sub Aggiorna()
        Call AggiornaPagina()
    End Sub

    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub

    ''' <summary>
    ''' Values that are numbers in the lists (bit rate, stop bits, GPS data bits) are found through
    ''' PosizionaValoreInCombo. Parity, flow control, filters, closure type, max bytes, ASCII code
    ''' and link are stored as indexes and assigned directly. Each assignment that changes an index
    ''' raises that combo's handler, which writes the same value back and may call
    ''' ControlloAbilitazioni again. This settles once every control already shows its stored value,
    ''' because the event is raised only on a change.
    ''' </summary>
    Private Sub AggiornaPagina()
        Me.CmbBitRate.SelectedIndex = PosizionaValoreInCombo(Me.CmbBitRate, localstrutt.ser_bit_rate.value)
        ' Any stored value other than 8 shows as 7 bits (index 0).
        If localstrutt.ser_bit_dati.Value = 8 Then
            Me.CmbBitDati.SelectedIndex = 1
        Else
            Me.CmbBitDati.SelectedIndex = 0
        End If
        Me.CmbPar.SelectedIndex = localstrutt.ser_parita.Value
        Me.CmbStop.SelectedIndex = PosizionaValoreInCombo(Me.CmbStop, localstrutt.ser_bit_stop.Value)
        Me.CmbContrFlus.SelectedIndex = localstrutt.ser_controllo_di_flusso.Value
        Me.CmbLow.SelectedIndex = localstrutt.tras_filtro_low.Value
        Me.CmbHigh.SelectedIndex = localstrutt.tras_filtro_high.Value
        Me.CmbChiPacc.SelectedIndex = localstrutt.tipo_chiusura_pacchetto.Value
        Me.CmbMaxByte.SelectedIndex = localstrutt.max_byte.Value
        Me.CmbCarASCII.SelectedIndex = localstrutt.carattere_ascii.Value

        Me.TxtGPS.Text = localstrutt.stringa_gps
        Me.CmbLink.SelectedIndex = localstrutt.link_sergps_serdati.Value

        'pagina 2
        Me.CmbBitRateGPS.SelectedIndex = PosizionaValoreInCombo(Me.CmbBitRateGPS, localstrutt.bit_rate_ser_gps_interno.value)
        Me.CmbDatiGPS.SelectedIndex = PosizionaValoreInCombo(Me.CmbDatiGPS, localstrutt.bit_dati_ser_gps_interno.Value)
        Me.CmbParGPS.SelectedIndex = localstrutt.parita_ser_gps_interno.Value
        Me.CmbStopGPS.Enabled = False 'in alcuni funzioni durante il proseguimento di codice questo combo si riattiva
        Me.CmbStopGPS.SelectedIndex = PosizionaValoreInCombo(Me.CmbStopGPS, localstrutt.bit_stop_ser_gps_interno.Value)
        Me.TXTNMEAGPS.Text = localstrutt.stringaGPSinterno

    End Sub

    ''' <summary>
    ''' Index 0 stores 7 and any other index stores 8. The check that follows is needed because the
    ''' number of data bits decides which stop-bit choices are allowed.
    ''' </summary>
    Private Sub CmbBitDati_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbBitDati.SelectedIndexChanged

        Try
            If Me.CmbBitDati.SelectedIndex = 0 Then
                localstrutt.ser_bit_dati.Value = 7
            Else
                localstrutt.ser_bit_dati.Value = 8
            End If
            Call ControlloAbilitazioni()
        Catch
            Call ControllaErrori("Sub CmbBitDati_Click of Form FrmSetCom")
        End Try

    End Sub

    Private Sub CmbBitRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbBitRate.SelectedIndexChanged
        ' The selected text, such as "9600", is stored as the rate itself, which matches the
        ' by-value lookup in AggiornaPagina.
        localstrutt.ser_bit_rate.value = (Me.CmbBitRate.Text)    'BIT RATE
    End Sub

    Private Sub CmbCarASCII_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCarASCII.SelectedIndexChanged
        ' The index equals the character code because the list runs from 0 to 255 in order.
        localstrutt.carattere_ascii.Value = Me.CmbCarASCII.SelectedIndex
        Call ControlloAbilitazioni()
    End Sub

    Private Sub CmbBitRateGPS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbBitRateGPS.SelectedIndexChanged
        localstrutt.bit_rate_ser_gps_interno.value = (Me.CmbBitRateGPS.Text)    'BIT RATE
        ' While linked, a GPS-port change is copied at once onto the data-port combos.
        If Me.CmbLink.SelectedIndex = 1 Then Call ModificaValoreDaGPSInt()
    End Sub

    Private Sub CmbChiPacc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbChiPacc.SelectedIndexChanged

        Try
            ' Each pass first unlocks the GPS tab and the link combo, so moving away from closure
            ' 5 undoes the lock applied below.
            Me.SSTab1.TabPages(1).Enabled = True
            Me.CmbLink.Enabled = True
            ' With modem_etsi_o_trasp at 1, closures 5 and 7 are refused and reset to 0. That
            ' reset raises this handler again nested, and the outer pass then continues with index
            ' 0.
            If localstrutt.modem_etsi_o_trasp.Value = 1 And (Me.CmbChiPacc.SelectedIndex = 5 _
                                                         Or Me.CmbChiPacc.SelectedIndex = 7) Then
                MessageBox.Show(LeggiStr(350, nometabpag), LeggiStr(351, nometabpag), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.CmbChiPacc.SelectedIndex = 0
            End If

            ' Closure 5 turns off the GPS tab and forces the link to 0, so the data port cannot be
            ' tied to the GPS port. For example, with modem_etsi_o_trasp at 0, picking 5 shows
            ' message 150, selects link 0 and disables CmbLink.
            If Me.CmbChiPacc.SelectedIndex = 5 Then 'ERRORE esiste solo in trasparente
                ' The notice appears only while the combo is enabled, so it stays silent when the
                ' combo is locked by the link.
                If Me.CmbChiPacc.Enabled Then MessageBox.Show(LeggiStr(150, nometabpag), "", MessageBoxButtons.OK)
                Me.SSTab1.TabPages(1).Enabled = False
                Me.CmbLink.SelectedIndex = 0
                Me.CmbLink.Enabled = False


            End If
            ' Read from the combo after any reset above, so a refused choice is stored as 0.
            localstrutt.tipo_chiusura_pacchetto.Value = Me.CmbChiPacc.SelectedIndex
            Call ControlloAbilitazioni()
        Catch
            Call ControllaErrori("Sub CmbChiPacc_SelectedIndexChanged of Form FrmSetCom")
        End Try
    End Sub

    Private Sub CmbContrFlus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContrFlus.SelectedIndexChanged

        localstrutt.ser_controllo_di_flusso.Value = Me.CmbContrFlus.SelectedIndex

    End Sub

    Private Sub CmbDatiGPS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDatiGPS.SelectedIndexChanged
        ' Index 0 or 1 becomes 7 or 8 data bits. AggiornaPagina finds it again by value in the
        ' same 7/8 list.
        localstrutt.bit_dati_ser_gps_interno.Value = Me.CmbDatiGPS.SelectedIndex + 7    'Bit di dati
        If Me.CmbLink.SelectedIndex = 1 Then Call ModificaValoreDaGPSInt()
    End Sub

    Private Sub CmbHigh_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbHigh.SelectedIndexChanged
        localstrutt.tras_filtro_high.Value = Me.CmbHigh.SelectedIndex
        ' Indexes of 128 or more lock the data bits to 8, so the enable rules must be
        ' re-evaluated.
        Call ControlloAbilitazioni()
    End Sub
    ''' <summary>
    ''' Link 1 asks for confirmation, unless DisableEvent is set. On Yes it locks the data-port
    ''' controls, copies the GPS settings and shows the GPS frame. On No it resets the link to 0,
    ''' which raises this handler again and takes the unlink path. Link 0 unlocks everything, and
    ''' ControlloAbilitazioni then narrows the choices again by the current rules.
    ''' </summary>
    Private Sub CmbLink_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLink.SelectedIndexChanged
        Dim risposta As Long
        Try
            localstrutt.link_sergps_serdati.Value = Me.CmbLink.SelectedIndex
            If localstrutt.link_sergps_serdati.Value = 1 Then
                If DisableEvent = False Then
                    risposta = MessageBox.Show(LeggiStr(40, nometabpag), LeggiStr(41, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                Else
                    risposta = DialogResult.Yes
                End If
                If risposta = DialogResult.Yes Then
                    Call AbilitaEDisabilitaDaLink(False)
                    Call ModificaValoreDaGPSInt()
                    '32 Gestione seriale GPS
                    Me.Frame3.Visible = True
                Else
                    localstrutt.link_sergps_serdati.Value = 0
                    Me.CmbLink.SelectedIndex = localstrutt.link_sergps_serdati.Value
                End If
            Else
                Call AbilitaEDisabilitaDaLink(True)
                Call ControlloAbilitazioni()
            End If
        Catch
            Call ControllaErrori("Sub CmbLink_SelectedIndexChanged of Form FrmSetCom")
        End Try
    End Sub

    Private Sub CmbLow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLow.SelectedIndexChanged
        localstrutt.tras_filtro_low.Value = Me.CmbLow.SelectedIndex
    End Sub

    Private Sub CmbMaxByte_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbMaxByte.SelectedIndexChanged
        localstrutt.max_byte.Value = Me.CmbMaxByte.SelectedIndex
    End Sub

    Private Sub CmbPar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPar.SelectedIndexChanged
        ' Stop bits depend on parity, so the rules are re-run after each change.
        localstrutt.ser_parita.Value = Me.CmbPar.SelectedIndex
        Call ControlloAbilitazioni()
    End Sub

    Private Sub CmbParGPS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParGPS.SelectedIndexChanged
        localstrutt.parita_ser_gps_interno.Value = Me.CmbParGPS.SelectedIndex
        ' The GPS parity is stored as an index into the same three entries used by CmbPar.
        If Me.CmbLink.SelectedIndex = 1 Then Call ModificaValoreDaGPSInt()
    End Sub

    Private Sub CmbStopGPS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbStopGPS.SelectedIndexChanged
        ' Stored from the text, as with the data-port stop bits, and found again by value in
        ' AggiornaPagina.
        localstrutt.bit_stop_ser_gps_interno.Value = (Me.CmbStopGPS.Text)    'Bit di stop
        Me.CmbStopGPS.Enabled = False 'in alcuni funzioni durante il proseguimento di codice questo combo si riattiva
        If Me.CmbLink.SelectedIndex = 1 Then Call ModificaValoreDaGPSInt()
    End Sub

    Private Sub CmbStop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbStop.SelectedIndexChanged
        ' Stores the shown number, 1 or 2, then re-applies the data-bit, parity and stop-bit
        ' rules.
        localstrutt.ser_bit_stop.Value = (Me.CmbStop.Text)    'Bit di stop
        Call ControlloAbilitazioni()
    End Sub

    Private Sub SSTab1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTab1.Click

        Try
            ' Tab 0 shows the data-port frame and any other tab shows the GPS frame; exactly one
            ' of the two is visible.
            If Me.SSTab1.SelectedIndex = 0 Then
                Me.Frame2.Visible = True
                Me.Frame3.Visible = False
            Else
                Me.Frame2.Visible = False
                Me.Frame3.Visible = True
            End If
        Catch
            Call ControllaErrori("Sub SSTab1_Click1 of Form FrmSetCom")
        End Try

    End Sub
    Private Sub TxtGPS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGPS.Enter
        ' Selecting the whole text on entry lets typing replace the previous value.
        Me.TxtGPS.SelectAll()
    End Sub


    Private Sub TxtGPS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGPS.TextChanged
        Try
            ' Writing Text back moves the caret to the start, so it is put back at the end. The
            ' uppercased text becomes stringa_gps, which keeps the stored value and the box in
            ' step.
            Me.TxtGPS.Text = UCase(Me.TxtGPS.Text)
            Me.TxtGPS.SelectionStart = Len(Me.TxtGPS.Text)
            localstrutt.stringa_gps = Me.TxtGPS.Text
            Call ControlloAbilitazioni()
        Catch
            Call ControllaErrori("Sub TxtGPS_ChangeUICues of Form FrmSetCom")
        End Try
    End Sub

    Private Sub TXTNMEAGPS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTNMEAGPS.TextChanged
        ' Stops when the stored value already matches the uppercased text. This ends the re-entry
        ' caused by writing Text below, and it leaves the caret alone when AggiornaPagina writes
        ' the stored value. Typing "abc" stores "ABC"; the nested event then finds "ABC" already
        ' stored and returns.
        If localstrutt.stringaGPSinterno = (UCase(Me.TXTNMEAGPS.Text)) Then Exit Sub
        Me.TXTNMEAGPS.Text = UCase(Me.TXTNMEAGPS.Text)
        Me.TXTNMEAGPS.SelectionStart = Len(Me.TXTNMEAGPS.Text)
        localstrutt.stringaGPSinterno = Me.TXTNMEAGPS.Text

    End Sub

    Private Sub TXTNMEAGPS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTNMEAGPS.Enter
        Me.TXTNMEAGPS.SelectAll()
    End Sub

    ''' <summary>
    ''' The rules apply only while the link is 0; while linked, the controls stay as
    ''' AbilitaEDisabilitaDaLink left them. Max bytes is editable only for closure 2, the ASCII code
    ''' only for closure 3 and the GPS text only for closure 5. A high filter of 128 or more forces
    ''' 8 data bits, as with 200. The values forced here are shown by the final AggiornaPagina.
    ''' </summary>
    Private Sub ControlloAbilitazioni()

        Try
            If Me.CmbLink.SelectedIndex = 0 Then

                If Me.CmbChiPacc.SelectedIndex = 2 Then 'MAX BYTE
                    Me.CmbMaxByte.Enabled = True
                Else
                    Me.CmbMaxByte.Enabled = False
                End If
                If Me.CmbChiPacc.SelectedIndex = 3 Then 'CARATTERE ASCII
                    Me.CmbCarASCII.Enabled = True
                Else
                    Me.CmbCarASCII.Enabled = False
                End If
                If Me.CmbChiPacc.SelectedIndex = 5 Then 'GPS
                    Me.TxtGPS.Enabled = True
                Else
                    Me.TxtGPS.Enabled = False
                End If
                If Me.CmbHigh.SelectedIndex < 128 Then  'ALTO FILTRO 
                    Me.CmbBitDati.Enabled = True
                Else
                    Me.CmbBitDati.Enabled = False
                    localstrutt.ser_bit_dati.Value = 8
                End If

                ' Stop bits follow data bits and parity (parity index 0 = none). 7 data bits with
                ' no parity force 2 stop bits, 7 or 8 with parity force 1, and only 8 with no
                ' parity leaves the stop combo to the user.
                If localstrutt.ser_bit_dati.Value = 7 Then
                    If localstrutt.ser_parita.Value = 0 Then
                        localstrutt.ser_bit_stop.Value = 2
                        Me.CmbStop.Enabled = False
                    Else
                        localstrutt.ser_bit_stop.Value = 1
                        Me.CmbStop.Enabled = False
                    End If
                Else
                    If localstrutt.ser_parita.Value = 0 Then
                        Me.CmbStop.Enabled = True
                    Else
                        localstrutt.ser_bit_stop.Value = 1
                        Me.CmbStop.Enabled = False
                    End If
                End If
            End If
            ' Runs in every case so that values forced above, such as stop bits, reach the combos.
            ' Any combo whose index changes raises its handler again.
            Call AggiornaPagina()
        Catch
            Call ControllaErrori("Sub ControlloAbilitazioni of Form FrmSetCom")
        End Try

    End Sub

    ''' <summary>
    ''' Hides the data-port frame before the page is built; inizializza makes it visible again once
    ''' its labels are set.
    ''' </summary>
    Private Sub impostazioni()
        Me.Frame2.Visible = False
    End Sub

    ''' <summary>
    ''' False switches to the GPS tab and disables every data-port control, because those values
    ''' then come from the GPS port. True returns to the first tab and enables them all, so callers
    ''' must run ControlloAbilitazioni afterwards to re-apply the dependent locks.
    ''' </summary>
    Private Sub AbilitaEDisabilitaDaLink(ByVal stato As Boolean)
        Try
            If stato = False Then
                Me.SSTab1.SelectedIndex = 1
                Me.CmbBitRate.Enabled = False
                Me.CmbBitDati.Enabled = False
                Me.CmbPar.Enabled = False
                Me.CmbStop.Enabled = False
                Me.CmbContrFlus.Enabled = False
                Me.CmbLow.Enabled = False
                Me.CmbHigh.Enabled = False
                Me.CmbChiPacc.Enabled = False
                Me.CmbMaxByte.Enabled = False
                Me.CmbCarASCII.Enabled = False
                Me.TxtGPS.Enabled = False
            Else
                Me.SSTab1.SelectedIndex = 0
                Me.CmbBitRate.Enabled = True
                Me.CmbBitDati.Enabled = True
                Me.CmbPar.Enabled = True
                Me.CmbStop.Enabled = True
                Me.CmbContrFlus.Enabled = True
                Me.CmbLow.Enabled = True
                Me.CmbHigh.Enabled = True
                Me.CmbChiPacc.Enabled = True
                Me.CmbMaxByte.Enabled = True
                Me.CmbCarASCII.Enabled = True
                Me.TxtGPS.Enabled = True
            End If
        Catch
            Call ControllaErrori("Sub AbilitaEDisabilitaDaLink of Form FrmSetCom")
        End Try
    End Sub

    ''' <summary>
    ''' Setting these indexes raises the data-port handlers, so the ser_* fields in localstrutt end
    ''' up holding the GPS port's values too. Parity is matched through the text of the GPS parity
    ''' entry, which works because both parity combos are filled from ids 211 to 213.
    ''' </summary>
    Private Sub ModificaValoreDaGPSInt()
        Me.CmbBitRate.SelectedIndex = PosizionaValoreInCombo(Me.CmbBitRate, localstrutt.bit_rate_ser_gps_interno.value)
        Me.CmbBitDati.SelectedIndex = PosizionaValoreInCombo(Me.CmbBitDati, localstrutt.bit_dati_ser_gps_interno.Value)
        Me.CmbPar.SelectedIndex = PosizionaValoreInCombo(Me.CmbPar, Me.CmbParGPS.Items(localstrutt.parita_ser_gps_interno.Value))
        Me.CmbStop.SelectedIndex = PosizionaValoreInCombo(Me.CmbStop, localstrutt.bit_stop_ser_gps_interno.Value)
    End Sub
    ''' <summary>
    ''' Clears the combo and adds the text for each id from ValMin to ValMax inclusive, so 22 to 23
    ''' gives two entries; any failure goes to ControllaErrori, leaving the combo partly filled.
    ''' </summary>
    Private Sub RiempiCombodaDb(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        Try
            combo.Items.Clear()
            Dim contatore As Integer
            For contatore = ValMin To ValMax
                combo.Items.Add(LeggiStr(contatore, nometabpag))
            Next
        Catch
            Call ControllaErrori("Sub RiempiCombodaDb of Form FrmSetCom")
        End Try
    End Sub
End Class
