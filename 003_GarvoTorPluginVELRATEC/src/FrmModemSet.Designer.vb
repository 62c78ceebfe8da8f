Partial Class FrmModemSet
    Inherits System.Windows.Forms.Form

#Region "restanti del generatore"
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
#End Region   'restanti del generatore

    Friend WithEvents FrameProtAbil As System.Windows.Forms.GroupBox
    Friend WithEvents OptWdata As System.Windows.Forms.RadioButton
    Friend WithEvents OptEtsi As System.Windows.Forms.RadioButton
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents FrameETSI As System.Windows.Forms.GroupBox
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblBaudRate As System.Windows.Forms.Label
    Friend WithEvents CmbBaudRateETSI As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LblTipoIndy As System.Windows.Forms.Label
    Friend WithEvents CmbTipoIndy As System.Windows.Forms.ComboBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents LblCountryCode As System.Windows.Forms.Label
    Friend WithEvents CmbCountryCode As System.Windows.Forms.ComboBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents LblFEC As System.Windows.Forms.Label
    Friend WithEvents CmbFEC As System.Windows.Forms.ComboBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents LblTipoInvio As System.Windows.Forms.Label
    Friend WithEvents CmbCondizInvioETSI As System.Windows.Forms.ComboBox
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents FrameWDATA As System.Windows.Forms.GroupBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents LblCondIn As System.Windows.Forms.Label
    Friend WithEvents CmbCondIn As System.Windows.Forms.ComboBox
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents LblTDatiOff As System.Windows.Forms.Label
    Friend WithEvents TxtTDatiOff As System.Windows.Forms.TextBox
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents LblTMaxTx As System.Windows.Forms.Label
    Friend WithEvents CmbTMaxTx As System.Windows.Forms.ComboBox
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents LblPreem As System.Windows.Forms.Label
    Friend WithEvents TxtPreem As System.Windows.Forms.TextBox
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents LblValBitFrame As System.Windows.Forms.Label
    Friend WithEvents CmbValBitFrame As System.Windows.Forms.ComboBox
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents LblBitFrameFin As System.Windows.Forms.Label
    Friend WithEvents CmbBitFrameFin As System.Windows.Forms.ComboBox
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents LblBitFrameIn As System.Windows.Forms.Label
    Friend WithEvents CmbBitFrameIn As System.Windows.Forms.ComboBox
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents LblInPacWdata As System.Windows.Forms.Label
    Friend WithEvents CmbInPacWdata As System.Windows.Forms.ComboBox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents LblBaudWdata As System.Windows.Forms.Label
    Friend WithEvents CmbBaudWdata As System.Windows.Forms.ComboBox
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents OptHEX As System.Windows.Forms.RadioButton
    Friend WithEvents OptDEC As System.Windows.Forms.RadioButton
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents OptInvioReq As System.Windows.Forms.RadioButton
    Friend WithEvents OptInvioSpont As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FrameProtAbil = New System.Windows.Forms.GroupBox()
        Me.OptWdata = New System.Windows.Forms.RadioButton()
        Me.OptEtsi = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.FrameWDATA = New System.Windows.Forms.GroupBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.LblCondIn = New System.Windows.Forms.Label()
        Me.CmbCondIn = New System.Windows.Forms.ComboBox()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.LblTDatiOff = New System.Windows.Forms.Label()
        Me.TxtTDatiOff = New System.Windows.Forms.TextBox()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.LblTMaxTx = New System.Windows.Forms.Label()
        Me.CmbTMaxTx = New System.Windows.Forms.ComboBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.LblPreem = New System.Windows.Forms.Label()
        Me.TxtPreem = New System.Windows.Forms.TextBox()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.LblValBitFrame = New System.Windows.Forms.Label()
        Me.CmbValBitFrame = New System.Windows.Forms.ComboBox()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.LblBitFrameFin = New System.Windows.Forms.Label()
        Me.CmbBitFrameFin = New System.Windows.Forms.ComboBox()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.LblBitFrameIn = New System.Windows.Forms.Label()
        Me.CmbBitFrameIn = New System.Windows.Forms.ComboBox()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.LblInPacWdata = New System.Windows.Forms.Label()
        Me.CmbInPacWdata = New System.Windows.Forms.ComboBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.LblBaudWdata = New System.Windows.Forms.Label()
        Me.CmbBaudWdata = New System.Windows.Forms.ComboBox()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.FrameETSI = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.OptHEX = New System.Windows.Forms.RadioButton()
        Me.OptDEC = New System.Windows.Forms.RadioButton()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.LblTipoInvio = New System.Windows.Forms.Label()
        Me.CmbCondizInvioETSI = New System.Windows.Forms.ComboBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.LblFEC = New System.Windows.Forms.Label()
        Me.CmbFEC = New System.Windows.Forms.ComboBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.LblCountryCode = New System.Windows.Forms.Label()
        Me.CmbCountryCode = New System.Windows.Forms.ComboBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.LblTipoIndy = New System.Windows.Forms.Label()
        Me.CmbTipoIndy = New System.Windows.Forms.ComboBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LblBaudRate = New System.Windows.Forms.Label()
        Me.CmbBaudRateETSI = New System.Windows.Forms.ComboBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.OptInvioReq = New System.Windows.Forms.RadioButton()
        Me.OptInvioSpont = New System.Windows.Forms.RadioButton()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.FrameProtAbil.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.FrameWDATA.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.FrameETSI.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameProtAbil
        '
        Me.FrameProtAbil.Controls.Add(Me.OptWdata)
        Me.FrameProtAbil.Controls.Add(Me.OptEtsi)
        Me.FrameProtAbil.Dock = System.Windows.Forms.DockStyle.Top
        Me.FrameProtAbil.Location = New System.Drawing.Point(3, 16)
        Me.FrameProtAbil.Name = "FrameProtAbil"
        Me.FrameProtAbil.Size = New System.Drawing.Size(682, 88)
        Me.FrameProtAbil.TabIndex = 0
        Me.FrameProtAbil.TabStop = False
        '
        'OptWdata
        '
        Me.OptWdata.Location = New System.Drawing.Point(280, 32)
        Me.OptWdata.Name = "OptWdata"
        Me.OptWdata.TabIndex = 1
        Me.OptWdata.Text = "RadioButton2"
        '
        'OptEtsi
        '
        Me.OptEtsi.Location = New System.Drawing.Point(24, 32)
        Me.OptEtsi.Name = "OptEtsi"
        Me.OptEtsi.TabIndex = 0
        Me.OptEtsi.Text = "RadioButton1"
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.FrameWDATA)
        Me.Frame1.Controls.Add(Me.FrameETSI)
        Me.Frame1.Controls.Add(Me.FrameProtAbil)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(688, 398)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'FrameWDATA
        '
        Me.FrameWDATA.Controls.Add(Me.Panel15)
        Me.FrameWDATA.Controls.Add(Me.Panel31)
        Me.FrameWDATA.Controls.Add(Me.Panel29)
        Me.FrameWDATA.Controls.Add(Me.Panel30)
        Me.FrameWDATA.Controls.Add(Me.Panel27)
        Me.FrameWDATA.Controls.Add(Me.Panel28)
        Me.FrameWDATA.Controls.Add(Me.Panel25)
        Me.FrameWDATA.Controls.Add(Me.Panel26)
        Me.FrameWDATA.Controls.Add(Me.Panel23)
        Me.FrameWDATA.Controls.Add(Me.Panel24)
        Me.FrameWDATA.Controls.Add(Me.Panel21)
        Me.FrameWDATA.Controls.Add(Me.Panel22)
        Me.FrameWDATA.Controls.Add(Me.Panel19)
        Me.FrameWDATA.Controls.Add(Me.Panel20)
        Me.FrameWDATA.Controls.Add(Me.Panel17)
        Me.FrameWDATA.Controls.Add(Me.Panel18)
        Me.FrameWDATA.Controls.Add(Me.Panel16)
        Me.FrameWDATA.Controls.Add(Me.Panel32)
        Me.FrameWDATA.Controls.Add(Me.Panel14)
        Me.FrameWDATA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameWDATA.Location = New System.Drawing.Point(3, 104)
        Me.FrameWDATA.Name = "FrameWDATA"
        Me.FrameWDATA.Size = New System.Drawing.Size(682, 291)
        Me.FrameWDATA.TabIndex = 6
        Me.FrameWDATA.TabStop = False
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.LblCondIn)
        Me.Panel15.Controls.Add(Me.CmbCondIn)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(19, 228)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(660, 24)
        Me.Panel15.TabIndex = 71
        '
        'LblCondIn
        '
        Me.LblCondIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCondIn.Location = New System.Drawing.Point(200, 0)
        Me.LblCondIn.Name = "LblCondIn"
        Me.LblCondIn.Size = New System.Drawing.Size(460, 24)
        Me.LblCondIn.TabIndex = 67
        Me.LblCondIn.Text = "Label14"
        Me.LblCondIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbCondIn
        '
        Me.CmbCondIn.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbCondIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCondIn.Location = New System.Drawing.Point(0, 0)
        Me.CmbCondIn.Name = "CmbCondIn"
        Me.CmbCondIn.Size = New System.Drawing.Size(200, 21)
        Me.CmbCondIn.TabIndex = 66
        '
        'Panel31
        '
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(19, 226)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(660, 2)
        Me.Panel31.TabIndex = 70
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.LblTDatiOff)
        Me.Panel29.Controls.Add(Me.TxtTDatiOff)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(19, 202)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(660, 24)
        Me.Panel29.TabIndex = 69
        '
        'LblTDatiOff
        '
        Me.LblTDatiOff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTDatiOff.Location = New System.Drawing.Point(200, 0)
        Me.LblTDatiOff.Name = "LblTDatiOff"
        Me.LblTDatiOff.Size = New System.Drawing.Size(460, 24)
        Me.LblTDatiOff.TabIndex = 66
        Me.LblTDatiOff.Text = "Label13"
        Me.LblTDatiOff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtTDatiOff
        '
        Me.TxtTDatiOff.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtTDatiOff.Location = New System.Drawing.Point(0, 0)
        Me.TxtTDatiOff.Name = "TxtTDatiOff"
        Me.TxtTDatiOff.Size = New System.Drawing.Size(200, 20)
        Me.TxtTDatiOff.TabIndex = 65
        Me.TxtTDatiOff.Text = ""
        '
        'Panel30
        '
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(19, 200)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(660, 2)
        Me.Panel30.TabIndex = 68
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.LblTMaxTx)
        Me.Panel27.Controls.Add(Me.CmbTMaxTx)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(19, 176)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(660, 24)
        Me.Panel27.TabIndex = 67
        '
        'LblTMaxTx
        '
        Me.LblTMaxTx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTMaxTx.Location = New System.Drawing.Point(200, 0)
        Me.LblTMaxTx.Name = "LblTMaxTx"
        Me.LblTMaxTx.Size = New System.Drawing.Size(460, 24)
        Me.LblTMaxTx.TabIndex = 65
        Me.LblTMaxTx.Text = "Label12"
        Me.LblTMaxTx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbTMaxTx
        '
        Me.CmbTMaxTx.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbTMaxTx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTMaxTx.Location = New System.Drawing.Point(0, 0)
        Me.CmbTMaxTx.Name = "CmbTMaxTx"
        Me.CmbTMaxTx.Size = New System.Drawing.Size(200, 21)
        Me.CmbTMaxTx.TabIndex = 64
        '
        'Panel28
        '
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(19, 174)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(660, 2)
        Me.Panel28.TabIndex = 66
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.LblPreem)
        Me.Panel25.Controls.Add(Me.TxtPreem)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(19, 150)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(660, 24)
        Me.Panel25.TabIndex = 65
        '
        'LblPreem
        '
        Me.LblPreem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblPreem.Location = New System.Drawing.Point(200, 0)
        Me.LblPreem.Name = "LblPreem"
        Me.LblPreem.Size = New System.Drawing.Size(460, 24)
        Me.LblPreem.TabIndex = 64
        Me.LblPreem.Text = "Label11"
        Me.LblPreem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtPreem
        '
        Me.TxtPreem.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtPreem.Location = New System.Drawing.Point(0, 0)
        Me.TxtPreem.Name = "TxtPreem"
        Me.TxtPreem.Size = New System.Drawing.Size(200, 20)
        Me.TxtPreem.TabIndex = 63
        Me.TxtPreem.Text = ""
        '
        'Panel26
        '
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(19, 148)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(660, 2)
        Me.Panel26.TabIndex = 64
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.LblValBitFrame)
        Me.Panel23.Controls.Add(Me.CmbValBitFrame)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(19, 124)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(660, 24)
        Me.Panel23.TabIndex = 63
        '
        'LblValBitFrame
        '
        Me.LblValBitFrame.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblValBitFrame.Location = New System.Drawing.Point(200, 0)
        Me.LblValBitFrame.Name = "LblValBitFrame"
        Me.LblValBitFrame.Size = New System.Drawing.Size(460, 24)
        Me.LblValBitFrame.TabIndex = 63
        Me.LblValBitFrame.Text = "Label10"
        Me.LblValBitFrame.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbValBitFrame
        '
        Me.CmbValBitFrame.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbValBitFrame.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbValBitFrame.Location = New System.Drawing.Point(0, 0)
        Me.CmbValBitFrame.Name = "CmbValBitFrame"
        Me.CmbValBitFrame.Size = New System.Drawing.Size(200, 21)
        Me.CmbValBitFrame.TabIndex = 62
        '
        'Panel24
        '
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(19, 122)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(660, 2)
        Me.Panel24.TabIndex = 62
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.LblBitFrameFin)
        Me.Panel21.Controls.Add(Me.CmbBitFrameFin)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(19, 98)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(660, 24)
        Me.Panel21.TabIndex = 61
        '
        'LblBitFrameFin
        '
        Me.LblBitFrameFin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBitFrameFin.Location = New System.Drawing.Point(200, 0)
        Me.LblBitFrameFin.Name = "LblBitFrameFin"
        Me.LblBitFrameFin.Size = New System.Drawing.Size(460, 24)
        Me.LblBitFrameFin.TabIndex = 62
        Me.LblBitFrameFin.Text = "Label9"
        Me.LblBitFrameFin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBitFrameFin
        '
        Me.CmbBitFrameFin.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBitFrameFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBitFrameFin.Location = New System.Drawing.Point(0, 0)
        Me.CmbBitFrameFin.Name = "CmbBitFrameFin"
        Me.CmbBitFrameFin.Size = New System.Drawing.Size(200, 21)
        Me.CmbBitFrameFin.TabIndex = 61
        '
        'Panel22
        '
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(19, 96)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(660, 2)
        Me.Panel22.TabIndex = 60
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.LblBitFrameIn)
        Me.Panel19.Controls.Add(Me.CmbBitFrameIn)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(19, 72)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(660, 24)
        Me.Panel19.TabIndex = 59
        '
        'LblBitFrameIn
        '
        Me.LblBitFrameIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBitFrameIn.Location = New System.Drawing.Point(200, 0)
        Me.LblBitFrameIn.Name = "LblBitFrameIn"
        Me.LblBitFrameIn.Size = New System.Drawing.Size(460, 24)
        Me.LblBitFrameIn.TabIndex = 61
        Me.LblBitFrameIn.Text = "Label8"
        Me.LblBitFrameIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBitFrameIn
        '
        Me.CmbBitFrameIn.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBitFrameIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBitFrameIn.Location = New System.Drawing.Point(0, 0)
        Me.CmbBitFrameIn.Name = "CmbBitFrameIn"
        Me.CmbBitFrameIn.Size = New System.Drawing.Size(200, 21)
        Me.CmbBitFrameIn.TabIndex = 60
        '
        'Panel20
        '
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(19, 70)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(660, 2)
        Me.Panel20.TabIndex = 58
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.LblInPacWdata)
        Me.Panel17.Controls.Add(Me.CmbInPacWdata)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(19, 46)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(660, 24)
        Me.Panel17.TabIndex = 57
        '
        'LblInPacWdata
        '
        Me.LblInPacWdata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblInPacWdata.Location = New System.Drawing.Point(200, 0)
        Me.LblInPacWdata.Name = "LblInPacWdata"
        Me.LblInPacWdata.Size = New System.Drawing.Size(460, 24)
        Me.LblInPacWdata.TabIndex = 32
        Me.LblInPacWdata.Text = "Label7"
        Me.LblInPacWdata.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbInPacWdata
        '
        Me.CmbInPacWdata.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbInPacWdata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbInPacWdata.Location = New System.Drawing.Point(0, 0)
        Me.CmbInPacWdata.Name = "CmbInPacWdata"
        Me.CmbInPacWdata.Size = New System.Drawing.Size(200, 21)
        Me.CmbInPacWdata.TabIndex = 31
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(19, 44)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(660, 2)
        Me.Panel18.TabIndex = 56
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.LblBaudWdata)
        Me.Panel16.Controls.Add(Me.CmbBaudWdata)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(19, 20)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(660, 24)
        Me.Panel16.TabIndex = 55
        '
        'LblBaudWdata
        '
        Me.LblBaudWdata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBaudWdata.Location = New System.Drawing.Point(200, 0)
        Me.LblBaudWdata.Name = "LblBaudWdata"
        Me.LblBaudWdata.Size = New System.Drawing.Size(460, 24)
        Me.LblBaudWdata.TabIndex = 31
        Me.LblBaudWdata.Text = "Label6"
        Me.LblBaudWdata.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBaudWdata
        '
        Me.CmbBaudWdata.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBaudWdata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBaudWdata.Location = New System.Drawing.Point(0, 0)
        Me.CmbBaudWdata.Name = "CmbBaudWdata"
        Me.CmbBaudWdata.Size = New System.Drawing.Size(200, 21)
        Me.CmbBaudWdata.TabIndex = 30
        '
        'Panel32
        '
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(19, 16)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(660, 4)
        Me.Panel32.TabIndex = 54
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel14.Location = New System.Drawing.Point(3, 16)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(16, 272)
        Me.Panel14.TabIndex = 0
        '
        'FrameETSI
        '
        Me.FrameETSI.Controls.Add(Me.Frame2)
        Me.FrameETSI.Controls.Add(Me.Panel33)
        Me.FrameETSI.Controls.Add(Me.Panel2)
        Me.FrameETSI.Controls.Add(Me.Panel1)
        Me.FrameETSI.Controls.Add(Me.Frame3)
        Me.FrameETSI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameETSI.Location = New System.Drawing.Point(3, 104)
        Me.FrameETSI.Name = "FrameETSI"
        Me.FrameETSI.Size = New System.Drawing.Size(682, 291)
        Me.FrameETSI.TabIndex = 4
        Me.FrameETSI.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.OptHEX)
        Me.Frame2.Controls.Add(Me.OptDEC)
        Me.Frame2.Controls.Add(Me.Panel34)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame2.Location = New System.Drawing.Point(432, 56)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(247, 80)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "GroupBox1"
        '
        'OptHEX
        '
        Me.OptHEX.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptHEX.Location = New System.Drawing.Point(3, 45)
        Me.OptHEX.Name = "OptHEX"
        Me.OptHEX.Size = New System.Drawing.Size(241, 21)
        Me.OptHEX.TabIndex = 4
        Me.OptHEX.Text = "RadioButton2"
        '
        'OptDEC
        '
        Me.OptDEC.Dock = System.Windows.Forms.DockStyle.Top
        Me.OptDEC.Location = New System.Drawing.Point(3, 24)
        Me.OptDEC.Name = "OptDEC"
        Me.OptDEC.Size = New System.Drawing.Size(241, 21)
        Me.OptDEC.TabIndex = 3
        Me.OptDEC.Text = "RadioButton1"
        '
        'Panel34
        '
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(3, 16)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(241, 8)
        Me.Panel34.TabIndex = 2
        '
        'Panel33
        '
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel33.Location = New System.Drawing.Point(416, 56)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(16, 168)
        Me.Panel33.TabIndex = 14
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(416, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(263, 40)
        Me.Panel2.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel12)
        Me.Panel1.Controls.Add(Me.Panel13)
        Me.Panel1.Controls.Add(Me.Panel10)
        Me.Panel1.Controls.Add(Me.Panel11)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.Panel7)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(413, 208)
        Me.Panel1.TabIndex = 12
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.LblTipoInvio)
        Me.Panel12.Controls.Add(Me.CmbCondizInvioETSI)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(16, 128)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(397, 24)
        Me.Panel12.TabIndex = 32
        '
        'LblTipoInvio
        '
        Me.LblTipoInvio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTipoInvio.Location = New System.Drawing.Point(250, 0)
        Me.LblTipoInvio.Name = "LblTipoInvio"
        Me.LblTipoInvio.Size = New System.Drawing.Size(147, 24)
        Me.LblTipoInvio.TabIndex = 22
        Me.LblTipoInvio.Text = "Label5"
        Me.LblTipoInvio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbCondizInvioETSI
        '
        Me.CmbCondizInvioETSI.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbCondizInvioETSI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCondizInvioETSI.Location = New System.Drawing.Point(0, 0)
        Me.CmbCondizInvioETSI.Name = "CmbCondizInvioETSI"
        Me.CmbCondizInvioETSI.Size = New System.Drawing.Size(250, 21)
        Me.CmbCondizInvioETSI.TabIndex = 21
        '
        'Panel13
        '
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(16, 122)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(397, 6)
        Me.Panel13.TabIndex = 31
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.LblFEC)
        Me.Panel10.Controls.Add(Me.CmbFEC)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(16, 98)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(397, 24)
        Me.Panel10.TabIndex = 30
        '
        'LblFEC
        '
        Me.LblFEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblFEC.Location = New System.Drawing.Point(250, 0)
        Me.LblFEC.Name = "LblFEC"
        Me.LblFEC.Size = New System.Drawing.Size(147, 24)
        Me.LblFEC.TabIndex = 21
        Me.LblFEC.Text = "Label4"
        Me.LblFEC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbFEC
        '
        Me.CmbFEC.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbFEC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFEC.Location = New System.Drawing.Point(0, 0)
        Me.CmbFEC.Name = "CmbFEC"
        Me.CmbFEC.Size = New System.Drawing.Size(250, 21)
        Me.CmbFEC.TabIndex = 20
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(16, 92)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(397, 6)
        Me.Panel11.TabIndex = 29
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.LblCountryCode)
        Me.Panel8.Controls.Add(Me.CmbCountryCode)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(16, 68)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(397, 24)
        Me.Panel8.TabIndex = 28
        '
        'LblCountryCode
        '
        Me.LblCountryCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblCountryCode.Location = New System.Drawing.Point(250, 0)
        Me.LblCountryCode.Name = "LblCountryCode"
        Me.LblCountryCode.Size = New System.Drawing.Size(147, 24)
        Me.LblCountryCode.TabIndex = 20
        Me.LblCountryCode.Text = "Label3"
        Me.LblCountryCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbCountryCode
        '
        Me.CmbCountryCode.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbCountryCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCountryCode.Location = New System.Drawing.Point(0, 0)
        Me.CmbCountryCode.Name = "CmbCountryCode"
        Me.CmbCountryCode.Size = New System.Drawing.Size(250, 21)
        Me.CmbCountryCode.TabIndex = 19
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(16, 62)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(397, 6)
        Me.Panel9.TabIndex = 27
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.LblTipoIndy)
        Me.Panel7.Controls.Add(Me.CmbTipoIndy)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(16, 38)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(397, 24)
        Me.Panel7.TabIndex = 26
        '
        'LblTipoIndy
        '
        Me.LblTipoIndy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTipoIndy.Location = New System.Drawing.Point(250, 0)
        Me.LblTipoIndy.Name = "LblTipoIndy"
        Me.LblTipoIndy.Size = New System.Drawing.Size(147, 24)
        Me.LblTipoIndy.TabIndex = 19
        Me.LblTipoIndy.Text = "Label2"
        Me.LblTipoIndy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbTipoIndy
        '
        Me.CmbTipoIndy.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbTipoIndy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoIndy.Location = New System.Drawing.Point(0, 0)
        Me.CmbTipoIndy.Name = "CmbTipoIndy"
        Me.CmbTipoIndy.Size = New System.Drawing.Size(250, 21)
        Me.CmbTipoIndy.TabIndex = 18
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(16, 32)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(397, 6)
        Me.Panel6.TabIndex = 25
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblBaudRate)
        Me.Panel4.Controls.Add(Me.CmbBaudRateETSI)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(16, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(397, 24)
        Me.Panel4.TabIndex = 24
        '
        'LblBaudRate
        '
        Me.LblBaudRate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBaudRate.Location = New System.Drawing.Point(250, 0)
        Me.LblBaudRate.Name = "LblBaudRate"
        Me.LblBaudRate.Size = New System.Drawing.Size(147, 24)
        Me.LblBaudRate.TabIndex = 18
        Me.LblBaudRate.Text = "Label1"
        Me.LblBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbBaudRateETSI
        '
        Me.CmbBaudRateETSI.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbBaudRateETSI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBaudRateETSI.Location = New System.Drawing.Point(0, 0)
        Me.CmbBaudRateETSI.Name = "CmbBaudRateETSI"
        Me.CmbBaudRateETSI.Size = New System.Drawing.Size(250, 21)
        Me.CmbBaudRateETSI.TabIndex = 17
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(16, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(397, 8)
        Me.Panel5.TabIndex = 23
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(16, 208)
        Me.Panel3.TabIndex = 21
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.OptInvioReq)
        Me.Frame3.Controls.Add(Me.OptInvioSpont)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Frame3.Location = New System.Drawing.Point(3, 224)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(676, 64)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "GroupBox1"
        '
        'OptInvioReq
        '
        Me.OptInvioReq.Location = New System.Drawing.Point(272, 24)
        Me.OptInvioReq.Name = "OptInvioReq"
        Me.OptInvioReq.Size = New System.Drawing.Size(220, 24)
        Me.OptInvioReq.TabIndex = 1
        Me.OptInvioReq.Text = "RadioButton2"
        '
        'OptInvioSpont
        '
        Me.OptInvioSpont.Location = New System.Drawing.Point(16, 24)
        Me.OptInvioSpont.Name = "OptInvioSpont"
        Me.OptInvioSpont.Size = New System.Drawing.Size(220, 24)
        Me.OptInvioSpont.TabIndex = 0
        Me.OptInvioSpont.Text = "RadioButton1"
        '
        'FrmModemSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(688, 398)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmModemSet"
        Me.Text = "FrmModemSet00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.FrameProtAbil.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.FrameWDATA.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.FrameETSI.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
