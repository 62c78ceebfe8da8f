' Lets the user pick one action from a tree of actions grouped by category, and leaves the chosen
' entry's list position in AzioneSelezionata, with -1 meaning nothing was chosen. The caller
' passes the action list to inizializza, which adds one root node per group and then hangs each
' enabled action under its group, or at the root if it has none. Pressing the mouse or Enter on a
' leaf records the selection, and the matching mouse-up or key-up closes the form. Cancel and
' Escape reset the value to -1 before closing. Hovering over a leaf shows that action's
' description in the legend box.
Option Explicit On 

Public Class FrmAzioni
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the position of the action in the ClsEvAz lists, taken from the leaf node's Tag, not
    ''' its ID value. It is -1 when nothing is selected or the form was cancelled.
    ''' </summary>
    Public AzioneSelezionata As Long

    ''' <summary>
    ''' Starts as a fresh instance from the constructor and is replaced by the caller's list in
    ''' inizializza. MouseMove and inizializza read descriptions from it by index.
    ''' </summary>
    Dim LocalListActions As ClsEvAz
    ''' <summary>
    ''' Section key passed to LeggiStr, so every caption and label on this form comes from the same
    ''' string table page.
    ''' </summary>
    Const nometabpag As String = "PagAzioni"
#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        LocalListActions = New ClsEvAz

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Program.AssegnaHelpAForm(Me, GestForm.FormNumber.ConstFrmAzioni)
    End Sub

