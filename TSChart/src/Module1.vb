Imports System.Runtime.InteropServices


Public Module Module1
    Public FromDate, ToDate, PrevStartDate, PrevEndDate As Date
    Private m_UpColor As Color
    Private m_DownColor As Color
    Public WithEvents objChart As ctlChart
    Public m_ObjTList As Object
    Public m_SetMdiParent As Object
    Public MinDate As Date = Nothing
    Public CustomMinDate As Date = Nothing
    Public m_LocalIndicatorFilePath As String

    Public m_LIndicatorFPath As String = Application.StartupPath & "\ChartStudy.txt"

#Region "Structure"

    Public FChartSetting As String = Application.StartupPath & "\ChartSetting.txt"

#End Region


    'This security key is used to encrypt/decrypt sensitive data on disk
    'Please make sure that if you decide to change the security keys below,
    'that the length of the ProgramCryptoKey is 24 characters and that
    'the length of the ProgramCryptoSeed is 8 characters.
    'Placeholder values: replace with the real key and seed.
    Dim ProgramCryptoKey() As Byte = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}
    Dim ProgramCryptoSeed() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}

    Public m_InterVal As Integer = 60
    Public g_GeneralSetting As String = Application.StartupPath & "\MainSetting"


    '//Save an encrypted string to disk
    Public Sub SaveEncryptedStringToDisk(ByVal sourceString As String, ByVal targetFile As String)

        Dim desalg As System.Security.Cryptography.TripleDES
        Dim desstrm As System.Security.Cryptography.CryptoStream
        Dim fs As System.IO.FileStream
        Dim arrayData() As Byte

        'Here we get the source string to store encrypted
        arrayData = System.Text.Encoding.UTF8.GetBytes(sourceString)
        Try
            'Generate an instance of the default triple des object
            desalg = System.Security.Cryptography.TripleDES.Create()

            'Create a file stream with which to save the encrypted data
            fs = System.IO.File.Create(targetFile)

            'Create a Crypto stream from this filehandle
            desstrm = New System.Security.Cryptography.CryptoStream(fs, desalg.CreateEncryptor(ProgramCryptoKey, ProgramCryptoSeed), System.Security.Cryptography.CryptoStreamMode.Write)

            'Write the encrypted data, and then close everything up
            desstrm.Write(arrayData, 0, arrayData.Length)
            desstrm.Close()
            fs.Close()
        Catch ex As Exception
            If fs IsNot Nothing Then fs.Close()
            Throw
        End Try

    End Sub

    '//Read an encrypted string from disk and re-turn a normal string
    Public Function LoadEncryptedStringFromDisk(ByVal targetFile As String)
        Dim desalg As System.Security.Cryptography.TripleDES
        Dim desstrm As System.Security.Cryptography.CryptoStream
        Dim fs As System.IO.FileStream
        Dim strm As System.IO.StreamReader

        Try
            Dim strData As String

            'Generate an instance of the default triple des object
            desalg = System.Security.Cryptography.TripleDES.Create()

            'Open a file stream containing the encrypted data
            fs = System.IO.File.OpenRead(targetFile)

            'Create a crypto read stream
            desstrm = New System.Security.Cryptography.CryptoStream(fs, desalg.CreateDecryptor(ProgramCryptoKey, ProgramCryptoSeed), System.Security.Cryptography.CryptoStreamMode.Read)
            strm = New System.IO.StreamReader(desstrm)

            'Read the data, close everything up, and return the string
            strData = strm.ReadToEnd()
            strm.Close()
            desstrm.Close()
            fs.Close()

            Return strData
        Catch ex As Exception
            If fs IsNot Nothing Then fs.Close()
            Throw
        End Try
    End Function

    '//This function can convert a BYTE() buffier to an appropriate STRUCTURE type
    Public Function BuildStru(ByVal Buff() As Byte, ByVal MyType As Type) As Object
        Dim handle As GCHandle
        Try
            handle = GCHandle.Alloc(Buff, GCHandleType.Pinned)
            BuildStru = Marshal.PtrToStructure(handle.AddrOfPinnedObject(), MyType)
            handle.Free()
        Catch ex As Exception
            ' Mono cannot marshal a Date field (Tick_Data, EODResponse): MyFunc reads it field by field.
            Return Functions.MyFunc.BuildStru(Buff, MyType)
        End Try
    End Function


    '//This Time sec's is calculated Sec's From '01/01/1980'
    Public Function SecondsFrom1980ToDt(ByVal InSec As UInteger) As Date '// The Input Sec
        Try
            SecondsFrom1980ToDt = DateAdd(DateInterval.Second, InSec, New Date(1980, 1, 1))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    Public Property UpColor() As Color
        Get
            UpColor = m_UpColor
        End Get
        Set(ByVal value As Color)
            m_UpColor = value
        End Set
    End Property

    Public Property DownColor() As Color
        Get
            DownColor = m_DownColor
        End Get
        Set(ByVal value As Color)
            m_DownColor = value
        End Set
    End Property


    Private m_IntraDayChartData() As Byte
    Private MyChartIntervalForIntraDay As Integer

    Public Property m_ChartData() As Byte()
        Get
            m_ChartData = m_IntraDayChartData
        End Get
        Set(ByVal Value() As Byte)
            m_IntraDayChartData = Value
            MyChartIntervalForIntraDay = 0
        End Set
    End Property

    Public Function GetChrtDefaultColor() As Color()
        Dim objArr As ArrayList = New ArrayList
        Dim ChrtColor(1) As Color

        Try
            If ReadBinaryFile(g_GeneralSetting, objArr) = False Then
                ChrtColor(0) = System.Drawing.ColorTranslator.FromOle(RGB(15, 217, 16))
                ChrtColor(1) = System.Drawing.ColorTranslator.FromOle(RGB(222, 69, 32))
                Return ChrtColor
            Else
                If objArr.Count > 0 Then
                    ChrtColor(0) = objArr(0).GenPublicsetting.UpPriceColor ' for up price color
                    ChrtColor(1) = objArr(0).GenPublicsetting.DownPriceColor '// For down price Color
                    Return ChrtColor
                Else
                    ChrtColor(0) = System.Drawing.ColorTranslator.FromOle(RGB(15, 217, 16))
                    ChrtColor(1) = System.Drawing.ColorTranslator.FromOle(RGB(222, 69, 32))
                    Return ChrtColor
                End If
            End If
        Catch ex As Exception
            If System.IO.File.Exists(g_GeneralSetting) = True Then
                System.IO.File.Delete(g_GeneralSetting)
            End If
            ChrtColor(0) = System.Drawing.ColorTranslator.FromOle(RGB(15, 217, 16))
            ChrtColor(1) = System.Drawing.ColorTranslator.FromOle(RGB(222, 69, 32))
            Return ChrtColor
        End Try
    End Function

    Private Function ReadBinaryFile(ByVal sFile As String, ByRef ArrList As ArrayList) As Boolean
        Dim FS As System.IO.FileStream
        Dim df As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        If System.IO.File.Exists(sFile) Then
            FS = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Try
                df = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                ArrList = df.Deserialize(FS)
                FS.Close()
                Return True
            Catch ex As Exception
                FS.Close()
                Return False
            End Try
        Else

            Return False

        End If

    End Function

    Public Function getHashstring(ByVal sTime As String) As String
        Try
            Dim arrBytes() As Byte = (New System.Text.UnicodeEncoding).GetBytes(sTime)
            Dim md5Hasher As New System.Security.Cryptography.MD5CryptoServiceProvider
            Dim arrHash() As Byte = md5Hasher.ComputeHash(arrBytes)
            Dim sb As New System.Text.StringBuilder
            Dim b As Byte
            For Each b In arrHash
                sb.Append(b.ToString("x2").ToUpper())
            Next
            getHashstring = sb.ToString()
        Catch ex As Exception
        End Try
    End Function

    Public Function CheckLastMinutes(ByVal OriginalHash As String, ByVal intVal As Integer, ByVal newDt As Date) As Boolean
        For i As Integer = 0 To intVal
            If getHashstring(OriginalHash) = getHashstring(GetLastDatetime(CShort(i), newDt)) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function GetLastDatetime(ByVal MinuteDiff As Short, ByVal newDt As Date) As String
        Dim dt As Date = DateAdd(DateInterval.Minute, -1 * MinuteDiff, newDt)
        Return dt.Year & MonthName(dt.Month, False) & dt.Day & dt.Hour & dt.Minute
    End Function

    Public Structure EODResponse
        Public Token As UInteger
        Public TradeDt As Date
        Public Open As UInteger
        Public Close As UInteger
        Public High As UInteger
        Public Low As UInteger
        Public Qty As UInteger
    End Structure

    Public Structure MSG_HEADER2
        Public MsgLen As Integer '4 byte 
        Public MsgCd As UShort
        Public NoOfRecords As Short

    End Structure

    Public Structure MSG_HEADER3
        Public MsgLen As UInteger '4 byte 
        Public MsgCd As UShort
        Public NoOfRecords As UInteger
    End Structure

    ''Historical Response
    Public Structure Previous_Tick_Data
        Public ScripCode As UInteger '// 4Bytes
        Public ChartDate As Date '// 4bytes
        Public OpenRate As UInteger
        Public PreviousClose As UInteger
        Public ForDay As UShort
        Public NoOfRecords As Short

    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure Tick_Data
        Public Token As UInteger '// 4Bytes
        Public TickDt As Date '// 4bytes
        Public LastRate As UInteger
        Public LastQty As UInteger
        Public LastTime As UInteger
        Public TotalQty As UInteger
        Public ATP As UInteger
        Public High As UInteger
        Public Low As UInteger

    End Structure

    Public Structure stGroupedData
        Public jDate As Double
        Public Open As Double
        Public High As Double
        Public Low As Double
        Public Close As Double
        Public Volume As Double
    End Structure

    Public Structure stTickData
        Public jDate As Double
        Public LTP As Double
        Public LTV As Double
        Public High As Double
        Public Low As Double
    End Structure

End Module
