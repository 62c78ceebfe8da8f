' Hosts a masked edit box on the DataGrid to edit one column, and paints the column's cells as
' text on a chosen background. SetDataGridInColumn moves the editor into the grid's controls, and
' Edit places it over the cell, loads the current row's value and remembers that value. A key
' press tells the grid that editing began and sets isEditing. Commit then hides the editor and
' raises TextChanged only when something was typed and the text differs from the loaded value.
' Abort hides the editor without raising anything.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data

''' <summary>
''' Column that shows text and edits through a hosted RenrilioFlexMaskEditBox. On commit it
''' raises TextChanged when the text differs from what was loaded at edit start; writing to the
''' data source is left to the handler.
''' </summary>
Public Class RENRILIOMaskEditTextBoxColumn : Inherits DataGridColumnStyle

    ''' <summary>
    ''' Carries the editor's text at the moment Commit runs.
    ''' </summary>
    Public Event TextChanged(ByVal Value As String)
    'Masked edit box hosted inside the datagrid while a cell is edited.
    Public WithEvents TextMod As New RenrilioFlexMaskEditBox()
    'Background color for the current column's cells.

    Dim tmpBackColor As Color

    ''' <summary>
    ''' The text Edit loaded into the editor; Commit compares against it to decide whether to raise
    ''' TextChanged.
    ''' </summary>
    Dim tmptext As String
    'True while the user is typing in the cell's editor.
    Dim isEditing As Boolean
    'Font currently assigned to the editor by Edit.
    Dim editFont As Font

    'Background color of specific rows
    Private RowBackColortmp(0) As Color
    ''' <summary>
    ''' Reads outside the array return Color.Empty, which Paint treats as no per-row override.
    ''' </summary>
    Default Public Property RowBackColor(ByVal index As Integer) As Color
        Get
            If index >= 0 AndAlso index <= RowBackColortmp.GetUpperBound(0) Then
                Return RowBackColortmp(index)
            Else
                Return Color.Empty
            End If
        End Get
        Set(ByVal Value As Color)
            ' Grows the array to index+1 slots and fills the skipped slots with Empty. Setting a
            ' colour does not repaint, so it shows on the next paint.
            If RowBackColortmp.GetUpperBound(0) <= index Then
                Dim k As Integer = RowBackColortmp.GetUpperBound(0) + 1
                ReDim Preserve RowBackColortmp(index)
                For k = k To index - 1
                    RowBackColortmp(k) = Color.Empty
                Next
            End If
            RowBackColortmp(index) = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        RowBackColortmp(0) = Color.Empty
        tmpBackColor = Color.Empty
        ' The editor starts hidden and out of the tab order until Edit shows it.
        TextMod.Visible = False
        TextMod.Multiline = True
        TextMod.TabStop = False
        isEditing = False
    End Sub

    Protected Overloads Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, _
        ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)

        Dim DG As DataGrid = Me.DataGridTableStyle.DataGrid
        ' A new bold font is made for each edit. The previous font is disposed only after the
        ' editor has switched to the new one, so the editor never holds a disposed font.
        Dim oldFont As Font = editFont
        editFont = New Font(DG.Font, FontStyle.Bold)
        TextMod.Font = editFont
        If oldFont IsNot Nothing Then oldFont.Dispose()

        ' The editor is hidden first so that it is shown only when the cell is visible.
        TextMod.Parent = DataGridTableStyle.DataGrid
        TextMod.Visible = False
        If cellIsVisible Then
            ' This handler is added for each edit and removed in Commit and Abort, so it runs only
            ' while an edit is open; the handler wired with Handles below runs as well.
            AddHandler TextMod.KeyPress, AddressOf TextModKeyPress
            TextMod.SetBounds(bounds.Left, bounds.Top, bounds.Width, bounds.Height)
            TextMod.Enabled = True
            TextMod.ReadOnly = False
            TextMod.BorderStyle = BorderStyle.FixedSingle
            ' Looks the column up by MappingName to copy its alignment; with unique mapping names,
            ' that is this column.
            TextMod.TextAlign = Me.DataGridTableStyle.GridColumnStyles(Me.MappingName).Alignment
            Try

                ' A current row that is not a DataRowView, or a DBNull value that cannot become a
                ' string, ends in the Catch and starts the editor empty.
                Dim t1 As DataRowView = CType(source.Current, DataRowView)
                TextMod.Text = t1.Item(Me.MappingName)

            Catch ex As Exception
                TextMod.Text = ""
            End Try
            ' Saved so Commit can tell whether the user changed anything.
            tmptext = TextMod.Text
            TextMod.Visible = True
            TextMod.SelectAll()
            TextMod.Focus()
        Else
            TextMod.Visible = False
        End If
        ' Reset so that only a key press after this point marks the cell as edited.
        isEditing = False
        If TextMod.Visible Then
            DataGridTableStyle.DataGrid.Invalidate(bounds)
        End If
    End Sub
#Region "overridden methods"


    Protected Overloads Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, _
     ByVal rowNum As Integer) As Boolean
        ' All we can do is to commit to the column data and nothing more- to actually commit to the
        ' backstore source system is the datagrid's property
        RemoveHandler TextMod.KeyPress, AddressOf TextModKeyPress
        ' Shrinks the editor to nothing so it disappears even on the early return below, where
        ' Visible keeps its current value.
        TextMod.Bounds = Rectangle.Empty

        ' If nothing was typed since Edit, success is reported without raising TextChanged.
        If Not Me.isEditing Then
            Return True
        End If

        Me.isEditing = False
        Try
            ' Moves focus back to the grid; if there is no parent, the error is ignored.
            TextMod.Parent.Focus()
        Catch ex As Exception
        End Try
        Invalidate()
        ' For example, text loaded as "12" and left as "12" raises nothing even after key presses,
        ' while "12" changed to "13" raises TextChanged("13").
        If tmptext <> TextMod.Text Then
            RaiseEvent TextChanged(TextMod.Text)
        End If
        TextMod.Visible = False
        Return True

    End Function


#End Region

    Public Property BackColor() As Color
        Get
            Return tmpBackColor
        End Get
        Set(ByVal Value As Color)
            tmpBackColor = Value
        End Set
    End Property


    ''' <summary>
    ''' Discards the edit: the editor is hidden, the per-edit KeyPress handler is detached, and
    ''' TextChanged is never raised.
    ''' </summary>
    Protected Overloads Overrides Sub Abort(ByVal rowNum As Integer)
        Me.isEditing = False

        RemoveHandler TextMod.KeyPress, AddressOf TextModKeyPress
        TextMod.Visible = False
        Invalidate()
    End Sub


    ''' <summary>
    ''' Heights follow the editor's preferred height plus 4 pixels, so a preferred height of 20
    ''' gives rows of 24 and the editor fits the row.
    ''' </summary>
    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return TextMod.PreferredHeight + 4
    End Function

    Protected Overloads Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, ByVal value As Object) As Integer
        Return TextMod.PreferredHeight + 4
    End Function

    Protected Overloads Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, _
     ByVal value As Object) As System.Drawing.Size
        Dim s As Size = New Size(100, TextMod.PreferredHeight + 4)
        Return s
    End Function


    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer)
        ' Chains to the full overload. The red back brush passed at the next level is always
        ' replaced there, while blue becomes the text colour.
        Me.Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Me.Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, _
    ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, _
    ByVal foreBrush As Brush, ByVal alignToRight As Boolean)

        Dim DG As DataGrid = Me.DataGridTableStyle.DataGrid, ColNum As Integer
        ColNum = Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)
        Dim backbrushs As Brush
        'Now , we need to adjust the backbrush depending upon whether the current Row is selected or not

        If tmpBackColor.ToArgb = Color.Empty.ToArgb Then

            If rowNum Mod 2 = 0 Then
                backbrushs = New SolidBrush(Me.DataGridTableStyle.BackColor())
            Else

                backbrushs = New SolidBrush(Me.DataGridTableStyle.AlternatingBackColor())

            End If

        Else
            backbrushs = New SolidBrush(tmpBackColor)
        End If

        If DG.IsSelected(rowNum) Then
            backbrushs.Dispose()
            backbrushs = New SolidBrush(Me.DataGridTableStyle.SelectionBackColor())
        ElseIf rowNum <= Me.RowBackColortmp.GetUpperBound(0) Then
            If Me.RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                backbrushs.Dispose()
                backbrushs = New SolidBrush(Me.RowBackColortmp(rowNum))
            End If
        End If

        ' The incoming back brush is ignored in favour of the one chosen above.
        backBrush = backbrushs

#Region "1st part - DRAWING BACKGROUND"
        'Draws the Standard "background coloured "Cell's Basic 3-D container of text"
        Dim rectangle As Rectangle = bounds
        Try
            g.FillRectangle(backBrush, rectangle)
            ' Text is drawn 2 pixels lower, in a rectangle shortened by 2 so it still ends at the
            ' cell bottom.
            rectangle.Offset(0, 2)
            rectangle.Height = rectangle.Height - 2


#Region "DRAWING the TEXT ON THE CELL"
            Dim Displaystr As String = "", FM As StringFormat

            Try
                ' If the value cannot be read or turned into a string, the text stays empty.
                Displaystr = GetColumnValueAtRow(source, rowNum)
            Catch
            End Try
            FM = New StringFormat
            Select Case Me.DataGridTableStyle.GridColumnStyles(Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)).Alignment
                Case HorizontalAlignment.Center
                    FM.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Left
                    FM.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Right
                    FM.Alignment = StringAlignment.Far
            End Select
            ' Always uses the grid's font, not the bold editor font.
            g.DrawString(Displaystr, DataGridTableStyle.DataGrid.Font, foreBrush, _
                RectangleF.FromLTRB(rectangle.X, rectangle.Y, rectangle.Right, rectangle.Bottom), FM)

#End Region

        Catch
        End Try
        backbrushs.Dispose()

#End Region

    End Sub
    ''' <summary>
    ''' Moves the editor from any earlier parent into the new grid's Controls so it can be shown
    ''' over cells; a Nothing grid only removes it.
    ''' </summary>
    Protected Overloads Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)

        ' This function does not shape up the control. The editor is hosted
        ' inside the datagrid plain and simple.

        MyBase.SetDataGridInColumn(value)
        If TextMod.Parent IsNot Nothing Then
            TextMod.Parent.Controls.Remove(Me.TextMod)
        End If

        If value IsNot Nothing Then
            value.Controls.Add(Me.TextMod)

        End If

    End Sub

    ''' <summary>
    ''' Only the first key press of an edit calls ColumnStartedEditing, which informs the grid that
    ''' the user has begun editing this column; later presses just keep isEditing set.
    ''' </summary>
    Private Sub TextModKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Tells the grid that editing of this column has started
        Dim DG As DataGrid = Me.DataGridTableStyle.DataGrid
        If Me.isEditing = False Then
            MyBase.ColumnStartedEditing(Me.TextMod)
        End If
        Me.isEditing = True
    End Sub

    ''' <summary>
    ''' Wired through Handles for the editor's whole life, so it also runs between edits. It repeats
    ''' the start-editing logic and then marks the key as handled.
    ''' </summary>
    Private Sub TextMod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextMod.KeyPress


        Dim DG As DataGrid = Me.DataGridTableStyle.DataGrid

        If Me.isEditing = False Then
            MyBase.ColumnStartedEditing(Me.TextMod)
        End If
        Me.isEditing = True

        e.Handled = True


    End Sub
End Class
