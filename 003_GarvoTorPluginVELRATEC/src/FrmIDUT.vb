' Shows and edits eight per-letter code strings of a StrSingle record in an eight-by-eight
' character grid. Each row stands for one of the letters I, J, Q, K, L, M, N, W, and columns 1 to
' 8 stand for the character positions of that row's string. Each stored character is an index into
' ConstLettereAbilitateIDUT. AggiornaTab turns those indices into letters for display, and the
' KeyPress and KeyUp handlers turn typed keys back into indices, write them into localstrutt
' through cambia_car, then redraw. inizializza must run after construction to take the record,
' label the rows and draw the first grid, while Stampa adds a cleaned copy of the grid to a shared
' print DataSet.
Imports GarvoTor.Plugin_VELRATEC.ModulePrinc
Imports Renrilio.Win32.Controls.Grid

Public Class FrmIDUT

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        Dim i As Long
        Dim Row As DataRow

        'Crea una riga per ogni lettera
        For i = 1 To 8
            Row = DTIDUT.NewRow()
            Row(0) = CStr(i)
            DTIDUT.Rows.Add(Row)
        Next

        ImpostazioniBaseDataGrid(TblIDUT)
        TblIDUT.TableStyles(0).PreferredRowHeight = 25

        GestForm.AggiungiFormDaLista(Me)
    End Sub

    ' Costante uguale alle lettere in basso sui pulsanti
    Public Const lettere_ID As String = "IJQKLMNW"
    Public Const TablePrintable As Boolean = True


    ' Indice nella tabella delle varie righe
    Private Const RIGA_I As Byte = 0
    Private Const RIGA_J As Byte = 1
    Private Const RIGA_Q As Byte = 2
    Private Const RIGA_K As Byte = 3
    Private Const RIGA_L As Byte = 4
    Private Const RIGA_M As Byte = 5
    Private Const RIGA_N As Byte = 6
    Private Const RIGA_W As Byte = 7
    Private Const nometabpag As String = "PagIDUT"
    Private Const num_digit As Integer = 8

    ''' <summary>
    ''' Working copy of the record being edited; the key handlers change its strings and AggiornaTab
    ''' reads them back.
    ''' </summary>
    Private localstrutt As StrSingle
    Private AbilitaRedim As Boolean
    Private inizializzato As Boolean    ' vero se è stato completato l'inizializza
    ''' <summary>
    ''' MDI parent captured by inizializza; Escape calls RisettaFuoco on it through late binding.
    ''' </summary>
    Private FrmPadre As Object
    Public GiaAttivato As Boolean

    Private Sub FrmIDUT_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then

        End If
    End Sub

    ''' <summary>
    ''' Escape hands focus back to the parent form, while other keys are left unhandled so the grid
    ''' still receives them.
    ''' </summary>
    Private Sub FrmIDUT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub


    ''' <summary>
    ''' Same guard as TblIDUT_CurrentCellChanged, so the opening cell is never the label column.
    ''' </summary>
    Private Sub FrmIDUT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.TblIDUT.CurrentCell.ColumnNumber = 0 Then
            Me.TblIDUT.CurrentCell = New DataGridCell(Me.TblIDUT.CurrentCell.RowNumber, 1)
        End If
    End Sub


    ''' <summary>
    ''' Loads a record and localized captions, then draws the grid. If any step throws, the catch
    ''' block reports through ControllaErrori and inizializzato stays False.
    ''' </summary>
    Public Sub inizializza(ByVal singola As StrSingle)
        Try
            'Imposto a false la variabile che dichiara che il form è inizializzato
            inizializzato = False

            Me.localstrutt = singola
            FrmPadre = Me.MdiParent
            Me.Text = LeggiStr(0, nometabpag)
            Me.TblIDUT.CaptionText = LeggiStr(2, nometabpag)

            ' The guard lets inizializza run more than once without Hashtable.Add throwing on a
            ' duplicate key.
            If Not CType(DSIDUT.Tables(0).ExtendedProperties, Hashtable).ContainsKey("CaptionTable") Then
                CType(DSIDUT.Tables(0).ExtendedProperties, Hashtable).Add("CaptionTable", LeggiStr(2, nometabpag))
            End If

            ' The grid takes half the frame height, scaled by AdattaHeightEWidth.
            TblIDUT.Height = AdattaHeightEWidth(CLng(Me.Frame1.Height / 2))

            Dim i As Integer
            ' i from 0 to 7 matches the rows RIGA_I to RIGA_W in order.
            For i = 0 To 7
                DTIDUT.Rows(i).Item(0) = Mid(lettere_ID, i + 1, 1)
            Next i
            ImpostaStileLegenda(Me.RichTextBox1, LeggiStr(50, nometabpag), LeggiStr(55, nometabpag) & Chr(13) & Chr(10) & LeggiStr(57, nometabpag))

            AssegnaHelp(Me, Me.HelpProvider1, "IdentUten.htm")


            Me.Aggiorna()

            'Imposto a true la variabile che dichiara che il form è inizializzato
            Me.inizializzato = True
        Catch
            ControllaErrori("Sub inizializza of From FrmIDUT")
        End Try
    End Sub

    Public Sub Aggiorna()
        AggiornaTab()
    End Sub

    ''' <summary>
    ''' DSTotal collects tables across calls. With SoloAdd True, the cleaned copy of this grid is
    ''' only appended; otherwise the print form is shown modally on everything collected so far and
    ''' disposed when it closes.
    ''' </summary>
    Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
        Dim TempDST As New DataTable

        ' Copy detaches the table from the DataSet built by AdattaDSaStampa, because a DataTable
        ' can belong to only one DataSet.
        TempDST = AdattaDSaStampa(DSIDUT, Me.TblIDUT).Tables(0).Copy
        DSTotal.Tables.Add(TempDST)

        ' Come al solito la stampa apposita si fa qua eventualmente. Se invece la si fa fare quando si 
        ' fa la stampa di tutto il programma allora non si deve far altro che scrivere qua del codice
        ' se invece si vuol stampare a pagina intera del programma  allora va fatta eventualmente nella
        ' routine "Posiziona". 

        If Not SoloAdd Then
            Dim StamForm As New FrmStampa
            StamForm.inizializza(DSTotal)
            StamForm.ShowDialog(Me)
            StamForm.Dispose()
        End If

    End Sub
    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)

    End Sub

    ''' <summary>
    ''' Rewrites the headers and all 64 data cells from localstrutt, with column i + 1 showing
    ''' character i + 1 of each string. For example, with i = 2 the third column of row RIGA_Q shows
    ''' ConstLettereAbilitateIDUT at the Asc code of the third character of localstrutt.Q.
    ''' </summary>
    Private Sub AggiornaTab()

        Try
            Me.TblIDUT.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(5, nometabpag)

            Dim i As Integer '  Contiene l'indice delle colonne

            For i = 0 To 7

                Me.TblIDUT.TableStyles(0).GridColumnStyles(i + 1).HeaderText = CStr(i + 1)

                DTIDUT.Rows(RIGA_I).Item(i + 1) = RitornaLettera(localstrutt.I, i)
                DTIDUT.Rows(RIGA_J).Item(i + 1) = RitornaLettera(localstrutt.J, i)
                DTIDUT.Rows(RIGA_Q).Item(i + 1) = RitornaLettera(localstrutt.Q, i)
                DTIDUT.Rows(RIGA_K).Item(i + 1) = RitornaLettera(localstrutt.K, i)
                DTIDUT.Rows(RIGA_L).Item(i + 1) = RitornaLettera(localstrutt.L, i)
                DTIDUT.Rows(RIGA_M).Item(i + 1) = RitornaLettera(localstrutt.M, i)
                DTIDUT.Rows(RIGA_N).Item(i + 1) = RitornaLettera(localstrutt.N, i)
                DTIDUT.Rows(RIGA_W).Item(i + 1) = RitornaLettera(localstrutt.W, i)

            Next

        Catch
            ControllaErrori("Sub Aggiorna of From FrmIDUT")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the character at 1-based position posiz with Chr(poscar) in place through the Mid
    ''' statement. Because stringa is ByRef, the caller's field changes too and the same text is
    ''' returned. Callers pass the grid column number, which is the same position AggiornaTab reads.
    ''' </summary>
    Private Function cambia_car(ByRef stringa As String, ByVal posiz As Integer, ByVal poscar As Integer) As String
        Mid(stringa, posiz, 1) = Chr(poscar)

        cambia_car = stringa
    End Function
    ''' <summary>
    ''' Builds a printable copy: ModStampa adds the grid's column names, then every row whose
    ''' columns after the first are all blank after Trim is deleted. RigaDaEliminare becomes True
    ''' when a non-blank cell is found, which means the row is kept.
    ''' </summary>
    Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GridEx) As DataSet
        ' La prima colonna è invisibile e bisogna eliminarla. Poi bisogna anche eliminare le righe vuote.
        Dim WTstring As String
        Dim y, z As Integer
        Dim RigaDaEliminare As Boolean
        Dim DSTotal As New DataSet

        DSTotal = ds.Copy
        ModStampa.AddColumnNameaDataSet(DSTotal, dt)

        'bOK se le colonne che nascono dopo restano allineate
        y = 0
        ' y advances only when a row is kept; after a Delete the same index is tested again, and
        ' the loop ends when y reaches the row count.
        Do
            RigaDaEliminare = False
            For z = 1 To DSTotal.Tables(0).Rows(y).ItemArray.Length - 1
                WTstring = DSTotal.Tables(0).Rows(y).Item(z)

                If WTstring.Trim <> "" Then
                    RigaDaEliminare = True
                    Exit For
                End If
            Next
            If Not RigaDaEliminare Then
                DSTotal.Tables(0).Rows(y).Delete()
            Else
                y += 1
            End If
            If y = DSTotal.Tables(0).Rows.Count Then
                Exit Do ' Esce.
            End If
        Loop
        Return DSTotal
    End Function
    ''' <summary>
    ''' Column 0 holds only the row letter, so any move onto it is redirected to column 1 of the
    ''' same row. This also completes the wrap done in TblIDUT_KeyPress.
    ''' </summary>
    Private Sub TblIDUT_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblIDUT.CurrentCellChanged

        ' Se la colonna è la prima (1) fà il salto
        Dim colonna As Integer
        colonna = Me.TblIDUT.CurrentCell.ColumnNumber

        If colonna = 0 Then
            colonna = 1

            Me.TblIDUT.CurrentCell = New DataGridCell(Me.TblIDUT.CurrentCell.RowNumber, 1)

        End If

    End Sub
    ''' <summary>
    ''' Typed keys are upper-cased and looked up in ConstLettereAbilitateIDUT, and the index of the
    ''' match is stored as a character. LetteraTrovata starts at 0 and 0 counts as no match, so a
    ''' key that matches only entry 0, or no entry, is ignored.
    ''' </summary>
    Private Sub TblIDUT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TblIDUT.KeyPress

        Dim i As Long
        Dim LetteraTrovata As Long

        If Me.TblIDUT.CurrentCell.ColumnNumber <> 0 Then

            For i = 0 To UBound(ConstLettereAbilitateIDUT)
                If UCase(e.KeyChar) = ConstLettereAbilitateIDUT(i) Then
                    LetteraTrovata = i
                    Exit For
                End If
            Next

            ' For example, in row RIGA_K at column 4, a key found at index 5 sets the fourth
            ' character of localstrutt.K to Chr(5). After AggiornaTab the cell shows
            ' ConstLettereAbilitateIDUT(5) and the caret moves to column 5.
            If LetteraTrovata <> 0 Then
                Select Case Me.TblIDUT.CurrentCell.RowNumber
                    Case RIGA_I
                        Me.localstrutt.I = cambia_car(localstrutt.I, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_J
                        Me.localstrutt.J = cambia_car(localstrutt.J, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_Q
                        Me.localstrutt.Q = cambia_car(localstrutt.Q, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_K
                        Me.localstrutt.K = cambia_car(localstrutt.K, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_L
                        Me.localstrutt.L = cambia_car(localstrutt.L, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_M
                        Me.localstrutt.M = cambia_car(localstrutt.M, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_N
                        Me.localstrutt.N = cambia_car(localstrutt.N, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                    Case RIGA_W
                        Me.localstrutt.W = cambia_car(localstrutt.W, Me.TblIDUT.CurrentCell.ColumnNumber, LetteraTrovata)
                End Select
                Me.AggiornaTab()
                ' On the last column the caret wraps to column 0, which TblIDUT_CurrentCellChanged
                ' then moves on to column 1.
                If Me.TblIDUT.CurrentCell.ColumnNumber <> Me.DTIDUT.Columns.Count - 1 Then
                    Me.TblIDUT.CurrentCell = New DataGridCell(Me.TblIDUT.CurrentCell.RowNumber, Me.TblIDUT.CurrentCell.ColumnNumber + 1)
                Else
                    Me.TblIDUT.CurrentCell = New DataGridCell(Me.TblIDUT.CurrentRowIndex, 0)
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Back, Space and Delete clear the current position by storing Chr(0), so the cell then shows
    ''' ConstLettereAbilitateIDUT(0). This is handled on KeyUp, and the caret does not move.
    ''' </summary>
    Private Sub TblIDUT_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblIDUT.KeyUp
        Select Case e.KeyData
            Case Keys.Back, Keys.Space, Keys.Delete
                Select Case Me.TblIDUT.CurrentRowIndex
                    Case RIGA_I
                        Me.localstrutt.I = cambia_car(localstrutt.I, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_J
                        Me.localstrutt.J = cambia_car(localstrutt.J, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_Q
                        Me.localstrutt.Q = cambia_car(localstrutt.Q, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_K
                        Me.localstrutt.K = cambia_car(localstrutt.K, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_L
                        Me.localstrutt.L = cambia_car(localstrutt.L, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_M
                        Me.localstrutt.M = cambia_car(localstrutt.M, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_N
                        Me.localstrutt.N = cambia_car(localstrutt.N, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                    Case RIGA_W
                        Me.localstrutt.W = cambia_car(localstrutt.W, Me.TblIDUT.CurrentCell.ColumnNumber, 0)
                End Select

                Me.AggiornaTab()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the letter for the character at 0-based posiz. A string too short for posiz makes
    ''' Asc("") throw, and a code past the end of the array throws too; either way the cell shows a
    ''' blank " ".
    ''' </summary>
    Private Function RitornaLettera(ByVal stringa As String, ByVal posiz As Integer) As String
        Try
            RitornaLettera = ConstLettereAbilitateIDUT(Asc(Mid(stringa, posiz + 1, 1)))
        Catch
            RitornaLettera = " "
        End Try
    End Function


End Class
