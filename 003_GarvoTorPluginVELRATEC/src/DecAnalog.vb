''' <summary>
''' Detail editor of one analog decoder (StrDecAnalog) on FrmDecAnalog: its 22 notes and durations
''' in grid TblUserDecAn (see UcNoteAnalog), its name, the length of its first note and the encoder
''' whose cycles a decode stops.
''' </summary>
Public Class DecAnalog
    Inherits UcNoteAnalog

    Private Const nometabpag As String = "PagDecoder"

    Friend WithEvents TxtNome As New TextBox
    Friend WithEvents NumPrimaNota As New NumericUpDown
    Friend WithEvents NumFermaCicli As New NumericUpDown
    Private LblNome As New Label, LblPrimaNota As New Label, LblFermaCicli As New Label

    Private localstrutt As StrDecAnalog

    ''' <summary>
    ''' Builds the base class's note grid with NumNoteMax rows, limits the name to 20 characters and
    ''' both counters to 0..255, then places the three label and field pairs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        CreaGrigliaNote("TableUserDec", RadioStrutture.ConstDecAnalog.NumNoteMax)
        TxtNome.MaxLength = 20
        NumPrimaNota.Maximum = 255
        NumFermaCicli.Maximum = 255
        DisponiRiga(0, 0, LblNome, TxtNome)
        DisponiRiga(0, 1, LblPrimaNota, NumPrimaNota)
        DisponiRiga(1, 0, LblFermaCicli, NumFermaCicli)
    End Sub

    ''' <summary>
    ''' Exposes the base class's grid under the name the form uses.
    ''' </summary>
    Public ReadOnly Property TblUserDecAn() As GridEx
        Get
            Return Griglia
        End Get
    End Property

    Public Sub inizializza(ByVal rs As RdBStringhe)
        IntestaNote(rs.LeggiStr(300, nometabpag), rs.LeggiStr(301, nometabpag), rs.LeggiStr(302, nometabpag))
        LblNome.Text = rs.LeggiStr(303, nometabpag)
        LblPrimaNota.Text = rs.LeggiStr(304, nometabpag)
        LblFermaCicli.Text = rs.LeggiStr(305, nometabpag)
    End Sub

    ''' <summary>Shows the decoder passed; later edits go into it.</summary>
    Public Sub AggiornaDecoder(ByVal decoder As StrDecAnalog)
        ' Caricamento stays True while the fields are filled, so the change handlers below exit
        ' without writing back into the decoder or calling AvvisaModifica.
        localstrutt = decoder
        Caricamento = True
        CaricaNote(decoder.note, decoder.durata, decoder.ConstNoteVisu)
        TxtNome.Text = decoder.dec_sel_str
        ' The stored value must lie in 0..255, the range set in New, because NumericUpDown rejects
        ' values outside Minimum..Maximum.
        NumPrimaNota.Value = decoder.lung_prima_nota_dec_sel.Value
        NumFermaCicli.Value = decoder.ferma_cicli_enc_n.Value
        Caricamento = False
    End Sub

    ''' <summary>
    ''' Every key typed on the grid goes to the base class's TastoSuNote.
    ''' </summary>
    Public Sub TblUserDecAn_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Griglia.KeyPress
        TastoSuNote(e)
    End Sub

    Private Sub TxtNome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.TextChanged
        ' Nothing is written while loading or before AggiornaDecoder has given a decoder;
        ' otherwise the name goes straight into it and the change is reported.
        If Caricamento Or localstrutt Is Nothing Then Exit Sub
        localstrutt.dec_sel_str = TxtNome.Text
        AvvisaModifica()
    End Sub

    Private Sub NumPrimaNota_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumPrimaNota.ValueChanged
        If Caricamento Or localstrutt Is Nothing Then Exit Sub
        ' Converts the counter's Decimal back to the Long the decoder stores.
        localstrutt.lung_prima_nota_dec_sel.Value = CLng(NumPrimaNota.Value)
        AvvisaModifica()
    End Sub

    Private Sub NumFermaCicli_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumFermaCicli.ValueChanged
        If Caricamento Or localstrutt Is Nothing Then Exit Sub
        localstrutt.ferma_cicli_enc_n.Value = CLng(NumFermaCicli.Value)
        AvvisaModifica()
    End Sub

End Class
