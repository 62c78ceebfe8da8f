' Holds the shared state of the firmware/plug-in programming module (directory paths, user
' options, the saved-record list and the compatible firmware names) and the routines that fill it.
' CreaLeggiIniFileGenerale reads the directory paths from the application INI, using fallbacks
' built from DirPrinc, so DirPrinc must be set before it runs. CreaLeggiIniFileUtente reads the
' per-user options. InizializzaFirmwaresperPlugin loads the current plug-in from DirCorrente and
' builds the compatible firmware list. Every routine catches its own errors and passes its name to
' ControllaErrori rather than rethrowing.
Option Strict Off
Option Explicit On 

Imports System.IO

Module ModPlugFirm
    Public lingua As String
    Public ComPort As Integer
    Public Superutente As Integer

    Public Nomefirmware As String

    Private Const nometab = "RenrilioPrg"

    ''' <summary>
    ''' Each of these As String clauses covers every name in its Dim list, so all nine directory
    ''' variables are strings.
    ''' </summary>
    Public DirPrinc, DirFirmwareSelected, DirPlugInSelected, DirFirmwareCorrente, DirLib As String
    Public DirFileCfg, DirPlugIns, DirFirmwares, DirCorrente As String
    Public ProgModule As String
    Public VerificaSeSalva As Integer

    Public ListaPrg As FirmPlugUtil.ClsPrg
    Public ListaFrm As FirmPlugUtil.ClsFrm
    Public ListaCassetti() As ClsListaCassetti

    Public Const TipoCassettoGlobal As String = "9SW0PWW"
    Public Const TipoCassettoBT As String = "None"
    Public Const TipoCassettoVeic As String = "None"
    Public Const VersioneTabellaSalvataGlobal As Long = 0
    Public Const RevisioneTabellaSalvataGlobal As Long = 0
    Public Const NomePlugInGlobal As String = "9SW0PWW"
    Public Const VersionePlugInGlobal As Long = 0
    Public Const RevisionePlugInGlobal As Long = 0
    Public Const FinestreMultiple As Boolean = True
    Public Const nomeDBFirmware As String = "FrmSpec.dat"
    Public Const NomeDbLingua As String = "lng.dat"
    Public Const TabDbtemp As String = "~tabDb@tmp"
    Public Const NomedbReport As String = "~tmpdbrep"
    Public Const DimensioneColRep As String = "~tmpdimcolrep"
    Public Const EstensioneConfig As String = "0e6"
    Public Const EstensioneFileCfg As String = ".WARD"
    Public Const GruppoAppartenenza As String = "0"
    Public Const PartenzaAuto As String = "0"

    Public ListaFirmWareCompatibili As CollectionRENRILIO

    Public UserName As String
    Public TipoAz As String
    Public ParametriAz As String
    Public TipoProgrammazione As String
    Public Sub CreaLeggiIniFileGenerale()

        Dim oIniFile As cInifile = New cInifile

        Try

            With oIniFile
                .Path = APPPATH & "\RenrilioPrg.ini"

                ' The fallback directories are DirPrinc plus a subfolder. If DirPrinc is still
                ' empty, they become bare relative names such as "Cfg\".
                DirFileCfg = LeggiScriviCampo(oIniFile, "Dir", "DirFileCfg", DirPrinc & "Cfg\")
                DirPlugIns = LeggiScriviCampo(oIniFile, "Dir", "DirPlugIns", DirPrinc & "Plugin\")
                DirFirmwares = LeggiScriviCampo(oIniFile, "Dir", "DirFirmwares", DirPrinc & "Firmware\")

            End With
            oIniFile = Nothing
        Catch
            ControllaErrori("Sub CreaLeggiIniFileGenerale of Module ModPlugFirm")
        End Try
    End Sub
    Public Function CreaLeggiIniFileUtente() As Boolean

        Dim oIniFile As cInifile = New cInifile
        Dim oAssemblyInfo As New AssemblyInfo

        Try
            ' The company folder and then the assembly folder under LocalApplicationData are
            ' created one level at a time, so the user INI always has a directory to live in.
            If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & oAssemblyInfo.Company) Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & oAssemblyInfo.Company)
            End If
            If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & oAssemblyInfo.Company & "\" & oAssemblyInfo.AsmName) Then
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & oAssemblyInfo.Company & "\" & oAssemblyInfo.AsmName)
            End If

            DirUtente = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & oAssemblyInfo.Company & "\" & oAssemblyInfo.AsmName


            ' The file's existence is checked before any field is read. The return value therefore
            ' tells whether the user INI existed beforehand, even if reading the fields below then
            ' creates it.
            If File.Exists(DirUtente & "\RenrilioUser.ini") Then
                CreaLeggiIniFileUtente = True
            Else
                CreaLeggiIniFileUtente = False
            End If

            With oIniFile
                .Path = DirUtente & "\RenrilioUser.ini"

                ' CInt and CBool throw on text they cannot convert. The Catch then skips every
                ' field after the bad one, but the return value set above is kept.
                ComPort = CInt(LeggiScriviCampo(oIniFile, "Opzioni", "ComPort", "1"))
                lingua = LeggiScriviCampo(oIniFile, "Opzioni", "lingua", "ITA")
                TipoProgrammazione = LeggiScriviCampo(oIniFile, "Opzioni", "Apparato", "Ward")
                OptionSoloUltimoPlugIn = CBool(LeggiScriviCampo(oIniFile, "Opzioni", "UltimoPlugIn", "True"))
            End With
            oIniFile = Nothing

        Catch
            ControllaErrori("Sub CreaLeggiIniFileUtente of Module ModPlugFirm")
        End Try
    End Function

    Public Sub CambioFirmware()

    End Sub


    Public Sub CaricaListaCassetti(ByRef ds As DataSet, ByRef Lista() As ClsListaCassetti, ByVal Criterio As String)

        Dim i As Long

        Try
            ' Lista always ends with at least one slot. When no rows match, Lista(0) is Nothing,
            ' so callers must test the first element rather than the length.
            ReDim Lista(0)
            Dim righe() As DataRow
            ' An empty filter selects every row of "Indice", and Criterio is used only as the sort
            ' expression.
            righe = ds.Tables("Indice").Select("", Criterio)
            If righe.Length <> 0 Then
                For i = 0 To righe.Length - 1
                    ' The array grows by one slot per row. For example, three rows leave Lista(0)
                    ' to Lista(2) filled in sort order.
                    ReDim Preserve Lista(i)
                    Lista(i) = New ClsListaCassetti
                    Lista(i).ID = righe(i).Item("ID")
                    Lista(i).IDCassetto = righe(i).Item("IDCassetto")
                    Lista(i).nomecassetto = righe(i).Item("NomeCassetto")
                    Lista(i).TipoCassetto = righe(i).Item("TipoCassetto")
                    Lista(i).DataOraSalvataggio = righe(i).Item("DataOra")
                    Lista(i).VersioneTabella = righe(i).Item("VersioneTabella")
                    Lista(i).RevisioneTabella = righe(i).Item("RevisioneTabella")
                    Lista(i).NomePlugIn = righe(i).Item("NomePlugIn")
                    Lista(i).VersionePlugIn = righe(i).Item("VersionePlugIn")
                    ' RevisionePlugIn and Firmware may be absent from older tables. If
                    ' RevisionePlugIn fails, Firmware is skipped too, and both keep their default
                    ' values.
                    Try
                        Lista(i).RevisionePlugin = righe(i).Item("RevisionePlugIn")
                        Lista(i).Firmware = righe(i).Item("Firmware")
                    Catch
                    End Try
                Next
            Else
                ReDim Lista(0)
                Lista(0) = Nothing
            End If
        Catch
            ControllaErrori("Sub CaricaListaCassetti of Module ModPlugFirm")
        End Try
    End Sub


    Public Sub InizializzaFirmwaresperPlugin()

        Try
            ListaFirmWareCompatibili = New CollectionRENRILIO
            ListaPrg = New FirmPlugUtil.ClsPrg

            Dim utlty As New FirmPlugUtil
            utlty.CaricaPluginCorrente(DirCorrente, ListaPrg, ListaFrm, lingua)
            utlty = Nothing
            Dim i As Long
            Dim k As Integer = 0

            ' Only the first entry of ListaPrg is used. Each numeric FirmwareList entry is an
            ' index into ListaFrm, and non-numeric entries are skipped. For example, {"2","x","5"}
            ' adds ListaFrm(2).Nomefirmware with k = 0, then ListaFrm(5).Nomefirmware with k = 1.
            For i = 0 To ListaPrg(0).FirmwareList.Count - 1
                If ListaPrg(0).FirmwareList.Count <> 0 Then
                    If IsNumeric(ListaPrg(0).FirmwareList(i)) Then
                        ListaFirmWareCompatibili.Add(ListaFrm(CInt(ListaPrg(0).FirmwareList(i))).Nomefirmware, k)
                        k = k + 1
                    End If
                End If
            Next

        Catch

            ControllaErrori("Sub InizializzaFirmwaresperPlugin of Module ModPlugFirm")

        End Try
    End Sub

    Public Function LeggiCampoFirm(ByRef ds As DataSet, ByVal nometabella As String, ByVal Nomecampo As String, ByVal col As String) As Object
        Dim righe() As DataRow

        Try
            Dim tabella As DataTable
            tabella = ds.Tables(nometabella)
            ' Single quotes in Nomecampo are doubled, so a name like O'Neil stays one string
            ' literal inside the filter expression.
            righe = tabella.Select("ID = '" & Replace(Nomecampo, "'", "''") & "'")
            If righe.Length <> 0 Then
                ' Only the first matching row is read. When no row has that ID, or the table or
                ' column is missing, the function returns Nothing.
                LeggiCampoFirm = righe(0).Item(col)
                Exit Function
            End If
        Catch
            ControllaErrori("Function LeggiCampoFirm of Module ModPlugFirm")
        End Try
    End Function
End Module
