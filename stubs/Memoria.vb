Imports System.IO
Imports System.Text

''' <summary>
''' Stand-in for the memory (flash and RAM) of a radio: the bytes the stand-in radio holds, kept in
''' an S-record file (S1, S2 or S3 records are read; S3 records of up to 32 bytes are written). An
''' address that holds nothing reads FF, as erased flash does.
''' </summary>
Public Class Memoria
    Public ReadOnly NomeFile As String
    Private ReadOnly celle As New Dictionary(Of Long, Byte)
    Private dataFile As Date
    Private modificata As Boolean

    Public Sub New(ByVal nomeFile As String)
        Me.NomeFile = nomeFile
        Carica()
    End Sub

    Default Public Property Item(ByVal indirizzo As Long) As Byte
        Get
            Dim v As Byte
            If celle.TryGetValue(indirizzo, v) Then Return v
            Return &HFF
        End Get
        Set(ByVal v As Byte)
            celle(indirizzo) = v
            modificata = True
        End Set
    End Property

    ''' <summary>Erases n bytes from indirizzo: they read FF again.</summary>
    Public Sub Cancella(ByVal indirizzo As Long, ByVal n As Long)
        For a As Long = indirizzo To indirizzo + n - 1
            celle.Remove(a)
        Next
        modificata = True
    End Sub

    ''' <summary>Reads the file again when another program (the BDM stand-in) has written it.</summary>
    Public Sub RicaricaSeCambiata()
        If File.Exists(NomeFile) AndAlso File.GetLastWriteTimeUtc(NomeFile) <> dataFile Then Carica()
    End Sub

    Private Sub Carica()
        celle.Clear()
        modificata = False
        If Not File.Exists(NomeFile) Then Return
        For Each riga As String In File.ReadAllLines(NomeFile)
            riga = riga.Trim
            If riga.Length < 4 OrElse riga(0) <> "S"c OrElse riga(1) < "1"c OrElse riga(1) > "3"c Then Continue For
            Dim lenIndy As Integer = Val(riga(1)) + 1
            Dim n As Integer = Convert.ToInt32(riga.Substring(2, 2), 16)
            Dim indy As Long = Convert.ToInt64(riga.Substring(4, lenIndy * 2), 16)
            For i As Integer = 0 To n - lenIndy - 2
                celle(indy + i) = Convert.ToByte(riga.Substring(4 + lenIndy * 2 + i * 2, 2), 16)
            Next
        Next
        dataFile = File.GetLastWriteTimeUtc(NomeFile)
    End Sub

    ''' <summary>Writes the file when something changed since it was read or written.</summary>
    Public Sub Salva()
        If Not modificata Then Return
        Dim indirizzi As New List(Of Long)(celle.Keys)
        indirizzi.Sort()
        Dim testo As New StringBuilder
        Dim i As Integer = 0
        While i < indirizzi.Count
            ' One record holds up to 32 consecutive addresses.
            Dim n As Integer = 1
            While n < 32 AndAlso i + n < indirizzi.Count AndAlso indirizzi(i + n) = indirizzi(i) + n
                n += 1
            End While
            Dim record As New List(Of Byte)
            record.Add(CByte(n + 5))
            For k As Integer = 3 To 0 Step -1
                record.Add(CByte((indirizzi(i) >> (8 * k)) And &HFF))
            Next
            For k As Integer = 0 To n - 1
                record.Add(celle(indirizzi(i + k)))
            Next
            Dim somma As Integer = 0
            testo.Append("S3")
            For Each b As Byte In record
                somma += b
                testo.Append(b.ToString("X2"))
            Next
            testo.Append((255 - (somma And 255)).ToString("X2")).Append(vbLf)
            i += n
        End While
        testo.Append("S70500000000FA").Append(vbLf)
        File.WriteAllText(NomeFile, testo.ToString)
        dataFile = File.GetLastWriteTimeUtc(NomeFile)
        modificata = False
    End Sub
End Class
