<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblProdotto As System.Windows.Forms.Label
    Friend WithEvents LblVersione As System.Windows.Forms.Label
    Friend WithEvents LblDescrizione As System.Windows.Forms.Label
    Friend WithEvents LblCopyright As System.Windows.Forms.Label
    Friend WithEvents CmdOK As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblProdotto = New System.Windows.Forms.Label
        Me.LblVersione = New System.Windows.Forms.Label
        Me.LblDescrizione = New System.Windows.Forms.Label
        Me.LblCopyright = New System.Windows.Forms.Label
        Me.CmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.LblProdotto.Location = New System.Drawing.Point(16, 16)
        Me.LblProdotto.Size = New System.Drawing.Size(328, 28)
        Me.LblProdotto.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LblProdotto.Name = "LblProdotto"
        Me.LblVersione.Location = New System.Drawing.Point(16, 50)
        Me.LblVersione.Size = New System.Drawing.Size(328, 20)
        Me.LblVersione.Name = "LblVersione"
        Me.LblDescrizione.Location = New System.Drawing.Point(16, 74)
        Me.LblDescrizione.Size = New System.Drawing.Size(328, 36)
        Me.LblDescrizione.Name = "LblDescrizione"
        Me.LblCopyright.Location = New System.Drawing.Point(16, 114)
        Me.LblCopyright.Size = New System.Drawing.Size(328, 20)
        Me.LblCopyright.Name = "LblCopyright"
        Me.CmdOK.Location = New System.Drawing.Point(256, 142)
        Me.CmdOK.Size = New System.Drawing.Size(88, 25)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.TabIndex = 0
        Me.AcceptButton = Me.CmdOK
        Me.CancelButton = Me.CmdOK
        Me.ClientSize = New System.Drawing.Size(360, 180)
        Me.Controls.Add(Me.LblProdotto)
        Me.Controls.Add(Me.LblVersione)
        Me.Controls.Add(Me.LblDescrizione)
        Me.Controls.Add(Me.LblCopyright)
        Me.Controls.Add(Me.CmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
