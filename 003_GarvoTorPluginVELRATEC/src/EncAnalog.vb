''' <summary>
''' Detail editor of one analog encoder (StrEncAnalog) on FrmEncAnalog: its 24 notes and durations
''' in grid TblUCEncAnalog (see UcNoteAnalog), whether it plays on the loudspeaker, and its send
''' condition.
''' </summary>
Public Class EncAnalog
    Inherits UcNoteAnalog

    ''' <summary>
    ''' String table page that inizializza reads the labels and note headers from.
    ''' </summary>
    Private Const nometabpag As String = "PagEncoder"

    Friend WithEvents ChkAltoparlante As New CheckBox
    Friend WithEvents NumCondizInvio As New NumericUpDown
    Private LblAltoparlante As New Label, LblCondizInvio As New Label

    Private localstrutt As StrEncAnalog

    Public Sub New()
        MyBase.New()
        CreaGrigliaNote("TableUserEnc", RadioStrutture.ConstEncAnalog.NumNoteMax)
        NumCondizInvio.Maximum = 255
        DisponiRiga(0, 0, LblAltoparlante, ChkAltoparlante)
        DisponiRiga(1, 0, LblCondizInvio, NumCondizInvio)
    End Sub

    Public ReadOnly Property TblUCEncAnalog() As GridEx
        Get
            Return Griglia
        End Get
    End Property

    Public Sub inizializza(ByVal rs As RdBStringhe)
        IntestaNote(rs.LeggiStr(300, nometabpag), rs.LeggiStr(301, nometabpag), rs.LeggiStr(302, nometabpag))
        LblAltoparlante.Text = rs.LeggiStr(303, nometabpag)
        LblCondizInvio.Text = rs.LeggiStr(304, nometabpag)
    End Sub

    ''' <summary>Shows the encoder passed; later edits go into it.</summary>
    Public Sub AggiornaEncoder(ByVal encoder As StrEncAnalog)
        localstrutt = encoder
        ' While Caricamento is True the CheckedChanged and ValueChanged handlers below return at
        ' once, so filling the controls from the encoder neither writes back into it nor calls
        ' AvvisaModifica.
        Caricamento = True
        CaricaNote(encoder.note, encoder.durata, encoder.ConstNoteVisu)
        ' Only a stored 1 shows as checked; 0 or any other value shows unchecked.
        ChkAltoparlante.Checked = (encoder.enc_sel_altoparlante.Value = 1)
        ' NumericUpDown throws if the stored value is outside 0 to 255, the range set in New.
        NumCondizInvio.Value = encoder.enc_sel_condiz_di_invio.Value
        Caricamento = False
    End Sub

    Public Sub TblUCEncAnalog_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Griglia.KeyPress
        TastoSuNote(e)
    End Sub

    Private Sub ChkAltoparlante_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAltoparlante.CheckedChanged
        ' Skips changes made by AggiornaEncoder itself and any change before an encoder has been
        ' shown.
        If Caricamento Or localstrutt Is Nothing Then Exit Sub
        ' The check box is stored as 1 or 0, the same coding AggiornaEncoder reads back.
        localstrutt.enc_sel_altoparlante.Value = IIf(ChkAltoparlante.Checked, 1, 0)
        AvvisaModifica()
    End Sub

    Private Sub NumCondizInvio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumCondizInvio.ValueChanged
        If Caricamento Or localstrutt Is Nothing Then Exit Sub
        localstrutt.enc_sel_condiz_di_invio.Value = CLng(NumCondizInvio.Value)
        AvvisaModifica()
    End Sub

End Class
