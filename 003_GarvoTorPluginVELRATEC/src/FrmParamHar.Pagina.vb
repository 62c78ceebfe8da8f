' Lets the user view and edit the hardware parameters held in a structure passed in from the
' parent MDI form. inizializza must run first: it stores the structure in localstrutt, keeps the
' MDI parent as FrmPadre, and fills captions, combo items and power-table labels from the string
' table selected by nometabpag. It then calls Aggiorna, which copies the structure's values into
' the grid and the controls. From then on, each combo and text-box handler writes the user's edit
' straight back into localstrutt, the state all these methods share. Changing tab shows only that
' tab's frames, and Escape hands focus back to FrmPadre.
Option Strict Off
Option Explicit On

Imports RenrilioLibrary
Imports System.Data.OleDb


Partial Public Class FrmParamHar
	Inherits System.Windows.Forms.Form
	
''' <summary>
''' Sets up the read-only value grid TblVal: localized title and headers, row captions in column 0,
''' and fixed numeric texts in columns 1 to 3.
''' </summary>
Private Sub FrmParamHar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
	
	Me.Text = LeggiStr(40, nometabpag)
	
	' Column 0 holds the row captions, so its header is left blank.
	TblVal.TableStyles(0).GridColumnStyles(0).HeaderText = ""
	TblVal.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(33, nometabpag)
	TblVal.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(34, nometabpag)
	TblVal.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(35, nometabpag)
	' Strings 30, 31 and 32 label the three rows; the value columns are filled just below.
	DTVal.Rows(0)(0) = LeggiStr(30, nometabpag)
	DTVal.Rows(1)(0) = LeggiStr(31, nometabpag)
	DTVal.Rows(2)(0) = LeggiStr(32, nometabpag)
    
	' Each row repeats one fixed text across its three value columns: "230" in row 0, "300" in row
	' 1 and "130" in row 2.
	DTVal.Rows(0)(1) = "230"
	DTVal.Rows(0)(2) = "230"
	DTVal.Rows(0)(3) = "230"
	DTVal.Rows(1)(1) = "300"
	DTVal.Rows(1)(2) = "300"
	DTVal.Rows(1)(3) = "300"
	DTVal.Rows(2)(1) = "130"
	DTVal.Rows(2)(2) = "130"
	DTVal.Rows(2)(3) = "130"
	' The grid is disabled, so these values are shown but cannot be edited.
	TblVal.Enabled = False
	' gestisco errore nel set della cella
	Try
		' If the current cell sits on the caption column, it is moved to column 1 of the same row;
		' any exception from reading or setting CurrentCell is swallowed.
		If TblVal.CurrentCell.ColumnNumber = 0 Then
            TblVal.CurrentCell = New DataGridCell(TblVal.CurrentCell.RowNumber, 1)
        End If
	Catch ex As Exception
	End Try
	' gestisco errore nel set della cella
    Try
        ' The same move off column 0 is applied to the power grid TblPot.
        If TblPot.CurrentCell.ColumnNumber = 0 Then
            TblPot.CurrentCell = New DataGridCell(TblPot.CurrentCell.RowNumber, 1)
        End If
    Catch ex As Exception
	End Try
End Sub

Private Sub FrmParamHar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
	' Only Escape is handled here: the parent form's RisettaFuoco is called, and every other key
	' is left unhandled for normal processing.
	If e.KeyCode = System.Windows.Forms.Keys.Escape Then
		' final de pagina e visualizzo la precedente
		FrmPadre.RisettaFuoco()
	Else
		e.Handled = False
	End If
End Sub

