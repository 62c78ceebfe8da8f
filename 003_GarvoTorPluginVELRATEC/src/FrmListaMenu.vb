' Shows a menu of actions and returns the code of the chosen one. inizializza lists the action
' names for the codes in locstr.MatrMenu and keeps those codes in CollTMp in the same order. A
' click, Enter or OK then maps the selected row back to its code in ElementoSelezionato, while
' Cancel and Delete leave it at -1.
Option Strict On
Option Explicit On 
Imports emcCom
Public Class FrmListaMenu
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ElementoSelezionato = -1
    End Sub

#End Region
    Private Const nometabpag As String = "PagMenuImpost"

    ''' <summary>
    ''' Visual Basic Collection, indexed from 1: row n of LstAzMenu matches item n + 1, and each
    ''' item is keyed by its row index as text.
    ''' </summary>
    Dim CollTMp As New Collection

    Public ElementoSelezionato As Long


    Public Sub inizializza(ByVal locstr As StrMenu, ByVal ListaAzioni As ClsEvAz)
        Dim i As Long


        ' Emptied first so that a repeated call cannot leave codes from an earlier menu out of
        ' step with the new rows.
        While CollTMp.Count <> 0
            CollTMp.Remove(1)
        End While

        ElementoSelezionato = -1

        Me.Text = LeggiStr(3, nometabpag)
        CmdOK.Text = LeggiStr(4, nometabpag)
        CmdAnnulla.Text = LeggiStr(5, nometabpag)
        
        LstAzMenu.Items.Clear()


        ' Runs from 0 to the upper bound inclusive; for MatrMenu = {7, 3}, row 0 shows the name
        ' for code 7 and row 1 shows the name for code 3.
        For i = 0 To UBound(locstr.MatrMenu)
            LstAzMenu.Items.Add(ListaAzioni.Name.Item(locstr.MatrMenu(CInt(i))))
            CollTMp.Add(locstr.MatrMenu(CInt(i)), i.ToString)
        Next

    End Sub
    Private Sub EseguiComandiElementoSelezionato()
        Try
            ' In that example, selecting row 1 reads Item(2), which is 3. With no row selected,
            ' Item(0) throws and the previous value is kept.
            ElementoSelezionato = CType(CollTMp.Item(lstAzMenu.SelectedIndex + 1), Long)
        Catch
            'Pulisce errore
        End Try

    End Sub

    Private Sub LstAzMenu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LstAzMenu.Click
        EseguiComandiElementoSelezionato()
    End Sub
    Private Sub LstAzMenu_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LstAzMenu.DoubleClick
        EseguiComandiElementoSelezionato()
        Me.Close()
    End Sub
    Private Sub LstAzMenu_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LstAzMenu.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                EseguiComandiElementoSelezionato()
                Me.Close()
            Case System.Windows.Forms.Keys.Delete 'Canc
                ElementoSelezionato = -1
                Me.Close()

        End Select
    End Sub
    Private Sub CmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdAnnulla.Click
        ElementoSelezionato = -1
        Me.Close()
    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        ' Closes with whatever the last click chose, or -1 if none.
        Me.Close()
    End Sub
End Class
