' Builds the program's catalogue of firmware packages and programmer plug-ins from folders on
' disk, then links the two. CaricaFirmware scans subfolders for FrmSpec.dat and fills a ClsFrm.
' CaricaPlugin or CaricaPluginCorrente reads each plug-in folder's cfplgin.dat and lng.dat into a
' ClsPrg and finds the IPlugin class by reflection. ControllaCompatibSoftFirm runs after both
' lists exist. It turns firmware names in each plug-in's FirmwareList into index strings into the
' ClsFrm, and appends plug-in index strings to each firmware's Compatib, so reordering either list
' afterwards breaks the links.
Imports System.Data
Imports System.Collections.Specialized
Imports GarvoTor.ClsGlobalInterfaces
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Collections
Imports System.IO
Imports System.Windows.Forms
Public Class FirmPlugUtil

    ''' <summary>
    ''' One firmware package read from FrmSpec.dat. Compatib starts with the names from the
    ''' CompatibList table and later also receives plug-in index strings from
    ''' ControllaCompatibSoftFirm.
    ''' </summary>
    Public Class ClsFrmSingle
        Public Nomefirmware As String
        Public WorkDir As String
        Public Versione As String
        Public Descrizione As String
        Public Moduloprog As String
        Public Compatib As New StringCollection
        Sub New()
            Nomefirmware = ""
            WorkDir = ""
            Versione = ""
            Descrizione = ""
            Moduloprog = ""
        End Sub
    End Class

    ''' <summary>
    ''' Typed collection of firmware entries; inizializza appends at most one entry per call, so the
    ''' list is built by calling it once per firmware folder.
    ''' </summary>
    Public Class ClsFrm
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' Loads one firmware folder: FrmSpec.dat must open, and the file named after NOMEFIRMWARE
        ''' with extension .cry must exist and be non-empty. Otherwise False is returned and nothing
        ''' is added. A missing .cry file makes FileLen throw, which ends in the Catch with a
        ''' message box.
        ''' </summary>
        Function inizializza(ByVal percorso_db As String, ByVal lingua As String) As Boolean
            Dim i As Integer
            Dim ListaCompatib As Long = 0
            Try

                Dim setup As ClsCfg
                Dim ds As New DataSet

                setup = New ClsCfg

                If setup.ApriDB(percorso_db + "\FrmSpec.dat", ds) = False Then
                    setup = Nothing
                    Return False
                End If

                Dim elemento As New ClsFrmSingle

                ' Name and module come from the Value column, while the description comes from the
                ' column named by lingua, so each language is a column of the Firmware table.
                elemento.Nomefirmware = LeggiCampoFirm(ds, "Firmware", "NOMEFIRMWARE", "Value")
                elemento.WorkDir = percorso_db
                elemento.Descrizione = LeggiCampoFirm(ds, "Firmware", "DESCRIZIONE", lingua)
                elemento.Moduloprog = LeggiCampoFirm(ds, "Firmware", "MODULOPRG", "Value")
                ' For example, percorso_db "C:\F\A" with firmware name "X" checks "C:\F\A\X.cry".
                If FileLen(percorso_db + "\" + elemento.Nomefirmware + ".cry") = 0 Then
                    Return False
                End If

                For i = 0 To ds.Tables("CompatibList").Rows.Count - 1
                    elemento.Compatib.Add(ds.Tables("CompatibList").Rows(i).Item("Name"))
                Next

                ' The element is added only after every check and the CompatibList copy succeed,
                ' so a failure leaves the collection unchanged.
                Me.Add(elemento)

                setup = Nothing
                Return True
            Catch
                MsgBox("Function inizializza of Class ClsFrm", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
                Return False

            End Try
        End Function

        ''' <summary>
        ''' Returns column col of the first row in table nometabella whose ID equals Nomecampo. If
        ''' no row matches, the function falls off the end and returns Nothing. On an exception,
        ''' such as a missing table or column, it shows a message box and also returns Nothing.
        ''' </summary>
        Public Function LeggiCampoFirm(ByRef ds As DataSet, ByVal nometabella As String, ByVal Nomecampo As String, ByVal col As String) As Object
            Dim indice As Integer
            Try
                Dim tabella As DataTable
                Dim Y As DataRow()

                tabella = ds.Tables(nometabella)

                ' Single quotes are doubled so the value stays a valid filter literal: ID "A'B"
                ' becomes the filter ID = 'A''B'.
                Y = tabella.Select("ID = '" & Replace(Nomecampo, "'", "''") & "'")
                If Y.Length <> 0 Then
                    Return Y(0)(col)
                End If

            Catch
                MsgBox("Function LeggiCampoFirm of clsfrm", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
            End Try

        End Function

        Public Overloads Function Add(ByVal value As ClsFrmSingle) As Integer
            Return (List.Add(value))
        End Function

        Default Public Overloads Property Item(ByVal index As Integer) As ClsFrmSingle
            Get
                Return CType(List.Item(index), ClsFrmSingle)
            End Get
            Set(ByVal Value As ClsFrmSingle)
                List.Item(index) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One plug-in: FilePosition is the full path of its assembly, WorkDir is its folder with a
    ''' trailing backslash, and ClassName is the type found by ExamineAssembly. CreateInstance needs
    ''' FilePosition and ClassName to be set.
    ''' </summary>
    Public Class ClsPrgSingle

        Private strInterface As String = "IPlugin"

        Public ProgrammerName As String = ""
        Public OnlyName As String
        Public WorkDir As String = ""
        Public FilePosition As String = ""
        Public Descrizione As String = ""
        Public FirmwareList As StringCollection
        Public DirectExecute As Boolean = False
        Public BuildRevision As String
        Public Version As String = ""
        Public GruppoAppart As String = ""
        Public ClassName As String

        Sub New()
            FirmwareList = New StringCollection
            FirmwareList.Clear()

        End Sub

        ''' <summary>
        ''' Loads the assembly at FilePosition and creates ClassName with its default constructor.
        ''' The object is both stored in objPlugin and returned. If loading throws, Nothing is
        ''' returned and objPlugin keeps its previous value.
        ''' </summary>
        Public Function CreateInstance(ByRef objPlugin As Object) As Object
            Try

                Dim currentAssembly As Reflection.Assembly
                currentAssembly = Reflection.Assembly.LoadFrom(FilePosition)
                objPlugin = currentAssembly.CreateInstance(ClassName)

            Catch ex As Exception

                Return Nothing
            End Try

            Return objPlugin

        End Function


        ''' <summary>
        ''' Returns the full name of the first public, non-abstract type in the assembly that
        ''' implements an interface with the given name, or "" if none does. It has no Try, so a
        ''' load failure reaches the caller.
        ''' </summary>
        Function ExamineAssembly(ByVal strInterfacePass As String) As String
            Dim currentAssembly As Reflection.Assembly
            Dim currentType As Type
            Dim plugInType As Type
            Dim thisType As Type

            currentAssembly = Reflection.Assembly.LoadFrom(FilePosition)

            For Each thisType In currentAssembly.GetTypes

                ' Interfaces carry the Abstract attribute, so the IPlugin interface itself is
                ' skipped and only a concrete implementing class can be returned.
                If (thisType.IsPublic) AndAlso Not ((thisType.Attributes And System.Reflection.TypeAttributes.Abstract) = _
                    System.Reflection.TypeAttributes.Abstract) Then
                    ' The True argument makes the interface name match case-insensitively.
                    plugInType = thisType.GetInterface(strInterfacePass, True)
                    currentType = plugInType
                    If Not IsNothing(currentType) Then
                        Return thisType.FullName
                    End If
                End If
            Next

            Return ""
        End Function

    End Class

    Public Class ClsPrg
        Inherits System.Collections.CollectionBase

        Private strInterface As String = "IPlugin"

        ''' <summary>
        ''' Reads one plug-in folder and appends a ClsPrgSingle only when every step succeeds.
        ''' cfplgin.dat must exist, NAME and EXE must be non-empty, lng.dat must open, and the
        ''' assembly must contain an IPlugin class. Any exception also returns False without adding
        ''' anything.
        ''' </summary>
        Function inizializza(ByVal Path As String, ByVal lingua As String) As Boolean
            Dim findClass As Boolean = True
            Dim FileExe As String
            Dim i As Integer
            Dim ini As cInifile
            Dim plugin As ClsPrgSingle
            Try

                If Not IO.File.Exists(Path & "\cfplgin.dat") Then
                    Return False
                End If

                ini = New cInifile

                ini.Path = Path & "\cfplgin.dat"
                ini.Section = "INI"
                ini.Key = "NAME"

                plugin = New ClsPrgSingle

                plugin.ProgrammerName = ini.Value
                ini.Key = "VER"
                plugin.Version = ini.Value()

                ' The description key carries the language suffix; for example, lingua "EN" reads
                ' key "DESCREN".
                ini.Key = "DESCR" & lingua
                plugin.Descrizione = ini.Value()

                ini.Key = "DIRECTSTART"
                ' Only the exact value "1", after trimming, enables direct start; any other value,
                ' including an empty one, leaves it off.
                If ini.Value.Trim = "1" Then
                    plugin.DirectExecute = True
                Else
                    plugin.DirectExecute = False
                End If

                ini.Key = "GROUP"
                plugin.GruppoAppart = ini.Value()

                ' NAME is the plug-in's identity; IndicePlugIn searches by it, and firmware
                ' Compatib lists are matched against it.
                If plugin.ProgrammerName = "" Then
                    ini = Nothing
                    Return False
                End If

                ini.Key = "EXE"
                FileExe = Trim(ini.Value())
                If FileExe = "" Then
                    ini = Nothing
                    Return False
                End If

                plugin.FilePosition = Path & "\" & FileExe
                plugin.WorkDir = Path & "\"


                Dim ds As New System.Data.DataSet
                Dim dr As System.Data.DataRow()
                Dim setup As ClsCfg


                setup = New ClsCfg

                If setup.ApriDB(plugin.WorkDir & "lng.dat", ds) = False Then
                    Return False
                End If

                ' The CompatibList rows of lng.dat hold the names of the firmware this plug-in
                ' supports; CaricaPlugin and ControllaCompatibSoftFirm later replace them with
                ' indices.
                dr = ds.Tables("CompatibList").Select()

                For i = 0 To dr.Length - 1
                    plugin.FirmwareList.Add(dr(i).Item("Name"))
                Next

                ds = Nothing

                ' Reflection runs last because it loads the assembly; a load error ends in the
                ' Catch.
                plugin.ClassName = plugin.ExamineAssembly(strInterface)
                If plugin.ClassName = "" Then
                    ini = Nothing
                    Return False
                End If

            Catch

                Return False
            End Try

            ini = Nothing
            Me.Add(plugin)

            Return True
        End Function


        Public Overloads Function Add(ByVal value As ClsPrgSingle) As Integer
            Return (List.Add(value))
        End Function

        Default Public Overloads Property Item(ByVal index As Integer) As ClsPrgSingle
            Get
                Return CType(List.Item(index), ClsPrgSingle)
            End Get
            Set(ByVal Value As ClsPrgSingle)
                List.Item(index) = Value
            End Set
        End Property
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overload for callers without a progress display; the progress text goes to a TextBox that is
    ''' never shown.
    ''' </summary>
    Public Function CaricaFirmware(ByVal percorso As String, ByRef listaf As ClsFrm, ByVal lingua As String) As Boolean

        Dim TxtBox As New TextBox

        Return (CaricaFirmware(percorso, listaf, lingua, TxtBox))

    End Function

    ''' <summary>
    ''' Replaces listaf with a fresh list and loads every immediate subfolder of percorso that
    ''' contains FrmSpec.dat. Folders that fail to load are skipped silently, so True means only
    ''' that the scan finished, even if nothing was loaded. False comes only from an exception, such
    ''' as percorso not existing.
    ''' </summary>
    Public Function CaricaFirmware(ByVal percorso As String, ByRef listaf As ClsFrm, ByVal lingua As String, ByRef txtbox As TextBox) As Boolean

        Dim k As Integer = 0

        listaf = Nothing
        listaf = New ClsFrm

        Try

            Dim indice As Integer

            'elenco tutte le sottodirectory
            Dim ListaDirectoryFirm() As String
            ListaDirectoryFirm = Directory.GetDirectories(percorso)
            indice = 0
            Dim z As Integer
            Dim temp As String
            For k = 0 To ListaDirectoryFirm.Length - 1
                temp = ListaDirectoryFirm(k) & "\FrmSpec.dat"

                If File.Exists(temp) Then
                    txtbox.Text = "Firmware: " & ListaDirectoryFirm(k)
                    txtbox.Refresh()
                    If Not listaf.inizializza(ListaDirectoryFirm(k), lingua) Then

                    End If
                End If
            Next

            Return True

        Catch
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Loads the single plug-in in percorso itself, not in its subfolders, into a new listap. It
    ''' then links it to the existing firmware list.
    ''' </summary>
    Public Function CaricaPluginCorrente(ByVal percorso As String, ByRef listap As ClsPrg, ByRef listaf As ClsFrm, ByVal lingua As String) As Boolean
        Try
            listap = New ClsPrg
            If Not listap.inizializza(percorso, lingua) Then
                MsgBox("error Plug-In " & percorso)
                Return False
            End If

            Return ControllaCompatibSoftFirm(listaf, listap)

        Catch
            Return False
        End Try

    End Function

    Public Function CaricaPlugin(ByVal percorso As String, ByRef listap As ClsPrg, ByRef listaf As ClsFrm, ByVal lingua As String) As Boolean

        Dim TXTbox As New TextBox
        Return (CaricaPlugin(percorso, listap, listaf, lingua, TXTbox))
    End Function

    ''' <summary>
    ''' Treats every subfolder of percorso as a plug-in folder and builds a new listap. It first
    ''' trims each plug-in's FirmwareList to firmware present in listaf, then links the two lists. A
    ''' folder that fails shows a message and is skipped.
    ''' </summary>
    Public Function CaricaPlugin(ByVal percorso As String, ByRef listap As ClsPrg, ByRef listaf As ClsFrm, ByVal lingua As String, ByRef txtbox As TextBox) As Boolean

        Dim TagInserisci As Boolean
        Dim trovato As Boolean
        Dim j As Integer = 0

        listap = New ClsPrg

        Try
            Dim indice As Integer
            Dim i As Integer
            Dim k As Integer

            'elenco tutte le sottodirectory
            Dim ListaDirectoryFirm() As String
            ListaDirectoryFirm = Directory.GetDirectories(percorso)
            indice = 0


            ' indice follows only successfully loaded plug-ins. Because inizializza appends only
            ' on success, listap.Item(indice) is always the entry just added.
            For j = 0 To ListaDirectoryFirm.Length - 1
                TagInserisci = False
                txtbox.Text = "PlugIns : " & ListaDirectoryFirm(j)
                txtbox.Refresh()
                If Not listap.inizializza(ListaDirectoryFirm(j), lingua) Then
                    MsgBox("error Plug-In " & ListaDirectoryFirm(j), MsgBoxStyle.Exclamation)
                    TagInserisci = True
                End If
                If Not TagInserisci Then
                    'inizio verifica se i firmware del plugin esistono        
                    i = 0
                    ' Each name found in listaf is rewritten as that firmware's index, and each
                    ' unknown name is removed. For example, with listaf [A, B] and FirmwareList
                    ' [A, X, B], the loop gives "0", then removes X and rescans from the start.
                    ' The rescan matches "0" against index 0 and finally turns B into "1".
                    Do While i <= listap.Item(indice).FirmwareList.Count - 1
                        trovato = False
                        ' cerco il firmware del plug-in nell'elenco
                        For k = 0 To listaf.Count - 1
                            ' An entry already turned into an index string matches through
                            ' k.ToString, which is what lets the rescan after a removal pass over
                            ' converted entries.
                            If listap.Item(indice).FirmwareList.Item(i) = listaf.Item(k).Nomefirmware Or listap.Item(indice).FirmwareList.Item(i) = k.ToString Then
                                'se lo trovo memorizzo l'indice dell'array
                                listap.Item(indice).FirmwareList.Item(i) = k.ToString
                                trovato = True
                            End If
                        Next
                        'se non lo trovo => RIMUOVO e azzero contatore per ricominciare
                        If Not trovato Then
                            ' Scanning restarts at 0 after a removal because the later entries
                            ' have shifted down by one.
                            listap.Item(indice).FirmwareList.RemoveAt(i)
                            i = 0
                        Else
                            i = i + 1
                        End If
                    Loop
                    indice = indice + 1
                End If

            Next

            ' The link step still runs over all plug-ins. Names it meets again are already index
            ' strings, so only exact case-insensitive name matches would be rewritten.
            Return ControllaCompatibSoftFirm(listaf, listap)

        Catch
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Two passes. The first turns firmware names in each plug-in's FirmwareList into listaf index
    ''' strings, matching case-insensitively. The second makes compatibility symmetric: a plug-in
    ''' named in a firmware's Compatib gains that firmware's index, and each firmware a plug-in
    ''' lists gains the plug-in's index in its Compatib.
    ''' </summary>
    Public Function ControllaCompatibSoftFirm(ByRef ListaFirm As ClsFrm, ByRef ListaPlug As ClsPrg) As Boolean
        Dim w, i, j As Integer

        Try
            Try

                j = 0

                If ListaPlug.Count <> 0 Then
                    For i = 0 To ListaPlug.Count - 1

                        For j = 0 To ListaPlug.Item(i).FirmwareList.Count - 1
                            For w = 0 To ListaFirm.Count - 1

                                If ListaPlug.Item(i).FirmwareList.Item(j).ToUpper = ListaFirm.Item(w).Nomefirmware.ToUpper Then

                                    ListaPlug.Item(i).FirmwareList.Item(j) = w.ToString

                                End If
                            Next
                        Next
                    Next
                    ' Exit Try jumps past the inner Catch to the second pass. Any exception in the
                    ' first pass is swallowed, and the second pass still runs.
                    Exit Try
                End If

            Catch ex As Exception

            End Try

            For i = 0 To ListaPlug.Count - 1

                For j = 0 To ListaFirm.Count - 1

                    ' StringCollection.Contains compares case-sensitively, so ProgrammerName must
                    ' match the CompatibList entry exactly.
                    If ListaFirm.Item(j).Compatib.Contains(ListaPlug.Item(i).ProgrammerName) Then
                        If Not ListaPlug.Item(i).FirmwareList.Contains(j.ToString) Then
                            ListaPlug.Item(i).FirmwareList.Add(j.ToString)

                        End If
                    End If

                    ' For example, if plug-in 0 "P" has FirmwareList ["1"] and firmware 1 has
                    ' Compatib ["P"], then Compatib becomes ["P", "0"]. The Contains checks
                    ' prevent duplicates on repeated calls.
                    If ListaPlug.Item(i).FirmwareList.Contains(j.ToString) Then
                        If Not ListaFirm.Item(j).Compatib.Contains(i.ToString) Then
                            ListaFirm.Item(j).Compatib.Add(i.ToString)
                        End If
                    End If

                Next
            Next

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns the position within the plug-in's own FirmwareList, not the firmware's index in
    ''' ListaFrm, of the firmware whose name matches nome case-insensitively. It returns -1 if none
    ''' matches. FirmwareList entries must already be index strings; a leftover name makes CInt
    ''' throw, which shows a message box and returns -1.
    ''' </summary>
    Public Function IndiceFirmware(ByVal nome As String, ByRef Lista As ClsPrgSingle, ByRef ListaFrm As ClsFrm) As Integer
        Dim i As Integer
        Try
            If ListaFrm.Count <> 0 Then
                For i = 0 To Lista.FirmwareList.Count - 1
                    If nome.ToUpper = ListaFrm.Item(CInt(Lista.FirmwareList.Item(i))).Nomefirmware.ToUpper Then
                        Return (i)
                    End If
                Next
            End If
            Return (-1)

        Catch

            MsgBox("Function IndiceFirmware")
            Return (-1)

        End Try

    End Function

    ''' <summary>
    ''' Returns the index of the first plug-in whose ProgrammerName equals nome case-insensitively,
    ''' or -1 if there is none or an exception occurs.
    ''' </summary>
    Public Function IndicePlugIn(ByVal nome As String, ByVal Lista As ClsPrg) As Integer
        Dim i As Integer
        Try
            If Lista.Count <> 0 Then
                For i = 0 To Lista.Count - 1
                    If nome.ToUpper = Lista.Item(i).ProgrammerName.ToUpper Then
                        Return (i)
                    End If
                Next
            End If
            Return (-1)

        Catch

            MsgBox("Function IndicePlugIn")
            Return (-1)

        End Try

    End Function


    ''' <summary>
    ''' Copies the rows of table "Indice", sorted by Criterio, into Lista, one new object per row.
    ''' Lista always has at least one slot: with no rows it holds a single Nothing element. An
    ''' exception in a mandatory column returns False, leaving Lista partly filled.
    ''' </summary>
    Public Function CaricaListaCassetti(ByRef ds As DataSet, ByRef Lista() As ClsListaCassetti, ByVal Criterio As String) As Boolean
        Dim i As Integer

        Try

            ReDim Lista(0)
            Dim Y As DataRow()

            ' An empty filter selects every row, and Criterio is used only as the sort expression.
            Y = ds.Tables("Indice").Select("", Criterio)

            If Y.Length <> 0 Then
                For i = 0 To Y.Length - 1
                    ' The array grows by one slot per row while keeping earlier entries.
                    ReDim Preserve Lista(i)
                    Lista(i) = New ClsListaCassetti
                    Lista(i).ID = CStr(Y(i)("ID"))

                    Lista(i).IDCassetto = CLng(Y(i)("IDCassetto"))
                    Lista(i).nomecassetto = CStr(Y(i)("NomeCassetto"))
                    Lista(i).TipoCassetto = CStr(Y(i)("TipoCassetto"))
                    Lista(i).DataOraSalvataggio = Y(i)("DataOra")
                    Lista(i).VersioneTabella = CLng(Y(i)("VersioneTabella"))
                    Lista(i).RevisioneTabella = CLng(Y(i)("RevisioneTabella"))
                    Lista(i).NomePlugIn = CStr(Y(i)("NomePlugIn"))
                    Lista(i).VersionePlugIn = CLng(Y(i)("VersionePlugIn"))

                    ' These columns are optional: if RevisionePlugIn is missing or null, both
                    ' fields keep their defaults, because the failure also skips the Firmware
                    ' read.
                    Try
                        Lista(i).RevisionePlugin = CLng(Y(i)("RevisionePlugIn"))
                        Lista(i).Firmware = CStr(Y(i)("Firmware"))
                    Catch
                    End Try

                Next
            Else
                ReDim Lista(0)
                Lista(0) = Nothing
            End If

            Return (True)

        Catch

            Return (False)

        End Try


    End Function

End Class
