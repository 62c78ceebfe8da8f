' Lays out every table of a DataSet as printed pages and shows them in a print preview with zoom
' and page-by-page navigation. The caller must run inizializza first. It blanks DBNull cells,
' binds the preview, the print dialog and the page setup dialog to the one PrintDocument1, and
' loads the button icons. Each PrintPage event draws a page header, then for each table a caption,
' column headers sized by CalcolaDimMaxColonna, and the rows, using static counters to resume
' where the previous page stopped. NumPage grows as pages are laid out, while CurPage and
' AggiornaStatoPulsanti keep the navigation buttons and the page label in step with
' PPrew.StartPage.
Option Explicit On
Imports System.Drawing.Printing
Public Class FrmStampa
    Inherits System.Windows.Forms.Form

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    MyPageSetting = New System.Drawing.Printing.PageSettings
    MyPrinterSetting = New System.Drawing.Printing.PrinterSettings
  End Sub

  ''' <summary>
  ''' Key passed to LeggiStr to fetch this window's caption, the zoom label and the first zoom
  ''' entry.
  ''' </summary>
  Private nometabpag As String = "PagStampa"
#Region "Inizializza Alcune Strutture Utili per Stampare la List Box"
  ''' <summary>
  ''' Shared reference to the caller's DataSet, so the DBNull blanking in inizializza changes the
  ''' caller's tables too.
  ''' </summary>
  Private Loc_ds As DataSet

