<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmApparato
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblApparato As System.Windows.Forms.Label
    Friend WithEvents LblApparatoVal As System.Windows.Forms.Label
    Friend WithEvents LblCom As System.Windows.Forms.Label
    Friend WithEvents LblComVal As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblApparato = New System.Windows.Forms.Label
        Me.LblApparatoVal = New System.Windows.Forms.Label
        Me.LblCom = New System.Windows.Forms.Label
        Me.LblComVal = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.LblApparato.Location = New System.Drawing.Point(16, 16)
        Me.LblApparato.Size = New System.Drawing.Size(160, 20)
        Me.LblApparato.Name = "LblApparato"
        Me.LblApparatoVal.Location = New System.Drawing.Point(180, 16)
        Me.LblApparatoVal.Size = New System.Drawing.Size(160, 20)
        Me.LblApparatoVal.Name = "LblApparatoVal"
        Me.LblApparatoVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LblCom.Location = New System.Drawing.Point(16, 44)
        Me.LblCom.Size = New System.Drawing.Size(160, 20)
        Me.LblCom.Name = "LblCom"
        Me.LblComVal.Location = New System.Drawing.Point(180, 44)
        Me.LblComVal.Size = New System.Drawing.Size(160, 20)
        Me.LblComVal.Name = "LblComVal"
        Me.LblComVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ClientSize = New System.Drawing.Size(360, 80)
        Me.Controls.Add(Me.LblApparato)
        Me.Controls.Add(Me.LblApparatoVal)
        Me.Controls.Add(Me.LblCom)
        Me.Controls.Add(Me.LblComVal)
        Me.Name = "FrmApparato"
        Me.ResumeLayout(False)
    End Sub
End Class
