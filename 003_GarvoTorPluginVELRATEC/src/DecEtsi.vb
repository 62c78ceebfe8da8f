''' <summary>
''' Detail editor of one ETSI decoder (StrDecEtsi) on FrmDecEtsi: the called and calling address
''' in grids TblUCDecChiamato and TblUCDecChiamante (one cell per digit), the attribute in
''' ComboAttrib and the description in TxtStringa. A key typed on a digit grid sets the digit at
''' the current cell to its position in the decoder's display table (space or backspace blanks
''' it) and moves on. With an addressing type below 2 the address has five digits and the first
''' cell stays blank. Every change goes straight into the decoder and raises ControlloAggiornato.
''' </summary>
Public Class DecEtsi
    Inherits System.Windows.Forms.UserControl

    Private Const nometabpag As String = "PagEtsi"
    ''' <summary>Highest attribute an entry takes (StrEncEtsi.CompatibilitaLettura).</summary>
    Public Const MaxAttributo As Integer = 65

    Public Event ControlloAggiornato()

    ''' <summary>Attribute names, item n + 1 for attribute n.</summary>
    Public lista_attributi As New Collection

    Public WithEvents TblUCDecChiamato As GridEx
    Public WithEvents TblUCDecChiamante As GridEx
    Public WithEvents ComboAttrib As New ComboBox
    Public WithEvents TxtStringa As New TextBox
    Private LblAttrib As New Label, LblStringa As New Label

    Private localstrutt As StrDecEtsi
    Private StruttGen As Parametri_Radio_Cassetto
    Private Caricamento As Boolean

    Public Sub New()
        MyBase.New()
        Dim i As Integer
        TblUCDecChiamato = CreaGrigliaCifre("TableChiamato")
        TblUCDecChiamante = CreaGrigliaCifre("TableChiamante")
        TblUCDecChiamato.SetBounds(5, 5, 260, 75)
        TblUCDecChiamante.SetBounds(275, 5, 260, 75)
        For i = 0 To MaxAttributo
            lista_attributi.Add(CStr(i))
            ComboAttrib.Items.Add(CStr(i))
        Next
        ComboAttrib.DropDownStyle = ComboBoxStyle.DropDownList
        TxtStringa.MaxLength = 20
        LblAttrib.SetBounds(5, 93, 150, 20)
        ComboAttrib.SetBounds(160, 90, 100, 22)
        LblStringa.SetBounds(275, 93, 100, 20)
        TxtStringa.SetBounds(380, 90, 200, 22)
        Controls.AddRange(New Control() {TblUCDecChiamato, TblUCDecChiamante, LblAttrib, ComboAttrib, LblStringa, TxtStringa})
        Size = New Size(800, 130)
    End Sub

    ''' <summary>A grid of one row with one cell per address digit; FrmEncEtsi makes its own too.</summary>
    Friend Shared Function CreaGrigliaCifre(ByVal nometabella As String) As GridEx
        Dim larghezze(MAX_IDUT_CHIAMATO - 1) As Integer
        Dim i As Integer
        For i = 0 To MAX_IDUT_CHIAMATO - 1
            larghezze(i) = 35
        Next
        Dim griglia As GridEx = CreaGriglia(nometabella, larghezze, 1)
        For i = 0 To MAX_IDUT_CHIAMATO - 1
            griglia.TableStyles(0).GridColumnStyles(i).HeaderText = CStr(i + 1)
        Next
        griglia.TableStyles(0).RowHeadersVisible = False
        Return griglia
    End Function

    ''' <summary>Shows the digits (positions in visu) of an address in its grid.</summary>
    Friend Shared Sub CaricaCifre(ByVal griglia As GridEx, ByVal cifre As CollectionRENRILIO, ByVal visu As CollectionRENRILIO)
        Dim i As Integer
        For i = 0 To cifre.Count - 1
            If i < MAX_IDUT_CHIAMATO Then TabellaGriglia(griglia).Rows(0).Item(i) = visu.Item(CInt(cifre.Item(i)))
        Next
    End Sub

    ''' <summary>
    ''' Writes the key typed on a digit grid into the address; returns False when the key is no
    ''' character of the display table. Cells before primacol are skipped.
    ''' </summary>
    Friend Shared Function ScriviCifra(ByVal griglia As GridEx, ByVal cifre As CollectionRENRILIO, ByVal visu As CollectionRENRILIO, ByVal primacol As Integer, ByVal e As KeyPressEventArgs) As Boolean
        Dim colonna As Integer = griglia.CurrentCell.ColumnNumber
        Dim pos As Integer
        e.Handled = True
        If colonna < primacol Then colonna = primacol
        If colonna > cifre.Count - 1 Then Return False
        pos = PosizioneTasto(visu, e.KeyChar)
        If pos < 0 Then Return False
        cifre.Item(colonna) = pos
        CaricaCifre(griglia, cifre, visu)
        If colonna < cifre.Count - 1 Then griglia.CurrentCell = New DataGridCell(0, colonna + 1)
        Return True
    End Function

    ''' <summary>First digit in use: 1 with five-digit addresses (addressing type below 2), else 0.</summary>
    Friend Shared Function PrimaCifra(ByVal strutt As Parametri_Radio_Cassetto) As Integer
        If strutt.parametri.etsi_tipo_indirizzamento.Value < 2 Then Return 1
        Return 0
    End Function

    Public Sub inizializza(ByVal rs As RdBStringhe, ByVal strutt As Parametri_Radio_Cassetto)
        StruttGen = strutt
        ' The captions of the page's own columns.
        TblUCDecChiamato.CaptionText = rs.LeggiStr(11, nometabpag)
        TblUCDecChiamante.CaptionText = rs.LeggiStr(12, nometabpag)
        LblAttrib.Text = rs.LeggiStr(13, nometabpag)
        LblStringa.Text = rs.LeggiStr(17, nometabpag)
    End Sub

    ''' <summary>Shows the decoder passed (a StrDecEtsi); later edits go into it.</summary>
    Public Sub AggiornaDecoder(ByVal decoder As Object)
        localstrutt = decoder
        Caricamento = True
        CaricaCifre(TblUCDecChiamato, localstrutt.dec_etsi_chiamato, localstrutt.ConstNoteVisuChiamato)
        CaricaCifre(TblUCDecChiamante, localstrutt.dec_etsi_chiamante, localstrutt.ConstNoteVisuChiamante)
        If localstrutt.dec_etsi_attributo.Value <= MaxAttributo Then ComboAttrib.SelectedIndex = CInt(localstrutt.dec_etsi_attributo.Value)
        TxtStringa.Text = localstrutt.dec_etsi_str
        Caricamento = False
    End Sub

    Public Sub SpostaSuPrimaColChiamato()
        TblUCDecChiamato.CurrentCell = New DataGridCell(0, PrimaCifra(StruttGen))
    End Sub

    Public Sub SpostaSuPrimaColChiamante()
        TblUCDecChiamante.CurrentCell = New DataGridCell(0, PrimaCifra(StruttGen))
    End Sub

    Public Sub TblUCDecChiamato_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblUCDecChiamato.KeyPress
        If localstrutt Is Nothing Then Exit Sub
        If ScriviCifra(TblUCDecChiamato, localstrutt.dec_etsi_chiamato, localstrutt.ConstNoteVisuChiamato, PrimaCifra(StruttGen), e) Then RaiseEvent ControlloAggiornato()
    End Sub

    Public Sub TblUCDecChiamante_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TblUCDecChiamante.KeyPress
        If localstrutt Is Nothing Then Exit Sub
        If ScriviCifra(TblUCDecChiamante, localstrutt.dec_etsi_chiamante, localstrutt.ConstNoteVisuChiamante, PrimaCifra(StruttGen), e) Then RaiseEvent ControlloAggiornato()
    End Sub

    Private Sub ComboAttrib_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboAttrib.SelectedIndexChanged
        If Caricamento Or localstrutt Is Nothing Or ComboAttrib.SelectedIndex < 0 Then Exit Sub
        localstrutt.dec_etsi_attributo.Value = ComboAttrib.SelectedIndex
        RaiseEvent ControlloAggiornato()
    End Sub

    Private Sub TxtStringa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStringa.TextChanged
        If Caricamento Or localstrutt Is Nothing Then Exit Sub
        localstrutt.dec_etsi_str = TxtStringa.Text
        RaiseEvent ControlloAggiornato()
    End Sub

End Class
