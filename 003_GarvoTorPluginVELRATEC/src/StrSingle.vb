''' <summary>
''' Holds one radio's global parameters as byte-, short- and string-typed fields and moves them
''' between three places: defaults, a named-field DataSet table, and the LocalMapSrec memory image.
''' The constructor calls Clearall for defaults. SalvaLeggiDBSingle saves or loads the table, and
''' WriteReadSrecord writes or reads the image, converting some values on the way. Setting banda
''' rebuilds the power-table strings and scan wait times through CambioBanda, so loaders set banda
''' before those fields. ControllaValidita checks the start, dual-watch, volume and scan-group
''' settings against the channels in a Parametri_Radio_Cassetto. The amplitude helpers build the
''' tone and subtone level strings that only the write path sends.
''' </summary>
Public Class StrSingle
    Public ferma_retry_ser1 As New UnsignedChar
    Public tipo_frontale As New UnsignedChar
    Public hardware_altoparlante As New UnsignedChar

    ''' <summary>
    ''' UnsignedShort fields move through ScriviLeggiShort and UnsignedChar fields through
    ''' ScriviLeggiByte in WriteReadSrecord, so changing a field's wrapper type changes how many
    ''' bytes it occupies in the image.
    ''' </summary>
    Public timer_ack_retry As New UnsignedShort
    Public preset_timer_let_coda_etsi As New UnsignedShort
    Public PRESET_TIMER_AUDIO_NO_CODA As New UnsignedChar
    Public tetto_sub As New UnsignedChar
    Public soglia_aggancio As New UnsignedChar
    Public incr_aggancio As New UnsignedChar
    Public incr_doppio As New UnsignedChar
    Public incr_singolo As New UnsignedChar
    Public incr_media As New UnsignedChar
    Public decremento_sub As New UnsignedChar
    ''' <summary>
    ''' Both percentages default to 1013 and 1017, which do not fit in a byte; that is why these two
    ''' are shorts.
    ''' </summary>
    Public perc_stretta As New UnsignedShort
    Public perc_larga As New UnsignedShort
    Public t_sgancio_sub As New UnsignedChar
    Public timer_antistrappo As New UnsignedChar
    Public elementi_media As New UnsignedChar
    Public percentuale_err_lung_toni As New UnsignedChar
    Public divisore_tempo_decremento_note As New UnsignedChar
    Public decremento_nota As New UnsignedChar
    Public soglia_decodifica_nota As New UnsignedChar
    Public soglia_scarto_differenziale As New UnsignedShort
    Public filtro_anti_spike_toni As New UnsignedShort
    ''' <summary>
    ''' These three wait times are set to 230, 300 and 130 by CambioBanda for every band handled
    ''' there. WriteReadSrecord stores them divided by 10 and multiplies them back by 10 on read.
    ''' </summary>
    Public time_min_sc_port As New UnsignedShort
    Public time_min_sc_subt As New UnsignedShort
    Public time_min_sc_toni As New UnsignedShort
    ''' <summary>
    ''' Built by CambioBanda with one character per byte of the band's 25W table, giving 21
    ''' characters. WriteReadSrecord transfers exactly 21 bytes from it.
    ''' </summary>
    Public tab_imp_pot_25W As String
    ''' <summary>
    ''' Counterpart of tab_imp_pot_25W built from the band's 10W table: 8 characters, transferred as
    ''' 8 bytes.
    ''' </summary>
    Public tab_imp_pot_10W As String


    Public contrasto_lcd As New UnsignedChar

    ''' <summary>
    ''' These eight strings are each moved as an 8-byte block, in the order i, j, q, k, l, m, n, w,
    ''' at consecutive addresses after "identificazione_utente". Clearall fills each one with eight
    ''' Chr(0) characters.
    ''' </summary>
    Public i As String
    Public j As String
    Public q As String
    Public k As String
    Public l As String
    Public m As String
    Public n As String
    Public w As String
    Public modem_etsi_o_trasp As New UnsignedChar
    Public baud_rate_modem As New UnsignedChar
    Public etsi_tipo_indirizzamento As New UnsignedChar
    Public country_code As New UnsignedChar
    Public hagelbarger As New UnsignedChar
    Public condizione_invio_modem_in_spontaneo As New UnsignedChar
    Public invio_pacchetto_modem As New UnsignedChar
    Public etsi_dec_o_hex As New UnsignedChar


    Public bit_frame_start_trasp As New UnsignedChar
    Public bit_frame_end_trasp As New UnsignedChar
    Public bit_frame_trasp As New UnsignedChar
    ''' <summary>
    ''' Defaults to 1500 and is stored in the image under "time_let_pmdtf" as a short, with no
    ''' scaling.
    ''' </summary>
    Public tras_preemissione As New UnsignedShort
    Public tempo_max_tx_dati As New UnsignedChar
    ''' <summary>
    ''' Kept in memory at ten times the image value: WriteReadSrecord divides by 10 before writing
    ''' "preset_tempo_max_2_pack" and multiplies by 10 after reading it.
    ''' </summary>
    Public tempo_max_dati_off As New UnsignedShort

    Public deviazione_encoder As New UnsignedShort
    Public deviazione_subtono As New UnsignedShort
    ''' <summary>
    ''' In memory this is 0 or 1, but the image stores the opposite sense: 0 is written as 255 and
    ''' any other value as 0. On read, 0 becomes 1 and anything else becomes 0. tipo_mod_modem
    ''' follows the same rule.
    ''' </summary>
    Public tipo_mod_fonia As New UnsignedChar
    Public tipo_mod_modem As New UnsignedChar
    ''' <summary>
    ''' Used as an index into TabellaMicr, so valid values are 0 to 28. The image holds
    ''' TabellaMicr(sensibilita), not the index itself.
    ''' </summary>
    Public sensibilita As New UnsignedChar
    Public ser_bit_rate As New UnsignedShort
    ''' <summary>
    ''' Never transferred as itself. The write path folds it with parity and stop bits into
    ''' "n_bit_ser2", and the read path rebuilds it from that byte.
    ''' </summary>
    Public ser_bit_dati As New UnsignedChar
    Public ser_parita As New UnsignedChar
    Public ser_bit_stop As New UnsignedChar

    Public ser_controllo_di_flusso As New UnsignedChar
    Public tras_filtro_high As New UnsignedChar
    Public tras_filtro_low As New UnsignedChar
    Public tipo_chiusura_pacchetto As New UnsignedChar
    Public max_byte As New UnsignedChar
    Public carattere_ascii As New UnsignedChar
    ''' <summary>
    ''' Occupies exactly 5 bytes in the image. Shorter values are padded with spaces before
    ''' transfer, and the default "GPGGA" already fills all five.
    ''' </summary>
    Public stringa_gps As String
    Public link_sergps_serdati As New UnsignedChar
    Public bit_rate_ser_gps_interno As New UnsignedShort
    Public bit_dati_ser_gps_interno As New UnsignedChar
    Public parita_ser_gps_interno As New UnsignedChar
    Public bit_stop_ser_gps_interno As New UnsignedChar
    ''' <summary>
    ''' Same 5-byte padding and conversion as stringa_gps, under the image name "stringaGPSinterno".
    ''' </summary>
    Public stringaGPSinterno As String
    Public monitor_sel_etsi As New UnsignedChar
    Public monitor_totale As New UnsignedChar
    Public alarm_out As New UnsignedChar
    Public aux_out_a As New UnsignedChar
    Public aux_out_b As New UnsignedChar
    Public visualizzazione_rssi As New UnsignedChar
    Public scanner As New UnsignedChar
    Public vox As New UnsignedChar
    Public led_sel_segue_monitor As New UnsignedChar
    Public visu_sms_pag_princ As New UnsignedChar
    Public scanner_subtono As New UnsignedChar
    Public visu_sempre_ch As New UnsignedChar
    Public CanaliSeguonoGruppo As New UnsignedChar
    Public abilita_gestione_targa As New UnsignedChar

    Public newstop_audio_sync As New UnsignedChar

    Public volume_fonia As New UnsignedChar
    Public volume_fonia_default As New UnsignedChar
    Public volume_minimo_fonia As New UnsignedChar
    Public volume_avvisi_acustici As New UnsignedChar
    Public volume_avvisi_acustici_default As New UnsignedChar
    Public volume_toni_selettivi As New UnsignedChar
    Public volume_toni_selettivi_default As New UnsignedChar
    ''' <summary>
    ''' In ControllaValidita a nonzero start channel is treated as 1-based, and 0 means "use
    ''' canale_di_partenza_default". The default is 0-based, so channel item default+1 is checked.
    ''' </summary>
    Public canale_di_partenza As New UnsignedChar
    Public canale_di_partenza_default As New UnsignedChar
    Public stato_di_partenza As New UnsignedChar
    Public stato_di_partenza_default As New UnsignedChar

    'Si legge ma non si usa, si usa quella di squelch
    Public livello_squelch As New UnsignedChar
    Public livello_squelch_default As New UnsignedChar
    ''' <summary>
    ''' Same convention as the start channel: a nonzero start value is 1-based, and 0 falls back to
    ''' the 0-based default. Clearall sets the default to 9, which ControllaValidita accepts without
    ''' checking any channel.
    ''' </summary>
    Public gr_scan_start As New UnsignedChar
    Public gr_scan_default As New UnsignedChar
    ''' <summary>
    ''' Nonzero is a 1-based channel; 0 selects dual_watch_default, which is 0-based.
    ''' ControllaValidita checks whichever one applies.
    ''' </summary>
    Public dual_watch_start As New UnsignedChar
    Public dual_watch_default As New UnsignedChar

    Public spk_on_microt_off As New UnsignedChar
    Public alarm_in As New UnsignedChar
    ''' <summary>
    ''' Clearall defaults are 0, 2 and 7 for the 10W set and 0, 5 and 20 for the 25W set. These fall
    ''' within 0..7 and 0..20, the positions of the 8- and 21-byte power strings.
    ''' </summary>
    Public vett_pot_min_10 As New UnsignedChar
    Public vett_pot_med_10 As New UnsignedChar
    Public vett_pot_max_10 As New UnsignedChar
    Public vett_pot_min_25 As New UnsignedChar
    Public vett_pot_med_25 As New UnsignedChar
    Public vett_pot_max_25 As New UnsignedChar
    ''' <summary>
    ''' Transferred as 5 bytes. Short values are padded with spaces, and on the way back the padding
    ''' character is replaced with an empty string rather than a space.
    ''' </summary>
    Public Password As String
    ''' <summary>
    ''' Moved with ScriviLeggiStringaDaVisu over 23 characters at "VISU_PAG_IMPIANTO0".
    ''' </summary>
    Public cliente_s As String
    Public nome_cliente_int As String
    Public codice_adhoc As String
    Public passo As New UnsignedChar
    Public programmer As String
    Public led_tx As New UnsignedChar
    Public led_port As New UnsignedChar
    Public led_aux As New UnsignedChar
    Public led_sel As New UnsignedChar
    Public seriale1 As New UnsignedChar
    Public Tone_Set As New CollectionEMC
    Public beep As New UnsignedChar
    Public boop As New UnsignedChar
    Public stringhe_standard As New UnsignedChar
    Public abilitazione_decoder As New UnsignedChar
    Public versione_file_cfg As New UnsignedLong


    Public monitor_encoder As New CollectionEMC

    Public nome_firmware As String
    Public versione_firmware As New UnsignedChar
    ''' <summary>
    ''' Filled only on the write path of WriteReadSrecord, from the largest value found across the
    ''' analog and ETSI encoders, and then written to "cifre_var_encod". On read it takes the image
    ''' byte.
    ''' </summary>
    Public numero_cifre_var As New UnsignedChar
    Public revisione_file_conf As New UnsignedShort
    ''' <summary>
    ''' Public backing store for banda. Code that assigns local_banda.Value directly, as Clearall
    ''' and the read path of WriteReadSrecord do, does not trigger CambioBanda.
    ''' </summary>
    Public local_banda As New UnsignedChar
    ''' <summary>
    ''' Exposed as Object so it accepts whatever ScriviLeggiCampo returns when loading from the
    ''' DataSet table.
    ''' </summary>
    Public Property banda() As Object
        Get
            banda = local_banda.Value
        End Get
        Set(ByVal Value As Object)
            Try
                ' The comparison runs before any conversion. Setting the band it already has does
                ' nothing, so the power strings and wait times are not rebuilt. A different value
                ' is converted with CLng and triggers CambioBanda.
                If local_banda.Value <> Value Then
                    local_banda.Value = CLng(Value)
                    ' Overwrites tab_imp_pot_25W, tab_imp_pot_10W and the three time_min_sc
                    ' fields. Any caller that loads those fields must do so after setting banda.
                    CambioBanda()
                End If
            Catch
                ' A failed conversion or comparison is reported through ControllaErrori and
                ' swallowed, leaving the band unchanged.
                ControllaErrori("Property Set banda of Class StrSingle")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Ascending level thresholds. The amplitude functions use the index of the first entry larger
    ''' than a computed value as the level byte, scanning indices 0 to UBound-1, so the last entry
    ''' is never tested.
    ''' </summary>
    Public NewAmpiezzaToni() As Single = {0.0392, 0.0784, 0.1176, 0.1568, 0.196, 0.2352, 0.2745, 0.3137, 0.3529, 0.3921, _
                                          0.4313, 0.4705, 0.5098, 0.549, 0.5882, 0.6274, 0.6666, 0.7058, 0.745, 0.7843, _
                                          0.8235, 0.8627, 0.9019, 0.9411, 0.9803, 1.0196, 1.0588, 1.098, 1.1372, 1.1764, _
                                          1.2156, 1.2549, 1.2941, 1.3333, 1.3725, 1.4117, 1.4509, 1.4901, 1.5294, 1.5686, _
                                          1.6078, 1.647, 1.6866, 1.7254, 1.7647, 1.8039, 1.8431, 1.8823, 1.9215, 1.9607, _
                                          2, 2.0392, 2.0784, 2.1176, 2.1568, 2.196, 2.2352, 2.2745, 2.3137, 2.3529, _
                                          2.3921, 2.4313, 2.4705, 2.5098, 2.549, 2.5882, 2.6274, 2.6666, 2.7058, 2.745, _
                                          2.7843, 2.8235, 2.8627, 2.9019, 2.9411, 2.9803, 3.0196, 3.0588, 3.098, 3.1372, _
                                          3.1764, 3.2156, 3.2549, 3.2941, 3.3333, 3.3725, 3.4117, 3.4509, 3.4901, 3.5294}

    'Lo devi cambiare...... ad ogni cambio banda
    Private Tabella_Potenza_UHF_10W(7) As Byte
    ''' <summary>
    ''' Each 25W table has 21 entries and each 10W table has 8. CambioBanda reads exactly those
    ''' counts, so the sizes must not shrink.
    ''' </summary>
    Private Tabella_Potenza_UHF_25W() As Byte = {CByte(195), 183, 171, 159, 147, 135, 127, 119, 111, 103, 95, 87, 80, 73, 66, 60, 52, 48, 42, 36, 30}
    Private Tabella_Potenza_VHF_L_10W() As Byte = {CByte(80), 70, 60, 54, 48, 42, 36, 30}
    Private Tabella_Potenza_VHF_L_25W() As Byte = {CByte(222), 209, 196, 183, 170, 160, 150, 140, 130, 120, 110, 100, 92, 83, 75, 68, 59, 51, 43, 36, 30}
    Private Tabella_Potenza_VHF_H_10W() As Byte = {CByte(80), 70, 60, 54, 48, 42, 36, 30}
    Private Tabella_Potenza_VHF_H_25W() As Byte = {CByte(205), 197, 184, 171, 158, 145, 136, 128, 119, 110, 102, 94, 86, 78, 70, 62, 56, 50, 43, 36, 30}

    ''' <summary>
    ''' Maps sensibilita (0 to 28) to the byte stored at "pot_prova". The read path searches this
    ''' table for the stored byte to recover the index, so entries must stay unique.
    ''' </summary>
    Private TabellaMicr() As Byte = {CByte(0), 2, 4, 6, 8, 10, 12, 14, 16, 18, 20, 22, 24, 26, 28, 30, 32, 33, 34, 35, 36, 37, 38, 39, 40, 41, 42, 43, 44}

    ''' <summary>
    ''' Every new instance starts from the Clearall defaults, including the band-1 power strings and
    ''' wait times.
    ''' </summary>
    Public Sub New()
        Clearall()
    End Sub

