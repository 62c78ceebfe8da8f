' Sets up a hardware-parameter window. The constructor builds the designer controls and adds fixed
' numbers of blank rows to two DataTables. It applies the shared Program grid settings to TblVal
' and TblPot, places labels and the TblPot grid at fixed offsets, and finally registers the
' instance with GestForm. Dispose releases the designer component container before the base form.
' The other members are WithEvents control and data references, plus a few flags.
Imports GarvoTor.SpaConst
Imports System.Threading
Imports System.ComponentModel

Partial Public Class FrmParamHar
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Fixed string constant; nothing in this class changes it.
    ''' </summary>
    Const nometabpag As String = "PagParamHardware"
    Dim localstrutt As StrSingle
    Dim AbilitaRedim As Boolean
    ''' <summary>
    ''' Typed as Object, so any member access made through it is late-bound and only checked at run
    ''' time.
    ''' </summary>
    Private FrmPadre As Object
    ''' <summary>
    ''' Public, so other code can read or set it; it starts as False because no code in this class
    ''' assigns it.
    ''' </summary>
    Public GiaAttivato As Boolean
    Public StrDaCopiare As String

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' The order matters: InitializeComponent must run first so the tables, grids and labels exist,
    ''' and registration comes last so GestForm receives a fully prepared form.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        Dim k As Long
        Dim riga As DataRow

        ' The bounds are inclusive, so 0 To 2 adds exactly three empty rows to DTVal before its
        ' grid is configured.
        For k = 0 To 2
            riga = DTVal.NewRow
            DTVal.Rows.Add(riga)
        Next

        Program.ImpostazioniBaseDataGrid(TblVal)

        ' 0 To 20 is inclusive, giving DTPot 21 empty rows, seven times the three rows of DTVal.
        For k = 0 To 20
            riga = DTPot.NewRow
            DTPot.Rows.Add(riga)
        Next

        Program.ImpostazioniBaseDataGrid(TblPot)

        ' Indexes the first table style directly, so TblPot must already have at least one table
        ' style here; on an empty collection this line throws and the constructor fails.
        TblPot.TableStyles(0).AlternatingBackColor = System.Drawing.Color.WhiteSmoke

        '* Setto coordinate x e y per griglia scroll
        LblTrasmSer.Top = 20
        LblTrasmSer.Left = 20
        LblTettoSub.Top = 20
        LblTettoSub.Left = 20
        ' From here on only the horizontal position is set, so these labels keep their designer
        ' Top; only LblTrasmSer and LblTettoSub also get a Top of 20.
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

        ' The grid sits at 30,30, ten units further in on each axis than the labels at 20.
        TblPot.Top = 30
        TblPot.Left = 30
        '************************


        GestForm.AggiungiFormDaLista(Me)
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit dispose call releases the designer components; with disposing False
        ' this block is skipped.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs in both cases, so the base form always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub


    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TabControl holding TabPage1 through TabPage5.
    ''' </summary>
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Private th As Thread
#End Region

    Friend WithEvents Panel33 As System.Windows.Forms.Panel
    Friend WithEvents LblIncrMed As System.Windows.Forms.Label
    Friend WithEvents TxtSogliaAgg As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrAgg As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrDop As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrSin As System.Windows.Forms.TextBox
    Friend WithEvents LblIncrDop As System.Windows.Forms.Label
    Friend WithEvents LblIncrAgg As System.Windows.Forms.Label
    Friend WithEvents LblSogliaAgg As System.Windows.Forms.Label
    Friend WithEvents TxtTettoSub As System.Windows.Forms.TextBox
    Friend WithEvents TxtIncrMed As System.Windows.Forms.TextBox
    Friend WithEvents LblTettoSub As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents LblTrasmSer As System.Windows.Forms.Label
    Friend WithEvents CmbTrasmSer As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents LblTipoFront As System.Windows.Forms.Label
    Friend WithEvents CmbTipoFront As System.Windows.Forms.ComboBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LblConfigAltop As System.Windows.Forms.Label
    Friend WithEvents CmbConfigAltop As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblTimAtt As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents TxtACK As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Receives its 21 blank rows in the constructor; because it is declared WithEvents, handlers
    ''' for its row and column events can be attached with Handles.
    ''' </summary>
    Friend WithEvents DTPot As System.Data.DataTable
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Receives three blank rows in the constructor, before Program.ImpostazioniBaseDataGrid is
    ''' applied to TblVal.
    ''' </summary>
    Friend WithEvents DTVal As System.Data.DataTable
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' DataSet declared by the designer alongside DTPot, DTVal and the DataColumn fields below.
    ''' </summary>
    Friend WithEvents DSParamHar As System.Data.DataSet
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel24 As System.Windows.Forms.Panel
    Friend WithEvents Panel23 As System.Windows.Forms.Panel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents Panel28 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel27 As System.Windows.Forms.Panel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents LblIncrSin As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel

End Class
