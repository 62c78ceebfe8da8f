Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC
Imports GarvoTor.Stubs
Imports MySql.Data.MySqlClient

''' <summary>
''' Programming and reading a radio through the plug-in's own forms, opened from MdiFrm's tree,
''' against the stand-in radio (RadioDiProva) on ports 11 to 20, which no other test class uses.
''' The tests start as PluginFinestra says; their program folder also holds the plug-in's BDM tool
''' and dbMatr.ini, as the build puts them.
''' </summary>
<Collection("Plug-in 003")>
Public Class ProgrammingTests
    Inherits PluginFinestra

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own d holding the BDM tool
    ''' folder and dbMatr.ini copied from the build output. d &amp; "dbMatr.ini" relies on d ending
    ''' with a separator.
    ''' </summary>
    Public Sub New()
        Dim uscita As String = PluginModelTests.Uscita()
        Copia(Path.Combine(uscita, "Plugin", "VELRATEC", "BDM"), Path.Combine(d, "Plugin", "VELRATEC", "BDM"))
        File.Copy(Path.Combine(uscita, "dbMatr.ini"), d & "dbMatr.ini")
    End Sub

    ''' <summary>The window shown with this firmware current, port n chosen (RS-232), as the user or the superuser.</summary>
    Private Overloads Sub Avvia(ByVal firmware As String, ByVal porta As Integer, Optional ByVal superutente As Integer = 0)
        ' The port, serial type and user level are set on ModPlugFirmVeicolare after MyBase.Avvia
        ' and before MdiFrmPrinc is shown. DoEvents lets the shown form handle its pending
        ' messages before a test clicks its tree.
        MyBase.Avvia(False, firmware)
        ModPlugFirmVeicolare.ComPort = porta
        ModPlugFirmVeicolare.TipoSeriale = 0
        ModPlugFirmVeicolare.Superutente = superutente
        MdiFrmPrinc.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>A configuration that passes the consistency check, with values to find again.</summary>
    Private Shared Sub Configura(ByVal c As Parametri_Radio_Cassetto)
        ' Channel 1 is enabled with distinct tx and rx frequencies and a name, which are the four
        ' values Verifica checks. Password 12345 is what LeggiWard's successful read types. The
        ' customer and ad hoc code come back in the WARD row that the superuser test queries.
        c.parametri.banda = 2
        c.Canali(1).canale_abilitato.Value = 1
        c.Canali(1).freq_tx.Value = 430012500
        c.Canali(1).freq_rx.Value = 430025000
        c.Canali(1).NomeCH = "CAR 2"
        c.parametri.Password = "12345"
        c.ParCass.nomecassetto = "IMPIANTO"
        ' The superuser's check asks for the customer.
        c.parametri.nome_cliente_int = "CLIENTE"
        c.parametri.codice_adhoc = "0042"
    End Sub

    Private Shared Sub Verifica(ByVal c As Parametri_Radio_Cassetto)
        Assert.Equal(1, CInt(c.Canali(1).canale_abilitato.Value))
        Assert.Equal(430012500L, CLng(c.Canali(1).freq_tx.Value))
        Assert.Equal(430025000L, CLng(c.Canali(1).freq_rx.Value))
        ' Trimmed, so any padding on the name read back doesn't count.
        Assert.Equal("CAR 2", Trim(c.Canali(1).NomeCH))
    End Sub

    ''' <summary>The firmware's image with a configuration written into it, as CompilaSrec writes it.</summary>
    Private Function Immagine(ByVal firmware As String) As MapSrec
        Dim ms As New MapSrec
        ' Firmware names starting with "WW" use the old map layout; CFSTDY01 doesn't.
        ms.map.oldmap = firmware.StartsWith("WW")
        Assert.True(ms.ApriCryptMapSrec(d & "Firmware/" & firmware & "/" & firmware & ".cry"))
        ' cf is reset, configured, written into the image, then reset again. A test that reads the
        ' radio can therefore only find Configura's values in cf if the read brought them back
        ' from the radio's memory.
        cf.NuovoCassetto()
        Configura(cf)
        cf.LeggiEScriviCassettoinSrecord(ms, True)
        cf.NuovoCassetto()
        Return ms
    End Function

    ''' <summary>Fills the radio's memory with an image: a radio programmed with it.</summary>
    Private Shared Function Con(ByVal ms As MapSrec) As Action(Of Memoria)
        ' Each byte of each block is copied to that block's start address plus its offset, e.g.
        ' offset 3 of a block starting at 400h lands at 403h. LowLevelReadByte hands the byte back
        ' in the Long v, hence the CByte.
        Return Sub(m)
                   Dim v As Long
                   For b As Integer = 0 To ms.srec.BlockCount - 1
                       For k As Integer = 0 To ms.srec.Blocklen(b)
                           ms.srec.LowLevelReadByte(b, k, v)
                           m(ms.srec.BlockAddressStart(b) + k) = CByte(v)
                       Next
                   Next
               End Sub
    End Function

    ''' <summary>The configuration the radio's memory holds, read through the firmware's map into cf.</summary>
    Private Shared Function InMemoria(ByVal radio As RadioDiProva, ByVal firmware As String) As Parametri_Radio_Cassetto
        Dim ms As New MapSrec
        ms.map.oldmap = firmware.StartsWith("WW")
        ' The map comes from the repository's firmware folder and the data from the radio's memory
        ' file. Because the function returns cf itself, calling it overwrites whatever
        ' configuration the test had in cf.
        Assert.True(ms.ApriMapSrec(Path.Combine(PluginModelTests.Radice(), "firmware", firmware, firmware & ".map"), radio.FileMemoria))
        cf.LeggiEScriviCassettoinSrecord(ms, False)
        Return cf
    End Function

    ''' <summary>The dialog's Start, then its exit button.</summary>
    Private Shared Function Avvio(ByVal prima As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   If prima IsNot Nothing Then prima(f)
                   ' Find with True also searches nested containers. Exit is clicked by whichever
                   ' of the two names the dialog has, after Start's click returns; if neither
                   ' exists, nothing is clicked.
                   CType(f.Controls.Find("CmdStart", True)(0), Button).PerformClick()
                   For Each nome As String In {"CmdEsci", "CmdExit"}
                       If f.Controls.Find(nome, True).Length > 0 Then CType(f.Controls.Find(nome, True)(0), Button).PerformClick()
                   Next
               End Sub
    End Function

    <Fact>
    Public Sub Ward_ProgramWritesTheConfigurationIntoTheRadio()
        Avvia("WWSTDY07", 11)
        Using radio As New RadioDiProva(11, Con(Immagine("WWSTDY07")), "ward")
            ' The image already holds "CAR 2" and cf gets "PROG", so finding "PROG" in memory
            ' afterwards shows the program wrote cf; the tx frequency is the same in both.
            Configura(cf)
            cf.Canali(1).NomeCH = "PROG"
            azioni.Enqueue(Avvio(Nothing))
            Clicca(Nodo(31))
            Assert.Equal({"Programming done."}, messaggi)
            ' The main window must be enabled again once the dialog has closed.
            Assert.True(MdiFrmPrinc.Enabled)
            Dim letto As Parametri_Radio_Cassetto = InMemoria(radio, "WWSTDY07")
            Assert.Equal("PROG", Trim(letto.Canali(1).NomeCH))
            Assert.Equal(430012500L, CLng(letto.Canali(1).freq_tx.Value))
        End Using
    End Sub

    ''' <summary>Reads a programmed Ward radio from node 33, typing this password when the radio asks it; the configuration's password was 54321.</summary>
    Private Sub LeggiWard(ByVal porta As Integer, ByVal password As String)
        Avvia("WWSTDY07", porta)
        Using radio As New RadioDiProva(porta, Con(Immagine("WWSTDY07")), "ward")
            ' The radio's image holds 12345 while cf is set to 54321. Typing 12345 matches the
            ' radio, and any other password shows whether a refused read leaves cf as it was.
            cf.parametri.Password = "54321"
            ' Two actions in order: Avvio for the read dialog, then one that expects a FrmPsw and
            ' answers it.
            azioni.Enqueue(Avvio(Nothing))
            azioni.Enqueue(Sub(f)
                               Dim p As FrmPsw = CType(f, FrmPsw)
                               p.TxtPSW.Text = password
                               p.CmdOK.PerformClick()
                           End Sub)
            Clicca(Nodo(33))
        End Using
    End Sub

    <Fact>
    Public Sub Ward_ReadAsksThePasswordAndLoadsTheRadioIntoTheConfiguration()
        LeggiWard(12, "12345")
        Assert.Equal({"Reading done."}, messaggi)
        Verifica(cf)
        ' The read replaced cf's 54321 with the radio's 12345.
        Assert.Equal("12345", cf.parametri.Password)
    End Sub

    <Fact>
    Public Sub Bdm_UpdateHandsTheImageToTheBdmToolThatWritesTheRadio()
        ' The superuser's page; no serial number recorded.
        Avvia("WWSTDY07", 13, 1)
        ' No is the answer to the serial-number question, which is the only message expected.
        Risposta = DialogResult.No
        Using radio As New RadioDiProva(13, Con(Immagine("WWSTDY07")), "ward")
            Configura(cf)
            cf.Canali(1).NomeCH = "BDM"
            azioni.Enqueue(Avvio(Nothing))
            Clicca(Nodo(40))
            Assert.Equal({"Record the serial number of this radio?"}, messaggi)
            ' The image holds "CAR 2", so "BDM" in memory shows that cf's image reached the radio
            ' through the BDM tool.
            Assert.Equal("BDM", Trim(InMemoria(radio, "WWSTDY07").Canali(1).NomeCH))
        End Using
    End Sub

    Private Shared Function MappaColdFire() As String
        Return Path.Combine(PluginModelTests.Radice(), "firmware", "CFSTDY01", "CFSTDY01.map")
    End Function

    <Fact>
    Public Sub ColdFire_ProgramFindsTheRadioOnTheBusAndFlashesTheConfiguration()
        ' The dialog opens with port 1 while the radio listens on 14. The first action changes the
        ' choice to list index 13 with the second port type, so reaching the radio shows the
        ' dialog's own choice is used.
        Avvia("CFSTDY01", 1)
        Using radio As New RadioDiProva(14, Nothing, "coldfire", "5", MappaColdFire())
            Configura(cf)
            Dim trovate As New List(Of String)
            ' Port 14 on RS-485, then the search of the bus picks the radio's id.
            azioni.Enqueue(Avvio(Sub(f)
                                     Dim scelta As UcSceltaCom = CType(f, FrmProgColdFire).UcSceltaCom1
                                     scelta.CmbComPort.SelectedIndex = 13
                                     scelta.CmbPortType.SelectedIndex = 1
                                     scelta.Button1.PerformClick()
                                 End Sub))
            ' The second action takes the id list window opened by the bus search, collects the
            ' first column of every row, then confirms with Button2.
            azioni.Enqueue(Sub(f)
                               Dim lista As FrmListaPerif = CType(f, FrmListaPerif)
                               trovate.AddRange(lista.DataTable1.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
                               lista.Button2.PerformClick()
                           End Sub)
            Clicca(Nodo(31))
            ' Exactly one id, the radio's "5", was found. Only the start of the message is fixed,
            ' so only that part is compared.
            Assert.Equal({"5"}, trovate)
            Assert.Single(messaggi)
            Assert.StartsWith("Programming done in", messaggi(0))
            Verifica(InMemoria(radio, "CFSTDY01"))
            Dim m As Memoria = radio.Memoria()
            Assert.Equal(AscW("M"c), CInt(m(&HA00)))
            Assert.Equal(&H5A, CInt(m(&HA4C)))
        End Using
    End Sub

    <Fact>
    Public Sub ColdFire_ReadLoadsTheRadioIntoTheConfiguration()
        Avvia("CFSTDY01", 15)
        Using radio As New RadioDiProva(15, Con(Immagine("CFSTDY01")), "coldfire", "6", MappaColdFire())
            ' The radio answers as id 6, so that is the id typed into the read dialog.
            azioni.Enqueue(Avvio(Sub(f) CType(f, FrmReadColdFire).UcSceltaCom1.TxtIDPerif.Text = "6"))
            Clicca(Nodo(33))
            Assert.Equal({"Reading done."}, messaggi)
            Verifica(cf)
        End Using
    End Sub

    <Fact>
    Public Sub Ward_NoRadioOnThePortSaysTheRadioDoesNotAnswer()
        Avvia("WWSTDY07", 16)
        ' With kind none the port opens but nothing answers.
        Using radio As New RadioDiProva(16, Nothing, "none")
            Configura(cf)
            ' The user gives up waiting with Escape, which ends the attempts to connect.
            Dim esc As New Timer With {.Interval = 1500}
            AddHandler esc.Tick, Sub()
                                     esc.Stop()
                                     Dim f As Form = Application.OpenForms.OfType(Of FrmProgWard).First()
                                     ' OnKeyUp is protected on Control, so reflection calls it on
                                     ' the open FrmProgWard to raise KeyUp with Escape.
                                     GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.Escape)})
                                 End Sub
            azioni.Enqueue(Avvio(Sub(f) esc.Start()))
            Clicca(Nodo(31))
            Assert.Equal({"The radio does not answer."}, messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub Ward_ReadWithAWrongPasswordReadsNothingAndKeepsTheConfiguration()
        ' The radio holds 12345, so 11111 is refused. Both messages come in order, and cf keeps
        ' its own 54321 with channel 1 disabled, whereas the radio's channel 1 is enabled.
        LeggiWard(17, "11111")
        Assert.Equal({"Wrong password.", "Reading failed."}, messaggi)
        Assert.Equal("54321", cf.parametri.Password)
        Assert.Equal(0, CInt(cf.Canali(1).canale_abilitato.Value))
    End Sub

    <Fact>
    Public Sub ColdFire_NoRadioOnThePortSaysProgrammingFailed()
        Avvia("CFSTDY01", 18)
        Using radio As New RadioDiProva(18, Nothing, "none")
            Configura(cf)
            azioni.Enqueue(Avvio(Nothing))
            Clicca(Nodo(31))
            Assert.Equal({"Programming failed."}, messaggi)
        End Using
    End Sub

    <Fact>
    Public Sub ColdFire_AListOfIdsThatFailsClosesThePort()
        Avvia("CFSTDY01", 19)
        Using radio As New RadioDiProva(19, Nothing, "coldfire", "5", MappaColdFire())
            Configura(cf)
            Dim aperta As Boolean = True
            ' The ids are separated by commas; "5;6" is no id and ends the list.
            azioni.Enqueue(Sub(f)
                               Dim p As FrmProgColdFire = CType(f, FrmProgColdFire)
                               p.TextBox1.Text = "5;6"
                               p.Button1.PerformClick()
                               ' AndAlso keeps a Nothing Loc485 from being dereferenced; Nothing
                               ' counts as closed.
                               aperta = p.Loc485 IsNot Nothing AndAlso p.Loc485.loc485.IsOpen
                               p.CmdExit.PerformClick()
                           End Sub)
            Clicca(Nodo(31))
            Assert.Equal({"Programming failed."}, messaggi)
            Assert.False(aperta)
        End Using
    End Sub

    ''' <summary>
    ''' Needs MariaDB with the database and table of dbMatr.ini and dbMatr.sql (.ci/run starts it,
    ''' README says how); without it the record is refused and the test fails.
    ''' </summary>
    <Fact>
    Public Sub Ward_SuperuserRecordsTheSerialNumberOfTheRadioInTheDatabase()
        ' Random.Next excludes its upper bound, so the serial is 10000 to 99998. A fresh serial
        ' each run keeps the lookup by NUM_MATR_I from reading a row left by an earlier run.
        Dim matricola As String = New Random().Next(10000, 99999).ToString
        Avvia("WWSTDY07", 20, 1)
        Using radio As New RadioDiProva(20, Con(Immagine("WWSTDY07")), "ward")
            Configura(cf)
            azioni.Enqueue(Avvio(Nothing))
            ' The second action fills the serial-number form and confirms; the form is closed if
            ' confirming left it open.
            azioni.Enqueue(Sub(f)
                               Dim m As FrmMatricola = CType(f, FrmMatricola)
                               m.TxtMatr.Text = matricola
                               m.TxtCodMagaz.Text = "MAG1"
                               m.CmdConferma.PerformClick()
                               If m.Visible Then m.Close()
                           End Sub)
            Clicca(Nodo(31))
            Assert.Equal({"Record the serial number of this radio?", "Programming done."}, messaggi)
        End Using
        ' The connection uses the dbMatr.ini the constructor copied into d, section DB.
        Dim ini As New cInifile With {.Path = d & "dbMatr.ini", .Section = "DB"}
        ' cInifile is read by setting Key and then reading Value, so each lookup sets its key
        ' first.
        Dim campo = Function(k As String)
                        ini.Key = k
                        Return ini.Value
                    End Function
        Using c As New MySqlConnection("Server=" & campo("nomeServer") & ";Database=" & campo("nomeDb") & ";User Id=" & campo("nomeUtente") & ";Password=" & campo("Password"))
            c.Open()
            Dim q As New MySqlCommand("SELECT CLIENTE, INSERIT, FIRMWARE, CODICE_MAG, NUM_MATR_F, CODICE_ADHOC FROM WARD WHERE NUM_MATR_I = @m", c)
            q.Parameters.AddWithValue("@m", matricola)
            Using r As MySqlDataReader = q.ExecuteReader()
                Assert.True(r.Read())
                ' The six strings follow the SELECT's column order: the customer and ad hoc code
                ' from Configura, the firmware, the warehouse code typed, and the typed serial
                ' again as NUM_MATR_F.
                Assert.Equal({"CLIENTE", "PROVA", "WWSTDY07", "MAG1", matricola, "0042"}, Enumerable.Range(0, 6).Select(Function(i) r.GetString(i)))
            End Using
        End Using
        ' No pooled connection left open when the test run ends.
        MySqlConnection.ClearAllPools()
    End Sub
End Class
