Option Strict Off
Option Explicit On
Public Class FrmMsg
 
    Const nometabpag As String = "PagMsgOp"
    Const NomeTabMSG As String = "MessaggiOp"

	'Public variabled to use for all Mnesta1
    Private LocalStrVisu As Parametri_Radio_Cassetto
	Private lenrow As Integer
	Private AbilitaRedim As Boolean

	Private FrmPadre As Object
	Private CollIndex As Collection

	'End Public variabled to use for all Mnesta1
	'SubClasse che gestisce la intestazione della Tabella
	'messaggi operativi, senza dichiararla WithEvents, in modo
	'da non essere vincolati dalle sue variabili globali

	Private mystrdb As New RdBStringhe
	'End SubClasse che gestisce la intestazione della Tabella

    Public Const TablePrintable As Boolean = True
	Public GiaAttivato As Boolean

	Public Sub New()
		MyBase.New()
		InitializeComponent()
        Program.ImpostazioniBaseDataGrid(TblMsg)
        TblMsg.TableStyles(0).AlternatingBackColor = System.Drawing.Color.WhiteSmoke

        ' CollIndex must exist before any grid or list event reads it.
        CollIndex = New Collection
        GestForm.AggiungiFormDaLista(Me)
	End Sub
	
	''' <summary>
	''' KeyPreview is on, so the form sees keys before its controls. Escape or Enter in TxtScelta
	''' return focus to the grid. Escape elsewhere is passed late-bound to the MDI parent that
	''' inizializza stored in FrmPadre.
	''' </summary>
	Private Sub FrmMsg_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If Me.ActiveControl.Name = TxtScelta.Name Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Or eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
                TblMsg.Focus()
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            FrmPadre.RisettaFuoco()
        Else
            eventArgs.Handled = False
        End If
		
	End Sub
	Private Sub FrmMsg_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
		End If
	End Sub


	Private Sub FrmMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Program.LeggiStr(50, nometabpag)
        Dim oldcell As DataGridCell = TblMsg.CurrentCell
        If oldcell.ColumnNumber = 0 Then
            TblMsg.CurrentCell = New DataGridCell(TblMsg.CurrentCell.RowNumber, 1)
        End If
	End Sub
	
	'Inizializzazione del Form quando viene caricato
	Public Sub inizializza(ByVal sttrutturamsg As Parametri_Radio_Cassetto, ByVal max_len_msg As Integer)
		Dim r As Integer, c As Integer
		Dim OldRow As Long
        ' On failure nothing below runs: LocalStrVisu stays unset and the group list stays empty.
        If Not mystrdb.InizializzaDbStr(ModPlugFirmVeicolare.DirFirmwareCorrente & "FrmSpec.dat", 3, ModPlugFirmVeicolare.lingua) Then
            MessageBox.Show(Program.LeggiStr(100, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Setta la Struttura Mondiale
        LocalStrVisu = sttrutturamsg

		'Ricorda la Finestra padre
		FrmPadre = Me.MdiParent
        TblMsg.CaptionText = Program.LeggiStr(1, nometabpag)

        ' ExtendedProperties.Add throws on an existing key, so a repeated inizializza call keeps
        ' the first caption.
        If Not DSMsg.Tables(0).ExtendedProperties.ContainsKey("CaptionTable") Then
            DSMsg.Tables(0).ExtendedProperties.Add("CaptionTable", Program.LeggiStr(1, nometabpag))
        End If
        lenrow = max_len_msg
        TxtScelta.MaxLength = lenrow

		' Both controls stay disabled while the list fills. ListGroup_SelectedIndexChanged then
		' ignores the SelectedIndex set below, and EseguiComandiCambioCella skips its work, so
		' neither reads CollIndex before Aggiorna has built it.
		ListGroup.Enabled = False
		TblMsg.Enabled = False
		
		
        TblMsg.TableStyles(0).GridColumnStyles(0).HeaderText = Program.LeggiStr(22, nometabpag)
        TblMsg.TableStyles(0).GridColumnStyles(1).HeaderText = Program.LeggiStr(23, nometabpag)

        OldRow = TblMsg.CurrentRowIndex

        Dim gruppomsg As String = ""
        Dim msggroup As String = ""
        For c = 0 To LocalStrVisu.MsgOperativi.Tabella_Gruppo.Length - 1
            Dim EnableMsgG As Boolean = False
            If Not mystrdb.locds.Tables(NomeTabMSG).Columns.Contains("ENABLE") Then
                EnableMsgG = True
            Else
                If CBool(mystrdb.LeggiCampo(5000 + LocalStrVisu.MsgOperativi.Tabella_Gruppo(c), NomeTabMSG, "ENABLE")) Then
                    EnableMsgG = True
                End If
            End If

            If EnableMsgG Then
                msggroup = mystrdb.LeggiStr(5000 + LocalStrVisu.MsgOperativi.Tabella_Gruppo(c), NomeTabMSG)
                'verifica che il nome del gruppo non sia già presente nella
                'lista dei nomi
                If ListGroup.Items.Count <> 0 Then
                    ' Several group numbers may share one name; the name is added only once.
                    For r = 0 To ListGroup.Items.Count - 1
                        If ListGroup.Items(r) = msggroup Then
                            gruppomsg = ""
                            Exit For
                        Else
                            gruppomsg = msggroup
                        End If
                    Next r
                Else
                    gruppomsg = msggroup
                End If

                'aggiunge il nome del gruppo alla lista dei nomi
                If gruppomsg <> "" Then
                    ListGroup.Items.Add(gruppomsg)
                End If
            End If

        Next c
        ' ListGroup is sorted, so index 0 is the alphabetically first group. With no enabled group
        ' the list is empty and this assignment throws.
        ListGroup.SelectedIndex = 0

        Program.AssegnaHelp(Me, HelpProvider1, "Msg.htm")

        'Compila la Tabella con i messaggi operativi per il gruppo selezionato
        Aggiorna()
        ' OldRow is read before the refill. A value of -1 means no row was current, so the first
        ' row is selected.
        If OldRow < 0 Then
            TblMsg.CurrentRowIndex = 0
        Else
            TblMsg.CurrentRowIndex = OldRow
        End If


        'inzializzazione pulsanti e informazioni messaggi per RenrilioRT  
        Command1.Text = Program.LeggiStr(11, nometabpag)
        CmdRipristinaCampi.Text = Program.LeggiStr(20, nometabpag)
        CmdCancellaCampi.Text = Program.LeggiStr(21, nometabpag)
        Program.ImpostaStileLegenda(RichTextBox1, Program.LeggiStr(60, nometabpag), Program.LeggiStr(61, nometabpag) & vbCrLf & Program.LeggiStr(62, nometabpag))

        ListGroup.Enabled = True
        TblMsg.Enabled = True

    End Sub
	
	Public Sub Posiziona(ByVal posfinestra As Object, ByVal PosizControllo As Object, ByVal PosizIndice As Object)
		
	End Sub


	''' <summary>
	''' Builds one print table covering every listed group: a "---" / "--- name ---" row per group,
	''' then its messages numbered from 1. For example, group A with two messages and B with one
	''' gives rows ---, 1, 2, ---, 1. With SoloAdd the table is only appended to DSTotal.
	''' </summary>
	Public Sub Stampa(ByRef DSTotal As DataSet, ByVal SoloAdd As Boolean)
		'inizializzazione delle variabili
		Dim r As Integer, c As Integer, n_rows As Integer
		Dim progressivo As Integer
		Dim viaggi As Boolean
		Dim spemer As new DataTable
		Dim frmstamp As FrmStampa
		
		' The copy keeps the grid's schema plus the print column names without touching DSMsg.
		' Clear drops the current group's rows so the loop can fill all groups.
		SpeMer = AdattaDSaStampa(DSMsg, TblMsg).Tables(0).Copy
		SpeMer.Clear()

        Dim dr As DataRow
		Dim messaggio As String
        r = 0
        For n_rows = 0 To ListGroup.Items.Count - 1
            dr = SpeMer.NewRow
            SpeMer.Rows.Add(dr)
            SpeMer.Rows(r).Item(0) = "---"
            SpeMer.Rows(r).Item(1) = "--- " & ListGroup.Items(n_rows) & " ---"
            r = r + 1

            progressivo = 1
            ' Tabella_Gruppo is indexed by the same c as stringa, so it must be at least as long
            ' as stringa.
            For c = 0 To LocalStrVisu.MsgOperativi.stringa.Length - 1
                'inserisce solo se la voce è selezionata

                viaggi = False
                If mystrdb.LeggiStr(5000 + LocalStrVisu.MsgOperativi.Tabella_Gruppo(c), NomeTabMSG) = ListGroup.Items(n_rows) Then
                    If mystrdb.locds.Tables(NomeTabMSG).Columns.Contains("ENABLE") Then
                        If CBool(mystrdb.LeggiCampo(c, NomeTabMSG, "ENABLE")) Then
                            viaggi = True
                        End If
                    Else
                        viaggi = True
                    End If
                End If

                If viaggi Then
                    dr = SpeMer.NewRow
                    SpeMer.Rows.Add(dr)
                    SpeMer.Rows(r).Item(0) = CStr(progressivo)
                    messaggio = LocalStrVisu.MsgOperativi.stringa(c)
                    SpeMer.Rows(r).Item(1) = messaggio
                    progressivo = progressivo + 1
                    r = r + 1
                End If
            Next c
        Next n_rows

        ' The copied table keeps DTMsg's name, so DSTotal must not already hold a table with that
        ' name.
        DSTotal.Tables.Add(SpeMer)

        If Not SoloAdd Then

            frmstamp = New FrmStampa
            frmstamp.inizializza(DSTotal)
            frmstamp.ShowDialog(Me)
            frmstamp.Dispose()
        End If
	End Sub
	
	'Compila l'intera tabella con i messaggi operativi per il gruppo selezionato
	Public Sub Aggiorna()
		
		Dim k As Integer
        Dim nr As Integer, viaggi As Boolean
		Dim testo As String
		
		'INIZIALIZZO LA TABELLA CONTENENTE I MESSAGGI OPERATIVI
        ' The grid is unbound while the table refills: Mono's DataGrid, shown, takes no current
        ' cell any more once its emptied list gets a first row.
        TblMsg.DataSource = Nothing
        DTMsg.Clear()

        Dim MyDataRow As DataRow
        ' The first pass only creates empty rows, so the second pass can write DTMsg.Rows(nr) by
        ' position. The second pass also requires the group's ENABLE, so it fills at most the rows
        ' created here.
        For k = 0 To LocalStrVisu.MsgOperativi.Tabella_Gruppo.Length - 1
            viaggi = False
            ' Group names are stored at key 5000 plus the group number, and message flags at the
            ' message index. A table without an ENABLE column counts everything as enabled.
            If mystrdb.LeggiStr(5000 + LocalStrVisu.MsgOperativi.Tabella_Gruppo(k), NomeTabMSG) = ListGroup.Items(ListGroup.SelectedIndex) Then
                If mystrdb.locds.Tables(NomeTabMSG).Columns.Contains("ENABLE") Then
                    If CBool(mystrdb.LeggiCampo(k, NomeTabMSG, "ENABLE")) Then
                        viaggi = True
                    End If
                Else
                    viaggi = True
                End If
            End If
            If viaggi Then
                MyDataRow = DTMsg.NewRow
                DTMsg.Rows.Add(MyDataRow)
            End If
        Next k
        TblMsg.DataSource = DTMsg
		nr = 0

        ' CollIndex is a 1-based Collection that maps grid row r to a message index through Item(r
        ' + 1). If a group holds messages 3, 7 and 12, row 1 maps to Item(2) = 7. It is emptied
        ' before each rebuild.
        Do Until CollIndex.Count = 0
            CollIndex.Remove(1)
        Loop

        For k = 0 To LocalStrVisu.MsgOperativi.stringa.Length - 1
            viaggi = False
            ' controlla che il messaggio sia compreso nel gruppo
            ' selezionato
            If Not mystrdb.locds.Tables(NomeTabMSG).Columns.Contains("ENABLE") Then
                viaggi = True
            Else
                If CBool(mystrdb.LeggiCampo(5000 + LocalStrVisu.MsgOperativi.Tabella_Gruppo(k), NomeTabMSG, "ENABLE")) Then
                    If CBool(mystrdb.LeggiCampo(k, NomeTabMSG, "ENABLE")) Then
                        viaggi = True
                    End If
                End If
            End If
            If viaggi Then
                If mystrdb.LeggiStr(5000 + LocalStrVisu.MsgOperativi.Tabella_Gruppo(k), NomeTabMSG) = ListGroup.Items(ListGroup.SelectedIndex) Then
                    'inserisce il numero del messaggio
                    DTMsg.Rows(nr).Item(0) = CStr(nr + 1)

                    'memorizza in una collection l'indice del messaggio
                    'utilizzato in seguito per trasformare gli indici che
                    'partono da zero in numeri progressivi e continui
                    CollIndex.Add(k)
                    testo = LocalStrVisu.MsgOperativi.stringa(k)
                    DTMsg.Rows(nr).Item(1) = testo
                    nr = nr + 1
                End If
            End If
        Next k

    End Sub
	
	''' <summary>
	''' The Enabled check stops the SelectedIndex set in inizializza from refreshing the grid before
	''' setup is done.
	''' </summary>
	Private Sub ListGroup_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListGroup.SelectedIndexChanged
		If ListGroup.Enabled Then
			Aggiorna()
			EseguiComandiCambioCella()
		End If
	End Sub
	Private Function AdattaDSaStampa(ByVal ds As DataSet, ByVal dt As GarvoTor.GridEx) As DataSet
		Dim myds As New DataSet

		myds = ds.Copy
		ModStampa.AddColumnNameaDataSet(myds, dt)
		Return myds
	End Function
	
	''' <summary>
	''' Column 0 holds the read-only progressive number, so the cell is forced to column 1, the
	''' message text. TxtScelta then takes this message's own length limit, and at most three
	''' variable fields get a label.
	''' </summary>
	Private Sub EseguiComandiCambioCella()
		Dim index As Long
		
		If TblMsg.CurrentCell.ColumnNumber = 0 Then
			TblMsg.CurrentCell = New DataGridCell(TblMsg.CurrentCell.RowNumber, 1)
		End If

		If TblMsg.Enabled Then
            TxtScelta.MaxLength = LocalStrVisu.MsgOperativi.Tabella_Dimens(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1))
            TxtScelta.Text = DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber)

            'Nasconde il tipo di variabile che verrà inserita nel messaggio
            LblCampo0.Visible = False
            LblCampo1.Visible = False
            LblCampo2.Visible = False
            For index = 0 To LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).TipoScaricato.Count - 1
                If LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).TipoScaricato(index) <> "" Then
                    'visualizza il tipo di variabile che verrà inserita nel messaggio
                    'Visualizza la casella (di sola lettura) con il tipo della variabile da inserire
                    'TipoScaricato della struttura msgOperativi contiene
                    'il tipo della variabile separato da blank; if viene utilizzata
                    'per correggere tale separazione con il blank del messaggio
                    Select Case index
                        Case 0

                            LblCampo0.Visible = True
                            LblCampo0.Text = CStr(index + 1) & " ) " & LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).NumeroCampo(index) & " : " & LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).TipoScaricato(index)

                        Case 1
                            LblCampo1.Visible = True
                            LblCampo1.Text = CStr(index + 1) & " ) " & LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).NumeroCampo(index) & " : " & LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).TipoScaricato(index)

                        Case 2
                            LblCampo2.Visible = True
                            LblCampo2.Text = CStr(index + 1) & " ) " & LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).NumeroCampo(index) & " : " & LocalStrVisu.MsgOperativi.FixMsg(CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)).TipoScaricato(index)

                    End Select
                End If
            Next index
            Frame2.Enabled = True

        End If
	End Sub
	
	Private Sub EseguiComandiCancellaCampi()
		Dim i As Long
		Dim length As Long
		Dim Stringa As String
		Dim StrTmp As String
		Dim IndexMsgOp As Integer
			
		StrTmp = ""
		IndexMsgOp = CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)
		
		' Stripping runs only when the first field has its number, width and type all set.
		' Otherwise the message is left untouched.
		If (LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).NumeroCampo(0) <> "" And LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).CaratteriOccupati(0) <> "" And LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).TipoScaricato(0) <> "") Then 
			
			'copia il messaggio nella variabile di appoggio Stringa
            Stringa = DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber)
            ' Example: "Speed %3l km %s" becomes "Speed  km ". Widths 0 to 10 are covered, so
            ' "%10l" is removed too. An empty message skips the loop and the cell becomes empty.
            For i = 0 To Len(Stringa) - 1

                'cancella tutti i tipi di variabili %l, %s e %0s
                StrTmp = Replace(Stringa, "%s", "")
                StrTmp = Replace(StrTmp, "%0s", "")
                StrTmp = Replace(StrTmp, "%l", "")
                StrTmp = Replace(StrTmp, "%x", "")

                'cerca il primo %l compreso fra %0l e %9l e lo esclude
                For length = 0 To 10
                    StrTmp = Replace(StrTmp, "%" & CStr(length) & "l", "")
                Next length

                'cerca il primo %x compreso fra %0x e %9x e lo esclude
                For length = 0 To 10
                    StrTmp = Replace(StrTmp, "%" & CStr(length) & "x", "")
                Next length

            Next i

            DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber) = StrTmp
            ' Assigning TxtScelta.Text raises TextChanged, and that handler stores the stripped
            ' text into LocalStrVisu.MsgOperativi.stringa. The grid write alone does not change
            ' the structure.
            TxtScelta.Text = DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber)
		End If
	End Sub
	
	Private Sub CmdCancellaCampi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancellaCampi.Click
        EseguiComandiCancellaCampi()
    End Sub
	
	Private Sub CmdRipristinaCampi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRipristinaCampi.Click
		Dim StrTmp As String
        Dim StrDefault As String
		Dim i As Long
		Dim IndexMsgOp As Integer
        Dim IndexCampo As Long
		
		' Existing placeholders are stripped first, so restoring never doubles them.
		EseguiComandiCancellaCampi()
		
		IndexMsgOp = CollIndex.Item(TblMsg.CurrentCell.RowNumber + 1)
		If (LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).NumeroCampo(0) <> "" And LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).CaratteriOccupati(0) <> "" And LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).TipoScaricato(0) <> "") Then 
			If LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).TipoScaricato.Count <> 0 Then
				StrTmp = " "
			End If
            StrTmp = StrTmp & LTrim(DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber))
			
            'Inserisce il tipo di variabile default che verrà inserita nel
            'messaggio
            'Visualizza la casella con il tipo della variabile da inserire
            'TipoScaricato della struttura msgOperativi contiene
            'il tipo della variabile separato da blank; if viene utilizzata
            'per correggere tale separazione con il blank del messaggio
            IndexCampo = 1
            For i = 0 To LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).TipoScaricato.Count - 1
                StrDefault = StrDefault & " " & LocalStrVisu.MsgOperativi.FixMsg(IndexMsgOp).TipoScaricato(CInt(i))
            Next

            ' Example: types {"%3l", "%s"} and text "km" give " %3l %s" & " km" = " %3l %s km".
            ' Each type gets a leading blank, matching the blank-separated layout noted above.
            DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber) = StrDefault & StrTmp
            TxtScelta.Text = DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber)
		End If


	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' A confirmed reset discards every edited message, reloads the defaults from FrmSpec.dat
        ' in the current language, then refills the selected group.
        If MessageBox.Show(Program.LeggiStr(10, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            LocalStrVisu.MsgOperativi.Clearall()
            LocalStrVisu.MsgOperativi.inizializza(107, ModPlugFirmVeicolare.DirFirmwareCorrente & "FrmSpec.dat", ModPlugFirmVeicolare.lingua)

            'compila la Tabella con i messaggi operativi per il gruppo selezionato
            Aggiorna()
            EseguiComandiCambioCella()
        End If
	End Sub

	Private Sub TxtScelta_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtScelta.TextChanged
		Dim Position As Long
		Dim val As String

		val = ""
        ' Assigning Text moves the caret to the start, so the position is saved and restored after
        ' filtering.
        Position = TxtScelta.SelectionStart
        'divide ciascuna riga della Stringa in singoli caratteri
        'verifica che ciascun carattere sia ammesso
        val = Program.ModificaStringaSeNecessario(TxtScelta.Text, ModulePrinc.CaratteriAbilPerDisplay)

        'visualizza la Stringa costituita dai caratteri corretti
        'filtrati dal seguente controllo
        TxtScelta.Text = val

        If Position <> -1 Then
            TxtScelta.SelectionStart = Position
        Else
            TxtScelta.SelectionStart = 0
        End If

        'AGGIORNA LA STRUTTURA
        LocalStrVisu.MsgOperativi.stringa(CollIndex.Item(TblMsg.CurrentRowIndex + 1)) = TxtScelta.Text

        'Aggiorna la Tabella con il nuovo messaggio
        DTMsg.Rows(TblMsg.CurrentCell.RowNumber).Item(TblMsg.CurrentCell.ColumnNumber) = TxtScelta.Text
    End Sub

	Private Sub TxtScelta_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtScelta.Enter
		TxtScelta.SelectAll()
	End Sub

	''' <summary>
	''' A key typed on the grid replaces the whole message. The caret moves to the end so the next
	''' key appends instead of overwriting the selection made on Enter.
	''' </summary>
	Private Sub TblMsg_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TblMsg.KeyPress
		If Char.IsControl(eventArgs.KeyChar) AndAlso eventArgs.KeyChar <> ControlChars.Back Then Exit Sub
		TxtScelta.Focus()
		TxtScelta.Text = CStr(eventArgs.KeyChar)
		
		TxtScelta.SelectionStart = TxtScelta.TextLength
	End Sub
	
	'UPGRADE_WARNING: Event TblMsg.CurrentCellChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    
	Private Sub TblMsg_CurrentCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TblMsg.CurrentCellChanged
		EseguiComandiCambioCella()
        TxtScelta.SelectAll()
	End Sub
	
	''' <summary>
	''' HideSelection is off on TxtScelta, so this selection stays visible while the grid has focus.
	''' </summary>
	Private Sub TblMsg_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TblMsg.GotFocus
		TxtScelta.SelectAll()
	End Sub
End Class
