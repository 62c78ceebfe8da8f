''' <summary>
''' Holds eleven separate CollectionRENRILIO fields, from ID and Name through the group name,
''' description and order. Clearall calls Clearall on each in declaration order. If one call throws,
''' the rest are left uncleared and ControllaErrori gets the method and class name.
''' </summary>
Public Class ClsEvAz
    Public ID As New CollectionRENRILIO
    Public Name As New CollectionRENRILIO
    Public Description As New CollectionRENRILIO
    Public TipoAzione As New CollectionRENRILIO
    Public EnableTast As New CollectionRENRILIO
    Public EnableEvAz As New CollectionRENRILIO
    Public Ordine As New CollectionRENRILIO
    Public Gruppo As New CollectionRENRILIO
    Public NomeGruppo As New CollectionRENRILIO
    Public DescrGruppo As New CollectionRENRILIO
    Public OrdineGruppo As New CollectionRENRILIO
    Public Sub Clearall()
        Try
            ID.Clearall()
            Name.Clearall()
            Description.Clearall()
            TipoAzione.Clearall()
            EnableTast.Clearall()
            EnableEvAz.Clearall()
            Ordine.Clearall()
            Gruppo.Clearall()
            NomeGruppo.Clearall()
            DescrGruppo.Clearall()
            OrdineGruppo.Clearall()
        Catch
            ControllaErrori("Sub Clearall of Class ClsEvAz")
        End Try
    End Sub
End Class
