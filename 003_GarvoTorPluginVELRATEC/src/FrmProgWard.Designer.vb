Partial Public Class FrmProgWard
	Inherits System.Windows.Forms.Form

       Friend WithEvents TimProg As System.Windows.Forms.Timer
       Friend WithEvents TimConness As System.Windows.Forms.Timer
       Friend WithEvents Panel1 As System.Windows.Forms.Panel
       Friend WithEvents LblDiv As System.Windows.Forms.Label
       Friend WithEvents Panel2 As System.Windows.Forms.Panel
       Friend WithEvents Panel3 As System.Windows.Forms.Panel
       Friend WithEvents Panel4 As System.Windows.Forms.Panel
       Friend WithEvents CmdEsci As System.Windows.Forms.Button
       Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
       Friend WithEvents Label2 As System.Windows.Forms.Label
       Friend WithEvents CmdStart As System.Windows.Forms.Button
       Friend WithEvents Panel10 As System.Windows.Forms.Panel
       Friend WithEvents LblTempoProg As System.Windows.Forms.Label
       Friend WithEvents LblProgrBlocco As System.Windows.Forms.Label
       Friend WithEvents ProgrBarBlocco As System.Windows.Forms.ProgressBar
       Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
       Friend WithEvents Text1 As System.Windows.Forms.TextBox
       Friend WithEvents Label1 As System.Windows.Forms.Label
       Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
       Friend WithEvents UcSceltaCom1 As GarvoTor.Plugin_VELRATEC.UcSceltaCom
       Friend WithEvents ChkAggiornamento As System.Windows.Forms.CheckBox
       Friend WithEvents TB1 As System.Windows.Forms.TextBox
