' Lets the user assign an action to each of ten slots of a settings menu and shows the slots in a
' grid. The constructor creates ten rows once. Inizializza must be called before the grid is used:
' it stores the menu structure and action list, sets the captions, and fills the rows through
' Aggiorna. Double-click or Enter opens FrmListaMenu and writes the chosen action into the current
' slot. Delete or Backspace resets the slot to action 0.
Option Explicit On 

Imports System.Drawing
Imports System.Windows.Forms

Imports System.Data


Public Class FrmMenuImp

    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every LeggiStr call in this form uses this key, so all captions and the legend text are read
    ''' under one table name.
    ''' </summary>
    Const nometabpag As String = "PagMenuImpost"
    ''' <summary>
    ''' The constructor creates an empty list, which inizializza then replaces. Name, indexed by an
    ''' action number, gives the text shown in column 1.
    ''' </summary>
    Private LocalListAz As ClsEvAz 'Lista delle azioni elementari
    Private localstrutt As StrMenu    'Aree Menu
    Private AbilitaRedim As Boolean
    Private FrmPadre As Object ' Form Padre (quella visibile in background)


    Public GiaAttivato As Boolean

    Sub New()
        MyBase.New()


        InitializeComponent()

        ' Exactly ten rows are created here and never added or removed. Aggiorna and the key
        ' handlers index rows 0 to 9.
        Dim i As Integer
        For i = 0 To 9
            Dim dataroww As DataRow
            dataroww = DTImpMenu.NewRow
            dataroww(0) = i.ToString
            DTImpMenu.Rows.Add(dataroww)
        Next
        ImpostazioniBaseDataGrid(TblImpMenu)

        TblImpMenu.TableStyles(0).AlternatingBackColor = Color.WhiteSmoke

        LocalListAz = New ClsEvAz


        GestForm.AggiungiFormDaLista(Me)

    End Sub

    Private Sub FrmMenuImp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' FrmPadre is typed Object, so this call is late-bound on the MDI parent that
            ' inizializza stored.
            FrmPadre.RisettaFuoco()
        Else
            e.Handled = False
        End If
    End Sub

    Private Sub FrmMenuImp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        Select Case e.KeyCode
            Case Keys.F1

        End Select

    End Sub

    Private Sub FrmMenuImp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Column 0 only holds the slot number, so focus starts in column 1, the action column.
        If TblImpMenu.CurrentCell.ColumnNumber = 0 Then
            TblImpMenu.CurrentCell = New DataGridCell(TblImpMenu.CurrentCell.RowNumber, 1)
        End If

    End Sub
    Public Sub inizializza(ByVal strutt As StrMenu, ByVal localaz As ClsEvAz)

        localstrutt = strutt


        LocalListAz = localaz

        FrmPadre = MdiParent
        Text = LeggiStr(0, nometabpag)

        TblImpMenu.CaptionText = LeggiStr(1, nometabpag)
        TblImpMenu.TableStyles(0).GridColumnStyles(0).HeaderText = LeggiStr(10, nometabpag)
        TblImpMenu.TableStyles(0).GridColumnStyles(1).HeaderText = LeggiStr(11, nometabpag)

        AssegnaHelp(Me, HelpProvider1, "MenuImpostazioni.htm")
        Aggiorna()

        ImpostaStileLegenda(RichTextBox1, LeggiStr(50, nometabpag), LeggiStr(60, nometabpag) & ControlChars.CrLf & LeggiStr(61, nometabpag))

    End Sub
    Public Sub Aggiorna()
        Dim i As Integer
        For i = 0 To 9
            ' Slot numbers are shown 1-based, so row 0 displays "1".
            DTImpMenu.Rows(i)(0) = CStr(i + 1)
            ' MenuImpostazioni(i) holds an action number. For example, if slot 3 holds 7, row 3
            ' shows Name(7).
            DTImpMenu.Rows(i)(1) = LocalListAz.Name.Item(localstrutt.MenuImpostazioni.Item(i))
        Next

    End Sub

    Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)

    End Sub

    Public Sub ApriListaMenu()
        Dim ListaMenu As New FrmListaMenu
        ListaMenu.inizializza(localstrutt, LocalListAz)
        ListaMenu.ShowDialog()

        ' -1 means the list closed without a choice, and the slot is left unchanged.
        If ListaMenu.ElementoSelezionato <> -1 Then
            ' This updates the menu structure first, then refreshes only the current row instead
            ' of calling Aggiorna.
            localstrutt.MenuImpostazioni.Item(TblImpMenu.CurrentRowIndex) = ListaMenu.ElementoSelezionato
            DTImpMenu.Rows(TblImpMenu.CurrentRowIndex)(1) = LocalListAz.Name.Item(localstrutt.MenuImpostazioni.Item(TblImpMenu.CurrentRowIndex))
        End If

    End Sub

    Private Sub TblImpMenu_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblImpMenu.DoubleClick

        ApriListaMenu()
    End Sub

    Private Sub TblImpMenu_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TblImpMenu.CurrentCellChanged
        Dim val As Integer

        ' Controlla se è la prima colonna e in caso imposta la colonna successiva
        val = TblImpMenu.CurrentCell.ColumnNumber

        ' Column 0 is skipped whenever the current cell changes, as it is at Load.
        If val = 0 Then TblImpMenu.CurrentCell = New DataGridCell(TblImpMenu.CurrentCell.RowNumber, 1)

    End Sub



    Private Sub TblImpMenu_RENRILIOKeyDialog(ByVal keyData As System.Windows.Forms.Keys) Handles TblImpMenu.RENRILIOKeyDialog

        If keyData = Keys.Enter Then ' il tasto invio (o CR) del tastierino numerico (o ENTER)
            ApriListaMenu()

        End If

    End Sub

    Private Sub TblImpMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TblImpMenu.KeyDown

        Select Case e.KeyData
            Case Keys.Delete, Keys.Back
                ' Action 0 is the value a cleared slot takes, and its name is shown at once.
                localstrutt.MenuImpostazioni.Item(TblImpMenu.CurrentRowIndex) = 0
                DTImpMenu.Rows(TblImpMenu.CurrentRowIndex)(1) = LocalListAz.Name.Item(localstrutt.MenuImpostazioni.Item(TblImpMenu.CurrentRowIndex))

        End Select

    End Sub

End Class
