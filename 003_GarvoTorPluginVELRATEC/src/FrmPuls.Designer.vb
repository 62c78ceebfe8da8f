Partial Public Class FrmPuls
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
    Friend WithEvents Command23 As System.Windows.Forms.Button
    Friend WithEvents Command31 As System.Windows.Forms.Button
    Friend WithEvents Command32 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents ScriviSrec As System.Windows.Forms.Button
    Friend WithEvents LeggiSrec As System.Windows.Forms.Button
    Friend WithEvents ApriSrec As System.Windows.Forms.Button
    Friend WithEvents FrmProva As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Command23 = New System.Windows.Forms.Button
        Me.Command31 = New System.Windows.Forms.Button
        Me.Command32 = New System.Windows.Forms.Button
        Me.Command9 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.ScriviSrec = New System.Windows.Forms.Button
        Me.LeggiSrec = New System.Windows.Forms.Button
        Me.ApriSrec = New System.Windows.Forms.Button
        Me.FrmProva = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Command23
        '
        Me.Command23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command23.Location = New System.Drawing.Point(8, 8)
        Me.Command23.Name = "Command23"
        Me.Command23.Size = New System.Drawing.Size(104, 40)
        Me.Command23.TabIndex = 0
        Me.Command23.Text = "ApriListaVar"
        '
        'Command31
        '
        Me.Command31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command31.Location = New System.Drawing.Point(120, 8)
        Me.Command31.Name = "Command31"
        Me.Command31.Size = New System.Drawing.Size(104, 40)
        Me.Command31.TabIndex = 1
        Me.Command31.Text = "Controllo SREC"
        '
        'Command32
        '
        Me.Command32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command32.Location = New System.Drawing.Point(232, 8)
        Me.Command32.Name = "Command32"
        Me.Command32.Size = New System.Drawing.Size(104, 40)
        Me.Command32.TabIndex = 2
        Me.Command32.Text = "Programma"
        '
        'Command9
        '
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command9.Location = New System.Drawing.Point(8, 56)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(104, 40)
        Me.Command9.TabIndex = 3
        Me.Command9.Text = "SRECORD"
        '
        'Command1
        '
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command1.Location = New System.Drawing.Point(232, 56)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(104, 40)
        Me.Command1.TabIndex = 4
        Me.Command1.Text = "Command1"
        '
        'ScriviSrec
        '
        Me.ScriviSrec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ScriviSrec.Location = New System.Drawing.Point(8, 104)
        Me.ScriviSrec.Name = "ScriviSrec"
        Me.ScriviSrec.Size = New System.Drawing.Size(104, 40)
        Me.ScriviSrec.TabIndex = 5
        Me.ScriviSrec.Text = "Scrivi SREC"
        '
        'LeggiSrec
        '
        Me.LeggiSrec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LeggiSrec.Location = New System.Drawing.Point(120, 104)
        Me.LeggiSrec.Name = "LeggiSrec"
        Me.LeggiSrec.Size = New System.Drawing.Size(104, 40)
        Me.LeggiSrec.TabIndex = 6
        Me.LeggiSrec.Text = "Leggi SREC"
        '
        'ApriSrec
        '
        Me.ApriSrec.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ApriSrec.Location = New System.Drawing.Point(232, 104)
        Me.ApriSrec.Name = "ApriSrec"
        Me.ApriSrec.Size = New System.Drawing.Size(104, 40)
        Me.ApriSrec.TabIndex = 7
        Me.ApriSrec.Text = "Apri SREC"
        '
        'FrmProva
        '
        Me.FrmProva.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FrmProva.Location = New System.Drawing.Point(120, 56)
        Me.FrmProva.Name = "FrmProva"
        Me.FrmProva.Size = New System.Drawing.Size(104, 40)
        Me.FrmProva.TabIndex = 8
        Me.FrmProva.Text = "PROVA"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(344, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 40)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "IP"
        '
        'FrmPuls
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 222)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.FrmProva)
        Me.Controls.Add(Me.ApriSrec)
        Me.Controls.Add(Me.LeggiSrec)
        Me.Controls.Add(Me.ScriviSrec)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command32)
        Me.Controls.Add(Me.Command31)
        Me.Controls.Add(Me.Command23)
        Me.Name = "FrmPuls"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmPuls00"
        Me.ResumeLayout(False)

    End Sub

End Class
