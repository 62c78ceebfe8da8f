Imports System.ComponentModel

''' <summary>
''' Grid column whose cells are edited in one shared text box over the current cell. TextChanged is
''' raised at commit only when the text differs from the text at the start of editing.
''' </summary>
Public Class RENRILIOEditTextBoxColumn
    Inherits DataGridColumnStyle

    Public Event TextChanged(ByVal Value As String)
    Public WithEvents TextMod As New TextBox
    Private tmpBackColor As Color
    Private tmptext As String
    Private isEditing As Boolean
    Private boldFont As Font

    Private RowBackColortmp() As Color

    Public Sub New()
        MyBase.New()

        ReDim Preserve RowBackColortmp(0)
        RowBackColortmp(0) = Color.Empty
        tmpBackColor = Color.Empty

        'Set Textbox Property
        TextMod.Visible = False
        ' Multiline lets SetBounds give the box the cell's full height.
        TextMod.Multiline = True
        TextMod.TabStop = False
        isEditing = False
    End Sub

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        'When we Edit the Text on this column
        'Get Datagrid
        Dim dg As DataGrid = Me.DataGridTableStyle.DataGrid

        'Set Textbox Font, Like Datagrid Font
        Dim oldFont As Font = boldFont
        boldFont = New Font(dg.Font, FontStyle.Bold)
        TextMod.Font = boldFont
        If Not oldFont Is Nothing Then oldFont.Dispose()

        'Set Textbox$s Parent
        TextMod.Parent = DataGridTableStyle.DataGrid

        'Set Textbox Invisible
        TextMod.Visible = False
        ' The cell font is bolded and parented before this check, even when the cell is not
        ' visible.
        If cellIsVisible Then
            'Enable Textbox
            TextMod.Enabled = True
            'Falsing ReadOnly Property
            TextMod.ReadOnly = False
            'Set Border Style
            TextMod.BorderStyle = BorderStyle.FixedSingle

            'Set Textbox Text Align Like This Column
            TextMod.TextAlign = Me.DataGridTableStyle.GridColumnStyles(Me.MappingName).Alignment

            'Selects Cell And Checks Its Value
            Dim currentRowView As DataRowView = CType(source.Current, DataRowView)
            Try
                ' A cell value that cannot be cast to String opens the editor empty.
                TextMod.Text = CType(currentRowView(Me.MappingName), String)
            Catch
                TextMod.Text = ""
            End Try

            'Caching Text Value
            tmptext = TextMod.Text
            'Select Whole Text
            TextMod.SelectionStart = 0
            ' Selecting all text means the first typed character replaces the old value.
            TextMod.SelectionLength = TextMod.TextLength

            'Set Bounds Same as the current cell of datagrid
            TextMod.SetBounds(bounds.Left, bounds.Top, bounds.Width, bounds.Height) 
            'Set Textbox visible
            'set it focused
            TextMod.Visible = True
            TextMod.Focus()
        Else
            TextMod.Visible = False
        End If
        'Set It Is Not Editing
        isEditing = False
        If TextMod.Visible Then
            'Set Datagrid Invalidate, For Repaint
            Me.DataGridTableStyle.DataGrid.Invalidate(bounds)
        End If
    End Sub

    ''' <summary>
    ''' No key was pressed since Edit, so nothing is reported.
    ''' </summary>
    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        'Set Textbox Bounds
        TextMod.Bounds = Rectangle.Empty
        'If Textbox Is Not edit
        If Not isEditing Then
            Return True
        End If
        'Set Not Editing Parameter
        isEditing = False
        'Set Focus To Datagrid

        Try
            ' Guarded because the text box may have no parent.
            TextMod.Parent.Focus()
        Catch E As Exception
        End Try

        'Check Changed Text,If It Is Changed, Then Raise TextChangedEvent
        If tmptext <> TextMod.Text Then RaiseEvent TextChanged(TextMod.Text)
        Return True
    End Function

    Public Property BackColor() As Color
        Get
            Return tmpBackColor
        End Get
        Set(ByVal Value As Color)
            tmpBackColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Mono's DataGrid aborts the edit where .NET's commits it (when the cell of a read-only grid,
    ''' as the pages' grids are, is left, and in CancelEditing), so the edit is committed and the
    ''' text box put away.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        Commit(Nothing, rowNum)
        isEditing = False
        Me.Invalidate()
    End Sub

    Protected Overrides Function GetMinimumHeight() As Integer
        Return TextMod.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        Return TextMod.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, ByVal value As Object) As System.Drawing.Size
        ' The size follows the text box's current bounds, so it changes after Edit sets them and
        ' after Commit empties them.
        Dim rs As New Size(TextMod.Width, TextMod.Height + 4)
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
    ''' The row override is applied over BackColor or alternating colours, and selection overrides
    ''' both. The result is the same as the combo column.
    ''' </summary>
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal Source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        Dim c As Integer, ARect As Rectangle, sbr As SolidBrush
        Dim str As String, strformat As StringFormat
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

        ' else check colour of row.
        If rowNum <= RowBackColortmp.GetUpperBound(0) Then
            If Me.RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                sbr.Dispose()
                sbr = New SolidBrush(Me.RowBackColortmp(rowNum))
            End If
        End If
        If dg.IsSelected(rowNum) Then
            sbr.Dispose()
            sbr = New SolidBrush(Me.DataGridTableStyle.SelectionBackColor)
        End If

        backBrush = sbr ' give value to the backbrush so the parent class can use it.
        Try
            g.FillRectangle(backBrush, ARect) ' Paint Background
            ' Text starts 2 pixels below the cell top. The 4 extra pixels in the height methods
            ' leave room for this.
            ARect.Offset(0, 2)
            ARect.Height = ARect.Height - 2
            str = "" ' clear variable
            Try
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

            g.DrawString(str, Me.DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(ARect.X, ARect.Y, ARect.Right, ARect.Bottom), strformat)
        Catch
            'ignore
        Finally
            sbr.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the text box in exactly one grid's Controls. A Nothing grid detaches it.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal value As System.Windows.Forms.DataGrid)
        MyBase.SetDataGridInColumn(value)

        If Not TextMod.Parent Is Nothing Then
            TextMod.Parent.Controls.Remove(TextMod)
        End If

        If Not value Is Nothing Then
            value.Controls.Add(TextMod)
        End If
    End Sub

    ''' <summary>
    ''' Out-of-range reads return Color.Empty, meaning no override.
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
            ' Grows the array to index, filling the gap with Color.Empty.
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
    Private Sub TextMod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextMod.KeyPress

        ' Only the first key press notifies the grid that the cell is being edited.
        If Not isEditing Then
            CType(Me.DataGridTableStyle.DataGrid, GridEx).ColonnaInModifica(TextMod)
        End If
        isEditing = True
    End Sub

    ''' <summary>
    ''' As in the combo column, the change is also raised when focus leaves the box: Mono's
    ''' DataGrid, when read-only, ends an edit with Abort instead of Commit (on leaving the grid,
    ''' before the box validates).
    ''' </summary>
    Private Sub TextMod_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextMod.Leave
        If isEditing AndAlso tmptext <> TextMod.Text Then
            tmptext = TextMod.Text
            RaiseEvent TextChanged(TextMod.Text)
        End If
    End Sub

End Class
