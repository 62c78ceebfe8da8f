<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmListaMenu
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
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents LstAzMenu As System.Windows.Forms.ListBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdAnnulla As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.CmdAnnulla = New System.Windows.Forms.Button()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.LstAzMenu = New System.Windows.Forms.ListBox()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.CmdAnnulla)
        Me.Frame1.Controls.Add(Me.CmdOK)
        Me.Frame1.Controls.Add(Me.LstAzMenu)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(320, 326)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'CmdAnnulla
        '
        Me.CmdAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdAnnulla.Location = New System.Drawing.Point(176, 280)
        Me.CmdAnnulla.Name = "CmdAnnulla"
        Me.CmdAnnulla.Size = New System.Drawing.Size(80, 40)
        Me.CmdAnnulla.TabIndex = 2
        Me.CmdAnnulla.Text = "Button2"
        '
        'CmdOK
        '
        Me.CmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdOK.Location = New System.Drawing.Point(64, 280)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(80, 40)
        Me.CmdOK.TabIndex = 1
        Me.CmdOK.Text = "Button1"
        '
        'LstAzMenu
        '
        Me.LstAzMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.LstAzMenu.Location = New System.Drawing.Point(3, 16)
        Me.LstAzMenu.Name = "LstAzMenu"
        Me.LstAzMenu.Size = New System.Drawing.Size(314, 251)
        Me.LstAzMenu.TabIndex = 0
        '
        'FrmListaMenu
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 326)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmListaMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmListaMenu00"
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
