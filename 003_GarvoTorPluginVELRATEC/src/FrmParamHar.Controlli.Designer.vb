Partial Public Class FrmParamHar
    Inherits System.Windows.Forms.Form

    Friend WithEvents EmcNoEditTextBoxColumn7 As RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn8 As RENRILIONoEditTextBoxColumn
    Friend WithEvents EMCEditTextBoxColumn9 As RENRILIOEditTextBoxColumn
    Friend WithEvents LblBanda As System.Windows.Forms.Label
    Friend WithEvents Panel48 As System.Windows.Forms.Panel
    Friend WithEvents Panel59 As System.Windows.Forms.Panel
    Friend WithEvents TblVal As GarvoTor.GridEx
    Friend WithEvents EmcDataGridTableStyle1 As RENRILIODataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn1 As RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn2 As RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn3 As RENRILIONoEditTextBoxColumn
    Friend WithEvents EmcNoEditTextBoxColumn4 As RENRILIONoEditTextBoxColumn
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Panel60 As System.Windows.Forms.Panel
    Friend WithEvents Panel62 As System.Windows.Forms.Panel
    Friend WithEvents Panel61 As System.Windows.Forms.Panel
    Friend WithEvents Panel63 As System.Windows.Forms.Panel
    Friend WithEvents TxtTimCoda As System.Windows.Forms.TextBox
    Friend WithEvents LblTimcoda As System.Windows.Forms.Label
    Friend WithEvents Panel64 As System.Windows.Forms.Panel
    Friend WithEvents TxtTimerAudio As System.Windows.Forms.TextBox
    Friend WithEvents LblTimeAudio As System.Windows.Forms.Label
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
