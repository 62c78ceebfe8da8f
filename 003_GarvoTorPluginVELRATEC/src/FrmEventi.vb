''' <summary>
''' A modal picker that shows a list of events as a tree of group folders and leaf events, and
''' records the user's choice in EventoSelezionato, where -1 means nothing was chosen. The caller
''' fills the tree with inizializza before showing the form, then reads EventoSelezionato after it
''' closes. A choice is made on key-down or mouse-down: picking a leaf stores its index, while
''' picking a group only expands or collapses it. The matching key-up or mouse-up then closes the
''' form, but only if a leaf was picked. Hovering over a node shows the event's description in the
''' legend box.
''' </summary>
Public Class FrmEventi
    'Gruppo di variabili utilizzate solo all'interno
    '===================================================
    Private Const nometabpag As String = "PagEventi"
    Private LocalListEvents As New ClsEvAz
    '===================================================

    'Gruppo di variabili pubbliche
    '===================================================
    Public EventoSelezionato As Long
    '===================================================

#Region " Private Sub "

    Private Sub FrmEventi_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        TreeView1.Focus()
    End Sub

    Private Sub FrmEventi_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
        End If
    End Sub

    Private Sub FrmEventi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '' caricamento immagini cartelle dell'albero
        ''================================================================================
        ImageList1.Images.Clear()
        ' The three icons load in a fixed order that the node image indexes depend on: 0 is the
        ' closed folder, 1 is the open folder and 2 is an event. Backslashes become the platform
        ' separator, so the same relative path also resolves where the separator is "/".
        ImageList1.Images.Add(Image.FromFile((DirCorrente & "img\fldclosedXp.ico").Replace("\", IO.Path.DirectorySeparatorChar)))
        ImageList1.Images.Add(Image.FromFile((DirCorrente & "img\fldopenXp.ico").Replace("\", IO.Path.DirectorySeparatorChar)))
        ImageList1.Images.Add(Image.FromFile((DirCorrente & "img\eventi.ico").Replace("\", IO.Path.DirectorySeparatorChar)))
        Me.Text = LeggiStr(100, nometabpag)
        CmdOK.Text = LeggiStr(102, nometabpag)
        CmdAnnulla.Text = LeggiStr(101, nometabpag)

        ' Starts with no choice, so closing through the window frame also leaves -1.
        EventoSelezionato = -1
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' The modal dialog is closed, not disposed, so the caller can still read EventoSelezionato
        ' (closed rather than hidden: under Mono a hidden dialog leaves its owner disabled). This
        ' may still be -1.
        Me.Close()
    End Sub

    Private Sub CmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnnulla.Click
        EventoSelezionato = -1
        Me.Close()
    End Sub

    ''' <summary>
    ''' The choice is made on KeyDown. Closing waits for the key release and happens only if a leaf
    ''' event was chosen.
    ''' </summary>
    Private Sub TreeView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyUp
        If EventoSelezionato <> -1 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enter acts on the current selection in the same way a click acts on the node under the
    ''' pointer. Escape cancels at once without waiting for the key release.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        Dim nodo As TreeNode

        Select Case e.KeyCode
            Case Keys.Enter
                With TreeView1
                    nodo = .SelectedNode
                    ' With nothing selected, Enter does nothing, and the KeyUp handler keeps
                    ' whatever value EventoSelezionato already has.
                    If IsNothing(nodo) Then Exit Sub
                    SelezionaEventoDaTreeview(nodo)
                    .SelectedNode = nodo
                End With

            Case Keys.Escape
                EventoSelezionato = -1
                Me.Close()
        End Select
    End Sub

    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        Dim nodo As TreeNode

        ' The node is found from the pointer position, so a click on empty space below the last
        ' node changes nothing.
        nodo = TreeView1.GetNodeAt(e.X, e.Y)
        If IsNothing(nodo) Then Exit Sub

        SelezionaEventoDaTreeview(nodo)
    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        ' This pairs with MouseDown: clicking a group leaves -1 here, so the form stays open and
        ' only the folder toggles.
        If EventoSelezionato <> -1 Then
            Me.Close()
        End If
    End Sub

    Private Sub TreeView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        Dim nodo As TreeNode

        nodo = TreeView1.GetNodeAt(e.X, e.Y)
        If IsNothing(nodo) Then Exit Sub

        ' A node counts as an event only if it has no children and a numeric Tag. Its Tag is the
        ' index string written by inizializza, which then indexes Description.
        If IsNothing(nodo.FirstNode) Then
            If IsNumeric(nodo.Tag) Then
                ImpostaStileLegenda(RichTextBox1, LeggiStr(10, nometabpag), LocalListEvents.Description(nodo.Tag))
            End If
        Else
            ' Hovering over a group clears the description but keeps the legend heading.
            ImpostaStileLegenda(RichTextBox1, LeggiStr(10, nometabpag), "")
        End If
    End Sub

#End Region

