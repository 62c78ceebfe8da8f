Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The plug-in's pages that MdiFrm's tree opens (GestForm.ApriForm), started behind the activation
''' check as PluginFinestra says: each page shows the configuration cf and its handlers store the
''' user's edits back into cf; plus the rules the pages rest on.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginPagesGridTests
    Inherits PluginFinestra

    ''' <summary>Starts behind the check and opens page n from the tree.</summary>
    Private Function Pagina(Of T As Form)(ByVal n As Integer) As T
        Avvia()
        Clicca(Nodo(n))
        Return CType(Figlio(n), T)
    End Function

    ''' <summary>Runs a page's own handler as its control's event does.</summary>
    Private Shared Sub Gestore(ByVal o As Object, ByVal nome As String, ByVal ParamArray a() As Object)
        o.GetType.GetMethod(nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(o, a)
    End Sub

    ''' <summary>
    ''' A page sets its grid's current cell while it is still hidden, before Mono's DataGrid has its
    ''' handle: the page opens with no error box, on the cell the page chose.
    ''' </summary>
    <Fact>
    Public Sub GridEx_TheCellAPageSetsBeforeItIsShownHolds()
        Dim p As FrmScannerGr = Pagina(Of FrmScannerGr)(21)
        Assert.Empty(messaggi)
        ' inizializza goes to row 1, Load to the first group column.
        Assert.Equal(New DataGridCell(1, 5), p.TblGrScan.CurrentCell)
    End Sub

    ''' <summary>
    ''' Before its handle Mono's DataGrid has no current row (-1), and the sounds page reads it while
    ''' hidden: the grid answers the row of its current cell, and the page opens with no error box.
    ''' </summary>
    <Fact>
    Public Sub GridEx_BeforeItsHandleTheGridIsOnTheRowOfItsCurrentCell()
        Dim p As FrmSuoni = Pagina(Of FrmSuoni)(24)
        Assert.Empty(messaggi)
        Assert.Equal("NOTONE", CStr(p.DTSuoni.Rows(0)(1)))
    End Sub

    ''' <summary>
    ''' Once a column's box has started an edit, the arrow keys stay with the box: the columns tell
    ''' the grid themselves, as Mono's DataGridColumnStyle does not.
    ''' </summary>
    <Fact>
    Public Sub GridEx_TheArrowKeysStayWithTheBoxThatStartedAnEdit()
        Dim p As FrmSubt = Pagina(Of FrmSubt)(23)
        p.TblSubt.CurrentCell = New DataGridCell(4, 1)
        Dim colonna As RENRILIOComboBoxColumn = p.RenrilioComboBoxColumn2
        Gestore(colonna, "ComboBx_DropDown", colonna.ComboBx, EventArgs.Empty)
        TastoGriglia(p.TblSubt, Keys.Down)
        Assert.Equal(4, p.TblSubt.CurrentRowIndex)
    End Sub

    <Fact>
    Public Sub Page21_ScannerGroups_XJoinsTheGroupSpaceMakesItThePriorityAndTheLockTypeIsStored()
        Dim p As FrmScannerGr = Pagina(Of FrmScannerGr)(21)
        Dim ch As StrCh = cf.Canali(3)
        ch.canale_abilitato.Value = 1
        ch.freq_tx.Value = 145500000
        ch.freq_rx.Value = 145500000
        p.Aggiorna()
        ' Channel 3, group 3.
        p.TblGrScan.CurrentCell = New DataGridCell(2, 7)
        TastoGriglia(p.TblGrScan, Keys.X, "ProcessDialogKey")
        Assert.Equal(1L, LeggiBitStringa(ch.ScannerGruppi, 2, 1))
        Assert.Equal("X", p.DTGrScan.Rows(2)(7))
        TastoGriglia(p.TblGrScan, Keys.Space, "ProcessDialogKey")
        Assert.Equal(1L, LeggiBitStringa(ch.ScannerPriorita, 2, 1))
        Assert.Equal("P", p.DTGrScan.Rows(2)(7))
        p.TblGrScan.CurrentCell = New DataGridCell(2, 3)
        Gestore(p, "EmcComboBoxColumn4_ComboChanged", 2)
        Assert.Equal(2, CInt(ch.tipo_aggancio_scanner.Value))
        ' The print keeps the enabled channel only, and ends on a row it cannot read.
        p.DTGrScan.Rows(5)(1) = DBNull.Value
        Dim ds As New DataSet
        Assert.True(Threading.Tasks.Task.Run(Sub() p.Stampa(ds, True)).Wait(10000))
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.Empty(messaggi)
    End Sub

    ''' <summary>
    ''' The value typed in a cell reaches the page when the box loses focus (the read-only grid on
    ''' Mono ends the edit with no commit), and is stored in the timer's steps up to its maximum.
    ''' </summary>
    <Fact>
    Public Sub Page25_Timers_TheValueTypedIsStoredInStepsUpToItsMaximum()
        Dim p As FrmTimer = Pagina(Of FrmTimer)(25)
        Dim scrivi = Sub(riga As Integer, testo As String)
                         p.TblTimer.CurrentCell = New DataGridCell(riga, 1)
                         Dim box As TextBox = p.EMCEditTextBoxColumn2.TextMod
                         Gestore(p.EMCEditTextBoxColumn2, "TextMod_KeyPress", box, New KeyPressEventArgs(testo(0)))
                         box.Text = testo
                         p.TblTimer.Focus()
                     End Sub
        scrivi(2, "2345")
        Assert.Equal(2300, CInt(cf.Timer.Timer.Item(2)))
        Assert.Equal("2300", CStr(p.DTTimer.Rows(2)(1)))
        ' GPS time: steps of 10 ms up to 655350.
        scrivi(20, "999999")
        Assert.Equal(655350, CInt(cf.Timer.Timer.Item(20)))
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub Page24_Sounds_TheChosenNoteIsStoredPlayWritesItsToneAndDeleteClearsTheSound()
        Dim wav As String = Path.Combine(d, "suono.wav")
        Environment.SetEnvironmentVariable("GARVOTOR_WINBEEP", wav)
        Dim p As FrmSuoni = Pagina(Of FrmSuoni)(24)
        ' Sound 2 (cf.Suoni(6)), third note: 930 Hz for 50 ms.
        p.TblListaSuoni.CurrentCell = New DataGridCell(5, 0)
        p.TblNote.CurrentCell = New DataGridCell(2, 1)
        Gestore(p, "RenrilioComboBoxColumn1_ComboChanged", 5)
        Gestore(p, "RenrilioComboBoxColumn2_ComboChanged", 1)
        Dim s As StrSuoni = cf.Suoni(6)
        Assert.Equal(5, CInt(s.suono.Item(2)))
        Assert.Equal(1, CInt(s.durata_suono.Item(2)))
        Assert.Equal("930", CStr(p.DTSuoni.Rows(2)(1)))
        p.Play.PerformClick()
        Environment.SetEnvironmentVariable("GARVOTOR_WINBEEP", Nothing)
        ' 50 ms at 8000 samples a second, two bytes a sample, after the 44 bytes of the header.
        Assert.Equal(44 + 800, New FileInfo(wav).Length)
        Gestore(p, "TblListaSuoni_KeyDown", p.TblListaSuoni, New KeyEventArgs(Keys.Delete))
        Assert.Equal(0, CInt(s.suono.Item(2)))
    End Sub

    <Fact>
    Public Sub Page17_OperatorMessages_TheTextTypedIsStoredAndDefaultsRestoreIt()
        Dim p As FrmMsg = Pagina(Of FrmMsg)(17)
        Dim k As Integer = Array.IndexOf(cf.MsgOperativi.stringa, "SELECTIVE SENT")
        p.TblMsg.CurrentCell = New DataGridCell(2, 1)
        Assert.Equal("SELECTIVE SENT", p.TxtScelta.Text)
        p.TxtScelta.Text = "CALL SENT"
        Assert.Equal("CALL SENT", cf.MsgOperativi.stringa(k))
        Assert.Equal("CALL SENT", CStr(p.DTMsg.Rows(2)(1)))
        ' Escape on the grid is no text to type.
        Gestore(p, "TblMsg_KeyPress", p.TblMsg, New KeyPressEventArgs(ChrW(27)))
        Assert.Equal("CALL SENT", cf.MsgOperativi.stringa(k))
        ' The other group fills the grid again, which still follows the cell chosen.
        p.ListGroup.SelectedIndex = 1
        p.TblMsg.CurrentCell = New DataGridCell(3, 1)
        Assert.Equal(CStr(p.DTMsg.Rows(3)(1)), p.TxtScelta.Text)
        p.TxtScelta.Text = "EDITED"
        p.Command1.PerformClick()
        Assert.Equal("SELECTIVE SENT", cf.MsgOperativi.stringa(k))
        Assert.Equal(CStr(p.DTMsg.Rows(p.TblMsg.CurrentRowIndex)(1)), p.TxtScelta.Text)
        Assert.Single(messaggi)
    End Sub

    <Fact>
    Public Sub Page27_Displays_TheLinesTypedAreStoredAndCopyPasteAndDeleteWorkOnTheGrid()
        Dim p As FrmVisu = Pagina(Of FrmVisu)(27)
        Dim v As StrVisu = cf.visualizzazioni
        p.TblVisu.CurrentCell = New DataGridCell(1, 0)
        p.Displ0.Text = "HELLO"
        p.Displ1.Text = "WORLD"
        Assert.Equal("HELLO", v.visualizzazione_S(1))
        Assert.Equal("WORLD", v.visualizzazione_I(1))
        ' A key typed on the grid starts the upper line.
        p.TblVisu.CurrentCell = New DataGridCell(4, 0)
        Gestore(p, "TblVisu_KeyDown", p.TblVisu, New KeyEventArgs(Keys.A))
        Assert.Equal("A", v.visualizzazione_S(4))
        Gestore(p, "TblVisu_KeyDown", p.TblVisu, New KeyEventArgs(Keys.Escape))
        Assert.Equal("A", v.visualizzazione_S(4))
        p.TblVisu.CurrentCell = New DataGridCell(1, 0)
        TastoGriglia(p.TblVisu, Keys.Control Or Keys.C)
        p.TblVisu.CurrentCell = New DataGridCell(3, 0)
        TastoGriglia(p.TblVisu, Keys.Control Or Keys.V)
        Assert.Equal("HELLO", v.visualizzazione_S(3))
        Assert.Equal("WORLD", v.visualizzazione_I(3))
        TastoGriglia(p.TblVisu, Keys.Delete)
        Assert.Equal("", v.visualizzazione_S(3))
        ' The error list opens the page on a display.
        ApriForm(27, 6, 0, 0, True, False)
        Assert.Equal(6, p.TblVisu.CurrentRowIndex)
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub Page23_Subtones_TheChosenSubtoneIsStored()
        Dim p As FrmSubt = Pagina(Of FrmSubt)(23)
        p.TblSubt.CurrentCell = New DataGridCell(3, 2)
        Gestore(p, "RenrilioComboBoxColumn3_ComboChanged", 12)
        Assert.Equal(12, CInt(cf.SubtoniDecoder.Subtono.Item(3)))
        Assert.Equal("100.0", CStr(p.DTSubt.Rows(3)(2)))
        ' The print leaves out the slots with no subtone.
        Dim ds As New DataSet
        p.Stampa(ds, True)
        Assert.Equal("100.0", CStr(ds.Tables(0).Rows.Cast(Of DataRow).Single()(2)))
        Assert.Empty(messaggi)
    End Sub

    <Fact>
    Public Sub Page26_ToneSets_APresetTheToneNameAndDurationAreStored()
        Dim p As FrmToneSet = Pagina(Of FrmToneSet)(26)
        Dim t As StrToneSet = cf.ToneSet(1)
        p.CmdZVEI1.PerformClick()
        Dim z As New StrToneSet
        z.InizializzaZVEI1()
        Assert.Equal(z.TabellaToni.Item(z.tone.Item(1)), t.TabellaToni.Item(t.tone.Item(1)))
        p.TblToneSet.CurrentCell = New DataGridCell(4, 1)
        Gestore(p, "EmcComboBoxColumn2_ComboChanged", 3)
        Assert.Equal(p.EmcComboBoxColumn2.ComboBx.Items(3), t.TabellaToni.Item(t.tone.Item(4)))
        p.TxtDurata.Text = "70000"
        Assert.Equal(65535, CInt(t.durata_tone.Value))
        p.TxtNome.Text = "MIO"
        Assert.Equal("MIO", t.name_toneset)
        Assert.Equal("MIO", p.LstTonSet.Items(0))
        Assert.Single(messaggi)
    End Sub

    <Fact>
    Public Sub Page18_HardwareParameters_FieldsAndThePowerTableAreStoredWithinTheirLimits()
        Dim p As FrmParamHar = Pagina(Of FrmParamHar)(18)
        Dim s As StrSingle = cf.parametri
        p.CmbTipoFront.SelectedIndex = 3
        Assert.Equal(3, CInt(s.tipo_frontale.Value))
        p.TxtTimerAudio.Text = "300"
        Assert.Equal(255, CInt(s.PRESET_TIMER_AUDIO_NO_CODA.Value))
        p.SSTab1.SelectedIndex = 4
        Application.DoEvents()
        p.TblPot.CurrentCell = New DataGridCell(2, 4)
        Gestore(p, "RENRILIOEditTextBoxColumn9_TextChanged", "200")
        Assert.Equal(200, Asc(Mid(s.tab_imp_pot_25W, 3, 1)))
        Assert.Equal(200, CInt(p.DTPot.Rows(2)(4)))
        Assert.Empty(messaggi)
    End Sub

    ''' <summary>
    ''' Copy puts the two power tables on the clipboard and paste reads them back; both run on a
    ''' thread of their own, whose message boxes get Yes here.
    ''' </summary>
    <Fact>
    Public Sub Page18_HardwareParameters_ThePowerTablesGoToTheClipboardAndComeBack()
        Dim p As FrmParamHar = Pagina(Of FrmParamHar)(18)
        Dim s As StrSingle = cf.parametri
        Dim filo = Function() CType(GetType(FrmParamHar).GetField("th", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(p), Threading.Thread)
        p.SSTab1.SelectedIndex = 4
        Application.DoEvents()
        p.Button2.PerformClick()
        Assert.True(filo().Join(10000))
        Dim testo() As String = Clipboard.GetText().Split(";"c)
        Assert.Equal({"GarvoTorClipboard10W", CStr(Asc(s.tab_imp_pot_10W)), "25W", CStr(Asc(s.tab_imp_pot_25W))}, {testo(0), testo(1), testo(9), testo(10)})
        ' Pastes the text and returns the last message the paste shows.
        Dim incolla = Function(t As String) As String
                          Dim ultimo As String = ""
                          Clipboard.SetText(t)
                          p.Button1.PerformClick()
                          Dim fine As Date = Now.AddSeconds(10)
                          While filo().IsAlive And Now < fine
                              For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.InvokeRequired).ToList()
                                  ultimo = CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                  f.BeginInvoke(Sub() f.DialogResult = DialogResult.Yes)
                              Next
                              Application.DoEvents()
                              Threading.Thread.Sleep(100)
                          End While
                          Assert.False(filo().IsAlive)
                          Return ultimo
                      End Function
        testo(1) = "81"
        testo(30) = "31"
        Assert.Equal("Dati Importati correttamente", incolla(String.Join(";", testo)))
        Assert.Equal(81, Asc(Mid(s.tab_imp_pot_10W, 1, 1)))
        Assert.Equal(31, Asc(Mid(s.tab_imp_pot_25W, 21, 1)))
        Assert.Equal(81, CInt(p.DTPot.Rows(0)(1)))
        ' Without the first marker nothing is imported, and the paste says so.
        testo(0) = "altro"
        testo(1) = "82"
        Assert.Equal("Dati non importati correttamente", incolla(String.Join(";", testo)))
        Assert.Equal(81, Asc(Mid(s.tab_imp_pot_10W, 1, 1)))
    End Sub
End Class
