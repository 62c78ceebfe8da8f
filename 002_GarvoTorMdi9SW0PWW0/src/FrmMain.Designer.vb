Partial Class FrmMain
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
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ImageListMenu As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MnuApri As System.Windows.Forms.MenuItem
    Friend WithEvents MnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOption As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLingua As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSeriali As System.Windows.Forms.MenuItem
    Friend WithEvents MnuApparato As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLettura As System.Windows.Forms.MenuItem
    Friend WithEvents MnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTempor As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents LblDescr As System.Windows.Forms.Label
    Friend WithEvents MnuDebug As System.Windows.Forms.MenuItem
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents MnuGenerali As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MnuReset As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGuida As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmMain))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageListMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.LblDescr = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MnuFile = New System.Windows.Forms.MenuItem
        Me.MnuApri = New System.Windows.Forms.MenuItem
        Me.MnuExit = New System.Windows.Forms.MenuItem
        Me.MnuOption = New System.Windows.Forms.MenuItem
        Me.MnuLingua = New System.Windows.Forms.MenuItem
        Me.MnuSeriali = New System.Windows.Forms.MenuItem
        Me.MnuGenerali = New System.Windows.Forms.MenuItem
        Me.MnuReset = New System.Windows.Forms.MenuItem
        Me.MnuApparato = New System.Windows.Forms.MenuItem
        Me.MnuLettura = New System.Windows.Forms.MenuItem
        Me.MnuHelp = New System.Windows.Forms.MenuItem
        Me.MnuGuida = New System.Windows.Forms.MenuItem
        Me.MnuAbout = New System.Windows.Forms.MenuItem
        Me.MnuTempor = New System.Windows.Forms.MenuItem
        Me.MnuDebug = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(36, 16)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(800, 22)
        Me.ToolBar1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Controls.Add(Me.LblDescr)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(324, 483)
        Me.Panel1.TabIndex = 0
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.Window
        Me.TreeView1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HotTracking = True
        Me.TreeView1.ImageList = Me.ImageListMenu
        Me.TreeView1.Location = New System.Drawing.Point(0, 37)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(320, 385)
        Me.TreeView1.Sorted = True
        Me.TreeView1.TabIndex = 0
        '
        'ImageListMenu
        '
        Me.ImageListMenu.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListMenu.TransparentColor = System.Drawing.Color.Transparent
        '
        'LblDescr
        '
        Me.LblDescr.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblDescr.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDescr.ForeColor = System.Drawing.Color.Red
        Me.LblDescr.Location = New System.Drawing.Point(0, 422)
        Me.LblDescr.Name = "LblDescr"
        Me.LblDescr.Size = New System.Drawing.Size(320, 57)
        Me.LblDescr.TabIndex = 2
        Me.LblDescr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(320, 37)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Location = New System.Drawing.Point(324, 22)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(6, 483)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFile, Me.MnuOption, Me.MnuApparato, Me.MnuHelp, Me.MnuTempor})
        '
        'MnuFile
        '
        Me.MnuFile.Index = 0
        Me.MnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuApri, Me.MnuExit})
        Me.MnuFile.Text = "...File"
        '
        'MnuApri
        '
        Me.MnuApri.Index = 0
        Me.MnuApri.Text = "...ApriFile"
        '
        'MnuExit
        '
        Me.MnuExit.Index = 1
        Me.MnuExit.Text = "...Esci"
        '
        'MnuOption
        '
        Me.MnuOption.Index = 1
        Me.MnuOption.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuLingua, Me.MnuSeriali, Me.MnuGenerali, Me.MnuReset})
        Me.MnuOption.Text = "...Opzioni"
        '
        'MnuLingua
        '
        Me.MnuLingua.Index = 0
        Me.MnuLingua.Text = "...Lingua"
        '
        'MnuSeriali
        '
        Me.MnuSeriali.Index = 1
        Me.MnuSeriali.Text = "...PorteSeriali"
        '
        'MnuGenerali
        '
        Me.MnuGenerali.Index = 2
        Me.MnuGenerali.Text = "...Generali"
        '
        'MnuReset
        '
        Me.MnuReset.Index = 3
        Me.MnuReset.Text = "...Resetta"
        '
        'MnuApparato
        '
        Me.MnuApparato.Index = 2
        Me.MnuApparato.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuLettura})
        Me.MnuApparato.Text = "...Apparato"
        '
        'MnuLettura
        '
        Me.MnuLettura.Index = 0
        Me.MnuLettura.Text = "...Lettura Apparato"
        '
        'MnuHelp
        '
        Me.MnuHelp.Index = 3
        Me.MnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGuida, Me.MnuAbout})
        Me.MnuHelp.Text = "...?"
        '
        'MnuGuida
        '
        Me.MnuGuida.Index = 0
        Me.MnuGuida.Text = "...HELP"
        '
        'MnuAbout
        '
        Me.MnuAbout.Index = 1
        Me.MnuAbout.Text = "...About"
        '
        'MnuTempor
        '
        Me.MnuTempor.Index = 4
        Me.MnuTempor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuDebug})
        Me.MnuTempor.Text = "...Tempor"
        '
        'MnuDebug
        '
        Me.MnuDebug.Index = 0
        Me.MnuDebug.Text = "...FormDebug"
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(800, 505)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmMain"
        Me.Text = "FrmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
