' Shows one drop-down-list ComboBox over the current DataGrid cell so the value can be picked from
' a list, and paints the column's cells itself with optional per-row colours. The grid calls Edit
' to place and show the box on the item matching the cell text, then Commit or Abort to hide it.
' The choice is never written back to the data source; it is reported through ComboChanged. Only a
' key press or opening the list marks the edit as active, and only then do Commit or Validating
' compare the index with the one cached by Edit.
Imports System.ComponentModel

Public Class RENRILIOComboBoxColumn
    Inherits DataGridColumnStyle


    ''' <summary>
    ''' Raised with the new SelectedIndex, which may be -1, from Commit or Validating whenever it
    ''' differs from the index cached when the edit began.
    ''' </summary>
    Public Event ComboChanged(ByVal index As Integer)

    Public WithEvents ComboBx As New ComboBox
    Private tmpBackColor As Color
    ''' <summary>
    ''' SelectedIndex cached by Edit; it is updated before each ComboChanged so the same change is
    ''' not raised twice.
    ''' </summary>
    Private tmpindex As Integer
    ''' <summary>
    ''' Set to True only by the KeyPress and DropDown handlers and reset by Edit, Commit and Abort,
    ''' so a cell that is only entered and left raises nothing.
    ''' </summary>
    Private isEditing As Boolean

    ''' <summary>
    ''' Per-row background overrides indexed by row number; Color.Empty means no override for that
    ''' row.
    ''' </summary>
    Private RowBackColortmp() As Color

    Public Sub New()
        MyBase.New()

        ' Gives the array one Empty element so GetUpperBound(0) in Paint and RowBackColor never
        ' runs on Nothing.
        ReDim Preserve RowBackColortmp(0)
        RowBackColortmp(0) = Color.Empty
        tmpBackColor = Color.Empty

        'Set Combobox Property
        ComboBx.Visible = False
        ComboBx.CausesValidation = True
        ComboBx.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBx.TabStop = False
        isEditing = False
    End Sub

    Protected Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean) 'Get and set values for combobox
        'When we Edit Combobox on this column
        'Get Datagrid
        Dim dg As DataGrid = Me.DataGridTableStyle.DataGrid

        'Set Combobox$s Parent
        ComboBx.Parent = DataGridTableStyle.DataGrid

        'Set Combobox Invisible
        ComboBx.Visible = False
        If cellIsVisible Then

            'Set Bounds
            'Set Combobox's location same as the current cell of datagrid
            ComboBx.SetBounds(bounds.Left - 1, bounds.Top - 1, bounds.Width + 2, bounds.Height + 2) '- 1 + 2
            'Enable Combobox
            ComboBx.Enabled = True
            'Selects Cell And Checks Its Value With Values In Combobox
            Try
                Dim currentRowView As DataRowView = CType(source.Current, DataRowView)
                ' FindStringExact gives -1 when no item matches; a DBNull cell or a current row
                ' that is not a DataRowView throws and also ends at -1.
                ComboBx.SelectedIndex = ComboBx.FindStringExact(CType(currentRowView(Me.MappingName), String))
            Catch
                ComboBx.SelectedIndex = -1
            End Try

            'Caching SelectedIndex Value
            tmpindex = ComboBx.SelectedIndex
            'Select Whole Text
            ComboBx.SelectionStart = 0
            ComboBx.SelectionLength = ComboBx.Text.Length
            'Set Combobox visible
            'set it focused
            ComboBx.Visible = True
            ComboBx.Focus()
            'Set It Is Not Editing
            isEditing = False
        Else
            ComboBx.Visible = False
            ' A hidden box caches -1, so a later Commit compares against "no selection".
            tmpindex = -1
        End If
        If ComboBx.Visible Then
            'Set Datagrid Invalidate, For Repaint
            Me.DataGridTableStyle.DataGrid.Invalidate(bounds)
        End If
    End Sub

    ''' <summary>
    ''' Always returns True, so the grid never keeps the cell in edit mode; nothing is stored in the
    ''' row.
    ''' </summary>
    Protected Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer) As Boolean 'Set Combobox Properties
        'Set Combobox Bounds
        ComboBx.Bounds = Rectangle.Empty
        'If Combobox Is Not edit
        If Not isEditing Then
            Return True
        End If

        'Set Focus To Datagrid
        Try
            ' Moving focus to the grid can run Validating, which has CausesValidation set;
            ' Validating sees isEditing still True, raises any change and updates tmpindex, so the
            ' check below then finds nothing new.
            ComboBx.Parent.Focus()
        Catch E As Exception
        End Try
        'Set Combobox Invisible
        ComboBx.Visible = False

        'Check Changed SelectedIndex,If It Is Changed, Then Raise ComboChanged Event
        If tmpindex <> ComboBx.SelectedIndex Then
            tmpindex = ComboBx.SelectedIndex
            RaiseEvent ComboChanged(tmpindex)
        End If
        'Set Not Editing Parameter
        isEditing = False
        Return True
    End Function

    ''' <summary>
    ''' Color.Empty, the initial value, makes Paint use the table style's normal and alternating
    ''' colours.
    ''' </summary>
    Public Property BackColor() As Color
        Get
            Return tmpBackColor
        End Get
        Set(ByVal Value As Color)
            tmpBackColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Ends the edit without raising ComboChanged; tmpindex keeps its old value.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        ComboBx.Visible = False
        Me.Invalidate()
    End Sub

    Protected Overrides Function GetMinimumHeight() As Integer
        Return ComboBx.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        Return ComboBx.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
        ' Width is fixed at 100 pixels whatever the value.
        Dim rs As New Size(100, ComboBx.PreferredHeight + 4)
        Return rs
    End Function
    ' always Paint without the selection
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer)
        Me.Paint(g, bounds, source, rowNum, False)
    End Sub
    ' always Paint without the selection
    Protected Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        ' we don't care about aligntoright
        ' we want to see if the cell was selected
        Me.Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub
    ''' <summary>
    ''' Background precedence is selection, then the row's colour, then the column BackColor, then
    ''' the table style colours by row parity. Example: row 3, no BackColor, not selected, no row
    ''' entry: 3 Mod 2 = 1, so AlternatingBackColor.
    ''' </summary>
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal Source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        Dim c As Integer
        Dim ARect As Rectangle
        Dim sbr As SolidBrush
        Dim str As String
        Dim strformat As StringFormat
        Dim dg As DataGrid = Me.DataGridTableStyle.DataGrid
        c = Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)
        '' Determine Backcolor of Cell first
        '' Based on alternating or not BackColour
        ARect = bounds
        ' paint background with colour based on row
        If Me.tmpBackColor.ToArgb = Color.Empty.ToArgb Then
            If rowNum Mod 2 = 0 Then
                sbr = New SolidBrush(Me.DataGridTableStyle.BackColor)
            Else
                sbr = New SolidBrush(Me.DataGridTableStyle.AlternatingBackColor)
            End If
        Else
            sbr = New SolidBrush(Me.tmpBackColor)
        End If
        ' Overwrite background if selected
        If dg.IsSelected(rowNum) Then
            sbr.Dispose()
            sbr = New SolidBrush(Me.DataGridTableStyle.SelectionBackColor)
        Else
            ' else check colour of row.
            If rowNum <= RowBackColortmp.GetUpperBound(0) Then
                If Me.RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                    sbr.Dispose()
                    sbr = New SolidBrush(Me.RowBackColortmp(rowNum))
                End If
            End If
        End If
        backBrush = sbr  ' give value to the backbrush so the parent class can use it.

        Try
            g.FillRectangle(backBrush, ARect) ' Paint Background
            ' Moves the text area 2 pixels down and shortens it by 2, so its bottom edge stays on
            ' the cell's bottom.
            ARect.Offset(0, 2)
            ARect.Height = ARect.Height - 2
            str = "" ' clear variable
            Try
                ' A value that does not convert to String, such as DBNull, leaves the text empty.
                str = GetColumnValueAtRow(Source, rowNum)
            Catch 'Ignore Errors
            End Try


            strformat = New StringFormat()
            ' Set the Text alignment
            Select Case Me.DataGridTableStyle.GridColumnStyles(Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)).Alignment
                Case HorizontalAlignment.Left
                    strformat.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Center
                    strformat.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Right
                    strformat.Alignment = StringAlignment.Far
            End Select

            g.DrawString(str, Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(ARect.X, ARect.Y, ARect.Right, ARect.Bottom), strformat) 'paint text

        Catch
            'ignore
        End Try
        sbr.Dispose()
        ' strformat is still Nothing if FillRectangle threw before it was created.
        If strformat IsNot Nothing Then strformat.Dispose()

    End Sub
    ''' <summary>
    ''' Moves the single combo box from its previous grid's Controls to the new grid, or just
    ''' removes it when value is Nothing.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
        MyBase.SetDataGridInColumn(value)

        If Not ComboBx.Parent Is Nothing Then
            ComboBx.Parent.Controls.Remove(ComboBx)
        End If

        If Not value Is Nothing Then
            value.Controls.Add(ComboBx)
        End If
    End Sub
    ''' <summary>
    ''' Default indexer, so col(5) = Color.Red colours row 5 of this column; reading a negative or
    ''' too-large index gives Color.Empty.
    ''' </summary>
    Default Public Property RowBackColor(ByVal index As Integer) As Color
        Get
            If index >= 0 AndAlso index <= RowBackColortmp.GetUpperBound(0) Then
                Return Me.RowBackColortmp(index)
            Else
                Return Color.Empty
            End If
        End Get
        Set(ByVal Value As Color)
            ' Grows the array up to index, e.g. upper bound 0 and index 3: i starts at 1, ReDim
            ' makes 4 elements, 1 and 2 are set Empty, then 3 gets the value. A negative index
            ' skips this and the assignment throws.
            If Me.RowBackColortmp.GetUpperBound(0) <= index Then
                Dim i As Integer = Me.RowBackColortmp.GetUpperBound(0) + 1
                ReDim Preserve RowBackColortmp(index)
                Do Until i >= index
                    Me.RowBackColortmp(i) = Color.Empty
                    i = i + 1
                Loop
            End If
            Me.RowBackColortmp(index) = Value
        End Set
    End Property
    Private Sub ComboBx_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBx.KeyPress
        Dim dg As DataGrid = Me.DataGridTableStyle.DataGrid
        If Not isEditing Then
            ' Called once per edit, on the first key press; the cast throws InvalidCastException
            ' unless the grid is a GridEx.
            CType(Me.DataGridTableStyle.DataGrid, GridEx).ColonnaInModifica(ComboBx)
        End If
        isEditing = True
        Select Case e.KeyChar
            ' A space or a double quote opens the list.
            Case " "c, """"c
                ComboBx.DroppedDown = True
            Case Chr(Keys.Enter)

        End Select
    End Sub


    ''' <summary>
    ''' Opening the list with the mouse starts the edit the same way a key press does.
    ''' </summary>
    Private Sub ComboBx_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBx.DropDown
        If Not isEditing Then
            CType(Me.DataGridTableStyle.DataGrid, GridEx).ColonnaInModifica(ComboBx)
        End If
        isEditing = True
    End Sub

    Private Sub ComboBx_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ComboBx.Validating
        Dim c As Integer
        Dim dg As DataGrid = Me.DataGridTableStyle.DataGrid
        c = Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)
        ' Focus leaving the box raises the change even when the grid ends the edit without Commit;
        ' the box is hidden and validation is never cancelled.
        If isEditing AndAlso tmpindex <> ComboBx.SelectedIndex Then
            tmpindex = ComboBx.SelectedIndex
            RaiseEvent ComboChanged(tmpindex)
        End If
        ComboBx.Visible = False
        e.Cancel = False
    End Sub
End Class
