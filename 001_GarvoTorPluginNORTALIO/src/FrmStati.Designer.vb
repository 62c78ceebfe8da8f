<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStati
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents DSStati As System.Data.DataSet
    Friend WithEvents DTStati As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents TblStati As GarvoTor.GridEx
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioEditTextBoxColumn1 As GarvoTor.RENRILIOEditTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.TblStati = New GarvoTor.GridEx
        Me.DTStati = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioEditTextBoxColumn1 = New GarvoTor.RENRILIOEditTextBoxColumn
        Me.DSStati = New System.Data.DataSet
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel4.SuspendLayout()
        CType(Me.TblStati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTStati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DSStati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TblStati)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 16)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(285, 347)
        Me.Panel4.TabIndex = 3
        '
        'TblStati
        '
        Me.TblStati.AllowSorting = False
        Me.TblStati.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblStati.BackColor = System.Drawing.Color.Aquamarine
        Me.TblStati.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblStati.CaptionText = "...TAB STATI"
        Me.TblStati.DataMember = ""
        Me.TblStati.DataSource = Me.DTStati
        Me.TblStati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblStati.ForeColor = System.Drawing.Color.Black
        Me.TblStati.GridLineColor = System.Drawing.Color.Gray
        Me.TblStati.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblStati.Location = New System.Drawing.Point(0, 0)
        Me.TblStati.Name = "TblStati"
        Me.TblStati.ReadOnly = True
        Me.TblStati.RowHeaderWidth = 15
        Me.TblStati.SelectedTableColor = System.Drawing.Color.Red
        Me.TblStati.Size = New System.Drawing.Size(285, 347)
        Me.TblStati.TabIndex = 0
        Me.TblStati.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'DTStati
        '
        Me.DTStati.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTStati.TableName = "TableStati"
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
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblStati
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioEditTextBoxColumn1})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableStati"
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.HeaderText = "...Stato"
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 50
        '
        'RenrilioEditTextBoxColumn1
        '
        Me.RenrilioEditTextBoxColumn1.BackColor = System.Drawing.Color.Empty
        Me.RenrilioEditTextBoxColumn1.HeaderText = "...Descrizione"
        Me.RenrilioEditTextBoxColumn1.MappingName = "Column2"
        Me.RenrilioEditTextBoxColumn1.Width = 175
        '
        'DSStati
        '
        Me.DSStati.DataSetName = "NewDataSet"
        Me.DSStati.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSStati.Tables.AddRange(New System.Data.DataTable() {Me.DTStati})
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Panel4)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(568, 366)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(448, 128)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'FrmStati
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 366)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmStati"
        Me.Text = "FrmStati00"
        Me.Panel4.ResumeLayout(False)
        CType(Me.TblStati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTStati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DSStati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
