Imports System.Reflection

''' <summary>
''' The plug-in's About box (MdiFrm, ? > About): product, version and copyright of the plug-in's
''' assembly. OK closes it.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private Const nometabpag As String = "PagAbout"

    Friend LblProdotto As New Label, LblVersione As New Label, LblCopyright As New Label
    Friend WithEvents CmdOK As New Button

    Public Sub New()
        MyBase.New()
        Dim assembly As System.Reflection.Assembly = GetType(frmAbout).Assembly
        Dim prodotto() As Object = assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)
        Dim copyright() As Object = assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
        If prodotto.Length > 0 Then
            LblProdotto.Text = CType(prodotto(0), AssemblyProductAttribute).Product
        Else
            LblProdotto.Text = assembly.GetName.Name
        End If
        LblVersione.Text = LeggiStr(2, nometabpag) & " " & assembly.GetName.Version.ToString
        If copyright.Length > 0 Then LblCopyright.Text = CType(copyright(0), AssemblyCopyrightAttribute).Copyright
        LblProdotto.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
        LblProdotto.SetBounds(15, 15, 360, 25)
        LblVersione.SetBounds(15, 50, 360, 20)
        LblCopyright.SetBounds(15, 75, 360, 20)
        ' With the client width of 390, the button ends at 280 + 90 = 370, leaving a 20-pixel
        ' right margin; the labels end at 375.
        CmdOK.SetBounds(280, 110, 90, 25)
        CmdOK.Text = LeggiStr(3, nometabpag)
        Controls.AddRange(New Control() {LblProdotto, LblVersione, LblCopyright, CmdOK})
        Text = LeggiStr(1, nometabpag)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(390, 150)
        ' OK serves as both accept and cancel button, so Enter and Escape each close the box
        ' through CmdOK_Click.
        AcceptButton = CmdOK
        CancelButton = CmdOK
    End Sub

    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Close()
    End Sub

End Class
