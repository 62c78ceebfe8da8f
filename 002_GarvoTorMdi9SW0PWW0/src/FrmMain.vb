''' <summary>
''' Main window that lists plug-in programs and their firmware entries in a tree, runs the chosen
''' entry, hosts settings forms as MDI children and stretches a background picture over the free
''' area. After construction, inizializza sets the captions through CreaMenu, and CaricaTreeview
''' fills the tree. CaricaTreeview picks a builder from Superutente and OptionSoloUltimoPlugIn, and
''' the pruning builders then strip entries for which a newer plug-in exists. Each node's Tag holds
''' either "program index" or "program index,firmware position" into ListaPrg, and the mouse and key
''' handlers split that Tag to pick what to describe or run. Shared globals such as ListaPrg,
''' ListaFrm, MdiFrmPrinc and NomeFileGlCfgTemp carry state between this form and the rest of the
''' program. Background resizing does nothing until Load sets EnCrea.
''' </summary>
Public Class FrmMain

    Public Sub New()

        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The five icons are added in a fixed order so they take indices 0 to 4, and the tree code
        ' relies on those numbers: 1 for firmware and description leaves, 2 and 3 for open and
        ' closed groups, 4 for program nodes. Each failed load adds a blank 16x16 bitmap instead,
        ' so a missing file never shifts the later indices.
        ImageListMenu.Images.Clear()
        Try
            ImageListMenu.Images.Add(New Bitmap(Image.FromFile(APPPATH & "img\Princ.ico")))
        Catch
            ImageListMenu.Images.Add(New Bitmap(16, 16))
        End Try

        Try
            ImageListMenu.Images.Add(New Bitmap(Image.FromFile(APPPATH & "img\chipXp.ico")))
        Catch
            ImageListMenu.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageListMenu.Images.Add(New Bitmap(Image.FromFile(APPPATH & "img\fldopenXp.ico")))
        Catch
            ImageListMenu.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageListMenu.Images.Add(New Bitmap(Image.FromFile(APPPATH & "img\fldclosedXp.ico")))
        Catch

            ImageListMenu.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageListMenu.Images.Add(New Bitmap(Image.FromFile(APPPATH & "img\Prog.ico")))
        Catch
            ImageListMenu.Images.Add(New Bitmap(16, 16))
        End Try
        Me.Text = Application.ProductName & " Ver. " & Application.ProductVersion

    End Sub
    ''' <summary>
    ''' Table name passed with every numbered LeggiStr lookup in this form.
    ''' </summary>
    Const nometab As String = "RenrilioPrg"
    ''' <summary>
    ''' Host object handed to each plug-in's Initialize call in RunUnTillFinished.
    ''' </summary>
    Dim objHost As ClsGlobalInterfaces.IHost
    ''' <summary>
    ''' Field initializers run inside the constructor, so this picture is read from DirPrinc\img
    ''' when the form is created, and a missing or unreadable file makes Image.FromFile throw there.
    ''' </summary>
    Dim Bm_Source As New Bitmap(Image.FromFile(IO.Path.Combine(DirPrinc, "img", "RenrilioProva.jpg")))
    ''' <summary>
    ''' Scaled copy of Bm_Source that is rebuilt on each resize and used as the form's
    ''' BackgroundImage.
    ''' </summary>
    Dim Bm_Final As Bitmap
    Private Sub FrmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Removes the temporary configuration copy made by ApriFileDaDialogo. Any failure is
        ' swallowed, so closing always completes.
        Try
            IO.File.Delete(NomeFileGlCfgTemp)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sets up the form after construction: label captions and styles, tree layout, menu captions
    ''' through CreaMenu, and the help topic that MnuGuida later triggers with F1.
    ''' </summary>
    Public Sub inizializza()

        Label1.Text = LeggiStr(10, nometab)
        Label1.BorderStyle = BorderStyle.FixedSingle
        LblDescr.BorderStyle = BorderStyle.None
        TreeView1.ShowLines = True
        TreeView1.Indent = 20

        CreaMenu()
        AssegnaHelp(Me, HelpProvider1, "MDIPrincipale.htm")

    End Sub
    Dim tmpcol As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Sets every menu caption from its numbered entry in nometab. With Superutente = 0 the four
    ''' items MnuApparato, MnuLettura, MnuDebug and MnuTempor are both hidden and disabled, so
    ''' neither a click nor a shortcut can reach them. Their captions are still set afterwards,
    ''' which does not change that.
    ''' </summary>
    Public Sub CreaMenu()


        Me.MnuFile.Text = LeggiStr(50, nometab)
        Me.MnuApri.Text = LeggiStr(51, nometab)
        MnuApri.Visible = False
        Me.MnuExit.Text = LeggiStr(52, nometab)
        Me.MnuOption.Text = LeggiStr(1, nometab)
        Me.MnuLingua.Text = LeggiStr(2, nometab)
        Me.MnuSeriali.Text = LeggiStr(3, nometab)
        Me.MnuGenerali.Text = LeggiStr(4, nometab)
        Me.MnuReset.Text = LeggiStr(5, nometab)
        Me.MnuHelp.Text = LeggiStr(180, nometab)
        Me.MnuGuida.Text = LeggiStr(181, nometab)
        Me.MnuAbout.Text = LeggiStr(184, nometab)
        If Superutente = 0 Then
            MnuApparato.Visible = False
            MnuApparato.Enabled = False
            MnuLettura.Visible = False
            MnuLettura.Enabled = False
            MnuDebug.Visible = False
            MnuDebug.Enabled = False
            MnuTempor.Enabled = False
            MnuTempor.Visible = False

        End If
        Me.MnuApparato.Text = LeggiStr(70, nometab)
        Me.MnuLettura.Text = LeggiStr(71, nometab)

        Me.MnuTempor.Text = LeggiStr(190, nometab)
        Me.MnuDebug.Text = LeggiStr(191, nometab)

    End Sub

    Public Sub CancellaTreeView()
        Me.TreeView1.Nodes.Clear()
    End Sub
    ''' <summary>
    ''' Picks one of four tree builds. Superutente = 0 always builds with solofirm, which keeps only
    ''' DirectExecute program nodes plus firmware or description leaves. OptionSoloUltimoPlugIn adds
    ''' a pruning pass that drops entries for which a newer plug-in exists.
    ''' </summary>
    Public Sub CaricaTreeview()

        If Superutente = 0 Then
            If OptionSoloUltimoPlugIn Then
                CaricaTreeViewUltimeVerFirm(ListaPrg)
            Else
                CaricaTreeViewGlobal(ListaPrg, True)
            End If

        Else
            If OptionSoloUltimoPlugIn Then
                CaricaTreeViewUltimeVer(ListaPrg)
            Else
                CaricaTreeViewGlobal(ListaPrg)
            End If

        End If


    End Sub


    ''' <summary>
    ''' Builds the full tree and then prunes top-level nodes. EsistonoNodipiuRecenti prunes each
    ''' subtree as a side effect. After a removal the index resets to 0 because the remaining nodes
    ''' shift down. The builder always adds a root node, so Nodes(0) exists on the first pass, and
    ''' if the root itself is removed the count drops to 0 and the loop ends.
    ''' </summary>
    Private Sub CaricaTreeViewUltimeVer(ByRef Lista As ClsPrg)
        CancellaTreeView()
        CaricaTreeViewGlobal(Lista)
        Dim itmp As Integer = 0
        Do
            If EsistonoNodipiuRecenti(Me.TreeView1.Nodes(itmp)) Then
                Me.TreeView1.Nodes.Remove(Me.TreeView1.Nodes(itmp))
                itmp = 0
            Else
                itmp = itmp + 1
            End If
            If itmp >= Me.TreeView1.Nodes.Count Then
                Exit Do
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Same pruning pass as CaricaTreeViewUltimeVer, but over the tree built with solofirm = True.
    ''' </summary>
    Private Sub CaricaTreeViewUltimeVerFirm(ByRef Lista As ClsPrg)
        CancellaTreeView()
        CaricaTreeViewGlobal(Lista, True)
        Dim itmp As Integer = 0
        Do
            If EsistonoNodipiuRecenti(Me.TreeView1.Nodes(itmp)) Then
                Me.TreeView1.Nodes.Remove(Me.TreeView1.Nodes(itmp))
                itmp = 0
            Else
                itmp = itmp + 1
            End If
            If itmp >= Me.TreeView1.Nodes.Count Then
                Exit Do
            End If
        Loop

    End Sub


    ''' <summary>
    ''' Post-order test: it first removes every child whose subtree reports a newer plug-in,
    ''' restarting at 0 after each removal, and only then checks this node. Only a two-part Tag such
    ''' as "2,0" is checked, through ControllaPlugPiuRecenti(2, 0). Nodes with a one-part Tag or no
    ''' Tag return False and stay, even when all their children were removed.
    ''' </summary>
    Private Function EsistonoNodipiuRecenti(ByVal nodo As TreeNode) As Boolean
        Dim itmp As Integer = 0
        If nodo.Nodes.Count <> 0 Then
            Do
                If EsistonoNodipiuRecenti(nodo.Nodes(itmp)) Then
                    nodo.Nodes.Remove(nodo.Nodes(itmp))
                    itmp = 0
                Else
                    itmp = itmp + 1
                End If
                If itmp >= nodo.Nodes.Count Then
                    Exit Do
                End If
            Loop

        End If

        If Not IsNothing(nodo.Tag) Then
            Dim stmp() As String = Split(CStr(nodo.Tag), ",")
            If stmp.Length > 1 Then
                If ControllaPlugPiuRecenti(CLng(stmp(0)), CLng(stmp(1))) Then
                    Return True
                End If
            End If


        End If
        Return False

    End Function
    ''' <summary>
    ''' Rebuilds the tree from scratch under one root node. For each program, every comma-separated
    ''' id in GruppoAppart becomes one nested group level, so "3,7" puts the program under group 3
    ''' and then under group 7 inside it. The program node, firmware leaves or a description leaf
    ''' follow. Any exception stops the build, leaves the nodes added so far and is reported through
    ''' ControllaErrori.
    ''' </summary>
    Private Sub CaricaTreeViewGlobal(ByRef Lista As ClsPrg, Optional ByVal solofirm As Boolean = False)
        'carica le stringhe dal file
        Dim nodoGruppo, nodopromgen As TreeNode
        Dim Indice2, Indice1, Indice4 As Integer
        Dim GruppoStr() As String
        Dim GruppoStr2() As String
        Dim sstmp As String
        Try

            sstmp = LeggiStr(110, nometab)
            CancellaTreeView()
            'carica tutte le strutture
            nodoGruppo = Me.TreeView1.Nodes.Add(LeggiStr(111, nometab))
            nodoGruppo.ExpandAll()

            If Lista.Count <> 0 Then
                For Indice1 = 0 To Lista.Count - 1

                    ' Each program restarts its group path from the root, so group paths from
                    ' earlier programs do not nest into each other.
                    nodoGruppo = Me.TreeView1.Nodes(0)
                    ' Each group id must be numeric: CLng throws on anything else, and the outer
                    ' Try then abandons all remaining programs.
                    GruppoStr = Lista(Indice1).GruppoAppart.Split(CChar(","))


                    ReDim GruppoStr2(GruppoStr.Length - 1)
                    For Indice2 = 0 To GruppoStr.Length - 1
                        GruppoStr2(Indice2) = rslingua.LeggiStr(CLng(GruppoStr(Indice2)), "Gruppi")
                        ' Group nodes are matched by their displayed text among direct children
                        ' only, so two programs whose ids give the same text at the same level
                        ' share one node.
                        If Not CercaNodo(nodoGruppo, GruppoStr2(Indice2), nodopromgen) Then

                            nodopromgen = New TreeNode
                            nodopromgen.Text = rslingua.LeggiStr(CLng(GruppoStr(Indice2)), "Gruppi")
                            nodopromgen.ImageIndex = 3
                            nodopromgen.SelectedImageIndex = 2
                            nodopromgen.NodeFont = New Font(Me.TreeView1.Font, FontStyle.Bold)
                            Dim tmplogo As String

                            ' If the LOGO field cannot be read, the error is ignored and the node
                            ' keeps the folder icons 3 and 2.
                            Try
                                Dim sstmp2 As String = "LOGO"
                                tmplogo = rslingua.LeggiCampo(CLng(GruppoStr(Indice2)), "Gruppi", sstmp2)


                            Catch ex As Exception

                            End Try

                            If tmplogo <> "" Then
                                Dim tmpbit As Bitmap

                                Try
                                    ' A logo found in DirPrinc\img is appended to ImageListMenu
                                    ' and the node points at that last index. Every newly created
                                    ' group node with a logo appends one more image, including on
                                    ' each rebuild.
                                    tmpbit = New Bitmap(DirPrinc & "img\" & tmplogo)
                                    ImageListMenu.Images.Add(tmpbit)
                                    nodopromgen.ImageIndex = ImageListMenu.Images.Count - 1
                                    nodopromgen.SelectedImageIndex = ImageListMenu.Images.Count - 1
                                Catch ex As Exception

                                End Try

                            End If

                            ' Nodes.Add returns the new node's position. nodoGruppo moves down to
                            ' that node so the next group id nests under it.
                            nodoGruppo = nodoGruppo.Nodes(nodoGruppo.Nodes.Add(nodopromgen))
                            nodoGruppo.ExpandAll()
                        Else
                            nodoGruppo = nodopromgen
                            nodoGruppo.ExpandAll()
                        End If

                    Next
                    ' The program node is added unless solofirm is set and the program is not
                    ' DirectExecute. Its one-part Tag makes RunPlugindaTreeView take the
                    ' direct-execute path. When the node is skipped, the firmware leaves hang
                    ' straight under the last group.
                    If Not solofirm Or Lista.Item(Indice1).DirectExecute Then

                        If Not CercaNodo(nodoGruppo, Lista(Indice1).ProgrammerName & " " & sstmp & " " & Lista(Indice1).Version, nodopromgen) Then
                            nodopromgen = New TreeNode
                            nodopromgen.Text = Lista(Indice1).ProgrammerName & " " & sstmp & " " & Lista(Indice1).Version
                            nodopromgen.ImageIndex = 4
                            nodopromgen.SelectedImageIndex = 4
                            ' nodoGruppo moves onto the program node at the end of this block, so
                            ' the firmware leaves below become its children.
                            nodopromgen.Tag = Indice1.ToString
                            nodoGruppo = nodoGruppo.Nodes(nodoGruppo.Nodes.Add(nodopromgen))
                            nodoGruppo.ExpandAll()

                        Else
                            nodoGruppo = nodopromgen
                            nodoGruppo.ExpandAll()
                        End If

                    End If
                    ' With solofirm set, a program without firmware gets a description leaf
                    ' carrying its one-part Tag, so it still appears in the tree and can be
                    ' clicked.
                    If Lista(Indice1).FirmwareList.Count = 0 And solofirm Then
                        nodopromgen = New TreeNode
                        nodopromgen.Text = Lista(Indice1).Descrizione
                        nodopromgen.ImageIndex = 1
                        nodopromgen.SelectedImageIndex = 1
                        nodopromgen.Tag = CStr(Indice1)
                        nodopromgen.Expand()
                        nodoGruppo = nodoGruppo.Nodes(nodoGruppo.Nodes.Add(nodopromgen))
                    End If
                    ' FirmwareList items are compared as text with the index of each ListaFrm
                    ' entry. For example, item "5" matches Indice4 = 5 and gives a leaf named
                    ' after ListaFrm(5).Nomefirmware. The Tag stores the position in FirmwareList
                    ' (Indice2), not the ListaFrm index. Leaves are added without moving
                    ' nodoGruppo.
                    For Indice2 = 0 To Lista(Indice1).FirmwareList.Count - 1
                        If Not CercaNodo(nodoGruppo, Lista(Indice1).FirmwareList.Item(Indice2), nodopromgen) Then
                            If Not ListaFrm Is Nothing Then
                                For Indice4 = 0 To ListaFrm.Count - 1
                                    If Lista(Indice1).FirmwareList.Item(Indice2) = Indice4.ToString Then
                                        nodopromgen = New TreeNode
                                        nodopromgen.Text = ListaFrm.Item(Indice4).Nomefirmware
                                        nodopromgen.Tag = Indice1.ToString & "," & Indice2.ToString
                                        nodopromgen.ImageIndex = 1
                                        nodopromgen.SelectedImageIndex = 1
                                        nodoGruppo.Nodes.Add(nodopromgen)
                                    End If
                                Next
                            End If

                        End If

                    Next


                Next

            End If
        Catch ex As Exception
            ControllaErrori("Sub CaricaTreeViewGlobal of Form FrmMain")
        End Try
    End Sub
    ''' <summary>
    ''' Linear scan of the direct children for an exact Text match, where the first match wins.
    ''' treenodefound is set only on a hit, so after False it still holds whatever the caller passed
    ''' in.
    ''' </summary>
    Private Function CercaNodo(ByRef treenodeorig As TreeNode, ByRef stmp As String, ByRef treenodefound As TreeNode) As Boolean
        Dim IndiceNodo As Integer
        For IndiceNodo = 0 To treenodeorig.Nodes.Count - 1
            If treenodeorig.Nodes(IndiceNodo).Text = stmp Then
                treenodefound = treenodeorig.Nodes(IndiceNodo)
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Opens a settings form as an MDI child of MdiFrmPrinc, reusing an already open child with the
    ''' same Name and discarding the passed instance in that case. A reused form goes through
    ''' DimensionaForm and Aggiorna, and a new one gets inizializza. tmpfrm is an Object, so
    ''' Aggiorna, inizializza and isMDIChild are resolved at run time and every form passed here
    ''' must expose them.
    ''' </summary>
    Public Function ApriFormChild(ByVal FormPassato As Form) As Form
        Dim tmpfrm As Object
        Dim Aperto As Boolean
        tmpfrm = RitornaForm(FormPassato.Name, Aperto)
        If Not IsNothing(tmpfrm) Then
            tmpfrm.MdiParent = MdiFrmPrinc
            tmpfrm = DimensionaForm(CType(tmpfrm, Form))
            tmpfrm.Aggiorna()

        Else

            tmpfrm = FormPassato
            tmpfrm.MdiParent = MdiFrmPrinc

            tmpfrm.inizializza()

        End If

        ' Places the child at the top-left and fills the space right of the tree. For example, a
        ' 1024-wide parent with a 200-wide tree and a 3-wide splitter gives 1024 - 200 - 3 - 20 =
        ' 801, which is passed to AdattaHeightEWidth.
        If tmpfrm.isMDIChild = True Then
            tmpfrm.StartPosition = FormStartPosition.Manual
            tmpfrm.Top = 0
            tmpfrm.Left = 0
            tmpfrm.Width = AdattaHeightEWidth(MdiFrmPrinc.Width - MdiFrmPrinc.TreeView1.Width - MdiFrmPrinc.Splitter1.Width - 20)
            tmpfrm.Height = AdattaHeightEWidth(MdiFrmPrinc.Height - MdiFrmPrinc.ToolBar1.Height - 65)
            tmpfrm.visible = True
            tmpfrm.Focus()
        End If
        Return tmpfrm
    End Function
    ''' <summary>
    ''' Returns the first MDI child whose Name matches and sets isopen to True. With no match, or
    ''' after a swallowed exception, the function ends without a Return and yields Nothing with
    ''' isopen False.
    ''' </summary>
    Public Function RitornaForm(ByVal NumForm As String, ByRef isopen As Boolean) As Form
        Dim Index As Long = -1
        isopen = False
        Try
            For Index = 0 To MdiFrmPrinc.MdiChildren.Length - 1
                If MdiFrmPrinc.MdiChildren(Index).Name = NumForm Then
                    isopen = True
                    Return MdiFrmPrinc.MdiChildren(Index)
                End If
            Next
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Index walk over MdiChildren by Name. It returns False at once when there are no children,
    ''' and a swallowed exception also yields the default False.
    ''' </summary>
    Public Function ControllaSeAperto(ByVal NumForm As String) As Boolean
        Dim I As Long

        Try
            I = 0
            Do ' loop fino al numero massimo di form.
                If UBound(MdiFrmPrinc.MdiChildren) = -1 Then
                    Return False
                End If


                Dim tmpform As Form
                tmpform = MdiFrmPrinc.MdiChildren(I)

                If Not IsNothing(tmpform.Name) Then
                    If tmpform.Name = NumForm Then

                        Return True
                    End If
                End If

                I = I + 1
                If I > UBound(MdiFrmPrinc.MdiChildren) Then
                    Exit Do
                End If

            Loop

            Return False
        Catch
        End Try

    End Function
    ''' <summary>
    ''' Loads and runs plug-in IndexPrg while a wait form is shown. The order matters: load the
    ''' assembly, create the instance, Initialize with objHost, and then InizializzaPlugin with the
    ''' shared globals. A False from InizializzaPlugin or an exception there returns False.
    ''' Otherwise the form from ScambioForms is used for the action. Only "APRI", "PROGRAMMAZIONE"
    ''' and "LEGGI" call Execute; any other action runs nothing and returns True.
    ''' </summary>
    Public Function RunUnTillFinished(ByVal IndexPrg As Integer, ByVal TipoAzione As String, ByVal ParametriAzione As String) As Boolean
        Dim FormPassaggioImpostazioniPlugIn As Form
        Dim FrmWaitObj As New FrmWait
        FrmWaitObj.WindowState = FormWindowState.Normal
        FormPassaggioImpostazioniPlugIn = New Form

        Dim TmpFlagErrore As Boolean = False

        FrmWaitObj.inizializza(LeggiStr(300, nometab))
        FrmWaitObj.Show()
        FrmWaitObj.Refresh()
        Try
            FrmWaitObj.Focus()
        Catch ex As Exception

        End Try
        ' These three calls are outside any Try, so a bad FilePosition or a failing constructor or
        ' Initialize throws to the caller with the wait form still open.
        System.Reflection.Assembly.LoadFrom(ListaPrg(IndexPrg).FilePosition)
        objPlugIn = ListaPrg(IndexPrg).CreateInstance(objPlugIn)
        objPlugIn.Initialize(objHost)

        Try
            If Not objPlugIn.InizializzaPlugin(DirPrinc, DirPlugIns, DirPlugInSelected, DirFirmwares, DirFileCfg, lingua, Nomefirmware, Superutente, ComPort, VerificaSeSalva, UserName, "", "", ListaPrg, ListaFrm) Then
                FrmWaitObj.Dispose()
                Return False
            End If

            ' The form starts as a blank Form and is replaced by the plug-in's form only after
            ' InizializzaPlugin succeeds.
            FormPassaggioImpostazioniPlugIn = objPlugIn.ScambioForms

        Catch ex As Exception
            MessageBox.Show("Error performing calculation. Please ensure you have entered two integers in to the textboxes.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            FrmWaitObj.Dispose()
            Return False
        End Try
        FrmWaitObj.Dispose()

        Try

        Catch EX As Exception

        End Try

        Select Case TipoAzione
            ' "APRI" and "LEGGI" hide this window while the plug-in's form is shown modally, and
            ' "PROGRAMMAZIONE" only executes. An exception in any branch only sets the error flag,
            ' so the window is always made visible again below.
            Case "APRI"
                Try
                    objPlugIn.Execute(TipoAzione, ParametriAzione)
                    Me.Visible = False
                    FormPassaggioImpostazioniPlugIn.ShowDialog()
                Catch ex As Exception
                    TmpFlagErrore = True
                End Try
            Case "PROGRAMMAZIONE"
                Try
                    objPlugIn.Execute(TipoAzione, ParametriAzione)

                Catch ex As Exception
                    TmpFlagErrore = True
                End Try
            Case "LEGGI"
                Try
                    objPlugIn.Execute(TipoAzione, ParametriAzione)

                    Me.Visible = False
                    FormPassaggioImpostazioniPlugIn.ShowDialog()
                Catch ex As Exception
                    TmpFlagErrore = True
                End Try
        End Select
        Me.Visible = True
        If TmpFlagErrore Then
            Return False
        End If
        Return True

    End Function
    ''' <summary>
    ''' Reports whether another program lists the same firmware id as position FirmAtt of program
    ''' PlugAtt and has a larger last character in its ProgrammerName. For example, names ending in
    ''' 2 and 3 give 3 &gt; 2, so True. The program compares equal with itself and never triggers.
    ''' Every ProgrammerName reached must end in a digit, or CInt throws.
    ''' </summary>
    Public Function ControllaPlugPiuRecenti(ByVal PlugAtt As Long, ByVal FirmAtt As Long) As Boolean
        Dim Indice1, indice2 As Long

        For Indice1 = 0 To ListaPrg.Count - 1
            For indice2 = 0 To ListaPrg(Indice1).FirmwareList.Count - 1
                If ListaPrg(Indice1).FirmwareList(indice2) = ListaPrg(PlugAtt).FirmwareList(FirmAtt) Then
                    If CInt(Microsoft.VisualBasic.Right(ListaPrg(Indice1).ProgrammerName, 1)) > CInt(Microsoft.VisualBasic.Right(ListaPrg(PlugAtt).ProgrammerName, 1)) Then
                        Return True
                    End If
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs what a node's Tag points at. A two-part Tag calls EseguiPlugin with the program index
    ''' and firmware position. A one-part Tag calls EseguiPluginDiretto, but only for a
    ''' DirectExecute program, with a wait form shown. The tree is disabled during the call and
    ''' re-enabled on every exit path. A one-part Tag on a program that is not DirectExecute runs
    ''' nothing and still returns True.
    ''' </summary>
    Public Function RunPlugindaTreeView(ByVal nodoPass As TreeNode) As Boolean
        Dim FrmWait1 As New FrmWait
        Dim sstmp() As String = Split(CStr(nodoPass.Tag), ",")
        Dim IndiceFirm, Indice1 As Integer
        If Not sstmp.Length <= 1 Then

            IndiceFirm = CInt(sstmp(1))
            If nodoPass.Tag <> "" Then
                Me.TreeView1.Enabled = False
                Me.TreeView1.Refresh()
                Indice1 = CInt(sstmp(0))

                Try
                    If Not EseguiPlugin(Indice1, IndiceFirm, "APRI", "") Then
                        Me.TreeView1.Enabled = True
                        Return False
                    End If
                Catch ex As Exception
                    Me.TreeView1.Enabled = True
                    Return False
                End Try

                Me.TreeView1.Enabled = True
            End If
        Else

            Indice1 = CInt(sstmp(0))
            If ListaPrg(Indice1).DirectExecute Then

                FrmWait1.Label1.Text = LeggiStr(300, nometab)
                FrmWait1.Show()
                FrmWait1.Refresh()
                Me.TreeView1.Enabled = False
                Try
                    If Not EseguiPluginDiretto(Indice1, "APRI", "") Then
                        Me.TreeView1.Enabled = True
                        FrmWait1.Dispose()
                        Return False
                    End If
                Catch ex As Exception
                    Me.TreeView1.Enabled = True
                    FrmWait1.Dispose()
                    Return False
                End Try
                FrmWait1.Refresh()
                Me.TreeView1.Enabled = True
                FrmWait1.Dispose()
                FrmWait1 = Nothing
            End If

        End If
        Return True

    End Function

    ''' <summary>
    ''' Disposes every MDI child except those named FrmMain and FrmPuls. Disposing removes a form
    ''' from MdiChildren and shifts the rest, so the scan restarts at 0 after each one, while kept
    ''' forms are stepped over.
    ''' </summary>
    Private Sub CloseChildForm()


        Dim Index As Integer = 0
retry:
        If MdiFrmPrinc.MdiChildren.Length = 0 Then Exit Sub
        If MdiFrmPrinc.MdiChildren(Index).Name <> "FrmMain" And MdiFrmPrinc.MdiChildren(Index).Name <> "FrmPuls" Then

            MdiFrmPrinc.MdiChildren(Index).Visible = False
            MdiFrmPrinc.MdiChildren(Index).Refresh()
            MdiFrmPrinc.MdiChildren(Index).Dispose()
            Index = 0
        Else
            Index = Index + 1
        End If
        If Index < MdiFrmPrinc.MdiChildren.Length Then GoTo retry

    End Sub

    ''' <summary>
    ''' Only top-level node texts are compared, not nested groups.
    ''' </summary>
    Private Function ControllaSePresenteSottoDirectoryInTreeview(ByVal UnderKey As String) As Boolean
        Dim sstmp As String
        Dim Indice As Integer

        For Indice = 0 To TreeView1.Nodes.Count - 1
            sstmp = CType(TreeView1.Nodes.Item(Indice), TreeNode).Text

            If sstmp = UnderKey Then
                Return True

            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Lets the user pick a .WARD file, copies it into a fresh temp file, then opens and validates
    ''' it as a DataSet. On success the previous temp file is deleted, the globals point at the new
    ''' data and the index form opens. On failure the previous temp name is restored and a message
    ''' is shown.
    ''' </summary>
    Private Sub ApriFileDaDialogo()
        Dim form As New FrmIndiceTabella
        Dim sstmp As String
        Dim ds As DataSet


        CloseAllChild()


        OpenFileDialog1.InitialDirectory = DirFileCfg
        OpenFileDialog1.Title = LeggiStr(230, nometab)
        OpenFileDialog1.Filter = "Ward Files (*.WARD)|*.WARD"
        OpenFileDialog1.DefaultExt = ".WARD"
        OpenFileDialog1.FileName = "*.WARD"

        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.RestoreDirectory = True


        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The old temp path is kept so it can be deleted on success or restored on failure.
        sstmp = NomeFileGlCfgTemp

        ' The global is switched before validation because ClsConf works on the new temp copy. The
        ' Closed handler deletes whichever name this holds when the form closes.
        NomeFileGlCfgTemp = System.IO.Path.GetTempFileName
        NomeFileConfigurazioneTmp = NomeFileGlCfgTemp
        ClsConf.CopiaTemporaneoInOriginale(OpenFileDialog1.FileName, NomeFileConfigurazioneTmp, False)


        ds = New DataSet
        If ClsConf.ApriDB(NomeFileConfigurazioneTmp, ds) Then
            If ClsConf.ControllaFileConfigurazione(ds) Then
                dsGlobal = ds
                IO.File.Delete(sstmp)
                NomeFileConfigurazione = OpenFileDialog1.FileName
                ApriModuloDaFormLista(dsGlobal)
            Else
                NomeFileGlCfgTemp = sstmp
                MessageBox.Show(LeggiStr(302, nometab), "", MessageBoxButtons.OK)
            End If
        Else
            NomeFileGlCfgTemp = sstmp
            MessageBox.Show(LeggiStr(302, nometab), "", MessageBoxButtons.OK)
        End If

        form = Nothing

    End Sub
    ''' <summary>
    ''' Hides and resizes the form only when ControllaSeAperto finds no open child with that Name,
    ''' and otherwise returns it unchanged. After an exception it reports through ControllaErrori
    ''' and returns Nothing.
    ''' </summary>
    Private Function DimensionaForm(ByRef frmpass As Form) As Form
        Try
            If Not ControllaSeAperto(frmpass.Name) Then
                frmpass.Hide()
                frmpass.Top = 0
                frmpass.Left = 0
                frmpass.Width = AdattaHeightEWidth(MdiFrmPrinc.Width - MdiFrmPrinc.TreeView1.Width - MdiFrmPrinc.Splitter1.Width - 20)
                frmpass.Height = AdattaHeightEWidth(MdiFrmPrinc.Height - MdiFrmPrinc.ToolBar1.Height - 65)

            End If
            Return frmpass
        Catch
            ControllaErrori("Function DimensionaForm of Module GestForm")
        End Try

    End Function
    Private Sub ApriModuloDaFormLista(ByRef ds As DataSet)
        Dim form As New FrmIndiceTabella
        ' The list form is shown modally only when inizializza accepts the DataSet and
        ' ListaCassetti.
        If form.inizializza(ds, ListaCassetti) = True Then
            form.ShowDialog()
        End If

    End Sub


    ''' <summary>
    ''' A click on a leaf runs its entry, and a click on a node with children toggles expand or
    ''' collapse. A run that reports failure shows a message and clears the stored structure through
    ''' CancellaStrutturaPlugFirm. An exception also rebuilds the structure and tree through
    ''' RicaricaStruttETree. The Enabled check ignores clicks while the form is disabled.
    ''' </summary>
    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        Dim objCurrNode As TreeNode
        objCurrNode = Me.TreeView1.GetNodeAt(e.X, e.Y)
        If IsNothing(objCurrNode) Then Exit Sub
        If Not Me.Enabled Then Exit Sub

        Try

            If objCurrNode.Nodes.Count = 0 Then
                If Not RunPlugindaTreeView(objCurrNode) Then
                    MessageBox.Show(LeggiStr(60, nometab), "", MessageBoxButtons.OK)
                    CancellaStrutturaPlugFirm(DirPrinc)
                    Exit Sub
                End If
            Else
                If Not objCurrNode.IsExpanded Then
                    objCurrNode.Expand()
                Else
                    objCurrNode.Collapse()
                End If

            End If
        Catch ex As Exception
            CancellaStrutturaPlugFirm(DirPrinc)
            RicaricaStruttETree()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the description of the program under the pointer, using the first Tag part for both
    ''' Tag forms. For Superutente = 0, hovering a firmware leaf sets the tooltip to the
    ''' ProgrammerName, and an untagged node clears it while LblDescr keeps its last text.
    ''' </summary>
    Private Sub TreeView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove

        Dim objCurrNode As TreeNode
        Dim itmp As Integer

        objCurrNode = Me.TreeView1.GetNodeAt(e.X, e.Y)
        If IsNothing(objCurrNode) Then Exit Sub
        If Me.TreeView1.Nodes.Count = 0 Then
            Exit Sub
        End If

        If Not IsNothing(objCurrNode.Tag) Then
            Dim stmp() As String = Split(CStr(objCurrNode.Tag), ",")
            If stmp.Length = 1 Then
                itmp = CInt(stmp(0))
                LblDescr.Text = ListaPrg(itmp).Descrizione

            ElseIf stmp.Length > 1 Then
                itmp = CInt(stmp(0))
                LblDescr.Text = ListaPrg(itmp).Descrizione
                If Superutente = 0 Then
                    ToolTip1.SetToolTip(Me.TreeView1, ListaPrg(itmp).ProgrammerName)
                End If

            Else

                LblDescr.Text = " "
            End If

        Else
            If Superutente = 0 Then
                ToolTip1.SetToolTip(Me.TreeView1, "")

            End If


        End If
    End Sub

    ''' <summary>
    ''' Enter runs the selected node, but its result is ignored, so unlike a mouse click a failure
    ''' shows no message and the structure is not cleared.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        If Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Only a plug-in or firmware node carries a tag to run.
                If Not IsNothing(TreeView1.SelectedNode) AndAlso Not IsNothing(TreeView1.SelectedNode.Tag) Then RunPlugindaTreeView(TreeView1.SelectedNode)
        End Select


    End Sub
    ''' <summary>
    ''' Stretches Bm_Source over the area right of the panel and below the toolbar. For example,
    ''' 1024x768 with a 200-wide panel, a 3-wide splitter and a 28-high toolbar gives 811x690. A
    ''' size the Bitmap constructor rejects, such as zero or negative when the form is very small,
    ''' is ignored and the previous Bm_Final stays. EnCrea blocks this until Load.
    ''' </summary>
    Private Sub SettaDimensioniBackGroundImage()
        If EnCrea = False Then Exit Sub
        Dim Width As Integer = Me.Width - Panel1.Width - Splitter1.Width - 10
        Dim Height As Integer = Me.Height - ToolBar1.Height - 50
        Try
            Bm_Final = New Bitmap(Bm_Source, Width, Height)
        Catch ex As Exception

        End Try
        Me.BackgroundImage = Bm_Final
    End Sub

    Private Sub FrmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SettaDimensioniBackGroundImage()
    End Sub
    ''' <summary>
    ''' Moving the splitter changes the free area, so the picture is rescaled too.
    ''' </summary>
    Private Sub Splitter1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.Move
        SettaDimensioniBackGroundImage()
    End Sub

    Private Sub MnuApri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuApri.Click
        ApriFileDaDialogo()
    End Sub


    ''' <summary>
    ''' Disposes the MDI parent and then ends the process at once with End, so nothing after this
    ''' line runs.
    ''' </summary>
    Private Sub MnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuExit.Click
        MdiFrmPrinc.Dispose(True)
        MdiFrmPrinc = Nothing
        End
    End Sub

    Private Sub MnuLingua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLingua.Click
        Dim frmimpostPorteSeriali As New FrmLng

        ' ApriFormChild returns an already open FrmLng if there is one, so the new instance may be
        ' dropped.
        frmimpostPorteSeriali = ApriFormChild(frmimpostPorteSeriali)

    End Sub

    Private Sub MnuSeriali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSeriali.Click
        Me.Cursor = Cursors.Default
        Dim frmimpostPorteSeriali As New FrmCom

        Frmimpostporteseriali = ApriFormChild(frmimpostPorteSeriali)

    End Sub

    ''' <summary>
    ''' Unlike the other menus, this skips ApriFormChild, so each click opens another FrmImpostGen
    ''' even if one is open. It is sized with the same formula.
    ''' </summary>
    Private Sub MnuGenerali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGenerali.Click
        Dim frmimpostGen As New FrmImpostGen


        Me.Cursor = Cursors.Default

        frmimpostGen.MdiParent = MdiFrmPrinc
        frmimpostGen.inizializza(MdiFrmPrinc)
        frmimpostGen.StartPosition = FormStartPosition.Manual
        frmimpostGen.Top = 0
        frmimpostGen.Left = 0
        frmimpostGen.Width = AdattaHeightEWidth(MdiFrmPrinc.Width - MdiFrmPrinc.TreeView1.Width - MdiFrmPrinc.Splitter1.Width - 20)
        frmimpostGen.Height = AdattaHeightEWidth(MdiFrmPrinc.Height - MdiFrmPrinc.ToolBar1.Height - 65)
        frmimpostGen.visible = True
        frmimpostGen.Focus()

    End Sub
    ''' <summary>
    ''' Clears the stored plug-in and firmware structure, writes it again with a throwaway TextBox,
    ''' and reloads the tree through CaricaTreeview. Any failure shows an error message and leaves
    ''' the tree expanded.
    ''' </summary>
    Private Sub MnuReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuReset.Click
        'Resetta i menu
        Try
            TreeView1.CollapseAll()
            Me.Cursor = Cursors.WaitCursor
            CancellaStrutturaPlugFirm(DirPrinc)

            ScriviLeggiStrutturaPlugFirm(DirPrinc, True, New TextBox)
            CaricaTreeview()
            Me.Cursor = Cursors.Default
            TreeView1.ExpandAll()

        Catch ex As Exception

            MessageBox.Show(LeggiStr(50, "PagErrori"), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TreeView1.ExpandAll()
        End Try

    End Sub


    Private Sub MnuLettura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLettura.Click
        Dim frmApparato As New FrmApparato


        frmApparato = ApriFormChild(frmApparato)

    End Sub

    Private Sub MnuGuida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuida.Click
        ' Sending F1 lets HelpProvider1 open the topic bound in inizializza.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub MnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAbout.Click
        Dim form As New frmAbout
        form.ShowDialog()
    End Sub

    Private Sub MnuDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDebug.Click
        Dim form As New FrmDEB
        form.inizializza()
        form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Warns when the screen is smaller than 800x600, then allows background scaling and draws it
    ''' once.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MonitorRect As Rectangle
        MonitorRect = Screen.GetBounds(Me)
        If MonitorRect.Width < 800 Or MonitorRect.Height < 600 Then
            MessageBox.Show(LeggiStr(500, nometab), LeggiStr(501, nometab), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        EnCrea = True
        SettaDimensioniBackGroundImage()
    End Sub
    ''' <summary>
    ''' Stays False until Load, so Resize events that come earlier do not build the background.
    ''' </summary>
    Dim EnCrea As Boolean = False
    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub


    ''' <summary>
    ''' Plug-in instance created by the last RunUnTillFinished call and replaced on each call.
    ''' </summary>
    Dim objPlugIn As ClsGlobalInterfaces.IPlugin
    Dim tmp1 As ClsGlobalInterfaces
End Class
