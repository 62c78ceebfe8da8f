Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Resources
Imports ADODB
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Module ModPlugFirmVeicolare


    '----------- Costanti utilizzate dall'applicazione -----------------
    Private Const nometab As String = "RenrilioPrg"
    Public lingua As String

    '------------------------------------------------------------------------------------
    '------ Dichiarazioni Pubbliche varie -----------
    '----------------------------------------------------------------------

    Public ComPort As Integer
    Public TipoSeriale As Integer

    Public Superutente As Integer
    Public Nomefirmware As String
    Public DirPrinc As String
    Public DirFirmwareCorrente As String
    Public DirFileCfg As String
    Public DirPlugIns As String
    Public DirFirmwares As String
    Public DirCorrente As String
    Public ProgModule As String
    Public VerificaSeSalva As Long
    Public UserName As String
    Public TipoAz As String
    Public ParametriAz As String

    ' costanti inserite per ListaPrg
    Public ListaPrg As FirmPlugUtil.ClsPrg
    Public ListaPrgCount As Long

    Public ListaFrm As FirmPlugUtil.ClsFrm
    Public ListaFrmCount As Long

    Public ListaCassetti() As ClsListaCassetti
    Public ListaFirmWareCompatibili As CollectionRENRILIO

    'Proprietà globali del plugin
    Public Const TipoCassettoGlobal = "Mobile"

    'Revisione e versione di Tabella di database salvata
    Public Const VersioneTabellaSalvataGlobal As Long = 0
    Public Const RevisioneTabellaSalvataGlobal As Long = 0

    'Nome e Versione dell'applicazione
    Public Const NomePlugInGlobal As String = "9SW0YWW"
    Public Const VersionePlugInGlobal As Long = 4
    Public Const RevisionePlugInGlobal As Long = 0

    'Visualizzazione di finestre multiple PubFinestreMultiple
    Public Const FinestreMultiple As Boolean = True

    ' costante per nome file database Firmware
    Public Const nomeDBFirmware As String = "FrmSpec.dat"

    ' costante per nome file database lingua
    Public Const NomeDbLingua As String = "lng.dat"
    ' costante del database creato temporaneamente 
    Public Const TabDbtemp As String = "~tabDb@tmp"
    ' costante del db per i report
    Public Const NomedbReport As String = "~tmpdbrep"
    ' costante della tabella che conterrà le dimensioni dinamiche delle colonne.
    Public Const DimensioneColRep As String = "~tmpdimcolrep"
    ' Estensione
    Public Const EstensioneConfig As String = "0e6"
    ' estensione file di configurazione
    Public Const EstensioneFileCfg As String = ".WARD"

    ' costante contenente il gruppo di appartenenza del plug  
    '0 è solo diagnosi
    '1 solo protezione
    '2 è solo antifurto
    '0,1 è diagnosi e protezione
    '0,1,2 è diagnosi, protezione e antifurto
    ' e così via...
    Public Const GruppoAppartenenza As String = "0,1002" ' modifica per casi particolari

    ' costante per indicare al plug che all'avvio può essere mostrato
    ' nella finestra della diagnosi oppure no.
    Public Const PartenzaAuto As String = "0"


    '--- Funzione che crea il file Cfplugins.dat in ogni plugin.
    Public Sub CreaFileIniDefinizPlugin()
        Dim objfileINI As cInifile
        Try
            objfileINI = New cInifile

            ' nome file
            objfileINI.Path = DirCorrente & "\" & "cfplgin.dat"

            ' sezione INI

            objfileINI.Section = "INI"
            ' Each Key is set just before its Value. Keep that pairing when adding entries.
            objfileINI.Key = "NAME"
            ' Format gives "4" here, so NAME is "VELRATEC", the same as the namespace suffix.
            objfileINI.Value = NomePlugInGlobal & Format(VersionePlugInGlobal, "0")
            objfileINI.Key = "VER"
            objfileINI.Value = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major.ToString & "." & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor.ToString & "." & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build.ToString & "." & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Revision.ToString
            objfileINI.Key = "EXE"
            ' Renaming the assembly changes this entry.
            objfileINI.Value = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name & ".DLL"
            objfileINI.Key = "GROUP"
            objfileINI.Value = GruppoAppartenenza
            objfileINI.Key = "DIRECTSTART"
            objfileINI.Value = PartenzaAuto
            objfileINI = Nothing
        Catch
            Call ControllaErrori("Sub CreaFileIniDefinizPlugin of Module ModPlugFirmVeicolare")
            Exit Sub
        End Try
    End Sub

    ' modifica cambio firmware
    Public Sub CambioFirmware()
        ' Nomefirmware is appended directly, so DirFirmwares must already end with "\". The path
        ' is updated before LoadEventAndAction is called.
        DirFirmwareCorrente = DirFirmwares & Nomefirmware & "\"
        LoadEventAndAction(lingua)
    End Sub

    ''' <summary>
    ''' Fills Lista from the "Indice" table, with Criterio used only as the sort order. When there
    ''' are no rows, Lista still has one element set to Nothing, so callers must test Lista(0)
    ''' rather than the length.
    ''' </summary>
    Public Sub CaricaListaCassetti(ByRef ds As DataSet, ByRef Lista() As ClsListaCassetti, ByVal Criterio As String)

        Dim righe() As System.Data.DataRow
        Dim I As Long
        Try
            ReDim Lista(0)
            ' An empty filter selects every row.
            righe = ds.Tables("Indice").Select("", Criterio)
            If righe.Length <> 0 Then
                For I = 0 To righe.Length - 1
                    ' The array grows by one element per row and keeps the earlier entries.
                    ReDim Preserve Lista(I)
                    Lista(I) = New ClsListaCassetti
                    Lista(I).ID = righe(I).Item("ID")
                    Lista(I).IDCassetto = righe(I).Item("IDCassetto")
                    Lista(I).nomecassetto = righe(I).Item("NomeCassetto")
                    Lista(I).TipoCassetto = righe(I).Item("TipoCassetto")
                    Lista(I).DataOraSalvataggio = righe(I).Item("DataOra")
                    Lista(I).VersioneTabella = righe(I).Item("VersioneTabella")
                    Lista(I).RevisioneTabella = righe(I).Item("RevisioneTabella")
                    Lista(I).NomePlugIn = righe(I).Item("NomePlugIn")
                    Lista(I).VersionePlugIn = righe(I).Item("VersionePlugIn")
                    ' RevisionePlugIn and Firmware may be missing from older tables. If
                    ' RevisionePlugIn fails, Firmware is skipped too.
                    Try
                        Lista(I).RevisionePlugin = righe(I).Item("RevisionePlugIn")
                        Lista(I).Firmware = righe(I).Item("Firmware") ' modifica del 15/01/2005
                    Catch
                    End Try

                Next
            Else
                ReDim Lista(0)
                Lista(0) = Nothing
            End If

        Catch
            ' A failure partway through leaves Lista holding only the rows read so far.
            Call ControllaErrori("Sub CaricaListaCassetti of Module ModPlugFirmVeicolare")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the compatible firmware names from the first ListaPrg entry. Each numeric
    ''' FirmwareList value is an index into ListaFrm.
    ''' </summary>
    Public Sub InizializzaFirmwaresperPlugin()
        Dim I As Long
        Dim numfirmware As Integer
        Dim Objfirmware As FirmPlugUtil
        Try
            ListaFirmWareCompatibili = New CollectionRENRILIO
            ListaPrg = New FirmPlugUtil.ClsPrg
            Objfirmware = New FirmPlugUtil
            Call Objfirmware.CaricaPluginCorrente(DirCorrente, ListaPrg, ListaFrm, lingua)
            Objfirmware = Nothing

            numfirmware = 0
            For I = 0 To ListaPrg(0).FirmwareList.Count - 1
                If ListaPrg(0).FirmwareList.Count <> 0 Then
                    ' Non-numeric entries are skipped and do not use up a key, so keys stay 0, 1,
                    ' 2, ...
                    If IsNumeric(ListaPrg(0).FirmwareList(I)) Then ' modifica della sezione protezione non può essere inserita questa condizione
                        ListaFirmWareCompatibili.Add(ListaFrm(CType(ListaPrg(0).FirmwareList(I), Integer)).Nomefirmware, numfirmware)
                        numfirmware = numfirmware + 1
                    End If
                End If
            Next

        Catch
            Call ControllaErrori("Sub InizializzaFirmwaresperPlugin of Module ModPlugFirmVeicolare")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns column col of the first row whose ID equals Nomecampo. Returns Nothing when no row
    ''' matches or the lookup fails.
    ''' </summary>
    Public Function LeggiCampoFirm(ByRef ds As DataSet, ByVal nometabella As String, ByVal Nomecampo As String, ByVal col As String) As Object

        Dim dr() As DataRow
        Dim dt As DataTable
        Try

            dt = ds.Tables(nometabella)
            ' Single quotes are doubled, so a name like O'R becomes ID = 'O''R' in the filter.
            dr = dt.Select("ID = '" & Replace(Nomecampo, "'", "''") & "'")
            If dr.Length <> 0 Then
                Return dr(0).Item(col)
            End If
        Catch
            Call ControllaErrori("Function LeggiCampoFirm of Module ModPlugFirmVeicolare")
            Exit Function
        End Try

    End Function


End Module
'------------------ Fine Modulo ModPlugFirmVeicolare -------------------------------
'------------------------------------------------------------------------