''' <summary>
''' Builds the whole page once, in a fixed order: store the structure, take the MDI parent, hide the
''' frames, set captions and combo items, label the power rows, and finally load the values through
''' Aggiorna.
''' </summary>
Public Sub inizializza(ByRef struttsingle As StrSingle)
	Try
		
		' salvo la struttura
		localstrutt = struttsingle
		' salvo la Form del menu
		FrmPadre = Me.MdiParent
		
		' inizializzo alcune variabili
		impostazioni()
		
		' The tab control stays hidden while its pages are built and is shown again only at the
		' end of the Try block.
		SSTab1.Visible = False
		SSTab1.TabPages(0).Text = LeggiStr(1, nometabpag)
		SSTab1.TabPages(1).Text = LeggiStr(2, nometabpag)
		SSTab1.TabPages(2).Text = LeggiStr(3, nometabpag)
		SSTab1.TabPages(3).Text = LeggiStr(4, nometabpag)
		SSTab1.TabPages(4).Text = LeggiStr(5, nometabpag)
		
		Frame2.Visible = True
		
        LblTrasmSer.Text = LeggiStr(10, nometabpag)
        CmbTrasmSer.Items.Clear()
        ' Combo items are string-table entries from ValMin to ValMax, so the item position matches
        ' the number stored in the structure: 50..51 gives two choices, 60..64 five, 70..71 two.
        RiempiCombodaDb(CmbTrasmSer, 50, 51)

        LblTipoFront.Text = LeggiStr(11, nometabpag)
        CmbTipoFront.Items.Clear()
        RiempiCombodaDb(CmbTipoFront, 60, 64)

		
		LblConfigAltop.Text = LeggiStr(13, nometabpag)
        CmbConfigAltop.Items.Clear()
        RiempiCombodaDb(CmbConfigAltop, 70, 71)

        LblTimAtt.Text = LeggiStr(14, nometabpag)
        LblTimcoda.Text = LeggiStr(15, nometabpag)
        LblTimeAudio.Text = LeggiStr(16, nometabpag)

        RichTextBox1.Visible = True
        ' The legend body is three string-table entries joined with line breaks, under the title
        ' from string 24.
        Call ImpostaStileLegenda(RichTextBox1, LeggiStr(24, nometabpag), LeggiStr(100, nometabpag) & vbCrLf & LeggiStr(101, nometabpag) & vbCrLf & LeggiStr(102, nometabpag))

        LblTettoSub.Text = LeggiStr(110, nometabpag)
        LblSogliaAgg.Text = LeggiStr(111, nometabpag)
        LblIncrAgg.Text = LeggiStr(112, nometabpag)
        LblIncrDop.Text = LeggiStr(113, nometabpag)
        LblIncrSin.Text = LeggiStr(114, nometabpag)
        LblIncrMed.Text = LeggiStr(115, nometabpag)
        LblDecrSub.Text = LeggiStr(116, nometabpag)
        LblPercStr.Text = LeggiStr(117, nometabpag)
        LblPercLar.Text = LeggiStr(118, nometabpag)
        LblTempoSg.Text = LeggiStr(119, nometabpag)
        LblTempoAnt.Text = LeggiStr(120, nometabpag)
        LblElemMed.Text = LeggiStr(121, nometabpag)
        LblPercErr.Text = LeggiStr(122, nometabpag)
        LblDivTem.Text = LeggiStr(123, nometabpag)
        LblDecrNota.Text = LeggiStr(124, nometabpag)
        LblSogliaDec.Text = LeggiStr(125, nometabpag)
        LblSogliaScar.Text = LeggiStr(126, nometabpag)
        LblFilToni.Text = LeggiStr(127, nometabpag)
        LblScPort.Text = LeggiStr(128, nometabpag)
        ' Each of the three scan-time boxes accepts at most five characters.
        TxtScPort.MaxLength = 5

        LblScSub.Text = LeggiStr(129, nometabpag)
        TxtScSub.MaxLength = 5
        LblScToni.Text = LeggiStr(130, nometabpag)
        TxtScToni.MaxLength = 5

        TblVal.CaptionVisible = False
        TblPot.CaptionVisible = False
		
		' Columns 0 and 3 both get string 142 as header; they hold the wattage labels, while
		' columns 1 and 4 hold the values for the 10 W and 25 W tables.
		TblPot.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(142, nometabpag)
		TblPot.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(140, nometabpag)
		
		TblPot.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(142, nometabpag)
		TblPot.TableStyles(0).GridColumnStyles(4).HeaderText = LeggiStr(141, nometabpag)
        
        TblPot.Enabled = False
        TblPot.CurrentRowIndex = 1
        TblPot.Enabled = True
        
        Dim I, J, K As Long
        Dim indice As Long
        indice = 3
        TblPot.CurrentRowIndex = 1
		' Only the J = 0 case acts, so each K writes one label: rows 0..7 of column 0 get "3 W"
		' through "10 W", since indice starts at 3.
		For K = 1 To 8
			For J = 0 To TblPot.TableStyles(0).GridColumnStyles.Count - 1
                Select Case J
                    Case 0
                        DTPot.Rows(K - 1)(0) = CStr(indice) & " W"
                        indice = indice + 1
                End Select
            Next J
        Next K

        TblPot.CurrentRowIndex = 1
        indice = 5
		' Here only J = 3 acts, so rows 0..20 of column 3 get "5 W" through "25 W"; DTPot must
		' have at least 21 rows.
		For K = 1 To 21
            For J = 0 To TblPot.TableStyles(0).GridColumnStyles.Count - 1
                Select Case J
                    Case 3
                        DTPot.Rows(K - 1)(3) = CStr(indice) & " W"
                        indice = indice + 1
                End Select
            Next J
        Next K

		TblPot.Focus()
		
		' Aggiorna fills the value columns next to the labels just written.
		Call Aggiorna()

        SSTab1.Visible = True
        SSTab1.TabPages(0).Visible = True


    Catch
        ' Any exception during setup goes to ControllaErrori with this method's name, and the rest
        ' of the setup is skipped.
        Call ControllaErrori("Sub inizializza of Form FrmParamHar")
    End Try
End Sub

''' <summary>
''' Copies the band caption and both power tables from localstrutt into the page, then refreshes
''' every other control through AggiornaPagina.
''' </summary>
Public Sub Aggiorna()
	
	' The band number offsets the string index: banda 0 shows string 151 and banda 2 shows string
	' 153.
	LblBanda.Text = LeggiStr(151 + localstrutt.banda, nometabpag)
	
	Dim i_Renamed As Integer
	' Each character of the table strings holds one value, read with Asc; position i (1-based in
	' Mid) goes to row i - 1. The 10 W table fills only rows 0..7, beside "3 W".."10 W", while the
	' 25 W table fills rows 0..20.
	For i_Renamed = 1 To 21
		If i_Renamed < 9 Then DTPot.Rows(i_Renamed - 1)(1) = Asc(Mid(localstrutt.tab_imp_pot_10W, i_Renamed, 1))
		DTPot.Rows(i_Renamed - 1)(4) = Asc(Mid(localstrutt.tab_imp_pot_25W, i_Renamed, 1))
	Next 
	
	AggiornaPagina()
End Sub

Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
	
End Sub

''' <summary>
''' Loads every combo and text box from localstrutt. Each assignment fires that control's change
''' handler, which writes the value back into the same field; for text boxes, the value first passes
''' through SoloNumeri.
''' </summary>
Private Sub AggiornaPagina()
	Try
		
		' A stored value is used directly as the item position, following the item order set up by
		' RiempiCombodaDb.
		CmbTrasmSer.SelectedIndex = localstrutt.ferma_retry_ser1.Value
		CmbTipoFront.SelectedIndex = localstrutt.tipo_frontale.Value
		CmbConfigAltop.SelectedIndex = localstrutt.hardware_altoparlante.Value
        ' A single Try covers all the assignments, so an exception leaves the later controls
        ' unchanged and is reported to ControllaErrori.
        TxtACK.Text = CStr(localstrutt.timer_ack_retry.value)
        TxtTimCoda.Text = CStr(localstrutt.preset_timer_let_coda_etsi.value)
		TxtTimerAudio.Text = CStr(localstrutt.PRESET_TIMER_AUDIO_NO_CODA.Value)
		
        TxtTettoSub.Text = CStr(localstrutt.tetto_sub.Value)
        TxtSogliaAgg.Text = CStr(localstrutt.soglia_aggancio.Value)
        TxtIncrAgg.Text = CStr(localstrutt.incr_aggancio.Value)
        TxtIncrDop.Text = CStr(localstrutt.incr_doppio.Value)
        TxtIncrSin.Text = CStr(localstrutt.incr_singolo.Value)
        TxtIncrMed.Text = CStr(localstrutt.incr_media.Value)
        TxtDecrSub.Text = CStr(localstrutt.decremento_sub.Value)
        TxtPercStr.Text = CStr(localstrutt.perc_stretta.value)
        TxtPercLar.Text = CStr(localstrutt.perc_larga.value)
        TxtTempoSg.Text = CStr(localstrutt.t_sgancio_sub.Value)
        TxtTempoAnt.Text = CStr(localstrutt.timer_antistrappo.Value)
        TxtElemMed.Text = CStr(localstrutt.elementi_media.Value)
        TxtPercErr.Text = CStr(localstrutt.percentuale_err_lung_toni.Value)
        TxtDivTem.Text = CStr(localstrutt.divisore_tempo_decremento_note.Value)
        TxtDecrNota.Text = CStr(localstrutt.decremento_nota.Value)
        TxtSogliaDec.Text = CStr(localstrutt.soglia_decodifica_nota.Value)
        TxtSogliaScar.Text = CStr(localstrutt.soglia_scarto_differenziale.value)
        TxtFilToni.Text = CStr(localstrutt.filtro_anti_spike_toni.value)

        TxtScPort.Text = CStr(localstrutt.time_min_sc_port.value)
        TxtScSub.Text = CStr(localstrutt.time_min_sc_subt.value)
        TxtScToni.Text = CStr(localstrutt.time_min_sc_toni.value)


	Catch 
        Call ControllaErrori("Sub AggiornaPagina of Form FrmParamHar")
	End Try