#Region " Private Function "

    Private Sub SelezionaEventoDaTreeview(ByRef nodo As TreeNode)
        ' The reset comes first so that picking a group after a leaf cancels the earlier choice,
        ' and the following KeyUp or MouseUp does not close the form.
        EventoSelezionato = -1

        If IsNothing(nodo.FirstNode) Then
            If IsNumeric(nodo.Tag) Then
                ' The stored value is the event's position in the list, not its ID. For example,
                ' the fourth event added has Tag "3" and yields 3.
                EventoSelezionato = nodo.Tag
            End If
        Else
            ' Any exception from expanding or collapsing is swallowed, so the form stays open.
            Try
                If Not nodo.IsExpanded Then
                    nodo.Expand()
                Else
                    nodo.Collapse()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#Region " Public Function "

    ''' <summary>
    ''' Piazza gli eventi nel treeview.
    ''' </summary>
    Public Sub inizializza(ByVal ListEv As ClsEvAz, ByRef NomeCampoAbil As String)
        Dim i As Long
        Dim Err As Boolean
        Dim NodoEvento As TreeNode
        Dim NodoGruppo As TreeNode
        Try
            ' The list is kept so that the MouseMove handler can later look up descriptions by
            ' index.
            LocalListEvents = ListEv
            EventoSelezionato = -1
            ' Keeps the selected node highlighted even when the tree does not have focus.
            TreeView1.HideSelection = False
            TreeView1.Nodes.Clear()

            ' Group folders are added first, so the event loop below can find each event's parent
            ' by matching the group name stored in the folder's Tag. A group whose node cannot be
            ' built is skipped silently.
            For i = 0 To LocalListEvents.NomeGruppo.Count - 1
                Try
                    NodoGruppo = New TreeNode
                    NodoGruppo.ImageIndex = 0
                    NodoGruppo.SelectedImageIndex = 1
                    NodoGruppo.Text = LocalListEvents.DescrGruppo(i)
                    NodoGruppo.Tag = LocalListEvents.NomeGruppo(i)
                    TreeView1.Nodes.Add(NodoGruppo)
                Catch
                End Try
            Next

            ' An event is listed only if its column named by NomeCampoAbil is anything other than
            ' "false". For example, with "EnableTast", an EnableTast(i) of "true" lists event i,
            ' and "false" hides it. Any other column name lists no events, only the empty folders.
            For i = 0 To LocalListEvents.ID.Count - 1
                Err = False
                If NomeCampoAbil = "EnableEvAz" Then
                    If LocalListEvents.EnableEvAz(i) <> "false" Then
                        Err = True
                    End If
                Else
                    If NomeCampoAbil = "EnableTast" Then
                        If LocalListEvents.EnableTast(i) <> "false" Then
                            Err = True
                        End If
                    End If
                End If

                If Err Then
                    ' Ordinary users see just the name. When Superutente is nonzero, the ID is
                    ' appended, for example "Start [12]".
                    If Superutente = 0 Then
                        If IsDBNull(LocalListEvents.Gruppo(i)) Or LocalListEvents.Gruppo(i) = "" Then
                            NodoEvento = New TreeNode
                            NodoEvento.ImageIndex = 2
                            NodoEvento.SelectedImageIndex = 2
                            NodoEvento.Text = LocalListEvents.Name(i)
                            NodoEvento.Tag = CStr(i)
                            TreeView1.Nodes.Add(NodoEvento)
                        Else
                            NodoEvento = New TreeNode
                            NodoEvento.ImageIndex = 2
                            NodoEvento.SelectedImageIndex = 2
                            NodoEvento.Text = LocalListEvents.Name(i)
                            NodoEvento.Tag = CStr(i)
                            ' The root nodes are searched in order and the first one whose Tag
                            ' equals the event's group wins. If no folder matches, the event is
                            ' never added to the tree.
                            For j As Long = 0 To TreeView1.GetNodeCount(False) - 1
                                If TreeView1.Nodes(CInt(j)).Tag = LocalListEvents.Gruppo(i) Then
                                    TreeView1.Nodes(CInt(j)).Nodes.Add(NodoEvento)
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        ' Same placement rules as the branch above; only the node text differs.
                        If IsDBNull(LocalListEvents.Gruppo(i)) Or LocalListEvents.Gruppo(i) = "" Then
                            NodoEvento = New TreeNode
                            NodoEvento.ImageIndex = 2
                            NodoEvento.SelectedImageIndex = 2
                            NodoEvento.Text = LocalListEvents.Name(i) & " [" & LocalListEvents.ID(i) & "]"
                            NodoEvento.Tag = CStr(i)
                            TreeView1.Nodes.Add(NodoEvento)
                        Else
                            NodoEvento = New TreeNode
                            NodoEvento.ImageIndex = 2
                            NodoEvento.SelectedImageIndex = 2
                            NodoEvento.Text = LocalListEvents.Name(i) & " [" & LocalListEvents.ID(i) & "]"
                            NodoEvento.Tag = CStr(i)
                            For j As Long = 0 To TreeView1.GetNodeCount(False) - 1
                                If TreeView1.Nodes(CInt(j)).Tag = LocalListEvents.Gruppo(i) Then
                                    TreeView1.Nodes(CInt(j)).Nodes.Add(NodoEvento)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            ' The legend first shows the description of list entry 0, even if that event was
            ' filtered out of the tree.
            ImpostaStileLegenda(RichTextBox1, LeggiStr(10, nometabpag), LocalListEvents.Description(0))
            AssegnaHelp(Me, HelpProvider1, "ListaEventi.htm")
        Catch
            ' Any failure not caught by the inner handlers ends the fill early and is reported
            ' under this label. Nodes added before the failure stay in the tree.
            ControllaErrori("Sub inizializza of Form FrmEventi")
        End Try
    End Sub

    Public Sub SelezionaPrimoElemento()
        ' Only scrolls the first root node into view; it does not select it. The tree must hold at
        ' least one root node, or Nodes(0) throws.
        TreeView1.Nodes(0).EnsureVisible()
    End Sub

#End Region

End Class
