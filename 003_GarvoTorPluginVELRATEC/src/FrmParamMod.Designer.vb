Partial Class FrmParamMod
   Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.Frame1 = New System.Windows.Forms.GroupBox
      Me.SSTab1 = New System.Windows.Forms.TabControl
      Me.TabPage1 = New System.Windows.Forms.TabPage
      Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
      Me.Frame2 = New System.Windows.Forms.GroupBox
      Me.Panel13 = New System.Windows.Forms.Panel
      Me.LblSenMic = New System.Windows.Forms.Label
      Me.CmbTab = New System.Windows.Forms.ComboBox
      Me.Panel11 = New System.Windows.Forms.Panel
      Me.Label2 = New System.Windows.Forms.Label
      Me.Panel12 = New System.Windows.Forms.Panel
      Me.Panel9 = New System.Windows.Forms.Panel
      Me.LblModModem = New System.Windows.Forms.Label
      Me.CmbModModem = New System.Windows.Forms.ComboBox
      Me.Panel10 = New System.Windows.Forms.Panel
      Me.Panel7 = New System.Windows.Forms.Panel
      Me.LblModFon = New System.Windows.Forms.Label
      Me.CmbModFon = New System.Windows.Forms.ComboBox
      Me.Panel8 = New System.Windows.Forms.Panel
      Me.Panel6 = New System.Windows.Forms.Panel
      Me.Frame4 = New System.Windows.Forms.GroupBox
      Me.Panel5 = New System.Windows.Forms.Panel
      Me.LblEncSub = New System.Windows.Forms.Label
      Me.CmbEncSub = New System.Windows.Forms.ComboBox
      Me.Panel4 = New System.Windows.Forms.Panel
      Me.Panel3 = New System.Windows.Forms.Panel
      Me.LblEncAnal = New System.Windows.Forms.Label
      Me.CmbEncAnal = New System.Windows.Forms.ComboBox
      Me.Panel2 = New System.Windows.Forms.Panel
      Me.LblCan = New System.Windows.Forms.Label
      Me.Label1 = New System.Windows.Forms.Label
      Me.Panel1 = New System.Windows.Forms.Panel
      Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
      Me.Frame1.SuspendLayout()
      Me.SSTab1.SuspendLayout()
      Me.TabPage1.SuspendLayout()
      Me.Frame2.SuspendLayout()
      Me.Panel13.SuspendLayout()
      Me.Panel11.SuspendLayout()
      Me.Panel9.SuspendLayout()
      Me.Panel7.SuspendLayout()
      Me.Frame4.SuspendLayout()
      Me.Panel5.SuspendLayout()
      Me.Panel3.SuspendLayout()
      Me.Panel2.SuspendLayout()
      Me.SuspendLayout()
      '
      'Frame1
      '
      Me.Frame1.Controls.Add(Me.SSTab1)
      Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Frame1.Location = New System.Drawing.Point(0, 0)
      Me.Frame1.Name = "Frame1"
      Me.Frame1.Size = New System.Drawing.Size(696, 430)
      Me.Frame1.TabIndex = 0
      Me.Frame1.TabStop = False
      '
      'SSTab1
      '
      Me.SSTab1.Controls.Add(Me.TabPage1)
      Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.SSTab1.Location = New System.Drawing.Point(3, 16)
      Me.SSTab1.Name = "SSTab1"
      Me.SSTab1.SelectedIndex = 0
      Me.SSTab1.Size = New System.Drawing.Size(690, 411)
      Me.SSTab1.TabIndex = 0
      '
      'TabPage1
      '
      Me.TabPage1.Controls.Add(Me.RichTextBox1)
      Me.TabPage1.Controls.Add(Me.Frame2)
      Me.TabPage1.Location = New System.Drawing.Point(4, 22)
      Me.TabPage1.Name = "TabPage1"
      Me.TabPage1.Size = New System.Drawing.Size(682, 385)
      Me.TabPage1.TabIndex = 0
      Me.TabPage1.Text = "TabPage1"
      '
      'RichTextBox1
      '
      Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.RichTextBox1.Location = New System.Drawing.Point(0, 264)
      Me.RichTextBox1.Name = "RichTextBox1"
      Me.RichTextBox1.Size = New System.Drawing.Size(682, 121)
      Me.RichTextBox1.TabIndex = 2
      Me.RichTextBox1.Text = "RichTextBox1"
      '
      'Frame2
      '
      Me.Frame2.Controls.Add(Me.Panel13)
      Me.Frame2.Controls.Add(Me.Panel11)
      Me.Frame2.Controls.Add(Me.Panel12)
      Me.Frame2.Controls.Add(Me.Panel9)
      Me.Frame2.Controls.Add(Me.Panel10)
      Me.Frame2.Controls.Add(Me.Panel7)
      Me.Frame2.Controls.Add(Me.Panel8)
      Me.Frame2.Controls.Add(Me.Panel6)
      Me.Frame2.Controls.Add(Me.Frame4)
      Me.Frame2.Dock = System.Windows.Forms.DockStyle.Top
      Me.Frame2.Location = New System.Drawing.Point(0, 0)
      Me.Frame2.Name = "Frame2"
      Me.Frame2.Size = New System.Drawing.Size(682, 264)
      Me.Frame2.TabIndex = 0
      Me.Frame2.TabStop = False
      '
      'Panel13
      '
      Me.Panel13.Controls.Add(Me.LblSenMic)
      Me.Panel13.Controls.Add(Me.CmbTab)
      Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel13.Location = New System.Drawing.Point(29, 232)
      Me.Panel13.Name = "Panel13"
      Me.Panel13.Size = New System.Drawing.Size(650, 24)
      Me.Panel13.TabIndex = 20
      '
      'LblSenMic
      '
      Me.LblSenMic.Dock = System.Windows.Forms.DockStyle.Left
      Me.LblSenMic.Location = New System.Drawing.Point(288, 0)
      Me.LblSenMic.Name = "LblSenMic"
      Me.LblSenMic.Size = New System.Drawing.Size(216, 24)
      Me.LblSenMic.TabIndex = 11
      Me.LblSenMic.Text = "Label7"
      Me.LblSenMic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CmbTab
      '
      Me.CmbTab.Dock = System.Windows.Forms.DockStyle.Left
      Me.CmbTab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CmbTab.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.CmbTab.Location = New System.Drawing.Point(0, 0)
      Me.CmbTab.Name = "CmbTab"
      Me.CmbTab.Size = New System.Drawing.Size(288, 22)
      Me.CmbTab.TabIndex = 9
      '
      'Panel11
      '
      Me.Panel11.Controls.Add(Me.Label2)
      Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel11.Location = New System.Drawing.Point(29, 208)
      Me.Panel11.Name = "Panel11"
      Me.Panel11.Size = New System.Drawing.Size(650, 24)
      Me.Panel11.TabIndex = 19
      '
      'Label2
      '
      Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
      Me.Label2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label2.Location = New System.Drawing.Point(0, 0)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(288, 24)
      Me.Label2.TabIndex = 10
      Me.Label2.Text = "Label8"
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'Panel12
      '
      Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel12.Location = New System.Drawing.Point(29, 192)
      Me.Panel12.Name = "Panel12"
      Me.Panel12.Size = New System.Drawing.Size(650, 16)
      Me.Panel12.TabIndex = 18
      '
      'Panel9
      '
      Me.Panel9.Controls.Add(Me.LblModModem)
      Me.Panel9.Controls.Add(Me.CmbModModem)
      Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel9.Location = New System.Drawing.Point(29, 168)
      Me.Panel9.Name = "Panel9"
      Me.Panel9.Size = New System.Drawing.Size(650, 24)
      Me.Panel9.TabIndex = 17
      '
      'LblModModem
      '
      Me.LblModModem.Dock = System.Windows.Forms.DockStyle.Left
      Me.LblModModem.Location = New System.Drawing.Point(184, 0)
      Me.LblModModem.Name = "LblModModem"
      Me.LblModModem.Size = New System.Drawing.Size(312, 24)
      Me.LblModModem.TabIndex = 14
      Me.LblModModem.Text = "Label6"
      Me.LblModModem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CmbModModem
      '
      Me.CmbModModem.Dock = System.Windows.Forms.DockStyle.Left
      Me.CmbModModem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CmbModModem.Location = New System.Drawing.Point(0, 0)
      Me.CmbModModem.Name = "CmbModModem"
      Me.CmbModModem.Size = New System.Drawing.Size(184, 21)
      Me.CmbModModem.TabIndex = 13
      '
      'Panel10
      '
      Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel10.Location = New System.Drawing.Point(29, 160)
      Me.Panel10.Name = "Panel10"
      Me.Panel10.Size = New System.Drawing.Size(650, 8)
      Me.Panel10.TabIndex = 16
      '
      'Panel7
      '
      Me.Panel7.Controls.Add(Me.LblModFon)
      Me.Panel7.Controls.Add(Me.CmbModFon)
      Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel7.Location = New System.Drawing.Point(29, 136)
      Me.Panel7.Name = "Panel7"
      Me.Panel7.Size = New System.Drawing.Size(650, 24)
      Me.Panel7.TabIndex = 15
      '
      'LblModFon
      '
      Me.LblModFon.Dock = System.Windows.Forms.DockStyle.Left
      Me.LblModFon.Location = New System.Drawing.Point(184, 0)
      Me.LblModFon.Name = "LblModFon"
      Me.LblModFon.Size = New System.Drawing.Size(312, 24)
      Me.LblModFon.TabIndex = 13
      Me.LblModFon.Text = "Label5"
      Me.LblModFon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CmbModFon
      '
      Me.CmbModFon.Dock = System.Windows.Forms.DockStyle.Left
      Me.CmbModFon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CmbModFon.Location = New System.Drawing.Point(0, 0)
      Me.CmbModFon.Name = "CmbModFon"
      Me.CmbModFon.Size = New System.Drawing.Size(184, 21)
      Me.CmbModFon.TabIndex = 12
      '
      'Panel8
      '
      Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel8.Location = New System.Drawing.Point(29, 120)
      Me.Panel8.Name = "Panel8"
      Me.Panel8.Size = New System.Drawing.Size(650, 16)
      Me.Panel8.TabIndex = 14
      '
      'Panel6
      '
      Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
      Me.Panel6.Location = New System.Drawing.Point(3, 120)
      Me.Panel6.Name = "Panel6"
      Me.Panel6.Size = New System.Drawing.Size(26, 141)
      Me.Panel6.TabIndex = 10
      '
      'Frame4
      '
      Me.Frame4.Controls.Add(Me.Panel5)
      Me.Frame4.Controls.Add(Me.Panel4)
      Me.Frame4.Controls.Add(Me.Panel3)
      Me.Frame4.Controls.Add(Me.Panel2)
      Me.Frame4.Controls.Add(Me.Panel1)
      Me.Frame4.Dock = System.Windows.Forms.DockStyle.Top
      Me.Frame4.Location = New System.Drawing.Point(3, 16)
      Me.Frame4.Name = "Frame4"
      Me.Frame4.Size = New System.Drawing.Size(676, 104)
      Me.Frame4.TabIndex = 0
      Me.Frame4.TabStop = False
      Me.Frame4.Text = "GroupBox3"
      '
      'Panel5
      '
      Me.Panel5.Controls.Add(Me.LblEncSub)
      Me.Panel5.Controls.Add(Me.CmbEncSub)
      Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel5.Location = New System.Drawing.Point(27, 72)
      Me.Panel5.Name = "Panel5"
      Me.Panel5.Size = New System.Drawing.Size(646, 24)
      Me.Panel5.TabIndex = 13
      '
      'LblEncSub
      '
      Me.LblEncSub.Dock = System.Windows.Forms.DockStyle.Left
      Me.LblEncSub.Location = New System.Drawing.Point(184, 0)
      Me.LblEncSub.Name = "LblEncSub"
      Me.LblEncSub.Size = New System.Drawing.Size(312, 24)
      Me.LblEncSub.TabIndex = 11
      Me.LblEncSub.Text = "Label4"
      Me.LblEncSub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CmbEncSub
      '
      Me.CmbEncSub.Dock = System.Windows.Forms.DockStyle.Left
      Me.CmbEncSub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CmbEncSub.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.CmbEncSub.Location = New System.Drawing.Point(0, 0)
      Me.CmbEncSub.Name = "CmbEncSub"
      Me.CmbEncSub.Size = New System.Drawing.Size(184, 22)
      Me.CmbEncSub.TabIndex = 10
      '
      'Panel4
      '
      Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel4.Location = New System.Drawing.Point(27, 64)
      Me.Panel4.Name = "Panel4"
      Me.Panel4.Size = New System.Drawing.Size(646, 8)
      Me.Panel4.TabIndex = 12
      '
      'Panel3
      '
      Me.Panel3.Controls.Add(Me.LblEncAnal)
      Me.Panel3.Controls.Add(Me.CmbEncAnal)
      Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel3.Location = New System.Drawing.Point(27, 40)
      Me.Panel3.Name = "Panel3"
      Me.Panel3.Size = New System.Drawing.Size(646, 24)
      Me.Panel3.TabIndex = 10
      '
      'LblEncAnal
      '
      Me.LblEncAnal.Dock = System.Windows.Forms.DockStyle.Left
      Me.LblEncAnal.Location = New System.Drawing.Point(184, 0)
      Me.LblEncAnal.Name = "LblEncAnal"
      Me.LblEncAnal.Size = New System.Drawing.Size(312, 24)
      Me.LblEncAnal.TabIndex = 10
      Me.LblEncAnal.Text = "Label3"
      Me.LblEncAnal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'CmbEncAnal
      '
      Me.CmbEncAnal.Dock = System.Windows.Forms.DockStyle.Left
      Me.CmbEncAnal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.CmbEncAnal.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.CmbEncAnal.Location = New System.Drawing.Point(0, 0)
      Me.CmbEncAnal.Name = "CmbEncAnal"
      Me.CmbEncAnal.Size = New System.Drawing.Size(184, 22)
      Me.CmbEncAnal.TabIndex = 9
      '
      'Panel2
      '
      Me.Panel2.Controls.Add(Me.LblCan)
      Me.Panel2.Controls.Add(Me.Label1)
      Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel2.Location = New System.Drawing.Point(27, 16)
      Me.Panel2.Name = "Panel2"
      Me.Panel2.Size = New System.Drawing.Size(646, 24)
      Me.Panel2.TabIndex = 7
      '
      'LblCan
      '
      Me.LblCan.Dock = System.Windows.Forms.DockStyle.Fill
      Me.LblCan.Location = New System.Drawing.Point(184, 0)
      Me.LblCan.Name = "LblCan"
      Me.LblCan.Size = New System.Drawing.Size(462, 24)
      Me.LblCan.TabIndex = 4
      Me.LblCan.Text = "Label1"
      Me.LblCan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'Label1
      '
      Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
      Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
      Me.Label1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Label1.Location = New System.Drawing.Point(0, 0)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(184, 24)
      Me.Label1.TabIndex = 3
      Me.Label1.Text = "Label2"
      Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'Panel1
      '
      Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
      Me.Panel1.Location = New System.Drawing.Point(3, 16)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(24, 85)
      Me.Panel1.TabIndex = 6
      '
      'FrmParamMod
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(696, 430)
      Me.Controls.Add(Me.Frame1)
      Me.KeyPreview = True
      Me.Name = "FrmParamMod"
      Me.Text = "FrmParamMod00"
      Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
      Me.Frame1.ResumeLayout(False)
      Me.SSTab1.ResumeLayout(False)
      Me.TabPage1.ResumeLayout(False)
      Me.Frame2.ResumeLayout(False)
      Me.Panel13.ResumeLayout(False)
      Me.Panel11.ResumeLayout(False)
      Me.Panel9.ResumeLayout(False)
      Me.Panel7.ResumeLayout(False)
      Me.Frame4.ResumeLayout(False)
      Me.Panel5.ResumeLayout(False)
      Me.Panel3.ResumeLayout(False)
      Me.Panel2.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

   Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
   Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
   Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
   Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
   Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
   Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents Panel2 As System.Windows.Forms.Panel
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents LblCan As System.Windows.Forms.Label
   Friend WithEvents Panel3 As System.Windows.Forms.Panel
   Friend WithEvents LblEncAnal As System.Windows.Forms.Label
   Friend WithEvents CmbEncAnal As System.Windows.Forms.ComboBox
   Friend WithEvents Panel4 As System.Windows.Forms.Panel
   Friend WithEvents Panel5 As System.Windows.Forms.Panel
   Friend WithEvents LblEncSub As System.Windows.Forms.Label
   Friend WithEvents CmbEncSub As System.Windows.Forms.ComboBox
   Friend WithEvents Panel6 As System.Windows.Forms.Panel
   Friend WithEvents Panel7 As System.Windows.Forms.Panel
   Friend WithEvents Panel8 As System.Windows.Forms.Panel
   Friend WithEvents LblModFon As System.Windows.Forms.Label
   Friend WithEvents CmbModFon As System.Windows.Forms.ComboBox
   Friend WithEvents Panel9 As System.Windows.Forms.Panel
   Friend WithEvents Panel10 As System.Windows.Forms.Panel
   Friend WithEvents LblModModem As System.Windows.Forms.Label
   Friend WithEvents CmbModModem As System.Windows.Forms.ComboBox
   Friend WithEvents Panel11 As System.Windows.Forms.Panel
   Friend WithEvents Panel12 As System.Windows.Forms.Panel
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Panel13 As System.Windows.Forms.Panel
   Friend WithEvents CmbTab As System.Windows.Forms.ComboBox
   Friend WithEvents LblSenMic As System.Windows.Forms.Label
   Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
