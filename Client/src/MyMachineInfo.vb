''' <summary>
''' The machine identity the login sends and keeps in the machine file: the CPU id and MAC address
''' of this computer.
''' </summary>
Public Class MyMachineInfo
    Public Function MyMachineID() As String
        Try
            Return (MyFunc.GetCPUId() & MyFunc.MACAddress()).Replace(":", "").Replace("-", "")
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