#End Region 'Gestione della Stampa
#Region "Dichiarazioni Comuni per la Stampa "

  Private printButton As Button
  Private printFont As Font
  Private streamToPrint As System.IO.StreamReader
  ''' <summary>
  ''' Must run before the form is shown, because PrintPage reads Loc_ds and the navigation code
  ''' depends on the counters set here.
  ''' </summary>
  Public Sub inizializza(ByRef dsPass As System.Data.DataSet)
    Dim indici, IndCol, IndRow, IndTab, MaxC, MaxR, MaxT As Integer
    Loc_ds = dsPass

    MaxT = Loc_ds.Tables.Count - 1
    For IndTab = 0 To MaxT

      MaxR = Loc_ds.Tables(IndTab).Rows.Count - 1
      For IndRow = 0 To MaxR

        MaxC = Loc_ds.Tables(IndTab).Columns.Count - 1
        For IndCol = 0 To MaxC
          ' Turning DBNull into "" lets the CStr calls in PrintPage and CalcolaDimMaxColonna
          ' convert every cell without failing.
          If IsDBNull(Loc_ds.Tables(IndTab).Rows(IndRow).Item(IndCol)) Then
            Loc_ds.Tables(IndTab).Rows(IndRow).Item(IndCol) = ""
          End If
        Next
      Next
    Next
    ' Preview, print dialog and page setup dialog all share PrintDocument1, so settings chosen in
    ' one are seen by the others.
    PPrew.Document = PrintDocument1
    PrintDialog1.Document = PrintDocument1
    PrintDialog1.Document.DefaultPageSettings = New System.Drawing.Printing.PageSettings
    ' PageSettings margins are in hundredths of an inch, so 50 gives half-inch margins on every
    ' side.
    PrintDialog1.Document.DefaultPageSettings.Margins.Top = 50
    PrintDialog1.Document.DefaultPageSettings.Margins.Bottom = 50
    PrintDialog1.Document.DefaultPageSettings.Margins.Left = 50
    PrintDialog1.Document.DefaultPageSettings.Margins.Right = 50
    PageSetupDialog1.Document = PrintDocument1
    Me.Text = LeggiStr(0, nometabpag)
    LblZoom.Text = LeggiStr(11, nometabpag)
    CmbZoom.Items.Clear()
    ' Entry 0 is a text item and entries 1 to 30 are the numbers 10 to 300.
    ' CmbZoom_SelectedIndexChanged maps an index to a zoom of index/10, so each number reads as a
    ' percentage.
    CmbZoom.Items.Add(LeggiStr(20, nometabpag))
    For indici = 1 To 30
      CmbZoom.Items.Add(10 * indici)
    Next
    ' Index 10 holds 100, which selects a zoom of 1.0.
    CmbZoom.SelectedIndex = 10
    PPrew.Zoom = 1
    printFont = New Font("Courier New", 8, FontStyle.Bold)
    CurPage = 1
    NumPage = 1
    ImageList1.Images.Clear()
    ' If an icon fails to load, a blank 32x32 bitmap takes its slot so the image indices used
    ' below stay 0 to 5 in this order.
    Try
      ImageList1.Images.Add(CaricaIcona(DirCorrente & "img\Print.ico"))
    Catch
      ImageList1.Images.Add(New Bitmap(32, 32))
    End Try
    Try
      ImageList1.Images.Add(CaricaIcona(DirCorrente & "img\ARWDWNew.ICO"))
    Catch
      ImageList1.Images.Add(New Bitmap(32, 32))
    End Try
    Try
      ImageList1.Images.Add(CaricaIcona(DirCorrente & "img\ARWUPNew.ICO"))
    Catch
      ImageList1.Images.Add(New Bitmap(32, 32))
    End Try
    Try
      ImageList1.Images.Add(CaricaIcona(DirCorrente & "img\Margin.ico"))
    Catch
      ImageList1.Images.Add(New Bitmap(32, 32))
    End Try
    Try
      ImageList1.Images.Add(CaricaIcona(DirCorrente & "img\ArrowStartNew.ico"))
    Catch
      ImageList1.Images.Add(New Bitmap(32, 32))
    End Try
    Try
      ImageList1.Images.Add(CaricaIcona(DirCorrente & "img\ArrowEndNew.ico"))
    Catch
      ImageList1.Images.Add(New Bitmap(32, 32))
    End Try
    ' These indices rely on the load order above: 0 print, 1 and 2 arrows, 3 margins, 4 and 5
    ' start and end arrows.
    CmdStampa.ImageIndex = 0
    CmdStampa.Refresh()
    CmdSetupPage.ImageIndex = 3
    CmdSetupPage.Refresh()
    CmdPgDown.ImageIndex = 1
    CmdPgDown.Refresh()
    PgDOWN.ImageIndex = 1
    PgDOWN.Refresh()
    CmdPgUp.ImageIndex = 2
    PgUP.ImageIndex = 2
    CmdPgStart.ImageIndex = 4
    PgSTART.ImageIndex = 4
    CmdPgEnd.ImageIndex = 5
    PgEND.ImageIndex = 5
    PrimoG = True
  End Sub
  ''' <summary>
  ''' Count of pages produced by the latest layout pass. It starts at 1 and PrintPage adds one for
  ''' each page that ends with more to come.
  ''' </summary>
  Private NumPage As Integer
  ''' <summary>
  ''' One-based page shown in the preview; PPrew.StartPage is zero-based, so it is always set to
  ''' CurPage - 1.
  ''' </summary>
  Private CurPage As Integer
  Dim PrimoG As Boolean
  Private MyPageSetting As System.Drawing.Printing.PageSettings
  Private MyPrinterSetting As System.Drawing.Printing.PrinterSettings

  ''' <summary>
  ''' Copying into a new Bitmap lets the Using block dispose the loaded Image, so the icon file is
  ''' not kept open after loading.
  ''' </summary>
  Private Function CaricaIcona(ByVal percorso As String) As Bitmap
    Using imgFile As System.Drawing.Image = System.Drawing.Image.FromFile(percorso)
      Return New Bitmap(imgFile)
    End Using
  End Function

#End Region

