' A Windows Forms dialog that connects to a device over RS-232 or RS-485 and reads its
' identification fields and firmware. Serial settings are loaded from a per-user ini file in
' inizializza, edited through UcSceltaCom1, and written back after every edit. CmdStart_Click runs
' the whole sequence in order. It opens the local encrypted firmware map, creates the
' communication object and opens the port, then reads header fields at addresses looked up in that
' map and reads the firmware into the map. Finally it closes and releases the port. Status events
' from the communication object update a label while the form stays disabled.
Imports GarvoTor.Plugin_VELRATEC.ModPlugFirmVeicolare
Imports GarvoTor.TalmeLin


Public Class FrmReadColdFire
    Inherits System.Windows.Forms.Form
    Private Const nometabpag As String = "PagReadCF"
    ''' <summary>
    ''' Assigned as the PC identifier on the bus each time a port is opened.
    ''' </summary>
    Private Const ADDR485PC As Integer = &HFFFFFE 'indirizzo pc in rete 485
    Private Const NomeiniCfgUser As String = "CfgUser.ini"

    Private TipoSer As String
    Private Packlen As Integer
    ''' <summary>
    ''' Loaded from the ini file, changed through UcSceltaCom1, and passed to Loc485 as the
    ''' peripheral identifier before the port opens.
    ''' </summary>
    Private IDPeriferica As Integer


#Region " codice generato da Windows Form Designer "

    Public Sub New()
        MyBase.New()

        'chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        Packlen = 256
    End Sub

#End Region

    ''' <summary>
    ''' Declared WithEvents so its Status event reaches Loc485_Status. It is created fresh on each
    ''' Start click and set back to Nothing once a successful run ends.
    ''' </summary>
    Public WithEvents Loc485 As Rs485_232_ColdFire

    ''' <summary>
    ''' TipoSeriale and ComPort are not declared in this class, so these assignments change values
    ''' visible outside the form. Saving on every change means the next inizializza restores the
    ''' last choice.
    ''' </summary>
    Private Sub UcSceltaCom1_ModifyVar() Handles UcSceltaCom1.ModifyVar
        'parametri seriale

        TipoSeriale = UcSceltaCom1.TipoSerialeSelez
        ComPort = UcSceltaCom1.PortaNumero

        IDPeriferica = UcSceltaCom1.ID_Periferica

        ModificaIniCfgFile()
    End Sub

    Private Sub ModificaIniCfgFile()

        ' Keys go into the "Global" section under the same names that inizializza reads, so the
        ' two methods must stay in step.
        With New IniFile(DirUtente & "\" & NomeiniCfgUser, True)
            .AddKey("TIPOSER", TipoSeriale.ToString(), "Global")
            .AddKey("COM", ComPort.ToString(), "Global")
            .AddKey("ID_PERIF", IDPeriferica.ToString(), "Global")
            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Returns True only when the port opens. Any TipoSeriale other than 0 or 1 skips both branches
    ''' and returns the Boolean default False. For example, TipoSeriale 1 opens ComPort as RS-485 at
    ''' 115200 baud.
    ''' </summary>
    Private Function EseguiComandiApriPortaselezionata() As Boolean
        Dim appo As String
        'Accende PC rete485
        Loc485.identif_PC = ADDR485PC
        Loc485.identif_Periferica = CLng(IDPeriferica)
        Loc485.AbilitaEventMessageReceived = False
        If TipoSeriale = 0 Then
            ' Closes any port left open by an earlier run before reopening it. The empty Catch
            ' absorbs the error raised when nothing is open.
            Try
                Loc485.loc485.Close()
            Catch exc As Exception
            End Try
            If Loc485.inicom(Rs485_232_ColdFire.TipoSer.Type_232, ComPort, 115200) = False Then
                appo = LeggiStr(200, nometabpag)
                MessageBox.Show(appo & Err.Number & Err.Description, "", MessageBoxButtons.OK)
                Return False
            End If
            Return True
        ElseIf TipoSeriale = 1 Then
            Try
                Loc485.loc485.Close()
            Catch exc As Exception
            End Try
            If Loc485.inicom(Rs485_232_ColdFire.TipoSer.Type_485, ComPort, 115200) = False Then
                appo = LeggiStr(201, nometabpag)
                MessageBox.Show(appo, "", MessageBoxButtons.OK)
                Return False
            End If
            Return True
        End If
    End Function

    Private Sub CmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        'gestione acquisizione dati da ECM
        Dim appo As String
        ' Disabling the form blocks a second click while the status handler pumps messages with
        ' DoEvents. Every exit path below enables the form again.
        Me.Enabled = False
        Try

            ' apre e legge file srec contente la firmware di vettura
            Dim SrecVettura As New MapSrec
            SrecVettura.map.oldmap = False
            Dim ris As Boolean

            GestForm.CloseAllChild()
            ' The map must load first, because its address lookups drive both the header read and
            ' the firmware read.
            ris = SrecVettura.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry")

            If ris = False Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                appo = LeggiStr(101, nometabpag)
                MessageBox.Show(appo, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Enabled = True
                Exit Sub
            End If

            Try
                ' A failure while constructing the communication object is reported as a licence
                ' problem, and the run stops before any port is touched.
                Loc485 = New Rs485_232_ColdFire
            Catch ex As Exception
                Program.ControllaErrori("License Problem")
                Me.Enabled = True
                Exit Sub
            End Try

            ris = EseguiComandiApriPortaselezionata()
            If ris = True Then
                Cursor = Cursors.WaitCursor
                ' Fills the header text box before the firmware transfer starts. Errors inside it
                ' are reported there and do not stop the transfer.
                LeggiSettaggiBaseDelProgramma(SrecVettura)

                'legge indirizzi importanti della centralina locale e della firmware  di vettura;
                If Loc485.LeggiFirmSrec(SrecVettura.srec) = True Then
                    RadioStrutture.cf.LeggiEScriviCassettoinSrecord(SrecVettura, False)
                    appo = LeggiStr(103, nometabpag)
                    MessageBox.Show(appo, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Cursor = Cursors.Default
                Else
                    appo = LeggiStr(102, nometabpag)
                    MessageBox.Show(appo, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor = Cursors.Default
                End If

                ' Runs after both a successful and a failed firmware read, so the port is released
                ' either way.
                Loc485.CloseCom()

                Loc485.Dispose()
                Loc485 = Nothing
            End If

            Me.Enabled = True
        Catch exc As Exception
            ' Any exception after Loc485 has been created still closes and releases the port
            ' before the error message is shown.
            If Loc485 IsNot Nothing Then
                Loc485.CloseCom()
                Loc485.Dispose()
                Loc485 = Nothing
            End If
            appo = LeggiStr(102, nometabpag)
            MessageBox.Show(appo, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Enabled = True
        End Try
    End Sub



    ''' <summary>
    ''' For each field, cercaindy looks up the address by name in the map, and LeggiIndyRAM reads a
    ''' fixed byte count from that address. The counts are 16, 12, 11, 16, 20 and 30. If a read
    ''' fails, its local string stays Nothing, and &amp; turns that into an empty value on its line.
    ''' </summary>
    Private Sub LeggiSettaggiBaseDelProgramma(ByRef SrecdaScaricare As MapSrec)
        Dim param As String
        Dim TipoPeriferica As String, software_prog As String, configurazione As String
        Dim data_prog As String, nome_utente As String, DescrizioneModulo As String

        Try
            With SrecdaScaricare
                Dim indy As Long
                Dim data As String, Ret As Boolean
                'tipo periferica
                indy = .cercaindy("TipoPeriferica")
                Ret = Loc485.LeggiIndyRAM(data, indy, 16)
                If Ret = True Then
                    TipoPeriferica = AdattaStringaLettaPerVisu(data)
                End If
                indy = .cercaindy("software_prog")
                Ret = Loc485.LeggiIndyRAM(data, indy, 12)
                If Ret = True Then
                    software_prog = AdattaStringaLettaPerVisu(data)
                End If
                indy = .cercaindy("data_prog")
                Ret = Loc485.LeggiIndyRAM(data, indy, 11)
                If Ret = True Then
                    data_prog = AdattaStringaLettaPerVisu(data)
                End If
                indy = .cercaindy("nome_utente")
                Ret = Loc485.LeggiIndyRAM(data, indy, 16)
                If Ret = True Then
                    nome_utente = AdattaStringaLettaPerVisu(data)
                End If
                indy = .cercaindy("configurazione")
                Ret = Loc485.LeggiIndyRAM(data, indy, 20)
                If Ret = True Then
                    configurazione = AdattaStringaLettaPerVisu(data)
                End If

                indy = .cercaindy("DescrizioneModulo")
                Ret = Loc485.LeggiIndyRAM(data, indy, 30)
                If Ret = True Then
                    DescrizioneModulo = AdattaStringaLettaPerVisu(data)
                End If
            End With

            Me.GBRead.Text = LeggiStr(50, nometabpag)
            ' Builds six lines of the form "label : value", joined with CrLf, for the multi-line
            ' text box.
            param = LeggiStr(51, nometabpag) & " : " & TipoPeriferica & vbCrLf _
                    & LeggiStr(52, nometabpag) & " : " & software_prog & vbCrLf _
                    & LeggiStr(53, nometabpag) & " : " & data_prog & vbCrLf _
                    & LeggiStr(54, nometabpag) & " : " & nome_utente & vbCrLf _
                    & LeggiStr(55, nometabpag) & " : " & configurazione & vbCrLf _
                    & LeggiStr(56, nometabpag) & " : " & DescrizioneModulo


            TxtParam.Text = param

        Catch ex As Exception
            ' The label names another form, but the handler only reports the error; the caller
            ' carries on.
            Program.ControllaErrori("Sub SettaggiBaseDelProgramma of Form FrmProgWard")
        End Try


    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Loc485 = Nothing
        ' Closed first: a modal dialog only disposed leaves its owner disabled under Mono.
        Me.Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Repaints the label and pumps messages so that progress shows during the blocking serial
    ''' calls of a read.
    ''' </summary>
    Private Sub Loc485_Status(ByVal msg As String) Handles Loc485.Status
        LblStatus.Text = msg
        LblStatus.Refresh()
        Application.DoEvents()
    End Sub

    Public Sub inizializza()
        Dim StrApp1 As String
        Dim StrApp2 As String
        Dim StrApp3 As String
        Text = LeggiStr(0, nometabpag)

        ' Dichiarazioni
        Dim inifile1 As New IniFile(DirUtente & "\" & NomeiniCfgUser, True)


        ' COM is read without a default, so a missing key leaves ComPort unchanged. TIPOSER and
        ' ID_PERIF default to "0".
        StrApp1 = inifile1.GetKeyValue("Global", "COM")
        If StrApp1 <> "" Then
            If CInt(StrApp1) <> ComPort Then
                ComPort = CInt(StrApp1)
            End If
        End If

        StrApp3 = inifile1.GetKeyValue("Global", "TIPOSER", "0")
        If StrApp3 <> "" Then
            If CInt(StrApp3) <> TipoSeriale Then
                TipoSeriale = CInt(StrApp3)
            End If
        End If

        StrApp2 = inifile1.GetKeyValue("Global", "ID_PERIF", "0")
        If StrApp2 <> "" Then
            If CInt(StrApp2) <> IDPeriferica Then
                IDPeriferica = CInt(StrApp2)
            End If
        End If


        ' Runs after the ini values are applied, so the control starts with the saved settings.
        Me.UcSceltaCom1.Inizializza(TipoSeriale, ComPort, IDPeriferica)
        UcSceltaCom1.ablita485 = True

        CmdStart.Text = LeggiStr(20, nometabpag)
        CmdExit.Text = LeggiStr(1, nometabpag)

        AssegnaHelp(Me, Me.HelpProvider1, "ProgLettApparato.htm")

        inifile1 = Nothing
    End Sub

End Class
