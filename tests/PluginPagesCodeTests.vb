Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The selective-call pages of MdiFrm's tree (3 analog decoders, 4 ETSI decoders, 5 analog
''' encoders, 6 ETSI encoders) and printing, started as PluginFinestra says. The keys a user types
''' on a page come through the message loop of the plug-in's window, shown modal as the program
''' shows it (Application.DoEvents under Mono hands key messages on without ProcessCmdKey): those
''' tests type them on the X display with xdotool. Printing needs a printer (.ci/run sets up CUPS
''' with a PDF printer).
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginPagesCodeTests
    Inherits PluginFinestra

    ''' <summary>
    ''' Shows the plug-in's window modal, runs the steps in it one a tick, then closes it as its close
    ''' box does (the question MdiFrm then asks is answered and dropped from messaggi).
    ''' </summary>
    Private Sub NelProgramma(ByVal passi As List(Of Action))
        Dim errori As New List(Of Exception)
        Avvia(False)
        azioni.Enqueue(Sub(f)
                           Dim i As Integer
                           Dim t As New Timer With {.Interval = 400}
                           AddHandler t.Tick, Sub()
                                                  Try
                                                      If i < passi.Count Then passi(i)()
                                                  Catch ex As Exception
                                                      errori.Add(ex)
                                                      i = passi.Count
                                                  End Try
                                                  i += 1
                                                  If i > passi.Count Then
                                                      t.Dispose()
                                                      f.Close()
                                                  End If
                                              End Sub
                           t.Start()
                       End Sub)
        plug.Execute("APRI", "")
        plug.ScambioForms().ShowDialog()
        messaggi.Remove(Program.LeggiStr(50, "PagFrmPrinc"))
        If errori.Count > 0 Then Throw New Exception("step failed", errori(0))
    End Sub

    ''' <summary>Types on the plug-in's window, as xdotool's key or type command gives them.</summary>
    Private Shared Sub Xdo(ByVal comando As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & MdiFrmPrinc.Handle.ToInt64 & " " & comando) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Page 3: the list shows cf; letters typed on the list become the decoder's notes, one after the other.</summary>
    <Fact>
    Public Sub Pagina3_ShowsTheDecodersAndNotesTypedOnItsListGoIntoTheDecoder()
        Dim dec As StrDecAnalog = Nothing
        Dim pagina As FrmDecAnalog = Nothing
        Dim mostrato As String = ""
        NelProgramma(New List(Of Action) From {
            Sub()
                dec = cf.dec_analogici(2)
                cf.dec_analogici(1).note.Item(0) = cf.dec_analogici(1).ConstNoteVisu.FindCar("A")
                Clicca(Nodo(3))
                pagina = CType(Figlio(3), FrmDecAnalog)
                mostrato = CStr(pagina.TblDecAnalogici(0, 1))
                pagina.TblDecAnalogici.Focus()
                pagina.TblDecAnalogici.CurrentCell = New DataGridCell(1, 1)
            End Sub,
            Sub() Xdo("type --delay 100 bcd")})
        Assert.Empty(messaggi)
        Assert.Equal("A", mostrato)
        ' The first key goes through the list to the editor, the next ones to the editor's grid.
        Assert.Equal({"B", "C", "D"}, Enumerable.Range(0, 3).Select(Function(k) CStr(dec.ConstNoteVisu.Item(CInt(dec.note.Item(k))))))
        Assert.Equal({"B", "C", "D"}, Enumerable.Range(1, 3).Select(Function(k) CStr(pagina.TblDecAnalogici(1, k))))
        Assert.Equal("", dec.dec_sel_str)
    End Sub

    ''' <summary>
    ''' Pages 3 to 6: on the list, Ctrl+V with nothing copied leaves the row; Ctrl+C on row 2 and
    ''' Ctrl+V on row 5 copy the entry into cf and the list; Delete clears it.
    ''' </summary>
    <Fact>
    Public Sub CopyPasteAndDeleteKeys_WorkOnTheListOfEachSelectiveCallPage()
        ' Page, its list, the entries in cf, the list column shown, and the value set on entry 2.
        Dim pagine = {(3, Function(f As Form) CType(f, FrmDecAnalog).TblDecAnalogici, "dec_analogici", 1), (4, Function(f As Form) CType(f, FrmDecEtsi).TblDecETSI, "dec_etsi", 3),
                      (5, Function(f As Form) CType(f, FrmEncAnalog).TblEncAnalogici, "enc_analogici", 1), (6, Function(f As Form) CType(f, FrmEncEtsi).TblEncETSI, "enc_etsi", 3)}
        Dim valore As Func(Of Object, String) = Function(x) If(TypeOf x Is StrDecEtsi, CStr(x.dec_etsi_attributo.Value), If(TypeOf x Is StrEncEtsi, CStr(x.enc_etsi_attributo.Value), CStr(x.ConstNoteVisu.Item(CInt(x.note.Item(0))))))
        Dim visto As New List(Of String)
        Dim passi As New List(Of Action)
        For Each p In pagine
            Dim griglia As GridEx = Nothing
            Dim voci As Collection = Nothing
            Dim riga As Integer
            Dim incollato As String = ""
            passi.Add(Sub()
                          voci = CallByName(cf, p.Item3, CallType.Get)
                          If TypeOf voci(3) Is StrDecEtsi Then
                              voci(3).dec_etsi_attributo.Value = 7
                          ElseIf TypeOf voci(3) Is StrEncEtsi Then
                              voci(3).enc_etsi_attributo.Value = 7
                          Else
                              voci(3).note.Item(0) = voci(3).ConstNoteVisu.FindCar("7")
                          End If
                          Clicca(Nodo(p.Item1))
                          griglia = p.Item2(Figlio(p.Item1))
                          griglia.Focus()
                          griglia.CurrentCell = New DataGridCell(3, 1)
                      End Sub)
            passi.Add(Sub() Xdo("key ctrl+v"))
            passi.Add(Sub()
                          riga = griglia.CurrentRowIndex
                          griglia.Focus()
                          griglia.CurrentCell = New DataGridCell(2, 1)
                          Xdo("key ctrl+c")
                      End Sub)
            passi.Add(Sub()
                          griglia.Focus()
                          griglia.CurrentCell = New DataGridCell(5, 1)
                          Xdo("key ctrl+v")
                      End Sub)
            passi.Add(Sub()
                          incollato = valore(voci(6)) & " " & CStr(griglia(5, p.Item4))
                          griglia.Focus()
                          Xdo("key Delete")
                      End Sub)
            ' Entry 1 was never touched: a cleared entry reads as it does.
            passi.Add(Sub() visto.Add(p.Item1 & ": " & riga & " " & incollato & " " & (valore(voci(6)) = valore(voci(1)))))
        Next
        NelProgramma(passi)
        Assert.Empty(messaggi)
        Assert.Equal({"3: 3 7 7 True", "4: 3 7 7 True", "5: 3 7 7 True", "6: 3 7 7 True"}, visto)
    End Sub

    ''' <summary>Page 4: a digit typed on the list goes to the calling address when the addressing has six digits.</summary>
    <Fact>
    Public Sub Pagina4_ADigitTypedOnTheListGoesToTheCallingAddressWithSixDigitAddressing()
        Avvia()
        Clicca(Nodo(4))
        Dim pagina As FrmDecEtsi = CType(Figlio(4), FrmDecEtsi)
        Dim dec As StrDecEtsi = cf.dec_etsi(1)
        cf.parametri.etsi_tipo_indirizzamento.Value = 2
        pagina.UCDecEtsi.SpostaSuPrimaColChiamante()
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pagina.TblDecETSI, New Object() {New KeyPressEventArgs("9"c)})
        Assert.Equal(dec.ConstNoteVisuChiamante.FindCar("9"), CInt(dec.dec_etsi_chiamante.Item(0)))
        Assert.Equal(0, CInt(dec.dec_etsi_chiamato.Item(0)))
        Assert.Equal("9", pagina.DataTableDec.Rows(0).Item(2))
    End Sub

    ''' <summary>
    ''' The toolbar's print button prints the active page, and the table list prints the pages
    ''' ticked in it, each in the print preview FrmStampa; its Print sends the job to the printer.
    ''' </summary>
    <Fact>
    Public Sub Print_ThePagesShowInThePreviewAndItsPrintSendsTheJobToThePrinter()
        Dim stampati As New List(Of String)
        ' Keeps the tables FrmStampa shows and closes it (and whatever else came instead).
        Dim anteprima As Action(Of Form) = Sub(f)
                                               If TypeOf f Is FrmStampa Then stampati.Add(String.Join(",", CType(GetType(FrmStampa).GetField("Loc_ds", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataSet).Tables.Cast(Of DataTable).Select(Function(t) t.ExtendedProperties("CaptionTable") & " " & t.Rows.Count)))
                                               f.Close()
                                           End Sub
        Avvia()
        cf.enc_analogici(2).note.Item(0) = 3
        Clicca(Nodo(5))
        ' In the preview, OK in the page setup keeps the margins (give or take Mono's rounding to
        ' millimetres), and Print and OK in the print dialog send the job to the printer.
        Dim ok As Action(Of Form) = Sub(f) f.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)).Concat(f.Controls.Cast(Of Control)).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
        Dim margini(1) As Integer
        azioni.Enqueue(Sub(f)
                           If TypeOf f Is FrmStampa Then
                               margini(0) = CType(f, FrmStampa).PrintDocument1.DefaultPageSettings.Margins.Left
                               CType(f, FrmStampa).CmdSetupPage.PerformClick()
                               margini(1) = CType(f, FrmStampa).PrintDocument1.DefaultPageSettings.Margins.Left
                               CType(f, FrmStampa).CmdStampa.PerformClick()
                           End If
                           anteprima(f)
                       End Sub)
        azioni.Enqueue(ok)
        azioni.Enqueue(ok)
        Dim lavori As Integer = LavoriStampati()
        GetType(MdiFrm).GetMethod("ToolBar1_ButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(MdiFrmPrinc, New Object() {MdiFrmPrinc.ToolBar1, New ToolBarButtonClickEventArgs(MdiFrmPrinc.ToolBar1.Buttons(8))})
        azioni.Clear()
        azioni.Enqueue(Sub(f)
                           Dim lista As FrmStampaLista = CType(f, FrmStampaLista)
                           For i As Integer = 0 To lista.List1.Items.Count - 1
                               lista.List1.SetItemChecked(i, {"Analog encoders", "ETSI decoders"}.Contains(CStr(lista.List1.Items(i))))
                           Next
                           Try
                               lista.CmdStampa.PerformClick()
                           Finally
                               ' When printing stops, the list stays open.
                               If Not lista.IsDisposed Then lista.Close()
                           End Try
                       End Sub)
        azioni.Enqueue(anteprima)
        MdiFrmPrinc.MnuTableList.PerformClick()
        Assert.Empty(messaggi)
        Assert.Equal({"Analog encoders 1", "Analog encoders 1,ETSI decoders 0"}, stampati)
        Assert.Equal(lavori + 1, LavoriStampati())
        Assert.InRange(margini(1), margini(0) - 2, margini(0) + 2)
    End Sub

    ''' <summary>The jobs the printers have had (lpstat).</summary>
    Private Shared Function LavoriStampati() As Integer
        Using p As Process = Process.Start(New ProcessStartInfo("lpstat", "-W all -o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim righe As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return righe.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        End Using
    End Function

    ''' <summary>A click on the tree node of a page already open, or ApriForm with a position, brings that page to the front.</summary>
    <Fact>
    Public Sub Tree_ThePageOfANodeAlreadyOpenComesToTheFront()
        Avvia()
        Clicca(Nodo(3))
        Clicca(Nodo(4))
        Clicca(Nodo(3))
        Assert.Empty(messaggi)
        Assert.Equal("3", CStr(MdiFrmPrinc.ActiveMdiChild.Tag))
        Assert.Equal(FormWindowState.Maximized, MdiFrmPrinc.ActiveMdiChild.WindowState)
        ' As the error list opens a page on an entry: the page comes to the front on that row.
        ApriForm(4, 5, 0, 0, True, False)
        Assert.Equal("4", CStr(MdiFrmPrinc.ActiveMdiChild.Tag))
        Assert.Equal(New DataGridCell(5, 1), CType(Figlio(4), FrmDecEtsi).TblDecETSI.CurrentCell)
    End Sub

    ''' <summary>New closes every page, those built in code too (pages 1, 6, 12), so none shows the old configuration.</summary>
    <Fact>
    Public Sub New_ClosesEveryPage()
        Avvia()
        For Each n As Integer In {1, 3, 6, 12}
            Clicca(Nodo(n))
        Next
        MdiFrmPrinc.MnuNew.PerformClick()
        Assert.Empty(MdiFrmPrinc.MdiChildren)
    End Sub
End Class
