<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetCom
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents LblGPS As System.Windows.Forms.Label
    Friend WithEvents TxtGPS As System.Windows.Forms.TextBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents LblCarASCII As System.Windows.Forms.Label
    Friend WithEvents CmbCarASCII As System.Windows.Forms.ComboBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents LblMaxByte As System.Windows.Forms.Label
    Friend WithEvents CmbMaxByte As System.Windows.Forms.ComboBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents LblChiPacc As System.Windows.Forms.Label
    Friend WithEvents CmbChiPacc As System.Windows.Forms.ComboBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents LblHigh As System.Windows.Forms.Label
    Friend WithEvents CmbHigh As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblLow As System.Windows.Forms.Label
    Friend WithEvents CmbLow As System.Windows.Forms.ComboBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents LblContrFlus As System.Windows.Forms.Label
    Friend WithEvents CmbContrFlus As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LblStop As System.Windows.Forms.Label
    Friend WithEvents CmbStop As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LblPar As System.Windows.Forms.Label
    Friend WithEvents CmbPar As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblBitDati As System.Windows.Forms.Label
    Friend WithEvents CmbBitDati As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LblBitRate As System.Windows.Forms.Label
    Friend WithEvents CmbBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents LblBitRateGPS As System.Windows.Forms.Label
    Friend WithEvents CmbBitRateGPS As System.Windows.Forms.ComboBox
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents LblDatiGPS As System.Windows.Forms.Label
    Friend WithEvents CmbDatiGPS As System.Windows.Forms.ComboBox
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents LblParGPS As System.Windows.Forms.Label
    Friend WithEvents CmbParGPS As System.Windows.Forms.ComboBox
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents LblStopGPS As System.Windows.Forms.Label
    Friend WithEvents CmbStopGPS As System.Windows.Forms.ComboBox
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents LblNMEAGPS As System.Windows.Forms.Label
    Friend WithEvents TXTNMEAGPS As System.Windows.Forms.TextBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents LblLink As System.Windows.Forms.Label
    Friend WithEvents CmbLink As System.Windows.Forms.ComboBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.LblLink = New System.Windows.Forms.Label
        Me.CmbLink = New System.Windows.Forms.ComboBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.LblGPS = New System.Windows.Forms.Label
        Me.TxtGPS = New System.Windows.Forms.TextBox
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.LblCarASCII = New System.Windows.Forms.Label
        Me.CmbCarASCII = New System.Windows.Forms.ComboBox
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.LblMaxByte = New System.Windows.Forms.Label
        Me.CmbMaxByte = New System.Windows.Forms.ComboBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.LblChiPacc = New System.Windows.Forms.Label
        Me.CmbChiPacc = New System.Windows.Forms.ComboBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LblHigh = New System.Windows.Forms.Label
        Me.CmbHigh = New System.Windows.Forms.ComboBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.LblLow = New System.Windows.Forms.Label
        Me.CmbLow = New System.Windows.Forms.ComboBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.LblContrFlus = New System.Windows.Forms.Label
        Me.CmbContrFlus = New System.Windows.Forms.ComboBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.LblStop = New System.Windows.Forms.Label
        Me.CmbStop = New System.Windows.Forms.ComboBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LblPar = New System.Windows.Forms.Label
        Me.CmbPar = New System.Windows.Forms.ComboBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LblBitDati = New System.Windows.Forms.Label
        Me.CmbBitDati = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LblBitRate = New System.Windows.Forms.Label
        Me.CmbBitRate = New System.Windows.Forms.ComboBox
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.LblNMEAGPS = New System.Windows.Forms.Label
        Me.TXTNMEAGPS = New System.Windows.Forms.TextBox
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.LblStopGPS = New System.Windows.Forms.Label
        Me.CmbStopGPS = New System.Windows.Forms.ComboBox
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.LblParGPS = New System.Windows.Forms.Label
        Me.CmbParGPS = New System.Windows.Forms.ComboBox
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.LblDatiGPS = New System.Windows.Forms.Label
        Me.CmbDatiGPS = New System.Windows.Forms.ComboBox
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.LblBitRateGPS = New System.Windows.Forms.Label
        Me.CmbBitRateGPS = New System.Windows.Forms.ComboBox
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.SSTab1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(704, 382)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.TabPage1)
        Me.SSTab1.Controls.Add(Me.TabPage2)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab1.Location = New System.Drawing.Point(3, 16)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(698, 363)
        Me.SSTab1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(690, 337)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Panel14)
        Me.Frame2.Controls.Add(Me.Panel13)
        Me.Frame2.Controls.Add(Me.Panel12)
        Me.Frame2.Controls.Add(Me.Panel11)
        Me.Frame2.Controls.Add(Me.Panel10)
        Me.Frame2.Controls.Add(Me.Panel8)
        Me.Frame2.Controls.Add(Me.Panel6)
        Me.Frame2.Controls.Add(Me.Panel4)
        Me.Frame2.Controls.Add(Me.Panel9)
        Me.Frame2.Controls.Add(Me.Panel7)
        Me.Frame2.Controls.Add(Me.Panel5)
        Me.Frame2.Controls.Add(Me.Panel3)
        Me.Frame2.Controls.Add(Me.Panel2)
        Me.Frame2.Controls.Add(Me.Panel15)
        Me.Frame2.Controls.Add(Me.Panel1)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(690, 337)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.LblLink)
        Me.Panel14.Controls.Add(Me.CmbLink)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(35, 304)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(652, 24)
        Me.Panel14.TabIndex = 57
        '
        'LblLink
        '
        Me.LblLink.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblLink.Location = New System.Drawing.Point(192, 0)
        Me.LblLink.Name = "LblLink"
        Me.LblLink.Size = New System.Drawing.Size(200, 24)
        Me.LblLink.TabIndex = 27
        Me.LblLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbLink
        '
        Me.CmbLink.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbLink.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLink.Location = New System.Drawing.Point(0, 0)
        Me.CmbLink.Name = "CmbLink"
        Me.CmbLink.Size = New System.Drawing.Size(192, 21)
        Me.CmbLink.TabIndex = 26
        '
        'Panel13
        '
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(35, 284)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(652, 20)
        Me.Panel13.TabIndex = 55
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.LblGPS)
        Me.Panel12.Controls.Add(Me.TxtGPS)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(35, 260)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(652, 24)
        Me.Panel12.TabIndex = 54
        '
        'LblGPS
        '
        Me.LblGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblGPS.Location = New System.Drawing.Point(192, 0)
        Me.LblGPS.Name = "LblGPS"
        Me.LblGPS.Size = New System.Drawing.Size(200, 24)
        Me.LblGPS.TabIndex = 24
        Me.LblGPS.Text = "Label11"
        Me.LblGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtGPS
        '
        Me.TxtGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtGPS.Location = New System.Drawing.Point(0, 0)
        Me.TxtGPS.Name = "TxtGPS"
        Me.TxtGPS.Size = New System.Drawing.Size(192, 20)
        Me.TxtGPS.TabIndex = 23
        Me.TxtGPS.Text = ""
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.LblCarASCII)
        Me.Panel11.Controls.Add(Me.CmbCarASCII)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(35, 236)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(652, 24)
        Me.Panel11.TabIndex = 53
        '
        'LblCarASCII
        '
        Me.LblCarASCII.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblCarASCII.Location = New System.Drawing.Point(192, 0)
        Me.LblCarASCII.Name = "LblCarASCII"
        Me.LblCarASCII.Size = New System.Drawing.Size(200, 24)
        Me.LblCarASCII.TabIndex = 23
        Me.LblCarASCII.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbCarASCII
        '
        Me.CmbCarASCII.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbCarASCII.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCarASCII.Location = New System.Drawing.Point(0, 0)
        Me.CmbCarASCII.Name = "CmbCarASCII"
        Me.CmbCarASCII.Size = New System.Drawing.Size(192, 21)
        Me.CmbCarASCII.TabIndex = 22
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.LblMaxByte)
        Me.Panel10.Controls.Add(Me.CmbMaxByte)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(35, 212)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(652, 24)
        Me.Panel10.TabIndex = 52
        '
        'LblMaxByte
        '
        Me.LblMaxByte.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblMaxByte.Location = New System.Drawing.Point(192, 0)
        Me.LblMaxByte.Name = "LblMaxByte"
        Me.LblMaxByte.Size = New System.Drawing.Size(200, 24)
        Me.LblMaxByte.TabIndex = 22
        Me.LblMaxByte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbMaxByte
        '
        Me.CmbMaxByte.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbMaxByte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMaxByte.Location = New System.Drawing.Point(0, 0)
        Me.CmbMaxByte.Name = "CmbMaxByte"
        Me.CmbMaxByte.Size = New System.Drawing.Size(192, 21)
        Me.CmbMaxByte.TabIndex = 21
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.LblChiPacc)
        Me.Panel8.Controls.Add(Me.CmbChiPacc)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(35, 188)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(652, 24)
        Me.Panel8.TabIndex = 51
        '
        'LblChiPacc
        '
        Me.LblChiPacc.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblChiPacc.Location = New System.Drawing.Point(192, 0)
        Me.LblChiPacc.Name = "LblChiPacc"
        Me.LblChiPacc.Size = New System.Drawing.Size(200, 24)
        Me.LblChiPacc.TabIndex = 21
        Me.LblChiPacc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbChiPacc
        '
        Me.CmbChiPacc.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbChiPacc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChiPacc.Location = New System.Drawing.Point(0, 0)
        Me.CmbChiPacc.Name = "CmbChiPacc"
        Me.CmbChiPacc.Size = New System.Drawing.Size(192, 21)
        Me.CmbChiPacc.TabIndex = 20
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LblHigh)
        Me.Panel6.Controls.Add(Me.CmbHigh)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(35, 164)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(652, 24)
        Me.Panel6.TabIndex = 50
        '
        'LblHigh
        '
        Me.LblHigh.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblHigh.Location = New System.Drawing.Point(192, 0)
        Me.LblHigh.Name = "LblHigh"
        Me.LblHigh.Size = New System.Drawing.Size(200, 24)
        Me.LblHigh.TabIndex = 20
        Me.LblHigh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbHigh
        '
        Me.CmbHigh.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbHigh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbHigh.Location = New System.Drawing.Point(0, 0)
        Me.CmbHigh.Name = "CmbHigh"
        Me.CmbHigh.Size = New System.Drawing.Size(192, 21)
        Me.CmbHigh.TabIndex = 19
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblLow)
        Me.Panel4.Controls.Add(Me.CmbLow)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(35, 140)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(652, 24)
        Me.Panel4.TabIndex = 49
        '
        'LblLow
        '
        Me.LblLow.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblLow.Location = New System.Drawing.Point(192, 0)
        Me.LblLow.Name = "LblLow"
        Me.LblLow.Size = New System.Drawing.Size(200, 24)
        Me.LblLow.TabIndex = 19
        Me.LblLow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbLow
        '
        Me.CmbLow.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbLow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLow.Location = New System.Drawing.Point(0, 0)
        Me.CmbLow.Name = "CmbLow"
        Me.CmbLow.Size = New System.Drawing.Size(192, 21)
        Me.CmbLow.TabIndex = 18
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.LblContrFlus)
        Me.Panel9.Controls.Add(Me.CmbContrFlus)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(35, 116)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(652, 24)
        Me.Panel9.TabIndex = 48
        '
        'LblContrFlus
        '
        Me.LblContrFlus.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblContrFlus.Location = New System.Drawing.Point(192, 0)
        Me.LblContrFlus.Name = "LblContrFlus"
        Me.LblContrFlus.Size = New System.Drawing.Size(200, 24)
        Me.LblContrFlus.TabIndex = 18
        Me.LblContrFlus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbContrFlus
        '
        Me.CmbContrFlus.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbContrFlus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContrFlus.Location = New System.Drawing.Point(0, 0)
        Me.CmbContrFlus.Name = "CmbContrFlus"
        Me.CmbContrFlus.Size = New System.Drawing.Size(192, 21)
        Me.CmbContrFlus.TabIndex = 17
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.LblStop)
        Me.Panel7.Controls.Add(Me.CmbStop)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(35, 92)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(652, 24)
        Me.Panel7.TabIndex = 47
        '
        'LblStop
        '
        Me.LblStop.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblStop.Location = New System.Drawing.Point(192, 0)
        Me.LblStop.Name = "LblStop"
        Me.LblStop.Size = New System.Drawing.Size(200, 24)
        Me.LblStop.TabIndex = 17
        Me.LblStop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbStop
        '
        Me.CmbStop.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStop.Location = New System.Drawing.Point(0, 0)
        Me.CmbStop.Name = "CmbStop"
        Me.CmbStop.Size = New System.Drawing.Size(192, 21)
        Me.CmbStop.TabIndex = 16
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LblPar)
        Me.Panel5.Controls.Add(Me.CmbPar)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(35, 68)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(652, 24)
        Me.Panel5.TabIndex = 46
        '
        'LblPar
        '
        Me.LblPar.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPar.Location = New System.Drawing.Point(192, 0)
        Me.LblPar.Name = "LblPar"
        Me.LblPar.Size = New System.Drawing.Size(200, 24)
        Me.LblPar.TabIndex = 16
        Me.LblPar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbPar
        '
        Me.CmbPar.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbPar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPar.Location = New System.Drawing.Point(0, 0)
        Me.CmbPar.Name = "CmbPar"
        Me.CmbPar.Size = New System.Drawing.Size(192, 21)
        Me.CmbPar.TabIndex = 15
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LblBitDati)
        Me.Panel3.Controls.Add(Me.CmbBitDati)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(35, 44)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(652, 24)
        Me.Panel3.TabIndex = 45
        '
        'LblBitDati
        '
        Me.LblBitDati.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblBitDati.Location = New System.Drawing.Point(192, 0)
        Me.LblBitDati.Name = "LblBitDati"
        Me.LblBitDati.Size = New System.Drawing.Size(200, 24)
        Me.LblBitDati.TabIndex = 15
        Me.LblBitDati.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBitDati
        '
        Me.CmbBitDati.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBitDati.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBitDati.Location = New System.Drawing.Point(0, 0)
        Me.CmbBitDati.Name = "CmbBitDati"
        Me.CmbBitDati.Size = New System.Drawing.Size(192, 21)
        Me.CmbBitDati.TabIndex = 14
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LblBitRate)
        Me.Panel2.Controls.Add(Me.CmbBitRate)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(35, 20)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(652, 24)
        Me.Panel2.TabIndex = 44
        '
        'LblBitRate
        '
        Me.LblBitRate.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblBitRate.Location = New System.Drawing.Point(192, 0)
        Me.LblBitRate.Name = "LblBitRate"
        Me.LblBitRate.Size = New System.Drawing.Size(200, 24)
        Me.LblBitRate.TabIndex = 14
        Me.LblBitRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBitRate
        '
        Me.CmbBitRate.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBitRate.Location = New System.Drawing.Point(0, 0)
        Me.CmbBitRate.Name = "CmbBitRate"
        Me.CmbBitRate.Size = New System.Drawing.Size(192, 21)
        Me.CmbBitRate.TabIndex = 13
        '
        'Panel15
        '
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(35, 16)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(652, 4)
        Me.Panel15.TabIndex = 43
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(32, 318)
        Me.Panel1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(690, 337)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.Visible = False
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Panel28)
        Me.Frame3.Controls.Add(Me.Panel29)
        Me.Frame3.Controls.Add(Me.Panel26)
        Me.Frame3.Controls.Add(Me.Panel27)
        Me.Frame3.Controls.Add(Me.Panel25)
        Me.Frame3.Controls.Add(Me.Panel24)
        Me.Frame3.Controls.Add(Me.Panel22)
        Me.Frame3.Controls.Add(Me.Panel23)
        Me.Frame3.Controls.Add(Me.Panel21)
        Me.Frame3.Controls.Add(Me.Panel20)
        Me.Frame3.Controls.Add(Me.Panel19)
        Me.Frame3.Controls.Add(Me.Panel17)
        Me.Frame3.Controls.Add(Me.Panel18)
        Me.Frame3.Controls.Add(Me.Panel16)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Location = New System.Drawing.Point(0, 0)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(690, 337)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        '
        'Panel28
        '
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(112, 248)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(503, 8)
        Me.Panel28.TabIndex = 24
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.LblNMEAGPS)
        Me.Panel29.Controls.Add(Me.TXTNMEAGPS)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(112, 224)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(503, 24)
        Me.Panel29.TabIndex = 23
        '
        'LblNMEAGPS
        '
        Me.LblNMEAGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblNMEAGPS.Location = New System.Drawing.Point(192, 0)
        Me.LblNMEAGPS.Name = "LblNMEAGPS"
        Me.LblNMEAGPS.Size = New System.Drawing.Size(200, 24)
        Me.LblNMEAGPS.TabIndex = 11
        Me.LblNMEAGPS.Text = "Label5"
        Me.LblNMEAGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TXTNMEAGPS
        '
        Me.TXTNMEAGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.TXTNMEAGPS.Location = New System.Drawing.Point(0, 0)
        Me.TXTNMEAGPS.Name = "TXTNMEAGPS"
        Me.TXTNMEAGPS.Size = New System.Drawing.Size(192, 20)
        Me.TXTNMEAGPS.TabIndex = 10
        Me.TXTNMEAGPS.Text = ""
        '
        'Panel26
        '
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(112, 216)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(503, 8)
        Me.Panel26.TabIndex = 22
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.LblStopGPS)
        Me.Panel27.Controls.Add(Me.CmbStopGPS)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(112, 192)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(503, 24)
        Me.Panel27.TabIndex = 21
        '
        'LblStopGPS
        '
        Me.LblStopGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblStopGPS.Location = New System.Drawing.Point(192, 0)
        Me.LblStopGPS.Name = "LblStopGPS"
        Me.LblStopGPS.Size = New System.Drawing.Size(200, 24)
        Me.LblStopGPS.TabIndex = 10
        Me.LblStopGPS.Text = "Label4"
        Me.LblStopGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbStopGPS
        '
        Me.CmbStopGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbStopGPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbStopGPS.Location = New System.Drawing.Point(0, 0)
        Me.CmbStopGPS.Name = "CmbStopGPS"
        Me.CmbStopGPS.Size = New System.Drawing.Size(192, 20)
        Me.CmbStopGPS.TabIndex = 9
        '
        'Panel25
        '
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(112, 184)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(503, 8)
        Me.Panel25.TabIndex = 20
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.LblParGPS)
        Me.Panel24.Controls.Add(Me.CmbParGPS)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(112, 160)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(503, 24)
        Me.Panel24.TabIndex = 19
        '
        'LblParGPS
        '
        Me.LblParGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblParGPS.Location = New System.Drawing.Point(192, 0)
        Me.LblParGPS.Name = "LblParGPS"
        Me.LblParGPS.Size = New System.Drawing.Size(200, 24)
        Me.LblParGPS.TabIndex = 9
        Me.LblParGPS.Text = "Label3"
        Me.LblParGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbParGPS
        '
        Me.CmbParGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbParGPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbParGPS.Location = New System.Drawing.Point(0, 0)
        Me.CmbParGPS.Name = "CmbParGPS"
        Me.CmbParGPS.Size = New System.Drawing.Size(192, 20)
        Me.CmbParGPS.TabIndex = 8
        '
        'Panel22
        '
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(112, 152)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(503, 8)
        Me.Panel22.TabIndex = 18
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.LblDatiGPS)
        Me.Panel23.Controls.Add(Me.CmbDatiGPS)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(112, 128)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(503, 24)
        Me.Panel23.TabIndex = 17
        '
        'LblDatiGPS
        '
        Me.LblDatiGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblDatiGPS.Location = New System.Drawing.Point(192, 0)
        Me.LblDatiGPS.Name = "LblDatiGPS"
        Me.LblDatiGPS.Size = New System.Drawing.Size(200, 24)
        Me.LblDatiGPS.TabIndex = 8
        Me.LblDatiGPS.Text = "Label2"
        Me.LblDatiGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbDatiGPS
        '
        Me.CmbDatiGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbDatiGPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDatiGPS.Location = New System.Drawing.Point(0, 0)
        Me.CmbDatiGPS.Name = "CmbDatiGPS"
        Me.CmbDatiGPS.Size = New System.Drawing.Size(192, 20)
        Me.CmbDatiGPS.TabIndex = 7
        '
        'Panel21
        '
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(112, 120)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(503, 8)
        Me.Panel21.TabIndex = 16
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.LblBitRateGPS)
        Me.Panel20.Controls.Add(Me.CmbBitRateGPS)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(112, 96)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(503, 24)
        Me.Panel20.TabIndex = 15
        '
        'LblBitRateGPS
        '
        Me.LblBitRateGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblBitRateGPS.Location = New System.Drawing.Point(192, 0)
        Me.LblBitRateGPS.Name = "LblBitRateGPS"
        Me.LblBitRateGPS.Size = New System.Drawing.Size(200, 24)
        Me.LblBitRateGPS.TabIndex = 7
        Me.LblBitRateGPS.Text = "Label1"
        Me.LblBitRateGPS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBitRateGPS
        '
        Me.CmbBitRateGPS.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBitRateGPS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBitRateGPS.Location = New System.Drawing.Point(0, 0)
        Me.CmbBitRateGPS.Name = "CmbBitRateGPS"
        Me.CmbBitRateGPS.Size = New System.Drawing.Size(192, 20)
        Me.CmbBitRateGPS.TabIndex = 6
        '
        'Panel19
        '
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel19.Location = New System.Drawing.Point(112, 262)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(503, 72)
        Me.Panel19.TabIndex = 14
        '
        'Panel17
        '
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(112, 16)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(503, 80)
        Me.Panel17.TabIndex = 13
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel18.Location = New System.Drawing.Point(615, 16)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(72, 318)
        Me.Panel18.TabIndex = 12
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel16.Location = New System.Drawing.Point(3, 16)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(109, 318)
        Me.Panel16.TabIndex = 10
        '
        'FrmSetCom
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 382)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmSetCom"
        Me.Text = "FrmSetCom00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
