' Lists the peripherals reachable through an Rs485_232_ColdFire link and lets the user pick one.
' The caller passes the link to inizializza, which sets localized captions and runs Aggiorna.
' Aggiorna fetches the peripheral ids, sorts them without duplicates, then queries each peripheral
' for three names to fill one grid row. Picking a row by button or double-click stores its id in
' Selezionata and hides the form, where -1 means no choice.
Imports GarvoTor.TalmeLin

Public Class FrmListaPerif
  Inherits System.Windows.Forms.Form
  Private WithEvents tmps As Rs485_232_ColdFire
  ''' <summary>
  ''' Keyed and valued by peripheral id. Rows are added in this list's sorted order, so a grid row
  ''' number is also its index here.
  ''' </summary>
  Public ListaPerif As New SortedList
  Public Selezionata As Integer
  Const nometabpag As String = "PagListaPerif"

#Region "Codice aggiunto dal progettista Windows Form "
  Public Sub New()
    MyBase.New()

    'Chiamata richiesta da Progettazione Windows Form.
    InitializeComponent()

    'Aggiungere eventuale codice di inizializzazione dopo la chiamata InitializeComponent
    Program.ImpostazioniBaseDataGrid(GridEx1)
  End Sub

#End Region
  Private Sub Aggiorna()
    Dim i, t As Integer
    Dim r As DataRow
    Dim s As String
    Dim dilunga As Integer
    Dim tmpstr(100) As Byte

    ' Cleared first so a failed or skipped refresh never leaves a stale choice. With no link, the
    ' old rows stay.
    Selezionata = -1
    If IsNothing(tmps) Then Exit Sub
    Windows.Forms.Cursor.Current = Cursors.WaitCursor
    Try
      ListaPerif.Clear()
      DataTable1.Rows.Clear()
    Catch ex As Exception

    End Try

    ListaPerif.Clear()
    Dim lista() As String
    If tmps.RichiestaListaPerif(lista) Then
      t = 0
      For i = 0 To lista.Length - 1
        ' Repeated ids are skipped, so a reply of "3","1","3" gives rows 1 and 3.
        If Not ListaPerif.Contains(CInt(lista(i))) Then
          ListaPerif.Add(CInt(lista(i)), CInt(lista(i)))
          t = t + 1
        End If
      Next

      For i = 0 To ListaPerif.Count - 1
        ' The name requests take no id argument, so the target must be set before each one.
        tmps.identif_Periferica = CLng(ListaPerif.GetValueList(i))
        r = DataTable1.NewRow
        r(0) = ListaPerif.GetValueList(i)
        ' Each returned byte becomes one character up to dilunga; a failed request shows "?".
        If tmps.RichiestaNomeFirm(tmpstr, dilunga) Then
          s = ""
          For t = 0 To dilunga - 1
            s = s & Convert.ToChar(tmpstr(t))
          Next
          r(1) = Program.AdattaStringaLettaPerVisu(s)
        Else
          r(1) = "?"
        End If
        If tmps.RichiestaNomePerif(tmpstr, dilunga) Then
          s = ""
          For t = 0 To dilunga - 1
            s = s & Convert.ToChar(tmpstr(t))
          Next
          r(2) = Program.AdattaStringaLettaPerVisu(s)
        Else
          r(2) = "?"
        End If
        If tmps.RichiestaNomeConfig(tmpstr, dilunga) Then
          s = ""
          For t = 0 To dilunga - 1
            s = s & Convert.ToChar(tmpstr(t))
          Next
          r(3) = Program.AdattaStringaLettaPerVisu(s)
        Else
          r(3) = "?"
        End If
        DataTable1.Rows.Add(r)
      Next

    End If
    Windows.Forms.Cursor.Current = Cursors.Default
  End Sub


  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles Button1.Click
    Aggiorna()
  End Sub

  Private Sub SelezionaPeriferica()
    If GridEx1.CurrentCell.RowNumber <> -1 Then
      Try
        ' An index outside the list falls back to -1.
        Selezionata = CInt(ListaPerif.GetValueList(GridEx1.CurrentCell.RowNumber))
      Catch ex As Exception
        Selezionata = -1
      End Try
    End If
    ' Hidden, not disposed, so the caller can still read Selezionata; closed first, as a modal
    ' dialog only hidden leaves its owner disabled under Mono.
    Me.Close()
    Me.Visible = False
  End Sub

  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles Button2.Click
    SelezionaPeriferica()
  End Sub

  Private Sub GridEx1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles GridEx1.DoubleClick
    SelezionaPeriferica()
  End Sub

  Private Sub GridEx1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEx1.CurrentCellChanged
    GridEx1.Select(GridEx1.CurrentCell.RowNumber)
  End Sub

  ''' <summary>
  ''' Header strings 1 to 4 go to columns 0 to 3. Without this call tmps stays Nothing and Aggiorna
  ''' does nothing.
  ''' </summary>
  Public Function inizializza(ByRef tmpser As Rs485_232_ColdFire)
    Dim t As Integer

    GridEx1.CaptionText = Program.LeggiStr(0, nometabpag)
    For t = 1 To 4
      GridEx1.TableStyles(0).GridColumnStyles(t - 1).HeaderText = Program.LeggiStr(t, nometabpag)
    Next t
    Button1.Text = Program.LeggiStr(50, nometabpag)
    Button2.Text = Program.LeggiStr(51, nometabpag)
    Selezionata = -1
    tmps = tmpser
    Aggiorna()
  End Function

End Class
