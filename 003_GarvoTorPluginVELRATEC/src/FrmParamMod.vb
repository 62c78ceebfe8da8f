''' <summary>
''' Form that edits five fields of a StrSingle record through combo boxes. inizializza stores the
''' record and the MDI parent, then loads captions and combo items from the "PagParamMod" string
''' table. It then calls Aggiorna, which selects each combo's entry from the record's current
''' values. Each SelectedIndexChanged handler writes the chosen index, scaled only for the encoder,
''' straight back into the record. inizializza must run before any other member, because localstrutt
''' and FrmPadre are set only there.
''' </summary>
Public Class FrmParamMod
   Inherits System.Windows.Forms.Form
   ''' <summary>
   ''' String table section used by every LeggiStr call for captions and combo item text.
   ''' </summary>
   Private Const nometabpag As String = "PagParamMod"

#Region " Windows Form Designer generated code "

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      GestForm.AggiungiFormDaLista(Me)
   End Sub


#End Region

   ''' <summary>
   ''' Assigned only in inizializza; every combo handler writes into it, so a selection is stored as
   ''' soon as it changes.
   ''' </summary>
   Private localstrutt As StrSingle

   ' Dichiarazioni delle variabili locali per le tabelle

   Private TabellaVoxOff() As String = New String() {"1.2", "1.3", "1.5", "1.6", "1.8", "2", "2.3", "2.5", "2.8", "3", "3.5", "4", "4.5", "5", "5.5", "6", "7", "7.5", "8.5", "9.5", "11", "12", "13.5", "15", "17", "19", "21", "24", "26.5"}
   Private TabellaVoxOn() As String = New String() {"0.55", "0.6", "0.65", "0.7", "0.75", "0.8", "0.9", "1", "1.1", "1.2", "1.35", "1.5", "1.6", "1.8", "2", "2.3", "2.5", "2.8", "3.2", "3.5", "4", "4.5", "5", "<3KHz", "<3KHz", "<3KHz", "<3KHz", "<3KHz", "<3KHz"}
   Private TabellaSenzaFront() As String = New String() {"14", "15", "17.5", "19", "21", "24", "27", "30", "33", "38", "42", "47", "52", "58", "65", "73", "82", "92", "102", "115", "130", "145", "160", "180", "200", "230", "250", "290", "320"}

   ' FINE Dichiarazioni TABELLE

   Private AbilitaRedim As Boolean

   ''' <summary>
   ''' Declared as Object, so RisettaFuoco is resolved at run time on whatever MdiParent was when
   ''' inizializza ran.
   ''' </summary>
   Private FrmPadre As Object
   Public GiaAttivato As Boolean

#Region "Gestione dei tasti sul form"

   ''' <summary>
   ''' Escape only calls RisettaFuoco on the parent, so selections already written into localstrutt
   ''' by the combo handlers stay there.
   ''' </summary>
   Private Sub FrmParamMod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      If e.KeyCode = Keys.Escape Then 'Escape: esco senza salvare
         FrmPadre.RisettaFuoco()
      Else
         e.Handled = False
      End If

   End Sub
   Private Sub FrmParamMod_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
      If e.KeyCode = Keys.F1 Then

      End If
   End Sub

#End Region


   ''' <summary>
   ''' Order matters: captions and combo items are filled first, then Aggiorna selects entries, and
   ''' only then are the hidden panels shown.
   ''' </summary>
   Public Sub inizializza(ByVal struttsingle As StrSingle)

      Try

         ' Salvo l'indirizzo della struttura originaria (e modificabile)
         localstrutt = struttsingle

         ' Imposto il Parent come Form madre
         FrmPadre = Me.MdiParent

         ' Hides Frame2, Frame4 and the legend while they are filled; Frame2 and Frame4 are shown
         ' again just below and the legend at the end.
         impostazioni()
         Me.Text = LeggiStr(0, nometabpag)


         Me.SSTab1.Visible = False
         Me.SSTab1.TabPages(0).Text = LeggiStr(1, nometabpag)

         Me.Frame2.Visible = True

         Me.Frame4.Visible = True

         Me.Frame4.Text = LeggiStr(7, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.FrameSmall, Frame4)
         Me.LblCan.Text = LeggiStr(5, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, Me.LblCan)

         Me.Label1.Text = LeggiStr(500, nometabpag)
         Me.Label2.Text = LeggiStr(501, nometabpag)


         Me.LblEncAnal.Text = LeggiStr(12, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, Me.LblEncAnal)

         CmbEncAnal.Items.Clear()
         ' Gives 51 items (0, 100 … 5000), so item index times 100 equals the encoder value.
         RiempiCombo(CmbEncAnal, 0, 5000)

         Me.LblEncSub.Text = LeggiStr(13, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, Me.LblEncSub)

         CmbEncSub.Items.Clear()
         RiempiCombo2(CmbEncSub)

         Me.LblModFon.Text = LeggiStr(10, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, Me.LblModFon)

         CmbModFon.Items.Clear()
         RiempiCombodaDb(CmbModFon, 50, 51)

         Me.LblModModem.Text = LeggiStr(11, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, Me.LblModModem)

         CmbModModem.Items.Clear()
         RiempiCombodaDb(CmbModModem, 50, 51)

         Me.LblSenMic.Text = LeggiStr(14, nometabpag)
         AssegnaProprietaFont(Program.FontSizeColor.LabelSmall, Me.LblSenMic)

         CmbTab.Items.Clear()
         RiempiCombo3(CmbTab, 0, 28)

         ImpostaStileLegenda(Me.RichTextBox1, leggistr(8, nometabpag), _
            Leggistr(100, nometabpag) & vbCrLf & _
            Leggistr(101, nometabpag) & vbCrLf & _
            Leggistr(102, nometabpag) & vbCrLf & _
            Leggistr(103, nometabpag) & vbCrLf & _
            Leggistr(104, nometabpag) & vbCrLf & _
            Leggistr(105, nometabpag))

         AssegnaHelp(Me, Me.HelpProvider1, "ParamMod.htm")

         ' Must come after the combos are filled, or setting SelectedIndex would be out of range.
         Aggiorna()
         Me.SSTab1.Visible = True
         Me.RichTextBox1.Visible = True

      Catch ex As Exception
         ControllaErrori("Sub inizializza of Form FrmParamMod")
      End Try

   End Sub

   Public Sub Aggiorna()


      AggiornaPagina()


   End Sub

   Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)

   End Sub


   Public Sub AggiornaPagina()

      CmbModFon.SelectedIndex = localstrutt.tipo_mod_fonia.Value
      CmbModModem.SelectedIndex = localstrutt.tipo_mod_modem.Value
      ' Converts the stored value to an item index: 2340 gives 23.4, which rounds to 23 ("2300
      ' 1150"). Math.Round rounds halves to even, so 250 gives index 2. Selecting the index fires
      ' the handler, which writes back 2300 or 200.
      CmbEncAnal.SelectedIndex = Math.Round(localstrutt.deviazione_encoder.value / 100)
      ' The stored value is the item index, not a deviation: index 1 means 100 and index 2 means
      ' 150.
      CmbEncSub.SelectedIndex = localstrutt.deviazione_subtono.value
      ' CmbTab lists the tables in reverse order, so the stored index 0 selects table row 28.
      CmbTab.SelectedIndex = localstrutt.sensibilita.Value

   End Sub

   Public Sub RiempiCombo(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
      Dim i As Integer

      combo.Items.Clear()
      For i = ValMin To ValMax Step 100

         ' Each item shows i and half of i, each padded to 4 characters; for example 300 is shown
         ' beside 150.
         combo.Items.Add(AdattaLunghezzaStringa(i, 4, " ") & "     " & AdattaLunghezzaStringa(i / 2, 4, " "))
      Next i

   End Sub

   Public Sub RiempiCombo2(ByRef combo As ComboBox)
      Dim i As Integer
      combo.Items.Clear()
      ' Index 0 is a fixed "0" row. Index k≥1 shows 100+50·(k−1), so 1000 is index 19 and the list
      ' has 20 items.
      combo.Items.Add(AdattaLunghezzaStringa("0", 4, " ") & "     " & AdattaLunghezzaStringa("0", 4, " "))
      For i = 100 To 1000 Step 50
         ' Odd multiples of 50 produce a fractional half, so 150 is shown beside 75.
         combo.Items.Add(AdattaLunghezzaStringa(i, 4, " ") & "     " & AdattaLunghezzaStringa(i / 2, 4, " "))
      Next i
   End Sub

   Public Sub RiempiCombo3(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
      Dim i As Integer
      combo.Items.Clear()

      ' Goes from the top of the range down, so combo index 0 shows row 28 ("<3KHz", 26.5, 320)
      ' and index 28 shows row 0 (0.55, 1.2, 14).
      For i = ValMax To ValMin Step -1
         combo.Items.Add(AdattaLunghezzaStringa(TabellaVoxOn(i), 5, " ") & "     " & AdattaLunghezzaStringa(TabellaVoxOff(i), 4, " ") & "       " & AdattaLunghezzaStringa(TabellaSenzaFront(i), 5, " "))
      Next i

   End Sub
   ' end riempi combo
   Public Sub RiempiCombodaDb(ByRef combo As ComboBox, ByVal ValMin As Integer, ByVal ValMax As Integer)
      Dim i As Integer

      combo.Items.Clear()
      ' Both bounds are included, so the call with 50 and 51 adds two strings, and the item index
      ' (0 or 1) is what gets stored.
      For i = ValMin To ValMax

         combo.Items.Add(LeggiStr(i, nometabpag))
      Next i

   End Sub


   Private Sub impostazioni()

      Me.Frame2.Visible = False

      Me.RichTextBox1.Visible = False

      Me.Frame4.Visible = False

   End Sub

   Private Sub CmbEncAnal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbEncAnal.SelectedIndexChanged
      ' Inverse of the division in AggiornaPagina; it stores only multiples of 100.
      localstrutt.deviazione_encoder.value = CmbEncAnal.SelectedIndex * 100
   End Sub

   Private Sub CmbEncSub_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbEncSub.SelectedIndexChanged
      localstrutt.deviazione_subtono.value = CmbEncSub.SelectedIndex
   End Sub

   Private Sub CmbModFon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbModFon.SelectedIndexChanged
      localstrutt.tipo_mod_fonia.Value = CmbModFon.SelectedIndex
   End Sub

   Private Sub CmbModModem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbModModem.SelectedIndexChanged
      localstrutt.tipo_mod_modem.Value = CmbModModem.SelectedIndex
   End Sub

   Private Sub CmbTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTab.SelectedIndexChanged
      ' Stores the reversed combo index, so the table row shown is 28 minus this value.
      localstrutt.sensibilita.Value = CmbTab.SelectedIndex
   End Sub
End Class
