''' <summary>
''' Page of the 128 channels (cf.Canali, StrCh): the list of the channels and, under it, the
''' editor of the current one: enabled, name, display text, TX and RX frequency, TX and RX
''' subtone, power, spacing, tone set and repeater direction. A frequency is typed in digits (dots
''' allowed), as the band's digits from the left (145.5125 is 145 512 500 Hz in the VHF high
''' band); it is rounded down to a multiple of 6250 Hz and kept only within the limits of the
''' configuration's band (shown under the editor); 0 or nothing clears it. Edits go straight into
''' the channel.
''' </summary>
Public Class FrmFrequenze
    Inherits System.Windows.Forms.Form

    Private Const nometabpag As String = "PagFrequenze"
    Private Const NumCanali As Integer = 128
    Private Const ColTx As Integer = 4
    Private Const ColRx As Integer = 5
    Private Const PassoFrequenza As Long = 6250
    ''' <summary>Numeric fields of StrCh edited in a box each, and their highest values (the bits the image gives them).</summary>
    Private ReadOnly CampiNumerici() As String = {"Potenza", "canalizzazione", "Tone_Set", "dir_rip"}
    Private ReadOnly MaxCampi() As Integer = {3, 1, 7, 2}

    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean

    Friend WithEvents TblFrequenze As GridEx
    Friend WithEvents ChkAbilitato As New CheckBox
    Friend WithEvents TxtNome As New TextBox
    Friend WithEvents TxtDisplay As New TextBox
    Friend WithEvents TxtFreqTx As New TextBox
    Friend WithEvents TxtFreqRx As New TextBox
    Friend WithEvents CmbSubTx As New ComboBox
    Friend WithEvents CmbSubRx As New ComboBox
    Friend NumCampi(3) As NumericUpDown
    Friend Frame2 As New GroupBox
    Friend LblLimiti As New Label
    Private Etichette(11) As Label

    Private localstrutt As Collection
    Private StruttGen As Parametri_Radio_Cassetto
    Private riga As Integer
    Private Caricamento As Boolean
    Private FrmPadre As Object

    Public Sub New()
        MyBase.New()
        Dim i As Integer
        TblFrequenze = CreaGriglia("TableFrequenze", New Integer() {35, 35, 80, 70, 110, 110, 90, 90, 55, 70, 75, 80}, NumCanali)
        TblFrequenze.Dock = DockStyle.Fill
        For i = 0 To Etichette.Length - 1
            Etichette(i) = New Label
        Next
        TxtNome.MaxLength = 8
        TxtDisplay.MaxLength = 3
        CmbSubTx.DropDownStyle = ComboBoxStyle.DropDownList
        CmbSubRx.DropDownStyle = ComboBoxStyle.DropDownList
        DisponiCampo(Frame2, Etichette(1), ChkAbilitato, 10, 20, 110)
        DisponiCampo(Frame2, Etichette(2), TxtNome, 10, 50, 110)
        DisponiCampo(Frame2, Etichette(3), TxtDisplay, 10, 80, 110)
        DisponiCampo(Frame2, Etichette(4), TxtFreqTx, 300, 20, 110)
        DisponiCampo(Frame2, Etichette(5), TxtFreqRx, 300, 50, 110)
        DisponiCampo(Frame2, Etichette(6), CmbSubTx, 300, 80, 110)
        DisponiCampo(Frame2, Etichette(7), CmbSubRx, 300, 110, 110)
        For i = 0 To CampiNumerici.Length - 1
            NumCampi(i) = New NumericUpDown
            NumCampi(i).Maximum = MaxCampi(i)
            AddHandler NumCampi(i).ValueChanged, AddressOf NumCampi_ValueChanged
            DisponiCampo(Frame2, Etichette(8 + i), NumCampi(i), 590, 20 + 30 * i, 110)
        Next
        LblLimiti.SetBounds(10, 145, 700, 20)
        Frame2.Controls.Add(LblLimiti)
        Frame2.Dock = DockStyle.Bottom
        Frame2.Height = 175
        Controls.Add(TblFrequenze)
        Controls.Add(Frame2)
        Size = New Size(950, 650)
        KeyPreview = True
        ' GestForm.CloseAllChild (New, Open, Close) leaves a page with no Name open.
        Name = "FrmFrequenze"
        GestForm.AggiungiFormDaLista(Me)
    End Sub

    Public Sub inizializza(ByVal strutt As Parametri_Radio_Cassetto)
        Dim i As Integer
        Try
            StruttGen = strutt
            localstrutt = strutt.Canali
            FrmPadre = Me.MdiParent
            Text = LeggiStr(1, nometabpag)
            TblFrequenze.CaptionText = LeggiStr(3, nometabpag)
            For i = 0 To 11
                TblFrequenze.TableStyles(0).GridColumnStyles(i).HeaderText = LeggiStr(10 + i, nometabpag)
                Etichette(i).Text = LeggiStr(10 + i, nometabpag)
            Next
            CmbSubTx.Items.Clear()
            CmbSubRx.Items.Clear()
            For i = 0 To listasub.Length - 1
                CmbSubTx.Items.Add(listasub(i))
                CmbSubRx.Items.Add(listasub(i))
            Next
            Aggiorna()
        Catch
            ControllaErrori("Sub inizializza of Form FrmFrequenze")
        End Try
    End Sub

    Public Sub Aggiorna()
        Dim i As Integer
        For i = 0 To NumCanali - 1
            RicaricaRiga(i)
        Next
        caricaframe(riga)
    End Sub

    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Try
            TblFrequenze.CurrentRowIndex = CInt(posfinestra)
        Catch
        End Try
    End Sub

    ''' <summary>A frequency in Hz as the pages show it: in the band's digits (more if it has more), dotted; 0 shows nothing.</summary>
    Friend Shared Function TestoFrequenza(ByVal frequenza As Long, ByVal banda As Integer) As String
        If frequenza = 0 Then Return ""
        Return VisualizzaStrMascherata(CStr(frequenza), Math.Max(Len(CStr(ConstBandaDef(banda).freq_ext_max)), Len(CStr(frequenza))))
    End Function

    ''' <summary>
    ''' The frequency in Hz that testo gives in band banda: its digits (dots dropped) read as the
    ''' band's digits from the left and rounded down to a multiple of 6250 Hz. Nothing or zero gives
    ''' 0. False, with frequenza untouched, for a text that is no number or a frequency out of the
    ''' band.
    ''' </summary>
    Public Shared Function FrequenzaDaTesto(ByVal testo As String, ByVal banda As Integer, ByRef frequenza As Long) As Boolean
        Dim cifre As String = Replace(Trim(testo), ".", "")
        Dim ncar As Integer = Len(CStr(ConstBandaDef(banda).freq_ext_max))
        Dim valore As Long
        If cifre = "" Then cifre = "0"
        If ControllaStringaNumerica(cifre, -1) <> cifre Then Return False
        If Val(cifre) = 0 Then
            frequenza = 0
            Return True
        End If
        cifre = cifre.PadRight(ncar, "0"c).Substring(0, ncar)
        valore = CLng(cifre)
        valore -= valore Mod PassoFrequenza
        If Not ControllaFrequenzaBanda(CStr(valore), banda) Then Return False
        frequenza = valore
        Return True
    End Function

    Private Sub RicaricaRiga(ByVal n As Integer)
        Dim ch As StrCh = localstrutt(n + 1)
        Dim r As DataRow = TabellaGriglia(TblFrequenze).Rows(n)
        Dim i As Integer
        r.Item(0) = CStr(n + 1)
        r.Item(1) = IIf(ch.canale_abilitato.Value <> 0, "X", "")
        r.Item(2) = ch.NomeCH
        r.Item(3) = ch.display_2
        r.Item(ColTx) = TestoFrequenza(ch.freq_tx.Value, StruttGen.parametri.banda)
        r.Item(ColRx) = TestoFrequenza(ch.freq_rx.Value, StruttGen.parametri.banda)
        r.Item(6) = listasub(CInt(ch.tx_sub.Value))
        r.Item(7) = listasub(CInt(ch.rx_sub.Value))
        For i = 0 To CampiNumerici.Length - 1
            r.Item(8 + i) = CStr(CallByName(ch, CampiNumerici(i), CallType.Get).Value)
        Next
    End Sub

    Private Sub caricaframe(ByVal n As Integer)
        Dim ch As StrCh = localstrutt(n + 1)
        Dim i As Integer
        Caricamento = True
        Frame2.Text = LeggiStr(6, nometabpag) & "   " & CStr(n + 1) & "   "
        ChkAbilitato.Checked = (ch.canale_abilitato.Value <> 0)
        TxtNome.Text = ch.NomeCH
        TxtDisplay.Text = ch.display_2
        TxtFreqTx.Text = TestoFrequenza(ch.freq_tx.Value, StruttGen.parametri.banda)
        TxtFreqRx.Text = TestoFrequenza(ch.freq_rx.Value, StruttGen.parametri.banda)
        CmbSubTx.SelectedIndex = CInt(ch.tx_sub.Value)
        CmbSubRx.SelectedIndex = CInt(ch.rx_sub.Value)
        For i = 0 To CampiNumerici.Length - 1
            NumCampi(i).Value = CallByName(ch, CampiNumerici(i), CallType.Get).Value
        Next
        LblLimiti.Text = LeggiStr(40, nometabpag) & "   " & ConstBandaDef(StruttGen.parametri.banda).freq_min / 1000000 & " - " & _
                         ConstBandaDef(StruttGen.parametri.banda).freq_max / 1000000 & " " & LeggiStr(41, nometabpag)
        Caricamento = False
    End Sub

    ''' <summary>The channel shown in the editor, after a change of its fields.</summary>
    Private Function CanaleModificato() As StrCh
        If Caricamento Or localstrutt Is Nothing Then Return Nothing
        Return localstrutt(riga + 1)
    End Function

    Private Sub TblFrequenze_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblFrequenze.CurrentCellChanged
        riga = TblFrequenze.CurrentRowIndex
        caricaframe(riga)
    End Sub

    Private Sub ChkAbilitato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAbilitato.CheckedChanged
        Dim ch As StrCh = CanaleModificato()
        If ch Is Nothing Then Exit Sub
        ch.canale_abilitato.Value = IIf(ChkAbilitato.Checked, 1, 0)
        RicaricaRiga(riga)
    End Sub

    Private Sub TxtNome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.TextChanged
        Dim ch As StrCh = CanaleModificato()
        If ch Is Nothing Then Exit Sub
        ch.NomeCH = TxtNome.Text
        RicaricaRiga(riga)
    End Sub

    Private Sub TxtDisplay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDisplay.TextChanged
        Dim ch As StrCh = CanaleModificato()
        If ch Is Nothing Then Exit Sub
        ch.display_2 = TxtDisplay.Text
        RicaricaRiga(riga)
    End Sub

    ''' <summary>
    ''' Stores the frequency typed in TxtFreqTx or TxtFreqRx when it leaves the box or Enter is
    ''' pressed; a text that gives no frequency of the band leaves the channel as it was. The box
    ''' then shows the frequency kept.
    ''' </summary>
    Friend Sub TxtFreq_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFreqTx.Leave, TxtFreqRx.Leave
        Dim ch As StrCh = CanaleModificato()
        Dim frequenza As UnsignedLong
        Dim valore As Long
        If ch Is Nothing Then Exit Sub
        If sender Is TxtFreqTx Then frequenza = ch.freq_tx Else frequenza = ch.freq_rx
        If FrequenzaDaTesto(sender.Text, StruttGen.parametri.banda, valore) Then frequenza.value = valore
        RicaricaRiga(riga)
        caricaframe(riga)
    End Sub

    Private Sub TxtFreq_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtFreqTx.KeyDown, TxtFreqRx.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFreq_Leave(sender, e)
    End Sub

    Private Sub CmbSub_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSubTx.SelectedIndexChanged, CmbSubRx.SelectedIndexChanged
        Dim ch As StrCh = CanaleModificato()
        If ch Is Nothing Or sender.SelectedIndex < 0 Then Exit Sub
        If sender Is CmbSubTx Then ch.tx_sub.Value = CmbSubTx.SelectedIndex Else ch.rx_sub.Value = CmbSubRx.SelectedIndex
        RicaricaRiga(riga)
    End Sub

    Private Sub NumCampi_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ch As StrCh = CanaleModificato()
        If ch Is Nothing Then Exit Sub
        CallByName(ch, CampiNumerici(Array.IndexOf(NumCampi, sender)), CallType.Get).Value = CLng(sender.Value)
        RicaricaRiga(riga)
    End Sub

    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim ds As New DataSet
        Dim i As Integer
        ds.Tables.Add(TabellaGriglia(TblFrequenze).Copy)
        AddColumnNameaDataSet(ds, TblFrequenze)
        ' Channels with neither frequency are left out.
        For i = NumCanali - 1 To 0 Step -1
            If localstrutt(i + 1).freq_tx.Value = 0 And localstrutt(i + 1).freq_rx.Value = 0 Then ds.Tables(0).Rows.RemoveAt(i)
        Next
        AggiungiEStampa(DSTotal, ds.Tables(0).Copy, SoloAdd, Me)
    End Sub

    Private Sub FrmFrequenze_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmFrequenze_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

End Class
