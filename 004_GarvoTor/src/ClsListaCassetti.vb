' Holds the record of one saved cassetto: its identifier, name, type, save time, table version,
' and the plug-in and firmware it was built for. It works with the FirmPlugUtil lists to judge
' whether that cassetto fits the available firmware and programmers. inizializza gives a record a
' fresh GUID and blank values. The deletion routine edits the caller's DataSet, saves it through
' ClsCfg and then refills the caller's cassetto array from it. Errors in these routines show a
' message box and become a failure result rather than an exception.
Option Strict Off
Option Explicit On


Public Class ClsListaCassetti

    Public ID As String
    Public IDCassetto As Long
    Public nomecassetto As String
    Public TipoCassetto As String
    ''' <summary>
    ''' Typed as Object, and inizializza stores an empty string in it rather than a date.
    ''' </summary>
    Public DataOraSalvataggio As Object
    Public VersioneTabella As Long
    Public RevisioneTabella As Long

    Public NomePlugIn As String
    Public VersionePlugIn As Long
    Public RevisionePlugin As Long
    Public Firmware As String


    ''' <summary>
    ''' Blanks the text fields, zeroes the numeric fields it touches and assigns a new GUID, so
    ''' every call yields a different ID.
    ''' </summary>
    Public Sub inizializza()
        ID = CreateGUID()
        IDCassetto = 0
        DataOraSalvataggio = ""
        nomecassetto = ""
        TipoCassetto = ""
        VersioneTabella = 0
        RevisioneTabella = 0
        NomePlugIn = ""
        RevisionePlugin = 0
        Firmware = ""

    End Sub

    ''' <summary>
    ''' Returns a new GUID in its hyphenated 36-character text form, upper-cased.
    ''' </summary>
    Private Function CreateGUID() As String
        Dim bGuid(15) As Byte
        Dim bChar As String = Space(128)

        CreateGUID = System.Guid.NewGuid.ToString.ToUpper()
    End Function

    ''' <summary>
    ''' Returns True at the first firmware whose Nomefirmware equals Firmware exactly, paired with a
    ''' programmer whose name minus its last character equals NomePlugIn and whose last character,
    ''' read as a number, is at least VersionePlugIn. Example: "ABC3" with NomePlugIn "ABC" and
    ''' VersionePlugIn 2 gives True, while VersionePlugIn 4 keeps searching.
    ''' </summary>
    Function ControllaSeCompatibile(ByRef ListaFrm As FirmPlugUtil.ClsFrm, ByRef ListaPrg As FirmPlugUtil.ClsPrg) As Boolean
        Try
            Dim Compatibile As Boolean = False
            For j As Integer = 0 To ListaFrm.Count - 1

                If (Firmware = ListaFrm.Item(j).Nomefirmware) Then
                    For k As Integer = 0 To ListaPrg.Count - 1
                        ' An empty ProgrammerName makes the length -1 and Left throws; a
                        ' non-numeric last character fails the Long conversion below. Either way,
                        ' the catch ends in False.
                        Dim Tmpstr As String = Microsoft.VisualBasic.Left(ListaPrg.Item(k).ProgrammerName, Microsoft.VisualBasic.Len(ListaPrg.Item(k).ProgrammerName) - 1)

                        If (NomePlugIn = Tmpstr) Then
                            Dim IdTmp As Long = Microsoft.VisualBasic.Right(ListaPrg.Item(k).ProgrammerName, 1)
                            If (VersionePlugIn <= IdTmp) Then

                                Compatibile = True
                                Return Compatibile
                            End If

                        End If
                    Next
                End If
            Next
            Return Compatibile

        Catch
            MsgBox("Function ControllaSeCompatibile of Class ClsListaCassetti")
        End Try
        Return False

    End Function
    ''' <summary>
    ''' Removes the "Indice" row with this ID and every table named "EMC_" plus that ID, saves the
    ''' DataSet to nomefilecfg and reloads ListaCassetti by DataOra ascending. Returns False when no
    ''' row matches or any step throws.
    ''' </summary>
    Function CancellaTabelleDelCassettoSelezionato(ByRef ds As DataSet, ByVal ID As String, ByRef ListaCassetti() As ClsListaCassetti, ByVal nomefilecfg As String) As Boolean
        Try

            ' Single quotes are doubled so the ID cannot end the filter's string literal early.
            Dim listaCfg() As DataRow = ds.Tables("Indice").Select(("ID ='" & Replace(ID, "'", "''") & "'"))
            If listaCfg.Length = 0 Then Exit Function

            Dim Tmp As String = "EMC_" & CStr(listaCfg(0)("ID"))

            For i As Integer = 0 To listaCfg.Length - 1
                ds.Tables("Indice").Rows.Remove(listaCfg(i))
            Next
            Dim j As Integer
            If ds.Tables.Count Then
                j = 0
                ' The scan restarts at 0 after each removal because the collection shifts down. It
                ' stops when j reaches the table count, which happens at once if the removals
                ' leave no tables.
                Do
                    If ds.Tables(j).TableName.StartsWith(Tmp) Then
                        ds.Tables.Remove(ds.Tables(j).TableName)
                        j = 0
                    Else
                        j += 1
                    End If

                Loop Until j = ds.Tables.Count

            End If

            ' The DataSet is saved first and the array is rebuilt from it, so the array reflects
            ' the deletion.
            Dim c As New ClsCfg
            c.SalvaDb(nomefilecfg, ds)
            c = Nothing
            Dim p As New FirmPlugUtil
            p.CaricaListaCassetti(ds, ListaCassetti, "DataOra ASC")

            CancellaTabelleDelCassettoSelezionato = True


        Catch Err As Exception
            MsgBox("Function CancellaTabelleDelCassettoSelezionato of CLass ClsListaCassetti")
            CancellaTabelleDelCassettoSelezionato = False
        End Try

    End Function


    ''' <summary>
    ''' Returns 0 when a programmer named exactly NomePlug lists the text of IndFirm in its
    ''' FirmwareList, for example IndFirm 7 against entry "7", and 1 otherwise. An exception shows a
    ''' message box and leaves the 1 set before the loop.
    ''' </summary>
    Function RicavaPlugInEFirmware(ByRef IndFirm As Long, ByRef IndPlug As Long, ByVal NomeFirm As String, ByVal NomePlug As String, ByRef ListaFrm As FirmPlugUtil.ClsFrm, ByRef ListaPrg As FirmPlugUtil.ClsPrg) As Long
        Try
            RicavaPlugInEFirmware = 1
            For i As Integer = 0 To ListaPrg.Count - 1
                If ListaPrg(i).ProgrammerName = NomePlug Then
                    For j As Integer = 0 To ListaPrg(i).FirmwareList.Count - 1
                        If ListaPrg(i).FirmwareList(j) = IndFirm.ToString Then
                            RicavaPlugInEFirmware = 0
                            Exit Function
                        End If
                    Next
                End If
            Next

        Catch
            MsgBox("Function RicavaPlugInEFirmware of CLass ClsListaCassetti")
        End Try

    End Function


    ''' <summary>
    ''' Outcome of a compatibility check, under the names its callers use: 0 nothing is loaded,
    ''' 1 the module is loaded as it is, 2 and 3 the module's own firmware is made current first.
    ''' </summary>
    Enum TipoCompatibilita
        ''' <summary>
        ''' Aliases share underlying values, so Forzabile = CompatibileOldFirmware compares True and
        ''' no check on the value can tell them apart. ToString on a shared value may give any of
        ''' its names.
        ''' </summary>
        Incompatibile = 0
        ErroreBloccante = 0
        Nessuno = 0
        NON_Compatibile = 0
        Compatibile = 1
        Corretto = 1
        CassettoPagina = 1
        CompatibileOldFirmware = 2
        Forzabile = 2
        CassettoPaginaSpecifico = 2
        CompatibileAncheNonVersione = 2
        CompatibileNewFirmware = 3
        Plugin = 3
        CompatibileNonDiVersioneESpecifico = 3
    End Enum

End Class
