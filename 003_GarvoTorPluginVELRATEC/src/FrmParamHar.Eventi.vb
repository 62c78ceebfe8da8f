' Keeps a parameter structure (localstrutt) in step with the form: every numeric text box is
' filtered through SoloNumeri with a per-field limit and its value copied into a matching
' localstrutt field, and edits in the power grid TblPot are written as single characters into the
' two power-table strings. EseguiComandiCambioCella and the field u together steer the grid's
' current cell away from columns 0 and 3. The two buttons export and import those tables through
' the clipboard on a separate STA thread held in th. StrDaCopiare carries the export text from the
' UI thread to that thread.
Imports System.Threading

Partial Public Class FrmParamHar
    Inherits System.Windows.Forms.Form

#Region "Controlli"

    ''' <summary>
    ''' Every TextChanged handler below follows one pattern: it filters the text with a
    ''' field-specific upper limit, puts the caret back at the end, then stores the numeric value in
    ''' localstrutt.
    ''' </summary>
    Private Sub TxtPercStr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPercStr.TextChanged

        ' Assigning Text here raises TextChanged again only when SoloNumeri returns different
        ' text, so the second pass sees already filtered text.
        TxtPercStr.Text = SoloNumeri(TxtPercStr.Text, 31999)
        ' Replacing Text moves the caret to the start; moving it to the end keeps typing in the
        ' natural order.
        TxtPercStr.SelectionStart = Len(TxtPercStr.Text)
        ' Val reads only a leading number, so an empty box stores 0.
        localstrutt.perc_stretta.value = Val(TxtPercStr.Text)
    End Sub
    ''' <summary>
    ''' Selecting everything on entry lets the next keystroke replace the whole value instead of
    ''' appending to it.
    ''' </summary>
    Private Sub TxtPercLar_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercLar.Enter
        TxtPercLar.SelectAll()
    End Sub
    Private Sub TxtPercLar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPercLar.TextChanged

        TxtPercLar.Text = SoloNumeri(TxtPercLar.Text, 31999)
        TxtPercLar.SelectionStart = Len(TxtPercLar.Text)
        localstrutt.perc_larga.value = Val(TxtPercLar.Text)
    End Sub
    Private Sub TxtTempoSg_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTempoSg.Enter
        TxtTempoSg.SelectAll()
    End Sub
    Private Sub TxtTempoSg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTempoSg.TextChanged

        ' Timing fields use a limit of 249, while the percentage fields above use 31999.
        TxtTempoSg.Text = SoloNumeri(TxtTempoSg.Text, 249)
        TxtTempoSg.SelectionStart = Len(TxtTempoSg.Text)
        localstrutt.t_sgancio_sub.Value = Val(TxtTempoSg.Text)
    End Sub
    Private Sub TxtTempoAnt_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTempoAnt.Enter
        TxtTempoAnt.SelectAll()
    End Sub
    Private Sub TxtTempoAnt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTempoAnt.TextChanged

        TxtTempoAnt.Text = SoloNumeri(TxtTempoAnt.Text, 249)
        TxtTempoAnt.SelectionStart = Len(TxtTempoAnt.Text)
        localstrutt.timer_antistrappo.Value = Val(TxtTempoAnt.Text)
    End Sub
    Private Sub TxtElemMed_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtElemMed.Enter
        TxtElemMed.SelectAll()
    End Sub
    Private Sub TxtElemMed_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtElemMed.TextChanged

        ' The averaging-element count is limited to 63.
        TxtElemMed.Text = SoloNumeri(TxtElemMed.Text, 63)
        TxtElemMed.SelectionStart = Len(TxtElemMed.Text)
        localstrutt.elementi_media.Value = Val(TxtElemMed.Text)
    End Sub
    Private Sub TxtPercErr_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPercErr.Enter
        TxtPercErr.SelectAll()
    End Sub
    Private Sub TxtPercErr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPercErr.TextChanged

        TxtPercErr.Text = SoloNumeri(TxtPercErr.Text, 254)
        TxtPercErr.SelectionStart = Len(TxtPercErr.Text)
        localstrutt.percentuale_err_lung_toni.Value = Val(TxtPercErr.Text)
    End Sub
    Private Sub TxtDivTem_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDivTem.Enter
        TxtDivTem.SelectAll()
    End Sub
    Private Sub TxtDivTem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDivTem.TextChanged

        TxtDivTem.Text = SoloNumeri(TxtDivTem.Text, 254)
        TxtDivTem.SelectionStart = Len(TxtDivTem.Text)
        localstrutt.divisore_tempo_decremento_note.Value = Val(TxtDivTem.Text)
    End Sub
    Private Sub TxtDecrNota_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDecrNota.Enter
        TxtDecrNota.SelectAll()
    End Sub
    Private Sub TxtDecrNota_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDecrNota.TextChanged

        TxtDecrNota.Text = SoloNumeri(TxtDecrNota.Text, 254)
        TxtDecrNota.SelectionStart = Len(TxtDecrNota.Text)
        localstrutt.decremento_nota.Value = Val(TxtDecrNota.Text)
    End Sub
    Private Sub TxtSogliaDec_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSogliaDec.Enter
        TxtSogliaDec.SelectAll()
    End Sub
    Private Sub TxtSogliaDec_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSogliaDec.TextChanged

        TxtSogliaDec.Text = SoloNumeri(TxtSogliaDec.Text, 254)
        TxtSogliaDec.SelectionStart = Len(TxtSogliaDec.Text)
        localstrutt.soglia_decodifica_nota.Value = Val(TxtSogliaDec.Text)
    End Sub
    Private Sub TxtSogliaScar_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSogliaScar.Enter
        TxtSogliaScar.SelectAll()
    End Sub
    Private Sub TxtSogliaScar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSogliaScar.TextChanged

        ' This field and the anti-spike filter use 65534, while the three minimum-time fields
        ' below use 65535.
        TxtSogliaScar.Text = SoloNumeri(TxtSogliaScar.Text, 65534)
        TxtSogliaScar.SelectionStart = Len(TxtSogliaScar.Text)
        localstrutt.soglia_scarto_differenziale.value = Val(TxtSogliaScar.Text)
    End Sub
    Private Sub TxtFilToni_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFilToni.Enter
        TxtFilToni.SelectAll()
    End Sub
    Private Sub TxtFilToni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFilToni.TextChanged

        TxtFilToni.Text = SoloNumeri(TxtFilToni.Text, 65534)
        TxtFilToni.SelectionStart = Len(TxtFilToni.Text)
        localstrutt.filtro_anti_spike_toni.value = Val(TxtFilToni.Text)
    End Sub
    Private Sub TxtScPort_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtScPort.Enter
        TxtScPort.SelectAll()
    End Sub
    Private Sub TxtScPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScPort.TextChanged

        TxtScPort.Text = SoloNumeri(TxtScPort.Text, 65535)
        TxtScPort.SelectionStart = Len(TxtScPort.Text)
        localstrutt.time_min_sc_port.value = Val(TxtScPort.Text)
    End Sub
    Private Sub TxtScSub_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtScSub.Enter
        TxtScSub.SelectAll()
    End Sub
    Private Sub TxtScSub_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScSub.TextChanged

        TxtScSub.Text = SoloNumeri(TxtScSub.Text, 65535)
        TxtScSub.SelectionStart = Len(TxtScSub.Text)
        localstrutt.time_min_sc_subt.value = Val(TxtScSub.Text)
    End Sub
    Private Sub TxtScToni_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtScToni.Enter
        TxtScToni.SelectAll()
    End Sub
    Private Sub TxtScToni_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScToni.TextChanged

        TxtScToni.Text = SoloNumeri(TxtScToni.Text, 65535)
        TxtScToni.SelectionStart = Len(TxtScToni.Text)
        localstrutt.time_min_sc_toni.value = Val(TxtScToni.Text)
    End Sub
#End Region

#Region "GridPotenza"

    ''' <summary>
    ''' Each grid row maps to one character position in tab_imp_pot_10W, and the character code
    ''' holds the cell value, so the string acts as a byte table.
    ''' </summary>
    Private Sub RENRILIOEditTextBoxColumn6_TextChanged(ByVal Value As String) Handles EMCEditTextBoxColumn6.TextChanged

        ' Empty (DBNull) cells leave the table unchanged.
        If (IsDBNull(TblPot(TblPot.CurrentRowIndex, TblPot.CurrentCell.ColumnNumber))) Then Exit Sub
        Dim temp As String

        If (IsNumeric(Value)) Then

            ' Values are clamped to 255 so they fit one character code; for example, 300 in row 3
            ' stores Chr(255) at index 3.
            If CInt(Value) > 255 Then
                Value = "255"
            End If
            ' Only rows 0 to 9 are written into the 10W table.
            If TblPot.CurrentRowIndex <= 9 Then
                temp = localstrutt.tab_imp_pot_10W
                ' Remove followed by Insert at the same index replaces exactly one character and
                ' keeps the string length.
                temp = temp.Remove(Me.TblPot.CurrentRowIndex, 1)
                temp = temp.Insert(Me.TblPot.CurrentRowIndex, Chr(CInt(Value)))
                localstrutt.tab_imp_pot_10W = temp
                Aggiorna()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same single-character replacement as the 10W column, applied to tab_imp_pot_25W with no row
    ''' guard.
    ''' </summary>
    Private Sub RENRILIOEditTextBoxColumn9_TextChanged(ByVal Value As String) Handles EMCEditTextBoxColumn9.TextChanged

        If (IsDBNull(TblPot(TblPot.CurrentRowIndex, TblPot.CurrentCell.ColumnNumber))) Then Exit Sub
        Dim temp As String
        If (IsNumeric(Value)) Then
            If CInt(Value) > 255 Then
                Value = "255"
            End If
            temp = localstrutt.tab_imp_pot_25W
            temp = temp.Remove(Me.TblPot.CurrentRowIndex, 1)
            temp = temp.Insert(Me.TblPot.CurrentRowIndex, Chr(CInt(Value)))
            localstrutt.tab_imp_pot_25W = temp
            Aggiorna()
        End If

    End Sub
    ''' <summary>
    ''' colPass is the column that was current before the change; leaving column 0 forces column 1
    ''' and leaving column 3 forces column 4, in the same row. The new column is returned so the
    ''' caller can remember it, and a disabled grid returns 0.
    ''' </summary>
    Private Function EseguiComandiCambioCella(ByVal colPass As Integer) As Integer

        If TblPot.Enabled Then
            If colPass <> TblPot.CurrentCell.ColumnNumber Then
                If colPass = 0 Then
                    TblPot.CurrentCell = New DataGridCell(TblPot.CurrentCell.RowNumber, 1)
                ElseIf colPass = 3 Then
                    TblPot.CurrentCell = New DataGridCell(TblPot.CurrentCell.RowNumber, 4)
                End If
            End If
            EseguiComandiCambioCella = TblPot.CurrentCell.ColumnNumber
        End If
    End Function
    ''' <summary>
    ''' Remembers the previous current column between CurrentCellChanged events.
    ''' </summary>
    Private u As Integer
    Private Sub TblPot_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TblPot.CurrentCellChanged
        Try
            ' The result becomes the previous column for the next event.
            u = EseguiComandiCambioCella(u)
        Catch
            ControllaErrori("Sub TblPot_CurrentCellChanged of Form FrmParamHar")
        End Try

    End Sub
#End Region

#Region "Funzioni di Importazione Esportazione"

    ''' <summary>
    ''' Any running clipboard thread is aborted first, so only one import or export runs at a time;
    ''' the clipboard calls need an STA thread.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Not IsNothing(th) Then
            If th.IsAlive Then
                th.Abort()
            End If
        End If

        th = New Thread(New ThreadStart(AddressOf Me.CopiaDaClipboard))
        th.ApartmentState = ApartmentState.STA
        th.Start()

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim sTmp As String
        Dim ct As Integer

        ' Export layout: index 0 is the marker, 1 to 8 the 10W codes, 9 the "25W" marker, and 10
        ' to 30 the 25W codes, each followed by ";". A first 10W character with code 12 gives
        ' "GarvoTorClipboard10W;12;…".
        sTmp = "GarvoTorClipboard10W" & ";"
        For ct = 1 To 8
            ' Mid is 1-based, so ct 1 reads the first character of the table.
            sTmp = sTmp & Asc(Mid(localstrutt.tab_imp_pot_10W, ct, 1)) & ";"
        Next
        sTmp = sTmp & "25W" & ";"
        For ct = 1 To 21
            sTmp = sTmp & Asc(Mid(localstrutt.tab_imp_pot_25W, ct, 1)) & ";"
        Next
        ' The text is left in a field because the ThreadStart delegate takes no arguments.
        Me.StrDaCopiare = sTmp

        If Not IsNothing(th) Then
            If th.IsAlive Then
                th.Abort()
            End If
        End If
        th = New Thread(New ThreadStart(AddressOf Me.CopiaInClipboard))
        th.ApartmentState = ApartmentState.STA
        th.Start()
    End Sub
    <STAThread()> _
    Private Sub CopiaInClipboard()

        Dim objData As New DataObject

        ' False stops the data from being converted to other formats.
        objData.SetData(DataFormats.Text, False, CType(Me.StrDaCopiare, Object))
        Try
            ' True keeps the data on the clipboard after this thread ends.
            Clipboard.SetDataObject(objData, True)
        Catch errObj As Exception
            MessageBox.Show(errObj.Message, "Error", MessageBoxButtons.OK)
        End Try

    End Sub
    <STAThread()> _
    Private Sub CopiaDaClipboard()

        ' Any failure path sets this flag so that a single warning is shown at the end.
        Dim StrErr As Boolean = False

        Try
            MessageBox.Show("Assicurarsi che negli appunti ci siano i valori del dac separati da carattere ;", _
                            "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Answering No exits without any message and without touching the tables.
            If MessageBox.Show("Procedere?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                Dim iData As IDataObject
                Try
                    iData = Clipboard.GetDataObject()
                Catch errObj As Exception
                    MessageBox.Show(errObj.Message, "Error", MessageBoxButtons.OK)
                End Try
                ' If GetDataObject failed, iData is Nothing here, and the resulting exception is
                ' caught by the outer handler as a failed import.
                If iData.GetDataPresent(DataFormats.Text) Then

                    Dim StrApp As String = CType(iData.GetData(DataFormats.Text), String)
                    ' The split matches the export layout, so a complete export gives at least 31
                    ' entries and a shorter text throws in the index reads below.
                    Dim TmpStr() As String = StrApp.Split(";"c)
                    Dim Ct As Integer
                    Dim ValStr As String
                    Dim temp As String

                    ' Both markers must sit at the positions the export writes them; otherwise
                    ' neither table is changed and the failure message is shown.
                    If TmpStr(0) = "GarvoTorClipboard10W" And TmpStr(9) = "25W" Then

                        ' Clipboard entries 1 to 8 go to 10W positions 0 to 7; non-numeric entries
                        ' keep the existing character.
                        For Ct = 1 To 8
                            ValStr = TmpStr(Ct)
                            If IsNumeric(ValStr) Then

                                If CInt(ValStr) > 255 Then
                                    ValStr = "255"
                                End If
                                temp = localstrutt.tab_imp_pot_10W
                                temp = temp.Remove(Ct - 1, 1)
                                temp = temp.Insert(Ct - 1, Chr(CInt(ValStr)))
                                localstrutt.tab_imp_pot_10W = temp
                            End If
                        Next
                        Aggiorna()
                        ' Entries 10 to 30 go to 25W positions 0 to 20; the offset of 9 skips the
                        ' "25W" marker.
                        For Ct = 1 To 21
                            ValStr = TmpStr(Ct + 9)
                            If IsNumeric(ValStr) Then
                                If CInt(ValStr) > 255 Then
                                    ValStr = "255"
                                End If
                                temp = localstrutt.tab_imp_pot_25W
                                temp = temp.Remove(Ct - 1, 1)
                                temp = temp.Insert(Ct - 1, Chr(CInt(ValStr)))
                                localstrutt.tab_imp_pot_25W = temp
                            End If
                        Next
                        Aggiorna()
                    Else
                        StrErr = True
                    End If
                Else
                    Aggiorna()
                    ' Clipboard content that is not text also counts as a failed import, after
                    ' Aggiorna is called.
                    StrErr = True
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' Values written before an exception stay in localstrutt, so an import can be partly
            ' applied and still report failure.
            StrErr = True
        End Try

        If StrErr Then
            MessageBox.Show("Dati non importati correttamente", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show("Dati Importati correttamente", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

End Class
