' Part of GestForm: the form numbers, which Program names and which build before the pages.
Partial Module GestForm
    ''' <summary>
    ''' These values are written into each child form's Tag and later compared as strings. Changing
    ''' a value changes which open window a number refers to.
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
    End Enum
End Module
