Partial Class FrmReadColdFire
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del meodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmReadColdFire))
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.GBRead = New System.Windows.Forms.GroupBox
        Me.TxtParam = New System.Windows.Forms.TextBox
        Me.UcSceltaCom1 = New UcSceltaCom
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.CmdStart = New System.Windows.Forms.Button
        Me.LblStatus = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Frame1.SuspendLayout()
        Me.GBRead.SuspendLayout()
        Me.Panel8.SuspendLayout()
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
        Me.Frame1.Size = New System.Drawing.Size(592, 446)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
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
        Me.Panel8.Controls.Add(Me.ProgressBar1)
        Me.Panel8.Controls.Add(Me.CmdStart)
        Me.Panel8.Controls.Add(Me.LblStatus)
        Me.Panel8.Controls.Add(Me.CmdExit)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(3, 347)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(586, 96)
        Me.Panel8.TabIndex = 2
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 78)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(582, 14)
        Me.ProgressBar1.TabIndex = 5
        Me.ProgressBar1.Visible = False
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
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'FrmReadColdFire
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 446)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmReadColdFire"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmReadColdFire00"
        Me.Frame1.ResumeLayout(False)
        Me.GBRead.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CmdStart As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents UcSceltaCom1 As UcSceltaCom
    Friend WithEvents GBRead As System.Windows.Forms.GroupBox
    Friend WithEvents TxtParam As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
