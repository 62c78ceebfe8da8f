Partial Class FrmTarga
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabTarga As GarvoTor.GridEx
    Friend WithEvents DSTarga As System.Data.DataSet
    Friend WithEvents DTTarga As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn

    Friend WithEvents DataColumn2 As System.Data.DataColumn

    Friend WithEvents EmcDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents EmcEditTextBoxColumn1 As GarvoTor.RENRILIOEditTextBoxColumn
    Friend WithEvents EmcEditTextBoxColumn2 As GarvoTor.RENRILIOEditTextBoxColumn

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TabTarga = New GarvoTor.GridEx
        Me.DTTarga = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.EmcDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.EmcEditTextBoxColumn1 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.EmcEditTextBoxColumn2 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.DSTarga = New System.Data.DataSet
        Me.GroupBox1.SuspendLayout()
        CType(Me.TabTarga, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTTarga, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSTarga, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabTarga)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 358)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TabTarga
        '
        Me.TabTarga.AllowSorting = False
        Me.TabTarga.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TabTarga.BackColor = System.Drawing.Color.Aquamarine
        Me.TabTarga.CaptionForeColor = System.Drawing.Color.Azure
        Me.TabTarga.CaptionText = "...Targa Mezzo"
        Me.TabTarga.DataMember = ""
        Me.TabTarga.DataSource = Me.DTTarga
        Me.TabTarga.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabTarga.ForeColor = System.Drawing.Color.Black
        Me.TabTarga.GridLineColor = System.Drawing.Color.Gray
        Me.TabTarga.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TabTarga.Location = New System.Drawing.Point(3, 16)
        Me.TabTarga.Name = "TabTarga"
        Me.TabTarga.ReadOnly = True
        Me.TabTarga.RowHeaderWidth = 15
        Me.TabTarga.SelectedTableColor = System.Drawing.Color.Red
        Me.TabTarga.Size = New System.Drawing.Size(258, 280)
        Me.TabTarga.TabIndex = 2
        Me.TabTarga.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EmcDataGridTableStyle1})
        '
        'DTTarga
        '
        Me.DTTarga.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTTarga.TableName = "TblTarga"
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
        Me.EmcDataGridTableStyle1.DataGrid = Me.TabTarga
        Me.EmcDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EmcEditTextBoxColumn1, Me.EmcEditTextBoxColumn2})
        Me.EmcDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EmcDataGridTableStyle1.MappingName = "TblTarga"
        Me.EmcDataGridTableStyle1.RowHeaderWidth = 15
        '
        'EmcEditTextBoxColumn1
        '
        Me.EmcEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.EmcEditTextBoxColumn1.HeaderText = "...Cod."
        Me.EmcEditTextBoxColumn1.MappingName = "Column1"
        Me.EmcEditTextBoxColumn1.Width = 50
        '
        'EmcEditTextBoxColumn2
        '
        Me.EmcEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.EmcEditTextBoxColumn2.HeaderText = "...Tipo Mezzo"
        Me.EmcEditTextBoxColumn2.MappingName = "Column2"
        Me.EmcEditTextBoxColumn2.Width = 180
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(261, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(280, 339)
        Me.Panel3.TabIndex = 3
        '
        'DSTarga
        '
        Me.DSTarga.DataSetName = "NewDataSet"
        Me.DSTarga.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSTarga.Tables.AddRange(New System.Data.DataTable() {Me.DTTarga})
        '
        'FrmTarga
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 358)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmTarga"
        Me.Text = "FrmTarga00"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.TabTarga, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTTarga, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSTarga, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
