Partial Class FrmFreqParticolari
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

    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents TblFreqPart As GarvoTor.GridEx
    Friend WithEvents DSFreqPart As System.Data.DataSet
    Friend WithEvents EMCDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents DTFreqPart As System.Data.DataTable
    Friend WithEvents EMCNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents EMCEditTextBoxColumn2 As GarvoTor.RENRILIOEditTextBoxColumn
    Friend WithEvents EMCEditTextBoxColumn3 As GarvoTor.RENRILIOEditTextBoxColumn
    Friend WithEvents EMCEditTextBoxColumn4 As GarvoTor.RENRILIOEditTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LblLimiteMin As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblTit As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblLimiteMax As System.Windows.Forms.Label

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LblLimiteMax = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LblLimiteMin = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.LblTit = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TblFreqPart = New GarvoTor.GridEx
        Me.DTFreqPart = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.EMCDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.EMCNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.EMCEditTextBoxColumn2 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.EMCEditTextBoxColumn3 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.EMCEditTextBoxColumn4 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.Command1 = New System.Windows.Forms.Button
        Me.DSFreqPart = New System.Data.DataSet
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TblFreqPart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTFreqPart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSFreqPart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Controls.Add(Me.TblFreqPart)
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(712, 366)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LblLimiteMax)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.LblLimiteMin)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.LblTit)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(387, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 160)
        Me.Panel1.TabIndex = 5
        '
        'LblLimiteMax
        '
        Me.LblLimiteMax.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblLimiteMax.Location = New System.Drawing.Point(32, 120)
        Me.LblLimiteMax.Name = "LblLimiteMax"
        Me.LblLimiteMax.Size = New System.Drawing.Size(290, 24)
        Me.LblLimiteMax.TabIndex = 18
        Me.LblLimiteMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(32, 104)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(290, 16)
        Me.Panel5.TabIndex = 17
        '
        'LblLimiteMin
        '
        Me.LblLimiteMin.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblLimiteMin.Location = New System.Drawing.Point(32, 80)
        Me.LblLimiteMin.Name = "LblLimiteMin"
        Me.LblLimiteMin.Size = New System.Drawing.Size(290, 24)
        Me.LblLimiteMin.TabIndex = 16
        Me.LblLimiteMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(32, 64)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(290, 16)
        Me.Panel4.TabIndex = 15
        '
        'LblTit
        '
        Me.LblTit.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTit.Location = New System.Drawing.Point(32, 40)
        Me.LblTit.Name = "LblTit"
        Me.LblTit.Size = New System.Drawing.Size(290, 24)
        Me.LblTit.TabIndex = 14
        Me.LblTit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(32, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(290, 40)
        Me.Panel2.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(32, 160)
        Me.Panel3.TabIndex = 10
        '
        'TblFreqPart
        '
        Me.TblFreqPart.AllowSorting = False
        Me.TblFreqPart.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblFreqPart.BackColor = System.Drawing.Color.Aquamarine
        Me.TblFreqPart.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblFreqPart.DataMember = ""
        Me.TblFreqPart.DataSource = Me.DTFreqPart
        Me.TblFreqPart.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblFreqPart.ForeColor = System.Drawing.Color.Black
        Me.TblFreqPart.GridLineColor = System.Drawing.Color.Gray
        Me.TblFreqPart.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblFreqPart.Location = New System.Drawing.Point(3, 16)
        Me.TblFreqPart.Name = "TblFreqPart"
        Me.TblFreqPart.ReadOnly = True
        Me.TblFreqPart.RowHeaderWidth = 15
        Me.TblFreqPart.SelectedTableColor = System.Drawing.Color.Red
        Me.TblFreqPart.Size = New System.Drawing.Size(384, 347)
        Me.TblFreqPart.TabIndex = 0
        Me.TblFreqPart.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.EMCDataGridTableStyle1})
        '
        'DTFreqPart
        '
        Me.DTFreqPart.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
        Me.DTFreqPart.TableName = "TableFreqPart"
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
        'EMCDataGridTableStyle1
        '
        Me.EMCDataGridTableStyle1.AllowSorting = False
        Me.EMCDataGridTableStyle1.DataGrid = Me.TblFreqPart
        Me.EMCDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.EMCNoEditTextBoxColumn1, Me.EMCEditTextBoxColumn2, Me.EMCEditTextBoxColumn3, Me.EMCEditTextBoxColumn4})
        Me.EMCDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.EMCDataGridTableStyle1.MappingName = "TableFreqPart"
        Me.EMCDataGridTableStyle1.RowHeaderWidth = 15
        '
        'EMCNoEditTextBoxColumn1
        '
        Me.EMCNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EMCNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.EMCNoEditTextBoxColumn1.Font = Nothing
        Me.EMCNoEditTextBoxColumn1.HeaderText = "Freq.Num"
        Me.EMCNoEditTextBoxColumn1.MappingName = "Column1"
        Me.EMCNoEditTextBoxColumn1.ReadOnly = True
        Me.EMCNoEditTextBoxColumn1.Width = 75
        '
        'EMCEditTextBoxColumn2
        '
        Me.EMCEditTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EMCEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.EMCEditTextBoxColumn2.MappingName = "Column2"
        Me.EMCEditTextBoxColumn2.Width = 85
        '
        'EMCEditTextBoxColumn3
        '
        Me.EMCEditTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EMCEditTextBoxColumn3.BackColor = System.Drawing.Color.Empty
        Me.EMCEditTextBoxColumn3.MappingName = "Column3"
        Me.EMCEditTextBoxColumn3.Width = 85
        '
        'EMCEditTextBoxColumn4
        '
        Me.EMCEditTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.EMCEditTextBoxColumn4.BackColor = System.Drawing.Color.Empty
        Me.EMCEditTextBoxColumn4.MappingName = "Column4"
        Me.EMCEditTextBoxColumn4.Width = 85
        '
        'Command1
        '
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.Location = New System.Drawing.Point(424, 192)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(120, 40)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "Button1"
        '
        'DSFreqPart
        '
        Me.DSFreqPart.DataSetName = "NewDataSet"
        Me.DSFreqPart.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSFreqPart.Tables.AddRange(New System.Data.DataTable() {Me.DTFreqPart})
        '
        'FrmFreqParticolari
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 366)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmFreqParticolari"
        Me.Text = "FrmFreqParticolari00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TblFreqPart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTFreqPart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSFreqPart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
