' Shows eight rows of CodiceMezzi and ListaMezzi values from a StrTarga in a two-column editable
' grid backed by DTTarga. The constructor adds the rows, and inizializza stores the structure,
' sets texts through Program.LeggiStr and fills the grid with Aggiorna. Edits flow back into both
' the table and the structure.
Option Strict Off
Option Explicit On
Public Class FrmTarga

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        LocStr = New StrTarga

        ' Rows are created only here, so Aggiorna always copies exactly eight entries.
        For I_local As Integer = 1 To 8
            Dim Row As DataRow = DTTarga.NewRow
            DTTarga.Rows.Add(Row)
        Next

        ImpostazioniBaseDataGrid(TabTarga)

    End Sub

    Private LocStr As StrTarga
    Private Const nometabpag As String = "PagTarga"

    Public Sub inizializza(ByVal loc_strutt As StrTarga)

        LocStr = loc_strutt

        Me.Text = Program.LeggiStr(0, nometabpag)

        TabTarga.CaptionText = Program.LeggiStr(1, nometabpag)

        TabTarga.TableStyles(0).GridColumnStyles(0).HeaderText = Program.LeggiStr(2, nometabpag)
        TabTarga.TableStyles(0).GridColumnStyles(0).Alignment = HorizontalAlignment.Center

        ' The first column accepts one character and the second twenty.
        EmcEditTextBoxColumn1.TextMod.MaxLength = 1

        TabTarga.TableStyles(0).GridColumnStyles(1).HeaderText = Program.LeggiStr(3, nometabpag)
        EmcEditTextBoxColumn2.TextMod.MaxLength = 20

        Aggiorna()

    End Sub

    Public Sub Aggiorna()

        Dim intwork As Integer


        ' Row index i reads item i, so each list needs at least eight items.
        For intwork = 0 To DTTarga.Rows.Count - 1
            DTTarga.Rows.Item(intwork).Item(0) = LocStr.CodiceMezzi.Item(intwork)
            DTTarga.Rows.Item(intwork).Item(1) = LocStr.ListaMezzi.Item(intwork)
        Next

    End Sub

    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

    End Sub

    Private Sub EmcEditTextBoxColumn1_TextChanged(ByVal Value As String) Handles EmcEditTextBoxColumn1.TextChanged
        ' Input " ab " becomes "AB" and is copied to the structure at the same row.
        Me.DTTarga.Rows(TabTarga.CurrentCell.RowNumber).Item(0) = Value.ToUpper.Trim
        LocStr.CodiceMezzi(TabTarga.CurrentCell.RowNumber) = DTTarga.Rows(TabTarga.CurrentCell.RowNumber).Item(0)
    End Sub

    Private Sub EmcEditTextBoxColumn2_TextChanged(ByVal Value As String) Handles EmcEditTextBoxColumn2.TextChanged
        Me.DTTarga.Rows(TabTarga.CurrentCell.RowNumber).Item(1) = Value.ToUpper.Trim
        LocStr.ListaMezzi(TabTarga.CurrentCell.RowNumber) = DTTarga.Rows(TabTarga.CurrentCell.RowNumber).Item(1)
    End Sub

End Class
