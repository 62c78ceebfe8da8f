''' <summary>
''' Shows a 50-row grid for editing three lists of special frequencies, one column per band (VHF
''' low, VHF high and UHF), held in a StrFreqParticolari structure that the parent passes to
''' inizializza. The constructor builds the rows, inizializza stores the structure and sets the
''' captions, and RiempiTabella copies the structure's arrays into the grid. When a band cell is
''' edited, its TextChanged handler passes the text through ControllaStringaNumerica, then
''' CompletaFrequenza, then ControllaFrequenzaBanda, and stores the accepted value in both the
''' structure and the table. The handlers write to the row in riga, which CurrentCellChanged keeps
''' up to date.
''' </summary>
Public Class FrmFreqParticolari

    Private Const nometabpag As String = "PagFreq"
    Private Const colfreqnum As Integer = 0
    Private Const colVHFLOW As Integer = 1
    Private Const colVHFHIGH As Integer = 2
    Private Const colUHF As Integer = 3

    Private localstrutt As StrFreqParticolari

    ''' <summary>
    ''' Row that the edit handlers write to. CurrentCellChanged sets it, so it is 0 until the user
    ''' moves to a frequency cell.
    ''' </summary>
    Private riga As Integer
    Private colonna As Integer

    Private AbilitaRedim As Boolean

    Private FrmPadre As Object

    Public GiaAttivato As Boolean

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere ogni inizializzazione dopo la chiamata InitializeComponent()
        Dim cont As Int64
        ' The table gets exactly 50 rows with only the number column filled. RiempiTabella later
        ' indexes rows 0 to 49, and so do the structure's three arrays.
        For cont = 1 To 50
            Dim newRow As DataRow
            newRow = DTFreqPart.NewRow
            newRow(colfreqnum) = CStr(cont)
            DTFreqPart.Rows.Add(newRow)
        Next cont

        ImpostazioniBaseDataGrid(TblFreqPart)

        ' Paired with RimuoviFormDaLista in the Closed handler.
        AggiungiFormDaLista(Me)
    End Sub

    Private Sub FrmFreqParticolari_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps the caret off the read-only row-number column at startup.
        If TblFreqPart.CurrentCell.ColumnNumber = colfreqnum Then
            TblFreqPart.CurrentCell = New DataGridCell(TblFreqPart.CurrentCell.RowNumber, colVHFLOW)
        End If
    End Sub

    Private Sub FrmFreqParticolari_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' FrmPadre is late-bound and is set only in inizializza, so Escape depends on
            ' inizializza having run first.
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmFreqParticolari_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        RimuoviFormDaLista(Me)
    End Sub

    Sub inizializza(ByVal struttsingle As StrFreqParticolari, ByVal NomePagina As String)
        Try


            Me.localstrutt = struttsingle
            Me.Text = LeggiStr(40, nometabpag)

            ' The parent MDI form receives focus back when Escape is pressed.
            Me.FrmPadre = Me.MdiParent

            Me.TblFreqPart.CaptionText = NomePagina
            Me.LblTit.Top = Me.TblFreqPart.Top
            Me.LblTit.AutoSize = True
            Me.LblTit.Text = LeggiStr(73, nometabpag)

            Me.LblLimiteMin.AutoSize = True
            Me.LblLimiteMax.AutoSize = True

            AssegnaProprietaFont(FontSizeColor.FrameBIG, Me.Frame1)
            AssegnaProprietaFont(FontSizeColor.LabelNormal, Me.LblLimiteMax)
            AssegnaProprietaFont(FontSizeColor.LabelNormal, Me.LblLimiteMin)
            AssegnaProprietaFont(FontSizeColor.LabelBIG, Me.LblTit)

            Me.TblFreqPart.TableStyles(0).GridColumnStyles(colfreqnum).HeaderText = LeggiStr(15, nometabpag)
            Me.TblFreqPart.TableStyles(0).GridColumnStyles(colVHFLOW).HeaderText = LeggiStr(10, nometabpag)
            Me.TblFreqPart.TableStyles(0).GridColumnStyles(colVHFHIGH).HeaderText = LeggiStr(11, nometabpag)
            Me.TblFreqPart.TableStyles(0).GridColumnStyles(colUHF).HeaderText = LeggiStr(12, nometabpag)

            Me.Command1.Text = DRNome
            ' The limit labels start on the current column, and the number column is mapped to VHF
            ' low.
            SettaLimiti(Me.TblFreqPart.CurrentCell.ColumnNumber)
            Aggiorna()
            Me.TblFreqPart.Focus()

            Me.colonna = 255 ' inserito per forzare la prima volta il messaggio sulle freq particolari

        Catch
            ControllaErrori("Sub inizializza of Form FrmFreqParticolari")
        End Try

    End Sub


    Sub Aggiorna()
        RiempiTabella()

    End Sub

    Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)


    End Sub

    Private Sub RiempiTabella()
        Try
            Dim cont As Int64
            ' Row index is cont - 1, so array slots 0 to 49 map one to one onto the grid rows.
            For cont = 1 To 50
                Me.DTFreqPart.Rows(cont - 1).Item(colfreqnum) = CStr(cont)
                Me.DTFreqPart.Rows(cont - 1).Item(colVHFLOW) = CStr(Me.localstrutt.vhf_low(cont - 1))
                Me.DTFreqPart.Rows(cont - 1).Item(colVHFHIGH) = CStr(Me.localstrutt.vhf_high(cont - 1))
                Me.DTFreqPart.Rows(cont - 1).Item(colUHF) = CStr(Me.localstrutt.uhf(cont - 1))
            Next cont
            Me.TblFreqPart.Refresh()


        Catch
            ControllaErrori("Sub RiempiTabella of Form FrmFreqParticolari")

        End Try

    End Sub

    ''' <summary>
    ''' Pads the typed digits on the right with zeros to ncar characters, cuts the string to ncar,
    ''' and then rounds down to a multiple of 6250 with a warning. For example, with ncar 9, "43012"
    ''' becomes 430120000. The remainder of that by 6250 is 1250, so the result is 430118750.
    ''' </summary>
    Private Function CompletaFrequenza(ByVal freq As String, ByVal ncar As Integer) As String
        Try

            Do While Len(freq) < ncar
                freq = freq + "0"
            Loop

            freq = Microsoft.VisualBasic.Left(freq, ncar)


            ' The string is converted to a number implicitly here. If the conversion fails, the
            ' error goes to ControllaErrori.
            If freq Mod 6250 <> 0 Then
                MessageBox.Show(LeggiStr(160, nometabpag), LeggiStr(161, nometabpag), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                freq = freq - freq Mod 6250
            End If

            CompletaFrequenza = freq

        Catch
            ControllaErrori("Function CompletaFrequenza of Form FrmFreqParticolari")
        End Try
    End Function


    Private Sub SettaLimiti(ByVal numcol As Integer)
        ' The number column has no band of its own, so it shows the VHF low limits.
        If numcol = colfreqnum Then
            numcol = colVHFLOW
        End If
        Select Case numcol
            Case colVHFLOW
                ' ConstBandaDef is indexed by column minus one, which puts VHF low at 0, VHF high
                ' at 1 and UHF at 2. The limits are divided by 1,000,000 for display.
                Me.LblLimiteMin.Text = LeggiStr(151, nometabpag) & "   " & ConstBandaDef(numcol - 1).freq_min / 1000000 & " " & LeggiStr(152, nometabpag)
                Me.LblLimiteMax.Text = LeggiStr(150, nometabpag) & "   " & ConstBandaDef(numcol - 1).freq_max / 1000000 & " " & LeggiStr(152, nometabpag)

            Case colVHFHIGH
                Me.LblLimiteMin.Text = LeggiStr(151, nometabpag) & "   " & ConstBandaDef(numcol - 1).freq_min / 1000000 & " " & LeggiStr(152, nometabpag)
                Me.LblLimiteMax.Text = LeggiStr(150, nometabpag) & "   " & ConstBandaDef(numcol - 1).freq_max / 1000000 & " " & LeggiStr(152, nometabpag)
            Case colUHF
                Me.LblLimiteMin.Text = LeggiStr(151, nometabpag) & "   " & ConstBandaDef(numcol - 1).freq_min / 1000000 & " " & LeggiStr(152, nometabpag)
                Me.LblLimiteMax.Text = LeggiStr(150, nometabpag) & "   " & ConstBandaDef(numcol - 1).freq_max / 1000000 & " " & LeggiStr(152, nometabpag)
        End Select


    End Sub

    Private Sub TblFreqPart_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblFreqPart.CurrentCellChanged
        If Me.TblFreqPart.CurrentCell.ColumnNumber <> colfreqnum Then
            ' Landing on a band column is the only place riga and colonna are updated.
            riga = Me.TblFreqPart.CurrentRowIndex
            colonna = Me.TblFreqPart.CurrentCell.ColumnNumber
            Me.SettaLimiti(Me.TblFreqPart.CurrentCell.ColumnNumber)
        Else
            ' Jumping to the next column fires this event again with column 1, and that second
            ' call records riga and refreshes the limits.
            Me.TblFreqPart.CurrentCell = New DataGridCell(Me.TblFreqPart.CurrentCell.RowNumber, Me.TblFreqPart.CurrentCell.ColumnNumber + 1)
        End If
    End Sub

    Private Sub EMCEditTextBoxColumn2_TextChanged(ByVal Value As String) Handles EMCEditTextBoxColumn2.TextChanged
        Dim frequenza As String
        frequenza = Value
        ' The current stored value for this row is passed alongside the new text.
        frequenza = ControllaStringaNumerica(frequenza, Me.localstrutt.vhf_low(Me.riga))

        ' The width that CompletaFrequenza pads to is the digit count of the band's extended
        ' maximum.
        frequenza = CompletaFrequenza(frequenza, Len(CStr(ConstBandaDef(colVHFLOW - 1).freq_ext_max)))
        ' Band index 0 matches ConstBandaDef index colVHFLOW - 1. The structure and the table
        ' change only when the check passes.
        If ControllaFrequenzaBanda(frequenza, 0) Then
            Me.localstrutt.vhf_low(Me.riga) = Val(frequenza)
            Me.DTFreqPart.Rows(Me.riga).Item(colVHFLOW) = Val(frequenza)
            Me.TblFreqPart.Focus()
        End If
        ' The limit labels are refreshed whether or not the value was accepted.
        SettaLimiti(colVHFLOW)
    End Sub

    Private Sub EMCEditTextBoxColumn3_TextChanged(ByVal Value As String) Handles EMCEditTextBoxColumn3.TextChanged
        Dim frequenza As String
        frequenza = Value
        frequenza = ControllaStringaNumerica(frequenza, Me.localstrutt.vhf_high(Me.riga))

        frequenza = CompletaFrequenza(frequenza, Len(CStr(ConstBandaDef(colVHFHIGH - 1).freq_ext_max)))
        ' Band index 1 corresponds to VHF high.
        If ControllaFrequenzaBanda(frequenza, 1) Then
            Me.localstrutt.vhf_high(Me.riga) = Val(frequenza)
            Me.DTFreqPart.Rows(Me.riga).Item(colVHFHIGH) = Val(frequenza)
            Me.TblFreqPart.Focus()
        End If
        Me.SettaLimiti(colVHFHIGH)
    End Sub

    Private Sub EMCEditTextBoxColumn4_TextChanged(ByVal Value As String) Handles EMCEditTextBoxColumn4.TextChanged
        Dim frequenza As String
        frequenza = Value
        frequenza = ControllaStringaNumerica(frequenza, Me.localstrutt.uhf(Me.riga))

        frequenza = CompletaFrequenza(frequenza, Len(CStr(ConstBandaDef(colUHF - 1).freq_ext_max)))
        ' Band index 2 corresponds to UHF, following the same accept-then-store pattern as the
        ' other two bands.
        If ControllaFrequenzaBanda(frequenza, 2) Then
            Me.localstrutt.uhf(Me.riga) = Val(frequenza)
            Me.DTFreqPart.Rows(Me.riga).Item(colUHF) = Val(frequenza)
            Me.TblFreqPart.Focus()
        End If
        Me.SettaLimiti(colUHF)
    End Sub

End Class
