Partial Public Class FrmPowerOn
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.LblSpkMic = New System.Windows.Forms.Label
        Me.CmbSpkMic = New System.Windows.Forms.ComboBox
        Me.Panel72 = New System.Windows.Forms.Panel
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.Panel61 = New System.Windows.Forms.Panel
        Me.LblDualWatch = New System.Windows.Forms.Label
        Me.Panel60 = New System.Windows.Forms.Panel
        Me.CmbDualWatchP = New System.Windows.Forms.ComboBox
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.CmbDualWatchS = New System.Windows.Forms.ComboBox
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Panel59 = New System.Windows.Forms.Panel
        Me.LblGrScan = New System.Windows.Forms.Label
        Me.Panel58 = New System.Windows.Forms.Panel
        Me.CmbGrScanP = New System.Windows.Forms.ComboBox
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.CmbGrScanS = New System.Windows.Forms.ComboBox
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.Panel57 = New System.Windows.Forms.Panel
        Me.LblSquelch = New System.Windows.Forms.Label
        Me.Panel56 = New System.Windows.Forms.Panel
        Me.CmbSquelchP = New System.Windows.Forms.ComboBox
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.CmbSquelchS = New System.Windows.Forms.ComboBox
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.Panel55 = New System.Windows.Forms.Panel
        Me.LblPart = New System.Windows.Forms.Label
        Me.Panel54 = New System.Windows.Forms.Panel
        Me.CmbPartP = New System.Windows.Forms.ComboBox
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.CmbPartS = New System.Windows.Forms.ComboBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Panel53 = New System.Windows.Forms.Panel
        Me.LblCanPart = New System.Windows.Forms.Label
        Me.Panel52 = New System.Windows.Forms.Panel
        Me.CmbCanPartP = New System.Windows.Forms.ComboBox
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.CmbCanPartS = New System.Windows.Forms.ComboBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel51 = New System.Windows.Forms.Panel
        Me.LblVolToni = New System.Windows.Forms.Label
        Me.Panel50 = New System.Windows.Forms.Panel
        Me.CmbVolToniP = New System.Windows.Forms.ComboBox
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.CmbVolToniS = New System.Windows.Forms.ComboBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel49 = New System.Windows.Forms.Panel
        Me.LblAvvAcus = New System.Windows.Forms.Label
        Me.Panel48 = New System.Windows.Forms.Panel
        Me.CmbAvvAcusP = New System.Windows.Forms.ComboBox
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.CmbAvvAcusS = New System.Windows.Forms.ComboBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.LblMinVolFonia = New System.Windows.Forms.Label
        Me.Panel71 = New System.Windows.Forms.Panel
        Me.CmbMinVolFonia = New System.Windows.Forms.ComboBox
        Me.Panel70 = New System.Windows.Forms.Panel
        Me.Panel69 = New System.Windows.Forms.Panel
        Me.Panel68 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel47 = New System.Windows.Forms.Panel
        Me.LblVolFonia = New System.Windows.Forms.Label
        Me.Panel46 = New System.Windows.Forms.Panel
        Me.CmbVolFoniaP = New System.Windows.Forms.ComboBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.CmbVolFoniaS = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.LblPrimaAcc = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LblAccSucc = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Panel75 = New System.Windows.Forms.Panel
        Me.ChkRiproponiTarga = New System.Windows.Forms.CheckBox
        Me.Panel77 = New System.Windows.Forms.Panel
        Me.ChkAbilTarga = New System.Windows.Forms.CheckBox
        Me.Panel76 = New System.Windows.Forms.Panel
        Me.LstImpostazioni = New System.Windows.Forms.CheckedListBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Panel41 = New System.Windows.Forms.Panel
        Me.Panel67 = New System.Windows.Forms.Panel
        Me.LblPotMax = New System.Windows.Forms.Label
        Me.Panel66 = New System.Windows.Forms.Panel
        Me.CmbPotMax25 = New System.Windows.Forms.ComboBox
        Me.CmbPotMax10 = New System.Windows.Forms.ComboBox
        Me.Panel42 = New System.Windows.Forms.Panel
        Me.Panel43 = New System.Windows.Forms.Panel
        Me.Panel65 = New System.Windows.Forms.Panel
        Me.LblPotMed = New System.Windows.Forms.Label
        Me.Panel64 = New System.Windows.Forms.Panel
        Me.CmbPotMed25 = New System.Windows.Forms.ComboBox
        Me.CmbPotMed10 = New System.Windows.Forms.ComboBox
        Me.Panel44 = New System.Windows.Forms.Panel
        Me.Panel45 = New System.Windows.Forms.Panel
        Me.Panel63 = New System.Windows.Forms.Panel
        Me.LblPotMin = New System.Windows.Forms.Label
        Me.Panel62 = New System.Windows.Forms.Panel
        Me.CmbPotMin25 = New System.Windows.Forms.ComboBox
        Me.CmbPotMin10 = New System.Windows.Forms.ComboBox
        Me.Panel40 = New System.Windows.Forms.Panel
        Me.LblPot25 = New System.Windows.Forms.Label
        Me.LblPot10 = New System.Windows.Forms.Label
        Me.Panel39 = New System.Windows.Forms.Panel
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmbContrLCD = New System.Windows.Forms.ComboBox
        Me.LblContrLCD = New System.Windows.Forms.Label
        Me.Panel78 = New System.Windows.Forms.Panel
        Me.Panel36 = New System.Windows.Forms.Panel
        Me.LblPassword = New System.Windows.Forms.Label
        Me.TxtPassword = New System.Windows.Forms.TextBox
        Me.Panel73 = New System.Windows.Forms.Panel
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.LblPasso = New System.Windows.Forms.Label
        Me.CmbPasso = New System.Windows.Forms.ComboBox
        Me.Panel80 = New System.Windows.Forms.Panel
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.LblImpDR = New System.Windows.Forms.Label
        Me.CmbImpDR = New System.Windows.Forms.ComboBox
        Me.Panel79 = New System.Windows.Forms.Panel
        Me.Panel74 = New System.Windows.Forms.Panel
        Me.LblRXConst = New System.Windows.Forms.Label
        Me.CmbRXConst = New System.Windows.Forms.ComboBox
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.Panel35 = New System.Windows.Forms.Panel
        Me.LblAlIn = New System.Windows.Forms.Label
        Me.CmbAlIn = New System.Windows.Forms.ComboBox
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.LstPowerOn = New System.Windows.Forms.CheckedListBox
        Me.Frame1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel61.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Panel75.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel67.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel65.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel74.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.SSTab1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(719, 465)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.TabPage1)
        Me.SSTab1.Controls.Add(Me.TabPage2)
        Me.SSTab1.Controls.Add(Me.TabPage4)
        Me.SSTab1.Controls.Add(Me.TabPage3)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab1.Location = New System.Drawing.Point(3, 16)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(713, 446)
        Me.SSTab1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(705, 420)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Panel1)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(705, 420)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LstPowerOn)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(699, 248)
        Me.Panel1.TabIndex = 3
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(705, 420)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.Visible = False
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Panel33)
        Me.Frame3.Controls.Add(Me.Panel72)
        Me.Frame3.Controls.Add(Me.Panel28)
        Me.Frame3.Controls.Add(Me.Panel25)
        Me.Frame3.Controls.Add(Me.Panel26)
        Me.Frame3.Controls.Add(Me.Panel22)
        Me.Frame3.Controls.Add(Me.Panel23)
        Me.Frame3.Controls.Add(Me.Panel19)
        Me.Frame3.Controls.Add(Me.Panel20)
        Me.Frame3.Controls.Add(Me.Panel16)
        Me.Frame3.Controls.Add(Me.Panel17)
        Me.Frame3.Controls.Add(Me.Panel13)
        Me.Frame3.Controls.Add(Me.Panel14)
        Me.Frame3.Controls.Add(Me.Panel10)
        Me.Frame3.Controls.Add(Me.Panel11)
        Me.Frame3.Controls.Add(Me.Panel9)
        Me.Frame3.Controls.Add(Me.Panel7)
        Me.Frame3.Controls.Add(Me.Panel4)
        Me.Frame3.Controls.Add(Me.Panel5)
        Me.Frame3.Controls.Add(Me.Panel3)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Location = New System.Drawing.Point(0, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(705, 420)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.LblSpkMic)
        Me.Panel33.Controls.Add(Me.CmbSpkMic)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(27, 352)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(675, 23)
        Me.Panel33.TabIndex = 56
        '
        'LblSpkMic
        '
        Me.LblSpkMic.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblSpkMic.Location = New System.Drawing.Point(160, 0)
        Me.LblSpkMic.Name = "LblSpkMic"
        Me.LblSpkMic.Size = New System.Drawing.Size(216, 23)
        Me.LblSpkMic.TabIndex = 12
        Me.LblSpkMic.Text = "Label11"
        Me.LblSpkMic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbSpkMic
        '
        Me.CmbSpkMic.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbSpkMic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSpkMic.Location = New System.Drawing.Point(0, 0)
        Me.CmbSpkMic.Name = "CmbSpkMic"
        Me.CmbSpkMic.Size = New System.Drawing.Size(160, 20)
        Me.CmbSpkMic.TabIndex = 4
        '
        'Panel72
        '
        Me.Panel72.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel72.Location = New System.Drawing.Point(27, 328)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(675, 24)
        Me.Panel72.TabIndex = 54
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.Panel61)
        Me.Panel28.Controls.Add(Me.Panel60)
        Me.Panel28.Controls.Add(Me.CmbDualWatchP)
        Me.Panel28.Controls.Add(Me.Panel29)
        Me.Panel28.Controls.Add(Me.CmbDualWatchS)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(27, 303)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(675, 25)
        Me.Panel28.TabIndex = 52
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.LblDualWatch)
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel61.Location = New System.Drawing.Point(280, 0)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(368, 25)
        Me.Panel61.TabIndex = 42
        '
        'LblDualWatch
        '
        Me.LblDualWatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDualWatch.Location = New System.Drawing.Point(0, 0)
        Me.LblDualWatch.Name = "LblDualWatch"
        Me.LblDualWatch.Size = New System.Drawing.Size(368, 25)
        Me.LblDualWatch.TabIndex = 41
        Me.LblDualWatch.Text = "Label8"
        Me.LblDualWatch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel60
        '
        Me.Panel60.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel60.Location = New System.Drawing.Point(257, 0)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(23, 25)
        Me.Panel60.TabIndex = 41
        '
        'CmbDualWatchP
        '
        Me.CmbDualWatchP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbDualWatchP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDualWatchP.Location = New System.Drawing.Point(136, 0)
        Me.CmbDualWatchP.Name = "CmbDualWatchP"
        Me.CmbDualWatchP.TabIndex = 40
        '
        'Panel29
        '
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel29.Location = New System.Drawing.Point(121, 0)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(15, 25)
        Me.Panel29.TabIndex = 39
        '
        'CmbDualWatchS
        '
        Me.CmbDualWatchS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbDualWatchS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDualWatchS.ItemHeight = 13
        Me.CmbDualWatchS.Location = New System.Drawing.Point(0, 0)
        Me.CmbDualWatchS.Name = "CmbDualWatchS"
        Me.CmbDualWatchS.TabIndex = 38
        '
        'Panel25
        '
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(27, 299)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(675, 4)
        Me.Panel25.TabIndex = 51
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Panel59)
        Me.Panel26.Controls.Add(Me.Panel58)
        Me.Panel26.Controls.Add(Me.CmbGrScanP)
        Me.Panel26.Controls.Add(Me.Panel27)
        Me.Panel26.Controls.Add(Me.CmbGrScanS)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(27, 276)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(675, 23)
        Me.Panel26.TabIndex = 50
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.LblGrScan)
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel59.Location = New System.Drawing.Point(280, 0)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(368, 23)
        Me.Panel59.TabIndex = 40
        '
        'LblGrScan
        '
        Me.LblGrScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblGrScan.Location = New System.Drawing.Point(0, 0)
        Me.LblGrScan.Name = "LblGrScan"
        Me.LblGrScan.Size = New System.Drawing.Size(368, 23)
        Me.LblGrScan.TabIndex = 39
        Me.LblGrScan.Text = "Label7"
        Me.LblGrScan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel58
        '
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel58.Location = New System.Drawing.Point(257, 0)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(23, 23)
        Me.Panel58.TabIndex = 39
        '
        'CmbGrScanP
        '
        Me.CmbGrScanP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbGrScanP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGrScanP.Location = New System.Drawing.Point(136, 0)
        Me.CmbGrScanP.Name = "CmbGrScanP"
        Me.CmbGrScanP.TabIndex = 38
        '
        'Panel27
        '
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel27.Location = New System.Drawing.Point(121, 0)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(15, 23)
        Me.Panel27.TabIndex = 37
        '
        'CmbGrScanS
        '
        Me.CmbGrScanS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbGrScanS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGrScanS.ItemHeight = 13
        Me.CmbGrScanS.Location = New System.Drawing.Point(0, 0)
        Me.CmbGrScanS.Name = "CmbGrScanS"
        Me.CmbGrScanS.TabIndex = 36
        '
        'Panel22
        '
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(27, 271)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(675, 5)
        Me.Panel22.TabIndex = 49
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.Panel57)
        Me.Panel23.Controls.Add(Me.Panel56)
        Me.Panel23.Controls.Add(Me.CmbSquelchP)
        Me.Panel23.Controls.Add(Me.Panel24)
        Me.Panel23.Controls.Add(Me.CmbSquelchS)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(27, 247)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(675, 24)
        Me.Panel23.TabIndex = 48
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.LblSquelch)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel57.Location = New System.Drawing.Point(280, 0)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(368, 24)
        Me.Panel57.TabIndex = 40
        '
        'LblSquelch
        '
        Me.LblSquelch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblSquelch.Location = New System.Drawing.Point(0, 0)
        Me.LblSquelch.Name = "LblSquelch"
        Me.LblSquelch.Size = New System.Drawing.Size(368, 24)
        Me.LblSquelch.TabIndex = 39
        Me.LblSquelch.Text = "Label6"
        Me.LblSquelch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel56
        '
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel56.Location = New System.Drawing.Point(257, 0)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(23, 24)
        Me.Panel56.TabIndex = 39
        '
        'CmbSquelchP
        '
        Me.CmbSquelchP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbSquelchP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSquelchP.Location = New System.Drawing.Point(136, 0)
        Me.CmbSquelchP.Name = "CmbSquelchP"
        Me.CmbSquelchP.TabIndex = 38
        '
        'Panel24
        '
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel24.Location = New System.Drawing.Point(121, 0)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(15, 24)
        Me.Panel24.TabIndex = 37
        '
        'CmbSquelchS
        '
        Me.CmbSquelchS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbSquelchS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSquelchS.ItemHeight = 13
        Me.CmbSquelchS.Location = New System.Drawing.Point(0, 0)
        Me.CmbSquelchS.Name = "CmbSquelchS"
        Me.CmbSquelchS.TabIndex = 36
        '
        'Panel19
        '
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(27, 244)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(675, 3)
        Me.Panel19.TabIndex = 47
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Panel55)
        Me.Panel20.Controls.Add(Me.Panel54)
        Me.Panel20.Controls.Add(Me.CmbPartP)
        Me.Panel20.Controls.Add(Me.Panel21)
        Me.Panel20.Controls.Add(Me.CmbPartS)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(27, 219)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(675, 25)
        Me.Panel20.TabIndex = 46
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.LblPart)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel55.Location = New System.Drawing.Point(280, 0)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(368, 25)
        Me.Panel55.TabIndex = 38
        '
        'LblPart
        '
        Me.LblPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblPart.Location = New System.Drawing.Point(0, 0)
        Me.LblPart.Name = "LblPart"
        Me.LblPart.Size = New System.Drawing.Size(368, 25)
        Me.LblPart.TabIndex = 37
        Me.LblPart.Text = "Label5"
        Me.LblPart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel54
        '
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel54.Location = New System.Drawing.Point(257, 0)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(23, 25)
        Me.Panel54.TabIndex = 37
        '
        'CmbPartP
        '
        Me.CmbPartP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPartP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPartP.Location = New System.Drawing.Point(136, 0)
        Me.CmbPartP.Name = "CmbPartP"
        Me.CmbPartP.TabIndex = 36
        '
        'Panel21
        '
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel21.Location = New System.Drawing.Point(121, 0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(15, 25)
        Me.Panel21.TabIndex = 35
        '
        'CmbPartS
        '
        Me.CmbPartS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPartS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPartS.ItemHeight = 13
        Me.CmbPartS.Location = New System.Drawing.Point(0, 0)
        Me.CmbPartS.Name = "CmbPartS"
        Me.CmbPartS.TabIndex = 34
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(27, 216)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(675, 3)
        Me.Panel16.TabIndex = 45
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Panel53)
        Me.Panel17.Controls.Add(Me.Panel52)
        Me.Panel17.Controls.Add(Me.CmbCanPartP)
        Me.Panel17.Controls.Add(Me.Panel18)
        Me.Panel17.Controls.Add(Me.CmbCanPartS)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(27, 192)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(675, 24)
        Me.Panel17.TabIndex = 44
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.LblCanPart)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel53.Location = New System.Drawing.Point(280, 0)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(368, 24)
        Me.Panel53.TabIndex = 38
        '
        'LblCanPart
        '
        Me.LblCanPart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCanPart.Location = New System.Drawing.Point(0, 0)
        Me.LblCanPart.Name = "LblCanPart"
        Me.LblCanPart.Size = New System.Drawing.Size(368, 24)
        Me.LblCanPart.TabIndex = 37
        Me.LblCanPart.Text = "Label4"
        Me.LblCanPart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel52
        '
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel52.Location = New System.Drawing.Point(257, 0)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(23, 24)
        Me.Panel52.TabIndex = 37
        '
        'CmbCanPartP
        '
        Me.CmbCanPartP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbCanPartP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCanPartP.Location = New System.Drawing.Point(136, 0)
        Me.CmbCanPartP.Name = "CmbCanPartP"
        Me.CmbCanPartP.TabIndex = 36
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel18.Location = New System.Drawing.Point(121, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(15, 24)
        Me.Panel18.TabIndex = 35
        '
        'CmbCanPartS
        '
        Me.CmbCanPartS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbCanPartS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCanPartS.ItemHeight = 13
        Me.CmbCanPartS.Location = New System.Drawing.Point(0, 0)
        Me.CmbCanPartS.Name = "CmbCanPartS"
        Me.CmbCanPartS.TabIndex = 34
        '
        'Panel13
        '
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(27, 187)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(675, 5)
        Me.Panel13.TabIndex = 43
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Panel51)
        Me.Panel14.Controls.Add(Me.Panel50)
        Me.Panel14.Controls.Add(Me.CmbVolToniP)
        Me.Panel14.Controls.Add(Me.Panel15)
        Me.Panel14.Controls.Add(Me.CmbVolToniS)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(27, 164)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(675, 23)
        Me.Panel14.TabIndex = 42
        '
        'Panel51
        '
        Me.Panel51.Controls.Add(Me.LblVolToni)
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel51.Location = New System.Drawing.Point(280, 0)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(368, 23)
        Me.Panel51.TabIndex = 36
        '
        'LblVolToni
        '
        Me.LblVolToni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblVolToni.Location = New System.Drawing.Point(0, 0)
        Me.LblVolToni.Name = "LblVolToni"
        Me.LblVolToni.Size = New System.Drawing.Size(368, 23)
        Me.LblVolToni.TabIndex = 35
        Me.LblVolToni.Text = "Label3"
        Me.LblVolToni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel50
        '
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel50.Location = New System.Drawing.Point(257, 0)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(23, 23)
        Me.Panel50.TabIndex = 35
        '
        'CmbVolToniP
        '
        Me.CmbVolToniP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbVolToniP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbVolToniP.Location = New System.Drawing.Point(136, 0)
        Me.CmbVolToniP.Name = "CmbVolToniP"
        Me.CmbVolToniP.TabIndex = 34
        '
        'Panel15
        '
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel15.Location = New System.Drawing.Point(121, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(15, 23)
        Me.Panel15.TabIndex = 33
        '
        'CmbVolToniS
        '
        Me.CmbVolToniS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbVolToniS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbVolToniS.ItemHeight = 13
        Me.CmbVolToniS.Location = New System.Drawing.Point(0, 0)
        Me.CmbVolToniS.Name = "CmbVolToniS"
        Me.CmbVolToniS.TabIndex = 32
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(27, 159)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(675, 5)
        Me.Panel10.TabIndex = 41
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel49)
        Me.Panel11.Controls.Add(Me.Panel48)
        Me.Panel11.Controls.Add(Me.CmbAvvAcusP)
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Controls.Add(Me.CmbAvvAcusS)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(27, 135)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(675, 24)
        Me.Panel11.TabIndex = 40
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.LblAvvAcus)
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel49.Location = New System.Drawing.Point(280, 0)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(368, 24)
        Me.Panel49.TabIndex = 34
        '
        'LblAvvAcus
        '
        Me.LblAvvAcus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblAvvAcus.Location = New System.Drawing.Point(0, 0)
        Me.LblAvvAcus.Name = "LblAvvAcus"
        Me.LblAvvAcus.Size = New System.Drawing.Size(368, 24)
        Me.LblAvvAcus.TabIndex = 33
        Me.LblAvvAcus.Text = "Label2"
        Me.LblAvvAcus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel48
        '
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel48.Location = New System.Drawing.Point(257, 0)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(23, 24)
        Me.Panel48.TabIndex = 33
        '
        'CmbAvvAcusP
        '
        Me.CmbAvvAcusP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbAvvAcusP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAvvAcusP.ItemHeight = 13
        Me.CmbAvvAcusP.Location = New System.Drawing.Point(136, 0)
        Me.CmbAvvAcusP.Name = "CmbAvvAcusP"
        Me.CmbAvvAcusP.TabIndex = 32
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(121, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(15, 24)
        Me.Panel12.TabIndex = 31
        '
        'CmbAvvAcusS
        '
        Me.CmbAvvAcusS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbAvvAcusS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAvvAcusS.ItemHeight = 13
        Me.CmbAvvAcusS.Location = New System.Drawing.Point(0, 0)
        Me.CmbAvvAcusS.Name = "CmbAvvAcusS"
        Me.CmbAvvAcusS.TabIndex = 30
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.LblMinVolFonia)
        Me.Panel9.Controls.Add(Me.Panel71)
        Me.Panel9.Controls.Add(Me.CmbMinVolFonia)
        Me.Panel9.Controls.Add(Me.Panel70)
        Me.Panel9.Controls.Add(Me.Panel69)
        Me.Panel9.Controls.Add(Me.Panel68)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(27, 103)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(675, 32)
        Me.Panel9.TabIndex = 39
        '
        'LblMinVolFonia
        '
        Me.LblMinVolFonia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblMinVolFonia.Location = New System.Drawing.Point(280, 4)
        Me.LblMinVolFonia.Name = "LblMinVolFonia"
        Me.LblMinVolFonia.Size = New System.Drawing.Size(395, 24)
        Me.LblMinVolFonia.TabIndex = 47
        Me.LblMinVolFonia.Text = "Label1"
        Me.LblMinVolFonia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel71
        '
        Me.Panel71.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel71.Location = New System.Drawing.Point(257, 4)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(23, 24)
        Me.Panel71.TabIndex = 46
        '
        'CmbMinVolFonia
        '
        Me.CmbMinVolFonia.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbMinVolFonia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMinVolFonia.ItemHeight = 13
        Me.CmbMinVolFonia.Location = New System.Drawing.Point(136, 4)
        Me.CmbMinVolFonia.Name = "CmbMinVolFonia"
        Me.CmbMinVolFonia.TabIndex = 45
        '
        'Panel70
        '
        Me.Panel70.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel70.Location = New System.Drawing.Point(0, 4)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(136, 24)
        Me.Panel70.TabIndex = 44
        '
        'Panel69
        '
        Me.Panel69.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel69.Location = New System.Drawing.Point(0, 28)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(675, 4)
        Me.Panel69.TabIndex = 43
        '
        'Panel68
        '
        Me.Panel68.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel68.Location = New System.Drawing.Point(0, 0)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(675, 4)
        Me.Panel68.TabIndex = 42
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Panel47)
        Me.Panel7.Controls.Add(Me.Panel46)
        Me.Panel7.Controls.Add(Me.CmbVolFoniaP)
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Controls.Add(Me.CmbVolFoniaS)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(27, 80)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(675, 23)
        Me.Panel7.TabIndex = 38
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.LblVolFonia)
        Me.Panel47.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel47.Location = New System.Drawing.Point(280, 0)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(368, 23)
        Me.Panel47.TabIndex = 32
        '
        'LblVolFonia
        '
        Me.LblVolFonia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblVolFonia.Location = New System.Drawing.Point(0, 0)
        Me.LblVolFonia.Name = "LblVolFonia"
        Me.LblVolFonia.Size = New System.Drawing.Size(368, 23)
        Me.LblVolFonia.TabIndex = 31
        Me.LblVolFonia.Text = "Label1"
        Me.LblVolFonia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel46
        '
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel46.Location = New System.Drawing.Point(257, 0)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(23, 23)
        Me.Panel46.TabIndex = 31
        '
        'CmbVolFoniaP
        '
        Me.CmbVolFoniaP.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbVolFoniaP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbVolFoniaP.ItemHeight = 13
        Me.CmbVolFoniaP.Location = New System.Drawing.Point(136, 0)
        Me.CmbVolFoniaP.Name = "CmbVolFoniaP"
        Me.CmbVolFoniaP.TabIndex = 30
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(121, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(15, 23)
        Me.Panel8.TabIndex = 29
        '
        'CmbVolFoniaS
        '
        Me.CmbVolFoniaS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbVolFoniaS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbVolFoniaS.ItemHeight = 13
        Me.CmbVolFoniaS.Location = New System.Drawing.Point(0, 0)
        Me.CmbVolFoniaS.Name = "CmbVolFoniaS"
        Me.CmbVolFoniaS.TabIndex = 9
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblPrimaAcc)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.LblAccSucc)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(27, 31)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(675, 49)
        Me.Panel4.TabIndex = 37
        '
        'LblPrimaAcc
        '
        Me.LblPrimaAcc.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPrimaAcc.Location = New System.Drawing.Point(136, 0)
        Me.LblPrimaAcc.Name = "LblPrimaAcc"
        Me.LblPrimaAcc.Size = New System.Drawing.Size(120, 49)
        Me.LblPrimaAcc.TabIndex = 29
        Me.LblPrimaAcc.Text = "Label10"
        Me.LblPrimaAcc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(120, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(16, 49)
        Me.Panel6.TabIndex = 28
        '
        'LblAccSucc
        '
        Me.LblAccSucc.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblAccSucc.Location = New System.Drawing.Point(0, 0)
        Me.LblAccSucc.Name = "LblAccSucc"
        Me.LblAccSucc.Size = New System.Drawing.Size(120, 49)
        Me.LblAccSucc.TabIndex = 26
        Me.LblAccSucc.Text = "Label9"
        Me.LblAccSucc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(27, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(675, 15)
        Me.Panel5.TabIndex = 36
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(3, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(24, 401)
        Me.Panel3.TabIndex = 34
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Frame6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(705, 420)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'Frame6
        '
        Me.Frame6.Controls.Add(Me.Panel75)
        Me.Frame6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame6.Location = New System.Drawing.Point(0, 0)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(705, 420)
        Me.Frame6.TabIndex = 0
        Me.Frame6.TabStop = False
        '
        'Panel75
        '
        Me.Panel75.Controls.Add(Me.ChkRiproponiTarga)
        Me.Panel75.Controls.Add(Me.Panel77)
        Me.Panel75.Controls.Add(Me.ChkAbilTarga)
        Me.Panel75.Controls.Add(Me.Panel76)
        Me.Panel75.Controls.Add(Me.LstImpostazioni)
        Me.Panel75.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel75.Location = New System.Drawing.Point(3, 16)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(293, 401)
        Me.Panel75.TabIndex = 0
        '
        'ChkRiproponiTarga
        '
        Me.ChkRiproponiTarga.Dock = System.Windows.Forms.DockStyle.Top
        Me.ChkRiproponiTarga.Location = New System.Drawing.Point(0, 284)
        Me.ChkRiproponiTarga.Name = "ChkRiproponiTarga"
        Me.ChkRiproponiTarga.Size = New System.Drawing.Size(293, 24)
        Me.ChkRiproponiTarga.TabIndex = 4
        Me.ChkRiproponiTarga.Text = "CheckBox2"
        '
        'Panel77
        '
        Me.Panel77.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel77.Location = New System.Drawing.Point(0, 276)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Size = New System.Drawing.Size(293, 8)
        Me.Panel77.TabIndex = 3
        '
        'ChkAbilTarga
        '
        Me.ChkAbilTarga.Dock = System.Windows.Forms.DockStyle.Top
        Me.ChkAbilTarga.Location = New System.Drawing.Point(0, 252)
        Me.ChkAbilTarga.Name = "ChkAbilTarga"
        Me.ChkAbilTarga.Size = New System.Drawing.Size(293, 24)
        Me.ChkAbilTarga.TabIndex = 2
        Me.ChkAbilTarga.Text = "ChkAbilTarga"
        '
        'Panel76
        '
        Me.Panel76.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel76.Location = New System.Drawing.Point(0, 244)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(293, 8)
        Me.Panel76.TabIndex = 1
        '
        'LstImpostazioni
        '
        Me.LstImpostazioni.Dock = System.Windows.Forms.DockStyle.Top
        Me.LstImpostazioni.Location = New System.Drawing.Point(0, 0)
        Me.LstImpostazioni.Name = "LstImpostazioni"
        Me.LstImpostazioni.Size = New System.Drawing.Size(293, 244)
        Me.LstImpostazioni.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Frame5)
        Me.TabPage3.Controls.Add(Me.Frame4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(705, 420)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.Visible = False
        '
        'Frame5
        '
        Me.Frame5.Controls.Add(Me.Panel41)
        Me.Frame5.Controls.Add(Me.Panel42)
        Me.Frame5.Controls.Add(Me.Panel43)
        Me.Frame5.Controls.Add(Me.Panel44)
        Me.Frame5.Controls.Add(Me.Panel45)
        Me.Frame5.Controls.Add(Me.Panel40)
        Me.Frame5.Controls.Add(Me.Panel39)
        Me.Frame5.Controls.Add(Me.Panel38)
        Me.Frame5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame5.Location = New System.Drawing.Point(0, 232)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(705, 160)
        Me.Frame5.TabIndex = 1
        Me.Frame5.TabStop = False
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.Panel67)
        Me.Panel41.Controls.Add(Me.Panel66)
        Me.Panel41.Controls.Add(Me.CmbPotMax25)
        Me.Panel41.Controls.Add(Me.CmbPotMax10)
        Me.Panel41.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel41.Location = New System.Drawing.Point(27, 108)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(675, 24)
        Me.Panel41.TabIndex = 23
        '
        'Panel67
        '
        Me.Panel67.Controls.Add(Me.LblPotMax)
        Me.Panel67.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel67.Location = New System.Drawing.Point(272, 0)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(368, 24)
        Me.Panel67.TabIndex = 18
        '
        'LblPotMax
        '
        Me.LblPotMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblPotMax.Location = New System.Drawing.Point(0, 0)
        Me.LblPotMax.Name = "LblPotMax"
        Me.LblPotMax.Size = New System.Drawing.Size(368, 24)
        Me.LblPotMax.TabIndex = 17
        Me.LblPotMax.Text = "Label17"
        Me.LblPotMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel66
        '
        Me.Panel66.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel66.Location = New System.Drawing.Point(246, 0)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(26, 24)
        Me.Panel66.TabIndex = 17
        '
        'CmbPotMax25
        '
        Me.CmbPotMax25.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPotMax25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPotMax25.Location = New System.Drawing.Point(123, 0)
        Me.CmbPotMax25.Name = "CmbPotMax25"
        Me.CmbPotMax25.Size = New System.Drawing.Size(123, 20)
        Me.CmbPotMax25.TabIndex = 16
        '
        'CmbPotMax10
        '
        Me.CmbPotMax10.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPotMax10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPotMax10.ItemHeight = 13
        Me.CmbPotMax10.Location = New System.Drawing.Point(0, 0)
        Me.CmbPotMax10.Name = "CmbPotMax10"
        Me.CmbPotMax10.Size = New System.Drawing.Size(123, 20)
        Me.CmbPotMax10.TabIndex = 7
        '
        'Panel42
        '
        Me.Panel42.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel42.Location = New System.Drawing.Point(27, 102)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(675, 6)
        Me.Panel42.TabIndex = 22
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.Panel65)
        Me.Panel43.Controls.Add(Me.Panel64)
        Me.Panel43.Controls.Add(Me.CmbPotMed25)
        Me.Panel43.Controls.Add(Me.CmbPotMed10)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(27, 78)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(675, 24)
        Me.Panel43.TabIndex = 21
        '
        'Panel65
        '
        Me.Panel65.Controls.Add(Me.LblPotMed)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel65.Location = New System.Drawing.Point(272, 0)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(368, 24)
        Me.Panel65.TabIndex = 17
        '
        'LblPotMed
        '
        Me.LblPotMed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblPotMed.Location = New System.Drawing.Point(0, 0)
        Me.LblPotMed.Name = "LblPotMed"
        Me.LblPotMed.Size = New System.Drawing.Size(368, 24)
        Me.LblPotMed.TabIndex = 16
        Me.LblPotMed.Text = "Label16"
        Me.LblPotMed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel64
        '
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel64.Location = New System.Drawing.Point(246, 0)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(26, 24)
        Me.Panel64.TabIndex = 16
        '
        'CmbPotMed25
        '
        Me.CmbPotMed25.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPotMed25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPotMed25.ItemHeight = 13
        Me.CmbPotMed25.Location = New System.Drawing.Point(123, 0)
        Me.CmbPotMed25.Name = "CmbPotMed25"
        Me.CmbPotMed25.Size = New System.Drawing.Size(123, 20)
        Me.CmbPotMed25.TabIndex = 15
        '
        'CmbPotMed10
        '
        Me.CmbPotMed10.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPotMed10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPotMed10.ItemHeight = 13
        Me.CmbPotMed10.Location = New System.Drawing.Point(0, 0)
        Me.CmbPotMed10.Name = "CmbPotMed10"
        Me.CmbPotMed10.Size = New System.Drawing.Size(123, 20)
        Me.CmbPotMed10.TabIndex = 6
        '
        'Panel44
        '
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(27, 72)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(675, 6)
        Me.Panel44.TabIndex = 20
        '
        'Panel45
        '
        Me.Panel45.Controls.Add(Me.Panel63)
        Me.Panel45.Controls.Add(Me.Panel62)
        Me.Panel45.Controls.Add(Me.CmbPotMin25)
        Me.Panel45.Controls.Add(Me.CmbPotMin10)
        Me.Panel45.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel45.Location = New System.Drawing.Point(27, 48)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(675, 24)
        Me.Panel45.TabIndex = 19
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.LblPotMin)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel63.Location = New System.Drawing.Point(272, 0)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(368, 24)
        Me.Panel63.TabIndex = 10
        '
        'LblPotMin
        '
        Me.LblPotMin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblPotMin.Location = New System.Drawing.Point(0, 0)
        Me.LblPotMin.Name = "LblPotMin"
        Me.LblPotMin.Size = New System.Drawing.Size(368, 24)
        Me.LblPotMin.TabIndex = 14
        Me.LblPotMin.Text = "Label15"
        Me.LblPotMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel62
        '
        Me.Panel62.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel62.Location = New System.Drawing.Point(246, 0)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(26, 24)
        Me.Panel62.TabIndex = 9
        '
        'CmbPotMin25
        '
        Me.CmbPotMin25.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPotMin25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPotMin25.ItemHeight = 13
        Me.CmbPotMin25.Location = New System.Drawing.Point(123, 0)
        Me.CmbPotMin25.Name = "CmbPotMin25"
        Me.CmbPotMin25.Size = New System.Drawing.Size(123, 20)
        Me.CmbPotMin25.TabIndex = 8
        '
        'CmbPotMin10
        '
        Me.CmbPotMin10.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPotMin10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPotMin10.ItemHeight = 13
        Me.CmbPotMin10.Location = New System.Drawing.Point(0, 0)
        Me.CmbPotMin10.Name = "CmbPotMin10"
        Me.CmbPotMin10.Size = New System.Drawing.Size(123, 20)
        Me.CmbPotMin10.TabIndex = 5
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.LblPot25)
        Me.Panel40.Controls.Add(Me.LblPot10)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(27, 24)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(675, 24)
        Me.Panel40.TabIndex = 17
        '
        'LblPot25
        '
        Me.LblPot25.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPot25.Location = New System.Drawing.Point(120, 0)
        Me.LblPot25.Name = "LblPot25"
        Me.LblPot25.Size = New System.Drawing.Size(120, 24)
        Me.LblPot25.TabIndex = 13
        Me.LblPot25.Text = "Label19"
        Me.LblPot25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblPot10
        '
        Me.LblPot10.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPot10.Location = New System.Drawing.Point(0, 0)
        Me.LblPot10.Name = "LblPot10"
        Me.LblPot10.Size = New System.Drawing.Size(120, 24)
        Me.LblPot10.TabIndex = 12
        Me.LblPot10.Text = "Label18"
        Me.LblPot10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel39
        '
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(27, 16)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(675, 8)
        Me.Panel39.TabIndex = 16
        '
        'Panel38
        '
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel38.Location = New System.Drawing.Point(3, 16)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(24, 141)
        Me.Panel38.TabIndex = 12
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.GroupBox1)
        Me.Frame4.Controls.Add(Me.Panel78)
        Me.Frame4.Controls.Add(Me.Panel36)
        Me.Frame4.Controls.Add(Me.Panel73)
        Me.Frame4.Controls.Add(Me.Panel31)
        Me.Frame4.Controls.Add(Me.Panel80)
        Me.Frame4.Controls.Add(Me.Panel34)
        Me.Frame4.Controls.Add(Me.Panel79)
        Me.Frame4.Controls.Add(Me.Panel74)
        Me.Frame4.Controls.Add(Me.Panel37)
        Me.Frame4.Controls.Add(Me.Panel35)
        Me.Frame4.Controls.Add(Me.Panel32)
        Me.Frame4.Controls.Add(Me.Panel30)
        Me.Frame4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame4.Location = New System.Drawing.Point(0, 0)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(705, 232)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbContrLCD)
        Me.GroupBox1.Controls.Add(Me.LblContrLCD)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(27, 172)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(675, 52)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        '
        'CmbContrLCD
        '
        Me.CmbContrLCD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContrLCD.Location = New System.Drawing.Point(176, 16)
        Me.CmbContrLCD.Name = "CmbContrLCD"
        Me.CmbContrLCD.Size = New System.Drawing.Size(160, 21)
        Me.CmbContrLCD.TabIndex = 16
        '
        'LblContrLCD
        '
        Me.LblContrLCD.Location = New System.Drawing.Point(16, 16)
        Me.LblContrLCD.Name = "LblContrLCD"
        Me.LblContrLCD.Size = New System.Drawing.Size(160, 24)
        Me.LblContrLCD.TabIndex = 15
        Me.LblContrLCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel78
        '
        Me.Panel78.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel78.Location = New System.Drawing.Point(27, 164)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Size = New System.Drawing.Size(675, 8)
        Me.Panel78.TabIndex = 21
        '
        'Panel36
        '
        Me.Panel36.Controls.Add(Me.LblPassword)
        Me.Panel36.Controls.Add(Me.TxtPassword)
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(27, 140)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(675, 24)
        Me.Panel36.TabIndex = 18
        '
        'LblPassword
        '
        Me.LblPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPassword.Location = New System.Drawing.Point(160, 0)
        Me.LblPassword.Name = "LblPassword"
        Me.LblPassword.Size = New System.Drawing.Size(216, 24)
        Me.LblPassword.TabIndex = 15
        Me.LblPassword.Text = "Label13"
        Me.LblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtPassword
        '
        Me.TxtPassword.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtPassword.Location = New System.Drawing.Point(0, 0)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.Size = New System.Drawing.Size(160, 20)
        Me.TxtPassword.TabIndex = 14
        Me.TxtPassword.Text = ""
        '
        'Panel73
        '
        Me.Panel73.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel73.Location = New System.Drawing.Point(27, 134)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(675, 6)
        Me.Panel73.TabIndex = 20
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.LblPasso)
        Me.Panel31.Controls.Add(Me.CmbPasso)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(27, 110)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(675, 24)
        Me.Panel31.TabIndex = 61
        '
        'LblPasso
        '
        Me.LblPasso.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPasso.Location = New System.Drawing.Point(160, 0)
        Me.LblPasso.Name = "LblPasso"
        Me.LblPasso.Size = New System.Drawing.Size(216, 24)
        Me.LblPasso.TabIndex = 14
        Me.LblPasso.Text = "Label12"
        Me.LblPasso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbPasso
        '
        Me.CmbPasso.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPasso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPasso.Location = New System.Drawing.Point(0, 0)
        Me.CmbPasso.Name = "CmbPasso"
        Me.CmbPasso.Size = New System.Drawing.Size(160, 20)
        Me.CmbPasso.TabIndex = 13
        '
        'Panel80
        '
        Me.Panel80.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel80.Location = New System.Drawing.Point(27, 104)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(675, 6)
        Me.Panel80.TabIndex = 60
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.LblImpDR)
        Me.Panel34.Controls.Add(Me.CmbImpDR)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(27, 80)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(675, 24)
        Me.Panel34.TabIndex = 59
        '
        'LblImpDR
        '
        Me.LblImpDR.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblImpDR.Location = New System.Drawing.Point(160, 0)
        Me.LblImpDR.Name = "LblImpDR"
        Me.LblImpDR.Size = New System.Drawing.Size(216, 24)
        Me.LblImpDR.TabIndex = 14
        Me.LblImpDR.Text = "Label12"
        Me.LblImpDR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbImpDR
        '
        Me.CmbImpDR.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbImpDR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbImpDR.Location = New System.Drawing.Point(0, 0)
        Me.CmbImpDR.Name = "CmbImpDR"
        Me.CmbImpDR.Size = New System.Drawing.Size(160, 20)
        Me.CmbImpDR.TabIndex = 13
        '
        'Panel79
        '
        Me.Panel79.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel79.Location = New System.Drawing.Point(27, 74)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Size = New System.Drawing.Size(675, 6)
        Me.Panel79.TabIndex = 58
        '
        'Panel74
        '
        Me.Panel74.Controls.Add(Me.LblRXConst)
        Me.Panel74.Controls.Add(Me.CmbRXConst)
        Me.Panel74.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel74.Location = New System.Drawing.Point(27, 50)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(675, 24)
        Me.Panel74.TabIndex = 19
        '
        'LblRXConst
        '
        Me.LblRXConst.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblRXConst.Location = New System.Drawing.Point(160, 0)
        Me.LblRXConst.Name = "LblRXConst"
        Me.LblRXConst.Size = New System.Drawing.Size(216, 24)
        Me.LblRXConst.TabIndex = 14
        Me.LblRXConst.Text = "Label12"
        Me.LblRXConst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbRXConst
        '
        Me.CmbRXConst.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbRXConst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRXConst.Location = New System.Drawing.Point(0, 0)
        Me.CmbRXConst.Name = "CmbRXConst"
        Me.CmbRXConst.Size = New System.Drawing.Size(160, 20)
        Me.CmbRXConst.TabIndex = 13
        '
        'Panel37
        '
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(27, 44)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(675, 6)
        Me.Panel37.TabIndex = 17
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.LblAlIn)
        Me.Panel35.Controls.Add(Me.CmbAlIn)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(27, 20)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(675, 24)
        Me.Panel35.TabIndex = 16
        '
        'LblAlIn
        '
        Me.LblAlIn.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblAlIn.Location = New System.Drawing.Point(160, 0)
        Me.LblAlIn.Name = "LblAlIn"
        Me.LblAlIn.Size = New System.Drawing.Size(216, 24)
        Me.LblAlIn.TabIndex = 14
        Me.LblAlIn.Text = "Label12"
        Me.LblAlIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbAlIn
        '
        Me.CmbAlIn.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbAlIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAlIn.Location = New System.Drawing.Point(0, 0)
        Me.CmbAlIn.Name = "CmbAlIn"
        Me.CmbAlIn.Size = New System.Drawing.Size(160, 20)
        Me.CmbAlIn.TabIndex = 13
        '
        'Panel32
        '
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(27, 16)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(675, 4)
        Me.Panel32.TabIndex = 9
        '
        'Panel30
        '
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel30.Location = New System.Drawing.Point(3, 16)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(24, 213)
        Me.Panel30.TabIndex = 6
        '
        'LstPowerOn
        '
        Me.LstPowerOn.CheckOnClick = True
        Me.LstPowerOn.Dock = System.Windows.Forms.DockStyle.Left
        Me.LstPowerOn.Location = New System.Drawing.Point(0, 0)
        Me.LstPowerOn.Name = "LstPowerOn"
        Me.LstPowerOn.Size = New System.Drawing.Size(240, 244)
        Me.LstPowerOn.TabIndex = 3
        '
        'FrmPowerOn
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(719, 465)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmPowerOn"
        Me.Text = "FrmPowerOn00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel28.ResumeLayout(False)
        Me.Panel61.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel59.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel57.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel55.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel53.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel51.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel49.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel47.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Panel75.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.Panel67.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.Panel65.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel63.ResumeLayout(False)
        Me.Panel40.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel74.ResumeLayout(False)
        Me.Panel35.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
