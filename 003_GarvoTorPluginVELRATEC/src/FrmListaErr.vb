' Lists the errors and warnings held in a ClsError, and on double-click hides itself and opens the
' page recorded for the chosen entry. The constructor sets an empty ClsError, which inizializza
' replaces with the caller's list while filling the rows.
Imports GarvoTor.Plugin_VELRATEC.Program

Public Class FrmListaErr
    Inherits System.Windows.Forms.Form
    Dim loclista As ClsError

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        loclista = New ClsError()
    End Sub

    Private Sub FrmListaErr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then

        End If
    End Sub

    Public Sub inizializza(ByRef Lista As ClsError)

        Dim m As Integer
        Dim LocRighe As Object
        loclista = Lista
        Me.Text = LeggiStr(100, "PagErrori")
        LstErrori.Columns(0).Text = LeggiStr(9, "PagErrori")
        LstErrori.Columns(0).Width = AdattaHeightEWidth(Me.Width - 10)
        ' A Count of zero is False, so an empty list leaves the view without rows.
        If (loclista.DescrErrore.Count) Then
            For m = 1 To loclista.DescrErrore.Count
                LocRighe = loclista.ErrororType(m)
                ' Entries of any other type are skipped, so the shown numbers can have gaps.
                If LocRighe = ModulePrinc.TypeOfError.Errors Then
                    ' The last argument picks the row icon: 0 for errors, 1 for warnings.
                    LstErrori.Items.Add(" " & m.ToString & "   " & LeggiStr(40, "PagErrori") & " : " & loclista.DescrErrore(m), 0)
                ElseIf LocRighe = ModulePrinc.TypeOfError.Warning Then
                    LstErrori.Items.Add(" " & m.ToString & "   " & LeggiStr(41, "PagErrori") & " : " & loclista.DescrErrore(m), 1)
                End If
            Next
        End If
        AssegnaHelp(Me, HelpProvider1, "ListaErr.htm")

    End Sub
    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub

    Private Sub LstErrori_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstErrori.DoubleClick
        Me.Visible = False
        ' The ClsError collections are read from 1, so list row 0 maps to entry 1 of each.
        GestForm.ApriForm(loclista.PageToOpen(LstErrori.FocusedItem.Index + 1), loclista.PosizFinestra(LstErrori.FocusedItem.Index + 1), loclista.PosizControllo(LstErrori.FocusedItem.Index + 1), loclista.PosizIndice(LstErrori.FocusedItem.Index + 1), True, True)
    End Sub
End Class
