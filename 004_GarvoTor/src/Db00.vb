Imports System.io
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.Cryptography

#Region "Db"
Module Db00
  Private Const nometabpag As String = "PagErrori"
#Region "Crypt"
  Private Sub ControllaErrori(ByVal s As String)

  End Sub
  Public Sub EncryptFile(ByRef readStream As Stream, ByVal EncryptedFilePath As String, ByVal mprovider As System.Security.Cryptography.TripleDESCryptoServiceProvider)
    Dim TransformCrypt As ICryptoTransform = mprovider.CreateEncryptor()
    Dim WriteStream As FileStream = File.OpenWrite(EncryptedFilePath)
    Dim crStream As CryptoStream = New CryptoStream(WriteStream, TransformCrypt, CryptoStreamMode.Write)
    readStream.[Seek](0, SeekOrigin.Begin)
    Dim dataToWrite As Byte
    Try
      While True
        dataToWrite = readStream.ReadByte()
        crStream.WriteByte(dataToWrite)
      End While
    Catch
      crStream.FlushFinalBlock()
      crStream.Flush()
    End Try
    crStream.Close()
    readStream.Close()
  End Sub
  Public Sub EncryptStream(ByRef readStream As Stream, ByVal writeStream As Stream, ByVal mprovider As System.Security.Cryptography.TripleDESCryptoServiceProvider)
    Dim TransformCrypt As ICryptoTransform = mprovider.CreateEncryptor()
    Dim crStream As CryptoStream = New CryptoStream(writeStream, TransformCrypt, CryptoStreamMode.Write)
    readStream.[Seek](0, SeekOrigin.Begin)
    Dim dataToWrite As Byte
    Try
      While True
        dataToWrite = readStream.ReadByte()
        crStream.WriteByte(dataToWrite)
      End While
    Catch
      crStream.FlushFinalBlock()
      crStream.Flush()
    End Try
    crStream.Close()
    readStream.Close()
  End Sub

  ''' <summary>
  ''' Returns True only when the whole file was decrypted into a new MemoryStream assigned to
  ''' DecryptedFileStream. Any exception, such as a missing file or bad padding from the wrong key,
  ''' returns False instead. The result is left positioned at its end, so the caller must seek to 0
  ''' before reading it.
  ''' </summary>
  Public Function DecryptStreams(ByVal EncryptedFilePath As String, ByRef DecryptedFileStream As Stream, ByVal mprovider As System.Security.Cryptography.TripleDESCryptoServiceProvider) As Boolean
    Try
      Dim TransformDecrypt As ICryptoTransform = mprovider.CreateDecryptor()
      Dim ReadStream As CryptoStream = New CryptoStream(File.Open(EncryptedFilePath, FileMode.Open, FileAccess.Read, FileShare.Read), TransformDecrypt, CryptoStreamMode.Read)
      Dim sr As BinaryReader = New BinaryReader(ReadStream)
      DecryptedFileStream = New IO.MemoryStream
      Dim dataRead As Byte
      Try
        While True
          dataRead = sr.ReadByte()
          DecryptedFileStream.WriteByte(dataRead)
        End While
      Catch ex As EndOfStreamException
        DecryptedFileStream.Flush()
      End Try
      ReadStream.Close()
      sr.Close()
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function

#End Region
#Region "Zip"
  ''' <summary>
  ''' Each input stream is rewound and stored as one entry named by its array index ("0", "1", …).
  ''' The archive is built entirely in a MemoryStream and then copied byte by byte into
  ''' strZippedStream. Any exception returns False after a best-effort close.
  ''' </summary>
  Public Function RenrilioZipStreams(ByRef strFilesToZip() As Stream, ByRef strZippedStream As Stream, ByVal nCompressionLevel As Integer, ByVal nBlockSize As Integer) As Boolean
    Dim objMemStream As New MemoryStream
    Dim objZipStream As New ZipOutputStream(objMemStream)
    Try
      For nCtr As Long = 0 To strFilesToZip.Length - 1
        strFilesToZip(nCtr).Seek(0, SeekOrigin.Begin)
        Dim objZipEntry As New ZipEntry(nCtr.ToString)
        objZipStream.PutNextEntry(objZipEntry)
        objZipStream.SetLevel(nCompressionLevel)
        ' VB array bounds are upper indices, so the buffer holds nBlockSize + 1 bytes; 4096 gives
        ' 4097.
        Dim objFileBytes(nBlockSize) As Byte
        Dim nSize As Integer
        nSize = strFilesToZip(nCtr).Read(objFileBytes, 0, objFileBytes.Length)
        objZipStream.Write(objFileBytes, 0, nSize)
        ' Reading repeats until the running byte count reaches the source Length, so inputs must
        ' report a Length.
        While nSize < strFilesToZip(nCtr).Length
          Dim nSizeTemp As Integer
          nSizeTemp = strFilesToZip(nCtr).Read(objFileBytes, 0, objFileBytes.Length)
          objZipStream.Write(objFileBytes, 0, nSizeTemp)
          nSize += nSizeTemp
        End While
      Next
      ' Finish writes the archive's closing records. Clearing ownership keeps objMemStream from
      ' being closed along with the zip stream.
      objZipStream.IsStreamOwner = False
      objZipStream.Finish()
      objMemStream.Position = 0
      For nCtr As Long = 0 To objMemStream.Length - 1
        strZippedStream.WriteByte(objMemStream.ReadByte)
      Next

      objZipStream.Close()
      System.GC.ReRegisterForFinalize(objZipStream)

      Return True
    Catch ex As Exception
      Try
        objZipStream.Finish()
        objZipStream.Close()
        System.GC.ReRegisterForFinalize(objZipStream)
      Catch
      End Try
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Entry names are parsed with CInt, so a non-numeric name makes the function return False. The
  ''' array is grown to the larger of the parsed name and the running counter, but each entry is
  ''' written at the counter index, in archive order. For entries "0", "1", "2" the result has three
  ''' rewound streams.
  ''' </summary>
  Public Function RenrilioUnZipStreams(ByRef strFilesToZip() As MemoryStream, ByRef inputstream As MemoryStream, ByVal nBlockSize As Integer) As Boolean
    Dim objZipFile As New ZipFile(inputstream)
    Try
      Dim nCtr As Integer = 0
      For Each objZipEntry As ZipEntry In objZipFile
        Dim nValue As Integer = CInt(objZipEntry.Name)
        If nValue > nCtr Then
          ReDim Preserve strFilesToZip(nValue)
        Else
          ReDim Preserve strFilesToZip(nCtr)
        End If
        strFilesToZip(nCtr) = New MemoryStream
        Dim objFileBytes(nBlockSize) As Byte
        Dim nSize As Integer = 0
        Dim nVal As Integer
        Dim _s As Stream = objZipFile.GetInputStream(objZipEntry)
        Do
          ' Reads go up to nBlockSize, and the loop stops when Read returns 0, which converts to
          ' False.
          nVal = _s.Read(objFileBytes, 0, nBlockSize)
          nSize += nVal
          If nVal Then
            strFilesToZip(nCtr).Write(objFileBytes, 0, nVal)
          End If
        Loop While nVal
        strFilesToZip(nCtr).Seek(0, SeekOrigin.Begin)
        nCtr += 1
      Next
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function
#End Region

End Module
#End Region
