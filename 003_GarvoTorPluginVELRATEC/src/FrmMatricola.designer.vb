Partial Class FrmMatricola
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmdConferma As System.Windows.Forms.Button
    Friend WithEvents CmdAnnulla As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TxtMatr As System.Windows.Forms.TextBox
    Friend WithEvents LblMatr As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LblCodMagaz As System.Windows.Forms.Label
    Friend WithEvents TxtCodMagaz As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nella finestra del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LblCodMagaz = New System.Windows.Forms.Label()
        Me.TxtCodMagaz = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LblMatr = New System.Windows.Forms.Label()
        Me.TxtMatr = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.CmdConferma = New System.Windows.Forms.Button()
        Me.CmdAnnulla = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(312, 128)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LblCodMagaz)
        Me.Panel5.Controls.Add(Me.TxtCodMagaz)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(48, 64)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(264, 24)
        Me.Panel5.TabIndex = 3
        '
        'LblCodMagaz
        '
        Me.LblCodMagaz.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblCodMagaz.Location = New System.Drawing.Point(160, 0)
        Me.LblCodMagaz.Name = "LblCodMagaz"
        Me.LblCodMagaz.Size = New System.Drawing.Size(100, 24)
        Me.LblCodMagaz.TabIndex = 1
        Me.LblCodMagaz.Text = "Label1"
        Me.LblCodMagaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtCodMagaz
        '
        Me.TxtCodMagaz.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtCodMagaz.Location = New System.Drawing.Point(0, 0)
        Me.TxtCodMagaz.Name = "TxtCodMagaz"
        Me.TxtCodMagaz.Size = New System.Drawing.Size(160, 20)
        Me.TxtCodMagaz.TabIndex = 0
        Me.TxtCodMagaz.Text = ""
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblMatr)
        Me.Panel4.Controls.Add(Me.TxtMatr)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(48, 40)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(264, 24)
        Me.Panel4.TabIndex = 2
        '
        'LblMatr
        '
        Me.LblMatr.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblMatr.Location = New System.Drawing.Point(160, 0)
        Me.LblMatr.Name = "LblMatr"
        Me.LblMatr.Size = New System.Drawing.Size(100, 24)
        Me.LblMatr.TabIndex = 1
        Me.LblMatr.Text = "Label1"
        Me.LblMatr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMatr
        '
        Me.TxtMatr.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtMatr.Location = New System.Drawing.Point(0, 0)
        Me.TxtMatr.Name = "TxtMatr"
        Me.TxtMatr.Size = New System.Drawing.Size(160, 20)
        Me.TxtMatr.TabIndex = 0
        Me.TxtMatr.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(48, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(264, 40)
        Me.Panel2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(48, 128)
        Me.Panel3.TabIndex = 1
        '
        'CmdConferma
        '
        Me.CmdConferma.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdConferma.Location = New System.Drawing.Point(64, 144)
        Me.CmdConferma.Name = "CmdConferma"
        Me.CmdConferma.Size = New System.Drawing.Size(72, 32)
        Me.CmdConferma.TabIndex = 1
        Me.CmdConferma.Text = "Button1"
        '
        'CmdAnnulla
        '
        Me.CmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdAnnulla.Location = New System.Drawing.Point(168, 144)
        Me.CmdAnnulla.Name = "CmdAnnulla"
        Me.CmdAnnulla.Size = New System.Drawing.Size(72, 32)
        Me.CmdAnnulla.TabIndex = 2
        Me.CmdAnnulla.Text = "Button2"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(48, 96)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 16)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Incremento"
        '
        'FrmMatricola
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(312, 206)
        Me.Controls.Add(Me.CmdAnnulla)
        Me.Controls.Add(Me.CmdConferma)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmMatricola"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMatricola00"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
