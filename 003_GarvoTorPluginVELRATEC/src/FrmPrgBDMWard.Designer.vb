<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrgBDMWard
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

    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ProgrBarBlocco As System.Windows.Forms.ProgressBar
    Friend WithEvents TimProg As System.Windows.Forms.Timer
    Friend WithEvents TimConness As System.Windows.Forms.Timer
    Friend WithEvents LblDiv As System.Windows.Forms.Label
    Friend WithEvents CmdEsci As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSelezSeriali As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblTempoProg As System.Windows.Forms.Label
    Friend WithEvents LblProgrBlocco As System.Windows.Forms.Label
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents CmdStart As System.Windows.Forms.Button
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents LblCmbSer As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non utilizzare l'editor del codice per effettuare le modifiche.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TimProg = New System.Windows.Forms.Timer(Me.components)
        Me.TimConness = New System.Windows.Forms.Timer(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.CmdStart = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CmbSelezSeriali = New System.Windows.Forms.ComboBox()
        Me.LblCmbSer = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CmdEsci = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LblDiv = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.ProgrBarBlocco = New System.Windows.Forms.ProgressBar()
        Me.LblProgrBlocco = New System.Windows.Forms.Label()
        Me.LblTempoProg = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Frame1.SuspendLayout()
        Me.Panel5.SuspendLayout()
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
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.CmdStart)
        Me.Frame1.Controls.Add(Me.Panel9)
        Me.Frame1.Controls.Add(Me.Panel8)
        Me.Frame1.Controls.Add(Me.Panel7)
        Me.Frame1.Controls.Add(Me.Panel5)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(600, 112)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'CmdStart
        '
        Me.CmdStart.Dock = System.Windows.Forms.DockStyle.Right
        Me.CmdStart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdStart.Location = New System.Drawing.Point(469, 40)
        Me.CmdStart.Name = "CmdStart"
        Me.CmdStart.Size = New System.Drawing.Size(104, 45)
        Me.CmdStart.TabIndex = 1
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel9.Location = New System.Drawing.Point(573, 40)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(24, 45)
        Me.Panel9.TabIndex = 3
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(168, 85)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(429, 24)
        Me.Panel8.TabIndex = 2
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(168, 16)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(429, 24)
        Me.Panel7.TabIndex = 1
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.CmbSelezSeriali)
        Me.Panel5.Controls.Add(Me.LblCmbSer)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(3, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(165, 93)
        Me.Panel5.TabIndex = 0
        '
        'CmbSelezSeriali
        '
        Me.CmbSelezSeriali.Dock = System.Windows.Forms.DockStyle.Top
        Me.CmbSelezSeriali.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSelezSeriali.Location = New System.Drawing.Point(0, 40)
        Me.CmbSelezSeriali.Name = "CmbSelezSeriali"
        Me.CmbSelezSeriali.Size = New System.Drawing.Size(165, 21)
        Me.CmbSelezSeriali.TabIndex = 0
        '
        'LblCmbSer
        '
        Me.LblCmbSer.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblCmbSer.Location = New System.Drawing.Point(0, 24)
        Me.LblCmbSer.Name = "LblCmbSer"
        Me.LblCmbSer.Size = New System.Drawing.Size(165, 16)
        Me.LblCmbSer.TabIndex = 3
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(165, 24)
        Me.Panel6.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CmdEsci)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LblDiv)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 366)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(600, 48)
        Me.Panel1.TabIndex = 2
        '
        'CmdEsci
        '
        Me.CmdEsci.Dock = System.Windows.Forms.DockStyle.Right
        Me.CmdEsci.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdEsci.Location = New System.Drawing.Point(509, 10)
        Me.CmdEsci.Name = "CmdEsci"
        Me.CmdEsci.Size = New System.Drawing.Size(75, 30)
        Me.CmdEsci.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(584, 10)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(16, 30)
        Me.Panel4.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 40)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(600, 8)
        Me.Panel3.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 2)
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
        Me.LblDiv.Size = New System.Drawing.Size(600, 2)
        Me.LblDiv.TabIndex = 0
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Frame3)
        Me.Frame2.Controls.Add(Me.Panel10)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.Location = New System.Drawing.Point(0, 112)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(600, 254)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Text1)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Location = New System.Drawing.Point(3, 48)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(594, 147)
        Me.Frame3.TabIndex = 1
        Me.Frame3.TabStop = False
        '
        'Text1
        '
        Me.Text1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Text1.Location = New System.Drawing.Point(3, 32)
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(588, 112)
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
        Me.Panel10.Location = New System.Drawing.Point(3, 195)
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
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label2"
        '
        'FrmPrgBDMWard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 414)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmPrgBDMWard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmProgWard00"
        Me.Frame1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
