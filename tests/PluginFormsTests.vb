Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The plug-in's window and its jobs (003). Each test begins behind the activation check:
''' InizializzaPlugin runs up to the check and refuses, the test sets the user the check leaves and
''' runs the rest of InizializzaPlugin, in a fresh program folder holding the shipped plug-in folder
''' and firmware. The tests share the plug-in's globals with PluginModelTests and ProgramTests, so
''' they run in one collection. A timer answers every modal window (message boxes with Risposta, the
''' others with the next queued action, else it closes them) and keeps what they showed, so no test
''' waits on one.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginFormsTests
    Implements IDisposable

    Private ReadOnly d As String = TestDir.Nuova() & Path.DirectorySeparatorChar
    Private ReadOnly xdg As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
    Private ReadOnly messaggi As New List(Of String)
    Private ReadOnly modali As New List(Of Form)
    Private ReadOnly azioni As New Queue(Of Action(Of Form))
    Private ReadOnly visti As New HashSet(Of Form)
    Private Risposta As DialogResult = DialogResult.OK
    Private WithEvents Chiudi As New Timer With {.Interval = 100, .Enabled = True}
    Private ReadOnly plug As New ClsInterface

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(d, "utente"))
        Copia(Path.Combine(PluginModelTests.Radice(), "install", "Plugin", "VELRATEC"), Path.Combine(d, "Plugin", "VELRATEC"))
        File.Copy(GetType(MdiFrm).Assembly.Location, Path.Combine(d, "Plugin", "VELRATEC", "GarvoTorPluginVELRATEC.DLL"))
        Copia(Path.Combine(PluginModelTests.Radice(), "install", "Firmware"), Path.Combine(d, "Firmware"))
        File.Copy(PluginModelTests.FileImmagine(), Path.Combine(d, "Firmware", "WWSTDY07", "WWSTDY07.cry"))
        Directory.CreateDirectory(Path.Combine(d, "Cfg"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If MdiFrmPrinc IsNot Nothing Then MdiFrmPrinc.Dispose()
        MdiFrmPrinc = Nothing
        Chiudi.Dispose()
        ModPlugFirmVeicolare.Superutente = 0
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", xdg)
    End Sub

    Friend Shared Sub Copia(ByVal da As String, ByVal a As String)
        Directory.CreateDirectory(a)
        For Each f As String In Directory.GetFiles(da)
            File.Copy(f, Path.Combine(a, Path.GetFileName(f)))
        Next
        For Each c As String In Directory.GetDirectories(da)
            Copia(c, Path.Combine(a, Path.GetFileName(c)))
        Next
    End Sub

    ''' <summary>One modal window a tick; message boxes get Risposta, the others the next action.</summary>
    Private Sub Chiudi_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse f.InvokeRequired OrElse f.IsDisposed OrElse visti.Contains(f) Then Continue For
            visti.Add(f)
            AddHandler f.VisibleChanged, Sub(x, a) If Not CType(x, Form).Visible Then visti.Remove(CType(x, Form))
            Dim testo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If testo IsNot Nothing Then
                messaggi.Add(CStr(testo.GetValue(f)))
                Dim tasti = CType(f.GetType.GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                Dim si As Boolean = tasti = MessageBoxButtons.YesNo Or tasti = MessageBoxButtons.YesNoCancel
                If si And Risposta = DialogResult.OK Then f.DialogResult = DialogResult.Yes Else If si Then f.DialogResult = DialogResult.No Else f.DialogResult = Risposta
            Else
                modali.Add(f)
                Dim azione As Action(Of Form) = If(azioni.Count > 0, azioni.Dequeue(), Sub(x) x.Close())
                f.BeginInvoke(azione, f)
            End If
            Exit For
        Next
    End Sub

    ''' <summary>Types the name into a file dialog of the window and presses its Open / Save button.</summary>
    Private Shared Function Scegli(ByVal dialogo As FileDialog, ByVal nome As String) As Action(Of Form)
        Return Sub(f)
                   Dim campo = Function(n As String) dialogo.GetType.BaseType.GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                   .GetValue(dialogo)
                   CType(campo("fileNameComboBox"), ComboBox).Text = nome
                   CType(campo("openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>InizializzaPlugin up to its activation check, then what follows it.</summary>
    Private Function Avvia(Optional ByVal mostra As Boolean = True) As MdiFrm
        Dim frm As New FirmPlugUtil.ClsFrm
        Call New FirmPlugUtil().CaricaFirmware(d & "Firmware\", frm, "ENG")
        Assert.False(plug.InizializzaPlugin(d, d & "Plugin\", d & "Plugin\VELRATEC\", d & "Firmware\", d & "Cfg\", "ENG", "WWSTDY07", "0", "1", 1, "", "", "", Nothing, frm))
        ModPlugFirmVeicolare.UserName = "PROVA"
        CreaLeggiIniCFGUtente()
        NomeFileCfgTemp = Path.GetTempFileName
        InizializzaFirmwaresperPlugin()
        CambioFirmware()
        DRNome = Program.LeggiStr(500, "PagFrmPrinc")
        MdiFrmPrinc = New MdiFrm
        MdiFrmPrinc.Name = "MdiFrmPrinc"
        cf.inizializza()
        File.Delete(NomeFileCfgTemp)
        If mostra Then
            MdiFrmPrinc.Show()
            Application.DoEvents()
        End If
        Return MdiFrmPrinc
    End Function

    ''' <summary>A .WARD file with one module a name, as the plug-in saves it.</summary>
    Private Function FileWard(ByVal ParamArray nomi() As String) As String
        Dim ds As New DataSet
        For Each n As String In nomi
            cf.NuovoCassetto()
            cf.Canali(1).canale_abilitato.Value = 1
            cf.ClonaID()
            cf.ParCass.nomecassetto = n
            Assert.True(cf.SalvaDBCassetto(ds))
        Next
        Dim f As String = Path.Combine(d, "Cfg", "prova_V07.WARD")
        ClsConf.SalvaDb(f, ds)
        cf.NuovoCassetto()
        Return f
    End Function

    Private Function Figlio(ByVal tag As Integer) As Form
        Return MdiFrmPrinc.MdiChildren.FirstOrDefault(Function(f) CStr(f.Tag) = CStr(tag))
    End Function

    ''' <summary>Lets the timer work until the condition holds (at most 10 s).</summary>
    Private Shared Sub Attendi(ByVal condizione As Func(Of Boolean))
        Dim fine As Date = Now.AddSeconds(10)
        While Not condizione() And Now < fine
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The tree's mouse handler, raised at the middle of the node.</summary>
    Private Sub Clicca(ByVal n As TreeNode)
        Dim b As Drawing.Rectangle = n.Bounds
        GetType(MdiFrm).GetMethod("TreeListForm_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(MdiFrmPrinc, New Object() {MdiFrmPrinc.TreeListForm, New MouseEventArgs(MouseButtons.Left, 1, b.X + b.Width \ 2, b.Y + b.Height \ 2, 0)})
    End Sub

    Private Function Nodo(ByVal tag As Integer) As TreeNode
        For Each g As TreeNode In MdiFrmPrinc.TreeListForm.Nodes
            g.Expand()
            For Each n As TreeNode In g.Nodes
                If CStr(n.Tag) = CStr(tag) Then Return n
            Next
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub J1_TheFirmwareLeafOpensTheWindowWithItsTreeMenusAndToolbar()
        Avvia(False)
        Dim visto As New List(Of String)
        azioni.Enqueue(Sub(f)
                           Dim m As MdiFrm = CType(f, MdiFrm)
                           visto.Add(m.MnuFile.Text & "|" & m.MnuFirmware.Text & "|" & m.MnuOption.Text & "|" & m.MnuFin.Text & "|" & m.MnuHelp.Text)
                           visto.Add(String.Join("|", m.TreeListForm.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & ":" & n.Nodes.Count)))
                           visto.Add(m.LblFirm.Text.Trim & "|" & m.LblUT.Text.Trim & "|" & m.ToolBar1.Buttons.Count)
                           m.MnuExit.PerformClick()
                       End Sub)
        Assert.False(plug.Execute("APRI", ""))
        plug.ScambioForms().ShowDialog()
        Assert.Equal({"&File|F&irmware|&Options|&Window|&?", "General:3|Channels:5|Events and actions:4|Selective calls:6|Sounds and display:4|Radio settings:5|Radio:3", "Firmware : WWSTDY07|User : PROVA|9"}, visto)
        Assert.Equal({"Close the radio editor? Unsaved changes are lost."}, messaggi)
        Assert.False(MdiFrmPrinc.Visible)
    End Sub

    <Fact>
    Public Sub J2_ExecuteApriLoadsTheModuleOfTheFile()
        Avvia(False)
        Dim f As String = FileWard("PRIMO", "SECONDO")
        Dim ds As New DataSet
        ClsConf.ApriDB(f, ds)
        CaricaListaCassetti(ds, ModPlugFirmVeicolare.ListaCassetti, "")
        Dim id As String = ModPlugFirmVeicolare.ListaCassetti(1).ID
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
        plug.Execute("LEGGI", "")
        Assert.Equal({"FrmProgWard", "FrmProgWard"}, modali.Select(Function(m) m.GetType.Name))
    End Sub

    <Fact>
    Public Sub J4_NewAsksThenResetsTheConfiguration()
        Avvia()
        cf.ParCass.nomecassetto = "VECCHIO"
        MdiFrmPrinc.MnuNew.PerformClick()
        Assert.Equal({"The current configuration is closed and unsaved changes are lost. Continue?"}, messaggi)
        Assert.NotEqual("VECCHIO", cf.ParCass.nomecassetto)
        Assert.Equal("New configuration", MdiFrmPrinc.Text)
    End Sub

    <Fact>
    Public Sub J5_OpenWithOneModuleLoadsItAndShowsItsPageAndSaveWritesTheFile()
        Avvia()
        Dim f As String = FileWard("UNICO")
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        MdiFrmPrinc.MnuOpen.PerformClick()
        Assert.Equal("UNICO", cf.ParCass.nomecassetto)
        Assert.Equal(f, NomeFileConfigurazione)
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
        cf.ParCass.nomecassetto = "ATTUALE"
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        azioni.Enqueue(Sub(x)
                           Dim fi As FrmIndiceTabella = CType(x, FrmIndiceTabella)
                           fi.TblIndice.CurrentCell = New DataGridCell(1, 1)
                           scelta(fi)
                       End Sub)
        MdiFrmPrinc.MnuOpen.PerformClick()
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

    ''' <summary>Escape in the list's grid reaches the form through RENRILIOKeyDialog and cancels too.</summary>
    <Fact>
    Public Sub J7_EscapeInTheModuleListOpensNothing()
        Dim tasto As Reflection.MethodInfo = GetType(GridEx).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Equal("ATTUALE", ApriDaLista(Sub(fi) tasto.Invoke(fi.TblIndice, New Object() {Keys.Escape})))
    End Sub

    <Fact>
    Public Sub J8_SaveAsksANameWithTheFirmwareSuffixAndSaveAsWritesAnother()
        Avvia()
        cf.ParCass.nomecassetto = "SALVATO"
        azioni.Enqueue(Scegli(MdiFrmPrinc.SaveFileDialog1, Path.Combine(d, "Cfg", "uno")))
        MdiFrmPrinc.MnuSave.PerformClick()
        Dim uno As String = Path.Combine(d, "Cfg", "uno_V07.WARD")
        Assert.Equal(uno, NomeFileConfigurazione.Replace("\", "/"))
        azioni.Enqueue(Scegli(MdiFrmPrinc.SaveFileDialog1, Path.Combine(d, "Cfg", "due")))
        MdiFrmPrinc.MnuSaveName.PerformClick()
        Dim due As String = Path.Combine(d, "Cfg", "due_V07.WARD")
        For Each f As String In {uno, due}
            Dim ds As New DataSet
            Assert.True(ClsConf.ApriDB(f, ds))
            Assert.Equal("SALVATO", CStr(ds.Tables("Indice").Rows(0)("NomeCassetto")))
        Next
        Assert.Equal(2, modali.Count)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J9_CloseClosesThePagesAndForgetsTheFile()
        Avvia()
        Dim f As String = FileWard("UNICO")
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        MdiFrmPrinc.MnuOpen.PerformClick()
        Assert.NotEmpty(MdiFrmPrinc.MdiChildren)
        MdiFrmPrinc.MnuClose.PerformClick()
        Assert.Empty(MdiFrmPrinc.MdiChildren)
        Assert.Equal("", NomeFileConfigurazione)
        Assert.Equal("New configuration", MdiFrmPrinc.Text)
    End Sub

    <Fact>
    Public Sub J10_ExitAsksAndCancelKeepsTheWindowOpen()
        Avvia()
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
        azioni.Enqueue(Sub(x)
                           Dim fl As FrmLista = CType(x, FrmLista)
                           voci.AddRange(fl.List1.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                           fl.List1.SelectedIndex = 0
                           fl.CmdOK.PerformClick()
                       End Sub)
        cf.ParCass.nomecassetto = "VECCHIO"
        MdiFrmPrinc.MnuFirmList.PerformClick()
        Assert.Equal({"WWSTDY07"}, voci)
        Assert.Equal("Timers", modali(0).Text)
        Assert.Equal("WWSTDY07", Nomefirmware)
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
        Dim ini As New cInifile With {.Path = Path.Combine(DirUtente, "CfgUser.ini"), .Section = "Global", .Key = "NomeFront"}
        Assert.Equal("front.dat", ini.Value)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub J13_WindowMenuArrangesAndClosesThePages()
        Avvia()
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
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmAbout).ToList()
            f.Dispose()
        Next
    End Sub
End Class
