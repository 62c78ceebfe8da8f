''' <summary>
''' Helpers the program imports as GarvoTor.Funzioni: its string table (rslingua, LeggiStr), the
''' error box, ini reads and writes, and the activation file (Fpc.dat) that the program and its
''' plug-ins check with ControllaUtenteDaFile.
''' </summary>
Public Module Funzioni
    Public rslingua As New RdBStringhe
    Private Const TabellaUtente As String = "Utente"

    Public Sub ControllaErrori(ByVal Routine As String)
        ' The message reads the Err object, so this has to be called inside the Catch block.
        MessageBox.Show("Error " & Err.Number & " (" & Err.Description & ")in procedure" & Routine, "", MessageBoxButtons.OK)
    End Sub

    ''' <summary>The string num of table Tabella in the current language, "" when missing.</summary>
    Public Function LeggiStr(ByVal num As Long, ByRef Tabella As String) As String
        Try
            LeggiStr = rslingua.LeggiStr(num, Tabella)
        Catch
            LeggiStr = ""
        End Try
    End Function

    ''' <summary>Reads Section/Key; an empty value is replaced by DefaultVal, written back.</summary>
    Public Function LeggiScriviCampo(ByVal ini As cInifile, ByVal Section As String, ByVal Key As String, ByVal DefaultVal As String) As String
        Try
            With ini
                .Section = Section
                .Key = Key
                If .Value = "" Then
                    .Value = DefaultVal
                End If
                LeggiScriviCampo = .Value
            End With
        Catch
            ControllaErrori("Function LeggiScriviCampo of Module Funzioni")
        End Try
    End Function

    ''' <summary>Writes DefValore to Section/Key and returns what the file then holds.</summary>
    Public Function ScriviCampoIni(ByVal ini As cInifile, ByVal Section As String, ByVal Key As String, ByVal DefValore As String) As String
        Try
            With ini
                .Section = Section
                .Key = Key
                .Value = DefValore
                Return .Value
            End With
        Catch
            ControllaErrori("Function ScriviCampoIni of Module Funzioni")
        End Try
    End Function

    ''' <summary>
    ''' The activation code of a user name: 16 upper-case hexadecimal digits taken from the SHA-256
    ''' of the trimmed upper-case name. The user types it in four groups joined by dashes.
    ''' </summary>
    Public Function calcola_seriale(ByVal NomeUtente As String) As String
        Dim impronta() As Byte
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            impronta = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Trim(UCase(NomeUtente))))
        End Using
        Return BitConverter.ToString(impronta, 0, 8).Replace("-", "")
    End Function

    ''' <summary>Writes the activation file: table Utente, one row with Nome and Codice.</summary>
    Public Sub CreaFileUtente(ByVal NomeUtente As String, ByVal Codice As String, ByVal Percorso As String)
        Dim cfg As New ClsCfg
        Dim ds As New DataSet
        Dim tabella As DataTable = cfg.RicreaTabella(TabellaUtente, ds)
        cfg.AggiungiCampo("Nome", GetType(String), tabella)
        cfg.AggiungiCampo("Codice", GetType(String), tabella)
        tabella.Rows.Add(NomeUtente, Codice)
        cfg.SalvaDb(Percorso, ds)
    End Sub

    ''' <summary>
    ''' The user name stored in the activation file, only when its stored code is the one
    ''' calcola_seriale gives for that name; "" when the file is missing, unreadable or wrong.
    ''' </summary>
    Public Function ControllaUtenteDaFile(ByVal Percorso As String) As String
        Dim cfg As New ClsCfg
        Dim ds As New DataSet
        Try
            If Not cfg.ApriDB(Percorso, ds) Then Return ""
            Dim riga As DataRow = ds.Tables(TabellaUtente).Rows(0)
            Dim nome As String = CStr(riga("Nome"))
            If nome <> "" AndAlso CStr(riga("Codice")) = calcola_seriale(nome) Then Return nome
        Catch
        End Try
        Return ""
    End Function
End Module
