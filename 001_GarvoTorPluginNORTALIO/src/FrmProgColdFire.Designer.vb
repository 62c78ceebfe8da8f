Partial Class FrmProgColdFire
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CmdStart As System.Windows.Forms.Button
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents ChkVerify As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents UcSceltaCom1 As GarvoTor.Plugin_NORTALIO.UcSceltaCom
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonExportS19 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata tramite Windows Form Designer.  
    'Non modificarla tramite l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmProgColdFire))
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.UcSceltaCom1 = New GarvoTor.Plugin_NORTALIO.UcSceltaCom
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.ButtonExportS19 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.CmdStart = New System.Windows.Forms.Button
        Me.LblStatus = New System.Windows.Forms.Label
        Me.ChkVerify = New System.Windows.Forms.CheckBox
        Me.CmdExit = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Frame1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.UcSceltaCom1)
        Me.Frame1.Controls.Add(Me.Panel8)
        Me.Frame1.Controls.Add(Me.ProgressBar1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(581, 323)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'UcSceltaCom1
        '
        Me.UcSceltaCom1.ablita485 = False
        Me.UcSceltaCom1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcSceltaCom1.Location = New System.Drawing.Point(3, 16)
        Me.UcSceltaCom1.Name = "UcSceltaCom1"
        Me.UcSceltaCom1.Size = New System.Drawing.Size(575, 186)
        Me.UcSceltaCom1.TabIndex = 3
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.ButtonExportS19)
        Me.Panel8.Controls.Add(Me.TextBox1)
        Me.Panel8.Controls.Add(Me.Button1)
        Me.Panel8.Controls.Add(Me.CmdStart)
        Me.Panel8.Controls.Add(Me.LblStatus)
        Me.Panel8.Controls.Add(Me.ChkVerify)
        Me.Panel8.Controls.Add(Me.CmdExit)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(3, 202)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(575, 104)
        Me.Panel8.TabIndex = 2
        '
        'ButtonExportS19
        '
        Me.ButtonExportS19.Location = New System.Drawing.Point(160, 42)
        Me.ButtonExportS19.Name = "ButtonExportS19"
        Me.ButtonExportS19.Size = New System.Drawing.Size(127, 35)
        Me.ButtonExportS19.TabIndex = 7
        Me.ButtonExportS19.Text = "Export Compiled S19"
        Me.ButtonExportS19.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(313, 69)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(180, 20)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Text = "0,1,2,3,4,5"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(313, 49)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 20)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Start Lista....."
        '
        'CmdStart
        '
        Me.CmdStart.Location = New System.Drawing.Point(0, 42)
        Me.CmdStart.Name = "CmdStart"
        Me.CmdStart.Size = New System.Drawing.Size(75, 35)
        Me.CmdStart.TabIndex = 0
        Me.CmdStart.Text = "START..."
        '
        'LblStatus
        '
        Me.LblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblStatus.Location = New System.Drawing.Point(0, 0)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(571, 24)
        Me.LblStatus.TabIndex = 0
        Me.LblStatus.Text = "..."
        '
        'ChkVerify
        '
        Me.ChkVerify.Location = New System.Drawing.Point(0, 76)
        Me.ChkVerify.Name = "ChkVerify"
        Me.ChkVerify.Size = New System.Drawing.Size(264, 16)
        Me.ChkVerify.TabIndex = 4
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(496, 56)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(75, 32)
        Me.CmdExit.TabIndex = 0
        Me.CmdExit.Text = "exit"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 306)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(575, 14)
        Me.ProgressBar1.TabIndex = 4
        Me.ProgressBar1.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'GroupBox1
        '
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(572, 56)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'FrmProgColdFire
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(581, 323)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmProgColdFire"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmProgColdFire00"
        Me.Frame1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
