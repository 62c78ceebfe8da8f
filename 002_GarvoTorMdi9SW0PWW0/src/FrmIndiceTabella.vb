''' <summary>
''' The program's list of the modules (cassetti) saved in a configuration file, shown after
''' File > Open; the plug-in holds its own FrmIndiceTabella, which also opens and deletes them.
''' </summary>
Public Class FrmIndiceTabella
    Const nometab As String = "RenrilioPrg"

    ''' <summary>Fills ListaCassetti from the file's Indice table; True when it holds a module.</summary>
    Public Function inizializza(ByRef ds As DataSet, ByRef ListaCassetti() As ClsListaCassetti) As Boolean
        Dim i As Integer
        CaricaListaCassetti(ds, ListaCassetti, "DataOra ASC")
        Me.Text = LeggiStr(231, nometab)
        CmdChiudi.Text = LeggiStr(57, nometab)
        LstCassetti.Items.Clear()
        If IsNothing(ListaCassetti) OrElse IsNothing(ListaCassetti(0)) Then Return False
        For i = 0 To ListaCassetti.Length - 1
            LstCassetti.Items.Add(ListaCassetti(i).nomecassetto & "   " & CStr(ListaCassetti(i).DataOraSalvataggio) & "   " & ListaCassetti(i).Firmware)
        Next
        Return True
    End Function

    Private Sub CmdChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChiudi.Click
        Me.Close()
    End Sub
End Class
