''' <summary>A 0-based list of values: the stored SMS texts of StrSMS.</summary>
Public Class ClsCollectionObject
    ''' <summary>
    ''' Values keep insertion order and duplicates; Add appends at index Count.
    ''' </summary>
    Private valori As New List(Of Object)

    Public Sub Clear()
        valori.Clear()
    End Sub

    Public Sub Add(ByVal valore As Object)
        valori.Add(valore)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return valori.Count
        End Get
    End Property

    ''' <summary>
    ''' An index outside 0 to Count - 1 raises ArgumentOutOfRangeException on get or set; setting
    ''' replaces a value and never appends.
    ''' </summary>
    Default Public Property Item(ByVal Indice As Integer) As Object
        Get
            Return valori(Indice)
        End Get
        Set(ByVal value As Object)
            valori(Indice) = value
        End Set
    End Property
End Class
