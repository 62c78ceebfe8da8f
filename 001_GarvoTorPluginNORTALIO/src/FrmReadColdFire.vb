''' <summary>
''' Reads a connected device's stored program and loads it into the current drawer data (cf), over
''' RS485/USB or a plain COM port. The port type, port number and device ID come from UcSceltaCom1.
''' They are saved to CfgUser.ini in the user folder on every change and reloaded by inizializza.
''' CmdStart_Click runs the whole sequence: confirm discarding the current data, create Loc485, open
''' the port, wait for the link when required, check firmware and password in
''' LeggiSettaggiBaseDelProgramma, download the S-record map and hand it to cf. Loc485 is created
''' anew on each start and closed and released at the end, and Loc485_Status turns its progress
''' messages into the progress bar.
''' </summary>
Public Class FrmReadColdFire
    Private Const nometabpag As String = "PagReadCF"
    ''' <summary>
    ''' Sent to the driver as identif_PC each time the port is opened, alongside the device's own
    ''' ID.
    ''' </summary>
    Private Const ADDR485PC As Integer = &HFFFFFE
    Private Const NomeiniCfgUser As String = "CfgUser.ini"
    Private TipoSer As String
    Private Packlen As Integer
    Private IDPeriferica As Integer
    ''' <summary>
    ''' WithEvents is what lets Loc485_Status receive this object's Status event. A new instance is
    ''' assigned on each start and set back to Nothing after use.
    ''' </summary>
    Public WithEvents Loc485 As GarvoTor.RenrilioCom.Rs485_232_ColdFire

    Public Sub New()
        MyBase.New()
        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        Packlen = 256
    End Sub

    ''' <summary>
    ''' Copies the control's selection into the shared port settings and the local device ID, then
    ''' writes them to the ini at once so the next inizializza restores them.
    ''' </summary>
    Private Sub UcSceltaCom1_ModifyVar() Handles UcSceltaCom1.ModifyVar
        TipoSeriale = UcSceltaCom1.TipoSerialeSelez
        ComPort = UcSceltaCom1.PortaNumero
        IDPeriferica = UcSceltaCom1.ID_Periferica
        ModificaIniCfgFile()
    End Sub

    Private Sub ModificaIniCfgFile()
        Dim objIniFile As New IniFile(DirUtente + "\" + NomeiniCfgUser, True)

        With objIniFile
            ' These key names and the "Global" section must match those read back in inizializza.
            .AddKey("TIPOSER", TipoSeriale.ToString, "Global")
            .AddKey("COM", ComPort.ToString, "Global")
            .AddKey("ID_PERIF", IDPeriferica.ToString, "Global")
        End With
        objIniFile.Save()
        objIniFile = Nothing
    End Sub

    ''' <summary>
    ''' Returns True only if the port opened. TipoSeriale 0 opens RS485_USB, 1 opens a COM port,
    ''' both at 115200. Any other value returns False without touching the port.
    ''' </summary>
    Private Function EseguiComandiApriPortaselezionata() As Boolean
        Loc485.identif_PC = ADDR485PC
        Loc485.identif_Periferica = IDPeriferica
        Loc485.AbilitaEventMessageReceived = False

        If TipoSeriale = 0 Then
            ' Closing first frees a port left open by an earlier run. The exception from closing a
            ' port that was never opened is ignored.
            Try
                Loc485.loc485.Close()
            Catch ex As Exception

            End Try
            If Not Loc485.inicom(GarvoTor.RenrilioCom.Rs485_232_ColdFire.TipoSer.RS485_USB, ComPort, 115200) Then
                MessageBox.Show(LeggiStr(200, nometabpag) + Err.Number.ToString + Err.Description, "", MessageBoxButtons.OK)
                Return False
            End If
            Return True
        ElseIf TipoSeriale = 1 Then
            Try
                Loc485.loc485.Close()
            Catch ex As Exception

            End Try
            If Not Loc485.inicom(GarvoTor.RenrilioCom.Rs485_232_ColdFire.TipoSer.COM, ComPort, 115200) Then
                MessageBox.Show(LeggiStr(201, nometabpag), "", MessageBoxButtons.OK)
                Return False
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False and changes nothing if the user answers No. On Yes it closes all child
    ''' windows, starts a new drawer in cf and clears the configuration file names and the MDI
    ''' title, so the data read from the device is not tied to any file.
    ''' </summary>
    Private Function leggiFile() As Boolean
        If MessageBox.Show(LeggiStr(300, nometabpag), LeggiStr(301, nometabpag), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
            Return False
        End If
        Cursor.Current = Cursors.WaitCursor

        CloseAllChild()

        cf.NuovoCassetto()
        NomeFileConfigurazione = ""
        NomeFileConfigurazioneTmp = ""
        MdiFrmPrinc.AggiornaTitoloMDi("")
        Cursor.Current = Cursors.Default
        Return True
    End Function

    Private Sub CmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim objFrmwait As New FrmMsgBoxPlus
        Dim objMapSrec As MapSrec

        Cursor.Current = Cursors.WaitCursor
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True

        '---leggi file---
        If leggiFile() Then
            Frame1.Enabled = False

            Try
                objMapSrec = New MapSrec
                objMapSrec.map.oldmap = False

                CloseAllChild()
                'Crea classe
                Try
                    ' A failure to construct the driver is reported as a licence problem and ends
                    ' the handler.
                    Loc485 = New GarvoTor.RenrilioCom.Rs485_232_ColdFire
                Catch ex As Exception
                    ControllaErrori("License Problem")
                    Exit Sub
                End Try
                If EseguiComandiApriPortaselezionata() Then
                    ' Connection type 1 gets a non-modal wait dialog with a single centred button.
                    ' The button's StatoYesNo flag is polled below so the user can cancel the link
                    ' check.
                    If Loc485.TipoConnessione = 1 Then
                        objFrmwait.WindowState = FormWindowState.Normal
                        objFrmwait.Text = LeggiStr(100, "PagMsgBoxPlus")
                        objFrmwait.Frame1.Enabled = False
                        objFrmwait.Text1.Font = New Font("Arial", 16, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                        objFrmwait.Text1.ForeColor = Color.Red
                        objFrmwait.Image1.Image = ImageList1.Images(0)
                        objFrmwait.Testo(LeggiStr(101, "PagMsgBoxPlus"))
                        objFrmwait.AbilitaTasti(False, True, False, FrmMsgBoxPlus.TipiTasti.OkOnly)
                        objFrmwait.Cmd1.Text = LeggiStr(2, "PagMsgBoxPlus")
                        Try
                            objFrmwait.Cmd1.Left = objFrmwait.Width / 2 - objFrmwait.Cmd1.Width / 2
                        Catch ex As Exception

                        End Try
                        objFrmwait.StartPosition = FormStartPosition.CenterScreen
                        objFrmwait.Owner = Me
                        objFrmwait.MinimizeBox = False
                        objFrmwait.MaximizeBox = False
                        objFrmwait.ControlBox = False
                        objFrmwait.FormBorderStyle = FormBorderStyle.FixedToolWindow

                        objFrmwait.Show()

                        objFrmwait.Text1.SelectionStart = 0
                        objFrmwait.Text1.SelectionLength = 0

                    End If

                    Dim buffer(1024) As Byte
                    Dim i As Byte
                    Dim start As Date
                    '---comunicazione con la periferica---

                    start = Now
                    ' i counts failed link checks and decides below whether the read goes ahead.
                    ' For connection types other than 1 it stays 0, so the read always proceeds.
                    i = 0

                    If Loc485.TipoConnessione = 1 Then
                        ' Polls the link check until it succeeds, pumping messages so the dialog
                        ' stays responsive. Six failures in a row leave i at 6 and end the loop. A
                        ' cancel also ends it.
                        Do While Not Loc485.GestPerControlloCollegamento
                            Application.DoEvents()
                            i += CType(1, Byte)
                            If i > 5 Or objFrmwait.StatoYesNo Then Exit Do
                        Loop
                        ' A cancel forces i to 6 so the "i < 5" gate below skips the read, just as
                        ' a timeout does.
                        If objFrmwait.StatoYesNo Then
                            i = 6
                            Cursor.Current = Cursors.Default

                            MessageBox.Show(LeggiStr(106, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf i > 5 Then
                            Cursor.Current = Cursors.Default

                            MessageBox.Show(LeggiStr(105, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    If Loc485.TipoConnessione = 1 Then
                        objFrmwait.Hide()
                        objFrmwait.Dispose()

                        objFrmwait = Nothing

                        Me.Refresh()
                        Me.Focus()
                    End If

                    Application.DoEvents()
                    ' The read goes ahead only if the link answered within its first five checks.
                    ' For example, success at the third check leaves i = 2.
                    If i < 5 Then
                        ' If the firmware or password check fails, the board is reset and the
                        ' driver released here, because the cleanup below is skipped by Exit Sub.
                        If Not LeggiSettaggiBaseDelProgramma(objMapSrec) Then
                            Loc485.GestPerResettaScheda()
                            Loc485.CloseCom()
                            Loc485.Dispose()
                            Loc485 = Nothing
                            Frame1.Enabled = True

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub
                        End If
                        ' LeggiFirmSrec fills objMapSrec.srec from the device. On success the map
                        ' is handed to cf to fill the drawer. Both outcomes reset the board before
                        ' reporting.
                        If Loc485.LeggiFirmSrec(objMapSrec.srec) Then

                            LblStatus.Text = LeggiStr(70, nometabpag)
                            ProgressBar1.Visible = False
                            ProgressBar1.Value = 0

                            cf.LeggiEScriviCassettoinSrecord(objMapSrec, False)


                            Loc485.GestPerResettaScheda()
                            MessageBox.Show(LeggiStr(103, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Cursor = Cursors.Default
                        Else
                            Loc485.GestPerResettaScheda()

                            MessageBox.Show(LeggiStr(102, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Cursor = Cursors.Default

                        End If

                    End If
                    ' Errors here are ignored so that the controls are always re-enabled below.
                    Try
                        Loc485.CloseCom()
                        Loc485.Dispose()
                        Loc485 = Nothing
                    Catch ex As Exception

                    End Try
                End If
                Frame1.Enabled = True
                LblStatus.Text = ""

                Cursor.Current = System.Windows.Forms.Cursors.Default
            Catch ex As Exception
                MessageBox.Show(LeggiStr(102, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Frame1.Enabled = True
                Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the device's firmware name matches the loaded one and any required
    ''' password was given. In that case it also loads the matching encrypted map into
    ''' SrecdaScaricare and shows the device's program details in TxtParam. Every other path shows a
    ''' message or logs the error and returns False.
    ''' </summary>
    Private Function LeggiSettaggiBaseDelProgramma(ByRef SrecdaScaricare As MapSrec) As Boolean
        Dim indice As Long
        Dim nbyte As Long
        Dim numbyte As New UnsignedChar
        Dim lunPacchetto As Long
        Dim risposta As Boolean
        Dim byteric As New UnsignedShort
        Dim buffer(35) As Byte
        Dim StrFirmInRw As String
        Dim StrSrecordFirm As String
        Dim StrNomeUtente As String
        Dim StrPsw As String
        Dim strSottoVer As String

        Dim frmPassword As FrmPsw
        ' Byte lengths of the fields read with LeggiIndyRAM. The password read uses LunStrPsw + 1,
        ' that is 5 bytes.
        Const lunstrSottoVer As Byte = 12
        Const LunStrPsw As Byte = 4
        Const Lunnome As Byte = 16
        Const lungdata As Byte = 10

        Try
            With Loc485

                ' Fills buffer with the firmware name and lunPacchetto with its length. nbyte is
                ' later reused as the loop index.
                risposta = .RichiestaNomeFirm(buffer, lunPacchetto)
                nbyte = lunPacchetto


                If risposta Then
                    StrFirmInRw = ConvertiInStringaVisu(buffer, nbyte)

                    ' On a first-8-character mismatch it tries to switch the program to a
                    ' compatible firmware. Here the whole device string must equal a list entry. A
                    ' name shorter than 8 characters throws, and that exception is ignored here.
                    Try
                        If StrFirmInRw.Substring(0, 8) <> Nomefirmware Then
                            InizializzaFirmwaresperPlugin()
                            If Not IsNothing(ListaFirmWareCompatibili) Then
                                For nbyte = 0 To ListaFirmWareCompatibili.Count - 1
                                    If StrFirmInRw = ListaFirmWareCompatibili.Item(CInt(nbyte)) Then
                                        Nomefirmware = ListaFirmWareCompatibili.Item(CInt(nbyte))
                                        CambioFirmware()
                                        MdiFrmPrinc.AggiornaBarra()
                                        Exit For
                                    End If
                                Next
                            End If

                        End If
                    Catch

                    End Try


                    ' Compares only the first 8 characters of the device string with the current
                    ' firmware name. This same Substring throws again for short names, which the
                    ' outer Catch reports.
                    If StrFirmInRw.Substring(0, 8) = Nomefirmware Then

                        ' The map file is DirFirmwareCorrente + Nomefirmware + ".cry". If it fails
                        ' to open, message 101 is shown and the steps below still run.
                        If Not SrecdaScaricare.ApriCryptMapSrec(DirFirmwareCorrente + Nomefirmware + ".cry") Then
                            Cursor.Current = Cursors.Default

                            MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                        ' Only users with Superutente = 0 get the password check. An empty stored
                        ' password skips the dialog and compares "" with "", so it passes. A
                        ' failed read of the stored password refuses access.
                        If Superutente = 0 Then

                            frmPassword = New FrmPsw
                            indice = SrecdaScaricare.cercaindy("password")
                            StrPsw = ""

                            If .LeggiIndyRAM(StrPsw, indice, LunStrPsw + 1) Then
                                StrPsw = AdattaStringaLettaPerVisu(StrPsw).Trim
                                If StrPsw.Length <> 0 Then
                                    frmPassword.inizializza(cf)
                                    frmPassword.ShowDialog()
                                    strSottoVer = frmPassword.StrPassw
                                Else
                                    strSottoVer = ""
                                End If

                                If strSottoVer <> StrPsw Then
                                    MessageBox.Show(LeggiStr(40, nometabpag), "", MessageBoxButtons.OK)

                                    LeggiSettaggiBaseDelProgramma = False
                                    Exit Function
                                End If
                            Else
                                MessageBox.Show(LeggiStr(17, nometabpag), "", MessageBoxButtons.OK)
                                LeggiSettaggiBaseDelProgramma = False
                                Exit Function
                            End If
                        End If
                        Dim strcaricatore, strdataprog As String


                        ' Each field is located by name in the map and then read from device RAM.
                        ' Null characters are stripped so the strings display cleanly.
                        indice = SrecdaScaricare.cercaindy("software_prog")
                        If .LeggiIndyRAM(strcaricatore, indice, lunstrSottoVer) Then
                            strcaricatore = Replace(strcaricatore, vbNullChar, "")
                            strcaricatore = Trim(AdattaStringaLettaPerVisu(strcaricatore))
                        End If

                        indice = SrecdaScaricare.cercaindy("nome_utente")
                        If .LeggiIndyRAM(StrNomeUtente, indice, Lunnome) Then
                            StrNomeUtente = Replace(StrNomeUtente, vbNullChar, "")
                        End If

                        indice = SrecdaScaricare.cercaindy("data_prog")
                        If .LeggiIndyRAM(strdataprog, indice, lungdata) Then
                            strdataprog = Replace(strdataprog, vbNullChar, "")
                        End If

                        indice = SrecdaScaricare.cercaindy("VISU_PAG_IMPIANTO1")
                        If .LeggiIndyRAM(StrFirmInRw, indice, 23) Then
                            StrFirmInRw = Replace(StrFirmInRw, vbNullChar, "")
                            ' Builds the displayed program name from the trimmed text, "_V", the
                            ' last two characters of Nomefirmware and ".WARD_SpeedFire". For
                            ' example, "ABC" with a name ending in "12" gives
                            ' "ABC_V12.WARD_SpeedFire".
                            StrFirmInRw = StrFirmInRw.Trim + "_V" & Nomefirmware.Substring(Nomefirmware.Length - 2) & ".WARD_SpeedFire"
                            StrSrecordFirm = StrFirmInRw
                        End If

                        GBRead.Text = LeggiStr(50, nometabpag)

                        TxtParam.Text = LeggiStr(51, nometabpag) + vbCrLf + LeggiStr(56, nometabpag) + _
                                            " : " + StrSrecordFirm + vbCrLf + LeggiStr(52, nometabpag) + _
                                            " : " + strcaricatore + vbCrLf + _
                                            LeggiStr(54, nometabpag) + " : " + StrNomeUtente + vbCrLf + _
                                            LeggiStr(55, nometabpag) + " : " + strdataprog


                        Return True

                    Else
                        ' The warning shows both the name reported by the device and the name the
                        ' program expects.
                        MessageBox.Show(LeggiStr(180, nometabpag) + vbCrLf + LeggiStr(181, nometabpag) + " : " + StrFirmInRw + vbCrLf + LeggiStr(182, nometabpag) + " : " + Nomefirmware, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If


                Else
                    Return False
                End If

            End With
        Catch ex As Exception
            ControllaErrori("Function LeggiSettaggiBaseDelProgramma of Form FrmReadColdFire")
            Return False
        End Try
    End Function


    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Disposing the form also closes it.
        Loc485 = Nothing
        Me.Dispose(True)

    End Sub

    ''' <summary>
    ''' Takes the text from the first "[" and removes "[", "]" and every "h". It splits the rest on
    ''' the comma and reads both parts as hex. For example, "[80h,100h]" gives 128 of 256, so the
    ''' bar is set to 50.
    ''' </summary>
    Private Sub Loc485_Status(ByVal msg As String) Handles Loc485.Status
        Dim PercentBar As Integer
        Dim caratterepartenza As Integer
        Dim StrProgressBar As String
        Dim vettstring() As String
        Dim denominatore As Integer

        caratterepartenza = msg.IndexOf("[")
        Try
            If caratterepartenza <> -1 Then
                StrProgressBar = msg.Substring(caratterepartenza)
                StrProgressBar = StrProgressBar.Replace("[", "")
                StrProgressBar = StrProgressBar.Replace("]", "")
                StrProgressBar = StrProgressBar.Replace("h", "")
                vettstring = StrProgressBar.Split(","c)
                PercentBar = Convert.ToInt32(vettstring(0), 16)
                denominatore = Convert.ToInt32(vettstring(1), 16)
                ' A zero denominator yields Infinity, and CInt then throws. That exception, like a
                ' missing or non-hex part, is ignored, and the label below is still updated.
                PercentBar = CInt(PercentBar * 100 / denominatore)
                ProgressBar1.Value = PercentBar
            End If
        Catch ex As Exception

        End Try

        LblStatus.Text = msg
        LblStatus.Refresh()
        ' Pumps messages so the label and bar repaint while the driver's blocking transfer raises
        ' these events.
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Loads the saved port type, port number and device ID from the user ini into the shared
    ''' settings, then passes them to UcSceltaCom1. Localized texts and the help topic are set up
    ''' here too.
    ''' </summary>
    Public Sub inizializza()

        Dim StrSpeed As String
        Dim StrCom As String
        Dim StrIDPeriferica As String
        Dim objIniFile As IniFile

        Me.Text = LeggiStr(0, nometabpag)


        objIniFile = New IniFile(DirUtente + "\" + NomeiniCfgUser, True)

        ' COM has no default, so a missing key keeps the current port. TIPOSER and ID_PERIF
        ' default to "0".
        StrCom = objIniFile.GetKeyValue("Global", "COM")
        If StrCom <> "" Then
            If CInt(StrCom) <> ComPort Then
                ComPort = CInt(StrCom)
            End If
        End If
        StrSpeed = objIniFile.GetKeyValue("Global", "TIPOSER", "0")
        If StrSpeed <> "" Then
            If CInt(StrSpeed) <> TipoSeriale Then
                TipoSeriale = CInt(StrSpeed)
            End If
        End If


        StrIDPeriferica = objIniFile.GetKeyValue("Global", "ID_PERIF", "0")
        If StrIDPeriferica <> "" Then
            If CInt(StrIDPeriferica) <> IDPeriferica Then
                IDPeriferica = CInt(StrIDPeriferica)
            End If
        End If

        UcSceltaCom1.Inizializza(TipoSeriale, ComPort, IDPeriferica)
        UcSceltaCom1.ablita485 = True
        CmdStart.Text = LeggiStr(20, nometabpag)
        CmdExit.Text = LeggiStr(1, nometabpag)

        AssegnaHelp(Me, HelpProvider1, "ProgLettApparato.htm")
        objIniFile = Nothing

    End Sub
End Class
