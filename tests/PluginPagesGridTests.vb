Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The plug-in's pages that MdiFrm's tree opens (GestForm.ApriForm), started behind the activation
''' check as PluginFinestra says: each page shows the configuration cf and its handlers store the
''' user's edits back into cf; plus the rules the pages rest on.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginPagesGridTests
    Inherits PluginFinestra

    ''' <summary>
    ''' A page sets its grid's current cell while it is still hidden, before Mono's DataGrid has its
    ''' handle: the page opens with no error box, on the cell the page chose.
    ''' </summary>
    <Fact>
    Public Sub GridEx_TheCellAPageSetsBeforeItIsShownHolds()
        Avvia()
        Clicca(Nodo(21))
        Dim p As FrmScannerGr = CType(Figlio(21), FrmScannerGr)
        Assert.Empty(messaggi)
        ' inizializza goes to row 1, Load to the first group column.
        Assert.Equal(New DataGridCell(1, 5), p.TblGrScan.CurrentCell)
    End Sub
End Class
