''' <summary>
''' Groups three CollectionRENRILIO fields, which Clearall empties together without any error
''' handling.
''' </summary>
Public Class ClsMsgOperativi
    Public TipoScaricato As New CollectionRENRILIO
    Public CaratteriOccupati As New CollectionRENRILIO
    Public NumeroCampo As New CollectionRENRILIO
    Public Sub Clearall()
        TipoScaricato.Clearall()
        CaratteriOccupati.Clearall()
        NumeroCampo.Clearall()
    End Sub
End Class
