''' <summary>
''' Shows a front-panel picture scaled to the control's height, writes three text lines over it and
''' fills ellipses over the panel's keys, reporting hover and selection to the host through
''' Keyscroll, KeySelected and chiudi. inizializza must run first: CaricaIniFile fills
''' PulsDetailsOrig with key centres in percent of the picture and PulsDetails with the pixel
''' rectangles that RedimStruttPuls recomputes on each resize. Entries 1 to VirtualKeyStart are
''' drawn keys; later entries up to NumPulsanti carry only an event and an image and are reached
''' through the grid GridEx1, which a right click shows. Mouse movement, arrow keys and the grid's
''' current row all set the shared field pulsante, which Enter, a left click and a grid double-click
''' then report. All drawing goes through DisegnaImmagine onto CreateGraphics, so it is repeated on
''' every background paint.
''' </summary>
Public Class UcFrontale

#Region "Variabili"

    ''' <summary>
    ''' Gate for the picture's mouse and key handlers; it is False until attiva_pulsanti sets it.
    ''' </summary>
    Private pulsanti_attivi As Boolean
    Private k As Integer
    ''' <summary>
    ''' strX holds the event text read while AllPuls builds its rows.
    ''' </summary>
    Private strX, strY As String

    ''' <summary>
    ''' The panel picture rescaled to the current height by ResizeFront; it is Nothing until the
    ''' first resize succeeds, so earlier draws skip the picture and the labels.
    ''' </summary>
    Private Bm_dest As Bitmap
    ''' <summary>
    ''' Texts of the events, indexed by a key's evento; inizializza replaces this with the list it
    ''' is given.
    ''' </summary>
    Private LocListEv As CollectionRENRILIO

    ''' <summary>
    ''' Layouts of the three text lines: numpos holds the three-character number, rinfpos and
    ''' rsuppos the two text rows; ResizeFront sets position and font, the public setters set the
    ''' text.
    ''' </summary>
    Private numpos As lbldraw
    Private rsuppos As lbldraw
    Private rinfpos As lbldraw

    ''' <summary>
    ''' A plain layout record, not a control: DisegnaImmagine reads Text, Font, Left and Top and
    ''' draws the string itself.
    ''' </summary>
    Private Structure lbldraw
        Dim Top As Integer
        Dim Left As Integer
        Dim Width As Integer
        Dim Height As Integer
        Dim Font As System.Drawing.Font
        Dim Text As String
        Dim Visible As Boolean
    End Structure

    ' A class, not a structure: the keys are held in Collections, and a late-bound write to a
    ' field of an item (PulsDetails(k).selezionato = True) changes the item only if it is a reference.
    Private Class StructPulsDetails
        ''' <summary>
        ''' In PulsDetailsOrig x and y are the key centre in percent of the picture; in PulsDetails
        ''' they are the pixel top-left corner computed by RedimStruttPuls.
        ''' </summary>
        Public x, y As Single
        ''' <summary>
        ''' Size is a zero-based index into SizePuls; W and H are the scaled pixel sizes, filled
        ''' only in PulsDetails.
        ''' </summary>
        Public Size, W, H As Long
        Public img As String
        ''' <summary>
        ''' Event code passed with Keyscroll and KeySelected, used to look up LocListEv and to find
        ''' an entry by event.
        ''' </summary>
        Public evento As Long
        Public Colore As System.Drawing.Color
        ''' <summary>
        ''' Visible fills the key with ColoreAttuale and selezionato fills it with coloresel; both
        ''' take effect only for entries up to VirtualKeyStart.
        ''' </summary>
        Public Visible As Boolean
        Public selezionato As Boolean
        Public Grap As Graphics
    End Class

    ''' <summary>
    ''' Key records as read from the configuration, keyed "1" to "n" in file order; RedimStruttPuls
    ''' reads positions from here, so repeated resizes never compound.
    ''' </summary>
    Private PulsDetailsOrig As New Collection
    ''' <summary>
    ''' Working copy keyed the same way, holding the scaled pixel rectangles and the hover,
    ''' selection and visibility state that drawing and hit testing read.
    ''' </summary>
    Private PulsDetails As New Collection
    ''' <summary>
    ''' Picture width divided by height, used to keep the control's width at Height times this
    ''' value.
    ''' </summary>
    Private proporzioni As Single
    ''' <summary>
    ''' These label positions are percentages of the control's width (x) or height (y), read from
    ''' the Global table.
    ''' </summary>
    Private Numy As Single
    Private Num0x As Single
    Private Num1x As Single
    Private Num2x As Single
    Private Rigax As Single
    Private Riga0y As Single
    Private Riga1y As Single

    ''' <summary>
    ''' Width and height of one key size class in picture pixels; RedimStruttPuls scales them by the
    ''' current width ratio.
    ''' </summary>
    Private Structure StructPulsSize
        Dim W, H As Long
    End Structure

    ''' <summary>
    ''' Size classes in file order, looked up by a key's Size plus one because Collection is
    ''' one-based.
    ''' </summary>
    Private SizePuls As New Collection

    ''' <summary>
    ''' Number of entries listed in the grid when AllPuls is True.
    ''' </summary>
    Private NumPulsanti As Integer
    ''' <summary>
    ''' Count of leading entries that have a position and are drawn and hit-tested; later entries
    ''' have only an event and an image.
    ''' </summary>
    Private VirtualKeyStart As Integer
    ''' <summary>
    ''' False until inizializza runs; the picture's mouse and key handlers and the by-event methods
    ''' return early while it is False.
    ''' </summary>
    Private Inizializzato As Boolean

    Private VisualizzaImmagine As Boolean
    Private TuttiPulsanti As Boolean

    Private fileini As String

    Private TargetTop As Long
    Private Targetleft As Long
    Private Targetheight As Long
    Private Targetwidth As Long
    Private startTop As Long
    Private startLeft As Long
    Private startHeight As Long
    Private startWidth As Long
    Private NumStep As Long
    Private curstep As Long
    Private OrigImageWidth As Long
    Private OrigImageHeight As Long
    ''' <summary>
    ''' Full path of the panel picture; key images are read from a folder beside it named after the
    ''' picture without its extension.
    ''' </summary>
    Private DirPic As String
    Private SceltaEff As Boolean
    Private locEnable As Boolean 'True abilitazione tastiera, false disabilitata

    ''' <summary>
    ''' One-based position in PulsDetails; it is 0 before any choice and -1 after the mouse leaves
    ''' every key, and Enter and left click ignore both values.
    ''' </summary>
    Public pulsante As Integer 'Numero pulsante selezionato
    Public selezionato As Boolean 'indica se pulsante selezionato
    ''' <summary>
    ''' Fill colours loaded from the configuration; ColoreAttuale is the one DisegnaImmagine uses
    ''' for visible keys and CambiaColorePulsante switches it, while coloresel marks the selected
    ''' key.
    ''' </summary>
    Public colorePrem As System.Drawing.Color
    Public coloreRip As System.Drawing.Color
    Public colore2nd As System.Drawing.Color
    Public coloresel As System.Drawing.Color
    Public ColoreAttuale As System.Drawing.Color
    Public CloseEnable As Boolean 'Riguarda il tasto ESC

    Private Const nometabpag As String = "EvAzioni"
    ''' <summary>
    ''' Section passed to LeggiStr for the grid caption, the column header and the suffix of extra
    ''' rows.
    ''' </summary>
    Private Const nometab As String = "PagEvAzioni"

    'Utilizzato per creazione file di posizione
    Private Const CreaPos As Boolean = False

#End Region

#Region "Disegno del controllo"

#Region "Eventi esterni"

    ''' <summary>
    ''' Keyscroll reports the event of a key that became current, KeySelected reports a chosen key
    ''' with state 1, and chiudi asks the host to close on Escape.
    ''' </summary>
    Public Event Keyscroll(ByVal KeyEvent As Long)
    Public Event KeySelected(ByVal KeyEvent As Long, ByVal state As Long)
    Public Event chiudi()

#End Region

#Region "Proprieta"
    ''' <summary>
    ''' Setting goes through Abilitazione, so the control's Enabled and this value stay equal.
    ''' </summary>
    Public Property Enable() As Boolean

        Get
            Return locEnable
        End Get
        Set(ByVal Value As Boolean)
            Abilitazione(Value)
        End Set
    End Property
    ''' <summary>
    ''' Stores the flag, copies it to the three label layouts and redraws at once.
    ''' </summary>
    Public Property ImageVisible() As Boolean

        Get
            Return VisualizzaImmagine
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                VisualizzaImmagine = True
            Else
                VisualizzaImmagine = False
            End If
            rinfpos.Visible = Value
            rsuppos.Visible = Value
            numpos.Visible = Value
            DisegnaImmagine()
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the grid table: True lists every entry up to NumPulsanti, False only the drawn
    ''' keys; row i always stands for PulsDetails entry i + 1, which the grid's current-cell and
    ''' double-click handlers rely on.
    ''' </summary>
    Public Property AllPuls() As Boolean

        Get
            Return TuttiPulsanti
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                TuttiPulsanti = True
            Else
                TuttiPulsanti = False
            End If
            Dim i As Integer, j As Long, lng As String
            Dim elimPuls As Integer
            Dim col As DataRow
            Dim oldIMG As Bitmap
            Dim AppoBitmap As Bitmap
            Dim ee As Exception

            ' Suffix appended to the rows of entries beyond VirtualKeyStart.
            lng = LeggiStr(1003, nometab)

            DTfront.Rows.Clear()
            If TuttiPulsanti = False Then elimPuls = VirtualKeyStart Else elimPuls = NumPulsanti
            For i = 0 To elimPuls - 1
                col = DTfront.NewRow
                col(0) = i.ToString
                ' The first five characters of the event text become the row label; Substring
                ' throws if a text is shorter than five.
                strX = LocListEv(PulsDetails(i + 1).evento)
                If i < VirtualKeyStart Then
                    col(1) = strX.Substring(0, 5)
                Else
                    col(1) = strX.Substring(0, 5) & "  " & lng
                End If
                DTfront.Rows.Add(col)
            Next

            ' Without a picture path the rows are kept but get no images.
            If DirPic Is Nothing Then
                Exit Property
            End If

            ' Entries past VirtualKeyStart all share one bitmap, the image of entry
            ' VirtualKeyStart + 1, loaded once and Nothing if it cannot be read. With DirPic
            ' ending in "PlugFr\front.bmp" and img "k1.png", the file read is
            ' "PlugFr\front\k1.png".
            Try
                AppoBitmap = New Bitmap(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(DirPic), System.IO.Path.GetFileNameWithoutExtension(DirPic), Trim(PulsDetails(VirtualKeyStart + 1).img)))
            Catch ee
                AppoBitmap = Nothing
            End Try
            For i = 0 To elimPuls - 1
                If i < VirtualKeyStart Then
                    ' A drawn key whose image cannot be loaded keeps whatever image its row
                    ' already had.
                    Try
                        RenrilioImageColumn1.RowImage(i) = New Bitmap(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(DirPic), System.IO.Path.GetFileNameWithoutExtension(DirPic), Trim(PulsDetails(i + 1).img)))
                    Catch EX As Exception
                    End Try
                Else
                    RenrilioImageColumn1.RowImage(i) = AppoBitmap
                End If
            Next
        End Set
    End Property
