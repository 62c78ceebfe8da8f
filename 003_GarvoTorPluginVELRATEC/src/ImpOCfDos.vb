' Converts a binary configuration produced by an older DOS-era programming tool into the in-memory
' Parametri_Radio_Cassetto model used by the rest of the program. The old file holds four kinds of
' fixed-size records: channel, event and multiple records, addressed by record number, plus one
' single block at a fixed byte position. Each Read_* routine seeks to one record, pulls it into a
' byte buffer and decodes it field by field into a module-level structure. The matching Converti*
' routine then copies or reshapes those fields into the new configuration. ConversionOldCfgDos
' sets the order of calls: allocate the record arrays, open and validate the file, collect the
' tone sets in use, then convert channels, single, events and multiples. Every record read
' overwrites the same shared structures, so each value must be used before the next read.
Imports System.IO

Module ImpOCfDos
    ''' <summary>
    ''' Layout of one 639-byte channel record. Fields are decoded in declaration order, and the byte
    ''' counts passed in Read_Canali add up to exactly 639. The arrays have no size here;
    ''' RedimOldstrutt allocates them before any read.
    ''' </summary>
    Private Structure old_strutt_canali_dos
        Dim freq_tx As Integer
        Dim freq_rx As Integer
        Dim Potenza As Byte
        Dim display_1() As Byte
        ''' <summary>
        ''' Four bytes are read, but ConvertiCanali keeps only the first two characters of the
        ''' decoded text.
        ''' </summary>
        Dim display_2() As Byte
        Dim tx_sub As Integer
        Dim rx_sub As Integer
        ''' <summary>
        ''' 256 bytes, one per index. ConvertiCanali treats any nonzero byte as "set" and passes its
        ''' index to ScriviBitStringa.
        ''' </summary>
        Dim Associazione() As Byte
        Dim scanner As Byte
        Dim Priorita As Byte
        Dim canalizzazione As Byte
        ''' <summary>
        ''' Old tone-set number. It is remapped to a slot 0–2 through UsedToneSet, so the value
        ''' itself is never copied across.
        ''' </summary>
        Dim Tone_Set As Byte
        Dim canale_abilitato As Byte
        Dim freq_particolare As Byte
        Dim vhf_low As Integer
        Dim vhf_high As Integer
        Dim uhf As Integer
        Dim dir_rip As Byte
        Dim pll1_vhf_low As Integer
        Dim pll1_vhf_high As Integer
        Dim pll1_uhf As Integer
        Dim tipo_aggancio_scanner As Byte
        Dim canale_tx_scanner As Byte
        ''' <summary>
        ''' 289 trailing bytes that pad the channel record to 639. They are read but not converted.
        ''' </summary>
        Dim resto_canali() As Byte

    End Structure
    ''' <summary>
    ''' Layout of one 639-byte event record. The counts in Read_eventi add up to 639, and the Short
    ''' fields take two little-endian bytes each. Depending on the record number, the same record
    ''' feeds events, analogue and ETSI encoders and decoders, display strings or sounds.
    ''' </summary>
    Private Structure old_strutt_eventi_dos
        ''' <summary>
        ''' Copied to the new event only when one of the first six actions is nonzero.
        ''' </summary>
        Dim eventi As Short
        Dim azione() As Short
        Dim Timer() As Short
        Dim n_volte() As Byte
        Dim Descrizione() As Byte
        Dim enc_sel_altoparlante As Byte
        Dim enc_sel_condiz_di_invio As Byte
        Dim enc_sel_note() As Byte
        Dim enc_sel_durata_note() As Byte
        ''' <summary>
        ''' 30 entries are read, but only positions 1 to 22 go to the new decoder notes; position 0
        ''' is not copied.
        ''' </summary>
        Dim dec_sel_note() As Byte
        Dim dec_sel_durata_note() As Byte
        Dim dec_sel_str() As Byte
        Dim visualizzazione_S() As Byte
        Dim visualizzazione_I() As Byte
        Dim enc_etsi_chiamato() As Byte
        Dim enc_etsi_chiamante() As Byte
        Dim enc_etsi_condiz_di_invio As Byte
        Dim enc_etsi_let As Short
        Dim enc_etsi_attributo As Byte
        Dim dec_etsi_chiamato() As Byte
        Dim dec_etsi_chiamante() As Byte
        Dim dec_etsi_str() As Byte
        Dim dec_etsi_attributo As Byte
        ''' <summary>
        ''' 30 little-endian Shorts. Only the first nine positions are converted, and values of 255
        ''' or more become 0.
        ''' </summary>
        Dim suono() As Short
        Dim durata_suono() As Short
        Dim Gruppo As Byte
        Dim d_a As Byte
        Dim dec_etsi_modificabile As Byte
        Dim dec_etsi_stato_visu As Byte
        ''' <summary>
        ''' Used only for the sounds built from event records 1 to 8, where it is reduced to 0 or 1.
        ''' </summary>
        Dim accoda_al_suono_succ As Byte
        Dim ferma_cicli_enc_n As Byte
        Dim lung_prima_nota_dec_sel As Byte
        Dim enc_etsi_seleziona_se_ShortData As Byte
        Dim enc_etsi_stampa As Byte
        ''' <summary>
        ''' 91 trailing bytes that complete the 639-byte event record.
        ''' </summary>
        Dim resto_evpc() As Byte
    End Structure
    ''' <summary>
    ''' Layout of one 640-byte "multiple" record. It is one byte longer than the channel and event
    ''' records, and Read_multiple multiplies by 640 to match. Different groups of record numbers
    ''' supply tone sets, subtones, message strings, association tables, power tables, scanner
    ''' groups and menu entries.
    ''' </summary>
    Private Structure old_strutt_multiple_dos
        Dim name_toneset() As Byte
        Dim tone() As Byte
        Dim durata_tone As Short
        ''' <summary>
        ''' 30 flag bytes. Bit 1 marks the repetition note and bit 0 marks the group note;
        ''' ConvertiMultiple keeps the last flagged position of each.
        ''' </summary>
        Dim nota_gr_rip() As Byte
        Dim file() As Byte
        Dim agenda() As Byte
        Dim stringhe() As Byte
        Dim priorita_azioni As Byte
        Dim evento_abil_disabil As Byte
        Dim abilitaz_associaz_da_evento() As Byte
        Dim disabilitaz_associaz_da_evento() As Byte
        Dim descrizione_abilit_disabil_assoc() As Byte
        ''' <summary>
        ''' 20 bytes turned into a raw string and tested per channel index 0–127 with
        ''' LeggiBitStringa.
        ''' </summary>
        Dim Gruppi_Scanner() As Byte
        ''' <summary>
        ''' Only element 0 is consulted, as the zero-based number of the priority channel; 255 means
        ''' none.
        ''' </summary>
        Dim CH_Scanner_Priorit() As Byte
        Dim Sub_Encoder_Prog As Byte
        Dim Sub_Decoder_Prog As Byte
        Dim Abilitaz_Menu_Impostaz As Byte
        Dim Stringhe_Menu_Impostaz As Byte
        Dim tab_imp_pot_25W As Byte
        Dim tab_imp_pot_10W As Byte
        ''' <summary>
        ''' 449 trailing bytes that pad the multiple record to 640.
        ''' </summary>
        Dim resto_ult_1() As Byte
    End Structure
    ''' <summary>
    ''' Layout of the single 1920-byte block of global settings. The counts decoded in Read_Single
    ''' add up to exactly 1920. Several fields are shifted or remapped at read time, not at
    ''' conversion time.
    ''' </summary>
    Private Structure old_strutt_single_dos
        Dim tipo_frontale As Byte
        Dim passo As Byte
        ''' <summary>
        ''' Stored one lower in the new model unless it is zero.
        ''' </summary>
        Dim banda As Byte
        Dim pot_min As Short
        Dim pot_med As Short
        Dim pot_max As Short
        Dim pot_dac_min As Byte
        Dim pot_dac_med As Byte
        Dim pot_dac_max As Byte
        Dim tipo_trasmissione As Byte
        Dim ch_abilitati As Short
        Dim cliente_s() As Byte
        Dim cliente_i() As Byte
        Dim programmer() As Byte
        Dim i() As Byte
        Dim j() As Byte
        Dim q() As Byte
        Dim k() As Byte
        Dim l() As Byte
        Dim m() As Byte
        Dim n() As Byte
        Dim w() As Byte
        Dim dec_sub_a As Byte
        Dim dec_sub_b As Byte
        Dim enc_sub_a As Byte
        Dim enc_sub_b As Byte
        Dim etsi_mode As Byte
        Dim etsi_correzione As Byte
        Dim etsi_baud_rate As Byte
        Dim etsi_invio_pacchetto As Byte
        Dim etsi_formato_dati As Byte
        Dim etsi_filtro_low As Byte
        Dim etsi_filtro_high As Byte
        Dim etsi_priorita As Byte
        Dim tras_correzione As Byte
        Dim tras_baud_rate As Byte
        Dim tras_invio_pacchetto As Byte
        Dim tras_formato_dati As Byte
        Dim tras_filtro_low As Byte
        Dim tras_filtro_high As Byte
        Dim tras_preemissione As Short
        Dim tras_priorita As Byte
        Dim ser_bit_rate As Byte
        Dim ser_bit_dati As Byte
        Dim ser_parita As Byte
        Dim ser_bit_stop As Byte
        Dim ser_controllo_di_flusso As Byte
        ''' <summary>
        ''' 100 Integers, 400 bytes. ConvertiSingle copies only entries 1 to 25.
        ''' </summary>
        Dim Timer() As Integer
        Dim parametri() As Integer
        Dim hardware_altoparlante As Byte
        Dim deviazione_encoder As Short
        Dim deviazione_subtono As Short
        Dim tipo_mod_fonia As Byte
        Dim tipo_mod_modem As Byte
        Dim sensibilita As Byte
        Dim monitor_sel_etsi As Byte
        Dim monitor_totale As Byte
        Dim alarm_out As Byte
        Dim aux_out_a As Byte
        Dim aux_out_b As Byte
        Dim visualizzazione_rssi As Byte
        Dim scanner As Byte
        Dim vox As Byte
        Dim spk_on_microt_off As Byte
        Dim volume_toni_selettivi As Byte
        Dim stato_di_partenza As Byte
        Dim volume_fonia As Byte
        Dim volume_avvisi_acustici As Byte
        Dim canale_di_partenza As Byte
        Dim Password() As Short
        Dim enc_sel_altoparlante As Byte
        Dim enc_sel_condiz_di_invio As Byte
        Dim enc_sel_note() As Byte
        Dim enc_sel_durata_note() As Byte
        Dim enc_etsi_chiamato() As Byte
        Dim enc_etsi_chiamante() As Byte
        Dim enc_etsi_let As Short
        Dim enc_etsi_attributo As Byte
        Dim enc_etsi_condiz_di_invio As Byte
        Dim tetto_sub As Byte
        Dim soglia_aggancio As Byte
        Dim incr_aggancio As Byte
        Dim incr_doppio As Byte
        Dim incr_singolo As Byte
        Dim incr_media As Byte
        Dim decremento_sub As Byte
        Dim perc_stretta As Short
        Dim perc_larga As Short
        Dim t_sgancio_sub As Byte
        Dim enc_sel_staz_altoparlante As Byte
        Dim enc_sel_staz_condiz_di_invio As Byte
        Dim enc_sel_staz_note() As Byte
        Dim enc_sel_staz_durata_note() As Byte
        Dim enc_etsi_staz_chiamato() As Byte
        Dim enc_etsi_staz_chiamante() As Byte
        Dim enc_etsi_staz_let As Short
        Dim enc_etsi_staz_attributo As Byte
        Dim enc_etsi_staz_condiz_di_invio As Byte
        Dim timer_antistrappo As Byte
        Dim elementi_media As Byte
        Dim led_tx As Byte
        Dim led_port As Byte
        Dim led_aux As Byte
        Dim led_sel As Byte
        Dim ok_prog As Byte
        Dim Configurazione() As Byte
        Dim seriale1 As Byte
        Dim Tone_Set() As Byte
        Dim buff0() As Byte
        Dim buff1() As Byte
        Dim buff2() As Byte
        Dim buff3() As Byte
        Dim beep As Byte
        Dim boop As Byte
        Dim etsi_tipo_indirizzamento As Byte
        Dim country_code As Byte
        Dim max_byte As Byte
        Dim carattere_ascii As Byte
        Dim stringhe_standard As Byte
        Dim abilitazione_decoder As Byte
        Dim percentuale_err_lung_toni As Byte
        Dim divisore_tempo_decremento_note As Byte
        Dim decremento_nota As Byte
        Dim soglia_decodifica_nota As Byte
        Dim soglia_scarto_differenziale As Short
        Dim filtro_anti_spike_toni As Short
        Dim versione_file_cfg As Integer
        Dim monitor_encoder() As Byte
        Dim alarm_in As Byte
        Dim scanner_subtono As Byte
        Dim modem_etsi_o_trasp As Byte
        Dim bit_frame_start_trasp As Byte
        Dim bit_frame_trasp As Byte
        Dim bit_frame_end_trasp As Byte
        Dim audio_modem_trasp As Byte
        Dim ptt_in_modem_trasp As Byte
        Dim audio_modem_etsi As Byte
        Dim ptt_in_modem_etsi As Byte
        Dim carattere_ascii_trasp As Byte
        Dim max_byte_trasp As Byte
        Dim stringa_gps() As Byte
        Dim tipo_chiusura_pacchetto As Byte
        ''' <summary>
        ''' Also read by Open_File_Cfg to validate the file before any conversion. It sits at byte
        ''' 1749 of the single block.
        ''' </summary>
        Dim nome_firmware() As Byte
        Dim versione_firmware As Byte
        Dim timer_ack_retry As Short
        Dim tipo_invio_modem_spontaneo As Byte
        Dim volume_toni_selettivi_default As Byte
        Dim stato_di_partenza_default As Byte
        Dim volume_fonia_default As Byte
        Dim volume_avvisi_acustici_default As Byte
        Dim canale_di_partenza_default As Byte
        Dim numero_cifre_var As Byte
        Dim time_min_sc_port As Short
        Dim time_min_sc_subt As Short
        Dim time_min_sc_toni As Short
        Dim livello_squelch As Byte
        Dim livello_squelch_default As Byte
        Dim ferma_retry_ser1 As Byte
        Dim tempo_max_tx_dati As Byte
        Dim tempo_max_dati_off As Short
        Dim led_sel_segue_monitor As Byte
        Dim revisione_file_conf As Short
        Dim gr_scan_start As Byte
        Dim gr_scan_default As Byte
        Dim dual_watch_start As Byte
        Dim dual_watch_default As Byte
        Dim vett_pot_min_10 As Byte
        Dim vett_pot_med_10 As Byte
        Dim vett_pot_max_10 As Byte
        Dim vett_pot_min_25 As Byte
        Dim vett_pot_med_25 As Byte
        Dim vett_pot_max_25 As Byte
        Dim visu_sms_pag_princ As Byte
        Dim nome_cliente_int() As Byte
        Dim codice_adhoc() As Byte
        Dim etsi_dec_o_hex As Byte
        Dim visu_sempre_ch As Byte
        Dim CodiceConvoluzionale As Byte
        Dim ser_3_bit_rate As Short
        Dim ser_3_bit_dati As Byte
        Dim ser_3_parita As Byte
        Dim ser_3_bit_stop As Byte
        Dim stringa_gps_int() As Byte
        Dim link_sergps_serdati As Byte
        Dim CanaliSeguonoGruppo As Byte
        ''' <summary>
        ''' 49 trailing bytes that complete the 1920-byte block.
        ''' </summary>
        Dim resto_ult() As Byte
    End Structure

    ''' <summary>
    ''' Record-number bases for the three record kinds. Read_Canali, Read_eventi and Read_multiple
    ''' add these to a zero-based record index and then multiply by the record length. For example,
    ''' event record 3 starts at (2 + 250) * 639 = 161028.
    ''' </summary>
    Private Const OFFSET_CANALI As Integer = 0
    Private Const OFFSET_EVENTI As Integer = 250
    Private Const OFFSET_MULTIPLE As Integer = 750
    ''' <summary>
    ''' Unlike the other bases, this is a plain byte position. Read_Single does not multiply it by
    ''' any record length.
    ''' </summary>
    Private Const OFFSET_SINGLE As Integer = 640000
    ''' <summary>
    ''' File number shared by every reader. It is set in Open_File_Cfg and released by
    ''' Close_File_Cfg.
    ''' </summary>
    Dim Num_File_Cfg As Integer
    ''' <summary>
    ''' Scratch copies of the last record read. Each Read_* call overwrites its structure, so
    ''' converters must use the data before the next read.
    ''' </summary>
    Dim old_canali As old_strutt_canali_dos
    Dim old_eventi As old_strutt_eventi_dos
    Dim old_single As old_strutt_single_dos
    Dim old_multiple As old_strutt_multiple_dos
    ''' <summary>
    ''' 104 message names, one per multiple record 1–104. ConvertiMultiple looks each name up in the
    ''' new message table to find where that record's text belongs.
    ''' </summary>
    Dim MatrTMP() As String = {"VISU_PAG_RENRILIO0", "VISU_PAG_RENRILIO1", "VISU_PAG_PRINC0", _
    "VISU_PAG_PRINC1", "VISU_PAG_CAN0", "VISU_PAG_CAN1", "VISU_PAG_VOLUME0", "VISU_PAG_VOLUME1", "VISU_PAG_STATO0", _
    "VISU_PAG_STATO1", "VISU_PAG_TROMBE_ON", "VISU_PAG_TROMBE_OFF", "VISU_PAG_AUXA_ON", "VISU_PAG_AUXB_ON", _
    "VISU_PAG_AUXA_OFF", "VISU_PAG_AUXB_OFF", "VISU_PAG_POTENZA", "VISU_PAG_POTENZA_LOW", "VISU_PAG_POTENZA_MED", _
    "VISU_PAG_POTENZA_HIG", "VISU_PAG_VOX_ON0", "VISU_PAG_VOX_OFF0", "VISU_PAG_SUBAUDIO0", "VISU_PAG_SUBAUDIO1", _
    "VISU_VUOTO", "VISU_PAG_MEMO_VUOTA1", "VISU_PAG_MEMO_VUOTA2", "VISU_SELETTIVA", "VISU_SELETTIVA1", _
    "VISU_MONITOR_RETE", "VISU_CHIAMANTE", "VISU_ACK_2CW", "VISU_TEMPO_MAX_TX", "VISU_STA_TERMIN", _
    "VISU_TERMINATO", "VISU_TRASM_INIBITA", "VISU_CAN_OCCUPATO", "VISU_MONITOR_OFF", "VISU_INVIO_SALVATO", _
    "VISU_ACK_SELETTIVA", "VISU_ACK_EMERGENZA", "VISU_DISINSERITO", "VISU_INSERITO", "VISU_SQUELCH", _
    "VISU_MONITOR", "VISU_PAG_LIVELLI0", "VISU_PAG_LIVELLI1", "VISU_PAG_VOLSUONI0", "VISU_PAG_TRSP_ON", _
    "VISU_PAG_MEMO0", "VISU_PAG_MEMO1", "VISU_PAG_MEMO2", "VISU_PAG_MEMO3", "VISU_PAG_RICHIAMO", _
    "VISU_PAG_DISATTIVA1", "VISU_PAG_DISATTIVA2", "VISU_PAG_NOLOCK_RX", "VISU_PAG_NOLOCK_TX", "VISU_MICROT", _
    "VISU_SPEAKER", "VISU_ABILITATO", "VISU1_DEC_ETSI_SOLO_STATO", "VISU4_DEC_ETSI_CHIAMANTE_CHIAMATO", _
    "VISU7_DEC_ETSI_STATO_CHIAMANTE_CHIAMATO", "VISU_PAG_MEMO0_ALTERNATE", "VISU_PAG_MEMO4", "VISU_PAG_NO_INVIO", _
    "VISU_PAG_NO_INVIO1", "VISU_ERRORE", "VISU_ERR_NUM_CIFRE", "VISU_ERR_TASTO", "VISU_ERR_CANALE", _
    "VISU_SQ_LEVEL_FIRST", "VISU_SQ_LEVEL_SECOND", "VISU_PAG_ATTESA", "VISU_PAG_BATT_LOW", _
    "VISU_STATO_CHIAMANTE", "VISU_MONITOR_SEL_ETSI", "VISU_PAG_FIFO_RICHIAMO", "VISU_PAG_FIFO_RICHIAMO_OLD", _
    "VISU_PAG_FIFO_VUOTA1", "VISU_PAG_FIFO_VUOTA2", "VISU_MEMO_TXT0", "VISU_MEMO_TXT_INFO", "VISU_PAG_RSSI", _
    "VISU_RICHIAMO_TEXT", "VISU_INVIARE_TEXT", "MESS_CON_TEXT", "VISU_PAG_ID0", "VISU_PAG_ID1", _
    "VISU_PAG_ERR_FR", "VISU_AUX", "VISU_GRUPPO", "VISU_INSER_GRUPPO", "VISU_SEL_GRUPPO", _
    "VISU_2L", "VISU_IMP_DUAL_WATCH", "VISU_ON", "VISU_OFF", "VISU_ASSERV", "VISU_BARCODE_SUP", _
    "VISU_BARCODE_INF", "VISU_SCRITTA_MENU", "VISU_OVER_TEMP"}
    ''' <summary>
    ''' Up to three distinct old tone-set numbers, in the order channels first use them. 255 marks
    ''' an empty slot. A channel's new tone-set index is its number's position in this array.
    ''' </summary>
    Private UsedToneSet(2) As Byte

    ''' <summary>
    ''' Returns True only when the extension is right, the file opens and its firmware name is
    ''' accepted. The new configuration is filled in place. Any exception is reported through
    ''' ControllaErrori, and the function then returns the default False.
    ''' </summary>
    Public Function ConversionOldCfgDos(ByVal oldfilecfg As String, ByRef newcfg As Parametri_Radio_Cassetto) As Boolean
        Try
            ' The case-insensitive comparison accepts ".0e6" as well; any other extension is
            ' rejected before the file is touched.
            If (Path.GetExtension(oldfilecfg).ToUpper <> ".0E6") Then
                Return False
            End If
            ' Must come before any read, because the RiempiArrayDi* helpers write into existing
            ' array elements and fail on unallocated arrays.
            RedimOldstrutt()
            If Open_File_Cfg(oldfilecfg) Then
                ' Tone sets must be collected before channels are converted, because
                ' ConvertiCanali maps each channel's tone set through UsedToneSet.
                ' ConvertiMultiple later uses the same array to choose which records become the
                ' three new tone sets.
                CaricaToneSetUsati()
                ConvertiCanali(newcfg)
                ' Single must precede events. ConvertiEventi reads
                ' newcfg.parametri.etsi_tipo_indirizzamento and passes newcfg.parametri to the
                ' ETSI Clearall and inizializza calls. Channels must precede multiples, because
                ' ConvertiMultiple reads canale_abilitato and ScannerGruppi from the converted
                ' channels.
                ConvertiSingle(newcfg)
                ConvertiEventi(newcfg)
                ConvertiMultiple(newcfg)
                ' Runs once, after every section is filled, on the first channel with the complete
                ' configuration.
                newcfg.Canali(1).CorrezioneAutomAbilAss(newcfg)
                Close_File_Cfg()
                Return True
            Else
                ' The file may already be open when the firmware check fails, so it is closed
                ' before reporting failure.
                Close_File_Cfg()
                Return False
            End If
        Catch
            ' The catch does not close the file, and the function falls through to its default
            ' False.
            ControllaErrori("Function ConversionOldCfgDos of Module ImpOCfDos")
        End Try
    End Function
    ''' <summary>
    ''' Errors are swallowed, so this can be called on a number that is not open, as Open_File_Cfg
    ''' does before it opens the real handle.
    ''' </summary>
    Private Sub Close_File_Cfg()
        Try
            FileClose(Num_File_Cfg)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Opens the old file read-only in binary mode, loads the single block and accepts the file
    ''' only if the decoded firmware name, trimmed, is one of three fixed strings. Any exception,
    ''' including one from the first trial open, yields False.
    ''' </summary>
    Private Function Open_File_Cfg(ByVal nomefile As String) As Boolean
        Dim nf As Integer
        Dim tmp As String
        Try
            ' A trial open and close on a separate free number. A missing or locked file throws
            ' here and lands in the catch as False.
            nf = FreeFile()
            FileOpen(nf, nomefile, OpenMode.Binary, OpenAccess.Read)
            FileClose(nf)
            ' Takes a fresh free number and closes it defensively before opening, so a stale
            ' handle on that number cannot block the open.
            Num_File_Cfg = FreeFile()
            Close_File_Cfg()
            FileOpen(Num_File_Cfg, nomefile, OpenMode.Binary, OpenAccess.Read)
            ' Fills old_single, including nome_firmware, which is the only field checked here.
            Read_Single()
            tmp = ConvertiArrayinStringaVisu(old_single.nome_firmware)
            ' The name is cut at the first 0 or 0xFF byte by ConvertiArrayinStringaVisu and then
            ' trimmed, so padding after the name does not affect the match.
            If Trim(tmp) = "WWSTDY04" Or Trim(tmp) = "WWSTDY05" Or Trim(tmp) = "WWSTDY06" Then
                Return True
            Else
                Return False
            End If
        Catch
            ' Unlike the other routines, this does not call ControllaErrori; an open or read
            ' failure just reports False.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads channel record numero_strutt, counted from 1, into old_canali. Requests for 0 and 1
    ''' both read the first record.
    ''' </summary>
    Private Sub Read_Canali(ByVal numero_strutt As Integer)
        Dim Buff(638) As Byte
        Dim i As Integer
        Dim long_ind_file As Long
        Try
            ' Only positive numbers are made zero-based. This is why record 0 and record 1 map to
            ' the same bytes.
            If (numero_strutt > 0) Then
                numero_strutt = numero_strutt - 1
            End If
            ' Long arithmetic keeps the byte offset from overflowing. Channel 128, for example,
            ' gives (127 + 0) * 639 = 81153.
            long_ind_file = numero_strutt
            long_ind_file = long_ind_file + OFFSET_CANALI
            long_ind_file = long_ind_file * Buff.Length
            ' The FileSystem Seek position is 1-based, hence the +1 on a zero-based byte offset.
            Seek(Num_File_Cfg, long_ind_file + 1)
            ' Reads Buff.Length bytes (639) from the current position into the buffer.
            FileGet(Num_File_Cfg, Buff)
            i = 0
            ' The index i advances through the buffer as each helper consumes bytes. Multi-byte
            ' values are little-endian, and the order of these calls must match the record layout
            ' exactly.
            RiempiInt32(Buff, i, old_canali.freq_tx)
            RiempiInt32(Buff, i, old_canali.freq_rx)
            RiempiByte(Buff, i, old_canali.Potenza)
            RiempiArrayDiByte(Buff, i, old_canali.display_1, 40)
            RiempiArrayDiByte(Buff, i, old_canali.display_2, 4)
            RiempiInt32(Buff, i, old_canali.tx_sub)
            RiempiInt32(Buff, i, old_canali.rx_sub)
            RiempiArrayDiByte(Buff, i, old_canali.Associazione, 256)
            RiempiByte(Buff, i, old_canali.scanner)
            RiempiByte(Buff, i, old_canali.Priorita)
            RiempiByte(Buff, i, old_canali.canalizzazione)
            RiempiByte(Buff, i, old_canali.Tone_Set)
            RiempiByte(Buff, i, old_canali.canale_abilitato)
            RiempiByte(Buff, i, old_canali.freq_particolare)
            RiempiInt32(Buff, i, old_canali.vhf_low)
            RiempiInt32(Buff, i, old_canali.vhf_high)
            RiempiInt32(Buff, i, old_canali.uhf)
            RiempiByte(Buff, i, old_canali.dir_rip)
            RiempiInt32(Buff, i, old_canali.pll1_vhf_low)
            RiempiInt32(Buff, i, old_canali.pll1_vhf_high)
            RiempiInt32(Buff, i, old_canali.pll1_uhf)
            RiempiByte(Buff, i, old_canali.tipo_aggancio_scanner)
            RiempiByte(Buff, i, old_canali.canale_tx_scanner)
            ' The tail brings the consumed total to exactly 639 bytes.
            RiempiArrayDiByte(Buff, i, old_canali.resto_canali, 289)
        Catch
            ' On an error, old_canali keeps whatever fields were decoded before the failure, and
            ' the caller continues with them.
            ControllaErrori("Sub Read_Canali of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Same addressing scheme as Read_Canali, but it starts at record base 250 and decodes the
    ''' event layout into old_eventi.
    ''' </summary>
    Private Sub Read_eventi(ByVal numero_strutt As Integer)
        Dim Buff(638) As Byte
        Dim i As Integer
        Dim long_ind_file As Long
        Try
            If (numero_strutt > 0) Then
                numero_strutt = numero_strutt - 1
            End If
            ' Event record 51, for example, gives (50 + 250) * 639 = 191700, so the seek goes to
            ' byte 191701.
            long_ind_file = numero_strutt
            long_ind_file = long_ind_file + OFFSET_EVENTI
            long_ind_file = long_ind_file * Buff.Length
            Seek(Num_File_Cfg, long_ind_file + 1)
            FileGet(Num_File_Cfg, Buff)
            i = 0
            ' Shorts are assembled from two little-endian bytes by RiempiInt16. The array counts
            ' below match the sizes set in RedimOldstrutt.
            RiempiInt16(Buff, i, old_eventi.eventi)
            RiempiArrayDiInt16(Buff, i, old_eventi.azione, 20)
            RiempiArrayDiInt16(Buff, i, old_eventi.Timer, 20)
            RiempiArrayDiByte(Buff, i, old_eventi.n_volte, 20)
            RiempiArrayDiByte(Buff, i, old_eventi.Descrizione, 20)
            RiempiByte(Buff, i, old_eventi.enc_sel_altoparlante)
            RiempiByte(Buff, i, old_eventi.enc_sel_condiz_di_invio)
            RiempiArrayDiByte(Buff, i, old_eventi.enc_sel_note, 30)
            RiempiArrayDiByte(Buff, i, old_eventi.enc_sel_durata_note, 30)
            RiempiArrayDiByte(Buff, i, old_eventi.dec_sel_note, 30)
            RiempiArrayDiByte(Buff, i, old_eventi.dec_sel_durata_note, 30)
            RiempiArrayDiByte(Buff, i, old_eventi.dec_sel_str, 25)
            RiempiArrayDiByte(Buff, i, old_eventi.visualizzazione_S, 30)
            RiempiArrayDiByte(Buff, i, old_eventi.visualizzazione_I, 30)
            RiempiArrayDiByte(Buff, i, old_eventi.enc_etsi_chiamato, 15)
            RiempiArrayDiByte(Buff, i, old_eventi.enc_etsi_chiamante, 15)
            RiempiByte(Buff, i, old_eventi.enc_etsi_condiz_di_invio)
            RiempiInt16(Buff, i, old_eventi.enc_etsi_let)
            RiempiByte(Buff, i, old_eventi.enc_etsi_attributo)
            RiempiArrayDiByte(Buff, i, old_eventi.dec_etsi_chiamato, 15)
            RiempiArrayDiByte(Buff, i, old_eventi.dec_etsi_chiamante, 15)
            RiempiArrayDiByte(Buff, i, old_eventi.dec_etsi_str, 25)
            RiempiByte(Buff, i, old_eventi.dec_etsi_attributo)
            RiempiArrayDiInt16(Buff, i, old_eventi.suono, 30)
            RiempiArrayDiInt16(Buff, i, old_eventi.durata_suono, 30)
            RiempiByte(Buff, i, old_eventi.Gruppo)
            RiempiByte(Buff, i, old_eventi.d_a)
            RiempiByte(Buff, i, old_eventi.dec_etsi_modificabile)
            RiempiByte(Buff, i, old_eventi.dec_etsi_stato_visu)
            RiempiByte(Buff, i, old_eventi.accoda_al_suono_succ)
            RiempiByte(Buff, i, old_eventi.ferma_cicli_enc_n)
            RiempiByte(Buff, i, old_eventi.lung_prima_nota_dec_sel)
            RiempiByte(Buff, i, old_eventi.enc_etsi_seleziona_se_ShortData)
            RiempiByte(Buff, i, old_eventi.enc_etsi_stampa)
            ' The final 91 bytes bring the total to 639.
            RiempiArrayDiByte(Buff, i, old_eventi.resto_evpc, 91)
        Catch
            ControllaErrori("Sub Read_eventi of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Uses a 640-byte buffer and record base 750 to decode the multiple layout into old_multiple.
    ''' The multiplier differs from the channel and event readers because the record length differs.
    ''' </summary>
    Private Sub Read_multiple(ByVal numero_strutt As Integer)
        Dim buff(639) As Byte
        Dim i As Integer
        Dim long_ind_file As Long
        Try
            If (numero_strutt > 0) Then
                numero_strutt = numero_strutt - 1
            End If
            ' Record 1, for example, starts at (0 + 750) * 640 = 480000.
            long_ind_file = numero_strutt
            long_ind_file = long_ind_file + OFFSET_MULTIPLE
            long_ind_file = long_ind_file * buff.Length
            Seek(Num_File_Cfg, long_ind_file + 1)
            FileGet(Num_File_Cfg, buff)
            i = 0
            RiempiArrayDiByte(buff, i, old_multiple.name_toneset, 8)
            RiempiArrayDiByte(buff, i, old_multiple.tone, 30)
            RiempiInt16(buff, i, old_multiple.durata_tone)
            RiempiArrayDiByte(buff, i, old_multiple.nota_gr_rip, 30)
            RiempiArrayDiByte(buff, i, old_multiple.file, 12)
            RiempiArrayDiByte(buff, i, old_multiple.agenda, 10)
            RiempiArrayDiByte(buff, i, old_multiple.stringhe, 21)
            RiempiByte(buff, i, old_multiple.priorita_azioni)
            RiempiByte(buff, i, old_multiple.evento_abil_disabil)
            RiempiArrayDiByte(buff, i, old_multiple.abilitaz_associaz_da_evento, 10)
            RiempiArrayDiByte(buff, i, old_multiple.disabilitaz_associaz_da_evento, 10)
            RiempiArrayDiByte(buff, i, old_multiple.descrizione_abilit_disabil_assoc, 20)
            RiempiArrayDiByte(buff, i, old_multiple.Gruppi_Scanner, 20)
            RiempiArrayDiByte(buff, i, old_multiple.CH_Scanner_Priorit, 10)
            RiempiByte(buff, i, old_multiple.Sub_Encoder_Prog)
            RiempiByte(buff, i, old_multiple.Sub_Decoder_Prog)
            RiempiByte(buff, i, old_multiple.Abilitaz_Menu_Impostaz)
            RiempiByte(buff, i, old_multiple.Stringhe_Menu_Impostaz)
            RiempiByte(buff, i, old_multiple.tab_imp_pot_25W)
            RiempiByte(buff, i, old_multiple.tab_imp_pot_10W)
            RiempiArrayDiByte(buff, i, old_multiple.resto_ult_1, 449)
        Catch
            ControllaErrori("Sub Read_multiple of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Decodes the single 1920-byte global block into old_single. Some values are shifted at read
    ''' time, so old_single already holds converted numbers when ConvertiSingle copies it.
    ''' </summary>
    Private Sub Read_Single()
        Dim Buff(1919) As Byte
        Dim i As Integer
        Dim long_ind_file As Long
        Try
            long_ind_file = 0
            ' Added as a byte position with no record multiplier, so the block starts at byte
            ' 640000, or Seek position 640001.
            long_ind_file = long_ind_file + OFFSET_SINGLE
            Seek(Num_File_Cfg, long_ind_file + 1)
            FileGet(Num_File_Cfg, Buff)
            i = 0
            RiempiByte(Buff, i, old_single.tipo_frontale)
            RiempiByte(Buff, i, old_single.passo)
            RiempiByte(Buff, i, old_single.banda)
            RiempiInt16(Buff, i, old_single.pot_min)
            RiempiInt16(Buff, i, old_single.pot_med)
            RiempiInt16(Buff, i, old_single.pot_max)
            RiempiByte(Buff, i, old_single.pot_dac_min)
            RiempiByte(Buff, i, old_single.pot_dac_med)
            RiempiByte(Buff, i, old_single.pot_dac_max)
            RiempiByte(Buff, i, old_single.tipo_trasmissione)
            RiempiInt16(Buff, i, old_single.ch_abilitati)
            RiempiArrayDiByte(Buff, i, old_single.cliente_s, 23)
            RiempiArrayDiByte(Buff, i, old_single.cliente_i, 17)
            RiempiArrayDiByte(Buff, i, old_single.programmer, 15)
            RiempiArrayDiByte(Buff, i, old_single.i, 10)
            RiempiArrayDiByte(Buff, i, old_single.j, 10)
            RiempiArrayDiByte(Buff, i, old_single.q, 10)
            RiempiArrayDiByte(Buff, i, old_single.k, 10)
            RiempiArrayDiByte(Buff, i, old_single.l, 10)
            RiempiArrayDiByte(Buff, i, old_single.m, 10)
            RiempiArrayDiByte(Buff, i, old_single.n, 10)
            RiempiArrayDiByte(Buff, i, old_single.w, 10)
            RiempiByte(Buff, i, old_single.dec_sub_a)
            RiempiByte(Buff, i, old_single.dec_sub_b)
            RiempiByte(Buff, i, old_single.enc_sub_a)
            RiempiByte(Buff, i, old_single.enc_sub_b)
            RiempiByte(Buff, i, old_single.etsi_mode)
            RiempiByte(Buff, i, old_single.etsi_correzione)
            RiempiByte(Buff, i, old_single.etsi_baud_rate)
            RiempiByte(Buff, i, old_single.etsi_invio_pacchetto)
            RiempiByte(Buff, i, old_single.etsi_formato_dati)
            RiempiByte(Buff, i, old_single.etsi_filtro_low)
            RiempiByte(Buff, i, old_single.etsi_filtro_high)
            RiempiByte(Buff, i, old_single.etsi_priorita)
            RiempiByte(Buff, i, old_single.tras_correzione)
            RiempiByte(Buff, i, old_single.tras_baud_rate)
            RiempiByte(Buff, i, old_single.tras_invio_pacchetto)
            RiempiByte(Buff, i, old_single.tras_formato_dati)
            RiempiByte(Buff, i, old_single.tras_filtro_low)
            RiempiByte(Buff, i, old_single.tras_filtro_high)
            RiempiInt16(Buff, i, old_single.tras_preemissione)
            RiempiByte(Buff, i, old_single.tras_priorita)
            RiempiByte(Buff, i, old_single.ser_bit_rate)
            RiempiByte(Buff, i, old_single.ser_bit_dati)
            RiempiByte(Buff, i, old_single.ser_parita)
            RiempiByte(Buff, i, old_single.ser_bit_stop)
            RiempiByte(Buff, i, old_single.ser_controllo_di_flusso)
            ' Two tables of 100 little-endian Integers, 400 bytes each.
            RiempiArrayDiInt32(Buff, i, old_single.Timer, 100)
            RiempiArrayDiInt32(Buff, i, old_single.parametri, 100)
            RiempiByte(Buff, i, old_single.hardware_altoparlante)
            RiempiInt16(Buff, i, old_single.deviazione_encoder)
            RiempiInt16(Buff, i, old_single.deviazione_subtono)
            RiempiByte(Buff, i, old_single.tipo_mod_fonia)
            RiempiByte(Buff, i, old_single.tipo_mod_modem)
            RiempiByte(Buff, i, old_single.sensibilita)
            RiempiByte(Buff, i, old_single.monitor_sel_etsi)
            RiempiByte(Buff, i, old_single.monitor_totale)
            RiempiByte(Buff, i, old_single.alarm_out)
            RiempiByte(Buff, i, old_single.aux_out_a)
            RiempiByte(Buff, i, old_single.aux_out_b)
            RiempiByte(Buff, i, old_single.visualizzazione_rssi)
            RiempiByte(Buff, i, old_single.scanner)
            RiempiByte(Buff, i, old_single.vox)
            RiempiByte(Buff, i, old_single.spk_on_microt_off)
            RiempiByte(Buff, i, old_single.volume_toni_selettivi)
            ' 255 becomes 0 and everything else moves up by one, so 0 becomes 1 and 254 becomes
            ' 255. Because ConvertiSingle re-reads the block from the file, this shift is applied
            ' only once per read.
            If old_single.volume_toni_selettivi = 255 Then
                old_single.volume_toni_selettivi = 0
            Else
                old_single.volume_toni_selettivi = old_single.volume_toni_selettivi + 1
            End If
            RiempiByte(Buff, i, old_single.stato_di_partenza)
            ' Values of 100 or more collapse to 0, and lower values move up by one; for example 5
            ' becomes 6.
            If old_single.stato_di_partenza >= 100 Then
                old_single.stato_di_partenza = 0
            Else
                old_single.stato_di_partenza = old_single.stato_di_partenza + 1
            End If
            RiempiByte(Buff, i, old_single.volume_fonia)
            ' Zero stays zero and other values move up by one, so 3 becomes 4.
            If old_single.volume_fonia <> 0 Then
                old_single.volume_fonia = old_single.volume_fonia + 1
            End If
            RiempiByte(Buff, i, old_single.volume_avvisi_acustici)
            ' Same mapping as the selective-tone volume: 255 becomes 0, anything else moves up by
            ' one.
            If old_single.volume_avvisi_acustici = 255 Then
                old_single.volume_avvisi_acustici = 0
            Else
                old_single.volume_avvisi_acustici = old_single.volume_avvisi_acustici + 1
            End If
            RiempiByte(Buff, i, old_single.canale_di_partenza)
            RiempiArrayDiInt16(Buff, i, old_single.Password, 5)
            RiempiByte(Buff, i, old_single.enc_sel_altoparlante)
            RiempiByte(Buff, i, old_single.enc_sel_condiz_di_invio)
            RiempiArrayDiByte(Buff, i, old_single.enc_sel_note, 30)
            RiempiArrayDiByte(Buff, i, old_single.enc_sel_durata_note, 30)
            RiempiArrayDiByte(Buff, i, old_single.enc_etsi_chiamato, 15)
            RiempiArrayDiByte(Buff, i, old_single.enc_etsi_chiamante, 15)
            RiempiInt16(Buff, i, old_single.enc_etsi_let)
            RiempiByte(Buff, i, old_single.enc_etsi_attributo)
            RiempiByte(Buff, i, old_single.enc_etsi_condiz_di_invio)
            RiempiByte(Buff, i, old_single.tetto_sub)
            RiempiByte(Buff, i, old_single.soglia_aggancio)
            RiempiByte(Buff, i, old_single.incr_aggancio)
            RiempiByte(Buff, i, old_single.incr_doppio)
            RiempiByte(Buff, i, old_single.incr_singolo)
            RiempiByte(Buff, i, old_single.incr_media)
            RiempiByte(Buff, i, old_single.decremento_sub)
            RiempiInt16(Buff, i, old_single.perc_stretta)
            RiempiInt16(Buff, i, old_single.perc_larga)
            RiempiByte(Buff, i, old_single.t_sgancio_sub)
            RiempiByte(Buff, i, old_single.enc_sel_staz_altoparlante)
            RiempiByte(Buff, i, old_single.enc_sel_staz_condiz_di_invio)
            RiempiArrayDiByte(Buff, i, old_single.enc_sel_staz_note, 30)
            RiempiArrayDiByte(Buff, i, old_single.enc_sel_staz_durata_note, 30)
            RiempiArrayDiByte(Buff, i, old_single.enc_etsi_staz_chiamato, 15)
            RiempiArrayDiByte(Buff, i, old_single.enc_etsi_staz_chiamante, 15)
            RiempiInt16(Buff, i, old_single.enc_etsi_staz_let)
            RiempiByte(Buff, i, old_single.enc_etsi_staz_attributo)
            RiempiByte(Buff, i, old_single.enc_etsi_staz_condiz_di_invio)
            RiempiByte(Buff, i, old_single.timer_antistrappo)
            RiempiByte(Buff, i, old_single.elementi_media)
            RiempiByte(Buff, i, old_single.led_tx)
            RiempiByte(Buff, i, old_single.led_port)
            RiempiByte(Buff, i, old_single.led_aux)
            RiempiByte(Buff, i, old_single.led_sel)
            RiempiByte(Buff, i, old_single.ok_prog)
            RiempiArrayDiByte(Buff, i, old_single.Configurazione, 23)
            RiempiByte(Buff, i, old_single.seriale1)
            RiempiArrayDiByte(Buff, i, old_single.Tone_Set, 3)
            RiempiArrayDiByte(Buff, i, old_single.buff0, 200)
            RiempiArrayDiByte(Buff, i, old_single.buff1, 130)
            RiempiArrayDiByte(Buff, i, old_single.buff2, 40)
            RiempiArrayDiByte(Buff, i, old_single.buff3, 40)
            RiempiByte(Buff, i, old_single.beep)
            RiempiByte(Buff, i, old_single.boop)
            RiempiByte(Buff, i, old_single.etsi_tipo_indirizzamento)
            RiempiByte(Buff, i, old_single.country_code)
            RiempiByte(Buff, i, old_single.max_byte)
            RiempiByte(Buff, i, old_single.carattere_ascii)
            RiempiByte(Buff, i, old_single.stringhe_standard)
            RiempiByte(Buff, i, old_single.abilitazione_decoder)
            RiempiByte(Buff, i, old_single.percentuale_err_lung_toni)
            RiempiByte(Buff, i, old_single.divisore_tempo_decremento_note)
            RiempiByte(Buff, i, old_single.decremento_nota)
            RiempiByte(Buff, i, old_single.soglia_decodifica_nota)
            RiempiInt16(Buff, i, old_single.soglia_scarto_differenziale)
            RiempiInt16(Buff, i, old_single.filtro_anti_spike_toni)
            RiempiInt32(Buff, i, old_single.versione_file_cfg)
            RiempiArrayDiByte(Buff, i, old_single.monitor_encoder, 40)
            RiempiByte(Buff, i, old_single.alarm_in)
            RiempiByte(Buff, i, old_single.scanner_subtono)
            RiempiByte(Buff, i, old_single.modem_etsi_o_trasp)
            RiempiByte(Buff, i, old_single.bit_frame_start_trasp)
            RiempiByte(Buff, i, old_single.bit_frame_trasp)
            RiempiByte(Buff, i, old_single.bit_frame_end_trasp)
            RiempiByte(Buff, i, old_single.audio_modem_trasp)
            RiempiByte(Buff, i, old_single.ptt_in_modem_trasp)
            RiempiByte(Buff, i, old_single.audio_modem_etsi)
            RiempiByte(Buff, i, old_single.ptt_in_modem_etsi)
            RiempiByte(Buff, i, old_single.carattere_ascii_trasp)
            RiempiByte(Buff, i, old_single.max_byte_trasp)
            RiempiArrayDiByte(Buff, i, old_single.stringa_gps, 20)
            RiempiByte(Buff, i, old_single.tipo_chiusura_pacchetto)
            ' This is the name Open_File_Cfg checks. It lies at byte 1749 of the block, after all
            ' the fields above.
            RiempiArrayDiByte(Buff, i, old_single.nome_firmware, 20)
            RiempiByte(Buff, i, old_single.versione_firmware)
            RiempiInt16(Buff, i, old_single.timer_ack_retry)
            RiempiByte(Buff, i, old_single.tipo_invio_modem_spontaneo)
            RiempiByte(Buff, i, old_single.volume_toni_selettivi_default)
            RiempiByte(Buff, i, old_single.stato_di_partenza_default)
            RiempiByte(Buff, i, old_single.volume_fonia_default)
            RiempiByte(Buff, i, old_single.volume_avvisi_acustici_default)
            RiempiByte(Buff, i, old_single.canale_di_partenza_default)
            RiempiByte(Buff, i, old_single.numero_cifre_var)
            RiempiInt16(Buff, i, old_single.time_min_sc_port)
            RiempiInt16(Buff, i, old_single.time_min_sc_subt)
            RiempiInt16(Buff, i, old_single.time_min_sc_toni)
            RiempiByte(Buff, i, old_single.livello_squelch)
            ' 255 becomes 0, otherwise the value moves up by one. The default value read next is
            ' not shifted.
            If old_single.livello_squelch = 255 Then
                old_single.livello_squelch = 0
            Else
                old_single.livello_squelch = old_single.livello_squelch + 1
            End If
            RiempiByte(Buff, i, old_single.livello_squelch_default)
            RiempiByte(Buff, i, old_single.ferma_retry_ser1)
            RiempiByte(Buff, i, old_single.tempo_max_tx_dati)
            RiempiInt16(Buff, i, old_single.tempo_max_dati_off)
            RiempiByte(Buff, i, old_single.led_sel_segue_monitor)
            RiempiInt16(Buff, i, old_single.revisione_file_conf)
            RiempiByte(Buff, i, old_single.gr_scan_start)
            ' 255 becomes 0, otherwise the value moves up by one; for example 2 becomes 3. The
            ' default read next is left as stored.
            If old_single.gr_scan_start = 255 Then
                old_single.gr_scan_start = 0
            Else
                old_single.gr_scan_start = old_single.gr_scan_start + 1
            End If
            RiempiByte(Buff, i, old_single.gr_scan_default)
            RiempiByte(Buff, i, old_single.dual_watch_start)
            ' Same 255-to-0, otherwise plus-one mapping, applied to the start value only.
            If old_single.dual_watch_start = 255 Then
                old_single.dual_watch_start = 0
            Else
                old_single.dual_watch_start = old_single.dual_watch_start + 1
            End If
            RiempiByte(Buff, i, old_single.dual_watch_default)
            RiempiByte(Buff, i, old_single.vett_pot_min_10)
            RiempiByte(Buff, i, old_single.vett_pot_med_10)
            RiempiByte(Buff, i, old_single.vett_pot_max_10)
            RiempiByte(Buff, i, old_single.vett_pot_min_25)
            RiempiByte(Buff, i, old_single.vett_pot_med_25)
            RiempiByte(Buff, i, old_single.vett_pot_max_25)
            RiempiByte(Buff, i, old_single.visu_sms_pag_princ)
            RiempiArrayDiByte(Buff, i, old_single.nome_cliente_int, 41)
            RiempiArrayDiByte(Buff, i, old_single.codice_adhoc, 9)
            RiempiByte(Buff, i, old_single.etsi_dec_o_hex)
            RiempiByte(Buff, i, old_single.visu_sempre_ch)
            RiempiByte(Buff, i, old_single.CodiceConvoluzionale)
            RiempiInt16(Buff, i, old_single.ser_3_bit_rate)
            RiempiByte(Buff, i, old_single.ser_3_bit_dati)
            RiempiByte(Buff, i, old_single.ser_3_parita)
            RiempiByte(Buff, i, old_single.ser_3_bit_stop)
            RiempiArrayDiByte(Buff, i, old_single.stringa_gps_int, 6)
            RiempiByte(Buff, i, old_single.link_sergps_serdati)
            RiempiByte(Buff, i, old_single.CanaliSeguonoGruppo)
            ' The last 49 bytes bring the total consumed to exactly 1920.
            RiempiArrayDiByte(Buff, i, old_single.resto_ult, 49)
        Catch ex As Exception
            ControllaErrori("Sub Read_Single of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Copies one byte and advances the shared offset. Every other decoder is built on this, or on
    ''' the same offset rule.
    ''' </summary>
    Private Sub RiempiByte(ByRef arr() As Byte, ByRef offsetarr As Integer, ByRef dest As Byte)
        dest = arr(offsetarr)
        offsetarr = offsetarr + 1
    End Sub
    ''' <summary>
    ''' Fills dest(0) to dest(NumElem - 1) in order. dest must already hold at least NumElem
    ''' elements, which RedimOldstrutt provides.
    ''' </summary>
    Private Sub RiempiArrayDiByte(ByRef arr() As Byte, ByRef offsetarr As Integer, ByRef dest() As Byte, ByVal NumElem As Integer)
        Dim i As Integer
        For i = 0 To NumElem - 1
            RiempiByte(arr, offsetarr, dest(i))
        Next
    End Sub
    ''' <summary>
    ''' Little-endian signed 16-bit decode. Bytes 34h 12h give 1234h = 4660. Bytes FFh FFh shift to
    ''' FF00h, read as -256 in a Short, and adding FFh gives -1. The Short shift drops overflow bits
    ''' rather than raising an error.
    ''' </summary>
    Private Sub RiempiInt16(ByRef arr() As Byte, ByRef offsetarr As Integer, ByRef dest As Short)
        Dim j As Short
        j = arr(offsetarr + 1)
        j = j << 8
        j = j + arr(offsetarr)
        offsetarr = offsetarr + 2
        dest = j
    End Sub
    ''' <summary>
    ''' Decodes NumElem consecutive little-endian Shorts into dest, advancing the offset by 2 *
    ''' NumElem.
    ''' </summary>
    Private Sub RiempiArrayDiInt16(ByRef arr() As Byte, ByRef offsetarr As Integer, ByRef dest() As Short, ByVal NumElem As Integer)
        Dim i As Integer
        For i = 0 To NumElem - 1
            RiempiInt16(arr, offsetarr, dest(i))
        Next
    End Sub
    ''' <summary>
    ''' Little-endian 32-bit decode, least significant byte first. Bytes 10h 27h 00h 00h give 2710h
    ''' = 10000.
    ''' </summary>
    Private Sub RiempiInt32(ByRef arr() As Byte, ByRef offsetarr As Integer, ByRef dest As Integer)
        Dim j As Integer
        j = arr(offsetarr + 3)
        j = j << 8
        j = j + arr(offsetarr + 2)
        j = j << 8
        j = j + arr(offsetarr + 1)
        j = j << 8
        j = j + arr(offsetarr)
        offsetarr = offsetarr + 4
        dest = j
    End Sub
    ''' <summary>
    ''' Decodes NumElem consecutive Integers, advancing the offset by 4 * NumElem; the Timer table,
    ''' for example, consumes 400 bytes.
    ''' </summary>
    Private Sub RiempiArrayDiInt32(ByRef arr() As Byte, ByRef offsetarr As Integer, ByRef dest() As Integer, ByVal NumElem As Integer)
        Dim i As Integer
        For i = 0 To NumElem - 1
            RiempiInt32(arr, offsetarr, dest(i))
        Next
    End Sub
    ''' <summary>
    ''' Converts the 128 channel records into newcfg.Canali(1) to (128). The first 50 records also
    ''' fill the zero-based PLL and shift frequency tables. Depends on UsedToneSet being filled
    ''' beforehand.
    ''' </summary>
    Private Sub ConvertiCanali(ByRef newcfg As Parametri_Radio_Cassetto)
        Try
            Dim long_counter As Long
            For long_counter = 0 To 127
                If long_counter < 128 Then
                    ' Resets the new channel before copying, so any field not set below keeps its
                    ' cleared value.
                    newcfg.Canali(long_counter + 1).Clearall()
                    Read_Canali(long_counter + 1)
                    ' Builds an Associazione of 33 NUL characters, counter 0 through 32, before
                    ' individual positions are marked.
                    newcfg.Canali(long_counter + 1).Associazione = ""
                    For i As Long = 0 To 32
                        newcfg.Canali(long_counter + 1).Associazione = newcfg.Canali(long_counter + 1).Associazione & Chr(0)
                    Next
                    Dim tmpStr As String = newcfg.Canali(long_counter + 1).Associazione
                    ' Each nonzero byte among the 256 old entries is written into the working copy
                    ' at that entry's index.
                    For i As Long = 0 To 255
                        If old_canali.Associazione(i) <> 0 Then
                            ScriviBitStringa(tmpStr, i, 1, 1)
                        End If
                    Next
                    ' The edited copy is stored back, because the marks were made on the local
                    ' string.
                    newcfg.Canali(long_counter + 1).Associazione = tmpStr
                    newcfg.Canali(long_counter + 1).canale_abilitato.Value = old_canali.canale_abilitato
                    newcfg.Canali(long_counter + 1).canale_tx_scanner.Value = old_canali.canale_tx_scanner
                    newcfg.Canali(long_counter + 1).canalizzazione.Value = old_canali.canalizzazione
                    newcfg.Canali(long_counter + 1).dir_rip.Value = old_canali.dir_rip
                    newcfg.Canali(long_counter + 1).NomeCH = ConvertiArrayinStringaVisu(old_canali.display_1)
                    ' Only the first two characters of the decoded second display text are kept.
                    newcfg.Canali(long_counter + 1).display_2 = Mid(ConvertiArrayinStringaVisu(old_canali.display_2), 1, 2)
                    newcfg.Canali(long_counter + 1).freq_rx.Value = old_canali.freq_rx
                    newcfg.Canali(long_counter + 1).freq_tx.Value = old_canali.freq_tx
                    newcfg.Canali(long_counter + 1).Potenza.Value = old_canali.Potenza
                    ' A channel with both frequencies zero gets subtone code 39 for receive here
                    ' and for transmit below. The change is made on old_canali, which the next
                    ' read overwrites.
                    If old_canali.freq_rx = 0 And old_canali.freq_tx = 0 Then old_canali.rx_sub = 39
                    newcfg.Canali(long_counter + 1).rx_sub.Value = old_canali.rx_sub
                    newcfg.Canali(long_counter + 1).tipo_aggancio_scanner.Value = old_canali.tipo_aggancio_scanner
                    ' The position of the old number in UsedToneSet becomes the new index. If
                    ' UsedToneSet is {5, 2, 255}, a channel using tone set 2 gets index 1. Old
                    ' value 0 is never stored in UsedToneSet, so such a channel keeps the cleared
                    ' value.
                    Select Case old_canali.Tone_Set
                        Case UsedToneSet(0)
                            newcfg.Canali(long_counter + 1).Tone_Set.Value = 0
                        Case UsedToneSet(1)
                            newcfg.Canali(long_counter + 1).Tone_Set.Value = 1
                        Case UsedToneSet(2)
                            newcfg.Canali(long_counter + 1).Tone_Set.Value = 2
                    End Select
                    If old_canali.freq_rx = 0 And old_canali.freq_tx = 0 Then old_canali.tx_sub = 39
                    newcfg.Canali(long_counter + 1).tx_sub.Value = old_canali.tx_sub
                    ' Channels 1–50 also supply entries 0–49 of the PLL and shift tables, which
                    ' are zero-based, unlike Canali.
                    If long_counter < 50 Then
                        If long_counter < 50 Then
                            newcfg.FreqPLL1.uhf(long_counter) = old_canali.pll1_uhf
                            newcfg.FreqPLL1.vhf_high(long_counter) = old_canali.pll1_vhf_high
                            newcfg.FreqPLL1.vhf_low(long_counter) = old_canali.pll1_vhf_low
                        End If
                        If long_counter < 50 Then
                            newcfg.FreqShift.uhf(long_counter) = old_canali.uhf
                            newcfg.FreqShift.vhf_high(long_counter) = old_canali.vhf_high
                            newcfg.FreqShift.vhf_low(long_counter) = old_canali.vhf_low
                        End If
                    End If
                End If
            Next
        Catch
            ControllaErrori("Sub ConvertiCanali of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads the single block and copies the global settings into newcfg.parametri and the timer
    ''' table. Some values are renormalized on the way: band, start channel, sensitivity, serial
    ''' data bits, baud rate and stop bits.
    ''' </summary>
    Private Sub ConvertiSingle(ByRef newcfg As Parametri_Radio_Cassetto)
        Dim long_counter As Long
        Try
            ' Reads the block again from the file, so the read-time shifts start from raw bytes
            ' and are not applied twice.
            Read_Single()
            newcfg.parametri.abilitazione_decoder.Value = old_single.abilitazione_decoder
            newcfg.parametri.alarm_in.Value = old_single.alarm_in
            newcfg.parametri.alarm_out.Value = old_single.alarm_out
            newcfg.parametri.aux_out_a.Value = old_single.aux_out_a
            newcfg.parametri.aux_out_b.Value = old_single.aux_out_b
            ' Zero is kept; other values drop by one, so 2 becomes 1.
            If old_single.banda = 0 Then
                newcfg.parametri.banda = old_single.banda
            Else
                newcfg.parametri.banda = old_single.banda - 1
            End If
            newcfg.parametri.beep.Value = old_single.beep
            newcfg.parametri.bit_frame_end_trasp.Value = old_single.bit_frame_end_trasp
            newcfg.parametri.bit_frame_start_trasp.Value = old_single.bit_frame_start_trasp
            newcfg.parametri.bit_frame_trasp.Value = old_single.bit_frame_trasp
            newcfg.parametri.boop.Value = old_single.boop
            newcfg.parametri.canale_di_partenza.Value = old_single.canale_di_partenza
            ' Stored one lower than in the old file.
            newcfg.parametri.canale_di_partenza_default.Value = old_single.canale_di_partenza_default - 1
            newcfg.parametri.carattere_ascii.Value = old_single.carattere_ascii
            newcfg.parametri.cliente_s = ConvertiArrayinStringaVisu(old_single.cliente_s)
            newcfg.parametri.codice_adhoc = ConvertiArrayinStringaVisu(old_single.codice_adhoc)
            newcfg.parametri.country_code.Value = old_single.country_code
            newcfg.parametri.decremento_nota.Value = old_single.decremento_nota
            newcfg.parametri.decremento_sub.Value = old_single.decremento_sub
            newcfg.parametri.deviazione_encoder.value = old_single.deviazione_encoder
            newcfg.parametri.deviazione_subtono.value = old_single.deviazione_subtono
            newcfg.parametri.divisore_tempo_decremento_note.Value = old_single.divisore_tempo_decremento_note
            newcfg.parametri.dual_watch_default.Value = old_single.dual_watch_default
            newcfg.parametri.dual_watch_start.Value = old_single.dual_watch_start
            newcfg.parametri.elementi_media.Value = old_single.elementi_media
            ' The modem baud rate and packet mode come from the ETSI fields; the transparent-mode
            ' counterparts are not copied here.
            newcfg.parametri.baud_rate_modem.Value = old_single.etsi_baud_rate
            newcfg.parametri.hagelbarger.Value = old_single.CodiceConvoluzionale
            ' Any nonzero old value is stored as 1.
            If old_single.etsi_dec_o_hex = 0 Then
                newcfg.parametri.etsi_dec_o_hex.Value = 0
            Else
                newcfg.parametri.etsi_dec_o_hex.Value = 1
            End If
            newcfg.parametri.etsi_tipo_indirizzamento.Value = old_single.etsi_tipo_indirizzamento
            newcfg.parametri.ferma_retry_ser1.Value = old_single.ferma_retry_ser1
            newcfg.parametri.filtro_anti_spike_toni.value = old_single.filtro_anti_spike_toni
            newcfg.parametri.gr_scan_default.Value = old_single.gr_scan_default
            newcfg.parametri.gr_scan_start.Value = old_single.gr_scan_start
            newcfg.parametri.hardware_altoparlante.Value = old_single.hardware_altoparlante
            ' These use the raw converter, so all 10 bytes, zeros included, become characters, and
            ' the string length is always 10.
            newcfg.parametri.i = ConvertiArrayinStringa(old_single.i)
            newcfg.parametri.j = ConvertiArrayinStringa(old_single.j)
            newcfg.parametri.q = ConvertiArrayinStringa(old_single.q)
            newcfg.parametri.k = ConvertiArrayinStringa(old_single.k)
            newcfg.parametri.l = ConvertiArrayinStringa(old_single.l)
            newcfg.parametri.m = ConvertiArrayinStringa(old_single.m)
            newcfg.parametri.n = ConvertiArrayinStringa(old_single.n)
            newcfg.parametri.w = ConvertiArrayinStringa(old_single.w)
            newcfg.parametri.incr_aggancio.Value = old_single.incr_aggancio
            newcfg.parametri.incr_doppio.Value = old_single.incr_doppio
            newcfg.parametri.incr_media.Value = old_single.incr_media
            newcfg.parametri.incr_singolo.Value = old_single.incr_singolo
            newcfg.parametri.led_aux.Value = old_single.led_aux
            newcfg.parametri.led_port.Value = old_single.led_port
            newcfg.parametri.led_sel.Value = old_single.led_sel
            newcfg.parametri.led_sel_segue_monitor.Value = old_single.led_sel_segue_monitor
            newcfg.parametri.led_tx.Value = old_single.led_tx
            newcfg.parametri.livello_squelch.Value = old_single.livello_squelch
            newcfg.parametri.livello_squelch_default.Value = old_single.livello_squelch_default
            newcfg.parametri.max_byte.Value = old_single.max_byte
            newcfg.parametri.modem_etsi_o_trasp.Value = old_single.modem_etsi_o_trasp
            ' When the modem flag is nonzero, packet sending is forced to 1; otherwise the ETSI
            ' setting is used.
            If newcfg.parametri.modem_etsi_o_trasp.Value Then
                newcfg.parametri.invio_pacchetto_modem.Value = 1
            Else
                newcfg.parametri.invio_pacchetto_modem.Value = old_single.etsi_invio_pacchetto
            End If
            ' Rebuilds the collection from all 40 bytes, keyed "0" to "39".
            RiempiCollection(newcfg.parametri.monitor_encoder, old_single.monitor_encoder)
            newcfg.parametri.monitor_sel_etsi.Value = old_single.monitor_sel_etsi
            newcfg.parametri.monitor_totale.Value = old_single.monitor_totale
            newcfg.parametri.nome_cliente_int = ConvertiArrayinStringaVisu(old_single.nome_cliente_int)
            newcfg.parametri.nome_firmware = ConvertiArrayinStringaVisu(old_single.nome_firmware)
            newcfg.parametri.numero_cifre_var.Value = old_single.numero_cifre_var
            newcfg.parametri.passo.Value = old_single.passo
            newcfg.parametri.perc_larga.value = old_single.perc_larga
            newcfg.parametri.perc_stretta.value = old_single.perc_stretta
            newcfg.parametri.percentuale_err_lung_toni.Value = old_single.percentuale_err_lung_toni
            ' Built byte by byte with Chr, keeping all 15 characters, including NULs, unlike
            ' ConvertiArrayinStringaVisu, which stops at the first 0 or 0xFF.
            newcfg.parametri.programmer = ""
            For long_counter = 0 To UBound(old_single.programmer)
                newcfg.parametri.programmer = newcfg.parametri.programmer & Chr(old_single.programmer(long_counter))
            Next
            newcfg.parametri.revisione_file_conf.value = old_single.revisione_file_conf
            newcfg.parametri.scanner.Value = old_single.scanner
            newcfg.parametri.scanner_subtono.Value = old_single.scanner_subtono
            ' The new value is the old one minus 10; for example 14 becomes 4.
            newcfg.parametri.sensibilita.Value = old_single.sensibilita - 10
            ' Any nonzero flag means 8 data bits, zero means 7.
            If old_single.ser_bit_dati <> 0 Then
                newcfg.parametri.ser_bit_dati.Value = 8
            Else
                newcfg.parametri.ser_bit_dati.Value = 7
            End If
            ' Codes 0 to 3 map to 1200, 2400, 4800 and 9600 bit/s. Any other code leaves the new
            ' value as it was.
            Select Case old_single.ser_bit_rate
                Case 0
                    newcfg.parametri.ser_bit_rate.value = 1200
                Case 1
                    newcfg.parametri.ser_bit_rate.value = 2400
                Case 2
                    newcfg.parametri.ser_bit_rate.value = 4800
                Case 3
                    newcfg.parametri.ser_bit_rate.value = 9600
            End Select
            ' The old zero-based count becomes a real count, so 0 becomes 1 stop bit.
            newcfg.parametri.ser_bit_stop.Value = old_single.ser_bit_stop + 1
            newcfg.parametri.ser_controllo_di_flusso.Value = old_single.ser_controllo_di_flusso
            newcfg.parametri.ser_parita.Value = old_single.ser_parita
            newcfg.parametri.seriale1.Value = old_single.seriale1
            newcfg.parametri.soglia_aggancio.Value = old_single.soglia_aggancio
            newcfg.parametri.soglia_decodifica_nota.Value = old_single.soglia_decodifica_nota
            newcfg.parametri.soglia_scarto_differenziale.value = old_single.soglia_scarto_differenziale
            newcfg.parametri.spk_on_microt_off.Value = old_single.spk_on_microt_off
            newcfg.parametri.stato_di_partenza.Value = old_single.stato_di_partenza
            newcfg.parametri.stato_di_partenza_default.Value = old_single.stato_di_partenza_default
            newcfg.parametri.stringa_gps = ConvertiArrayinStringaVisu(old_single.stringa_gps)
            newcfg.parametri.stringhe_standard.Value = old_single.stringhe_standard
            newcfg.parametri.t_sgancio_sub.Value = old_single.t_sgancio_sub
            newcfg.parametri.tempo_max_dati_off.value = old_single.tempo_max_dati_off
            newcfg.parametri.tempo_max_tx_dati.Value = old_single.tempo_max_tx_dati
            newcfg.parametri.tetto_sub.Value = old_single.tetto_sub
            newcfg.parametri.time_min_sc_port.value = old_single.time_min_sc_port
            newcfg.parametri.time_min_sc_subt.value = old_single.time_min_sc_subt
            newcfg.parametri.time_min_sc_toni.value = old_single.time_min_sc_toni
            ' The loop guard limits copying to old entries 1 to 25, which land at new positions 0
            ' to 24. Old Timer(0) is not copied.
            For long_counter = 1 To 26
                If long_counter < 26 Then
                    newcfg.Timer.Timer(long_counter - 1) = old_single.Timer(long_counter)
                End If
            Next
            newcfg.parametri.timer_ack_retry.value = old_single.timer_ack_retry
            newcfg.parametri.timer_antistrappo.Value = old_single.timer_antistrappo
            newcfg.parametri.tipo_chiusura_pacchetto.Value = old_single.tipo_chiusura_pacchetto
            newcfg.parametri.tipo_frontale.Value = old_single.tipo_frontale
            newcfg.parametri.condizione_invio_modem_in_spontaneo.Value = old_single.tipo_invio_modem_spontaneo
            newcfg.parametri.tipo_mod_fonia.Value = old_single.tipo_mod_fonia
            newcfg.parametri.tipo_mod_modem.Value = old_single.tipo_mod_modem
            ' Copies all three old tone-set bytes into the new collection, keyed "0" to "2".
            RiempiCollection(newcfg.parametri.Tone_Set, old_single.Tone_Set)
            newcfg.parametri.tras_filtro_high.Value = old_single.tras_filtro_high
            newcfg.parametri.tras_filtro_low.Value = old_single.tras_filtro_low
            newcfg.parametri.tras_preemissione.value = old_single.tras_preemissione
            newcfg.parametri.versione_file_cfg.value = old_single.versione_file_cfg
            newcfg.parametri.versione_firmware.Value = old_single.versione_firmware
            newcfg.parametri.vett_pot_max_10.Value = old_single.vett_pot_max_10
            newcfg.parametri.vett_pot_max_25.Value = old_single.vett_pot_max_25
            newcfg.parametri.vett_pot_med_10.Value = old_single.vett_pot_med_10
            newcfg.parametri.vett_pot_med_25.Value = old_single.vett_pot_med_25
            newcfg.parametri.vett_pot_min_10.Value = old_single.vett_pot_min_10
            newcfg.parametri.vett_pot_min_25.Value = old_single.vett_pot_min_25
            newcfg.parametri.visu_sempre_ch.Value = old_single.visu_sempre_ch
            newcfg.parametri.CanaliSeguonoGruppo.Value = old_single.CanaliSeguonoGruppo
            newcfg.parametri.visu_sms_pag_princ.Value = old_single.visu_sms_pag_princ
            newcfg.parametri.visualizzazione_rssi.Value = old_single.visualizzazione_rssi
            newcfg.parametri.volume_avvisi_acustici.Value = old_single.volume_avvisi_acustici
            newcfg.parametri.volume_avvisi_acustici_default.Value = old_single.volume_avvisi_acustici_default
            newcfg.parametri.volume_fonia.Value = old_single.volume_fonia
            newcfg.parametri.volume_fonia_default.Value = old_single.volume_fonia_default
            newcfg.parametri.volume_toni_selettivi.Value = old_single.volume_toni_selettivi
            newcfg.parametri.volume_toni_selettivi_default.Value = old_single.volume_toni_selettivi_default
            newcfg.parametri.vox.Value = old_single.vox
            newcfg.parametri.link_sergps_serdati.Value = old_single.link_sergps_serdati
            newcfg.parametri.bit_rate_ser_gps_interno.value = old_single.ser_3_bit_rate
            newcfg.parametri.bit_dati_ser_gps_interno.Value = old_single.ser_3_bit_dati
            newcfg.parametri.parita_ser_gps_interno.Value = old_single.ser_3_parita
            newcfg.parametri.bit_stop_ser_gps_interno.Value = old_single.ser_3_bit_stop
            newcfg.parametri.stringaGPSinterno = ConvertiArrayinStringaVisu(old_single.stringa_gps_int)
        Catch ex As Exception
            ControllaErrori("Sub ConvertiSingle of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Converts event records into the new events, analogue encoders and decoders, ETSI encoders
    ''' and decoders, display strings and sounds. The same record number can feed several of these,
    ''' so each record is re-read before its fields are used. Relies on old_single and
    ''' newcfg.parametri already being filled by ConvertiSingle.
    ''' </summary>
    Private Sub ConvertiEventi(ByRef newcfg As Parametri_Radio_Cassetto)
        Dim fine_ciclo As Boolean
        Dim long_counter As Long
        Dim long_counter1 As Long
        Dim tmp_str As String
        Dim bitciclo As Long
        Try
            ' Prepares 15 display slots before entries 0 to 14 are filled below.
            newcfg.visualizzazioni.inizializza(15)
            ' Event records 1 to 180 map one to one to newcfg.Eventi(1) to (180).
            For long_counter = 0 To 180 - 1
                bitciclo = 0
                If long_counter < 180 Then
                    Read_eventi(long_counter + 1)
                    newcfg.Eventi(long_counter + 1).Clearall()
                    For long_counter1 = 0 To 5
                        ' Finds the first nonzero action among the first six. For example, with
                        ' actions {0, 0, 7, …} the third sets bitciclo and copies the event code
                        ' and description. If all six are zero, the event stays cleared.
                        If old_eventi.azione(long_counter1) <> 0 And old_eventi.azione(long_counter1) Then
                            bitciclo = 255
                            newcfg.Eventi(long_counter + 1).evento = old_eventi.eventi
                            newcfg.Eventi(long_counter + 1).Descrizione = ConvertiArrayinStringaVisu(old_eventi.Descrizione)
                            Exit For
                        End If
                    Next
                    ' Copies all six action, timer and repeat triples, zeros included, but only
                    ' when a nonzero action was found above.
                    For long_counter1 = 0 To 5
                        If bitciclo <> 0 AndAlso long_counter1 < 6 Then
                            newcfg.Eventi(long_counter + 1).azione.Item(long_counter1) = old_eventi.azione(long_counter1)
                            newcfg.Eventi(long_counter + 1).Timer.Item(long_counter1) = old_eventi.Timer(long_counter1)
                            newcfg.Eventi(long_counter + 1).n_volte.Item(long_counter1) = old_eventi.n_volte(long_counter1)
                        End If
                    Next
                End If
            Next
            ' Records 1 to 31 are read in turn. Within each pass, the record index decides which
            ' new objects, if any, it feeds: encoders up to 18, decoders up to 16, ETSI encoders
            ' up to 14, ETSI decoders up to 12 and display slots up to 15.
            For long_counter = 0 To 30
                Read_eventi(long_counter + 1)
                If long_counter < 18 Then
                    If long_counter < 18 Then
                        newcfg.enc_analogici(long_counter + 1).Clearall()
                        ' Analogue encoders 1 to 16 come from event records 1 to 16 and copy 24
                        ' notes and durations each.
                        If long_counter < 16 Then
                            newcfg.enc_analogici(long_counter + 1).enc_sel_altoparlante.Value = old_eventi.enc_sel_altoparlante
                            newcfg.enc_analogici(long_counter + 1).enc_sel_condiz_di_invio.Value = old_eventi.enc_sel_condiz_di_invio
                            For long_counter1 = 0 To 23
                                If long_counter1 < 24 Then
                                    newcfg.enc_analogici(long_counter + 1).note.Item(long_counter1) = old_eventi.enc_sel_note(long_counter1)
                                    newcfg.enc_analogici(long_counter + 1).durata.Item(long_counter1) = old_eventi.enc_sel_durata_note(long_counter1)
                                End If
                            Next
                        ElseIf long_counter = 16 Then
                            ' Encoder 17 is built from the station encoder fields in the single
                            ' block, not from the event record.
                            newcfg.enc_analogici(long_counter + 1).enc_sel_altoparlante.Value = old_single.enc_sel_staz_altoparlante
                            newcfg.enc_analogici(long_counter + 1).enc_sel_condiz_di_invio.Value = old_single.enc_sel_staz_condiz_di_invio
                            For long_counter1 = 0 To 23
                                If long_counter1 < 24 Then
                                    newcfg.enc_analogici(long_counter + 1).note.Item(long_counter1) = old_single.enc_sel_staz_note(long_counter1)
                                    newcfg.enc_analogici(long_counter + 1).durata.Item(long_counter1) = old_single.enc_sel_staz_durata_note(long_counter1)
                                End If
                            Next
                        ElseIf long_counter = 17 Then
                            ' Encoder 18 uses the general encoder fields of the single block.
                            newcfg.enc_analogici(long_counter + 1).enc_sel_altoparlante.Value = old_single.enc_sel_altoparlante
                            newcfg.enc_analogici(long_counter + 1).enc_sel_condiz_di_invio.Value = old_single.enc_sel_condiz_di_invio
                            For long_counter1 = 0 To 23
                                If long_counter1 < 24 Then
                                    newcfg.enc_analogici(long_counter + 1).note.Item(long_counter1) = old_single.enc_sel_note(long_counter1)
                                    newcfg.enc_analogici(long_counter + 1).durata.Item(long_counter1) = old_single.enc_sel_durata_note(long_counter1)
                                End If
                            Next
                        End If
                    End If
                End If
                ' Analogue decoders 1 to 16 come from event records 1 to 16.
                If long_counter < 16 Then
                    If long_counter < 16 Then
                        newcfg.dec_analogici(long_counter + 1).Clearall()
                        newcfg.dec_analogici(long_counter + 1).lung_prima_nota_dec_sel.Value = old_eventi.lung_prima_nota_dec_sel
                        ' 0 stays 0, values above 18 collapse to 1, and others move up by one; for
                        ' example 5 becomes 6 and 19 becomes 1.
                        If old_eventi.ferma_cicli_enc_n = 0 Then
                            old_eventi.ferma_cicli_enc_n = 0
                        ElseIf old_eventi.ferma_cicli_enc_n > 18 Then
                            old_eventi.ferma_cicli_enc_n = 1
                        Else
                            old_eventi.ferma_cicli_enc_n = old_eventi.ferma_cicli_enc_n + 1
                        End If
                        newcfg.dec_analogici(long_counter + 1).ferma_cicli_enc_n.Value = old_eventi.ferma_cicli_enc_n
                        newcfg.dec_analogici(long_counter + 1).dec_sel_str = ConvertiArrayinStringaVisu(old_eventi.dec_sel_str)
                        ' Old note positions 1 to 22 become new positions 0 to 21. A value above
                        ' 33 is replaced by 0, and the first zero ends the sequence, so that note,
                        ' every later note and their durations are stored as 0. With old notes 3,
                        ' 40, 5 the result is 3, 0, 0.
                        fine_ciclo = False
                        For long_counter1 = 0 To 21
                            If old_eventi.dec_sel_note(long_counter1 + 1) > 33 Then
                                old_eventi.dec_sel_note(long_counter1 + 1) = 0
                            End If
                            If old_eventi.dec_sel_note(long_counter1 + 1) = 0 Then
                                fine_ciclo = True
                            End If
                            If fine_ciclo Then
                                old_eventi.dec_sel_note(long_counter1 + 1) = 0
                                old_eventi.dec_sel_durata_note(long_counter1 + 1) = 0
                            End If
                            If long_counter1 < 22 Then
                                newcfg.dec_analogici(long_counter + 1).note.Item(long_counter1) = old_eventi.dec_sel_note(long_counter1 + 1)
                                newcfg.dec_analogici(long_counter + 1).durata.Item(long_counter1) = old_eventi.dec_sel_durata_note(long_counter1 + 1)
                            End If
                        Next
                    End If
                End If
                ' ETSI encoders 1 to 12 come from event records 1 to 12, encoder 13 from the
                ' station fields of the single block and encoder 14 from its general ETSI fields.
                ' Six digits are taken for caller and called in each case.
                If long_counter < 14 Then
                    If long_counter < 14 Then
                        newcfg.enc_etsi(long_counter + 1).Clearall(newcfg.parametri)
                        If long_counter < 12 Then
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_attributo.Value = old_eventi.enc_etsi_attributo
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_condiz_di_invio.Value = old_eventi.enc_etsi_condiz_di_invio
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_let.Value = old_eventi.enc_etsi_let
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_seleziona_se_ShortData.Value = old_eventi.enc_etsi_seleziona_se_ShortData
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_stampa.Value = old_eventi.enc_etsi_stampa
                            RiempiCollectionEncDec(newcfg.enc_etsi(long_counter + 1).enc_etsi_chiamante, old_eventi.enc_etsi_chiamante, 6)
                            RiempiCollectionEncDec(newcfg.enc_etsi(long_counter + 1).enc_etsi_chiamato, old_eventi.enc_etsi_chiamato, 6)
                        ElseIf long_counter = 12 Then
                            ' Encoders 13 and 14 receive fixed attribute values, 56 and 10,
                            ' instead of a value from the file.
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_attributo.Value = 56
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_condiz_di_invio.Value = old_single.enc_etsi_staz_condiz_di_invio
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_let.Value = old_single.enc_etsi_staz_let
                            RiempiCollectionEncDec(newcfg.enc_etsi(long_counter + 1).enc_etsi_chiamante, old_single.enc_etsi_staz_chiamante, 6)
                            RiempiCollectionEncDec(newcfg.enc_etsi(long_counter + 1).enc_etsi_chiamato, old_single.enc_etsi_staz_chiamato, 6)
                        ElseIf long_counter = 13 Then
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_attributo.Value = 10
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_condiz_di_invio.Value = old_single.enc_etsi_condiz_di_invio
                            newcfg.enc_etsi(long_counter + 1).enc_etsi_let.Value = old_single.enc_etsi_let
                            RiempiCollectionEncDec(newcfg.enc_etsi(long_counter + 1).enc_etsi_chiamante, old_single.enc_etsi_chiamante, 6)
                            RiempiCollectionEncDec(newcfg.enc_etsi(long_counter + 1).enc_etsi_chiamato, old_single.enc_etsi_chiamato, 6)
                        End If
                        ' Depends on ConvertiSingle having already set the addressing type; with
                        ' type 1 the encoder is adapted through Adatta5Cifre.
                        If newcfg.parametri.etsi_tipo_indirizzamento.Value = 1 Then
                            newcfg.enc_etsi(long_counter + 1).Adatta5Cifre()
                        End If
                    End If
                End If
                ' ETSI decoders 1 to 12 come from event records 1 to 12. They are initialized with
                ' 6 digits before caller and called are written by position.
                If long_counter < 12 Then
                    If long_counter < 12 Then
                        newcfg.dec_etsi(long_counter + 1).inizializza(6, newcfg.parametri)
                        RiempiCollectionEncDec(newcfg.dec_etsi(long_counter + 1).dec_etsi_chiamante, old_eventi.dec_etsi_chiamante, 6)
                        RiempiCollectionEncDec(newcfg.dec_etsi(long_counter + 1).dec_etsi_chiamato, old_eventi.dec_etsi_chiamato, 6)
                        newcfg.dec_etsi(long_counter + 1).dec_etsi_str = ConvertiArrayinStringaVisu(old_eventi.dec_etsi_str)
                        newcfg.dec_etsi(long_counter + 1).dec_etsi_attributo.Value = old_eventi.dec_etsi_attributo
                        If newcfg.parametri.etsi_tipo_indirizzamento.Value = 1 Then
                            newcfg.dec_etsi(long_counter + 1).Adatta5Cifre()
                        End If
                    End If
                End If
                ' Event records 1 to 15 supply the two display strings for slots 0 to 14.
                If long_counter < 15 Then
                    If long_counter < 15 Then
                        newcfg.visualizzazioni.visualizzazione_I(long_counter) = ConvertiArrayinStringaVisu(old_eventi.visualizzazione_I)
                        newcfg.visualizzazioni.visualizzazione_S(long_counter) = ConvertiArrayinStringaVisu(old_eventi.visualizzazione_S)
                    End If
                End If
            Next

            ' Event records 51 to 54 feed sounds 1 to 4, and accoda_al_suono_succ is set to 0.
            ' Only the first two sound and duration pairs survive; later positions are zeroed.
            For long_counter = 1 To 4
                If long_counter <= 4 Then
                    Read_eventi(long_counter + 49 + 1)
                    newcfg.Suoni(long_counter).accoda_al_suono_succ.Value = 0
                    ' The guard limits processing to positions 0 to 8, so only nine sound and
                    ' duration pairs are stored for each of these sounds.
                    For long_counter1 = 0 To 9
                        If long_counter1 < 9 Then
                            tmp_str = CStr(long_counter1)
                            If long_counter1 > 1 Then
                                old_eventi.suono(long_counter1) = 0
                                old_eventi.durata_suono(long_counter1) = 0
                            End If
                            If long_counter1 = 9 Then
                                If old_eventi.suono(long_counter1) < 255 Then
                                    newcfg.Suoni(long_counter).accoda_al_suono_succ.Value = 0
                                Else
                                    newcfg.Suoni(long_counter).accoda_al_suono_succ.Value = 1
                                End If
                            Else
                                ' Sound values of 255 or more are stored as 0.
                                If old_eventi.suono(long_counter1) >= 255 Then
                                    old_eventi.suono(long_counter1) = 0
                                End If
                                newcfg.Suoni(long_counter).suono.Item(long_counter1) = old_eventi.suono(long_counter1)
                            End If
                            ' Durations of 22 or more are capped at 21; for example 30 becomes 21.
                            If old_eventi.durata_suono(long_counter1) >= 22 Then
                                old_eventi.durata_suono(long_counter1) = 21
                            End If
                            newcfg.Suoni(long_counter).durata_suono.Item(long_counter1) = old_eventi.durata_suono(long_counter1)
                        End If
                    Next
                End If
            Next
            ' Sounds 5 to 12 come from event records 1 to 8, after the four sounds above. These
            ' keep all nine positions rather than zeroing past the second.
            For long_counter = 0 To 7
                If long_counter < 8 Then
                    Read_eventi(long_counter + 1)
                    ' Any nonzero flag becomes 1, so 5 becomes 1.
                    If old_eventi.accoda_al_suono_succ = 0 Then
                        newcfg.Suoni(4 + long_counter + 1).accoda_al_suono_succ.Value = 0
                    Else
                        newcfg.Suoni(4 + long_counter + 1).accoda_al_suono_succ.Value = 1
                    End If
                    For long_counter1 = 0 To 9
                        If long_counter1 < 9 Then
                            tmp_str = CStr(long_counter1)

                            If old_eventi.suono(long_counter1) >= 255 Then
                                old_eventi.suono(long_counter1) = 0
                            End If

                            ' These items are addressed by the position's string key, while sounds
                            ' 1 to 4 are written by numeric position.
                            newcfg.Suoni(4 + long_counter + 1).suono.Item(tmp_str) = old_eventi.suono(long_counter1)

                            If old_eventi.durata_suono(long_counter1) >= 22 Then
                                old_eventi.durata_suono(long_counter1) = 21
                            End If

                            newcfg.Suoni(4 + long_counter + 1).durata_suono.Item(tmp_str) = old_eventi.durata_suono(long_counter1)
                        End If
                    Next
                End If
            Next
        Catch
            ControllaErrori("Sub ConvertiEventi of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Converts the multiple records into three tone sets, subtone tables, operational messages,
    ''' enable/disable associations, power tables, scanner group and priority marks on channels, and
    ''' menu entries. Each section reads its own range of records from 1 upward.
    ''' </summary>
    Private Sub ConvertiMultiple(ByRef newcfg As Parametri_Radio_Cassetto)
        Dim long_counter As Long
        Dim long_counter1 As Long
        Dim strTmp As String
        Dim ToneSetused As String
        Try
            For long_counter = 0 To 2
                If long_counter < 3 Then
                    ' A used tone set with old number n reads record n + 1, which is zero-based
                    ' record n; tone set 5, for example, starts at (5 + 750) * 640. An empty slot
                    ' falls back to records 2, 3 and 4 for slots 0, 1 and 2.
                    If UsedToneSet(long_counter) <> 255 Then
                        Read_multiple(UsedToneSet(long_counter) + 1)
                    Else
                        Read_multiple(long_counter + 2)
                    End If
                    newcfg.ToneSet(long_counter + 1).Clearall()
                    newcfg.ToneSet(long_counter + 1).durata_tone.Value = old_multiple.durata_tone
                    newcfg.ToneSet(long_counter + 1).name_toneset = ConvertiArrayinStringaVisu(old_multiple.name_toneset)
                    ' 18 stays as the note value when no flag bit is found in the 30 entries
                    ' below.
                    newcfg.ToneSet(long_counter + 1).nota_gruppo.Value = 18
                    newcfg.ToneSet(long_counter + 1).nota_ripetizione.Value = 18
                    ' The last flagged position wins. If entry 4 holds 3, both the repetition and
                    ' the group note become 4. If entries 2 and 9 both have bit 0 set, the group
                    ' note is 9.
                    For long_counter1 = 0 To UBound(old_multiple.nota_gr_rip)
                        If (old_multiple.nota_gr_rip(long_counter1) And 2) <> 0 Then
                            newcfg.ToneSet(long_counter + 1).nota_ripetizione.Value = long_counter1
                        End If
                        If (old_multiple.nota_gr_rip(long_counter1) And 1) <> 0 Then
                            newcfg.ToneSet(long_counter + 1).nota_gruppo.Value = long_counter1
                        End If
                    Next
                    ' After Clearall, the 30 tones are added keyed "0" to "29".
                    For long_counter1 = 0 To UBound(old_multiple.tone)
                        newcfg.ToneSet(long_counter + 1).tone.Add(old_multiple.tone(long_counter1), CStr(long_counter1))
                    Next
                End If
            Next
            ' Records 1 to 20 each supply entry 0 to 19 of both the decoder and the encoder
            ' subtone tables.
            For long_counter = 0 To 19
                Read_multiple(long_counter + 1)
                If long_counter < 20 Then
                    newcfg.SubtoniDecoder.Subtono(long_counter) = old_multiple.Sub_Decoder_Prog
                End If
                If long_counter < 20 Then
                    newcfg.SubtoniEncoder.Subtono(long_counter) = old_multiple.Sub_Encoder_Prog
                End If

            Next
            ' Record k + 1 holds the text for the name at MatrTMP(k). The text is placed at the
            ' first matching slot of the message table; names with no match are skipped.
            For long_counter = 0 To 103
                Read_multiple(long_counter + 1)
                strTmp = MatrTMP(long_counter)
                For long_counter1 = 0 To UBound(newcfg.MsgOperativi.Tabella_Strin)
                    If strTmp = newcfg.MsgOperativi.Tabella_Strin(long_counter1) Then
                        newcfg.MsgOperativi.stringa(long_counter1) = ConvertiArrayinStringaVisu(old_multiple.stringhe)
                        Exit For
                    End If
                Next
            Next
            ' Records 1 to 20 supply associations 1 to 20. Only the first 5 of the 10 enable and
            ' disable entries are copied.
            For long_counter = 0 To 19
                If long_counter < 20 Then
                    Read_multiple(long_counter + 1)
                    newcfg.AbilitaDisabilitaAss(long_counter + 1).evento_abil_disabil.Value = old_multiple.evento_abil_disabil
                    newcfg.AbilitaDisabilitaAss(long_counter + 1).descrizione_abilit_disabil_assoc = _
                    ConvertiArrayinStringaVisu(old_multiple.descrizione_abilit_disabil_assoc)
                    For long_counter1 = 0 To 4
                        If long_counter1 < 5 Then
                            newcfg.AbilitaDisabilitaAss(long_counter + 1).abilitaz_associaz_da_evento.Item(long_counter1) = _
                            old_multiple.abilitaz_associaz_da_evento(long_counter1)
                            newcfg.AbilitaDisabilitaAss(long_counter + 1).disabilitaz_associaz_da_evento.Item(long_counter1) = _
                            old_multiple.disabilitaz_associaz_da_evento(long_counter1)
                        End If
                    Next
                End If
            Next
            ' Both strings are cleared and then built one character per record: 8 records for the
            ' 10 W table and 21 for the 25 W table. Each byte becomes one character through Chr.
            newcfg.parametri.tab_imp_pot_25W = ""
            newcfg.parametri.tab_imp_pot_10W = ""
            For long_counter = 0 To 7
                Read_multiple(long_counter + 1)
                newcfg.parametri.tab_imp_pot_10W = newcfg.parametri.tab_imp_pot_10W & Chr(old_multiple.tab_imp_pot_10W)
            Next
            For long_counter = 0 To 20
                Read_multiple(long_counter + 1)
                newcfg.parametri.tab_imp_pot_25W = newcfg.parametri.tab_imp_pot_25W & Chr(old_multiple.tab_imp_pot_25W)
            Next
            Dim canali_associati As String
            Dim tmp_str As String

            For long_counter = 0 To 9
                canali_associati = canali_associati & Chr(0)
            Next

            ' Records 1 to 10 describe scanner groups 0 to 9. For each enabled channel whose bit
            ' is set in the group's raw string, the group's bit is written into that channel's
            ' ScannerGruppi string.
            For long_counter = 0 To 9
                tmp_str = ""
                Read_multiple(long_counter + 1)
                ' The raw converter keeps every byte, zeros included, so the bit positions tested
                ' by LeggiBitStringa line up with the stored bytes.
                tmp_str = ConvertiArrayinStringa(old_multiple.Gruppi_Scanner)
                For long_counter1 = 0 To 127
                    If long_counter1 < 128 Then
                        ' Starts from the channel's current groups, so marks from earlier groups
                        ' are kept when this group's mark is added.
                        canali_associati = newcfg.Canali(long_counter1 + 1).ScannerGruppi
                        If newcfg.Canali(long_counter1 + 1).canale_abilitato.Value = 1 Then
                            If LeggiBitStringa(tmp_str, long_counter1, 1) = 1 Then
                                ScriviBitStringa(canali_associati, long_counter, 1, 1)
                                ' For each matching channel, the group's bit is also written into
                                ' the ScannerPriorita of the priority channel, zero-based element
                                ' 0 plus one. Repeating this for several channels writes the same
                                ' bit again.
                                If old_multiple.CH_Scanner_Priorit(0) <> 255 Then
                                    ToneSetused = newcfg.Canali(old_multiple.CH_Scanner_Priorit(0) + 1).ScannerPriorita
                                    ScriviBitStringa(ToneSetused, long_counter, 1, 1)
                                    newcfg.Canali(old_multiple.CH_Scanner_Priorit(0) + 1).ScannerPriorita = ToneSetused
                                End If

                            End If
                        End If
                        ' Written back for every channel, including disabled or unmarked ones,
                        ' whose string is then unchanged.
                        newcfg.Canali(long_counter1 + 1).ScannerGruppi = canali_associati
                    End If
                Next
            Next
            ' Each of the 10 menu entries starts at 0 and is filled from records 1 to 10 through
            ' the Tab_Menu_Conversion to MatrMenu lookup.
            For long_counter = 0 To 9
                If long_counter < 10 Then
                    newcfg.MenuImpost.MenuImpostazioni(long_counter) = 0
                    Read_multiple(long_counter + 1)
                    ' 255 means no menu string. Otherwise the first entry whose conversion code
                    ' matches supplies the MatrMenu value; with no match the entry stays 0.
                    If old_multiple.Stringhe_Menu_Impostaz <> 255 Then
                        For long_counter1 = 0 To newcfg.MenuImpost.MatrMenu.GetUpperBound(0)
                            If newcfg.MenuImpost.Tab_Menu_Conversion(long_counter1) = old_multiple.Stringhe_Menu_Impostaz Then
                                newcfg.MenuImpost.MenuImpostazioni(long_counter) = newcfg.MenuImpost.MatrMenu(long_counter1)
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        Catch
            ControllaErrori("Sub ConvertiMultiple of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Builds text from bytes up to, but not including, the first 0 or 0xFF. For example, {65, 66,
    ''' 0, 67} gives "AB". An empty result is returned if the first byte is a terminator.
    ''' </summary>
    Private Function ConvertiArrayinStringaVisu(ByVal a() As Byte) As String
        Try
            Dim long_counter As Long
            Dim tmp_stringa As String = ""
            For long_counter = 0 To UBound(a)
                If a(long_counter) <> 0 And a(long_counter) <> &HFF Then
                    tmp_stringa = tmp_stringa & Chr(a(long_counter))
                Else
                    Exit For
                End If
            Next
            Return tmp_stringa
        Catch
            ' After reporting, the function falls through and returns Nothing.
            ControllaErrori("Function ConvertiArrayinStringaVisu of Module ImpOCfDos")
        End Try
    End Function
    ''' <summary>
    ''' Turns every byte into a character with Chr, zeros included, so the length always equals the
    ''' array length. Used where positions matter, such as bit lookups.
    ''' </summary>
    Private Function ConvertiArrayinStringa(ByVal a() As Byte) As String
        Dim long_counter As Long
        Dim tmp_stringa As String
        Try
            For long_counter = 0 To a.GetUpperBound(0)
                tmp_stringa = tmp_stringa & Chr(a(long_counter))
            Next
            Return tmp_stringa
        Catch
            ControllaErrori("Function ConvertiArrayinStringa of Module ImpOCfDos")
        End Try
    End Function
    ''' <summary>
    ''' Clears the target collection and adds each byte keyed by its index as a string, "0", "1" and
    ''' so on, so the keys follow array order.
    ''' </summary>
    Private Sub RiempiCollection(ByRef Final As CollectionRENRILIO, ByRef orig() As Byte)
        Try
            Dim long_counter As Long
            Final.Clearall()
            For long_counter = 0 To UBound(orig)
                Final.Add(orig(long_counter), CStr(long_counter))
            Next
        Catch
            ControllaErrori("Sub RiempiCollection of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the first num_val bytes into existing items by position instead of adding new ones.
    ''' Each call here is preceded by Clearall or inizializza on the owner object.
    ''' </summary>
    Private Sub RiempiCollectionEncDec(ByRef Final As CollectionRENRILIO, ByRef orig() As Byte, ByVal num_val As Integer)
        Dim i As Long
        Try
            For i = 0 To num_val - 1
                If orig(i) = 0 Then
                    Final.Item(i) = 0
                Else
                    Final.Item(i) = orig(i)
                End If
            Next
        Catch
            ControllaErrori("Sub RiempiCollectionEncDec of Module ImpOCfDos")
        End Try
    End Sub

    ''' <summary>
    ''' Copies orig into Final element by element over orig's bounds. Final must be at least as long
    ''' as orig, or the copy stops with an error that is passed to ControllaErrori.
    ''' </summary>
    Private Sub CopiaArrayLong(ByRef Final() As Long, ByRef orig() As Long)
        Try
            For long_counter As Long = 0 To UBound(orig)
                Final(long_counter) = orig(long_counter)
            Next
        Catch
            ControllaErrori("Sub CopiaArrayLong of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Scans all 128 channel records and collects up to three distinct nonzero tone-set numbers in
    ''' first-seen order. For example, channels using 0, 5, 5, 2, 7, 9 give {5, 2, 7}, and 9 is
    ''' dropped because no slot is left.
    ''' </summary>
    Private Sub CaricaToneSetUsati()
        Dim val_usato As Boolean
        Try
            ' 255 marks a free slot, and the matching and filling below both rely on this value.
            UsedToneSet(0) = 255
            UsedToneSet(1) = 255
            UsedToneSet(2) = 255
            For long_counter As Long = 0 To 127
                Read_Canali(long_counter + 1)
                val_usato = False
                For long_counter1 As Long = 0 To 2
                    If UsedToneSet(long_counter1) = old_canali.Tone_Set Then
                        val_usato = True
                        Exit For
                    End If
                Next
                ' Only numbers not yet stored and not 0 take a free slot. A channel value of 255
                ' matches a free slot above and is therefore never stored.
                If val_usato = False And old_canali.Tone_Set <> 0 Then
                    For long_counter1 As Long = 0 To 2
                        If UsedToneSet(long_counter1) = 255 Then
                            UsedToneSet(long_counter1) = old_canali.Tone_Set
                            Exit For
                        End If
                    Next
                End If
            Next
        Catch
            ControllaErrori("Sub CaricaToneSetUsati of Module ImpOCfDos")
        End Try
    End Sub
    ''' <summary>
    ''' Allocates every array field of the four record structures with upper bound count - 1, so
    ''' each one holds exactly the count its Read_* decoder consumes; display_1(39), for example,
    ''' holds the 40 bytes read in Read_Canali. It must run before the first read.
    ''' </summary>
    Private Function RedimOldstrutt()
        ReDim old_canali.display_1(39)
        ReDim old_canali.display_2(3)
        ReDim old_canali.Associazione(255)
        ReDim old_canali.resto_canali(288)
        'Eventi
        ReDim old_eventi.azione(19)
        ReDim old_eventi.Timer(19)
        ReDim old_eventi.n_volte(19)
        ReDim old_eventi.Descrizione(19)
        ReDim old_eventi.enc_sel_note(29)
        ReDim old_eventi.enc_sel_durata_note(29)
        ReDim old_eventi.dec_sel_note(29)
        ReDim old_eventi.dec_sel_durata_note(29)
        ReDim old_eventi.dec_sel_str(24)
        ReDim old_eventi.visualizzazione_S(29)
        ReDim old_eventi.visualizzazione_I(29)
        ReDim old_eventi.enc_etsi_chiamato(14)
        ReDim old_eventi.enc_etsi_chiamante(14)
        ReDim old_eventi.dec_etsi_chiamato(14)
        ReDim old_eventi.dec_etsi_chiamante(14)
        ReDim old_eventi.dec_etsi_str(24)
        ReDim old_eventi.suono(29)
        ReDim old_eventi.durata_suono(29)
        ReDim old_eventi.resto_evpc(90)
        'Single
        ReDim old_single.cliente_s(22)
        ReDim old_single.cliente_i(16)
        ReDim old_single.programmer(14)
        ReDim old_single.i(9)
        ReDim old_single.j(9)
        ReDim old_single.q(9)
        ReDim old_single.k(9)
        ReDim old_single.l(9)
        ReDim old_single.m(9)
        ReDim old_single.n(9)
        ReDim old_single.w(9)
        ReDim old_single.Timer(99)
        ReDim old_single.parametri(99)
        ReDim old_single.Password(4)
        ReDim old_single.enc_sel_note(29)
        ReDim old_single.enc_sel_durata_note(29)
        ReDim old_single.enc_etsi_chiamato(14)
        ReDim old_single.enc_etsi_chiamante(14)
        ReDim old_single.enc_sel_staz_note(29)
        ReDim old_single.enc_sel_staz_durata_note(29)
        ReDim old_single.enc_etsi_staz_chiamato(14)
        ReDim old_single.enc_etsi_staz_chiamante(14)
        ReDim old_single.Configurazione(22)
        ReDim old_single.Tone_Set(2)
        ReDim old_single.buff0(199)
        ReDim old_single.buff1(129)
        ReDim old_single.buff2(39)
        ReDim old_single.buff3(39)
        ReDim old_single.monitor_encoder(39)
        ReDim old_single.stringa_gps(19)
        ReDim old_single.nome_firmware(19)
        ReDim old_single.nome_cliente_int(40)
        ReDim old_single.codice_adhoc(8)
        ReDim old_single.stringa_gps_int(5)
        ReDim old_single.resto_ult(48)
        'Multiple
        ReDim old_multiple.name_toneset(7)
        ReDim old_multiple.tone(29)
        ReDim old_multiple.nota_gr_rip(29)
        ReDim old_multiple.file(11)
        ReDim old_multiple.agenda(9)
        ReDim old_multiple.stringhe(20)
        ReDim old_multiple.abilitaz_associaz_da_evento(9)
        ReDim old_multiple.disabilitaz_associaz_da_evento(9)
        ReDim old_multiple.descrizione_abilit_disabil_assoc(19)
        ReDim old_multiple.Gruppi_Scanner(19)
        ReDim old_multiple.CH_Scanner_Priorit(9)
        ReDim old_multiple.resto_ult_1(448)
    End Function

End Module
