' Flashes a ColdFire board's firmware over a serial or USB link, and can also export the compiled
' image to an S-record file. Each run opens the encrypted map/S-record, compiles it with the
' current configuration, opens the port and calls ScaricaFirm. ScaricaFirm can force the board
' into its boot program, unprotects the flash, writes and optionally verifies the image, then
' patches marker bytes and RAM. Loc485 is created anew for every run and released by
' RilasciaPorta. Frame1 stays disabled while a run is active, and the Closing handler refuses to
' close the form until it is enabled again.
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports GarvoTor.RenrilioCom
Public Class FrmProgColdFire
    ''' <summary>
    ''' Page key passed to LeggiStr for every localized string this form shows.
    ''' </summary>
    Const nometabpag As String = "PagProgCF"
    ''' <summary>
    ''' Declared WithEvents so the link's Status messages reach Loc485_Status and drive the label
    ''' and progress bar.
    ''' </summary>
    Public WithEvents Loc485 As Rs485_232_ColdFire

    ''' <summary>
    ''' Written to identif_PC before each port open, as this PC's address on the link.
    ''' </summary>
    Const ADDR485PC As Integer = &HFFFFFE
    Const NomeiniCfgUser As String = "CfgUser.ini"
    Private TipoSer As String
    Private Packlen As Integer = 256
    Private IDPeriferica As Integer
    ''' <summary>
    ''' Chooses whether ScaricaFirm verifies the written flash. It is kept in step with ChkVerify by
    ''' ChkVerify_CheckStateChanged.
    ''' </summary>
    Private VerifyAbil As Boolean

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub inizializza()
        ' Must run after construction and before the form is used, because it loads the persisted
        ' port settings into UcSceltaCom1.
        Text = LeggiStr(0, nometabpag)
        LblStatus.Text = LeggiStr(2, nometabpag)

        Dim tempVal As String
        Dim objIniFile As New IniFile(DirUtente & "\" & NomeiniCfgUser, True)

        tempVal = objIniFile.GetKeyValue("Global", "COM")
        ' A stored value replaces the shared setting only when it differs. CInt throws if the INI
        ' holds non-numeric text.
        If tempVal <> "" AndAlso CInt(tempVal) <> ComPort Then
            ComPort = CInt(tempVal)
        End If
        tempVal = objIniFile.GetKeyValue("Global", "TIPOSER", "0")
        If tempVal <> "" AndAlso CInt(tempVal) <> TipoSeriale Then
            TipoSeriale = CInt(tempVal)
        End If
        tempVal = objIniFile.GetKeyValue("Global", "ID_PERIF", "0")
        If tempVal <> "" AndAlso CInt(tempVal) <> IDPeriferica Then
            IDPeriferica = CInt(tempVal)
        End If

        UcSceltaCom1.Inizializza(TipoSeriale, ComPort, IDPeriferica)
        If Superutente Then
            UcSceltaCom1.ablita485 = True
        Else
            UcSceltaCom1.ablita485 = False
        End If

        CmdStart.Text = LeggiStr(20, nometabpag)
        CmdExit.Text = LeggiStr(1, nometabpag)
        ChkVerify.Text = LeggiStr(30, nometabpag)
        ChkVerify.TextAlign = ContentAlignment.MiddleLeft
        ChkVerify.Visible = True

        ' Non-superusers always start with verification on. Superusers keep the current
        ' VerifyAbil, which is False on a new form.
        If Superutente = 0 Then
            VerifyAbil = True
        End If

        If VerifyAbil Then
            ChkVerify.CheckState = CheckState.Checked
        Else
            ChkVerify.CheckState = CheckState.Unchecked
        End If
        AssegnaHelp(Me, HelpProvider1, "ProgLettApparato.htm")

        objIniFile = Nothing

        ' The S-record export and the multi-address batch download are shown only to superusers.
        If Superutente Then
            ButtonExportS19.Visible = True
            TextBox1.Visible = True
            Button1.Visible = True
        Else
            ButtonExportS19.Visible = False
            TextBox1.Visible = False
            Button1.Visible = False
        End If

    End Sub


    'Rimarca le variabili passate dal controllo
    Private Sub UcSceltaCom1_ModifyVar() Handles UcSceltaCom1.ModifyVar
        ' Copies the control's choice into the shared settings and persists it at once, so the
        ' next inizializza reloads the same port, type and ID.
        TipoSeriale = UcSceltaCom1.TipoSerialeSelez
        ComPort = UcSceltaCom1.PortaNumero
        IDPeriferica = UcSceltaCom1.ID_Periferica
        ModificaIniCfgFile()
    End Sub
    Private Sub ModificaIniCfgFile()
        ' Only the three Global keys are added; the Save call writes the INI back to the user
        ' directory.
        Dim objIniFile As New IniFile(DirUtente & "\" & NomeiniCfgUser, True)
        With objIniFile
            .AddKey("TIPOSER", CStr(TipoSeriale), "Global")
            .AddKey("COM", CStr(ComPort), "Global")
            .AddKey("ID_PERIF", CStr(IDPeriferica), "Global")
        End With
        objIniFile.Save()
        objIniFile = Nothing
    End Sub

    Private Function EseguiComandiApriPortaselezionata() As Boolean
        ' Addresses are set before the port opens, so every frame sent afterwards carries this PC
        ' and the selected peripheral ID.
        Loc485.identif_PC = ADDR485PC
        Loc485.identif_Periferica = IDPeriferica
        Loc485.AbilitaEventMessageReceived = False

        ' TipoSeriale 0 opens an AD4 link and 1 opens a USB_MDBUS link, both at 115200 baud. Any
        ' other value returns False without a message.
        If TipoSeriale = 0 Then
            Try
                ' Closes a port that may still be open from an earlier run. The error raised when
                ' there is none is ignored.
                Loc485.loc485.Close()
            Catch ex As Exception
            End Try
            If Not Loc485.inicom(Rs485_232_ColdFire.TipoSer.AD4, ComPort, 115200) Then
                MessageBox.Show(LeggiStr(200, nometabpag) & CStr(ComPort), "", MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If

        ElseIf TipoSeriale = 1 Then
            Try
                Loc485.loc485.Close()
            Catch ex As Exception
            End Try
            If Not Loc485.inicom(Rs485_232_ColdFire.TipoSer.USB_MDBUS, ComPort, 115200) Then
                MessageBox.Show(LeggiStr(201, nometabpag) & " " & CStr(ComPort), "", MessageBoxButtons.OK)
                Return False
            Else
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub ChkVerify_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkVerify.CheckStateChanged
        If ChkVerify.CheckState = CheckState.Checked Then
            VerifyAbil = True
        Else
            VerifyAbil = False
        End If
    End Sub

    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim MsgLoading As New FrmMsgBoxPlus


        Dim tempUchar As New UnsignedChar

        ' For non-superusers with verification off, the user is offered to turn it back on. The
        ' CheckStateChanged handler then updates VerifyAbil.
        If Superutente = 0 AndAlso ChkVerify.CheckState = CheckState.Unchecked Then
            If MessageBox.Show(LeggiStr(300, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ChkVerify.CheckState = CheckState.Checked
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        ' Disabling Frame1 blocks a second start and also blocks closing (see
        ' FrmProgColdFire_Closing). Every exit path below re-enables it.
        Frame1.Enabled = False

        Try

            Dim tempMapSrec As New MapSrec
            tempMapSrec.map.oldmap = False
            ' The encrypted firmware image is looked up from the current firmware folder and name
            ' with a .cry extension.
            If Not tempMapSrec.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry") Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Frame1.Enabled = True
                Exit Sub
            End If
            AggiornaMessaggioStato("Compilation in progress")
            ' CompilaSrec merges the configuration in cf into the image. When it fails, nothing is
            ' opened and the code skips straight to the cleanup below.
            If CompilaSrec(cf, tempMapSrec) Then
                If Superutente Then
                    Cursor.Current = Cursors.Default
                    ' A superuser may set the serial and stock code first. FrmMatricola's values
                    ' are written back to the globals, so the next run starts from them.
                    If MessageBox.Show(LeggiStr(80, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Dim FrmMat As New FrmMatricola
                        FrmMat.inizializza(cf, CodiceMagazzinoGlobal, MatricolaNumeroGlobal, IncrementoAutomatico)
                        FrmMat.ShowDialog(MdiFrmPrinc)
                        MatricolaNumeroGlobal = FrmMat.matricola
                        CodiceMagazzinoGlobal = FrmMat.codicemag
                        IncrementoAutomatico = FrmMat.incmatricola
                        Try
                            FrmMat.Dispose()
                            FrmMat = Nothing
                        Catch ex As Exception
                        End Try
                    End If
                End If

                Try
                    ' A failing constructor is reported as a license problem. The run ends before
                    ' any port is touched.
                    Loc485 = New Rs485_232_ColdFire
                Catch ex As Exception
                    ControllaErrori("License Problem")
                    Cursor.Current = Cursors.Default
                    Frame1.Enabled = True
                    Exit Sub
                End Try
                If EseguiComandiApriPortaselezionata() Then

                    ' Only AD4 shows a modeless waiting box whose single button lets the user
                    ' abort the connection wait.
                    If Loc485.TipoConnessione = Rs485_232_ColdFire.TipoSer.AD4 Then
                        MsgLoading.WindowState = FormWindowState.Normal
                        MsgLoading.Text = LeggiStr(100, "PagMsgBoxPlus")
                        MsgLoading.Frame1.Enabled = False
                        MsgLoading.Text1.Font = New Font("Arial", 16, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                        MsgLoading.Text1.ForeColor = Color.Red
                        MsgLoading.Image1.Image = ImageList1.Images(0)
                        MsgLoading.Testo(LeggiStr(101, "PagMsgBoxPlus"))
                        MsgLoading.AbilitaTasti(False, True, False, FrmMsgBoxPlus.TipiTasti.OkOnly)
                        MsgLoading.Cmd1.Text = LeggiStr(2, "PagMsgBoxPlus")
                        Try
                            MsgLoading.Cmd1.Left = (MsgLoading.Width / 2) - (MsgLoading.Cmd1.Width / 2)
                        Catch ex As Exception
                        End Try
                        MsgLoading.StartPosition = FormStartPosition.CenterScreen
                        MsgLoading.Owner = Me
                        MsgLoading.MinimizeBox = False
                        MsgLoading.MaximizeBox = False
                        MsgLoading.ControlBox = False
                        MsgLoading.FormBorderStyle = FormBorderStyle.FixedToolWindow
                        MsgLoading.Show()
                        MsgLoading.Text1.SelectionStart = 0
                        MsgLoading.Text1.SelectionLength = 0
                    End If
                    Dim FileByte(1024) As Byte
                    Dim TempoStart As Date
                    Dim TempoEnd As Date
                    TempoStart = Now
                    AggiornaMessaggioStato("Connection in Progress...")
                    Dim contatoreTentativi As Byte = 0
                    If Loc485.TipoConnessione = Rs485_232_ColdFire.TipoSer.AD4 Then
                        ' Polls for the board up to six times. It exits when the counter reaches 6
                        ' or the user presses the box's button. A board that answers on the first
                        ' try leaves the counter at 0.
                        Do While Not Loc485.GestPerControlloCollegamento
                            Application.DoEvents()
                            contatoreTentativi += 1
                            If contatoreTentativi > 5 Or MsgLoading.StatoYesNo Then
                                Exit Do
                            End If
                        Loop
                        If MsgLoading.StatoYesNo Then
                            ' Forcing the counter to 6 makes the user's abort skip the download
                            ' exactly like a timeout.
                            contatoreTentativi = 6
                            Cursor.Current = Cursors.Default
                            MessageBox.Show(LeggiStr(106, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf contatoreTentativi > 5 Then
                            Cursor.Current = Cursors.Default
                            ' timeout scaduto
                            MessageBox.Show(LeggiStr(105, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If


                    If Loc485.TipoConnessione = Rs485_232_ColdFire.TipoSer.AD4 Then

                        ' The waiting box is disposed here and set to Nothing, so the hide at the
                        ' end of the handler fails harmlessly inside its Try.
                        MsgLoading.Hide()
                        MsgLoading.Dispose()
                        MsgLoading = Nothing

                        Me.Refresh()
                        Me.Focus()
                    End If


                    Application.DoEvents()
                    ' The download runs only when at most five failed attempts were counted. On
                    ' USB the loop is skipped and the counter stays 0.
                    If contatoreTentativi <= 5 Then
                        If Not ScaricaFirm(True, True, "", tempMapSrec, VerifyAbil) Then
                            Cursor.Current = Cursors.Default
                            MessageBox.Show(LeggiStr(104, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Refresh()
                            Me.Focus()
                        Else
                            TempoEnd = Now
                            Cursor.Current = Cursors.Default
                            ' Elapsed time is shown as minutes*60+seconds. For example, 2 min 5 s
                            ' shows 125. Hours are not included.
                            MessageBox.Show(LeggiStr(102, nometabpag) & " " & CStr((TempoEnd.Subtract(TempoStart).Minutes * 60) + TempoEnd.Subtract(TempoStart).Seconds) & " " & LeggiStr(103, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Refresh()
                            Me.Focus()
                        End If

                    End If
                End If
            End If
            ' Runs after both success and failure, so the port is free for the next run.
            RilasciaPorta()
            tempMapSrec = Nothing
            Frame1.Enabled = True
            Cursor.Current = Cursors.Default
            Me.Refresh()
            Me.Focus()
        Catch ex As Exception
            Try
                ' Each cleanup step has its own Try, because Loc485 may be Nothing or already
                ' closed when the error happened.
                Loc485.CloseCom()
            Catch exc As Exception
            End Try
            Try
                Loc485.Dispose()
            Catch exc As Exception
            End Try
            Try
                GC.ReRegisterForFinalize(Loc485)
            Catch exc As Exception
            End Try
            Cursor.Current = Cursors.Default
            MessageBox.Show(LeggiStr(104, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Frame1.Enabled = True
        End Try
        AggiornaMessaggioStato("")
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0

        Try
            ' MsgLoading may already be Nothing (AD4 path) or never shown (USB). The Try absorbs
            ' both cases.
            MsgLoading.Hide()
            MsgLoading.Dispose()
            MsgLoading = Nothing
        Catch ex As Exception
        End Try
        Me.Focus()
    End Sub

    Private Function ScaricaFirm(ByVal ResetAfter As Boolean, ByVal FromBoot As Boolean, ByVal SaltaARoutinesAfter As String, ByRef mapsrecpass As MapSrec, ByVal Verifica As Boolean) As Boolean

        Dim Scheda As String
        Dim TempIndyB As New UnsignedChar
        Dim NomeFirmInt(35) As Byte
        Dim lunNomeFirmInt As Integer


        AggiornaMessaggioStato("Connection in progress")
        If FromBoot Then
            Application.DoEvents()
            ' Asks the running firmware for its name. A missing answer leaves Scheda Nothing,
            ' which is handled like a wrong name.
            If Loc485.RichiestaNomeFirm(NomeFirmInt, lunNomeFirmInt) Then
                Scheda = CStr(ConvertiInStringaVisu(NomeFirmInt, lunNomeFirmInt))
            End If
            ' Unless the name starts with "WWSBOF", the board is switched to boot-only mode and
            ' reset before programming.
            If Scheda Is Nothing OrElse Scheda.Length < 6 OrElse Scheda.Substring(0, 6) <> "WWSBOF" Then
                AggiornaMessaggioStato("Rebooting Target....Wait Please")
                Application.DoEvents()
                If Not Loc485.GestPerSoloBootProg(True) Then
                    Return False
                End If
                Application.DoEvents()
                If Not Loc485.GestPerResettaScheda() Then
                    Return False
                End If
                Dim StartTimer As Long
                StartTimer = Now.Ticks
                ' Busy-waits 20,000,000 ticks of 100 ns, that is 2 seconds, while keeping the UI
                ' responsive, so the board can restart.
                Do While Now.Ticks < StartTimer + 20000000
                    Application.DoEvents()
                Loop

            End If
        End If

        Application.DoEvents()

        ' Programming goes on only if both the back-door command and entering program mode
        ' succeed. Otherwise the function falls through to Return False.
        If Loc485.FlashProgInviaBackDoor(&H55AA1234) Then
            Application.DoEvents()
            If Loc485.FlashProgEntraInProg Then
                AggiornaMessaggioStato("In Program")
                Application.DoEvents()
                Dim kk As Integer
                ' Unprotects sectors every &H4000 bytes across the image range. For example,
                ' IndyMin 0 and IndyMax &H10000 give five calls, at 0, &H4000, &H8000, &HC000 and
                ' &H10000.
                For kk = mapsrecpass.srec.IndyMin To mapsrecpass.srec.IndyMax Step &H4000
                    Application.DoEvents()
                    Loc485.FlashProgProtectSector(kk, False)
                Next
                TempIndyB.Value = 0
                ' Clears the CRCFirmwareWritten byte in the image before flashing. The marker
                ' value is written separately at 368, only after the whole image has been
                ' programmed.
                mapsrecpass.ScriviLeggiByte("CRCFirmwareWritten", TempIndyB, True)
                Application.DoEvents()
                If Loc485.FlashProgSrecord(mapsrecpass.srec, 0, Verifica) Then
                    Application.DoEvents()
                    Dim indyscrivi As Integer
                    ' CercaCostante returns the constant's address. The later lookups treat -1 as
                    ' "not in this map".
                    indyscrivi = mapsrecpass.map.CercaCostante("CRCFirmwareWritten", 4)
                    ' NomeFirmInt is reused here as a scratch buffer for the bytes written back to
                    ' the board.
                    NomeFirmInt(0) = &H5A
                    If Not Loc485.FlashProgProgBytesRewrSect(indyscrivi, NomeFirmInt, 1) Then
                        Return False
                    End If
                    Application.DoEvents()
                    indyscrivi = mapsrecpass.map.CercaCostante("FirstBoot_BootPrg", 4)
                    If indyscrivi <> -1 Then
                        NomeFirmInt(0) = 0
                        NomeFirmInt(1) = 0
                        NomeFirmInt(2) = 0
                        NomeFirmInt(3) = 0
                        ' Zeros the 4-byte FirstBoot_BootPrg and the 1-byte SoloBoot in the
                        ' board's RAM when the map defines them.
                        If Not Loc485.ScriviIndyRAM(indyscrivi, NomeFirmInt, 4) Then
                            Return False
                        End If
                        Application.DoEvents()
                    End If
                    indyscrivi = mapsrecpass.map.CercaCostante("SoloBoot", 1)
                    If indyscrivi <> -1 Then
                        NomeFirmInt(0) = 0
                        If Not Loc485.ScriviIndyRAM(indyscrivi, NomeFirmInt, 1) Then
                            Return False
                        End If
                        Application.DoEvents()
                    End If
                    ' The ActualSetting area and both FirstBoot entries are zeroed before the
                    ' optional reset.
                    SvuotaRamActualSetting(mapsrecpass)
                    If ResetAfter Then
                        Application.DoEvents()
                        Loc485.GestPerResettaScheda()
                        Application.DoEvents()
                    End If

                    ' An optional routine name makes the board jump to that constant's address
                    ' after programming. An empty string skips this.
                    If SaltaARoutinesAfter <> "" Then
                        Dim onebyte As Long = 1
                        indyscrivi = mapsrecpass.map.CercaCostante(SaltaARoutinesAfter, onebyte)
                        If indyscrivi <> -1 Then
                            Loc485.GestPerSaltaALocazione(indyscrivi)
                        End If
                    End If

                    Return True
                End If
            End If
        End If


        'Errore Uscita dalla Funzione
        Return False

    End Function

    Private Sub SvuotaSharedRam()
        ' RamVuota has 65 elements, but each write sends only 64 zero bytes.
        Dim RamVuota(64) As Byte
        Dim KK As Integer
        KK = 0
        ' Writes four 64-byte zero blocks at offsets 0, 64, 128 and 192 from the base. The loop
        ' stops when KK reaches 256.
        Do
            Loc485.ScriviIndyRAM(&H20000400 + KK, RamVuota, 64)
            KK = KK + 64
        Loop Until KK > 255
    End Sub


    ''' <summary>
    ''' Fills the ActualSetting area with zeros in 64-byte blocks, then zeros the
    ''' FirstBoot_NormalPrg and FirstBoot_BootPrg entries for the length CercaCostante yields.
    ''' </summary>
    Private Sub SvuotaRamActualSetting(ByRef mapSrec As MapSrec)
        Dim RamVuota(64) As Byte
        Dim indy As Long
        Dim kk As Long
        Dim tempVal As Long
        'Scrivo dalla prima alla fine del Actual Setting
        For kk = 0 To 64
            RamVuota(kk) = 0
        Next
        indy = mapSrec.map.CercaCostante("ActualSetting", tempVal)
        ' Steps 64 bytes from indy to indy+tempVal inclusive. For example, indy=1000 and
        ' tempVal=130 write at 1000, 1064 and 1128, so the last block can run past the end.
        For kk = indy To indy + tempVal Step 64
            Loc485.ScriviIndyRAM(kk, RamVuota, 64)
        Next
        ' metto il goto alla prima routine
        indy = mapSrec.map.CercaCostante("FirstBoot_NormalPrg", tempVal)
        If indy <> -1 Then
            Loc485.ScriviIndyRAM(indy, RamVuota, tempVal)
        End If
        'sposto il vettore di init banco0
        indy = mapSrec.map.CercaCostante("FirstBoot_BootPrg", tempVal)
        If indy <> -1 Then
            Loc485.ScriviIndyRAM(indy, RamVuota, tempVal)
        End If

    End Sub

    ''' <summary>
    ''' Stops the port's reader, closes the port and releases the link object after a run, also
    ''' a failed one. Loc485 is Nothing when CompilaSrec failed.
    ''' </summary>
    Private Sub RilasciaPorta()
        ' Loc485 stays Nothing when CompilaSrec failed or the constructor threw, so this check
        ' makes the call harmless on those paths.
        If Loc485 IsNot Nothing Then
            Loc485.CloseCom()
            Loc485.Dispose()
            ' Puts the object back on the finalization queue after Dispose.
            GC.ReRegisterForFinalize(Loc485)
            Loc485 = Nothing
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Drops the link reference and disposes the form; any port still open is not closed here.
        Loc485 = Nothing
        Me.Dispose(True)
    End Sub

    Private Sub AggiornaMessaggioStato(ByVal msg As String)
        Dim indChar As Integer
        Dim striProgre As String
        Dim StriScan() As String
        Dim totPage As Integer
        Dim currPage As Integer


        ' Progress comes as two hex numbers in brackets. For example, "[10h,20h]" becomes "10,20",
        ' then 16*100/32, which sets the bar to 50.
        indChar = msg.IndexOf("[")
        Try
            If indChar <> -1 Then
                striProgre = msg.Substring(indChar)
                striProgre = striProgre.Replace("[", "")
                striProgre = striProgre.Replace("]", "")
                striProgre = striProgre.Replace("h", "")
                StriScan = striProgre.Split(","c)
                totPage = Convert.ToInt32(StriScan(0), 16)
                currPage = Convert.ToInt32(StriScan(1), 16)
                totPage = totPage * 100 / currPage
                ' A value above 100, a missing second number or a zero divisor throws. The Catch
                ' skips the bar update, but the label is still set.
                ProgressBar1.Value = totPage
            End If
        Catch ex As Exception
        End Try
        LblStatus.Text = msg
        LblStatus.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub Loc485_Status(ByVal msg As String) Handles Loc485.Status
        AggiornaMessaggioStato(msg)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The comma-separated list in TextBox1 gives peripheral addresses. For example, "3,7"
        ' programs address 3 and then address 7.
        Dim Arrayattivita() As String = TextBox1.Text.Split(CChar(","))

        Cursor.Current = Cursors.WaitCursor
        Frame1.Enabled = False

        Try
            Dim tempMapSrec As New MapSrec
            tempMapSrec.map.oldmap = False
            If Not tempMapSrec.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry") Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Frame1.Enabled = True
                Exit Sub
            End If

            ' The first compile only checks that the image builds. Each address is compiled again
            ' inside the loop.
            If CompilaSrec(cf, tempMapSrec) Then

                Try
                    Loc485 = New Rs485_232_ColdFire
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    ControllaErrori("License Problem")
                    Frame1.Enabled = True
                    Exit Sub
                End Try
                If EseguiComandiApriPortaselezionata() Then

                    Dim ciclo As Integer
                    For ciclo = 0 To Arrayattivita.GetUpperBound(0)

                        ' The cassette ID in cf and the link's target address are both set to the
                        ' list entry before recompiling, so each board receives an image carrying
                        ' its own ID. CInt throws on a non-numeric entry, which ends the batch in
                        ' the Catch below.
                        cf.ParCass.IDCassetto.value = CInt(Arrayattivita(ciclo))
                        Loc485.identif_Periferica = CInt(Arrayattivita(ciclo))

                        ' A failure is reported with its address, and the batch moves on to the
                        ' next entry after the 3-second pause.
                        If Not CompilaSrec(cf, tempMapSrec) OrElse Not ScaricaFirm(True, True, "", tempMapSrec, VerifyAbil) Then
                            MessageBox.Show(LeggiStr(104, nometabpag) & " " & Arrayattivita(ciclo), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        System.Threading.Thread.Sleep(3000)
                    Next

                End If

            End If

            RilasciaPorta()

            tempMapSrec = Nothing

            Frame1.Enabled = True

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            RilasciaPorta()
            Cursor.Current = Cursors.Default
            MessageBox.Show(LeggiStr(104, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Frame1.Enabled = True
        End Try
    End Sub

    Private Sub ButtonExportS19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExportS19.Click
        Dim tempbyt As New UnsignedChar

        Dim tempMapSrec As New MapSrec
        tempMapSrec.map.oldmap = False
        If Not tempMapSrec.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry") Then
            Cursor.Current = Cursors.Default
            MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' COLLAUDO_ENABLE is set to &HFF in the image before compiling.
        tempbyt.Value = &HFF
        tempMapSrec.ScriviLeggiByte("COLLAUDO_ENABLE", tempbyt, True)

        If CompilaSrec(cf, tempMapSrec) Then
            tempbyt.Value = &H5A
            ' The exported file carries the &H5A CRCFirmwareWritten value in the image itself,
            ' whereas flashing writes it to the board after programming.
            tempMapSrec.ScriviLeggiByte("CRCFirmwareWritten", tempbyt, True)

            Dim tempsave As New SaveFileDialog
            ' A cancelled dialog or an empty file name saves nothing and shows no message.
            If tempsave.ShowDialog() = DialogResult.OK And tempsave.FileName <> "" Then
                If Not tempMapSrec.srec.SavetoSrec(tempsave.FileName) Then
                    MessageBox.Show("Errore nel salvataggio", "ERRORE", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("File Salvato Correttamente", "OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If


        End If
    End Sub

    Private Sub UcSceltaCom1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UcSceltaCom1.Load

    End Sub

#Region "Gestione chiusura programmata"
    Private Sub FrmProgColdFire_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is cancelled while Frame1 is disabled, so a running download or batch cannot be
        ' interrupted by closing the form.
        If Not Frame1.Enabled Then
            e.Cancel = True
        End If
    End Sub
#End Region


End Class
