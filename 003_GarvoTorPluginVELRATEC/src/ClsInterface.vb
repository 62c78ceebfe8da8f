' Implements the host's IPlugin interface, storing its state in shared fields that other code
' reads. InizializzaPlugin must run first: it creates ClsConf, sets the folders, language, port
' and user, loads both string tables, checks the activation file and builds a new MdiFrmPrinc.
' Execute then handles actions. APRI and PROGRAMMAZIONE copy the configuration to a temporary
' file, open it into dsGlobal, find the requested ListaCassetti entry and load its module.
' PROGRAMMAZIONE and LEGGI also open a form. ScambioForms gives the host the MDI form.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.IO

Public Class ClsInterface
    Implements ClsGlobalInterfaces.IPlugin

    ''' <summary>
    ''' The name is joined to DirPrinc, and ControllaUtenteDaFile must return a non-empty user for
    ''' that file or initialisation fails.
    ''' </summary>
    Private Const FileAttivazione As String = "Fpc.dat"

    Private objHost As ClsGlobalInterfaces.IHost

    'Esecuzione del plugin inteso come interfaccia
    Function Execute(ByVal Azione As String, ByVal Parametri As String) As Boolean Implements ClsGlobalInterfaces.IPlugin.Execute
        Dim parse() As String
        Dim Filename As String
        Dim IdCassetto As String

        ' Execute stores the action and its parameters in shared fields, where AvviaProg also
        ' reads ParametriAz.
        TipoAz = Azione
        ParametriAz = Parametri

        ' Path.GetTempFileName creates a new empty file on each call and returns its path.
        NomeFileCfgTemp = Path.GetTempFileName

        TipoEsecuzioneAutoStart = -1

        Try
            ' The parameters are "file,id", so "plant.cfg,5" gives parse(0) = "plant.cfg" and
            ' parse(1) = "5"; with no comma, reading parse(1) throws and the Catch below handles
            ' it.
            parse = ParametriAz.Split(",")
            ' An empty file name stops only APRI, which then returns False; PROGRAMMAZIONE carries
            ' on.
            If parse(0) = "" And TipoAz = "APRI" Then
                Exit Function
            End If

            Select Case TipoAz
                Case "APRI", "PROGRAMMAZIONE"

                    cf.inizializza()

                    Filename = parse(0)
                    IdCassetto = parse(1)

                    NomeFileConfigurazione = Filename

                    NomeFileConfigurazioneTmp = NomeFileCfgTemp
                    ' All work is done on the temporary path: it is emptied,
                    ' CopiaTemporaneoInOriginale receives both names, and ApriDB opens the
                    ' temporary file into dsGlobal.
                    File.Delete(NomeFileConfigurazioneTmp)
                    ClsConf.CopiaTemporaneoInOriginale(NomeFileConfigurazione, NomeFileConfigurazioneTmp, False)
                    ClsConf.ApriDB(NomeFileCfgTemp, dsGlobal)

                    CaricaListaCassetti(dsGlobal, ListaCassetti, "")
                    Dim i As Long
                    ' If no ID matches, the loop ends with i = UBound + 1, so ListaCassetti(i)
                    ' below is out of range and ends in the Catch.
                    For i = 0 To UBound(ListaCassetti)
                        If ListaCassetti(i).ID = IdCassetto Then Exit For
                    Next

                    ' CassettoPagina loads the module directly, the specific and Plugin cases
                    ' first switch to the entry's firmware, and Nessuno loads nothing but Execute
                    ' still returns True.
                    Select Case ControllaSeCompatibilePlug(True, "PagInTab", rslingua, ListaCassetti(i))
                        Case ClsListaCassetti.TipoCompatibilita.CassettoPagina
                            LeggiModuloDaListaSeCompatibile(dsGlobal, i, IdCassetto)

                        Case ClsListaCassetti.TipoCompatibilita.CassettoPaginaSpecifico, ClsListaCassetti.TipoCompatibilita.Plugin
                            Nomefirmware = ListaCassetti(i).Firmware
                            'da qui è stato cambiato il firmware
                            CambioFirmware()
                            LeggiModuloDaListaSeCompatibile(dsGlobal, i, IdCassetto)

                        Case ClsListaCassetti.TipoCompatibilita.Nessuno
                    End Select

                    If TipoAz = "PROGRAMMAZIONE" Then
                        ApriForm(31, 0, 0, 0, True, False)
                    End If
                    Execute = True

                Case "LEGGI"
                    'Leggere Tastiere e Ev/Az dalla Stazione
                    cf.inizializza()
                    ApriForm(33, 0, 0, 0, True, False)
                    Execute = True
            End Select
        Catch
            ' After any exception, Execute keeps its default result of False.
            MessageBox.Show("Error Function Execute in Class ClsInterface", "", MessageBoxButtons.OK)
        End Try
    End Function

    'Inizializzazione del plugin 
    Public Sub Initialize(ByVal Host As ClsGlobalInterfaces.IHost) Implements ClsGlobalInterfaces.IPlugin.Initialize
        objHost = Host
    End Sub

    'prelevo il form sostitutivo e faccio le modifiche
    Sub ModificaForms(ByRef FrmPass As System.Windows.Forms.Form) Implements ClsGlobalInterfaces.IPlugin.ModificaForms

    End Sub

    'tramite questa funzione il plugin ritorna il frm da sostituire 
    Function ScambioForms() As System.Windows.Forms.Form Implements ClsGlobalInterfaces.IPlugin.ScambioForms
        ' Returns whatever MdiFrmPrinc holds; InizializzaPlugin replaces it with a new MdiFrm.
        ScambioForms = MdiFrmPrinc
    End Function

    'viene richiamata al caricamento del programma
    Function InizializzaPlugin(ByVal PercorsoGlobalpass As String, ByVal PercorsoPlugINSpass As String, ByVal PercorsoPluginpass As String, ByVal PercorsoFirmwares As String, ByVal PercorsoCfgpass As String, ByVal Linguapass As String, ByVal NOMEFIRMpass As String, ByVal Superuser As String, ByVal compass As String, ByVal SaveEnable As Integer, ByVal UserNamePass As String, ByVal DirGlobalImg As String, ByVal DirGlobalDLL As String, ByVal LstPrgTmp As FirmPlugUtil.ClsPrg, ByVal LstfrmTmp As FirmPlugUtil.ClsFrm) As Boolean Implements ClsGlobalInterfaces.IPlugin.InizializzaPlugin

        Application.EnableVisualStyles()
        Application.DoEvents()

        ListaFrm = LstfrmTmp

        ' Every early exit below leaves the result False; only reaching the end returns True.
        InizializzaPlugin = False

        ClsConf = New ClsCfg
        DebugMode = False

        lingua = Linguapass
        ' CInt throws on non-numeric text here and on Superuser; this code has no Try around them,
        ' so the error goes to the caller.
        ComPort = CInt(compass)
        VerificaSeSalva = SaveEnable

        DirFirmwares = PercorsoFirmwares
        Superutente = CInt(Superuser)
        Nomefirmware = NOMEFIRMpass
        DirPrinc = PercorsoGlobalpass
        DirFileCfg = PercorsoCfgpass
        DirPlugIns = PercorsoPlugINSpass
        DirCorrente = PercorsoPluginpass
        UserName = UserNamePass
        ' Built by string joining, so PercorsoFirmwares needs a trailing separator: "D:\Fw\" and
        ' "X1" give "D:\Fw\X1\".
        DirFirmwareCorrente = DirFirmwares + Nomefirmware + "\"
        CreaFileIniDefinizPlugin()
        CreaLeggiIniCFGFile()

        ReDim ListaCassetti(0)

        CaricaCostanti()

        If rslingua.InizializzaDbStr(DirCorrente + "lng.dat", 3, lingua) = False Then
            MessageBox.Show("Error Reading Plugin String Table", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        If rsfirmware.InizializzaDbStr(DirFirmwareCorrente + "FrmSpec.dat", 4, lingua) = False Then
            MessageBox.Show("Error Reading Firmware String Table", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        ' ControllaUtenteDaFile is called twice: once to reject an empty result, then again to
        ' store the user.
        If ControllaUtenteDaFile(DirPrinc + FileAttivazione) = "" Then Exit Function
        UserName = ControllaUtenteDaFile(DirPrinc + FileAttivazione)

        CreaLeggiIniCFGUtente()

        NomeFileCfgTemp = Path.GetTempFileName

        InizializzaFirmwaresperPlugin()
        CambioFirmware()

        DRNome = LeggiStr(500, "PagFrmPrinc")

        'Chiusura MDI istanziato in program.vb se il plugin è stato chiamato come firmware
        Try
            ' Any existing form is disposed before a new one is made, and the empty Catch ignores
            ' any failure.
            MdiFrmPrinc.Dispose()
        Catch
        End Try

        MdiFrmPrinc = New MdiFrm
        MdiFrmPrinc.Name = "MdiFrmPrinc"

        cf.inizializza()

        Try
            ' This deletes the temporary file made above, and any error from the delete is
            ' ignored.
            File.Delete(NomeFileCfgTemp)
        Catch e As Exception
        End Try

        Return True
    End Function

    Private Sub AvviaProg()
        Dim parse() As String

        TipoEsecuzioneAutoStart = -1

        Try
            parse = ParametriAz.Split(",")
        Catch
            ControllaErrori("Sub AvviaProg of Module Mainmodule")
        End Try
    End Sub

    ''' <summary>
    ''' The Get has no body, so the property yields Nothing.
    ''' </summary>
    ReadOnly Property Name() As String Implements ClsGlobalInterfaces.IPlugin.Name
        Get
        End Get
    End Property

End Class
