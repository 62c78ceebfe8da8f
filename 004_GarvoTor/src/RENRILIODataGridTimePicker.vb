''' <summary>
''' Column that shows a date and edits it through a hosted DateTimePicker.
''' </summary>
Public Class RENRILIODataGridTimePicker
    Inherits DataGridColumnStyle

    ''' <summary>
    ''' Every row shares this one picker: SetDataGridInColumn places it among the grid's controls,
    ''' and Edit moves it over the cell being edited.
    ''' </summary>
    Private WithEvents Picker As New DateTimePicker
    ''' <summary>
    ''' The first change to the shown picker sets this, and Commit or Abort clears it; Commit writes
    ''' back only while it is set, so a cell entered and left unchanged keeps its row value.
    ''' </summary>
    Private isEditing As Boolean

    Public Sub New()
        Picker.Visible = False
    End Sub

    ''' <summary>
    ''' The picked value is dropped, so the cell keeps its stored date.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        Picker.Visible = False
        Invalidate()
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        Picker.Visible = False
        If isEditing Then
            isEditing = False
            SetColumnValueAtRow(dataSource, rowNum, Picker.Value)
            Invalidate()
        End If
        ' This is True even when nothing was written, for example when a cell was entered but not
        ' changed.
        Return True
    End Function

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        Dim valore As Object = GetColumnValueAtRow(source, rowNum)
        ' The picker is still hidden when this runs, so the ValueChanged it fires does not start
        ' editing. A cell that holds no date, such as DBNull, starts at the current time.
        Picker.Value = If(TypeOf valore Is Date, CDate(valore), Date.Now)
        ' A read-only or scrolled-out cell never gets the picker, so it can never start editing.
        If cellIsVisible AndAlso Not [readOnly] Then
            Picker.Bounds = bounds
            Picker.Visible = True
        End If
    End Sub

    Protected Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
        Return New Size(120, Picker.PreferredHeight)
    End Function

    Protected Overrides Function GetMinimumHeight() As Integer
        Return Picker.PreferredHeight
    End Function

    Protected Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
        Return Picker.PreferredHeight
    End Function

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer)
        Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        Paint(g, bounds, source, rowNum, Brushes.White, Brushes.Black, alignToRight)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        ' The background is filled first, so a value that is not a date shows as an empty cell.
        g.FillRectangle(backBrush, bounds)
        Dim valore As Object = GetColumnValueAtRow(source, rowNum)
        If TypeOf valore Is Date Then g.DrawString(CDate(valore).ToString, DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.op_Implicit(bounds))
    End Sub

    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        If Picker.Parent IsNot Nothing Then Picker.Parent.Controls.Remove(Picker)
        ' With Nothing the picker is only removed, so a column taken out of its grid leaves no
        ' picker behind.
        If value IsNot Nothing Then value.Controls.Add(Picker)
    End Sub

    Private Sub Picker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Picker.ValueChanged
        If Picker.Visible AndAlso Not isEditing Then
            isEditing = True
            ColumnStartedEditing(Picker)
        End If
    End Sub
End Class
