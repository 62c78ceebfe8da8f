' Builds a Windows Forms dialog around two DataTable-backed grids and a set of labelled text
' boxes. The constructor runs the designer's InitializeComponent first, since the tables, grids
' and labels it touches are created there and would still be Nothing otherwise. It then seeds each
' table with a fixed number of blank rows, applies the shared grid setup, pins several labels and
' the potentials grid to fixed offsets, and finally registers the form with GestForm. Dispose
' releases the designer's component container before handing off to the base Form.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Threading

#End Region

Partial Public Class FrmParamHar
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Long counter reused by both seeding loops; it is only a loop index, so its type has no
        ' further effect.
        Dim i As Long
        ' Bounds are inclusive, so 0 To 2 adds three blank rows to DTVal and the grid shows
        ' exactly three editable lines.
        For i = 0 To 2
            ' NewRow only builds a row with DTVal's columns; the row is not part of the table
            ' until Rows.Add attaches it.
            Dim riga As DataRow = DTVal.NewRow
            DTVal.Rows.Add(riga)
        Next
        ' Runs after the rows exist, so the shared grid settings see the seeded table.
        ImpostazioniBaseDataGrid(TblVal)

        ' 0 To 20 is inclusive, so DTPot gets 21 blank rows.
        For i = 0 To 20
            Dim riga As DataRow = DTPot.NewRow
            DTPot.Rows.Add(riga)
        Next
        ImpostazioniBaseDataGrid(TblPot)
        ' Indexes the first table style, so TblPot must already have at least one style at this
        ' point, or the index throws.
        TblPot.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke

        ' Top and Left are relative to the label's own parent, so LblTrasmSer and LblTettoSub can
        ' both sit at (20, 20) without overlapping when their parents differ.
        With LblTrasmSer
            .Top = 20
            .Left = 20
        End With

        With LblTettoSub
            .Top = 20
            .Left = 20
        End With

        ' Only Left is set for these labels, so each keeps its designer Top and they line up in
        ' one column at x = 20.
        LblSogliaAgg.Left = 20
        LblIncrAgg.Left = 20
        LblIncrDop.Left = 20
        LblIncrSin.Left = 20
        LblIncrMed.Left = 20

        LblDecrSub.Left = 20
        LblPercStr.Left = 20
        LblPercLar.Left = 20
        LblTempoSg.Left = 20
        LblTempoAnt.Left = 20
        LblElemMed.Left = 20
        LblPercErr.Left = 20
        LblScPort.Left = 20
        ' Places the potentials grid 30 pixels in from the top and left of its parent.
        With TblPot
            .Top = 30
            .Left = 30
        End With


        'aggiunta della form alla lista delle form
        GestForm.AggiungiFormDaLista(Me)
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call, and only then are the managed designer
        ' components released; the base class is called in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame4 As GroupBox
    Friend WithEvents Frame5 As GroupBox
    Friend WithEvents Frame6 As GroupBox
    Friend WithEvents Frame7 As GroupBox
    Friend WithEvents Frame8 As GroupBox
    Friend WithEvents DSParamHar As DataSet
    Friend WithEvents DTVal As DataTable
    Friend WithEvents DataColumn1 As DataColumn
    Friend WithEvents DataColumn2 As DataColumn
    Friend WithEvents DataColumn3 As DataColumn

    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Panel29 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel31 As Panel
    Friend WithEvents DataColumn7 As DataColumn
    Friend WithEvents DataColumn6 As DataColumn
    Friend WithEvents DataColumn5 As DataColumn
    Friend WithEvents Panel15 As Panel
    Friend WithEvents DTPot As DataTable
    Friend WithEvents CmbTipoFront As ComboBox
    Friend WithEvents LblTipoFront As Label
    Friend WithEvents CmbTrasmSer As ComboBox
    Friend WithEvents LblTrasmSer As Label
    Friend WithEvents LblTettoSub As Label
    Friend WithEvents TxtTettoSub As TextBox
    Friend WithEvents LblSogliaAgg As System.Windows.Forms.Label
    Friend WithEvents LblIncrAgg As System.Windows.Forms.Label
    Friend WithEvents LblIncrDop As System.Windows.Forms.Label
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents LblIncrSin As System.Windows.Forms.Label
    Friend WithEvents LblIncrMed As System.Windows.Forms.Label
    Friend WithEvents TxtSogliaAgg As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrAgg As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrDop As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrSin As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrMed As System.Windows.Forms.TextBox
    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LblDecrSub As Label
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel27 As Panel
    Friend WithEvents TxtPercLar As TextBox
    Friend WithEvents TxtTempoSg As TextBox
    Friend WithEvents TxtTempoAnt As TextBox
    Friend WithEvents TxtElemMed As TextBox
    Friend WithEvents DataColumn9 As DataColumn
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel25 As Panel
    Friend WithEvents LblPercStr As Label
    Friend WithEvents LblPercLar As Label
    Friend WithEvents LblTempoSg As Label
    Friend WithEvents LblTempoAnt As Label
    Friend WithEvents LblElemMed As Label
    Friend WithEvents Panel28 As Panel
#End Region

    Private Const nometabpag As String = "PagParamHardware"
    ''' <summary>
    ''' Per-instance fields start as Nothing or False until assigned, because Visual Basic
    ''' default-initialises them.
    ''' </summary>
    Dim localstrutt As StrSingle
    Dim AbilitaRedim As Boolean
    Dim FrmPadre As Object

    Public GiaAttivato As Boolean


    Dim th As Thread

    ''' <summary>
    ''' Public field, so code outside the form can read or set it directly.
    ''' </summary>
    Public StrDaCopiare As String

End Class
