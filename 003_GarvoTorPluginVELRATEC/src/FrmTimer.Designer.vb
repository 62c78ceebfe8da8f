Partial Public Class FrmTimer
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

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents DSTimer As System.Data.DataSet
    Friend WithEvents DTTimer As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents EmcDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EMCEditTextBoxColumn2 As GarvoTor.RENRILIOEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn3 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn4 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TblTimer As GarvoTor.GridEx
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.TblTimer = New GarvoTor.GridEx
        Me.DTTimer = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.EmcDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.EmcNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EMCEditTextBoxColumn2 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EmcNoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.DSTimer = New System.Data.DataSet
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Frame1.SuspendLayout()
        CType(Me.TblTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Splitter1)
        Me.Frame1.Controls.Add(Me.TblTimer)
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(696, 366)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(3, 268)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(690, 4)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'TblTimer
        '
        Me.TblTimer.AllowNavigation = False
        Me.TblTimer.AllowSorting = False
        Me.TblTimer.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblTimer.BackColor = System.Drawing.Color.Aquamarine
        Me.TblTimer.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblTimer.DataMember = ""
        Me.TblTimer.DataSource = Me.DTTimer
        Me.TblTimer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblTimer.ForeColor = System.Drawing.Color.Black
        Me.TblTimer.GridLineColor = System.Drawing.Color.Gray
        Me.TblTimer.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblTimer.Location = New System.Drawing.Point(3, 16)
        Me.TblTimer.Name = "TblTimer"
        Me.TblTimer.PreferredRowHeight = 20
        Me.TblTimer.ReadOnly = True
        Me.TblTimer.RowHeadersVisible = False
        Me.TblTimer.RowHeaderWidth = 15
        Me.TblTimer.SelectedTableColor = System.Drawing.Color.Red
        Me.TblTimer.SelectionForeColor = System.Drawing.Color.Red
        Me.TblTimer.Size = New System.Drawing.Size(690, 256)
        Me.TblTimer.TabIndex = 0
        Me.TblTimer.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EmcDataGridTableStyle1})
        '
        'DTTimer
        '
        Me.DTTimer.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
        Me.DTTimer.TableName = "TableTimer"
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
        'EmcDataGridTableStyle1
        '
        Me.EmcDataGridTableStyle1.AllowSorting = False
        Me.EmcDataGridTableStyle1.DataGrid = Me.TblTimer
        Me.EmcDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EmcNoEditTextBoxColumn1, Me.EMCEditTextBoxColumn2, Me.EmcNoEditTextBoxColumn3, Me.EmcNoEditTextBoxColumn4})
        Me.EmcDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EmcDataGridTableStyle1.MappingName = "TableTimer"
        Me.EmcDataGridTableStyle1.RowHeaderWidth = 15
        '
        'EmcNoEditTextBoxColumn1
        '
        Me.EmcNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.EmcNoEditTextBoxColumn1.Font = Nothing
        Me.EmcNoEditTextBoxColumn1.MappingName = "Column1"
        Me.EmcNoEditTextBoxColumn1.ReadOnly = True
        Me.EmcNoEditTextBoxColumn1.Width = 50
        '
        'EMCEditTextBoxColumn2
        '
        Me.EMCEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.EMCEditTextBoxColumn2.MappingName = "Column2"
        Me.EMCEditTextBoxColumn2.Width = 70
        '
        'EmcNoEditTextBoxColumn3
        '
        Me.EmcNoEditTextBoxColumn3.BackColor = System.Drawing.SystemColors.Control
        Me.EmcNoEditTextBoxColumn3.Font = Nothing
        Me.EmcNoEditTextBoxColumn3.MappingName = "Column3"
        Me.EmcNoEditTextBoxColumn3.ReadOnly = True
        Me.EmcNoEditTextBoxColumn3.Width = 60
        '
        'EmcNoEditTextBoxColumn4
        '
        Me.EmcNoEditTextBoxColumn4.BackColor = System.Drawing.SystemColors.Control
        Me.EmcNoEditTextBoxColumn4.Font = Nothing
        Me.EmcNoEditTextBoxColumn4.MappingName = "Column4"
        Me.EmcNoEditTextBoxColumn4.ReadOnly = True
        Me.EmcNoEditTextBoxColumn4.Width = 360
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 272)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(690, 91)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'DSTimer
        '
        Me.DSTimer.DataSetName = "NewDataSet"
        Me.DSTimer.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSTimer.Tables.AddRange(New System.Data.DataTable() {Me.DTTimer})
        '
        'FrmTimer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 366)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmTimer"
        Me.Text = "FrmTimer00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        CType(Me.TblTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