#End Region

    Private Sub FrmAzioni_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        TreeView1.Focus()
    End Sub
    Private Sub FrmAzioni_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        If e.KeyCode = Keys.F1 Then

        End If

    End Sub

    Private Sub FrmAzioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ImageList1.Images.Clear()
        ' The order of loading fixes the image indexes used in inizializza: 0 is the closed
        ' folder, 1 the open folder and 2 the action icon. Backslashes are swapped for the
        ' platform separator so the paths also resolve where the separator differs.
        ImageList1.Images.Add(Image.FromFile((Plugin_VELRATEC.ModPlugFirmVeicolare.DirCorrente & "img\fldclosedXp.ico").Replace("\", IO.Path.DirectorySeparatorChar)))
        ImageList1.Images.Add(Image.FromFile((Plugin_VELRATEC.ModPlugFirmVeicolare.DirCorrente & "img\fldopenXp.ico").Replace("\", IO.Path.DirectorySeparatorChar)))
        ImageList1.Images.Add(Image.FromFile((Plugin_VELRATEC.ModPlugFirmVeicolare.DirCorrente & "img\azioni.ico").Replace("\", IO.Path.DirectorySeparatorChar)))

        Me.Text = Program.LeggiStr(100, nometabpag)
        CmdOK.Text = Program.LeggiStr(102, nometabpag)
        CmdAnnulla.Text = Program.LeggiStr(101, nometabpag)

        ' Clears any leftover value so the form opens with no selection.
        AzioneSelezionata = -1

    End Sub
    ''' <summary>
    ''' A node with no children and a numeric Tag counts as an action and sets the selection. A node
    ''' with children only toggles between expanded and collapsed and leaves the selection at -1, so
    ''' the mouse-up and key-up handlers do not close the form.
    ''' </summary>
    Private Sub SelezionaAzionedaTreeView(ByRef nodo As TreeNode)
        AzioneSelezionata = -1
        If IsNothing(nodo.FirstNode) Then
            If IsNumeric(nodo.Tag) Then
                AzioneSelezionata = CLng(nodo.Tag)
            End If
        Else
            ' Errors from expanding or collapsing are ignored, and the selection stays at -1.
            Try
                If nodo.IsExpanded Then
                    nodo.Collapse()
                Else
                    nodo.Expand()
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' Closes and keeps whatever selection was last made.
        Close()
    End Sub

    Private Sub CmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnnulla.Click
        AzioneSelezionata = -1
        Close()
    End Sub

    Private Sub TreeView1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
        Dim Nodo As System.Windows.Forms.TreeNode
        Nodo = TreeView1.GetNodeAt(e.X, e.Y)

        If IsNothing(Nodo) Then
            Exit Sub
        End If

        ' Leaves show the description stored at their Tag index. Group nodes show the legend title
        ' with empty text.
        If IsNothing(Nodo.FirstNode) Then
            If IsNumeric(Nodo.Tag) Then
                ImpostaStileLegenda(RichTextBox1, Program.LeggiStr(9, nometabpag), LocalListActions.Description.Item(CInt(Nodo.Tag)))
            End If
        Else
            ImpostaStileLegenda(RichTextBox1, Program.LeggiStr(9, nometabpag), "")
        End If

    End Sub

    Private Sub TreeView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        ' Selection happens on mouse-down and closing on mouse-up, so a press on a group node only
        ' expands or collapses it and the form stays open.
        If AzioneSelezionata <> -1 Then
            Close()
        End If
    End Sub

    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        Dim Nodo As System.Windows.Forms.TreeNode
        Nodo = TreeView1.GetNodeAt(e.X, e.Y)

        If IsNothing(Nodo) Then
            Exit Sub
        End If

        SelezionaAzionedaTreeView(Nodo)
    End Sub

    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        Dim Nodo As TreeNode
        Select Case e.KeyCode
            Case Keys.Enter
                With TreeView1
                    Nodo = .SelectedNode
                    If IsNothing(Nodo) Then Exit Sub
                    SelezionaAzionedaTreeView(Nodo)
                    ' Sets the same node as selected again so it stays highlighted after the
                    ' toggle or selection.
                    .SelectedNode = Nodo
                End With

            Case Keys.Escape
                AzioneSelezionata = -1
                Close()

        End Select
    End Sub

    Private Sub TreeView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyUp
        ' Pairs with the Enter handling in KeyDown: once Enter has picked a leaf, releasing the
        ' key closes the form.
        If AzioneSelezionata <> -1 Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' NomeCampoAbil chooses which enable list filters the actions, either "EnableEvAz" or
    ''' "EnableTast". With any other value Flag stays False, so no action node is added and only the
    ''' group nodes appear. An action is hidden only when its enable entry equals the exact string
    ''' "false".
    ''' </summary>
    Public Sub inizializza(ByVal ListAct As ClsEvAz, ByRef NomeCampoAbil As String)
        Me.SetStyle(ControlStyles.StandardClick, False)
        Dim Flag As Boolean

        Dim i, k As Long
        Dim NodoParziale, NodoAzione As TreeNode


        '///Inizializzazione con la lista azioni passata dal programma chiamante. Contiene tutte le possibili azioni disponibili nel programma
        Try
            LocalListActions = ListAct
            AzioneSelezionata = -1


            i = 0
            TreeView1.HideSelection = False
            TreeView1.Nodes.Clear()

            'inserisco i gruppi nel treeview
            For i = 0 To LocalListActions.NomeGruppo.Count - 1
                Try
                    ' Group nodes show DescrGruppo as their text, and their Tag is set to
                    ' NomeGruppo, which the action loop below matches against each action's
                    ' Gruppo. A group that fails to build is skipped silently.
                    NodoParziale = New TreeNode
                    NodoParziale.ImageIndex = 0
                    NodoParziale.SelectedImageIndex = 1
                    NodoParziale.Text = CType(LocalListActions.DescrGruppo.Item(CInt(i)), String)
                    NodoParziale.Tag = LocalListActions.NomeGruppo.Item(CInt(i))
                    TreeView1.Nodes.Add(NodoParziale)
                Catch
                End Try
            Next

            Dim Tipodisponibilita As String
            'inserisco l'azione nella relativo gruppo
            For i = 0 To LocalListActions.ID.Count - 1
                Flag = False
                If NomeCampoAbil = "EnableEvAz" Then
                    If Not LocalListActions.EnableEvAz.Item(i) = "false" Then Flag = True
                ElseIf NomeCampoAbil = "EnableTast" Then
                    If Not LocalListActions.EnableTast.Item(i) = "false" Then Flag = True
                End If
                If Flag Then
                    ' A TipoAzione of 0 appends string 10 to the node text, and any other value
                    ' appends string 11.
                    If LocalListActions.TipoAzione.Item(i) = 0 Then
                        Tipodisponibilita = LeggiStr(10, nometabpag)
                    Else
                        Tipodisponibilita = LeggiStr(11, nometabpag)
                    End If
                    ' When Superutente is nonzero, the action's ID is added in brackets, for
                    ' example "Name  type [42]".
                    If Superutente = 0 Then
                        If (IsDBNull(LocalListActions.Gruppo.Item(i)) Or LocalListActions.Gruppo.Item(i) = "") Then

                            NodoAzione = New TreeNode
                            NodoAzione.ImageIndex = 2
                            NodoAzione.SelectedImageIndex = 2

                            NodoAzione.Text = LocalListActions.Name.Item(CInt(i)) & "  " & Tipodisponibilita
                            ' The list position is stored as text and read back with CInt in
                            ' MouseMove and CLng in SelezionaAzionedaTreeView.
                            NodoAzione.Tag = CStr(i)
                            TreeView1.Nodes.Add(NodoAzione)
                        Else

                            NodoAzione = New TreeNode
                            NodoAzione.ImageIndex = 2
                            NodoAzione.SelectedImageIndex = 2

                            NodoAzione.Text = LocalListActions.Name.Item(CInt(i)) & "  " & Tipodisponibilita
                            NodoAzione.Tag = CStr(i)

                            'cerco il gruppo a cui devo collegare il nodo che sto creando

                            For k = 0 To TreeView1.GetNodeCount(False) - 1
                                ' Searches only the root nodes, and the first group whose Tag
                                ' equals the action's Gruppo receives the node. If no group
                                ' matches, the node is never added and the action does not appear.
                                If TreeView1.Nodes.Item(CInt(k)).Tag = LocalListActions.Gruppo.Item(i) Then
                                    TreeView1.Nodes.Item(CInt(k)).Nodes.Add(NodoAzione)
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        If (IsDBNull(LocalListActions.Gruppo.Item(i)) Or LocalListActions.Gruppo.Item(i) = "") Then

                            NodoAzione = New TreeNode
                            NodoAzione.ImageIndex = 2
                            NodoAzione.SelectedImageIndex = 2

                            NodoAzione.Text = LocalListActions.Name.Item(CInt(i)) & "  " & Tipodisponibilita & " [" & LocalListActions.ID.Item(i) & "]"
                            NodoAzione.Tag = CStr(i)
                            TreeView1.Nodes.Add(NodoAzione)
                        Else


                            NodoAzione = New TreeNode
                            NodoAzione.ImageIndex = 2
                            NodoAzione.SelectedImageIndex = 2
                            NodoAzione.Text = LocalListActions.Name.Item(CInt(i)) & "  " & Tipodisponibilita & " [" & LocalListActions.ID.Item(i) & "]"
                            NodoAzione.Tag = CStr(i)


                            'cerco il gruppo a cui devo collegare il nodo che sto creando
                            For k = 0 To TreeView1.GetNodeCount(False) - 1
                                If TreeView1.Nodes.Item(CInt(k)).Tag = LocalListActions.Gruppo.Item(i) Then
                                    TreeView1.Nodes.Item(CInt(k)).Nodes.Add(NodoAzione)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Next
            ' Fills the legend at first with the description of the first action in the list.
            ImpostaStileLegenda(RichTextBox1, Program.LeggiStr(9, nometabpag), LocalListActions.Description.Item(0))


            AssegnaHelp(Me, HelpProvider1, "ListaAzioni.htm")
        Catch
            ' Any failure while building the tree is passed to ControllaErrori with the sub name,
            ' and the nodes added so far stay in the tree.
            Program.ControllaErrori("Sub Inizializza of Form FrmAzioni")
        End Try
    End Sub
    Public Sub SelezionaPrimoElemento()
        ' Scrolls the first root node into view, which needs the tree to hold at least one node.
        TreeView1.Nodes.Item(0).EnsureVisible()
    End Sub
End Class
