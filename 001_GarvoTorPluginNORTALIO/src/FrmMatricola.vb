' Collects a 14-character serial and an 8-character warehouse code, checks them, and logs them as
' one row in a MySQL table. `inizializza` must run first: it pads the previous serial, splits it
' across three text boxes and sets the label captions. On confirm, `SalvaMatrInDb` validates the
' input, reads connection settings from an INI file and builds eight identifier strings from
' `Loc_strutt.parametri`. It then runs the INSERT. After a successful save the form only hides, so
' the caller can read `matricola`, `codicemag` and `incmatricola` afterwards.
Imports MySql.Data.MySqlClient

Public Class FrmMatricola

    Public matricola As String
    Public codicemag As String
    Public incmatricola As Boolean

    ''' <summary>
    ''' Page key passed to `LeggiStr` to fetch this form's captions by index.
    ''' </summary>
    Const nometabpag As String = "PagMatricola"

    ''' <summary>
    ''' Set by `inizializza` and read by `SalvaMatrInDb` for the customer name, the ad-hoc code and
    ''' the eight identifier fields.
    ''' </summary>
    Private Loc_strutt As Parametri_Radio_Cassetto


    ''' <summary>
    ''' Joined text of the three serial boxes, rebuilt on each save attempt.
    ''' </summary>
    Private matr As String

    ''' <summary>
    ''' A Nothing serial becomes "0". Any serial is then left-padded with zeros to 14 characters, so
    ''' "123" becomes "00000000000123". The first 8 characters go to `TxtApp`, the 9th to `TxtGr`
    ''' and the last 5 to `TxtCode`. A serial longer than 14 characters is not trimmed, so
    ''' characters past the 14th are dropped from the boxes.
    ''' </summary>
    Public Sub inizializza(ByVal strutt As Parametri_Radio_Cassetto, ByVal codiceprec As String, ByVal matrprec As String, ByVal incauto As Boolean)

        Dim dbConConfig As New MySqlConnection
        matr = ""
        incmatricola = incauto

        matricola = matrprec

        If IsNothing(matricola) Then
            matricola = "0"
        End If

        While matricola.Length < 14

            matricola = "0" & matricola

        End While
        codicemag = codiceprec

        Me.Loc_strutt = strutt

        TxtApp.MaxLength = 8
        TxtApp.Text = matricola.Substring(0, 8)
        TxtGr.MaxLength = 1
        TxtGr.Text = matricola.Substring(8, 1)
        TxtCode.MaxLength = 5
        TxtCode.Text = matricola.Substring(9, 5)


        Me.LblMatr.Text = LeggiStr(0, nometabpag)
        LblMatr.AutoSize = True

        TxtCodMagaz.MaxLength = 8

        TxtCodMagaz.Text = codicemag

        LblCodMagaz.Text = LeggiStr(1, nometabpag)
        LblCodMagaz.AutoSize = True

        CmdConferma.Text = LeggiStr(10, nometabpag)
        CmdAnnulla.Text = LeggiStr(11, nometabpag)

        LblM1.Text = "-"
        LblM2.Text = "-"
        ' Setting the checkbox raises `CheckBox1_CheckedChanged`, which writes the same value back
        ' to `incmatricola`.
        If incmatricola Then
            CheckBox1.CheckState = CheckState.Checked
        Else
            CheckBox1.CheckState = CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' Returns "" if any part is blank or whitespace, so the 14-character check that follows
    ''' rejects partial input.
    ''' </summary>
    Private Function unisciText(ByVal txt1 As String, ByVal txt2 As String, ByVal txt3 As String) As String

        If txt1.Trim = "" Or txt2.Trim = "" Or txt3.Trim = "" Then
            Return ""
        End If

        Return (txt1 & txt2 & txt3)

    End Function


    Private Function SalvaMatrInDb() As Boolean

        Dim NomeDb As String
        Dim NomeTabella As String
        Dim NomeHost As String
        Dim NomeUtente As String
        Dim Password As String

        Dim QUERYINSERIMENTO As String
        Dim dbConConfig As New MySqlConnection
        Dim dbCmdConfig As New MySqlCommand
        Dim k As Integer
        Dim appoutf As String = ""
        Dim appout_q As String = ""
        Dim appoutgr As String = ""
        Dim appoutcod As String = ""


        Dim appoutk As String = ""
        Dim appoutl As String = ""
        Dim appoutm As String = ""
        Dim appoutw As String = ""

        Dim matricolamag As String
        Dim dt As New DataTable

        ' The box `MaxLength` values are 8, 1 and 5, so only fully filled boxes reach 14
        ' characters, for example "AB12CD34" + "X" + "00042".
        matr = (unisciText(TxtApp.Text, TxtGr.Text, TxtCode.Text))
        If matr.Length <> 14 Then
            MessageBox.Show("Controllare la matricola inserita. Deve essere di 14 caratteri!", "ERRORE", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If IsNumeric(matr.Substring(9, 5)) = False Then
            MessageBox.Show("Controllare la matricola inserita. Gli ultimi sei caratteri devono essere numerici!", "ERRORE", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        matricola = matr.ToUpper
        ' Dashed form used for both serial columns, for example "AB12CD34-X-00042".
        matricolamag = matricola.Substring(0, 8) & "-" & matricola.Substring(8, 1) & "-" & matricola.Substring(9, 5)

        If Me.TxtCodMagaz.TextLength <> 8 Then
            MessageBox.Show("Controllare il codice inserito. Deve essere di 8 caratteri!", "ERRORE", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Me.codicemag = Me.TxtCodMagaz.Text.ToUpper

        ' Writes the upper-cased segments back so the boxes match what is stored.
        TxtApp.Text = matricola.Substring(0, 8)
        TxtGr.Text = matricola.Substring(8, 1)
        TxtCode.Text = matricola.Substring(9, 5)

        Cursor.Current = Cursors.WaitCursor

        Dim inimatr As New cInifile
        inimatr.Path = DirPrinc & "dbMatr.ini"

        ' If the INI file is missing, built-in defaults are used. The message is shown, but the
        ' save still goes ahead.
        If Not System.IO.File.Exists(inimatr.Path) Then

            NomeDb = "Clienti"
            NomeUtente = "clienti"
            NomeHost = "192.168.0.3"
            Password = "<db-password>"
            NomeTabella = "MatrVeicCF"

            MessageBox.Show("Errore, file INI non trovato.", "ATTENZIONE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Each value comes from section COLDFIRE, and the given default is used when the key
            ' is absent.
            NomeDb = LeggiCampoini(inimatr, "COLDFIRE", "nomeDb", "Clienti")
            NomeUtente = LeggiCampoini(inimatr, "COLDFIRE", "nomeUtente", "clienti")
            NomeHost = LeggiCampoini(inimatr, "COLDFIRE", "nomeServer", "192.168.0.3")
            Password = LeggiCampoini(inimatr, "COLDFIRE", "Password", "<db-password>")
            NomeTabella = LeggiCampoini(inimatr, "COLDFIRE", "Tabella", "MatrVeicCF")

        End If

        ' k runs from 0 to 7, so each identifier string gets eight characters, one per position of
        ' its source parameter.
        For k = 0 To 9 - 2
            ''i
            appoutf = appoutf & RitornaLettera(Loc_strutt.parametri.i, k)
            appoutgr = appoutgr & RitornaLettera(Loc_strutt.parametri.j, k)
            ''q
            appout_q = appout_q & RitornaLettera(Loc_strutt.parametri.q, k)

            appoutcod = appoutcod & RitornaLettera(Loc_strutt.parametri.k, k)
            appoutk = appoutk & RitornaLettera(Loc_strutt.parametri.l, k)
            appoutl = appoutl & RitornaLettera(Loc_strutt.parametri.m, k)
            appoutm = appoutm & RitornaLettera(Loc_strutt.parametri.n, k)
            ''w
            appoutw = appoutw & RitornaLettera(Loc_strutt.parametri.w, k)

        Next

        ' Returns False, and so keeps the form open, when the connection cannot be opened.
        If ConnectToMySQL(NomeUtente, Password, NomeHost, NomeDb, dbConConfig) = False Then
            MessageBox.Show("Database non aperto correttamente srv : " & NomeHost & " db : " & NomeDb, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Cursors.Default
            Return False
        End If

        ' The table name comes from the INI file and is concatenated into the SQL text. Most
        ' values are bound as parameters. `"" &` turns a Nothing value into an empty string.
        QUERYINSERIMENTO = "INSERT INTO " & NomeTabella & _
                " (CLIENTE,INSERIT,CONFIGURAZ,FIRMWARE,CODICE_MAG,N_APPARATI,NUM_MATR_I,NUM_MATR_F,NOME_SOFTWARE,ID_I,ID_J,ID_Q,ID_K,ID_L,ID_M,ID_N,ID_W,CODICE_ADHOC,DATA) VALUES("

        QUERYINSERIMENTO = QUERYINSERIMENTO & "@CLIENTE,"
        dbCmdConfig.Parameters.AddWithValue("@CLIENTE", "" & Loc_strutt.parametri.nome_cliente_int)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@INSERIT,"
        dbCmdConfig.Parameters.AddWithValue("@INSERIT", "" & UserName)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@CONFIGURAZ,"
        dbCmdConfig.Parameters.AddWithValue("@CONFIGURAZ", "" & NomeFileConfigurazione)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@FIRMWARE,"
        dbCmdConfig.Parameters.AddWithValue("@FIRMWARE", "" & Nomefirmware)

        QUERYINSERIMENTO = QUERYINSERIMENTO & "@CODICE_MAG,"
        dbCmdConfig.Parameters.AddWithValue("@CODICE_MAG", TxtCodMagaz.Text.ToUpper)

        ' `N_APPARATI` is always the literal '1'.
        QUERYINSERIMENTO = QUERYINSERIMENTO & "'1',"

        QUERYINSERIMENTO = QUERYINSERIMENTO & "@NUM_MATR_I,"
        ' The start and end serial columns both get the same single serial.
        dbCmdConfig.Parameters.AddWithValue("@NUM_MATR_I", matricolamag)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@NUM_MATR_F,"
        dbCmdConfig.Parameters.AddWithValue("@NUM_MATR_F", matricolamag)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@NOME_SOFTWARE,"
        ' Concatenation gives "NORTALIO", the same text as the plugin namespace suffix.
        dbCmdConfig.Parameters.AddWithValue("@NOME_SOFTWARE", "9SW0FWW" & 0L)

        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_I,"
        dbCmdConfig.Parameters.AddWithValue("@ID_I", appoutf)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_J,"
        dbCmdConfig.Parameters.AddWithValue("@ID_J", appoutgr)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_Q,"
        dbCmdConfig.Parameters.AddWithValue("@ID_Q", appout_q)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_K,"
        dbCmdConfig.Parameters.AddWithValue("@ID_K", appoutcod)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_L,"
        dbCmdConfig.Parameters.AddWithValue("@ID_L", appoutk)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_M,"
        dbCmdConfig.Parameters.AddWithValue("@ID_M", appoutl)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_N,"
        dbCmdConfig.Parameters.AddWithValue("@ID_N", appoutm)
        QUERYINSERIMENTO = QUERYINSERIMENTO & "@ID_W,"
        dbCmdConfig.Parameters.AddWithValue("@ID_W", appoutw)

        QUERYINSERIMENTO = QUERYINSERIMENTO & "@CODICE_ADHOC,"
        dbCmdConfig.Parameters.AddWithValue("@CODICE_ADHOC", "" & Loc_strutt.parametri.codice_adhoc)

        Dim d As Date = Now

        ' The timestamp is built from local time components without zero padding.
        QUERYINSERIMENTO = QUERYINSERIMENTO & "'" & d.Year & "-" & d.Month & "-" & d.Day & " " & d.Hour & ":" & d.Minute & ":" & d.Second & "')"


        With dbCmdConfig
            .Connection = dbConConfig
            .CommandText = QUERYINSERIMENTO
            .CommandType = CommandType.Text
            ' On any failure the connection is closed, the cursor is reset and False is returned,
            ' so the form stays open for another attempt.
            Try
                .ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show("Query Error", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dbConConfig.Close()
                Cursor.Current = Cursors.Default
                Return False
            End Try
        End With

        dbConConfig.Close()

        Cursor.Current = Cursors.Default

        Return True

    End Function


    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal.
    ''' </summary>
    Private Function AggiustaCampo(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function


    ''' <summary>
    ''' Takes the character at 0-based `posiz` and uses its character code as an index into
    ''' `ConstLettereAbilitateIDUT`. If there is no character at that position, or the lookup fails,
    ''' `Asc` or the indexing throws and a single space is returned instead.
    ''' </summary>
    Private Function RitornaLettera(ByVal stringa As String, ByVal posiz As Integer) As String
        Try
            Return ConstLettereAbilitateIDUT(Asc(Mid(stringa, posiz + 1, 1)))
        Catch
            Return " "

        End Try

    End Function

    Private Sub CmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnnulla.Click
        ' Cancel disposes the form, so the caller gets no hidden form to read values from.
        Me.Dispose(True)
    End Sub

    Private Sub CmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdConferma.Click

        ' The form hides only after a successful save. On failure it stays visible with the error
        ' already shown.
        If SalvaMatrInDb() Then
            If Me.incmatricola = True Then
                Try
                    Dim npz As String = ""
                    npz = matricola.Substring(9, 5)
                    ' Moves the stored serial to the next number, for example "AB12CD34X00042"
                    ' becomes "AB12CD34X00043". The boxes are not updated. Any conversion error is
                    ' swallowed, which leaves the serial unchanged.
                    matricola = matricola.Substring(0, 9) & Format(CInt(npz) + 1, "00000")
                Catch ex As Exception

                End Try
            End If

            Me.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' The password is wrapped in single quotes in the connection string. The connection opens only
    ''' when it is Closed. A connection in any other state is reported as success without being
    ''' opened again.
    ''' </summary>
    Public Function ConnectToMySQL(ByRef Username As String, ByRef Password As String, _
        ByRef Host As String, ByRef DataBaseName As String, ByRef DBConnection As MySqlConnection) As Boolean

        DBConnection.ConnectionString = "Server=" & Host & ";Database= " _
            & DataBaseName & ";user id= " & Username & ";password='" & Password & "';"

        If DBConnection.State = ConnectionState.Closed Then

            Try
                DBConnection.Open()
            Catch ex As Exception
                Return False

            End Try
            Return True
        Else

            Return True
        End If

    End Function

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.CheckState = CheckState.Checked Then
            incmatricola = True
        Else
            incmatricola = False
        End If
    End Sub
End Class