#End Region

#Region "Costruttore"
    ''' <summary>
    ''' Starts uninitialised and enabled, with AllPuls defaulting to every entry.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        LocListEv = New CollectionRENRILIO
        pulsante = 0
        Inizializzato = False
        locEnable = True
        Abilitazione(locEnable)
        CloseEnable = False
        VisualizzaImmagine = False
        TuttiPulsanti = True

        ' Three characters are needed because Numerone0, Numerone1 and Numerone3 index positions 0
        ' to 2.
        numpos.Text = "000"
        rinfpos.Text = "Riga Inf."
        rsuppos.Text = "Riga Sup"
    End Sub
#End Region

    ''' <summary>
    ''' Replaces the default background paint with DisegnaImmagine; the base method is not called,
    ''' so BackColor is not filled here, and drawing errors are swallowed so painting does not
    ''' throw.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Try
            DisegnaImmagine()
        Catch ex As Exception
        End Try
    End Sub

#Region "Metodi pubblici"

    ''' <summary>
    ''' Order matters: the configuration is loaded before the grid texts and key colours because
    ''' CaricaIniFile sets VirtualKeyStart and colorePrem, which InizializzaColoriPulsanti uses;
    ''' only after this do the handlers and lookups act.
    ''' </summary>
    Public Sub inizializza(ByVal nomefileini As String, ByVal lisEventi As CollectionRENRILIO)
        fileini = nomefileini
        LocListEv = lisEventi
        CaricaIniFile(nomefileini)
        GridEx1.CaptionText = LeggiStr(1000, nometab)
        GridEx1.TableStyles(0).GridColumnStyles(2).HeaderText = LeggiStr(1001, nometab)
        InizializzaColoriPulsanti()
        SceltaEff = False
        Inizializzato = True
        Abilitazione(locEnable)
    End Sub

    ''' <summary>
    ''' Resets the current colour to the configured pressed colour and copies it onto every drawn
    ''' key.
    ''' </summary>
    Public Sub InizializzaColoriPulsanti()
        ColoreAttuale = colorePrem
        CambiaColorePulsColor(colorePrem)

    End Sub

    Public Sub Redraw()
        DisegnaImmagine()
    End Sub

    ''' <summary>
    ''' Enables or disables the picture's mouse and keyboard reactions; nothing is redrawn.
    ''' </summary>
    Public Sub attiva_pulsanti(ByVal Valore As Boolean)
        pulsanti_attivi = Valore

    End Sub

    ''' <summary>
    ''' Any value other than the three listed leaves localcolor at its default, Color.Empty.
    ''' </summary>
    Public Sub CambiaColorePulsante(ByVal tipopuls As PulsantiAttivi)
        'Gestione variazione colore pulsanti
        Dim localcolor As Color
        Select Case tipopuls
            Case PulsantiAttivi.Premuti
                localcolor = colorePrem
            Case PulsantiAttivi.Ripetuti
                localcolor = coloreRip
            Case PulsantiAttivi.SecondFnc
                localcolor = colore2nd
        End Select
        ColoreAttuale = localcolor
        CambiaColorePulsColor(ColoreAttuale)
    End Sub

    ''' <summary>
    ''' Stores the colour on entries 1 to VirtualKeyStart of both collections; nothing is redrawn,
    ''' and DisegnaImmagine fills keys with ColoreAttuale rather than this per-key colour.
    ''' </summary>
    Public Sub CambiaColorePulsColor(ByVal Colore As System.Drawing.Color)
        Dim k As Integer
        Dim newPulsante As StructPulsDetails
        For k = 1 To VirtualKeyStart
            newPulsante = PulsDetailsOrig.Item(k)
            newPulsante.Colore = Colore
            ' Remove then Add with Before := k puts the record back at position k, since after the
            ' removal the former k + 1 entry sits at k; the string key keeps lookups by key
            ' working.
            PulsDetailsOrig.Remove(k.ToString)
            PulsDetailsOrig.Add(newPulsante, k.ToString, k, Nothing)
            newPulsante = PulsDetails.Item(k)
            newPulsante.Colore = Colore
            PulsDetails.Remove(k.ToString)
            PulsDetails.Add(newPulsante, k.ToString, k, Nothing)
        Next

    End Sub

    ''' <summary>
    ''' Hides every entry, clears both text lines, then sets the lower line to "Cerca/Visualizza"
    ''' when there are entries beyond VirtualKeyStart, and refreshes the grid fonts; the picture is
    ''' not redrawn.
    ''' </summary>
    Public Sub DeselezionaPulsanti()
        Dim k As Integer
        For k = 0 To NumPulsanti - 1
            Try
                PulsDetails(k + 1).Visible = False
            Catch

            End Try
        Next
        Riga0("")
        Riga1("")
        ' Every pass writes the same text, so only whether the loop runs at all matters.
        For k = VirtualKeyStart To NumPulsanti - 1 'premo i pulsanti funzione
            Riga0("Cerca/Visualizza")
        Next

        AggiornaTabellaAllPuls()

    End Sub

    ''' <summary>
    ''' Clears selezionato on the drawn keys only; the caller must redraw.
    ''' </summary>
    Public Sub DeselezionaPulsanteSelezionato()
        Dim k As Integer
        For k = 1 To VirtualKeyStart
            If PulsDetails(k).selezionato = True Then
                Try
                    PulsDetails(k).selezionato = False
                Catch

                End Try
            End If
        Next

    End Sub

    ''' <summary>
    ''' Riga0 writes rinfpos and Riga1 writes rsuppos; the text appears at the next DisegnaImmagine.
    ''' </summary>
    Public Sub Riga0(ByVal stringa As String)
        rinfpos.Text = stringa
    End Sub

    Public Sub Riga1(ByVal stringa As String)
        rsuppos.Text = stringa
    End Sub

    ''' <summary>
    ''' Replaces the middle character with the first character of stringa, e.g. "000" with "5" gives
    ''' "050"; stringa must not be empty and nothing is redrawn.
    ''' </summary>
    Public Sub Numerone0(ByVal stringa As String)
        numpos.Text = numpos.Text(0).ToString + stringa(0).ToString + numpos.Text(2).ToString
    End Sub

    ''' <summary>
    ''' Replaces the last character: "050" with "7" gives "057".
    ''' </summary>
    Public Sub Numerone1(ByVal stringa As String)
        numpos.Text = numpos.Text(0).ToString + numpos.Text(1).ToString + stringa(0).ToString
    End Sub

    ''' <summary>
    ''' Replaces the first character: "057" with "1" gives "157".
    ''' </summary>
    Public Sub Numerone3(ByVal stringa As String)
        numpos.Text = stringa(0).ToString + numpos.Text(1).ToString + numpos.Text(2).ToString
    End Sub

    ''' <summary>
    ''' Sets Visible in both collections for the first entry whose evento matches; later entries
    ''' with the same event are left alone, and nothing is redrawn.
    ''' </summary>
    Public Sub VisualizzaPulsanteDaEvento(ByVal evento As Integer, ByVal stato As Boolean)
        Dim j As Integer
        Dim eventoPuls As Long
        If Not Inizializzato Then Exit Sub

        For j = 0 To PulsDetails.Count - 1
            Try
                eventoPuls = PulsDetails(j + 1).evento
            Catch

            End Try

            If eventoPuls = evento Then
                Try
                    ' The lower-case member name works because the access is late bound and Visual
                    ' Basic resolves member names without regard to case.
                    PulsDetails(j + 1).visible = stato
                Catch

                End Try
                Try
                    PulsDetailsOrig(j + 1).visible = stato
                Catch

                End Try

                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shows the grid rows of visible entries in bold and the others in the grid font; row l
    ''' matches entry l + 1 as built by AllPuls.
    ''' </summary>
    Public Sub AggiornaTabellaAllPuls()
        Dim l As Integer
        Dim fontBoldItalic As New Font(GridEx1.Font, FontStyle.Bold)
        For l = 0 To NumPulsanti - 1
            If PulsDetails(l + 1).visible = True Then
                RenrilioNoEditTextBoxColumn2.FontCell(l) = fontBoldItalic
            Else
                RenrilioNoEditTextBoxColumn2.FontCell(l) = GridEx1.Font
            End If
        Next
    End Sub

    ''' <summary>
    ''' Marks the first entry with this event as selected, makes it current and redraws; other
    ''' entries keep their selection.
    ''' </summary>
    Public Sub SelezionaPulsanteDaEventoEVisualizza(ByVal evento As Integer, ByVal stato As Boolean)
        Dim k As Integer
        Dim ee, eee As Exception
        If Not Inizializzato Then Exit Sub

        For k = 1 To PulsDetails.Count
            If PulsDetails(k).evento = evento Then
                Try
                    PulsDetails(k).selezionato = stato
                Catch ee
                End Try
                Try
                    PulsDetailsOrig(k).selezionato = stato
                Catch eee
                End Try
                pulsante = k
                DisegnaImmagine()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns a new bitmap loaded from the entry's image path, which the caller then owns; it
    ''' returns Nothing when not initialised or when no entry matches, and a missing file throws.
    ''' </summary>
    Public Function RitornaImmagineDaEvento(ByVal evento As Integer) As Bitmap
        Dim k As Integer
        Dim returnBitmap As Bitmap

        If Inizializzato Then
            For k = 1 To PulsDetails.Count
                If PulsDetails(k).evento = evento Then
                    Return New Bitmap(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(DirPic), System.IO.Path.GetFileNameWithoutExtension(DirPic), Trim(PulsDetails(k).img)))
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Builds the same path as RitornaImmagineDaEvento without loading it; Nothing when not
    ''' initialised or when no entry matches.
    ''' </summary>
    Public Function RitornaPercorsoImmagineDaEvento(ByVal evento As Integer) As String
        Dim k As Integer
        Dim localpath As String
        If Inizializzato Then
            For k = 1 To PulsDetails.Count
                If PulsDetails(k).evento = evento Then
                    Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(DirPic), System.IO.Path.GetFileNameWithoutExtension(DirPic), Trim(PulsDetails(k).img))
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Setting Height also raises Resize, which runs ResizeFront; the width then follows from the
    ''' picture proportions.
    ''' </summary>
    Public Sub CambiaDimensione(ByVal altezza As Integer)
        Me.Height = altezza
        ResizeFront()
    End Sub

