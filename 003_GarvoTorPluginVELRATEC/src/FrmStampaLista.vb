' Shows a checklist of fourteen menu and document pages to print and keeps the check marks in
' CfgUser.ini under the Global section, key Stampa, as a comma-separated string of 1s and 0s.
' inizializza fills the list with localized captions and then restores the saved marks. Each mouse
' click toggles the selected item and rewrites the setting. The print button passes the list to
' StampaTutto and then closes the form.
Imports GarvoTor


Public Class FrmStampaLista

    ''' <summary>
    ''' Table names for LeggiStr: nometab gives the form's captions and message, nometabpag the page
    ''' names shown in the list.
    ''' </summary>
    Const nometab As String = "PagMenu"
    Const nometabpag As String = "ListaMenu"
    Dim listaStampaAbilitate As CollectionRENRILIO


    Sub New()

        ' Lasciare questa chiamata. Richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        listaStampaAbilitate = New CollectionRENRILIO
        AssegnaHelpAForm(Me, GestForm.FormNumber.ConstFrmStampaLista)
    End Sub

    Private Sub FrmStampaLista_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        Select Case e.KeyCode
            Case Keys.F1

        End Select


    End Sub

    ''' <summary>
    ''' The items must be added before CreaLeggiIniCFGFileStampa(False) runs, because stored flags
    ''' are matched to list items by position.
    ''' </summary>
    Public Sub inizializza()
        Me.Text = LeggiStr(304, nometab)
        LblLista.Text = LeggiStr(300, nometab)
        List1.Items.Clear()
        'Lista Menu
        List1.Items.Add(LeggiStr(4, nometabpag))    'Anagrafica
        List1.Items.Add(LeggiStr(19, nometabpag))   'Progetti
        List1.Items.Add(LeggiStr(20, nometabpag))   'Annuncio
        List1.Items.Add(LeggiStr(21, nometabpag))   'Awaiting Commissioning
        List1.Items.Add(LeggiStr(22, nometabpag))   'Domiciliation
        List1.Items.Add(LeggiStr(11, nometabpag))   'Agenda
        List1.Items.Add(LeggiStr(9, nometabpag))    'documenti
        List1.Items.Add(LeggiStr(24, nometabpag))  'BusinnesMeeting
        List1.Items.Add(LeggiStr(15, nometabpag))   'Magazzino
        List1.Items.Add(LeggiStr(23, nometabpag))   'Ordini
        'LIsta Documenti
        List1.Items.Add(LeggiStr(13, nometabpag))    'Preventivi
        List1.Items.Add(LeggiStr(14, nometabpag))    'Fatture
        List1.Items.Add(LeggiStr(12, nometabpag))    'Contracts
        List1.Items.Add(LeggiStr(10, nometabpag))    'Accettazioni

        CreaLeggiIniCFGFileStampa(False)
        CmdStampa.Text = LeggiStr(302, nometab)
        CmdEsci.Text = LeggiStr(303, nometab)

        AssegnaHelp(Me, HelpProvider1, "StampaPagine.htm")
    End Sub

    ''' <summary>
    ''' When salva is True, writes the current check states to the ini file; otherwise reads the
    ''' stored string and applies it to the list.
    ''' </summary>
    Sub CreaLeggiIniCFGFileStampa(ByVal salva As Boolean)
        Dim oini As New cInifile, offset As Integer
        Dim contenuto As String
        Dim valorilett() As String
        ' Used when nothing is stored yet: items 0, 7 and 9 start checked, which are Anagrafica,
        ' BusinnesMeeting and Ordini in the order inizializza adds them.
        Dim valoredefault As String = "1,0,0,0,0,0,0,1,0,1,0,0,0,0"

        If salva Then
            ' Builds one flag per item, in list order. For three items checked, unchecked,
            ' checked, the result is "1,0,1".
            For offset = 0 To List1.Items.Count - 1

                If Len(contenuto) Then contenuto &= ","
                If List1.GetItemCheckState(offset) = CheckState.Checked Then
                    contenuto &= "1"
                Else
                    contenuto &= "0"
                End If
            Next
        End If
        With oini
            .Path = DirUtente & "\CfgUser.ini"
            .Section = "Global"
            .Key = "Stampa"
            If salva Then
                .Value = contenuto
            Else
                contenuto = .Value
            End If
        End With
        oini = Nothing

        If Not salva Then
            If Len(contenuto) Then
                valorilett = Split(contenuto, ",")
            Else
                valorilett = Split(valoredefault, ",")
            End If
            For offset = 0 To UBound(valorilett)
                ' Any stored value other than "0" counts as checked.
                If valorilett(offset) <> "0" Then
                    List1.SetItemCheckState(offset, CheckState.Checked)
                Else
                    List1.SetItemCheckState(offset, CheckState.Unchecked)
                End If
            Next
        End If

    End Sub

    Private Sub List1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles List1.MouseDown
        Dim i As Integer
        Dim statoTemp As Boolean

        ' Toggles the currently selected item itself and saves at once, so the ini file follows
        ' every change.
        i = List1.SelectedIndex
        If i < 0 Then Exit Sub
        statoTemp = List1.GetItemChecked(i)
        List1.SetItemChecked(i, Not statoTemp)
        CreaLeggiIniCFGFileStampa(True)
    End Sub

    Private Sub CmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEsci.Click
        Me.Dispose(True)
    End Sub

    Private Sub CmdStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStampa.Click
        ' Printing needs at least one checked item; otherwise a localized notice is shown and the
        ' form stays open.
        If List1.CheckedItems.Count Then
            StampaTutto(List1)
            Me.Dispose(True)
        Else
            MessageBox.Show(LeggiStr(301, nometab), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


End Class
