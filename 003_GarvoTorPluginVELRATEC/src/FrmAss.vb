''' <summary>
''' Modal picker of one association in use (an event set in the configuration's Eventi), opened by
''' FrmAbilDisAssdaEv to fill an enable or disable slot: the list of FrmEventiUguali over every
''' association whose event is not 0. AssociazioneSelezionata is the one chosen (0-based), -1 if
''' none.
''' </summary>
Public Class FrmAss
    Inherits FrmEventiUguali

    Public Sub New()
        MyBase.New()
        Text = LeggiStr(10, nometabpag)
        TblAss.CaptionText = LeggiStr(10, nometabpag)
    End Sub

    Public ReadOnly Property AssociazioneSelezionata() As Long
        Get
            Return AssSelez
        End Get
    End Property

    Public Sub Inizialilzza(ByVal struttAss As Collection, ByVal timer As StrTimer)
        Dim usate As New CollectionRENRILIO
        Dim i As Integer
        For i = 0 To struttAss.Count - 1
            If struttAss.Item(i + 1).evento <> 0 Then usate.Add(i)
        Next
        Carica(usate, ListActions, ListEvents, struttAss, timer)
    End Sub

End Class
