' Keeps one MapSrec, created in the constructor, for all the handlers. ApriSrec loads it from an
' encrypted .cry file named after the current firmware. The list and map buttons open other forms
' on it, and the read and write buttons pass it to
' RadioStrutture.cf.LeggiEScriviCassettoinSrecord. Load it first: read and write stop with a
' message while Caricato is false.
Partial Public Class FrmPuls

    ''' <summary>
    ''' Created once in New and never reassigned, so each handler sees whatever the last ApriSrec
    ''' call loaded.
    ''' </summary>
    Public a As MapSrec

    'Chiamata richiesta da Progettazione Windows Form.
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata InitializeComponent
        a = New MapSrec()
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

    End Sub

    Private Sub Command31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command31.Click
        Call GestForm.ApriForm(15, 0, 0, 0, True, False)
    End Sub

    Private Sub Command23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command23.Click
        Dim FrmLista As New FrmLista
        FrmLista.CreaListaSrec(a)
        FrmLista.ShowDialog()
        ' ShowDialog blocks until the list is closed, so Dispose runs only after the user has
        ' finished with it.
        FrmLista.Dispose()
        FrmLista = Nothing
    End Sub

    Private Sub Command32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command32.Click

    End Sub

    Private Sub ApriSrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriSrec.Click
        ' This flag is set on every open attempt, before the open, and stays set even when the
        ' open fails.
        a.map.oldmap = True
        ' The path is built by plain concatenation, so DirFirmwareCorrente must already end with a
        ' separator.
        If Not a.ApriCryptMapSrec(ModPlugFirmVeicolare.DirFirmwareCorrente + ModPlugFirmVeicolare.Nomefirmware + ".cry") Then
            MessageBox.Show("Errore")
        End If
    End Sub

    Private Sub Command9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command9.Click
        Dim frmmap As New FrmMapSrec
        frmmap.inizializza(a)
        ' Show is not modal, so the map form stays open beside this one and is not disposed here.
        frmmap.Show()
    End Sub

    Private Sub LeggiSrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeggiSrec.Click
        Cursor.Current = Cursors.WaitCursor
        If Not a.Caricato Then
            MessageBox.Show("Srec non caricato")
            Exit Sub
        End If
        ' False selects reading, and afterwards the form disposes itself. The write handler passes
        ' True and leaves the form open.
        RadioStrutture.cf.LeggiEScriviCassettoinSrecord(a, False)
        Cursor.Current = Cursors.Default
        Me.Dispose()
    End Sub

    Private Sub ScriviSrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriviSrec.Click
        Cursor.Current = Cursors.WaitCursor
        If Not a.Caricato Then
            MessageBox.Show("Srec non caricato")
            Exit Sub
        End If
        RadioStrutture.cf.LeggiEScriviCassettoinSrecord(a, True)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub FrmProva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrmProva.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'prendiamo i dati del nostro host

        'host entry ci conterra' tutte le info
        Dim host As New Net.IPHostEntry

        'dns.resolve function ci da' i dettagli 
        'di un dato host che viene passato come parametro
        For Each ip As Net.IPAddress In Net.Dns.Resolve(System.Windows.Forms.SystemInformation.ComputerName).AddressList
            Console.WriteLine(ip.ToString)
        Next ip
    End Sub

End Class
