''' <summary>
''' Modal picker of one association among those passed (positions in the configuration's Eventi,
''' 0-based, as FrmEvAz and FrmEvTast find them by action or by timer): one row each with its
''' number, event, actions (with their timers) and description. OK, Enter or a double-click
''' chooses the current row: AssSelez is its association and EvSelez its event; Cancel or Escape
''' leaves both at -1. FrmAss is the same list of every association in use.
''' </summary>
Public Class FrmEventiUguali
    Inherits System.Windows.Forms.Form

    Protected Const nometabpag As String = "PagEvUguali"

    Public AssSelez As Long = -1
    Public EvSelez As Long = -1

    Protected Friend WithEvents TblAss As GridEx
    Protected WithEvents CmdOK As New Button
    Protected WithEvents CmdAnnulla As New Button

    Private Associazioni As CollectionRENRILIO
    Private LocalEventi As Collection
    Private Selezionabile As Boolean = True

    Public Sub New()
        MyBase.New()
        Dim pannello As New Panel
        TblAss = CreaGriglia("TableAss", New Integer() {50, 220, 420, 200}, 0)
        TblAss.Dock = DockStyle.Fill
        pannello.Dock = DockStyle.Bottom
        pannello.Height = 40
        CmdOK.SetBounds(10, 8, 100, 25)
        CmdAnnulla.SetBounds(120, 8, 100, 25)
        pannello.Controls.AddRange(New Control() {CmdOK, CmdAnnulla})
        Controls.Add(TblAss)
        Controls.Add(pannello)
        AcceptButton = CmdOK
        CancelButton = CmdAnnulla
        StartPosition = FormStartPosition.CenterScreen
        Size = New Size(940, 450)
        IntestaGriglia(TblAss, LeggiStr(2, nometabpag), LeggiStr(3, nometabpag), LeggiStr(4, nometabpag), LeggiStr(5, nometabpag))
        Text = LeggiStr(1, nometabpag)
        TblAss.CaptionText = LeggiStr(1, nometabpag)
        CmdOK.Text = LeggiStr(6, nometabpag)
        CmdAnnulla.Text = LeggiStr(7, nometabpag)
    End Sub

    ''' <summary>
    ''' coll holds the associations to list; with Selezionabile False the list is only shown and
    ''' OK is hidden.
    ''' </summary>
    Public Sub inizializza(ByVal coll As CollectionRENRILIO, ByVal ListAz As ClsEvAz, ByVal ListEv As ClsEvAz, ByVal strutt As Parametri_Radio_Cassetto, ByVal Selezionabile As Boolean)
        Carica(coll, ListAz, ListEv, strutt.Eventi, strutt.Timer)
        Me.Selezionabile = Selezionabile
        CmdOK.Visible = Selezionabile
    End Sub

    Protected Sub Carica(ByVal coll As CollectionRENRILIO, ByVal ListAz As ClsEvAz, ByVal ListEv As ClsEvAz, ByVal struttAss As Collection, ByVal timer As StrTimer)
        Dim tabella As DataTable = TabellaGriglia(TblAss)
        Dim i As Integer
        Dim ass As StrEventi
        Associazioni = coll
        LocalEventi = struttAss
        tabella.Rows.Clear()
        For i = 0 To coll.Count - 1
            ass = struttAss.Item(CInt(coll.Item(i)) + 1)
            tabella.Rows.Add(New Object() {CStr(coll.Item(i)), ListEv.Name.Item(ass.evento), TestoAzioni(ass, ListAz, timer), ass.Descrizione})
        Next
    End Sub

    ''' <summary>The actions of an association, by name, each with its timer (number and seconds) if any.</summary>
    Friend Shared Function TestoAzioni(ByVal ass As StrEventi, ByVal ListAz As ClsEvAz, ByVal timer As StrTimer) As String
        Dim k As Integer
        Dim azioni As String = ""
        For k = 0 To ass.azione.Count - 1
            If ass.azione.Item(k) <> 0 Then
                If azioni <> "" Then azioni &= ", "
                azioni &= ListAz.Name.Item(CInt(ass.azione.Item(k)))
                If ass.Timer.Item(k) <> 0 Then azioni &= " (T" & ass.Timer.Item(k) & " " & timer.Timer.Item(CInt(ass.Timer.Item(k)) - 1) / 1000 & " s)"
            End If
        Next
        Return azioni
    End Function

    ''' <summary>Chooses the association on the current row.</summary>
    Public Sub Conferma()
        If Not Selezionabile Or Associazioni Is Nothing Then Exit Sub
        If TblAss.CurrentRowIndex < 0 Or TblAss.CurrentRowIndex >= Associazioni.Count Then Exit Sub
        AssSelez = CLng(Associazioni.Item(TblAss.CurrentRowIndex))
        EvSelez = LocalEventi.Item(AssSelez + 1).evento
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Conferma()
    End Sub

    Private Sub CmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAnnulla.Click
        AssSelez = -1
        EvSelez = -1
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub TblAss_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblAss.DoubleClick
        Conferma()
    End Sub

    Private Sub TblAss_RENRILIOKeyDialog(ByVal keyData As Keys) Handles TblAss.RENRILIOKeyDialog
        If keyData = Keys.Enter Then Conferma()
    End Sub

End Class
