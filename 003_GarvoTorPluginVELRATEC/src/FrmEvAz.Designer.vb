Option Explicit On 

Partial Class FrmEvAz
#Region " Codice generato da Progettazione Windows Form "

    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents DSetEv As System.Data.DataSet
    Friend WithEvents DTEv As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents RenrilioDataGridTableStyle1 As GarvoTor.RENRILIODataGridTableStyle
    Friend WithEvents RenrilioNoEditTextBoxColumn1 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents RenrilioNoEditTextBoxColumn2 As GarvoTor.RENRILIONoEditTextBoxColumn
    Friend WithEvents CmdDuplica As System.Windows.Forms.Button
    Friend WithEvents TblEventi As GarvoTor.GridEx
    Friend WithEvents CmdCercAz As System.Windows.Forms.Button
    Friend WithEvents CmdCercTim As System.Windows.Forms.Button
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtDescrAss As System.Windows.Forms.TextBox
    Friend WithEvents LblDescrAss As System.Windows.Forms.Label
    Friend WithEvents CmdCancella As System.Windows.Forms.Button
    Friend WithEvents UcAzioni1 As GarvoTor.Plugin_VELRATEC.UcAzioni

    'Richiesto da Progettazione Windows Form
    'Può essere modificato in Progettazione Windows Form.  
    'Non modificarlo nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.TxtDescrAss = New System.Windows.Forms.TextBox
		Me.LblDescrAss = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.CmdCercTim = New System.Windows.Forms.Button
		Me.CmdCercAz = New System.Windows.Forms.Button
		Me.TblEventi = New GarvoTor.GridEx
		Me.DTEv = New System.Data.DataTable
		Me.DataColumn1 = New System.Data.DataColumn
		Me.DataColumn2 = New System.Data.DataColumn
		Me.RenrilioDataGridTableStyle1 = New GarvoTor.RENRILIODataGridTableStyle
		Me.RenrilioNoEditTextBoxColumn1 = New GarvoTor.RENRILIONoEditTextBoxColumn
		Me.RenrilioNoEditTextBoxColumn2 = New GarvoTor.RENRILIONoEditTextBoxColumn
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.UcAzioni1 = New GarvoTor.Plugin_VELRATEC.UcAzioni
		Me.CmdCancella = New System.Windows.Forms.Button
		Me.CmdDuplica = New System.Windows.Forms.Button
		Me.DSetEv = New System.Data.DataSet
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.Frame1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		CType(Me.TblEventi, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DTEv, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame3.SuspendLayout()
		CType(Me.DSetEv, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me.Panel1)
		Me.Frame1.Controls.Add(Me.Frame2)
		Me.Frame1.Controls.Add(Me.Frame3)
		Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame1.Location = New System.Drawing.Point(0, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(696, 454)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.TxtDescrAss)
		Me.Panel1.Controls.Add(Me.LblDescrAss)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(448, 16)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(245, 184)
		Me.Panel1.TabIndex = 4
		'
		'TxtDescrAss
		'
		Me.TxtDescrAss.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TxtDescrAss.Location = New System.Drawing.Point(0, 16)
		Me.TxtDescrAss.Multiline = True
		Me.TxtDescrAss.Name = "TxtDescrAss"
		Me.TxtDescrAss.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TxtDescrAss.Size = New System.Drawing.Size(245, 168)
		Me.TxtDescrAss.TabIndex = 4
		Me.TxtDescrAss.TabStop = False
		Me.TxtDescrAss.Text = ""
		'
		'LblDescrAss
		'
		Me.LblDescrAss.Dock = System.Windows.Forms.DockStyle.Top
		Me.LblDescrAss.Location = New System.Drawing.Point(0, 0)
		Me.LblDescrAss.Name = "LblDescrAss"
		Me.LblDescrAss.Size = New System.Drawing.Size(245, 16)
		Me.LblDescrAss.TabIndex = 5
		Me.LblDescrAss.Text = "Label1"
		'
		'Frame2
		'
		Me.Frame2.Controls.Add(Me.CmdCercTim)
		Me.Frame2.Controls.Add(Me.CmdCercAz)
		Me.Frame2.Controls.Add(Me.TblEventi)
		Me.Frame2.Dock = System.Windows.Forms.DockStyle.Left
		Me.Frame2.Location = New System.Drawing.Point(3, 16)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Size = New System.Drawing.Size(445, 187)
		Me.Frame2.TabIndex = 0
		Me.Frame2.TabStop = False
		'
		'CmdCercTim
		'
		Me.CmdCercTim.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.CmdCercTim.Location = New System.Drawing.Point(344, 56)
		Me.CmdCercTim.Name = "CmdCercTim"
		Me.CmdCercTim.Size = New System.Drawing.Size(88, 32)
		Me.CmdCercTim.TabIndex = 2
		Me.CmdCercTim.Text = "Cerca Tim.."
		'
		'CmdCercAz
		'
		Me.CmdCercAz.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.CmdCercAz.Location = New System.Drawing.Point(344, 16)
		Me.CmdCercAz.Name = "CmdCercAz"
		Me.CmdCercAz.Size = New System.Drawing.Size(88, 32)
		Me.CmdCercAz.TabIndex = 1
		Me.CmdCercAz.Text = "Cerca Az.."
		'
		'TblEventi
		'
		Me.TblEventi.AllowNavigation = False
		Me.TblEventi.AllowSorting = False
		Me.TblEventi.AlternatingBackColor = System.Drawing.Color.LightYellow
		Me.TblEventi.BackColor = System.Drawing.Color.Aquamarine
		Me.TblEventi.CaptionForeColor = System.Drawing.Color.Azure
		Me.TblEventi.DataMember = ""
		Me.TblEventi.DataSource = Me.DTEv
		Me.TblEventi.Dock = System.Windows.Forms.DockStyle.Left
		Me.TblEventi.ForeColor = System.Drawing.Color.Black
		Me.TblEventi.GridLineColor = System.Drawing.Color.Gray
		Me.TblEventi.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.TblEventi.Location = New System.Drawing.Point(3, 16)
		Me.TblEventi.Name = "TblEventi"
		Me.TblEventi.ReadOnly = True
		Me.TblEventi.RowHeadersVisible = False
		Me.TblEventi.RowHeaderWidth = 15
		Me.TblEventi.SelectedTableColor = System.Drawing.Color.Red
		Me.TblEventi.Size = New System.Drawing.Size(335, 168)
		Me.TblEventi.TabIndex = 0
		Me.TblEventi.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.RenrilioDataGridTableStyle1})
		'
		'DTEv
		'
		Me.DTEv.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
		Me.DTEv.TableName = "TableEv"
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
		Me.RenrilioDataGridTableStyle1.AllowSorting = False
		Me.RenrilioDataGridTableStyle1.DataGrid = Me.TblEventi
		Me.RenrilioDataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.RenrilioNoEditTextBoxColumn1, Me.RenrilioNoEditTextBoxColumn2})
		Me.RenrilioDataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.RenrilioDataGridTableStyle1.MappingName = "TableEv"
		Me.RenrilioDataGridTableStyle1.RowHeaderWidth = 15
		'
		'RenrilioNoEditTextBoxColumn1
		'
		Me.RenrilioNoEditTextBoxColumn1.Alignment = System.Windows.Forms.HorizontalAlignment.Center
		Me.RenrilioNoEditTextBoxColumn1.BackColor = System.Drawing.SystemColors.Control
		Me.RenrilioNoEditTextBoxColumn1.Font = Nothing
		Me.RenrilioNoEditTextBoxColumn1.MappingName = "Column1"
		Me.RenrilioNoEditTextBoxColumn1.ReadOnly = True
		Me.RenrilioNoEditTextBoxColumn1.Width = 40
		'
		'RenrilioNoEditTextBoxColumn2
		'
		Me.RenrilioNoEditTextBoxColumn2.BackColor = System.Drawing.Color.Empty
		Me.RenrilioNoEditTextBoxColumn2.Font = Nothing
		Me.RenrilioNoEditTextBoxColumn2.MappingName = "Column2"
		Me.RenrilioNoEditTextBoxColumn2.ReadOnly = True
		Me.RenrilioNoEditTextBoxColumn2.Width = 350
		'
		'Frame3
		'
		Me.Frame3.Controls.Add(Me.UcAzioni1)
		Me.Frame3.Controls.Add(Me.CmdCancella)
		Me.Frame3.Controls.Add(Me.CmdDuplica)
		Me.Frame3.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Frame3.Location = New System.Drawing.Point(3, 203)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Size = New System.Drawing.Size(690, 248)
		Me.Frame3.TabIndex = 1
		Me.Frame3.TabStop = False
		'
		'UcAzioni1
		'
		Me.UcAzioni1.AutoScroll = True
		Me.UcAzioni1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.UcAzioni1.Location = New System.Drawing.Point(3, 53)
		Me.UcAzioni1.Modificabili = False
		Me.UcAzioni1.Name = "UcAzioni1"
		Me.UcAzioni1.Size = New System.Drawing.Size(684, 192)
		Me.UcAzioni1.SoloAzioni = False
		Me.UcAzioni1.TabIndex = 2
		'
		'CmdCancella
		'
		Me.CmdCancella.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.CmdCancella.Location = New System.Drawing.Point(128, 16)
		Me.CmdCancella.Name = "CmdCancella"
		Me.CmdCancella.Size = New System.Drawing.Size(101, 24)
		Me.CmdCancella.TabIndex = 1
		Me.CmdCancella.Text = "Cancella Ev..."
		Me.CmdCancella.Visible = False
		'
		'CmdDuplica
		'
		Me.CmdDuplica.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.CmdDuplica.Location = New System.Drawing.Point(8, 16)
		Me.CmdDuplica.Name = "CmdDuplica"
		Me.CmdDuplica.Size = New System.Drawing.Size(101, 24)
		Me.CmdDuplica.TabIndex = 0
		Me.CmdDuplica.Text = "Duplica Ev..."
		Me.CmdDuplica.Visible = False
		'
		'DSetEv
		'
		Me.DSetEv.DataSetName = "NewDataSet"
		Me.DSetEv.Locale = New System.Globalization.CultureInfo("it-IT")
		Me.DSetEv.Tables.AddRange(New System.Data.DataTable() {Me.DTEv})
		'
		'FrmEvAz
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(696, 454)
		Me.Controls.Add(Me.Frame1)
		Me.KeyPreview = True
		Me.Name = "FrmEvAz"
		Me.Text = "FrmEvAz00"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.Frame1.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		CType(Me.TblEventi, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DTEv, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame3.ResumeLayout(False)
		CType(Me.DSetEv, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
