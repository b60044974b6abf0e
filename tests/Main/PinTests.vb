Imports System.IO
Imports System.Net

' Setting up a PIN hands the login on with the broker's reply closed: with one connection to the
' broker from the PIN on, the login's first request still goes out.
Public Class PinTests
    Public Sub New()
        Session.Start()
    End Sub

    <Fact>
    Public Sub SetPinLeavesTheConnectionToTheLogin()
        LoggedOut()
        BrokerServer.Program.Data.SetPin("CLIENT1", "") ' no PIN yet: the dialog sets one up
        Dim sp As ServicePoint = ServicePointManager.FindServicePoint(New Uri(Url))
        Dim log As String = Path.Combine(BrokerServer.Program.Data.DataDir, "BrokerServer.log")
        Dim held As Boolean = False, watch As Threading.Timer = Nothing
        Dim hook As New Timer With {.Interval = 20, .Enabled = True}
        AddHandler hook.Tick, Sub()
                                  Dim otp As OTPVerification = Application.OpenForms.OfType(Of OTPVerification).FirstOrDefault
                                  If otp Is Nothing Then Exit Sub
                                  hook.Stop()
                                  AddHandler otp.atbconfirmPin.TextChanged, Sub()
                                                                               If otp.atbconfirmPin.Text = "" OrElse watch IsNot Nothing Then Exit Sub
                                                                               sp.ConnectionLimit = 1
                                                                               sp.CloseConnectionGroup("") ' the idle one too
                                                                               ' 10 s on, nothing after the PIN's reply: the connection is held; let the login go on
                                                                               watch = New Threading.Timer(Sub()
                                                                                                               Dim lines() As String = File.ReadAllLines(log)
                                                                                                               held = Array.FindLastIndex(lines, Function(l) l.Contains("/V4/SetUserPin")) = lines.Length - 1
                                                                                                               sp.ConnectionLimit = 2
                                                                                                           End Sub, Nothing, 10000, -1)
                                                                           End Sub
                              End Sub
        Login("CLIENT1", "15011990", "123456")
        hook.Dispose()
        sp.ConnectionLimit = 2
        Assert.NotNull(watch)
        Assert.False(held, Seen())
        Assert.Equal("CLIENT1", g_OrderRequestCode)
        LoggedOut() ' as it found the program: the login window's own test expects no session
    End Sub

End Class
