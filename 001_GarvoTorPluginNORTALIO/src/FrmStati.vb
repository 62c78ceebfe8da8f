''' <summary>
''' Shows a fixed 100-row grid whose column 0 holds two-digit codes and column 1 holds typed text in
''' upper case; the constructor creates the rows, which inizializza then labels along with localized
''' captions.
''' </summary>
Public Class FrmStati
    Inherits System.Windows.Forms.Form
    Const nometabpag As String = "PagStati"

    Public Sub New()
        MyBase.New()
        'Chiamata richiesta da Progettazione Windows Form.

        InitializeComponent()
        'Aggiunge qualsiasi inizializzazione dopo la chiamata a InitializeComponent().
        Dim riga As Integer
        Dim nrig As DataRow

        ' Exactly 100 rows, matching the 0 To 99 loop in inizializza; with fewer rows, Rows(i)
        ' there would fail.
        For riga = 0 To 99 Step 1
            nrig = DTStati.NewRow
            DTStati.Rows.Add(nrig)
        Next

        Call Program.ImpostazioniBaseDataGrid(TblStati)
    End Sub

    Public Sub inizializza()

        Text = LeggiStr(0, nometabpag)
        TblStati.CaptionText = LeggiStr(1, nometabpag)

        TblStati.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(2, nometabpag)
        TblStati.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(3, nometabpag)

        Dim categoria As String
        Dim i As Integer
        For i = 0 To 99

            ' Single-digit indices get a leading zero, so 7 becomes "07" while 42 stays "42".
            If i.ToString.Length = 1 Then
                categoria = "0" & i.ToString
            Else
                categoria = i.ToString
            End If
            DTStati.Rows(i).Item(0) = categoria
        Next
    End Sub
    Public Sub Aggiorna()

    End Sub
    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub

    Private Sub RenrilioEditTextBoxColumn1_TextChanged(ByVal Value As System.String) Handles RenrilioEditTextBoxColumn1.TextChanged
        ' Stores the edit in the row of the grid's current cell.
        DTStati.Rows(TblStati.CurrentCell.RowNumber).Item(1) = Value.ToUpper
    End Sub
End Class
