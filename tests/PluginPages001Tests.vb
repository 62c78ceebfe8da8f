Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' Part 001's pages of stored SMS texts, vehicle plates and states, opened from MdiFrm's tree behind
''' the activation check as PluginFinestra says: the text typed in a cell goes into the
''' configuration cf, and after Save the page opened on the reopened file shows it; plus the rules
''' their data rests on.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginPages001Tests
    Inherits PluginFinestra

    <Fact>
    Public Sub Page41_SMSTextTypedGoesIntoTheConfigurationAndComesBack()
        Avvia()
        Dim p As FrmSMS = Apri(Of FrmSMS)(41)
        Assert.Equal("Stored SMS texts", p.TblSMS.CaptionText)
        Assert.Equal("15", CStr(p.DTSMS.Rows(14)(0)))
        ScriviCella(p.TblSMS, 3, 1, "Back at base")
        Assert.Equal("Back at base", cf.messaggiSMS.SMS(3))
        Assert.Equal("Back at base", CStr(Riapri(Of FrmSMS)(41).DTSMS.Rows(3)(1)))
    End Sub

    ''' <summary>Codes and names are kept in capitals.</summary>
    <Fact>
    Public Sub Page42_VehicleCodeAndNameGoIntoTheConfigurationAndComeBack()
        Avvia()
        Dim p As FrmTarga = Apri(Of FrmTarga)(42)
        Assert.Equal("VEHICLE 3", CStr(p.DTTarga.Rows(2)(1)))
        ScriviCella(p.TabTarga, 2, 0, "t", Keys.Enter)
        ScriviCella(p.TabTarga, 2, 1, "tanker")
        Assert.Equal("T", cf.Targa.CodiceMezzi(2))
        Assert.Equal("TANKER", cf.Targa.ListaMezzi(2))
        p = Riapri(Of FrmTarga)(42)
        Assert.Equal("T", CStr(p.DTTarga.Rows(2)(0)))
        Assert.Equal("TANKER", CStr(p.DTTarga.Rows(2)(1)))
    End Sub

    ''' <summary>The page holds its descriptions itself: no part of the configuration takes them.</summary>
    <Fact>
    Public Sub Page43_StateDescriptionTypedGoesIntoItsRowInCapitals()
        Avvia()
        Dim p As FrmStati = Apri(Of FrmStati)(43)
        Assert.Equal("07", CStr(p.DTStati.Rows(7)(0)))
        ScriviCella(p.TblStati, 7, 1, "on patrol")
        Assert.Equal("ON PATROL", CStr(p.DTStati.Rows(7)(1)))
    End Sub

    ''' <summary>A file saved before the texts and plates had their tables opens with their defaults.</summary>
    <Fact>
    Public Sub AFileWithoutSMSAndPlateTablesOpensWithTheirDefaults()
        Avvia()
        Dim f As String = FileWard("VECCHIO")
        Dim ds As New DataSet
        Assert.True(ClsConf.ApriDB(f, ds))
        For Each t As DataTable In ds.Tables.Cast(Of DataTable).Where(Function(x) x.TableName.EndsWith("_SMS") Or x.TableName.EndsWith("_Targa")).ToList()
            ds.Tables.Remove(t)
        Next
        Assert.Equal(20, ds.Tables.Count)
        ClsConf.SalvaDb(f, ds)
        cf.messaggiSMS.SMS(0) = "CAMBIATO"
        azioni.Enqueue(Scegli(MdiFrmPrinc.OpenFileDialog1, f))
        MdiFrmPrinc.MnuOpen.PerformClick()
        Assert.Equal("VECCHIO", cf.ParCass.nomecassetto)
        Assert.Equal("", cf.messaggiSMS.SMS(0))
        Assert.Equal("VEHICLE 1", cf.Targa.ListaMezzi(0))
    End Sub

    ''' <summary>A firmware whose map lacks the plates' tags keeps its image as it was.</summary>
    <Fact>
    Public Sub StrTarga_WritesNothingWhereTheMapLacksItsTags()
        Dim cartella As String = TestDir.Nuova()
        File.WriteAllText(Path.Combine(cartella, "f.map"), "00000000 00000020 .rodata altro" & vbLf)
        File.WriteAllText(Path.Combine(cartella, "f.s19"), "S325" & New String("0"c, 72) & "DA" & vbLf)
        Dim ms As New MapSrec
        Assert.True(ms.ApriMapSrec(Path.Combine(cartella, "f.map"), Path.Combine(cartella, "f.s19")))
        Dim targa As New StrTarga
        targa.inizializza()
        targa.WriteReadSrecord(ms, True)
        Dim letto As String = ""
        ms.srec.LeggiStringSrec(letto, 0, 32)
        Assert.Equal(New String(Chr(0), 32), letto)
    End Sub
End Class
