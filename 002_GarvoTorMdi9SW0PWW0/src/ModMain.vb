' Startup and plugin/firmware bookkeeping for the application, kept in module-level public state
' that the other methods share. Main reads two flags from the registry and then hands all UI work
' to a separate STA thread running nuovothread. That thread loads the ini files, the language
' strings and the user name, then shows a splash while RicaricaStruttETree loads the plugin and
' firmware lists into ListaPrg and ListaFrm and rebuilds the main form's tree, and finally shows
' the main form modally. The lists are cached in TreeLst.dat, and a "START" line in
' newplugfirm.dat forces the cache to be rebuilt. The remaining helpers close or look up MDI
' children, select a plugin and its firmware by index before running it, and write the settst.tmp
' ini that a plugin receives.
Imports GarvoTor.FirmPlugUtil
Imports System.IO.File
Imports System.Threading
Imports Microsoft.Win32.Registry

Module ModMain
    Public Const nometabpag As String = "PagErrori"
    Public Const SYNCHRONIZE As Integer = &H100000
    Public Const NORMAL_PRIORITY_CLASS As Long = &H20
    Public Const INFINITE As Long = (-1)
    ''' <summary>
    ''' Strings database under DirPrinc; nuovothread loads it into rslingua with table number 3 once
    ''' the language is known.
    ''' </summary>
    Public Const NomeDbPlug As String = "lng.dat"
    Public Const NomeIni As String = "RenrilioPrg.ini"
    Public Const NomeIniUtente As String = "RenrilioUser.ini"

    Public APPPATH As String
    ''' <summary>
    ''' Sets Superutente to 1 only when value "S" matches a fixed string, and VerificaSeSalva to 0
    ''' only when value "NS" matches another. Every other outcome leaves the defaults Superutente =
    ''' 0 and VerificaSeSalva = 1: a missing key, a missing or different value, or any exception.
    ''' The function returns no value and is called as a statement.
    ''' </summary>
    Public Function LeggiReg()
        ' leggo registro per capire se sono superutente e quindi posso omettere i permessi

        Try
            Dim regKey As Microsoft.Win32.RegistryKey
            ' Il percorso della chiave che vogliamo leggere

            regKey = LocalMachine.OpenSubKey("SOFTWARE\garvotor", True)

            Superutente = 0
            If IsNothing(regKey) Then
                Superutente = 0
                VerificaSeSalva = 1
                Exit Function
            End If

            ' CStr of a missing value gives an empty string, so the comparison fails and the
            ' default flag is kept.
            Dim chiavate As String = CStr(regKey.GetValue("S"))
            If chiavate <> "<SUPERUSER_KEY>" Then
                Superutente = 0
            Else
                Superutente = 1
            End If

            chiavate = CStr(regKey.GetValue("NS"))
            If chiavate <> "<NO_SAVE_CHECK_KEY>" Then
                VerificaSeSalva = 1
            Else
                VerificaSeSalva = 0
            End If
        Catch ex As Exception
            Superutente = 0
            VerificaSeSalva = 1
        End Try

    End Function

    Public dsGlobal As New DataSet
    Public rsfirmware As RdBStringhe
    Public DirUtente As String
    Public DRNome As String
    Public nomefileini As String
    Public DirArchivioClienti As String
    Public strutturasrecord As MapSrec
    Public ClsConf As ClsCfg
    Public NomeFileGlCfgTemp As String
    Public NomeFileConfigurazione As String
    Public NomeFileConfigurazioneTmp As String

    Public TipoEsecuzioneAutoStart As Long
    Public FrmPrinc
    ' COSTANTI DEBUG 

    Public DebugMode As Boolean
    Public MdiFrmPrinc As FrmMain

    Public NomeFileTmp As String

    Public objPlugIn
    Public SoloSeApre As Boolean
    Public OptionSoloUltimoPlugIn As Boolean

    ''' <summary>
    ''' Registry flags are read before any form exists. All UI then runs on the new thread, and Main
    ''' returns at once. The process stays alive because a new Thread is a foreground thread by
    ''' default.
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        Cursor.Current = Cursors.WaitCursor

        Application.EnableVisualStyles()
        Application.DoEvents()
        ' leggo dati di registro per bypassare vincoli
        LeggiReg()

        Dim threadAvvio As New Thread(AddressOf nuovothread)

        ' Must be set before Start so the forms and dialogs on that thread run in a
        ' single-threaded apartment.
        threadAvvio.ApartmentState = ApartmentState.STA
        ' This raises the priority of the thread running Main, which ends right afterwards; the
        ' new thread sets its own priority at 118.
        Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
        ' Start the new thread.
        threadAvvio.Start()
    End Sub 'Main

    ''' <summary>
    ''' Order matters here. ClsConf must exist before the structure code uses RicreaTabella and
    ''' LeggiCampoRecordset. Adding Lib\ to the private probing path lets assemblies in that folder
    ''' resolve. MdiFrmPrinc must exist before RicaricaStruttETree touches its TreeView.
    ''' </summary>
    Public Sub nuovothread()


        ClsConf = New ClsCfg
        DirLib = AppDomain.CurrentDomain.BaseDirectory & "Lib\"
        AppDomain.CurrentDomain.AppendPrivatePath(DirLib)

        Dim P As New FrmSplashStart

        Dim TimeBusy As Long
        rsfirmware = New RdBStringhe
        strutturasrecord = New MapSrec
        rslingua = New RdBStringhe
        Cursor.Current = Cursors.WaitCursor

        APPPATH = AppDomain.CurrentDomain.BaseDirectory()

        ' Set the culture information.

        Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("en")
        ' CreateSpecificCulture("en") yields en-US, so number and date parsing on this thread does
        ' not depend on the machine's regional settings.
        Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.CreateSpecificCulture("en")

        Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
        DirPrinc = APPPATH
        DirCorrente = DirPrinc
        MdiFrmPrinc = New FrmMain
        ' Apre e legge posizioni di tutti file del programma  

        CreaLeggiIniFileGenerale()

        ' A False result makes the user pick a language in FrmLng, and the user ini is then read a
        ' second time. The result of that second call is ignored.
        If Not CreaLeggiIniFileUtente() Then
            Dim frog As New FrmLng
            frog.ShowDialog()
            frog.Dispose()
            frog = Nothing
            CreaLeggiIniFileUtente()
        End If
        ' Loaded only after the user ini has set lingua, so strings come in the chosen language.
        rslingua.InizializzaDbStr(DirPrinc & NomeDbPlug, 3, lingua)

        ' Repeats ControllaUtente until Fpc.dat yields a non-empty name; the only way past this
        ' loop is a name.
        While ControllaUtenteDaFile(DirPrinc & "Fpc.dat") = ""
            ControllaUtente()
        End While

        UserName = ControllaUtenteDaFile(DirPrinc & "Fpc.dat")

        ' Keeps the splash up for at least two seconds. Ticks are 100 ns, so 20,000,000 ticks = 2
        ' s, counted from before the structure load. If loading takes 3 s the loop ends at once;
        ' if it takes 0.5 s, DoEvents spins for about 1.5 s more so the splash keeps repainting.
        TimeBusy = Now.Ticks
        P.Show()
        P.Visible = True
        P.Refresh()
        RicaricaStruttETree(P.Text1)

        While Now.Ticks < TimeBusy + 20000000
            Application.DoEvents()
        End While
        Cursor.Current = Cursors.Default

        P.Dispose()
        P = Nothing

        MdiFrmPrinc.inizializza()

        ' ShowDialog blocks this thread until the main form closes. The globals are then released
        ' and the thread ends, which ends the process.
        MdiFrmPrinc.ShowDialog()

        ClsConf = Nothing
        MdiFrmPrinc.Dispose()
        MdiFrmPrinc = Nothing
    End Sub

    ''' <summary>
    ''' Overload for callers with no status box; progress text goes to a throwaway TextBox.
    ''' </summary>
    Public Sub RicaricaStruttETree()
        Dim tb As New System.Windows.Forms.TextBox
        RicaricaStruttETree(tb)
    End Sub
    ''' <summary>
    ''' Passes scrivi = 0 (False), so the lists are read from TreeLst.dat or rebuilt if it is gone.
    ''' GetTempFileName also creates an empty file under that name. The compatibility check runs
    ''' before the tree is cleared and refilled, and layout is suspended while that happens.
    ''' </summary>
    Public Sub RicaricaStruttETree(ByRef textb As System.Windows.Forms.TextBox)
        ' cancello il file di strtuttura e lo ricreo , quindi aggiorno tutto

        ScriviLeggiStrutturaPlugFirm(DirPrinc, 0, textb)
        Dim NuovoUt As New FirmPlugUtil
        NomeFileGlCfgTemp = IO.Path.GetTempFileName
        MdiFrmPrinc.SuspendLayout()

        NuovoUt.ControllaCompatibSoftFirm(ListaFrm, ListaPrg)
        NuovoUt = Nothing

        MdiFrmPrinc.TreeView1.Nodes.Clear()

        MdiFrmPrinc.CaricaTreeview()
        MdiFrmPrinc.TreeView1.ExpandAll()

        MdiFrmPrinc.ResumeLayout()
        MdiFrmPrinc.Refresh()

    End Sub


    ''' <summary>
    ''' Removing TreeLst.dat makes the next ScriviLeggiStrutturaPlugFirm rescan firmware and
    ''' plugins. Any error is ignored.
    ''' </summary>
    Public Sub CancellaStrutturaPlugFirm(ByVal DirFile As String)
        Try
            Delete(DirFile & "TreeLst.dat")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' There are three outcomes. With no cache, firmware and plugins are scanned and the cache is
    ''' written. With scrivi True and a cache present, the current in-memory lists are written over
    ''' it. Otherwise the lists are rebuilt from the cache. No value is returned.
    ''' </summary>
    Public Function ScriviLeggiStrutturaPlugFirm(ByVal DirFile As String, ByVal scrivi As Boolean, ByRef textboxstato As System.Windows.Forms.TextBox)
        Dim risp As DataSet
        Dim TabellaP As DataTable
        Dim TabellaF As DataTable
        Dim Riga As DataRow
        Dim Riga2 As DataRow
        Dim Compo() As String

        Dim RicreaFile As Boolean = False

        Dim FileLetto As System.IO.StreamReader

        Dim objcls As ClsCfg

        Dim iu As Integer
        Dim k As Integer
        Dim i As Integer
        Dim Tes As String
        textboxstato.Text = "Initializing..."
        ' Writing START on the first line of newplugfirm.dat (any case) requests a rebuild. A
        ' zero-byte file also triggers one: ReadLine returns Nothing, ToUpper throws, and the
        ' Catch deletes the cache too.
        If System.IO.File.Exists(DirFile & "newplugfirm.dat") Then
            FileLetto = New System.IO.StreamReader(DirFile & "newplugfirm.dat")
            Try
                If FileLetto.ReadLine.ToUpper = "START" Then
                    textboxstato.Text = "New Plugin Or Firmware Detected..."

                    Try
                        System.IO.File.Delete(DirFile & "TreeLst.dat")
                    Catch ex As Exception

                    End Try

                End If
            Catch
                textboxstato.Text = "New Plugin Or Firmware Detected..."

                Try
                    System.IO.File.Delete(DirFile & "TreeLst.dat")
                Catch ex As Exception

                End Try

            End Try
            FileLetto.Close()
            ' finita procedura di caricamento 
            ' cancello startatt
            Try
                ' Resets the marker to one empty line, which reads back as "", so the next run
                ' does not rebuild again.
                System.IO.File.Delete(DirFile & "newplugfirm.dat")
                Dim filet As New System.IO.StreamWriter(DirFile & "newplugfirm.dat", False)

                filet.WriteLine("")
                filet.Flush()
                filet.Close()
                filet = Nothing
            Catch ex As Exception

            End Try
        Else
            ' Creates the marker when it is absent, so later runs find it.
            Try
                Dim filet As New System.IO.StreamWriter(DirFile & "newplugfirm.dat")

                filet.WriteLine("")
                filet.Flush()
                filet.Close()
                filet = Nothing
            Catch ex As Exception

            End Try
        End If
        ' controllo se esiste file di struttura abilitativa
        If Not (System.IO.File.Exists(DirFile & "TreeLst.dat")) Then

            Dim NuovoUt As New FirmPlugUtil
            If Not (NuovoUt.CaricaFirmware(DirFirmwares, ListaFrm, lingua, textboxstato)) Then
                MessageBox.Show(LeggiStr(10, nometabpag) & vbCrLf & LeggiStr(1, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                NuovoUt = Nothing
                Exit Function
            End If
            If Not (NuovoUt.CaricaPlugin(DirPlugIns, ListaPrg, ListaFrm, lingua, textboxstato)) Then
                MessageBox.Show(LeggiStr(11, nometabpag) & vbCrLf & LeggiStr(1, nometabpag), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                NuovoUt = Nothing
                Exit Function
            End If
            NuovoUt.ControllaCompatibSoftFirm(ListaFrm, ListaPrg)
            NuovoUt = Nothing

            RicreaFile = True
        Else
            ' estraggo dimensione dei vettori


            If scrivi = True Then

                ' Nothing is rescanned here: the file is rewritten from whatever ListaPrg and
                ' ListaFrm already hold.
                RicreaFile = True
            Else
                risp = New DataSet

                objcls = New ClsCfg
                objcls.ApriDB(DirFile & "TreeLst.dat", risp)
                objcls = Nothing

                'esame tabblabase e riferimenti incrociati
                TabellaP = risp.Tables("ListaPlug")
                TabellaF = risp.Tables("ListaFirmware")
            End If
        End If
        ' These column names must match the ones read back below and the ones written into the
        ' rows. ID holds each entry's list position.
        If (RicreaFile) Then
            risp = New DataSet

            TabellaP = ClsConf.RicreaTabella("ListaPlug", risp)
            ClsConf.AggiungiCampo("ID", GetType(Integer), TabellaP)
            ClsConf.AggiungiCampo("ProgrammerName", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("OnlyName", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("WorkDir", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("FilePosition", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("Descrizione", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("FirmwareList", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("DirectExecute", GetType(Boolean), TabellaP)
            ClsConf.AggiungiCampo("BuildRevision", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("Version", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("GruppoAppart", GetType(String), TabellaP)
            ClsConf.AggiungiCampo("ClassName", GetType(String), TabellaP)
            TabellaF = ClsConf.RicreaTabella("ListaFirmware", risp)
            ClsConf.AggiungiCampo("ID", GetType(Integer), TabellaF)
            ClsConf.AggiungiCampo("Nomefirmware", GetType(String), TabellaF)
            ClsConf.AggiungiCampo("WorkDir", GetType(String), TabellaF)
            ClsConf.AggiungiCampo("Versione", GetType(String), TabellaF)
            ClsConf.AggiungiCampo("Descrizione", GetType(String), TabellaF)
            ClsConf.AggiungiCampo("Moduloprog", GetType(String), TabellaF)
            ClsConf.AggiungiCampo("Compatib", GetType(String), TabellaF)


        End If

        'esame tabblabase e riferimenti incrociati
        If (scrivi Or RicreaFile) Then
            ' Writing uses the existing lists. Reading creates new lists holding one blank entry
            ' per table row, so each row can be copied into the entry at its ID.
            If ListaPrg Is Nothing Then
                ListaPrg = New FirmPlugUtil.ClsPrg
            End If

            If ListaFrm Is Nothing Then
                ListaFrm = New FirmPlugUtil.ClsFrm
            End If
        Else
            ListaPrg = New FirmPlugUtil.ClsPrg
            ListaPrg.Clear()
            For i = 0 To TabellaP.Rows.Count - 1
                ListaPrg.Add(New FirmPlugUtil.ClsPrgSingle)
            Next
            ListaFrm = New FirmPlugUtil.ClsFrm
            ListaFrm.Clear()
            For i = 0 To TabellaF.Rows.Count - 1
                ListaFrm.Add(New FirmPlugUtil.ClsFrmSingle)
            Next
        End If

        ' When writing, FirmwareList is joined with commas: {"A","B","C"} becomes "A,B,C", {"A"}
        ' becomes "A" and an empty list becomes "". When reading, a row whose ID is past the end
        ' of the list is skipped.
        For i = 0 To ListaPrg.Count - 1
            If (scrivi Or RicreaFile) Then
                Riga = TabellaP.NewRow

                Riga.Item("ID") = i
                Riga.Item("ProgrammerName") = ListaPrg(i).ProgrammerName
                Riga.Item("OnlyName") = ListaPrg(i).OnlyName
                Riga.Item("WorkDir") = ListaPrg(i).WorkDir
                Riga.Item("FilePosition") = ListaPrg(i).FilePosition
                Riga.Item("Descrizione") = ListaPrg(i).Descrizione
                Tes = ""
                For iu = 0 To ListaPrg(i).FirmwareList.Count - 1
                    If iu < ListaPrg(i).FirmwareList.Count - 1 Then
                        Tes = Tes & ListaPrg(i).FirmwareList(iu) & ","
                    Else
                        Tes = Tes & ListaPrg(i).FirmwareList(iu)
                    End If
                Next
                Riga.Item("FirmwareList") = Tes
                Riga.Item("DirectExecute") = ListaPrg(i).DirectExecute
                Riga.Item("BuildRevision") = ListaPrg(i).BuildRevision
                Riga.Item("Version") = ListaPrg(i).Version
                Riga.Item("GruppoAppart") = ListaPrg(i).GruppoAppart
                Riga.Item("ClassName") = ListaPrg(i).ClassName
                TabellaP.Rows.Add(Riga)
            Else
                ' The row's stored ID, not its position in the table, picks which ListaPrg entry
                ' receives the values.
                iu = TabellaP.Rows(i).Item("ID")
                If iu <= ListaPrg.Count - 1 Then
                    ListaPrg(iu).ProgrammerName = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "ProgrammerName")
                    ListaPrg(iu).OnlyName = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "OnlyName")
                    ListaPrg(iu).WorkDir = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "WorkDir")
                    ListaPrg(iu).FilePosition = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "FilePosition")
                    ListaPrg(iu).Descrizione = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "Descrizione")

                    Tes = ""
                    Tes = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "FirmwareList")
                    ' An empty string means no firmware, so a plugin saved with no firmware
                    ' comes back with an empty list. An item that contained a
                    ' comma comes back as several items.
                    If Tes = "" Then Compo = New String() {} Else Compo = Tes.Split(",")
                    For k = 0 To Compo.Length - 1
                        ListaPrg(iu).FirmwareList.Add(Compo(k))
                    Next
                    ListaPrg(iu).DirectExecute = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "DirectExecute")
                    ListaPrg(iu).BuildRevision = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "BuildRevision")
                    ListaPrg(iu).Version = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "Version")
                    ListaPrg(iu).GruppoAppart = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "GruppoAppart")
                    ListaPrg(iu).ClassName = ClsConf.LeggiCampoRecordset(TabellaP.Rows(i), "ClassName")
                End If
            End If
        Next
        ' Same write and read scheme as the plugin loop, with Compatib joined by commas.
        For i = 0 To ListaFrm.Count - 1
            If (scrivi Or RicreaFile) Then
                Riga = TabellaF.NewRow

                Riga.Item("ID") = i
                Riga.Item("Nomefirmware") = ListaFrm(i).Nomefirmware
                Riga.Item("WorkDir") = ListaFrm(i).WorkDir
                Riga.Item("Versione") = ListaFrm(i).Versione
                Riga.Item("Descrizione") = ListaFrm(i).Descrizione
                Riga.Item("Moduloprog") = ListaFrm(i).Moduloprog
                Tes = ""
                For iu = 0 To ListaFrm(i).Compatib.Count - 1
                    If iu < ListaFrm(i).Compatib.Count - 1 Then
                        Tes = Tes & ListaFrm(i).Compatib(iu) & ","
                    Else
                        Tes = Tes & ListaFrm(i).Compatib(iu)
                    End If
                Next
                Riga.Item("Compatib") = Tes
                TabellaF.Rows.Add(Riga)
            Else
                iu = TabellaF.Rows(i).Item("ID")
                If iu <= ListaFrm.Count - 1 Then
                    ListaFrm(iu).Nomefirmware = ClsConf.LeggiCampoRecordset(TabellaF.Rows(i), "Nomefirmware")
                    ListaFrm(iu).WorkDir = ClsConf.LeggiCampoRecordset(TabellaF.Rows(i), "WorkDir")
                    ListaFrm(iu).Versione = ClsConf.LeggiCampoRecordset(TabellaF.Rows(i), "Versione")
                    ListaFrm(iu).Descrizione = ClsConf.LeggiCampoRecordset(TabellaF.Rows(i), "Descrizione")
                    ListaFrm(iu).Moduloprog = ClsConf.LeggiCampoRecordset(TabellaF.Rows(i), "Moduloprog")
                    Tes = ""
                    Tes = ClsConf.LeggiCampoRecordset(TabellaF.Rows(i), "Compatib")
                    ' Unlike FirmwareList, this has no empty-string check. A firmware saved with
                    ' no Compatib entries therefore reads back with one empty item.
                    Compo = Tes.Split(",")
                    For k = 0 To Compo.Length - 1
                        ListaFrm(iu).Compatib.Add(Compo(k))
                    Next
                End If
            End If
        Next
        ' Only a scan or a rewrite saves the file; a plain read leaves TreeLst.dat untouched.
        If (scrivi Or RicreaFile) Then
            Dim ClsMb As New ClsCfg

            ClsMb.SalvaDb(DirFile & "TreeLst.dat", risp)

            ClsMb = Nothing

        End If
        risp = Nothing
    End Function


    ''' <summary>
    ''' Closes every MDI child whose Name is not FrmMain, FrmPuls or NotThis. After each Close the
    ''' index goes back to 0, because the MdiChildren array shrinks. The loop ends when there are no
    ''' children or the index passes the last one. Any error is reported through ControllaErrori.
    ''' </summary>
    Public Sub CloseAllChildExcept(ByVal NotThis As String)
        Dim i As Long
        i = 0
        Try
            Do Until MdiFrmPrinc.MdiChildren.Length = 0
                With MdiFrmPrinc.MdiChildren(i)
                    If .Name <> "FrmMain" And .Name <> "FrmPuls" And .Name <> NotThis Then
                        .Close()
                        i = 0
                    Else
                        i = i + 1
                    End If
                End With
                If i > MdiFrmPrinc.MdiChildren.Length - 1 Then
                    Exit Do
                End If
            Loop
            Try

            Catch

            End Try
        Catch
            ControllaErrori("Sub CloseAllChildExcept of Module GestForm")
        End Try

    End Sub
    Public Sub CloseAllChild()
        CloseAllChildExcept("")
    End Sub
    ''' <summary>
    ''' Returns True as soon as an MDI child's Name equals NumForm. It returns False when no child
    ''' matches, when there are no children (the loop never runs), or when an exception is caught.
    ''' </summary>
    Public Function ControllaSeAperto(ByVal NumForm As String) As Boolean
        Dim i As Long
        i = 0
        Try
            Do Until MdiFrmPrinc.MdiChildren.Length = 0
                With MdiFrmPrinc.MdiChildren(i)
                    If IsNothing(.Name) Then
                    Else
                        If .Name = NumForm Then
                            ControllaSeAperto = True
                            Exit Function
                        End If
                    End If
                    i = i + 1
                End With
                If i > MdiFrmPrinc.MdiChildren.Length - 1 Then
                    ControllaSeAperto = False
                    Exit Function
                End If
            Loop
            ControllaSeAperto = False
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Members are numbered from 0 in declaration order, so inserting or reordering them changes
    ''' the values of the ones after.
    ''' </summary>
    Public Enum MessaggiPrg
        MsgOpenser
        MsgOpenedser
        MsgCloseser
        MsgClosedser
        MsgMuoviPC
        MsgEntraInProg
        MsgEntraFlashProgMode
        MsgClearFlash128k
        MsgClearFlash1k
        MsgClearFlash1kFromTo
        MsgCopyRamMode
        MsgReset
        MsgCopyAddr
        MsgSrecDownload
        MsgRead
        MsgProtectBlock
        MsgEndProg
        MsgStartProg

    End Enum

    ''' <summary>
    ''' The item at indicefirminplug in the plugin's FirmwareList is used as the index into
    ''' ListaFrm. That firmware's folder, with a trailing backslash, and its name become the
    ''' selected firmware; CreaIniDaPlugin reads the name as NOMEFIRM. Here the plugin folder gets
    ''' no trailing backslash, unlike in EseguiPluginDiretto. The result is whatever
    ''' RunUnTillFinished returns.
    ''' </summary>
    Public Function EseguiPlugin(ByVal indiceplug As Integer, ByVal indicefirminplug As Integer, ByVal TipoAzione As String, ByVal ParametriAzione As String) As Boolean
        DirFirmwareSelected = ListaFrm(ListaPrg(indiceplug).FirmwareList(indicefirminplug)).WorkDir & "\"
        Nomefirmware = ListaFrm(ListaPrg(indiceplug).FirmwareList(indicefirminplug)).Nomefirmware
        DirPlugInSelected = ListaPrg(indiceplug).WorkDir
        If Not (MdiFrmPrinc.RunUnTillFinished(indiceplug, TipoAzione, ParametriAzione)) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Leaves DirFirmwareSelected and Nomefirmware at their previous values and sets only the
    ''' plugin folder, with a trailing backslash.
    ''' </summary>
    Public Function EseguiPluginDiretto(ByVal indiceplug As Integer, ByVal TipoAzione As String, ByVal ParametriAzione As String) As Boolean
        DirPlugInSelected = ListaPrg(indiceplug).WorkDir & "\"
        If Not (MdiFrmPrinc.RunUnTillFinished(indiceplug, TipoAzione, ParametriAzione)) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Writes the current globals into settst.tmp in the plugin's folder, under section INI. Key is
    ''' assigned immediately before each Value, and the pairs rely on that order. Nomefirmware is
    ''' whatever the last selection set, so selection has to happen before this call. No value is
    ''' returned.
    ''' </summary>
    Public Function CreaIniDaPlugin(ByVal plg As FirmPlugUtil.ClsPrgSingle, ByVal TipoAzione As String, ByVal ParametriAzione As String)

        Dim cfg As New cInifile
        cfg = New cInifile
        cfg.Path = plg.WorkDir & "\settst.tmp"

        cfg.Section = "INI"
        cfg.Key = "LINGUA"
        cfg.Value = lingua
        cfg.Key = "COM"
        cfg.Value = ComPort
        cfg.Key = "DIRFIRM"
        cfg.Value = DirFirmwares
        cfg.Key = "NOMEFIRM"
        cfg.Value = Nomefirmware
        cfg.Key = "DIRPRINC"
        cfg.Value = DirPrinc
        cfg.Key = "DIRCFG"
        cfg.Value = DirFileCfg
        cfg.Key = "DIRPLUGIN"
        cfg.Value = DirPlugIns
        cfg.Key = "DIRCUR"
        cfg.Value = plg.WorkDir & "\"
        cfg.Key = "PROGMODULE"
        cfg.Value = ProgModule
        cfg.Key = "USERNAME"
        cfg.Value = UserName
        cfg.Key = "TIPOAZIONE"
        cfg.Value = TipoAzione
        cfg.Key = "PARAMETRIAZIONE"
        cfg.Value = ParametriAzione

        ' chiudo il file di inizializzazione
        cfg = Nothing

    End Function

    Public Sub CambiaNomePlugIn(ByVal nomedbpass As String, ByVal NomeOr As String, ByVal NomeDefinitivo As String)
    End Sub

End Module
