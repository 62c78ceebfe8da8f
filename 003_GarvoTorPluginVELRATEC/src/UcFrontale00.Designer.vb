Partial Class UcFrontale
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents GridEx1 As GridEx
    Friend WithEvents DSfront As System.Data.DataSet
    Friend WithEvents DTfront As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioImageColumn1 As GarvoTor.RENRILIOImageColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataTable1 = New System.Data.DataTable
        Me.DSfront = New System.Data.DataSet
        Me.DTfront = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.GridEx1 = New GridEx
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioImageColumn1 = New GarvoTor.RENRILIOImageColumn
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSfront, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTfront, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataTable1
        '
        Me.DataTable1.TableName = "TblFront"
        '
        'DSfront
        '
        Me.DSfront.DataSetName = "NewDataSet"
        Me.DSfront.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSfront.Tables.AddRange(New System.Data.DataTable() {Me.DTfront})
        '
        'DTfront
        '
        Me.DTfront.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn4})
        Me.DTfront.TableName = "Tblfront"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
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
        Me.GridEx1.DataSource = Me.DTfront
        Me.GridEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridEx1.ForeColor = System.Drawing.Color.Black
        Me.GridEx1.GridLineColor = System.Drawing.Color.Gray
        Me.GridEx1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GridEx1.Location = New System.Drawing.Point(0, 0)
        Me.GridEx1.Name = "GridEx1"
        Me.GridEx1.PreferredRowHeight = 20
        Me.GridEx1.ReadOnly = True
        Me.GridEx1.RowHeaderWidth = 15
        Me.GridEx1.SelectedTableColor = System.Drawing.Color.Red
        Me.GridEx1.Size = New System.Drawing.Size(480, 150)
        Me.GridEx1.TabIndex = 1
        Me.GridEx1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        Me.GridEx1.Visible = False
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.GridEx1
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioImageColumn1, Me.RenrilioNoEditTextBoxColumn2})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "Tblfront"
        Me.RenrilioDataGridTableStyle1.PreferredRowHeight = 20
        Me.RenrilioDataGridTableStyle1.ReadOnly = True
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 30
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 220
        '
        'RenrilioImageColumn1
        '
        Me.RenrilioImageColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioImageColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioImageColumn1.Font = Nothing
        Me.RenrilioImageColumn1.MappingName = "Column4"
        Me.RenrilioImageColumn1.ReadOnly = True
        Me.RenrilioImageColumn1.Width = 30
        '
        'UcFrontale00
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.GridEx1)
        Me.Name = "UcFrontale00"
        Me.Size = New System.Drawing.Size(480, 150)
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSfront, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTfront, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