#Region "Gestione della Stampa Relativa solamente ad un Pannello"
  ''' <summary>
  ''' Runs once per page. The Static counters Indice (table) and IndRw (row) survive between calls,
  ''' so each page resumes where the previous one returned with HasMorePages set.
  ''' </summary>
  Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
    Dim maxwcolonna As Array
    Dim totaltestata As Integer
    Dim index As Integer
    Dim margineSinistro As Single
    Dim margineSuperiore As Single

    Dim stringbanale As String
    Dim Immagine As Bitmap

    Dim ValoreInizialex As Single
    Dim pointy As Single

    Dim MyFontIntestazion As System.Drawing.Font
    Dim BrushIntestazione As System.Drawing.Brush

    Dim MyFontIntestazioneTabella As System.Drawing.Font
    Dim BrushIntestazioneTabella As System.Drawing.Brush

    Dim MyFontTablaContenuto As System.Drawing.Font
    Dim BrushTableContenuto As System.Drawing.Brush

    Dim BrushtableNOTHERE As System.Drawing.Brush

    margineSinistro = e.MarginBounds.Left
    margineSuperiore = e.MarginBounds.Top

    MyFontIntestazion = New Font("Courier New", 10, FontStyle.Bold)
    BrushIntestazione = New SolidBrush(Color.Black)

    MyFontIntestazioneTabella = New Font("Courier New", 10, FontStyle.Bold Or FontStyle.Underline)
    BrushIntestazioneTabella = New SolidBrush(Color.Blue)

    MyFontTablaContenuto = New Font("Courier New", 8, FontStyle.Regular)
    BrushTableContenuto = New SolidBrush(Color.Black)

    BrushtableNOTHERE = New SolidBrush(Color.Red)
    ' Static locals keep their values across calls and across preview or print runs. They are only
    ' reset when all tables finish or when an exception is thrown.
    Static Indice As Integer
    Static IndRw As Integer
    Dim PennaLinea As New Pen(Color.Black, 3)
    Try

    Dim Namefile As String
    Dim Namefileconfig As String
    Try
      ' When NomeFileConfigurazione cannot be read as a path, the header shows "New CFG" as the
      ' file name.
      Namefileconfig = System.IO.Path.GetFileName(NomeFileConfigurazione)
    Catch ex As Exception
      Namefileconfig = "New CFG"

    End Try

    Namefile = System.IO.Path.GetFileNameWithoutExtension(NomeFileConfigurazione)

    PanFoot.Enabled = False
    pointy = margineSuperiore
    ValoreInizialex = margineSinistro
    e.HasMorePages = False

    ' The header shows NumPage, which has already been increased for each earlier page of this
    ' run, so it reads as the running page number.
    pointy = stampastringa(e, "Descr.: " & Namefile & "   File: " & Namefileconfig & "    Pag.: " & NumPage.ToString, ValoreInizialex, pointy, BrushIntestazione, MyFontIntestazion, True)

    ' Starting from the saved Indice instead of 0 is what resumes a table that spilled onto this
    ' page.
    For Indice = Indice To Loc_ds.Tables.Count - 1
      ' Each fit test calls the drawing helper with Stampa False to learn the resulting y without
      ' drawing. Any Return inside this Try still runs the Finally that disposes the pens, brushes
      ' and fonts.
      If stampalinea(e, ValoreInizialex, pointy, PennaLinea, False) >= e.MarginBounds.Height Then
        e.HasMorePages = True
        NumPage += 1
        Return
      End If
      pointy = stampalinea(e, ValoreInizialex, pointy, PennaLinea, True)


      ' The caption is printed only when the table starts on this page. A table resumed at a later
      ' row gets just its column headers again.
      If IndRw = 0 Then
        Try 'verifica se esiste la caption della tabella
          ' A missing "CaptionTable" extended property throws on purpose, so the Catch prints the
          ' upper-cased TableName instead.
          If Loc_ds.Tables(Indice).ExtendedProperties.Item("CaptionTable") Is Nothing Then Throw New ArgumentException("CaptionTable")
          If stampastringa(e, CType(Loc_ds.Tables(Indice).ExtendedProperties.Item("CaptionTable"), String), ValoreInizialex, pointy, BrushIntestazioneTabella, MyFontIntestazioneTabella, False) >= e.MarginBounds.Height Then
            e.HasMorePages = True
            NumPage += 1
            Return

          Else
            pointy = stampastringa(e, CType(Loc_ds.Tables(Indice).ExtendedProperties.Item("CaptionTable"), String), ValoreInizialex, pointy, BrushIntestazioneTabella, MyFontIntestazioneTabella, True)
          End If


        Catch
          If stampastringa(e, Loc_ds.Tables(Indice).TableName.ToUpper, ValoreInizialex, pointy, BrushIntestazioneTabella, MyFontIntestazioneTabella, False) >= e.MarginBounds.Height Then
            e.HasMorePages = True
            NumPage += 1
            Return

          Else
            pointy = stampastringa(e, Loc_ds.Tables(Indice).TableName.ToUpper, ValoreInizialex, pointy, BrushIntestazioneTabella, MyFontIntestazioneTabella, True)
          End If



        End Try

      End If

      'salvo l'array di dimensioni massime del contenuto nelle colonne
      maxwcolonna = CalcolaDimMaxColonna(Loc_ds.Tables(Indice), e, BrushtableNOTHERE, MyFontTablaContenuto)
      'stampo l'intestazione della tabella
      totaltestata = 0
      For index = 0 To Loc_ds.Tables(Indice).Columns.Count - 1
        stringbanale = Loc_ds.Tables(Indice).Columns(index).Caption()
        stampastringanoreturn(e, stringbanale, ValoreInizialex, pointy, BrushtableNOTHERE, MyFontTablaContenuto, True)
        ValoreInizialex += maxwcolonna(index)
        ' The header row takes the height of the content font. For example, a font height of 11.3
        ' is stored as 11, and pointy then moves down 21.
        If totaltestata < MyFontTablaContenuto.GetHeight(e.Graphics) Then
          totaltestata = MyFontTablaContenuto.GetHeight(e.Graphics)
        End If
      Next
      pointy += totaltestata + 10
      ValoreInizialex = margineSinistro

      'inizio il ciclo sulle righe della tabella
      If Loc_ds.Tables(Indice).Rows.Count <> 0 Then
        ' Remembers the first row drawn on this page. The image-height test below is skipped for
        ' that row, so a row taller than the free space is still printed instead of being pushed
        ' to a new page again and again.
        Dim PrimaRigaPagina As Integer = IndRw
        For IndRw = IndRw To Loc_ds.Tables(Indice).Rows.Count - 1
          stringbanale = ""
          Dim AltezzaRiga As Single = 0
          For index = 0 To Loc_ds.Tables(Indice).Columns.Count - 1
            stringbanale = CStr(Loc_ds.Tables(Indice).Rows(IndRw).Item(index))
            ' A cell whose text starts with this marker holds a bitmap file path after the marker,
            ' and the image is drawn instead of the text.
            If stringbanale.StartsWith("[EMCIMAGEBITMAP]") Then
              Using ImmagineRiga As New Bitmap(stringbanale.Replace("[EMCIMAGEBITMAP]", ""))
                If AltezzaRiga < ImmagineRiga.Height Then AltezzaRiga = ImmagineRiga.Height
              End Using
            End If
          Next
          ' The probe text measures one line of the content font and image cells add their height;
          ' together they set the space a row needs before the page breaks.
          If stampastringa(e, "prova", ValoreInizialex, pointy, BrushTableContenuto, MyFontTablaContenuto, False) >= e.MarginBounds.Height OrElse (IndRw > PrimaRigaPagina AndAlso pointy + AltezzaRiga + 5 >= e.MarginBounds.Height) Then
            e.HasMorePages = True
            NumPage += 1
            Return
          End If
          ' totaltestata now holds the tallest cell of the row: the font height for text, or the
          ' image height. For example, a 40-pixel image moves pointy down 50.
          totaltestata = 0

          For index = 0 To Loc_ds.Tables(Indice).Columns.Count - 1
            stringbanale = CStr(Loc_ds.Tables(Indice).Rows(IndRw).Item(index))
            If stringbanale.StartsWith("[EMCIMAGEBITMAP]") Then
              stringbanale = stringbanale.Replace("[EMCIMAGEBITMAP]", "")
              Immagine = New Bitmap(stringbanale)
              stampaimmagine(e, Immagine, ValoreInizialex, pointy, True)
              If totaltestata < Immagine.Height Then
                totaltestata = Immagine.Height
              End If
              Immagine.Dispose()
            Else

              stampastringanoreturn(e, stringbanale, ValoreInizialex, pointy, BrushTableContenuto, MyFontTablaContenuto, True)
              If totaltestata < MyFontTablaContenuto.GetHeight(e.Graphics) Then
                totaltestata = CInt(MyFontTablaContenuto.GetHeight(e.Graphics))
              End If
            End If


            ' Every cell advances x by its column's measured width, so the columns line up with
            ' the headers.
            ValoreInizialex += maxwcolonna(index)
          Next
          pointy += totaltestata + 10
          ValoreInizialex = margineSinistro


        Next
        ' Leaves IndRw at Rows.Count. If the closing line below does not fit, the next page skips
        ' the caption and redraws no rows before finishing the table.
        IndRw = Loc_ds.Tables(Indice).Rows.Count
      End If 'fine table lunga maggiore di 0

      If stampalinea(e, ValoreInizialex, pointy, PennaLinea, False) >= e.MarginBounds.Height Then
        e.HasMorePages = True
        NumPage += 1
        Return
      End If
      pointy = stampalinea(e, ValoreInizialex, pointy, PennaLinea, True)
      ' IndRw returns to 0 only after the table's closing line is drawn, so the next table gets
      ' its caption.
      IndRw = 0
    Next

    'resetto le variabili globali
    Indice = 0
    IndRw = 0
    e.HasMorePages = False
    CurPage = 1
    PPrew.StartPage = 0
    AggiornaStatoPulsanti()
    ModificaStringaNumeroPagine(CStr(CurPage) + " / " + CStr(NumPage))
    PanFoot.Enabled = True
    Catch
      ' Resetting here keeps a failed run from leaving the next one halfway through a table.
      Indice = 0
      IndRw = 0
      Throw
    Finally
      PennaLinea.Dispose()
      MyFontIntestazion.Dispose()
      BrushIntestazione.Dispose()
      MyFontIntestazioneTabella.Dispose()
      BrushIntestazioneTabella.Dispose()
      MyFontTablaContenuto.Dispose()
      BrushTableContenuto.Dispose()
      BrushtableNOTHERE.Dispose()
    End Try
  End Sub