End Sub

''' <summary>
''' Clears the combo and adds one string-table entry for each index from ValMin to ValMax, both
''' included; for example, 60..64 gives positions 0..4.
''' </summary>
Private Sub RiempiCombodaDb(ByRef combo As System.Windows.Forms.ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
	Try
		
		combo.Items.Clear()
		
		For i As Integer = ValMin To ValMax
			combo.Items.Add(LeggiStr(i, nometabpag))
		Next i
		
		
    Catch
        ControllaErrori("Sub RiempiCombodaDb of Form FrmParamHar")
	End Try
End Sub

''' <summary>
''' Hides every frame and the legend; inizializza then shows the tab-0 controls again, and the tab
''' handler switches them afterwards.
''' </summary>
Private Sub impostazioni()
	Try
		
		Frame2.Visible = False
		RichTextBox1.Visible = False
		Frame4.Visible = False
		Frame5.Visible = False
		Frame6.Visible = False
		Frame7.Visible = False
		Frame8.Visible = False
		
    Catch 
		Call ControllaErrori("Sub impostazioni of Form FrmParamHar")
	End Try
End Sub

''' <summary>
''' Only the frames of the selected tab page are visible.
''' </summary>
Private Sub SSTab1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
	' Tab 0 owns Frame2 and the legend, tab 1 owns Frame4, tab 2 owns Frame5, tab 3 owns Frame6
	' and Frame7, and tab 4 owns Frame8; each block also hides its own frames when their tab is
	' not selected.
	Select Case SSTab1.SelectedIndex = 0
		Case True
			Frame2.Visible = True
			RichTextBox1.Visible = True
		Case False
			Frame2.Visible = False
			RichTextBox1.Visible = False
	End Select
	Select Case SSTab1.SelectedIndex = 1
		Case True
			Frame4.Visible = True
		Case False
			Frame4.Visible = False
	End Select
	Select Case SSTab1.SelectedIndex = 2
		Case True
			Frame5.Visible = True
		Case False
			Frame5.Visible = False
	End Select
	Select Case SSTab1.SelectedIndex = 3
		Case True
			Frame6.Visible = True
			Frame7.Visible = True
		Case False
			Frame6.Visible = False
			Frame7.Visible = False
	End Select
	Select Case SSTab1.SelectedIndex = 4
		Case True
			Frame8.Visible = True
		Case False
			Frame8.Visible = False
	End Select
End Sub

''' <summary>
''' Each combo handler stores the selected position as the field's value, matching how
''' AggiornaPagina reads it back.
''' </summary>
Private Sub CmbConfigAltop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbConfigAltop.SelectedIndexChanged
	localstrutt.hardware_altoparlante.Value = CmbConfigAltop.SelectedIndex
End Sub
Private Sub CmbTipoFront_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTipoFront.SelectedIndexChanged
	localstrutt.tipo_frontale.Value = CmbTipoFront.SelectedIndex
End Sub
Private Sub CmbTrasmSer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbTrasmSer.SelectedIndexChanged
	localstrutt.ferma_retry_ser1.Value = CmbTrasmSer.SelectedIndex
End Sub
''' <summary>
''' The whole text is selected when the box is entered, so typing replaces the old value.
''' </summary>
Private Sub TxtACK_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtACK.Enter
	TxtACK.SelectAll()
End Sub
Private Sub TxtACK_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtACK.TextChanged
	' SoloNumeri returns the text for the box, with 65000 as its limit argument; the other boxes
	' pass 65535, 255 or 249.
	TxtACK.Text = SoloNumeri(TxtACK.Text, 65000)
	' Replacing Text moves the caret to the start, so it is put back after the last character to
	' let typing continue in order.
	TxtACK.SelectionStart = Len(TxtACK.Text)
    ' Val gives 0 for empty text and stops reading at the first character that is not part of a
    ' number.
    localstrutt.timer_ack_retry.value = Val(TxtACK.Text)
End Sub
Private Sub TxtTimCoda_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTimCoda.Enter
	TxtTimCoda.SelectAll()
End Sub
Private Sub TxtTimCoda_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTimCoda.TextChanged
	' This value is converted with CInt rather than Val before being stored.
	TxtTimCoda.Text = SoloNumeri(TxtTimCoda.Text, 65535)
	TxtTimCoda.SelectionStart = TxtTimCoda.TextLength
	localstrutt.preset_timer_let_coda_etsi.value = CInt(TxtTimCoda.Text)
End Sub
Private Sub TxtTimerAudio_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTimerAudio.Enter
	TxtTimerAudio.SelectAll()
End Sub
Private Sub TxtTimerAudio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTimerAudio.TextChanged
	TxtTimerAudio.Text = SoloNumeri(TxtTimerAudio.Text, 255)
	TxtTimerAudio.SelectionStart = TxtTimerAudio.TextLength
	localstrutt.PRESET_TIMER_AUDIO_NO_CODA.Value = CInt(TxtTimerAudio.Text)
End Sub

Private Sub TxtTettoSub_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTettoSub.Enter
    TxtTettoSub.SelectAll()
End Sub
Private Sub TxtTettoSub_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTettoSub.TextChanged
    ' The tone-detection boxes from here on all pass 249 as their limit and store the result with
    ' Val.
    TxtTettoSub.Text = SoloNumeri(TxtTettoSub.Text, 249)
    TxtTettoSub.SelectionStart = Len(TxtTettoSub.Text)
    localstrutt.tetto_sub.Value = Val(TxtTettoSub.Text)
End Sub

Private Sub TxtSogliaAgg_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSogliaAgg.Enter
    TxtSogliaAgg.SelectAll()
End Sub
Private Sub TxtSogliaAgg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSogliaAgg.TextChanged
    TxtSogliaAgg.Text = SoloNumeri(TxtSogliaAgg.Text, 249)
    TxtSogliaAgg.SelectionStart = Len(TxtSogliaAgg.Text)
    localstrutt.soglia_aggancio.Value = Val(TxtSogliaAgg.Text)
End Sub

Private Sub TxtIncrAgg_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrAgg.Enter
    TxtIncrAgg.SelectAll()
End Sub
Private Sub TxtIncrAgg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrAgg.TextChanged
    TxtIncrAgg.Text = SoloNumeri(TxtIncrAgg.Text, 249)
    TxtIncrAgg.SelectionStart = Len(TxtIncrAgg.Text)
    localstrutt.incr_aggancio.Value = Val(TxtIncrAgg.Text)
End Sub

Private Sub TxtIncrDop_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrDop.Enter
    TxtIncrDop.SelectAll()
End Sub
Private Sub TxtIncrDop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrDop.TextChanged
    TxtIncrDop.Text = SoloNumeri(TxtIncrDop.Text, 249)
    TxtIncrDop.SelectionStart = Len(TxtIncrDop.Text)
    localstrutt.incr_doppio.Value = Val(TxtIncrDop.Text)
End Sub

Private Sub TxtIncrSin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrSin.Enter
    TxtIncrSin.SelectAll()
End Sub
Private Sub TxtIncrSin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrSin.TextChanged
    TxtIncrSin.Text = SoloNumeri(TxtIncrSin.Text, 249)
    TxtIncrSin.SelectionStart = Len(TxtIncrSin.Text)
    localstrutt.incr_singolo.Value = Val(TxtIncrSin.Text)
End Sub

Private Sub TxtIncrMed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrMed.Enter
    TxtIncrMed.SelectAll()
End Sub
Private Sub TxtIncrMed_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIncrMed.TextChanged
    TxtIncrMed.Text = SoloNumeri(TxtIncrMed.Text, 249)
    TxtIncrMed.SelectionStart = Len(TxtIncrMed.Text)
    localstrutt.incr_media.Value = Val(TxtIncrMed.Text)
End Sub

Private Sub TxtDecrSub_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDecrSub.Enter
    TxtDecrSub.SelectAll()
End Sub
Private Sub TxtDecrSub_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDecrSub.TextChanged
    TxtDecrSub.Text = SoloNumeri(TxtDecrSub.Text, 249)
    TxtDecrSub.SelectionStart = Len(TxtDecrSub.Text)
    localstrutt.decremento_sub.Value = Val(TxtDecrSub.Text)
End Sub

''' <summary>
''' The narrow-percentage box follows the same select-on-enter pattern as the other boxes.
''' </summary>
Private Sub TxtPercStr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPercStr.Enter
    TxtPercStr.SelectAll()
End Sub

End Class
