' Draws a read-only DataGrid column whose cells show the bound value as text and, for rows that
' have one, an image on top of it. Two growable per-row arrays, one of background colours and one
' of images, are filled through indexed properties and read by the full Paint overload. The two
' shorter Paint overloads forward to that full overload. The background comes from the selection,
' a column colour, the alternating table colours or a per-row override. The current cell gets bold
' text and a dashed outline, while the editing hooks do nothing and the sizes are fixed.
Imports System.Windows.Forms
Imports System.Drawing

Public Class RENRILIOImageColumn : Inherits DataGridColumnStyle

    ''' <summary>
    ''' Column-wide background; Color.Empty means Paint uses the table's normal or alternating
    ''' colours instead.
    ''' </summary>
    Private tmpBackColor As Color = Color.Empty
    ''' <summary>
    ''' Per-row background overrides indexed by row number; the array starts with one Empty slot and
    ''' only grows.
    ''' </summary>
    Private RowBackColortmp(0) As Color
    ''' <summary>
    ''' Reads outside the array return Color.Empty, which Paint treats as no override, so rows that
    ''' were never set need no entry.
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
            ' Grows the array to index+1 slots and keeps the old entries. For example, with upper
            ' bound 1 and index 4, slots 2 and 3 become Empty and slot 4 gets Value. A negative
            ' index skips this block and fails on the array write below.
            If RowBackColortmp.GetUpperBound(0) <= index Then
                Dim k As Integer = RowBackColortmp.GetUpperBound(0) + 1
                ReDim Preserve RowBackColortmp(index)
                For k = k To index - 1
                    RowBackColortmp(k) = Color.Empty
                Next
            End If
            RowBackColortmp(index) = Value
            ' Repaints the column so the new colour shows at once.
            Invalidate()
        End Set
    End Property
#Region "Local Declarations required for object functionality here"
    ''' <summary>
    ''' Per-row images indexed by row number; a Nothing slot means no image is drawn for that row.
    ''' </summary>
    Private Imglst(0) As Image
    ''' <summary>
    ''' Font for cell text; if it is still unset when Paint runs, it is taken from the grid's font.
    ''' </summary>
    Private TipoFont As Font
    Public Property RowImage(ByVal index As Integer) As Image
        Get
            If index >= 0 AndAlso index <= Imglst.GetUpperBound(0) Then
                Return Imglst(index)
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Image)
            ' Grows the array to index+1 slots and keeps the existing images; the new slots stay
            ' Nothing.
            If Imglst.GetUpperBound(0) <= index Then
                Dim k As Long = Imglst.GetUpperBound(0) + 1
                ReDim Preserve Imglst(index)
            End If
            Imglst(index) = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Column-wide background read by Paint; setting it does not repaint, so the colour appears on
    ''' the next paint.
    ''' </summary>
    Public Overloads Property BackColor() As Color
        Get
            Return tmpBackColor
        End Get
        Set(ByVal Value As Color)
            tmpBackColor = Value
        End Set
    End Property



#End Region

#Region "overridden methods"


    Public Sub New()
        MyBase.New()
        RowBackColortmp(0) = Color.Empty
        ' The column is marked read-only, which matches Edit, Commit and Abort doing no work.
        MyBase.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Forwards with a brush of the table's foreground colour and no back brush, since the full
    ''' overload picks its own background; the Using block disposes the brush after painting.
    ''' </summary>
    Protected Overloads Overrides Sub Paint(ByVal g As System.Drawing.Graphics, _
       ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, _
       ByVal rowNum As Integer)
        Using fore As New SolidBrush(Me.DataGridTableStyle.ForeColor)
            Me.Paint(g, bounds, source, rowNum, Nothing, fore, False)
        End Using
    End Sub

    ''' <summary>
    ''' Same as the overload above; alignToRight is not passed on, and False is always sent.
    ''' </summary>
    Protected Overloads Overrides Sub Paint(ByVal g As System.Drawing.Graphics, _
       ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, _
       ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Using fore As New SolidBrush(Me.DataGridTableStyle.ForeColor)
            Me.Paint(g, bounds, source, rowNum, Nothing, fore, False)
        End Using
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As System.Drawing.Graphics, _
     ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, _
     ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, _
     ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)

        ' ColNum is this column's position in the table style; it is compared with the grid's
        ' current cell to find the focused cell.
        Dim DG As DataGrid = Me.DataGridTableStyle.DataGrid, ColNum As Integer
        ColNum = Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)


