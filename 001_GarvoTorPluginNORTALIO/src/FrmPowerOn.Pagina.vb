' Fills and refreshes a settings window whose controls mirror the fields of a StrSingle structure.
' inizializza must run first: it keeps the structure in localstrutt, sets captions from LeggiStr
' by numeric id, fills the lists and combos with their entries, then calls Aggiorna, which selects
' entries from the structure's values through AggiornaPagina. The two check-list loaders match
' flags to items purely by position, so item order and field order must agree. Posiziona lets a
' caller jump to a tab and then to a control, and Escape calls RisettaFuoco on the parent form.
Option Strict Off
Option Explicit On
Partial Public Class FrmPowerOn
	Inherits System.Windows.Forms.Form
	
	Private Sub FrmPowerOn_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
		' Escape goes to the parent form stored by inizializza, so the form must have been
		' initialized before the key is pressed.
		If e.KeyCode = Keys.Escape Then 'esc
			FrmPadre.RisettaFuoco()
		Else
			' Other keys are marked unhandled so they keep their normal processing by the focused
			' control.
			e.Handled = False
		End If
	End Sub
	'
	Private Sub FrmPowerOn_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
		If e.KeyCode = Keys.F1 Then 'F1
			
		End If
	End Sub
	
	Public Sub inizializza(ByVal struttsingle As StrSingle)
		Dim cont As Long
		Try
			' The structure is stored before anything else because AggiornaPagina and both
			' check-list loaders read every value from localstrutt.
			localstrutt = struttsingle
			Call impostazioni()
			' FrmPadre is taken from the MDI parent here, and the Escape handler relies on it
			' being set.
			FrmPadre = Me.MdiParent
			Me.Text = LeggiStr(40, nometabpag)
			SSTab1.TabPages(0).Text = LeggiStr(200, nometabpag)
			SSTab1.TabPages(1).Text = LeggiStr(201, nometabpag)
			SSTab1.TabPages(2).Text = LeggiStr(202, nometabpag)
			SSTab1.TabPages(3).Text = LeggiStr(203, nometabpag)
			
			' With Superutente at 0 the password is masked with asterisks; any other value sets
			' PasswordChar to Chr(0), which in Windows Forms turns masking off and shows the text
			' as typed.
			If Superutente = 0 Then
				TxtPassword.PasswordChar = "*"
			Else
				TxtPassword.PasswordChar = Chr(0)
			End If
			
			LstPowerOn.Items.Clear()
			' Eight captions with ids 70 to 77 become items 0 to 7, which must exist before
			' CaricaListaSettaggiDaStrutt sets check states by those indexes.
			For cont = 0 To 7
				LstPowerOn.Items.Add(LeggiStr(70 + cont, nometabpag))
			Next cont
			Call CaricaListaSettaggiDaStrutt()
			Call AssegnaProprietaFont(FontSizeColor.FrameNormal, Frame3)
			
			LblAccSucc.Text = LeggiStr(160, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblAccSucc)
			LblPrimaAcc.Text = LeggiStr(161, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPrimaAcc)
			
			LblVolFonia.Text = LeggiStr(100, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblVolFonia)
			
			CmbVolFoniaS.Items.Clear()
			' Each combo ending in S gets the extra entry from string 150 at index 0 before its
			' range, so the range starts at index 1 there, while the matching P combo starts at
			' index 0; AggiornaPagina shows the P combo only when the S combo is on that extra
			' entry.
			CmbVolFoniaS.Items.Add(LeggiStr(150, nometabpag))
			Call RiempiCombo(CmbVolFoniaS, 1, 47)
			CmbVolFoniaP.Items.Clear()
			Call RiempiCombo(CmbVolFoniaP, 1, 47)
			
			LblMinVolFonia.Text = LeggiStr(113, nometabpag)
			' The minimum volume combo has no S and P pair, so its index maps straight onto the
			' filled range.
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
			Call RiempiCombo(CmbCanPartS, 1, 256)
			CmbCanPartP.Items.Clear()
			Call RiempiCombo(CmbCanPartP, 1, 256)
			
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
			Call RiempiCombo(CmbDualWatchS, 1, 256)
			CmbDualWatchP.Items.Clear()
			Call RiempiCombo(CmbDualWatchP, 1, 256)
			
			LblSpkMic.Text = LeggiStr(108, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblSpkMic)
			CmbSpkMic.Items.Clear()
			' This combo, like CmbAlIn, CmbRXConst, CmbImpDR and CmbPasso, has no extra first
			' entry, so the stored value is used directly as its index.
			Call RiempiCombodaDb(CmbSpkMic, 220, 221)
			
			LstImpostazioni.Items.Clear()
			' Seven captions with ids 500 to 506 become items 0 to 6, matching the seven flags
			' read by CaricaListaOpzioniDaStrutt.
			For cont = 0 To 6
				LstImpostazioni.Items.Add(LeggiStr(500 + cont, nometabpag))
			Next cont
			Call CaricaListaOpzioniDaStrutt()
			
			ChkAbilTarga.Text = LeggiStr(550, nometabpag)
			' The second check box starts disabled; AggiornaPagina enables it only when
			' abilita_gestione_targa is 1.
			ChkRiproponiTarga.Enabled = False
			ChkRiproponiTarga.Text = LeggiStr(551, nometabpag)
			
			LblContrLCD.Text = LeggiStr(131, nometabpag)
			CmbContrLCD.Items.Clear()
			' Items 0 to 15 are added in order, so index equals the contrast value; for example
			' contrasto_lcd 7 selects item 7.
			For cont = 0 To 15
				CmbContrLCD.Items.Add(cont)
			Next cont
			
			LblAlIn.Text = LeggiStr(109, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblAlIn)
			CmbAlIn.Items.Clear()
			Call RiempiCombodaDb(CmbAlIn, 230, 231)
			
			LblRXConst.Text = LeggiStr(120, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblRXConst)
			CmbRXConst.Items.Clear()
			Call RiempiCombodaDb(CmbRXConst, 260, 261)
			
			LblImpDR.Text = LeggiStr(600, nometabpag)
			CmbImpDR.Items.Clear()
			Call RiempiCombodaDb(CmbImpDR, 601, 602)
			
			LblPasso.Text = LeggiStr(630, nometabpag)
			' The step combo starts disabled; AggiornaPagina enables it only when CmbImpDR has a
			' non-zero index.
			CmbPasso.Enabled = False
			CmbPasso.Items.Clear()
			Call RiempiCombodaDb(CmbPasso, 631, 632)
			
			LblPassword.Text = LeggiStr(90, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPassword)
			' MaxLength only limits what the user types; the stored password assigned to Text in
			' AggiornaPagina is not cut to five characters.
			TxtPassword.MaxLength = 5
			
			LblPot10.Text = LeggiStr(162, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelNormal, LblPot10)
			
			LblPot25.Text = LeggiStr(163, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelNormal, LblPot25)
			
			LblPotMin.Text = LeggiStr(110, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPotMin)
			CmbPotMin10.Items.Clear()
			' Each power level has two combos, the 10 one filled from ids 300 to 307 and the 25
			' one from ids 400 to 420, so their valid index ranges differ.
			Call RiempiCombodaDb(CmbPotMin10, 300, 307)
			CmbPotMin25.Items.Clear()
			Call RiempiCombodaDb(CmbPotMin25, 400, 420)
			
			LblPotMed.Text = LeggiStr(111, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPotMed)
			CmbPotMed10.Items.Clear()
			Call RiempiCombodaDb(CmbPotMed10, 300, 307)
			CmbPotMed25.Items.Clear()
			Call RiempiCombodaDb(CmbPotMed25, 400, 420)
			
			LblPotMax.Text = LeggiStr(112, nometabpag)
			Call AssegnaProprietaFont(FontSizeColor.LabelSmall, LblPotMax)
			CmbPotMax10.Items.Clear()
			Call RiempiCombodaDb(CmbPotMax10, 300, 307)
			CmbPotMax25.Items.Clear()
			Call RiempiCombodaDb(CmbPotMax25, 400, 420)
			
			Call AssegnaHelp(Me, HelpProvider1, "SetAcc.htm")
			
			' Values are applied only after all combos are filled, since setting SelectedIndex on
			' an empty or shorter combo raises ArgumentOutOfRangeException.
			Aggiorna()
			
		Catch ex As Exception
			' Any failure skips the rest of the setup and is passed to ControllaErrori with a text
			' naming this method.
			ControllaErrori("Sub inizializza of Form FrmPowerOn")
		End Try
	End Sub
	
	Public Sub Aggiorna()
		
		' If AggiornaPagina throws, the flag below is never set and the exception reaches the
		' caller, which in inizializza is the Catch block.
		Call AggiornaPagina()
		
		'abilita il caricamento della tastiera
		inizializzato = True
	End Sub
	
	''' <summary>
	''' The parameters are untyped and bound late under Option Strict Off; posfinestra 0, 1 or 2
	''' picks a tab and its frames, any other value leaves the tab as it is, and
	''' PosizionaSuControllo is called in every case.
	''' </summary>
	Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)
		Dim appoggio As TabPage
		Select Case posfinestra
			Case 0
				appoggio = SSTab1.TabPages.Item(0)
				SSTab1.SelectedTab = appoggio
				Frame2.Visible = True
				Frame3.Visible = False
				Frame4.Visible = False
				Frame5.Visible = False
			Case 1
				appoggio = SSTab1.TabPages.Item(1)
				SSTab1.SelectedTab = appoggio
				Frame2.Visible = False
				Frame3.Visible = True
				Frame4.Visible = False
				Frame5.Visible = False
			Case 2
				appoggio = SSTab1.TabPages.Item(2)
				SSTab1.SelectedTab = appoggio
				Frame2.Visible = False
				Frame3.Visible = False
				' Tab 2 is the only case that shows two frames at once; tab 3 is never selected
				' here.
				Frame4.Visible = True
				Frame5.Visible = True
		End Select
		Call PosizionaSuControllo(Me, PosizControllo, PosizIndice)
	End Sub
	
	Private Sub AggiornaPagina()
		' Every stored value is used directly as a combo index, so a value beyond the items added
		' in inizializza makes the SelectedIndex setter throw.
		CmbSpkMic.SelectedIndex = localstrutt.spk_on_microt_off.Value
		CmbAlIn.SelectedIndex = localstrutt.alarm_in.Value 'cl_altoparlanteInt
		CmbRXConst.SelectedIndex = localstrutt.TIPO_AF_RX_CONST.Value 'cl_tipografia_RX_CONST
		CmbImpDR.SelectedIndex = localstrutt.Tipo_Num_CH.Value
		' CmbImpDR is set first so that this check sees the stored value; the step combo still
		' receives its index even while disabled.
		If CmbImpDR.SelectedIndex <> 0 Then
			CmbPasso.Enabled = True
		Else
			CmbPasso.Enabled = False
		End If
		CmbPasso.SelectedIndex = localstrutt.Tipo_Passo.Value
		CmbVolFoniaS.SelectedIndex = localstrutt.volume_fonia.Value 'per label
		' Stored value 0 selects the extra entry, so the P combo becomes visible; for example
		' volume_fonia 0 shows CmbVolFoniaP, while volume_fonia 5 hides it, and the P combo gets
		' its index either way.
		If CmbVolFoniaS.SelectedIndex = 0 Then 'se è col valore risp
			CmbVolFoniaP.Visible = True
		Else
			CmbVolFoniaP.Visible = False
		End If
		CmbVolFoniaP.SelectedIndex = localstrutt.volume_fonia_default.Value
		CmbMinVolFonia.SelectedIndex = localstrutt.volume_minimo_fonia.Value
		CmbAvvAcusS.SelectedIndex = localstrutt.volume_avvisi_acustici.Value
		If CmbAvvAcusS.SelectedIndex = 0 Then 'se è col valore risp
			CmbAvvAcusP.Visible = True
		Else
			CmbAvvAcusP.Visible = False
		End If
		CmbAvvAcusP.SelectedIndex = localstrutt.volume_avvisi_acustici_default.Value
		CmbVolToniS.SelectedIndex = localstrutt.volume_toni_selettivi.Value
		If CmbVolToniS.SelectedIndex = 0 Then 'se è col valore risp
			CmbVolToniP.Visible = True
		Else
			CmbVolToniP.Visible = False
		End If
		CmbVolToniP.SelectedIndex = localstrutt.volume_toni_selettivi_default.Value
		CmbCanPartS.SelectedIndex = localstrutt.canale_di_partenza.value
		If CmbCanPartS.SelectedIndex = 0 Then 'se è col valore risp
			CmbCanPartP.Visible = True
		Else
			CmbCanPartP.Visible = False
		End If
		CmbCanPartP.SelectedIndex = localstrutt.canale_di_partenza_default.value
		CmbDualWatchS.SelectedIndex = localstrutt.dual_watch_start.value
		If CmbDualWatchS.SelectedIndex = 0 Then 'se è col valore risp
			CmbDualWatchP.Visible = True
		Else
			CmbDualWatchP.Visible = False
		End If
		CmbDualWatchP.SelectedIndex = localstrutt.dual_watch_default.value
		CmbPartS.SelectedIndex = localstrutt.stato_di_partenza.Value
		If CmbPartS.SelectedIndex = 0 Then 'se è col valore risp
			CmbPartP.Visible = True
		Else
			CmbPartP.Visible = False
		End If
		CmbPartP.SelectedIndex = localstrutt.stato_di_partenza_default.Value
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
		CmbContrLCD.SelectedIndex = localstrutt.contrasto_lcd.Value
		' The contrast value is also copied into Loc_Contr_LCD, outside the combo.
		Loc_Contr_LCD = localstrutt.contrasto_lcd.Value
		' The password is assigned directly, with no masking or length check here.
		TxtPassword.Text = localstrutt.Password
		
		CmbPotMin10.SelectedIndex = localstrutt.vett_pot_min_10.Value
		CmbPotMin25.SelectedIndex = localstrutt.vett_pot_min_25.Value
		CmbPotMed10.SelectedIndex = localstrutt.vett_pot_med_10.Value
		CmbPotMed25.SelectedIndex = localstrutt.vett_pot_med_25.Value
		CmbPotMax10.SelectedIndex = localstrutt.vett_pot_max_10.Value
		CmbPotMax25.SelectedIndex = localstrutt.vett_pot_max_25.Value
		
		' Only the exact value 1 counts as enabled; any other value, including 2, disables and
		' clears both check boxes.
		If localstrutt.abilita_gestione_targa.Value = 1 Then
			ChkRiproponiTarga.Enabled = True
			ChkAbilTarga.Checked = True
		Else
			ChkRiproponiTarga.Enabled = False
			ChkAbilTarga.Checked = False
		End If
		' The second box is checked only when both fields are 1; for example
		' abilita_gestione_targa 0 with riproponi_targa 1 leaves it unchecked and disabled.
		If ChkRiproponiTarga.Enabled = True Then
			If localstrutt.riproponi_targa.Value = 1 Then
				ChkRiproponiTarga.Checked = True
			Else
				ChkRiproponiTarga.Checked = False
			End If
		Else
			ChkRiproponiTarga.Checked = False
		End If
		
	End Sub
	
	Private Sub CaricaListaSettaggiDaStrutt()
		Dim contatore As Long
		Dim cont As Integer
		' The list is disabled while it is rebuilt, every item is cleared first, and then each
		' non-zero flag checks the item at the running index.
		LstPowerOn.Enabled = False
		For cont = 0 To LstPowerOn.Items.Count - 1
			LstPowerOn.SetItemCheckState(cont, CheckState.Unchecked)
		Next
		contatore = 0
		' Field order fixes item position: monitor_sel_etsi is item 0, monitor_totale 1, alarm_out
		' 2, aux_out_a 3, aux_out_b 4, visualizzazione_rssi 5, scanner 6 and vox 7, which must
		' match the order of captions 70 to 77.
		If localstrutt.monitor_sel_etsi.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.monitor_totale.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1 'monitor_tot_etsi
		If localstrutt.alarm_out.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.aux_out_a.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.aux_out_b.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.visualizzazione_rssi.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.scanner.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.vox.Value <> 0 Then
			LstPowerOn.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		
		LstPowerOn.Enabled = True
	End Sub
	
	Private Sub CaricaListaOpzioniDaStrutt()
		Dim contatore As Long
		Dim cont As Integer
		' Same position scheme as CaricaListaSettaggiDaStrutt: the list is cleared, then each
		' non-zero flag checks the item at its index.
		LstImpostazioni.Enabled = False
		For cont = 0 To LstImpostazioni.Items.Count - 1
			LstImpostazioni.SetItemCheckState(cont, CheckState.Unchecked)
		Next
		contatore = 0
		' Items 0 to 6 are, in order, led_sel_segue_monitor, visu_sms_pag_princ, scanner_subtono,
		' visu_sempre_ch, CanaliSeguonoGruppo, newstop_audio_sync and InterfonoEnable, matching
		' captions 500 to 506.
		If localstrutt.led_sel_segue_monitor.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.visu_sms_pag_princ.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.scanner_subtono.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.visu_sempre_ch.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.CanaliSeguonoGruppo.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.newstop_audio_sync.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		If localstrutt.InterfonoEnable.Value <> 0 Then
			LstImpostazioni.SetItemCheckState(contatore, CheckState.Checked)
		End If
		contatore = contatore + 1
		LstImpostazioni.Enabled = True
	End Sub
	
End Class
