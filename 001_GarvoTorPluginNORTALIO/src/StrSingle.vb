' Holds one radio's single-valued settings with their defaults, and moves them between a
' name/value DataSet table (SalvaLeggiDBSingle) and an S-record memory map (WriteReadSrecord),
' with ControllaValidita checking them against the channel list and the two Compatibilita methods
' normalising flags after loading. The band value is the centre of shared state: the banda
' property and Clearall call CambioBanda, which rebuilds the two power-table strings from the
' per-band byte tables and resets the three minimum scan times, so band must be set before those
' fields are loaded or they get overwritten. On an S-record write, extra tables are derived from
' the deviation settings through the lookup arrays LevelEncRms, LevelSubRms, DeviazioneSub and
' NewAmpiezzaToni, and a few values are scaled by 10 or inverted, with the read path undoing that.
' Most methods catch exceptions, report them through Program.ControllaErrori and carry on instead
' of letting them propagate.
Option Strict Off
Option Explicit On

Imports System.Math
Public Class StrSingle
    ''' <summary>
    ''' Source of the 10W power string for band 2 in CambioBanda, which copies indices 0 to 7 one
    ''' character per byte. With all eight entries at zero, band 2 yields eight Chr(0) characters in
    ''' tab_imp_pot_10W. The array must keep at least eight entries, because the copy loop has no
    ''' bounds check of its own.
    ''' </summary>
    Dim tabella_potenza_uhf_10W() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
    ''' <summary>
    ''' Band-2 source for the 25W power string. CambioBanda refers to it as tabella_potenza_uhf_25W,
    ''' which is the same field because Visual Basic names ignore case. It is copied as indices 0 to
    ''' 20, so it must keep 21 entries, matching the 21-character fix_table_pot_25 field written by
    ''' WriteReadSrecord. Index 20 is also the default of vett_pot_max_25.
    ''' </summary>
    Dim Tabella_Potenza_UHF_25W() As Byte = {147, _
                                             138, _
                                             129, _
                                             120, _
                                             111, _
                                             102, _
                                             96, _
                                             90, _
                                             85, _
                                             79, _
                                             73, _
                                             68, _
                                             63, _
                                             58, _
                                             52, _
                                             47, _
                                             42, _
                                             37, _
                                             32, _
                                             27, _
                                             22}
    ''' <summary>
    ''' Band-0 source for the 8-character 10W power string, copied by CambioBanda as indices 0 to 7.
    ''' Eight entries line up with vett_pot_max_10 defaulting to 7, the last valid index.
    ''' </summary>
    Dim Tabella_Potenza_VHF_L_10W() As Byte = {80, 70, 60, 54, 48, 42, 36, 30}
    ''' <summary>
    ''' Band-0 source for the 21-character 25W power string, copied as indices 0 to 20. Like the
    ''' other 25W tables it falls step by step and ends at 22.
    ''' </summary>
    Dim Tabella_Potenza_VHF_L_25W() As Byte = {175, _
                                               165, _
                                               155, _
                                               145, _
                                               135, _
                                               125, _
                                               118, _
                                               111, _
                                               104, _
                                               98, _
                                               91, _
                                               84, _
                                               77, _
                                               70, _
                                               63, _
                                               56, _
                                               50, _
                                               43, _
                                               36, _
                                               29, _
                                               22}
    ''' <summary>
    ''' Band-1 source for the 10W power string. It has the same eight values as the band-0 table, so
    ''' switching between bands 0 and 1 leaves tab_imp_pot_10W unchanged.
    ''' </summary>
    Dim Tabella_Potenza_VHF_H_10W() As Byte = {80, 70, 60, 54, 48, 42, 36, 30}
    ''' <summary>
    ''' Band-1 source for the 25W power string, copied as indices 0 to 20. Clearall leaves the band
    ''' at 1, so these are the default power bytes a fresh instance holds.
    ''' </summary>
    Dim Tabella_Potenza_VHF_H_25W() As Byte = {154, _
                                               144, _
                                               135, _
                                               126, _
                                               117, _
                                               108, _
                                               103, _
                                               97, _
                                               92, _
                                               86, _
                                               81, _
                                               75, _
                                               69, _
                                               63, _
                                               58, _
                                               52, _
                                               46, _
                                               40, _
                                               34, _
                                               28, _
                                               22}
    ''' <summary>
    ''' Maps sensibilita (used as an index 0 to 28) to the byte written at "pot_prova", and is
    ''' searched backwards on read to recover the index. Example: the default sensibilita 16 writes
    ''' 25. Some values repeat (0 at indices 0 to 3, 34 at 21 and 22, 38 at 25 and 26), so a read
    ''' cannot tell those indices apart. The index recovered is whatever CercaCarattereInArray
    ''' returns for the first match it reports.
    ''' </summary>
    Private TabellaMicr() As Byte = {0, 0, 0, 0, 2, 4, 6, 8, 10, 12, 14, 17, 18, 20, 22, 24, 25, 27, 30, 32, 33, 34, 34, 36, 37, 38, 38, 39, 40}
    ''' <summary>
    ''' Ascending amplitude thresholds, 255 entries with entry i equal to about (i+1)×3.3/255
    ''' (0.0129 at index 0, 3.3 at index 254). CalcolaAmpiezzaToni and CalcolaAmpiezzaSubtoni scan
    ''' it for the first entry greater than a computed amplitude and emit that index as a character.
    ''' Because the scan stops one short of the upper bound, inserting or removing entries shifts
    ''' every emitted code.
    ''' </summary>
    Public NewAmpiezzaToni() As Single = {0.0129, _
                          0.0259, _
                          0.0388, _
                          0.0518, _
                          0.0647, _
                          0.0776, _
                          0.0906, _
                          0.1035, _
                          0.1165, _
                          0.1294, _
                          0.1424, _
                          0.1553, _
                          0.1682, _
                          0.1812, _
                          0.1941, _
                          0.2071, _
                          0.22, _
                          0.2329, _
                          0.2459, _
                          0.2588, _
                          0.2718, _
                          0.2847, _
                          0.2976, _
                          0.3106, _
                          0.3235, _
                          0.3365, _
                          0.3494, _
                          0.3624, _
                          0.3753, _
                          0.3882, _
                          0.4012, _
                          0.4141, _
                          0.4271, _
                          0.44, _
                          0.4529, _
                          0.4659, _
                          0.4788, _
                          0.4918, _
                          0.5047, _
                          0.5176, _
                          0.5306, _
                          0.5435, _
                          0.5565, _
                          0.5694, _
                          0.5824, _
                          0.5953, _
                          0.6082, _
                          0.6212, _
                          0.6341, _
                          0.6471, _
                          0.66, _
                          0.6729, _
                          0.6859, _
                          0.6988, _
                          0.7118, _
                          0.7247, _
                          0.7376, _
                          0.7506, _
                          0.7635, _
                          0.7765, _
                          0.7894, _
                          0.8024, _
                          0.8153, _
                          0.8282, _
                          0.8412, _
                          0.8541, _
                          0.8671, _
                          0.88, _
                          0.8929, _
                          0.9059, _
                          0.9188, _
                          0.9318, _
                          0.9447, _
                          0.9576, _
                          0.9706, _
                          0.9835, _
                          0.9965, _
                          1.0094, _
                          1.0224, _
                          1.0353, _
                          1.0482, _
                          1.0612, _
                          1.0741, _
                          1.0871, _
                          1.1, _
                          1.1129, _
                          1.1259, _
                          1.1388, _
                          1.1518, _
                          1.1647, _
                          1.1776, _
                          1.1906, _
                          1.2035, _
                          1.2165, _
                          1.2294, _
                          1.2424, _
                          1.2553, _
                          1.2682, _
                          1.2812, _
                          1.2941, _
                          1.3071, _
                          1.32, _
                          1.3329, _
                          1.3459, _
                          1.3588, _
                          1.3718, _
                          1.3847, _
                          1.3976, _
                          1.4106, _
                          1.4235, _
                          1.4365, _
                          1.4494, _
                          1.4624, _
                          1.4753, _
                          1.4882, _
                          1.5012, _
                          1.5141, _
                          1.5271, _
                          1.54, _
                          1.5529, _
                          1.5659, _
                          1.5788, _
                          1.5918, _
                          1.6047, _
                          1.6176, _
                          1.6306, _
                          1.6435, _
                          1.6565, _
                          1.6694, _
                          1.6824, _
                          1.6953, _
                          1.7082, _
                          1.7212, _
                          1.7341, _
                          1.7471, _
                          1.76, _
                          1.7729, _
                          1.7859, _
                          1.7988, _
                          1.8118, _
                          1.8247, _
                          1.8376, _
                          1.8506, _
                          1.8635, _
                          1.8765, _
                          1.8894, _
                          1.9024, _
                          1.9153, _
                          1.9282, _
                          1.9412, _
                          1.9541, _
                          1.9671, _
                          1.98, _
                          1.9929, _
                          2.0059, _
                          2.0188, _
                          2.0318, _
                          2.0447, _
                          2.0576, _
                          2.0706, _
                          2.0835, _
                          2.0965, _
                          2.1094, _
                          2.1224, _
                          2.1353, _
                          2.1482, _
                          2.1612, _
                          2.1741, _
                          2.1871, _
                          2.2, _
                          2.2129, _
                          2.2259, _
                          2.2388, _
                          2.2518, _
                          2.2647, _
                          2.2776, _
                          2.2906, _
                          2.3035, _
                          2.3165, _
                          2.3294, _
                          2.3424, _
                          2.3553, _
                          2.3682, _
                          2.3812, _
                          2.3941, _
                          2.4071, _
                          2.42, _
                          2.4329, _
                          2.4459, _
                          2.4588, _
                          2.4718, _
                          2.4847, _
                          2.4976, _
                          2.5106, _
                          2.5235, _
                          2.5365, _
                          2.5494, _
                          2.5624, _
                          2.5753, _
                          2.5882, _
                          2.6012, _
                          2.6141, _
                          2.6271, _
                          2.64, _
                          2.6529, _
                          2.6659, _
                          2.6788, _
                          2.6918, _
                          2.7047, _
                          2.7176, _
                          2.7306, _
                          2.7435, _
                          2.7565, _
                          2.7694, _
                          2.7824, _
                          2.7953, _
                          2.8082, _
                          2.8212, _
                          2.8341, _
                          2.8471, _
                          2.86, _
                          2.8729, _
                          2.8859, _
                          2.8988, _
                          2.9118, _
                          2.9247, _
                          2.9376, _
                          2.9506, _
                          2.9635, _
                          2.9765, _
                          2.9894, _
                          3.0024, _
                          3.0153, _
                          3.0282, _
                          3.0412, _
                          3.0541, _
                          3.0671, _
                          3.08, _
                          3.0929, _
                          3.1059, _
                          3.1188, _
                          3.1318, _
                          3.1447, _
                          3.1576, _
                          3.1706, _
                          3.1835, _
                          3.1965, _
                          3.2094, _
                          3.2224, _
                          3.2353, _
                          3.2482, _
                          3.2612, _
                          3.2741, _
                          3.2871, _
                          3.3}
    ''' <summary>
    ''' Indexed by deviazione_encoder/100 rounded with CInt. It has 51 entries (indices 0 to 50), so
    ''' encoder deviations that round past index 50 throw and are reported by CalcolaAmpiezzaToni.
    ''' Example: the default 3000 gives index 30 and value 305. The last six entries are all 870, so
    ''' indices 45 to 50 produce the same amplitude code.
    ''' </summary>
    Public LevelEncRms() As Single = {0, _
                          10, _
                          20, _
                          30, _
                          40, _
                          50, _
                          55, _
                          65, _
                          75, _
                          85, _
                          95, _
                          105, _
                          115, _
                          125, _
                          135, _
                          150, _
                          160, _
                          170, _
                          180, _
                          190, _
                          200, _
                          215, _
                          225, _
                          235, _
                          245, _
                          255, _
                          265, _
                          275, _
                          285, _
                          295, _
                          305, _
                          315, _
                          325, _
                          340, _
                          370, _
                          410, _
                          430, _
                          460, _
                          500, _
                          530, _
                          560, _
                          600, _
                          660, _
                          710, _
                          790, _
                          870, _
                          870, _
                          870, _
                          870, _
                          870, _
                          870}
    ''' <summary>
    ''' Twenty entries indexed directly by the deviazione_subtono value in CalcolaAmpiezzaSubtoni.
    ''' It runs in step with DeviazioneSub, so index n here and index n there describe the same
    ''' setting. Example: the default index 9 reads 530.
    ''' </summary>
    Public LevelSubRms() As Single = {0, _
                           70, _
                           120, _
                           170, _
                           240, _
                           300, _
                           360, _
                           420, _
                           470, _
                           530, _
                           590, _
                           650, _
                           700, _
                           760, _
                           830, _
                           890, _
                           950, _
                           1000, _
                           1060, _
                           1120}
    ''' <summary>
    ''' Parallel to LevelSubRms with 20 entries, indices 0 to 19. CalcolaAmpiezzaSubtoni uses the
    ''' entry only to pick a branch: 0 selects LevelSubRms(0), and a value from 100 to 1000 selects
    ''' LevelSubRms at the same index. A deviazione_subtono of 20 or more is out of range and throws
    ''' inside the Try.
    ''' </summary>
    Public DeviazioneSub() As Integer = {0, _
                              100, _
                              150, _
                              200, _
                              250, _
                              300, _
                              350, _
                              400, _
                              450, _
                              500, _
                              550, _
                              600, _
                              650, _
                              700, _
                              750, _
                              800, _
                              850, _
                              900, _
                              950, _
                              1000}
    'pagmodem
    Public ferma_retry_ser1 As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Default 2 from Clearall. It is the first field that SalvaLeggiDBSingle transfers, and it is
    ''' stored as a single byte under the same name in the S-record.
    ''' </summary>
    Public tipo_frontale As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Two-byte value moved with ScriviLeggiShort. Clearall sets it to 50, and it is transferred
    ''' without scaling in both the DataSet and the S-record.
    ''' </summary>
    Public preset_timer_let_coda_etsi As UnsignedShort = New UnsignedShort()
    Public PRESET_TIMER_AUDIO_NO_CODA As UnsignedChar = New UnsignedChar()
    '---------------
    'pagrandom
    Public tetto_sub As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' This group of decoder settings is copied byte for byte to S-record entries. Most entries
    ''' share the field name, but timer_antistrappo maps to "preset_timer_random_sub", and the last
    ''' three use the upper-case names PERCENTUALE_ERRORE_LUNGHEZZA_TONI,
    ''' DIVISORE_TEMPO_DECREMENTO_NOTA and SOGLIA_DECODIFICA_NOTA. Renaming a field therefore does
    ''' not change the map key.
    ''' </summary>
    Public soglia_aggancio As UnsignedChar = New UnsignedChar()
    Public incr_aggancio As UnsignedChar = New UnsignedChar()
    Public incr_doppio As UnsignedChar = New UnsignedChar()
    Public incr_singolo As UnsignedChar = New UnsignedChar()
    Public incr_media As UnsignedChar = New UnsignedChar()
    Public decremento_sub As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' These two are 16-bit values (defaults 1013 and 1017), moved with ScriviLeggiShort rather
    ''' than ScriviLeggiByte like their neighbours.
    ''' </summary>
    Public perc_stretta As UnsignedShort = New UnsignedShort()
    Public perc_larga As UnsignedShort = New UnsignedShort()
    Public t_sgancio_sub As UnsignedChar = New UnsignedChar()
    Public timer_antistrappo As UnsignedChar = New UnsignedChar()
    Public elementi_media As UnsignedChar = New UnsignedChar()
    Public percentuale_err_lung_toni As UnsignedChar = New UnsignedChar()
    Public divisore_tempo_decremento_note As UnsignedChar = New UnsignedChar()
    Public soglia_decodifica_nota As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Clearall does not set these three directly; CambioBanda gives them 230, 300 and 130 for
    ''' every band. WriteReadSrecord stores each divided by 10 and multiplies by 10 on read. CLng
    ''' rounds halves to even, so 235 is written as 24 and reads back as 240.
    ''' </summary>
    Public time_min_sc_port As UnsignedShort = New UnsignedShort()
    Public time_min_sc_subt As UnsignedShort = New UnsignedShort()
    Public time_min_sc_toni As UnsignedShort = New UnsignedShort()
    ''' <summary>
    ''' Character strings built by CambioBanda, one character per table byte: 21 for 25W and 8 for
    ''' 10W, matching the S-record field lengths. SalvaLeggiDBSingle handles them after banda, so
    ''' tables saved in the DataSet replace the ones the band change just built.
    ''' </summary>
    Public tab_imp_pot_25W As String
    Public tab_imp_pot_10W As String
    '--------------
    'pagtastiera
    Public contrasto_lcd As UnsignedChar = New UnsignedChar()
    '--------------
    'pageeprom
    Public i As String 'identificativo dell'utente 1
    ''' <summary>
    ''' Together with the field above, these eight strings are set to eight Chr(0) each by Clearall.
    ''' WriteReadSrecord transfers them in the order i, j, q, k, l, m, n, w into consecutive 8-byte
    ''' slots starting at "identificazione_utente", so the S-record order is fixed by the code
    ''' sequence, not by the names.
    ''' </summary>
    Public j As String 'identificativo dell'utente 2
    Public q As String 'identificativo dell'utente 3
    Public k As String 'identificativo dell'utente 4
    Public l As String 'identificativo dell'utente 5
    Public m As String 'identificativo dell'utente 6
    Public n As String 'identificativo dell'utente 7
    Public w As String 'identificativo dell'utente 8
    ''' <summary>
    ''' Stored in the S-record under "const_PMDTF". Whenever it is non-zero, both compatibility
    ''' methods force invio_pacchetto_modem to 1.
    ''' </summary>
    Public modem_etsi_o_trasp As UnsignedChar = New UnsignedChar()
    Public baud_rate_modem As UnsignedChar = New UnsignedChar() 'velocita' modem
    Public etsi_tipo_indirizzamento As UnsignedChar = New UnsignedChar()
    Public country_code As UnsignedChar = New UnsignedChar() 'country code
    Public hagelbarger As UnsignedChar = New UnsignedChar()
    Public condizione_invio_modem_in_spontaneo As UnsignedChar = New UnsignedChar()
    Public invio_pacchetto_modem As UnsignedChar = New UnsignedChar() 'lunghezza pacchetto modem
    ''' <summary>
    ''' Both compatibility methods collapse any non-zero value to 1, so only 0 and 1 survive a load.
    ''' </summary>
    Public etsi_dec_o_hex As UnsignedChar = New UnsignedChar()
    '1 : il baco viene salvato in esadecimale
    '0 : il baco viene salvato in decimale
    Public bit_frame_start_trasp As UnsignedChar = New UnsignedChar()
    Public bit_frame_end_trasp As UnsignedChar = New UnsignedChar()
    Public bit_frame_trasp As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Two-byte value, default 1500, stored in the S-record under "time_let_pmdtf" with no scaling,
    ''' unlike the time values that are divided by 10.
    ''' </summary>
    Public tras_preemissione As UnsignedShort = New UnsignedShort() 'tempo di preemissione pmdtf
    Public tempo_max_tx_dati As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Written to "preset_tempo_max_2_pack" as value/10 and read back ×10, with the same
    ''' half-to-even rounding as the scan times (for example, 1005 → 100 → 1000).
    ''' </summary>
    Public tempo_max_dati_off As UnsignedShort = New UnsignedShort()
    '-----------------
    'pagparametri
    Public deviazione_encoder As UnsignedShort = New UnsignedShort() 'deviazione di frequenza encoder
    ''' <summary>
    ''' Both deviation fields sit in one S-record block. deviazione_encoder is written as the short
    ''' at "deviazione", and this field is written at that address plus 2, so the two must stay
    ''' adjacent in the map. This value is used as an index 0 to 19 into DeviazioneSub and
    ''' LevelSubRms, default 9.
    ''' </summary>
    Public deviazione_subtono As UnsignedShort = New UnsignedShort() 'deviazione di frequenza subtono
    ''' <summary>
    ''' Stored inverted in the S-record. On write, 0 becomes 255 and any other value becomes 0. On
    ''' read, 0 becomes 1 and any non-zero byte becomes 0. Round trips: 0 → 255 → 0 and 1 → 0 → 1; a
    ''' value such as 2 comes back as 1.
    ''' </summary>
    Public tipo_mod_fonia As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Index into TabellaMicr, valid from 0 to 28 (default 16). A larger value throws during an
    ''' S-record write and is reported, and the fields after it in WriteReadSrecord are not
    ''' transferred.
    ''' </summary>
    Public sensibilita As UnsignedChar = New UnsignedChar()
    Public CompressoreMicEnable As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' 16-bit serial speed (default 9600), moved as a short under "baud_rate_ser2". In the DataSet
    ''' the parity, stop and handshake fields use the "_ser2" names instead of the field names.
    ''' </summary>
    Public ser_bit_rate As UnsignedShort = New UnsignedShort()
    Public ser_bit_dati As UnsignedChar = New UnsignedChar()
    Public ser_parita As UnsignedChar = New UnsignedChar()
    Public ser_bit_stop As UnsignedChar = New UnsignedChar()
    Public ser_controllo_di_flusso As UnsignedChar = New UnsignedChar() 'handshake serial
    Public tras_filtro_high As UnsignedChar = New UnsignedChar()
    Public tras_filtro_low As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Stored under "mode_ser2" in the S-record. It sits with max_byte ("n_caratteri_invio") and
    ''' carattere_ascii ("car_invio_ser2", default 13).
    ''' </summary>
    Public tipo_chiusura_pacchetto As UnsignedChar = New UnsignedChar() 'modo
    Public max_byte As UnsignedChar = New UnsignedChar()
    Public carattere_ascii As UnsignedChar = New UnsignedChar() 'newstp2
    ''' <summary>
    ''' Defaults to "GPGGA". WriteReadSrecord pads it to 5 characters and converts the padding for
    ''' the fixed 5-byte "ini_gps" field, then converts it back to spaces so the in-memory string
    ''' keeps its padding.
    ''' </summary>
    Public stringa_gps As String
    Public link_sergps_serdati As UnsignedChar = New UnsignedChar() 'se e' diverso da zero il gps ha la priorita' sulla comunicazione dati
    Public bit_rate_ser_gps_interno As UnsignedShort = New UnsignedShort()
    Public bit_dati_ser_gps_interno As UnsignedChar = New UnsignedChar()
    Public parita_ser_gps_interno As UnsignedChar = New UnsignedChar()
    Public bit_stop_ser_gps_interno As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Handled exactly like stringa_gps but written to the 5-byte "stringaGPSinterno" entry. Its
    ''' serial settings default to 4800 bit/s, 8 data bits, parity 0 and 1 stop bit.
    ''' </summary>
    Public stringaGPSinterno As String
    ''' <summary>
    ''' These front-panel states are stored in the S-record under "*_start" names, for example
    ''' "monitor_seletsi_start", "auxA_start" and "visu_RSSI_start". Only the DataSet uses the field
    ''' names.
    ''' </summary>
    Public monitor_sel_etsi As UnsignedChar = New UnsignedChar()
    Public monitor_totale As UnsignedChar = New UnsignedChar()
    Public alarm_out As UnsignedChar = New UnsignedChar()
    Public aux_out_a As UnsignedChar = New UnsignedChar()
    Public aux_out_b As UnsignedChar = New UnsignedChar()
    Public visualizzazione_rssi As UnsignedChar = New UnsignedChar()
    Public scanner As UnsignedChar = New UnsignedChar()
    Public vox As UnsignedChar = New UnsignedChar()
    Public led_sel_segue_monitor As UnsignedChar = New UnsignedChar()
    Public visu_sms_pag_princ As UnsignedChar = New UnsignedChar()
    '-----------------
    'pagmenu
    Public scanner_subtono As UnsignedChar = New UnsignedChar()
    Public visu_sempre_ch As UnsignedChar = New UnsignedChar()
    Public CanaliSeguonoGruppo As UnsignedChar = New UnsignedChar()
    Public abilita_gestione_targa As UnsignedChar = New UnsignedChar() 'variabile utilizzata se l'impianto bifrequenza e' controllando la targa quando si manda in rx.
    Public riproponi_targa As UnsignedChar = New UnsignedChar()
    Public newstop_audio_sync As UnsignedChar = New UnsignedChar()

    '-------------------------
    'pagavvio
    Public volume_fonia As UnsignedChar = New UnsignedChar()
    Public volume_fonia_default As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' ControllaValidita checks both volumes against this floor. A non-zero volume_fonia must
    ''' satisfy volume_fonia - 1 &gt;= minimum, and volume_fonia_default must be &gt;= minimum.
    ''' Example: with a minimum of 5, volume_fonia 5 fails (4 &lt; 5) while 6 passes.
    ''' </summary>
    Public volume_minimo_fonia As UnsignedChar = New UnsignedChar()
    Public volume_avvisi_acustici As UnsignedChar = New UnsignedChar()
    Public volume_avvisi_acustici_default As UnsignedChar = New UnsignedChar()
    Public volume_toni_selettivi As UnsignedChar = New UnsignedChar()
    Public volume_toni_selettivi_default As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' The start and default pairs follow one convention in ControllaValidita: a start of 0 means
    ''' the default applies, a non-zero start n refers to Canali(n), and a default d refers to
    ''' Canali(d+1). Both start 3 and default 2 therefore name channel 3 in the check and in the
    ''' error text.
    ''' </summary>
    Public canale_di_partenza As UnsignedShort = New UnsignedShort()
    Public canale_di_partenza_default As UnsignedShort = New UnsignedShort()
    Public stato_di_partenza As UnsignedChar = New UnsignedChar()
    Public stato_di_partenza_default As UnsignedChar = New UnsignedChar()
    Public livello_squelch As UnsignedChar = New UnsignedChar()
    Public livello_squelch_default As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Group selection: a start of 0 uses gr_scan_default as a 0-based group, and a non-zero start
    ''' g means group g-1. Group 9 (the default from Clearall) passes validation without needing any
    ''' channel.
    ''' </summary>
    Public gr_scan_start As UnsignedChar = New UnsignedChar()
    Public gr_scan_default As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Uses the same 0-means-default, 1-based start convention as canale_di_partenza, but these two
    ''' are 16-bit and move with ScriviLeggiShort.
    ''' </summary>
    Public dual_watch_start As UnsignedShort = New UnsignedShort()
    Public dual_watch_default As UnsignedShort = New UnsignedShort()
    Public spk_on_microt_off As UnsignedChar = New UnsignedChar()
    Public alarm_in As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' In both the DataSet and the S-record these are keyed "TipoNumerazioneCH" and
    ''' "PassoDirRipNumerazioneCH", not by their field names.
    ''' </summary>
    Public Tipo_Num_CH As UnsignedChar = New UnsignedChar()
    Public Tipo_Passo As UnsignedChar = New UnsignedChar()
    Public TIPO_AF_RX_CONST As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Indices into the power strings. The 10W defaults 0/2/7 stay inside the 8-entry tables (last
    ''' index 7), and the 25W defaults 0/5/20 stay inside the 21-entry tables (last index 20).
    ''' </summary>
    Public vett_pot_min_10 As UnsignedChar = New UnsignedChar()
    Public vett_pot_med_10 As UnsignedChar = New UnsignedChar()
    Public vett_pot_max_10 As UnsignedChar = New UnsignedChar()
    Public vett_pot_min_25 As UnsignedChar = New UnsignedChar()
    Public vett_pot_med_25 As UnsignedChar = New UnsignedChar()
    Public vett_pot_max_25 As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Held without padding in memory. WriteReadSrecord pads it to 5 with spaces and converts the
    ''' padding with ReplaceLastCars before the 5-byte "password" transfer. Afterwards it replaces
    ''' Chr(0) with an empty string rather than a space, unlike the GPS strings.
    ''' </summary>
    Public Password As String
    '--------------------------
    'pagvisu
    Public cliente_s As String
    ''' <summary>
    ''' When Superutente is set, ControllaValidita fails if either this or codice_adhoc is an empty
    ''' string. Both are cleared to "" by Clearall and round-trip through the DataSet.
    ''' </summary>
    Public nome_cliente_int As String 'serve per il superutente
    Public codice_adhoc As String 'serve per il superutente
    Public passo As UnsignedChar = New UnsignedChar()
    Public programmer As String
    Public led_tx As UnsignedChar = New UnsignedChar()
    Public led_port As UnsignedChar = New UnsignedChar()
    Public led_aux As UnsignedChar = New UnsignedChar()
    Public led_sel As UnsignedChar = New UnsignedChar()
    Public seriale1 As UnsignedChar = New UnsignedChar()
    '----------------
    Public Tone_Set As CollectionRENRILIO = New CollectionRENRILIO()
    Public beep As UnsignedChar = New UnsignedChar()
    Public boop As UnsignedChar = New UnsignedChar()
    Public stringhe_standard As UnsignedChar = New UnsignedChar()
    Public abilitazione_decoder As UnsignedChar = New UnsignedChar()
    Public versione_file_cfg As UnsignedLong = New UnsignedLong()
    Public monitor_encoder As CollectionRENRILIO = New CollectionRENRILIO()
    Public nome_firmware As String
    Public versione_firmware As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Set only on an S-record write, from the largest per-encoder count of variable digits found
    ''' across strutt's analogue and ETSI encoders. On read it is loaded from "cifre_var_encod".
    ''' </summary>
    Public numero_cifre_var As UnsignedChar = New UnsignedChar()
    Public revisione_file_conf As UnsignedShort = New UnsignedShort()
    '---------------
    Public local_banda As UnsignedChar = New UnsignedChar()

    ''' <summary>
    ''' Clearall fills every default and ends by calling CambioBanda, so a new instance already
    ''' holds band-1 power strings and scan times.
    ''' </summary>
    Public Sub New()
        Clearall()
    End Sub

    ''' <summary>
    ''' Typed Object, so comparisons and conversions are late-bound under Option Strict Off. Get
    ''' returns local_banda.Value. Set stores CLng(Value) and rebuilds the tables only when the
    ''' value changes. A band outside 0 to 2 matches no case in CambioBanda, leaving both power
    ''' strings empty and the scan times unchanged. A failed conversion is reported rather than
    ''' thrown.
    ''' </summary>
    Public Property banda() As Object
        Get
            Return local_banda.Value
        End Get
        Set(ByVal Value As Object)
            Try
                ' An equal value skips CambioBanda, so reassigning the current band keeps the
                ' power strings as they are, including ones loaded from the DataSet.
                If local_banda.Value <> Value Then
                    local_banda.Value = CLng(Value)
                    CambioBanda()
                End If
            Catch
                Call Program.ControllaErrori("Property Set banda of Class StrSingle")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Restores defaults in place on this instance. SalvaLeggiDBSingle calls it before reading so
    ''' that any field it reads falls back to these values. Fields not listed here, such as
    ''' numero_cifre_var, beep, boop, passo or the Tone_Set collection, keep whatever they held
    ''' before.
    ''' </summary>
    Public Sub Clearall()
        Try

            tipo_frontale.Value = 2

            ' Written directly instead of through the banda property so the change check is
            ' bypassed. CambioBanda runs once at the end regardless of the previous band.
            local_banda.Value = 1

            '---
            cliente_s = ""

            ' Eight Chr(0) characters, the same length as each 8-byte user slot in the S-record.
            ' The other seven fields share this string.
            i = Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0) & Chr(0)
            j = i
            q = i
            k = i
            l = i
            m = i
            n = i
            w = i

            baud_rate_modem.Value = 0
            invio_pacchetto_modem.Value = 0
            tras_filtro_low.Value = 0
            ' Low 0 and high 255 span the whole byte range, so the default pair does not narrow
            ' the ASCII filter.
            tras_filtro_high.Value = 255
            tras_preemissione.value = 1500
            ser_bit_rate.value = 9600
            ser_bit_dati.Value = 8
            ser_parita.Value = 0
            ser_bit_stop.Value = 1
            ser_controllo_di_flusso.Value = 0
            deviazione_encoder.value = 3000
            deviazione_subtono.value = 9
            tipo_mod_fonia.Value = 0
            sensibilita.Value = 16
            CompressoreMicEnable.Value = &H0
            monitor_sel_etsi.Value = 1
            monitor_totale.Value = 1
            alarm_out.Value = 0
            aux_out_a.Value = 0
            aux_out_b.Value = 0
            visualizzazione_rssi.Value = 1
            scanner.Value = 0
            vox.Value = 0
            spk_on_microt_off.Value = 0
            volume_toni_selettivi.Value = 0
            stato_di_partenza.Value = 0
            newstop_audio_sync.Value = 255
            volume_fonia.Value = 0
            volume_avvisi_acustici.Value = 0
            Password = ""

            tetto_sub.Value = 80
            soglia_aggancio.Value = 50
            incr_aggancio.Value = 5
            incr_doppio.Value = 20
            incr_singolo.Value = 3
            incr_media.Value = 3
            decremento_sub.Value = 3
            perc_stretta.value = 1013
            perc_larga.value = 1017
            t_sgancio_sub.Value = 3
            timer_antistrappo.Value = 1
            elementi_media.Value = 8
            etsi_tipo_indirizzamento.Value = 1
            country_code.Value = 10
            max_byte.Value = 0
            carattere_ascii.Value = 13
            percentuale_err_lung_toni.Value = 25
            divisore_tempo_decremento_note.Value = 5
            soglia_decodifica_nota.Value = 128
            alarm_in.Value = 0
            Tipo_Num_CH.Value = 0
            Tipo_Passo.Value = 0
            TIPO_AF_RX_CONST.Value = 0
            scanner_subtono.Value = 0
            modem_etsi_o_trasp.Value = 0
            bit_frame_start_trasp.Value = 1
            bit_frame_trasp.Value = 1
            bit_frame_end_trasp.Value = 2
            stringa_gps = "GPGGA"
            tipo_chiusura_pacchetto.Value = 0
            preset_timer_let_coda_etsi.value = 50
            PRESET_TIMER_AUDIO_NO_CODA.Value = 20
            condizione_invio_modem_in_spontaneo.Value = 0
            volume_toni_selettivi_default.Value = 3
            stato_di_partenza_default.Value = 0
            volume_fonia_default.Value = 24
            volume_minimo_fonia.Value = 0
            volume_avvisi_acustici_default.Value = 3
            canale_di_partenza.value = 0
            canale_di_partenza_default.value = 0
            livello_squelch.Value = 0
            livello_squelch_default.Value = 1
            ferma_retry_ser1.Value = 0
            tempo_max_tx_dati.Value = 0
            tempo_max_dati_off.value = 0
            led_sel_segue_monitor.Value = 1
            gr_scan_start.Value = 0
            gr_scan_default.Value = 9
            dual_watch_start.value = 0
            dual_watch_default.value = 0
            vett_pot_min_10.Value = 0
            vett_pot_med_10.Value = 2
            vett_pot_max_10.Value = 7
            vett_pot_min_25.Value = 0
            vett_pot_med_25.Value = 5
            vett_pot_max_25.Value = 20
            abilita_gestione_targa.Value = 0
            riproponi_targa.Value = 0
            visu_sms_pag_princ.Value = 0
            nome_cliente_int = ""
            codice_adhoc = ""


            etsi_dec_o_hex.Value = 0
            visu_sempre_ch.Value = 0
            link_sergps_serdati.Value = 0
            bit_rate_ser_gps_interno.value = 4800
            bit_dati_ser_gps_interno.Value = 8
            parita_ser_gps_interno.Value = 0
            bit_stop_ser_gps_interno.Value = 1
            stringaGPSinterno = "GPGGA"
            hagelbarger.Value = 0
            CanaliSeguonoGruppo.Value = 0
            contrasto_lcd.Value = &H0

            InterfonoEnable.Value = &H0
            ' Called last so the power strings and scan times match local_banda = 1 (the VHF_H
            ' tables), after every other field has its default.
            Call CambioBanda()
        Catch
            Call Program.ControllaErrori("Sub Clearall of Class StrSingle")
        End Try
    End Sub
    ''' <summary>
    ''' Declared below Clearall, but field position does not matter. Clearall still sets it to 0,
    ''' and both transfer routines handle it under the name "InterfonoEnable".
    ''' </summary>
    Public InterfonoEnable As UnsignedChar = New UnsignedChar()
    ''' <summary>
    ''' Writes or reads every field of struttsingle (not necessarily this instance) through the
    ''' DataSet table nometabella. When writing, the table is recreated with string columns Nome and
    ''' Val. When reading, the existing table is used after struttsingle is reset. Each field line
    ''' passes the key, the current value and scrivi to ScriviLeggiCampo and assigns the result
    ''' back, so one line serves both directions. Returns True on success, or False after reporting
    ''' an exception.
    ''' </summary>
    Public Function SalvaLeggiDBSingle(ByRef nometabella As String, ByRef ds As System.Data.DataSet, ByRef struttsingle As StrSingle, ByVal scrivi As Boolean) As Boolean
        Try

            Dim dt As System.Data.DataTable
            If scrivi = True Then
                dt = ClsConf.RicreaTabella(nometabella, ds)
                Call ClsConf.AggiungiCampo("Nome", GetType(String), dt)
                Call ClsConf.AggiungiCampo("Val", GetType(String), dt)
            Else
                dt = ds.Tables(nometabella)
            End If


            ' Resetting first means the current value handed to each ScriviLeggiCampo call on read
            ' is the Clearall default.
            If scrivi = False Then
                struttsingle.Clearall()
            End If

            struttsingle.tipo_frontale.Value = ClsConf.ScriviLeggiCampo("tipo_frontale", False, struttsingle.tipo_frontale.Value, dt, scrivi)
            '----------
            struttsingle.banda = ClsConf.ScriviLeggiCampo("banda", False, struttsingle.banda, dt, scrivi)


            struttsingle.cliente_s = ClsConf.ScriviLeggiCampo("cliente_s", False, struttsingle.cliente_s, dt, scrivi)
            '------------------
            struttsingle.i = ClsConf.ScriviLeggiCampo("i", False, struttsingle.i, dt, scrivi)
            struttsingle.j = ClsConf.ScriviLeggiCampo("j", False, struttsingle.j, dt, scrivi)
            struttsingle.q = ClsConf.ScriviLeggiCampo("q", False, struttsingle.q, dt, scrivi)
            struttsingle.k = ClsConf.ScriviLeggiCampo("k", False, struttsingle.k, dt, scrivi)
            struttsingle.l = ClsConf.ScriviLeggiCampo("l", False, struttsingle.l, dt, scrivi)
            struttsingle.m = ClsConf.ScriviLeggiCampo("m", False, struttsingle.m, dt, scrivi)
            struttsingle.n = ClsConf.ScriviLeggiCampo("n", False, struttsingle.n, dt, scrivi)
            struttsingle.w = ClsConf.ScriviLeggiCampo("w", False, struttsingle.w, dt, scrivi)
            '-----------------
            struttsingle.baud_rate_modem.Value = ClsConf.ScriviLeggiCampo("etsi_baud_rate", False, struttsingle.baud_rate_modem.Value, dt, scrivi)
            struttsingle.invio_pacchetto_modem.Value = ClsConf.ScriviLeggiCampo("etsi_invio_pacchetto", False, struttsingle.invio_pacchetto_modem.Value, dt, scrivi)

            struttsingle.tras_filtro_low.Value = ClsConf.ScriviLeggiCampo("tras_filtro_low", False, struttsingle.tras_filtro_low.Value, dt, scrivi)
            struttsingle.tras_filtro_high.Value = ClsConf.ScriviLeggiCampo("tras_filtro_high", False, struttsingle.tras_filtro_high.Value, dt, scrivi)
            struttsingle.tras_preemissione.value = ClsConf.ScriviLeggiCampo("tras_preemissione", False, struttsingle.tras_preemissione.value, dt, scrivi)
            struttsingle.ser_bit_rate.value = ClsConf.ScriviLeggiCampo("ser_bit_rate", False, struttsingle.ser_bit_rate.value, dt, scrivi)
            struttsingle.ser_bit_dati.Value = ClsConf.ScriviLeggiCampo("ser_bit_dati", False, struttsingle.ser_bit_dati.Value, dt, scrivi)
            struttsingle.ser_parita.Value = ClsConf.ScriviLeggiCampo("parita_ser2", False, struttsingle.ser_parita.Value, dt, scrivi)
            struttsingle.ser_bit_stop.Value = ClsConf.ScriviLeggiCampo("bit_stop_ser2", False, struttsingle.ser_bit_stop.Value, dt, scrivi)
            struttsingle.ser_controllo_di_flusso.Value = ClsConf.ScriviLeggiCampo("handshake_ser2", False, struttsingle.ser_controllo_di_flusso.Value, dt, scrivi)

            struttsingle.deviazione_encoder.value = ClsConf.ScriviLeggiCampo("deviazione", False, struttsingle.deviazione_encoder.value, dt, scrivi)
            struttsingle.deviazione_subtono.value = ClsConf.ScriviLeggiCampo("deviazione_subtono", False, struttsingle.deviazione_subtono.value, dt, scrivi)

            struttsingle.tipo_mod_fonia.Value = ClsConf.ScriviLeggiCampo("tipo_mod_fonia", False, struttsingle.tipo_mod_fonia.Value, dt, scrivi)
            struttsingle.sensibilita.Value = ClsConf.ScriviLeggiCampo("sensibilita", False, struttsingle.sensibilita.Value, dt, scrivi)
            struttsingle.CompressoreMicEnable.Value = ClsConf.ScriviLeggiCampo("CompressoreMicEnable", False, struttsingle.CompressoreMicEnable.Value, dt, scrivi)
            struttsingle.monitor_sel_etsi.Value = ClsConf.ScriviLeggiCampo("monitor_sel_etsi", False, struttsingle.monitor_sel_etsi.Value, dt, scrivi)
            struttsingle.monitor_totale.Value = ClsConf.ScriviLeggiCampo("monitor_totale", False, struttsingle.monitor_totale.Value, dt, scrivi)
            struttsingle.alarm_out.Value = ClsConf.ScriviLeggiCampo("alarm_out", False, struttsingle.alarm_out.Value, dt, scrivi)
            struttsingle.aux_out_a.Value = ClsConf.ScriviLeggiCampo("aux_out_a", False, struttsingle.aux_out_a.Value, dt, scrivi)
            struttsingle.aux_out_b.Value = ClsConf.ScriviLeggiCampo("aux_out_b", False, struttsingle.aux_out_b.Value, dt, scrivi)
            struttsingle.visualizzazione_rssi.Value = ClsConf.ScriviLeggiCampo("visualizzazione_rssi", False, struttsingle.visualizzazione_rssi.Value, dt, scrivi)
            struttsingle.scanner.Value = ClsConf.ScriviLeggiCampo("scanner", False, struttsingle.scanner.Value, dt, scrivi)
            struttsingle.vox.Value = ClsConf.ScriviLeggiCampo("vox", False, struttsingle.vox.Value, dt, scrivi)
            struttsingle.spk_on_microt_off.Value = ClsConf.ScriviLeggiCampo("spk_on_microt_off", False, struttsingle.spk_on_microt_off.Value, dt, scrivi)
            struttsingle.volume_toni_selettivi.Value = ClsConf.ScriviLeggiCampo("volume_toni_selettivi", False, struttsingle.volume_toni_selettivi.Value, dt, scrivi)
            struttsingle.stato_di_partenza.Value = ClsConf.ScriviLeggiCampo("stato_di_partenza", False, struttsingle.stato_di_partenza.Value, dt, scrivi)
            struttsingle.newstop_audio_sync.Value = ClsConf.ScriviLeggiCampo("newstop_audio_sync", False, struttsingle.newstop_audio_sync.Value, dt, scrivi)
            struttsingle.volume_fonia.Value = ClsConf.ScriviLeggiCampo("volume_fonia", False, struttsingle.volume_fonia.Value, dt, scrivi)
            struttsingle.volume_avvisi_acustici.Value = ClsConf.ScriviLeggiCampo("volume_avvisi_acustici", False, struttsingle.volume_avvisi_acustici.Value, dt, scrivi)
            struttsingle.canale_di_partenza.value = ClsConf.ScriviLeggiCampo("canale_di_partenza", False, struttsingle.canale_di_partenza.value, dt, scrivi)

            struttsingle.Password = ClsConf.ScriviLeggiCampo("Password", False, struttsingle.Password, dt, scrivi)

            struttsingle.contrasto_lcd.Value = ClsConf.ScriviLeggiCampo("contrasto_lcd", False, struttsingle.contrasto_lcd.Value, dt, scrivi)
            '-----------------------------
            struttsingle.tetto_sub.Value = ClsConf.ScriviLeggiCampo("tetto_sub", False, struttsingle.tetto_sub.Value, dt, scrivi)
            struttsingle.soglia_aggancio.Value = ClsConf.ScriviLeggiCampo("soglia_aggancio", False, struttsingle.soglia_aggancio.Value, dt, scrivi)
            struttsingle.incr_aggancio.Value = ClsConf.ScriviLeggiCampo("incr_aggancio", False, struttsingle.incr_aggancio.Value, dt, scrivi)
            struttsingle.incr_doppio.Value = ClsConf.ScriviLeggiCampo("incr_doppio", False, struttsingle.incr_doppio.Value, dt, scrivi)
            struttsingle.incr_singolo.Value = ClsConf.ScriviLeggiCampo("incr_singolo", False, struttsingle.incr_singolo.Value, dt, scrivi)
            struttsingle.incr_media.Value = ClsConf.ScriviLeggiCampo("incr_media", False, struttsingle.incr_media.Value, dt, scrivi)
            struttsingle.decremento_sub.Value = ClsConf.ScriviLeggiCampo("decremento_sub", False, struttsingle.decremento_sub.Value, dt, scrivi)
            struttsingle.perc_stretta.value = ClsConf.ScriviLeggiCampo("perc_stretta", False, struttsingle.perc_stretta.value, dt, scrivi)
            struttsingle.perc_larga.value = ClsConf.ScriviLeggiCampo("perc_larga", False, struttsingle.perc_larga.value, dt, scrivi)
            struttsingle.t_sgancio_sub.Value = ClsConf.ScriviLeggiCampo("t_sgancio_sub", False, struttsingle.t_sgancio_sub.Value, dt, scrivi)
            struttsingle.timer_antistrappo.Value = ClsConf.ScriviLeggiCampo("timer_antistrappo", False, struttsingle.timer_antistrappo.Value, dt, scrivi)
            struttsingle.elementi_media.Value = ClsConf.ScriviLeggiCampo("elementi_media", False, struttsingle.elementi_media.Value, dt, scrivi)
            struttsingle.etsi_tipo_indirizzamento.Value = ClsConf.ScriviLeggiCampo("etsi_tipo_indirizzamento", False, struttsingle.etsi_tipo_indirizzamento.Value, dt, scrivi)
            struttsingle.country_code.Value = ClsConf.ScriviLeggiCampo("country_code", False, struttsingle.country_code.Value, dt, scrivi)
            struttsingle.max_byte.Value = ClsConf.ScriviLeggiCampo("max_byte", False, struttsingle.max_byte.Value, dt, scrivi)
            struttsingle.carattere_ascii.Value = ClsConf.ScriviLeggiCampo("carattere_ascii", False, struttsingle.carattere_ascii.Value, dt, scrivi)
            struttsingle.percentuale_err_lung_toni.Value = ClsConf.ScriviLeggiCampo("percentuale_err_lung_toni", False, struttsingle.percentuale_err_lung_toni.Value, dt, scrivi)
            struttsingle.divisore_tempo_decremento_note.Value = ClsConf.ScriviLeggiCampo("divisore_tempo_decremento_note", False, struttsingle.divisore_tempo_decremento_note.Value, dt, scrivi)
            struttsingle.soglia_decodifica_nota.Value = ClsConf.ScriviLeggiCampo("soglia_decodifica_nota", False, struttsingle.soglia_decodifica_nota.Value, dt, scrivi)
            struttsingle.alarm_in.Value = ClsConf.ScriviLeggiCampo("alarm_in", False, struttsingle.alarm_in.Value, dt, scrivi)
            struttsingle.Tipo_Num_CH.Value = ClsConf.ScriviLeggiCampo("TipoNumerazioneCH", False, struttsingle.Tipo_Num_CH.Value, dt, scrivi)
            struttsingle.Tipo_Passo.Value = ClsConf.ScriviLeggiCampo("PassoDirRipNumerazioneCH", False, struttsingle.Tipo_Passo.Value, dt, scrivi)
            struttsingle.TIPO_AF_RX_CONST.Value = ClsConf.ScriviLeggiCampo("TIPO_AF_RX_CONST", False, struttsingle.TIPO_AF_RX_CONST.Value, dt, scrivi)
            struttsingle.scanner_subtono.Value = ClsConf.ScriviLeggiCampo("scanner_subtono", False, struttsingle.scanner_subtono.Value, dt, scrivi)
            struttsingle.modem_etsi_o_trasp.Value = ClsConf.ScriviLeggiCampo("modem_etsi_o_trasp", False, struttsingle.modem_etsi_o_trasp.Value, dt, scrivi)
            struttsingle.bit_frame_start_trasp.Value = ClsConf.ScriviLeggiCampo("bit_frame_start_trasp", False, struttsingle.bit_frame_start_trasp.Value, dt, scrivi)
            struttsingle.bit_frame_trasp.Value = ClsConf.ScriviLeggiCampo("bit_frame_trasp", False, struttsingle.bit_frame_trasp.Value, dt, scrivi)
            struttsingle.bit_frame_end_trasp.Value = ClsConf.ScriviLeggiCampo("bit_frame_end_trasp", False, struttsingle.bit_frame_end_trasp.Value, dt, scrivi)
            struttsingle.stringa_gps = ClsConf.ScriviLeggiCampo("stringa_gps", False, struttsingle.stringa_gps, dt, scrivi)
            struttsingle.tipo_chiusura_pacchetto.Value = ClsConf.ScriviLeggiCampo("tipo_chiusura_pacchetto", False, struttsingle.tipo_chiusura_pacchetto.Value, dt, scrivi)
            struttsingle.preset_timer_let_coda_etsi.value = ClsConf.ScriviLeggiCampo("preset_timer_let_coda_etsi", False, struttsingle.preset_timer_let_coda_etsi.value, dt, scrivi)
            struttsingle.PRESET_TIMER_AUDIO_NO_CODA.Value = ClsConf.ScriviLeggiCampo("PRESET_TIMER_AUDIO_NO_CODA", False, struttsingle.PRESET_TIMER_AUDIO_NO_CODA.Value, dt, scrivi)

            struttsingle.condizione_invio_modem_in_spontaneo.Value = ClsConf.ScriviLeggiCampo("condizione_invio_modem_in_spontaneo", False, struttsingle.condizione_invio_modem_in_spontaneo.Value, dt, scrivi)
            struttsingle.volume_toni_selettivi_default.Value = ClsConf.ScriviLeggiCampo("volume_toni_selettivi_default", False, struttsingle.volume_toni_selettivi_default.Value, dt, scrivi)
            struttsingle.stato_di_partenza_default.Value = ClsConf.ScriviLeggiCampo("stato_di_partenza_default", False, struttsingle.stato_di_partenza_default.Value, dt, scrivi)
            struttsingle.volume_fonia_default.Value = ClsConf.ScriviLeggiCampo("volume_fonia_default", False, struttsingle.volume_fonia_default.Value, dt, scrivi)
            struttsingle.volume_minimo_fonia.Value = ClsConf.ScriviLeggiCampo("volume_minimo_fonia", False, struttsingle.volume_minimo_fonia.Value, dt, scrivi)
            struttsingle.volume_avvisi_acustici_default.Value = ClsConf.ScriviLeggiCampo("volume_avvisi_acustici_default", False, struttsingle.volume_avvisi_acustici_default.Value, dt, scrivi)

            struttsingle.canale_di_partenza_default.value = ClsConf.ScriviLeggiCampo("canale_di_partenza_default", False, struttsingle.canale_di_partenza_default.value, dt, scrivi)
            ' Read after banda for the reason given there. The values are in the same units as the
            ' fields, with none of the /10 scaling the S-record uses.
            struttsingle.time_min_sc_port.value = ClsConf.ScriviLeggiCampo("time_min_sc_port", False, struttsingle.time_min_sc_port.value, dt, scrivi)
            struttsingle.time_min_sc_subt.value = ClsConf.ScriviLeggiCampo("time_min_sc_subt", False, struttsingle.time_min_sc_subt.value, dt, scrivi)
            struttsingle.time_min_sc_toni.value = ClsConf.ScriviLeggiCampo("time_min_sc_toni", False, struttsingle.time_min_sc_toni.value, dt, scrivi)
            struttsingle.livello_squelch.Value = ClsConf.ScriviLeggiCampo("livello_squelch", False, struttsingle.livello_squelch.Value, dt, scrivi)
            struttsingle.livello_squelch_default.Value = ClsConf.ScriviLeggiCampo("livello_squelch_default", False, struttsingle.livello_squelch_default.Value, dt, scrivi)

            struttsingle.ferma_retry_ser1.Value = ClsConf.ScriviLeggiCampo("ferma_retry_ser1", False, struttsingle.ferma_retry_ser1.Value, dt, scrivi)
            struttsingle.tempo_max_tx_dati.Value = ClsConf.ScriviLeggiCampo("tempo_max_tx_dati", False, struttsingle.tempo_max_tx_dati.Value, dt, scrivi)
            struttsingle.tempo_max_dati_off.value = ClsConf.ScriviLeggiCampo("tempo_max_dati_off", False, struttsingle.tempo_max_dati_off.value, dt, scrivi)
            struttsingle.led_sel_segue_monitor.Value = ClsConf.ScriviLeggiCampo("led_sel_segue_monitor", False, struttsingle.led_sel_segue_monitor.Value, dt, scrivi)
            struttsingle.gr_scan_start.Value = ClsConf.ScriviLeggiCampo("gr_scan_start", False, struttsingle.gr_scan_start.Value, dt, scrivi)
            struttsingle.gr_scan_default.Value = ClsConf.ScriviLeggiCampo("gr_scan_default", False, struttsingle.gr_scan_default.Value, dt, scrivi)
            struttsingle.dual_watch_start.value = ClsConf.ScriviLeggiCampo("dual_watch_start", False, struttsingle.dual_watch_start.value, dt, scrivi)
            struttsingle.dual_watch_default.value = ClsConf.ScriviLeggiCampo("dual_watch_default", False, struttsingle.dual_watch_default.value, dt, scrivi)

            struttsingle.vett_pot_min_10.Value = ClsConf.ScriviLeggiCampo("vett_pot_min_10", False, struttsingle.vett_pot_min_10.Value, dt, scrivi)
            struttsingle.vett_pot_med_10.Value = ClsConf.ScriviLeggiCampo("vett_pot_med_10", False, struttsingle.vett_pot_med_10.Value, dt, scrivi)
            struttsingle.vett_pot_max_10.Value = ClsConf.ScriviLeggiCampo("vett_pot_max_10", False, struttsingle.vett_pot_max_10.Value, dt, scrivi)
            struttsingle.vett_pot_min_25.Value = ClsConf.ScriviLeggiCampo("vett_pot_min_25", False, struttsingle.vett_pot_min_25.Value, dt, scrivi)
            struttsingle.vett_pot_med_25.Value = ClsConf.ScriviLeggiCampo("vett_pot_med_25", False, struttsingle.vett_pot_med_25.Value, dt, scrivi)
            struttsingle.vett_pot_max_25.Value = ClsConf.ScriviLeggiCampo("vett_pot_max_25", False, struttsingle.vett_pot_max_25.Value, dt, scrivi)

            struttsingle.abilita_gestione_targa.Value = ClsConf.ScriviLeggiCampo("abilita_gestione_targa", False, struttsingle.abilita_gestione_targa.Value, dt, scrivi)
            struttsingle.riproponi_targa.Value = ClsConf.ScriviLeggiCampo("RiproponiUltimaTarga", False, struttsingle.riproponi_targa.Value, dt, scrivi)
            struttsingle.visu_sms_pag_princ.Value = ClsConf.ScriviLeggiCampo("visu_sms_pag_princ", False, struttsingle.visu_sms_pag_princ.Value, dt, scrivi)
            struttsingle.nome_cliente_int = ClsConf.ScriviLeggiCampo("nome_cliente_int", False, struttsingle.nome_cliente_int, dt, scrivi)
            struttsingle.codice_adhoc = ClsConf.ScriviLeggiCampo("codice_adhoc", False, struttsingle.codice_adhoc, dt, scrivi)
            struttsingle.etsi_dec_o_hex.Value = ClsConf.ScriviLeggiCampo("etsi_dec_o_hex", False, struttsingle.etsi_dec_o_hex.Value, dt, scrivi)
            struttsingle.visu_sempre_ch.Value = ClsConf.ScriviLeggiCampo("visu_sempre_ch", False, struttsingle.visu_sempre_ch.Value, dt, scrivi)
            ' Must stay after the banda line, otherwise the band change would replace the loaded
            ' power strings.
            struttsingle.tab_imp_pot_10W = ClsConf.ScriviLeggiCampo("tab_imp_pot_10W", False, struttsingle.tab_imp_pot_10W, dt, scrivi)
            struttsingle.tab_imp_pot_25W = ClsConf.ScriviLeggiCampo("tab_imp_pot_25W", False, struttsingle.tab_imp_pot_25W, dt, scrivi)
            struttsingle.link_sergps_serdati.Value = ClsConf.ScriviLeggiCampo("link_sergps_serdati", False, struttsingle.link_sergps_serdati.Value, dt, scrivi)
            struttsingle.bit_rate_ser_gps_interno.value = ClsConf.ScriviLeggiCampo("bit_rate_ser_gps_interno", False, struttsingle.bit_rate_ser_gps_interno.value, dt, scrivi)
            struttsingle.bit_dati_ser_gps_interno.Value = ClsConf.ScriviLeggiCampo("bit_dati_ser_gps_interno", False, struttsingle.bit_dati_ser_gps_interno.Value, dt, scrivi)
            struttsingle.parita_ser_gps_interno.Value = ClsConf.ScriviLeggiCampo("parita_ser_gps_interno", False, struttsingle.parita_ser_gps_interno.Value, dt, scrivi)
            struttsingle.bit_stop_ser_gps_interno.Value = ClsConf.ScriviLeggiCampo("bit_stop_ser_gps_interno", False, struttsingle.bit_stop_ser_gps_interno.Value, dt, scrivi)
            struttsingle.stringaGPSinterno = ClsConf.ScriviLeggiCampo("stringaGPSinterno", False, struttsingle.stringaGPSinterno, dt, scrivi)
            struttsingle.hagelbarger.Value = ClsConf.ScriviLeggiCampo("hagelbarger", False, struttsingle.hagelbarger.Value, dt, scrivi)
            struttsingle.CanaliSeguonoGruppo.Value = ClsConf.ScriviLeggiCampo("CanaliSeguonoGruppo", False, struttsingle.CanaliSeguonoGruppo.Value, dt, scrivi)
            struttsingle.InterfonoEnable.Value = ClsConf.ScriviLeggiCampo("InterfonoEnable", False, struttsingle.InterfonoEnable.Value, dt, scrivi)
            Return True
        Catch
            Call Program.ControllaErrori("Function SalvaLeggiDBSingle of Class StrSingle")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds both power strings from the tables for local_banda (0, 1 or 2), one Chr per byte:
    ''' indices 0 to 20 for 25W and 0 to 7 for 10W. It then sets the three minimum scan times, which
    ''' are 230, 300 and 130 for every band. Any other band value leaves both strings empty, because
    ''' they are cleared before the Select.
    ''' </summary>
    Private Sub CambioBanda()
        Dim i As Long
        Try
            tab_imp_pot_25W = ""
            tab_imp_pot_10W = ""
            Select Case local_banda.Value
                Case 0
                    i = 0
                    Do Until i > 20
                        tab_imp_pot_25W = tab_imp_pot_25W & Chr(Tabella_Potenza_VHF_L_25W(i))
                        i = i + 1
                    Loop

                    i = 0
                    Do Until i > 7
                        tab_imp_pot_10W = tab_imp_pot_10W & Chr(Tabella_Potenza_VHF_L_10W(i))
                        i = i + 1
                    Loop


                    time_min_sc_port.value = 230
                    time_min_sc_subt.value = 300
                    time_min_sc_toni.value = 130

                Case 1
                    i = 0
                    Do Until i > 20
                        tab_imp_pot_25W = tab_imp_pot_25W & Chr(Tabella_Potenza_VHF_H_25W(i))
                        i = i + 1
                    Loop
                    i = 0
                    Do Until i > 7
                        tab_imp_pot_10W = tab_imp_pot_10W & Chr(Tabella_Potenza_VHF_H_10W(i))
                        i = i + 1
                    Loop
                    time_min_sc_port.value = 230
                    time_min_sc_subt.value = 300
                    time_min_sc_toni.value = 130
                Case 2
                    i = 0
                    Do Until i > 20
                        tab_imp_pot_25W = tab_imp_pot_25W & Chr(tabella_potenza_uhf_25W(i))
                        i = i + 1
                    Loop
                    i = 0
                    Do Until i > 7
                        tab_imp_pot_10W = tab_imp_pot_10W & Chr(tabella_potenza_uhf_10W(i))
                        i = i + 1
                    Loop
                    time_min_sc_port.value = 230
                    time_min_sc_subt.value = 300
                    time_min_sc_toni.value = 130
            End Select
        Catch
            Call Program.ControllaErrori("Sub CambioBanda of Class StrSingle")
        End Try
    End Sub
    ''' <summary>
    ''' Moves this instance's settings to or from the S-record map LocalMapSrec, pairing each field
    ''' with a map name and the scrivi flag. Most calls are independent. The user slots and
    ''' deviazione_subtono are placed at addresses computed from another entry. Some values are
    ''' transformed: sensibilita through TabellaMicr, times /10 and ×10, and tipo_mod_fonia
    ''' inverted. The squelch, tone-amplitude and subtone-amplitude tables are produced only when
    ''' writing, using strutt for the encoder and tone-set collections.
    ''' </summary>
    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef strutt As Parametri_Radio_Cassetto, ByRef scrivi As Boolean)
        Dim pos2 As Long
        Dim tempByte As UnsignedChar = New UnsignedChar()
        Dim Temp2Byte As UnsignedChar

        Dim tempindy As String
        Dim local2 As UnsignedShort = New UnsignedShort()

        Dim count As Long
        Dim temp As Long
        Dim temp2 As Long
        temp2 = 0
        temp = 0


        Temp2Byte = New UnsignedChar()
        Try
            Call LocalMapSrec.ScriviLeggiByte("ferma_retry_ser1", ferma_retry_ser1, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("tipo_frontale", tipo_frontale, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("preset_timer_let_coda_etsi", preset_timer_let_coda_etsi, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("PRESET_TIMER_AUDIO_NO_CODA", PRESET_TIMER_AUDIO_NO_CODA, scrivi)
            '''''''
            Call LocalMapSrec.ScriviLeggiByte("tetto_sub", tetto_sub, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("soglia_aggancio", soglia_aggancio, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("incr_aggancio", incr_aggancio, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("incr_doppio", incr_doppio, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("incr_singolo", incr_singolo, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("incr_media", incr_media, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("decremento_sub", decremento_sub, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("perc_stretta", perc_stretta, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("perc_larga", perc_larga, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("t_sgancio_sub", t_sgancio_sub, scrivi)
            ' The map key differs from the field name, so renaming timer_antistrappo does not
            ' touch the S-record layout.
            Call LocalMapSrec.ScriviLeggiByte("preset_timer_random_sub", timer_antistrappo, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("elementi_media", elementi_media, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("PERCENTUALE_ERRORE_LUNGHEZZA_TONI", percentuale_err_lung_toni, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("DIVISORE_TEMPO_DECREMENTO_NOTA", divisore_tempo_decremento_note, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("SOGLIA_DECODIFICA_NOTA", soglia_decodifica_nota, scrivi)
            ' Fixed lengths 21 and 8 match the strings CambioBanda builds from the 25W and 10W
            ' tables.
            Call LocalMapSrec.ScriviLeggiStringa("fix_table_pot_25", tab_imp_pot_25W, 21, scrivi)
            Call LocalMapSrec.ScriviLeggiStringa("fix_table_pot_10", tab_imp_pot_10W, 8, scrivi)

            ' cercaindy returns -1 when the entry is absent, and then all eight user slots are
            ' skipped. Otherwise the slots occupy 8 × 8 = 64 bytes starting at that address, each
            ' advanced by 8.
            pos2 = LocalMapSrec.cercaindy("identificazione_utente")
            If pos2 <> -1 Then
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, i, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, j, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, q, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, k, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, l, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, m, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, n, 8, scrivi)
                pos2 += 8
                LocalMapSrec.ScriviLeggiStringaAddr(pos2, w, 8, scrivi)
            End If
            ' Several map keys are named differently from the fields, such as "const_PMDTF",
            ' "vel_modem", "com_usato_come_xtx_xrx" and "invio_etsi_spont".
            Call LocalMapSrec.ScriviLeggiByte("const_PMDTF", modem_etsi_o_trasp, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vel_modem", baud_rate_modem, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("com_usato_come_xtx_xrx", etsi_tipo_indirizzamento, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("country_code", country_code, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("hagelbarger", hagelbarger, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("condiz_di_invio_modem", condizione_invio_modem_in_spontaneo, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("invio_etsi_spont", invio_pacchetto_modem, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("etsi_dec_o_hex", etsi_dec_o_hex, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("n_bit_frame_start", bit_frame_start_trasp, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("val_bit_frame", bit_frame_trasp, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("n_bit_frame_end", bit_frame_end_trasp, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("time_let_pmdtf", tras_preemissione, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("preset_tempo_max_tx_dati", tempo_max_tx_dati, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("deviazione", deviazione_encoder, scrivi)
            ' deviazione_subtono is addressed as the two bytes right after the "deviazione" short,
            ' found by looking that entry up again, so it has no map name of its own.
            Call LocalMapSrec.ScriviLeggiShortAddr(LocalMapSrec.cercaindy("deviazione") + 2, deviazione_subtono, scrivi)
            '---- per la sensibilita' uso un meccanismo particolare
            If scrivi = True Then
                ' Write path: sensibilita selects the byte from TabellaMicr. Example: 16 → 25.
                tempByte.Value = TabellaMicr(sensibilita.Value)
                Call LocalMapSrec.ScriviLeggiByte("pot_prova", tempByte, scrivi)
            Else
                Call LocalMapSrec.ScriviLeggiByte("pot_prova", tempByte, scrivi)
                ' Read path: the byte read back is looked up in TabellaMicr and the returned
                ' position becomes sensibilita. Example: 25 → 16. For repeated bytes, such as 0,
                ' the position depends on which match CercaCarattereInArray returns.
                pos2 = Program.CercaCarattereInArray(tempByte.Value, TabellaMicr)
                sensibilita.Value = CByte(pos2)
            End If

            Call LocalMapSrec.ScriviLeggiByte("CompressoreMicEnable", CompressoreMicEnable, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("baud_rate_ser2", ser_bit_rate, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("n_bit_ser2", ser_bit_dati, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("parita_ser2", ser_parita, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("bit_stop_ser2", ser_bit_stop, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("handshake_ser2", ser_controllo_di_flusso, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("filtro_ascii_low", tras_filtro_low, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("filtro_ascii_high", tras_filtro_high, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("mode_ser2", tipo_chiusura_pacchetto, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("n_caratteri_invio", max_byte, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("car_invio_ser2", carattere_ascii, scrivi)
            'impostazione seriale gps
            If Len(stringa_gps) < 5 Then
                ' Pads to 5 characters. Example: "GGA" becomes "GGA" plus two spaces. A string of
                ' 5 or more characters is left as it is.
                stringa_gps = stringa_gps & Space(5 - Len(stringa_gps))
            End If
            ' The padding is converted to Chr(0) only for the duration of the transfer and
            ' converted back to spaces afterwards, so the in-memory field keeps spaces while the
            ' map gets Chr(0).
            stringa_gps = Program.ReplaceLastCars(stringa_gps, " ", Chr(0))
            Call LocalMapSrec.ScriviLeggiStringa("ini_gps", stringa_gps, 5, scrivi)
            stringa_gps = Program.ReplaceLastCars(stringa_gps, Chr(0), " ")
            Call LocalMapSrec.ScriviLeggiByte("link_sergps_serdati", link_sergps_serdati, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("bit_rate_ser_gps_interno", bit_rate_ser_gps_interno, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("bit_dati_ser_gps_interno", bit_dati_ser_gps_interno, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("parita_ser_gps_interno", parita_ser_gps_interno, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("bit_stop_ser_gps_interno", bit_stop_ser_gps_interno, scrivi)
            ' Same pad-and-convert sequence as stringa_gps, applied to the 5-byte
            ' "stringaGPSinterno" entry.
            If Len(stringaGPSinterno) < 5 Then
                stringaGPSinterno = stringaGPSinterno & Space(5 - Len(stringaGPSinterno))
            End If
            stringaGPSinterno = Program.ReplaceLastCars(stringaGPSinterno, " ", Chr(0))
            Call LocalMapSrec.ScriviLeggiStringa("stringaGPSinterno", stringaGPSinterno, 5, scrivi)
            stringaGPSinterno = Program.ReplaceLastCars(stringaGPSinterno, Chr(0), " ")
            Call LocalMapSrec.ScriviLeggiByte("monitor_seletsi_start", monitor_sel_etsi, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("monitor_tot_start", monitor_totale, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("alarm_out_start", alarm_out, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("auxA_start", aux_out_a, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("auxB_start", aux_out_b, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("visu_RSSI_start", visualizzazione_rssi, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("scanner_start", scanner, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vox_start", vox, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("volume_start", volume_fonia, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("volume_default", volume_fonia_default, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("volume_minimo_fonia", volume_minimo_fonia, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("volume_suoni_start", volume_avvisi_acustici, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("suoni_default", volume_avvisi_acustici_default, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("volume_toni_start", volume_toni_selettivi, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("toni_default", volume_toni_selettivi_default, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("canale_start", canale_di_partenza, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("canale_default", canale_di_partenza_default, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("stato_start", stato_di_partenza, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("stato_default", stato_di_partenza_default, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("livello_squelch_start", livello_squelch, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("livello_squelch_default", livello_squelch_default, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("sc_gruppo_start", gr_scan_start, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("sc_gruppo_default", gr_scan_default, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("dual_watch_start", dual_watch_start, scrivi)
            Call LocalMapSrec.ScriviLeggiShort("dual_watch_default", dual_watch_default, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("spk_microt_start", spk_on_microt_off, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("led_sel_legato_a_monitor", led_sel_segue_monitor, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("visu_mess_pag_princ", visu_sms_pag_princ, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("scanner_sub_on_off", scanner_subtono, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("visu_sempre_ch", visu_sempre_ch, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("CanaliSeguonoGruppo", CanaliSeguonoGruppo, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("newstop_audio_sync", newstop_audio_sync, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("InterfonoEnable", InterfonoEnable, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("abilita_gestione_targa", abilita_gestione_targa, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("RiproponiUltimaTarga", riproponi_targa, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("funz_alarm", alarm_in, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("TIPO_AF_RX_CONST", TIPO_AF_RX_CONST, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("TipoNumerazioneCH", Tipo_Num_CH, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("PassoDirRipNumerazioneCH", Tipo_Passo, scrivi)
            ' Same padding as the GPS strings, but the final ReplaceLastCars swaps Chr(0) for an
            ' empty string, so the in-memory password ends without padding.
            If Len(Password) < 5 Then
                Password = Password & Space(5 - Len(Password))
            End If
            Password = Program.ReplaceLastCars(Password, " ", Chr(0))
            Call LocalMapSrec.ScriviLeggiStringa("password", Password, 5, scrivi)
            Password = Program.ReplaceLastCars(Password, Chr(0), "")


            Call LocalMapSrec.ScriviLeggiByte("contrasto_lcd", contrasto_lcd, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vett_pot_min_10", vett_pot_min_10, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vett_pot_med_10", vett_pot_med_10, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vett_pot_max_10", vett_pot_max_10, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vett_pot_min_25", vett_pot_min_25, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vett_pot_med_25", vett_pot_med_25, scrivi)
            Call LocalMapSrec.ScriviLeggiByte("vett_pot_max_25", vett_pot_max_25, scrivi)

            ' cliente_s is transferred as a 23-character field through ScriviLeggiStringaDaVisu,
            ' unlike the other strings, which use ScriviLeggiStringa.
            Call LocalMapSrec.ScriviLeggiStringaDaVisu("VISU_PAG_IMPIANTO0", cliente_s, 23, scrivi)


            ' The band goes through a temporary byte. On write, tempByte carries CLng(banda) to
            ' "banda_di_lavoro".
            tempByte.Value = CLng(banda)
            Call LocalMapSrec.ScriviLeggiByte("banda_di_lavoro", tempByte, scrivi)


            ' Counts variable digits only when writing. For each analogue encoder, it counts in
            ' the note the character that ReturnPositionCarVisu("V") yields, then does the same
            ' for each ETSI encoder's called string, keeping the largest count. With counts 2, 4
            ' and 3 the result is 4. With no encoders it stays 0.
            If scrivi = True Then
                'Cerco il massimo numero di cifre variabili all' interno del cassetto
                temp2 = Nothing
                ' The encoder collections are indexed from 1, hence count + 1 while count runs
                ' from 0.
                For count = 0 To strutt.enc_analogici.Count - 1
                    temp = strutt.enc_analogici(count + 1).note.ContaCaratterePassato(strutt.enc_analogici(count + 1).ReturnPositionCarVisu("V"))
                    If temp > temp2 Then temp2 = temp
                Next
                For count = 0 To strutt.enc_etsi.Count - 1
                    temp = strutt.enc_etsi(count + 1).enc_etsi_chiamato.ContaCaratterePassato(strutt.enc_etsi(count + 1).ReturnPositionCarVisuChiamato("V"))
                    If temp > temp2 Then
                        temp2 = temp
                    Else
                        temp = temp2
                    End If
                Next
                ' Written to "cifre_var_encod" just below. On read, that same call loads the
                ' stored value instead.
                numero_cifre_var.Value = temp2
            End If
            Call LocalMapSrec.ScriviLeggiByte("cifre_var_encod", numero_cifre_var, scrivi)
            If scrivi = True Then
                tempindy = ""
                ' Bands 0, 1 and 2 all append the same three bytes. Any other band leaves tempindy
                ' empty, and a zero-length "tabella_squelch" transfer is requested.
                Select Case banda
                    Case 0
                        tempindy = tempindy & Chr(150) & Chr(169) & Chr(191)
                    Case 1
                        tempindy = tempindy & Chr(150) & Chr(169) & Chr(191)
                    Case 2
                        tempindy = tempindy & Chr(150) & Chr(169) & Chr(191)
                End Select
                Call LocalMapSrec.ScriviLeggiStringa("tabella_squelch", tempindy, Len(tempindy), scrivi)
                'riempio la tabella squelch
                '----------
                local2.value = CLng(time_min_sc_port.value / 10)

                ' Each scan time is written divided by 10 with CLng rounding. The defaults 230,
                ' 300 and 130 become 23, 30 and 13.
                Call LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_portante", local2, scrivi)
                local2.value = CLng(time_min_sc_subt.value / 10)
                Call LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_subtono", local2, scrivi)

                local2.value = CLng(time_min_sc_toni.value / 10)
                Call LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_tono", local2, scrivi)

                '-------------------
                'compilo la tabella dell' ampiezza dei toni
                tempindy = ""
                ' Three tone sets, each contributing 20 identical characters, give the 60
                ' characters the "ampiezza_tone_set" field takes. Every set gets the same code,
                ' because CalcolaAmpiezzaToni derives it from deviazione_encoder.
                count = 0
                Do Until count > 2
                    tempindy = tempindy & CalcolaAmpiezzaToni(strutt.ToneSet(count + 1))
                    count = count + 1
                Loop
                Call LocalMapSrec.ScriviLeggiStringa("ampiezza_tone_set", tempindy, 60, scrivi)
                tempindy = ""
                ' The subtone amplitude string comes from deviazione_subtono through
                ' DeviazioneSub, LevelSubRms and NewAmpiezzaToni.
                tempindy = CalcolaAmpiezzaSubtoni()
                Call LocalMapSrec.ScriviLeggiStringa("ampiezza_subtoni_set", tempindy, 39, scrivi)
                ' A copy is inverted so the field itself keeps its value. 0 is written as 255, and
                ' any other value is written as 0.
                Temp2Byte.Value = tipo_mod_fonia.Value
                If Temp2Byte.Value = 0 Then
                    Temp2Byte.Value = 255
                Else
                    Temp2Byte.Value = 0
                End If
                Call LocalMapSrec.ScriviLeggiByte("tipo_modulazione_fonia", Temp2Byte, scrivi)
                ' Written as tempo_max_dati_off/10, the counterpart of the ×10 on read.
                local2.value = CLng(tempo_max_dati_off.value / 10)
                Call LocalMapSrec.ScriviLeggiShort("preset_tempo_max_2_pack", local2, scrivi)

            Else
                ' Read path: local2 is reused for each short, and every value is multiplied by 10
                ' right after it is read, before the next read overwrites local2.
                Call LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_portante", local2, scrivi)
                time_min_sc_port.value = CLng(local2.value) * 10
                Call LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_subtono", local2, scrivi)
                time_min_sc_subt.value = CLng(local2.value) * 10
                Call LocalMapSrec.ScriviLeggiShort("tempo_minimo_attesa_tono", local2, scrivi)
                time_min_sc_toni.value = CLng(local2.value) * 10

                ' Reads straight into the field and then maps it back: 0 → 1, non-zero → 0. This
                ' undoes the write mapping for stored values of 0 and 1.
                Call LocalMapSrec.ScriviLeggiByte("tipo_modulazione_fonia", tipo_mod_fonia, scrivi)
                If tipo_mod_fonia.Value = 0 Then
                    tipo_mod_fonia.Value = 1
                Else
                    tipo_mod_fonia.Value = 0
                End If
                Call LocalMapSrec.ScriviLeggiShort("preset_tempo_max_2_pack", local2, scrivi)
                tempo_max_dati_off.value = CLng(local2.value) * 10
            End If
        Catch
            Call Program.ControllaErrori("Sub WriteReadSrecord of Class StrSingle")
        End Try
    End Sub
    ''' <summary>
    ''' Normalises loaded flags: etsi_dec_o_hex is collapsed to 0 or 1, and invio_pacchetto_modem is
    ''' forced to 1 when the modem flag is set. When the firmware name starts with "WWSTDY", the
    ''' power strings and scan times are also rebuilt from the current band, discarding loaded
    ''' values. A firmware name shorter than 6 characters makes Substring throw, which is reported.
    ''' </summary>
    Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)
        Try
            If etsi_dec_o_hex.Value <> 0 Then etsi_dec_o_hex.Value = 1
            If modem_etsi_o_trasp.Value <> 0 Then invio_pacchetto_modem.Value = 1
            ' Rebuilding here replaces tab_imp_pot_* and time_min_sc_* with the band defaults,
            ' even if they were just read from a file.
            If ListaTMP.Firmware.Substring(0, 6) = "WWSTDY" Then
                Call CambioBanda()
            End If
        Catch
            Call Program.ControllaErrori("Sub CompatibilitaClasse of Class StrSingle")
        End Try
    End Sub

    ''' <summary>
    ''' Checks every rule without stopping at the first failure, adding one entry to Lista for each
    ''' problem, and returns False if any check failed. Channels are looked up in strutt.Canali,
    ''' which is indexed from 1. An exception also yields False after being reported.
    ''' </summary>
    Public Function ControllaValidita(ByVal Lista As ClsError, ByVal strutt As Parametri_Radio_Cassetto) As Boolean
        Try
            Dim canale As Integer
            Dim countbit As Integer

            ControllaValidita = True
            If canale_di_partenza.value <> 0 Then
                ' A non-zero start n refers to Canali(n) (n - 1 + 1), and the message prints n.
                ' Example: start 3 checks and reports channel 3.
                If strutt.Canali(canale_di_partenza.value - 1 + 1).canale_abilitato.Value = 0 Then
                    ControllaValidita = False
                    Call Lista.AddError(Program.LeggiStr(39, "PagErrori") & " : " & CStr(canale_di_partenza.value) & " " & Program.LeggiStr(38, "PagErrori"), 20, 1, 1, "CmbCanPartS", 0)
                End If
            Else
                ' The default is 0-based, so default d refers to Canali(d + 1), and the message
                ' prints d + 1. Example: default 2 checks and reports channel 3.
                If strutt.Canali(canale_di_partenza_default.value + 1).canale_abilitato.Value = 0 Then
                    ControllaValidita = False
                    Call Lista.AddError(Program.LeggiStr(37, "PagErrori") & " : " & CStr(canale_di_partenza_default.value + 1) & " " & Program.LeggiStr(38, "PagErrori"), 20, 1, 1, "CmbCanPartP", 1)
                End If
            End If
            ' Same start-or-default rule as the starting channel, applied to the dual-watch
            ' channel.
            If dual_watch_start.value <> 0 Then
                If strutt.Canali(dual_watch_start.value - 1 + 1).canale_abilitato.Value = 0 Then
                    ControllaValidita = False
                    Call Lista.AddError(Program.LeggiStr(53, "PagErrori") & " : " & CStr(dual_watch_start.value) & " " & Program.LeggiStr(38, "PagErrori"), 20, 1, 1, "CmbDualWatchS", 0)
                End If
            Else
                If strutt.Canali(dual_watch_default.value + 1).canale_abilitato.Value = 0 Then
                    ControllaValidita = False
                    Call Lista.AddError(Program.LeggiStr(52, "PagErrori") & " : " & CStr(dual_watch_default.value + 1) & " " & Program.LeggiStr(38, "PagErrori"), 20, 1, 1, "CmbDualWatchP", 0)
                End If
            End If

            If volume_fonia.Value <> 0 Then
                ' The start volume is stored one above its level, so level volume_fonia - 1 must
                ' not fall below the minimum. Zero means the default is used and skips this check.
                If (volume_fonia.Value - 1) < volume_minimo_fonia.Value Then
                    ControllaValidita = False
                    Call Lista.AddError(Program.LeggiStr(210, "PagErrori"), 20, 1, 1, "CmbVolFoniaS", 0)
                End If
            End If

            ' The default volume is compared directly, with no offset.
            If volume_fonia_default.Value < volume_minimo_fonia.Value Then
                ControllaValidita = False
                Call Lista.AddError(Program.LeggiStr(210, "PagErrori"), 20, 1, 1, "CmbVolFoniaP", 0)
            End If

            Dim GruppoSelezionatoIniziale As Integer
            Dim tempCH As StrCh

            Dim GruppoPresente As Boolean
            GruppoPresente = False
            ' The group is read from strutt.parametri, not from this instance. A non-zero start g
            ' means group g - 1.
            If strutt.parametri.gr_scan_start.Value <> 0 Then
                GruppoSelezionatoIniziale = strutt.parametri.gr_scan_start.Value - 1
            Else
                GruppoSelezionatoIniziale = strutt.parametri.gr_scan_default.Value
            End If
            ' Looks for any enabled channel whose ScannerGruppi bit for the chosen group is 1.
            ' Both priority outcomes set GruppoPresente to True and jump out, so the priority bit
            ' does not change the result. Without such a channel, GruppoPresente ends False.
            For canale = 0 To strutt.Canali.Count - 1
                tempCH = strutt.Canali(canale + 1)
                If tempCH.canale_abilitato.Value <> 0 Then
                    For countbit = 0 To 9
                        If LeggiBitStringa(tempCH.ScannerGruppi, GruppoSelezionatoIniziale, 1) = 1 Then
                            If LeggiBitStringa(tempCH.ScannerPriorita, GruppoSelezionatoIniziale, 1) = 1 Then
                                GruppoPresente = True
                                GoTo RitornoScanner
                            Else
                                GruppoPresente = True
                                GoTo RitornoScanner
                            End If
                        End If
                        GruppoPresente = False
                    Next
                End If
            Next
