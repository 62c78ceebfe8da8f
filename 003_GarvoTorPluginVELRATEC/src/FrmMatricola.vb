' Dialog that collects a five-digit serial number and a warehouse code, then records them as one
' row in the MySQL table WARD. The row also holds the device parameters the caller passes in. The
' caller must run inizializza before showing the form, because it fills the fields and labels and
' stores the parameter structure that the save reads. Confirming runs SalvaMatrInDb, which reads
' connection settings from an INI file, maps eight parameter strings to letters, opens the
' connection through ConnectToMySQL and runs a parametrized INSERT. After the form closes, the
' caller reads matricola, codicemag and incmatricola from the public fields.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Public Class FrmMatricola
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the zero-padded serial, but after a save with auto-increment on it holds the next
    ''' number unpadded, so "00041" becomes "42".
    ''' </summary>
    Public matricola As String
    Public codicemag As String
    ''' <summary>
    ''' Kept in step with CheckBox1, both at initialization and whenever the box changes.
    ''' </summary>
    Public incmatricola As Boolean
    ''' <summary>
    ''' Page name passed to Program.LeggiStr to pick this dialog's captions.
    ''' </summary>
    Const nometabpag As String = "PagMatricola"
    ''' <summary>
    ''' Set only by inizializza and read by SalvaMatrInDb, so confirming before initialization has
    ''' no parameters to save.
    ''' </summary>
    Dim Loc_strutt As Parametri_Radio_Cassetto 'struttura contenente i parametri 

    Public Sub New()
        InitializeComponent()
    End Sub

    'routine di inizializzazione
    Public Sub inizializza(ByVal strutt As Parametri_Radio_Cassetto, ByVal codiceprec As String, ByVal matrprec As String, ByVal incauto As Boolean)

        Dim DBConnectionOpen As New MySqlConnection


        incmatricola = incauto
        matricola = matrprec
        ' A missing serial becomes "0", which the loop below pads to "00000"; "123" becomes
        ' "00123". Longer values are not trimmed, because MaxLength only limits what the user
        ' types.
        If IsNothing(matricola) Then matricola = "0"

        While matricola.Length < 5
            matricola = "0" & matricola
        End While

        codicemag = codiceprec
        Loc_strutt = strutt

        TxtMatr.MaxLength = 5
        TxtMatr.Text = matricola

        LblMatr.Text = Program.LeggiStr(0, nometabpag)
        LblMatr.AutoSize = True

        TxtCodMagaz.MaxLength = 8
        TxtCodMagaz.Text = codicemag

        LblCodMagaz.Text = Program.LeggiStr(1, nometabpag)
        LblCodMagaz.AutoSize = True

        CmdConferma.Text = Program.LeggiStr(10, nometabpag)
        CmdAnnulla.Text = Program.LeggiStr(11, nometabpag)

        ' Setting the state raises CheckedChanged, which writes the same value back into
        ' incmatricola.
        If incmatricola = True Then
            CheckBox1.CheckState = CheckState.Checked
        Else
            CheckBox1.CheckState = CheckState.Unchecked
        End If
    End Sub
    Private Function SalvaMatrInDb() As Boolean
        Dim gcomando As MySqlCommand
        Dim c_connection As MySqlConnection
        Dim k As Integer

        Dim LNomeDb As String
        Dim LUtente As String
        Dim LNomeServer As String
        Dim LPasswrd As String

        Dim Strcostruzione As String


        Dim Loc_i As String = ""
        Dim Loc_j As String = ""
        Dim Loc_q As String = ""
        Dim Loc_k As String = ""
        Dim Loc_l As String = ""
        Dim Loc_m As String = ""
        Dim Loc_n As String = ""
        Dim Loc_w As String = ""

        Dim myIniFile As cInifile
        Dim temp_data As Date
        Dim Dt As New DataTable



        'Creo la connessione e la imposto
        c_connection = New MySqlConnection

        'Creo il comando
        gcomando = New MySqlCommand

        ' The save uses the edited text rather than the initialized value, padded the same way, so
        ' "7" is stored as "00007".
        matricola = TxtMatr.Text
        codicemag = TxtCodMagaz.Text

        While matricola.Length < 5
            matricola = "0" & matricola
        End While

        ' The padded value is written back because the @num_matr parameters below read
        ' TxtMatr.Text, not matricola.
        TxtMatr.Text = matricola 'visualizzo il contenuto

        'imposta cursore su clessidra
        Cursor.Current = Cursors.WaitCursor

        myIniFile = New cInifile


        ' DirPrinc is concatenated directly, so it must already end with a directory separator.
        myIniFile.Path = DirPrinc & "dbMatr.ini"

        ' Without the INI file the built-in defaults are used, and the save still goes ahead after
        ' the message.
        If Not IO.File.Exists(myIniFile.Path) Then
            LNomeDb = "Clienti"
            LUtente = "clienti"
            LNomeServer = "dbserver.example"
            LPasswrd = "<password>"
            MessageBox.Show("Errore, file INI non trovato.", "ATTENZIONE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Lettura archivio Ini
            LNomeDb = LeggiCampoini(myIniFile, "DB", "nomeDb", "Clienti")
            LUtente = LeggiCampoini(myIniFile, "DB", "nomeUtente", "clienti")
            LNomeServer = LeggiCampoini(myIniFile, "DB", "nomeServer", "dbserver.example")
            LPasswrd = LeggiCampoini(myIniFile, "DB", "Password", "<password>")
        End If

        'mappatura caratteri piu significativi
        For k = 0 To 7
            Loc_i = Loc_i & RitornaLettera(Loc_strutt.parametri.i, k)
            Loc_j = Loc_j & RitornaLettera(Loc_strutt.parametri.j, k)
            Loc_q = Loc_q & RitornaLettera(Loc_strutt.parametri.q, k)
            Loc_k = Loc_k & RitornaLettera(Loc_strutt.parametri.k, k)
            Loc_l = Loc_l & RitornaLettera(Loc_strutt.parametri.l, k)
            Loc_m = Loc_m & RitornaLettera(Loc_strutt.parametri.m, k)
            Loc_n = Loc_n & RitornaLettera(Loc_strutt.parametri.n, k)
            Loc_w = Loc_w & RitornaLettera(Loc_strutt.parametri.w, k)
        Next k

        ' On failure the function leaves with its default result, False, so the dialog stays open.
        If ConnectToMySQL(LUtente, LPasswrd, LNomeServer, LNomeDb, c_connection) = False Then
            MessageBox.Show("Database non aperto correttamente srv : " & LNomeServer & " db : " & LNomeDb, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Cursors.Default
            Exit Function
        End If

        'CLIENTE,INSERIT,CONFIGURAZ,FIRMWARE,CODICE_MAG,N_APPARATI,NUM_MATR_I,NUM_MATR_F,NOME_SOFTWARE,ID_I,ID_J,ID_Q,ID_K,ID_L,ID_M,ID_N,ID_W,CODICE_ADHOC,DATA
        Strcostruzione = "INSERT INTO WARD " & _
        "(CLIENTE,INSERIT,CONFIGURAZ,FIRMWARE,CODICE_MAG,N_APPARATI,NUM_MATR_I,NUM_MATR_F,NOME_SOFTWARE,ID_I," & _
        "ID_J,ID_Q,ID_K,ID_L,ID_M,ID_N,ID_W," & _
        "CODICE_ADHOC,DATA) " & _
        "VALUES("

        Strcostruzione = Strcostruzione & "@cliente,"
        Strcostruzione = Strcostruzione & "@inserit,"
        Strcostruzione = Strcostruzione & "@configuraz,"
        Strcostruzione = Strcostruzione & "@firmware,"
        Strcostruzione = Strcostruzione & "@codice_mag,"
        ' One apparatus per row, which is why NUM_MATR_I and NUM_MATR_F both receive the same
        ' serial.
        Strcostruzione = Strcostruzione & "'1',"
        Strcostruzione = Strcostruzione & "@num_matr_i,"
        Strcostruzione = Strcostruzione & "@num_matr_f,"
        Strcostruzione = Strcostruzione & "@nome_software,"

        Strcostruzione = Strcostruzione & "@id_i,"
        Strcostruzione = Strcostruzione & "@id_j,"
        Strcostruzione = Strcostruzione & "@id_q,"
        Strcostruzione = Strcostruzione & "@id_k,"
        Strcostruzione = Strcostruzione & "@id_l,"
        Strcostruzione = Strcostruzione & "@id_m,"
        Strcostruzione = Strcostruzione & "@id_n,"
        Strcostruzione = Strcostruzione & "@id_w,"

        Strcostruzione = Strcostruzione & "@codice_adhoc,"

        ' The timestamp is taken from local time without zero padding, so 9:05:03 is written as
        ' "9:5:3".
        temp_data = Now()
        Strcostruzione = Strcostruzione & "'" & temp_data.Year & "-" & temp_data.Month & "-" & temp_data.Day & " " & temp_data.Hour & ":" & temp_data.Minute & ":" & temp_data.Second & "')"

        gcomando.Connection = c_connection
        gcomando.CommandText = Strcostruzione
        gcomando.CommandType = CommandType.Text

        ' Appending "" turns Nothing into an empty string, so every such parameter is sent as
        ' text.
        gcomando.Parameters.AddWithValue("@cliente", Loc_strutt.parametri.nome_cliente_int & "")
        gcomando.Parameters.AddWithValue("@inserit", UserName & "")
        gcomando.Parameters.AddWithValue("@configuraz", NomeFileConfigurazione & "")
        gcomando.Parameters.AddWithValue("@firmware", Nomefirmware & "")
        gcomando.Parameters.AddWithValue("@codice_mag", TxtCodMagaz.Text)
        gcomando.Parameters.AddWithValue("@num_matr_i", TxtMatr.Text)
        gcomando.Parameters.AddWithValue("@num_matr_f", TxtMatr.Text)
        gcomando.Parameters.AddWithValue("@nome_software", "9SW0YWW" & CStr(4))
        gcomando.Parameters.AddWithValue("@id_i", Loc_i)
        gcomando.Parameters.AddWithValue("@id_j", Loc_j)
        gcomando.Parameters.AddWithValue("@id_q", Loc_q)
        gcomando.Parameters.AddWithValue("@id_k", Loc_k)
        gcomando.Parameters.AddWithValue("@id_l", Loc_l)
        gcomando.Parameters.AddWithValue("@id_m", Loc_m)
        gcomando.Parameters.AddWithValue("@id_n", Loc_n)
        gcomando.Parameters.AddWithValue("@id_w", Loc_w)
        gcomando.Parameters.AddWithValue("@codice_adhoc", Loc_strutt.parametri.codice_adhoc & "")

        ' On any execution error the connection is closed, the cursor is restored and False keeps
        ' the dialog open so the user can retry.
        Try
            gcomando.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Query Error", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            c_connection.Close()
            Cursor.Current = Cursors.Default
            Return False
        End Try


        c_connection.Close()


        Cursor.Current = Cursors.Default

        Return True
    End Function

    Private Function AggiustaCampo(ByVal s As String) As String
        Return Replace(s, "'", "''")
    End Function

    ''' <summary>
    ''' Mid is 1-based, hence posiz + 1. The character code indexes ConstLettereAbilitateIDUT. An
    ''' empty character or an out-of-range index throws and yields a space.
    ''' </summary>
    Private Function RitornaLettera(ByVal stringa As String, ByVal posiz As Integer) As String
        Try
            Return ConstLettereAbilitateIDUT(Asc(Mid(stringa, posiz + 1, 1)))
        Catch ex As Exception
            Return (" ")
        End Try
    End Function
    Private Sub CmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnnulla.Click
        ' Closed first: a modal dialog only disposed leaves its owner disabled under Mono.
        Me.Close()
        Dispose(True)
    End Sub
    ''' <summary>
    ''' The serial advances only after a successful insert. A non-numeric serial makes CInt throw,
    ''' and the value is then left as typed.
    ''' </summary>
    Private Sub CmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdConferma.Click

        If SalvaMatrInDb() Then
            If incmatricola = True Then
                Try
                    matricola = CStr(CInt(matricola) + 1)
                Catch ex As Exception
                    'nop
                End Try
            End If
            ' Closed first: a modal dialog only hidden leaves its owner disabled under Mono.
            Close()
            Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Builds the connection string from the four settings, with the password in single quotes. It
    ''' returns True when the connection was opened or was already in a state other than Closed, and
    ''' False if Open throws.
    ''' </summary>
    Function ConnectToMySQL(ByRef Username As String, _
                            ByRef Password As String, _
                            ByRef Host As String, _
                            ByRef DataBaseName As String, _
                            ByRef DBConnection As MySqlConnection) As Boolean

        DBConnection.ConnectionString = "Server=" & Host & ";Database= " & DataBaseName & ";user id= " & Username & ";password='" & Password & "';"

        If DBConnection.State = ConnectionState.Closed Then
            Try
                DBConnection.Open()
                Return True
            Catch ex As Exception
                Return False

            End Try
        Else
            Return True
        End If
    End Function
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' CheckState 1 is Checked, so the Indeterminate state also counts as off.
        If CheckBox1.CheckState = 1 Then
            incmatricola = True
        Else
            incmatricola = False
        End If
    End Sub
End Class
