<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmListaPerif
    Inherits System.Windows.Forms.Form

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.DataSet1 = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.GridEx1 = New GridEx
        Me.RenrilioDataGridTableStyle1 = New RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn3 = New RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn4 = New RENRILIONoEditTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button1.Location = New System.Drawing.Point(152, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 56)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Aggiorna....."
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Button2.Location = New System.Drawing.Point(0, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(152, 56)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Seleziona...."
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
        Me.DataTable1.TableName = "Table1"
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
        'GridEx1
        '
        Me.GridEx1.AllowSorting = False
        Me.GridEx1.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.GridEx1.BackColor = System.Drawing.Color.Aquamarine
        Me.GridEx1.CaptionForeColor = System.Drawing.Color.Azure
        Me.GridEx1.DataMember = ""
        Me.GridEx1.DataSource = Me.DataTable1
        Me.GridEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEx1.ForeColor = System.Drawing.Color.Black
        Me.GridEx1.GridLineColor = System.Drawing.Color.Gray
        Me.GridEx1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GridEx1.Location = New System.Drawing.Point(0, 0)
        Me.GridEx1.Name = "GridEx1"
        Me.GridEx1.ReadOnly = True
        Me.GridEx1.RowHeaderWidth = 15
        Me.GridEx1.SelectedTableColor = System.Drawing.Color.Red
        Me.GridEx1.Size = New System.Drawing.Size(607, 351)
        Me.GridEx1.TabIndex = 3
        Me.GridEx1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.GridEx1
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2, Me.RenrilioNoEditTextBoxColumn3, Me.RenrilioNoEditTextBoxColumn4})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "Table1"
        Me.RenrilioDataGridTableStyle1.ReadOnly = True
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.HeaderText = "ident"
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 75
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.HeaderText = "Firm"
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 150
        '
        'RenrilioNoEditTextBoxColumn3
        '
        Me.RenrilioNoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn3.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn3.HeaderText = "Perif"
        Me.RenrilioNoEditTextBoxColumn3.MappingName = "Column3"
        Me.RenrilioNoEditTextBoxColumn3.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn3.Width = 150
        '
        'RenrilioNoEditTextBoxColumn4
        '
        Me.RenrilioNoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn4.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn4.HeaderText = "Cfg"
        Me.RenrilioNoEditTextBoxColumn4.MappingName = "Column4"
        Me.RenrilioNoEditTextBoxColumn4.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn4.Width = 150
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 295)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(607, 56)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(304, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(48, 56)
        Me.Panel2.TabIndex = 3
        '
        'FrmListaPerif
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(607, 351)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GridEx1)
        Me.Name = "FrmListaPerif"
        Me.Text = "FrmListaPerif00"
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents GridEx1 As GridEx
    Friend WithEvents RenrilioDataGridTableStyle1 As RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn3 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn4 As RENRILIONoEditTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
