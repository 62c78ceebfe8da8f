Partial Class FrmDecEtsi
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo dispose per pulire la lista dei componenti.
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

    Friend WithEvents RenrilioNoEditTextBoxColumn3 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents DataTableDec As System.Data.DataTable
    Friend WithEvents UCDecEtsi As DecEtsi
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents CMnuDecEtsi As System.Windows.Forms.ContextMenu
    Friend WithEvents DSDecEtsi As System.Data.DataSet
    Friend WithEvents TblDecETSI As GridEx
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn4 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn5 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.TblDecETSI = New GarvoTor.GridEx()
        Me.DataTableDec = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle()
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn()
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn()
        Me.RenrilioNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn()
        Me.RenrilioNoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn()
        Me.RenrilioNoEditTextBoxColumn5 = New GarvoTor.RENRILIONoEditTextBoxColumn()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.UCDecEtsi = New DecEtsi()
        Me.DSDecEtsi = New System.Data.DataSet()
        Me.CMnuDecEtsi = New System.Windows.Forms.ContextMenu()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Frame1.SuspendLayout()
        CType(Me.TblDecETSI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTableDec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.DSDecEtsi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Controls.Add(Me.Splitter1)
        Me.Frame1.Controls.Add(Me.TblDecETSI)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(825, 440)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(559, 18)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(263, 262)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Location = New System.Drawing.Point(556, 18)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 262)
        Me.Splitter1.TabIndex = 10
        Me.Splitter1.TabStop = False
        '
        'TblDecETSI
        '
        Me.TblDecETSI.AllowNavigation = False
        Me.TblDecETSI.AllowSorting = False
        Me.TblDecETSI.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblDecETSI.BackColor = System.Drawing.Color.Aquamarine
        Me.TblDecETSI.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblDecETSI.DataMember = ""
        Me.TblDecETSI.DataSource = Me.DataTableDec
        Me.TblDecETSI.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblDecETSI.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TblDecETSI.ForeColor = System.Drawing.Color.Black
        Me.TblDecETSI.GridLineColor = System.Drawing.Color.Gray
        Me.TblDecETSI.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblDecETSI.Location = New System.Drawing.Point(3, 18)
        Me.TblDecETSI.Name = "TblDecETSI"
        Me.TblDecETSI.ReadOnly = True
        Me.TblDecETSI.RowHeaderWidth = 15
        Me.TblDecETSI.SelectedTableColor = System.Drawing.Color.Red
        Me.TblDecETSI.Size = New System.Drawing.Size(553, 262)
        Me.TblDecETSI.TabIndex = 0
        Me.TblDecETSI.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DataTableDec
        '
        Me.DataTableDec.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.DataTableDec.TableName = "TblDecoders"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "Num...."
        Me.DataColumn1.ColumnName = "Num"
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "Chiamato....."
        Me.DataColumn2.ColumnName = "Chiamato"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "Chiamante...."
        Me.DataColumn3.ColumnName = "Chiamante"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "Attributi...."
        Me.DataColumn4.ColumnName = "Attributi"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Stringa"
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblDecETSI
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2, Me.RenrilioNoEditTextBoxColumn3, Me.RenrilioNoEditTextBoxColumn4, Me.RenrilioNoEditTextBoxColumn5})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TblDecoders"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Num"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 30
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.HeaderText = "CHIAMATO..."
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Chiamato"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 75
        '
        'RenrilioNoEditTextBoxColumn3
        '
        Me.RenrilioNoEditTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn3.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn3.HeaderText = "CHIAMANTE..."
        Me.RenrilioNoEditTextBoxColumn3.MappingName = "Chiamante"
        Me.RenrilioNoEditTextBoxColumn3.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn3.Width = 75
        '
        'RenrilioNoEditTextBoxColumn4
        '
        Me.RenrilioNoEditTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn4.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn4.HeaderText = "ATTRIBUTI..."
        Me.RenrilioNoEditTextBoxColumn4.MappingName = "Attributi"
        Me.RenrilioNoEditTextBoxColumn4.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn4.Width = 150
        '
        'RenrilioNoEditTextBoxColumn5
        '
        Me.RenrilioNoEditTextBoxColumn5.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn5.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn5.HeaderText = "STRINGA..."
        Me.RenrilioNoEditTextBoxColumn5.MappingName = "Stringa"
        Me.RenrilioNoEditTextBoxColumn5.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn5.Width = 300
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.UCDecEtsi)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Frame2.Location = New System.Drawing.Point(3, 280)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(819, 157)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        '
        'UCDecEtsi
        '
        Me.UCDecEtsi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UCDecEtsi.Location = New System.Drawing.Point(3, 18)
        Me.UCDecEtsi.Name = "UCDecEtsi"
        Me.UCDecEtsi.Size = New System.Drawing.Size(813, 136)
        Me.UCDecEtsi.TabIndex = 0
        '
        'DSDecEtsi
        '
        Me.DSDecEtsi.DataSetName = "NewDataSet"
        Me.DSDecEtsi.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSDecEtsi.Tables.AddRange(New System.Data.DataTable() {Me.DataTableDec})
        '
        'FrmDecEtsi
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(825, 440)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmDecEtsi"
        Me.Text = "FrmDecEtsi00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblDecETSI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTableDec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.DSDecEtsi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
