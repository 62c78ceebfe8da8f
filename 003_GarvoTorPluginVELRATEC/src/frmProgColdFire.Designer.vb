Partial Class FrmProgColdFire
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
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CmdStart As System.Windows.Forms.Button
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents ChkVerify As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents UcSceltaCom1 As GarvoTor.Plugin_VELRATEC.UcSceltaCom
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.UcSceltaCom1 = New GarvoTor.Plugin_VELRATEC.UcSceltaCom
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.CmdStart = New System.Windows.Forms.Button
        Me.LblStatus = New System.Windows.Forms.Label
        Me.ChkVerify = New System.Windows.Forms.CheckBox
        Me.CmdExit = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Frame1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.UcSceltaCom1)
        Me.Frame1.Controls.Add(Me.Panel8)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(699, 374)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'UcSceltaCom1
        '
        Me.UcSceltaCom1.ablita485 = False
        Me.UcSceltaCom1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcSceltaCom1.Location = New System.Drawing.Point(3, 18)
        Me.UcSceltaCom1.Name = "UcSceltaCom1"
        Me.UcSceltaCom1.Size = New System.Drawing.Size(693, 242)
        Me.UcSceltaCom1.TabIndex = 3
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.TextBox1)
        Me.Panel8.Controls.Add(Me.Button1)
        Me.Panel8.Controls.Add(Me.CmdStart)
        Me.Panel8.Controls.Add(Me.LblStatus)
        Me.Panel8.Controls.Add(Me.ChkVerify)
        Me.Panel8.Controls.Add(Me.CmdExit)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(3, 260)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(693, 111)
        Me.Panel8.TabIndex = 2
        '
        'CmdStart
        '
        Me.CmdStart.Location = New System.Drawing.Point(0, 65)
        Me.CmdStart.Name = "CmdStart"
        Me.CmdStart.Size = New System.Drawing.Size(90, 41)
        Me.CmdStart.TabIndex = 0
        Me.CmdStart.Text = "START..."
        '
        'LblStatus
        '
        Me.LblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblStatus.Location = New System.Drawing.Point(0, 0)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(689, 28)
        Me.LblStatus.TabIndex = 0
        Me.LblStatus.Text = "..."
        '
        'ChkVerify
        '
        Me.ChkVerify.Location = New System.Drawing.Point(96, 74)
        Me.ChkVerify.Name = "ChkVerify"
        Me.ChkVerify.Size = New System.Drawing.Size(317, 18)
        Me.ChkVerify.TabIndex = 4
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(595, 65)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 37)
        Me.CmdExit.TabIndex = 0
        Me.CmdExit.Text = "exit"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(176, 40)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 32)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Start Lista....."
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(304, 40)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(216, 22)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Text = "0,1,2,3,4,5"
        '
        'FrmProgColdFire
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(699, 374)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmProgColdFire"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmProgColdFire00"
        Me.Frame1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
