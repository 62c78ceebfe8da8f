''' <summary>
''' Thread-safe queue of received Indy frames. A frame body is caller (3 bytes), called (3),
''' message type (2), then the reply data.
''' </summary>
Public Class ClsCollectionMessaggi
    Public Structure messaggiocompleto
        Public messorig() As Byte
        Public lenmessorig As Integer
        Public Chiamante As Long
        Public Chiamato As Long
        Public tipomess As Integer
        Public risp() As Byte
        Public lenrisp As Integer
    End Structure

    Private messaggi As New List(Of messaggiocompleto)

    Public Overloads Function Add(ByVal Frame() As Byte, ByVal Lung As Integer) As Integer
        Dim m As messaggiocompleto
        ' A Lung of 0 gives ReDim an upper bound of -1, which is an empty array. A Lung longer
        ' than Frame makes Array.Copy throw before anything is queued.
        ReDim m.messorig(Lung - 1)
        Array.Copy(Frame, m.messorig, Lung)
        m.lenmessorig = Lung
        ' A shorter frame keeps only the copy: Chiamante, Chiamato, tipomess and lenrisp stay 0.
        If Lung >= 8 Then
            ' These are big-endian numbers: bytes 00 00 02 give 2, and 03 00 at Frame(6..7) give
            ' type 300h.
            m.Chiamante = (CLng(Frame(0)) << 16) Or (CLng(Frame(1)) << 8) Or Frame(2)
            m.Chiamato = (CLng(Frame(3)) << 16) Or (CLng(Frame(4)) << 8) Or Frame(5)
            m.tipomess = (CInt(Frame(6)) << 8) Or Frame(7)
            m.lenrisp = Lung - 8
            ' Math.Max keeps at least one element, so an 8-byte frame has lenrisp 0 but a one-byte
            ' risp; read lenrisp, not risp.Length.
            ReDim m.risp(Math.Max(m.lenrisp - 1, 0))
            Array.Copy(Frame, 8, m.risp, 0, m.lenrisp)
        Else
            m.risp = New Byte() {}
        End If
        Return Add(m)
    End Function

    Public Overloads Function Add(ByVal Messaggio As messaggiocompleto) As Integer
        SyncLock messaggi
            messaggi.Add(Messaggio)
            ' This returns the new message's index plus one. Count, Item and RemoveAt each lock
            ' separately, so another thread can shift the indices between those calls.
            Return messaggi.Count
        End SyncLock
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            SyncLock messaggi
                Return messaggi.Count
            End SyncLock
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Indice As Integer) As messaggiocompleto
        Get
            SyncLock messaggi
                Return messaggi(Indice)
            End SyncLock
        End Get
    End Property

    Public Sub RemoveAt(ByVal Indice As Integer)
        SyncLock messaggi
            messaggi.RemoveAt(Indice)
        End SyncLock
    End Sub
End Class
