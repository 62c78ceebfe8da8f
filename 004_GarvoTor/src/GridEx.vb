' Extends the base grid with its own keyboard navigation. Enter and Right move to the next cell,
' wrapping from the last column to column 0 of the same row, and the other arrows and the page
' keys move the current cell. Plain Tab leaves the grid for the next visible control on the
' enclosing form. The shared editcell flag is set when a column starts editing and cleared on any
' cell change; while it is set, arrows are left to the editor. Cell and row choices made before
' the window handle exists are held and applied in OnHandleCreated. The grid also tracks the cell
' under the mouse and recolours the caption while focused.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design


Public Class GridEx

    ''' <summary>
    ''' Each RENRILIO event fires before the override does its own work. Messages are passed ByRef,
    ''' so a handler can change m before the grid processes it.
    ''' </summary>
    Event RENRILIOKeyPreview(ByRef m As System.Windows.Forms.Message)
    Event RENRILIOKeyMessage(ByRef m As System.Windows.Forms.Message)
    Event RENRILIOKeyDialog(ByVal keyData As System.Windows.Forms.Keys)
    Event RENRILIOKeyKeyEventArgs(ByRef m As System.Windows.Forms.Message)
    Event RENRILIOProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys)

    ''' <summary>
    ''' Row and column under the pointer, as found by the HitTest in the last MouseMove.
    ''' </summary>
    Private MouseRow As Integer
    Private MouseCol As Integer
    ''' <summary>
    ''' True while a cell is being edited; ProcessCmdKey then returns False for arrows so the edit
    ''' control gets them.
    ''' </summary>
    Private editcell As Boolean = False

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_KEYUP As Integer = &H101
    Private Const WM_CHAR As Integer = &H102



    ''' <summary>
    ''' Caption colour saved on Enter and put back on Leave.
    ''' </summary>
    Private BakCapionBackColor As System.Drawing.Color
    Private locSelectedTableColor As System.Drawing.Color = System.Drawing.Color.Red

    Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AllowSorting = False
    End Sub

    ''' <summary>
    ''' The designer's Add button can only create RENRILIODataGridTableStyle, because that is the
    ''' only type listed here.
    ''' </summary>
    Private Class RENRILIODataGridTableStylesCollectionEditor
        Inherits CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Dim ti(0) As Type
            ti(0) = GetType(RENRILIODataGridTableStyle)
            Return ti
        End Function

    End Class

    ' This Attribute let us to have the built-in design's editor
    <EditorAttribute(GetType(RENRILIODataGridTableStylesCollectionEditor), GetType(UITypeEditor))> _
    Public Overloads ReadOnly Property TableStyles() As GridTableStylesCollection
        Get
            ' The same collection as the base; this property exists so the attribute above can
            ' attach the editor.
            Return MyBase.TableStyles
        End Get
    End Property


    Public ReadOnly Property CurrentMouseRow() As Integer
        Get
            Return MouseRow
        End Get
    End Property
    Public ReadOnly Property CurrentMouseCol() As Integer
        Get
            Return MouseCol
        End Get
    End Property

    Protected Overrides Function ProcessKeyPreview(ByRef m As System.Windows.Forms.Message) As Boolean
        RaiseEvent RENRILIOKeyPreview(m)
        ' AnalizzaMessaggio returns False, so the preview is reported as not handled.
        Return AnalizzaMessaggio(m, True)
    End Function
    Protected Overrides Function ProcessKeyMessage(ByRef m As System.Windows.Forms.Message) As Boolean
        RaiseEvent RENRILIOKeyMessage(m)
        Dim ris As Boolean
        ris = AnalizzaMessaggio(m, True)
        ' The base ProcessKeyMessage runs the parent's key preview and then ProcessKeyEventArgs,
        ' which also raises RENRILIOKeyKeyEventArgs.
        If ris = False Then
            ris = MyBase.ProcessKeyMessage(m)
        End If
        Return ris
    End Function

    Protected Overrides Function ProcessKeyEventArgs(ByRef m As System.Windows.Forms.Message) As Boolean
        RaiseEvent RENRILIOKeyKeyEventArgs(m)
        Return MyBase.ProcessKeyEventArgs(m)
    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        RaiseEvent RENRILIOKeyDialog(keyData)
        ' Both branches move to the next cell and return True, so Enter never reaches the base
        ' grid.
        Select Case keyData
            Case Keys.Enter
                If editcell Then
                    PassaCellaSucessiva()
                    editcell = False
                    Return True
                Else
                    PassaCellaSucessiva()
                    Return True
                End If
            ' Only plain Tab matches here; Shift+Tab has a different keyData and falls through to
            ' Return False.
            Case Keys.Tab
                Dim controlli As Control
                Dim contr As Control
                contr = Me.Parent
                Do
                    ' This matches the first ancestor that is a Form. If no ancestor matches,
                    ' the walk stops at the top-level parent and nothing gets focus.
                    If TypeOf contr Is Form Then
                        controlli = contr.GetNextControl(Me, True)
                        Do
                            ' A Nothing result means the end of the tab order was passed; handing
                            ' Nothing back to GetNextControl starts again from the form's first
                            ' control.
                            If IsNothing(controlli) Then
                                controlli = contr.GetNextControl(controlli, True)
                            End If
                            If Not (IsNothing(controlli.Parent)) Then
                                ' Controls parented by the grid, such as hosted edit controls, are
                                ' skipped so focus leaves the grid.
                                If controlli.Parent Is Me Then
                                    controlli = contr.GetNextControl(controlli, True)
                                Else
                                    If controlli.Visible = True Then
                                        Exit Do
                                    Else
                                        controlli = contr.GetNextControl(controlli, True)
                                    End If
                                End If
                            Else
                                If controlli.Visible = True Then
                                    Exit Do
                                Else
                                    controlli = contr.GetNextControl(controlli, True)
                                End If
                            End If
                        Loop

                        controlli.Focus()
                        Exit Do
                    Else
                        If IsNothing(contr.Parent) Then Exit Do
                        contr = contr.Parent
                    End If
                Loop
                ' Returning True stops the base grid's own Tab handling.
                Return True
        End Select

        Return False
    End Function

    Public Overrides Function PreProcessMessage(ByRef m As System.Windows.Forms.Message) As Boolean
        Return MyBase.PreProcessMessage(m)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef m As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim Row As Integer
        Dim Col As Integer
        Dim Cella As DataGridCell
        ' This reads the shadowed CurrentCell, so before the handle exists it gives the pending
        ' cell.
        Cella = Me.CurrentCell
        Row = Cella.RowNumber
        Cella = Me.CurrentCell
        Col = Cella.ColumnNumber
        RaiseEvent RENRILIOProcessCmdKey(m, keyData)
        Select Case keyData
            ' Moves by one visible page, e.g. from row 3 with 10 visible rows to row 13, keeping
            ' the column.
            Case Keys.PageDown
                CambiaCella(New DataGridCell(Row + VisibleRowCount, Col))
                Return True
            Case Keys.PageUp
                CambiaCella(New DataGridCell(Row - VisibleRowCount, Col))
                Return True
            ' When not editing, Up, Down and Left move one cell, while Right goes through
            ' PassaCellaSucessiva so it wraps like Enter.
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                If editcell = False Then
                    Select Case keyData
                        Case Keys.Up
                            CambiaCella(New DataGridCell(Row - 1, Col))
                            editcell = False
                            Return True
                        Case Keys.Down
                            CambiaCella(New DataGridCell(Row + 1, Col))
                            editcell = False
                            Return True
                        Case Keys.Left
                            CambiaCella(New DataGridCell(Row, Col - 1))
                            editcell = False
                            Return True
                        Case Keys.Right
                            PassaCellaSucessiva()
                            editcell = False
                            Return True
                        Case Keys.PageDown
                            CambiaCella(New DataGridCell(Row - VisibleRowCount, Col))
                            Return True
                        Case Keys.PageUp
                            CambiaCella(New DataGridCell(Row + VisibleRowCount, Col))
                            Return True
                        Case Else
                            editcell = True
                            Return False
                    End Select
                Else
                    Return False
                End If
            ' Clipboard shortcuts end edit mode and return False, so the key goes on to normal
            ' processing.
            Case Keys.C Or Keys.Control
                editcell = False
                Return False
            Case Keys.V Or Keys.Control
                editcell = False
                Return False
            Case Keys.Insert Or Keys.Control
                editcell = False
                Return False
            Case Keys.Insert Or Keys.Shift
                editcell = False
                Return False
            Case Else
                Return MyBase.ProcessCmdKey(m, CType(keyData, Keys))
        End Select


    End Function

    ''' <summary>
    ''' Returns False for every message, so both callers go on with their default handling.
    ''' </summary>
    Private Function AnalizzaMessaggio(ByRef m As System.Windows.Forms.Message, ByRef eseguicambio As Boolean) As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Moves one column right in the same row, counting columns from the first table style: with 4
    ''' columns, column 3 goes to column 0. If EndEdit or the style lookup throws, the Catch still
    ''' moves one column right.
    ''' </summary>
    Private Sub PassaCellaSucessiva()
        ' EndEdit commits uncommitted changes in the current cell before the cell
        ' changes.
        Try
            Me.EndEdit(Me.TableStyles(0).GridColumnStyles(Me.CurrentCell.ColumnNumber), Me.CurrentCell.RowNumber, False)

            If Me.CurrentCell.ColumnNumber + 1 >= Me.TableStyles(0).GridColumnStyles.Count Then
                CambiaCella(New DataGridCell(Me.CurrentCell.RowNumber, 0))
                editcell = False
                Return
            End If
            CambiaCella(New DataGridCell(Me.CurrentCell.RowNumber, Me.CurrentCell.ColumnNumber + 1))
            editcell = False
        Catch ex As Exception
            CambiaCella(New DataGridCell(Me.CurrentCell.RowNumber, Me.CurrentCell.ColumnNumber + 1))
            editcell = False
        End Try
    End Sub

    ''' <summary>
    ''' Any change of cell, by key, mouse or code, ends edit mode.
    ''' </summary>
    Private Sub GridEx_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.CurrentCellChanged
        editcell = False
    End Sub

    ''' <summary>
    ''' Both overloads set the flag before the base call, so arrows pressed in the editor stay
    ''' there.
    ''' </summary>
    Protected Overrides Sub ColumnStartedEditing(ByVal bounds As System.Drawing.Rectangle)
        editcell = True
        MyBase.ColumnStartedEditing(bounds)
    End Sub
    Protected Overrides Sub ColumnStartedEditing(ByVal editingControl As System.Windows.Forms.Control)
        editcell = True
        MyBase.ColumnStartedEditing(editingControl)
    End Sub

    ''' <summary>
    ''' The RENRILIO columns tell the grid here that an edit began: Mono's
    ''' DataGridColumnStyle.ColumnStartedEditing does not pass it on to the grid as .NET's does.
    ''' </summary>
    Friend Sub ColonnaInModifica(ByVal editingControl As System.Windows.Forms.Control)
        ColumnStartedEditing(editingControl)
    End Sub

    Private Sub GridEx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim Htinf As HitTestInfo
        Htinf = HitTest(e.X, e.Y)
        MouseCol = Htinf.Column
        MouseRow = Htinf.Row

    End Sub

    Public Overloads Property SelectedTableColor() As System.Drawing.Color
        Get
            Return locSelectedTableColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            locSelectedTableColor = value
        End Set
    End Property

    'metodo privato che effettua il cambio cella

    Private Sub cambiacella(ByRef cella As DataGridCell)
        ' All moves pass through here and assign the shadowed CurrentCell, so moves made before
        ' the handle exists are held.
        CurrentCell = cella
    End Sub

    ' Mono's DataGrid takes a current cell or a selected row only once it has its window handle
    ' (before it, its current row is -1), and on creating the handle it binds its rows again and
    ' goes back to the first cell. A page fills its grids while hidden, so what it sets before
    ' then is kept and set on creation.
    Private CellaInAttesa As DataGridCell
    ''' <summary>
    ''' CellaAttesa marks that CellaInAttesa holds a cell not yet applied; a RigaInAttesa of -1
    ''' means no row is waiting.
    ''' </summary>
    Private CellaAttesa As Boolean
    Private RigaInAttesa As Integer = -1

    Public Shadows Property CurrentCell() As DataGridCell
        Get
            ' Callers read back the cell they set even though the base grid does not have it yet.
            If CellaAttesa Then Return CellaInAttesa
            Return MyBase.CurrentCell
        End Get
        Set(ByVal value As DataGridCell)
            If IsHandleCreated Then
                MyBase.CurrentCell = value
            Else
                CellaInAttesa = value
                CellaAttesa = True
            End If
        End Set
    End Property

    Public Shadows Property CurrentRowIndex() As Integer
        Get
            If IsHandleCreated Then Return MyBase.CurrentRowIndex
            Return CurrentCell.RowNumber
        End Get
        Set(ByVal value As Integer)
            ' Before the handle exists, only the row changes; the column of the current or pending
            ' cell is kept.
            If IsHandleCreated Then MyBase.CurrentRowIndex = value Else CurrentCell = New DataGridCell(value, CurrentCell.ColumnNumber)
        End Set
    End Property

    Public Overloads Sub [Select](ByVal row As Integer)
        ' Only the last row chosen before the handle exists is kept.
        If IsHandleCreated Then MyBase.Select(row) Else RigaInAttesa = row
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        ' The base runs first, so its rebinding and return to the first cell happen before the
        ' held values are applied, and cannot overwrite them.
        MyBase.OnHandleCreated(e)
        If CellaAttesa Then
            CellaAttesa = False
            MyBase.CurrentCell = CellaInAttesa
        End If
        If RigaInAttesa >= 0 Then MyBase.Select(RigaInAttesa)
        ' Cleared so a later handle creation does not select the row again.
        RigaInAttesa = -1
    End Sub
    Private Sub GridEx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' Saved on each Enter; if setting the new colour throws, the caption keeps its old colour.
        BakCapionBackColor = CaptionBackColor
        Try
            CaptionBackColor = locSelectedTableColor
        Catch ex As Exception
        End Try
        ' Repaints so the caption shows the new colour at once.
        Invalidate()
    End Sub

    Private Sub GridEx_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Try
            CaptionBackColor = BakCapionBackColor
            Invalidate()
        Catch

        End Try
    End Sub
End Class