#End Region
  Private Sub CmdStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStampa.Click
    ' Cancel leaves the printer untouched and the preview unchanged.
    If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
      Return
    End If

    Try
      Try
        PrintDocument1.DefaultPageSettings = PPrew.Document.DefaultPageSettings
        ' NumPage restarts at 1 because PrintPage counts pages up again during the real print run.
        NumPage = 1
        ' Mono's preview leaves its own print controller on the document; the job goes to the printer.
        PrintDocument1.PrintController = New StandardPrintController
        PrintDocument1.Print()
      Catch ex As Exception
        'usciamo da qui mostrando il messaggio di errore
        MessageBox.Show(ex.Message)
      End Try

    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try

  End Sub

  Private Sub CmbZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbZoom.SelectedIndexChanged
    ' Entry 0, the text item, also means a zoom of 1. Other indices give index/10, so index 15
    ' (150) gives 1.5.
    If CmbZoom.SelectedIndex = 0 Then
      PPrew.Zoom = 1
    Else
      PPrew.Zoom = (1 * CmbZoom.SelectedIndex) / 10
    End If
  End Sub
  Private Sub ModificaStringaNumeroPagine(ByVal TextPass As String)
    LblPages.Text = TextPass
  End Sub
#Region "Gestione della Stampa Relativa solamente ad un Pannello"
  ''' <summary>
  ''' Returns one boxed integer width per column: the widest cell text or image plus 5, and never
  ''' narrower than the column caption plus 5. Measurement uses the page's Graphics and the content
  ''' font.
  ''' </summary>
  Private Function CalcolaDimMaxColonna(ByVal Tab As DataTable, ByVal e As PrintPageEventArgs, ByVal brushcur As Brush, ByVal fontselected As System.Drawing.Font) As Array
    Dim newWidth As Integer
    Dim index, indice As Integer
    Dim stringacolonna As String
    Dim bitmapimage As Bitmap

    If Tab.Rows.Count <> 0 Then
      Dim tabellavuota((Tab.Rows(0).ItemArray.Length - 1)) As Integer
      Dim tabellavuota2((Tab.Rows(0).ItemArray.Length - 1)) As Object
      ' Copying the zero-filled Integer array into the Object array starts every width as a boxed
      ' 0, so the comparisons below have a number to test against.
      Array.Copy(tabellavuota, tabellavuota2, Tab.Rows(0).ItemArray.Length)

      For indice = 0 To Tab.Rows.Count - 1
        For index = 0 To Tab.Rows(indice).ItemArray.Length - 1
          stringacolonna = CStr(Tab.Rows(indice).Item(index))
          If stringacolonna.StartsWith("[EMCIMAGEBITMAP]") Then
            stringacolonna = stringacolonna.Replace("[EMCIMAGEBITMAP]", "")
            bitmapimage = New Bitmap(stringacolonna)
            If bitmapimage.Width > tabellavuota2(index) Then
              tabellavuota2(index) = bitmapimage.Width + 5
            End If
            bitmapimage.Dispose()
          Else

            Dim SizeBanale As SizeF
            SizeBanale = e.Graphics.MeasureString(stringacolonna, fontselected)
            ' For example, text measuring 42.3 wide gives CType(47.3, Integer) = 47.
            newWidth = CType(SizeBanale.Width + 5, Integer)
            If newWidth > tabellavuota2(index) Then
              tabellavuota2(index) = newWidth
            End If
          End If

        Next
      Next
      'verifiche sull'intestazione, nel caso fosse piu grande dei contenuti
      For index = 0 To Tab.Rows(0).ItemArray.Length - 1
        Try
          Dim SizeBanale As SizeF
          SizeBanale = e.Graphics.MeasureString(Tab.Columns(index).Caption(), fontselected)
          newWidth = CType(SizeBanale.Width + 5, Integer)
          If newWidth > tabellavuota2(index) Then
            tabellavuota2(index) = newWidth
          End If
        Catch ex As Exception

        End Try

      Next
      Return tabellavuota2
    Else
      ' An empty table has no rows to measure, so the widths come from the captions alone.
      Dim tabellavuota(Tab.Columns.Count - 1) As Object
      For indice = 0 To Tab.Columns.Count - 1
        Dim SizeBanale As SizeF
        SizeBanale = e.Graphics.MeasureString(Tab.Columns(indice).Caption(), fontselected)
        newWidth = CType(SizeBanale.Width + 5, Integer)
        tabellavuota(indice) = newWidth
      Next
      Return tabellavuota
    End If

  End Function
  ''' <summary>
  ''' Draws only when Stampa is True, but always returns the y below the text: y plus the font's
  ''' line height plus 5. Callers use the False form as a fit test. The Single positions passed in
  ''' are rounded to Integer on the way in.
  ''' </summary>
  Private Function stampastringa(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal str As String, ByVal x As Integer, ByVal y As Integer, ByVal brushcur As Brush, ByVal fontselected As Font, ByVal Stampa As Boolean) As Single
    Dim sf As New StringFormat
    If Stampa = True Then
      e.Graphics.DrawString(str, fontselected, brushcur, x, y, sf)
    End If
    stampastringa = CSng(y + fontselected.GetHeight(e.Graphics) + 5)
  End Function
  ''' <summary>
  ''' Leaves y unchanged and returns it, so the caller moves x itself to place cells side by side on
  ''' one row.
  ''' </summary>
  Private Function stampastringanoreturn(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal str As String, ByRef x As Integer, ByRef y As Integer, ByVal brushcur As Brush, ByVal fontselected As Font, ByVal Stampa As Boolean) As Single

    Dim sf As New StringFormat
    If Stampa = True Then
      e.Graphics.DrawString(str, fontselected, brushcur, x, y, sf)
    End If
    stampastringanoreturn = CSng(y)

  End Function
  ''' <summary>
  ''' The rule runs from x to the right at MarginBounds.Width. The returned y adds the pen width and
  ''' 10, which is 13 for the 3-wide pen used here.
  ''' </summary>
  Private Function stampalinea(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal x As Integer, ByVal y As Integer, ByVal penna As Drawing.Pen, ByVal stampa As Boolean) As Single
    If stampa = True Then
      e.Graphics.DrawLine(penna, x, y, e.MarginBounds.Width, y)
    End If
    stampalinea = y + penna.Width + 10
  End Function
  ''' <summary>
  ''' Draws the image at its top-left corner and returns y unchanged. The caller adds the image
  ''' height when it moves to the next row.
  ''' </summary>
  Private Function stampaimmagine(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal img As Drawing.Image, ByRef x As Integer, ByRef y As Integer, ByVal Stampa As Boolean) As Single

    If Stampa = True Then
      e.Graphics.DrawImage(img, x, y)
    End If
    stampaimmagine = CSng(y)

  End Function