#Region "Changes in the drawing Rectangle following changes in the Row Height/ Column Width"
        Dim rectangle As Rectangle = bounds


#End Region

        ' Priority from highest to lowest is selected row, per-row colour, column BackColor, then
        ' table BackColor for even rows and AlternatingBackColor for odd ones. For example, an
        ' unselected row 3 with no column colour and no override gives 3 Mod 2 = 1, so
        ' AlternatingBackColor is used.
        Dim backbrushs As Brush
        'Now , we need to adjust the backbrush depending upon whether the current Row is selected or not

        If DG.IsSelected(rowNum) Then
            backbrushs = New SolidBrush(Me.DataGridTableStyle.SelectionBackColor())
        Else
            If tmpBackColor.ToArgb = Color.Empty.ToArgb Then

                If rowNum Mod 2 = 0 Then
                    backbrushs = New SolidBrush(Me.DataGridTableStyle.BackColor())
                Else

                    backbrushs = New SolidBrush(Me.DataGridTableStyle.AlternatingBackColor())

                End If

            Else
                backbrushs = New SolidBrush(tmpBackColor)
            End If
            ' A per-row colour replaces the brush chosen above; rows past the array's end, or set
            ' to Empty, keep that brush.
            If rowNum <= Me.RowBackColortmp.GetUpperBound(0) Then
                If Me.RowBackColortmp(rowNum).ToArgb <> Color.Empty.ToArgb Then
                    backbrushs.Dispose()
                    backbrushs = New SolidBrush(Me.RowBackColortmp(rowNum))
                End If
            End If
        End If
        ' The passed-in back brush is ignored and replaced by the brush chosen here.
        backBrush = backbrushs

#Region "1st part - DRAWING BACKGROUND"
        'Draws the Standard "background coloured "Cell's Basic 3-D container of text"


        Try
            g.FillRectangle(backBrush, rectangle)
            ' Text and image are drawn 2 pixels below the cell top, in a rectangle shortened by
            ' the same amount so it still ends at the cell bottom.
            rectangle.Offset(0, 2)
            rectangle.Height = rectangle.Height - 2

#Region "DRAWING the TEXT ON THE CELL"
            Dim Displaystr As String = "", FM As StringFormat

            ' If the value cannot be read or turned into a string, the text stays empty.
            Try
                Displaystr = GetColumnValueAtRow(source, rowNum)
            Catch
            End Try

            FM = New StringFormat
            ' The style found at this column's own index is this column, so this reads its own
            ' Alignment; any other value keeps the default near alignment.
            Select Case Me.DataGridTableStyle.GridColumnStyles(Me.DataGridTableStyle.GridColumnStyles.IndexOf(Me)).Alignment
                Case HorizontalAlignment.Center
                    FM.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Left
                    FM.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Right
                    FM.Alignment = StringAlignment.Far
            End Select


            ' Falls back to the grid's font only when no Font was set, so a Font assigned earlier
            ' is kept.
            If IsNothing(TipoFont) Then
                TipoFont = DataGridTableStyle.DataGrid.Font
            End If
            If Not DG Is Nothing Then
                ' Only the grid's current cell gets a temporary bold copy of the font; every other
                ' cell uses TipoFont as it is.
                If rowNum = DG.CurrentRowIndex Then
                    Dim DGCell As DataGridCell = DG.CurrentCell
                    If DGCell.ColumnNumber = ColNum Then
                        Using boldFont As New Font(TipoFont, FontStyle.Bold)
                            g.DrawString(Displaystr, boldFont, foreBrush, _
                            RectangleF.FromLTRB(rectangle.X, rectangle.Y, rectangle.Right, rectangle.Bottom), FM)
                        End Using
                    Else
                        g.DrawString(Displaystr, TipoFont, foreBrush, _
                        RectangleF.FromLTRB(rectangle.X, rectangle.Y, rectangle.Right, rectangle.Bottom), FM)
                    End If
                Else
                    g.DrawString(Displaystr, TipoFont, foreBrush, _
                     RectangleF.FromLTRB(rectangle.X, rectangle.Y, rectangle.Right, rectangle.Bottom), FM)
                End If
            Else
                g.DrawString(Displaystr, TipoFont, foreBrush, _
                    RectangleF.FromLTRB(rectangle.X, rectangle.Y, rectangle.Right, rectangle.Bottom), FM)
            End If

