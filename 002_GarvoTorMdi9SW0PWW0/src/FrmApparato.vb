''' <summary>
''' Device > Read device (superuser only): shows the device set-up the program hands to its
''' plug-ins, the device type (Apparato) and the serial port (ComPort) of RenrilioUser.ini.
''' </summary>
Public Class FrmApparato
    Const nometab As String = "RenrilioPrg"

    Public Sub inizializza()
        Me.Text = LeggiStr(71, nometab)
        LblApparato.Text = LeggiStr(40, nometab)
        LblCom.Text = LeggiStr(31, nometab)
        Aggiorna()
    End Sub

    Public Sub Aggiorna()
        LblApparatoVal.Text = TipoProgrammazione
        LblComVal.Text = "Com " & ComPort
    End Sub
End Class
