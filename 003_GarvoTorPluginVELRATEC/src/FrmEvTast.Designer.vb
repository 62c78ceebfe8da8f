Partial Class FrmEvTast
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents DSEvTast As System.Data.DataSet
    Friend WithEvents DTPRS As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents RenrilioDataGridTableStyle2 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn3 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn4 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents PanelStATT As System.Windows.Forms.Panel
    Friend WithEvents TblPRS As GarvoTor.GridEx
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents CmdCercaTim As System.Windows.Forms.Button
    Friend WithEvents CmdCercaAZ As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents CmdChiudi As System.Windows.Forms.Button
    Friend WithEvents CmdDuplica As System.Windows.Forms.Button
    Friend WithEvents CmdCanc As System.Windows.Forms.Button
    Friend WithEvents LblAssAtt As System.Windows.Forms.Label
    Friend WithEvents RenrilioNoEditTextBoxColumn5 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TblEventi As GarvoTor.GridEx
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents front1 As UcFrontale
    Friend WithEvents UcAzioni1 As UcAzioni
    Friend WithEvents DTEvent As System.Data.DataTable

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.UcAzioni1 = New UcAzioni
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.CmdDuplica = New System.Windows.Forms.Button
        Me.CmdCanc = New System.Windows.Forms.Button
        Me.CmdChiudi = New System.Windows.Forms.Button
        Me.LblAssAtt = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CmdCercaTim = New System.Windows.Forms.Button
        Me.CmdCercaAZ = New System.Windows.Forms.Button
        Me.TblPRS = New GarvoTor.GridEx
        Me.DTPRS = New System.Data.DataTable
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle2 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn5 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TblEventi = New GarvoTor.GridEx
        Me.DTEvent = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.PanelStATT = New System.Windows.Forms.Panel
        Me.front1 = New UcFrontale
        Me.DSEvTast = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.TblPRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPRS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.TblEventi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStATT.SuspendLayout()
        CType(Me.DSEvTast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.UcAzioni1)
        Me.Frame1.Controls.Add(Me.Panel4)
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel3)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(751, 478)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'UcAzioni1
        '
        Me.UcAzioni1.AutoScroll = True
        Me.UcAzioni1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcAzioni1.Location = New System.Drawing.Point(3, 272)
        Me.UcAzioni1.Modificabili = False
        Me.UcAzioni1.Name = "UcAzioni1"
        Me.UcAzioni1.Size = New System.Drawing.Size(745, 192)
        Me.UcAzioni1.SoloAzioni = False
        Me.UcAzioni1.TabIndex = 4
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 235)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(745, 37)
        Me.Panel4.TabIndex = 3
        Me.Panel4.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.CmdDuplica)
        Me.Panel5.Controls.Add(Me.CmdCanc)
        Me.Panel5.Controls.Add(Me.CmdChiudi)
        Me.Panel5.Controls.Add(Me.LblAssAtt)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(745, 37)
        Me.Panel5.TabIndex = 8
        '
        'CmdDuplica
        '
        Me.CmdDuplica.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdDuplica.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdDuplica.Location = New System.Drawing.Point(448, 0)
        Me.CmdDuplica.Name = "CmdDuplica"
        Me.CmdDuplica.Size = New System.Drawing.Size(144, 37)
        Me.CmdDuplica.TabIndex = 1
        Me.CmdDuplica.Text = "Button2"
        '
        'CmdCanc
        '
        Me.CmdCanc.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdCanc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCanc.Location = New System.Drawing.Point(304, 0)
        Me.CmdCanc.Name = "CmdCanc"
        Me.CmdCanc.Size = New System.Drawing.Size(144, 37)
        Me.CmdCanc.TabIndex = 0
        Me.CmdCanc.Text = "Button1"
        '
        'CmdChiudi
        '
        Me.CmdChiudi.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdChiudi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdChiudi.Location = New System.Drawing.Point(160, 0)
        Me.CmdChiudi.Name = "CmdChiudi"
        Me.CmdChiudi.Size = New System.Drawing.Size(144, 37)
        Me.CmdChiudi.TabIndex = 2
        Me.CmdChiudi.Text = "Button3"
        '
        'LblAssAtt
        '
        Me.LblAssAtt.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblAssAtt.Location = New System.Drawing.Point(0, 0)
        Me.LblAssAtt.Name = "LblAssAtt"
        Me.LblAssAtt.Size = New System.Drawing.Size(160, 37)
        Me.LblAssAtt.TabIndex = 5
        Me.LblAssAtt.Text = "Label1"
        Me.LblAssAtt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 232)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(745, 3)
        Me.Panel2.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CmdCercaTim)
        Me.Panel3.Controls.Add(Me.CmdCercaAZ)
        Me.Panel3.Controls.Add(Me.TblPRS)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 184)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(745, 48)
        Me.Panel3.TabIndex = 1
        '
        'CmdCercaTim
        '
        Me.CmdCercaTim.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCercaTim.Location = New System.Drawing.Point(464, 8)
        Me.CmdCercaTim.Name = "CmdCercaTim"
        Me.CmdCercaTim.Size = New System.Drawing.Size(80, 38)
        Me.CmdCercaTim.TabIndex = 1
        Me.CmdCercaTim.Text = "Button5"
        '
        'CmdCercaAZ
        '
        Me.CmdCercaAZ.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCercaAZ.Location = New System.Drawing.Point(368, 8)
        Me.CmdCercaAZ.Name = "CmdCercaAZ"
        Me.CmdCercaAZ.Size = New System.Drawing.Size(80, 38)
        Me.CmdCercaAZ.TabIndex = 0
        Me.CmdCercaAZ.Text = "Button4"
        '
        'TblPRS
        '
        Me.TblPRS.AllowNavigation = False
        Me.TblPRS.AllowSorting = False
        Me.TblPRS.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblPRS.BackColor = System.Drawing.Color.Aquamarine
        Me.TblPRS.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblPRS.ColumnHeadersVisible = False
        Me.TblPRS.DataMember = ""
        Me.TblPRS.DataSource = Me.DTPRS
        Me.TblPRS.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblPRS.ForeColor = System.Drawing.Color.Black
        Me.TblPRS.GridLineColor = System.Drawing.Color.Gray
        Me.TblPRS.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblPRS.Location = New System.Drawing.Point(0, 0)
        Me.TblPRS.Name = "TblPRS"
        Me.TblPRS.ReadOnly = True
        Me.TblPRS.SelectedTableColor = System.Drawing.Color.Red
        Me.TblPRS.Size = New System.Drawing.Size(312, 48)
        Me.TblPRS.TabIndex = 0
        Me.TblPRS.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle2})
        '
        'DTPRS
        '
        Me.DTPRS.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.DTPRS.TableName = "TablePRS"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column1"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column2"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column3"
        '
        'RenrilioDataGridTableStyle2
        '
        Me.RenrilioDataGridTableStyle2.AllowSorting = False
        Me.RenrilioDataGridTableStyle2.ColumnHeadersVisible = False
        Me.RenrilioDataGridTableStyle2.DataGrid = Me.TblPRS
        Me.RenrilioDataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn3, Me.RenrilioNoEditTextBoxColumn4, Me.RenrilioNoEditTextBoxColumn5})
        Me.RenrilioDataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle2.MappingName = "TablePRS"
        Me.RenrilioDataGridTableStyle2.RowHeadersVisible = False
        '
        'RenrilioNoEditTextBoxColumn3
        '
        Me.RenrilioNoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn3.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn3.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn3.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn3.Width = 80
        '
        'RenrilioNoEditTextBoxColumn4
        '
        Me.RenrilioNoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn4.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn4.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn4.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn4.Width = 80
        '
        'RenrilioNoEditTextBoxColumn5
        '
        Me.RenrilioNoEditTextBoxColumn5.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn5.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn5.MappingName = "Column3"
        Me.RenrilioNoEditTextBoxColumn5.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn5.Width = 80
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TblEventi)
        Me.Panel1.Controls.Add(Me.PanelStATT)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(745, 168)
        Me.Panel1.TabIndex = 0
        '
        'TblEventi
        '
        Me.TblEventi.AllowNavigation = False
        Me.TblEventi.AllowSorting = False
        Me.TblEventi.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblEventi.BackColor = System.Drawing.Color.Aquamarine
        Me.TblEventi.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblEventi.DataMember = ""
        Me.TblEventi.DataSource = Me.DTEvent
        Me.TblEventi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblEventi.ForeColor = System.Drawing.Color.Black
        Me.TblEventi.GridLineColor = System.Drawing.Color.Gray
        Me.TblEventi.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblEventi.Location = New System.Drawing.Point(504, 0)
        Me.TblEventi.Name = "TblEventi"
        Me.TblEventi.ReadOnly = True
        Me.TblEventi.RowHeaderWidth = 15
        Me.TblEventi.SelectedTableColor = System.Drawing.Color.Red
        Me.TblEventi.Size = New System.Drawing.Size(241, 168)
        Me.TblEventi.TabIndex = 1
        Me.TblEventi.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTEvent
        '
        Me.DTEvent.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTEvent.TableName = "TableEvent"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblEventi
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableEvent"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 40
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 170
        '
        'PanelStATT
        '
        Me.PanelStATT.Controls.Add(Me.front1)
        Me.PanelStATT.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelStATT.Location = New System.Drawing.Point(0, 0)
        Me.PanelStATT.Name = "PanelStATT"
        Me.PanelStATT.Size = New System.Drawing.Size(504, 168)
        Me.PanelStATT.TabIndex = 0
        '
        'front1
        '
        Me.front1.AllPuls = True
        Me.front1.BackColor = System.Drawing.SystemColors.Control
        Me.front1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.front1.Enable = True
        Me.front1.ImageVisible = False
        Me.front1.Location = New System.Drawing.Point(8, 8)
        Me.front1.Name = "front1"
        Me.front1.Size = New System.Drawing.Size(488, 152)
        Me.front1.TabIndex = 0
        '
        'DSEvTast
        '
        Me.DSEvTast.DataSetName = "NewDataSet"
        Me.DSEvTast.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSEvTast.Tables.AddRange(New System.Data.DataTable() {Me.DTEvent, Me.DTPRS})
        '
        'FrmEvTast
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(751, 478)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmEvTast"
        Me.Text = "FrmEvTast00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.TblPRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPRS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.TblEventi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTEvent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStATT.ResumeLayout(False)
        CType(Me.DSEvTast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
