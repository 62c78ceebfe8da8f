Partial Class FrmParamHar
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Panel64 = New System.Windows.Forms.Panel
        Me.TxtTimerAudio = New System.Windows.Forms.TextBox
        Me.LblTimeAudio = New System.Windows.Forms.Label
        Me.Panel65 = New System.Windows.Forms.Panel
        Me.Panel63 = New System.Windows.Forms.Panel
        Me.TxtTimCoda = New System.Windows.Forms.TextBox
        Me.LblTimcoda = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CmbTipoFront = New System.Windows.Forms.ComboBox
        Me.LblTipoFront = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.CmbTrasmSer = New System.Windows.Forms.ComboBox
        Me.LblTrasmSer = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.TxtElemMed = New System.Windows.Forms.TextBox
        Me.LblElemMed = New System.Windows.Forms.Label
        Me.Panel34 = New System.Windows.Forms.Panel
        Me.Panel31 = New System.Windows.Forms.Panel
        Me.TxtTempoAnt = New System.Windows.Forms.TextBox
        Me.LblTempoAnt = New System.Windows.Forms.Label
        Me.Panel32 = New System.Windows.Forms.Panel
        Me.Panel29 = New System.Windows.Forms.Panel
        Me.TxtTempoSg = New System.Windows.Forms.TextBox
        Me.LblTempoSg = New System.Windows.Forms.Label
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.Panel27 = New System.Windows.Forms.Panel
        Me.TxtPercLar = New System.Windows.Forms.TextBox
        Me.LblPercLar = New System.Windows.Forms.Label
        Me.Panel28 = New System.Windows.Forms.Panel
        Me.Panel25 = New System.Windows.Forms.Panel
        Me.TxtPercStr = New System.Windows.Forms.TextBox
        Me.LblPercStr = New System.Windows.Forms.Label
        Me.Panel26 = New System.Windows.Forms.Panel
        Me.Panel23 = New System.Windows.Forms.Panel
        Me.TxtDecrSub = New System.Windows.Forms.TextBox
        Me.LblDecrSub = New System.Windows.Forms.Label
        Me.Panel24 = New System.Windows.Forms.Panel
        Me.Panel21 = New System.Windows.Forms.Panel
        Me.TxtIncrMed = New System.Windows.Forms.TextBox
        Me.LblIncrMed = New System.Windows.Forms.Label
        Me.Panel22 = New System.Windows.Forms.Panel
        Me.Panel19 = New System.Windows.Forms.Panel
        Me.TxtIncrSin = New System.Windows.Forms.TextBox
        Me.LblIncrSin = New System.Windows.Forms.Label
        Me.Panel20 = New System.Windows.Forms.Panel
        Me.Panel17 = New System.Windows.Forms.Panel
        Me.TxtIncrDop = New System.Windows.Forms.TextBox
        Me.LblIncrDop = New System.Windows.Forms.Label
        Me.Panel18 = New System.Windows.Forms.Panel
        Me.Panel15 = New System.Windows.Forms.Panel
        Me.TxtIncrAgg = New System.Windows.Forms.TextBox
        Me.LblIncrAgg = New System.Windows.Forms.Label
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.TxtSogliaAgg = New System.Windows.Forms.TextBox
        Me.LblSogliaAgg = New System.Windows.Forms.Label
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.TxtTettoSub = New System.Windows.Forms.TextBox
        Me.LblTettoSub = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Panel44 = New System.Windows.Forms.Panel
        Me.Panel43 = New System.Windows.Forms.Panel
        Me.TxtSogliaDec = New System.Windows.Forms.TextBox
        Me.LblSogliaDec = New System.Windows.Forms.Label
        Me.Panel40 = New System.Windows.Forms.Panel
        Me.Panel39 = New System.Windows.Forms.Panel
        Me.TxtDivTem = New System.Windows.Forms.TextBox
        Me.LblDivTem = New System.Windows.Forms.Label
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.Panel37 = New System.Windows.Forms.Panel
        Me.TxtPercErr = New System.Windows.Forms.TextBox
        Me.LblPercErr = New System.Windows.Forms.Label
        Me.Panel36 = New System.Windows.Forms.Panel
        Me.Panel35 = New System.Windows.Forms.Panel
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Panel59 = New System.Windows.Forms.Panel
        Me.TblVal = New GarvoTor.GridEx
        Me.DTVal = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.Panel48 = New System.Windows.Forms.Panel
        Me.Panel49 = New System.Windows.Forms.Panel
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Panel56 = New System.Windows.Forms.Panel
        Me.TxtScToni = New System.Windows.Forms.TextBox
        Me.LblScToni = New System.Windows.Forms.Label
        Me.Panel54 = New System.Windows.Forms.Panel
        Me.Panel55 = New System.Windows.Forms.Panel
        Me.TxtScSub = New System.Windows.Forms.TextBox
        Me.LblScSub = New System.Windows.Forms.Label
        Me.Panel53 = New System.Windows.Forms.Panel
        Me.Panel52 = New System.Windows.Forms.Panel
        Me.TxtScPort = New System.Windows.Forms.TextBox
        Me.LblScPort = New System.Windows.Forms.Label
        Me.Panel51 = New System.Windows.Forms.Panel
        Me.Panel50 = New System.Windows.Forms.Panel
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.TblPot = New GarvoTor.GridEx
        Me.DTPot = New System.Data.DataTable
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle2 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn5 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIOEditTextBoxColumn6 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn7 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn8 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIOEditTextBoxColumn9 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.LblBanda = New System.Windows.Forms.Label
        Me.Panel58 = New System.Windows.Forms.Panel
        Me.Panel57 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.DSParamHar = New System.Data.DataSet
        Me.Frame1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel64.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Panel59.SuspendLayout()
        CType(Me.TblVal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTVal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame6.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Frame8.SuspendLayout()
        CType(Me.TblPot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel57.SuspendLayout()
        CType(Me.DSParamHar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.SSTab1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(743, 395)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.TabPage1)
        Me.SSTab1.Controls.Add(Me.TabPage2)
        Me.SSTab1.Controls.Add(Me.TabPage3)
        Me.SSTab1.Controls.Add(Me.TabPage4)
        Me.SSTab1.Controls.Add(Me.TabPage5)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SSTab1.Location = New System.Drawing.Point(3, 16)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(737, 376)
        Me.SSTab1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(729, 350)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Panel64)
        Me.Frame2.Controls.Add(Me.Panel65)
        Me.Frame2.Controls.Add(Me.Panel63)
        Me.Frame2.Controls.Add(Me.Panel6)
        Me.Frame2.Controls.Add(Me.Panel3)
        Me.Frame2.Controls.Add(Me.Panel4)
        Me.Frame2.Controls.Add(Me.Panel2)
        Me.Frame2.Controls.Add(Me.Panel9)
        Me.Frame2.Controls.Add(Me.Panel1)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(729, 350)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'Panel64
        '
        Me.Panel64.Controls.Add(Me.TxtTimerAudio)
        Me.Panel64.Controls.Add(Me.LblTimeAudio)
        Me.Panel64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel64.Location = New System.Drawing.Point(16, 137)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(710, 24)
        Me.Panel64.TabIndex = 33
        '
        'TxtTimerAudio
        '
        Me.TxtTimerAudio.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtTimerAudio.Location = New System.Drawing.Point(208, 0)
        Me.TxtTimerAudio.Name = "TxtTimerAudio"
        Me.TxtTimerAudio.Size = New System.Drawing.Size(230, 20)
        Me.TxtTimerAudio.TabIndex = 9
        Me.TxtTimerAudio.Text = ""
        '
        'LblTimeAudio
        '
        Me.LblTimeAudio.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTimeAudio.Location = New System.Drawing.Point(0, 0)
        Me.LblTimeAudio.Name = "LblTimeAudio"
        Me.LblTimeAudio.Size = New System.Drawing.Size(208, 24)
        Me.LblTimeAudio.TabIndex = 8
        Me.LblTimeAudio.Text = "Label4"
        Me.LblTimeAudio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel65
        '
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel65.Location = New System.Drawing.Point(16, 129)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(710, 8)
        Me.Panel65.TabIndex = 32
        '
        'Panel63
        '
        Me.Panel63.Controls.Add(Me.TxtTimCoda)
        Me.Panel63.Controls.Add(Me.LblTimcoda)
        Me.Panel63.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel63.Location = New System.Drawing.Point(16, 105)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(710, 24)
        Me.Panel63.TabIndex = 31
        '
        'TxtTimCoda
        '
        Me.TxtTimCoda.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtTimCoda.Location = New System.Drawing.Point(208, 0)
        Me.TxtTimCoda.Name = "TxtTimCoda"
        Me.TxtTimCoda.Size = New System.Drawing.Size(230, 20)
        Me.TxtTimCoda.TabIndex = 9
        Me.TxtTimCoda.Text = ""
        '
        'LblTimcoda
        '
        Me.LblTimcoda.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTimcoda.Location = New System.Drawing.Point(0, 0)
        Me.LblTimcoda.Name = "LblTimcoda"
        Me.LblTimcoda.Size = New System.Drawing.Size(208, 24)
        Me.LblTimcoda.TabIndex = 8
        Me.LblTimcoda.Text = "Label4"
        Me.LblTimcoda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(16, 97)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(710, 8)
        Me.Panel6.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CmbTipoFront)
        Me.Panel3.Controls.Add(Me.LblTipoFront)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(16, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(710, 25)
        Me.Panel3.TabIndex = 19
        '
        'CmbTipoFront
        '
        Me.CmbTipoFront.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbTipoFront.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoFront.Location = New System.Drawing.Point(208, 0)
        Me.CmbTipoFront.Name = "CmbTipoFront"
        Me.CmbTipoFront.Size = New System.Drawing.Size(230, 21)
        Me.CmbTipoFront.TabIndex = 7
        '
        'LblTipoFront
        '
        Me.LblTipoFront.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTipoFront.Location = New System.Drawing.Point(0, 0)
        Me.LblTipoFront.Name = "LblTipoFront"
        Me.LblTipoFront.Size = New System.Drawing.Size(208, 25)
        Me.LblTipoFront.TabIndex = 6
        Me.LblTipoFront.Text = "Label2"
        Me.LblTipoFront.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(16, 65)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(710, 7)
        Me.Panel4.TabIndex = 18
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.CmbTrasmSer)
        Me.Panel2.Controls.Add(Me.LblTrasmSer)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(16, 40)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(710, 25)
        Me.Panel2.TabIndex = 17
        '
        'CmbTrasmSer
        '
        Me.CmbTrasmSer.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbTrasmSer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTrasmSer.ItemHeight = 13
        Me.CmbTrasmSer.Location = New System.Drawing.Point(208, 0)
        Me.CmbTrasmSer.Name = "CmbTrasmSer"
        Me.CmbTrasmSer.Size = New System.Drawing.Size(230, 21)
        Me.CmbTrasmSer.TabIndex = 6
        '
        'LblTrasmSer
        '
        Me.LblTrasmSer.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTrasmSer.Location = New System.Drawing.Point(0, 0)
        Me.LblTrasmSer.Name = "LblTrasmSer"
        Me.LblTrasmSer.Size = New System.Drawing.Size(208, 25)
        Me.LblTrasmSer.TabIndex = 5
        Me.LblTrasmSer.Text = "Label1"
        Me.LblTrasmSer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(16, 16)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(710, 24)
        Me.Panel9.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(13, 331)
        Me.Panel1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(729, 350)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.Panel33)
        Me.Frame4.Controls.Add(Me.Panel34)
        Me.Frame4.Controls.Add(Me.Panel31)
        Me.Frame4.Controls.Add(Me.Panel32)
        Me.Frame4.Controls.Add(Me.Panel29)
        Me.Frame4.Controls.Add(Me.Panel30)
        Me.Frame4.Controls.Add(Me.Panel27)
        Me.Frame4.Controls.Add(Me.Panel28)
        Me.Frame4.Controls.Add(Me.Panel25)
        Me.Frame4.Controls.Add(Me.Panel26)
        Me.Frame4.Controls.Add(Me.Panel23)
        Me.Frame4.Controls.Add(Me.Panel24)
        Me.Frame4.Controls.Add(Me.Panel21)
        Me.Frame4.Controls.Add(Me.Panel22)
        Me.Frame4.Controls.Add(Me.Panel19)
        Me.Frame4.Controls.Add(Me.Panel20)
        Me.Frame4.Controls.Add(Me.Panel17)
        Me.Frame4.Controls.Add(Me.Panel18)
        Me.Frame4.Controls.Add(Me.Panel15)
        Me.Frame4.Controls.Add(Me.Panel16)
        Me.Frame4.Controls.Add(Me.Panel13)
        Me.Frame4.Controls.Add(Me.Panel14)
        Me.Frame4.Controls.Add(Me.Panel12)
        Me.Frame4.Controls.Add(Me.Panel11)
        Me.Frame4.Controls.Add(Me.Panel10)
        Me.Frame4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame4.Location = New System.Drawing.Point(0, 0)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(729, 350)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.TxtElemMed)
        Me.Panel33.Controls.Add(Me.LblElemMed)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel33.Location = New System.Drawing.Point(16, 303)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(710, 25)
        Me.Panel33.TabIndex = 48
        '
        'TxtElemMed
        '
        Me.TxtElemMed.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtElemMed.Location = New System.Drawing.Point(200, 0)
        Me.TxtElemMed.Name = "TxtElemMed"
        Me.TxtElemMed.Size = New System.Drawing.Size(230, 20)
        Me.TxtElemMed.TabIndex = 27
        Me.TxtElemMed.Text = ""
        '
        'LblElemMed
        '
        Me.LblElemMed.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblElemMed.Location = New System.Drawing.Point(0, 0)
        Me.LblElemMed.Name = "LblElemMed"
        Me.LblElemMed.Size = New System.Drawing.Size(200, 25)
        Me.LblElemMed.TabIndex = 25
        Me.LblElemMed.Text = "Label16"
        Me.LblElemMed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel34
        '
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel34.Location = New System.Drawing.Point(16, 302)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(710, 1)
        Me.Panel34.TabIndex = 47
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.TxtTempoAnt)
        Me.Panel31.Controls.Add(Me.LblTempoAnt)
        Me.Panel31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel31.Location = New System.Drawing.Point(16, 277)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(710, 25)
        Me.Panel31.TabIndex = 46
        '
        'TxtTempoAnt
        '
        Me.TxtTempoAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtTempoAnt.Location = New System.Drawing.Point(200, 0)
        Me.TxtTempoAnt.Name = "TxtTempoAnt"
        Me.TxtTempoAnt.Size = New System.Drawing.Size(230, 20)
        Me.TxtTempoAnt.TabIndex = 25
        Me.TxtTempoAnt.Text = ""
        '
        'LblTempoAnt
        '
        Me.LblTempoAnt.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTempoAnt.Location = New System.Drawing.Point(0, 0)
        Me.LblTempoAnt.Name = "LblTempoAnt"
        Me.LblTempoAnt.Size = New System.Drawing.Size(200, 25)
        Me.LblTempoAnt.TabIndex = 24
        Me.LblTempoAnt.Text = "Label15"
        Me.LblTempoAnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel32
        '
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel32.Location = New System.Drawing.Point(16, 276)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(710, 1)
        Me.Panel32.TabIndex = 45
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.TxtTempoSg)
        Me.Panel29.Controls.Add(Me.LblTempoSg)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(16, 251)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(710, 25)
        Me.Panel29.TabIndex = 44
        '
        'TxtTempoSg
        '
        Me.TxtTempoSg.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtTempoSg.Location = New System.Drawing.Point(200, 0)
        Me.TxtTempoSg.Name = "TxtTempoSg"
        Me.TxtTempoSg.Size = New System.Drawing.Size(230, 20)
        Me.TxtTempoSg.TabIndex = 24
        Me.TxtTempoSg.Text = ""
        '
        'LblTempoSg
        '
        Me.LblTempoSg.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTempoSg.Location = New System.Drawing.Point(0, 0)
        Me.LblTempoSg.Name = "LblTempoSg"
        Me.LblTempoSg.Size = New System.Drawing.Size(200, 25)
        Me.LblTempoSg.TabIndex = 23
        Me.LblTempoSg.Text = "Label14"
        Me.LblTempoSg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel30
        '
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(16, 250)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(710, 1)
        Me.Panel30.TabIndex = 43
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.TxtPercLar)
        Me.Panel27.Controls.Add(Me.LblPercLar)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(16, 225)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(710, 25)
        Me.Panel27.TabIndex = 42
        '
        'TxtPercLar
        '
        Me.TxtPercLar.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtPercLar.Location = New System.Drawing.Point(200, 0)
        Me.TxtPercLar.Name = "TxtPercLar"
        Me.TxtPercLar.Size = New System.Drawing.Size(230, 20)
        Me.TxtPercLar.TabIndex = 23
        Me.TxtPercLar.Text = ""
        '
        'LblPercLar
        '
        Me.LblPercLar.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPercLar.Location = New System.Drawing.Point(0, 0)
        Me.LblPercLar.Name = "LblPercLar"
        Me.LblPercLar.Size = New System.Drawing.Size(200, 25)
        Me.LblPercLar.TabIndex = 22
        Me.LblPercLar.Text = "Label13"
        Me.LblPercLar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel28
        '
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(16, 224)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(710, 1)
        Me.Panel28.TabIndex = 41
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.TxtPercStr)
        Me.Panel25.Controls.Add(Me.LblPercStr)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(16, 199)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(710, 25)
        Me.Panel25.TabIndex = 40
        '
        'TxtPercStr
        '
        Me.TxtPercStr.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtPercStr.Location = New System.Drawing.Point(200, 0)
        Me.TxtPercStr.Name = "TxtPercStr"
        Me.TxtPercStr.Size = New System.Drawing.Size(230, 20)
        Me.TxtPercStr.TabIndex = 22
        Me.TxtPercStr.Text = ""
        '
        'LblPercStr
        '
        Me.LblPercStr.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPercStr.Location = New System.Drawing.Point(0, 0)
        Me.LblPercStr.Name = "LblPercStr"
        Me.LblPercStr.Size = New System.Drawing.Size(200, 25)
        Me.LblPercStr.TabIndex = 21
        Me.LblPercStr.Text = "Label12"
        Me.LblPercStr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel26
        '
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(16, 198)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(710, 1)
        Me.Panel26.TabIndex = 39
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.TxtDecrSub)
        Me.Panel23.Controls.Add(Me.LblDecrSub)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(16, 173)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(710, 25)
        Me.Panel23.TabIndex = 38
        '
        'TxtDecrSub
        '
        Me.TxtDecrSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtDecrSub.Location = New System.Drawing.Point(200, 0)
        Me.TxtDecrSub.Name = "TxtDecrSub"
        Me.TxtDecrSub.Size = New System.Drawing.Size(230, 20)
        Me.TxtDecrSub.TabIndex = 21
        Me.TxtDecrSub.Text = ""
        '
        'LblDecrSub
        '
        Me.LblDecrSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblDecrSub.Location = New System.Drawing.Point(0, 0)
        Me.LblDecrSub.Name = "LblDecrSub"
        Me.LblDecrSub.Size = New System.Drawing.Size(200, 25)
        Me.LblDecrSub.TabIndex = 20
        Me.LblDecrSub.Text = "Label11"
        Me.LblDecrSub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel24
        '
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(16, 172)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(710, 1)
        Me.Panel24.TabIndex = 37
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.TxtIncrMed)
        Me.Panel21.Controls.Add(Me.LblIncrMed)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(16, 147)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(710, 25)
        Me.Panel21.TabIndex = 36
        '
        'TxtIncrMed
        '
        Me.TxtIncrMed.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtIncrMed.Location = New System.Drawing.Point(200, 0)
        Me.TxtIncrMed.Name = "TxtIncrMed"
        Me.TxtIncrMed.Size = New System.Drawing.Size(230, 20)
        Me.TxtIncrMed.TabIndex = 20
        Me.TxtIncrMed.Text = ""
        '
        'LblIncrMed
        '
        Me.LblIncrMed.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblIncrMed.Location = New System.Drawing.Point(0, 0)
        Me.LblIncrMed.Name = "LblIncrMed"
        Me.LblIncrMed.Size = New System.Drawing.Size(200, 25)
        Me.LblIncrMed.TabIndex = 19
        Me.LblIncrMed.Text = "Label10"
        Me.LblIncrMed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel22
        '
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(16, 146)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(710, 1)
        Me.Panel22.TabIndex = 35
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.TxtIncrSin)
        Me.Panel19.Controls.Add(Me.LblIncrSin)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(16, 121)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(710, 25)
        Me.Panel19.TabIndex = 34
        '
        'TxtIncrSin
        '
        Me.TxtIncrSin.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtIncrSin.Location = New System.Drawing.Point(200, 0)
        Me.TxtIncrSin.Name = "TxtIncrSin"
        Me.TxtIncrSin.Size = New System.Drawing.Size(230, 20)
        Me.TxtIncrSin.TabIndex = 19
        Me.TxtIncrSin.Text = ""
        '
        'LblIncrSin
        '
        Me.LblIncrSin.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblIncrSin.Location = New System.Drawing.Point(0, 0)
        Me.LblIncrSin.Name = "LblIncrSin"
        Me.LblIncrSin.Size = New System.Drawing.Size(200, 25)
        Me.LblIncrSin.TabIndex = 18
        Me.LblIncrSin.Text = "Label9"
        Me.LblIncrSin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(16, 120)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(710, 1)
        Me.Panel20.TabIndex = 33
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.TxtIncrDop)
        Me.Panel17.Controls.Add(Me.LblIncrDop)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(16, 95)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(710, 25)
        Me.Panel17.TabIndex = 32
        '
        'TxtIncrDop
        '
        Me.TxtIncrDop.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtIncrDop.Location = New System.Drawing.Point(200, 0)
        Me.TxtIncrDop.Name = "TxtIncrDop"
        Me.TxtIncrDop.Size = New System.Drawing.Size(230, 20)
        Me.TxtIncrDop.TabIndex = 18
        Me.TxtIncrDop.Text = ""
        '
        'LblIncrDop
        '
        Me.LblIncrDop.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblIncrDop.Location = New System.Drawing.Point(0, 0)
        Me.LblIncrDop.Name = "LblIncrDop"
        Me.LblIncrDop.Size = New System.Drawing.Size(200, 25)
        Me.LblIncrDop.TabIndex = 17
        Me.LblIncrDop.Text = "Label8"
        Me.LblIncrDop.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel18
        '
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(16, 94)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(710, 1)
        Me.Panel18.TabIndex = 31
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.TxtIncrAgg)
        Me.Panel15.Controls.Add(Me.LblIncrAgg)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(16, 69)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(710, 25)
        Me.Panel15.TabIndex = 30
        '
        'TxtIncrAgg
        '
        Me.TxtIncrAgg.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtIncrAgg.Location = New System.Drawing.Point(200, 0)
        Me.TxtIncrAgg.Name = "TxtIncrAgg"
        Me.TxtIncrAgg.Size = New System.Drawing.Size(230, 20)
        Me.TxtIncrAgg.TabIndex = 17
        Me.TxtIncrAgg.Text = ""
        '
        'LblIncrAgg
        '
        Me.LblIncrAgg.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblIncrAgg.Location = New System.Drawing.Point(0, 0)
        Me.LblIncrAgg.Name = "LblIncrAgg"
        Me.LblIncrAgg.Size = New System.Drawing.Size(200, 25)
        Me.LblIncrAgg.TabIndex = 16
        Me.LblIncrAgg.Text = "Label7"
        Me.LblIncrAgg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(16, 68)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(710, 1)
        Me.Panel16.TabIndex = 29
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.TxtSogliaAgg)
        Me.Panel13.Controls.Add(Me.LblSogliaAgg)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(16, 43)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(710, 25)
        Me.Panel13.TabIndex = 28
        '
        'TxtSogliaAgg
        '
        Me.TxtSogliaAgg.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtSogliaAgg.Location = New System.Drawing.Point(200, 0)
        Me.TxtSogliaAgg.Name = "TxtSogliaAgg"
        Me.TxtSogliaAgg.Size = New System.Drawing.Size(230, 20)
        Me.TxtSogliaAgg.TabIndex = 16
        Me.TxtSogliaAgg.Text = ""
        '
        'LblSogliaAgg
        '
        Me.LblSogliaAgg.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblSogliaAgg.Location = New System.Drawing.Point(0, 0)
        Me.LblSogliaAgg.Name = "LblSogliaAgg"
        Me.LblSogliaAgg.Size = New System.Drawing.Size(200, 25)
        Me.LblSogliaAgg.TabIndex = 15
        Me.LblSogliaAgg.Text = "Label6"
        Me.LblSogliaAgg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(16, 42)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(710, 1)
        Me.Panel14.TabIndex = 27
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.TxtTettoSub)
        Me.Panel12.Controls.Add(Me.LblTettoSub)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(16, 17)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(710, 25)
        Me.Panel12.TabIndex = 26
        '
        'TxtTettoSub
        '
        Me.TxtTettoSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtTettoSub.Location = New System.Drawing.Point(200, 0)
        Me.TxtTettoSub.Name = "TxtTettoSub"
        Me.TxtTettoSub.Size = New System.Drawing.Size(230, 20)
        Me.TxtTettoSub.TabIndex = 15
        Me.TxtTettoSub.Text = ""
        '
        'LblTettoSub
        '
        Me.LblTettoSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblTettoSub.Location = New System.Drawing.Point(0, 0)
        Me.LblTettoSub.Name = "LblTettoSub"
        Me.LblTettoSub.Size = New System.Drawing.Size(200, 25)
        Me.LblTettoSub.TabIndex = 14
        Me.LblTettoSub.Text = "Label5"
        Me.LblTettoSub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(16, 16)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(710, 1)
        Me.Panel11.TabIndex = 25
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(3, 16)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(13, 331)
        Me.Panel10.TabIndex = 24
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Frame5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(729, 350)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'Frame5
        '
        Me.Frame5.Controls.Add(Me.Panel44)
        Me.Frame5.Controls.Add(Me.Panel43)
        Me.Frame5.Controls.Add(Me.Panel40)
        Me.Frame5.Controls.Add(Me.Panel39)
        Me.Frame5.Controls.Add(Me.Panel38)
        Me.Frame5.Controls.Add(Me.Panel37)
        Me.Frame5.Controls.Add(Me.Panel36)
        Me.Frame5.Controls.Add(Me.Panel35)
        Me.Frame5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame5.Location = New System.Drawing.Point(0, 0)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(729, 350)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        '
        'Panel44
        '
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel44.Location = New System.Drawing.Point(19, 216)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(707, 15)
        Me.Panel44.TabIndex = 21
        '
        'Panel43
        '
        Me.Panel43.Controls.Add(Me.TxtSogliaDec)
        Me.Panel43.Controls.Add(Me.LblSogliaDec)
        Me.Panel43.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel43.Location = New System.Drawing.Point(19, 191)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(707, 25)
        Me.Panel43.TabIndex = 20
        '
        'TxtSogliaDec
        '
        Me.TxtSogliaDec.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtSogliaDec.Location = New System.Drawing.Point(200, 0)
        Me.TxtSogliaDec.Name = "TxtSogliaDec"
        Me.TxtSogliaDec.Size = New System.Drawing.Size(230, 20)
        Me.TxtSogliaDec.TabIndex = 11
        Me.TxtSogliaDec.Text = ""
        '
        'LblSogliaDec
        '
        Me.LblSogliaDec.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblSogliaDec.Location = New System.Drawing.Point(0, 0)
        Me.LblSogliaDec.Name = "LblSogliaDec"
        Me.LblSogliaDec.Size = New System.Drawing.Size(200, 25)
        Me.LblSogliaDec.TabIndex = 10
        Me.LblSogliaDec.Text = "Label4"
        Me.LblSogliaDec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel40
        '
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(19, 176)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(707, 15)
        Me.Panel40.TabIndex = 17
        '
        'Panel39
        '
        Me.Panel39.Controls.Add(Me.TxtDivTem)
        Me.Panel39.Controls.Add(Me.LblDivTem)
        Me.Panel39.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel39.Location = New System.Drawing.Point(19, 152)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(707, 24)
        Me.Panel39.TabIndex = 16
        '
        'TxtDivTem
        '
        Me.TxtDivTem.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtDivTem.Location = New System.Drawing.Point(200, 0)
        Me.TxtDivTem.Name = "TxtDivTem"
        Me.TxtDivTem.Size = New System.Drawing.Size(230, 20)
        Me.TxtDivTem.TabIndex = 9
        Me.TxtDivTem.Text = ""
        '
        'LblDivTem
        '
        Me.LblDivTem.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblDivTem.Location = New System.Drawing.Point(0, 0)
        Me.LblDivTem.Name = "LblDivTem"
        Me.LblDivTem.Size = New System.Drawing.Size(200, 24)
        Me.LblDivTem.TabIndex = 8
        Me.LblDivTem.Text = "Label2"
        Me.LblDivTem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel38
        '
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel38.Location = New System.Drawing.Point(19, 135)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(707, 17)
        Me.Panel38.TabIndex = 15
        '
        'Panel37
        '
        Me.Panel37.Controls.Add(Me.TxtPercErr)
        Me.Panel37.Controls.Add(Me.LblPercErr)
        Me.Panel37.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel37.Location = New System.Drawing.Point(19, 112)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(707, 23)
        Me.Panel37.TabIndex = 14
        '
        'TxtPercErr
        '
        Me.TxtPercErr.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtPercErr.Location = New System.Drawing.Point(200, 0)
        Me.TxtPercErr.Name = "TxtPercErr"
        Me.TxtPercErr.Size = New System.Drawing.Size(230, 20)
        Me.TxtPercErr.TabIndex = 8
        Me.TxtPercErr.Text = ""
        '
        'LblPercErr
        '
        Me.LblPercErr.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPercErr.Location = New System.Drawing.Point(0, 0)
        Me.LblPercErr.Name = "LblPercErr"
        Me.LblPercErr.Size = New System.Drawing.Size(200, 23)
        Me.LblPercErr.TabIndex = 7
        Me.LblPercErr.Text = "Label1"
        Me.LblPercErr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel36
        '
        Me.Panel36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel36.Location = New System.Drawing.Point(19, 16)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(707, 96)
        Me.Panel36.TabIndex = 13
        '
        'Panel35
        '
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel35.Location = New System.Drawing.Point(3, 16)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(16, 331)
        Me.Panel35.TabIndex = 12
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Frame7)
        Me.TabPage4.Controls.Add(Me.Frame6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(729, 350)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'Frame7
        '
        Me.Frame7.Controls.Add(Me.Panel59)
        Me.Frame7.Controls.Add(Me.Panel48)
        Me.Frame7.Controls.Add(Me.Panel49)
        Me.Frame7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame7.Location = New System.Drawing.Point(0, 184)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(729, 166)
        Me.Frame7.TabIndex = 1
        Me.Frame7.TabStop = False
        '
        'Panel59
        '
        Me.Panel59.Controls.Add(Me.TblVal)
        Me.Panel59.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel59.Location = New System.Drawing.Point(120, 39)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(349, 124)
        Me.Panel59.TabIndex = 4
        '
        'TblVal
        '
        Me.TblVal.AllowSorting = False
        Me.TblVal.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblVal.BackColor = System.Drawing.Color.Aquamarine
        Me.TblVal.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblVal.DataMember = ""
        Me.TblVal.DataSource = Me.DTVal
        Me.TblVal.Dock = System.Windows.Forms.DockStyle.Top
        Me.TblVal.Enabled = False
        Me.TblVal.ForeColor = System.Drawing.Color.Black
        Me.TblVal.GridLineColor = System.Drawing.Color.Gray
        Me.TblVal.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblVal.Location = New System.Drawing.Point(0, 0)
        Me.TblVal.Name = "TblVal"
        Me.TblVal.ReadOnly = True
        Me.TblVal.RowHeadersVisible = False
        Me.TblVal.RowHeaderWidth = 15
        Me.TblVal.SelectedTableColor = System.Drawing.Color.Red
        Me.TblVal.Size = New System.Drawing.Size(349, 88)
        Me.TblVal.TabIndex = 3
        Me.TblVal.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTVal
        '
        Me.DTVal.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
        Me.DTVal.TableName = "TableVal"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column3"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column4"
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblVal
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2, Me.RenrilioNoEditTextBoxColumn3, Me.RenrilioNoEditTextBoxColumn4})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableVal"
        Me.RenrilioDataGridTableStyle1.RowHeadersVisible = False
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 70
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 85
        '
        'RenrilioNoEditTextBoxColumn3
        '
        Me.RenrilioNoEditTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn3.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.RenrilioNoEditTextBoxColumn3.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn3.MappingName = "Column3"
        Me.RenrilioNoEditTextBoxColumn3.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn3.Width = 85
        '
        'RenrilioNoEditTextBoxColumn4
        '
        Me.RenrilioNoEditTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn4.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.RenrilioNoEditTextBoxColumn4.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn4.MappingName = "Column4"
        Me.RenrilioNoEditTextBoxColumn4.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn4.Width = 85
        '
        'Panel48
        '
        Me.Panel48.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel48.Location = New System.Drawing.Point(3, 39)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(117, 124)
        Me.Panel48.TabIndex = 3
        '
        'Panel49
        '
        Me.Panel49.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel49.Location = New System.Drawing.Point(3, 16)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(723, 23)
        Me.Panel49.TabIndex = 2
        '
        'Frame6
        '
        Me.Frame6.Controls.Add(Me.Panel56)
        Me.Frame6.Controls.Add(Me.Panel54)
        Me.Frame6.Controls.Add(Me.Panel55)
        Me.Frame6.Controls.Add(Me.Panel53)
        Me.Frame6.Controls.Add(Me.Panel52)
        Me.Frame6.Controls.Add(Me.Panel51)
        Me.Frame6.Controls.Add(Me.Panel50)
        Me.Frame6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame6.Location = New System.Drawing.Point(0, 0)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(729, 184)
        Me.Frame6.TabIndex = 0
        Me.Frame6.TabStop = False
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.TxtScToni)
        Me.Panel56.Controls.Add(Me.LblScToni)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel56.Location = New System.Drawing.Point(24, 120)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(702, 24)
        Me.Panel56.TabIndex = 12
        '
        'TxtScToni
        '
        Me.TxtScToni.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtScToni.Location = New System.Drawing.Point(200, 0)
        Me.TxtScToni.Name = "TxtScToni"
        Me.TxtScToni.Size = New System.Drawing.Size(230, 20)
        Me.TxtScToni.TabIndex = 7
        Me.TxtScToni.Text = ""
        '
        'LblScToni
        '
        Me.LblScToni.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblScToni.Location = New System.Drawing.Point(0, 0)
        Me.LblScToni.Name = "LblScToni"
        Me.LblScToni.Size = New System.Drawing.Size(200, 24)
        Me.LblScToni.TabIndex = 6
        Me.LblScToni.Text = "Label3"
        Me.LblScToni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel54
        '
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(24, 112)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(702, 8)
        Me.Panel54.TabIndex = 11
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.TxtScSub)
        Me.Panel55.Controls.Add(Me.LblScSub)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel55.Location = New System.Drawing.Point(24, 88)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(702, 24)
        Me.Panel55.TabIndex = 10
        '
        'TxtScSub
        '
        Me.TxtScSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtScSub.Location = New System.Drawing.Point(200, 0)
        Me.TxtScSub.Name = "TxtScSub"
        Me.TxtScSub.Size = New System.Drawing.Size(230, 20)
        Me.TxtScSub.TabIndex = 6
        Me.TxtScSub.Text = ""
        '
        'LblScSub
        '
        Me.LblScSub.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblScSub.Location = New System.Drawing.Point(0, 0)
        Me.LblScSub.Name = "LblScSub"
        Me.LblScSub.Size = New System.Drawing.Size(200, 24)
        Me.LblScSub.TabIndex = 5
        Me.LblScSub.Text = "Label2"
        Me.LblScSub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel53
        '
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(24, 80)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(702, 8)
        Me.Panel53.TabIndex = 9
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.TxtScPort)
        Me.Panel52.Controls.Add(Me.LblScPort)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel52.Location = New System.Drawing.Point(24, 56)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(702, 24)
        Me.Panel52.TabIndex = 8
        '
        'TxtScPort
        '
        Me.TxtScPort.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtScPort.Location = New System.Drawing.Point(200, 0)
        Me.TxtScPort.Name = "TxtScPort"
        Me.TxtScPort.Size = New System.Drawing.Size(230, 20)
        Me.TxtScPort.TabIndex = 5
        Me.TxtScPort.Text = ""
        '
        'LblScPort
        '
        Me.LblScPort.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblScPort.Location = New System.Drawing.Point(0, 0)
        Me.LblScPort.Name = "LblScPort"
        Me.LblScPort.Size = New System.Drawing.Size(200, 24)
        Me.LblScPort.TabIndex = 4
        Me.LblScPort.Text = "Label1"
        Me.LblScPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel51
        '
        Me.Panel51.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel51.Location = New System.Drawing.Point(24, 16)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(702, 40)
        Me.Panel51.TabIndex = 7
        '
        'Panel50
        '
        Me.Panel50.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel50.Location = New System.Drawing.Point(3, 16)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(21, 165)
        Me.Panel50.TabIndex = 6
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Frame8)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(729, 350)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        '
        'Frame8
        '
        Me.Frame8.Controls.Add(Me.TblPot)
        Me.Frame8.Controls.Add(Me.LblBanda)
        Me.Frame8.Controls.Add(Me.Panel58)
        Me.Frame8.Controls.Add(Me.Panel57)
        Me.Frame8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame8.Location = New System.Drawing.Point(0, 0)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(729, 350)
        Me.Frame8.TabIndex = 0
        Me.Frame8.TabStop = False
        '
        'TblPot
        '
        Me.TblPot.AllowSorting = False
        Me.TblPot.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblPot.BackColor = System.Drawing.Color.Aquamarine
        Me.TblPot.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblPot.DataMember = ""
        Me.TblPot.DataSource = Me.DTPot
        Me.TblPot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblPot.ForeColor = System.Drawing.Color.Black
        Me.TblPot.GridLineColor = System.Drawing.Color.Gray
        Me.TblPot.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblPot.Location = New System.Drawing.Point(80, 16)
        Me.TblPot.Name = "TblPot"
        Me.TblPot.ReadOnly = True
        Me.TblPot.SelectedTableColor = System.Drawing.Color.Red
        Me.TblPot.Size = New System.Drawing.Size(570, 316)
        Me.TblPot.TabIndex = 4
        Me.TblPot.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle2})
        '
        'DTPot
        '
        Me.DTPot.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9})
        Me.DTPot.TableName = "TablePot"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column1"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column2"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column3"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Column4"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Column5"
        '
        'RenrilioDataGridTableStyle2
        '
        Me.RenrilioDataGridTableStyle2.AllowSorting = False
        Me.RenrilioDataGridTableStyle2.DataGrid = Me.TblPot
        Me.RenrilioDataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn5, Me.RENRILIOEditTextBoxColumn6, Me.RenrilioNoEditTextBoxColumn7, Me.RenrilioNoEditTextBoxColumn8, Me.RENRILIOEditTextBoxColumn9})
        Me.RenrilioDataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle2.MappingName = "TablePot"
        Me.RenrilioDataGridTableStyle2.RowHeadersVisible = False
        '
        'RenrilioNoEditTextBoxColumn5
        '
        Me.RenrilioNoEditTextBoxColumn5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn5.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn5.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn5.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn5.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn5.Width = 60
        '
        'RENRILIOEditTextBoxColumn6
        '
        Me.RENRILIOEditTextBoxColumn6.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIOEditTextBoxColumn6.BackColor = System.Drawing.Color.Empty
        Me.RENRILIOEditTextBoxColumn6.MappingName = "Column2"
        Me.RENRILIOEditTextBoxColumn6.Width = 85
        '
        'RenrilioNoEditTextBoxColumn7
        '
        Me.RenrilioNoEditTextBoxColumn7.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn7.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.RenrilioNoEditTextBoxColumn7.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn7.MappingName = "Column3"
        Me.RenrilioNoEditTextBoxColumn7.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn7.Width = 20
        '
        'RenrilioNoEditTextBoxColumn8
        '
        Me.RenrilioNoEditTextBoxColumn8.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn8.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn8.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn8.MappingName = "Column4"
        Me.RenrilioNoEditTextBoxColumn8.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn8.Width = 60
        '
        'RENRILIOEditTextBoxColumn9
        '
        Me.RENRILIOEditTextBoxColumn9.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIOEditTextBoxColumn9.BackColor = System.Drawing.Color.Empty
        Me.RENRILIOEditTextBoxColumn9.MappingName = "Column5"
        Me.RENRILIOEditTextBoxColumn9.Width = 85
        '
        'LblBanda
        '
        Me.LblBanda.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblBanda.Location = New System.Drawing.Point(80, 332)
        Me.LblBanda.Name = "LblBanda"
        Me.LblBanda.Size = New System.Drawing.Size(570, 15)
        Me.LblBanda.TabIndex = 5
        Me.LblBanda.Text = "Label1"
        Me.LblBanda.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel58
        '
        Me.Panel58.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel58.Location = New System.Drawing.Point(650, 16)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(76, 331)
        Me.Panel58.TabIndex = 3
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.Button2)
        Me.Panel57.Controls.Add(Me.Button1)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel57.Location = New System.Drawing.Point(3, 16)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(77, 331)
        Me.Panel57.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(8, 8)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(66, 62)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "...Copia Tabella negli Appunti"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 72)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 62)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "...Incolla Tabella da Appunti"
        '
        'DSParamHar
        '
        Me.DSParamHar.DataSetName = "NewDataSet"
        Me.DSParamHar.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSParamHar.Tables.AddRange(New System.Data.DataTable() {Me.DTVal, Me.DTPot})
        '
        'FrmParamHar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(743, 395)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmParamHar"
        Me.Text = "FrmParamHar00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel64.ResumeLayout(False)
        Me.Panel63.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Panel59.ResumeLayout(False)
        CType(Me.TblVal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTVal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame6.ResumeLayout(False)
        Me.Panel56.ResumeLayout(False)
        Me.Panel55.ResumeLayout(False)
        Me.Panel52.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        CType(Me.TblPot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel57.ResumeLayout(False)
        CType(Me.DSParamHar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
