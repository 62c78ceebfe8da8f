Partial Class FrmVisu
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione dimostrazione "

    'Form esegue l'override del metodo dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione dimostrazione
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DSVisu As System.Data.DataSet
    Friend WithEvents DTVisu As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TblVisu As GridEx
    Friend WithEvents Displ1 As System.Windows.Forms.TextBox
    Friend WithEvents LblInf As System.Windows.Forms.Label
    Friend WithEvents Displ0 As System.Windows.Forms.TextBox
    Friend WithEvents LblSup As System.Windows.Forms.Label
    Friend WithEvents Front1 As UcFrontale
    Friend WithEvents RenrilioDataGridTableStyle1 As RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As RENRILIONoEditTextBoxColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents CMnuVisu As System.Windows.Forms.ContextMenu
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'NOTA: la procedura che segue è richiesta da Progettazione dimostrazione
    'Può essere modificata a l'uso di Progettazione dimostrazione.
    'Non la modifichi nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DSVisu = New System.Data.DataSet()
        Me.DTVisu = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.RenrilioNoEditTextBoxColumn1 = New RENRILIONoEditTextBoxColumn()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Displ1 = New System.Windows.Forms.TextBox()
        Me.LblInf = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Displ0 = New System.Windows.Forms.TextBox()
        Me.LblSup = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Front1 = New UcFrontale()
        Me.TblVisu = New GridEx()
        Me.RenrilioDataGridTableStyle1 = New RENRILIODataGridTableStyle()
        Me.RenrilioNoEditTextBoxColumn2 = New RENRILIONoEditTextBoxColumn()
        Me.CMnuVisu = New System.Windows.Forms.ContextMenu()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.DSVisu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTVisu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.TblVisu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DSVisu
        '
        Me.DSVisu.DataSetName = "NewDataSet"
        Me.DSVisu.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSVisu.Tables.AddRange(New System.Data.DataTable() {Me.DTVisu})
        '
        'DTVisu
        '
        Me.DTVisu.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTVisu.TableName = "TableVisu"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 120
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.Panel3)
        Me.Frame1.Controls.Add(Me.TblVisu)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(744, 358)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Displ1)
        Me.Panel2.Controls.Add(Me.LblInf)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(168, 208)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(573, 48)
        Me.Panel2.TabIndex = 7
        '
        'Displ1
        '
        Me.Displ1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Displ1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Displ1.Location = New System.Drawing.Point(0, 24)
        Me.Displ1.MaxLength = 16
        Me.Displ1.Name = "Displ1"
        Me.Displ1.Size = New System.Drawing.Size(328, 20)
        Me.Displ1.TabIndex = 2
        Me.Displ1.Text = ""
        '
        'LblInf
        '
        Me.LblInf.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblInf.Location = New System.Drawing.Point(0, 0)
        Me.LblInf.Name = "LblInf"
        Me.LblInf.Size = New System.Drawing.Size(573, 24)
        Me.LblInf.TabIndex = 1
        Me.LblInf.Text = "Label2"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Displ0)
        Me.Panel1.Controls.Add(Me.LblSup)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(168, 160)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(573, 48)
        Me.Panel1.TabIndex = 6
        '
        'Displ0
        '
        Me.Displ0.Dock = System.Windows.Forms.DockStyle.Left
        Me.Displ0.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Displ0.Location = New System.Drawing.Point(0, 24)
        Me.Displ0.MaxLength = 16
        Me.Displ0.Name = "Displ0"
        Me.Displ0.Size = New System.Drawing.Size(328, 20)
        Me.Displ0.TabIndex = 1
        Me.Displ0.Text = ""
        '
        'LblSup
        '
        Me.LblSup.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblSup.Location = New System.Drawing.Point(0, 0)
        Me.LblSup.Name = "LblSup"
        Me.LblSup.Size = New System.Drawing.Size(573, 24)
        Me.LblSup.TabIndex = 0
        Me.LblSup.Text = "Label1"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Front1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(168, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(573, 144)
        Me.Panel3.TabIndex = 8
        '
        'Front1
        '
        Me.Front1.AllPuls = True
        Me.Front1.BackColor = System.Drawing.SystemColors.Control
        Me.Front1.Enable = True
        Me.Front1.ImageVisible = False
        Me.Front1.Location = New System.Drawing.Point(8, 8)
        Me.Front1.Name = "Front1"
        Me.Front1.Size = New System.Drawing.Size(392, 104)
        Me.Front1.TabIndex = 5
        '
        'TblVisu
        '
        Me.TblVisu.AllowNavigation = False
        Me.TblVisu.AllowSorting = False
        Me.TblVisu.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblVisu.BackColor = System.Drawing.Color.Aquamarine
        Me.TblVisu.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblVisu.DataMember = ""
        Me.TblVisu.DataSource = Me.DTVisu
        Me.TblVisu.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblVisu.ForeColor = System.Drawing.Color.Black
        Me.TblVisu.GridLineColor = System.Drawing.Color.Gray
        Me.TblVisu.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblVisu.Location = New System.Drawing.Point(3, 16)
        Me.TblVisu.Name = "TblVisu"
        Me.TblVisu.ReadOnly = True
        Me.TblVisu.RowHeadersVisible = False
        Me.TblVisu.RowHeaderWidth = 15
        Me.TblVisu.SelectedTableColor = System.Drawing.Color.Red
        Me.TblVisu.Size = New System.Drawing.Size(165, 339)
        Me.TblVisu.TabIndex = 4
        Me.TblVisu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblVisu
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn2})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableVisu"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        Me.RenrilioDataGridTableStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.RenrilioDataGridTableStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 130
        '
        'FrmVisu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 358)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmVisu"
        Me.Text = "FrmVisu00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DSVisu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTVisu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.TblVisu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
