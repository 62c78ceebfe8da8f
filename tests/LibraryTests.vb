Imports GarvoTor

Public Class LibraryTests

    <Fact>
    Public Sub ClsCfg_SavesAndReopensDataSetWithTypesAndNameValueRows()
        Dim cfg As New ClsCfg, file As String = Path.Combine(TestDir.Nuova(), "a.dat")
        Dim ds As New DataSet
        Dim t As DataTable = cfg.RicreaTabella("Indice", ds)
        cfg.AggiungiCampo("IDCassetto", GetType(Int32), t)
        cfg.AggiungiCampo("DataOra", GetType(Date), t)
        t.Rows.Add(7, New Date(2020, 5, 4, 3, 2, 1))
        ' The "Single" table holds name/value rows. Both of its columns are String, so each value
        ' is stored as text whatever type the caller passes.
        Dim nv As DataTable = cfg.RicreaTabella("Single", ds)
        cfg.AggiungiCampo("Nome", GetType(String), nv)
        cfg.AggiungiCampo("Val", GetType(String), nv)
        ' With the last argument True, ScriviLeggiCampo writes 12 under the name "banda" and
        ' returns the value it was given.
        Assert.Equal(12, cfg.ScriviLeggiCampo("banda", False, 12, nv, True))
        cfg.SalvaDb(file, ds)

        Dim back As New DataSet
        Assert.True(cfg.ApriDB(file, back))
        Assert.True(cfg.ControllaFileConfigurazione(back))
        ' Column types survive a save and reopen: DataOra comes back as Date, not as text.
        Assert.Equal(GetType(Date), back.Tables("Indice").Columns("DataOra").DataType)
        Assert.Equal(7, back.Tables("Indice").Rows(0)("IDCassetto"))
        Assert.Equal("12", cfg.ScriviLeggiCampo("banda", False, 0, back.Tables("Single"), False))
        Assert.Equal(5, cfg.ScriviLeggiCampo("missing", False, 5, back.Tables("Single"), False))
        Assert.False(cfg.ApriDB(file & ".none", back))
    End Sub

    <Fact>
    Public Sub ClsCfg_CollectionThroughHighLowStringsSurvivesSaving()
        Dim cfg As New ClsCfg, file As String = Path.Combine(TestDir.Nuova(), "c.dat")
        ' h and l start as Nothing; ConvertiCollectionRENRILIO fills them when its last argument
        ' is True.
        Dim coll As New CollectionRENRILIO, h As String = Nothing, l As String = Nothing
        ' 0 and 65535 are the two ends of the unsigned 16-bit range, and 300 lies between them.
        ' The assertions at the end check that 300 and 65535 come back in their places.
        For Each v As Integer In {0, 1, 300, 65535}
            coll.Add(v)
        Next
        cfg.ConvertiCollectionRENRILIO(h, l, coll, True)
        Dim ds As New DataSet, t As DataTable = cfg.RicreaTabella("T", ds)
        cfg.AggiungiCampo("H", GetType(String), t)
        cfg.AggiungiCampo("L", GetType(String), t)
        t.Rows.Add(h, l)
        cfg.SalvaDb(file, ds)
        cfg.ApriDB(file, ds)
        Dim back As New CollectionRENRILIO
        ' ConvertiCollectionEMC with False goes the other way: it fills back from the two strings,
        ' which are passed as the row's Object values.
        cfg.ConvertiCollectionEMC(ds.Tables("T").Rows(0)("H"), ds.Tables("T").Rows(0)("L"), back, False)
        Assert.Equal(4, back.Count)
        ' back is indexed from 0 here, so back(2) is the third value added, 300.
        Assert.Equal(300, back(2))
        Assert.Equal(65535, back(3))
    End Sub

    <Fact>
    Public Sub CInifile_WritesAndReadsKeys()
        ' cInifile works through properties: Path, Section and Key select an entry, setting Value
        ' writes it, and reading Value reads it.
        Dim ini As New cInifile
        ini.Path = Path.Combine(TestDir.Nuova(), "x.ini")
        ini.Section = "INI" : ini.Key = "NAME" : ini.Value = "VELRATEC4"
        ini.Section = "OTHER" : ini.Key = "NAME" : ini.Value = "B"
        ' Only the section changes here, so Key is still NAME, and this overwrites INI/NAME with
        ' VELRATEC5.
        ini.Section = "INI" : ini.Value = "VELRATEC5"
        Assert.Equal("VELRATEC5", ini.Value)
        ini.Key = "MISSING"
        ' A key that is not present reads as an empty string.
        Assert.Equal("", ini.Value)
        ini.Section = "OTHER" : ini.Key = "NAME"
        Assert.Equal("B", ini.Value)
    End Sub

    <Fact>
    Public Sub CollectionRENRILIO_FindReplaceClone()
        Dim c As New CollectionRENRILIO
        ' Add takes a value and a string key. 5 is added twice so that counting can be tested.
        c.Add(5, "0") : c.Add(7, "1") : c.Add(5, "2")
        ' FindCar returns the 0-based position of the first item equal to the value, and -1 when
        ' there is none.
        Assert.Equal(1, c.FindCar(7))
        Assert.Equal(-1, c.FindCar(9))
        Assert.Equal(2, c.ContaCaratterePassato(5))
        ' A String argument looks up by key, not by position, so "1" yields 7.
        Assert.Equal(7, c("1"))
        Dim copia As New CollectionRENRILIO
        c.Clona(copia)
        ' RemplaceVal changes copia(2) from 5 to 9 while c(2) stays 5, so Clona fills copia with
        ' values that are not tied to c.
        copia.RemplaceVal(5, 9)
        Assert.Equal(9, copia(2))
        Assert.Equal(5, c(2))
    End Sub

    <Fact>
    Public Sub MapSrec_CryFileReopensAndFindsSymbolBytes()
        Dim d As String = TestDir.Nuova()
        ' The first column of each map line is the symbol's address, since cercaindy returns
        ' &H1004 for var_b.
        File.WriteAllText(Path.Combine(d, "f.map"), "00001000 00000004 .bss var_a" & vbLf & "00001004 00000002 .rodata var_b" & vbLf)
        File.WriteAllText(Path.Combine(d, "f.s19"), "S3090000100011223344AA" & vbLf & "S30700001004556600" & vbLf)
        Dim ms As New MapSrec
        Assert.True(ms.CreaCryptMapSrec(Path.Combine(d, "f.cry"), Path.Combine(d, "f.map"), Path.Combine(d, "f.s19")))
        Dim back As New MapSrec
        ' A second MapSrec opens only the .cry file, so the symbols and data it finds come through
        ' that file alone.
        Assert.True(back.ApriCryptMapSrec(Path.Combine(d, "f.cry")))
        Assert.Equal(&H1004L, back.cercaindy("var_b"))
        Dim v As New UnsignedLong
        ' With False, ScriviLeggiLong reads the value stored at var_a's address into v.value.
        Assert.True(back.ScriviLeggiLong("var_a", v, False))
        Assert.Equal(&H11223344L, v.value)
    End Sub

    <Fact>
    Public Sub Srecord_LoadsFileAndComputesCrc()
        Dim f As String = Path.Combine(TestDir.Nuova(), "a.s19")
        File.WriteAllText(f, "S3090000100012345678AA" & vbLf & "S30700001004556600" & vbLf)
        Dim s As New Srecord
        Assert.True(s.CaricaSrecFile(f))
        Assert.Equal(&H1000, s.BlockAddressStart(0))
        Dim crc(3) As Byte
        Assert.True(s.CalcolaCrc(&H1000, &H1005, crc))
        Assert.Equal(New Byte() {&HCD, &H26, &HB9, &H3C}, crc)
        ' A one-byte record before a gap keeps its own block.
        File.WriteAllText(f, "S30600001000AA00" & vbLf & "S30700002000112200" & vbLf)
        s = New Srecord
        Assert.True(s.CaricaSrecFile(f))
        ' The records at &H1000 and &H2000 are not contiguous, so the loader keeps two blocks.
        Assert.Equal(2, s.BlockCount)
        Assert.Equal(&H1000, s.BlockAddressStart(0))
    End Sub

    <Fact>
    Public Sub RdBStringhe_FallsBackToEnglishWhenLanguageColumnMissing()
        Dim f As String = Path.Combine(TestDir.Nuova(), "lng.dat")
        Dim ds As New DataSet, t As DataTable = ds.Tables.Add("PagErrori")
        t.Columns.Add("ID", GetType(String)) : t.Columns.Add("ENG", GetType(String))
        t.Rows.Add("3", "Error")
        Dim cfg As New ClsCfg
        cfg.SalvaDb(f, ds)
        Dim rd As New RdBStringhe
        Assert.True(rd.InizializzaDbStr(f, 2, "ITA"))
        Assert.Equal("Error", rd.LeggiStr(3, "PagErrori"))
        Assert.Equal("", rd.LeggiStr(4, "PagErrori"))
    End Sub

    <Fact>
    Public Sub FirmPlugUtil_ListsFirmwareFoldersWithSpecAndCry()
        Dim d As String = TestDir.Nuova()
        For Each nome As String In {"GOOD", "EMPTY"}
            Directory.CreateDirectory(Path.Combine(d, nome))
            Dim ds As New DataSet, t As DataTable = ds.Tables.Add("Firmware")
            t.Columns.Add("ID") : t.Columns.Add("Value") : t.Columns.Add("ENG")
            t.Rows.Add("NOMEFIRMWARE", nome, "") : t.Rows.Add("DESCRIZIONE", "", "Desc " & nome) : t.Rows.Add("MODULOPRG", "FrmProgWard", "")
            ds.Tables.Add("CompatibList").Columns.Add("Name")
            ds.Tables("CompatibList").Rows.Add("VELRATEC4")
            Call New ClsCfg().SalvaDb(Path.Combine(d, nome, "FrmSpec.dat"), ds)
        Next
        File.WriteAllText(Path.Combine(d, "GOOD", "GOOD.cry"), "x")
        File.WriteAllText(Path.Combine(d, "EMPTY", "EMPTY.cry"), "")
        Directory.CreateDirectory(Path.Combine(d, "NOSPEC"))
        Dim lista As FirmPlugUtil.ClsFrm = Nothing
        Assert.True(New FirmPlugUtil().CaricaFirmware(d, lista, "ENG"))
        Assert.Equal(1, lista.Count)
        Assert.Equal("GOOD", lista(0).Nomefirmware)
        ' The description comes from the ENG column of the DESCRIZIONE row, the language passed to
        ' CaricaFirmware.
        Assert.Equal("Desc GOOD", lista(0).Descrizione)
        Assert.Equal("VELRATEC4", lista(0).Compatib(0))
    End Sub
End Class
