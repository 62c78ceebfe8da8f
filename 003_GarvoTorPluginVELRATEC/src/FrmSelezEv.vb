' Lets the caller pick one of two event kinds with a pair of radio buttons. The caller sets
' Selezione and calls inizializza, which loads the captions from the PagAbilAssociaz string
' section and checks the matching button. The caller then shows the form and reads Selezione after
' CmdOK closes it.
Partial Public Class FrmSelezEv

    Public Enum TipoEvSelez
        Eventi = 1
        EventiTast = 2
    End Enum

    Public Selezione As TipoEvSelez = FrmSelezEv.TipoEvSelez.Eventi

    'Chiamata richiesta da Progettazione Windows Form.
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub

    Const nometabpag As String = "PagAbilAssociaz"
    Public Sub inizializza()
        With Me
            FrameTypeEv.Text = Program.LeggiStr(700, nometabpag)
            CmdEvAz.Text = Program.LeggiStr(701, nometabpag)
            CmdEvTast.Text = Program.LeggiStr(702, nometabpag)
            CmdOK.Text = Program.LeggiStr(703, nometabpag)
            ' Any value other than Eventi, including one outside the enum, checks CmdEvTast.
            If Selezione <> TipoEvSelez.Eventi Then
                .CmdEvTast.Checked = True
            Else
                .CmdEvAz.Checked = True
            End If
        End With
    End Sub

    Private Sub CmdEvAz_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEvAz.CheckedChanged
        ' Only this handler links the two buttons, so unchecking CmdEvAz always checks CmdEvTast.
        If CmdEvAz.Checked = True Then
            CmdEvTast.Checked = False
        Else
            CmdEvTast.Checked = True
        End If
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        If CmdEvAz.Checked = True Then
            Selezione = TipoEvSelez.Eventi
        Else
            Selezione = TipoEvSelez.EventiTast
        End If
        ' Selezione is set before Close; the caller reads it and disposes the form.
        Me.Close()
    End Sub
End Class
