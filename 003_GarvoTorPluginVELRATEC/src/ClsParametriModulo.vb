' Holds one module's identity, firmware, protocol, plugin-version and description fields, and
' copies them to or from a named DataTable with Nome and Val columns inside a DataSet. Clearall
' gives the instance a new GUID and fills the version fields through
' SettaParametriVersioniFirmPlug. SalvaLeggiParametriCassettoDB either rebuilds the table and
' writes every field, or resets the target with Clearall and then reads each field back. In both
' directions every value passes through ClsConf.ScriviLeggiCampo under a fixed key name.
Imports System.Windows.Forms
Imports System.Data

Public Class ClsParametriModulo

    Public ID As String
    Public Firmware As String
    Public Versione As New UnsignedChar
    Public IDCassetto As New UnsignedLong
    Public nomecassetto As String
    Public NomeProtocollo As String
    Public VersProtocollo As New UnsignedChar
    Public TipoCassetto As String
    Public DataOraSalvataggio As String
    Public VersioneTabella  As Long
    Public RevisioneTabella As Long
    Public NomePlugIn As String
    Public VersionePlugIn As Long
    Public RevisionePlugin As Long
    Public DescrizioneCompleta As String
    Public DescrizioneSuperutente As String

    Public Sub inizializza()

        Clearall()
    End Sub

    Public Sub Clearall()

        Try
            ' Every reset creates a new ID, so calling Clearall or inizializza on a loaded
            ' instance replaces the identity that was read from the table.
            ID = CreateGUID()
            IDCassetto.value = 0
            nomecassetto = ""
            SettaParametriVersioniFirmPlug()
            DescrizioneCompleta = ""
            DescrizioneSuperutente = ""
        Catch
            ControllaErrori("Sub Clearall of Class ClsParametriModulo")
        End Try
    End Sub

    Public Sub SettaParametriVersioniFirmPlug()

        ' The firmware name is copied from ModPlugFirmVeicolare when this runs; the remaining
        ' values below are fixed constants.
        Firmware = ModPlugFirmVeicolare.Nomefirmware
        Versione.Value = 1
        NomeProtocollo = "RK512"
        VersProtocollo.Value = 1
        TipoCassetto = "Mobile"
        ' Now is stored in a String, so its text follows the current culture. The write path saves
        ' this field unchanged, so the saved value is the time of the last reset unless a caller
        ' has set it since.
        DataOraSalvataggio = Now
        VersioneTabella = 0
        RevisioneTabella = 0
        NomePlugIn = "9SW0YWW"
        VersionePlugIn = 4
        RevisionePlugin = 0
    End Sub

    ''' <summary>
    ''' With scrivi True, the table named nometabella is recreated with Nome and Val columns and
    ''' strutt is written into it; with False, the existing table is used and strutt is loaded from
    ''' it. strutt need not be this instance. Any exception returns False with nothing logged,
    ''' unlike Clearall, which calls ControllaErrori.
    ''' </summary>
    Public Function SalvaLeggiParametriCassettoDB(ByRef nometabella As String, ByRef ds As DataSet, ByRef strutt As ClsParametriModulo, ByVal scrivi As Boolean) As Boolean

        Try
            Dim tabtmp As DataTable
            If scrivi = True Then
                tabtmp = ClsConf.RicreaTabella(nometabella, ds)
                ClsConf.AggiungiCampo("Nome", GetType(String), tabtmp)
                ClsConf.AggiungiCampo("Val", GetType(String), tabtmp)
            Else
                tabtmp = ds.Tables(nometabella)
            End If
            ' Resetting first means the target starts from a fresh GUID and the default version
            ' values before any field is read.
            If scrivi = False Then
                strutt.Clearall()
            End If
            ' Each key string here is used both to write and to read, so the writer and the reader
            ' must keep identical names for every field.
            strutt.ID = ClsConf.ScriviLeggiCampo("ID", False, strutt.ID, tabtmp, scrivi)
            strutt.Firmware = ClsConf.ScriviLeggiCampo("Firmware", False, strutt.Firmware, tabtmp, scrivi)
            strutt.Versione.Value = ClsConf.ScriviLeggiCampo("Versione", False, strutt.Versione.Value, tabtmp, scrivi)
            strutt.IDCassetto.value = ClsConf.ScriviLeggiCampo("IDCassetto", False, strutt.IDCassetto.value, tabtmp, scrivi)
            strutt.nomecassetto = ClsConf.ScriviLeggiCampo("NomeCassetto", False, strutt.nomecassetto, tabtmp, scrivi)
            strutt.NomeProtocollo = ClsConf.ScriviLeggiCampo("NomeProtocollo", False, strutt.NomeProtocollo, tabtmp, scrivi)
            strutt.VersProtocollo.Value = ClsConf.ScriviLeggiCampo("VersProtocollo", False, strutt.VersProtocollo.Value, tabtmp, scrivi)
            strutt.TipoCassetto = ClsConf.ScriviLeggiCampo("TipoCassetto", False, strutt.TipoCassetto, tabtmp, scrivi)
            strutt.DataOraSalvataggio = ClsConf.ScriviLeggiCampo("DataOraSalvataggio", False, strutt.DataOraSalvataggio, tabtmp, scrivi)
            strutt.VersioneTabella = ClsConf.ScriviLeggiCampo("VersioneTabella", False, strutt.VersioneTabella, tabtmp, scrivi)
            strutt.RevisioneTabella = ClsConf.ScriviLeggiCampo("RevisioneTabella", False, strutt.RevisioneTabella, tabtmp, scrivi)
            strutt.NomePlugIn = ClsConf.ScriviLeggiCampo("NomePlugIn", False, strutt.NomePlugIn, tabtmp, scrivi)
            strutt.VersionePlugIn = ClsConf.ScriviLeggiCampo("VersionePlugIn", False, strutt.VersionePlugIn, tabtmp, scrivi)
            strutt.RevisionePlugin = ClsConf.ScriviLeggiCampo("RevisionePlugin", False, strutt.RevisionePlugin, tabtmp, scrivi)
            strutt.DescrizioneCompleta = ClsConf.ScriviLeggiCampo("DescrizioneCompleta", False, strutt.DescrizioneCompleta, tabtmp, scrivi)
            strutt.DescrizioneSuperutente = ClsConf.ScriviLeggiCampo("DescrizioneSuperutente", False, strutt.DescrizioneSuperutente, tabtmp, scrivi)
            SalvaLeggiParametriCassettoDB = True
        Catch
            SalvaLeggiParametriCassettoDB = False
        End Try
    End Function

    Public Sub WriteReadSrecord(ByRef LocalMapSrec As MapSrec, ByRef StruttPCass As ClsParametriModulo, ByRef scrivi As Boolean)


        Dim valoreUch As New UnsignedChar

    End Sub

   Public Sub CompatibilitaClasse(ByVal ListaTMP As ClsListaCassetti)

   End Sub

    Public Sub CompatibilitaLettura()

    End Sub

End Class