#End Region

#Region "Draws the Image "

            ' Images are drawn after the text, so they cover it. They are drawn at their own size,
            ' top-aligned, and placed by the column's Alignment. For example, Center with X 10,
            ' width 100 and a 40-wide image draws at 10 + (100 - 40) / 2 = 40.
            If rowNum <= Imglst.GetUpperBound(0) Then
                If Not IsNothing(Imglst(rowNum)) Then
                    Select Case Alignment

                        Case HorizontalAlignment.Left
                            g.DrawImage(Imglst(rowNum), rectangle.X, rectangle.Y)
                        Case HorizontalAlignment.Center
                            g.DrawImage(Imglst(rowNum), CSng(rectangle.X + (rectangle.Width - Imglst(rowNum).Width) / 2), CSng(rectangle.Y))
                        Case HorizontalAlignment.Right
                            g.DrawImage(Imglst(rowNum), CSng(rectangle.X + rectangle.Width - Imglst(rowNum).Width), CSng(rectangle.Y))
                    End Select
                End If
            End If

#End Region

        Catch
        End Try
        ' Releases the background brush made for this cell.
        backbrushs.Dispose()

#End Region

#Region "Dotted Rectangle around Current Cell's content if focused(Unfocus column selection if not desired)"

        ' The dashed outline uses the full cell bounds inset by 1 pixel, not the shifted text
        ' rectangle.
        If Not DG Is Nothing Then
            If rowNum = DG.CurrentRowIndex Then
                Dim DGCell As DataGridCell = DG.CurrentCell
                If DGCell.ColumnNumber = ColNum Then
                    Try
                        Using pen As Pen = New Pen(Color.Black, 1)
                        pen.DashStyle = Drawing2D.DashStyle.Dash
                        Dim rect As Rectangle = New Rectangle(bounds.Left + 1, bounds.Top + 1, bounds.Width - 2, bounds.Height - 2)
                        g.DrawRectangle(pen, rect)
                        End Using

                    Catch
                    End Try
                End If
            End If
        End If


#End Region

    End Sub

#Region "    less significant method of abstract class"


    ''' <summary>
    ''' Heights are fixed at 10, and the preferred size is a fixed 100 by 10, whatever the value or
    ''' font.
    ''' </summary>
    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return 10
    End Function

    Protected Overloads Overrides Function GetPreferredHeight(ByVal g As System.Drawing.Graphics, _
        ByVal value As Object) As Integer
        Return 10
    End Function

    Protected Overloads Overrides Function GetPreferredSize(ByVal g As System.Drawing.Graphics, _
     ByVal value As Object) As System.Drawing.Size
        Dim s As Size = New Size(100, 10)
        Return s
    End Function

    ''' <summary>
    ''' With no Return statement this yields False, the Boolean default, and no value is written
    ''' back.
    ''' </summary>
    Protected Overloads Overrides Function Commit(ByVal dataSource As System.Windows.Forms.CurrencyManager, _
        ByVal rowNum As Integer) As Boolean
        ' In DataMember we shall be manipulating a table content and not grid property
    End Function

    Protected Overloads Overrides Sub Abort(ByVal rowNum As Integer)
        ' In DataMember we shall be manipulating a table content and not grid property

    End Sub

#End Region

    ''' <summary>
    ''' Does nothing, so no editor appears for this column.
    ''' </summary>
    Protected Overloads Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, _
     ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, _
     ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)


    End Sub
    ''' <summary>
    ''' Font used for cell text; setting it to Nothing makes the next Paint use the grid's font
    ''' again.
    ''' </summary>
    Public Property Font() As Font
        Get
            Return TipoFont
        End Get
        Set(ByVal Value As Font)
            Try
                TipoFont = Value
            Catch ex As Exception
            End Try
        End Set
    End Property

#End Region

End Class
