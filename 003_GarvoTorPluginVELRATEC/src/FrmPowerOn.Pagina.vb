' Shows and edits the power-on settings held in a StrSingle structure. inizializza stores the
' structure in localstrutt, sets captions from LeggiStr, fills the check list and each combo box,
' then calls Aggiorna, which copies the structure's values into the controls as list positions.
' CaricaListaDaStrutt and AggiornaStruttDaLista convert between fifteen check list items and
' fifteen flag fields, using the same fixed order in both directions. Posiziona and
' EseguiComandidiClick link each of the three tab pages to the frames shown with it. Escape passes
' control to the MDI parent through FrmPadre.
Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.CompilerServices
Imports System.Drawing
Imports System.Math
Imports System.Diagnostics.FileVersionInfo
Imports MySql.Data.MySqlClient
Imports GarvoTorLib.ModConnessioni
Imports GarvoTorLib.ClsInterfaccia
Imports GarvoTorLib.ClsRete
Imports GarvoTorLib.ModRadioReceiver

Partial Public Class FrmPowerOn
    Inherits System.Windows.Forms.Form

#Region "Variabili Private"

#End Region

#Region "Eventi KeyDown e KeyUp"

    ''' <summary>
    ''' Escape calls RisettaFuoco on the parent form. Any other key is explicitly marked as not
    ''' handled, so normal key processing continues.
    ''' </summary>
    Private Sub FrmPowerOn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If

    End Sub

    Private Sub FrmPowerOn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.F1 Then
        End If

    End Sub

#End Region

