''' <summary>
''' Help > About: product, version, description and copyright, read from the program's assembly.
''' </summary>
Public Class frmAbout
    Const nometab As String = "RenrilioPrg"

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim info As New AssemblyInfo
        Me.Text = LeggiStr(184, nometab)
        LblProdotto.Text = info.Product
        ' The translated label and the assembly version are joined by one space.
        LblVersione.Text = LeggiStr(185, nometab) & " " & info.Version
        LblDescrizione.Text = info.Description
        LblCopyright.Text = info.Copyright
        CmdOK.Text = LeggiStr(21, nometab)
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Me.Close()
    End Sub
End Class
