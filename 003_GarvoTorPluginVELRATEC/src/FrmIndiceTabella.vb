''' <summary>
''' Shows the entries of ModPlugFirmVeicolare.ListaCassetti in the TblIndice grid and lets the user
''' pick one to open or delete. The caller runs inizializza first. It loads the list from the
''' DataSet, labels the controls and builds the rows through ControllaTabellaDaCheck.
''' AbilitaApertura or AbilitaCancella then sets which button is enabled, and that decides whether a
''' double click or a key opens or deletes. CollTemp links each visible grid row to the 1-based
''' array position of its entry, because ChkVisualizza can hide incompatible entries so that row
''' numbers and positions differ. After a successful open the form is hidden, not disposed, and the
''' caller reads IDCassettoSelezionato and ListaSelezionata; cancelling leaves ListaSelezionata at
''' -1.
''' </summary>
Public Class FrmIndiceTabella

	Const nometabpag = "PagInTab"
	Const nometab = "PagFrmPrinc"
	''' <summary>
	''' Passed as the ordering argument to CaricaListaCassetti in inizializza.
	''' </summary>
	Dim OrdinaTab As String = "DataOra ASC"
	''' <summary>
	''' ControllaTabellaDaCheck fills this in grid order with each shown entry's 1-based array
	''' position; LanciaCassetto and EliminaCassetto read it at the current row and subtract 1 to
	''' reach ListaCassetti.
	''' </summary>
	Dim CollTemp As New CollectionRENRILIO

	''' <summary>
	''' Kept from inizializza so that EliminaCassetto can delete from the same DataSet and then
	''' rebuild the form with it.
	''' </summary>
	Dim dstmp As DataSet
       ''' <summary>
       ''' Stays False while inizializza rebuilds the grid, so TblIndice_CurrentCellChanged ignores
       ''' the cell moves that the rebuild causes.
       ''' </summary>
       Dim inizializzato As Boolean
       Public IDCassettoSelezionato As String
       ''' <summary>
       ''' -1 means nothing is selected. While the user browses, TblIndice_CurrentCellChanged stores
       ''' the grid row here; a successful LanciaCassetto replaces it with the ListaCassetti index
       ''' of the chosen entry.
       ''' </summary>
       Public ListaSelezionata As Long
       ''' <summary>
       ''' Returns True only when every step completes; any exception goes to ControllaErrori and
       ''' the result stays False.
       ''' </summary>
       Public Function inizializza(ByRef ds As DataSet, ByRef ListaCassetti() As ClsListaCassetti) As Boolean
           Try
               inizializzato = False
               dstmp = ds
               ' The rows are later built from ModPlugFirmVeicolare.ListaCassetti, not from this
               ' parameter, so they show what was loaded here only when the caller passes that
               ' same array, as EliminaCassetto does.
               CaricaListaCassetti(dstmp, ListaCassetti, OrdinaTab)
               inizializza = False
               IDCassettoSelezionato = ""
               TblIndice.CaptionText = LeggiStr(5, nometabpag)
               CmdOpen.Text = LeggiStr(1, nometabpag)
               CmdErase.Text = LeggiStr(0, nometabpag)
               CmdEsc.Text = LeggiStr(2, nometabpag)
               ChkVisualizza.Text = LeggiStr(6, nometabpag)
               ListaSelezionata = -1
               ' Column 1 holds IDCassetto. Its width is set to 0 here, and
               ' CreaTabellaConfigurazioni only sets its header, so the ID stays hidden.
               TblIndice.TableStyles(0).GridColumnStyles(1).HeaderText = ""
               TblIndice.TableStyles(0).GridColumnStyles(1).Width = 0
               ' Column 6 carries the firmware only outside the limited mode; in that mode the
               ' firmware goes in column 5 and column 6 is collapsed to zero width.
               If Superutente <> TipoSuperutente.ApertoFunzionalitaLimitate Then
                   TblIndice.TableStyles(0).GridColumnStyles(6).HeaderText = ""
                   TblIndice.TableStyles(0).GridColumnStyles(6).Width = 105
               Else
                   TblIndice.TableStyles(0).GridColumnStyles(6).HeaderText = ""
                   TblIndice.TableStyles(0).GridColumnStyles(6).Width = 0
               End If
               CreaTabellaConfigurazioni()
               Dim myRow As DataRow
               ' An empty first slot means there are no entries, so open and erase stay disabled;
               ' ControllaTabellaDaCheck leaves the grid empty in the same case.
               If IsNothing(ListaCassetti(0)) Then
                   CmdOpen.Enabled = False
                   CmdErase.Enabled = False
               Else
                   myRow = DTIndice.NewRow()
                   myRow.Item(0) = 1
                   DTIndice.Rows.Add(myRow)
               End If
               CmdEsc.Enabled = True
               ' Runs before inizializzato becomes True, so rebuilding the rows does not change
               ' ListaSelezionata.
               ControllaTabellaDaCheck()
               inizializzato = True
               ImpostazioniBaseDataGrid(TblIndice)
               inizializza = True
           Catch
               ControllaErrori("Sub inizializza of Form FrmIndiceTabella")
           End Try
       End Function
       ''' <summary>
       ''' Open mode: a double click or Enter opens the selected entry, and Back does nothing.
       ''' </summary>
       Public Sub AbilitaApertura()
           Me.CmdOpen.Enabled = True
           Me.CmdErase.Enabled = False
           CmdEsc.Enabled = True
       End Sub
       ''' <summary>
       ''' Delete mode: a double click or Back deletes the selected entry, and Enter does nothing.
       ''' </summary>
       Public Sub AbilitaCancella()
           Me.CmdOpen.Enabled = False
           Me.CmdErase.Enabled = True
           CmdEsc.Enabled = True
       End Sub

	''' <summary>
	''' Any change of the check state rebuilds the rows, which adds or drops the incompatible
	''' entries.
	''' </summary>
	Private Sub ChkVisualizza_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkVisualizza.CheckStateChanged
		ControllaTabellaDaCheck()
	End Sub
	Private Sub CmdErase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdErase.Click
		EliminaCassetto()
	End Sub


       Private Sub CmdEsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEsc.Click
           ' The form is closed and disposed first (a modal dialog only disposed leaves its owner
           ' disabled under Mono); ListaSelezionata is then reset to -1 to mark that nothing was
           ' chosen.
           Me.Close()
           Me.Dispose(True)
           ListaSelezionata = -1
       End Sub
       Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
           LanciaCassetto()
       End Sub
       Private Sub LanciaCassetto()
           If ListaSelezionata > -1 Then
               ' The compatibility result decides the outcome. NON_Compatibile, or any value not
               ' listed, does nothing and the form stays open. If CollTemp.Item returns 3 for the
               ' current row, the entry checked is ListaCassetti(2).
               Select Case Program.ControllaSeCompatibilePlug(True, nometabpag, rslingua, ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1))
                   Case ClsListaCassetti.TipoCompatibilita.NON_Compatibile
                   Case ClsListaCassetti.TipoCompatibilita.Compatibile

                       ListaSelezionata = CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1
                       IDCassettoSelezionato = ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1).ID
                       ' Closed first, as a modal dialog only hidden leaves its owner disabled
                       ' under Mono; hidden, not disposed, so the selection stays readable in the
                       ' public fields.
                       Me.Close()
                       Me.Visible = False
                   Case ClsListaCassetti.TipoCompatibilita.CompatibileAncheNonVersione
                       ' Before the selection is recorded, the module's Nomefirmware takes the
                       ' entry's firmware and CambioFirmware is called; the
                       ' CompatibileNonDiVersioneESpecifico case below does the same.
                       ModPlugFirmVeicolare.Nomefirmware = ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1).Firmware
                       ModPlugFirmVeicolare.CambioFirmware()
                       ListaSelezionata = CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1
                       IDCassettoSelezionato = ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1).ID
                       Me.Close()
                       Me.Visible = False
                   Case ClsListaCassetti.TipoCompatibilita.CompatibileNonDiVersioneESpecifico
                       ModPlugFirmVeicolare.Nomefirmware = ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1).Firmware
                       ModPlugFirmVeicolare.CambioFirmware()
                       ListaSelezionata = CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1
                       IDCassettoSelezionato = ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1).ID
                       Me.Close()
                       Me.Visible = False

               End Select

           End If
       End Sub
       Private Sub EliminaCassetto()
           ' The warning defaults to the Yes button; answering No leaves everything unchanged.
           If MessageBox.Show(LeggiStr(150, nometabpag), LeggiStr(151, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
               Cursor.Current = Cursors.WaitCursor
               ' Nothing is deleted until a row has been selected, because inizializza leaves
               ' ListaSelezionata at -1.
               If ListaSelezionata <> -1 Then
                   ' The delete is called on the first entry but receives the selected entry's ID,
                   ' the DataSet and the whole list. On success, inizializza reloads the list and
                   ' grid and resets the selection to -1, so another delete needs a new row
                   ' choice.
                   If ModPlugFirmVeicolare.ListaCassetti(0).CancellaTabelleDelCassettoSelezionato(dstmp, ModPlugFirmVeicolare.ListaCassetti(CollTemp.Item(TblIndice.CurrentCell.RowNumber) - 1).ID, ModPlugFirmVeicolare.ListaCassetti, NomeFileConfigurazioneTmp) Then
                       inizializza(dstmp, ModPlugFirmVeicolare.ListaCassetti)
                   Else
                       ' The cursor is restored before the message so the box does not appear
                       ' under the wait cursor.
                       Cursor.Current = Cursors.Default
                       MessageBox.Show(LeggiStr(20, nometabpag), "", MessageBoxButtons.OK)
                   End If
                   Cursor.Current = Cursors.Default
                   TblIndice.Focus()
               End If
           End If
       End Sub
       Private Sub ControllaTabellaDaCheck()
           Try
               Dim i As Integer
               Dim Provv, PosRiga As Integer
               Dim myRow As DataRow
               ' Rows and CollTemp are both cleared, so their positions stay aligned with
               ' Rigacorrente.
               DTIndice.Rows.Clear()
               Provv = TblIndice.CurrentCell.RowNumber
               PosRiga = TblIndice.CurrentCell.ColumnNumber

               CollTemp.Clearall()
               Dim Rigacorrente As Integer
               Rigacorrente = 0
               ' i runs over 1-based positions. ListaCassetti(i - 1) is the entry, and i is the
               ' value written to column 0 and to CollTemp.
               For i = 1 To UBound(ModPlugFirmVeicolare.ListaCassetti) + 1

                   ' With an empty list the sub returns here, which leaves the grid empty and
                   ' skips Refresh.
                   If IsNothing(ModPlugFirmVeicolare.ListaCassetti(0)) Then Exit Sub
                   ' When unchecked, only entries that are not NON_Compatibile are shown; when
                   ' checked or indeterminate, all entries are shown. For example, three entries
                   ' with the second incompatible, unchecked, give two rows showing positions 1
                   ' and 3.
                   If ((ChkVisualizza.CheckState = CheckState.Unchecked And (Program.ControllaSeCompatibilePlug(False, nometabpag, rslingua, ModPlugFirmVeicolare.ListaCassetti(i - 1)) <> ClsListaCassetti.TipoCompatibilita.NON_Compatibile)) Or ChkVisualizza.CheckState <> CheckState.Unchecked) Then
                       myRow = DTIndice.NewRow()
                       myRow.Item(0) = Rigacorrente.ToString
                       DTIndice.Rows.Add(myRow)
                       Dim IInt As Integer
                       IInt = Rigacorrente

                       CollTemp.Add(i, -1)

                       ' The new row is filled by index. IInt equals Rigacorrente, the number of
                       ' rows added before this one, so it points at the row just added.
                       DTIndice.Rows(IInt).Item(0) = CStr(i)
                       DTIndice.Rows(IInt).Item(1) = ModPlugFirmVeicolare.ListaCassetti(i - 1).IDCassetto
                       DTIndice.Rows(IInt).Item(2) = ModPlugFirmVeicolare.ListaCassetti(i - 1).nomecassetto
                       DTIndice.Rows(IInt).Item(3) = ModPlugFirmVeicolare.ListaCassetti(i - 1).TipoCassetto
                       DTIndice.Rows(IInt).Item(4) = ModPlugFirmVeicolare.ListaCassetti(i - 1).DataOraSalvataggio
                       ' The layout matches CreaTabellaConfigurazioni: plugin name plus version in
                       ' column 5 and firmware in column 6, or firmware alone in column 5 in the
                       ' limited mode.
                       If Superutente <> TipoSuperutente.ApertoFunzionalitaLimitate Then
                           DTIndice.Rows(IInt).Item(5) = ModPlugFirmVeicolare.ListaCassetti(i - 1).NomePlugIn & ModPlugFirmVeicolare.ListaCassetti(i - 1).VersionePlugIn
                           DTIndice.Rows(IInt).Item(6) = ModPlugFirmVeicolare.ListaCassetti(i - 1).Firmware
                       Else
                           DTIndice.Rows(IInt).Item(5) = ModPlugFirmVeicolare.ListaCassetti(i - 1).Firmware

                       End If
                       ' The colour is reset first; then incompatible entries that are shown only
                       ' because of the checkbox are shaded InactiveBorder.
                       ColoreRiga(TblIndice, 1, DTIndice.Columns.Count - 1, Rigacorrente, System.Drawing.Color.Empty)
                       If Program.ControllaSeCompatibilePlug(False, nometabpag, rslingua, ModPlugFirmVeicolare.ListaCassetti(i - 1)) = ClsListaCassetti.TipoCompatibilita.NON_Compatibile And ChkVisualizza.CheckState <> CheckState.Unchecked Then
                           ColoreRiga(TblIndice, 1, DTIndice.Columns.Count - 1, Rigacorrente, System.Drawing.SystemColors.InactiveBorder)
                       End If
                       Rigacorrente = Rigacorrente + 1
                   End If ' End if della compatibilita con il check
               Next
               TblIndice.Refresh()
           Catch
               ControllaErrori(" Sub ControllaTabellaDaCheck of Form FrmIndiceTabella")
           End Try
       End Sub

       ''' <summary>
       ''' Headers come from LeggiStr under PagInTab. In the limited mode, string 16 labels column
       ''' 5, which then holds the firmware, and column 6 is collapsed.
       ''' </summary>
       Private Sub CreaTabellaConfigurazioni()
           If Superutente <> TipoSuperutente.ApertoFunzionalitaLimitate Then
               TblIndice.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(10, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(11, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(12, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(4).HeaderText = LeggiStr(13, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(5).HeaderText = LeggiStr(15, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(6).HeaderText = LeggiStr(16, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(6).Width = 105
           Else
               TblIndice.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(10, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(11, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(3).HeaderText = LeggiStr(12, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(4).HeaderText = LeggiStr(13, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(5).HeaderText = LeggiStr(16, nometabpag)
               TblIndice.TableStyles(0).GridColumnStyles(6).HeaderText = ""
               TblIndice.TableStyles(0).GridColumnStyles(6).Width = 0

           End If
       End Sub
       Private Sub TblIndice_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblIndice.CurrentCellChanged
           If inizializzato Then
               ' Column 0 holds the array position, so a click there moves the cell to column 1 of
               ' the same row.
               If TblIndice.CurrentCell.ColumnNumber = 0 Then
                   TblIndice.CurrentCell = New DataGridCell(TblIndice.CurrentCell.RowNumber, 1)
               End If
               ListaSelezionata = TblIndice.CurrentCell.RowNumber
               ' The whole row is selected to show the choice; the number stored is the grid row,
               ' not the array index.
               TblIndice.Select(ListaSelezionata)
           End If
       End Sub
       Private Sub TblIndice_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblIndice.DoubleClick
           ' A double click follows the mode set by AbilitaApertura or AbilitaCancella; if both
           ' buttons are disabled, nothing happens.
           If TblIndice.CurrentCell.RowNumber <> -1 Then
               If CmdOpen.Enabled Then
                   LanciaCassetto()
               ElseIf CmdErase.Enabled Then
                   EliminaCassetto()
               End If
           End If
       End Sub
       Private Sub TblIndice_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblIndice.MouseDown

       End Sub
       ''' <summary>
       ''' Enter and Back follow the same button state as a double click; Escape closes the form,
       ''' disposes it and clears the selection, as CmdEsc does.
       ''' </summary>
       Private Sub TblIndice_RENRILIOKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblIndice.RENRILIOKeyDialog
           Select Case keyData
               Case Keys.Enter
                   If CmdOpen.Enabled Then LanciaCassetto()
               Case Keys.Back
                   If CmdErase.Enabled Then EliminaCassetto()
               Case Keys.Escape
                   Close()
                   Dispose(True)
                   ListaSelezionata = -1
           End Select
       End Sub

End Class
