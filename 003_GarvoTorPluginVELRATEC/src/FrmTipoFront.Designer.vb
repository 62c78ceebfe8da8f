<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTipoFront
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Front1 As GarvoTor.Plugin_VELRATEC.UcFrontale

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdESCI As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Front1 = New GarvoTor.Plugin_VELRATEC.UcFrontale
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdESCI = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.List1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 152)
        Me.Panel1.TabIndex = 0
        '
        'List1
        '
        Me.List1.Dock = System.Windows.Forms.DockStyle.Left
        Me.List1.Location = New System.Drawing.Point(0, 0)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(120, 147)
        Me.List1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        '
        'Front1
        '
        Me.Front1.AllPuls = True
        Me.Front1.BackColor = System.Drawing.SystemColors.Control
        Me.Front1.Enable = True
        Me.Front1.ImageVisible = False
        Me.Front1.Location = New System.Drawing.Point(0, 0)
        Me.Front1.Name = "Front1"
        Me.Front1.Size = New System.Drawing.Size(432, 112)
        Me.Front1.TabIndex = 0
        '
        'CmdOK
        '
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdOK.Location = New System.Drawing.Point(88, 296)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(88, 32)
        Me.CmdOK.TabIndex = 2
        Me.CmdOK.Text = "Button1"
        '
        'CmdESCI
        '
        Me.CmdESCI.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdESCI.Location = New System.Drawing.Point(224, 296)
        Me.CmdESCI.Name = "CmdESCI"
        Me.CmdESCI.Size = New System.Drawing.Size(88, 32)
        Me.CmdESCI.TabIndex = 3
        Me.CmdESCI.Text = "Button2"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Front1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 168)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(432, 120)
        Me.Panel2.TabIndex = 4
        '
        'FrmTipoFront
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(432, 334)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.CmdESCI)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmTipoFront"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmTipoFront00"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
