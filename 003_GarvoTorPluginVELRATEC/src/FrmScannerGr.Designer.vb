Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Class FrmScannerGr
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
    Friend WithEvents DSGrScan As System.Data.DataSet
    Friend WithEvents DTGrScan As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents DataColumn11 As System.Data.DataColumn
    Friend WithEvents DataColumn12 As System.Data.DataColumn
    Friend WithEvents DataColumn13 As System.Data.DataColumn
    Friend WithEvents DataColumn14 As System.Data.DataColumn
    Friend WithEvents DataColumn15 As System.Data.DataColumn
    Friend WithEvents TblGrScan As GridEx
    Friend WithEvents EmcDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn3 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcComboBoxColumn4 As GarvoTor.RENRILIOComboBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn5 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn6 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn7 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn8 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn9 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn10 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn11 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn12 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn13 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn14 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents EmcNoEditTextBoxColumn15 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.TblGrScan = New GarvoTor.GridEx
        Me.DTGrScan = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.DataColumn11 = New System.Data.DataColumn
        Me.DataColumn12 = New System.Data.DataColumn
        Me.DataColumn13 = New System.Data.DataColumn
        Me.DataColumn14 = New System.Data.DataColumn
        Me.DataColumn15 = New System.Data.DataColumn
        Me.EmcDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.EmcNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcComboBoxColumn4 = New GarvoTor.RENRILIOComboBoxColumn
        Me.EmcNoEditTextBoxColumn5 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn6 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn7 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn8 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn9 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn10 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn11 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn12 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn13 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn14 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn15 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.DSGrScan = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TblGrScan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTGrScan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSGrScan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Splitter1)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.TblGrScan)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(739, 486)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 378)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(733, 5)
        Me.Splitter1.TabIndex = 12
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RichTextBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 378)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(733, 105)
        Me.Panel1.TabIndex = 11
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(733, 105)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'TblGrScan
        '
        Me.TblGrScan.AllowSorting = False
        Me.TblGrScan.AlternatingBackColor = System.Drawing.Color.LightSteelBlue
        Me.TblGrScan.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TblGrScan.BackgroundColor = System.Drawing.Color.LightGray
        Me.TblGrScan.CaptionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TblGrScan.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblGrScan.DataMember = ""
        Me.TblGrScan.DataSource = Me.DTGrScan
        Me.TblGrScan.Dock = System.Windows.Forms.DockStyle.Top
        Me.TblGrScan.ForeColor = System.Drawing.Color.Black
        Me.TblGrScan.GridLineColor = System.Drawing.Color.Gray
        Me.TblGrScan.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblGrScan.Location = New System.Drawing.Point(3, 18)
        Me.TblGrScan.Name = "TblGrScan"
        Me.TblGrScan.ReadOnly = True
        Me.TblGrScan.RowHeaderWidth = 15
        Me.TblGrScan.SelectedTableColor = System.Drawing.Color.Red
        Me.TblGrScan.Size = New System.Drawing.Size(733, 360)
        Me.TblGrScan.TabIndex = 8
        Me.TblGrScan.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EmcDataGridTableStyle1})
        '
        'DTGrScan
        '
        Me.DTGrScan.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15})
        Me.DTGrScan.TableName = "TableGrScan"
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
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column5"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "Column6"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "Column7"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Column8"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Column9"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "Column10"
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "Column11"
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "Column12"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "Column13"
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "Column14"
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "Column15"
        '
        'EmcDataGridTableStyle1
        '
        Me.EmcDataGridTableStyle1.AllowSorting = False
        Me.EmcDataGridTableStyle1.DataGrid = Me.TblGrScan
        Me.EmcDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EmcNoEditTextBoxColumn1, Me.EmcNoEditTextBoxColumn2, Me.EmcNoEditTextBoxColumn3, Me.EmcComboBoxColumn4, Me.EmcNoEditTextBoxColumn5, Me.EmcNoEditTextBoxColumn6, Me.EmcNoEditTextBoxColumn7, Me.EmcNoEditTextBoxColumn8, Me.EmcNoEditTextBoxColumn9, Me.EmcNoEditTextBoxColumn10, Me.EmcNoEditTextBoxColumn11, Me.EmcNoEditTextBoxColumn12, Me.EmcNoEditTextBoxColumn13, Me.EmcNoEditTextBoxColumn14, Me.EmcNoEditTextBoxColumn15})
        Me.EmcDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EmcDataGridTableStyle1.MappingName = "TableGrScan"
        Me.EmcDataGridTableStyle1.RowHeaderWidth = 15
        '
        'EmcNoEditTextBoxColumn1
        '
        Me.EmcNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.EmcNoEditTextBoxColumn1.Font = Nothing
        Me.EmcNoEditTextBoxColumn1.MappingName = "Column1"
        Me.EmcNoEditTextBoxColumn1.ReadOnly = True
        Me.EmcNoEditTextBoxColumn1.Width = 48
        '
        'EmcNoEditTextBoxColumn2
        '
        Me.EmcNoEditTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn2.Font = Nothing
        Me.EmcNoEditTextBoxColumn2.MappingName = "Column2"
        Me.EmcNoEditTextBoxColumn2.ReadOnly = True
        Me.EmcNoEditTextBoxColumn2.Width = 85
        '
        'EmcNoEditTextBoxColumn3
        '
        Me.EmcNoEditTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn3.Font = Nothing
        Me.EmcNoEditTextBoxColumn3.MappingName = "Column3"
        Me.EmcNoEditTextBoxColumn3.ReadOnly = True
        Me.EmcNoEditTextBoxColumn3.Width = 85
        '
        'EmcComboBoxColumn4
        '
        Me.EmcComboBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcComboBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.EmcComboBoxColumn4.MappingName = "Column4"
        Me.EmcComboBoxColumn4.Width = 80
        '
        'EmcNoEditTextBoxColumn5
        '
        Me.EmcNoEditTextBoxColumn5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn5.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn5.Font = Nothing
        Me.EmcNoEditTextBoxColumn5.MappingName = "Column5"
        Me.EmcNoEditTextBoxColumn5.ReadOnly = True
        Me.EmcNoEditTextBoxColumn5.Width = 40
        '
        'EmcNoEditTextBoxColumn6
        '
        Me.EmcNoEditTextBoxColumn6.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn6.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn6.Font = Nothing
        Me.EmcNoEditTextBoxColumn6.MappingName = "Column6"
        Me.EmcNoEditTextBoxColumn6.ReadOnly = True
        Me.EmcNoEditTextBoxColumn6.Width = 24
        '
        'EmcNoEditTextBoxColumn7
        '
        Me.EmcNoEditTextBoxColumn7.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn7.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn7.Font = Nothing
        Me.EmcNoEditTextBoxColumn7.MappingName = "Column7"
        Me.EmcNoEditTextBoxColumn7.ReadOnly = True
        Me.EmcNoEditTextBoxColumn7.Width = 24
        '
        'EmcNoEditTextBoxColumn8
        '
        Me.EmcNoEditTextBoxColumn8.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn8.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn8.Font = Nothing
        Me.EmcNoEditTextBoxColumn8.MappingName = "Column8"
        Me.EmcNoEditTextBoxColumn8.ReadOnly = True
        Me.EmcNoEditTextBoxColumn8.Width = 24
        '
        'EmcNoEditTextBoxColumn9
        '
        Me.EmcNoEditTextBoxColumn9.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn9.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn9.Font = Nothing
        Me.EmcNoEditTextBoxColumn9.MappingName = "Column9"
        Me.EmcNoEditTextBoxColumn9.ReadOnly = True
        Me.EmcNoEditTextBoxColumn9.Width = 24
        '
        'EmcNoEditTextBoxColumn10
        '
        Me.EmcNoEditTextBoxColumn10.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn10.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn10.Font = Nothing
        Me.EmcNoEditTextBoxColumn10.MappingName = "Column10"
        Me.EmcNoEditTextBoxColumn10.ReadOnly = True
        Me.EmcNoEditTextBoxColumn10.Width = 24
        '
        'EmcNoEditTextBoxColumn11
        '
        Me.EmcNoEditTextBoxColumn11.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn11.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn11.Font = Nothing
        Me.EmcNoEditTextBoxColumn11.MappingName = "Column11"
        Me.EmcNoEditTextBoxColumn11.ReadOnly = True
        Me.EmcNoEditTextBoxColumn11.Width = 24
        '
        'EmcNoEditTextBoxColumn12
        '
        Me.EmcNoEditTextBoxColumn12.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn12.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn12.Font = Nothing
        Me.EmcNoEditTextBoxColumn12.MappingName = "Column12"
        Me.EmcNoEditTextBoxColumn12.ReadOnly = True
        Me.EmcNoEditTextBoxColumn12.Width = 24
        '
        'EmcNoEditTextBoxColumn13
        '
        Me.EmcNoEditTextBoxColumn13.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn13.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn13.Font = Nothing
        Me.EmcNoEditTextBoxColumn13.MappingName = "Column13"
        Me.EmcNoEditTextBoxColumn13.ReadOnly = True
        Me.EmcNoEditTextBoxColumn13.Width = 24
        '
        'EmcNoEditTextBoxColumn14
        '
        Me.EmcNoEditTextBoxColumn14.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn14.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn14.Font = Nothing
        Me.EmcNoEditTextBoxColumn14.MappingName = "Column14"
        Me.EmcNoEditTextBoxColumn14.ReadOnly = True
        Me.EmcNoEditTextBoxColumn14.Width = 24
        '
        'EmcNoEditTextBoxColumn15
        '
        Me.EmcNoEditTextBoxColumn15.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EmcNoEditTextBoxColumn15.BackColor = System.Drawing.Color.Empty
        Me.EmcNoEditTextBoxColumn15.Font = Nothing
        Me.EmcNoEditTextBoxColumn15.MappingName = "Column15"
        Me.EmcNoEditTextBoxColumn15.ReadOnly = True
        Me.EmcNoEditTextBoxColumn15.Width = 24
        '
        'DSGrScan
        '
        Me.DSGrScan.DataSetName = "NewDataSet"
        Me.DSGrScan.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSGrScan.Tables.AddRange(New System.Data.DataTable() {Me.DTGrScan})
        '
        'FrmScannerGr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(739, 486)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmScannerGr"
        Me.Text = "FrmScannerGr00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TblGrScan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTGrScan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSGrScan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
