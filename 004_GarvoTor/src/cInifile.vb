Imports System.IO

''' <summary>
''' One key of an INI file: set Path, Section and Key; reading Value gives the stored text ("" when
''' missing), setting it writes the file at once.
''' </summary>
Public Class cInifile
    Public Path As String = ""
    Public Section As String = ""
    Public Key As String = ""

    Public Property Value() As String
        Get
            Dim inSection As Boolean = False
            If Not File.Exists(Path) Then Return ""
            For Each riga As String In File.ReadAllLines(Path)
                Dim t As String = riga.Trim
                If t.StartsWith("[") Then
                    inSection = ESezione(t)
                ElseIf inSection AndAlso EChiave(t) Then
                    Return t.Substring(t.IndexOf("="c) + 1)
                End If
            Next
            Return ""
        End Get
        Set(ByVal valore As String)
            Dim righe As New List(Of String)
            If File.Exists(Path) Then righe.AddRange(File.ReadAllLines(Path))
            Dim inizio As Integer = -1, fine As Integer = righe.Count
            For i As Integer = 0 To righe.Count - 1
                Dim t As String = righe(i).Trim
                If t.StartsWith("[") Then
                    If inizio >= 0 Then fine = i : Exit For
                    If ESezione(t) Then inizio = i
                ElseIf inizio >= 0 AndAlso EChiave(t) Then
                    righe(i) = Key & "=" & valore
                    File.WriteAllLines(Path, righe.ToArray)
                    Return
                End If
            Next
            If inizio < 0 Then
                righe.Add("[" & Section & "]")
                fine = righe.Count
            End If
            righe.Insert(fine, Key & "=" & valore)
            File.WriteAllLines(Path, righe.ToArray)
        End Set
    End Property

    ''' <summary>True when the trimmed line t is the header of Section.</summary>
    Private Function ESezione(ByVal t As String) As Boolean
        Return String.Compare(t.Trim("["c, "]"c), Section, True) = 0
    End Function

    ''' <summary>True when the trimmed line t sets Key.</summary>
    Private Function EChiave(ByVal t As String) As Boolean
        Return t.Contains("=") AndAlso String.Compare(t.Substring(0, t.IndexOf("="c)).Trim, Key, True) = 0
    End Function
End Class
