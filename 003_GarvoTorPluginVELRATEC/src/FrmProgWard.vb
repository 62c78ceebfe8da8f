' Writes a firmware image built from the current configuration to a device over a serial port, or
' reads one back into that configuration. inizializza must run first: it sets the read or write
' mode and the captions, and loads the port settings from CfgUser.ini. CmdStart_Click then opens
' the port through the shared ClsProgWard instance and enters programming mode. It calls
' LanciaPrgStandard or LanciaPrgAggiornamento to write, or LanciaLettura to read. Each of those
' first checks the firmware name stored at position 2800 against ModPlugFirmVeicolare.Nomefirmware
' and fills or reads identity fields in a MapSrec. Progress comes back through the info event and
' two timers.
Imports System.Drawing.Printing
Imports GarvoTor.Proj_RenrilioAppMng.Prints
Imports System.IO.Ports
Imports System.IO
Imports ADODB
Imports EMCSPALIB
Imports GarvoTor.Proj_RenrilioAppMng.Crypt

Public Class FrmProgWard

	''' <summary>
	''' Section name passed to every LeggiStr call, so each caption and message of this form is
	''' looked up by number within this section.
	''' </summary>
	Private Const nometabpag As String = "PagReadProg"
       '+++ variabili sistema +++++++++++++++++++++++++++++++++++++++++++++++++++++++
       '+ costanti
       Private Const Baud As Integer = 19200
       '+++ variabili locali +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
       Dim prgstart As DateTime
       ''' <summary>
       ''' Chooses between the standard and the update write path in CmdStart_Click. Only
       ''' ChkAggiornamento_CheckStateChanged assigns it.
       ''' </summary>
       Dim TipoPrgGlobale As TipoProgrammazione
       ''' <summary>
       ''' Read or write mode fixed by inizializza. It picks the captions, the timer text, and which
       ''' branch CmdStart_Click runs.
       ''' </summary>
       Dim IdLeggiScriviGlobale As LeggiScrivi
       Dim SrecdaScaricare As MapSrec
       ''' <summary>
       ''' Created in the constructor and released in the Closed handler. Every serial step (open,
       ''' enter programming mode, read, write, close) goes through it, and its info event drives
       ''' the block progress bar.
       ''' </summary>
       Private WithEvents PrgWard As ClsProgWard

	Public Sub New()
		MyBase.New()

		'Chiamata richiesta da Progettazione Windows Form.
		InitializeComponent()

           'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
           PrgWard = New ClsProgWard

	End Sub

	Private Sub FrmProgWard_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
           PrgWard = Nothing
	End Sub

	''' <summary>
	''' Escape asks PrgWard to stop the running procedure. PrgWard_info calls DoEvents during a
	''' transfer, so key events can be handled while a long operation is still inside
	''' CmdStart_Click. F1 does nothing here.
	''' </summary>
	Private Sub FrmProgWard_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
		'+++++++++++++++++++++++++++++++++++++++++++++++++++++++
		'+ legge i tasti funzione sul form
		'+++++++++++++++++++++++++++++++++++++++++++++++++++++++
		Select Case e.KeyCode
			Case Keys.F1
			Case Keys.Escape
                   PrgWard.InterrompiProcedura()
		End Select
	End Sub

	''' <summary>
	''' Must be called before the form is shown. Steps run in a fixed order: captions, then the
	''' default page (which embeds CmdStart.Text), then the serial settings. Any exception, for
	''' example a non-numeric COM value making CInt throw, goes to ControllaErrori and skips the
	''' remaining steps.
	''' </summary>
	Public Sub inizializza(ByVal IdLeggiScrivi As LeggiScrivi, ByVal TipoPrg As TipoProgrammazione)
           Dim objIniMask As New cInifile
           Try
               Me.ChkAggiornamento.Text = LeggiStr(203, nometabpag)
               ' The update option starts as the caller asks (TipoPrg); its handler sets
               ' TipoPrgGlobale.
               Me.ChkAggiornamento.CheckState = If(TipoPrg = TipoProgrammazione.PrgAggiornamento, CheckState.Checked, CheckState.Unchecked)
               ' Reading hides the update checkbox, so only a write can switch to the update path.
               IdLeggiScriviGlobale = IdLeggiScrivi
               Select Case IdLeggiScriviGlobale
                   Case LeggiScrivi.ConstLeggi
                       Me.Text = LeggiStr(151, nometabpag)
                       Me.CmdStart.Text = LeggiStr(15, nometabpag)
                       Me.ChkAggiornamento.Visible = False
                   Case LeggiScrivi.Constscrivi
                       Me.Text = LeggiStr(150, nometabpag)
                       Me.CmdStart.Text = LeggiStr(2, nometabpag)
                       Me.ChkAggiornamento.Visible = True
               End Select
               ' Called after CmdStart.Text is set, because AggiornaPaginaDefault copies that text
               ' into Label2.
               Call AggiornaPaginaDefault()
               '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
               Dim myIniFile As IniFile = New IniFile(DirUtente & "\CfgUser.ini", True)
               ' An empty COM key leaves the current module-level port unchanged. A stored value
               ' overwrites it, so the last port saved by ModificaIniCfgFile wins on reopening.
               Dim str_comIndex As String = myIniFile.GetKeyValue("Global", "COM")
               If str_comIndex <> "" Then
                   Dim comIndex As Integer = CInt(str_comIndex)
                   If comIndex <> ModPlugFirmVeicolare.ComPort Then
                       ModPlugFirmVeicolare.ComPort = comIndex
                   End If
               End If

               ' TIPOSER defaults to "0" when the key is missing, so a missing key resets the
               ' serial type to 0 rather than keeping the module value.
               Dim str_TipoSeriale As String = myIniFile.GetKeyValue("Global", "TIPOSER", "0")
               If str_TipoSeriale <> "" Then
                   Dim Tiposeriale As Integer = CInt(str_TipoSeriale)
                   If Tiposeriale <> ModPlugFirmVeicolare.TipoSeriale Then
                       ModPlugFirmVeicolare.TipoSeriale = Tiposeriale
                   End If
               End If
               ' The port selector is filled only after both module values have been reconciled
               ' with the INI file, so it shows the persisted choice. The 485 option is turned
               ' off.
               Me.UcSceltaCom1.Inizializza(ModPlugFirmVeicolare.TipoSeriale, ModPlugFirmVeicolare.ComPort, 0)
               Me.UcSceltaCom1.ablita485 = False
               '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
               Me.CmdEsci.Text = LeggiStr(12, nometabpag)
               ' Frame3 holds the read-back summary. With it disabled and Text1 given no border
               ' and the control colour, the summary reads like a label.
               Frame3.Enabled = False
               Me.Text1.BackColor = SystemColors.Control
               Me.Text1.BorderStyle = BorderStyle.None
               AssegnaHelp(Me, Me.HelpProvider1, "ProgLettApparato.htm")
           Catch
               ControllaErrori("Sub inizializza of Form FrmProgWard")
           End Try
       End Sub

       ''' <summary>
       ''' Any change in the port selector is copied to the module globals and saved to CfgUser.ini
       ''' at once, so the next inizializza restores it.
       ''' </summary>
       Private Sub UcSceltaCom1_ModifyVar() Handles UcSceltaCom1.ModifyVar
           ModPlugFirmVeicolare.TipoSeriale = UcSceltaCom1.TipoSerialeSelez
           ModPlugFirmVeicolare.ComPort = UcSceltaCom1.PortaNumero
           Call ModificaIniCfgFile()
       End Sub
       ''' <summary>
       ''' Update write. It accepts a device whose stored firmware shares the first six characters
       ''' with the current firmware, or whose first eight characters match an entry of
       ''' ForzaCompatibilita. It asks before writing over a higher version number, then flashes the
       ''' map. The serial port is closed on every exit path.
       ''' </summary>
       Private Sub LanciaPrgAggiornamento(ByRef SrecdaScaricare As MapSrec)
		Dim i, ii As Integer
		Dim tt As Integer = 5
           Dim nomeF As String
           Dim objnomeF As UnsignedLong = New UnsignedLong
           Dim objNomeFden As UnsignedLong = New UnsignedLong
           Try
               ' Identity fields (configuration name, programmer name, version, user, date) are
               ' written into the map before the device is checked, so they are part of the
               ' flashed image.
               Call SettaggiBaseDelProgramma(SrecdaScaricare)
			' Six attempts (i = 0 to 5). If none of them exits early, the loop leaves i at 6,
			' so the i > tt test below reports failure.
			For i = 0 To tt
                   Try
                       ' Reads 12 characters from position 2800. A failed read or any exception in
                       ' this block, such as CLng on a name whose last two characters are not
                       ' digits, counts as one failed attempt, and the loop tries again.
                       If PrgWard.leggi_flash(2800, 12, nomeF) = True Then
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+++ legenda nomi firmare
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+  nome firmware      : 9SW873W01.up è il firmware da programmare
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+  nome nella flash   : 9sw873w01 è il firmware  contenuto nella flash
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+ in nomeF ci deve essere 9sw873w01 praticamente il padre, vado a vedere se è compatibile
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           nomeF = Replace(nomeF, Chr(0), "")
                           ' The last two characters of each name are taken as a version number.
                           ' Example: a current firmware ending in "01" and a device name ending
                           ' in "03" give objnomeF = 1 and objNomeFden = 3.
                           objNomeFden.value = CLng(Microsoft.VisualBasic.Right(nomeF, 2))
                           objnomeF.value = CLng(Microsoft.VisualBasic.Right(ModPlugFirmVeicolare.Nomefirmware, 2))
                           ' A six-character match ends the loop with i still at most 5, which the
                           ' check after the loop treats as success.
                           If ModPlugFirmVeicolare.Nomefirmware.Substring(0, 6) = nomeF.Substring(0, 6) Then
                               Exit For
                           Else
                               ' With no six-character match, any ForzaCompatibilita entry equal
                               ' in its first eight characters jumps past the loop. i is then
                               ' still at most 5, so the write goes ahead. The version check below
                               ' is skipped in that case, because it needs the six-character
                               ' match.
                               For ii = 0 To ForzaCompatibilita.Length - 1
                                   If ForzaCompatibilita(ii).Substring(0, 8) = nomeF.Substring(0, 8) Then
                                       GoTo CAZZO
                                   End If
                               Next
                           End If
                       End If
                   Catch ex As Exception
                   End Try
			Next
CAZZO:
               ' Reached with i = 6 only after all six attempts failed or found an incompatible
               ' name.
               If i > tt Then
                   MessageBox.Show(LeggiStr(8, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
               Else
                   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   '+++ legenda nomi firmare
                   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   '+  nome firmware      : 9SW873W01.up è il firmware da programmare
                   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   '+  nome nella flash   : 9sw873w01 è il firmware  contenuto nella flash
                   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   If ModPlugFirmVeicolare.Nomefirmware.Substring(0, 6) = nomeF.Substring(0, 6) Then
                       ' Example: the device holds version 3 and the file is version 1, so 1 < 3
                       ' and the user must confirm a downgrade. Answering No ends programming mode
                       ' and closes the port without flashing.
                       If CLng(objnomeF.value) < CLng(objNomeFden.value) Then
                           If MessageBox.Show(LeggiStr(60, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                               PrgWard.FineProg()
                               PrgWard.ChiudiSerProg()
                               Exit Sub
                           Else
                               ' se decido di proseguire comunque non incremento la versione nella flash non ha senso  
                           End If
                       End If
                   End If
                   Me.Refresh()
                   ' The second argument is 15 here and 1 in LanciaPrgStandard. ProgrBarBlocco is
                   ' passed so ProgrammaFlash can show progress alongside the info events.
                   If PrgWard.ProgrammaFlash(SrecdaScaricare, 15, ProgrBarBlocco) Then
                       MessageBox.Show(LeggiStr(7, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                   Else
                       MessageBox.Show(LeggiStr(8, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                   End If
               End If
               SrecdaScaricare = Nothing
               objnomeF = Nothing
               objNomeFden = Nothing
               ' The port is closed after success, failure or refusal alike. The Catch branch
               ' closes it too, before reporting the error.
               PrgWard.ChiudiSerProg()
           Catch
               PrgWard.ChiudiSerProg()
               ControllaErrori("Sub LanciaPrgAggiornamento of Form FrmProgWard")
           End Try
       End Sub


	''' <summary>
	''' Standard write. After the same six-attempt read as the update path, the device's firmware
	''' name must equal Nomefirmware exactly, not just in its first six characters. Otherwise a
	''' warning lists both names and programming mode ends without flashing.
	''' </summary>
	Private Sub LanciaPrgStandard(ByRef SrecdaScaricare As MapSrec)
		Dim i As Integer
		Dim nomeF As String
		Dim tt As Integer = 5
           Dim objnomeF As UnsignedLong = New UnsignedLong
           Dim objNomeFden As UnsignedLong = New UnsignedLong
		Try
               Call SettaggiBaseDelProgramma(SrecdaScaricare)
			' No compatibility list here: only a six-character match stops the retries early.
			For i = 0 To tt
                   Try
                       If PrgWard.leggi_flash(2800, 12, nomeF) = True Then
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+++ legenda nomi firmare
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+  nome firmware      : 9SW873W01.up è il firmware da programmare
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           '+  nome nella flash   : 9sw873w01 è il firmware  contenuto nella flash
                           '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                           nomeF = Replace(nomeF, Chr(0), "")
                           objNomeFden.value = CLng(Microsoft.VisualBasic.Right(nomeF, 2))
                           objnomeF.value = CLng(Microsoft.VisualBasic.Right(ModPlugFirmVeicolare.Nomefirmware, 2))
                           If ModPlugFirmVeicolare.Nomefirmware.Substring(0, 6) = nomeF.Substring(0, 6) Then
                               Exit For
                           End If
                       End If
                   Catch ex As Exception
                   End Try
			Next
			' The cursor is reset before each message box, because the caller left the wait cursor
			' on for the whole operation.
			If i > tt Then
                   Cursor.Current = Cursors.Default
				MessageBox.Show(LeggiStr(8, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				' Names that share six characters but differ elsewhere, for example in the two
				' version digits, leave the loop as a match yet fail this full comparison and
				' reach the warning branch.
				If nomeF = Nomefirmware Then
					Me.Refresh()
                       If PrgWard.ProgrammaFlash(SrecdaScaricare, 1, ProgrBarBlocco) Then
                           Cursor.Current = Cursors.Default
                           MessageBox.Show(LeggiStr(7, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
					Else
                           Cursor.Current = Cursors.Default
                           MessageBox.Show(LeggiStr(8, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
					End If
				Else
                       Cursor.Current = Cursors.Default
                       MessageBox.Show(LeggiStr(30, nometabpag) + vbCrLf + LeggiStr(31, nometabpag) + ": " + nomeF + vbCrLf + LeggiStr(32, nometabpag) + ": " + ModPlugFirmVeicolare.Nomefirmware + vbCrLf + LeggiStr(33, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                       PrgWard.FineProg()
                       PrgWard.ChiudiSerProg()
                       Exit Sub
                   End If
               End If
               ' Clears the caller's map through ByRef once the write has finished. The early-exit
               ' branch above leaves it set.
               SrecdaScaricare = Nothing
               PrgWard.ChiudiSerProg()
		Catch
               PrgWard.ChiudiSerProg()
               ControllaErrori("Sub LanciaPrgStandard of Form FrmProgWard")
		End Try
	End Sub


       ''' <summary>
       ''' Read-back. It validates the device and its password, and reads the identity fields
       ''' through LeggiSettaggiBaseDelProgramma. Then PrgWard.LeggiWard reads the device into the
       ''' map, and the map is loaded into the configuration cf. Returns True only when both steps
       ''' succeed. If an exception is caught, the function falls through with its default value,
       ''' False.
       ''' </summary>
       Private Function LanciaLettura(ByRef SrecdaScaricare As MapSrec) As Boolean
           Dim NameCfgTMP As String
           Try
               Me.Frame3.Visible = False
               ' NameCfgTMP is filled ByRef with the configuration file name stored on the device,
               ' including the "_Vnn.WARD" suffix added there.
               If LeggiSettaggiBaseDelProgramma(SrecdaScaricare, NameCfgTMP) Then
                   Me.Refresh()
                   If PrgWard.LeggiWard(SrecdaScaricare) Then
                       Cursor.Current = Cursors.Default
                       'Carico sul file di configurazione i dati che dovrebbero essere Contenuti all'interno del file da leggere
                       RadioStrutture.cf.LeggiEScriviCassettoinSrecord(SrecdaScaricare, False)
                       RadioStrutture.cf.CompatibilitaLettura()
                       ' The configuration now belongs to the name read from the device, in the
                       ' folder for configuration files.
                       NomeFileConfigurazione = ModPlugFirmVeicolare.DirFileCfg + NameCfgTMP.Trim
                       Try
                           ' The previous temporary file is deleted if present, and a missing file
                           ' or any other error is ignored. GetTempFileName then creates a new
                           ' empty file, and both temporary-name globals point to it.
                           System.IO.File.Delete(NomeFileCfgTemp)
                       Catch err As Exception
                       End Try
                       NomeFileCfgTemp = System.IO.Path.GetTempFileName()
                       NomeFileConfigurazioneTmp = NomeFileCfgTemp
                       Try
                           ' A failure to refresh the main window title is ignored, so it cannot
                           ' turn a completed read into an error.
                           MdiFrmPrinc.AggiornaTitoloDaCfg("", cf)
                       Catch err As Exception
                       End Try

                       MessageBox.Show(LeggiStr(18, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                       Return True
                   Else
                       MessageBox.Show(LeggiStr(17, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                       Return False
                   End If
               Else
                   MessageBox.Show(LeggiStr(17, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                   Return False
               End If
           Catch
               ControllaErrori("sub LanciaLettura of Form FrmProgWard")
           End Try
       End Function

       ''' <summary>
       ''' Timer stopped while the label is rebuilt and restarted afterwards. The caption says
       ''' programming or reading time depending on the mode. prgstart is set in CmdStart_Click when
       ''' programming mode is entered.
       ''' </summary>
       Private Sub Timprog_Timer() Handles TimProg.Tick
           TimProg.Enabled = False
           If IdLeggiScriviGlobale = LeggiScrivi.Constscrivi Then
               ' DateDiff gives the seconds since prgstart; PadLeft right-aligns them in four
               ' characters, e.g. 7 becomes "   7".
               Me.LblTempoProg.Text = LeggiStr(13, nometabpag) & " : " & CStr(DateDiff("s", prgstart, Now)).PadLeft(4) & " " & LeggiStr(14, nometabpag)
           Else
               Me.LblTempoProg.Text = LeggiStr(19, nometabpag) & " : " & CStr(DateDiff("s", prgstart, Now)).PadLeft(4) & " " & LeggiStr(14, nometabpag)
           End If
           TimProg.Enabled = True
       End Sub
       ''' <summary>
       ''' Only event number 14 is handled. messagstato is a hexadecimal position shown beside the
       ''' message and mapped onto a bar of 0 to 32768. Example: "4000" gives 16384, half the bar.
       ''' Values of 32768 or more change the label but not the bar.
       ''' </summary>
       Private Sub PrgWard_info(ByVal message As String, ByVal messagstato As String, ByVal num As Long) Handles PrgWard.info
           Dim valuePos As Long
           Select Case num
               Case 14
                   Me.LblProgrBlocco.Text = message + " " + messagstato
                   Me.LblProgrBlocco.Refresh()
                   Me.ProgrBarBlocco.Minimum = 0
                   Me.ProgrBarBlocco.Maximum = 32768
                   ' Val stops at the first character that is not a valid hex digit, so the
                   ' trailing "&h" does not change the result.
                   valuePos = Val("&h" + messagstato + "&h")
                   If valuePos < 32768 Then
                       Me.ProgrBarBlocco.Value = valuePos
                   End If
                   Me.ProgrBarBlocco.Refresh()
                   ' DoEvents lets the label and bar repaint, and other input such as Escape be
                   ' processed, while the transfer is still running on the UI thread.
                   System.Windows.Forms.Application.DoEvents()
           End Select
       End Sub

       ''' <summary>
       ''' Writes the identity fields into the map before flashing, each fitted by
       ''' AdeguaStringaVisuxFirm to its fixed field length. LeggiSettaggiBaseDelProgramma reads the
       ''' same field names back. Any exception goes to ControllaErrori and leaves the remaining
       ''' fields unwritten.
       ''' </summary>
       Private Sub SettaggiBaseDelProgramma(ByRef SrecdaScaricare As MapSrec)
           Dim messa, nomeprog, nomecfg, datafw, ora, NomeConfig As String
           Dim versioneprog As New UnsignedChar
           Try
               NomeConfig = AdeguaStringaVisuxFirm(cf.ParCass.nomecassetto, 9, Len(cf.ParCass.nomecassetto) + 1)
               SrecdaScaricare.ScriviLeggiStringa("configurazione", NomeConfig, 9, True)
               ' The configuration name is stored without the four-character version suffix the
               ' read side appends. Example: "Plant_V01.WARD" gives "Plant_V01", and dropping four
               ' characters leaves "Plant". A name shorter than four characters makes Substring
               ' throw, and the name is kept whole.
               NomeConfig = System.IO.Path.GetFileNameWithoutExtension(NomeFileConfigurazione)
               Try
                   NomeConfig = NomeConfig.Substring(0, NomeConfig.Length - 4)
               Catch ex As Exception
               End Try
               ' Padding with 23 spaces before fitting to 23 characters gives a field of fixed
               ' width, even for short names.
               NomeConfig = AdeguaStringaVisuxFirm(NomeConfig + Space(23), 23, Len(NomeConfig + Space(23)) + 1)
               SrecdaScaricare.ScriviLeggiStringaDaVisu("VISU_PAG_IMPIANTO1", NomeConfig, 23, True)
               nomecfg = AdeguaStringaVisuxFirm(cf.ParCass.Firmware + Space(23), 23, Len(cf.ParCass.Firmware + Space(23)) + 1)
               SrecdaScaricare.ScriviLeggiStringaDaVisu("VISU_PAG_RENRILIO1", nomecfg, 23, True)
               ' The programmer name written here is the one that ProgrammatoreValido and the
               ' message in LeggiSettaggiBaseDelProgramma refer to on read-back.
               nomeprog = AdeguaStringaVisuxFirm("9SW0YWW", 12, Len("9SW0YWW") + 1)

               SrecdaScaricare.ScriviLeggiStringa("software_prog", nomeprog, 12, True)
               ' Version byte 4. On read-back only the first character of the version field is
               ' turned into this number.
               versioneprog.Value = 4
               SrecdaScaricare.ScriviLeggiByte("versione_prog", versioneprog, True)
               nomeprog = AdeguaStringaVisuxFirm(UserName, 16, Len(UserName) + 1)
               SrecdaScaricare.ScriviLeggiStringa("nome_prog", nomeprog, 16, True)
               ' Day, month and year are zero-padded to two, two and four digits and joined with
               ' slashes, which fills exactly the ten-character data_prog field.
               messa = Format(Now.Day, "00")
               datafw = Format(Now.Month, "00")
               ora = Format(Now.Year, "0000")
               nomeprog = messa & "/" & datafw & "/" & ora
               SrecdaScaricare.ScriviLeggiStringa("data_prog", nomeprog, 10, True)
           Catch
               ControllaErrori("Sub SettaggiBaseDelProgramma of Form FrmProgWard")
           End Try
       End Sub


       ''' <summary>
       ''' Prepares a read-back. It may switch the current firmware to a compatible one matching the
       ''' device, and opens that firmware's encrypted map. It checks the device password unless the
       ''' user is a superuser, then reads the identity fields and shows them in Text1. namecfg
       ''' receives the configuration file name. Returns True only if the firmware matches and the
       ''' stored programmer name passes ProgrammatoreValido.
       ''' </summary>
       Private Function LeggiSettaggiBaseDelProgramma(ByRef SrecdaScaricare As MapSrec, ByRef namecfg As String) As Boolean
           Dim nomeprog, datafw, nomecfg As String
           Dim indice As Long
           Dim messaggio As String
           Dim CodProgr As New UnsignedChar
           Dim lngpointer As New UnsignedShort
           Dim objFrmPsw As FrmPsw
           Dim strNomeProgrammatore As String
           Dim strValoreLetto As String
           Dim i As Long
           Dim FirmwareLetto As String

           Try
               '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
               'versione e sottoversione Prog
               '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
               If PrgWard.leggi_flash(2800, 12, FirmwareLetto) Then
                   Try
                       FirmwareLetto = Replace(FirmwareLetto, Chr(0), "")
                       If FirmwareLetto <> Nomefirmware Then
                           ' The compatible list is rebuilt before searching. On a match the
                           ' current firmware becomes the device's one, and CambioFirmware and the
                           ' main bar refresh run, so the map opened below is the right one.
                           InizializzaFirmwaresperPlugin()
                           If IsNothing(ListaFirmWareCompatibili) = False Then
                               For i = 0 To ListaFirmWareCompatibili.Count - 1
                                   If FirmwareLetto = ListaFirmWareCompatibili.Item(i) Then
                                       Nomefirmware = ListaFirmWareCompatibili.Item(i)
                                       CambioFirmware()
                                       MdiFrmPrinc.AggiornaBarra()
                                       Exit For
                                   End If
                               Next
                           End If
                       End If
                   Catch ex As Exception
                   End Try
               End If
               If FirmwareLetto = Nomefirmware Then
                   ' A map that fails to open is reported and ends the read.
                   If SrecdaScaricare.ApriCryptMapSrec(DirFirmwareCorrente + ModPlugFirmVeicolare.Nomefirmware + ".cry") = False Then
                       Cursor.Current = Cursors.Default
                       MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK)
                       Return False
                   End If
                   ' Only ordinary users (Superutente = 0) are asked for the device password. The
                   ' password field's position comes from the map just opened.
                   If Superutente = 0 Then
                       '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                       'password Prog
                       '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                       objFrmPsw = New FrmPsw
                       indice = SrecdaScaricare.cercaindy("password")
                       If PrgWard.leggi_flash(indice, 5, strValoreLetto) Then
                           strValoreLetto = AdattaStringaLettaPerVisu(strValoreLetto).Trim

                           ' An empty stored password skips the dialog. The empty entry then
                           ' equals the empty stored value, so the check passes.
                           If strValoreLetto.Length <> 0 Then
                               objFrmPsw.inizializza(cf)
                               objFrmPsw.ShowDialog()
                               strNomeProgrammatore = objFrmPsw.StrPassw
                           Else
                               strNomeProgrammatore = ""
                           End If
                           ' A wrong password or a failed read of the password field ends the read
                           ' before any identity field is fetched.
                           If strNomeProgrammatore = strValoreLetto Then
                               GoTo PswOK
                           Else
                               MessageBox.Show(LeggiStr(40, nometabpag), "", MessageBoxButtons.OK)
                               Return False
                           End If
                       Else
                           MessageBox.Show(LeggiStr(17, nometabpag), "", MessageBoxButtons.OK)
                           Return False
                       End If
PswOK:
                   End If
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   'versione e sottoversione Prog
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   indice = SrecdaScaricare.cercaindy("software_prog")
                   ' Only eight characters of the programmer name field are read, so
                   ' ProgrammatoreValido compares at most eight characters.
                   PrgWard.leggi_flash(indice, 8, nomeprog)
                   nomeprog = Replace(nomeprog, Chr(0), "")
                   nomeprog = Trim(AdattaStringaLettaPerVisu(nomeprog))
                   indice = SrecdaScaricare.cercaindy("versione_prog")
                   PrgWard.leggi_flash(indice, 10, datafw)
                   ' Only the first character of the version field is used, and its character code
                   ' becomes the displayed version number.
                   CodProgr.Value = Asc(Mid(datafw, 1, 1))
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   'nome prog
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   indice = SrecdaScaricare.cercaindy("nome_prog")
                   PrgWard.leggi_flash(indice, 16, messaggio)
                   messaggio = Replace(messaggio, Chr(0), "")
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   'data prog
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   indice = SrecdaScaricare.cercaindy("data_prog")
                   PrgWard.leggi_flash(indice, 10, datafw)
                   datafw = Replace(datafw, Chr(0), "")
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   'nome file
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   indice = SrecdaScaricare.cercaindy("VISU_PAG_IMPIANTO1")
                   PrgWard.leggi_flash(indice, 23, namecfg)
                   namecfg = Replace(namecfg, Chr(0), "")
                   ' The file name gets "_V" plus the last two characters of the current firmware
                   ' name and ".WARD". Example: "Plant" with a firmware ending in "01" gives
                   ' "Plant_V01.WARD".
                   namecfg = namecfg.Trim & "_V" & ModPlugFirmVeicolare.Nomefirmware.Substring(ModPlugFirmVeicolare.Nomefirmware.Length - 2) + ".WARD"
                   nomecfg = namecfg


                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   'composizione messaggio
                   '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   Label1.Text = LeggiStr(50, nometabpag)
                   messaggio = LeggiStr(51, nometabpag) + vbCrLf + LeggiStr(56, nometabpag) + " : " + nomecfg + vbCrLf + _
                   LeggiStr(52, nometabpag) + " : " + nomeprog + vbCrLf + LeggiStr(53, nometabpag) + " : " + CStr(CodProgr.Value) _
                   + vbCrLf + LeggiStr(54, nometabpag) + " : " + messaggio + vbCrLf + LeggiStr(55, nometabpag) + " : " + datafw
                   ' The summary is shown in Frame3 before the programmer check, so the user sees
                   ' the fields even when the read is then refused.
                   Me.Text1.Text = messaggio
                   Frame3.Visible = True
                   ' A device written by one of the programmer names that ProgrammatoreValido
                   ' rejects is refused. The message also shows the name this program writes.
                   If ProgrammatoreValido(nomeprog) = False Then
                       MessageBox.Show(LeggiStr(190, nometabpag) + vbCrLf + LeggiStr(191, nometabpag) + " : " + nomeprog + vbCrLf + LeggiStr(192, nometabpag) + " : 9SW0YWW", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                       Return False
                   Else
                       Return True
                   End If
               Else
                   MessageBox.Show(LeggiStr(180, nometabpag) + vbCrLf + LeggiStr(181, nometabpag) + " : " + FirmwareLetto + vbCrLf + LeggiStr(182, nometabpag) + " : " + ModPlugFirmVeicolare.Nomefirmware, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                   Return False
               End If
           Catch
               ControllaErrori("Function LeggiSettaggiBaseDelProgramma of Form FrmProgWard")
           End Try
       End Function

       ''' <summary>
       ''' Starts as True and becomes False only for the eight names listed, compared after
       ''' upper-casing. Any other name, including an empty one, is accepted.
       ''' </summary>
       Private Function ProgrammatoreValido(ByVal NomeProg As String) As Boolean
           ProgrammatoreValido = True
           Select Case NomeProg.ToUpper
               Case "9SW0YWW0", "9SW0YWW1", "9SW0YWW2", "9SW0YWW3"
                   ProgrammatoreValido = False
               Case "9SW1YWW0", "9SW1YWW1", "9SW1YWW2", "9SW1YWW3"
                   ProgrammatoreValido = False
           End Select

       End Function

       ''' <summary>
       ''' Returns the page to its idle layout: instructions in Label2, progress controls and the
       ''' read-back summary hidden. Called at setup and at the end of each CmdStart_Click run.
       ''' </summary>
       Private Sub AggiornaPaginaDefault()
           Me.Frame2.Visible = True
           Me.Label2.Text = LeggiStr(3, nometabpag) + vbCrLf + LeggiStr(20, nometabpag) + " " + CmdStart.Text
           Me.ProgrBarBlocco.Visible = False
           Me.LblProgrBlocco.Visible = False
           Me.LblTempoProg.Visible = False
           Me.Frame3.Visible = False
       End Sub

       Private Sub CmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEsci.Click
           ' The Closed handler releases PrgWard.
           ' Closed first: a modal dialog only disposed leaves its owner disabled under Mono.
           Me.Close()
           Me.Dispose(True)
       End Sub

       ''' <summary>
       ''' Saves the serial type and port under the Global section of CfgUser.ini. These are the
       ''' keys inizializza reads.
       ''' </summary>
       Private Sub ModificaIniCfgFile()
           Dim myIniFile As IniFile = New IniFile(DirUtente & "\CfgUser.ini", True)
           With myIniFile
               .AddKey("TIPOSER", ModPlugFirmVeicolare.TipoSeriale.ToString(), "Global", False)
               .AddKey("COM", ModPlugFirmVeicolare.ComPort.ToString(), "Global", False)
           End With
           myIniFile.Save()
           myIniFile = Nothing
           '++++++++++++++++++++++++++++++++++++++++++++++++++++

       End Sub


       ''' <summary>
       ''' Runs one whole operation in a fixed order. It sets up the progress display, closes any
       ''' leftover port, prepares the map (and for writing, compiles it from cf), opens the port
       ''' and enters programming mode, then dispatches. Controls are locked during the transfer and
       ''' unlocked, with the port closed, in the common tail or in the Catch branch.
       ''' </summary>
       Private Sub CmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdStart.Click
           ' Used only by a superuser who chooses to enter the warehouse code and serial number
           ' before writing.
           Dim objPassword As New FrmMatricola
           Try
               Me.TB1.ReadOnly = True
               Me.TB1.Text = (LeggiStr(302, nometabpag) + vbCrLf + LeggiStr(303, nometabpag) + vbCrLf + LeggiStr(304, nometabpag)).ToUpper
               Me.ProgrBarBlocco.Visible = True
               Me.LblProgrBlocco.Visible = True
               Me.LblTempoProg.Visible = True
               Cursor.Current = Cursors.WaitCursor
               ' A fresh map for each run. Its oldmap flag is set below to mark that the whole
               ' firmware is rewritten.
               Dim map As New MapSrec
               If IdLeggiScriviGlobale = LeggiScrivi.Constscrivi Then
                   Me.Label2.Text = LeggiStr(71, nometabpag)
               Else
                   Me.Label2.Text = LeggiStr(70, nometabpag)
               End If
               Me.ProgrBarBlocco.Minimum = 0
               ' The bar first measures the connection wait in 20 steps. PrgWard_info later
               ' changes its range to 0 to 32768 for block progress.
               Me.ProgrBarBlocco.Maximum = 20
               Me.ProgrBarBlocco.Value = 0
               Me.LblProgrBlocco.Text = ""
               Me.LblTempoProg.Text = ""

               'segnalo che modifico l'intera firmware
               map.map.oldmap = True

               Try
                   ' Closing first makes sure the port can be reopened even if a previous run left
                   ' it open. Errors are ignored.
                   PrgWard.ChiudiSerProg()
               Catch ex As Exception
               End Try
               '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
               'Apertura del file di map
               '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
               If IdLeggiScriviGlobale = LeggiScrivi.Constscrivi Then
                   ' If the encrypted map fails to open, the message is shown but the run goes on
                   ' to CompilaSrec with the wait cursor restored.
                   If map.ApriCryptMapSrec(DirFirmwareCorrente + ModPlugFirmVeicolare.Nomefirmware + ".cry") = False Then
                       Cursor.Current = Cursors.Default
                       MessageBox.Show(LeggiStr(101, nometabpag), "", MessageBoxButtons.OK)
                       Cursor.Current = Cursors.WaitCursor
                   End If
                   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   'compilo srec
                   '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                   If CompilaSrec(cf, map) Then
                       '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                       'chiedo il nome dell'impianto da aaggiornare
                       '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                       If Superutente <> 0 Then
                           Cursor.Current = Cursors.Default
                           If MessageBox.Show(LeggiStr(80, nometabpag), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                               ' The current global values prefill the dialog, and the results are
                               ' written back to them, so the next write starts from what was last
                               ' entered.
                               objPassword.inizializza(cf, CodiceMagazzinoGlobal, MatricolaNumeroGlobal, IncrementoAutomatico)
                               objPassword.ShowDialog(MdiFrmPrinc)
                               CodiceMagazzinoGlobal = objPassword.codicemag
                               MatricolaNumeroGlobal = objPassword.matricola
                               IncrementoAutomatico = objPassword.incmatricola
                               Try
                                   objPassword.Dispose()
                               Catch ex As Exception
                               End Try
                           End If
                           Cursor.Current = Cursors.WaitCursor
                       End If
                       '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                       'ora possiamo iniziare la procedura di aggioramento
                       '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                       If PrgWard.ApriSerProg(ComPort, Baud) Then
                           Cursor.Current = Cursors.WaitCursor
                           Me.Label2.Text = ""
                           Me.Frame2.Visible = True
                           Me.LblProgrBlocco.Text = LeggiStr(4, nometabpag)
                           ' 10000 / 20 gives a 500 ms tick. TimConness advances one step per
                           ' tick, so the bar fills in about ten seconds while EntraInProg waits.
                           Me.TimConness.Interval = 10000 / Me.ProgrBarBlocco.Maximum
                           Me.TimConness.Enabled = True
                           Me.UcSceltaCom1.Enabled = False
                           Me.CmdStart.Enabled = False
                           Me.CmdEsci.Enabled = False
                           Me.ChkAggiornamento.Enabled = False
                           ' Writing passes 30 to EntraInProg, reading passes 15.
                           If PrgWard.EntraInProg(30) Then
                               System.Windows.Forms.Application.DoEvents()
                               Me.TB1.Visible = True
                               prgstart = Now
                               Me.TimProg.Enabled = True
                               Me.TimConness.Enabled = False
                               ' Setting the bar to its maximum and then to zero stops the
                               ' connection animation from a known state before the transfer
                               ' progress starts.
                               Me.ProgrBarBlocco.Value = Me.ProgrBarBlocco.Maximum
                               Me.ProgrBarBlocco.Value = 0
                               Me.LblProgrBlocco.Text = LeggiStr(9, nometabpag)
                               ' A TipoPrgGlobale matching neither value runs no write, and the
                               ' code goes on to the cleanup.
                               If TipoPrgGlobale = TipoProgrammazione.PrgStandard Then
                                   Call LanciaPrgStandard(map)
                               ElseIf TipoPrgGlobale = TipoProgrammazione.PrgAggiornamento Then
                                   Call LanciaPrgAggiornamento(map)
                               End If
                               Me.TimProg.Enabled = False

                           Else
                               ' When programming mode cannot be entered, the locked controls are
                               ' released here, before the warning is shown.
                               Me.UcSceltaCom1.Enabled = True
                               Me.CmdStart.Enabled = True
                               Me.CmdEsci.Enabled = True
                               Me.ChkAggiornamento.Enabled = True
                               Me.TimConness.Enabled = False
                               Me.Frame2.Visible = False
                               Cursor.Current = Cursors.Default
                               MessageBox.Show(LeggiStr(6, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                           End If
                       Else
                           Cursor.Current = Cursors.Default
                           MessageBox.Show(LeggiStr(11, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                       End If
                   Else
                       ' A failed CompilaSrec closes the port and ends the write without a
                       ' message.
                       PrgWard.ChiudiSerProg()
                       Cursor.Current = Cursors.Default
                   End If
                   Me.TB1.Visible = False
               Else
                   ' Read branch. It runs the same connection steps as the write branch, but the
                   ' map is filled from the device by LanciaLettura.
                   If PrgWard.ApriSerProg(ComPort, Baud) Then
                       Cursor.Current = Cursors.Default
                       Me.Label2.Text = ""
                       Me.Frame2.Visible = True
                       Me.LblProgrBlocco.Text = LeggiStr(4, nometabpag)
                       Me.TimConness.Interval = 10000 / Me.ProgrBarBlocco.Maximum
                       Me.TimConness.Enabled = True
                       Me.UcSceltaCom1.Enabled = False
                       Me.CmdStart.Enabled = False
                       Me.CmdEsci.Enabled = False
                       Me.ChkAggiornamento.Enabled = False
                       If PrgWard.EntraInProg(15) Then
                           System.Windows.Forms.Application.DoEvents()
                           prgstart = Now
                           Me.TimProg.Enabled = True
                           Me.TimConness.Enabled = False
                           Me.ProgrBarBlocco.Value = Me.ProgrBarBlocco.Maximum
                           Me.ProgrBarBlocco.Value = 0
                           Me.LblProgrBlocco.Text = LeggiStr(16, nometabpag)
                           ' On failure the map is dropped and the port closed here. The common
                           ' tail below closes it again in every case.
                           If LanciaLettura(map) = False Then
                               map = Nothing
                               PrgWard.ChiudiSerProg()
                           End If
                           Me.TimProg.Enabled = False
                       Else
                           Me.UcSceltaCom1.Enabled = True
                           Me.CmdStart.Enabled = True
                           Me.CmdEsci.Enabled = True
                           Me.ChkAggiornamento.Enabled = True
                           Me.TimConness.Enabled = False
                           Me.Frame2.Visible = False
                           Cursor.Current = Cursors.Default
                           MessageBox.Show(LeggiStr(6, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                       End If
                   Else
                       MessageBox.Show(LeggiStr(11, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                       Cursor.Current = Cursors.Default
                   End If
                   ' Child windows are closed after every read attempt, successful or not.
                   Call CloseAllChild()
               End If
               ' Common tail for both modes. Timer off, port closed, controls re-enabled, cursor
               ' reset and idle layout restored, whatever the outcome above.
               Me.Frame2.Visible = False
               TimProg.Enabled = False
               PrgWard.ChiudiSerProg()
               Me.UcSceltaCom1.Enabled = True
               Me.CmdStart.Enabled = True
               Me.CmdEsci.Enabled = True
               Me.ChkAggiornamento.Enabled = True
               Cursor.Current = Cursors.Default
               map = Nothing
               Call AggiornaPaginaDefault()
               objPassword = Nothing
           Catch
               ' On an exception, both timers and the progress frame are stopped and the port is
               ' closed before ControllaErrori reports the error.
               objPassword = Nothing
               TimProg.Enabled = False
               TimConness.Enabled = False
               Me.Frame2.Visible = False
               PrgWard.ChiudiSerProg()
               ControllaErrori("Sub CmdStart_Click of Form FrmProgWard")
           End Try
       End Sub

       ''' <summary>
       ''' Advances the connection bar by one step per tick and restarts itself until the bar
       ''' reaches its maximum. Example: with the maximum at 20 and a 500 ms tick, it stops after
       ''' about ten seconds unless CmdStart_Click disables it first.
       ''' </summary>
       Private Sub TimConness_Timer() Handles TimConness.Tick
           TimConness.Enabled = False
           If ProgrBarBlocco.Value < ProgrBarBlocco.Maximum Then
               ProgrBarBlocco.Value = ProgrBarBlocco.Value + 1
               Me.TimConness.Enabled = True
           Else
               Me.TimConness.Enabled = False
           End If
       End Sub

       ''' <summary>
       ''' The only place TipoPrgGlobale is set. Checked selects the update write path, unchecked
       ''' the standard one.
       ''' </summary>
       Private Sub ChkAggiornamento_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkAggiornamento.CheckStateChanged
           If ChkAggiornamento.CheckState = CheckState.Checked Then
               TipoPrgGlobale = TipoProgrammazione.PrgAggiornamento
           Else
               TipoPrgGlobale = TipoProgrammazione.PrgStandard
           End If
       End Sub
   End Class
