''' <summary>
''' Edits a collection of tone sets passed in through inizializza and held in localstrutt, which is
''' indexed from 1. The list shows each set's name; picking one makes AggiornaNuovoTonset copy its
''' 18 tones, duration, name, group note and repeat note into the grid and controls. Each control's
''' change handler then writes straight back into the set at LstTonSet.SelectedIndex + 1. Tone text
''' is always looked up in the first set's TabellaToni, whichever set is shown. inizializza must run
''' before Aggiorna or any handler, because they all read localstrutt; the form adds itself to
''' GestForm when built and removes itself when closed.
''' </summary>
Public Class FrmToneSet
    Dim localstrutt As Collection
    Dim riga As Long
    ''' <summary>
    ''' One entry per grid row (18 in all); both note combos take these 18 names plus a trailing
    ''' "NONE" at index 18.
    ''' </summary>
    Dim nomenote() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F", "Y", "U"}

    ''' <summary>
    ''' Grid row whose tone was last changed through the in-grid combo column.
    ''' </summary>
    Dim numtono As Integer
    'Progressivo stato di attivazione del form di test protocollo
    Dim AbilitaRedim As Boolean
    Dim FrmPadre As Object 'form Padre
    'Identifica lo stato del form
    Public GiaAttivato As Boolean
    Const nometabpag As String = "PagToneSet"

    Public Sub New()
        MyBase.New()
        Dim l As Long
        Dim riga As DataRow

        Me.InitializeComponent()

        ' Adds 18 empty rows, one per entry of nomenote, so AggiornaNuovoTonset can write Rows(0)
        ' to Rows(17) without adding any.
        l = 0
        Do
            riga = DTTone.NewRow()
            Me.DTTone.Rows.Add(riga)
            l = l + 1
        Loop While l < 18
        Program.ImpostazioniBaseDataGrid(TblToneSet)
        TblToneSet.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke

        'aggiunge la maschera alla lista delle maschere aperte
        GestForm.AggiungiFormDaLista(Me)

    End Sub

    ''' <summary>
    ''' FrmPadre is set only in inizializza, so Escape relies on that call having run first.
    ''' </summary>
    Private Sub FrmToneSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            'Rimette il fuoco sul treeview del menu principale
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub
    Private Sub FrmToneSet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Private Sub FrmToneSet_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

    ''' <summary>
    ''' Column 0 holds the fixed note names, so the starting cell is moved to the tone column, as
    ''' TblToneSet_CurrentCellChanged also does.
    ''' </summary>
    Private Sub FrmToneSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If TblToneSet.CurrentCell.ColumnNumber = 0 Then TblToneSet.CurrentCell = New DataGridCell(TblToneSet.CurrentCell.RowNumber, 1)
    End Sub

    ''' <summary>
    ''' Stores the tone-set collection and the MDI parent, sets localized captions and limits, fills
    ''' the note combos, then calls Aggiorna to load the first display.
    ''' </summary>
    Public Sub inizializza(ByVal strutt As Collection)
        Try
            Dim f As Integer
            Dim g As Object
            Dim i As Object

            localstrutt = strutt
            FrmPadre = Me.MdiParent

            Me.Text = LeggiStr(50, nometabpag)

            TxtDurata.MaxLength = 5
            TxtNome.MaxLength = 8
            riga = 0

            CmdCCIR.Text = "CCIR"
            CmdZVEI1.Text = "ZVEI1"
            CmdZVEI2.Text = "ZVEI2"

            TblToneSet.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(10, nometabpag)
            TblToneSet.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(11, nometabpag)

            ' Combo index 0 to 17 is the note value itself; index 18 is "NONE", which the handlers
            ' store as 255.
            For f = 0 To UBound(nomenote)
                CmbRipetuta.Items.Add(nomenote(f))
                CmbGruppo.Items.Add(nomenote(f))
            Next
            CmbRipetuta.Items.Add("NONE")
            CmbGruppo.Items.Add("NONE")


            LblLista.Text = LeggiStr(1, nometabpag)
            LblPredef.Text = LeggiStr(7, nometabpag)

            LblProtocollo.Text = LeggiStr(2, nometabpag)
            TblToneSet.CaptionText = LeggiStr(3, nometabpag)

            LblDurata.Text = LeggiStr(4, nometabpag)
            LblGruppo.Text = LeggiStr(5, nometabpag)
            LblRipetuta.Text = LeggiStr(6, nometabpag)


            'Associa HELP alla form ed ai controlli
            AssegnaHelp(Me, HelpProvider1, "ToneSet.htm")


            ' aggiorna visibilita oggetti
            Aggiorna()

        Catch
            ControllaErrori("Sub inizializza of Form FrmToneSet")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the name list, makes sure a set is selected, refills the choices of the in-grid
    ''' tone combo and redraws the selected set.
    ''' </summary>
    Public Sub Aggiorna()
        Dim NumTonSet As Integer
        Dim i As Integer

        CaricaListaNomiTonSet()

        NumTonSet = LstTonSet.SelectedIndex
        ' An index of -1 (nothing selected) falls back to the first tone set.
        If NumTonSet = -1 Then
            LstTonSet.SelectedIndex = 0
        Else
            LstTonSet.SelectedIndex = NumTonSet
        End If

        EmcComboBoxColumn2.ComboBx.Items.Clear()
        For i = 0 To localstrutt(1).TabellaToni.Count - 1
            ' Entry 1 and the last entry of TabellaToni are left out of the choices; with 20
            ' entries, for example, indices 0 and 2 to 18 are offered.
            If i = 1 Or i = localstrutt(1).TabellaToni.Count - 1 Then
            Else
                EmcComboBoxColumn2.ComboBx.Items.Add(localstrutt(1).TabellaToni.item(i))
            End If
        Next
        AggiornaNuovoTonset(LstTonSet.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Acts only when posfinestra is a String: it selects the first of sets 1 to 3 whose name
    ''' matches, then selects grid row PosizControllo.
    ''' </summary>
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
        Dim i As Long
        Try
            If posfinestra.GetType Is GetType(String) Then

                For i = 0 To 2
                    If localstrutt(i + 1).name_toneset = posfinestra Then
                        LstTonSet.SelectedIndex = i
                        Exit For
                    End If


                Next
                TblToneSet.Select(PosizControllo)
            End If

        Catch
            ControllaErrori("Sub Posiziona of Form FrmToneSet")
        End Try

    End Sub

    Private Sub CaricaListaNomiTonSet()
        Try
            Dim i As Integer
            LstTonSet.Items.Clear()

            ' List item i shows collection item i + 1; every handler uses the same offset to map
            ' the selection back to its set.
            For i = 0 To localstrutt.Count - 1
                LstTonSet.Items.Add(localstrutt(i + 1).name_toneset)
            Next

        Catch
            ControllaErrori("Sub CaricaListaNomiTonSet of Form FrmToneSet")
        End Try

    End Sub
    ''' <summary>
    ''' Row i gets note name i and the TabellaToni text for the code in tone(i) of the chosen set;
    ''' the scalar fields then fill the text boxes and combos.
    ''' </summary>
    Private Sub AggiornaNuovoTonset(ByVal numtonset As Integer)
        Dim i As Integer

        Try
            For i = 0 To UBound(nomenote)
                DTTone.Rows(i)(0) = nomenote(i)
                DTTone.Rows(i)(1) = localstrutt(1).TabellaToni.item(localstrutt(numtonset + 1).tone.item(i))
            Next

            TxtDurata.Text = localstrutt(numtonset + 1).durata_tone.Value
            TxtNome.Text = localstrutt(numtonset + 1).name_toneset

            ' Any stored value at or beyond the item count (19), such as 255, shows as the last
            ' item, "NONE".
            If localstrutt(numtonset + 1).nota_gruppo.Value >= CmbGruppo.Items.Count Then
                CmbGruppo.SelectedIndex = CmbGruppo.Items.Count - 1
            Else
                CmbGruppo.SelectedIndex = localstrutt(numtonset + 1).nota_gruppo.Value
            End If

            If localstrutt(numtonset + 1).nota_ripetizione.Value >= CmbRipetuta.Items.Count Then
                CmbRipetuta.SelectedIndex = CmbRipetuta.Items.Count - 1
            Else
                CmbRipetuta.SelectedIndex = localstrutt(numtonset + 1).nota_ripetizione.Value
            End If


        Catch
            ControllaErrori("Sub AggiornaNuovoTonset of Form FrmToneSet")
        End Try

    End Sub
    ''' <summary>
    ''' Also runs when AggiornaNuovoTonset sets SelectedIndex, so a stored value of 40 is shown as
    ''' NONE and written back as 255.
    ''' </summary>
    Private Sub CmbGruppo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbGruppo.SelectedIndexChanged
        If CmbGruppo.SelectedIndex = CmbGruppo.Items.Count - 1 Then
            localstrutt(LstTonSet.SelectedIndex + 1).nota_gruppo.Value = 255

        Else
            localstrutt(LstTonSet.SelectedIndex + 1).nota_gruppo.Value = CmbGruppo.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the group note: the last item stores 255, any other index stores the index
    ''' itself.
    ''' </summary>
    Private Sub CmbRipetuta_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbRipetuta.SelectedIndexChanged
        If CmbRipetuta.SelectedIndex = CmbRipetuta.Items.Count - 1 Then
            localstrutt(LstTonSet.SelectedIndex + 1).nota_ripetizione.Value = 255

        Else
            localstrutt(LstTonSet.SelectedIndex + 1).nota_ripetizione.Value = CmbRipetuta.SelectedIndex
        End If

    End Sub


    ''' <summary>
    ''' Only after the user confirms, the selected set is cleared, loaded with CCIR values and
    ''' redisplayed.
    ''' </summary>
    Private Sub CmdCCIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCCIR.Click
        'inizializza toneset ccir  modello 1
        If MessageBox.Show(LeggiStr(60, nometabpag), LeggiStr(61, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            localstrutt(LstTonSet.SelectedIndex + 1).Clearall()
            localstrutt(LstTonSet.SelectedIndex + 1).InizializzaCCIR()
            AggiornaNuovoTonset(LstTonSet.SelectedIndex)
        End If

    End Sub
    ''' <summary>
    ''' Same confirm, clear, reload and redisplay sequence as CCIR, using the ZVEI1 values.
    ''' </summary>
    Private Sub CmdZVEI1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdZVEI1.Click
        'inizializza toneset zvei1  modello 2
        If MessageBox.Show(LeggiStr(60, nometabpag), LeggiStr(61, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            localstrutt(LstTonSet.SelectedIndex + 1).Clearall()
            localstrutt(LstTonSet.SelectedIndex + 1).InizializzaZVEI1()
            AggiornaNuovoTonset(LstTonSet.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence again, using the ZVEI2 values.
    ''' </summary>
    Private Sub CmdZVEI2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdZVEI2.Click
        'inizializza toneset zvei2  modello 3
        If MessageBox.Show(LeggiStr(60, nometabpag), LeggiStr(61, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            localstrutt(LstTonSet.SelectedIndex + 1).Clearall()
            localstrutt(LstTonSet.SelectedIndex + 1).InizializzaZVEI2()
            AggiornaNuovoTonset(LstTonSet.SelectedIndex)
        End If
    End Sub

    Private Sub LstTonSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTonSet.SelectedIndexChanged
        ' The in-grid editing combo is hidden before the rows are reloaded for a different set.
        EmcComboBoxColumn2.ComboBx.Visible = False
        If LstTonSet.SelectedIndex <> -1 Then
            AggiornaNuovoTonset(LstTonSet.SelectedIndex)
        End If
    End Sub
    ''' <summary>
    ''' The grid takes focus, and any move into the read-only note-name column is pushed to column 1
    ''' of the same row.
    ''' </summary>
    Private Sub TblToneSet_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblToneSet.CurrentCellChanged
        Dim col As Integer
        TblToneSet.Focus()
        col = TblToneSet.CurrentCell.ColumnNumber

        If col = 0 Then
            col = 1
            TblToneSet.CurrentCell = New DataGridCell(TblToneSet.CurrentCell.RowNumber, col)
        End If
    End Sub

    ''' <summary>
    ''' index is a position in the combo's items. Its text is turned into a code by FindCar and
    ''' stored as the tone for the current grid row, then read back through TabellaToni. The grid
    ''' cell is updated only if that text is found among the combo items; otherwise message 40 is
    ''' shown.
    ''' </summary>
    Private Sub EmcComboBoxColumn2_ComboChanged(ByVal index As Integer) Handles EmcComboBoxColumn2.ComboChanged
        Dim cartval As Integer

        With CType(localstrutt(LstTonSet.SelectedIndex + 1), StrToneSet)
            numtono = TblToneSet.CurrentRowIndex
            .tone.item(numtono) = .TabellaToni.FindCar(EmcComboBoxColumn2.ComboBx.Items(index))

            cartval = EmcComboBoxColumn2.ComboBx.FindString((.TabellaToni.item(.tone.item(numtono))))
            If cartval <> -1 Then
                EmcComboBoxColumn2.ComboBx.SelectedIndex = cartval
                DTTone.Rows(numtono)(1) = .TabellaToni.item(.tone.item(numtono))
            Else
                MessageBox.Show(LeggiStr(40, nometabpag))
            End If

        End With

    End Sub


    Private Sub TxtDurata_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDurata.Enter
        TxtDurata.SelectAll()
    End Sub
    Private Sub TxtDurata_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDurata.TextChanged
        Try
            ' Val keeps only the leading number, so "12ab" becomes "12" and an empty box becomes
            ' "0".
            TxtDurata.Text = Val(TxtDurata.Text)

            ' MaxLength 5 still allows 99999, so larger values are capped; for example, 70000
            ' becomes "65535", with the text selected.
            If Val(TxtDurata.Text) > 65535 Then
                TxtDurata.Text = "65535"
                TxtDurata.SelectionStart = 0
                TxtDurata.SelectionLength = Len(TxtDurata.Text)

            End If

            ' The duration is written into the selected set on every keystroke, not only when
            ' focus leaves the box.
            localstrutt(LstTonSet.SelectedIndex + 1).durata_tone.Value = TxtDurata.Text

        Catch
            ControllaErrori("Sub TxtDurata_TextChanged of Form FrmToneSet")
        End Try

    End Sub
    Private Sub TxtNome_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.Enter
        TxtNome.SelectAll()
    End Sub
    ''' <summary>
    ''' Each change renames the selected set and its list entry at once; MaxLength limits the name
    ''' to 8 characters.
    ''' </summary>
    Private Sub TxtNome_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNome.TextChanged
        Try
            localstrutt(LstTonSet.SelectedIndex + 1).name_toneset = TxtNome.Text
            LstTonSet.Items(LstTonSet.SelectedIndex) = TxtNome.Text
        Catch
            ControllaErrori("Sub TxtNome_TextChanged of Form FrmToneSet")
        End Try
    End Sub

End Class
