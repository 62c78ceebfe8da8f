' Loads a parameter record into a tabbed form and copies user edits back into it, field by field.
' inizializza must run first: it keeps the record in localstrutt and sets FrmPadre from the MDI
' parent. It then hides the frames through impostazioni, sets the tab, label and combo texts
' looked up with LeggiStr, and writes the wattage labels of the TblPot grid. Last it calls
' Aggiorna, which fills the grid's numeric columns and passes to AggiornaPagina for the text boxes
' and combos. After that, the SelectedIndexChanged and TextChanged handlers here write each change
' straight back into the matching localstrutt field. The Load handler only sets up the fixed
' TblVal table.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmParamHar
    Inherits System.Windows.Forms.Form
#Region "Resize della form"

    ''' <summary>
    ''' Puts captions and headers on TblVal and fills its three rows with the fixed texts 230, 300
    ''' and 130, repeated in columns 1 to 3. DTVal needs at least three rows and the table style at
    ''' least four columns, or the indexing throws.
    ''' </summary>
    Private Sub FrmParamHar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Cur As DataGridCell
        Dim NewCur As DataGridCell
        '************************************************************************************************
        Me.Text = LeggiStr(40, nometabpag)

        ' Column 0 holds the row captions set just below, so its header is blank.
        TblVal.TableStyles(0).GridColumnStyles(0).HeaderText = ""
        TblVal.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(33, nometabpag)
        TblVal.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(34, nometabpag)
        TblVal.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(35, nometabpag)

        DTVal.Rows(0).Item(0) = LeggiStr(30, nometabpag)
        DTVal.Rows(1).Item(0) = LeggiStr(31, nometabpag)
        DTVal.Rows(2).Item(0) = LeggiStr(32, nometabpag)

        DTVal.Rows(0).Item(1) = "230"
        DTVal.Rows(0).Item(2) = "230"
        DTVal.Rows(0).Item(3) = "230"

        DTVal.Rows(1).Item(1) = "300"
        DTVal.Rows(1).Item(2) = "300"
        DTVal.Rows(1).Item(3) = "300"

        DTVal.Rows(2).Item(1) = "130"
        DTVal.Rows(2).Item(2) = "130"
        DTVal.Rows(2).Item(3) = "130"

        ' Disabling the grid keeps the fixed values from being edited.
        TblVal.Enabled = False

        ' If the current cell is on the caption column 0, it moves to column 1 of the same row.
        ' Any exception is swallowed so the rest of Load still runs.
        Try
            Cur = TblVal.CurrentCell
            If Cur.ColumnNumber = 0 Then
                NewCur = New DataGridCell(TblVal.CurrentCell.RowNumber, 1)
                TblVal.CurrentCell = NewCur
            End If
        Catch ex As Exception

        End Try

        ' Same adjustment for TblPot, whose column 0 holds the wattage labels written by
        ' inizializza.
        Try
            Cur = TblPot.CurrentCell
            If Cur.ColumnNumber = 0 Then
                NewCur = New DataGridCell(TblPot.CurrentCell.RowNumber, 1)
                TblPot.CurrentCell = NewCur
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Escape returns focus through FrmPadre. FrmPadre is only set by inizializza, so this relies
    ''' on that call having happened first.
    ''' </summary>
    Private Sub FrmParamHar_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Se viene premuto il tasto ESC ..
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            'Risposta neutra
            FrmPadre.RisettaFuoco()
            Exit Sub
        End If
        ' Any other key is left unhandled so it still reaches normal processing.
        eventArgs.Handled = False

    End Sub
#End Region
#Region "Inizializzazioni"
    ''' <summary>
    ''' Must be called after MdiParent is set, because FrmPadre is taken from it. Every step sits in
    ''' one Try: an exception at any point goes to ControllaErrori and skips the rest, including the
    ''' final step that shows SSTab1 again.
    ''' </summary>
    Public Sub inizializza(ByRef struttsingle As StrSingle)

        'routine che carica il DataControl su cui lavora la pagina delle
        '    opzioni e aggiorna i valori visibili dell'utente
        Dim i As Long
        Dim ii As Long
        Dim jj As Long

        Try
            '******************** RIPORTA A OVERRIDE ********
            localstrutt = struttsingle
            'Associa a FrmPadre il riferimento alla Mdi
            FrmPadre = Me.MdiParent
            ' impostazioni hides all six frames; Frame2 is switched back on just below.
            impostazioni()

            ' SSTab1 stays hidden while its contents are filled and is shown only at the end of
            ' the Try.
            SSTab1.Visible = False

            SSTab1.TabPages(0).Text = LeggiStr(1, nometabpag)
            SSTab1.TabPages(1).Text = LeggiStr(2, nometabpag)
            SSTab1.TabPages(2).Text = LeggiStr(3, nometabpag)
            SSTab1.TabPages(3).Text = LeggiStr(4, nometabpag)
            SSTab1.TabPages(4).Text = LeggiStr(5, nometabpag)

            Frame2.Visible = True
            LblTrasmSer.Text = LeggiStr(10, nometabpag)
            CmbTrasmSer.Items.Clear()
            ' Strings 50 and 51 give two items, so ferma_retry_ser1 maps to index 0 or 1.
            RiempiCombodaDb(CmbTrasmSer, 50, 51)

            LblTipoFront.Text = LeggiStr(11, nometabpag)
            CmbTipoFront.Items.Clear()
            ' Strings 60 to 64 give five items, at indexes 0 to 4.
            RiempiCombodaDb(CmbTipoFront, 60, 64)

            LblTimcoda.Text = LeggiStr(15, nometabpag)
            LblTimeAudio.Text = LeggiStr(16, nometabpag)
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
            Button1.Text = LeggiStr(201, nometabpag)
            Button2.Text = LeggiStr(200, nometabpag)
            LblPercErr.Text = LeggiStr(122, nometabpag)
            LblDivTem.Text = LeggiStr(123, nometabpag)
            LblSogliaDec.Text = LeggiStr(125, nometabpag)
            LblScPort.Text = LeggiStr(128, nometabpag)
            ' Each of these three boxes accepts at most five typed characters.
            TxtScPort.MaxLength = 5
            LblScSub.Text = LeggiStr(129, nometabpag)
            TxtScSub.MaxLength = 5
            LblScToni.Text = LeggiStr(130, nometabpag)
            TxtScToni.MaxLength = 5

            TblVal.CaptionVisible = False
            TblPot.CaptionVisible = False

            ' Columns 0 and 3 both get string 142; column 2 keeps the header already in its table
            ' style. Indexing column 4 requires at least five column styles.
            TblPot.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(142, nometabpag)
            TblPot.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(140, nometabpag)
            TblPot.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(142, nometabpag)
            TblPot.TableStyles(0).GridColumnStyles(4).HeaderText = LeggiStr(141, nometabpag)

            TblPot.Enabled = False
            TblPot.CurrentRowIndex = 1
            TblPot.Enabled = True
            ' jj starts the labels for column 0 at 3.
            jj = 3
            TblPot.CurrentRowIndex = 1
            ' Labels column 0 of rows 0 to 7. The inner loop acts only when ii is 0, so each outer
            ' pass writes one row and advances jj by one: i = 1 gives "3 W" and i = 8 gives "10
            ' W".
            For i = 1 To 8
                For ii = 0 To TblPot.TableStyles(0).GridColumnStyles.Count - 1
                    If ii = 0 Then
                        DTPot.Rows(i - 1).Item(0) = CStr(jj) & " W"
                        jj = jj + 1
                    End If
                Next ii
            Next i

            ' Same pattern for column 3 over rows 0 to 20, giving "5 W" to "25 W". DTPot therefore
            ' needs at least 21 rows.
            jj = 5
            TblPot.CurrentRowIndex = 1
            For i = 1 To 21
                For ii = 0 To TblPot.TableStyles(0).GridColumnStyles.Count - 1
                    If ii = 3 Then
                        DTPot.Rows(i - 1).Item(3) = CStr(jj) & " W"
                        jj = jj + 1
                    End If
                Next ii
            Next i

            TblPot.Focus()

            ' Fills the data columns and the rest of the controls from the record just stored.
            Aggiorna()
            '**********************
            SSTab1.Visible = True
            SSTab1.TabPages(0).Visible = True

        Catch
            ' The routine name is passed so the error report shows where it came from.
            ControllaErrori("Sub inizializza of Form FrmParamHar")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the band text and the two power tables, then refreshes the other controls. It can be
    ''' called again to redraw the page from localstrutt.
    ''' </summary>
    Public Sub Aggiorna()
        Dim cont As Integer
        ' The band text index is offset from 151; for example, banda = 2 selects string 153.
        LblBanda.Text = LeggiStr(151 + localstrutt.banda, nometabpag)
        For cont = 1 To 21
            If cont < 9 Then
                ' Column 1 gets the character code of each of the first 8 characters of
                ' tab_imp_pot_10W. Column 4 gets those of the first 21 characters of
                ' tab_imp_pot_25W; a character with code 40 shows as 40. Past the end of the
                ' string, Mid returns an empty string and Asc throws. So the strings need at least
                ' 8 and 21 characters, and the exception goes up to the caller, which in
                ' inizializza is its Try.
                DTPot.Rows(cont - 1).Item(1) = Asc(Mid(localstrutt.tab_imp_pot_10W, cont, 1))
            End If
            DTPot.Rows(cont - 1).Item(4) = Asc(Mid(localstrutt.tab_imp_pot_25W, cont, 1))
        Next

        AggiornaPagina()

    End Sub
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)

    End Sub
    ''' <summary>
    ''' Copies each localstrutt field into its control. Setting SelectedIndex or Text to a different
    ''' value raises that control's change handler, which writes the value back into the same field.
    ''' For boxes handled with SoloNumeri, loading therefore stores SoloNumeri's result in place of
    ''' the original value.
    ''' </summary>
    Private Sub AggiornaPagina()
        Try


            ' SelectedIndex must be -1 or a valid item index: 0 to 1 here, 0 to 4 for
            ' CmbTipoFront. Any other value throws, jumps to the Catch and leaves every later
            ' control unfilled.
            CmbTrasmSer.SelectedIndex = CInt(localstrutt.ferma_retry_ser1.Value)
            CmbTipoFront.SelectedIndex = CInt(localstrutt.tipo_frontale.Value)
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
            TxtSogliaDec.Text = CStr(localstrutt.soglia_decodifica_nota.Value)
            TxtScPort.Text = CStr(localstrutt.time_min_sc_port.value)
            TxtScSub.Text = CStr(localstrutt.time_min_sc_subt.value)
            TxtScToni.Text = CStr(localstrutt.time_min_sc_toni.value)
        Catch
            ControllaErrori("Sub AggiornaPagina of Form FrmParamHar")

        End Try
    End Sub
    ''' <summary>
    ''' Adds strings ValMin to ValMax inclusive, in order, so item i holds string ValMin + i. For
    ''' example, 60 to 64 gives five items, and index 2 shows string 62. If ValMin is greater than
    ''' ValMax, the combo stays empty.
    ''' </summary>
    Private Sub RiempiCombodaDb(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        Dim i As Integer
        Try


            combo.Items.Clear()
            For i = ValMin To ValMax
                combo.Items.Add(LeggiStr(i, nometabpag))
            Next

        Catch
            ControllaErrori("Sub RiempiCombodaDb of Form FrmParamHar")
        End Try

    End Sub
#End Region
#Region "Resize dei controlli"
    ''' <summary>
    ''' Hides all six frames; SSTab1_SelectedIndexChanged is what shows them again.
    ''' </summary>
    Private Sub impostazioni()
        Try
            Frame2.Visible = False
            Frame4.Visible = False
            Frame5.Visible = False
            Frame6.Visible = False
            Frame7.Visible = False
            Frame8.Visible = False
        Catch
            ControllaErrori("Sub impostazioni of Form FrmParamHar")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Visibility follows each tab page's Enabled flag, not which tab is selected. Page 0 drives
    ''' Frame2, page 1 Frame4, page 2 Frame5, page 3 both Frame6 and Frame7, and page 4 Frame8. It
    ''' runs only when the selection changes, so until then only Frame2 is visible.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        If SSTab1.TabPages(0).Enabled = True Then
            Frame2.Visible = True

        Else
            Frame2.Visible = False

        End If
        If SSTab1.TabPages(1).Enabled = True Then
            Frame4.Visible = True
        Else
            Frame4.Visible = False
        End If
        If SSTab1.TabPages(2).Enabled = True Then
            Frame5.Visible = True
        Else
            Frame5.Visible = False
        End If
        If SSTab1.TabPages(3).Enabled = True Then
            Frame6.Visible = True
            Frame7.Visible = True
        Else
            Frame6.Visible = False
            Frame7.Visible = False
        End If
        If SSTab1.TabPages(4).Enabled = True Then
            Frame8.Visible = True
        Else
            Frame8.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The combo index is stored as the field value itself, so the item order must match the
    ''' field's codes: index 0 is string 60 and index 4 is string 64.
    ''' </summary>
    Private Sub CmbTipoFront_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTipoFront.SelectedIndexChanged
        localstrutt.tipo_frontale.Value = CmbTipoFront.SelectedIndex

    End Sub

    ''' <summary>
    ''' Index 0 or 1 (strings 50 and 51) goes straight into ferma_retry_ser1.
    ''' </summary>
    Private Sub CmbTrasmSer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTrasmSer.SelectedIndexChanged
        localstrutt.ferma_retry_ser1.Value = CmbTrasmSer.SelectedIndex

    End Sub

    ''' <summary>
    ''' Selecting the whole text on entry lets typing replace the old value; every Enter handler
    ''' below does the same.
    ''' </summary>
    Private Sub TxtPercErr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercErr.Enter
        TxtPercErr.SelectAll()
    End Sub
    Private Sub TxtTempoSg_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTempoSg.Enter
        TxtTempoSg.SelectAll()
    End Sub
    ''' <summary>
    ''' Pattern shared by each TextChanged handler below. The text is replaced by SoloNumeri's
    ''' result for the given limit (249 here). The caret moves to the end because assigning Text
    ''' sets it back to the start. Val of the result is then stored. Assigning text equal to the
    ''' current text does not raise TextChanged again, so the handler stops once the text is stable.
    ''' </summary>
    Private Sub TxtTempoSg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTempoSg.TextChanged
        TxtTempoSg.Text = SoloNumeri(TxtTempoSg.Text, 249)
        TxtTempoSg.SelectionStart = Len(TxtTempoSg.Text)
        ' Val reads the leading number and returns 0 for an empty box, so clearing the field
        ' stores 0. Its Double result converts implicitly under Option Strict Off.
        localstrutt.t_sgancio_sub.Value = VB.Val(TxtTempoSg.Text)
    End Sub
    Private Sub TxtTempoAnt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTempoAnt.Enter
        TxtTempoAnt.SelectAll()
    End Sub
    Private Sub TxtTempoAnt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTempoAnt.TextChanged
        TxtTempoAnt.Text = SoloNumeri(TxtTempoAnt.Text, 249)
        TxtTempoAnt.SelectionStart = Len(TxtTempoAnt.Text)
        localstrutt.timer_antistrappo.Value = VB.Val(TxtTempoAnt.Text)
    End Sub
    Private Sub TxtElemMed_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtElemMed.Enter
        TxtElemMed.SelectAll()
    End Sub
    Private Sub TxtElemMed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtElemMed.TextChanged
        ' This field passes 63 as the limit instead of 249.
        TxtElemMed.Text = SoloNumeri(TxtElemMed.Text, 63)
        TxtElemMed.SelectionStart = Len(TxtElemMed.Text)
        localstrutt.elementi_media.Value = VB.Val(TxtElemMed.Text)
    End Sub
    Private Sub TxtPercLar_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercLar.Enter
        TxtPercLar.SelectAll()
    End Sub
    Private Sub TxtPercLar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercLar.TextChanged
        ' Both percentage fields pass 31999 as the limit.
        TxtPercLar.Text = SoloNumeri(TxtPercLar.Text, 31999)
        TxtPercLar.SelectionStart = Len(TxtPercLar.Text)
        localstrutt.perc_larga.value = VB.Val(TxtPercLar.Text)
    End Sub
    Private Sub TxtPercStr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercStr.Enter
        TxtPercStr.SelectAll()
    End Sub
    Private Sub TxtPercStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercStr.TextChanged
        TxtPercStr.Text = SoloNumeri(TxtPercStr.Text, 31999)
        TxtPercStr.SelectionStart = Len(TxtPercStr.Text)
        localstrutt.perc_stretta.value = VB.Val(TxtPercStr.Text)
    End Sub
    Private Sub TxtDecrSub_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDecrSub.Enter
        TxtDecrSub.SelectAll()
    End Sub
    Private Sub TxtDecrSub_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDecrSub.TextChanged
        TxtDecrSub.Text = SoloNumeri(TxtDecrSub.Text, 249)
        TxtDecrSub.SelectionStart = Len(TxtDecrSub.Text)
        localstrutt.decremento_sub.Value = VB.Val(TxtDecrSub.Text)
    End Sub
    Private Sub TxtIncrMed_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrMed.Enter
        TxtIncrMed.SelectAll()
    End Sub
    Private Sub TxtIncrMed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrMed.TextChanged
        TxtIncrMed.Text = SoloNumeri(TxtIncrMed.Text, 249)
        TxtIncrMed.SelectionStart = Len(TxtIncrMed.Text)
        localstrutt.incr_media.Value = VB.Val(TxtIncrMed.Text)
    End Sub
    Private Sub TxtIncrSin_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrSin.Enter
        TxtIncrSin.SelectAll()
    End Sub
    Private Sub TxtIncrSin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrSin.TextChanged
        TxtIncrSin.Text = SoloNumeri(TxtIncrSin.Text, 249)
        TxtIncrSin.SelectionStart = Len(TxtIncrSin.Text)
        localstrutt.incr_singolo.Value = VB.Val(TxtIncrSin.Text)
    End Sub
    Private Sub TxtIncrDop_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrDop.Enter
        TxtIncrDop.SelectAll()
    End Sub
    Private Sub TxtIncrDop_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrDop.TextChanged
        TxtIncrDop.Text = SoloNumeri(TxtIncrDop.Text, 249)
        TxtIncrDop.SelectionStart = Len(TxtIncrDop.Text)
        localstrutt.incr_doppio.Value = VB.Val(TxtIncrDop.Text)
    End Sub
    Private Sub TxtIncrAgg_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrAgg.Enter
        TxtIncrAgg.SelectAll()
    End Sub
    Private Sub TxtIncrAgg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIncrAgg.TextChanged
        TxtIncrAgg.Text = SoloNumeri(TxtIncrAgg.Text, 249)
        TxtIncrAgg.SelectionStart = Len(TxtIncrAgg.Text)
        localstrutt.incr_aggancio.Value = VB.Val(TxtIncrAgg.Text)
    End Sub
    Private Sub TxtSogliaAgg_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSogliaAgg.Enter
        TxtSogliaAgg.SelectAll()
    End Sub
    Private Sub TxtSogliaAgg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSogliaAgg.TextChanged
        TxtSogliaAgg.Text = SoloNumeri(TxtSogliaAgg.Text, 249)
        TxtSogliaAgg.SelectionStart = Len(TxtSogliaAgg.Text)
        localstrutt.soglia_aggancio.Value = VB.Val(TxtSogliaAgg.Text)
    End Sub
    Private Sub TxtTettoSub_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTettoSub.Enter
        TxtTettoSub.SelectAll()
    End Sub
    Private Sub TxtTettoSub_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTettoSub.TextChanged
        TxtTettoSub.Text = SoloNumeri(TxtTettoSub.Text, 249)
        TxtTettoSub.SelectionStart = Len(TxtTettoSub.Text)
        localstrutt.tetto_sub.Value = VB.Val(TxtTettoSub.Text)
    End Sub
    Private Sub TxtTimerAudio_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTimerAudio.Enter
        TxtTimerAudio.SelectAll()
    End Sub
    Private Sub TxtTimerAudio_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTimerAudio.TextChanged
        ' This field passes 255 to SoloNumeri.
        TxtTimerAudio.Text = SoloNumeri(TxtTimerAudio.Text, 255)
        ' TextLength gives the same position as Len of Text used in the handlers above.
        TxtTimerAudio.SelectionStart = TxtTimerAudio.TextLength
        ' CInt rounds Val's Double to the nearest integer, with halves going to the even
        ' neighbour: 12.5 becomes 12 and 13.5 becomes 14.
        localstrutt.PRESET_TIMER_AUDIO_NO_CODA.Value = CInt(VB.Val(TxtTimerAudio.Text))
    End Sub
    Private Sub TxtTimCoda_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTimCoda.Enter
        TxtTimCoda.SelectAll()
    End Sub
    Private Sub TxtTimCoda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTimCoda.TextChanged
        ' The largest limit on the page, 65535, which fits in five digits.
        TxtTimCoda.Text = SoloNumeri(TxtTimCoda.Text, 65535)
        TxtTimCoda.SelectionStart = TxtTimCoda.TextLength
        ' The same CInt rounding applies before the value is stored in preset_timer_let_coda_etsi.
        localstrutt.preset_timer_let_coda_etsi.value = CInt(VB.Val(TxtTimCoda.Text))
    End Sub
End Class
