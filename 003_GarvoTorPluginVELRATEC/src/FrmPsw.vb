''' <summary>
''' Modal password prompt: inizializza must run first to load captions from the PagPassword string
''' table and prefill the box from the supplied parameters; OK copies the typed text into StrPassw
''' and closes, while Cancel closes without touching it.
''' </summary>
Public Class FrmPsw
    Inherits System.Windows.Forms.Form
    Const nometabpag = "PagPassword"
    Dim Loc_Str As Parametri_Radio_Cassetto
    Public StrPassw As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub inizializza(ByVal locstrutt As Parametri_Radio_Cassetto)
        Loc_Str = locstrutt
        Me.Text = LeggiStr(0, nometabpag)
        LblPSW.Text = LeggiStr(1, nometabpag) & vbCrLf & LeggiStr(2, nometabpag)
        ' Characters are masked unless Superutente is True.
        If Superutente = False Then
            TxtPSW.PasswordChar = "*"
        Else
            TxtPSW.PasswordChar = ""
        End If
        ' MaxLength limits only typing, so a longer stored password assigned next still appears
        ' whole.
        TxtPSW.MaxLength = 5
        TxtPSW.Text = locstrutt.parametri.Password
        CmdOK.Text = LeggiStr(10, nometabpag)
        CmdAnnulla.Text = LeggiStr(11, nometabpag)
    End Sub
    Private Sub TxtPSW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPSW.Enter
        TxtPSW.SelectAll()
    End Sub
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' StrPassw is assigned only on this path, so callers read it after the dialog returns.
        StrPassw = TxtPSW.Text
        ' Closed first: a modal dialog only disposed leaves its owner disabled under Mono.
        Me.Close()
        Me.Dispose(True)
    End Sub
    Private Sub CmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnnulla.Click
        ' StrPassw is left unchanged here, so it keeps any earlier value.
        Me.Close()
        Me.Dispose(True)
    End Sub
End Class
