<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImpostGen
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblApparato As System.Windows.Forms.Label
    Friend WithEvents CmbApparato As System.Windows.Forms.ComboBox
    Friend WithEvents ChkUltimoPlugIn As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblApparato = New System.Windows.Forms.Label
        Me.CmbApparato = New System.Windows.Forms.ComboBox
        Me.ChkUltimoPlugIn = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'LblApparato
        '
        Me.LblApparato.Location = New System.Drawing.Point(16, 16)
        Me.LblApparato.Name = "LblApparato"
        Me.LblApparato.Size = New System.Drawing.Size(184, 20)
        '
        'CmbApparato
        '
        Me.CmbApparato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbApparato.Location = New System.Drawing.Point(16, 40)
        Me.CmbApparato.Name = "CmbApparato"
        Me.CmbApparato.Size = New System.Drawing.Size(184, 21)
        Me.CmbApparato.TabIndex = 0
        '
        'ChkUltimoPlugIn
        '
        Me.ChkUltimoPlugIn.Location = New System.Drawing.Point(16, 76)
        Me.ChkUltimoPlugIn.Name = "ChkUltimoPlugIn"
        Me.ChkUltimoPlugIn.Size = New System.Drawing.Size(360, 24)
        Me.ChkUltimoPlugIn.TabIndex = 1
        '
        'FrmImpostGen
        '
        Me.ClientSize = New System.Drawing.Size(400, 120)
        Me.Controls.Add(Me.LblApparato)
        Me.Controls.Add(Me.CmbApparato)
        Me.Controls.Add(Me.ChkUltimoPlugIn)
        Me.Name = "FrmImpostGen"
        Me.ResumeLayout(False)
    End Sub
End Class
