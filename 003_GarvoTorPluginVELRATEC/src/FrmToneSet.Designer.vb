Partial Class FrmToneSet
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    Friend WithEvents DSTone As System.Data.DataSet
    Friend WithEvents DTTone As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LstTonSet As System.Windows.Forms.ListBox
    Friend WithEvents LblLista As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents CmbRipetuta As System.Windows.Forms.ComboBox
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents LblRipetuta As System.Windows.Forms.Label
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents CmbGruppo As System.Windows.Forms.ComboBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents TblToneSet As GridEx
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents TxtNome As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LblProtocollo As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents CmdZVEI2 As System.Windows.Forms.Button
    Friend WithEvents CmdZVEI1 As System.Windows.Forms.Button
    Friend WithEvents CmdCCIR As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblPredef As System.Windows.Forms.Label
    Friend WithEvents EmcDataGridTableStyle1 As EMCDataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn1 As EMCNoEditTextBoxColumn
    Friend WithEvents EmcComboBoxColumn2 As EMCComboBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents LblGruppo As System.Windows.Forms.Label
    Friend WithEvents LblDurata As System.Windows.Forms.Label
    Friend WithEvents TxtDurata As System.Windows.Forms.TextBox
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.CmbRipetuta = New System.Windows.Forms.ComboBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.LblRipetuta = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.CmbGruppo = New System.Windows.Forms.ComboBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.LblGruppo = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.TxtDurata = New System.Windows.Forms.TextBox()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.LblDurata = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.LblProtocollo = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.CmdZVEI2 = New System.Windows.Forms.Button()
        Me.CmdZVEI1 = New System.Windows.Forms.Button()
        Me.CmdCCIR = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LblPredef = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.TblToneSet = New GridEx()
        Me.DTTone = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.EmcDataGridTableStyle1 = New EMCDataGridTableStyle()
        Me.EmcNoEditTextBoxColumn1 = New EMCNoEditTextBoxColumn()
        Me.EmcComboBoxColumn2 = New EMCComboBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LstTonSet = New System.Windows.Forms.ListBox()
        Me.LblLista = New System.Windows.Forms.Label()
        Me.DSTone = New System.Data.DataSet()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.TblToneSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTTone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DSTone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(656, 358)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Panel17)
        Me.Frame2.Controls.Add(Me.Panel18)
        Me.Frame2.Controls.Add(Me.Panel19)
        Me.Frame2.Controls.Add(Me.Panel14)
        Me.Frame2.Controls.Add(Me.Panel15)
        Me.Frame2.Controls.Add(Me.Panel11)
        Me.Frame2.Controls.Add(Me.Panel12)
        Me.Frame2.Controls.Add(Me.Panel13)
        Me.Frame2.Controls.Add(Me.Panel16)
        Me.Frame2.Controls.Add(Me.Panel8)
        Me.Frame2.Controls.Add(Me.Panel7)
        Me.Frame2.Controls.Add(Me.Panel20)
        Me.Frame2.Controls.Add(Me.Panel4)
        Me.Frame2.Controls.Add(Me.Panel3)
        Me.Frame2.Controls.Add(Me.Panel10)
        Me.Frame2.Controls.Add(Me.Panel9)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.Location = New System.Drawing.Point(120, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(533, 339)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.CmbRipetuta)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(200, 280)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(330, 24)
        Me.Panel17.TabIndex = 29
        '
        'CmbRipetuta
        '
        Me.CmbRipetuta.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbRipetuta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRipetuta.Location = New System.Drawing.Point(0, 0)
        Me.CmbRipetuta.Name = "CmbRipetuta"
        Me.CmbRipetuta.Size = New System.Drawing.Size(121, 21)
        Me.CmbRipetuta.TabIndex = 13
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.LblRipetuta)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(200, 256)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(330, 24)
        Me.Panel18.TabIndex = 28
        '
        'LblRipetuta
        '
        Me.LblRipetuta.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblRipetuta.Location = New System.Drawing.Point(0, 0)
        Me.LblRipetuta.Name = "LblRipetuta"
        Me.LblRipetuta.Size = New System.Drawing.Size(152, 24)
        Me.LblRipetuta.TabIndex = 8
        Me.LblRipetuta.Text = "Label6"
        Me.LblRipetuta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel19
        '
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(200, 240)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(330, 16)
        Me.Panel19.TabIndex = 27
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.CmbGruppo)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(200, 216)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(330, 24)
        Me.Panel14.TabIndex = 26
        '
        'CmbGruppo
        '
        Me.CmbGruppo.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbGruppo.ItemHeight = 13
        Me.CmbGruppo.Location = New System.Drawing.Point(0, 0)
        Me.CmbGruppo.Name = "CmbGruppo"
        Me.CmbGruppo.Size = New System.Drawing.Size(121, 21)
        Me.CmbGruppo.TabIndex = 12
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.LblGruppo)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(200, 192)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(330, 24)
        Me.Panel15.TabIndex = 25
        '
        'LblGruppo
        '
        Me.LblGruppo.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblGruppo.Location = New System.Drawing.Point(0, 0)
        Me.LblGruppo.Name = "LblGruppo"
        Me.LblGruppo.Size = New System.Drawing.Size(152, 24)
        Me.LblGruppo.TabIndex = 7
        Me.LblGruppo.Text = "Label5"
        Me.LblGruppo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(200, 184)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(330, 8)
        Me.Panel11.TabIndex = 21
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.TxtDurata)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(200, 160)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(330, 24)
        Me.Panel12.TabIndex = 32
        '
        'TxtDurata
        '
        Me.TxtDurata.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtDurata.Location = New System.Drawing.Point(0, 0)
        Me.TxtDurata.Name = "TxtDurata"
        Me.TxtDurata.Size = New System.Drawing.Size(121, 20)
        Me.TxtDurata.TabIndex = 12
        Me.TxtDurata.Text = ""
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.LblDurata)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(200, 136)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(330, 24)
        Me.Panel13.TabIndex = 31
        '
        'LblDurata
        '
        Me.LblDurata.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblDurata.Location = New System.Drawing.Point(0, 0)
        Me.LblDurata.Name = "LblDurata"
        Me.LblDurata.Size = New System.Drawing.Size(152, 24)
        Me.LblDurata.TabIndex = 8
        Me.LblDurata.Text = "Label4"
        Me.LblDurata.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(200, 128)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(330, 8)
        Me.Panel16.TabIndex = 30
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.TxtNome)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(200, 104)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(330, 24)
        Me.Panel8.TabIndex = 18
        '
        'TxtNome
        '
        Me.TxtNome.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtNome.Location = New System.Drawing.Point(0, 0)
        Me.TxtNome.Name = "TxtNome"
        Me.TxtNome.Size = New System.Drawing.Size(121, 20)
        Me.TxtNome.TabIndex = 10
        Me.TxtNome.Text = ""
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.LblProtocollo)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(200, 80)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(330, 24)
        Me.Panel7.TabIndex = 17
        '
        'LblProtocollo
        '
        Me.LblProtocollo.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblProtocollo.Location = New System.Drawing.Point(0, 0)
        Me.LblProtocollo.Name = "LblProtocollo"
        Me.LblProtocollo.Size = New System.Drawing.Size(192, 24)
        Me.LblProtocollo.TabIndex = 6
        Me.LblProtocollo.Text = "Label3"
        Me.LblProtocollo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel20
        '
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(200, 72)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(330, 8)
        Me.Panel20.TabIndex = 33
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.CmdZVEI2)
        Me.Panel4.Controls.Add(Me.CmdZVEI1)
        Me.Panel4.Controls.Add(Me.CmdCCIR)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(200, 32)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(330, 40)
        Me.Panel4.TabIndex = 16
        '
        'CmdZVEI2
        '
        Me.CmdZVEI2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdZVEI2.Location = New System.Drawing.Point(168, 8)
        Me.CmdZVEI2.Name = "CmdZVEI2"
        Me.CmdZVEI2.Size = New System.Drawing.Size(75, 24)
        Me.CmdZVEI2.TabIndex = 10
        Me.CmdZVEI2.Text = "Button3"
        '
        'CmdZVEI1
        '
        Me.CmdZVEI1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdZVEI1.Location = New System.Drawing.Point(88, 8)
        Me.CmdZVEI1.Name = "CmdZVEI1"
        Me.CmdZVEI1.Size = New System.Drawing.Size(75, 24)
        Me.CmdZVEI1.TabIndex = 8
        Me.CmdZVEI1.Text = "Button2"
        '
        'CmdCCIR
        '
        Me.CmdCCIR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCCIR.Location = New System.Drawing.Point(8, 8)
        Me.CmdCCIR.Name = "CmdCCIR"
        Me.CmdCCIR.Size = New System.Drawing.Size(75, 24)
        Me.CmdCCIR.TabIndex = 4
        Me.CmdCCIR.Text = "Button1"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LblPredef)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(200, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(330, 16)
        Me.Panel3.TabIndex = 15
        '
        'LblPredef
        '
        Me.LblPredef.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPredef.Location = New System.Drawing.Point(0, 0)
        Me.LblPredef.Name = "LblPredef"
        Me.LblPredef.Size = New System.Drawing.Size(336, 16)
        Me.LblPredef.TabIndex = 1
        Me.LblPredef.Text = "Label2"
        Me.LblPredef.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(184, 16)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(16, 320)
        Me.Panel10.TabIndex = 20
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.TblToneSet)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(3, 16)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(181, 320)
        Me.Panel9.TabIndex = 19
        '
        'TblToneSet
        '
        Me.TblToneSet.AllowSorting = False
        Me.TblToneSet.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblToneSet.BackColor = System.Drawing.Color.Aquamarine
        Me.TblToneSet.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblToneSet.DataMember = ""
        Me.TblToneSet.DataSource = Me.DTTone
        Me.TblToneSet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblToneSet.ForeColor = System.Drawing.Color.Black
        Me.TblToneSet.GridLineColor = System.Drawing.Color.Gray
        Me.TblToneSet.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblToneSet.Location = New System.Drawing.Point(0, 0)
        Me.TblToneSet.Name = "TblToneSet"
        Me.TblToneSet.ReadOnly = True
        Me.TblToneSet.RowHeadersVisible = False
        Me.TblToneSet.RowHeaderWidth = 15
        Me.TblToneSet.SelectedTableColor = System.Drawing.Color.Red
        Me.TblToneSet.Size = New System.Drawing.Size(181, 320)
        Me.TblToneSet.TabIndex = 14
        Me.TblToneSet.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EmcDataGridTableStyle1})
        '
        'DTTone
        '
        Me.DTTone.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTTone.TableName = "TableTone"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'EmcDataGridTableStyle1
        '
        Me.EmcDataGridTableStyle1.AllowSorting = False
        Me.EmcDataGridTableStyle1.DataGrid = Me.TblToneSet
        Me.EmcDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EmcNoEditTextBoxColumn1, Me.EmcComboBoxColumn2})
        Me.EmcDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EmcDataGridTableStyle1.MappingName = "TableTone"
        Me.EmcDataGridTableStyle1.RowHeaderWidth = 15
        '
        'EmcNoEditTextBoxColumn1
        '
        Me.EmcNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.EmcNoEditTextBoxColumn1.Font = Nothing
        Me.EmcNoEditTextBoxColumn1.MappingName = "Column1"
        Me.EmcNoEditTextBoxColumn1.ReadOnly = True
        Me.EmcNoEditTextBoxColumn1.Width = 30
        '
        'EmcComboBoxColumn2
        '
        Me.EmcComboBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcComboBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.EmcComboBoxColumn2.MappingName = "Column2"
        Me.EmcComboBoxColumn2.Width = 110
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LstTonSet)
        Me.Panel1.Controls.Add(Me.LblLista)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(117, 339)
        Me.Panel1.TabIndex = 3
        '
        'LstTonSet
        '
        Me.LstTonSet.Dock = System.Windows.Forms.DockStyle.Top
        Me.LstTonSet.Location = New System.Drawing.Point(0, 16)
        Me.LstTonSet.Name = "LstTonSet"
        Me.LstTonSet.Size = New System.Drawing.Size(117, 134)
        Me.LstTonSet.TabIndex = 3
        '
        'LblLista
        '
        Me.LblLista.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblLista.Location = New System.Drawing.Point(0, 0)
        Me.LblLista.Name = "LblLista"
        Me.LblLista.Size = New System.Drawing.Size(117, 16)
        Me.LblLista.TabIndex = 2
        Me.LblLista.Text = "Label1"
        '
        'DSTone
        '
        Me.DSTone.DataSetName = "NewDataSet"
        Me.DSTone.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSTone.Tables.AddRange(New System.Data.DataTable() {Me.DTTone})
        '
        'FrmToneSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 358)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmToneSet"
        Me.Text = "FrmToneSet"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        CType(Me.TblToneSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTTone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DSTone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
