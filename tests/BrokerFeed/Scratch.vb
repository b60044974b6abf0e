Public Class Scratch
    <Fact>
    Public Sub Probe()
        Dim r As New Custom.ClientLoginRequestEnc With {.ClientCode = "C", .Password = "p", .EmailID = "", .LocalIP = "127.0.0.1", .PublicIP = "127.0.0.1",
            .HDSerialNumber = "", .MACAddress = "", .MachineID = "", .VersionNo = "1.0", .sMy2PIN = "", .RequestNo = 2, .ConnectionType = Custom.ClientConnectionTypes.InternetPublic}
        Dim p As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(500)
        Runtime.InteropServices.Marshal.StructureToPtr(r, p, False)
        Dim w As New Custom.ClientLoginRequestWraper With {.Data = New Byte(191) {}}
        Runtime.InteropServices.Marshal.StructureToPtr(w, p, False)
    End Sub
End Class
