Partial Class FrmParamCassetto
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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Rtb1 = New System.Windows.Forms.RichTextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.RTBSuperuser = New System.Windows.Forms.RichTextBox
        Me.Panel16 = New System.Windows.Forms.Panel
        Me.Panel14 = New System.Windows.Forms.Panel
        Me.Panel12 = New System.Windows.Forms.Panel
        Me.LblNomeCass = New System.Windows.Forms.Label
        Me.TxtNomeCass = New System.Windows.Forms.TextBox
        Me.Panel13 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.LblIDScheda = New System.Windows.Forms.Label
        Me.TxtIDScheda = New System.Windows.Forms.TextBox
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.LblVerProt = New System.Windows.Forms.Label
        Me.TxtVerProt = New System.Windows.Forms.TextBox
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.LblNomeProt = New System.Windows.Forms.Label
        Me.TxtNomeProt = New System.Windows.Forms.TextBox
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.LblVers = New System.Windows.Forms.Label
        Me.TxtVers = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LblNomeFirm = New System.Windows.Forms.Label
        Me.TxtNomeFirm = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Frame1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.TabControl1)
        Me.Frame1.Controls.Add(Me.Panel16)
        Me.Frame1.Controls.Add(Me.Panel14)
        Me.Frame1.Controls.Add(Me.Panel12)
        Me.Frame1.Controls.Add(Me.Panel13)
        Me.Frame1.Controls.Add(Me.Panel10)
        Me.Frame1.Controls.Add(Me.Panel11)
        Me.Frame1.Controls.Add(Me.Panel8)
        Me.Frame1.Controls.Add(Me.Panel9)
        Me.Frame1.Controls.Add(Me.Panel6)
        Me.Frame1.Controls.Add(Me.Panel7)
        Me.Frame1.Controls.Add(Me.Panel4)
        Me.Frame1.Controls.Add(Me.Panel5)
        Me.Frame1.Controls.Add(Me.Panel3)
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Panel1)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(691, 440)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(31, 249)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(637, 188)
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Rtb1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(629, 159)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Rtb1
        '
        Me.Rtb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Rtb1.Location = New System.Drawing.Point(0, 0)
        Me.Rtb1.Name = "Rtb1"
        Me.Rtb1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.Rtb1.Size = New System.Drawing.Size(629, 159)
        Me.Rtb1.TabIndex = 28
        Me.Rtb1.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.RTBSuperuser)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(628, 159)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'RTBSuperuser
        '
        Me.RTBSuperuser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTBSuperuser.Location = New System.Drawing.Point(0, 0)
        Me.RTBSuperuser.Name = "RTBSuperuser"
        Me.RTBSuperuser.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RTBSuperuser.Size = New System.Drawing.Size(628, 159)
        Me.RTBSuperuser.TabIndex = 29
        Me.RTBSuperuser.Text = ""
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel16.Location = New System.Drawing.Point(668, 249)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(20, 188)
        Me.Panel16.TabIndex = 27
        '
        'Panel14
        '
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(31, 240)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(657, 9)
        Me.Panel14.TabIndex = 25
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.LblNomeCass)
        Me.Panel12.Controls.Add(Me.TxtNomeCass)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(31, 212)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(657, 28)
        Me.Panel12.TabIndex = 24
        '
        'LblNomeCass
        '
        Me.LblNomeCass.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblNomeCass.Location = New System.Drawing.Point(240, 0)
        Me.LblNomeCass.Name = "LblNomeCass"
        Me.LblNomeCass.Size = New System.Drawing.Size(230, 28)
        Me.LblNomeCass.TabIndex = 13
        Me.LblNomeCass.Text = "Label6"
        Me.LblNomeCass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtNomeCass
        '
        Me.TxtNomeCass.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtNomeCass.Location = New System.Drawing.Point(0, 0)
        Me.TxtNomeCass.MaxLength = 23
        Me.TxtNomeCass.Name = "TxtNomeCass"
        Me.TxtNomeCass.Size = New System.Drawing.Size(240, 22)
        Me.TxtNomeCass.TabIndex = 12
        Me.TxtNomeCass.Text = ""
        '
        'Panel13
        '
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(31, 203)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(657, 9)
        Me.Panel13.TabIndex = 23
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.LblIDScheda)
        Me.Panel10.Controls.Add(Me.TxtIDScheda)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(31, 175)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(657, 28)
        Me.Panel10.TabIndex = 22
        '
        'LblIDScheda
        '
        Me.LblIDScheda.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblIDScheda.Location = New System.Drawing.Point(240, 0)
        Me.LblIDScheda.Name = "LblIDScheda"
        Me.LblIDScheda.Size = New System.Drawing.Size(230, 28)
        Me.LblIDScheda.TabIndex = 12
        Me.LblIDScheda.Text = "Label5"
        Me.LblIDScheda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtIDScheda
        '
        Me.TxtIDScheda.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtIDScheda.Location = New System.Drawing.Point(0, 0)
        Me.TxtIDScheda.Name = "TxtIDScheda"
        Me.TxtIDScheda.Size = New System.Drawing.Size(240, 22)
        Me.TxtIDScheda.TabIndex = 11
        Me.TxtIDScheda.Text = ""
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(31, 166)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(657, 9)
        Me.Panel11.TabIndex = 21
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.LblVerProt)
        Me.Panel8.Controls.Add(Me.TxtVerProt)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(31, 138)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(657, 28)
        Me.Panel8.TabIndex = 20
        '
        'LblVerProt
        '
        Me.LblVerProt.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblVerProt.Location = New System.Drawing.Point(240, 0)
        Me.LblVerProt.Name = "LblVerProt"
        Me.LblVerProt.Size = New System.Drawing.Size(230, 28)
        Me.LblVerProt.TabIndex = 11
        Me.LblVerProt.Text = "Label4"
        Me.LblVerProt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtVerProt
        '
        Me.TxtVerProt.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtVerProt.Location = New System.Drawing.Point(0, 0)
        Me.TxtVerProt.Name = "TxtVerProt"
        Me.TxtVerProt.Size = New System.Drawing.Size(240, 22)
        Me.TxtVerProt.TabIndex = 10
        Me.TxtVerProt.Text = ""
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(31, 129)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(657, 9)
        Me.Panel9.TabIndex = 19
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LblNomeProt)
        Me.Panel6.Controls.Add(Me.TxtNomeProt)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(31, 102)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(657, 27)
        Me.Panel6.TabIndex = 18
        '
        'LblNomeProt
        '
        Me.LblNomeProt.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblNomeProt.Location = New System.Drawing.Point(240, 0)
        Me.LblNomeProt.Name = "LblNomeProt"
        Me.LblNomeProt.Size = New System.Drawing.Size(230, 27)
        Me.LblNomeProt.TabIndex = 10
        Me.LblNomeProt.Text = "Label3"
        Me.LblNomeProt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtNomeProt
        '
        Me.TxtNomeProt.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtNomeProt.Location = New System.Drawing.Point(0, 0)
        Me.TxtNomeProt.Name = "TxtNomeProt"
        Me.TxtNomeProt.Size = New System.Drawing.Size(240, 22)
        Me.TxtNomeProt.TabIndex = 9
        Me.TxtNomeProt.Text = ""
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(31, 92)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(657, 10)
        Me.Panel7.TabIndex = 17
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblVers)
        Me.Panel4.Controls.Add(Me.TxtVers)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(31, 65)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(657, 27)
        Me.Panel4.TabIndex = 16
        '
        'LblVers
        '
        Me.LblVers.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblVers.Location = New System.Drawing.Point(240, 0)
        Me.LblVers.Name = "LblVers"
        Me.LblVers.Size = New System.Drawing.Size(230, 27)
        Me.LblVers.TabIndex = 9
        Me.LblVers.Text = "Label2"
        Me.LblVers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtVers
        '
        Me.TxtVers.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtVers.Location = New System.Drawing.Point(0, 0)
        Me.TxtVers.Name = "TxtVers"
        Me.TxtVers.Size = New System.Drawing.Size(240, 22)
        Me.TxtVers.TabIndex = 8
        Me.TxtVers.Text = ""
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(31, 55)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(657, 10)
        Me.Panel5.TabIndex = 15
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LblNomeFirm)
        Me.Panel3.Controls.Add(Me.TxtNomeFirm)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(31, 28)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(657, 27)
        Me.Panel3.TabIndex = 14
        '
        'LblNomeFirm
        '
        Me.LblNomeFirm.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblNomeFirm.Location = New System.Drawing.Point(240, 0)
        Me.LblNomeFirm.Name = "LblNomeFirm"
        Me.LblNomeFirm.Size = New System.Drawing.Size(230, 27)
        Me.LblNomeFirm.TabIndex = 8
        Me.LblNomeFirm.Text = "Label1"
        Me.LblNomeFirm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtNomeFirm
        '
        Me.TxtNomeFirm.Dock = System.Windows.Forms.DockStyle.Left
        Me.TxtNomeFirm.Location = New System.Drawing.Point(0, 0)
        Me.TxtNomeFirm.Name = "TxtNomeFirm"
        Me.TxtNomeFirm.Size = New System.Drawing.Size(240, 22)
        Me.TxtNomeFirm.TabIndex = 7
        Me.TxtNomeFirm.Text = ""
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(31, 18)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(657, 10)
        Me.Panel2.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(28, 419)
        Me.Panel1.TabIndex = 12
        '
        'FrmParamCassetto
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(691, 440)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "FrmParamCassetto"
        Me.Text = "FrmParamCassetto00"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblNomeFirm As System.Windows.Forms.Label
    Friend WithEvents TxtNomeFirm As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents LblVers As System.Windows.Forms.Label
    Friend WithEvents TxtVers As System.Windows.Forms.TextBox
    Friend WithEvents LblNomeProt As System.Windows.Forms.Label
    Friend WithEvents TxtNomeProt As System.Windows.Forms.TextBox
    Friend WithEvents LblVerProt As System.Windows.Forms.Label
    Friend WithEvents TxtVerProt As System.Windows.Forms.TextBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents LblIDScheda As System.Windows.Forms.Label
    Friend WithEvents TxtIDScheda As System.Windows.Forms.TextBox
    Friend WithEvents LblNomeCass As System.Windows.Forms.Label
    Friend WithEvents TxtNomeCass As System.Windows.Forms.TextBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Rtb1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents RTBSuperuser As System.Windows.Forms.RichTextBox
End Class
