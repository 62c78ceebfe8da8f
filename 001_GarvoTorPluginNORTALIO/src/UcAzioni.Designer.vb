<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcAzioni
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DTUCAzioni As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.Plugin_NORTALIO.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.Plugin_NORTALIO.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.Plugin_NORTALIO.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn5 As GarvoTor.Plugin_NORTALIO.RENRILIONoEditTextBoxColumn
    Friend WithEvents TblUcAzioni As GarvoTor.Plugin_NORTALIO.GridEx
    Friend WithEvents CMnuAzioni As System.Windows.Forms.ContextMenu
    Friend WithEvents RenrilioComboBoxColumn3 As GarvoTor.Plugin_NORTALIO.RENRILIOComboBoxColumn
    Friend WithEvents RenrilioComboBoxColumn4 As GarvoTor.Plugin_NORTALIO.RENRILIOComboBoxColumn
    Friend WithEvents TTipTipoTIMER As System.Windows.Forms.ToolTip

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.DataSet1 = New System.Data.DataSet
        Me.DTUCAzioni = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.TblUcAzioni = New GarvoTor.Plugin_NORTALIO.GridEx
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.Plugin_NORTALIO.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.Plugin_NORTALIO.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.Plugin_NORTALIO.RENRILIONoEditTextBoxColumn
        Me.RenrilioComboBoxColumn3 = New GarvoTor.Plugin_NORTALIO.RENRILIOComboBoxColumn
        Me.RenrilioComboBoxColumn4 = New GarvoTor.Plugin_NORTALIO.RENRILIOComboBoxColumn
        Me.RenrilioNoEditTextBoxColumn5 = New GarvoTor.Plugin_NORTALIO.RENRILIONoEditTextBoxColumn
        Me.CMnuAzioni = New System.Windows.Forms.ContextMenu
        Me.TTipTipoTIMER = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTUCAzioni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TblUcAzioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DTUCAzioni})
        '
        'DTUCAzioni
        '
        Me.DTUCAzioni.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5})
        Me.DTUCAzioni.TableName = "TableUCAzioni"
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
        'TblUcAzioni
        '
        Me.TblUcAzioni.AllowNavigation = False
        Me.TblUcAzioni.AllowSorting = False
        Me.TblUcAzioni.AlternatingBackColor = System.Drawing.Color.Lime
        Me.TblUcAzioni.BackColor = System.Drawing.Color.Aquamarine
        Me.TblUcAzioni.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblUcAzioni.DataMember = ""
        Me.TblUcAzioni.DataSource = Me.DTUCAzioni
        Me.TblUcAzioni.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblUcAzioni.ForeColor = System.Drawing.Color.Black
        Me.TblUcAzioni.GridLineColor = System.Drawing.Color.Gray
        Me.TblUcAzioni.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblUcAzioni.Location = New System.Drawing.Point(0, 0)
        Me.TblUcAzioni.Name = "TblUcAzioni"
        Me.TblUcAzioni.PreferredRowHeight = 10
        Me.TblUcAzioni.ReadOnly = True
        Me.TblUcAzioni.RowHeaderWidth = 15
        Me.TblUcAzioni.SelectedTableColor = System.Drawing.Color.Red
        Me.TblUcAzioni.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TblUcAzioni.Size = New System.Drawing.Size(464, 168)
        Me.TblUcAzioni.TabIndex = 0
        Me.TblUcAzioni.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        Me.TblUcAzioni.TabStop = False
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblUcAzioni
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2, Me.RenrilioComboBoxColumn3, Me.RenrilioComboBoxColumn4, Me.RenrilioNoEditTextBoxColumn5})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableUCAzioni"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        Me.RenrilioDataGridTableStyle1.SelectionForeColor = System.Drawing.Color.Red
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.HeaderText = "Num..."
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 40
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.HeaderText = "Azioni..."
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn2.Width = 180
        '
        'RenrilioComboBoxColumn3
        '
        Me.RenrilioComboBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioComboBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn3.HeaderText = "TIMER..."
        Me.RenrilioComboBoxColumn3.MappingName = "Column3"
        Me.RenrilioComboBoxColumn3.Width = 180
        '
        'RenrilioComboBoxColumn4
        '
        Me.RenrilioComboBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioComboBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn4.HeaderText = "Cicl..."
        Me.RenrilioComboBoxColumn4.MappingName = "Column4"
        Me.RenrilioComboBoxColumn4.Width = 75
        '
        'RenrilioNoEditTextBoxColumn5
        '
        Me.RenrilioNoEditTextBoxColumn5.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn5.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn5.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn5.HeaderText = "Tipo T..."
        Me.RenrilioNoEditTextBoxColumn5.MappingName = "Column5"
        Me.RenrilioNoEditTextBoxColumn5.Width = 75
        '
        'UcAzioni
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.TblUcAzioni)
        Me.Name = "UcAzioni"
        Me.Size = New System.Drawing.Size(464, 168)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTUCAzioni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TblUcAzioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
