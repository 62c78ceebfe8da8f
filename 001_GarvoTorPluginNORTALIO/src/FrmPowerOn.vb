' Partial form whose shown part builds its controls, marks itself not yet initialized, places one
' label and hands itself to GestForm.AggiungiFormDaLista during construction. Dispose releases the
' designer components container, then the base form's resources.
Imports TalmeLin

Partial Public Class FrmPowerOn
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblAccSucc As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbVolFoniaS As System.Windows.Forms.ComboBox
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LblPrimaAcc As System.Windows.Forms.Label

    Private Const nometabpag = "PagPowerOn"
    Private inizializzato As Boolean
    Private localstrutt As StrSingle
    Private AbilitaRedim As Boolean
    Private FrmPadre As Object

    Private Loc_Contr_LCD As Integer
    Public GiaAttivato As Boolean

#Region " Codice generato da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form 
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

        Me.inizializzato = False

        ' Set after InitializeComponent, so this value overrides any Top the designer gave
        ' LblAccSucc.
        LblAccSucc.Top = 15

        ' Runs last, so the form handed to GestForm already has its controls built and its flag
        ' reset.
        Call GestForm.AggiungiFormDaLista(Me)
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when no container-owned components were created, so it is
            ' checked first.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called whether disposing is True or False, so the base Form always runs its own cleanup.
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
