Option Strict Off
Option Explicit On 
Imports GarvoTor.Emccomdll

Partial Class FrmSuoni
    Inherits System.Windows.Forms.Form

    'Form esegue l'Override del metodo Dispose per pulire l'elenco dei 
    'componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DTListSuoni As System.Data.DataTable
    Friend WithEvents DTSuoni As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents TblListaSuoni As GridEx
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents TblNote As GridEx
    Friend WithEvents RenrilioComboBoxColumn2 As RENRILIOComboBoxColumn
    Friend WithEvents RenrilioComboBoxColumn1 As RENRILIOComboBoxColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ChkAccoda As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RenrilioDataGridTableStyle2 As RENRILIODataGridTableStyle
    Friend WithEvents RenrilioDataGridTableStyle1 As RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As RENRILIONoEditTextBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Play As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TblNote = New GridEx
        Me.DTSuoni = New System.Data.DataTable
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle2 = New RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn2 = New RENRILIONoEditTextBoxColumn
        Me.RenrilioComboBoxColumn1 = New RENRILIOComboBoxColumn
        Me.RenrilioComboBoxColumn2 = New RENRILIOComboBoxColumn
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Play = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ChkAccoda = New System.Windows.Forms.CheckBox
        Me.TblListaSuoni = New GridEx
        Me.DTListSuoni = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New RENRILIONoEditTextBoxColumn
        Me.DataSet1 = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTSuoni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.TblListaSuoni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTListSuoni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Controls.Add(Me.Splitter1)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(632, 430)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 333)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(626, 94)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(3, 328)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(626, 5)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TblNote)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.TblListaSuoni)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(626, 312)
        Me.Panel1.TabIndex = 0
        '
        'TblNote
        '
        Me.TblNote.AllowNavigation = False
        Me.TblNote.AllowSorting = False
        Me.TblNote.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblNote.BackColor = System.Drawing.Color.Aquamarine
        Me.TblNote.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblNote.CaptionVisible = False
        Me.TblNote.DataMember = ""
        Me.TblNote.DataSource = Me.DTSuoni
        Me.TblNote.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblNote.ForeColor = System.Drawing.Color.Black
        Me.TblNote.GridLineColor = System.Drawing.Color.Gray
        Me.TblNote.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblNote.Location = New System.Drawing.Point(224, 40)
        Me.TblNote.Name = "TblNote"
        Me.TblNote.ReadOnly = True
        Me.TblNote.RowHeaderWidth = 15
        Me.TblNote.SelectedTableColor = System.Drawing.Color.Red
        Me.TblNote.Size = New System.Drawing.Size(304, 272)
        Me.TblNote.TabIndex = 1
        Me.TblNote.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle2})
        '
        'DTSuoni
        '
        Me.DTSuoni.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
        Me.DTSuoni.TableName = "TableSuoni"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column1"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "Column2"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "Column3"
        '
        'RenrilioDataGridTableStyle2
        '
        Me.RenrilioDataGridTableStyle2.AllowSorting = False
        Me.RenrilioDataGridTableStyle2.DataGrid = Me.TblNote
        Me.RenrilioDataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn2, Me.RenrilioComboBoxColumn1, Me.RenrilioComboBoxColumn2})
        Me.RenrilioDataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle2.MappingName = "TableSuoni"
        Me.RenrilioDataGridTableStyle2.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 50
        '
        'RenrilioComboBoxColumn1
        '
        Me.RenrilioComboBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn1.MappingName = "Column2"
        Me.RenrilioComboBoxColumn1.Width = 105
        '
        'RenrilioComboBoxColumn2
        '
        Me.RenrilioComboBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioComboBoxColumn2.MappingName = "Column3"
        Me.RenrilioComboBoxColumn2.Width = 105
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Play)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.ChkAccoda)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(224, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(402, 40)
        Me.Panel2.TabIndex = 4
        '
        'Play
        '
        Me.Play.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Play.Location = New System.Drawing.Point(216, 4)
        Me.Play.Name = "Play"
        Me.Play.Size = New System.Drawing.Size(96, 32)
        Me.Play.TabIndex = 5
        Me.Play.Text = "Button1"
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(200, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(16, 40)
        Me.Panel3.TabIndex = 4
        '
        'ChkAccoda
        '
        Me.ChkAccoda.Dock = System.Windows.Forms.DockStyle.Left
        Me.ChkAccoda.Location = New System.Drawing.Point(0, 0)
        Me.ChkAccoda.Name = "ChkAccoda"
        Me.ChkAccoda.Size = New System.Drawing.Size(200, 40)
        Me.ChkAccoda.TabIndex = 3
        Me.ChkAccoda.Text = "CheckBox1"
        '
        'TblListaSuoni
        '
        Me.TblListaSuoni.AllowNavigation = False
        Me.TblListaSuoni.AllowSorting = False
        Me.TblListaSuoni.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblListaSuoni.BackColor = System.Drawing.Color.Aquamarine
        Me.TblListaSuoni.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblListaSuoni.DataMember = ""
        Me.TblListaSuoni.DataSource = Me.DTListSuoni
        Me.TblListaSuoni.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblListaSuoni.ForeColor = System.Drawing.Color.Black
        Me.TblListaSuoni.GridLineColor = System.Drawing.Color.Gray
        Me.TblListaSuoni.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblListaSuoni.Location = New System.Drawing.Point(0, 0)
        Me.TblListaSuoni.Name = "TblListaSuoni"
        Me.TblListaSuoni.ReadOnly = True
        Me.TblListaSuoni.RowHeaderWidth = 15
        Me.TblListaSuoni.SelectedTableColor = System.Drawing.Color.Red
        Me.TblListaSuoni.Size = New System.Drawing.Size(224, 312)
        Me.TblListaSuoni.TabIndex = 0
        Me.TblListaSuoni.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTListSuoni
        '
        Me.DTListSuoni.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn5})
        Me.DTListSuoni.TableName = "TableListSuoni"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "Column2"
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblListaSuoni
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableListSuoni"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 160
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DTListSuoni, Me.DTSuoni})
        '
        'FrmSuoni
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 430)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmSuoni"
        Me.Text = "FrmSuoni00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TblNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTSuoni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.TblListaSuoni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTListSuoni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
