Partial Public Class FrmMsgBoxPlus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Cmd2 As System.Windows.Forms.Button
    Friend WithEvents Cmd1 As System.Windows.Forms.Button
    Friend WithEvents Frame1 As System.Windows.Forms.Panel
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmMsgBoxPlus))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Frame1 = New System.Windows.Forms.Panel
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Cmd2 = New System.Windows.Forms.Button
        Me.Cmd1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(336, 100)
        Me.Frame1.TabIndex = 3
        '
        'Text1
        '
        Me.Text1.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Text1.Location = New System.Drawing.Point(48, 0)
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(288, 100)
        Me.Text1.TabIndex = 0
        Me.Text1.Text = "TextBox1"
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Image1
        '
        Me.Image1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Image1.Location = New System.Drawing.Point(0, 0)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(48, 100)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Image1.TabIndex = 5
        Me.Image1.TabStop = False
        '
        'Cmd2
        '
        Me.Cmd2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cmd2.Location = New System.Drawing.Point(184, 144)
        Me.Cmd2.Name = "Cmd2"
        Me.Cmd2.Size = New System.Drawing.Size(88, 24)
        Me.Cmd2.TabIndex = 2
        Me.Cmd2.Text = "Button2"
        '
        'Cmd1
        '
        Me.Cmd1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cmd1.Location = New System.Drawing.Point(64, 144)
        Me.Cmd1.Name = "Cmd1"
        Me.Cmd1.Size = New System.Drawing.Size(88, 24)
        Me.Cmd1.TabIndex = 1
        Me.Cmd1.Text = "Button1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Check1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 100)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(336, 32)
        Me.Panel1.TabIndex = 0
        '
        'Check1
        '
        Me.Check1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Check1.Location = New System.Drawing.Point(48, 0)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(240, 32)
        Me.Check1.TabIndex = 0
        Me.Check1.Text = "CheckBox1"
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(48, 32)
        Me.Panel2.TabIndex = 1
        '
        'FrmMsgBoxPlus
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(336, 190)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Cmd2)
        Me.Controls.Add(Me.Cmd1)
        Me.Controls.Add(Me.Frame1)
        Me.Name = "FrmMsgBoxPlus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMsgBoxPlus00"
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
