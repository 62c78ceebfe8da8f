''' <summary>
''' Options > General: the options of RenrilioUser.ini that no other window sets, the device type
''' (Apparato) and whether the tree shows only the latest plug-in for each firmware (UltimoPlugIn).
''' A change is written at once; UltimoPlugIn also rebuilds the main form's tree.
''' </summary>
Public Class FrmImpostGen
    Const nometab As String = "RenrilioPrg"
    Dim FrmPrinc As FrmMain
    Dim Caricato As Boolean = False

    Public Sub inizializza(ByVal FrmPassato As FrmMain)
        FrmPrinc = FrmPassato
        Me.Text = LeggiStr(4, nometab)
        LblApparato.Text = LeggiStr(40, nometab)
        ChkUltimoPlugIn.Text = LeggiStr(41, nometab)
        CmbApparato.Items.Clear()
        CmbApparato.Items.AddRange(New String() {"Ward", "ColdFire"})
        If Not CmbApparato.Items.Contains(TipoProgrammazione) Then CmbApparato.Items.Add(TipoProgrammazione)
        CmbApparato.SelectedItem = TipoProgrammazione
        ChkUltimoPlugIn.Checked = OptionSoloUltimoPlugIn
        Caricato = True
    End Sub

    Private Function IniUtente() As cInifile
        IniUtente = New cInifile
        IniUtente.Path = DirUtente & "\" & NomeIniUtente
    End Function

    Private Sub CmbApparato_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbApparato.SelectedIndexChanged
        If Not Caricato Then Exit Sub
        TipoProgrammazione = CmbApparato.Text
        ScriviCampoIni(IniUtente(), "Opzioni", "Apparato", TipoProgrammazione)
    End Sub

    Private Sub ChkUltimoPlugIn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUltimoPlugIn.CheckedChanged
        If Not Caricato Then Exit Sub
        OptionSoloUltimoPlugIn = ChkUltimoPlugIn.Checked
        ScriviCampoIni(IniUtente(), "Opzioni", "UltimoPlugIn", CStr(OptionSoloUltimoPlugIn))
        FrmPrinc.CaricaTreeview()
        FrmPrinc.TreeView1.ExpandAll()
    End Sub
End Class
