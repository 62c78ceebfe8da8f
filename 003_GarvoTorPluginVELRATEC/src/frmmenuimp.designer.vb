Imports System.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMenuImp

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.TblImpMenu = New GarvoTor.GridEx
        Me.DTImpMenu = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.DSImpMenu = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        CType(Me.TblImpMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTImpMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSImpMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Controls.Add(Me.TblImpMenu)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(632, 318)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RichTextBox1.Location = New System.Drawing.Point(296, 16)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(333, 144)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'TblImpMenu
        '
        Me.TblImpMenu.AllowNavigation = False
        Me.TblImpMenu.AllowSorting = False
        Me.TblImpMenu.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblImpMenu.BackColor = System.Drawing.Color.Aquamarine
        Me.TblImpMenu.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblImpMenu.DataMember = ""
        Me.TblImpMenu.DataSource = Me.DTImpMenu
        Me.TblImpMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblImpMenu.ForeColor = System.Drawing.Color.Black
        Me.TblImpMenu.GridLineColor = System.Drawing.Color.Gray
        Me.TblImpMenu.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblImpMenu.Location = New System.Drawing.Point(3, 16)
        Me.TblImpMenu.Name = "TblImpMenu"
        Me.TblImpMenu.ReadOnly = True
        Me.TblImpMenu.RowHeaderWidth = 15
        Me.TblImpMenu.SelectedTableColor = System.Drawing.Color.Red
        Me.TblImpMenu.Size = New System.Drawing.Size(293, 299)
        Me.TblImpMenu.TabIndex = 0
        Me.TblImpMenu.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTImpMenu
        '
        Me.DTImpMenu.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTImpMenu.TableName = "TableImpMenu"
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
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblImpMenu
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableImpMenu"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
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
        Me.RenrilioNoEditTextBoxColumn2.Width = 225
        '
        'DSImpMenu
        '
        Me.DSImpMenu.DataSetName = "NewDataSet"
        Me.DSImpMenu.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSImpMenu.Tables.AddRange(New System.Data.DataTable() {Me.DTImpMenu})
        '
        'FrmMenuImp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 318)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmMenuImp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMenuImp00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblImpMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTImpMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSImpMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents RenrilioDataGridTableStyle1 As RENRILIODataGridTableStyle
	Friend WithEvents RenrilioNoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
	Friend WithEvents DSImpMenu As System.Data.DataSet
	Friend WithEvents RenrilioNoEditTextBoxColumn2 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DTImpMenu As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents TblImpMenu As GarvoTor.GridEx
#End Region
End Class
