Partial Class FrmSubt
    Inherits System.Windows.Forms.Form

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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents DSSubt As System.Data.DataSet
    Friend WithEvents DTSubt As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents RenrilioDataGridTableStyle1 As RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
    Friend WithEvents TblSubt As GridEx
    Friend WithEvents RenrilioComboBoxColumn1 As RENRILIOComboBoxColumn
    Friend WithEvents RenrilioComboBoxColumn2 As RENRILIOComboBoxColumn
    Friend WithEvents RenrilioComboBoxColumn3 As RENRILIOComboBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.TblSubt = New GridEx
        Me.DTSubt = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New RENRILIONoEditTextBoxColumn
        Me.RenrilioComboBoxColumn2 = New RENRILIOComboBoxColumn
        Me.RenrilioComboBoxColumn3 = New RENRILIOComboBoxColumn
        Me.DSSubt = New System.Data.DataSet
        Me.RenrilioComboBoxColumn1 = New RENRILIOComboBoxColumn
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        CType(Me.TblSubt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTSubt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSSubt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.TblSubt)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(672, 430)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'TblSubt
        '
        Me.TblSubt.AllowNavigation = False
        Me.TblSubt.AllowSorting = False
        Me.TblSubt.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblSubt.BackColor = System.Drawing.Color.Aquamarine
        Me.TblSubt.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblSubt.DataMember = ""
        Me.TblSubt.DataSource = Me.DTSubt
        Me.TblSubt.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblSubt.ForeColor = System.Drawing.Color.Black
        Me.TblSubt.GridLineColor = System.Drawing.Color.Gray
        Me.TblSubt.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblSubt.Location = New System.Drawing.Point(3, 16)
        Me.TblSubt.Name = "TblSubt"
        Me.TblSubt.ReadOnly = True
        Me.TblSubt.RowHeaderWidth = 15
        Me.TblSubt.Size = New System.Drawing.Size(277, 411)
        Me.TblSubt.TabIndex = 0
        Me.TblSubt.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTSubt
        '
        Me.DTSubt.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
        Me.DTSubt.TableName = "TableSubt"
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
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblSubt
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioComboBoxColumn2, Me.RenrilioComboBoxColumn3})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableSubt"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 75
        '
        'RenrilioComboBoxColumn2
        '
        Me.RenrilioComboBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn2.MappingName = "Column2"
        Me.RenrilioComboBoxColumn2.Width = 75
        '
        'RenrilioComboBoxColumn3
        '
        Me.RenrilioComboBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn3.MappingName = "Column3"
        Me.RenrilioComboBoxColumn3.Width = 75
        '
        'DSSubt
        '
        Me.DSSubt.DataSetName = "NewDataSet"
        Me.DSSubt.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSSubt.Tables.AddRange(New System.Data.DataTable() {Me.DTSubt})
        '
        'RenrilioComboBoxColumn1
        '
        Me.RenrilioComboBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn1.MappingName = "Column2"
        Me.RenrilioComboBoxColumn1.Width = 75
        '
        'FrmSubt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(672, 430)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmSubt"
        Me.Text = "FrmSubt00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblSubt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTSubt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSSubt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
