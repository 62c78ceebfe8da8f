''' <summary>
''' The language choice: lists the languages that the program's lng.dat holds (the columns of its
''' RenrilioPrg table) and writes the chosen one as lingua to RenrilioUser.ini. Shown as a dialog
''' on the first start, before the strings are loaded, and as a child window from Options.
''' </summary>
Public Class FrmLng
    Const nometab As String = "RenrilioPrg"

    Public Sub inizializza()
        Me.Text = LeggiStr(2, nometab)
        Label1.Text = LeggiStr(20, nometab)
        CmdOK.Text = LeggiStr(21, nometab)
    End Sub

    Public Sub Aggiorna()
        CmbLingua.SelectedIndex = CmbLingua.Items.IndexOf(lingua)
        If CmbLingua.SelectedIndex < 0 And CmbLingua.Items.Count <> 0 Then CmbLingua.SelectedIndex = 0
    End Sub

    Private Sub FrmLng_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        CmbLingua.Items.Clear()
        If (New ClsCfg).ApriDB(DirPrinc & NomeDbPlug, ds) AndAlso ds.Tables.Contains(nometab) Then
            For Each colonna As DataColumn In ds.Tables(nometab).Columns
                If colonna.ColumnName <> "ID" Then CmbLingua.Items.Add(colonna.ColumnName)
            Next
        End If
        Aggiorna()
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim MyIniFile As New cInifile
        If CmbLingua.SelectedIndex >= 0 Then
            lingua = CmbLingua.Text
            MyIniFile.Path = DirUtente & "\" & NomeIniUtente
            ScriviCampoIni(MyIniFile, "Opzioni", "lingua", lingua)
        End If
        Me.Close()
    End Sub
End Class
