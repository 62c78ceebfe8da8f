''' <summary>
''' Shows read-only details of a module's parameter structure (firmware name and version, protocol
''' name and version, a file-derived name) along with two rich-text descriptions that can be edited.
''' A caller must invoke inizializza first: it stores the shared ClsParametriModulo, localizes
''' labels, hides the superuser tab when needed and then fills the controls through Aggiorna and
''' AggiornaPagina. Edits to the ID box and both rich-text boxes are written straight back into that
''' shared structure. The form adds itself to GestForm's list on construction and removes itself on
''' Closed.
''' </summary>
Public Class FrmParamCassetto
    Inherits System.Windows.Forms.Form
    'Text e sul resto del modulo
    Const nometabpag As String = "PagParamCass"
    'Riferimento alla struttura dinamica testuale dell'oggetto
    Private localstrutt As ClsParametriModulo
    'buffer di stato del ridimensionamento
    Private AbilitaRedim As Boolean
    'Form da cui è stata chiamata
    Private FrmPadre As Object 'Mod
    '0.4.1017.0
    Public GiaAttivato As Boolean


#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Registered here and removed again in the Closed handler, so the list keeps only forms
        ' that are open.
        GestForm.AggiungiFormDaLista(Me)
    End Sub

#End Region

    ' Metodi di inizializzazione 
    Private Sub FrmParamCassetto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '0.3.1030.0
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            ' FrmPadre is typed Object, so this call is late-bound; it holds the MdiParent
            ' captured in inizializza.
            FrmPadre.RisettaFuoco()
        Else
            'lascia la key al padre modificato 0.3.1020.0
            e.Handled = False
        End If

    End Sub

    Private Sub FrmParamCassetto_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        GestForm.RimuoviFormDaLista(Me)
    End Sub

    Public Sub AggiornaPagina()
        Try
            TxtNomeFirm.Text = localstrutt.Firmware
            ' Only the last two characters are taken as the version, e.g. "ABC12" gives "12".
            TxtVers.Text = Microsoft.VisualBasic.Right(localstrutt.Firmware, 2)
            ' Setting Text raises TxtIDScheda_TextChanged, which filters the value and writes it
            ' back into localstrutt.
            TxtIDScheda.Text = localstrutt.IDCassetto.value
            '0.4.1015.0
            Me.TxtIDScheda.Visible = False

            '0.3.0314.0 modifica automatica nome cassetto
            Me.TxtNomeCass.Enabled = False
            Me.TxtNomeCass.Text = IO.Path.GetFileNameWithoutExtension(NomeFileConfigurazione)
            Try
                ' Drops the last four characters of the file name, e.g. "Cassetto_v001" becomes
                ' "Cassetto_"; names shorter than four characters make Substring throw, and the
                ' name is then left untouched.
                Me.TxtNomeCass.Text = Me.TxtNomeCass.Text.Substring(0, Me.TxtNomeCass.TextLength - 4)
            Catch ex As System.Exception
            End Try
            ' Text set from code is not limited by MaxLength, so the 23-character limit from
            ' inizializza is enforced by hand here.
            If Me.TxtNomeCass.TextLength > 23 Then
                Me.TxtNomeCass.Text = Me.TxtNomeCass.Text.Substring(0, 23)
            End If

            'aggiunte righe => non erano presenti!!!!!! 0.3.0613.0
            TxtNomeProt.Text = localstrutt.NomeProtocollo
            TxtVerProt.Text = localstrutt.VersProtocollo.Value
            Try
                ' Text that is not valid RTF throws, and the box is cleared so the remaining
                ' fields still load.
                Rtb1.Rtf = localstrutt.DescrizioneCompleta
            Catch ex As Exception
                Rtb1.Rtf = ""
            End Try
            Try
                RTBSuperuser.Rtf = localstrutt.DescrizioneSuperutente
            Catch ex As Exception
                RTBSuperuser.Rtf = ""
            End Try

        Catch
            ControllaErrori("Sub AggiornaPagina of Form FrmParamCassetto")
        End Try

    End Sub

    Public Sub inizializza(ByVal strutt As ClsParametriModulo)
        Try
            localstrutt = strutt
            ' FrmPadre is set only here, so the Escape handling depends on inizializza having run
            ' first.
            FrmPadre = MdiParent
            ' LeggiStr takes a string index plus the table name in nometabpag, giving the
            ' localized caption.
            Text = LeggiStr(60, nometabpag) '0.3.0906.0
            LblNomeFirm.Text = LeggiStr(5, nometabpag)
            AssegnaProprietaFont(FontSizeColor.LabelSmall, LblNomeFirm)
            TxtNomeFirm.Enabled = False
            LblVers.Text = LeggiStr(6, nometabpag)
            AssegnaProprietaFont(FontSizeColor.LabelSmall, LblVers)
            TxtVers.MaxLength = 3
            TxtVers.Enabled = False
            LblIDScheda.Text = LeggiStr(7, nometabpag)
            LblIDScheda.Visible = False
            AssegnaProprietaFont(FontSizeColor.LabelSmall, LblIDScheda)
            LblNomeCass.Text = LeggiStr(8, nometabpag)
            AssegnaProprietaFont(FontSizeColor.LabelSmall, LblNomeCass)
            TxtNomeCass.MaxLength = 23
            LblNomeProt.Text = LeggiStr(9, nometabpag)
            AssegnaProprietaFont(FontSizeColor.LabelSmall, LblNomeProt)
            TxtNomeProt.Enabled = False
            LblVerProt.Text = LeggiStr(10, nometabpag)
            AssegnaProprietaFont(FontSizeColor.LabelSmall, LblVerProt)
            TxtVerProt.MaxLength = 3
            TxtVerProt.Enabled = False
            TabControl1.TabPages.Item(0).Text = LeggiStr(11, nometabpag)
            TabControl1.TabPages.Item(1).Text = LeggiStr(12, nometabpag)

            ' Both tab captions are set before this point; when the page at index 1 is removed for
            ' non-superusers, only the first tab is left.
            If Superutente = 0 Then
                TabControl1.TabPages.Remove(TabControl1.TabPages.Item(1))
            Else
                TabControl1.TabPages.Item(1).Enabled = True
            End If

            ' Runs last, after every control has been set up, so that loading values happens on a
            ' fully prepared form.
            Aggiorna()
        Catch
            ControllaErrori("Sub inizializza of Form FrmParamCassetto")
        End Try
    End Sub

    Public Sub Aggiorna()
        AggiornaPagina()

    End Sub

    Public Sub Posiziona(ByVal posfinestra, ByVal PosizControllo, ByVal PosizIndice)
        'posizionamento diretto al parametro

    End Sub

    Private Sub TxtIDScheda_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDScheda.Enter
        TxtIDScheda.SelectAll()
    End Sub

    Private Sub TxtIDScheda_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIDScheda.TextChanged
        Try
            ' The upper bound handed to SoloNumeri is 2^24 - 1 = 16777215.
            TxtIDScheda.Text = SoloNumeri(TxtIDScheda.Text, 2 ^ 24 - 1)
            localstrutt.IDCassetto.value = TxtIDScheda.Text
        Catch
            ControllaErrori("Sub TxtIDScheda_TextChanged of Form FrmParamCassetto")
        End Try
    End Sub

    Private Sub Rtb1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rtb1.Enter
        Rtb1.SelectAll()
    End Sub

    Private Sub Rtb1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Rtb1.TextChanged
        ' Every edit copies the complete RTF back into the shared structure.
        localstrutt.DescrizioneCompleta = Rtb1.Rtf
    End Sub

    Private Sub RTBSuperuser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTBSuperuser.Enter
        RTBSuperuser.SelectAll()
    End Sub

    Private Sub RTBSuperuser_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTBSuperuser.TextChanged
        ' As with Rtb1, the superuser description is saved on every change, including changes made
        ' by AggiornaPagina.
        localstrutt.DescrizioneSuperutente = RTBSuperuser.Rtf
    End Sub
End Class