RitornoScanner:
            ' Group 9 is accepted even if no channel belongs to it, so the Clearall default of 9
            ' always passes.
            If GruppoSelezionatoIniziale = 9 Then GruppoPresente = True
            If GruppoPresente = False Then
                ControllaValidita = False
                If strutt.parametri.gr_scan_start.Value <> 0 Then
                    Call Lista.AddError(Program.LeggiStr(55, "PagErrori") & " : " & CStr(strutt.parametri.gr_scan_start.Value) & " " & Program.LeggiStr(57, "PagErrori"), 20, 1, 1, "CmbGrScanS", 0)
                Else
                    Call Lista.AddError(Program.LeggiStr(56, "PagErrori") & " : " & CStr(gr_scan_default.Value + 1) & " " & Program.LeggiStr(57, "PagErrori"), 20, 1, 1, "CmbGrScanP", 0)
                End If
            End If

            'controllo utenza
            If Superutente Then
                ' Applies only when Superutente is set: both customer fields must be non-empty.
                If nome_cliente_int = "" Or codice_adhoc = "" Then
                    ControllaValidita = False
                    Call Lista.AddError(Program.LeggiStr(65, "PagErrori"), 14, 1, 0, 0, 0)
                End If
            End If
        Catch
            ' Any exception counts as a failed validation, so callers see False even if no error
            ' entry was added.
            ControllaValidita = False
            Call Program.ControllaErrori("Function ControllaValidita of Class StrSingle")
        End Try
    End Function

    ''' <summary>
    ''' The same flag normalisation as CompatibilitaClasse, without the firmware-dependent rebuild
    ''' of the band tables.
    ''' </summary>
    Public Sub CompatibilitaLettura()
        Try
            If etsi_dec_o_hex.Value <> 0 Then etsi_dec_o_hex.Value = 1
            If modem_etsi_o_trasp.Value <> 0 Then invio_pacchetto_modem.Value = 1
        Catch
            Call Program.ControllaErrori("Sub CompatibilitaLettura of Class StrSingle")
        End Try
    End Sub
    ''' <summary>
    ''' Returns 20 copies of Chr(i), where i is the first NewAmpiezzaToni index whose threshold
    ''' exceeds LevelEncRms(deviazione_encoder/100) × 2.828 / 1000. Example: 3000 → index 30 → 305 →
    ''' 0.86254. The first larger threshold is 0.8671 at index 66, so the result is Chr(66) twenty
    ''' times. It returns "" if no threshold is larger, and Nothing after a reported exception. The
    ''' strutt argument does not affect the result.
    ''' </summary>
    Private Function CalcolaAmpiezzaToni(ByVal strutt As StrToneSet) As String
        Try
            Dim i As Long
            Dim valtemp As Integer
            Dim counttemp As Long
            Dim deviazionetemp As Double
            Dim Ritorno As String
            ' CInt rounds halves to even: 3050 → 30.5 → 30, while 3150 → 31.5 → 32.
            valtemp = CInt(deviazione_encoder.value / 100)
            deviazionetemp = 0
            Ritorno = ""
            If tipo_mod_fonia.Value <> 0 Then
            End If
            deviazionetemp = LevelEncRms(valtemp)
            deviazionetemp = deviazionetemp * 2.828 / 1000
            ' Stops at the first threshold above the amplitude, so only one character code is
            ' emitted.
            For i = 0 To UBound(NewAmpiezzaToni, 1) - 1
                If deviazionetemp < Me.NewAmpiezzaToni(i) Then
                    For counttemp = 0 To 19
                        Ritorno = Ritorno & Chr(i)
                    Next
                    Exit For
                End If
            Next i
            Return Ritorno
        Catch
            Call Program.ControllaErrori("Function CalcolaAmpiezzaToni of Class StrSingle")
        End Try
    End Function
    ''' <summary>
    ''' Returns 40 copies of Chr(i), where i is the first NewAmpiezzaToni index above the subtone
    ''' level × 2.828 / 1000. Example: the default deviazione_subtono 9 → DeviazioneSub 500 (within
    ''' 100 to 1000) → LevelSubRms(9) = 530 → 1.49884. The first larger threshold is 1.5012 at index
    ''' 115, giving Chr(115) forty times. It returns "" if nothing is larger, and Nothing after a
    ''' reported exception.
    ''' </summary>
    Private Function CalcolaAmpiezzaSubtoni() As String
        Try
            Dim deviazionetemp As Double
            Dim Ritorno As String
            Dim i, counttemp As Long

            deviazionetemp = 0
            Ritorno = ""
            ' A DeviazioneSub entry of 0, or one outside 100 to 1000, falls back to
            ' LevelSubRms(0), which is 0. The loop then picks index 0, because 0.0129 is the first
            ' threshold above 0.
            If Me.DeviazioneSub(deviazione_subtono.value) = 0 Then
                deviazionetemp = LevelSubRms(0)
            Else
                If Me.DeviazioneSub(deviazione_subtono.value) >= 100 And Me.DeviazioneSub(deviazione_subtono.value) <= 1000 Then
                    deviazionetemp = Me.LevelSubRms(CInt(deviazione_subtono.value))
                Else
                    deviazionetemp = Me.LevelSubRms(0)
                End If
            End If
            ' Same scaling as the tone path, so both amplitude codes are measured against the same
            ' NewAmpiezzaToni thresholds.
            deviazionetemp = deviazionetemp * 2.828 / 1000
            For i = 0 To UBound(NewAmpiezzaToni) - 1
                If deviazionetemp < NewAmpiezzaToni(i) Then
                    For counttemp = 0 To 39
                        Ritorno = Ritorno & Chr(i)
                    Next
                    Exit For
                End If
            Next i
            CalcolaAmpiezzaSubtoni = Ritorno
        Catch
            Call Program.ControllaErrori("Function CalcolaAmpiezzaSubtoni of Class StrSingle")
        End Try
    End Function
End Class
