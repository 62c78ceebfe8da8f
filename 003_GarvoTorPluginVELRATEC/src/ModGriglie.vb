''' <summary>
''' Builds the grids of the views that have no designer file: a GridEx bound to a table of text
''' columns named Column1, Column2 ..., shown through read-only RENRILIO columns in the style the
''' pages give their grids (ImpostazioniBaseDataGrid). Rows can be neither added nor deleted
''' from the grid; the views write the cells themselves.
''' </summary>
Friend Module ModGriglie

    Friend Function CreaGriglia(ByVal nometabella As String, ByVal larghezze() As Integer, ByVal righe As Integer) As GridEx
        Dim tabella As New DataTable(nometabella)
        Dim stile As New RENRILIODataGridTableStyle
        Dim colonna As RENRILIONoEditTextBoxColumn
        Dim griglia As New GridEx
        Dim i As Integer
        stile.MappingName = nometabella
        For i = 0 To larghezze.Length - 1
            tabella.Columns.Add("Column" & CStr(i + 1), GetType(String))
            colonna = New RENRILIONoEditTextBoxColumn
            colonna.MappingName = "Column" & CStr(i + 1)
            colonna.HeaderText = ""
            colonna.Width = larghezze(i)
            ' Narrow columns (numbers, notes, digits) are centred, texts start on the left.
            If larghezze(i) <= 60 Then colonna.Alignment = HorizontalAlignment.Center
            stile.GridColumnStyles.Add(colonna)
        Next
        For i = 1 To righe
            tabella.Rows.Add(tabella.NewRow)
        Next
        tabella.DefaultView.AllowNew = False
        tabella.DefaultView.AllowDelete = False
        griglia.TableStyles.Add(stile)
        griglia.DataSource = tabella
        ImpostazioniBaseDataGrid(griglia)
        Return griglia
    End Function

    ''' <summary>The table a grid made by CreaGriglia shows.</summary>
    Friend Function TabellaGriglia(ByVal griglia As GridEx) As DataTable
        Return CType(griglia.DataSource, DataTable)
    End Function

    ''' <summary>Sets the headers of the grid's columns, from the first.</summary>
    Friend Sub IntestaGriglia(ByVal griglia As GridEx, ByVal ParamArray testi() As String)
        Dim i As Integer
        For i = 0 To testi.Length - 1
            griglia.TableStyles(0).GridColumnStyles(i).HeaderText = testi(i)
        Next
    End Sub

    ''' <summary>
    ''' The position in visu of the key typed on a grid of notes or digits: 0 (blank) for space or
    ''' backspace, -1 for a key that is no character of visu.
    ''' </summary>
    Friend Function PosizioneTasto(ByVal visu As CollectionRENRILIO, ByVal tasto As Char) As Integer
        If tasto = " "c Or tasto = ControlChars.Back Then Return 0
        Dim pos As Integer = visu.FindCar(CStr(UCase(tasto)))
        If pos <= 0 Then Return -1
        Return pos
    End Function

    ''' <summary>Places a caption at (x, y) and its box after it, in contenitore.</summary>
    Friend Sub DisponiCampo(ByVal contenitore As Control, ByVal etichetta As Label, ByVal casella As Control, ByVal x As Integer, ByVal y As Integer, ByVal larghezza As Integer)
        etichetta.SetBounds(x, y + 3, larghezza, 20)
        casella.SetBounds(x + larghezza + 5, y, 160, 22)
        contenitore.Controls.Add(etichetta)
        contenitore.Controls.Add(casella)
    End Sub

End Module
