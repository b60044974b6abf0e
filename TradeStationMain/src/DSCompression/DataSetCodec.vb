' Turns a DataSet into a Deflate-compressed byte array of its binary serialization and back, and
' unpacks a GZip file into another file. CompressDataSet serializes into memory and then deflates.
' DecompressDataSet reverses this: it inflates through ReadFullStream, deserializes with a binder,
' and reports the inflated length through its ByRef argument. DecompressFile copies decompressed
' data between files in fixed-size chunks. The methods share no state.
Imports System.IO
Imports System.IO.Compression
Imports System.Data
Imports System.Runtime.Serialization.Formatters.Binary
Namespace DSCompression
Public Class DataSetCodec
    Private Sub New() ' preventing default instance creation
    End Sub
    Public Shared Function CompressDataSet(ByVal ds As DataSet) As Byte()
        ' The binary remoting format makes the serialized DataSet binary instead of XML, which
        ' shrinks the bytes before compression.
        ds.RemotingFormat = SerializationFormat.Binary
        Dim bf As New BinaryFormatter()
        Dim ms As New MemoryStream()
        bf.Serialize(ms, ds)

        Dim bintext() As Byte = ms.ToArray()

        Dim compstrm As New MemoryStream
        Dim dfts As New DeflateStream(compstrm, CompressionMode.Compress)
        Try
            dfts.Write(bintext, 0, bintext.Length)
            dfts.Flush()
            ' Deflate writes its final block only on close, so this must run before ToArray reads
            ' compstrm; MemoryStream.ToArray still works after the stream is closed.
            dfts.Close()
        Catch ex As Exception

        End Try

        Return compstrm.ToArray()
    End Function
    Public Shared Function DecompressDataSet(ByVal bytDs() As Byte, ByRef len As Integer) As DataSet
        Try
            Dim ds As New DataSet()

            Dim ms As New MemoryStream(bytDs)
            ms.Seek(0, SeekOrigin.Begin)
            ' Passing True for leaveOpen keeps ms open when dfts is closed.
            Dim dfts As New DeflateStream(ms, CompressionMode.Decompress, True)

            Dim bytText() As Byte = ReadFullStream(dfts)
            dfts.Flush()
            dfts.Close()

            Dim stm As New MemoryStream(bytText)
            stm.Seek(0, SeekOrigin.Begin)

            ds.RemotingFormat = SerializationFormat.Binary
            Dim bf As New BinaryFormatter()
            bf.Binder = New Functions.DataSetBinder() ' only the types of a DataSet's graph are built
            ' The caller receives the inflated byte count; when it is zero, the empty DataSet made
            ' earlier is returned.
            len = stm.Length
            If stm.Length > 0 Then
                ds = bf.Deserialize(stm, Nothing)
            End If
            Return ds
        Catch ex As Exception
            ' After logging, execution leaves the Try, so the function returns Nothing.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function
    Public Shared Function ReadFullStream(ByVal stream As Stream) As Byte()
        ' Each Read call fills at most this many bytes of the buffer.
        Dim bytesToRead As Integer = 32769
        Dim T_Reading As Integer

        Dim buffer = New Byte(bytesToRead - 1) {}
        Dim output As MemoryStream = New MemoryStream
        Try
            Using output
                While True
                    T_Reading = stream.Read(buffer, 0, buffer.Length)

                    ' A Read result of zero marks the end of the stream; the array is taken before
                    ' Using disposes output.
                    If T_Reading <= 0 Then Return output.ToArray

                    output.Write(buffer, 0, T_Reading)
                End While
            End Using
        Catch ex As Exception
            Throw
        End Try

    End Function
    Public Shared Sub DecompressFile(ByVal p_CompressFilePath As String, ByVal p_UnCompressFilePath As String)

        Dim objCompressFs As FileStream = Nothing
        Dim objUnCompressFs As FileStream = Nothing
        Dim objzipStream As GZipStream = Nothing

        Dim intArrayBufferLength As Integer = 4096
        Dim arrayBuffer(0 To intArrayBufferLength - 1) As Byte
        Dim intReadByteCount As Integer = 0

        Try

            objCompressFs = New FileStream(p_CompressFilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' FileMode.Create overwrites any existing target file.
            objUnCompressFs = New FileStream(p_UnCompressFilePath, FileMode.Create, FileAccess.Write, FileShare.None)
            ' leaveOpen is True, so objCompressFs is closed on its own in the Finally block.
            objzipStream = New GZipStream(objCompressFs, CompressionMode.Decompress, True)

            Do

                ' For 10000 decompressed bytes, the loop writes chunks of 4096, 4096 and 1808
                ' bytes, then stops when Read returns 0.
                intReadByteCount = objzipStream.Read(arrayBuffer, 0, intArrayBufferLength)

                If intReadByteCount <> 0 Then
                    objUnCompressFs.Write(arrayBuffer, 0, intReadByteCount)
                End If

            Loop While intReadByteCount <> 0

        Catch ex As Exception

        Finally

            If objzipStream IsNot Nothing Then
                objzipStream.Close()
                objzipStream = Nothing
            End If

            If objUnCompressFs IsNot Nothing Then
                objUnCompressFs.Close()
                objUnCompressFs = Nothing
            End If

            If objCompressFs IsNot Nothing Then
                objCompressFs.Close()
                objCompressFs = Nothing
            End If

        End Try

    End Sub


End Class
End Namespace
