<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSMS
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
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents TblSMS As GarvoTor.GridEx
    Friend WithEvents DSSMS As System.Data.DataSet
    Friend WithEvents DTSMS As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioEditTextBoxColumn1 As GarvoTor.RENRILIOEditTextBoxColumn
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.TblSMS = New GarvoTor.GridEx
        Me.DTSMS = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioEditTextBoxColumn1 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.DSSMS = New System.Data.DataSet
        Me.Frame1.SuspendLayout()
        CType(Me.TblSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.TblSMS)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(680, 366)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'TblSMS
        '
        Me.TblSMS.AllowSorting = False
        Me.TblSMS.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblSMS.BackColor = System.Drawing.Color.Aquamarine
        Me.TblSMS.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblSMS.CaptionText = "...SMS"
        Me.TblSMS.DataMember = ""
        Me.TblSMS.DataSource = Me.DTSMS
        Me.TblSMS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblSMS.ForeColor = System.Drawing.Color.Black
        Me.TblSMS.GridLineColor = System.Drawing.Color.Gray
        Me.TblSMS.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblSMS.Location = New System.Drawing.Point(3, 16)
        Me.TblSMS.Name = "TblSMS"
        Me.TblSMS.ReadOnly = True
        Me.TblSMS.RowHeaderWidth = 15
        Me.TblSMS.SelectedTableColor = System.Drawing.Color.Red
        Me.TblSMS.Size = New System.Drawing.Size(674, 347)
        Me.TblSMS.TabIndex = 0
        Me.TblSMS.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTSMS
        '
        Me.DTSMS.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTSMS.TableName = "TableSMS"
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
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblSMS
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioEditTextBoxColumn1})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableSMS"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.HeaderText = "...N."
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 40
        '
        'RenrilioEditTextBoxColumn1
        '
        Me.RenrilioEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioEditTextBoxColumn1.HeaderText = "...Testo"
        Me.RenrilioEditTextBoxColumn1.MappingName = "Column2"
        Me.RenrilioEditTextBoxColumn1.Width = 600
        '
        'DSSMS
        '
        Me.DSSMS.DataSetName = "NewDataSet"
        Me.DSSMS.Tables.AddRange(New System.Data.DataTable() {Me.DTSMS})
        '
        'FrmSMS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 366)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmSMS"
        Me.Text = "FrmSMS00"
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblSMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTSMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSSMS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
