' Opens, sizes, finds and closes the child windows of the main window ModulePrinc.MdiFrmPrinc, and
' each child is identified by the form number held in its Tag. ApriForm first asks RitornaForm for
' a child that already carries the requested number. If one exists it refreshes it; otherwise it
' builds the matching window, passes it through DimensionaForm and initialises it with its part of
' the shared configuration RadioStrutture.cf. The programming and reading numbers instead show
' modal dialogs, chosen from the firmware description read by AggiornaTreeListDaFirmware.
' CompilaSrec fills an S-record image from the cassette parameters and then has
' SettaggiBaseDelProgramma stamp names, date, length and CRC into it.
Imports Microsoft.VisualBasic
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Threading

''' <summary>
''' The module keeps no fields of its own. All the state it reads or changes lives in ModulePrinc
''' (main window, event and action lists, error list) and in RadioStrutture.cf.
''' </summary>
Public Module GestForm

#Region "Enumerazioni"

    ''' <summary>
    ''' Values are written into each child's Tag by ApriForm and later compared against strings by
    ''' ControllaSeAperto and RitornaForm. ConstControllo is handled only by EseguiSoloCodiceTree.
    ''' ConstPrgStandard and ConstLettura open modal dialogs rather than MDI children.
    ''' </summary>
    Enum FormNumber
        ConstFrmAssPerCH = 1
        ConstFrmAzioni = 2 'Dismessa
        ConstFrmDecAnalog = 3
        ConstFrmDecEtsi = 4
        ConstFrmEncAnalog = 5
        ConstFrmencEtsi = 6
        ConstFrmEvAz = 7
        ConstFrmEventi = 8 'Dismessa
        ConstFrmEvTast = 9
        ConstFrmFreqParticolariShift = 10
        ConstFrmFreqParticolariPLL1 = 11
        ConstFrmFrequenze = 12
        ConstFrmIDUT = 13
        ConstFrmInfoCliente = 14
        ConstFrmListaErr = 15
        ConstFrmModemSetting = 16
        ConstFrmMsg = 17
        ConstFrmParamHar = 18
        ConstFrmParamMod = 19
        ConstFrmPowerOn = 20
        ConstFrmScannerGr = 21
        ConstFrmSetCom = 22
        ConstFrmSubt = 23
        ConstFrmSuoni = 24
        ConstFrmTimer = 25
        ConstFrmToneSet = 26
        ConstFrmVisu = 27
        ConstFrmAss = 28
        ConstFrmParamCassetto = 29
        ConstControllo = 30
        ConstPrgStandard = 31
        ConstLettura = 33
        ConstFrmMenuImp = 34
        ConstFrmABDisAssdaEv = 35
        ConstFrmMdiFrmPrinc = 36
        ConstFrmTipoFront = 37
        ConstFrmStampaLista = 38
        ConstFrmEventiUguali = 39
        ConstPrgBDM = 40
        ConstFrmSMS = 41
        ConstFrmTarga = 42
        ConstFrmStati = 43
    End Enum

    Enum LeggiScrivi
        ConstLeggi = 0
        Constscrivi = 1
    End Enum

    Enum TipoProgrammazione
        PrgStandard = 0
        PrgAggiornamento = 1
    End Enum

#End Region

    'apre la form richiesta come figlia della finestra principale
    Public Function ApriForm(ByVal NumFormToOpen As Integer, ByVal PosizFin As Object, ByVal PosizCtrl As Object, ByVal PosizIndice As Object, ByVal PortainPrimoPiano As Boolean, ByVal ForzaRiposizionamento As Boolean) As Boolean
        ' Receives the isopen output of RitornaForm.
        Dim Aperto As Boolean
        ' Layout stays suspended for the whole build; ResumeLayout(True) is called both in the
        ' Catch block and after it, so an exception does not leave the main window frozen.
        ModulePrinc.MdiFrmPrinc.SuspendLayout()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim Trovato As Boolean
            ' The number is turned into a string because RitornaForm compares it with each child's
            ' Tag. frm is declared As Object, so calls such as Aggiorna, inizializza and Posiziona
            ' are resolved late, at run time.
            Dim frm As Object = RitornaForm(CStr(NumFormToOpen), Aperto)
            If Not IsNothing(frm) Then
                'la form è già aperta: la aggiorna
                frm.MdiParent = ModulePrinc.MdiFrmPrinc
                ' The found child already carries this number in its Tag, so inside DimensionaForm
                ' ControllaSeAperto is true and the window keeps its current position and
                ' visibility.
                frm = DimensionaForm(frm)
                frm.Aggiorna()
            Else
                ' Every window case follows the same order: create the form, set MdiParent, run
                ' DimensionaForm, then call inizializza with the piece of RadioStrutture.cf that
                ' the window edits. Numbers with no case, such as ConstFrmListaErr or ConstFrmAss,
                ' leave frm as Nothing.
                Select Case NumFormToOpen
                    Case FormNumber.ConstFrmABDisAssdaEv
                        frm = New FrmAbilDisAssdaEv
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.AbilitaDisabilitaAss, RadioStrutture.cf.Eventi, RadioStrutture.cf.Timer, ModulePrinc.ListEvents, ModulePrinc.ListActions)
                    Case FormNumber.ConstFrmAssPerCH
                        frm = New FrmAssPerCH
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf, RadioStrutture.cf.Canali, RadioStrutture.cf.Eventi, RadioStrutture.cf.Timer, ModulePrinc.ListEvents, ModulePrinc.ListActions)
                    ' This empty case and the one for ConstFrmEventi leave frm as Nothing. As a
                    ' result the display block is skipped, ApriForm returns False, and the Tag
                    ' assignment further down raises inside its own silent Try.
                    Case FormNumber.ConstFrmAzioni
                    Case FormNumber.ConstFrmDecAnalog
                        frm = New FrmDecAnalog
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.dec_analogici)
                    Case FormNumber.ConstFrmDecEtsi
                        frm = New FrmDecEtsi
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.dec_etsi, RadioStrutture.cf)
                    Case FormNumber.ConstFrmEncAnalog
                        frm = New FrmEncAnalog
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.enc_analogici)
                    Case FormNumber.ConstFrmencEtsi
                        frm = New FrmEncEtsi
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.enc_etsi, RadioStrutture.cf)
                    Case FormNumber.ConstFrmEvAz
                        frm = New FrmEvAz
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf, ModulePrinc.ListEvents, ModulePrinc.ListActions)
                    Case FormNumber.ConstFrmEventi
                    Case FormNumber.ConstFrmEvTast
                        frm = New FrmEvTast
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        ' The flag is set before inizializza runs.
                        frm.AbilitaModifica = True
                        ' The path points to the same FrmSpec.dat description file in the current
                        ' firmware folder that AggiornaTreeListDaFirmware reads.
                        frm.inizializza(RadioStrutture.cf, ModPlugFirmVeicolare.DirFirmwareCorrente + "FrmSpec.dat", ModPlugFirmVeicolare.lingua, ModulePrinc.ListActions)
                    Case FormNumber.ConstFrmFreqParticolariShift
                        frm = New FrmFreqParticolari
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        ' One form class serves two numbers; they differ only in the frequency
                        ' table passed and the title taken from the PagFreq strings. Because their
                        ' Tags differ, both windows can be open at the same time.
                        frm.inizializza(RadioStrutture.cf.FreqShift, Program.LeggiStr(71, "PagFreq"))
                    Case FormNumber.ConstFrmFreqParticolariPLL1
                        frm = New FrmFreqParticolari
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.FreqPLL1, Program.LeggiStr(72, "PagFreq"))
                    Case FormNumber.ConstFrmFrequenze
                        frm = New FrmFrequenze
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf)
                    Case FormNumber.ConstFrmIDUT
                        frm = New FrmIDUT
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.parametri)
                    Case FormNumber.ConstFrmInfoCliente
                        frm = New FrmInfoCliente
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.parametri)
                    Case FormNumber.ConstFrmModemSetting
                        frm = New FrmModemSet
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf)
                    Case FormNumber.ConstFrmMsg
                        frm = New FrmMsg
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf, 16)
                    Case FormNumber.ConstFrmParamHar
                        frm = New FrmParamHar
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.parametri)
                    Case FormNumber.ConstFrmParamMod
                        frm = New FrmParamMod
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.parametri)
                    Case FormNumber.ConstFrmPowerOn
                        frm = New FrmPowerOn
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.parametri)
                    Case FormNumber.ConstFrmScannerGr
                        frm = New FrmScannerGr
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.Canali, RadioStrutture.cf)
                    Case FormNumber.ConstFrmSetCom
                        frm = New FrmSetCom
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.parametri)
                    Case FormNumber.ConstFrmSubt
                        frm = New FrmSubt
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.SubtoniEncoder, RadioStrutture.cf.SubtoniDecoder)
                    Case FormNumber.ConstFrmSuoni
                        frm = New FrmSuoni
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.Suoni)
                    Case FormNumber.ConstFrmTimer
                        frm = New FrmTimer
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.Timer)
                    Case FormNumber.ConstFrmToneSet
                        frm = New FrmToneSet
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.ToneSet)
                    Case FormNumber.ConstFrmVisu
                        frm = New FrmVisu
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.visualizzazioni, 16)
                    Case FormNumber.ConstFrmSMS
                        frm = New FrmSMS
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.messaggiSMS)
                    Case FormNumber.ConstFrmTarga
                        frm = New FrmTarga
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.Targa)
                    Case FormNumber.ConstFrmStati
                        frm = New FrmStati
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza()
                    Case FormNumber.ConstFrmParamCassetto
                        frm = New FrmParamCassetto
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.ParCass)
                    Case FormNumber.ConstPrgStandard
                        ' A programming dialog is created only when the firmware description names
                        ' the module "FrmColdFire00". For any other name frm stays Nothing and
                        ' nothing is shown.
                        Dim NomeTree As String = AggiornaTreeListDaFirmware()
                        Trovato = False
                        If NomeTree = "FrmColdFire00" Then
                            frm = New FrmProgColdFire
                            Trovato = True
                            If Trovato Then
                                'prima di programmare esegue il controllo completo
                                Select Case ModulePrinc.ControlloCompletoeVisu(RadioStrutture.cf, ModulePrinc.ListaErroriGlobali, False, False)
                                    Case ModulePrinc.TypeOfError.None, ModulePrinc.TypeOfError.Warning
                                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                        frm.inizializza()
                                        ' ShowDialog blocks until the user closes the dialog, and
                                        ' the dialog is disposed straight afterwards. Because it
                                        ' is not an MDI child, the positioning block below skips
                                        ' it.
                                        frm.ShowDialog(ModulePrinc.MdiFrmPrinc)
                                        frm.Dispose()
                                        ApriForm = True
                                    Case ModulePrinc.TypeOfError.Errors
                                End Select
                            Else
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                Exit Function
                            End If
                        End If
                    Case FormNumber.ConstLettura
                        ' Reading uses the same firmware-name test as programming but runs no
                        ' configuration check first.
                        Dim NomeTree As String = AggiornaTreeListDaFirmware()
                        Trovato = False
                        If NomeTree = "FrmColdFire00" Then
                            frm = New FrmReadColdFire
                            Trovato = True
                            If Trovato Then
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                frm.inizializza()
                                frm.ShowDialog(ModulePrinc.MdiFrmPrinc)
                                frm.Dispose()
                                ApriForm = True
                            Else
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                                Exit Function
                            End If
                        End If
                    Case FormNumber.ConstFrmMenuImp
                        frm = New FrmMenuImp
                        frm.MdiParent = ModulePrinc.MdiFrmPrinc
                        frm = DimensionaForm(frm)
                        frm.inizializza(RadioStrutture.cf.MenuImpost, ModulePrinc.ListActions)
                End Select
            End If

            ' Only MDI children are positioned here. The modal dialogs above were already shown
            ' and closed.
            If Not IsNothing(frm) AndAlso frm.isMDIChild = True Then
                ' For a newly built form the Tag is set only after this block, so this check is
                ' really about a window found by RitornaForm. Such a window is just moved to the
                ' requested position. A new window is made visible and maximised, and is moved
                ' only when ForzaRiposizionamento is set.
                If ControllaSeAperto(frm.tag) Then
                    frm.Posiziona(PosizFin, PosizCtrl, PosizIndice)
                Else
                    frm.Visible = True
                    If ForzaRiposizionamento Then
                        frm.Posiziona(PosizFin, PosizCtrl, PosizIndice)
                    End If
                    frm.WindowState = FormWindowState.Maximized
                End If
                frm.Visible = True
                ' Focus is given only on request, so a refresh can update a window without
                ' bringing it to the front.
                If PortainPrimoPiano Then
                    frm.Focus()
                End If
                ApriForm = True
            End If

            Try
                ' Storing the number in Tag is what lets ControllaSeAperto and RitornaForm find
                ' this window on the next call with the same number. KeyPreview lets the form see
                ' key presses before its controls do. The inner Try absorbs the failure when frm
                ' is Nothing.
                frm.Tag = NumFormToOpen
                frm.KeyPreview = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Catch

            End Try
        Catch ex As Exception
            ModulePrinc.MdiFrmPrinc.ResumeLayout(True)
            ControllaErrori("Function ApriForm of Module GestForm")
        End Try
        ModulePrinc.MdiFrmPrinc.ResumeLayout(True)
    End Function

    ''' <summary>
    ''' Loads FrmSpec.dat from the current firmware folder into a DataSet through ClsConf.ApriDB and
    ''' returns the Value field of the MODULOPRG entry in the Firmware table. An exception gives "".
    ''' If ApriDB reports failure, Name is never assigned and Nothing is returned, which matches no
    ''' name tested in ApriForm.
    ''' </summary>
    Public Function AggiornaTreeListDaFirmware() As String
        Dim myconf As New DataSet
        Dim Name As String
        Try
            If Not ModulePrinc.ClsConf.ApriDB(ModPlugFirmVeicolare.DirFirmwareCorrente + "FrmSpec.dat", myconf) Then

            Else
                'legge il parametro
                Name = ModPlugFirmVeicolare.LeggiCampoFirm(myconf, "Firmware", "MODULOPRG", "Value")
                'chiude i campi
                myconf = Nothing
            End If
        Catch ex As Exception
            'chiude il database
            myconf = Nothing
            Return ""
        End Try
        Return Name
    End Function

    ''' <summary>
    ''' Returns the same instance it receives. A form whose Tag is not among the open children is
    ''' hidden and moved to the top-left corner, so it appears only when ApriForm later sets
    ''' Visible. On an exception the return value is Nothing, and that replaces frm in ApriForm.
    ''' </summary>
    Private Function DimensionaForm(ByRef frmpass As System.Windows.Forms.Form) As System.Windows.Forms.Form
        Try
            If Not ControllaSeAperto(frmpass.Tag) Then
                frmpass.Hide()
                frmpass.Top = 0
                frmpass.Left = 0
            End If
            DimensionaForm = frmpass
            Exit Function
        Catch ex As Exception
            ControllaErrori("Function DimensionaForm of Module GestForm")
            Exit Function
        End Try
    End Function

    'funzione utilizzata per chiudere una form se aperta passandogli il form come parametro
    Public Sub CloseformNumber(ByVal thisFrm As String)
        ' Matches children by their Name property, not by Tag. Every child with that name is
        ' disposed. MdiChildren is read again on each pass, and after each disposal the scan
        ' restarts at index 0 because the disposed child leaves the list.
        Dim NumForm As Integer = 0
        Try

            'ciclo
            Do While True
                If ModulePrinc.MdiFrmPrinc.MdiChildren.Length = 0 Then Exit Sub    'controlla se ci solo altre finestre aperte
                Dim frmTochecK As Form = ModulePrinc.MdiFrmPrinc.MdiChildren(NumForm) 'itera risultato
                If frmTochecK.Name = thisFrm Then
                    frmTochecK.Dispose()
                    NumForm = 0
                Else
                    NumForm = NumForm + 1
                End If
                ' The loop ends once the index passes the last child still present.
                If NumForm > ModulePrinc.MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Sub
            Loop
            Exit Sub
        Catch ex As Exception
            ControllaErrori("Sub CloseformNumber of Module GestForm")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Closes and disposes every child except those named MDIFrmPrinc or FrmPuls and the one named
    ''' NotThis. After each removal the index restarts at 0, as in CloseformNumber.
    ''' </summary>
    Public Sub CloseAllChildExcept(ByVal NotThis As String)
        Dim i As Long = 0
        Try
            Do While True
                If ModulePrinc.MdiFrmPrinc.MdiChildren.Length = 0 Then Exit Do
                Dim TempForm As Form = ModulePrinc.MdiFrmPrinc.MdiChildren(i)
                If TempForm.Name <> "MDIFrmPrinc" And TempForm.Name <> "FrmPuls" And TempForm.Name <> NotThis Then
                    TempForm.Close()
                    TempForm.Dispose()
                    i = 0
                Else
                    i = i + 1
                End If
                If i > ModulePrinc.MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Do
            Loop
            Try

            Catch

            End Try
        Catch ex As Exception
            ControllaErrori("Sub CloseAllChildExcept of Module GestForm")
            Exit Sub
        End Try
    End Sub

    'funzione utilizzata per tener chiuse le form se aperte gia
    Public Sub CloseAllChild()
        ' An empty NotThis keeps only the two fixed names, unless some child has an empty Name.
        CloseAllChildExcept("")
    End Sub

    ''' <summary>
    ''' Tells whether a tree entry is a window to open. Non-numeric text gives False. A numeric
    ''' string is compared numerically with the enum, so "30" (ConstControllo) gives False, while
    ''' "12" or any other number gives True.
    ''' </summary>
    Public Function ControllaSeForm(ByVal NumForm As String) As Boolean

        Try

            If Not IsNumeric(NumForm) Then Return False
            Select Case NumForm

                Case FormNumber.ConstControllo

                    Return False

                Case Else

                    Return True

            End Select

        Catch ex As Exception
            ControllaSeForm = False
            ControllaErrori("Function ControllaSeForm of Module GestForm")
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Runs entries that have code but no window. For ConstControllo it runs the complete check
    ''' with both display flags set. It shows the PagErrori message 50 only when the result is
    ''' TypeOfError.None; warnings and errors produce no message here.
    ''' </summary>
    Public Sub EseguiSoloCodiceTree(ByVal NumForm As String)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Select Case NumForm
                Case FormNumber.ConstControllo
                    Dim typeerror As TypeOfError
                    typeerror = ModulePrinc.ControlloCompletoeVisu(RadioStrutture.cf, ModulePrinc.ListaErroriGlobali, True, True)
                    If typeerror = TypeOfError.None Then
                        ' The cursor is reset before the message box so that the box does not
                        ' appear under the wait cursor.
                        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                        MessageBox.Show(LeggiStr(50, "PagErrori"), "", MessageBoxButtons.OK)
                    End If
                    System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            End Select
        Catch ex As Exception
            ControllaErrori("Sub EseguiSoloCodiceTree of Module GestForm")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Scans the children in order and returns True at the first one whose Tag equals NumForm. The
    ''' Tag holds the Integer stored by ApriForm, and the comparison converts it, so a child tagged
    ''' 12 matches "12". Any exception during the scan ends in False.
    ''' </summary>
    Public Function ControllaSeAperto(ByVal NumForm As String) As Boolean
        Dim i As Long = 0
        Try

            Do While True
                If ModulePrinc.MdiFrmPrinc.MdiChildren.Length = 0 Then Return False
                Dim TempForm As Form = ModulePrinc.MdiFrmPrinc.MdiChildren(i)
                If Not IsNothing(TempForm.Tag) Then
                    If TempForm.Tag = NumForm Then Return True
                End If
                i = i + 1
                If i > ModulePrinc.MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Do
            Loop

        Catch

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes program-specific fields into the image, in this order: cassette name, configuration
    ''' name, firmware name, software code, user name, date, then length, CRC and the CRC-written
    ''' marker. It stops with False at the first write that fails.
    ''' </summary>
    Private Function SettaggiBaseDelProgramma(ByRef SrecdaScaricare As MapSrec) As Boolean
        'questa funzione setta alcuni parametri che sono specifici del programma e non del telefono
        Dim CRCCalcolato(5) As Byte
        Dim ValorePassLettoLettoMappa As UnsignedChar = New UnsignedChar
        Dim ValoreLungLettoMappa As UnsignedLong
        Dim CrcCalcolatoOk As Boolean
        Dim StringaCrypt As String
        Dim StringaAes As String
        Dim Giorno As String
        Dim Mese As String
        Dim Anno As String
        Dim n As Integer
        Dim p As Integer

        Try
            'setto prima di tutto il name del cliente, che è  fisso in questo caso

            StringaCrypt = Program.AdeguaStringaVisuxFirm(RadioStrutture.cf.ParCass.nomecassetto, 9, Len(RadioStrutture.cf.ParCass.nomecassetto) + 1)
            SrecdaScaricare.ScriviLeggiStringa("configurazione", StringaCrypt, 9, True)

            ' The configuration file name loses its extension and then its last four characters,
            ' so "Rete1234.cfg" becomes "Rete". A name shorter than four characters makes
            ' Substring throw, and the name is kept unchanged.
            StringaCrypt = System.IO.Path.GetFileNameWithoutExtension(ModulePrinc.NomeFileConfigurazione)
            Try
                StringaCrypt = StringaCrypt.Substring(0, (StringaCrypt.Length - 4))
            Catch e As Exception

            End Try
            ' Appending 23 spaces guarantees that at least 23 characters reach
            ' AdeguaStringaVisuxFirm for the 23-character field. The firmware name below is padded
            ' the same way.
            StringaCrypt = Program.AdeguaStringaVisuxFirm(StringaCrypt & Space(23), 23, Len(StringaCrypt & Space(23)) + 1)
            SrecdaScaricare.ScriviLeggiStringaDaVisu("VISU_PAG_IMPIANTO1", StringaCrypt, 23, True)

            StringaCrypt = Program.AdeguaStringaVisuxFirm(RadioStrutture.cf.ParCass.Firmware & Space(23), 23, Len(RadioStrutture.cf.ParCass.Firmware & Space(23)) + 1)
            SrecdaScaricare.ScriviLeggiStringaDaVisu("VISU_PAG_RENRILIO1", StringaCrypt, 23, True)

            StringaAes = "9SW0FWW" & "0".ToString()
            StringaAes = Program.AdeguaStringaVisuxFirm(StringaAes, 12, Len(StringaAes) + 1)
            SrecdaScaricare.ScriviLeggiStringa("software_prog", StringaAes, 12, True)

            StringaAes = Program.AdeguaStringaVisuxFirm(ModPlugFirmVeicolare.UserName, 16, Len(ModPlugFirmVeicolare.UserName) + 1)
            SrecdaScaricare.ScriviLeggiStringa("nome_utente", StringaAes, 16, True)

            ' The date is built as day/month/four-digit year with two-digit day and month, for
            ' example "05/03/" followed by the year. That always gives exactly the 10 characters
            ' the data_prog field takes.
            Giorno = Format(Now.Day, "00")
            Mese = Format(Now.Month, "00")
            Anno = Format(Now.Year, "0000")
            StringaAes = Giorno & "/" & Mese & "/" & Anno
            SrecdaScaricare.ScriviLeggiStringa("data_prog", StringaAes, 10, True)

            'determino anche l'inizio e la posizione che mi interessano per il calcolo del checksum e mi occorre la lunghezza per il campo che memorizza la lunghezza
            n = SrecdaScaricare.map.CercaCostante("FirmwareVer", 4)
            p = SrecdaScaricare.map.CercaCostante("LastTextFix", 4)

            ' Example: with n = &H1000 and LastTextFix at &H1100, p becomes &H10FF. The stored
            ' FirmwareLen is then &HFF, and the CRC is computed over &H1000 to &H10FE.
            p = p - 1
            ValoreLungLettoMappa = New UnsignedLong
            ValoreLungLettoMappa.value = p - n
            If Not SrecdaScaricare.ScriviLeggiLong("FirmwareLen", ValoreLungLettoMappa, True) Then Return False


            'eseguo il calcolo del crc
            CrcCalcolatoOk = SrecdaScaricare.srec.CalcolaCrc(n, p - 1, CRCCalcolato)
            If Not CrcCalcolatoOk Then Return False

            'metto il quinto byte a 0
            CRCCalcolato(4) = 0


            'scrivo il CRC sulla memoria
            n = SrecdaScaricare.map.CercaCostante("CRCFirmware", 4)
            ValorePassLettoLettoMappa = New UnsignedChar
            For p = 0 To 4
                ValorePassLettoLettoMappa.Value = CRCCalcolato(p)
                If Not SrecdaScaricare.ScriviLeggiByteAddr(n, ValorePassLettoLettoMappa, True) Then Return False
                n = n + 1
            Next

            'scrivo il byte che mi indica che il crc è sato scritto
            n = SrecdaScaricare.map.CercaCostante("CRCFirmwareWritten", 4)
            ' The marker is written only after all five CRC bytes were written without error. It
            ' is written by name, through ScriviLeggiByte.
            ValorePassLettoLettoMappa.Value = 90
            If Not SrecdaScaricare.ScriviLeggiByte("CRCFirmwareWritten", ValorePassLettoLettoMappa, True) Then Return False


            Return True

        Catch ex As Exception
            ControllaErrori("Sub SettaggiBaseDelProgramma of Form FrmProgWard")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the encrypted map and S-record only once, guarded by the Caricato flag. It then writes
    ''' every cassette parameter into the image and finishes with SettaggiBaseDelProgramma. A failed
    ''' load, a failed base setting or any exception returns False.
    ''' </summary>
    Public Function CompilaSrec(ByVal StrutturaCass As Parametri_Radio_Cassetto, ByRef ExcangeSrec As MapSrec) As Boolean
        '------------------------------------
        ' Ritorna il valore del controllo.
        ' Se il controllo è avvenuto con successo ritorna True.
        ' Altrimenti ritorna False
        '------------------------------------
        Try
            'applico la mappa
            If Not ExcangeSrec.Caricato Then
                ' The oldmap flag is set before ApriCryptMapSrec, so the map is opened with that
                ' setting already in place.
                ExcangeSrec.map.oldmap = True
                If Not ExcangeSrec.ApriCryptMapSrec(ModPlugFirmVeicolare.DirFirmwareCorrente + ModPlugFirmVeicolare.Nomefirmware + ".cry") Then Return False

            End If

            'scrivo tutti i parametri
            StrutturaCass.LeggiEScriviCassettoinSrecord(ExcangeSrec, True)

            'setto il crc, il checksum, il nome Cliente e il nome file di configurazione
            If Not SettaggiBaseDelProgramma(ExcangeSrec) Then Return False


            'restituisce il controllo
            Return True

        Catch
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns the first child whose Tag equals NumForm and sets isopen to True. When no child
    ''' matches, the function ends with its default value Nothing and isopen stays False. Exceptions
    ''' during the scan are swallowed.
    ''' </summary>
    Public Function RitornaForm(ByVal NumForm As String, ByRef isopen As Boolean) As System.Windows.Forms.Form
        Dim i As Long = -1

        isopen = False
        Try

            For i = 0 To ModulePrinc.MdiFrmPrinc.MdiChildren.Length - 1
                If ModulePrinc.MdiFrmPrinc.MdiChildren(i).Tag = NumForm Then
                    isopen = True
                    Return ModulePrinc.MdiFrmPrinc.MdiChildren(i)
                End If
            Next

        Catch

        End Try

    End Function

    Public Sub MousePointerGlobal(ByVal Puntatore As Cursor)
        ' Sets the cursor shown by the application without touching any window's own Cursor
        ' property.
        Cursor.Current = Puntatore
    End Sub

    Public Sub AggiungiFormDaLista(ByVal frmpass As Form)
        Try

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form it is given, and any exception from the disposal is swallowed.
    ''' </summary>
    Public Sub RimuoviFormDaLista(ByVal frmpass As Form)

        Try

            frmpass.Dispose()

        Catch

        End Try
    End Sub

End Module
