Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Mdi_9SW0PWW0

''' <summary>
''' The program's jobs (002). Each test begins behind the activation check: it sets the state the
''' check leaves (UserName) and runs the start's own code that follows it (ModMain.nuovothread)
''' in a fresh install folder with one firmware and one plug-in. A timer closes every modal window
''' (message boxes, About, the plug-in's window) and keeps what it showed, so no test waits on one.
''' </summary>
<Collection("Plug-in 003")>
Public Class ProgramTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder for each test instance, used as the install root (APPPATH, DirPrinc) and,
    ''' under "utente", as the user data folder, so no test sees another's files.
    ''' </summary>
    Private ReadOnly d As String = TestDir.Nuova()
    ''' <summary>
    ''' The value from before the test, kept so Dispose can put it back after the constructor has
    ''' pointed XDG_DATA_HOME into d.
    ''' </summary>
    Private ReadOnly xdg As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
    ''' <summary>
    ''' Texts of the message boxes the timer closed, in the order it found them; tests compare them
    ''' with whole arrays or counts.
    ''' </summary>
    Private ReadOnly messaggi As New List(Of String)
    ''' <summary>
    ''' Modal forms other than message boxes, kept after being closed so a test can still read their
    ''' controls (About's labels, FrmDEB's state, the module list).
    ''' </summary>
    Private ReadOnly modali As New List(Of Form)
    ''' <summary>
    ''' Created on the first Avvia only; WithEvents lets the Handles clause below wire its Tick. Its
    ''' ticks are dispatched by the message loop a modal form runs, so a ShowDialog that would block
    ''' returns once the tick closes it.
    ''' </summary>
    Private WithEvents Chiudi As Timer

    Public Sub New()
        ' Set before anything reads it: IniUtente and the program's user ini both resolve under
        ' d/utente from here on.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(d, "utente"))
        Dim app As String = AppDomain.CurrentDomain.BaseDirectory
        ' The language table the program and FrmLng read; J1 expects ENG to be its only language.
        File.Copy(Path.Combine(app, "lng.dat"), Path.Combine(d, "lng.dat"))
        ' Images and help pages come from the test output; J12 checks that the help file the main
        ' window points at exists.
        For Each cartella As String In {"img", "Help"}
            PluginFinestra.Copia(Path.Combine(app, cartella), Path.Combine(d, cartella))
        Next
        ' One firmware and one plug-in compatible with it, not a direct start, give the tree its
        ' FWPROVA leaf.
        Firmware("FWPROVA")
        PlugIn("PROVA", "PROVA1", "0", "FWPROVA")
        ' AppDomain data outlives a test instance, so a call recorded or a refusal flag set by an
        ' earlier test is cleared; J6 relies on the call data being Nothing.
        AppDomain.CurrentDomain.SetData("PlugInProva", Nothing)
        AppDomain.CurrentDomain.SetData("PlugInProvaRifiuta", Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Chiudi IsNot Nothing Then Chiudi.Dispose()
        ' MdiFrmPrinc is a shared global: it is disposed and cleared so the next test's Avvia
        ' builds its own window.
        If MdiFrmPrinc IsNot Nothing Then MdiFrmPrinc.Dispose()
        MdiFrmPrinc = Nothing
        ' Avvia(1) raises the superuser level; it is put back so later tests start as an ordinary
        ' user.
        Superutente = 0
        ' Setting the saved value back removes the variable again when it was not set before the
        ' test.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", xdg)
    End Sub

    ''' <summary>
    ''' Runs every 100 ms while the timer is enabled and closes each modal form it finds.
    ''' </summary>
    Private Sub Chiudi_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Tick
        ' A copy of the list is walked because Close removes forms from Application.OpenForms
        ' during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Non-modal windows (the main window, MDI children) are left open, as are forms owned
            ' by another thread, which must not be touched from this one.
            If Not f.Modal OrElse f.InvokeRequired Then Continue For
            ' A form whose type has a non-public instance field msgbox_text is treated as a
            ' message box and only its text is kept; any other modal form is kept itself.
            Dim testo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If testo IsNot Nothing Then messaggi.Add(CStr(testo.GetValue(f))) Else modali.Add(f)
            ' Closing ends the form's modal loop, so the program code that showed it carries on.
            f.Close()
        Next
    End Sub

    ''' <summary>
    ''' Builds a firmware folder the program's scan can list under the name nome.
    ''' </summary>
    Private Sub Firmware(ByVal nome As String)
        Directory.CreateDirectory(Path.Combine(d, "Firmware", nome))
        Dim ds As New DataSet, t As DataTable = ds.Tables.Add("Firmware")
        t.Columns.Add("ID") : t.Columns.Add("Value") : t.Columns.Add("ENG")
        ' Rows are read by ID: the firmware's name, its description in the ENG column to match the
        ' language in use, and the program module FrmProgWard.
        t.Rows.Add("NOMEFIRMWARE", nome, "") : t.Rows.Add("DESCRIZIONE", "", "Firmware " & nome) : t.Rows.Add("MODULOPRG", "FrmProgWard", "")
        ds.Tables.Add("CompatibList").Columns.Add("Name")
        Call New ClsCfg().SalvaDb(Path.Combine(d, "Firmware", nome, "FrmSpec.dat"), ds)
        ' The .cry file the folder must hold next to FrmSpec.dat, here with a single character.
        File.WriteAllText(Path.Combine(d, "Firmware", nome, nome & ".cry"), "x")
    End Sub

    ''' <summary>A plug-in folder whose DLL is this test assembly (PlugInProva below).</summary>
    Private Sub PlugIn(ByVal cartella As String, ByVal nome As String, ByVal diretto As String, ByVal ParamArray firmware() As String)
        Dim p As String = Path.Combine(d, "Plugin", cartella)
        Directory.CreateDirectory(p)
        ' The plug-in DLL is this test assembly copied as Tests.dll, so loading it yields
        ' PlugInProva.
        File.Copy(GetType(PlugInProva).Assembly.Location, Path.Combine(p, "Tests.dll"))
        ' DIRECTSTART takes diretto: "1" shows the plug-in as its own node without a firmware;
        ' NAME, VER and DESCRENG give the node texts the tests search for.
        File.WriteAllLines(Path.Combine(p, "cfplgin.dat"), {"[INI]", "NAME=" & nome, "VER=1", "DESCRENG=Plug-in " & nome, "DIRECTSTART=" & diretto, "GROUP=1", "EXE=Tests.dll"})
        Dim ds As New DataSet
        ds.Tables.Add("CompatibList").Columns.Add("Name")
        ' Each firmware named becomes a row of the compatibility list; a direct start passes none
        ' and leaves the list empty.
        For Each f As String In firmware
            ds.Tables("CompatibList").Rows.Add(f)
        Next
        Call New ClsCfg().SalvaDb(Path.Combine(p, "lng.dat"), ds)
    End Sub

    Private Function IniUtente() As String
        ' Where the program keeps the user options once XDG_DATA_HOME points into d.
        Return Path.Combine(d, "utente", "GarvoTor", "GarvoTorMdi9SW0PWW0", "RenrilioUser.ini")
    End Function

    ''' <summary>ModMain.nuovothread after its activation loop, with the main window shown.</summary>
    Private Function Avvia(Optional ByVal superuser As Integer = 0) As FrmMain
        ' Made once per test: a second Avvia in the same test (J11) keeps the running timer.
        If Chiudi Is Nothing Then Chiudi = New Timer With {.Interval = 100, .Enabled = True}
        Directory.CreateDirectory(Path.GetDirectoryName(IniUtente()))
        ' Writes a minimal user ini only when missing, so CreaLeggiIniFileUtente finds a language
        ' and returns True; J1 skips Avvia to see the first-start case.
        If Not File.Exists(IniUtente()) Then File.WriteAllLines(IniUtente(), {"[Opzioni]", "lingua=ENG"})
        ' The program's globals are shared by all tests and are set afresh here before anything
        ' reads them.
        Superutente = superuser
        ClsConf = New ClsCfg
        rslingua = New RdBStringhe
        APPPATH = d & Path.DirectorySeparatorChar
        DirPrinc = APPPATH
        DirCorrente = DirPrinc
        MdiFrmPrinc = New FrmMain
        CreaLeggiIniFileGenerale()
        Assert.True(CreaLeggiIniFileUtente())
        ' The language in use is the one CreaLeggiIniFileUtente just read from the user ini.
        rslingua.InizializzaDbStr(DirPrinc & NomeDbPlug, 3, lingua)
        ' The state the activation check leaves; the plug-in receives it (PlugInProva records it
        ' second) and the debug window shows it.
        UserName = "PROVA"
        Dim splash As New FrmSplashStart
        splash.Show()
        ' The splash's text box receives the progress text while the firmware and plug-in lists
        ' and the tree are built.
        RicaricaStruttETree(splash.Text1)
        splash.Dispose()
        MdiFrmPrinc.inizializza()
        MdiFrmPrinc.Show()
        ' Lets the shown window finish its pending layout and paint before the test inspects it.
        Application.DoEvents()
        Return MdiFrmPrinc
    End Function

    Private Function Nodo(ByVal testo As String) As TreeNode
        ' Breadth-first search by text: a top-level node with the text wins over a deeper one, and
        ' Nothing comes back when no node has it.
        Dim coda As New Queue(Of TreeNode)(MdiFrmPrinc.TreeView1.Nodes.Cast(Of TreeNode))
        While coda.Count > 0
            Dim n As TreeNode = coda.Dequeue()
            If n.Text = testo Then Return n
            For Each figlio As TreeNode In n.Nodes
                coda.Enqueue(figlio)
            Next
        End While
        Return Nothing
    End Function

    ''' <summary>Raises the tree's private mouse handler at the middle of the node.</summary>
    Private Sub Mouse(ByVal gestore As String, ByVal n As TreeNode)
        ' Pending layout is processed first so the node's Bounds are current.
        Application.DoEvents()
        ' The middle of the node's bounds, in tree coordinates: for X 20 and Width 61 the point's
        ' X is 20 + 30 = 50.
        Dim punto As New Drawing.Point(n.Bounds.X + n.Bounds.Width \ 2, n.Bounds.Y + n.Bounds.Height \ 2)
        ' The handler is private, so it is found and invoked by reflection with the tree as
        ' sender, as a real click or move would call it.
        GetType(FrmMain).GetMethod(gestore, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MdiFrmPrinc, {MdiFrmPrinc.TreeView1, New MouseEventArgs(MouseButtons.Left, 1, punto.X, punto.Y, 0)})
        ' Lets forms and tree changes caused by the handler be processed before the test checks
        ' them.
        Application.DoEvents()
    End Sub

    Private Function Figlio(Of T As Form)() As T
        Application.DoEvents()
        ' Single fails the test when no MDI child of type T is open, or more than one.
        Return MdiFrmPrinc.MdiChildren.OfType(Of T).Single()
    End Function

    Private Function IniValore(ByVal chiave As String) As String
        ' Reads one key of the Opzioni section, straight from the file, so what the program wrote
        ' is checked.
        Dim ini As New cInifile With {.Path = IniUtente(), .Section = "Opzioni", .Key = chiave}
        Return ini.Value
    End Function

    <Fact>
    Public Sub J1_FirstStartAsksTheLanguageOfLngDatAndWritesIt()
        APPPATH = d & Path.DirectorySeparatorChar
        DirPrinc = APPPATH
        ' No user ini exists yet in the fresh folder, so this first read reports that the language
        ' must be asked.
        Assert.False(CreaLeggiIniFileUtente())
        Dim frm As New FrmLng
        frm.Show()
        Assert.Equal({"ENG"}, frm.CmbLingua.Items.Cast(Of String).ToArray())
        frm.CmdOK.PerformClick()
        ' After OK has written the choice, the same read succeeds and sets lingua.
        Assert.True(CreaLeggiIniFileUtente())
        Assert.Equal("ENG", lingua)
        Assert.Equal("ENG", IniValore("lingua"))
    End Sub

    <Fact>
    Public Sub J2_ActivationRefusesAnEmptyFieldAndAWrongCodeAndWritesNoFile()
        Avvia().Hide()
        Dim frm As New FrmAbilita
        frm.inizializza()
        frm.Show()
        frm.TxtNomeUt.Text = "mario rossi"
        ' The first check runs with only the name filled, the second with a code that does not
        ' match it; each is refused with its own message.
        frm.CmdControlla.PerformClick()
        frm.TxtCodAbil.Text = "abcd-0000-abcd-0000"
        frm.CmdControlla.PerformClick()
        Assert.Equal({LeggiStr(252, "RenrilioPrg"), LeggiStr(255, "RenrilioPrg")}, messaggi.ToArray())
        Assert.False(frm.IsDisposed)
        Assert.False(File.Exists(DirPrinc & "Fpc.dat"))
        ' With no activation file the user read from it is empty.
        Assert.Equal("", ControllaUtenteDaFile(DirPrinc & "Fpc.dat"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub StartBuildsTheTreeAndReusesTheCacheUntilTheMarkerSaysStart()
        Dim frm As FrmMain = Avvia()
        Assert.Equal("Firmware", frm.TreeView1.Nodes(0).Text)
        Assert.Equal("FWPROVA", frm.TreeView1.Nodes(0).Nodes(0).Nodes(0).Text)
        Assert.Equal("Radios", frm.TreeView1.Nodes(0).Nodes(0).Text)
        ' The first build writes its cache of the tree into the install folder.
        Assert.True(File.Exists(d & "/TreeLst.dat"))
        PlugIn("NUOVO", "NUOVO1", "0", "FWNUOVO")
        Firmware("FWNUOVO")
        ' Folders added after the start are not seen: the rebuild reuses the cache.
        RicaricaStruttETree()
        Assert.Null(Nodo("FWNUOVO"))
        ' A marker file reading "start" forces a fresh scan, after which the program empties the
        ' marker.
        File.WriteAllText(d & "/newplugfirm.dat", "start" & vbCrLf)
        RicaricaStruttETree()
        Assert.NotNull(Nodo("FWNUOVO"))
        Assert.Equal("", File.ReadAllText(d & "/newplugfirm.dat").Trim)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J3_HoverOnAFirmwareShowsThePlugInDescription()
        Avvia()
        Mouse("TreeView1_MouseMove", Nodo("FWPROVA"))
        ' The leaf shows the plug-in's DESCRENG in the label and its NAME as the tree's tooltip.
        Assert.Equal("Plug-in PROVA1", MdiFrmPrinc.LblDescr.Text)
        Assert.Equal("PROVA1", MdiFrmPrinc.ToolTip1.GetToolTip(MdiFrmPrinc.TreeView1))
    End Sub

    <Fact>
    Public Sub J4_ClickOnAFirmwareLoadsThePlugInDllAndOpensItsWindow()
        Avvia()
        Mouse("TreeView1_MouseDown", Nodo("FWPROVA"))
        Dim chiamata() As String = CType(AppDomain.CurrentDomain.GetData("PlugInProva"), String())
        ' Order of PlugInProva's record: firmware, user, port, superuser flag, then the action
        ' Execute received.
        Assert.Equal({"FWPROVA", "PROVA", "1", "0", "APRI"}, chiamata)
        ' The window the plug-in gives back was shown modally and closed by the timer.
        Assert.Single(modali)
        Assert.Equal("PlugInProva", modali(0).Text)
        Assert.True(MdiFrmPrinc.Visible)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J5_ClickOnADirectStartPlugInRunsItWithoutFirmware()
        PlugIn("DIRETTO", "DIRETTO2", "1")
        Avvia()
        ' A direct start appears as a node named with NAME and VER whose leaf carries the
        ' description.
        Assert.Equal("Plug-in DIRETTO2", Nodo("DIRETTO2 ver. 1").Nodes(0).Text)
        Mouse("TreeView1_MouseDown", Nodo("Plug-in DIRETTO2"))
        Assert.Equal("APRI", CType(AppDomain.CurrentDomain.GetData("PlugInProva"), String())(4))
        Assert.Single(modali)
        ' The tree built again from its cache (TreeLst.dat) keeps the leaf.
        RicaricaStruttETree()
        Assert.NotNull(Nodo("Plug-in DIRETTO2"))
    End Sub

    ''' <summary>A plug-in that refuses to start, from a firmware leaf and as a direct start: the program says so and leaves no wait window.</summary>
    <Fact>
    Public Sub J4_J5_APlugInThatRefusesToStartLeavesNoWaitWindow()
        PlugIn("DIRETTO", "DIRETTO2", "1")
        ' Any value here makes InizializzaPlugin return False.
        AppDomain.CurrentDomain.SetData("PlugInProvaRifiuta", True)
        Avvia()
        Mouse("TreeView1_MouseDown", Nodo("FWPROVA"))
        Mouse("TreeView1_MouseDown", Nodo("Plug-in DIRETTO2"))
        ' One message for each refused start, from the firmware leaf and from the direct-start
        ' leaf.
        Assert.Equal(2, messaggi.Count)
        Assert.Empty(Application.OpenForms.OfType(Of FrmWait))
    End Sub

    <Fact>
    Public Sub J6_ClickOnAGroupCollapsesAndExpandsIt()
        Avvia()
        Dim gruppo As TreeNode = Nodo("Radios")
        Assert.True(gruppo.IsExpanded)
        ' A click on a group node toggles it; a second click puts it back.
        Mouse("TreeView1_MouseDown", gruppo)
        Assert.False(gruppo.IsExpanded)
        Mouse("TreeView1_MouseDown", gruppo)
        Assert.True(gruppo.IsExpanded)
        ' Enter on the group, or with no node selected, runs nothing.
        For Each n As TreeNode In {gruppo, Nothing}
            MdiFrmPrinc.TreeView1.SelectedNode = n
            GetType(FrmMain).GetMethod("TreeView1_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MdiFrmPrinc, {MdiFrmPrinc.TreeView1, New KeyEventArgs(Keys.Enter)})
        Next
        ' Neither Enter reached a plug-in: the call data cleared in the constructor is still
        ' empty.
        Assert.Null(AppDomain.CurrentDomain.GetData("PlugInProva"))
    End Sub

    <Fact>
    Public Sub J7_OptionsLanguageOpensTheChoiceAndWritesIt()
        Avvia().MnuLingua.PerformClick()
        Dim frm As FrmLng = Figlio(Of FrmLng)()
        Assert.Equal("Language", frm.Text)
        Assert.Equal("ENG", frm.CmbLingua.Text)
        ' Deleting the ini first shows that OK writes the choice afresh rather than leaving the
        ' old file.
        File.Delete(IniUtente())
        frm.CmdOK.PerformClick()
        Assert.Equal("ENG", IniValore("lingua"))
    End Sub

    <Fact>
    Public Sub J8_OptionsSerialPortsWritesComPort()
        Avvia().MnuSeriali.PerformClick()
        Dim frm As FrmCom = Figlio(Of FrmCom)()
        Assert.Equal("Com 1", frm.ComboCom.Text)
        frm.ComboCom.SelectedIndex = 2
        ' The port number is the list index plus one: index 2 gives port 3, also written to the
        ' ini.
        Assert.Equal(3, ComPort)
        Assert.Equal("3", IniValore("ComPort"))
    End Sub

    <Fact>
    Public Sub J9_OptionsGeneralWritesTheOptionsAndRebuildsTheTree()
        PlugIn("VECCHIO", "VECCHIO0", "0", "FWPROVA")
        Avvia().MnuGenerali.PerformClick()
        ' Two plug-ins are compatible with FWPROVA; with the last-plug-in option on, the group
        ' under the firmware root holds one node.
        Assert.Equal(1, MdiFrmPrinc.TreeView1.Nodes(0).Nodes(0).Nodes.Count)
        Dim frm As FrmImpostGen = Figlio(Of FrmImpostGen)()
        frm.ChkUltimoPlugIn.Checked = False
        Assert.Equal("False", IniValore("UltimoPlugIn"))
        ' Unchecking the option writes it and rebuilds the tree at once, which now holds two nodes
        ' there.
        Assert.Equal(2, MdiFrmPrinc.TreeView1.Nodes(0).Nodes(0).Nodes.Count)
        frm.CmbApparato.SelectedItem = "ColdFire"
        Assert.Equal("ColdFire", IniValore("Apparato"))
    End Sub

    <Fact>
    Public Sub J10_OptionsResetRescansAndTheTreeShowsTheNewLists()
        Avvia()
        PlugIn("NUOVO", "NUOVO1", "0", "FWNUOVO")
        Firmware("FWNUOVO")
        ' Reset rescans without the marker file, so the folders added after the start appear.
        MdiFrmPrinc.MnuReset.PerformClick()
        Assert.NotNull(Nodo("FWNUOVO"))
        Mouse("TreeView1_MouseDown", Nodo("FWNUOVO"))
        Assert.Equal("FWNUOVO", CType(AppDomain.CurrentDomain.GetData("PlugInProva"), String())(0))
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J11_J14_DeviceAndDebugAreForTheSuperuserOnly()
        Dim frm As FrmMain = Avvia()
        ' For an ordinary user the device and temporary menus are hidden.
        Assert.False(frm.MnuApparato.Visible Or frm.MnuTempor.Visible)
        frm.Dispose()
        ' The window is rebuilt with superuser level 1, which shows all four menus.
        frm = Avvia(1)
        Assert.True(frm.MnuApparato.Visible And frm.MnuTempor.Visible And frm.MnuLettura.Visible And frm.MnuDebug.Visible)
        frm.MnuLettura.PerformClick()
        ' Reading the device opens an MDI child with the device type and the configured port.
        Dim app As FrmApparato = Figlio(Of FrmApparato)()
        Assert.Equal("Ward", app.LblApparatoVal.Text)
        Assert.Equal("Com 1", app.LblComVal.Text)
        frm.MnuDebug.PerformClick()
        Dim deb As FrmDEB = CType(modali.Single(), FrmDEB)
        Assert.Contains("UserName = PROVA", deb.TxtStato.Text)
        Assert.Contains("Firmware 0: FWPROVA", deb.TxtStato.Text)
    End Sub

    <Fact>
    Public Sub J12_HelpPointsF1AtTheShippedHelpPage()
        Dim frm As FrmMain = Avvia()
        Assert.True(File.Exists(frm.HelpProvider1.HelpNamespace))
        Assert.Equal("MDIPrincipale.htm", frm.HelpProvider1.GetHelpKeyword(frm))
        Assert.Equal(HelpNavigator.Topic, frm.HelpProvider1.GetHelpNavigator(frm))
    End Sub

    <Fact>
    Public Sub J13_AboutShowsProductVersionAndCopyright()
        Avvia().MnuAbout.PerformClick()
        ' About is modal; the timer has already closed it and the test reads its labels
        ' afterwards.
        Dim about As frmAbout = CType(modali.Single(), frmAbout)
        Assert.Equal("GarvoTor", about.LblProdotto.Text)
        Assert.Equal("Version 1.0.0.0", about.LblVersione.Text)
        Assert.StartsWith("Copyright", about.LblCopyright.Text)
    End Sub

    <Fact>
    Public Sub J15_ClosingTheWindowDeletesItsTemporaryFile()
        Dim frm As FrmMain = Avvia()
        ' The temporary configuration file exists while the main window is open and is removed by
        ' its closing.
        Assert.True(File.Exists(NomeFileGlCfgTemp))
        frm.Close()
        Assert.False(File.Exists(NomeFileGlCfgTemp))
    End Sub

    <Fact>
    Public Sub J16_ModuleListShowsTheModulesOfAConfigurationFile()
        Avvia()
        Dim ds As New DataSet, t As DataTable = ds.Tables.Add("Indice")
        For Each c As String In {"ID", "IDCassetto", "NomeCassetto", "TipoCassetto", "DataOra", "VersioneTabella", "RevisioneTabella", "NomePlugIn", "VersionePlugIn", "RevisionePlugIn", "Firmware"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("a", "1", "Car 12", "Mobile", "2020-01-02", "0", "0", "PROVA", "1", "0", "FWPROVA")
        t.Rows.Add("b", "2", "Car 13", "Mobile", "2020-01-01", "0", "0", "PROVA", "1", "0", "FWPROVA")
        ' The handler is private and takes the index table as a DataSet.
        GetType(FrmMain).GetMethod("ApriModuloDaFormLista", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(MdiFrmPrinc, {ds})
        Dim lista As FrmIndiceTabella = CType(modali.Single(), FrmIndiceTabella)
        Assert.Equal(2, lista.LstCassetti.Items.Count)
        ' The second row added is listed first, so the list does not keep the table's row order.
        Assert.StartsWith("Car 13", CStr(lista.LstCassetti.Items(0)))
    End Sub

    ''' <summary>
    ''' The shipped plug-in folder of the program's output (no second GarvoTor.dll in it) and firmware
    ''' WWSTDY07: the program lists the firmware, and its leaf loads the real plug-in from that folder,
    ''' bound to the program's GarvoTor.dll, whose activation check then refuses: no window opens, the
    ''' program says the plug-in could not be started.
    ''' </summary>
    <Fact>
    Public Sub ClickOnTheShippedFirmwareRunsThePlugInOfItsFolderUpToTheActivationCheck()
        Dim uscita As String = PluginModelTests.Uscita()
        Dim cartella As String = Path.Combine(uscita, "Plugin", "VELRATEC")
        Assert.True(File.Exists(Path.Combine(cartella, "GarvoTorPluginVELRATEC.DLL")))
        ' The plug-in folder must not carry its own copy of the program's library, which the
        ' loaded plug-in binds to instead.
        Assert.False(File.Exists(Path.Combine(cartella, "GarvoTor.dll")))
        PluginFormsTests.Copia(cartella, Path.Combine(d, "Plugin", "VELRATEC"))
        PluginFormsTests.Copia(Path.Combine(uscita, "Firmware", "WWSTDY07"), Path.Combine(d, "Firmware", "WWSTDY07"))
        Avvia()
        Mouse("TreeView1_MouseDown", Nodo("WWSTDY07"))
        ' The private field holding the loaded plug-in object is read by reflection.
        Dim plug As Object = GetType(FrmMain).GetField("objPlugIn", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(MdiFrmPrinc)
        Assert.Equal("GarvoTor.Plugin_VELRATEC.ClsInterface", plug.GetType.FullName)
        Assert.Contains(ListaPrg.Cast(Of FirmPlugUtil.ClsPrgSingle), Function(p) p.ProgrammerName = "9SW0YWW4" AndAlso p.ClassName = plug.GetType.FullName AndAlso File.Exists(p.FilePosition))
        ' Exactly one assembly named GarvoTor is loaded: the plug-in shares the program's.
        Assert.Single(AppDomain.CurrentDomain.GetAssemblies(), Function(a) a.GetName.Name = "GarvoTor")
        Assert.Empty(modali)
        ' The plug-in refused to start, so no window opened and the program's single message says
        ' so.
        Assert.StartsWith("The plug-in could not be started.", messaggi.Single())
    End Sub
End Class

''' <summary>
''' The plug-in of the tests' plug-in folders: it keeps what the program hands it in the
''' AppDomain's data "PlugInProva" (firmware, user, superuser, port, action) and shows an empty
''' window when asked to open; it refuses to start while the data "PlugInProvaRifiuta" is set.
''' </summary>
Public Class PlugInProva
    Implements ClsGlobalInterfaces.IPlugin
    ''' <summary>
    ''' Five slots filled in call order: firmware, user, port and superuser by InizializzaPlugin,
    ''' the action by Execute.
    ''' </summary>
    Private dati(4) As String

    Public ReadOnly Property Name As String Implements ClsGlobalInterfaces.IPlugin.Name
        Get
            Return "PlugInProva"
        End Get
    End Property

    ''' <summary>
    ''' Nothing is needed from the host.
    ''' </summary>
    Public Sub Initialize(ByVal Host As ClsGlobalInterfaces.IHost) Implements ClsGlobalInterfaces.IPlugin.Initialize
    End Sub

    Public Function InizializzaPlugin(ByVal PercorsoGlobalpass As String, ByVal PercorsoPlugINSpass As String, ByVal PercorsoPluginpass As String, ByVal PercorsoFirmwares As String, ByVal PercorsoCfgpass As String, ByVal Linguapass As String, ByVal NOMEFIRMpass As String, ByVal Superuser As String, ByVal compass As String, ByVal SaveEnable As Integer, ByVal UserNamePass As String, ByVal DirGlobalImg As String, ByVal DirGlobalDLL As String, ByVal Listaprg As FirmPlugUtil.ClsPrg, ByVal Listafrm As FirmPlugUtil.ClsFrm) As Boolean Implements ClsGlobalInterfaces.IPlugin.InizializzaPlugin
        ' The program's own arguments are kept so a test can check what it passed.
        dati = {NOMEFIRMpass, UserNamePass, compass, Superuser, ""}
        ' Start is refused while the flag data holds any value, allowed while it is Nothing.
        Return AppDomain.CurrentDomain.GetData("PlugInProvaRifiuta") Is Nothing
    End Function

    Public Function ScambioForms() As Form Implements ClsGlobalInterfaces.IPlugin.ScambioForms
        ' A fresh empty window on each call; tests find it among the closed modals by this text.
        Return New Form With {.Text = "PlugInProva"}
    End Function

    Public Sub ModificaForms(ByRef FrmPass As Form) Implements ClsGlobalInterfaces.IPlugin.ModificaForms
    End Sub

    Public Function Execute(ByVal Azione As String, ByVal Parametri As String) As Boolean Implements ClsGlobalInterfaces.IPlugin.Execute
        ' The action completes the record, which is then published where tests read it; nothing is
        ' published when a start was refused.
        dati(4) = Azione
        AppDomain.CurrentDomain.SetData("PlugInProva", dati)
        Return True
    End Function
End Class
