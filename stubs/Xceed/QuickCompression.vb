' Stands in for Xceed.Compression's QuickCompression, CompressionMethod and Licenser (commercial, not served):
' Deflated data is a raw deflate stream (System.IO.Compression.DeflateStream).
Public Enum CompressionMethod
    Deflated = 8
End Enum

Public Class QuickCompression
    Public Shared Function Decompress(ByVal buffer As Byte(), ByVal method As CompressionMethod) As Byte()
        Using input As New MemoryStream(buffer), inflater As New DeflateStream(input, CompressionMode.Decompress), output As New MemoryStream
            inflater.CopyTo(output)
            Return output.ToArray
        End Using
    End Function
End Class

' The component's own licence key: taken, nothing is checked.
Public Class Licenser
    Public Shared Property LicenseKey As String
End Class
