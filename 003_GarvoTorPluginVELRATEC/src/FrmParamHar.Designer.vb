Partial Public Class FrmParamHar
    Inherits System.Windows.Forms.Form

#Region " Componenti generati da Progettazione Windows Form "

    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents LblDecrSub As System.Windows.Forms.Label
    Friend WithEvents LblPercStr As System.Windows.Forms.Label
    Friend WithEvents LblPercLar As System.Windows.Forms.Label
    Friend WithEvents LblTempoSg As System.Windows.Forms.Label
    Friend WithEvents LblTempoAnt As System.Windows.Forms.Label
    Friend WithEvents LblElemMed As System.Windows.Forms.Label
    Friend WithEvents TxtElemMed As System.Windows.Forms.TextBox
    Friend WithEvents TxtTempoAnt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTempoSg As System.Windows.Forms.TextBox
    Friend WithEvents TxtPercLar As System.Windows.Forms.TextBox
    Friend WithEvents TxtPercStr As System.Windows.Forms.TextBox
    Friend WithEvents TxtDecrSub As System.Windows.Forms.TextBox
    Friend WithEvents Panel35 As System.Windows.Forms.Panel
    Friend WithEvents Panel36 As System.Windows.Forms.Panel
    Friend WithEvents Panel37 As System.Windows.Forms.Panel
    Friend WithEvents TxtPercErr As System.Windows.Forms.TextBox
    Friend WithEvents LblPercErr As System.Windows.Forms.Label
    Friend WithEvents Panel38 As System.Windows.Forms.Panel
    Friend WithEvents Panel39 As System.Windows.Forms.Panel
    Friend WithEvents TxtDivTem As System.Windows.Forms.TextBox
    Friend WithEvents LblDivTem As System.Windows.Forms.Label
    Friend WithEvents Panel40 As System.Windows.Forms.Panel
    Friend WithEvents Panel41 As System.Windows.Forms.Panel
    Friend WithEvents TxtDecrNota As System.Windows.Forms.TextBox
    Friend WithEvents LblDecrNota As System.Windows.Forms.Label
    Friend WithEvents Panel42 As System.Windows.Forms.Panel
    Friend WithEvents Panel43 As System.Windows.Forms.Panel
    Friend WithEvents TxtSogliaDec As System.Windows.Forms.TextBox
    Friend WithEvents LblSogliaDec As System.Windows.Forms.Label
    Friend WithEvents Panel44 As System.Windows.Forms.Panel
    Friend WithEvents Panel45 As System.Windows.Forms.Panel
    Friend WithEvents TxtSogliaScar As System.Windows.Forms.TextBox
    Friend WithEvents LblSogliaScar As System.Windows.Forms.Label
    Friend WithEvents Panel46 As System.Windows.Forms.Panel
    Friend WithEvents Panel47 As System.Windows.Forms.Panel
    Friend WithEvents TxtFilToni As System.Windows.Forms.TextBox
    Friend WithEvents LblFilToni As System.Windows.Forms.Label
    Friend WithEvents Panel49 As System.Windows.Forms.Panel
    Friend WithEvents Panel50 As System.Windows.Forms.Panel
    Friend WithEvents Panel51 As System.Windows.Forms.Panel
    Friend WithEvents Panel52 As System.Windows.Forms.Panel
    Friend WithEvents TxtScPort As System.Windows.Forms.TextBox
    Friend WithEvents LblScPort As System.Windows.Forms.Label
    Friend WithEvents Panel53 As System.Windows.Forms.Panel
    Friend WithEvents Panel54 As System.Windows.Forms.Panel
    Friend WithEvents Panel55 As System.Windows.Forms.Panel
    Friend WithEvents TxtScSub As System.Windows.Forms.TextBox
    Friend WithEvents LblScSub As System.Windows.Forms.Label
    Friend WithEvents Panel56 As System.Windows.Forms.Panel
    Friend WithEvents TxtScToni As System.Windows.Forms.TextBox
    Friend WithEvents LblScToni As System.Windows.Forms.Label
    Friend WithEvents Panel57 As System.Windows.Forms.Panel
    Friend WithEvents Panel58 As System.Windows.Forms.Panel
    Friend WithEvents TblPot As GridEx
    Friend WithEvents EmcDataGridTableStyle2 As RENRILIODataGridTableStyle
    Friend WithEvents EmcNoEditTextBoxColumn5 As RENRILIONoEditTextBoxColumn
    Friend WithEvents EMCEditTextBoxColumn6 As RENRILIOEditTextBoxColumn

#End Region

End Class
