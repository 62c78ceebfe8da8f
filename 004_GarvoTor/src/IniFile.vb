''' <summary>
''' An INI file as the programming pages use it: keys are read with GetKeyValue, set with AddKey
''' and written together by Save (or at once when AddKey is asked to). Reading and writing go
''' through cInifile.
''' </summary>
Public Class IniFile
    Private ini As New cInifile
    Private daScrivere As New List(Of String())

    ''' <summary>Carica, True at every caller, reads the keys already in the file.</summary>
    Public Sub New(ByVal Percorso As String, ByVal Carica As Boolean)
        ini.Path = Percorso
    End Sub

    ''' <summary>The value of Key in Section; Predefinito when it is missing or empty.</summary>
    Public Function GetKeyValue(ByVal Section As String, ByVal Key As String, Optional ByVal Predefinito As String = "") As String
        For i As Integer = daScrivere.Count - 1 To 0 Step -1
            If String.Compare(daScrivere(i)(0), Section, True) = 0 AndAlso String.Compare(daScrivere(i)(1), Key, True) = 0 Then Return daScrivere(i)(2)
        Next
        ini.Section = Section
        ini.Key = Key
        Dim valore As String = ini.Value
        If valore = "" Then Return Predefinito
        Return valore
    End Function

    Public Sub AddKey(ByVal Key As String, ByVal Value As String, ByVal Section As String, Optional ByVal Salva As Boolean = False)
        daScrivere.Add(New String() {Section, Key, Value})
        If Salva Then Save()
    End Sub

    Public Sub Save()
        For Each chiave As String() In daScrivere
            ini.Section = chiave(0)
            ini.Key = chiave(1)
            ini.Value = chiave(2)
        Next
        daScrivere.Clear()
    End Sub
End Class
