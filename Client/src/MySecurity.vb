' Encrypts and decrypts byte arrays with Rijndael through a CryptoStream, building the same key
' and IV from fixed ASCII literals in both directions, so bytes from Encrypt come back unchanged
' from Decrypt. Both functions catch every error, pass it to ErrorLog and report failure through
' their return value instead of throwing.
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The Rijndael encryption of the login and password packets and of the exported scrip lists,
''' with the key and IV the trading server shares.
''' </summary>
Public Class MySecurity
    ''' <summary>
    ''' Streams the whole ciphertext through the decryptor into a memory stream. Wrong data, bad
    ''' padding or a Nothing argument is logged and gives Nothing.
    ''' </summary>
    Public Shared Function Decrypt(ByVal data() As Byte) As Byte()
        Try
            Dim Key() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
            Dim Iv() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
            Dim cryptStream As New CryptoStream(New System.IO.MemoryStream(data, 0, data.Length), New RijndaelManaged().CreateDecryptor(Key, Iv), CryptoStreamMode.Read)
            Dim plain As New System.IO.MemoryStream
            cryptStream.CopyTo(plain)
            Return plain.ToArray
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the ciphertext length and sets EncData. FlushFinalBlock writes the padded last
    ''' block, so 20 plain bytes give 32. On error it returns 0 and leaves EncData as passed.
    ''' </summary>
    Public Shared Function Encrypt(ByVal data() As Byte, ByRef EncData() As Byte) As Integer
        Try
            Dim Key() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
            Dim IV() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
            Dim mstream As New System.IO.MemoryStream
            Dim cryptStream As New CryptoStream(mstream, New RijndaelManaged().CreateEncryptor(Key, IV), CryptoStreamMode.Write)
            cryptStream.Write(data, 0, data.Length)
            cryptStream.FlushFinalBlock()
            EncData = mstream.ToArray()
            Return EncData.Length
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return 0
    End Function
End Class
