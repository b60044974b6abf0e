' Encrypts and decrypts data in two separate pairs of methods. Encrypt and Decrypt work on byte
' arrays in memory with Rijndael and each build the same local key and IV, so output from one
' feeds the other. SaveEncryptedStringToDisk and LoadEncryptedStringFromDisk write and read a
' UTF-8 string through a file with TripleDES, sharing the class's shared key and seed fields. The
' two pairs use different algorithms and keys, so their outputs are not interchangeable.
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO


Public Class MySecurity

    ' Placeholder key material: replace with the deployment values
    Private Shared ProgramCryptoKey() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, _
        16, 17, 18, 19, 20, 21, 22, 23, 24}

    ''' <summary>
    ''' Used as the TripleDES IV, which must match its 8-byte block size; the 24-byte key above
    ''' selects three-key TripleDES.
    ''' </summary>
    Private Shared ProgramCryptoSeed() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}

    Public Shared Function Decrypt(ByVal data() As Byte) As Byte()

        Try

            ' A 24-byte key gives 192-bit Rijndael, and the 16-byte IV matches the default 128-bit
            ' block.
            Dim Key() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, _
               17, 18, 19, 20, 21, 22, 23, 24}

            Dim IV() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16}

            Dim ms As MemoryStream = New MemoryStream(data, 0, data.Length)

            Dim RMCrypto As RijndaelManaged = New RijndaelManaged

            Dim cs As CryptoStream = New CryptoStream(ms, _
                 RMCrypto.CreateDecryptor(Key, IV), _
                 CryptoStreamMode.Read)

            Dim outMs As MemoryStream = New MemoryStream()
            ' The plaintext length is unknown until padding is stripped, so it is read in 4 KB
            ' chunks until Read returns 0; a 48-byte ciphertext yields between 32 and 47 bytes.
            Dim buf(4095) As Byte
            Dim n As Integer = cs.Read(buf, 0, buf.Length)
            Do While n > 0
                outMs.Write(buf, 0, n)
                n = cs.Read(buf, 0, buf.Length)
            Loop
            Return outMs.ToArray()


        Catch textException As Exception

            Throw (textException)
        End Try

    End Function


    Public Shared Function Encrypt(ByVal data() As Byte, ByRef EncData() As Byte) As Integer

        Try
            Dim Key() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, _
                   17, 18, 19, 20, 21, 22, 23, 24}
            Dim IV() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16}
            Dim ms As MemoryStream = New MemoryStream()
            Dim RMCrypto As RijndaelManaged = New RijndaelManaged()
            Dim cs As CryptoStream = New CryptoStream(ms, RMCrypto.CreateEncryptor(Key, IV), CryptoStreamMode.Write)

            cs.Write(data, 0, data.Length)
            ' Writes the padded last block; a 20-byte input becomes 32 bytes of ciphertext.
            cs.FlushFinalBlock()
            ' GetBuffer can be longer than the data written, so the next line trims it to
            ' Position.
            EncData = ms.GetBuffer

            ReDim Preserve EncData(CInt(ms.Position) - 1)

            Return CInt(ms.Position)

        Catch textException As Exception
            Throw (textException)
        End Try
    End Function


    Public Shared Sub SaveEncryptedStringToDisk(ByVal sourceString As String, ByVal targetFile As String)
        Dim byteString As Byte() = Encoding.UTF8.GetBytes(sourceString)
        Dim tDes As TripleDES = TripleDES.Create

        Dim fStream As FileStream = File.Create(targetFile)
        Dim encryptionStream As CryptoStream = New CryptoStream(fStream, _
            tDes.CreateEncryptor(ProgramCryptoKey, ProgramCryptoSeed), _
            CryptoStreamMode.Write)
        encryptionStream.Write(byteString, 0, byteString.Length)
        ' Closing the crypto stream flushes its final padded block and must come before the file
        ' is closed.
        encryptionStream.Close()
        fStream.Close()

    End Sub

    ''' <summary>
    ''' No return type is declared, so the string comes back as Object.
    ''' </summary>
    Public Shared Function LoadEncryptedStringFromDisk(ByVal targetFile As String)
        Dim tDes As TripleDES = TripleDES.Create
        Dim fStream As FileStream = File.OpenRead(targetFile)
        Try
        Dim decryptionStream As CryptoStream = _
        New CryptoStream(fStream, tDes.CreateDecryptor(ProgramCryptoKey, _
        ProgramCryptoSeed), CryptoStreamMode.Read)

        Dim sR As StreamReader = New StreamReader(decryptionStream)
        Dim outString As String = sR.ReadToEnd
        sR.Close()
        decryptionStream.Close()
        fStream.Close()
        Return outString
        Finally
            ' Closes the file even when decryption throws; a second Close has no effect.
            fStream.Close()
        End Try

    End Function


End Class
