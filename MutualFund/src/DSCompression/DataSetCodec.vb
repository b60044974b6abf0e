' Serializes a DataSet with BinaryFormatter and deflates the bytes, and reverses both steps on the
' way back. CompressDataSet returns raw Deflate data, which DecompressDataSet inflates through
' ReadFullStream before deserializing it into a DataSet. Both sides use the binary remoting
' format, so a payload produced by one is only read back correctly by the other.
Imports System
Imports System.IO
Imports System.Data
Imports System.IO.Compression
Imports System.Runtime.Serialization.Formatters.Binary


Namespace DSCompression
    Public Class DataSetCodec
        ''' <summary>
        ''' The private constructor leaves only the shared members usable; no instance can be
        ''' created from outside.
        ''' </summary>
        Private Sub New()
        End Sub
        Public Shared Function CompressDataSet(ByVal ds As System.Data.DataSet) As Byte()
            ' Binary remoting format makes the DataSet serialize its rows in binary rather than as
            ' XML.
            ds.RemotingFormat = SerializationFormat.Binary

            ' serialize DataSet
            Dim bin As BinaryFormatter = New BinaryFormatter()
            Dim s As MemoryStream = New MemoryStream()
            bin.Serialize(s, ds)
            Dim b As Byte() = s.ToArray()

            ' compress serialized DataSet
            Dim ms As MemoryStream = New MemoryStream()
            Dim cs As DeflateStream = New DeflateStream(ms, CompressionMode.Compress)
            Try
                cs.Write(b, 0, b.Length)
                cs.Flush()
                ' Closing the deflate stream writes its final block into ms, so ToArray must come
                ' after Close. A write error is ignored, and whatever ms holds is returned.
                cs.Close()
            Catch ex As Exception
            End Try
            Return ms.ToArray()
        End Function


        Public Shared Function DecompressDataSet(ByVal bytDs As Byte(), ByRef len As Integer) As System.Data.DataSet
            Try
                'decompress serialized DataSet
                Dim ds As System.Data.DataSet = New System.Data.DataSet()
                Dim ms As MemoryStream = New MemoryStream(bytDs)
                ms.Seek(0, SeekOrigin.Begin)
                ' Passing True leaves ms open after cs closes.
                Dim cs As New DeflateStream(ms, CompressionMode.Decompress, True)


                Dim bytUnCompress As Byte() = DataSetCodec.ReadFullStream(cs)
                cs.Flush()
                cs.Close()
                Dim ms1 As MemoryStream = New MemoryStream(bytUnCompress)


                ms1.Seek(0, SeekOrigin.Begin)
                ds.RemotingFormat = SerializationFormat.Binary
                'deserialize DataSet (only the types of a DataSet's graph are built)
                Dim bin As BinaryFormatter = New BinaryFormatter()
                bin.Binder = New Functions.DataSetBinder()
                ' len reports the inflated size, not the size of bytDs. When it is 0, an empty new
                ' DataSet is returned.
                len = CInt(ms1.Length)
                If ms1.Length > 0 Then
                    ds = CType(bin.Deserialize(ms1, Nothing), System.Data.DataSet)
                End If
                Return ds
            Catch ex As Exception
                ' After logging, the function returns Nothing.
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try
        End Function
        ' Reads data from a stream until the end is reached. The
        ' data is returned as a byte array.
        Public Shared Function ReadFullStream(ByVal stream As Stream) As Byte()
            ' New Byte(32768) holds 32769 elements, so each Read takes at most that many bytes.
            Dim bytes As Byte() = New Byte(32768) {}
            Try
                Using ms As New MemoryStream()
                    While True

                        Dim read As Integer = stream.Read(bytes, 0, bytes.Length)
                        ' Read returns 0 only at the end of the stream, so everything gathered so
                        ' far is returned then.
                        If read <= 0 Then
                            Return ms.ToArray()
                        End If
                        ms.Write(bytes, 0, read)
                    End While

                End Using
            Catch ex As Exception
                ' The exception is rethrown, so DecompressDataSet's handler logs it.
                Throw
            End Try

        End Function
    End Class
End Namespace
