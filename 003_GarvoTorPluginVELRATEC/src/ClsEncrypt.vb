' Encrypts and decrypts strings with Rijndael in CBC mode, returning or accepting the ciphertext
' as Base64. Both functions take the same seven settings: passphrase, salt, hash name, iteration
' count, IV and key size in bits. From the passphrase, salt, hash and iterations they derive the
' key bytes with PasswordDeriveBytes. Text produced by Encrypt decrypts only when Decrypt is given
' identical values for all of these, because any difference yields a different key or IV.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Public Class ClsEncrypt

    'passwordIterations: Number of iterations to do
    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Dim cipherTextBytes As Byte()


        Dim initVectorBytes As Byte()
        ' The IV and salt are taken as ASCII bytes, while the plaintext is taken as UTF-8. With
        ' the default 128-bit block size, the IV string must encode to exactly 16 bytes.
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)
        Dim saltValueBytes As Byte()

        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

        Dim plainTextBytes As Byte()
        plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

        Dim password As PasswordDeriveBytes
        password = New PasswordDeriveBytes(passPhrase, saltValueBytes, _
                    hashAlgorithm, passwordIterations)

        Dim keyBytes As Byte()
        ' keySize is in bits, so 256 asks for 32 key bytes. The division gives a Double that VB
        ' converts to Integer when it is passed.
        keyBytes = password.GetBytes(keySize / 8)

        Dim symmetricKey As RijndaelManaged
        Dim encryptor As ICryptoTransform
        Dim memoryStream As MemoryStream
        Dim cryptoStream As CryptoStream

        symmetricKey = New RijndaelManaged
        symmetricKey.Mode = CipherMode.CBC
        encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
        memoryStream = New MemoryStream
        cryptoStream = New CryptoStream(memoryStream, encryptor, _
            CryptoStreamMode.Write)
        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
        ' FlushFinalBlock pads and writes the last block, so the output length is a whole number
        ' of 16-byte blocks. For example, 5 plaintext bytes give 16 cipher bytes.
        cryptoStream.FlushFinalBlock()

        cipherTextBytes = memoryStream.ToArray()

        memoryStream.Close()
        cryptoStream.Close()


        Dim cipherText As String
        ' Base64 keeps the binary ciphertext storable as text, and Decrypt reverses it with
        ' FromBase64String.
        cipherText = Convert.ToBase64String(cipherTextBytes)
        Encrypt = cipherText

    End Function

    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Dim cipherTextBytes As Byte()
        ' Invalid Base64 makes FromBase64String throw, and this function does not catch it.
        cipherTextBytes = Convert.FromBase64String(cipherText)
        Dim initVectorBytes As Byte()
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)
        Dim saltValueBytes As Byte()
        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)
        Dim password As PasswordDeriveBytes
        password = New PasswordDeriveBytes(passPhrase, saltValueBytes, _
                 hashAlgorithm, passwordIterations)
        Dim keyBytes As Byte()
        keyBytes = password.GetBytes(keySize / 8)

        Dim symmetricKey As RijndaelManaged
        Dim decryptor As ICryptoTransform
        Dim memoryStream As MemoryStream
        Dim cryptoStream As CryptoStream


        symmetricKey = New RijndaelManaged()
        symmetricKey.Mode = CipherMode.CBC

        decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
        memoryStream = New MemoryStream(cipherTextBytes)
        cryptoStream = New CryptoStream(memoryStream, _
                           decryptor, _
                           CryptoStreamMode.Read)

        Dim plainTextBytes As Byte()
        ' ReDim n creates n+1 elements. Padding makes the plaintext no longer than the ciphertext,
        ' so this buffer has room for it.
        ReDim plainTextBytes(cipherTextBytes.Length)

        Dim decryptedByteCount As Int32
        decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

        memoryStream.Close()
        cryptoStream.Close()

        Dim plainText As String
        ' Only the decryptedByteCount bytes actually returned by Read are decoded, so the unused
        ' tail of the buffer is left out of the string.
        plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)
        Decrypt = plainText

    End Function

End Class