#End Region

#Region "Metodi privati"

    Private Sub Abilitazione(ByVal stato As Boolean)
        Me.Enabled = stato
        locEnable = stato
    End Sub

    ''' <summary>
    ''' Draws on a Graphics from CreateGraphics rather than from PaintEventArgs, so nothing is
    ''' retained and the drawing must be repeated after each paint; each pen and brush created here
    ''' is disposed at the end.
    ''' </summary>
    Private Sub DisegnaImmagine()
        Dim k As Long
        Dim porr As New Pen(Color.Red, 3)
        Dim PennaEsterno As New Pen(Color.Aqua, 3)
        Dim app As New Rectangle()
        Dim bsp As New SolidBrush(ColoreAttuale)
        Dim bspsel As New SolidBrush(coloresel)
        ' Text colour is black at alpha 150, so the picture shows through the labels.
        Dim brushoscura As New SolidBrush(Color.FromArgb(150, 0, 0, 0))
        Dim penBg As Pen
        Dim g As Graphics = Nothing

        Static BackOldRenrilio As Boolean = False

        penBg = New Pen(SystemColors.Control, 1)

        Me.SuspendLayout()
        ' The picture and labels have their own Try, so a missing Bm_dest skips them while the
        ' keys below are still drawn.
        Try
            g = Me.CreateGraphics
            g.DrawRectangle(penBg, 0, 0, Me.Width, Me.Height)

            g.DrawImage(Bm_dest, 0, 0)
            g.DrawString(numpos.Text, numpos.Font, brushoscura, numpos.Left, numpos.Top)
            g.DrawString(rinfpos.Text, rinfpos.Font, brushoscura, rinfpos.Left, rinfpos.Top)
            g.DrawString(rsuppos.Text, rsuppos.Font, brushoscura, rsuppos.Left, rsuppos.Top)
        Catch ex As Exception
        End Try

        Try
            ' Each drawn key that is visible or selected gets an ellipse over its scaled
            ' rectangle, and selection takes precedence with coloresel.
            For k = 1 To VirtualKeyStart
                If PulsDetails(k).Visible = True Or PulsDetails(k).selezionato = True Then
                    app.Width = PulsDetails(k).W
                    app.Height = PulsDetails(k).H
                    app.X = PulsDetails(k).x
                    app.Y = PulsDetails(k).y

                    If PulsDetails(k).selezionato = True Then
                        g.FillEllipse(bspsel, app)
                    Else
                        g.FillEllipse(bsp, app)
                    End If
                End If
            Next
            'Disegno il bordo colorato
            If Me.Focused Then
                ' A 3-pixel red frame along all four edges marks that the control has focus.
                Dim borderweight As Integer = 3
                Dim bspBorder As New SolidBrush(Color.Red)
                Dim Rect As Rectangle = New Rectangle(0, 0, Me.Width, borderweight)

                g.FillRectangle(bspBorder, Rect)

                Rect = New Rectangle(Me.Width - borderweight, 0, borderweight, Me.Height)
                g.FillRectangle(bspBorder, Rect)


                Rect = New Rectangle(0, Me.Height - borderweight, Me.Width, borderweight)
                g.FillRectangle(bspBorder, Rect)

                Rect = New Rectangle(0, 0, borderweight, Me.Height)
                g.FillRectangle(bspBorder, Rect)

                bspBorder.Dispose()
            End If

        Catch ex As Exception
        End Try

        If g IsNot Nothing Then g.Dispose()
        porr.Dispose()
        PennaEsterno.Dispose()
        bsp.Dispose()
        bspsel.Dispose()
        brushoscura.Dispose()
        penBg.Dispose()
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Grid row r makes entry r + 1 current and reports its event with Keyscroll; the row is then
    ''' selected so it stays highlighted.
    ''' </summary>
    Private Sub GridEx1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEx1.CurrentCellChanged
        pulsante = GridEx1.CurrentCell.RowNumber + 1
        RaiseEvent Keyscroll(PulsDetails(pulsante).evento)
        GridEx1.Select(pulsante - 1)

    End Sub

    ''' <summary>
    ''' Reads a configuration through ClsCfg into a DataSet with tables Global, SizePuls and Key,
    ''' each read from row 0; if it cannot be opened nothing is changed.
    ''' </summary>
    Private Sub CaricaIniFile(ByVal nomefile As String)
        Dim k As Integer, i As Integer
        Dim Puls() As String
        Dim stringa As String

        Dim lbb As New ClsCfg
        Dim dsb As New DataSet
        Dim dt As DataTable
        Dim dt1, dt2 As DataTable

        If Not (lbb.ApriDB(nomefile, dsb)) Then

            Exit Sub
        End If
        With dsb
            dt = .Tables("Global")
            dt1 = .Tables("SizePuls")
            dt2 = .Tables("Key")
        End With

        VirtualKeyStart = dt.Rows(0).Item("VirtualKeyStart")

        ' All three collections are emptied first so a second load replaces rather than appends.
        While SizePuls.Count <> 0
            SizePuls.Remove(1)
        End While
        While PulsDetailsOrig.Count <> 0
            PulsDetailsOrig.Remove(1)
        End While
        While PulsDetails.Count <> 0
            PulsDetails.Remove(1)
        End While
        'Carico lista dei size uguali per tutti i pulsanti
        For i = 0 To dt1.Columns.Count - 1
            ' Each column of SizePuls holds "W;H"; the first empty column ends the list.
            stringa = dt1.Rows(0).Item(i)
            If stringa = "" Then Exit For
            Puls = Split(stringa, ";")
            Dim SizeP As StructPulsSize
            SizeP.W = Puls(0)
            SizeP.H = Puls(1)
            SizePuls.Add(SizeP)
        Next

        'Leggiamo i pulsanti da attivare come immagine
        For i = 0 To dt2.Columns.Count - 1
            ' Each Key column is one entry and the first empty column ends the list, so entry
            ' numbers follow column order.
            stringa = dt2.Rows(0).Item(i)
            If stringa = "" Then Exit For
            Puls = Split(stringa, ";")
            'Le prime VirtualKeyStart righe della tabella corrispondono
            'alle icone da visualizzare
            Dim ButOneMemb As New StructPulsDetails
            Dim ButOneMembOrig As New StructPulsDetails
            'Leggo le immagini dei pulsanti numerici e delle funzioni
            If i < VirtualKeyStart Then
                ' Drawn keys are "x;y;size;event;image" with x and y in percent; if the size field
                ' is missing or not numeric, Size stays 0 and the key uses the first size class.
                Try
                    ButOneMemb.Size = Puls(2)
                Catch
                End Try
                ButOneMemb.x = CSng(AdattaDecimaliInStringa(Puls(0)))
                ButOneMemb.y = CSng(AdattaDecimaliInStringa(Puls(1)))
                ButOneMemb.selezionato = False
                'Mi serve l'originale
                Try
                    ButOneMembOrig.Size = Puls(2)
                Catch
                End Try
                ButOneMembOrig.x = CSng(AdattaDecimaliInStringa(Puls(0)))
                ButOneMembOrig.y = CSng(AdattaDecimaliInStringa(Puls(1)))
                ButOneMembOrig.selezionato = False
                ButOneMemb.img = Puls(4)
                ButOneMemb.evento = Trim(Puls(3))
            Else
                'Le ultime NumPul-virtualkeystart+7 righe invece
                'servono per leggere il tipo di evento
                ButOneMemb.img = Puls(1)
                ' Other entries are "event;image".
                ButOneMemb.evento = Trim(Puls(0))
            End If
            ButOneMembOrig.img = ButOneMemb.img
            ButOneMembOrig.evento = ButOneMemb.evento
            ' Two separate objects with equal values are stored, so later changes to PulsDetails
            ' leave the percent positions in PulsDetailsOrig intact.
            PulsDetailsOrig.Add(ButOneMemb, (i + 1).ToString, Nothing, Nothing)
            PulsDetails.Add(ButOneMembOrig, (i + 1).ToString, Nothing, Nothing)
        Next
        'Lettura dati variabili vari (tipo e altezza e numero pulsanti nella vista ecc..)
        DirPic = (DirCorrente & "PlugFr\" & dt.Rows(0).Item("Image").ToString.Trim).Replace("\", IO.Path.DirectorySeparatorChar)
        OrigImageWidth = GetImageWidth(DirPic)
        OrigImageHeight = GetImageHeight(DirPic)

        ' An 800 by 400 picture gives 2, so a control 200 high becomes 400 wide.
        proporzioni = OrigImageWidth / OrigImageHeight
        Me.Width = Me.Height * proporzioni
        'Lettura dati variabili vari (tipo e altezza e num.pulsanti nella vista ecc..)
        NumPulsanti = dt.Rows(0).Item("NumPulsanti")
        Num0x = CSng(AdattaDecimaliInStringa(dt.Rows(0).Item("Num0x")))
        Numy = CSng(AdattaDecimaliInStringa(dt.Rows(0).Item("Numy")))
        Rigax = CSng(AdattaDecimaliInStringa(dt.Rows(0).Item("Rigax")))
        Riga0y = CSng(AdattaDecimaliInStringa(dt.Rows(0).Item("Riga0y")))
        Riga1y = CSng(AdattaDecimaliInStringa(dt.Rows(0).Item("Riga1y")))
        ' Colours are "A,R,G,B" strings passed to Color.FromArgb in alpha, red, green, blue order.
        Dim colore() As String = Split(dt.Rows(0).Item("ColorBk"), ",")
        Me.BackColor = Color.FromArgb(colore(0), colore(1), colore(2), colore(3))
        colore = Split(dt.Rows(0).Item("ColorSelectPrem"), ",")
        colorePrem = Color.FromArgb(CByte(colore(0)), CByte(colore(1)), CByte(colore(2)), CByte(colore(3)))
        colore = Split(dt.Rows(0).Item("ColorSelectRip"), ",")
        coloreRip = Color.FromArgb(colore(0), colore(1), colore(2), colore(3))
        colore = Split(dt.Rows(0).Item("ColorSelect2nd"), ",")
        colore2nd = Color.FromArgb(colore(0), colore(1), colore(2), colore(3))
        colore = Split(dt.Rows(0).Item("ColorSelectSel"), ",")
        coloresel = Color.FromArgb(colore(0), colore(1), colore(2), colore(3))

        ' Key rectangles are computed now for the size just set.
        RedimStruttPuls()

    End Sub

    ''' <summary>
    ''' Parses "int.frac" without culture: "12.05" gives 5 / 10^2 = 0.05 plus 12, i.e. 12.05.
    ''' </summary>
    Private Function ConvertiInSingle(ByVal stringa As String) As Single
        Dim risSeparato() As String
        Dim risultato As Single
        risSeparato = stringa.Split(".")
        If risSeparato.Length > 1 Then risultato = CType(risSeparato(1), Double) / (10 ^ risSeparato(1).Length)
        risultato += risSeparato(0)
        Return risultato

    End Function

    ''' <summary>
    ''' With the grid hidden and input enabled, a left click reports the current key with
    ''' KeySelected and a right click shows the grid; while the grid is visible, clicks on the
    ''' picture do nothing.
    ''' </summary>
    Private Sub UcFrontale00_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If Not Inizializzato Then Exit Sub

        If GridEx1.Visible = False Then
            If pulsanti_attivi Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If pulsante > 0 Then
                        RaiseEvent KeySelected(PulsDetails(pulsante).evento, 1)
                    End If

                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                    GridEx1.Visible = True
                    GridEx1.Focus()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hit-tests the pointer against the drawn keys, makes the first key containing it current and
    ''' selected, and deselects the keys it is outside.
    ''' </summary>
    Private Sub UcFrontale00_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Dim locx, locy, s, rilev As String

        Static prec As Long = -1
        Static Oldv As Long
        Static TooInside As Boolean

        If Not Inizializzato Then Exit Sub

        ' Re-entry guard: while a call is running, for example inside the host's Keyscroll
        ' handler, nested move events are dropped.
        If TooInside = True Then
            Exit Sub
        End If

        TooInside = True

        If pulsanti_attivi Then
            ' Taking focus lets the KeyDown and KeyUp handlers receive Enter and the arrow keys.
            Me.Focus()
            Dim trovato As Boolean = False
            Dim textrov As Integer
            Dim h As Integer
            Dim kk As Long = -1
            pulsante = -1

            textrov = VirtualKeyStart
            For h = 1 To textrov
                ' The bounds are strict, so a point exactly on an edge is outside the key.
                If (e.X > PulsDetails(h).x And e.X < PulsDetails(h).x + PulsDetails(h).W) Then
                    If (e.Y > PulsDetails(h).y And e.Y < PulsDetails(h).y + PulsDetails(h).H) Then
                        If trovato = False Then 'utile perchè comunque la posizione sarà quella del pulsante con numero minore
                            trovato = True
                            pulsante = h 'qui impostiamo il contatore comune

                            ' Keyscroll fires only when the hovered event differs from the last
                            ' one reported, not on every move within a key.
                            If Oldv <> PulsDetails(pulsante).evento Then
                                'Richiamo evento Keyscroll dal padre
                                Oldv = PulsDetails(pulsante).evento
                                RaiseEvent Keyscroll(PulsDetails(pulsante).evento)

                            End If
                            Try
                                PulsDetails(h).selezionato = True
                            Catch
                            End Try

                            kk = h
                        End If
                    Else
                        Try
                            PulsDetails(h).selezionato = False
                        Catch
                        End Try

                    End If
                Else
                    Try
                        PulsDetails(h).selezionato = False
                    Catch
                    End Try

                End If
            Next
            'Tutto deselezionato
            If trovato = False Then
                ' Oldv is set to a fixed value so the next key entered is reported again unless
                ' its event equals that value.
                Oldv = 65535

            End If
            ' The picture is redrawn only when a different key becomes hovered; leaving all keys
            ' changes the selection state without a redraw.
            If prec <> kk And kk <> -1 Then
                prec = kk
                DisegnaImmagine()

            End If
        End If
        TooInside = False
    End Sub

    ''' <summary>
    ''' A right click on the grid hides it again.
    ''' </summary>
    Private Sub GridEx1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEx1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            GridEx1.Visible = False
        End If

    End Sub

    Private Sub UcFrontale00_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResizeFront()

    End Sub

    ''' <summary>
    ''' Enter reports the current key with KeySelected, like a left click.
    ''' </summary>
    Private Sub UcFrontale00_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If Not Inizializzato Then
            Exit Sub
        End If

        If pulsanti_attivi Then
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Enter
                    If pulsante > 0 Then
                        RaiseEvent KeySelected(PulsDetails(pulsante).evento, 1)
                    End If
            End Select
        End If

    End Sub

    Private Sub UcFrontale00_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' This is a static separate from Oldv in MouseMove, so mouse and arrow keys each suppress
        ' repeated reports on their own.
        Static PulsPrecKeyScroll As Long 'Ha valore uguale a Oldv del MouseMove
        If Not Inizializzato Then
            Exit Sub
        End If

        If pulsanti_attivi Then
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape
                    If CloseEnable Then
                        RaiseEvent chiudi()
                    End If
                ' Down moves to the next drawn key, starting at 1 when none is current, and stops
                ' at VirtualKeyStart.
                Case Windows.Forms.Keys.Down 'Freccia giù
                    If pulsante >= VirtualKeyStart Then
                        Exit Sub
                    Else
                        If pulsante = -1 Then pulsante = 0
                        pulsante += 1
                    End If
                    If PulsPrecKeyScroll <> PulsDetails(pulsante).evento Then
                        PulsPrecKeyScroll = PulsDetails(pulsante).evento
                        RaiseEvent Keyscroll(PulsDetails(pulsante).evento)
                    End If
                    DeselezionaPulsanteSelezionato()
                    Try
                        PulsDetails(pulsante).selezionato = True
                    Catch
                    End Try
                    DisegnaImmagine()
                ' Up moves to the previous key, stays at 1 when already there, and does nothing
                ' with no current key. For example, pulsante 3 becomes 2, while pulsante 1 is
                ' raised to 2 and lowered back to 1.
                Case Windows.Forms.Keys.Up 'Freccia su
                    If pulsante <> 0 And pulsante <> -1 Then

                        If pulsante < 2 Then 'BUG 955-Impossibile andare su un pulsante dalla posizione 1
                            pulsante = 2
                        End If
                        pulsante -= 1
                        If PulsPrecKeyScroll <> PulsDetails(pulsante).evento Then
                            PulsPrecKeyScroll = PulsDetails(pulsante).evento
                            RaiseEvent Keyscroll(PulsDetails(pulsante).evento)
                        End If
                        DeselezionaPulsanteSelezionato()
                        Try
                            PulsDetails(pulsante).selezionato = True
                        Catch
                        End Try
                        DisegnaImmagine()
                    End If
            End Select
        End If
    End Sub

#Region "Ridimensionamento Canvas"

    ''' <summary>
    ''' Rebuilds everything that depends on size: the scaled picture, the width, the label positions
    ''' and fonts, and the key rectangles.
    ''' </summary>
    Private Sub ResizeFront()
        Try
            Dim rapp As Single

            If DirPic Is Nothing Then
                Exit Sub
            End If
            ' Copying into a new Bitmap and disposing the Image releases the file, which
            ' Image.FromFile keeps open while the image lives.
            Dim fileIMG As Image = Image.FromFile(DirPic)
            Dim oldIMG As New Bitmap(fileIMG)
            fileIMG.Dispose()
            Dim fondino As New Pen(Color.White)
            Me.CreateGraphics.DrawRectangle(fondino, 0, 0, Me.Width, Me.Height)

            ' rapp scales the original picture to the control's height, e.g. a 400-pixel-high
            ' picture in a 200-pixel control gives 0.5.
            rapp = Me.Height / oldIMG.Height

            ' Bm_dest deve sempre essere ricreato quando la localita viene cambiata altrimenti e' come per un form, tenderebbe a ridursi.
            Bm_dest = New Bitmap(oldIMG, oldIMG.Width * rapp, oldIMG.Height * rapp)
            oldIMG.Dispose()
            ' Setting Width raises Resize and re-enters ResizeFront; with the height unchanged,
            ' the nested call sets the same width, so no further Resize follows.
            Me.Width = Me.Height * proporzioni

            'NUMERO 1
            numpos.Left = Num0x * Me.Width / 100 'BUG 573-Testo 7 segm. Carello-RadCodeStyle
            ' Positions are percentages of the current size, and the number gets an extra 10
            ' pixels downward.
            numpos.Top = Numy * Me.Height / 100 + 10
            'LINEA SOPRA
            rsuppos.Left = Rigax * Me.Width / 100 'BUG 573-Testo 7 segm. Carello-RadCodeStyle
            rsuppos.Top = Riga0y * Me.Height / 100
            rinfpos.Left = rsuppos.Left
            rinfpos.Top = (Riga1y * Me.Height / 100)

            ' Fonts scale with the width over the original picture width: an 800-wide picture
            ' shown 400 wide gives prop 0.5, so 6-point and 5-point fonts.
            Dim prop As Single = Me.Width / OrigImageWidth
            Dim fontbig As New Font("Courier New", 12 * prop, FontStyle.Bold)
            Dim fontmed As New Font("Courier New", 10 * prop)
            numpos.Font = fontbig
            rinfpos.Font = fontmed
            rsuppos.Font = fontmed
            Redraw()

            ' Key rectangles are recomputed from the original percentages and then drawn.
            RedimStruttPuls()
            DisegnaImmagine()

        Catch EX As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lets CSng, which follows the current culture, read configuration numbers written with a dot:
    ''' in a culture with a comma separator, "12.5" becomes "12,5".
    ''' </summary>
    Private Function AdattaDecimaliInStringa(ByVal s As String) As String
        Dim puls As StructPulsDetails
        puls = New StructPulsDetails

        If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator <> "." Then
            s = s.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        End If

        Return (s)
    End Function

    ''' <summary>
    ''' For each drawn key, the size is its size class scaled by Width / OrigImageWidth, and the
    ''' position is its percent centre on the control minus half that size. Width 400 of an 800-wide
    ''' picture gives 0.5, so class 40 by 30 becomes 20 by 15, and a centre at 50% gives x = 200 −
    ''' 10 = 190.
    ''' </summary>
    Private Sub RedimStruttPuls()
        Dim k As Integer
        Dim rapp As Single

        rapp = Me.Width / OrigImageWidth
        For k = 1 To VirtualKeyStart
            Dim tforPuls As StructPulsDetails
            tforPuls = PulsDetails(k)
            tforPuls.W = SizePuls(tforPuls.Size + 1).W * rapp
            tforPuls.H = SizePuls(tforPuls.Size + 1).H * rapp
            tforPuls.x = (PulsDetailsOrig(k).x * Me.Width) / 100 - (tforPuls.W / 2)
            tforPuls.y = (PulsDetailsOrig(k).y * Me.Height) / 100 - (tforPuls.H / 2)
            ' Re-adding with Before := k keeps the entry at position k, as in
            ' CambiaColorePulsColor.
            PulsDetails.Remove(k.ToString)
            PulsDetails.Add(tforPuls, k.ToString, k, Nothing)
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Reports the double-clicked row's entry with KeySelected; unlike clicks on the picture, this
    ''' works for every listed entry and ignores pulsanti_attivi.
    ''' </summary>
    Private Sub GridEx1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEx1.DoubleClick
        pulsante = GridEx1.CurrentCell.RowNumber + 1
        RaiseEvent KeySelected(PulsDetails(pulsante).evento, 1)

    End Sub

#End Region

#End Region

End Class
