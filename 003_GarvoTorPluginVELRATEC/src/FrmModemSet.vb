' Edits the modem settings held in a Parametri_Radio_Cassetto. inizializza stores the object,
' fills captions and combo lists from LeggiStr strings of the PagModem table, then Aggiorna copies
' each parameter into its control. The value parametri.modem_etsi_o_trasp picks the live panel: 0
' for FrameETSI, any other value for FrameWDATA. The combo and text handlers write back into
' localstrutt.parametri only when their panel's mode is active, and settings shared by both panels
' (baud rate and send condition) are mirrored between their two combos. A radio button's Enabled
' state doubles as a flag that suppresses a handler's message box while the code itself changes
' the check.
Imports GarvoTor
Imports System.Windows.Forms
Public Class FrmModemSet
    ''' <summary>
    ''' Table name passed to every LeggiStr lookup for this form's captions and list items.
    ''' </summary>
    Const nometabpag As String = "PagModem"

    ''' <summary>
    ''' Parameter set being edited; handlers write straight into its parametri members, and
    ''' CmbTipoIndy also reshapes its dec_etsi and enc_etsi items.
    ''' </summary>
    Private localstrutt As Parametri_Radio_Cassetto

    Dim AbilitaRedim As Boolean
    ''' <summary>
    ''' False until inizializza finishes; the mode and DEC/HEX radio handlers do nothing while it is
    ''' False, so filling the controls raises no prompts. It stays False if inizializza hits an
    ''' error.
    ''' </summary>
    Private inizializzato As Boolean
    ''' <summary>
    ''' MDI parent captured in inizializza and called late-bound; it is Nothing before then.
    ''' </summary>
    Dim FrmPadre As Object
    Public GiaAttivato As Boolean
#Region "routine varie"
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Runs after InitializeComponent, so the controls already exist when the form is handed to
        ' GestForm.
        GestForm.AggiungiFormDaLista(Me)
    End Sub
    Private Sub FrmModemSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape calls RisettaFuoco late-bound on the parent form; this needs inizializza to have
        ' set FrmPadre first.
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If

    End Sub

    Private Sub FrmModemSet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then

        End If
    End Sub

    ''' <summary>
    ''' Must run before the form is used: it binds struttsingle, builds every list, then loads
    ''' values through Aggiorna. Clearing inizializzato for the whole run keeps the radio-button
    ''' handlers quiet while Aggiorna sets checks.
    ''' </summary>
    Public Sub inizializza(ByVal struttsingle As Parametri_Radio_Cassetto)
        inizializzato = False
        Try

            localstrutt = struttsingle

            FrmPadre = Me.MdiParent
            Me.Text = LeggiStr(50, nometabpag)

            OptEtsi.Text = LeggiStr(301, nometabpag)
            OptWdata.Text = LeggiStr(302, nometabpag)


            OptEtsi.Enabled = True
            OptWdata.Enabled = True

            Dim i As Integer

            CmbBaudRateETSI.Items.Clear()

            ' The selected index itself is stored in baud_rate_modem, and CmbBaudWdata gets the
            ' same two strings so both combos' indices line up.
            CmbBaudRateETSI.Items.Add(LeggiStr(100, nometabpag))
            CmbBaudRateETSI.Items.Add(LeggiStr(101, nometabpag))

            LblBaudRate.Text = LeggiStr(270, nometabpag)

            CmbTipoIndy.Items.Clear()
            CmbTipoIndy.Items.Add(LeggiStr(120, nometabpag))
            CmbTipoIndy.Items.Add(LeggiStr(121, nometabpag))
            CmbTipoIndy.Items.Add(LeggiStr(122, nometabpag))
            LblTipoIndy.Text = LeggiStr(271, nometabpag)

            OptInvioSpont.Text = LeggiStr(141, nometabpag)
            OptInvioReq.Text = LeggiStr(140, nometabpag)
            Frame3.Text = LeggiStr(274, nometabpag)

            CmbCountryCode.Items.Clear()
            LblCountryCode.Text = LeggiStr(272, nometabpag)

            ' 32 strings, ids 200 to 231, so country_code runs from 0 to 31 as a list index.
            For i = 200 To 231
                CmbCountryCode.Items.Add(LeggiStr(i, nometabpag))
            Next i

            LblFEC.Text = LeggiStr(40, nometabpag)

            CmbFEC.Items.Clear()
            CmbFEC.Items.Add(LeggiStr(41, nometabpag))
            CmbFEC.Items.Add(LeggiStr(42, nometabpag))

            CmbCondizInvioETSI.Items.Clear()
            ' The same three strings fill CmbCondIn below, since both combos show
            ' condizione_invio_modem_in_spontaneo.
            CmbCondizInvioETSI.Items.Add(LeggiStr(250, nometabpag))
            CmbCondizInvioETSI.Items.Add(LeggiStr(251, nometabpag))
            CmbCondizInvioETSI.Items.Add(LeggiStr(252, nometabpag))
            LblTipoInvio.Text = LeggiStr(273, nometabpag)

            Frame2.Text = LeggiStr(280, nometabpag)

            OptDEC.Enabled = False

            OptDEC.Text = LeggiStr(281, nometabpag)
            OptHEX.Text = LeggiStr(282, nometabpag)
            OptDEC.Enabled = True

            LblBaudWdata.Text = LeggiStr(270, nometabpag)

            CmbBaudWdata.Items.Clear()
            CmbBaudWdata.Items.Add(LeggiStr(100, nometabpag))
            CmbBaudWdata.Items.Add(LeggiStr(101, nometabpag))

            LblInPacWdata.Text = LeggiStr(310, nometabpag)

            CmbInPacWdata.Items.Clear()
            ' Entries reuse strings 140 and 141 from OptInvioReq and OptInvioSpont, so indices 0
            ' and 1 match invio_pacchetto_modem; the combo is disabled and only shows the value
            ' OptWdata_CheckedChanged gives it.
            CmbInPacWdata.Items.Add(LeggiStr(140, nometabpag))

            CmbInPacWdata.Items.Add(LeggiStr(141, nometabpag))
            CmbInPacWdata.Enabled = False
            LblBitFrameIn.Text = LeggiStr(311, nometabpag)
            CmbBitFrameIn.Items.Clear()
            ' Items are the numbers 0 to 255 in order, so the selected index equals the value,
            ' e.g. index 7 is "7".
            RiempiCombo(CmbBitFrameIn, 0, 255)

            LblBitFrameFin.Text = LeggiStr(312, nometabpag)
            CmbBitFrameFin.Items.Clear()
            RiempiCombo(CmbBitFrameFin, 0, 255)

            LblValBitFrame.Text = LeggiStr(313, nometabpag)
            CmbValBitFrame.Items.Clear()
            RiempiCombo(CmbValBitFrame, 0, 1)

            LblPreem.Text = LeggiStr(314, nometabpag)
            LblTMaxTx.Text = LeggiStr(315, nometabpag)

            CmbTMaxTx.Items.Clear()
            ' Index 0 is a text entry and indices 1 to 255 are the numbers 1 to 255, so
            ' tempo_max_tx_dati keeps the index as the value, with 0 meaning that first entry.
            CmbTMaxTx.Items.Add(LeggiStr(350, nometabpag))

            RiempiComboNoClear(CmbTMaxTx, 1, 255)

            LblTDatiOff.Text = LeggiStr(316, nometabpag)

            LblCondIn.Text = LeggiStr(273, nometabpag)

            CmbCondIn.Items.Clear()
            CmbCondIn.Items.Add(LeggiStr(250, nometabpag))
            CmbCondIn.Items.Add(LeggiStr(251, nometabpag))
            CmbCondIn.Items.Add(LeggiStr(252, nometabpag))

            AssegnaHelp(Me, HelpProvider1, "Modem.htm")



            ' Loads values only after every list is filled; setting SelectedIndex beyond a combo's
            ' items would throw.
            Aggiorna()
            inizializzato = True
        Catch
            ControllaErrori("Sub iniazializza of Form ModemSet")
        End Try
    End Sub



    ''' <summary>
    ''' When called after inizializza has finished, inizializzato is True, so a mode change applied
    ''' by AggironaPagina brings up the confirmation prompt of the OptEtsi or OptWdata handler.
    ''' </summary>
    Public Sub Aggiorna()
        AggironaPagina()
    End Sub


    ''' <summary>
    ''' Copies each parameter into its control, using the stored value directly as a list index. The
    ''' combo handlers don't check inizializzato, so each SelectedIndex set here also runs its
    ''' handler, which writes the same value back when the mode matches; in ETSI mode CmbTipoIndy's
    ''' handler also reruns Adatta5Cifre or Adatta6Cifre on every dec_etsi and enc_etsi item.
    ''' </summary>
    Public Sub AggironaPagina()

        If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
            OptEtsi.Checked = True

            FrameETSI.Visible = True
            FrameWDATA.Visible = False
        Else
            OptWdata.Checked = True
            FrameETSI.Visible = False
            FrameWDATA.Visible = True
        End If

        If localstrutt.parametri.etsi_dec_o_hex.Value = 0 Then
            OptDEC.Checked = True

        Else

            OptHEX.Checked = True

        End If
        TxtPreem.Text = localstrutt.parametri.tras_preemissione.value
        TxtTDatiOff.Text = localstrutt.parametri.tempo_max_dati_off.value

        CmbCondIn.SelectedIndex = localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value
        CmbBitFrameFin.SelectedIndex = localstrutt.parametri.bit_frame_end_trasp.Value

        ' Changing these checks can fire OptInvioReq_CheckedChanged, which in ETSI mode writes
        ' invio_pacchetto_modem and condizione_invio_modem_in_spontaneo, so the combos below read
        ' those parameters after that handler has run.
        If localstrutt.parametri.invio_pacchetto_modem.Value <> 0 Then
            OptInvioSpont.Checked = True

        Else
            OptInvioReq.Checked = True

        End If
        CmbCondIn.SelectedIndex = localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value
        CmbCondizInvioETSI.SelectedIndex = localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value
        CmbCountryCode.SelectedIndex = localstrutt.parametri.country_code.Value
        CmbFEC.SelectedIndex = localstrutt.parametri.hagelbarger.Value

        ' One baud_rate_modem value feeds the baud combos of both panels.
        CmbBaudWdata.SelectedIndex = localstrutt.parametri.baud_rate_modem.Value
        CmbBaudRateETSI.SelectedIndex = localstrutt.parametri.baud_rate_modem.Value

        CmbInPacWdata.SelectedIndex = localstrutt.parametri.invio_pacchetto_modem.Value


        CmbTipoIndy.SelectedIndex = localstrutt.parametri.etsi_tipo_indirizzamento.Value

        CmbBitFrameIn.SelectedIndex = localstrutt.parametri.bit_frame_start_trasp.Value
        CmbValBitFrame.SelectedIndex = localstrutt.parametri.bit_frame_trasp.Value
        CmbTMaxTx.SelectedIndex = localstrutt.parametri.tempo_max_tx_dati.Value
    End Sub

    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub


    ''' <summary>
    ''' Acts only when OptEtsi becomes checked while enabled, after initialization. On Yes, mode 0
    ''' is stored and the ETSI panel shown; on No, OptWdata is re-checked with its Enabled set False
    ''' around the change, so OptWdata_CheckedChanged skips its own prompt and the mode stays as it
    ''' was.
    ''' </summary>
    Private Sub OptEtsi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptEtsi.CheckedChanged
        If inizializzato Then
            Try
                If OptEtsi.Checked = True Then

                    If OptEtsi.Enabled = True Then

                        Dim resp As Integer


                        resp = MessageBox.Show(LeggiStr(401, nometabpag), LeggiStr(402, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If resp = vbYes Then
                            localstrutt.parametri.modem_etsi_o_trasp.Value = 0

                            If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
                                FrameETSI.Visible = True
                                FrameWDATA.Visible = False


                            End If


                        Else
                            OptWdata.Enabled = False
                            OptWdata.Checked = True
                            OptWdata.Enabled = True
                        End If
                    End If

                End If
            Catch
                ControllaErrori("Sub OptEtsi_CheckedChanged of Form ModemSet")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Counterpart of OptEtsi_CheckedChanged for WDATA mode, with extra parameter changes on Yes.
    ''' </summary>
    Private Sub OptWdata_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptWdata.CheckedChanged
        If inizializzato Then
            Try

                If OptWdata.Checked = True Then
                    If OptWdata.Enabled = True Then

                        Dim resp As Integer

                        resp = MessageBox.Show(LeggiStr(401, nometabpag), LeggiStr(402, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If resp = vbYes Then
                            ' Done while the mode is still 0, so if this clears OptInvioReq its
                            ' ETSI-only handler still runs, setting
                            ' condizione_invio_modem_in_spontaneo to 0 and re-enabling
                            ' CmbCondizInvioETSI.
                            OptInvioSpont.Checked = True
                            localstrutt.parametri.modem_etsi_o_trasp.Value = 1
                            ' Switching to WDATA sets spontaneous sending (1), shown in the
                            ' disabled CmbInPacWdata.
                            localstrutt.parametri.invio_pacchetto_modem.Value = 1
                            CmbInPacWdata.SelectedIndex = localstrutt.parametri.invio_pacchetto_modem.Value

                            If localstrutt.parametri.modem_etsi_o_trasp.Value = 1 Then
                                FrameETSI.Visible = False
                                FrameWDATA.Visible = True


                            End If

                            ' A packet closing type of 5 is reset to 0 on entering WDATA mode, and
                            ' the user is told with an information box.
                            If localstrutt.parametri.tipo_chiusura_pacchetto.Value = 5 Then
                                localstrutt.parametri.tipo_chiusura_pacchetto.Value = 0
                                MessageBox.Show(LeggiStr(400, nometabpag), LeggiStr(403, nometabpag), MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If
                        Else
                            ' Restores the ETSI check with Enabled False so OptEtsi_CheckedChanged
                            ' doesn't prompt again.
                            OptEtsi.Enabled = False
                            OptEtsi.Checked = True
                            OptEtsi.Enabled = True
                        End If

                    End If
                End If
            Catch
                ControllaErrori("Sub OptWdata_CheckedChanged of Form ModemSet")
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Appends the numbers ValMin to ValMax as strings after any existing items; for 1 to 255 that
    ''' adds 255 entries.
    ''' </summary>
    Private Sub RiempiComboNoClear(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        Dim conta_appoggio As Integer

        For conta_appoggio = ValMin To ValMax
            combo.Items.Add(CStr(conta_appoggio))
        Next

    End Sub
    ''' <summary>
    ''' Empties the list first, so index i holds ValMin + i.
    ''' </summary>
    Private Sub RiempiCombo(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        combo.Items.Clear()
        RiempiComboNoClear(combo, ValMin, ValMax)


    End Sub
    ''' <summary>
    ''' Keeps only the digits 0 to 9, drops leading zeros through Val and caps the result at num;
    ''' text with no digits gives "0". Example with num 60000: "a0123b" becomes "0123", then "123";
    ''' "70000" becomes "60000". On an exception it reports through ControllaErrori and returns
    ''' Nothing.
    ''' </summary>
    Private Function SoloNumeri(ByVal StringaConv As String, ByVal num As Long) As String

        'questa funzione lascia nella stringa restituita solo i numeri
        Dim Cifra As New Integer
        Dim conta_appoggio As New Integer
        Dim Stringa As String
        Try
            Stringa = ""

            For conta_appoggio = 1 To Len(StringaConv)
                Cifra = Asc(Mid(StringaConv, conta_appoggio, 1))
                ' 48 to 57 are the character codes of 0 to 9.
                If (Cifra >= 48) And (Cifra <= 57) Then
                    Stringa = Stringa & Mid(StringaConv, conta_appoggio, 1)
                End If
            Next
            StringaConv = Stringa

            If IsNumeric(StringaConv) Then
                'a causa del collage con la routine dell'ASC ci potrebbe essere un trucco, un po losco

                StringaConv = Val(StringaConv)
                If Val(StringaConv) > num Then
                    StringaConv = CStr(num)
                End If


            Else
                StringaConv = "0"
            End If
            Return StringaConv

        Catch
            ControllaErrori("Function SoloNumeri of Form ModemSet")
        End Try


    End Function

    ''' <summary>
    ''' ETSI-only: stores the index as baud_rate_modem and mirrors it to CmbBaudWdata, whose handler
    ''' is WDATA-only, so the mirror doesn't bounce back.
    ''' </summary>
    Private Sub CmbBaudRateETSI_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbBaudRateETSI.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
            localstrutt.parametri.baud_rate_modem.Value = CmbBaudRateETSI.SelectedIndex
            CmbBaudWdata.SelectedIndex = CmbBaudRateETSI.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Mirroring to CmbCondIn stops there, because its handler only writes in WDATA mode.
    ''' </summary>
    Private Sub CmbCondizInvioETSI_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCondizInvioETSI.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
            localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value = CmbCondizInvioETSI.SelectedIndex
            CmbCondIn.SelectedIndex = CmbCondizInvioETSI.SelectedIndex
        End If
    End Sub

    Private Sub CmbCountryCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCountryCode.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
            localstrutt.parametri.country_code.Value = CmbCountryCode.SelectedIndex
        End If
    End Sub

    Private Sub CmbFEC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbFEC.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
            localstrutt.parametri.hagelbarger.Value = CmbFEC.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' In ETSI mode, stores the addressing type. Index 2 shows the DEC/HEX choice in Frame2 and
    ''' calls Adatta6Cifre on each dec_etsi and enc_etsi item; any other index hides it, forces DEC
    ''' and calls Adatta5Cifre instead.
    ''' </summary>
    Private Sub CmbTipoIndy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTipoIndy.SelectedIndexChanged
        Try
            If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
                localstrutt.parametri.etsi_tipo_indirizzamento.Value = CmbTipoIndy.SelectedIndex
                Dim conta_app As Integer
                If CmbTipoIndy.SelectedIndex = 2 Then
                    Frame2.Visible = True
                    ' The collections are indexed from 1, hence Item(conta_app + 1) for conta_app
                    ' from 0 to Count - 1; with an empty collection the loop body never runs.
                    For conta_app = 0 To localstrutt.dec_etsi.Count - 1
                        localstrutt.dec_etsi.Item(conta_app + 1).Adatta6Cifre()
                    Next
                    For conta_app = 0 To localstrutt.enc_etsi.Count - 1
                        localstrutt.enc_etsi.Item(conta_app + 1).Adatta6Cifre()
                    Next


                Else
                    Frame2.Visible = False
                    localstrutt.parametri.etsi_dec_o_hex.Value = 0
                    ' With OptDEC disabled, OptDEC_CheckedChanged skips its message box but still
                    ' stores 0.
                    OptDEC.Enabled = False


                    If localstrutt.parametri.etsi_dec_o_hex.Value = 0 Then
                        OptDEC.Checked = True
                        OptHEX.Checked = False
                    Else
                        OptDEC.Checked = False

                        OptHEX.Checked = True
                    End If


                    OptDEC.Enabled = True
                    For conta_app = 0 To localstrutt.dec_etsi.Count - 1
                        localstrutt.dec_etsi.Item(conta_app + 1).Adatta5Cifre()
                    Next
                    For conta_app = 0 To localstrutt.enc_etsi.Count - 1
                        localstrutt.enc_etsi.Item(conta_app + 1).Adatta5Cifre()
                    Next

                End If

            End If
        Catch
            ControllaErrori("Sub CmbTipoIndy_SelectedIndexChanged of Form ModemSet")
        End Try
    End Sub

    ''' <summary>
    ''' After initialization and in ETSI mode, OptDEC becoming checked stores 0 (DEC) and becoming
    ''' unchecked stores 1 (HEX). The information box shows only while OptDEC is enabled, which lets
    ''' the code change the check silently.
    ''' </summary>
    Private Sub OptDEC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptDEC.CheckedChanged
        Try

            If inizializzato Then
                If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
                    If OptDEC.Checked = True Then
                        If OptDEC.Enabled Then
                            MessageBox.Show(LeggiStr(15, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        localstrutt.parametri.etsi_dec_o_hex.Value = 0
                    Else
                        If OptDEC.Enabled Then
                            MessageBox.Show(LeggiStr(16, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        localstrutt.parametri.etsi_dec_o_hex.Value = 1
                    End If
                End If
            End If
        Catch
            ControllaErrori("Sub OptDEC_CheckedChanged of Form ModemSet")
        End Try
    End Sub

    ''' <summary>
    ''' ETSI-only. Request mode stores invio_pacchetto_modem 0 and locks the condition combo at
    ''' index 0, whose handler then stores condition 0. Otherwise it stores 1, resets the condition
    ''' to 0 and unlocks the combo.
    ''' </summary>
    Private Sub OptInvioReq_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptInvioReq.CheckedChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value = 0 Then
            If OptInvioReq.Checked = True Then
                CmbCondizInvioETSI.SelectedIndex = 0
                CmbCondizInvioETSI.Enabled = False
                localstrutt.parametri.invio_pacchetto_modem.Value = 0
            Else
                localstrutt.parametri.invio_pacchetto_modem.Value = 1
                localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value = 0
                CmbCondizInvioETSI.Enabled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' WDATA-only counterpart of the ETSI baud handler; the mirrored CmbBaudRateETSI handler does
    ''' nothing in this mode.
    ''' </summary>
    Private Sub CmbBaudWdata_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbBaudWdata.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then
            localstrutt.parametri.baud_rate_modem.Value = CmbBaudWdata.SelectedIndex
            CmbBaudRateETSI.SelectedIndex = CmbBaudWdata.SelectedIndex
        End If
    End Sub


    ''' <summary>
    ''' Each WDATA combo handler below stores its selected index as the parameter, which for the
    ''' numeric lists equals the number shown.
    ''' </summary>
    Private Sub CmbValBitFrame_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbValBitFrame.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then
            localstrutt.parametri.bit_frame_trasp.Value = CmbValBitFrame.SelectedIndex
        End If
    End Sub

    Private Sub CmbTMaxTx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTMaxTx.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then
            localstrutt.parametri.tempo_max_tx_dati.Value = CmbTMaxTx.SelectedIndex
        End If
    End Sub

    Private Sub CmbBitFrameFin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbBitFrameFin.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then
            localstrutt.parametri.bit_frame_end_trasp.Value = CmbBitFrameFin.SelectedIndex
        End If

    End Sub

    Private Sub CmbBitFrameIn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbBitFrameIn.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then
            localstrutt.parametri.bit_frame_start_trasp.Value = CmbBitFrameIn.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Mirrors to CmbCondizInvioETSI, whose handler is ETSI-only, so the two don't loop.
    ''' </summary>
    Private Sub CmbCondIn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCondIn.SelectedIndexChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then
            localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value = CmbCondIn.SelectedIndex
            CmbCondizInvioETSI.SelectedIndex = localstrutt.parametri.condizione_invio_modem_in_spontaneo.Value
        End If
    End Sub

    ''' <summary>
    ''' Selecting all on focus lets typing replace the whole value.
    ''' </summary>
    Private Sub TxtPreem_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPreem.Enter
        TxtPreem.SelectAll()


    End Sub

    ''' <summary>
    ''' In WDATA mode, strips the text to digits capped at 60000 (&amp;HEA60) and stores it; the
    ''' caret goes to the end because replacing Text otherwise leaves it at the start. In ETSI mode
    ''' typing changes nothing in localstrutt.
    ''' </summary>
    Private Sub TxtPreem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPreem.TextChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then

            TxtPreem.Text = SoloNumeri(TxtPreem.Text, &HEA60)
            TxtPreem.SelectionStart = Len(TxtPreem.Text)
            localstrutt.parametri.tras_preemissione.value = Val(TxtPreem.Text)

        End If

    End Sub

    Private Sub TxtTDatiOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDatiOff.Enter
        TxtTDatiOff.SelectAll()


    End Sub

    ''' <summary>
    ''' Same filter and store as TxtPreem_TextChanged, for tempo_max_dati_off.
    ''' </summary>
    Private Sub TxtTDatiOff_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTDatiOff.TextChanged
        If localstrutt.parametri.modem_etsi_o_trasp.Value <> 0 Then

            TxtTDatiOff.Text = SoloNumeri(TxtTDatiOff.Text, &HEA60)
            TxtTDatiOff.SelectionStart = Len(TxtTDatiOff.Text)
            localstrutt.parametri.tempo_max_dati_off.value = Val(TxtTDatiOff.Text)

        End If

    End Sub

    Private Sub TxtTDatiOff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTDatiOff.KeyPress
        ' Enter (character 13) rounds the field down to a multiple of 10.
        If e.KeyChar = ChrW(13) Then

            ControllaValiditacampi()

        End If
    End Sub
    ''' <summary>
    ''' Truncates toward zero in tens, e.g. "1237" gives 123.7, Fix gives 123, then 1230. Assigning
    ''' Text fires TxtTDatiOff_TextChanged, which in WDATA mode stores the rounded value.
    ''' </summary>
    Private Sub ControllaValiditacampi()
        TxtTDatiOff.Text = Fix(CDbl(TxtTDatiOff.Text) / 10) * 10

    End Sub
#End Region   'routine varie


End Class
