Partial Class FrmInfoCliente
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.
  'Non modificarla nell'editor del codice.
  Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents Panel4 As System.Windows.Forms.Panel
  Friend WithEvents TxtIntest As System.Windows.Forms.TextBox
  Friend WithEvents LblIntest As System.Windows.Forms.Label
  Friend WithEvents Panel5 As System.Windows.Forms.Panel
  Friend WithEvents Panel6 As System.Windows.Forms.Panel
  Friend WithEvents Panel7 As System.Windows.Forms.Panel
  Friend WithEvents Panel8 As System.Windows.Forms.Panel
  Friend WithEvents TxtNomCli As System.Windows.Forms.TextBox
  Friend WithEvents LblNomCli As System.Windows.Forms.Label
  Friend WithEvents TxTCodADHOC As System.Windows.Forms.TextBox
  Friend WithEvents LblCodADHOC As System.Windows.Forms.Label
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.Frame1 = New System.Windows.Forms.GroupBox
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.Panel8 = New System.Windows.Forms.Panel
    Me.LblCodADHOC = New System.Windows.Forms.Label
    Me.TxTCodADHOC = New System.Windows.Forms.TextBox
    Me.Panel7 = New System.Windows.Forms.Panel
    Me.Panel6 = New System.Windows.Forms.Panel
    Me.LblNomCli = New System.Windows.Forms.Label
    Me.TxtNomCli = New System.Windows.Forms.TextBox
    Me.Panel5 = New System.Windows.Forms.Panel
    Me.Panel4 = New System.Windows.Forms.Panel
    Me.LblIntest = New System.Windows.Forms.Label
    Me.TxtIntest = New System.Windows.Forms.TextBox
    Me.Panel3 = New System.Windows.Forms.Panel
    Me.Panel2 = New System.Windows.Forms.Panel
    Me.Frame1.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.Panel8.SuspendLayout()
    Me.Panel6.SuspendLayout()
    Me.Panel4.SuspendLayout()
    Me.SuspendLayout()
    '
    'Frame1
    '
    Me.Frame1.Controls.Add(Me.Panel1)
    Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Frame1.Location = New System.Drawing.Point(0, 0)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.Size = New System.Drawing.Size(496, 342)
    Me.Frame1.TabIndex = 0
    Me.Frame1.TabStop = False
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.Panel8)
    Me.Panel1.Controls.Add(Me.Panel7)
    Me.Panel1.Controls.Add(Me.Panel6)
    Me.Panel1.Controls.Add(Me.Panel5)
    Me.Panel1.Controls.Add(Me.Panel4)
    Me.Panel1.Controls.Add(Me.Panel3)
    Me.Panel1.Controls.Add(Me.Panel2)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel1.Location = New System.Drawing.Point(3, 16)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(461, 323)
    Me.Panel1.TabIndex = 0
    '
    'Panel8
    '
    Me.Panel8.Controls.Add(Me.LblCodADHOC)
    Me.Panel8.Controls.Add(Me.TxTCodADHOC)
    Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel8.Location = New System.Drawing.Point(8, 96)
    Me.Panel8.Name = "Panel8"
    Me.Panel8.Size = New System.Drawing.Size(453, 24)
    Me.Panel8.TabIndex = 3
    '
    'LblCodADHOC
    '
    Me.LblCodADHOC.Dock = System.Windows.Forms.DockStyle.Left
    Me.LblCodADHOC.Location = New System.Drawing.Point(280, 0)
    Me.LblCodADHOC.Name = "LblCodADHOC"
    Me.LblCodADHOC.Size = New System.Drawing.Size(144, 24)
    Me.LblCodADHOC.TabIndex = 13
    '
    'TxTCodADHOC
    '
    Me.TxTCodADHOC.Dock = System.Windows.Forms.DockStyle.Left
    Me.TxTCodADHOC.Location = New System.Drawing.Point(0, 0)
    Me.TxTCodADHOC.MaxLength = 8
    Me.TxTCodADHOC.Name = "TxTCodADHOC"
    Me.TxTCodADHOC.Size = New System.Drawing.Size(280, 20)
    Me.TxTCodADHOC.TabIndex = 1
    Me.TxTCodADHOC.Text = ""
    '
    'Panel7
    '
    Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel7.Location = New System.Drawing.Point(8, 80)
    Me.Panel7.Name = "Panel7"
    Me.Panel7.Size = New System.Drawing.Size(453, 16)
    Me.Panel7.TabIndex = 17
    '
    'Panel6
    '
    Me.Panel6.Controls.Add(Me.LblNomCli)
    Me.Panel6.Controls.Add(Me.TxtNomCli)
    Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel6.Location = New System.Drawing.Point(8, 56)
    Me.Panel6.Name = "Panel6"
    Me.Panel6.Size = New System.Drawing.Size(453, 24)
    Me.Panel6.TabIndex = 2
    '
    'LblNomCli
    '
    Me.LblNomCli.Dock = System.Windows.Forms.DockStyle.Left
    Me.LblNomCli.Location = New System.Drawing.Point(280, 0)
    Me.LblNomCli.Name = "LblNomCli"
    Me.LblNomCli.Size = New System.Drawing.Size(144, 24)
    Me.LblNomCli.TabIndex = 13
    '
    'TxtNomCli
    '
    Me.TxtNomCli.Dock = System.Windows.Forms.DockStyle.Left
    Me.TxtNomCli.Location = New System.Drawing.Point(0, 0)
    Me.TxtNomCli.MaxLength = 40
    Me.TxtNomCli.Name = "TxtNomCli"
    Me.TxtNomCli.Size = New System.Drawing.Size(280, 20)
    Me.TxtNomCli.TabIndex = 1
    Me.TxtNomCli.Text = ""
    '
    'Panel5
    '
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel5.Location = New System.Drawing.Point(8, 40)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(453, 16)
    Me.Panel5.TabIndex = 15
    '
    'Panel4
    '
    Me.Panel4.Controls.Add(Me.LblIntest)
    Me.Panel4.Controls.Add(Me.TxtIntest)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel4.Location = New System.Drawing.Point(8, 16)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(453, 24)
    Me.Panel4.TabIndex = 1
    '
    'LblIntest
    '
    Me.LblIntest.Dock = System.Windows.Forms.DockStyle.Left
    Me.LblIntest.Location = New System.Drawing.Point(280, 0)
    Me.LblIntest.Name = "LblIntest"
    Me.LblIntest.Size = New System.Drawing.Size(144, 24)
    Me.LblIntest.TabIndex = 11
    Me.LblIntest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxtIntest
    '
    Me.TxtIntest.Dock = System.Windows.Forms.DockStyle.Left
    Me.TxtIntest.Location = New System.Drawing.Point(0, 0)
    Me.TxtIntest.Name = "TxtIntest"
    Me.TxtIntest.Size = New System.Drawing.Size(280, 20)
    Me.TxtIntest.TabIndex = 1
    Me.TxtIntest.Text = ""
    '
    'Panel3
    '
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel3.Location = New System.Drawing.Point(0, 16)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(8, 307)
    Me.Panel3.TabIndex = 13
    '
    'Panel2
    '
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel2.Location = New System.Drawing.Point(0, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(461, 16)
    Me.Panel2.TabIndex = 12
    '
    'FrmInfoCliente
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(496, 342)
    Me.Controls.Add(Me.Frame1)
    Me.KeyPreview = True
    Me.Name = "FrmInfoCliente"
    Me.Text = "FrmInfoCliente00"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.Frame1.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.Panel8.ResumeLayout(False)
    Me.Panel6.ResumeLayout(False)
    Me.Panel4.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