#End Region
#Region "Gestione FUNZIONI DI STAMPA GLOBALE PER IL DOCUMENTO"
  ''' <summary>
  ''' With CurPage already at NumPage, only the forward buttons are disabled. Otherwise it moves one
  ''' page on and updates the label, the preview start page and all buttons.
  ''' </summary>
  Private Sub AumentaNumeroDiPagina()
    PPrew.StartPage = CurPage - 1
    If CurPage >= NumPage Then
      CmdPgUp.Enabled = False
      PgUP.Enabled = False
    Else
      CmdPgUp.Enabled = True
      PgUP.Enabled = True
      CmdPgDown.Enabled = True
      PgDOWN.Enabled = True
      CurPage += 1
      ModificaStringaNumeroPagine(CStr(CurPage) + " / " + CStr(NumPage))

      PPrew.StartPage = CurPage - 1
      AggiornaStatoPulsanti()

    End If


  End Sub
  ''' <summary>
  ''' At page 1, only the back buttons are disabled. Otherwise it steps back one page and refreshes
  ''' the label, the preview and the buttons.
  ''' </summary>
  Private Sub DiminuisciNumeroDiPagina()


    If CurPage <= 1 Then
      CmdPgDown.Enabled = False
      PgDOWN.Enabled = False
    Else
      CmdPgUp.Enabled = True
      PgUP.Enabled = True
      CmdPgDown.Enabled = True
      PgDOWN.Enabled = True

      CurPage -= 1
      ModificaStringaNumeroPagine(CStr(CurPage) & " / " & CStr(NumPage))
      PPrew.StartPage = CurPage - 1
      AggiornaStatoPulsanti()

    End If

  End Sub
  Private Sub AggiornaPaginaAllaFine()
    CurPage = NumPage

    ModificaStringaNumeroPagine(CStr(CurPage) & " / " & CStr(NumPage))
    ' StartPage is zero-based, so a 3-page result shows index 2.
    PPrew.StartPage = NumPage - 1
    AggiornaStatoPulsanti()

  End Sub
  Private Sub AggiornaPaginaAllaPrima()
    CurPage = 1
    ModificaStringaNumeroPagine(CStr(CurPage) & " / " & CStr(NumPage))
    PPrew.StartPage = CurPage - 1
    AggiornaStatoPulsanti()
  End Sub
  ''' <summary>
  ''' The first-page test comes first. With a single page, CurPage 1 takes that branch and leaves
  ''' the forward buttons enabled. Pressing one then reaches AumentaNumeroDiPagina, which disables
  ''' them.
  ''' </summary>
  Private Sub AggiornaStatoPulsanti()

    If CurPage <= 1 Then
      PgSTART.Enabled = False
      CmdPgStart.Enabled = False
      PgDOWN.Enabled = False
      CmdPgDown.Enabled = False
      PgEND.Enabled = True
      CmdPgEnd.Enabled = True
      PgUP.Enabled = True
      CmdPgUp.Enabled = True
    ElseIf CurPage >= NumPage Then
      PgEND.Enabled = False
      CmdPgEnd.Enabled = False
      PgUP.Enabled = False
      CmdPgUp.Enabled = False
      PgSTART.Enabled = True
      CmdPgStart.Enabled = True
      CmdPgDown.Enabled = True
      PgDOWN.Enabled = True
    Else
      PgSTART.Enabled = True
      CmdPgStart.Enabled = True
      PgEND.Enabled = True
      CmdPgEnd.Enabled = True
      PgDOWN.Enabled = True
      CmdPgDown.Enabled = True
      PgUP.Enabled = True
      CmdPgUp.Enabled = True


    End If

  End Sub
  Private Sub CmdPgDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPgDown.Click
    DiminuisciNumeroDiPagina()
  End Sub
  ''' <summary>
  ''' Each toolbar button and its matching button share one handler target, so both always move the
  ''' same way.
  ''' </summary>
  Private Sub CmdPgUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPgUp.Click
    AumentaNumeroDiPagina()
  End Sub

  Private Sub PgUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PgUP.Click
    AumentaNumeroDiPagina()

  End Sub

  Private Sub PgDOWN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PgDOWN.Click
    DiminuisciNumeroDiPagina()
  End Sub

  Private Sub CmdSetupPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSetupPage.Click
    Dim pgsettings As PageSetupDialog
    pgsettings = New PageSetupDialog()
    pgsettings.PrinterSettings = PrintDocument1.PrinterSettings
    ' The dialog receives the document's own PageSettings object, so accepting the dialog changes
    ' PrintDocument1 directly.
    pgsettings.PageSettings = PrintDocument1.DefaultPageSettings
    ' Mono's dialog gives the margins back in hundredths of an inch, as PageSettings keeps them,
    ' so the conversion runs only on Windows.
    If (pgsettings.ShowDialog(Me) = Windows.Forms.DialogResult.OK) AndAlso Environment.OSVersion.Platform = PlatformID.Win32NT Then
      ' On Windows, the returned margins go through PrinterUnitConvert with these units before the
      ' preview is rebuilt.
      pgsettings.PageSettings.Margins = PrinterUnitConvert.Convert(pgsettings.PageSettings.Margins, PrinterUnit.ThousandthsOfAnInch, PrinterUnit.HundredthsOfAMillimeter)
    End If
    ' InvalidatePreview makes the preview run PrintPage again with the new settings. NumPage
    ' restarts so the page count is rebuilt.
    NumPage = 1
    PPrew.InvalidatePreview()
  End Sub
#End Region

  ''' <summary>
  ''' The start buttons jump to page 1 through AggiornaPaginaAllaPrima, as the end buttons jump to
  ''' NumPage.
  ''' </summary>
  Private Sub PgSTART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PgSTART.Click
    AggiornaPaginaAllaPrima()
  End Sub

  Private Sub PgEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PgEND.Click
    AggiornaPaginaAllaFine()
  End Sub

  Private Sub CmdPgEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPgEnd.Click
    AggiornaPaginaAllaFine()
  End Sub

  Private Sub CmdPgStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPgStart.Click
    AggiornaPaginaAllaPrima()
  End Sub
End Class
