Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' What the tests of the plug-in's window and pages share. Each test begins behind the activation
''' check: InizializzaPlugin runs up to the check and refuses, the test sets the user the check leaves
''' and runs the rest of InizializzaPlugin (Avvia), in a fresh program folder holding the shipped
''' plug-in folder and firmware. A timer answers every modal window (message boxes with Risposta, the
''' others with the next queued action, else it closes them) and keeps what they showed, so no test
''' waits on one.
''' </summary>
Public MustInherit Class PluginFinestra
    Implements IDisposable


    Protected ReadOnly d As String = TestDir.Nuova() & Path.DirectorySeparatorChar
    Protected ReadOnly xdg As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
    Protected ReadOnly messaggi As New List(Of String)
    Protected ReadOnly modali As New List(Of Form)
    Protected ReadOnly azioni As New Queue(Of Action(Of Form))
    Protected ReadOnly visti As New HashSet(Of Form)
    Protected Risposta As DialogResult = DialogResult.OK
    Protected WithEvents Chiudi As New Timer With {.Interval = 100, .Enabled = True}
    Protected ReadOnly plug As New ClsInterface

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(d, "utente"))
        Copia(Path.Combine(PluginModelTests.Radice(), "install", "Plugin", "VELRATEC"), Path.Combine(d, "Plugin", "VELRATEC"))
        File.Copy(GetType(MdiFrm).Assembly.Location, Path.Combine(d, "Plugin", "VELRATEC", "GarvoTorPluginVELRATEC.DLL"))
        Copia(Path.Combine(PluginModelTests.Uscita(), "Firmware"), Path.Combine(d, "Firmware"))
        Directory.CreateDirectory(Path.Combine(d, "Cfg"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If MdiFrmPrinc IsNot Nothing Then MdiFrmPrinc.Dispose()
        MdiFrmPrinc = Nothing
        Chiudi.Dispose()
        ModPlugFirmVeicolare.Superutente = 0
        NomeFileConfigurazioneTmp = ""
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
    Protected Sub Chiudi_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Chiudi.Tick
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
    Protected Shared Function Scegli(ByVal dialogo As FileDialog, ByVal nome As String) As Action(Of Form)
        Return Sub(f)
                   Dim campo = Function(n As String) dialogo.GetType.BaseType.GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                   .GetValue(dialogo)
                   CType(campo("fileNameComboBox"), ComboBox).Text = nome
                   CType(campo("openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>InizializzaPlugin up to its activation check (with this firmware current), then what follows it.</summary>
    Protected Function Avvia(Optional ByVal mostra As Boolean = True, Optional ByVal firmware As String = "WWSTDY07") As MdiFrm
        Dim frm As New FirmPlugUtil.ClsFrm
        Call New FirmPlugUtil().CaricaFirmware(d & "Firmware\", frm, "ENG")
        Assert.False(plug.InizializzaPlugin(d, d & "Plugin\", d & "Plugin\VELRATEC\", d & "Firmware\", d & "Cfg\", "ENG", firmware, "0", "1", 1, "", "", "", Nothing, frm))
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
    Protected Function FileWard(ByVal ParamArray nomi() As String) As String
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

    Protected Function Apri(Of T As Form)(ByVal pagina As Integer) As T
        Clicca(Nodo(pagina))
        Return CType(Figlio(pagina), T)
    End Function

    ''' <summary>File > Save, File > New, File > Open of the saved file, then the page again.</summary>
    Protected Function Riapri(Of T As Form)(ByVal pagina As Integer) As T
        azioni.Enqueue(Scegli(MdiFrmPrinc.SaveFileDialog1, Path.Combine(d, "Cfg", "pagine")))
        MdiFrmPrinc.MnuSave.PerformClick()
        MdiFrmPrinc.MnuNew.PerformClick()
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, Path.Combine(d, "Cfg", "pagine_V07.WARD")))
        MdiFrmPrinc.MnuOpen.PerformClick()
        Return Apri(Of T)(pagina)
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On method.</summary>
    Protected Shared Sub Evento(ByVal c As Control, ByVal metodo As String, ByVal e As EventArgs)
        c.GetType.GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {e.GetType}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' Types the text into a cell of an edit column and leaves the cell with the key (Enter, Tab)
    ''' or, with none, by choosing another cell: each commits the text.
    ''' </summary>
    Protected Shared Sub ScriviCella(ByVal griglia As GridEx, ByVal riga As Integer, ByVal colonna As Integer, ByVal testo As String, Optional ByVal tasto As Keys = Keys.None)
        griglia.CurrentCell = New DataGridCell(riga, colonna)
        Dim casella As TextBox = CType(griglia.TableStyles(0).GridColumnStyles(colonna), RENRILIOEditTextBoxColumn).TextMod
        casella.Text = testo
        Evento(casella, "OnKeyPress", New KeyPressEventArgs(testo(0)))
        If tasto = Keys.None Then
            griglia.CurrentCell = New DataGridCell(If(riga = 0, 1, 0), colonna)
        Else
            TastoGriglia(griglia, tasto, "ProcessDialogKey")
        End If
    End Sub

    ''' <summary>A key the grid takes as a command key (copy, paste, clear) or as a dialog key.</summary>
    Protected Shared Sub TastoGriglia(ByVal g As GridEx, ByVal k As Keys, Optional ByVal metodo As String = "ProcessCmdKey")
        Dim m As Reflection.MethodInfo = GetType(GridEx).GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        m.Invoke(g, If(m.GetParameters.Length = 2, New Object() {New Message, k}, New Object() {k}))
    End Sub

    Protected Function Figlio(ByVal tag As Integer) As Form
        Return MdiFrmPrinc.MdiChildren.FirstOrDefault(Function(f) CStr(f.Tag) = CStr(tag))
    End Function

    ''' <summary>Lets the timer work until the condition holds (at most 10 s).</summary>
    Protected Shared Sub Attendi(ByVal condizione As Func(Of Boolean))
        Dim fine As Date = Now.AddSeconds(10)
        While Not condizione() And Now < fine
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The tree's mouse handler, raised at the middle of the node.</summary>
    Protected Sub Clicca(ByVal n As TreeNode)
        n.EnsureVisible()
        Dim b As Drawing.Rectangle = n.Bounds
        GetType(MdiFrm).GetMethod("TreeListForm_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(MdiFrmPrinc, New Object() {MdiFrmPrinc.TreeListForm, New MouseEventArgs(MouseButtons.Left, 1, b.X + b.Width \ 2, b.Y + b.Height \ 2, 0)})
    End Sub

    Protected Function Nodo(ByVal tag As Integer) As TreeNode
        For Each g As TreeNode In MdiFrmPrinc.TreeListForm.Nodes
            g.Expand()
            For Each n As TreeNode In g.Nodes
                If CStr(n.Tag) = CStr(tag) Then Return n
            Next
        Next
        Return Nothing
    End Function
End Class
