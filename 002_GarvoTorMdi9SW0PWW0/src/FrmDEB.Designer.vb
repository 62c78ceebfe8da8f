<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDEB
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtStato As System.Windows.Forms.TextBox
    Friend WithEvents CmdChiudi As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtStato = New System.Windows.Forms.TextBox
        Me.CmdChiudi = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.TxtStato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtStato.Multiline = True
        Me.TxtStato.ReadOnly = True
        Me.TxtStato.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtStato.WordWrap = False
        Me.TxtStato.Name = "TxtStato"
        Me.CmdChiudi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CmdChiudi.Name = "CmdChiudi"
        Me.CmdChiudi.Size = New System.Drawing.Size(600, 28)
        Me.ClientSize = New System.Drawing.Size(600, 360)
        Me.Controls.Add(Me.TxtStato)
        Me.Controls.Add(Me.CmdChiudi)
        Me.CancelButton = Me.CmdChiudi
        Me.Name = "FrmDEB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
