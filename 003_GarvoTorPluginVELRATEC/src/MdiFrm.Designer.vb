Partial Class MdiFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDispIcon As System.Windows.Forms.MenuItem
    Friend WithEvents MnuImpCfg As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuNewCfg As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOpenCfg As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSaveName As System.Windows.Forms.MenuItem
    Friend WithEvents MnuClone As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCancCfg As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents MnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFirmware As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFin As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFirmList As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOption As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFrontType As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOriz As System.Windows.Forms.MenuItem
    Friend WithEvents MnuListPage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSovrap As System.Windows.Forms.MenuItem
    Friend WithEvents MnuVertical As System.Windows.Forms.MenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents LblUT As System.Windows.Forms.Label
    Friend WithEvents LblPlug As System.Windows.Forms.Label
    Friend WithEvents LblFirm As System.Windows.Forms.Label
    Friend WithEvents LblStato As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TreeListForm As System.Windows.Forms.TreeView
    Friend WithEvents LabelTitleTree As System.Windows.Forms.Label
    Friend WithEvents ImgLstMenu As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PanelStatusDown As System.Windows.Forms.Panel
    Friend WithEvents MnuTableList As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Public WithEvents MnuFile As System.Windows.Forms.MenuItem
    Public WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MnuGuida As System.Windows.Forms.MenuItem
    Friend WithEvents MnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCloseAll As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MdiFrm))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PanelStatusDown = New System.Windows.Forms.Panel
        Me.LblStato = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.LblFirm = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.LblPlug = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.LblUT = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TreeListForm = New System.Windows.Forms.TreeView
        Me.ImgLstMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelTitleTree = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MnuFile = New System.Windows.Forms.MenuItem
        Me.MnuNew = New System.Windows.Forms.MenuItem
        Me.MnuOpen = New System.Windows.Forms.MenuItem
        Me.MnuImpCfg = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MnuNewCfg = New System.Windows.Forms.MenuItem
        Me.MnuOpenCfg = New System.Windows.Forms.MenuItem
        Me.MnuSave = New System.Windows.Forms.MenuItem
        Me.MnuSaveName = New System.Windows.Forms.MenuItem
        Me.MnuClone = New System.Windows.Forms.MenuItem
        Me.MnuCancCfg = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MnuClose = New System.Windows.Forms.MenuItem
        Me.MnuExit = New System.Windows.Forms.MenuItem
        Me.MnuFirmware = New System.Windows.Forms.MenuItem
        Me.MnuFirmList = New System.Windows.Forms.MenuItem
        Me.MnuOption = New System.Windows.Forms.MenuItem
        Me.MnuFrontType = New System.Windows.Forms.MenuItem
        Me.MnuFin = New System.Windows.Forms.MenuItem
        Me.MnuListPage = New System.Windows.Forms.MenuItem
        Me.MnuCloseAll = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MnuSovrap = New System.Windows.Forms.MenuItem
        Me.MnuOriz = New System.Windows.Forms.MenuItem
        Me.MnuVertical = New System.Windows.Forms.MenuItem
        Me.MnuDispIcon = New System.Windows.Forms.MenuItem
        Me.MnuPrint = New System.Windows.Forms.MenuItem
        Me.MnuTableList = New System.Windows.Forms.MenuItem
        Me.MnuHelp = New System.Windows.Forms.MenuItem
        Me.MnuGuida = New System.Windows.Forms.MenuItem
        Me.MnuAbout = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel2.SuspendLayout()
        Me.PanelStatusDown.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.PanelStatusDown)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 314)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(667, 33)
        Me.Panel2.TabIndex = 3
        '
        'PanelStatusDown
        '
        Me.PanelStatusDown.Controls.Add(Me.LblStato)
        Me.PanelStatusDown.Controls.Add(Me.Panel10)
        Me.PanelStatusDown.Controls.Add(Me.Panel9)
        Me.PanelStatusDown.Controls.Add(Me.LblFirm)
        Me.PanelStatusDown.Controls.Add(Me.Panel8)
        Me.PanelStatusDown.Controls.Add(Me.LblPlug)
        Me.PanelStatusDown.Controls.Add(Me.Panel7)
        Me.PanelStatusDown.Controls.Add(Me.LblUT)
        Me.PanelStatusDown.Controls.Add(Me.Panel6)
        Me.PanelStatusDown.Controls.Add(Me.Panel5)
        Me.PanelStatusDown.Controls.Add(Me.Panel4)
        Me.PanelStatusDown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStatusDown.Location = New System.Drawing.Point(0, 0)
        Me.PanelStatusDown.Name = "PanelStatusDown"
        Me.PanelStatusDown.Size = New System.Drawing.Size(663, 29)
        Me.PanelStatusDown.TabIndex = 0
        '
        'LblStato
        '
        Me.LblStato.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblStato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblStato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStato.Location = New System.Drawing.Point(2, 2)
        Me.LblStato.Name = "LblStato"
        Me.LblStato.Size = New System.Drawing.Size(516, 25)
        Me.LblStato.TabIndex = 1
        Me.LblStato.Text = "Label5"
        Me.LblStato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(0, 2)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(2, 25)
        Me.Panel10.TabIndex = 9
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel9.Location = New System.Drawing.Point(518, 2)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(5, 25)
        Me.Panel9.TabIndex = 7
        '
        'LblFirm
        '
        Me.LblFirm.AutoSize = True
        Me.LblFirm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblFirm.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblFirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFirm.ForeColor = System.Drawing.Color.Red
        Me.LblFirm.Location = New System.Drawing.Point(523, 2)
        Me.LblFirm.Name = "LblFirm"
        Me.LblFirm.Size = New System.Drawing.Size(42, 19)
        Me.LblFirm.TabIndex = 2
        Me.LblFirm.Text = "Label4"
        Me.LblFirm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel8.Location = New System.Drawing.Point(565, 2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(6, 25)
        Me.Panel8.TabIndex = 6
        '
        'LblPlug
        '
        Me.LblPlug.AutoSize = True
        Me.LblPlug.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPlug.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblPlug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPlug.Location = New System.Drawing.Point(571, 2)
        Me.LblPlug.Name = "LblPlug"
        Me.LblPlug.Size = New System.Drawing.Size(42, 19)
        Me.LblPlug.TabIndex = 3
        Me.LblPlug.Text = "Label3"
        Me.LblPlug.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel7.Location = New System.Drawing.Point(613, 2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(6, 25)
        Me.Panel7.TabIndex = 4
        '
        'LblUT
        '
        Me.LblUT.AutoSize = True
        Me.LblUT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblUT.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUT.Location = New System.Drawing.Point(619, 2)
        Me.LblUT.Name = "LblUT"
        Me.LblUT.Size = New System.Drawing.Size(42, 19)
        Me.LblUT.TabIndex = 4
        Me.LblUT.Text = "Label2"
        Me.LblUT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel6.Location = New System.Drawing.Point(661, 2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(2, 25)
        Me.Panel6.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 27)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(663, 2)
        Me.Panel5.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(663, 2)
        Me.Panel4.TabIndex = 9
        '
        'ToolBar1
        '
        Me.ToolBar1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 16)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(667, 30)
        Me.ToolBar1.TabIndex = 2
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ToolTipText = "New..."
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ToolTipText = "Open..."
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ToolTipText = "Salva..."
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ToolTipText = "Importa..."
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.ToolTipText = "Chiudi Tutto..."
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ToolTipText = "Debug RENRILIO..."
        Me.ToolBarButton7.Visible = False
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.ToolTipText = "Tabelle..."
        Me.ToolBarButton9.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TreeListForm)
        Me.Panel1.Controls.Add(Me.LabelTitleTree)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(184, 284)
        Me.Panel1.TabIndex = 0
        '
        'TreeListForm
        '
        Me.TreeListForm.BackColor = System.Drawing.SystemColors.Window
        Me.TreeListForm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TreeListForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeListForm.HotTracking = True
        Me.TreeListForm.ImageList = Me.ImgLstMenu
        Me.TreeListForm.Location = New System.Drawing.Point(0, 32)
        Me.TreeListForm.Name = "TreeListForm"
        Me.TreeListForm.ShowPlusMinus = False
        Me.TreeListForm.Size = New System.Drawing.Size(180, 248)
        Me.TreeListForm.TabIndex = 1
        '
        'ImgLstMenu
        '
        Me.ImgLstMenu.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImgLstMenu.TransparentColor = System.Drawing.Color.Transparent
        '
        'LabelTitleTree
        '
        Me.LabelTitleTree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelTitleTree.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelTitleTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitleTree.Location = New System.Drawing.Point(0, 0)
        Me.LabelTitleTree.Name = "LabelTitleTree"
        Me.LabelTitleTree.Size = New System.Drawing.Size(180, 32)
        Me.LabelTitleTree.TabIndex = 0
        Me.LabelTitleTree.Text = "Label1"
        Me.LabelTitleTree.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Location = New System.Drawing.Point(184, 30)
        Me.Splitter1.MinSize = 100
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 284)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFile, Me.MnuFirmware, Me.MnuOption, Me.MnuFin, Me.MnuPrint, Me.MnuHelp})
        '
        'MnuFile
        '
        Me.MnuFile.Index = 0
        Me.MnuFile.MdiList = True
        Me.MnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNew, Me.MnuOpen, Me.MnuImpCfg, Me.MenuItem1, Me.MnuNewCfg, Me.MnuOpenCfg, Me.MnuSave, Me.MnuSaveName, Me.MnuClone, Me.MnuCancCfg, Me.MenuItem2, Me.MnuClose, Me.MnuExit})
        Me.MnuFile.Text = "...File"
        '
        'MnuNew
        '
        Me.MnuNew.Index = 0
        Me.MnuNew.Text = "...&Nuovo File"
        '
        'MnuOpen
        '
        Me.MnuOpen.Index = 1
        Me.MnuOpen.Text = "...&Apri"
        '
        'MnuImpCfg
        '
        Me.MnuImpCfg.Index = 2
        Me.MnuImpCfg.Text = "...&Importa Cfg"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'MnuNewCfg
        '
        Me.MnuNewCfg.Index = 4
        Me.MnuNewCfg.Text = "...Nuo&va Cfg"
        '
        'MnuOpenCfg
        '
        Me.MnuOpenCfg.Index = 5
        Me.MnuOpenCfg.Text = "...A&pri Cfg da File Attuale"
        '
        'MnuSave
        '
        Me.MnuSave.Index = 6
        Me.MnuSave.Text = "...&Salva Cfg in File Attuale"
        '
        'MnuSaveName
        '
        Me.MnuSaveName.Index = 7
        Me.MnuSaveName.Text = "...Sa&lva Cfg in File con Nome"
        '
        'MnuClone
        '
        Me.MnuClone.Index = 8
        Me.MnuClone.Text = "...&Clona Cfg"
        '
        'MnuCancCfg
        '
        Me.MnuCancCfg.Index = 9
        Me.MnuCancCfg.Text = "...Cancella Cf&g"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 10
        Me.MenuItem2.Text = "-"
        '
        'MnuClose
        '
        Me.MnuClose.Index = 11
        Me.MnuClose.Text = "...Chiudi"
        '
        'MnuExit
        '
        Me.MnuExit.Index = 12
        Me.MnuExit.Text = "...&Esci"
        '
        'MnuFirmware
        '
        Me.MnuFirmware.Index = 1
        Me.MnuFirmware.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFirmList})
        Me.MnuFirmware.Text = "...Firm&ware"
        '
        'MnuFirmList
        '
        Me.MnuFirmList.Index = 0
        Me.MnuFirmList.Text = "...Lista Fir&mware"
        '
        'MnuOption
        '
        Me.MnuOption.Index = 2
        Me.MnuOption.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFrontType})
        Me.MnuOption.Text = "...Opzioni"
        '
        'MnuFrontType
        '
        Me.MnuFrontType.Index = 0
        Me.MnuFrontType.Text = "...&Tipo Frontale"
        '
        'MnuFin
        '
        Me.MnuFin.Index = 3
        Me.MnuFin.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuListPage, Me.MnuCloseAll, Me.MenuItem3, Me.MnuSovrap, Me.MnuOriz, Me.MnuVertical, Me.MnuDispIcon})
        Me.MnuFin.Text = "...Fi&nestra"
        '
        'MnuListPage
        '
        Me.MnuListPage.Index = 0
        Me.MnuListPage.Text = "...&Lista Pagine"
        '
        'MnuCloseAll
        '
        Me.MnuCloseAll.Index = 1
        Me.MnuCloseAll.Text = "...&Chiudi Tutto"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'MnuSovrap
        '
        Me.MnuSovrap.Index = 3
        Me.MnuSovrap.Text = "...&Sovrapponi"
        '
        'MnuOriz
        '
        Me.MnuOriz.Index = 4
        Me.MnuOriz.Text = "...Affianca &Orizzontalmente"
        '
        'MnuVertical
        '
        Me.MnuVertical.Index = 5
        Me.MnuVertical.Text = "...Affianca &Verticalmente"
        '
        'MnuDispIcon
        '
        Me.MnuDispIcon.Index = 6
        Me.MnuDispIcon.Text = "...&Disponi Icone"
        '
        'MnuPrint
        '
        Me.MnuPrint.Index = 4
        Me.MnuPrint.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuTableList})
        Me.MnuPrint.Text = "...&Stampa"
        '
        'MnuTableList
        '
        Me.MnuTableList.Index = 0
        Me.MnuTableList.Text = "...Lista &Tabelle"
        '
        'MnuHelp
        '
        Me.MnuHelp.Index = 5
        Me.MnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGuida, Me.MnuAbout})
        Me.MnuHelp.Text = "&?"
        '
        'MnuGuida
        '
        Me.MnuGuida.Index = 0
        Me.MnuGuida.Text = "...&Help"
        '
        'MnuAbout
        '
        Me.MnuAbout.Index = 1
        Me.MnuAbout.Text = "...&About"
        '
        'MdiFrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(667, 347)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "MdiFrm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.PanelStatusDown.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
