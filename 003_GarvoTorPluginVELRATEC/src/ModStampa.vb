''' <summary>
''' Printing helpers of the pages. A page's Stampa prints a copy of the DataSet behind its grid
''' through FrmStampa, which heads each column with its Caption and the table with the extended
''' property CaptionTable.
''' </summary>
Partial Module ModStampa

    ''' <summary>
    ''' Fits the first table of ds (a copy of a page's data) to the grid dt that shows it: each
    ''' column the grid shows takes the grid's header as its Caption, a column the grid does not
    ''' show is dropped, and a table with no CaptionTable takes the grid's caption.
    ''' </summary>
    Public Sub AddColumnNameaDataSet(ByVal ds As DataSet, ByVal dt As GridEx)
        Dim tabella As DataTable = ds.Tables(0)
        Dim stile As DataGridTableStyle
        Dim colonna As DataColumn
        Dim i As Integer
        If dt.TableStyles.Contains(tabella.TableName) Then
            stile = dt.TableStyles(tabella.TableName)
        Else
            stile = dt.TableStyles(0)
        End If
        For i = tabella.Columns.Count - 1 To 0 Step -1
            colonna = tabella.Columns(i)
            If stile.GridColumnStyles.Contains(colonna.ColumnName) Then
                colonna.Caption = stile.GridColumnStyles(colonna.ColumnName).HeaderText
            Else
                tabella.Columns.Remove(colonna)
            End If
        Next
        If Not tabella.ExtendedProperties.ContainsKey("CaptionTable") Then
            tabella.ExtendedProperties.Add("CaptionTable", dt.CaptionText)
        End If
    End Sub

End Module
