''' <summary>
''' Page of the 14 ETSI encoders (cf.enc_etsi, StrEncEtsi), the twin of FrmDecEtsi: the list of
''' the encoders and, under it, the editor of the current one: called and calling address (one
''' cell per digit, typed as on FrmDecEtsi's editor), attribute, send condition, time, and the
''' short-data and print flags. Edits go straight into the encoder. Copy, paste and clear work on
''' the list through its menu and keys (Ctrl+C, Ctrl+V, Ctrl/Shift+Ins, Del).
''' </summary>
Public Class FrmEncEtsi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' String table page for captions, column headers and the three menu item texts 200 to 202.
    ''' </summary>
    Private Const nometabpag As String = "PagEncEtsi"
    Private Const NumEncoder As Integer = 14
    ''' <summary>
    ''' ColChiamato and ColChiamante are the list columns of the two addresses. Posiziona, the
    ''' KeyPress routing and Stampa all rely on these positions.
    ''' </summary>
    Private Const ColChiamato As Integer = 1
    Private Const ColChiamante As Integer = 2

    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean

    Friend WithEvents TblEncETSI As GridEx
    Friend WithEvents TblUCEncChiamato As GridEx
    Friend WithEvents TblUCEncChiamante As GridEx
    Friend WithEvents ComboAttrib As New ComboBox
    Friend WithEvents NumCondizInvio As New NumericUpDown
    Friend WithEvents NumLet As New NumericUpDown
    Friend WithEvents ChkShortData As New CheckBox
    Friend WithEvents ChkStampa As New CheckBox
    Friend Frame2 As New GroupBox
    Friend CMnuEncEtsi As New ContextMenu
    Private LblAttrib As New Label, LblCondiz As New Label, LblLet As New Label, LblShortData As New Label, LblStampa As New Label

    ''' <summary>
    ''' Collection of StrEncEtsi, 1-based: list row n is item n + 1.
    ''' </summary>
    Private localstrutt As Collection
    Private StruttGen As Parametri_Radio_Cassetto
    ''' <summary>
    ''' 0-based row of the encoder shown in the editor. It starts at 0, so Aggiorna shows encoder 1
    ''' before any cell has been chosen.
    ''' </summary>
    Private riga As Integer
    ''' <summary>
    ''' Row copied by CopiaEncEtsi, -1 while nothing has been copied; it also enables the Paste menu
    ''' item.
    ''' </summary>
    Private bak_copia As Long = -1
    ''' <summary>
    ''' True while caricaframe fills the editor, so EncoderModificato returns Nothing and the change
    ''' handlers do not write back.
    ''' </summary>
    Private Caricamento As Boolean
    Private FrmPadre As Object

    Public Sub New()
        MyBase.New()
        Dim i As Integer
        ' Eight columns: number, called, calling, attribute, send condition, time, short data and
        ' print; one row per encoder.
        TblEncETSI = CreaGriglia("TableEncEtsi", New Integer() {40, 90, 90, 80, 110, 70, 90, 60}, NumEncoder)
        For i = 0 To NumEncoder - 1
            TabellaGriglia(TblEncETSI).Rows(i).Item(0) = CStr(i + 1)
        Next
        TblEncETSI.Dock = DockStyle.Fill
        TblUCEncChiamato = DecEtsi.CreaGrigliaCifre("TableChiamato")
        TblUCEncChiamante = DecEtsi.CreaGrigliaCifre("TableChiamante")
        TblUCEncChiamato.SetBounds(10, 20, 260, 75)
        TblUCEncChiamante.SetBounds(280, 20, 260, 75)
        ' The items are 0 to MaxAttributo in order, so the combo index equals the attribute value
        ' both when loading and when saving.
        For i = 0 To DecEtsi.MaxAttributo
            ComboAttrib.Items.Add(CStr(i))
        Next
        ' DropDownList allows only the listed attribute values.
        ComboAttrib.DropDownStyle = ComboBoxStyle.DropDownList
        NumCondizInvio.Maximum = 255
        NumLet.Maximum = 65535
        ' Left column of fields at x 10, 30 pixels apart; the two flags sit in a right column at x
        ' 340.
        DisponiCampo(Frame2, LblAttrib, ComboAttrib, 10, 105, 130)
        DisponiCampo(Frame2, LblCondiz, NumCondizInvio, 10, 135, 130)
        DisponiCampo(Frame2, LblLet, NumLet, 10, 165, 130)
        DisponiCampo(Frame2, LblShortData, ChkShortData, 340, 105, 130)
        DisponiCampo(Frame2, LblStampa, ChkStampa, 340, 135, 130)
        Frame2.Controls.AddRange(New Control() {TblUCEncChiamato, TblUCEncChiamante})
        Frame2.Dock = DockStyle.Bottom
        Frame2.Height = 200
        ' The Fill list is added before the Bottom frame: WinForms docks the last added control
        ' first, so the frame keeps its 200 pixels and the list fills the rest.
        Controls.Add(TblEncETSI)
        Controls.Add(Frame2)
        Size = New Size(900, 600)
        KeyPreview = True
        ' GestForm.CloseAllChild (New, Open, Close) leaves a page with no Name open.
        Name = "FrmEncEtsi"
        GestForm.AggiungiFormDaLista(Me)
    End Sub

    Public Sub inizializza(ByVal struttencetsi As Collection, ByVal strutt As Parametri_Radio_Cassetto)
        Dim i As Integer
        Try
            localstrutt = struttencetsi
            StruttGen = strutt
            FrmPadre = Me.MdiParent
            Text = LeggiStr(27, nometabpag)
            TblEncETSI.CaptionText = LeggiStr(3, nometabpag)
            IntestaGriglia(TblEncETSI, LeggiStr(10, nometabpag), LeggiStr(11, nometabpag), LeggiStr(12, nometabpag), LeggiStr(13, nometabpag), _
                           LeggiStr(14, nometabpag), LeggiStr(15, nometabpag), LeggiStr(16, nometabpag), LeggiStr(17, nometabpag))
            TblUCEncChiamato.CaptionText = LeggiStr(11, nometabpag)
            TblUCEncChiamante.CaptionText = LeggiStr(12, nometabpag)
            LblAttrib.Text = LeggiStr(13, nometabpag)
            LblCondiz.Text = LeggiStr(14, nometabpag)
            LblLet.Text = LeggiStr(15, nometabpag)
            LblShortData.Text = LeggiStr(16, nometabpag)
            LblStampa.Text = LeggiStr(17, nometabpag)
            ' Clearing first keeps a repeated inizializza from adding the menu items twice.
            CMnuEncEtsi.MenuItems.Clear()
            ' Items are added in the order copy, paste, clear; ClickPopUpEEtsi dispatches on that
            ' same index.
            For i = 0 To 2
                CMnuEncEtsi.MenuItems.Add(LeggiStr(200 + i, nometabpag), New System.EventHandler(AddressOf ClickPopUpEEtsi))
            Next
            Aggiorna()
        Catch
            ControllaErrori("Sub inizializza of Form FrmEncEtsi")
        End Try
    End Sub

    Public Sub Aggiorna()
        Dim i As Integer
        For i = 0 To localstrutt.Count - 1
            ' At most NumEncoder list rows exist, so any item of the collection beyond the 14th is
            ' not shown.
            If i < NumEncoder Then RicaricaRiga(i)
        Next
        ' The editor is reloaded for the row that was current, so it matches the redrawn list.
        caricaframe(riga)
    End Sub

    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Try
            ' posfinestra is a 0-based encoder. A PosizControllo of 1 puts the cursor on the
            ' calling address and any other value on the called one. An invalid position is
            ' dropped by the empty Catch.
            TblEncETSI.CurrentRowIndex = CInt(posfinestra)
            If PosizControllo = 1 Then
                TblEncETSI.CurrentCell = New DataGridCell(CInt(posfinestra), ColChiamante)
            Else
                TblEncETSI.CurrentCell = New DataGridCell(CInt(posfinestra), ColChiamato)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>The digits of an address as its display characters, blanks trimmed.</summary>
    Private Shared Function TestoCifre(ByVal cifre As CollectionRENRILIO, ByVal visu As CollectionRENRILIO) As String
        Dim i As Integer
        Dim testo As String = ""
        For i = 0 To cifre.Count - 1
            ' Each stored digit is an index into the display table, so a digit d shows as visu(d).
            testo &= visu.Item(CInt(cifre.Item(i)))
        Next
        Return Trim(testo)
    End Function

    ''' <summary>
    ''' Rewrites one list row from encoder n. Every editor change calls it, so the list follows the
    ''' editor while typing.
    ''' </summary>
    Private Sub RicaricaRiga(ByVal n As Integer)
        Dim enc As StrEncEtsi = localstrutt(n + 1)
        Dim r As DataRow = TabellaGriglia(TblEncETSI).Rows(n)
        r.Item(1) = TestoCifre(enc.enc_etsi_chiamato, enc.ConstNoteVisuChiamato)
        r.Item(2) = TestoCifre(enc.enc_etsi_chiamante, enc.ConstNoteVisuChiamante)
        r.Item(3) = CStr(enc.enc_etsi_attributo.Value)
        r.Item(4) = CStr(enc.enc_etsi_condiz_di_invio.Value)
        r.Item(5) = CStr(enc.enc_etsi_let.Value)
        ' Both flags are shown as X when nonzero, the same test caricaframe uses for the check
        ' boxes.
        r.Item(6) = IIf(enc.enc_etsi_seleziona_se_ShortData.Value <> 0, "X", "")
        r.Item(7) = IIf(enc.enc_etsi_stampa.Value <> 0, "X", "")
    End Sub

    Private Sub caricaframe(ByVal n As Integer)
        Dim enc As StrEncEtsi = localstrutt(n + 1)
        ' Setting the controls below raises SelectedIndexChanged, ValueChanged and CheckedChanged;
        ' Caricamento makes EncoderModificato return Nothing, so none of them writes back.
        Caricamento = True
        Frame2.Text = LeggiStr(6, nometabpag) & "   " & CStr(n + 1) & "   "
        DecEtsi.CaricaCifre(TblUCEncChiamato, enc.enc_etsi_chiamato, enc.ConstNoteVisuChiamato)
        DecEtsi.CaricaCifre(TblUCEncChiamante, enc.enc_etsi_chiamante, enc.ConstNoteVisuChiamante)
        ' An attribute above MaxAttributo has no combo item, so the combo keeps its previous
        ' selection.
        If enc.enc_etsi_attributo.Value <= DecEtsi.MaxAttributo Then ComboAttrib.SelectedIndex = CInt(enc.enc_etsi_attributo.Value)
        ' NumericUpDown throws if the value is outside the ranges set in New (0 to 255 and 0 to
        ' 65535).
        NumCondizInvio.Value = enc.enc_etsi_condiz_di_invio.Value
        NumLet.Value = enc.enc_etsi_let.Value
        ChkShortData.Checked = (enc.enc_etsi_seleziona_se_ShortData.Value <> 0)
        ChkStampa.Checked = (enc.enc_etsi_stampa.Value <> 0)
        Caricamento = False
    End Sub

    ''' <summary>The encoder shown in the editor, after a change of its fields.</summary>
    Private Function EncoderModificato() As StrEncEtsi
        ' Returns Nothing while loading or before inizializza, and each handler then exits without
        ' writing.
        If Caricamento Or localstrutt Is Nothing Then Return Nothing
        Return localstrutt(riga + 1)
    End Function

    Private Sub TblEncETSI_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblEncETSI.CurrentCellChanged
        ' Column 0 holds only the encoder number, so the cursor is moved to the called address.
        ' Setting CurrentCell raises this handler once more, now with column 1, and the jump stops
        ' there.
        If TblEncETSI.CurrentCell.ColumnNumber = 0 Then
            TblEncETSI.CurrentCell = New DataGridCell(TblEncETSI.CurrentCell.RowNumber, ColChiamato)
        End If
        ' As on FrmDecEtsi, another entry is typed from its first digit.
        If TblEncETSI.CurrentRowIndex <> riga Then
            TblUCEncChiamato.CurrentCell = New DataGridCell(0, DecEtsi.PrimaCifra(StruttGen))
            TblUCEncChiamante.CurrentCell = New DataGridCell(0, DecEtsi.PrimaCifra(StruttGen))
        End If
        ' riga is updated only after the comparison above, which needs the previous row.
        riga = TblEncETSI.CurrentRowIndex
        caricaframe(riga)
    End Sub

    Public Sub TblUCEncChiamato_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblUCEncChiamato.KeyPress
        Dim enc As StrEncEtsi = localstrutt(riga + 1)
        ' Digits go into the encoder of the current row. When ScriviCifra returns True, the list
        ' row is redrawn from the encoder.
        If DecEtsi.ScriviCifra(TblUCEncChiamato, enc.enc_etsi_chiamato, enc.ConstNoteVisuChiamato, DecEtsi.PrimaCifra(StruttGen), e) Then RicaricaRiga(riga)
    End Sub

    Public Sub TblUCEncChiamante_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblUCEncChiamante.KeyPress
        Dim enc As StrEncEtsi = localstrutt(riga + 1)
        If DecEtsi.ScriviCifra(TblUCEncChiamante, enc.enc_etsi_chiamante, enc.ConstNoteVisuChiamante, DecEtsi.PrimaCifra(StruttGen), e) Then RicaricaRiga(riga)
    End Sub

    Private Sub TblEncETSI_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblEncETSI.KeyPress
        ' As on FrmDecEtsi, typing on the list edits the address of the column under the cursor.
        If TblEncETSI.CurrentCell.ColumnNumber = ColChiamante Then
            ' The list's keystroke goes to the editor handler; it writes through the editor grid
            ' whatever the sender is.
            TblUCEncChiamante_KeyPress(sender, e)
        ElseIf TblEncETSI.CurrentCell.ColumnNumber = ColChiamato Then
            TblUCEncChiamato_KeyPress(sender, e)
        End If
    End Sub

    Private Sub ComboAttrib_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboAttrib.SelectedIndexChanged
        Dim enc As StrEncEtsi = EncoderModificato()
        ' SelectedIndex is -1 when no item is selected, and that is not stored.
        If enc Is Nothing Or ComboAttrib.SelectedIndex < 0 Then Exit Sub
        ' The index is the attribute value, because the items run 0 to MaxAttributo in order.
        enc.enc_etsi_attributo.Value = ComboAttrib.SelectedIndex
        RicaricaRiga(riga)
    End Sub

    Private Sub NumCondizInvio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumCondizInvio.ValueChanged
        Dim enc As StrEncEtsi = EncoderModificato()
        If enc Is Nothing Then Exit Sub
        enc.enc_etsi_condiz_di_invio.Value = CLng(NumCondizInvio.Value)
        RicaricaRiga(riga)
    End Sub

    Private Sub NumLet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumLet.ValueChanged
        Dim enc As StrEncEtsi = EncoderModificato()
        If enc Is Nothing Then Exit Sub
        enc.enc_etsi_let.Value = CLng(NumLet.Value)
        RicaricaRiga(riga)
    End Sub

    Private Sub ChkShortData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShortData.CheckedChanged
        Dim enc As StrEncEtsi = EncoderModificato()
        If enc Is Nothing Then Exit Sub
        enc.enc_etsi_seleziona_se_ShortData.Value = IIf(ChkShortData.Checked, 1, 0)
        RicaricaRiga(riga)
    End Sub

    Private Sub ChkStampa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStampa.CheckedChanged
        Dim enc As StrEncEtsi = EncoderModificato()
        If enc Is Nothing Then Exit Sub
        enc.enc_etsi_stampa.Value = IIf(ChkStampa.Checked, 1, 0)
        RicaricaRiga(riga)
    End Sub

    Public Sub CopiaEncEtsi()
        ' Only the row index is kept, not the contents: paste reads the source encoder at paste
        ' time, so edits made to it after copying are pasted as well.
        bak_copia = TblEncETSI.CurrentRowIndex
    End Sub

    ''' <summary>The copied encoder goes to every selected row and to the current one.</summary>
    Public Sub IncollaEncEtsi()
        Dim i As Integer
        If bak_copia < 0 Then Exit Sub
        For i = 0 To NumEncoder - 1
            ' Each selected row, plus the current row even when it is not selected, receives a
            ' clone of the copied encoder; a source row that is selected is cloned onto itself.
            If TblEncETSI.IsSelected(i) Or i = riga Then localstrutt(bak_copia + 1).ClonaEncEtsi(localstrutt, bak_copia, i)
        Next
        ' Aggiorna redraws every row and the editor after the multi-row paste.
        Aggiorna()
    End Sub

    Public Sub CancellaEncEtsi()
        ' Only the current row is reset, whatever rows are selected. It is reinitialised with its
        ' own number of address digits and the general parameters.
        localstrutt(riga + 1).inizializza(localstrutt(riga + 1).enc_etsi_chiamato.Count, StruttGen.parametri)
        Aggiorna()
    End Sub

    Private Sub ClickPopUpEEtsi(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The item's position picks the action, in the order the items were added in inizializza.
        Select Case CMnuEncEtsi.MenuItems.IndexOf(sender)
            Case 0
                CopiaEncEtsi()
            Case 1
                IncollaEncEtsi()
            Case 2
                CancellaEncEtsi()
        End Select
    End Sub

    Private Sub TblEncETSI_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TblEncETSI.MouseUp
        If e.Button <> MouseButtons.Right Then Exit Sub
        ' Paste stays disabled until something has been copied.
        CMnuEncEtsi.MenuItems(1).Enabled = (bak_copia <> -1)
        CMnuEncEtsi.Show(TblEncETSI, New Point(e.X, e.Y))
    End Sub

    Private Sub TblEncETSI_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TblEncETSI.KeyDown
        Select Case e.KeyData
            ' KeyData carries the modifiers, so only the exact combinations match; for example
            ' Shift+Delete does not clear.
            Case Keys.Control Or Keys.C, Keys.Control Or Keys.Insert
                CopiaEncEtsi()
            Case Keys.Control Or Keys.V, Keys.Shift Or Keys.Insert
                IncollaEncEtsi()
            Case Keys.Delete
                CancellaEncEtsi()
        End Select
    End Sub

    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim ds As New DataSet
        Dim i As Integer
        ' A copy of the grid's table is used, so removing rows below never touches the list on
        ' screen.
        ds.Tables.Add(TabellaGriglia(TblEncETSI).Copy)
        AddColumnNameaDataSet(ds, TblEncETSI)
        ' Encoders with neither address are left out.
        For i = ds.Tables(0).Rows.Count - 1 To 0 Step -1
            ' The loop runs backward so that RemoveAt does not shift rows not yet visited:
            ' removing row 5 leaves rows 0 to 4 where they were.
            If ds.Tables(0).Rows(i).Item(ColChiamato) = "" And ds.Tables(0).Rows(i).Item(ColChiamante) = "" Then ds.Tables(0).Rows.RemoveAt(i)
        Next
        AggiungiEStampa(DSTotal, ds.Tables(0).Copy, SoloAdd, Me)
    End Sub

    Private Sub FrmEncEtsi_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape hands focus back to the parent window through RisettaFuoco.
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmEncEtsi_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Paired with AggiungiFormDaLista in New.
        GestForm.RimuoviFormDaLista(Me)
    End Sub

End Class
