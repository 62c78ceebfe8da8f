''' <summary>The bytes of one reply, 0-based.</summary>
Public Class ClsCollectionByte
    Private valori As New List(Of Byte)

    Public Sub Clear()
        valori.Clear()
    End Sub

    ''' <summary>
    ''' This appends the first Count bytes of Bytes. A Count larger than the array throws only after
    ''' the earlier bytes have been added.
    ''' </summary>
    Public Sub Add(ByVal Bytes() As Byte, ByVal Count As Integer)
        For i As Integer = 0 To Count - 1
            valori.Add(Bytes(i))
        Next
    End Sub

    Default Public ReadOnly Property Item(ByVal Indice As Integer) As Byte
        Get
            Return valori(Indice)
        End Get
    End Property
End Class
