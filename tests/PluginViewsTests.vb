Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The views of the plug-in that no part held: the detail editors of the decoder and encoder
''' pages, the association pickers, the printing of a page's grid. Each test starts from the state
''' InizializzaPlugin leaves (its activation check passed), opens the view as its form does on the
''' configuration cf, changes one value the way the view's handler does and sees cf changed.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginViewsTests
    Implements IDisposable

    Private ReadOnly Finestra As New Form

    Public Sub New()
        PluginModelTests.Prepara()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Finestra.Dispose()
        If MdiFrmPrinc IsNot Nothing Then MdiFrmPrinc.Dispose()
        MdiFrmPrinc = Nothing
    End Sub

    ''' <summary>Opens page numero as a click on its tree node does, in the plug-in's window.</summary>
    Private Function ApriPagina(ByVal numero As Integer) As Form
        If MdiFrmPrinc Is Nothing Then
            ModPlugFirmVeicolare.DirCorrente = Path.Combine(PluginModelTests.Radice(), "install", "Plugin", "VELRATEC") & Path.DirectorySeparatorChar
            ModulePrinc.nomefileini = "front.dat"
            Program.rslingua.InizializzaDbStr(ModPlugFirmVeicolare.DirCorrente & "lng.dat", 3, "ENG")
            MdiFrmPrinc = New MdiFrm
            MdiFrmPrinc.Show()
            Application.DoEvents()
        End If
        GestForm.ApriForm(numero, 0, 0, 0, True, False)
        Application.DoEvents()
        Return MdiFrmPrinc.MdiChildren.First(Function(f) CStr(f.Tag) = CStr(numero))
    End Function

    ''' <summary>
    ''' Shows a detail editor in a window as its page holds it (FrmDecAnalog and FrmEncAnalog
    ''' themselves stop in ApriForm under Mono: their grid takes a current row before it has a handle).
    ''' </summary>
    Private Function Mostra(Of T As Control)(ByVal vista As T) As T
        vista.Dock = DockStyle.Fill
        Finestra.Controls.Add(vista)
        Finestra.Show()
        Application.DoEvents()
        Return vista
    End Function

    Private Shared Sub Tasti(ByVal gestore As KeyPressEventHandler, ByVal testo As String)
        For Each c As Char In testo
            gestore(Nothing, New KeyPressEventArgs(c))
        Next
    End Sub

    <Fact>
    Public Sub DecAnalog_TypedNotesAndDurationsGoIntoTheDecoder()
        Dim dec As StrDecAnalog = ModulePrinc.cf.dec_analogici(2)
        Dim vista As DecAnalog = Mostra(New DecAnalog)
        Dim aggiornato As Integer
        AddHandler vista.ControlloAggiornato, Sub() aggiornato += 1
        vista.inizializza(Program.rslingua)
        vista.AggiornaDecoder(dec)
        vista.TblUserDecAn.CurrentCell = New DataGridCell(0, 1)
        ' A key that is no note is ignored; the others go to the next columns.
        Tasti(AddressOf vista.TblUserDecAn_KeyPress, "b#1")
        Assert.Equal(dec.ConstNoteVisu.FindCar("B"), CInt(dec.note.Item(0)))
        Assert.Equal(dec.ConstNoteVisu.FindCar("1"), CInt(dec.note.Item(1)))
        Assert.Equal(0, CInt(dec.note.Item(2)))
        ' Durations take digits up to 255; one more digit starts the value again.
        vista.TblUserDecAn.CurrentCell = New DataGridCell(1, 3)
        Tasti(AddressOf vista.TblUserDecAn_KeyPress, "255")
        Assert.Equal(255, CInt(dec.durata.Item(2)))
        Tasti(AddressOf vista.TblUserDecAn_KeyPress, "7")
        Assert.Equal(7, CInt(dec.durata.Item(2)))
        vista.TxtNome.Text = "ALARM"
        Assert.Equal("ALARM", dec.dec_sel_str)
        Assert.Equal(7, aggiornato)
    End Sub

    <Fact>
    Public Sub EncAnalog_TypedNoteAndLoudspeakerGoIntoTheEncoder()
        Dim enc As StrEncAnalog = ModulePrinc.cf.enc_analogici(1)
        Dim vista As EncAnalog = Mostra(New EncAnalog)
        vista.inizializza(Program.rslingua)
        vista.AggiornaEncoder(enc)
        vista.TblUCEncAnalog.CurrentCell = New DataGridCell(0, 24)
        Tasti(AddressOf vista.TblUCEncAnalog_KeyPress, "v")
        Assert.Equal(enc.ConstNoteVisu.FindCar("V"), CInt(enc.note.Item(23)))
        vista.ChkAltoparlante.Checked = True
        Assert.Equal(1, CInt(enc.enc_sel_altoparlante.Value))
    End Sub

    <Fact>
    Public Sub DecEtsi_DigitsSkipTheFirstCellOfFiveDigitAddresses()
        Dim cf As Parametri_Radio_Cassetto = ModulePrinc.cf
        Dim dec As StrDecEtsi = cf.dec_etsi(1)
        Dim pagina As FrmDecEtsi = ApriPagina(GestForm.FormNumber.ConstFrmDecEtsi)
        Dim vista As DecEtsi = pagina.UCDecEtsi
        ' Addressing type 1: five digits, the first cell stays blank.
        cf.parametri.etsi_tipo_indirizzamento.Value = 1
        vista.SpostaSuPrimaColChiamato()
        Tasti(AddressOf vista.TblUCDecChiamato_KeyPress, "12")
        Assert.Equal(New Integer() {0, 1, 2}, New Integer() {dec.dec_etsi_chiamato.Item(0), dec.dec_etsi_chiamato.Item(1), dec.dec_etsi_chiamato.Item(2)})
        Assert.Equal("12", pagina.DataTableDec.Rows(0).Item(1))
        ' Addressing type 2: six digits from the first cell.
        cf.parametri.etsi_tipo_indirizzamento.Value = 2
        vista.SpostaSuPrimaColChiamante()
        Tasti(AddressOf vista.TblUCDecChiamante_KeyPress, "9")
        Assert.Equal(dec.ConstNoteVisuChiamante.FindCar("9"), CInt(dec.dec_etsi_chiamante.Item(0)))
        vista.ComboAttrib.SelectedIndex = 10
        Assert.Equal(10, CInt(dec.dec_etsi_attributo.Value))
        Assert.Equal("10", pagina.DataTableDec.Rows(0).Item(3))
    End Sub

    <Fact>
    Public Sub FrmEventiUguali_GivesTheChosenAssociationAndItsEvent()
        Dim cf As Parametri_Radio_Cassetto = ModulePrinc.cf
        Dim trovate As New CollectionRENRILIO
        trovate.Add(0)
        trovate.Add(64)
        Dim scelta As New FrmEventiUguali
        Try
            scelta.inizializza(trovate, ModulePrinc.ListActions, ModulePrinc.ListEvents, cf, True)
            scelta.Show()
            Application.DoEvents()
            scelta.TblAss.CurrentRowIndex = 1
            scelta.Conferma()
            Assert.Equal(64L, scelta.AssSelez)
            Assert.Equal(CLng(cf.Eventi(65).evento), scelta.EvSelez)
        Finally
            scelta.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AddColumnNameaDataSet_HeadsTheColumnsAsTheGridAndDropsTheOthers()
        Dim griglia As GridEx = ModGriglie.CreaGriglia("TablePage", New Integer() {40, 80}, 1)
        ModGriglie.IntestaGriglia(griglia, "N.", "Name")
        griglia.CaptionText = "Page"
        Dim ds As New DataSet
        ds.Tables.Add(ModGriglie.TabellaGriglia(griglia).Copy)
        ds.Tables(0).Columns.Add("Hidden")
        ModStampa.AddColumnNameaDataSet(ds, griglia)
        Assert.Equal(New String() {"N.", "Name"}, ds.Tables(0).Columns.Cast(Of DataColumn).Select(Function(c) c.Caption).ToArray())
        Assert.Equal("Page", ds.Tables(0).ExtendedProperties("CaptionTable"))
    End Sub

    <Fact>
    Public Sub FrmEncEtsi_TypedAddressAndAttributeGoIntoTheEncoder()
        Dim enc As StrEncEtsi = ModulePrinc.cf.enc_etsi(3)
        Dim pagina As FrmEncEtsi = ApriPagina(GestForm.FormNumber.ConstFrmencEtsi)
        pagina.TblEncETSI.CurrentCell = New DataGridCell(2, 1)
        Tasti(AddressOf pagina.TblUCEncChiamato_KeyPress, "123")
        Assert.Equal(New Integer() {0, 1, 2, 3}, New Integer() {enc.enc_etsi_chiamato.Item(0), enc.enc_etsi_chiamato.Item(1), enc.enc_etsi_chiamato.Item(2), enc.enc_etsi_chiamato.Item(3)})
        pagina.ComboAttrib.SelectedIndex = 56
        Assert.Equal(56, CInt(enc.enc_etsi_attributo.Value))
        Dim ds As New DataSet
        pagina.Stampa(ds, True)
        Assert.Equal("123", ds.Tables(0).Rows(0).Item(1))
    End Sub

    ''' <summary>Digits typed after another entry is chosen on the list start at its first digit.</summary>
    <Fact>
    Public Sub FrmEncEtsi_ANewEntryTakesItsDigitsFromTheFirst()
        Dim pagina As FrmEncEtsi = ApriPagina(GestForm.FormNumber.ConstFrmencEtsi)
        pagina.TblEncETSI.CurrentCell = New DataGridCell(1, 1)
        Tasti(AddressOf pagina.TblUCEncChiamato_KeyPress, "12345")
        pagina.TblEncETSI.CurrentCell = New DataGridCell(2, 1)
        Tasti(AddressOf pagina.TblUCEncChiamato_KeyPress, "90")
        Assert.Equal({"12345", "90"}, {CStr(pagina.TblEncETSI(1, 1)), CStr(pagina.TblEncETSI(2, 1))})
    End Sub

    <Fact>
    Public Sub FrmFrequenze_TypedFrequencyGoesIntoTheChannel()
        Dim cf As Parametri_Radio_Cassetto = ModulePrinc.cf
        Dim pagina As FrmFrequenze = ApriPagina(GestForm.FormNumber.ConstFrmFrequenze)
        pagina.TblFrequenze.CurrentRowIndex = 4
        pagina.TxtFreqTx.Text = "145.5125"
        pagina.TxtFreq_Leave(pagina.TxtFreqTx, EventArgs.Empty)
        Assert.Equal(145512500L, CLng(cf.Canali(5).freq_tx.Value))
        ' Out of the band (VHF high) the channel keeps its frequency.
        pagina.TxtFreqTx.Text = "430"
        pagina.TxtFreq_Leave(pagina.TxtFreqTx, EventArgs.Empty)
        Assert.Equal(145512500L, CLng(cf.Canali(5).freq_tx.Value))
        Dim ds As New DataSet
        pagina.Stampa(ds, True)
        Assert.Equal("5", ds.Tables(0).Rows(0).Item(0))
    End Sub

    <Fact>
    Public Sub FrequenzaDaTesto_ReadsTheBandDigitsRoundsDownTo6250AndKeepsToTheBand()
        Dim f As Long = -1
        Assert.True(FrmFrequenze.FrequenzaDaTesto("145.5", 1, f))
        Assert.Equal(145500000L, f)
        Assert.True(FrmFrequenze.FrequenzaDaTesto("14551", 1, f))
        Assert.Equal(145506250L, f)
        Assert.True(FrmFrequenze.FrequenzaDaTesto("45", 0, f))
        Assert.Equal(45000000L, f)
        Assert.True(FrmFrequenze.FrequenzaDaTesto("", 1, f))
        Assert.Equal(0L, f)
        Assert.False(FrmFrequenze.FrequenzaDaTesto("45", 1, f))
        Assert.False(FrmFrequenze.FrequenzaDaTesto("14a", 1, f))
        Assert.Equal(0L, f)
    End Sub

    <Fact>
    Public Sub FrmAssPerCH_SwitchesAnAssociationOnTheCurrentChannel()
        Dim cf As Parametri_Radio_Cassetto = ModulePrinc.cf
        Dim pagina As FrmAssPerCH = ApriPagina(GestForm.FormNumber.ConstFrmAssPerCH)
        pagina.TblCanali.CurrentRowIndex = 2
        ' Row 2 of the list is association 64, the first key association in use.
        Assert.Equal("64", pagina.TblAss(2, 1))
        pagina.CambiaAssociazione(2)
        Assert.Equal(1, CInt(Binary.LeggiBitStringa(cf.Canali(3).Associazione, 64, 1)))
        Assert.Equal("X", pagina.TblAss(2, 0))
        pagina.CambiaAssociazione(2)
        Assert.Equal(0, CInt(Binary.LeggiBitStringa(cf.Canali(3).Associazione, 64, 1)))
    End Sub

End Class
