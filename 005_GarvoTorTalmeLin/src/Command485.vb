''' <summary>The message types of the 485 protocol, by name.</summary>
Public Class Command485
    Public Structure Cmd485
        Public Group As String
        Public Iscommand As Boolean
        Public Name As String
        Public Description As String
        Public Comando As Integer
    End Structure

    Private comandi As New Dictionary(Of String, Cmd485)

    Public Sub Clear()
        comandi.Clear()
    End Sub

    Public Sub Add(ByVal Chiave As String, ByVal Comando As Cmd485)
        ' Assigning by key replaces an earlier command with the same key instead of throwing, as
        ' Dictionary.Add would.
        comandi(Chiave) = Comando
    End Sub
End Class
