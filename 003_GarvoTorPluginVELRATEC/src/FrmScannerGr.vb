' Shows and edits the scanner settings of up to 128 channels in a DataGrid bound to DTGrScan, with
' one row per channel and one column per scan group. inizializza must run first: it stores the
' channel collection and the general parameters, sets headers and legend, then calls Aggiorna.
' Aggiorna copies each channel's frequencies, lock type and CH Tx flag into the table, then calls
' AggiornaX to paint the ten group cells. Mouse clicks and the X and Space keys reach
' CambiaStatoCellaCorrente through EseguiCambiamento, which flips bits in the channel's
' ScannerGruppi and ScannerPriorita strings and repaints. Stampa passes a filtered copy of the
' table to the print form.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports GarvoTor
Imports System.Windows.Forms

Public Class FrmScannerGr
    Inherits System.Windows.Forms.Form

#Region " Dichiarazioni Varie "
    ''' <summary>
    ''' Table name passed to every LeggiStr call that fetches this form's captions and texts.
    ''' </summary>
    Private Const nometabpag As String = "PagScanner"
    ''' <summary>
    ''' First of the ten group columns: grid column 5 maps to group 0 and column 14 (ColGrDieci) to
    ''' group 9. ColStartGr holds the same value.
    ''' </summary>
    Private Const StartColGr As Integer = 5
    Private Const ColTipoAggancio As Integer = 3
    Private Const ColCHTx As Integer = 4
    Private Const ColStartGr As Integer = 5
    Private Const ColGrDieci As Integer = 14


    ''' <summary>
    ''' General parameters; only parametri.banda is read here, to pick the frequency display width.
    ''' </summary>
    Private Loc_strutt As Parametri_Radio_Cassetto
    ''' <summary>
    ''' Channel collection, indexed from 1, so grid row i maps to item i + 1. inizializza sets it
    ''' and the handlers edit its items in place.
    ''' </summary>
    Dim localstrutt As VB.Collection

    ''' <summary>
    ''' Only its upper bound is used: 3 gives combo items 0 to 2.
    ''' </summary>
    Dim ArrTipoAggancio(3) As String
    Dim AbilitaRedim As Boolean
    ''' <summary>
    ''' False until inizializza has set up the grid, so AggiornaX paints nothing before then.
    ''' </summary>
    Dim Inizializzato As Boolean
    ''' <summary>
    ''' Late-bound MDI parent, set in inizializza; Escape calls its RisettaFuoco.
    ''' </summary>
    Dim FrmPadre
    Public Const TablePrintable As Boolean = True
    Public GiaAttivato As Boolean
    ''' <summary>
    ''' Display state of one group cell, as drawn by SelezionaCella: "-" on white, "X" on
    ''' aquamarine, "P" on red.
    ''' </summary>
    Enum StatoCella
        NonCheck
        Normale
        Prioritario
    End Enum
#End Region

    Public Sub New()

        MyBase.New()
        Dim i As Long

        'This call is required by the Windows Form Designer.

        InitializeComponent()
        Dim row As DataRow
        ' Creates the fixed 128 rows up front; Aggiorna and AggiornaX only overwrite cells, so
        ' rows beyond the channel count stay as created here.
        For i = 0 To 127
            row = DTGrScan.NewRow
            row.Item(0) = i.ToString
            DTGrScan.Rows.Add(row)
        Next
        ImpostazioniBaseDataGrid(TblGrScan)


        With EmcComboBoxColumn4.ComboBx.Items
            .Clear()
            ' Fills the lock-type combo with the three texts 30, 31 and 32, so
            ' tipo_aggancio_scanner serves directly as an item index.
            For i = 0 To ArrTipoAggancio.GetUpperBound(0) - 1
                .Add(LeggiStr(30 + i, nometabpag))
            Next
        End With
        GestForm.AggiungiFormDaLista(Me)

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub FrmScannerGr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Gestisce la pressione del tasto esc
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmScannerGr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then

        End If
    End Sub

    Private Sub FrmScannerGr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = LeggiStr(50, nometabpag)
        ' Column 0 holds only the row number, so the cursor starts on group 1 instead.
        Dim CCorrente As DataGridCell = TblGrScan.CurrentCell
        'Viene spostata su una colonna di checkbox se si è sulla colonna standard 
        If CCorrente.ColumnNumber = 0 Then
            TblGrScan.CurrentCell = New DataGridCell(TblGrScan.CurrentCell.RowNumber, StartColGr)
        End If


    End Sub

    Public Sub inizializza(ByVal struttCh As VB.Collection, ByVal StruttGen As Parametri_Radio_Cassetto)
        Dim i As Integer
        Dim j As Integer
        Dim stile As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Cleared so that nothing paints group cells while the grid is only half set up.
        Inizializzato = False


        localstrutt = struttCh
        Loc_strutt = StruttGen
        FrmPadre = Me.MdiParent

        ' Legend titled with string 100, then strings 101 to 106 on separate lines, a blank line
        ' and string 16.
        ImpostaStileLegenda(RichTextBox1, LeggiStr(100, nometabpag), LeggiStr(101, nometabpag) & vbCrLf & LeggiStr(102, nometabpag) & vbCrLf & LeggiStr(103, nometabpag) & vbCrLf & LeggiStr(104, nometabpag) & vbCrLf & LeggiStr(105, nometabpag) & vbCrLf & LeggiStr(106, nometabpag) & vbCrLf & vbCrLf & LeggiStr(16, nometabpag))

        TblGrScan.Font = stile
        TblGrScan.CaptionText = LeggiStr(0, nometabpag)
        ' The caption is kept as an extended property of the table; the check stops a second
        ' inizializza call from adding a duplicate key and throwing.
        If Not DSGrScan.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            DSGrScan.Tables(0).ExtendedProperties.Add("CaptionTable", LeggiStr(0, nometabpag))
        End If

        Dim i_row As Integer = TblGrScan.CurrentRowIndex
        'Impostazione Header per le colonne delle frequenze
        For j = 0 To DTGrScan.Columns.Count - 1
            ' Fixed columns 0 to 4 take texts 20 to 24; group columns are numbered from 1, e.g.
            ' column 5 shows "1" and column 14 shows "10".
            If j < StartColGr Then
                TblGrScan.TableStyles(0).GridColumnStyles(j).HeaderText = LeggiStr(20 + j, nometabpag)
            Else
                TblGrScan.TableStyles(0).GridColumnStyles(j).HeaderText = CStr((j - StartColGr) + 1)
            End If
        Next
        'Impostazione di colore per noedittextcolumn 
        EmcNoEditTextBoxColumn6.BackColor = Color.White
        EmcNoEditTextBoxColumn7.BackColor = Color.White
        EmcNoEditTextBoxColumn8.BackColor = Color.White
        EmcNoEditTextBoxColumn9.BackColor = Color.White
        EmcNoEditTextBoxColumn10.BackColor = Color.White
        EmcNoEditTextBoxColumn11.BackColor = Color.White
        EmcNoEditTextBoxColumn12.BackColor = Color.White
        EmcNoEditTextBoxColumn13.BackColor = Color.White
        EmcNoEditTextBoxColumn14.BackColor = Color.White
        EmcNoEditTextBoxColumn15.BackColor = Color.White

        ' A current row of 0 or -1 becomes row 1; any other row is kept.
        If i_row < 1 Then
            TblGrScan.CurrentRowIndex = 1
        Else
            TblGrScan.CurrentRowIndex = i_row
        End If

        ' Set before Aggiorna so that its call to AggiornaX actually paints the group cells.
        Inizializzato = True
        Program.AssegnaHelp(Me, HelpProvider1, "GrScanner.htm")
        Aggiorna()

    End Sub

    Public Sub Aggiorna()
        Dim i As Integer
        ' Channels past the 128th have no grid row and are skipped.
        For i = 0 To localstrutt.Count - 1
            If i < 128 Then
                DTGrScan.Rows(i).Item(0) = CStr(i + 1)
                ' For an enabled channel, columns 1 to 4 take the grid's normal or alternating
                ' colour by row parity, which keeps the striping.
                If localstrutt(i + 1).canale_abilitato.Value() <> 0 Then
                    If i Mod 2 = 0 Then
                        ColoreRiga(TblGrScan, 1, 4, i, TblGrScan.TableStyles(0).BackColor)
                    Else
                        ColoreRiga(TblGrScan, 1, 4, i, TblGrScan.TableStyles(0).AlternatingBackColor)
                    End If

                    ' Display width comes from banda: 9 when nonzero, otherwise 8.
                    If Loc_strutt.parametri.banda <> 0 Then
                        DTGrScan.Rows(i).Item(1) = VisualizzaStrMascherata(localstrutt(i + 1).freq_tx.Value, 9)
                        DTGrScan.Rows(i).Item(2) = VisualizzaStrMascherata(localstrutt(i + 1).freq_rx.Value, 9)
                    Else
                        DTGrScan.Rows(i).Item(1) = VisualizzaStrMascherata(localstrutt(i + 1).freq_tx.Value, 8)
                        DTGrScan.Rows(i).Item(2) = VisualizzaStrMascherata(localstrutt(i + 1).freq_rx.Value, 8)
                    End If
                    ' The stored lock type indexes the combo items directly, so it must lie in 0
                    ' to 2.
                    DTGrScan.Rows(i).Item(3) = EmcComboBoxColumn4.ComboBx.Items.Item(localstrutt(i + 1).tipo_aggancio_scanner.Value)


                    ' Any nonzero canale_tx_scanner shows as "X"; the toggle in EseguiCambiamento
                    ' stores 255.
                    If localstrutt(i + 1).canale_tx_scanner.Value <> 0 Then
                        DTGrScan.Rows(i).Item(4) = "X"
                    Else
                        DTGrScan.Rows(i).Item(4) = ""
                    End If

                Else
                    ' A disabled channel is greyed, both frequencies are set to 0 and the lock
                    ' type is blanked; the zero frequencies also make AdattaDSaStampa drop the row
                    ' from print.
                    ColoreRiga(TblGrScan, 1, 4, i, SystemColors.InactiveBorder)
                    DTGrScan.Rows(i).Item(1) = 0
                    DTGrScan.Rows(i).Item(2) = 0
                    DTGrScan.Rows(i).Item(3) = " "
                    DTGrScan.Rows(i).Item(4) = ""
                End If
            End If
        Next
        ' Group cells are painted last, from the bit strings.
        AggiornaX()

    End Sub

    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)
    End Sub

    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim dt As New DataTable
        ' The adapted table is copied because a DataTable can belong to only one DataSet.
        dt = AdattaDSaStampa(DSGrScan, TblGrScan).Tables(0).Copy

        DSTotal.Tables.Add(dt)
        ' With SoloAdd True the table is only appended to DSTotal and no print form opens.
        If SoloAdd = False Then
            Dim frmStamp As New FrmStampa
            Call frmStamp.inizializza(DSTotal)
            frmStamp.ShowDialog(Me)
            frmStamp.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Returns a copy of the grid's DataSet, with column names added by AddColumnNameaDataSet,
    ''' minus the channels whose TX and RX frequencies are both zero.
    ''' </summary>
    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet
        Dim i As Integer
        Dim DSTemp As New DataSet
        Dim freq_t As String
        Dim freq_r As String

        DSTemp = ds.Copy()
        AddColumnNameaDataSet(DSTemp, dt)
        i = 0
        ' i is not advanced after Delete, so the row that moves into index i is checked next. A row
        ' that cannot be read is kept.
        While True
            Try
                ' Dots are stripped before conversion, so a masked "0.000" becomes "0000" and
                ' converts to 0; text that does not convert throws, and the row is kept.
                freq_t = DSTemp.Tables(0).Rows(i).Item(1)
                freq_t = freq_t.Replace(".", "")
                freq_r = DSTemp.Tables(0).Rows(i).Item(2)
                freq_r = freq_r.Replace(".", "")
                ' Both must be zero; a row with only one zero frequency is kept.
                If CType(freq_t, Integer) = 0 And CType(freq_r, Integer) = 0 Then
                    DSTemp.Tables(0).Rows(i).Delete()
                    Exit Try
                End If
                i = i + 1
            Catch ex As Exception
                i = i + 1
            End Try
            If i >= DSTemp.Tables(0).Rows.Count Then Exit While
        End While

        Return DSTemp

    End Function
#Region "Gestione dei checkbox"
    Private Sub AggiornaX()
        Dim i As Integer
        Dim j As Integer
        Dim ValGruppoScan As Long
        Dim ValGruppoScanPrior As Long
        ' Wait cursor shown while every group cell of up to 128 rows is rewritten.
        Cursor.Current = Cursors.WaitCursor
        If Inizializzato Then
            For i = 0 To localstrutt.Count - 1
                If i < 128 Then
                    For j = 0 To 9 ' 10 gruppi
                        ' Bit j of ScannerGruppi marks membership of group j; the priority bit is
                        ' read only for members, so a priority bit without membership still shows
                        ' "-".
                        ValGruppoScan = LeggiBitStringa(localstrutt(i + 1).ScannerGruppi, j, 1)

                        If ValGruppoScan = 1 Then
                            ValGruppoScanPrior = LeggiBitStringa(localstrutt(i + 1).ScannerPriorita, j, 1)
                            If ValGruppoScanPrior = 1 Then
                                SelezionaCella(StatoCella.Prioritario, i, j + StartColGr)
                            Else
                                SelezionaCella(StatoCella.Normale, i, j + StartColGr)
                            End If
                        Else
                            SelezionaCella(StatoCella.NonCheck, i, j + StartColGr)
                        End If

                    Next j
                End If
            Next i
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub EseguiComandiCambioCella()
        ' A negative row becomes row 0 before the collection lookup below.
        If TblGrScan.CurrentCell.RowNumber < 0 Then
            TblGrScan.CurrentRowIndex = 0
        End If

        ' On an enabled channel only the frequency columns are skipped. On a disabled channel the
        ' lock type and CH Tx columns are skipped as well, which leaves only the group columns.
        If localstrutt(TblGrScan.CurrentCell.RowNumber + 1).canale_abilitato.Value() <> 0 Then 'Modif 25/06/2008
            If TblGrScan.CurrentCell.ColumnNumber = 1 Or TblGrScan.CurrentCell.ColumnNumber = 2 Then
                TblGrScan.CurrentCell = New DataGridCell(TblGrScan.CurrentCell.RowNumber, StartColGr)
            End If
        Else
            If TblGrScan.CurrentCell.ColumnNumber <= ColCHTx Then
                TblGrScan.CurrentCell = New DataGridCell(TblGrScan.CurrentCell.RowNumber, StartColGr)
            End If
        End If
    End Sub

    Private Sub TblGrScan_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TblGrScan.MouseUp
        Dim r As Integer
        Dim c As Integer
        Dim larghezza As Integer
        If TblGrScan.CurrentMouseRow <> -1 Then
            r = TblGrScan.CurrentMouseRow
            c = TblGrScan.CurrentMouseCol
            DTGrScan.BeginLoadData()
            larghezza = TblGrScan.Width
            ' &H100000 and &H200000 are MouseButtons.Left and MouseButtons.Right; a release to the
            ' right of the grid's width is ignored.
            If CInt(e.Button) = &H100000 And e.X < larghezza Then
                EseguiCambiamento(&H100000, c, r)
            Else
                If CInt(e.Button) = &H200000 And e.X < larghezza Then
                    EseguiCambiamento(&H200000, c, r)
                End If
            End If
            DTGrScan.EndLoadData()

        End If
    End Sub

    Private Sub TblGrScan_EMCKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblGrScan.RENRILIOKeyDialog
        If TblGrScan.CurrentCell.ColumnNumber >= StartColGr Then
            ' X acts like a left click and Space like a right click further down, in
            ' CambiaStatoCellaCorrente.
            If keyData = Keys.X Or keyData = Keys.Space Then
                EseguiCambiamento(keyData, TblGrScan.CurrentCell.ColumnNumber, TblGrScan.CurrentCell.RowNumber)
            End If
        End If
    End Sub

    Private Sub TblGrScan_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblGrScan.CurrentCellChanged
        Dim i As Integer

        i = TblGrScan.CurrentCell.ColumnNumber
        ' Column 0 is never left as the current column; the cursor moves to group 1.
        If i = 0 Then
            i = 1
            TblGrScan.CurrentCell = New DataGridCell(TblGrScan.CurrentCell.RowNumber, StartColGr)
        End If
        EseguiComandiCambioCella()
    End Sub
    Private Sub EseguiCambiamento(ByVal Tasto As Integer, ByVal colonna As Integer, ByVal riga As Integer)
        ' CH Tx toggles only when canale_abilitato is exactly 1, between 0 shown as "-" and 255
        ' shown as "X". It acts on the current cell's row, not on riga.
        If colonna = ColCHTx Then
            If localstrutt(TblGrScan.CurrentCell.RowNumber + 1).canale_abilitato.Value = 1 Then
                If localstrutt(TblGrScan.CurrentCell.RowNumber + 1).canale_tx_scanner.Value = 0 Then
                    localstrutt(TblGrScan.CurrentCell.RowNumber + 1).canale_tx_scanner.Value = 255
                    DTGrScan.Rows(TblGrScan.CurrentCell.RowNumber).Item(4) = "X"
                Else
                    localstrutt(TblGrScan.CurrentCell.RowNumber + 1).canale_tx_scanner.Value = 0
                    DTGrScan.Rows(TblGrScan.CurrentCell.RowNumber).Item(4) = "-"
                End If
            End If
        Else
            If colonna >= StartColGr Then
                CambiaStatoCellaCorrente(Tasto, colonna, riga)
            End If
        End If
    End Sub

    Private Sub CambiaStatoCellaCorrente(ByVal BottPress As Integer, ByVal ColPass As Integer, ByVal RowPass As Integer)

        Dim strGruppi As String
        Dim GruppoI As Long, RigaI As Long

        ' Column to group: column 7 gives group 2. Row 0 gives channel item 1.
        GruppoI = ColPass - StartColGr
        RigaI = RowPass + 1


        If TblGrScan.CurrentCell.RowNumber = -1 Then Exit Sub
        ' A channel with a zero TX or RX frequency cannot be put in any group.
        If localstrutt(RigaI).freq_tx.Value = 0 Or localstrutt(RigaI).freq_rx.Value = 0 Then Exit Sub

        strGruppi = localstrutt(RigaI).ScannerGruppi
        ' This first step toggles membership for every button and key. Clearing with a left click
        ' or X also drops priority; clearing with a right click or Space leaves priority to the
        ' step below.
        If LeggiBitStringa(strGruppi, GruppoI, 1) = 0 Then
            SelezionaCella(StatoCella.Normale, RowPass, ColPass)
            ScriviBitStringa(strGruppi, GruppoI, 1, 1)
            localstrutt(RigaI).ScannerGruppi = strGruppi

        Else
            SelezionaCella(StatoCella.NonCheck, RowPass, ColPass)
            ScriviBitStringa(strGruppi, GruppoI, 1, 0)
            localstrutt(RigaI).ScannerGruppi = strGruppi
            If BottPress = &H100000 Or BottPress = Keys.X Then 'Si cancella la priorità
                strGruppi = localstrutt(RigaI).ScannerPriorita
                ScriviBitStringa(strGruppi, GruppoI, 1, 0)
                localstrutt(RigaI).ScannerPriorita = strGruppi
            End If

        End If

        ' A right click or Space then settles priority. Traced: on "-", the first step sets
        ' membership and this step sets P; on "X", the first step clears membership and this step
        ' sets P with membership again; on "P", both bits end cleared and the cell shows "-".
        If BottPress = &H200000 Or BottPress = Keys.Space Then

            strGruppi = localstrutt(RigaI).ScannerPriorita
            If LeggiBitStringa(strGruppi, GruppoI, 1) = 0 Then
                SelezionaCella(StatoCella.Prioritario, RowPass, ColPass)
                ' Only one channel per group may be priority, so every channel's bit for this
                ' group is cleared first. This channel's string is then written back from the copy
                ' read before the clear, with the bit set.
                AzzeraPrioritariInStruttura(GruppoI)
                ScriviBitStringa(strGruppi, GruppoI, 1, 1)
                localstrutt(RigaI).ScannerPriorita = strGruppi


                strGruppi = localstrutt(RigaI).ScannerGruppi
                ScriviBitStringa(strGruppi, GruppoI, 1, 1)
                localstrutt(RigaI).ScannerGruppi = strGruppi
            Else
                SelezionaCella(StatoCella.NonCheck, RowPass, ColPass)
                ScriviBitStringa(strGruppi, GruppoI, 1, 0)
                localstrutt(RigaI).ScannerPriorita = strGruppi

                strGruppi = localstrutt(RigaI).ScannerGruppi
                ScriviBitStringa(strGruppi, GruppoI, 1, 0)
                localstrutt(RigaI).ScannerGruppi = strGruppi
            End If
            ' Full repaint, because the clear above may have removed "P" cells on other rows.
            AggiornaX()
        End If
    End Sub

    Private Sub SelezionaCella(ByVal stato As StatoCella, ByVal RigaAtt As Integer, ByVal colAtt As Integer)
        Select Case stato
            Case StatoCella.NonCheck
                DTGrScan.Rows(RigaAtt).Item(colAtt) = "-"
                ColoreRiga(TblGrScan, colAtt, colAtt, RigaAtt, Color.White)
            Case StatoCella.Normale
                DTGrScan.Rows(RigaAtt).Item(colAtt) = "X"
                ColoreRiga(TblGrScan, colAtt, colAtt, RigaAtt, Color.Aquamarine)
            Case StatoCella.Prioritario
                DTGrScan.Rows(RigaAtt).Item(colAtt) = "P"
                ColoreRiga(TblGrScan, colAtt, colAtt, RigaAtt, Color.Red)
        End Select
    End Sub

    ''' <summary>
    ''' Clears bit Gruppo of ScannerPriorita on the first 128 channels; it does not repaint the
    ''' grid, which callers do through AggiornaX.
    ''' </summary>
    Private Sub AzzeraPrioritariInStruttura(ByVal Gruppo As Long)
        Dim i As Integer
        Dim StrGruppi As String

        For i = 0 To localstrutt.Count - 1
            If i < 128 Then
                StrGruppi = localstrutt(i + 1).ScannerPriorita
                ScriviBitStringa(StrGruppi, Gruppo, 1, 0)
                localstrutt(i + 1).ScannerPriorita = StrGruppi
            End If
        Next i

    End Sub

   

#End Region

    ''' <summary>
    ''' Stores the chosen index on the current row's channel, then shows the matching combo text in
    ''' the lock-type column.
    ''' </summary>
    Private Sub EmcComboBoxColumn4_ComboChanged(ByVal index As Integer) Handles EmcComboBoxColumn4.ComboChanged
        localstrutt(TblGrScan.CurrentCell.RowNumber + 1).tipo_aggancio_scanner.Value = index
        DTGrScan.Rows(TblGrScan.CurrentCell.RowNumber).Item(ColTipoAggancio) = EmcComboBoxColumn4.ComboBx.Items(localstrutt(TblGrScan.CurrentCell.RowNumber + 1).tipo_aggancio_scanner.Value)
    End Sub
End Class
