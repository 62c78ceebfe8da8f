<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSplashStart
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblTitolo As System.Windows.Forms.Label
    Friend WithEvents Text1 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblTitolo = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'LblTitolo
        '
        Me.LblTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.LblTitolo.Name = "LblTitolo"
        Me.LblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Text1
        '
        Me.Text1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Text1.ReadOnly = True
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Name = "Text1"
        Me.Text1.TabStop = False
        '
        'FrmSplashStart
        '
        Me.ClientSize = New System.Drawing.Size(440, 150)
        Me.Controls.Add(Me.LblTitolo)
        Me.Controls.Add(Me.Text1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.Name = "FrmSplashStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
