Imports System.IO.Ports

''' <summary>
''' Serial port driven by Rs232_Ward and Rs485_232_ColdFire, over System.IO.Ports.SerialPort.
''' Port n is the device that the environment variable GARVOTOR_COM&lt;n&gt; names, else COMn on
''' Windows and /dev/ttyS&lt;n-1&gt; elsewhere.
''' </summary>
Public Class Rs232
    Public Enum Mode
        NonOverlapped
        Overlapped
    End Enum
    Public Enum DataParity
        Parity_None = 0
        Parity_Odd
        Parity_Even
        Parity_Mark
    End Enum
    Public Enum DataStopBit
        StopBit_1 = 1
        StopBit_2
    End Enum

    Private porta As SerialPort
    Public Timeout As Integer = 70
    Public WorkingMode As Mode = Mode.NonOverlapped
    ''' <summary>Bytes of the last Read; Nothing when none came within Timeout.</summary>
    Public InputStream() As Byte

    Public Shared Function NomeDispositivo(ByVal Port As Integer) As String
        Dim nome As String = Environment.GetEnvironmentVariable("GARVOTOR_COM" & Port)
        If Not String.IsNullOrEmpty(nome) Then Return nome
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then Return "COM" & Port
        Return "/dev/ttyS" & (Port - 1)
    End Function

    Public Sub Open(ByVal Port As Integer, ByVal BaudRate As Integer, ByVal DataBit As Integer, ByVal Parity As DataParity, ByVal StopBit As DataStopBit, ByVal BufferSize As Integer)
        Close()
        porta = New SerialPort(NomeDispositivo(Port), BaudRate, CType(Parity, IO.Ports.Parity), DataBit, CType(StopBit, StopBits))
        porta.ReadBufferSize = BufferSize
        porta.WriteBufferSize = BufferSize
        porta.ReadTimeout = Math.Max(Timeout, 1)
        porta.Open()
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return porta IsNot Nothing AndAlso porta.IsOpen
        End Get
    End Property

    ''' <summary>Reads up to Bytes bytes into InputStream, waiting at most Timeout ms for the first.</summary>
    Public Function Read(ByVal Bytes As Integer) As Integer
        InputStream = Nothing
        Dim buf(Bytes - 1) As Byte
        Dim n As Integer
        Try
            n = porta.Read(buf, 0, Bytes)
        Catch ex As TimeoutException
            Return 0
        End Try
        ReDim Preserve buf(n - 1)
        InputStream = buf
        Return n
    End Function

    Public Overloads Sub Write(ByVal Buffer() As Byte)
        porta.Write(Buffer, 0, Buffer.Length)
    End Sub

    Public Overloads Sub Write(ByVal Buffer As String)
        Write(System.Text.Encoding.Default.GetBytes(Buffer))
    End Sub

    Public Sub Close()
        If porta IsNot Nothing Then
            porta.Close()
            porta = Nothing
        End If
    End Sub
End Class
