<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIndiceTabella
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DSIndice As System.Data.DataSet
    Friend WithEvents DTIndice As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents CmdEsc As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents CmdErase As System.Windows.Forms.Button
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TblIndice As GarvoTor.GridEx
    Friend WithEvents RenrilioNoEditTextBoxColumn5 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn7 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RenrilioNoEditTextBoxColumn6 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn4 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn3 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TblIndice = New GarvoTor.GridEx
        Me.DTIndice = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn3 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn4 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn5 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn6 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn7 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.DSIndice = New System.Data.DataSet
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.ChkVisualizza = New System.Windows.Forms.CheckBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CmdErase = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.CmdEsc = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.CmdOpen = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        CType(Me.TblIndice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTIndice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSIndice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TblIndice)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(752, 208)
        Me.Panel1.TabIndex = 0
        '
        'TblIndice
        '
        Me.TblIndice.AllowSorting = False
        Me.TblIndice.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblIndice.BackColor = System.Drawing.Color.Aquamarine
        Me.TblIndice.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblIndice.DataMember = ""
        Me.TblIndice.DataSource = Me.DTIndice
        Me.TblIndice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblIndice.ForeColor = System.Drawing.Color.Black
        Me.TblIndice.GridLineColor = System.Drawing.Color.Gray
        Me.TblIndice.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblIndice.Location = New System.Drawing.Point(0, 0)
        Me.TblIndice.Name = "TblIndice"
        Me.TblIndice.ReadOnly = True
        Me.TblIndice.RowHeaderWidth = 15
        Me.TblIndice.SelectedTableColor = System.Drawing.Color.Red
        Me.TblIndice.SelectionBackColor = System.Drawing.SystemColors.ControlDark
        Me.TblIndice.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TblIndice.Size = New System.Drawing.Size(752, 208)
        Me.TblIndice.TabIndex = 0
        Me.TblIndice.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTIndice
        '
        Me.DTIndice.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7})
        Me.DTIndice.TableName = "TableIndice"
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
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblIndice
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2, Me.RenrilioNoEditTextBoxColumn3, Me.RenrilioNoEditTextBoxColumn4, Me.RenrilioNoEditTextBoxColumn5, Me.RenrilioNoEditTextBoxColumn6, Me.RenrilioNoEditTextBoxColumn7})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableIndice"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        Me.RenrilioDataGridTableStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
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
        Me.RenrilioNoEditTextBoxColumn2.Width = 50
        '
        'RenrilioNoEditTextBoxColumn3
        '
        Me.RenrilioNoEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn3.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn3.MappingName = "Column3"
        Me.RenrilioNoEditTextBoxColumn3.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn3.Width = 170
        '
        'RenrilioNoEditTextBoxColumn4
        '
        Me.RenrilioNoEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn4.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn4.MappingName = "Column4"
        Me.RenrilioNoEditTextBoxColumn4.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn4.Width = 105
        '
        'RenrilioNoEditTextBoxColumn5
        '
        Me.RenrilioNoEditTextBoxColumn5.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn5.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn5.MappingName = "Column5"
        Me.RenrilioNoEditTextBoxColumn5.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn5.Width = 165
        '
        'RenrilioNoEditTextBoxColumn6
        '
        Me.RenrilioNoEditTextBoxColumn6.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn6.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn6.MappingName = "Column6"
        Me.RenrilioNoEditTextBoxColumn6.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn6.Width = 105
        '
        'RenrilioNoEditTextBoxColumn7
        '
        Me.RenrilioNoEditTextBoxColumn7.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn7.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn7.MappingName = "Column7"
        Me.RenrilioNoEditTextBoxColumn7.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn7.Width = 90
        '
        'DSIndice
        '
        Me.DSIndice.DataSetName = "NewDataSet"
        Me.DSIndice.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSIndice.Tables.AddRange(New System.Data.DataTable() {Me.DTIndice})
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 208)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(752, 16)
        Me.Panel2.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.ChkVisualizza)
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 264)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(752, 24)
        Me.Panel6.TabIndex = 3
        '
        'ChkVisualizza
        '
        Me.ChkVisualizza.Dock = System.Windows.Forms.DockStyle.Left
        Me.ChkVisualizza.Location = New System.Drawing.Point(16, 0)
        Me.ChkVisualizza.Name = "ChkVisualizza"
        Me.ChkVisualizza.Size = New System.Drawing.Size(272, 24)
        Me.ChkVisualizza.TabIndex = 0
        Me.ChkVisualizza.Text = "CheckBox1"
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(16, 24)
        Me.Panel7.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CmdErase)
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.CmdEsc)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.CmdOpen)
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 224)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(752, 40)
        Me.Panel3.TabIndex = 2
        '
        'CmdErase
        '
        Me.CmdErase.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdErase.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdErase.Location = New System.Drawing.Point(198, 0)
        Me.CmdErase.Name = "CmdErase"
        Me.CmdErase.Size = New System.Drawing.Size(75, 40)
        Me.CmdErase.TabIndex = 2
        Me.CmdErase.Text = "Button3"
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(182, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(16, 40)
        Me.Panel5.TabIndex = 5
        '
        'CmdEsc
        '
        Me.CmdEsc.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdEsc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdEsc.Location = New System.Drawing.Point(107, 0)
        Me.CmdEsc.Name = "CmdEsc"
        Me.CmdEsc.Size = New System.Drawing.Size(75, 40)
        Me.CmdEsc.TabIndex = 1
        Me.CmdEsc.Text = "Button2"
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(91, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(16, 40)
        Me.Panel4.TabIndex = 3
        '
        'CmdOpen
        '
        Me.CmdOpen.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdOpen.Location = New System.Drawing.Point(16, 0)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(75, 40)
        Me.CmdOpen.TabIndex = 0
        Me.CmdOpen.Text = "Button1"
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(16, 40)
        Me.Panel8.TabIndex = 1
        '
        'FrmIndiceTabella
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 302)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmIndiceTabella"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmIndiceTabella00"
        Me.Panel1.ResumeLayout(False)
        CType(Me.TblIndice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTIndice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSIndice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChkVisualizza As System.Windows.Forms.CheckBox
End Class
