''' <summary>
''' The "please wait" window shown while a plug-in loads; Label1 holds the message.
''' </summary>
Public Class FrmWait
    Public Sub inizializza(ByVal Testo As String)
        Me.Text = Application.ProductName
        Label1.Text = Testo
    End Sub
End Class
