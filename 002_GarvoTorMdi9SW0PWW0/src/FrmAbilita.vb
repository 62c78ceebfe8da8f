''' <summary>
''' Checks an activation code typed by the user against a serial computed from the user name. On a
''' match it writes the user file, reads it back, and closes the form. Call inizializza first to
''' load the captions and clear the fields. The name box's TextChanged handler keeps the shared
''' UserName current, and the check relies on it.
''' </summary>
Public Class FrmAbilita
    Inherits System.Windows.Forms.Form
    Private Const nometabpag As String = "RenrilioPrg"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub inizializza()
        Me.Text = LeggiStr(280, nometabpag)
        LblNomeUt.Text = LeggiStr(250, nometabpag)
        TxtNomeUt.Text = ""
        TxtNomeUt.MaxLength = 16
        LblCodAbil.Text = LeggiStr(251, nometabpag)
        TxtCodAbil.Text = ""
        TxtCodAbil.MaxLength = 19
        CmdControlla.Text = LeggiStr(253, nometabpag)
        CmdEsci.Text = LeggiStr(256, nometabpag)
    End Sub


    Private Sub CmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEsci.Click
        ' End stops the whole application, so this button quits rather than returning to the
        ' caller.
        Dispose(True)
        End
    End Sub

    Private Sub CmdControlla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdControlla.Click
        Dim nomefil As String
        Dim codabilit As String
        Dim seriale As String
        ' Dashes are removed before the compare, so "AB-CD" matches a serial of "ABCD". Case was
        ' already folded to upper while typing.
        codabilit = TxtCodAbil.Text.Replace("-", "")
        seriale = calcola_seriale(UserName)
        If codabilit = "" Or TxtNomeUt.Text = "" Then
            MessageBox.Show(LeggiStr(252, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If codabilit <> seriale Then
            MessageBox.Show(LeggiStr(255, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Success needs both the write and a non-empty result read back from the same file.
        ' Otherwise the invalid-code warning is shown.
        CreaFileUtente(UserName, seriale, DirPrinc & "Fpc.dat")
        nomefil = ControllaUtenteDaFile(DirPrinc & "Fpc.dat")
        If nomefil <> "" Then
            Dispose(True)
        Else
            MessageBox.Show(LeggiStr(255, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    Private Sub TxtCodAbil_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodAbil.Enter
        TxtCodAbil.SelectAll()
    End Sub

    Private Sub TxtCodAbil_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCodAbil.TextChanged
        TxtCodAbil.SelectionStart = Len(TxtCodAbil.Text)
        TxtCodAbil.Text = Trim(UCase(TxtCodAbil.Text))
    End Sub

    Private Sub TxtNomeUt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNomeUt.Enter
        TxtNomeUt.SelectAll()
    End Sub

    Private Sub TxtNomeUt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNomeUt.TextChanged
        TxtNomeUt.SelectionStart = Len(TxtNomeUt.Text)
        ' calcola_seriale in CmdControlla_Click reads this trimmed, upper-cased name.
        UserName = Trim(UCase(TxtNomeUt.Text))
    End Sub
End Class
