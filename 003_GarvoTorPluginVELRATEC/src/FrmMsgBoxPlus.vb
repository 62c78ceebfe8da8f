' A composable message box form, hidden at construction with all its parts hidden. Testo sets the
' message, AbilitaTasti picks which controls show and the button captions, and InserisciImagine
' sets the icon. Cmd1 sets StatoYesNo to True and Cmd2 sets it to False, and either click hides
' the form. Statocheck follows the check box, so both public fields hold the outcome once the form
' is hidden.
Partial Public Class FrmMsgBoxPlus
    ''' <summary>
    ''' Passed with a caption index to LeggiStr to fetch the button captions.
    ''' </summary>
    Const nometabpag As String = "PagMsgBoxPlus"

    Public Enum ImmaginiMsgBox
        Esclamazione = 1
        Informazione = 2
        Critico = 3
        Domanda = 4
    End Enum

    Public Enum TipiTasti
        OkOnly = 1
        OkCancel = 2
        YesNo = 3
    End Enum

    Public Statocheck As Boolean
    Public StatoYesNo As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.Visible = False
        Text1.Visible = False
        Check1.Visible = False
        Cmd1.Visible = False
        Cmd2.Visible = False
        ' Both results start False, so a form closed without any click reports False.
        Statocheck = False
        StatoYesNo = False

    End Sub

    Public Sub Testo(ByVal StrVisu As String)
        Visible = False
        ' The leading line break pushes the message down one line.
        Text1.Text = vbCrLf & StrVisu
        Text1.BorderStyle = BorderStyle.None
        Text1.Visible = True

    End Sub

    Public Sub AbilitaTasti(ByVal AbilitaCheck As Boolean, ByVal AbilitaCmd1 As Boolean, ByVal AbilitaCmd2 As Boolean, ByVal Tasti As TipiTasti)
        Check1.Visible = AbilitaCheck
        Cmd1.Visible = AbilitaCmd1
        Cmd2.Visible = AbilitaCmd2

        ' OkOnly sets only Cmd1's caption, and any other value leaves both captions unchanged.
        Select Case Tasti
            Case TipiTasti.OkOnly
                Cmd1.Text = LeggiStr(1, nometabpag)
            Case TipiTasti.OkCancel
                Cmd1.Text = LeggiStr(1, nometabpag)
                Cmd2.Text = LeggiStr(2, nometabpag)
            Case TipiTasti.YesNo
                Cmd1.Text = LeggiStr(3, nometabpag)
                Cmd2.Text = LeggiStr(4, nometabpag)
        End Select
    End Sub

    Public Sub InserisciImagine(ByVal NumImage As ImmaginiMsgBox)
        ' The enum value is the list index as it stands, so Esclamazione (1) picks image 1, and
        ' image 0 is never chosen.
        Image1.Image = ImageList1.Images(NumImage)
    End Sub

    Private Sub Check1_CheckStateChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check1.CheckStateChanged
        ' Follows the box, so it records whether it is currently checked.
        Statocheck = Check1.Checked
    End Sub

    Private Sub Cmd1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd1.Click
        StatoYesNo = True
        Me.Visible = False
    End Sub

    Private Sub Cmd2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd2.Click
        StatoYesNo = False
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Focus leaves the message text for Cmd1; if that throws, the form takes focus instead.
    ''' </summary>
    Private Sub Text1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Enter
        Try
            Cmd1.Focus()
        Catch
            Me.Focus()
        End Try
    End Sub
End Class
