' Keeps its own DataTable as the grid's DataSource and lets callers size it by counts. The
' constructor binds an empty named table, and the Table setter swaps in another one. The Cols and
' Rows setters trim items from the end, or append blank ones, until the count matches the value
' given.
Option Explicit On 

Public Class GridDs
    Inherits GridEx
    Private TableGrd As New System.Data.DataTable
    Sub New()
        TableGrd.TableName = "TableGrd"
        Me.DataSource = TableGrd
    End Sub
    Public Property Table() As System.Data.DataTable
        Get
            Table = TableGrd
        End Get
        Set(ByVal Value As System.Data.DataTable)
            ' The field and DataSource are both replaced, so Cols and Rows act on the shown table.
            TableGrd = Value
            Me.DataSource = TableGrd
        End Set
    End Property
    Public Property Cols() As Integer
        Get
            Cols = TableGrd.Columns.Count
        End Get
        Set(ByVal Value As Integer)
            Dim i As Integer
            Dim j As Integer
            j = TableGrd.Columns.Count
            ' Each pass removes at index Value, so later columns shift down into it: with 5
            ' columns and Value 3, two passes remove the columns at 3 and 4.
            If j > Value Then
                For i = Value To j - 1
                    TableGrd.Columns.RemoveAt(Value)
                Next
            End If
            If j < Value Then
                For i = j To Value - 1
                    TableGrd.Columns.Add(New System.Data.DataColumn)
                Next
            End If
        End Set
    End Property

    Public Property Rows() As Integer
        Get
            Rows = TableGrd.Rows.Count
        End Get
        Set(ByVal Value As Integer)
            Dim i As Integer
            Dim j As Integer
            j = TableGrd.Rows.Count
            If j > Value Then
                For i = Value To j - 1
                    TableGrd.Rows.RemoveAt(Value)
                Next
            End If
            ' Rows come from NewRow, so they follow the table's current columns; a Value equal to
            ' the count changes nothing.
            If j < Value Then
                For i = j To Value - 1
                    TableGrd.Rows.Add(TableGrd.NewRow)
                Next
            End If
        End Set
    End Property
    
End Class
