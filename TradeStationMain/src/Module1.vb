' Gets a machine identifier through a native MachineID library and encrypts or decrypts byte
' arrays with Rijndael. Constructing MyMachineInfo stores the identifier in the shared g_MachineID
' and swallows any failure. Encrypt and Decrypt build the same fixed key and IV from ASCII
' literals, so only output from Encrypt decrypts cleanly.
Imports System.Management
Imports System.RuntimeTypeHandle
Imports System.IO.File
Imports System.Security.Cryptography.SHA256
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports C1.Win.C1FlexGrid
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Web.Script.Serialization
Imports System.Threading.Thread
Imports SettingsManager
Imports RemoteServer
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Public Class MyMachineInfo
    Public Declare Sub SetHardware Lib "MachineID" (ByVal HDD As Integer, ByVal CPU As Integer, ByVal BIOS As Integer)
    Public Declare Function GetMachineID Lib "MachineID" (ByVal UserID As String, ByVal LicenseKey As String) As String
    Public Declare Sub MID_R Lib "MachineID.dll" (ByVal UserID As String, ByVal LicenseKey As String)
    ''' <summary>
    ''' Calls MID_R with the user ID and licence key, then SetHardware; an exception from either
    ''' native call returns "".
    ''' </summary>
    Private Function MyMachineID() As String
        Try
            Dim userid As String, licensekey As String
            userid = "SampleBrokerage"
            licensekey = "YOUR_LICENSE_KEY"
            MID_R(userid, licensekey)
            SetHardware(-1, -1, 0)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Sub New()
        Try
            g_MachineID = MyMachineID()
        Catch ex As Exception
        End Try
    End Sub
End Class
Public Class MySecurity
    ''' <summary>
    ''' The CryptoStream removes the padding when it reads the final block; a wrong key or corrupt
    ''' input throws, and the exception is rethrown.
    ''' </summary>
    Public Shared Function Decrypt(ByVal data() As Byte) As Byte()
        Try
            Dim Key() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
            Dim Iv() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
            Dim mstream As New System.IO.MemoryStream(data, 0, data.Length)
            Dim Crypto As New RijndaelManaged
            Dim cryptStream As CryptoStream
            cryptStream = New CryptoStream(mstream, Crypto.CreateDecryptor(Key, Iv), CryptoStreamMode.Read)
            Dim plain As New System.IO.MemoryStream
            cryptStream.CopyTo(plain)
            Return plain.ToArray
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fills EncData with the ciphertext and returns its byte count. With the default 16-byte block
    ''' and PKCS7 padding, 5 input bytes give 16 output bytes.
    ''' </summary>
    Public Shared Function Encrypt(ByVal data() As Byte, ByRef EncData() As Byte) As Integer
        Try
            Dim Key() As Byte = Encoding.ASCII.GetBytes("KEY_PLACEHOLDER_24_BYTES")
            Dim IV() As Byte = Encoding.ASCII.GetBytes("IV_PLACEHOLDER16")
            Dim mstream As New System.IO.MemoryStream
            Dim Crypto As New RijndaelManaged
            Dim cryptStream As CryptoStream
            cryptStream = New CryptoStream(mstream, Crypto.CreateEncryptor(Key, IV), CryptoStreamMode.Write)

            cryptStream.Write(data, 0, data.Length)

            cryptStream.FlushFinalBlock()
            ' GetBuffer returns the stream's whole internal buffer, which can be longer than the
            ' bytes written.
            EncData = mstream.GetBuffer()
            ' Trims the array to exactly Position bytes, indexes 0 to Position - 1.
            ReDim Preserve EncData(CInt(mstream.Position - 1))
            Return CInt(mstream.Position)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
