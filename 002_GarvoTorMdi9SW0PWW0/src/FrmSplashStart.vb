''' <summary>
''' The splash shown while the start scans the plug-ins and firmware; Text1 shows each step.
''' </summary>
Public Class FrmSplashStart
    Private Sub FrmSplashStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblTitolo.Text = Application.ProductName & " Ver. " & Application.ProductVersion
    End Sub
End Class
