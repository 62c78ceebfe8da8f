Partial Class FrmIDUT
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents DSIDUT As System.Data.DataSet
    Friend WithEvents DTIDUT As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents TblIDUT As GarvoTor.GridEx
    Friend WithEvents RENRILIODataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RENRILIONoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn3 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn4 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn5 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn6 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn7 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn8 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RENRILIONoEditTextBoxColumn9 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.TblIDUT = New GarvoTor.GridEx
        Me.DTIDUT = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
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
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.DSIDUT = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        CType(Me.TblIDUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTIDUT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSIDUT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Splitter1)
        Me.Frame1.Controls.Add(Me.TblIDUT)
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(600, 430)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(3, 363)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(594, 4)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'TblIDUT
        '
        Me.TblIDUT.AllowSorting = False
        Me.TblIDUT.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblIDUT.BackColor = System.Drawing.Color.Aquamarine
        Me.TblIDUT.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblIDUT.DataMember = ""
        Me.TblIDUT.DataSource = Me.DTIDUT
        Me.TblIDUT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblIDUT.ForeColor = System.Drawing.Color.Black
        Me.TblIDUT.GridLineColor = System.Drawing.Color.Gray
        Me.TblIDUT.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblIDUT.Location = New System.Drawing.Point(3, 16)
        Me.TblIDUT.Name = "TblIDUT"
        Me.TblIDUT.PreferredRowHeight = 20
        Me.TblIDUT.ReadOnly = True
        Me.TblIDUT.RowHeaderWidth = 15
        Me.TblIDUT.SelectedTableColor = System.Drawing.Color.Red
        Me.TblIDUT.Size = New System.Drawing.Size(594, 351)
        Me.TblIDUT.TabIndex = 0
        Me.TblIDUT.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RENRILIODataGridTableStyle1})
        '
        'DTIDUT
        '
        Me.DTIDUT.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9})
        Me.DTIDUT.TableName = "TableIdut"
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
        'RENRILIODataGridTableStyle1
        '
        Me.RENRILIODataGridTableStyle1.AllowSorting = False
        Me.RENRILIODataGridTableStyle1.DataGrid = Me.TblIDUT
        Me.RENRILIODataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RENRILIONoEditTextBoxColumn1, Me.RENRILIONoEditTextBoxColumn2, Me.RENRILIONoEditTextBoxColumn3, Me.RENRILIONoEditTextBoxColumn4, Me.RENRILIONoEditTextBoxColumn5, Me.RENRILIONoEditTextBoxColumn6, Me.RENRILIONoEditTextBoxColumn7, Me.RENRILIONoEditTextBoxColumn8, Me.RENRILIONoEditTextBoxColumn9})
        Me.RENRILIODataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RENRILIODataGridTableStyle1.MappingName = "TableIdut"
        Me.RENRILIODataGridTableStyle1.PreferredRowHeight = 25
        Me.RENRILIODataGridTableStyle1.RowHeaderWidth = 15
        '
        'RENRILIONoEditTextBoxColumn1
        '
        Me.RENRILIONoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RENRILIONoEditTextBoxColumn1.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn1.MappingName = "Column1"
        Me.RENRILIONoEditTextBoxColumn1.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn1.Width = 65
        '
        'RENRILIONoEditTextBoxColumn2
        '
        Me.RENRILIONoEditTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn2.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn2.MappingName = "Column2"
        Me.RENRILIONoEditTextBoxColumn2.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn2.Width = 30
        '
        'RENRILIONoEditTextBoxColumn3
        '
        Me.RENRILIONoEditTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn3.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn3.MappingName = "Column3"
        Me.RENRILIONoEditTextBoxColumn3.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn3.Width = 30
        '
        'RENRILIONoEditTextBoxColumn4
        '
        Me.RENRILIONoEditTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn4.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn4.MappingName = "Column4"
        Me.RENRILIONoEditTextBoxColumn4.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn4.Width = 30
        '
        'RENRILIONoEditTextBoxColumn5
        '
        Me.RENRILIONoEditTextBoxColumn5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn5.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn5.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn5.MappingName = "Column5"
        Me.RENRILIONoEditTextBoxColumn5.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn5.Width = 30
        '
        'RENRILIONoEditTextBoxColumn6
        '
        Me.RENRILIONoEditTextBoxColumn6.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn6.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn6.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn6.MappingName = "Column6"
        Me.RENRILIONoEditTextBoxColumn6.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn6.Width = 30
        '
        'RENRILIONoEditTextBoxColumn7
        '
        Me.RENRILIONoEditTextBoxColumn7.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn7.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn7.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn7.MappingName = "Column7"
        Me.RENRILIONoEditTextBoxColumn7.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn7.Width = 30
        '
        'RENRILIONoEditTextBoxColumn8
        '
        Me.RENRILIONoEditTextBoxColumn8.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn8.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn8.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn8.MappingName = "Column8"
        Me.RENRILIONoEditTextBoxColumn8.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn8.Width = 30
        '
        'RENRILIONoEditTextBoxColumn9
        '
        Me.RENRILIONoEditTextBoxColumn9.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RENRILIONoEditTextBoxColumn9.BackColor = System.Drawing.Color.Empty
        Me.RENRILIONoEditTextBoxColumn9.Font = Nothing
        Me.RENRILIONoEditTextBoxColumn9.MappingName = "Column9"
        Me.RENRILIONoEditTextBoxColumn9.ReadOnly = True
        Me.RENRILIONoEditTextBoxColumn9.Width = 30
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 367)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(594, 60)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'DSIDUT
        '
        Me.DSIDUT.DataSetName = "NewDataSet"
        Me.DSIDUT.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSIDUT.Tables.AddRange(New System.Data.DataTable() {Me.DTIDUT})
        '
        'FrmIDUT
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 430)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmIDUT"
        Me.Text = "FrmIDUT00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblIDUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTIDUT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSIDUT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
