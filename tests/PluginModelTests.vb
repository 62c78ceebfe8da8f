Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The plug-in's data model through its own code: new, save and reopen, firmware image, DOS import
''' and the consistency check. Each test starts from the state InizializzaPlugin leaves (its
''' activation check passed): firmware WWSTDY07 current, constants and event lists loaded.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginModelTests

    ''' <summary>
    ''' Climbs from the test's output folder, one parent at a time, until it reaches the folder that
    ''' holds GarvoTor.sln. The loop only ends there, so the test output has to sit somewhere below
    ''' the solution folder.
    ''' </summary>
    Friend Shared Function Radice() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(d, "GarvoTor.sln"))
            ' BaseDirectory ends with a separator, so the separator is trimmed first. For example,
            ' ".../tests/bin/Debug/" becomes ".../tests/bin/Debug", and its parent is
            ' ".../tests/bin"; without the trim, GetDirectoryName would return the same folder.
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return d
    End Function

    ''' <summary>
    ''' Every test calls this first, because the module fields it sets are shared and a previous
    ''' test may have changed them. The order matters: language, firmware folder and firmware name
    ''' are set before the constants and the firmware are loaded, and the new configuration is built
    ''' last, on what they loaded.
    ''' </summary>
    Friend Shared Sub Prepara()
        ModPlugFirmVeicolare.lingua = "ENG"
        ModPlugFirmVeicolare.DirFirmwares = Path.Combine(Radice(), "install", "Firmware") & Path.DirectorySeparatorChar
        ModPlugFirmVeicolare.Nomefirmware = "WWSTDY07"
        ' A fresh ClsCfg, so saving and opening files never starts from a configuration object
        ' left behind by another test.
        ModulePrinc.ClsConf = New ClsCfg
        ModulePrinc.CaricaCostanti()
        ModPlugFirmVeicolare.CambioFirmware()
        ModulePrinc.cf.NuovoCassetto()
    End Sub

    ''' <summary>The program's output folder, of the tests' own configuration.</summary>
    Friend Shared Function Uscita() As String
        ' Takes the name of the build configuration from the test's own output path. For example,
        ' ".../bin/Debug/net48/" trims to ".../bin/Debug/net48", whose parent is ".../bin/Debug",
        ' whose name is "Debug". The program's output is then looked up under that same
        ' configuration.
        Dim configurazione As String = Path.GetFileName(Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)))
        Return Path.Combine(Radice(), "002_GarvoTorMdi9SW0PWW0", "src", "bin", configurazione, "net48")
    End Function

    ''' <summary>The .cry image the build writes into the program's output folder.</summary>
    Friend Shared Function FileImmagine() As String
        Return Path.Combine(Uscita(), "Firmware", "WWSTDY07", "WWSTDY07.cry")
    End Function

    Private Shared Function ImmagineFirmware() As MapSrec
        Dim cry As String = FileImmagine()
        Dim ms As New MapSrec
        ' A Ward firmware's map is in the old format, as the Ward forms read it.
        ms.map.oldmap = True
        ' The path is passed as the assertion's message, so a failure names the image it could not
        ' open.
        Assert.True(ms.ApriCryptMapSrec(cry), cry)
        Return ms
    End Function

    ''' <summary>A few values in every part the jobs carry: channels, events, texts, settings.</summary>
    Private Shared Sub Modifica(ByVal cf As Parametri_Radio_Cassetto)
        cf.parametri.banda = 2
        cf.Canali(1).canale_abilitato.Value = 1
        cf.Canali(1).freq_tx.Value = 430012500
        cf.Canali(1).freq_rx.Value = 430025000
        cf.Canali(1).NomeCH = "CAR 2"
        cf.Eventi(10).evento = 113
        cf.Eventi(10).azione(0) = 200
        cf.MsgOperativi.stringa(4) = "CANALE"
        cf.visualizzazioni.visualizzazione_S(0) = "HELLO"
        cf.parametri.Password = "12345"
        cf.messaggiSMS.SMS(14) = "AT BASE"
        cf.Targa.ListaMezzi(7) = "TRUCK"
        cf.Targa.CodiceMezzi(7) = "T"
    End Sub

    ''' <summary>
    ''' Checks every value Modifica sets. Text fields are compared after Trim, so any padding they
    ''' gain on the way does not count; Password and CodiceMezzi are compared exactly.
    ''' </summary>
    Private Shared Sub Verifica(ByVal cf As Parametri_Radio_Cassetto)
        Assert.Equal(430012500L, CLng(cf.Canali(1).freq_tx.Value))
        Assert.Equal(430025000L, CLng(cf.Canali(1).freq_rx.Value))
        Assert.Equal("CAR 2", Trim(cf.Canali(1).NomeCH))
        Assert.Equal(113, cf.Eventi(10).evento)
        Assert.Equal(200, CInt(cf.Eventi(10).azione(0)))
        Assert.Equal("CANALE", Trim(cf.MsgOperativi.stringa(4)))
        Assert.Equal("HELLO", Trim(cf.visualizzazioni.visualizzazione_S(0)))
        Assert.Equal("12345", cf.parametri.Password)
        Assert.Equal(2, CInt(cf.parametri.banda))
        Assert.Equal("AT BASE", Trim(cf.messaggiSMS.SMS(14)))
        Assert.Equal("TRUCK", Trim(cf.Targa.ListaMezzi(7)))
        Assert.Equal("T", cf.Targa.CodiceMezzi(7))
    End Sub

    <Fact>
    Public Sub NuovoCassetto_GivesTheDefaultsOfTheCurrentFirmware()
        Prepara()
        Dim cf As Parametri_Radio_Cassetto = ModulePrinc.cf
        ' These counts and codes are what NuovoCassetto gives once Prepara has loaded WWSTDY07.
        Assert.Equal(128, cf.Canali.Count)
        Assert.Equal(39, CInt(cf.Canali(1).tx_sub.Value))
        Assert.Equal(2, cf.Eventi(1).evento)
        Assert.Equal(93, CInt(cf.Eventi(1).azione(0)))
        Assert.Equal(6, cf.Eventi(1).azione.Count)
        Assert.Equal(24, cf.enc_analogici(1).note.Count)
        Assert.Equal("VISU_PAG_CAN0", cf.MsgOperativi.Tabella_Strin(4))
        Assert.Equal("CHANNEL", cf.MsgOperativi.stringa(4))
        Assert.Equal("WWSTDY07", cf.ParCass.Firmware)
        Assert.Equal(202, CInt(cf.MenuImpost.MenuImpostazioni(0)))
    End Sub

    <Fact>
    Public Sub SaveAndReopen_GivesBackTheModule()
        Prepara()
        Modifica(ModulePrinc.cf)
        ' The ID is taken before NuovoCassetto replaces the configuration below, so the reload is
        ' looked up by the ID of the module that was saved.
        Dim id As String = ModulePrinc.cf.ParCass.ID
        Dim ds As New DataSet
        Assert.True(ModulePrinc.cf.SalvaDBCassetto(ds))
        Dim file As String = Path.Combine(TestDir.Nuova(), "prova_V07.WARD")
        Assert.True(ModulePrinc.ClsConf.SalvaDb(file, ds))

        ' Resets the configuration to defaults, so Verifica at the end can only pass if the values
        ' came back from the file.
        ModulePrinc.cf.NuovoCassetto()
        Dim letto As New DataSet
        Assert.True(ModulePrinc.ClsConf.ApriDB(file, letto))
        Assert.True(ModulePrinc.ClsConf.ControllaFileConfigurazione(letto))
        ModPlugFirmVeicolare.CaricaListaCassetti(letto, ModPlugFirmVeicolare.ListaCassetti, "")
        Assert.Equal(id, ModPlugFirmVeicolare.ListaCassetti(0).ID)
        Assert.Equal("WWSTDY07", ModPlugFirmVeicolare.ListaCassetti(0).Firmware)
        ' The firmware list ControllaSeCompatibilePlug reads, as InizializzaFirmwaresperPlugin leaves it.
        ModPlugFirmVeicolare.ListaFrm = New FirmPlugUtil.ClsFrm
        ModPlugFirmVeicolare.ListaFrm.Add(New FirmPlugUtil.ClsFrmSingle With {.Nomefirmware = "WWSTDY07"})
        ModPlugFirmVeicolare.ListaPrg = New FirmPlugUtil.ClsPrg
        ModPlugFirmVeicolare.ListaPrg.Add(New FirmPlugUtil.ClsPrgSingle)
        ModPlugFirmVeicolare.ListaPrg(0).FirmwareList.Add("0")
        ' ControllaSeCompatibilePlug reads the firmware and program lists just filled in. With the
        ' saved module's firmware, WWSTDY07, in ListaFrm, the module is expected to count as
        ' CassettoPagina.
        Assert.Equal(ClsListaCassetti.TipoCompatibilita.CassettoPagina, Program.ControllaSeCompatibilePlug(False, "PagInTab", Program.rslingua, ModPlugFirmVeicolare.ListaCassetti(0)))

        Assert.True(ModulePrinc.LeggiModuloDaListaSeCompatibile(letto, 0, id))
        Assert.Equal(id, ModulePrinc.cf.ParCass.ID)
        Verifica(ModulePrinc.cf)
    End Sub

    <Fact>
    Public Sub FirmwareImage_WrittenThenReadGivesBackTheConfiguration()
        Prepara()
        Dim ms As MapSrec = ImmagineFirmware()
        Modifica(ModulePrinc.cf)
        ' True writes the configuration into the image and False reads it back. The same MapSrec
        ' carries the data between the two calls.
        ModulePrinc.cf.LeggiEScriviCassettoinSrecord(ms, True)
        ModulePrinc.cf.NuovoCassetto()
        ' Set to 7 before the read, so the 8 asserted below can only have come from the image.
        ModulePrinc.cf.parametri.ser_bit_dati.Value = 7
        ModulePrinc.cf.LeggiEScriviCassettoinSrecord(ms, False)
        Verifica(ModulePrinc.cf)
        ' 8 data bits, no parity, 1 stop bit, the default, come back as 8 data bits.
        Assert.Equal(8, CInt(ModulePrinc.cf.parametri.ser_bit_dati.Value))
    End Sub

    <Fact>
    Public Sub FirmwareImage_BandComesFromTheImageWhenChannelsMixBands()
        Prepara()
        Dim ms As MapSrec = ImmagineFirmware()
        ModulePrinc.cf.parametri.banda = 2
        ModulePrinc.cf.Canali(1).canale_abilitato.Value = 1
        ModulePrinc.cf.Canali(1).freq_tx.Value = 430000000
        ' Transmit at 430000000 and receive at 150000000 give the channel no single band, so the 2
        ' read back has to be the band stored in the image.
        ModulePrinc.cf.Canali(1).freq_rx.Value = 150000000
        ModulePrinc.cf.LeggiEScriviCassettoinSrecord(ms, True)
        ModulePrinc.cf.LeggiEScriviCassettoinSrecord(ms, False)
        Assert.Equal(2, CInt(ModulePrinc.cf.parametri.banda))
    End Sub

    <Fact>
    Public Sub FirmwareImage_ChannelsKeepTheirFrequenciesWhenChannel1IsUnused()
        Prepara()
        Dim ms As MapSrec = ImmagineFirmware()
        Dim c As Parametri_Radio_Cassetto = ModulePrinc.cf
        c.parametri.banda = 2
        ' Only channel 2 is enabled while channel 1 keeps its defaults, so this checks that a
        ' later channel is read back even when channel 1 is unused.
        c.Canali(2).canale_abilitato.Value = 1
        c.Canali(2).freq_tx.Value = 430012500
        c.Canali(2).freq_rx.Value = 430025000
        c.LeggiEScriviCassettoinSrecord(ms, True)
        c.NuovoCassetto()
        c.LeggiEScriviCassettoinSrecord(ms, False)
        Assert.Equal(430012500L, CLng(c.Canali(2).freq_tx.Value))
        Assert.Equal(430025000L, CLng(c.Canali(2).freq_rx.Value))
    End Sub

    <Fact>
    Public Sub FirmwareImage_EtsiCodeTakesVAsDigitZero()
        Prepara()
        Dim ms As MapSrec = ImmagineFirmware()
        Dim p As StrSingle = ModulePrinc.cf.parametri
        p.etsi_tipo_indirizzamento.Value = 1
        p.etsi_dec_o_hex.Value = 0
        ' Display positions of "1", "1", "2", "V", "3", "4".
        Dim cifre() As Integer = {1, 1, 2, 11, 3, 4}
        For i As Integer = 0 To 5
            ModulePrinc.cf.enc_etsi(1).enc_etsi_chiamato.Item(i) = cifre(i)
        Next
        ModulePrinc.cf.LeggiEScriviCassettoinSrecord(ms, True)
        Dim codice As New UnsignedLong
        ' Reads back the value stored at the address the map gives for the "enc_etsi" tag; False
        ' means read.
        ms.ScriviLeggiLongAddr(ms.cercaindy("enc_etsi"), codice, False)
        Assert.Equal(12034L, CLng(codice.value))
    End Sub

    <Fact>
    Public Sub ConsistencyCheck_FindsAnErrorAndPassesACleanConfiguration()
        Prepara()
        Modifica(ModulePrinc.cf)
        Dim lista As New ClsError
        ' The configuration as Modifica leaves it counts as clean: no error level and an empty
        ' list.
        Assert.Equal(ModulePrinc.TypeOfError.None, ModulePrinc.ControlloCompletoeVisu(ModulePrinc.cf, lista, False, False))
        Assert.Equal(0, lista.DescrErrore.Count)
        ' An event of analog decoder 1 (code 23), which is not programmed.
        ModulePrinc.cf.Eventi(10).evento = 23
        ModulePrinc.cf.Eventi(10).azione(0) = 200
        Assert.Equal(ModulePrinc.TypeOfError.Errors, ModulePrinc.ControlloCompletoeVisu(ModulePrinc.cf, lista, False, False))
        Assert.Equal(1, lista.DescrErrore.Count)
        ' With a count of one, index 1 is the first entry.
        Assert.StartsWith("Analog decoder 1", CStr(lista.DescrErrore(1)))
        ' An event with no action is only a warning; the list is rebuilt on each check.
        ModulePrinc.cf.Eventi(10).evento = 113
        ModulePrinc.cf.Eventi(10).azione(0) = 0
        Assert.Equal(ModulePrinc.TypeOfError.Warning, ModulePrinc.ControlloCompletoeVisu(ModulePrinc.cf, lista, False, False))
        Assert.Equal(1, lista.DescrErrore.Count)
    End Sub

    ''' <summary>
    ''' A DOS configuration as its records lay it out: single block at byte 640000 (firmware name
    ''' at 1749, customer at 15), channel records of 639 bytes, message records of 640 bytes from
    ''' record 750 (text at 92).
    ''' </summary>
    Friend Shared Function FileDos(ByVal firmware As String) As String
        ' The buffer ends 1920 bytes after the single block starts at 640000, which leaves room
        ' for the firmware name at 640000+1749. Every other record written here lies below 640000;
        ' the message text, for example, sits at (4+750)*640+92 = 482652.
        Dim b(640000 + 1920 - 1) As Byte
        ' Writes a text's ASCII bytes from a given position in the buffer.
        Dim metti = Sub(pos As Integer, testo As String) System.Text.Encoding.ASCII.GetBytes(testo).CopyTo(b, pos)
        metti(640000 + 1749, firmware)
        metti(640000 + 15, "CLIENT")
        ' Channel 1's transmit and receive frequencies, as four-byte integers at bytes 0 and 4, in
        ' the machine's byte order.
        BitConverter.GetBytes(430012500).CopyTo(b, 0)
        BitConverter.GetBytes(430025000).CopyTo(b, 4)
        metti(9, "BASE")
        ' The byte the import test reads back as channel 1 being enabled.
        b(321) = 1
        metti((4 + 750) * 640 + 92, "CANALE")
        ' The import accepts this extension; the refusal test shows that the same content named
        ' .cfg is rejected.
        Dim f As String = Path.Combine(TestDir.Nuova(), "vecchia.0E6")
        File.WriteAllBytes(f, b)
        Return f
    End Function

    <Fact>
    Public Sub ImportOfAnOldDosConfiguration()
        Prepara()
        ' Event records 51 and 54 (639 bytes each from record 250) hold the first note of sounds 1
        ' and 4 at byte 419.
        Dim f As String = FileDos("WWSTDY06")
        Dim b() As Byte = File.ReadAllBytes(f)
        ' Record 51 sits at (250+50)*639+419 = 192119; record 54 uses 50 replaced by 53.
        b((250 + 50) * 639 + 419) = 7
        b((250 + 53) * 639 + 419) = 9
        File.WriteAllBytes(f, b)
        ' WWSTDY06 is accepted here even though Prepara made WWSTDY07 current.
        Assert.True(ImpOCfDos.ConversionOldCfgDos(f, ModulePrinc.cf))
        Assert.Equal({7, 9}, {CInt(ModulePrinc.cf.Suoni(1).suono.Item(0)), CInt(ModulePrinc.cf.Suoni(4).suono.Item(0))})
        Assert.Equal(430012500L, CLng(ModulePrinc.cf.Canali(1).freq_tx.Value))
        Assert.Equal(430025000L, CLng(ModulePrinc.cf.Canali(1).freq_rx.Value))
        Assert.Equal("BASE", ModulePrinc.cf.Canali(1).NomeCH)
        Assert.Equal(1, CInt(ModulePrinc.cf.Canali(1).canale_abilitato.Value))
        Assert.Equal("CANALE", ModulePrinc.cf.MsgOperativi.stringa(4))
        Assert.Equal("CLIENT", ModulePrinc.cf.parametri.cliente_s)
    End Sub

    <Fact>
    Public Sub ImportRefusesAnotherFirmwareOrExtension()
        Prepara()
        ' A WWSTDY03 file is refused.
        Assert.False(ImpOCfDos.ConversionOldCfgDos(FileDos("WWSTDY03"), ModulePrinc.cf))
        Dim f As String = FileDos("WWSTDY05")
        File.Move(f, Path.ChangeExtension(f, ".cfg"))
        Assert.False(ImpOCfDos.ConversionOldCfgDos(Path.ChangeExtension(f, ".cfg"), ModulePrinc.cf))
        ' After both refusals, channel 1 still has its default frequency, so neither import wrote
        ' into the configuration.
        Assert.Equal(0L, CLng(ModulePrinc.cf.Canali(1).freq_tx.Value))
    End Sub

    <Fact>
    Public Sub LoadRefusesAModuleWithATableMissing()
        Prepara()
        Dim ds As New DataSet
        ' Saves a complete module, and the timer table is then removed from it. A module missing
        ' one of its tables must not load.
        ModulePrinc.cf.SalvaDBCassetto(ds)
        Dim id As String = ModulePrinc.cf.ParCass.ID
        ' Each module's tables are named with the prefix "EMC_" and the module's ID.
        ds.Tables.Remove("EMC_" & id & "_Timer")
        ModPlugFirmVeicolare.CaricaListaCassetti(ds, ModPlugFirmVeicolare.ListaCassetti, "")
        Assert.False(ModulePrinc.LeggiModuloDaListaSeCompatibile(ds, 0, id))
    End Sub

    <Fact>
    Public Sub EtsiAddressIsDecimalOrHexadecimalAndSkipsDigitZeroOutsideMode2()
        Prepara()
        Dim enc As StrEncEtsi = ModulePrinc.cf.enc_etsi(1)
        Dim cifre As New CollectionRENRILIO
        ' Display positions of "1", "1", "2", "0", "3", "4".
        For Each posizione As Integer In {1, 1, 2, 10, 3, 4}
            cifre.Add(posizione)
        Next
        Dim p As StrSingle = ModulePrinc.cf.parametri
        p.etsi_tipo_indirizzamento.Value = 1
        p.etsi_dec_o_hex.Value = 0
        ' In mode 1 the first digit is skipped, so 1, 2, 0, 3, 4 gives decimal 12034.
        Assert.Equal(12034L, ModulePrinc.ConvertiEncEtsiinLong(cifre, enc.ConstNoteRadioChiamato, ModulePrinc.cf))
        ' "A" in place of "0".
        cifre(3) = 20
        p.etsi_tipo_indirizzamento.Value = 2
        p.etsi_dec_o_hex.Value = 1
        ' In mode 2, hexadecimal, all six digits count, so 1, 1, 2, A, 3, 4 gives &H112A34.
        Assert.Equal(&H112A34L, ModulePrinc.ConvertiEncEtsiinLong(cifre, enc.ConstNoteRadioChiamato, ModulePrinc.cf))
    End Sub

    <Fact>
    Public Sub EventAndActionListsAreIndexedByCode()
        Prepara()
        ' The lists are indexed by code, so Name(133) is the name of action code 133.
        Assert.Equal(256, ModulePrinc.ListActions.Name.Count)
        Assert.Equal("Analog encoder 1", ModulePrinc.ListActions.Name(133))
        Assert.Equal("ETSI decoder 12", ModulePrinc.ListEvents.Name(60))
        Assert.False(CBool(ModulePrinc.ListActions.EnableEvAz(1)))
        Assert.Equal("DEC", ModulePrinc.ListEvents.NomeGruppo(0))
    End Sub

    <Fact>
    Public Sub IniFile_KeysAreWrittenBySave()
        Dim f As String = Path.Combine(TestDir.Nuova(), "CfgUser.ini")
        Dim ini As New IniFile(f, True)
        ' A key that is missing gives back the default passed in.
        Assert.Equal("0", ini.GetKeyValue("Global", "TIPOSER", "0"))
        ini.AddKey("COM", "3", "Global", False)
        ' AddKey only changes the copy in memory; the file does not exist until Save writes it,
        ' and a new IniFile reads it from disk.
        Assert.False(File.Exists(f))
        ini.Save()
        Assert.Equal("3", New IniFile(f, True).GetKeyValue("Global", "COM"))
    End Sub

End Class
