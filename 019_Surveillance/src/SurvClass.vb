''' <summary>
''' Named by 012 only in an Imports line (TcpReceiver.8.vb); 012 calls no member of it.
''' </summary>
Public Class SurvClass
End Class
