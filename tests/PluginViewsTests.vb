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
        ModPlugFirmVeicolare.lingua = "ENG"
        ModPlugFirmVeicolare.DirFirmwares = Path.Combine(Radice(), "install", "Firmware") & Path.DirectorySeparatorChar
        ModPlugFirmVeicolare.Nomefirmware = "WWSTDY07"
        ModulePrinc.ClsConf = New ClsCfg
        ModulePrinc.CaricaCostanti()
        ModPlugFirmVeicolare.CambioFirmware()
        ModulePrinc.cf.NuovoCassetto()
    End Sub

    Private Shared Function Radice() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(d, "GarvoTor.sln"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return d
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Finestra.Dispose()
    End Sub

    ''' <summary>Shows the control in a window, as its page does, so that its grids take a current cell.</summary>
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
        Dim vista As DecEtsi = Mostra(New DecEtsi)
        vista.inizializza(Program.rslingua, cf)
        vista.AggiornaDecoder(dec)
        ' Addressing type 1: five digits, the first cell stays blank.
        cf.parametri.etsi_tipo_indirizzamento.Value = 1
        vista.SpostaSuPrimaColChiamato()
        Tasti(AddressOf vista.TblUCDecChiamato_KeyPress, "12")
        Assert.Equal(New Integer() {0, 1, 2}, New Integer() {dec.dec_etsi_chiamato.Item(0), dec.dec_etsi_chiamato.Item(1), dec.dec_etsi_chiamato.Item(2)})
        ' Addressing type 2: six digits from the first cell.
        cf.parametri.etsi_tipo_indirizzamento.Value = 2
        vista.SpostaSuPrimaColChiamante()
        Tasti(AddressOf vista.TblUCDecChiamante_KeyPress, "9")
        Assert.Equal(dec.ConstNoteVisuChiamante.FindCar("9"), CInt(dec.dec_etsi_chiamante.Item(0)))
        vista.ComboAttrib.SelectedIndex = 10
        Assert.Equal(10, CInt(dec.dec_etsi_attributo.Value))
        Assert.Equal("10", vista.lista_attributi.Item(11))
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

End Class
