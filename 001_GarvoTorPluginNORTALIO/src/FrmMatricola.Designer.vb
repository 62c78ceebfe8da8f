<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMatricola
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LblCodMagaz = New System.Windows.Forms.Label
        Me.TxtCodMagaz = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.LblMatr = New System.Windows.Forms.Label
        Me.TxtCode = New System.Windows.Forms.TextBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.TxtGr = New System.Windows.Forms.TextBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TxtApp = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CmdConferma = New System.Windows.Forms.Button
        Me.CmdAnnulla = New System.Windows.Forms.Button
        Me.LblM2 = New System.Windows.Forms.Label
        Me.LblM1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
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
        Me.Panel1.Size = New System.Drawing.Size(518, 148)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LblCodMagaz)
        Me.Panel5.Controls.Add(Me.TxtCodMagaz)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(58, 74)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(460, 28)
        Me.Panel5.TabIndex = 3
        '
        'LblCodMagaz
        '
        Me.LblCodMagaz.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblCodMagaz.Location = New System.Drawing.Point(192, 0)
        Me.LblCodMagaz.Name = "LblCodMagaz"
        Me.LblCodMagaz.Size = New System.Drawing.Size(120, 28)
        Me.LblCodMagaz.TabIndex = 1
        Me.LblCodMagaz.Text = "Label1"
        Me.LblCodMagaz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtCodMagaz
        '
        Me.TxtCodMagaz.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtCodMagaz.Location = New System.Drawing.Point(0, 0)
        Me.TxtCodMagaz.Name = "TxtCodMagaz"
        Me.TxtCodMagaz.Size = New System.Drawing.Size(192, 22)
        Me.TxtCodMagaz.TabIndex = 0
        Me.TxtCodMagaz.Text = ""
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblMatr)
        Me.Panel4.Controls.Add(Me.TxtCode)
        Me.Panel4.Controls.Add(Me.Panel7)
        Me.Panel4.Controls.Add(Me.TxtGr)
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.TxtApp)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(58, 46)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(460, 28)
        Me.Panel4.TabIndex = 2
        '
        'LblMatr
        '
        Me.LblMatr.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblMatr.Location = New System.Drawing.Point(280, 0)
        Me.LblMatr.Name = "LblMatr"
        Me.LblMatr.Size = New System.Drawing.Size(120, 28)
        Me.LblMatr.TabIndex = 5
        Me.LblMatr.Text = "Label1"
        Me.LblMatr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtCode
        '
        Me.TxtCode.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtCode.Location = New System.Drawing.Point(184, 0)
        Me.TxtCode.Name = "TxtCode"
        Me.TxtCode.Size = New System.Drawing.Size(96, 22)
        Me.TxtCode.TabIndex = 4
        Me.TxtCode.Text = ""
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.LblM2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(156, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(28, 28)
        Me.Panel7.TabIndex = 3
        '
        'TxtGr
        '
        Me.TxtGr.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtGr.Location = New System.Drawing.Point(128, 0)
        Me.TxtGr.Name = "TxtGr"
        Me.TxtGr.Size = New System.Drawing.Size(28, 22)
        Me.TxtGr.TabIndex = 2
        Me.TxtGr.Text = ""
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LblM1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(104, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(24, 28)
        Me.Panel6.TabIndex = 1
        '
        'TxtApp
        '
        Me.TxtApp.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtApp.Location = New System.Drawing.Point(0, 0)
        Me.TxtApp.Name = "TxtApp"
        Me.TxtApp.Size = New System.Drawing.Size(104, 22)
        Me.TxtApp.TabIndex = 0
        Me.TxtApp.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(58, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(460, 46)
        Me.Panel2.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(58, 148)
        Me.Panel3.TabIndex = 1
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(58, 111)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(144, 18)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Incremento"
        '
        'CmdConferma
        '
        Me.CmdConferma.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdConferma.Location = New System.Drawing.Point(77, 166)
        Me.CmdConferma.Name = "CmdConferma"
        Me.CmdConferma.Size = New System.Drawing.Size(86, 37)
        Me.CmdConferma.TabIndex = 1
        Me.CmdConferma.Text = "Button1"
        '
        'CmdAnnulla
        '
        Me.CmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdAnnulla.Location = New System.Drawing.Point(202, 166)
        Me.CmdAnnulla.Name = "CmdAnnulla"
        Me.CmdAnnulla.Size = New System.Drawing.Size(86, 37)
        Me.CmdAnnulla.TabIndex = 2
        Me.CmdAnnulla.Text = "Button2"
        '
        'LblM2
        '
        Me.LblM2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblM2.Location = New System.Drawing.Point(0, 0)
        Me.LblM2.Name = "LblM2"
        Me.LblM2.Size = New System.Drawing.Size(28, 28)
        Me.LblM2.TabIndex = 0
        Me.LblM2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblM1
        '
        Me.LblM1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblM1.Location = New System.Drawing.Point(0, 0)
        Me.LblM1.Name = "LblM1"
        Me.LblM1.Size = New System.Drawing.Size(24, 28)
        Me.LblM1.TabIndex = 1
        Me.LblM1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmMatricola
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(518, 237)
        Me.Controls.Add(Me.CmdAnnulla)
        Me.Controls.Add(Me.CmdConferma)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmMatricola"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMatricola00"
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CmdConferma As System.Windows.Forms.Button
    Friend WithEvents CmdAnnulla As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LblCodMagaz As System.Windows.Forms.Label
    Friend WithEvents TxtCodMagaz As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TxtCode As System.Windows.Forms.TextBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents LblMatr As System.Windows.Forms.Label
    Friend WithEvents TxtGr As System.Windows.Forms.TextBox
    Friend WithEvents TxtApp As System.Windows.Forms.TextBox
    Friend WithEvents LblM2 As System.Windows.Forms.Label
    Friend WithEvents LblM1 As System.Windows.Forms.Label
End Class
