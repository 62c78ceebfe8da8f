Partial Class FrmMsg
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents DSMsg As System.Data.DataSet
	Friend WithEvents DTMsg As System.Data.DataTable
	Friend WithEvents DataColumn1 As System.Data.DataColumn
	Friend WithEvents DataColumn2 As System.Data.DataColumn
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents TblMsg As GarvoTor.GridEx
	Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
	Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
	Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents TxtScelta As System.Windows.Forms.TextBox
	Friend WithEvents CmdRipristinaCampi As System.Windows.Forms.Button
	Friend WithEvents CmdCancellaCampi As System.Windows.Forms.Button
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	Friend WithEvents LblCampo0 As System.Windows.Forms.Label
	Friend WithEvents LblCampo1 As System.Windows.Forms.Label
	Friend WithEvents LblCampo2 As System.Windows.Forms.Label
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents ListGroup As System.Windows.Forms.ListBox
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents Command1 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DSMsg = New System.Data.DataSet
        Me.DTMsg = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.LblCampo2 = New System.Windows.Forms.Label
        Me.LblCampo1 = New System.Windows.Forms.Label
        Me.LblCampo0 = New System.Windows.Forms.Label
        Me.CmdCancellaCampi = New System.Windows.Forms.Button
        Me.CmdRipristinaCampi = New System.Windows.Forms.Button
        Me.TxtScelta = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Command1 = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TblMsg = New GarvoTor.GridEx
        Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
        Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ListGroup = New System.Windows.Forms.ListBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.DSMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.TblMsg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DSMsg
        '
        Me.DSMsg.DataSetName = "NewDataSet"
        Me.DSMsg.Locale = New System.Globalization.CultureInfo("it-IT")
        Me.DSMsg.Tables.AddRange(New System.Data.DataTable() {Me.DTMsg})
        '
        'DTMsg
        '
        Me.DTMsg.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DTMsg.TableName = "TableMsg"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "Column1"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "Column2"
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.RichTextBox1)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(679, 437)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RichTextBox1.Location = New System.Drawing.Point(400, 224)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(276, 192)
        Me.RichTextBox1.TabIndex = 3
        Me.RichTextBox1.Text = "RichTextBox1"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.LblCampo2)
        Me.Frame2.Controls.Add(Me.LblCampo1)
        Me.Frame2.Controls.Add(Me.LblCampo0)
        Me.Frame2.Controls.Add(Me.CmdCancellaCampi)
        Me.Frame2.Controls.Add(Me.CmdRipristinaCampi)
        Me.Frame2.Controls.Add(Me.TxtScelta)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame2.Location = New System.Drawing.Point(400, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(276, 208)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        '
        'LblCampo2
        '
        Me.LblCampo2.AutoSize = True
        Me.LblCampo2.Location = New System.Drawing.Point(8, 96)
        Me.LblCampo2.Name = "LblCampo2"
        Me.LblCampo2.Size = New System.Drawing.Size(38, 16)
        Me.LblCampo2.TabIndex = 5
        Me.LblCampo2.Text = "Label3"
        '
        'LblCampo1
        '
        Me.LblCampo1.AutoSize = True
        Me.LblCampo1.Location = New System.Drawing.Point(8, 72)
        Me.LblCampo1.Name = "LblCampo1"
        Me.LblCampo1.Size = New System.Drawing.Size(38, 16)
        Me.LblCampo1.TabIndex = 4
        Me.LblCampo1.Text = "Label2"
        '
        'LblCampo0
        '
        Me.LblCampo0.AutoSize = True
        Me.LblCampo0.Location = New System.Drawing.Point(8, 48)
        Me.LblCampo0.Name = "LblCampo0"
        Me.LblCampo0.Size = New System.Drawing.Size(38, 16)
        Me.LblCampo0.TabIndex = 3
        Me.LblCampo0.Text = "Label1"
        '
        'CmdCancellaCampi
        '
        Me.CmdCancellaCampi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdCancellaCampi.Location = New System.Drawing.Point(8, 168)
        Me.CmdCancellaCampi.Name = "CmdCancellaCampi"
        Me.CmdCancellaCampi.Size = New System.Drawing.Size(120, 32)
        Me.CmdCancellaCampi.TabIndex = 3
        Me.CmdCancellaCampi.Text = "Button2"
        '
        'CmdRipristinaCampi
        '
        Me.CmdRipristinaCampi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdRipristinaCampi.Location = New System.Drawing.Point(8, 120)
        Me.CmdRipristinaCampi.Name = "CmdRipristinaCampi"
        Me.CmdRipristinaCampi.Size = New System.Drawing.Size(120, 32)
        Me.CmdRipristinaCampi.TabIndex = 2
        Me.CmdRipristinaCampi.Text = "Button1"
        '
        'TxtScelta
        '
        Me.TxtScelta.AutoSize = False
        Me.TxtScelta.Dock = System.Windows.Forms.DockStyle.Top
        Me.TxtScelta.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtScelta.HideSelection = False
        Me.TxtScelta.Location = New System.Drawing.Point(3, 16)
        Me.TxtScelta.Name = "TxtScelta"
        Me.TxtScelta.Size = New System.Drawing.Size(270, 24)
        Me.TxtScelta.TabIndex = 1
        Me.TxtScelta.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Command1)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.TblMsg)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(152, 16)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(248, 418)
        Me.Panel2.TabIndex = 5
        '
        'Command1
        '
        Me.Command1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.Location = New System.Drawing.Point(112, 360)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(88, 50)
        Me.Command1.TabIndex = 5
        Me.Command1.Text = "Button1"
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(112, 410)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(136, 8)
        Me.Panel5.TabIndex = 4
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(112, 352)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(136, 8)
        Me.Panel4.TabIndex = 3
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 352)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(112, 66)
        Me.Panel3.TabIndex = 2
        '
        'TblMsg
        '
        Me.TblMsg.AllowNavigation = False
        Me.TblMsg.AllowSorting = False
        Me.TblMsg.AlternatingBackColor = System.Drawing.Color.LightYellow
        Me.TblMsg.BackColor = System.Drawing.Color.Aquamarine
        Me.TblMsg.CaptionForeColor = System.Drawing.Color.Azure
        Me.TblMsg.DataMember = ""
        Me.TblMsg.DataSource = Me.DTMsg
        Me.TblMsg.Dock = System.Windows.Forms.DockStyle.Top
        Me.TblMsg.ForeColor = System.Drawing.Color.Black
        Me.TblMsg.GridLineColor = System.Drawing.Color.Gray
        Me.TblMsg.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.TblMsg.Location = New System.Drawing.Point(0, 0)
        Me.TblMsg.Name = "TblMsg"
        Me.TblMsg.ReadOnly = True
        Me.TblMsg.RowHeadersVisible = False
        Me.TblMsg.RowHeaderWidth = 15
        Me.TblMsg.SelectedTableColor = System.Drawing.Color.Red
        Me.TblMsg.Size = New System.Drawing.Size(248, 352)
        Me.TblMsg.TabIndex = 1
        Me.TblMsg.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
        '
        'RenrilioDataGridTableStyle1
        '
        Me.RenrilioDataGridTableStyle1.AllowSorting = False
        Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblMsg
        Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2})
        Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RenrilioDataGridTableStyle1.MappingName = "TableMsg"
        Me.RenrilioDataGridTableStyle1.RowHeadersVisible = False
        Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
        '
        'RenrilioNoEditTextBoxColumn1
        '
        Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
        Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
        Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn1.Width = 35
        '
        'RenrilioNoEditTextBoxColumn2
        '
        Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
        Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
        Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
        Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
        Me.RenrilioNoEditTextBoxColumn2.Width = 200
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ListGroup)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(149, 418)
        Me.Panel1.TabIndex = 0
        '
        'ListGroup
        '
        Me.ListGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListGroup.HorizontalScrollbar = True
        Me.ListGroup.Location = New System.Drawing.Point(0, 0)
        Me.ListGroup.Name = "ListGroup"
        Me.ListGroup.Size = New System.Drawing.Size(149, 407)
        Me.ListGroup.Sorted = True
        Me.ListGroup.TabIndex = 0
        '
        'FrmMsg
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(679, 437)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmMsg"
        Me.Text = "FrmMsg00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DSMsg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.TblMsg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
