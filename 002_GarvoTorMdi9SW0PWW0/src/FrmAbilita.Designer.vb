<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAbilita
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LblNomeUt As System.Windows.Forms.Label
    Friend WithEvents LblCodAbil As System.Windows.Forms.Label
    Friend WithEvents TxtCodAbil As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents CmdEsci As System.Windows.Forms.Button
    Friend WithEvents CmdControlla As System.Windows.Forms.Button
    Friend WithEvents panel100 As System.Windows.Forms.Panel
    Friend WithEvents TxtNomeUt As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmAbilita))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LblNomeUt = New System.Windows.Forms.Label
        Me.panel100 = New System.Windows.Forms.Panel
        Me.TxtNomeUt = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LblCodAbil = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.TxtCodAbil = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.CmdControlla = New System.Windows.Forms.Button
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.CmdEsci = New System.Windows.Forms.Button
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel3.SuspendLayout()
        Me.panel100.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(8, 253)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(8, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(303, 16)
        Me.Panel2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LblNomeUt)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(8, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(303, 24)
        Me.Panel3.TabIndex = 1
        '
        'LblNomeUt
        '
        Me.LblNomeUt.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblNomeUt.Location = New System.Drawing.Point(0, 0)
        Me.LblNomeUt.Name = "LblNomeUt"
        Me.LblNomeUt.Size = New System.Drawing.Size(168, 24)
        Me.LblNomeUt.TabIndex = 0
        Me.LblNomeUt.Text = "Label1"
        Me.LblNomeUt.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'panel100
        '
        Me.panel100.Controls.Add(Me.TxtNomeUt)
        Me.panel100.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel100.Location = New System.Drawing.Point(8, 40)
        Me.panel100.Name = "panel100"
        Me.panel100.Size = New System.Drawing.Size(303, 24)
        Me.panel100.TabIndex = 2
        '
        'TxtNomeUt
        '
        Me.TxtNomeUt.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtNomeUt.Location = New System.Drawing.Point(0, 0)
        Me.TxtNomeUt.Name = "TxtNomeUt"
        Me.TxtNomeUt.Size = New System.Drawing.Size(168, 20)
        Me.TxtNomeUt.TabIndex = 0
        Me.TxtNomeUt.Text = ""
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(8, 64)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(303, 8)
        Me.Panel5.TabIndex = 4
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LblCodAbil)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(8, 72)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(303, 24)
        Me.Panel6.TabIndex = 3
        '
        'LblCodAbil
        '
        Me.LblCodAbil.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblCodAbil.Location = New System.Drawing.Point(0, 0)
        Me.LblCodAbil.Name = "LblCodAbil"
        Me.LblCodAbil.Size = New System.Drawing.Size(168, 24)
        Me.LblCodAbil.TabIndex = 0
        Me.LblCodAbil.Text = "Label2"
        Me.LblCodAbil.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.TxtCodAbil)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(8, 96)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(303, 24)
        Me.Panel7.TabIndex = 4
        '
        'TxtCodAbil
        '
        Me.TxtCodAbil.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtCodAbil.Location = New System.Drawing.Point(0, 0)
        Me.TxtCodAbil.Name = "TxtCodAbil"
        Me.TxtCodAbil.Size = New System.Drawing.Size(168, 20)
        Me.TxtCodAbil.TabIndex = 0
        Me.TxtCodAbil.Text = ""
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(8, 245)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(303, 8)
        Me.Panel8.TabIndex = 7
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Panel13)
        Me.Panel9.Controls.Add(Me.Panel12)
        Me.Panel9.Controls.Add(Me.Panel11)
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel9.Location = New System.Drawing.Point(8, 205)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(303, 40)
        Me.Panel9.TabIndex = 6
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.CmdControlla)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel13.Location = New System.Drawing.Point(24, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(88, 40)
        Me.Panel13.TabIndex = 3
        '
        'CmdControlla
        '
        Me.CmdControlla.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdControlla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdControlla.Location = New System.Drawing.Point(0, 0)
        Me.CmdControlla.Name = "CmdControlla"
        Me.CmdControlla.Size = New System.Drawing.Size(88, 40)
        Me.CmdControlla.TabIndex = 0
        Me.CmdControlla.Text = "Button2"
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(24, 40)
        Me.Panel12.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.CmdEsci)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel11.Location = New System.Drawing.Point(183, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(88, 40)
        Me.Panel11.TabIndex = 1
        '
        'CmdEsci
        '
        Me.CmdEsci.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdEsci.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdEsci.Location = New System.Drawing.Point(0, 0)
        Me.CmdEsci.Name = "CmdEsci"
        Me.CmdEsci.Size = New System.Drawing.Size(88, 40)
        Me.CmdEsci.TabIndex = 0
        Me.CmdEsci.Text = "Button1"
        '
        'Panel10
        '
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel10.Location = New System.Drawing.Point(271, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(32, 40)
        Me.Panel10.TabIndex = 1
        '
        'FrmAbilita
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(311, 253)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.panel100)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmAbilita"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmAbilita"
        Me.Panel3.ResumeLayout(False)
        Me.panel100.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
