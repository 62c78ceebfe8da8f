<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIndiceTabella
    Inherits System.Windows.Forms.Form

    Friend WithEvents LstCassetti As System.Windows.Forms.ListBox
    Friend WithEvents CmdChiudi As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LstCassetti = New System.Windows.Forms.ListBox
        Me.CmdChiudi = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.LstCassetti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstCassetti.Name = "LstCassetti"
        Me.CmdChiudi.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CmdChiudi.Name = "CmdChiudi"
        Me.CmdChiudi.Size = New System.Drawing.Size(420, 28)
        Me.ClientSize = New System.Drawing.Size(420, 260)
        Me.Controls.Add(Me.LstCassetti)
        Me.Controls.Add(Me.CmdChiudi)
        Me.CancelButton = Me.CmdChiudi
        Me.Name = "FrmIndiceTabella"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub
End Class
