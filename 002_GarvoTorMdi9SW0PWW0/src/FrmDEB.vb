''' <summary>
''' Tempor > Debug window (superuser only): shows the program's state, its folders, settings and
''' the plug-ins and firmware it has found, as the start and the tree left them.
''' </summary>
Public Class FrmDEB
    Const nometab As String = "RenrilioPrg"

    ''' <summary>
    ''' Builds the whole text in one StringBuilder, one line per setting, then one line per plug-in
    ''' and one per firmware, and assigns it to TxtStato once at the end, so the box shows the state
    ''' as it is when inizializza runs.
    ''' </summary>
    Public Sub inizializza()
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer
        Me.Text = LeggiStr(191, nometab)
        CmdChiudi.Text = LeggiStr(57, nometab)
        sb.AppendLine("DirPrinc = " & DirPrinc)
        sb.AppendLine("DirPlugIns = " & DirPlugIns)
        sb.AppendLine("DirFirmwares = " & DirFirmwares)
        sb.AppendLine("DirFileCfg = " & DirFileCfg)
        sb.AppendLine("DirUtente = " & DirUtente)
        sb.AppendLine("lingua = " & lingua & ", ComPort = " & ComPort & ", Apparato = " & TipoProgrammazione)
        sb.AppendLine("Superutente = " & Superutente & ", VerificaSeSalva = " & VerificaSeSalva & ", UltimoPlugIn = " & OptionSoloUltimoPlugIn)
        sb.AppendLine("UserName = " & UserName)
        ' When ListaPrg is Nothing the plug-in section is left out instead of failing.
        If ListaPrg IsNot Nothing Then
            For i = 0 To ListaPrg.Count - 1
                ' Fields are joined by single spaces after a 0-based index, as in "Plug-in 0: name
                ' version position class".
                sb.AppendLine("Plug-in " & i & ": " & ListaPrg(i).ProgrammerName & " " & ListaPrg(i).Version & " " & ListaPrg(i).FilePosition & " " & ListaPrg(i).ClassName)
            Next
        End If
        If ListaFrm IsNot Nothing Then
            For i = 0 To ListaFrm.Count - 1
                sb.AppendLine("Firmware " & i & ": " & ListaFrm(i).Nomefirmware & " " & ListaFrm(i).WorkDir)
            Next
        End If
        TxtStato.Text = sb.ToString
    End Sub

    Private Sub CmdChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChiudi.Click
        Me.Close()
    End Sub
End Class
