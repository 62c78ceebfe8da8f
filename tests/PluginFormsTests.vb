Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The plug-in's window and its jobs (003), started as PluginFinestra says. The tests share the
''' plug-in's globals with PluginModelTests and ProgramTests, so they run in one collection.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginFormsTests
    Inherits PluginFinestra

    <Fact>
    Public Sub J1_TheFirmwareLeafOpensTheWindowWithItsTreeMenusAndToolbar()
        Avvia(False)
        Dim visto As New List(Of String)
        ' The timer gives this action the first modal form it sees, which is the MdiFrm itself.
        ' The action records the menu captions, each tree group as "text:child count", the labels
        ' and the toolbar button count, then exits.
        azioni.Enqueue(Sub(f)
                           Dim m As MdiFrm = CType(f, MdiFrm)
                           visto.Add(m.MnuFile.Text & "|" & m.MnuFirmware.Text & "|" & m.MnuOption.Text & "|" & m.MnuFin.Text & "|" & m.MnuHelp.Text)
                           visto.Add(String.Join("|", m.TreeListForm.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & ":" & n.Nodes.Count)))
                           visto.Add(m.LblFirm.Text.Trim & "|" & m.LblUT.Text.Trim & "|" & m.ToolBar1.Buttons.Count)
                           m.MnuExit.PerformClick()
                       End Sub)
        ' With no file argument, Execute returns False. The window appears only through ShowDialog
        ' on the form that ScambioForms returns.
        Assert.False(plug.Execute("APRI", ""))
        plug.ScambioForms().ShowDialog()
        Assert.Equal({"&File|F&irmware|&Options|&Window|&?", "General:4|Channels:5|Events and actions:4|Selective calls:8|Sounds and display:4|Radio settings:5|Radio:3", "Firmware : WWSTDY07|User : PROVA|9"}, visto)
        ' Exit asks for confirmation. Risposta is OK and the buttons are Yes/No, so the timer
        ' answers Yes and the window closes.
        Assert.Equal({"Close the radio editor? Unsaved changes are lost."}, messaggi)
        Assert.False(MdiFrmPrinc.Visible)
    End Sub

    <Fact>
    Public Sub J2_ExecuteApriLoadsTheModuleOfTheFile()
        Avvia(False)
        ' FileWard saves both modules into prova_V07.WARD. Reading its index through
        ' CaricaListaCassetti gives the test the ID of the second module.
        Dim f As String = FileWard("PRIMO", "SECONDO")
        Dim ds As New DataSet
        ClsConf.ApriDB(f, ds)
        CaricaListaCassetti(ds, ModPlugFirmVeicolare.ListaCassetti, "")
        Dim id As String = ModPlugFirmVeicolare.ListaCassetti(1).ID
        ' The argument is "file,ID"; the module with that ID is loaded, so SECONDO becomes current
        ' without any dialog.
        plug.Execute("APRI", f & "," & id)
        Assert.Equal("SECONDO", cf.ParCass.nomecassetto)
        Assert.Equal(id, cf.ParCass.ID)
        Assert.Empty(modali)
    End Sub

    <Fact>
    Public Sub J3_ExecuteProgrammazioneAndLeggiOpenTheProgrammingDialog()
        Avvia(False)
        Dim f As String = FileWard("PRIMO")
        Dim ds As New DataSet
        ClsConf.ApriDB(f, ds)
        CaricaListaCassetti(ds, ModPlugFirmVeicolare.ListaCassetti, "")
        plug.Execute("PROGRAMMAZIONE", f & "," & ModPlugFirmVeicolare.ListaCassetti(0).ID)
        Assert.Equal("PRIMO", cf.ParCass.nomecassetto)
        Assert.True(modali.Count = 1, String.Join(";", messaggi) & "|" & String.Join(";", ListaErroriGlobali.DescrErrore.Cast(Of Object)))
        ' LEGGI with an empty argument opens a second FrmProgWard.
        plug.Execute("LEGGI", "")
        Assert.Equal({"FrmProgWard", "FrmProgWard"}, modali.Select(Function(m) m.GetType.Name))
    End Sub

    <Fact>
    Public Sub J4_NewAsksThenResetsTheConfiguration()
        Avvia()
        cf.ParCass.nomecassetto = "VECCHIO"
        ' The question is answered Yes because Risposta is OK, so the configuration is reset and
        ' the title changes.
        MdiFrmPrinc.MnuNew.PerformClick()
        Assert.Equal({"The current configuration is closed and unsaved changes are lost. Continue?"}, messaggi)
        Assert.NotEqual("VECCHIO", cf.ParCass.nomecassetto)
        Assert.Equal("New configuration", MdiFrmPrinc.Text)
    End Sub

    <Fact>
    Public Sub J5_OpenWithOneModuleLoadsItAndShowsItsPageAndSaveWritesTheFile()
        Avvia()
        Dim f As String = FileWard("UNICO")
        ' The queued action is given to the open dialog: it types f and presses Open.
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        MdiFrmPrinc.MnuOpen.PerformClick()
        Assert.Equal("UNICO", cf.ParCass.nomecassetto)
        Assert.Equal(f, NomeFileConfigurazione)
        ' With a single module no list is shown; the page tagged 29 opens as an MDI child.
        Assert.NotNull(Figlio(29))
        cf.ParCass.nomecassetto = "CAMBIATO"
        MdiFrmPrinc.MnuSave.PerformClick()
        Dim ds As New DataSet
        Assert.True(ClsConf.ApriDB(f, ds))
        Assert.Equal("CAMBIATO", CStr(ds.Tables("Indice").Rows(0)("NomeCassetto")))
        Assert.Equal(1, modali.Count)
    End Sub

    ''' <summary>
    ''' File > Open of a file with two modules: the list comes up on the second row and Scelta acts
    ''' on it; returns the name of the module then in the configuration.
    ''' </summary>
    Private Function ApriDaLista(ByVal scelta As Action(Of FrmIndiceTabella)) As String
        Avvia()
        Dim f As String = FileWard("PRIMO", "SECONDO")
        ' ATTUALE marks the module in use before opening, so a cancelled open can be told apart
        ' from a load.
        cf.ParCass.nomecassetto = "ATTUALE"
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        ' Actions are used in queue order: the first goes to the open dialog, the second to the
        ' module list. In that list, row 1 is SECONDO.
        azioni.Enqueue(Sub(x)
                           Dim fi As FrmIndiceTabella = CType(x, FrmIndiceTabella)
                           fi.TblIndice.CurrentCell = New DataGridCell(1, 1)
                           scelta(fi)
                       End Sub)
        MdiFrmPrinc.MnuOpen.PerformClick()
        ' modali(0) is the file dialog and modali(1) the module list.
        Assert.IsType(Of FrmIndiceTabella)(modali(1))
        Return cf.ParCass.nomecassetto
    End Function

    <Fact>
    Public Sub J6_OpenWithSeveralModulesLoadsTheOneChosenInTheList()
        Assert.Equal("SECONDO", ApriDaLista(Sub(fi) fi.CmdOpen.PerformClick()))
    End Sub

    <Fact>
    Public Sub J7_CancelInTheModuleListOpensNothing()
        Assert.Equal("ATTUALE", ApriDaLista(Sub(fi) fi.CmdEsc.PerformClick()))
    End Sub

    ''' <summary>
    ''' Escape in the list's grid reaches the form through RENRILIOKeyDialog and cancels too;
    ''' Backspace before it asks nothing, as deleting is off when opening.
    ''' </summary>
    <Fact>
    Public Sub J7_EscapeInTheModuleListOpensNothing()
        Assert.Equal("ATTUALE", ApriDaLista(Sub(fi)
                                                TastoGriglia(fi.TblIndice, Keys.Back, "ProcessDialogKey")
                                                TastoGriglia(fi.TblIndice, Keys.Escape, "ProcessDialogKey")
                                            End Sub))
        Assert.Equal(1, messaggi.Count)
    End Sub

    ''' <summary>
    ''' In the window shown modal as the program shows it, the module list ends with Return on row 2
    ''' and with Escape after File > Open, and with Escape after File > Delete: each time the window
    ''' is enabled again.
    ''' </summary>
    <Fact>
    Public Sub J7_TheWindowIsEnabledAgainAfterTheModuleListEnds()
        Dim visto As New List(Of String)
        Avvia(False)
        Dim f As String = FileWard("PRIMO", "SECONDO", "TERZO")
        ' lista(k) builds an action that selects row 1 of the module list and sends k as a dialog
        ' key.
        Dim lista = Function(k As Keys) Sub(x As Form)
                                            Dim fi As FrmIndiceTabella = CType(x, FrmIndiceTabella)
                                            fi.TblIndice.CurrentCell = New DataGridCell(1, 1)
                                            TastoGriglia(fi.TblIndice, k, "ProcessDialogKey")
                                        End Sub
        ' This first action goes to the MdiFrm when ShowDialog shows it. It posts the remaining
        ' steps with BeginInvoke, so they run after the action returns and while the window is
        ' modal.
        azioni.Enqueue(Sub(m) m.BeginInvoke(New Action(Sub()
                                                           ' Enter loads SECONDO. Escape then leaves SECONDO
                                                           ' loaded, which is why both entries read "SECONDO
                                                           ' True".
                                                           For Each k As Keys In {Keys.Enter, Keys.Escape}
                                                               azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
                                                               azioni.Enqueue(lista(k))
                                                               MdiFrmPrinc.MnuOpen.PerformClick()
                                                               visto.Add(cf.ParCass.nomecassetto & " " & MdiFrmPrinc.Enabled)
                                                           Next
                                                           ' The same Escape action ends the list that File >
                                                           ' Delete opens.
                                                           azioni.Enqueue(lista(Keys.Escape))
                                                           MdiFrmPrinc.MnuCancCfg.PerformClick()
                                                           visto.Add(CStr(MdiFrmPrinc.Enabled))
                                                           ' A window left disabled would not close.
                                                           MdiFrmPrinc.Enabled = True
                                                           MdiFrmPrinc.MnuExit.PerformClick()
                                                       End Sub)))
        plug.Execute("APRI", "")
        plug.ScambioForms().ShowDialog()
        Assert.Equal({"SECONDO True", "SECONDO True", "True"}, visto)
    End Sub

    <Fact>
    Public Sub J8_SaveAsksANameWithTheFirmwareSuffixAndSaveAsWritesAnother()
        Avvia()
        cf.ParCass.nomecassetto = "SALVATO"
        ' With no file yet, Save asks for a name. The typed "uno" is saved as uno_V07.WARD.
        azioni.Enqueue(Scegli(MdiFrmPrinc.SaveFileDialog1, Path.Combine(d, "Cfg", "uno")))
        MdiFrmPrinc.MnuSave.PerformClick()
        Dim uno As String = Path.Combine(d, "Cfg", "uno_V07.WARD")
        ' Backslashes in the program's path are turned into slashes so the path compares with the
        ' one Path.Combine builds.
        Assert.Equal(uno, NomeFileConfigurazione.Replace("\", "/"))
        azioni.Enqueue(Scegli(MdiFrmPrinc.SaveFileDialog1, Path.Combine(d, "Cfg", "due")))
        ' Save As always asks for a name and writes a second file, due_V07.WARD, with the same
        ' content.
        MdiFrmPrinc.MnuSaveName.PerformClick()
        Dim due As String = Path.Combine(d, "Cfg", "due_V07.WARD")
        For Each f As String In {uno, due}
            Dim ds As New DataSet
            Assert.True(ClsConf.ApriDB(f, ds))
            Assert.Equal("SALVATO", CStr(ds.Tables("Indice").Rows(0)("NomeCassetto")))
        Next
        Assert.Equal(2, modali.Count)
        Assert.Empty(messaggi)
        ' Declining to overwrite uno keeps due as the file that Save writes.
        Risposta = DialogResult.No
        ' Choosing uno again raises the overwrite question. The buttons are Yes/No and Risposta is
        ' not OK, so the timer answers No.
        azioni.Enqueue(Scegli(MdiFrmPrinc.SaveFileDialog1, Path.Combine(d, "Cfg", "uno")))
        MdiFrmPrinc.MnuSaveName.PerformClick()
        Assert.Equal(due, NomeFileConfigurazione.Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub J9_CloseClosesThePagesAndForgetsTheFile()
        Avvia()
        Dim f As String = FileWard("UNICO")
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        MdiFrmPrinc.MnuOpen.PerformClick()
        Assert.NotEmpty(MdiFrmPrinc.MdiChildren)
        ' Close disposes the MDI pages and clears NomeFileConfigurazione, so a later Save would
        ' ask for a name again.
        MdiFrmPrinc.MnuClose.PerformClick()
        Assert.Empty(MdiFrmPrinc.MdiChildren)
        Assert.Equal("", NomeFileConfigurazione)
        Assert.Equal("New configuration", MdiFrmPrinc.Text)
    End Sub

    <Fact>
    Public Sub J10_ExitAsksAndCancelKeepsTheWindowOpen()
        Avvia()
        ' The timer answers a Yes/No question with No, or any other message box with Cancel. In
        ' either case the window stays open.
        Risposta = DialogResult.Cancel
        MdiFrmPrinc.MnuExit.PerformClick()
        Assert.True(MdiFrmPrinc.Visible)
        Risposta = DialogResult.OK
        MdiFrmPrinc.MnuExit.PerformClick()
        Assert.False(MdiFrmPrinc.Visible)
        Assert.Equal(2, messaggi.Count)
    End Sub

    <Fact>
    Public Sub J11_FirmwareListOffersTheCompatibleFirmwareAndStartsANewConfiguration()
        Avvia()
        Dim voci As New List(Of String)
        ' The action records the firmware offered, picks the first one and confirms.
        azioni.Enqueue(Sub(x)
                           Dim fl As FrmLista = CType(x, FrmLista)
                           voci.AddRange(fl.List1.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                           fl.List1.SelectedIndex = 0
                           fl.CmdOK.PerformClick()
                       End Sub)
        cf.ParCass.nomecassetto = "VECCHIO"
        MdiFrmPrinc.MnuFirmList.PerformClick()
        Assert.Equal({"WWSTDY07", "CFSTDY01"}, voci)
        Assert.Equal("Timers", modali(0).Text)
        Assert.Equal("WWSTDY07", Nomefirmware)
        ' Choosing a firmware starts a new configuration, so the VECCHIO name set before is
        ' dropped.
        Assert.NotEqual("VECCHIO", cf.ParCass.nomecassetto)
    End Sub

    <Fact>
    Public Sub J12_FrontTypeShowsThePanelsAndWritesTheChoice()
        Avvia()
        Dim voci As New List(Of String)
        azioni.Enqueue(Sub(x)
                           Dim ft As FrmTipoFront = CType(x, FrmTipoFront)
                           voci.AddRange(ft.List1.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                           ft.CmdOK.PerformClick()
                       End Sub)
        MdiFrmPrinc.MnuFrontType.PerformClick()
        Assert.Equal({"front"}, voci)
        ' The choice is written to CfgUser.ini in the user folder: "front" is listed and
        ' "front.dat" is stored.
        Dim ini As New cInifile With {.Path = Path.Combine(DirUtente, "CfgUser.ini"), .Section = "Global", .Key = "NomeFront"}
        Assert.Equal("front.dat", ini.Value)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J13_WindowMenuArrangesAndClosesThePages()
        Avvia()
        ' Tree leaves 29 and 14 each open their own page, giving two MDI children.
        Clicca(Nodo(29))
        Clicca(Nodo(14))
        Assert.Equal(2, MdiFrmPrinc.MdiChildren.Length)
        MdiFrmPrinc.MnuSovrap.PerformClick()
        Assert.True(MdiFrmPrinc.MdiChildren.All(Function(c) c.WindowState = FormWindowState.Normal))
        MdiFrmPrinc.MnuCloseAll.PerformClick()
        Assert.Empty(MdiFrmPrinc.MdiChildren)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J14_ConsistencyCheckSaysNoErrorsOrShowsTheErrorList()
        Avvia()
        ' Enabling channel 1 is enough for the check run by leaf 30 to pass.
        cf.Canali(1).canale_abilitato.Value = 1
        Clicca(Nodo(30))
        Assert.True(messaggi.Count = 1, String.Join(";", ListaErroriGlobali.DescrErrore.Cast(Of Object)) & "|" & String.Join(";", modali.Select(Function(m) m.Name)))
        Assert.Equal({"No errors found in the configuration."}, messaggi)
        For i As Integer = 1 To 128
            cf.Canali(i).canale_abilitato.Value = 0
        Next
        Clicca(Nodo(30))
        Dim lista As FrmListaErr = CType(Figlio(15), FrmListaErr)
        Assert.Contains(lista.LstErrori.Items.Cast(Of ListViewItem), Function(r) r.Text.Contains("No channel is enabled"))
        Assert.Single(messaggi)
    End Sub

    <Fact>
    Public Sub J15_AboutShowsTheAboutWindow()
        Avvia()
        MdiFrmPrinc.MnuAbout.PerformClick()
        Application.DoEvents()
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is frmAbout)
        ' The About window is disposed so that later tests in the shared collection do not find it
        ' in OpenForms.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmAbout).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>File > Import (superuser): the dialog lists the DOS files of Cfg, the chosen one is converted and the General page opens.</summary>
    <Fact>
    Public Sub J16_ImportListsTheDosFilesAndConvertsTheChosenOne()
        ' Import is a superuser command, so the flag is set before Avvia; Dispose sets it back to
        ' 0.
        ModPlugFirmVeicolare.Superutente = 1
        Avvia()
        Dim f As String = Path.Combine(d, "Cfg", "vecchia.0e6")
        File.Move(PluginModelTests.FileDos("WWSTDY06"), f)
        ' FileWard adds a .WARD file to Cfg. Since only vecchia.0e6 is listed, the import dialog
        ' shows only DOS files.
        FileWard("NUOVO")
        Dim elencati As New List(Of String)
        azioni.Enqueue(Sub(x)
                           ' The dialog's private list view is read before the file is chosen, to
                           ' record what the dialog offered.
                           Dim vista = CType(GetType(FileDialog).GetField("mwfFileView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(MdiFrmPrinc.OpenFileDialog1), ListView)
                           elencati.AddRange(vista.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
                           Scegli(MdiFrmPrinc.OpenFileDialog1, f)(x)
                       End Sub)
        MdiFrmPrinc.MnuImpCfg.PerformClick()
        Assert.Equal({"vecchia.0e6"}, elencati)
        Assert.Equal("BASE", cf.Canali(1).NomeCH)
        Assert.Equal("CLIENT", cf.parametri.cliente_s)
        Assert.NotNull(Figlio(29))
        Assert.Empty(messaggi)
    End Sub

    ''' <summary>
    ''' File > Delete: the module erased in the list loses its index row and its data tables in the
    ''' file; Return before it opens nothing, as opening is off when deleting.
    ''' </summary>
    <Fact>
    Public Sub J17_DeleteRemovesTheModuleAndItsTablesFromTheFile()
        Dim aperta As Boolean
        Avvia()
        Dim f As String = FileWard("PRIMO", "SECONDO")
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        azioni.Enqueue(Sub(x)
                           Dim fi As FrmIndiceTabella = CType(x, FrmIndiceTabella)
                           fi.TblIndice.CurrentCell = New DataGridCell(1, 1)
                           ' Return is sent first. aperta records that the list is still visible
                           ' afterward, so Return did not open anything.
                           TastoGriglia(fi.TblIndice, Keys.Enter, "ProcessDialogKey")
                           aperta = fi.Visible
                           fi.CmdErase.PerformClick()
                           fi.CmdEsc.PerformClick()
                       End Sub)
        MdiFrmPrinc.MnuCancCfg.PerformClick()
        Dim ds As New DataSet
        Assert.True(ClsConf.ApriDB(f, ds))
        ' Single fails unless exactly one index row is left; that row's ID must prefix every
        ' remaining EMC_ table.
        Dim resta As String = CStr(ds.Tables("Indice").Rows.Cast(Of DataRow).Single()("ID"))
        Assert.Equal("PRIMO", CStr(ds.Tables("Indice").Rows(0)("NomeCassetto")))
        Assert.All(ds.Tables.Cast(Of DataTable).Where(Function(t) t.TableName.StartsWith("EMC_")), Sub(t) Assert.StartsWith("EMC_" & resta, t.TableName))
        Assert.Equal(1, messaggi.Count)
        Assert.True(aperta)
    End Sub

    ''' <summary>F1: the window and its pages point their help at a topic of the shipped help file (Mono's HelpProvider shows none).</summary>
    <Fact>
    Public Sub J18_HelpPointsTheWindowAndItsPagesAtTopicsOfTheShippedHelpFile()
        Dim uscita As String = PluginModelTests.Uscita()
        ' The Help folder is copied from the build output into this test's plug-in folder, because
        ' the pages point at files there.
        Copia(Path.Combine(uscita, "Plugin", "VELRATEC", "Help"), Path.Combine(d, "Plugin", "VELRATEC", "Help"))
        Avvia()
        Clicca(Nodo(24))
        Dim pagina As FrmSuoni = CType(Figlio(24), FrmSuoni)
        For Each aiuto As KeyValuePair(Of Form, HelpProvider) In {New KeyValuePair(Of Form, HelpProvider)(MdiFrmPrinc, MdiFrmPrinc.HelpProvider1), New KeyValuePair(Of Form, HelpProvider)(pagina, pagina.HelpProvider1)}
            Dim guida As String = aiuto.Value.HelpNamespace.Replace("\", "/")
            Assert.Equal(Path.Combine(d, "Plugin", "VELRATEC", "Help", "9SW0YWW4ENG.chm"), guida)
            ' The help keyword must occur as "/keyword" inside the .chm bytes read as ASCII, so
            ' the topic exists in the shipped file.
            Assert.Contains("/" & aiuto.Value.GetHelpKeyword(aiuto.Key), Text.Encoding.ASCII.GetString(File.ReadAllBytes(guida)))
        Next
    End Sub
End Class
