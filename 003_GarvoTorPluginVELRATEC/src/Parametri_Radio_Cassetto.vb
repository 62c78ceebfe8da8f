''' <summary>
''' Holds the whole configuration of one radio module and moves it between three places: built-in
''' defaults, an S-record memory map and a DataSet. inizializza builds every part from scratch with
''' fixed counts. LeggiEScriviCassettoinSrecord walks the parts in a fixed order in either
''' direction, and SalvaLeggiDBCassetto does the same against tables named from ParCass.ID, keeping
''' one row per module in an "Indice" table. Each collection is 1-based and keyed by its position as
''' a string, and most per-collection work is done by calling a method on item 1 and passing it the
''' whole collection. Compatibilita and CompatibilitaLettura forward to each part's own
''' compatibility routine.
''' </summary>
Public Class Parametri_Radio_Cassetto


    ''' <summary>
    ''' Common module data; its ID is the key of the module's row in "Indice" and the middle of
    ''' every DataSet table name this class uses.
    ''' </summary>
    Public ParCass As ClsParametriModulo
    Public parametri As StrSingle
    ''' <summary>
    ''' 128 channel entries, keyed "1" to "128"; the S-record transfer always moves all of them.
    ''' </summary>
    Public Canali As Microsoft.VisualBasic.Collection
    Public Eventi As Microsoft.VisualBasic.Collection
    Public AbilitaDisabilitaAss As Collection
    Public visualizzazioni As StrVisu
    Public enc_analogici As Microsoft.VisualBasic.Collection
    Public dec_analogici As Microsoft.VisualBasic.Collection
    Public enc_etsi As Microsoft.VisualBasic.Collection
    Public dec_etsi As Microsoft.VisualBasic.Collection
    Public MenuImpost As StrMenu
    Public MsgOperativi As StrMsgOp
    ''' <summary>
    ''' Encoder and decoder sub-tone tables share one type and are sized 20 each; the S-record
    ''' symbol used ("vett_sub_tx" or "vett_sub_rx") is what tells them apart.
    ''' </summary>
    Public SubtoniEncoder, SubtoniDecoder As StrSubtoni
    Public Suoni As Microsoft.VisualBasic.Collection
    Public ToneSet As Microsoft.VisualBasic.Collection
    Public suoni_sistema As Collection
    Public Timer As StrTimer
    ''' <summary>
    ''' Both special-frequency tables hold 50 entries and are mapped to the S-record symbols
    ''' "freq_particolare" and "cambio_pll1".
    ''' </summary>
    Public FreqShift As StrFreqParticolari
    Public FreqPLL1 As StrFreqParticolari
    Public messaggiSMS As StrSMS
    Public Targa As StrTarga

    'CREA I PARAMETRI DI DEFAULT DEL CASSETTO
    Public Sub inizializza()
        ' Replaces every member with a fresh default object, so whatever was loaded before is
        ' discarded. If a step throws, the Catch reports it and returns, and the members after
        ' that step keep their earlier objects, or Nothing on a first call.
        Try
            'Crea i parametri comuni
            ParCass = New ClsParametriModulo()
            ParCass.inizializza()
            parametri = New StrSingle
            'Inizializza i canali(1...128)
            Canali = New Microsoft.VisualBasic.Collection
            ' Keys are CStr(W), but the Long argument of Item is taken as a 1-based position. Both
            ' ways of lookup give the same entry only because the loop adds them in order starting
            ' at 1.
            For W As Long = 1 To 128
                Canali.Add(New StrCh, CStr(W))
            Next

            Eventi = New Collection
            For W As Long = 1 To 180 'Aggiungio 20 spazi per memorizzare uno spazio extra (in cui ci posso mettere i suoni)

                Eventi.Add(New StrEventi, CStr(W))
                ' Each event gets NumAzMax action slots and then default associations that depend
                ' on its own number W. Item returns Object, so these calls are resolved late, at
                ' run time.
                Eventi.Item(W).inizializza(RadioStrutture.ConstEventiAz.NumAzMax)
                Eventi.Item(W).InizializzaAssociazioniDefault(W)
            Next
            'Inizializzo le abilitazioni e le disabiitazioni
            AbilitaDisabilitaAss = New Collection

            For W As Long = 1 To 20
                AbilitaDisabilitaAss.Add(New StrAb, CStr(W))
                ' 20 enable/disable blocks, each sized by NumAssAbilitAbilDisabil.
                AbilitaDisabilitaAss.Item(W).inizializza(RadioStrutture.ConstCondizioni.NumAssAbilitAbilDisabil)
            Next
            'Inizializzo l'encoder analogico(1...18)
            enc_analogici = New Microsoft.VisualBasic.Collection
            For W As Long = 1 To 18
                enc_analogici.Add(New StrEncAnalog, CStr(W))
                enc_analogici.Item(W).inizializza(RadioStrutture.ConstEncAnalog.NumNoteMax)
            Next
            'Inizializzo i decoder analogici(1...16)
            dec_analogici = New Collection
            For W As Long = 1 To 16
                dec_analogici.Add(New StrDecAnalog, CStr(W))
                dec_analogici.Item(W).inizializza(RadioStrutture.ConstDecAnalog.NumNoteMax)
            Next
            'Inizializzo gli encoder ETSI(1...14)(memorizzariano numeri telefonici fino a 20 cifre)
            enc_etsi = New Microsoft.VisualBasic.Collection
            For W As Long = 1 To 14
                enc_etsi.Add(New StrEncEtsi, CStr(W))
                ' parametri must already exist at this point, which is why it is created near the
                ' top and before both ETSI loops.
                enc_etsi.Item(W).inizializza(RadioStrutture.ConstEncEtsi.NumCifreMax, parametri) 'passo parametri perchè devo assegna il valore di default al numero del mittente
            Next
            'Inizializzo i decoder ETSI(1...12)(memorizzariano numeri telefonici fino a 20 cifre)
            dec_etsi = New Collection
            For W As Long = 1 To 12

                dec_etsi.Add(New StrDecEtsi, CStr(W))
                dec_etsi.Item(W).inizializza(RadioStrutture.ConstDecEtsi.NumCifreMax, parametri) 'passo parametri perchè devo assegna il valore di default al numero del mittente

            Next
            'Inizializzo le Visualizzazioni
            visualizzazioni = New StrVisu
            visualizzazioni.inizializza(15)
            'Inizializzo la struttura relativa ai subtoni
            SubtoniEncoder = New StrSubtoni
            SubtoniEncoder.inizializza(20)
            SubtoniDecoder = New StrSubtoni
            SubtoniDecoder.inizializza(20)
            'Inizializzo i suoni di sistema al valore standard (4 suoni di sistema che bisogna lasciare liberi)
            suoni_sistema = New Collection
            For W As Long = 1 To 4
                suoni_sistema.Add(New StrSuoni, CStr(W))
            Next
            'Inizializzo i suoni(1...12)
            Suoni = New Microsoft.VisualBasic.Collection
            For W As Long = 1 To 12
                Suoni.Add(New StrSuoni, CStr(W))
                ' Each sound is initialised with its own 1-based number.
                Suoni.Item(W).inizializza((W))
            Next
            'Inizializzo i toneset(1...3)
            ToneSet = New Microsoft.VisualBasic.Collection
            For W As Long = 1 To 3
                ToneSet.Add(New StrToneSet, CStr(W))
                ' W only runs from 1 to 3, so the three standard sets fill the three slots in that
                ' fixed order. The Else branch would run only if the bound were raised: for W = 4
                ' it would name the set "CUSTOM 2".
                If W = 1 Then
                    ToneSet.Item(W).InizializzaCCIR()
                ElseIf W = 2 Then
                    ToneSet.Item(W).InizializzaZVEI1()
                ElseIf W = 3 Then
                    ToneSet.Item(W).InizializzaZVEI2()
                Else
                    ToneSet.Item(W).InizializzaCUSTOM("CUSTOM " & CStr(W - 2))
                End If
            Next
            'Inizializzo i menu di uso comune ad AIRTID
            MenuImpost = New StrMenu
            MenuImpost.inizializza(10)

            Timer = New StrTimer()
            Timer.inizializza()

            'Inizializzo la struttura relativa ai messaggi operativi
            MsgOperativi = New StrMsgOp
            MsgOperativi.Clearall()
            ' Clearall empties the structure before 107 operative messages are loaded from
            ' FrmSpec.dat in the current firmware folder, in the language held by lingua. The path
            ' is a plain concatenation, so DirFirmwareCorrente has to end with a separator
            ' already.
            MsgOperativi.inizializza(107, DirFirmwareCorrente & "FrmSpec.dat", lingua)

            'Inizializzo la struttura a frequenze particolari
            FreqShift = New StrFreqParticolari
            FreqShift.Clearall()
            FreqShift.inizializza(50)
            FreqPLL1 = New StrFreqParticolari
            FreqPLL1.Clearall()
            FreqPLL1.inizializza(50)

            messaggiSMS = New StrSMS
            messaggiSMS.inizializza(15)
            Targa = New StrTarga
            Targa.inizializza()

            ' Runs last, once every member exists.
            CompatibilitaGenerica()


        Catch
            ControllaErrori("Sub inizializza of Class Parametri_Radio_Cassetto")
        End Try


    End Sub
    'Gestisce le compatibilita nelle versioni di firmware successive
    Public Function Compatibilita(ByVal ProprietaCassetto As ClsListaCassetti) As Boolean
        ' Forwards the module description to each part so that each can adapt itself, and only
        ' then decides the result by firmware name. With stored "XY07" and current "XY09", the
        ' prefixes "XY" match and 7 < 9, so it returns False; "XY09" or "XY10" returns True, and a
        ' different prefix returns False. If anything throws, ControllaErrori runs and the
        ' function ends without Return, which yields False.
        Try

            Me.ParCass.CompatibilitaClasse(ProprietaCassetto)
            Me.parametri.CompatibilitaClasse(ProprietaCassetto)
            For W As Long = 0 To (Me.Canali.Count - 1)
                Me.Canali.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next

            For W As Long = 0 To (Me.Eventi.Count - 1)
                Me.Eventi.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            For W As Long = 0 To (Me.AbilitaDisabilitaAss.Count - 1)
                Me.AbilitaDisabilitaAss.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            For W As Long = 0 To (Me.enc_analogici.Count - 1)
                Me.enc_analogici.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            For W As Long = 0 To (Me.dec_analogici.Count - 1)
                Me.dec_analogici.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            For W As Long = 0 To (Me.enc_etsi.Count - 1)
                Me.enc_etsi.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            For W As Long = 0 To (Me.dec_etsi.Count - 1)
                Me.dec_etsi.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next

            For W As Long = 0 To (Me.Suoni.Count - 1)
                Me.Suoni.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            For W As Long = 0 To (Me.ToneSet.Count - 1)
                Me.ToneSet.Item(W + 1).CompatibilitaClasse(ProprietaCassetto)
            Next
            Me.visualizzazioni.CompatibilitaClasse(ProprietaCassetto)
            Me.SubtoniEncoder.CompatibilitaClasse(ProprietaCassetto)
            Me.SubtoniDecoder.CompatibilitaClasse(ProprietaCassetto)
            Me.Timer.CompatibilitaClasse(ProprietaCassetto)
            Me.MsgOperativi.CompatibilitaClasse(ProprietaCassetto)

            Me.FreqShift.CompatibilitaClasse(ProprietaCassetto)
            Me.FreqPLL1.CompatibilitaClasse(ProprietaCassetto)

            Me.CompatibilitaGenerica()
            'modifica del 13/01
            If Mid(ProprietaCassetto.Firmware, 1, Len(ProprietaCassetto.Firmware) - 2) = Mid(Nomefirmware, 1, Len(Nomefirmware) - 2) Then
                If CLng(Right(ProprietaCassetto.Firmware, 2)) < CLng(Right(Nomefirmware, 2)) Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If

        Catch
            ControllaErrori("Function Compatibilita of Class Parametri_Radio_Cassetto")
        End Try
    End Function
    'Aggiunge dei controlli sulla parte di codice dedicata alla compatibilitas
    Public Sub CompatibilitaGenerica()

    End Sub

    Public Sub CompatibilitaLettura()
        ' Visits the same parts as Compatibilita without the module description, except that
        ' ToneSet comes before Suoni here.
        Try
            Me.ParCass.CompatibilitaLettura()
            Me.parametri.CompatibilitaLettura()
            For W As Long = 0 To (Me.Canali.Count - 1)
                Me.Canali.Item(W + 1).CompatibilitaLettura()
            Next

            For W As Long = 0 To (Me.Eventi.Count - 1)
                Me.Eventi.Item(W + 1).CompatibilitaLettura()
            Next
            For W As Long = 0 To (Me.AbilitaDisabilitaAss.Count - 1)
                Me.AbilitaDisabilitaAss.Item(W + 1).CompatibilitaLettura()
            Next
            For W As Long = 0 To (Me.enc_analogici.Count - 1)
                Me.enc_analogici.Item(W + 1).CompatibilitaLettura()
            Next
            For W As Long = 0 To (Me.dec_analogici.Count - 1)
                Me.dec_analogici.Item(W + 1).CompatibilitaLettura()
            Next
            For W As Long = 0 To (Me.enc_etsi.Count - 1)
                Me.enc_etsi.Item(W + 1).CompatibilitaLettura()
            Next
            For W As Long = 0 To (Me.dec_etsi.Count - 1)
                Me.dec_etsi.Item(W + 1).CompatibilitaLettura()
            Next

            For W As Long = 0 To (Me.ToneSet.Count - 1)
                Me.ToneSet.Item(W + 1).CompatibilitaLettura()
            Next
            For W As Long = 0 To (Me.Suoni.Count - 1)
                Me.Suoni.Item(W + 1).CompatibilitaLettura()
            Next
            Me.visualizzazioni.CompatibilitaLettura()
            Me.SubtoniEncoder.CompatibilitaLettura()
            Me.SubtoniDecoder.CompatibilitaLettura()
            Me.Timer.CompatibilitaLettura()
            Me.MsgOperativi.CompatibilitaLettura()
            Me.FreqShift.CompatibilitaLettura()
            Me.FreqPLL1.CompatibilitaLettura()


        Catch
            ControllaErrori("Sub CompatibilitaLettura of Class Parametri_Radio_Cassetto")
        End Try
    End Sub

    Public Function ControlloCompletoConfigurazione(ByRef strutt As Parametri_Radio_Cassetto, ByRef ListaErrori As ClsError) As Boolean
        ' Every part is checked even after one fails, so ListaErrori gathers all problems in one
        ' pass. Each check runs on item 1 of its collection and receives strutt, through which it
        ' can reach the whole structure. An exception gives False.
        Dim Controllo As Boolean = True
        Try
            If Canali.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If Eventi.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If AbilitaDisabilitaAss.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If enc_analogici.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If dec_analogici.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If enc_etsi.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If dec_etsi.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            If ToneSet.Item(1).ControllaValidita(ListaErrori, strutt) = False Then Controllo = False

            If parametri.ControllaValidita(ListaErrori, strutt) = False Then Controllo = False
            Return Controllo
        Catch
            ControllaErrori("Function ControlloCompletoConfigurazione of Class Parametri_Radio_Cassetto")
            Return False
        End Try
    End Function

    Public Sub LeggiEScriviCassettoinSrecord(ByRef SrecdaScaricare As MapSrec, ByVal SelectWrite As Boolean)
        ' SelectWrite = False reads from the map. In that case the module is first reset to
        ' defaults, so anything the map does not overwrite keeps its default value. Parts are
        ' moved in a fixed order; the existing notes explain why channels and sounds come where
        ' they do.
        Try

            If SelectWrite = False Then

                Me.inizializza()


            End If
            Me.parametri.WriteReadSrecord(SrecdaScaricare, RadioStrutture.cf, SelectWrite)
            Me.Timer.WriteReadSrecord(SrecdaScaricare, SelectWrite)

            Me.visualizzazioni.WriteReadSrecord(SrecdaScaricare, SelectWrite)

            Me.MsgOperativi.WriteReadSrecord(SrecdaScaricare, SelectWrite)
            Me.SubtoniEncoder.WriteReadSrecord(SrecdaScaricare, "vett_sub_tx", SelectWrite)
            Me.SubtoniDecoder.WriteReadSrecord(SrecdaScaricare, "vett_sub_rx", SelectWrite)
            ' Item 1 receives the whole collection and handles every element, the same pattern
            ' used for the other collection-based parts below.
            Me.Eventi.Item(1).WriteReadSrecord(SrecdaScaricare, Me.Eventi, SelectWrite)
            Me.AbilitaDisabilitaAss.Item(1).WriteReadSrecord(SrecdaScaricare, Me.AbilitaDisabilitaAss, SelectWrite)

            Me.ToneSet.Item(1).WriteReadSrecord(SrecdaScaricare, Me.ToneSet, SelectWrite)
            'La lettura dei canali deve stare qui, 
            'poichè il numero massimo di canali di cui 
            'dispone la radio dipende dalle frequenze particolari e dal PLL1
            'Leggo sempre tutti e 128 canali
            Me.Canali.Item(1).WriteReadSrecord(SrecdaScaricare, RadioStrutture.cf, SelectWrite)


            'Scrivo tutti i decoder etsi anche quelli che non sono implementati
            'Come descritto sulla documentazione di AIRTIDRT
            Me.dec_etsi.Item(1).WriteReadSrecord(SrecdaScaricare, Me.dec_etsi, RadioStrutture.cf, SelectWrite)
            Me.enc_etsi.Item(1).WriteReadSrecord(SrecdaScaricare, Me.enc_etsi, RadioStrutture.cf, SelectWrite)
            Me.dec_analogici.Item(1).WriteReadSrecord(SrecdaScaricare, Me.dec_analogici, RadioStrutture.cf, SelectWrite)
            Me.enc_analogici.Item(1).WriteReadSrecord(SrecdaScaricare, Me.enc_analogici, RadioStrutture.cf, SelectWrite)
            ' The symbol names select which map entries each special-frequency table is mapped to.
            Me.FreqShift.WriteReadSrecord(SrecdaScaricare, RadioStrutture.cf, "freq_particolare", SelectWrite)
            Me.FreqPLL1.WriteReadSrecord(SrecdaScaricare, RadioStrutture.cf, "cambio_pll1", SelectWrite)
            'La lettura dei toni va eseguita dopo il cambio_pll
            'La struttura dei toni dipende dalla frequenza di campionamento del plL
            Me.Suoni.Item(1).WriteReadSrecord(SrecdaScaricare, RadioStrutture.cf, SelectWrite)

            'Menu basati su messaggi
            Me.MenuImpost.WriteReadSrecord(SrecdaScaricare, _
                                           Me.MsgOperativi, _
                                          SelectWrite)
            Me.messaggiSMS.WriteReadSrecord(SrecdaScaricare, SelectWrite)
            Me.Targa.WriteReadSrecord(SrecdaScaricare, SelectWrite)
        Catch
            ControllaErrori("Sub LeggiEScriviCassettoinSrecord of Class Parametri_Radio_Cassetto")
        End Try
    End Sub

    ''' <summary>
    ''' A new module is simply a freshly initialised one with default values throughout.
    ''' </summary>
    Public Sub NuovoCassetto()
        Me.inizializza()
    End Sub

    Public Function SalvaDBCassetto(ByRef ds As DataSet) As Boolean
        'settaggio degli ID di firmware e di plugin nel xml
        Me.ParCass.SettaParametriVersioniFirmPlug()
        Return SalvaLeggiDBCassetto(ds, True)
    End Function

    Public Function LeggiDBCassetto(ByRef ds As DataSet, ByVal ID As String) As Boolean
        ' The ID has to be set before loading because SalvaLeggiDBCassetto builds every table name
        ' from ParCass.ID. Unlike the S-record read, nothing is reset to defaults here.
        Me.ParCass.ID = ID
        Return SalvaLeggiDBCassetto(ds, False)
    End Function

    Public Sub ClonaID()
        ' A new GUID gives a copied module its own table prefix and its own Indice row, so saving
        ' it does not overwrite the module it came from.
        Me.ParCass.ID = CreateGUID()
    End Sub
    Public Function VerificaCorrettezzaTabelle(ByRef ds As DataSet, ByVal IdAtt As String) As Boolean
        ' Checks, by name only, that all 19 tables for the module IdAtt exist in ds; for IdAtt
        ' "A1" the first name is "EMC_A1_ParCass". Once one name is missing, the remaining lookups
        ' are skipped and the result is False. Because it uses IdAtt instead of ParCass.ID, a
        ' module can be checked before it is loaded. An exception gives False.
        Try
            Dim prefix As String
            Dim nomecond As Boolean = True
            prefix = "EMC_" & IdAtt & "_"

            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "ParCass")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "Canali")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "Eventi")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "AbilDisabil")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "EncAn")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "DecAn")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "EncETSI")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "DecETSI")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "Visu")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "Suoni")
            End If

            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "ToneSet")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "SubtoniEnc")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "SubtoniDec")
            End If

            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "Timer")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "MenuImp")
            End If

            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "MsgOper")
            End If

            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "Single")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "FreqShift")
            End If
            If nomecond = True Then
                nomecond = RicercaTabellaDaIndice(ds, prefix & "FreqPLL1")
            End If

            If nomecond = True Then
                Return True
            Else
                Return False
            End If
        Catch
            ControllaErrori("Function VerificaCorrettezzaTabelle of Class Parametri_Radio_Cassetto")
        End Try

    End Function
    Private Function SalvaLeggiDBCassetto(ByRef ds As DataSet, ByRef salva As Boolean) As Boolean
        ' salva = True saves and False loads; the same ordered chain does both. The chain stops at
        ' the first part that returns False, and the parts after it are neither saved nor read.
        Try
            Dim prefix, nometab As String
            Dim conta As Boolean
            ' Every table of this module is named "EMC_" & ID & "_" plus a suffix, so two modules
            ' with different IDs can share one DataSet. These suffixes must match the ones checked
            ' in VerificaCorrettezzaTabelle, but SMS and Targa: a file saved before them lacks them,
            ' and their readers then keep the defaults.
            prefix = "EMC_" & ParCass.ID
            prefix = prefix & "_"
            Try

                conta = True

                nometab = ""

                If salva = True Then

                    ' On save, the module's Indice row is written before any table, and a failure
                    ' there returns at once without touching the rest.
                    conta = AggiungiTabellaAIndiceCassetti(ds:=ds, scrivi:=True)
                    If conta = False Then Return False


                End If


                ' Each part receives its full table name, the DataSet, the direction flag and, for
                ' collections, the whole collection.
                If conta = True Then conta = ParCass.SalvaLeggiParametriCassettoDB(prefix & "ParCass", ds, ParCass, salva)


                If conta = True Then conta = Me.Canali.Item(1).SalvaLeggiDBCanaliStrutt(prefix & "Canali", ds, Me.Canali, salva)


                If conta = True Then conta = Me.Eventi.Item(1).SalvaLeggiDBEventiStrutt(prefix & "Eventi", ds, Me.Eventi, salva)


                If conta = True Then conta = Me.AbilitaDisabilitaAss.Item(1).SalvaLeggiDBAbilDiasabil(prefix & "AbilDisabil", ds, Me.AbilitaDisabilitaAss, salva)


                If conta = True Then conta = Me.enc_analogici.Item(1).SalvaLeggiDBEncAnalog(prefix & "EncAn", ds, Me.enc_analogici, salva)

                If conta = True Then conta = Me.dec_analogici.Item(1).SalvaLeggiDBDecAnalog(prefix & "DecAn", ds, Me.dec_analogici, salva)


                If conta = True Then conta = Me.enc_etsi.Item(1).SalvaLeggiDBEncEtsi(prefix & "EncETSI", ds, Me.enc_etsi, salva)


                If conta = True Then conta = Me.dec_etsi.Item(1).SalvaLeggiDBDecEtsi(prefix & "DecETSI", ds, Me.dec_etsi, salva)
                If conta = True Then conta = Me.visualizzazioni.SalvaLeggiDBVisu(prefix & "Visu", ds, salva)

                If conta = True Then conta = Me.Suoni.Item(1).SalvaLeggiDBSuoni(prefix & "Suoni", ds, Me.Suoni, salva)

                If conta = True Then conta = Me.ToneSet.Item(1).SalvaLeggiDBToneSet(prefix & "ToneSet", ds, Me.ToneSet, salva)
                ' The count 20 passed here must match the size given to both sub-tone tables in
                ' inizializza.
                If conta = True Then conta = Me.SubtoniEncoder.SalvaLeggiDBSubtoni(prefix & "SubtoniEnc", ds, salva, 20)

                If conta = True Then conta = Me.SubtoniDecoder.SalvaLeggiDBSubtoni(prefix & "SubtoniDec", ds, salva, 20)

                If conta = True Then conta = Me.Timer.SalvaLeggiDBTimer(prefix & "Timer", ds, salva)

                If conta = True Then conta = Me.MenuImpost.SalvaLeggiDBMenuImp(prefix & "MenuImp", ds, salva)

                If conta = True Then conta = Me.MsgOperativi.SalvaLeggiDBMsgOp(prefix & "MsgOper", ds, salva)

                If conta = True Then conta = Me.parametri.SalvaLeggiDBSingle(prefix & "Single", ds, Me.parametri, salva)

                If conta = True Then conta = Me.FreqShift.SalvaLeggiDBFreqPart(prefix & "FreqShift", ds, Me.FreqShift, salva)

                If conta = True Then conta = Me.FreqPLL1.SalvaLeggiDBFreqPart(prefix & "FreqPLL1", ds, Me.FreqPLL1, salva)

                If conta = True Then conta = Me.messaggiSMS.SalvaLeggiDBSMS(prefix & "SMS", ds, salva)

                If conta = True Then conta = Me.Targa.SalvaLeggiDBTarga(prefix & "Targa", ds, salva)


                If conta = True Then
                    Return True
                Else
                    Return False
                End If

            Catch

                ' This inner Catch returns False without calling ControllaErrori, so an exception
                ' in any part's save or load is not reported. The outer Catch only covers building
                ' the prefix.
                Return False
            End Try
        Catch
            ControllaErrori("Function SalvaLeggiDBCassetto of Class Parametri_Radio_Cassetto")
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates the row for ParCass.ID in the "Indice" table, creating the table with its
    ''' eleven columns the first time any module is saved into ds.
    ''' </summary>
    Private Function AggiungiTabellaAIndiceCassetti(ByRef ds As DataSet, ByVal scrivi As Boolean) As Boolean

        Try

            Dim Tabella As DataTable
            Dim Riga As DataRow
            Dim ris() As DataRow
            Dim contenuto As Boolean
            Dim conta As Long


            If scrivi = True Then
                contenuto = False
                conta = 0
                If ds.Tables.Contains("Indice") = True Then
                    contenuto = True
                    Tabella = ds.Tables("Indice")

                Else
                    Tabella = ClsConf.RicreaTabella("Indice", ds)
                    ClsConf.AggiungiCampo("ID", GetType(String), Tabella)
                    ClsConf.AggiungiCampo("NomeCassetto", GetType(String), Tabella)
                    ClsConf.AggiungiCampo("TipoCassetto", GetType(String), Tabella)
                    ClsConf.AggiungiCampo("IDCassetto", GetType(Int32), Tabella)
                    ClsConf.AggiungiCampo("DataOra", GetType(Date), Tabella)
                    ClsConf.AggiungiCampo("VersioneTabella", GetType(Int32), Tabella)
                    ClsConf.AggiungiCampo("RevisioneTabella", GetType(Int32), Tabella)
                    ClsConf.AggiungiCampo("NomePlugIn", GetType(String), Tabella)
                    ClsConf.AggiungiCampo("VersionePlugIn", GetType(Int32), Tabella)
                    ClsConf.AggiungiCampo("RevisionePlugIn", GetType(Int32), Tabella)
                    ClsConf.AggiungiCampo("Firmware", GetType(String), Tabella)

                End If
                'Ciclo che mi trova l'indice se esiste gia nella tabella 
            End If
            ' Single quotes in the ID are doubled for the DataTable.Select filter syntax: an ID
            ' O'K becomes the filter ID='O''K'.
            ris = Tabella.Select("ID=" & _
            "'" & Replace(ParCass.ID, "'", "''") & "'")

            If scrivi = True Then
                ' Reusing the first matching row means saving the same module again updates its
                ' row and does not add a duplicate.
                If ris.Length = 0 Then
                    Riga = Tabella.NewRow
                Else
                    Riga = ris(0)
                End If

                Riga.Item("ID") = ParCass.ID
                Riga.Item("NomeCassetto") = ParCass.nomecassetto
                Riga.Item("TipoCassetto") = ParCass.TipoCassetto
                ' The column is Int32, so the numeric value of IDCassetto is stored, not the
                ' object.
                Riga.Item("IDCassetto") = ParCass.IDCassetto.value
                Riga.Item("DataOra") = ParCass.DataOraSalvataggio
                Riga.Item("VersioneTabella") = ParCass.VersioneTabella
                Riga.Item("RevisioneTabella") = ParCass.RevisioneTabella
                Riga.Item("NomePlugIn") = ParCass.NomePlugIn
                Riga.Item("VersionePlugIn") = ParCass.VersionePlugIn
                Riga.Item("RevisionePlugIn") = ParCass.RevisionePlugin
                Riga.Item("Firmware") = ParCass.Firmware
                ' A new row is added only after all of its fields are filled in; an existing row
                ' is edited in place.
                If ris.Length = 0 Then
                    Tabella.Rows.Add(Riga)
                End If
            End If
            Return True
        Catch
            ControllaErrori("Function AggiungiTabellaAIndiceCassetti of Class Parametri_Radio_Cassetto")
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Scans the DataSet's own table names for an exact match with TabPass; the Indice table's rows
    ''' are not consulted. If an exception occurs, ControllaErrori is called and the function
    ''' returns False.
    ''' </summary>
    Private Function RicercaTabellaDaIndice(ByRef ds As DataSet, ByVal TabPass As String) As Boolean
        Try
            Dim ritorno As Integer
            Dim conta As Long
            Dim TabRic As DataTable
            Dim finito As Boolean
            Dim contenuto As Boolean
            conta = 0

            For ritorno = 0 To (ds.Tables.Count - 1)
                If ds.Tables.Item(ritorno).TableName = TabPass Then
                    Return True
                End If
            Next
            Return False
        Catch
            ControllaErrori("Function RicercaTabellaDaIndice of Class Parametri_Radio_Cassetto")
        End Try
    End Function

End Class
