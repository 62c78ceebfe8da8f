' Runs the plugin's main MDI window. It sets the menu and toolbar text, builds a navigation tree
' from the CfgTreeMenu rows, opens child pages through ApriForm, and handles opening, importing,
' saving and deleting .WARD configuration files. Load calls inizializza first and only then sets
' EnCrea and loads the background, so the Resize events raised while inizializza waits for
' maximization do not try to scale a bitmap that does not exist yet. File handling works on a
' temporary copy: ApriFileDaDialogo copies the chosen file into a temp file that becomes
' NomeFileConfigurazioneTmp and loads it into dsGlobal, and SalvaFile refills dsGlobal, writes it
' to that temp file and copies it over NomeFileConfigurazione. The toolbar dispatches on each
' button's ImageIndex, so the order of images in ImageList1 decides which action each button runs.
Partial Public Class MdiFrm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Program.AssegnaHelpAForm(Me, GestForm.FormNumber.ConstFrmMdiFrmPrinc)

    End Sub

    ''' <summary>
    ''' Second argument to LeggiStr for every menu caption set in inizializza.
    ''' </summary>
    Const nometab As String = "PagMenu"
    ''' <summary>
    ''' Second argument to LeggiStr for toolbar tooltips, dialog titles, message boxes, status bar
    ''' labels and the window title.
    ''' </summary>
    Const nometabpag As String = "PagFrmPrinc"

    Dim Inizializzato As Boolean
    ''' <summary>
    ''' When False, TreeListForm_MouseDown ignores clicks; inizializza sets it True and OrdinaTree
    ''' clears it only while it changes the sort flag.
    ''' </summary>
    Dim Selected As Boolean
    ''' <summary>
    ''' Gates SettaDimensioniBackGroundImage; it stays False until MdiFrm_Load has finished
    ''' inizializza, so resizes before that point do nothing.
    ''' </summary>
    Dim EnCrea As Boolean = False
    ''' <summary>
    ''' Unscaled background picture loaded by modificaimmaginesfondo; every rescale starts again
    ''' from it rather than from the last scaled copy.
    ''' </summary>
    Dim Bm_Source As Bitmap
    ''' <summary>
    ''' Last scaled copy of Bm_Source, assigned as BackgroundImage; it keeps its previous value when
    ''' a rescale fails.
    ''' </summary>
    Dim Bm_Final As Bitmap
    Public RedimPict As Boolean

    ''' <summary>
    ''' Result of SalvaFile: SalvaOK on success, SalvaNO when writing or copying failed,
    ''' SalvaAnnulla when the user cancelled the dialog or refused to overwrite; the toolbar and
    ''' menu handlers show message 21 for SalvaNO and 28 for SalvaAnnulla.
    ''' </summary>
    Private Enum RispostaSalva As Integer
        SalvaOK
        SalvaNO
        SalvaAnnulla
    End Enum

    Private Enum Barra As Integer
        StatoAtt
        FirmwareAtt
        PlugInAtt
        UtenteAtt
    End Enum

    ''' <summary>
    ''' Order matters: inizializza runs while EnCrea is still False, then EnCrea is set so the
    ''' modificaimmaginesfondo call below actually scales and assigns the background.
    ''' </summary>
    Private Sub MdiFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        inizializza()

        EnCrea = True

        Dim estens As String
        Dim nome As String
        Dim dir As String

        ' The background folder comes from the ini file name without its extension; for
        ' nomefileini = "abc.ini", estens is ".ini", nome is "abc" and dir is DirCorrente &
        ' "PlugFr\abc\".
        estens = System.IO.Path.GetExtension(nomefileini)
        nome = nomefileini.Substring(0, nomefileini.Length - estens.Length)
        dir = DirCorrente & "PlugFr\" & nome & "\"

        modificaimmaginesfondo(dir & "product.gif")
    End Sub

    ''' <summary>
    ''' Refreshes a child each time it is activated after the first time, and shows the print button
    ''' for children that report TablePrintable.
    ''' </summary>
    Private Sub MdiFrm_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.MdiChildActivate

        ' Declared as Object so GiaAttivato, Tag and TablePrintable are resolved at run time; a
        ' child without these members, or no active child at all, raises an exception that the Try
        ' blocks below absorb.
        Dim frm As Object
        frm = Me.ActiveMdiChild
        Try
            ' The first activation only marks the child; later activations call ApriForm again
            ' with the child's Tag through AggiornaSoloQuestaFineatra.
            If frm.GiaAttivato = False Then
                frm.GiaAttivato = True
            Else
                Me.AggiornaSoloQuestaFineatra(CStr(frm.Tag))
            End If
        Catch ex As Exception
        End Try
        Try
            ' Any failure to read TablePrintable hides toolbar button 8 (the button given image
            ' 5); a False value leaves its visibility as it was.
            If frm.TablePrintable = True Then
                ToolBar1.Buttons(8).Visible = True
            End If
        Catch
            ToolBar1.Buttons(8).Visible = False
        End Try
    End Sub

    Private Sub MdiFrm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        ' All steps share one Try, so if the first Delete throws, the second Delete and the reset
        ' of NomeFileConfigurazione are skipped.
        Try
            'Elimina gli oggetti creati
            ClsConf = Nothing

            System.IO.File.Delete(NomeFileCfgTemp)
            System.IO.File.Delete(NomeFileConfigurazioneTmp)
            NomeFileConfigurazione = ""
        Catch Ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closing is cancelled when the user answers Cancel to message 50; MdiFrm_Closed, which
    ''' deletes the temp files, runs only when the close goes ahead.
    ''' </summary>
    Private Sub MdiFrm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles MyBase.Closing
        If MessageBox.Show(LeggiStr(50, nometabpag), LeggiStr(151, nometabpag), MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = _
        DialogResult.Cancel Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Prepares the whole window in order: status bar, captions, toolbar and tree images, the
    ''' navigation tree and the title. It then waits for the window to be maximized and opens the
    ''' start-up pages. Superutente, DebugMode, VerificaSeSalva and TipoEsecuzioneAutoStart decide
    ''' which items are visible or enabled and which forms open.
    ''' </summary>
    Sub inizializza()

        Selected = True

        NomeFileConfigurazione = ""

        AggiornaBarra()

        '----------------- Verifico che lo user possa rendere definitivo o meno un cassetto -------------
        ControllaSeAbilitati(ToolBar1)
        '-----------------------------------------------------------------------------------------------

        '----------------------- Aggiorno le voci delle label e men?
        MnuFile.Text = LeggiStr(100, nometab) 'Menu File
        MnuNew.Text = LeggiStr(0, nometab)
        MnuOpen.Text = LeggiStr(1, nometab)
        ' With Superutente 0 the import item is hidden and disabled, matching
        ' ControllaSeAbilitati, which hides toolbar button 3 in the same case.
        If Superutente = 0 Then
            MnuImpCfg.Visible = False
            MnuImpCfg.Enabled = False
        Else
            MnuImpCfg.Visible = True
            MnuImpCfg.Enabled = True
            MnuImpCfg.Text = LeggiStr(2, nometab)
        End If
        MenuItem1.Text = LeggiStr(3, nometab)
        MnuNewCfg.Text = LeggiStr(4, nometab)
        MnuOpenCfg.Text = LeggiStr(5, nometab)
        MnuSave.Text = LeggiStr(6, nometab)
        MnuSaveName.Text = LeggiStr(7, nometab)
        MnuClone.Text = LeggiStr(8, nometab)
        MnuCancCfg.Text = LeggiStr(9, nometab)
        MenuItem2.Text = LeggiStr(10, nometab)
        MnuClose.Text = LeggiStr(11, nometab)
        MnuExit.Text = LeggiStr(12, nometab)

        MnuFirmware.Text = LeggiStr(80, nometab)
        MnuFirmList.Text = LeggiStr(81, nometab)

        MnuOption.Text = LeggiStr(102, nometab)
        MnuFrontType.Text = LeggiStr(70, nometab)

        MnuFin.Text = LeggiStr(180, nometab)
        MnuListPage.Text = LeggiStr(181, nometab)
        MnuCloseAll.Text = LeggiStr(182, nometab)
        MenuItem3.Text = LeggiStr(183, nometab)
        MnuSovrap.Text = LeggiStr(184, nometab)
        MnuOriz.Text = LeggiStr(185, nometab)
        MnuVertical.Text = LeggiStr(186, nometab)
        MnuDispIcon.Text = LeggiStr(187, nometab)

        MnuPrint.Text = LeggiStr(190, nometab)
        MnuTableList.Text = LeggiStr(191, nometab)

        MnuHelp.Text = LeggiStr(101, nometab) 'Menu Aiuto
        MnuGuida.Text = LeggiStr(50, nometab)
        MnuAbout.Text = LeggiStr(53, nometab)

        ' These four items are hidden here regardless of Superutente.
        MnuOpenCfg.Visible = False
        MnuNewCfg.Visible = False
        MnuClone.Visible = False
        MnuCancCfg.Visible = False

        '--------------------------- Aggiorno le immagini dei bottoni della toolbar
        ImageList1.Images.Clear()

        ' Images are added in a fixed order, so positions 0 to 5 match the ImageIndex values set
        ' on the buttons below and the Case values in ToolBar1_ButtonClick; a failed load adds a
        ' blank 16x16 bitmap instead, which keeps every later index in place.
        Try
            ImageList1.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\new2.ico")))
        Catch
            ImageList1.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageList1.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\Open.ico")))
        Catch
            ImageList1.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageList1.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\Disk6.ico")))
        Catch
            ImageList1.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageList1.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\ndpsetup.ico")))
        Catch
            ImageList1.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageList1.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\close.ico")))
        Catch
            ImageList1.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImageList1.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\Print.ico")))
        Catch
            ImageList1.Images.Add(New Bitmap(16, 16))
        End Try

        ' Button index and image index part ways at button 8, which gets image 5, so clicking it
        ' runs Case 5 in ToolBar1_ButtonClick. Buttons 5 to 7 get no index here; any button whose
        ' ImageIndex matches none of 0 to 5 reaches Case Else, which shows FrmPuls.
        ToolBar1.Buttons(0).ImageIndex = 0
        ToolBar1.Buttons(0).ToolTipText = LeggiStr(0, nometabpag) 'toolTip
        ToolBar1.Buttons(1).ImageIndex = 1
        ToolBar1.Buttons(1).ToolTipText = LeggiStr(1, nometabpag) 'toolTip
        ToolBar1.Buttons(2).ImageIndex = 2
        ToolBar1.Buttons(2).ToolTipText = LeggiStr(2, nometabpag) 'toolTip
        ToolBar1.Buttons(3).ImageIndex = 3
        ToolBar1.Buttons(3).ToolTipText = LeggiStr(3, nometabpag) 'toolTip
        ToolBar1.Buttons(4).ImageIndex = 4
        ToolBar1.Buttons(4).ToolTipText = LeggiStr(5, nometabpag)
        ToolBar1.Buttons(8).ImageIndex = 5 'toolStamp
        ToolBar1.Buttons(8).ToolTipText = LeggiStr(6, nometabpag)

        ' Button 6 is shown only in DebugMode.
        If DebugMode Then
            ToolBar1.Buttons(6).Visible = True
        Else
            ToolBar1.Buttons(6).Visible = False
        End If

        '------------------------ icone per il treevieew 
        ImgLstMenu.Images.Clear()

        ' The order sets the tree icons used by CaricaTreeListFormDaDB: 0 for a group node, 1 for
        ' a selected group node, 2 for every page node.
        Try
            ImgLstMenu.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\fldclosedXp.ico")))
        Catch
            ImgLstMenu.Images.Add(New Bitmap(16, 16))
        End Try
        Try
            ImgLstMenu.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\fldopenXp.ico")))
        Catch
            ImgLstMenu.Images.Add(New Bitmap(16, 16))
        End Try

        Try
            ImgLstMenu.Images.Add(New Bitmap(Bitmap.FromFile(DirCorrente & "img\Form.ico")))
        Catch
            ImgLstMenu.Images.Add(New Bitmap(16, 16))
        End Try

        '----------------------- Aggiorno le voci delle label e men? 

        LabelTitleTree.Text = LeggiStr(4, nometabpag)

        '----------------------- Se non posso salvare lo imposto
        If VerificaSeSalva = 0 Then
            ' When VerificaSeSalva is 0, both save menu items and toolbar button 2 (image 2, which
            ' runs SalvaFile) are disabled, so these controls cannot start a save.
            MnuSave.Enabled = False
            MnuSaveName.Enabled = False
            ToolBar1.Buttons(2).Enabled = False
        End If

        '---------------- Creo il treelistform
        CaricaTreeListFormDaDB()

        '---------------- Creo il messaggio di stato
        AggiornaMessStato(TreeListForm.Nodes(0).Text & "  ")

        ' Called with an empty prefix, so the title starts with a space followed by label 102.
        AggiornaTitoloDaCfg("", cf)

        '--------------------------------------------------------------------------
        '                 Gestisco il nome file da aprire per default 
        '--------------------------------------------------------------------------
        Me.Visible = True

        ' Keeps processing window messages until WindowState becomes Maximized; only then are the
        ' start-up pages below opened.
        Do Until Me.WindowState = FormWindowState.Maximized
            System.Windows.Forms.Application.DoEvents()
        Loop

        '--------------------------------------------------------------------------

        If NomeFileConfigurazione <> "" Then

            ' With a configuration name set, form 29 opens first, then form 31 when
            ' TipoEsecuzioneAutoStart is 0 or 1.
            ApriForm(29, 0, 0, 0, True, False)

            If TipoEsecuzioneAutoStart = 1 Then
                ApriForm(31, 0, 0, 0, True, False)
            ElseIf TipoEsecuzioneAutoStart = 0 Then
                ApriForm(31, 0, 0, 0, True, False)
            End If

        End If
        ' Value 2 opens form 33 whether or not a configuration name is set.
        If TipoEsecuzioneAutoStart = 2 Then
            ApriForm(33, 0, 0, 0, True, False)
        End If

        '----- Help
        AssegnaHelp(Me, HelpProvider1, "MDIPrincipale.htm")

        ' Restores the normal cursor in case a step above left a wait cursor.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads the picture into Bm_Source and rescales it at once, after converting the path
    ''' separators to the platform's own. There is no exception handling here, so a missing or
    ''' unreadable file propagates to the caller.
    ''' </summary>
    Sub modificaimmaginesfondo(ByVal nomefile As String)
        Bm_Source = New Bitmap(Bitmap.FromFile(nomefile.Replace("\", IO.Path.DirectorySeparatorChar)))

        SettaDimensioniBackGroundImage()
    End Sub

    ''' <summary>
    ''' Builds the caption as StrAnteriore, a space, label 102, nomecassetto in single quotes, label
    ''' 103, the IDCassetto value, four spaces and NomeFileConfigurazione; with no file name the
    ''' title ends in four spaces.
    ''' </summary>
    Sub AggiornaTitoloDaCfg(ByVal StrAnteriore As String, ByVal Cfg As Parametri_Radio_Cassetto)
        AggiornaTitoloMDi(StrAnteriore & " " & LeggiStr(102, nometabpag) & " : '" & Cfg.ParCass.nomecassetto & "'" & LeggiStr(103, nometabpag) & " : " & Cfg.ParCass.IDCassetto.value & "    " & NomeFileConfigurazione)
    End Sub

    'Aggiorna gli elementi della Caption di MDI
    Sub AggiornaTitoloMDi(ByVal Titolo As String)
        Me.Text = Titolo

    End Sub

    'Aggiorna gli elementi della status bar
    Sub AggiornaBarra()

        'Personale
        LblUT.Text = LeggiStr(82, nometabpag) & " : " & UserName & "   "

        'Il numero del plugin ,va fatta un'assegnazione globle della variabile
        'perch? ameno che non serve poi mi va bene cosi .
        LblPlug.Text = LeggiStr(81, nometabpag) & " : " & "9SW0YWW" & Format(4, "0") & "   "
        ' Shows the current Nomefirmware, so it must run again whenever that global changes, as
        ' ApriModuloDaFormLista and MnuFirmList_Click do.
        LblFirm.Text = LeggiStr(80, nometabpag) & " : " & Nomefirmware & "   "

        ' Every status-bar refresh also clears the status message.
        AggiornaMessStato("")

    End Sub

    ''' <summary>
    ''' Single place that writes the status text; callers mostly pass a tree node's text followed by
    ''' spaces.
    ''' </summary>
    Sub AggiornaMessStato(ByVal testo$)
        LblStato.Text = testo

    End Sub

    'Aggiorna tutte le finestre child
    Sub AggiornaFinestre()

        ' Walks the MDI children of MdiFrmPrinc by index and calls ApriForm again for each one's
        ' Tag with both flags False, skipping the three fixed forms. The length is read again on
        ' every pass; for children FrmPuls, A and B, i goes 0 (skip), 1 (A), 2 (B), then 3 exceeds
        ' the last index 2 and the loop ends. A Tag that CInt cannot convert raises an exception
        ' here, unlike in AggiornaFinestreEccetto.
        Dim i As Integer
        i = 0
        Do
            ' An empty collection ends the loop at once, before MdiChildren(0) is read.
            If MdiFrmPrinc.MdiChildren.Length <> 0 Then

                Select Case MdiFrmPrinc.MdiChildren(i).Name

                    Case "MdiFrmPrinc", "FrmPuls", "FrmProgrammaz"
                        i = i + 1

                    Case Else
                        ApriForm(CInt(MdiFrmPrinc.MdiChildren(i).Tag), 0, 0, 0, False, False)
                        i = i + 1
                End Select

                If i > MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Do

            Else
                Exit Do

            End If

        Loop

    End Sub

    ''' <summary>
    ''' Tag holds the page number stored on the child; CLng fails on an empty or non-numeric Tag,
    ''' which MdiFrm_MdiChildActivate absorbs.
    ''' </summary>
    Sub AggiornaSoloQuestaFineatra(ByVal TagFrm As String)

        ApriForm(CLng(TagFrm), 0, 0, 0, False, False)

    End Sub

    ''' <summary>
    ''' Same walk as AggiornaFinestre, but the form whose Name equals nomefrm is also skipped, and
    ''' each ApriForm call sits in its own Try, so one failing child does not stop the others.
    ''' </summary>
    Sub AggiornaFinestreEccetto(ByVal nomefrm As String)
        '----------
        ' SPIEGAZIONE
        'passando il nome della form sotto forma di stringa 
        'aggiorno tutte le form eccetto quella specificata

        Dim i As Integer
        i = 0
        Do
            If MdiFrmPrinc.MdiChildren.Length <> 0 Then

                Select Case MdiFrmPrinc.MdiChildren(i).Name

                    Case "MdiFrmPrinc", "FrmPuls", "FrmProgrammaz", nomefrm
                        i = i + 1

                    Case Else
                        Try
                            ApriForm(CInt(MdiFrmPrinc.MdiChildren(i).Tag), 0, 0, 0, False, False)
                        Catch
                        End Try
                        i = i + 1
                End Select

                If i > MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Do

            Else
                Exit Do

            End If

        Loop


    End Sub

    ''' <summary>
    ''' Closes all children, calls cf.NuovoCassetto and then reopens form 29; unlike NuovoFile it
    ''' neither asks for confirmation nor clears the file names.
    ''' </summary>
    Sub NuovoCassetto()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        CloseAllChild()

        'Setto il Plugin con tutte solo le caratteristiche comuni
        cf.NuovoCassetto()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        ApriForm(29, 0, 0, 0, True, False)

    End Sub

    ''' <summary>
    ''' Asks for confirmation with message 51 and stops on Cancel; otherwise it closes all children,
    ''' calls cf.NuovoCassetto, clears both file names and sets the title to label 100. No child
    ''' form is reopened here.
    ''' </summary>
    Sub NuovoFile()

        ' conferma qualora sia tutto vuoto
        If MessageBox.Show(LeggiStr(51, nometabpag), LeggiStr(151, nometabpag), MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
            Exit Sub
        End If


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        CloseAllChild()

        ' inizializzo 
        cf.NuovoCassetto()
        ' resetto il nome del file di configurazione
        NomeFileConfigurazione = ""
        NomeFileConfigurazioneTmp = ""
        ' resetto la caption 
        AggiornaTitoloMDi(LeggiStr(100, nometabpag))

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fits the background into the area right of the tree panel and splitter. With a 1024x768
    ''' window, a 200-pixel Panel1, a 3-pixel splitter, a 28-pixel toolbar and a 22-pixel status
    ''' panel, the target is 811x668. When the form is too small the size comes out zero or
    ''' negative, New Bitmap throws, and the previous Bm_Final is reused.
    ''' </summary>
    Private Sub SettaDimensioniBackGroundImage()
        If EnCrea Then
            Dim dimx As Integer
            Dim dimy As Integer

            dimx = Me.Width - Panel1.Width - Splitter1.Width - 10
            dimy = Me.Height - ToolBar1.Height - PanelStatusDown.Height - 50

            Try

                Bm_Final = New Bitmap(Bm_Source, dimx, dimy)
            Catch ex As Exception

            End Try
            ' Runs even after a failed rescale; before the first success Bm_Final is Nothing and
            ' the background stays empty.
            Me.BackgroundImage = Bm_Final

        End If
    End Sub

    ''' <summary>
    ''' Resizes and splitter moves both rescale; the EnCrea check inside makes early calls do
    ''' nothing.
    ''' </summary>
    Private Sub FrmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Settaggi per adattare immagini di sfondo
        SettaDimensioniBackGroundImage()
    End Sub

    Private Sub Splitter1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.Move
        SettaDimensioniBackGroundImage()

    End Sub

    ''' <summary>
    ''' Rebuilds TreeListForm from the CfgTreeMenu rows the current user may see, in Ordine order.
    ''' Rows with a Gruppo value become pages under a group node, which is created on the first row
    ''' of that group; rows without one become top-level pages. Page nodes carry NumPag as a string
    ''' Tag, which EseguiComandiDiClick acts on. inizializza and ToolBar1_ButtonClick read Nodes(0),
    ''' so the query must return at least one row.
    ''' </summary>
    Private Function CaricaTreeListFormDaDB() As Boolean

        '-------------------------------- Carico con l'id prso dalla grglia in DB
        '-------------------------------------------------------------------------

        Dim dsl As New DataSet
        Dim QryTreeList As System.Data.DataRow()
        Dim Presente As Boolean
        Dim nodoGruppo As TreeNode
        Dim nodosingolo As TreeNode

        TreeListForm.HideSelection = False
        TreeListForm.Nodes.Clear()
        ' The filter keeps enabled rows whose SuperU does not exceed the user level; with
        ' Superutente = 1 it reads "Enable <> 0 AND SuperU <=1".
        QryTreeList = rslingua.locds.Tables("CfgTreeMenu").Select("Enable <> 0 AND SuperU <=" & CStr(Superutente), "Ordine ASC")

        For i As Integer = 0 To QryTreeList.Length - 1
            If Not IsDBNull(QryTreeList(i).Item("Gruppo")) And Not IsDBNull(QryTreeList(i).Item("Gruppo")) Then

                nodoGruppo = New TreeNode
                nodoGruppo.ImageIndex = 0
                nodoGruppo.SelectedImageIndex = 1


                nodoGruppo.Text = LeggiStr(QryTreeList(i).Item("IDStrGruppo"), "ListaMenu")
                nodoGruppo.Tag = QryTreeList(i).Item("Gruppo")


                'Controllo se il gruppo ? gi? caricato
                Presente = True
                ' Presente ends True when no top-level node has this group's Tag yet, and only
                ' then is the group node added; later rows of the same group reuse the existing
                ' node.
                For j As Integer = 0 To CInt(TreeListForm.GetNodeCount(False)) - 1
                    If TreeListForm.Nodes(j).Tag = nodoGruppo.Tag Then
                        Presente = False
                        Exit For
                    End If
                Next
                If Presente = True Then
                    'Carico il gruppo all'interno del treeview
                    TreeListForm.Nodes.Add(nodoGruppo)
                End If

            End If

            ' A page node is added on every pass after any group node was ensured above, so a
            ' top-level node with a matching Tag exists before the search below runs.
            If IsDBNull(QryTreeList(i).Item("Gruppo")) = True Then

                nodosingolo = New TreeNode
                nodosingolo.ImageIndex = 2
                nodosingolo.SelectedImageIndex = 2

                nodosingolo.Text = LeggiStr(QryTreeList(i).Item("IDStringa"), "ListaMenu")
                nodosingolo.Tag = CStr(QryTreeList(i).Item("NumPag"))

                'Carico il singolo elemento all'interno del treeView
                TreeListForm.Nodes.Add(nodosingolo)


            Else

                nodosingolo = New TreeNode
                nodosingolo.ImageIndex = 2
                nodosingolo.SelectedImageIndex = 2

                nodosingolo.Text = LeggiStr(QryTreeList(i).Item("IDStringa"), "ListaMenu")
                nodosingolo.Tag = CStr(QryTreeList(i).Item("NumPag"))
                'Scorro tutti i gruppi per scovare quello da inserire l'elemenro
                For j As Integer = 0 To CInt(TreeListForm.GetNodeCount(False)) - 1
                    ' The page goes into the first top-level node whose Tag equals Gruppo, and the
                    ' search stops there.
                    If TreeListForm.Nodes(j).Tag = QryTreeList(i).Item("Gruppo") Then
                        TreeListForm.Nodes(j).Nodes.Add(nodosingolo)
                        Exit For
                    End If
                Next

            End If
        Next

        ' Always returns True.
        Return True

    End Function

    ''' <summary>
    ''' Closes all children, lets the user pick a file with extension EstensioneConfig and converts
    ''' it with ConversionOldCfgDos. On failure the user sees message 27 and cf.inizializza runs
    ''' again; on success cf.CompatibilitaGenerica runs. Form 29 opens in both cases, and an empty
    ''' file name from the dialog does nothing.
    ''' </summary>
    Private Sub ImportaConfigurazione()

        CloseAllChild()

        OpenFileDialog1.InitialDirectory = DirFileCfg
        OpenFileDialog1.Filter = " (*.0e6)|*." & EstensioneConfig
        OpenFileDialog1.DefaultExt = "*.0e6"
        OpenFileDialog1.FileName = "*.0e6"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub

        ElseIf OpenFileDialog1.FileName <> "" Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'inizializzo tutte le strutture per l'init del cassetto
            cf.inizializza()

            'Converte il file 
            If ConversionOldCfgDos(OpenFileDialog1.FileName, cf) = False Then
                MessageBox.Show(LeggiStr(27, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                System.Windows.Forms.Cursor.Current = Cursors.Default
                cf.inizializza()
            Else
                cf.CompatibilitaGenerica()
            End If

            ' The title shows the temp configuration name when one is set, otherwise label 60.
            If NomeFileConfigurazioneTmp = "" Then
                AggiornaTitoloMDi(LeggiStr(60, nometabpag))
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Else
                AggiornaTitoloMDi(NomeFileConfigurazioneTmp)
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If

            ApriForm(29, 0, 0, 0, True, False)
        End If

    End Sub

    ''' <summary>
    ''' Opens a .WARD file through a temp copy. After confirmation and closing the children, the
    ''' chosen file is copied into a new temp file that becomes NomeFileCfgTemp and
    ''' NomeFileConfigurazioneTmp and is made read-only; ClsConf then loads and validates it. Only
    ''' after validation is the previous temp file deleted and NomeFileConfigurazione changed, so a
    ''' rejected file leaves NomeFileConfigurazione and the previous temp file untouched and
    ''' restores NomeFileCfgTemp. Every path that gets past the dialog reopens form 29.
    ''' </summary>
    Private Sub ApriFileDaDialogo()
        Dim FormIndice As New FrmIndiceTabella
        Dim ds As DataSet
        Dim nomeFileCfgTempPrec As String

        ' SOLO 1 CFG PER FORM quindi 1 solo file di config max
        If MessageBox.Show(LeggiStr(51, nometabpag), LeggiStr(151, nometabpag), MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
            FormIndice = Nothing
            Exit Sub
        End If

        CloseAllChild()

        FormIndice.AbilitaApertura()

        OpenFileDialog1.InitialDirectory = DirFileCfg
        OpenFileDialog1.Title = LeggiStr(10, nometabpag)
        OpenFileDialog1.Filter = "Ward Files (*.WARD)|*.WARD"
        OpenFileDialog1.DefaultExt = ".WARD"
        OpenFileDialog1.FileName = "*.WARD"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.RestoreDirectory = True

        ' Cancel here returns before the wait cursor is set; the children were already closed
        ' above.
        If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub

        Else
            AggiornaMessStato(LeggiStr(24, nometabpag) & " ")

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The previous temp name is kept so it can be deleted on success or put back on
            ' failure.
            nomeFileCfgTempPrec = NomeFileCfgTemp
            ' GetTempFileName creates an empty file with a unique name in the user's temp folder
            ' and returns its path.
            NomeFileCfgTemp = System.IO.Path.GetTempFileName
            NomeFileConfigurazioneTmp = NomeFileCfgTemp



            ClsConf.CopiaTemporaneoInOriginale(OpenFileDialog1.FileName, NomeFileConfigurazioneTmp, False)

            Try

                'Fa si che visulaizzando il  File dalla risorse non ?
                'possibile modificarlo se non con il Salva con Nome
                System.IO.File.SetAttributes(NomeFileConfigurazioneTmp, IO.FileAttributes.ReadOnly)
            Catch ex As Exception

            End Try

            '---Apro il file con i dati del cassetto
            ds = New DataSet
            '-----------------------------------
            If ClsConf.ApriDB(NomeFileConfigurazioneTmp, ds) = True Then
                'ora controllo che il file sia nel formato giusto
                If ClsConf.ControllaFileConfigurazione(ds) = True Then
                    dsGlobal = ds
                    System.IO.File.Delete(nomeFileCfgTempPrec)
                    NomeFileConfigurazione = OpenFileDialog1.FileName
                    ApriModuloDaFormLista(dsGlobal)
                Else
                    NomeFileCfgTemp = nomeFileCfgTempPrec
                    MessageBox.Show(LeggiStr(25, nometabpag), "", MessageBoxButtons.OK)

                End If
            Else
                NomeFileCfgTemp = nomeFileCfgTempPrec
                MessageBox.Show(LeggiStr(25, nometabpag), "", MessageBoxButtons.OK)

            End If
            '----------------------------------

            ApriForm(29, 0, 0, 0, True, False)

            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

        FormIndice = Nothing
    End Sub

    ''' <summary>
    ''' Chooses one entry of ds and loads it. FormIndice.inizializza receives ds and ListaCassetti;
    ''' when it returns True, ListaCassetti is read. A single entry is taken without showing the
    ''' dialog and is checked with ControllaSeCompatibilePlug, while with several entries the dialog
    ''' is shown and the chosen one is loaded without that check. The cursor is reset at the end,
    ''' except after the early Return below.
    ''' </summary>
    Private Sub ApriModuloDaFormLista(ByRef ds As DataSet)

        '------------------------------ Dichiaro il dialog
        Dim FormIndice As New FrmIndiceTabella
        Dim Num As Integer

        ' Gli passo il ds e la variabile lista
        If FormIndice.inizializza(ds, ListaCassetti) = True Then
            FormIndice.AbilitaApertura()
            'Ora ho 2 Ipotesi solo un File o forse pi? (ListaCassetti = 0 with error)
            If IsNothing(ListaCassetti(0)) Then
                ' When the first element is Nothing, message 301 is shown and the method returns
                ' before the cursor reset at the end.
                MessageBox.Show(LeggiStr(301, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' UBound 0 means exactly one element, at index 0.
            If UBound(ListaCassetti) = 0 Then

                Dim IDTemp As String
                ' Selects the single entry in code; a value of -1 read back leads to message 300
                ' instead of loading.
                FormIndice.ListaSelezionata = 0
                Num = FormIndice.ListaSelezionata

                If Num <> -1 Then
                    'Prima di aprirlo resetto la memoria
                    cf.inizializza()

                    IDTemp = ListaCassetti(Num).ID

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    ' Result 1 loads directly; 2 or 3 first switch Nomefirmware to the entry's
                    ' firmware, call AggiornaBarra and CambioFirmware, and then load; 0 calls
                    ' NuovoFile, which asks for confirmation itself. Any other value does nothing.
                    Select Case ControllaSeCompatibilePlug(True, "PagInTab", rslingua, ListaCassetti(Num))
                        Case 1
                            LeggiModuloDaListaSeCompatibile(ds, Num, IDTemp)
                            AggiornaTitoloDaCfg("", cf)

                        Case 2, 3
                            'Il formware in essere viene modificato in quello minore comaptibile dal plugin
                            Nomefirmware = ListaCassetti(Num).Firmware
                            ' The status bar is refreshed before CambioFirmware runs, so it
                            ' already shows the new firmware name.
                            AggiornaBarra()
                            CambioFirmware()

                            LeggiModuloDaListaSeCompatibile(ds, Num, IDTemp)
                            AggiornaTitoloDaCfg("", cf)

                        Case 0
                            NuovoFile()

                    End Select

                Else
                    MessageBox.Show(LeggiStr(300, nometabpag), LeggiStr(151, nometabpag), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else

                FormIndice.Text = LeggiStr(30, "PagInTab") & NomeFileConfigurazione
                System.Windows.Forms.Cursor.Current = Cursors.Default

                ' ShowDialog blocks until the list closes; a ListaSelezionata of -1 loads nothing.
                FormIndice.ShowDialog()
                Num = FormIndice.ListaSelezionata
                If FormIndice.ListaSelezionata <> -1 Then
                    'Prima di aprirlo resetto la memoria
                    cf.inizializza()

                    Dim IDTemp As String

                    IDTemp = ListaCassetti(Num).ID
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    LeggiModuloDaListaSeCompatibile(ds, Num, IDTemp)
                    AggiornaTitoloDaCfg("", cf)

                End If

            End If

        Else
            'Per evitare di aprire il file DB....
            MessageBox.Show(LeggiStr(25, nometabpag), "", MessageBoxButtons.OK)
            FormIndice.Dispose()

        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
        FormIndice = Nothing

    End Sub


    ''' <summary>
    ''' Saves the current data to NomeFileConfigurazione through the temp file. A dialog appears
    ''' when no file name is set yet or SalvaConNome is True. On both paths the final name is then
    ''' made to end in "_V" plus the last two characters of Nomefirmware before ".WARD", so
    ''' Nomefirmware needs at least two characters. Saving clears dsGlobal's tables, refills them
    ''' through cf.SalvaDBCassetto, writes them with ClsConf.SalvaDb to NomeFileConfigurazioneTmp
    ''' and copies that over the final file.
    ''' </summary>
    Private Function SalvaFile(ByVal SalvaConNome As Boolean) As RispostaSalva
        Dim NomeFile As String
        Dim ds As DataSet
        Dim f As System.IO.FileInfo

        If NomeFileConfigurazione = "" Or SalvaConNome = True Then
            'inizializzo la finestra dialogo
            SaveFileDialog1.InitialDirectory = DirFileCfg
            SaveFileDialog1.Title = LeggiStr(11, nometabpag)
            SaveFileDialog1.Filter = "Ward Files (  *.WARD)|*.WARD"
            SaveFileDialog1.DefaultExt = ".WARD"

            'Voglio inserire solo la v<numero> della revisione O<numero>
            SaveFileDialog1.FileName = "_V" & Nomefirmware.Substring(Nomefirmware.Length - 2) & ".WARD"

            ' The dialog's own overwrite check is off because the name may still gain the _V
            ' suffix; the File.Exists prompt below checks the final name instead.
            SaveFileDialog1.OverwritePrompt = False
            SaveFileDialog1.CreatePrompt = False
            SaveFileDialog1.RestoreDirectory = True
            SaveFileDialog1.CheckFileExists = False
            SaveFileDialog1.CheckPathExists = True
            SaveFileDialog1.ValidateNames = False

            If SaveFileDialog1.ShowDialog = DialogResult.Cancel Then
                Return RispostaSalva.SalvaAnnulla
            Else
                'Verifico se il nome corrisponde a quello della revisione
                SaveFileDialog1.FileName = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(SaveFileDialog1.FileName)
                ' Example with Nomefirmware ending in "12": a pick of C:\cfg\plant.WARD becomes
                ' C:\cfg\plant, whose last four characters upper-cased are "LANT", not "_V12", so
                ' it becomes C:\cfg\plant_V12; a pick of plant_V12.WARD stays plant_V12.
                If SaveFileDialog1.FileName.Substring(SaveFileDialog1.FileName.Length - 4).ToUpper <> "_V" & Nomefirmware.Substring(Nomefirmware.Length - 2) Then
                    SaveFileDialog1.FileName = SaveFileDialog1.FileName & "_V" & Nomefirmware.Substring(Nomefirmware.Length - 2)
                End If

                SaveFileDialog1.FileName = SaveFileDialog1.FileName & ".WARD"


            End If

            ' Answering No returns SalvaAnnulla before any global changes, so
            ' NomeFileConfigurazione keeps its old value.
            If System.IO.File.Exists(SaveFileDialog1.FileName) = True Then
                'chiedo all'utente se vuole sovrascriverlo
                If MessageBox.Show(LeggiStr(130, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Return RispostaSalva.SalvaAnnulla

                End If

            End If

            'Gli dico il nome del nuovo file
            NomeFileConfigurazione = SaveFileDialog1.FileName
            ' The temp path is reused, deleted and then opened again. If ApriDB succeeds and the
            ' format check passes, dsGlobal becomes that DataSet; if ApriDB succeeds but the check
            ' fails, dsGlobal stays as it was. If ApriDB fails and the file is gone, dsGlobal
            ' becomes a new empty DataSet; if the file still exists, the save stops with SalvaNO.
            NomeFileConfigurazioneTmp = NomeFileCfgTemp

            Try
                System.IO.File.Delete(NomeFileConfigurazioneTmp)

            Catch
            End Try

            '---Apro il file con i dati del cassetto
            ds = New DataSet

            If ClsConf.ApriDB(NomeFileConfigurazioneTmp, ds) = True Then
                'ora controllo che il file sia nel formato giusto
                If ClsConf.ControllaFileConfigurazione(ds) = True Then
                    '-- Resetto il dsglobale
                    dsGlobal = Nothing
                    dsGlobal = ds
                End If
            Else
                'Se non esiste tento di crearlo
                ds = Nothing
                f = New System.IO.FileInfo(NomeFileConfigurazioneTmp)
                If f.Exists = True Then

                    Return RispostaSalva.SalvaNO

                Else

                    dsGlobal = Nothing
                    dsGlobal = New DataSet

                End If

            End If

        End If

        'Devo mettere un controllo se il file che voglio salvare
        'non termina nel modo richiesto lo faccio terminare con 
        NomeFile = System.IO.Path.GetDirectoryName(NomeFileConfigurazione) & "\" & System.IO.Path.GetFileNameWithoutExtension(NomeFileConfigurazione)
        ' The same suffix rule applies again here, so a plain save of a file opened without the
        ' suffix also writes to a new name: plant.WARD with firmware ending "12" is saved as
        ' plant_V12.WARD, and NomeFileConfigurazione is updated to match.
        If NomeFile.Substring(NomeFile.Length - 4).ToUpper <> "_V" & Nomefirmware.Substring(Nomefirmware.Length - 2) Then
            NomeFile = NomeFile & "_V" & Nomefirmware.Substring(Nomefirmware.Length - 2)
        End If
        NomeFile = NomeFile & ".WARD"

        NomeFileConfigurazione = NomeFile

        ' The "*.WARD" check rejects the dialog's default pattern; when the save is skipped,
        ' status message 23 is shown and SalvaNO is returned.
        If NomeFileConfigurazione <> "" And Not NomeFileConfigurazione = "*.WARD" Then

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The form is disabled while saving, and each return below re-enables it and resets
            ' the cursor.
            Me.Enabled = False

            'Prima di inserire i valori nel DB ,lo cancello dalle 
            dsGlobal.Tables.Clear()

            ' The tables were cleared just before, so dsGlobal holds only what cf.SalvaDBCassetto
            ' puts in it.
            If cf.SalvaDBCassetto(dsGlobal) = False Then
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Me.Enabled = True
                Return RispostaSalva.SalvaNO
            End If


            'ora salvo il dataset
            ClsConf.SalvaDb(NomeFileConfigurazioneTmp, dsGlobal)

            'ora lo copio nella risorsa originale
            If ClsConf.CopiaTemporaneoInOriginale(NomeFileConfigurazioneTmp, NomeFileConfigurazione, True) = False Then
                ' A copy failure returns SalvaNO even though the temp file already holds the new
                ' data.
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Me.Enabled = True
                Return RispostaSalva.SalvaNO
            Else
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Me.Enabled = True
                AggiornaTitoloDaCfg("", cf)
                AggiornaMessStato(LeggiStr(23, nometabpag) & " ")
                Return RispostaSalva.SalvaOK

            End If

        Else

            AggiornaMessStato(LeggiStr(23, nometabpag) & " ")
            Return RispostaSalva.SalvaNO

        End If

    End Function

    Private Sub LabelTitleTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelTitleTree.Click
        OrdinaTree()
    End Sub

    ''' <summary>
    ''' Flips TreeListForm.Sorted on each click of LabelTitleTree.
    ''' </summary>
    Private Sub OrdinaTree()
        '-------------------------------- Funzione per ordinare i nodi di tree (AZ o ZA)
        '-------------------------------------------------------------------------
        Dim i As Integer
        Dim Num As Boolean

        'Definisco se impostare alfabetico o contrario
        Num = Not TreeListForm.Sorted
        ' Selected is False only while the flag changes, so TreeListForm_MouseDown does nothing in
        ' that time.
        Selected = False
        TreeListForm.Sorted = Num
        'Ordino anche per ogni gruppo
        For i = 0 To TreeListForm.Nodes.Count - 1
            TreeListForm.Sorted = Num
        Next
        TreeListForm.Refresh()
        Selected = True
    End Sub

    ''' <summary>
    ''' Empty strings are ignored; any other value must pass CInt.
    ''' </summary>
    Private Sub ApriPaginaDaTree(ByVal num As String)
        'Usate solo nell'evento click della tree lsit form
        If num <> "" Then
            ApriForm(CInt(num), 0, 0, 0, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Disposes the active child and moves focus back to the tree; it needs an active MDI child,
    ''' because ActiveMdiChild is Nothing otherwise and the Dispose call fails.
    ''' </summary>
    Public Sub RisettaFuoco()
        '-------------------------------- Riumposta il fuoco di TreeListForm
        ActiveMdiChild.Dispose()
        TreeListForm.Focus()

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked button's ImageIndex rather than its position, using the image
    ''' order set in inizializza: 0 NuovoFile, 1 ApriFileDaDialogo, 2 SalvaFile(False), 3
    ''' ImportaConfigurazione, 4 CloseAllChild, 5 Stampa on the active child, and anything else
    ''' shows FrmPuls. After every case the status text returns to the first tree node's text.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        '------------- Pulsantiera .. 
        Dim FrmPul As New FrmPuls
        Dim res As RispostaSalva

        ' Button 3 visibility is applied again from Superutente on every click.
        ControllaSeAbilitati(ToolBar1)

        Select Case e.Button.ImageIndex
            Case 0
                NuovoFile()


            Case 1

                ApriFileDaDialogo()
            Case 2
                res = SalvaFile(False)
                If res = RispostaSalva.SalvaNO Then
                    MessageBox.Show(LeggiStr(21, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf res = RispostaSalva.SalvaAnnulla Then
                    MessageBox.Show(LeggiStr(28, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Case 3

                ImportaConfigurazione()

            ' Closing all children also hides the print button, which MdiFrm_MdiChildActivate
            ' shows again for a printable child.
            Case 4
                'Chiudimi tutto
                CloseAllChild()
                ToolBar1.Buttons(8).Visible = False
            Case 5
                'Stampa
                Dim ds As New DataSet
                Dim FormAttiva As Object
                FormAttiva = Me.ActiveMdiChild
                Try


                    ' Late-bound call with an empty DataSet; with no active child or no Stampa
                    ' member, the exception is absorbed and nothing is printed.
                    FormAttiva.Stampa(ds, False)
                Catch ex As Exception
                End Try
            Case Else

                FrmPul.Show()

        End Select

        ' Needs TreeListForm to have at least one root node.
        AggiornaMessStato(TreeListForm.Nodes(0).Text & " ")

        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' FrmPul is created on every click but shown only in Case Else.
        FrmPul = Nothing

    End Sub
    ''' <summary>
    ''' Shows and enables button 3 only for a non-zero Superutente.
    ''' </summary>
    Private Sub ControllaSeAbilitati(ByVal ToolPass As System.Windows.Forms.ToolBar)
        'Se non sei superutente non puoi confermare il cassetto

        If Superutente = 0 Then
            ToolPass.Buttons(3).Enabled = False
            ToolPass.Buttons(3).Visible = False
        Else
            ToolPass.Buttons(3).Enabled = True
            ToolPass.Buttons(3).Visible = True

        End If
    End Sub

    ''' <summary>
    ''' Runs a tree node's action for both mouse and Enter. A Tag accepted by ControllaSeForm opens
    ''' that page, another numeric Tag goes to EseguiSoloCodiceTree, and any other Tag expands or
    ''' collapses the node. A node whose Tag is Nothing or "" only updates the status text.
    ''' </summary>
    Private Sub EseguiComandiDiClick(ByRef nodo As TreeNode)

        If IsNothing(nodo) = True Then Exit Sub

        AggiornaMessStato(nodo.Text & " ")

        If nodo.Tag <> "" Then
            If ControllaSeForm(CStr(nodo.Tag)) Then
                'Apre la pagina selezianta da tree list
                ApriPaginaDaTree(CStr(nodo.Tag))

            ElseIf IsNumeric(nodo.Tag) = True Then

                'Per Check e Radio button da tree list
                EseguiSoloCodiceTree(CStr(nodo.Tag))

            Else

                ' Errors from Expand or Collapse are ignored.
                Try
                    If Not nodo.IsExpanded Then

                        'Is not expanded; make it expanded
                        nodo.Expand()

                    Else
                        nodo.Collapse()

                    End If
                Catch ex As Exception

                End Try

            End If
        End If

    End Sub


    ''' <summary>
    ''' Acts on MouseDown for any mouse button, using the node under the pointer rather than
    ''' SelectedNode; clicks on empty space, or while Selected is False, are ignored.
    ''' </summary>
    Private Sub TreeListForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeListForm.MouseDown
        '----------------------------------- Pulsantiera Treelistview
        Dim selNode As TreeNode

        selNode = TreeListForm.GetNodeAt(e.X, e.Y)
        If Selected = True Then
            If IsNothing(selNode) = True Then Exit Sub

            EseguiComandiDiClick(selNode)

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the status on every key release, so SelectedNode must not be Nothing, because its
    ''' Text is read before the key is checked; Enter runs the same actions as a click.
    ''' </summary>
    Private Sub TreeListForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeListForm.KeyUp
        AggiornaMessStato(TreeListForm.SelectedNode.Text & " ")

        'Enter
        If e.KeyCode = Keys.Enter Then
            EseguiComandiDiClick(TreeListForm.SelectedNode)
        End If

    End Sub

    ' Menu File
    Private Sub MnuNew_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuNew.Select

        ' The open and close items are enabled only when both NomeFileConfigurazione and
        ' NomeFileConfigurazioneTmp are set; this runs when the New item is highlighted.
        If NomeFileConfigurazione <> "" And NomeFileConfigurazioneTmp <> "" Then
            MnuOpenCfg.Enabled = True
            MnuClose.Enabled = True

        Else
            MnuOpenCfg.Enabled = False
            MnuClose.Enabled = False
        End If


    End Sub
    Private Sub MnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNew.Click
        NuovoFile()

    End Sub

    Private Sub MnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOpen.Click

        ApriFileDaDialogo()
        ' Restores the status text to the first tree node after the open flow.
        AggiornaMessStato(TreeListForm.Nodes(0).Text & " ")
    End Sub

    Private Sub MnuImpCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuImpCfg.Click

        ImportaConfigurazione()

    End Sub

    Private Sub MnuNewCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuNewCfg.Click

        NuovoCassetto()
        AggiornaTitoloMDi(LeggiStr(104, nometabpag))

    End Sub

    Private Sub MnuOpenCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOpenCfg.Click
        Dim FormIndice As New FrmIndiceTabella

        CloseAllChild()

        FormIndice.AbilitaApertura()

        ' Reuses dsGlobal from the last successful open, so another entry of the same file can be
        ' chosen without a file dialog; form 29 is reopened afterwards in every case.
        ApriModuloDaFormLista(dsGlobal)

        AggiornaMessStato(TreeListForm.Nodes(0).Text & " ")

        ApriForm(29, 0, 0, 0, True, False)

        FormIndice = Nothing

    End Sub

    Private Sub MnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSave.Click
        Dim res As RispostaSalva


        ' Same path as toolbar image 2; SalvaConNome False shows the dialog only when no file name
        ' is set.
        res = SalvaFile(False)

        If res = RispostaSalva.SalvaNO Then

            MessageBox.Show(LeggiStr(21, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ElseIf res = RispostaSalva.SalvaAnnulla Then

            MessageBox.Show(LeggiStr(28, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub MnuSaveName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSaveName.Click
        Dim res As RispostaSalva
        ' SalvaConNome True always shows the save dialog.
        res = SalvaFile(True)

        If res = RispostaSalva.SalvaNO Then
            MessageBox.Show(LeggiStr(21, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf res = RispostaSalva.SalvaAnnulla Then
            MessageBox.Show(LeggiStr(28, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub MnuClone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClone.Click

        ' The title is prefixed with label 101 after the call.
        cf.ClonaID()
        AggiornaTitoloDaCfg(LeggiStr(101, nometabpag), cf)

    End Sub

    ''' <summary>
    ''' Without a loaded temp file, it asks for a file, validates it with ClsConf, shows
    ''' FrmIndiceTabella after AbilitaCancella on that DataSet, and then writes the DataSet to a new
    ''' temp file and copies it over the chosen file. With a loaded file it shows the same dialog on
    ''' dsGlobal and then copies NomeFileConfigurazioneTmp over NomeFileConfigurazione. A file that
    ''' fails ApriDB or the format check is left untouched, with no message.
    ''' </summary>
    Private Sub MnuCancCfg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCancCfg.Click

        Dim FormIndice As New FrmIndiceTabella
        Dim ds As DataSet
        Dim nomefiletemp As String

        ' Children are closed first, even when the dialog is then cancelled.
        CloseAllChild()

        FormIndice.AbilitaCancella()

        If NomeFileConfigurazioneTmp = "" Then

            OpenFileDialog1.InitialDirectory = DirFileCfg
            OpenFileDialog1.Title = LeggiStr(10, nometabpag)
            OpenFileDialog1.Filter = "(*.RENRILIO)|*" & EstensioneFileCfg

            OpenFileDialog1.DefaultExt = ".WARD"
            OpenFileDialog1.FileName = "*.WARD"
            OpenFileDialog1.Multiselect = False
            'directory per l'apertura dell'icona
            OpenFileDialog1.RestoreDirectory = True


            If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then

                Exit Sub

            Else

                'Test se ? un file valido per questo plugin------------------
                '---Apro il file con i dati del cassetto
                ds = New DataSet
                If ClsConf.ApriDB(OpenFileDialog1.FileName, ds) = True Then
                    'ora controllo che il file sia nel formato giusto
                    If ClsConf.ControllaFileConfigurazione(ds) = True Then

                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


                        System.Windows.Forms.Cursor.Current = Cursors.Default

                        'Gli passo il ds e la variabile lista
                        If FormIndice.inizializza(ds, ListaCassetti) = True Then

                            FormIndice.Text = LeggiStr(31, "PagInTab") & NomeFileConfigurazione
                            FormIndice.ShowDialog()

                            ' The copy runs after the dialog closes whatever the user did in it,
                            ' and it overwrites the file chosen in the open dialog.
                            nomefiletemp = System.IO.Path.GetTempFileName
                            ClsConf.SalvaDb(nomefiletemp, ds)
                            ClsConf.CopiaTemporaneoInOriginale(nomefiletemp, OpenFileDialog1.FileName, True)

                        Else
                            'Devo svuotare gli elmeti del file sotto arriculo
                            FormIndice.Dispose()
                        End If

                    End If
                    ds = Nothing
                End If
                '------------------------------------------------------------
            End If
        Else

            If FormIndice.inizializza(dsGlobal, ListaCassetti) = True Then

                FormIndice.Text = LeggiStr(31, "PagInTab") & NomeFileConfigurazione
                FormIndice.ShowDialog()

                ClsConf.CopiaTemporaneoInOriginale(NomeFileConfigurazioneTmp, NomeFileConfigurazione, True)

            Else
                'Devo svuotare gli elmeti del file sotto arriculo
                FormIndice.Dispose()
            End If

        End If



        FormIndice = Nothing

    End Sub

    Private Sub MnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuClose.Click
        CloseAllChild()
        ' Only the names are cleared here; no file is deleted.
        NomeFileConfigurazione = ""
        NomeFileConfigurazioneTmp = ""
        AggiornaTitoloMDi(LeggiStr(100, nometabpag))

    End Sub

    Private Sub MnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuExit.Click

        Me.Close()

    End Sub

    'Menu Finestra
    Private Sub MnuListPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuListPage.Click
        TreeListForm.Focus()

    End Sub

    Private Sub MnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCloseAll.Click

        CloseAllChild()

    End Sub

    Private Sub MnuSovrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSovrap.Click

        Me.LayoutMdi(MdiLayout.Cascade)

    End Sub

    Private Sub MnuOriz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOriz.Click

        Me.LayoutMdi(MdiLayout.TileHorizontal)

    End Sub

    Private Sub MnuVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuVertical.Click

        Me.LayoutMdi(MdiLayout.TileVertical)

    End Sub

    Private Sub MnuDispIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDispIcon.Click

        Me.LayoutMdi(MdiLayout.ArrangeIcons)

    End Sub

    'Menu Opzioni
    Private Sub MnuFrontType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFrontType.Click

        Dim FormIndice As New FrmTipoFront

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Passes the same PlugFr folder under DirCorrente that MdiFrm_Load uses for the
        ' background.
        FormIndice.inizializza(DirCorrente & "PlugFr\")
        FormIndice.ShowDialog()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        FormIndice = Nothing

    End Sub

    'Menu Firmware
    Private Sub MnuFirmList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFirmList.Click

        ' Lists firmware names for the plugin and, on a choice, switches Nomefirmware, calls
        ' CambioFirmware, refreshes the status bar and calls NuovoFile.
        Dim FrmInd As New FrmLista
        Dim col As CollectionRENRILIO = New CollectionRENRILIO
        Dim i As Integer

        col.Clearall()
        For i = 0 To ListaPrg(0).FirmwareList.Count - 1
            ' Only numeric entries of ListaPrg(0).FirmwareList are used, each as an index into
            ' ListaFrm, whose Nomefirmware is added to the list.
            If IsNumeric(ListaPrg(0).FirmwareList.Item(i)) = True Then
                col.Add(ListaFrm(CInt(ListaPrg(0).FirmwareList.Item(i))).Nomefirmware, -1)
            End If
        Next
        FrmInd.inizializza(col)

        FrmInd.ShowDialog()

        ' ElementoSelez is read as one-based, with 0 and -1 skipped: a value of 2 takes
        ' List1.Items(1).
        If FrmInd.ElementoSelez <> 0 And FrmInd.ElementoSelez <> -1 Then
            Nomefirmware = FrmInd.List1.Items(FrmInd.ElementoSelez - 1)
            CambioFirmware()

            AggiornaBarra()

            ' NuovoFile asks for confirmation; cancelling it keeps the new firmware while the open
            ' children stay as they are.
            NuovoFile()

        End If

        FrmInd = Nothing

    End Sub

    ''' <summary>
    ''' Calls inizializza on FrmStampaLista before showing it modally.
    ''' </summary>
    Private Sub MnuTableList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTableList.Click

        Dim FormIndice As New FrmStampaLista

        FormIndice.inizializza()

        FormIndice.ShowDialog()

        FormIndice = Nothing

    End Sub

    'Menu aiuto
    Private Sub MnuGuida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuGuida.Click

        '----- Help
        SendKeys.Send("{F1}")

    End Sub

    Private Sub MnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAbout.Click

        Dim FormIndice As New frmAbout

        ' A new frmAbout is created on each click and shown modelessly, so the main window stays
        ' usable.
        FormIndice.Visible = True
        FormIndice.Show()

    End Sub


End Class
