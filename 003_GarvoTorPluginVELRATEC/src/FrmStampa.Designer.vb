Partial Class FrmStampa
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PgEND = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PgUP = New System.Windows.Forms.Button()
        Me.PgDOWN = New System.Windows.Forms.Button()
        Me.PgSTART = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.CmbZoom = New System.Windows.Forms.ComboBox()
        Me.LblZoom = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.CmdSetupPage = New System.Windows.Forms.Button()
        Me.CmdStampa = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PanFoot = New System.Windows.Forms.Panel()
        Me.CmdPgEnd = New System.Windows.Forms.Button()
        Me.CmdPgUp = New System.Windows.Forms.Button()
        Me.LblPages = New System.Windows.Forms.Label()
        Me.CmdPgDown = New System.Windows.Forms.Button()
        Me.CmdPgStart = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PPrew = New System.Windows.Forms.PrintPreviewControl()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.Panel1.SuspendLayout()
        Me.PanFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PgEND)
        Me.Panel1.Controls.Add(Me.PgUP)
        Me.Panel1.Controls.Add(Me.PgDOWN)
        Me.Panel1.Controls.Add(Me.PgSTART)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.CmbZoom)
        Me.Panel1.Controls.Add(Me.LblZoom)
        Me.Panel1.Controls.Add(Me.Panel9)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Controls.Add(Me.CmdSetupPage)
        Me.Panel1.Controls.Add(Me.CmdStampa)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(663, 35)
        Me.Panel1.TabIndex = 0
        '
        'PgEND
        '
        Me.PgEND.Dock = System.Windows.Forms.DockStyle.Left
        Me.PgEND.ImageList = Me.ImageList1
        Me.PgEND.Location = New System.Drawing.Point(523, 0)
        Me.PgEND.Name = "PgEND"
        Me.PgEND.Size = New System.Drawing.Size(50, 33)
        Me.PgEND.TabIndex = 6
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'PgUP
        '
        Me.PgUP.Dock = System.Windows.Forms.DockStyle.Left
        Me.PgUP.ImageList = Me.ImageList1
        Me.PgUP.Location = New System.Drawing.Point(473, 0)
        Me.PgUP.Name = "PgUP"
        Me.PgUP.Size = New System.Drawing.Size(50, 33)
        Me.PgUP.TabIndex = 5
        '
        'PgDOWN
        '
        Me.PgDOWN.Dock = System.Windows.Forms.DockStyle.Left
        Me.PgDOWN.ImageList = Me.ImageList1
        Me.PgDOWN.Location = New System.Drawing.Point(423, 0)
        Me.PgDOWN.Name = "PgDOWN"
        Me.PgDOWN.Size = New System.Drawing.Size(50, 33)
        Me.PgDOWN.TabIndex = 4
        '
        'PgSTART
        '
        Me.PgSTART.Dock = System.Windows.Forms.DockStyle.Left
        Me.PgSTART.ImageList = Me.ImageList1
        Me.PgSTART.Location = New System.Drawing.Point(373, 0)
        Me.PgSTART.Name = "PgSTART"
        Me.PgSTART.Size = New System.Drawing.Size(50, 33)
        Me.PgSTART.TabIndex = 3
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(361, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(12, 33)
        Me.Panel5.TabIndex = 25
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(358, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(3, 33)
        Me.Label2.TabIndex = 24
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(346, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(12, 33)
        Me.Panel6.TabIndex = 23
        '
        'CmbZoom
        '
        Me.CmbZoom.BackColor = System.Drawing.SystemColors.Control
        Me.CmbZoom.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmbZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbZoom.ItemHeight = 13
        Me.CmbZoom.Location = New System.Drawing.Point(209, 0)
        Me.CmbZoom.Name = "CmbZoom"
        Me.CmbZoom.Size = New System.Drawing.Size(137, 21)
        Me.CmbZoom.TabIndex = 7
        '
        'LblZoom
        '
        Me.LblZoom.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblZoom.Location = New System.Drawing.Point(137, 0)
        Me.LblZoom.Name = "LblZoom"
        Me.LblZoom.Size = New System.Drawing.Size(72, 33)
        Me.LblZoom.TabIndex = 21
        Me.LblZoom.Text = ".."
        Me.LblZoom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(123, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(14, 33)
        Me.Panel9.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(122, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 33)
        Me.Label1.TabIndex = 19
        '
        'Panel8
        '
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel8.Location = New System.Drawing.Point(108, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(14, 33)
        Me.Panel8.TabIndex = 18
        '
        'CmdSetupPage
        '
        Me.CmdSetupPage.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdSetupPage.ImageList = Me.ImageList1
        Me.CmdSetupPage.Location = New System.Drawing.Point(58, 0)
        Me.CmdSetupPage.Name = "CmdSetupPage"
        Me.CmdSetupPage.Size = New System.Drawing.Size(50, 33)
        Me.CmdSetupPage.TabIndex = 2
        '
        'CmdStampa
        '
        Me.CmdStampa.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdStampa.ImageList = Me.ImageList1
        Me.CmdStampa.Location = New System.Drawing.Point(8, 0)
        Me.CmdStampa.Name = "CmdStampa"
        Me.CmdStampa.Size = New System.Drawing.Size(50, 33)
        Me.CmdStampa.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(8, 33)
        Me.Panel2.TabIndex = 0
        '
        'PanFoot
        '
        Me.PanFoot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanFoot.Controls.Add(Me.CmdPgEnd)
        Me.PanFoot.Controls.Add(Me.CmdPgUp)
        Me.PanFoot.Controls.Add(Me.LblPages)
        Me.PanFoot.Controls.Add(Me.CmdPgDown)
        Me.PanFoot.Controls.Add(Me.CmdPgStart)
        Me.PanFoot.Controls.Add(Me.Panel4)
        Me.PanFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanFoot.Location = New System.Drawing.Point(0, 251)
        Me.PanFoot.Name = "PanFoot"
        Me.PanFoot.Size = New System.Drawing.Size(663, 42)
        Me.PanFoot.TabIndex = 1
        '
        'CmdPgEnd
        '
        Me.CmdPgEnd.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdPgEnd.ImageList = Me.ImageList1
        Me.CmdPgEnd.Location = New System.Drawing.Point(410, 0)
        Me.CmdPgEnd.Name = "CmdPgEnd"
        Me.CmdPgEnd.Size = New System.Drawing.Size(50, 40)
        Me.CmdPgEnd.TabIndex = 3
        '
        'CmdPgUp
        '
        Me.CmdPgUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdPgUp.ImageList = Me.ImageList1
        Me.CmdPgUp.Location = New System.Drawing.Point(360, 0)
        Me.CmdPgUp.Name = "CmdPgUp"
        Me.CmdPgUp.Size = New System.Drawing.Size(50, 40)
        Me.CmdPgUp.TabIndex = 2
        '
        'LblPages
        '
        Me.LblPages.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblPages.Location = New System.Drawing.Point(260, 0)
        Me.LblPages.Name = "LblPages"
        Me.LblPages.Size = New System.Drawing.Size(100, 40)
        Me.LblPages.TabIndex = 6
        Me.LblPages.Text = ".."
        Me.LblPages.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdPgDown
        '
        Me.CmdPgDown.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdPgDown.ImageList = Me.ImageList1
        Me.CmdPgDown.Location = New System.Drawing.Point(210, 0)
        Me.CmdPgDown.Name = "CmdPgDown"
        Me.CmdPgDown.Size = New System.Drawing.Size(50, 40)
        Me.CmdPgDown.TabIndex = 1
        '
        'CmdPgStart
        '
        Me.CmdPgStart.Dock = System.Windows.Forms.DockStyle.Left
        Me.CmdPgStart.ImageList = Me.ImageList1
        Me.CmdPgStart.Location = New System.Drawing.Point(160, 0)
        Me.CmdPgStart.Name = "CmdPgStart"
        Me.CmdPgStart.Size = New System.Drawing.Size(50, 40)
        Me.CmdPgStart.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(160, 40)
        Me.Panel4.TabIndex = 0
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSomePages = True
        '
        'PPrew
        '
        Me.PPrew.AutoZoom = False
        Me.PPrew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PPrew.Location = New System.Drawing.Point(0, 35)
        Me.PPrew.Name = "PPrew"
        Me.PPrew.Size = New System.Drawing.Size(663, 216)
        Me.PPrew.TabIndex = 2
        Me.PPrew.Zoom = 0.3
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.MinMargins = New System.Drawing.Printing.Margins(50, 50, 50, 50)
        '
        'FrmStampa
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(663, 293)
        Me.Controls.Add(Me.PPrew)
        Me.Controls.Add(Me.PanFoot)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmStampa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmStampa00"
        Me.Panel1.ResumeLayout(False)
        Me.PanFoot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmdStampa As System.Windows.Forms.Button 'pulsante per il print
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents PanFoot As System.Windows.Forms.Panel
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PPrew As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents CmbZoom As System.Windows.Forms.ComboBox
    Friend WithEvents LblZoom As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents CmdSetupPage As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PgUP As System.Windows.Forms.Button
    Friend WithEvents PgDOWN As System.Windows.Forms.Button
    Friend WithEvents CmdPgUp As System.Windows.Forms.Button
    Friend WithEvents LblPages As System.Windows.Forms.Label
    Friend WithEvents CmdPgDown As System.Windows.Forms.Button
    Friend WithEvents PgEND As System.Windows.Forms.Button
    Friend WithEvents PgSTART As System.Windows.Forms.Button
    Friend WithEvents CmdPgEnd As System.Windows.Forms.Button
    Friend WithEvents CmdPgStart As System.Windows.Forms.Button
End Class
