''' <summary>
''' Page of the associations active on each channel (bit n of a channel's Associazione is
''' association n of cf.Eventi). On the left the 128 channels; on the right every association in
''' use (event not 0) with its event and actions, marked X when it is active on the current
''' channel. A click on the mark column, Space or X switches the association on the current
''' channel (StrCh.AbilitaDisabilitaAss).
''' </summary>
Public Class FrmAssPerCH
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' String table page that every LeggiStr call of this form reads from.
    ''' </summary>
    Private Const nometabpag As String = "PagAssPerCH"
    ''' <summary>
    ''' TblCanali rows 0 to 127 map to items 1 to 128 of the 1-based channel collection, so row i is
    ''' always localstrutt(i + 1).
    ''' </summary>
    Private Const NumCanali As Integer = 128

    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean

    Friend WithEvents TblCanali As GridEx
    Friend WithEvents TblAss As GridEx

    Private Loc_strutt As Parametri_Radio_Cassetto
    ''' <summary>
    ''' The channel collection (StrCh), 1-based.
    ''' </summary>
    Private localstrutt As Collection
    ''' <summary>
    ''' The associations (StrEventi), 1-based: association number k, as shown and as used as a bit
    ''' index, is item k + 1.
    ''' </summary>
    Private LocalStruttAss As Collection
    Private localstrtimer As StrTimer
    Private LocalListEvent As ClsEvAz
    Private LocalListAz As ClsEvAz
    ' Association shown on each row of TblAss.
    Private AssUsate As New CollectionRENRILIO
    ''' <summary>
    ''' Current channel as a 0-based row of TblCanali; it starts at 0, so the first CaricaCanale
    ''' shows channel 1.
    ''' </summary>
    Private canale As Integer
    Private FrmPadre As Object

    Public Sub New()
        MyBase.New()
        Dim i As Integer
        ' Five columns: number, enabled mark, name, TX and RX frequency; one fixed row per
        ' channel.
        TblCanali = CreaGriglia("TableCanali", New Integer() {35, 35, 80, 110, 110}, NumCanali)
        For i = 0 To NumCanali - 1
            TabellaGriglia(TblCanali).Rows(i).Item(0) = CStr(i + 1)
        Next
        TblCanali.Dock = DockStyle.Left
        TblCanali.Width = 430
        TblAss = CreaGriglia("TableAssPerCH", New Integer() {35, 45, 200, 400}, 0)
        TblAss.Dock = DockStyle.Fill
        ' The Fill grid is added before the Left-docked one: WinForms docks the last added control
        ' first, so TblCanali takes its 430 pixels and TblAss fills what is left.
        Controls.Add(TblAss)
        Controls.Add(TblCanali)
        Size = New Size(1100, 600)
        ' KeyPreview lets the form's KeyDown see Escape before the grids do.
        KeyPreview = True
        ' GestForm.CloseAllChild (New, Open, Close) leaves a page with no Name open.
        Name = "FrmAssPerCH"
        ' Paired with RimuoviFormDaLista in the Closed handler.
        GestForm.AggiungiFormDaLista(Me)
    End Sub

    Public Sub inizializza(ByVal strutt As Parametri_Radio_Cassetto, ByVal struttCanali As Collection, ByVal struttAss As Collection, ByVal struttTimer As StrTimer, ByVal listevent As ClsEvAz, ByVal ListAz As ClsEvAz)
        Try
            Loc_strutt = strutt
            localstrutt = struttCanali
            LocalStruttAss = struttAss
            localstrtimer = struttTimer
            LocalListEvent = listevent
            LocalListAz = ListAz
            ' MdiParent must already be set when inizializza runs, because Escape calls
            ' RisettaFuoco on FrmPadre late-bound.
            FrmPadre = Me.MdiParent
            Text = LeggiStr(1, nometabpag)
            TblCanali.CaptionText = LeggiStr(2, nometabpag)
            IntestaGriglia(TblCanali, LeggiStr(10, nometabpag), LeggiStr(11, nometabpag), LeggiStr(12, nometabpag), LeggiStr(13, nometabpag), LeggiStr(14, nometabpag))
            IntestaGriglia(TblAss, LeggiStr(11, nometabpag), LeggiStr(15, nometabpag), LeggiStr(16, nometabpag), LeggiStr(17, nometabpag))
            ' Aggiorna reads every field set above, so it has to come last.
            Aggiorna()
        Catch
            ControllaErrori("Sub inizializza of Form FrmAssPerCH")
        End Try
    End Sub

    ''' <summary>Reloads the channels and the associations in use.</summary>
    Public Sub Aggiorna()
        Dim i As Integer
        Dim ch As StrCh
        For i = 0 To NumCanali - 1
            ch = localstrutt(i + 1)
            TabellaGriglia(TblCanali).Rows(i).Item(1) = IIf(ch.canale_abilitato.Value <> 0, "X", "")
            TabellaGriglia(TblCanali).Rows(i).Item(2) = ch.NomeCH
            TabellaGriglia(TblCanali).Rows(i).Item(3) = FrmFrequenze.TestoFrequenza(ch.freq_tx.Value, Loc_strutt.parametri.banda)
            TabellaGriglia(TblCanali).Rows(i).Item(4) = FrmFrequenze.TestoFrequenza(ch.freq_rx.Value, Loc_strutt.parametri.banda)
        Next
        ' AssUsate and the rows of TblAss are rebuilt together, so row r of TblAss always shows
        ' association AssUsate(r). For example, if only associations 0 and 2 have an event,
        ' AssUsate is {0, 2} and row 1 is association 2.
        AssUsate.Clearall()
        TabellaGriglia(TblAss).Rows.Clear()
        For i = 0 To LocalStruttAss.Count - 1
            If LocalStruttAss(i + 1).evento <> 0 Then
                AssUsate.Add(i)
                ' The second column is the 0-based association number, the same number Stampa
                ' lists.
                TabellaGriglia(TblAss).Rows.Add(New Object() {"", CStr(i), LocalListEvent.Name.Item(LocalStruttAss(i + 1).evento), _
                                                 FrmEventiUguali.TestoAzioni(LocalStruttAss(i + 1), LocalListAz, localstrtimer)})
            End If
        Next
        ' The marks are recomputed because the rows were just rebuilt with empty mark cells.
        CaricaCanale()
    End Sub

    ''' <summary>Marks the associations active on the current channel.</summary>
    Private Sub CaricaCanale()
        Dim i As Integer
        TblAss.CaptionText = LeggiStr(3, nometabpag) & " " & CStr(canale + 1) & " " & localstrutt(canale + 1).NomeCH
        For i = 0 To AssUsate.Count - 1
            ' Row i reads the bit of its association, not bit i: in the example above, row 1 tests
            ' bit 2 of the channel's Associazione.
            TabellaGriglia(TblAss).Rows(i).Item(0) = IIf(LeggiBitStringa(localstrutt(canale + 1).Associazione, AssUsate.Item(i), 1) <> 0, "X", "")
        Next
    End Sub

    ''' <summary>posfinestra is an association (0-based), PosizControllo a channel (1-based), as the consistency check gives them.</summary>
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Try
            ' The channel arrives 1-based; 0 or less leaves the current row where it is.
            If CInt(PosizControllo) > 0 Then TblCanali.CurrentRowIndex = CInt(PosizControllo) - 1
            ' FindCar gives the row of the association in AssUsate, or -1 when it is not listed
            ' (its event is 0); then the row is left unchanged. Any conversion error is dropped by
            ' the empty Catch.
            If AssUsate.FindCar(posfinestra) <> -1 Then TblAss.CurrentRowIndex = AssUsate.FindCar(posfinestra)
        Catch
        End Try
    End Sub

    ''' <summary>Switches the association on row rigaass of the list on the current channel.</summary>
    Friend Sub CambiaAssociazione(ByVal rigaass As Integer)
        Dim ch As StrCh
        ' Guards against CurrentRowIndex -1 and against a row past the list.
        If rigaass < 0 Or rigaass >= AssUsate.Count Then Exit Sub
        ch = localstrutt(canale + 1)
        ' The second argument is True when the bit is clear now, so each call flips the
        ' association on the current channel.
        ch.AbilitaDisabilitaAss(AssUsate.Item(rigaass), LeggiBitStringa(ch.Associazione, AssUsate.Item(rigaass), 1) = 0)
        ' Only the mark column is redrawn; the channel grid and the association list stay as they
        ' are.
        CaricaCanale()
    End Sub

    Private Sub TblCanali_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblCanali.CurrentCellChanged
        canale = TblCanali.CurrentRowIndex
        CaricaCanale()
    End Sub

    Private Sub TblAss_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TblAss.MouseUp
        Dim hit As DataGrid.HitTestInfo = TblAss.HitTest(e.X, e.Y)
        ' Only a left click on a cell of column 0, the mark column, switches; clicks on other
        ' columns only move the cursor.
        If e.Button = MouseButtons.Left And hit.Type = DataGrid.HitTestType.Cell And hit.Column = 0 Then CambiaAssociazione(hit.Row)
    End Sub

    Private Sub TblAss_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblAss.KeyPress
        ' UCase makes a lowercase x work as well.
        If e.KeyChar = " "c Or UCase(e.KeyChar) = "X"c Then
            CambiaAssociazione(TblAss.CurrentRowIndex)
            ' Marking the key handled keeps the grid from taking it as text for the cell.
            e.Handled = True
        End If
    End Sub

    ''' <summary>Prints, for each channel with an association active, the associations active on it.</summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim tabella As New DataTable("TableAssPerCHStampa")
        Dim i, k As Integer
        Dim elenco As String
        tabella.Columns.Add("Canale").Caption = LeggiStr(10, nometabpag)
        tabella.Columns.Add("Nome").Caption = LeggiStr(12, nometabpag)
        tabella.Columns.Add("Associazioni").Caption = LeggiStr(20, nometabpag)
        tabella.ExtendedProperties.Add("CaptionTable", LeggiStr(1, nometabpag))
        For i = 0 To NumCanali - 1
            elenco = ""
            ' Every association index is tested, not just those in AssUsate, so a bit set for an
            ' association whose event is 0 is printed too. Bits 0 and 3 set give "0, 3".
            For k = 0 To LocalStruttAss.Count - 1
                If LeggiBitStringa(localstrutt(i + 1).Associazione, k, 1) <> 0 Then elenco &= IIf(elenco = "", "", ", ") & CStr(k)
            Next
            ' Channels with no bit set are left out of the printout.
            If elenco <> "" Then tabella.Rows.Add(New Object() {CStr(i + 1), localstrutt(i + 1).NomeCH, elenco})
        Next
        AggiungiEStampa(DSTotal, tabella, SoloAdd, Me)
    End Sub

    Private Sub FrmAssPerCH_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            ' Keys other than Escape are left to the control that has focus.
            e.Handled = False
        End If
    End Sub

    Private Sub FrmAssPerCH_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

End Class
