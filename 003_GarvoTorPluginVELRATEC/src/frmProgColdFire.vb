' Windows form that loads an encrypted S-record firmware image, fills in its device-specific
' constants and flashes it over a serial link to one device or to a list of device IDs. The serial
' type, COM port and device ID are read from CfgUser.ini in inizializza and shown in the selector
' control, and they are written back whenever the selector changes. A start click opens the image,
' compiles it with cf, creates the Rs485_232_ColdFire link, opens the port through
' EseguiComandiApriPortaselezionata and runs ScaricaFirm. ScaricaFirm puts the board in
' programming mode, stamps text fields, length and CRC into the image and sends it. Once a link
' exists, both the normal path and the exception path end in RilasciaPorta, and the form stays
' disabled while a run is in progress.
Imports GarvoTor.TalmeLin
Public Class FrmProgColdFire
#Region "Dichiarazioni"
    Private Const nometabpag As String = "PagProgCF"
    ''' <summary>
    ''' Bus identifier this program uses for itself; EseguiComandiApriPortaselezionata copies it
    ''' into identif_PC before each port open.
    ''' </summary>
    Private Const ADDR485PC As Integer = &HFFFFFE&
    Private Const NomeiniCfgUser As String = "CfgUser.ini"

    Private TipoSer As String
    Private Packlen As Integer
    Private IDPeriferica As Integer
    Private VerifyAbil As Boolean
    ''' <summary>
    ''' Declared WithEvents, so each new instance assigned here gets Loc485_Status attached
    ''' automatically, and setting it to Nothing detaches it. A fresh instance is created for every
    ''' run.
    ''' </summary>
    Public WithEvents Loc485 As Rs485_232_ColdFire

#End Region

#Region "Gestione Finestra"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Packlen = 256
    End Sub
#End Region

#Region "Gestione Comunicazione com165 virtuale"
    ''' <summary>
    ''' Runs whenever the selector control changes. It copies serial type, port and device ID to
    ''' shared state and to this form, then persists them so inizializza restores them next time.
    ''' </summary>
    Private Sub UcSceltaCom1_ModifyVar() Handles UcSceltaCom1.ModifyVar
        ModPlugFirmVeicolare.TipoSeriale = UcSceltaCom1.TipoSerialeSelez
        ModPlugFirmVeicolare.ComPort = UcSceltaCom1.PortaNumero
        Me.IDPeriferica = UcSceltaCom1.ID_Periferica
        ModificaIniCfgFile()
    End Sub
    '************************************************************************************
    '*
    '       Name:            ModificaIniCfgFile
    '
    '      Inputs:
    '
    '       Description:    Modifica variabili in CfgUser.ini
    '
    '      History:         19/10/2006  CREATED
    '
    Private Sub ModificaIniCfgFile()
        Dim Iniletto As IniFile
        ' Writes the three keys into section Global of CfgUser.ini in the user directory;
        ' inizializza reads the same keys back.
        Iniletto = New IniFile(DirUtente & "\" & NomeiniCfgUser, True)
        With Iniletto
            .AddKey("TIPOSER", ModPlugFirmVeicolare.TipoSeriale.ToString, "Global", False)
            .AddKey("COM", ModPlugFirmVeicolare.ComPort.ToString, "Global", False)
            .AddKey("ID_PERIF", Me.IDPeriferica.ToString, "Global", False)
        End With
        Iniletto.Save()
        Iniletto = Nothing
    End Sub
#End Region

#Region "Gestione Comunicazione Protocollo con RS485"
    '************************************************************************************
    '*
    '       Name:             EseguiComandiApriPortaselezionata
    '
    '      Inputs:
    '
    '       Description:     Apre e inizializza la porta selezionata
    '
    '      History:          07/05/2007  CREATED
    '
    Private Function EseguiComandiApriPortaselezionata() As Boolean
        ' Identifiers are set before the port is opened so the link addresses the configured
        ' device. TipoSeriale 0 opens RS-232 and 1 opens RS-485, both at 115200 baud; any other
        ' value returns False with no message. Event-driven message receipt is turned off.
        Me.Loc485.identif_PC = ADDR485PC
        Me.Loc485.identif_Periferica = Me.IDPeriferica
        Me.Loc485.AbilitaEventMessageReceived = False

        If ModPlugFirmVeicolare.TipoSeriale = 0 Then
            ' Close errors are swallowed because the port may not be open yet; inicom then opens
            ' it with the chosen type.
            Try
                'Chiude porta se gia aperta
                Me.Loc485.loc485.Close()
            Catch ex As Exception
            End Try

            If Not Me.Loc485.inicom(Rs485_232_ColdFire.TipoSer.Type_232, ModPlugFirmVeicolare.ComPort, 115200) Then
                ' The message text is followed by the port number; on False the caller skips the
                ' download and goes on to release the link.
                MessageBox.Show(LeggiStr(200, nometabpag) & ModPlugFirmVeicolare.ComPort, "")
                Return False
            End If
            Return True

        ElseIf ModPlugFirmVeicolare.TipoSeriale = 1 Then
            Try
                'Chiude porta se gia aperta
                Me.Loc485.loc485.Close()
            Catch ex As Exception
            End Try

            If Not Me.Loc485.inicom(Rs485_232_ColdFire.TipoSer.Type_485, ModPlugFirmVeicolare.ComPort, 115200) Then
                MessageBox.Show(LeggiStr(201, nometabpag) & " " & ModPlugFirmVeicolare.ComPort, "")
                Return False
            End If
            Return True

        Else
            Return False
        End If
    End Function
#End Region

#Region "CARICA FIRMWARE"
    Private Sub ChkVerify_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkVerify.CheckStateChanged
        ' Keeps VerifyAbil in step with the box; inizializza sets the box state, so this also runs
        ' from there.
        If ChkVerify.CheckState = CheckState.Checked Then
            Me.VerifyAbil = True
        Else
            Me.VerifyAbil = False
        End If
    End Sub
    '************************************************************************************
    '*
    '       Name:            CmdStart_Click(
    '
    '      Inputs:
    '
    '       Description:    Click per cominciare il download
    '
    '      History:         19/10/2006  CREATED
    '
    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        ' tempo1 and tempo2 bracket only ScaricaFirm, so the reported time excludes opening and
        ' compiling the image.
        Dim tempo1, tempo2 As Date

        Cursor.Current = Cursors.WaitCursor
        ' The form is disabled for the whole run and re-enabled on each exit path below.
        Me.Enabled = False
        Try
            Dim SrecdaScaricare As MapSrec

            SrecdaScaricare = New MapSrec

            SrecdaScaricare.map.oldmap = False

            ' The image path is the current firmware folder plus Nomefirmware plus .cry; if it
            ' can't be opened, nothing else is done.
            If Not SrecdaScaricare.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry") Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Enabled = True
                Exit Sub
            End If

            If CompilaSrec(cf, SrecdaScaricare) Then

                Try
                    ' A failing constructor is reported as a license problem, and the run stops
                    ' before any port is touched.
                    Loc485 = New Rs485_232_ColdFire
                Catch ex As Exception
                    ControllaErrori("License Problem")
                    Cursor.Current = Cursors.Default
                    Me.Enabled = True
                    Exit Sub
                End Try

                If EseguiComandiApriPortaselezionata() Then

                    'comincia a prendere tempo
                    tempo1 = Now
                    If Not ScaricaFirm(True, True, "", SrecdaScaricare, Me.VerifyAbil) Then
                        Cursor.Current = Cursors.Default
                        MessageBox.Show(LeggiStr(104, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'Finisce il tempo
                        tempo2 = Now
                        Cursor.Current = Cursors.Default
                        ' Elapsed seconds are minutes times 60 plus seconds; for example, 2
                        ' minutes 5 seconds shows 125.
                        MessageBox.Show(LeggiStr(102, nometabpag) & " " & (tempo2.Subtract(tempo1).Minutes * 60 + tempo2.Subtract(tempo1).Seconds) & " " & LeggiStr(103, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

            ' Reached on success and also after a failed compile or port open.
            RilasciaPorta()
            SrecdaScaricare = Nothing
            Me.Enabled = True

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Any exception from loading, compiling or flashing lands here; the port is released
            ' and the generic download error is shown.
            RilasciaPorta()
            Cursor.Current = Cursors.Default
            MessageBox.Show(LeggiStr(104, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Stops the port's reader, closes the port and releases the link object after a run, also
    ''' a failed one. Loc485 is Nothing when CompilaSrec failed.
    ''' </summary>
    Private Sub RilasciaPorta()
        If Me.Loc485 IsNot Nothing Then
            Me.Loc485.CloseCom()
            Me.Loc485.Dispose()
            GC.ReRegisterForFinalize(Me.Loc485)
            Me.Loc485 = Nothing
        End If
    End Sub
    '************************************************************************************
    '*
    '       Name:             SettaggiBaseDelProgramma
    '
    '      Inputs:
    '
    '       Description:     Setta i valori base del programma nello srecord
    '
    '      History:          07/05/2007  CREATED
    '                        16/07/2007  CREATED
    '
    Private Sub SettaggiBaseDelProgramma(ByRef SrecdaScaricare As MapSrec)
        ' Writes fixed-width text fields into named constants of the image. ScaricaFirm calls this
        ' before it computes FirmwareLen and the CRC, so any of these fields lying inside the CRC
        ' range are covered by it. Errors are reported through ControllaErrori and swallowed, so
        ' the download continues.
        Try
            Dim dataprog As String
            Dim oraprog As String
            Dim mesiprog As String
            Dim annoprog As String
            Dim Appsize As String
            Dim TipoDisp As String

            ' Device type text padded for the 16-byte TipoPeriferica field.
            TipoDisp = AdeguaStringaVisuxFirm("Mobile", 16, ("Mobile").Length + 1)
            SrecdaScaricare.ScriviLeggiStringa("TipoPeriferica", TipoDisp, 16, True)

            ' The concatenation gives "VELRATEC", the same text as this plugin's namespace suffix.
            Appsize = ("9SW0YWW" & 4)
            ' The Integer 4 was turned into text by the & above; the result is padded for the
            ' 12-byte software_prog field.
            Appsize = AdeguaStringaVisuxFirm(Appsize, 12, Appsize.Length + 1)
            SrecdaScaricare.ScriviLeggiStringa("software_prog", Appsize, 12, True)
            'Scrive Data
            oraprog = (Format(Now.Day, "00"))
            mesiprog = (Format(Now.Month, "00"))
            annoprog = (Format(Now.Year, "0000"))
            Appsize = oraprog & "/" & mesiprog & "/" & annoprog
            SrecdaScaricare.ScriviLeggiStringa("data_prog", Appsize, 11, True)
            'scrive nome utente
            Appsize = AdeguaStringaVisuxFirm(ModPlugFirmVeicolare.UserName, 16, Len(ModPlugFirmVeicolare.UserName) + 1)
            SrecdaScaricare.ScriviLeggiStringa("nome_utente", Appsize, 16, True)
            'Scrive file di configurazione
            Appsize = AdeguaStringaVisuxFirm(System.IO.Path.GetFileName(NomeFileConfigurazione), 20, System.IO.Path.GetFileName(NomeFileConfigurazione).Length + 1)
            SrecdaScaricare.ScriviLeggiStringa("configurazione", Appsize, 20, True)

            'scrive descrizione modulo
            Appsize = AdeguaStringaVisuxFirm(cf.ParCass.nomecassetto, 30, Len(cf.ParCass.nomecassetto) + 1)
            ' The module description comes from cf and, unlike the other fields, is written with
            ' the DaVisu variant.
            SrecdaScaricare.ScriviLeggiStringaDaVisu("DescrizioneModulo", Appsize, 30, True)
        Catch
            ControllaErrori("Sub SettaggiBaseDelProgramma of Form FrmProgWard")
        End Try
    End Sub
    '************************************************************************************
    '*
    '       Name:             ScaricaFirm
    '
    '      Inputs:            ResetAfter     : TRUE reset dopo aver scaricato
    '
    '      inputs:            FromBoot       : SOlo per MC68xxx float se TRUE lancia routine per
    '                                          cattura uP quando Solo BOOT
    '
    '      Inputs:            SaltaARoutinesAfter : stringa con costante indy cui saltare e runnare
    '
    '      Inputs:            mapsrecpass : Struttura con srecord da sacricare
    '
    '      Inputs:            Verifica   :  Se true verifica dopo lo scaricamento
    '
    '       Description:     Effettua Download
    '
    '      History:          07/05/2007  CREATED
    '
    Private Function ScaricaFirm(ByVal ResetAfter As Boolean, ByVal FromBoot As Boolean, ByVal SaltaARoutinesAfter As String, ByRef mapsrecpass As MapSrec, ByVal Verifica As Boolean) As Boolean
        ' Sequence: optional boot capture and reset, back door and programming mode, stamping of
        ' text fields, FirmwareLen, CRC and CRC marker into the image, sector unprotection,
        ' flashing, then clearing of boot flags in device RAM, optional reset and optional jump.
        ' Checked steps before flashing return False at once; the caller shows the error and
        ' releases the port.
        Dim Indy As Integer
        Dim RegissCrc(5) As Byte
        Dim mioArray(5) As Byte
        Dim firstconstfix As Integer
        Dim InizioMappa As Integer
        Dim Primopacchetto As Integer
        Dim UCharTest As UnsignedChar
        Dim Appui32 As UnsignedLong
        Dim risu As Boolean
        Dim appo As Long
        Dim IndyMin As Integer
        Dim IndyMax As Integer
        Dim ind As Integer


        If FromBoot Then
            If Not Me.Loc485.GestPerSoloBootProg(True) Then Return False
            Application.DoEvents()

            If Not Me.Loc485.GestPerResettaScheda() Then Return False

            ' Ticks are 100 ns, so 30000000 ticks is a 3-second busy wait that keeps pumping
            ' messages while the board restarts.
            appo = Now.Ticks
            Do While Now.Ticks < appo + 30000000
                Application.DoEvents()
            Loop
        End If

        'entra in monitor se non ci è gia

        If Not Me.Loc485.FlashProgInviaBackDoor(&H55AA1234) Then Return False
        Application.DoEvents()

        ' Programming mode is requested only after the back-door value is accepted; a refusal of
        ' either ends the download.
        If Not Me.Loc485.FlashProgEntraInProg() Then Return False
        Application.DoEvents()
        'settaggi
        SettaggiBaseDelProgramma(mapsrecpass)
        Application.DoEvents()
        ' CercaCostante gives a named constant's address in the map. FirmwareVer marks where the
        ' checked firmware starts, and FirstConstFix less one marks where it ends. Example:
        ' FirmwareVer at &H1000 and FirstConstFix at &H5000 give firstconstfix &H4FFF and
        ' FirmwareLen &H3FFF.
        Primopacchetto = mapsrecpass.map.CercaCostante("FirmwareVer", 4)

        firstconstfix = (mapsrecpass.map.CercaCostante("FirstConstFix", 4)) - 1

        Appui32 = New UnsignedLong
        Appui32.value = firstconstfix - Primopacchetto

        If Not mapsrecpass.ScriviLeggiLong("FirmwareLen", Appui32, True) Then
            Return False
        End If
        ' The CRC covers Primopacchetto through firstconstfix - 1, &H1000 to &H4FFE in the
        ' example, and is returned in RegissCrc.
        risu = mapsrecpass.srec.CalcolaCrc(Primopacchetto, firstconstfix - 1, RegissCrc)
        If Not risu Then Return False

        ' Byte 4 is forced to zero, then bytes 0 to 4 are written one at a time to consecutive
        ' addresses starting at CRCFirmware.
        RegissCrc(4) = &H0
        InizioMappa = mapsrecpass.map.CercaCostante("CRCFirmware", 4)
        ' scrive crc nella ram cosi lo carica poi nella ROM
        UCharTest = New UnsignedChar
        For ind = 0 To 4
            UCharTest.Value = RegissCrc(ind)
            If Not mapsrecpass.ScriviLeggiByteAddr(CLng(InizioMappa), UCharTest, True) Then
                Return False
            End If
            InizioMappa = InizioMappa + 1
        Next

        InizioMappa = mapsrecpass.map.CercaCostante("CRCFirmwareWritten", 4)
        ' &H5A is stored as the CRCFirmwareWritten byte once the CRC bytes are in place.
        UCharTest.Value = &H5AL

        If Not mapsrecpass.ScriviLeggiByte("CRCFirmwareWritten", UCharTest, True) Then
            Return False
        End If

        ' sblocca settori
        IndyMin = mapsrecpass.srec.IndyMin
        IndyMax = mapsrecpass.srec.IndyMax

        For Indy = IndyMin To IndyMax Step 16384
            Me.Loc485.FlashProgProtectSector(CLng(Indy), False)
        Next


        ' The image is sent with offset 0 and the Verifica flag; the boot flags, reset and jump
        ' are handled only on success.
        If Me.Loc485.FlashProgSrecord(mapsrecpass.srec, 0, Verifica) Then
            Application.DoEvents()
            ' A constant that is not found gives -1 and its write is skipped. FirstBoot gets four
            ' zero bytes and SoloBoot one zero byte in device RAM.
            Indy = mapsrecpass.map.CercaCostante("FirstBoot", 4)
            If Indy <> -1 Then
                mioArray(0) = &H0
                mioArray(1) = &H0
                mioArray(2) = &H0
                mioArray(3) = &H0

                ' scrive nella sharedram per entrare sempre in boot
                If Not Me.Loc485.ScriviIndyRAM(Indy, mioArray, 4) Then
                    Return False
                End If
                Application.DoEvents()
            End If
            Indy = mapsrecpass.map.CercaCostante("SoloBoot", 1)
            If Indy <> -1 Then
                mioArray(0) = &H0
                ' scrive nella sharedram per entrare sempre in boot
                If Not Me.Loc485.ScriviIndyRAM(Indy, mioArray, 1) Then
                    Return False
                End If
                Application.DoEvents()
            End If

            ' The reset result is not checked; the download already counts as done once the flags
            ' are written.
            If ResetAfter Then
                Application.DoEvents()
                Me.Loc485.GestPerResettaScheda()

                Application.DoEvents()
            End If

            ' Both callers in this class pass an empty string, so no jump is made from this form.
            If SaltaARoutinesAfter <> "" Then
                Indy = mapsrecpass.map.CercaCostante(SaltaARoutinesAfter, 1)
                If Indy <> -1 Then
                    Me.Loc485.GestPerSaltaALocazione(Indy)
                End If
            End If

            Return True

        Else
            Return False
        End If
    End Function
    Private Sub SvuotaSharedRam()
        ' Four writes of 64 zero bytes, at offsets 0, 64, 128 and 192 from &H20000400, clear 256
        ' bytes of device RAM. ArrayC has 65 elements, but only 64 are sent each time.
        Dim IndyramC As Integer
        Dim ArrayC(64) As Byte

        For IndyramC = 0 To 256 - 1 Step 64
            Me.Loc485.ScriviIndyRAM(IndyramC + &H20000400, ArrayC, 64)
        Next
    End Sub

#End Region

#Region "GESTIONE FINESTRA AVANZATA"
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Dropping the link first detaches the Status handler.
        Me.Loc485 = Nothing
        ' Closed first: a modal dialog only disposed leaves its owner disabled under Mono.
        Me.Close()
        Me.Dispose(True)
    End Sub
#End Region

#Region "Gestione Messaggi scrolling"
    '************************************************************************************
    '*
    '       Name:            Loc485_Status
    '
    '      Inputs:
    '
    '       Description:    Mostra numero pacchetto ricevuto
    '
    '      History:         18/10/2006  CREATED
    '
    Private Sub Loc485_Status(ByVal msg As String) Handles Loc485.Status
        ' Raised by the link during transfers; Refresh and DoEvents let the label repaint while
        ' the click handler holds the UI thread.
        Me.LblStatus.Text = msg
        Me.LblStatus.Refresh()
        Application.DoEvents()
    End Sub
#End Region

#Region "Trattamento font"
    Public Sub inizializza()
        Dim inilgg As IniFile
        Dim appuser As String
        Dim AppTipod As String
        Dim AppPerif As String

        ' Loads the stored port settings, passes them to the selector, sets the captions and
        ' decides whether verification can be chosen.
        Me.Text = LeggiStr(0, nometabpag)


        'IMPOSTAZIONE DI TIPOSER

        inilgg = New IniFile(DirUtente & "\" & "CfgUser.ini", True)
        ' An empty value leaves the current setting, and a non-numeric one makes CInt throw. COM
        ' has no default, while TIPOSER and ID_PERIF default to "0".
        appuser = inilgg.GetKeyValue("Global", "COM")
        If appuser <> "" Then
            If CInt(appuser) <> ModPlugFirmVeicolare.ComPort Then
                ModPlugFirmVeicolare.ComPort = CInt(appuser)
            End If
        End If
        AppTipod = inilgg.GetKeyValue("Global", "TIPOSER", "0")

        If AppTipod <> "" Then
            If CInt(AppTipod) <> ModPlugFirmVeicolare.TipoSeriale Then
                ModPlugFirmVeicolare.TipoSeriale = CInt(AppTipod)
            End If
        End If
        AppPerif = inilgg.GetKeyValue("Global", "ID_PERIF", "0")
        If AppPerif <> "" Then
            If CInt(AppPerif) <> Me.IDPeriferica Then
                Me.IDPeriferica = CInt(AppPerif)
            End If
        End If

        Me.UcSceltaCom1.Inizializza(ModPlugFirmVeicolare.TipoSeriale, ModPlugFirmVeicolare.ComPort, Me.IDPeriferica)
        Me.UcSceltaCom1.ablita485 = True
        CmdStart.Text = LeggiStr(20, nometabpag)
        CmdExit.Text = LeggiStr(1, nometabpag)
        ChkVerify.Text = LeggiStr(30, nometabpag)
        ChkVerify.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

        ' Superutente 0 hides the box and forces verification on; for other users the box is shown
        ' and its initial state follows the current VerifyAbil.
        If ModPlugFirmVeicolare.Superutente = 0 Then
            ChkVerify.Visible = False
            Me.VerifyAbil = True
        Else
            ChkVerify.Visible = True
        End If

        If Me.VerifyAbil Then
            ' Setting CheckState fires ChkVerify_CheckStateChanged when the state changes, which
            ' sets VerifyAbil to the same value.
            ChkVerify.CheckState = CheckState.Checked
        Else
            ChkVerify.CheckState = CheckState.Unchecked
        End If

        AssegnaHelp(Me, Me.HelpProvider1, "ProgLettApparato.htm")
        inilgg = Nothing
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Batch flashing: TextBox1 holds comma-separated device IDs, for example "3,7" gives two
        ' runs. Empty text yields one empty item, which CInt rejects, ending in the generic error.
        Dim vetid() As String = TextBox1.Text.Split(","c)
        Dim t As Integer

        Cursor.Current = Cursors.WaitCursor
        Me.Enabled = False
        Try
            Dim SrecdaScaricare As MapSrec

            SrecdaScaricare = New MapSrec

            SrecdaScaricare.map.oldmap = False

            If Not SrecdaScaricare.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry") Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Enabled = True
                Exit Sub
            End If

            If CompilaSrec(cf, SrecdaScaricare) Then

                Try
                    Loc485 = New Rs485_232_ColdFire
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    ControllaErrori("License Problem")
                    Me.Enabled = True
                    Exit Sub
                End Try

                If EseguiComandiApriPortaselezionata() Then

                    ' Each ID is written into cf and into the link, then the image is compiled
                    ' again from cf before ScaricaFirm. A failure for one ID is reported together
                    ' with that ID, and the loop goes on with a 3-second pause between devices.
                    For t = 0 To vetid.GetUpperBound(0)
                        cf.ParCass.IDCassetto.value = CInt(vetid(t))
                        Me.Loc485.identif_Periferica = CInt(vetid(t))
                        ' OrElse skips the download when compiling fails.
                        If Not CompilaSrec(cf, SrecdaScaricare) OrElse Not ScaricaFirm(True, True, "", SrecdaScaricare, Me.VerifyAbil) Then
                            MessageBox.Show(LeggiStr(104, nometabpag) & " " & vetid(t), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        System.Threading.Thread.Sleep(3000)
                    Next
                End If
            End If

            RilasciaPorta()
            SrecdaScaricare = Nothing
            Me.Enabled = True

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            RilasciaPorta()
            Cursor.Current = Cursors.Default
            MessageBox.Show(LeggiStr(104, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Enabled = True
        End Try

    End Sub
End Class
