''' <summary>
''' The activation check of the start: shows FrmAbilita, which writes Fpc.dat when the user types
''' the activation code of the user name. ModMain calls it until Fpc.dat yields a user.
''' </summary>
Module Attivazione
    Public Sub ControllaUtente()
        Dim frm As New FrmAbilita
        frm.inizializza()
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Module
