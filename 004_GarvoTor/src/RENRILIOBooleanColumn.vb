''' <summary>
''' Boolean column that draws its own check box and hosts an RenrilioBoolBox for editing. It also
''' supports per-row background colours.
''' </summary>
Public Class RENRILIOBooleanColumn
    Inherits DataGridColumnStyle
    Public WithEvents Checkbox As RenrilioBoolBox
    Public Event CheckStateChanged(ByVal Value As CheckState)
    Dim tmpBackColor As System.Drawing.Color
    Dim tmptext As CheckState
    Private isEditing As Boolean
    Dim RowBackColortmp() As Color

    Public Sub New()
        MyBase.New()
        Checkbox = New RenrilioBoolBox()
        Me.Checkbox.Visible = False
        Me.Checkbox.AccessibleRole = System.Windows.Forms.AccessibleRole.Cell
        Me.Checkbox.TabStop = False
        ' The array always has at least one element, so GetUpperBound can be used safely.
        ' Color.Empty in an element means that row has no colour of its own.
        ReDim Preserve RowBackColortmp(0)
        RowBackColortmp(0) = Color.Empty
        tmpBackColor = Color.Empty
        isEditing = False
    End Sub

    ' This event will be raised when the DataColumn is requested to start Editing.
    ' and it's passed a reference to the "Control" to parent the Edit Control. 
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)


        Dim grid As DataGrid = DataGridTableStyle.DataGrid
        ' The edit box is given the grid as its parent again on every edit.
        Checkbox.Parent = DataGridTableStyle.DataGrid
        Checkbox.Visible = False

        If cellIsVisible Then
            ' Calculate the rectangle in which to draw the Edit Control.
            ' Position the  edit control to just sit ontop of the cell's
            ' existing contents. 
            Checkbox.SetBounds(bounds.Left, bounds.Top, bounds.Width, bounds.Height)
            Checkbox.Enabled = True
            Checkbox.CheckAlign = ContentAlignment.MiddleCenter
            Try
                Dim tmprowview As DataRowView = source.Current
                ' DBNull and values that cannot be converted both show as unchecked. CheckState is
                ' only ever set to 0 (Unchecked) or 1 (Checked) here.
                If IsDBNull(tmprowview.Item(MappingName)) Then
                    Checkbox.CheckState = 0
                Else
                    Dim tmp As Boolean = CType(tmprowview.Item(MappingName), Boolean)
                    If tmp = True Then
                        Checkbox.CheckState = 1
                    Else
                        Checkbox.CheckState = 0
                    End If
                End If
            Catch
                Checkbox.CheckState = 0
            End Try
            tmptext = Checkbox.CheckState
            ' The editor's colour comes from the row colour, then the column BackColor, then row
            ' parity. Example: row 3 with neither set uses AlternatingBackColor.
            If rowNum <= RowBackColortmp.GetUpperBound(0) Then
                If RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                    Checkbox.BackColor = RowBackColortmp(rowNum)
                Else
                    cambiacolorecella(rowNum)

                End If
            Else
                cambiacolorecella(rowNum)

            End If
            Checkbox.Visible = True
            Checkbox.Focus()
        Else
            Checkbox.Visible = False

        End If

        ' Draw the Edit Control.
        If Checkbox.Visible Then
            DataGridTableStyle.DataGrid.Invalidate(bounds)
        End If

    End Sub

    ''' <summary>
    ''' Even rows use the table style BackColor and odd rows use AlternatingBackColor, unless the
    ''' column BackColor is set.
    ''' </summary>
    Private Sub cambiacolorecella(ByVal rownum As Integer)
        If tmpBackColor.ToArgb = Color.Empty.ToArgb Then
            If rownum Mod 2 = 0 Then
                Checkbox.BackColor = DataGridTableStyle.BackColor
            Else
                Checkbox.BackColor = DataGridTableStyle.AlternatingBackColor

            End If
        Else
            Checkbox.BackColor = tmpBackColor
        End If
    End Sub

    ' This event will be raised when the DataColumn is requested to end Editing.
    ' Return true to indicate Editing was successful, false to cancel editing. 
    Protected Overloads Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' The editor is hidden by giving it empty bounds, and Visible is left unchanged. Both
        ' branches return True, so the grid never sees a failed commit.
        Checkbox.Bounds = Rectangle.Empty
        If Not isEditing Then
            Return True
        End If
        SetColumnValueAtRow(dataSource, rowNum, Checkbox.CheckState = CheckState.Checked)
        Try
            Checkbox.Parent.Focus()
        Catch ex As Exception
        End Try
        isEditing = False
        Return True
    End Function

    ''' <summary>
    ''' Color.Empty means the column falls back to the table style's alternating colours.
    ''' </summary>
    Public Overloads Property BackColor() As System.Drawing.Color
        Get
            Return tmpBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            tmpBackColor = value
        End Set
    End Property


    ' This event will be raised when the DataColumn is requested to end Editing.
    ' cancel editing. This method exists to allow resources to be cleaned up
    ' if needed. 
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        Invalidate()
    End Sub

    ' As part of the painting logic, the Datagrid will request the
    ' MinimumHeight of each row from each Datacolumn. 
    Protected Overrides Function GetMinimumHeight() As Integer
        Return 10
    End Function


    ' As part of the painting logic, the Datagrid will request the
    ' PreferredHeight of each row from each Datacolumn. 
    Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
        ' The box needs 10 px each way to be drawn, so 20 px rows leave room around it.
        Return 20
    End Function

    ' As part of the painting logic, the Datagrid will request the
    ' PreferredSize of each row from each Datacolumn. 
    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size

        Dim preferredSize As New System.Drawing.Size()
        preferredSize.Width = 100
        preferredSize.Height = 20
        Return preferredSize

    End Function

    ' As part of the painting logic, Paint will be called for each cell in the 
    ' grid. As a DataGridColumnStyle there is no default implementation. 
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer)


        Paint(g, bounds, source, rowNum, False)
    End Sub 'Paint

    ' As part of the painting logic, Paint will be called for each cell in the 
    ' grid. Here alignToRight is ignored and the method defers to the 
    ' other overload.
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer, ByVal alignToRight As Boolean)

        ' The full overload replaces backBrush and does not use foreBrush, so the red and blue
        ' brushes are never painted.
        Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub 'Paint

    ' As part of the painting logic, Paint will be called for each cell in the 
    ' grid. Usually when painting a cell the existing contents including background
    ' color are erased before the new contents are drawn. Here the contents are
    ' first erased by filling the region with the cell's back color, then the
    ' check box is drawn.
    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, _
    ByVal source As CurrencyManager, ByVal rowNum As Integer, _
    ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        Dim grid As DataGrid = DataGridTableStyle.DataGrid
        Dim colnum As Integer = DataGridTableStyle.GridColumnStyles.IndexOf(Me)
        Dim colback As System.Drawing.SolidBrush
        'verifica se la rowNum le marca
        Dim rect As Rectangle = bounds
        If tmpBackColor.ToArgb = Color.Empty.ToArgb Then
            If rowNum Mod 2 = 0 Then
                colback = New SolidBrush(DataGridTableStyle.BackColor)
            Else
                colback = New SolidBrush(DataGridTableStyle.AlternatingBackColor)
            End If
        Else
            colback = New SolidBrush(tmpBackColor)
        End If

        ' Priority is selection colour, then row colour, then column BackColor, then row parity.
        If grid.IsSelected(rowNum) Then
            colback.Dispose()
            colback = New SolidBrush(DataGridTableStyle.SelectionBackColor)
        Else
            If rowNum <= RowBackColortmp.GetUpperBound(0) Then
                If RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                    colback.Dispose()
                    colback = New SolidBrush(RowBackColortmp(rowNum))
                End If
            End If
        End If

        backBrush = colback

        ' First paint the background area for this cell.
        ' If the row is selected, use the selected back color of the grid to
        ' fill the cell. Otherwise use the background color.
        Try

            g.FillRectangle(backBrush, rect)

            ' The box centre moves down 1 px. Example: top 40 and height 20 become top 42 and
            ' height 18, so the centre is at y = 51.
            rect.Offset(0, 2) 'stranezza nella editzzazione della cella
            rect.Height -= 2
            Dim st As Boolean = False
            Try
                ' An exception, for example from DBNull, leaves the value as unchecked.
                st = GetColumnValueAtRow(source, rowNum)
            Catch
            End Try
            ' Cells narrower or lower than 10 px get only the background.
            If bounds.Width < 10 Then Return
            If bounds.Height < 10 Then Return
            Dim blackpen As New Pen(Color.Black, 1)
            Dim blackpen2 As New Pen(Color.Black, 2)
            Dim pt(4) As Point
            Dim pt2(2) As Point
            ' This draws a 10×10 closed square centred in rect. Example: X 100 and width 50 give x
            ' from 120 to 130.
            pt(0).X = (rect.X + rect.Width / 2 - 5)
            pt(0).Y = (rect.Top + rect.Height / 2 - 5)
            pt(1).X = pt(0).X
            pt(1).Y = (rect.Top + rect.Height / 2 + 5)
            pt(2).X = (rect.X + rect.Width / 2 + 5)
            pt(2).Y = pt(1).Y
            pt(3).X = pt(2).X
            pt(3).Y = pt(0).Y
            pt(4).X = pt(0).X
            pt(4).Y = pt(0).Y

            g.DrawLines(blackpen, pt)
            If st = True Then
                ' With the square at x 120 to 130 and y 46 to 56, the tick runs through (122,51),
                ' (124,55) and (128,49).
                pt2(0).X = pt(0).X + 2
                pt2(0).Y = pt(0).Y + 5
                pt2(1).X = pt(2).X - 6
                pt2(1).Y = pt(2).Y - 1
                pt2(2).X = pt(3).X - 2
                pt2(2).Y = pt(4).Y + 3
                blackpen2.StartCap = System.Drawing.Drawing2D.LineCap.Square
                blackpen2.EndCap = blackpen2.StartCap
                g.DrawLines(blackpen2, pt2)
            End If
            blackpen.Dispose()
            blackpen2.Dispose()

        Catch
        Finally
            colback.Dispose()
        End Try
    End Sub 'Paint


    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        ' The edit box is removed from its old parent before being added to the new grid, so it
        ' belongs to only one grid at a time.
        If Not Checkbox.Parent Is Nothing Then
            Checkbox.Parent.Controls.Remove(Checkbox)
        End If
        If Not value Is Nothing Then
            value.Controls.Add(Checkbox)
        End If
    End Sub

    ''' <summary>
    ''' Colours are stored by grid row number, not by data row. They stay with the position when
    ''' rows are removed or reordered.
    ''' </summary>
    Default Public Property RowBackColor(ByVal index As Integer) As System.Drawing.Color
        Get
            ' An out-of-range read returns Color.Empty and does not grow the array.
            If index >= 0 AndAlso index <= RowBackColortmp.GetUpperBound(0) Then
                Return RowBackColortmp(index)
            End If
            Return Color.Empty
        End Get
        Set(ByVal Value As Color)
            ' Writing past the end grows the array up to index and fills the gaps with
            ' Color.Empty. Example: upper bound 0 and index 5 give 1 to 4 as Empty. The index must
            ' be 0 or more.
            If RowBackColortmp.GetUpperBound(0) <= index Then
                Dim i As Integer = RowBackColortmp.GetUpperBound(0) + 1
                ReDim Preserve RowBackColortmp(index)
                While i < index
                    RowBackColortmp(i) = Color.Empty
                    i = i + 1
                End While
            End If
            RowBackColortmp(index) = Value
        End Set
    End Property

    Private Sub Checkbox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Checkbox.CheckedChanged

        Dim grid As DataGrid = DataGridTableStyle.DataGrid
        ' The grid is told about the edit only on the first change, and CheckStateChanged is
        ' raised every time.
        If Not isEditing Then
            MyBase.ColumnStartedEditing(Checkbox)
        End If

        isEditing = True
        RaiseEvent CheckStateChanged(Checkbox.CheckState)

    End Sub

End Class
