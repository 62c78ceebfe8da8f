'***************************************************************************
'Modulo Gestore delle form
'Nome applicazione: Interfaccia utente Config Veicolare
'Nome classe: Modulo GestForm
'Nome file: GestForm.vb
'Data creazione: 10/10/2002
'Data di ultima modifica: 20/10/2003
'Versione: 2.3
'***************************************************************************
Public Module GestForm
    ''' <summary>
    ''' Identifiers for the pages that ApriForm can open. ApriForm dispatches on these values and
    ''' then stores the value in the opened form's Tag. RitornaForm and ControllaSeAperto later
    ''' match that Tag to find an open page, so each value must stay unique.
    ''' </summary>
    Public Enum FormNumber
        ConstFrmAssPerCH = 1
        ConstFrmAzioni = 2
        ConstFrmDecAnalog = 3
        ConstFrmDecEtsi = 4
        ConstFrmEncAnalog = 5
        ConstFrmencEtsi = 6
        ConstFrmEvAz = 7
        ConstFrmEventi = 8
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
    ''' <summary>
    ''' Passed as the second argument of the programming dialogs' inizializza. The standard write
    ''' and read paths pass PrgStandard. The ConstPrgBDM path passes PrgAggiornamento.
    ''' </summary>
    Public Enum TipoProgrammazione
        PrgStandard = 0
        PrgAggiornamento = 1
    End Enum
    ''' <summary>
    ''' Direction passed to the programming dialogs. ConstLettura passes ConstLeggi. The write paths
    ''' pass Constscrivi.
    ''' </summary>
    Public Enum LeggiScrivi
        ConstLeggi = 0
        Constscrivi = 1
    End Enum
    '------------------------------------------------------
    'Nome: ApriForm
    'Parametro di input: Numero della form da aprire
    'Valore di ritorno: >true -> Form inizializzata e caricata
    '                   >false -> Form inisializzata decaricareexit
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/28/03
    'Note per manutenzione: Questa funzione controlla se la form
    'è già aperta , nel qual caso la
    'visualizza altrimenti la apre
    '------------------------------------------------------
    Public Function ApriForm(ByVal NumFormToOpen As Integer, ByVal PosizFin As Object, ByVal PosizCtrl As Object, ByVal PosizIndice As Object, ByVal PortainPrimoPiano As Boolean, ByVal ForzaRiposizionamento As Boolean) As Boolean
        ' Declared as Object, so every inizializza, Aggiorna, Posiziona and AbilitaModifica call
        ' below is late bound. A method that is missing or has a wrong argument list fails only at
        ' run time, and that failure lands in the outer Catch.
        Dim frmPassata As Object
        ' Layout stays suspended while the child is created, sized and positioned. It is resumed
        ' at the end of the method, and also in the Catch when an error occurs.
        MdiFrmPrinc.SuspendLayout()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim aperto As Boolean
            ' Looks for an MDI child whose Tag equals the number as text. It returns Nothing when
            ' the page is not open, so the new-form branch below runs.
            frmPassata = RitornaForm(CStr(NumFormToOpen), aperto)
            ' An already open page is not recreated. It is reattached to the main window, passed
            ' through DimensionaForm, which leaves it in place because its Tag marks it open, and
            ' refreshed with Aggiorna.
            If Not IsNothing(frmPassata) Then
                frmPassata.MdiParent = MdiFrmPrinc
                frmPassata = DimensionaForm(frmPassata)
                frmPassata.Aggiorna()
            Else
                ' Each MDI page is built the same way: create it, set MdiParent, hide it and move
                ' it to 0,0 through DimensionaForm, then load it with inizializza from the
                ' matching part of cf. It becomes visible only later, at the shared block after
                ' this Select.
                Select Case NumFormToOpen
                    Case FormNumber.ConstFrmABDisAssdaEv
                        frmPassata = New FrmAbilDisAssdaEv
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.AbilitaDisabilitaAss, cf.Eventi, cf.Timer, ListEvents, ListActions)
                    Case FormNumber.ConstFrmAssPerCH
                        frmPassata = New FrmAssPerCH
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf, cf.Canali, cf.Eventi, cf.Timer, ListEvents, ListActions)
                    ' For ConstFrmAzioni no form is created in this branch. ConstFrmEventi, below,
                    ' is handled the same way.
                    Case FormNumber.ConstFrmAzioni
                    Case FormNumber.ConstFrmDecAnalog
                        frmPassata = New FrmDecAnalog
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.dec_analogici)
                    Case FormNumber.ConstFrmDecEtsi
                        frmPassata = New FrmDecEtsi
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.dec_etsi, cf)
                    Case FormNumber.ConstFrmEncAnalog
                        frmPassata = New FrmEncAnalog
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.enc_analogici)
                    Case FormNumber.ConstFrmencEtsi
                        frmPassata = New FrmEncEtsi
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.enc_etsi, cf)
                    Case FormNumber.ConstFrmEvAz
                        frmPassata = New FrmEvAz
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf, ListEvents, ListActions)
                    Case FormNumber.ConstFrmEventi
                    Case FormNumber.ConstFrmEvTast
                        frmPassata = New FrmEvTast
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.AbilitaModifica = True
                        ' This page is loaded from cf and from the FrmSpec.dat file in the current
                        ' firmware folder, together with the language and the action list.
                        frmPassata.inizializza(cf, DirFirmwareCorrente & "FrmSpec.dat", lingua, ListActions)
                    ' ConstFrmFreqParticolariShift and ConstFrmFreqParticolariPLL1 open the same
                    ' form class. They differ only in the frequency table from cf and in the title
                    ' text read with LeggiStr from the PagFreq section.
                    Case FormNumber.ConstFrmFreqParticolariShift
                        frmPassata = New FrmFreqParticolari
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.FreqShift, LeggiStr(71, "PagFreq"))
                    Case FormNumber.ConstFrmFreqParticolariPLL1
                        frmPassata = New FrmFreqParticolari
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.FreqPLL1, LeggiStr(72, "PagFreq"))
                    Case FormNumber.ConstFrmFrequenze
                        frmPassata = New FrmFrequenze
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf)
                    Case FormNumber.ConstFrmIDUT
                        frmPassata = New FrmIDUT
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.parametri)
                    Case FormNumber.ConstFrmInfoCliente
                        frmPassata = New FrmInfoCliente
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.parametri)
                    Case FormNumber.ConstFrmModemSetting
                        frmPassata = New FrmModemSet
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf)
                    Case FormNumber.ConstFrmMsg
                        frmPassata = New FrmMsg
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf, 16)
                    Case FormNumber.ConstFrmParamHar
                        frmPassata = New FrmParamHar
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.parametri)
                    Case FormNumber.ConstFrmParamMod
                        frmPassata = New FrmParamMod
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.parametri)
                    Case FormNumber.ConstFrmPowerOn
                        frmPassata = New FrmPowerOn
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.parametri)
                    Case FormNumber.ConstFrmScannerGr
                        frmPassata = New FrmScannerGr
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.Canali, cf)
                    Case FormNumber.ConstFrmSetCom
                        frmPassata = New FrmSetCom
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.parametri)
                    Case FormNumber.ConstFrmSubt
                        frmPassata = New FrmSubt
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.SubtoniEncoder, cf.SubtoniDecoder)
                    Case FormNumber.ConstFrmSuoni
                        frmPassata = New FrmSuoni
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.Suoni)
                    Case FormNumber.ConstFrmTimer
                        frmPassata = New FrmTimer
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.Timer)
                    Case FormNumber.ConstFrmToneSet
                        frmPassata = New FrmToneSet
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.ToneSet)
                    Case FormNumber.ConstFrmVisu
                        frmPassata = New FrmVisu
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.visualizzazioni, 16)
                    Case FormNumber.ConstFrmSMS
                        frmPassata = New FrmSMS
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.messaggiSMS)
                    Case FormNumber.ConstFrmTarga
                        frmPassata = New FrmTarga
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.Targa)
                    Case FormNumber.ConstFrmStati
                        frmPassata = New FrmStati
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza()
                    Case FormNumber.ConstFrmParamCassetto
                        frmPassata = New FrmParamCassetto
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.ParCass)
                    ' Writing to the radio opens a modal dialog, not an MDI page. The dialog class
                    ' depends on the programming module named in the current firmware's
                    ' FrmSpec.dat.
                    Case FormNumber.ConstPrgStandard
                        Dim InizSottoCartella As String
                        ' Returns the MODULOPRG value. When the file cannot be opened it returns
                        ' Nothing or "", and either result fails the comparison below, so the
                        ' FrmProgWard branch is taken.
                        InizSottoCartella = AggiornaTreeListDaFirmware()
                        Dim ControlloSeColdFire As Boolean
                        ControlloSeColdFire = False

                        If InizSottoCartella = "FrmColdFire00" Then
                            frmPassata = New FrmProgColdFire
                            ControlloSeColdFire = True
                            If ControlloSeColdFire = True Then
                                ' The configuration in cf is checked before any write. With no
                                ' errors or only warnings, the dialog is shown modally, disposed
                                ' when closed, and ApriForm returns True. When errors are found,
                                ' nothing is shown and ApriForm stays False.
                                Select Case ControlloCompletoeVisu(cf, ListaErroriGlobali, False, False)
                                    Case TypeOfError.None, TypeOfError.Warning
                                        Cursor.Current = Cursors.Default
                                        frmPassata.inizializza()
                                        frmPassata.ShowDialog(MdiFrmPrinc)
                                        frmPassata.Dispose()
                                        ApriForm = True
                                    Case TypeOfError.Errors
                                End Select
                            Else
                                Cursor.Current = Cursors.Default
                                Exit Function
                            End If
                        Else
                            frmPassata = New FrmProgWard
                            ControlloSeColdFire = True
                            If ControlloSeColdFire = True Then
                                Select Case ControlloCompletoeVisu(cf, ListaErroriGlobali, False, False)
                                    Case TypeOfError.None, TypeOfError.Warning
                                        Cursor.Current = Cursors.Default
                                        ' The Ward dialog is told to write (Constscrivi) in
                                        ' standard mode. The ColdFire dialog above takes no
                                        ' arguments.
                                        frmPassata.inizializza(LeggiScrivi.Constscrivi, TipoProgrammazione.PrgStandard)
                                        frmPassata.ShowDialog(MdiFrmPrinc)
                                        frmPassata.Dispose()
                                        ApriForm = True
                                    Case TypeOfError.Errors
                                End Select
                            Else
                                Cursor.Current = Cursors.Default
                                Exit Function
                            End If
                        End If

                    ' Reading from the radio picks its dialog class the same way as writing. It
                    ' runs no consistency check on cf first, because the data is being fetched
                    ' rather than sent.
                    Case FormNumber.ConstLettura
                        Dim InizSottoCartellaLet As String
                        InizSottoCartellaLet = AggiornaTreeListDaFirmware()
                        Dim ControlloSeColdFireLet As Boolean
                        ControlloSeColdFireLet = False
                        If InizSottoCartellaLet = "FrmColdFire00" Then
                            frmPassata = New FrmReadColdFire
                            ControlloSeColdFireLet = True
                            If ControlloSeColdFireLet = True Then
                                Cursor.Current = Cursors.Default
                                frmPassata.inizializza()
                                frmPassata.ShowDialog(MdiFrmPrinc)
                                frmPassata.Dispose()
                                ApriForm = True
                            Else
                                Cursor.Current = Cursors.Default
                                Exit Function
                            End If
                        Else
                            frmPassata = New FrmProgWard
                            ControlloSeColdFireLet = True
                            If ControlloSeColdFireLet = True Then
                                Cursor.Current = Cursors.Default
                                ' The same FrmProgWard class used for writing is reused here,
                                ' switched to reading by ConstLeggi.
                                frmPassata.inizializza(LeggiScrivi.ConstLeggi, TipoProgrammazione.PrgStandard)
                                frmPassata.ShowDialog(MdiFrmPrinc)
                                frmPassata.Dispose()
                                ApriForm = True
                            Else
                                Cursor.Current = Cursors.Default
                                Exit Function
                            End If
                        End If
                    ' Shows the shared ListaErroriGlobali list, which ControlloCompletoeVisu fills
                    ' during the checks before programming.
                    Case FormNumber.ConstFrmListaErr
                        frmPassata = New FrmListaErr
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(ListaErroriGlobali)
                    Case FormNumber.ConstFrmMenuImp
                        frmPassata = New FrmMenuImp
                        frmPassata.MdiParent = MdiFrmPrinc
                        frmPassata = DimensionaForm(frmPassata)
                        frmPassata.inizializza(cf.MenuImpost, ListActions)
                    ' BDM programming always uses FrmPrgBDMWard, whatever the firmware module. It
                    ' applies the same error check as ConstPrgStandard but runs in
                    ' PrgAggiornamento write mode.
                    Case FormNumber.ConstPrgBDM
                        Dim ControlloSeColdFireCorpoImbut As Boolean
                        ControlloSeColdFireCorpoImbut = False
                        frmPassata = New FrmPrgBDMWard
                        ControlloSeColdFireCorpoImbut = True
                        If ControlloSeColdFireCorpoImbut = True Then
                            Select Case ControlloCompletoeVisu(cf, ListaErroriGlobali, False, False)
                                Case TypeOfError.None, TypeOfError.Warning
                                    Cursor.Current = Cursors.Default
                                    frmPassata.inizializza(LeggiScrivi.Constscrivi, TipoProgrammazione.PrgAggiornamento)
                                    frmPassata.ShowDialog(MdiFrmPrinc)
                                    frmPassata.Dispose()
                                    ApriForm = True
                                Case TypeOfError.Errors
                            End Select
                        Else
                            Cursor.Current = Cursors.Default
                            Exit Function
                        End If


                End Select
            End If
            ' Shared display step for MDI pages. A page that was found already open goes to the
            ' first branch. The Tag is assigned only after this check, so a page created in this
            ' call is not matched by its number here and takes the second branch.
            If frmPassata.isMDIChild = True Then
                If ControllaSeAperto(CStr(frmPassata.tag)) = True Then
                    ' Focus below does not bring a page already open to the front under Mono. Its
                    ' activation reloads it (MdiChildActivate), so it comes before Posiziona.
                    If PortainPrimoPiano Then frmPassata.Activate()
                    frmPassata.Posiziona(PosizFin, PosizCtrl, PosizIndice)
                Else
                    ' A new page becomes visible and is repositioned only when the caller forces
                    ' it. It is then maximized inside the main window.
                    frmPassata.Visible = True
                    If ForzaRiposizionamento Then frmPassata.Posiziona(PosizFin, PosizCtrl, PosizIndice)
                    frmPassata.WindowState = FormWindowState.Maximized
                End If
                frmPassata.Visible = True
                ' ApriForm returns True for any MDI page that reaches this point, whether it was
                ' reused or newly created.
                If PortainPrimoPiano Then frmPassata.Focus()
                ApriForm = True
            End If
            Try
                ' Storing the number in Tag is what lets later calls to RitornaForm and
                ' ControllaSeAperto find this page. KeyPreview lets the form see key events before
                ' its controls do. Errors in these three assignments are ignored and do not reach
                ' ControllaErrori.
                frmPassata.Tag = NumFormToOpen
                frmPassata.KeyPreview = True
                Cursor.Current = Cursors.Default
            Catch
            End Try
        Catch
            ' Errors from any branch are reported through ControllaErrori with the method name.
            ' ApriForm then returns whatever value it had, which is False unless it was set
            ' earlier.
            MdiFrmPrinc.ResumeLayout(True)
            ControllaErrori("Function ApriForm of Module GestForm")
        End Try
        MdiFrmPrinc.ResumeLayout(True)
    End Function
    ''' <summary>
    ''' Reads which programming module the current firmware uses. It opens FrmSpec.dat into a
    ''' DataSet and returns the Value field of the MODULOPRG entry in the Firmware table. ApriForm
    ''' compares the result with "FrmColdFire00".
    ''' </summary>
    Function AggiornaTreeListDaFirmware() As String
        Dim ds As New DataSet
        Try
            ' When ApriDB returns False, no Return runs, so the function yields Nothing.
            If ClsConf.ApriDB(DirFirmwareCorrente & "FrmSpec.dat", ds) Then
                Dim m_Manager As String
                m_Manager = LeggiCampoFirm(ds, "Firmware", "MODULOPRG", "Value")
                ds = Nothing
                Return m_Manager
            End If
        Catch ex As Exception
            ds = Nothing
            ' Any exception while opening or reading the file returns "". The caller treats that
            ' as a non-ColdFire module.
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Prepares a form before it is shown. A form not yet registered by Tag is hidden and placed at
    ''' the top-left corner, so inizializza fills it while it is invisible. A form that is already
    ''' open keeps its state and position.
    ''' </summary>
    Private Function DimensionaForm(ByRef frmpass As Windows.Forms.Form) As Windows.Forms.Form
        Try
            If Not ControllaSeAperto(frmpass.Tag) Then
                frmpass.Hide()
                frmpass.Top = 0
                frmpass.Left = 0
            End If
            Return frmpass
        Catch
            ' After reporting an error, the function ends without a Return and yields Nothing.
            ' ApriForm assigns that back to frmPassata.
            ControllaErrori("Function DimensionaForm of Module GestForm")
        End Try
    End Function

    '------------------------------------------------------
    'Nome: CloseformNumber
    'Parametro di input: 
    'Valore di ritorno: 
    'Data di creazione : 10/11/02
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: Chiude il child (einil dispose) in base
    'al numero di form passato 
    '------------------------------------------------------
    Public Sub CloseformNumber(ByVal thisFrm As String)
        ' Closes every MDI child whose Name, not Tag, equals thisFrm. After each Dispose the child
        ' leaves MdiChildren and the array shrinks, so the scan restarts at index 0. Example: for
        ' children A, B, A and thisFrm "A", the first A is disposed and the list becomes B, A. The
        ' scan then passes B, disposes the second A, passes B again, and exits because the index
        ' is beyond the end.
        Dim I As Integer = 0
        Dim mdiChild As Windows.Forms.Form
        Try
            Do
                ' With no children left, the loop ends at once instead of indexing an empty array.
                If MdiFrmPrinc.MdiChildren.Length = 0 Then
                    Exit Do
                End If
                mdiChild = MdiFrmPrinc.MdiChildren(I)
                If mdiChild.Name = thisFrm Then
                    mdiChild.Dispose()
                    I = 0
                Else
                    I = I + 1
                End If
                ' The sub ends as soon as the index passes the last child, which is also how it
                ' ends when no name matches.
                If I > MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Sub
            Loop
        Catch
            ControllaErrori("Sub CloseformNumber of Module GestForm")
        End Try
    End Sub

    '------------------------------------------------------
    'Nome: CloseAllChildExcept
    'Parametro di input: form da non chiudere
    'Valore di ritorno: 
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: Chiude, ad eccezione della fortm passata
    'per parametro, tutte le form figlie
    '------------------------------------------------------
    Public Sub CloseAllChildExcept(ByVal NotThis As String)
        ' Closes and disposes every MDI child except those named "MDIFrmPrinc", "FrmPuls" or
        ' NotThis. The scan restarts at index 0 after each removal, in the same way as
        ' CloseformNumber.
        Dim mdiChild As Windows.Forms.Form
        Dim I As Long = 0
        Try
            Do
                If MdiFrmPrinc.MdiChildren.Length = 0 Then Exit Do
                mdiChild = MdiFrmPrinc.MdiChildren(I)
                ' And is the non-short-circuit operator here, so all three name comparisons are
                ' always evaluated.
                If mdiChild.Name <> "MDIFrmPrinc" And mdiChild.Name <> "FrmPuls" And mdiChild.Name <> NotThis Then
                    mdiChild.Close()
                    mdiChild.Dispose()
                    I = 0
                Else
                    I = I + 1
                End If
                If I > MdiFrmPrinc.MdiChildren.Length - 1 Then Exit Do
            Loop
            Try
            Catch : End Try
        Catch
            ControllaErrori("Sub CloseAllChildExcept of Module GestForm")
        End Try
    End Sub
    '------------------------------------------------------
    'Nome: CloseAllChild
    'Parametro di input: 
    'Valore di ritorno: 
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: Chiude tutte le form figlie
    '------------------------------------------------------
    Public Sub CloseAllChild()
        ' Passing "" leaves only the "MDIFrmPrinc" and "FrmPuls" children open, unless a child's
        ' Name is empty.
        CloseAllChildExcept("")
    End Sub
    '------------------------------------------------------
    'Nome: ControllaSeForm
    'Parametro di input: Num form
    'Valore di ritorno:TRue se conrrisponde
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: questa funzione manadar falso per quanto paramentro controllare, poichè i tree delle 
    'strutture non sn form da caricare
    '------------------------------------------------------
    Public Function ControllaSeForm(ByVal NumForm As String) As Boolean
        ' Tells the caller whether a tree node number refers to a page to open. Non-numeric text
        ' returns False. ConstControllo returns False because it runs the consistency check
        ' instead of showing a form. Any other number returns True. Examples: "12" gives True,
        ' "30" gives False and "abc" gives False.
        Try
            If Not IsNumeric(NumForm) Then
                Return False
            End If
            ' The string is compared with the enum values by numeric value, so "30" matches
            ' ConstControllo.
            Select Case NumForm
                Case FormNumber.ConstControllo
                    Return False
            End Select
            Return True
        Catch
            ControllaSeForm = False
            ControllaErrori("Function ControllaSeForm of Module GestForm")
        End Try
    End Function
    '------------------------------------------------------
    'Nome: EseguiSoloCodiceTree
    'Parametro di input: Num form
    'Valore di ritorno:Truw CONTROLLO SE CALL
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: questa funzione ritorna TRue se si
    'trattadi uan chiamata all'interno del tree madsi tratta di una
    'funzione come il Controllo di coerenza e altro che non sn lafrom
    'vera e propria
    '------------------------------------------------------
    Public Sub EseguiSoloCodiceTree(ByVal NumForm As String)
        ' Runs tree actions that have no page of their own. At present only ConstControllo is
        ' handled; other numbers just set the wait cursor and return.
        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case NumForm
                Case FormNumber.ConstControllo
                    ' Runs the full check with both display flags set to True. The success message
                    ' from the PagErrori text section appears only when the result is None, so it
                    ' does not appear after warnings or errors.
                    Select Case ControlloCompletoeVisu(cf, ListaErroriGlobali, True, True)
                        Case TypeOfError.None
                            Cursor.Current = Cursors.Default
                            MessageBox.Show(LeggiStr(50, "PagErrori"), "", MessageBoxButtons.OK)
                    End Select
                    Cursor.Current = Cursors.Default
            End Select
        Catch
            ControllaErrori("Sub EseguiSoloCodiceTree of Module GestForm")
        End Try
    End Sub
    '------------------------------------------------------
    'Nome: ControllaSeAperto
    'Parametro di input: Num form
    'Valore di ritorno: Truw -> sefrm aperta
    '                   False -> se fimr non aperta
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: questa funzione ritorna TRue se la form
    'passato come paramentro è gia aperta
    '------------------------------------------------------
    Function ControllaSeAperto(ByVal NumForm As String) As Boolean
        ' Returns True when some MDI child's Tag equals NumForm. Children without a Tag are
        ' skipped. With no children, or when the scan reaches the end, it returns False. An
        ' exception also yields False, because the empty Catch lets the function end without a
        ' Return.
        Dim mdiChild As Windows.Forms.Form
        Dim I As Long = 0
        Try
            Do
                If MdiFrmPrinc.MdiChildren.Length = 0 Then
                    Return False
                End If
                mdiChild = MdiFrmPrinc.MdiChildren(I)
                If Not IsNothing(mdiChild.Tag) Then
                    ' The Tag holds the Integer stored by ApriForm, and this late-bound comparison
                    ' with the string converts them, so Tag 12 matches "12".
                    If mdiChild.Tag = NumForm Then
                        Return True
                    End If
                End If

                I = I + 1
                If I > MdiFrmPrinc.MdiChildren.Length - 1 Then
                    Return False
                End If
            Loop
        Catch
        End Try
    End Function
    '------------------------------------------------------
    'Nome: CompilaSrec
    'Parametro di input: strutcassetto e una strede mappa scrugere
    '   di ritorno 
    'Valore di ritorno: bolean per compilaok
    'Data di creazione : 11/28/2002
    'Data di ultima mod : 2/28/03
    'Note per manutenzione: prende da disco/mapSrec crypt 
    '------------------------------------------------------
    Public Function CompilaSrec(ByVal StrutturaCass As Parametri_Radio_Cassetto, ByRef ExcangeSrec As MapSrec) As Boolean
        ' Puts the cassette parameters into the S-record map. The encrypted map is loaded from
        ' disk only on first use and reused while Caricato is True. Returns True after the write
        ' and False when loading fails or any exception occurs.
        Try
            If ExcangeSrec.Caricato = False Then
                ' The oldmap flag is set before ApriCryptMapSrec opens the file, so it is already
                ' set while the map is read.
                ExcangeSrec.map.oldmap = True
                ' The map file is the current firmware name with the .cry extension, inside the
                ' current firmware folder.
                If Not ExcangeSrec.ApriCryptMapSrec(DirFirmwareCorrente & Nomefirmware & ".cry") Then
                    Return False
                End If
            End If
            ' The True argument is passed to the cassette structure's combined read/write routine.
            ' ExcangeSrec is ByRef, so the caller keeps the loaded map for later calls.
            StrutturaCass.LeggiEScriviCassettoinSrecord(ExcangeSrec, True)
            Return True
        Catch
            Return False
        End Try
    End Function
    '------------------------------------------------------
    'Nome:RitornaForm
    'Parametro di input: Numero della form da controllare
    'Valore di ritorno: >nothing -> Form  non esiste
    '                   >form corretta
    'Data di creazione : 10/10/02
    'Data di ultima mod : 2/28/03
    'Note per manutenzione: Questa funzione ritorna una form passandoli il numero della form qualora la form corrisponda al numero
    '------------------------------------------------------
    Public Function RitornaForm(ByVal NumForm As String, ByRef isopen As Boolean) As Windows.Forms.Form
        ' isopen is reset first, so the caller sees False unless a match is found. The first child
        ' whose Tag equals NumForm is returned. When there is no match or an exception occurs, the
        ' function yields Nothing, which ApriForm reads as not open.
        Dim i As Long = -1
        isopen = False
        Try
            For i = 0 To MdiFrmPrinc.MdiChildren.Length - 1
                If MdiFrmPrinc.MdiChildren(i).Tag = NumForm Then
                    isopen = True
                    Return MdiFrmPrinc.MdiChildren(i)
                End If
            Next
        Catch
        End Try
    End Function
    '------------------------------------------------------
    'Nome: MousePointerGlobal
    'Parametro di input: Puntatore del mouse da cambiare
    'Valore di ritorno: 
    'Data di creazione : 2/25/03
    'Data di ultima mod : 2/25/03
    'Note per manutenzione: Mette l'apposito simbolo del mouse
    '------------------------------------------------------
    Public Sub MousePointerGlobal(ByVal Puntatore As Cursor)
        Cursor.Current = Puntatore
    End Sub
    Public Sub AggiungiFormDaLista(ByVal frmpass As Windows.Forms.Form)
        Try

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Disposes the given form; any exception from Dispose is ignored.
    ''' </summary>
    Public Sub RimuoviFormDaLista(ByVal frmpass As Windows.Forms.Form)
        Try
            frmpass.Dispose()
        Catch
        End Try
    End Sub
End Module
