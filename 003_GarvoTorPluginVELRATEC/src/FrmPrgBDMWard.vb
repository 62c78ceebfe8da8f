''' <summary>
''' Dialog that reads from or writes to a device through the PrgWard serial link and an external BDM
''' program, taking every caption from the string table under nometabpag. inizializza records the
''' read or write mode, which the captions, the start button and the elapsed-time timer all check
''' later, and ties the port list to the shared ComPort as port number minus one. In write mode
''' CmdStart_Click fills an S-record map from the current firmware image, saves it as a binary file
''' and waits for BDM.exe to exit. The read and flash routines go through PrgWard instead, whose
''' info events move the progress bar. Each of them first writes or reads back identification fields
''' located by name in the map, and closes the serial link whether it succeeds or fails.
''' </summary>
Public Class FrmPrgBDMWard
    Inherits System.Windows.Forms.Form
#Region " Codice generato da Progettazione Windows Form "

    Public Sub New()
        ' The ClsProgWard instance is created here, after the controls exist, so its info events
        ' always have the progress bar and label ready to update.
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
        PrgWard = New ClsProgWard

    End Sub

    ''' <summary>
    ''' Declared WithEvents so that PrgWard_info receives its info events; every read, flash and
    ''' close call in this form goes through this one instance.
    ''' </summary>
    Private WithEvents PrgWard As GarvoTor.Plugin_VELRATEC.ClsProgWard
    '
