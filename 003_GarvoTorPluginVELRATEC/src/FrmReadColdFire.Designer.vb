Partial Class FrmReadColdFire
#Region "Windows Form Designer generated code "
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
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CmdStart As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents UcSceltaCom1 As GarvoTor.Plugin_VELRATEC.UcSceltaCom
    Friend WithEvents GBRead As System.Windows.Forms.GroupBox
    Friend WithEvents TxtParam As System.Windows.Forms.TextBox
    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.UcSceltaCom1 = New GarvoTor.Plugin_VELRATEC.UcSceltaCom
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.CmdStart = New System.Windows.Forms.Button
        Me.LblStatus = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.GBRead = New System.Windows.Forms.GroupBox
        Me.TxtParam = New System.Windows.Forms.TextBox
        Me.Frame1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GBRead.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.GBRead)
        Me.Frame1.Controls.Add(Me.UcSceltaCom1)
        Me.Frame1.Controls.Add(Me.Panel8)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(592, 422)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'UcSceltaCom1
        '
        Me.UcSceltaCom1.ablita485 = False
        Me.UcSceltaCom1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcSceltaCom1.Location = New System.Drawing.Point(3, 16)
        Me.UcSceltaCom1.Name = "UcSceltaCom1"
        Me.UcSceltaCom1.Size = New System.Drawing.Size(586, 168)
        Me.UcSceltaCom1.TabIndex = 3
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.CmdStart)
        Me.Panel8.Controls.Add(Me.LblStatus)
        Me.Panel8.Controls.Add(Me.CmdExit)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(3, 347)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(586, 72)
        Me.Panel8.TabIndex = 2
        '
        'CmdStart
        '
        Me.CmdStart.Location = New System.Drawing.Point(8, 32)
        Me.CmdStart.Name = "CmdStart"
        Me.CmdStart.Size = New System.Drawing.Size(75, 36)
        Me.CmdStart.TabIndex = 0
        Me.CmdStart.Text = "START..."
        '
        'LblStatus
        '
        Me.LblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblStatus.Location = New System.Drawing.Point(0, 0)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(582, 21)
        Me.LblStatus.TabIndex = 0
        Me.LblStatus.Text = "..."
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(496, 32)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(75, 36)
        Me.CmdExit.TabIndex = 0
        Me.CmdExit.Text = "exit"
        '
        'GBRead
        '
        Me.GBRead.Controls.Add(Me.TxtParam)
        Me.GBRead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GBRead.Location = New System.Drawing.Point(3, 184)
        Me.GBRead.Name = "GBRead"
        Me.GBRead.Size = New System.Drawing.Size(586, 163)
        Me.GBRead.TabIndex = 4
        Me.GBRead.TabStop = False
        '
        'TxtParam
        '
        Me.TxtParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtParam.Enabled = False
        Me.TxtParam.Location = New System.Drawing.Point(3, 16)
        Me.TxtParam.Multiline = True
        Me.TxtParam.Name = "TxtParam"
        Me.TxtParam.Size = New System.Drawing.Size(580, 144)
        Me.TxtParam.TabIndex = 0
        Me.TxtParam.Text = ""
        '
        'FrmReadColdFire
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 422)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmReadColdFire"
        Me.Text = "FrmReadColdFire00"
        Me.Frame1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.GBRead.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