#Region "Sub Clearall()"
    ''' <summary>
    ''' Inizializza tutti i parametri globali.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clearall()
        ' Resets each field it names. Fields it does not name, such as the firmware name and
        ' version fields, keep their values, and the three time_min_sc fields are set by the
        ' CambioBanda call at the end.
        Try
            Me.tipo_frontale.Value = 2
            ' Assigned through local_banda rather than banda so CambioBanda runs exactly once,
            ' after every other default is in place.
            Me.local_banda.Value = 1
            Me.cliente_s = ""
            ' Eight Chr(0) characters match the 8-byte block each identity string fills in the
            ' image.
            Me.i = Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0)
            Me.j = Me.i
            Me.q = Me.i

            Me.k = Me.i
            Me.l = Me.i
            Me.m = Me.i
            Me.n = Me.i
            Me.w = Me.i
            Me.baud_rate_modem.Value = 0
            Me.invio_pacchetto_modem.Value = 0
            Me.tras_filtro_low.Value = 0
            ' Low 0 and high 255 together span the whole byte range.
            Me.tras_filtro_high.Value = 255
            Me.tras_preemissione.value = 1500
            Me.ser_bit_rate.value = 9600
            Me.ser_bit_dati.Value = 8
            Me.ser_parita.Value = 0
            Me.ser_bit_stop.Value = 1
            Me.ser_controllo_di_flusso.Value = 0
            Me.hardware_altoparlante.Value = 0
            Me.deviazione_encoder.value = 3000
            Me.deviazione_subtono.value = 9
            Me.tipo_mod_fonia.Value = 0
            Me.tipo_mod_modem.Value = 1
            Me.sensibilita.Value = 16
            Me.monitor_sel_etsi.Value = 1
            Me.monitor_totale.Value = 1
            Me.alarm_out.Value = 0
            Me.aux_out_a.Value = 0
            Me.aux_out_b.Value = 0
            Me.visualizzazione_rssi.Value = 1
            Me.scanner.Value = 0
            Me.vox.Value = 0
            Me.spk_on_microt_off.Value = 0
            Me.volume_toni_selettivi.Value = 0
            Me.stato_di_partenza.Value = 0
            ' &HFF is 255, the all-ones byte.
            Me.newstop_audio_sync.Value = &HFF
            Me.volume_fonia.Value = 0
            Me.volume_avvisi_acustici.Value = 0
            Me.Password = ""
            Me.tetto_sub.Value = 80
            Me.soglia_aggancio.Value = 50
            Me.incr_aggancio.Value = 5
            Me.incr_doppio.Value = 20
            Me.incr_singolo.Value = 3
            Me.incr_media.Value = 3
            Me.decremento_sub.Value = 3
            Me.perc_stretta.value = 1013
            Me.perc_larga.value = 1017
            Me.t_sgancio_sub.Value = 3
            Me.timer_antistrappo.Value = 1
            Me.elementi_media.Value = 8
            Me.etsi_tipo_indirizzamento.Value = 1
            Me.country_code.Value = 10
            Me.max_byte.Value = 0
            Me.carattere_ascii.Value = 13
            Me.percentuale_err_lung_toni.Value = 25
            Me.divisore_tempo_decremento_note.Value = 5
            Me.decremento_nota.Value = 10
            Me.soglia_decodifica_nota.Value = 128
            Me.soglia_scarto_differenziale.value = 700
            Me.filtro_anti_spike_toni.value = 600
            Me.alarm_in.Value = 0
            Me.scanner_subtono.Value = 0
            Me.modem_etsi_o_trasp.Value = 0
            Me.bit_frame_start_trasp.Value = 1
            Me.bit_frame_trasp.Value = 1
            Me.bit_frame_end_trasp.Value = 2
            ' "GPGGA" has five characters, exactly the width WriteReadSrecord transfers, so no
            ' padding is added for the default.
            Me.stringa_gps = "GPGGA"
            Me.tipo_chiusura_pacchetto.Value = 0
            Me.timer_ack_retry.value = 20
            Me.preset_timer_let_coda_etsi.value = 50
            Me.PRESET_TIMER_AUDIO_NO_CODA.Value = 20
            Me.condizione_invio_modem_in_spontaneo.Value = 0
            Me.volume_toni_selettivi_default.Value = 3
            Me.stato_di_partenza_default.Value = 0
            Me.volume_fonia_default.Value = 24
            Me.volume_minimo_fonia.Value = 0
            Me.volume_avvisi_acustici_default.Value = 3
            Me.canale_di_partenza.Value = 0
            Me.canale_di_partenza_default.Value = 0
            Me.livello_squelch.Value = 0
            Me.livello_squelch_default.Value = 1  'Vecchio Default,Questo nella radio e' ignorato.
            Me.ferma_retry_ser1.Value = 0
            Me.tempo_max_tx_dati.Value = 0
            Me.tempo_max_dati_off.value = 0
            Me.led_sel_segue_monitor.Value = 1
            Me.gr_scan_start.Value = 0
            Me.gr_scan_default.Value = 9
            Me.dual_watch_start.Value = 0
            Me.dual_watch_default.Value = 0

            Me.vett_pot_min_10.Value = 0

            Me.vett_pot_med_10.Value = 2
            Me.vett_pot_max_10.Value = 7
            Me.vett_pot_min_25.Value = 0
            Me.vett_pot_med_25.Value = 5
            Me.vett_pot_max_25.Value = 20
            Me.abilita_gestione_targa.Value = 0
            Me.visu_sms_pag_princ.Value = 0
            Me.nome_cliente_int = ""
            Me.codice_adhoc = ""
            Me.etsi_dec_o_hex.Value = 0
            Me.visu_sempre_ch.Value = 0

            Me.link_sergps_serdati.Value = 0
            Me.bit_rate_ser_gps_interno.value = 4800
            Me.bit_dati_ser_gps_interno.Value = 8
            Me.parita_ser_gps_interno.Value = 0
            Me.bit_stop_ser_gps_interno.Value = 1
            Me.stringaGPSinterno = "GPGGA"
            Me.hagelbarger.Value = 0
            Me.CanaliSeguonoGruppo.Value = 0

            Me.contrasto_lcd.Value = 0
            ' Builds the 21- and 8-character power strings for band 1 and sets the wait times to
            ' 230, 300 and 130.
            Me.CambioBanda()
        Catch
            ' Any exception stops the remaining assignments. Fields after the failing line keep
            ' their old values, and the error goes only to ControllaErrori.
            ControllaErrori("Sub Clearall of Class StrSingle")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves or loads the fields of struttsingle, which need not be Me, as name/value rows in the
    ''' DataSet table nometabella. The direction is chosen by scrivi, and each ScriviLeggiCampo call
    ''' handles one key for that direction. It returns True when every line ran, and False after
    ''' reporting through ControllaErrori if any line threw; in that case the fields after the
    ''' failing line were not processed.
    ''' </summary>
    Public Function SalvaLeggiDBSingle(ByRef nometabella As String, ByRef ds As DataSet, ByRef struttsingle As StrSingle, ByVal scrivi As Boolean) As Boolean
        Dim tabella As DataTable
        Try
            If scrivi Then
                ' On save the table is recreated with two string columns, Nome and Val, so each
                ' field becomes one keyed row.
                tabella = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("Nome", GetType(String), tabella)
                ClsConf.AggiungiCampo("Val", GetType(String), tabella)
            Else
                tabella = ds.Tables(nometabella)
            End If
            If Not scrivi Then
                ' On load, every field is first reset to its default, so one not handled by a
                ' later line in this method ends with the Clearall value rather than whatever the
                ' object held before.
                struttsingle.Clearall()
            End If
            ' Every line passes the current value and assigns the result back. This works both
            ' ways: on save the value is stored under the key, and on load the key's value comes
            ' back into the field.
            struttsingle.tipo_frontale.Value = ClsConf.ScriviLeggiCampo("tipo_frontale", False, struttsingle.tipo_frontale.Value, tabella, scrivi)
            ' banda is loaded before tab_imp_pot_10W, tab_imp_pot_25W and the time_min_sc fields.
            ' Its setter may run CambioBanda and overwrite those fields, so the later lines must
            ' come after it for the saved values to survive.
            struttsingle.banda = ClsConf.ScriviLeggiCampo("banda", False, struttsingle.banda, tabella, scrivi)
            struttsingle.cliente_s = ClsConf.ScriviLeggiCampo("cliente_s", False, struttsingle.cliente_s, tabella, scrivi)
            struttsingle.i = ClsConf.ScriviLeggiCampo("i", False, struttsingle.i, tabella, scrivi)
            struttsingle.j = ClsConf.ScriviLeggiCampo("j", False, struttsingle.j, tabella, scrivi)
            struttsingle.q = ClsConf.ScriviLeggiCampo("q", False, struttsingle.q, tabella, scrivi)
            struttsingle.k = ClsConf.ScriviLeggiCampo("k", False, struttsingle.k, tabella, scrivi)
            struttsingle.l = ClsConf.ScriviLeggiCampo("l", False, struttsingle.l, tabella, scrivi)
            struttsingle.m = ClsConf.ScriviLeggiCampo("m", False, struttsingle.m, tabella, scrivi)
            struttsingle.n = ClsConf.ScriviLeggiCampo("n", False, struttsingle.n, tabella, scrivi)
            struttsingle.w = ClsConf.ScriviLeggiCampo("w", False, struttsingle.w, tabella, scrivi)
            ' Some keys differ from the field names, such as "etsi_baud_rate", "parita_ser2" and
            ' "handshake_ser2". The keys are what existing tables contain, so renaming a field
            ' must not change its key.
            struttsingle.baud_rate_modem.Value = ClsConf.ScriviLeggiCampo("etsi_baud_rate", False, struttsingle.baud_rate_modem.Value, tabella, scrivi)
            struttsingle.invio_pacchetto_modem.Value = ClsConf.ScriviLeggiCampo("etsi_invio_pacchetto", False, struttsingle.invio_pacchetto_modem.Value, tabella, scrivi)
            struttsingle.tras_filtro_low.Value = ClsConf.ScriviLeggiCampo("tras_filtro_low", False, struttsingle.tras_filtro_low.Value, tabella, scrivi)
            struttsingle.tras_filtro_high.Value = ClsConf.ScriviLeggiCampo("tras_filtro_high", False, struttsingle.tras_filtro_high.Value, tabella, scrivi)
            struttsingle.tras_preemissione.value = ClsConf.ScriviLeggiCampo("tras_preemissione", False, struttsingle.tras_preemissione.value, tabella, scrivi)
            struttsingle.ser_bit_rate.value = ClsConf.ScriviLeggiCampo("ser_bit_rate", False, struttsingle.ser_bit_rate.value, tabella, scrivi)
            struttsingle.ser_bit_dati.Value = ClsConf.ScriviLeggiCampo("ser_bit_dati", False, struttsingle.ser_bit_dati.Value, tabella, scrivi)
            struttsingle.ser_parita.Value = ClsConf.ScriviLeggiCampo("parita_ser2", False, struttsingle.ser_parita.Value, tabella, scrivi)
            struttsingle.ser_bit_stop.Value = ClsConf.ScriviLeggiCampo("bit_stop_ser2", False, struttsingle.ser_bit_stop.Value, tabella, scrivi)
            struttsingle.ser_controllo_di_flusso.Value = ClsConf.ScriviLeggiCampo("handshake_ser2", False, struttsingle.ser_controllo_di_flusso.Value, tabella, scrivi)
            struttsingle.hardware_altoparlante.Value = ClsConf.ScriviLeggiCampo("hardware_altoparlante", False, struttsingle.hardware_altoparlante.Value, tabella, scrivi)
            ' The table key is "deviazione" while the field is deviazione_encoder.
            struttsingle.deviazione_encoder.value = ClsConf.ScriviLeggiCampo("deviazione", False, struttsingle.deviazione_encoder.value, tabella, scrivi)
            struttsingle.deviazione_subtono.value = ClsConf.ScriviLeggiCampo("deviazione_subtono", False, struttsingle.deviazione_subtono.value, tabella, scrivi)
            struttsingle.tipo_mod_fonia.Value = ClsConf.ScriviLeggiCampo("tipo_mod_fonia", False, struttsingle.tipo_mod_fonia.Value, tabella, scrivi)
            struttsingle.tipo_mod_modem.Value = ClsConf.ScriviLeggiCampo("tipo_mod_modem", False, struttsingle.tipo_mod_modem.Value, tabella, scrivi)
            struttsingle.sensibilita.Value = ClsConf.ScriviLeggiCampo("sensibilita", False, struttsingle.sensibilita.Value, tabella, scrivi)
            struttsingle.monitor_sel_etsi.Value = ClsConf.ScriviLeggiCampo("monitor_sel_etsi", False, struttsingle.monitor_sel_etsi.Value, tabella, scrivi)
            struttsingle.monitor_totale.Value = ClsConf.ScriviLeggiCampo("monitor_totale", False, struttsingle.monitor_totale.Value, tabella, scrivi)
            struttsingle.alarm_out.Value = ClsConf.ScriviLeggiCampo("alarm_out", False, struttsingle.alarm_out.Value, tabella, scrivi)
            struttsingle.aux_out_a.Value = ClsConf.ScriviLeggiCampo("aux_out_a", False, struttsingle.aux_out_a.Value, tabella, scrivi)
            struttsingle.aux_out_b.Value = ClsConf.ScriviLeggiCampo("aux_out_b", False, struttsingle.aux_out_b.Value, tabella, scrivi)
            struttsingle.visualizzazione_rssi.Value = ClsConf.ScriviLeggiCampo("visualizzazione_rssi", False, struttsingle.visualizzazione_rssi.Value, tabella, scrivi)
            struttsingle.scanner.Value = ClsConf.ScriviLeggiCampo("scanner", False, struttsingle.scanner.Value, tabella, scrivi)
            struttsingle.vox.Value = ClsConf.ScriviLeggiCampo("vox", False, struttsingle.vox.Value, tabella, scrivi)
            struttsingle.spk_on_microt_off.Value = ClsConf.ScriviLeggiCampo("spk_on_microt_off", False, struttsingle.spk_on_microt_off.Value, tabella, scrivi)
            struttsingle.volume_toni_selettivi.Value = ClsConf.ScriviLeggiCampo("volume_toni_selettivi", False, struttsingle.volume_toni_selettivi.Value, tabella, scrivi)
            struttsingle.stato_di_partenza.Value = ClsConf.ScriviLeggiCampo("stato_di_partenza", False, struttsingle.stato_di_partenza.Value, tabella, scrivi)
            struttsingle.newstop_audio_sync.Value = ClsConf.ScriviLeggiCampo("newstop_audio_sync", False, struttsingle.newstop_audio_sync.Value, tabella, scrivi)
            struttsingle.volume_fonia.Value = ClsConf.ScriviLeggiCampo("volume_fonia", False, struttsingle.volume_fonia.Value, tabella, scrivi)
            struttsingle.volume_avvisi_acustici.Value = ClsConf.ScriviLeggiCampo("volume_avvisi_acustici", False, struttsingle.volume_avvisi_acustici.Value, tabella, scrivi)
            struttsingle.canale_di_partenza.Value = ClsConf.ScriviLeggiCampo("canale_di_partenza", False, struttsingle.canale_di_partenza.Value, tabella, scrivi)
            struttsingle.Password = ClsConf.ScriviLeggiCampo("Password", False, struttsingle.Password, tabella, scrivi)
            struttsingle.contrasto_lcd.Value = ClsConf.ScriviLeggiCampo("contrasto_lcd", False, struttsingle.contrasto_lcd.Value, tabella, scrivi)
            struttsingle.tetto_sub.Value = ClsConf.ScriviLeggiCampo("tetto_sub", False, struttsingle.tetto_sub.Value, tabella, scrivi)
            struttsingle.soglia_aggancio.Value = ClsConf.ScriviLeggiCampo("soglia_aggancio", False, struttsingle.soglia_aggancio.Value, tabella, scrivi)
            struttsingle.incr_aggancio.Value = ClsConf.ScriviLeggiCampo("incr_aggancio", False, struttsingle.incr_aggancio.Value, tabella, scrivi)
            struttsingle.incr_doppio.Value = ClsConf.ScriviLeggiCampo("incr_doppio", False, struttsingle.incr_doppio.Value, tabella, scrivi)
            struttsingle.incr_singolo.Value = ClsConf.ScriviLeggiCampo("incr_singolo", False, struttsingle.incr_singolo.Value, tabella, scrivi)
            struttsingle.incr_media.Value = ClsConf.ScriviLeggiCampo("incr_media", False, struttsingle.incr_media.Value, tabella, scrivi)
            struttsingle.decremento_sub.Value = ClsConf.ScriviLeggiCampo("decremento_sub", False, struttsingle.decremento_sub.Value, tabella, scrivi)
            struttsingle.perc_stretta.value = ClsConf.ScriviLeggiCampo("perc_stretta", False, struttsingle.perc_stretta.value, tabella, scrivi)
            struttsingle.perc_larga.value = ClsConf.ScriviLeggiCampo("perc_larga", False, struttsingle.perc_larga.value, tabella, scrivi)
            struttsingle.t_sgancio_sub.Value = ClsConf.ScriviLeggiCampo("t_sgancio_sub", False, struttsingle.t_sgancio_sub.Value, tabella, scrivi)
            struttsingle.timer_antistrappo.Value = ClsConf.ScriviLeggiCampo("timer_antistrappo", False, struttsingle.timer_antistrappo.Value, tabella, scrivi)
            struttsingle.elementi_media.Value = ClsConf.ScriviLeggiCampo("elementi_media", False, struttsingle.elementi_media.Value, tabella, scrivi)
            struttsingle.etsi_tipo_indirizzamento.Value = ClsConf.ScriviLeggiCampo("etsi_tipo_indirizzamento", False, struttsingle.etsi_tipo_indirizzamento.Value, tabella, scrivi)
            struttsingle.country_code.Value = ClsConf.ScriviLeggiCampo("country_code", False, struttsingle.country_code.Value, tabella, scrivi)
            struttsingle.max_byte.Value = ClsConf.ScriviLeggiCampo("max_byte", False, struttsingle.max_byte.Value, tabella, scrivi)
            struttsingle.carattere_ascii.Value = ClsConf.ScriviLeggiCampo("carattere_ascii", False, struttsingle.carattere_ascii.Value, tabella, scrivi)
            struttsingle.percentuale_err_lung_toni.Value = ClsConf.ScriviLeggiCampo("percentuale_err_lung_toni", False, struttsingle.percentuale_err_lung_toni.Value, tabella, scrivi)
            struttsingle.divisore_tempo_decremento_note.Value = ClsConf.ScriviLeggiCampo("divisore_tempo_decremento_note", False, struttsingle.divisore_tempo_decremento_note.Value, tabella, scrivi)
            struttsingle.decremento_nota.Value = ClsConf.ScriviLeggiCampo("decremento_nota", False, struttsingle.decremento_nota.Value, tabella, scrivi)
            struttsingle.soglia_decodifica_nota.Value = ClsConf.ScriviLeggiCampo("soglia_decodifica_nota", False, struttsingle.soglia_decodifica_nota.Value, tabella, scrivi)
            struttsingle.soglia_scarto_differenziale.value = ClsConf.ScriviLeggiCampo("soglia_scarto_differenziale", False, struttsingle.soglia_scarto_differenziale.value, tabella, scrivi)
            struttsingle.filtro_anti_spike_toni.value = ClsConf.ScriviLeggiCampo("filtro_anti_spike_toni", False, struttsingle.filtro_anti_spike_toni.value, tabella, scrivi)
            struttsingle.alarm_in.Value = ClsConf.ScriviLeggiCampo("alarm_in", False, struttsingle.alarm_in.Value, tabella, scrivi)
            struttsingle.scanner_subtono.Value = ClsConf.ScriviLeggiCampo("scanner_subtono", False, struttsingle.scanner_subtono.Value, tabella, scrivi)

            struttsingle.modem_etsi_o_trasp.Value = ClsConf.ScriviLeggiCampo("modem_etsi_o_trasp", False, struttsingle.modem_etsi_o_trasp.Value, tabella, scrivi)
            struttsingle.bit_frame_start_trasp.Value = ClsConf.ScriviLeggiCampo("bit_frame_start_trasp", False, struttsingle.bit_frame_start_trasp.Value, tabella, scrivi)
            struttsingle.bit_frame_trasp.Value = ClsConf.ScriviLeggiCampo("bit_frame_trasp", False, struttsingle.bit_frame_trasp.Value, tabella, scrivi)
            struttsingle.bit_frame_end_trasp.Value = ClsConf.ScriviLeggiCampo("bit_frame_end_trasp", False, struttsingle.bit_frame_end_trasp.Value, tabella, scrivi)
            struttsingle.stringa_gps = ClsConf.ScriviLeggiCampo("stringa_gps", False, struttsingle.stringa_gps, tabella, scrivi)
            struttsingle.tipo_chiusura_pacchetto.Value = ClsConf.ScriviLeggiCampo("tipo_chiusura_pacchetto", False, struttsingle.tipo_chiusura_pacchetto.Value, tabella, scrivi)
            struttsingle.timer_ack_retry.value = ClsConf.ScriviLeggiCampo("timer_ack_retry", False, struttsingle.timer_ack_retry.value, tabella, scrivi)
            struttsingle.preset_timer_let_coda_etsi.value = ClsConf.ScriviLeggiCampo("preset_timer_let_coda_etsi", False, struttsingle.preset_timer_let_coda_etsi.value, tabella, scrivi)
            struttsingle.PRESET_TIMER_AUDIO_NO_CODA.Value = ClsConf.ScriviLeggiCampo("PRESET_TIMER_AUDIO_NO_CODA", False, struttsingle.PRESET_TIMER_AUDIO_NO_CODA.Value, tabella, scrivi)
            struttsingle.condizione_invio_modem_in_spontaneo.Value = ClsConf.ScriviLeggiCampo("condizione_invio_modem_in_spontaneo", False, struttsingle.condizione_invio_modem_in_spontaneo.Value, tabella, scrivi)
            struttsingle.volume_toni_selettivi_default.Value = ClsConf.ScriviLeggiCampo("volume_toni_selettivi_default", False, struttsingle.volume_toni_selettivi_default.Value, tabella, scrivi)
            struttsingle.stato_di_partenza_default.Value = ClsConf.ScriviLeggiCampo("stato_di_partenza_default", False, struttsingle.stato_di_partenza_default.Value, tabella, scrivi)
            struttsingle.volume_fonia_default.Value = ClsConf.ScriviLeggiCampo("volume_fonia_default", False, struttsingle.volume_fonia_default.Value, tabella, scrivi)
            struttsingle.volume_minimo_fonia.Value = ClsConf.ScriviLeggiCampo("volume_minimo_fonia", False, struttsingle.volume_minimo_fonia.Value, tabella, scrivi)
            struttsingle.volume_avvisi_acustici_default.Value = ClsConf.ScriviLeggiCampo("volume_avvisi_acustici_default", False, struttsingle.volume_avvisi_acustici_default.Value, tabella, scrivi)
            struttsingle.canale_di_partenza_default.Value = ClsConf.ScriviLeggiCampo("canale_di_partenza_default", False, struttsingle.canale_di_partenza_default.Value, tabella, scrivi)

            ' The wait times are loaded after banda for the same reason as the power strings: a
            ' band change would otherwise reset them to 230, 300 and 130.
            struttsingle.time_min_sc_port.value = ClsConf.ScriviLeggiCampo("time_min_sc_port", False, struttsingle.time_min_sc_port.value, tabella, scrivi)

            struttsingle.time_min_sc_subt.value = ClsConf.ScriviLeggiCampo("time_min_sc_subt", False, struttsingle.time_min_sc_subt.value, tabella, scrivi)
            struttsingle.time_min_sc_toni.value = ClsConf.ScriviLeggiCampo("time_min_sc_toni", False, struttsingle.time_min_sc_toni.value, tabella, scrivi)

            struttsingle.livello_squelch.Value = ClsConf.ScriviLeggiCampo("livello_squelch", False, struttsingle.livello_squelch.Value, tabella, scrivi)
            struttsingle.livello_squelch_default.Value = ClsConf.ScriviLeggiCampo("livello_squelch_default", False, struttsingle.livello_squelch_default.Value, tabella, scrivi)

            struttsingle.ferma_retry_ser1.Value = ClsConf.ScriviLeggiCampo("ferma_retry_ser1", False, struttsingle.ferma_retry_ser1.Value, tabella, scrivi)
            struttsingle.tempo_max_tx_dati.Value = ClsConf.ScriviLeggiCampo("tempo_max_tx_dati", False, struttsingle.tempo_max_tx_dati.Value, tabella, scrivi)
            struttsingle.tempo_max_dati_off.value = ClsConf.ScriviLeggiCampo("tempo_max_dati_off", False, struttsingle.tempo_max_dati_off.value, tabella, scrivi)
            struttsingle.led_sel_segue_monitor.Value = ClsConf.ScriviLeggiCampo("led_sel_segue_monitor", False, struttsingle.led_sel_segue_monitor.Value, tabella, scrivi)

            struttsingle.gr_scan_start.Value = ClsConf.ScriviLeggiCampo("gr_scan_start", False, struttsingle.gr_scan_start.Value, tabella, scrivi)
            struttsingle.gr_scan_default.Value = ClsConf.ScriviLeggiCampo("gr_scan_default", False, struttsingle.gr_scan_default.Value, tabella, scrivi)
            struttsingle.dual_watch_start.Value = ClsConf.ScriviLeggiCampo("dual_watch_start", False, struttsingle.dual_watch_start.Value, tabella, scrivi)
            struttsingle.dual_watch_default.Value = ClsConf.ScriviLeggiCampo("dual_watch_default", False, struttsingle.dual_watch_default.Value, tabella, scrivi)
            struttsingle.vett_pot_min_10.Value = ClsConf.ScriviLeggiCampo("vett_pot_min_10", False, struttsingle.vett_pot_min_10.Value, tabella, scrivi)
            struttsingle.vett_pot_med_10.Value = ClsConf.ScriviLeggiCampo("vett_pot_med_10", False, struttsingle.vett_pot_med_10.Value, tabella, scrivi)
            struttsingle.vett_pot_max_10.Value = ClsConf.ScriviLeggiCampo("vett_pot_max_10", False, struttsingle.vett_pot_max_10.Value, tabella, scrivi)
            struttsingle.vett_pot_min_25.Value = ClsConf.ScriviLeggiCampo("vett_pot_min_25", False, struttsingle.vett_pot_min_25.Value, tabella, scrivi)
            struttsingle.vett_pot_med_25.Value = ClsConf.ScriviLeggiCampo("vett_pot_med_25", False, struttsingle.vett_pot_med_25.Value, tabella, scrivi)
            struttsingle.vett_pot_max_25.Value = ClsConf.ScriviLeggiCampo("vett_pot_max_25", False, struttsingle.vett_pot_max_25.Value, tabella, scrivi)
            struttsingle.abilita_gestione_targa.Value = ClsConf.ScriviLeggiCampo("abilita_gestione_targa", False, struttsingle.abilita_gestione_targa.Value, tabella, scrivi)

            struttsingle.visu_sms_pag_princ.Value = ClsConf.ScriviLeggiCampo("visu_sms_pag_princ", False, struttsingle.visu_sms_pag_princ.Value, tabella, scrivi)
            struttsingle.nome_cliente_int = ClsConf.ScriviLeggiCampo("nome_cliente_int", False, struttsingle.nome_cliente_int, tabella, scrivi)

            struttsingle.codice_adhoc = ClsConf.ScriviLeggiCampo("codice_adhoc", False, struttsingle.codice_adhoc, tabella, scrivi)

            struttsingle.etsi_dec_o_hex.Value = ClsConf.ScriviLeggiCampo("etsi_dec_o_hex", False, struttsingle.etsi_dec_o_hex.Value, tabella, scrivi)
            struttsingle.visu_sempre_ch.Value = ClsConf.ScriviLeggiCampo("visu_sempre_ch", False, struttsingle.visu_sempre_ch.Value, tabella, scrivi)
            ' The power strings loaded here replace the ones the banda setter may have just
            ' generated, so edited tables are kept.
            struttsingle.tab_imp_pot_10W = ClsConf.ScriviLeggiCampo("tab_imp_pot_10W", False, struttsingle.tab_imp_pot_10W, tabella, scrivi)
            struttsingle.tab_imp_pot_25W = ClsConf.ScriviLeggiCampo("tab_imp_pot_25W", False, struttsingle.tab_imp_pot_25W, tabella, scrivi)
            struttsingle.link_sergps_serdati.Value = ClsConf.ScriviLeggiCampo("link_sergps_serdati", False, struttsingle.link_sergps_serdati.Value, tabella, scrivi)
            struttsingle.bit_rate_ser_gps_interno.value = ClsConf.ScriviLeggiCampo("bit_rate_ser_gps_interno", False, struttsingle.bit_rate_ser_gps_interno.value, tabella, scrivi)
            struttsingle.bit_dati_ser_gps_interno.Value = ClsConf.ScriviLeggiCampo("bit_dati_ser_gps_interno", False, struttsingle.bit_dati_ser_gps_interno.Value, tabella, scrivi)
            struttsingle.parita_ser_gps_interno.Value = ClsConf.ScriviLeggiCampo("parita_ser_gps_interno", False, struttsingle.parita_ser_gps_interno.Value, tabella, scrivi)
            struttsingle.bit_stop_ser_gps_interno.Value = ClsConf.ScriviLeggiCampo("bit_stop_ser_gps_interno", False, struttsingle.bit_stop_ser_gps_interno.Value, tabella, scrivi)
            struttsingle.stringaGPSinterno = ClsConf.ScriviLeggiCampo("stringaGPSinterno", False, struttsingle.stringaGPSinterno, tabella, scrivi)
            struttsingle.hagelbarger.Value = ClsConf.ScriviLeggiCampo("hagelbarger", False, struttsingle.hagelbarger.Value, tabella, scrivi)
            struttsingle.CanaliSeguonoGruppo.Value = ClsConf.ScriviLeggiCampo("CanaliSeguonoGruppo", False, struttsingle.CanaliSeguonoGruppo.Value, tabella, scrivi)
            ' Reached only if every line above ran without an exception.
            Return True
        Catch
            ControllaErrori("Function SalvaLeggiDBSingle of Class StrSingle")
            Return False
        End Try
    End Function

#Region "Private Sub CambioBanda()"
    ''' <summary>
    ''' Aggiorna i valori delle due tabelle in base alla banda ed alla potenza.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CambioBanda()
        ' CambioBanda fills both power strings from the byte tables of the current band and sets
        ' the three scan wait times. It is called by Clearall and by the banda setter.
        Dim Conta As Long
        Try
            ' Both strings are emptied first. For a band value other than 0, 1 or 2 no case
            ' matches, so they stay empty and the wait times keep their previous values.
            Me.tab_imp_pot_25W = ""
            Me.tab_imp_pot_10W = ""
            Select Case local_banda.Value
                Case 0
                    Conta = 0
                    ' Do ... Loop Until always runs the body at least once. Counting from 0 until
                    ' Conta exceeds 20 appends 21 characters, one per byte of the 25W table.
                    Do
                        Me.tab_imp_pot_25W = Me.tab_imp_pot_25W & [Strings].Chr(Me.Tabella_Potenza_VHF_L_25W(Conta))
                        Conta = Conta + 1
                    Loop Until Conta > 20
                    Conta = 0
                    ' Stops after Conta 7, giving the 8 characters of the 10W string.
                    Do
                        Me.tab_imp_pot_10W = Me.tab_imp_pot_10W & [Strings].Chr(Me.Tabella_Potenza_VHF_L_10W(Conta))
                        Conta = Conta + 1
                    Loop Until Conta > 7
                    ' All three bands shown set the same 230, 300 and 130 values.
                    Me.time_min_sc_port.value = 230
                    Me.time_min_sc_subt.value = 300
                    Me.time_min_sc_toni.value = 130

                Case 1
                    Conta = 0
                    Do
                        Me.tab_imp_pot_25W = Me.tab_imp_pot_25W & [Strings].Chr(Me.Tabella_Potenza_VHF_H_25W(Conta))
                        Conta = Conta + 1
                    Loop Until Conta > 20
                    Conta = 0
                    Do
                        Me.tab_imp_pot_10W = Me.tab_imp_pot_10W & [Strings].Chr(Me.Tabella_Potenza_VHF_H_10W(Conta))
                        Conta = Conta + 1
                    Loop Until Conta > 7

                    Me.time_min_sc_port.value = 230
                    Me.time_min_sc_subt.value = 300
                    Me.time_min_sc_toni.value = 130
                Case 2
                    Conta = 0
                    Do
                        Me.tab_imp_pot_25W = Me.tab_imp_pot_25W & [Strings].Chr(Me.Tabella_Potenza_UHF_25W(Conta))
                        Conta = Conta + 1
                    Loop Until Conta > 20
                    Conta = 0
                    Do
                        Me.tab_imp_pot_10W = Me.tab_imp_pot_10W & [Strings].Chr(Me.Tabella_Potenza_UHF_10W(Conta))
                        Conta = Conta + 1
                    Loop Until Conta > 7
                    Me.time_min_sc_port.value = 230
                    Me.time_min_sc_subt.value = 300
                    Me.time_min_sc_toni.value = 130
            End Select
        Catch
            ControllaErrori("Sub CambioBanda of Class StrSingle")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' WriteReadSrecord moves every parameter to or from LocalMapSrec by name, writing when scrivi
    ''' is True and reading otherwise. Most fields move unchanged. sensibilita, the serial data
    ''' bits, the wait times, the modulation types and tempo_max_dati_off are converted. The squelch
    ''' table and the tone and subtone amplitude strings are only written, and they are computed
    ''' from this object and from strutt, which also supplies the encoder lists. Any exception stops
    ''' the remaining transfers and is reported through ControllaErrori.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)

        Dim Indirizzo As Long
        Dim Posizione As Long

        Dim Valore As UnsignedChar
        Dim ValoreMod As UnsignedChar
        Dim t As Long
        Dim t1 As Long
        Dim temp As String
        Dim Temp4Iv As UnsignedShort

        Temp4Iv = New UnsignedShort

        Valore = New UnsignedChar
        ValoreMod = New UnsignedChar
        Try
            ' Each ScriviLeggiByte or ScriviLeggiShort call takes an image name and the wrapper
            ' object itself. On read it fills that object, so no assignment back is needed.
            LocalMapSrec.ScriviLeggiByte("ferma_retry_ser1", ferma_retry_ser1, scrivi)
            LocalMapSrec.ScriviLeggiByte("tipo_frontale", tipo_frontale, scrivi)
            LocalMapSrec.ScriviLeggiByte("config_hw_altoparlante", hardware_altoparlante, scrivi)
            LocalMapSrec.ScriviLeggiByte("contrasto_lcd", contrasto_lcd, scrivi)

            LocalMapSrec.ScriviLeggiShort("PRESET_TIMER_ACK_RETRY", timer_ack_retry, scrivi)
            LocalMapSrec.ScriviLeggiShort("preset_timer_let_coda_etsi", preset_timer_let_coda_etsi, scrivi)
            LocalMapSrec.ScriviLeggiByte("PRESET_TIMER_AUDIO_NO_CODA", PRESET_TIMER_AUDIO_NO_CODA, scrivi)

            LocalMapSrec.ScriviLeggiByte("tetto_sub", tetto_sub, scrivi)
            LocalMapSrec.ScriviLeggiByte("soglia_aggancio", soglia_aggancio, scrivi)
            LocalMapSrec.ScriviLeggiByte("incr_aggancio", incr_aggancio, scrivi)
            LocalMapSrec.ScriviLeggiByte("incr_doppio", incr_doppio, scrivi)
            LocalMapSrec.ScriviLeggiByte("incr_singolo", incr_singolo, scrivi)
            LocalMapSrec.ScriviLeggiByte("incr_media", incr_media, scrivi)
            LocalMapSrec.ScriviLeggiByte("decremento_sub", decremento_sub, scrivi)
            LocalMapSrec.ScriviLeggiShort("perc_stretta", perc_stretta, scrivi)
            LocalMapSrec.ScriviLeggiShort("perc_larga", perc_larga, scrivi)
            LocalMapSrec.ScriviLeggiByte("t_sgancio_sub", t_sgancio_sub, scrivi)
            ' timer_antistrappo is stored under "preset_timer_random_sub"; image names and field
            ' names are not always the same.
            LocalMapSrec.ScriviLeggiByte("preset_timer_random_sub", timer_antistrappo, scrivi)
            LocalMapSrec.ScriviLeggiByte("elementi_media", elementi_media, scrivi)
            LocalMapSrec.ScriviLeggiByte("PERCENTUALE_ERRORE_LUNGHEZZA_TONI", percentuale_err_lung_toni, scrivi)
            LocalMapSrec.ScriviLeggiByte("DIVISORE_TEMPO_DECREMENTO_NOTA", divisore_tempo_decremento_note, scrivi)
            LocalMapSrec.ScriviLeggiByte("DECREMENTO_NOTA", decremento_nota, scrivi)
            LocalMapSrec.ScriviLeggiByte("SOGLIA_DECODIFICA_NOTA", soglia_decodifica_nota, scrivi)
            LocalMapSrec.ScriviLeggiShort("SOGLIA_SCARTO_DIFFERENZIALE", soglia_scarto_differenziale, scrivi)
            LocalMapSrec.ScriviLeggiShort("FILTRO_ANTI_SPIKE_TONI", filtro_anti_spike_toni, scrivi)


            ' The lengths 21 and 8 match the sizes CambioBanda produces.
            LocalMapSrec.ScriviLeggiStringa("fix_table_pot_25", Me.tab_imp_pot_25W, 21, scrivi)
            LocalMapSrec.ScriviLeggiStringa("fix_table_pot_10", Me.tab_imp_pot_10W, 8, scrivi)


            ' The eight identity strings are addressed by position from one named start. If the
            ' name is not found, cercaindy returns -1 and the whole 64-byte block is skipped in
            ' both directions.
            Indirizzo = LocalMapSrec.cercaindy("identificazione_utente")
            If Indirizzo <> -1 Then
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, i, 8, scrivi)
                ' Each block is 8 bytes, so the address advances by 8 after each transfer, keeping
                ' the i, j, q, k, l, m, n, w order.
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, j, 8, scrivi)
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, q, 8, scrivi)
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, k, 8, scrivi)
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, l, 8, scrivi)
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, m, 8, scrivi)
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, n, 8, scrivi)
                Indirizzo = Indirizzo + 8
                LocalMapSrec.ScriviLeggiStringaAddr(Indirizzo, w, 8, scrivi)
            End If


            ' Several image names differ from the fields, for example "const_PMDTF" for
            ' modem_etsi_o_trasp and "com_usato_come_xtx_xrx" for etsi_tipo_indirizzamento.
            LocalMapSrec.ScriviLeggiByte("const_PMDTF", modem_etsi_o_trasp, scrivi)
            LocalMapSrec.ScriviLeggiByte("vel_modem", baud_rate_modem, scrivi)
            LocalMapSrec.ScriviLeggiByte("com_usato_come_xtx_xrx", etsi_tipo_indirizzamento, scrivi)
            LocalMapSrec.ScriviLeggiByte("country_code", country_code, scrivi)
            LocalMapSrec.ScriviLeggiByte("hagelbarger", hagelbarger, scrivi)
            LocalMapSrec.ScriviLeggiByte("condiz_di_invio_modem", condizione_invio_modem_in_spontaneo, scrivi)
            LocalMapSrec.ScriviLeggiByte("invio_etsi_spont", invio_pacchetto_modem, scrivi)
            LocalMapSrec.ScriviLeggiByte("etsi_dec_o_hex", etsi_dec_o_hex, scrivi)
            LocalMapSrec.ScriviLeggiByte("n_bit_frame_start", bit_frame_start_trasp, scrivi)
            LocalMapSrec.ScriviLeggiByte("val_bit_frame", bit_frame_trasp, scrivi)
            LocalMapSrec.ScriviLeggiByte("n_bit_frame_end", bit_frame_end_trasp, scrivi)

            LocalMapSrec.ScriviLeggiShort("time_let_pmdtf", tras_preemissione, scrivi)

            LocalMapSrec.ScriviLeggiByte("preset_tempo_max_tx_dati", tempo_max_tx_dati, scrivi)

            LocalMapSrec.ScriviLeggiShort("deviazione", deviazione_encoder, scrivi)

            ' The subtone deviation has no name of its own. It sits in the short 2 bytes after
            ' "deviazione", the location of deviazione_encoder.
            LocalMapSrec.ScriviLeggiShortAddr(LocalMapSrec.cercaindy("deviazione") + 2, deviazione_subtono, scrivi)

            ' Worked example with the default sensibilita of 16: TabellaMicr(16) is 32, and 32 is
            ' written. An index above 28 throws here and aborts the rest of the transfer.
            If scrivi Then
                Valore.Value = Me.TabellaMicr(Me.sensibilita.Value)
                LocalMapSrec.ScriviLeggiByte("pot_prova", Valore, scrivi)
            Else
                LocalMapSrec.ScriviLeggiByte("pot_prova", Valore, scrivi)
                ' Reading reverses the write: a stored 32 is found at position 16, which becomes
                ' sensibilita.
                Posizione = Program.CercaCarattereInArray(Valore.Value, Me.TabellaMicr)
                sensibilita.Value = CByte(Posizione)
            End If

            ' ser_bit_dati is not transferred here; it is encoded into "n_bit_ser2" further down.
            ' Parity and stop bits are read before that decoding uses them.
            LocalMapSrec.ScriviLeggiShort("baud_rate_ser2", ser_bit_rate, scrivi)
            LocalMapSrec.ScriviLeggiByte("parita_ser2", ser_parita, scrivi)
            LocalMapSrec.ScriviLeggiByte("bit_stop_ser2", ser_bit_stop, scrivi)
            LocalMapSrec.ScriviLeggiByte("handshake_ser2", ser_controllo_di_flusso, scrivi)

            LocalMapSrec.ScriviLeggiByte("filtro_ascii_low", tras_filtro_low, scrivi)
            LocalMapSrec.ScriviLeggiByte("filtro_ascii_high", tras_filtro_high, scrivi)
            LocalMapSrec.ScriviLeggiByte("mode_ser2", tipo_chiusura_pacchetto, scrivi)
            LocalMapSrec.ScriviLeggiByte("n_caratteri_invio", max_byte, scrivi)
            LocalMapSrec.ScriviLeggiByte("car_invio_ser2", carattere_ascii, scrivi)
            'ini_gps
            If Len(Me.stringa_gps) < 5 Then
                Me.stringa_gps = Me.stringa_gps & [Strings].Space(5 - [Strings].Len(Me.stringa_gps))
            End If

            ' Before the 5-byte transfer, ReplaceLastCars is called to turn spaces into Chr(0).
            ' After it, the call at 656 turns Chr(0) back into spaces for the string kept in
            ' memory.
            Me.stringa_gps = Program.ReplaceLastCars(Me.stringa_gps, " ", [Strings].Chr(0))

            LocalMapSrec.ScriviLeggiStringa("ini_gps", stringa_gps, 5, scrivi)

            Me.stringa_gps = Program.ReplaceLastCars(Me.stringa_gps, [Strings].Chr(0), " ")

            LocalMapSrec.ScriviLeggiByte("link_sergps_serdati", link_sergps_serdati, scrivi)
            LocalMapSrec.ScriviLeggiShort("bit_rate_ser_gps_interno", bit_rate_ser_gps_interno, scrivi)
            LocalMapSrec.ScriviLeggiByte("bit_dati_ser_gps_interno", bit_dati_ser_gps_interno, scrivi)
            LocalMapSrec.ScriviLeggiByte("parita_ser_gps_interno", parita_ser_gps_interno, scrivi)
            LocalMapSrec.ScriviLeggiByte("bit_stop_ser_gps_interno", bit_stop_ser_gps_interno, scrivi)


            ' Same padding as stringa_gps, applied to the internal GPS string before its 5-byte
            ' transfer.
            If Len(Me.stringaGPSinterno) < 5 Then
                Me.stringaGPSinterno = Me.stringaGPSinterno & [Strings].Space(5 - [Strings].Len(Me.stringaGPSinterno))
            End If

            Me.stringaGPSinterno = Program.ReplaceLastCars(Me.stringaGPSinterno, " ", [Strings].Chr(0))

            LocalMapSrec.ScriviLeggiStringa("stringaGPSinterno", stringaGPSinterno, 5, scrivi)

            Me.stringaGPSinterno = Program.ReplaceLastCars(Me.stringaGPSinterno, [Strings].Chr(0), " ")

            LocalMapSrec.ScriviLeggiByte("monitor_seletsi_start", monitor_sel_etsi, scrivi)
            LocalMapSrec.ScriviLeggiByte("monitor_tot_start", monitor_totale, scrivi)
            LocalMapSrec.ScriviLeggiByte("alarm_out_start", alarm_out, scrivi)
            LocalMapSrec.ScriviLeggiByte("auxA_start", aux_out_a, scrivi)
            LocalMapSrec.ScriviLeggiByte("auxB_start", aux_out_b, scrivi)
            LocalMapSrec.ScriviLeggiByte("visu_RSSI_start", visualizzazione_rssi, scrivi)
            LocalMapSrec.ScriviLeggiByte("scanner_start", scanner, scrivi)
            LocalMapSrec.ScriviLeggiByte("vox_start", vox, scrivi)
            LocalMapSrec.ScriviLeggiByte("led_sel_legato_a_monitor", led_sel_segue_monitor, scrivi)
            LocalMapSrec.ScriviLeggiByte("visu_mess_pag_princ", visu_sms_pag_princ, scrivi)


            LocalMapSrec.ScriviLeggiByte("scanner_sub_on_off", scanner_subtono, scrivi)

            LocalMapSrec.ScriviLeggiByte("visu_sempre_ch", visu_sempre_ch, scrivi)
            LocalMapSrec.ScriviLeggiByte("CanaliSeguonoGruppo", CanaliSeguonoGruppo, scrivi)
            LocalMapSrec.ScriviLeggiByte("abilita_gestione_targa", abilita_gestione_targa, scrivi)
            LocalMapSrec.ScriviLeggiByte("newstop_audio_sync", newstop_audio_sync, scrivi)
            LocalMapSrec.ScriviLeggiByte("volume_start", volume_fonia, scrivi)
            LocalMapSrec.ScriviLeggiByte("volume_default", volume_fonia_default, scrivi)

            LocalMapSrec.ScriviLeggiByte("volume_minimo_fonia", volume_minimo_fonia, scrivi)

            LocalMapSrec.ScriviLeggiByte("volume_suoni_start", volume_avvisi_acustici, scrivi)
            LocalMapSrec.ScriviLeggiByte("suoni_default", volume_avvisi_acustici_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("volume_toni_start", volume_toni_selettivi, scrivi)
            LocalMapSrec.ScriviLeggiByte("toni_default", volume_toni_selettivi_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("canale_start", canale_di_partenza, scrivi)
            LocalMapSrec.ScriviLeggiByte("canale_default", canale_di_partenza_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("stato_start", stato_di_partenza, scrivi)
            LocalMapSrec.ScriviLeggiByte("stato_default", stato_di_partenza_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("livello_squelch_start", livello_squelch, scrivi)
            LocalMapSrec.ScriviLeggiByte("livello_squelch_default", livello_squelch_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("sc_gruppo_start", gr_scan_start, scrivi)
            LocalMapSrec.ScriviLeggiByte("sc_gruppo_default", gr_scan_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("dual_watch_start", dual_watch_start, scrivi)
            LocalMapSrec.ScriviLeggiByte("dual_watch_default", dual_watch_default, scrivi)
            LocalMapSrec.ScriviLeggiByte("spk_microt_start", spk_on_microt_off, scrivi)
            LocalMapSrec.ScriviLeggiByte("funz_alarm", alarm_in, scrivi)
            ' The password gets the same 5-character padding. The call at 719 maps Chr(0) to ""
            ' rather than to a space, so the padding is removed from the string kept in memory.
            If Len(Password) < 5 Then
                Password = Password & [Strings].Space(5 - [Strings].Len(Password))
            End If
            Password = Program.ReplaceLastCars(Password, " ", [Strings].Chr(0))
            LocalMapSrec.ScriviLeggiStringa("password", Password, 5, scrivi)
            Password = Program.ReplaceLastCars(Password, [Strings].Chr(0), "")
            LocalMapSrec.ScriviLeggiByte("vett_pot_min_10", vett_pot_min_10, scrivi)
            LocalMapSrec.ScriviLeggiByte("vett_pot_med_10", vett_pot_med_10, scrivi)
            LocalMapSrec.ScriviLeggiByte("vett_pot_max_10", vett_pot_max_10, scrivi)
            LocalMapSrec.ScriviLeggiByte("vett_pot_min_25", vett_pot_min_25, scrivi)
            LocalMapSrec.ScriviLeggiByte("vett_pot_med_25", vett_pot_med_25, scrivi)
            LocalMapSrec.ScriviLeggiByte("vett_pot_max_25", vett_pot_max_25, scrivi)
            ' cliente_s goes through the display-string variant over 23 characters.
            LocalMapSrec.ScriviLeggiStringaDaVisu("VISU_PAG_IMPIANTO0", cliente_s, 23, scrivi)
            ' On write this is the current band. On read the wrapper is filled from
            ' "banda_di_lavoro".
            Valore.Value = banda
            LocalMapSrec.ScriviLeggiByte("banda_di_lavoro", Valore, scrivi)
            ' The read stores the band in local_banda directly, bypassing the setter. CambioBanda
            ' does not run, and the power strings already read from the image are kept.
            If Not scrivi Then local_banda.Value = Valore.Value
            ' vartemp accumulates the largest value returned by ContaCaratterePassato over all
            ' analog and ETSI encoders. It starts at 0, so it stays 0 when both lists are empty.
            Dim vartemp As Long
            If scrivi Then
                vartemp = 0
                ' The encoder collections are indexed from 1, hence Item(t + 1) for t from 0 to
                ' Count - 1.
                For t = 0 To strutt.enc_analogici.Count - 1
                    t1 = CLng(strutt.enc_analogici.Item(t + 1).note.ContaCaratterePassato(strutt.enc_analogici.Item(t + 1).ReturnPositionCarVisu("V")))
                    If t1 > vartemp Then
                        vartemp = t1
                    End If
                Next
                For t = 0 To strutt.enc_etsi.Count - 1
                    t1 = CLng(strutt.enc_etsi.Item(t + 1).enc_etsi_chiamato.ContaCaratterePassato(strutt.enc_etsi.Item(t + 1).ReturnPositionCarVisuChiamato("V")))
                    If t1 > vartemp Then
                        vartemp = t1
                    Else
                        t1 = vartemp
                    End If
                Next
                ' The maximum is saved in numero_cifre_var so that the transfer below writes it.
                ' On read that same call loads the stored byte.
                numero_cifre_var.Value = vartemp
            End If


            LocalMapSrec.ScriviLeggiByte("cifre_var_encod", Me.numero_cifre_var, scrivi)


            ' The write path packs the serial frame into one byte. It counts 1 plus the data bits,
            ' plus 1 for any parity, plus 2 stop bits when ser_bit_stop is above 1, otherwise 1. A
            ' total of 10 is written as 8 and any other total as 7.
            If scrivi Then
                Valore.Value = 1
                Valore.Value = Valore.Value + ser_bit_dati.Value
                If ser_parita.Value > 0 Then
                    Valore.Value = Valore.Value + 1
                End If
                If ser_bit_stop.Value > 1 Then
                    Valore.Value = Valore.Value + 2
                Else
                    Valore.Value = Valore.Value + 1
                End If
                ' Worked example: 8 data bits, no parity and 1 stop bit give 1+8+0+1 = 10, so 8 is
                ' written. 8 data bits with parity give 11, so 7 is written. 7 data bits with
                ' parity and 1 stop bit also give 10, so 8.
                If Valore.Value = 10 Then
                    Valore.Value = 8
                Else
                    Valore.Value = 7
                End If
                LocalMapSrec.ScriviLeggiByte("n_bit_ser2", Valore, scrivi)

                temp = ""
                ' The same three byte values are written for bands 0, 1 and 2. For any other band,
                ' temp stays empty and a zero-length string is passed.
                Select Case Me.banda
                    Case 0
                        temp = temp & Chr(200) & Chr(231) & Chr(255)
                    Case 1
                        temp = temp & Chr(200) & Chr(231) & Chr(255)
                    Case 2
                        temp = temp & Chr(200) & Chr(231) & Chr(255)
                End Select
                LocalMapSrec.ScriviLeggiStringa("tabella_squelch", temp, Len(temp), scrivi)
                'Tempo in decimi di sec.
                Temp4Iv.value = time_min_sc_port.value / 10
                ' Worked example: the wait time 230 becomes 23 in the image, and reading
                ' multiplies it back to 230. A time that is not a multiple of 10 does not come
                ' back unchanged.
                LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_portante", Temp4Iv, scrivi)
                'Tempo in decimi di sec.
                Temp4Iv.value = time_min_sc_subt.value / 10
                LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_subtono", Temp4Iv, scrivi)
                'Tempo in decimi di sec.
                Temp4Iv.value = time_min_sc_toni.value / 10
                LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_tono", Temp4Iv, scrivi)
                ' Three tone sets, taken from strutt.ToneSet items 1 to 3, are each turned into 20
                ' level bytes, giving the 60 bytes written as "ampiezza_tone_set".
                temp = ""
                t = 0
                Do
                    temp = temp & Me.CalcolaAmpiezzaToni(strutt.ToneSet.Item(t + 1))
                    t = t + 1
                Loop Until t > 2
                LocalMapSrec.ScriviLeggiStringa("ampiezza_tone_set", temp, 60, scrivi)

                temp = ""
                ' One subtone level byte repeated, written into a 39-byte field.
                temp = CalcolaAmpiezzaSubtoni()
                LocalMapSrec.ScriviLeggiStringa("ampiezza_subtoni_set", temp, 39, scrivi)

                ' The image uses the opposite sense from the field. Field 0 is written as 255 and
                ' any other value as 0. The read branch maps 0 back to 1 and nonzero back to 0, so
                ' a field value of 2 or more returns as 1.
                ValoreMod.Value = Me.tipo_mod_fonia.Value

                If ValoreMod.Value = 0 Then
                    ValoreMod.Value = 255
                Else
                    ValoreMod.Value = 0
                End If
                LocalMapSrec.ScriviLeggiByte("tipo_modulazione_fonia", ValoreMod, scrivi)

                ValoreMod.Value = Me.tipo_mod_modem.Value

                If ValoreMod.Value = 0 Then
                    ValoreMod.Value = 255
                Else
                    ValoreMod.Value = 0
                End If
                LocalMapSrec.ScriviLeggiByte("tipo_modulazione_modem", ValoreMod, scrivi)
                'Tempo in decimi di sec.
                Temp4Iv.value = tempo_max_dati_off.value / 10
                'Devo convertire il valore da millisecondi in decimi di secondi
                LocalMapSrec.ScriviLeggiShort("preset_tempo_max_2_pack", Temp4Iv, scrivi)
            Else
                ' ser_parita and ser_bit_stop are read above, before this byte, and this decoding
                ' depends on their values. A byte of 7 means 8 data bits. Otherwise, the data bits
                ' become 7 with two stop bits or a parity, and keep the byte's value (8) with one
                ' stop bit and no parity.
                LocalMapSrec.ScriviLeggiByte("n_bit_ser2", ser_bit_dati, scrivi)
                If ser_bit_dati.Value = 7 Then
                    ser_bit_dati.Value = 8
                Else
                    If ser_bit_stop.Value > 1 Then
                        ser_bit_dati.Value = 7
                    Else
                        If ser_parita.Value <> 0 Then
                            ser_bit_dati.Value = 7
                        End If
                    End If
                End If

                'Tempo in decimi di sec.
                LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_portante", Temp4Iv, scrivi)
                ' The image short is multiplied by 10 to restore the value kept in memory, for
                ' example 23 becomes 230.
                time_min_sc_port.value = Temp4Iv.value * 10
                'Tempo in decimi di sec.
                LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_subtono", Temp4Iv, scrivi)
                time_min_sc_subt.value = Temp4Iv.value * 10

                'Tempo in decimi di sec.
                LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_tono", Temp4Iv, scrivi)
                time_min_sc_toni.value = Temp4Iv.value * 10

                ' The image byte is read straight into tipo_mod_fonia and then inverted in place,
                ' so the field holds the image value only between these two steps.
                LocalMapSrec.ScriviLeggiByte("tipo_modulazione_fonia", tipo_mod_fonia, scrivi)

                ' A stored 255, written for field value 0, fails this test and becomes 0 again; a
                ' stored 0 becomes 1.
                If tipo_mod_fonia.Value = 0 Then
                    Me.tipo_mod_fonia.Value = 1
                Else
                    Me.tipo_mod_fonia.Value = 0
                End If

                ' Same read-and-invert sequence as for tipo_mod_fonia.
                LocalMapSrec.ScriviLeggiByte("tipo_modulazione_modem", tipo_mod_modem, scrivi)

                If tipo_mod_modem.Value = 0 Then
                    Me.tipo_mod_modem.Value = 1
                Else
                    Me.tipo_mod_modem.Value = 0
                End If
                'Tempo in decimi di sec.
                LocalMapSrec.ScriviLeggiShort("preset_tempo_max_2_pack", Temp4Iv, scrivi)
                'Devo convertire il valore da decimi di secondi in millisecondi
                tempo_max_dati_off.value = Temp4Iv.value * 10

            End If
        Catch
            ControllaErrori("Sub WriteReadSrecord of Class StrSingle")
        End Try

    End Sub

#Region "Sub CompatibilitaClasse"

    ''' <summary>
    ''' Ripulisce i valori dei campi di dati che contengono presumibilmente errori all'apertura da versioni superiori del RSCTrasf.
    ''' Scrive una versione piu' recente della classe dati.
    ''' </summary>
    ''' <remarks>Da chiamare prima di fare qualunque operazione che abbia a che fare con l'evento.</remarks>
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        ' etsi_dec_o_hex is limited to 0 or 1, and invio_pacchetto_modem is forced to 1 whenever
        ' modem_etsi_o_trasp is nonzero. CompatibilitaLettura performs the same two adjustments.
        ' The ListaTMP argument is not read.
        Try
            If etsi_dec_o_hex.Value <> 0 Then
                etsi_dec_o_hex.Value = 1
            End If
            If modem_etsi_o_trasp.Value <> 0 Then
                invio_pacchetto_modem.Value = 1
            End If
        Catch
            ControllaErrori("Sub CompatibilitaClasse of Class StrSingle")
        End Try

    End Sub


#End Region

#Region "Function ControllaValidita"

    ''' <summary>
    ''' Verifica la validita' dei dati della classe
    ''' </summary>
    ''' <param name="Lista">Oggetto collettore degli errori</param>
    ''' <returns>Se Falso esistono errori</returns>
    ''' <remarks></remarks>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        ' ConfiguLocal starts True and is set False by each failed check. Every failure is added
        ' to Lista, so one call reports all problems found rather than stopping at the first. Any
        ' exception also yields False.
        Dim ConfiguLocal As Boolean = True
        Try
            Dim C As Integer
            Dim D As Integer
            Dim var As Integer
            ' Only PoiStr(0) is ever assigned. Elements 1 to 4 stay Nothing, so joining all five
            ' gives just the first message.
            Dim PoiStr(4) As String
            Dim Temp As StrCh
            Dim Config1a As Boolean
            ' A nonzero start channel is 1-based, which is why Item receives the value itself
            ' (written -1+1). A start channel of 3 checks Canali item 3.
            If canale_di_partenza.Value <> 0 Then
                If strutt.Canali.Item(canale_di_partenza.Value - 1 + 1).canale_abilitato.Value = 0 Then
                    ConfiguLocal = False
                    PoiStr(0) = LeggiStr(39, "PagErrori") & " : " & CStr(canale_di_partenza.Value) & " " & LeggiStr(38, "PagErrori")
                    Lista.AddError(PoiStr(0) & PoiStr(1) & PoiStr(2) & PoiStr(3) & PoiStr(4), 20, 1, 1, "CmbCanPartS", 0)
                End If
            Else
                ' With no start channel the 0-based default is checked. A default of 0 checks
                ' Canali item 1, and the message shows it as channel 1.
                If strutt.Canali.Item(canale_di_partenza_default.Value + 1).canale_abilitato.Value = 0 Then
                    ConfiguLocal = False
                    PoiStr(0) = LeggiStr(37, "PagErrori") & " : " & CStr(canale_di_partenza_default.Value + 1) & " " & LeggiStr(38, "PagErrori")
                    Lista.AddError(PoiStr(0) & PoiStr(1) & PoiStr(2) & PoiStr(3) & PoiStr(4), 20, 1, 1, "CmbCanPartP", 1)
                End If
            End If

            ' Same 1-based-start and 0-based-default rule as the start channel, applied to the
            ' dual-watch channel.
            If dual_watch_start.Value <> 0 Then
                If strutt.Canali.Item(dual_watch_start.Value - 1 + 1).canale_abilitato.value = 0 Then
                    ConfiguLocal = False
                    PoiStr(0) = LeggiStr(53, "PagErrori") & " : " & CStr(dual_watch_start.Value) & " " & LeggiStr(38, "PagErrori")
                    Lista.AddError(PoiStr(0) & PoiStr(1) & PoiStr(2) & PoiStr(3) & PoiStr(4), 20, 1, 1, "CmbDualWatchS", 0)
                End If
            Else
                If strutt.Canali.Item(dual_watch_default.Value + 1).canale_abilitato.value = 0 Then
                    ConfiguLocal = False
                    PoiStr(0) = LeggiStr(52, "PagErrori") & " : " & CStr(dual_watch_default.Value + 1) & " " & LeggiStr(38, "PagErrori")
                    Lista.AddError(PoiStr(0) & PoiStr(1) & PoiStr(2) & PoiStr(3) & PoiStr(4), 20, 1, 1, "CmbDualWatchP", 0)
                End If
            End If

            ' The start volume is stored one above the level it selects, with 0 meaning "use the
            ' default". For example, volume_fonia 5 is level 4: it passes with volume_minimo_fonia
            ' 4 and fails with 5.
            If volume_fonia.Value <> 0 Then
                If volume_fonia.Value - 1 < Me.volume_minimo_fonia.Value Then
                    ConfiguLocal = False
                    PoiStr(0) = LeggiStr(210, "PagErrori")
                    Lista.AddError(PoiStr(0), 20, 1, 1, "CmbVolFoniaS", 0)
                End If

            End If
            ' The default volume is compared directly, without the offset.
            If Me.volume_fonia_default.Value < Me.volume_minimo_fonia.Value Then
                ConfiguLocal = False
                PoiStr(0) = LeggiStr(210, "PagErrori")
                Lista.AddError(PoiStr(0), 20, 1, 1, "CmbVolFoniaP", 0)
            End If

            Config1a = False

            ' The group is taken from strutt.parametri, not from this object. A nonzero start is
            ' 1-based and turned into a 0-based bit position; otherwise the default is used as it
            ' is.
            If strutt.parametri.gr_scan_start.Value <> 0 Then
                C = strutt.parametri.gr_scan_start.Value - 1
            Else
                C = strutt.parametri.gr_scan_default.Value
            End If

            ' The check passes as soon as any enabled channel has bit C set in ScannerGruppi. The
            ' GoTo leaves both loops at that point, and ScannerPriorita does not change the
            ' result. If no enabled channel has the bit, Config1a ends False.
            For D = 0 To strutt.Canali.Count - 1
                Temp = strutt.Canali.Item(D + 1)
                If Temp.canale_abilitato.Value <> 0 Then
                    var = 0
                    Do
                        If LeggiBitStringa(Temp.ScannerGruppi, C, 1) = 1 Then
                            If LeggiBitStringa(Temp.ScannerPriorita, C, 1) = 1 Then
                                Config1a = True
                                GoTo lab1
                            Else
                                Config1a = True
                                GoTo lab1
                            End If
                        Else
                            Config1a = False
                        End If
                        var += 1
                    Loop Until var > 9
                End If
            Next
lab1:
            ' Group position 9, the Clearall default, is accepted whether or not any channel has
            ' the bit set.
            If C = 9 Then
                Config1a = True
            End If


            ' The error names the scan group in the user's 1-based form: the start value as
            ' stored, or the default plus 1.
            If Config1a = False Then
                ConfiguLocal = False
                If strutt.parametri.gr_scan_start.Value <> 0 Then
                    PoiStr(0) = LeggiStr(55, "PagErrori") & " : " & CStr(strutt.parametri.gr_scan_start.Value) & " " & LeggiStr(57, "PagErrori")
                    Lista.AddError(PoiStr(0) & PoiStr(1) & PoiStr(2) & PoiStr(3) & PoiStr(4), 20, 1, 1, "CmbGrScanS", 0)
                Else
                    PoiStr(0) = LeggiStr(56, "PagErrori") & " : " & CStr(gr_scan_default.Value + 1) & " " & LeggiStr(57, "PagErrori")
                    Lista.AddError(PoiStr(0) & PoiStr(1) & PoiStr(2) & PoiStr(3) & PoiStr(4), 20, 1, 1, "CmbGrScanP", 0)
                End If
            End If

            ' Only when ModPlugFirmVeicolare.Superutente is set are nome_cliente_int and
            ' codice_adhoc required, and an empty value in either one fails validation.
            If ModPlugFirmVeicolare.Superutente Then
                If (nome_cliente_int = "") Or (codice_adhoc = "") Then
                    ConfiguLocal = False
                    PoiStr(0) = LeggiStr(65, "PagErrori")
                    Lista.AddError(PoiStr(0), 14, 1, 0, 0, 0)
                End If
            End If


        Catch
            ConfiguLocal = False
            ControllaErrori("Function ControllaValidita of Class StrSingle")
        End Try
        ' False whenever at least one check failed or an exception occurred.
        Return ConfiguLocal
    End Function

#End Region

    ''' <summary>
    ''' Applies the same two adjustments as CompatibilitaClasse, without taking a list argument.
    ''' </summary>
    Public Sub CompatibilitaLettura()
        Try
            If etsi_dec_o_hex.Value <> 0 Then
                etsi_dec_o_hex.Value = 1
            End If
            If modem_etsi_o_trasp.Value <> 0 Then
                invio_pacchetto_modem.Value = 1
            End If
        Catch
            ControllaErrori("Sub CompatibilitaLettura of Class StrSingle")
        End Try
    End Sub

#Region "Function CalcolaAmpiezzaToni(ByVal strutt As StrToneSet) As String"

    ''' <summary>
    ''' Calcola la string che definisce l'ampiezza dei toni del toneset.
    ''' </summary>
    ''' <param name="strutt">Oggetto strtoneset</param>
    ''' <returns>Riporta la stringa che definisce l'ampiezza del toneset</returns>
    ''' <remarks></remarks>
    Private Function CalcolaAmpiezzaToni(ByVal strutt As StrToneSet) As String
        ' CalcolaAmpiezzaToni returns one level character per tone of the given tone set, 20 in
        ' all when every value finds a threshold. When no threshold in NewAmpiezzaToni is larger,
        ' that tone adds no character, and the string comes out shorter than 20.
        Dim TempString As String
        Dim ContaTono As Long
        Dim Livello As Long
        Dim TabellaEquiv(37) As Single
        Dim val1 As Double
        Dim val2 As String

        ' TabellaEquiv is indexed by the tone codes stored in the tone set, 0 to 37. The
        ' modulation-0 branch scales its entries by the deviation to get each tone's value.
        TabellaEquiv(0) = 0
        TabellaEquiv(1) = 114.00001
        TabellaEquiv(2) = 258.4
        TabellaEquiv(3) = 281.2
        TabellaEquiv(4) = 307.8
        TabellaEquiv(5) = 313.5
        TabellaEquiv(6) = 331.74002
        TabellaEquiv(7) = 336.3
        TabellaEquiv(8) = 353.4
        TabellaEquiv(9) = 368.6
        TabellaEquiv(10) = 376.58
        TabellaEquiv(11) = 380
        TabellaEquiv(12) = 400.9
        TabellaEquiv(13) = 402.8
        TabellaEquiv(14) = 427.12
        TabellaEquiv(15) = 440.8
        TabellaEquiv(16) = 454.86002
        TabellaEquiv(17) = 482.6
        TabellaEquiv(18) = 484.5
        TabellaEquiv(19) = 516.04004
        TabellaEquiv(20) = 532
        TabellaEquiv(21) = 549.48
        TabellaEquiv(22) = 581.39996
        TabellaEquiv(23) = 585.2
        TabellaEquiv(24) = 623.2
        TabellaEquiv(25) = 634.6
        TabellaEquiv(26) = 663.86
        TabellaEquiv(27) = 695.4
        TabellaEquiv(28) = 706.8
        TabellaEquiv(29) = 752.77997
        TabellaEquiv(30) = 760
        TabellaEquiv(31) = 801.8
        TabellaEquiv(32) = 836
        TabellaEquiv(33) = 853.86
        TabellaEquiv(34) = 912.00006
        TabellaEquiv(35) = 987.99994
        TabellaEquiv(36) = 1064
        TabellaEquiv(37) = 1140
        Try
            val1 = CDbl(0)
            val2 = ""
            ' With tipo_mod_fonia 0, each tone gets its own level. Otherwise one level computed
            ' from the fixed factor 456 is repeated for all 20 tones.
            If tipo_mod_fonia.Value = 0 Then
                For ContaTono = 0 To 19
                    val1 = CDbl(Me.deviazione_encoder.value)
                    val1 = val1 / 2500
                    ' Worked example: deviazione_encoder 3000 and tone code 11 give 3000/2500 =
                    ' 1.2, times 380 = 456, times 2.828 = 1289.568, divided by 1000 = 1.2896.
                    val1 = val1 * TabellaEquiv(CInt(strutt.tone.item(ContaTono)))
                    val1 = val1 * 2.828
                    val1 = val1 / 1000
                    ' Continuing the example: 1.2896 is not below 1.2549 at index 31 but is below
                    ' 1.2941 at index 32, so Chr(32) is appended.
                    For Livello = 0 To UBound(NewAmpiezzaToni) - 1
                        If val1 < NewAmpiezzaToni(Livello) Then
                            val2 = val2 & Chr(Livello)
                            Exit For
                        End If
                    Next
                Next
            Else
                ' The same arithmetic with 3000 as divisor and 456 as factor. With deviation 3000
                ' it also gives 1.2896, and so level 32 for every tone.
                val1 = CDbl(Me.deviazione_encoder.value)
                val1 = val1 / 3000
                val1 = val1 * 456
                val1 = val1 * 2.828
                val1 = val1 / 1000
                For Livello = 0 To UBound(NewAmpiezzaToni) - 1
                    If val1 < NewAmpiezzaToni(Livello) Then
                        ' The single level found is repeated 20 times, so the string has the same
                        ' length as in the per-tone branch.
                        For ContaTono = 0 To 19
                            val2 = val2 & Chr(Livello)
                        Next
                        Exit For
                    End If
                Next
            End If
            ' If an exception occurs, ControllaErrori reports it and no string is assigned to
            ' return.
            TempString = val2
            Return TempString
        Catch
            ControllaErrori("Function CalcolaAmpiezzaToni of Class StrSingle")
        End Try
    End Function

#End Region

    Private Function CalcolaAmpiezzaSubtoni() As String
        ' deviazione_subtono indexes this 20-entry table, so valid values are 0 to 19. Index 0
        ' selects amplitude 0, and every other entry lies between 100 and 1000 in steps of 50.
        Dim TabellaSubtonoMhz As Integer() = {0, 100, 150, 200, 250, 300, 350, 400, 450, 500, _
                                              550, 600, 650, 700, 750, 800, 850, 900, 950, 1000}
        Dim TabellaSubtonoHz(19) As Single
        Dim Livello As Long
        Dim Conta As Long
        Dim ampiezza As Double
        Dim tempfunz1 As String
        TabellaSubtonoHz(0) = 0
        TabellaSubtonoHz(1) = 115
        TabellaSubtonoHz(2) = 175.5
        TabellaSubtonoHz(3) = 230
        TabellaSubtonoHz(4) = 287.5
        TabellaSubtonoHz(5) = 345
        TabellaSubtonoHz(6) = 402.5
        TabellaSubtonoHz(7) = 460
        TabellaSubtonoHz(8) = 517.5
        TabellaSubtonoHz(9) = 575
        TabellaSubtonoHz(10) = 632.5
        TabellaSubtonoHz(11) = 690
        TabellaSubtonoHz(12) = 747.5
        TabellaSubtonoHz(13) = 805
        TabellaSubtonoHz(14) = 862.5
        TabellaSubtonoHz(15) = 920
        TabellaSubtonoHz(16) = 977.5
        TabellaSubtonoHz(17) = 1035
        TabellaSubtonoHz(18) = 1092.5
        TabellaSubtonoHz(19) = 1150

        ampiezza = 0
        tempfunz1 = ""
        Try
            ' An index of 20 or more throws on this first lookup. The error goes to
            ' ControllaErrori, and no string is assigned to return.
            If TabellaSubtonoMhz(Me.deviazione_subtono.value) = 0 Then
                ampiezza = TabellaSubtonoHz(0)

            Else
                If (TabellaSubtonoMhz(Me.deviazione_subtono.value) >= 100) And (TabellaSubtonoMhz(Me.deviazione_subtono.value) <= 1000) Then
                    ' Worked example with the default index 9: the table gives 500, and 500/50 - 1
                    ' = 9 selects TabellaSubtonoHz(9), which is 575. In general, 100 maps to entry
                    ' 1 and 1000 to entry 19.
                    ampiezza = TabellaSubtonoHz(CInt(TabellaSubtonoMhz(Me.deviazione_subtono.value) / 50 - 1))
                Else
                    ampiezza = TabellaSubtonoHz(0)
                End If
            End If
            ' Continuing the example: 575 times 2.828 divided by 1000 is 1.6261.
            ampiezza = ampiezza * 2.828
            ampiezza = ampiezza / 1000
            ' 1.6261 is not below 1.6078 at index 40 but is below 1.647 at index 41, so the level
            ' is 41. Amplitude 0 gives level 0, because 0 is below the first threshold.
            For Livello = 0 To UBound(NewAmpiezzaToni) - 1
                If ampiezza < NewAmpiezzaToni(Livello) Then
                    ' The level character is repeated 40 times, from 0 to 39 inclusive.
                    ' WriteReadSrecord then passes the result to a 39-byte field.
                    For Conta = 0 To 39
                        tempfunz1 &= [Strings].Chr(Livello)
                    Next
                    Exit For
                End If
            Next
            Return tempfunz1
        Catch
            ControllaErrori("Function CalcolaAmpiezzaSubtoni of Class StrSingle")
        End Try
    End Function

End Class
