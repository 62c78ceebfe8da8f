''' <summary>
''' What the detail editors of the analog decoders and encoders (DecAnalog, EncAnalog) share: a
''' grid with the column layout of their form's list, column 0 naming the row and one column per
''' note; row 0 holds the notes, row 1 their durations; and a panel under it for the other fields.
''' A key typed on row 0 sets the note at the current column to its position in ConstNoteVisu
''' (space or backspace blanks it) and moves on; digits typed on row 1 build the duration (0 to
''' 255). Each change goes straight into the structure shown and raises ControlloAggiornato; a
''' change of the current cell raises CellChanged.
''' </summary>
Public Class UcNoteAnalog
    Inherits System.Windows.Forms.UserControl

    Protected Const RigaNote As Integer = 0
    Protected Const RigaDurate As Integer = 1

    Public Event ControlloAggiornato()
    Public Event CellChanged()

    Protected WithEvents Griglia As GridEx
    Protected Pannello As Panel
    Protected Caricamento As Boolean

    Private note, durata, ConstNoteVisu As CollectionRENRILIO
    Private NumNote As Integer
    ' True until a digit is typed in the current duration cell, so the first digit replaces it.
    Private NuovaCella As Boolean = True

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub CreaGrigliaNote(ByVal nometabella As String, ByVal numeronote As Integer)
        Dim larghezze(numeronote) As Integer
        Dim i As Integer
        NumNote = numeronote
        larghezze(0) = 80
        For i = 1 To numeronote
            larghezze(i) = 30
        Next
        Griglia = CreaGriglia(nometabella, larghezze, 2)
        Griglia.Dock = DockStyle.Top
        Griglia.Height = 95
        For i = 1 To numeronote
            Griglia.TableStyles(0).GridColumnStyles(i).HeaderText = CStr(i)
        Next
        Pannello = New Panel
        Pannello.Dock = DockStyle.Fill
        Controls.Add(Pannello)
        Controls.Add(Griglia)
        ' The grid comes first in the tab order, so focusing the editor (as its page does when a
        ' key is typed on its list) focuses the grid and the next keys go on writing notes.
        Griglia.TabIndex = 0
        Pannello.TabIndex = 1
        Size = New Size(800, 200)
    End Sub

    ''' <summary>Places a caption and its box in the panel, in column 0 or 1 of line riga.</summary>
    Protected Sub DisponiRiga(ByVal colonna As Integer, ByVal riga As Integer, ByVal etichetta As Label, ByVal casella As Control)
        DisponiCampo(Pannello, etichetta, casella, 5 + 355 * colonna, 5 + 27 * riga, 170)
    End Sub

    ''' <summary>The grid's caption and the names of its two rows.</summary>
    Protected Sub IntestaNote(ByVal titolo As String, ByVal nomenote As String, ByVal nomedurate As String)
        Griglia.CaptionText = titolo
        TabellaGriglia(Griglia).Rows(RigaNote).Item(0) = nomenote
        TabellaGriglia(Griglia).Rows(RigaDurate).Item(0) = nomedurate
    End Sub

    Protected Sub CaricaNote(ByVal notepass As CollectionRENRILIO, ByVal duratepass As CollectionRENRILIO, ByVal visu As CollectionRENRILIO)
        Dim k As Integer
        note = notepass
        durata = duratepass
        ConstNoteVisu = visu
        For k = 0 To NumNote - 1
            CaricaCella(k)
        Next
    End Sub

    Private Sub CaricaCella(ByVal k As Integer)
        If k > note.Count - 1 Then Exit Sub
        TabellaGriglia(Griglia).Rows(RigaNote).Item(k + 1) = ConstNoteVisu.Item(CInt(note.Item(k)))
        TabellaGriglia(Griglia).Rows(RigaDurate).Item(k + 1) = CStr(durata.Item(k))
    End Sub

    Protected Sub TastoSuNote(ByVal e As KeyPressEventArgs)
        Dim colonna As Integer = Griglia.CurrentCell.ColumnNumber
        Dim pos As Integer
        e.Handled = True
        If note Is Nothing Then Exit Sub
        If colonna < 1 Then colonna = 1
        If colonna > note.Count Then Exit Sub
        If Griglia.CurrentCell.RowNumber = RigaDurate Then
            durata.Item(colonna - 1) = NuovaDurata(CLng(durata.Item(colonna - 1)), e.KeyChar, NuovaCella)
            NuovaCella = False
        Else
            pos = PosizioneTasto(ConstNoteVisu, e.KeyChar)
            If pos < 0 Then Exit Sub
            note.Item(colonna - 1) = pos
        End If
        CaricaCella(colonna - 1)
        AvvisaModifica()
        If Griglia.CurrentCell.RowNumber = RigaNote And colonna < NumNote Then
            Griglia.CurrentCell = New DataGridCell(RigaNote, colonna + 1)
        End If
    End Sub

    ''' <summary>
    ''' The value of a duration cell after a key: a digit is appended (it replaces the value when
    ''' the cell is new or the result would pass 255), backspace drops the last digit, any other key
    ''' leaves the value.
    ''' </summary>
    Public Shared Function NuovaDurata(ByVal valore As Long, ByVal tasto As Char, ByVal nuova As Boolean) As Long
        If tasto = ControlChars.Back Then Return valore \ 10
        If Not Char.IsDigit(tasto) Then Return valore
        If nuova Then valore = 0
        valore = valore * 10 + CLng(Val(tasto))
        If valore > 255 Then valore = CLng(Val(tasto))
        Return valore
    End Function

    Protected Sub AvvisaModifica()
        RaiseEvent ControlloAggiornato()
    End Sub

    Private Sub Griglia_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Griglia.CurrentCellChanged
        NuovaCella = True
        If Griglia.CurrentCell.ColumnNumber = 0 Then
            Griglia.CurrentCell = New DataGridCell(Griglia.CurrentCell.RowNumber, 1)
        End If
        RaiseEvent CellChanged()
    End Sub

End Class
