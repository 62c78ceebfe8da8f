Partial Public Class FrmSelezEv
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    Friend WithEvents FrameTypeEv As System.Windows.Forms.GroupBox
    Friend WithEvents CmdEvAz As System.Windows.Forms.RadioButton
    Friend WithEvents CmdEvTast As System.Windows.Forms.RadioButton
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FrameTypeEv = New System.Windows.Forms.GroupBox
        Me.CmdOK = New System.Windows.Forms.Button
        Me.CmdEvTast = New System.Windows.Forms.RadioButton
        Me.CmdEvAz = New System.Windows.Forms.RadioButton
        Me.FrameTypeEv.SuspendLayout()
        Me.SuspendLayout()
        '
        'FrameTypeEv
        '
        Me.FrameTypeEv.Controls.Add(Me.CmdOK)
        Me.FrameTypeEv.Controls.Add(Me.CmdEvTast)
        Me.FrameTypeEv.Controls.Add(Me.CmdEvAz)
        Me.FrameTypeEv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameTypeEv.Location = New System.Drawing.Point(0, 0)
        Me.FrameTypeEv.Name = "FrameTypeEv"
        Me.FrameTypeEv.Size = New System.Drawing.Size(248, 142)
        Me.FrameTypeEv.TabIndex = 0
        Me.FrameTypeEv.TabStop = False
        '
        'CmdOK
        '
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdOK.Location = New System.Drawing.Point(128, 104)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(96, 32)
        Me.CmdOK.TabIndex = 2
        '
        'CmdEvTast
        '
        Me.CmdEvTast.Location = New System.Drawing.Point(24, 64)
        Me.CmdEvTast.Name = "CmdEvTast"
        Me.CmdEvTast.Size = New System.Drawing.Size(200, 24)
        Me.CmdEvTast.TabIndex = 1
        '
        'CmdEvAz
        '
        Me.CmdEvAz.Location = New System.Drawing.Point(24, 32)
        Me.CmdEvAz.Name = "CmdEvAz"
        Me.CmdEvAz.Size = New System.Drawing.Size(200, 24)
        Me.CmdEvAz.TabIndex = 0
        '
        'FrmSelezEv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(248, 142)
        Me.Controls.Add(Me.FrameTypeEv)
        Me.Name = "FrmSelezEv"
        Me.FrameTypeEv.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