#Region " Codice generato da Progettazione Windows Form "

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
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.components = New System.ComponentModel.Container()
           Me.TimProg = New System.Windows.Forms.Timer(Me.components)
           Me.TimConness = New System.Windows.Forms.Timer(Me.components)
           Me.CmdStart = New System.Windows.Forms.Button()
           Me.Panel1 = New System.Windows.Forms.Panel()
           Me.ChkAggiornamento = New System.Windows.Forms.CheckBox()
           Me.CmdEsci = New System.Windows.Forms.Button()
           Me.Panel4 = New System.Windows.Forms.Panel()
           Me.Panel3 = New System.Windows.Forms.Panel()
           Me.Panel2 = New System.Windows.Forms.Panel()
           Me.LblDiv = New System.Windows.Forms.Label()
           Me.Frame2 = New System.Windows.Forms.GroupBox()
           Me.TB1 = New System.Windows.Forms.TextBox()
           Me.Frame3 = New System.Windows.Forms.GroupBox()
           Me.Text1 = New System.Windows.Forms.TextBox()
           Me.Label1 = New System.Windows.Forms.Label()
           Me.Panel10 = New System.Windows.Forms.Panel()
           Me.ProgrBarBlocco = New System.Windows.Forms.ProgressBar()
           Me.LblProgrBlocco = New System.Windows.Forms.Label()
           Me.LblTempoProg = New System.Windows.Forms.Label()
           Me.Label2 = New System.Windows.Forms.Label()
           Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
           Me.UcSceltaCom1 = New GarvoTor.Plugin_VELRATEC.UcSceltaCom()
           Me.Panel1.SuspendLayout()
           Me.Frame2.SuspendLayout()
           Me.Frame3.SuspendLayout()
           Me.Panel10.SuspendLayout()
           Me.SuspendLayout()
           '
           'TimProg
           '
           Me.TimProg.Interval = 1000
           '
           'TimConness
           '
           Me.TimConness.Enabled = True
           '
           'CmdStart
           '
           Me.CmdStart.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.CmdStart.Location = New System.Drawing.Point(32, 16)
           Me.CmdStart.Name = "CmdStart"
           Me.CmdStart.Size = New System.Drawing.Size(104, 45)
           Me.CmdStart.TabIndex = 1
           '
           'Panel1
           '
           Me.Panel1.Controls.Add(Me.ChkAggiornamento)
           Me.Panel1.Controls.Add(Me.CmdEsci)
           Me.Panel1.Controls.Add(Me.Panel4)
           Me.Panel1.Controls.Add(Me.Panel3)
           Me.Panel1.Controls.Add(Me.Panel2)
           Me.Panel1.Controls.Add(Me.LblDiv)
           Me.Panel1.Controls.Add(Me.CmdStart)
           Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
           Me.Panel1.Location = New System.Drawing.Point(0, 382)
           Me.Panel1.Name = "Panel1"
           Me.Panel1.Size = New System.Drawing.Size(600, 72)
           Me.Panel1.TabIndex = 2
           '
           'ChkAggiornamento
           '
           Me.ChkAggiornamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.ChkAggiornamento.ForeColor = System.Drawing.Color.Red
           Me.ChkAggiornamento.Location = New System.Drawing.Point(144, 24)
           Me.ChkAggiornamento.Name = "ChkAggiornamento"
           Me.ChkAggiornamento.Size = New System.Drawing.Size(216, 24)
           Me.ChkAggiornamento.TabIndex = 7
           '
           'CmdEsci
           '
           Me.CmdEsci.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.CmdEsci.Location = New System.Drawing.Point(504, 24)
           Me.CmdEsci.Name = "CmdEsci"
           Me.CmdEsci.Size = New System.Drawing.Size(75, 30)
           Me.CmdEsci.TabIndex = 0
           '
           'Panel4
           '
           Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
           Me.Panel4.Location = New System.Drawing.Point(584, 11)
           Me.Panel4.Name = "Panel4"
           Me.Panel4.Size = New System.Drawing.Size(16, 53)
           Me.Panel4.TabIndex = 6
           '
           'Panel3
           '
           Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
           Me.Panel3.Location = New System.Drawing.Point(0, 64)
           Me.Panel3.Name = "Panel3"
           Me.Panel3.Size = New System.Drawing.Size(600, 8)
           Me.Panel3.TabIndex = 5
           '
           'Panel2
           '
           Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
           Me.Panel2.Location = New System.Drawing.Point(0, 3)
           Me.Panel2.Name = "Panel2"
           Me.Panel2.Size = New System.Drawing.Size(600, 8)
           Me.Panel2.TabIndex = 2
           '
           'LblDiv
           '
           Me.LblDiv.BackColor = System.Drawing.SystemColors.ControlText
           Me.LblDiv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
           Me.LblDiv.Dock = System.Windows.Forms.DockStyle.Top
           Me.LblDiv.Location = New System.Drawing.Point(0, 0)
           Me.LblDiv.Name = "LblDiv"
           Me.LblDiv.Size = New System.Drawing.Size(600, 3)
           Me.LblDiv.TabIndex = 0
           '
           'Frame2
           '
           Me.Frame2.Controls.Add(Me.TB1)
           Me.Frame2.Controls.Add(Me.Frame3)
           Me.Frame2.Controls.Add(Me.Panel10)
           Me.Frame2.Controls.Add(Me.Label2)
           Me.Frame2.Dock = System.Windows.Forms.DockStyle.Bottom
           Me.Frame2.Location = New System.Drawing.Point(0, 78)
           Me.Frame2.Name = "Frame2"
           Me.Frame2.Size = New System.Drawing.Size(600, 304)
           Me.Frame2.TabIndex = 1
           Me.Frame2.TabStop = False
           '
           'TB1
           '
           Me.TB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.TB1.ForeColor = System.Drawing.Color.Red
           Me.TB1.Location = New System.Drawing.Point(8, 80)
           Me.TB1.Multiline = True
           Me.TB1.Name = "TB1"
           Me.TB1.Size = New System.Drawing.Size(584, 152)
           Me.TB1.TabIndex = 7
           Me.TB1.Text = ""
           Me.TB1.Visible = False
           '
           'Frame3
           '
           Me.Frame3.Controls.Add(Me.Text1)
           Me.Frame3.Controls.Add(Me.Label1)
           Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
           Me.Frame3.Location = New System.Drawing.Point(3, 48)
           Me.Frame3.Name = "Frame3"
           Me.Frame3.Size = New System.Drawing.Size(594, 197)
           Me.Frame3.TabIndex = 6
           Me.Frame3.TabStop = False
           '
           'Text1
           '
           Me.Text1.Dock = System.Windows.Forms.DockStyle.Fill
           Me.Text1.Location = New System.Drawing.Point(3, 32)
           Me.Text1.Multiline = True
           Me.Text1.Name = "Text1"
           Me.Text1.Size = New System.Drawing.Size(588, 162)
           Me.Text1.TabIndex = 1
           Me.Text1.Text = ""
           '
           'Label1
           '
           Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
           Me.Label1.Location = New System.Drawing.Point(3, 16)
           Me.Label1.Name = "Label1"
           Me.Label1.Size = New System.Drawing.Size(588, 16)
           Me.Label1.TabIndex = 0
           Me.Label1.Text = "Label1"
           '
           'Panel10
           '
           Me.Panel10.Controls.Add(Me.ProgrBarBlocco)
           Me.Panel10.Controls.Add(Me.LblProgrBlocco)
           Me.Panel10.Controls.Add(Me.LblTempoProg)
           Me.Panel10.Dock = System.Windows.Forms.DockStyle.Bottom
           Me.Panel10.Location = New System.Drawing.Point(3, 245)
           Me.Panel10.Name = "Panel10"
           Me.Panel10.Size = New System.Drawing.Size(594, 56)
           Me.Panel10.TabIndex = 5
           '
           'ProgrBarBlocco
           '
           Me.ProgrBarBlocco.Dock = System.Windows.Forms.DockStyle.Top
           Me.ProgrBarBlocco.Location = New System.Drawing.Point(0, 32)
           Me.ProgrBarBlocco.Name = "ProgrBarBlocco"
           Me.ProgrBarBlocco.Size = New System.Drawing.Size(594, 23)
           Me.ProgrBarBlocco.TabIndex = 8
           '
           'LblProgrBlocco
           '
           Me.LblProgrBlocco.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
           Me.LblProgrBlocco.Dock = System.Windows.Forms.DockStyle.Top
           Me.LblProgrBlocco.Location = New System.Drawing.Point(0, 16)
           Me.LblProgrBlocco.Name = "LblProgrBlocco"
           Me.LblProgrBlocco.Size = New System.Drawing.Size(594, 16)
           Me.LblProgrBlocco.TabIndex = 7
           '
           'LblTempoProg
           '
           Me.LblTempoProg.Dock = System.Windows.Forms.DockStyle.Top
           Me.LblTempoProg.Location = New System.Drawing.Point(0, 0)
           Me.LblTempoProg.Name = "LblTempoProg"
           Me.LblTempoProg.Size = New System.Drawing.Size(594, 16)
           Me.LblTempoProg.TabIndex = 6
           Me.LblTempoProg.Text = "..."
           '
           'Label2
           '
           Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
           Me.Label2.Location = New System.Drawing.Point(3, 16)
           Me.Label2.Name = "Label2"
           Me.Label2.Size = New System.Drawing.Size(594, 32)
           Me.Label2.TabIndex = 0
           Me.Label2.Text = "Label2"
           '
           'UcSceltaCom1
           '
           Me.UcSceltaCom1.ablita485 = False
           Me.UcSceltaCom1.Dock = System.Windows.Forms.DockStyle.Top
           Me.UcSceltaCom1.Location = New System.Drawing.Point(0, 0)
           Me.UcSceltaCom1.Name = "UcSceltaCom1"
           Me.UcSceltaCom1.Size = New System.Drawing.Size(600, 160)
           Me.UcSceltaCom1.TabIndex = 4
           '
           'FrmProgWard
           '
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.ClientSize = New System.Drawing.Size(600, 454)
           Me.Controls.Add(Me.Frame2)
           Me.Controls.Add(Me.Panel1)
           Me.Controls.Add(Me.UcSceltaCom1)
           Me.Name = "FrmProgWard"
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
           Me.Text = "FrmProgWard00"
           Me.Panel1.ResumeLayout(False)
           Me.Frame2.ResumeLayout(False)
           Me.Frame3.ResumeLayout(False)
           Me.Panel10.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub

#End Region

End Class
