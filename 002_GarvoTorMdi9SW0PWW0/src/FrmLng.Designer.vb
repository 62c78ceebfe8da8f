<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLng
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbLingua As System.Windows.Forms.ComboBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmbLingua = New System.Windows.Forms.ComboBox
        Me.CmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 20)
        Me.Label1.Text = "Language"
        '
        'CmbLingua
        '
        Me.CmbLingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLingua.Location = New System.Drawing.Point(12, 36)
        Me.CmbLingua.Name = "CmbLingua"
        Me.CmbLingua.Size = New System.Drawing.Size(160, 21)
        Me.CmbLingua.TabIndex = 0
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(184, 34)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(88, 25)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Text = "OK"
        '
        'FrmLng
        '
        Me.AcceptButton = Me.CmdOK
        Me.ClientSize = New System.Drawing.Size(286, 72)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbLingua)
        Me.Controls.Add(Me.CmdOK)
        Me.Name = "FrmLng"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Language"
        Me.ResumeLayout(False)
    End Sub
End Class
