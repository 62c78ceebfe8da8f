Partial Class FrmAbilDisAssdaEv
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

    'Windows Form Designer generated code 
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.TxtDescrCond = New System.Windows.Forms.TextBox
        Me.UcAzioni1 = New GarvoTor.Plugin_VELRATEC.UcAzioni
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TblEventi = New GarvoTor.GridEx
        Me.DTEventi = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.EmcDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.EmcNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcImageColumn1 = New GarvoTor.RENRILIOImageColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TblAssAbDis = New GarvoTor.GridEx
        Me.DTAss = New System.Data.DataTable
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.EmcDataGridTableStyle2 = New GarvoTor.RENRILIODataGridTableStyle
        Me.EmcNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcImageColumn2 = New GarvoTor.RENRILIOImageColumn
        Me.EmcNoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcImageColumn3 = New GarvoTor.RENRILIOImageColumn
        Me.UcFrontale1 = New GarvoTor.Plugin_VELRATEC.UcFrontale
        Me.DataSet1 = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.CntMnuAbil = New System.Windows.Forms.ContextMenu
        Me.Frame1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.TblEventi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTEventi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.TblAssAbDis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTAss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.TxtDescrCond)
        Me.Frame1.Controls.Add(Me.UcAzioni1)
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.UcFrontale1)
        Me.Frame1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(704, 454)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'TxtDescrCond
        '
        Me.TxtDescrCond.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtDescrCond.Location = New System.Drawing.Point(352, 224)
        Me.TxtDescrCond.Multiline = True
        Me.TxtDescrCond.Name = "TxtDescrCond"
        Me.TxtDescrCond.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtDescrCond.Size = New System.Drawing.Size(349, 208)
        Me.TxtDescrCond.TabIndex = 3
        Me.TxtDescrCond.Text = ""
        '
        'UcAzioni1
        '
        Me.UcAzioni1.AutoScroll = True
        Me.UcAzioni1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcAzioni1.Location = New System.Drawing.Point(352, 16)
        Me.UcAzioni1.Modificabili = False
        Me.UcAzioni1.Name = "UcAzioni1"
        Me.UcAzioni1.Size = New System.Drawing.Size(349, 208)
        Me.UcAzioni1.SoloAzioni = True
        Me.UcAzioni1.TabIndex = 2
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TblEventi)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(3, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(349, 259)
        Me.Panel2.TabIndex = 0
        '
        'TblEventi
        '
        Me.TblEventi.AllowSorting = False
        Me.TblEventi.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblEventi.BackColor = System.Drawing.Color.Aquamarine
        Me.TblEventi.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblEventi.DataMember = ""
        Me.TblEventi.DataSource = Me.DTEventi
        Me.TblEventi.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblEventi.ForeColor = System.Drawing.Color.Black
        Me.TblEventi.GridLineColor = System.Drawing.Color.Gray
        Me.TblEventi.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblEventi.Location = New System.Drawing.Point(0, 0)
        Me.TblEventi.Name = "TblEventi"
        Me.TblEventi.ReadOnly = True
        Me.TblEventi.RowHeaderWidth = 15
        Me.TblEventi.SelectedTableColor = System.Drawing.Color.Red
        Me.TblEventi.SelectionForeColor = System.Drawing.Color.Red
        Me.TblEventi.Size = New System.Drawing.Size(344, 259)
        Me.TblEventi.TabIndex = 0
        Me.TblEventi.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EmcDataGridTableStyle1})
        '
        'DTEventi
        '
        Me.DTEventi.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn5})
        Me.DTEventi.TableName = "TableEventi"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column3"
        '
        'EmcDataGridTableStyle1
        '
        Me.EmcDataGridTableStyle1.AllowSorting = False
        Me.EmcDataGridTableStyle1.DataGrid = Me.TblEventi
        Me.EmcDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EmcNoEditTextBoxColumn1, Me.EmcNoEditTextBoxColumn2, Me.EmcImageColumn1})
        Me.EmcDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EmcDataGridTableStyle1.MappingName = "TableEventi"
        Me.EmcDataGridTableStyle1.RowHeaderWidth = 15
        '
        'EmcNoEditTextBoxColumn1
        '
        Me.EmcNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.EmcNoEditTextBoxColumn1.Font = Nothing
        Me.EmcNoEditTextBoxColumn1.HeaderText = "Num..."
        Me.EmcNoEditTextBoxColumn1.MappingName = "Column1"
        Me.EmcNoEditTextBoxColumn1.ReadOnly = True
        Me.EmcNoEditTextBoxColumn1.Width = 30
        '
        'EmcNoEditTextBoxColumn2
        '
        Me.EmcNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn2.Font = Nothing
        Me.EmcNoEditTextBoxColumn2.HeaderText = "Eventi..."
        Me.EmcNoEditTextBoxColumn2.MappingName = "Column2"
        Me.EmcNoEditTextBoxColumn2.ReadOnly = True
        Me.EmcNoEditTextBoxColumn2.Width = 230
        '
        'EmcImageColumn1
        '
        Me.EmcImageColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcImageColumn1.BackColor = System.Drawing.Color.Empty
        Me.EmcImageColumn1.Font = Nothing
        Me.EmcImageColumn1.MappingName = "Column3"
        Me.EmcImageColumn1.ReadOnly = True
        Me.EmcImageColumn1.Width = 30
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TblAssAbDis)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 275)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(698, 176)
        Me.Panel1.TabIndex = 1
        '
        'TblAssAbDis
        '
        Me.TblAssAbDis.AllowSorting = False
        Me.TblAssAbDis.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblAssAbDis.BackColor = System.Drawing.Color.Aquamarine
        Me.TblAssAbDis.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblAssAbDis.DataMember = ""
        Me.TblAssAbDis.DataSource = Me.DTAss
        Me.TblAssAbDis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblAssAbDis.ForeColor = System.Drawing.Color.Black
        Me.TblAssAbDis.GridLineColor = System.Drawing.Color.Gray
        Me.TblAssAbDis.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblAssAbDis.Location = New System.Drawing.Point(0, 0)
        Me.TblAssAbDis.Name = "TblAssAbDis"
        Me.TblAssAbDis.ReadOnly = True
        Me.TblAssAbDis.RowHeadersVisible = False
        Me.TblAssAbDis.RowHeaderWidth = 15
        Me.TblAssAbDis.SelectedTableColor = System.Drawing.Color.Red
        Me.TblAssAbDis.Size = New System.Drawing.Size(698, 176)
        Me.TblAssAbDis.TabIndex = 1
        Me.TblAssAbDis.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EmcDataGridTableStyle2})
        '
        'DTAss
        '
        Me.DTAss.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4, Me.DataColumn6, Me.DataColumn7})
        Me.DTAss.TableName = "TableAss"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column1"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column2"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column3"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column4"
        '
        'EmcDataGridTableStyle2
        '
        Me.EmcDataGridTableStyle2.AllowSorting = False
        Me.EmcDataGridTableStyle2.DataGrid = Me.TblAssAbDis
        Me.EmcDataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EmcNoEditTextBoxColumn3, Me.EmcImageColumn2, Me.EmcNoEditTextBoxColumn4, Me.EmcImageColumn3})
        Me.EmcDataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EmcDataGridTableStyle2.MappingName = "TableAss"
        Me.EmcDataGridTableStyle2.RowHeadersVisible = False
        Me.EmcDataGridTableStyle2.RowHeaderWidth = 15
        '
        'EmcNoEditTextBoxColumn3
        '
        Me.EmcNoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn3.Font = Nothing
        Me.EmcNoEditTextBoxColumn3.HeaderText = "Ass da abil... "
        Me.EmcNoEditTextBoxColumn3.MappingName = "Column1"
        Me.EmcNoEditTextBoxColumn3.ReadOnly = True
        Me.EmcNoEditTextBoxColumn3.Width = 270
        '
        'EmcImageColumn2
        '
        Me.EmcImageColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcImageColumn2.BackColor = System.Drawing.Color.Empty
        Me.EmcImageColumn2.Font = Nothing
        Me.EmcImageColumn2.MappingName = "Column3"
        Me.EmcImageColumn2.ReadOnly = True
        Me.EmcImageColumn2.Width = 30
        '
        'EmcNoEditTextBoxColumn4
        '
        Me.EmcNoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn4.Font = Nothing
        Me.EmcNoEditTextBoxColumn4.HeaderText = "Ass da Disabil..."
        Me.EmcNoEditTextBoxColumn4.MappingName = "Column2"
        Me.EmcNoEditTextBoxColumn4.ReadOnly = True
        Me.EmcNoEditTextBoxColumn4.Width = 270
        '
        'EmcImageColumn3
        '
        Me.EmcImageColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcImageColumn3.BackColor = System.Drawing.Color.Empty
        Me.EmcImageColumn3.Font = Nothing
        Me.EmcImageColumn3.MappingName = "Column4"
        Me.EmcImageColumn3.ReadOnly = True
        Me.EmcImageColumn3.Width = 30
        '
        'UcFrontale1
        '
        Me.UcFrontale1.AllPuls = True
        Me.UcFrontale1.BackColor = System.Drawing.SystemColors.Control
        Me.UcFrontale1.Enable = True
        Me.UcFrontale1.ImageVisible = False
        Me.UcFrontale1.Location = New System.Drawing.Point(512, 232)
        Me.UcFrontale1.Name = "UcFrontale1"
        Me.UcFrontale1.Size = New System.Drawing.Size(176, 40)
        Me.UcFrontale1.TabIndex = 1
        Me.UcFrontale1.Visible = False
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DTEventi, Me.DTAss})
        '
        'FrmAbilDisAssdaEv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 454)
        Me.Controls.Add(Me.Frame1)
        Me.HelpProvider1.SetHelpKeyword(Me, "")
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.KeyPreview = True
        Me.Name = "FrmAbilDisAssdaEv"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "FrmAbilDisAssdaEv00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.TblEventi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTEventi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.TblAssAbDis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTAss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DTEventi As System.Data.DataTable
    Friend WithEvents DTAss As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents EmcDataGridTableStyle1 As EMCDataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn1 As EMCNoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn2 As EMCNoEditTextBoxColumn
    Friend WithEvents EmcDataGridTableStyle2 As EMCDataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn3 As EMCNoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn4 As EMCNoEditTextBoxColumn
    Friend WithEvents UcAzioni1 As UcAzioni
    Friend WithEvents TblEventi As GridEx
    Friend WithEvents TblAssAbDis As GridEx
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UcFrontale1 As UcFrontale
    Friend WithEvents EmcImageColumn1 As EMCImageColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents EmcImageColumn2 As EMCImageColumn
    Friend WithEvents EmcImageColumn3 As EMCImageColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TxtDescrCond As System.Windows.Forms.TextBox
    Friend WithEvents CntMnuAbil As System.Windows.Forms.ContextMenu
End Class
