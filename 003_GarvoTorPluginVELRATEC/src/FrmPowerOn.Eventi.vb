' Event handlers for the power-on settings form keep localstrutt in step with the controls: most
' combo handlers write the chosen SelectedIndex into the Value of a matching localstrutt field,
' and the password box copies its text. Most settings come as an S combo paired with a P combo,
' and the P combo is shown only while its S value is 0. Five pairs are refreshed together by
' visualizzaCombo, and the other three inline in their S handler. Tab changes and list selections,
' by mouse or keyboard, are forwarded to eseguiComandidiClick and aggiornaStruttDaLista, and only
' the LCD contrast change asks for confirmation.
Imports ADODB
Imports System.Drawing.Printing
Partial Public Class FrmPowerOn
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows Frame2 and hides Frames 3 to 5, so only the first of these frames is visible after the
    ''' call.
    ''' </summary>
    Private Sub impostazioni()
        Frame2.Visible = True
        Frame3.Visible = False
        Frame4.Visible = False
        Frame5.Visible = False
    End Sub

    '-------------------------------------------------------------------------------
    'procedure x riempimento combo
    Private Sub RiempiCombo(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        ' Adds ValMin through ValMax inclusive as text, after any items already present; for
        ' example 0 to 3 adds "0","1","2","3", and ValMin greater than ValMax adds nothing. The
        ' handlers below store SelectedIndex, not the text, so an index equals the shown number
        ' only when the combo started empty and ValMin is 0.
        For i As Integer = ValMin To ValMax
            combo.Items.Add(CStr(i))
        Next i
    End Sub

    Private Sub RiempiCombodaDb(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
        ' Same inclusive loop, but each item is the string leggistr returns for index i with
        ' nometabpag, so position k holds the text for index ValMin+k when the combo started
        ' empty.
        For i As Integer = ValMin To ValMax
            combo.Items.Add(leggistr(i, nometabpag))
        Next i
    End Sub

    Private Sub SSTab1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.Click
        ' Every click on the tab control, not only a change of tab, runs eseguiComandidiClick.
        eseguiComandidiClick()
    End Sub

    Private Sub SSTab1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SSTab1.KeyUp
        ' Arrow keys can change the selected tab without a click, so releasing Left or Right runs
        ' the same routine as a click.
        If e.KeyCode = Keys.Right Or e.KeyCode = Keys.Left Then eseguiComandidiClick()
    End Sub
    Private Sub LstPowerOn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstPowerOn.MouseUp
        ' Running on mouse release means aggiornaStruttDaLista sees the list state after the click
        ' has been applied.
        aggiornaStruttDaLista()
    End Sub

    Private Sub LstPowerOn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstPowerOn.KeyUp
        ' Space and Enter are the keyboard counterpart of the mouse release above, so both input
        ' paths update the structure the same way.
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then aggiornaStruttDaLista()
    End Sub


    Private Sub CmbContrLCD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbContrLCD.SelectedIndexChanged
        ' The inizializzato check skips the prompt while the form is still being set up. Comparing
        ' with the stored value stops a second prompt: if stored is 3 and the user picks 5 then
        ' answers No, the Else branch resets the index to 3, this handler runs again, finds 3
        ' equal to 3 and does nothing.
        If inizializzato And Not CmbContrLCD.SelectedIndex = localstrutt.contrasto_lcd.Value Then
            ' The question text is the string leggistr gives for 132 with nometabpag; only Yes
            ' commits the new index.
            If MessageBox.Show(leggistr(132, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                localstrutt.contrasto_lcd.Value = CmbContrLCD.SelectedIndex()
            Else
                CmbContrLCD.SelectedIndex = localstrutt.contrasto_lcd.Value
            End If
        End If
    End Sub

    Private Sub CmbAlIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAlIn.SelectedIndexChanged
        ' Unlike the contrast handler, this and the handlers below write on every index change
        ' with no inizializzato check, including changes made in code, and a cleared selection
        ' would store -1.
        localstrutt.alarm_in.Value = CmbAlIn.SelectedIndex

    End Sub

    Private Sub CmbSpkMic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSpkMic.SelectedIndexChanged
        localstrutt.spk_on_microt_off.Value = CmbSpkMic.SelectedIndex

    End Sub

    Private Sub TxtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPassword.TextChanged
        ' Copied on every keystroke, so localstrutt.Password matches the box content after each
        ' change.
        localstrutt.Password = TxtPassword.Text

    End Sub

    Private Sub TxtPassword_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPassword.Enter
        ' Selecting all on focus lets typed text replace the old password instead of being
        ' inserted into it.
        TxtPassword.SelectAll()

    End Sub

    Private Sub CmbAvvAcusP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAvvAcusP.SelectedIndexChanged
        ' The P handlers also call visualizzaCombo, though the visibility it sets depends only on
        ' the stored S values.
        localstrutt.volume_avvisi_acustici_default.Value = CmbAvvAcusP.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbAvvAcusS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAvvAcusS.SelectedIndexChanged
        localstrutt.volume_avvisi_acustici.Value = CmbAvvAcusS.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbCanPartP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCanPartP.SelectedIndexChanged
        localstrutt.canale_di_partenza_default.Value = CmbCanPartP.SelectedIndex

    End Sub

    Private Sub CmbCanPartS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCanPartS.SelectedIndexChanged
        ' Start channel, dual watch and CmbVolFoniaS set their P visibility here rather than in
        ' visualizzaCombo: S index 0 shows the P combo, any other index hides it.
        localstrutt.canale_di_partenza.Value = CmbCanPartS.SelectedIndex
        If CmbCanPartS.SelectedIndex = 0 Then
            CmbCanPartP.Visible = True
        Else
            CmbCanPartP.Visible = False
        End If

    End Sub

    Private Sub CmbDualWatchP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDualWatchP.SelectedIndexChanged
        localstrutt.dual_watch_default.Value = CmbDualWatchP.SelectedIndex

    End Sub

    Private Sub CmbDualWatchS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDualWatchS.SelectedIndexChanged
        ' Same rule as the start channel pair: index 0 shows CmbDualWatchP, anything else hides
        ' it.
        localstrutt.dual_watch_start.Value = CmbDualWatchS.SelectedIndex
        If CmbDualWatchS.SelectedIndex = 0 Then
            CmbDualWatchP.Visible = True
        Else
            CmbDualWatchP.Visible = False
        End If

    End Sub

    Private Sub CmbGrScanP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGrScanP.SelectedIndexChanged
        localstrutt.gr_scan_default.Value = CmbGrScanP.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbGrScanS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbGrScanS.SelectedIndexChanged
        localstrutt.gr_scan_start.Value = CmbGrScanS.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbPartP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPartP.SelectedIndexChanged
        localstrutt.stato_di_partenza_default.Value = CmbPartP.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbPartS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPartS.SelectedIndexChanged
        localstrutt.stato_di_partenza.Value = CmbPartS.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbSquelchP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSquelchP.SelectedIndexChanged
        localstrutt.livello_squelch_default.Value = CmbSquelchP.SelectedIndex
        visualizzaCombo()
    End Sub

    Private Sub CmbSquelchS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSquelchS.SelectedIndexChanged
        localstrutt.livello_squelch.Value = CmbSquelchS.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbVolFoniaP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVolFoniaP.SelectedIndexChanged
        localstrutt.volume_fonia_default.Value = CmbVolFoniaP.SelectedIndex

    End Sub

    Private Sub CmbMinVolFonia_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbMinVolFonia.SelectedIndexChanged
        ' CmbMinVolFonia has no S partner, so it only stores its index and changes no visibility.
        localstrutt.volume_minimo_fonia.Value = CmbMinVolFonia.SelectedIndex

    End Sub

    Private Sub CmbVolFoniaS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVolFoniaS.SelectedIndexChanged
        localstrutt.volume_fonia.Value = CmbVolFoniaS.SelectedIndex
        If CmbVolFoniaS.SelectedIndex = 0 Then
            CmbVolFoniaP.Visible = True
        Else
            CmbVolFoniaP.Visible = False
        End If

    End Sub

    Private Sub CmbVolToniP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVolToniP.SelectedIndexChanged
        localstrutt.volume_toni_selettivi_default.Value = CmbVolToniP.SelectedIndex
        visualizzaCombo()


    End Sub

    Private Sub CmbVolToniS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbVolToniS.SelectedIndexChanged
        localstrutt.volume_toni_selettivi.Value = CmbVolToniS.SelectedIndex
        visualizzaCombo()

    End Sub

    Private Sub CmbPotMax10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPotMax10.SelectedIndexChanged
        ' The six power combos write straight into their vett_pot fields and change no visibility.
        localstrutt.vett_pot_max_10.Value = CmbPotMax10.SelectedIndex

    End Sub

    Private Sub CmbPotMax25_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPotMax25.SelectedIndexChanged
        localstrutt.vett_pot_max_25.Value = CmbPotMax25.SelectedIndex

    End Sub

    Private Sub CmbPotMed10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPotMed10.SelectedIndexChanged
        localstrutt.vett_pot_med_10.Value = CmbPotMed10.SelectedIndex

    End Sub

    Private Sub CmbPotMed25_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPotMed25.SelectedIndexChanged
        localstrutt.vett_pot_med_25.Value = CmbPotMed25.SelectedIndex

    End Sub

    Private Sub CmbPotMin10_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPotMin10.SelectedIndexChanged
        localstrutt.vett_pot_min_10.Value = CmbPotMin10.SelectedIndex

    End Sub

    Private Sub CmbPotMin25_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbPotMin25.SelectedIndexChanged
        localstrutt.vett_pot_min_25.Value = CmbPotMin25.SelectedIndex

    End Sub

    ''' <summary>
    ''' Reads the stored S values rather than the combos, so it also gives the right visibility when
    ''' localstrutt was filled without going through the handlers. volume_fonia, canale_di_partenza
    ''' and dual_watch_start are not covered here.
    ''' </summary>
    Private Sub visualizzaCombo()

        ' volume_avvisi_acustici 0 shows CmbAvvAcusP, and any other value, such as 2, hides it;
        ' the four checks below follow the same rule.
        If localstrutt.volume_avvisi_acustici.Value = 0 Then
            CmbAvvAcusP.Visible = True
        Else
            CmbAvvAcusP.Visible = False
        End If

        If localstrutt.gr_scan_start.Value = 0 Then
            CmbGrScanP.Visible = True
        Else
            CmbGrScanP.Visible = False
        End If

        If localstrutt.stato_di_partenza.Value = 0 Then
            CmbPartP.Visible = True
        Else
            CmbPartP.Visible = False
        End If

        If localstrutt.livello_squelch.Value = 0 Then
            CmbSquelchP.Visible = True
        Else
            CmbSquelchP.Visible = False
        End If

        ' Last of the five pairs; a new pair added here also needs its S and P handlers to call
        ' this method to stay in step.
        If localstrutt.volume_toni_selettivi.Value = 0 Then
            CmbVolToniP.Visible = True
        Else
            CmbVolToniP.Visible = False
        End If

    End Sub


End Class
