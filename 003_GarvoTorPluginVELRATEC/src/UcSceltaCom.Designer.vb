<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcSceltaCom
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmbPortType = New System.Windows.Forms.ComboBox
        Me.LblPortType = New System.Windows.Forms.Label
        Me.GroupBox485 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtIDPerif = New System.Windows.Forms.TextBox
        Me.CmbComPort = New System.Windows.Forms.ComboBox
        Me.LblComPort = New System.Windows.Forms.Label
        Me.GroupBox485.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmbPortType
        '
        Me.CmbPortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPortType.Location = New System.Drawing.Point(8, 32)
        Me.CmbPortType.Name = "CmbPortType"
        Me.CmbPortType.Size = New System.Drawing.Size(184, 21)
        Me.CmbPortType.TabIndex = 4
        '
        'LblPortType
        '
        Me.LblPortType.Location = New System.Drawing.Point(8, 8)
        Me.LblPortType.Name = "LblPortType"
        Me.LblPortType.Size = New System.Drawing.Size(160, 16)
        Me.LblPortType.TabIndex = 5
        Me.LblPortType.Text = "Tipo Interfaccia...."
        '
        'GroupBox485
        '
        Me.GroupBox485.Controls.Add(Me.Button1)
        Me.GroupBox485.Controls.Add(Me.Label1)
        Me.GroupBox485.Controls.Add(Me.TxtIDPerif)
        Me.GroupBox485.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox485.Name = "GroupBox485"
        Me.GroupBox485.Size = New System.Drawing.Size(240, 80)
        Me.GroupBox485.TabIndex = 7
        Me.GroupBox485.TabStop = False
        Me.GroupBox485.Text = "RS-485 Param......"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(136, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 32)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Cerca..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "ID Modulo..."
        '
        'TxtIDPerif
        '
        Me.TxtIDPerif.Location = New System.Drawing.Point(16, 40)
        Me.TxtIDPerif.Name = "TxtIDPerif"
        Me.TxtIDPerif.Size = New System.Drawing.Size(88, 20)
        Me.TxtIDPerif.TabIndex = 7
        Me.TxtIDPerif.Text = ""
        '
        'CmbComPort
        '
        Me.CmbComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbComPort.Location = New System.Drawing.Point(208, 32)
        Me.CmbComPort.Name = "CmbComPort"
        Me.CmbComPort.Size = New System.Drawing.Size(112, 21)
        Me.CmbComPort.TabIndex = 8
        '
        'LblComPort
        '
        Me.LblComPort.Location = New System.Drawing.Point(208, 8)
        Me.LblComPort.Name = "LblComPort"
        Me.LblComPort.Size = New System.Drawing.Size(100, 16)
        Me.LblComPort.TabIndex = 9
        Me.LblComPort.Text = "Label2"
        '
        'UcSceltaCom
        '
        Me.Controls.Add(Me.LblComPort)
        Me.Controls.Add(Me.CmbComPort)
        Me.Controls.Add(Me.GroupBox485)
        Me.Controls.Add(Me.CmbPortType)
        Me.Controls.Add(Me.LblPortType)
        Me.Name = "UcSceltaCom"
        Me.Size = New System.Drawing.Size(424, 176)
        Me.GroupBox485.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmbPortType As System.Windows.Forms.ComboBox
    Friend WithEvents LblPortType As System.Windows.Forms.Label
    Friend WithEvents TxtIDPerif As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox485 As System.Windows.Forms.GroupBox
    Friend WithEvents LblComPort As System.Windows.Forms.Label
    Friend WithEvents CmbComPort As System.Windows.Forms.ComboBox

End Class
