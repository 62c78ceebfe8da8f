' A read-only DataGrid column style that draws its cells itself, with optional per-row background
' colors and fonts and a column-wide background override. The two shorter Paint overloads build a
' brush from the table's ForeColor and hand off to the full Paint. The full Paint chooses the
' background, draws the value, and marks the grid's current cell with bold text and a dashed
' frame. Edit, Commit and Abort do nothing, so values never change through this column. Per-row
' settings live in arrays indexed by row number that grow on demand, and each change made through
' the indexers repaints the column.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms

Public Class RENRILIONoEditTextBoxColumn
    Inherits DataGridColumnStyle

    ''' <summary>
    ''' Background per row number, where Color.Empty means no override.
    ''' </summary>
    Private RowBackColortmp() As Color
    Private tmpBackColor As Color = Color.Empty
    ''' <summary>
    ''' Font per row number, where Nothing means the row uses the column font.
    ''' </summary>
    Private FontCelltmp() As Font
    ''' <summary>
    ''' Column font. The first Paint that finds it Nothing fills it with the grid's font and keeps
    ''' that, so a later grid font change is not seen unless Font is set again.
    ''' </summary>
    Private TipoFont As Font

    ''' <summary>
    ''' Both per-row arrays start with one slot for row 0, so GetUpperBound works before any setter
    ''' runs.
    ''' </summary>
    Public Sub New()
        ReDim Preserve RowBackColortmp(0)
        RowBackColortmp(0) = Color.Empty
        MyBase.ReadOnly = True
        ReDim FontCelltmp(0)
    End Sub

    ''' <summary>
    ''' Left empty so no editing control appears; together with ReadOnly this keeps the column
    ''' display-only.
    ''' </summary>
    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
    End Sub

    ''' <summary>
    ''' Default indexer, so col(3) = Color.Red colors row 3. Reading a negative row or one past the
    ''' array gives Color.Empty.
    ''' </summary>
    Default Public Property RowBackColor(ByVal index As Integer) As Color
        Get
            If index >= 0 AndAlso index <= RowBackColortmp.GetUpperBound(0) Then
                Return RowBackColortmp(index)
            End If
            Return Color.Empty
        End Get
        Set(ByVal value As Color)
            ' Grows the array to exactly index+1 slots. Example: with upper bound 0, setting index
            ' 3 starts i at 1, resizes to 0..3, blanks slots 1 and 2 and stores slot 3. A negative
            ' index fails on the assignment below.
            If RowBackColortmp.GetUpperBound(0) <= index Then
                Dim i As Integer = RowBackColortmp.GetUpperBound(0) + 1
                ReDim Preserve RowBackColortmp(index)
                Do While i < index
                    RowBackColortmp(i) = Color.Empty
                    i += 1
                Loop
            End If
            RowBackColortmp(index) = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Follows the same growth and lookup rules as RowBackColor, with Nothing meaning the row uses
    ''' the column font.
    ''' </summary>
    Public Property FontCell(ByVal index As Integer) As Font
        Get
            If index >= 0 AndAlso index <= FontCelltmp.GetUpperBound(0) Then
                Return FontCelltmp(index)
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Font)
            If FontCelltmp.GetUpperBound(0) <= index Then
                Dim i As Integer = FontCelltmp.GetUpperBound(0) + 1
                ReDim Preserve FontCelltmp(index)
                Do While i < index
                    FontCelltmp(i) = Nothing
                    i += 1
                Loop
            End If
            FontCelltmp(index) = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Column-wide background used for unselected rows instead of the alternating table colors.
    ''' Unlike the indexers it does not invalidate, so a change shows at the next repaint.
    ''' </summary>
    Public Property BackColor() As Color
        Get
            Return tmpBackColor
        End Get
        Set(ByVal value As Color)
            tmpBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Both short overloads ignore alignToRight and pass Nothing as the background, since the full
    ''' Paint replaces that brush with its own.
    ''' </summary>
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer)
        Using testoBrush As New SolidBrush(DataGridTableStyle.ForeColor)
            Paint(g, bounds, source, rowNum, Nothing, testoBrush, False)
        End Using
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Using testoBrush As New SolidBrush(DataGridTableStyle.ForeColor)
            Paint(g, bounds, source, rowNum, Nothing, testoBrush, False)
        End Using
    End Sub

    ''' <summary>
    ''' Background precedence: a selected row gets SelectionBackColor. Otherwise a per-row color
    ''' beats the column BackColor, which beats the table BackColor on even rows and
    ''' AlternatingBackColor on odd ones. Example: unselected row 3 with no overrides gets
    ''' AlternatingBackColor.
    ''' </summary>
    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        Dim colIndex As Integer
        Dim grid As DataGrid
        Dim sfondo As SolidBrush
        Dim rect As Rectangle
        Dim formato As StringFormat
        Dim testo As String
        Dim penna As Pen
        Dim rectFocus As Rectangle
        Dim fontRiga As Font
        Try
            grid = DataGridTableStyle.DataGrid
            colIndex = DataGridTableStyle.GridColumnStyles.IndexOf(Me)
            rect = bounds
            If grid.IsSelected(rowNum) Then
                sfondo = New SolidBrush(DataGridTableStyle.SelectionBackColor)
            Else
                ' Colors are compared by ARGB value, so any color whose ARGB is 0 counts as unset,
                ' like Color.Empty.
                If tmpBackColor.ToArgb = Color.Empty.ToArgb Then
                    If rowNum Mod 2 = 0 Then
                        sfondo = New SolidBrush(DataGridTableStyle.BackColor)
                    Else
                        sfondo = New SolidBrush(DataGridTableStyle.AlternatingBackColor)
                    End If
                Else
                    sfondo = New SolidBrush(tmpBackColor)
                End If
                If rowNum <= RowBackColortmp.GetUpperBound(0) Then
                    If RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                        sfondo.Dispose()
                        sfondo = New SolidBrush(RowBackColortmp(rowNum))
                    End If
                End If
            End If
            backBrush = sfondo
            Try
                g.FillRectangle(backBrush, rect)
                ' The text area moves down 2 pixels and loses 2 in height, so its bottom edge
                ' stays put.
                rect.Offset(0, 2)
                rect.Height = rect.Height - 2
                testo = ""
                Try
                    ' A value that CStr cannot convert, such as DBNull, leaves the text empty
                    ' instead of failing the paint.
                    testo = CStr(GetColumnValueAtRow(source, rowNum))
                Catch
                End Try
                formato = New StringFormat
                ' Reads this column's own Alignment: left maps to Near and right to Far.
                Select Case DataGridTableStyle.GridColumnStyles(DataGridTableStyle.GridColumnStyles.IndexOf(Me)).Alignment
                    Case HorizontalAlignment.Center
                        formato.Alignment = StringAlignment.Center
                    Case HorizontalAlignment.Left
                        formato.Alignment = StringAlignment.Near
                    Case HorizontalAlignment.Right
                        formato.Alignment = StringAlignment.Far
                End Select
                If IsNothing(TipoFont) Then
                    TipoFont = DataGridTableStyle.DataGrid.Font
                End If
                fontRiga = TipoFont
                If rowNum <= FontCelltmp.GetUpperBound(0) AndAlso Not FontCelltmp(rowNum) Is Nothing Then
                    fontRiga = FontCelltmp(rowNum)
                End If
                ' Only the grid's current cell is drawn bold, using a temporary bold copy of the
                ' row font.
                If Not grid Is Nothing AndAlso rowNum = grid.CurrentRowIndex Then
                    If grid.CurrentCell.ColumnNumber = colIndex Then
                        Using fontBold As New Font(fontRiga, FontStyle.Bold)
                            g.DrawString(testo, fontBold, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom), formato)
                        End Using
                    Else
                        g.DrawString(testo, fontRiga, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom), formato)
                    End If
                Else
                    g.DrawString(testo, fontRiga, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom), formato)
                End If
            Catch
            Finally
                ' Drawing errors in the block above are swallowed, but the brush, which is also
                ' backBrush, and the format are still disposed.
                sfondo.Dispose()
                If Not formato Is Nothing Then formato.Dispose()
            End Try
            ' A dashed black focus frame is drawn inside the current cell, inset 1 pixel on each
            ' side.
            If Not grid Is Nothing AndAlso rowNum = grid.CurrentRowIndex Then
                If grid.CurrentCell.ColumnNumber = colIndex Then
                    Try
                        penna = New Pen(Color.Black, 1)
                        penna.DashStyle = Drawing2D.DashStyle.Dash
                        rectFocus = New Rectangle(bounds.Left + 1, bounds.Top + 1, bounds.Width - 2, bounds.Height - 2)
                        g.DrawRectangle(penna, rectFocus)
                        penna.Dispose()
                    Catch
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Any other failure, such as a column with no table style, is rethrown wrapped, with
            ' the original as inner exception.
            Throw New Exception("RENRILIO NO Edit Text Paint Exception", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rows get a fixed height of 10 pixels and a preferred width of 100, whatever the value.
    ''' </summary>
    Protected Overrides Function GetMinimumHeight() As Integer
        Return 10
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
        Return 10
    End Function

    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
        Return New Size(100, 10)
    End Function

    ''' <summary>
    ''' Nothing is ever edited, so nothing is stored, and the function returns the Boolean default,
    ''' False.
    ''' </summary>
    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
    End Function

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
    End Sub

    ''' <summary>
    ''' Setting Nothing makes the next Paint fall back to the grid's font again.
    ''' </summary>
    Public Property Font() As Font
        Get
            Return TipoFont
        End Get
        Set(ByVal value As Font)
            Try
                TipoFont = value
            Catch ex As Exception
            End Try
        End Set
    End Property

End Class