#End Region

    ''' <summary>
    ''' Key under which every LeggiStr lookup in this form finds its localized text.
    ''' </summary>
    Const nometabpag = "PagReadProg"
    Const Baud As Integer = 19200

    ''' <summary>
    ''' Start time that Timprog_Timer subtracts from Now to show the elapsed seconds.
    ''' </summary>
    Dim prgstart As Date
    Dim TipoPrgGlobale As GestForm.TipoProgrammazione
    Dim IdLeggiScriviGlobale As GestForm.LeggiScrivi
    ''' <summary>
    ''' Each Lancia routine and the two setting routines takes a parameter with this same name,
    ''' which hides the field inside those methods.
    ''' </summary>
    Dim SrecdaScaricare As SrecFDL.MapSrec

    Private Sub FrmProgWard_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Setting a WithEvents variable to Nothing also detaches the PrgWard_info handler from the
        ' old instance.
        PrgWard = Nothing
    End Sub
    Private Sub FrmProgWard_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
            Case Keys.Escape
                ' Escape asks PrgWard to stop whatever transfer is running; the other keys are
                ' ignored.
                PrgWard.InterrompiProcedura()
            Case Else
        End Select
    End Sub
    Public Sub inizializza(ByVal IdLeggiScrivi As GestForm.LeggiScrivi, ByVal TipoPrg As GestForm.TipoProgrammazione)
        Try
            'inizializzazioni delle stringhe
            TipoPrgGlobale = TipoPrg
            IdLeggiScriviGlobale = IdLeggiScrivi
            ' Every text comes from LeggiStr by number, so changing a caption means changing the
            ' string table, not this code.
            LblCmbSer.Text = LeggiStr(10, nometabpag)
            CmbSelezSeriali.Items.Clear()
            Dim contaporte As Integer
            ' Adds 255 entries, each a prefix from the string table followed by the port number,
            ' so the entry at index n-1 stands for port n.
            For contaporte = 1 To 255
                CmbSelezSeriali.Items.Add(LeggiStr(1, nometabpag) & contaporte)
            Next
            '**********************************************
            'inizializzazioni delle stringhe del form in base allo scopo
            '**********************************************
            Select Case IdLeggiScriviGlobale
                Case GestForm.LeggiScrivi.ConstLeggi
                    Text = LeggiStr(151, nometabpag)
                    CmdStart.Text = LeggiStr(15, nometabpag)
                Case GestForm.LeggiScrivi.Constscrivi
                    Text = LeggiStr(150, nometabpag)
                    CmdStart.Text = LeggiStr(2, nometabpag)
            End Select
            '***********************
            'stringhe e variabili uguali per tutti gli scopi
            '***********************
            AggiornaPaginaDefault()
            ' Maps the shared ComPort onto the list. For example, ComPort 3 selects index 2, the
            ' entry ending in 3. Setting the index fires CmbSelezSeriali_SelectedIndexChanged,
            ' which writes the same value back. A ComPort above 255 throws and lands in the Catch,
            ' so the steps below are skipped.
            CmbSelezSeriali.SelectedIndex = ComPort - 1
            ' AggiornaPaginaDefault runs only after CmdStart.Text has been set in the mode switch
            ' above, because Label2 quotes that button caption.
            CmdEsci.Text = LeggiStr(12, nometabpag)
            Frame3.Enabled = False
            Text1.BackColor = System.Drawing.SystemColors.Control
            ' Text1 is made to look like a label, since it only displays the settings read back in
            ' LeggiSettaggiBaseDelProgramma.
            Text1.BorderStyle = BorderStyle.None
            AssegnaHelp(Me, HelpProvider1, "ProgLettApparato.htm")
        Catch
            ControllaErrori("Sub inizializza of Form FrmProgWard")
        End Try
    End Sub
    Private Sub LanciaPrgAggiornamento(ByRef SrecdaScaricare As SrecFDL.MapSrec)
        Dim NomeProgCompatibili As String
        Dim versioneBootpr As New SrecFDL.UnsignedLong
        Dim versioneBoot As New SrecFDL.UnsignedLong
        Try
            ' The identification fields are stamped into the map before anything is flashed, so
            ' they are sent with the rest of the image.
            Call SettaggiBaseDelProgramma(SrecdaScaricare)
            ' Reads the 12 characters stored on the device at 2800 and strips the NUL padding to
            ' get the name of the firmware it holds.
            PrgWard.leggi_flash(2800, 12, NomeProgCompatibili)
            NomeProgCompatibili = Replace(NomeProgCompatibili, Chr(0), "")
            ' The last two characters of each name are taken as a version number. For example, a
            ' device name ending in 07 and a Nomefirmware ending in 05 give 5 < 7, so the user is
            ' asked before the older version is flashed.
            versioneBootpr.value = Microsoft.VisualBasic.Right(NomeProgCompatibili, 2)
            versioneBoot.value = Microsoft.VisualBasic.Right(Nomefirmware, 2)
            If versioneBoot.value < versioneBootpr.value Then
                ' "Attenzione !!!" & vbCrLf & "La programmazione del sistema WARD e' STANDARD."
                If MessageBox.Show(LeggiStr(60, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    ' Declining ends the programming session and closes the port, leaving the
                    ' device untouched.
                    PrgWard.FineProg()
                    PrgWard.ChiudiSerProg()
                    Exit Sub
                End If
            End If
            ' Repaints the form before the flash call, which blocks until it is done.
            Me.Refresh()
            If PrgWard.ProgrammaFlash(SrecdaScaricare, 15, ProgrBarBlocco) Then
                ' "Programmazione terminata correttamente."
                MessageBox.Show(LeggiStr(7, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' "Errore!!!" & vbCrLf & "Programmazione interrotta."
                MessageBox.Show(LeggiStr(8, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' The parameter is ByRef, so this clears the caller's map variable as well.
            SrecdaScaricare = Nothing
            versioneBoot = Nothing
            versioneBootpr = Nothing
            PrgWard.ChiudiSerProg()
        Catch
            ' The port is closed on the error path too, so a failed run does not keep it open for
            ' the next attempt.
            PrgWard.ChiudiSerProg()
            ControllaErrori("Sub LanciaPrgAggiornamento of Form FrmProgWard")

        End Try
    End Sub

    Private Sub LanciaPrgStandard(ByRef SrecdaScaricare As SrecFDL.MapSrec)
        Dim NomeProgCompatibili As String
        Try
            Call SettaggiBaseDelProgramma(SrecdaScaricare)
            ' Unlike the update path, the name read from the device must match Nomefirmware
            ' exactly; any difference stops the run before anything is flashed.
            PrgWard.leggi_flash(2800, 12, NomeProgCompatibili)
            NomeProgCompatibili = Replace(NomeProgCompatibili, Chr(0), "")
            'a questo punto confronto le versioni del firmware
            If NomeProgCompatibili = Nomefirmware Then
                Me.Refresh()
                If PrgWard.ProgrammaFlash(SrecdaScaricare, 1, ProgrBarBlocco) Then
                    ' "Programmazione terminata correttamente."
                    MessageBox.Show(LeggiStr(7, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' "Errore!!!" & vbCrLf & "Programmazione interrotta."
                    MessageBox.Show(LeggiStr(8, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                ' "Impossibile compatibilita ' Firmware !!!"
                Dim mesaggio(10) As String
                mesaggio(0) = LeggiStr(30, nometabpag)
                mesaggio(1) = vbCrLf
                mesaggio(2) = LeggiStr(31, nometabpag)
                mesaggio(3) = ": "
                mesaggio(4) = NomeProgCompatibili
                mesaggio(5) = vbCrLf
                mesaggio(6) = LeggiStr(32, nometabpag)
                mesaggio(7) = ": "
                mesaggio(8) = Nomefirmware
                mesaggio(9) = vbCrLf
                mesaggio(10) = LeggiStr(33, nometabpag)
                MessageBox.Show(String.Concat(mesaggio), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Ends the session and closes the port before leaving, matching the cleanup of the
                ' success path.
                PrgWard.FineProg()
                PrgWard.ChiudiSerProg()
                Exit Sub
            End If
            SrecdaScaricare = Nothing
            PrgWard.ChiudiSerProg()
        Catch
            PrgWard.ChiudiSerProg()
            ControllaErrori("Sub LanciaPrgStandard of Form FrmProgWard")
        End Try
    End Sub
    Private Sub LanciaLettura(ByRef SrecdaScaricare As SrecFDL.MapSrec)
        Try
            ' The settings panel is hidden first; LeggiSettaggiBaseDelProgramma shows it again
            ' only once the stored settings have been read.
            Frame3.Visible = False
            ' The full read runs only when the identification check passes; on failure that
            ' function has already shown its own message.
            If LeggiSettaggiBaseDelProgramma(SrecdaScaricare) Then
                Me.Refresh()
                If Not (PrgWard.LeggiWard(SrecdaScaricare)) Then
                    'messaggio errore
                    ' "Attenzione !!! " + vbNewLine + "Errore nella comunicazione con la radio !!!"
                    MessageBox.Show(LeggiStr(17, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    ' The map now holds the device contents and is passed to RadioStrutture.cf
                    ' with False, followed by CompatibilitaLettura, before success is reported.
                    RadioStrutture.cf.LeggiEScriviCassettoinSrecord(SrecdaScaricare, False)
                    RadioStrutture.cf.CompatibilitaLettura()
                    ' "Lettura terminata correttamente."
                    MessageBox.Show(LeggiStr(18, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Clears the caller's map because the parameter is ByRef, then closes the port on
            ' every path that reaches here.
            SrecdaScaricare = Nothing
            PrgWard.ChiudiSerProg()
        Catch
            ControllaErrori("sub LanciaLettura of Form FrmProgWard")
            PrgWard.ChiudiSerProg()
        End Try
    End Sub
    Private Sub Timprog_Timer() Handles TimProg.Tick
        ' The timer is stopped while the label is rebuilt and started again at the end, so ticks
        ' cannot pile up during the update.
        TimProg.Enabled = False
        If IdLeggiScriviGlobale = GestForm.LeggiScrivi.Constscrivi Then
            ' "Tempo trascorso dall'inizio della scrittura : "
            ' "secondi"
            LblTempoProg.Text = LeggiStr(13, nometabpag) & " : " & Format(DateDiff("s", prgstart, Now), "@@@@") & " " & LeggiStr(14, nometabpag)
        Else
            ' "Tempo trascorso dall'inizio della Lettura : "
            ' "secondi"
            LblTempoProg.Text = LeggiStr(19, nometabpag) & " : " & Format(DateDiff("s", prgstart, Now), "@@@@") & " " & LeggiStr(14, nometabpag)
        End If
        TimProg.Enabled = True
    End Sub

    Private Sub PrgWard_info(ByVal message As String, ByVal messagstato As String, ByVal num As Long) Handles PrgWard.info
        ' Only event number 14 is handled; every other event number is ignored.
        Select Case num
            Case 14
                ' DoEvents lets the form repaint between events while a long transfer keeps the UI
                ' thread busy.
                System.Windows.Forms.Application.DoEvents()
                LblProgrBlocco.Text = message & " " & messagstato
                ProgrBarBlocco.Minimum = 0
                ProgrBarBlocco.Maximum = 32768
                Dim prog As Long
                ' messagstato is read as a hexadecimal number, so a status of 100 moves the bar to
                ' 256 of 32768.
                prog = Val("&h" & messagstato & "&h")
                ProgrBarBlocco.Minimum = 0
                ' A value at or above the 32768 maximum is skipped, so the bar keeps its previous
                ' position instead of raising an out-of-range error.
                If prog < 32768 Then
                    ProgrBarBlocco.Value = prog
                End If
        End Select
    End Sub
    Private Sub SettaggiBaseDelProgramma(ByRef SrecdaScaricare As SrecFDL.MapSrec)
        Dim minuto As String
        Dim ora As String
        Dim giorno As String
        Dim bufferappo1 As String
        Dim bufferappo2 As String
        Dim bufferappo3 As String
        Dim versionefirm As New SrecFDL.UnsignedChar
        Try
            ' 0, 4 : ParCass.nomecassetto
            bufferappo1 = AdeguaStringaVisuxFirm(RadioStrutture.cf.ParCass.nomecassetto, 9, Len(RadioStrutture.cf.ParCass.nomecassetto) + 1)
            ' The configuration name is padded by AdeguaStringaVisuxFirm to the 9 characters given
            ' to the map field.
            SrecdaScaricare.ScriviLeggiStringa("configurazione", bufferappo1, 9, True)
            bufferappo1 = System.IO.Path.GetFileNameWithoutExtension(NomeFileConfigurazione)
            ' Only the configuration file name without its folder or extension is stored, cut to
            ' 16 characters before it is padded to the 23-character field.
            If Len(bufferappo1) > 16 Then
                bufferappo1 = bufferappo1.Substring(0, 16)
            End If
            bufferappo1 = AdeguaStringaVisuxFirm(bufferappo1, 23, Len(bufferappo1) + 1)
            SrecdaScaricare.ScriviLeggiStringaDaVisu("VISU_PAG_IMPIANTO1", bufferappo1, 23, True)
            ' 18, 34 : ParCass.Firmware
            bufferappo2 = AdeguaStringaVisuxFirm(RadioStrutture.cf.ParCass.Firmware, 23, Len(RadioStrutture.cf.ParCass.Firmware) + 1)
            SrecdaScaricare.ScriviLeggiStringaDaVisu("VISU_PAG_EMC1", bufferappo2, 23, True)
            ' 1, 19 : ParCass.software_prog
            bufferappo3 = AdeguaStringaVisuxFirm("9SW0YWW", 12, Len("9SW0YWW") + 1)
            SrecdaScaricare.ScriviLeggiStringa("software_prog", bufferappo3, 12, True)
            ' The version byte written to versione_prog is always 4.
            versionefirm.value = 4
            SrecdaScaricare.ScriviLeggiByte("versione_prog", versionefirm, True)
            ' 33, 50 : ParCass.nome_prog
            bufferappo3 = AdeguaStringaVisuxFirm(UserName, 16, Len(UserName) + 1)
            SrecdaScaricare.ScriviLeggiStringa("nome_prog", bufferappo3, 16, True)
            ' Despite their names, minuto holds the two-digit month and ora the four-digit year;
            ' with the day first, dd/mm/yyyy fills exactly the 10 characters of data_prog.
            giorno = Format(Now.Day, "00")
            minuto = Format(Now.Month, "00")
            ora = Format(Now.Year, "0000")
            ' 51, 60 : ParCass.data_prog
            bufferappo3 = giorno & "/" & minuto & "/" & ora
            SrecdaScaricare.ScriviLeggiStringa("data_prog", bufferappo3, 10, True)
        Catch
            ControllaErrori("Sub SettaggiBaseDelProgramma of Form FrmProgWard")

        End Try
    End Sub
    ''' <summary>
    ''' Reads the stored programming details and shows them in Text1. Risposta starts True and is
    ''' set False by a failed first read, a firmware mismatch, an image that cannot be opened, a
    ''' rejected programmer name or an exception.
    ''' </summary>
    Private Function LeggiSettaggiBaseDelProgramma(ByRef SrecdaScaricare As SrecFDL.MapSrec) As Boolean
        Dim ritVB6 As String
        Dim NomeProgCompatibili As String
        Dim vers_prg As String
        Dim nome_prg As String
        Dim data_prg As String
        Dim versionefirm As New SrecFDL.UnsignedChar
        Dim indirizzo As Long
        Dim i As Long
        Dim quantita As New SrecFDL.UnsignedShort
        Dim str As String
        Dim Risposta As Boolean
        Try
            Risposta = True
            ' A failed first read counts as a communication error and skips every check below.
            If PrgWard.leggi_flash(2800, 12, NomeProgCompatibili) Then
                NomeProgCompatibili = Replace(NomeProgCompatibili, Chr(0), "")
                ' When the device holds a different firmware, the compatible list is reloaded and,
                ' if it contains that name, Nomefirmware is switched to it and the main form's bar
                ' refreshed, so the comparison below can succeed.
                If NomeProgCompatibili <> Nomefirmware Then
                    InizializzaFirmwaresperPlugin()
                    If Not IsNothing(ListaFirmWareCompatibili) Then
                        For i = 0 To ListaFirmWareCompatibili.Count - 1
                            If NomeProgCompatibili = ListaFirmWareCompatibili(i) Then
                                Nomefirmware = ListaFirmWareCompatibili(i)
                                CambioFirmware()
                                MdiFrmPrinc.AggiornaBarra()
                                Exit For
                            End If
                        Next
                    End If
                End If
                If NomeProgCompatibili = Nomefirmware Then
                    ' The image for the matching firmware has to be opened because cercaindy looks
                    ' up each field's address in that map.
                    If Not (SrecdaScaricare.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry")) Then
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        ' "Attenzione!!!" & vbCrLf & "Impossibile aprire il file"
                        MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK)
                        Return False
                    End If
                    indirizzo = SrecdaScaricare.cercaindy("configurazione")
                    PrgWard.leggi_flash(indirizzo, 9, ritVB6)
                    ritVB6 = AdattaStringaLettaPerVisu(ritVB6)
                    indirizzo = SrecdaScaricare.cercaindy("software_prog")
                    PrgWard.leggi_flash(indirizzo, 8, vers_prg)
                    vers_prg = Replace(vers_prg, Chr(0), "")
                    vers_prg = Trim(AdattaStringaLettaPerVisu(vers_prg))
                    indirizzo = SrecdaScaricare.cercaindy("versione_prog")
                    ' Ten characters are read, but only the character code of the first one is
                    ' used as the version number.
                    PrgWard.leggi_flash(indirizzo, 10, str)
                    versionefirm.value = Asc(Mid$(str, 1, 1))
                    indirizzo = SrecdaScaricare.cercaindy("nome_prog")
                    PrgWard.leggi_flash(indirizzo, 16, nome_prg)
                    nome_prg = Replace(nome_prg, Chr(0), "")
                    indirizzo = SrecdaScaricare.cercaindy("data_prog")
                    PrgWard.leggi_flash(indirizzo, 10, data_prg)
                    data_prg = Replace(data_prg, Chr(0), "")
                    Label1.Text = LeggiStr(50, nometabpag)
                    ' Builds one multi-line block of the configuration, programmer, version, user
                    ' and date read back, shown in Text1.
                    str = LeggiStr(51, nometabpag) & vbCrLf & LeggiStr(56, nometabpag) & " : " & ritVB6 & vbCrLf & LeggiStr(52, nometabpag) & " : " & vers_prg & vbCrLf & LeggiStr(53, nometabpag) & " : " & versionefirm.value & vbCrLf & LeggiStr(54, nometabpag) & " : " & nome_prg & vbCrLf & LeggiStr(55, nometabpag) & " : " & data_prg
                    Text1.Text = str
                    Frame3.Visible = True
                    ' The settings are still shown when the programmer check fails, but the False
                    ' result stops the caller from going on.
                    If Not (ProgrammatoreValido(vers_prg)) Then
                        Risposta = False
                        ' "Attenzione spesso con questo tipo Di Firmware e' possibile programmare solo con il seguente programmatore BDM."
                        MessageBox.Show(LeggiStr(190, nometabpag) + vbCrLf + LeggiStr(191, nometabpag) + " : " + vers_prg + vbCrLf + LeggiStr(192, nometabpag) + " : 9SW0YWW", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    Risposta = False
                    ' "Impossibile compatibilita ' Firmware !!!"
                    MessageBox.Show(LeggiStr(180, nometabpag) & vbCrLf & LeggiStr(181, nometabpag) & " : " & NomeProgCompatibili & vbCrLf & LeggiStr(182, nometabpag) & " : " & Nomefirmware, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                Risposta = False
                ' "Attenzione !!! " + vbNewLine + "Errore nella comunicazione con la radio !!!"
                MessageBox.Show(LeggiStr(17, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch
            Risposta = False
            ControllaErrori("Function LeggiSettaggiBaseDelProgramma of Form FrmProgWard")

        End Try
        Return Risposta
    End Function
    Private Function ProgrammatoreValido(ByVal NomeProg As String) As Boolean
        Dim Risposta As Boolean
        Risposta = True
        ' The comparison ignores case. Exactly eight names give False; every other value,
        ' including an empty one, gives True.
        Select Case NomeProg.ToUpper
            Case "9SW0YWW0", "9SW0YWW1", "9SW0YWW2", "9SW0YWW3"
                Risposta = False
            Case "9SW1YWW0", "9SW1YWW1", "9SW1YWW2", "9SW1YWW3"
                Risposta = False
        End Select
        Return Risposta
    End Function
    Private Sub AggiornaPaginaDefault()
        Frame2.Visible = True
        ' Tells the user to press the start button by quoting its current caption, so
        ' CmdStart.Text must already be set.
        Label2.Text = LeggiStr(3, nometabpag) & vbCrLf & LeggiStr(20, nometabpag) & " " & CmdStart.Text
        ProgrBarBlocco.Visible = False
        LblProgrBlocco.Visible = False
        LblTempoProg.Visible = False
        Frame3.Visible = False
    End Sub

    Private Sub CmbSelezSeriali_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSelezSeriali.SelectedIndexChanged
        ' Keeps the shared ComPort equal to the selected index plus one, the reverse of the
        ' mapping in inizializza.
        ComPort = CmbSelezSeriali.SelectedIndex + 1
    End Sub

    Private Sub CmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEsci.Click
        ' Disposing the form also disposes its components, including both timers.
        ' Closed first: a modal dialog only disposed leaves its owner disabled under Mono.
        Me.Close()
        Dispose(True)
    End Sub

    Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
        Dim frm As FrmMatricola
        frm = New FrmMatricola
        Try
            ProgrBarBlocco.Visible = True
            LblProgrBlocco.Visible = True
            LblTempoProg.Visible = True
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' A fresh map is built on every click, so nothing from an earlier run is carried over.
            Dim MapSrecprog As New SrecFDL.MapSrec
            If IdLeggiScriviGlobale = GestForm.LeggiScrivi.Constscrivi Then
                Label2.Text = LeggiStr(71, nometabpag)
            Else
                Label2.Text = LeggiStr(70, nometabpag)
            End If
            ProgrBarBlocco.Minimum = 0
            ' The range 0 to 20 matches the stepping of TimConness_Timer; PrgWard_info changes it
            ' to 32768 when transfer events arrive.
            ProgrBarBlocco.Maximum = 20
            ProgrBarBlocco.Value = 0
            LblProgrBlocco.Text = ""
            LblTempoProg.Text = ""
            MapSrecprog.map.oldmap = True
            Try
                ' Any serial link left open is closed first, and any exception from that close is
                ' ignored so the start goes ahead.
                PrgWard.ChiudiSerProg()
            Catch
                'non chiudo nulla
            End Try
            If IdLeggiScriviGlobale = GestForm.LeggiScrivi.Constscrivi Then
                ' When the image cannot be opened the user is warned, but execution continues into
                ' CompilaSrec.
                If Not (MapSrecprog.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry")) Then
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    ' "Attenzione!!!" & vbCrLf & "Impossibile aprire il file"
                    MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK)
                End If
                If GestForm.CompilaSrec(RadioStrutture.cf, MapSrecprog) Then
                    ' Only a super user is offered the FrmMatricola dialog, shown modally over the
                    ' main form with the normal cursor while it is open.
                    If Superutente Then
                        If MessageBox.Show(LeggiStr(80, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                            frm.inizializza(RadioStrutture.cf, 0, 0, True)
                            Call frm.ShowDialog(MdiFrmPrinc)
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        End If
                    End If
                    ' The compiled map is written as a binary file under the BDM folder just
                    ' before the external tool is launched.
                    MapSrecprog.CreaBinDaSrecHC16(DirCorrente & "BDM\TEST.TMP")
                    ' Shell is called with Wait set to True, so this handler blocks until BDM.exe
                    ' exits and only then resets the page.
                    Shell(DirCorrente & "BDM\BDM.exe", AppWinStyle.NormalFocus, True)
                End If
            End If
            Frame2.Visible = False
            TimProg.Enabled = False
            CmdEsci.Enabled = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MapSrecprog = Nothing
            AggiornaPaginaDefault()
            frm = Nothing
            Exit Sub
        Catch
            frm = Nothing
            ' On error both timers are stopped and the port closed, so nothing keeps ticking or
            ' stays open after the failure.
            TimProg.Enabled = False
            TimConness.Enabled = False
            Frame2.Visible = False
            PrgWard.ChiudiSerProg()
            ControllaErrori("Sub CmdStart_Click of Form FrmProgWard")
        End Try
    End Sub

    Private Sub TimConness_Timer() Handles TimConness.Tick
        ' The timer stops itself before each step and restarts only while the bar is below its
        ' maximum, so it advances one unit per tick and then stays stopped.
        TimConness.Enabled = False
        If ProgrBarBlocco.Value < ProgrBarBlocco.Maximum Then
            ProgrBarBlocco.Value = ProgrBarBlocco.Value + 1
            TimConness.Enabled = True
        Else
            TimConness.Enabled = False
        End If
    End Sub

End Class