#Region "Procedure Pubbliche"
    ''' <summary>
    ''' The order of steps matters. The structure is stored first, then every list and combo is
    ''' filled, and only at the end does Aggiorna select items by index, because setting
    ''' SelectedIndex beyond a combo's item count throws. Any exception jumps to the Catch, which
    ''' reports it through ControllaErrori and leaves the controls after the failing step unset.
    ''' </summary>
    Public Sub inizializza(ByVal struttsingle As StrSingle)
        Try

            '------------------ Inizializza la schermata con la Routine impostazioni ------------------

            localstrutt = struttsingle
            Call impostazioni() '  Setta le variabili per Central1.tab.frx

            'assegnamento numero di form di appartenenza
            FrmPadre = Me.MdiParent

            'Titolo della form

            Text = LeggiStr(40, nometabpag)
            ' Tab pages 0, 1 and 2 are the same three pages that Posiziona and
            ' EseguiComandidiClick pair with the frames.
            SSTab1.TabPages(0).Text = LeggiStr(200, nometabpag)
            SSTab1.TabPages(1).Text = LeggiStr(201, nometabpag)
            SSTab1.TabPages(2).Text = LeggiStr(202, nometabpag)

            '----------------------------------------------------------------------------------
            If Superutente = 0 Then

                ' When Superutente is 0, typed characters are masked with an asterisk. Any other
                ' value sets vbNullChar, which shows the password as plain text.
                TxtPassword.PasswordChar = "*"
            Else
                TxtPassword.PasswordChar = vbNullChar
            End If

            LstPowerOn.Items.Clear()
            ' Adds fifteen captions, from LeggiStr 70 to 84. Their order is the order used by
            ' CaricaListaDaStrutt and AggiornaStruttDaLista, so item 0 is monitor_sel_etsi and
            ' item 14 is newstop_audio_sync.
            For i As Long = 0 To 14
                LstPowerOn.Items.Add(LeggiStr(70 + i, nometabpag))
            Next

            '---------------------------------------------------------------------------------
            'Carica la lista con i valori dalla struttura
            CaricaListaDaStrutt()

            Call ImpostaStileLegenda(RTBox1, LeggiStr(60, nometabpag), LeggiStr(61, nometabpag) & vbCrLf & LeggiStr(62, nometabpag))

            Call AssegnaProprietaFont(FontSizeColor.FrameNormal, Frame3)

            '-------------- Modifica Interventi LP -----------------
            LblAccSucc.Text = LeggiStr(160, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblAccSucc)

            '-------------- Modifica Interventi HP -----------------
            LblPrimaAcc.Text = LeggiStr(161, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPrimaAcc)

            LblVolFonia.Text = LeggiStr(100, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblVolFonia)

            ' Every combo whose name ends in S first gets the LeggiStr(150) entry, so position 0
            ' is that entry and the entries added by RiempiCombo start at position 1. The matching
            ' P combo has no such entry, so its entries start at position 0. AggiornaPagina relies
            ' on this layout.
            CmbVolFoniaS.Items.Clear()
            CmbVolFoniaS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbVolFoniaS, 1, 47)

            CmbVolFoniaP.Items.Clear()
            Call RiempiCombo(CmbVolFoniaP, 1, 47)

            LblMinVolFonia.Text = LeggiStr(113, nometabpag)

            ' The minimum volume has a single combo with no S/P pair, so no visibility switch
            ' applies to it.
            CmbMinVolFonia.Items.Clear()
            Call RiempiCombo(CmbMinVolFonia, 1, 47)

            LblAvvAcus.Text = LeggiStr(101, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblAvvAcus)

            CmbAvvAcusS.Items.Clear()
            CmbAvvAcusS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbAvvAcusS, 0, 9)

            CmbAvvAcusP.Items.Clear()
            Call RiempiCombo(CmbAvvAcusP, 0, 9)

            LblVolToni.Text = LeggiStr(102, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblVolToni)

            CmbVolToniS.Items.Clear()
            CmbVolToniS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbVolToniS, 0, 9)

            CmbVolToniP.Items.Clear()
            Call RiempiCombo(CmbVolToniP, 0, 9)

            LblCanPart.Text = LeggiStr(103, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblCanPart)

            CmbCanPartS.Items.Clear()
            CmbCanPartS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbCanPartS, 1, 128)

            CmbCanPartP.Items.Clear()
            Call RiempiCombo(CmbCanPartP, 1, 128)

            '------------------------------------------------------------------------------------------------
            LblPart.Text = LeggiStr(104, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPart)

            CmbPartS.Items.Clear()
            CmbPartS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbPartS, 0, 99)

            CmbPartP.Items.Clear()
            Call RiempiCombo(CmbPartP, 0, 99)

            LblSquelch.Text = LeggiStr(107, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblSquelch)

            CmbSquelchS.Items.Clear()
            CmbSquelchS.Items.Add(LeggiStr(150, nometabpag))
            ' The squelch lists are filled by RiempiCombodaDb instead of RiempiCombo, but the S
            ' combo still gets the LeggiStr(150) entry at position 0 first.
            Call RiempiCombodaDb(CmbSquelchS, 210, 212)

            CmbSquelchP.Items.Clear()
            Call RiempiCombodaDb(CmbSquelchP, 210, 212)

            LblGrScan.Text = LeggiStr(105, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblGrScan)

            CmbGrScanS.Items.Clear()
            CmbGrScanS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbGrScanS, 1, 10)

            CmbGrScanP.Items.Clear()
            Call RiempiCombo(CmbGrScanP, 1, 10)

            LblDualWatch.Text = LeggiStr(106, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblDualWatch)

            CmbDualWatchS.Items.Clear()
            CmbDualWatchS.Items.Add(LeggiStr(150, nometabpag))
            Call RiempiCombo(CmbDualWatchS, 1, 128)

            CmbDualWatchP.Items.Clear()
            Call RiempiCombo(CmbDualWatchP, 1, 128)


            LblContrLCD.Text = LeggiStr(131, nometabpag)

            CmbContrLCD.Items.Clear()
            ' Contrast values 0 to 15 are added directly, so position equals value: a
            ' contrasto_lcd value of 7 selects item 7, which is 7.
            For i As Long = 0 To 15
                CmbContrLCD.Items.Add(i)
            Next

            '---------------------------Spk_On_Mic_Of-------------------------------------------
            LblSpkMic.Text = LeggiStr(108, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblSpkMic)

            CmbSpkMic.Items.Clear()
            ' SpkMic, and AlIn below, get no extra first entry, so their structure values count
            ' positions from 0 in the RiempiCombodaDb list.
            Call RiempiCombodaDb(CmbSpkMic, 220, 221)

            '--------------------------Alarm in---------------------------------------------
            LblAlIn.Text = LeggiStr(109, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblAlIn)

            CmbAlIn.Items.Clear()
            Call RiempiCombodaDb(CmbAlIn, 230, 231)

            LblPassword.Text = LeggiStr(90, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPassword)

            ' The password field accepts at most five characters.
            TxtPassword.MaxLength = 5

            LblPot10.Text = LeggiStr(162, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelNormal, LblPot10)
            LblPot25.Text = LeggiStr(163, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelNormal, LblPot25)

            LblPotMin.Text = LeggiStr(110, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPotMin)

            CmbPotMin10.Items.Clear()
            ' The minimum, medium and maximum combos in each column are filled from the same range
            ' (300 to 307, or 400 to 420). The three levels therefore choose from identical lists,
            ' and their structure values are positions in those lists.
            Call RiempiCombodaDb(CmbPotMin10, 300, 307)

            CmbPotMin25.Items.Clear()
            Call RiempiCombodaDb(CmbPotMin25, 400, 420)

            '---------------------------Potenza Medio--------------------------------------------------
            LblPotMed.Text = LeggiStr(111, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPotMed)

            CmbPotMed10.Items.Clear()
            Call RiempiCombodaDb(CmbPotMed10, 300, 307)

            CmbPotMed25.Items.Clear()
            Call RiempiCombodaDb(CmbPotMed25, 400, 420)

            '---------------------------Potenza Massimo------------------------------------------------
            LblPotMax.Text = LeggiStr(112, nometabpag)
            Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPotMax)

            CmbPotMax10.Items.Clear()
            Call RiempiCombodaDb(CmbPotMax10, 300, 307)

            CmbPotMax25.Items.Clear()
            Call RiempiCombodaDb(CmbPotMax25, 400, 420)

            AssegnaHelp(Me, HelpProvider1, "SetAcc.htm")

            ' Aggiorna runs last, once every combo holds its items, because it selects entries by
            ' index.
            Call Aggiorna()

        Catch
            Call ControllaErrori("Sub inizializza of Form FrmPowerOn")
        End Try

    End Sub
    ''' <summary>
    ''' inizializzato is set only after AggiornaPagina returns; if AggiornaPagina throws, this call
    ''' leaves the flag as it was.
    ''' </summary>
    Public Sub Aggiorna()
        Call AggiornaPagina()

        inizializzato = True

    End Sub
    ''' <summary>
    ''' A posfinestra of 0, 1 or 2 selects that tab page and shows only its frames; page 2 shows
    ''' both Frame4 and Frame5. Any other value leaves the tab and frames as they are, but
    ''' PosizionaSuControllo is still called with PosizControllo and PosizIndice.
    ''' </summary>
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)

        Dim tabpag As TabPage

        '------------------------------------------------------------------------------
        ' GESTIONE SCELTA TAB DAL MENU'
        '------------------------------------------------------------------------------
        Select Case posfinestra

            Case 0
                tabpag = SSTab1.TabPages(0)
                SSTab1.SelectedTab = tabpag
                Frame2.Visible = True
                Frame3.Visible = False
                Frame4.Visible = False
                Frame5.Visible = False

            Case 1
                tabpag = SSTab1.TabPages(1)
                SSTab1.SelectedTab = tabpag
                Frame2.Visible = False
                Frame3.Visible = True
                Frame4.Visible = False
                Frame5.Visible = False

            Case 2
                tabpag = SSTab1.TabPages(2)
                SSTab1.SelectedTab = tabpag
                Frame2.Visible = False
                Frame3.Visible = False
                Frame4.Visible = True
                Frame5.Visible = True
        End Select

        Call PosizionaSuControllo(Me, PosizControllo, PosizIndice)

    End Sub
#End Region

#Region "Procedure Private"
    ''' <summary>
    ''' Each structure value is used directly as a SelectedIndex, so it must lie within its combo's
    ''' item count or the assignment throws. Most settings come as an S/P pair: the S value chooses
    ''' an entry, and position 0 (the LeggiStr(150) entry) makes the P combo visible so its default
    ''' can be seen.
    ''' </summary>
    Private Sub AggiornaPagina()

        '---------------------------Spk_On_Mic_Of-----------------------------
        CmbSpkMic.SelectedIndex = localstrutt.spk_on_microt_off.Value
        '----------------------------------------------------------------

        '---------------------------Alarm_in-----------------------------
        CmbAlIn.SelectedIndex = localstrutt.alarm_in.Value
        '----------------------------------------------------------------

        CmbVolFoniaS.SelectedIndex = localstrutt.volume_fonia.Value

        ' Example: volume_fonia.Value 0 selects the LeggiStr(150) entry, so CmbVolFoniaP becomes
        ' visible. A value of 5 selects the fifth RiempiCombo entry and hides CmbVolFoniaP.
        If CmbVolFoniaS.SelectedIndex = 0 Then
            CmbVolFoniaP.Visible = True
        Else
            CmbVolFoniaP.Visible = False
        End If

        ' The P combo is given its stored default even when hidden, so it holds that value whether
        ' or not it is shown.
        CmbVolFoniaP.SelectedIndex = localstrutt.volume_fonia_default.Value

        '---------------------------------------
        CmbMinVolFonia.SelectedIndex = localstrutt.volume_minimo_fonia.Value
        '---------------------------------------

        CmbAvvAcusS.SelectedIndex = localstrutt.volume_avvisi_acustici.Value

        If CmbAvvAcusS.SelectedIndex = 0 Then
            CmbAvvAcusP.Visible = True
        Else
            CmbAvvAcusP.Visible = False
        End If

        CmbAvvAcusP.SelectedIndex = localstrutt.volume_avvisi_acustici_default.Value

        CmbVolToniS.SelectedIndex = localstrutt.volume_toni_selettivi.Value

        If CmbVolToniS.SelectedIndex = 0 Then
            CmbVolToniP.Visible = True
        Else
            CmbVolToniP.Visible = False
        End If

        CmbVolToniP.SelectedIndex = localstrutt.volume_toni_selettivi_default.Value

        '------------------------------------------------------------------

        CmbCanPartS.SelectedIndex = localstrutt.canale_di_partenza.Value

        ' The same S/P rule as above: an S value of 0 shows CmbCanPartP, and any other value hides
        ' it.
        If CmbCanPartS.SelectedIndex = 0 Then
            CmbCanPartP.Visible = True
        Else
            CmbCanPartP.Visible = False
        End If

        CmbCanPartP.SelectedIndex = localstrutt.canale_di_partenza_default.Value

        CmbDualWatchS.SelectedIndex = localstrutt.dual_watch_start.Value

        If CmbDualWatchS.SelectedIndex = 0 Then
            CmbDualWatchP.Visible = True
        Else
            CmbDualWatchP.Visible = False
        End If

        CmbDualWatchP.SelectedIndex = localstrutt.dual_watch_default.Value

        '-----------------------------------------------------------------------------

        CmbPartS.SelectedIndex = localstrutt.stato_di_partenza.Value

        If CmbPartS.SelectedIndex = 0 Then
            CmbPartP.Visible = True
        Else
            CmbPartP.Visible = False
        End If

        CmbPartP.SelectedIndex = localstrutt.stato_di_partenza_default.Value

        ' The squelch pair follows the same rule, although its entries come from RiempiCombodaDb.
        CmbSquelchS.SelectedIndex = localstrutt.livello_squelch.Value

        If CmbSquelchS.SelectedIndex = 0 Then
            CmbSquelchP.Visible = True
        Else
            CmbSquelchP.Visible = False
        End If

        CmbSquelchP.SelectedIndex = localstrutt.livello_squelch_default.Value

        CmbGrScanS.SelectedIndex = localstrutt.gr_scan_start.Value

        If CmbGrScanS.SelectedIndex = 0 Then
            CmbGrScanP.Visible = True
        Else
            CmbGrScanP.Visible = False
        End If

        CmbGrScanP.SelectedIndex = localstrutt.gr_scan_default.Value

        '---------------------------------------

        CmbContrLCD.SelectedIndex = localstrutt.contrasto_lcd.Value

        ' Loc_Contr_LCD keeps the contrast value in its own variable, apart from the combo's
        ' selection.
        Loc_Contr_LCD = localstrutt.contrasto_lcd.Value
        '------------------------------------
        TxtPassword.Text = localstrutt.Password

        ' The power values are positions in the shared 300 to 307 and 400 to 420 lists filled in
        ' inizializza.
        CmbPotMin10.SelectedIndex = localstrutt.vett_pot_min_10.Value
        CmbPotMin25.SelectedIndex = localstrutt.vett_pot_min_25.Value

        CmbPotMed10.SelectedIndex = localstrutt.vett_pot_med_10.Value
        CmbPotMed25.SelectedIndex = localstrutt.vett_pot_med_25.Value

        CmbPotMax10.SelectedIndex = localstrutt.vett_pot_max_10.Value
        CmbPotMax25.SelectedIndex = localstrutt.vett_pot_max_25.Value
    End Sub
    ''' <summary>
    ''' The list is disabled while it is loaded. AggiornaStruttDaLista does nothing while Enabled is
    ''' False, so checks set here are never copied back into localstrutt half done. Every item is
    ''' cleared first, so a field equal to 0 leaves its item unchecked, and any nonzero value counts
    ''' as checked.
    ''' </summary>
    Private Sub CaricaListaDaStrutt()
        Dim i As Integer
        Dim ind As Long

        LstPowerOn.Enabled = False
        For i = 0 To LstPowerOn.Items.Count - 1
            LstPowerOn.SetItemCheckState(i, CheckState.Unchecked)
        Next

        ' ind walks items 0 to 14 in the same order as the captions added in inizializza.
        ' Inserting or moving a field requires the same change in AggiornaStruttDaLista.
        ind = 0
        If localstrutt.monitor_sel_etsi.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.monitor_totale.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.alarm_out.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.aux_out_a.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.aux_out_b.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.visualizzazione_rssi.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.scanner.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.vox.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.led_sel_segue_monitor.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.visu_sms_pag_princ.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.scanner_subtono.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.visu_sempre_ch.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.CanaliSeguonoGruppo.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.abilita_gestione_targa.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1
        If localstrutt.newstop_audio_sync.Value <> 0 Then LstPowerOn.SetItemCheckState(ind, CheckState.Checked)
        ind = ind + 1

        LstPowerOn.Enabled = True
    End Sub
    ''' <summary>
    ''' Each flag is written as exactly 1 or 0 from its item's check state. For example, a field
    ''' loaded as 5 shows as checked and is stored back as 1. Item positions must match
    ''' CaricaListaDaStrutt, or a check would change the wrong field.
    ''' </summary>
    Private Sub AggiornaStruttDaLista()
        Dim ind As Long

        If LstPowerOn.Enabled Then

            ind = 0 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.monitor_sel_etsi.Value = 1 Else localstrutt.monitor_sel_etsi.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.monitor_totale.Value = 1 Else localstrutt.monitor_totale.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.alarm_out.Value = 1 Else localstrutt.alarm_out.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.aux_out_a.Value = 1 Else localstrutt.aux_out_a.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.aux_out_b.Value = 1 Else localstrutt.aux_out_b.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.visualizzazione_rssi.Value = 1 Else localstrutt.visualizzazione_rssi.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.scanner.Value = 1 Else localstrutt.scanner.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.vox.Value = 1 Else localstrutt.vox.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.led_sel_segue_monitor.Value = 1 Else localstrutt.led_sel_segue_monitor.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.visu_sms_pag_princ.Value = 1 Else localstrutt.visu_sms_pag_princ.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.scanner_subtono.Value = 1 Else localstrutt.scanner_subtono.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.visu_sempre_ch.Value = 1 Else localstrutt.visu_sempre_ch.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.CanaliSeguonoGruppo.Value = 1 Else localstrutt.CanaliSeguonoGruppo.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.abilita_gestione_targa.Value = 1 Else localstrutt.abilita_gestione_targa.Value = 0
            ind = ind + 1 : If LstPowerOn.GetItemCheckState(ind) = CheckState.Checked Then localstrutt.newstop_audio_sync.Value = 1 Else localstrutt.newstop_audio_sync.Value = 0
            ind = ind + 1

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds frame visibility from the tab pages' Visible state, using the same tab-to-frame
    ''' pairing as Posiziona: page 0 with Frame2, page 1 with Frame3, and page 2 with both Frame4
    ''' and Frame5.
    ''' </summary>
    Private Sub EseguiComandidiClick()

        If SSTab1.TabPages(0).Visible Then
            Frame2.Visible = True
        Else
            Frame2.Visible = False
        End If

        If SSTab1.TabPages(1).Visible Then
            Frame3.Visible = True
        Else
            Frame3.Visible = False
        End If

        If SSTab1.TabPages(2).Visible Then
            Frame4.Visible = True
            Frame5.Visible = True
        Else
            Frame4.Visible = False
            Frame5.Visible = False
        End If

    End Sub
#End Region

End Class
