Imports System.Windows.Forms
Imports GarvoTor
Imports GarvoTor.Plugin_VELRATEC

''' <summary>
''' The plug-in's pages of frequencies, identities, customer, modem, modulation, power-on, serial
''' port and module, opened from MdiFrm's tree behind the activation check as PluginFinestra says:
''' each shows the configuration cf, its handlers store the user's edit into cf, and after Save the
''' page opened on the reopened file shows it; plus the rules the pages rest on.
''' </summary>
<Collection("Plug-in 003")>
Public Class PluginPagesParamTests
    Inherits PluginFinestra

    <Fact>
    Public Sub Page10_ShiftFrequencyTypedInTheGridGoesIntoItsTableAndComesBack()
        Avvia()
        Dim p As FrmFreqParticolari = Apri(Of FrmFreqParticolari)(10)
        Assert.Equal("445450000", CStr(p.DTFreqPart.Rows(0)(3)))
        ' A short entry is read as the leading digits of the band's nine.
        ScriviCella(p.TblFreqPart, 3, 3, "4301")
        Assert.Equal(430100000L, CLng(cf.FreqShift.uhf(3)))
        Assert.Equal(0L, CLng(cf.FreqPLL1.uhf(3)))
        Assert.Empty(messaggi)
        Assert.Equal("430100000", CStr(Riapri(Of FrmFreqParticolari)(10).DTFreqPart.Rows(3)(3)))
    End Sub

    <Fact>
    Public Sub Page11_PLL1FrequencyGoesIntoThePLL1Table()
        Avvia()
        Dim p As FrmFreqParticolari = Apri(Of FrmFreqParticolari)(11)
        Assert.Equal("PLL1 change frequencies", p.TblFreqPart.CaptionText)
        ScriviCella(p.TblFreqPart, 5, 2, "15", Keys.Enter)
        Assert.Equal(150000000L, CLng(cf.FreqPLL1.vhf_high(5)))
        Assert.Equal(0L, CLng(cf.FreqShift.vhf_high(5)))
    End Sub

    ''' <summary>
    ''' A frequency is padded to the band's digits and rounded down to a multiple of 6250 Hz with a
    ''' warning; one outside its band or not a number leaves the slot as it was.
    ''' </summary>
    <Fact>
    Public Sub FrmFreqParticolari_RoundsTo6250HzAndKeepsTheSlotOnAFrequencyOutsideItsBand()
        Avvia()
        Dim p As FrmFreqParticolari = Apri(Of FrmFreqParticolari)(10)
        ScriviCella(p.TblFreqPart, 2, 1, "1456", Keys.Tab)
        Assert.Equal(14556250L, CLng(cf.FreqShift.vhf_low(2)))
        Assert.Equal({"The frequency is not a multiple of 6250 Hz: it is rounded down."}, messaggi)
        ScriviCella(p.TblFreqPart, 2, 1, "12a")
        ScriviCella(p.TblFreqPart, 2, 2, "99")
        Assert.Equal(0L, CLng(cf.FreqShift.vhf_high(2)))
        Assert.Equal(14556250L, CLng(cf.FreqShift.vhf_low(2)))
        Assert.Equal("0", CStr(p.DTFreqPart.Rows(2)(2)))
        Assert.Equal("Minimum   100.00625 MHz", p.LblLimiteMin.Text)
    End Sub

    <Fact>
    Public Sub Page13_LetterTypedInTheIdentityGridGoesIntoItsRowAndComesBack()
        Avvia()
        Dim p As FrmIDUT = Apri(Of FrmIDUT)(13)
        p.TblIDUT.CurrentCell = New DataGridCell(2, 3)
        Evento(p.TblIDUT, "OnKeyPress", New KeyPressEventArgs("b"c))
        Assert.Equal(Chr(12), Mid(cf.parametri.q, 3, 1))
        Assert.Equal(New DataGridCell(2, 4), p.TblIDUT.CurrentCell)
        Assert.Equal("B", CStr(Riapri(Of FrmIDUT)(13).DTIDUT.Rows(2)(3)))
    End Sub

    ''' <summary>Only 0-9 and A-F are identity letters; Delete, Backspace and Space clear the cell.</summary>
    <Fact>
    Public Sub FrmIDUT_TakesHexDigitsOnlyAndDeleteClears()
        Avvia()
        Dim p As FrmIDUT = Apri(Of FrmIDUT)(13)
        p.TblIDUT.CurrentCell = New DataGridCell(7, 8)
        Evento(p.TblIDUT, "OnKeyPress", New KeyPressEventArgs("g"c))
        Assert.Equal(Chr(0), Mid(cf.parametri.w, 8, 1))
        Evento(p.TblIDUT, "OnKeyPress", New KeyPressEventArgs("0"c))
        Assert.Equal(Chr(10), Mid(cf.parametri.w, 8, 1))
        Assert.Equal("0", CStr(p.DTIDUT.Rows(7)(8)))
        p.TblIDUT.CurrentCell = New DataGridCell(7, 8)
        Evento(p.TblIDUT, "OnKeyUp", New KeyEventArgs(Keys.Delete))
        Assert.Equal(Chr(0), Mid(cf.parametri.w, 8, 1))
        Assert.Equal(" ", CStr(p.DTIDUT.Rows(7)(8)))
    End Sub

    ''' <summary>The ADHOC code keeps its digits as typed, leading zeros too (super-user only).</summary>
    <Fact>
    Public Sub Page14_CustomerHeadingAndADHOCCodeGoIntoTheConfigurationAndComeBack()
        Avvia()
        ModPlugFirmVeicolare.Superutente = 1
        Dim p As FrmInfoCliente = Apri(Of FrmInfoCliente)(14)
        Assert.True(p.TxTCodADHOC.Visible)
        p.TxtIntest.Text = "ROSSI TRASPORTI"
        p.TxTCodADHOC.Text = "00a4512"
        Assert.Equal("ROSSI TRASPORTI", cf.parametri.cliente_s)
        Assert.Equal("004512", cf.parametri.codice_adhoc)
        p = Riapri(Of FrmInfoCliente)(14)
        Assert.Equal("004512", p.TxTCodADHOC.Text)
        Assert.Equal("ROSSI TRASPORTI", p.TxtIntest.Text)
    End Sub

    <Fact>
    Public Sub Page16_CountryCodeChosenGoesIntoTheConfigurationAndComesBack()
        Avvia()
        Dim p As FrmModemSet = Apri(Of FrmModemSet)(16)
        p.CmbCountryCode.SelectedIndex = 5
        Assert.Equal(5, CInt(cf.parametri.country_code.Value))
        Assert.Equal("Country 5", Riapri(Of FrmModemSet)(16).CmbCountryCode.Text)
    End Sub

    ''' <summary>
    ''' The switch to the transparent modem asks first: No keeps ETSI; Yes sends packets
    ''' spontaneously and sets a GPS string closing of the data port back to Time. In transparent
    ''' mode the pre-emission stops at 60000 ms and Enter cuts the data off time to tens.
    ''' </summary>
    <Fact>
    Public Sub FrmModemSet_TransparentModemAsksAndResetsTheGPSClosing()
        Avvia()
        cf.parametri.tipo_chiusura_pacchetto.Value = 5
        Dim p As FrmModemSet = Apri(Of FrmModemSet)(16)
        Risposta = DialogResult.Cancel
        p.OptWdata.Checked = True
        Assert.True(p.OptEtsi.Checked)
        Assert.Equal(0, CInt(cf.parametri.modem_etsi_o_trasp.Value))
        Risposta = DialogResult.OK
        p.OptWdata.Checked = True
        Assert.Equal(1, CInt(cf.parametri.modem_etsi_o_trasp.Value))
        Assert.Equal(1, CInt(cf.parametri.invio_pacchetto_modem.Value))
        Assert.Equal(0, CInt(cf.parametri.tipo_chiusura_pacchetto.Value))
        Assert.Equal(3, messaggi.Count)
        p.TxtPreem.Text = "70000"
        Assert.Equal(60000, CInt(cf.parametri.tras_preemissione.value))
        p.TxtTDatiOff.Text = "1237"
        Evento(p.TxtTDatiOff, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.Equal(1230, CInt(cf.parametri.tempo_max_dati_off.value))
    End Sub

    ''' <summary>Six-digit addressing lets the codes be hexadecimal; the others force decimal.</summary>
    <Fact>
    Public Sub FrmModemSet_AddressingOtherThanSixDigitsForcesDecimal()
        Avvia()
        cf.parametri.etsi_tipo_indirizzamento.Value = 2
        cf.parametri.etsi_dec_o_hex.Value = 1
        Dim p As FrmModemSet = Apri(Of FrmModemSet)(16)
        Assert.True(p.OptHEX.Checked)
        p.CmbTipoIndy.SelectedIndex = 1
        Assert.Equal(1, CInt(cf.parametri.etsi_tipo_indirizzamento.Value))
        Assert.Equal(0, CInt(cf.parametri.etsi_dec_o_hex.Value))
        Assert.True(p.OptDEC.Checked)
        Assert.Empty(messaggi)
    End Sub

    ''' <summary>The encoder deviation is kept in Hz, a hundred a step of its list.</summary>
    <Fact>
    Public Sub Page19_DeviationAndSensitivityChosenGoIntoTheConfigurationAndComeBack()
        Avvia()
        Dim p As FrmParamMod = Apri(Of FrmParamMod)(19)
        p.CmbEncAnal.SelectedIndex = 25
        p.CmbTab.SelectedIndex = 3
        Assert.Equal(2500, CInt(cf.parametri.deviazione_encoder.value))
        Assert.Equal(3, CInt(cf.parametri.sensibilita.Value))
        p = Riapri(Of FrmParamMod)(19)
        Assert.Equal(25, p.CmbEncAnal.SelectedIndex)
        Assert.Equal(3, p.CmbTab.SelectedIndex)
    End Sub

    <Fact>
    Public Sub Page20_PowerOnFlagAndStartChannelGoIntoTheConfigurationAndComeBack()
        Avvia()
        Dim p As FrmPowerOn = Apri(Of FrmPowerOn)(20)
        p.LstPowerOn.SetItemChecked(2, True)
        Evento(p.LstPowerOn, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        p.CmbCanPartS.SelectedIndex = 0
        p.CmbCanPartP.SelectedIndex = 9
        p.TxtPassword.Text = "AB12"
        Assert.Equal(1, CInt(cf.parametri.alarm_out.Value))
        Assert.Equal(9, CInt(cf.parametri.canale_di_partenza_default.Value))
        Assert.Equal("AB12", cf.parametri.Password)
        p = Riapri(Of FrmPowerOn)(20)
        Assert.True(p.LstPowerOn.GetItemChecked(2))
        Assert.Equal("10", p.CmbCanPartP.Text)
        Assert.Equal("AB12", p.TxtPassword.Text)
        Assert.Same(p, Apri(Of FrmPowerOn)(20))
        Assert.DoesNotContain(messaggi, Function(m) m.StartsWith("Error"))
    End Sub

    ''' <summary>
    ''' A start option on "Previous" shows its first power-on value, another hides it; a new LCD
    ''' contrast is asked for and No puts the old one back.
    ''' </summary>
    <Fact>
    Public Sub FrmPowerOn_PreviousShowsTheFirstPowerOnValueAndTheContrastIsAsked()
        Avvia()
        Dim p As FrmPowerOn = Apri(Of FrmPowerOn)(20)
        p.SSTab1.SelectedIndex = 1
        Evento(p.SSTab1, "OnClick", EventArgs.Empty)
        p.CmbSquelchS.SelectedIndex = 2
        Assert.Equal(2, CInt(cf.parametri.livello_squelch.Value))
        Assert.False(p.CmbSquelchP.Visible)
        p.CmbSquelchS.SelectedIndex = 0
        Assert.True(p.CmbSquelchP.Visible)
        Risposta = DialogResult.Cancel
        p.CmbContrLCD.SelectedIndex = 7
        Assert.Equal(0, CInt(cf.parametri.contrasto_lcd.Value))
        Assert.Equal(0, p.CmbContrLCD.SelectedIndex)
        Risposta = DialogResult.OK
        p.CmbContrLCD.SelectedIndex = 7
        Assert.Equal(7, CInt(cf.parametri.contrasto_lcd.Value))
        Assert.Equal({"Change the LCD contrast?", "Change the LCD contrast?"}, messaggi)
    End Sub

    <Fact>
    Public Sub Page22_BitRateChosenGoesIntoTheConfigurationAndComesBack()
        Avvia()
        Dim p As FrmSetCom = Apri(Of FrmSetCom)(22)
        p.CmbBitRate.SelectedIndex = 2
        Assert.Equal(4800, CInt(cf.parametri.ser_bit_rate.value))
        Assert.Equal("4800", Riapri(Of FrmSetCom)(22).CmbBitRate.Text)
    End Sub

    ''' <summary>
    ''' Stop bits follow data bits and parity: 7 bits take 2 stop bits without parity and 1 with
    ''' it, 8 bits with parity take 1, and only 8 bits without parity leave the choice free. A high
    ''' filter of 128 or more forces 8 data bits.
    ''' </summary>
    <Fact>
    Public Sub FrmSetCom_StopBitsFollowDataBitsAndParity()
        Avvia()
        Dim p As FrmSetCom = Apri(Of FrmSetCom)(22)
        p.CmbHigh.SelectedIndex = 100
        p.CmbBitDati.SelectedIndex = 0
        Assert.Equal(2, CInt(cf.parametri.ser_bit_stop.Value))
        p.CmbPar.SelectedIndex = 1
        Assert.Equal(1, CInt(cf.parametri.ser_bit_stop.Value))
        p.CmbBitDati.SelectedIndex = 1
        Assert.Equal(8, CInt(cf.parametri.ser_bit_dati.Value))
        Assert.Equal(1, CInt(cf.parametri.ser_bit_stop.Value))
        Assert.Equal("1", p.CmbStop.Text)
        Assert.False(p.CmbStop.Enabled)
        p.CmbPar.SelectedIndex = 0
        Assert.True(p.CmbStop.Enabled)
        p.CmbStop.SelectedIndex = 1
        Assert.Equal(2, CInt(cf.parametri.ser_bit_stop.Value))
        p.CmbBitDati.SelectedIndex = 0
        p.CmbHigh.SelectedIndex = 200
        Assert.Equal(8, CInt(cf.parametri.ser_bit_dati.Value))
        Assert.False(p.CmbBitDati.Enabled)
        Assert.Empty(messaggi)
    End Sub

    ''' <summary>
    ''' Linking the GPS port asks, copies its settings onto the data port and shows the GPS tab;
    ''' the GPS string closing turns the link off; the tabs show their own frames.
    ''' </summary>
    <Fact>
    Public Sub FrmSetCom_LinkCopiesTheGPSPortAndTheGPSClosingTurnsItOff()
        Avvia()
        Dim p As FrmSetCom = Apri(Of FrmSetCom)(22)
        p.CmbBitRateGPS.SelectedIndex = 1
        p.CmbLink.SelectedIndex = 1
        Assert.Equal(1, CInt(cf.parametri.link_sergps_serdati.Value))
        Assert.Equal(2400, CInt(cf.parametri.ser_bit_rate.value))
        Assert.Equal(1, p.SSTab1.SelectedIndex)
        Evento(p.SSTab1, "OnClick", EventArgs.Empty)
        Assert.True(p.Frame3.Visible)
        p.SSTab1.SelectedIndex = 0
        Evento(p.SSTab1, "OnClick", EventArgs.Empty)
        Assert.True(p.Frame2.Visible)
        Assert.False(p.CmbBitRate.Enabled)
        p.CmbLink.SelectedIndex = 0
        p.CmbChiPacc.SelectedIndex = 5
        Assert.Equal(5, CInt(cf.parametri.tipo_chiusura_pacchetto.Value))
        Assert.Equal(0, CInt(cf.parametri.link_sergps_serdati.Value))
        Assert.False(p.CmbLink.Enabled)
        Assert.True(p.TxtGPS.Enabled)
        Assert.Equal({"Link the GPS to the data port?", "With GPS string closing the data port sends the GPS string: the link to the GPS port is turned off."}, messaggi)
    End Sub

    <Fact>
    Public Sub Page29_DescriptionTypedGoesIntoTheModuleAndComesBack()
        Avvia()
        Dim p As FrmParamCassetto = Apri(Of FrmParamCassetto)(29)
        Assert.Equal("WWSTDY07", p.TxtNomeFirm.Text)
        p.Rtb1.Text = "Van 12, north depot"
        Assert.Contains("Van 12, north depot", cf.ParCass.DescrizioneCompleta)
        p = Riapri(Of FrmParamCassetto)(29)
        Assert.Equal("Van 12, north depot", p.Rtb1.Text.TrimEnd())
        Assert.Equal("pagine", p.TxtNomeCass.Text)
    End Sub
End Class
