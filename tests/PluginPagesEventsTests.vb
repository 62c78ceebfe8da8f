Imports System.Reflection
Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The pages of events and actions that MdiFrm's tree opens (7 event associations, 9 key
''' associations, 34 settings menu, 35 enable/disable by event) and the pickers they open, started
''' as PluginFinestra says: a key or a click goes through the page's own handler and its picker,
''' and the choice lands in the configuration cf; plus the rules the pages rest on.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginPagesEventsTests
    Inherits PluginFinestra

    ''' <summary>
    ''' Shadows hides the base Apri inside this class, so each page opened here is first started
    ''' behind Avvia and only then opened through the base version by its tree number.
    ''' </summary>
    Private Shadows Function Apri(Of T As Form)(ByVal n As Integer) As T
        Avvia()
        Return MyBase.Apri(Of T)(n)
    End Function

    ''' <summary>A key as the message loop hands it on: PreProcessMessage (command and dialog keys), else KeyDown.</summary>
    Private Shared Sub Premi(ByVal c As Control, ByVal k As Keys)
        ' Builds a Windows key-down message (0x100) for the control; reading c.Handle creates the
        ' handle if it is missing, and the key code travels in wParam.
        Dim m As Message = Message.Create(c.Handle, &H100, New IntPtr(CInt(k)), IntPtr.Zero)
        ' PreProcessMessage returns True when the control takes the key as a command or dialog key
        ' (Enter, Delete, Ctrl+C); only a key it leaves unhandled is raised as OnKeyDown, so no
        ' key is handled twice.
        If Not c.PreProcessMessage(m) Then Evento(c, "OnKeyDown", New KeyEventArgs(k))
        ' Lets queued messages run, such as a picker closing, before the test reads the result.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raises each named On* method in the order given, all as a single left click at (x, y), so a
    ''' caller can send a move, then a press, then a release.
    ''' </summary>
    Private Shared Sub Mouse(ByVal c As Control, ByVal x As Integer, ByVal y As Integer, ByVal ParamArray metodi() As String)
        For Each metodo As String In metodi
            Evento(c, metodo, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Next
    End Sub

    ''' <summary>Clicks in a tree picker (FrmEventi, FrmAzioni) the node of the code.</summary>
    Private Shared Function Codice(ByVal n As Integer) As Action(Of Form)
        Return Sub(f)
                   ' Find with True also searches nested controls; indexing (0) fails if the
                   ' picker has no TreeView1.
                   Dim albero As TreeView = CType(f.Controls.Find("TreeView1", True)(0), TreeView)
                   ' Nodes are matched by the text of their Tag against the code, over the whole
                   ' flattened tree; First fails if no node carries it.
                   Dim nodo As TreeNode = Nodi(albero.Nodes).First(Function(x) CStr(x.Tag) = CStr(n))
                   ' EnsureVisible expands the parents and scrolls, so Bounds is valid and inside
                   ' the client area.
                   nodo.EnsureVisible()
                   ' Clicks 2 px in from the node's left edge at its vertical middle: bounds at
                   ' (20, 40) with height 16 give (22, 48).
                   Mouse(albero, nodo.Bounds.X + 2, nodo.Bounds.Y + nodo.Bounds.Height \ 2, "OnMouseDown", "OnMouseUp")
               End Sub
    End Function

    Private Shared Function Nodi(ByVal elenco As TreeNodeCollection) As IEnumerable(Of TreeNode)
        ' Pre-order flattening: each node comes before its own descendants, at any depth.
        Return elenco.Cast(Of TreeNode).SelectMany(Function(n) New TreeNode() {n}.Concat(Nodi(n.Nodes)))
    End Function

    ''' <summary>Chooses row riga of FrmEventiUguali or FrmAss.</summary>
    Private Shared Function Riga(ByVal r As Integer) As Action(Of Form)
        Return Sub(f)
                   ' The form is cast to FrmEventiUguali, so this action only fits that picker.
                   Dim lista As FrmEventiUguali = CType(f, FrmEventiUguali)
                   ' Rows are 0-based; Conferma then takes the current row as the choice.
                   lista.TblAss.CurrentRowIndex = r
                   lista.Conferma()
               End Sub
    End Function

    ''' <summary>A field of key k (1-based) of the front panel.</summary>
    Private Shared Function Tasto(ByVal fronte As UcFrontale, ByVal k As Integer, ByVal campo As String) As Object
        ' PulsDetails is a private field, so it is read by reflection; it is a VB Collection,
        ' which is 1-based, hence key k from 1.
        Dim tasti As Collection = CType(GetType(UcFrontale).GetField("PulsDetails", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fronte), Collection)
        ' Reads the public field named campo on the key's own type; the name must match its case
        ' exactly.
        Return tasti(k).GetType.GetField(campo).GetValue(tasti(k))
    End Function

    ''' <summary>Moves onto key k of the front panel and clicks it.</summary>
    Private Shared Sub PremiTasto(ByVal fronte As UcFrontale, ByVal k As Integer)
        ' Aims at the key's centre: x = 10 and W = 25 give 22.5, which CInt rounds to the even 22.
        ' The move comes first because moving over a key is what selects it.
        Mouse(fronte, CInt(Tasto(fronte, k, "x") + Tasto(fronte, k, "W") / 2), CInt(Tasto(fronte, k, "y") + Tasto(fronte, k, "H") / 2), "OnMouseMove", "OnMouseDown")
    End Sub

    <Fact>
    Public Sub EvAz_EnterOnASlotPicksItsEventInTheEventList()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        ' Grid row r shows association r, stored in cf.Eventi(r + 1); row 1 is slot 2.
        Assert.Equal("Event 3", p.DTEv.Rows(1)(1))
        ' DataGridCell takes row, then column; column 1 holds the event.
        p.TblEventi.CurrentCell = New DataGridCell(2, 1)
        ' Each queued action serves the next picker that opens, in the order the modali list is
        ' checked.
        azioni.Enqueue(Codice(23))
        Premi(p.TblEventi, Keys.Enter)
        ' Row 2 maps to cf.Eventi(3), and the grid text follows the new event.
        Assert.Equal(23, cf.Eventi(3).evento)
        Assert.Equal("Analog decoder 1", p.DTEv.Rows(2)(1))
        Assert.Equal({"FrmEventi"}, modali.Select(Function(f) f.GetType.Name))
        Assert.Empty(messaggi)
        ' The picker is closed, not hidden: under Mono a hidden dialog leaves the window disabled.
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub EvAz_NoEventClearsAUsedSlotAfterOneQuestion()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        ' Row 0 is cf.Eventi(1), which is in use, so choosing code 0 asks once before clearing.
        p.TblEventi.CurrentCell = New DataGridCell(0, 1)
        azioni.Enqueue(Codice(0))
        Premi(p.TblEventi, Keys.Enter)
        Assert.Equal(0, cf.Eventi(1).evento)
        Assert.Equal("No event", p.DTEv.Rows(0)(1))
        Assert.Equal({"Clear this association?"}, messaggi)
    End Sub

    <Fact>
    Public Sub EvAz_DeleteClearsTheSlotAndTheConditionsNamingIt()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        ' Condition 1's first enabling slot names association 1, which is row 1 (cf.Eventi(2)).
        cf.AbilitaDisabilitaAss(1).abilitaz_associaz_da_evento(0) = 1
        p.TblEventi.CurrentCell = New DataGridCell(1, 1)
        Premi(p.TblEventi, Keys.Delete)
        Assert.Equal(0, cf.Eventi(2).evento)
        ' 255 marks an empty slot in a condition's association list.
        Assert.Equal(255, CInt(cf.AbilitaDisabilitaAss(1).abilitaz_associaz_da_evento(0)))
        Assert.Equal({"Clear this association?"}, messaggi)
    End Sub

    <Fact>
    Public Sub EvAz_DuplicateCopiesTheEventIntoTheFirstFreeSlotAndGoesThere()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        p.TblEventi.CurrentCell = New DataGridCell(1, 1)
        p.CmdDuplica.PerformClick()
        ' cf.Eventi(3) is the first free slot here; it takes event 3, copied from row 1.
        Assert.Equal(3, cf.Eventi(3).evento)
        Assert.Equal(2, p.TblEventi.CurrentRowIndex)
        p.TxtDescrAss.Text = "Copia"
        Assert.Equal("Copia", cf.Eventi(3).Descrizione)
        ' & "" turns a Nothing description into "", so the source slot is checked as still empty.
        Assert.Equal("", cf.Eventi(2).Descrizione & "")
    End Sub

    <Fact>
    Public Sub EvAz_DuplicateWithNoFreeSlotLeavesTheDescriptionToTheSlotShown()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        ' Fills slots 3 to 64, which leaves no free event association; the key associations start
        ' at cf.Eventi(65).
        For i As Integer = 3 To 64
            cf.Eventi(i).evento = 23
        Next
        p.TblEventi.CurrentCell = New DataGridCell(1, 1)
        p.CmdDuplica.PerformClick()
        p.TxtDescrAss.Text = "Uscita"
        Assert.Equal("Uscita", cf.Eventi(2).Descrizione)
        ' The first key slot is not taken as a free slot for duplication.
        Assert.Equal("", cf.Eventi(65).Descrizione & "")
        Assert.Equal({"Association 1 holds this event too. Add it to the first free association?", "No association is free to duplicate into."}, messaggi)
    End Sub

    <Fact>
    Public Sub EvAz_FindActionGoesToTheSlotChosenAmongThoseUsingIt()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        ' Slot 6 (association 5) now uses action 93 too, as does association 0 (cf.Eventi(1),
        ' action 93).
        cf.Eventi(6).evento = 23
        cf.Eventi(6).azione(0) = 93
        azioni.Enqueue(Codice(93))
        ' Row 1 of the list of users of action 93 is association 5, so the grid goes to row 5.
        azioni.Enqueue(Riga(1))
        p.CmdCercAz.PerformClick()
        Assert.Equal(5, p.TblEventi.CurrentRowIndex)
        Assert.Equal({"FrmAzioni", "FrmEventiUguali"}, modali.Select(Function(f) f.GetType.Name))
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub EvAz_FindTimerListsTheTimersAndAKeyAssociationIsNotShownHere()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        ' cf.Eventi(70) is a key association (slot 65 or higher), so choosing it only shows a
        ' message.
        cf.Eventi(70).Timer(0) = 3
        Dim voci As New List(Of String)
        azioni.Enqueue(Sub(f)
                           Dim lista As FrmLista = CType(f, FrmLista)
                           voci.AddRange(lista.List1.Items.Cast(Of String))
                           ' Index 2 is Timer3, the third entry of the list.
                           lista.List1.SelectedIndex = 2
                           lista.CmdOK.PerformClick()
                       End Sub)
        azioni.Enqueue(Riga(0))
        p.CmdCercTim.PerformClick()
        Assert.Equal("Timer3 (3 s)", voci(2))
        Assert.Equal(9, voci.Count)
        Assert.Equal({"It is a key association: see it in the key associations."}, messaggi)
        Assert.Equal(0, p.TblEventi.CurrentRowIndex)
    End Sub

    <Fact>
    Public Sub UcAzioni_EnterOnARowPicksItsAction()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        Dim griglia As GridEx = p.UcAzioni1.TblUcAzioni
        ' The actions grid edits the association on the current row of the events grid, row 0
        ' (cf.Eventi(1)); row 1 is azione(1).
        griglia.CurrentCell = New DataGridCell(1, 1)
        azioni.Enqueue(Codice(44))
        Premi(griglia, Keys.Enter)
        Assert.Equal(44, CInt(cf.Eventi(1).azione(1)))
        Assert.Equal("Display 1", p.UcAzioni1.DTUCAzioni.Rows(1)(1))
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub UcAzioni_CtrlCCtrlVCopyARowAndTheMenuAndDeleteClearOne()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        Dim ev As StrEventi = cf.Eventi(1)
        ' A timer and a repeat count on action 0 show that paste carries all three fields, not
        ' only the action code.
        ev.Timer(0) = 2
        ev.n_volte(0) = 1
        Dim griglia As GridEx = p.UcAzioni1.TblUcAzioni
        griglia.CurrentCell = New DataGridCell(0, 1)
        Premi(griglia, Keys.C Or Keys.Control)
        griglia.CurrentCell = New DataGridCell(3, 1)
        Premi(griglia, Keys.V Or Keys.Control)
        Assert.Equal({93, 2, 1}, {CInt(ev.azione(3)), CInt(ev.Timer(3)), CInt(ev.n_volte(3))})
        ' Menu item 2 clears the current row (3) without asking, so only the Delete key produces a
        ' question.
        p.UcAzioni1.CMnuAzioni.MenuItems(2).PerformClick()
        Assert.Equal(0, CInt(ev.azione(3)))
        griglia.CurrentCell = New DataGridCell(0, 1)
        Premi(griglia, Keys.Delete)
        Assert.Equal(0, CInt(ev.azione(0)))
        Assert.Equal({"Clear this action?"}, messaggi)
    End Sub

    <Fact>
    Public Sub UcAzioni_TheTimerComboStoresTheTimerAndTheTypeCellExplainsIt()
        Dim p As FrmEvAz = Apri(Of FrmEvAz)(7)
        Dim griglia As GridEx = p.UcAzioni1.TblUcAzioni
        griglia.CurrentCell = New DataGridCell(0, 2)
        ' Calls the private combo handler by reflection with index 4, as the combo would after a
        ' change on column 2 of row 0.
        GetType(UcAzioni).GetMethod("RenrilioComboBoxColumn3_ComboChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(p.UcAzioni1, New Object() {4})
        Assert.Equal(4, CInt(cf.Eventi(1).Timer(0)))
        ' Reads row 0, columns 2 to 4: the timer label, its repeat count and its type.
        Assert.Equal({"Timer 4 (4s)", "1", "A"}, Enumerable.Range(2, 3).Select(Function(c) CStr(p.UcAzioni1.DTUCAzioni.Rows(0)(c))))
        griglia.CurrentCell = New DataGridCell(0, 4)
        Assert.Equal("Timer type A: start", p.UcAzioni1.TTipTipoTIMER.GetToolTip(griglia))
    End Sub

    ''' <summary>Only the association of key 6 (event 105, association 71) is left.</summary>
    Private Function ApriTasti() As FrmEvTast
        Avvia()
        ' i from 64 to 179 clears cf.Eventi(65) to cf.Eventi(180), the key associations 64 to 179,
        ' all but association 71 (cf.Eventi(72)).
        For i As Integer = 64 To 179
            If i <> 71 Then cf.Eventi(i + 1).evento = 0
        Next
        ' Page 9 is opened by clicking its tree node; Figlio(9) returns the form that click
        ' opened.
        Clicca(Nodo(9))
        Return CType(Figlio(9), FrmEvTast)
    End Function

    <Fact>
    Public Sub EvTast_TheKeysInUseAreShownAndThePointedKeyIsSelected()
        Dim p As FrmEvTast = ApriTasti()
        ' Only key 6 has an association left, so only key 6 is visible among keys 1 to 7.
        Assert.Equal({False, False, False, False, False, True, False}, Enumerable.Range(1, 7).Select(Function(k) CBool(Tasto(p.front1, k, "Visible"))))
        ' A point 2 px inside the top-left corner of key 2 is enough to select it on a move.
        Mouse(p.front1, CInt(Tasto(p.front1, 2, "x") + 2), CInt(Tasto(p.front1, 2, "y") + 2), "OnMouseMove")
        Assert.True(CBool(Tasto(p.front1, 2, "selezionato")))
        Assert.False(CBool(Tasto(p.front1, 1, "selezionato")))
    End Sub

    <Fact>
    Public Sub EvTast_AKeyGoesToItsAssociationAndShowsItsActions()
        Dim p As FrmEvTast = ApriTasti()
        PremiTasto(p.front1, 6)
        Assert.Equal("Association : 71", p.LblAssAtt.Text)
        Assert.Equal("Action 113", p.UcAzioni1.DTUCAzioni.Rows(0)(1))
        ' While an association is being edited the keypad is off and delete is on.
        Assert.False(p.front1.Enable)
        Assert.True(p.CmdCanc.Enabled)
    End Sub

    <Fact>
    Public Sub EvTast_AKeyWithNoAssociationTakesTheFirstFreeOneInTheChosenState()
        Dim p As FrmEvTast = ApriTasti()
        ' Only channel 1 is enabled; the check on the Associazione bits below depends on that.
        cf.Canali(1).canale_abilitato.Value = 1
        ' Column 1 of the key states is "Repeated": key 100 gives event 100 + 64.
        p.TblPRS.CurrentCell = New DataGridCell(0, 1)
        ' Key 1 has no association, so it takes the first free key slot, cf.Eventi(65)
        ' (association 64); 164 - 64 shows the key's code is 100.
        PremiTasto(p.front1, 1)
        Assert.Equal(164, cf.Eventi(65).evento)
        Assert.Equal("Association : 64", p.LblAssAtt.Text)
        ' A new association is switched on in every enabled channel.
        Assert.Equal(1L, Binary.LeggiBitStringa(cf.Canali(1).Associazione, 64, 1))
        Assert.Equal(0L, Binary.LeggiBitStringa(cf.Canali(2).Associazione, 64, 1))
    End Sub

    <Fact>
    Public Sub EvTast_DeleteFreesTheAssociationAndTheConditionsNamingIt()
        Dim p As FrmEvTast = ApriTasti()
        ' Condition 2's fifth disabling slot names association 71, the one key 6 opens.
        cf.AbilitaDisabilitaAss(2).disabilitaz_associaz_da_evento(4) = 71
        PremiTasto(p.front1, 6)
        p.CmdCanc.PerformClick()
        Assert.Equal(0, cf.Eventi(72).evento)
        Assert.Equal(255, CInt(cf.AbilitaDisabilitaAss(2).disabilitaz_associaz_da_evento(4)))
        Assert.True(p.front1.Enable)
    End Sub

    <Fact>
    Public Sub EvTast_ACancelledFindLeavesTheKeypadOn()
        Dim p As FrmEvTast = ApriTasti()
        ' The cancelled picker must leave the page as it was before the search.
        azioni.Enqueue(Sub(f) CType(f, FrmAzioni).CmdAnnulla.PerformClick())
        p.CmdCercaAZ.PerformClick()
        Assert.True(p.front1.Enable)
        Assert.False(p.CmdCanc.Enabled)
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub EvTast_FindReachesOnlyKeyAssociations()
        Dim p As FrmEvTast = ApriTasti()
        ' Action 93 is used only by association 0, an event association, so this page only reports
        ' it.
        azioni.Enqueue(Codice(93))
        azioni.Enqueue(Riga(0))
        p.CmdCercaAZ.PerformClick()
        Assert.Equal({"It is an event association: see it in the event associations."}, messaggi)
    End Sub

    <Fact>
    Public Sub EvTast_AnActionUsedElsewhereOffersToGoThere()
        Dim p As FrmEvTast = ApriTasti()
        ' Association 80 (cf.Eventi(81)) also uses action 200 on another key event.
        cf.Eventi(81).evento = 113
        cf.Eventi(81).azione(0) = 200
        PremiTasto(p.front1, 6)
        p.UcAzioni1.TblUcAzioni.CurrentCell = New DataGridCell(1, 1)
        azioni.Enqueue(Codice(200))
        azioni.Enqueue(Riga(1))
        Premi(p.UcAzioni1.TblUcAzioni, Keys.Enter)
        Assert.Equal(200, CInt(cf.Eventi(72).azione(1)))
        Assert.Equal({"The action is also used by other associations. Show them?"}, messaggi)
        ' Row 1 of the users list is association 80, and the page moves to it.
        Assert.Equal("Association : 80", p.LblAssAtt.Text)
        Assert.Equal({"FrmAzioni", "FrmEventiUguali"}, modali.Select(Function(f) f.GetType.Name))
    End Sub

    <Fact>
    Public Sub MenuImp_EnterOnAnEntryPicksItsActionAndDeleteClearsIt()
        Dim p As FrmMenuImp = Apri(Of FrmMenuImp)(34)
        ' On this page row r is MenuImpostazioni(r) directly, with no shift of one.
        p.TblImpMenu.CurrentCell = New DataGridCell(4, 1)
        azioni.Enqueue(Sub(f)
                           Dim lista As FrmListaMenu = CType(f, FrmListaMenu)
                           ' List entry 3 is action 203, confirmed with Enter on the list itself.
                           lista.LstAzMenu.SelectedIndex = 3
                           Evento(lista.LstAzMenu, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                       End Sub)
        Premi(p.TblImpMenu, Keys.Enter)
        Assert.Equal(203, CInt(cf.MenuImpost.MenuImpostazioni(4)))
        Assert.Equal("Action 203", p.DTImpMenu.Rows(4)(1))
        p.TblImpMenu.CurrentCell = New DataGridCell(1, 1)
        Premi(p.TblImpMenu, Keys.Delete)
        Assert.Equal(0, CInt(cf.MenuImpost.MenuImpostazioni(1)))
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub AbilDis_EnterOnAConditionPicksAnEvent()
        Dim p As FrmAbilDisAssdaEv = Apri(Of FrmAbilDisAssdaEv)(35)
        ' Row 2 is condition 3, stored in AbilitaDisabilitaAss(3).
        p.TblEventi.CurrentCell = New DataGridCell(2, 1)
        ' OK with the defaults in FrmSelezEv leads on to the events tree picker.
        azioni.Enqueue(Sub(f) CType(f, FrmSelezEv).CmdOK.PerformClick())
        azioni.Enqueue(Codice(49))
        Premi(p.TblEventi, Keys.Enter)
        Assert.Equal(49, CInt(cf.AbilitaDisabilitaAss(3).evento_abil_disabil.Value))
        Assert.Equal("ETSI decoder 1", p.DTEventi.Rows(2)(1))
        Assert.Equal({"FrmSelezEv", "FrmEventi"}, modali.Select(Function(f) f.GetType.Name))
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub AbilDis_AKeyEventIsPickedOnTheKeypad()
        Dim p As FrmAbilDisAssdaEv = Apri(Of FrmAbilDisAssdaEv)(35)
        p.TblEventi.CurrentCell = New DataGridCell(0, 1)
        azioni.Enqueue(Sub(f)
                           Dim scelta As FrmSelezEv = CType(f, FrmSelezEv)
                           ' Choosing the keypad opens FrmEvTast instead of the events tree; key 6
                           ' gives event 105.
                           scelta.CmdEvTast.Checked = True
                           scelta.CmdOK.PerformClick()
                       End Sub)
        azioni.Enqueue(Sub(f) PremiTasto(CType(f, FrmEvTast).front1, 6))
        Premi(p.TblEventi, Keys.Enter)
        Assert.Equal(105, CInt(cf.AbilitaDisabilitaAss(1).evento_abil_disabil.Value))
        Assert.Equal({"FrmSelezEv", "FrmEvTast"}, modali.Select(Function(f) f.GetType.Name))
        Assert.True(MdiFrmPrinc.Enabled)
    End Sub

    <Fact>
    Public Sub AbilDis_EnterOnASlotPicksAnAssociationInUseAndDeleteEmptiesIt()
        Avvia()
        ' Condition 1 is given an event before the page opens, so its association slots can be
        ' edited.
        cf.AbilitaDisabilitaAss(1).evento_abil_disabil.Value = 23
        Clicca(Nodo(35))
        Dim p As FrmAbilDisAssdaEv = CType(Figlio(35), FrmAbilDisAssdaEv)
        p.TblEventi.Focus()
        ' Column 2 of row 1 is the condition's second disabling slot, index 1.
        p.TblAssAbDis.CurrentCell = New DataGridCell(1, 2)
        ' The associations in use are 0, 1 and 64 to 82: row 2 is association 64.
        azioni.Enqueue(Riga(2))
        Premi(p.TblAssAbDis, Keys.Enter)
        Assert.Equal(64, CInt(cf.AbilitaDisabilitaAss(1).disabilitaz_associaz_da_evento(1)))
        Assert.Equal("Event 113 (64)", p.DTAss.Rows(1)(1))
        ' Enter has moved the grid on to the image column.
        p.TblAssAbDis.CurrentCell = New DataGridCell(1, 2)
        ' The cell is set again because Enter moved the grid on to the image column.
        Premi(p.TblAssAbDis, Keys.Delete)
        Assert.Equal(255, CInt(cf.AbilitaDisabilitaAss(1).disabilitaz_associaz_da_evento(1)))
        Assert.Equal({"Remove this association?"}, messaggi)
    End Sub

    <Fact>
    Public Sub AbilDis_TheBoxDescribesAConditionAndTheMenuClearsIt()
        Avvia()
        ' Condition 4 (row 3) gets an event and one enabling slot, so the menu has something to
        ' clear.
        cf.AbilitaDisabilitaAss(4).evento_abil_disabil.Value = 23
        cf.AbilitaDisabilitaAss(4).abilitaz_associaz_da_evento(0) = 64
        Clicca(Nodo(35))
        Dim p As FrmAbilDisAssdaEv = CType(Figlio(35), FrmAbilDisAssdaEv)
        p.TblEventi.CurrentCell = New DataGridCell(3, 1)
        p.TxtDescrCond.Text = "Allarme"
        Assert.Equal("Allarme", cf.AbilitaDisabilitaAss(4).descrizione_abilit_disabil_assoc)
        ' Menu item 0 clears the event and every slot of the condition after a single question.
        p.CntMnuAbil.MenuItems(0).PerformClick()
        Assert.Equal(0, CInt(cf.AbilitaDisabilitaAss(4).evento_abil_disabil.Value))
        Assert.Equal(255, CInt(cf.AbilitaDisabilitaAss(4).abilitaz_associaz_da_evento(0)))
        Assert.Equal({"Clear this condition and its associations?"}, messaggi)
    End Sub
End Class
