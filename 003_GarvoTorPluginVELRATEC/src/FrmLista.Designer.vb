<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmLista
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdAnnulla As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.CmdAnnulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'List1
        '
        Me.List1.Dock = System.Windows.Forms.DockStyle.Top
        Me.List1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.Location = New System.Drawing.Point(0, 0)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(292, 160)
        Me.List1.TabIndex = 0
        '
        'CmdOK
        '
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdOK.Location = New System.Drawing.Point(56, 168)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(75, 32)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Text = "Conferma"
        '
        'CmdAnnulla
        '
        Me.CmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdAnnulla.Location = New System.Drawing.Point(160, 168)
        Me.CmdAnnulla.Name = "CmdAnnulla"
        Me.CmdAnnulla.Size = New System.Drawing.Size(75, 32)
        Me.CmdAnnulla.TabIndex = 2
        Me.CmdAnnulla.Text = "Annulla"
        '
        'FrmLista
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 206)
        Me.Controls.Add(Me.CmdAnnulla)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.List1)
        Me.Name = "FrmLista"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmLista00"
        Me.ResumeLayout(False)

    End Sub

End Class
