Partial Class FrmStampaLista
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblLista As System.Windows.Forms.Label
    Friend WithEvents CmdStampa As System.Windows.Forms.Button
    Friend WithEvents CmdEsci As System.Windows.Forms.Button
    Friend WithEvents List1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.List1 = New System.Windows.Forms.CheckedListBox
        Me.LblLista = New System.Windows.Forms.Label
        Me.CmdStampa = New System.Windows.Forms.Button
        Me.CmdEsci = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.List1)
        Me.Panel1.Controls.Add(Me.LblLista)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(248, 302)
        Me.Panel1.TabIndex = 0
        '
        'List1
        '
        Me.List1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.List1.Location = New System.Drawing.Point(0, 24)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(248, 274)
        Me.List1.TabIndex = 0
        '
        'LblLista
        '
        Me.LblLista.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblLista.Location = New System.Drawing.Point(0, 0)
        Me.LblLista.Name = "LblLista"
        Me.LblLista.Size = New System.Drawing.Size(248, 24)
        Me.LblLista.TabIndex = 1
        Me.LblLista.Text = "Label1"
        Me.LblLista.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmdStampa
        '
        Me.CmdStampa.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdStampa.Location = New System.Drawing.Point(256, 24)
        Me.CmdStampa.Name = "CmdStampa"
        Me.CmdStampa.Size = New System.Drawing.Size(112, 32)
        Me.CmdStampa.TabIndex = 1
        Me.CmdStampa.Text = "Button1"
        '
        'CmdEsci
        '
        Me.CmdEsci.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdEsci.Location = New System.Drawing.Point(256, 72)
        Me.CmdEsci.Name = "CmdEsci"
        Me.CmdEsci.Size = New System.Drawing.Size(112, 32)
        Me.CmdEsci.TabIndex = 2
        Me.CmdEsci.Text = "Button2"
        '
        'FrmStampaLista
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 302)
        Me.Controls.Add(Me.CmdEsci)
        Me.Controls.Add(Me.CmdStampa)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmStampaLista"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmStampaLista00"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
