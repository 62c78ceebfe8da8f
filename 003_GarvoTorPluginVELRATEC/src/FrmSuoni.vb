' Edits a table of twelve sounds, each made of nine notes with a frequency and a duration, and
' plays them back with beeps and pauses. The sound data lives in a 1-based Collection passed to
' inizializza, so grid row N always maps to collection item N+1. TblListaSuoni picks the sound and
' TblNote shows its nine notes; the two combo columns write the chosen list indices straight back
' into the collection, and each change reloads the note grid and recolors the sound list.
' inizializza must run before any refresh or playback, because every other routine reads
' loc_str_suoni and FrmPadre.
Option Strict Off
Option Explicit On 
Imports GarvoTor.Emccomdll

Public Class FrmSuoni

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim i As Integer
        Dim rowdt As DataRow
        ' Twelve sound rows (0 to 11) in a fixed layout; inizializza later relabels them, with
        ' rows 0 to 3 as named sounds and 4 to 11 as numbered ones.
        For i = 0 To 11
            rowdt = DTListSuoni.NewRow
            rowdt.Item(0) = i.ToString
            DTListSuoni.Rows.Add(rowdt)
        Next
        ImpostazioniBaseDataGrid(TblListaSuoni)
        ' Making the alternating colour equal to the normal one removes striping, so the only row
        ' colours left are those set by ColoreRiga.
        Me.TblListaSuoni.TableStyles.Item(0).AlternatingBackColor = Me.TblListaSuoni.TableStyles.Item(0).BackColor
        ' Nine note rows, one for each note slot of a sound.
        For i = 0 To 8
            rowdt = DTSuoni.NewRow
            rowdt.Item(0) = i.ToString
            DTSuoni.Rows.Add(rowdt)
        Next
        ImpostazioniBaseDataGrid(TblNote)

        GestForm.AggiungiFormDaLista(Me)
    End Sub

    Const nometabpag As String = "PagSuoni"
    Dim loc_str_suoni As Collection
    ''' <summary>
    ''' BufferSound is set in Load; nothing else in this form reads or writes it.
    ''' </summary>
    Dim BufferSound As String 'String accumulatore che ha al suo interno la stringa relativa al suono corrente
    'da aggiornare ogni qualvolta la colonna si cambia.
    Dim AbilitaRedim As Boolean 'Variabile d'abilitazione al ridimensionamento
    ''' <summary>
    ''' While True, TblListaSuoni_CurrentCellChanged skips CaricaTabella, so recoloring or setting
    ''' the combos does not reload the note grid halfway through.
    ''' </summary>
    Dim BloccaChiamate As Boolean 'Variabile per disabilitare il ricalcolo della tabella quando si è nella fase inizializzazione
    Dim numsuono As Long
    Dim FontPrg As System.Drawing.Font
    ''' <summary>
    ''' Untyped and bound late under Option Strict Off; it stays Nothing until inizializza stores
    ''' the MDI parent here.
    ''' </summary>
    Dim FrmPadre
    Public GiaAttivato As Boolean
    Private Sub FrmSuoni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape hands focus back to the parent window, which needs inizializza to have set
        ' FrmPadre first.
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmSuoni_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
        End If
    End Sub

    Private Sub FrmSuoni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = LeggiStr(50, nometabpag)
        BufferSound = "dx" + Chr(140) + Chr(180)
        Dim dg As DataGridCell
        ' Column 0 holds the read-only note number, so the cursor starts on the frequency column.
        dg = Me.TblNote.CurrentCell
        If dg.ColumnNumber = 0 Then
            dg.ColumnNumber = 1
            TblNote.CurrentCell = dg
        End If
    End Sub
    ''' <summary>
    ''' Item i of strutturesuoni describes grid row i-1. Each item carries ListFreq, ListDurata,
    ''' suono, durata_suono and accoda_al_suono_succ.
    ''' </summary>
    Public Sub inizializza(ByVal strutturesuoni As Collection)
        loc_str_suoni = strutturesuoni 'struttura contenente tutte le informazioni sui suoni
        FrmPadre = MdiParent

        FontPrg = New System.Drawing.Font(TblListaSuoni.Font, FontStyle.Bold Or FontStyle.Italic)

        TblListaSuoni.CaptionText = LeggiStr(10, nometabpag)
        Me.TblNote.TableStyles.Item(0).GridColumnStyles.Item(0).HeaderText = LeggiStr(15, nometabpag)
        Me.TblNote.TableStyles.Item(0).GridColumnStyles.Item(1).HeaderText = LeggiStr(11, nometabpag)
        Me.TblNote.TableStyles.Item(0).GridColumnStyles.Item(2).HeaderText = LeggiStr(12, nometabpag)
        Dim numriga As Long
        ' Renumbers the note rows 1 to 9 for display, replacing the 0 to 8 set in the constructor.
        For numriga = 1 To DTSuoni.Rows.Count
            DTSuoni.Rows.Item(numriga - 1).Item(0) = numriga
        Next
        Me.ChkAccoda.Text = LeggiStr(40, nometabpag)
        Dim num_riga_attuale As Long
        num_riga_attuale = TblListaSuoni.CurrentRowIndex
        TblListaSuoni.TableStyles(0).GridColumnStyles.Item(0).HeaderText = LeggiStr(2, nometabpag)
        DTListSuoni.Rows.Item(0).Item(0) = LeggiStr(5, nometabpag)
        DTListSuoni.Rows.Item(1).Item(0) = LeggiStr(6, nometabpag)
        DTListSuoni.Rows.Item(2).Item(0) = LeggiStr(7, nometabpag)
        DTListSuoni.Rows.Item(3).Item(0) = LeggiStr(8, nometabpag)
        For numriga = 0 To 3
            ColoreRiga(TblListaSuoni, 0, 0, numriga, Color.PaleGoldenrod)
        Next
        ' Rows 4 to 11 become "<label> 1" to "<label> 8"; for example, row 6 gives 6 - 4 + 1 = 3.
        For numriga = 4 To DTListSuoni.Rows.Count - 1
            DTListSuoni.Rows.Item(numriga).Item(0) = LeggiStr(1, nometabpag) + " " + CStr(numriga - 4 + 1)
        Next

        ImpostaStileLegenda(Me.RichTextBox1, LeggiStr(35, nometabpag), LeggiStr(36, nometabpag) + vbNewLine + LeggiStr(37, nometabpag))
        Me.RichTextBox1.Enabled = False
        Play.Text = LeggiStr(24, nometabpag)
        ' The named sounds in rows 0 to 3 are never the initial selection; the cursor starts on
        ' row 4 at the earliest.
        If num_riga_attuale < 4 Then
            TblListaSuoni.CurrentRowIndex = 4
        Else
            TblListaSuoni.CurrentRowIndex = num_riga_attuale
        End If
        AssegnaHelp(Me, HelpProvider1, "Suoni.htm")
        Aggiorna()
        ControllaSeVuota(TblListaSuoni, DTListSuoni)
    End Sub
    ''' <summary>
    ''' Fills both combo columns from the lists of the first collection item, then sets the combos
    ''' and fills the grid for the current sound.
    ''' </summary>
    Public Sub Aggiorna()
        RenrilioComboBoxColumn1.ComboBx.Items.Clear()
        Dim indice As Integer
        For indice = 0 To Me.loc_str_suoni(1).ListFreq.Count - 1
            RenrilioComboBoxColumn1.ComboBx.Items.Add(Me.loc_str_suoni(1).ListFreq.item(indice))
        Next
        RenrilioComboBoxColumn2.ComboBx.Items.Clear()
        For indice = 0 To Me.loc_str_suoni(1).ListDurata.Count - 1
            ' The duration 65535 appears in the combo as a text label instead of a number.
            If Me.loc_str_suoni(1).ListDurata.item(indice) <> 65535 Then
                RenrilioComboBoxColumn2.ComboBx.Items.Add(Me.loc_str_suoni(1).ListDurata.item(indice))
            Else
                RenrilioComboBoxColumn2.ComboBx.Items.Add(LeggiStr(23, nometabpag))
            End If
        Next

        ' AggiornaCombo always enables ChkAccoda, so CaricaTabella has to run after it to disable
        ' the box again on rows 0 to 3 and 11.
        AggiornaCombo()
        CaricaTabella()
    End Sub
    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub
    ''' <summary>
    ''' Fills the note grid by turning the stored list indices into values. For example, if suono(2)
    ''' = 3, row 2 of column 1 shows ListFreq(3).
    ''' </summary>
    Private Sub CaricaTabella()
        Dim Boolean_attivata As Boolean
        Dim contcol As Long

        Boolean_attivata = Me.TblListaSuoni.CurrentCell.RowNumber < 4
        ' The chaining checkbox is off for the named sounds and for the last row, row 11, because
        ' no later sound follows it.
        If Boolean_attivata Or Me.TblListaSuoni.CurrentCell.RowNumber = 11 Then
            ChkAccoda.Enabled = False
        Else
            ChkAccoda.Enabled = True
        End If
        For contcol = 0 To 8
            DTSuoni.Rows(contcol).Item(1) = Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).ListFreq.item(Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).suono.item(contcol))
        Next
        For contcol = 0 To 8
            If Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).ListDurata.item(Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).durata_suono.item(contcol)) = 65535 Then
                DTSuoni.Rows(contcol).Item(2) = LeggiStr(23, nometabpag)
            Else
                DTSuoni.Rows(contcol).Item(2) = Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).ListDurata.item(Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).durata_suono.item(contcol))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Marks each sound whose ControllaSePresent is False by giving it a background colour and the
    ''' bold italic FontPrg; sounds that return True keep the grid's normal font.
    ''' </summary>
    Private Sub ControllaSeVuota(ByVal Tabella As GridEx, ByVal datatab As DataTable)
        Dim indnoreg As Long
        BloccaChiamate = True
        For indnoreg = 0 To datatab.Rows.Count - 1
            If (CType(Me.loc_str_suoni(indnoreg + 1), StrSuoni).ControllaSePresent = True) = False Then
                If indnoreg < 4 Then
                    ColoreRiga(Tabella, 0, 0, indnoreg, Color.PaleGoldenrod)
                    RenrilioNoEditTextBoxColumn1.FontCell(indnoreg) = FontPrg
                Else
                    ColoreRiga(Tabella, 0, 0, indnoreg, Color.WhiteSmoke)
                    RenrilioNoEditTextBoxColumn1.FontCell(indnoreg) = FontPrg
                End If
            Else
                RenrilioNoEditTextBoxColumn1.FontCell(indnoreg) = Tabella.Font
            End If
        Next
        BloccaChiamate = False
    End Sub
    ''' <summary>
    ''' Makes both combo columns show the stored indices of the current note row in the current
    ''' sound, and sets the checkbox from its chaining flag.
    ''' </summary>
    Private Sub AggiornaCombo()
        Dim contcol As Integer
        Try
            BloccaChiamate = True
            For contcol = 0 To 8
                Me.RenrilioComboBoxColumn1.ComboBx.SelectedIndex = Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).suono.item(TblNote.CurrentRowIndex)
            Next
            For contcol = 0 To 8
                Me.RenrilioComboBoxColumn2.ComboBx.SelectedIndex = Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).durata_suono.item(TblNote.CurrentRowIndex)
            Next
            ChkAccoda.Enabled = True
            ' Setting CheckState raises ChkAccoda_CheckStateChanged, which writes the same 0 or 1
            ' back into the sound.
            If Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).accoda_al_suono_succ.Value <> 0 Then
                Me.ChkAccoda.CheckState = CheckState.Checked
            Else
                Me.ChkAccoda.CheckState = CheckState.Unchecked
            End If
            BloccaChiamate = False
        Catch
            ControllaErrori("Sub AggiornaCombo of Form FrmSuoni")
        End Try

    End Sub
    Private Sub ChkAccoda_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAccoda.CheckStateChanged
        ' The check state is turned into the flag that Play_Click reads to decide whether to go on
        ' to the next sound.
        If Me.ChkAccoda.CheckState Then
            Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).accoda_al_suono_succ.Value = 1
        Else
            Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).accoda_al_suono_succ.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Keeps the note grid's cursor off the number column by moving it to column 1 on the same row.
    ''' </summary>
    Private Sub EseguiComandiCambioCellaSuoni()
        Dim controllo_colonna As Long
        Dim controllo_riga As Long
        controllo_colonna = TblNote.CurrentCell.ColumnNumber
        controllo_riga = TblNote.CurrentCell.RowNumber
        If controllo_colonna = 0 Then
            controllo_colonna = 1
            TblNote.CurrentCell = New DataGridCell(controllo_riga, controllo_colonna)
        End If
    End Sub

    Private Sub RenrilioComboBoxColumn1_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn1.ComboChanged
        ' CurrentRowIndex is -1 when the list has no selection; in that case nothing is stored,
        ' but the grid is still reloaded.
        If TblListaSuoni.CurrentRowIndex <> -1 Then
            ' The combo's index is stored, not its text, so it always points into the sound's own
            ' ListFreq.
            Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).suono.item(TblNote.CurrentRowIndex) = index
        End If
        CaricaTabella()
        ControllaSeVuota(TblListaSuoni, DTListSuoni)
    End Sub

    Private Sub RenrilioComboBoxColumn2_ComboChanged(ByVal index As Integer) Handles RenrilioComboBoxColumn2.ComboChanged
        If TblListaSuoni.CurrentRowIndex <> -1 Then
            Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).durata_suono.item(TblNote.CurrentRowIndex) = index
        End If
        CaricaTabella()
        ControllaSeVuota(TblListaSuoni, DTListSuoni)
    End Sub

    Private Sub TblListaSuoni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblListaSuoni.Click
        AggiornaCombo()
        CaricaTabella()
    End Sub
    Private Sub TblListaSuoni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblListaSuoni.KeyDown
        Dim indicenota As Integer
        ' Delete sets every frequency and duration index of the sound to 0. Frequency index 0
        ' plays as a pause in Play_Click.
        If e.KeyCode = Keys.Delete Then
            For indicenota = 0 To 8
                Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).suono.item(indicenota) = 0
                Me.loc_str_suoni(TblListaSuoni.CurrentRowIndex + 1).durata_suono.item(indicenota) = 0
            Next
        End If
        ' Any other key also refreshes the combos, the grid and the row colours.
        AggiornaCombo()
        CaricaTabella()
        ControllaSeVuota(TblListaSuoni, DTListSuoni)
    End Sub
    Private Sub AzzeraValoriNote()
        Dim contcol As Integer
        For contcol = 0 To 8
            Me.RenrilioComboBoxColumn1.ComboBx.SelectedIndex = 0
            Me.RenrilioComboBoxColumn2.ComboBx.SelectedIndex = 0
        Next
    End Sub
    Private Sub TblListaSuoni_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblListaSuoni.CurrentCellChanged
        If BloccaChiamate = False Then
            CaricaTabella()
        End If
    End Sub
    Private Sub TblNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblNote.Click
        EseguiComandiCambioCellaSuoni()
    End Sub
    Private Sub TblNote_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblNote.Enter
        EseguiComandiCambioCellaSuoni()
    End Sub
    Private Sub TblNote_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblNote.CurrentCellChanged
        EseguiComandiCambioCellaSuoni()
    End Sub
    ''' <summary>
    ''' Plays from the selected sound onward. After each sound, playback goes on to the next row
    ''' only while that sound's chaining flag is not 0. For example, with row 5 set to 1 and row 6
    ''' set to 0, rows 5 and 6 play and then playback stops.
    ''' </summary>
    Private Sub Play_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Play.Click
        Dim durata_note As Integer
        Dim numsuonoccorrente As Long
        Dim indicesuoni As Long
        numsuonoccorrente = TblListaSuoni.CurrentRowIndex
        Cursor.Current = Cursors.WaitCursor
        For numsuonoccorrente = TblListaSuoni.CurrentRowIndex To loc_str_suoni.Count - 1
            For indicesuoni = 0 To loc_str_suoni(numsuonoccorrente + 1).suono.Count - 1
                ' The last entry of ListDurata is the free duration, and it is played as 5000 ms.
                If loc_str_suoni(numsuonoccorrente + 1).durata_suono.item(indicesuoni) = loc_str_suoni(numsuonoccorrente + 1).ListDurata.Count - 1 Then 'durata libera
                    durata_note = 5000
                Else
                    durata_note = loc_str_suoni(numsuonoccorrente + 1).ListDurata.item(Me.loc_str_suoni(numsuonoccorrente + 1).durata_suono.item(indicesuoni))
                End If
                ' A note with frequency index 0 is played as a pause of the same length as a tone.
                If loc_str_suoni(numsuonoccorrente + 1).suono.item(indicesuoni) <> 0 Then
                    WinBeep(CInt(loc_str_suoni(numsuonoccorrente + 1).ListFreq.item(loc_str_suoni(numsuonoccorrente + 1).suono.item(indicesuoni))), durata_note)
                Else
                    'controllo silenzio
                    System.Threading.Thread.Sleep(durata_note)
                End If
            Next
            If Me.loc_str_suoni(numsuonoccorrente + 1).accoda_al_suono_succ.Value = 0 Then
                Exit For
            End If
        Next
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RenrilioNoEditTextBoxColumn1_LoadCELL(ByVal index As Integer, ByRef valore As System.Object)
        If CType(loc_str_suoni(index + 1), StrSuoni).ControllaSePresent = True Then
        Else
        End If
    End Sub

End Class
