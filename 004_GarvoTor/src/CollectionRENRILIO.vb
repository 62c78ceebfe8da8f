''' <summary>
''' Keyed, 0-based collection of the Str* classes. A String index looks up a key, any other
''' index is a position.
''' </summary>
Public Class CollectionRENRILIO
    Private valori As New List(Of Object)
    Private chiavi As New List(Of String)

    Public Sub Add(ByVal Valore As Object, Optional ByVal Chiave As Object = -1)
        valori.Add(Valore)
        chiavi.Add(CStr(Chiave))
    End Sub

    Private Function Posizione(ByVal Indice As Object) As Integer
        If TypeOf Indice Is String Then Return chiavi.IndexOf(CStr(Indice))
        Return CInt(Indice)
    End Function

    Default Public Property Item(ByVal Indice As Object) As Object
        Get
            Return valori(Posizione(Indice))
        End Get
        Set(ByVal Valore As Object)
            valori(Posizione(Indice)) = Valore
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return valori.Count
        End Get
    End Property

    Public Sub Clearall()
        valori.Clear()
        chiavi.Clear()
    End Sub

    ''' <summary>Position of the first item equal to Valore, or -1.</summary>
    Public Function FindCar(ByVal Valore As Object) As Integer
        For i As Integer = 0 To valori.Count - 1
            If Uguale(valori(i), Valore) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Every item equal to Vecchio becomes Nuovo.</summary>
    Public Sub RemplaceVal(ByVal Vecchio As Object, ByVal Nuovo As Object)
        For i As Integer = 0 To valori.Count - 1
            If Uguale(valori(i), Vecchio) Then valori(i) = Nuovo
        Next
    End Sub

    ''' <summary>Copies items and keys into Destinazione.</summary>
    Public Sub Clona(ByRef Destinazione As CollectionRENRILIO)
        If Destinazione Is Nothing Then Destinazione = New CollectionRENRILIO
        Destinazione.Clearall()
        For i As Integer = 0 To valori.Count - 1
            Destinazione.Add(valori(i), chiavi(i))
        Next
    End Sub

    ''' <summary>Number of items equal to Valore.</summary>
    Public Function ContaCaratterePassato(ByVal Valore As Object) As Integer
        Dim n As Integer = 0
        For Each v As Object In valori
            If Uguale(v, Valore) Then n += 1
        Next
        Return n
    End Function

    Private Shared Function Uguale(ByVal a As Object, ByVal b As Object) As Boolean
        If a Is Nothing OrElse b Is Nothing Then Return a Is b
        If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDbl(a) = CDbl(b)
        Return CStr(a) = CStr(b)
    End Function
End Class
