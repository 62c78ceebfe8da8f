Imports System.IO

''' <summary>
''' The plug-in's main module: the current configuration and the globals its pages share, the
''' constants of the radio structures, and the functions that load a module from a file, fill the
''' event and action lists of the firmware and check a configuration. Some files name it
''' RadioStrutture: the project imports that name as an alias of this module.
''' </summary>
Public Module ModulePrinc

    ''' <summary>Number of action slots of one event.</summary>
    Public Enum ConstEventiAz
        NumAzMax = 6
    End Enum
    ''' <summary>Number of association slots of one enable/disable entry.</summary>
    Public Enum ConstCondizioni
        NumAssAbilitAbilDisabil = 5
    End Enum
    ''' <summary>Number of notes of one analog encoder.</summary>
    Public Enum ConstEncAnalog
        NumNoteMax = 24
    End Enum
    ''' <summary>Number of notes of one analog decoder.</summary>
    Public Enum ConstDecAnalog
        NumNoteMax = 22
    End Enum
    ''' <summary>Number of digits of one ETSI encoder address.</summary>
    Public Enum ConstEncEtsi
        NumCifreMax = 6
    End Enum
    ''' <summary>Number of digits of one ETSI decoder address.</summary>
    Public Enum ConstDecEtsi
        NumCifreMax = 6
    End Enum
    ''' <summary>Digits of one ETSI decoder address in the image, the stride of its tables.</summary>
    Public Const MAX_IDUT_CHIAMATO As Integer = ConstDecEtsi.NumCifreMax

    ''' <summary>Grade of a check; the values are the ErrorType that ClsError.AddError receives.</summary>
    Public Enum TypeOfError
        None = 0
        Errors = 1
        Warning = 2
    End Enum

    ''' <summary>Which key events of the front panel are shown: pressed, repeated, second function, or all.</summary>
    Public Enum PulsantiAttivi
        Premuti = 0
        Ripetuti = 1
        SecondFnc = 2
        Tutti = 3
    End Enum

    ''' <summary>Last association number of the event page (0-63); key associations follow it.</summary>
    Public Enum Strutt_Max_type
        NumMaxAssociazioniEvAz = 63
    End Enum
    ''' <summary>The user level at which the module list hides the plug-in column.</summary>
    Public Enum TipoSuperutente
        ApertoFunzionalitaLimitate = 0
    End Enum

    ''' <summary>Limits in Hz of a band: 0 VHF low, 1 VHF high, 2 UHF (the ranges StrCh tells bands by).</summary>
    Public Structure BandaDef
        Dim freq_min As Long
        Dim freq_max As Long
        Dim freq_ext_max As Long
        Public Sub New(ByVal Min As Long, ByVal Max As Long)
            freq_min = Min
            freq_max = Max
            freq_ext_max = Max
        End Sub
    End Structure
    Public ConstBandaDef() As BandaDef = {New BandaDef(6250, 99993750), New BandaDef(100006250, 199993750), New BandaDef(200006250, 999993750)}

    Public cf As New Parametri_Radio_Cassetto
    Public ClsConf As ClsCfg
    Public dsGlobal As New DataSet
    Public rsfirmware As New RdBStringhe
    Public ListEvents As New ClsEvAz
    Public ListActions As New ClsEvAz
    Public ListaErroriGlobali As New ClsError

    Public NomeFileCfgTemp As String
    Public NomeFileConfigurazione As String
    Public NomeFileConfigurazioneTmp As String
    Public TipoEsecuzioneAutoStart As Long
    Public DebugMode As Boolean
    Public csDebug As Boolean
    Public DRNome As String
    Public nomefileini As String = ""
    Public DirUtente As String
    Public MdiFrmPrinc As MdiFrm
    ''' <summary>Warehouse code, serial number and auto-increment of the last serial-number dialog.</summary>
    Public CodiceMagazzinoGlobal As String = ""
    Public MatricolaNumeroGlobal As String = ""
    Public IncrementoAutomatico As Boolean

    ''' <summary>Characters of an IDUT string: each stored character is an index here, 0 is blank.</summary>
    Public ConstLettereAbilitateIDUT() As String
    ''' <summary>Characters the radio display accepts in texts and messages.</summary>
    Public CaratteriAbilPerDisplay() As String
    ''' <summary>Subtone names by stored value; 39 is no subtone.</summary>
    Public listasub() As String

    Private Const NomeIniUtente As String = "CfgUser.ini"

    ''' <summary>Fills the constant tables of the pages and the fonts.</summary>
    Public Sub CaricaCostanti()
        Dim i As Integer
        Try
            ConstLettereAbilitateIDUT = New String() {" ", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "A", "B", "C", "D", "E", "F"}
            ReDim CaratteriAbilPerDisplay(126 - 32)
            For i = 32 To 126
                CaratteriAbilPerDisplay(i - 32) = Chr(i)
            Next
            listasub = New String() {"67.0", "69.3", "71.9", "74.4", "77.0", "79.7", "82.5", "85.4", "88.5", "91.5", _
                                     "94.8", "97.4", "100.0", "103.5", "107.2", "110.9", "114.8", "118.8", "123.0", "127.3", _
                                     "131.8", "136.5", "141.3", "146.2", "151.4", "156.7", "162.2", "167.9", "173.8", "179.9", _
                                     "186.2", "192.8", "203.5", "210.7", "218.1", "225.7", "233.6", "241.8", "250.3", "NONE"}
            CaricaFontColorSize()
        Catch
            ControllaErrori("Sub CaricaCostanti of Module ModulePrinc")
        End Try
    End Sub

    ''' <summary>Sets the plug-in's user folder, DirUtente, and creates it.</summary>
    Public Sub CreaLeggiIniCFGFile()
        Try
            DirUtente = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GarvoTor"), System.Reflection.Assembly.GetExecutingAssembly.GetName.Name)
            Directory.CreateDirectory(DirUtente)
        Catch
            ControllaErrori("Sub CreaLeggiIniCFGFile of Module ModulePrinc")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the user's settings from CfgUser.ini in DirUtente, writing the defaults of the missing
    ''' ones: [Global] NomeFront, the front panel (a file of PlugFr), the first one by default.
    ''' </summary>
    Public Sub CreaLeggiIniCFGUtente()
        Dim ini As New cInifile
        Dim fronti() As String = New String() {}
        Try
            If Directory.Exists(DirCorrente & "PlugFr") Then fronti = Directory.GetFiles(DirCorrente & "PlugFr", "*.dat")
            Array.Sort(fronti)
            ini.Path = DirUtente & "\" & NomeIniUtente
            If fronti.Length <> 0 Then
                nomefileini = LeggiScriviCampo(ini, "Global", "NomeFront", Path.GetFileName(fronti(0)))
            Else
                nomefileini = LeggiCampoini(ini, "Global", "NomeFront", "")
            End If
        Catch
            ControllaErrori("Sub CreaLeggiIniCFGUtente of Module ModulePrinc")
        End Try
    End Sub

    ''' <summary>
    ''' Fills ListEvents and ListActions with the events and actions of the current firmware, from
    ''' the tables Eventi and Azioni of its FrmSpec.dat (groups in GruppiEventi and GruppiAzioni).
    ''' Item n of each list is code n, 0 to 255; a code the firmware lacks has an empty name and is
    ''' enabled nowhere.
    ''' </summary>
    Public Sub LoadEventAndAction(ByVal linguaPass As String)
        Dim ds As New DataSet
        Try
            ListEvents.Clearall()
            ListActions.Clearall()
            If Not ClsConf.ApriDB(DirFirmwareCorrente & nomeDBFirmware, ds) Then Exit Sub
            CaricaEvAz(ds, "Eventi", "GruppiEventi", ListEvents, linguaPass)
            CaricaEvAz(ds, "Azioni", "GruppiAzioni", ListActions, linguaPass)
        Catch
            ControllaErrori("Sub LoadEventAndAction of Module ModulePrinc")
        End Try
    End Sub

    Private Sub CaricaEvAz(ByVal ds As DataSet, ByVal NomeTab As String, ByVal NomeTabGruppi As String, ByVal Lista As ClsEvAz, ByVal linguaPass As String)
        Dim codice As Integer
        Dim righe() As DataRow
        For codice = 0 To 255
            righe = ds.Tables(NomeTab).Select("ID = '" & codice & "'")
            Lista.ID.Add(codice, codice)
            If righe.Length = 0 Then
                Lista.Name.Add("", codice)
                Lista.Description.Add("", codice)
                Lista.TipoAzione.Add(0, codice)
                Lista.EnableTast.Add(False, codice)
                Lista.EnableEvAz.Add(False, codice)
                Lista.Ordine.Add(codice, codice)
                Lista.Gruppo.Add("", codice)
            Else
                Lista.Name.Add(TestoInLingua(righe(0), "", linguaPass), codice)
                Lista.Description.Add(TestoInLingua(righe(0), "DESCR", linguaPass), codice)
                Lista.TipoAzione.Add(righe(0)("TIPOAZIONE"), codice)
                Lista.EnableTast.Add(righe(0)("ENABLETAST"), codice)
                Lista.EnableEvAz.Add(righe(0)("ENABLEEVAZ"), codice)
                Lista.Ordine.Add(righe(0)("ORDINE"), codice)
                Lista.Gruppo.Add(ConvertiCampiNull(righe(0)("GRUPPO")), codice)
            End If
        Next
        For Each riga As DataRow In ds.Tables(NomeTabGruppi).Select("", "ORDINE")
            Lista.NomeGruppo.Add(riga("ID"), Lista.NomeGruppo.Count)
            Lista.DescrGruppo.Add(TestoInLingua(riga, "", linguaPass), Lista.DescrGruppo.Count)
            Lista.OrdineGruppo.Add(riga("ORDINE"), Lista.OrdineGruppo.Count)
        Next
    End Sub

    ''' <summary>Column Prefisso &amp; language of the row; ENG, then ITA, when that language is missing.</summary>
    Private Function TestoInLingua(ByVal riga As DataRow, ByVal Prefisso As String, ByVal linguaPass As String) As String
        For Each l As String In New String() {linguaPass, "ENG", "ITA"}
            If riga.Table.Columns.Contains(Prefisso & l) Then Return ConvertiCampiNull(riga(Prefisso & l))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Loads module ID of ds, entry Indice of ListaCassetti, into cf: its tables must all be there;
    ''' the defaults of the current firmware come first, then the tables, then the adaptation of an
    ''' older module to the current firmware.
    ''' </summary>
    Public Function LeggiModuloDaListaSeCompatibile(ByRef ds As DataSet, ByVal Indice As Long, ByVal ID As String) As Boolean
        Try
            If Not cf.VerificaCorrettezzaTabelle(ds, ID) Then Return False
            cf.inizializza()
            If Not cf.LeggiDBCassetto(ds, ID) Then Return False
            cf.Compatibilita(ListaCassetti(Indice))
            Return True
        Catch
            ControllaErrori("Function LeggiModuloDaListaSeCompatibile of Module ModulePrinc")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the whole configuration into Lista and returns the worst grade it holds: Errors when
    ''' an entry is an error, Warning when all are warnings, None when the list is empty. With
    ''' Visualizza a list that is not empty opens as the page FrmListaErr (a fresh one each time).
    ''' </summary>
    Public Function ControlloCompletoeVisu(ByRef strutt As Parametri_Radio_Cassetto, ByRef Lista As ClsError, ByVal Visualizza As Boolean, ByVal Chiedi As Boolean) As TypeOfError
        Dim esito As TypeOfError = TypeOfError.None
        Try
            Lista.Clearall()
            strutt.ControlloCompletoConfigurazione(strutt, Lista)
            For Each tipo As Object In Lista.ErrororType
                esito = TypeOfError.Warning
                If tipo = TypeOfError.Errors Then esito = TypeOfError.Errors : Exit For
            Next
            If Visualizza And esito <> TypeOfError.None Then
                CloseformNumber("FrmListaErr")
                ApriForm(FormNumber.ConstFrmListaErr, 0, 0, 0, True, False)
            End If
        Catch
            ControllaErrori("Function ControlloCompletoeVisu of Module ModulePrinc")
            Return TypeOfError.Errors
        End Try
        Return esito
    End Function

    ''' <summary>
    ''' Value of an ETSI address: each digit (a position in the display table) goes through the
    ''' radio table, and the digits are read as a decimal number, hexadecimal when
    ''' parametri.etsi_dec_o_hex is 1. Digit 0 counts only in addressing mode 2; a blank adds nothing.
    ''' </summary>
    Public Function ConvertiEncEtsiinLong(ByVal Cifre As CollectionRENRILIO, ByVal TabellaRadio As CollectionRENRILIO, ByVal strutt As Parametri_Radio_Cassetto) As Long
        Dim i, cifra As Long
        Dim base As Long = 10
        Dim primo As Long = 1
        If strutt.parametri.etsi_dec_o_hex.Value = 1 Then base = 16
        If strutt.parametri.etsi_tipo_indirizzamento.Value = 2 Then primo = 0
        For i = primo To Cifre.Count - 1
            cifra = TabellaRadio.Item(CLng(Cifre.Item(i)))
            If cifra < 16 Then ConvertiEncEtsiinLong = ConvertiEncEtsiinLong * base + cifra
        Next
    End Function

    ''' <summary>True when frequenza (Hz, as text) lies within the limits of band banda.</summary>
    Public Function ControllaFrequenzaBanda(ByVal frequenza As String, ByVal banda As Integer) As Boolean
        Return Val(frequenza) >= ConstBandaDef(banda).freq_min And Val(frequenza) <= ConstBandaDef(banda).freq_max
    End Function

    ''' <summary>
    ''' The key of a key event: pressed keys are events 100-163, repeated 164-227 and second
    ''' function 228 and above (FrmEvTast); other events are returned as they are.
    ''' </summary>
    Public Function PulsNormRip2ndToPuls(ByVal evento As Integer) As Integer
        If evento >= 228 Then Return evento - 128
        If evento >= 164 Then Return evento - 64
        Return evento
    End Function

    ''' <summary>Shows on the front panel the key of evento when the event is of kind tipo (any key event for Tutti).</summary>
    Public Sub VisualizzaPulsNormRip2nd(ByVal Frontale As UcFrontale, ByVal evento As Integer, ByVal tipo As PulsantiAttivi)
        Dim tipoevento As PulsantiAttivi
        If evento < 100 Then Exit Sub
        If evento >= 228 Then
            tipoevento = PulsantiAttivi.SecondFnc
        ElseIf evento >= 164 Then
            tipoevento = PulsantiAttivi.Ripetuti
        Else
            tipoevento = PulsantiAttivi.Premuti
        End If
        If tipo = PulsantiAttivi.Tutti Or tipo = tipoevento Then Frontale.VisualizzaPulsanteDaEvento(PulsNormRip2ndToPuls(evento), True)
    End Sub

End Module
