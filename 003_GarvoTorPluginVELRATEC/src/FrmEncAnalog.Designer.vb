<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmEncAnalog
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

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents DSEnc As System.Data.DataSet
    Friend WithEvents DTEnc As System.Data.DataTable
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
    Friend WithEvents DataColumn16 As System.Data.DataColumn
    Friend WithEvents DataColumn17 As System.Data.DataColumn
    Friend WithEvents DataColumn18 As System.Data.DataColumn
    Friend WithEvents DataColumn19 As System.Data.DataColumn
    Friend WithEvents DataColumn20 As System.Data.DataColumn
    Friend WithEvents DataColumn21 As System.Data.DataColumn
    Friend WithEvents DataColumn22 As System.Data.DataColumn
    Friend WithEvents DataColumn23 As System.Data.DataColumn
    Friend WithEvents DataColumn24 As System.Data.DataColumn
    Friend WithEvents RENRILIODataGridTableStyle1 As RENRILIODataGridTableStyle
    Friend WithEvents DataColumn25 As System.Data.DataColumn
    Friend WithEvents TblEncAnalogici As GridEx
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents EncAnalog1 As EncAnalog
    Friend WithEvents RENRILIONoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn2 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn3 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn4 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn5 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn6 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn7 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn8 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn9 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn10 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn11 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn12 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn13 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn14 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn15 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn16 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn17 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn18 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn19 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn20 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn21 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn22 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn23 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn24 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn25 As RENRILIONoEditTextBoxColumn
    Friend WithEvents CMnuEncAn As System.Windows.Forms.ContextMenu
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.TblEncAnalogici = New GarvoTor.GridEx
        Me.DTEnc = New System.Data.DataTable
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
        Me.DataColumn16 = New System.Data.DataColumn
        Me.DataColumn17 = New System.Data.DataColumn
        Me.DataColumn18 = New System.Data.DataColumn
        Me.DataColumn19 = New System.Data.DataColumn
        Me.DataColumn20 = New System.Data.DataColumn
        Me.DataColumn21 = New System.Data.DataColumn
        Me.DataColumn22 = New System.Data.DataColumn
        Me.DataColumn23 = New System.Data.DataColumn
        Me.DataColumn24 = New System.Data.DataColumn
        Me.DataColumn25 = New System.Data.DataColumn
        Me.RENRILIODataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RENRILIONoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn5 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn6 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn7 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn8 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn9 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn10 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn11 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn12 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn13 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn14 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn15 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn16 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn17 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn18 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn19 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn20 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn21 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn22 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn23 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn24 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RENRILIONoEditTextBoxColumn25 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.EncAnalog1 = New GarvoTor.Plugin_VELRATEC.EncAnalog
        Me.DSEnc = New System.Data.DataSet
        Me.CMnuEncAn = New System.Windows.Forms.ContextMenu
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        CType(Me.TblEncAnalogici, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTEnc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.DSEnc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Controls.Add(Me.Splitter1)
        Me.Frame1.Controls.Add(Me.TblEncAnalogici)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(736, 406)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(483, 16)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(250, 227)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Location = New System.Drawing.Point(480, 16)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 227)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'TblEncAnalogici
        '
        Me.TblEncAnalogici.AllowSorting = False
        Me.TblEncAnalogici.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblEncAnalogici.BackColor = System.Drawing.Color.Aquamarine
        Me.TblEncAnalogici.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblEncAnalogici.DataMember = ""
        Me.TblEncAnalogici.DataSource = Me.DTEnc
        Me.TblEncAnalogici.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblEncAnalogici.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TblEncAnalogici.ForeColor = System.Drawing.Color.Black
        Me.TblEncAnalogici.GridLineColor = System.Drawing.Color.Gray
        Me.TblEncAnalogici.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblEncAnalogici.Location = New System.Drawing.Point(3, 16)
        Me.TblEncAnalogici.Name = "TblEncAnalogici"
        Me.TblEncAnalogici.ReadOnly = True
        Me.TblEncAnalogici.RowHeaderWidth = 15
        Me.TblEncAnalogici.SelectedTableColor = System.Drawing.Color.Red
        Me.TblEncAnalogici.Size = New System.Drawing.Size(477, 227)
        Me.TblEncAnalogici.TabIndex = 1
        Me.TblEncAnalogici.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RENRILIODataGridTableStyle1})
        '
        'DTEnc
        '
        Me.DTEnc.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn12, Me.DataColumn13, Me.DataColumn14, Me.DataColumn15, Me.DataColumn16, Me.DataColumn17, Me.DataColumn18, Me.DataColumn19, Me.DataColumn20, Me.DataColumn21, Me.DataColumn22, Me.DataColumn23, Me.DataColumn24, Me.DataColumn25})
        Me.DTEnc.TableName = "TableEnc"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = ""
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = ""
        Me.DataColumn2.ColumnName = "Column2"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = ""
        Me.DataColumn3.ColumnName = "Column3"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = ""
        Me.DataColumn4.ColumnName = "Column4"
        '
        'DataColumn5
        '
        Me.DataColumn5.Caption = ""
        Me.DataColumn5.ColumnName = "Column5"
        '
        'DataColumn6
        '
        Me.DataColumn6.Caption = ""
        Me.DataColumn6.ColumnName = "Column6"
        '
        'DataColumn7
        '
        Me.DataColumn7.Caption = ""
        Me.DataColumn7.ColumnName = "Column7"
        '
        'DataColumn8
        '
        Me.DataColumn8.Caption = ""
        Me.DataColumn8.ColumnName = "Column8"
        '
        'DataColumn9
        '
        Me.DataColumn9.Caption = ""
        Me.DataColumn9.ColumnName = "Column9"
        '
        'DataColumn10
        '
        Me.DataColumn10.Caption = ""
        Me.DataColumn10.ColumnName = "Column10"
        '
        'DataColumn11
        '
        Me.DataColumn11.Caption = ""
        Me.DataColumn11.ColumnName = "Column11"
        '
        'DataColumn12
        '
        Me.DataColumn12.Caption = ""
        Me.DataColumn12.ColumnName = "Column12"
        '
        'DataColumn13
        '
        Me.DataColumn13.Caption = ""
        Me.DataColumn13.ColumnName = "Column13"
        '
        'DataColumn14
        '
        Me.DataColumn14.Caption = ""
        Me.DataColumn14.ColumnName = "Column14"
        '
        'DataColumn15
        '
        Me.DataColumn15.Caption = ""
        Me.DataColumn15.ColumnName = "Column15"
        '
        'DataColumn16
        '
        Me.DataColumn16.Caption = ""
        Me.DataColumn16.ColumnName = "Column16"
        '
        'DataColumn17
        '
        Me.DataColumn17.Caption = ""
        Me.DataColumn17.ColumnName = "Column17"
        '
        'DataColumn18
        '
        Me.DataColumn18.Caption = ""
        Me.DataColumn18.ColumnName = "Column18"
        '
        'DataColumn19
        '
        Me.DataColumn19.Caption = ""
        Me.DataColumn19.ColumnName = "Column19"
        '
        'DataColumn20
        '
        Me.DataColumn20.Caption = ""
        Me.DataColumn20.ColumnName = "Column20"
        '
        'DataColumn21
        '
        Me.DataColumn21.Caption = ""
        Me.DataColumn21.ColumnName = "Column21"
        '
        'DataColumn22
        '
        Me.DataColumn22.Caption = ""
        Me.DataColumn22.ColumnName = "Column22"
        '
        'DataColumn23
        '
        Me.DataColumn23.Caption = ""
        Me.DataColumn23.ColumnName = "Column23"
        '
        'DataColumn24
        '
        Me.DataColumn24.Caption = ""
        Me.DataColumn24.ColumnName = "Column24"
        '
        'DataColumn25
        '
        Me.DataColumn25.Caption = ""
        Me.DataColumn25.ColumnName = "Column25"
        '
        'RENRILIODataGridTableStyle1
        '
        Me.RENRILIODataGridTableStyle1.AllowSorting = False
        Me.RENRILIODataGridTableStyle1.DataGrid = Me.TblEncAnalogici
        Me.RENRILIODataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RENRILIONoEditTextBoxColumn1, Me.RENRILIONoEditTextBoxColumn2, Me.RENRILIONoEditTextBoxColumn3, Me.RENRILIONoEditTextBoxColumn4, Me.RENRILIONoEditTextBoxColumn5, Me.RENRILIONoEditTextBoxColumn6, Me.RENRILIONoEditTextBoxColumn7, Me.RENRILIONoEditTextBoxColumn8, Me.RENRILIONoEditTextBoxColumn9, Me.RENRILIONoEditTextBoxColumn10, Me.RENRILIONoEditTextBoxColumn11, Me.RENRILIONoEditTextBoxColumn12, Me.RENRILIONoEditTextBoxColumn13, Me.RENRILIONoEditTextBoxColumn14, Me.RENRILIONoEditTextBoxColumn15, Me.RENRILIONoEditTextBoxColumn16, Me.RENRILIONoEditTextBoxColumn17, Me.RENRILIONoEditTextBoxColumn18, Me.RENRILIONoEditTextBoxColumn19, Me.RENRILIONoEditTextBoxColumn20, Me.RENRILIONoEditTextBoxColumn21, Me.RENRILIONoEditTextBoxColumn22, Me.RENRILIONoEditTextBoxColumn23, Me.RENRILIONoEditTextBoxColumn24, Me.RENRILIONoEditTextBoxColumn25})
        Me.RENRILIODataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RENRILIODataGridTableStyle1.MappingName = "TableEnc"
        Me.RENRILIODataGridTableStyle1.RowHeaderWidth = 15
        '
        'RENRILIONoEditTextBoxColumn1
        '
        Me.RENRILIONoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RENRILIONoEditTextBoxColumn1.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn1.HeaderText = "Enc..."
        Me.RENRILIONoEditTextBoxColumn1.MappingName = "Column1"
        Me.RENRILIONoEditTextBoxColumn1.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn1.Width = 40
        '
        'RENRILIONoEditTextBoxColumn2
        '
        Me.RENRILIONoEditTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn2.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn2.MappingName = "Column2"
        Me.RENRILIONoEditTextBoxColumn2.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn2.Width = 16
        '
        'RENRILIONoEditTextBoxColumn3
        '
        Me.RENRILIONoEditTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn3.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn3.MappingName = "Column3"
        Me.RENRILIONoEditTextBoxColumn3.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn3.Width = 16
        '
        'RENRILIONoEditTextBoxColumn4
        '
        Me.RENRILIONoEditTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn4.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn4.MappingName = "Column4"
        Me.RENRILIONoEditTextBoxColumn4.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn4.Width = 16
        '
        'RENRILIONoEditTextBoxColumn5
        '
        Me.RENRILIONoEditTextBoxColumn5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn5.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn5.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn5.MappingName = "Column5"
        Me.RENRILIONoEditTextBoxColumn5.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn5.Width = 16
        '
        'RENRILIONoEditTextBoxColumn6
        '
        Me.RENRILIONoEditTextBoxColumn6.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn6.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn6.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn6.MappingName = "Column6"
        Me.RENRILIONoEditTextBoxColumn6.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn6.Width = 16
        '
        'RENRILIONoEditTextBoxColumn7
        '
        Me.RENRILIONoEditTextBoxColumn7.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn7.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn7.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn7.MappingName = "Column7"
        Me.RENRILIONoEditTextBoxColumn7.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn7.Width = 16
        '
        'RENRILIONoEditTextBoxColumn8
        '
        Me.RENRILIONoEditTextBoxColumn8.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn8.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn8.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn8.MappingName = "Column8"
        Me.RENRILIONoEditTextBoxColumn8.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn8.Width = 16
        '
        'RENRILIONoEditTextBoxColumn9
        '
        Me.RENRILIONoEditTextBoxColumn9.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn9.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn9.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn9.MappingName = "Column9"
        Me.RENRILIONoEditTextBoxColumn9.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn9.Width = 16
        '
        'RENRILIONoEditTextBoxColumn10
        '
        Me.RENRILIONoEditTextBoxColumn10.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn10.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn10.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn10.MappingName = "Column10"
        Me.RENRILIONoEditTextBoxColumn10.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn10.Width = 16
        '
        'RENRILIONoEditTextBoxColumn11
        '
        Me.RENRILIONoEditTextBoxColumn11.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn11.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn11.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn11.MappingName = "Column11"
        Me.RENRILIONoEditTextBoxColumn11.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn11.Width = 16
        '
        'RENRILIONoEditTextBoxColumn12
        '
        Me.RENRILIONoEditTextBoxColumn12.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn12.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn12.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn12.MappingName = "Column12"
        Me.RENRILIONoEditTextBoxColumn12.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn12.Width = 16
        '
        'RENRILIONoEditTextBoxColumn13
        '
        Me.RENRILIONoEditTextBoxColumn13.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn13.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn13.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn13.MappingName = "Column13"
        Me.RENRILIONoEditTextBoxColumn13.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn13.Width = 16
        '
        'RENRILIONoEditTextBoxColumn14
        '
        Me.RENRILIONoEditTextBoxColumn14.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn14.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn14.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn14.MappingName = "Column14"
        Me.RENRILIONoEditTextBoxColumn14.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn14.Width = 16
        '
        'RENRILIONoEditTextBoxColumn15
        '
        Me.RENRILIONoEditTextBoxColumn15.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn15.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn15.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn15.MappingName = "Column15"
        Me.RENRILIONoEditTextBoxColumn15.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn15.Width = 16
        '
        'RENRILIONoEditTextBoxColumn16
        '
        Me.RENRILIONoEditTextBoxColumn16.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn16.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn16.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn16.MappingName = "Column16"
        Me.RENRILIONoEditTextBoxColumn16.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn16.Width = 16
        '
        'RENRILIONoEditTextBoxColumn17
        '
        Me.RENRILIONoEditTextBoxColumn17.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn17.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn17.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn17.MappingName = "Column17"
        Me.RENRILIONoEditTextBoxColumn17.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn17.Width = 16
        '
        'RENRILIONoEditTextBoxColumn18
        '
        Me.RENRILIONoEditTextBoxColumn18.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn18.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn18.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn18.MappingName = "Column18"
        Me.RENRILIONoEditTextBoxColumn18.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn18.Width = 16
        '
        'RENRILIONoEditTextBoxColumn19
        '
        Me.RENRILIONoEditTextBoxColumn19.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn19.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn19.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn19.MappingName = "Column19"
        Me.RENRILIONoEditTextBoxColumn19.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn19.Width = 16
        '
        'RENRILIONoEditTextBoxColumn20
        '
        Me.RENRILIONoEditTextBoxColumn20.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn20.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn20.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn20.MappingName = "Column20"
        Me.RENRILIONoEditTextBoxColumn20.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn20.Width = 16
        '
        'RENRILIONoEditTextBoxColumn21
        '
        Me.RENRILIONoEditTextBoxColumn21.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn21.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn21.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn21.MappingName = "Column21"
        Me.RENRILIONoEditTextBoxColumn21.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn21.Width = 16
        '
        'RENRILIONoEditTextBoxColumn22
        '
        Me.RENRILIONoEditTextBoxColumn22.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn22.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn22.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn22.MappingName = "Column22"
        Me.RENRILIONoEditTextBoxColumn22.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn22.Width = 16
        '
        'RENRILIONoEditTextBoxColumn23
        '
        Me.RENRILIONoEditTextBoxColumn23.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn23.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn23.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn23.MappingName = "Column23"
        Me.RENRILIONoEditTextBoxColumn23.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn23.Width = 16
        '
        'RENRILIONoEditTextBoxColumn24
        '
        Me.RENRILIONoEditTextBoxColumn24.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn24.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn24.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn24.MappingName = "Column24"
        Me.RENRILIONoEditTextBoxColumn24.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn24.Width = 16
        '
        'RENRILIONoEditTextBoxColumn25
        '
        Me.RENRILIONoEditTextBoxColumn25.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn25.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn25.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn25.MappingName = "Column25"
        Me.RENRILIONoEditTextBoxColumn25.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn25.Width = 16
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.EncAnalog1)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Frame2.Location = New System.Drawing.Point(3, 243)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(730, 160)
        Me.Frame2.TabIndex = 3
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "GroupBox2"
        '
        'EncAnalog1
        '
        Me.EncAnalog1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EncAnalog1.Location = New System.Drawing.Point(3, 16)
        Me.EncAnalog1.Name = "EncAnalog1"
        Me.EncAnalog1.Size = New System.Drawing.Size(724, 141)
        Me.EncAnalog1.TabIndex = 0
        '
        'DSEnc
        '
        Me.DSEnc.DataSetName = "DataSetEnc"
        Me.DSEnc.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSEnc.Tables.AddRange(New System.Data.DataTable() {Me.DTEnc})
        '
        'FrmEncAnalog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(736, 406)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmEncAnalog"
        Me.Text = "FrmEncAnalog00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblEncAnalogici, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTEnc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.DSEnc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
